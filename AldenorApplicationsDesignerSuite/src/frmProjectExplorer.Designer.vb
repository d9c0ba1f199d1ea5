Imports Aldenor.Applications.DesignerSuite.frmProjectExpHelp
Imports Aldenor.DsClasses.SystemLibrary
Imports Aldenor.Utilities
Imports Aldenor.DsClasses
Imports Aldenor.DsDrawings.SpecialShape
Imports Aldenor.DsClasses.PartsDatabase
Imports Aldenor.Windows
Imports Aldenor.Data
Imports Aldenor.Dialogs
Imports Aldenor.DsClasses.SystemLanguage

#Const USE_MSDAO = False

Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectExplorer))
        Me.mnuMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileNewProject = New System.Windows.Forms.MenuItem
        Me.mnuFileOpenProject = New System.Windows.Forms.MenuItem
        Me.mnuFileCloseProject = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertNewFolder = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertNewFile = New System.Windows.Forms.MenuItem
        Me.mnuFileInsetDsDrawing = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertExcelSpreadsheet = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertWordDocument = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertValveWizard = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertDamperSchedule = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertAirFlowSchedule = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertExistingFile = New System.Windows.Forms.MenuItem
        Me.mnuFileInsertStandardSystem = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuFileProfileEditor = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuFileUpdateLicense = New System.Windows.Forms.MenuItem
        Me.mnuFileMruSeparator = New System.Windows.Forms.MenuItem
        Me.mnuFileMruSeparatorBottom = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditCut = New System.Windows.Forms.MenuItem
        Me.mnuEditCopy = New System.Windows.Forms.MenuItem
        Me.mnuEditPaste = New System.Windows.Forms.MenuItem
        Me.mnuView = New System.Windows.Forms.MenuItem
        Me.mnuViewProjectProperties = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuViewFilePreview = New System.Windows.Forms.MenuItem
        Me.mnuViewAllFiles = New System.Windows.Forms.MenuItem
        Me.mnuTools = New System.Windows.Forms.MenuItem
        Me.mnuToolsBrowsePartsList = New System.Windows.Forms.MenuItem
        Me.mnuToolsBrowsePartsAll = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.mnuToolsBrowsePartsActuators = New System.Windows.Forms.MenuItem
        Me.mnuToolsBrowsePartsValves = New System.Windows.Forms.MenuItem
        Me.mnuToolsBrowsePartsSensors = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuToolsSiteManager = New System.Windows.Forms.MenuItem
        Me.mnuToolsPageWizard = New System.Windows.Forms.MenuItem
        Me.mnuToolsPrintManager = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuToolsRevisionNotes = New System.Windows.Forms.MenuItem
        Me.mnuToolsTableOfContents = New System.Windows.Forms.MenuItem
        Me.mnuToolsValveSchedule = New System.Windows.Forms.MenuItem
        Me.mnuToolsValveLegend = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuToolsDsre = New System.Windows.Forms.MenuItem
        Me.mnuToolsUpdatePricesForParts = New System.Windows.Forms.MenuItem
        Me.mnuToolsPdfFiles = New System.Windows.Forms.MenuItem
        Me.mnuToolsSepWorkPlaceTech = New System.Windows.Forms.MenuItem
        Me.mnuToolsWorkPlaceTech = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuToolsDatabaseManager = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuToolsOptions = New System.Windows.Forms.MenuItem
        Me.mnuToolsDiagnosticSeparator = New System.Windows.Forms.MenuItem
        Me.mnuToolsDiagnostic = New System.Windows.Forms.MenuItem
        Me.mnuToolsRunImportScript = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mnuToolsValidateDatabase = New System.Windows.Forms.MenuItem
        Me.mnuToolsImportToSql = New System.Windows.Forms.MenuItem
        Me.mnuToolsFenratraTopParts = New System.Windows.Forms.MenuItem
        Me.mnuToolsDescriptionUpdateReport = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.mnuToolsLicenseAccountReports = New System.Windows.Forms.MenuItem
        Me.mnuToolsSystemCategoryTree = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuToolsActuatorDrawingTest = New System.Windows.Forms.MenuItem
        Me.mnuToolsSensorV4DrawingTest = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuToolsClearProjectDatabase = New System.Windows.Forms.MenuItem
        Me.mnuToolsUpdateProjectScan = New System.Windows.Forms.MenuItem
        Me.mnuToolsRescanPartsInDatabase = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.mnuToolsShapeTest = New System.Windows.Forms.MenuItem
        Me.mnuToolsTest = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpUsersGuide = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.mnuHelpReleaseNotes = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.mnuHelpAbout = New System.Windows.Forms.MenuItem
        Me.tbrToolbar = New System.Windows.Forms.ToolBar
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.panRight = New System.Windows.Forms.Panel
        Me.panPreview = New System.Windows.Forms.Panel
        Me.lblPreviewNotAvailable = New System.Windows.Forms.Label
        Me.lblPreviewLoading = New System.Windows.Forms.Label
        Me.panPreviewNeedViewer = New System.Windows.Forms.Panel
        Me.lblPreviewViewerInformation = New System.Windows.Forms.LinkLabel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.splHorizontalRight = New System.Windows.Forms.Splitter
        Me.panFileProperties = New System.Windows.Forms.Panel
        Me.rtfFileProperties = New System.Windows.Forms.RichTextBox
        Me.sbpPreview = New System.Windows.Forms.StatusBar
        Me.sbPreviewPanel = New System.Windows.Forms.StatusBarPanel
        Me.splVertical = New System.Windows.Forms.Splitter
        Me.panFiles = New System.Windows.Forms.Panel
        Me.lvFileList = New System.Windows.Forms.ListView
        Me.colFileName = New System.Windows.Forms.ColumnHeader
        Me.colSize = New System.Windows.Forms.ColumnHeader
        Me.colDateModified = New System.Windows.Forms.ColumnHeader
        Me.colExtended = New System.Windows.Forms.ColumnHeader
        Me.sbFileList = New System.Windows.Forms.StatusBar
        Me.sbpFileListFileCount = New System.Windows.Forms.StatusBarPanel
        Me.mnuContextFile = New System.Windows.Forms.ContextMenu
        Me.mnuFileListOpen = New System.Windows.Forms.MenuItem
        Me.mnuFileListSendToSeparator = New System.Windows.Forms.MenuItem
        Me.mnuFileListSendTo = New System.Windows.Forms.MenuItem
        Me.mnuFileListSendToLibrary = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuFileListCut = New System.Windows.Forms.MenuItem
        Me.mnuFileListCopy = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.mnuFileListDelete = New System.Windows.Forms.MenuItem
        Me.mnuFileListRename = New System.Windows.Forms.MenuItem
        Me.mnuFileListPropertiesSeparator = New System.Windows.Forms.MenuItem
        Me.mnuFileListProperties = New System.Windows.Forms.MenuItem
        Me.splHorizontalLeft = New System.Windows.Forms.Splitter
        Me.panTree = New System.Windows.Forms.Panel
        Me.tvProjectTree = New System.Windows.Forms.TreeView
        Me.imlFolders = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuContextFolder = New System.Windows.Forms.ContextMenu
        Me.mnuFolderInsertNewFolder = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertNewFile = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertDsDrawing = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertExcelSpreadsheet = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertWordDocument = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertValveWizard = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertDamperSchedule = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertAirFlowSchedule = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertExistingFile = New System.Windows.Forms.MenuItem
        Me.mnuFolderInsertStandardSystem = New System.Windows.Forms.MenuItem
        Me.mnuFolderSep1 = New System.Windows.Forms.MenuItem
        Me.mnuFolderCut = New System.Windows.Forms.MenuItem
        Me.mnuFolderCopy = New System.Windows.Forms.MenuItem
        Me.mnuFolderPaste = New System.Windows.Forms.MenuItem
        Me.mnuFolderSep2 = New System.Windows.Forms.MenuItem
        Me.mnuFolderDelete = New System.Windows.Forms.MenuItem
        Me.mnuFolderRename = New System.Windows.Forms.MenuItem
        Me.mnuFolderSep3 = New System.Windows.Forms.MenuItem
        Me.mnuFolderProperties = New System.Windows.Forms.MenuItem
        Me.timerPreview = New System.Windows.Forms.Timer(Me.components)
        Me.mnuContextFilePaste = New System.Windows.Forms.ContextMenu
        Me.mnuFileListPaste = New System.Windows.Forms.MenuItem
        Me.timerProjectTree = New System.Windows.Forms.Timer(Me.components)
        Me.mnuToolsControllerCompiler = New System.Windows.Forms.MenuItem
        Me.panRight.SuspendLayout()
        Me.panPreview.SuspendLayout()
        Me.panPreviewNeedViewer.SuspendLayout()
        Me.panFileProperties.SuspendLayout()
        CType(Me.sbPreviewPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panFiles.SuspendLayout()
        CType(Me.sbpFileListFileCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit, Me.mnuView, Me.mnuTools, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNewProject, Me.mnuFileOpenProject, Me.mnuFileCloseProject, Me.MenuItem6, Me.mnuFileInsertNewFolder, Me.mnuFileInsertNewFile, Me.mnuFileInsertExistingFile, Me.mnuFileInsertStandardSystem, Me.MenuItem9, Me.mnuFileProfileEditor, Me.MenuItem1, Me.mnuFileUpdateLicense, Me.mnuFileMruSeparator, Me.mnuFileMruSeparatorBottom, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNewProject
        '
        Me.mnuFileNewProject.Index = 0
        Me.mnuFileNewProject.Text = "&New Project..."
        '
        'mnuFileOpenProject
        '
        Me.mnuFileOpenProject.Index = 1
        Me.mnuFileOpenProject.Text = "&Open Project..."
        '
        'mnuFileCloseProject
        '
        Me.mnuFileCloseProject.Enabled = False
        Me.mnuFileCloseProject.Index = 2
        Me.mnuFileCloseProject.Text = "&Close Project"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 3
        Me.MenuItem6.Text = "-"
        '
        'mnuFileInsertNewFolder
        '
        Me.mnuFileInsertNewFolder.Enabled = False
        Me.mnuFileInsertNewFolder.Index = 4
        Me.mnuFileInsertNewFolder.Text = "Insert New Folder..."
        '
        'mnuFileInsertNewFile
        '
        Me.mnuFileInsertNewFile.Enabled = False
        Me.mnuFileInsertNewFile.Index = 5
        Me.mnuFileInsertNewFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileInsetDsDrawing, Me.mnuFileInsertExcelSpreadsheet, Me.mnuFileInsertWordDocument, Me.MenuItem20, Me.mnuFileInsertValveWizard, Me.mnuFileInsertDamperSchedule, Me.mnuFileInsertAirFlowSchedule})
        Me.mnuFileInsertNewFile.Text = "Insert New File"
        '
        'mnuFileInsetDsDrawing
        '
        Me.mnuFileInsetDsDrawing.Index = 0
        Me.mnuFileInsetDsDrawing.Text = "DS 2005 Drawing..."
        '
        'mnuFileInsertExcelSpreadsheet
        '
        Me.mnuFileInsertExcelSpreadsheet.Index = 1
        Me.mnuFileInsertExcelSpreadsheet.Text = "Excel Spreadsheet..."
        '
        'mnuFileInsertWordDocument
        '
        Me.mnuFileInsertWordDocument.Index = 2
        Me.mnuFileInsertWordDocument.Text = "Word Document..."
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 3
        Me.MenuItem20.Text = "-"
        '
        'mnuFileInsertValveWizard
        '
        Me.mnuFileInsertValveWizard.Index = 4
        Me.mnuFileInsertValveWizard.Text = "Valve Schedule..."
        '
        'mnuFileInsertDamperSchedule
        '
        Me.mnuFileInsertDamperSchedule.Index = 5
        Me.mnuFileInsertDamperSchedule.Text = "Damper Schedule..."
        '
        'mnuFileInsertAirFlowSchedule
        '
        Me.mnuFileInsertAirFlowSchedule.Index = 6
        Me.mnuFileInsertAirFlowSchedule.Text = "Air Flow Schedule..."
        '
        'mnuFileInsertExistingFile
        '
        Me.mnuFileInsertExistingFile.Enabled = False
        Me.mnuFileInsertExistingFile.Index = 6
        Me.mnuFileInsertExistingFile.Text = "Insert Existing File..."
        '
        'mnuFileInsertStandardSystem
        '
        Me.mnuFileInsertStandardSystem.Enabled = False
        Me.mnuFileInsertStandardSystem.Index = 7
        Me.mnuFileInsertStandardSystem.Text = "Insert Standard System..."
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 8
        Me.MenuItem9.Text = "-"
        '
        'mnuFileProfileEditor
        '
        Me.mnuFileProfileEditor.Index = 9
        Me.mnuFileProfileEditor.Text = "Profile &Editor..."
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 10
        Me.MenuItem1.Text = "-"
        '
        'mnuFileUpdateLicense
        '
        Me.mnuFileUpdateLicense.Index = 11
        Me.mnuFileUpdateLicense.Text = "&License Registration..."
        '
        'mnuFileMruSeparator
        '
        Me.mnuFileMruSeparator.Index = 12
        Me.mnuFileMruSeparator.Text = "-"
        '
        'mnuFileMruSeparatorBottom
        '
        Me.mnuFileMruSeparatorBottom.Index = 13
        Me.mnuFileMruSeparatorBottom.Text = "-"
        Me.mnuFileMruSeparatorBottom.Visible = False
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 14
        Me.mnuFileExit.Text = "E&xit"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste})
        Me.mnuEdit.Text = "&Edit"
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Enabled = False
        Me.mnuEditCut.Index = 0
        Me.mnuEditCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.mnuEditCut.Text = "Cut"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Enabled = False
        Me.mnuEditCopy.Index = 1
        Me.mnuEditCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.mnuEditCopy.Text = "Copy"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Enabled = False
        Me.mnuEditPaste.Index = 2
        Me.mnuEditPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.mnuEditPaste.Text = "Paste"
        '
        'mnuView
        '
        Me.mnuView.Index = 2
        Me.mnuView.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuViewProjectProperties, Me.MenuItem4, Me.mnuViewFilePreview, Me.mnuViewAllFiles})
        Me.mnuView.Text = "&View"
        '
        'mnuViewProjectProperties
        '
        Me.mnuViewProjectProperties.Index = 0
        Me.mnuViewProjectProperties.Text = "Project Properties..."
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "-"
        '
        'mnuViewFilePreview
        '
        Me.mnuViewFilePreview.Checked = True
        Me.mnuViewFilePreview.Index = 2
        Me.mnuViewFilePreview.Text = "File Preview"
        '
        'mnuViewAllFiles
        '
        Me.mnuViewAllFiles.Index = 3
        Me.mnuViewAllFiles.Text = "All Files in Folder"
        '
        'mnuTools
        '
        Me.mnuTools.Index = 3
        Me.mnuTools.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsBrowsePartsList, Me.MenuItem2, Me.mnuToolsSiteManager, Me.mnuToolsPageWizard, Me.mnuToolsPrintManager, Me.MenuItem7, Me.mnuToolsRevisionNotes, Me.mnuToolsTableOfContents, Me.mnuToolsValveSchedule, Me.mnuToolsValveLegend, Me.MenuItem12, Me.mnuToolsDsre, Me.mnuToolsUpdatePricesForParts, Me.mnuToolsPdfFiles, Me.mnuToolsSepWorkPlaceTech, Me.mnuToolsWorkPlaceTech, Me.MenuItem11, Me.mnuToolsDatabaseManager, Me.MenuItem14, Me.mnuToolsOptions, Me.mnuToolsDiagnosticSeparator, Me.mnuToolsDiagnostic})
        Me.mnuTools.Text = "&Tools"
        '
        'mnuToolsBrowsePartsList
        '
        Me.mnuToolsBrowsePartsList.Index = 0
        Me.mnuToolsBrowsePartsList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsBrowsePartsAll, Me.MenuItem15, Me.mnuToolsBrowsePartsActuators, Me.mnuToolsBrowsePartsValves, Me.mnuToolsBrowsePartsSensors})
        Me.mnuToolsBrowsePartsList.Text = "&Browse Parts Lists"
        '
        'mnuToolsBrowsePartsAll
        '
        Me.mnuToolsBrowsePartsAll.Index = 0
        Me.mnuToolsBrowsePartsAll.Text = "Browse &All Parts..."
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "-"
        '
        'mnuToolsBrowsePartsActuators
        '
        Me.mnuToolsBrowsePartsActuators.Enabled = False
        Me.mnuToolsBrowsePartsActuators.Index = 2
        Me.mnuToolsBrowsePartsActuators.Text = "Browse A&ctuators..."
        Me.mnuToolsBrowsePartsActuators.Visible = False
        '
        'mnuToolsBrowsePartsValves
        '
        Me.mnuToolsBrowsePartsValves.Index = 3
        Me.mnuToolsBrowsePartsValves.Text = "Browse &Valves and Actuators..."
        '
        'mnuToolsBrowsePartsSensors
        '
        Me.mnuToolsBrowsePartsSensors.Index = 4
        Me.mnuToolsBrowsePartsSensors.Text = "Browse &Sensors && Transmitters"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "-"
        '
        'mnuToolsSiteManager
        '
        Me.mnuToolsSiteManager.Index = 2
        Me.mnuToolsSiteManager.Text = "&Site Manager..."
        '
        'mnuToolsPageWizard
        '
        Me.mnuToolsPageWizard.Index = 3
        Me.mnuToolsPageWizard.Text = "Pa&ge Wizard..."
        '
        'mnuToolsPrintManager
        '
        Me.mnuToolsPrintManager.Index = 4
        Me.mnuToolsPrintManager.Text = "&Print Manager..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 5
        Me.MenuItem7.Text = "-"
        '
        'mnuToolsRevisionNotes
        '
        Me.mnuToolsRevisionNotes.Index = 6
        Me.mnuToolsRevisionNotes.Text = "&Revision Notes..."
        '
        'mnuToolsTableOfContents
        '
        Me.mnuToolsTableOfContents.Index = 7
        Me.mnuToolsTableOfContents.Text = "&Table of Contents..."
        '
        'mnuToolsValveSchedule
        '
        Me.mnuToolsValveSchedule.Index = 8
        Me.mnuToolsValveSchedule.Text = "&Valve Schedule..."
        '
        'mnuToolsValveLegend
        '
        Me.mnuToolsValveLegend.Enabled = False
        Me.mnuToolsValveLegend.Index = 9
        Me.mnuToolsValveLegend.Text = "Valve &Legend..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 10
        Me.MenuItem12.Text = "-"
        '
        'mnuToolsDsre
        '
        Me.mnuToolsDsre.Index = 11
        Me.mnuToolsDsre.Text = "&Reporting Engine..."
        '
        'mnuToolsUpdatePricesForParts
        '
        Me.mnuToolsUpdatePricesForParts.Index = 12
        Me.mnuToolsUpdatePricesForParts.Text = "&Update Prices for Parts in Project..."
        '
        'mnuToolsPdfFiles
        '
        Me.mnuToolsPdfFiles.Index = 13
        Me.mnuToolsPdfFiles.Text = "PD&F File Reports..."
        '
        'mnuToolsSepWorkPlaceTech
        '
        Me.mnuToolsSepWorkPlaceTech.Index = 14
        Me.mnuToolsSepWorkPlaceTech.Text = "-"
        '
        'mnuToolsWorkPlaceTech
        '
        Me.mnuToolsWorkPlaceTech.Index = 15
        Me.mnuToolsWorkPlaceTech.Text = "Generate &WorkPlace Tech Applications..."
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 16
        Me.MenuItem11.Text = "-"
        '
        'mnuToolsDatabaseManager
        '
        Me.mnuToolsDatabaseManager.Index = 17
        Me.mnuToolsDatabaseManager.Text = "&Database Manager..."
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 18
        Me.MenuItem14.Text = "-"
        '
        'mnuToolsOptions
        '
        Me.mnuToolsOptions.Index = 19
        Me.mnuToolsOptions.Text = "&Options..."
        '
        'mnuToolsDiagnosticSeparator
        '
        Me.mnuToolsDiagnosticSeparator.Index = 20
        Me.mnuToolsDiagnosticSeparator.Text = "-"
        '
        'mnuToolsDiagnostic
        '
        Me.mnuToolsDiagnostic.Index = 21
        Me.mnuToolsDiagnostic.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuToolsRunImportScript, Me.MenuItem16, Me.mnuToolsValidateDatabase, Me.mnuToolsImportToSql, Me.mnuToolsFenratraTopParts, Me.mnuToolsDescriptionUpdateReport, Me.MenuItem19, Me.mnuToolsLicenseAccountReports, Me.mnuToolsSystemCategoryTree, Me.MenuItem17, Me.mnuToolsActuatorDrawingTest, Me.mnuToolsSensorV4DrawingTest, Me.mnuToolsControllerCompiler, Me.MenuItem21, Me.mnuToolsClearProjectDatabase, Me.mnuToolsUpdateProjectScan, Me.mnuToolsRescanPartsInDatabase, Me.MenuItem13, Me.mnuToolsShapeTest, Me.mnuToolsTest})
        Me.mnuToolsDiagnostic.Text = "Diagnostic"
        '
        'mnuToolsRunImportScript
        '
        Me.mnuToolsRunImportScript.Index = 0
        Me.mnuToolsRunImportScript.Text = "Run Import Script..."
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 1
        Me.MenuItem16.Text = "-"
        '
        'mnuToolsValidateDatabase
        '
        Me.mnuToolsValidateDatabase.Index = 2
        Me.mnuToolsValidateDatabase.Text = "Validate Parts Database"
        '
        'mnuToolsImportToSql
        '
        Me.mnuToolsImportToSql.Index = 3
        Me.mnuToolsImportToSql.Text = "Import Parts to SQL"
        '
        'mnuToolsFenratraTopParts
        '
        Me.mnuToolsFenratraTopParts.Index = 4
        Me.mnuToolsFenratraTopParts.Text = "FENRATRA Top Parts Utilities"
        '
        'mnuToolsDescriptionUpdateReport
        '
        Me.mnuToolsDescriptionUpdateReport.Index = 5
        Me.mnuToolsDescriptionUpdateReport.Text = "Valve Description Update Reports"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 6
        Me.MenuItem19.Text = "-"
        '
        'mnuToolsLicenseAccountReports
        '
        Me.mnuToolsLicenseAccountReports.Index = 7
        Me.mnuToolsLicenseAccountReports.Text = "License Account Reports..."
        '
        'mnuToolsSystemCategoryTree
        '
        Me.mnuToolsSystemCategoryTree.Index = 8
        Me.mnuToolsSystemCategoryTree.Text = "System Category Tree Utilities...."
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 9
        Me.MenuItem17.Text = "-"
        '
        'mnuToolsActuatorDrawingTest
        '
        Me.mnuToolsActuatorDrawingTest.Index = 10
        Me.mnuToolsActuatorDrawingTest.Text = "Actuator Drawing Test"
        '
        'mnuToolsSensorV4DrawingTest
        '
        Me.mnuToolsSensorV4DrawingTest.Index = 11
        Me.mnuToolsSensorV4DrawingTest.Text = "Sensor V4 Drawing Test"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 13
        Me.MenuItem21.Text = "-"
        '
        'mnuToolsClearProjectDatabase
        '
        Me.mnuToolsClearProjectDatabase.Index = 14
        Me.mnuToolsClearProjectDatabase.Text = "Clear Project Database"
        '
        'mnuToolsUpdateProjectScan
        '
        Me.mnuToolsUpdateProjectScan.Index = 15
        Me.mnuToolsUpdateProjectScan.Text = "Update Project Scan"
        '
        'mnuToolsRescanPartsInDatabase
        '
        Me.mnuToolsRescanPartsInDatabase.Index = 16
        Me.mnuToolsRescanPartsInDatabase.Text = "Rescan Parts in Database"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 17
        Me.MenuItem13.Text = "-"
        '
        'mnuToolsShapeTest
        '
        Me.mnuToolsShapeTest.Index = 18
        Me.mnuToolsShapeTest.Text = "Call Shape Function"
        '
        'mnuToolsTest
        '
        Me.mnuToolsTest.Index = 19
        Me.mnuToolsTest.Text = "Test"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 4
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpUsersGuide, Me.MenuItem23, Me.mnuHelpReleaseNotes, Me.MenuItem10, Me.mnuHelpAbout})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpUsersGuide
        '
        Me.mnuHelpUsersGuide.Index = 0
        Me.mnuHelpUsersGuide.Text = "Designer Suite 2005 &User's Guide..."
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 1
        Me.MenuItem23.Text = "-"
        '
        'mnuHelpReleaseNotes
        '
        Me.mnuHelpReleaseNotes.Index = 2
        Me.mnuHelpReleaseNotes.Text = "&Release Notes..."
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "-"
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Index = 4
        Me.mnuHelpAbout.Text = "&About Designer Suite 2005"
        '
        'tbrToolbar
        '
        Me.tbrToolbar.ButtonSize = New System.Drawing.Size(16, 16)
        Me.tbrToolbar.DropDownArrows = True
        Me.tbrToolbar.ImageList = Me.imlToolbar
        Me.tbrToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tbrToolbar.Name = "tbrToolbar"
        Me.tbrToolbar.ShowToolTips = True
        Me.tbrToolbar.Size = New System.Drawing.Size(728, 22)
        Me.tbrToolbar.TabIndex = 5
        '
        'imlToolbar
        '
        Me.imlToolbar.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'panRight
        '
        Me.panRight.BackColor = System.Drawing.SystemColors.Window
        Me.panRight.Controls.Add(Me.panPreview)
        Me.panRight.Controls.Add(Me.splHorizontalRight)
        Me.panRight.Controls.Add(Me.panFileProperties)
        Me.panRight.Controls.Add(Me.sbpPreview)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.panRight.Location = New System.Drawing.Point(352, 22)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(376, 347)
        Me.panRight.TabIndex = 6
        '
        'panPreview
        '
        Me.panPreview.BackColor = System.Drawing.SystemColors.Window
        Me.panPreview.Controls.Add(Me.lblPreviewNotAvailable)
        Me.panPreview.Controls.Add(Me.lblPreviewLoading)
        Me.panPreview.Controls.Add(Me.panPreviewNeedViewer)
        Me.panPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panPreview.Location = New System.Drawing.Point(0, 0)
        Me.panPreview.Name = "panPreview"
        Me.panPreview.Size = New System.Drawing.Size(376, 250)
        Me.panPreview.TabIndex = 8
        '
        'lblPreviewNotAvailable
        '
        Me.lblPreviewNotAvailable.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreviewNotAvailable.Location = New System.Drawing.Point(32, 8)
        Me.lblPreviewNotAvailable.Name = "lblPreviewNotAvailable"
        Me.lblPreviewNotAvailable.Size = New System.Drawing.Size(160, 16)
        Me.lblPreviewNotAvailable.TabIndex = 3
        Me.lblPreviewNotAvailable.Text = "No Preview Available"
        Me.lblPreviewNotAvailable.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPreviewNotAvailable.Visible = False
        '
        'lblPreviewLoading
        '
        Me.lblPreviewLoading.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreviewLoading.Location = New System.Drawing.Point(184, 8)
        Me.lblPreviewLoading.Name = "lblPreviewLoading"
        Me.lblPreviewLoading.Size = New System.Drawing.Size(160, 16)
        Me.lblPreviewLoading.TabIndex = 5
        Me.lblPreviewLoading.Text = "Loading Preview..."
        Me.lblPreviewLoading.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPreviewLoading.Visible = False
        '
        'panPreviewNeedViewer
        '
        Me.panPreviewNeedViewer.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panPreviewNeedViewer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPreviewNeedViewer.Controls.Add(Me.lblPreviewViewerInformation)
        Me.panPreviewNeedViewer.Controls.Add(Me.Panel1)
        Me.panPreviewNeedViewer.Controls.Add(Me.Label1)
        Me.panPreviewNeedViewer.Location = New System.Drawing.Point(8, 85)
        Me.panPreviewNeedViewer.Name = "panPreviewNeedViewer"
        Me.panPreviewNeedViewer.Size = New System.Drawing.Size(368, 112)
        Me.panPreviewNeedViewer.TabIndex = 4
        Me.panPreviewNeedViewer.Visible = False
        '
        'lblPreviewViewerInformation
        '
        Me.lblPreviewViewerInformation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblPreviewViewerInformation.Location = New System.Drawing.Point(0, 78)
        Me.lblPreviewViewerInformation.Name = "lblPreviewViewerInformation"
        Me.lblPreviewViewerInformation.Size = New System.Drawing.Size(366, 16)
        Me.lblPreviewViewerInformation.TabIndex = 7
        Me.lblPreviewViewerInformation.TabStop = True
        Me.lblPreviewViewerInformation.Text = "Click here for More Information"
        Me.lblPreviewViewerInformation.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 94)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(366, 16)
        Me.Panel1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(366, 110)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "To preview Visio drawings, you need to download the FREE Microsoft Visio Viewer f" & _
            "rom Microsoft."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'splHorizontalRight
        '
        Me.splHorizontalRight.BackColor = System.Drawing.SystemColors.Control
        Me.splHorizontalRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splHorizontalRight.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splHorizontalRight.Location = New System.Drawing.Point(0, 250)
        Me.splHorizontalRight.Name = "splHorizontalRight"
        Me.splHorizontalRight.Size = New System.Drawing.Size(376, 3)
        Me.splHorizontalRight.TabIndex = 7
        Me.splHorizontalRight.TabStop = False
        '
        'panFileProperties
        '
        Me.panFileProperties.BackColor = System.Drawing.SystemColors.Window
        Me.panFileProperties.Controls.Add(Me.rtfFileProperties)
        Me.panFileProperties.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panFileProperties.Location = New System.Drawing.Point(0, 253)
        Me.panFileProperties.Name = "panFileProperties"
        Me.panFileProperties.Size = New System.Drawing.Size(376, 72)
        Me.panFileProperties.TabIndex = 6
        '
        'rtfFileProperties
        '
        Me.rtfFileProperties.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfFileProperties.BackColor = System.Drawing.SystemColors.Window
        Me.rtfFileProperties.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfFileProperties.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtfFileProperties.Location = New System.Drawing.Point(4, 4)
        Me.rtfFileProperties.Name = "rtfFileProperties"
        Me.rtfFileProperties.ReadOnly = True
        Me.rtfFileProperties.Size = New System.Drawing.Size(368, 56)
        Me.rtfFileProperties.TabIndex = 0
        Me.rtfFileProperties.TabStop = False
        Me.rtfFileProperties.Text = ""
        '
        'sbpPreview
        '
        Me.sbpPreview.Location = New System.Drawing.Point(0, 325)
        Me.sbpPreview.Name = "sbpPreview"
        Me.sbpPreview.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbPreviewPanel})
        Me.sbpPreview.ShowPanels = True
        Me.sbpPreview.Size = New System.Drawing.Size(376, 22)
        Me.sbpPreview.SizingGrip = False
        Me.sbpPreview.TabIndex = 2
        Me.sbpPreview.Text = "StatusBar1"
        '
        'sbPreviewPanel
        '
        Me.sbPreviewPanel.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbPreviewPanel.Name = "sbPreviewPanel"
        Me.sbPreviewPanel.Width = 376
        '
        'splVertical
        '
        Me.splVertical.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splVertical.Dock = System.Windows.Forms.DockStyle.Right
        Me.splVertical.Location = New System.Drawing.Point(349, 22)
        Me.splVertical.Name = "splVertical"
        Me.splVertical.Size = New System.Drawing.Size(3, 347)
        Me.splVertical.TabIndex = 7
        Me.splVertical.TabStop = False
        '
        'panFiles
        '
        Me.panFiles.BackColor = System.Drawing.SystemColors.Window
        Me.panFiles.Controls.Add(Me.lvFileList)
        Me.panFiles.Controls.Add(Me.sbFileList)
        Me.panFiles.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panFiles.Location = New System.Drawing.Point(0, 269)
        Me.panFiles.Name = "panFiles"
        Me.panFiles.Size = New System.Drawing.Size(349, 100)
        Me.panFiles.TabIndex = 8
        '
        'lvFileList
        '
        Me.lvFileList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFileName, Me.colSize, Me.colDateModified, Me.colExtended})
        Me.lvFileList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvFileList.FullRowSelect = True
        Me.lvFileList.HideSelection = False
        Me.lvFileList.LabelEdit = True
        Me.lvFileList.Location = New System.Drawing.Point(0, 0)
        Me.lvFileList.MultiSelect = False
        Me.lvFileList.Name = "lvFileList"
        Me.lvFileList.Size = New System.Drawing.Size(349, 78)
        Me.lvFileList.TabIndex = 1
        Me.lvFileList.UseCompatibleStateImageBehavior = False
        Me.lvFileList.View = System.Windows.Forms.View.Details
        '
        'colFileName
        '
        Me.colFileName.Text = "Name"
        Me.colFileName.Width = 132
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colSize.Width = 70
        '
        'colDateModified
        '
        Me.colDateModified.Text = "Date Modified"
        Me.colDateModified.Width = 126
        '
        'colExtended
        '
        Me.colExtended.Text = "Type"
        Me.colExtended.Width = 90
        '
        'sbFileList
        '
        Me.sbFileList.Location = New System.Drawing.Point(0, 78)
        Me.sbFileList.Name = "sbFileList"
        Me.sbFileList.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpFileListFileCount})
        Me.sbFileList.ShowPanels = True
        Me.sbFileList.Size = New System.Drawing.Size(349, 22)
        Me.sbFileList.SizingGrip = False
        Me.sbFileList.TabIndex = 0
        '
        'sbpFileListFileCount
        '
        Me.sbpFileListFileCount.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpFileListFileCount.Name = "sbpFileListFileCount"
        Me.sbpFileListFileCount.Text = "0 Files"
        Me.sbpFileListFileCount.Width = 349
        '
        'mnuContextFile
        '
        Me.mnuContextFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileListOpen, Me.mnuFileListSendToSeparator, Me.mnuFileListSendTo, Me.MenuItem3, Me.mnuFileListCut, Me.mnuFileListCopy, Me.MenuItem8, Me.mnuFileListDelete, Me.mnuFileListRename, Me.mnuFileListPropertiesSeparator, Me.mnuFileListProperties})
        '
        'mnuFileListOpen
        '
        Me.mnuFileListOpen.DefaultItem = True
        Me.mnuFileListOpen.Index = 0
        Me.mnuFileListOpen.Text = "&Open"
        '
        'mnuFileListSendToSeparator
        '
        Me.mnuFileListSendToSeparator.Index = 1
        Me.mnuFileListSendToSeparator.Text = "-"
        '
        'mnuFileListSendTo
        '
        Me.mnuFileListSendTo.Index = 2
        Me.mnuFileListSendTo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileListSendToLibrary})
        Me.mnuFileListSendTo.Text = "&Send To"
        '
        'mnuFileListSendToLibrary
        '
        Me.mnuFileListSendToLibrary.Index = 0
        Me.mnuFileListSendToLibrary.Text = "&System Library"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 3
        Me.MenuItem3.Text = "-"
        '
        'mnuFileListCut
        '
        Me.mnuFileListCut.Index = 4
        Me.mnuFileListCut.Text = "Cu&t"
        '
        'mnuFileListCopy
        '
        Me.mnuFileListCopy.Index = 5
        Me.mnuFileListCopy.Text = "&Copy"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = "-"
        '
        'mnuFileListDelete
        '
        Me.mnuFileListDelete.Index = 7
        Me.mnuFileListDelete.Text = "&Delete"
        '
        'mnuFileListRename
        '
        Me.mnuFileListRename.Index = 8
        Me.mnuFileListRename.Text = "&Rename"
        '
        'mnuFileListPropertiesSeparator
        '
        Me.mnuFileListPropertiesSeparator.Index = 9
        Me.mnuFileListPropertiesSeparator.Text = "-"
        '
        'mnuFileListProperties
        '
        Me.mnuFileListProperties.Index = 10
        Me.mnuFileListProperties.Text = "&Properties"
        '
        'splHorizontalLeft
        '
        Me.splHorizontalLeft.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.splHorizontalLeft.Cursor = System.Windows.Forms.Cursors.HSplit
        Me.splHorizontalLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.splHorizontalLeft.Location = New System.Drawing.Point(0, 266)
        Me.splHorizontalLeft.Name = "splHorizontalLeft"
        Me.splHorizontalLeft.Size = New System.Drawing.Size(349, 3)
        Me.splHorizontalLeft.TabIndex = 9
        Me.splHorizontalLeft.TabStop = False
        '
        'panTree
        '
        Me.panTree.BackColor = System.Drawing.SystemColors.Window
        Me.panTree.Controls.Add(Me.tvProjectTree)
        Me.panTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTree.Location = New System.Drawing.Point(0, 22)
        Me.panTree.Name = "panTree"
        Me.panTree.Size = New System.Drawing.Size(349, 244)
        Me.panTree.TabIndex = 10
        '
        'tvProjectTree
        '
        Me.tvProjectTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvProjectTree.HideSelection = False
        Me.tvProjectTree.ImageIndex = 0
        Me.tvProjectTree.ImageList = Me.imlFolders
        Me.tvProjectTree.LabelEdit = True
        Me.tvProjectTree.Location = New System.Drawing.Point(0, 0)
        Me.tvProjectTree.Name = "tvProjectTree"
        Me.tvProjectTree.SelectedImageIndex = 0
        Me.tvProjectTree.Size = New System.Drawing.Size(349, 244)
        Me.tvProjectTree.TabIndex = 0
        '
        'imlFolders
        '
        Me.imlFolders.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlFolders.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlFolders.TransparentColor = System.Drawing.Color.Red
        '
        'mnuContextFolder
        '
        Me.mnuContextFolder.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFolderInsertNewFolder, Me.mnuFolderInsertNewFile, Me.mnuFolderInsertExistingFile, Me.mnuFolderInsertStandardSystem, Me.mnuFolderSep1, Me.mnuFolderCut, Me.mnuFolderCopy, Me.mnuFolderPaste, Me.mnuFolderSep2, Me.mnuFolderDelete, Me.mnuFolderRename, Me.mnuFolderSep3, Me.mnuFolderProperties})
        '
        'mnuFolderInsertNewFolder
        '
        Me.mnuFolderInsertNewFolder.Index = 0
        Me.mnuFolderInsertNewFolder.Text = "Insert New Folder"
        '
        'mnuFolderInsertNewFile
        '
        Me.mnuFolderInsertNewFile.Index = 1
        Me.mnuFolderInsertNewFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFolderInsertDsDrawing, Me.mnuFolderInsertExcelSpreadsheet, Me.mnuFolderInsertWordDocument, Me.MenuItem18, Me.mnuFolderInsertValveWizard, Me.mnuFolderInsertDamperSchedule, Me.mnuFolderInsertAirFlowSchedule})
        Me.mnuFolderInsertNewFile.Text = "Insert New File..."
        '
        'mnuFolderInsertDsDrawing
        '
        Me.mnuFolderInsertDsDrawing.Index = 0
        Me.mnuFolderInsertDsDrawing.Text = "DS 2005 Drawing..."
        '
        'mnuFolderInsertExcelSpreadsheet
        '
        Me.mnuFolderInsertExcelSpreadsheet.Index = 1
        Me.mnuFolderInsertExcelSpreadsheet.Text = "Excel Spreadsheet..."
        '
        'mnuFolderInsertWordDocument
        '
        Me.mnuFolderInsertWordDocument.Index = 2
        Me.mnuFolderInsertWordDocument.Text = "Word Document..."
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 3
        Me.MenuItem18.Text = "-"
        '
        'mnuFolderInsertValveWizard
        '
        Me.mnuFolderInsertValveWizard.Index = 4
        Me.mnuFolderInsertValveWizard.Text = "Valve Schedule..."
        '
        'mnuFolderInsertDamperSchedule
        '
        Me.mnuFolderInsertDamperSchedule.Index = 5
        Me.mnuFolderInsertDamperSchedule.Text = "Damper Schedule..."
        '
        'mnuFolderInsertAirFlowSchedule
        '
        Me.mnuFolderInsertAirFlowSchedule.Index = 6
        Me.mnuFolderInsertAirFlowSchedule.Text = "Air Flow Schedule..."
        '
        'mnuFolderInsertExistingFile
        '
        Me.mnuFolderInsertExistingFile.Index = 2
        Me.mnuFolderInsertExistingFile.Text = "Insert Existing File..."
        '
        'mnuFolderInsertStandardSystem
        '
        Me.mnuFolderInsertStandardSystem.Index = 3
        Me.mnuFolderInsertStandardSystem.Text = "Insert Standard System..."
        '
        'mnuFolderSep1
        '
        Me.mnuFolderSep1.Index = 4
        Me.mnuFolderSep1.Text = "-"
        '
        'mnuFolderCut
        '
        Me.mnuFolderCut.Index = 5
        Me.mnuFolderCut.Text = "Cut"
        '
        'mnuFolderCopy
        '
        Me.mnuFolderCopy.Index = 6
        Me.mnuFolderCopy.Text = "Copy"
        '
        'mnuFolderPaste
        '
        Me.mnuFolderPaste.Index = 7
        Me.mnuFolderPaste.Text = "Paste"
        '
        'mnuFolderSep2
        '
        Me.mnuFolderSep2.Index = 8
        Me.mnuFolderSep2.Text = "-"
        '
        'mnuFolderDelete
        '
        Me.mnuFolderDelete.Index = 9
        Me.mnuFolderDelete.Text = "Delete"
        '
        'mnuFolderRename
        '
        Me.mnuFolderRename.Index = 10
        Me.mnuFolderRename.Text = "Rename"
        '
        'mnuFolderSep3
        '
        Me.mnuFolderSep3.Index = 11
        Me.mnuFolderSep3.Text = "-"
        '
        'mnuFolderProperties
        '
        Me.mnuFolderProperties.Index = 12
        Me.mnuFolderProperties.Text = "Folder Properties..."
        '
        'timerPreview
        '
        '
        'mnuContextFilePaste
        '
        Me.mnuContextFilePaste.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileListPaste})
        '
        'mnuFileListPaste
        '
        Me.mnuFileListPaste.Index = 0
        Me.mnuFileListPaste.Text = "&Paste"
        '
        'timerProjectTree
        '
        '
        'mnuToolsControllerCompiler
        '
        Me.mnuToolsControllerCompiler.Index = 12
        Me.mnuToolsControllerCompiler.Text = "Controller Compiler..."
        '
        'frmProjectExplorer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(728, 369)
        Me.Controls.Add(Me.panTree)
        Me.Controls.Add(Me.splHorizontalLeft)
        Me.Controls.Add(Me.panFiles)
        Me.Controls.Add(Me.splVertical)
        Me.Controls.Add(Me.panRight)
        Me.Controls.Add(Me.tbrToolbar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "frmProjectExplorer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Designer Suite 2005"
        Me.panRight.ResumeLayout(False)
        Me.panPreview.ResumeLayout(False)
        Me.panPreviewNeedViewer.ResumeLayout(False)
        Me.panFileProperties.ResumeLayout(False)
        CType(Me.sbPreviewPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFiles.ResumeLayout(False)
        CType(Me.sbpFileListFileCount, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTree.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
