''' <summary>
''' Represents one folder in a profile editor tree, holding a folder name, a folder type code, a
''' shared folder type table and a list of files to add. Setting the name or the type code rewrites
''' the node text as "name [code]". When the node has a parent, those setters also re-sort the
''' parent's children by type code followed by name, and a name change makes a case-insensitively
''' equal sibling take a numbered name. Node numbers come from a counter shared by all instances.
''' The public constructor attaches the node to its parent and sets the table before the name and
''' code, so that sorting, duplicate checks and image lookup see the right context. Clone builds a
''' detached deep copy.
''' </summary>
Public Class ProfileEditorTreeNode
    Inherits TreeNode

    Public Overloads ReadOnly Property Parent() As ProfileEditorTreeNode
        Get
            ' The root node returns Nothing here, and a parent of any other TreeNode type fails
            ' the cast.
            Return CType(MyBase.Parent, ProfileEditorTreeNode)
        End Get
    End Property

    ''' <summary>
    ''' The private constructor advances this counter once for every node that is built without an
    ''' explicit number, including clones.
    ''' </summary>
    Private Shared mintNextNodeNumber As Integer 'Keeps track of new folder numbers

    ' Next Node Number - Shared Property
    Public Shared Property NextNodeNumber() As Integer
        Get
            Return mintNextNodeNumber
        End Get
        Set(ByVal Value As Integer)
            mintNextNodeNumber = Value
        End Set
    End Property

    Private mvarNodeNumber As Integer

    ' Node Number  - Virtual Property
    Public Overridable Property NodeNumber() As Integer
        Get
            Return mvarNodeNumber
        End Get
        Set(ByVal Value As Integer)
            mvarNodeNumber = Value
        End Set
    End Property


    Private mvarFolderName As String
    ' FolderName - Property
    Public Property FolderName() As String
        Get
            Return mvarFolderName
        End Get
        Set(ByVal Value As String)
            mvarFolderName = Value
            ' Text changes first. The parent then re-sorts, and only after that is a duplicate
            ' sibling renamed. Renaming that sibling runs this same setter on it, so it also
            ' re-sorts and checks its own duplicates.
            UpdateNodeText()
            If Parent Is Nothing Then Exit Property
            Parent.ReorderChildNodesByFolderCodeAndName()
            RenameDuplicateSibling()
        End Set
    End Property

    Private mvarFolderTypeCode As String
    ' Folder Type Code - Property
    Public Property FolderTypeCode() As String
        Get
            Return mvarFolderTypeCode
        End Get
        Set(ByVal Value As String)
            Dim blnFolderTypeCodeIsChanging As Boolean

            ' This compares the new code with the old one before assigning it, so images reload
            ' only on a real change. VB string comparison treats Nothing as "", so setting "" on a
            ' new node does not count as a change.
            blnFolderTypeCodeIsChanging = (Value <> mvarFolderTypeCode)
            mvarFolderTypeCode = Value
            UpdateNodeText()
            If blnFolderTypeCodeIsChanging Then UpdateNodeImages()
            If Parent Is Nothing Then Exit Property
            Parent.ReorderChildNodesByFolderCodeAndName()
        End Set
    End Property

    Private mvarFolderTypeTable As DsFolderTypeTable
    ' Folder Type Table - Property
    Public Property FolderTypeTable() As DsFolderTypeTable
        Get
            Return mvarFolderTypeTable
        End Get
        Set(ByVal Value As DsFolderTypeTable)
            mvarFolderTypeTable = Value
        End Set
    End Property

    Private mvarFilesToAdd As ArrayList
    ' Files To Add - Property
    Public Property FilesToAdd() As ArrayList
        Get
            Return mvarFilesToAdd
        End Get
        Set(ByVal Value As ArrayList)
            mvarFilesToAdd = Value
        End Set
    End Property

    'Initialize mvarNodeNumber
    Private Sub New(Optional ByVal intNodeNumber As Integer = -1)
        ' A negative or omitted number takes the counter value. For example, with the counter at 5
        ' the node gets 5 and the counter becomes 6.
        If intNodeNumber < 0 Then
            NodeNumber = NextNodeNumber
            NextNodeNumber = NextNodeNumber + 1
        Else
            NodeNumber = intNodeNumber
        End If

        ' When the number came from the counter, this text uses the argument, not NodeNumber. The
        ' public constructor replaces it through FolderName.
        Text = "New Folder " & intNodeNumber

        ' Initialize FilesToAdd
        FilesToAdd = New ArrayList
    End Sub

    ' Public Constructors
    Public Sub New(ByVal tnParent As ProfileEditorTreeNode, _
                    ByVal strFolderName As String, _
                    ByVal strFolderTypeCode As String, _
                    ByVal tblFolderTypeTable As DsFolderTypeTable)
        Me.New(-1)

        ' The node is attached before FolderName is set, so the setter's re-sort and duplicate
        ' rename run among its new siblings.
        If Not tnParent Is Nothing Then tnParent.Nodes.Add(Me)
        FolderTypeTable = tblFolderTypeTable
        ' An empty name falls back to the node number, such as "New Folder 5".
        FolderName = Types.SwString.IIf(strFolderName <> "", strFolderName, "New Folder " & NodeNumber)
        FolderTypeCode = strFolderTypeCode

    End Sub

    Private Sub UpdateNodeText()
        Text = FolderName & " [" & FolderTypeCode & "]"
    End Sub

    Private Sub UpdateNodeImages()
        ' FolderTypeTable must already be set. The closed image shows normally and the open image
        ' shows while the node is selected.
        ImageIndex = FolderTypeTable.GetImageIndex(FolderTypeCode, DsFolderTypeTable.FolderImageType.Closed)
        SelectedImageIndex = FolderTypeTable.GetImageIndex(FolderTypeCode, DsFolderTypeTable.FolderImageType.Open)
    End Sub

    Public Overrides Function Clone() As Object
        ' The copy has no parent and gets a fresh node number from the counter. Children are added
        ' directly, so their existing order is kept.
        Dim ptnCloneNode As New ProfileEditorTreeNode(Nothing, FolderName, FolderTypeCode, FolderTypeTable)
        Dim strFile As String
        Dim ptnChildNode As ProfileEditorTreeNode

        ' Clone FilesToAdd
        For Each strFile In FilesToAdd
            ptnCloneNode.FilesToAdd.Add(strFile)
        Next

        ' Clone Child Nodes
        For Each ptnChildNode In Nodes
            ptnCloneNode.Nodes.Add(CType(ptnChildNode.Clone(), TreeNode))
        Next

        Return ptnCloneNode
    End Function

    ''' <summary>
    ''' Sorts the children in place by comparing adjacent pairs on type code concatenated with name,
    ''' using VB string comparison. For example, type "A" with name "Z" gives "AZ", which sorts
    ''' before type "B" with name "A" ("BA"), so the type code dominates.
    ''' </summary>
    Public Sub ReorderChildNodesByFolderCodeAndName()
        Dim ntn As TreeNode
        Dim bln As Boolean
        Dim ptnChild1 As ProfileEditorTreeNode
        Dim ptnChild2 As ProfileEditorTreeNode
        Dim i As Integer
        Dim frmProfileEditor As frmProfileEditor

        ' Ignore if not more than one child node.
        If Not TreeView Is Nothing AndAlso Nodes.Count >= 2 Then
        Else
            ' Does nothing when the node is not in a TreeView or has fewer than two children.
            Exit Sub
        End If

        TreeView.BeginUpdate()
        ' Add code to try and keep the node selection the same before and after
        ' the reorder operation
        '   Routine - ReorderChildNodesByFolderCodeAndName
        ' Get the node that is currently selected
        frmProfileEditor = CType(Aldenor.Windows.Forms.SwForm.FindParentForm(TreeView), frmProfileEditor)
        ' Removing and reinserting nodes can fire selection events. The flag tells the form to
        ' ignore them, and the original selection is restored afterwards.
        If Not frmProfileEditor Is Nothing Then frmProfileEditor.TreeViewIgnoreItemSelect = True
        ntn = TreeView.SelectedNode

        bln = True
        Do While bln
            bln = False
            For Each ptnChild1 In Nodes
                If Not ptnChild1.NextNode Is Nothing Then
                    ptnChild2 = CType(ptnChild1.NextNode, ProfileEditorTreeNode)

                    ' The first out-of-order pair found moves the later node in front of the
                    ' earlier one. The scan then restarts, because the collection changed under
                    ' the For Each loop.
                    If (ptnChild1.FolderTypeCode & ptnChild1.FolderName) > (ptnChild2.FolderTypeCode & ptnChild2.FolderName) Then
                        i = ptnChild1.Index
                        Nodes.Remove(ptnChild2)
                        Nodes.Insert(i, ptnChild2)
                        bln = True
                        Exit For
                    End If
                End If
            Next
        Loop
        If Not frmProfileEditor Is Nothing Then frmProfileEditor.TreeViewIgnoreItemSelect = False
        TreeView.SelectedNode = ntn
        TreeView.EndUpdate()
    End Sub

    Public Sub RenameDuplicateSibling()
        Dim ptnSibling As ProfileEditorTreeNode
        Dim i As Integer
        Dim strNewFolderName As String

        ' Ignore if not more than one child node.
        If TreeView Is Nothing OrElse Parent Is Nothing Then
        ElseIf Not Parent.Nodes.Count >= 2 Then
        Else
            ' Renames the sibling, not this node, giving it this node's name plus the first free
            ' suffix from " (2)" to " (1000)".
            For Each ptnSibling In Parent.Nodes
                If ptnSibling IsNot Me Then
                    If FolderName.ToLower = ptnSibling.FolderName.ToLower Then
                        For i = 2 To 1000
                            strNewFolderName = FolderName & " (" & i.ToString & ")"
                            ' For example, if this node is "Docs", the sibling is "docs" and "Docs
                            ' (2)" already exists, the sibling becomes "Docs (3)".
                            If Parent.FindChildNodeByFolderName(strNewFolderName) Is Nothing Then
                                ptnSibling.FolderName = strNewFolderName
                                ' Returns right after the first rename, because that rename
                                ' re-sorts Parent.Nodes during this loop.
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    Public Function FindChildNodeByText(ByVal strText As String) As ProfileEditorTreeNode
        For Each ptnChild As ProfileEditorTreeNode In Nodes
            ' The match is exact and case-sensitive against the full "name [code]" text.
            If ptnChild.Text = strText Then Return ptnChild
        Next
        Return Nothing
    End Function

    Public Function FindChildNodeByFolderName(ByVal strFolderName As String) As ProfileEditorTreeNode
        ' The match ignores case, the same way RenameDuplicateSibling detects duplicates.
        strFolderName = strFolderName.ToLower
        For Each ptnChild As ProfileEditorTreeNode In Nodes
            If ptnChild.FolderName.ToLower = strFolderName Then Return ptnChild
        Next
        Return Nothing
    End Function

End Class
