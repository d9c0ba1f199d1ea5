' Stand-in for the maker's Aldenor.IO.FolderNameBrowser control (library not available): a caption, a folder
' name box and a browse button that opens a folder dialog.
Namespace Aldenor.IO
    Public Class FolderNameBrowser
        Inherits BrowserBase

        Public Event FolderNameChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' The folder the dialog opens in when no folder name is set yet.
        Public DefaultRootFolderName As String = ""

        Public Property EnableFolderNameEdit() As Boolean
            Get
                Return Not mtxtName.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                mtxtName.ReadOnly = Not value
            End Set
        End Property

        Public Property FolderName() As String
            Get
                Return mtxtName.Text
            End Get
            Set(ByVal value As String)
                SetName(value)
            End Set
        End Property

        Protected Overrides Sub OnNameChanged()
            RaiseEvent FolderNameChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function Browse(ByVal strCurrent As String) As String
            Using dlg As New FolderBrowserDialog
                dlg.Description = OpenDialogTitle
                dlg.SelectedPath = SwFile.NativePath(If(strCurrent <> "", strCurrent, DefaultRootFolderName))
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return Nothing
                Return dlg.SelectedPath
            End Using
        End Function
    End Class

    ' The caption / name box / browse button layout both browsers share; a change the user makes (browse or
    ' typing, when allowed) raises the browser's change event.
    Public MustInherit Class BrowserBase
        Inherits UserControl

        Protected mlblCaption As New Label
        Protected mtxtName As New TextBox
        Protected mbtnBrowse As New Button
        Private mstrLastName As String = ""
        Public OpenDialogTitle As String = ""

        Protected Sub New()
            mbtnBrowse.Text = "..."
            mbtnBrowse.Width = 24
            mbtnBrowse.Dock = DockStyle.Right
            mlblCaption.AutoSize = True
            mlblCaption.Dock = DockStyle.Left
            mlblCaption.TextAlign = ContentAlignment.MiddleLeft
            mlblCaption.Visible = False
            mtxtName.Dock = DockStyle.Fill
            Controls.Add(mtxtName)
            Controls.Add(mbtnBrowse)
            Controls.Add(mlblCaption)
            AddHandler mbtnBrowse.Click, AddressOf mbtnBrowse_Click
            AddHandler mtxtName.Validated, AddressOf mtxtName_Validated
        End Sub

        Public Property LabelText() As String
            Get
                Return mlblCaption.Text
            End Get
            Set(ByVal value As String)
                mlblCaption.Text = value
                mlblCaption.Visible = value <> ""
            End Set
        End Property

        Protected MustOverride Sub OnNameChanged()
        ' Returns the chosen name, or Nothing when the dialog is cancelled.
        Protected MustOverride Function Browse(ByVal strCurrent As String) As String

        ' Setting the name in code raises no change event; the callers refresh on their own after it.
        Protected Sub SetName(ByVal strName As String)
            If strName Is Nothing Then strName = ""
            mtxtName.Text = strName
            mstrLastName = strName
        End Sub

        Private Sub CheckNameChanged()
            If mtxtName.Text = mstrLastName Then Exit Sub
            mstrLastName = mtxtName.Text
            OnNameChanged()
        End Sub

        Private Sub mbtnBrowse_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim strName As String = Browse(mtxtName.Text)
            If strName Is Nothing Then Exit Sub
            mtxtName.Text = strName
            CheckNameChanged()
        End Sub

        Private Sub mtxtName_Validated(ByVal sender As Object, ByVal e As EventArgs)
            CheckNameChanged()
        End Sub
    End Class
End Namespace
