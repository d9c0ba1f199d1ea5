Option Strict On
Option Explicit On

''' <summary>
''' A folder of the project tree. Folders on disk are named with a two-digit folder type code in
''' front of the name the tree shows ("01Plans" shows "Plans" with type "01"); the project root
''' and folders made outside the program have no code.
''' </summary>
Public Class ProjectTreeNode
    Inherits TreeNode

    Private mvarFolderActualName As String
    Private mvarFolderType As String = ""
    Private mvarHasFolderTypePrefix As Boolean
    Private mvarHardcodedActualPath As String = ""

    ''' <summary>
    ''' The node is added to tnParent's children, in name order, when there is a parent. With
    ''' blnParseFolderTypePrefix, a leading two-digit code of strFolderActualName becomes the
    ''' folder type.
    ''' </summary>
    Public Sub New(ByVal tnParent As ProjectTreeNode, ByVal strFolderActualName As String, _
            ByVal blnParseFolderTypePrefix As Boolean)
        MyBase.New()
        If blnParseFolderTypePrefix Then
            FolderActualName = strFolderActualName
        Else
            mvarFolderActualName = strFolderActualName
            Text = strFolderActualName
        End If
        If Not tnParent Is Nothing Then
            ' Siblings stay in the order of their names on disk, whatever order the folders are read in.
            Dim intIndex As Integer = 0
            Do While intIndex < tnParent.Nodes.Count AndAlso _
                    String.Compare(CType(tnParent.Nodes(intIndex), ProjectTreeNode).FolderActualName, mvarFolderActualName, True) <= 0
                intIndex += 1
            Loop
            tnParent.Nodes.Insert(intIndex, Me)
            SetNormalImages()
        End If
    End Sub

    ''' <summary>
    ''' The folder's name on disk. Setting it also sets the type and the shown text from it.
    ''' </summary>
    Public Property FolderActualName() As String
        Get
            Return mvarFolderActualName
        End Get
        Set(ByVal Value As String)
            mvarFolderActualName = Value
            mvarHasFolderTypePrefix = Value.Length >= 2 AndAlso Char.IsDigit(Value, 0) AndAlso Char.IsDigit(Value, 1)
            If mvarHasFolderTypePrefix Then
                mvarFolderType = Value.Substring(0, 2)
                Text = Value.Substring(2)
            Else
                mvarFolderType = ""
                Text = Value
            End If
        End Set
    End Property

    Public Property FolderType() As String
        Get
            Return mvarFolderType
        End Get
        Set(ByVal Value As String)
            mvarFolderType = Value
        End Set
    End Property

    Public ReadOnly Property HasFolderTypePrefix() As Boolean
        Get
            Return mvarHasFolderTypePrefix
        End Get
    End Property

    ''' <summary>
    ''' A fixed folder path (from a DsLauncher) used instead of the path under the parent.
    ''' </summary>
    Public Property HardcodedActualPath() As String
        Get
            Return mvarHardcodedActualPath
        End Get
        Set(ByVal Value As String)
            mvarHardcodedActualPath = Value
        End Set
    End Property

    Public ReadOnly Property ParentProjectTreeNode() As ProjectTreeNode
        Get
            Return TryCast(Parent, ProjectTreeNode)
        End Get
    End Property

    ''' <summary>
    ''' The folder's full path on disk, without a trailing backslash. The root is the project's
    ''' root folder.
    ''' </summary>
    Public Function FolderActualFullPath() As String
        If mvarHardcodedActualPath <> "" Then Return mvarHardcodedActualPath
        If ParentProjectTreeNode Is Nothing Then Return DsGlobals.Current.Project.ProjectRootPath
        Return ParentProjectTreeNode.FolderActualFullPath() & "\" & mvarFolderActualName
    End Function

    ''' <summary>
    ''' The path from the root folder, e.g. "\01Plans\02Mechanical"; "" for the root.
    ''' </summary>
    Public ReadOnly Property FolderActualRelativePath() As String
        Get
            If ParentProjectTreeNode Is Nothing Then Return ""
            Return ParentProjectTreeNode.FolderActualRelativePath & "\" & mvarFolderActualName
        End Get
    End Property

    ''' <summary>
    ''' The node a FolderActualRelativePath leads to from this node, or Nothing when a folder on the
    ''' way is not in the tree.
    ''' </summary>
    Public Function FindRelativeActualChildPath(ByVal strRelativePath As String) As ProjectTreeNode
        Dim tnNode As ProjectTreeNode = Me
        For Each strName As String In strRelativePath.Split("\"c)
            If strName <> "" Then
                tnNode = tnNode.FindChild(strName)
                If tnNode Is Nothing Then Return Nothing
            End If
        Next
        Return tnNode
    End Function

    Public Function ChildFolderExists(ByVal strFolderActualName As String) As Boolean
        Return Not FindChild(strFolderActualName) Is Nothing
    End Function

    Private Function FindChild(ByVal strFolderActualName As String) As ProjectTreeNode
        For Each tnChild As TreeNode In Nodes
            Dim ptnChild As ProjectTreeNode = TryCast(tnChild, ProjectTreeNode)
            If Not ptnChild Is Nothing AndAlso _
                    String.Compare(ptnChild.FolderActualName, strFolderActualName, True) = 0 Then
                Return ptnChild
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Orders the children by their names on disk, so folders sort by type code first.
    ''' </summary>
    Public Sub ResortChildrenOnFolderActualName()
        Dim lstChildren As New List(Of ProjectTreeNode)
        For Each tnChild As TreeNode In Nodes
            lstChildren.Add(CType(tnChild, ProjectTreeNode))
        Next
        lstChildren.Sort(Function(a As ProjectTreeNode, b As ProjectTreeNode) _
            String.Compare(a.FolderActualName, b.FolderActualName, True))
        Dim tnSelected As TreeNode = Nothing
        If Not TreeView Is Nothing Then tnSelected = TreeView.SelectedNode
        Nodes.Clear()
        For Each ptnChild As ProjectTreeNode In lstChildren
            Nodes.Add(ptnChild)
        Next
        If Not tnSelected Is Nothing AndAlso Not TreeView Is Nothing Then TreeView.SelectedNode = tnSelected
    End Sub

    ''' <summary>
    ''' Shows the faded icons, as for a folder cut to the clipboard.
    ''' </summary>
    Public Sub SetFadedImages()
        SetImages(DsFolderTypeTable.FolderImageType.ClosedFaded, DsFolderTypeTable.FolderImageType.OpenFaded)
    End Sub

    Public Sub SetNormalImages()
        SetImages(DsFolderTypeTable.FolderImageType.ListBox, DsFolderTypeTable.FolderImageType.TreeSelected)
    End Sub

    Private Sub SetImages(ByVal intClosed As DsFolderTypeTable.FolderImageType, ByVal intOpen As DsFolderTypeTable.FolderImageType)
        Dim tbl As DsFolderTypeTable = Nothing
        If Not DsGlobals.Current Is Nothing Then tbl = DsGlobals.Current.tblFolderTypeTable
        If tbl Is Nothing Then Exit Sub
        Dim strType As String = mvarFolderType
        If ParentProjectTreeNode Is Nothing Then strType = "00"
        ImageIndex = tbl.GetImageIndex(strType, intClosed)
        SelectedImageIndex = tbl.GetImageIndex(strType, intOpen)
    End Sub

End Class
