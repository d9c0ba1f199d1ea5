Imports Aldenor.Office
Imports Aldenor.Office.DseReports
Imports Excel = Microsoft.Office.Interop.Excel

' The report paths as frmToolsLicenseAccountReports and
' frmDatabaseValidation.7 drive them, on the shipped templates. Those forms wait for other
' classes before they compile; these tests then move onto the forms.
Public Class ExcelTests

    Private ReadOnly mstrApp As String = AppDomain.CurrentDomain.BaseDirectory

    Private Shared Function ReadBack(ByVal strFile As String) As Excel.Workbook
        Return New Excel.Application().Workbooks.Open(strFile)
    End Function

    <Fact>
    Public Sub LicenseAccountTotalsReportIsSavedBesideItsTemplate()
        Dim dt As New DataTable("Accounts")
        For Each strCol As String In New String() {"SiteNumber", "Company", "City", "State", "LicenseCount"}
            dt.Columns.Add(strCol, If(strCol = "Company" OrElse strCol = "City" OrElse strCol = "State", GetType(String), GetType(Integer)))
        Next
        dt.Rows.Add(12, "Acme Controls", "Dayton", "OH", 4)
        dt.Rows.Add(40, "Excluded Site", "Reno", "NV", 9)
        dt.Rows(1).Delete()
        dt.AcceptChanges()
        Dim strFolder As String = Path.Combine(mstrApp, "Reports", "Admin")
        Dim lstBefore As String() = Directory.GetFiles(strFolder, "License Account Totals *.xls")

        Dim r As New DseReport(Path.Combine(mstrApp, "Reports\Admin\License Account Totals.xls"), dt)
        r.RunReport(DseReportFlags.SaveFileOnNewFileName Or DseReportFlags.CloseWhenComplete)

        Dim strSaved As String = Directory.GetFiles(strFolder, "License Account Totals *.xls").Except(lstBefore).Single()
        Dim ws As Excel.Worksheet = ReadBack(strSaved).Worksheets(1)
        Assert.Equal("Acme Controls", ws.Cells(5, 2).Value)
        Assert.Equal(4.0, ws.Cells(5, 5).Value)
        Assert.Equal("1 companies", ws.Cells(7, 1).Value)
        File.Delete(strSaved)
    End Sub

    <Fact>
    Public Sub CsvReportBecomesOneFormattedSheetSavedAsWorkbook()
        Dim strError As String = ""
        Directory.CreateDirectory(Path.Combine(mstrApp, "Temp"))
        Dim wb As Excel.Workbook = SwExcel.Application.OpenCsvFromString("PartNumber,ListPrice" & vbCrLf & """VB-7213, brass"",125.5" & vbCrLf, _
            Path.Combine(mstrApp, "Temp\PartReport.csv"), strError)
        Dim ws As Excel.Worksheet = SwExcel.Workbook.GetActiveWorksheet(wb)
        SwExcel.Workbook.DeleteDefaultWorksheets(wb)
        SwExcel.ManualReports.CsvBoldHeadingRow(ws, 1, True)
        SwExcel.Range.AutoFitColumns(ws, 1, 2, 100, False)
        SwExcel.Worksheet.SetWorksheetName(ws, "PartsInBoth.xls")
        Dim strSaved As String = Path.Combine(Path.GetTempPath(), "PartsInBoth.xls")
        Assert.Equal("", SwExcel.Workbook.SaveAs(wb, strSaved, True))
        SwExcel.Application.Quit(wb)

        Dim wsBack As Excel.Worksheet = ReadBack(strSaved).Worksheets("PartsInBoth.xls")
        Dim intX1, intX2, intY1, intY2 As Integer
        SwExcel.Worksheet.GetUsedArea(wsBack, intX1, intX2, intY1, intY2)
        Assert.Equal({1, 2, 1, 2}, {intX1, intX2, intY1, intY2})
        Assert.True(CBool(wsBack.Cells(1, 1).Font.Bold))
        Assert.Equal("VB-7213, brass", SwExcel.Cell.GetCellStringValue(wsBack, 2, 1))
        Assert.Equal(125.5, SwExcel.Cell.GetCellDoubleValue(wsBack, 2, 2))
        Assert.Equal(0.0, SwExcel.Cell.GetCellDoubleValue(wsBack, 1, 2))
        Assert.Equal(15.0, wsBack.Cells(1, 1).ColumnWidth)
        SwExcel.Application.KillAllDeadInstances()
        Assert.Empty(Excel.Application.GetRunningInstances(True))
        File.Delete(strSaved)
    End Sub

End Class
