' Builds a checkbox tree of the project's areas, systems, subsystems and, optionally, device parts
' from the project database, and reports the user's choice back to the caller. Load fills the tree
' in a fixed order: areas first, then systems that look up their area node, then device parts that
' look up their system node by ID. Set AutoSetIsDsreSelected and AddDevicePartsToSystemNodes
' before the form is first shown. With AutoSetIsDsreSelected on, the checks are seeded from the
' IsDsreSelected columns and written back on OK. The form hides rather than closes, so callers can
' read the Get... functions, SelectedSystemCount and ErrorMessage afterwards.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports Aldenor.Data
Imports Aldenor.Windows.Forms
Imports Aldenor.Windows.Forms.SwTreeView
Imports Aldenor.Windows
Imports Aldenor.IO

Partial Public Class frmAreaSystemSelector
    Inherits System.Windows.Forms.Form

    Dim mcollImageTags As New Collection

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " TreeView "

    ''' <summary>
    ''' WithEvents lets mvarTreeViewWrapper_AfterCheck receive check changes; it is assigned in Load
    ''' before any node is created, because every node constructor takes the wrapper.
    ''' </summary>
    Dim WithEvents mvarTreeViewWrapper As SwTreeViewWrapper
    Public Property TreeViewWrapper() As SwTreeViewWrapper
        Get
            Return mvarTreeViewWrapper
        End Get
        Set(ByVal Value As SwTreeViewWrapper)
            mvarTreeViewWrapper = Value
        End Set
    End Property

    ''' <summary>
    ''' Assumes CreateNewTree has already added the project node, so this fails if it is called
    ''' before the first Load; the cast from TreeNode relies on Option Strict Off.
    ''' </summary>
    Private Function TreeViewRoot() As AreaSystemSelectorTreeNode
        Return TreeView1.Nodes(0)
    End Function

    Private Function TreeViewSelectedNode() As AreaSystemSelectorTreeNode
        Return TreeView1.SelectedNode
    End Function

#End Region

#Region " Properties "

    ''' <summary>
    ''' When True, the checks are taken from the database IsDsreSelected values at load, and OK
    ''' writes them back through SetIsDsreSelected.
    ''' </summary>
    Dim mvarAutoSetIsDsreSelected As Boolean
    Public Property AutoSetIsDsreSelected() As Boolean
        Get
            Return mvarAutoSetIsDsreSelected
        End Get
        Set(ByVal Value As Boolean)
            mvarAutoSetIsDsreSelected = Value
        End Set
    End Property

    ''' <summary>
    ''' Read only on the first Load, so changing it later has no effect on the tree.
    ''' </summary>
    Dim mvarAddDevicePartsToSystemNodes As Boolean
    Public Property AddDevicePartsToSystemNodes() As Boolean
        Get
            Return mvarAddDevicePartsToSystemNodes
        End Get
        Set(ByVal Value As Boolean)
            mvarAddDevicePartsToSystemNodes = Value
        End Set
    End Property

    Dim mvarErrorMessage As String
    Public Property ErrorMessage() As String
        Get
            Return mvarErrorMessage
        End Get
        Set(ByVal Value As String)
            mvarErrorMessage = Value
        End Set
    End Property

    ''' <summary>
    ''' -1 means not computed yet: the getter then counts GetSelectedSystems once and caches it. The
    ''' cached value is not refreshed if checks change later; btnOK overwrites it with the count
    ''' from SetIsDsreSelected.
    ''' </summary>
    Dim mvarSelectedSystemCount As Integer = -1
    Public Property SelectedSystemCount() As Integer
        Get
            If mvarSelectedSystemCount = -1 Then
                mvarSelectedSystemCount = GetSelectedSystems().Count
            End If
            Return mvarSelectedSystemCount
        End Get
        Set(ByVal Value As Integer)
            mvarSelectedSystemCount = Value
        End Set
    End Property

#End Region

