<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartFindSensor
	Inherits frmDsPartFindAny

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents lblIoType As System.Windows.Forms.Label
	Friend WithEvents cboIoType As System.Windows.Forms.ComboBox
	Friend WithEvents lblIoPoints As System.Windows.Forms.Label
	Friend WithEvents cboIoPoints As System.Windows.Forms.ComboBox
	Friend WithEvents colIoTypes As System.Windows.Forms.ColumnHeader
	Friend WithEvents colIoPoints As System.Windows.Forms.ColumnHeader
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblIoType = New System.Windows.Forms.Label
		Me.cboIoType = New System.Windows.Forms.ComboBox
		Me.lblIoPoints = New System.Windows.Forms.Label
		Me.cboIoPoints = New System.Windows.Forms.ComboBox
		Me.colIoTypes = New System.Windows.Forms.ColumnHeader
		Me.colIoPoints = New System.Windows.Forms.ColumnHeader
		Me.pnlCriteria.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblIoType
		'
		Me.lblIoType.Location = New System.Drawing.Point(8, 66)
		Me.lblIoType.Name = "lblIoType"
		Me.lblIoType.Size = New System.Drawing.Size(80, 16)
		Me.lblIoType.TabIndex = 10
		Me.lblIoType.Text = "I/O Type:"
		Me.lblIoType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboIoType
		'
		Me.cboIoType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboIoType.Location = New System.Drawing.Point(92, 64)
		Me.cboIoType.Name = "cboIoType"
		Me.cboIoType.Size = New System.Drawing.Size(80, 21)
		Me.cboIoType.TabIndex = 11
		Me.pnlCriteria.Controls.Add(Me.lblIoType)
		Me.pnlCriteria.Controls.Add(Me.cboIoType)
		'
		'lblIoPoints
		'
		Me.lblIoPoints.Location = New System.Drawing.Point(220, 66)
		Me.lblIoPoints.Name = "lblIoPoints"
		Me.lblIoPoints.Size = New System.Drawing.Size(80, 16)
		Me.lblIoPoints.TabIndex = 12
		Me.lblIoPoints.Text = "I/O Points:"
		Me.lblIoPoints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboIoPoints
		'
		Me.cboIoPoints.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboIoPoints.Location = New System.Drawing.Point(304, 64)
		Me.cboIoPoints.Name = "cboIoPoints"
		Me.cboIoPoints.Size = New System.Drawing.Size(60, 21)
		Me.cboIoPoints.TabIndex = 13
		Me.pnlCriteria.Controls.Add(Me.lblIoPoints)
		Me.pnlCriteria.Controls.Add(Me.cboIoPoints)
		'
		'colIoTypes
		'
		Me.colIoTypes.Text = "I/O Types"
		Me.colIoTypes.Width = 80
		Me.lvParts.Columns.Add(Me.colIoTypes)
		'
		'colIoPoints
		'
		Me.colIoPoints.Text = "I/O Points"
		Me.colIoPoints.Width = 70
		Me.lvParts.Columns.Add(Me.colIoPoints)
		'
		'pnlCriteria
		'
		Me.pnlCriteria.Size = New System.Drawing.Size(720, 94)
		'
		'frmDsPartFindSensor
		'
		Me.Name = "frmDsPartFindSensor"
		Me.Text = "Find Sensor"
		Me.pnlCriteria.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
