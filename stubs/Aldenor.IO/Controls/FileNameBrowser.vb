' Stand-in for the maker's Aldenor.IO.FileNameBrowser control (library not available): a caption, a file name
' box and a browse button that opens a file dialog.
Namespace Aldenor.IO
    Public Class FileNameBrowser
        Inherits BrowserBase

        Public Event FileNameChanged(ByVal sender As Object, ByVal e As EventArgs)

        Public OpenDialogFilter As String = ""
        Public CheckFileExists As Boolean = True
        ' The folder the dialog opens in when no file name is set yet.
        Public FolderName As String = ""

        Public Property AllowDirectEntry() As Boolean
            Get
                Return Not mtxtName.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                mtxtName.ReadOnly = Not value
            End Set
        End Property

        Public Property FileName() As String
            Get
                Return mtxtName.Text
            End Get
            Set(ByVal value As String)
                SetName(value)
            End Set
        End Property

        Protected Overrides Sub OnNameChanged()
            RaiseEvent FileNameChanged(Me, EventArgs.Empty)
        End Sub

        ' With CheckFileExists off a new file may be named, so a save dialog is used.
        Protected Overrides Function Browse(ByVal strCurrent As String) As String
            Dim dlg As FileDialog
            If CheckFileExists Then dlg = New OpenFileDialog Else dlg = New SaveFileDialog With {.OverwritePrompt = False}
            Using dlg
                dlg.Title = OpenDialogTitle
                dlg.Filter = OpenDialogFilter
                dlg.CheckFileExists = CheckFileExists
                If strCurrent <> "" Then
                    dlg.InitialDirectory = Path.GetDirectoryName(SwFile.NativePath(strCurrent))
                    dlg.FileName = Path.GetFileName(SwFile.NativePath(strCurrent))
                ElseIf FolderName <> "" Then
                    dlg.InitialDirectory = SwFile.NativePath(FolderName)
                End If
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
                Return dlg.FileName
            End Using
        End Function
    End Class
End Namespace