#Region " GetSelectedSystems "

    Public Function GetSelectedSystems() As ArrayList
        Dim alFiles As New ArrayList
        GetSelectedSystems(TreeViewRoot, alFiles)
        Return alFiles
    End Function

    ''' <summary>
    ''' The recursion stops at a system or subsystem node whether or not it is checked, so nothing
    ''' beneath such a node is examined. Area nodes, including the root, are only walked through and
    ''' never added.
    ''' </summary>
    Private Sub GetSelectedSystems(ByVal tnNode As AreaSystemSelectorTreeNode, ByVal alFiles As ArrayList)
        If tnNode.IsSystemTreeNodeType() OrElse tnNode.IsSubSystemTreeNodeType() Then
            If tnNode.Checked Then alFiles.Add(tnNode.VsdSystem)
        Else
            For Each tnChild As AreaSystemSelectorTreeNode In tnNode.Nodes
                GetSelectedSystems(tnChild, alFiles)
            Next
        End If
    End Sub

#End Region

#Region " Load "

    Private Sub frmAreaSystemSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The static flag keeps the database loading to the first Load; the expand and select
        ' formatting below runs on every Load.
        Static mblnLoaded As Boolean
        If Not mblnLoaded Then
            gDsGlobals.LoadDialogParametersFromIni(Me)   ' Get size and location parameters from .ini

            TreeView1.ImageList = ImageList1
            ' Red pixels in the bitmaps are drawn as transparent.
            ImageList1.TransparentColor = Color.Red

            TreeViewWrapper = New SwTreeViewWrapper(TreeView1, Nothing, SwTreeViewWrapperFlags.OnCheckSelect, GetType(AreaSystemSelectorTreeNode))
            LoadImages(ImageList1)

            ' An area load error is shown but not fatal; systems still load and fall back to the
            ' root node when their area is missing.
            ErrorMessage = LoadAreaTree()
            If ErrorMessage <> "" Then MessageBox.Show(ErrorMessage)
            ' Order matters: LoadSystems needs the area nodes to exist, and LoadDeviceParts needs
            ' the system nodes.
            LoadSystems()
            If AddDevicePartsToSystemNodes Then
                LoadDeviceParts()
            End If
        End If

        '' Format the display of the TreeView control
        TreeView1.BeginUpdate()
        TreeView1.ExpandAll()
        ' Selecting the root after ExpandAll scrolls the view back to the top of the fully
        ' expanded tree.
        TreeView1.SelectedNode = TreeViewRoot()
        TreeViewRoot.EnsureVisible()

        TreeView1.EndUpdate()

        mblnLoaded = True
    End Sub

    ''' <summary>
    ''' Each bitmap is registered with the wrapper under the key given as its second argument; the
    ''' imgList argument is not used.
    ''' </summary>
    Private Sub LoadImages(ByVal imgList As ImageList)
        TreeViewWrapper.LoadImageFromAssembly("FolderClosed.bmp", "Area")

        TreeViewWrapper.LoadImageFromAssembly("VisioFile.bmp", "VisioSystem")
        TreeViewWrapper.LoadImageFromAssembly("VisioFileSmaller.bmp", "VisioSubSystem")
        TreeViewWrapper.LoadImageFromAssembly("ExcelFile.bmp", "ExcelSystem")
        TreeViewWrapper.LoadImageFromAssembly("ExcelFileSmaller.bmp", "ExcelSubSystem")
        TreeViewWrapper.LoadImageFromAssembly("DevicePart.bmp", "DevicePart")
    End Sub

#End Region

#Region " OK, Cancel "

    ''' <summary>
    ''' DialogResult is set before any database work, so a failed write still returns OK, with the
    ''' failure left in ErrorMessage.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        gDsGlobals.SaveDialogParametersToIni(Me)   ' Save size and location parameters to .ini
        DialogResult = DialogResult.OK
        If AutoSetIsDsreSelected Then
            Dim strError As String
            Dim swCmdProjectDb As SwDbCommand = gDsGlobals.GetProjectDbCommand(strError)
            If swCmdProjectDb IsNot Nothing Then
                Dim intSelectedSystemCount As Integer
                strError = SetIsDsreSelected(swCmdProjectDb, intSelectedSystemCount)
                swCmdProjectDb.CloseConnection()
                ' SelectedSystemCount changes only when a command was obtained; otherwise
                ' ErrorMessage takes the error from GetProjectDbCommand.
                SelectedSystemCount = intSelectedSystemCount
            End If
            ErrorMessage = strError
        End If
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Clears IsDsreSelected on every area and system row first, so rows whose nodes are unchecked
    ''' end up False, and then sets True for each checked node. Area nodes use NodeNumber as the ID,
    ''' while all other nodes use their VsdSystem ID. The checked root has NodeNumber -1, so it
    ''' produces "WHERE VsdAreaID = -1". It stops at the first failing update, and updates already
    ''' executed stay in place.
    ''' </summary>
    Public Function SetIsDsreSelected(ByVal swCmdProjectDb As SwDbCommand, ByRef intSelectedSystemCount As Integer) As String
        Dim strError As String
        Dim strSql As String

        '' Reset IsSelected for all nodes
        swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdAreas_ResetIsDsreSelected(), strError)
        If strError <> "" Then Return strError
        swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdSystems_ResetIsDsreSelected(), strError)
        If strError <> "" Then Return strError

        '' Update IsDsreSelected for all selected nodes
        Dim alSelectedNodes As ArrayList = GetSelectedNodes()
        intSelectedSystemCount = 0
        For Each tnNode As AreaSystemSelectorTreeNode In alSelectedNodes
            If tnNode.NodeType = AreaSystemSelectorTreeNodeType.Area Then
                strSql = "UPDATE VsdAreas SET IsDsreSelected = True WHERE VsdAreaID = " & tnNode.NodeNumber.ToString()
            Else
                strSql = "UPDATE VsdSystems SET IsDsreSelected = True WHERE VsdSystemID = " & tnNode.VsdSystem.VsdSystemID
                ' Counts every checked non-area node. A placeholder system node shares its
                ' VsdSystem with its first subsystem, so if both are checked, the same row is
                ' updated twice and the count rises by 2.
                intSelectedSystemCount += 1
            End If

            swCmdProjectDb.ExecuteNonQuery(strSql, strError)
            If strError <> "" Then Exit For
        Next
        Return strError
    End Function

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        gDsGlobals.SaveDialogParametersToIni(Me)   ' Save size and location parameters to .ini
        DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub mvarTreeViewWrapper_AfterCheck(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.AfterCheck
        ' Keeps OK enabled only while at least one node in the tree is checked.
        btnOK.Enabled = TreeViewWrapper.AnyCheckedNodes(TreeViewRoot())
    End Sub

#End Region

#Region " GetSelectedNodes "

    Public Function GetSelectedNodes() As ArrayList
        Dim alFiles As New ArrayList
        GetSelectedNodes(TreeViewRoot, alFiles)
        Return alFiles
    End Function

    ''' <summary>
    ''' Pre-order walk, so a checked parent appears before its checked children. Every node type is
    ''' included, the root as well.
    ''' </summary>
    Private Sub GetSelectedNodes(ByVal tnNode As AreaSystemSelectorTreeNode, ByVal alFiles As ArrayList)
        If tnNode.Checked Then alFiles.Add(tnNode)
        For Each tnChild As AreaSystemSelectorTreeNode In tnNode.Nodes
            GetSelectedNodes(tnChild, alFiles)
        Next
    End Sub

#End Region

#Region " Unselect All, Select All "

    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click
        TreeView1.ExpandAll()
    End Sub

    ''' <summary>
    ''' Clears every node from the root down, so OK can be disabled directly without a fresh scan.
    ''' </summary>
    Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnselectAll.Click
        UnselectAll(TreeViewRoot)
        btnOK.Enabled = False
    End Sub

    Private Sub UnselectAll(ByVal tnNode As AreaSystemSelectorTreeNode)
        tnNode.Checked = False
        For Each tnChild As AreaSystemSelectorTreeNode In tnNode.Nodes
            UnselectAll(tnChild)
        Next
    End Sub

