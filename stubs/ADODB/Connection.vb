' Stand-in for ADO (ADODB COM library): a connection to a Jet database file, handed on to SQLite
' through Aldenor.Data's SwJetSqlite, so the program's Jet SQL runs unchanged.
Imports Mono.Data.Sqlite
Imports Aldenor.Data
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Class Connection

        Private mcn As SqliteConnection

        Public Property ConnectionString As String = ""

        Friend ReadOnly Property SqliteConnection As SqliteConnection
            Get
                Return mcn
            End Get
        End Property

        ''' <summary>Opens the file named by Data Source; a SQL Server string opens its catalog stand-in.</summary>
        Public Sub Open()
            If mcn IsNot Nothing Then Return
            If SwJetSqlite.ConnectionStringValue(ConnectionString, "Initial Catalog") <> "" Then
                mcn = SwJetSqlite.OpenFile(SwJetSqlite.SqlServerCatalogFile(ConnectionString))
            Else
                mcn = SwJetSqlite.OpenFile(SwJetSqlite.ConnectionStringValue(ConnectionString, "Data Source"))
            End If
        End Sub

        Public Sub Close()
            If mcn Is Nothing Then Return
            mcn.Close()
            mcn.Dispose()
            mcn = Nothing
        End Sub

        ''' <summary>Runs a statement; a query's rows come back as the Recordset.</summary>
        Public Function Execute(ByVal strCommandText As String) As Recordset
            If mcn Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            If Regex.IsMatch(strCommandText, "^\s*\(*\s*(SELECT|TRANSFORM|PRAGMA)\b", RegexOptions.IgnoreCase) Then
                Return New Recordset(SwJetSqlite.ToDataTable(mcn, strCommandText, "Recordset"))
            End If
            Using cmd As SqliteCommand = SwJetSqlite.CreateCommand(mcn, strCommandText)
                cmd.ExecuteNonQuery()
            End Using
            Return New Recordset(New DataTable("Recordset"))
        End Function

    End Class

    Public Class ConnectionClass
        Inherits Connection
    End Class

    Public Class Command
        Public Property CommandText As String = ""
    End Class

End Namespace
