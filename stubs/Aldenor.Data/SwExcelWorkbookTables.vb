' Stand-in for Jet's Excel driver behind SwDbConnection: a workbook (.xls, in the Excel stand-in's
' file format) opens as an in-memory SQLite database with one table per sheet, named [Sheet$], whose
' first row names the columns (SwExcel.Worksheet.GetWorksheetTable). Read-only, as the callers use it.
Imports Mono.Data.Sqlite
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Aldenor.Data

    Friend NotInheritable Class SwExcelWorkbookTables

        Friend Shared Function IsWorkbook(ByVal strFile As String) As Boolean
            Return Path.GetExtension(If(strFile, "")).Equals(".xls", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Shared Function Open(ByVal strFile As String) As SqliteConnection
            Dim strError As String = ""
            Dim wb As Excel.Workbook = Aldenor.Office.SwExcel.Application.OpenWorkbook(strFile, True, strError)
            If wb Is Nothing Then Throw New IOException(strError)
            Dim cn As SqliteConnection = SwJetSqlite.OpenMemory()
            Try
                For Each ws As Excel.Worksheet In wb.Worksheets
                    LoadSheet(cn, Aldenor.Office.SwExcel.Worksheet.GetWorksheetTable(ws))
                Next
            Catch
                cn.Dispose()
                Throw
            Finally
                Aldenor.Office.SwExcel.Application.Quit(wb)
            End Try
            Return cn
        End Function

        ' Columns keep no declared type, so each cell keeps its own (number or text); text compares without case.
        Private Shared Sub LoadSheet(ByVal cn As SqliteConnection, ByVal dt As DataTable)
            Dim lstColumns As List(Of String) = dt.Columns.Cast(Of DataColumn).Select(Function(c) "[" & c.ColumnName.Replace("]", "]]") & "]").ToList()
            If lstColumns.Count = 0 Then lstColumns.Add("[F1]")
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "CREATE TABLE [" & dt.TableName & "] (" & String.Join(", ", lstColumns.Select(Function(c) c & " COLLATE NOCASE")) & ")"
                cmd.ExecuteNonQuery()
            End Using
            Dim strInsert As String = "INSERT INTO [" & dt.TableName & "] VALUES (" & String.Join(", ", dt.Columns.Cast(Of DataColumn).Select(Function(c) "?")) & ")"
            For Each row As DataRow In dt.Rows
                Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(cn, strInsert, row.ItemArray)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Sub

    End Class

End Namespace
