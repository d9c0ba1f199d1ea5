' Stands in for the maker's Aldenor.Office.SwExcel helper library (written from its callers):
' shared helpers that open, read, format and save workbooks through the Excel stand-in.
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Aldenor.Office

    Public Class SwExcel

        Public Class Application

            ' Ends the Excel instances left running that nobody can see.
            Public Shared Sub KillAllDeadInstances()
                For Each xlApp As Excel.Application In Excel.Application.GetRunningInstances(True)
                    xlApp.DisplayAlerts = False
                    xlApp.Quit()
                Next
            End Sub

            ' Opens a workbook in a new, hidden Excel; Nothing with strError set when it can't.
            Public Shared Function OpenWorkbook(ByVal strFileName As String, ByVal blnReadOnly As Boolean, ByRef strError As String) As Excel.Workbook
                Dim xlApp As New Excel.Application
                Try
                    Return xlApp.Workbooks.Open(strFileName, , blnReadOnly)
                Catch ex As Exception
                    strError = "Unable to open workbook '" & strFileName & "': " & ex.Message
                    xlApp.Quit()
                    Return Nothing
                End Try
            End Function

            ' Writes the text to strCsvFullPath and opens that file as a workbook.
            Public Shared Function OpenCsvFromString(ByVal strCsvText As String, ByVal strCsvFullPath As String, ByRef strError As String) As Excel.Workbook
                Try
                    File.WriteAllText(Aldenor.IO.SwFile.NativePath(strCsvFullPath), strCsvText)
                Catch ex As Exception
                    strError = "Unable to write '" & strCsvFullPath & "': " & ex.Message
                    Return Nothing
                End Try
                Return OpenWorkbook(strCsvFullPath, False, strError)
            End Function

            ' Closes the workbook's Excel without saving.
            Public Shared Sub Quit(ByVal wb As Excel.Workbook)
                If wb Is Nothing Then Return
                wb.Application.DisplayAlerts = False
                wb.Application.Quit()
            End Sub

        End Class

        Public Class Workbook

            Public Shared Function GetWorksheetList(ByVal wb As Excel.Workbook) As List(Of String)
                Dim lst As New List(Of String)
                For Each ws As Excel.Worksheet In wb.Worksheets
                    lst.Add(ws.Name)
                Next
                Return lst
            End Function

            Public Shared Function GetWorksheetByName(ByVal wb As Excel.Workbook, ByVal strName As String) As Excel.Worksheet
                Return wb.Worksheets(strName)
            End Function

            Public Shared Function GetActiveWorksheet(ByVal wb As Excel.Workbook) As Excel.Worksheet
                Return wb.ActiveSheet
            End Function

            ' Deletes the empty sheets a new workbook starts with ("Sheet1", "Sheet2", ...), keeping at least one.
            Public Shared Sub DeleteDefaultWorksheets(ByVal wb As Excel.Workbook)
                For Each ws As Excel.Worksheet In wb.Worksheets
                    If wb.Worksheets.Count > 1 AndAlso ws.Name Like "Sheet#*" AndAlso ws.UsedRange.Value Is Nothing Then ws.Delete()
                Next
            End Sub

            ' Saves under a new name; an existing file is replaced only when blnOverwrite.
            Public Shared Function SaveAs(ByVal wb As Excel.Workbook, ByVal strFileName As String, ByVal blnOverwrite As Boolean) As String
                Try
                    If File.Exists(Aldenor.IO.SwFile.NativePath(strFileName)) Then
                        If Not blnOverwrite Then Return "The file '" & strFileName & "' already exists."
                        File.Delete(Aldenor.IO.SwFile.NativePath(strFileName))
                    End If
                    wb.SaveAs(strFileName)
                    Return ""
                Catch ex As Exception
                    Return "Unable to save '" & strFileName & "': " & ex.Message
                End Try
            End Function

        End Class

        Public Class Worksheet

            ' The used rectangle: columns in the first two, rows in the last two (callers loop
            ' over rows from intFirstRow to intLastRow).
            Public Shared Sub GetUsedArea(ByVal ws As Excel.Worksheet, ByRef intFirstColumn As Integer, ByRef intLastColumn As Integer, _
                    ByRef intFirstRow As Integer, ByRef intLastRow As Integer)
                Dim rng As Excel.Range = ws.UsedRange
                intFirstColumn = rng.Column
                intLastColumn = rng.Column + rng.Columns.Count - 1
                intFirstRow = rng.Row
                intLastRow = rng.Row + rng.Rows.Count - 1
            End Sub

            ' Excel's sheet names hold at most 31 characters and none of : \ / ? * [ ].
            Public Shared Sub SetWorksheetName(ByVal ws As Excel.Worksheet, ByVal strName As String)
                For Each ch As Char In ":\/?*[]"
                    strName = strName.Replace(ch, "_"c)
                Next
                If strName.Length > 31 Then strName = strName.Substring(0, 31)
                ws.Name = strName
            End Sub

            ' The sheet as a table the way Jet's Excel driver reads [Name$]: the first used row
            ' names the columns (F1, F2, ... where empty), the rows below are the records.
            Public Shared Function GetWorksheetTable(ByVal ws As Excel.Worksheet) As DataTable
                Dim dt As New DataTable(ws.Name & "$")
                Dim rng As Excel.Range = ws.UsedRange
                If rng.Value Is Nothing Then Return dt
                For intCol As Integer = 1 To rng.Columns.Count
                    Dim strName As String = rng.Cells(1, intCol).Text
                    If strName = "" OrElse dt.Columns.Contains(strName) Then strName = "F" & intCol.ToString
                    dt.Columns.Add(strName, GetType(Object))
                Next
                For intRow As Integer = 2 To rng.Rows.Count
                    Dim dr As DataRow = dt.NewRow()
                    For intCol As Integer = 1 To rng.Columns.Count
                        Dim objValue As Object = rng.Cells(intRow, intCol).Value
                        dr(intCol - 1) = If(objValue, DBNull.Value)
                    Next
                    dt.Rows.Add(dr)
                Next
                Return dt
            End Function

        End Class

        Public Class Cell

            Public Shared Function GetCellStringValue(ByVal ws As Excel.Worksheet, ByVal intRow As Integer, ByVal intColumn As Integer) As String
                Return ws.Cells(intRow, intColumn).Text
            End Function

            ' 0 when the cell is empty or not a number.
            Public Shared Function GetCellDoubleValue(ByVal ws As Excel.Worksheet, ByVal intRow As Integer, ByVal intColumn As Integer) As Double
                Dim objValue As Object = ws.Cells(intRow, intColumn).Value
                Dim dbl As Double
                If TypeOf objValue Is Double Then Return CDbl(objValue)
                If objValue IsNot Nothing AndAlso Double.TryParse(objValue.ToString.Replace("$", "").Replace(",", ""), _
                        Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) Then Return dbl
                Return 0
            End Function

        End Class

        Public Class Range

            ' Fits the columns to their text, no wider than intMaxWidth characters.
            Public Shared Sub AutoFitColumns(ByVal ws As Excel.Worksheet, ByVal intFirstColumn As Integer, ByVal intLastColumn As Integer, _
                    ByVal intMaxWidth As Integer, ByVal blnIncludeHeadingRow As Boolean)
                Dim rngUsed As Excel.Range = ws.UsedRange
                Dim intFirstRow As Integer = rngUsed.Row + If(blnIncludeHeadingRow, 0, 1)
                Dim intLastRow As Integer = Math.Max(intFirstRow, rngUsed.Row + rngUsed.Rows.Count - 1)
                For intCol As Integer = intFirstColumn To intLastColumn
                    Dim rngColumn As Excel.Range = ws.Range(ws.Cells(intFirstRow, intCol), ws.Cells(intLastRow, intCol))
                    rngColumn.AutoFit()
                    If rngColumn.ColumnWidth > intMaxWidth Then rngColumn.ColumnWidth = intMaxWidth
                    If rngColumn.ColumnWidth < ws.Cells(rngUsed.Row, intCol).Text.Length + 1 AndAlso Not blnIncludeHeadingRow Then
                        ' The heading may wrap, but not into less than its longest word.
                        Dim intWord As Integer = ws.Cells(rngUsed.Row, intCol).Text.Split(" "c).Max(Function(s) s.Length) + 1
                        If rngColumn.ColumnWidth < intWord Then rngColumn.ColumnWidth = Math.Min(intWord, intMaxWidth)
                    End If
                Next
            End Sub

        End Class

        Public Class ManualReports

            ' Bolds the heading row of a sheet filled from CSV; with blnRepeatOnEachPage it also
            ' prints on top of every page.
            Public Shared Sub CsvBoldHeadingRow(ByVal ws As Excel.Worksheet, ByVal intRow As Integer, ByVal blnRepeatOnEachPage As Boolean)
                ws.Rows(intRow).Font.Bold = True
                If blnRepeatOnEachPage Then ws.PageSetup.PrintTitleRows = "$" & intRow.ToString & ":$" & intRow.ToString
            End Sub

            ' Orientation, and the report fit to one page wide.
            Public Shared Sub SetPageSetup(ByVal ws As Excel.Worksheet, ByVal enmOrientation As Excel.XlPageOrientation)
                With ws.PageSetup
                    .Orientation = enmOrientation
                    .Zoom = False
                    .FitToPagesWide = 1
                    .FitToPagesTall = False
                End With
            End Sub

        End Class

    End Class

End Namespace
