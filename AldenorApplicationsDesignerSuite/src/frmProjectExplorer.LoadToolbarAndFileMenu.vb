' Handles the project explorer form's startup and shutdown, its toolbar, its in-app clipboard
' state, and the File and folder context menus. On load the form registers itself in gDsGlobals,
' builds the toolbar and restores the window layout from the INI file. If the license allows, it
' then opens a project, or a .dslaunch file, named on the command line. On closing it closes any
' open project and writes the layout back to the same INI keys. Toolbar buttons and File menu
' insert items mostly forward to other handlers with Nothing arguments, so one implementation
' serves each action. The clipboard is a folder node, a file path and a status; every status
' change re-runs the cut/copy/paste enable logic, and the SpawnedByAldenorStudo flag turns off
' project switching, folder creation and moves there and in the menus.
Imports Aldenor.Enterprise.Applications.DesignerSuite
Imports Aldenor.IO
Imports Aldenor.Licensing
Imports Aldenor.UI.Macros
Imports Aldenor.Windows.Forms
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmProjectExplorer
	Inherits System.Windows.Forms.Form
	Implements IProjectExplorerForm


#Region " Form Load and Close "

	''' <summary>
	''' Runs once at startup. It publishes the form globally before any other step, so code called
	''' during initialization can already reach it through gDsGlobals.
	''' </summary>
	Private Sub frmProjectExplorer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

		Dim strFullPath As String
		' Starts empty so an untouched value means no launcher error; DsLauncher.Initialize
		' reports failure by returning a non-empty message.
		Dim strErrorMessage As String = String.Empty

		'Set Global vars
		gDsGlobals.Application.ProjectExplorerForm = Me

		'Check if we were spawned by Aldenor Studio
		If gDsGlobals.Application.SpawnedByAldenorStudo Then
			MessageBox.Show("Designer Suite 2005 has been opened from Aldenor Studio. " & vbCrLf & vbCrLf & "Certain actions such as creating and deleting folders have been disabled to prevent inconsistencies" & vbCrLf & "between Designer Suite and Aldenor Studio." & vbCrLf & vbCrLf & "All other file operations are still allowed.", gDsGlobals.Application.ApplicationTitle)
		End If

		'Initialize Form
		MruPopulateMenu()
		' Order matters: LoadWindowLocationAndSettings looks up the ShowPreview and ShowAllFiles
		' buttons with SwToolbar.GetButton and sets their Pushed state, so the toolbar must be
		' built first.
		ToolbarInitialize()
		LoadWindowLocationAndSettings()

		'Set file list image
		lvFileList.SmallImageList = mFileServerImageList.SmallImageList

		'Check for a command line directive
		If gstrCmdArgs.Length > 0 AndAlso gDsGlobals.Application.LicenseInfo.LicensedForDsProjectExplorer Then
			' Only the first argument is used, and only when the license covers the project
			' explorer; otherwise the form opens with no project.
			strFullPath = gstrCmdArgs(0)
			' The suffix test is case-sensitive, so a name ending in .DSLAUNCH is not treated as a
			' launcher and goes to ProjectOpen unchanged. For a launcher, the path is replaced by
			' the Ds2FileFullPath it resolves.
			If strFullPath.EndsWith(".dslaunch") Then
				gDsGlobals.Project.DsLauncher = New DsLauncher
				strErrorMessage = gDsGlobals.Project.DsLauncher.Initialize(strFullPath)
				If strErrorMessage <> String.Empty Then
					MessageBox.Show("Unable to open Designer Suite project from Aldenor Studio: " & strErrorMessage, gDsGlobals.Application.ApplicationTitle)
					' On a launcher error nothing is opened, but the form stays up with no project
					' loaded.
					Exit Sub
				End If

				'Get project file name
				strFullPath = gDsGlobals.Project.DsLauncher.Ds2FileFullPath
			End If
			'Open project
			ProjectOpen(Me, strFullPath)
		End If

	End Sub

	Private Sub frmProjectExplorer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

		' The whole shutdown sequence hangs off Closing, so settings are saved on every normal
		' close, including File Exit, which only calls Close.
		OnApplicationClose()

	End Sub

	Private Sub OnApplicationClose()

		Dim strRetVal As String

		sbpFileListFileCount.Text = "Shutting Down..."

		'Close project
		If gDsGlobals.Project.IsProjectOpen Then
			ProjectClose(Me)
		End If

		'Save current files and directory settings
		SaveWindowLocationAndSettings()

		'Unload (reload stencil from this app's repository to prevent multiple stencil entries in Visio)
		If gDsGlobals.Application.IniFile.ReadBoolean("misc", "IgnoreCache", False) = False Then
			' IgnoreCache defaults to False when the key is absent, so the stencil path is removed
			' unless the INI explicitly sets it True.
			strRetVal = DsVisioDrawing.RemoveDs2005StencilPath
		End If

	End Sub

	''' <summary>
	''' Writes the layout to the window section using exactly the key names
	''' LoadWindowLocationAndSettings reads; renaming a key on one side only loses that setting.
	''' Window state is stored as its integer value, so Maximized is written as 2.
	''' </summary>
	Private Sub SaveWindowLocationAndSettings()

		Dim objIniFile As Aldenor.IO.SwIniFile = gDsGlobals.Application.IniFile
		Dim mnuItemTemp As ToolBarButton

		objIniFile.WriteEntry("window", "MainLeft", Me.Left.ToString)
		objIniFile.WriteEntry("window", "MainTop", Me.Top.ToString)
		objIniFile.WriteEntry("window", "MainWidth", Me.Width.ToString)
		objIniFile.WriteEntry("window", "MainHeight", Me.Height.ToString)
		objIniFile.WriteEntry("window", "MainWindowState", CInt(Me.WindowState).ToString)

		'Splitters
		objIniFile.WriteEntry("window", "SplitterHoizontalLeftPosition", splHorizontalLeft.SplitPosition.ToString)
		objIniFile.WriteEntry("window", "SplitterHoizontalRightPosition", splHorizontalRight.SplitPosition.ToString)
		objIniFile.WriteEntry("window", "SplitterVerticalPosition", splVertical.SplitPosition.ToString)

		'Column widths
		objIniFile.WriteEntry("window", "FileListColumn0Width", lvFileList.Columns(0).Width.ToString)
		objIniFile.WriteEntry("window", "FileListColumn1Width", lvFileList.Columns(1).Width.ToString)
		objIniFile.WriteEntry("window", "FileListColumn2Width", lvFileList.Columns(2).Width.ToString)
		' Four file list columns are assumed here and in the load path; Columns(3) must exist.
		objIniFile.WriteEntry("window", "FileListColumn3Width", lvFileList.Columns(3).Width.ToString)

		'Show Preview pane toolbar setting
		mnuItemTemp = SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.ShowPreview)
		' Pushed is written through Boolean.ToString as True or False, and the load path reads it
		' back with ReadBoolean.
		objIniFile.WriteEntry("window", "ToolbarShowPreview", mnuItemTemp.Pushed.ToString)

		'Show all files toolbar setting
		mnuItemTemp = SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.ShowAllFiles)
		objIniFile.WriteEntry("window", "ToolbarShowAllFiles", mnuItemTemp.Pushed.ToString)

	End Sub

	''' <summary>
	''' Either applies fixed first-run values and centers the form, or restores the saved values;
	''' the MainWidth entry alone decides which branch runs.
	''' </summary>
	Private Sub LoadWindowLocationAndSettings()

		Dim objIniFile As Aldenor.IO.SwIniFile = gDsGlobals.Application.IniFile
		Dim strValue As String
		Dim enuMainWindowState As System.Windows.Forms.FormWindowState
		Dim blnTemp As Boolean
		Dim mnuItemTemp As ToolBarButton

		strValue = objIniFile.ReadEntry("window", "MainWidth", "", False)
		' Worked cases: a missing key gives "" and Val gives 0, so the defaults apply; a saved
		' width of 0 or less also lands here; "800" takes the restore branch. Or evaluates both
		' sides, which does no harm because Val("") is 0.
		If strValue = "" Or Val(strValue) <= 0 Then
			'This is no INI file OR the window was minimized in the last session
			Me.Width = 790
			Me.Height = 560

			splHorizontalLeft.SplitPosition = 250
			splHorizontalRight.SplitPosition = 144
			splVertical.SplitPosition = 329

			lvFileList.Columns(0).Width = 149
			lvFileList.Columns(1).Width = 70
			lvFileList.Columns(2).Width = 126
			lvFileList.Columns(3).Width = 90

			Aldenor.Windows.Forms.SwForm.CenterFormInScreen(Me)
		Else
			'This window remembers the previous position values set by the user
			enuMainWindowState = objIniFile.ReadInteger("window", "MainWindowState", 0)
			' The integer is assigned straight to the enum, so 0, 1 and 2 map to Normal, Minimized
			' and Maximized. A saved Minimized state keeps the designer size and is not restored
			' minimized; a Maximized state first gets the saved normal size, then is maximized.
			If enuMainWindowState <> FormWindowState.Minimized Then
				Me.WindowState = FormWindowState.Normal
				Me.Width = objIniFile.ReadInteger("window", "MainWidth", 0)
				Me.Height = objIniFile.ReadInteger("window", "MainHeight", 0)
			End If
			' Any state other than Maximized ends centered, so the saved MainLeft and MainTop are
			' not applied here.
			If enuMainWindowState = FormWindowState.Maximized Then
				Me.WindowState = FormWindowState.Maximized
			Else
				Aldenor.Windows.Forms.SwForm.CenterFormInScreen(Me)
			End If

			'Splitters
			splHorizontalLeft.SplitPosition = objIniFile.ReadInteger("window", "SplitterHoizontalLeftPosition", 0)
			' Missing splitter keys fall back to 0, not to the first-run positions used above.
			splHorizontalRight.SplitPosition = objIniFile.ReadInteger("window", "SplitterHoizontalRightPosition", 0)
			splVertical.SplitPosition = objIniFile.ReadInteger("window", "SplitterVerticalPosition", 0)

			'Column widths
			lvFileList.Columns(0).Width = objIniFile.ReadInteger("window", "FileListColumn0Width", 0)
			lvFileList.Columns(1).Width = objIniFile.ReadInteger("window", "FileListColumn1Width", 0)
			lvFileList.Columns(2).Width = objIniFile.ReadInteger("window", "FileListColumn2Width", 0)
			' Column 3 falls back to 90, its first-run width; columns 0 to 2 fall back to 0 when
			' their key is missing.
			lvFileList.Columns(3).Width = objIniFile.ReadInteger("window", "FileListColumn3Width", 90)

			'Show Preview pane toolbar setting
			blnTemp = objIniFile.ReadBoolean("window", "ToolbarShowPreview", True)
			' The toolbar toggle and its View menu check are set from one value so they start in
			' agreement. On first run this block is skipped, leaving the pushed states from
			' ToolbarInitialize.
			mnuItemTemp = SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.ShowPreview)
			mnuItemTemp.Pushed = blnTemp
			mnuViewFilePreview.Checked = blnTemp

			'Show all files toolbar setting
			blnTemp = objIniFile.ReadBoolean("window", "ToolbarShowAllFiles", True)
			mnuItemTemp = SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.ShowAllFiles)
			mnuItemTemp.Pushed = blnTemp
			mnuViewAllFiles.Checked = blnTemp
		End If

	End Sub

#End Region

#Region " Toolbar "

	''' <summary>
	''' Builds the toolbar in display order. Each button's Tag is a ToolbarButtonTags value, which
	''' tbrToolbar_ButtonClick converts back with CInt to dispatch and which GetButton is given to
	''' find the button.
	''' </summary>
	Private Sub ToolbarInitialize()

		Dim btnTemp As ToolBarButton

		SwToolbar.AddSeparator(tbrToolbar)
		SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.ProjectNew, "ToolbarProjectNew.bmp", "Create New Project", True)
		SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.ProjectOpen, "ToolbarProjectOpen.bmp", "Open Existing Project", True)
		SwToolbar.AddSeparator(tbrToolbar)
		SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.FileCut, "ToolbarCut.bmp", "Cut", True)
		SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.FileCopy, "ToolbarCopy.bmp", "Copy", True)
		SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.FilePaste, "ToolbarPaste.bmp", "Paste", True)
		SwToolbar.AddSeparator(tbrToolbar)
		' ShowPreview starts pushed, matching the True default the load path uses for
		' ToolbarShowPreview; it starts disabled, as do ShowAllFiles and the reporting engine
		' button.
		btnTemp = SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.ToggleButton, ToolbarButtonTags.ShowPreview, "ToolbarShowPreview.bmp", "Show Preview", True)
		btnTemp.Enabled = False
		btnTemp.Pushed = True
		btnTemp = SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.ToggleButton, ToolbarButtonTags.ShowAllFiles, "ToolbarShowAllFiles.bmp", "Show All Files", True)
		btnTemp.Enabled = False
		SwToolbar.AddSeparator(tbrToolbar)
		btnTemp = SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.ReportingEngine, "ToolbarDsre.bmp", "Start Reporting Engine", True)
		btnTemp.Enabled = False
	End Sub

	''' <summary>
	''' Routes each button to the matching menu handler with Nothing for sender and e, so those
	''' handlers must not depend on their arguments. A tag with no case does nothing.
	''' </summary>
	Private Sub tbrToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrToolbar.ButtonClick

		Select Case CInt(e.Button.Tag)
			Case ToolbarButtonTags.ProjectNew : mnuFileNewProject_Click(Nothing, Nothing)
			Case ToolbarButtonTags.ProjectOpen : mnuFileOpenProject_Click(Nothing, Nothing)
			Case ToolbarButtonTags.FileCut : mnuEditCut_Click(Nothing, Nothing)
			Case ToolbarButtonTags.FileCopy : mnuEditCopy_Click(Nothing, Nothing)
			Case ToolbarButtonTags.FilePaste : mnuEditPaste_Click(Nothing, Nothing)
			Case ToolbarButtonTags.ShowPreview
				' The toggle's Pushed state is copied onto the View menu check before acting; for
				' example, raising a pushed ShowPreview sets Checked to False and hides the
				' preview pane.
				mnuViewFilePreview.Checked = e.Button.Pushed
				PreviewShowHidePane(mnuViewFilePreview.Checked)
			Case ToolbarButtonTags.ShowAllFiles
				mnuViewAllFiles.Checked = e.Button.Pushed
				' The list is rebuilt after the check changes, so anything reading mnuViewAllFiles
				' during the refresh sees the new value.
				lvFileList_Refresh()
			Case ToolbarButtonTags.ReportingEngine : mnuToolsDsre_Click(Nothing, Nothing)
		End Select

	End Sub

