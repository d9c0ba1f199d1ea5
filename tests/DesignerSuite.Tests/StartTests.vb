Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Licensing
Imports System.Windows.Forms

' The start behind the licence: gDsGlobals as Main sets it, a licensed LicenseInfo set here, then
' the steps Main runs after the licence that need no one at the screen.
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowOnTheCommandLineProjectWithItsMenusTreeAndFileList()
        Dim strAppPath As String = Aldenor.IO.SwFile.ApplicationPathWithTrailingSlash()
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "StartTests", "Plant")
        If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
        Directory.CreateDirectory(strFolder)
        Dim strDs2 As String = Path.Combine(strFolder, "Plant.ds2")
        Try
            modMain.gstrCmdArgs = New String() {strDs2}
            modMain.gDsGlobals = New DsGlobals(True)
            DsGlobals.Current = gDsGlobals
            gDsGlobals.Application.LicenseInfo = New LicenseInfo With {.IsLicensed = True, .LicensedForDsProjectExplorer = True}
            ' The project is made from the Default Profile by the steps of File > New Project.
            Dim tModule As Type = GetType(frmProjectExplorer).Assembly.GetType("Aldenor.Applications.DesignerSuite.modProjectFunctions")
            Dim strProfile As String = strAppPath & "Profiles\Default Profile.mdb"
            Const PRIVATE_SHARED As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
            Assert.Equal("", tModule.GetMethod("ProjectCreateDs2File", PRIVATE_SHARED).Invoke(Nothing, New Object() {strDs2, strProfile}) & "")
            Assert.Equal("", tModule.GetMethod("ProjectCreateFoldersAndFiles", PRIVATE_SHARED).Invoke(Nothing, New Object() {strFolder, strProfile}) & "")

            UnzipDs2005Mdb()
            Directory.SetCurrentDirectory(gDsGlobals.Application.ApplicationPath)
            InitializeDaoDatabase()
            Dim frm As New frmProjectExplorer
            frm.Show()
            Application.DoEvents()
            Dim frmJustUpdated As New frmCheckForJustUpdated
            frmJustUpdated.Initialize()
            frmJustUpdated.Dispose()
            Dim strReason As String = ""
            Assert.True(gDsGlobals.Application.PartsDb.ValidateVersion(6, strReason), strReason)
            Dim objPartPropsDb As New PartPropsDb(gDsGlobals)
            Dim frmPdf As New frmPdfDownload
            Assert.True(frmPdf.Initialize("TAC PDF", "AutoUpdateCheckAfter", "PDF Manifest.csv", "Download TAC PDF Cutsheets", ""))
            frmPdf.Close()

            Assert.Same(frm.mnuMain, frm.Menu)
            Assert.Equal("Designer Suite 2005 - Plant", frm.Text)
            GetType(MenuItem).GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.mnuFile, New Object() {EventArgs.Empty})
            Assert.True(frm.mnuFileCloseProject.Enabled)
            Dim tnRoot As TreeNode = frm.tvProjectTree.Nodes(0)
            Assert.Equal("Plant", tnRoot.Text)
            Assert.Equal(New String() {"Drawings", "Schedules", "Documents", "Submittals"}, tnRoot.Nodes.Cast(Of TreeNode).Select(Function(tn) tn.Text).ToArray())
            frm.tvProjectTree.SelectedNode = tnRoot.Nodes(1)
            Application.DoEvents()
            Assert.Equal("BlankExcel.xls", frm.lvFileList.Items(0).Text)

            frm.Close()
            OnApplicationExit()
            Assert.False(gDsGlobals.Project.IsProjectOpen)
            Assert.True(gDsGlobals.Application.IniFile.EntryExists("window", "SplitterVerticalPosition"))
        Finally
            File.Delete(strAppPath & DsGlobals.DsApplication.INI_FILE_NAME)
        End Try
    End Sub

End Class
