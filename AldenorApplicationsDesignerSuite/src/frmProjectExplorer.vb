' Declares the fields of a partial Windows Forms form that implements IProjectExplorerForm,
' covering its controls and its private state. The controls include a main menu with many items,
' two context menus, a toolbar, panels separated by splitters, a tree view, a list view with file
' name, size and date columns, status bars, image lists, two UI timers, a rich text box and a
' Visio viewer ActiveX control. The controls are declared Friend WithEvents, so handler methods
' elsewhere in the class that use Handles clauses bind to them automatically. The private fields
' below the region hold clipboard state, a folder node waiting to be resorted, preview file paths,
' the last list column clicked, and a file-system watcher with its own flag and timer. The Imports
' bring Office interop under the aliases Excel and Access, plus OleDb, SqlClient, ADODB and
' System.IO, for code elsewhere in the class.
Imports Microsoft.VisualStudio.CommandBars

Imports Aldenor.Data
Imports Aldenor.DbManager

Imports System.Data.OleDb
Imports System.IO
Imports System.Data.SqlClient

Imports ADODB


Imports Excel = Microsoft.Office.Interop.Excel
Imports Access = Microsoft.Office.Interop.Access

Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm

    ''' <summary>
    ''' These menu items sit outside the designer region but are still WithEvents fields. Assigning
    ''' a new MenuItem to one of them detaches every Handles-bound handler from the old instance and
    ''' attaches it to the new one, so replacing an item at run time keeps its Click wiring.
    ''' </summary>
    Friend WithEvents mnuToolsRescanPartsInDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSepWorkPlaceTech As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsWorkPlaceTech As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsFenratraTopParts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpUsersGuide As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsLicenseAccountReports As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpReleaseNotes As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSystemCategoryTree As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsUpdatePricesForParts As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsImportToSql As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsControllerCompiler As System.Windows.Forms.MenuItem
#Region " WINDOWS GENERATED CODE "
    ''' <summary>
    ''' ActiveX-hosting wrapper control. Like any ActiveX control in Windows Forms, it needs the UI
    ''' thread to be single-threaded apartment, and its interop assembly must be present when the
    ''' form is built.
    ''' </summary>
    Friend WithEvents msVisioViewer As AxVisioViewer.AxViewer
    ''' <summary>
    ''' Designer container. Components added to it are disposed together when the container is
    ''' disposed, so a component created outside it must be disposed separately.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' MainMenu, MenuItem, ContextMenu, ToolBar and StatusBar are the older Windows Forms classes,
    ''' not the Strip variants. Their items live in MenuItems, Buttons or Panels collections, and
    ''' their clicks come through each item's Click event or the toolbar's ButtonClick event.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuView As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTools As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileNewProject As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpenProject As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileCloseProject As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileUpdateLicense As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileMruSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileMruSeparatorBottom As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Each Splitter resizes the docked control that comes just before it in docking order.
    ''' Changing the order of panels in the Controls collection therefore changes which panel a
    ''' splitter drags.
    ''' </summary>
    Friend WithEvents panFiles As System.Windows.Forms.Panel
    Friend WithEvents panTree As System.Windows.Forms.Panel
    Friend WithEvents splVertical As System.Windows.Forms.Splitter
    ''' <summary>
    ''' Nodes in this tree take their icons from the image list assigned to it, by index or key.
    ''' Removing or reordering images in that list shifts the icons of existing nodes.
    ''' </summary>
    Friend WithEvents tvProjectTree As System.Windows.Forms.TreeView
    Friend WithEvents imlFolders As System.Windows.Forms.ImageList
    Friend WithEvents mnuContextFolder As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFolderSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderSep3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderPaste As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderProperties As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A StatusBar shows its StatusBarPanel items only when ShowPanels is True. Otherwise it shows
    ''' its Text property alone.
    ''' </summary>
    Friend WithEvents sbFileList As System.Windows.Forms.StatusBar
    ''' <summary>
    ''' The column headers declared below only appear when the list view's View is set to Details.
    ''' </summary>
    Friend WithEvents lvFileList As System.Windows.Forms.ListView
    Friend WithEvents colFileName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDateModified As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuContextFile As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFileListOpen As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListCopy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListDelete As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListRename As System.Windows.Forms.MenuItem
    Friend WithEvents sbpFileListFileCount As System.Windows.Forms.StatusBarPanel
    ''' <summary>
    ''' Despite the sbp prefix, this field is a whole StatusBar, while the next field, with the sb
    ''' prefix, is a single panel. Go by the declared types when wiring them.
    ''' </summary>
    Friend WithEvents sbpPreview As System.Windows.Forms.StatusBar
    Friend WithEvents sbPreviewPanel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents panPreviewNeedViewer As System.Windows.Forms.Panel
    Friend WithEvents lblPreviewNotAvailable As System.Windows.Forms.Label
    Friend WithEvents lblPreviewLoading As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' A LinkLabel raises LinkClicked rather than relying on Click alone, so a handler for opening
    ''' the link must handle that event.
    ''' </summary>
    Friend WithEvents lblPreviewViewerInformation As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Clicks on toolbar buttons arrive as one ButtonClick event on the toolbar, carrying the
    ''' button that was clicked. Button images come from the ImageIndex of each button into the
    ''' image list assigned to the toolbar.
    ''' </summary>
    Friend WithEvents tbrToolbar As System.Windows.Forms.ToolBar
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewFilePreview As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewAllFiles As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertNewFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertDsDrawing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertExcelSpreadsheet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertWordDocument As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertValveWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertDamperSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertAirFlowSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertExistingFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFolderInsertStandardSystem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertNewFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertExistingFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertStandardSystem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsetDsDrawing As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertExcelSpreadsheet As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertWordDocument As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertValveWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertDamperSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileInsertAirFlowSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuViewProjectProperties As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows.Forms.Timer ticks through the UI message loop. Its Tick handler runs on the UI
    ''' thread and can touch controls directly, but it does not tick while that thread is busy.
    ''' </summary>
    Friend WithEvents timerPreview As System.Windows.Forms.Timer
    Friend WithEvents mnuToolsTest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsUpdateProjectScan As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsPrintManager As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsPageWizard As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsRevisionNotes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsTableOfContents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSiteManager As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDsre As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsShapeTest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsClearProjectDatabase As System.Windows.Forms.MenuItem
    Friend WithEvents colExtended As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuToolsValveSchedule As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsPdfFiles As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileProfileEditor As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListPropertiesSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListProperties As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListSendToLibrary As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListSendTo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileListSendToSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents panFileProperties As System.Windows.Forms.Panel
    Friend WithEvents splHorizontalLeft As System.Windows.Forms.Splitter
    Friend WithEvents splHorizontalRight As System.Windows.Forms.Splitter
    Friend WithEvents panRight As System.Windows.Forms.Panel
    Friend WithEvents panPreview As System.Windows.Forms.Panel
    ''' <summary>
    ''' Rich text box; text assigned through its Rtf property must be valid RTF, or an
    ''' ArgumentException is thrown.
    ''' </summary>
    Friend WithEvents rtfFileProperties As System.Windows.Forms.RichTextBox
    Friend WithEvents mnuToolsDiagnosticSeparator As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDiagnostic As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsOptions As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsBrowsePartsList As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsRunImportScript As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDatabaseManager As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsValidateDatabase As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Second file-list context menu, separate from mnuContextFile, holding only the paste entry
    ''' and a separator.
    ''' </summary>
    Friend WithEvents mnuContextFilePaste As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFileListPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsValveLegend As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Second UI-thread timer, with the same threading behaviour as timerPreview.
    ''' </summary>
    Friend WithEvents timerProjectTree As System.Windows.Forms.Timer
    Friend WithEvents mnuToolsBrowsePartsActuators As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsBrowsePartsValves As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsBrowsePartsAll As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsActuatorDrawingTest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsBrowsePartsSensors As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsSensorV4DrawingTest As System.Windows.Forms.MenuItem
    Friend WithEvents mnuToolsDescriptionUpdateReport As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem

#End Region

    ' Clipboard holds a folder (such as an 'ACDC Block' folder; you can
    ' cut, delete, copy or paste the entire 'ACDC Block' folder)
    Private mintClipboardStatus As ClipboardStatusType
    ''' <summary>
    ''' Folder node paired with mintClipboardStatus. Both fields start as their defaults (Nothing
    ''' and the enum's zero value) until a clipboard action sets them.
    ''' </summary>
    Private mtnClipboardFolder As ProjectTreeNode

    ''' <summary>
    ''' Starts as Nothing; any code that reads it must allow for that case.
    ''' </summary>
    Private mtnFolderToResort As ProjectTreeNode
    ''' <summary>
    ''' String fields start as Nothing, not an empty string. A check written as = "" in Visual Basic
    ''' treats both alike, but String.IsNullOrEmpty or Is Nothing must be chosen deliberately.
    ''' </summary>
    Private mstrPreviewFileToShow As String

    ''' <summary>
    ''' Starts at 0, which is also the index of the first column. Before any click, it already
    ''' matches a click on column 0.
    ''' </summary>
    Private lvFileList_LastColumnClicked As Integer

    ' Used to watch the project folder, even though it's one level deep
    Private mvarFileWatcher As System.IO.FileSystemWatcher
    ''' <summary>
    ''' Starts as False. FileSystemWatcher raises its events on thread-pool threads unless
    ''' SynchronizingObject is set, while mvarFswTimer ticks on the UI thread, so this flag is the
    ''' value shared between those threads.
    ''' </summary>
    Private mvarFswEventOccured As Boolean
    ''' <summary>
    ''' Not declared WithEvents, unlike the designer timers, so its Tick handler must be attached
    ''' with AddHandler and is not released by reassigning the field. Disposing it is also not
    ''' covered by the components container unless it is added there.
    ''' </summary>
    Private mvarFswTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Second preview path string, separate from mstrPreviewFileToShow, and likewise Nothing until
    ''' assigned.
    ''' </summary>
    Private mstrPreviewFileFullPath As String

End Class
