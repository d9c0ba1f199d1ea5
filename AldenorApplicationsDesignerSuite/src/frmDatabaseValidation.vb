' Declares the controls of a Windows Forms dialog as WithEvents fields, and supplies its
' constructor and its Dispose override. The controls are buttons, file and folder name browsers,
' radio buttons, combo boxes, a check box and progress bars. Construction runs the base Form
' constructor, then InitializeComponent. Disposal releases the components container, then lets the
' base form release everything else.
#Region " Imports "

Imports Aldenor.DbManager
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Applications.DesignerSuite.dsPartDescriptionBuilder
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports System.Collections.Generic

Imports System.Drawing.Imaging

Imports System.Drawing
Imports System.Drawing.Drawing2D

#End Region

Partial Public Class frmDatabaseValidation

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Order matters: the base Form must exist before InitializeComponent builds controls on it.
    ''' Any setup that touches a control field belongs after InitializeComponent, or it will hit
    ''' Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call, when managed objects such as the
        ' components container may still be released. When it is False, only the base class runs.
        If disposing Then
            ' components can be Nothing, so it is checked before use. Without the check, Dispose
            ' would throw a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whatever the flag is, so the base form always frees its own handles and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in this class bind to each control's events. Assigning a new
    ''' object to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents btnValidateValveAssemblies As System.Windows.Forms.Button
    Friend WithEvents fnbPartsDatabase As Aldenor.IO.FileNameBrowser
    Friend WithEvents btnPrevalidateObsoleteValveParts As System.Windows.Forms.Button
    Friend WithEvents fnbObsoleteParts As Aldenor.IO.FileNameBrowser
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateValvePartDescriptionsAndSoccBitmaps As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnValidatePartPdfs As System.Windows.Forms.Button
    Friend WithEvents fnbPdfPath As Aldenor.IO.FolderNameBrowser
    Friend WithEvents btnValidateSignalRanges As System.Windows.Forms.Button
    Friend WithEvents optValidatePdfsAllParts As System.Windows.Forms.RadioButton
    Friend WithEvents optValidatePdfsValveParts As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents optValidatePDFsAllPaths As System.Windows.Forms.RadioButton
    Friend WithEvents optValidatePDFsSinglePath As System.Windows.Forms.RadioButton
    Friend WithEvents grpValidations As System.Windows.Forms.GroupBox
    Friend WithEvents fnbPdfDestPath As Aldenor.IO.FolderNameBrowser
    Friend WithEvents chkPdfValidationCopyFiles As System.Windows.Forms.CheckBox
    Friend WithEvents cbxValveValidateDatabaseName As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnGenerateSoccLItmRows As System.Windows.Forms.Button
    Friend WithEvents gpGenerateSoccRows As System.Windows.Forms.GroupBox
    Friend WithEvents fnbIxvotoDbManager As Aldenor.IO.FolderNameBrowser
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxPdfValidateDatabaseName As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents fnbTacPricingToolXls As Aldenor.IO.FileNameBrowser
    Friend WithEvents btnTacPricingToolImport As System.Windows.Forms.Button
    Friend WithEvents pbTacPricingImport As System.Windows.Forms.ProgressBar
    Friend WithEvents lblTacPricingStatus As System.Windows.Forms.Label
    Friend WithEvents btnImportDsPartsToSql As System.Windows.Forms.Button
    Friend WithEvents btnRunTacPricingReports As System.Windows.Forms.Button
    Friend WithEvents btnRunDsSoccTaskRates As System.Windows.Forms.Button
    Friend WithEvents btnRunDsTacMergedReport As System.Windows.Forms.Button
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
#End Region

End Class
