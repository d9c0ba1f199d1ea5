Partial Class frmTableOfContents
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnUpdate As System.Windows.Forms.Button
	Friend WithEvents grpHeadingInfo As System.Windows.Forms.GroupBox
	Public WithEvents txtProjectNumber As System.Windows.Forms.TextBox
	Public WithEvents txtEngineer As System.Windows.Forms.TextBox
	Public WithEvents txtContractor As System.Windows.Forms.TextBox
	Public WithEvents txtAddress1 As System.Windows.Forms.TextBox
	Public WithEvents txtAddress2 As System.Windows.Forms.TextBox
	Public WithEvents txtProjectName As System.Windows.Forms.TextBox
	Public WithEvents txtArchitect As System.Windows.Forms.TextBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents btnLoadProjectProperties As System.Windows.Forms.Button
	Friend WithEvents lvPageList As System.Windows.Forms.ListView
	Friend WithEvents grpPageList As System.Windows.Forms.GroupBox
	Friend WithEvents btnPageAdd As System.Windows.Forms.Button
	Friend WithEvents btnSelectAll As System.Windows.Forms.Button
	Friend WithEvents btnUnselectAll As System.Windows.Forms.Button
	Friend WithEvents grpFormatTable As System.Windows.Forms.GroupBox
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents lbxNumberOfColumns As System.Windows.Forms.ComboBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents btnHelp As System.Windows.Forms.Button
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents btnBrowse As System.Windows.Forms.Button
	Friend WithEvents cbxFormatString As System.Windows.Forms.ComboBox
	Public WithEvents txtVsdRelativePath As System.Windows.Forms.TextBox
	Friend WithEvents btnNew As System.Windows.Forms.Button
	Friend WithEvents chdrPageNumber As System.Windows.Forms.ColumnHeader
	Friend WithEvents chdrPageCount As System.Windows.Forms.ColumnHeader
	Friend WithEvents chdrSystem As System.Windows.Forms.ColumnHeader
	Friend WithEvents btnPageEdit As System.Windows.Forms.Button
	Friend WithEvents chdrCheckBox As System.Windows.Forms.ColumnHeader
	Friend WithEvents lblFormatStringExample As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents btnClose As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTableOfContents))
		Me.btnClose = New System.Windows.Forms.Button
		Me.btnUpdate = New System.Windows.Forms.Button
		Me.grpHeadingInfo = New System.Windows.Forms.GroupBox
		Me.btnLoadProjectProperties = New System.Windows.Forms.Button
		Me.txtProjectNumber = New System.Windows.Forms.TextBox
		Me.txtEngineer = New System.Windows.Forms.TextBox
		Me.txtContractor = New System.Windows.Forms.TextBox
		Me.txtAddress1 = New System.Windows.Forms.TextBox
		Me.txtAddress2 = New System.Windows.Forms.TextBox
		Me.txtProjectName = New System.Windows.Forms.TextBox
		Me.txtArchitect = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lvPageList = New System.Windows.Forms.ListView
		Me.chdrCheckBox = New System.Windows.Forms.ColumnHeader
		Me.chdrPageNumber = New System.Windows.Forms.ColumnHeader
		Me.chdrPageCount = New System.Windows.Forms.ColumnHeader
		Me.chdrSystem = New System.Windows.Forms.ColumnHeader
		Me.grpPageList = New System.Windows.Forms.GroupBox
		Me.btnPageEdit = New System.Windows.Forms.Button
		Me.btnUnselectAll = New System.Windows.Forms.Button
		Me.btnSelectAll = New System.Windows.Forms.Button
		Me.btnPageAdd = New System.Windows.Forms.Button
		Me.grpFormatTable = New System.Windows.Forms.GroupBox
		Me.lblFormatStringExample = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.lbxNumberOfColumns = New System.Windows.Forms.ComboBox
		Me.Label11 = New System.Windows.Forms.Label
		Me.cbxFormatString = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.btnHelp = New System.Windows.Forms.Button
		Me.txtVsdRelativePath = New System.Windows.Forms.TextBox
		Me.Label8 = New System.Windows.Forms.Label
		Me.btnBrowse = New System.Windows.Forms.Button
		Me.btnNew = New System.Windows.Forms.Button
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.grpHeadingInfo.SuspendLayout()
		Me.grpPageList.SuspendLayout()
		Me.grpFormatTable.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnClose
		'
		Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnClose.BackColor = System.Drawing.SystemColors.Control
		Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnClose.Location = New System.Drawing.Point(542, 368)
		Me.btnClose.Name = "btnClose"
		Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnClose.Size = New System.Drawing.Size(81, 25)
		Me.btnClose.TabIndex = 8
		Me.btnClose.Text = "Close"
		'
		'btnUpdate
		'
		Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnUpdate.Enabled = False
		Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnUpdate.Location = New System.Drawing.Point(454, 368)
		Me.btnUpdate.Name = "btnUpdate"
		Me.btnUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnUpdate.Size = New System.Drawing.Size(81, 25)
		Me.btnUpdate.TabIndex = 7
		Me.btnUpdate.Text = "Update"
		'
		'grpHeadingInfo
		'
		Me.grpHeadingInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.grpHeadingInfo.Controls.Add(Me.btnLoadProjectProperties)
		Me.grpHeadingInfo.Controls.Add(Me.txtProjectNumber)
		Me.grpHeadingInfo.Controls.Add(Me.txtEngineer)
		Me.grpHeadingInfo.Controls.Add(Me.txtContractor)
		Me.grpHeadingInfo.Controls.Add(Me.txtAddress1)
		Me.grpHeadingInfo.Controls.Add(Me.txtAddress2)
		Me.grpHeadingInfo.Controls.Add(Me.txtProjectName)
		Me.grpHeadingInfo.Controls.Add(Me.txtArchitect)
		Me.grpHeadingInfo.Controls.Add(Me.Label1)
		Me.grpHeadingInfo.Controls.Add(Me.Label12)
		Me.grpHeadingInfo.Controls.Add(Me.Label7)
		Me.grpHeadingInfo.Controls.Add(Me.Label6)
		Me.grpHeadingInfo.Controls.Add(Me.Label5)
		Me.grpHeadingInfo.Controls.Add(Me.Label4)
		Me.grpHeadingInfo.Controls.Add(Me.Label3)
		Me.grpHeadingInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.grpHeadingInfo.Location = New System.Drawing.Point(8, 56)
		Me.grpHeadingInfo.Name = "grpHeadingInfo"
		Me.grpHeadingInfo.Size = New System.Drawing.Size(272, 240)
		Me.grpHeadingInfo.TabIndex = 4
		Me.grpHeadingInfo.TabStop = False
		Me.grpHeadingInfo.Text = "Page Heading Information"
		'
		'btnLoadProjectProperties
		'
		Me.btnLoadProjectProperties.Location = New System.Drawing.Point(96, 200)
		Me.btnLoadProjectProperties.Name = "btnLoadProjectProperties"
		Me.btnLoadProjectProperties.Size = New System.Drawing.Size(168, 24)
		Me.btnLoadProjectProperties.TabIndex = 14
		Me.btnLoadProjectProperties.Text = "Load from Project Properties"
		'
		'txtProjectNumber
		'
		Me.txtProjectNumber.AcceptsReturn = True
		Me.txtProjectNumber.AutoSize = False
		Me.txtProjectNumber.BackColor = System.Drawing.SystemColors.Window
		Me.txtProjectNumber.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProjectNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProjectNumber.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProjectNumber.Location = New System.Drawing.Point(96, 48)
		Me.txtProjectNumber.MaxLength = 255
		Me.txtProjectNumber.Name = "txtProjectNumber"
		Me.txtProjectNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProjectNumber.Size = New System.Drawing.Size(104, 19)
		Me.txtProjectNumber.TabIndex = 3
		Me.txtProjectNumber.Text = ""
		'
		'txtEngineer
		'
		Me.txtEngineer.AcceptsReturn = True
		Me.txtEngineer.AutoSize = False
		Me.txtEngineer.BackColor = System.Drawing.SystemColors.Window
		Me.txtEngineer.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtEngineer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtEngineer.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtEngineer.Location = New System.Drawing.Point(96, 96)
		Me.txtEngineer.MaxLength = 255
		Me.txtEngineer.Name = "txtEngineer"
		Me.txtEngineer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtEngineer.Size = New System.Drawing.Size(168, 19)
		Me.txtEngineer.TabIndex = 7
		Me.txtEngineer.Text = ""
		'
		'txtContractor
		'
		Me.txtContractor.AcceptsReturn = True
		Me.txtContractor.AutoSize = False
		Me.txtContractor.BackColor = System.Drawing.SystemColors.Window
		Me.txtContractor.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtContractor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtContractor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtContractor.Location = New System.Drawing.Point(96, 120)
		Me.txtContractor.MaxLength = 255
		Me.txtContractor.Name = "txtContractor"
		Me.txtContractor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtContractor.Size = New System.Drawing.Size(168, 19)
		Me.txtContractor.TabIndex = 9
		Me.txtContractor.Text = ""
		'
		'txtAddress1
		'
		Me.txtAddress1.AcceptsReturn = True
		Me.txtAddress1.AutoSize = False
		Me.txtAddress1.BackColor = System.Drawing.SystemColors.Window
		Me.txtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAddress1.Location = New System.Drawing.Point(96, 144)
		Me.txtAddress1.MaxLength = 255
		Me.txtAddress1.Name = "txtAddress1"
		Me.txtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAddress1.Size = New System.Drawing.Size(168, 19)
		Me.txtAddress1.TabIndex = 11
		Me.txtAddress1.Text = ""
		'
		'txtAddress2
		'
		Me.txtAddress2.AcceptsReturn = True
		Me.txtAddress2.AutoSize = False
		Me.txtAddress2.BackColor = System.Drawing.SystemColors.Window
		Me.txtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtAddress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtAddress2.Location = New System.Drawing.Point(96, 168)
		Me.txtAddress2.MaxLength = 255
		Me.txtAddress2.Name = "txtAddress2"
		Me.txtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtAddress2.Size = New System.Drawing.Size(168, 19)
		Me.txtAddress2.TabIndex = 13
		Me.txtAddress2.Text = ""
		'
		'txtProjectName
		'
		Me.txtProjectName.AcceptsReturn = True
		Me.txtProjectName.AutoSize = False
		Me.txtProjectName.BackColor = System.Drawing.SystemColors.Window
		Me.txtProjectName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtProjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtProjectName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtProjectName.Location = New System.Drawing.Point(96, 24)
		Me.txtProjectName.MaxLength = 255
		Me.txtProjectName.Name = "txtProjectName"
		Me.txtProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtProjectName.Size = New System.Drawing.Size(168, 19)
		Me.txtProjectName.TabIndex = 1
		Me.txtProjectName.Text = ""
		'
		'txtArchitect
		'
		Me.txtArchitect.AcceptsReturn = True
		Me.txtArchitect.AutoSize = False
		Me.txtArchitect.BackColor = System.Drawing.SystemColors.Window
		Me.txtArchitect.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtArchitect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtArchitect.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtArchitect.Location = New System.Drawing.Point(96, 72)
		Me.txtArchitect.MaxLength = 255
		Me.txtArchitect.Name = "txtArchitect"
		Me.txtArchitect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtArchitect.Size = New System.Drawing.Size(168, 19)
		Me.txtArchitect.TabIndex = 5
		Me.txtArchitect.Text = ""
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(8, 25)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(88, 16)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Project Name:"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(8, 49)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(88, 16)
		Me.Label12.TabIndex = 2
		Me.Label12.Text = "Project Number:"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(40, 73)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(56, 16)
		Me.Label7.TabIndex = 4
		Me.Label7.Text = "Architect:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(40, 97)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(56, 16)
		Me.Label6.TabIndex = 6
		Me.Label6.Text = "Engineer:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(32, 121)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(64, 16)
		Me.Label5.TabIndex = 8
		Me.Label5.Text = "Contractor:"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(24, 145)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(72, 16)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "Address 1:"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(32, 169)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(64, 16)
		Me.Label3.TabIndex = 12
		Me.Label3.Text = "Address 2:"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lvPageList
		'
		Me.lvPageList.AllowDrop = True
		Me.lvPageList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lvPageList.CheckBoxes = True
		Me.lvPageList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chdrCheckBox, Me.chdrPageNumber, Me.chdrPageCount, Me.chdrSystem})
		Me.lvPageList.FullRowSelect = True
		Me.lvPageList.GridLines = True
		Me.lvPageList.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.lvPageList.Location = New System.Drawing.Point(8, 24)
		Me.lvPageList.MultiSelect = False
		Me.lvPageList.Name = "lvPageList"
		Me.lvPageList.Size = New System.Drawing.Size(238, 208)
		Me.lvPageList.TabIndex = 0
		Me.lvPageList.View = System.Windows.Forms.View.Details
		'
		'chdrCheckBox
		'
		Me.chdrCheckBox.Text = ""
		Me.chdrCheckBox.Width = 18
		'
		'chdrPageNumber
		'
		Me.chdrPageNumber.Text = "Page #"
		Me.chdrPageNumber.Width = 48
		'
		'chdrPageCount
		'
		Me.chdrPageCount.Text = "of Pages"
		Me.chdrPageCount.Width = 58
		'
		'chdrSystem
		'
		Me.chdrSystem.Text = "System"
		Me.chdrSystem.Width = 103
		'
		'grpPageList
		'
		Me.grpPageList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpPageList.Controls.Add(Me.btnPageEdit)
		Me.grpPageList.Controls.Add(Me.btnUnselectAll)
		Me.grpPageList.Controls.Add(Me.btnSelectAll)
		Me.grpPageList.Controls.Add(Me.btnPageAdd)
		Me.grpPageList.Controls.Add(Me.lvPageList)
		Me.grpPageList.Location = New System.Drawing.Point(288, 56)
		Me.grpPageList.Name = "grpPageList"
		Me.grpPageList.Size = New System.Drawing.Size(334, 240)
		Me.grpPageList.TabIndex = 5
		Me.grpPageList.TabStop = False
		Me.grpPageList.Text = "Page List"
		'
		'btnPageEdit
		'
		Me.btnPageEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnPageEdit.Location = New System.Drawing.Point(254, 72)
		Me.btnPageEdit.Name = "btnPageEdit"
		Me.btnPageEdit.Size = New System.Drawing.Size(72, 24)
		Me.btnPageEdit.TabIndex = 2
		Me.btnPageEdit.Text = "Edit..."
		'
		'btnUnselectAll
		'
		Me.btnUnselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnUnselectAll.Location = New System.Drawing.Point(254, 208)
		Me.btnUnselectAll.Name = "btnUnselectAll"
		Me.btnUnselectAll.Size = New System.Drawing.Size(72, 24)
		Me.btnUnselectAll.TabIndex = 4
		Me.btnUnselectAll.Text = "Unselect All"
		'
		'btnSelectAll
		'
		Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSelectAll.Location = New System.Drawing.Point(254, 176)
		Me.btnSelectAll.Name = "btnSelectAll"
		Me.btnSelectAll.Size = New System.Drawing.Size(72, 24)
		Me.btnSelectAll.TabIndex = 3
		Me.btnSelectAll.Text = "Select All"
		'
		'btnPageAdd
		'
		Me.btnPageAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnPageAdd.Location = New System.Drawing.Point(254, 40)
		Me.btnPageAdd.Name = "btnPageAdd"
		Me.btnPageAdd.Size = New System.Drawing.Size(72, 24)
		Me.btnPageAdd.TabIndex = 1
		Me.btnPageAdd.Text = "Add..."
		'
		'grpFormatTable
		'
		Me.grpFormatTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.grpFormatTable.Controls.Add(Me.lblFormatStringExample)
		Me.grpFormatTable.Controls.Add(Me.Label9)
		Me.grpFormatTable.Controls.Add(Me.lbxNumberOfColumns)
		Me.grpFormatTable.Controls.Add(Me.Label11)
		Me.grpFormatTable.Controls.Add(Me.cbxFormatString)
		Me.grpFormatTable.Controls.Add(Me.Label2)
		Me.grpFormatTable.Location = New System.Drawing.Point(8, 304)
		Me.grpFormatTable.Name = "grpFormatTable"
		Me.grpFormatTable.Size = New System.Drawing.Size(614, 56)
		Me.grpFormatTable.TabIndex = 6
		Me.grpFormatTable.TabStop = False
		Me.grpFormatTable.Text = "Format Table of Contents"
		'
		'lblFormatStringExample
		'
		Me.lblFormatStringExample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lblFormatStringExample.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblFormatStringExample.Location = New System.Drawing.Point(296, 16)
		Me.lblFormatStringExample.Name = "lblFormatStringExample"
		Me.lblFormatStringExample.Size = New System.Drawing.Size(160, 32)
		Me.lblFormatStringExample.TabIndex = 3
		Me.lblFormatStringExample.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label9
		'
		Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label9.AutoSize = True
		Me.Label9.Location = New System.Drawing.Point(248, 24)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(51, 16)
		Me.Label9.TabIndex = 2
		Me.Label9.Text = "Example:"
		'
		'lbxNumberOfColumns
		'
		Me.lbxNumberOfColumns.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.lbxNumberOfColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.lbxNumberOfColumns.Items.AddRange(New Object() {"1", "2", "3", "4"})
		Me.lbxNumberOfColumns.Location = New System.Drawing.Point(566, 22)
		Me.lbxNumberOfColumns.Name = "lbxNumberOfColumns"
		Me.lbxNumberOfColumns.Size = New System.Drawing.Size(40, 21)
		Me.lbxNumberOfColumns.TabIndex = 5
		'
		'Label11
		'
		Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Label11.Location = New System.Drawing.Point(462, 24)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(112, 16)
		Me.Label11.TabIndex = 4
		Me.Label11.Text = "Number of Columns:"
		Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cbxFormatString
		'
		Me.cbxFormatString.Location = New System.Drawing.Point(88, 22)
		Me.cbxFormatString.Name = "cbxFormatString"
		Me.cbxFormatString.Size = New System.Drawing.Size(152, 21)
		Me.cbxFormatString.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(16, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(80, 16)
		Me.Label2.TabIndex = 0
		Me.Label2.Text = "Format String:"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnHelp
		'
		Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
		Me.btnHelp.Location = New System.Drawing.Point(8, 364)
		Me.btnHelp.Name = "btnHelp"
		Me.btnHelp.Size = New System.Drawing.Size(32, 32)
		Me.btnHelp.TabIndex = 9
		'
		'txtVsdRelativePath
		'
		Me.txtVsdRelativePath.AcceptsReturn = True
		Me.txtVsdRelativePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.txtVsdRelativePath.AutoSize = False
		Me.txtVsdRelativePath.BackColor = System.Drawing.SystemColors.Window
		Me.txtVsdRelativePath.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtVsdRelativePath.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtVsdRelativePath.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtVsdRelativePath.Location = New System.Drawing.Point(192, 16)
		Me.txtVsdRelativePath.MaxLength = 255
		Me.txtVsdRelativePath.Name = "txtVsdRelativePath"
		Me.txtVsdRelativePath.ReadOnly = True
		Me.txtVsdRelativePath.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtVsdRelativePath.Size = New System.Drawing.Size(286, 19)
		Me.txtVsdRelativePath.TabIndex = 1
		Me.txtVsdRelativePath.Text = ""
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(8, 17)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(192, 16)
		Me.Label8.TabIndex = 0
		Me.Label8.Text = "Table of Contents Visio File Location:"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'btnBrowse
		'
		Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnBrowse.Location = New System.Drawing.Point(486, 16)
		Me.btnBrowse.Name = "btnBrowse"
		Me.btnBrowse.Size = New System.Drawing.Size(64, 19)
		Me.btnBrowse.TabIndex = 2
		Me.btnBrowse.Text = "Browse..."
		'
		'btnNew
		'
		Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnNew.Location = New System.Drawing.Point(558, 16)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.Size = New System.Drawing.Size(64, 19)
		Me.btnNew.TabIndex = 3
		Me.btnNew.Text = "New..."
		'
		'frmTableOfContents
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(632, 398)
		Me.Controls.Add(Me.btnNew)
		Me.Controls.Add(Me.btnBrowse)
		Me.Controls.Add(Me.txtVsdRelativePath)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.btnHelp)
		Me.Controls.Add(Me.grpFormatTable)
		Me.Controls.Add(Me.grpPageList)
		Me.Controls.Add(Me.grpHeadingInfo)
		Me.Controls.Add(Me.btnUpdate)
		Me.Controls.Add(Me.btnClose)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MinimizeBox = False
		Me.MinimumSize = New System.Drawing.Size(618, 432)
		Me.Name = "frmTableOfContents"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Table of Contents"
		Me.grpHeadingInfo.ResumeLayout(False)
		Me.grpPageList.ResumeLayout(False)
		Me.grpFormatTable.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
