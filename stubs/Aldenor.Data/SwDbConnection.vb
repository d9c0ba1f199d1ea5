' Stand-in for the data library's connection: a database file (.mdb, .ds2, profile, .xls) or a SQL
' Server connection string, opened as SQLite through SwJetSqlite. Errors come back as text.
Imports Mono.Data.Sqlite

Namespace Aldenor.Data

    Public Class SwDbConnection

        Private mstrFileName As String = ""
        Private mstrConnectionString As String = ""
        Private mcn As SqliteConnection

        Public Property NetProvider As SwDbNetProvider = SwDbNetProvider.MSAccess
        Public Property UserID As String = ""
        Public Property Password As String = ""
        Public Property MdwFile As String = ""
        ''' <summary>Open makes a missing database file as an empty database.</summary>
        Public Property CreateIfMissing As Boolean

        ''' <summary>A database file, or an OLE DB connection string naming one in Data Source.</summary>
        Public Sub New(ByVal strFileOrConnection As String)
            If strFileOrConnection Is Nothing Then strFileOrConnection = ""
            If strFileOrConnection.Contains("=") Then
                mstrConnectionString = strFileOrConnection
                mstrFileName = SwJetSqlite.ConnectionStringValue(strFileOrConnection, "Data Source")
                If SwJetSqlite.ConnectionStringValue(strFileOrConnection, "Initial Catalog") <> "" Then
                    NetProvider = SwDbNetProvider.SqlClient
                    mstrFileName = ""
                End If
            Else
                mstrFileName = strFileOrConnection
                mstrConnectionString = "Data Source=" & strFileOrConnection
            End If
        End Sub

        Public Sub New(ByVal enmProvider As SwDbNetProvider, ByVal strConnectionString As String)
            NetProvider = enmProvider
            mstrConnectionString = strConnectionString
            If Not IsSqlServer() Then mstrFileName = SwJetSqlite.ConnectionStringValue(strConnectionString, "Data Source")
        End Sub

        Public ReadOnly Property FileName As String
            Get
                Return mstrFileName
            End Get
        End Property

        Public ReadOnly Property ConnectionString As String
            Get
                Return mstrConnectionString
            End Get
        End Property

        Private Function IsSqlServer() As Boolean
            Return NetProvider = SwDbNetProvider.SqlClient OrElse NetProvider = SwDbNetProvider.SqlServer _
                OrElse NetProvider = SwDbNetProvider.ApplicationSqlConnection
        End Function

        Friend ReadOnly Property IsOpen As Boolean
            Get
                Return mcn IsNot Nothing
            End Get
        End Property

        Friend ReadOnly Property SqliteConnection As SqliteConnection
            Get
                Return mcn
            End Get
        End Property

        Private Sub OpenConnection()
            If mcn IsNot Nothing Then Return
            If IsSqlServer() Then
                ' A SQL Server connection string reaches no server here. The catalog is a local
                ' SQLite file, and when that file is missing the stub throws the message SQL
                ' Server gives for a database the login cannot open.
                Dim strCatalogFile As String = SwJetSqlite.SqlServerCatalogFile(mstrConnectionString)
                If Not File.Exists(strCatalogFile) Then
                    Throw New InvalidOperationException("Cannot open database """ & _
                        SwJetSqlite.ConnectionStringValue(mstrConnectionString, "Initial Catalog") & """ requested by the login. The login failed.")
                End If
                mcn = SwJetSqlite.OpenFile(strCatalogFile)
            ElseIf SwExcelWorkbookTables.IsWorkbook(mstrFileName) Then
                ' The workbook is loaded into an in-memory database, so rows written through this
                ' connection never reach the .xls file. Jet's Excel driver, by contrast, writes
                ' inserts and updates back to the sheet.
                mcn = SwExcelWorkbookTables.Open(mstrFileName)
            Else
                mcn = SwJetSqlite.OpenFile(mstrFileName, CreateIfMissing)
            End If
        End Sub

        ''' <summary>Opens the database; Nothing and the error text on failure.</summary>
        Public Function Open(ByRef strError As String) As SwDbCommand
            Dim blnWasOpen As Boolean
            Return Open(blnWasOpen, strError)
        End Function

        ''' <summary>Opens the database unless already open; blnWasOpen tells Close(blnWasOpen) to leave it open.</summary>
        Public Function Open(ByRef blnWasOpen As Boolean, ByRef strError As String) As SwDbCommand
            strError = ""
            blnWasOpen = IsOpen
            Try
                OpenConnection()
                Return New SwDbCommand(Me)
            Catch ex As Exception
                strError = SwJetSqlite.ErrorText(ex)
                Return Nothing
            End Try
        End Function

        Public Sub Close()
            If mcn Is Nothing Then Return
            mcn.Close()
            mcn.Dispose()
            mcn = Nothing
        End Sub

        ''' <summary>Closes unless it was already open before the matching Open.</summary>
        Public Sub Close(ByVal blnWasOpen As Boolean)
            If Not blnWasOpen Then Close()
        End Sub

        Public Function ExecuteDataTable(ByVal strSql As String, ByVal strTableName As String, ByRef strError As String) As DataTable
            Dim blnWasOpen As Boolean
            Dim cmd As SwDbCommand = Open(blnWasOpen, strError)
            If cmd Is Nothing Then Return Nothing
            Try
                Return cmd.ExecuteDataTable(strSql, strTableName, strError)
            Finally
                Close(blnWasOpen)
            End Try
        End Function

        Public Function GetDataTable(ByVal strTableName As String, ByVal strSql As String, ByRef strError As String) As DataTable
            Return ExecuteDataTable(strSql, strTableName, strError)
        End Function

        Public Function ExecuteNonQuery(ByVal strSql As String, ByRef strError As String) As Integer
            Dim blnWasOpen As Boolean
            Dim cmd As SwDbCommand = Open(blnWasOpen, strError)
            If cmd Is Nothing Then Return -1
            Try
                Return cmd.ExecuteNonQuery(strSql, strError)
            Finally
                Close(blnWasOpen)
            End Try
        End Function

    End Class

End Namespace
