Partial Class uctFolderTypesEditor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnFolderTypeAdd As System.Windows.Forms.Button
    Friend WithEvents grpFolderIcons As System.Windows.Forms.GroupBox
    Friend WithEvents ficonOpenFaded As Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
    Friend WithEvents ficonOpen As Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
    Friend WithEvents ficonClosed As Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
    Friend WithEvents ficonClosedFaded As Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
    Friend WithEvents grpFolderProperties As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtFolderDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtFolderFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents chkIsSystemFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lbxFolderType As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnFolderTypeAdd = New System.Windows.Forms.Button
        Me.grpFolderIcons = New System.Windows.Forms.GroupBox
        Me.ficonOpenFaded = New Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
        Me.ficonOpen = New Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
        Me.ficonClosed = New Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
        Me.ficonClosedFaded = New Aldenor.Applications.DesignerSuite.uctProjectPropertiesFolderIcon
        Me.grpFolderProperties = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtFolderDescription = New System.Windows.Forms.TextBox
        Me.txtFolderFilter = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.chkIsSystemFolder = New System.Windows.Forms.CheckBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.lbxFolderType = New System.Windows.Forms.ComboBox
        Me.grpFolderIcons.SuspendLayout()
        Me.grpFolderProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFolderTypeAdd
        '
        Me.btnFolderTypeAdd.Location = New System.Drawing.Point(296, 8)
        Me.btnFolderTypeAdd.Name = "btnFolderTypeAdd"
        Me.btnFolderTypeAdd.Size = New System.Drawing.Size(120, 20)
        Me.btnFolderTypeAdd.TabIndex = 25
        Me.btnFolderTypeAdd.Text = "Add Folder Type"
        '
        'grpFolderIcons
        '
        Me.grpFolderIcons.Controls.Add(Me.ficonOpenFaded)
        Me.grpFolderIcons.Controls.Add(Me.ficonOpen)
        Me.grpFolderIcons.Controls.Add(Me.ficonClosed)
        Me.grpFolderIcons.Controls.Add(Me.ficonClosedFaded)
        Me.grpFolderIcons.Enabled = False
        Me.grpFolderIcons.Location = New System.Drawing.Point(0, 128)
        Me.grpFolderIcons.Name = "grpFolderIcons"
        Me.grpFolderIcons.Size = New System.Drawing.Size(416, 128)
        Me.grpFolderIcons.TabIndex = 24
        Me.grpFolderIcons.TabStop = False
        Me.grpFolderIcons.Text = "Icon Images"
        '
        'ficonOpenFaded
        '
        Me.ficonOpenFaded.Caption = "Open (Faded):"
        Me.ficonOpenFaded.IconFileRelativePath = Nothing
        Me.ficonOpenFaded.Location = New System.Drawing.Point(8, 72)
        Me.ficonOpenFaded.Name = "ficonOpenFaded"
        Me.ficonOpenFaded.Size = New System.Drawing.Size(400, 20)
        Me.ficonOpenFaded.TabIndex = 2
        '
        'ficonOpen
        '
        Me.ficonOpen.Caption = "Open:"
        Me.ficonOpen.IconFileRelativePath = Nothing
        Me.ficonOpen.Location = New System.Drawing.Point(8, 24)
        Me.ficonOpen.Name = "ficonOpen"
        Me.ficonOpen.Size = New System.Drawing.Size(400, 20)
        Me.ficonOpen.TabIndex = 0
        '
        'ficonClosed
        '
        Me.ficonClosed.Caption = "Closed:"
        Me.ficonClosed.IconFileRelativePath = Nothing
        Me.ficonClosed.Location = New System.Drawing.Point(8, 48)
        Me.ficonClosed.Name = "ficonClosed"
        Me.ficonClosed.Size = New System.Drawing.Size(400, 20)
        Me.ficonClosed.TabIndex = 1
        '
        'ficonClosedFaded
        '
        Me.ficonClosedFaded.Caption = "Closed (Faded):"
        Me.ficonClosedFaded.IconFileRelativePath = Nothing
        Me.ficonClosedFaded.Location = New System.Drawing.Point(8, 96)
        Me.ficonClosedFaded.Name = "ficonClosedFaded"
        Me.ficonClosedFaded.Size = New System.Drawing.Size(400, 20)
        Me.ficonClosedFaded.TabIndex = 3
        '
        'grpFolderProperties
        '
        Me.grpFolderProperties.Controls.Add(Me.Label11)
        Me.grpFolderProperties.Controls.Add(Me.txtFolderDescription)
        Me.grpFolderProperties.Controls.Add(Me.txtFolderFilter)
        Me.grpFolderProperties.Controls.Add(Me.Label13)
        Me.grpFolderProperties.Controls.Add(Me.chkIsSystemFolder)
        Me.grpFolderProperties.Enabled = False
        Me.grpFolderProperties.Location = New System.Drawing.Point(0, 40)
        Me.grpFolderProperties.Name = "grpFolderProperties"
        Me.grpFolderProperties.Size = New System.Drawing.Size(416, 80)
        Me.grpFolderProperties.TabIndex = 23
        Me.grpFolderProperties.TabStop = False
        Me.grpFolderProperties.Text = "Folder Properties"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 16)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Description:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFolderDescription
        '
        Me.txtFolderDescription.Location = New System.Drawing.Point(80, 24)
        Me.txtFolderDescription.Name = "txtFolderDescription"
        Me.txtFolderDescription.Size = New System.Drawing.Size(296, 20)
        Me.txtFolderDescription.TabIndex = 0
        Me.txtFolderDescription.Text = ""
        '
        'txtFolderFilter
        '
        Me.txtFolderFilter.Location = New System.Drawing.Point(80, 48)
        Me.txtFolderFilter.Name = "txtFolderFilter"
        Me.txtFolderFilter.Size = New System.Drawing.Size(64, 20)
        Me.txtFolderFilter.TabIndex = 1
        Me.txtFolderFilter.Text = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(54, 16)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "File Filter:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkIsSystemFolder
        '
        Me.chkIsSystemFolder.Location = New System.Drawing.Point(152, 48)
        Me.chkIsSystemFolder.Name = "chkIsSystemFolder"
        Me.chkIsSystemFolder.Size = New System.Drawing.Size(232, 24)
        Me.chkIsSystemFolder.TabIndex = 2
        Me.chkIsSystemFolder.Text = "Include this Folder in System Searches?"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(0, 8)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(68, 16)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Folder Type:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lbxFolderType
        '
        Me.lbxFolderType.Location = New System.Drawing.Point(72, 8)
        Me.lbxFolderType.Name = "lbxFolderType"
        Me.lbxFolderType.Size = New System.Drawing.Size(216, 21)
        Me.lbxFolderType.Sorted = True
        Me.lbxFolderType.TabIndex = 21
        '
        'uctFolderTypesEditor
        '
        Me.Controls.Add(Me.btnFolderTypeAdd)
        Me.Controls.Add(Me.grpFolderIcons)
        Me.Controls.Add(Me.grpFolderProperties)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lbxFolderType)
        Me.Name = "uctFolderTypesEditor"
        Me.Size = New System.Drawing.Size(424, 264)
        Me.grpFolderIcons.ResumeLayout(False)
        Me.grpFolderProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
