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

    ' J9: the crash report modMain.HandleException writes is what the error window shows.
    <Fact>
    Public Sub CrashReportShowsTheCoreDump()
        Dim strCoreDump As String = AppPath() & "Core Dump.txt"
        SwFile.FileWriteAll(strCoreDump, "Core Dumped on " & Now.ToString() & vbCrLf & vbCrLf & "Drawing list is empty" & vbCrLf)
        Using frm As New frmApplicationException
            frm.CoreDumpFileName = strCoreDump
            frm.Show()
            Assert.Contains("Drawing list is empty", frm.txtCoreDump.Text)
            Assert.Contains(strCoreDump, frm.lblCoreDumpFileName.Text)
        End Using
        File.Delete(strCoreDump)
    End Sub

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

    ' Every help topic a form opens ships and shows its title.
    <Theory>
    <InlineData("HelpReportingEngine.rtf", "Reporting Engine")>
    <InlineData("HelpTableOfContents.rtf", "Table of Contents")>
    <InlineData("HelpPdfReports.rtf", "PDF File Reports")>
    <InlineData("HelpNewFeatureAlert.rtf", "New Feature Alert")>
    <InlineData("HelpRevisionNotes.rtf", "Revision Notes")>
    <InlineData("HelpProfileEditor.rtf", "Profile Editor")>
    <InlineData("HelpSiteManager.rtf", "Site Manager")>
    Public Sub HelpTopicsLoad(ByVal strTopic As String, ByVal strTitle As String)
        Using frm As New frmRtfFileWindow
            frm.Text = strTitle & " - Designer Suite 2005"
            frm.LoadFromResource(strTopic)
            frm.Show()
            Assert.Equal(strTitle, frm.rtbHelp.Text.Trim())
        End Using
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

    ' J30: the renumber dialog hands the Page Wizard the starting number typed.
    <Fact>
    Public Sub RenumberGivesTheStartingPageNumber()
        Using frm As New frmPageWizardRenumber
            frm.Show()
            frm.nudStartingPageNumber.Value = 10
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal(10, frm.StartingPageNumber)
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

End Class
