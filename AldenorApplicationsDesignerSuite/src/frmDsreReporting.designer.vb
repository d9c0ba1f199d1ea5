<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Friend Partial Class frmDsreReporting
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdBrowse As System.Windows.Forms.Button
	Public WithEvents btnRunReport As System.Windows.Forms.Button
	Public WithEvents txtPath As System.Windows.Forms.Label
	Public WithEvents lbxReports As System.Windows.Forms.ListBox
	Friend WithEvents btnSelectFiles As System.Windows.Forms.Button
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents optSelectAll As System.Windows.Forms.RadioButton
	Friend WithEvents optSelectSystems As System.Windows.Forms.RadioButton
	Friend WithEvents lblSelectFiles As System.Windows.Forms.Label
	Friend WithEvents lblSelectSystems As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents grpFilters As System.Windows.Forms.GroupBox
	Friend WithEvents btnSelectSystems As System.Windows.Forms.Button
	Friend WithEvents optSelectFiles As System.Windows.Forms.RadioButton
	Friend WithEvents lblNoAdditionalFilters As System.Windows.Forms.Label
	Friend WithEvents btnClose As System.Windows.Forms.Button
	Friend WithEvents btnHelp As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox

	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDsreReporting))
		Me.cmdBrowse = New System.Windows.Forms.Button
		Me.btnRunReport = New System.Windows.Forms.Button
		Me.lbxReports = New System.Windows.Forms.ListBox
		Me.txtPath = New System.Windows.Forms.Label
		Me.btnSelectFiles = New System.Windows.Forms.Button
		Me.btnSelectSystems = New System.Windows.Forms.Button
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.lblSelectFiles = New System.Windows.Forms.Label
		Me.optSelectAll = New System.Windows.Forms.RadioButton
		Me.optSelectFiles = New System.Windows.Forms.RadioButton
		Me.optSelectSystems = New System.Windows.Forms.RadioButton
		Me.lblSelectSystems = New System.Windows.Forms.Label
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.grpFilters = New System.Windows.Forms.GroupBox
		Me.lblNoAdditionalFilters = New System.Windows.Forms.Label
		Me.btnClose = New System.Windows.Forms.Button
		Me.btnHelp = New System.Windows.Forms.Button
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.GroupBox1.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.grpFilters.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdBrowse
		'
		Me.cmdBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdBrowse.BackColor = System.Drawing.SystemColors.Control
		Me.cmdBrowse.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdBrowse.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdBrowse.Location = New System.Drawing.Point(432, 16)
		Me.cmdBrowse.Name = "cmdBrowse"
		Me.cmdBrowse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdBrowse.Size = New System.Drawing.Size(64, 17)
		Me.cmdBrowse.TabIndex = 1
		Me.cmdBrowse.Text = "Browse..."
		'
		'btnRunReport
		'
		Me.btnRunReport.BackColor = System.Drawing.SystemColors.Control
		Me.btnRunReport.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnRunReport.Enabled = False
		Me.btnRunReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnRunReport.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnRunReport.Location = New System.Drawing.Point(8, 248)
		Me.btnRunReport.Name = "btnRunReport"
		Me.btnRunReport.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnRunReport.Size = New System.Drawing.Size(176, 25)
		Me.btnRunReport.TabIndex = 1
		Me.btnRunReport.Text = "Run Selected Report"
		'
		'lbxReports
		'
		Me.lbxReports.BackColor = System.Drawing.SystemColors.Window
		Me.lbxReports.Cursor = System.Windows.Forms.Cursors.Default
		Me.lbxReports.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbxReports.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lbxReports.Location = New System.Drawing.Point(8, 24)
		Me.lbxReports.Name = "lbxReports"
		Me.lbxReports.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lbxReports.Size = New System.Drawing.Size(176, 212)
		Me.lbxReports.TabIndex = 0
		'
		'txtPath
		'
		Me.txtPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtPath.BackColor = System.Drawing.SystemColors.Control
		Me.txtPath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.txtPath.Cursor = System.Windows.Forms.Cursors.Default
		Me.txtPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPath.ForeColor = System.Drawing.SystemColors.ControlText
		Me.txtPath.Location = New System.Drawing.Point(8, 16)
		Me.txtPath.Name = "txtPath"
		Me.txtPath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPath.Size = New System.Drawing.Size(416, 17)
		Me.txtPath.TabIndex = 0
		'
		'btnSelectFiles
		'
		Me.btnSelectFiles.Location = New System.Drawing.Point(128, 49)
		Me.btnSelectFiles.Name = "btnSelectFiles"
		Me.btnSelectFiles.Size = New System.Drawing.Size(104, 23)
		Me.btnSelectFiles.TabIndex = 2
		Me.btnSelectFiles.Text = "Select Files..."
		'
		'btnSelectSystems
		'
		Me.btnSelectSystems.Location = New System.Drawing.Point(128, 96)
		Me.btnSelectSystems.Name = "btnSelectSystems"
		Me.btnSelectSystems.Size = New System.Drawing.Size(104, 24)
		Me.btnSelectSystems.TabIndex = 4
		Me.btnSelectSystems.Text = "Select Systems..."
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.lblSelectFiles)
		Me.GroupBox1.Controls.Add(Me.optSelectAll)
		Me.GroupBox1.Controls.Add(Me.btnSelectFiles)
		Me.GroupBox1.Controls.Add(Me.btnSelectSystems)
		Me.GroupBox1.Controls.Add(Me.optSelectFiles)
		Me.GroupBox1.Controls.Add(Me.optSelectSystems)
		Me.GroupBox1.Controls.Add(Me.lblSelectSystems)
		Me.GroupBox1.Location = New System.Drawing.Point(208, 8)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(304, 144)
		Me.GroupBox1.TabIndex = 1
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Select Files or Systems"
		'
		'lblSelectFiles
		'
		Me.lblSelectFiles.Location = New System.Drawing.Point(128, 72)
		Me.lblSelectFiles.Name = "lblSelectFiles"
		Me.lblSelectFiles.Size = New System.Drawing.Size(160, 23)
		Me.lblSelectFiles.TabIndex = 11
		Me.lblSelectFiles.Text = "There are 999 files selected"
		'
		'optSelectAll
		'
		Me.optSelectAll.Checked = True
		Me.optSelectAll.Location = New System.Drawing.Point(16, 16)
		Me.optSelectAll.Name = "optSelectAll"
		Me.optSelectAll.Size = New System.Drawing.Size(136, 24)
		Me.optSelectAll.TabIndex = 0
		Me.optSelectAll.TabStop = True
		Me.optSelectAll.Text = "All Files and Systems"
		'
		'optSelectFiles
		'
		Me.optSelectFiles.Location = New System.Drawing.Point(16, 48)
		Me.optSelectFiles.Name = "optSelectFiles"
		Me.optSelectFiles.Size = New System.Drawing.Size(136, 24)
		Me.optSelectFiles.TabIndex = 1
		Me.optSelectFiles.Text = "Select By File"
		'
		'optSelectSystems
		'
		Me.optSelectSystems.Location = New System.Drawing.Point(16, 96)
		Me.optSelectSystems.Name = "optSelectSystems"
		Me.optSelectSystems.Size = New System.Drawing.Size(160, 24)
		Me.optSelectSystems.TabIndex = 3
		Me.optSelectSystems.Text = "Select by System"
		'
		'lblSelectSystems
		'
		Me.lblSelectSystems.Location = New System.Drawing.Point(128, 120)
		Me.lblSelectSystems.Name = "lblSelectSystems"
		Me.lblSelectSystems.Size = New System.Drawing.Size(168, 20)
		Me.lblSelectSystems.TabIndex = 12
		Me.lblSelectSystems.Text = "There are 999 systems selected"
		'
		'GroupBox2
		'
		Me.GroupBox2.Controls.Add(Me.lbxReports)
		Me.GroupBox2.Controls.Add(Me.btnRunReport)
		Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Size = New System.Drawing.Size(192, 288)
		Me.GroupBox2.TabIndex = 0
		Me.GroupBox2.TabStop = False
		Me.GroupBox2.Text = "Select a Report"
		'
		'grpFilters
		'
		Me.grpFilters.Controls.Add(Me.lblNoAdditionalFilters)
		Me.grpFilters.Location = New System.Drawing.Point(208, 160)
		Me.grpFilters.Name = "grpFilters"
		Me.grpFilters.Size = New System.Drawing.Size(304, 136)
		Me.grpFilters.TabIndex = 2
		Me.grpFilters.TabStop = False
		Me.grpFilters.Text = "Other Report Filters"
		'
		'lblNoAdditionalFilters
		'
		Me.lblNoAdditionalFilters.Location = New System.Drawing.Point(72, 48)
		Me.lblNoAdditionalFilters.Name = "lblNoAdditionalFilters"
		Me.lblNoAdditionalFilters.Size = New System.Drawing.Size(176, 23)
		Me.lblNoAdditionalFilters.TabIndex = 0
		Me.lblNoAdditionalFilters.Text = "There are no additional filters"
		Me.lblNoAdditionalFilters.Visible = False
		'
		'btnClose
		'
		Me.btnClose.Location = New System.Drawing.Point(440, 352)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.Size = New System.Drawing.Size(72, 24)
		Me.btnClose.TabIndex = 5
		Me.btnClose.Text = "Close"
		'
		'btnHelp
		'
		Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
		Me.btnHelp.Location = New System.Drawing.Point(8, 348)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(32, 32)
		Me.btnHelp.TabIndex = 4
		'
		'GroupBox3
		'
		Me.GroupBox3.Controls.Add(Me.txtPath)
		Me.GroupBox3.Controls.Add(Me.cmdBrowse)
		Me.GroupBox3.Location = New System.Drawing.Point(8, 304)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Size = New System.Drawing.Size(504, 40)
		Me.GroupBox3.TabIndex = 3
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Report Path"
		'
		'frmDsreReporting
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(522, 384)
		Me.Controls.Add(Me.GroupBox3)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.btnClose)
		Me.Controls.Add(Me.grpFilters)
		Me.Controls.Add(Me.GroupBox2)
		Me.Controls.Add(Me.GroupBox1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDsreReporting"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Reporting Engine"
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.grpFilters.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
