Imports System.Data
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

' Jobs J28-J40: the Tools menu's handlers on the main window, opened behind the licence on a
' project from the Default Profile with two stand-in drawings (systems AHU-1 and AHU-2).
Public Class ToolsJobsTests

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
        Dim strDrawings As String = Path.Combine(Path.GetDirectoryName(strDs2), "01Drawings")
        WriteDrawing(Path.Combine(strDrawings, "AHU-1.vsd"), "AHU-1", "7", "VB-7213-0-4-04", "MA-418")
        WriteDrawing(Path.Combine(strDrawings, "AHU-2.vsd"), "AHU-2", "3", "B215+LF24-SR", "TS-5711-850")
        StartBehindLicence(strDs2)
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Assert.True(gDsGlobals.Project.IsProjectOpen)
        Return frm
    End Function

    ' A title-block cell's value (the formula's quoted text) on the first page of a saved drawing.
    Private Shared Function TitleBlockCell(ByVal strFile As String, ByVal strCell As String) As String
        Dim xPage As Xml.Linq.XElement = Xml.Linq.XDocument.Load(strFile).Root.Element("Pages").Element("Page")
        Return xPage.Element("Shape").Elements("Cell").Single(Function(x) x.@N = strCell).@F.Trim(""""c)
    End Function

    ' The drawings' folder of the open project.
    Private Shared Function DrawingsFolder() As String
        Return Path.Combine(Path.GetDirectoryName(gDsGlobals.Project.Ds2FileFullPath), "01Drawings")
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

    ' Raises a toolbar button's click as the user's click does.
    Private Shared Sub ClickToolbar(ByVal tbr As ToolBar, ByVal intIndex As Integer)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
            .Invoke(tbr, New Object() {New ToolBarButtonClickEventArgs(tbr.Buttons(intIndex))})
    End Sub

    ' J29: the scan runs, Site Manager shows both systems; a new area gets AHU-2 (cut and pasted
    ' into it) and AHU-1 is typical of 3. OK saves the area and the systems' settings.
    <Fact>
    Public Sub J29_SiteManagerSavesAreasAndSystems()
        Dim frm As frmProjectExplorer = OpenProject("J29")
        Popup(frm.mnuTools)
        Assert.True(frm.mnuToolsSiteManager.Enabled)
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
                Using New MessageBoxCloser()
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

End Class