#End Region

#Region " Create Area Tree, Load Areas "

    ''' <summary>
    ''' The root is an Area-type node with an empty name and number -1; its visible text is replaced
    ''' with the project name.
    ''' </summary>
    Private Sub CreateNewTree(ByVal strProjectName As String)
        TreeView1.Nodes.Clear()
        Dim tnCurProject As New AreaSystemSelectorTreeNode(AreaSystemSelectorTreeNodeType.Area, TreeViewWrapper, "", -1)
        tnCurProject.Text = strProjectName
        TreeView1.Nodes.Add(tnCurProject)
    End Sub

    ''' <summary>
    ''' Returns the database error text, or whatever strError holds on success. Both failure GoTo
    ''' jumps pass through DbClose, so the database is closed on every path.
    ''' </summary>
    Private Function LoadAreaTree() As String
        CreateNewTree(gDsGlobals.Project.ProjectName)

        '' Open Project.mdb
        Dim blnCreated As Boolean
        Dim strError As String
        Dim prjDb As New ProjectDb(gDsGlobals)
        Dim swCmdProjectDb As SwDbCommand = prjDb.DbOpen(blnCreated, strError)
        If swCmdProjectDb Is Nothing Then GoTo CloseDbAndReturn

        '' Read the MechArea table
        Dim strSql As String = "SELECT * FROM VsdAreas ORDER BY AreaDisplayOrder"
        Dim dtAreas As DataTable = swCmdProjectDb.ExecuteDataTable(strSql, "Areas", strError)
        If dtAreas Is Nothing Then GoTo CloseDbAndReturn

        Dim intMaxAreaNodeNumber As Integer
        For Each drArea As DataRow In dtAreas.Rows

            ' Missing or null values default to an empty path, ID 0 and the boolean helper's
            ' default.
            Dim strAreaFullPath As String = SwDataRow.GetStringValue(drArea, "AreaFullPath", "", "")
            Dim intVsdAreaID As Integer = SwDataRow.GetIntegerValue(drArea, "VsdAreaID", 0, 0)
            Dim blnIsDsreSelected As Boolean = SwDataRow.GetBooleanValue(drArea, "IsDsreSelected")
            ' Tracks the largest area ID so that NextNodeNumber starts after it. For IDs 3, 7 and
            ' 5 it becomes 8, and with no rows it becomes 1.
            intMaxAreaNodeNumber = Math.Max(intMaxAreaNodeNumber, intVsdAreaID)
            Dim strAreaName As String = Types.SwString.StrStripValueRev(strAreaFullPath, ".")
            Dim tnParentNode As AreaSystemSelectorTreeNode = FindAreaNode(strAreaFullPath)
            If tnParentNode Is Nothing Then tnParentNode = TreeViewRoot()

            Dim tnNewArea As New AreaSystemSelectorTreeNode(AreaSystemSelectorTreeNodeType.Area, TreeViewWrapper, strAreaName, intVsdAreaID)
            If AutoSetIsDsreSelected Then
                tnNewArea.Checked = blnIsDsreSelected
                If blnIsDsreSelected Then
                    ' OK is enabled here as well, so a preselected tree can be confirmed without
                    ' the user checking anything first.
                    btnOK.Enabled = True
                End If
            End If
            tnParentNode.AddNewChildAfterLastArea(tnNewArea)
        Next
        AreaSystemSelectorTreeNode.NextNodeNumber = intMaxAreaNodeNumber + 1

        '' Close the database
