' Stand-in for the maker's Aldenor.Windows.Forms.SwForm helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwForm
        Public Shared Sub CenterFormInScreen(ByVal frm As Form)
            Dim rctArea As Rectangle = Screen.FromControl(frm).WorkingArea
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = New Point(rctArea.Left + (rctArea.Width - frm.Width) \ 2, rctArea.Top + (rctArea.Height - frm.Height) \ 2)
        End Sub

        Public Shared Function FindParentForm(ByVal ctl As Control) As Form
            If ctl Is Nothing Then Return Nothing
            Dim frm As Form = ctl.FindForm()
            If frm IsNot Nothing Then Return frm
            Dim ctlParent As Control = ctl.Parent
            While ctlParent IsNot Nothing
                If TypeOf ctlParent Is Form Then Return CType(ctlParent, Form)
                ctlParent = ctlParent.Parent
            End While
            Return Nothing
        End Function

        Public Shared Sub HourglassOn(ByVal frm As Form)
            frm.Cursor = Cursors.WaitCursor
            Cursor.Current = Cursors.WaitCursor
        End Sub

        Public Shared Sub HourglassOff(ByVal frm As Form)
            frm.Cursor = Cursors.Default
            Cursor.Current = Cursors.Default
        End Sub
    End Class
End Namespace
