' Holds one part of the options dialog form: its constructor, its disposal, and the control fields
' that the rest of the class works with. Construction runs InitializeComponent before anything
' else, and disposal releases the components container before handing off to the base Form. The
' control fields cover tabs for general settings, folder and template paths, PDF folders, the
' parts database and a nested user database tab set. Each control is a Friend WithEvents field, so
' handlers bound with Handles clauses follow whichever control the field holds.
Option Explicit On

Partial Public Class frmOptions
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' InitializeComponent must run first, because every control field below starts as Nothing and
  ''' any code that touches one before this call would fail.
  ''' </summary>
  Public Sub New()
    InitializeComponent()
  End Sub

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    ' The disposing flag is True only on an explicit Dispose call, so the components container is
    ' released then and not when disposal happens during finalization.
    If disposing Then
      ' The Nothing check covers a form whose components container was never created, where
      ' calling Dispose would throw.
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    ' Runs whether or not disposing is True and after the container is released, so the base Form
    ' still cleans up its own window and child controls.
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  ''' <summary>
  ''' WithEvents lets Handles clauses in this class attach to the control, and assigning a new
  ''' control to one of these fields moves those handlers to the new control.
  ''' </summary>
  Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
  Friend WithEvents tbpPaths As System.Windows.Forms.TabPage
  Friend WithEvents tbpPdfFiles As System.Windows.Forms.TabPage
  Friend WithEvents grpGeneralIgnoreCache As System.Windows.Forms.GroupBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  ''' <summary>
  ''' Folder pickers use FolderNameBrowser, while single-file settings such as the schedule and
  ''' drawing templates use FileNameBrowser, so a setting keeps its browser type when it is moved.
  ''' </summary>
  Friend WithEvents fnbProjectPath As Aldenor.IO.FolderNameBrowser
  Friend WithEvents fnbLibraryPath As Aldenor.IO.FolderNameBrowser
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents fnbDamperSchedule As Aldenor.IO.FileNameBrowser
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents fnbAirFlowSchedule As Aldenor.IO.FileNameBrowser
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents fnbValveSchedule As Aldenor.IO.FileNameBrowser
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents fnbTableOfContents As Aldenor.IO.FileNameBrowser
  Friend WithEvents fnbBlankDrawing As Aldenor.IO.FileNameBrowser
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents Label10 As System.Windows.Forms.Label
  Friend WithEvents grpFolderPaths As System.Windows.Forms.GroupBox
  Friend WithEvents grpTemplateFiles As System.Windows.Forms.GroupBox
  Friend WithEvents tbpPartsDatabase As System.Windows.Forms.TabPage
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents fnbValveLegend As Aldenor.IO.FileNameBrowser
  Friend WithEvents chkAutoUpdate As System.Windows.Forms.CheckBox
  ''' <summary>
  ''' A NumericUpDown Value is a Decimal kept between Minimum and Maximum, so code that uses it as a
  ''' count of recent files has to convert it.
  ''' </summary>
  Friend WithEvents nudMruFiles As System.Windows.Forms.NumericUpDown
  ''' <summary>
  ''' These two RadioButtons clear each other only while they share a parent container, so moving
  ''' one to another group box would let both be checked.
  ''' </summary>
  Friend WithEvents opObeyCache As System.Windows.Forms.RadioButton
  Friend WithEvents optIgnoreCache As System.Windows.Forms.RadioButton
  Friend WithEvents fnbPdfLocal1 As Aldenor.IO.FolderNameBrowser
  Friend WithEvents fnbPdfLocal2 As Aldenor.IO.FolderNameBrowser
  Friend WithEvents fnbPdfLocal3 As Aldenor.IO.FolderNameBrowser
  Friend WithEvents fnbPdfLocal4 As Aldenor.IO.FolderNameBrowser
  Friend WithEvents grpPdfLocalPaths As System.Windows.Forms.GroupBox
  Friend WithEvents fnbPartsDatabaseFile As Aldenor.IO.FileNameBrowser
  Friend WithEvents fnbUserDatabase As Aldenor.IO.FileNameBrowser
  Friend WithEvents Label13 As System.Windows.Forms.Label
  ''' <summary>
  ''' This TabControl is nested inside the tbpUserDatabase page, so selecting one of its pages does
  ''' not change which page of TabControl1 is shown.
  ''' </summary>
  Friend WithEvents tabUserDatabase As System.Windows.Forms.TabControl
  Friend WithEvents tbpUserDbGeneral As System.Windows.Forms.TabPage
  Friend WithEvents tbpUserDbTrades As System.Windows.Forms.TabPage
  Friend WithEvents tbpUserDbSoftwareFiles As System.Windows.Forms.TabPage
  Friend WithEvents tbpUserDbSoftwareTags As System.Windows.Forms.TabPage
  Friend WithEvents lvTrades As System.Windows.Forms.ListView
  Friend WithEvents btnTradeRemove As System.Windows.Forms.Button
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label15 As System.Windows.Forms.Label
  Friend WithEvents txtTradeToAdd As System.Windows.Forms.TextBox
  Friend WithEvents btnTradeAdd As System.Windows.Forms.Button
  Friend WithEvents Label16 As System.Windows.Forms.Label
  ''' <summary>
  ''' A column header's position in its ListView sets which SubItems index it shows, so reordering
  ''' columns changes where each item's values appear.
  ''' </summary>
  Friend WithEvents colTradesTrade As System.Windows.Forms.ColumnHeader
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
  Friend WithEvents btnSoftwareFilesAdd As System.Windows.Forms.Button
  Friend WithEvents txtSoftwareFileToAdd As System.Windows.Forms.TextBox
  Friend WithEvents Label17 As System.Windows.Forms.Label
  Friend WithEvents btnSoftwareFilesRemove As System.Windows.Forms.Button
  Friend WithEvents lvSoftwareFiles As System.Windows.Forms.ListView
  Friend WithEvents colSoftwareFilesFile As System.Windows.Forms.ColumnHeader
  Friend WithEvents colSoftwareFilesDescription As System.Windows.Forms.ColumnHeader
  Friend WithEvents Label18 As System.Windows.Forms.Label
  Friend WithEvents txtSoftwareFileDescriptionToAdd As System.Windows.Forms.TextBox
  Friend WithEvents Label19 As System.Windows.Forms.Label
  Friend WithEvents lvSoftwareTags As System.Windows.Forms.ListView
  Friend WithEvents btnSoftwareTagAdd As System.Windows.Forms.Button
  Friend WithEvents btnSoftwareTagRemove As System.Windows.Forms.Button
  ''' <summary>
  ''' The five tag columns map in order to SubItems 0 through 4 of each lvSoftwareTags item.
  ''' </summary>
  Friend WithEvents colSoftwareTagsPtType As System.Windows.Forms.ColumnHeader
  Friend WithEvents colSoftwareTagsPointName As System.Windows.Forms.ColumnHeader
  Friend WithEvents btnSoftwareTagEdit As System.Windows.Forms.Button
  Friend WithEvents colSoftwareTagsDescription As System.Windows.Forms.ColumnHeader
  Friend WithEvents colSoftwareTagsUnitsEnglish As System.Windows.Forms.ColumnHeader
  Friend WithEvents colSoftwareTagsUnitsMetric As System.Windows.Forms.ColumnHeader
  Friend WithEvents tbpUserDatabase As System.Windows.Forms.TabPage
  ''' <summary>
  ''' The parts database settings get their own nested TabControl, with separate pages for
  ''' subscribing and for general options.
  ''' </summary>
  Friend WithEvents tabPartsDatabase As System.Windows.Forms.TabControl
  Friend WithEvents tbpPartsDatabaseSubscribe As System.Windows.Forms.TabPage
  Friend WithEvents tbpPartsDatabaseGeneral As System.Windows.Forms.TabPage
  Friend WithEvents optPartsDatabaseSubscribeInternet As System.Windows.Forms.RadioButton
  Friend WithEvents fnbPartsDatabaseSubscribeLocal As Aldenor.IO.FileNameBrowser
  Friend WithEvents optPartsDatabaseSubscribeLocal As System.Windows.Forms.RadioButton
  Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
  Friend WithEvents chkTopParts As System.Windows.Forms.CheckBox
  Friend WithEvents chkTestedParts As System.Windows.Forms.CheckBox
  Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
  Friend WithEvents btnPdfFindAll As System.Windows.Forms.Button
  Friend WithEvents Label20 As System.Windows.Forms.Label
  ''' <summary>
  ''' This is a ListViewEx, unlike the standard ListView used for trades, software files and tags,
  ''' so code that depends on its extra members has to keep this field type.
  ''' </summary>
  Friend WithEvents lvxDiscountMultipliers As Aldenor.Windows.Forms.Controls.ListViewEx
  Friend WithEvents colDiscountMultipliersVendor As System.Windows.Forms.ColumnHeader
  Friend WithEvents colDiscountMultipliersDiscountCode As System.Windows.Forms.ColumnHeader
  Friend WithEvents colDiscountMultipliersMultiplier As System.Windows.Forms.ColumnHeader
  Friend WithEvents txtDiscountMultiplierListViewEditField As System.Windows.Forms.TextBox
  Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
  Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
  Friend WithEvents chkAutoScanOnSave As System.Windows.Forms.CheckBox
  Friend WithEvents chkAutoScanPrompt As System.Windows.Forms.CheckBox
  Friend WithEvents Label21 As System.Windows.Forms.Label
  Friend WithEvents fnbDbManagerPath As Aldenor.IO.FolderNameBrowser
  Friend WithEvents cbxPartsDatabaseSubscribeDatabaseName As System.Windows.Forms.ComboBox
  Friend WithEvents grpPartsDatabaseSubscribeFrom As System.Windows.Forms.GroupBox
  ''' <summary>
  ''' The None option sits in the subscribe source group next to the internet and local choices, so
  ''' checking it clears whichever source was chosen.
  ''' </summary>
  Friend WithEvents optPartsDatabaseSubscribeNone As System.Windows.Forms.RadioButton
  Friend WithEvents grpPartsDatabaseSubscribeSaveAs As System.Windows.Forms.GroupBox
  Friend WithEvents optPartsDatabaseSubscribeSaveAnother As System.Windows.Forms.RadioButton
  Friend WithEvents fnbPartsDatabaseSubscribeSaveFileName As Aldenor.IO.FileNameBrowser
  Friend WithEvents optPartsDatabaseSubscribeSaveCurrent As System.Windows.Forms.RadioButton
  Friend WithEvents btnPartsDatabaseOpenDbManager As System.Windows.Forms.Button
  Friend WithEvents btnPartsDatabaseCheckForUpdates As System.Windows.Forms.Button
  Friend WithEvents Label11 As System.Windows.Forms.Label

  ''' <summary>
  ''' Private reference to a frmProjectExplorer, held by this form separately from its controls and
  ''' not released by Dispose above.
  ''' </summary>
  Private mvarProjectExplorerForm As frmProjectExplorer

End Class
