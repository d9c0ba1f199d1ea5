Option Strict On
Option Explicit On

Imports Aldenor.Data

''' <summary>
''' The parts database file: its recorded version (table tblDatabaseVersion, column Version) and
''' the databases (manufacturer sets) it holds.
''' </summary>
Public Class PartsDb

    ''' <summary>
    ''' Only the path is kept here. Each method opens and closes its own connection.
    ''' </summary>
    Private mvarFileName As String

    Public Sub New(ByVal strFileName As String)
        mvarFileName = strFileName
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return mvarFileName
        End Get
    End Property

    ''' <summary>
    ''' True when the database records a version of at least intMinimumVersion; otherwise False
    ''' with the reason in strReason.
    ''' </summary>
    Public Function ValidateVersion(ByVal intMinimumVersion As Integer, ByRef strReason As String) As Boolean
        Dim strError As String = ""
        strReason = ""
        ' A missing file is reported on its own, before any connection is attempted.
        If Not System.IO.File.Exists(mvarFileName) Then
            strReason = "The parts database '" & mvarFileName & "' cannot be found."
            Return False
        End If
        Dim conn As New SwDbConnection(mvarFileName)
        Dim objVersion As Object = Nothing
        Dim cmd As SwDbCommand = conn.Open(strError)
        ' When Open fails, cmd is Nothing and strError already holds the reason, so the query is
        ' skipped and the test below reports it.
        If Not cmd Is Nothing Then
            ' Max gives the highest version when the table has several rows. On an empty table it
            ' gives NULL, which the test below catches.
            objVersion = cmd.ExecuteScalar("SELECT Max(Version) FROM tblDatabaseVersion", strError)
            cmd.CloseConnection()
        End If
        If strError <> "" Then
            strReason = "Unable to read the version of the parts database '" & mvarFileName & "': " & strError
            Return False
        End If
        Dim dblVersion As Double
        ' Nothing, DBNull and text that is not a number all count as "no version". The value is
        ' parsed as a Double, so a version such as "3.5" is accepted.
        If objVersion Is Nothing OrElse IsDBNull(objVersion) OrElse Not Double.TryParse(objVersion.ToString, dblVersion) Then
            strReason = "The parts database '" & mvarFileName & "' does not record its version."
            Return False
        End If
        ' Whole and fractional versions are compared as numbers. With a minimum of 4, version 3.5
        ' fails and version 4 passes.
        If dblVersion < intMinimumVersion Then
            strReason = "The parts database '" & mvarFileName & "' is version " & dblVersion.ToString & _
                ".  Designer Suite 2005 needs version " & intMinimumVersion.ToString & " or later; please update the parts database."
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Whether the DatabaseNames table lists strDatabaseName (case does not matter).
    ''' </summary>
    Public Function IncludesDatabaseName(ByVal strDatabaseName As String) As Boolean
        Dim strError As String = ""
        Dim conn As New SwDbConnection(mvarFileName)
        ' The read error in strError is never looked at. A read that returns no table answers
        ' False, the same as a name that is not listed.
        Dim dt As DataTable = conn.ExecuteDataTable("SELECT DatabaseName FROM DatabaseNames", "DatabaseNames", strError)
        If dt Is Nothing Then Return False
        For Each dr As DataRow In dt.Rows
            ' The True argument makes the comparison ignore case. The three-argument
            ' GetStringValue call is the same form used for other text columns in these files.
            If String.Compare(SwDataRow.GetStringValue(dr, "DatabaseName", "", ""), strDatabaseName, True) = 0 Then Return True
        Next
        Return False
    End Function

End Class
