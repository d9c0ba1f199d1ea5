Imports System.Data
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Excel = Microsoft.Office.Interop.Excel

' Jobs J28-J40: the Tools menu's handlers on the main window, opened behind the licence on a
' project from the Default Profile with two stand-in drawings (systems AHU-1 and AHU-2).
Public Class ToolsJobsTests

    Private Shared mstrRoot As String

    ' A drawing page with a title block (cells of Templates\Drawings\BlankDrawing.vst, B22 = the
    ' page's system) and part shapes with part numbers from the shipped parts database.
    Private Shared Sub WriteDrawing(ByVal strFile As String, ByVal strSystem As String, ByVal strPageNumber As String, ByVal ParamArray astrParts() As String)
        Dim strShapes As String = "<Shape ID=""1"" Name=""Title Block"" Master=""Title Block"">"
        For intCell As Integer = 1 To 27
            strShapes &= "<Cell N=""Prop.B" & intCell & """ F=""&quot;" & If(intCell = 22, strSystem, If(intCell = 1, strPageNumber, "")) & "&quot;""/>"
        Next
        strShapes &= "</Shape>"
        For intPart As Integer = 0 To astrParts.Length - 1
            strShapes &= "<Shape ID=""" & (intPart + 2) & """ Name=""Part""><Cell N=""Prop.PartNumber"" F=""&quot;" & astrParts(intPart) & _
                "&quot;""/><Cell N=""Prop.BomTag"" F=""&quot;" & Chr(65 + intPart) & "1&quot;""/></Shape>"
        Next
        File.WriteAllText(strFile, "<VisioDocument><DocumentProperties/><Masters/><Pages><Page ID=""0"" Name=""Page-1"">" & _
            "<Cell N=""PageWidth"" F=""17 in""/><Cell N=""PageHeight"" F=""11 in""/>" & strShapes & "</Page></Pages></VisioDocument>")
    End Sub

    ' The project with 01Drawings\AHU-1.vsd and AHU-2.vsd, opened in the main window as Main opens it.
    Private Shared Function OpenProject(ByVal strName As String) As frmProjectExplorer
        StartBehindLicence()
        Dim strDs2 As String = NewProject(strName)
        mstrRoot = Path.GetDirectoryName(strDs2)
        Dim strDrawings As String = DrawingsFolder()
        WriteDrawing(Path.Combine(strDrawings, "AHU-1.vsd"), "AHU-1", "7", "VB-7213-0-4-04", "MA-418")
        WriteDrawing(Path.Combine(strDrawings, "AHU-2.vsd"), "AHU-2", "3", "B215+LF24-SR", "TS-5711-850")
        StartBehindLicence(strDs2)
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Assert.True(gDsGlobals.Project.IsProjectOpen)
        Return frm
    End Function

    ' A title-block cell's value (the formula's quoted text) on the first page of a saved drawing
    ' (or the cell of the shape named).
    Private Shared Function TitleBlockCell(ByVal strFile As String, ByVal strCell As String, Optional ByVal strShape As String = "Title Block") As String
        Dim xPage As Xml.Linq.XElement = Xml.Linq.XDocument.Load(strFile).Root.Element("Pages").Element("Page")
        Return xPage.Elements("Shape").First(Function(x) x.@Name = strShape).Elements("Cell").Single(Function(x) x.@N = strCell).@F.Trim(""""c)
    End Function

    ' The drawings' folder of the open project.
    Private Shared Function DrawingsFolder() As String
        Return Path.Combine(mstrRoot, "01Drawings")
    End Function

    ' Checks a tree's root as the user's click does (its AfterCheck handlers ignore checks made by code).
    Private Shared Sub CheckRoot(ByVal tv As TreeView)
        tv.Nodes(0).Checked = True
        GetType(TreeView).GetMethod("OnAfterCheck", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(tv, New Object() {New TreeViewEventArgs(tv.Nodes(0), TreeViewAction.ByMouse)})
    End Sub

    ' Checks every file in the file selector (its root) and presses OK, as the user does.
    Private Shared Sub SelectAllFiles(ByVal dlg As frmVsdSelector)
        CheckRoot(dlg.tvVsdFiles)
        dlg.btnOK.PerformClick()
    End Sub

    Private Shared Function Rows(ByVal strSql As String) As DataRow()
        Dim strError As String = ""
        Dim dt As DataTable = New ProjectDb(gDsGlobals).ExecuteDataTable(strSql, strError)
        Assert.Equal("", strError)
        Return dt.Rows.Cast(Of DataRow).ToArray
    End Function

    ' Clicks the toolbar's button intIndex.
    Private Shared Sub ClickToolbar(ByVal tbr As ToolBar, ByVal intIndex As Integer)
        TestHost.ClickToolbar(tbr, tbr.Buttons(intIndex))
    End Sub

    ' J29: the scan runs, Site Manager shows both systems; a new area gets AHU-2 (cut and pasted
    ' into it) and AHU-1 is typical of 3. OK saves the area and the systems' settings.
    <Fact>
    Public Sub J29_SiteManagerSavesAreasAndSystems()
        Dim frm As frmProjectExplorer = OpenProject("J29")
        Popup(frm.mnuTools)
        Assert.True(frm.mnuToolsSiteManager.Enabled)
        ' Cancel before any system is selected leaves the empty Typical Of box alone.
        WhileShown(Of frmSiteManager)(Sub(dlg) dlg.btnCancel.PerformClick(), Sub() frm.mnuToolsSiteManager.PerformClick())
        Dim astrShown() As String = Nothing
        WhileShown(Of frmSiteManager)(
            Sub(dlg)
                Dim tnRoot As TreeNode = dlg.TreeView1.Nodes(0)
                astrShown = tnRoot.Nodes.Cast(Of TreeNode).Select(Function(tn) tn.Text).ToArray
                dlg.TreeView1.SelectedNode = tnRoot.Nodes(0)
                dlg.txtTypicalOf.Text = "3"
                dlg.GetType().GetMethod("txtTypicalOf_Validated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg, New Object() {Nothing, EventArgs.Empty})
                dlg.TreeView1.SelectedNode = tnRoot
                ClickToolbar(dlg.tbrToolbar, 0)
                dlg.TreeView1.SelectedNode = tnRoot.Nodes(2)
                ClickToolbar(dlg.tbrToolbar, 2)
                dlg.TreeView1.SelectedNode = tnRoot.Nodes(0)
                ClickToolbar(dlg.tbrToolbar, 4)
                dlg.btnOK.PerformClick()
            End Sub, Sub() frm.mnuToolsSiteManager.PerformClick())

        Assert.Equal({"AHU-1  [AHU-1.vsd]", "AHU-2  [AHU-2.vsd]"}, astrShown)
        Assert.True(frm.Enabled)
        Dim drArea As DataRow = Rows("SELECT * FROM VsdAreas").Single
        Assert.Equal("Area " & drArea("VsdAreaID").ToString, drArea("AreaFullPath"))
        Assert.Equal({"AHU-1|3", "AHU-2|1|" & drArea("VsdAreaID").ToString}, _
            Rows("SELECT * FROM VsdSystems ORDER BY System").Select(Function(dr) dr("System") & "|" & dr("TypicalOf") & If(dr("TypicalOf") = 1, "|" & dr("VsdAreaID").ToString, "")).ToArray)

        ' No project open: the Tools popup turns the project tools off.
        frm.mnuFileCloseProject.PerformClick()
        Popup(frm.mnuTools)
        Assert.False(frm.mnuToolsSiteManager.Enabled)
    End Sub

    ' J30: all files selected; the first page renamed, the pages renumbered from 1 (in page number
    ' order) and the project number added; Update writes the pages' names and title blocks into
    ' the saved drawings and rescans them.
    <Fact>
    Public Sub J30_PageWizardWritesTitleBlocksAndRenumbers()
        Dim frm As frmProjectExplorer = OpenProject("J30")
        WhileShown(Of frmPageWizard)(
            Sub(dlg)
                dlg.lvxPages.Items(0).SubItems(2).Text = "Controls"
                WhileShown(Of frmPageWizardRenumber)(
                    Sub(dlgRenumber)
                        dlgRenumber.nudStartingPageNumber.Value = 1
                        dlgRenumber.btnOK.PerformClick()
                    End Sub, Sub() dlg.cmdRenumber.PerformClick())
                dlg.chkUpdateTitleBlockProperties.Checked = True
                dlg.txtProjectNumber.Text = "P-30"
                Using New MessageBoxAnswer("OK")
                    dlg.btnUpdate.PerformClick()
                End Using
            End Sub, Sub() WhileShown(Of frmVsdSelector)(AddressOf SelectAllFiles, Sub() frm.mnuToolsPageWizard.PerformClick()))

        Dim strFile As String = Path.Combine(DrawingsFolder(), "AHU-1.vsd")
        Assert.Equal("Controls", Xml.Linq.XDocument.Load(strFile).Root.Element("Pages").Element("Page").@Name)
        Assert.Equal({"2", "7", "P-30", "J30"}, {"Prop.B1", "Prop.B2", "Prop.B10", "Prop.B9"}.Select(Function(strCell) TitleBlockCell(strFile, strCell)).ToArray)
        Assert.Equal("1", TitleBlockCell(Path.Combine(DrawingsFolder(), "AHU-2.vsd"), "Prop.B1"))
        Assert.Equal({"1|Page-1", "2|Controls"}, Rows("SELECT * FROM VsdPages ORDER BY PageNumber").Select(Function(dr) dr("PageNumber") & "|" & dr("PageName")).ToArray)
    End Sub

    ' J31: Print with nothing checked only warns; with all pages checked, in page number order,
    ' each page is printed through the Visio stand-in to the default printer (Temp\print-spool.txt).
    <Fact>
    Public Sub J31_PrintManagerPrintsThePagesInPageNumberOrder()
        Dim frm As frmProjectExplorer = OpenProject("J31")
        Dim strSpool As String = AppPath() & "Temp\print-spool.txt"
        If File.Exists(strSpool) Then File.Delete(strSpool)
        Dim objAnswer As New MessageBoxAnswer("OK")
        WhileShown(Of frmPrintManager)(
            Sub(dlg)
                dlg.btnPrintSelected.PerformClick()
                CheckRoot(dlg.tvPrintManager)
                dlg.optPrintOrderByPageNumber.Checked = True
                dlg.btnPrintSelected.PerformClick()
                dlg.Close()
            End Sub, Sub() frm.mnuToolsPrintManager.PerformClick())
        objAnswer.Dispose()

        Assert.Equal({"There are no pages selected to print", "Printing Complete."}, objAnswer.Texts.ToArray)
        Assert.Equal({"AHU-2.vsd" & vbTab & "Page-1" & vbTab & "(default printer)", "AHU-1.vsd" & vbTab & "Page-1" & vbTab & "(default printer)"}, _
            File.ReadAllLines(strSpool).Select(Function(strLine) strLine.Substring(strLine.LastIndexOfAny({"\"c, "/"c}) + 1)).ToArray)
    End Sub

    ' J32: a revision note added to all files' pages goes into the first free revision slot of
    ' each title block (note B11, date B16) in the saved drawings.
    <Fact>
    Public Sub J32_RevisionNotesAreAddedToTheTitleBlocks()
        Dim frm As frmProjectExplorer = OpenProject("J32")
        Using objAnswer As New MessageBoxAnswer("OK")
            WhileShown(Of frmRevisionNotes)(
                Sub(dlg)
                    dlg.txtRevisionText.Text = "Issued for bid"
                    dlg.dtpRevisionDate.Value = #3/4/2026#
                    dlg.btnOK.PerformClick()
                End Sub, Sub() WhileShown(Of frmVsdSelector)(AddressOf SelectAllFiles, Sub() frm.mnuToolsRevisionNotes.PerformClick()))
            Assert.Equal({"The Drawing Files have been Updated"}, objAnswer.Texts.ToArray)
        End Using
        For Each strFile As String In {"AHU-1.vsd", "AHU-2.vsd"}
            Assert.Equal({"Issued for bid", "03/04/26", ""}, {"Prop.B11", "Prop.B16", "Prop.B12"}.Select(Function(strCell) TitleBlockCell(Path.Combine(DrawingsFolder(), strFile), strCell)).ToArray)
        Next
    End Sub

    ' J33: the first run creates the TOC drawing from the TOC template (save dialog in the project
    ' tree); Update writes all pages, by page number, into its TOC shape, saves it and keeps its path in ProjDB.
    <Fact>
    Public Sub J33_TableOfContentsDrawingIsMadeAndFilled()
        Dim frm As frmProjectExplorer = OpenProject("J33")
        Dim objAnswer As New MessageBoxAnswer("OK")
        WhileShown(Of frmTableOfContents)(
            Sub(dlg)
                ' Activation (which Xvfb without a window manager never gives) finds the drawing.
                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg, New Object() {EventArgs.Empty})
                dlg.txtProjectNumber.Text = "P-33"
                dlg.cbxFormatString.Text = "&s&tPage &p"
                dlg.btnSelectAll.PerformClick()
                dlg.btnUpdate.PerformClick()
                dlg.btnClose.PerformClick()
            End Sub, Sub() WhileShown(Of frmProjectTreeFileOpenSave)(Sub(dlgSave) dlgSave.btnOK.PerformClick(),
                Sub() WhileShown(Of frmVsdSelector)(AddressOf SelectAllFiles, Sub() frm.mnuToolsTableOfContents.PerformClick())))

        Assert.Empty(objAnswer.Texts)
        objAnswer.Dispose()
        Dim strToc As String = Path.Combine(mstrRoot, "Table of Contents.vsd")
        Assert.Equal("P-33", TitleBlockCell(strToc, "Prop.ProjectNumber", "Table of Contents"))
        Assert.Equal("AHU-2" & vbTab & "Page 3" & vbTab & "AHU-1" & vbTab & "Page 7" & vbTab & vbCrLf, TitleBlockCell(strToc, "Prop.TOC", "Table of Contents"))
        Assert.Equal("Table of Contents.vsd", Rows("SELECT * FROM ProjectParameters WHERE ParameterName = 'TocVsdRelativePath'").Single()("ParameterValue"))
    End Sub

    ' J35: the valve schedule manager writes the drawn valves into the project's schedule; the
    ' legend of that schedule, a copy of the ValveDetails template headed with the project name,
    ' draws its piping detail once, labelled, with the systems of its valves below.
    <Fact>
    Public Sub J35_ValveLegendDrawsTheSchedulesPipingDetailsWithTheirSystems()
        Dim frm As frmProjectExplorer = OpenProject("J35")
        Dim strSchedule As String = Path.Combine(mstrRoot, "02Schedules", "Valve Schedule.xls")
        File.Copy(AppPath() & "Templates\Schedules\Valve Schedule.xls", strSchedule)
        frm.mnuToolsValveSchedule.PerformClick()
        Dim dlg As frmDsScheduleManagerValves = Application.OpenForms.OfType(Of frmDsScheduleManagerValves).Single
        dlg.btnUpdate.PerformClick()
        dlg.Close()
        Popup(frm.mnuTools)
        Assert.True(frm.mnuToolsValveLegend.Enabled)
        Using objAnswer As New MessageBoxAnswer("Yes")
            WhileShown(Of frmProjectTreeFileOpenSave)(Sub(dlgSave) dlgSave.btnOK.PerformClick(),
                Sub() WhileShown(Of frmVsdSelector)(AddressOf SelectAllFiles, Sub() frm.mnuToolsValveLegend.PerformClick()))
            Assert.Equal({"Do you wish to include the system names under each piping detail?"}, objAnswer.Texts.ToArray)
        End Using
        Dim strLegend As String = Directory.GetFiles(mstrRoot, "Valve Legend.vsd", SearchOption.AllDirectories).Single
        Assert.Equal("J35", TitleBlockCell(strLegend, "User.JobName", "Sheet.1"))
        Dim xShapes = Xml.Linq.XDocument.Load(strLegend).Root.Element("Pages").Element("Page").Elements("Shape").Where(Function(x) x.@Master <> "")
        Assert.Equal({"2-Way Valve", "System Text:2-Way Valve", "System Text:AHU-1", "System Text:AHU-2"},
            xShapes.Select(Function(x) x.@Master & If(x.@Master = "System Text", ":" & x.Elements("Cell").Single(Function(c) c.@N = "User.Text").@F.Trim(""""c), "")).ToArray)
    End Sub

    ' The workbook a report left open in the Excel stand-in (closed here): its first sheet's cells
    ' from row intFirst, columns 1 to intColumns joined by "|", up to the first empty second column.
    Private Shared Function OpenedReport(ByVal intFirst As Integer, ByVal intColumns As Integer) As String()
        Dim xlApp As Excel.Application = Excel.Application.GetRunningInstances(False).Single(Function(a) a.Visible)
        Dim ws As Excel.Worksheet = xlApp.Workbooks(1).Worksheets(1)
        Dim listRows As New List(Of String)
        While ws.Cells(intFirst + listRows.Count, 2).Text <> ""
            Dim intRow As Integer = intFirst + listRows.Count
            listRows.Add(String.Join("|", Enumerable.Range(1, intColumns).Select(Function(intCol) ws.Cells(intRow, intCol).Text)))
        End While
        xlApp.Quit()
        Return listRows.ToArray
    End Function

    ' J36: the Part Index report over all files rebuilds the part index from the scanned parts and
    ' fills a workbook from its template, one line per part with its pages.
    <Fact>
    Public Sub J36_ReportingEngineFillsThePartIndexWorkbook()
        Dim frm As frmProjectExplorer = OpenProject("J36")
        WhileShown(Of frmDsreReporting)(
            Sub(dlg)
                dlg.optSelectAll.Checked = True
                dlg.lbxReports.SelectedItem = "Part Index"
                dlg.btnRunReport.PerformClick()
                dlg.btnClose.PerformClick()
            End Sub, Sub() frm.mnuToolsDsre.PerformClick())
        Assert.Equal({"B215+LF24-SR|3|Valve assembly, 1/2 in. with LF24-SR|BEL", "MA-418|7|Actuator, 2-position, 24 Vac, spring return|TAC"}, OpenedReport(5, 4).Take(2).ToArray)
    End Sub

    ' J37: after confirming and pressing Update, the scanned parts get the parts database's
    ' description and price again.
    <Fact>
    Public Sub J37_UpdatePricesRefreshesThePartsFromThePartsDatabase()
        Dim frm As frmProjectExplorer = OpenProject("J37")
        Dim db As New ProjectDb(gDsGlobals)
        Assert.Equal("", db.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, False, Nothing))
        Assert.Equal("", db.ExecuteNonQuery("UPDATE VsdParts SET Description = 'old', ListPrice = 1"))
        Using objAnswer As New MessageBoxAnswer("OK")
            WhileShown(Of frmStatus2)(Sub(dlg) dlg.btnGo.PerformClick(), Sub() frm.mnuToolsUpdatePricesForParts.PerformClick())
            Assert.Equal("Part Pricing and Descriptions Updated.", objAnswer.Texts.Last)
        End Using
        Assert.Equal("Actuator, 2-position, 24 Vac, spring return|150", Rows("SELECT * FROM VsdParts WHERE PartNumber = 'MA-418'").Select(Function(dr) dr("Description") & "|" & dr("ListPrice")).Single)
    End Sub

    ' J38: the PDFs of the project's parts found in the PDF folder (Options) are listed; all
    ' are copied to a folder with the PDF File List workbook made from the PdfReport template.
    <Fact>
    Public Sub J38_PdfFileReportCopiesThePdfsAndTheList()
        Dim frm As frmProjectExplorer = OpenProject("J38")
        Dim strPdfs As String = NewFolder("J38 Pdf")
        gDsGlobals.Application.IniFile.WriteEntry("pdf", "LocalPath1", strPdfs)
        For Each strPdf As String In {"F-27292.pdf", "F-26642.pdf", "B215.pdf"}
            File.WriteAllText(Path.Combine(strPdfs, strPdf), "%PDF-1.4")
        Next
        Dim strCopies As String = NewFolder("J38 Copies")
        Dim astrListed() As String = Nothing
        Using objAnswer As New MessageBoxAnswer("OK")
            WhileShown(Of frmPdfReports)(
                Sub(dlg)
                    astrListed = dlg.lvPdfFiles.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text).ToArray
                    dlg.btnSelectAll.PerformClick()
                    dlg.optActionCopy.Checked = True
                    Dim txtFolder As TextBox = dlg.fnbCopyToFolder.Controls.OfType(Of TextBox).Single
                    txtFolder.Text = strCopies
                    GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(txtFolder, New Object() {EventArgs.Empty})
                    dlg.chkGenerateReport.Checked = True
                    dlg.btnPrintCopy.PerformClick()
                    dlg.Close()
                End Sub, Sub() frm.mnuToolsPdfFiles.PerformClick())
            Assert.Equal({"B215.pdf", "F-25512.pdf", "F-26642.pdf", "F-27292.pdf"}, astrListed.OrderBy(Function(str) str).ToArray)
            Assert.Equal({"Files Copied Successfully"}, objAnswer.Texts.ToArray)
        End Using
        Assert.Equal({"B215.pdf", "F-26642.pdf", "F-27292.pdf", "PDF File List.xls"}, Directory.GetFiles(strCopies).Select(Function(str) Path.GetFileName(str)).OrderBy(Function(str) str).ToArray)
        Assert.Contains("B215.PDF|B215+LF24-SR", OpenedReport(5, 2))
    End Sub

    ' The part numbers and one more column a finder lists.
    Private Shared Function Listed(ByVal lv As ListView, ByVal intColumn As Integer) As String()
        Return lv.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text & "|" & lvi.SubItems(intColumn).Text).ToArray
    End Function

    ' J28: each Browse Parts Lists item opens its finder browse-only on the shipped parts database;
    ' a search lists the parts matching (the valve finder also shows the part's symbol).
    <Fact>
    Public Sub J28_BrowsePartsListsSearchThePartsDatabase()
        Dim frm As frmProjectExplorer = OpenProject("J28")
        Dim listFound As New List(Of String)
        WhileShown(Of frmDsPartFindAny)(
            Sub(dlg)
                dlg.cboMfg.SelectedItem = "BEL"
                dlg.txtDescription.Text = "actuator"
                dlg.btnSearch.PerformClick()
                listFound.AddRange(Listed(dlg.lvParts, 3))
                listFound.Add(dlg.btnOK.Visible.ToString)
                dlg.Close()
            End Sub, Sub() frm.mnuToolsBrowsePartsAll.PerformClick())
        WhileShown(Of frmDsPartFindSensor)(
            Sub(dlg)
                dlg.cboIoPoints.SelectedItem = "2"
                dlg.btnSearch.PerformClick()
                listFound.AddRange(Listed(dlg.lvParts, 4))
                dlg.Close()
            End Sub, Sub() frm.mnuToolsBrowsePartsSensors.PerformClick())
        WhileShown(Of frmDsPartFindActuator2)(
            Sub(dlg)
                dlg.cboSignal.SelectedItem = "Proportional"
                dlg.btnSearch.PerformClick()
                listFound.AddRange(Listed(dlg.lvParts, 5))
                dlg.Close()
            End Sub, Sub() frm.mnuToolsBrowsePartsActuators.PerformClick())
        WhileShown(Of frmDsPartFindValve)(
            Sub(dlg)
                dlg.cboSize.SelectedItem = "3/4"""
                dlg.btnSearch.PerformClick()
                listFound.AddRange(Listed(dlg.lvParts, 6))
                dlg.lvParts.Items(0).Selected = True
                listFound.Add((dlg.picValve.Image IsNot Nothing).ToString)
                dlg.Close()
            End Sub, Sub() frm.mnuToolsBrowsePartsValves.PerformClick())
        Assert.Equal({"LF24-SR|195.00", "False", "TS-5721-850|AI/AI", "LF24-SR|Proportional", "VF-7213-418-4-04|4", "VB-7213-0-4-04|4", "True"}, listFound.ToArray)
    End Sub

    ' J34: the valve schedule manager (modeless) writes the valves drawn in the project into a
    ' new schedule made from the template, which then opens as a schedule.
    <Fact>
    Public Sub J34_ValveScheduleManagerWritesTheProjectsValves()
        Dim frm As frmProjectExplorer = OpenProject("J34")
        frm.mnuToolsValveSchedule.PerformClick()
        Dim dlg As frmDsScheduleManagerValves = Application.OpenForms.OfType(Of frmDsScheduleManagerValves).Single
        dlg.btnUpdate.PerformClick()
        dlg.btnOpen.PerformClick()
        Dim xlOpened As Excel.Application = Excel.Application.GetRunningInstances(False).Single(Function(a) a.Visible)
        Assert.Equal("Valve Schedule.xls", xlOpened.Workbooks(1).Name)
        xlOpened.Quit()
        dlg.Close()
        Dim xlApp As New Excel.Application
        Dim ws As Excel.Worksheet = xlApp.Workbooks.Open(Path.Combine(mstrRoot, "02Schedules", "Valve Schedule.xls")).Worksheets(1)
        Dim astrRows As String() = Enumerable.Range(2, 3).Select(Function(intRow) String.Join("|", Enumerable.Range(1, 5).Select(Function(intCol) ws.Cells(intRow, intCol).Text))).ToArray
        xlApp.Quit()
        Assert.Equal({"A1|1|B215+LF24-SR|Valve assembly, 1/2 in. with LF24-SR|1/2""", "A1|1|VB-7213-0-4-04|Valve body, 3/4 in., 2-way, NPT, Cv 4.0|3/4""", "||||"}, astrRows)
    End Sub

    ' J39: a controller drawn with two points becomes a WorkPlace Tech application in the .wxp
    ' import file saved; sending to WorkPlace Tech ends in the message that it isn't installed.
    <Fact>
    Public Sub J39_WorkPlaceTechImportFileIsSavedAndSendingNeedsWorkPlaceTech()
        Dim frm As frmProjectExplorer = OpenProject("J39")
        Dim strPoints As String = ""
        For Each astrPoint As String() In {({"1", "UI1", "AI", "ZN-T"}), ({"2", "DO1", "DO", "FAN-SS"})}
            strPoints &= "<Cell N=""Prop.PointName" & astrPoint(0) & """ F=""&quot;" & astrPoint(1) & "&quot;""/><Cell N=""Prop.PointIoType" & astrPoint(0) & _
                """ F=""&quot;" & astrPoint(2) & "&quot;""/><Cell N=""Prop.PointSoftwareTag" & astrPoint(0) & """ F=""&quot;" & astrPoint(3) & "&quot;""/>"
        Next
        File.WriteAllText(Path.Combine(DrawingsFolder(), "Controls.vsd"), "<VisioDocument><DocumentProperties/><Masters/><Pages><Page ID=""0"" Name=""Controls"">" & _
            "<Shape ID=""1"" Name=""Part""><Cell N=""Prop.PartNumber"" F=""&quot;MNL-800-101&quot;""/><Cell N=""Prop.BomTag"" F=""&quot;C1&quot;""/>" & strPoints & "</Shape></Page></Pages></VisioDocument>")
        Dim strWxp As String = Path.Combine(mstrRoot, "WptImport.wxp")
        Dim lstLogs As New List(Of String)
        Using objAnswer As New MessageBoxAnswer("OK"), objFile As New FileDialogAnswer(strWxp), tmrLog As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler tmrLog.Tick, Sub()
                                        For Each frmLog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Text = "Display Messages").ToList()
                                            lstLogs.Add(frmLog.Controls(0).Text) : frmLog.Close()
                                        Next
                                    End Sub
            WhileShown(Of frmWptIntegration)(
                Sub(dlg)
                    dlg.optSelectAll.Checked = True
                    dlg.optGenerateXml.Checked = True
                    dlg.btnGenerateApp.PerformClick()
                    dlg.optNewProject.Checked = True
                    dlg.txtNewProjectName.Text = "J39"
                    dlg.btnGenerateApp.PerformClick()
                    dlg.btnCancelClose.PerformClick()
                End Sub, Sub() frm.mnuToolsWorkPlaceTech.PerformClick())
            ' The analog point has no point type, so each run warns and asks before going on.
            Dim strContinue As String = "There were warnings generated while creating the WorkPlace Tech Application.  Continue anyway?"
            Assert.Equal({strContinue, "File Saved to '" & strWxp & "'.  You can now have WorkPlace Tech run the import script by clicking the Import button in the WorkPlace Tech Open Project dialog and browsing to this file.", _
                strContinue, "Unable to Launch WorkPlace Tech:  It is not installed in an expected location.  Please contact Aldenor Technologies."}, objAnswer.Texts.ToArray)
            Assert.All(lstLogs, Sub(strLog) Assert.Contains("Warning: C1.UI1 (ZN-T): The Point Type is Unknown", strLog))
            Assert.Equal(2, lstLogs.Count)
        End Using
        Dim xApplication As Xml.Linq.XElement = Xml.Linq.XDocument.Load(strWxp).Root.Elements.Single
        Assert.Contains("C1", xApplication.ToString)
        Assert.Contains("ZN-T", xApplication.ToString)
    End Sub

    ' J40: the Database Manager's import wizard refuses a source that fails the parts database
    ' version check, then imports a valid source's Parts table into the parts database in use.
    <Fact>
    Public Sub J40_DatabaseManagerImportsAValidatedPartsDatabase()
        Dim frm As frmProjectExplorer = OpenProject("J40")
        Dim strTarget As String = Path.Combine(mstrRoot, "Parts.mdb")
        Dim strSource As String = Path.Combine(mstrRoot, "Source.mdb")
        Dim strBad As String = Path.Combine(mstrRoot, "Bad.mdb")
        File.Copy(gDsGlobals.Application.PartsDatabasePath, strTarget)
        File.Copy(gDsGlobals.Application.PartsDatabasePath, strSource)
        File.Copy(AppPath() & "Profiles\Default Profile.mdb", strBad)
        gDsGlobals.Application.PartsDatabasePath = strTarget
        Dim strError As String = ""
        Call New Aldenor.Data.SwDbConnection(strSource).ExecuteNonQuery("UPDATE Parts SET MfgListPrice = 999 WHERE MfgPartNumber = 'MA-418'", strError)
        Call New Aldenor.Data.SwDbConnection(strBad).ExecuteNonQuery("CREATE TABLE Parts (MfgID TEXT, MfgPartNumber TEXT)", strError)
        Using objAnswer As New MessageBoxAnswer("OK")
            WhileShown(Of Form)(
                Sub(dlg)
                    Dim txtSource As TextBox = dlg.Controls.OfType(Of TextBox).Single
                    Dim btnImport As Button = dlg.Controls.OfType(Of Button).Single(Function(btn) btn.Text = "Import")
                    txtSource.Text = strBad
                    btnImport.PerformClick()
                    txtSource.Text = strSource
                    btnImport.PerformClick()
                    dlg.Close()
                End Sub, Sub() frm.mnuToolsDatabaseManager.PerformClick())
            Assert.StartsWith("Unable to read the version of the parts database '" & strBad, objAnswer.Texts.Single)
        End Using
        Assert.Equal("999", New Aldenor.Data.SwDbConnection(strTarget).ExecuteDataTable("SELECT MfgListPrice FROM Parts WHERE MfgPartNumber = 'MA-418'", "T", strError).Rows(0)(0).ToString)
        Assert.Equal(strSource, gDsGlobals.Application.IniFile.ReadEntry("DbManager", "LastSourceDatabase", ""))
    End Sub

End Class
