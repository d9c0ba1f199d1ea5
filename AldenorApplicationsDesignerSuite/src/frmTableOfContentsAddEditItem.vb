''' <summary>
''' Dialog for adding or editing a table of contents item. The caller sets DialogMode before showing
''' the form, which relabels the caption, the main button and the location options, and shows Delete
''' only for editing. Each button stores a distinct DialogResult and then hides the form, so the
''' caller can branch on the result.
''' </summary>
Public Class frmTableOfContentsAddEditItem
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    ' ========= PROPERTIES =============================

#Region " Public Properties "

    Public Enum DialogModes
        AddItem = 1
        EditItem = 2
    End Enum

    ''' <summary>
    ''' The mode cannot be read back, and a value outside the two enum members leaves every label
    ''' unchanged.
    ''' </summary>
    Public WriteOnly Property DialogMode() As DialogModes
        Set(ByVal Mode As DialogModes)
            Select Case Mode
                Case DialogModes.AddItem
                    Me.Text = "Add Item to Table of Contents"
                    btnAddUpdate.Text = "Add"
                    ' Hiding Delete in add mode means the Abort result is only reachable while
                    ' editing an existing item.
                    btnDelete.Visible = False
                    grpLocation.Text = "Add Item to"
                    optLocationTop.Text = "Add Item at Top of List"
                    optLocationBottom.Text = "Add Item at Bottom of List"
                Case DialogModes.EditItem
                    Me.Text = "Edit Item in Table of Contents"
                    btnAddUpdate.Text = "Update"
                    btnDelete.Visible = True
                    grpLocation.Text = "Move Item to"
                    optLocationTop.Text = "Move Item to Top of List"
                    optLocationBottom.Text = "Move Item to Bottom of List"
            End Select
        End Set
    End Property

#End Region

    ' ========= METHODS ================================

#Region " Event Handlers "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        ' Hiding rather than closing leaves the form undisposed, so its controls can still be read
        ' after it returns.
        Me.Hide()
    End Sub

    Private Sub btnAddUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddUpdate.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        ' Abort signals deletion, which keeps it distinct from OK (add or update) and Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.Hide()
    End Sub

#End Region

End Class
