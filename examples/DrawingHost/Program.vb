Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms
Imports Visio = Microsoft.Office.Interop.Visio
Imports Excel = Microsoft.Office.Interop.Excel

' What the drawing program's macros (or Excel's, for a workbook .xls) do: with a document open,
' they call the Designer Suite entry points for the project's .ds2, the application folder and the
' parts database, and show what comes back. A drawing is opened in the Visio stand-in and the shapes
' whose IDs are given (e.g. 2,8) are selected first, as the user selects before running a feature;
' a workbook is opened in the Excel stand-in. While a form a feature left open (Smart Clone's
' Generic dialog) is open, the host keeps running, as the drawing program does; then it saves the
' drawing and quits.
Module Program

    Function Main(ByVal strArgs() As String) As Integer
        If strArgs.Length < 5 Then
            Console.WriteLine("Usage: DrawingHost.exe <drawing.vsd | workbook.xls> <project.ds2> <application folder> <parts database> <feature> [<shape IDs, e.g. 2,8>]")
            Return 1
        End If
        Dim strDs2 As String = strArgs(1), strAppPath As String = strArgs(2), strPartsDb As String = strArgs(3)
        Dim visApp As New Visio.Application
        Dim visDoc As Visio.Document = Nothing
        Dim objDs As Object
        If strArgs(0).EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
            objDs = New DsForWorkbook
            Console.WriteLine("Document_OnLoad: """ & objDs.Document_OnLoad(New Excel.Application().Workbooks.Open(strArgs(0)), strDs2) & """")
        Else
            visDoc = visApp.Documents.Open(strArgs(0))
            If strArgs.Length > 5 Then
                For Each strID As String In strArgs(5).Split(","c)
                    visApp.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(CInt(strID)), CShort(Visio.VisSelectArgs.visSelect))
                Next
            End If
            objDs = New DsForDrawings
            Console.WriteLine("Document_OnLoad: """ & objDs.Document_OnLoad(visDoc, strDs2, strAppPath, strPartsDb) & """")
        End If
        Console.WriteLine("Document_Scan: """ & objDs.Document_Scan(visDoc, strDs2, strAppPath, strPartsDb) & """")
        Console.WriteLine("Document_SetPageScanTimestamp: """ & objDs.Document_SetPageScanTimestamp(visDoc, strDs2, strAppPath, Now) & """")
        Console.WriteLine("CallDs5(" & strArgs(4) & "): """ & objDs.CallDs5(visApp, strArgs(4), strDs2, strAppPath, strPartsDb) & """")
        If Application.OpenForms.Count > 0 Then Application.Run(Application.OpenForms(0))
        If visDoc IsNot Nothing Then visDoc.Save()
        visApp.Quit()
        Return 0
    End Function

End Module
