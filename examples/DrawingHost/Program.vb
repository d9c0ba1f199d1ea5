Imports Aldenor.Applications.DesignerSuite
Imports Visio = Microsoft.Office.Interop.Visio

' What the drawing program's macros do: with a drawing open, they call the Designer Suite entry
' points for the project's .ds2, the application folder and the parts database, and show what comes
' back. The drawing is opened in the Visio stand-in; a shape ID, when given, is selected first, as
' the user selects a shape before running a feature.
Module Program

    Function Main(ByVal strArgs() As String) As Integer
        If strArgs.Length < 5 Then
            Console.WriteLine("Usage: DrawingHost.exe <drawing.vsd> <project.ds2> <application folder> <parts database> <feature> [<shape ID>]")
            Return 1
        End If
        Dim strDs2 As String = strArgs(1), strAppPath As String = strArgs(2), strPartsDb As String = strArgs(3)
        Dim visApp As New Visio.Application
        Dim visDoc As Visio.Document = visApp.Documents.Open(strArgs(0))
        If strArgs.Length > 5 Then
            visApp.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(CInt(strArgs(5))), CShort(Visio.VisSelectArgs.visSelect))
        End If
        Dim objDs As New DsForDrawings
        Console.WriteLine("Document_OnLoad: """ & objDs.Document_OnLoad(visDoc, strDs2, strAppPath, strPartsDb) & """")
        Console.WriteLine("Document_Scan: """ & objDs.Document_Scan(visDoc, strDs2, strAppPath, strPartsDb) & """")
        Console.WriteLine("Document_SetPageScanTimestamp: """ & objDs.Document_SetPageScanTimestamp(visDoc, strDs2, strAppPath, Now) & """")
        Console.WriteLine("CallDs5(" & strArgs(4) & "): """ & objDs.CallDs5(visApp, strArgs(4), strDs2, strAppPath, strPartsDb) & """")
        visApp.Quit()
        Return 0
    End Function

End Module
