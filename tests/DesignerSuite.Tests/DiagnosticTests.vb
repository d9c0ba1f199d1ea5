Imports System.Data
Imports System.Reflection
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Data
Imports Excel = Microsoft.Office.Interop.Excel
Imports Visio = Microsoft.Office.Interop.Visio

' Tools > Diagnostic (J45-J58) and Help > About (J59), run as a user runs them: the main window
' behind the licence (set by the test's own call) with [misc] DeveloperMode=True and the TAC
' catalog's connection strings under [database], the menu item's handler, then the buttons of the
' form it opens. The reports go to the code's own paths; C:\Temp\
' is the folder C:/Temp under the application folder (made here as the build makes it in the program's
' output folder), which is the current folder until a project is opened.
Public Class DiagnosticTests
    Implements IDisposable

    Private ReadOnly mlstMessages As New List(Of String)
    Private ReadOnly mqueDialogs As New Queue(Of Action(Of Form))
    Private mintButton As Integer
    Private WithEvents mtmr As New Timer With {.Interval = 100}

    Public Sub New()
        StartBehindLicence()
        Directory.CreateDirectory("C:/Temp")
        mtmr.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each frm As frmProjectExplorer In Application.OpenForms.OfType(Of frmProjectExplorer).ToList()
            If gDsGlobals.Project.IsProjectOpen Then frm.mnuFileCloseProject.PerformClick()
            frm.Close()
        Next
        mtmr.Dispose()
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            frm.Dispose()
        Next
        Directory.SetCurrentDirectory(AppPath())
    End Sub

    ' Message boxes are read and answered with button mintButton (0: OK); other modal dialogs get the
    ' next queued action.
    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not frm.Visible Then Continue For
            Dim fldText As FieldInfo = frm.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            If fldText IsNot Nothing Then
                mlstMessages.Add(CStr(fldText.GetValue(frm)))
                CType(frm.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(frm), Button())(mintButton).PerformClick()
            ElseIf frm.Modal AndAlso mqueDialogs.Count > 0 Then
                frm.BeginInvoke(mqueDialogs.Dequeue(), frm)
            End If
        Next
    End Sub

    ' The main window (strCmdArgs as on its command line) with DeveloperMode on, the Tools menu popped up.
    Private Function MainWindow(ByVal ParamArray strCmdArgs() As String) As frmProjectExplorer
        gstrCmdArgs = strCmdArgs
        gDsGlobals.Application.IniFile.WriteEntry("misc", "DeveloperMode", "True")
        For Each strKey As String In {"TacImportToSql", "TacValidation", "TacReports"}
            gDsGlobals.Application.IniFile.WriteEntry("database", strKey, "Data Source=sqlserver.example,1433;Initial Catalog=TAC")
        Next
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Popup(frm.mnuTools)
        Assert.True(frm.mnuToolsDiagnostic.Visible)
        Return frm
    End Function

    ' The form a Tools > Diagnostic item of the main window opens.
    Private Function OpenTool(Of T As Form)(ByVal fnItem As Func(Of frmProjectExplorer, MenuItem)) As T
        fnItem(MainWindow()).PerformClick()
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    Private Shared Function Rows(ByVal strDb As String, ByVal strSql As String) As DataTable
        Dim strError As String = ""
        Dim dt As DataTable = New SwDbConnection(strDb).ExecuteDataTable(strSql, "T", strError)
        Assert.Equal("", strError)
        Return dt
    End Function

    Private Function TacRows(ByVal strTable As String) As String()
        Return Rows(AppPath() & "TAC.db", "SELECT * FROM " & strTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(1))).ToArray()
    End Function

    ' A workbook in the Excel stand-in's format: each sheet is "Name;row;row", cells of a row split by "|".
    Private Shared Sub SaveBook(ByVal strFile As String, ByVal ParamArray astrSheets() As String)
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        Dim xl As New Excel.Application
        Dim wb As Excel.Workbook = xl.Workbooks.Add()
        For intSheet As Integer = 0 To astrSheets.Length - 1
            Dim astrRows() As String = astrSheets(intSheet).Split(";"c)
            Dim ws As Excel.Worksheet = If(intSheet < wb.Worksheets.Count, wb.Worksheets(intSheet + 1), wb.Worksheets.Add(After:=wb.Worksheets(wb.Worksheets.Count)))
            ws.Name = astrRows(0)
            For intRow As Integer = 1 To astrRows.Length - 1
                Dim astrCells() As String = astrRows(intRow).Split("|"c)
                For intCol As Integer = 0 To astrCells.Length - 1
                    Dim dbl As Double
                    If astrCells(intCol) <> "" Then ws.Cells(intRow, intCol + 1).Value = If(Double.TryParse(astrCells(intCol), dbl), CObj(dbl), astrCells(intCol))
                Next
            Next
        Next
        While wb.Worksheets.Count > astrSheets.Length
            wb.Worksheets(wb.Worksheets.Count).Delete()
        End While
        wb.SaveAs(strFile)
        xl.Quit()
    End Sub

    Private Shared Function Sheet(ByVal strFile As String) As Excel.Worksheet
        Return New Excel.Application().Workbooks.Open(strFile).Worksheets(1)
    End Function

    ' The drawing program is not running: DsForDrawings has no Visio application to hand the tools.
    Private Shared Sub NoDrawingProgram()
        GetType(DsForDrawings).GetField("mvisApplication", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, Nothing)
    End Sub

    ' A drawing of one page in a project made from the Default Profile, open in the Visio stand-in and
    ' loaded as the drawing program loads it (DsForDrawings.Document_OnLoad).
    Private Function OpenDrawing(ByVal strShapesXml As String) As Visio.Document
        Dim strDs2 As String = NewProject("DiagnosticDrawing")
        Dim strFile As String = Path.Combine(Path.GetDirectoryName(strDs2), "01Drawings", "Plans.vsd")
        File.WriteAllText(strFile, "<VisioDocument><Masters/><Pages><Page ID=""0"" Name=""Page-1"">" & strShapesXml & "</Page></Pages></VisioDocument>")
        Dim visDoc As Visio.Document = New Visio.Application().Documents.Open(strFile)
        Assert.Equal("", New DsForDrawings().Document_OnLoad(visDoc, strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))
        Return visDoc
    End Function

    ' J46: the valve, signal range, PDF and pre-obsolete reports on a copy of the parts database that
    ' holds one assembly whose actuator is missing; one PDF the parts name is not in the PDF folder.
    <Fact>
    Public Sub J46_ValidatePartsDatabase()
        Dim strParts As String = CopyOf(AppPath() & "Db\Parts.mdb")
        Dim strError As String = ""
        Call New SwDbConnection(strParts).ExecuteNonQuery("INSERT INTO Parts_ValveAssemblies (MfgID, MfgPartNumber, DatabaseName, ValvePartBody, ValvePartActuator) VALUES ('TAC', 'VF-7213-999-4-04', 'TAC', 'VB-7213-0-4-04', 'MA-999')", strError)
        Dim strPdfFolder As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(strPdfFolder)
        File.WriteAllText(Path.Combine(strPdfFolder, "F-27292.pdf"), "%PDF-1.4")

        Dim frm As frmDatabaseValidation = OpenTool(Of frmDatabaseValidation)(Function(w) w.mnuToolsValidateDatabase)
        frm.fnbPartsDatabase.FileName = strParts
        frm.btnValidateValveAssemblies.PerformClick()
        frm.btnValidateSignalRanges.PerformClick()
        frm.optValidatePdfsAllParts.Checked = True
        frm.optValidatePDFsSinglePath.Checked = True
        frm.fnbPdfPath.FolderName = strPdfFolder
        frm.btnValidatePartPdfs.PerformClick()
        frm.fnbObsoleteParts.FileName = strPdfFolder & "/Obsolete Parts.xls"
        SaveBook(frm.fnbObsoleteParts.FileName, "Obsolete;MfgPartNumber|PartType;MA-418|Actuator")
        frm.btnPrevalidateObsoleteValveParts.PerformClick()

        Dim strAssemblies As String = File.ReadAllText("C:/Temp/Valve Validation (Assemblies).csv")
        Assert.Contains("TAC,VF-7213-418-4-04,1,MA-418,1,1,VB-7213-0-4-04,1,1, 0", strAssemblies)
        Assert.Contains("TAC,VF-7213-999-4-04,0,MA-999,0,0,VB-7213-0-4-04,1,1, 3", strAssemblies)
        Assert.Contains("TAC,Actuator,MA-418,1,0", File.ReadAllText("C:/Temp/Valve Validation (Bodies and Actuators).csv"))
        Assert.Contains("VF-7213-418-4-04,VB-7213-0-4-04,MA-418,Electric,Two Position,Floating,Vac,""24 Vac"",""24 Vac"",0", File.ReadAllText("C:/Temp/Valve Signal Range Validation.csv"))
        Dim strPdfReport As String = File.ReadAllText("C:/Temp/PDF Validation.csv")
        Assert.Contains("F-27292.PDF,2,1,0,0,0," & Path.Combine(strPdfFolder, "F-27292.pdf"), strPdfReport)
        Assert.Contains("F-26642-I.PDF,1,0,1,0,1,", strPdfReport)
        Assert.Equal({"F-27292.PDF," & Date.Today.ToShortDateString()}, File.ReadAllLines("C:/Temp/PDF Manifest.csv"))
        frm.optValidatePdfsValveParts.Checked = True
        frm.cbxPdfValidateDatabaseName.SelectedItem = "BELIMO"
        frm.btnValidatePartPdfs.PerformClick()
        Assert.Equal({"B215-S.PDF", "LF24-SR-O.PDF"}, File.ReadAllLines("C:/Temp/PDF Validation.csv").Skip(1).Select(Function(strLine) strLine.Split(","c)(0)).OrderBy(Function(strPdf) strPdf))
        Assert.Equal({"Assembly, Assembly Obsolete, Body, Body Obsolete, Actuator, Actuator Obsolete", "VF-7213-418-4-04,0,VB-7213-0-4-04,0,MA-418,1"}, File.ReadAllLines("C:/Temp/Valve Pre-Obsolete Report.csv"))
        Assert.DoesNotContain(mlstMessages, Function(s) s.StartsWith("Error"))
    End Sub

    ' J47: the DS vs. TAC reports on the TAC catalog stand-in, then the two imports, which replace their
    ' table's rows with the price workbook's and the parts database's, and the merged report on them.
    ' A price workbook that is not there clears nothing.
    <Fact>
    Public Sub J47_DsVsTacPricing()
        Dim strTac As String = CopyOf(AppPath() & "TAC.db")
        Try
            Dim frm As frmDatabaseValidation = OpenTool(Of frmDatabaseValidation)(Function(w) w.mnuToolsValidateDatabase)
            Dim strPricingTool As String = frm.fnbTacPricingToolXls.FileName
            frm.fnbTacPricingToolXls.FileName = "C:\Program Files\Designer Suite 2005\Db\IA Series Pricing Tool 2008.xls"
            frm.btnTacPricingToolImport.PerformClick()
            Assert.Contains("Unable to open workbook", mlstMessages.Last())
            Assert.Equal(3, TacRows("PartsPricingTool").Length)

            frm.btnRunTacPricingReports.PerformClick()
            frm.btnRunDsTacMergedReport.PerformClick()
            Assert.Equal({"MA-418", "VB-7213-0-4-04"}, {Sheet(AppPath() & "Temp\PartsInBoth.xls").Cells(2, 1).Value, Sheet(AppPath() & "Temp\PartsInBoth.xls").Cells(3, 2).Value})
            Assert.Equal("MNB-1000", Sheet(AppPath() & "Temp\PartsOnlyInTacPricing (New Parts).xls").Cells(2, 3).Value)
            Assert.Equal("TS-5711-850", Sheet(AppPath() & "Temp\PartsOnlyInDs (Obsolete Parts).xls").Cells(2, 2).Value)
            Assert.Equal("TS-5711-850", Sheet(AppPath() & "Temp\PartsMergedTacAndDs (All Parts).xls").Cells(4, 1).Value)
            frm.btnRunDsSoccTaskRates.PerformClick()
            Assert.Contains("Actuators,1,Min,0.50,0.25,0.00,0.00,0.00,0.00,1.00,", File.ReadAllText(AppPath() & "Temp/PartReport.csv"))

            SaveBook(strPricingTool, "Summary;Total|||MA-418|All parts|152", _
                "Actuators;Category|Supplier||Part Number|Description|List Price;Valve Actuators|TAC||MA-418|Actuator, 2-position|152")
            frm.fnbTacPricingToolXls.FileName = strPricingTool
            frm.btnTacPricingToolImport.PerformClick()
            Assert.Equal("Importing from Worksheet 'Actuators'", frm.lblTacPricingStatus.Text)
            Assert.Equal({"Actuator, 2-position"}, TacRows("PartsPricingTool"))
            frm.btnImportDsPartsToSql.PerformClick()
            Assert.Equal({"VB-7213-0-4-04", "VB-7213-0-4-06", "MA-418", "VF-7213-418-4-04", "TS-5711-850", "TS-5721-850", "B215", "LF24-SR", "B215+LF24-SR"}, TacRows("PartsDs"))
            frm.btnRunDsTacMergedReport.PerformClick()
            Assert.Equal("B215", Sheet(AppPath() & "Temp\PartsMergedTacAndDs (All Parts).xls").Cells(2, 1).Value)
            Assert.DoesNotContain(mlstMessages, Function(strText) strText.StartsWith("Cannot import"))
        Finally
            File.Copy(strTac, AppPath() & "TAC.db", True)
        End Try
    End Sub

    ' J48: the Pelco price list replaces its rows in the TAC catalog stand-in. A missing workbook deletes nothing.
    <Fact>
    Public Sub J48_ImportPriceListsToSql()
        Dim strTac As String = CopyOf(AppPath() & "TAC.db")
        Try
            Dim frm As frmDatabaseImportToSql = OpenTool(Of frmDatabaseImportToSql)(Function(w) w.mnuToolsImportToSql)
            File.Delete(frm.fnbPelcoPriceList.FileName.Replace("\", "/"))
            frm.btnPelcoPriceListImport.PerformClick()
            Assert.Contains("Unable to open workbook", mlstMessages.Last())
            Assert.Equal({"CC3701H-2"}, TacRows("PartsSecurity"))

            SaveBook(frm.fnbPelcoPriceList.FileName, "Cameras;|Part|Description||List|||||Type||Category|Family;|CC3701H-2X|Camera, day/night||465|||||Camera||Video|Spectra")
            frm.btnPelcoPriceListImport.PerformClick()
            Assert.Equal("Importing from Worksheet 'Cameras'", frm.lblStatus.Text)
            Assert.Equal({"CC3701H-2X"}, TacRows("PartsSecurity"))
            Assert.Equal(New Object() {"Video", "Camera"}, Rows(AppPath() & "TAC.db", "SELECT ProductCategory, ProductType FROM PartsSecurity").Rows(0).ItemArray)
        Finally
            File.Copy(strTac, AppPath() & "TAC.db", True)
        End Try
    End Sub

    ' J46, SOCC rows from the Ixvoto workbooks in the folder the form names: each kind of part gets its
    ' own SOCC reference code (VALB body, VALE actuator, VALV assembly) and its L_ITM list price.
    <Fact>
    Public Sub SoccRowsCodeEachKindOfPartAndTakeItsListPrice()
        Dim frm As frmDatabaseValidation = OpenTool(Of frmDatabaseValidation)(Function(w) w.mnuToolsValidateDatabase)
        Dim strFolder As String = frm.fnbInvensysDbManager.FolderName.Replace("\", "/") & "/"
        SaveBook(strFolder & "Ixvoto-Parts.xls", "L_ITM;Import|P_PART_NR|P_LIST;x|MA-418|152;x|VF-7213-418-4-04|362")
        SaveBook(strFolder & "Ixvoto-ValveBodies.xls", "Valve Bodies;Socc|MfgPartNumber|Description|ValveBodySize|ValveCvRating;1|VB-7213-0-4-04|Valve body|4|4")
        SaveBook(strFolder & "Ixvoto-Actuators.xls", "Actuators;Socc|MfgPartNumber|Description|ActuatorDeviceDamper|T1;1|MA-418|Actuator|0|COM")
        SaveBook(strFolder & "Ixvoto-ValveAssemblies.xls", "Valve Assemblies;Socc|MfgPartNumber|Description|ValvePartBody|ValvePartActuator;1|VF-7213-418-4-04|Valve assembly|VB-7213-0-4-04|MA-418")
        frm.btnGenerateSoccLItmRows.PerformClick()

        Dim astrRows() As String = File.ReadAllLines("C:/Temp/SOCC Rows to Import.csv")
        Assert.StartsWith("P_PART_NR,P_REFSUP,P_REFMAN,P_DBLVL,P_AKIT,P_REFCOD1,", astrRows(0))
        Assert.StartsWith("""VB-7213-0-4-04"",""INVS"",""INVEN-COM"",""3"",""FALSE"",""VALB"",""VALVE""", astrRows(1))
        Assert.StartsWith("""MA-418"",""INVS"",""INVEN-COM"",""3"",""FALSE"",""VALE"",""VLV ACT""", astrRows(2))
        Assert.StartsWith("""VF-7213-418-4-04"",""INVS"",""INVEN-COM"",""3"",""FALSE"",""VALV"",""VALVE""", astrRows(3))
        Assert.Contains("""362""", astrRows(3))
    End Sub

    ' J49: Tools > FENRATRA Top Parts Utilities (a modal dialog) with the files at the form's own
    ' paths; the top-parts list names one part the parts database lacks.
    <Fact>
    Public Sub J49_FenratraTopParts()
        Dim strValidate As String = "", strSocc As String = ""
        mqueDialogs.Enqueue(Sub(f)
                                Dim frm As frmFenratraTopPartsUtilities = CType(f, frmFenratraTopPartsUtilities)
                                SaveBook(frm.fnbFenratraTopPartsXls.FileName.Replace("\", "/"), "FENRATRA Top Parts;MfgID|MfgPartNumber|VendorPrice|IsNewPart;TAC|MA-418|67.5|x;TAC|MA-999|10|x")
                                File.Copy(AppPath() & "Db\Parts.mdb", frm.fnbDsPartsDatabase.FileName.Replace("\", "/"), True)
                                Directory.CreateDirectory(Path.GetDirectoryName(frm.fnbMaxExport.FileName.Replace("\", "/")))
                                File.Copy(AppPath() & "Db\Parts.mdb", frm.fnbMaxExport.FileName.Replace("\", "/"), True)
                                Call New SwDbConnection(frm.fnbMaxExport.FileName).ExecuteNonQuery("CREATE TABLE MaxInventory (INV_ITEM_NO TEXT, UNIT_COST DOUBLE); INSERT INTO MaxInventory VALUES ('MA-418', 60)", "")
                                frm.btnValidate.PerformClick()
                                strValidate = File.ReadAllText(frm.fnbOutputCsv.FileName.Replace("\", "/"))
                                strSocc = File.ReadAllText(frm.fnbSoccCsv.FileName.Replace("\", "/"))
                                frm.Close()
                            End Sub)
        MainWindow().mnuToolsFenratraTopParts.PerformClick()

        Assert.Contains("MA-418,X,""TAC"",""TAC"",150,0.5,75,7.5,X,60,7.5,", strValidate)
        Assert.Contains("MA-999,,"""","""",0,0,0,10,,0,10,", strValidate)
        Assert.StartsWith("MA-418, TAC,TAC,3,", strSocc)
        Assert.DoesNotContain("MA-999", strSocc)
    End Sub

    ' J51: License Account Reports on the licence-accounts database at the path the form gives: the
    ' active accounts totalled by company, FENRATRA's site left out. A database that is not there
    ' gives the query's error text.
    <Fact>
    Public Sub J51_LicenseAccountReports()
        Dim frm As frmToolsLicenseAccountReports = OpenTool(Of frmToolsLicenseAccountReports)(Function(w) w.mnuToolsLicenseAccountReports)
        Dim strLicenses As String = frm.fnbLicenseDatabase.FileName
        frm.fnbLicenseDatabase.FileName = "E:\No Such Folder\DS2002 Licenses.mdb"
        frm.btnRunReport.PerformClick()
        Assert.StartsWith("Unable to query table", mlstMessages.Last())

        Directory.CreateDirectory(Path.GetDirectoryName(strLicenses.Replace("\", "/")))
        File.Copy(AppPath() & "Db\DS2002 Licenses.mdb", strLicenses.Replace("\", "/"), True)
        frm.fnbLicenseDatabase.FileName = strLicenses
        frm.chkTotalByCompany.Checked = True
        frm.dtpExpiresAfter.Checked = False
        Dim astrBefore() As String = Directory.GetFiles(AppPath() & "Reports/Admin", "License Account Totals *.xls")
        frm.btnRunReport.PerformClick()
        Dim ws As Excel.Worksheet = Sheet(Directory.GetFiles(AppPath() & "Reports/Admin", "License Account Totals *.xls").Except(astrBefore).Single())
        Assert.Equal(1, mlstMessages.Count)
        Assert.Equal({"Northwind Controls", "2", "1 companies"}, {ws.Cells(5, 2).Text, ws.Cells(5, 5).Text, ws.Cells(7, 1).Text})
    End Sub

    ' J52: System Category Tree Utilities writes the category tree to the form's C:\Temp\ file; to a
    ' folder that is not there it shows the write error and keeps the tree in its text box.
    <Fact>
    Public Sub J52_SystemCategoryTree()
        Dim frm As frmSystemCategoryTreeUtilities = OpenTool(Of frmSystemCategoryTreeUtilities)(Function(w) w.mnuToolsSystemCategoryTree)
        Dim strCsv As String = frm.fnbCsvOutput.FileName
        frm.fnbCsvOutput.FileName = "C:\No Such Folder\System Categories.csv"
        frm.btnDump.PerformClick()
        Assert.Contains("No Such Folder", mlstMessages.Last())
        Assert.Contains("Pumps,Size,Small ;Large ;", frm.txtOutput.Text)
        frm.fnbCsvOutput.FileName = strCsv
        frm.btnDump.PerformClick()
        Assert.Contains("Pumps,Size,Small ;Large ;", File.ReadAllText("C:/Temp/System Categories.csv"))
    End Sub

    ' J53: Actuator Drawing Test draws one manufacturer's actuators on a new page of the open drawing;
    ' with no drawing program running it says so.
    <Fact>
    Public Sub J53_ActuatorDrawingTest()
        NoDrawingProgram()
        Dim frm As frmToolsActuatorDrawingTest = OpenTool(Of frmToolsActuatorDrawingTest)(Function(w) w.mnuToolsActuatorDrawingTest)
        frm.btnGenerateTestShapes.PerformClick()
        Assert.Equal("There is no current instance of Visio available", mlstMessages.Last())

        Dim visDoc As Visio.Document = OpenDrawing("")
        frm.cbxManufacturer.SelectedIndex = 0
        frm.btnGenerateTestShapes.PerformClick()
        Assert.Equal("Done", mlstMessages.Last())
        Dim visShape As Visio.Shape = visDoc.Pages(visDoc.Pages.Count).Shapes(1)
        Assert.Equal({"LF24-SR", "1: LF24-SR", "Y 2-10 Vdc"}, {Cell(visShape, "Prop.P12"), Cell(visShape, "Prop.P11"), Cell(visShape, "Prop.P3")})
    End Sub

    ' J54: Sensor V4 Drawing Test. Without a drawing program the tester opens with OK hidden and its
    ' database check finds a sensor whose terminal count does not match its I/O points; with a drawing
    ' and no shape selected it says so; with the shape selected OK draws the sensor onto it.
    <Fact>
    Public Sub J54_SensorV4DrawingTest()
        NoDrawingProgram()
        gDsGlobals.Application.PartsDatabasePath = CopyOf(AppPath() & "Db\Parts.mdb")
        Call New SwDbConnection(gDsGlobals.Application.PartsDatabasePath).ExecuteNonQuery("INSERT INTO Parts_Sensors (MfgPartNumber, NumberOfTerminals, NumberOfIoPoints, Configuration, IoType1, IoContacts1, ShapeTermText1, ShapeTermText3) VALUES ('TS-9999', 5, 1, 1, 'AI', 2, 'T1', 'T3')", "")
        Dim frmMain As frmProjectExplorer = MainWindow()
        Dim blnOkShown As Boolean = True
        mqueDialogs.Enqueue(Sub(f)
                                Dim frm As frmSensorV4Tester = CType(f, frmSensorV4Tester)
                                blnOkShown = frm.btnOK.Visible
                                frm.btnValidateDatabase.PerformClick()
                                frm.btnCancel.PerformClick()
                            End Sub)
        frmMain.mnuToolsSensorV4DrawingTest.PerformClick()
        Assert.False(blnOkShown)
        Assert.Equal({"TS-9999, Miscalculated Number of Terminals, Specified=5,Calculated=2, T Fields Filled In=T1-T3 (Missing T2)"}, File.ReadAllLines("C:/Temp/Sensor Errors.csv"))

        Dim visDoc As Visio.Document = OpenDrawing("<Shape ID=""1"" Name=""Sensor""/>")
        mqueDialogs.Enqueue(Sub(f) CType(f, frmSensorV4Tester).btnOK.PerformClick())
        frmMain.mnuToolsSensorV4DrawingTest.PerformClick()
        Assert.Equal("There is no model shape selected", mlstMessages.Last())

        visDoc.Application.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(1), CShort(Visio.VisSelectArgs.visSelect))
        mqueDialogs.Enqueue(Sub(f)
                                Dim frm As frmSensorV4Tester = CType(f, frmSensorV4Tester)
                                frm.nudConfiguration.Value = 1
                                frm.nudNumberIoPoints.Value = 1
                                frm.btnOK.PerformClick()
                            End Sub)
        mqueDialogs.Enqueue(Sub(f) CType(f, frmSensorV4Tester).btnCancel.PerformClick())
        frmMain.mnuToolsSensorV4DrawingTest.PerformClick()
        Dim visShape As Visio.Shape = visDoc.Pages(1).Shapes.ItemFromID(1)
        Assert.Equal({"PWR", "AI1 .25K", "COM", "[C1]"}, {Cell(visShape, "Prop.T1"), Cell(visShape, "Prop.T2"), Cell(visShape, "Prop.T3"), Cell(visShape, "Prop.C1")})
    End Sub

    ' J45: Run Import Script opens on the parts database; a statement on a table that is not there is
    ' reported and the others still run.
    <Fact>
    Public Sub J45_RunImportScript()
        Dim frm As frmImportScripts = OpenTool(Of frmImportScripts)(Function(w) w.mnuToolsRunImportScript)
        Dim strScript As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".sql")
        File.WriteAllText(strScript, "DELETE FROM NoSuchTable;" & vbLf & "SELECT * FROM Parts_Actuators;" & vbLf)
        frm.txtScriptFile.Text = strScript
        frm.btnRun.PerformClick()
        Assert.Equal(gDsGlobals.Application.PartsDatabasePath, frm.txtDatabase.Text)
        Assert.Contains("2 row(s) returned", frm.txtResults.Text)
        Assert.Contains("2 statement(s) run, 1 failed.", frm.txtResults.Text)
    End Sub

    ' J50: Valve Description Update Reports writes old and generated descriptions to three CSVs, under
    ' the application folder though the open project moved the current folder; a parts database that
    ' is not there gives its error and no file.
    <Fact>
    Public Sub J50_ValveDescriptionUpdateReports()
        Dim frmMain As frmProjectExplorer = MainWindow(ProjectWithOneController())
        File.Delete(AppPath() & "C:/Temp/Valve Body Descriptions.csv")
        gDsGlobals.Application.PartsDatabasePath = AppPath() & "Db\NoSuch.mdb"
        frmMain.mnuToolsDescriptionUpdateReport.PerformClick()
        Assert.Contains("NoSuch.mdb", mlstMessages.Last())
        Assert.False(File.Exists(AppPath() & "C:/Temp/Valve Body Descriptions.csv"))

        gDsGlobals.Application.PartsDatabasePath = AppPath() & "Db\Parts.mdb"
        frmMain.mnuToolsDescriptionUpdateReport.PerformClick()
        Assert.Equal("File written to C:\Temp\Valve Assemblies Descriptions.csv", mlstMessages.Last())
        Assert.Contains("VB-7213-0-4-04, Valve body  3/4 in.  2-way  NPT  Cv 4.0, 3/4"" VALVE CV=4, 3/4"" 2W STR SCREWED GLOB VALVE BODY CV=4, 3/4"" 2W STR GLOB CV=4", File.ReadAllText(AppPath() & "C:/Temp/Valve Body Descriptions.csv"))
        Assert.Contains("LF24-SR, Actuator  modulating  2-10 V  spring return, ACT 24V MOD SR, DURADRIVE LINEAR ACTUATOR MOD SR 2-10#, DURADRIVE ACT MOD SR 2-10#", File.ReadAllText(AppPath() & "C:/Temp/Valve Actuator Descriptions.csv"))
        Assert.Contains("B215+LF24-SR, Valve assembly  1/2 in. with LF24-SR, 1/2"" W/LF24-SR CV=4.7, 1/2"" 2W STR BALL CV=4.7 W/ DURADRIVE ACT MOD SR 2-10#, 1/2"" W/LF24-SR CV=4.7", File.ReadAllText(AppPath() & "C:/Temp/Valve Assemblies Descriptions.csv"))
    End Sub

    ' A project made from the Default Profile with one drawing: a controller with two points, the
    ' second without an I/O type.
    Private Shared Function ProjectWithOneController() As String
        Dim strDs2 As String = NewProject("DiagnosticProject")
        File.WriteAllText(Path.Combine(Path.GetDirectoryName(strDs2), "01Drawings", "AHU-1.vsd"), "<VisioDocument><Masters/><Pages><Page ID=""0"" Name=""Controls"">" & _
            "<Shape ID=""1"" Name=""Part""><Cell N=""Prop.PartNumber"" F=""&quot;MNL-800&quot;""/><Cell N=""Prop.BomTag"" F=""&quot;C1&quot;""/>" & _
            "<Cell N=""Prop.PointName1"" F=""&quot;S-LK&quot;""/><Cell N=""Prop.PointIoType1"" F=""&quot;AI&quot;""/><Cell N=""Prop.PointName2"" F=""&quot;DO-1&quot;""/>" & _
            "</Shape></Page></Pages></VisioDocument>")
        Return strDs2
    End Function

    ' J57 and J56 on a project opened from the command line: the scan fills the project database,
    ' Cancel on the clear's question keeps it, OK clears it.
    <Fact>
    Public Sub J57_J56_UpdateProjectScanThenClearProjectDatabase()
        Dim frmMain As frmProjectExplorer = MainWindow(ProjectWithOneController())
        frmMain.mnuToolsUpdateProjectScan.PerformClick()
        Assert.Equal("The Project Database is Up to Date", mlstMessages.Last())
        Assert.Equal(2, Rows(gDsGlobals.Project.ProjectDbFullPath, "SELECT * FROM VsdPoints").Rows.Count)

        mintButton = 1
        frmMain.mnuToolsClearProjectDatabase.PerformClick()
        mintButton = 0
        Assert.Equal(2, Rows(gDsGlobals.Project.ProjectDbFullPath, "SELECT * FROM VsdPoints").Rows.Count)
        frmMain.mnuToolsClearProjectDatabase.PerformClick()
        Assert.Equal("The Project Database has been Cleared", mlstMessages.Last())
        Assert.Equal(0, Rows(gDsGlobals.Project.ProjectDbFullPath, "SELECT * FROM VsdFiles").Rows.Count)
    End Sub

    ' J58: Call Shape Function runs the named drawing feature on the selected shape of the open
    ' drawing (PartProperties fills a shape that names its part); with no drawing program it says so.
    <Fact>
    Public Sub J58_CallShapeFunction()
        Dim visDoc As Visio.Document = OpenDrawing("<Shape ID=""1"" Name=""Actuator""><Cell N=""Prop.DiagnosticPartNumber"" F=""&quot;ma-418&quot;""/></Shape>")
        visDoc.Application.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(1), CShort(Visio.VisSelectArgs.visSelect))
        Dim frmMain As frmProjectExplorer = MainWindow(Path.Combine(Path.GetTempPath(), "DesignerSuiteTests", "DiagnosticDrawing", "DiagnosticDrawing.ds2"))
        Dim strDefault As String = ""
        mqueDialogs.Enqueue(Sub(f)
                                Dim txt As TextBox = f.Controls.OfType(Of TextBox).Single()
                                strDefault = txt.Text
                                CType(f.AcceptButton, Button).PerformClick()
                            End Sub)
        frmMain.mnuToolsShapeTest.PerformClick()
        Assert.Empty(mlstMessages)
        Assert.Equal("PartProperties", strDefault)
        Assert.Equal("Actuator, 2-position, 24 Vac, spring return", Cell(visDoc.Pages(1).Shapes.ItemFromID(1), "Prop.Description"))

        NoDrawingProgram()
        mqueDialogs.Enqueue(Sub(f) CType(f.CancelButton, Button).PerformClick())
        frmMain.mnuToolsShapeTest.PerformClick()
        Assert.Equal("There is no current instance of Visio available", mlstMessages.Last())
    End Sub

    ' J55: Controller Compiler on the scanned project addresses the controller's points by I/O type
    ' and reports the point that has none.
    <Fact>
    Public Sub J55_ControllerCompiler()
        Dim frmMain As frmProjectExplorer = MainWindow(ProjectWithOneController())
        frmMain.mnuToolsUpdateProjectScan.PerformClick()
        frmMain.mnuToolsControllerCompiler.PerformClick()
        Dim frm As DsUcCompilerForm = Application.OpenForms.OfType(Of DsUcCompilerForm).Last()
        frm.btnCompile.PerformClick()
        Assert.Equal({"C1 (MNL-800)", "  AI1" & vbTab & "S-LK" & vbTab}, frm.txtOutput.Lines.Take(2).ToArray())
        Assert.Contains("'DO-1' has no I/O type", frm.txtOutput.Text)
    End Sub

    ' J59: Help > About shows the program's title and version.
    <Fact>
    Public Sub J59_About()
        Dim strVersion As String = ""
        mqueDialogs.Enqueue(Sub(f)
                                strVersion = CType(f, frmAbout).lblVersion.Text
                                f.Close()
                            End Sub)
        MainWindow().mnuHelpAbout.PerformClick()
        Assert.Equal("Version 3.8.176", strVersion)
    End Sub

End Class
