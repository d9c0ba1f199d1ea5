' Stand-in for the licence library's registration dialog. It shows this machine's code and takes
' the key the user types; the stand-in can register nothing, so it only tells the user so.
Namespace Aldenor.Licensing

    Public Class frmLicense
        Inherits Form

        Friend WithEvents lblMachineCode As New Label()
        Friend WithEvents txtMachineCode As New TextBox()
        Friend WithEvents lblLicenseKey As New Label()
        Friend WithEvents txtLicenseKey As New TextBox()
        Friend WithEvents btnRegister As New Button()
        Friend WithEvents btnCancel As New Button()

        Public Sub New()
            MyBase.New()
            Me.Text = "License Registration"
            Me.FormBorderStyle = FormBorderStyle.FixedDialog
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.StartPosition = FormStartPosition.CenterScreen
            Me.ClientSize = New Size(380, 150)

            lblMachineCode.Text = "Machine Code:"
            lblMachineCode.SetBounds(12, 15, 100, 20)
            txtMachineCode.ReadOnly = True
            txtMachineCode.Text = LicenseInfo.ReadMachineCode()
            txtMachineCode.SetBounds(115, 12, 250, 20)
            lblLicenseKey.Text = "License Key:"
            lblLicenseKey.SetBounds(12, 50, 100, 20)
            txtLicenseKey.SetBounds(115, 47, 250, 20)
            btnRegister.Text = "Register"
            btnRegister.SetBounds(209, 110, 75, 25)
            btnCancel.Text = "Cancel"
            btnCancel.DialogResult = DialogResult.Cancel
            btnCancel.SetBounds(290, 110, 75, 25)

            Me.Controls.AddRange(New Control() {lblMachineCode, txtMachineCode, lblLicenseKey, txtLicenseKey, btnRegister, btnCancel})
            Me.AcceptButton = btnRegister
            Me.CancelButton = btnCancel
        End Sub

        Public Property LicenseKey() As String
            Get
                Return txtLicenseKey.Text
            End Get
            Set(ByVal Value As String)
                txtLicenseKey.Text = Value
            End Set
        End Property

        Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.Click
            If LicenseKey.Trim() = String.Empty Then
                MessageBox.Show("Please enter a license key.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            MessageBox.Show("The license key '" & LicenseKey.Trim() & "' could not be registered on this machine.", _
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = DialogResult.Abort
        End Sub

    End Class

End Namespace
