' Stand-in for the maker's Aldenor.Windows.Forms.SwToolbar helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwToolbar
        ' Adds a button whose image is the program's embedded resource strImageName.
        Public Shared Function AddButton(ByVal tbr As ToolBar, ByVal style As ToolBarButtonStyle, ByVal objTag As Object, _
                                         ByVal strImageName As String, ByVal strToolTipText As String, ByVal blnEnabled As Boolean) As ToolBarButton
            Dim btn As New ToolBarButton
            btn.Style = style
            btn.Tag = objTag
            btn.ToolTipText = strToolTipText
            btn.Enabled = blnEnabled
            Dim strError As String = ""
            Dim img As Image = Aldenor.IO.SwImage.LoadImageFromAssembly(strImageName, strError)
            If img IsNot Nothing Then
                If tbr.ImageList Is Nothing Then tbr.ImageList = New ImageList
                tbr.ImageList.Images.Add(strImageName, img)
                btn.ImageIndex = tbr.ImageList.Images.Count - 1
            End If
            tbr.Buttons.Add(btn)
            Return btn
        End Function

        Public Shared Function AddSeparator(ByVal tbr As ToolBar) As ToolBarButton
            Dim btn As New ToolBarButton
            btn.Style = ToolBarButtonStyle.Separator
            tbr.Buttons.Add(btn)
            Return btn
        End Function

        ' Finds the button whose Tag has the value given, as an enum of any type or an integer.
        Public Shared Function GetButton(ByVal tbr As ToolBar, ByVal objTag As Object) As ToolBarButton
            For Each btn As ToolBarButton In tbr.Buttons
                If btn.Tag IsNot Nothing AndAlso CLng(btn.Tag) = CLng(objTag) Then Return btn
            Next
            ' A button this toolbar does not have: a detached one, so enabling it changes nothing on screen.
            Return New ToolBarButton
        End Function
    End Class
End Namespace
