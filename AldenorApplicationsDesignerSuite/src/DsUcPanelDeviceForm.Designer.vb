<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DsUcPanelDeviceForm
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
    Friend WithEvents lblPanelName As System.Windows.Forms.Label
    Friend WithEvents txtPanelName As System.Windows.Forms.TextBox
    Friend WithEvents chkShowOnBom As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblBomTag = New System.Windows.Forms.Label
        Me.txtBomTag = New System.Windows.Forms.TextBox
        Me.lblSystem = New System.Windows.Forms.Label
        Me.cbxSystem = New System.Windows.Forms.ComboBox
        Me.lblPanelName = New System.Windows.Forms.Label
        Me.txtPanelName = New System.Windows.Forms.TextBox
        Me.chkShowOnBom = New System.Windows.Forms.CheckBox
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
        'lblPanelName
        '
        Me.lblPanelName.Location = New System.Drawing.Point(8, 64)
        Me.lblPanelName.Name = "lblPanelName"
        Me.lblPanelName.Size = New System.Drawing.Size(96, 16)
        Me.lblPanelName.TabIndex = 4
        Me.lblPanelName.Text = "Panel:"
        '
        'txtPanelName
        '
        Me.txtPanelName.Location = New System.Drawing.Point(108, 60)
        Me.txtPanelName.Name = "txtPanelName"
        Me.txtPanelName.Size = New System.Drawing.Size(160, 20)
        Me.txtPanelName.TabIndex = 5
        '
        'chkShowOnBom
        '
        Me.chkShowOnBom.Location = New System.Drawing.Point(108, 86)
        Me.chkShowOnBom.Name = "chkShowOnBom"
        Me.chkShowOnBom.Size = New System.Drawing.Size(160, 20)
        Me.chkShowOnBom.TabIndex = 6
        Me.chkShowOnBom.Text = "Show on Bill of Materials"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(112, 120)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(193, 120)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'DsUcPanelDeviceForm
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(280, 154)
        Me.Controls.Add(Me.lblBomTag)
        Me.Controls.Add(Me.txtBomTag)
        Me.Controls.Add(Me.lblSystem)
        Me.Controls.Add(Me.cbxSystem)
        Me.Controls.Add(Me.lblPanelName)
        Me.Controls.Add(Me.txtPanelName)
        Me.Controls.Add(Me.chkShowOnBom)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DsUcPanelDeviceForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Panel Device Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
