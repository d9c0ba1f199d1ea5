' Shows a dialog tree of the project's drawing files, grouped into folder nodes by each file's
' relative path and optionally carrying device part nodes under each file, and lets the user check
' files and parts. On first Load the project database is rescanned, then PopulateTree builds the
' tree from the VsdFiles table according to the Include and AddDeviceParts properties, so those
' must be set before the form is first shown. Checkbox clicks cascade down to all children and
' clear checked ancestors, and the OK button stays enabled only while some node is checked. On OK
' the checked files can be written back as IsSelected or IsDsreSelected flags, and callers read
' the result through GetSelectedVsdFiles, GetSelectedDeviceParts, SelectedFileCount and
' ErrorMessage after the form hides.
Imports Aldenor.Data
Imports Aldenor.Drawing
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Types

Public Class frmVsdSelector

#Region " Class-level declarations "

    ''' <summary>
    ''' Filled by PopulateTree from the DS2 connection together with imlImageList; a Nothing result
    ''' aborts tree building with the returned error.
    ''' </summary>
    Private mtblFolderTypeTable As DsFolderTypeTable
    ''' <summary>
    ''' Image list positions are recorded as Images.Count - 1 right after each bitmap is appended,
    ''' so they depend on the order PopulateTree adds them; an index whose image is not loaded stays
    ''' 0.
    ''' </summary>
    Private mintVisioFileImageIndex As Integer
    Private mintVisioPageImageIndex As Integer
    Private mintExcelFileImageIndex As Integer
    Private mintExcelPageImageIndex As Integer
    Private mintDevicePartImageIndex As Integer
    ''' <summary>
    ''' -1 means not yet computed; the getter then counts checked file nodes once and caches the
    ''' result, so later checkbox changes do not update it unless the setter is called.
    ''' </summary>
    Private mvarSelectedFileCount As Integer = -1
    Private mvarAutoSetVsdFilesIsSelected As Boolean
    Private mvarAutoSetIsDsreSelected As Boolean
    Private mvarIncludeExcelFiles As Boolean
    Private mvarIncludeOnlyValveSchedules As Boolean
    Private mvarAddDevicePartsToFileNodes As Boolean
    Private mvarErrorMessage As String

#End Region

#Region " Load and Initialize Form "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

#Region " Property Procedures "

    Public Property AutoSetVsdFilesIsSelected() As Boolean
        Get
            Return mvarAutoSetVsdFilesIsSelected
        End Get
        Set(ByVal Value As Boolean)
            mvarAutoSetVsdFilesIsSelected = Value
        End Set
    End Property

    Public Property AutoSetIsDsreSelected() As Boolean
        Get
            Return mvarAutoSetIsDsreSelected
        End Get
        Set(ByVal Value As Boolean)
            mvarAutoSetIsDsreSelected = Value
        End Set
    End Property

    Public Property IncludeExcelFiles() As Boolean
        Get
            Return mvarIncludeExcelFiles
        End Get
        Set(ByVal Value As Boolean)
            mvarIncludeExcelFiles = Value
        End Set
    End Property

    Public Property IncludeOnlyValveSchedules() As Boolean
        Get
            Return mvarIncludeOnlyValveSchedules
        End Get
        Set(ByVal Value As Boolean)
            mvarIncludeOnlyValveSchedules = Value
            ' Valve schedules are Excel files, so turning this on forces IncludeExcelFiles on and
            ' makes PopulateTree load the Excel bitmap; turning it off leaves IncludeExcelFiles
            ' unchanged.
            If Value = True Then
                IncludeExcelFiles = True
            End If
        End Set
    End Property

    Public Property AddDevicePartsToFileNodes() As Boolean
        Get
            Return mvarAddDevicePartsToFileNodes
        End Get
        Set(ByVal Value As Boolean)
            mvarAddDevicePartsToFileNodes = Value
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return mvarErrorMessage
        End Get
        Set(ByVal Value As String)
            mvarErrorMessage = Value
        End Set
    End Property

    Public Property SelectedFileCount() As Integer
        Get
            ' Lazy count: for example with two file nodes checked and no prior set, the first read
            ' stores and returns 2; after btnOK stores 3, reads return 3 without recounting.
            If mvarSelectedFileCount = -1 Then
                mvarSelectedFileCount = GetSelectedVsdFiles.Count
            End If
            Return mvarSelectedFileCount
        End Get
        Set(ByVal Value As Integer)
            mvarSelectedFileCount = Value
        End Set
    End Property

#End Region

#Region " Form Buttons "

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim strError As String
        Dim cmdProjectDb As SwDbCommand
        Dim intSelectedFileCount As Integer

        ' Dialog settings are saved on both OK and Cancel, so the next Load restores them either
        ' way.
        gDsGlobals.SaveDialogParametersToIni(Me)
        Me.DialogResult = DialogResult.OK

        ' Database work happens only when a caller asked for selections to be persisted; otherwise
        ' OK only records DialogResult.
        If AutoSetVsdFilesIsSelected OrElse AutoSetIsDsreSelected Then
            ' Open Project DB connection
            cmdProjectDb = gDsGlobals.GetProjectDbCommand(strError)

            If Not cmdProjectDb Is Nothing Then
                If AutoSetVsdFilesIsSelected Then strError = SetVsdFilesIsSelected(cmdProjectDb, intSelectedFileCount)
                ' The DSRE flags are written only if the file flags (when requested) succeeded;
                ' both calls count the same checked file nodes, so the second overwrites the count
                ' with the same value.
                If AutoSetIsDsreSelected AndAlso strError = "" Then strError = SetIsDsreSelected(cmdProjectDb, intSelectedFileCount)
                cmdProjectDb.CloseConnection()
                ' Runs even when a call failed; a failure before the count is assigned leaves
                ' intSelectedFileCount at 0, and since 0 is not the -1 sentinel, the getter will
                ' report 0 rather than recount.
                SelectedFileCount = intSelectedFileCount
            End If
            ' Also receives the connection error when the command could not be opened, in which
            ' case SelectedFileCount is not touched.
            ErrorMessage = strError
        End If

        ' Hiding instead of closing keeps the instance alive so the caller can still read the tree
        ' selections and properties, and a later show reuses the already built tree.
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        gDsGlobals.SaveDialogParametersToIni(Me)
        Me.DialogResult = DialogResult.Cancel

        Me.Hide()

    End Sub

    ''' <summary>
    ''' Returns the ProjectDbVsdFile objects of checked file nodes in depth-first tree order; an
    ''' empty list when none are checked.
    ''' </summary>
    Public Function GetSelectedVsdFiles() As ArrayList

        Dim alFiles As New ArrayList
        GetSelectedVsdFiles(tvVsdFiles_Root, alFiles)
        Return alFiles

    End Function

    Private Sub GetSelectedVsdFiles(ByVal tnNode As VsdSelectorTreeNode, _
            ByVal alFiles As ArrayList)

        Dim tnChild As VsdSelectorTreeNode

        ' Recursion stops at file nodes, so part nodes below them are never visited, and a checked
        ' folder adds nothing by itself.
        If tnNode.TreeNodeType = VsdSelectorTreeNodeType.VisioFile Then
            If tnNode.Checked Then
                alFiles.Add(tnNode.VsdFile)
            End If
        Else
            For Each tnChild In tnNode.Nodes
                GetSelectedVsdFiles(tnChild, alFiles)
            Next
        End If

    End Sub

    Public Function GetSelectedDeviceParts() As List(Of ProjectDbVsdPart)

        Dim listParts As New List(Of ProjectDbVsdPart)
        GetSelectedDeviceParts(tvVsdFiles_Root, listParts)
        Return listParts

    End Function

    Private Sub GetSelectedDeviceParts(ByVal tnNode As VsdSelectorTreeNode, _
            ByVal listParts As List(Of ProjectDbVsdPart))

        Dim tnChild As VsdSelectorTreeNode

        ' Walks through folders and files down to part nodes; only checked part nodes contribute,
        ' regardless of whether their file node is checked.
        If tnNode.TreeNodeType = VsdSelectorTreeNodeType.VsdPart Then
            If tnNode.Checked Then
                listParts.Add(tnNode.VsdPart)
            End If
        Else
            For Each tnChild In tnNode.Nodes
                GetSelectedDeviceParts(tnChild, listParts)
            Next
        End If

    End Sub

    Public Function SetVsdFilesIsSelected(ByVal swCmdProjectDb As SwDbCommand, _
            ByRef intSelectedFileCount As Integer) As String

        Dim strError As String
        Dim colSelectedFiles As ArrayList
        Dim pdbFile As ProjectDbVsdFile
        Dim strSQL As String

        ' Clearing every row's flag first is what makes unchecked files end up False; without it,
        ' files selected in an earlier session would stay flagged.
        swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdFiles_ResetIsSelected, strError)
        If strError <> "" Then
            Return strError
        End If

        colSelectedFiles = GetSelectedVsdFiles()

        ' One UPDATE per checked file, keyed by FileID; the first failure returns immediately,
        ' leaving earlier rows already updated and intSelectedFileCount unassigned.
        For Each pdbFile In colSelectedFiles

            strSQL = "UPDATE VsdFiles SET IsSelected = True " & _
                "WHERE FileID = " & pdbFile.FileID.ToString
            swCmdProjectDb.ExecuteNonQuery(strSQL, strError)
            If strError <> "" Then
                Return strError
            End If
        Next
        intSelectedFileCount = colSelectedFiles.Count

        Return strError

    End Function

    Public Function SetIsDsreSelected(ByVal swCmdProjectDb As SwDbCommand, _
            ByRef intSelectedFileCount As Integer) As String

        Dim strError As String
        Dim colSelectedFiles As ArrayList
        Dim pdbFile As ProjectDbVsdFile
        Dim strSQL As String

        ' Same reset-then-set sequence as SetVsdFilesIsSelected but for IsDsreSelected, which
        ' PopulateTreeAddVisioFile reads back to pre-check files the next time the dialog is
        ' built.
        swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdFiles_ResetIsDsreSelected, strError)
        If strError <> "" Then
            Return strError
        End If

        colSelectedFiles = GetSelectedVsdFiles()

        For Each pdbFile In colSelectedFiles

            strSQL = "UPDATE VsdFiles SET IsDsreSelected = True " & _
                "WHERE FileID = " & pdbFile.FileID.ToString
            swCmdProjectDb.ExecuteNonQuery(strSQL, strError)
            If strError <> "" Then
                Return strError
            End If
        Next
        intSelectedFileCount = colSelectedFiles.Count

        Return strError

    End Function

#End Region

#Region " Private Code "

    Private Sub frmVsdSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A Static local in an instance method lasts for the life of this form instance. Load
        ' events after a successful load therefore keep the existing tree and only reset its expansion.
        Static boolLoaded As Boolean
        Dim boolIsProjectDbNew As Boolean
        Dim strError As String

        If boolLoaded = True Then
            SetInitialView()

        Else
            'NOTE: Project Db should already be open
            ' - Don't call PopulateTree() until after all work is done with Project Db
            gDsGlobals.LoadDialogParametersFromIni(Me)
            Dim pdbProject As New ProjectDb(gDsGlobals)
            ' The scan updates the project database before PopulateTree reads the VsdFiles table,
            ' which is why tree building must wait until this succeeds.
            strError = pdbProject.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, boolIsProjectDbNew, Me)
            If strError = "" Then
                strError = PopulateTree()
            End If
        End If

        ' boolLoaded is set only on success, so a failed Load rescans and repopulates in full on
        ' the next Load.
        If strError = "" Then boolLoaded = True
        If strError <> "" Then
            ' Guarantees a root node exists so tvVsdFiles_Root, which reads Nodes(0), does not
            ' fail in later calls such as the OK handler or GetSelectedVsdFiles.
            If tvVsdFiles.Nodes.Count = 0 Then tvVsdFiles.Nodes.Add(New VsdSelectorTreeNode(Nothing, "00" & gDsGlobals.Project.ProjectName))
            MessageBox.Show("Unable to start Print Manager: " & strError, _
                "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

    Private Function tvVsdFiles_Root() As VsdSelectorTreeNode

        ' Assumes at least one node exists; Load adds a root even on failure.
        Return tvVsdFiles.Nodes.Item(0)

    End Function

    ''' <summary>
    ''' Steps run in order: folder type table, bitmaps, file query, tree rebuild, optional part
    ''' nodes, initial expansion; each early failure returns its error before the tree is touched.
    ''' </summary>
    Private Function PopulateTree() As String

        Dim pdbProject As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim imgVisioFile, imgExcelFile, imgDevicePart As Image
        Dim tblVsdFiles As ProjectDbVsdFileTable
        Dim dr As DataRow
        Dim pdbFile As ProjectDbVsdFile
        Dim strSQL As String
        Dim tvnNode As VsdSelectorTreeNode
        Dim connProjectDb As SwDbConnection
        Dim dtParts As DataTable
        Dim pdbPart As ProjectDbVsdPart
        Dim intVsdFileID As Integer
        Dim tnFileNode, tnPartNode As VsdSelectorTreeNode

        'Load Folder Type Table
        mtblFolderTypeTable = DsProject.LoadFolderTypeTable(gDsGlobals.GetDs2Connection, strError, Me.imlImageList)
        If mtblFolderTypeTable Is Nothing Then
            Return strError
        End If

        'Add images to image list
        imgVisioFile = SwImage.LoadImageFromAssembly("VisioFile.bmp", strError)
        If imgVisioFile Is Nothing Then
            Return strError
        Else
            imlImageList.Images.Add(imgVisioFile)
            mintVisioFileImageIndex = imlImageList.Images.Count - 1
        End If

        ' Each bitmap is loaded unconditionally, but a load failure is only fatal when its feature
        ' flag is on; strError from an ignored failure is overwritten by the file query below.
        imgExcelFile = SwImage.LoadImageFromAssembly("ExcelFile.bmp", strError)
        If IncludeExcelFiles Then
            If imgExcelFile Is Nothing Then
                Return strError
            Else
                imlImageList.Images.Add(imgExcelFile)
                mintExcelFileImageIndex = imlImageList.Images.Count - 1
            End If
        End If

        imgDevicePart = SwImage.LoadImageFromAssembly("DevicePart.bmp", strError)
        If AddDevicePartsToFileNodes Then
            If imgDevicePart Is Nothing Then
                Return strError
            Else
                imlImageList.Images.Add(imgDevicePart)
                mintDevicePartImageIndex = imlImageList.Images.Count - 1
            End If
        End If

        'Populate treeview with all Visio files
        tblVsdFiles = New ProjectDbVsdFileTable(gDsGlobals.Project.ProjectDbFullPath)

        ' Query choice: only valve schedules keeps files ending in xls, no Excel keeps files
        ' ending in vsd, otherwise every file; all three keep only IsFileFound rows ordered by
        ' DisplayOrder, which becomes the order nodes are added.
        If IncludeOnlyValveSchedules Then
            strSQL = "SELECT * FROM VsdFiles WHERE IsFileFound = True AND " & _
                "Right(FileName, 3) = 'xls' " & _
                "ORDER BY DisplayOrder"
        Else
            If Not IncludeExcelFiles Then
                strSQL = "SELECT * FROM VsdFiles WHERE IsFileFound = True AND " & _
                    "Right(FileName, 3) = 'vsd' " & _
                    "ORDER BY DisplayOrder"
            Else
                strSQL = "SELECT * FROM VsdFiles WHERE IsFileFound = True " & _
                    "ORDER BY DisplayOrder"
            End If
        End If
        strError = tblVsdFiles.LoadFromDatabase(strSQL, ProjectDbVsdFileTableGeneratedBase.LoadFromDatabaseFlags.ClearTable)
        If strError <> "" Then
            Return strError
        End If

        'Populate TreeView with Visio Files
        tvVsdFiles.BeginUpdate()

        ' Clearing avoids duplicate nodes on repopulation, and the root is added first because
        ' PopulateTreeAddVisioFile and FindFileNode start from Nodes(0).
        tvVsdFiles.Nodes.Clear()
        tvVsdFiles.Nodes.Add(New VsdSelectorTreeNode(Nothing, "00" & gDsGlobals.Project.ProjectName))

        For Each pdbFile In tblVsdFiles.GetCollection(False)

            If IncludeOnlyValveSchedules Then
                Dim strValveSchedulePath As String
                ' The relative file name is mapped to a physical path so its OLE custom property
                ' can be read; only workbooks whose DsScheduleClassName matches the valve schedule
                ' class get a node.
                strValveSchedulePath = pdbProject.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(pdbFile.FileName)
                If SwOleFileProperties.GetCustomPropertyValueString(strValveSchedulePath, "DsScheduleClassName") = "Ds.Schedule.ValveSchedule" Then
                    PopulateTreeAddVisioFile(pdbFile)
                Else
                    'Don't add this file to the Tree
                End If
            Else
                PopulateTreeAddVisioFile(pdbFile)
            End If
        Next

        ' Add device parts to the file nodes
        If AddDevicePartsToFileNodes Then
            ' Each part row is attached to the file node whose FileID matches its VsdFileID; parts
            ' whose file was filtered out of the tree find no node and are dropped.
            strSQL = ProjectDb.qryVsdDevices_GetDevicePartList
            connProjectDb = gDsGlobals.GetProjectDbConnection
            dtParts = connProjectDb.ExecuteDataTable(strSQL, "Devices", strError)
            ' When the part query fails, the tree is still finished and expanded, but strError
            ' carries the failure out of this function, so Load reports an error.
            If Not dtParts Is Nothing Then
                For Each dr In dtParts.Rows
                    pdbPart = ProjectDbVsdPart.LoadFromDatabase(dr)
                    intVsdFileID = SwDataRow.GetIntegerValue(dr, "VsdFileID", 0, 0)
                    tnFileNode = FindFileNode(tvVsdFiles_Root, intVsdFileID)
                    If Not tnFileNode Is Nothing Then
                        ' The node is built with the file node as its parent and the part image
                        ' index, so the local variable itself is not used afterwards.
                        tnPartNode = New VsdSelectorTreeNode(tnFileNode, pdbPart, _
                            mintDevicePartImageIndex)
                    End If
                Next
            End If
        End If

        If AddDevicePartsToFileNodes Then
            'Expand to Device Part Level
            ExpandToVsdParts(tvVsdFiles_Root)
        Else
            'Expand to Visio File Level
            ExpandToVisioFiles(tvVsdFiles_Root)
        End If

        tvVsdFiles_Root.EnsureVisible()
        tvVsdFiles.EndUpdate()

        Return strError

    End Function

    ''' <summary>
    ''' FindFolderNode creates any missing folder nodes along the file's path, so every file lands
    ''' under its full folder chain; no value is returned.
    ''' </summary>
    Private Function PopulateTreeAddVisioFile(ByVal pdbFile As ProjectDbVsdFile) As String

        Dim tnFolderNode As VsdSelectorTreeNode
        Dim tnFileNode As VsdSelectorTreeNode

        'Create Folder nodes for all Visio File paths
        tnFolderNode = FindFolderNode(tvVsdFiles_Root, _
            SwFile.FileSpecPath(pdbFile.FileName, True))

        If tnFolderNode Is Nothing Then
            Exit Function
        End If

        ' Create a node for this Visio or pseudo-Visio (Excel) file
        If SwFile.FileSpecFileExt(pdbFile.FileName).ToLower = "vsd" Then
            tnFileNode = New VsdSelectorTreeNode(tnFolderNode, pdbFile, _
                mintVisioFileImageIndex)
        Else
            tnFileNode = New VsdSelectorTreeNode(tnFolderNode, pdbFile, _
                mintExcelFileImageIndex)
        End If
        If AutoSetIsDsreSelected Then
            ' Setting Checked here fires AfterCheck with TreeViewAction.Unknown, so no cascading
            ' happens while the tree is built, and OK is enabled only when at least one file comes
            ' in pre-checked.
            tnFileNode.Checked = pdbFile.IsDsreSelected
            If pdbFile.IsDsreSelected Then
                tnFileNode.EnsureVisible() ' auto-expand to this level
                btnOK.Enabled = True
            End If
        End If

    End Function

    ''' <summary>
    ''' Used on reloads to restore the default expansion without rebuilding the tree.
    ''' </summary>
    Private Sub SetInitialView()

        tvVsdFiles.BeginUpdate()
        If AddDevicePartsToFileNodes Then
            'Expand to Device Part Level
            ExpandToVsdParts(tvVsdFiles_Root)
        Else
            'Expand to Visio File Level
            ExpandToVisioFiles(tvVsdFiles_Root)
        End If

        tvVsdFiles_Root.EnsureVisible()
        tvVsdFiles.EndUpdate()

    End Sub

    ''' <summary>
    ''' Each call consumes the first segment of strFolderPath and the recursion ends when it becomes
    ''' empty, so for a two-segment path the first call finds or creates the first-level folder and
    ''' the second returns its child.
    ''' </summary>
    Private Function FindFolderNode(ByVal tnParent As VsdSelectorTreeNode, _
            ByVal strFolderPath As String) As VsdSelectorTreeNode

        'Recurses one level of strFolderPath to tnParent's child nodes

        Dim tnFolderNode As VsdSelectorTreeNode
        Dim tnChild As VsdSelectorTreeNode
        Dim strFolderName As String
        Dim strSimpleName As String

        'Extract first level from strFolderPath
        strFolderName = SwString.StrStripValue(strFolderPath, "\")
        ' Existing folders are matched on their Text against the name without its first two
        ' characters, while new nodes are built from the full name, in the same form as the root
        ' node created in Load.
        strSimpleName = Mid(strFolderName, 3)

        'See if first-level name already exists
        For Each tnChild In tnParent.Nodes
            ' Only Folder nodes can match, so a file node with the same text is never reused as a
            ' folder.
            If tnChild.TreeNodeType = VsdSelectorTreeNodeType.Folder AndAlso _
                    tnChild.Text = strSimpleName Then
                tnFolderNode = tnChild
                Exit For
            End If
        Next

        'Create node if it doesn't exist
        If tnFolderNode Is Nothing Then
            tnFolderNode = New VsdSelectorTreeNode(tnParent, strFolderName)
        End If

        'If strFolderPath is empty, return tnFolderNode; else recurse
        If strFolderPath = "" Then
            Return tnFolderNode
        Else
            Return FindFolderNode(tnFolderNode, strFolderPath)
        End If

    End Function

    Private Function FindFileNode(ByVal tnNode As VsdSelectorTreeNode, _
            ByVal intVsdFileID As Integer) As VsdSelectorTreeNode

        Dim tnChild, tnReturn As VsdSelectorTreeNode

        ' Depth-first search; only Folder nodes are descended into, so the root passed in must be
        ' of that type for anything to be found, and a folder with no match falls through to
        ' return Nothing.
        Select Case tnNode.TreeNodeType

            Case VsdSelectorTreeNodeType.Folder
                For Each tnChild In tnNode.Nodes
                    tnReturn = FindFileNode(tnChild, intVsdFileID)
                    If Not tnReturn Is Nothing Then
                        Return tnReturn
                    End If
                Next

            Case VsdSelectorTreeNodeType.VisioFile
                If tnNode.VsdFile.FileID = intVsdFileID Then
                    Return tnNode
                End If

            Case Else
                    Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' The up cascade runs first, then the down cascade, then the OK state is recomputed over the
    ''' whole tree; programmatic changes made by either cascade arrive with Action Unknown and
    ''' return immediately.
    ''' </summary>
    Private Sub tvVsdFiles_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvVsdFiles.AfterCheck

        'Note: AfterCheck is also fired whenever the checkbox state is changed
        ' via code in this routine; those changes have e.Action = Unknown and are ignored.

        'When this is fired:
        '   - Set all children state to match this node
        '   - If this node is unchecked, uncheck its checked parents
        '   - Ensure this node is visible

        If e.Action = TreeViewAction.Unknown Then
            'Not AfterCheck triggered by user mouse/keyboard click
            Exit Sub
        End If

        tvVsdFiles.BeginUpdate()

        'Cascade the state of the checkbox up
        CascadeCheckboxValueUp(e.Node)

        'Cascade the state of the checkbox down
        CascadeCheckboxValueDown(e.Node)

        btnOK.Enabled = AnyCheckedNodes(tvVsdFiles_Root)
        e.Node.EnsureVisible()

        tvVsdFiles.EndUpdate()

    End Sub

    Private Sub CascadeCheckboxValueDown(ByVal tnNode As TreeNode)

        Dim tnChild As TreeNode

        ' Every descendant is set explicitly because the nested AfterCheck events are ignored and
        ' do not cascade further.
        For Each tnChild In tnNode.Nodes
            tnChild.Checked = tnNode.Checked
            CascadeCheckboxValueDown(tnChild)
        Next

    End Sub

    Private Sub CascadeCheckboxValueUp(ByVal tnNode As TreeNode)

        If tnNode Is Nothing Then
            Exit Sub
        End If

        ' Only unchecking propagates upward, and it stops at the first ancestor that is already
        ' unchecked; checking a node never checks its parent. For example, unchecking a file under
        ' a checked folder under a checked root clears the folder and then the root.
        If Not tnNode.Checked Then
            If Not tnNode.Parent Is Nothing AndAlso _
                    tnNode.Parent.Checked Then
                tnNode.Parent.Checked = False
                CascadeCheckboxValueUp(tnNode.Parent)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Counts this node plus all checked descendants, folders and parts included.
    ''' </summary>
    Private Function CheckedNodeCount(ByVal tnNode As VsdSelectorTreeNode) As Integer

        Dim tnChild As VsdSelectorTreeNode
        Dim intReturn As Integer

        If tnNode.Checked Then
            intReturn = 1
        End If

        For Each tnChild In tnNode.Nodes
            intReturn += CheckedNodeCount(tnChild)
        Next

        Return intReturn

    End Function

    ''' <summary>
    ''' Returns on the first checked node found, so any checked folder, file or part enables OK.
    ''' </summary>
    Private Function AnyCheckedNodes(ByVal tnNode As VsdSelectorTreeNode) As Boolean

        Dim tnChild As VsdSelectorTreeNode

        If tnNode.Checked Then
            Return True
        End If

        For Each tnChild In tnNode.Nodes
            If AnyCheckedNodes(tnChild) Then
                Return True
            End If
        Next

        Return False

    End Function

    Private Sub ExpandOrCollapse(ByVal tnNode As TreeNode, ByVal boolExpand As Boolean)

        If boolExpand Then
            tnNode.Expand()
        Else
            tnNode.Collapse()
        End If

    End Sub

    Private Sub SetBoldOrNormal(ByVal tnNode As TreeNode, ByVal boolBolded As Boolean)

        If boolBolded Then
        Else
        End If

    End Sub

    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click
        ' Expands every level, including part nodes, unlike the default views set by the ExpandTo
        ' routines.
        tvVsdFiles.ExpandAll()
    End Sub

    Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnselectAll.Click
        ' The unchecks are programmatic and do not cascade, so the recursion visits every node
        ' itself, and OK is disabled directly because AfterCheck does no recount here.
        UnselectAll(tvVsdFiles_Root)
        btnOK.Enabled = False
    End Sub

    Private Sub UnselectAll(ByVal tnNode As VsdSelectorTreeNode)

        Dim tvnChild As VsdSelectorTreeNode

        tnNode.Checked = False
        For Each tvnChild In tnNode.Nodes
            UnselectAll(tvnChild)
        Next

    End Sub

    ''' <summary>
    ''' Folders are expanded and file nodes collapsed, so files are visible but any part nodes
    ''' beneath them stay hidden.
    ''' </summary>
    Private Sub ExpandToVisioFiles(ByVal tnNode As VsdSelectorTreeNode)

        Dim tnChild As VsdSelectorTreeNode

        Select Case tnNode.TreeNodeType

            Case VsdSelectorTreeNodeType.Folder
                tnNode.Expand()
                For Each tnChild In tnNode.Nodes
                    ExpandToVisioFiles(tnChild)
                Next

            Case VsdSelectorTreeNodeType.VisioFile
                tnNode.Collapse()

            Case VsdSelectorTreeNodeType.VisioPage
        End Select

    End Sub

    ''' <summary>
    ''' Folders and file nodes are expanded and part nodes collapsed, so every part is visible
    ''' directly under its file.
    ''' </summary>
    Private Sub ExpandToVsdParts(ByVal tnNode As VsdSelectorTreeNode)

        Dim tnChild As VsdSelectorTreeNode

        Select Case tnNode.TreeNodeType

            Case VsdSelectorTreeNodeType.Folder, _
                    VsdSelectorTreeNodeType.VisioFile
                tnNode.Expand()
                For Each tnChild In tnNode.Nodes
                    ExpandToVsdParts(tnChild)
                Next

            Case VsdSelectorTreeNodeType.VisioPage

            Case VsdSelectorTreeNodeType.VsdPart
                tnNode.Collapse()
        End Select
    End Sub

#End Region

End Class
