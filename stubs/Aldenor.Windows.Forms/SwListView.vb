' Stand-in for the maker's Aldenor.Windows.Forms.SwListView helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwListView
        Public Shared Sub SetAllSelectedState(ByVal lv As ListView, ByVal blnSelected As Boolean)
            For Each lvi As ListViewItem In lv.Items
                lvi.Selected = blnSelected
            Next
        End Sub

        Public Shared Sub SetAllCheckedState(ByVal lv As ListView, ByVal blnChecked As Boolean)
            For Each lvi As ListViewItem In lv.Items
                lvi.Checked = blnChecked
            Next
        End Sub

        ' With an ItemCheck event pending, the item being changed counts with its new state.
        Public Shared Function AnyCheckedItems(ByVal lv As ListView, Optional ByVal e As ItemCheckEventArgs = Nothing) As Boolean
            For Each lvi As ListViewItem In lv.Items
                Dim blnChecked As Boolean = lvi.Checked
                If e IsNot Nothing AndAlso lvi.Index = e.Index Then blnChecked = (e.NewValue = CheckState.Checked)
                If blnChecked Then Return True
            Next
            Return False
        End Function
    End Class
End Namespace
