Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Office

Public Class VisioTests
    ' J31: Print Manager opens each page through SwVisioApplication, sets the chosen printer and
    ' prints it with VisioPagePrint; the Visio stand-in spools one line per printed page.
    <Fact>
    Public Sub PrintManagerPagePrintSpoolsThePageToTheChosenPrinter()
        Dim strApp As String = AppDomain.CurrentDomain.BaseDirectory
        Dim strSpool As String = Path.Combine(strApp, "Temp", "print-spool.txt")
        If File.Exists(strSpool) Then File.Delete(strSpool)
        Dim strDrawing As String = Path.Combine(Path.GetTempPath(), "VisioTests Plan.vsd")
        File.Copy(Path.Combine(strApp, "Templates", "Drawings", "BlankDrawing.vst"), strDrawing, True)

        Dim objVisio As New SwVisioApplication
        Dim objVisioPage As Microsoft.Office.Interop.Visio.Page = objVisio.OpenDrawingPage(strDrawing, 0, 0)
        Assert.Equal("", objVisio.ErrorMessage)
        objVisioPage.Document.Printer = "Plotter 2"
        Assert.Equal("", modVisioPrint.VisioPagePrint(objVisioPage))
        objVisio.Quit()

        Assert.Equal({strDrawing & vbTab & "Page-1" & vbTab & "Plotter 2"}, File.ReadAllLines(strSpool))
    End Sub
End Class
