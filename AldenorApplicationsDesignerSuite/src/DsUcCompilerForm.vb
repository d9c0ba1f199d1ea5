Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Aldenor.Data

''' <summary>
''' Diagnostic > Controller Compiler: compiles the I/O of every controller scanned into the open
''' project's database (the parts that carry points) into its point list. Each point gets the next
''' address of its I/O type in point order (AI1, AI2, DO1, ...); a point without an I/O type, or a
''' point name used twice on one controller, is reported as an error.
''' </summary>
Partial Public Class DsUcCompilerForm

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Each click rebuilds the whole report, so the output box only ever shows the latest run,
    ''' never one run appended to another.
    ''' </summary>
    Private Sub btnCompile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCompile.Click
        txtOutput.Text = Compile()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the controllers and all their points over one connection, then builds the report in
    ''' memory. It returns either that report or a single line saying why nothing could be read.
    ''' </summary>
    Private Function Compile() As String
        Dim strError As String = ""
        Dim cmd As SwDbCommand
        Dim tblControllers As DataTable
        Dim tblPoints As DataTable
        Dim rowController As DataRow
        Dim rowPoint As DataRow
        Dim sb As New System.Text.StringBuilder
        Dim dictAddresses As Dictionary(Of String, Integer)
        Dim colNames As List(Of String)
        Dim strIoType As String
        Dim strPointName As String
        Dim intErrors As Integer

        ' DsGlobals.Current is tested first because the OrElse stops there when it is Nothing,
        ' before Project is touched.
        If DsGlobals.Current Is Nothing OrElse Not DsGlobals.Current.Project.IsProjectOpen Then Return "No project is open."

        cmd = DsGlobals.Current.GetProjectDbCommand(strError)
        If cmd Is Nothing Then Return "Unable to open the project database: " & strError
        ' The IN subquery keeps only parts that have at least one point row. Ordering by BomTag,
        ' then VsdPartID, fixes the report order even when two controllers share a tag.
        tblControllers = cmd.ExecuteDataTable("SELECT VsdPartID, BomTag, PartNumber FROM VsdParts " & _
            "WHERE VsdPartID IN (SELECT VsdPartID FROM VsdPoints) ORDER BY BomTag, VsdPartID", "Controllers", strError)
        ' strError is shared by both queries, so the point query runs only when the controller
        ' query succeeded. Whichever query fails first is the one reported.
        If strError = "" Then tblPoints = cmd.ExecuteDataTable("SELECT * FROM qryVsdDevicePoints", "Points", strError)
        ' The connection is closed before the error test, so it is closed on the failing path as
        ' well as the good one.
        cmd.CloseConnection()
        If strError <> "" Then Return "Unable to read the controllers from the project database: " & strError

        For Each rowController In tblControllers.Rows
            sb.AppendLine(SwDataRow.GetStringValue(rowController, "BomTag") & " (" & SwDataRow.GetStringValue(rowController, "PartNumber") & ")")
            ' Both are made new for each controller. Addresses therefore restart at 1 on every
            ' controller, and a name is a duplicate only within its own controller.
            dictAddresses = New Dictionary(Of String, Integer)
            colNames = New List(Of String)
            ' The filter picks this controller's points, sorted by PointIndex, and that order
            ' decides the addresses.
            For Each rowPoint In tblPoints.Select("VsdPartID = " & SwDataRow.GetIntegerValue(rowController, "VsdPartID"), "PointIndex")
                ' Upper-casing makes "ai" and "AI" share one counter and one address prefix.
                strIoType = SwDataRow.GetStringValue(rowPoint, "IoType").ToUpper()
                strPointName = SwDataRow.GetStringValue(rowPoint, "PointName")
                If strIoType = "" Then
                    sb.AppendLine("  ERROR: point '" & strPointName & "' has no I/O type")
                    intErrors = intErrors + 1
                ElseIf colNames.Contains(strPointName.ToUpper()) Then
                    sb.AppendLine("  ERROR: point name '" & strPointName & "' is used twice")
                    intErrors = intErrors + 1
                Else
                    If Not dictAddresses.ContainsKey(strIoType) Then dictAddresses(strIoType) = 0
                    ' The counter goes up only for accepted points, so a rejected point uses no
                    ' address. For example, points typed AI, DO, (none), AI get AI1, DO1, an
                    ' error, then AI2.
                    dictAddresses(strIoType) = dictAddresses(strIoType) + 1
                    colNames.Add(strPointName.ToUpper())
                    sb.AppendLine("  " & strIoType & dictAddresses(strIoType) & vbTab & strPointName & vbTab & SwDataRow.GetStringValue(rowPoint, "PointSoftwareTag"))
                End If
            Next
        Next

        sb.AppendLine()
        ' The count includes every controller read, even those with errors. intErrors starts at 0
        ' and covers all controllers together.
        sb.AppendLine(tblControllers.Rows.Count & " controller(s) compiled, " & intErrors & " error(s).")
        Return sb.ToString()
    End Function

End Class
