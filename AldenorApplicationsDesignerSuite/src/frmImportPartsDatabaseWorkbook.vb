Imports Aldenor.Data
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' Imports a parts database workbook: its first sheet has the Parts table's column names in row 1
''' (at least MfgID and MfgPartNumber) and one part per row below, up to the first row without a
''' part number. Each part replaces the parts database row of the same MfgID and MfgPartNumber.
''' The form shows the progress while it runs.
''' </summary>
Public Class frmImportPartsDatabaseWorkbook

  Public Shared Function IsPartsDatabaseWorkbook(ByVal xlWorkbook As Excel.Workbook) As Boolean
    Dim dictColumns As Dictionary(Of String, Integer) = ReadHeader(xlWorkbook.Worksheets(1))
    Return dictColumns.ContainsKey("MfgID") AndAlso dictColumns.ContainsKey("MfgPartNumber")
  End Function

  ''' <summary>Column numbers of the header names in row 1.</summary>
  Private Shared Function ReadHeader(ByVal xlSheet As Excel.Worksheet) As Dictionary(Of String, Integer)
    Dim dictColumns As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Dim intColumn As Integer = 1
    Do While CStr(xlSheet.Cells(1, intColumn).Text).Trim <> ""
      dictColumns(CStr(xlSheet.Cells(1, intColumn).Text).Trim) = intColumn
      intColumn += 1
    Loop
    Return dictColumns
  End Function

  ''' <summary>
  ''' Imports the workbook's parts into the parts database; returns the error text, "" when done.
  ''' </summary>
  Public Shared Function ImportWorkbook(ByVal xlWorkbook As Excel.Workbook, ByVal strPartsDbFileName As String) As String
    Dim strError As String = String.Empty
    Dim xlSheet As Excel.Worksheet = xlWorkbook.Worksheets(1)
    Dim dictColumns As Dictionary(Of String, Integer) = ReadHeader(xlSheet)
    Dim cmd As SwDbCommand = New SwDbConnection(strPartsDbFileName).Open(strError)
    If cmd Is Nothing Then Return strError

    ' Only the sheet's columns the Parts table has are imported.
    Dim dtParts As DataTable = cmd.ExecuteDataTable("SELECT * FROM Parts WHERE 1 = 0", "Parts", strError)
    If dtParts Is Nothing Then
      cmd.CloseConnection()
      Return strError
    End If
    Dim listColumns As New List(Of String)
    For Each strColumn As String In dictColumns.Keys
      If dtParts.Columns.Contains(strColumn) Then listColumns.Add(dtParts.Columns(strColumn).ColumnName)
    Next

    Dim intLastRow As Integer = 1
    Do While CStr(xlSheet.Cells(intLastRow + 1, dictColumns("MfgPartNumber")).Text).Trim <> ""
      intLastRow += 1
    Loop

    Dim frm As New frmImportPartsDatabaseWorkbook
    frm.Text = "Import " & xlWorkbook.Name
    frm.pbStatus.Maximum = Math.Max(intLastRow - 1, 1)
    frm.Show()
    For intRow As Integer = 2 To intLastRow
      Dim strMfgID As String = CStr(xlSheet.Cells(intRow, dictColumns("MfgID")).Text).Trim
      Dim strMfgPartNumber As String = CStr(xlSheet.Cells(intRow, dictColumns("MfgPartNumber")).Text).Trim
      frm.lblStatus.Text = strMfgPartNumber
      frm.pbStatus.Value = intRow - 1
      Application.DoEvents()

      Dim objValues(listColumns.Count - 1) As Object
      For intIndex As Integer = 0 To listColumns.Count - 1
        Dim objValue As Object = xlSheet.Cells(intRow, dictColumns(listColumns(intIndex))).Value
        If TypeOf objValue Is Double Then
          objValues(intIndex) = CDbl(objValue)
        Else
          objValues(intIndex) = CStr(xlSheet.Cells(intRow, dictColumns(listColumns(intIndex))).Text).Trim
        End If
      Next
      cmd.ExecuteNonQuery("DELETE FROM Parts WHERE MfgID = ? AND MfgPartNumber = ?", strError, strMfgID, strMfgPartNumber)
      If strError = "" Then cmd.ExecuteNonQuery("INSERT INTO Parts (" & String.Join(", ", listColumns.ToArray) & ") VALUES (" & String.Join(", ", Enumerable.Repeat("?", listColumns.Count)) & ")", strError, objValues)
      If strError <> "" Then
        strError = "Unable to import part '" & strMfgPartNumber & "': " & strError
        Exit For
      End If
    Next
    cmd.CloseConnection()
    frm.Close()
    frm.Dispose()
    Return strError
  End Function

End Class
