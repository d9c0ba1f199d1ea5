Partial Class frmApplicationException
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

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtCoreDump As System.Windows.Forms.TextBox
    Friend WithEvents lblCoreDumpFileName As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblMessage = New System.Windows.Forms.Label
        Me.txtCoreDump = New System.Windows.Forms.TextBox
        Me.lblCoreDumpFileName = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(8, 8)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(496, 32)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "Designer Suite 2005 has encountered an error it cannot recover from and will close. " & _
            "Please send the report below to technical support."
        '
        'txtCoreDump
        '
        Me.txtCoreDump.Location = New System.Drawing.Point(8, 48)
        Me.txtCoreDump.Multiline = True
        Me.txtCoreDump.Name = "txtCoreDump"
        Me.txtCoreDump.ReadOnly = True
        Me.txtCoreDump.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtCoreDump.Size = New System.Drawing.Size(496, 264)
        Me.txtCoreDump.TabIndex = 1
        Me.txtCoreDump.WordWrap = False
        '
        'lblCoreDumpFileName
        '
        Me.lblCoreDumpFileName.Location = New System.Drawing.Point(8, 320)
        Me.lblCoreDumpFileName.Name = "lblCoreDumpFileName"
        Me.lblCoreDumpFileName.Size = New System.Drawing.Size(400, 32)
        Me.lblCoreDumpFileName.TabIndex = 2
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(416, 320)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(88, 23)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'frmApplicationException
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 358)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblCoreDumpFileName)
        Me.Controls.Add(Me.txtCoreDump)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApplicationException"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Designer Suite 2005 - Application Error"
        Me.ResumeLayout(False)

    End Sub

End Class
