<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfReports
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfReports))
        Me.btnHelp = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblSelectFiles = New System.Windows.Forms.Label
        Me.optSelectAll = New System.Windows.Forms.RadioButton
        Me.btnSelectFiles = New System.Windows.Forms.Button
        Me.btnSelectSystems = New System.Windows.Forms.Button
        Me.optSelectFiles = New System.Windows.Forms.RadioButton
        Me.optSelectSystems = New System.Windows.Forms.RadioButton
        Me.lblSelectSystems = New System.Windows.Forms.Label
        Me.grpAction = New System.Windows.Forms.GroupBox
        Me.fnbCopyToFolder = New Aldenor.IO.FolderNameBrowser
        Me.fnbZipFile = New Aldenor.IO.FileNameBrowser
        Me.optActionZip = New System.Windows.Forms.RadioButton
        Me.optActionCopy = New System.Windows.Forms.RadioButton
        Me.optActionPrint = New System.Windows.Forms.RadioButton
        Me.lvPdfFiles = New System.Windows.Forms.ListView
        Me.colPdfFileName = New System.Windows.Forms.ColumnHeader
        Me.colPdfFound = New System.Windows.Forms.ColumnHeader
        Me.colPartCount = New System.Windows.Forms.ColumnHeader
        Me.colPartNumber = New System.Windows.Forms.ColumnHeader
        Me.colPartDescription = New System.Windows.Forms.ColumnHeader
        Me.btnViewPdf = New System.Windows.Forms.Button
        Me.btnSelectAll = New System.Windows.Forms.Button
        Me.btnUnselectAll = New System.Windows.Forms.Button
        Me.btnPrintCopy = New System.Windows.Forms.Button
        Me.chkGenerateReport = New System.Windows.Forms.CheckBox
        Me.pbProgressBar = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbxPdfVersion = New System.Windows.Forms.ComboBox
        Me.chkExcludeIfNotShowOnBom = New System.Windows.Forms.CheckBox
        Me.grpOtherOptions = New System.Windows.Forms.GroupBox
        Me.GroupBox1.SuspendLayout()
        Me.grpAction.SuspendLayout()
        Me.grpOtherOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(8, 378)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 9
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
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 144)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Files or Systems"
        '
        'lblSelectFiles
        '
        Me.lblSelectFiles.Location = New System.Drawing.Point(128, 72)
        Me.lblSelectFiles.Name = "lblSelectFiles"
        Me.lblSelectFiles.Size = New System.Drawing.Size(160, 23)
        Me.lblSelectFiles.TabIndex = 3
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
        Me.btnSelectSystems.TabIndex = 5
        Me.btnSelectSystems.Text = "Select Systems..."
        '
        'optSelectFiles
        '
        Me.optSelectFiles.Location = New System.Drawing.Point(16, 48)
        Me.optSelectFiles.Name = "optSelectFiles"
        Me.optSelectFiles.Size = New System.Drawing.Size(96, 24)
        Me.optSelectFiles.TabIndex = 1
        Me.optSelectFiles.Text = "Select By File"
        '
        'optSelectSystems
        '
        Me.optSelectSystems.Location = New System.Drawing.Point(16, 96)
        Me.optSelectSystems.Name = "optSelectSystems"
        Me.optSelectSystems.Size = New System.Drawing.Size(112, 24)
        Me.optSelectSystems.TabIndex = 4
        Me.optSelectSystems.Text = "Select by System"
        '
        'lblSelectSystems
        '
        Me.lblSelectSystems.Location = New System.Drawing.Point(128, 120)
        Me.lblSelectSystems.Name = "lblSelectSystems"
        Me.lblSelectSystems.Size = New System.Drawing.Size(168, 20)
        Me.lblSelectSystems.TabIndex = 6
        Me.lblSelectSystems.Text = "There are 999 systems selected"
        '
        'grpAction
        '
        Me.grpAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpAction.Controls.Add(Me.fnbCopyToFolder)
        Me.grpAction.Controls.Add(Me.fnbZipFile)
        Me.grpAction.Controls.Add(Me.optActionZip)
        Me.grpAction.Controls.Add(Me.optActionCopy)
        Me.grpAction.Controls.Add(Me.optActionPrint)
        Me.grpAction.Location = New System.Drawing.Point(320, 8)
        Me.grpAction.Name = "grpAction"
        Me.grpAction.Size = New System.Drawing.Size(352, 144)
        Me.grpAction.TabIndex = 1
        Me.grpAction.TabStop = False
        Me.grpAction.Text = "Print or Copy PDF Files to"
        '
        'fnbCopyToFolder
        '
        Me.fnbCopyToFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbCopyToFolder.DefaultRootFolderName = ""
        Me.fnbCopyToFolder.Enabled = False
        Me.fnbCopyToFolder.FolderName = ""
        Me.fnbCopyToFolder.LabelText = ""
        Me.fnbCopyToFolder.Location = New System.Drawing.Point(24, 64)
        Me.fnbCopyToFolder.Name = "fnbCopyToFolder"
        Me.fnbCopyToFolder.OpenDialogTitle = "Select a File"
        Me.fnbCopyToFolder.Size = New System.Drawing.Size(320, 24)
        Me.fnbCopyToFolder.TabIndex = 2
        '
        'fnbZipFile
        '
        Me.fnbZipFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbZipFile.CheckFileExists = False
        Me.fnbZipFile.Enabled = False
        Me.fnbZipFile.FileName = ""
        Me.fnbZipFile.FolderName = ""
        Me.fnbZipFile.LabelText = ""
        Me.fnbZipFile.Location = New System.Drawing.Point(24, 112)
        Me.fnbZipFile.Name = "fnbZipFile"
        Me.fnbZipFile.OpenDialogFilter = "Zip Files (*.zip)|*.zip"
        Me.fnbZipFile.OpenDialogTitle = "Zip File"
        Me.fnbZipFile.Size = New System.Drawing.Size(320, 24)
        Me.fnbZipFile.TabIndex = 4
        '
        'optActionZip
        '
        Me.optActionZip.Location = New System.Drawing.Point(16, 88)
        Me.optActionZip.Name = "optActionZip"
        Me.optActionZip.Size = New System.Drawing.Size(248, 24)
        Me.optActionZip.TabIndex = 3
        Me.optActionZip.Text = "Compress Selected PDF Files to Zip File:"
        '
        'optActionCopy
        '
        Me.optActionCopy.Location = New System.Drawing.Point(16, 40)
        Me.optActionCopy.Name = "optActionCopy"
        Me.optActionCopy.Size = New System.Drawing.Size(200, 24)
        Me.optActionCopy.TabIndex = 1
        Me.optActionCopy.Text = "Copy Selected PDF Files to Folder:"
        '
        'optActionPrint
        '
        Me.optActionPrint.Checked = True
        Me.optActionPrint.Location = New System.Drawing.Point(16, 16)
        Me.optActionPrint.Name = "optActionPrint"
        Me.optActionPrint.Size = New System.Drawing.Size(152, 24)
        Me.optActionPrint.TabIndex = 0
        Me.optActionPrint.TabStop = True
        Me.optActionPrint.Text = "Print Selected PDF Files"
        '
        'lvPdfFiles
        '
        Me.lvPdfFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPdfFiles.CheckBoxes = True
        Me.lvPdfFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPdfFileName, Me.colPdfFound, Me.colPartCount, Me.colPartNumber, Me.colPartDescription})
        Me.lvPdfFiles.FullRowSelect = True
        Me.lvPdfFiles.GridLines = True
        Me.lvPdfFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvPdfFiles.HideSelection = False
        Me.lvPdfFiles.Location = New System.Drawing.Point(8, 218)
        Me.lvPdfFiles.Name = "lvPdfFiles"
        Me.lvPdfFiles.Size = New System.Drawing.Size(664, 131)
        Me.lvPdfFiles.TabIndex = 2
        Me.lvPdfFiles.UseCompatibleStateImageBehavior = False
        Me.lvPdfFiles.View = System.Windows.Forms.View.Details
        '
        'colPdfFileName
        '
        Me.colPdfFileName.Text = "PDF File"
        Me.colPdfFileName.Width = 118
        '
        'colPdfFound
        '
        Me.colPdfFound.Text = "PDF File Found"
        Me.colPdfFound.Width = 105
        '
        'colPartCount
        '
        Me.colPartCount.Text = "# Parts"
        Me.colPartCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colPartCount.Width = 65
        '
        'colPartNumber
        '
        Me.colPartNumber.Text = "Part Number"
        Me.colPartNumber.Width = 158
        '
        'colPartDescription
        '
        Me.colPartDescription.Text = "Part Description"
        Me.colPartDescription.Width = 309
        '
        'btnViewPdf
        '
        Me.btnViewPdf.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewPdf.Enabled = False
        Me.btnViewPdf.Location = New System.Drawing.Point(8, 353)
        Me.btnViewPdf.Name = "btnViewPdf"
        Me.btnViewPdf.Size = New System.Drawing.Size(104, 23)
        Me.btnViewPdf.TabIndex = 3
        Me.btnViewPdf.Text = "View Single PDF"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll.Location = New System.Drawing.Point(168, 352)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(75, 24)
        Me.btnSelectAll.TabIndex = 4
        Me.btnSelectAll.Text = "Select All"
        '
        'btnUnselectAll
        '
        Me.btnUnselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnselectAll.Location = New System.Drawing.Point(248, 352)
        Me.btnUnselectAll.Name = "btnUnselectAll"
        Me.btnUnselectAll.Size = New System.Drawing.Size(75, 24)
        Me.btnUnselectAll.TabIndex = 5
        Me.btnUnselectAll.Text = "Unselect All"
        '
        'btnPrintCopy
        '
        Me.btnPrintCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintCopy.Enabled = False
        Me.btnPrintCopy.Location = New System.Drawing.Point(560, 389)
        Me.btnPrintCopy.Name = "btnPrintCopy"
        Me.btnPrintCopy.Size = New System.Drawing.Size(112, 23)
        Me.btnPrintCopy.TabIndex = 8
        Me.btnPrintCopy.Text = "Print"
        '
        'chkGenerateReport
        '
        Me.chkGenerateReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkGenerateReport.Checked = True
        Me.chkGenerateReport.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkGenerateReport.Location = New System.Drawing.Point(408, 352)
        Me.chkGenerateReport.Name = "chkGenerateReport"
        Me.chkGenerateReport.Size = New System.Drawing.Size(264, 24)
        Me.chkGenerateReport.TabIndex = 6
        Me.chkGenerateReport.Text = "Generate Report of PDF Files (with Exceptions)"
        '
        'pbProgressBar
        '
        Me.pbProgressBar.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbProgressBar.Location = New System.Drawing.Point(168, 389)
        Me.pbProgressBar.Name = "pbProgressBar"
        Me.pbProgressBar.Size = New System.Drawing.Size(384, 23)
        Me.pbProgressBar.TabIndex = 7
        Me.pbProgressBar.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Version of PDF File To Use:"
        '
        'cbxPdfVersion
        '
        Me.cbxPdfVersion.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPdfVersion.FormattingEnabled = True
        Me.cbxPdfVersion.Items.AddRange(New Object() {"Default", "Submittal", "Installation", "Other"})
        Me.cbxPdfVersion.Location = New System.Drawing.Point(154, 19)
        Me.cbxPdfVersion.Name = "cbxPdfVersion"
        Me.cbxPdfVersion.Size = New System.Drawing.Size(134, 21)
        Me.cbxPdfVersion.TabIndex = 11
        '
        'chkExcludeIfNotShowOnBom
        '
        Me.chkExcludeIfNotShowOnBom.AutoSize = True
        Me.chkExcludeIfNotShowOnBom.Location = New System.Drawing.Point(328, 21)
        Me.chkExcludeIfNotShowOnBom.Name = "chkExcludeIfNotShowOnBom"
        Me.chkExcludeIfNotShowOnBom.Size = New System.Drawing.Size(293, 17)
        Me.chkExcludeIfNotShowOnBom.TabIndex = 12
        Me.chkExcludeIfNotShowOnBom.Text = "Don't Include PDFs for Parts that are not 'Show on BOM'"
        Me.chkExcludeIfNotShowOnBom.UseVisualStyleBackColor = True
        '
        'grpOtherOptions
        '
        Me.grpOtherOptions.Controls.Add(Me.cbxPdfVersion)
        Me.grpOtherOptions.Controls.Add(Me.chkExcludeIfNotShowOnBom)
        Me.grpOtherOptions.Controls.Add(Me.Label1)
        Me.grpOtherOptions.Location = New System.Drawing.Point(8, 158)
        Me.grpOtherOptions.Name = "grpOtherOptions"
        Me.grpOtherOptions.Size = New System.Drawing.Size(663, 46)
        Me.grpOtherOptions.TabIndex = 13
        Me.grpOtherOptions.TabStop = False
        Me.grpOtherOptions.Text = "Other Options"
        '
        'frmPdfReports
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(680, 419)
        Me.Controls.Add(Me.grpOtherOptions)
        Me.Controls.Add(Me.pbProgressBar)
        Me.Controls.Add(Me.chkGenerateReport)
        Me.Controls.Add(Me.btnPrintCopy)
        Me.Controls.Add(Me.btnUnselectAll)
        Me.Controls.Add(Me.btnSelectAll)
        Me.Controls.Add(Me.btnViewPdf)
        Me.Controls.Add(Me.lvPdfFiles)
        Me.Controls.Add(Me.grpAction)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnHelp)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(688, 416)
        Me.Name = "frmPdfReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "PDF File Reports"
        Me.GroupBox1.ResumeLayout(False)
        Me.grpAction.ResumeLayout(False)
        Me.grpOtherOptions.ResumeLayout(False)
        Me.grpOtherOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSelectFiles As System.Windows.Forms.Label
    Friend WithEvents optSelectAll As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectFiles As System.Windows.Forms.Button
    Friend WithEvents btnSelectSystems As System.Windows.Forms.Button
    Friend WithEvents optSelectFiles As System.Windows.Forms.RadioButton
    Friend WithEvents optSelectSystems As System.Windows.Forms.RadioButton
    Friend WithEvents lblSelectSystems As System.Windows.Forms.Label
    Friend WithEvents fnbZipFile As Aldenor.IO.FileNameBrowser
    Friend WithEvents fnbCopyToFolder As Aldenor.IO.FolderNameBrowser
    Friend WithEvents optActionZip As System.Windows.Forms.RadioButton
    Friend WithEvents optActionCopy As System.Windows.Forms.RadioButton
    Friend WithEvents optActionPrint As System.Windows.Forms.RadioButton
    Friend WithEvents grpAction As System.Windows.Forms.GroupBox
    Friend WithEvents lvPdfFiles As System.Windows.Forms.ListView
    Friend WithEvents colPdfFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPartCount As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPartNumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPartDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnViewPdf As System.Windows.Forms.Button
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents btnUnselectAll As System.Windows.Forms.Button
    Friend WithEvents btnPrintCopy As System.Windows.Forms.Button
    Friend WithEvents chkGenerateReport As System.Windows.Forms.CheckBox
    Friend WithEvents colPdfFound As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbxPdfVersion As System.Windows.Forms.ComboBox
    Friend WithEvents chkExcludeIfNotShowOnBom As System.Windows.Forms.CheckBox
    Friend WithEvents grpOtherOptions As System.Windows.Forms.GroupBox
    Friend WithEvents pbProgressBar As System.Windows.Forms.ProgressBar
End Class
