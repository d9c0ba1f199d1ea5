' Declares the workbook entry points and implements the Visio-facing ones as no-ops. The interface
' mirrors the drawing interface, except that Document_OnLoad takes an Excel workbook. The three
' Visio members shown return an empty string, which callers read as no status message. Shared
' workbook, worksheet and Ds2 name fields hold state common to every instance.
Imports Visio = Microsoft.Office.Interop.Visio
Imports Aldenor.DsClasses.ImportPartsDatabaseWorkbook.frmImportPartsDatabaseWorkbook

<CLSCompliant(False)> Public Interface IDsForWorkbook
  Function Document_OnLoad(ByVal xlWorkBook As Microsoft.Office.Interop.Excel.Workbook, ByVal strDs2FileName As String) As String
  Function Document_Scan(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String
  Function Document_SetPageScanTimestamp(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal dtTimestamp As Date) As String
  Function CallDs5(ByVal visApp As Visio.Application, ByVal strFunctionName As String, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String
End Interface
<CLSCompliant(False)> Partial Public Class DsForWorkbook
  Implements IDsForWorkbook
  ''' <summary>
  ''' WithEvents lets handlers bind to this workbook's and worksheet's events, and being Shared, a
  ''' single workbook serves all instances.
  ''' </summary>
  Private Shared WithEvents mxlWorkbook As Microsoft.Office.Interop.Excel.Workbook
  Private Shared WithEvents mxlWorksheet As Microsoft.Office.Interop.Excel.Worksheet
  Private Shared mstrDs2FileName As String

  ''' <summary>
  ''' The body is empty and Cancel stays unchanged, so Excel's normal right-click behaviour goes
  ''' ahead.
  ''' </summary>
  Public Sub Worksheet_BeforeRightClick(ByVal Target As Microsoft.Office.Interop.Excel.Range, ByRef Cancel As Boolean)
  End Sub
  Public Function CallDs5(ByVal visApp As Visio.Application, ByVal strFunctionName As String, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String Implements IDsForWorkbook.CallDs5
    Return String.Empty
  End Function

  Public Function Document_Scan(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal strPartsDbFileName As String) As String Implements IDsForWorkbook.Document_Scan
    Return String.Empty
  End Function

  Public Function Document_SetPageScanTimestamp(ByVal visDoc As Visio.Document, ByVal strDs2FileName As String, ByVal strAppPath As String, ByVal dtTimestamp As Date) As String Implements IDsForWorkbook.Document_SetPageScanTimestamp
    Return String.Empty
  End Function
End Class
