#Region " Directives "

Imports System.Data.OleDb
Imports Aldenor.Configuration
Imports Aldenor.Data
Imports Aldenor.IO

#End Region

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnValidateValveAssemblies = New System.Windows.Forms.Button
        Me.pbStatus = New System.Windows.Forms.ProgressBar
        Me.fnbPartsDatabase = New Aldenor.IO.FileNameBrowser
        Me.btnPrevalidateObsoleteValveParts = New System.Windows.Forms.Button
        Me.fnbObsoleteParts = New Aldenor.IO.FileNameBrowser
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cbxPdfValidateDatabaseName = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.fnbPdfDestPath = New Aldenor.IO.FolderNameBrowser
        Me.chkPdfValidationCopyFiles = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.optValidatePdfsAllParts = New System.Windows.Forms.RadioButton
        Me.optValidatePdfsValveParts = New System.Windows.Forms.RadioButton
        Me.optValidatePDFsAllPaths = New System.Windows.Forms.RadioButton
        Me.optValidatePDFsSinglePath = New System.Windows.Forms.RadioButton
        Me.fnbPdfPath = New Aldenor.IO.FolderNameBrowser
        Me.btnValidatePartPdfs = New System.Windows.Forms.Button
        Me.btnValidateSignalRanges = New System.Windows.Forms.Button
        Me.grpValidations = New System.Windows.Forms.GroupBox
        Me.cbxValveValidateDatabaseName = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnGenerateSoccLItmRows = New System.Windows.Forms.Button
        Me.gpGenerateSoccRows = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.fnbInvensysDbManager = New Aldenor.IO.FolderNameBrowser
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnRunDsTacMergedReport = New System.Windows.Forms.Button
        Me.btnRunDsSoccTaskRates = New System.Windows.Forms.Button
        Me.btnRunTacPricingReports = New System.Windows.Forms.Button
        Me.btnImportDsPartsToSql = New System.Windows.Forms.Button
        Me.pbTacPricingImport = New System.Windows.Forms.ProgressBar
        Me.lblTacPricingStatus = New System.Windows.Forms.Label
        Me.btnTacPricingToolImport = New System.Windows.Forms.Button
        Me.fnbTacPricingToolXls = New Aldenor.IO.FileNameBrowser
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.grpValidations.SuspendLayout()
        Me.gpGenerateSoccRows.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnValidateValveAssemblies
        '
        Me.btnValidateValveAssemblies.Location = New System.Drawing.Point(12, 58)
        Me.btnValidateValveAssemblies.Name = "btnValidateValveAssemblies"
        Me.btnValidateValveAssemblies.Size = New System.Drawing.Size(154, 23)
        Me.btnValidateValveAssemblies.TabIndex = 0
        Me.btnValidateValveAssemblies.Text = "Validate Valve Assemblies"
        '
        'pbStatus
        '
        Me.pbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStatus.Location = New System.Drawing.Point(8, 757)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(630, 16)
        Me.pbStatus.TabIndex = 1
        '
        'fnbPartsDatabase
        '
        Me.fnbPartsDatabase.AllowDirectEntry = False
        Me.fnbPartsDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbPartsDatabase.CheckFileExists = True
        Me.fnbPartsDatabase.FileName = ""
        Me.fnbPartsDatabase.FolderName = ""
        Me.fnbPartsDatabase.LabelText = "Parts Database:"
        Me.fnbPartsDatabase.Location = New System.Drawing.Point(8, 12)
        Me.fnbPartsDatabase.Name = "fnbPartsDatabase"
        Me.fnbPartsDatabase.OpenDialogFilter = "Parts Database Files (*.mdb)|*.mdb"
        Me.fnbPartsDatabase.OpenDialogTitle = "Select a File"
        Me.fnbPartsDatabase.Size = New System.Drawing.Size(630, 24)
        Me.fnbPartsDatabase.TabIndex = 2
        '
        'btnPrevalidateObsoleteValveParts
        '
        Me.btnPrevalidateObsoleteValveParts.Location = New System.Drawing.Point(207, 49)
        Me.btnPrevalidateObsoleteValveParts.Name = "btnPrevalidateObsoleteValveParts"
        Me.btnPrevalidateObsoleteValveParts.Size = New System.Drawing.Size(208, 23)
        Me.btnPrevalidateObsoleteValveParts.TabIndex = 3
        Me.btnPrevalidateObsoleteValveParts.Text = "Pre-Validate Obsolete Valve Parts"
        '
        'fnbObsoleteParts
        '
        Me.fnbObsoleteParts.AllowDirectEntry = False
        Me.fnbObsoleteParts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbObsoleteParts.CheckFileExists = True
        Me.fnbObsoleteParts.FileName = ""
        Me.fnbObsoleteParts.FolderName = ""
        Me.fnbObsoleteParts.LabelText = "Obsolete Parts Spreadsheet:"
        Me.fnbObsoleteParts.Location = New System.Drawing.Point(6, 19)
        Me.fnbObsoleteParts.Name = "fnbObsoleteParts"
        Me.fnbObsoleteParts.OpenDialogFilter = "Excel Files (*.xls)|*.xls"
        Me.fnbObsoleteParts.OpenDialogTitle = "Select a File"
        Me.fnbObsoleteParts.Size = New System.Drawing.Size(611, 24)
        Me.fnbObsoleteParts.TabIndex = 4
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.fnbObsoleteParts)
        Me.GroupBox1.Controls.Add(Me.btnPrevalidateObsoleteValveParts)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 262)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(623, 129)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Pre-Validate Obsolete Valve Parts"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(608, 44)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Point to a workbook where the first worksheet contains two columns: MfgPartNumber" & _
            " and PartType ('Actuator', 'Body' or 'Assembly')."
        '
        'btnGenerateValvePartDescriptionsAndSoccBitmaps
        '
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.Enabled = False
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.Location = New System.Drawing.Point(319, 58)
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.Name = "btnGenerateValvePartDescriptionsAndSoccBitmaps"
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.Size = New System.Drawing.Size(295, 23)
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.TabIndex = 6
        Me.btnGenerateValvePartDescriptionsAndSoccBitmaps.Text = "Generate Valve Part Descriptions and SOCC Bitmaps"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbxPdfValidateDatabaseName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.fnbPdfDestPath)
        Me.GroupBox2.Controls.Add(Me.chkPdfValidationCopyFiles)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.optValidatePDFsAllPaths)
        Me.GroupBox2.Controls.Add(Me.optValidatePDFsSinglePath)
        Me.GroupBox2.Controls.Add(Me.fnbPdfPath)
        Me.GroupBox2.Controls.Add(Me.btnValidatePartPdfs)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 397)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(623, 204)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Validate PDFs"
        '
        'cbxPdfValidateDatabaseName
        '
        Me.cbxPdfValidateDatabaseName.FormattingEnabled = True
        Me.cbxPdfValidateDatabaseName.Location = New System.Drawing.Point(105, 24)
        Me.cbxPdfValidateDatabaseName.Name = "cbxPdfValidateDatabaseName"
        Me.cbxPdfValidateDatabaseName.Size = New System.Drawing.Size(147, 21)
        Me.cbxPdfValidateDatabaseName.TabIndex = 13
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Database Name:"
        '
        'fnbPdfDestPath
        '
        Me.fnbPdfDestPath.DefaultRootFolderName = ""
        Me.fnbPdfDestPath.EnableFolderNameEdit = False
        Me.fnbPdfDestPath.FolderName = ""
        Me.fnbPdfDestPath.LabelText = ""
        Me.fnbPdfDestPath.Location = New System.Drawing.Point(105, 167)
        Me.fnbPdfDestPath.Name = "fnbPdfDestPath"
        Me.fnbPdfDestPath.OpenDialogTitle = "Select a Folder"
        Me.fnbPdfDestPath.Size = New System.Drawing.Size(508, 27)
        Me.fnbPdfDestPath.TabIndex = 11
        '
        'chkPdfValidationCopyFiles
        '
        Me.chkPdfValidationCopyFiles.AutoSize = True
        Me.chkPdfValidationCopyFiles.Location = New System.Drawing.Point(15, 170)
        Me.chkPdfValidationCopyFiles.Name = "chkPdfValidationCopyFiles"
        Me.chkPdfValidationCopyFiles.Size = New System.Drawing.Size(94, 17)
        Me.chkPdfValidationCopyFiles.TabIndex = 10
        Me.chkPdfValidationCopyFiles.Text = "Copy PDFs to:"
        Me.chkPdfValidationCopyFiles.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optValidatePdfsAllParts)
        Me.GroupBox3.Controls.Add(Me.optValidatePdfsValveParts)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 112)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(179, 43)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Search Which Parts"
        '
        'optValidatePdfsAllParts
        '
        Me.optValidatePdfsAllParts.AutoSize = True
        Me.optValidatePdfsAllParts.Location = New System.Drawing.Point(6, 19)
        Me.optValidatePdfsAllParts.Name = "optValidatePdfsAllParts"
        Me.optValidatePdfsAllParts.Size = New System.Drawing.Size(63, 17)
        Me.optValidatePdfsAllParts.TabIndex = 5
        Me.optValidatePdfsAllParts.Text = "All Parts"
        Me.optValidatePdfsAllParts.UseVisualStyleBackColor = True
        '
        'optValidatePdfsValveParts
        '
        Me.optValidatePdfsValveParts.AutoSize = True
        Me.optValidatePdfsValveParts.Checked = True
        Me.optValidatePdfsValveParts.Location = New System.Drawing.Point(91, 19)
        Me.optValidatePdfsValveParts.Name = "optValidatePdfsValveParts"
        Me.optValidatePdfsValveParts.Size = New System.Drawing.Size(79, 17)
        Me.optValidatePdfsValveParts.TabIndex = 6
        Me.optValidatePdfsValveParts.TabStop = True
        Me.optValidatePdfsValveParts.Text = "Valve Parts"
        Me.optValidatePdfsValveParts.UseVisualStyleBackColor = True
        '
        'optValidatePDFsAllPaths
        '
        Me.optValidatePDFsAllPaths.AutoSize = True
        Me.optValidatePDFsAllPaths.Checked = True
        Me.optValidatePDFsAllPaths.Location = New System.Drawing.Point(14, 56)
        Me.optValidatePDFsAllPaths.Name = "optValidatePDFsAllPaths"
        Me.optValidatePDFsAllPaths.Size = New System.Drawing.Size(120, 17)
        Me.optValidatePDFsAllPaths.TabIndex = 8
        Me.optValidatePDFsAllPaths.TabStop = True
        Me.optValidatePDFsAllPaths.Text = "Search all DS Paths"
        Me.optValidatePDFsAllPaths.UseVisualStyleBackColor = True
        '
        'optValidatePDFsSinglePath
        '
        Me.optValidatePDFsSinglePath.AutoSize = True
        Me.optValidatePDFsSinglePath.Location = New System.Drawing.Point(14, 79)
        Me.optValidatePDFsSinglePath.Name = "optValidatePDFsSinglePath"
        Me.optValidatePDFsSinglePath.Size = New System.Drawing.Size(86, 17)
        Me.optValidatePDFsSinglePath.TabIndex = 7
        Me.optValidatePDFsSinglePath.Text = "Search Only:"
        Me.optValidatePDFsSinglePath.UseVisualStyleBackColor = True
        '
        'fnbPdfPath
        '
        Me.fnbPdfPath.DefaultRootFolderName = ""
        Me.fnbPdfPath.EnableFolderNameEdit = False
        Me.fnbPdfPath.FolderName = ""
        Me.fnbPdfPath.LabelText = "PDF Path:"
        Me.fnbPdfPath.Location = New System.Drawing.Point(105, 76)
        Me.fnbPdfPath.Name = "fnbPdfPath"
        Me.fnbPdfPath.OpenDialogTitle = "Select a Folder"
        Me.fnbPdfPath.Size = New System.Drawing.Size(508, 27)
        Me.fnbPdfPath.TabIndex = 4
        '
        'btnValidatePartPdfs
        '
        Me.btnValidatePartPdfs.Location = New System.Drawing.Point(296, 125)
        Me.btnValidatePartPdfs.Name = "btnValidatePartPdfs"
        Me.btnValidatePartPdfs.Size = New System.Drawing.Size(210, 23)
        Me.btnValidatePartPdfs.TabIndex = 3
        Me.btnValidatePartPdfs.Text = "Validate PDFs and Generate Manifest"
        '
        'btnValidateSignalRanges
        '
        Me.btnValidateSignalRanges.Location = New System.Drawing.Point(172, 58)
        Me.btnValidateSignalRanges.Name = "btnValidateSignalRanges"
        Me.btnValidateSignalRanges.Size = New System.Drawing.Size(141, 23)
        Me.btnValidateSignalRanges.TabIndex = 8
        Me.btnValidateSignalRanges.Text = "Validate Signal Ranges"
        '
        'grpValidations
        '
        Me.grpValidations.Controls.Add(Me.cbxValveValidateDatabaseName)
        Me.grpValidations.Controls.Add(Me.Label2)
        Me.grpValidations.Controls.Add(Me.btnValidateValveAssemblies)
        Me.grpValidations.Controls.Add(Me.btnValidateSignalRanges)
        Me.grpValidations.Controls.Add(Me.btnGenerateValvePartDescriptionsAndSoccBitmaps)
        Me.grpValidations.Location = New System.Drawing.Point(8, 159)
        Me.grpValidations.Name = "grpValidations"
        Me.grpValidations.Size = New System.Drawing.Size(620, 97)
        Me.grpValidations.TabIndex = 9
        Me.grpValidations.TabStop = False
        Me.grpValidations.Text = "Valve Validations"
        '
        'cbxValveValidateDatabaseName
        '
        Me.cbxValveValidateDatabaseName.FormattingEnabled = True
        Me.cbxValveValidateDatabaseName.Location = New System.Drawing.Point(106, 24)
        Me.cbxValveValidateDatabaseName.Name = "cbxValveValidateDatabaseName"
        Me.cbxValveValidateDatabaseName.Size = New System.Drawing.Size(147, 21)
        Me.cbxValveValidateDatabaseName.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(14, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Database Name:"
        '
        'btnGenerateSoccLItmRows
        '
        Me.btnGenerateSoccLItmRows.Location = New System.Drawing.Point(12, 62)
        Me.btnGenerateSoccLItmRows.Name = "btnGenerateSoccLItmRows"
        Me.btnGenerateSoccLItmRows.Size = New System.Drawing.Size(188, 23)
        Me.btnGenerateSoccLItmRows.TabIndex = 11
        Me.btnGenerateSoccLItmRows.Text = "Generate SOCC L_ITM rows"
        '
        'gpGenerateSoccRows
        '
        Me.gpGenerateSoccRows.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gpGenerateSoccRows.Controls.Add(Me.Label3)
        Me.gpGenerateSoccRows.Controls.Add(Me.btnGenerateSoccLItmRows)
        Me.gpGenerateSoccRows.Controls.Add(Me.fnbInvensysDbManager)
        Me.gpGenerateSoccRows.Location = New System.Drawing.Point(8, 49)
        Me.gpGenerateSoccRows.Name = "gpGenerateSoccRows"
        Me.gpGenerateSoccRows.Size = New System.Drawing.Size(619, 104)
        Me.gpGenerateSoccRows.TabIndex = 10
        Me.gpGenerateSoccRows.TabStop = False
        Me.gpGenerateSoccRows.Text = "Generate SOCC Database Rows"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(206, 45)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(281, 55)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Creates rows for parts marked with 'X' in SOCC column of Invensys-Valve Bodies, -A" & _
            "ctuators and -ValveAssemblies spreadsheets"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fnbInvensysDbManager
        '
        Me.fnbInvensysDbManager.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbInvensysDbManager.DefaultRootFolderName = ""
        Me.fnbInvensysDbManager.EnableFolderNameEdit = False
        Me.fnbInvensysDbManager.FolderName = ""
        Me.fnbInvensysDbManager.LabelText = "Invensys DbManager Folder:"
        Me.fnbInvensysDbManager.Location = New System.Drawing.Point(12, 19)
        Me.fnbInvensysDbManager.Name = "fnbInvensysDbManager"
        Me.fnbInvensysDbManager.OpenDialogTitle = "Select a Folder"
        Me.fnbInvensysDbManager.Size = New System.Drawing.Size(601, 24)
        Me.fnbInvensysDbManager.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.btnRunDsTacMergedReport)
        Me.GroupBox4.Controls.Add(Me.btnRunDsSoccTaskRates)
        Me.GroupBox4.Controls.Add(Me.btnRunTacPricingReports)
        Me.GroupBox4.Controls.Add(Me.btnImportDsPartsToSql)
        Me.GroupBox4.Controls.Add(Me.pbTacPricingImport)
        Me.GroupBox4.Controls.Add(Me.lblTacPricingStatus)
        Me.GroupBox4.Controls.Add(Me.btnTacPricingToolImport)
        Me.GroupBox4.Controls.Add(Me.fnbTacPricingToolXls)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 607)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(623, 144)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "TAC Pricing Tool Import and Comparison"
        '
        'btnRunDsTacMergedReport
        '
        Me.btnRunDsTacMergedReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunDsTacMergedReport.Location = New System.Drawing.Point(454, 115)
        Me.btnRunDsTacMergedReport.Name = "btnRunDsTacMergedReport"
        Me.btnRunDsTacMergedReport.Size = New System.Drawing.Size(163, 23)
        Me.btnRunDsTacMergedReport.TabIndex = 7
        Me.btnRunDsTacMergedReport.Text = "Run DS/TAC Merged Report"
        Me.btnRunDsTacMergedReport.UseVisualStyleBackColor = True
        '
        'btnRunDsSoccTaskRates
        '
        Me.btnRunDsSoccTaskRates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunDsSoccTaskRates.Location = New System.Drawing.Point(152, 87)
        Me.btnRunDsSoccTaskRates.Name = "btnRunDsSoccTaskRates"
        Me.btnRunDsSoccTaskRates.Size = New System.Drawing.Size(163, 23)
        Me.btnRunDsSoccTaskRates.TabIndex = 6
        Me.btnRunDsSoccTaskRates.Text = "Run DS/SOCC Task Rates"
        Me.btnRunDsSoccTaskRates.UseVisualStyleBackColor = True
        '
        'btnRunTacPricingReports
        '
        Me.btnRunTacPricingReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunTacPricingReports.Location = New System.Drawing.Point(454, 86)
        Me.btnRunTacPricingReports.Name = "btnRunTacPricingReports"
        Me.btnRunTacPricingReports.Size = New System.Drawing.Size(163, 23)
        Me.btnRunTacPricingReports.TabIndex = 5
        Me.btnRunTacPricingReports.Text = "Run DS vs. TAC Reports"
        Me.btnRunTacPricingReports.UseVisualStyleBackColor = True
        '
        'btnImportDsPartsToSql
        '
        Me.btnImportDsPartsToSql.Location = New System.Drawing.Point(14, 87)
        Me.btnImportDsPartsToSql.Name = "btnImportDsPartsToSql"
        Me.btnImportDsPartsToSql.Size = New System.Drawing.Size(132, 23)
        Me.btnImportDsPartsToSql.TabIndex = 4
        Me.btnImportDsPartsToSql.Text = "Import DS Parts to SQL"
        Me.btnImportDsPartsToSql.UseVisualStyleBackColor = True
        '
        'pbTacPricingImport
        '
        Me.pbTacPricingImport.Location = New System.Drawing.Point(382, 63)
        Me.pbTacPricingImport.Name = "pbTacPricingImport"
        Me.pbTacPricingImport.Size = New System.Drawing.Size(235, 18)
        Me.pbTacPricingImport.TabIndex = 3
        '
        'lblTacPricingStatus
        '
        Me.lblTacPricingStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTacPricingStatus.Location = New System.Drawing.Point(124, 63)
        Me.lblTacPricingStatus.Name = "lblTacPricingStatus"
        Me.lblTacPricingStatus.Size = New System.Drawing.Size(252, 18)
        Me.lblTacPricingStatus.TabIndex = 2
        '
        'btnTacPricingToolImport
        '
        Me.btnTacPricingToolImport.Location = New System.Drawing.Point(14, 58)
        Me.btnTacPricingToolImport.Name = "btnTacPricingToolImport"
        Me.btnTacPricingToolImport.Size = New System.Drawing.Size(102, 23)
        Me.btnTacPricingToolImport.TabIndex = 1
        Me.btnTacPricingToolImport.Text = "Import to SQL"
        Me.btnTacPricingToolImport.UseVisualStyleBackColor = True
        '
        'fnbTacPricingToolXls
        '
        Me.fnbTacPricingToolXls.AllowDirectEntry = False
        Me.fnbTacPricingToolXls.CheckFileExists = True
        Me.fnbTacPricingToolXls.FileName = ""
        Me.fnbTacPricingToolXls.FolderName = ""
        Me.fnbTacPricingToolXls.LabelText = "Pricing Tool Workbook:"
        Me.fnbTacPricingToolXls.Location = New System.Drawing.Point(6, 28)
        Me.fnbTacPricingToolXls.Name = "fnbTacPricingToolXls"
        Me.fnbTacPricingToolXls.OpenDialogFilter = "Excel Files (*.xls)|*.xls"
        Me.fnbTacPricingToolXls.OpenDialogTitle = "Select a File"
        Me.fnbTacPricingToolXls.Size = New System.Drawing.Size(614, 24)
        Me.fnbTacPricingToolXls.TabIndex = 0
        '
        'frmDatabaseValidation
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(646, 787)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.gpGenerateSoccRows)
        Me.Controls.Add(Me.fnbPartsDatabase)
        Me.Controls.Add(Me.grpValidations)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pbStatus)
        Me.Name = "frmDatabaseValidation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Validate Parts Database"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.grpValidations.ResumeLayout(False)
        Me.grpValidations.PerformLayout()
        Me.gpGenerateSoccRows.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents fnbInvensysDbManager As Aldenor.IO.FolderNameBrowser
End Class
