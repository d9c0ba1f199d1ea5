' Runs the project explorer's folder tree, its file list, the preview pane and the recent-file
' entries in the File menu. Selecting a folder clears the preview and fills the file list from
' that folder, using the folder type's file-name filter. It also points a FileSystemWatcher at the
' folder, and a timer debounces the watcher's events before the list is refreshed. Selecting a
' file shows its OLE properties and, after a short timer, loads a preview; .vsd files use an
' ActiveX viewer that is created once, on first need. Renaming a tree node or list item moves the
' folder or file on disk, then updates the project database table and the tree or list. Renaming
' the root node renames the whole project folder and its .ds2 file.
Imports System.IO
Imports Aldenor.IO
Imports Aldenor.Types
Imports Aldenor.Office
Imports Aldenor.Windows.Forms

Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm

    ''' <summary>
    ''' Tracks what the form's clipboard holds; only FileCut and FileCopy make the file list offer
    ''' its paste context menu.
    ''' </summary>
    Public Enum ClipboardStatusType
        Empty = 0
        FolderCut = 1
        FolderCopy = 2
        FileCut = 3
        FileCopy = 4
    End Enum

    Public Enum ToolbarButtonTags
        Separator
        ProjectNew
        ProjectOpen
        FileCut
        FileCopy
        FilePaste
        ShowPreview
        ShowAllFiles
        ReportingEngine
    End Enum

    'Private vars for File Watcher

    Public Sub MruPopulateMenu()

        'Put files in V4Globals MRU into Project Explorer's MRU list in the File menu

        Dim oIniFile As SwIniFile = gDsGlobals.Application.IniFile

        Dim intMruCount As Integer, intMruIndex As Integer
        Dim strFileToAdd As String
        Dim intInsertionPoint As Integer
        Dim intDisplayNumber As Integer
        Dim boolOneFileAdded As Boolean
        Dim mnuNewChild As System.Windows.Forms.MenuItem

        ' A missing "mrucount" key reads as 0, which skips the fill loop and leaves the MRU area
        ' empty.
        intMruCount = oIniFile.ReadInteger("misc", "mrucount", 0)
        ' MRU items live between mnuFileMruSeparator and mnuFileMruSeparatorBottom, so inserting
        ' starts just after the top separator.
        intInsertionPoint = mnuFileMruSeparator.Index + 1

        'Clear V2 MRU Before Repopulating it
        For intMruIndex = mnuFileMruSeparatorBottom.Index - 1 To intInsertionPoint Step -1
            ' Removing from the highest index down keeps the remaining indices valid while the
            ' collection shrinks.
            mnuFile.MenuItems.RemoveAt(intMruIndex)
        Next intMruIndex

        For intMruIndex = 1 To intMruCount
            strFileToAdd = MruRetrieveFile(intMruIndex)
            If (strFileToAdd <> "") Then

                ' The accelerator number is the MRU slot, not a running count, so if slot 2 is
                ' empty the menu shows &1 and &3.
                intDisplayNumber = intMruIndex
                mnuNewChild = New MenuItem("&" & intDisplayNumber & " " & SwFile.FileSpecFileName(strFileToAdd), AddressOf mnuFileOpenMRU_Click)
                ' Each insert moves the point down one, so entries keep slot order and the bottom
                ' separator stays below them.
                mnuFile.MenuItems.Add(intInsertionPoint, mnuNewChild)
                intInsertionPoint += 1

                boolOneFileAdded = True
            End If
        Next intMruIndex
        ' The bottom separator is shown here only when at least one file was added; this method
        ' never hides it.
        If boolOneFileAdded Then
            mnuFileMruSeparatorBottom.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Exposes the tree through IProjectExplorerForm so code that only knows the interface can
    ''' reach it.
    ''' </summary>
    Public ReadOnly Property ProjectTreeView() As System.Windows.Forms.TreeView Implements IProjectExplorerForm.ProjectTreeView
        Get
            Return tvProjectTree
        End Get
    End Property

    Private Function tvProjectTree_GetSelectedNode() As ProjectTreeNode
        ' Returns Nothing when no node is selected; every node in this tree is expected to be a
        ' ProjectTreeNode, or the cast throws.
        Return CType(tvProjectTree.SelectedNode, ProjectTreeNode)
    End Function
    Private Sub tvProjectTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvProjectTree.MouseDown
        'Show Folder ContextMenu for Folder that is right-clicked
        'Also select the folder if the actual left click selected a different node
        If e.Button = MouseButtons.Right Then
            Dim node As System.Windows.Forms.TreeNode
            ' A right-click on empty space returns Nothing, so the selection is cleared and no
            ' menu appears.
            node = tvProjectTree.GetNodeAt(e.X, e.Y)
            ' Setting SelectedNode raises AfterSelect, which refills the file list before the
            ' context menu opens.
            tvProjectTree.SelectedNode = node
            If (Not (node Is Nothing)) Then
                mnuContextFolder.Show(tvProjectTree, New Point(e.X, e.Y))
            End If
        End If
    End Sub
    Private Sub tvProjectTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvProjectTree.AfterSelect

        Dim strMatchFileFilter As String
        Dim tn As ProjectTreeNode

        tn = CType(e.Node, ProjectTreeNode)
        ' The filter is looked up from the node's folder type; lvFileList_Populate replaces it
        ' with *.* when View All Files is checked.
        strMatchFileFilter = gDsGlobals.tblFolderTypeTable.GetFileNameFilter(tn.FolderType)

        ' The preview is cleared first so the old file's preview does not stay up for a folder
        ' that no longer lists it.
        PreviewClearPane()
        lvFileList_Populate(tn.FolderActualFullPath, strMatchFileFilter)
        ' The watcher follows the selection, so only the folder shown in the list is watched.
        InitializeFileWatcher(tn.FolderActualFullPath)

    End Sub
    Private Sub tvProjectTree_BeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvProjectTree.BeforeLabelEdit

        ' Folder renaming is blocked whenever SpawnedByAldenorStudo is set.
        e.CancelEdit = gDsGlobals.Application.SpawnedByAldenorStudo

    End Sub
    Private Sub tvProjectTree_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvProjectTree.AfterLabelEdit

        Dim strMsg As String
        Dim strNewDir As String, strOldDir As String, strSubject As String
        Dim strNewPath As String, strOldPath As String
        Dim strNewDs2FileFullPath As String, strOldDs2FileFullPath As String
        Dim tn As ProjectTreeNode
        Dim db As ProjectDb
        Dim strMsgReasonDirNameNotValid As String

        ' Label is Nothing when the user ends the edit without changing the text, so there is
        ' nothing to rename.
        If e.Label Is Nothing Then Exit Sub

        'Make Sure the new name is OK
        strMsgReasonDirNameNotValid = ""
        If Not SwDirectory.DirectoryNameIsValid(e.Label, strMsgReasonDirNameNotValid) Then
            MessageBox.Show("The name '" & e.Label & "' is not a valid directory name.", "Unable to Rename Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        tn = CType(e.Node, ProjectTreeNode)

        strOldPath = tn.FolderActualFullPath
        ' On disk the folder name is the folder type followed by the typed label. For example,
        ' type "AHU" plus label "North" becomes the directory "AHUNorth" beside the old one.
        strSubject = tn.FolderType & e.Label
        strNewPath = SwFile.FileSpecPath(strOldPath, True) & strSubject
        ' A clash with an existing sibling is refused before anything on disk is touched.
        If Directory.Exists(strNewPath) Then
            MessageBox.Show("There is already a folder named '" & strSubject & "'.", "Unable to Rename Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        End If

        ' Only the root node has no parent; renaming it renames the project itself (the .ds2 file
        ' and the project folder), not a subfolder.
        If (e.Node.Parent) Is Nothing Then

            If MessageBox.Show("Are you sure you want to rename the Project and its Folder to '" & e.Label & "'?", "Designer Suite 2005", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then
                e.CancelEdit = True
                Exit Sub
            End If

            'Rename DS2 File
            strOldDs2FileFullPath = gDsGlobals.Project.Ds2FileFullPath
            ' The .ds2 file is renamed in place first, to the typed label with no folder-type
            ' prefix.
            strNewDs2FileFullPath = SwFile.FileSpecPath(strOldDs2FileFullPath, True) & e.Label & ".ds2"
            strMsg = SwFile.FileRename(strOldDs2FileFullPath, strNewDs2FileFullPath, False)

            If strMsg <> "" Then
                ' If the .ds2 rename failed, nothing else has changed, so the code jumps straight
                ' to the error message.
                GoTo RenameNonSubFolderXIT
            End If

            'NOTE: THE following code will only be called if the node received was the root node!
            'Rename btrieve directory
            strOldDir = gDsGlobals.Project.ProjectRootPath
            ' The new project folder is a sibling of the old one, named by the label alone.
            strNewDir = SwFile.FileSpecGetParent(strOldDir, 1, True) & e.Label
            ' The current directory is moved up to the parent first, because Windows will not move
            ' a directory that is the process's current directory.
            Directory.SetCurrentDirectory(SwFile.FileSpecGetParent(strOldDir, 1, False))
            ' If the move fails, the .ds2 file gets its old name back and the current directory
            ' returns to the project folder before the message is shown.
            strMsg = SwDirectory.DirectoryMove(strOldDir, strNewDir)
            If (strMsg) <> "" Then
                SwFile.FileRename(strNewDs2FileFullPath, strOldDs2FileFullPath, False)
                Directory.SetCurrentDirectory(strOldDir)
                GoTo RenameNonSubFolderXIT
            End If

            ' After the move the renamed .ds2 file sits inside the new folder, so its full path is
            ' rebuilt from the new directory.
            strNewDs2FileFullPath = Path.Combine(strNewDir, SwFile.FileSpecFileName(strNewDs2FileFullPath))

            ' The project's stored .ds2 path, the window title and the MRU list all switch to the
            ' new location. The root node's typed label is left in place, since CancelEdit stays
            ' False on success.
            gDsGlobals.Project.Ds2FileFullPath = strNewDs2FileFullPath
            tn.FolderActualName = e.Label
            Directory.SetCurrentDirectory(strNewDir)
            Me.Text = "Designer Suite 2005 - " & SwFile.FileSpecFilePrefix(strNewDs2FileFullPath)
            MruAddFile(strNewDs2FileFullPath)
            MruPopulateMenu()

' Both failure paths of the root rename meet here; strMsg holds the reason, and CancelEdit puts
' the old label back.
RenameNonSubFolderXIT:
            If (strMsg <> "") Then
                MessageBox.Show(strMsg, "Unable to Rename Project", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.CancelEdit = True
            End If

        Else
            ' A subfolder rename is a directory move within the same parent, to the prefixed name
            ' in strNewPath.
            strMsg = SwDirectory.DirectoryMove(strOldPath, strNewPath)

            If (strMsg <> "") Then
                MessageBox.Show(strMsg, "Unable to Rename Folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.CancelEdit = True
                Exit Sub
            End If

            ' UPDATING THE PROJECT INFO

            'Update the project database
            db = New ProjectDb(gDsGlobals)
            ' Paths stored in the project database's file table that sit under the old folder are
            ' rewritten to the new one, relative to the project root.
            db.RenameFolderInVsdFileTable(strOldPath, strNewPath, gDsGlobals.Project.ProjectRootPath)

            'Update the tree
            tn.FolderActualName = strSubject
            ' The parent's children have to be resorted under the new name, but that runs later
            ' from timerProjectTree rather than inside this event.
            mtnFolderToResort = tn.ParentProjectTreeNode
            timerProjectTree.Start()

            ' The edit is cancelled even on success so the control does not apply the raw typed
            ' label. The node's name was already set to the prefixed name through
            ' FolderActualName.
            e.CancelEdit = True
        End If
    End Sub
    Private Sub timerProjectTree_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerProjectTree.Tick

        ' What this timer does is allow the tnProject.ResortChildrenOnFolderActualName method
        ' to be called out of the tvProjectTree_AfterLabelEdit event
        ' NOTE: this will only occur when label changes of the user do not cause an exception to occur
        timerProjectTree.Enabled = False

        ' mtnFolderToResort was set by the subfolder branch of tvProjectTree_AfterLabelEdit just
        ' before the timer started; the timer disables itself first so this runs once per rename.
        mtnFolderToResort.ResortChildrenOnFolderActualName()

    End Sub

    Private Sub tvProjectTree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProjectTree.GotFocus

        ' Clipboard menu and button state is re-evaluated on each focus change between the tree
        ' and the file list.
        ClipboardUpdateMenusAndButtons()

    End Sub
    Private Sub tvProjectTree_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tvProjectTree.LostFocus

        ClipboardUpdateMenusAndButtons()

    End Sub

#Region "File Listbox Code"

    Private Function lvFileList_GetSelectedFileFullPath() As String
        Try
            ' Any failure, such as no selected folder or no selected file (index 0 out of range),
            ' yields an empty string instead of an exception.
            Return CType(tvProjectTree.SelectedNode, ProjectTreeNode).FolderActualFullPath & "\" & lvFileList.SelectedItems(0).Text
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    Private Sub lvFileList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFileList.SelectedIndexChanged

        Dim strFile As String
        Dim tnSelectedNode As ProjectTreeNode

        If lvFileList.SelectedItems.Count > 0 Then
            ' The file context menu is attached only while a file is selected, so right-clicking
            ' the list without a selection offers paste or nothing.
            lvFileList.ContextMenu = Me.mnuContextFile
            ' Retrieve file to be viewed

            tnSelectedNode = Me.tvProjectTree_GetSelectedNode
            If tnSelectedNode Is Nothing Then Exit Sub

            strFile = tnSelectedNode.FolderActualFullPath & "\" & lvFileList.SelectedItems.Item(0).Text

            ' Properties are shown at once, while the slower preview is deferred to timerPreview
            ' so this event returns first.
            lvFileList_ShowFileProperties(strFile)

            ' Only the latest selection is remembered, so quick changes within 50 ms restart the
            ' timer and preview just the last file.
            mstrPreviewFileToShow = strFile
            timerPreview.Interval = 50
            timerPreview.Start()

        Else
            lvFileList.ContextMenu = Nothing

            ' With no file selected, a cut or copied file can be pasted into the selected folder,
            ' so the paste-only menu is offered.
            If (ClipboardStatus = ClipboardStatusType.FileCopy OrElse ClipboardStatus = ClipboardStatusType.FileCut) AndAlso Not tvProjectTree_GetSelectedNode() Is Nothing Then
                lvFileList.ContextMenu = Me.mnuContextFilePaste
            Else
                lvFileList.ContextMenu = Nothing
            End If
        End If

        ClipboardUpdateMenusAndButtons()

    End Sub
    Private Sub timerPreview_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerPreview.Tick

        ' What this timer does is allow the preview
        ' to be loaded out of the lvFileList_SelectedIndexChanged event

        timerPreview.Stop()

        ' The timer stops itself first, so a preview is loaded once per selection change.
        PreviewLoadFile(mstrPreviewFileToShow)

    End Sub
    ''' <summary>
    ''' Rebuilds the list for the selected folder, then runs the selection handler with Nothing
    ''' arguments so menus and properties match the new, empty selection.
    ''' </summary>
    Private Sub lvFileList_Refresh()
        Dim strFilter As String
        Dim tn As ProjectTreeNode

        tn = tvProjectTree_GetSelectedNode()
        If tn Is Nothing Then Exit Sub

        If mnuViewAllFiles.Checked Then
            ' View All Files overrides the folder type's filter.
            strFilter = "*.*"
        Else
            strFilter = gDsGlobals.tblFolderTypeTable.GetFileNameFilter(tn.FolderType)
        End If

        lvFileList_Populate(tn.FolderActualFullPath, strFilter)
        lvFileList_SelectedIndexChanged(Nothing, Nothing)

    End Sub

    Private Sub lvFileList_Populate(ByVal strFullPath As String, ByVal strFileNameFilter As String)

        Dim strExtendedInfo As String
        Dim outer As String
        Dim exclude() As String
        Dim SystemFiles() As String

        ' The properties pane, the list and the count are reset before reading, so an unreadable
        ' folder shows an empty list with "0 Files".
        rtfFileProperties.Rtf = String.Empty  'NOTE: This is a hack to clear the control (since .clear causes an asterisk to disapper from the AC Property Pages)
        lvFileList.Items.Clear()
        sbFileList.Panels(0).Text = "0 Files"

        If mnuViewAllFiles.Checked Then
            strFileNameFilter = "*.*"
        End If

        ' The comparison ignores case, so a path that differs from the project root only in letter
        ' case still counts as the root.
        If strFullPath.ToLower = gDsGlobals.Project.ProjectRootPath.ToLower Then
            'NOTE: Project Root should NOT Display LDB or MDB files!!!
            exclude = New String(2) {"DS2", "LDB", "MDB"}
        Else
            exclude = New String(1) {"DS2", "LDB"}
        End If

        ' A Nothing result is treated like an empty folder, as the else branch shows.
        SystemFiles = SwDirectory.DirectoryGetFiles(strFullPath & "\", strFileNameFilter)

        If Not SystemFiles Is Nothing Then

            For Each outer In SystemFiles
                If Not SwString.StrStringInSet(SwFile.FileSpecFileExt(outer), exclude, True) Then
                    ' Names starting with "_~" are skipped here and also ignored by the file
                    ' watcher handlers, so these files neither show up nor trigger refreshes.
                    If SwFile.FileSpecFileName(outer).StartsWith("_~") Then Continue For

                    strExtendedInfo = lvFileList_GetExtendedInfo(outer)

                    ' The columns are name, size in KB, last write time and the description from
                    ' lvFileList_GetExtendedInfo. lvFileList_ColumnClick sorts the first three as
                    ' string, file size and date.
                    lvFileList.Items.Add(New ListViewItem(New String() _
                        {SwFile.FileSpecFileName(outer), _
                        SwString.StrFormatByteCountKB(SwFile.FileSize(outer)) & " KB", _
                        SwDate.Format(File.GetLastWriteTime(outer), "m/d/yyyy h:mm ampm"), _
                        strExtendedInfo}, Me.mFileServerImageList.GetTheFileIconIndex(outer)))
                    Debug.WriteLine(outer)
                End If
            Next

            ' The count reflects only files that passed the exclusions, not everything the
            ' directory call returned.
            sbFileList.Panels(0).Text = SwString.StrPlural("File", lvFileList.Items.Count, "s")
        Else
            sbFileList.Panels(0).Text = "0 Files"
        End If
        lvFileList.Refresh()
    End Sub
    ''' <summary>
    ''' Builds the fourth column's text from the file extension, compared without regard to case.
    ''' </summary>
    Private Function lvFileList_GetExtendedInfo(ByVal strFileName As String) As String

        Dim strExt As String
        Dim strExtendedInfo As String

        strExt = SwFile.FileSpecFileExt(strFileName)

        Select Case strExt.ToLower
            Case "xls"
                ' Spreadsheets may carry their own description in the custom OLE property
                ' DsDocumentDescription; a blank value falls back to the generic label.
                strExtendedInfo = SwOleFileProperties.GetCustomPropertyValueString(strFileName, "DsDocumentDescription")
                If strExtendedInfo <> "" Then
                    Return strExtendedInfo
                Else
                    Return "Excel Spreadsheet"
                End If
            Case "vsd"
                Return "Visio Drawing"
            Case "doc"
                Return "Word Document"
            Case "txt"
                Return "Text File"
            Case "mdb"
                Return "Access Database"
            Case "wtp"
                Return "WorkPlace Tech Project"
            Case Else
                ' Unknown types get a label built from the extension; "report.pdf", for example,
                ' shows ".PDF File".
                Return "." & strExt.ToUpper & " File"
        End Select

    End Function
    ''' <summary>
    ''' Created on first need by lvFileList_ShowFileProperties and then reused for every later file
    ''' instead of a new form each time.
    ''' </summary>
    Private mvarDSSystemProperties As frmDsSystemProperties
    Private Sub lvFileList_ShowFileProperties(ByVal strFileName As String)

        Dim ex As Exception
        Dim boolFileHasProps As Boolean

        ' Files without OLE property sets just get an empty properties pane.
        boolFileHasProps = SwOleFileProperties.HasOleFileProperties(strFileName)

        If Not boolFileHasProps Then
            rtfFileProperties.Rtf = String.Empty
        Else
            If mvarDSSystemProperties Is Nothing Then
                mvarDSSystemProperties = New frmDsSystemProperties
            End If
            ' The shared form is re-initialized for every file before its RTF is read, so it
            ' always describes the current file.
            mvarDSSystemProperties.Initialize(gDsGlobals, strFileName, 1)

            Try
                ' A failure while building the RTF is swallowed, leaving the pane with whatever it
                ' held before.
                rtfFileProperties.Rtf = mvarDSSystemProperties.GetPropertiesForRtfDisplay
            Catch ex
            End Try

        End If
    End Sub

    Private Sub lvFileList_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvFileList.ColumnClick

        'Sort the ListView ItemCollection' by the clicked column type when calling Listview.Sort

        Dim boolDescending As Boolean
        Dim sinatraFieldDataType As Aldenor.Windows.Forms.SwListViewItemComparer.ListViewItemDataTypes

        ' Determine whether the list is already sorted according to this column
        If e.Column = lvFileList_LastColumnClicked Then
            boolDescending = True
        End If

        ' These three columns match the name, size and date text written by lvFileList_Populate.
        Select Case e.Column
            Case 0
                sinatraFieldDataType = SwListViewItemComparer.ListViewItemDataTypes.String
            Case 1
                sinatraFieldDataType = SwListViewItemComparer.ListViewItemDataTypes.FileSize
            Case 2
                sinatraFieldDataType = SwListViewItemComparer.ListViewItemDataTypes.Date
        End Select

        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lvFileList.ListViewItemSorter = _
            New SwListViewItemComparer(e.Column, sinatraFieldDataType, boolDescending)

        ' After a descending sort, lvFileList_LastColumnClicked is set to -1 so no column matches,
        ' and the next click on any column sorts ascending.
        If boolDescending Then
            'sorted in desc order last - next time sort in ascending order
            lvFileList_LastColumnClicked = -1
        Else
            'Sorted in ascending order last - next time sort desc order
            lvFileList_LastColumnClicked = e.Column
        End If


    End Sub

    Private Sub lvFileList_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles lvFileList.AfterLabelEdit

        Dim strMsg As String
        Dim strNewFName As String, strOldFName As String
        Dim strFolderFullPath As String
        Dim db As ProjectDb
        Dim MDBFName As String

        If e.Label Is Nothing Then Exit Sub

        ' e.Item is the index of the edited row, so its text is still the old file name at this
        ' point.
        strOldFName = lvFileList.Items(e.Item).Text
        strNewFName = e.Label

        strFolderFullPath = tvProjectTree_GetSelectedNode.FolderActualFullPath

        ' The rename stays inside the selected folder; a failure message cancels the edit so the
        ' list keeps the old name.
        strMsg = SwFile.FileRename(strFolderFullPath & "\" & strOldFName, strFolderFullPath & "\" & strNewFName, False)

        If strMsg <> "" Then
            MessageBox.Show(strMsg, "Unable to Rename File", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.CancelEdit = True
            Exit Sub
        Else
            'Rename MDB file to match
            If SwFile.FileSpecFileExt(strOldFName).ToLower = "vsd" Then
                ' A drawing's same-named .mdb companion is renamed along with it; for example,
                ' "Plant.vsd" to "Boiler.vsd" also moves "Plant.mdb" to "Boiler.mdb" when it
                ' exists.
                MDBFName = SwFile.FileSpecWithoutExt(strOldFName) & ".mdb"
                If SwFile.FileExists(strFolderFullPath & "\" & MDBFName) Then
                    SwFile.FileRename(strFolderFullPath & "\" & MDBFName, strFolderFullPath & "\" & SwFile.FileSpecWithoutExt(strNewFName) & ".mdb", False)
                End If
            End If
            ' The edit is cancelled because lvFileList_Refresh rebuilds the list from disk and
            ' shows the new name anyway.
            e.CancelEdit = True
            db = New ProjectDb(gDsGlobals)
            ' The project database's file table is updated with the old and new full paths,
            ' relative to the project root.
            db.RenameFileInVsdFileTable(strFolderFullPath & "\" & strOldFName, strFolderFullPath & "\" & strNewFName, gDsGlobals.Project.ProjectRootPath)
            lvFileList_Refresh()
        End If
    End Sub
    Private Sub lvFileList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFileList.DoubleClick

        ' NOTE: 
        ' A double click on the file list opens the selected file
        ' if the Open menu item is enabled

        If mnuFileListOpen.Enabled Then mnuFileListOpen_Click(sender, e)

    End Sub
    Private Sub lvFileList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvFileList.KeyDown

        If e.KeyCode = Keys.Delete Then
            ' The Delete key goes through the same handler as the Delete menu item.
            mnuFileListDelete_Click(sender, e)
        End If

    End Sub

    Private Sub lvFileList_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFileList.GotFocus

        ClipboardUpdateMenusAndButtons()

        If lvFileList.SelectedItems.Count > 0 Then
            lvFileList.ContextMenu = Me.mnuContextFile
        ElseIf (ClipboardStatus = ClipboardStatusType.FileCopy OrElse ClipboardStatus = ClipboardStatusType.FileCut) AndAlso Not tvProjectTree_GetSelectedNode() Is Nothing AndAlso tvProjectTree_GetSelectedNode.FolderActualFullPath <> SwFile.FileSpecNoTrailingSlash(SwFile.FileSpecPath(ClipboardFile, True)) Then
            lvFileList.ContextMenu = Me.mnuContextFilePaste
        Else
            lvFileList.ContextMenu = Nothing
        End If

    End Sub
    Private Sub lvFileList_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFileList.LostFocus
        ' While the form is being disposed, the menus may already be gone, so the update is
        ' skipped.
        If Me.Disposing Then Exit Sub
        ClipboardUpdateMenusAndButtons()

    End Sub

#End Region

#Region "File Watcher Section"
    'The File Watcher watches the currently selected directory
    'and calls lvFileList_Populate if change occurs in file names
    'The Timer is used to avoid updating the listview too many
    'times when there are multiple events fired....

    Private Property FileWatcher() As System.IO.FileSystemWatcher
        Get
            Return mvarFileWatcher
        End Get
        Set(ByVal Value As System.IO.FileSystemWatcher)
            mvarFileWatcher = Value
        End Set
    End Property
    ''' <summary>
    ''' Any previous watcher is torn down first, so only one folder is watched. A folder that does
    ''' not exist ends up with no watcher at all.
    ''' </summary>
    Private Sub InitializeFileWatcher(ByVal strFolderName As String)

        CloseFileWatcher()
        If SwDirectory.DirectoryExists(strFolderName) Then
            If Not FileWatcher Is Nothing Then
                FileWatcher.EnableRaisingEvents = True
            Else

                'Start Watching the new directory
                FileWatcher = New System.IO.FileSystemWatcher
                ' The watched path uses the platform's separator character.
                FileWatcher.Path = strFolderName.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
                ' Changes to write time, access time, file names and attributes raise events, so a
                ' single save can fire several of them, which the timer below coalesces.
                FileWatcher.NotifyFilter = _
                    System.IO.NotifyFilters.LastWrite Or _
                    System.IO.NotifyFilters.LastAccess Or _
                    System.IO.NotifyFilters.FileName Or _
                    System.IO.NotifyFilters.Attributes

                'Add event handlers.
                AddHandler FileWatcher.Created, AddressOf FileWatcher_EventHandler
                AddHandler FileWatcher.Changed, AddressOf FileWatcher_EventHandler
                AddHandler FileWatcher.Deleted, AddressOf FileWatcher_EventHandler
                AddHandler FileWatcher.Renamed, AddressOf FileWatcher_EventHandlerRenamed

                'Call the event handlers in the context of the main thread
                FileWatcher.SynchronizingObject = Me

                ' Begin watching.
                FileWatcher.EnableRaisingEvents = True

                ' Create and configure FSW timer that watches for changes in FSW.
                mvarFswTimer = New System.Windows.Forms.Timer
                ' Every 750 ms the timer checks whether events are still arriving; the list is
                ' refreshed only after a tick with no new events.
                mvarFswTimer.Interval = 750
                mvarFswTimer.Enabled = False

                'Set event handlers for timer
                AddHandler mvarFswTimer.Tick, AddressOf FswTimer_Tick
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works with FileWatcherEventOccured as a debounce. For events at 0 ms and 300 ms, the first
    ''' starts the timer and the second sets the flag; the tick at 750 ms clears the flag, and the
    ''' quiet tick at 1500 ms refreshes once.
    ''' </summary>
    Private Sub FswTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        'This timer is used by the FileWatcher FSW to deterine when activity
        'in FSW has ceased so that the data can be refreshed in
        'the ListView lvFileList

        If mvarFswEventOccured Then
            'Go a while longer while the File Watcher raised events
            mvarFswEventOccured = False
            mvarFswTimer.Enabled = True
        Else
            'activity seems to have ceased, tick one last time, then
            'call Populate if we're done
            If mvarFswTimer.Enabled Then

                'reset the timer
                mvarFswTimer.Enabled = False
                mvarFswTimer.[Stop]()

                'Tell lvFileList to update the directory contents
                lvFileList_Refresh()
            End If
        End If
    End Sub

    Private Sub FileWatcher_EventHandler(ByVal sender As Object, ByVal e As System.IO.FileSystemEventArgs)
        ' NOTE: ASSUMES THAT IF THE FILE NAME IS "_~###Ign##_.~#" THAT WE CAN IGNORE THIS TEMP AUTOSAVE FILE CHANGE
        If e.Name.StartsWith("_~") Then
            Exit Sub
        End If
        FileWatcherEventOccured()
    End Sub
    Private Sub FileWatcher_EventHandlerRenamed(ByVal sender As Object, ByVal e As System.IO.RenamedEventArgs)
        ' NOTE: ASSUMES THAT IF THE FILE NAME OF THE NEW FILE IS "_~###Ign##_.~#" THAT WE CAN IGNORE THIS TEMP AUTOSAVE FILE CHANGE
        If e.Name.StartsWith("_~") Then
            Exit Sub
        End If
        FileWatcherEventOccured()
    End Sub
    ''' <summary>
    ''' The first event starts the timer; later events while it runs only set the flag, which keeps
    ''' the timer going for another interval.
    ''' </summary>
    Private Sub FileWatcherEventOccured()
        If mvarFswTimer.Enabled Then
            mvarFswEventOccured = True
        Else
            mvarFswTimer.Enabled = True
        End If
    End Sub
    Private Sub CloseFileWatcher()

        ' Handlers are detached and events switched off before the reference is dropped, so the
        ' old watcher cannot reach this form's handlers.
        If Not FileWatcher Is Nothing Then
            ' Remove watch/event handler.
            RemoveHandler FileWatcher.Created, AddressOf FileWatcher_EventHandler
            RemoveHandler FileWatcher.Changed, AddressOf FileWatcher_EventHandler
            RemoveHandler FileWatcher.Deleted, AddressOf FileWatcher_EventHandler
            RemoveHandler FileWatcher.Renamed, AddressOf FileWatcher_EventHandlerRenamed
            FileWatcher.EnableRaisingEvents = False
            FileWatcher = Nothing
        End If

        ' The debounce timer is stopped too, so a refresh still pending for the old folder does
        ' not fire after the folder changes.
        If Not (mvarFswTimer Is Nothing) Then
            mvarFswTimer.Enabled = False
            mvarFswTimer.Stop()
        End If


    End Sub

#End Region

#Region "Preview Window"

    Public Function PreviewLoadVisioViewer() As Boolean

        ' Static locals keep their values between calls, so the viewer is created at most once per
        ' form class.
        Static boolVisioViewerInitialized As Boolean
        Static boolVisioViewerLibraryNotAvailable As Boolean
        Dim ex As Exception

        ' Once creating the viewer has failed, later calls return False straight away without
        ' trying again.
        If boolVisioViewerLibraryNotAvailable Then Return False

        If Not boolVisioViewerInitialized Then

            ' Initialize Visio Viewer
            Try

                Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProjectExplorer))
                ' The ActiveX viewer is built at run time rather than in the designer, so a
                ' machine without the viewer library only loses the preview.
                Me.msVisioViewer = New AxVisioViewer.AxViewer()

                '
                'msVisioViewer
                '
                CType(Me.msVisioViewer, System.ComponentModel.ISupportInitialize).BeginInit()
                Me.panPreview.Controls.Add(Me.msVisioViewer)

                Me.msVisioViewer.ContainingControl = Me
                Me.msVisioViewer.Dock = System.Windows.Forms.DockStyle.Fill
                Me.msVisioViewer.Enabled = True
                Me.msVisioViewer.Location = New System.Drawing.Point(0, 0)
                Me.msVisioViewer.Name = "msVisioViewer"
                Me.msVisioViewer.Size = New System.Drawing.Size(280, 219)
                Me.msVisioViewer.TabIndex = 0
                ' The viewer starts hidden; PreviewLoadFile shows it after a file has loaded.
                Me.msVisioViewer.Visible = False
                CType(Me.msVisioViewer, System.ComponentModel.ISupportInitialize).EndInit()

                msVisioViewer.ContextMenuEnabled = False
                msVisioViewer.GridVisible = True
                msVisioViewer.HighQualityRender = False

                'Hide the Open in Visio button
                msVisioViewer.ToolbarButtons = msVisioViewer.ToolbarButtons.Replace(",Sep,OpenInVisio", ",Sep,PrevPage,NextPage")
                boolVisioViewerInitialized = True

            Catch ex

                ' Any exception while creating the control marks the library as unavailable for
                ' the rest of the session.
                boolVisioViewerLibraryNotAvailable = True

            End Try

        End If

        If boolVisioViewerLibraryNotAvailable Then
            Return False
        Else
            Return True
        End If

    End Function
    Public Function PreviewLoadFile(ByVal strFileFullPath As String) As String

        Dim ex As Exception
        Dim strFileExt As String

        ' An empty path, as set by PreviewClearPane, loads nothing.
        If strFileFullPath = "" Then
            Return String.Empty
        Else
            If Not mnuViewFilePreview.Checked Then
                ' With preview switched off, the path is still remembered so PreviewShowHidePane
                ' can load it when preview is turned back on.
                mstrPreviewFileFullPath = strFileFullPath
                Return String.Empty
            End If

            strFileExt = SwFile.FileSpecFileExt(strFileFullPath).ToUpper

            Select Case strFileExt
                Case "VSD"
                    Me.Cursor = Cursors.WaitCursor
                    lblPreviewNotAvailable.Visible = False
                    If PreviewLoadVisioViewer() Then
                        msVisioViewer.Visible = False
                        ' A drawing already loaded in the viewer is not reloaded, so reselecting
                        ' the same file costs nothing.
                        If msVisioViewer.SRC <> strFileFullPath Then
                            ' if the VISIO preview is too big I make a note that it's loaded to save
                            ' future delays and set this flag to show it loaded before I load it so the
                            ' user won't abort the population of the preview window.
                            lblPreviewLoading.Dock = DockStyle.Fill
                            lblPreviewLoading.Visible = True
                            sbpPreview.Panels.Item(0).Text = "Loading Preview..."
                            ' DoEvents lets the loading label and status text paint before the
                            ' blocking load starts.
                            Application.DoEvents()
                            Try
                                msVisioViewer.SRC = strFileFullPath
                            Catch ex
                                sbpPreview.Panels.Item(0).Text = "Error Loading Preview: " & ex.Message
                                Me.Cursor = Cursors.Default
                                lblPreviewLoading.Visible = False
                                Application.DoEvents()
                                ' Exit Select skips the status reset after the Select, so the
                                ' error text stays in the status bar.
                                Exit Select
                            End Try
                            lblPreviewLoading.Visible = False
                        End If
                        msVisioViewer.Visible = True
                        msVisioViewer.Zoom = -1

                    Else
                        ' Without the viewer library, a panel asking for the viewer fills the
                        ' preview area instead.
                        panPreviewNeedViewer.Dock = DockStyle.Fill
                        panPreviewNeedViewer.Visible = True
                        'NOTE: Display a screen telling them to get VISIO
                    End If

                    Me.Cursor = Cursors.Default
                    sbpPreview.Panels.Item(0).Text = ""
                    Application.DoEvents()

                Case Else

                    ' The viewer exists only after a .vsd preview, so it is guarded before being
                    ' hidden.
                    If Not msVisioViewer Is Nothing Then
                        msVisioViewer.Visible = False
                        panPreviewNeedViewer.Visible = False
                    End If

                    lblPreviewNotAvailable.Dock = DockStyle.Fill
                    lblPreviewNotAvailable.Visible = True

            End Select

            ' The path is recorded even when the preview could not be shown, so a later show or
            ' hide pass uses this file.
            mstrPreviewFileFullPath = strFileFullPath

        End If
    End Function
    Public Sub PreviewClearPane()
        PreviewHidePane()
        ' Forgetting the path means a later PreviewShowHidePane(True) loads nothing until another
        ' file is selected.
        mstrPreviewFileFullPath = String.Empty
    End Sub
    ''' <summary>
    ''' Only hides the preview controls; the remembered path is kept so the same file can be shown
    ''' again.
    ''' </summary>
    Public Sub PreviewHidePane()
        If Not msVisioViewer Is Nothing Then msVisioViewer.Visible = False
        lblPreviewNotAvailable.Visible = False
        panPreviewNeedViewer.Visible = False
    End Sub
    Public Sub PreviewShowHidePane(ByVal boolVisible As Boolean)
        If Not boolVisible Then
            PreviewHidePane()
        Else
            ' Showing the pane reloads the remembered file, which also applies the preview-enabled
            ' check in PreviewLoadFile.
            PreviewLoadFile(mstrPreviewFileFullPath)
        End If
    End Sub

    Private Sub lblPreviewViewerInformation_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblPreviewViewerInformation.LinkClicked
        Dim frmInfo As New frmVisioViewerInfo()
        ' The info dialog is modal and is disposed as soon as it closes.
        frmInfo.ShowDialog()
        frmInfo.Dispose()
    End Sub
#End Region

End Class
