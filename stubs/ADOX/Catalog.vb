' Stand-in for ADOX (ADO Extensions COM library): the catalog's Views of an open ADODB connection,
' kept as SQLite views (their Jet SQL rewritten as Aldenor.Data does).
Imports System.Runtime.InteropServices
Imports Aldenor.Data

Namespace ADOX

    Public Class Catalog

        Private mobjConnection As Object

        ''' <summary>The open ADODB.Connection whose database the catalog describes.</summary>
        Public Property ActiveConnection As Object
            Get
                Return mobjConnection
            End Get
            Set(ByVal value As Object)
                mobjConnection = value
                Views = New Views(CType(value, ADODB.Connection))
            End Set
        End Property

        Public Property Views As Views

    End Class

    Public Class CatalogClass
        Inherits Catalog
    End Class

    Public Class Views

        ' ADO's "object already exists" error, which callers test for.
        Private Const adErrObjectExists As Integer = -2147217816

        Private mcn As ADODB.Connection

        Friend Sub New(ByVal cn As ADODB.Connection)
            mcn = cn
        End Sub

        ''' <summary>Saves the command's SQL as a view; a view of that name already there is an error.</summary>
        Public Sub Append(ByVal strName As String, ByVal objCommand As Object)
            Dim strSql As String = CType(objCommand, ADODB.Command).CommandText
            Using cmd As Mono.Data.Sqlite.SqliteCommand = SwJetSqlite.CreateCommand(mcn.SqliteConnection, "SELECT COUNT(*) FROM sqlite_master WHERE type IN ('view', 'table') AND name = ? COLLATE NOCASE", strName)
                If CLng(cmd.ExecuteScalar()) > 0 Then Throw New COMException("Object '" & strName & "' already exists.", adErrObjectExists)
            End Using
            mcn.Execute("CREATE VIEW [" & strName & "] AS " & strSql)
        End Sub

        Public Sub Delete(ByVal strName As String)
            mcn.Execute("DROP VIEW [" & strName & "]")
        End Sub

    End Class

End Namespace
