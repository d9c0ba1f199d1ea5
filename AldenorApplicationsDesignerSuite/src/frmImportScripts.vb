Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Windows.Forms

''' <summary>
''' Diagnostic > Run Import Script: runs the SQL statements of a script file against the parts
''' database, one by one, and lists what each did. Statements end with ";" at the end of a line;
''' lines starting with "--" are comments. A failing statement is reported and the rest still run.
''' </summary>
Partial Public Class frmImportScripts

    Dim mvarDefaultPath As String = ""

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        If Not DsGlobals.Current Is Nothing Then txtDatabase.Text = DsGlobals.Current.Application.PartsDatabasePath
    End Sub

    ''' <summary>
    ''' The folder the script browser starts in.
    ''' </summary>
    Public Sub SetDefaultPath(ByVal strPath As String)
        mvarDefaultPath = strPath
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Dim strFile As String = SwFile.GetFileOpen(mvarDefaultPath, "", "Select Import Script", _
            "SQL Scripts (*.sql;*.txt)|*.sql;*.txt|All Files (*.*)|*.*", True)
        If strFile <> "" Then txtScriptFile.Text = strFile
    End Sub

    Private Sub btnRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRun.Click
        SwForm.HourglassOn(Me)
        txtResults.Text = RunScript(txtScriptFile.Text, txtDatabase.Text)
        SwForm.HourglassOff(Me)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs the script and returns the report: each statement followed by its result, then a
    ''' count of statements run and failed.
    ''' </summary>
    Private Function RunScript(ByVal strScriptFile As String, ByVal strDatabase As String) As String
        Dim sb As New System.Text.StringBuilder
        Dim strError As String = ""
        Dim strScript As String
        Dim strLine As String
        Dim strStatement As String = ""
        Dim colStatements As New List(Of String)
        Dim conn As SwDbConnection
        Dim cmd As SwDbCommand
        Dim intRows As Integer
        Dim dt As DataTable
        Dim intFailed As Integer

        strScript = SwFile.FileReadAll(strScriptFile, strError)
        If strError <> "" Then Return "Unable to read script '" & strScriptFile & "': " & strError

        For Each strLine In strScript.Replace(vbCr, "").Split(CChar(vbLf))
            If Not strLine.Trim().StartsWith("--") Then
                strStatement = strStatement & strLine & vbCrLf
                If strLine.TrimEnd().EndsWith(";") Then
                    colStatements.Add(strStatement.Trim().TrimEnd(";"c).Trim())
                    strStatement = ""
                End If
            End If
        Next
        If strStatement.Trim() <> "" Then colStatements.Add(strStatement.Trim())

        conn = New SwDbConnection(strDatabase)
        cmd = conn.Open(strError)
        If cmd Is Nothing Then Return "Unable to open database '" & strDatabase & "': " & strError

        For Each strStatement In colStatements
            sb.AppendLine(strStatement)
            If strStatement.ToUpper().StartsWith("SELECT") Then
                dt = cmd.ExecuteDataTable(strStatement, "Result", strError)
                If strError = "" Then sb.AppendLine("  -> " & dt.Rows.Count & " row(s) returned")
            Else
                intRows = cmd.ExecuteNonQuery(strStatement, strError)
                If strError = "" Then sb.AppendLine("  -> " & intRows & " row(s) affected")
            End If
            If strError <> "" Then
                sb.AppendLine("  -> ERROR: " & strError)
                intFailed = intFailed + 1
            End If
        Next
        conn.Close()

        sb.AppendLine()
        sb.AppendLine(colStatements.Count & " statement(s) run, " & intFailed & " failed.")
        Return sb.ToString()
    End Function

End Class
