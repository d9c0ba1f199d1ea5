#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region ' Option Statements
#Region " Imports Statements "

Imports System.IO
Imports Aldenor.IO.SwFile
Imports Aldenor.IO.SwDirectory
Imports Aldenor.Data
Imports Aldenor.Data.SwDataRow
Imports Aldenor.Types.SwString
Imports Aldenor.Windows.Forms

#End Region ' Imports Statements

Module modProjectFunctions

#Region " Project Opening and Closing "

	Public Function ProjectOpen(ByRef frm As frmProjectExplorer, Optional ByRef strFileName As String = "") As Boolean
		Dim dbProject As ProjectDb
		Dim tblProfile As ProjectDbParameterTable
		Dim strLastFolderPath As String
		Dim tnFolder As ProjectTreeNode
		Dim tnRoot As ProjectTreeNode
		Dim strErr As String

		'' Get and verify .ds2 file name
		If strFileName = "" Then
			strFileName = GetFileOpen(gDsGlobals.Application.DefaultProjectsPath, "*.ds2", "Open Project...", _
				"All Files (*.*)|*.*|Designer Suite Projects (*.ds2)|*.ds2", True)
			If strFileName = "" Then Return False
		End If
		If Not FileExists(strFileName) Then
			MessageBox.Show("That project file was moved or no longer exists.", "Project File Not Found", MessageBoxButtons.OK, MessageBoxIcon.Warning)
			Return False
		End If

		'' Close project if currently open
		If gDsGlobals.Project.IsProjectOpen Then
			If ProjectClose(frm) Then Return False
		End If

		'' Clear listview of files
		frm.Cursor = Cursors.WaitCursor
		frm.lvFileList.Items.Clear()

		''Выбираем файл проекта

		'' Get ProjectName, ProjectRootFolder and ProjectDatabaseFile
		gDsGlobals.Project.Ds2FileFullPath = strFileName
		' ProjectRootPath is taken from Ds2FileFullPath, so the current directory can only be set
		' after the path above is assigned.
		Directory.SetCurrentDirectory(gDsGlobals.Project.ProjectRootPath)

		'' Read Project.Name from tblProperties
		If Not ProjectPropertiesLoad(Nothing) Then
			MessageBox.Show("Unable to read Project Properties", "Unable to Load Project", _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
			frm.Cursor = Cursors.Default
			Return False
		End If

		'' This may be a newly converted Project Database File, so check to see if it needs updating
		dbProject = New ProjectDb(gDsGlobals)
		' The database is brought up to date before any tables are read from it below.
		strErr = dbProject.EnsureDatabaseIsCurrent(4.04)
		If strErr <> "" Then
			MessageBox.Show("Unable to update Project Database: " & strErr, "Unable to Load Project", _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
			frm.Cursor = Cursors.Default
			Return False
		End If

		'' Update project list and tree
		frm.tvProjectTree.Nodes.Clear()
		' The folder-type table must be loaded before any tree node is built, because the root
		' image indexes below come from it.
		ProjectLoadFolderTypeAndImageTable(frm)
		' Any early return after BeginUpdate calls EndUpdate first, so painting is never left
		' suspended on exit.
		frm.tvProjectTree.BeginUpdate()
		Try
		' With a DsLauncher the tree comes from its folder list with fixed paths. Otherwise it is
		' built by scanning the disk under the project root.
		If Not gDsGlobals.Project.DsLauncher Is Nothing Then
			tnRoot = CreateProjectFromDsLauncher(frm)

		Else
			tnRoot = New ProjectTreeNode(Nothing, FileSpecFileName(gDsGlobals.Project.ProjectRootPath), False)

			tnRoot.ImageIndex = CType(gDsGlobals.tblFolderTypeTable.GetImageIndex("00", _
				DsFolderTypeTable.FolderImageType.ListBox), Integer)
			tnRoot.SelectedImageIndex = CType(gDsGlobals.tblFolderTypeTable.GetImageIndex("00", _
				DsFolderTypeTable.FolderImageType.TreeSelected), Integer)
			frm.tvProjectTree.Nodes.Add(tnRoot)
			ProjectLoadSubTree(tnRoot)
		End If
		Catch ex As Exception
			frm.tvProjectTree.Nodes.Clear()
			frm.tvProjectTree.EndUpdate()
			MessageBox.Show("Unable to read Project Folders: " & ex.Message, "Unable to Load Project", _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
			frm.Cursor = Cursors.Default
			Return False
		End Try
		gDsGlobals.Project.RootTreeNode = tnRoot

		tblProfile = New ProjectDbParameterTable(gDsGlobals)
		' Restores the folder that ProjectClose saved as a relative path. If that folder no longer
		' exists, nothing is selected.
		strLastFolderPath = tblProfile.GetParameterValue("ProjectExplorerCurrentFolder", 0)
		tnFolder = tnRoot.FindRelativeActualChildPath(strLastFolderPath)
		If Not tnFolder Is Nothing Then
			tnFolder.EnsureVisible()
			frm.tvProjectTree.SelectedNode = tnFolder
		End If
		frm.tvProjectTree.EndUpdate()

		'' Update Project.File in the Project Explorer's Caption
		frm.Text = "Designer Suite 2005 - " & FileSpecFilePrefix(strFileName)

		'' Mark Project as open
		gDsGlobals.Project.IsProjectOpen = True

		'' Add project file to Most Recently Used list
		frm.MruAddFile(strFileName)
		frm.MruPopulateMenu()

		'' Enable certain toolbar buttons
		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.NewFolder).Enabled = True
		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.ProjectSetup).Enabled = True
		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.Find).Enabled = True

		frm.Cursor = Cursors.Default
		Return True

	End Function
	Private Function CreateProjectFromDsLauncher(ByVal frm As frmProjectExplorer) As ProjectTreeNode
		Dim dslRoot As DsLauncherFolder
		Dim tnRoot As ProjectTreeNode

		With gDsGlobals.Project.DsLauncher
			dslRoot = .RootFolder()
		End With
		tnRoot = New ProjectTreeNode(Nothing, dslRoot.Name, False)
		tnRoot.ImageIndex = CType(gDsGlobals.tblFolderTypeTable.GetImageIndex _
			("00", DsFolderTypeTable.FolderImageType.ListBox), Integer)
		tnRoot.SelectedImageIndex = CType(gDsGlobals.tblFolderTypeTable.GetImageIndex _
			("00", DsFolderTypeTable.FolderImageType.TreeSelected), Integer)
		tnRoot.HardcodedActualPath = dslRoot.FullPath
		frm.tvProjectTree.Nodes.Add(tnRoot)
		dslRoot.TreeNode = tnRoot
		CreateProjectFromDsLauncherAddFolders(tnRoot, dslRoot)
		Return tnRoot

	End Function
	Private Sub CreateProjectFromDsLauncherAddFolders(ByVal tnParent As ProjectTreeNode, _
			ByVal dslParentFolder As DsLauncherFolder)

		Dim dslFolder As DsLauncherFolder
		Dim tnFolder As ProjectTreeNode

		For Each dslFolder In dslParentFolder.ChildFolders
			tnFolder = New ProjectTreeNode(tnParent, dslFolder.Name, True)
			tnFolder.HardcodedActualPath = dslFolder.FullPath
			dslFolder.TreeNode = tnFolder
			CreateProjectFromDsLauncherAddFolders(tnFolder, dslFolder)
		Next dslFolder

	End Sub
	'  10-03-01
	' Objective : Loads the project Folder Types table into memory.
	'   Revised : 10-03-01 -- Created
	Public Function ProjectLoadFolderTypeAndImageTable(ByVal frm As frmProjectExplorer) As String

		' Open .ds2 file
		Dim rtn As String
		Dim ds2 As SwDbConnection

		ds2 = gDsGlobals.GetDs2Connection()
		Dim dtTable As DataTable = ds2.GetDataTable("FolderTypes", _
		DsFolderTypeTable.qryLoadTableFromProfile, rtn)

		' On failure the previous folder-type table stays in use and the error text is returned.
		If dtTable Is Nothing Then
			Return rtn
		Else

			gDsGlobals.tblFolderTypeTable = New DsFolderTypeTable(dtTable, _
			frm.imlFolders, ds2)
		End If

	End Function
	'  03-01-01
	' Revised : 09-14-02 -- Limited to Directories only
	'           03-01-01 -- Created
	Public Sub ProjectLoadSubTree(ByVal tnParent As ProjectTreeNode)

		Dim strSubFolderActualPath As String
		Dim strSubFolderActualName As String
		Dim tnChildTreeNode As ProjectTreeNode

		' GetDirectories throws if the folder is missing or cannot be read. The exception is not
		' caught here.
		Dim asfp As String() = System.IO.Directory.GetDirectories(tnParent.FolderActualFullPath)
		For Each strSubFolderActualPath In asfp
			strSubFolderActualName = FileSpecFileName(strSubFolderActualPath)
			' Only subfolders that are not already under the node are added and descended into.
			If Not tnParent.ChildFolderExists(strSubFolderActualName) Then
				tnChildTreeNode = New ProjectTreeNode(tnParent, strSubFolderActualName, True)
				ProjectLoadSubTree(tnChildTreeNode)
			End If
		Next strSubFolderActualPath

	End Sub
	'  10-03-01
	'   Revised : 10-03-01 -- Created
	Public Function ProjectClose(ByVal frm As frmProjectExplorer) As Boolean

		' Close .ds2 file
		Dim dbProject As ProjectDb
		Dim tblProfile As ProjectDbParameterTable
		' This returns True only when no project is open. A completed close falls through to the
		' default, False.
		If Not gDsGlobals.Project.IsProjectOpen Then Return True

		tblProfile = New ProjectDbParameterTable(gDsGlobals)
		' The selected folder is saved relative to the root so ProjectOpen can reselect it.
		If Not frm.tvProjectTree.SelectedNode Is Nothing Then
			tblProfile.SetParameterValue("ProjectExplorerCurrentFolder", _
				CType(frm.tvProjectTree.SelectedNode, ProjectTreeNode).FolderActualRelativePath, 0)
		End If

		frm.sbpFileListFileCount.Text = "Compacting Project Database..."
		dbProject = New ProjectDb(gDsGlobals)
		Dim rtnCompact As String = dbProject.DbCompact()
		frm.sbpFileListFileCount.Text = ""

		frm.tvProjectTree.Nodes.Clear()
		frm.lvFileList.Items.Clear()
		frm.PreviewClearPane()
		frm.rtfFileProperties.Rtf = String.Empty

		frm.ClipboardStatus = frmProjectExplorer.ClipboardStatusType.Empty

		gDsGlobals.Project.IsProjectOpen = False

		frm.Text = "Designer Suite 2005"


		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.NewFolder).Enabled = False
		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.ProjectSetup).Enabled = False
		SwToolbar.GetButton(frm.tbrToolbar, DsImageIndexes.Find).Enabled = False
		' A failure here is ignored so the close still completes.
		Try
			Directory.SetCurrentDirectory(gDsGlobals.Application.DefaultProjectsPath)
		Catch ex As Exception
		End Try

	End Function
