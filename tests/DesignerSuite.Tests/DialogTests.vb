Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Data
Imports Aldenor.IO

Public Class DialogTests

    Private Shared Function AppPath() As String
        Return SwFile.ApplicationPathWithTrailingSlash()
    End Function

    ' A project folder with a typed sub-folder, open in DsGlobals.Current as the main window has it.
    Private Shared Function OpenProject(ByVal strName As String, ByVal tv As TreeView) As ProjectTreeNode
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), strName)
        If Directory.Exists(strRoot) Then Directory.Delete(strRoot, True)
        Directory.CreateDirectory(Path.Combine(strRoot, "01Plans"))
        DsGlobals.Current = New DsGlobals(True)
        DsGlobals.Current.Application.LicenseInfo = New Aldenor.Licensing.LicenseInfo With {.IsLicensed = True, .LicensedForDsProjectExplorer = True}
        DsGlobals.Current.Project.Ds2FileFullPath = strRoot & "\" & strName & ".ds2"
        Dim tnRoot As New ProjectTreeNode(Nothing, strName, False)
        tv.Nodes.Add(tnRoot)
        Return New ProjectTreeNode(tnRoot, "01Plans", True)
    End Function

    ' J59: Help > About names the program and its version.
    <Fact>
    Public Sub AboutShowsTitleAndVersion()
        DsGlobals.Current = New DsGlobals(True)
        Using frm As New frmAbout
            frm.Show()
            Assert.Equal("Designer Suite 2005", frm.lblTitle.Text)
            Assert.Equal("Version 3.8.176", frm.lblVersion.Text)
        End Using
    End Sub

    ' Every help topic the forms open ships, and the help window shows its title.
    <Fact>
    Public Sub HelpTopicsLoad()
        For Each strTopic As String In New String() {"ReportingEngine:Reporting Engine", "TableOfContents:Table of Contents", _
                "PdfReports:PDF File Reports", "NewFeatureAlert:New Feature Alert", "RevisionNotes:Revision Notes", _
                "ProfileEditor:Profile Editor", "SiteManager:Site Manager"}
            Using frm As New frmRtfFileWindow
                frm.LoadFromResource("Help" & strTopic.Split(":"c)(0) & ".rtf")
                frm.Show()
                Assert.Equal(strTopic.Split(":"c)(1), frm.rtbHelp.Text.Trim())
            End Using
        Next
    End Sub

    ' J17: Insert New File names the new file in the selected folder only; the default extension is added.
    <Fact>
    Public Sub InsertNewFileSavesIntoTheLockedFolder()
        Dim tv As New TreeView
        Dim tnPlans As ProjectTreeNode = OpenProject("DlgInsertProject", tv)
        Using frm As New frmProjectTreeFileOpenSave
            frm.Initialize(tv, frmProjectTreeFileOpenSave.OpenSaveMode.Save, "Create File As", "NewFile.xls", _
                "Excel Spreadsheet (*.xls)|*.xls", ".xls", "", tnPlans)
            frm.DontAllowUserToChangeFolder = True
            frm.Show()
            Assert.False(frm.tvFolders.Enabled)
            frm.txtFileName.Text = "Boiler Schedule"
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Dim strSave As String = frm.FileName
            Assert.Equal(tnPlans.FolderActualFullPath() & "\Boiler Schedule.xls", strSave)
            Assert.Equal("", SwFile.FileCopy(AppPath() & "Templates\Blanks\BlankExcel.xls", strSave, True))
            Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "DlgInsertProject", "01Plans", "Boiler Schedule.xls")))
        End Using
    End Sub

    ' J33: browsing for the TOC drawing lists the start folder's drawings only and returns the one picked.
    <Fact>
    Public Sub OpenFileListsTheStartFolderDrawingsAndReturnsThePick()
        Dim tv As New TreeView
        Dim tnPlans As ProjectTreeNode = OpenProject("DlgTocProject", tv)
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "DlgTocProject", "01Plans")
        File.WriteAllText(Path.Combine(strFolder, "Table of Contents.vsd"), "")
        File.WriteAllText(Path.Combine(strFolder, "Schedule.xls"), "")
        Using frm As New frmProjectTreeFileOpenSave
            frm.Initialize(tv, frmProjectTreeFileOpenSave.OpenSaveMode.OpenFile, "Select Table of Contents Drawing", _
                String.Empty, "Visio Files (*.vsd)", "vsd", tnPlans.FolderActualFullPath(), Nothing)
            frm.Show()
            Assert.Equal(New String() {"Table of Contents.vsd"}, frm.lvFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            frm.lvFiles.Items(0).Selected = True
            frm.btnOK.PerformClick()
            Assert.Equal(tnPlans.FolderActualFullPath() & "\Table of Contents.vsd", frm.FileName)
        End Using
    End Sub

    ' J31: a page range typed backwards selects the same pages as the range the right way round.
    <Fact>
    Public Sub PageRangeTypedBackwardsIsTurnedRound()
        Using frm As New frmPrintManagerRange
            frm.PageStart = 1
            frm.PageEnd = 12
            frm.Show()
            frm.nudPageStart.Value = 9
            frm.nudPageEnd.Value = 4
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(4, frm.PageStart)
            Assert.Equal(9, frm.PageEnd)
        End Using
    End Sub

    ' J45: an import script runs against (a copy of) the parts database statement by statement;
    ' a failing statement is reported and the others still run.
    <Fact>
    Public Sub ImportScriptRunsEachStatementAndReportsIt()
        Dim strDb As String = Path.Combine(Path.GetTempPath(), "DlgScriptParts.mdb")
        Dim strScript As String = Path.Combine(Path.GetTempPath(), "DlgScript.sql")
        File.Copy(AppPath() & "Db\Parts.mdb", strDb, True)
        File.WriteAllText(strScript, "-- price update" & vbLf & _
            "UPDATE Parts SET MfgListPrice = 99" & vbLf & "  WHERE MfgPartNumber = 'MA-418';" & vbLf & _
            "DELETE FROM NoSuchTable;" & vbLf & _
            "SELECT * FROM Parts WHERE MfgID = 'TAC';" & vbLf)
        DsGlobals.Current = New DsGlobals(True)
        DsGlobals.Current.Application.PartsDatabasePath = strDb
        Using frm As New frmImportScripts
            frm.SetDefaultPath(DsGlobals.Current.Application.DbManagerPath)
            frm.Show()
            frm.txtScriptFile.Text = strScript
            frm.btnRun.PerformClick()
            Assert.Contains("1 row(s) affected", frm.txtResults.Text)
            Assert.Contains("ERROR", frm.txtResults.Text)
            Assert.Contains("6 row(s) returned", frm.txtResults.Text)
            Assert.Contains("3 statement(s) run, 1 failed.", frm.txtResults.Text)
        End Using
        Dim conn As New SwDbConnection(strDb)
        Assert.Equal(99.0, CDbl(conn.ExecuteDataTable("SELECT MfgListPrice FROM Parts WHERE MfgPartNumber = 'MA-418'", "P", "").Rows(0)(0)))
        conn.Close()
    End Sub

    ' J37: aborting the price update before Go closes the status form, and the caller then
    ' reports neither an error nor an update.
    <Fact>
    Public Sub AbortBeforeGoClosesWithoutUpdating()
        Using frm As New Global.frmStatus2
            frm.StatusAllowAbort = True
            frm.StatusCloseOnAbort = True
            frm.StatusShowGoButton = True
            frm.StatusGoButtonTitle = "Update"
            frm.Show()
            Assert.True(frm.btnGo.Visible)
            frm.cmdAbort.PerformClick()
            Assert.False(frm.Visible)
            Assert.True(frm.StatusAborted)
            Assert.Equal("", frm.ErrorMessage)
        End Using
    End Sub

    ' A stand-in drawing carrying document properties, as the System Library's drawings do.
    Private Shared Function MakeDrawing(ByVal strFile As String, ByVal strTitle As String, ByVal strCode As String) As String
        Directory.CreateDirectory(Path.GetDirectoryName(strFile))
        File.WriteAllText(strFile, "<VisioDocument><DocumentProperties><Summary Name=""Title"">" & strTitle & _
            "</Summary><Custom Name=""Ds.System.PropertyCodeString"">" & strCode & "</Custom></DocumentProperties><Pages/></VisioDocument>")
        Return strFile
    End Function

    ' J26 then J24: the system properties chosen are written to the drawing, and the properties
    ' pane, re-initialized for the file, shows them.
    <Fact>
    Public Sub SystemPropertiesAreSavedAndShownInThePane()
        Dim strFile As String = MakeDrawing(Path.Combine(Path.GetTempPath(), "DlgProps", "AHU-1.vsd"), "AHU-1", "")
        Dim g As New DsGlobals(True)
        Using frm As New frmDsSystemProperties
            frm.Initialize(g, strFile, 1)
            frm.Show()
            frm.cbxCategory.SelectedIndex = 1
            Dim cbxFan As ComboBox = frm.pnlProperties.Controls.OfType(Of ComboBox)().First()
            cbxFan.SelectedIndex = 2
            frm.txtTitle.Text = "Air Handler 1"
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        Assert.Equal("01SR", Aldenor.Office.SwOleFileProperties.GetCustomPropertyValueString(strFile, "Ds.System.PropertyCodeString"))
        Using frmPane As New frmDsSystemProperties
            frmPane.Initialize(g, strFile, 1)
            Dim rtb As New RichTextBox
            rtb.Rtf = frmPane.GetPropertiesForRtfDisplay()
            Assert.Contains("Title: Air Handler 1", rtb.Text)
            Assert.Contains("System: Air Handlers", rtb.Text)
            Assert.Contains("Fan: Supply and return", rtb.Text)
        End Using
    End Sub

    ' J19: the library list narrows to the chosen category, and the drawing picked is the file the
    ' main window copies into the folder.
    <Fact>
    Public Sub LibrarySelectListsTheCategorysSystems()
        Dim strLibrary As String = Path.Combine(Path.GetTempPath(), "DlgLibrary")
        If Directory.Exists(strLibrary) Then Directory.Delete(strLibrary, True)
        MakeDrawing(Path.Combine(strLibrary, "AHU.vsd"), "Air Handler", "01SRHW")
        Dim strPump As String = MakeDrawing(Path.Combine(strLibrary, "Pump.vsd"), "Condenser Pump", "02L")
        Dim g As New DsGlobals(True)
        g.Application.LibraryPath = strLibrary
        Using frm As New frmLibrarySystemSelect
            frm.Initialize(g)
            frm.Show()
            Assert.Equal(2, frm.lvSystems.Items.Count)
            frm.cbxCategory.SelectedIndex = 2
            Assert.Equal(New String() {"Condenser Pump"}, frm.lvSystems.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
            frm.lvSystems.Items(0).Selected = True
            Assert.True(frm.btnOK.Enabled)
            Assert.Contains("Size: Large", frm.rtbProperties.Text)
            Assert.Equal(strPump, frm.SelectedFile)
        End Using
    End Sub

    ' J55: the controller compiler gives each controller's points the next address of their I/O
    ' type and reports a point without one.
    <Fact>
    Public Sub ControllerCompilerAddressesEachControllersPoints()
        OpenProject("DlgCompilerProject", New TreeView)
        DsGlobals.Current.Project.IsProjectOpen = True
        Dim db As New ProjectDb(DsGlobals.Current)
        Assert.Equal("", db.EnsureDatabaseIsCurrent(4.04))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdParts (VsdPartID, BomTag, PartNumber) VALUES (7, 'C1', 'MNL-800')"))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdPoints (VsdPartID, PointIndex, IoType, PointName, PointSoftwareTag) VALUES " & _
            "(7, 1, 'AI', 'S-LK', 'ZN-T'), (7, 2, 'DO', 'DO-1', 'FAN-SS'), (7, 3, 'AI', 'SAT', 'SA-T'), (7, 4, '', 'SPARE', '')"))
        Using frm As New DsUcCompilerForm
            frm.Show()
            frm.btnCompile.PerformClick()
            Dim strLines() As String = frm.txtOutput.Lines
            Assert.Equal("C1 (MNL-800)", strLines(0))
            Assert.Equal("  AI1" & vbTab & "S-LK" & vbTab & "ZN-T", strLines(1))
            Assert.Equal("  DO1" & vbTab & "DO-1" & vbTab & "FAN-SS", strLines(2))
            Assert.Equal("  AI2" & vbTab & "SAT" & vbTab & "SA-T", strLines(3))
            Assert.Contains("'SPARE' has no I/O type", strLines(4))
            Assert.Contains("1 controller(s) compiled, 1 error(s).", frm.txtOutput.Text)
        End Using
    End Sub

End Class
