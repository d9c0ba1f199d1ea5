Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

Public Class DialogTests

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

    ' J45: comment lines are skipped and a statement runs on over its lines up to the ";".
    <Fact>
    Public Sub ImportScriptSkipsCommentsAndJoinsAStatementsLines()
        Dim strDb As String = Path.Combine(Path.GetTempPath(), "DlgScriptParts.mdb")
        Dim strScript As String = Path.Combine(Path.GetTempPath(), "DlgScript.sql")
        File.Copy(AppPath() & "Db\Parts.mdb", strDb, True)
        File.WriteAllText(strScript, "-- price update" & vbLf & "UPDATE Parts SET MfgListPrice = 99" & vbLf & "  WHERE MfgPartNumber = 'MA-418';" & vbLf)
        DsGlobals.Current = New DsGlobals(True)
        DsGlobals.Current.Application.PartsDatabasePath = strDb
        Using frm As New frmImportScripts
            frm.Show()
            frm.txtScriptFile.Text = strScript
            frm.btnRun.PerformClick()
            Assert.Contains("1 row(s) affected", frm.txtResults.Text)
            Assert.Contains("1 statement(s) run, 0 failed.", frm.txtResults.Text)
        End Using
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
    ' type, each type counted on its own.
    <Fact>
    Public Sub ControllerCompilerAddressesEachControllersPoints()
        OpenProject("DlgCompilerProject", New TreeView)
        DsGlobals.Current.Project.IsProjectOpen = True
        Dim db As New ProjectDb(DsGlobals.Current)
        Assert.Equal("", db.EnsureDatabaseIsCurrent(4.04))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdParts (VsdPartID, BomTag, PartNumber) VALUES (7, 'C1', 'MNL-800')"))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdPoints (VsdPartID, PointIndex, IoType, PointName, PointSoftwareTag) VALUES " & _
            "(7, 1, 'AI', 'S-LK', ''), (7, 2, 'DO', 'DO-1', ''), (7, 3, 'AI', 'SAT', '')"))
        Using frm As New DsUcCompilerForm
            frm.Show()
            frm.btnCompile.PerformClick()
            Assert.Equal({"  AI1", "  DO1", "  AI2"}, frm.txtOutput.Lines.Skip(1).Take(3).Select(Function(s) s.Split(ControlChars.Tab)(0)).ToArray())
        End Using
    End Sub

End Class
