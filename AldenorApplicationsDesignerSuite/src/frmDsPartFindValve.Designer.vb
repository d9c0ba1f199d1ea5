<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartFindValve
	Inherits frmDsPartFindAny

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents lblKind As System.Windows.Forms.Label
	Friend WithEvents cboKind As System.Windows.Forms.ComboBox
	Friend WithEvents lblSize As System.Windows.Forms.Label
	Friend WithEvents cboSize As System.Windows.Forms.ComboBox
	Friend WithEvents lblCv As System.Windows.Forms.Label
	Friend WithEvents txtCv As System.Windows.Forms.TextBox
	Friend WithEvents lblBody As System.Windows.Forms.Label
	Friend WithEvents txtBody As System.Windows.Forms.TextBox
	Friend WithEvents lblActuator As System.Windows.Forms.Label
	Friend WithEvents txtActuator As System.Windows.Forms.TextBox
	Friend WithEvents colKind As System.Windows.Forms.ColumnHeader
	Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
	Friend WithEvents colCv As System.Windows.Forms.ColumnHeader
	Friend WithEvents colBody As System.Windows.Forms.ColumnHeader
	Friend WithEvents colActuator As System.Windows.Forms.ColumnHeader
	Friend WithEvents picValve As System.Windows.Forms.PictureBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblKind = New System.Windows.Forms.Label
		Me.cboKind = New System.Windows.Forms.ComboBox
		Me.lblSize = New System.Windows.Forms.Label
		Me.cboSize = New System.Windows.Forms.ComboBox
		Me.lblCv = New System.Windows.Forms.Label
		Me.txtCv = New System.Windows.Forms.TextBox
		Me.lblBody = New System.Windows.Forms.Label
		Me.txtBody = New System.Windows.Forms.TextBox
		Me.lblActuator = New System.Windows.Forms.Label
		Me.txtActuator = New System.Windows.Forms.TextBox
		Me.colKind = New System.Windows.Forms.ColumnHeader
		Me.colSize = New System.Windows.Forms.ColumnHeader
		Me.colCv = New System.Windows.Forms.ColumnHeader
		Me.colBody = New System.Windows.Forms.ColumnHeader
		Me.colActuator = New System.Windows.Forms.ColumnHeader
		Me.picValve = New System.Windows.Forms.PictureBox
		Me.pnlCriteria.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblKind
		'
		Me.lblKind.Location = New System.Drawing.Point(8, 66)
		Me.lblKind.Name = "lblKind"
		Me.lblKind.Size = New System.Drawing.Size(80, 16)
		Me.lblKind.TabIndex = 10
		Me.lblKind.Text = "Part Type:"
		Me.lblKind.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboKind
		'
		Me.cboKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboKind.Location = New System.Drawing.Point(92, 64)
		Me.cboKind.Name = "cboKind"
		Me.cboKind.Size = New System.Drawing.Size(120, 21)
		Me.cboKind.TabIndex = 11
		Me.pnlCriteria.Controls.Add(Me.lblKind)
		Me.pnlCriteria.Controls.Add(Me.cboKind)
		'
		'lblSize
		'
		Me.lblSize.Location = New System.Drawing.Point(220, 66)
		Me.lblSize.Name = "lblSize"
		Me.lblSize.Size = New System.Drawing.Size(80, 16)
		Me.lblSize.TabIndex = 12
		Me.lblSize.Text = "Size:"
		Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboSize
		'
		Me.cboSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboSize.Location = New System.Drawing.Point(304, 64)
		Me.cboSize.Name = "cboSize"
		Me.cboSize.Size = New System.Drawing.Size(80, 21)
		Me.cboSize.TabIndex = 13
		Me.pnlCriteria.Controls.Add(Me.lblSize)
		Me.pnlCriteria.Controls.Add(Me.cboSize)
		'
		'lblCv
		'
		Me.lblCv.Location = New System.Drawing.Point(380, 66)
		Me.lblCv.Name = "lblCv"
		Me.lblCv.Size = New System.Drawing.Size(80, 16)
		Me.lblCv.TabIndex = 14
		Me.lblCv.Text = "Cv:"
		Me.lblCv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtCv
		'
		Me.txtCv.Location = New System.Drawing.Point(464, 64)
		Me.txtCv.Name = "txtCv"
		Me.txtCv.Size = New System.Drawing.Size(60, 21)
		Me.txtCv.TabIndex = 15
		Me.txtCv.Text = ""
		Me.pnlCriteria.Controls.Add(Me.lblCv)
		Me.pnlCriteria.Controls.Add(Me.txtCv)
		'
		'lblBody
		'
		Me.lblBody.Location = New System.Drawing.Point(8, 94)
		Me.lblBody.Name = "lblBody"
		Me.lblBody.Size = New System.Drawing.Size(80, 16)
		Me.lblBody.TabIndex = 16
		Me.lblBody.Text = "Body:"
		Me.lblBody.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtBody
		'
		Me.txtBody.Location = New System.Drawing.Point(92, 92)
		Me.txtBody.Name = "txtBody"
		Me.txtBody.Size = New System.Drawing.Size(120, 21)
		Me.txtBody.TabIndex = 17
		Me.txtBody.Text = ""
		Me.pnlCriteria.Controls.Add(Me.lblBody)
		Me.pnlCriteria.Controls.Add(Me.txtBody)
		'
		'lblActuator
		'
		Me.lblActuator.Location = New System.Drawing.Point(220, 94)
		Me.lblActuator.Name = "lblActuator"
		Me.lblActuator.Size = New System.Drawing.Size(80, 16)
		Me.lblActuator.TabIndex = 18
		Me.lblActuator.Text = "Actuator:"
		Me.lblActuator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtActuator
		'
		Me.txtActuator.Location = New System.Drawing.Point(304, 92)
		Me.txtActuator.Name = "txtActuator"
		Me.txtActuator.Size = New System.Drawing.Size(140, 21)
		Me.txtActuator.TabIndex = 19
		Me.txtActuator.Text = ""
		Me.pnlCriteria.Controls.Add(Me.lblActuator)
		Me.pnlCriteria.Controls.Add(Me.txtActuator)
		'
		'colKind
		'
		Me.colKind.Text = "Type"
		Me.colKind.Width = 70
		Me.lvParts.Columns.Add(Me.colKind)
		'
		'colSize
		'
		Me.colSize.Text = "Size"
		Me.colSize.Width = 50
		Me.lvParts.Columns.Add(Me.colSize)
		'
		'colCv
		'
		Me.colCv.Text = "Cv"
		Me.colCv.Width = 40
		Me.lvParts.Columns.Add(Me.colCv)
		'
		'colBody
		'
		Me.colBody.Text = "Body"
		Me.colBody.Width = 110
		Me.lvParts.Columns.Add(Me.colBody)
		'
		'colActuator
		'
		Me.colActuator.Text = "Actuator"
		Me.colActuator.Width = 90
		Me.lvParts.Columns.Add(Me.colActuator)
		'
		'picValve
		'
		Me.picValve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.picValve.Dock = System.Windows.Forms.DockStyle.Right
		Me.picValve.Name = "picValve"
		Me.picValve.Size = New System.Drawing.Size(200, 300)
		Me.picValve.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
		Me.picValve.TabStop = False
		Me.picValve.Visible = False
		'
		'pnlCriteria
		'
		Me.pnlCriteria.Size = New System.Drawing.Size(720, 122)
		'
		'frmDsPartFindValve
		'
		Me.ClientSize = New System.Drawing.Size(920, 480)
		Me.Controls.Add(Me.picValve)
		Me.Controls.SetChildIndex(Me.picValve, 1)
		Me.Name = "frmDsPartFindValve"
		Me.Text = "Find Valve"
		Me.pnlCriteria.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
