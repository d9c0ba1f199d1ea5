Option Strict On
Option Explicit On

Imports Aldenor.Data

''' <summary>
''' The part properties (system library) database. Making one brings the file up to date: it is
''' created when missing, and the category, property and property value tables are added when
''' missing.
''' </summary>
Public Class PartPropsDb

    Private mvarFileName As String
    Private mvarLastError As String = ""

    Public Sub New(ByVal objGlobals As DsGlobals)
        mvarFileName = DsGlobals.GetPartPropsDbFileName()
        mvarLastError = EnsureDatabaseIsCurrent()
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return mvarFileName
        End Get
    End Property

    ''' <summary>
    ''' "" when the database is current, else why it could not be brought up to date.
    ''' </summary>
    Public ReadOnly Property LastError() As String
        Get
            Return mvarLastError
        End Get
    End Property

    Private Function EnsureDatabaseIsCurrent() As String
        Dim astrTables() As String = { _
            "CREATE TABLE IF NOT EXISTS tblSystemLibraryCategories (CategoryID INTEGER, CategoryName TEXT COLLATE NOCASE, CategoryDisplayOrder INTEGER)", _
            "CREATE TABLE IF NOT EXISTS tblSystemLibraryProperties (CategoryID INTEGER, PropertyID INTEGER, PropertyName TEXT COLLATE NOCASE, PropertyDisplayOrder INTEGER)", _
            "CREATE TABLE IF NOT EXISTS tblSystemLibraryPropertyValues (CategoryID INTEGER, PropertyID INTEGER, PropertyValue TEXT COLLATE NOCASE, " & _
                "PropertyValueDisplayText TEXT COLLATE NOCASE, PropertyValueDisplayOrder INTEGER)"}
        Dim strError As String = ""
        Dim conn As New SwDbConnection(mvarFileName) With {.CreateIfMissing = True}
        Dim cmd As SwDbCommand = conn.Open(strError)
        If cmd Is Nothing Then Return strError
        For Each strSql As String In astrTables
            cmd.ExecuteNonQuery(strSql, strError)
            If strError <> "" Then Exit For
        Next
        cmd.CloseConnection()
        Return strError
    End Function

End Class
