' Stand-in for the data library's OLE DB utilities: copies a table between two database files
' (SQLite underneath, see SwJetSqlite).
Imports Mono.Data.Sqlite

Namespace Aldenor.Data

    Public NotInheritable Class SwOleDb

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Replaces the rows of strTable in the destination file with the rows strSelect reads from the
        ''' source file. The table is created in the destination, as in the source, when it is missing.
        ''' Returns "" or the error text.
        ''' </summary>
        Public Shared Function CopyIntoTable(ByVal strSourceFile As String, ByVal strDestinationFile As String, _
                ByVal strSelect As String, ByVal strTable As String) As String
            Dim dt As DataTable
            Dim strCreate As String = Nothing
            Try
                Using cnSource As SqliteConnection = SwJetSqlite.OpenFile(strSourceFile)
                    dt = SwJetSqlite.ToDataTable(cnSource, strSelect, strTable)
                    Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(cnSource, "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = ? COLLATE NOCASE", strTable)
                        strCreate = TryCast(cmd.ExecuteScalar(), String)
                    End Using
                End Using
                Using cnDest As SqliteConnection = SwJetSqlite.OpenFile(strDestinationFile)
                    Using trn As SqliteTransaction = cnDest.BeginTransaction()
                        Dim lstColumns As List(Of String) = TableColumns(cnDest, strTable)
                        If lstColumns.Count = 0 Then
                            If strCreate Is Nothing Then
                                strCreate = "CREATE TABLE [" & strTable & "] (" & _
                                    String.Join(", ", dt.Columns.Cast(Of DataColumn).Select(Function(c) "[" & c.ColumnName & "]")) & ")"
                            End If
                            Execute(cnDest, strCreate)
                            lstColumns = TableColumns(cnDest, strTable)
                        End If
                        Execute(cnDest, "DELETE FROM [" & strTable & "]")
                        Dim lstCopied As List(Of String) = lstColumns.Where(Function(c) dt.Columns.Contains(c)).ToList()
                        Dim strInsert As String = "INSERT INTO [" & strTable & "] (" & _
                            String.Join(", ", lstCopied.Select(Function(c) "[" & c & "]")) & ") VALUES (" & _
                            String.Join(", ", lstCopied.Select(Function(c) "?")) & ")"
                        For Each row As DataRow In dt.Rows
                            Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(cnDest, strInsert, lstCopied.Select(Function(c) row(c)).ToArray())
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        trn.Commit()
                    End Using
                End Using
                Return ""
            Catch ex As Exception
                Return SwJetSqlite.ErrorText(ex)
            End Try
        End Function

        Private Shared Function TableColumns(ByVal cn As SqliteConnection, ByVal strTable As String) As List(Of String)
            Dim lst As New List(Of String)
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "PRAGMA table_info([" & strTable & "])"
                Using rdr As SqliteDataReader = cmd.ExecuteReader()
                    While rdr.Read()
                        lst.Add(rdr.GetString(1))
                    End While
                End Using
            End Using
            Return lst
        End Function

        Private Shared Sub Execute(ByVal cn As SqliteConnection, ByVal strSql As String)
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = strSql
                cmd.ExecuteNonQuery()
            End Using
        End Sub

    End Class

End Namespace
