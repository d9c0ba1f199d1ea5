' Stand-in for the data library's provider choice. Every provider hands on to SQLite (see SwJetSqlite):
' the Access/OLE DB ones open the named file, the SQL Server ones open <Initial Catalog>.db.
Namespace Aldenor.Data

    Public Enum SwDbNetProvider
        MSAccess
        ADOnetOleDb
        SqlClient
        SqlServer
        ApplicationSqlConnection
    End Enum

End Namespace
