Option Strict On
Option Explicit On

Imports Aldenor.IO

''' <summary>
''' A node of the drawing selector and print manager trees: a project folder, a drawing (from its
''' VsdFiles row or from one of its pages), a page, or a device part. Folder nodes take the
''' folder type icon their tree's image list holds under DsFolderTypeTable's keys.
''' </summary>
Public Class VsdSelectorTreeNode
    Inherits TreeNode

    Private mvarTreeNodeType As VsdSelectorTreeNodeType
    Private mvarVsdFile As ProjectDbVsdFile
    Private mvarVsdPage As ProjectDbVsdPage
    Private mvarVsdPart As ProjectDbVsdPart

    ''' <summary>
    ''' A folder node; strFolderName is the name on disk, shown without its first two characters
    ''' (the folder type code).
    ''' </summary>
    Public Sub New(ByVal tnParent As VsdSelectorTreeNode, ByVal strFolderName As String)
        mvarTreeNodeType = VsdSelectorTreeNodeType.Folder
        Dim strCode As String = "00"
        If strFolderName.Length >= 2 AndAlso Char.IsDigit(strFolderName, 0) AndAlso Char.IsDigit(strFolderName, 1) Then
            strCode = strFolderName.Substring(0, 2)
        End If
        Text = Mid(strFolderName, 3)
        ImageKey = DsFolderTypeTable.ImageKey(strCode, DsFolderTypeTable.FolderImageType.Closed)
        SelectedImageKey = DsFolderTypeTable.ImageKey(strCode, DsFolderTypeTable.FolderImageType.Open)
        AddToParent(tnParent)
    End Sub

    Public Sub New(ByVal tnParent As VsdSelectorTreeNode, ByVal pdbFile As ProjectDbVsdFile, ByVal intImageIndex As Integer)
        mvarTreeNodeType = VsdSelectorTreeNodeType.VisioFile
        mvarVsdFile = pdbFile
        Text = SwFile.FileSpecFileName(pdbFile.FileName)
        SetImageIndex(intImageIndex)
        AddToParent(tnParent)
    End Sub

    Public Sub New(ByVal tnParent As VsdSelectorTreeNode, ByVal pdbPart As ProjectDbVsdPart, ByVal intImageIndex As Integer)
        mvarTreeNodeType = VsdSelectorTreeNodeType.VsdPart
        mvarVsdPart = pdbPart
        Text = pdbPart.BomTag & " - " & pdbPart.PartNumber
        SetImageIndex(intImageIndex)
        AddToParent(tnParent)
    End Sub

    ''' <summary>
    ''' A drawing (VisioFile) or page (VisioPage) node made from a page record.
    ''' </summary>
    Public Sub New(ByVal tnParent As VsdSelectorTreeNode, ByVal intType As VsdSelectorTreeNodeType, _
            ByVal pdbPage As ProjectDbVsdPage, ByVal intImageIndex As Integer)
        mvarTreeNodeType = intType
        mvarVsdPage = pdbPage
        If intType = VsdSelectorTreeNodeType.VisioPage Then
            Text = pdbPage.PageNumber & " - " & pdbPage.PageName
        Else
            Text = SwFile.FileSpecFileName(pdbPage.FileName)
        End If
        SetImageIndex(intImageIndex)
        AddToParent(tnParent)
    End Sub

    Private Sub SetImageIndex(ByVal intImageIndex As Integer)
        ImageIndex = intImageIndex
        SelectedImageIndex = intImageIndex
    End Sub

    Private Sub AddToParent(ByVal tnParent As VsdSelectorTreeNode)
        If Not tnParent Is Nothing Then tnParent.Nodes.Add(Me)
    End Sub

    Public ReadOnly Property TreeNodeType() As VsdSelectorTreeNodeType
        Get
            Return mvarTreeNodeType
        End Get
    End Property

    Public ReadOnly Property VsdFile() As ProjectDbVsdFile
        Get
            Return mvarVsdFile
        End Get
    End Property

    Public ReadOnly Property VsdPage() As ProjectDbVsdPage
        Get
            Return mvarVsdPage
        End Get
    End Property

    Public ReadOnly Property VsdPart() As ProjectDbVsdPart
        Get
            Return mvarVsdPart
        End Get
    End Property

    ''' <summary>
    ''' The drawing node of this folder whose text is strFileName, or Nothing.
    ''' </summary>
    Public Function FindVisioFileInFolder(ByVal strFileName As String) As VsdSelectorTreeNode
        For Each tnChild As TreeNode In Nodes
            Dim vtnChild As VsdSelectorTreeNode = TryCast(tnChild, VsdSelectorTreeNode)
            If Not vtnChild Is Nothing AndAlso vtnChild.TreeNodeType = VsdSelectorTreeNodeType.VisioFile _
                    AndAlso String.Compare(vtnChild.Text, strFileName, True) = 0 Then
                Return vtnChild
            End If
        Next
        Return Nothing
    End Function

End Class
