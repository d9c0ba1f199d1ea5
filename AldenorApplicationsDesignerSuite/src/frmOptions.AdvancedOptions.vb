' Handles the Advanced Options and Parts Database pages of the options form. Three lists
' (installing trades, software files and software tags) are kept in step with tables in the user
' database, and a button runs a database update check. Each add handler rejects a duplicate that
' differs only in letter case. It then builds an INSERT with StrSqlParam, runs it through
' UserDatabaseExecuteNonQuery, and only then adds the matching ListViewItem. Each remove handler
' deletes the row by the selected item's key columns and then drops the item. Software tags are
' added and edited through the frmOptionsAddEditSoftwareTag dialog, and an edit is a delete of the
' old key followed by a fresh insert.
#Region "Imports"

Imports System.IO
Imports Microsoft.Win32
Imports Aldenor.BehindTheScenes.Controls
Imports Aldenor.Business
Imports Aldenor.Common.ResourceManagement
Imports Aldenor.Data
Imports Aldenor.Types
Imports Aldenor.Windows.Forms

#End Region

Partial Public Class frmOptions
	Inherits System.Windows.Forms.Form

#Region "Advanced Options: Trades"

	''' <summary>
	''' A trade has only a name, so the row text is the whole record and is also the key the remove
	''' handler deletes by.
	''' </summary>
	Private Sub btnTradeAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTradeAdd.Click
		Dim newTrade As String = txtTradeToAdd.Text.Trim()

		' The comparison is on trimmed, lower-cased text, so adding "plumbing" while "Plumbing" is
		' listed shows the warning and writes nothing.
		For Each item As ListViewItem In lvTrades.Items
			If item.Text.ToLower() = newTrade.ToLower() Then
				MessageBox.Show("That Installing Trade is already in the list", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If
		Next

		'Add to database
		Dim sql As String = "INSERT INTO tblTrades (strTrade) VALUES (" _
			& StrSqlParam(newTrade, 50, True) & ")"
		' The database comes first, then the list, so if the insert call throws, no list item
		' appears.
		UserDatabaseExecuteNonQuery(sql, "")

		'Add to listview
		Dim newitem As New ListViewItem(newTrade)
		lvTrades.Items.Add(newitem)
	End Sub

	Private Sub btnTradeRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTradeRemove.Click
		' A click with nothing selected only disables the button again; with several rows
		' selected, only the first is removed.
		If lvTrades.SelectedItems.Count = 0 Then
			btnTradeRemove.Enabled = False
		Else
			Dim selected As ListViewItem = lvTrades.SelectedItems(0)

			'Delete from database
			Dim sql As String = "DELETE FROM tblTrades WHERE strTrade = " & StrSql(selected.Text)
			UserDatabaseExecuteNonQuery(sql, "")

			'Delete from listview
			lvTrades.Items.Remove(selected)
		End If
	End Sub

#End Region

#Region "Advanced Options: Software Files"

	Private Sub lvSoftwareFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSoftwareFiles.SelectedIndexChanged
		' Removal is offered only while a row is selected, but the remove handler still checks the
		' selection itself.
		btnSoftwareFilesRemove.Enabled = lvSoftwareFiles.SelectedItems.Count > 0
	End Sub

	Private Sub txtSoftwareFileToAdd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoftwareFileToAdd.TextChanged
		' Both the file name and the description must be non-blank after trimming; the description
		' box runs the same test, so editing either box updates the button.
		btnSoftwareFilesAdd.Enabled = (txtSoftwareFileToAdd.Text.Trim().Length > 0) _
			And (txtSoftwareFileDescriptionToAdd.Text.Trim().Length > 0)
	End Sub

	Private Sub txtSoftwareFileDescriptionToAdd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoftwareFileDescriptionToAdd.TextChanged
		btnSoftwareFilesAdd.Enabled = (txtSoftwareFileToAdd.Text.Trim().Length > 0) _
			And (txtSoftwareFileDescriptionToAdd.Text.Trim().Length > 0)
	End Sub

	Private Sub btnSoftwareFilesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareFilesAdd.Click
		Dim newFile As String = txtSoftwareFileToAdd.Text.Trim()

		For Each item As ListViewItem In lvSoftwareFiles.Items
			' Duplicates are judged by file name alone; the same name with a different description
			' is still rejected.
			If item.Text.ToLower() = newFile.ToLower() Then
				MessageBox.Show("That Software File is already in the list", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Exit Sub
			End If
		Next

		'Add to database
		Dim sql As String = "INSERT INTO tblSoftwareFiles (SoftwareFile, Description) VALUES (" _
			& StrSqlParam(newFile, 50, False) _
			& StrSqlParam(txtSoftwareFileDescriptionToAdd.Text, 100, True) _
			& ")"
		' The file name is stored trimmed but the description as typed, and the list row gets
		' those same two values so it matches the stored row.
		UserDatabaseExecuteNonQuery(sql, "")

		'Add to listview
		Dim newitem As New ListViewItem(newFile)
		newitem.SubItems.Add(txtSoftwareFileDescriptionToAdd.Text)
		lvSoftwareFiles.Items.Add(newitem)
	End Sub

	Private Sub btnSoftwareFilesRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareFilesRemove.Click
		If lvSoftwareFiles.SelectedItems.Count = 0 Then
			btnSoftwareFilesRemove.Enabled = False
		Else
			Dim selected As ListViewItem = lvSoftwareFiles.SelectedItems(0)

			'Delete from database
			Dim sql As String = "DELETE FROM tblSoftwareFiles WHERE SoftwareFile = " & StrSql(selected.Text)
			UserDatabaseExecuteNonQuery(sql, "")

			'Delete from listview
			lvSoftwareFiles.Items.Remove(selected)
		End If
	End Sub

#End Region

#Region "Advanced Options: Software Tags"

	Private Sub lvSoftwareTags_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvSoftwareTags.SelectedIndexChanged
		' Edit and remove both act on the first selected row, so both are enabled by the same
		' test.
		btnSoftwareTagEdit.Enabled = lvSoftwareTags.SelectedItems.Count > 0
		btnSoftwareTagRemove.Enabled = lvSoftwareTags.SelectedItems.Count > 0
	End Sub

	Private Sub btnSoftwareTagAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareTagAdd.Click
		Dim frmTag As New frmOptionsAddEditSoftwareTag
		' Only an OK result writes anything; the sub-items follow the column order the edit and
		' remove handlers read back: point type, tag, description, English units, metric units.
		If (frmTag.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
			'Add to database
			SoftwareTagInsertIntoDatabase(frmTag)

			'Add to listview
			Dim newItem As New ListViewItem(frmTag.cbxPointType.Text)
			newItem.SubItems.Add(frmTag.txtSoftwareTag.Text)
			newItem.SubItems.Add(frmTag.txtDescription.Text)
			newItem.SubItems.Add(frmTag.txtUnitsEnglish.Text)
			newItem.SubItems.Add(frmTag.txtUnitsMetric.Text)
			lvSoftwareTags.Items.Add(newItem)
		End If
		' The dialog is disposed only after its controls have been read, whichever button closed
		' it.
		frmTag.Dispose()
	End Sub

	Private Sub btnSoftwareTagEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareTagEdit.Click
		If lvSoftwareTags.SelectedItems.Count = 0 Then
			btnSoftwareTagEdit.Enabled = False
		Else
			Dim selected As ListViewItem = lvSoftwareTags.SelectedItems(0)

			Dim frmTag As New frmOptionsAddEditSoftwareTag
			frmTag.InitializeToEdit(selected)
			If (frmTag.ShowDialog = System.Windows.Forms.DialogResult.OK) Then
				'Delete old row from database
				Dim sql As String = "DELETE FROM tblSoftwareTags WHERE strPtType = " & StrSql(selected.Text) & _
					" AND strSoftware = " & StrSql(selected.SubItems(1).Text)
				' The old row is deleted by the old point type and tag before inserting, because
				' the dialog may change either key column; for example, changing tag T1 to T2
				' under point type P deletes (P, T1) and then inserts (P, T2).
				Me.UserDatabaseExecuteNonQuery(sql, "")

				'Add new row to database
				SoftwareTagInsertIntoDatabase(frmTag)

				'Update listview
				selected.Text = frmTag.cbxPointType.Text
				' The row is updated in place, so it keeps its position and selection in the list.
				selected.SubItems(1).Text = frmTag.txtSoftwareTag.Text
				selected.SubItems(2).Text = frmTag.txtDescription.Text
				selected.SubItems(3).Text = frmTag.txtUnitsEnglish.Text
				selected.SubItems(4).Text = frmTag.txtUnitsMetric.Text
			End If
			frmTag.Dispose()
		End If
	End Sub

	''' <summary>
	''' Values are read straight from the dialog's controls, so this must run before the dialog is
	''' disposed; the sizes passed follow the column order 2, 8, 255, 50, 50, and only the last
	''' value passes True, as in the other INSERTs here.
	''' </summary>
	Private Sub SoftwareTagInsertIntoDatabase(ByVal frmTag As frmOptionsAddEditSoftwareTag)
		Dim sql As String = "INSERT INTO tblSoftwareTags (strPtType, strSoftware, strDescription, strUnitsEng, strUnitsMet)" & _
			" VALUES (" & _
			StrSqlParam(frmTag.cbxPointType.Text, 2, False) & _
			StrSqlParam(frmTag.txtSoftwareTag.Text, 8, False) & _
			StrSqlParam(frmTag.txtDescription.Text, 255, False) & _
			StrSqlParam(frmTag.txtUnitsEnglish.Text, 50, False) & _
			StrSqlParam(frmTag.txtUnitsMetric.Text, 50, True) & _
			")"
		Me.UserDatabaseExecuteNonQuery(sql, "")
	End Sub

	Private Sub btnSoftwareTagRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoftwareTagRemove.Click
		' The same selection rule as the edit handler applies: with nothing selected, the button
		' is just disabled.
		If lvSoftwareTags.SelectedItems.Count = 0 Then
			btnSoftwareTagRemove.Enabled = False
		Else
			Dim selected As ListViewItem = lvSoftwareTags.SelectedItems(0)

			'Delete from database
			Dim sql As String = "DELETE FROM tblSoftwareTags WHERE strPtType = " & StrSql(selected.Text) & _
				" AND strSoftware = " & StrSql(selected.SubItems(1).Text)
			Me.UserDatabaseExecuteNonQuery(sql, "")

			'Delete from listview
			lvSoftwareTags.Items.Remove(selected)
		End If
	End Sub

#End Region

#Region "Settings: Parts Database"

	Private Sub btnPartsDatabaseCheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPartsDatabaseCheckForUpdates.Click
		' The page's settings are stored before the update check starts.
		Me.SaveDatabasePageItemsToIni()
		Dim updater As New frmCheckForDatabaseUpdates
		Dim errmsg As String
		' False with an empty message means no update was found; a non-empty message is shown as
		' the failure reason.
		If (Not updater.CheckForUpdatedDatabase(errmsg)) Then
			If (errmsg <> "") Then
				MessageBox.Show(errmsg, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Else
				MessageBox.Show("There are no new updates available.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If
		Else
			' After a successful update, the discount multipliers are reloaded.
			Me.PopulateDiscountMultipliers()
		End If
	End Sub

#End Region

End Class
