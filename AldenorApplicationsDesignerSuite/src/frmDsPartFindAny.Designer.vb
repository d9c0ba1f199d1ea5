<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartFindAny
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
	Friend WithEvents pnlCriteria As System.Windows.Forms.Panel
	Friend WithEvents lblMfg As System.Windows.Forms.Label
	Friend WithEvents cboMfg As System.Windows.Forms.ComboBox
	Friend WithEvents lblPartNumber As System.Windows.Forms.Label
	Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
	Friend WithEvents lblDescription As System.Windows.Forms.Label
	Friend WithEvents txtDescription As System.Windows.Forms.TextBox
	Friend WithEvents btnSearch As System.Windows.Forms.Button
	Friend WithEvents lvParts As System.Windows.Forms.ListView
	Friend WithEvents colPartNumber As System.Windows.Forms.ColumnHeader
	Friend WithEvents colMfg As System.Windows.Forms.ColumnHeader
	Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
	Friend WithEvents colListPrice As System.Windows.Forms.ColumnHeader
	Friend WithEvents pnlButtons As System.Windows.Forms.Panel
	Friend WithEvents lblCount As System.Windows.Forms.Label
	Friend WithEvents btnPdf As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.pnlCriteria = New System.Windows.Forms.Panel
		Me.lblMfg = New System.Windows.Forms.Label
		Me.cboMfg = New System.Windows.Forms.ComboBox
		Me.lblPartNumber = New System.Windows.Forms.Label
		Me.txtPartNumber = New System.Windows.Forms.TextBox
		Me.lblDescription = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.btnSearch = New System.Windows.Forms.Button
		Me.lvParts = New System.Windows.Forms.ListView
		Me.colPartNumber = New System.Windows.Forms.ColumnHeader
		Me.colMfg = New System.Windows.Forms.ColumnHeader
		Me.colDescription = New System.Windows.Forms.ColumnHeader
		Me.colListPrice = New System.Windows.Forms.ColumnHeader
		Me.pnlButtons = New System.Windows.Forms.Panel
		Me.lblCount = New System.Windows.Forms.Label
		Me.btnPdf = New System.Windows.Forms.Button
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.pnlCriteria.SuspendLayout()
		Me.pnlButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlCriteria
		'
		Me.pnlCriteria.Controls.Add(Me.lblMfg)
		Me.pnlCriteria.Controls.Add(Me.cboMfg)
		Me.pnlCriteria.Controls.Add(Me.lblPartNumber)
		Me.pnlCriteria.Controls.Add(Me.txtPartNumber)
		Me.pnlCriteria.Controls.Add(Me.lblDescription)
		Me.pnlCriteria.Controls.Add(Me.txtDescription)
		Me.pnlCriteria.Controls.Add(Me.btnSearch)
		Me.pnlCriteria.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlCriteria.Location = New System.Drawing.Point(0, 0)
		Me.pnlCriteria.Name = "pnlCriteria"
		Me.pnlCriteria.Size = New System.Drawing.Size(720, 66)
		Me.pnlCriteria.TabIndex = 0
		'
		'lblMfg
		'
		Me.lblMfg.Location = New System.Drawing.Point(8, 10)
		Me.lblMfg.Name = "lblMfg"
		Me.lblMfg.Size = New System.Drawing.Size(80, 16)
		Me.lblMfg.TabIndex = 0
		Me.lblMfg.Text = "Manufacturer:"
		Me.lblMfg.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboMfg
		'
		Me.cboMfg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboMfg.Location = New System.Drawing.Point(92, 8)
		Me.cboMfg.Name = "cboMfg"
		Me.cboMfg.Size = New System.Drawing.Size(120, 21)
		Me.cboMfg.TabIndex = 1
		'
		'lblPartNumber
		'
		Me.lblPartNumber.Location = New System.Drawing.Point(220, 10)
		Me.lblPartNumber.Name = "lblPartNumber"
		Me.lblPartNumber.Size = New System.Drawing.Size(80, 16)
		Me.lblPartNumber.TabIndex = 2
		Me.lblPartNumber.Text = "Part Number:"
		Me.lblPartNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtPartNumber
		'
		Me.txtPartNumber.Location = New System.Drawing.Point(304, 8)
		Me.txtPartNumber.Name = "txtPartNumber"
		Me.txtPartNumber.Size = New System.Drawing.Size(140, 20)
		Me.txtPartNumber.TabIndex = 3
		Me.txtPartNumber.Text = ""
		'
		'lblDescription
		'
		Me.lblDescription.Location = New System.Drawing.Point(8, 38)
		Me.lblDescription.Name = "lblDescription"
		Me.lblDescription.Size = New System.Drawing.Size(80, 16)
		Me.lblDescription.TabIndex = 4
		Me.lblDescription.Text = "Description:"
		Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtDescription
		'
		Me.txtDescription.Location = New System.Drawing.Point(92, 36)
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(352, 20)
		Me.txtDescription.TabIndex = 5
		Me.txtDescription.Text = ""
		'
		'btnSearch
		'
		Me.btnSearch.Location = New System.Drawing.Point(460, 8)
		Me.btnSearch.Name = "btnSearch"
		Me.btnSearch.TabIndex = 6
		Me.btnSearch.Text = "&Search"
		'
		'lvParts
		'
		Me.lvParts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPartNumber, Me.colMfg, Me.colDescription, Me.colListPrice})
		Me.lvParts.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lvParts.FullRowSelect = True
		Me.lvParts.HideSelection = False
		Me.lvParts.MultiSelect = False
		Me.lvParts.Name = "lvParts"
		Me.lvParts.TabIndex = 1
		Me.lvParts.View = System.Windows.Forms.View.Details
		'
		'colPartNumber
		'
		Me.colPartNumber.Text = "Part Number"
		Me.colPartNumber.Width = 130
		'
		'colMfg
		'
		Me.colMfg.Text = "Mfg"
		Me.colMfg.Width = 50
		'
		'colDescription
		'
		Me.colDescription.Text = "Description"
		Me.colDescription.Width = 260
		'
		'colListPrice
		'
		Me.colListPrice.Text = "List Price"
		Me.colListPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colListPrice.Width = 70
		'
		'pnlButtons
		'
		Me.pnlButtons.Controls.Add(Me.lblCount)
		Me.pnlButtons.Controls.Add(Me.btnPdf)
		Me.pnlButtons.Controls.Add(Me.btnOK)
		Me.pnlButtons.Controls.Add(Me.btnCancel)
		Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlButtons.Name = "pnlButtons"
		Me.pnlButtons.Size = New System.Drawing.Size(720, 40)
		Me.pnlButtons.TabIndex = 2
		'
		'lblCount
		'
		Me.lblCount.Location = New System.Drawing.Point(8, 12)
		Me.lblCount.Name = "lblCount"
		Me.lblCount.Size = New System.Drawing.Size(200, 16)
		Me.lblCount.TabIndex = 0
		'
		'btnPdf
		'
		Me.btnPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnPdf.Enabled = False
		Me.btnPdf.Location = New System.Drawing.Point(472, 8)
		Me.btnPdf.Name = "btnPdf"
		Me.btnPdf.TabIndex = 1
		Me.btnPdf.Text = "View &PDF"
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Enabled = False
		Me.btnOK.Location = New System.Drawing.Point(556, 8)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.TabIndex = 2
		Me.btnOK.Text = "Select"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(636, 8)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 3
		Me.btnCancel.Text = "Cancel"
		'
		'frmDsPartFindAny
		'
		Me.AcceptButton = Me.btnSearch
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(720, 440)
		Me.Controls.Add(Me.lvParts)
		Me.Controls.Add(Me.pnlButtons)
		Me.Controls.Add(Me.pnlCriteria)
		Me.MinimizeBox = False
		Me.Name = "frmDsPartFindAny"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Find Part"
		Me.pnlCriteria.ResumeLayout(False)
		Me.pnlButtons.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
