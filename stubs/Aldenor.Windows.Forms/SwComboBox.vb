' Stand-in for the maker's Aldenor.Windows.Forms.SwComboBox helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwComboBox
        Public Shared Function GetSelectedSwListBoxItemValue(ByVal cbx As ComboBox) As String
            Dim objItem As SwListBoxItem = TryCast(cbx.SelectedItem, SwListBoxItem)
            If objItem Is Nothing Then Return ""
            Return objItem.ValueText
        End Function

        ' Selects the entry showing strText; a combo box that allows typing gets the text even when no entry has it.
        Public Shared Sub SetText(ByVal cbx As ComboBox, ByVal strText As String)
            Dim intIndex As Integer = cbx.FindStringExact(strText)
            If intIndex >= 0 Then
                cbx.SelectedIndex = intIndex
            ElseIf cbx.DropDownStyle <> ComboBoxStyle.DropDownList Then
                cbx.SelectedIndex = -1
                cbx.Text = strText
            End If
        End Sub
    End Class
End Namespace
