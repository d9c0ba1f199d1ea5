<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProjectProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents tbstrProjectAddr2 As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectAddr1 As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectArchitect As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectEngineer As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectContractor As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectNumber As System.Windows.Forms.TextBox
    Public WithEvents tbstrProjectOwner As System.Windows.Forms.TextBox
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOk As System.Windows.Forms.Button
    Public WithEvents tbstrCreatedBy As System.Windows.Forms.TextBox
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpCreatedOn As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbcProjectProperties As System.Windows.Forms.TabControl
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbpFolderTypes As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tbstrProjectName As System.Windows.Forms.TextBox
    Friend WithEvents tbpProjectDatabase As System.Windows.Forms.TabPage
    Friend WithEvents btnProjDbRescan As System.Windows.Forms.Button
    Friend WithEvents btnProjDbUpdateInvensys As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents FolderTypesEditControl As uctFolderTypesEditor
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectProperties))
        Me.tbstrProjectAddr2 = New System.Windows.Forms.TextBox
        Me.tbstrProjectAddr1 = New System.Windows.Forms.TextBox
        Me.tbstrProjectArchitect = New System.Windows.Forms.TextBox
        Me.tbstrProjectEngineer = New System.Windows.Forms.TextBox
        Me.tbstrProjectContractor = New System.Windows.Forms.TextBox
        Me.tbstrProjectNumber = New System.Windows.Forms.TextBox
        Me.tbstrProjectOwner = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.tbstrCreatedBy = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpCreatedOn = New System.Windows.Forms.DateTimePicker
        Me.tbcProjectProperties = New System.Windows.Forms.TabControl
        Me.tbpGeneral = New System.Windows.Forms.TabPage
        Me.tbstrProjectName = New System.Windows.Forms.TextBox
        Me.tbpFolderTypes = New System.Windows.Forms.TabPage
        Me.FolderTypesEditControl = New Aldenor.Applications.DesignerSuite.uctFolderTypesEditor
        Me.tbpProjectDatabase = New System.Windows.Forms.TabPage
        Me.Label12 = New System.Windows.Forms.Label
        Me.btnProjDbRescan = New System.Windows.Forms.Button
        Me.btnProjDbUpdateInvensys = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.tbcProjectProperties.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.tbpFolderTypes.SuspendLayout()
        Me.tbpProjectDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbstrProjectAddr2
        '
        Me.tbstrProjectAddr2.AcceptsReturn = True
        Me.tbstrProjectAddr2.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectAddr2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectAddr2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectAddr2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectAddr2.Location = New System.Drawing.Point(104, 112)
        Me.tbstrProjectAddr2.MaxLength = 255
        Me.tbstrProjectAddr2.Name = "tbstrProjectAddr2"
        Me.tbstrProjectAddr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectAddr2.Size = New System.Drawing.Size(233, 20)
        Me.tbstrProjectAddr2.TabIndex = 9
        '
        'tbstrProjectAddr1
        '
        Me.tbstrProjectAddr1.AcceptsReturn = True
        Me.tbstrProjectAddr1.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectAddr1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectAddr1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectAddr1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectAddr1.Location = New System.Drawing.Point(104, 88)
        Me.tbstrProjectAddr1.MaxLength = 255
        Me.tbstrProjectAddr1.Name = "tbstrProjectAddr1"
        Me.tbstrProjectAddr1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectAddr1.Size = New System.Drawing.Size(233, 20)
        Me.tbstrProjectAddr1.TabIndex = 7
        '
        'tbstrProjectArchitect
        '
        Me.tbstrProjectArchitect.AcceptsReturn = True
        Me.tbstrProjectArchitect.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectArchitect.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectArchitect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectArchitect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectArchitect.Location = New System.Drawing.Point(104, 184)
        Me.tbstrProjectArchitect.MaxLength = 255
        Me.tbstrProjectArchitect.Name = "tbstrProjectArchitect"
        Me.tbstrProjectArchitect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectArchitect.Size = New System.Drawing.Size(153, 20)
        Me.tbstrProjectArchitect.TabIndex = 15
        '
        'tbstrProjectEngineer
        '
        Me.tbstrProjectEngineer.AcceptsReturn = True
        Me.tbstrProjectEngineer.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectEngineer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectEngineer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectEngineer.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectEngineer.Location = New System.Drawing.Point(104, 136)
        Me.tbstrProjectEngineer.MaxLength = 255
        Me.tbstrProjectEngineer.Name = "tbstrProjectEngineer"
        Me.tbstrProjectEngineer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectEngineer.Size = New System.Drawing.Size(153, 20)
        Me.tbstrProjectEngineer.TabIndex = 11
        '
        'tbstrProjectContractor
        '
        Me.tbstrProjectContractor.AcceptsReturn = True
        Me.tbstrProjectContractor.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectContractor.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectContractor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectContractor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectContractor.Location = New System.Drawing.Point(104, 160)
        Me.tbstrProjectContractor.MaxLength = 255
        Me.tbstrProjectContractor.Name = "tbstrProjectContractor"
        Me.tbstrProjectContractor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectContractor.Size = New System.Drawing.Size(153, 20)
        Me.tbstrProjectContractor.TabIndex = 13
        '
        'tbstrProjectNumber
        '
        Me.tbstrProjectNumber.AcceptsReturn = True
        Me.tbstrProjectNumber.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectNumber.Location = New System.Drawing.Point(104, 40)
        Me.tbstrProjectNumber.MaxLength = 255
        Me.tbstrProjectNumber.Name = "tbstrProjectNumber"
        Me.tbstrProjectNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectNumber.Size = New System.Drawing.Size(105, 20)
        Me.tbstrProjectNumber.TabIndex = 3
        '
        'tbstrProjectOwner
        '
        Me.tbstrProjectOwner.AcceptsReturn = True
        Me.tbstrProjectOwner.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectOwner.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectOwner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectOwner.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectOwner.Location = New System.Drawing.Point(104, 64)
        Me.tbstrProjectOwner.MaxLength = 255
        Me.tbstrProjectOwner.Name = "tbstrProjectOwner"
        Me.tbstrProjectOwner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectOwner.Size = New System.Drawing.Size(153, 20)
        Me.tbstrProjectOwner.TabIndex = 5
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(376, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(72, 25)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOk.Location = New System.Drawing.Point(296, 312)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOk.Size = New System.Drawing.Size(72, 25)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'tbstrCreatedBy
        '
        Me.tbstrCreatedBy.AcceptsReturn = True
        Me.tbstrCreatedBy.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrCreatedBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrCreatedBy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrCreatedBy.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrCreatedBy.Location = New System.Drawing.Point(104, 208)
        Me.tbstrCreatedBy.MaxLength = 255
        Me.tbstrCreatedBy.Name = "tbstrCreatedBy"
        Me.tbstrCreatedBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrCreatedBy.Size = New System.Drawing.Size(97, 20)
        Me.tbstrCreatedBy.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(40, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Address 2:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(40, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "Address 1:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(47, 184)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Architect:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(45, 136)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(52, 13)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "Engineer:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(38, 160)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Contractor:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(12, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Project Number:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(19, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Project Owner:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(32, 232)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Created On:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(34, 208)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Created By:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(31, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Project Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dtpCreatedOn
        '
        Me.dtpCreatedOn.CustomFormat = ""
        Me.dtpCreatedOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCreatedOn.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCreatedOn.Location = New System.Drawing.Point(104, 232)
        Me.dtpCreatedOn.Name = "dtpCreatedOn"
        Me.dtpCreatedOn.Size = New System.Drawing.Size(96, 20)
        Me.dtpCreatedOn.TabIndex = 19
        '
        'tbcProjectProperties
        '
        Me.tbcProjectProperties.Controls.Add(Me.tbpGeneral)
        Me.tbcProjectProperties.Controls.Add(Me.tbpFolderTypes)
        Me.tbcProjectProperties.Controls.Add(Me.tbpProjectDatabase)
        Me.tbcProjectProperties.Location = New System.Drawing.Point(8, 8)
        Me.tbcProjectProperties.Name = "tbcProjectProperties"
        Me.tbcProjectProperties.SelectedIndex = 0
        Me.tbcProjectProperties.Size = New System.Drawing.Size(440, 296)
        Me.tbcProjectProperties.TabIndex = 1
        '
        'tbpGeneral
        '
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectName)
        Me.tbpGeneral.Controls.Add(Me.Label8)
        Me.tbpGeneral.Controls.Add(Me.Label7)
        Me.tbpGeneral.Controls.Add(Me.Label6)
        Me.tbpGeneral.Controls.Add(Me.Label5)
        Me.tbpGeneral.Controls.Add(Me.Label3)
        Me.tbpGeneral.Controls.Add(Me.Label2)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectAddr2)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectAddr1)
        Me.tbpGeneral.Controls.Add(Me.dtpCreatedOn)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectEngineer)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectContractor)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectArchitect)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectNumber)
        Me.tbpGeneral.Controls.Add(Me.tbstrProjectOwner)
        Me.tbpGeneral.Controls.Add(Me.Label4)
        Me.tbpGeneral.Controls.Add(Me.tbstrCreatedBy)
        Me.tbpGeneral.Controls.Add(Me.Label10)
        Me.tbpGeneral.Controls.Add(Me.Label1)
        Me.tbpGeneral.Controls.Add(Me.Label9)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Size = New System.Drawing.Size(432, 270)
        Me.tbpGeneral.TabIndex = 0
        Me.tbpGeneral.Text = "General"
        Me.tbpGeneral.UseVisualStyleBackColor = True
        '
        'tbstrProjectName
        '
        Me.tbstrProjectName.AcceptsReturn = True
        Me.tbstrProjectName.BackColor = System.Drawing.SystemColors.Window
        Me.tbstrProjectName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbstrProjectName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbstrProjectName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbstrProjectName.Location = New System.Drawing.Point(104, 16)
        Me.tbstrProjectName.MaxLength = 255
        Me.tbstrProjectName.Name = "tbstrProjectName"
        Me.tbstrProjectName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbstrProjectName.Size = New System.Drawing.Size(312, 20)
        Me.tbstrProjectName.TabIndex = 1
        '
        'tbpFolderTypes
        '
        Me.tbpFolderTypes.Controls.Add(Me.FolderTypesEditControl)
        Me.tbpFolderTypes.Location = New System.Drawing.Point(4, 22)
        Me.tbpFolderTypes.Name = "tbpFolderTypes"
        Me.tbpFolderTypes.Size = New System.Drawing.Size(432, 270)
        Me.tbpFolderTypes.TabIndex = 1
        Me.tbpFolderTypes.Text = "Folder Types"
        Me.tbpFolderTypes.UseVisualStyleBackColor = True
        '
        'FolderTypesEditControl
        '
        Me.FolderTypesEditControl.FolderTypesHaveChanged = False
        Me.FolderTypesEditControl.FolderTypeTable = Nothing
        Me.FolderTypesEditControl.Location = New System.Drawing.Point(8, 8)
        Me.FolderTypesEditControl.Name = "FolderTypesEditControl"
        Me.FolderTypesEditControl.Size = New System.Drawing.Size(432, 264)
        Me.FolderTypesEditControl.TabIndex = 0
        '
        'tbpProjectDatabase
        '
        Me.tbpProjectDatabase.Controls.Add(Me.Label13)
        Me.tbpProjectDatabase.Controls.Add(Me.Label12)
        Me.tbpProjectDatabase.Controls.Add(Me.btnProjDbRescan)
        Me.tbpProjectDatabase.Controls.Add(Me.btnProjDbUpdateInvensys)
        Me.tbpProjectDatabase.Controls.Add(Me.Label11)
        Me.tbpProjectDatabase.Location = New System.Drawing.Point(4, 22)
        Me.tbpProjectDatabase.Name = "tbpProjectDatabase"
        Me.tbpProjectDatabase.Size = New System.Drawing.Size(432, 270)
        Me.tbpProjectDatabase.TabIndex = 2
        Me.tbpProjectDatabase.Text = "Project Database"
        Me.tbpProjectDatabase.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(11, 12)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(406, 83)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = resources.GetString("Label12.Text")
        '
        'btnProjDbRescan
        '
        Me.btnProjDbRescan.Location = New System.Drawing.Point(121, 216)
        Me.btnProjDbRescan.Name = "btnProjDbRescan"
        Me.btnProjDbRescan.Size = New System.Drawing.Size(191, 23)
        Me.btnProjDbRescan.TabIndex = 3
        Me.btnProjDbRescan.Text = "Clear the Project Database"
        Me.btnProjDbRescan.UseVisualStyleBackColor = True
        '
        'btnProjDbUpdateInvensys
        '
        Me.btnProjDbUpdateInvensys.Location = New System.Drawing.Point(63, 180)
        Me.btnProjDbUpdateInvensys.Name = "btnProjDbUpdateInvensys"
        Me.btnProjDbUpdateInvensys.Size = New System.Drawing.Size(306, 23)
        Me.btnProjDbUpdateInvensys.TabIndex = 2
        Me.btnProjDbUpdateInvensys.Text = "Update Project Database to Replace 'Invensys' with 'TAC'"
        Me.btnProjDbUpdateInvensys.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(11, 180)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(0, 13)
        Me.Label11.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(11, 108)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(406, 59)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "There is usually no reason to deal with this file explicitly, but there are a few" & _
            " exceptions, as noted here"
        '
        'frmProjectProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(458, 344)
        Me.ControlBox = False
        Me.Controls.Add(Me.tbcProjectProperties)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(449, 438)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProjectProperties"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Project Properties"
        Me.tbcProjectProperties.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpGeneral.PerformLayout()
        Me.tbpFolderTypes.ResumeLayout(False)
        Me.tbpProjectDatabase.ResumeLayout(False)
        Me.tbpProjectDatabase.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
