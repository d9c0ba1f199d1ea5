' Stand-in for the maker's Aldenor.Windows.Forms.SwTreeView helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwTreeView
        ' Returns tn and all its descendants, depth first, added to colNodes (a new Collection when Nothing).
        Public Shared Function GetAllNodes(ByVal tn As TreeNode, ByVal colNodes As Collection) As Collection
            If colNodes Is Nothing Then colNodes = New Collection
            If tn Is Nothing Then Return colNodes
            colNodes.Add(tn)
            For Each tnChild As TreeNode In tn.Nodes
                GetAllNodes(tnChild, colNodes)
            Next
            Return colNodes
        End Function
    End Class
End Namespace
