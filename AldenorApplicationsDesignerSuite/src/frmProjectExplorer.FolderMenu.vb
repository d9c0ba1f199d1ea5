' Handles the project explorer's popup and main menu commands: pasting, deleting, renaming and
' editing folders in the project tree, creating new files from templates, and opening, cutting,
' copying, deleting and sending files from the file list, plus the Edit, View and Tools menus. Cut
' and copy share state through ClipboardStatus together with ClipboardFolder or ClipboardFile. The
' cut and copy handlers set that state, the paste routines read it and set ClipboardStatus back to
' Empty once a move completes, and successful deletes also empty it. Most commands act on
' tvProjectTree's selected node or lvFileList's selected item, and finish by calling
' lvFileList_Refresh or by reloading and resorting tree nodes. The popup handlers set which items
' are enabled or visible from the license, whether a project is open and the selected file's
' extension.
Option Strict Off
Option Explicit On

Imports Aldenor.Windows.Forms
Imports Aldenor.IO

Partial Public Class frmProjectExplorer
	Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm

#Region " Menu Event Handlers - Popups "

#Region " mnuContextFolder... "

#Region " mnuFolderPaste "

    ''' <summary>
    ''' Copies the clipboard folder into the selected folder under the same leaf name, then reloads
    ''' and resorts the destination node. For a cut, the source is deleted only afterwards. Because
    ''' the copy comes before the delete, a failed delete leaves the folder in both places and
    ''' ClipboardStatus still set to FolderCut.
    ''' </summary>
    Private Sub mnuFolderPaste_PasteFolder()
        'pastes a folder into the currently selected folder
        'updates ClipboardFolder
        Dim strErr As String
        Dim strDestFullPath As String
        Dim strSourceFullPath As String
        Dim nodeDestNode As ProjectTreeNode

        ' Guard: the paste runs only when the clipboard holds a folder cut or copy and
        ' ClipboardFolder is set. A file on the clipboard, or an empty clipboard, makes this a
        ' no-op.
        If (ClipboardStatus <> ClipboardStatusType.FolderCut And ClipboardStatus <> ClipboardStatusType.FolderCopy) Or (ClipboardFolder Is Nothing) Then
            Exit Sub
        End If

        ' The selected node is used as the destination without a Nothing check, so a node must be
        ' selected before this is called.
        nodeDestNode = tvProjectTree.SelectedNode
        strSourceFullPath = ClipboardFolder.FolderActualFullPath
        ' The source's last path part is appended to the destination path. For example, source
        ' C:\Proj\Pumps pasted into the node for C:\Proj\Area1 gives C:\Proj\Area1\Pumps.
        strDestFullPath = nodeDestNode.FolderActualFullPath & "\" & SwFile.FileSpecFileName(strSourceFullPath)
        ' A non-empty returned string is an error message and an empty one means success. The
        ' caption reads "Moving" for copies as well.
        strErr = SwDirectory.DirectoryCopy(strSourceFullPath, strDestFullPath, True)
        If strErr <> "" Then
            MessageBox.Show(strErr, "Error Moving Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Reloads the destination's children from disk so the new folder appears as a child node,
        ' then sorts them by actual folder name so it lands in order.
        modProjectFunctions.ProjectLoadSubTree(nodeDestNode)

        nodeDestNode.ResortChildrenOnFolderActualName()

        ' The source is deleted only after the copy and the tree reload have both succeeded, so a
        ' failure at any earlier step never removes the original.
        If ClipboardStatus = ClipboardStatusType.FolderCut Then
            'delete the SOURCE directory from the SOURCE location
            strErr = SwDirectory.DirectoryDelete(strSourceFullPath, True)
            If strErr <> "" Then
                MessageBox.Show(strErr, "Error Moving Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            'remove the SOURCE directory from the treeview
            ClipboardFolder.Remove()
            'update the clipboard
            ClipboardStatus = ClipboardStatusType.Empty
        End If

    End Sub

#End Region

#Region " mnuFolderPaste_PasteFile "

    ''' <summary>
    ''' Pastes a file from the clipboard into the project folder of the project
    ''' tree node that is currently selected.  
    ''' </summary>
    ''' <remarks>
    ''' Item(s) currently in drawing cliboard must be files.
    ''' </remarks>
    Private Sub mnuFolderPaste_PasteFile()


        Dim strError As String
        Dim strPrefix As String
        Dim strSourceFullFileName As String
        Dim lngFileNum As Integer
        Dim strSourceFileNameAndExt As String
        Dim strDestProjectFolderFullPath As String
        Dim nodeProjectFolder As ProjectTreeNode


        If (ClipboardStatus <> ClipboardStatusType.FileCut And _
            ClipboardStatus <> ClipboardStatusType.FileCopy) Or _
           ClipboardFile = String.Empty Then
            Exit Sub
        End If

        'See what drawing is currently selected and extract path info
        nodeProjectFolder = DirectCast(tvProjectTree.SelectedNode, ProjectTreeNode)
        ' ClipboardFile holds the full path stored by the file list's Cut or Copy handler.
        strSourceFullFileName = ClipboardFile
        strSourceFileNameAndExt = SwFile.FileSpecFileName(strSourceFullFileName)
        ' The counter starts at 1 so that the first numbered name tried is "Copy (2) of".
        lngFileNum = 1
        strDestProjectFolderFullPath = nodeProjectFolder.FolderActualFullPath & "\" & strSourceFileNameAndExt
        'Look for a unique destination preceeded by "Copy of" prefix
        If SwFile.FileExists(strDestProjectFolderFullPath) Then
            strPrefix = "Copy of "
            strDestProjectFolderFullPath = nodeProjectFolder.FolderActualFullPath & "\" & strPrefix & strSourceFileNameAndExt

            Do While SwFile.FileExists(strDestProjectFolderFullPath)
                lngFileNum = lngFileNum + 1
                strPrefix = "Copy (" & lngFileNum & ") of "
                strDestProjectFolderFullPath = nodeProjectFolder.FolderActualFullPath & "\" & strPrefix & strSourceFileNameAndExt
            Loop
        End If

        ' Copies to the free path found above. A cut is treated as copy-then-delete, just like
        ' folders.
        strError = SwFile.FileCopy(strSourceFullFileName, strDestProjectFolderFullPath, False)
        ' On failure the clipboard is left untouched, so the paste can be retried.
        If strError <> "" Then
            MessageBox.Show("Unable to copy to '" & strDestProjectFolderFullPath & "': " & strError, "Unable to Copy File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' If the source cannot be deleted, the user is told and the clipboard still reads FileCut.
        ' Emptying the clipboard stops the same cut from being pasted a second time.
        If ClipboardStatus = ClipboardStatusType.FileCut Then
            ' This FileDelete overload returns a Boolean success flag, unlike DirectoryDelete,
            ' which returns an error string.
            If SwFile.FileDelete(strSourceFullFileName, False, "") Then
                ClipboardStatus = ClipboardStatusType.Empty
            Else
                MessageBox.Show("Unable to delete '" & strSourceFullFileName & "'.", "Unable to Move File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        ' The list is refreshed even when the source delete failed, because the copy already
        ' exists at the destination.
        Call lvFileList_Refresh()

    End Sub

#End Region

#Region " mnuFolderDelete "

    ''' <summary>
    ''' Deletes the selected folder and everything under it from disk after a confirmation, then
    ''' drops its tree node. Nothing happens when no node is selected.
    ''' </summary>
    Private Sub mnuFolderDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderDelete.Click
        Dim strResult As String
        Dim nodeFolder As ProjectTreeNode

        nodeFolder = tvProjectTree_GetSelectedNode()
        If nodeFolder Is Nothing Then Exit Sub
        ' Only Cancel aborts; OK goes ahead with the recursive delete.
        If MessageBox.Show("Are you sure you want to permanently delete the folder '" & nodeFolder.Text & "' along with all its files and sub-folders?", "Confirm Delete", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub

        strResult = SwDirectory.DirectoryDelete(nodeFolder.FolderActualFullPath(), True)
        If strResult <> "" Then
            MessageBox.Show(strResult, "Error Deleting Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The clipboard is emptied after every successful folder delete, whatever it held. This
        ' also covers a clipboard entry that lived inside the deleted tree.
        ClipboardStatus = ClipboardStatusType.Empty

        ' The node is removed only after the disk delete succeeded, so the tree never loses a
        ' folder that is still on disk.
        nodeFolder.Remove()

    End Sub

#End Region

#Region " mnuFolderRename "

    ''' <summary>
    ''' Only puts the selected node into label-edit mode; no file-system change happens in this
    ''' handler.
    ''' </summary>
    Private Sub mnuFolderRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderRename.Click
        Dim nodeFolder As ProjectTreeNode
        nodeFolder = tvProjectTree_GetSelectedNode()
        nodeFolder.BeginEdit()
    End Sub

#End Region

#Region " mnuFolderProperties "

    ''' <summary>
    ''' Shows the folder properties dialog for the selected node. On OK, it refreshes the file list
    ''' and resorts the node's siblings under its parent, so the tree stays ordered by actual folder
    ''' name if the dialog changed it.
    ''' </summary>
    Private Sub mnuFolderProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderProperties.Click
        Dim nodeFolder As ProjectTreeNode
        Dim frmFolderInfo As New frmFolderProperties

        nodeFolder = tvProjectTree_GetSelectedNode()

        frmFolderInfo.Init(Me, nodeFolder)
        If frmFolderInfo.ShowDialog() = DialogResult.OK Then
            Call lvFileList_Refresh()
            tvProjectTree_GetSelectedNode().ParentProjectTreeNode.ResortChildrenOnFolderActualName()
        End If
        ' The dialog is closed after ShowDialog returns, whatever its result.
        frmFolderInfo.Close()
    End Sub

#End Region

#End Region

#Region " mnuContextFolderInsertNew... "

#Region " mnuFolderInsertNewDsDrawing "

    ''' <summary>
    ''' Each Insert handler only picks a template file, a default extension and a filter, then hands
    ''' them to mnuFolderInsertNewFile_InsertFile. Here the template comes from the application's
    ''' template lookup under the "BlankDrawing" key.
    ''' </summary>
    Private Sub mnuFolderInsertDsDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertDsDrawing.Click
        Dim strSource As String

        strSource = gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False)
        mnuFolderInsertNewFile_InsertFile(".vsd", "Visio Drawings (*.vsd)|*.vsd", strSource)

    End Sub

#End Region

#Region " mnuFolderInsertNewExcelSpreadsheet "

    Private Sub mnuFolderInsertExcelSpreadsheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertExcelSpreadsheet.Click
        Dim strSource As String

        ' The blank workbook is read from Templates\Blanks under the folder that
        ' ApplicationPath(2) returns.
        strSource = SwFile.ApplicationPath(2) & "\Templates\Blanks\BlankExcel.xls"
        mnuFolderInsertNewFile_InsertFile(".xls", "Excel Spreadsheets (*.xls)|*.xls", strSource)
    End Sub

#End Region

#Region " mnuFolderInsertNewWordDocument "

    Private Sub mnuFolderInsertWordDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertWordDocument.Click
        Dim strSource As String

        ' Same layout as the Excel blank: a fixed template under Templates\Blanks, created with a
        ' .doc extension.
        strSource = SwFile.ApplicationPath(2) & "\Templates\Blanks\BlankWord.doc"
        mnuFolderInsertNewFile_InsertFile(".doc", "Word Documents (*.doc)|*.doc", strSource)
    End Sub

#End Region

#Region " mnuFolderInsertNewValveWizard "

    Private Sub mnuFolderInsertValveWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertValveWizard.Click
        Dim strSource As String

        ' The Valve Wizard, Dampers and AirFlow entries all create an .xls copy of a template
        ' found by key through GetTemplateFileName.
        strSource = gDsGlobals.Application.GetTemplateFileName("ValveWizard", False)

        mnuFolderInsertNewFile_InsertFile(".xls", "Excel Spreadsheet (*.xls)|*.xls", strSource)
    End Sub

#End Region

#Region " mnuFolderInsertNewDamperSchedule "

	Private Sub mnuFolderInsertDamperSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertDamperSchedule.Click
        Dim strSource As String

        ' Same pattern as the Valve Wizard, using the "Dampers" template key.
        strSource = gDsGlobals.Application.GetTemplateFileName("Dampers", False)

        mnuFolderInsertNewFile_InsertFile(".xls", "Excel Spreadsheet (*.xls)|*.xls", strSource)
	End Sub

#End Region

#Region " mnuFolderInsertNewAirFlowSchedule "

	Private Sub mnuFolderInsertAirFlowSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertAirFlowSchedule.Click
        Dim strSource As String

        ' Same pattern as the Valve Wizard, using the "AirFlow" template key.
        strSource = gDsGlobals.Application.GetTemplateFileName("AirFlow", False)

        mnuFolderInsertNewFile_InsertFile(".xls", "Excel Spreadsheet (*.xls)|*.xls", strSource)
	End Sub

#End Region

#Region " callable subs "

    ''' <summary>
    ''' Creates a new file in the selected folder by copying a template. It asks for a name through
    ''' the project-tree Save dialog, which is locked to that folder, then copies strSourceFileName
    ''' to the chosen path and refreshes the list. For example, strDefaultExt ".xls" suggests the
    ''' name NewFile.xls.
    ''' </summary>
    Private Sub mnuFolderInsertNewFile_InsertFile(ByVal strDefaultExt As String, ByVal strFilter As String, ByVal strSourceFileName As String)
        Dim frmProjectFolderOpenSave As frmProjectTreeFileOpenSave
        Dim strResult As String
        Dim strSave As String
        Dim nodeProjectFolder As ProjectTreeNode

        'See what drawing is currently selected and extract path info
        nodeProjectFolder = tvProjectTree_GetSelectedNode()
        If nodeProjectFolder Is Nothing Then Exit Sub

        frmProjectFolderOpenSave = New frmProjectTreeFileOpenSave
        ' The dialog gets the explorer's tree view through
        ' gDsGlobals.Application.ProjectExplorerForm, and the selected node as its starting
        ' folder.
        frmProjectFolderOpenSave.Initialize(gDsGlobals.Application.ProjectExplorerForm.ProjectTreeView, frmProjectTreeFileOpenSave.OpenSaveMode.Save, "Create File As", "NewFile" & strDefaultExt, strFilter, strDefaultExt, "", nodeProjectFolder)
        ' Locking the folder ensures the new file is created inside the folder the user
        ' right-clicked.
        frmProjectFolderOpenSave.DontAllowUserToChangeFolder = True

        ' On Cancel the dialog is disposed and nothing is copied.
        If frmProjectFolderOpenSave.ShowDialog() = DialogResult.Cancel Then
            frmProjectFolderOpenSave.Dispose()
            Exit Sub
        End If

        ' FileName is read before Dispose, because the dialog is not used after disposal.
        strSave = frmProjectFolderOpenSave.FileName
        frmProjectFolderOpenSave.Dispose()

        ' A non-empty result is an error message. On failure the list is not refreshed.
        strResult = SwFile.FileCopy(strSourceFileName, strSave, True)
        If strResult <> "" Then
            MessageBox.Show(strResult, "Unable to Create File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        lvFileList_Refresh()

    End Sub

#End Region

#End Region

#Region " mnuContextFile "

#Region " mnuContextFile_Popup "

    ''' <summary>
    ''' Sets up the file context menu for the selected file: Send To only for drawings, Properties
    ''' only for files with OLE properties, and Open, Delete, Cut and Rename disabled under the
    ''' license and launch conditions below.
    ''' </summary>
    Private Sub mnuContextFile_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextFile.Popup
        Dim blnHasProperties As Boolean
        Dim strSource As String
        Dim strExt As String

        ' With nothing selected, the list view's context menu is set to Nothing and no other item
        ' is changed.
        If lvFileList.SelectedItems.Count = 0 Then
            lvFileList.ContextMenu = Nothing
            Exit Sub
        End If

        strSource = lvFileList_GetSelectedFileFullPath()
        If strSource = "" Then Exit Sub

        ' An OAE-only license disables Open, matching the early exit in mnuFileListOpen_Click.
        If gDsGlobals.Application.LicenseInfo.LicensedForOaeOnly Then mnuFileListOpen.Enabled = False

        ' The extension is compared in lowercase without the dot; for example, "Plan.VSD" yields
        ' "vsd".
        strExt = SwFile.FileSpecFileExt(strSource).ToLower()

        ' Send To and its separator are shown only for Visio drawings, the only type the library
        ' command saves.
        mnuFileListSendTo.Visible = (strExt = "vsd")
        mnuFileListSendToSeparator.Visible = (strExt = "vsd")

        ' Properties and its separator appear only when the file carries OLE document properties,
        ' which the properties dialog edits.
        blnHasProperties = Aldenor.Office.SwOleFileProperties.HasOleFileProperties(strSource)
        mnuFileListProperties.Visible = blnHasProperties
        mnuFileListPropertiesSeparator.Visible = blnHasProperties

        ' When the explorer is spawned by AldenorStudo, files cannot be deleted, cut or renamed
        ' from this menu.
        If gDsGlobals.Application.SpawnedByAldenorStudo Then
            ' These three disables match the SpawnedByAldenorStudo exit in
            ' mnuFileListDelete_Click.
            mnuFileListDelete.Enabled = False
            mnuFileListCut.Enabled = False
            mnuFileListRename.Enabled = False
        End If


    End Sub

#End Region

#Region " mnuFileListOpen "

    ''' <summary>
    ''' Handles a file selection from the context menu/toolbar and attempts to open.
    ''' </summary>
    Private Sub mnuFileListOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListOpen.Click
        'gets the double clicked file and attempts to open

        Dim strSource As String
        Dim strExt As String
        Dim nodeSelectedTreeNode As ProjectTreeNode
        Dim strSchedClass As String
        Dim strSchedClsName As String
        Dim blnFileOpened As Boolean

        ' An OAE-only license blocks opening entirely.
        If gDsGlobals.Application.LicenseInfo.LicensedForOaeOnly Then Exit Sub

        strSource = lvFileList_GetSelectedFileFullPath()
        If strSource = "" Then Exit Sub

        strExt = SwFile.FileSpecFileExt(strSource).ToLower

        ' Three extensions are handled specially. A .vsd opens through DsVisioDrawing only when
        ' the selected tree node HasFolderTypePrefix. An .xls opens as a schedule only when it has
        ' a DsScheduleClassName custom property. A .wtp is refused while Visio runs. Every other
        ' case falls through to the shell open below.
        If strExt = "vsd" Then
            'get a ProjectTreeNode
            nodeSelectedTreeNode = tvProjectTree_GetSelectedNode()
            If nodeSelectedTreeNode.HasFolderTypePrefix Then
                'open the drawing
                Call DsVisioDrawing.OpenDrawing(strSource, DsVisioDrawing.DsVisioOpenFlags.Default, gDsGlobals)
                blnFileOpened = True
            End If
        ElseIf strExt = "xls" Then
            'get class name from properties
            strSchedClsName = Aldenor.Office.SwOleFileProperties.GetCustomPropertyValueString(strSource, "DsScheduleClassName")
            If strSchedClsName <> String.Empty Then
                ' Dead Excel instances are cleared before the schedule opens, and DoEvents lets
                ' the wait cursor paint before the long call.
                Aldenor.Office.SwExcel.Application.KillAllDeadInstances()
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' OpenSchedule returns error text, where empty means success. blnFileOpened is set
                ' even on failure, so a failed schedule is not also handed to the shell.
                strSchedClass = DsSchedule.OpenSchedule(gDsGlobals, strSource, strSchedClsName)
                Me.Cursor = Cursors.Default
                If strSchedClass <> String.Empty Then
                    MessageBox.Show("Unable to Open Schedule: " & strSchedClass, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                blnFileOpened = True
            End If
        ElseIf strExt = "wtp" Then
            ' Matches running processes named "VISIO". If any are found, the user is told and
            ' nothing is opened.
            If Process.GetProcessesByName("VISIO").Length > 0 Then
                'Visio is already running - easier to tell user to get it closed
                MessageBox.Show("Visio is currently running.  If WorkPlace Tech is running, or if you have any Designer Suite 2005 Drawing Files open, please close them now.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Else
                ' The stencil path is removed and blnFileOpened stays False, so the .wtp file goes
                ' on to the shell open below.
                DsVisioDrawing.RemoveDs2005StencilPath()
                blnFileOpened = False
            End If
        End If

        ' Falls back to Process.Start, which opens the file with whatever program is associated
        ' with it. The cursor is reset on both success and exception.
        If blnFileOpened = False Then
            Try
                Me.Cursor = Cursors.WaitCursor
                System.Diagnostics.Process.Start(strSource)
                Me.Cursor = Cursors.Default
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MessageBox.Show(ex.Message, "Unable to Open File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub

#End Region

#Region " mnuFileListCut "

    ''' <summary>
    ''' ClipboardFile is overwritten even when nothing is selected. In that case the earlier
    ''' ClipboardStatus remains, paired with an empty ClipboardFile, and mnuFolderPaste_PasteFile's
    ''' guard then refuses to paste.
    ''' </summary>
    Private Sub mnuFileListCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListCut.Click
        ClipboardFile = lvFileList_GetSelectedFileFullPath()
        If ClipboardFile = "" Then Exit Sub
        ClipboardStatus = ClipboardStatusType.FileCut
    End Sub

#End Region

#Region " mnuFileListCopy "

    ''' <summary>
    ''' Same as Cut except the status is FileCopy, so a later paste leaves the source in place.
    ''' </summary>
    Private Sub mnuFileListCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListCopy.Click
        ClipboardFile = lvFileList_GetSelectedFileFullPath()
        If ClipboardFile = "" Then Exit Sub
        ClipboardStatus = ClipboardStatusType.FileCopy
    End Sub

#End Region

#Region " mnuFileListDelete "

    Private Sub mnuFileListDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListDelete.Click
        Dim strFile As String
        Dim strFileToDelete As String

        ' Blocked when the explorer was spawned by AldenorStudo, matching the disabled popup item.
        If gDsGlobals.Application.SpawnedByAldenorStudo Then Exit Sub

        strFileToDelete = lvFileList_GetSelectedFileFullPath()
        If strFileToDelete = "" Then Exit Sub


        ' The Boolean result gates everything after it; the list and clipboard stay unchanged if
        ' the delete did not happen.
        If SwFile.FileDelete(strFileToDelete, True, "") Then

            ' A drawing's companion .mdb with the same base name is deleted too; for example,
            ' Plan.vsd also removes Plan.mdb. That second delete's result is ignored.
            If SwFile.FileSpecFileExt(strFileToDelete).ToLower() = "vsd" Then
                strFile = SwFile.FileSpecWithoutExt(strFileToDelete) & ".mdb"
                SwFile.FileDelete(strFile, False, "")
            End If

            Call lvFileList_Refresh()
            ' The clipboard is emptied after any successful delete, whatever file it held.
            ClipboardStatus = ClipboardStatusType.Empty
        End If
    End Sub

#End Region

#Region " mnuFileListRename "

    ''' <summary>
    ''' Only the first selected item is put into label-edit mode; the rename itself is not done
    ''' here.
    ''' </summary>
    Private Sub mnuFileListRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListRename.Click
        Dim item As ListViewItem

        If lvFileList.SelectedItems.Count = 0 Then Exit Sub
        item = lvFileList.SelectedItems.Item(0)
        item.BeginEdit()

    End Sub

#End Region

#Region " mnuFileListProperties "

    ''' <summary>
    ''' Opens the system properties dialog for the selected file and, on OK, reloads that file's
    ''' property display in the list.
    ''' </summary>
    Private Sub mnuFileListProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListProperties.Click
        Dim FileName As String
        Dim frmProperty As frmDsSystemProperties

        FileName = lvFileList_GetSelectedFileFullPath()
        If FileName = "" Then Exit Sub
        frmProperty = New frmDsSystemProperties

        frmProperty.Initialize(gDsGlobals, FileName, 1)

        If frmProperty.ShowDialog() = DialogResult.OK Then
            lvFileList_ShowFileProperties(FileName)
        End If
    End Sub

#End Region

#Region " mnuFileListSendTo... "

#Region " mnuFileListSendToLibrary "

    ''' <summary>
    ''' Saves a copy of the selected drawing into the library. Before copying, it makes sure the
    ''' file's property code string starts with a non-zero number, opening the properties dialog if
    ''' it doesn't.
    ''' </summary>
    Private Sub mnuFileListSendToLibrary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListSendToLibrary.Click
        Dim FileName As String
        Dim strSave As String
        Dim strResult As String
        Dim frmProp As frmDsSystemProperties
        Dim StringTemp As String

        FileName = lvFileList_GetSelectedFileFullPath()
        If FileName = "" Then Exit Sub

        StringTemp = Aldenor.Office.SwOleFileProperties.GetCustomPropertyValueString(FileName, "Ds.System.PropertyCodeString")

        ' Val reads the first two characters as a number. For example, "12..." gives 12 and skips
        ' the dialog, while an empty string, "00" or a non-digit start gives 0 and opens it.
        ' Cancelling that dialog aborts the send.
        If Val(Aldenor.Types.SwString.StrLeft(StringTemp, 2)) = 0 Then
            frmProp = New frmDsSystemProperties
            frmProp.Initialize(gDsGlobals, FileName, 2)
            If frmProp.ShowDialog() = DialogResult.Cancel Then
                frmProp.Dispose()
                Exit Sub
            Else
                frmProp.Dispose()
                lvFileList_ShowFileProperties(FileName)
            End If
        End If

        ' The Save dialog starts in the library folder with the file's own name. An empty result
        ' means the user cancelled.
        strSave = SwFile.GetFileSave(gDsGlobals.Application.LibraryPath, SwFile.FileSpecFileName(FileName), _
                             "Save Drawing to Library As...", _
                             "Visio Files (*.vsd)|*.vsd", ".vsd")
        If strSave = "" Then Exit Sub

        ' Either the error text or a success notice is shown; nothing in the file list changes.
        strResult = SwFile.FileCopy(FileName, strSave, True)
        If strResult <> "" Then
            MessageBox.Show(strResult, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("System '" & SwFile.FileSpecFileName(FileName) & "' copied into Library", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

#End Region

#End Region

#Region " mnuFileListPaste "

    ''' <summary>
    ''' The file-list Paste always pastes a file; a folder on the clipboard fails
    ''' mnuFolderPaste_PasteFile's guard and nothing happens.
    ''' </summary>
    Private Sub mnuFileListPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileListPaste.Click
        mnuFolderPaste_PasteFile()
    End Sub

#End Region

#End Region

#Region " mnuEdit... "

#Region " mnuEdit_Popup "

    Private Sub mnuEdit_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles mnuEdit.Popup

        Dim itemMItem As MenuItem

        ' Clipboard-based enabling runs first, so the licence check below can still override it.
        Call ClipboardUpdateMenusAndButtons()

        ' Without a Project Explorer license, every Edit item is disabled, whatever the clipboard
        ' state.
        If Not gDsGlobals.Application.LicenseInfo.LicensedForDsProjectExplorer Then
            For Each itemMItem In mnuEdit.MenuItems
                itemMItem.Enabled = False
            Next itemMItem
        End If


    End Sub

#End Region

#Region " mnuEditCut "

    ''' <summary>
    ''' Edit commands are routed by focus: tree focus goes to the folder handlers and list focus to
    ''' the file handlers. With neither focused, nothing happens.
    ''' </summary>
    Private Sub mnuEditCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCut.Click
        'no need to check for focus, since toggleing the clipboard state will handle enable the Paste here
        If tvProjectTree.Focused Then
            If Not (tvProjectTree.SelectedNode Is Nothing) Then
                mnuFolderCut_Click(Nothing, Nothing)
            End If
        ElseIf lvFileList.Focused Then
            If lvFileList.SelectedItems.Count > 0 Then
                mnuFileListCut_Click(Nothing, Nothing)
            End If
        End If
    End Sub

#End Region

#Region " mnuEditCopy "

    ''' <summary>
    ''' Same focus routing as Cut, sending to the Copy handlers.
    ''' </summary>
    Private Sub mnuEditCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click

        If tvProjectTree.Focused Then
            If Not (tvProjectTree.SelectedNode Is Nothing) Then
                mnuFolderCopy_Click(Nothing, Nothing)
            End If
        ElseIf lvFileList.Focused Then
            If lvFileList.SelectedItems.Count > 0 Then
                mnuFileListCopy_Click(Nothing, Nothing)
            End If
        End If
    End Sub

#End Region

#Region " mnuEditPaste "

    Private Sub mnuEditPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPaste.Click
        'no need to check for focus, since toggleing the clipboard state will handle enable the Paste here
        If tvProjectTree.Focused Then
            If Not (tvProjectTree.SelectedNode Is Nothing) Then
                mnuFolderPaste_Click(Nothing, Nothing)
            End If
        ElseIf lvFileList.Focused Then
            If lvFileList.SelectedItems.Count > 0 Then

            End If
        End If
    End Sub

#End Region

#End Region

#Region " mnuView... "

#Region " mnuView_Popup "

    ''' <summary>
    ''' Without a license, every View item is disabled and the handler exits before the project-open
    ''' checks, so those checks cannot re-enable anything.
    ''' </summary>
    Private Sub mnuView_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuView.Popup
        Dim itemMItem As MenuItem

        If Not gDsGlobals.Application.LicenseInfo.LicensedForDsProjectExplorer Then
            For Each itemMItem In mnuView.MenuItems
                itemMItem.Enabled = False
            Next itemMItem
            Exit Sub
        End If

        ' Project properties, preview and all-files all need an open project.
        mnuViewProjectProperties.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuViewFilePreview.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuViewAllFiles.Enabled = gDsGlobals.Project.IsProjectOpen

    End Sub

#End Region

#Region " mnuViewProjectProperties "

    ''' <summary>
    ''' Edits the project properties and, on OK, closes and reopens the project.
    ''' </summary>
    Private Sub mnuViewProjectProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewProjectProperties.Click
        Dim blnOk As Boolean
        Dim strFileName As String

        'Edit project properties
        Call ProjectPropertiesEdit(blnOk)
        If blnOk Then

            ' The project file path is captured before ProjectClose so it is still available for
            ' the reopen.
            strFileName = gDsGlobals.Project.Ds2FileFullPath()

            'File name sets project name, therefore close then reopen
            Call ProjectClose(Me)
            Call ProjectOpen(Me, strFileName)
        End If

    End Sub

#End Region

#Region " mnuViewFilePreview "

    ''' <summary>
    ''' The menu check is the master value; toolbar button 6 is made to match it, and the preview
    ''' pane is then shown or hidden. If that button isn't found, the check still flips but the pane
    ''' is left as it was.
    ''' </summary>
    Private Sub mnuViewFilePreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFilePreview.Click
        Dim button As ToolBarButton
        'flip the value back and forth
        mnuViewFilePreview.Checked = Not mnuViewFilePreview.Checked

        button = SwToolbar.GetButton(tbrToolbar, 6)
        If button Is Nothing Then Exit Sub

        button.Pushed = mnuViewFilePreview.Checked
        PreviewShowHidePane(mnuViewFilePreview.Checked)
    End Sub

#End Region

#Region " mnuViewAllFiles "

    ''' <summary>
    ''' Works like File Preview but mirrors toolbar button 7, then refreshes the list so the
    ''' show-all setting takes effect.
    ''' </summary>
    Private Sub mnuViewAllFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewAllFiles.Click
        Dim button As ToolBarButton

        'flip the value back and forth
        mnuViewAllFiles.Checked = Not mnuViewAllFiles.Checked
        button = SwToolbar.GetButton(tbrToolbar, 7)
        If button Is Nothing Then Exit Sub

        button.Pushed = mnuViewAllFiles.Checked
        lvFileList_Refresh()
    End Sub

#End Region

#End Region

#Region " mnuTools "

#Region " mnuTools_Popup "

    Private Sub mnuTools_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTools.Popup

        Dim itemMItem As MenuItem

        ' Each item is first enabled according to whether a project is open; Browse Parts, Valve
        ' Schedule, Database Manager and Options stay available without a project.
        mnuToolsBrowsePartsList.Enabled = True
        mnuToolsSiteManager.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsPageWizard.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsPrintManager.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsRevisionNotes.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsTableOfContents.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsValveSchedule.Enabled = True
        mnuToolsValveLegend.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsDsre.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsUpdatePricesForParts.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsPdfFiles.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsWorkPlaceTech.Enabled = gDsGlobals.Project.IsProjectOpen
        mnuToolsDatabaseManager.Enabled = True
        mnuToolsOptions.Enabled = True

        ' The license check comes after the per-item settings so it overrides them, and it exits
        ' before the developer-mode check.
        If Not gDsGlobals.Application.LicenseInfo.LicensedForDsProjectExplorer Then
            For Each itemMItem In mnuTools.MenuItems
                itemMItem.Enabled = False
            Next itemMItem
            Exit Sub
        End If

        ' Reads DeveloperMode from the misc section of the application ini file, defaulting to
        ' False, to show or hide the diagnostic item and its separator.
        Dim blnVisible As Boolean = gDsGlobals.Application.IniFile.ReadBoolean("misc", "DeveloperMode", False)
        mnuToolsDiagnosticSeparator.Visible = blnVisible
        mnuToolsDiagnostic.Visible = blnVisible

    End Sub

#End Region

#Region " mnuToolsBrowseParts... "

    'NOTE:  MUST CLOSE PARTS DATABASE ON ALL BROWSE FORMS:  IE:  Choose any/close

#Region " mnuToolsBrowsePartsAll "

    ''' <summary>
    ''' Browse pattern: show a wait cursor while Initialize runs, which returns error text (empty
    ''' means success). On success, set the title and browse-only mode, restore the cursor before
    ''' the modal dialog, and show any error only after the cursor is reset.
    ''' </summary>
    Private Sub mnuToolsBrowsePartsAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsBrowsePartsAll.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New frmDsPartFindAny
        Dim strError As String
        strError = frm.Initialize(gDsGlobals)
        If strError <> "" Then
        Else
            frm.Text = "Browse Parts and View PDFs"
            frm.BrowsePartsOnly = True

            Me.Cursor = Cursors.Default
            frm.ShowDialog()
        End If

        Me.Cursor = Cursors.Default

        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

#End Region

#Region " mnuToolsBrowsePartsActuators "

    ''' <summary>
    ''' Same browse pattern as Browse All, using the actuator finder.
    ''' </summary>
    Private Sub mnuToolsBrowsePartsActuators_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsBrowsePartsActuators.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New frmDsPartFindActuator2
        Dim strError As String
        strError = frm.Initialize(gDsGlobals)
        If strError <> "" Then
        Else
            frm.Text = "Browse Actuators"
            frm.BrowsePartsOnly = True
            Me.Cursor = Cursors.Default
            frm.ShowDialog()
        End If

        Me.Cursor = Cursors.Default

        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#Region " mnuToolsBrowsePartsValves "

    ''' <summary>
    ''' Valve browse shows a splash screen before the slow Initialize, and DoEvents lets it paint.
    ''' The False argument is passed to Initialize here, unlike the other finders.
    ''' </summary>
    Private Sub mnuToolsBrowsePartsValves_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsBrowsePartsValves.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New frmDsPartFindValve
        Dim frmSplash As New frmDsPartFindValveSplashScreen
        Dim strError As String

        frmSplash.Icon = Me.Icon
        frmSplash.Show()
        Application.DoEvents()
        'The valve form will take-over the cancel button for the splash
        strError = frm.Initialize(gDsGlobals, False)
        If strError <> "" Then
            ' don't care if this response was due to canceling splash or some other error
        Else
            frm.Text = "Browse Valves and Assemblies"
            frm.BrowsePartsOnly = True
            frm.ShowImages = True
            ' Images are loaded from the images folder under the application path, which already
            ' ends in a slash.
            frm.ImagePath = Aldenor.IO.SwFile.ApplicationPathWithTrailingSlash & "images\"
            ' On success the splash is closed before the modal dialog opens, so it does not sit
            ' over the valve form.
            frmSplash.Close()
            Me.Cursor = Cursors.Default
            frm.ShowDialog()
        End If

        Me.Cursor = Cursors.Default

        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If

    End Sub

#End Region

#Region " mnuToolsBrowsePartsSensors "

    ''' <summary>
    ''' Same browse pattern as Browse All, using the sensor and transmitter finder.
    ''' </summary>
    Private Sub mnuToolsBrowsePartsSensors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsBrowsePartsSensors.Click
        Me.Cursor = Cursors.WaitCursor

        Dim frm As New frmDsPartFindSensor
        Dim strError As String
        strError = frm.Initialize(gDsGlobals)
        If strError <> "" Then
        Else
            frm.Text = "Browse Sensors and Transmitters"
            frm.BrowsePartsOnly = True
            Me.Cursor = Cursors.Default
            frm.ShowDialog()
        End If

        Me.Cursor = Cursors.Default

        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region

#End Region

#End Region

#End Region

End Class
