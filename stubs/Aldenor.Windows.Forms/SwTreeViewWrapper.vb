' Stand-in for the maker's Aldenor.Windows.Forms.SwTreeViewWrapper (library not available), written from the
' program's calls: the tree editing helper behind Site Manager, Profile Editor and the area/system selector
' (add, delete, rename, move up/down, cut/copy/paste through its own clipboard, drag and drop, context menu).
Imports System.Reflection

Namespace Aldenor.Windows.Forms
    <Flags()> Public Enum SwTreeViewWrapperFlags
        Add = 1
        Delete = 2
        Rename = 4
        Cut = 8
        Copy = 16
        Paste = 32
        MoveUpDown = 64
        AllowEditMenuAndToolbarItems = 128
        OnCheckSelect = 256
        AllowAddDeleteRename = Add Or Delete Or Rename
        AllowClipboard = Cut Or Copy Or Paste
        AllowMove = MoveUpDown
    End Enum

    <Flags()> Public Enum SwTreeViewWrapperClipboardControls
        None = 0
        Cut = 1
        Copy = 2
        Paste = 4
    End Enum

    Public Class SwTreeViewWrapper
        Public Event AfterCheck(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs)
        Public Event AfterItemSelect(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs)
        Public Event BeforeLabelEdit(ByVal sender As Object, ByVal e As SwTreeViewWrapperLabelEditEventArgs)
        Public Event AfterLabelEdit(ByVal sender As Object, ByVal e As SwTreeViewWrapperLabelEditEventArgs)
        Public Event BeforeMenuDelete(ByVal sender As Object, ByVal e As SwTreeViewWrapperDeleteEventArgs)
        Public Event AfterMenuDelete(ByVal sender As Object, ByVal e As SwTreeViewWrapperDeleteEventArgs)
        Public Event BeforeMenuPaste(ByVal sender As Object, ByVal e As SwTreeViewWrapperPasteEventArgs)
        Public Event AfterMenuPaste(ByVal sender As Object, ByVal e As SwTreeViewWrapperPasteEventArgs)
        Public Event ItemDrag(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs)
        Public Event DragOver(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs)
        Public Event DragDrop(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs)
        Public Event MenuAddNode(ByVal sender As Object, ByVal e As SwTreeViewWrapperAddNodeEventArgs)
        Public Event MenuPopup(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs)
        Public Event UpdateClipboardControls(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs)
        Public Event UpdateMoveUpDownControls(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs)

        Private WithEvents mtvwTreeView As TreeView
        Private mctxMenu As ContextMenu
        Private mFlags As SwTreeViewWrapperFlags
        Private mNodeType As Type
        Private mtnClipboard As TreeNode
        Private mblnClipboardIsCut As Boolean
        Private mblnInDragDrop As Boolean
        Private mblnIgnoreSelect As Boolean
        Private mblnInCheck As Boolean
        Private mtnDragged As TreeNode
        Private mcurDropOk As Cursor
        Private mcurDropNotOk As Cursor
        Private mblnDropOk As Boolean
        Private mstrTextBeforeEdit As String

        Public ReadOnly MenuItemAddNode As New MenuItem("Add")
        Public ReadOnly MenuItemCut As New MenuItem("Cut")
        Public ReadOnly MenuItemCopy As New MenuItem("Copy")
        Public ReadOnly MenuItemPaste As New MenuItem("Paste")
        Public ReadOnly MenuItemDelete As New MenuItem("Delete")
        Public ReadOnly MenuItemRename As New MenuItem("Rename")

        ' typNode is the TreeNode class the tree holds; new nodes of the Add menu item are made of it.
        Public Sub New(ByVal tvw As TreeView, ByVal ctxMenu As ContextMenu, ByVal flags As SwTreeViewWrapperFlags, ByVal typNode As Type)
            mtvwTreeView = tvw
            mctxMenu = ctxMenu
            mFlags = flags
            mNodeType = typNode
            If (flags And SwTreeViewWrapperFlags.OnCheckSelect) <> 0 Then tvw.CheckBoxes = True
            If (flags And (SwTreeViewWrapperFlags.Cut Or SwTreeViewWrapperFlags.MoveUpDown)) <> 0 Then tvw.AllowDrop = True
            If ctxMenu IsNot Nothing Then
                ctxMenu.MenuItems.Clear()
                ctxMenu.MenuItems.AddRange(New MenuItem() {MenuItemAddNode, MenuItemCut, MenuItemCopy, MenuItemPaste, MenuItemDelete, MenuItemRename})
                AddHandler MenuItemAddNode.Click, AddressOf MenuItemAddNode_Click
                AddHandler MenuItemCut.Click, AddressOf MenuItemCut_Click
                AddHandler MenuItemCopy.Click, AddressOf MenuItemCopy_Click
                AddHandler MenuItemPaste.Click, AddressOf MenuItemPaste_Click
                AddHandler MenuItemDelete.Click, AddressOf MenuItemDelete_Click
                AddHandler MenuItemRename.Click, AddressOf MenuItemRename_Click
            End If
        End Sub

        Private Function Allows(ByVal flag As SwTreeViewWrapperFlags) As Boolean
            Return (mFlags And flag) = flag
        End Function

        Public ReadOnly Property ClipboardTreeNode() As TreeNode
            Get
                Return mtnClipboard
            End Get
        End Property

        Public Property InDragDrop() As Boolean
            Get
                Return mblnInDragDrop
            End Get
            Set(ByVal value As Boolean)
                mblnInDragDrop = value
            End Set
        End Property

        Public ReadOnly Property ClipboardControlsEnabled() As SwTreeViewWrapperClipboardControls
            Get
                Dim ce As SwTreeViewWrapperClipboardControls = SwTreeViewWrapperClipboardControls.None
                If mtvwTreeView.SelectedNode Is Nothing Then Return ce
                If Allows(SwTreeViewWrapperFlags.Cut) Then ce = ce Or SwTreeViewWrapperClipboardControls.Cut
                If Allows(SwTreeViewWrapperFlags.Copy) Then ce = ce Or SwTreeViewWrapperClipboardControls.Copy
                If Allows(SwTreeViewWrapperFlags.Paste) AndAlso mtnClipboard IsNot Nothing Then ce = ce Or SwTreeViewWrapperClipboardControls.Paste
                Return ce
            End Get
        End Property

        Public ReadOnly Property MoveNodeUpEnabled() As Boolean
            Get
                Dim tn As TreeNode = mtvwTreeView.SelectedNode
                Return Allows(SwTreeViewWrapperFlags.MoveUpDown) AndAlso tn IsNot Nothing AndAlso tn.PrevNode IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property MoveNodeDownEnabled() As Boolean
            Get
                Dim tn As TreeNode = mtvwTreeView.SelectedNode
                Return Allows(SwTreeViewWrapperFlags.MoveUpDown) AndAlso tn IsNot Nothing AndAlso tn.NextNode IsNot Nothing
            End Get
        End Property

        ' Adds the program's embedded image strImageName to the tree's image list under the key strTag.
        Public Sub LoadImageFromAssembly(ByVal strImageName As String, ByVal strTag As String)
            Dim strError As String = ""
            Dim img As Image = Aldenor.IO.SwImage.LoadImageFromAssembly(strImageName, strError)
            If img Is Nothing Then Throw New ArgumentException(strError)
            If mtvwTreeView.ImageList Is Nothing Then mtvwTreeView.ImageList = New ImageList
            If mtvwTreeView.ImageList.Images.ContainsKey(strTag) Then mtvwTreeView.ImageList.Images.RemoveByKey(strTag)
            mtvwTreeView.ImageList.Images.Add(strTag, img)
        End Sub

        Public Function GetImageIndexByTag(ByVal strTag As String) As Integer
            If mtvwTreeView.ImageList Is Nothing Then Return -1
            Return mtvwTreeView.ImageList.Images.IndexOfKey(strTag)
        End Function

        ' True when tnNode is tnAncestor itself or lies anywhere below it.
        Public Function TreeNodeIsDescendant(ByVal tnNode As TreeNode, ByVal tnAncestor As TreeNode) As Boolean
            Dim tn As TreeNode = tnNode
            While tn IsNot Nothing
                If tn Is tnAncestor Then Return True
                tn = tn.Parent
            End While
            Return False
        End Function

        Public Function AnyCheckedNodes(ByVal tnRoot As TreeNode) As Boolean
            If tnRoot Is Nothing Then Return False
            If tnRoot.Checked Then Return True
            For Each tnChild As TreeNode In tnRoot.Nodes
                If AnyCheckedNodes(tnChild) Then Return True
            Next
            Return False
        End Function

        Public Sub ClipboardCut(ByVal tn As TreeNode)
            If tn Is Nothing Then Exit Sub
            mtnClipboard = tn
            mblnClipboardIsCut = True
            RaiseUpdateControls()
        End Sub

        Public Sub ClipboardCopy(ByVal tn As TreeNode)
            If tn Is Nothing Then Exit Sub
            mtnClipboard = tn
            mblnClipboardIsCut = False
            RaiseUpdateControls()
        End Sub

        ' Pastes the clipboard node under tnTarget at intDestinationIndex (-1 appends): a cut node moves, a copied
        ' node is cloned. Returns the pasted node, or Nothing with strError set.
        Public Function ClipboardPaste(ByVal tnTarget As TreeNode, ByRef strError As String, Optional ByVal intDestinationIndex As Integer = -1) As TreeNode
            strError = ""
            If tnTarget Is Nothing OrElse mtnClipboard Is Nothing Then
                strError = "There is nothing to paste."
                Return Nothing
            End If
            Dim tnPasted As TreeNode
            If mblnClipboardIsCut Then
                If TreeNodeIsDescendant(tnTarget, mtnClipboard) Then
                    strError = "A node cannot be pasted into itself or one of its own subnodes."
                    Return Nothing
                End If
                tnPasted = mtnClipboard
                tnPasted.Remove()
                mtnClipboard = Nothing
                mblnClipboardIsCut = False
            Else
                tnPasted = CType(mtnClipboard.Clone(), TreeNode)
            End If
            If intDestinationIndex < 0 OrElse intDestinationIndex > tnTarget.Nodes.Count Then
                tnTarget.Nodes.Add(tnPasted)
            Else
                tnTarget.Nodes.Insert(intDestinationIndex, tnPasted)
            End If
            tnTarget.Expand()
            mtvwTreeView.SelectedNode = tnPasted
            RaiseUpdateControls()
            Return tnPasted
        End Function

        ' Removes tn, after asking strConfirmPrompt (when given) as a Yes/No question. Returns True when deleted.
        Public Function DeleteNode(ByVal tn As TreeNode, Optional ByVal strConfirmPrompt As String = "") As Boolean
            If tn Is Nothing Then Return False
            If strConfirmPrompt <> "" AndAlso MessageBox.Show(strConfirmPrompt, Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Return False
            If mtnClipboard IsNot Nothing AndAlso TreeNodeIsDescendant(mtnClipboard, tn) Then mtnClipboard = Nothing
            tn.Remove()
            RaiseUpdateControls()
            Return True
        End Function

        Public Sub RenameNode(ByVal tn As TreeNode)
            If tn Is Nothing Then Exit Sub
            mtvwTreeView.LabelEdit = True
            mtvwTreeView.SelectedNode = tn
            tn.BeginEdit()
        End Sub

        Public Sub MoveNodeUp(Optional ByVal blnRaiseItemSelect As Boolean = False)
            If MoveNodeUpEnabled Then MoveSelectedNode(-1, blnRaiseItemSelect)
        End Sub

        Public Sub MoveNodeDown(Optional ByVal blnRaiseItemSelect As Boolean = False)
            If MoveNodeDownEnabled Then MoveSelectedNode(1, blnRaiseItemSelect)
        End Sub

        ' Moves the selected node among its siblings and keeps it selected; AfterItemSelect is raised for the
        ' reselection only when blnRaiseItemSelect is True.
        Private Sub MoveSelectedNode(ByVal intOffset As Integer, ByVal blnRaiseItemSelect As Boolean)
            Dim tn As TreeNode = mtvwTreeView.SelectedNode
            Dim colSiblings As TreeNodeCollection = If(tn.Parent Is Nothing, mtvwTreeView.Nodes, tn.Parent.Nodes)
            Dim intIndex As Integer = tn.Index + intOffset
            mblnIgnoreSelect = Not blnRaiseItemSelect
            Try
                mtvwTreeView.BeginUpdate()
                tn.Remove()
                colSiblings.Insert(intIndex, tn)
                mtvwTreeView.SelectedNode = tn
                mtvwTreeView.EndUpdate()
            Finally
                mblnIgnoreSelect = False
            End Try
            RaiseUpdateControls()
        End Sub

        Private Sub RaiseUpdateControls()
            Dim tn As TreeNode = mtvwTreeView.SelectedNode
            RaiseEvent UpdateClipboardControls(Me, New SwTreeViewWrapperEventArgs(tn))
            RaiseEvent UpdateMoveUpDownControls(Me, New SwTreeViewWrapperEventArgs(tn))
        End Sub

        ' Makes a new node of the tree's node class from a constructor whose parameters are all optional.
        Private Function NewTreeNode() As TreeNode
            For Each ci As ConstructorInfo In mNodeType.GetConstructors(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                Dim aParams As ParameterInfo() = ci.GetParameters()
                If Array.TrueForAll(aParams, Function(p) p.IsOptional) Then
                    Return CType(ci.Invoke(Array.ConvertAll(aParams, Function(p) p.DefaultValue)), TreeNode)
                End If
            Next
            Return New TreeNode("New Node")
        End Function

#Region "Context menu"
        Private Sub mtvwTreeView_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles mtvwTreeView.MouseUp
            If e.Button <> MouseButtons.Right OrElse mctxMenu Is Nothing Then Exit Sub
            Dim tn As TreeNode = mtvwTreeView.GetNodeAt(e.X, e.Y)
            If tn Is Nothing Then Exit Sub
            mtvwTreeView.SelectedNode = tn
            If PrepareMenu(tn) Then mctxMenu.Show(mtvwTreeView, e.Location)
        End Sub

        ' Sets the items the flags allow, then lets MenuPopup hide some; False when the handler cancels the menu.
        Friend Function PrepareMenu(ByVal tn As TreeNode) As Boolean
            MenuItemAddNode.Visible = Allows(SwTreeViewWrapperFlags.Add)
            MenuItemDelete.Visible = Allows(SwTreeViewWrapperFlags.Delete)
            MenuItemRename.Visible = Allows(SwTreeViewWrapperFlags.Rename)
            MenuItemCut.Visible = Allows(SwTreeViewWrapperFlags.Cut)
            MenuItemCopy.Visible = Allows(SwTreeViewWrapperFlags.Copy)
            MenuItemPaste.Visible = Allows(SwTreeViewWrapperFlags.Paste)
            MenuItemPaste.Enabled = mtnClipboard IsNot Nothing
            Dim e As New SwTreeViewWrapperEventArgs(tn)
            RaiseEvent MenuPopup(Me, e)
            Return Not e.Cancel
        End Function

        Private Sub MenuItemAddNode_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim tnSelected As TreeNode = mtvwTreeView.SelectedNode
            Dim eAdd As New SwTreeViewWrapperAddNodeEventArgs(tnSelected)
            RaiseEvent MenuAddNode(Me, eAdd)
            If eAdd.Cancel OrElse tnSelected Is Nothing Then Exit Sub
            Dim tnNew As TreeNode = NewTreeNode()
            tnSelected.Nodes.Add(tnNew)
            tnSelected.Expand()
            RenameNode(tnNew)
        End Sub

        Private Sub MenuItemCut_Click(ByVal sender As Object, ByVal e As EventArgs)
            ClipboardCut(mtvwTreeView.SelectedNode)
        End Sub

        Private Sub MenuItemCopy_Click(ByVal sender As Object, ByVal e As EventArgs)
            ClipboardCopy(mtvwTreeView.SelectedNode)
        End Sub

        Private Sub MenuItemPaste_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim tnTarget As TreeNode = mtvwTreeView.SelectedNode
            If tnTarget Is Nothing OrElse mtnClipboard Is Nothing Then Exit Sub
            Dim ePaste As New SwTreeViewWrapperPasteEventArgs(tnTarget, -1)
            RaiseEvent BeforeMenuPaste(Me, ePaste)
            If ePaste.Cancel Then Exit Sub
            Dim strError As String = ""
            Dim tnPasted As TreeNode = ClipboardPaste(tnTarget, strError, ePaste.DestinationIndex)
            If tnPasted Is Nothing Then
                MessageBox.Show(strError, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            RaiseEvent AfterMenuPaste(Me, New SwTreeViewWrapperPasteEventArgs(tnPasted, tnPasted.Index))
        End Sub

        Private Sub MenuItemDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim tn As TreeNode = mtvwTreeView.SelectedNode
            If tn Is Nothing Then Exit Sub
            Dim eDelete As New SwTreeViewWrapperDeleteEventArgs(tn)
            RaiseEvent BeforeMenuDelete(Me, eDelete)
            If eDelete.Cancel Then Exit Sub
            If DeleteNode(tn) Then RaiseEvent AfterMenuDelete(Me, New SwTreeViewWrapperDeleteEventArgs(tn))
        End Sub

        Private Sub MenuItemRename_Click(ByVal sender As Object, ByVal e As EventArgs)
            RenameNode(mtvwTreeView.SelectedNode)
        End Sub
#End Region

#Region "Tree view events"
        Private Sub mtvwTreeView_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles mtvwTreeView.AfterSelect
            If mblnIgnoreSelect Then Exit Sub
            RaiseEvent AfterItemSelect(Me, New SwTreeViewWrapperEventArgs(e.Node))
            RaiseUpdateControls()
        End Sub

        ' With OnCheckSelect, checking a node checks or clears everything below it.
        Private Sub mtvwTreeView_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles mtvwTreeView.AfterCheck
            If mblnInCheck Then Exit Sub
            If Allows(SwTreeViewWrapperFlags.OnCheckSelect) Then
                mblnInCheck = True
                Try
                    SetCheckedBelow(e.Node, e.Node.Checked)
                Finally
                    mblnInCheck = False
                End Try
            End If
            RaiseEvent AfterCheck(Me, New SwTreeViewWrapperEventArgs(e.Node))
        End Sub

        Private Shared Sub SetCheckedBelow(ByVal tn As TreeNode, ByVal blnChecked As Boolean)
            For Each tnChild As TreeNode In tn.Nodes
                tnChild.Checked = blnChecked
                SetCheckedBelow(tnChild, blnChecked)
            Next
        End Sub

        ' The label editor starts with the text the BeforeLabelEdit handler gives.
        Private Sub mtvwTreeView_BeforeLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles mtvwTreeView.BeforeLabelEdit
            mstrTextBeforeEdit = e.Node.Text
            Dim eEdit As New SwTreeViewWrapperLabelEditEventArgs(e.Node, e.Node.Text)
            RaiseEvent BeforeLabelEdit(Me, eEdit)
            If eEdit.Cancel Then
                e.CancelEdit = True
            ElseIf eEdit.CurrentLabelText <> e.Node.Text Then
                e.Node.Text = eEdit.CurrentLabelText
            End If
        End Sub

        ' A handler may refuse the new text (Cancel) or change it (CurrentLabelText). A cancelled edit, or one
        ' refused while the node still holds the edit text, puts back the node's text from before the edit.
        Private Sub mtvwTreeView_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles mtvwTreeView.AfterLabelEdit
            Dim strEditText As String = e.Node.Text
            If e.Label Is Nothing Then
                e.Node.Text = mstrTextBeforeEdit
                Exit Sub
            End If
            Dim eEdit As New SwTreeViewWrapperLabelEditEventArgs(e.Node, e.Label)
            RaiseEvent AfterLabelEdit(Me, eEdit)
            If eEdit.Cancel Then
                e.CancelEdit = True
                If e.Node.Text = strEditText Then e.Node.Text = mstrTextBeforeEdit
            ElseIf eEdit.CurrentLabelText <> e.Label Then
                e.CancelEdit = True
                e.Node.Text = eEdit.CurrentLabelText
            End If
        End Sub

        Private Sub mtvwTreeView_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles mtvwTreeView.ItemDrag
            Dim tn As TreeNode = TryCast(e.Item, TreeNode)
            If tn Is Nothing Then Exit Sub
            Dim eDrag As New SwTreeViewWrapperDragDropEventArgs(tn, Nothing)
            RaiseEvent ItemDrag(Me, eDrag)
            If eDrag.Cancel Then Exit Sub
            mtnDragged = tn
            mcurDropOk = eDrag.DropOkCursor
            mcurDropNotOk = eDrag.DropNotOkCursor
            mblnInDragDrop = True
            Try
                mtvwTreeView.DoDragDrop(tn, DragDropEffects.Move)
            Finally
                mblnInDragDrop = False
                mtnDragged = Nothing
            End Try
        End Sub

        Private Function DropTarget(ByVal e As DragEventArgs) As TreeNode
            Dim pt As Point = mtvwTreeView.PointToClient(New Point(e.X, e.Y))
            Return mtvwTreeView.GetNodeAt(pt)
        End Function

        Private Sub mtvwTreeView_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles mtvwTreeView.DragEnter
            e.Effect = If(mtnDragged IsNot Nothing, DragDropEffects.Move, DragDropEffects.None)
        End Sub

        Private Sub mtvwTreeView_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles mtvwTreeView.DragOver
            Dim tnTarget As TreeNode = DropTarget(e)
            mblnDropOk = False
            If mtnDragged IsNot Nothing AndAlso tnTarget IsNot Nothing AndAlso Not TreeNodeIsDescendant(tnTarget, mtnDragged) Then
                Dim eDrag As New SwTreeViewWrapperDragDropEventArgs(mtnDragged, tnTarget)
                RaiseEvent DragOver(Me, eDrag)
                mblnDropOk = Not eDrag.Cancel
            End If
            e.Effect = If(mblnDropOk, DragDropEffects.Move, DragDropEffects.None)
        End Sub

        Private Sub mtvwTreeView_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles mtvwTreeView.GiveFeedback
            Dim cur As Cursor = If(mblnDropOk, mcurDropOk, mcurDropNotOk)
            If cur Is Nothing Then Exit Sub
            e.UseDefaultCursors = False
            Cursor.Current = cur
        End Sub

        ' Unless the DragDrop handler does the move itself (Cancel), the node moves to the end of the target.
        Private Sub mtvwTreeView_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles mtvwTreeView.DragDrop
            Dim tnTarget As TreeNode = DropTarget(e)
            Dim tnSource As TreeNode = mtnDragged
            If tnSource Is Nothing OrElse tnTarget Is Nothing OrElse TreeNodeIsDescendant(tnTarget, tnSource) Then Exit Sub
            Dim eDrag As New SwTreeViewWrapperDragDropEventArgs(tnSource, tnTarget)
            RaiseEvent DragDrop(Me, eDrag)
            If Not eDrag.Cancel Then
                tnSource.Remove()
                tnTarget.Nodes.Add(tnSource)
                mtvwTreeView.SelectedNode = tnSource
            End If
            mblnInDragDrop = False
        End Sub
#End Region
    End Class
End Namespace
