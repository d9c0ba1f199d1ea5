<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsScheduleManagerValves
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
	Friend WithEvents pnlSchedule As System.Windows.Forms.Panel
	Friend WithEvents lblSchedule As System.Windows.Forms.Label
	Friend WithEvents cboSchedule As System.Windows.Forms.ComboBox
	Friend WithEvents btnUpdate As System.Windows.Forms.Button
	Friend WithEvents btnOpen As System.Windows.Forms.Button
	Friend WithEvents lvValves As System.Windows.Forms.ListView
	Friend WithEvents colTag As System.Windows.Forms.ColumnHeader
	Friend WithEvents colQty As System.Windows.Forms.ColumnHeader
	Friend WithEvents colPartNumber As System.Windows.Forms.ColumnHeader
	Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
	Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
	Friend WithEvents colCv As System.Windows.Forms.ColumnHeader
	Friend WithEvents pnlButtons As System.Windows.Forms.Panel
	Friend WithEvents lblStatus As System.Windows.Forms.Label
	Friend WithEvents btnClose As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.pnlSchedule = New System.Windows.Forms.Panel
		Me.lblSchedule = New System.Windows.Forms.Label
		Me.cboSchedule = New System.Windows.Forms.ComboBox
		Me.btnUpdate = New System.Windows.Forms.Button
		Me.btnOpen = New System.Windows.Forms.Button
		Me.lvValves = New System.Windows.Forms.ListView
		Me.colTag = New System.Windows.Forms.ColumnHeader
		Me.colQty = New System.Windows.Forms.ColumnHeader
		Me.colPartNumber = New System.Windows.Forms.ColumnHeader
		Me.colDescription = New System.Windows.Forms.ColumnHeader
		Me.colSize = New System.Windows.Forms.ColumnHeader
		Me.colCv = New System.Windows.Forms.ColumnHeader
		Me.pnlButtons = New System.Windows.Forms.Panel
		Me.lblStatus = New System.Windows.Forms.Label
		Me.btnClose = New System.Windows.Forms.Button
		Me.pnlSchedule.SuspendLayout()
		Me.pnlButtons.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlSchedule
		'
		Me.pnlSchedule.Controls.Add(Me.lblSchedule)
		Me.pnlSchedule.Controls.Add(Me.cboSchedule)
		Me.pnlSchedule.Controls.Add(Me.btnUpdate)
		Me.pnlSchedule.Controls.Add(Me.btnOpen)
		Me.pnlSchedule.Dock = System.Windows.Forms.DockStyle.Top
		Me.pnlSchedule.Name = "pnlSchedule"
		Me.pnlSchedule.Size = New System.Drawing.Size(640, 40)
		Me.pnlSchedule.TabIndex = 0
		'
		'lblSchedule
		'
		Me.lblSchedule.Location = New System.Drawing.Point(8, 12)
		Me.lblSchedule.Name = "lblSchedule"
		Me.lblSchedule.Size = New System.Drawing.Size(64, 16)
		Me.lblSchedule.TabIndex = 0
		Me.lblSchedule.Text = "Schedule:"
		Me.lblSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cboSchedule
		'
		Me.cboSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cboSchedule.Location = New System.Drawing.Point(76, 10)
		Me.cboSchedule.Name = "cboSchedule"
		Me.cboSchedule.Size = New System.Drawing.Size(368, 21)
		Me.cboSchedule.TabIndex = 1
		'
		'btnUpdate
		'
		Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnUpdate.Location = New System.Drawing.Point(452, 9)
		Me.btnUpdate.Name = "btnUpdate"
		Me.btnUpdate.Size = New System.Drawing.Size(96, 23)
		Me.btnUpdate.TabIndex = 2
		Me.btnUpdate.Text = "&Update Schedule"
		'
		'btnOpen
		'
		Me.btnOpen.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOpen.Location = New System.Drawing.Point(552, 9)
		Me.btnOpen.Name = "btnOpen"
		Me.btnOpen.Size = New System.Drawing.Size(80, 23)
		Me.btnOpen.TabIndex = 3
		Me.btnOpen.Text = "&Open"
		'
		'lvValves
		'
		Me.lvValves.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTag, Me.colQty, Me.colPartNumber, Me.colDescription, Me.colSize, Me.colCv})
		Me.lvValves.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lvValves.FullRowSelect = True
		Me.lvValves.Name = "lvValves"
		Me.lvValves.TabIndex = 1
		Me.lvValves.View = System.Windows.Forms.View.Details
		'
		'colTag
		'
		Me.colTag.Text = "Tag"
		Me.colTag.Width = 70
		'
		'colQty
		'
		Me.colQty.Text = "Qty"
		Me.colQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.colQty.Width = 40
		'
		'colPartNumber
		'
		Me.colPartNumber.Text = "Part Number"
		Me.colPartNumber.Width = 130
		'
		'colDescription
		'
		Me.colDescription.Text = "Description"
		Me.colDescription.Width = 260
		'
		'colSize
		'
		Me.colSize.Text = "Size"
		Me.colSize.Width = 50
		'
		'colCv
		'
		Me.colCv.Text = "Cv"
		Me.colCv.Width = 50
		'
		'pnlButtons
		'
		Me.pnlButtons.Controls.Add(Me.lblStatus)
		Me.pnlButtons.Controls.Add(Me.btnClose)
		Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.pnlButtons.Name = "pnlButtons"
		Me.pnlButtons.Size = New System.Drawing.Size(640, 40)
		Me.pnlButtons.TabIndex = 2
		'
		'lblStatus
		'
		Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblStatus.Location = New System.Drawing.Point(8, 12)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(536, 16)
		Me.lblStatus.TabIndex = 0
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnClose.Location = New System.Drawing.Point(556, 8)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.TabIndex = 1
		Me.btnClose.Text = "Close"
		'
		'frmDsScheduleManagerValves
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnClose
		Me.ClientSize = New System.Drawing.Size(640, 400)
		Me.Controls.Add(Me.lvValves)
		Me.Controls.Add(Me.pnlButtons)
		Me.Controls.Add(Me.pnlSchedule)
		Me.Name = "frmDsScheduleManagerValves"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Valve Schedule"
		Me.pnlSchedule.ResumeLayout(False)
		Me.pnlButtons.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