CloseDbAndReturn:
        ' blnCreated from DbOpen is passed back so that DbClose can act on how the database was
        ' opened.
        prjDb.DbClose(blnCreated)
        Return strError
    End Function

    ''' <summary>
    ''' Walks the dotted path one segment at a time from the root. "A.B" finds the root child with
    ''' text "A", then that node's child with text "B"; any missing segment returns Nothing.
    ''' </summary>
    Private Function FindAreaNode(ByVal strAreaFullPath As String) As AreaSystemSelectorTreeNode
        Dim astrAreaName() As String = strAreaFullPath.Split(New Char() {"."c})
        Dim tnCurrent As AreaSystemSelectorTreeNode = TreeViewRoot()
        For Each strAreaName As String In astrAreaName
            tnCurrent = tnCurrent.FindChildNodeByText(strAreaName)
            If tnCurrent Is Nothing Then Return Nothing
        Next
        Return tnCurrent
    End Function

#End Region

#Region " Load Systems "

    ''' <summary>
    ''' Each system record becomes a node under its area node, or under the root when VsdAreaID is 0
    ''' or below or no area node matches. The file extension picks the node type: "vsd" in any case
    ''' gives a Visio node, and anything else gives an Excel node.
    ''' </summary>
    Private Sub LoadSystems()
        Dim aryExtendedTable As New ProjectDbVsdSystemTable(gDsGlobals.GetProjectDbConnection())
        Dim strSql As String = ProjectDb.qryVsdSystems_Extended()
        aryExtendedTable.LoadFromDatabase(strSql, ProjectDbVsdSystemTableGeneratedBase.LoadFromDatabaseFlags.None)

        '' Add systems and subsystems
        Dim tnRootNode As AreaSystemSelectorTreeNode = TreeViewRoot()
        For Each exSystem As ProjectDbVsdSystem In aryExtendedTable.GetCollection(False)
            Dim tnParentNode As AreaSystemSelectorTreeNode
            If exSystem.VsdAreaID > 0 Then
                tnParentNode = tnRootNode.FindChildByAreaId(exSystem.VsdAreaID)
            Else
                tnParentNode = Nothing
            End If
            If tnParentNode Is Nothing Then tnParentNode = tnRootNode

            ' Records with a subsystem are grouped under a system node named after System. That
            ' node is created the first time the name is seen under this parent, as a placeholder
            ' with TypicalOf 1. It takes its record, file type and initial check from that first
            ' subsystem record.
            If exSystem.SubSystem <> String.Empty Then
                ' Only children of this parent are searched, so the same system name under two
                ' areas yields two separate system nodes.
                Dim tnSystemNode As AreaSystemSelectorTreeNode = tnParentNode.FindChildBySystemName(exSystem.System)
                If tnSystemNode Is Nothing Then
                    ''Create the system
                    Dim tvTreeNodeType As AreaSystemSelectorTreeNodeType
                    If SwFile.FileSpecFileExt(exSystem.FileName).ToLower = "vsd" Then
                        tvTreeNodeType = AreaSystemSelectorTreeNodeType.VisioSystem
                    Else
                        tvTreeNodeType = AreaSystemSelectorTreeNodeType.ExcelSystem
                    End If
                    tnSystemNode = New AreaSystemSelectorTreeNode(tvTreeNodeType, TreeViewWrapper, exSystem.System, -1)
                    tnSystemNode.VsdSystem = exSystem
                    tnSystemNode.TypicalOf = 1
                    tnSystemNode.IsPlaceHolderSystem = True
                    If AutoSetIsDsreSelected Then
                        tnSystemNode.Checked = exSystem.IsDsreSelected
                    End If
                    tnSystemNode.UpdateSystemNodeText()                 '' Add typical-of number to name in Typical System mode

                    tnParentNode.Nodes.Add(tnSystemNode)
                End If

                Dim tnSubSystemNode As AreaSystemSelectorTreeNode
                Dim tvTreeNodeType2 As AreaSystemSelectorTreeNodeType
                If SwFile.FileSpecFileExt(exSystem.FileName).ToLower = "vsd" Then
                    tvTreeNodeType2 = AreaSystemSelectorTreeNodeType.VisioSubSystem
                Else
                    tvTreeNodeType2 = AreaSystemSelectorTreeNodeType.ExcelSubSystem
                End If
                ' Subsystem nodes keep the record's own TypicalOf, but UpdateSystemNodeText is not
                ' called for them.
                tnSubSystemNode = New AreaSystemSelectorTreeNode(tvTreeNodeType2, TreeViewWrapper, exSystem.SubSystem, -1)
                tnSubSystemNode.VsdSystem = exSystem
                tnSubSystemNode.TypicalOf = exSystem.TypicalOf
                If AutoSetIsDsreSelected Then
                    tnSubSystemNode.Checked = exSystem.IsDsreSelected
                End If

                tnSystemNode.Nodes.Add(tnSubSystemNode)
            Else
                '' No subsystems
                Dim tnSystemNode As AreaSystemSelectorTreeNode
                Dim tvTreeNodeType As AreaSystemSelectorTreeNodeType
                If SwFile.FileSpecFileExt(exSystem.FileName).ToLower = "vsd" Then
                    tvTreeNodeType = AreaSystemSelectorTreeNodeType.VisioSystem
                Else
                    tvTreeNodeType = AreaSystemSelectorTreeNodeType.ExcelSystem
                End If
                tnSystemNode = New AreaSystemSelectorTreeNode(tvTreeNodeType, TreeViewWrapper, exSystem.System, -1)
                tnSystemNode.VsdSystem = exSystem
                tnSystemNode.TypicalOf = exSystem.TypicalOf
                tnSystemNode.UpdateSystemNodeText()
                If AutoSetIsDsreSelected Then
                    tnSystemNode.Checked = exSystem.IsDsreSelected
                End If

                tnParentNode.Nodes.Add(tnSystemNode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any query error is dropped silently, and the tree keeps just its areas and systems.
    ''' </summary>
    Private Sub LoadDeviceParts()
        Dim strError As String = String.Empty

        Dim strSql As String = ProjectDb.qryVsdDevices_GetDevicePartList()
        Dim dtDevices As DataTable = gDsGlobals.GetProjectDbConnection.ExecuteDataTable(strSql, "Devices", strError)
        If dtDevices Is Nothing Then Exit Sub

        For Each drDevice As DataRow In dtDevices.Rows
            Dim vsdPart As ProjectDbVsdPart = ProjectDbVsdPart.LoadFromDatabase(drDevice)
            Dim intVsdSystemID As Integer = SwDataRow.GetIntegerValue(drDevice, "VsdSystemID", 0, 0)
            ' Device rows whose VsdSystemID matches no system node are skipped.
            Dim tnSystemNode As AreaSystemSelectorTreeNode = FindSystemNode(TreeViewRoot(), intVsdSystemID)
            If tnSystemNode IsNot Nothing Then
                ' No Nodes.Add follows; the system node is passed to the constructor instead, and
                ' the local variable is not used after this.
                Dim tnDeviceNode As AreaSystemSelectorTreeNode = New AreaSystemSelectorTreeNode(tnSystemNode, vsdPart, TreeViewWrapper)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Depth-first, parent before children, and it returns the first match. A placeholder system
    ''' node therefore wins over its first subsystem, which holds the same record. Nodes without a
    ''' VsdSystem are passed over but still searched below.
    ''' </summary>
    Public Function FindSystemNode(ByVal tnNode As AreaSystemSelectorTreeNode, ByVal intVsdSystemID As Integer) As AreaSystemSelectorTreeNode
        If tnNode.VsdSystem IsNot Nothing AndAlso tnNode.VsdSystem.VsdSystemID = intVsdSystemID Then
            Return tnNode
        End If

        For Each tnChild As AreaSystemSelectorTreeNode In tnNode.Nodes
            Dim tnResult As AreaSystemSelectorTreeNode = FindSystemNode(tnChild, intVsdSystemID)
            If tnResult IsNot Nothing Then
                Return tnResult
            End If
        Next

        Return Nothing
    End Function

#End Region

#Region " GetSelectedDeviceParts "

    Public Function GetSelectedDeviceParts() As List(Of ProjectDbVsdPart)
        Dim alFiles As New List(Of ProjectDbVsdPart)
        GetSelectedDeviceParts(TreeViewRoot, alFiles)
        Return alFiles
    End Function

    ''' <summary>
    ''' The recursion stops at part nodes; every other node type, checked or not, is walked through
    ''' to reach parts beneath it.
    ''' </summary>
    Private Sub GetSelectedDeviceParts(ByVal tnNode As AreaSystemSelectorTreeNode, ByVal listParts As List(Of ProjectDbVsdPart))
        If tnNode.NodeType = AreaSystemSelectorTreeNodeType.VsdPart Then
            If tnNode.Checked Then listParts.Add(tnNode.VsdPart)
        Else
            For Each tnChild As AreaSystemSelectorTreeNode In tnNode.Nodes
                GetSelectedDeviceParts(tnChild, listParts)
            Next
        End If
    End Sub

#End Region

End Class
