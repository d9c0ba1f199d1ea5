Imports Aldenor.Office.DseReports
Imports Excel = Microsoft.Office.Interop.Excel

' The report path as frmOptions.5 (Find All PDFs) drives it, on the shipped template.
Public Class ExcelTests

    Private ReadOnly mstrApp As String = AppDomain.CurrentDomain.BaseDirectory

    Private Shared Function ReadBack(ByVal strFile As String) As Excel.Workbook
        Return New Excel.Application().Workbooks.Open(strFile)
    End Function

    <Fact>
    Public Sub FindAllPdfsReportIsSavedWithOneRowPerPdf()
        Dim dt As New DataTable("Pdfs")
        dt.Columns.Add("PDF", GetType(String))
        dt.Columns.Add("MfgPartNumber", GetType(String))
        dt.Columns.Add("PartCount", GetType(Integer))
        dt.Columns.Add("IsFound", GetType(Boolean))
        dt.Columns.Add("PdfFound", GetType(String))
        dt.Rows.Add("VB-7000.pdf", "VB-7213-0-4-2", 3, True, "VB-7000.PDF")
        dt.Rows.Add("MA-418.pdf", "MA-418-500", 1, False, "")

        Dim wb As Excel.Workbook = DseReport.RunReport(Path.Combine(mstrApp, "Reports\PDF Report on Parts Database.xls"), dt, True)
        Dim strSaved As String = Path.Combine(Path.GetTempPath(), "PDF File List.xls")
        CType(wb, Excel._Workbook).SaveAs(strSaved, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
        CType(wb, Excel._Workbook).Application.Quit()

        Dim wbBack As Excel.Workbook = ReadBack(strSaved)
        Dim ws As Excel.Worksheet = wbBack.Worksheets(1)
        Assert.Equal(1, wbBack.Worksheets.Count)
        Assert.Equal("PDF", ws.Cells(4, 1).Value)
        Assert.Equal("VB-7000.pdf", ws.Cells(5, 1).Value)
        Assert.Equal(3.0, ws.Cells(5, 3).Value)
        Assert.Equal("MA-418-500", ws.Cells(6, 2).Value)
        Assert.Null(ws.Cells(6, 5).Value)
        Assert.Equal("2 PDF names", ws.Cells(8, 1).Value)
        File.Delete(strSaved)
    End Sub

End Class
