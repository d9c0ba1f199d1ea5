' Stand-in for the data library's command object on an open SwDbConnection (SQLite underneath).
' Each Execute* returns Nothing / -1 on failure and puts the error text in its ByRef argument.
Imports Mono.Data.Sqlite

Namespace Aldenor.Data

    Public Class SwDbCommand

        Private mconn As SwDbConnection

        Friend Sub New(ByVal conn As SwDbConnection)
            mconn = conn
        End Sub

        ''' <summary>Values given are bound, in order, to the SQL's ? marks.</summary>
        Public Function ExecuteDataTable(ByVal strSql As String, ByVal strTableName As String, ByRef strError As String, ByVal ParamArray objValues() As Object) As DataTable
            strError = ""
            Try
                Return SwJetSqlite.ToDataTable(mconn.SqliteConnection, strSql, strTableName, objValues)
            Catch ex As Exception
                strError = SwJetSqlite.ErrorText(ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>First row of the result, Nothing when there is none or on failure.</summary>
        Public Function ExecuteDataRow(ByVal strSql As String, ByVal strTableName As String, ByRef strError As String) As DataRow
            Dim dt As DataTable = ExecuteDataTable(strSql, strTableName, strError)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return Nothing
            Return dt.Rows(0)
        End Function

        Public Function ExecuteScalar(ByVal strSql As String, ByRef strError As String) As Object
            strError = ""
            Try
                Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(mconn.SqliteConnection, strSql)
                    Return cmd.ExecuteScalar()
                End Using
            Catch ex As Exception
                strError = SwJetSqlite.ErrorText(ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>Rows affected, or -1 on failure. Values given are bound, in order, to the SQL's ? marks.</summary>
        Public Function ExecuteNonQuery(ByVal strSql As String, ByRef strError As String, ByVal ParamArray objValues() As Object) As Integer
            strError = ""
            Try
                Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(mconn.SqliteConnection, strSql, objValues)
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                strError = SwJetSqlite.ErrorText(ex)
                Return -1
            End Try
        End Function

        Public Sub CloseConnection()
            mconn.Close()
        End Sub

    End Class

End Namespace
