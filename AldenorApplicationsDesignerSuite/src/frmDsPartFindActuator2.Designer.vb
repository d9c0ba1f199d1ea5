<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartFindActuator2
	Inherits frmDsPartFindAny

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents lblType As System.Windows.Forms.Label
	Friend WithEvents cboType As System.Windows.Forms.ComboBox
	Friend WithEvents lblSignal As System.Windows.Forms.Label
	Friend WithEvents cboSignal As System.Windows.Forms.ComboBox
	Friend WithEvents colType As System.Windows.Forms.ColumnHeader
	Friend WithEvents colSignal As System.Windows.Forms.ColumnHeader
	Friend WithEvents colSignalRange As System.Windows.Forms.ColumnHeader
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblType = New System.Windows.Forms.Label
		Me.cboType = New System.Windows.Forms.ComboBox
		Me.lblSignal = New System.Windows.Forms.Label
		Me.cboSignal = New System.Windows.Forms.ComboBox
		Me.colType = New System.Windows.Forms.ColumnHeader
		Me.colSignal = New System.Windows.Forms.ColumnHeader
		Me.colSignalRange = New System.Windows.Forms.ColumnHeader
		Me.pnlCriteria.SuspendLayout()
		Me.SuspendLayout()
		'
		'lblType
		'
		Me.lblType.Location = New System.Drawing.Point(8, 66)
		Me.lblType.Name = "lblType"
		Me.lblType.Size = New System.Drawing.Size(80, 16)
		Me.lblType.TabIndex = 10
		Me.lblType.Text = "Type:"
		Me.lblType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboType
		'
		Me.cboType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboType.Location = New System.Drawing.Point(92, 64)
		Me.cboType.Name = "cboType"
		Me.cboType.Size = New System.Drawing.Size(120, 21)
		Me.cboType.TabIndex = 11
		Me.pnlCriteria.Controls.Add(Me.lblType)
		Me.pnlCriteria.Controls.Add(Me.cboType)
		'
		'lblSignal
		'
		Me.lblSignal.Location = New System.Drawing.Point(220, 66)
		Me.lblSignal.Name = "lblSignal"
		Me.lblSignal.Size = New System.Drawing.Size(80, 16)
		Me.lblSignal.TabIndex = 12
		Me.lblSignal.Text = "Signal:"
		Me.lblSignal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboSignal
		'
		Me.cboSignal.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboSignal.Location = New System.Drawing.Point(304, 64)
		Me.cboSignal.Name = "cboSignal"
		Me.cboSignal.Size = New System.Drawing.Size(140, 21)
		Me.cboSignal.TabIndex = 13
		Me.pnlCriteria.Controls.Add(Me.lblSignal)
		Me.pnlCriteria.Controls.Add(Me.cboSignal)
		'
		'colType
		'
		Me.colType.Text = "Type"
		Me.colType.Width = 80
		Me.lvParts.Columns.Add(Me.colType)
		'
		'colSignal
		'
		Me.colSignal.Text = "Signal"
		Me.colSignal.Width = 90
		Me.lvParts.Columns.Add(Me.colSignal)
		'
		'colSignalRange
		'
		Me.colSignalRange.Text = "Signal Range"
		Me.colSignalRange.Width = 80
		Me.lvParts.Columns.Add(Me.colSignalRange)
		'
		'pnlCriteria
		'
		Me.pnlCriteria.Size = New System.Drawing.Size(720, 94)
		'
		'frmDsPartFindActuator2
		'
		Me.Name = "frmDsPartFindActuator2"
		Me.Text = "Find Actuator"
		Me.pnlCriteria.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
