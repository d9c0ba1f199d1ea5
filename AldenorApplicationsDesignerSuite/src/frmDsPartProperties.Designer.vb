<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartProperties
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
    Friend WithEvents lblPartNumber As System.Windows.Forms.Label
    Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnLookup As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblMfg As System.Windows.Forms.Label
    Friend WithEvents txtMfg As System.Windows.Forms.TextBox
    Friend WithEvents lblVendor As System.Windows.Forms.Label
    Friend WithEvents txtVendor As System.Windows.Forms.TextBox
    Friend WithEvents lblListPrice As System.Windows.Forms.Label
    Friend WithEvents txtListPrice As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lblPartNumber = New System.Windows.Forms.Label
        Me.txtPartNumber = New System.Windows.Forms.TextBox
        Me.btnLookup = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.lblMfg = New System.Windows.Forms.Label
        Me.txtMfg = New System.Windows.Forms.TextBox
        Me.lblVendor = New System.Windows.Forms.Label
        Me.txtVendor = New System.Windows.Forms.TextBox
        Me.lblListPrice = New System.Windows.Forms.Label
        Me.txtListPrice = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblPartNumber
        '
        Me.lblPartNumber.Location = New System.Drawing.Point(8, 12)
        Me.lblPartNumber.Name = "lblPartNumber"
        Me.lblPartNumber.Size = New System.Drawing.Size(88, 16)
        Me.lblPartNumber.TabIndex = 0
        Me.lblPartNumber.Text = "Part Number:"
        '
        'txtPartNumber
        '
        Me.txtPartNumber.Location = New System.Drawing.Point(100, 8)
        Me.txtPartNumber.Name = "txtPartNumber"
        Me.txtPartNumber.Size = New System.Drawing.Size(180, 20)
        Me.txtPartNumber.TabIndex = 1
        '
        'btnLookup
        '
        Me.btnLookup.Location = New System.Drawing.Point(288, 7)
        Me.btnLookup.Name = "btnLookup"
        Me.btnLookup.Size = New System.Drawing.Size(72, 22)
        Me.btnLookup.TabIndex = 2
        Me.btnLookup.Text = "Lookup"
        '
        'lblDescription
        '
        Me.lblDescription.Location = New System.Drawing.Point(8, 38)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(88, 16)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Description:"
        '
        'txtDescription
        '
        Me.txtDescription.Location = New System.Drawing.Point(100, 34)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(260, 20)
        Me.txtDescription.TabIndex = 4
        '
        'lblMfg
        '
        Me.lblMfg.Location = New System.Drawing.Point(8, 64)
        Me.lblMfg.Name = "lblMfg"
        Me.lblMfg.Size = New System.Drawing.Size(88, 16)
        Me.lblMfg.TabIndex = 5
        Me.lblMfg.Text = "Manufacturer:"
        '
        'txtMfg
        '
        Me.txtMfg.Location = New System.Drawing.Point(100, 60)
        Me.txtMfg.Name = "txtMfg"
        Me.txtMfg.Size = New System.Drawing.Size(120, 20)
        Me.txtMfg.TabIndex = 6
        '
        'lblVendor
        '
        Me.lblVendor.Location = New System.Drawing.Point(8, 90)
        Me.lblVendor.Name = "lblVendor"
        Me.lblVendor.Size = New System.Drawing.Size(88, 16)
        Me.lblVendor.TabIndex = 7
        Me.lblVendor.Text = "Vendor:"
        '
        'txtVendor
        '
        Me.txtVendor.Location = New System.Drawing.Point(100, 86)
        Me.txtVendor.Name = "txtVendor"
        Me.txtVendor.Size = New System.Drawing.Size(120, 20)
        Me.txtVendor.TabIndex = 8
        '
        'lblListPrice
        '
        Me.lblListPrice.Location = New System.Drawing.Point(8, 116)
        Me.lblListPrice.Name = "lblListPrice"
        Me.lblListPrice.Size = New System.Drawing.Size(88, 16)
        Me.lblListPrice.TabIndex = 9
        Me.lblListPrice.Text = "List Price:"
        '
        'txtListPrice
        '
        Me.txtListPrice.Location = New System.Drawing.Point(100, 112)
        Me.txtListPrice.Name = "txtListPrice"
        Me.txtListPrice.Size = New System.Drawing.Size(80, 20)
        Me.txtListPrice.TabIndex = 10
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(204, 144)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(285, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmDsPartProperties
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(372, 178)
        Me.Controls.Add(Me.lblPartNumber)
        Me.Controls.Add(Me.txtPartNumber)
        Me.Controls.Add(Me.btnLookup)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.lblMfg)
        Me.Controls.Add(Me.txtMfg)
        Me.Controls.Add(Me.lblVendor)
        Me.Controls.Add(Me.txtVendor)
        Me.Controls.Add(Me.lblListPrice)
        Me.Controls.Add(Me.txtListPrice)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDsPartProperties"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Part Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
