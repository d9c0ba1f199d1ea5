Partial Class frmOptionsAddEditSoftwareTag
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
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents cbxPointType As System.Windows.Forms.ComboBox
	Friend WithEvents txtSoftwareTag As System.Windows.Forms.TextBox
	Friend WithEvents txtUnitsEnglish As System.Windows.Forms.TextBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents txtUnitsMetric As System.Windows.Forms.TextBox
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtDescription As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.Label1 = New System.Windows.Forms.Label
		Me.cbxPointType = New System.Windows.Forms.ComboBox
		Me.txtSoftwareTag = New System.Windows.Forms.TextBox
		Me.txtUnitsEnglish = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtUnitsMetric = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtDescription = New System.Windows.Forms.TextBox
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'btnOK
		'
		Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOK.Enabled = False
		Me.btnOK.Location = New System.Drawing.Point(264, 160)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(344, 160)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(34, 18)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(64, 16)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Point Type:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cbxPointType
		'
		Me.cbxPointType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cbxPointType.Items.AddRange(New Object() {"AI", "AO", "DI", "DO"})
		Me.cbxPointType.Location = New System.Drawing.Point(104, 16)
		Me.cbxPointType.Name = "cbxPointType"
		Me.cbxPointType.Size = New System.Drawing.Size(48, 21)
		Me.cbxPointType.TabIndex = 3
		'
		'txtSoftwareTag
		'
		Me.txtSoftwareTag.Location = New System.Drawing.Point(104, 48)
		Me.txtSoftwareTag.MaxLength = 8
		Me.txtSoftwareTag.Name = "txtSoftwareTag"
		Me.txtSoftwareTag.Size = New System.Drawing.Size(88, 20)
		Me.txtSoftwareTag.TabIndex = 5
		Me.txtSoftwareTag.Text = ""
		'
		'txtUnitsEnglish
		'
		Me.txtUnitsEnglish.Location = New System.Drawing.Point(312, 16)
		Me.txtUnitsEnglish.Name = "txtUnitsEnglish"
		Me.txtUnitsEnglish.Size = New System.Drawing.Size(104, 20)
		Me.txtUnitsEnglish.TabIndex = 7
		Me.txtUnitsEnglish.Text = ""
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(228, 18)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(80, 16)
		Me.Label3.TabIndex = 6
		Me.Label3.Text = "English Units:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtUnitsMetric
		'
		Me.txtUnitsMetric.Location = New System.Drawing.Point(312, 48)
		Me.txtUnitsMetric.Name = "txtUnitsMetric"
		Me.txtUnitsMetric.Size = New System.Drawing.Size(104, 20)
		Me.txtUnitsMetric.TabIndex = 9
		Me.txtUnitsMetric.Text = ""
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(228, 50)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(80, 16)
		Me.Label4.TabIndex = 8
		Me.Label4.Text = "Metric Units:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtDescription
		'
		Me.txtDescription.Location = New System.Drawing.Point(104, 80)
		Me.txtDescription.Name = "txtDescription"
		Me.txtDescription.Size = New System.Drawing.Size(312, 20)
		Me.txtDescription.TabIndex = 11
		Me.txtDescription.Text = ""
		'
		'Label19
		'
		Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Label19.Location = New System.Drawing.Point(8, 120)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(408, 24)
		Me.Label19.TabIndex = 14
		Me.Label19.Text = "To enter a degree symbol (°), hold ALT and press 0176 on the numeric keypad"
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(18, 82)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(80, 16)
		Me.Label5.TabIndex = 10
		Me.Label5.Text = "Description"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(18, 50)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(80, 16)
		Me.Label6.TabIndex = 4
		Me.Label6.Text = "Software Tag:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'frmOptionsAddEditSoftwareTag
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(426, 192)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label19)
		Me.Controls.Add(Me.txtDescription)
		Me.Controls.Add(Me.txtUnitsMetric)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtUnitsEnglish)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtSoftwareTag)
		Me.Controls.Add(Me.cbxPointType)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label6)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "frmOptionsAddEditSoftwareTag"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Add Software Tag"
		Me.ResumeLayout(False)

	End Sub

End Class
