#Region "Imports Statements"

Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Imports Visio

#End Region

#Region "frmOptions Partial Class"

Partial Public Class frmOptions
	Inherits System.Windows.Forms.Form

    

#Region "Methods (1) "

#Region "Private Methods (1) "

        <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Maintainability", "CA1506:AvoidExcessiveClassCoupling")> _
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOptions))
            Me.TabControl1 = New System.Windows.Forms.TabControl()
            Me.tbpGeneral = New System.Windows.Forms.TabPage()
            Me.GroupBox6 = New System.Windows.Forms.GroupBox()
            Me.chkAutoScanPrompt = New System.Windows.Forms.CheckBox()
            Me.chkAutoScanOnSave = New System.Windows.Forms.CheckBox()
            Me.chkAutoUpdate = New System.Windows.Forms.CheckBox()
            Me.nudMruFiles = New System.Windows.Forms.NumericUpDown()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.grpGeneralIgnoreCache = New System.Windows.Forms.GroupBox()
            Me.opObeyCache = New System.Windows.Forms.RadioButton()
            Me.optIgnoreCache = New System.Windows.Forms.RadioButton()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.tbpPartsDatabase = New System.Windows.Forms.TabPage()
            Me.tabPartsDatabase = New System.Windows.Forms.TabControl()
            Me.tbpPartsDatabaseGeneral = New System.Windows.Forms.TabPage()
            Me.GroupBox5 = New System.Windows.Forms.GroupBox()
            Me.lvxDiscountMultipliers = New Aldenor.Windows.Forms.Controls.ListViewEx()
            Me.colDiscountMultipliersVendor = New System.Windows.Forms.ColumnHeader()
            Me.colDiscountMultipliersDiscountCode = New System.Windows.Forms.ColumnHeader()
            Me.colDiscountMultipliersMultiplier = New System.Windows.Forms.ColumnHeader()
            Me.txtDiscountMultiplierListViewEditField = New System.Windows.Forms.TextBox()
            Me.GroupBox3 = New System.Windows.Forms.GroupBox()
            Me.chkTestedParts = New System.Windows.Forms.CheckBox()
            Me.chkTopParts = New System.Windows.Forms.CheckBox()
            Me.fnbPartsDatabaseFile = New Aldenor.IO.FileNameBrowser()
            Me.tbpPartsDatabaseSubscribe = New System.Windows.Forms.TabPage()
            Me.Label11 = New System.Windows.Forms.Label()
            Me.btnPartsDatabaseCheckForUpdates = New System.Windows.Forms.Button()
            Me.grpPartsDatabaseSubscribeSaveAs = New System.Windows.Forms.GroupBox()
            Me.fnbPartsDatabaseSubscribeSaveFileName = New Aldenor.IO.FileNameBrowser()
            Me.optPartsDatabaseSubscribeSaveAnother = New System.Windows.Forms.RadioButton()
            Me.optPartsDatabaseSubscribeSaveCurrent = New System.Windows.Forms.RadioButton()
            Me.grpPartsDatabaseSubscribeFrom = New System.Windows.Forms.GroupBox()
            Me.optPartsDatabaseSubscribeNone = New System.Windows.Forms.RadioButton()
            Me.cbxPartsDatabaseSubscribeDatabaseName = New System.Windows.Forms.ComboBox()
            Me.optPartsDatabaseSubscribeInternet = New System.Windows.Forms.RadioButton()
            Me.fnbPartsDatabaseSubscribeLocal = New Aldenor.IO.FileNameBrowser()
            Me.optPartsDatabaseSubscribeLocal = New System.Windows.Forms.RadioButton()
            Me.btnPartsDatabaseOpenDbManager = New System.Windows.Forms.Button()
            Me.tbpPaths = New System.Windows.Forms.TabPage()
            Me.grpTemplateFiles = New System.Windows.Forms.GroupBox()
            Me.Label8 = New System.Windows.Forms.Label()
            Me.fnbValveLegend = New Aldenor.IO.FileNameBrowser()
            Me.Label6 = New System.Windows.Forms.Label()
            Me.Label3 = New System.Windows.Forms.Label()
            Me.Label7 = New System.Windows.Forms.Label()
            Me.Label5 = New System.Windows.Forms.Label()
            Me.Label4 = New System.Windows.Forms.Label()
            Me.fnbBlankDrawing = New Aldenor.IO.FileNameBrowser()
            Me.fnbDamperSchedule = New Aldenor.IO.FileNameBrowser()
            Me.fnbTableOfContents = New Aldenor.IO.FileNameBrowser()
            Me.fnbAirFlowSchedule = New Aldenor.IO.FileNameBrowser()
            Me.fnbValveSchedule = New Aldenor.IO.FileNameBrowser()
            Me.grpFolderPaths = New System.Windows.Forms.GroupBox()
            Me.Label21 = New System.Windows.Forms.Label()
            Me.fnbDbManagerPath = New Aldenor.IO.FolderNameBrowser()
            Me.Label9 = New System.Windows.Forms.Label()
            Me.Label10 = New System.Windows.Forms.Label()
            Me.fnbLibraryPath = New Aldenor.IO.FolderNameBrowser()
            Me.fnbProjectPath = New Aldenor.IO.FolderNameBrowser()
            Me.tbpPdfFiles = New System.Windows.Forms.TabPage()
            Me.GroupBox4 = New System.Windows.Forms.GroupBox()
            Me.Label20 = New System.Windows.Forms.Label()
            Me.btnPdfFindAll = New System.Windows.Forms.Button()
            Me.grpPdfLocalPaths = New System.Windows.Forms.GroupBox()
            Me.fnbPdfLocal3 = New Aldenor.IO.FolderNameBrowser()
            Me.fnbPdfLocal1 = New Aldenor.IO.FolderNameBrowser()
            Me.fnbPdfLocal2 = New Aldenor.IO.FolderNameBrowser()
            Me.fnbPdfLocal4 = New Aldenor.IO.FolderNameBrowser()
            Me.tbpUserDatabase = New System.Windows.Forms.TabPage()
            Me.tabUserDatabase = New System.Windows.Forms.TabControl()
            Me.tbpUserDbGeneral = New System.Windows.Forms.TabPage()
            Me.fnbUserDatabase = New Aldenor.IO.FileNameBrowser()
            Me.Label13 = New System.Windows.Forms.Label()
            Me.tbpUserDbSoftwareFiles = New System.Windows.Forms.TabPage()
            Me.Label14 = New System.Windows.Forms.Label()
            Me.GroupBox2 = New System.Windows.Forms.GroupBox()
            Me.txtSoftwareFileDescriptionToAdd = New System.Windows.Forms.TextBox()
            Me.Label18 = New System.Windows.Forms.Label()
            Me.btnSoftwareFilesAdd = New System.Windows.Forms.Button()
            Me.txtSoftwareFileToAdd = New System.Windows.Forms.TextBox()
            Me.Label17 = New System.Windows.Forms.Label()
            Me.btnSoftwareFilesRemove = New System.Windows.Forms.Button()
            Me.lvSoftwareFiles = New System.Windows.Forms.ListView()
            Me.colSoftwareFilesFile = New System.Windows.Forms.ColumnHeader()
            Me.colSoftwareFilesDescription = New System.Windows.Forms.ColumnHeader()
            Me.tbpUserDbTrades = New System.Windows.Forms.TabPage()
            Me.Label16 = New System.Windows.Forms.Label()
            Me.GroupBox1 = New System.Windows.Forms.GroupBox()
            Me.btnTradeAdd = New System.Windows.Forms.Button()
            Me.txtTradeToAdd = New System.Windows.Forms.TextBox()
            Me.Label15 = New System.Windows.Forms.Label()
            Me.btnTradeRemove = New System.Windows.Forms.Button()
            Me.lvTrades = New System.Windows.Forms.ListView()
            Me.colTradesTrade = New System.Windows.Forms.ColumnHeader()
            Me.tbpUserDbSoftwareTags = New System.Windows.Forms.TabPage()
            Me.btnSoftwareTagEdit = New System.Windows.Forms.Button()
            Me.btnSoftwareTagAdd = New System.Windows.Forms.Button()
            Me.Label19 = New System.Windows.Forms.Label()
            Me.btnSoftwareTagRemove = New System.Windows.Forms.Button()
            Me.lvSoftwareTags = New System.Windows.Forms.ListView()
            Me.colSoftwareTagsPtType = New System.Windows.Forms.ColumnHeader()
            Me.colSoftwareTagsPointName = New System.Windows.Forms.ColumnHeader()
            Me.colSoftwareTagsDescription = New System.Windows.Forms.ColumnHeader()
            Me.colSoftwareTagsUnitsEnglish = New System.Windows.Forms.ColumnHeader()
            Me.colSoftwareTagsUnitsMetric = New System.Windows.Forms.ColumnHeader()
            Me.btnOK = New System.Windows.Forms.Button()
            Me.TabControl1.SuspendLayout()
            Me.tbpGeneral.SuspendLayout()
            Me.GroupBox6.SuspendLayout()
            CType(Me.nudMruFiles, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.grpGeneralIgnoreCache.SuspendLayout()
            Me.tbpPartsDatabase.SuspendLayout()
            Me.tabPartsDatabase.SuspendLayout()
            Me.tbpPartsDatabaseGeneral.SuspendLayout()
            Me.GroupBox5.SuspendLayout()
            Me.GroupBox3.SuspendLayout()
            Me.tbpPartsDatabaseSubscribe.SuspendLayout()
            Me.grpPartsDatabaseSubscribeSaveAs.SuspendLayout()
            Me.grpPartsDatabaseSubscribeFrom.SuspendLayout()
            Me.tbpPaths.SuspendLayout()
            Me.grpTemplateFiles.SuspendLayout()
            Me.grpFolderPaths.SuspendLayout()
            Me.tbpPdfFiles.SuspendLayout()
            Me.GroupBox4.SuspendLayout()
            Me.grpPdfLocalPaths.SuspendLayout()
            Me.tbpUserDatabase.SuspendLayout()
            Me.tabUserDatabase.SuspendLayout()
            Me.tbpUserDbGeneral.SuspendLayout()
            Me.tbpUserDbSoftwareFiles.SuspendLayout()
            Me.GroupBox2.SuspendLayout()
            Me.tbpUserDbTrades.SuspendLayout()
            Me.GroupBox1.SuspendLayout()
            Me.tbpUserDbSoftwareTags.SuspendLayout()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.TabControl1.Controls.Add(Me.tbpGeneral)
            Me.TabControl1.Controls.Add(Me.tbpPartsDatabase)
            Me.TabControl1.Controls.Add(Me.tbpPaths)
            Me.TabControl1.Controls.Add(Me.tbpPdfFiles)
            Me.TabControl1.Controls.Add(Me.tbpUserDatabase)
            Me.TabControl1.Location = New System.Drawing.Point(8, 8)
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.SelectedIndex = 0
            Me.TabControl1.Size = New System.Drawing.Size(630, 312)
            Me.TabControl1.TabIndex = 0
            '
            'tbpGeneral
            '
            Me.tbpGeneral.Controls.Add(Me.GroupBox6)
            Me.tbpGeneral.Controls.Add(Me.chkAutoUpdate)
            Me.tbpGeneral.Controls.Add(Me.nudMruFiles)
            Me.tbpGeneral.Controls.Add(Me.Label2)
            Me.tbpGeneral.Controls.Add(Me.grpGeneralIgnoreCache)
            Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
            Me.tbpGeneral.Name = "tbpGeneral"
            Me.tbpGeneral.Size = New System.Drawing.Size(622, 286)
            Me.tbpGeneral.TabIndex = 0
            Me.tbpGeneral.Text = "General"
            '
            'GroupBox6
            '
            Me.GroupBox6.Controls.Add(Me.chkAutoScanPrompt)
            Me.GroupBox6.Controls.Add(Me.chkAutoScanOnSave)
            Me.GroupBox6.Location = New System.Drawing.Point(416, 184)
            Me.GroupBox6.Name = "GroupBox6"
            Me.GroupBox6.Size = New System.Drawing.Size(192, 88)
            Me.GroupBox6.TabIndex = 4
            Me.GroupBox6.TabStop = False
            Me.GroupBox6.Text = "Auto Scan Visio Drawings"
            '
            'chkAutoScanPrompt
            '
            Me.chkAutoScanPrompt.Location = New System.Drawing.Point(16, 48)
            Me.chkAutoScanPrompt.Name = "chkAutoScanPrompt"
            Me.chkAutoScanPrompt.Size = New System.Drawing.Size(168, 24)
            Me.chkAutoScanPrompt.TabIndex = 1
            Me.chkAutoScanPrompt.Text = "Prompt Before Scanning"
            '
            'chkAutoScanOnSave
            '
            Me.chkAutoScanOnSave.Location = New System.Drawing.Point(16, 24)
            Me.chkAutoScanOnSave.Name = "chkAutoScanOnSave"
            Me.chkAutoScanOnSave.Size = New System.Drawing.Size(168, 24)
            Me.chkAutoScanOnSave.TabIndex = 0
            Me.chkAutoScanOnSave.Text = "Scan When Saving Visio File"
            '
            'chkAutoUpdate
            '
            Me.chkAutoUpdate.Location = New System.Drawing.Point(16, 192)
            Me.chkAutoUpdate.Name = "chkAutoUpdate"
            Me.chkAutoUpdate.Size = New System.Drawing.Size(400, 24)
            Me.chkAutoUpdate.TabIndex = 3
            Me.chkAutoUpdate.Text = "Automatically check the Internet for newer versions of Designer Suite 2005"
            '
            'nudMruFiles
            '
            Me.nudMruFiles.Location = New System.Drawing.Point(204, 234)
            Me.nudMruFiles.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
            Me.nudMruFiles.Name = "nudMruFiles"
            Me.nudMruFiles.Size = New System.Drawing.Size(48, 20)
            Me.nudMruFiles.TabIndex = 2
            '
            'Label2
            '
            Me.Label2.Location = New System.Drawing.Point(16, 232)
            Me.Label2.Name = "Label2"
            Me.Label2.Size = New System.Drawing.Size(200, 23)
            Me.Label2.TabIndex = 1
            Me.Label2.Text = "Number of Recent Files on File menu:"
            Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'grpGeneralIgnoreCache
            '
            Me.grpGeneralIgnoreCache.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpGeneralIgnoreCache.Controls.Add(Me.opObeyCache)
            Me.grpGeneralIgnoreCache.Controls.Add(Me.optIgnoreCache)
            Me.grpGeneralIgnoreCache.Controls.Add(Me.Label1)
            Me.grpGeneralIgnoreCache.Location = New System.Drawing.Point(8, 16)
            Me.grpGeneralIgnoreCache.Name = "grpGeneralIgnoreCache"
            Me.grpGeneralIgnoreCache.Size = New System.Drawing.Size(606, 160)
            Me.grpGeneralIgnoreCache.TabIndex = 0
            Me.grpGeneralIgnoreCache.TabStop = False
            Me.grpGeneralIgnoreCache.Text = "Reset Visio Stencil Path on Exit"
            '
            'opObeyCache
            '
            Me.opObeyCache.Checked = True
            Me.opObeyCache.Location = New System.Drawing.Point(16, 104)
            Me.opObeyCache.Name = "opObeyCache"
            Me.opObeyCache.Size = New System.Drawing.Size(504, 24)
            Me.opObeyCache.TabIndex = 3
            Me.opObeyCache.TabStop = True
            Me.opObeyCache.Text = "Other Applications are using Visio.  Restore its Stencil Path when Designer Suite " & _
                "2005 exits."
            '
            'optIgnoreCache
            '
            Me.optIgnoreCache.Location = New System.Drawing.Point(16, 128)
            Me.optIgnoreCache.Name = "optIgnoreCache"
            Me.optIgnoreCache.Size = New System.Drawing.Size(488, 24)
            Me.optIgnoreCache.TabIndex = 2
            Me.optIgnoreCache.Text = "Designer Suite 2005 is the only application using Visio.  Don't worry about its S" & _
                "tencil Path."
            '
            'Label1
            '
            Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label1.Location = New System.Drawing.Point(16, 24)
            Me.Label1.Name = "Label1"
            Me.Label1.Size = New System.Drawing.Size(574, 72)
            Me.Label1.TabIndex = 1
            Me.Label1.Text = "Designer Suite 2005 automatically adds its stencil path to Visio's stencil path l" & _
                "ist when Visio is launched.  If other applications are working with Visio, it is" & _
                " likely that Visio's path list must be restored before using those applications," & _
                " otherwise they will look for their stencils in the Deisgner Suite stencil folder" & _
                ".  This update can take 20-30 seconds when Designer Suite 2005 exits.  If you ar" & _
                "e not using other Visio-based programs (such as WorkPlace Tech or Designer Suite" & _
                " 2002), then Designer Suite 2005 does not need to bother with this update."
            Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'tbpPartsDatabase
            '
            Me.tbpPartsDatabase.Controls.Add(Me.tabPartsDatabase)
            Me.tbpPartsDatabase.Location = New System.Drawing.Point(4, 22)
            Me.tbpPartsDatabase.Name = "tbpPartsDatabase"
            Me.tbpPartsDatabase.Size = New System.Drawing.Size(622, 286)
            Me.tbpPartsDatabase.TabIndex = 5
            Me.tbpPartsDatabase.Text = "Parts Database"
            '
            'tabPartsDatabase
            '
            Me.tabPartsDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.tabPartsDatabase.Controls.Add(Me.tbpPartsDatabaseGeneral)
            Me.tabPartsDatabase.Controls.Add(Me.tbpPartsDatabaseSubscribe)
            Me.tabPartsDatabase.Location = New System.Drawing.Point(8, 8)
            Me.tabPartsDatabase.Name = "tabPartsDatabase"
            Me.tabPartsDatabase.SelectedIndex = 0
            Me.tabPartsDatabase.Size = New System.Drawing.Size(608, 272)
            Me.tabPartsDatabase.TabIndex = 2
            '
            'tbpPartsDatabaseGeneral
            '
            Me.tbpPartsDatabaseGeneral.Controls.Add(Me.GroupBox5)
            Me.tbpPartsDatabaseGeneral.Controls.Add(Me.txtDiscountMultiplierListViewEditField)
            Me.tbpPartsDatabaseGeneral.Controls.Add(Me.GroupBox3)
            Me.tbpPartsDatabaseGeneral.Controls.Add(Me.fnbPartsDatabaseFile)
            Me.tbpPartsDatabaseGeneral.Location = New System.Drawing.Point(4, 22)
            Me.tbpPartsDatabaseGeneral.Name = "tbpPartsDatabaseGeneral"
            Me.tbpPartsDatabaseGeneral.Size = New System.Drawing.Size(600, 246)
            Me.tbpPartsDatabaseGeneral.TabIndex = 1
            Me.tbpPartsDatabaseGeneral.Text = "Parts Database File"
            '
            'GroupBox5
            '
            Me.GroupBox5.Controls.Add(Me.lvxDiscountMultipliers)
            Me.GroupBox5.Location = New System.Drawing.Point(8, 56)
            Me.GroupBox5.Name = "GroupBox5"
            Me.GroupBox5.Size = New System.Drawing.Size(304, 160)
            Me.GroupBox5.TabIndex = 10
            Me.GroupBox5.TabStop = False
            Me.GroupBox5.Text = "Discount Multipliers"
            '
            'lvxDiscountMultipliers
            '
            Me.lvxDiscountMultipliers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDiscountMultipliersVendor, Me.colDiscountMultipliersDiscountCode, Me.colDiscountMultipliersMultiplier})
            Me.lvxDiscountMultipliers.DoubleClickActivation = False
            Me.lvxDiscountMultipliers.FullRowSelect = True
            Me.lvxDiscountMultipliers.GridLines = True
            Me.lvxDiscountMultipliers.Location = New System.Drawing.Point(8, 24)
            Me.lvxDiscountMultipliers.Name = "lvxDiscountMultipliers"
            Me.lvxDiscountMultipliers.Size = New System.Drawing.Size(288, 128)
            Me.lvxDiscountMultipliers.TabIndex = 2
            Me.lvxDiscountMultipliers.View = System.Windows.Forms.View.Details
            '
            'colDiscountMultipliersVendor
            '
            Me.colDiscountMultipliersVendor.Text = "Vendor ID"
            Me.colDiscountMultipliersVendor.Width = 80
            '
            'colDiscountMultipliersDiscountCode
            '
            Me.colDiscountMultipliersDiscountCode.Text = "Discount Code"
            Me.colDiscountMultipliersDiscountCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            Me.colDiscountMultipliersDiscountCode.Width = 110
            '
            'colDiscountMultipliersMultiplier
            '
            Me.colDiscountMultipliersMultiplier.Text = "Multiplier"
            Me.colDiscountMultipliersMultiplier.Width = 80
            '
            'txtDiscountMultiplierListViewEditField
            '
            Me.txtDiscountMultiplierListViewEditField.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.txtDiscountMultiplierListViewEditField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtDiscountMultiplierListViewEditField.Location = New System.Drawing.Point(56, 224)
            Me.txtDiscountMultiplierListViewEditField.Multiline = True
            Me.txtDiscountMultiplierListViewEditField.Name = "txtDiscountMultiplierListViewEditField"
            Me.txtDiscountMultiplierListViewEditField.Size = New System.Drawing.Size(80, 16)
            Me.txtDiscountMultiplierListViewEditField.TabIndex = 9
            Me.txtDiscountMultiplierListViewEditField.Text = ""
            Me.txtDiscountMultiplierListViewEditField.Visible = False
            '
            'GroupBox3
            '
            Me.GroupBox3.Controls.Add(Me.chkTestedParts)
            Me.GroupBox3.Controls.Add(Me.chkTopParts)
            Me.GroupBox3.Location = New System.Drawing.Point(320, 56)
            Me.GroupBox3.Name = "GroupBox3"
            Me.GroupBox3.Size = New System.Drawing.Size(176, 80)
            Me.GroupBox3.TabIndex = 1
            Me.GroupBox3.TabStop = False
            Me.GroupBox3.Text = "Defaults for Searching Parts"
            '
            'chkTestedParts
            '
            Me.chkTestedParts.Location = New System.Drawing.Point(16, 48)
            Me.chkTestedParts.Name = "chkTestedParts"
            Me.chkTestedParts.Size = New System.Drawing.Size(152, 24)
            Me.chkTestedParts.TabIndex = 1
            Me.chkTestedParts.Text = "Show Only Tested Parts"
            '
            'chkTopParts
            '
            Me.chkTopParts.Location = New System.Drawing.Point(16, 24)
            Me.chkTopParts.Name = "chkTopParts"
            Me.chkTopParts.Size = New System.Drawing.Size(152, 24)
            Me.chkTopParts.TabIndex = 0
            Me.chkTopParts.Text = "Show Only Top Parts"
            '
            'fnbPartsDatabaseFile
            '
            Me.fnbPartsDatabaseFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPartsDatabaseFile.CheckFileExists = True
            Me.fnbPartsDatabaseFile.FileName = ""
            Me.fnbPartsDatabaseFile.FolderName = ""
            Me.fnbPartsDatabaseFile.LabelText = "Parts Database:"
            Me.fnbPartsDatabaseFile.Location = New System.Drawing.Point(8, 16)
            Me.fnbPartsDatabaseFile.Name = "fnbPartsDatabaseFile"
            Me.fnbPartsDatabaseFile.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
            Me.fnbPartsDatabaseFile.OpenDialogTitle = "Select a File"
            Me.fnbPartsDatabaseFile.Size = New System.Drawing.Size(584, 24)
            Me.fnbPartsDatabaseFile.TabIndex = 0
            '
            'tbpPartsDatabaseSubscribe
            '
            Me.tbpPartsDatabaseSubscribe.Controls.Add(Me.Label11)
            Me.tbpPartsDatabaseSubscribe.Controls.Add(Me.btnPartsDatabaseCheckForUpdates)
            Me.tbpPartsDatabaseSubscribe.Controls.Add(Me.grpPartsDatabaseSubscribeSaveAs)
            Me.tbpPartsDatabaseSubscribe.Controls.Add(Me.grpPartsDatabaseSubscribeFrom)
            Me.tbpPartsDatabaseSubscribe.Controls.Add(Me.btnPartsDatabaseOpenDbManager)
            Me.tbpPartsDatabaseSubscribe.Location = New System.Drawing.Point(4, 22)
            Me.tbpPartsDatabaseSubscribe.Name = "tbpPartsDatabaseSubscribe"
            Me.tbpPartsDatabaseSubscribe.Size = New System.Drawing.Size(600, 246)
            Me.tbpPartsDatabaseSubscribe.TabIndex = 0
            Me.tbpPartsDatabaseSubscribe.Text = "Subscribe to Updates"
            '
            'Label11
            '
            Me.Label11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label11.Location = New System.Drawing.Point(16, 208)
            Me.Label11.Name = "Label11"
            Me.Label11.Size = New System.Drawing.Size(568, 32)
            Me.Label11.TabIndex = 19
            Me.Label11.Text = "If you have updated Discount Mutlipliers or custom parts, you may need to use the" & _
                " Database Manager to reapply these updates after downloading new versions of the" & _
                " database."
            Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'btnPartsDatabaseCheckForUpdates
            '
            Me.btnPartsDatabaseCheckForUpdates.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
            Me.btnPartsDatabaseCheckForUpdates.Location = New System.Drawing.Point(136, 174)
            Me.btnPartsDatabaseCheckForUpdates.Name = "btnPartsDatabaseCheckForUpdates"
            Me.btnPartsDatabaseCheckForUpdates.Size = New System.Drawing.Size(152, 23)
            Me.btnPartsDatabaseCheckForUpdates.TabIndex = 18
            Me.btnPartsDatabaseCheckForUpdates.Text = "Check for Updates Now..."
            '
            'grpPartsDatabaseSubscribeSaveAs
            '
            Me.grpPartsDatabaseSubscribeSaveAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpPartsDatabaseSubscribeSaveAs.Controls.Add(Me.fnbPartsDatabaseSubscribeSaveFileName)
            Me.grpPartsDatabaseSubscribeSaveAs.Controls.Add(Me.optPartsDatabaseSubscribeSaveAnother)
            Me.grpPartsDatabaseSubscribeSaveAs.Controls.Add(Me.optPartsDatabaseSubscribeSaveCurrent)
            Me.grpPartsDatabaseSubscribeSaveAs.Location = New System.Drawing.Point(8, 112)
            Me.grpPartsDatabaseSubscribeSaveAs.Name = "grpPartsDatabaseSubscribeSaveAs"
            Me.grpPartsDatabaseSubscribeSaveAs.Size = New System.Drawing.Size(584, 48)
            Me.grpPartsDatabaseSubscribeSaveAs.TabIndex = 15
            Me.grpPartsDatabaseSubscribeSaveAs.TabStop = False
            Me.grpPartsDatabaseSubscribeSaveAs.Text = "Save the Resulting Database as:"
            '
            'fnbPartsDatabaseSubscribeSaveFileName
            '
            Me.fnbPartsDatabaseSubscribeSaveFileName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPartsDatabaseSubscribeSaveFileName.CheckFileExists = True
            Me.fnbPartsDatabaseSubscribeSaveFileName.FileName = ""
            Me.fnbPartsDatabaseSubscribeSaveFileName.FolderName = ""
            Me.fnbPartsDatabaseSubscribeSaveFileName.LabelText = ""
            Me.fnbPartsDatabaseSubscribeSaveFileName.Location = New System.Drawing.Point(240, 20)
            Me.fnbPartsDatabaseSubscribeSaveFileName.Name = "fnbPartsDatabaseSubscribeSaveFileName"
            Me.fnbPartsDatabaseSubscribeSaveFileName.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
            Me.fnbPartsDatabaseSubscribeSaveFileName.OpenDialogTitle = "Select a Database File"
            Me.fnbPartsDatabaseSubscribeSaveFileName.Size = New System.Drawing.Size(336, 24)
            Me.fnbPartsDatabaseSubscribeSaveFileName.TabIndex = 3
            '
            'optPartsDatabaseSubscribeSaveAnother
            '
            Me.optPartsDatabaseSubscribeSaveAnother.Location = New System.Drawing.Point(128, 24)
            Me.optPartsDatabaseSubscribeSaveAnother.Name = "optPartsDatabaseSubscribeSaveAnother"
            Me.optPartsDatabaseSubscribeSaveAnother.Size = New System.Drawing.Size(120, 16)
            Me.optPartsDatabaseSubscribeSaveAnother.TabIndex = 2
            Me.optPartsDatabaseSubscribeSaveAnother.Text = "Another Database:"
            '
            'optPartsDatabaseSubscribeSaveCurrent
            '
            Me.optPartsDatabaseSubscribeSaveCurrent.Checked = True
            Me.optPartsDatabaseSubscribeSaveCurrent.Location = New System.Drawing.Point(8, 24)
            Me.optPartsDatabaseSubscribeSaveCurrent.Name = "optPartsDatabaseSubscribeSaveCurrent"
            Me.optPartsDatabaseSubscribeSaveCurrent.Size = New System.Drawing.Size(120, 16)
            Me.optPartsDatabaseSubscribeSaveCurrent.TabIndex = 1
            Me.optPartsDatabaseSubscribeSaveCurrent.TabStop = True
            Me.optPartsDatabaseSubscribeSaveCurrent.Text = "Current Database"
            '
            'grpPartsDatabaseSubscribeFrom
            '
            Me.grpPartsDatabaseSubscribeFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpPartsDatabaseSubscribeFrom.Controls.Add(Me.optPartsDatabaseSubscribeNone)
            Me.grpPartsDatabaseSubscribeFrom.Controls.Add(Me.cbxPartsDatabaseSubscribeDatabaseName)
            Me.grpPartsDatabaseSubscribeFrom.Controls.Add(Me.optPartsDatabaseSubscribeInternet)
            Me.grpPartsDatabaseSubscribeFrom.Controls.Add(Me.fnbPartsDatabaseSubscribeLocal)
            Me.grpPartsDatabaseSubscribeFrom.Controls.Add(Me.optPartsDatabaseSubscribeLocal)
            Me.grpPartsDatabaseSubscribeFrom.Location = New System.Drawing.Point(8, 8)
            Me.grpPartsDatabaseSubscribeFrom.Name = "grpPartsDatabaseSubscribeFrom"
            Me.grpPartsDatabaseSubscribeFrom.Size = New System.Drawing.Size(584, 96)
            Me.grpPartsDatabaseSubscribeFrom.TabIndex = 14
            Me.grpPartsDatabaseSubscribeFrom.TabStop = False
            Me.grpPartsDatabaseSubscribeFrom.Text = "Subscribe to Parts Database from:"
            '
            'optPartsDatabaseSubscribeNone
            '
            Me.optPartsDatabaseSubscribeNone.Checked = True
            Me.optPartsDatabaseSubscribeNone.Location = New System.Drawing.Point(8, 24)
            Me.optPartsDatabaseSubscribeNone.Name = "optPartsDatabaseSubscribeNone"
            Me.optPartsDatabaseSubscribeNone.Size = New System.Drawing.Size(320, 16)
            Me.optPartsDatabaseSubscribeNone.TabIndex = 13
            Me.optPartsDatabaseSubscribeNone.TabStop = True
            Me.optPartsDatabaseSubscribeNone.Text = "Do not Subscribe to Parts Database Updates"
            '
            'cbxPartsDatabaseSubscribeDatabaseName
            '
            Me.cbxPartsDatabaseSubscribeDatabaseName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.cbxPartsDatabaseSubscribeDatabaseName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.cbxPartsDatabaseSubscribeDatabaseName.Items.AddRange(New Object() {"Ixvoto Parts Database"})
            Me.cbxPartsDatabaseSubscribeDatabaseName.Location = New System.Drawing.Point(240, 70)
            Me.cbxPartsDatabaseSubscribeDatabaseName.Name = "cbxPartsDatabaseSubscribeDatabaseName"
            Me.cbxPartsDatabaseSubscribeDatabaseName.Size = New System.Drawing.Size(336, 20)
            Me.cbxPartsDatabaseSubscribeDatabaseName.TabIndex = 12
            '
            'optPartsDatabaseSubscribeInternet
            '
            Me.optPartsDatabaseSubscribeInternet.Location = New System.Drawing.Point(8, 72)
            Me.optPartsDatabaseSubscribeInternet.Name = "optPartsDatabaseSubscribeInternet"
            Me.optPartsDatabaseSubscribeInternet.Size = New System.Drawing.Size(284, 16)
            Me.optPartsDatabaseSubscribeInternet.TabIndex = 9
            Me.optPartsDatabaseSubscribeInternet.Text = "Subscribe to a Database over the Internet:"
            '
            'fnbPartsDatabaseSubscribeLocal
            '
            Me.fnbPartsDatabaseSubscribeLocal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPartsDatabaseSubscribeLocal.CheckFileExists = True
            Me.fnbPartsDatabaseSubscribeLocal.FileName = ""
            Me.fnbPartsDatabaseSubscribeLocal.FolderName = ""
            Me.fnbPartsDatabaseSubscribeLocal.LabelText = ""
            Me.fnbPartsDatabaseSubscribeLocal.Location = New System.Drawing.Point(232, 40)
            Me.fnbPartsDatabaseSubscribeLocal.Name = "fnbPartsDatabaseSubscribeLocal"
            Me.fnbPartsDatabaseSubscribeLocal.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
            Me.fnbPartsDatabaseSubscribeLocal.OpenDialogTitle = "Select a File"
            Me.fnbPartsDatabaseSubscribeLocal.Size = New System.Drawing.Size(344, 24)
            Me.fnbPartsDatabaseSubscribeLocal.TabIndex = 8
            '
            'optPartsDatabaseSubscribeLocal
            '
            Me.optPartsDatabaseSubscribeLocal.Location = New System.Drawing.Point(8, 48)
            Me.optPartsDatabaseSubscribeLocal.Name = "optPartsDatabaseSubscribeLocal"
            Me.optPartsDatabaseSubscribeLocal.Size = New System.Drawing.Size(232, 16)
            Me.optPartsDatabaseSubscribeLocal.TabIndex = 7
            Me.optPartsDatabaseSubscribeLocal.Text = "Subscribe to a File on my Local Network:"
            '
            'btnPartsDatabaseOpenDbManager
            '
            Me.btnPartsDatabaseOpenDbManager.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
            Me.btnPartsDatabaseOpenDbManager.Location = New System.Drawing.Point(336, 174)
            Me.btnPartsDatabaseOpenDbManager.Name = "btnPartsDatabaseOpenDbManager"
            Me.btnPartsDatabaseOpenDbManager.Size = New System.Drawing.Size(152, 23)
            Me.btnPartsDatabaseOpenDbManager.TabIndex = 17
            Me.btnPartsDatabaseOpenDbManager.Text = "Open Database Manager..."
            '
            'tbpPaths
            '
            Me.tbpPaths.Controls.Add(Me.grpTemplateFiles)
            Me.tbpPaths.Controls.Add(Me.grpFolderPaths)
            Me.tbpPaths.Location = New System.Drawing.Point(4, 22)
            Me.tbpPaths.Name = "tbpPaths"
            Me.tbpPaths.Size = New System.Drawing.Size(622, 286)
            Me.tbpPaths.TabIndex = 1
            Me.tbpPaths.Text = "Paths and Template Files"
            '
            'grpTemplateFiles
            '
            Me.grpTemplateFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpTemplateFiles.Controls.Add(Me.Label8)
            Me.grpTemplateFiles.Controls.Add(Me.fnbValveLegend)
            Me.grpTemplateFiles.Controls.Add(Me.Label6)
            Me.grpTemplateFiles.Controls.Add(Me.Label3)
            Me.grpTemplateFiles.Controls.Add(Me.Label7)
            Me.grpTemplateFiles.Controls.Add(Me.Label5)
            Me.grpTemplateFiles.Controls.Add(Me.Label4)
            Me.grpTemplateFiles.Controls.Add(Me.fnbBlankDrawing)
            Me.grpTemplateFiles.Controls.Add(Me.fnbDamperSchedule)
            Me.grpTemplateFiles.Controls.Add(Me.fnbTableOfContents)
            Me.grpTemplateFiles.Controls.Add(Me.fnbAirFlowSchedule)
            Me.grpTemplateFiles.Controls.Add(Me.fnbValveSchedule)
            Me.grpTemplateFiles.Location = New System.Drawing.Point(8, 112)
            Me.grpTemplateFiles.Name = "grpTemplateFiles"
            Me.grpTemplateFiles.Size = New System.Drawing.Size(606, 168)
            Me.grpTemplateFiles.TabIndex = 27
            Me.grpTemplateFiles.TabStop = False
            Me.grpTemplateFiles.Text = "Template Files"
            '
            'Label8
            '
            Me.Label8.Location = New System.Drawing.Point(16, 136)
            Me.Label8.Name = "Label8"
            Me.Label8.TabIndex = 23
            Me.Label8.Text = "Valve Legend:"
            Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'fnbValveLegend
            '
            Me.fnbValveLegend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbValveLegend.CheckFileExists = True
            Me.fnbValveLegend.FileName = ""
            Me.fnbValveLegend.FolderName = ""
            Me.fnbValveLegend.LabelText = ""
            Me.fnbValveLegend.Location = New System.Drawing.Point(112, 136)
            Me.fnbValveLegend.Name = "fnbValveLegend"
            Me.fnbValveLegend.OpenDialogFilter = "All Files (*.vsd)|*.vsd"
            Me.fnbValveLegend.OpenDialogTitle = "Select a File"
            Me.fnbValveLegend.Size = New System.Drawing.Size(486, 24)
            Me.fnbValveLegend.TabIndex = 22
            '
            'Label6
            '
            Me.Label6.Location = New System.Drawing.Point(16, 88)
            Me.Label6.Name = "Label6"
            Me.Label6.TabIndex = 19
            Me.Label6.Text = "Air Flow Schedule:"
            Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label3
            '
            Me.Label3.Location = New System.Drawing.Point(12, 16)
            Me.Label3.Name = "Label3"
            Me.Label3.Size = New System.Drawing.Size(104, 23)
            Me.Label3.TabIndex = 14
            Me.Label3.Text = "Blank Drawing:"
            Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label7
            '
            Me.Label7.Location = New System.Drawing.Point(16, 112)
            Me.Label7.Name = "Label7"
            Me.Label7.TabIndex = 21
            Me.Label7.Text = "Damper Schedule:"
            Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label5
            '
            Me.Label5.Location = New System.Drawing.Point(16, 64)
            Me.Label5.Name = "Label5"
            Me.Label5.TabIndex = 17
            Me.Label5.Text = "Valve Schedule:"
            Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label4
            '
            Me.Label4.Location = New System.Drawing.Point(12, 40)
            Me.Label4.Name = "Label4"
            Me.Label4.Size = New System.Drawing.Size(104, 23)
            Me.Label4.TabIndex = 15
            Me.Label4.Text = "Table of Contents:"
            Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'fnbBlankDrawing
            '
            Me.fnbBlankDrawing.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbBlankDrawing.CheckFileExists = True
            Me.fnbBlankDrawing.FileName = ""
            Me.fnbBlankDrawing.FolderName = ""
            Me.fnbBlankDrawing.LabelText = ""
            Me.fnbBlankDrawing.Location = New System.Drawing.Point(112, 16)
            Me.fnbBlankDrawing.Name = "fnbBlankDrawing"
            Me.fnbBlankDrawing.OpenDialogFilter = "All Files (*.vsd)|*.vsd"
            Me.fnbBlankDrawing.OpenDialogTitle = "Select a File"
            Me.fnbBlankDrawing.Size = New System.Drawing.Size(486, 24)
            Me.fnbBlankDrawing.TabIndex = 12
            '
            'fnbDamperSchedule
            '
            Me.fnbDamperSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbDamperSchedule.CheckFileExists = True
            Me.fnbDamperSchedule.FileName = ""
            Me.fnbDamperSchedule.FolderName = ""
            Me.fnbDamperSchedule.LabelText = ""
            Me.fnbDamperSchedule.Location = New System.Drawing.Point(112, 112)
            Me.fnbDamperSchedule.Name = "fnbDamperSchedule"
            Me.fnbDamperSchedule.OpenDialogFilter = "All Files (*.xls)|*.xls"
            Me.fnbDamperSchedule.OpenDialogTitle = "Select a File"
            Me.fnbDamperSchedule.Size = New System.Drawing.Size(486, 24)
            Me.fnbDamperSchedule.TabIndex = 20
            '
            'fnbTableOfContents
            '
            Me.fnbTableOfContents.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbTableOfContents.CheckFileExists = True
            Me.fnbTableOfContents.FileName = ""
            Me.fnbTableOfContents.FolderName = ""
            Me.fnbTableOfContents.LabelText = ""
            Me.fnbTableOfContents.Location = New System.Drawing.Point(112, 40)
            Me.fnbTableOfContents.Name = "fnbTableOfContents"
            Me.fnbTableOfContents.OpenDialogFilter = "All Files (*.vsd)|*.vsd"
            Me.fnbTableOfContents.OpenDialogTitle = "Select a File"
            Me.fnbTableOfContents.Size = New System.Drawing.Size(486, 24)
            Me.fnbTableOfContents.TabIndex = 13
            '
            'fnbAirFlowSchedule
            '
            Me.fnbAirFlowSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbAirFlowSchedule.CheckFileExists = True
            Me.fnbAirFlowSchedule.FileName = ""
            Me.fnbAirFlowSchedule.FolderName = ""
            Me.fnbAirFlowSchedule.LabelText = ""
            Me.fnbAirFlowSchedule.Location = New System.Drawing.Point(112, 88)
            Me.fnbAirFlowSchedule.Name = "fnbAirFlowSchedule"
            Me.fnbAirFlowSchedule.OpenDialogFilter = "All Files (*.xls)|*.xls"
            Me.fnbAirFlowSchedule.OpenDialogTitle = "Select a File"
            Me.fnbAirFlowSchedule.Size = New System.Drawing.Size(486, 24)
            Me.fnbAirFlowSchedule.TabIndex = 18
            '
            'fnbValveSchedule
            '
            Me.fnbValveSchedule.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbValveSchedule.CheckFileExists = True
            Me.fnbValveSchedule.FileName = ""
            Me.fnbValveSchedule.FolderName = ""
            Me.fnbValveSchedule.LabelText = ""
            Me.fnbValveSchedule.Location = New System.Drawing.Point(112, 64)
            Me.fnbValveSchedule.Name = "fnbValveSchedule"
            Me.fnbValveSchedule.OpenDialogFilter = "All Files (*.xls)|*.xls"
            Me.fnbValveSchedule.OpenDialogTitle = "Select a File"
            Me.fnbValveSchedule.Size = New System.Drawing.Size(486, 24)
            Me.fnbValveSchedule.TabIndex = 16
            '
            'grpFolderPaths
            '
            Me.grpFolderPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpFolderPaths.Controls.Add(Me.Label21)
            Me.grpFolderPaths.Controls.Add(Me.fnbDbManagerPath)
            Me.grpFolderPaths.Controls.Add(Me.Label9)
            Me.grpFolderPaths.Controls.Add(Me.Label10)
            Me.grpFolderPaths.Controls.Add(Me.fnbLibraryPath)
            Me.grpFolderPaths.Controls.Add(Me.fnbProjectPath)
            Me.grpFolderPaths.Location = New System.Drawing.Point(8, 8)
            Me.grpFolderPaths.Name = "grpFolderPaths"
            Me.grpFolderPaths.Size = New System.Drawing.Size(606, 96)
            Me.grpFolderPaths.TabIndex = 26
            Me.grpFolderPaths.TabStop = False
            Me.grpFolderPaths.Text = "Folder Paths"
            '
            'Label21
            '
            Me.Label21.Location = New System.Drawing.Point(8, 64)
            Me.Label21.Name = "Label21"
            Me.Label21.Size = New System.Drawing.Size(104, 23)
            Me.Label21.TabIndex = 27
            Me.Label21.Text = "DB Manager Path:"
            Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'fnbDbManagerPath
            '
            Me.fnbDbManagerPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbDbManagerPath.DefaultRootFolderName = ""
            Me.fnbDbManagerPath.FolderName = ""
            Me.fnbDbManagerPath.LabelText = ""
            Me.fnbDbManagerPath.Location = New System.Drawing.Point(112, 64)
            Me.fnbDbManagerPath.Name = "fnbDbManagerPath"
            Me.fnbDbManagerPath.OpenDialogTitle = "Select a Folder"
            Me.fnbDbManagerPath.Size = New System.Drawing.Size(488, 24)
            Me.fnbDbManagerPath.TabIndex = 26
            '
            'Label9
            '
            Me.Label9.Location = New System.Drawing.Point(40, 16)
            Me.Label9.Name = "Label9"
            Me.Label9.Size = New System.Drawing.Size(72, 23)
            Me.Label9.TabIndex = 24
            Me.Label9.Text = "Project Path:"
            Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Label10
            '
            Me.Label10.Location = New System.Drawing.Point(40, 40)
            Me.Label10.Name = "Label10"
            Me.Label10.Size = New System.Drawing.Size(72, 23)
            Me.Label10.TabIndex = 25
            Me.Label10.Text = "Library Path:"
            Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'fnbLibraryPath
            '
            Me.fnbLibraryPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbLibraryPath.DefaultRootFolderName = ""
            Me.fnbLibraryPath.FolderName = ""
            Me.fnbLibraryPath.LabelText = ""
            Me.fnbLibraryPath.Location = New System.Drawing.Point(112, 40)
            Me.fnbLibraryPath.Name = "fnbLibraryPath"
            Me.fnbLibraryPath.OpenDialogTitle = "Select a Folder"
            Me.fnbLibraryPath.Size = New System.Drawing.Size(488, 24)
            Me.fnbLibraryPath.TabIndex = 1
            '
            'fnbProjectPath
            '
            Me.fnbProjectPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbProjectPath.DefaultRootFolderName = ""
            Me.fnbProjectPath.FolderName = ""
            Me.fnbProjectPath.LabelText = ""
            Me.fnbProjectPath.Location = New System.Drawing.Point(112, 16)
            Me.fnbProjectPath.Name = "fnbProjectPath"
            Me.fnbProjectPath.OpenDialogTitle = "Select a Folder"
            Me.fnbProjectPath.Size = New System.Drawing.Size(488, 24)
            Me.fnbProjectPath.TabIndex = 0
            '
            'tbpPdfFiles
            '
            Me.tbpPdfFiles.Controls.Add(Me.GroupBox4)
            Me.tbpPdfFiles.Controls.Add(Me.grpPdfLocalPaths)
            Me.tbpPdfFiles.Location = New System.Drawing.Point(4, 22)
            Me.tbpPdfFiles.Name = "tbpPdfFiles"
            Me.tbpPdfFiles.Size = New System.Drawing.Size(622, 286)
            Me.tbpPdfFiles.TabIndex = 3
            Me.tbpPdfFiles.Text = "PDF Files"
            '
            'GroupBox4
            '
            Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.GroupBox4.Controls.Add(Me.Label20)
            Me.GroupBox4.Controls.Add(Me.btnPdfFindAll)
            Me.GroupBox4.Location = New System.Drawing.Point(16, 184)
            Me.GroupBox4.Name = "GroupBox4"
            Me.GroupBox4.Size = New System.Drawing.Size(600, 96)
            Me.GroupBox4.TabIndex = 5
            Me.GroupBox4.TabStop = False
            Me.GroupBox4.Text = "Find All PDFs"
            '
            'Label20
            '
            Me.Label20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label20.Location = New System.Drawing.Point(16, 24)
            Me.Label20.Name = "Label20"
            Me.Label20.Size = New System.Drawing.Size(568, 24)
            Me.Label20.TabIndex = 1
            Me.Label20.Text = "This Utility will scan all the Parts in the Parts Database and report on which re" & _
                "ferenced PDFs cannot be found."
            Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'btnPdfFindAll
            '
            Me.btnPdfFindAll.Anchor = System.Windows.Forms.AnchorStyles.Top
            Me.btnPdfFindAll.Location = New System.Drawing.Point(256, 64)
            Me.btnPdfFindAll.Name = "btnPdfFindAll"
            Me.btnPdfFindAll.Size = New System.Drawing.Size(104, 23)
            Me.btnPdfFindAll.TabIndex = 0
            Me.btnPdfFindAll.Text = "Find All PDFs"
            '
            'grpPdfLocalPaths
            '
            Me.grpPdfLocalPaths.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpPdfLocalPaths.Controls.Add(Me.fnbPdfLocal3)
            Me.grpPdfLocalPaths.Controls.Add(Me.fnbPdfLocal1)
            Me.grpPdfLocalPaths.Controls.Add(Me.fnbPdfLocal2)
            Me.grpPdfLocalPaths.Controls.Add(Me.fnbPdfLocal4)
            Me.grpPdfLocalPaths.Location = New System.Drawing.Point(16, 16)
            Me.grpPdfLocalPaths.Name = "grpPdfLocalPaths"
            Me.grpPdfLocalPaths.Size = New System.Drawing.Size(598, 160)
            Me.grpPdfLocalPaths.TabIndex = 4
            Me.grpPdfLocalPaths.TabStop = False
            Me.grpPdfLocalPaths.Text = "Search Local and Network Folders for PDF Files"
            '
            'fnbPdfLocal3
            '
            Me.fnbPdfLocal3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPdfLocal3.DefaultRootFolderName = ""
            Me.fnbPdfLocal3.FolderName = ""
            Me.fnbPdfLocal3.LabelText = "PDF Search Folder 3:"
            Me.fnbPdfLocal3.Location = New System.Drawing.Point(16, 88)
            Me.fnbPdfLocal3.Name = "fnbPdfLocal3"
            Me.fnbPdfLocal3.OpenDialogTitle = "Select a Folder"
            Me.fnbPdfLocal3.Size = New System.Drawing.Size(566, 24)
            Me.fnbPdfLocal3.TabIndex = 2
            '
            'fnbPdfLocal1
            '
            Me.fnbPdfLocal1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPdfLocal1.DefaultRootFolderName = ""
            Me.fnbPdfLocal1.FolderName = ""
            Me.fnbPdfLocal1.LabelText = "PDF Search Folder 1:"
            Me.fnbPdfLocal1.Location = New System.Drawing.Point(16, 24)
            Me.fnbPdfLocal1.Name = "fnbPdfLocal1"
            Me.fnbPdfLocal1.OpenDialogTitle = "Select a Folder"
            Me.fnbPdfLocal1.Size = New System.Drawing.Size(566, 24)
            Me.fnbPdfLocal1.TabIndex = 0
            '
            'fnbPdfLocal2
            '
            Me.fnbPdfLocal2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPdfLocal2.DefaultRootFolderName = ""
            Me.fnbPdfLocal2.FolderName = ""
            Me.fnbPdfLocal2.LabelText = "PDF Search Folder 2:"
            Me.fnbPdfLocal2.Location = New System.Drawing.Point(16, 56)
            Me.fnbPdfLocal2.Name = "fnbPdfLocal2"
            Me.fnbPdfLocal2.OpenDialogTitle = "Select a Folder"
            Me.fnbPdfLocal2.Size = New System.Drawing.Size(566, 24)
            Me.fnbPdfLocal2.TabIndex = 1
            '
            'fnbPdfLocal4
            '
            Me.fnbPdfLocal4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbPdfLocal4.DefaultRootFolderName = ""
            Me.fnbPdfLocal4.FolderName = ""
            Me.fnbPdfLocal4.LabelText = "PDF Search Folder 4:"
            Me.fnbPdfLocal4.Location = New System.Drawing.Point(16, 120)
            Me.fnbPdfLocal4.Name = "fnbPdfLocal4"
            Me.fnbPdfLocal4.OpenDialogTitle = "Select a Folder"
            Me.fnbPdfLocal4.Size = New System.Drawing.Size(566, 24)
            Me.fnbPdfLocal4.TabIndex = 3
            '
            'tbpUserDatabase
            '
            Me.tbpUserDatabase.Controls.Add(Me.tabUserDatabase)
            Me.tbpUserDatabase.Location = New System.Drawing.Point(4, 22)
            Me.tbpUserDatabase.Name = "tbpUserDatabase"
            Me.tbpUserDatabase.Size = New System.Drawing.Size(622, 286)
            Me.tbpUserDatabase.TabIndex = 4
            Me.tbpUserDatabase.Text = "User Database"
            '
            'tabUserDatabase
            '
            Me.tabUserDatabase.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.tabUserDatabase.Controls.Add(Me.tbpUserDbGeneral)
            Me.tabUserDatabase.Controls.Add(Me.tbpUserDbSoftwareFiles)
            Me.tabUserDatabase.Controls.Add(Me.tbpUserDbTrades)
            Me.tabUserDatabase.Controls.Add(Me.tbpUserDbSoftwareTags)
            Me.tabUserDatabase.Location = New System.Drawing.Point(8, 8)
            Me.tabUserDatabase.Name = "tabUserDatabase"
            Me.tabUserDatabase.SelectedIndex = 0
            Me.tabUserDatabase.Size = New System.Drawing.Size(608, 272)
            Me.tabUserDatabase.TabIndex = 2
            '
            'tbpUserDbGeneral
            '
            Me.tbpUserDbGeneral.Controls.Add(Me.fnbUserDatabase)
            Me.tbpUserDbGeneral.Controls.Add(Me.Label13)
            Me.tbpUserDbGeneral.Location = New System.Drawing.Point(4, 22)
            Me.tbpUserDbGeneral.Name = "tbpUserDbGeneral"
            Me.tbpUserDbGeneral.Size = New System.Drawing.Size(600, 246)
            Me.tbpUserDbGeneral.TabIndex = 0
            Me.tbpUserDbGeneral.Text = "User Database File"
            '
            'fnbUserDatabase
            '
            Me.fnbUserDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.fnbUserDatabase.CheckFileExists = True
            Me.fnbUserDatabase.FileName = ""
            Me.fnbUserDatabase.FolderName = ""
            Me.fnbUserDatabase.LabelText = "User Database:"
            Me.fnbUserDatabase.Location = New System.Drawing.Point(8, 72)
            Me.fnbUserDatabase.Name = "fnbUserDatabase"
            Me.fnbUserDatabase.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
            Me.fnbUserDatabase.OpenDialogTitle = "Select a File"
            Me.fnbUserDatabase.Size = New System.Drawing.Size(584, 24)
            Me.fnbUserDatabase.TabIndex = 0
            '
            'Label13
            '
            Me.Label13.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label13.Location = New System.Drawing.Point(8, 8)
            Me.Label13.Name = "Label13"
            Me.Label13.Size = New System.Drawing.Size(584, 48)
            Me.Label13.TabIndex = 1
            Me.Label13.Text = "The User Database contains tables that can be modified to suit your needs.  Changes" & _
                " to these tables are only applied to the current workstation.  To distribute the" & _
                " changes to multiple users in an organization, make the changes on one workstati" & _
                "on and distribute the updated version of this database to all the users."
            Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
            '
            'tbpUserDbSoftwareFiles
            '
            Me.tbpUserDbSoftwareFiles.Controls.Add(Me.Label14)
            Me.tbpUserDbSoftwareFiles.Controls.Add(Me.GroupBox2)
            Me.tbpUserDbSoftwareFiles.Controls.Add(Me.btnSoftwareFilesRemove)
            Me.tbpUserDbSoftwareFiles.Controls.Add(Me.lvSoftwareFiles)
            Me.tbpUserDbSoftwareFiles.Location = New System.Drawing.Point(4, 22)
            Me.tbpUserDbSoftwareFiles.Name = "tbpUserDbSoftwareFiles"
            Me.tbpUserDbSoftwareFiles.Size = New System.Drawing.Size(600, 246)
            Me.tbpUserDbSoftwareFiles.TabIndex = 2
            Me.tbpUserDbSoftwareFiles.Text = "Software Files"
            '
            'Label14
            '
            Me.Label14.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label14.Location = New System.Drawing.Point(296, 171)
            Me.Label14.Name = "Label14"
            Me.Label14.Size = New System.Drawing.Size(296, 64)
            Me.Label14.TabIndex = 9
            Me.Label14.Text = "The Software File field is available in some controller shapes and can provide inf" & _
                "ormation for Software Detail and Software Summary reports."
            Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'GroupBox2
            '
            Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.GroupBox2.Controls.Add(Me.txtSoftwareFileDescriptionToAdd)
            Me.GroupBox2.Controls.Add(Me.Label18)
            Me.GroupBox2.Controls.Add(Me.btnSoftwareFilesAdd)
            Me.GroupBox2.Controls.Add(Me.txtSoftwareFileToAdd)
            Me.GroupBox2.Controls.Add(Me.Label17)
            Me.GroupBox2.Location = New System.Drawing.Point(296, 11)
            Me.GroupBox2.Name = "GroupBox2"
            Me.GroupBox2.Size = New System.Drawing.Size(296, 117)
            Me.GroupBox2.TabIndex = 8
            Me.GroupBox2.TabStop = False
            Me.GroupBox2.Text = "Add New Software File"
            '
            'txtSoftwareFileDescriptionToAdd
            '
            Me.txtSoftwareFileDescriptionToAdd.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right
            Me.txtSoftwareFileDescriptionToAdd.Location = New System.Drawing.Point(96, 52)
            Me.txtSoftwareFileDescriptionToAdd.Name = "txtSoftwareFileDescriptionToAdd"
            Me.txtSoftwareFileDescriptionToAdd.Size = New System.Drawing.Size(192, 20)
            Me.txtSoftwareFileDescriptionToAdd.TabIndex = 4
            Me.txtSoftwareFileDescriptionToAdd.Text = ""
            '
            'Label18
            '
            Me.Label18.Location = New System.Drawing.Point(12, 51)
            Me.Label18.Name = "Label18"
            Me.Label18.Size = New System.Drawing.Size(80, 23)
            Me.Label18.TabIndex = 3
            Me.Label18.Text = "Description:"
            Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'btnSoftwareFilesAdd
            '
            Me.btnSoftwareFilesAdd.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right)
            Me.btnSoftwareFilesAdd.Enabled = False
            Me.btnSoftwareFilesAdd.Location = New System.Drawing.Point(176, 80)
            Me.btnSoftwareFilesAdd.Name = "btnSoftwareFilesAdd"
            Me.btnSoftwareFilesAdd.Size = New System.Drawing.Size(112, 23)
            Me.btnSoftwareFilesAdd.TabIndex = 2
            Me.btnSoftwareFilesAdd.Text = "Add Software File"
            '
            'txtSoftwareFileToAdd
            '
            Me.txtSoftwareFileToAdd.Anchor = (System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right
            Me.txtSoftwareFileToAdd.Location = New System.Drawing.Point(96, 24)
            Me.txtSoftwareFileToAdd.Name = "txtSoftwareFileToAdd"
            Me.txtSoftwareFileToAdd.Size = New System.Drawing.Size(192, 20)
            Me.txtSoftwareFileToAdd.TabIndex = 1
            Me.txtSoftwareFileToAdd.Text = ""
            '
            'Label17
            '
            Me.Label17.Location = New System.Drawing.Point(8, 23)
            Me.Label17.Name = "Label17"
            Me.Label17.Size = New System.Drawing.Size(80, 23)
            Me.Label17.TabIndex = 0
            Me.Label17.Text = "Software File:"
            Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'btnSoftwareFilesRemove
            '
            Me.btnSoftwareFilesRemove.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
            Me.btnSoftwareFilesRemove.Enabled = False
            Me.btnSoftwareFilesRemove.Location = New System.Drawing.Point(88, 216)
            Me.btnSoftwareFilesRemove.Name = "btnSoftwareFilesRemove"
            Me.btnSoftwareFilesRemove.Size = New System.Drawing.Size(132, 23)
            Me.btnSoftwareFilesRemove.TabIndex = 7
            Me.btnSoftwareFilesRemove.Text = "Remove Software File"
            '
            'lvSoftwareFiles
            '
            Me.lvSoftwareFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSoftwareFilesFile, Me.colSoftwareFilesDescription})
            Me.lvSoftwareFiles.FullRowSelect = True
            Me.lvSoftwareFiles.GridLines = True
            Me.lvSoftwareFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
            Me.lvSoftwareFiles.HideSelection = False
            Me.lvSoftwareFiles.Location = New System.Drawing.Point(12, 11)
            Me.lvSoftwareFiles.MultiSelect = False
            Me.lvSoftwareFiles.Name = "lvSoftwareFiles"
            Me.lvSoftwareFiles.Size = New System.Drawing.Size(276, 197)
            Me.lvSoftwareFiles.TabIndex = 6
            Me.lvSoftwareFiles.View = System.Windows.Forms.View.Details
            '
            'colSoftwareFilesFile
            '
            Me.colSoftwareFilesFile.Text = "Software File"
            Me.colSoftwareFilesFile.Width = 98
            '
            'colSoftwareFilesDescription
            '
            Me.colSoftwareFilesDescription.Text = "Description"
            Me.colSoftwareFilesDescription.Width = 172
            '
            'tbpUserDbTrades
            '
            Me.tbpUserDbTrades.Controls.Add(Me.Label16)
            Me.tbpUserDbTrades.Controls.Add(Me.GroupBox1)
            Me.tbpUserDbTrades.Controls.Add(Me.btnTradeRemove)
            Me.tbpUserDbTrades.Controls.Add(Me.lvTrades)
            Me.tbpUserDbTrades.Location = New System.Drawing.Point(4, 22)
            Me.tbpUserDbTrades.Name = "tbpUserDbTrades"
            Me.tbpUserDbTrades.Size = New System.Drawing.Size(600, 246)
            Me.tbpUserDbTrades.TabIndex = 1
            Me.tbpUserDbTrades.Text = "Installing Trades"
            '
            'Label16
            '
            Me.Label16.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
            Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label16.Location = New System.Drawing.Point(336, 176)
            Me.Label16.Name = "Label16"
            Me.Label16.Size = New System.Drawing.Size(256, 64)
            Me.Label16.TabIndex = 5
            Me.Label16.Text = "The Installing Trade field is available in most Designer Suite 2005 shapes, and p" & _
                "rovides a convenient way to group and sort parts in reports, such as a Bill of M" & _
                "aterials."
            Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'GroupBox1
            '
            Me.GroupBox1.Controls.Add(Me.btnTradeAdd)
            Me.GroupBox1.Controls.Add(Me.txtTradeToAdd)
            Me.GroupBox1.Controls.Add(Me.Label15)
            Me.GroupBox1.Location = New System.Drawing.Point(184, 16)
            Me.GroupBox1.Name = "GroupBox1"
            Me.GroupBox1.Size = New System.Drawing.Size(296, 88)
            Me.GroupBox1.TabIndex = 4
            Me.GroupBox1.TabStop = False
            Me.GroupBox1.Text = "Add New Trade"
            '
            'btnTradeAdd
            '
            Me.btnTradeAdd.Enabled = False
            Me.btnTradeAdd.Location = New System.Drawing.Point(208, 56)
            Me.btnTradeAdd.Name = "btnTradeAdd"
            Me.btnTradeAdd.TabIndex = 2
            Me.btnTradeAdd.Text = "Add Trade"
            '
            'txtTradeToAdd
            '
            Me.txtTradeToAdd.Location = New System.Drawing.Point(64, 24)
            Me.txtTradeToAdd.Name = "txtTradeToAdd"
            Me.txtTradeToAdd.Size = New System.Drawing.Size(216, 20)
            Me.txtTradeToAdd.TabIndex = 1
            Me.txtTradeToAdd.Text = ""
            '
            'Label15
            '
            Me.Label15.Location = New System.Drawing.Point(8, 23)
            Me.Label15.Name = "Label15"
            Me.Label15.Size = New System.Drawing.Size(48, 23)
            Me.Label15.TabIndex = 0
            Me.Label15.Text = "Trade:"
            Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'btnTradeRemove
            '
            Me.btnTradeRemove.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
            Me.btnTradeRemove.Enabled = False
            Me.btnTradeRemove.Location = New System.Drawing.Point(48, 216)
            Me.btnTradeRemove.Name = "btnTradeRemove"
            Me.btnTradeRemove.Size = New System.Drawing.Size(88, 23)
            Me.btnTradeRemove.TabIndex = 3
            Me.btnTradeRemove.Text = "Remove Trade"
            '
            'lvTrades
            '
            Me.lvTrades.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTradesTrade})
            Me.lvTrades.FullRowSelect = True
            Me.lvTrades.GridLines = True
            Me.lvTrades.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
            Me.lvTrades.HideSelection = False
            Me.lvTrades.Location = New System.Drawing.Point(16, 16)
            Me.lvTrades.MultiSelect = False
            Me.lvTrades.Name = "lvTrades"
            Me.lvTrades.Size = New System.Drawing.Size(152, 192)
            Me.lvTrades.TabIndex = 0
            Me.lvTrades.View = System.Windows.Forms.View.Details
            '
            'colTradesTrade
            '
            Me.colTradesTrade.Text = "Installing Trade"
            Me.colTradesTrade.Width = 148
            '
            'tbpUserDbSoftwareTags
            '
            Me.tbpUserDbSoftwareTags.Controls.Add(Me.btnSoftwareTagEdit)
            Me.tbpUserDbSoftwareTags.Controls.Add(Me.btnSoftwareTagAdd)
            Me.tbpUserDbSoftwareTags.Controls.Add(Me.Label19)
            Me.tbpUserDbSoftwareTags.Controls.Add(Me.btnSoftwareTagRemove)
            Me.tbpUserDbSoftwareTags.Controls.Add(Me.lvSoftwareTags)
            Me.tbpUserDbSoftwareTags.Location = New System.Drawing.Point(4, 22)
            Me.tbpUserDbSoftwareTags.Name = "tbpUserDbSoftwareTags"
            Me.tbpUserDbSoftwareTags.Size = New System.Drawing.Size(600, 246)
            Me.tbpUserDbSoftwareTags.TabIndex = 3
            Me.tbpUserDbSoftwareTags.Text = "Software Tags"
            '
            'btnSoftwareTagEdit
            '
            Me.btnSoftwareTagEdit.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            Me.btnSoftwareTagEdit.Enabled = False
            Me.btnSoftwareTagEdit.Location = New System.Drawing.Point(240, 168)
            Me.btnSoftwareTagEdit.Name = "btnSoftwareTagEdit"
            Me.btnSoftwareTagEdit.Size = New System.Drawing.Size(132, 23)
            Me.btnSoftwareTagEdit.TabIndex = 15
            Me.btnSoftwareTagEdit.Text = "Edit Software Tag"
            '
            'btnSoftwareTagAdd
            '
            Me.btnSoftwareTagAdd.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            Me.btnSoftwareTagAdd.Location = New System.Drawing.Point(96, 168)
            Me.btnSoftwareTagAdd.Name = "btnSoftwareTagAdd"
            Me.btnSoftwareTagAdd.Size = New System.Drawing.Size(132, 23)
            Me.btnSoftwareTagAdd.TabIndex = 14
            Me.btnSoftwareTagAdd.Text = "Add Software Tag"
            '
            'Label19
            '
            Me.Label19.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                Or System.Windows.Forms.AnchorStyles.Right
            Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            Me.Label19.Location = New System.Drawing.Point(8, 208)
            Me.Label19.Name = "Label19"
            Me.Label19.Size = New System.Drawing.Size(584, 24)
            Me.Label19.TabIndex = 13
            Me.Label19.Text = "The Software Tags are available in I/O Point shapes and other parts that represent" & _
                " I/O Points"
            Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            '
            'btnSoftwareTagRemove
            '
            Me.btnSoftwareTagRemove.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            Me.btnSoftwareTagRemove.Enabled = False
            Me.btnSoftwareTagRemove.Location = New System.Drawing.Point(384, 168)
            Me.btnSoftwareTagRemove.Name = "btnSoftwareTagRemove"
            Me.btnSoftwareTagRemove.Size = New System.Drawing.Size(132, 23)
            Me.btnSoftwareTagRemove.TabIndex = 11
            Me.btnSoftwareTagRemove.Text = "Remove Software Tag"
            '
            'lvSoftwareTags
            '
            Me.lvSoftwareTags.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                        Or System.Windows.Forms.AnchorStyles.Left) _
                        Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.lvSoftwareTags.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSoftwareTagsPtType, Me.colSoftwareTagsPointName, Me.colSoftwareTagsDescription, Me.colSoftwareTagsUnitsEnglish, Me.colSoftwareTagsUnitsMetric})
            Me.lvSoftwareTags.FullRowSelect = True
            Me.lvSoftwareTags.GridLines = True
            Me.lvSoftwareTags.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
            Me.lvSoftwareTags.HideSelection = False
            Me.lvSoftwareTags.Location = New System.Drawing.Point(10, 9)
            Me.lvSoftwareTags.MultiSelect = False
            Me.lvSoftwareTags.Name = "lvSoftwareTags"
            Me.lvSoftwareTags.Size = New System.Drawing.Size(582, 151)
            Me.lvSoftwareTags.TabIndex = 10
            Me.lvSoftwareTags.View = System.Windows.Forms.View.Details
            '
            'colSoftwareTagsPtType
            '
            Me.colSoftwareTagsPtType.Text = "Point Type"
            Me.colSoftwareTagsPtType.Width = 69
            '
            'colSoftwareTagsPointName
            '
            Me.colSoftwareTagsPointName.Text = "Point Name"
            Me.colSoftwareTagsPointName.Width = 83
            '
            'colSoftwareTagsDescription
            '
            Me.colSoftwareTagsDescription.Text = "Description"
            Me.colSoftwareTagsDescription.Width = 262
            '
            'colSoftwareTagsUnitsEnglish
            '
            Me.colSoftwareTagsUnitsEnglish.Text = "English Units"
            Me.colSoftwareTagsUnitsEnglish.Width = 76
            '
            'colSoftwareTagsUnitsMetric
            '
            Me.colSoftwareTagsUnitsMetric.Text = "Metric Units"
            Me.colSoftwareTagsUnitsMetric.Width = 75
            '
            'btnOK
            '
            Me.btnOK.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
            Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.btnOK.Location = New System.Drawing.Point(560, 328)
            Me.btnOK.Name = "btnOK"
            Me.btnOK.Size = New System.Drawing.Size(72, 24)
            Me.btnOK.TabIndex = 2
            Me.btnOK.Text = "Close"
            '
            'frmOptions
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(648, 360)
            Me.Controls.Add(Me.btnOK)
            Me.Controls.Add(Me.TabControl1)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MaximizeBox = False
            Me.MaximumSize = New System.Drawing.Size(800, 394)
            Me.MinimizeBox = False
            Me.MinimumSize = New System.Drawing.Size(656, 394)
            Me.Name = "frmOptions"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Options"
            Me.TabControl1.ResumeLayout(False)
            Me.tbpGeneral.ResumeLayout(False)
            Me.GroupBox6.ResumeLayout(False)
            CType(Me.nudMruFiles, System.ComponentModel.ISupportInitialize).EndInit()
            Me.grpGeneralIgnoreCache.ResumeLayout(False)
            Me.tbpPartsDatabase.ResumeLayout(False)
            Me.tabPartsDatabase.ResumeLayout(False)
            Me.tbpPartsDatabaseGeneral.ResumeLayout(False)
            Me.GroupBox5.ResumeLayout(False)
            Me.GroupBox3.ResumeLayout(False)
            Me.tbpPartsDatabaseSubscribe.ResumeLayout(False)
            Me.grpPartsDatabaseSubscribeSaveAs.ResumeLayout(False)
            Me.grpPartsDatabaseSubscribeFrom.ResumeLayout(False)
            Me.tbpPaths.ResumeLayout(False)
            Me.grpTemplateFiles.ResumeLayout(False)
            Me.grpFolderPaths.ResumeLayout(False)
            Me.tbpPdfFiles.ResumeLayout(False)
            Me.GroupBox4.ResumeLayout(False)
            Me.grpPdfLocalPaths.ResumeLayout(False)
            Me.tbpUserDatabase.ResumeLayout(False)
            Me.tabUserDatabase.ResumeLayout(False)
            Me.tbpUserDbGeneral.ResumeLayout(False)
            Me.tbpUserDbSoftwareFiles.ResumeLayout(False)
            Me.GroupBox2.ResumeLayout(False)
            Me.tbpUserDbTrades.ResumeLayout(False)
            Me.GroupBox1.ResumeLayout(False)
            Me.tbpUserDbSoftwareTags.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

#End Region

#End Region

End Class

#End Region
