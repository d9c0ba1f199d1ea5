Partial Class frmPrintManagerRange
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

    Friend WithEvents lblPageStart As System.Windows.Forms.Label
    Friend WithEvents nudPageStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPageEnd As System.Windows.Forms.Label
    Friend WithEvents nudPageEnd As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblPageStart = New System.Windows.Forms.Label
        Me.nudPageStart = New System.Windows.Forms.NumericUpDown
        Me.lblPageEnd = New System.Windows.Forms.Label
        Me.nudPageEnd = New System.Windows.Forms.NumericUpDown
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.nudPageStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudPageEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPageStart
        '
        Me.lblPageStart.Location = New System.Drawing.Point(8, 12)
        Me.lblPageStart.Name = "lblPageStart"
        Me.lblPageStart.Size = New System.Drawing.Size(136, 16)
        Me.lblPageStart.TabIndex = 0
        Me.lblPageStart.Text = "From Page:"
        '
        'nudPageStart
        '
        Me.nudPageStart.Location = New System.Drawing.Point(144, 8)
        Me.nudPageStart.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudPageStart.Name = "nudPageStart"
        Me.nudPageStart.Size = New System.Drawing.Size(64, 20)
        Me.nudPageStart.TabIndex = 1
        '
        'lblPageEnd
        '
        Me.lblPageEnd.Location = New System.Drawing.Point(8, 40)
        Me.lblPageEnd.Name = "lblPageEnd"
        Me.lblPageEnd.Size = New System.Drawing.Size(136, 16)
        Me.lblPageEnd.TabIndex = 2
        Me.lblPageEnd.Text = "To Page:"
        '
        'nudPageEnd
        '
        Me.nudPageEnd.Location = New System.Drawing.Point(144, 36)
        Me.nudPageEnd.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.nudPageEnd.Name = "nudPageEnd"
        Me.nudPageEnd.Size = New System.Drawing.Size(64, 20)
        Me.nudPageEnd.TabIndex = 3
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(32, 68)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(120, 68)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'frmPrintManagerRange
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(224, 100)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.nudPageEnd)
        Me.Controls.Add(Me.lblPageEnd)
        Me.Controls.Add(Me.nudPageStart)
        Me.Controls.Add(Me.lblPageStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPrintManagerRange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Page Range"
        CType(Me.nudPageStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudPageEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
