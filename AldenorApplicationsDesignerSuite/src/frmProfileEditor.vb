' Edits a profile database, which holds a tree of folders and a folder type table. Each folder has
' a two-character folder type code and a list of files to add, and the folder type table supplies
' codes and images. The File menu handlers first call CloseProfile. They then copy or pick an .mdb
' file and call LoadProfileDatabase to build FolderTypeTable and the type list. Only after that do
' they build the tree, because every ProfileEditorTreeNode is constructed with that table. Setting
' IsProfileOpen decides which controls are usable, tree editing goes through SwTreeViewWrapper
' events, and SaveProfileTree rewrites ProfileFolders and ProfileFiles from the tree when the user
' chooses to save on close.
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types
Imports Aldenor.Windows.Forms
Imports Aldenor.Applications.DesignerSuite.DsFolderTypeTable

#Region ".                                        Form Declarations"
Partial Public Class frmProfileEditor
    Inherits System.Windows.Forms.Form

    'Public event declarations

    'Private enum declarations

#Region "Private"

#Region ".                                    Object Declarations"
    'Constants

    'Private Constants

    'Structures

    'Private Structures

    'Member variables
    Private WithEvents mvarTreeViewWrapper As SwTreeViewWrapper
    ''' <summary>
    ''' Set to True by every toolbar click and every context menu popup; btnCancel_Click reads it to
    ''' decide whether to ask before closing.
    ''' </summary>
    Private mvarDirty As Boolean

    ' Custom Cursors
    Private mcurClosedFolderCursor As System.Windows.Forms.Cursor
    ''' <summary>
    ''' Built from embedded resources by LoadCursors; of the three, only the closed folder cursor is
    ''' handed to the wrapper, in the ItemDrag handler.
    ''' </summary>
    Private mcurVisioFileCursor As System.Windows.Forms.Cursor
    Private mcurExcelFileCursor As System.Windows.Forms.Cursor

    ' The database connection to the profile being edited
    Private mvarSwConnProfile As SwDbConnection

    ' The collection of information on the cabinet types
    Private mvarFolderTypeTable As DsFolderTypeTable

    ' Keeps track of whether or not a profile is open
    Private mvarIsProfileOpen As Boolean

    ' Use to ignore TreeViewCtrlWrapper's AfterItemSelect events as when
    ' we reselect a node after a move, we don't want to reload all the info
    Private mvarTreeViewIgnoreItemSelect As Boolean

#End Region

