' Stand-in for the maker's Aldenor.Windows.Forms.SwTextboxWrapper (library not available): restricts what a
' TextBox accepts and refuses out-of-range values when the box is left.
Namespace Aldenor.Windows.Forms
    Public Class SwTextboxWrapper
        Public Enum SwTextboxValidationType
            AllowPositiveInt
        End Enum

        Private WithEvents mtxtTextBox As TextBox
        Private mValidationType As SwTextboxValidationType
        Private mintMaxValue As Integer
        Public RangeErrorTitle As String = ""
        Public RangeErrorMessage As String = ""

        ' intMaxValue -1 means no upper limit.
        Public Sub New(ByVal txt As TextBox, ByVal validationType As SwTextboxValidationType, ByVal intMaxValue As Integer)
            mtxtTextBox = txt
            mValidationType = validationType
            mintMaxValue = intMaxValue
        End Sub

        Public Function IsValueInRange(ByVal strText As String) As Boolean
            Dim intValue As Integer
            If Not Integer.TryParse(strText, intValue) Then Return False
            If intValue < 1 Then Return False
            Return mintMaxValue < 0 OrElse intValue <= mintMaxValue
        End Function

        Private Sub mtxtTextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles mtxtTextBox.KeyPress
            If Not Char.IsControl(e.KeyChar) AndAlso Not Char.IsDigit(e.KeyChar) Then e.Handled = True
        End Sub

        Private Sub mtxtTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mtxtTextBox.Validating
            If Not mtxtTextBox.Enabled OrElse IsValueInRange(mtxtTextBox.Text) Then Exit Sub
            MessageBox.Show(RangeErrorMessage, RangeErrorTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            mtxtTextBox.SelectAll()
            e.Cancel = True
        End Sub
    End Class
End Namespace
