Partial Class frmPageWizardRenumber
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblStartingPageNumber As System.Windows.Forms.Label
    Friend WithEvents nudStartingPageNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblStartingPageNumber = New System.Windows.Forms.Label
        Me.nudStartingPageNumber = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudStartingPageNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblStartingPageNumber
        '
        Me.lblStartingPageNumber.Location = New System.Drawing.Point(8, 12)
        Me.lblStartingPageNumber.Name = "lblStartingPageNumber"
        Me.lblStartingPageNumber.Size = New System.Drawing.Size(136, 16)
        Me.lblStartingPageNumber.TabIndex = 0
        Me.lblStartingPageNumber.Text = "Starting Page Number:"
        '
        'nudStartingPageNumber
        '
        Me.nudStartingPageNumber.Location = New System.Drawing.Point(144, 8)
        Me.nudStartingPageNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudStartingPageNumber.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStartingPageNumber.Name = "nudStartingPageNumber"
        Me.nudStartingPageNumber.Size = New System.Drawing.Size(64, 20)
        Me.nudStartingPageNumber.TabIndex = 1
        Me.nudStartingPageNumber.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(32, 40)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(120, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        '
        'frmPageWizardRenumber
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(224, 72)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudStartingPageNumber)
        Me.Controls.Add(Me.lblStartingPageNumber)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPageWizardRenumber"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Renumber Pages"
        CType(Me.nudStartingPageNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
