Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms

' The start behind the licence: the steps Main runs after the licence that need no one at the screen.
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowOnTheCommandLineProjectWithItsMenusTreeAndFileList()
        Try
            StartBehindLicence()
            modMain.gstrCmdArgs = New String() {NewProject("Plant")}
            UnzipDs2005Mdb()
            InitializeDaoDatabase()
            Dim frm As frmProjectExplorer = OpenMainWindow()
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
            Popup(frm.mnuFile)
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
            File.Delete(AppPath() & DsGlobals.DsApplication.INI_FILE_NAME)
        End Try
    End Sub

End Class