#End Region

#Region " Clipboard Options "

	''' <summary>
	''' Replacing the clipboard folder first restores normal images on the folder it held, so a
	''' folder faded by a cut stops looking cut once anything else, including Nothing, is stored.
	''' </summary>
	Public Property ClipboardFolder() As ProjectTreeNode Implements IProjectExplorerForm.ClipboardFolder
		Get
			Return mtnClipboardFolder
		End Get
		Set(ByVal Value As ProjectTreeNode)
			'Return folder to its proper state
			If mtnClipboardFolder IsNot Nothing Then
				mtnClipboardFolder.SetNormalImages()
			End If
			'Set new value
			mtnClipboardFolder = Value
		End Set
	End Property

	Public Property ClipboardFile() As String Implements IProjectExplorerForm.ClipboardFile
		Get
			Return mstrClipboardFile
		End Get
		Set(ByVal Value As String)
			mstrClipboardFile = Value
		End Set
	End Property

	''' <summary>
	''' Every assignment, even of the same status, refreshes the cut/copy/paste controls. Storing
	''' Empty also clears the file and the folder, and clearing the folder unfades a cut one through
	''' the ClipboardFolder setter.
	''' </summary>
	Public Property ClipboardStatus() As ClipboardStatusType Implements IProjectExplorerForm.ClipboardStatus
		Get
			Return mintClipboardStatus
		End Get
		Set(ByVal Value As ClipboardStatusType)
			mintClipboardStatus = Value

			If Value = ClipboardStatusType.Empty Then
				ClipboardFolder = Nothing
				ClipboardFile = String.Empty
			End If

			ClipboardUpdateMenusAndButtons()
		End Set
	End Property

	''' <summary>
	''' Both flags start False and are set only in the focused-control branches, so when neither the
	''' tree nor the file list has focus, cut, copy and paste are all disabled.
	''' </summary>
	Public Sub ClipboardUpdateMenusAndButtons() Implements IProjectExplorerForm.ClipboardUpdateMenusAndButtons

		Dim blnEnableCutCopy As Boolean
		Dim blnEnablePaste As Boolean

		' Skips the update while the form is being disposed, when its controls may already be torn
		' down.
		If Me.Disposing Then
			Exit Sub
		End If

		If tvProjectTree.Focused Then
			'Tree item is focused
			If tvProjectTree.SelectedNode IsNot Nothing Then
				If gDsGlobals.Application.SpawnedByAldenorStudo Then
					'Don't allow folder moves
					blnEnableCutCopy = False
					blnEnablePaste = False
				Else
					blnEnableCutCopy = True
					' From the tree, paste is offered for any non-empty clipboard, whether it
					' holds a folder or a file.
					blnEnablePaste = (ClipboardStatus <> ClipboardStatusType.Empty)
				End If
			End If

		ElseIf lvFileList.Focused Then
			'Listview item is focused
			If lvFileList.SelectedItems.Count > 0 Then
				' With files selected in the list, only cut and copy are decided; paste stays
				' False.
				If gDsGlobals.Application.SpawnedByAldenorStudo Then
					blnEnableCutCopy = False
				Else
					blnEnableCutCopy = True
				End If
			ElseIf tvProjectTree.SelectedNode IsNot Nothing Then
				' With no file selected, paste targets the selected tree folder and is offered
				' only for a file on the clipboard. The folder path is compared with the directory
				' part of ClipboardFile, minus its trailing slash: with C:\P\A\x.doc on the
				' clipboard, folder C:\P\A disables paste and C:\P\B enables it.
				If ClipboardStatus = ClipboardStatusType.FileCopy OrElse ClipboardStatus = ClipboardStatusType.FileCut Then
					'Don't paste into same folder
					If tvProjectTree_GetSelectedNode.FolderActualFullPath = SwFile.FileSpecNoTrailingSlash(SwFile.FileSpecPath(ClipboardFile, True)) Then
						'Same file source and destination
						blnEnablePaste = False
					Else
						blnEnablePaste = True
					End If
				Else
					blnEnablePaste = False
				End If
			Else
				blnEnablePaste = False
			End If
		End If

		'Set toolbar
		SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.FileCut).Enabled = blnEnableCutCopy
		' GetButton's result is used directly, so each of these buttons must already exist from
		' ToolbarInitialize.
		SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.FileCopy).Enabled = blnEnableCutCopy
		SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.FilePaste).Enabled = blnEnablePaste

		'Set menus
		If mnuEditCut Is Nothing Then Exit Sub
		' The Edit menu items are skipped when mnuEditCut does not exist yet, while the toolbar
		' above is always updated.
		mnuEditCut.Enabled = blnEnableCutCopy
		mnuEditCopy.Enabled = blnEnableCutCopy
		mnuEditPaste.Enabled = blnEnablePaste

	End Sub

#End Region

#Region " File Menu "

	''' <summary>
	''' The File menu is recomputed each time it opens. Everything is enabled first, then items are
	''' narrowed by the spawned flag, project state and tree focus. Last, a missing license disables
	''' the whole menu except Update License and Exit.
	''' </summary>
	Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
		'This event fires everytime a user clicks on the File menu item.

		Dim blnTreeItemFocus As Boolean
		Dim mnuSubItem As MenuItem

		For Each mnuSubItem In mnuFile.MenuItems
			mnuSubItem.Enabled = True
		Next

		'project movement items - Designer Suite only
		mnuFileNewProject.Enabled = Not gDsGlobals.Application.SpawnedByAldenorStudo
		mnuFileOpenProject.Enabled = Not gDsGlobals.Application.SpawnedByAldenorStudo
		' Close Project needs an open project as well as a session not spawned by the studio.
		mnuFileCloseProject.Enabled = (gDsGlobals.Project.IsProjectOpen AndAlso Not gDsGlobals.Application.SpawnedByAldenorStudo)

		'Folder Items
		blnTreeItemFocus = (tvProjectTree.Focused AndAlso tvProjectTree.SelectedNode IsNot Nothing)
		' The insert items set here need a focused tree with a selected node; of these, only New
		' Folder is also blocked when spawned. Other insert items keep the enabled state from the
		' first loop.
		mnuFileInsertNewFolder.Enabled = (blnTreeItemFocus AndAlso Not gDsGlobals.Application.SpawnedByAldenorStudo)
		mnuFileInsertNewFile.Enabled = blnTreeItemFocus
		mnuFileInsertExistingFile.Enabled = blnTreeItemFocus
		mnuFileInsertStandardSystem.Enabled = blnTreeItemFocus

		'Disable all menus if not licensed for DSPE
		mnuFileProfileEditor.Enabled = True
		' This runs last, so without the license it overrides the True just given to
		' mnuFileProfileEditor.
		If Not gDsGlobals.Application.LicenseInfo.LicensedForDsProjectExplorer Then
			For Each mnuSubItem In mnuFile.MenuItems
				mnuSubItem.Enabled = False
			Next
			mnuFileUpdateLicense.Enabled = True
			mnuFileExit.Enabled = True
		End If

	End Sub

	''' <summary>
	''' Looks for profile databases (*.mdb) under ApplicationPath &amp; "Profiles", which relies on
	''' ApplicationPath ending with a separator. With none it warns and stops; one profile is used
	''' directly; several open a picker.
	''' </summary>
	Private Sub mnuFileNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileNewProject.Click

		Dim strProfileFullPath As String
		Dim strProjectFullPath As String
		Dim strProfileDir As String
		Dim strProfiles() As String
		Dim mfrmSelectProfile As frmProjectNewSelectProfile

		'Get array of profile databases
		strProfileDir = gDsGlobals.Application.ApplicationPath & "Profiles"
		strProfiles = SwDirectory.DirectoryGetFiles(strProfileDir, "*.mdb")

		If strProfiles.Length = 0 Then
			MessageBox.Show("There are no Project Profiles in the " & gDsGlobals.Application.ApplicationPath & "Profiles directory.  You may need to reinstall Designer Suite 2005", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Exit Sub
		End If

		'Let user select which profile to use
		If strProfiles.Length > 1 Then
			mfrmSelectProfile = New frmProjectNewSelectProfile
			mfrmSelectProfile.Initialize(strProfiles)
			If mfrmSelectProfile.ShowDialog = DialogResult.Cancel Then
				mfrmSelectProfile.Dispose()
				Exit Sub
			Else
				' The picker yields a bare name, so the full path is rebuilt: a choice of Standard
				' gives ApplicationPath & "Profiles\Standard.mdb".
				strProfileFullPath = gDsGlobals.Application.ApplicationPath & "Profiles\" & mfrmSelectProfile.SelectedProfile & ".mdb"
			End If
			mfrmSelectProfile.Dispose()
		Else
			strProfileFullPath = strProfiles(0)
		End If

		'Create project
		strProjectFullPath = ProjectCreate(Me, strProfileFullPath)

		'Open project
		If strProjectFullPath <> "" Then
			' An empty result from ProjectCreate means no project was made, and then nothing is
			' opened.
			ProjectOpen(Me, strProjectFullPath)
		End If

	End Sub

	Private Sub mnuFileOpenProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileOpenProject.Click

		ProjectOpen(Me, "")

	End Sub

	Private Sub mnuFileCloseProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileCloseProject.Click

		ProjectClose(Me)

	End Sub

	Private Sub mnuFileOpenMRU_Click(ByVal sender As Object, ByVal e As System.EventArgs)

		Dim intFileIndex As Integer
		Dim strFullPath As String

		' A menu item's Index is its position within mnuFile, so the offset from the separator is
		' 1-based: with the separator at index 9, the first MRU entry at index 10 gives 1.
		intFileIndex = DirectCast(sender, MenuItem).Index - mnuFileMruSeparator.Index
		strFullPath = MruRetrieveFile(intFileIndex)
		' OrElse keeps FileExists from running on an empty path; either failure only shows a
		' warning.
		If strFullPath = "" OrElse Not SwFile.FileExists(strFullPath) Then
			MessageBox.Show("That project file was moved or no longer exists.", "Project File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
		Else
			ProjectOpen(Me, strFullPath)
		End If

	End Sub

	''' <summary>
	''' The File menu insert items forward to the folder context handlers with Nothing arguments, so
	''' both menus share one implementation that acts on the selected tree node.
	''' </summary>
	Private Sub mnuFileInsertNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertNewFolder.Click

		mnuFolderInsertNewFolder_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertNewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertNewFile.Click

	End Sub

	Private Sub mnuFileInsertExistingFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertExistingFile.Click

		mnuFolderInsertExistingFile_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertStandardSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertStandardSystem.Click

		mnuFolderInsertStandardSystem_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsetDsDrawing_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsetDsDrawing.Click

		mnuFolderInsertDsDrawing_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertExcelSpreadsheet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertExcelSpreadsheet.Click

		mnuFolderInsertExcelSpreadsheet_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertWordDocument_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertWordDocument.Click

		mnuFolderInsertWordDocument_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertValveWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertValveWizard.Click

		mnuFolderInsertValveWizard_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertDamperSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertDamperSchedule.Click

		mnuFolderInsertDamperSchedule_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileInsertAirFlowSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileInsertAirFlowSchedule.Click

		mnuFolderInsertAirFlowSchedule_Click(Nothing, Nothing)

	End Sub

	Private Sub mnuFileProfileEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileProfileEditor.Click

		Dim mfrmProfileEditor As frmProfileEditor

		'Launch Project Profile Editor
		mfrmProfileEditor = New frmProfileEditor
		mfrmProfileEditor.ShowDialog()
		' ShowDialog does not dispose the form when it closes, so it is disposed explicitly.
		mfrmProfileEditor.Dispose()

	End Sub

	Private Sub mnuFileUpdateLicense_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileUpdateLicense.Click

		Dim mfrmLicense As frmLicense

		'Launch license dialog
		mfrmLicense = New frmLicense
		mfrmLicense.ShowDialog()
		mfrmLicense.Dispose()

		'Reread license flags
		gDsGlobals.Application.LicenseInfo = Clapton.GetLicenseInfo()
		' The license is read again after the dialog. If the product is still unlicensed, End
		' stops the process at once without raising the form's Closing event, so
		' OnApplicationClose does not run and the layout is not saved.
		If Not gDsGlobals.Application.LicenseInfo.IsLicensed Then
			End
		End If

	End Sub

	Private Sub mnuFileExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click

		Me.Close()

	End Sub

#End Region

#Region " Folder Context "

	''' <summary>
	''' When spawned, folder actions are disabled. Otherwise items are shown or hidden by the
	''' clipboard state and by whether the selected node is the root.
	''' </summary>
	Private Sub mnuContextFolder_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuContextFolder.Popup

		Dim tnTreeNode As ProjectTreeNode
		Dim blnParentIsNull As Boolean

		If gDsGlobals.Application.SpawnedByAldenorStudo Then
			'Don't allow movement
			mnuFolderInsertNewFolder.Enabled = False

			mnuFolderProperties.Enabled = False

			mnuFolderPaste.Enabled = False
			mnuFolderCut.Enabled = False
			mnuFolderCopy.Enabled = False
			mnuFolderDelete.Enabled = False
			mnuFolderRename.Enabled = False
		Else
			'Folder Items
			mnuFolderPaste.Visible = (ClipboardStatus <> ClipboardStatusType.Empty)

			tnTreeNode = tvProjectTree_GetSelectedNode()
			' The root node has no parent, so cut, copy, delete and properties are hidden on it;
			' rename is not touched in this branch.
			blnParentIsNull = (tnTreeNode.Parent Is Nothing)

			'Don't allow these options on the root directory
			mnuFolderCut.Visible = Not blnParentIsNull
			mnuFolderCopy.Visible = Not blnParentIsNull
			mnuFolderDelete.Visible = Not blnParentIsNull
			mnuFolderProperties.Visible = Not blnParentIsNull
			mnuFolderSep3.Visible = Not blnParentIsNull

			' Sep2 shows only when one of its neighbours does; on the root with an empty clipboard
			' all three are hidden, so it is hidden too.
			mnuFolderSep2.Visible = (mnuFolderCut.Visible OrElse mnuFolderCopy.Visible OrElse mnuFolderPaste.Visible)
		End If

	End Sub

	''' <summary>
	''' Picks a free folder name, creates the directory, then adds a matching tree node and resorts
	''' the parent so the node appears in order.
	''' </summary>
	Private Sub mnuFolderInsertNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertNewFolder.Click

		Dim intSuffix As Integer
		Dim strFolder As String
		Dim strNewFullPath As String
		Dim strError As String
		Dim tnParentNode As ProjectTreeNode
		Dim tnNewNode As ProjectTreeNode

		tnParentNode = tvProjectTree_GetSelectedNode()
		If tnParentNode Is Nothing Then
			Exit Sub
		End If

		'Make sure that the folder doesn't already exist
		intSuffix = 1
		strFolder = "00New Folder"
		strNewFullPath = tnParentNode.FolderActualFullPath & "\" & strFolder
		' Example: if 00New Folder and 00New Folder (2) both exist, the loop tries (2), then (3),
		' and stops at 00New Folder (3); the first numbered name is (2), never (1).
		Do While System.IO.Directory.Exists(strNewFullPath)
			intSuffix += 1
			strFolder = "00New Folder (" & intSuffix & ")"
			strNewFullPath = tnParentNode.FolderActualFullPath & "\" & strFolder
		Loop

		'Make the new folder
		strError = SwDirectory.DirectoryCreate(strNewFullPath)

		'Check for errors
		If strError <> "" Then
			MessageBox.Show(strError, "Error Creating Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		'Add new node to project tree, but do not create on disk
		tnNewNode = New ProjectTreeNode(tnParentNode, strFolder, True)

		'Sort children
		tnParentNode.ResortChildrenOnFolderActualName()

		'Expand node
		tnParentNode.Expand()

	End Sub

	Private Sub mnuFolderInsertNewFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertNewFile.Click

	End Sub

	''' <summary>
	''' Copies a file the user picks into the selected folder, keeping its file name, then refreshes
	''' the list.
	''' </summary>
	Private Sub mnuFolderInsertExistingFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertExistingFile.Click

		Dim tnParentNode As ProjectTreeNode
		Dim strFullPathSource As String
		Dim strFullPathDest As String
		Dim strError As String

		tnParentNode = tvProjectTree_GetSelectedNode()
		If tnParentNode Is Nothing Then
			Exit Sub
		End If

		'Get real path
		strFullPathSource = SwFile.GetFileOpen(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "", "Insert Existing File", "All Files (*.*)|*.*|Excel Spreadsheets (*.xls)|*.xls|Visio Drawings (*.vsd)|*.vsd|Word Documents (*.doc)|*.doc", True)
		' An empty path means no file was chosen, so nothing is copied.
		If strFullPathSource = "" Then
			Exit Sub
		End If

		'Copy file
		strFullPathDest = tnParentNode.FolderActualFullPath & "\" & SwFile.FileSpecFileName(strFullPathSource)
		' Failure comes back as a non-empty message string rather than an exception.
		strError = SwFile.FileCopy(strFullPathSource, strFullPathDest, False)
		If strError <> "" Then
			MessageBox.Show(strError, "Error Copying File", MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			'Refresh list
			lvFileList_Refresh()

			'Save current path for next File Open
			System.IO.Directory.SetCurrentDirectory(SwFile.FileSpecPath(strFullPathSource, True))
		End If

	End Sub

	''' <summary>
	''' Here the dialog is shown before the selected node is checked. The dialog is disposed on
	''' every exit path: no node, copy error, or completion.
	''' </summary>
	Private Sub mnuFolderInsertStandardSystem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderInsertStandardSystem.Click

		Dim frmLibrarySelect As frmLibrarySystemSelect
		Dim tnParentNode As ProjectTreeNode
		Dim strFullPathSource As String
		Dim strFullPathDest As String
		Dim strError As String

		'Initialize dialog before displaying
		frmLibrarySelect = New frmLibrarySystemSelect
		frmLibrarySelect.Initialize(gDsGlobals)

		'Display dialog
		If frmLibrarySelect.ShowDialog = DialogResult.OK Then

			'Copy file to project directory
			strFullPathSource = frmLibrarySelect.SelectedFile
			tnParentNode = tvProjectTree_GetSelectedNode()
			If tnParentNode Is Nothing Then
				frmLibrarySelect.Dispose()
				Exit Sub
			End If

			strFullPathDest = tnParentNode.FolderActualFullPath & "\" & SwFile.FileSpecFileName(strFullPathSource)
			strError = SwFile.FileCopy(strFullPathSource, strFullPathDest, False)

			'Check for an error
			If strError <> "" Then
				MessageBox.Show(strError, "Error Copying File", MessageBoxButtons.OK, MessageBoxIcon.Error)
				frmLibrarySelect.Dispose()
				Exit Sub
			End If

			'Refresh list
			lvFileList_Refresh()

			'Save current path for next File Open
			System.IO.Directory.SetCurrentDirectory(SwFile.FileSpecPath(strFullPathSource, True))

		End If

		frmLibrarySelect.Dispose()

	End Sub

	''' <summary>
	''' Order matters: assigning ClipboardFolder unfades the previously held folder, then the new
	''' one is faded, and setting the status refreshes the controls.
	''' </summary>
	Private Sub mnuFolderCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderCut.Click

		ClipboardFolder = CType(tvProjectTree.SelectedNode, ProjectTreeNode)
		ClipboardFolder.SetFadedImages()
		ClipboardStatus = ClipboardStatusType.FolderCut

	End Sub

	''' <summary>
	''' A copy stores the node without fading it; if a cut folder was held, this assignment restores
	''' its images.
	''' </summary>
	Private Sub mnuFolderCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderCopy.Click

		ClipboardFolder = CType(tvProjectTree.SelectedNode, ProjectTreeNode)
		ClipboardStatus = ClipboardStatusType.FolderCopy

	End Sub

	Private Sub mnuFolderPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFolderPaste.Click

		' An Empty status matches no case and does nothing.
		Select Case ClipboardStatus
			Case ClipboardStatusType.FolderCut, ClipboardStatusType.FolderCopy
				mnuFolderPaste_PasteFolder()
			Case ClipboardStatusType.FileCut, ClipboardStatusType.FileCopy
				mnuFolderPaste_PasteFile()
		End Select

	End Sub

#End Region

End Class
