<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DsUcAutoOvShapeForm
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
    Friend WithEvents lblBomTag As System.Windows.Forms.Label
    Friend WithEvents txtBomTag As System.Windows.Forms.TextBox
    Friend WithEvents lblSystem As System.Windows.Forms.Label
    Friend WithEvents cbxSystem As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverrideType As System.Windows.Forms.Label
    Friend WithEvents cbxOverrideType As System.Windows.Forms.ComboBox
    Friend WithEvents lblOverrideDefault As System.Windows.Forms.Label
    Friend WithEvents cbxOverrideDefault As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblBomTag = New System.Windows.Forms.Label
        Me.txtBomTag = New System.Windows.Forms.TextBox
        Me.lblSystem = New System.Windows.Forms.Label
        Me.cbxSystem = New System.Windows.Forms.ComboBox
        Me.lblOverrideType = New System.Windows.Forms.Label
        Me.cbxOverrideType = New System.Windows.Forms.ComboBox
        Me.lblOverrideDefault = New System.Windows.Forms.Label
        Me.cbxOverrideDefault = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblBomTag
        '
        Me.lblBomTag.Location = New System.Drawing.Point(8, 12)
        Me.lblBomTag.Name = "lblBomTag"
        Me.lblBomTag.Size = New System.Drawing.Size(96, 16)
        Me.lblBomTag.TabIndex = 0
        Me.lblBomTag.Text = "Tag:"
        '
        'txtBomTag
        '
        Me.txtBomTag.Location = New System.Drawing.Point(108, 8)
        Me.txtBomTag.Name = "txtBomTag"
        Me.txtBomTag.Size = New System.Drawing.Size(160, 20)
        Me.txtBomTag.TabIndex = 1
        '
        'lblSystem
        '
        Me.lblSystem.Location = New System.Drawing.Point(8, 38)
        Me.lblSystem.Name = "lblSystem"
        Me.lblSystem.Size = New System.Drawing.Size(96, 16)
        Me.lblSystem.TabIndex = 2
        Me.lblSystem.Text = "System:"
        '
        'cbxSystem
        '
        Me.cbxSystem.Location = New System.Drawing.Point(108, 34)
        Me.cbxSystem.Name = "cbxSystem"
        Me.cbxSystem.Size = New System.Drawing.Size(160, 21)
        Me.cbxSystem.TabIndex = 3
        '
        'lblOverrideType
        '
        Me.lblOverrideType.Location = New System.Drawing.Point(8, 64)
        Me.lblOverrideType.Name = "lblOverrideType"
        Me.lblOverrideType.Size = New System.Drawing.Size(96, 16)
        Me.lblOverrideType.TabIndex = 4
        Me.lblOverrideType.Text = "Override Type:"
        '
        'cbxOverrideType
        '
        Me.cbxOverrideType.Location = New System.Drawing.Point(108, 60)
        Me.cbxOverrideType.Name = "cbxOverrideType"
        Me.cbxOverrideType.Size = New System.Drawing.Size(160, 21)
        Me.cbxOverrideType.TabIndex = 5
        '
        'lblOverrideDefault
        '
        Me.lblOverrideDefault.Location = New System.Drawing.Point(8, 90)
        Me.lblOverrideDefault.Name = "lblOverrideDefault"
        Me.lblOverrideDefault.Size = New System.Drawing.Size(96, 16)
        Me.lblOverrideDefault.TabIndex = 6
        Me.lblOverrideDefault.Text = "Normal Position:"
        '
        'cbxOverrideDefault
        '
        Me.cbxOverrideDefault.Location = New System.Drawing.Point(108, 86)
        Me.cbxOverrideDefault.Name = "cbxOverrideDefault"
        Me.cbxOverrideDefault.Size = New System.Drawing.Size(160, 21)
        Me.cbxOverrideDefault.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(112, 120)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(193, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'DsUcAutoOvShapeForm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(280, 154)
        Me.Controls.Add(Me.lblBomTag)
        Me.Controls.Add(Me.txtBomTag)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.cbxSystem)
        Me.Controls.Add(Me.lblOverrideType)
        Me.Controls.Add(Me.cbxOverrideType)
        Me.Controls.Add(Me.lblOverrideDefault)
        Me.Controls.Add(Me.cbxOverrideDefault)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DsUcAutoOvShapeForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auto Override Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
