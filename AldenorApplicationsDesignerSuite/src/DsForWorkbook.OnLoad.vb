''' <summary>
''' Document_OnLoad of the workbook host: keeps the workbook, its active sheet and the project for
''' the events the class handles, and imports the rows of a parts database workbook into the parts
''' database.
''' </summary>
Partial Public Class DsForWorkbook

  Public Function Document_OnLoad(ByVal xlWorkBook As Microsoft.Office.Interop.Excel.Workbook, ByVal strDs2FileName As String) As String Implements IDsForWorkbook.Document_OnLoad
    Dim strResult As String = String.Empty
    mxlWorkbook = xlWorkBook
    mxlWorksheet = xlWorkBook.ActiveSheet
    mstrDs2FileName = strDs2FileName

    If frmImportPartsDatabaseWorkbook.IsPartsDatabaseWorkbook(xlWorkBook) Then
      Dim g As New DsGlobals(True)
      g.Project.Ds2FileFullPath = strDs2FileName
      strResult = frmImportPartsDatabaseWorkbook.ImportWorkbook(xlWorkBook, g.Application.PartsDatabasePath)
    End If

    If strResult <> "" Then
      MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
    Return strResult
  End Function

End Class
