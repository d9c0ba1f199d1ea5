' Stand-in for SQL Server's client bulk copy (System.Data.SqlClient.SqlBulkCopy), which speaks only to a
' real SQL Server: it writes into the SQLite catalog Aldenor.Data opens for the same connection string.
' It is in the global namespace, so the program's New SqlBulkCopy(...) binds here ahead of the imported
' System.Data.SqlClient.
Imports Aldenor.Data
Imports Mono.Data.Sqlite

Public Class SqlBulkCopy

    Private ReadOnly mobjConnection As SwDbConnection

    ''' <summary>Source column name to destination column name.</summary>
    Public ReadOnly Property ColumnMappings As New Dictionary(Of String, String)
    Public Property DestinationTableName As String = ""

    Public Sub New(ByVal connectionString As String)
        mobjConnection = New SwDbConnection(connectionString)
    End Sub

    ''' <summary>Inserts every row through the mapped columns, values as parameters, in one transaction.
    ''' The connection it opens stays open for further writes until Close.</summary>
    Public Sub WriteToServer(ByVal table As DataTable)
        Dim strError As String = ""
        If mobjConnection.Open(strError) Is Nothing Then Throw New InvalidOperationException(strError)
        Dim cn As SqliteConnection = mobjConnection.SqliteConnection
        Using trn As SqliteTransaction = cn.BeginTransaction(), cmd As SqliteCommand = cn.CreateCommand()
            cmd.Transaction = trn
            cmd.CommandText = "INSERT INTO [" & DestinationTableName & "] ([" & String.Join("], [", ColumnMappings.Values) & "]) VALUES (" & _
                String.Join(", ", ColumnMappings.Keys.Select(Function(strSource, intIndex) "@p" & intIndex)) & ")"
            For Each dr As DataRow In table.Rows
                cmd.Parameters.Clear()
                For Each strSource As String In ColumnMappings.Keys
                    cmd.Parameters.AddWithValue("@p" & cmd.Parameters.Count, dr(strSource))
                Next
                cmd.ExecuteNonQuery()
            Next
            trn.Commit()
        End Using
    End Sub

    Public Sub Close()
        mobjConnection.Close()
    End Sub

End Class
