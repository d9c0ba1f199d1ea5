<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBillOfMaterials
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
    Friend WithEvents grpShape As System.Windows.Forms.GroupBox
    Friend WithEvents lblBomTag As System.Windows.Forms.Label
    Friend WithEvents txtBomTag As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents chkShowOnBom As System.Windows.Forms.CheckBox
    Friend WithEvents grpReport As System.Windows.Forms.GroupBox
    Friend WithEvents lblSortBy As System.Windows.Forms.Label
    Friend WithEvents cbxSortBy As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpShape = New System.Windows.Forms.GroupBox
        Me.lblBomTag = New System.Windows.Forms.Label
        Me.txtBomTag = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.chkShowOnBom = New System.Windows.Forms.CheckBox
        Me.grpReport = New System.Windows.Forms.GroupBox
        Me.lblSortBy = New System.Windows.Forms.Label
        Me.cbxSortBy = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'grpShape
        '
        Me.grpShape.Location = New System.Drawing.Point(8, 8)
        Me.grpShape.Name = "grpShape"
        Me.grpShape.Size = New System.Drawing.Size(300, 100)
        Me.grpShape.TabIndex = 0
        Me.grpShape.Text = "Shape"
        '
        'lblBomTag
        '
        Me.grpShape.Controls.Add(Me.lblBomTag)
        Me.lblBomTag.Location = New System.Drawing.Point(8, 22)
        Me.lblBomTag.Name = "lblBomTag"
        Me.lblBomTag.Size = New System.Drawing.Size(80, 16)
        Me.lblBomTag.TabIndex = 1
        Me.lblBomTag.Text = "Tag:"
        '
        'txtBomTag
        '
        Me.grpShape.Controls.Add(Me.txtBomTag)
        Me.txtBomTag.Location = New System.Drawing.Point(92, 18)
        Me.txtBomTag.Name = "txtBomTag"
        Me.txtBomTag.Size = New System.Drawing.Size(200, 20)
        Me.txtBomTag.TabIndex = 2
        '
        'lblDescription
        '
        Me.grpShape.Controls.Add(Me.lblDescription)
        Me.lblDescription.Location = New System.Drawing.Point(8, 48)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(80, 16)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Description:"
        '
        'txtDescription
        '
        Me.grpShape.Controls.Add(Me.txtDescription)
        Me.txtDescription.Location = New System.Drawing.Point(92, 44)
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(200, 20)
        Me.txtDescription.TabIndex = 4
        '
        'chkShowOnBom
        '
        Me.grpShape.Controls.Add(Me.chkShowOnBom)
        Me.chkShowOnBom.Location = New System.Drawing.Point(92, 70)
        Me.chkShowOnBom.Name = "chkShowOnBom"
        Me.chkShowOnBom.Size = New System.Drawing.Size(200, 20)
        Me.chkShowOnBom.TabIndex = 5
        Me.chkShowOnBom.Text = "Show on Bill of Materials"
        '
        'grpReport
        '
        Me.grpReport.Location = New System.Drawing.Point(8, 8)
        Me.grpReport.Name = "grpReport"
        Me.grpReport.Size = New System.Drawing.Size(300, 100)
        Me.grpReport.TabIndex = 6
        Me.grpReport.Text = "Report"
        '
        'lblSortBy
        '
        Me.grpReport.Controls.Add(Me.lblSortBy)
        Me.lblSortBy.Location = New System.Drawing.Point(8, 22)
        Me.lblSortBy.Name = "lblSortBy"
        Me.lblSortBy.Size = New System.Drawing.Size(80, 16)
        Me.lblSortBy.TabIndex = 7
        Me.lblSortBy.Text = "Sort by:"
        '
        'cbxSortBy
        '
        Me.grpReport.Controls.Add(Me.cbxSortBy)
        Me.cbxSortBy.Location = New System.Drawing.Point(92, 18)
        Me.cbxSortBy.Name = "cbxSortBy"
        Me.cbxSortBy.Size = New System.Drawing.Size(200, 21)
        Me.cbxSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSortBy.TabIndex = 8
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(152, 116)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 24)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(233, 116)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmBillOfMaterials
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 150)
        Me.Controls.Add(Me.grpShape)
        Me.Controls.Add(Me.grpReport)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBillOfMaterials"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bill of Materials"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