#Region ".                                     Object Constructors"
    ''' <summary>
    ''' Only builds the designer controls; the tree wrapper, toolbar, image list settings and INI
    ''' values are set up later in the Load handler.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
#End Region

#Region ".                                     Object Destructors"

#End Region

#Region ".                               Object Property Get/Set Methods"
    ''' <summary>
    ''' Replaced by LoadProfileDatabase on every load; SaveProfileTree and
    ''' LoadProfileTreeFromProfile open and close it around their queries, and the folder types
    ''' handler reloads from its FileName.
    ''' </summary>
    Public Property SwConnProfile() As SwDbConnection
        Get
            SwConnProfile = mvarSwConnProfile
        End Get
        Set(ByVal Value As SwDbConnection)
            mvarSwConnProfile = Value
        End Set
    End Property
    ''' <summary>
    ''' Must be set before any tree node is created, since CreateNewTree, AddTreeNode and both tree
    ''' loaders pass it to each ProfileEditorTreeNode they build.
    ''' </summary>
    Public Property FolderTypeTable() As DsFolderTypeTable
        Get
            FolderTypeTable = mvarFolderTypeTable
        End Get
        Set(ByVal Value As DsFolderTypeTable)
            mvarFolderTypeTable = Value
        End Set
    End Property
    Public Property IsProfileOpen() As Boolean
        Get
            IsProfileOpen = mvarIsProfileOpen
        End Get
        Set(ByVal Value As Boolean)
            mvarIsProfileOpen = Value

            ' The setter, not the field, enables or clears the UI, so callers change the property
            ' rather than mvarIsProfileOpen; setting False empties the tree and both lists.
            UpdateControlsForProfileOpenOrClose()
        End Set
    End Property
    Public Property TreeViewWrapper() As SwTreeViewWrapper
        Get
            TreeViewWrapper = mvarTreeViewWrapper
        End Get
        Set(ByVal Value As SwTreeViewWrapper)
            mvarTreeViewWrapper = Value
        End Set
    End Property
    ''' <summary>
    ''' Assumes the tree holds at least one node; Nodes(0) throws on an empty collection, so use it
    ''' only after CreateNewTree.
    ''' </summary>
    Private Function TreeViewRoot() As ProfileEditorTreeNode
        Return CType(TreeView1.Nodes(0), ProfileEditorTreeNode)
    End Function
    ''' <summary>
    ''' Returns Nothing when no node is selected; callers check for that before using the result.
    ''' </summary>
    Private Function TreeViewSelectedNode() As ProfileEditorTreeNode
        Return CType(TreeView1.SelectedNode, ProfileEditorTreeNode)
    End Function
    ''' <summary>
    ''' Checked at the top of the AfterItemSelect handler; while True, selection changes leave the
    ''' folder type and file lists as they are.
    ''' </summary>
    Public Property TreeViewIgnoreItemSelect() As Boolean
        Get
            TreeViewIgnoreItemSelect = mvarTreeViewIgnoreItemSelect
        End Get
        Set(ByVal Value As Boolean)
            mvarTreeViewIgnoreItemSelect = Value
        End Set
    End Property
    Public Overridable Property Dirty() As Boolean
        Get
            Dirty = mvarDirty
        End Get
        Set(ByVal Value As Boolean)
            mvarDirty = Value
        End Set
    End Property

#End Region

#Region ".                                   Private Event Handling"
#Region ".                                   Events Member Variables"

#End Region

#Region ".                                   Events Constructor Method"

#End Region

#Region ".                                    Base Class Event Handlers"

#End Region
#Region ".                                   Class Event Handlers"

#Region ".                                     Private Event Handlers"

#End Region

#Region ".                               Application Event Handlers"
    ''' <summary>
    ''' Restores the window settings and the splitter position from the INI file's Dialogs section,
    ''' keyed by the dialog name plus SplitPosition, falling back to the designer's position when no
    ''' entry exists; the Closing handler writes the same key back.
    ''' </summary>
    Private Sub frmProfileEditor_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strDialog As String, intSplitPosition As Integer

        strDialog = gDsGlobals.LoadDialogParametersFromIni(Me)
        Splitter1.SplitPosition = gDsGlobals.Application.IniFile.ReadInteger("Dialogs", strDialog & "SplitPosition", Splitter1.SplitPosition)

        TreeView1.ImageList = imlProfile
        ' Red pixels in the profile bitmaps are drawn as transparent.
        imlProfile.TransparentColor = Color.Red

        Dim intFlags As SwTreeViewWrapperFlags
        ' Turns on add, delete, rename, move, clipboard and edit menu/toolbar support in the
        ' wrapper; the drag handlers below still decide per node whether a drag may start.
        intFlags = SwTreeViewWrapperFlags.AllowAddDeleteRename Or _
                    SwTreeViewWrapperFlags.AllowMove Or _
                    SwTreeViewWrapperFlags.AllowClipboard Or _
                    SwTreeViewWrapperFlags.AllowEditMenuAndToolbarItems

        ' Handlers below cast every node they receive to ProfileEditorTreeNode, matching the node
        ' type passed here.
        TreeViewWrapper = New SwTreeViewWrapper(TreeView1, ContextMenu1, intFlags, GetType(ProfileEditorTreeNode))

        'Change the name of the folder type item in the popup menu
        TreeViewWrapper.MenuItemAddNode.Text = "Add New Area"

        ' Has to run after the wrapper exists and before IsProfileOpen is first set, because
        ' UpdateClipboardControls looks up the toolbar buttons added here by their tags.
        Me.ToolbarInitialize()

    End Sub
    ''' <summary>
    ''' Returns an empty string on success or the query's error text. On success it replaces the
    ''' global folder type table, read through the Designer Suite connection rather than the
    ''' profile, and registers five bitmaps in the wrapper under keys made of the folder type image
    ''' prefix plus a type name.
    ''' </summary>
    Private Function LoadImages(ByVal imgList As ImageList) As String

        LoadImages = ""

        Dim tblComponent As DataTable, strError As String
        Dim dsConnection As SwDbConnection = gDsGlobals.GetDs2Connection()

        tblComponent = dsConnection.GetDataTable("FolderTypes", DsFolderTypeTable.qryLoadTableFromProfile, strError)

        ' When the query fails, nothing is replaced and no wrapper images are loaded.
        If tblComponent Is Nothing Then
            LoadImages = strError
            Exit Function
        End If

        gDsGlobals.tblFolderTypeTable = New DsFolderTypeTable(tblComponent, imgList, dsConnection)

        ' Load the Designer Suite images into TreeViewWrapper so things like the
        'context menu will work correctly.
        TreeViewWrapper.LoadImageFromAssembly("FolderClosed.bmp", DsFolderTypeTable.mcstrFolderTypeImagePrefix & "Area")
        TreeViewWrapper.LoadImageFromAssembly("VisioFile.bmp", DsFolderTypeTable.mcstrFolderTypeImagePrefix & "VisioSystem")
        TreeViewWrapper.LoadImageFromAssembly("VisioFileSmaller.bmp", DsFolderTypeTable.mcstrFolderTypeImagePrefix & "VisioSubSystem")
        TreeViewWrapper.LoadImageFromAssembly("ExcelFile.bmp", DsFolderTypeTable.mcstrFolderTypeImagePrefix & "ExcelSystem")
        TreeViewWrapper.LoadImageFromAssembly("ExcelFileSmaller.bmp", DsFolderTypeTable.mcstrFolderTypeImagePrefix & "ExcelSubSystem")

    End Function
    ''' <summary>
    ''' Each cursor is read from an assembly resource stream.
    ''' </summary>
    Private Sub LoadCursors()
        mcurClosedFolderCursor = New System.Windows.Forms.Cursor(SwReflection.GetAssemblyResourceAsStream("FolderClosedCursor.cur"))
        mcurVisioFileCursor = New System.Windows.Forms.Cursor(SwReflection.GetAssemblyResourceAsStream("VisioFileCursor.cur"))
        mcurExcelFileCursor = New System.Windows.Forms.Cursor(SwReflection.GetAssemblyResourceAsStream("ExcelFileCursor.cur"))
    End Sub
    ''' <summary>
    ''' An error from CloseProfile does not stop the close: the empty branch lets it fall through to
    ''' the message and the window still closes. Only a Cancel answer inside CloseProfile keeps the
    ''' form open, and then the INI is not written.
    ''' </summary>
    Private Sub frmProfileEditor_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Close the current profile if it is open (and yes, if that is canceled, then cancel closing the editor also)
        Dim strError As String, boolWasCanceled As Boolean
        Dim strDialog As String, strINI As String

        strError = CloseProfile(boolWasCanceled)
        If strError <> "" Then
        ElseIf boolWasCanceled Then
            e.Cancel = True
            Exit Sub
        End If

        If strError <> "" Then MessageBox.Show("Unable to save profile: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)

        ' Save Splitter Position to INI
        strDialog = gDsGlobals.SaveDialogParametersToIni(Me)
        ' Stored as text; the Load handler reads it back with ReadInteger.
        gDsGlobals.Application.IniFile.WriteEntry("Dialogs", strDialog & "SplitPosition", Splitter1.SplitPosition.ToString)

    End Sub
    ''' <summary>
    ''' Called from the IsProfileOpen setter. The final call passes a null node, so every toolbar
    ''' button is disabled until the wrapper reports a selection.
    ''' </summary>
    Private Sub UpdateControlsForProfileOpenOrClose()
        TreeView1.Enabled = IsProfileOpen
        tbrToolbar.Visible = IsProfileOpen
        mnuEdit.Visible = IsProfileOpen

        ' Controls are cleared only on close; on open the tree is left for the loaders to fill.
        If Not IsProfileOpen Then
            ' When no profile is open, reset all controls
            TreeView1.Nodes.Clear()
            lvFolderTypes.Items.Clear()
            lvFolderTypes.Enabled = False
            lvFilesToAdd.Items.Clear()
            lvFilesToAdd.Enabled = False
            btnInsertFile.Enabled = False
            btnRemoveFile.Enabled = False
        End If

        ' Update the view of the toolbar and menu based on the state of
        mvarTreeViewWrapper_UpdateClipboardControls(Nothing, New SwTreeViewWrapperEventArgs(Nothing))

    End Sub
    ''' <summary>
    ''' Fills the folder type list from the current FolderTypeTable, sorted by strCode; CurrentRows
    ''' skips rows deleted in the table. Each item shows code, description and filter, plus an X
    ''' when fSearch is true, and keeps its DataRow in Tag.
    ''' </summary>
    Private Function lvFolderTypes_Populate() As String
        Dim tbl As DataTable
        Dim dvFolderTypes As System.Data.DataView
        Dim drFolderType As DataRow
        Dim lvItem As ListViewItem
        Dim objDVRowView As DataRowView

        dvFolderTypes = New System.Data.DataView(FolderTypeTable.ltFolderTypes.DataTable, "", "strCode", DataViewRowState.CurrentRows)

        lvFolderTypes.Items.Clear()

        For Each objDVRowView In dvFolderTypes
            drFolderType = objDVRowView.Row
            lvItem = New ListViewItem(SwDataRow.GetStringValue(drFolderType, "strCode", "", ""))
            lvItem.SubItems.Add(SwDataRow.GetStringValue(drFolderType, "strDescription", "", ""))

            ' Default to the empty string
            lvItem.SubItems.Add(SwDataRow.GetStringValue(drFolderType, "strFilter", "", ""))
            lvItem.SubItems.Add(SwString.IIf(SwDataRow.GetBooleanValue(drFolderType, "fSearch"), "X", ""))
            lvItem.Tag = drFolderType
            lvFolderTypes.Items.Add(lvItem)
        Next
    End Function
    ''' <summary>
    ''' An empty code clears the whole selection and counts as found. Otherwise the first item whose
    ''' text equals the code is selected and scrolled into view; False means no item matched and the
    ''' selection is left alone. Selecting an item raises SelectedIndexChanged, whose handler writes
    ''' that code back to the selected tree node.
    ''' </summary>
    Private Function lvFolderTypes_Select(ByVal strFolderTypeCode As String) As Boolean
        Dim lvItem As ListViewItem

        If strFolderTypeCode = "" Then
            SwListView.SetAllSelectedState(lvFolderTypes, False)
            Return True
        End If

        For Each lvItem In lvFolderTypes.Items
            If lvItem.Text = strFolderTypeCode Then
                lvItem.Selected = True
                lvItem.EnsureVisible()
                Return True
            End If
        Next

        Return False

    End Function
    ''' <summary>
    ''' Writes the first selected type code to the selected tree node. With no list selection the
    ''' node keeps its previous code, so clearing the list never blanks a node's type.
    ''' </summary>
    Private Sub lvFolderTypes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFolderTypes.SelectedIndexChanged
        Dim treenode As ProfileEditorTreeNode
        Dim lvFolderTypeItem As ListViewItem

        treenode = TreeViewSelectedNode()

        If treenode Is Nothing Then Exit Sub

        If lvFolderTypes.SelectedItems.Count > 0 Then
            lvFolderTypeItem = lvFolderTypes.SelectedItems(0)
            treenode.FolderTypeCode = lvFolderTypeItem.Text
        End If

    End Sub
    ''' <summary>
    ''' Remove is usable only while a file is selected.
    ''' </summary>
    Private Sub lvFilesToAdd_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFilesToAdd.SelectedIndexChanged
        If lvFilesToAdd.SelectedItems.Count > 0 Then
            btnRemoveFile.Enabled = True
        Else
            btnRemoveFile.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Adds one chosen path to the selected node's FilesToAdd and mirrors it in the list; a
    ''' cancelled dialog returns an empty string and adds nothing. Paths reach ProfileFiles only
    ''' when the tree is saved.
    ''' </summary>
    Private Sub btnInsertFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInsertFile.Click
        Dim strFile As String
        Dim treenode As ProfileEditorTreeNode

        treenode = TreeViewSelectedNode()

        If treenode Is Nothing Then
            btnInsertFile.Enabled = False
            Exit Sub
        End If

        ' The dialog starts in the application folder and allows any file type.
        strFile = SwFile.GetFileOpen(gDsGlobals.Application.ApplicationPath, "", "Select a File", "All Files (*.*)|*.*", True)
        If strFile = "" Then
            Exit Sub
        End If
        treenode.FilesToAdd.Add(strFile)
        lvFilesToAdd.Items.Add(strFile)
    End Sub
    ''' <summary>
    ''' Removes the first selected path, by its text, from both the node and the list; the two have
    ''' to stay in step because AfterItemSelect rebuilds the list from FilesToAdd.
    ''' </summary>
    Private Sub btnRemoveFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemoveFile.Click
        Dim treenode As ProfileEditorTreeNode
        Dim strFile As String

        treenode = TreeViewSelectedNode()

        If treenode Is Nothing Then
            btnInsertFile.Enabled = False
            Exit Sub
        End If

        If lvFilesToAdd.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        strFile = lvFilesToAdd.SelectedItems(0).Text

        treenode.FilesToAdd.Remove(strFile)

        lvFilesToAdd.Items.Remove(lvFilesToAdd.SelectedItems(0))

    End Sub
    ''' <summary>
    ''' Close is offered only while a profile is open.
    ''' </summary>
    Private Sub mnuFile_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFile.Popup
        mnuFileClose.Enabled = IsProfileOpen
    End Sub
    ''' <summary>
    ''' Creates a profile by copying either the empty template or an existing profile picked in
    ''' frmProfileEditorFileNew, then opens the copy the same way mnuFileOpen_Click does.
    ''' </summary>
    Private Sub mnuFileNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileNew.Click
        ' Close the current profile if it is open (and yes, if that is canceled, then cancel closing the editor also)
        Dim strError As String, boolWasCanceled As Boolean
        Dim strProfileFileSave As String
        Dim strProfileTemplateSource As String
        Dim dlgNew As frmProfileEditorFileNew
        Dim varProfileNames() As String

        strError = CloseProfile(boolWasCanceled)
        If strError <> "" Then
            GoTo Cleanup
        ElseIf boolWasCanceled Then
            Exit Sub
        End If

        ' The dialog is offered every .mdb file in the Profiles folder; paths here are built by
        ' plain concatenation, so ApplicationPath is expected to end with a separator.
        varProfileNames = SwDirectory.DirectoryGetFiles(gDsGlobals.Application.ApplicationPath & "Profiles", "*.mdb")

        dlgNew = New frmProfileEditorFileNew

        dlgNew.Initialize(varProfileNames)

        If dlgNew.ShowDialog() = DialogResult.Cancel Then
            dlgNew.Dispose()
            Exit Sub
        End If

        ' Get the name of the profile to copy the settings from
        strProfileTemplateSource = dlgNew.SelectedProfile
        ' The dialog reports the literal NEW for a blank profile; any other value is a profile
        ' name, so Plant A becomes ApplicationPath & Profiles\Plant A.mdb.
        If strProfileTemplateSource = "NEW" Then
            strProfileTemplateSource = gDsGlobals.Application.ApplicationPath & "Templates\Databases\Empty Profile.mdb"
        Else
            strProfileTemplateSource = gDsGlobals.Application.ApplicationPath & "Profiles\" & strProfileTemplateSource & ".mdb"
        End If

        ' Clean up dialog
        dlgNew.Dispose()

        ' Get location of new profile from user
        strProfileFileSave = SwFile.GetFileSave(gDsGlobals.Application.ApplicationPath & "Profiles", "New Profile.mdb", "Save Profile As", "Project Profiles (*.mdb)|*.mdb", ".mdb")
        If strProfileFileSave = "" Then Exit Sub

        ' NOTE: SwFile.CopyFile checks for the file already existing
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor repaint before the copy and database work block the UI
        ' thread.
        Application.DoEvents()

        strError = SwFile.FileCopy(strProfileTemplateSource, strProfileFileSave, True)
        If strError <> "" Then GoTo Cleanup

        ' The database is loaded before the tree because every tree node is built with
        ' FolderTypeTable.
        strError = LoadProfileDatabase(strProfileFileSave)
        If strError <> "" Then GoTo Cleanup

        ' Populate TreeView
        strError = LoadProfileTreeFromProfile(SwFile.FileSpecFilePrefix(strProfileFileSave))
        If strError <> "" Then GoTo Cleanup

        ' Set only after every step has succeeded; on any error the form stays in the closed state
        ' and the message below reports it.
        IsProfileOpen = True

' Reached on success as well, so the cursor is restored on every path past the close check.
Cleanup:
        Me.Cursor = Cursors.Default
        If strError <> "" Then MessageBox.Show("Unable to create profile: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
    ''' <summary>
    ''' Opens an existing profile .mdb after closing the current one, using the same load order as
    ''' mnuFileNew_Click.
    ''' </summary>
    Private Sub mnuFileOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileOpen.Click
        ' Close the current profile if it is open (and yes, if that is canceled, then cancel closing the editor also)
        Dim strError As String, boolWasCanceled As Boolean
        Dim strProfileFileOpen As String

        strError = CloseProfile(boolWasCanceled)
        If strError <> "" Then
            GoTo Cleanup
        ElseIf boolWasCanceled Then
            Exit Sub
        End If

        ' Get the profile to open from user
        strProfileFileOpen = SwFile.GetFileOpen(gDsGlobals.Application.ApplicationPath & "Profiles", "*.mdb", "Select a Profile", "Project Profiles (*.mdb)|*.mdb", True)
        If strProfileFileOpen = "" Then Exit Sub

        ' Only the file name is compared, lowercased, so Default Profile.mdb is refused in any
        ' folder and in any letter case.
        If SwFile.FileSpecFileName(strProfileFileOpen).ToLower = "default profile.mdb" Then
            MessageBox.Show("You cannot edit the Default Profile.  To modify this profile, copy it to a new file and open that file instead.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Open new profile as the profile database.
        strError = LoadProfileDatabase(strProfileFileOpen)
        If strError <> "" Then GoTo Cleanup

        ' Populate TreeView
        strError = LoadProfileTreeFromProfile(SwFile.FileSpecFilePrefix(strProfileFileOpen))
        If strError <> "" Then GoTo Cleanup

        IsProfileOpen = True

Cleanup:
        Me.Cursor = Cursors.Default
        If strError <> "" Then MessageBox.Show("Unable to open profile: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
    ''' <summary>
    ''' Unlike the Closing handler, this leaves the form open. After a save error the profile stays
    ''' open, since CloseProfile returns before clearing IsProfileOpen.
    ''' </summary>
    Private Sub mnuFileClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileClose.Click
        ' Close the current profile 
        Dim strError As String, boolWasCanceled As Boolean

        strError = CloseProfile(boolWasCanceled)
        If strError <> "" Then
        ElseIf boolWasCanceled Then
            Exit Sub
        End If

        If strError <> "" Then MessageBox.Show("Unable to save profile: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
    ''' <summary>
    ''' Builds a new profile from a Designer Suite project. It copies the empty template to the
    ''' chosen path, copies the project's folder type tables into it and opens it. The tree is then
    ''' built from the project's folder layout on disk rather than from ProfileFolders.
    ''' </summary>
    Private Sub mnuFileImportFromProject_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileImportFromProject.Click
        ' Close the current profile if it is open (and yes, if that is canceled, then cancel closing the editor also)
        Dim strError As String, boolWasCanceled As Boolean
        Dim strDs2File As String, strProfileFileSave As String
        Dim strProfileTemplateSource As String

        strError = CloseProfile(boolWasCanceled)
        If strError <> "" Then
            GoTo Cleanup
        ElseIf boolWasCanceled Then
            Exit Sub
        End If

        ' Get location of new profile from user
        strProfileFileSave = SwFile.GetFileSave(gDsGlobals.Application.ApplicationPath & "Profiles", "New Profile.mdb", "Save Profile As", "Project Profiles (*.mdb)|*.mdb", ".mdb")
        If strProfileFileSave = "" Then Exit Sub

        ' Both paths are chosen before any file is written, so cancelling either dialog leaves
        ' nothing behind.
        strDs2File = SwFile.GetFileOpen(gDsGlobals.Application.DefaultProjectsPath, "*.ds2", "Select Existing Project to Import From", "Designer Suite Projects (*.ds2)|*.ds2", True)
        If strDs2File = "" Then Exit Sub
        ' NOTE: SwFile.CopyFile checks for the file already existing
        Me.Cursor = Cursors.WaitCursor

        ' First create a copy to work with from the template profile
        strProfileTemplateSource = gDsGlobals.Application.ApplicationPath & "Templates\Databases\Empty Profile.mdb"
        ' The template copy must exist before CopyProfileFolderTables writes into it, and both
        ' must finish before LoadProfileDatabase so the loaded folder type table already holds the
        ' imported types.
        strError = SwFile.FileCopy(strProfileTemplateSource, strProfileFileSave, True)
        If strError <> "" Then GoTo Cleanup

        ' Now copy folder type tables into the profile from the indicated project
        strError = CopyProfileFolderTables(strProfileFileSave, strDs2File)
        If strError <> "" Then GoTo Cleanup

        ' Open new profile as the profile database.
        strError = LoadProfileDatabase(strProfileFileSave)
        If strError <> "" Then GoTo Cleanup

        ' Populate TreeView
        strError = LoadProfileTreeFromDirectory(SwFile.FileSpecGetParent(strDs2File, 1, False), SwFile.FileSpecFilePrefix(strDs2File))
        IsProfileOpen = True

Cleanup:
        Me.Cursor = Cursors.Default
        If strError <> "" Then MessageBox.Show("Unable to create profile: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
    ''' <summary>
    ''' Goes through frmProfileEditor_Closing, so the save prompt and the INI write happen there.
    ''' </summary>
    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Enables the clipboard items from the wrapper's flag bits; Delete and Rename need a selected
    ''' node that is not the root.
    ''' </summary>
    Private Sub mnuEdit_Popup(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEdit.Popup
        Dim ceFlags As SwTreeViewWrapperClipboardControls

        ceFlags = TreeViewWrapper.ClipboardControlsEnabled

        mnuEditCut.Enabled = (ceFlags And SwTreeViewWrapperClipboardControls.Cut) > 0
        mnuEditCopy.Enabled = (ceFlags And SwTreeViewWrapperClipboardControls.Copy) > 0
        mnuEditPaste.Enabled = (ceFlags And SwTreeViewWrapperClipboardControls.Paste) > 0

        mnuEditDelete.Enabled = Not (TreeViewSelectedNode() Is Nothing OrElse TreeViewSelectedNode().Parent Is Nothing)
        mnuEditRename.Enabled = Not (TreeViewSelectedNode() Is Nothing OrElse TreeViewSelectedNode().Parent Is Nothing)

    End Sub
    Private Sub mnuEditCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCut.Click
        TreeViewWrapper.ClipboardCut(TreeViewSelectedNode())
    End Sub
    Private Sub mnuEditCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditCopy.Click
        TreeViewWrapper.ClipboardCopy(TreeViewSelectedNode())
    End Sub
    ''' <summary>
    ''' Does nothing unless a node is selected and the wrapper holds a clipboard node; a paste error
    ''' reported by the wrapper is shown as a warning.
    ''' </summary>
    Private Sub mnuEditPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditPaste.Click
        Dim strError As String
        Dim tnTarget As ProfileEditorTreeNode

        ' Determine the target region
        tnTarget = CType(TreeView1.SelectedNode, ProfileEditorTreeNode)

        ' If the clipboard does not contain a folder type OR the target doesn't contain a cabinet, then ignore this
        If Not (Not tnTarget Is Nothing AndAlso Not TreeViewWrapper.ClipboardTreeNode Is Nothing) Then
            Exit Sub
        End If

        TreeViewWrapper.ClipboardPaste(TreeView1.SelectedNode, strError)

        If strError <> "" Then MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub
    Private Sub mnuEditDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditDelete.Click
        TreeViewWrapper.DeleteNode(TreeView1.SelectedNode, "")
    End Sub
    Private Sub mnuEditRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditRename.Click
        TreeViewWrapper.RenameNode(TreeView1.SelectedNode)
    End Sub
    ''' <summary>
    ''' When the folder types dialog reports changes, the whole profile database is reloaded, which
    ''' rebuilds FolderTypeTable and the type list. Then every node's closed and selected image
    ''' indices are looked up again from the new table by its FolderTypeCode.
    ''' </summary>
    Private Sub mnuEditFolderTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditFolderTypes.Click
        Dim dlgFolderTypes As frmProfileEditorFolderTypes
        Dim colProfileEditorNodes As Collection, treNode As ProfileEditorTreeNode
        Dim strError As String

        dlgFolderTypes = New frmProfileEditorFolderTypes
        dlgFolderTypes.Initialize(Me.FolderTypeTable)
        dlgFolderTypes.ShowDialog()

        If dlgFolderTypes.FolderTypesHaveChanged Then
            ' Reload the folder type table and labels
            strError = LoadProfileDatabase(SwConnProfile.FileName)
            ' On a failed reload the tree images are left as they were.
            If strError <> "" Then
                MessageBox.Show("Unable to reload folder types: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
                dlgFolderTypes.Dispose()
                Exit Sub
            End If
            ' GetAllNodes starts at the root, so it needs a loaded tree; the Edit menu is visible
            ' only while a profile is open.
            colProfileEditorNodes = SwTreeView.GetAllNodes(TreeView1.Nodes(0), Nothing)

            For Each treNode In colProfileEditorNodes
                treNode.ImageIndex = FolderTypeTable.GetImageIndex(treNode.FolderTypeCode, FolderImageType.Closed)
                treNode.SelectedImageIndex = FolderTypeTable.GetImageIndex(treNode.FolderTypeCode, FolderImageType.Selected)
            Next
        End If

        dlgFolderTypes.Dispose()

    End Sub
    ''' <summary>
    ''' Opens the help text in a separate, non-modal window on each click.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        Dim frmHelpWindow As New frmRtfFileWindow

        frmHelpWindow.Text = "Designer Suite 2005"
        frmHelpWindow.LoadFromResource("HelpProfileEditor.rtf")
        frmHelpWindow.Show()

    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Prompts only when Dirty is set; OK closes the form, which still runs the Closing handler and
    ''' its save prompt.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        If Dirty Then
            If MessageBox.Show("Close the Profile Editor and discared any changes you have made?", "Designer Suite 2005", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If

    End Sub
#Region ".                                           Toolbar"
    ' Handle toolbar buttons.  Here we only need to support buttons the standard menu items do NOT have
    Public Enum ToolbarButtonTags As Integer
        ''' <summary>
        ''' Stored as toolbar button tags and cast back in tbrToolbar_ButtonClick;
        ''' UpdateClipboardControls also finds buttons by these values.
        ''' </summary>
        Separator = 0
        Cut = 3
        Copy = 4
        Paste = 5
        MoveUp = 6
        MoveDown = 7
        AddNode = 8
        Delete = 9
    End Enum
    ''' <summary>
    ''' Adds Add, Cut, Copy, Paste and Delete buttons with two separators, each tagged with its
    ''' ToolbarButtonTags value.
    ''' </summary>
    Private Sub ToolbarInitialize()

        ' <Add New Area>
        SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.AddNode, _
                                                    "ToolbarAdd.bmp", "Add New Area", True)
        ' <Separator>
        SwToolbar.AddSeparator(tbrToolbar)

        ' DIRECTORY-RELATED FUNCTIONS 
        ' <Cut>
        SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Cut, _
                                                    "ToolbarCut.bmp", "Cut", True)

        ' <Copy>
        SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Copy, _
                                                    "ToolbarCopy.bmp", "Copy", True)

        ' <Paste>
        SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Paste, _
                                                    "ToolbarPaste.bmp", "Paste", True)

        ' <Separator>
        SwToolbar.AddSeparator(tbrToolbar)

        ' <Delete Folder>
        SwToolbar.AddButton(tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Delete, _
                                                    "ToolbarDelete.bmp", "Delete Folder", True)

    End Sub

    ''' <summary>
    ''' Every button click marks the profile dirty, even when the chosen action then does nothing;
    ''' the button's Tag picks the action.
    ''' </summary>
    Private Sub tbrToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrToolbar.ButtonClick
        Dim treenode As ProfileEditorTreeNode
        Dim strError As String

        Dirty = True

        Select Case CType(e.Button.Tag, ToolbarButtonTags)
            Case ToolbarButtonTags.AddNode
                ' AddTreeNode ignores a null selection.
                AddTreeNode(TreeViewSelectedNode())

            Case ToolbarButtonTags.Cut
                TreeViewWrapper.ClipboardCut(TreeViewSelectedNode())
            Case ToolbarButtonTags.Copy
                TreeViewWrapper.ClipboardCopy(TreeViewSelectedNode())
            ' Uses the same guard and error display as mnuEditPaste_Click.
            Case ToolbarButtonTags.Paste         'Paste

                ' Determine the target region
                treenode = CType(TreeView1.SelectedNode, ProfileEditorTreeNode)

                ' If the clipboard does not contain a folder type OR the target doesn't contain a cabinet, then ignore this
                If Not (Not treenode Is Nothing AndAlso Not TreeViewWrapper.ClipboardTreeNode Is Nothing) Then
                    Exit Sub
                End If

                TreeViewWrapper.ClipboardPaste(TreeView1.SelectedNode, strError)

                If strError <> "" Then MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case ToolbarButtonTags.Delete 'Delete

                treenode = CType(TreeView1.SelectedNode, ProfileEditorTreeNode)
                TreeViewWrapper.DeleteNode(TreeView1.SelectedNode)
            Case ToolbarButtonTags.MoveUp     'Move Up
                TreeViewWrapper.MoveNodeUp()

            Case ToolbarButtonTags.MoveDown     'Move Down
                TreeViewWrapper.MoveNodeDown()
        End Select


    End Sub
#End Region

#End Region

#Region ".                               Toolbar/Menu Event Handlers"

#End Region

#End Region

#End Region

#Region ".                                 SwTreeViewWrapper Handlers"
    ''' <summary>
    ''' AddTreeNode builds the child itself with folder type code 00; Cancel is then set on the
    ''' event args.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_MenuAddNode(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperAddNodeEventArgs) Handles mvarTreeViewWrapper.MenuAddNode
        AddTreeNode(CType(e.SelectedNode, ProfileEditorTreeNode))
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' The edit box starts from FolderName rather than the node's displayed text.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_BeforeLabelEdit(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperLabelEditEventArgs) Handles mvarTreeViewWrapper.BeforeLabelEdit
        'Find the current label
        e.CurrentLabelText = CType(e.SelectedNode, ProfileEditorTreeNode).FolderName
    End Sub
    ''' <summary>
    ''' Blank names are refused, and so are names holding any listed character, each with a message.
    ''' Names over 30 characters are cut to their first 30, so a 34-character entry is stored as its
    ''' first 30. Cancel is set on every path, and the name reaches the node only through
    ''' FolderName.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_AfterLabelEdit(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperLabelEditEventArgs) Handles mvarTreeViewWrapper.AfterLabelEdit
        Dim strInvalidChars As String

        ' If they tried setting the text to empty, ignore the label edit
        If e.CurrentLabelText.Trim().Length = 0 Then
            e.Cancel = True
            Exit Sub
        End If

        ' The doubled quote stands for one double quote, so the set holds ten characters.
        strInvalidChars = ".\/[]'""!$*"

        If SwString.StrContainsAnyCharInSet(e.CurrentLabelText, strInvalidChars) Then
            MessageBox.Show("The folder name cannot contain any of the following characters: " & strInvalidChars, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            e.Cancel = True

        ElseIf e.CurrentLabelText.Length > 30 Then 'We need to check if the new name is too long
            MessageBox.Show("The folder name cannot be longer than 30 characters", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            'The value of e.CurrentLabelText is no good because the user entered
            'too many characters. Use only the first 30 characters.
            e.CurrentLabelText = SwString.StrLeft(e.CurrentLabelText, 30)
            CType(e.SelectedNode, ProfileEditorTreeNode).FolderName = e.CurrentLabelText
            e.Cancel = True
        Else
            'Set the label text in the underlying project
            CType(e.SelectedNode, ProfileEditorTreeNode).FolderName = e.CurrentLabelText
            e.Cancel = True

        End If

    End Sub
    ''' <summary>
    ''' Marks the profile dirty whenever the context menu opens. For the root node, Cut, Copy,
    ''' Rename and Delete are hidden, so the root can't be cut, copied, renamed or deleted from this
    ''' menu.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_MenuPopup(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.MenuPopup
        Dim tnSelected As ProfileEditorTreeNode

        Dirty = True

        tnSelected = CType(e.SelectedNode, ProfileEditorTreeNode)

        If (tnSelected.Parent Is Nothing) Then
            TreeViewWrapper.MenuItemCut.Visible = False
            TreeViewWrapper.MenuItemCopy.Visible = False
            TreeViewWrapper.MenuItemRename.Visible = False
            TreeViewWrapper.MenuItemDelete.Visible = False
        End If

    End Sub
    ''' <summary>
    ''' Shared by the wrapper and UpdateControlsForProfileOpenOrClose; a null node disables every
    ''' button. Add needs any selected node, and Delete needs a non-root node. Cut, Copy and Paste
    ''' need a selected node plus the matching bit in the wrapper's ClipboardControlsEnabled.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_UpdateClipboardControls(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.UpdateClipboardControls
        Dim treenode As ProfileEditorTreeNode
        Dim ceFlags As SwTreeViewWrapperClipboardControls
        Dim boolPasteAllowed As Boolean
        Dim boolCutAllowed As Boolean
        Dim boolCopyAllowed As Boolean
        Dim boolAddRenameDeleteAllowed As Boolean
        Dim boolIsRootNode As Boolean
        Dim boolIsSelectedNode As Boolean

        treenode = CType(e.SelectedNode, ProfileEditorTreeNode)
        ceFlags = mvarTreeViewWrapper.ClipboardControlsEnabled
        ' Root means selected and parentless; a null node counts as neither root nor selected.
        boolIsRootNode = (Not treenode Is Nothing AndAlso treenode.Parent Is Nothing)
        boolIsSelectedNode = Not treenode Is Nothing

        boolAddRenameDeleteAllowed = (Not treenode Is Nothing AndAlso Not boolIsRootNode)
        boolCutAllowed = (Not treenode Is Nothing AndAlso (ceFlags And SwTreeViewWrapperClipboardControls.Cut) > 0)
        boolCopyAllowed = (Not treenode Is Nothing AndAlso (ceFlags And SwTreeViewWrapperClipboardControls.Copy) > 0)
        boolPasteAllowed = (Not treenode Is Nothing AndAlso (ceFlags And SwTreeViewWrapperClipboardControls.Paste) > 0)

        'Update the toolbar
        SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.AddNode).Enabled = boolIsSelectedNode
        SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.Delete).Enabled = boolAddRenameDeleteAllowed
        SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.Cut).Enabled = boolCutAllowed
        SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.Copy).Enabled = boolCopyAllowed
        SwToolbar.GetButton(tbrToolbar, ToolbarButtonTags.Paste).Enabled = boolPasteAllowed

    End Sub

    ''' <summary>
    ''' Rebuilds the right-hand panel for the new selection. The root gets no folder type and no
    ''' file insertion, while any other node shows its type code selected and its FilesToAdd listed.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_AfterItemSelect(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.AfterItemSelect
        Dim treenode As ProfileEditorTreeNode, strFile As String

        If TreeViewIgnoreItemSelect Then Exit Sub

        ' Cleared first so the previous node's files don't remain, even when the new node turns
        ' out to be null.
        lvFilesToAdd.Items.Clear()
        btnRemoveFile.Enabled = False

        treenode = CType(e.SelectedNode, ProfileEditorTreeNode)
        If treenode Is Nothing Then
            Exit Sub
        ElseIf treenode.Parent Is Nothing Then
            lvFolderTypes_Select("")
            lvFolderTypes.Enabled = False
            btnInsertFile.Enabled = False
        Else
            lvFolderTypes_Select(treenode.FolderTypeCode)
            lvFolderTypes.Enabled = True

            lvFilesToAdd.Items.Clear()
            For Each strFile In treenode.FilesToAdd
                lvFilesToAdd.Items.Add(strFile)
            Next
            btnInsertFile.Enabled = True
            lvFilesToAdd.Enabled = True
        End If

    End Sub
#End Region

#Region ".                                 Private Member Procedures"
    ''' <summary>
    ''' Returns an empty string, or the save error. Yes saves and closes, No closes without saving,
    ''' and Cancel sets boolWasCanceled and closes nothing. With no profile open it returns at once
    ''' without touching boolWasCanceled, so callers rely on its starting value of False. A save
    ''' error returns before IsProfileOpen is cleared, so the profile stays open.
    ''' </summary>
    Private Function CloseProfile(ByRef boolWasCanceled As Boolean) As String
        Dim dlgResult As DialogResult

        CloseProfile = ""

        If Not IsProfileOpen Then Exit Function

        boolWasCanceled = False

        ' Give user the choice of saving changes
        dlgResult = System.Windows.Forms.MessageBox.Show("Save Changes to Profile Folder Structure?", "Designer Suite 2005", MessageBoxButtons.YesNoCancel)
        Select Case dlgResult
            Case DialogResult.Yes
                ' Save and close
                CloseProfile = SaveProfileTree()
                If CloseProfile <> "" Then Exit Function

            Case DialogResult.No
                ' Just continue closing...nothing to do but:
            Case DialogResult.Cancel
                boolWasCanceled = True
                Exit Function

        End Select

        IsProfileOpen = False

    End Function
    ''' <summary>
    ''' Opens the profile at the given path, reads its folder types into a new FolderTypeTable whose
    ''' images go into imlProfile, and refills the type list. The GetDataTable error text goes
    ''' straight into the return value. SwConnProfile is replaced before the read, so after a failed
    ''' read it points at the new path while FolderTypeTable is still the previous one.
    ''' </summary>
    Private Function LoadProfileDatabase(ByVal strProfilePath As String) As String
        Dim tblComponent As DataTable

        SwConnProfile = New SwDbConnection(strProfilePath)

        tblComponent = SwConnProfile.GetDataTable("FolderTypes", DsFolderTypeTable.qryLoadTableFromProfile, LoadProfileDatabase)

        If tblComponent Is Nothing Then Exit Function

        FolderTypeTable = New DsFolderTypeTable(tblComponent, imlProfile, SwConnProfile)
        lvFolderTypes_Populate()

    End Function
    ''' <summary>
    ''' Starts a fresh tree named after the project and fills it from the folders under strRootPath;
    ''' BeginUpdate and EndUpdate keep the tree from redrawing for each added node.
    ''' </summary>
    Public Function LoadProfileTreeFromDirectory(ByVal strRootPath As String, ByVal strProjectName As String) As String
        TreeView1.BeginUpdate()
        CreateNewTree(strProjectName)
        LoadProfileTreeFromDirectory(TreeViewRoot(), strRootPath)
        TreeView1.EndUpdate()
    End Function
    ''' <summary>
    ''' Recursive: each subfolder whose name starts with two digits becomes a child node, with those
    ''' digits as its folder type code and the rest as its name, and its own subfolders are walked
    ''' in turn. For example, 03Piping gives code 03 and name Piping. 3Piping, Piping and everything
    ''' below a skipped folder are ignored, and a folder named just 07 gives an empty name.
    ''' </summary>
    Public Function LoadProfileTreeFromDirectory(ByVal tnParent As ProfileEditorTreeNode, ByVal strPath As String) As String
        Dim tnNode As ProfileEditorTreeNode
        Dim strFullFolderPath As String, strFolderName As String

        For Each strFullFolderPath In System.IO.Directory.GetDirectories(strPath)
            strFolderName = SwFile.FileSpecFileName(strFullFolderPath)
            If strFolderName.Length >= 2 AndAlso _
               Char.IsDigit(strFolderName, 0) AndAlso _
               Char.IsDigit(strFolderName, 1) Then

                tnNode = New ProfileEditorTreeNode(tnParent, Mid(strFolderName, 3), SwString.StrLeft(strFolderName, 2), FolderTypeTable)
                LoadProfileTreeFromDirectory(tnNode, strFullFolderPath)

            End If
        Next

    End Function
    ''' <summary>
    ''' Copies the project's tblFolderTypes and then tblFolderTypesFilters into the profile
    ''' database; the first non-empty error stops the sequence and is returned.
    ''' </summary>
    Private Function CopyProfileFolderTables(ByVal strProfileFileName As String, ByVal strDs2FileName As String) As String

        ' First copy the folder types table
        CopyProfileFolderTables = SwOleDb.CopyIntoTable(strDs2FileName, strProfileFileName, "SELECT * FROM tblFolderTypes", "tblFolderTypes")
        If CopyProfileFolderTables <> "" Then Exit Function
        CopyProfileFolderTables = SwOleDb.CopyIntoTable(strDs2FileName, strProfileFileName, "SELECT * FROM tblFolderTypesFilters", "tblFolderTypesFilters")
        If CopyProfileFolderTables <> "" Then Exit Function

    End Function

    ''' <summary>
    ''' Clears the tree and adds one parentless root with the project name and folder type code 00;
    ''' every tree loader calls this before adding children.
    ''' </summary>
    Private Sub CreateNewTree(ByVal strProjectName As String)
        Dim tnRoot As ProfileEditorTreeNode

        TreeView1.Nodes.Clear()
        tnRoot = New ProfileEditorTreeNode(Nothing, strProjectName, "00", FolderTypeTable)
        TreeView1.Nodes.Add(tnRoot)

    End Sub
    ''' <summary>
    ''' Creates an unnamed child with code 00 under the given node, reselects that node and expands
    ''' it so the new child shows.
    ''' </summary>
    Private Sub AddTreeNode(ByVal tnSelected As ProfileEditorTreeNode)
        Dim treenode As ProfileEditorTreeNode

        If tnSelected Is Nothing Then Exit Sub

        treenode = New ProfileEditorTreeNode(tnSelected, "", "00", FolderTypeTable)
        TreeView1.SelectedNode = tnSelected

        tnSelected.Expand()

    End Sub
    ''' <summary>
    ''' Replaces the stored tree: both tables are emptied, then the tree is written from the root
    ''' with IDs counted from 1. Any error from the open, the deletes or the inserts is returned,
    ''' and the connection is closed on every path through Cleanup.
    ''' </summary>
    Private Function SaveProfileTree() As String
        Dim strError As String, swCmdProfile As SwDbCommand
        Dim boolWasOpen As Boolean
        Dim strSQL As String
        Dim intNextID As Integer

        ' Open the profile (with transactions)
        swCmdProfile = SwConnProfile.Open(boolWasOpen, strError)
        If swCmdProfile Is Nothing Then GoTo Cleanup

        ' Delete the existing folders from the current profile
        strSQL = "DELETE * FROM ProfileFolders"
        swCmdProfile.ExecuteNonQuery(strSQL, strError)
        If strError <> "" Then GoTo Cleanup

        ' Delete the existing folder files from the current profile
        strSQL = "DELETE * FROM ProfileFiles"
        swCmdProfile.ExecuteNonQuery(strSQL, strError)
        If strError <> "" Then GoTo Cleanup

        ' Recurse from the tree root, saving all data as we go.
        ' NOTE: We start with a dummy 0 parent as that will be the dummy parent and allows us to recurse the tree the same
        '       regardless of whether or not the tree is actually rooted
        intNextID = 1
        ' The root is saved with PNID 1 and ParentPNID 0; LoadProfileTreeFromProfile depends on
        ' this by mapping PNID 1 to the on-screen root and skipping rows whose parent is 0.
        strError = SaveProfileTree(swCmdProfile, TreeViewRoot(), 0, intNextID)

Cleanup:
        ' Close the profile
        SwConnProfile.Close(boolWasOpen)

        ' Done
        Return strError

    End Function
    ''' <summary>
    ''' Writes tnNode in preorder: its folder row takes the current intNextID, its files follow
    ''' under that ID, then each child recurses with this ID as parent. intNextID is ByRef so
    ''' numbering continues across siblings. For a root with children A (which has child C) and B,
    ''' the IDs are root 1, A 2, C 3, B 4, with parents 0, 1, 2, 1, so every parent gets a lower ID
    ''' than its descendants.
    ''' </summary>
    Private Function SaveProfileTree(ByVal swCmdProfile As SwDbCommand, ByVal tnNode As ProfileEditorTreeNode, _
                                     ByVal intParentID As Integer, ByRef intNextID As Integer) As String
        Dim strError As String
        Dim strSQL As String, intMyID As Integer
        Dim folder As ProfileEditorTreeNode, strFileToAdd As String

        ' HasFiles records whether FilesToAdd is non-empty; the loader queries ProfileFiles only
        ' for folders where it is true.
        strSQL = "INSERT INTO ProfileFolders (PNID, ParentPNID, FolderName, FolderTypeCode, HasFiles) VALUES (" & _
                            SwString.StrSqlParam(intNextID, False) & SwString.StrSqlParam(intParentID, False) & _
                            SwString.StrSqlParam(tnNode.FolderName, False) & SwString.StrSqlParam(tnNode.FolderTypeCode, False) & _
                            SwString.StrSqlParam(tnNode.FilesToAdd.Count > 0, True, True) & ")"
        swCmdProfile.ExecuteNonQuery(strSQL, strError)
        If strError <> "" Then Return strError

        ' The ID is captured before the increment so the files and children refer to this folder,
        ' not to the next one.
        intMyID = intNextID
        intNextID = intNextID + 1

        ' Save all files for this folder in order (they don't even need to be alphabetized or
        ' sorted as they will be fully displayed in the UI or listview whatever
        For Each strFileToAdd In tnNode.FilesToAdd
            strSQL = "INSERT INTO ProfileFiles (PNID, FileName) VALUES (" & SwString.StrSqlParam(intMyID, False) & _
                            SwString.StrSqlParam(strFileToAdd, True) & ")"
            swCmdProfile.ExecuteNonQuery(strSQL, strError)
            If strError <> "" Then Return strError
        Next

        ' Recurse children of this particular tree node to continue saving
        For Each folder In tnNode.Nodes
            strError = SaveProfileTree(swCmdProfile, folder, intMyID, intNextID)
            If strError <> "" Then Return strError
        Next

        Return strError

    End Function
    ''' <summary>
    ''' Rebuilds the tree from ProfileFolders read in PNID order. Saving numbers parents before
    ''' descendants, so each row's parent node already exists when the row is reached. The root row,
    ''' with ParentPNID 0, is skipped; the screen root takes its name from strProjectName and its
    ''' code is 00. The first error stops the load and leaves a partial tree.
    ''' </summary>
    Private Function LoadProfileTreeFromProfile(ByVal strProjectName As String) As String
        Dim swCmdProfile As SwDbCommand, boolWasOpen As Boolean, strError As String
        Dim strSQL As String
        Dim tblFolders As DataTable, tblFiles As DataTable
        Dim drFolders As DataRow, drFiles As DataRow
        Dim tnNodes() As ProfileEditorTreeNode
        Dim intPNID As Integer, intParentPNID As Integer
        Dim strFolderName As String, strFolderTypeCode As String
        Dim tnParent As ProfileEditorTreeNode, boolHasFiles As Boolean
        Dim tnCurrent As ProfileEditorTreeNode, strFilePath As String

        TreeView1.BeginUpdate()

        CreateNewTree(strProjectName)

        swCmdProfile = SwConnProfile.Open(boolWasOpen, strError)
        If swCmdProfile Is Nothing Then GoTo Cleanup

        strSQL = "SELECT * FROM ProfileFolders ORDER BY PNID"
        tblFolders = swCmdProfile.ExecuteDataTable(strSQL, "Folders", strError)
        If tblFolders Is Nothing Then GoTo Cleanup

        ' Loop through all nodes in the database and create them, knowing that the node is properly sorted
        ' so that all nodes are created AFTER their parent.
        ReDim tnNodes(tblFolders.Rows.Count + 1)
        ' Set the fake parent node 0 to be the root node on the screen
        tnNodes(1) = TreeViewRoot()

        ' The array bound is the row count plus one, so with saved IDs 1 through Count every PNID
        ' is a valid index; for three rows the bound is 4. Index 1 holds the screen root, matching
        ' the root's saved PNID of 1.
        For Each drFolders In tblFolders.Rows
            intParentPNID = SwDataRow.GetIntegerValue(drFolders, "ParentPNID")

            If intParentPNID > 0 Then
                ' Extract database information
                intPNID = SwDataRow.GetIntegerValue(drFolders, "PNID")
                strFolderName = SwDataRow.GetStringValue(drFolders, "FolderName")
                strFolderTypeCode = SwDataRow.GetStringValue(drFolders, "FolderTypeCode")

                ' Create a tree node underneath the tree node currently identified by the ParentPNID
                tnParent = tnNodes(intParentPNID)
                ' A row whose parent was never created is dropped, and so is its whole subtree,
                ' since its own entry stays Nothing.
                If Not tnParent Is Nothing Then
                    tnCurrent = New ProfileEditorTreeNode(tnParent, strFolderName, strFolderTypeCode, FolderTypeTable)
                    tnNodes(intPNID) = tnCurrent

                    ' If the folder has files, add them to the node items
                    boolHasFiles = SwDataRow.GetBooleanValue(drFolders, "HasFiles")
                    If boolHasFiles Then
                        ' Files come back in FileName order, which can differ from the order they
                        ' had before saving.
                        strSQL = "SELECT * FROM ProfileFiles WHERE PNID = " & intPNID.ToString & " ORDER BY FileName"
                        tblFiles = swCmdProfile.ExecuteDataTable(strSQL, "Files", strError)
                        If tblFiles Is Nothing Then GoTo Cleanup

                        ' Loop through all files in the folder and add them to the node as well
                        For Each drFiles In tblFiles.Rows
                            strFilePath = SwDataRow.GetStringValue(drFiles, "FileName")
                            tnCurrent.FilesToAdd.Add(strFilePath)
                        Next
                    End If
                End If

            End If

        Next

' EndUpdate and Close also run on error paths, balancing BeginUpdate and Open.
Cleanup:
        TreeView1.EndUpdate()

        ' Close the profile
        SwConnProfile.Close(boolWasOpen)

        LoadProfileTreeFromProfile = strError

    End Function

    ''' <summary>
    ''' The root can't be dragged. Other nodes get the closed folder cursor where a drop is accepted
    ''' and the standard No cursor elsewhere.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_ItemDrag(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.ItemDrag
        Dim treenode As ProfileEditorTreeNode

        treenode = CType(e.SelectedNode, ProfileEditorTreeNode)
        If Not treenode.Parent Is Nothing Then
            e.DropOkCursor = mcurClosedFolderCursor
            e.DropNotOkCursor = Cursors.No 'our nodes aren't droppable in the treeview
        Else
            e.Cancel = True
        End If

    End Sub
    Private Sub mvarTreeViewWrapper_DragOver(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.DragOver
        Dim treenode As ProfileEditorTreeNode

        treenode = CType(e.TargetNode, ProfileEditorTreeNode)

    End Sub
    ''' <summary>
    ''' Moves the dragged node under the drop target, clears the wrapper's InDragDrop flag and
    ''' selects the dragged node. If CutAndPasteNode refuses the move, the node stays where it was
    ''' but is still selected. Cancel is set once the move is done.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_DragDrop(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.DragDrop
        Dim tnSource As ProfileEditorTreeNode
        Dim tnTarget As ProfileEditorTreeNode

        'e.SelectedNode is the source node
        tnSource = CType(e.SelectedNode, ProfileEditorTreeNode)
        tnTarget = CType(e.TargetNode, ProfileEditorTreeNode)

        CutAndPasteNode(tnSource, tnTarget)

        TreeViewWrapper.InDragDrop = False

        ' Select and make the new node visible
        TreeView1.SelectedNode = tnSource
        tnSource.EnsureVisible()

        e.Cancel = True

    End Sub
    ''' <summary>
    ''' Refuses a move into the node's own subtree, such as dropping A onto its grandchild C, which
    ''' would make A its own ancestor. Otherwise Remove detaches the node together with its
    ''' children, and Nodes.Add attaches them as the target's last child.
    ''' </summary>
    Private Function CutAndPasteNode(ByVal tnSource As ProfileEditorTreeNode, ByVal tnTarget As ProfileEditorTreeNode) As Boolean

        'Don't put a node into one of its descendents!

        If TreeViewWrapper.TreeNodeIsDescendant(tnTarget, tnSource) Then

            Return False

        Else 'Copy source node and all of its descendents to targetNode

            tnSource.Remove()
            tnTarget.Nodes.Add(tnSource)

        End If

    End Function
    ''' <summary>
    ''' After a paste, the parent of the pasted node sorts its children by folder code and name,
    ''' then renames duplicate siblings. Sorting runs first, and nothing happens for a null or root
    ''' node.
    ''' </summary>
    Private Sub mvarTreeViewWrapper_AfterMenuPaste(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperPasteEventArgs) Handles mvarTreeViewWrapper.AfterMenuPaste
        'We probably renamed some nodes when we pasted the clipboard contents into
        'SelectedNode as child.
        Dim tnNewFolder As ProfileEditorTreeNode
        Dim tnParent As ProfileEditorTreeNode

        tnNewFolder = CType(e.SelectedNode, ProfileEditorTreeNode)
        If tnNewFolder Is Nothing OrElse tnNewFolder.Parent Is Nothing Then Exit Sub

        tnParent = CType(tnNewFolder.Parent, ProfileEditorTreeNode)
        tnParent.ReorderChildNodesByFolderCodeAndName()

        tnParent.RenameDuplicateSibling()

    End Sub
#End Region

#End Region

End Class
#End Region