#End Region ' Project Opening and Closing
#Region " Project Creation "

	'  10-09-02
	' Objective : Prompts for Project File Name and creates a new project
	'  Requires : strProfileDatabaseFile -- Filename of database template for project
	'   Returns : Returns actual path of new project, else "" on fail.
	'   Revised : 10-09-02 -- Created; Assumes strProfileDatabaseFile is valid
	Public Function ProjectCreate(ByVal frm As frmProjectExplorer, ByVal strProfileDatabaseFile As String) As String

		Dim blnVerified As Boolean
		Dim strProjectFileName As String
		Dim strProjectRootPath As String
		Dim strErr As String

		' Get and verify .ds2 file name
		Do While Not blnVerified
			strProjectFileName = GetFileSave(gDsGlobals.Application.DefaultProjectsPath, _
				"NewProject.ds2", "Create Project in...", "Designer Suite Projects (*.ds2)|*.ds2", ".ds2")
			If strProjectFileName = "" Then Return String.Empty

			If InStr(strProjectFileName, "'") > 0 Then
				MessageBox.Show("The Project Name cannot contain any apostrophes.", "Designer Suite 2005", _
					MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

			ElseIf InStr(StrChopRight(FileSpecFileName(strProjectFileName), 4), ".") > 0 Then
				MessageBox.Show("The Project Name cannot contain any periods.", "Designer Suite 2005", _
					MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

			Else
				blnVerified = True
			End If
		Loop

		' Get and verify root project directory
		strProjectRootPath = FileSpecWithoutExt(strProjectFileName)
		If Directory.Exists(strProjectRootPath) Then
			If MessageBox.Show("The Project Directory " & strProjectRootPath & _
					" already exists.  All existing files in this directory will be erased.  " & _
					"Are you sure you want to continue?", "Project Directory Already Exists", _
					MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) _
					= DialogResult.Cancel Then Return String.Empty
			' The confirmation above is the only guard before the existing folder and everything
			' in it is deleted.
			ProjectClose(frm)
			DirectoryDelete(strProjectRootPath, True)
		End If

		' Close current project
		ProjectClose(frm)

		' Create Root directory
		strErr = DirectoryCreate(strProjectRootPath)
		If strErr <> "" Then
			MessageBox.Show(strErr, "Unable to Create Project Directory", _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
			frm.Cursor = Cursors.Default
			Return ""
		End If

		' Change the project's path to match the new root
		strProjectFileName = Path.Combine(strProjectRootPath, FileSpecFileName(strProjectFileName))

		' Copy new project database and blank folders from project template
		frm.Cursor = Cursors.WaitCursor
		strErr = ProjectCreateDs2File(strProjectFileName, strProfileDatabaseFile)
		If strErr <> "" Then
			MessageBox.Show(strErr, "Unable to Create .DS2 File", _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
			frm.Cursor = Cursors.Default
			Return ""
		End If

		ProjectCreateFoldersAndFiles(strProjectRootPath, strProfileDatabaseFile)
		frm.Cursor = Cursors.Default

		' Define some project properties
		gDsGlobals.Project.Ds2FileFullPath = strProjectFileName

		ProjectPropertiesEdit(False)
		Return strProjectFileName

	End Function
	'  10-03-01
	' Objective : Creates the project database in strProjectRootPath
	'  Requires : strProjectRootPath -- Top project level path (\Aldenor Designer Suite\Projects\<project name>\)
	'             strProfileDatabaseFile - Must be in actual format, not relative format
	' Remarks   : Nondestructive - Does not delete the existing root path.  Fails on duplicate name
	'   Revised : 10-05-02 -- Copies main .ds2 file
	'             10-03-01 -- Created
	Private Function ProjectCreateDs2File(ByVal strProjectFileName As String, _
			ByVal strProfileDatabaseFile As String) As String

		Dim rtn As String

		' The copy does not overwrite, so a .ds2 file that already exists makes creation fail.
		rtn = FileCopy(gDsGlobals.Application.ApplicationPath & "\Templates\Databases\Project Explorer.mdb", _
			strProjectFileName, False)
		If rtn <> "" Then Return "Unable to Create .DS2 file: " & rtn

		Dim swDb As SwDbConnection = New SwDbConnection(strProjectFileName)
		swDb.NetProvider = SwDbNetProvider.MSAccess
		Dim swCmdProject As SwDbCommand = swDb.Open(rtn)
		If (swCmdProject Is Nothing) OrElse (rtn <> "") Then
			Return "Unable to access " & FileSpecFileName(strProjectFileName) & ": " & rtn
		End If

		' Get and write to blank properties
		ProjectPropertiesInitialize(FileSpecFileName(FileSpecWithoutExt(strProjectFileName)))
		' Properties are written through this new connection. The global project path is only set
		' later, by ProjectCreate.
		ProjectPropertiesSave(swCmdProject)

		' Update Project Folder Types table with the fixed ProfileFolderTypes table
		rtn = SwOleDb.CopyIntoTable(strProfileDatabaseFile, _
			strProjectFileName, "SELECT * FROM tblFolderTypes", "tblFolderTypes")
		' A failed table copy is still returned after the connection closes, so ProjectCreate
		' reports it and stops.
		If rtn <> "" Then
			' Do not abort, since it will just use the current table
		Else
			rtn = SwOleDb.CopyIntoTable(strProfileDatabaseFile, _
				strProjectFileName, "SELECT * FROM tblFolderTypesFilters", "tblFolderTypesFilters")
			If rtn <> "" Then

			End If
		End If
		If Not swDb Is Nothing Then swDb.Close()
		' On success nothing is assigned, so the result is Nothing. Nothing compares equal to ""
		' in VB, so callers still see success.
		If rtn <> "" Then Return rtn

	End Function
	Private Function ProjectCreateFoldersAndFiles(ByVal strProjectRootPath As String, ByVal strProfileDatabaseFile As String) As String

		Dim strErr As String
		Dim swDb As SwDbConnection = New SwDbConnection(strProfileDatabaseFile)
		Dim swCmdProfile As SwDbCommand = swDb.Open(strErr)
		If swCmdProfile Is Nothing Then Return strErr

		' Read ProfileFolders table and create folders in project
		Dim strSQL As String = "SELECT * FROM ProfileFolders ORDER BY PNID"
		Dim dtProfileFolders As DataTable = swCmdProfile.ExecuteDataTable(strSQL, "Folders", strErr)
		If dtProfileFolders Is Nothing Then
			If Not swDb Is Nothing Then swDb.Close()
			Return strErr
		End If
		' The array is indexed by PNID, so PNIDs are expected to run from 1 to Rows.Count + 1. For
		' example, 5 rows give indexes 0 to 6. Slot 1 is the project root, so rows whose
		' ParentPNID is 1 are created directly under the root.
		Dim strFolderByPNID(dtProfileFolders.Rows.Count + 1) As String
		strFolderByPNID(1) = strProjectRootPath
		Dim dr As DataRow
		Dim intParentPNID As Integer
		Dim intPNID As Integer
		Dim strFolderName As String
		Dim strFolderTypeCode As String
		Dim strFolderPath As String
		Dim strParentPath As String
		' Rows come in PNID order, so a parent's path is already stored when its child is reached,
		' as long as parents have lower PNIDs. Rows with ParentPNID 0 are skipped.
		For Each dr In dtProfileFolders.Rows
			intParentPNID = GetIntegerValue(dr, "ParentPNID", 0, 0)
			If intParentPNID > 0 Then
				intPNID = GetIntegerValue(dr, "PNID", 0, 0)
				strFolderName = GetStringValue(dr, "FolderName", "", "")
				strFolderTypeCode = GetStringValue(dr, "FolderTypeCode", "", "")
				strParentPath = strFolderByPNID(intParentPNID)
				' The folder on disk is named with the type code in front of the name. For
				' example, code "01" and name "Plans" give "01Plans".
				strFolderPath = strParentPath & "\" & strFolderTypeCode & strFolderName
				If strParentPath = "" Then
					strErr = "No parent folder"
				Else
					strErr = DirectoryCreate(strFolderPath)
				End If
				If strErr <> "" Then
					' A folder that cannot be created is skipped and its error dropped. Its PNID
					' slot stays unset, so its children get no parent path.
					strErr = ""
				Else
					strFolderByPNID(intPNID) = strFolderPath

					' Now get the files and create the physical files
					If GetBooleanValue(dr, "HasFiles") Then
						strSQL = "SELECT * FROM ProfileFiles WHERE PNID = " _
							& intPNID.ToString & " ORDER BY FileName"
						Dim dtProfileFiles As DataTable = swCmdProfile.ExecuteDataTable _
							(strSQL, "Files", strErr)
						If dtProfileFiles Is Nothing Then
							' This is the only error that survives the loop. It is cleared
							' everywhere else, so the return value is "" unless a file query
							' fails.
							Exit For
						Else
							Dim drFile As DataRow
							Dim strFileSrcFolderFile As String
							Dim strFileDestFolderFile As String
							For Each drFile In dtProfileFiles.Rows
								strFileSrcFolderFile = GetStringValue(drFile, "FileName", "", "")
								' The profile stores a full source path (the shipped profiles one from the
								' application folder), and only its file name is kept for the copy.
								strFileDestFolderFile = strFolderPath & "\" & FileSpecFileName(strFileSrcFolderFile)
								strErr = FileCopy(Path.Combine(ApplicationPathWithTrailingSlash(), strFileSrcFolderFile), strFileDestFolderFile, True)
								If strErr <> "" Then
									strErr = ""
								End If
							Next drFile
						End If
					End If
				End If
			End If
		Next dr

		If Not swDb Is Nothing Then swDb.Close()

		Return strErr

	End Function
#End Region ' Project Creation
#Region " Project Properties "

	'  10-08-02
	' Objective : Initializes the project member variables
	'  Requires : The project root directory path exists (may be blank), and
	'             all columns exist, with the project name as strProjectName
	'   Revised : 10-08-02 -- Removed prompting; Initializes statics only
	'             10-04-01 -- Created
	Public Sub ProjectPropertiesInitialize(ByVal strProjectName As String)

		' Get and write to blank properties
		gDsGlobals.Project.ProjectName = Left(strProjectName, 25)
		gDsGlobals.Project.ProjectNumber = ""
		gDsGlobals.Project.ProjectOwner = ""
		gDsGlobals.Project.ProjectAddress1 = ""
		gDsGlobals.Project.ProjectAddress2 = ""
		gDsGlobals.Project.ProjectEngineer = ""
		gDsGlobals.Project.ProjectContractor = ""
		gDsGlobals.Project.ProjectArchitect = ""
		gDsGlobals.Project.ProjectCreatedBy = ""
		' Only the date is kept; the time of day is dropped.
		gDsGlobals.Project.ProjectCreatedOn = Now().Date

	End Sub
	'  10-11-02
	' Objective: Converts empty strings to spaces for storing in the database
	'   Returns: " " if the string is empty, otherwise the string
	'   Revised: 10-11-02 -- Created
	Private Function BlankAsSpace(ByVal strPropertyValue As String) As String
		' Empty values are stored as a single space, and SpaceAsBlank reverses this on load. A
		' value that really is one space therefore reads back as empty.
		If strPropertyValue = "" Then
			Return " "
		Else
			Return strPropertyValue
		End If
	End Function
	'   Returns: "" (empty string) if the string is set to " " (space), otherwise the string
	Private Function SpaceAsBlank(ByVal strPropertyValue As String) As String
		If strPropertyValue = " " Then
			Return String.Empty
		Else
			Return strPropertyValue
		End If
	End Function
	Public Function ProjectPropertiesSave(Optional ByVal swCmdProject As SwDbCommand = Nothing) As Boolean

		Dim blnRelease As Boolean
		Dim strSheetPartSQL As String
		If swCmdProject Is Nothing Then
			swCmdProject = gDsGlobals.GetDs2Command("")
			If swCmdProject Is Nothing Then Return False
			blnRelease = True
		End If

		' Delete tblProperties table
		strSheetPartSQL = "DELETE * FROM tblProperties"
		swCmdProject.ExecuteNonQuery(strSheetPartSQL, "")

		' Add new properties
		strSheetPartSQL = "INSERT INTO tblProperties (" _
			& "strName, strNumber, strOwner, strAddr1, strAddr2, strEngineer, strContractor, strArchitect, " _
			& "strCreatedBy, dtCreatedOn" _
			& ") VALUES (" _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectName), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectNumber), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectOwner), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectAddress1), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectAddress2), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectEngineer), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectContractor), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectArchitect), 255, False) _
			& StrSqlParam(BlankAsSpace(gDsGlobals.Project.ProjectCreatedBy), 255, False) _
			& StrSqlParam(gDsGlobals.Project.ProjectCreatedOn.Date, True, True) _
			& ")"
		swCmdProject.ExecuteNonQuery(strSheetPartSQL, "")

		' Mark project as unchanged
		gDsGlobals.Project.IsProjectChanged = False
		If blnRelease Then swCmdProject.CloseConnection()

	End Function
	Public Function ProjectPropertiesLoad(Optional ByVal swCmdProject As SwDbCommand = Nothing) As Boolean

		Dim blnRelease As Boolean
		Dim strSheetPartSQL As String
		Dim drProperties As DataRow
		Dim strErr As String
		If swCmdProject Is Nothing Then
			swCmdProject = gDsGlobals.GetDs2Command("")
			If swCmdProject Is Nothing Then Return False
			blnRelease = True
		End If

		' Retrieve current properties
		strSheetPartSQL = "SELECT * FROM tblProperties"
		drProperties = swCmdProject.ExecuteDataRow(strSheetPartSQL, "Properties", strErr)

		' Get and write to blank properties
		If Not drProperties Is Nothing Then
			gDsGlobals.Project.ProjectName = SpaceAsBlank(GetStringValue(drProperties, "strName", "", ""))
			gDsGlobals.Project.ProjectNumber = SpaceAsBlank(GetStringValue(drProperties, "strNumber", "", ""))
			gDsGlobals.Project.ProjectOwner = SpaceAsBlank(GetStringValue(drProperties, "strOwner", "", ""))
			gDsGlobals.Project.ProjectAddress1 = SpaceAsBlank(GetStringValue(drProperties, "strAddr1", "", ""))
			gDsGlobals.Project.ProjectAddress2 = SpaceAsBlank(GetStringValue(drProperties, "strAddr2", "", ""))
			gDsGlobals.Project.ProjectEngineer = SpaceAsBlank(GetStringValue(drProperties, "strEngineer", "", ""))
			gDsGlobals.Project.ProjectContractor = SpaceAsBlank(GetStringValue(drProperties, "strContractor", "", ""))
			gDsGlobals.Project.ProjectArchitect = SpaceAsBlank(GetStringValue(drProperties, "strArchitect", "", ""))
			gDsGlobals.Project.ProjectCreatedBy = SpaceAsBlank(GetStringValue(drProperties, "strCreatedBy", "", ""))
			gDsGlobals.Project.ProjectCreatedOn = GetDateValue(drProperties, "dtCreatedOn")
			ProjectPropertiesLoad = True

		Else
			ProjectPropertiesLoad = False
		End If
		If blnRelease Then swCmdProject.CloseConnection()

	End Function
	Public Function ProjectPropertiesEdit(Optional ByRef boolFolderTypesHaveChanged As Boolean = False) As Boolean
		Dim fpp As frmProjectProperties
		fpp = New frmProjectProperties
		fpp.ShowDialog()
		' The result is read before Close while the form object is still available. ProjectCreate
		' passes a literal, so there the value is dropped.
		boolFolderTypesHaveChanged = fpp.FolderTypesHaveChanged
		fpp.Close()
		fpp.Dispose()
	End Function
#End Region ' Project Properties
End Module
