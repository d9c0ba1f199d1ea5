' Stand-in for the maker's Aldenor.Windows.Forms.Controls.ListViewEx (library not available): a ListView whose
' sub-items are edited in place with an editor control the form supplies.
Namespace Aldenor.Windows.Forms.Controls
    Public Class ListViewEx
        Inherits ListView

        Public Class SubItemEventArgs
            Inherits EventArgs
            Public ReadOnly Item As ListViewItem
            Public ReadOnly SubItem As Integer

            Public Sub New(ByVal lvi As ListViewItem, ByVal intSubItem As Integer)
                Item = lvi
                SubItem = intSubItem
            End Sub
        End Class

        ' Raised after the edited text is in Item.SubItems(SubItem); Cancel puts the old text back.
        Public Class SubItemEndEditingEventArgs
            Inherits SubItemEventArgs
            Public ReadOnly Changed As Boolean
            Public Cancel As Boolean

            Public Sub New(ByVal lvi As ListViewItem, ByVal intSubItem As Integer, ByVal blnChanged As Boolean)
                MyBase.New(lvi, intSubItem)
                Changed = blnChanged
            End Sub
        End Class

        Public Event SubItemClicked(ByVal sender As Object, ByVal e As SubItemEventArgs)
        Public Event SubItemAfterEditing(ByVal sender As Object, ByVal e As SubItemEndEditingEventArgs)

        Private mblnDoubleClickActivation As Boolean
        Private mctlEditor As Control
        Private mlviEditItem As ListViewItem
        Private mintEditSubItem As Integer

        Public Sub New()
            FullRowSelect = True
            View = View.Details
        End Sub

        ' When True a sub-item is activated by a double click, else by a single click.
        Public Property DoubleClickActivation() As Boolean
            Get
                Return mblnDoubleClickActivation
            End Get
            Set(ByVal value As Boolean)
                mblnDoubleClickActivation = value
            End Set
        End Property

        ' Column under client x, from the columns' widths in display order; -1 when past the last column.
        Public Function GetSubItemAt(ByVal x As Integer, ByVal lvi As ListViewItem) As Integer
            Dim intLeft As Integer = lvi.GetBounds(ItemBoundsPortion.Entire).Left
            For Each col As ColumnHeader In ColumnsInDisplayOrder()
                If x >= intLeft AndAlso x < intLeft + col.Width Then Return col.Index
                intLeft += col.Width
            Next
            Return -1
        End Function

        Private Function ColumnsInDisplayOrder() As ColumnHeader()
            Dim aCols(Columns.Count - 1) As ColumnHeader
            CType(Columns, ICollection).CopyTo(aCols, 0)
            Array.Sort(aCols, Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Return aCols
        End Function

        Private Function SubItemBounds(ByVal lvi As ListViewItem, ByVal intSubItem As Integer) As Rectangle
            Dim rctRow As Rectangle = lvi.GetBounds(ItemBoundsPortion.Entire)
            Dim intLeft As Integer = rctRow.Left
            For Each col As ColumnHeader In ColumnsInDisplayOrder()
                If col.Index = intSubItem Then Return New Rectangle(intLeft, rctRow.Top, col.Width, rctRow.Height)
                intLeft += col.Width
            Next
            Return Rectangle.Empty
        End Function

        Private Sub ActivateAt(ByVal pt As Point)
            Dim lvi As ListViewItem = GetItemAt(pt.X, pt.Y)
            If lvi Is Nothing Then Exit Sub
            Dim intSubItem As Integer = GetSubItemAt(pt.X, lvi)
            If intSubItem >= 0 Then RaiseEvent SubItemClicked(Me, New SubItemEventArgs(lvi, intSubItem))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Not mblnDoubleClickActivation AndAlso e.Button = MouseButtons.Left Then ActivateAt(e.Location)
        End Sub

        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If mblnDoubleClickActivation Then ActivateAt(PointToClient(Cursor.Position))
        End Sub

        ' Shows ctlEditor over the cell with the cell's text; Enter or leaving the editor keeps the edit, Escape drops it.
        Public Sub StartEditing(ByVal ctlEditor As Control, ByVal lvi As ListViewItem, ByVal intSubItem As Integer)
            If mctlEditor IsNot Nothing Then EndEditing(True)
            While lvi.SubItems.Count <= intSubItem
                lvi.SubItems.Add("")
            End While
            lvi.EnsureVisible()
            mctlEditor = ctlEditor
            mlviEditItem = lvi
            mintEditSubItem = intSubItem
            ctlEditor.Parent = Me
            ctlEditor.Bounds = SubItemBounds(lvi, intSubItem)
            ctlEditor.Text = lvi.SubItems(intSubItem).Text
            AddHandler ctlEditor.Leave, AddressOf Editor_Leave
            AddHandler ctlEditor.KeyDown, AddressOf Editor_KeyDown
            ctlEditor.Visible = True
            ctlEditor.BringToFront()
            ctlEditor.Focus()
        End Sub

        Public Sub EndEditing(ByVal blnAcceptChanges As Boolean)
            If mctlEditor Is Nothing Then Exit Sub
            Dim ctlEditor As Control = mctlEditor
            Dim lvi As ListViewItem = mlviEditItem
            Dim intSubItem As Integer = mintEditSubItem
            mctlEditor = Nothing
            RemoveHandler ctlEditor.Leave, AddressOf Editor_Leave
            RemoveHandler ctlEditor.KeyDown, AddressOf Editor_KeyDown
            ctlEditor.Visible = False
            If Not blnAcceptChanges Then Exit Sub
            Dim strOld As String = lvi.SubItems(intSubItem).Text
            lvi.SubItems(intSubItem).Text = ctlEditor.Text
            Dim e As New SubItemEndEditingEventArgs(lvi, intSubItem, strOld <> ctlEditor.Text)
            RaiseEvent SubItemAfterEditing(Me, e)
            If e.Cancel Then lvi.SubItems(intSubItem).Text = strOld
        End Sub

        Private Sub Editor_Leave(ByVal sender As Object, ByVal e As EventArgs)
            EndEditing(True)
        End Sub

        Private Sub Editor_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    EndEditing(True)
                Case Keys.Escape
                    e.Handled = True
                    EndEditing(False)
            End Select
        End Sub
    End Class
End Namespace
