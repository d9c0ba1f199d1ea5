#Region "Imports"

Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Types
Imports Aldenor.Windows.Forms
Imports Excel = Microsoft.Office.Interop.Excel

#End Region

''' <summary>
''' The project's valve schedule: the valves drawn in the project (the parts of the project
''' database that are valve assemblies or bodies in the parts database), one line per tag and part
''' number with their count, description, size and Cv, written into the project's valve schedule
''' workbook (made from the ValveWizard template when the project has none).
''' </summary>
Public Class frmDsScheduleManagerValves

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Methods"

	Private mobjGlobals As DsGlobals

	' Columns of the template's sheet the manager writes; the later ones (close-off) are the user's.
	Private Const SCHEDULE_COLUMNS As Integer = 6

	''' <summary>
	''' Brings the project database up to date with the project's drawings and lists its valves.
	''' </summary>
	Public Sub Initialize(ByVal objGlobals As DsGlobals)
		Dim strError As String

		mobjGlobals = objGlobals
		strError = LoadValves()
		btnUpdate.Enabled = (strError = "")
		btnOpen.Enabled = (strError = "")
		lblStatus.Text = SwString.IIf(strError = "", lvValves.Items.Count.ToString & " valve line(s) in the project.", strError)
	End Sub

	Private Function LoadValves() As String
		Dim strError As String = ""
		Dim objDb As ProjectDb
		Dim blnAborted As Boolean
		Dim dt As DataTable
		Dim dtParts As DataTable
		Dim cmd As SwDbCommand
		Dim dictValves As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

		If Not mobjGlobals.Project.IsProjectOpen Then Return "No project is open."
		objDb = New ProjectDb(mobjGlobals)
		strError = objDb.ScanVsdFiles(mobjGlobals.tblFolderTypeTable, False, blnAborted, Nothing)
		If strError <> "" Then Return strError

		' The project's valve schedules, else a new one.
		cboSchedule.Items.Clear()
		dt = mobjGlobals.GetProjectDbConnection.ExecuteDataTable("SELECT FileName FROM VsdFiles WHERE IsFileFound = True ORDER BY DisplayOrder", "VsdFiles", strError)
		If dt Is Nothing Then Return strError
		For Each dr As DataRow In dt.Rows
			Dim strFile As String = objDb.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(SwDataRow.GetStringValue(dr, "FileName"))
			If SwFile.FileSpecFileExt(strFile).ToLower = "xls" AndAlso _
				SwOleFileProperties.GetCustomPropertyValueString(strFile, "DsScheduleClassName") = DsSchedule.ValveScheduleClassName Then
				cboSchedule.Items.Add(strFile)
			End If
		Next
		If cboSchedule.Items.Count = 0 Then
			' A new one goes into the first searched folder that lists workbooks, so the scan (and the Valve Legend) finds it.
			Dim strFolder As String = mobjGlobals.Project.ProjectRootPath
			For Each tn As ProjectTreeNode In mobjGlobals.Project.RootTreeNode.Nodes
				If mobjGlobals.tblFolderTypeTable.GetIsSearchDirectory(tn.FolderType) AndAlso mobjGlobals.tblFolderTypeTable.GetFileNameFilter(tn.FolderType).ToLower.Contains("*.xls") Then
					strFolder = tn.FolderActualFullPath
					Exit For
				End If
			Next
			cboSchedule.Items.Add(strFolder & "\Valve Schedule.xls")
		End If
		cboSchedule.SelectedIndex = 0

		' The parts drawn (on a page, unlike the schedules' lines), one line per tag and part number ...
		dtParts = mobjGlobals.GetProjectDbConnection.ExecuteDataTable("SELECT VsdParts.BomTag, VsdParts.PartNumber, Count(*) AS Qty " & _
			"FROM VsdParts INNER JOIN VsdFiles ON VsdParts.VsdFileID = VsdFiles.FileID WHERE VsdFiles.IsFileFound = True AND VsdParts.VsdPageID > 0 " & _
			"GROUP BY VsdParts.BomTag, VsdParts.PartNumber ORDER BY VsdParts.BomTag, VsdParts.PartNumber", "Parts", strError)
		If dtParts Is Nothing Then Return strError

		' ... and the valves of the parts database.
		cmd = mobjGlobals.GetPartsDbCommand(strError)
		If cmd Is Nothing Then Return "Unable to open the parts database: " & strError
		For Each strKind As String In New String() {"Assembly", "Body"}
			dt = cmd.ExecuteDataTable(frmDsPartFindValve.ValveSql(strKind), "Valves", strError)
			If dt Is Nothing Then Exit For
			strError = frmDsPartFindValve.AddSizeAndCvText(cmd, dt)
			If strError <> "" Then Exit For
			For Each dr As DataRow In dt.Rows
				Dim strPartNumber As String = SwDataRow.GetStringValue(dr, "MfgPartNumber")
				If Not dictValves.ContainsKey(strPartNumber) Then dictValves(strPartNumber) = dr
			Next
		Next
		cmd.CloseConnection()
		If strError <> "" Then Return strError

		lvValves.BeginUpdate()
		lvValves.Items.Clear()
		For Each drPart As DataRow In dtParts.Rows
			Dim strPartNumber As String = SwDataRow.GetStringValue(drPart, "PartNumber").Trim
			If dictValves.ContainsKey(strPartNumber) Then
				Dim drValve As DataRow = dictValves(strPartNumber)
				Dim dblCv As Double = SwDataRow.GetDoubleValue(drValve, "ValveCvRating")
				Dim aobjValues() As Object = {SwDataRow.GetStringValue(drPart, "BomTag"), SwDataRow.GetIntegerValue(drPart, "Qty"), _
					SwDataRow.GetStringValue(drValve, "MfgPartNumber"), SwDataRow.GetStringValue(drValve, "Description"), _
					SwDataRow.GetStringValue(drValve, "SizeText"), IIf(dblCv > 0, dblCv, "")}
				Dim lvi As New ListViewItem(CStr(aobjValues(0)))
				For intColumn As Integer = 1 To SCHEDULE_COLUMNS - 1
					lvi.SubItems.Add(CStr(aobjValues(intColumn)))
				Next
				lvi.Tag = aobjValues
				lvValves.Items.Add(lvi)
			End If
		Next
		lvValves.EndUpdate()
		Return ""
	End Function

	''' <summary>
	''' Writes the listed valves below the heading row of the schedule's first sheet, after making
	''' the workbook from the valve schedule template when it does not exist. The lines written
	''' before are replaced; the columns after Cv are left to the user. Returns "" or the error text.
	''' </summary>
	Friend Function WriteSchedule(ByVal strFileName As String) As String
		Dim strError As String = ""
		Dim wb As Excel.Workbook
		Dim ws As Excel.Worksheet
		Dim intFirstColumn, intLastColumn, intFirstRow, intLastRow As Integer
		Dim intRow As Integer

		If Not SwFile.FileExists(strFileName) Then
			strError = SwFile.FileCopy(mobjGlobals.Application.GetTemplateFileName("ValveWizard", False), strFileName, False)
			If strError <> "" Then Return "Unable to create the valve schedule from its template: " & strError
		End If
		wb = SwExcel.Application.OpenWorkbook(strFileName, False, strError)
		If wb Is Nothing Then Return strError
		Try
			ws = wb.Worksheets(1)
			SwExcel.Worksheet.GetUsedArea(ws, intFirstColumn, intLastColumn, intFirstRow, intLastRow)
			For intRow = 2 To intLastRow
				For intColumn As Integer = 1 To SCHEDULE_COLUMNS
					ws.Cells(intRow, intColumn).Value = Nothing
				Next
			Next
			intRow = 2
			For Each lvi As ListViewItem In lvValves.Items
				Dim aobjValues() As Object = CType(lvi.Tag, Object())
				For intColumn As Integer = 1 To SCHEDULE_COLUMNS
					ws.Cells(intRow, intColumn).Value = aobjValues(intColumn - 1)
				Next
				intRow += 1
			Next
			wb.Save()
		Catch ex As Exception
			strError = "Unable to write the valve schedule '" & strFileName & "': " & ex.Message
		End Try
		SwExcel.Application.Quit(wb)
		Return strError
	End Function

#End Region

#Region "Events"

	Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
		Dim strError As String

		SwForm.HourglassOn(Me)
		strError = WriteSchedule(cboSchedule.Text)
		SwForm.HourglassOff(Me)
		If strError <> "" Then
			MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
		Else
			lblStatus.Text = lvValves.Items.Count.ToString & " valve line(s) written to " & SwFile.FileSpecFileName(cboSchedule.Text) & "."
		End If
	End Sub

	Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
		Dim strError As String

		If Not SwFile.FileExists(cboSchedule.Text) Then
			strError = "The valve schedule '" & cboSchedule.Text & "' does not exist yet: update it first."
		Else
			SwExcel.Application.KillAllDeadInstances()
			strError = DsSchedule.OpenSchedule(mobjGlobals, cboSchedule.Text, DsSchedule.ValveScheduleClassName)
		End If
		If strError <> "" Then MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	End Sub

	Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
		Me.Close()
	End Sub

#End Region

End Class
