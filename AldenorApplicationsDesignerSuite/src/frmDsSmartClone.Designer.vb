<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsSmartClone
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lblDirection As System.Windows.Forms.Label
    Friend WithEvents cbxDirection As System.Windows.Forms.ComboBox
    Friend WithEvents lblCopies As System.Windows.Forms.Label
    Friend WithEvents nudCopies As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblDirection = New System.Windows.Forms.Label
        Me.cbxDirection = New System.Windows.Forms.ComboBox
        Me.lblCopies = New System.Windows.Forms.Label
        Me.nudCopies = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblDirection
        '
        Me.lblDirection.Location = New System.Drawing.Point(8, 12)
        Me.lblDirection.Name = "lblDirection"
        Me.lblDirection.Size = New System.Drawing.Size(96, 16)
        Me.lblDirection.TabIndex = 0
        Me.lblDirection.Text = "Direction:"
        '
        'cbxDirection
        '
        Me.cbxDirection.Location = New System.Drawing.Point(108, 8)
        Me.cbxDirection.Name = "cbxDirection"
        Me.cbxDirection.Size = New System.Drawing.Size(120, 21)
        Me.cbxDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDirection.TabIndex = 1
        '
        'lblCopies
        '
        Me.lblCopies.Location = New System.Drawing.Point(8, 38)
        Me.lblCopies.Name = "lblCopies"
        Me.lblCopies.Size = New System.Drawing.Size(96, 16)
        Me.lblCopies.TabIndex = 2
        Me.lblCopies.Text = "Copies:"
        '
        'nudCopies
        '
        Me.nudCopies.Location = New System.Drawing.Point(108, 34)
        Me.nudCopies.Name = "nudCopies"
        Me.nudCopies.Size = New System.Drawing.Size(60, 20)
        Me.nudCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCopies.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(72, 70)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "Clone"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(153, 70)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmDsSmartClone
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(240, 104)
        Me.Controls.Add(Me.lblDirection)
        Me.Controls.Add(Me.cbxDirection)
        Me.Controls.Add(Me.lblCopies)
        Me.Controls.Add(Me.nudCopies)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDsSmartClone"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Smart Clone"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
