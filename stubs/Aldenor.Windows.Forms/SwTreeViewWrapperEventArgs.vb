' Stand-in for the event arguments of the maker's Aldenor.Windows.Forms.SwTreeViewWrapper (library not available).
Namespace Aldenor.Windows.Forms
    Public Class SwTreeViewWrapperEventArgs
        Inherits EventArgs
        Public SelectedNode As TreeNode
        Public Cancel As Boolean

        Public Sub New(ByVal tnSelected As TreeNode)
            SelectedNode = tnSelected
        End Sub
    End Class

    Public Class SwTreeViewWrapperAddNodeEventArgs
        Inherits SwTreeViewWrapperEventArgs
        Public Sub New(ByVal tnSelected As TreeNode)
            MyBase.New(tnSelected)
        End Sub
    End Class

    Public Class SwTreeViewWrapperDeleteEventArgs
        Inherits SwTreeViewWrapperEventArgs
        Public Sub New(ByVal tnSelected As TreeNode)
            MyBase.New(tnSelected)
        End Sub
    End Class

    Public Class SwTreeViewWrapperLabelEditEventArgs
        Inherits SwTreeViewWrapperEventArgs
        Public CurrentLabelText As String

        Public Sub New(ByVal tnSelected As TreeNode, ByVal strLabelText As String)
            MyBase.New(tnSelected)
            CurrentLabelText = strLabelText
        End Sub
    End Class

    ' SelectedNode is the paste target before the paste and the pasted node after it.
    Public Class SwTreeViewWrapperPasteEventArgs
        Inherits SwTreeViewWrapperEventArgs
        Public DestinationIndex As Integer

        Public Sub New(ByVal tnSelected As TreeNode, ByVal intDestinationIndex As Integer)
            MyBase.New(tnSelected)
            DestinationIndex = intDestinationIndex
        End Sub
    End Class

    ' SelectedNode is the dragged node, TargetNode the node under the mouse.
    Public Class SwTreeViewWrapperDragDropEventArgs
        Inherits SwTreeViewWrapperEventArgs
        Public TargetNode As TreeNode
        Public DropOkCursor As Cursor
        Public DropNotOkCursor As Cursor

        Public Sub New(ByVal tnSelected As TreeNode, ByVal tnTarget As TreeNode)
            MyBase.New(tnSelected)
            TargetNode = tnTarget
        End Sub
    End Class
End Namespace
