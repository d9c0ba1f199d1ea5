<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWptIntegration
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.fnbNewProjectFolder = New Aldenor.IO.FolderNameBrowser
        Me.btnGenerateApp = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblSelectFiles = New System.Windows.Forms.Label
        Me.optSelectAll = New System.Windows.Forms.RadioButton
        Me.btnSelectFiles = New System.Windows.Forms.Button
        Me.btnSelectSystems = New System.Windows.Forms.Button
        Me.optSelectFiles = New System.Windows.Forms.RadioButton
        Me.optSelectSystems = New System.Windows.Forms.RadioButton
        Me.lblSelectSystems = New System.Windows.Forms.Label
        Me.btnDocumentProperties = New System.Windows.Forms.Button
        Me.fnbExistingFileName = New Aldenor.IO.FileNameBrowser
        Me.optNewProject = New System.Windows.Forms.RadioButton
        Me.grpProjectLocation = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.optGenerateXml = New System.Windows.Forms.RadioButton
        Me.lblNewProjectFullPath = New System.Windows.Forms.Label
        Me.txtNewProjectName = New System.Windows.Forms.TextBox
        Me.lblNewProjectName = New System.Windows.Forms.Label
        Me.optAddToProject = New System.Windows.Forms.RadioButton
        Me.lblNewProjectNameExt = New System.Windows.Forms.Label
        Me.btnCancelClose = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.grpProjectLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'fnbNewProjectFolder
        '
        Me.fnbNewProjectFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbNewProjectFolder.DefaultRootFolderName = ""
        Me.fnbNewProjectFolder.FolderName = ""
        Me.fnbNewProjectFolder.LabelText = "New Project Folder:"
        Me.fnbNewProjectFolder.Location = New System.Drawing.Point(31, 42)
        Me.fnbNewProjectFolder.Name = "fnbNewProjectFolder"
        Me.fnbNewProjectFolder.OpenDialogTitle = "Select a Folder"
        Me.fnbNewProjectFolder.Size = New System.Drawing.Size(590, 26)
        Me.fnbNewProjectFolder.TabIndex = 1
        '
        'btnGenerateApp
        '
        Me.btnGenerateApp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateApp.Location = New System.Drawing.Point(342, 364)
        Me.btnGenerateApp.Name = "btnGenerateApp"
        Me.btnGenerateApp.Size = New System.Drawing.Size(217, 23)
        Me.btnGenerateApp.TabIndex = 2
        Me.btnGenerateApp.Text = "Generate WorkPlace Tech Applications"
        Me.btnGenerateApp.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.lblSelectFiles)
        Me.GroupBox1.Controls.Add(Me.optSelectAll)
        Me.GroupBox1.Controls.Add(Me.btnSelectFiles)
        Me.GroupBox1.Controls.Add(Me.btnSelectSystems)
        Me.GroupBox1.Controls.Add(Me.optSelectFiles)
        Me.GroupBox1.Controls.Add(Me.optSelectSystems)
        Me.GroupBox1.Controls.Add(Me.lblSelectSystems)
        Me.GroupBox1.Location = New System.Drawing.Point(13, 239)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 144)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Devices to Include"
        '
        'lblSelectFiles
        '
        Me.lblSelectFiles.Location = New System.Drawing.Point(128, 72)
        Me.lblSelectFiles.Name = "lblSelectFiles"
        Me.lblSelectFiles.Size = New System.Drawing.Size(160, 23)
        Me.lblSelectFiles.TabIndex = 11
        Me.lblSelectFiles.Text = "There are 0 parts selected"
        '
        'optSelectAll
        '
        Me.optSelectAll.Checked = True
        Me.optSelectAll.Location = New System.Drawing.Point(16, 16)
        Me.optSelectAll.Name = "optSelectAll"
        Me.optSelectAll.Size = New System.Drawing.Size(181, 26)
        Me.optSelectAll.TabIndex = 0
        Me.optSelectAll.TabStop = True
        Me.optSelectAll.Text = "All Devices in the Project"
        '
        'btnSelectFiles
        '
        Me.btnSelectFiles.Location = New System.Drawing.Point(128, 49)
        Me.btnSelectFiles.Name = "btnSelectFiles"
        Me.btnSelectFiles.Size = New System.Drawing.Size(116, 23)
        Me.btnSelectFiles.TabIndex = 2
        Me.btnSelectFiles.Text = "Select By Files..."
        '
        'btnSelectSystems
        '
        Me.btnSelectSystems.Location = New System.Drawing.Point(128, 96)
        Me.btnSelectSystems.Name = "btnSelectSystems"
        Me.btnSelectSystems.Size = New System.Drawing.Size(116, 24)
        Me.btnSelectSystems.TabIndex = 4
        Me.btnSelectSystems.Text = "Select By Systems..."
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
        Me.lblSelectSystems.Text = "There are 0 parts selected"
        '
        'btnDocumentProperties
        '
        Me.btnDocumentProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDocumentProperties.Location = New System.Drawing.Point(423, 333)
        Me.btnDocumentProperties.Name = "btnDocumentProperties"
        Me.btnDocumentProperties.Size = New System.Drawing.Size(164, 23)
        Me.btnDocumentProperties.TabIndex = 5
        Me.btnDocumentProperties.Text = "Edit Document Properties..."
        Me.btnDocumentProperties.UseVisualStyleBackColor = True
        '
        'fnbExistingFileName
        '
        Me.fnbExistingFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbExistingFileName.CheckFileExists = True
        Me.fnbExistingFileName.FileName = ""
        Me.fnbExistingFileName.FolderName = ""
        Me.fnbExistingFileName.LabelText = "Existing Project:"
        Me.fnbExistingFileName.Location = New System.Drawing.Point(31, 152)
        Me.fnbExistingFileName.Name = "fnbExistingFileName"
        Me.fnbExistingFileName.OpenDialogFilter = "WorkPlace Tech Project (*.wtp)|*.wtp"
        Me.fnbExistingFileName.OpenDialogTitle = "Select a WorkPlace Tech Project File"
        Me.fnbExistingFileName.Size = New System.Drawing.Size(590, 24)
        Me.fnbExistingFileName.TabIndex = 6
        '
        'optNewProject
        '
        Me.optNewProject.AutoSize = True
        Me.optNewProject.Checked = True
        Me.optNewProject.Location = New System.Drawing.Point(16, 19)
        Me.optNewProject.Name = "optNewProject"
        Me.optNewProject.Size = New System.Drawing.Size(198, 17)
        Me.optNewProject.TabIndex = 7
        Me.optNewProject.TabStop = True
        Me.optNewProject.Text = "Create New Project on this Machine:"
        Me.optNewProject.UseVisualStyleBackColor = True
        '
        'grpProjectLocation
        '
        Me.grpProjectLocation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpProjectLocation.Controls.Add(Me.Label1)
        Me.grpProjectLocation.Controls.Add(Me.optGenerateXml)
        Me.grpProjectLocation.Controls.Add(Me.lblNewProjectFullPath)
        Me.grpProjectLocation.Controls.Add(Me.txtNewProjectName)
        Me.grpProjectLocation.Controls.Add(Me.lblNewProjectName)
        Me.grpProjectLocation.Controls.Add(Me.optAddToProject)
        Me.grpProjectLocation.Controls.Add(Me.optNewProject)
        Me.grpProjectLocation.Controls.Add(Me.fnbExistingFileName)
        Me.grpProjectLocation.Controls.Add(Me.fnbNewProjectFolder)
        Me.grpProjectLocation.Controls.Add(Me.lblNewProjectNameExt)
        Me.grpProjectLocation.Location = New System.Drawing.Point(13, 12)
        Me.grpProjectLocation.Name = "grpProjectLocation"
        Me.grpProjectLocation.Size = New System.Drawing.Size(627, 219)
        Me.grpProjectLocation.TabIndex = 8
        Me.grpProjectLocation.TabStop = False
        Me.grpProjectLocation.Text = "WorkPlace Tech Project Location"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(37, 95)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Project will be created at: "
        '
        'optGenerateXml
        '
        Me.optGenerateXml.AutoSize = True
        Me.optGenerateXml.Location = New System.Drawing.Point(16, 191)
        Me.optGenerateXml.Name = "optGenerateXml"
        Me.optGenerateXml.Size = New System.Drawing.Size(437, 17)
        Me.optGenerateXml.TabIndex = 13
        Me.optGenerateXml.Text = "Generate Import File to Add Applications to New or Existing Project on Another Ma" & _
            "chine"
        Me.optGenerateXml.UseVisualStyleBackColor = True
        '
        'lblNewProjectFullPath
        '
        Me.lblNewProjectFullPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNewProjectFullPath.Location = New System.Drawing.Point(172, 95)
        Me.lblNewProjectFullPath.Name = "lblNewProjectFullPath"
        Me.lblNewProjectFullPath.Size = New System.Drawing.Size(439, 13)
        Me.lblNewProjectFullPath.TabIndex = 12
        Me.lblNewProjectFullPath.Text = "lblNewProjectFullPath"
        '
        'txtNewProjectName
        '
        Me.txtNewProjectName.Location = New System.Drawing.Point(139, 68)
        Me.txtNewProjectName.Name = "txtNewProjectName"
        Me.txtNewProjectName.Size = New System.Drawing.Size(149, 20)
        Me.txtNewProjectName.TabIndex = 10
        Me.txtNewProjectName.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblNewProjectName
        '
        Me.lblNewProjectName.AutoSize = True
        Me.lblNewProjectName.Location = New System.Drawing.Point(37, 71)
        Me.lblNewProjectName.Name = "lblNewProjectName"
        Me.lblNewProjectName.Size = New System.Drawing.Size(99, 13)
        Me.lblNewProjectName.TabIndex = 9
        Me.lblNewProjectName.Text = "New Project Name:"
        '
        'optAddToProject
        '
        Me.optAddToProject.AutoSize = True
        Me.optAddToProject.Location = New System.Drawing.Point(16, 129)
        Me.optAddToProject.Name = "optAddToProject"
        Me.optAddToProject.Size = New System.Drawing.Size(272, 17)
        Me.optAddToProject.TabIndex = 8
        Me.optAddToProject.Text = "Add Applications to Existing Project on this Machine:"
        Me.optAddToProject.UseVisualStyleBackColor = True
        '
        'lblNewProjectNameExt
        '
        Me.lblNewProjectNameExt.AutoSize = True
        Me.lblNewProjectNameExt.Location = New System.Drawing.Point(286, 71)
        Me.lblNewProjectNameExt.Name = "lblNewProjectNameExt"
        Me.lblNewProjectNameExt.Size = New System.Drawing.Size(27, 13)
        Me.lblNewProjectNameExt.TabIndex = 11
        Me.lblNewProjectNameExt.Text = ".wtp"
        Me.lblNewProjectNameExt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancelClose
        '
        Me.btnCancelClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelClose.Location = New System.Drawing.Point(565, 364)
        Me.btnCancelClose.Name = "btnCancelClose"
        Me.btnCancelClose.Size = New System.Drawing.Size(75, 23)
        Me.btnCancelClose.TabIndex = 9
        Me.btnCancelClose.Text = "Cancel"
        Me.btnCancelClose.UseVisualStyleBackColor = True
        '
        'frmWptIntegration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 395)
        Me.Controls.Add(Me.btnCancelClose)
        Me.Controls.Add(Me.grpProjectLocation)
        Me.Controls.Add(Me.btnDocumentProperties)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnGenerateApp)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(800, 429)
        Me.MinimumSize = New System.Drawing.Size(660, 429)
        Me.Name = "frmWptIntegration"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Generate WorkPlace Tech Applications"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpProjectLocation.ResumeLayout(False)
        Me.grpProjectLocation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fnbNewProjectFolder As Aldenor.IO.FolderNameBrowser
    Friend WithEvents btnGenerateApp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelectFiles As System.Windows.Forms.Label
    Friend WithEvents optSelectAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectFiles As System.Windows.Forms.Button
    Friend WithEvents btnSelectSystems As System.Windows.Forms.Button
    Friend WithEvents optSelectFiles As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectSystems As System.Windows.Forms.RadioButton
    Friend WithEvents lblSelectSystems As System.Windows.Forms.Label
    Friend WithEvents btnDocumentProperties As System.Windows.Forms.Button
    Friend WithEvents fnbExistingFileName As Aldenor.IO.FileNameBrowser
    Friend WithEvents optNewProject As System.Windows.Forms.RadioButton
    Friend WithEvents grpProjectLocation As System.Windows.Forms.GroupBox
    Friend WithEvents lblNewProjectName As System.Windows.Forms.Label
    Friend WithEvents optAddToProject As System.Windows.Forms.RadioButton
    Friend WithEvents txtNewProjectName As System.Windows.Forms.TextBox
    Friend WithEvents lblNewProjectNameExt As System.Windows.Forms.Label
    Friend WithEvents lblNewProjectFullPath As System.Windows.Forms.Label
    Friend WithEvents btnCancelClose As System.Windows.Forms.Button
    Friend WithEvents optGenerateXml As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
