Partial Friend Class frmPageWizard
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ' NOTE: The following procedure is required by the Windows Form Designer
    ' It can be modified using the Windows Form Designer.
    ' Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmPageWizard))
        Me.chkAutoRenumber = New System.Windows.Forms.CheckBox
        Me.cmdRenumber = New System.Windows.Forms.Button
        Me.txtCheckedBy = New System.Windows.Forms.TextBox
        Me.txtSoftwareBy = New System.Windows.Forms.TextBox
        Me.txtDesignedBy = New System.Windows.Forms.TextBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.txtProjectName = New System.Windows.Forms.TextBox
        Me.txtProjectNumber = New System.Windows.Forms.TextBox
        Me.txtArchitect = New System.Windows.Forms.TextBox
        Me.txtEngineer = New System.Windows.Forms.TextBox
        Me.txtContractor = New System.Windows.Forms.TextBox
        Me.txtPageCount = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.colPageNumber = New System.Windows.Forms.ColumnHeader
        Me.colFileName = New System.Windows.Forms.ColumnHeader
        Me.colVisioPageName = New System.Windows.Forms.ColumnHeader
        Me.colPageSystem = New System.Windows.Forms.ColumnHeader
        Me.txtListViewEditField = New System.Windows.Forms.TextBox
        Me.lvxPages = New Aldenor.Windows.Forms.Controls.ListViewEx
        Me.grpTitleBlockProperties = New System.Windows.Forms.GroupBox
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.chkPageCount = New System.Windows.Forms.CheckBox
        Me.dtpCheckedBy = New System.Windows.Forms.DateTimePicker
        Me.dtpSoftwareBy = New System.Windows.Forms.DateTimePicker
        Me.dtpDesignedBy = New System.Windows.Forms.DateTimePicker
        Me.chkCheckedBy = New System.Windows.Forms.CheckBox
        Me.chkSoftwareBy = New System.Windows.Forms.CheckBox
        Me.chkDesignedBy = New System.Windows.Forms.CheckBox
        Me.chkAddress2 = New System.Windows.Forms.CheckBox
        Me.chkAddress1 = New System.Windows.Forms.CheckBox
        Me.chkContractor = New System.Windows.Forms.CheckBox
        Me.chkEngineer = New System.Windows.Forms.CheckBox
        Me.chkArchitect = New System.Windows.Forms.CheckBox
        Me.chkProjectNumber = New System.Windows.Forms.CheckBox
        Me.chkProjectName = New System.Windows.Forms.CheckBox
        Me.chkUpdateTitleBlockProperties = New System.Windows.Forms.CheckBox
        Me.grpTitleBlockProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkAutoRenumber
        '
        Me.chkAutoRenumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoRenumber.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoRenumber.Checked = True
        Me.chkAutoRenumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRenumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoRenumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoRenumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoRenumber.Location = New System.Drawing.Point(312, 312)
        Me.chkAutoRenumber.Name = "chkAutoRenumber"
        Me.chkAutoRenumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoRenumber.Size = New System.Drawing.Size(400, 17)
        Me.chkAutoRenumber.TabIndex = 4
        Me.chkAutoRenumber.Text = "Automatically renumber pages when inserting duplicate page number"
        '
        'cmdRenumber
        '
        Me.cmdRenumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdRenumber.BackColor = System.Drawing.SystemColors.Control
        Me.cmdRenumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdRenumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdRenumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdRenumber.Location = New System.Drawing.Point(312, 352)
        Me.cmdRenumber.Name = "cmdRenumber"
        Me.cmdRenumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdRenumber.Size = New System.Drawing.Size(128, 25)
        Me.cmdRenumber.TabIndex = 5
        Me.cmdRenumber.Text = "Renumber Pages..."
        '
        'txtCheckedBy
        '
        Me.txtCheckedBy.AcceptsReturn = True
        Me.txtCheckedBy.AutoSize = False
        Me.txtCheckedBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtCheckedBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCheckedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCheckedBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCheckedBy.Location = New System.Drawing.Point(120, 240)
        Me.txtCheckedBy.MaxLength = 6
        Me.txtCheckedBy.Name = "txtCheckedBy"
        Me.txtCheckedBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCheckedBy.Size = New System.Drawing.Size(56, 19)
        Me.txtCheckedBy.TabIndex = 23
        Me.txtCheckedBy.Text = ""
        '
        'txtSoftwareBy
        '
        Me.txtSoftwareBy.AcceptsReturn = True
        Me.txtSoftwareBy.AutoSize = False
        Me.txtSoftwareBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtSoftwareBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSoftwareBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSoftwareBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSoftwareBy.Location = New System.Drawing.Point(120, 216)
        Me.txtSoftwareBy.MaxLength = 6
        Me.txtSoftwareBy.Name = "txtSoftwareBy"
        Me.txtSoftwareBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSoftwareBy.Size = New System.Drawing.Size(56, 19)
        Me.txtSoftwareBy.TabIndex = 20
        Me.txtSoftwareBy.Text = ""
        '
        'txtDesignedBy
        '
        Me.txtDesignedBy.AcceptsReturn = True
        Me.txtDesignedBy.AutoSize = False
        Me.txtDesignedBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtDesignedBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDesignedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDesignedBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDesignedBy.Location = New System.Drawing.Point(120, 192)
        Me.txtDesignedBy.MaxLength = 6
        Me.txtDesignedBy.Name = "txtDesignedBy"
        Me.txtDesignedBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDesignedBy.Size = New System.Drawing.Size(56, 19)
        Me.txtDesignedBy.TabIndex = 17
        Me.txtDesignedBy.Text = ""
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = True
        Me.txtAddress1.AutoSize = False
        Me.txtAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress1.Location = New System.Drawing.Point(120, 144)
        Me.txtAddress1.MaxLength = 255
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress1.Size = New System.Drawing.Size(153, 19)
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
        Me.txtAddress2.Location = New System.Drawing.Point(120, 168)
        Me.txtAddress2.MaxLength = 255
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress2.Size = New System.Drawing.Size(153, 19)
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
        Me.txtProjectName.Location = New System.Drawing.Point(120, 24)
        Me.txtProjectName.MaxLength = 255
        Me.txtProjectName.Name = "txtProjectName"
        Me.txtProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProjectName.Size = New System.Drawing.Size(153, 19)
        Me.txtProjectName.TabIndex = 1
        Me.txtProjectName.Text = ""
        '
        'txtProjectNumber
        '
        Me.txtProjectNumber.AcceptsReturn = True
        Me.txtProjectNumber.AutoSize = False
        Me.txtProjectNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtProjectNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtProjectNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtProjectNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtProjectNumber.Location = New System.Drawing.Point(120, 48)
        Me.txtProjectNumber.MaxLength = 255
        Me.txtProjectNumber.Name = "txtProjectNumber"
        Me.txtProjectNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtProjectNumber.Size = New System.Drawing.Size(89, 19)
        Me.txtProjectNumber.TabIndex = 3
        Me.txtProjectNumber.Text = ""
        '
        'txtArchitect
        '
        Me.txtArchitect.AcceptsReturn = True
        Me.txtArchitect.AutoSize = False
        Me.txtArchitect.BackColor = System.Drawing.SystemColors.Window
        Me.txtArchitect.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtArchitect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArchitect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtArchitect.Location = New System.Drawing.Point(120, 72)
        Me.txtArchitect.MaxLength = 255
        Me.txtArchitect.Name = "txtArchitect"
        Me.txtArchitect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtArchitect.Size = New System.Drawing.Size(153, 19)
        Me.txtArchitect.TabIndex = 5
        Me.txtArchitect.Text = ""
        '
        'txtEngineer
        '
        Me.txtEngineer.AcceptsReturn = True
        Me.txtEngineer.AutoSize = False
        Me.txtEngineer.BackColor = System.Drawing.SystemColors.Window
        Me.txtEngineer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtEngineer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEngineer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtEngineer.Location = New System.Drawing.Point(120, 96)
        Me.txtEngineer.MaxLength = 255
        Me.txtEngineer.Name = "txtEngineer"
        Me.txtEngineer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtEngineer.Size = New System.Drawing.Size(153, 19)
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
        Me.txtContractor.Location = New System.Drawing.Point(120, 120)
        Me.txtContractor.MaxLength = 255
        Me.txtContractor.Name = "txtContractor"
        Me.txtContractor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtContractor.Size = New System.Drawing.Size(153, 19)
        Me.txtContractor.TabIndex = 9
        Me.txtContractor.Text = ""
        '
        'txtPageCount
        '
        Me.txtPageCount.AcceptsReturn = True
        Me.txtPageCount.AutoSize = False
        Me.txtPageCount.BackColor = System.Drawing.SystemColors.Window
        Me.txtPageCount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPageCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPageCount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPageCount.Location = New System.Drawing.Point(148, 271)
        Me.txtPageCount.MaxLength = 3
        Me.txtPageCount.Name = "txtPageCount"
        Me.txtPageCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPageCount.Size = New System.Drawing.Size(33, 19)
        Me.txtPageCount.TabIndex = 26
        Me.txtPageCount.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(672, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(73, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.btnUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUpdate.Location = New System.Drawing.Point(536, 352)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUpdate.Size = New System.Drawing.Size(129, 25)
        Me.btnUpdate.TabIndex = 6
        Me.btnUpdate.Text = "Update Drawings..."
        '
        'Label13
        '
        Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(320, 24)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(416, 17)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Click on Column Headings to Resort Viewing Order"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(184, 272)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(41, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Pages"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'colPageNumber
        '
        Me.colPageNumber.Text = "Page Number"
        Me.colPageNumber.Width = 92
        '
        'colFileName
        '
        Me.colFileName.Text = "File Name"
        Me.colFileName.Width = 117
        '
        'colVisioPageName
        '
        Me.colVisioPageName.Text = "Page Name"
        Me.colVisioPageName.Width = 91
        '
        'colPageSystem
        '
        Me.colPageSystem.Text = "Page System"
        Me.colPageSystem.Width = 104
        '
        'txtListViewEditField
        '
        Me.txtListViewEditField.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtListViewEditField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtListViewEditField.Location = New System.Drawing.Point(648, 8)
        Me.txtListViewEditField.Multiline = True
        Me.txtListViewEditField.Name = "txtListViewEditField"
        Me.txtListViewEditField.Size = New System.Drawing.Size(80, 16)
        Me.txtListViewEditField.TabIndex = 8
        Me.txtListViewEditField.Text = ""
        Me.txtListViewEditField.Visible = False
        '
        'lvxPages
        '
        Me.lvxPages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lvxPages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPageNumber, Me.colFileName, Me.colVisioPageName, Me.colPageSystem})
        Me.lvxPages.DoubleClickActivation = False
        Me.lvxPages.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvxPages.GridLines = True
        Me.lvxPages.Location = New System.Drawing.Point(312, 48)
        Me.lvxPages.Name = "lvxPages"
        Me.lvxPages.Size = New System.Drawing.Size(432, 256)
        Me.lvxPages.TabIndex = 3
        Me.lvxPages.View = System.Windows.Forms.View.Details
        '
        'grpTitleBlockProperties
        '
        Me.grpTitleBlockProperties.Controls.Add(Me.txtNotes)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtPageCount)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkPageCount)
        Me.grpTitleBlockProperties.Controls.Add(Me.dtpCheckedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.dtpSoftwareBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.dtpDesignedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkCheckedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkSoftwareBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkDesignedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkAddress2)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkAddress1)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkContractor)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkEngineer)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkArchitect)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkProjectNumber)
        Me.grpTitleBlockProperties.Controls.Add(Me.chkProjectName)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtProjectNumber)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtEngineer)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtContractor)
        Me.grpTitleBlockProperties.Controls.Add(Me.Label1)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtCheckedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtSoftwareBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtDesignedBy)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtAddress1)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtAddress2)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtProjectName)
        Me.grpTitleBlockProperties.Controls.Add(Me.txtArchitect)
        Me.grpTitleBlockProperties.Enabled = False
        Me.grpTitleBlockProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpTitleBlockProperties.Location = New System.Drawing.Point(16, 16)
        Me.grpTitleBlockProperties.Name = "grpTitleBlockProperties"
        Me.grpTitleBlockProperties.Size = New System.Drawing.Size(288, 360)
        Me.grpTitleBlockProperties.TabIndex = 1
        Me.grpTitleBlockProperties.TabStop = False
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(8, 304)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ReadOnly = True
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(272, 48)
        Me.txtNotes.TabIndex = 1
        Me.txtNotes.Text = "txtNotes"
        '
        'chkPageCount
        '
        Me.chkPageCount.Checked = True
        Me.chkPageCount.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPageCount.Location = New System.Drawing.Point(72, 272)
        Me.chkPageCount.Name = "chkPageCount"
        Me.chkPageCount.Size = New System.Drawing.Size(80, 16)
        Me.chkPageCount.TabIndex = 25
        Me.chkPageCount.Text = "Page __ of"
        '
        'dtpCheckedBy
        '
        Me.dtpCheckedBy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCheckedBy.Location = New System.Drawing.Point(184, 239)
        Me.dtpCheckedBy.Name = "dtpCheckedBy"
        Me.dtpCheckedBy.Size = New System.Drawing.Size(88, 20)
        Me.dtpCheckedBy.TabIndex = 24
        Me.dtpCheckedBy.Value = New Date(2000, 12, 12, 0, 0, 0, 0)
        '
        'dtpSoftwareBy
        '
        Me.dtpSoftwareBy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpSoftwareBy.Location = New System.Drawing.Point(184, 215)
        Me.dtpSoftwareBy.Name = "dtpSoftwareBy"
        Me.dtpSoftwareBy.Size = New System.Drawing.Size(88, 20)
        Me.dtpSoftwareBy.TabIndex = 21
        Me.dtpSoftwareBy.Value = New Date(2000, 12, 12, 0, 0, 0, 0)
        '
        'dtpDesignedBy
        '
        Me.dtpDesignedBy.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDesignedBy.Location = New System.Drawing.Point(184, 191)
        Me.dtpDesignedBy.Name = "dtpDesignedBy"
        Me.dtpDesignedBy.Size = New System.Drawing.Size(88, 20)
        Me.dtpDesignedBy.TabIndex = 18
        Me.dtpDesignedBy.Value = New Date(2000, 12, 12, 0, 0, 0, 0)
        '
        'chkCheckedBy
        '
        Me.chkCheckedBy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCheckedBy.Location = New System.Drawing.Point(8, 241)
        Me.chkCheckedBy.Name = "chkCheckedBy"
        Me.chkCheckedBy.Size = New System.Drawing.Size(112, 16)
        Me.chkCheckedBy.TabIndex = 22
        Me.chkCheckedBy.Text = "Checked By:"
        Me.chkCheckedBy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSoftwareBy
        '
        Me.chkSoftwareBy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSoftwareBy.Location = New System.Drawing.Point(8, 217)
        Me.chkSoftwareBy.Name = "chkSoftwareBy"
        Me.chkSoftwareBy.Size = New System.Drawing.Size(112, 16)
        Me.chkSoftwareBy.TabIndex = 19
        Me.chkSoftwareBy.Text = "Software By:"
        Me.chkSoftwareBy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkDesignedBy
        '
        Me.chkDesignedBy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDesignedBy.Location = New System.Drawing.Point(8, 193)
        Me.chkDesignedBy.Name = "chkDesignedBy"
        Me.chkDesignedBy.Size = New System.Drawing.Size(112, 16)
        Me.chkDesignedBy.TabIndex = 16
        Me.chkDesignedBy.Text = "Designed By:"
        Me.chkDesignedBy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAddress2
        '
        Me.chkAddress2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddress2.Checked = True
        Me.chkAddress2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddress2.Location = New System.Drawing.Point(8, 169)
        Me.chkAddress2.Name = "chkAddress2"
        Me.chkAddress2.Size = New System.Drawing.Size(112, 16)
        Me.chkAddress2.TabIndex = 12
        Me.chkAddress2.Text = "Address 2:"
        Me.chkAddress2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkAddress1
        '
        Me.chkAddress1.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAddress1.Checked = True
        Me.chkAddress1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAddress1.Location = New System.Drawing.Point(8, 145)
        Me.chkAddress1.Name = "chkAddress1"
        Me.chkAddress1.Size = New System.Drawing.Size(112, 16)
        Me.chkAddress1.TabIndex = 10
        Me.chkAddress1.Text = "Address 1:"
        Me.chkAddress1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkContractor
        '
        Me.chkContractor.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkContractor.Checked = True
        Me.chkContractor.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkContractor.Location = New System.Drawing.Point(8, 121)
        Me.chkContractor.Name = "chkContractor"
        Me.chkContractor.Size = New System.Drawing.Size(112, 16)
        Me.chkContractor.TabIndex = 8
        Me.chkContractor.Text = "Contractor:"
        Me.chkContractor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkEngineer
        '
        Me.chkEngineer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkEngineer.Checked = True
        Me.chkEngineer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEngineer.Location = New System.Drawing.Point(8, 97)
        Me.chkEngineer.Name = "chkEngineer"
        Me.chkEngineer.Size = New System.Drawing.Size(112, 16)
        Me.chkEngineer.TabIndex = 6
        Me.chkEngineer.Text = "Engineer:"
        Me.chkEngineer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkArchitect
        '
        Me.chkArchitect.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArchitect.Checked = True
        Me.chkArchitect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkArchitect.Location = New System.Drawing.Point(8, 73)
        Me.chkArchitect.Name = "chkArchitect"
        Me.chkArchitect.Size = New System.Drawing.Size(112, 16)
        Me.chkArchitect.TabIndex = 4
        Me.chkArchitect.Text = "Architect:"
        Me.chkArchitect.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkProjectNumber
        '
        Me.chkProjectNumber.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProjectNumber.Checked = True
        Me.chkProjectNumber.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProjectNumber.Location = New System.Drawing.Point(8, 49)
        Me.chkProjectNumber.Name = "chkProjectNumber"
        Me.chkProjectNumber.Size = New System.Drawing.Size(112, 16)
        Me.chkProjectNumber.TabIndex = 2
        Me.chkProjectNumber.Text = "Project Number:"
        Me.chkProjectNumber.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkProjectName
        '
        Me.chkProjectName.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkProjectName.Checked = True
        Me.chkProjectName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkProjectName.Location = New System.Drawing.Point(24, 25)
        Me.chkProjectName.Name = "chkProjectName"
        Me.chkProjectName.Size = New System.Drawing.Size(96, 16)
        Me.chkProjectName.TabIndex = 0
        Me.chkProjectName.Text = "Project Name:"
        Me.chkProjectName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkUpdateTitleBlockProperties
        '
        Me.chkUpdateTitleBlockProperties.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUpdateTitleBlockProperties.Location = New System.Drawing.Point(24, 10)
        Me.chkUpdateTitleBlockProperties.Name = "chkUpdateTitleBlockProperties"
        Me.chkUpdateTitleBlockProperties.Size = New System.Drawing.Size(152, 24)
        Me.chkUpdateTitleBlockProperties.TabIndex = 0
        Me.chkUpdateTitleBlockProperties.Text = "Update Title Blocks with:"
        '
        'frmPageWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(752, 382)
        Me.Controls.Add(Me.chkUpdateTitleBlockProperties)
        Me.Controls.Add(Me.grpTitleBlockProperties)
        Me.Controls.Add(Me.lvxPages)
        Me.Controls.Add(Me.txtListViewEditField)
        Me.Controls.Add(Me.chkAutoRenumber)
        Me.Controls.Add(Me.cmdRenumber)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.Label13)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 24)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(760, 416)
        Me.Name = "frmPageWizard"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Page Wizard"
        Me.grpTitleBlockProperties.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents chkAutoRenumber As System.Windows.Forms.CheckBox
    Public WithEvents cmdRenumber As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnUpdate As System.Windows.Forms.Button
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colVisioPageName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPageNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPageSystem As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvxPages As Aldenor.Windows.Forms.Controls.ListViewEx
    Friend WithEvents txtListViewEditField As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Public WithEvents txtProjectName As System.Windows.Forms.TextBox
    Public WithEvents txtProjectNumber As System.Windows.Forms.TextBox
    Public WithEvents txtArchitect As System.Windows.Forms.TextBox
    Public WithEvents txtEngineer As System.Windows.Forms.TextBox
    Public WithEvents txtContractor As System.Windows.Forms.TextBox
    Friend WithEvents chkUpdateTitleBlockProperties As System.Windows.Forms.CheckBox
    Friend WithEvents grpTitleBlockProperties As System.Windows.Forms.GroupBox
    Public WithEvents txtCheckedBy As System.Windows.Forms.TextBox
    Public WithEvents txtSoftwareBy As System.Windows.Forms.TextBox
    Public WithEvents txtDesignedBy As System.Windows.Forms.TextBox
    Public WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Friend WithEvents chkProjectName As System.Windows.Forms.CheckBox
    Friend WithEvents chkProjectNumber As System.Windows.Forms.CheckBox
    Friend WithEvents chkArchitect As System.Windows.Forms.CheckBox
    Friend WithEvents chkEngineer As System.Windows.Forms.CheckBox
    Friend WithEvents chkContractor As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddress1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddress2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDesignedBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkSoftwareBy As System.Windows.Forms.CheckBox
    Friend WithEvents chkCheckedBy As System.Windows.Forms.CheckBox
    Friend WithEvents dtpDesignedBy As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpSoftwareBy As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpCheckedBy As System.Windows.Forms.DateTimePicker
    Public WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Public WithEvents txtPageCount As System.Windows.Forms.TextBox
    Friend WithEvents chkPageCount As System.Windows.Forms.CheckBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox

#End Region

End Class
