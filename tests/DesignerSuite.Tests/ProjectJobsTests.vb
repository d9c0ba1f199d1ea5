Imports Aldenor.Applications.DesignerSuite
Imports System.Data
Imports System.Windows.Forms

' J10-J15: project jobs from the main window's File and View menus.
Public Class ProjectJobsTests

    ' File > New Project saved as strDs2, its properties taken as they come.
    Private Shared Sub FileNewProject(ByVal frm As frmProjectExplorer, ByVal strDs2 As String)
        ' The first action runs on the properties dialog once it appears, and the second action
        ' opens it. Here the properties are accepted unchanged.
        WhileShown(Of frmProjectProperties)(Sub(frmProps) frmProps.btnOk.PerformClick(),
                                             Sub()
                                                 ' The answer object stays alive until the menu click
                                                 ' returns, so the save dialog that New Project
                                                 ' raises receives strDs2.
                                                 Using New FileDialogAnswer(strDs2)
                                                     frm.mnuFileNewProject.PerformClick()
                                                 End Using
                                             End Sub)
    End Sub

    ''' <summary>
    ''' J11 creates three projects in one session. The first gets an owner typed in the properties
    ''' dialog; the second and third check that the profile's files are copied and that the
    ''' project's name is derived correctly.
    ''' </summary>
    <Fact>
    Public Sub J11_NewProjectFromTheProfileMakesTheDs2AndFoldersAndOpensIt()
        StartBehindLicence()
        Dim strFolder As String = NewFolder("J11")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        ' The owner is typed before OK, so it can be checked on the opened project afterwards.
        WhileShown(Of frmProjectProperties)(Sub(frmProps)
                                                 frmProps.tbstrProjectOwner.Text = "City Hall"
                                                 frmProps.btnOk.PerformClick()
                                             End Sub,
                                             Sub()
                                                 Using New FileDialogAnswer(Path.Combine(strFolder, "Alpha.ds2"))
                                                     frm.mnuFileNewProject.PerformClick()
                                                 End Using
                                             End Sub)
        ' The chosen file name becomes a folder, and the .ds2 goes inside it. For example,
        ' Alpha.ds2 picked in strFolder ends up at strFolder\Alpha\Alpha.ds2, next to the profile
        ' folders such as 01Drawings.
        Assert.True(File.Exists(Path.Combine(strFolder, "Alpha", "Alpha.ds2")))
        Assert.True(Directory.Exists(Path.Combine(strFolder, "Alpha", "01Drawings")))
        ' The window title and the tree root both take the project name, which shows the new
        ' project was opened.
        Assert.Equal("Designer Suite 2005 - Alpha", frm.Text)
        Assert.Equal("Alpha", frm.tvProjectTree.Nodes(0).Text)
        Assert.Equal("City Hall", gDsGlobals.Project.ProjectOwner)
        ' The second New Project of the session, with the current folder moved by open and close,
        ' still gets the profile's files.
        FileNewProject(frm, Path.Combine(strFolder, "Beta.ds2"))
        ' Beta is made after Alpha has been opened and the current folder has moved, yet the
        ' profile's blank schedule and document files must still be copied in.
        Assert.True(File.Exists(Path.Combine(strFolder, "Beta", "02Schedules", "BlankExcel.xls")))
        Assert.True(File.Exists(Path.Combine(strFolder, "Beta", "03Documents", "BlankWord.doc")))
        ' A period in a folder above the project is no period in the project's name.
        Dim strDotted As String = NewFolder("J11 Site 1.2")
        FileNewProject(frm, Path.Combine(strDotted, "Gamma.ds2"))
        Assert.True(File.Exists(Path.Combine(strDotted, "Gamma", "Gamma.ds2")))
        frm.Close()
    End Sub

    ' J12, after File > New Project: the project opened through the dialog stands once in the MRU list.
    <Fact>
    Public Sub J12_OpenProjectFromTheDialogAndAgainFromTheMruList()
        ' J12 creates a project, closes it and reopens it through the Open dialog. It then checks
        ' that it holds only one of four MRU slots and reopens from the first MRU menu item.
        StartBehindLicence()
        Dim strFolder As String = NewFolder("J12")
        ' New Project moves the file into a folder of its own name, so the Open dialog has to be
        ' answered with the nested path.
        Dim strDs2 As String = Path.Combine(strFolder, "J12", "J12.ds2")
        ' Deleting MRU.ini and setting mrucount to 4 starts an empty list of four slots, so the
        ' count over slots 1 to 4 below is exact.
        File.Delete(AppPath() & "MRU.ini")
        gDsGlobals.Application.IniFile.WriteEntry("misc", "mrucount", "4")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        FileNewProject(frm, Path.Combine(strFolder, "J12.ds2"))
        frm.mnuFileCloseProject.PerformClick()
        Using New FileDialogAnswer(strDs2)
            frm.mnuFileOpenProject.PerformClick()
        End Using
        Assert.Equal("Designer Suite 2005 - J12", frm.Text)
        ' The project opened most recently sits in slot 1.
        Assert.Equal(strDs2, frm.MruRetrieveFile(1))
        ' Backslashes are turned into forward slashes before comparing, so an entry stored in
        ' either form counts. Exactly one slot may hold the project, although it was both created
        ' and opened.
        Assert.Equal(1, Enumerable.Range(1, 4).Count(Function(i) frm.MruRetrieveFile(i).Replace("\", "/") = strDs2))
        frm.mnuFileCloseProject.PerformClick()
        ' The MRU entries follow the separator in the File menu, so the first entry is the item
        ' directly after it.
        Dim mnuMru As MenuItem = frm.mnuFile.MenuItems(frm.mnuFileMruSeparator.Index + 1)
        ' The caption holds the access-key number and the bare file name, not the full path.
        Assert.Equal("&1 J12.ds2", mnuMru.Text)
        mnuMru.PerformClick()
        Assert.True(gDsGlobals.Project.IsProjectOpen)
        ' After reopening from the menu, the tree is built again with four child nodes under the
        ' project root.
        Assert.Equal(4, frm.tvProjectTree.Nodes(0).Nodes.Count)
        frm.Close()
        ' The INI is deleted so that mrucount does not carry into other tests.
        File.Delete(AppPath() & DsGlobals.DsApplication.INI_FILE_NAME)
    End Sub

    ''' <summary>
    ''' A file in a new, empty folder was never created, so its MRU entry points at nothing.
    ''' </summary>
    <Fact>
    Public Sub J12_MruEntryOfAMovedProjectOpensNothing()
        StartBehindLicence()
        gDsGlobals.Application.IniFile.WriteEntry("misc", "mrucount", "4")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        frm.MruAddFile(Path.Combine(NewFolder("J12Moved"), "Gone.ds2"))
        ' The entry added above only becomes a menu item once the menu is rebuilt.
        frm.MruPopulateMenu()
        ' The message raised for the missing file is answered with OK. Afterwards no project may
        ' be open and the tree must stay empty.
        Using New MessageBoxAnswer("OK")
            frm.mnuFile.MenuItems(frm.mnuFileMruSeparator.Index + 1).PerformClick()
        End Using
        Assert.False(gDsGlobals.Project.IsProjectOpen)
        Assert.Equal(0, frm.tvProjectTree.Nodes.Count)
        frm.Close()
        File.Delete(AppPath() & DsGlobals.DsApplication.INI_FILE_NAME)
    End Sub

    ''' <summary>
    ''' J13 opens a project from the command line, selects a folder, closes the project and reopens
    ''' it. The reopened project must select the same folder again.
    ''' </summary>
    <Fact>
    Public Sub J13_CloseProjectClearsTheWindowAndKeepsTheFolderForTheNextOpen()
        StartBehindLicence()
        Dim strDs2 As String = NewProject("J13")
        ' An argument set before the window opens makes the project open during the window's Load.
        gstrCmdArgs = New String() {strDs2}
        Dim frm As frmProjectExplorer = OpenMainWindow()
        ' The second child of the root is selected, and DoEvents lets the selection's handlers run
        ' before the project is closed.
        frm.tvProjectTree.SelectedNode = frm.tvProjectTree.Nodes(0).Nodes(1)
        Application.DoEvents()
        ' The File menu is opened first, as the user would, before the Enabled state of its item
        ' is read.
        Popup(frm.mnuFile)
        Assert.True(frm.mnuFileCloseProject.Enabled)
        frm.mnuFileCloseProject.PerformClick()
        Assert.False(gDsGlobals.Project.IsProjectOpen)
        Assert.Equal(0, frm.tvProjectTree.Nodes.Count)
        Assert.Equal(0, frm.lvFileList.Items.Count)
        Assert.Equal("Designer Suite 2005", frm.Text)
        ' The reopened project must restore the folder selected before the close.
        ProjectOpen(frm, strDs2)
        Assert.Equal("Schedules", frm.tvProjectTree.SelectedNode.Text)
        frm.Close()
    End Sub

    ''' <summary>
    ''' J14 sets a project number through View &gt; Project Properties and reads it back from the
    ''' .ds2 file as a database.
    ''' </summary>
    <Fact>
    Public Sub J14_ProjectPropertiesAreSavedInTheDs2()
        StartBehindLicence()
        Dim strDs2 As String = NewProject("J14")
        gstrCmdArgs = New String() {strDs2}
        Dim frm As frmProjectExplorer = OpenMainWindow()
        ' The View menu is opened before the Enabled state of its item is read.
        Popup(frm.mnuView)
        Assert.True(frm.mnuViewProjectProperties.Enabled)
        WhileShown(Of frmProjectProperties)(Sub(frmProps)
                                                 frmProps.tbstrProjectNumber.Text = "P-14"
                                                 frmProps.btnOk.PerformClick()
                                             End Sub, Sub() frm.mnuViewProjectProperties.PerformClick())
        ' The window is closed before the .ds2 is read directly. The number is expected in the
        ' strNumber column of tblProperties.
        frm.Close()
        Dim strError As String = ""
        Assert.Equal("P-14", New Aldenor.Data.SwDbConnection(strDs2).ExecuteDataTable("SELECT strNumber FROM tblProperties", "P", strError).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' J15 imports a project into a new profile, opens and closes the folder types dialog, closes
    ''' the profile, and then tries to open the Default Profile.
    ''' </summary>
    <Fact>
    Public Sub J15_ProfileEditorImportsAProjectAndRefusesTheDefaultProfile()
        StartBehindLicence()
        Dim strDs2 As String = NewProject("J15")
        Dim strProfile As String = Path.Combine(NewFolder("J15Profile"), "Plant Profile.mdb")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Dim lstTexts As New List(Of String)
        WhileShown(Of frmProfileEditor)(Sub(frmEditor)
                                            ' The two file dialogs of the import are answered in
                                            ' turn, with the new profile's path and then the
                                            ' project to import.
                                            Using New FileDialogAnswer(strProfile, strDs2)
                                                frmEditor.mnuFileImportFromProject.PerformClick()
                                            End Using
                                            ' The editor must be enabled again once the folder
                                            ' types dialog has closed; this is recorded as the
                                            ' first text.
                                            WhileShown(Of frmProfileEditorFolderTypes)(Sub(dlg) dlg.btnClose.PerformClick(), Sub() frmEditor.mnuEditFolderTypes.PerformClick())
                                            lstTexts.Add("Enabled: " & frmEditor.Enabled)
                                            ' The question asked by File > Close is answered Yes.
                                            Using New MessageBoxAnswer("Yes")
                                                frmEditor.mnuFileClose.PerformClick()
                                            End Using
                                            ' Opening the Default Profile from the Profiles folder
                                            ' must be refused, and the refusal message is kept as
                                            ' the second text.
                                            Using objAnswer As New MessageBoxAnswer("OK"), objFile As New FileDialogAnswer(AppPath() & "Profiles/Default Profile.mdb")
                                                frmEditor.mnuFileOpen.PerformClick()
                                                lstTexts.AddRange(objAnswer.Texts)
                                            End Using
                                            frmEditor.Close()
                                        End Sub, Sub() frm.mnuFileProfileEditor.PerformClick())
        frm.Close()
        Assert.Equal("Enabled: True", lstTexts(0))
        Assert.StartsWith("You cannot edit the Default Profile.", lstTexts(1))
        Dim strError As String = ""
        ' The folder type code and folder name of each row are joined. In PNID order these must be
        ' the project's own root folder followed by the five folders imported from the project.
        Dim dt As DataTable = New Aldenor.Data.SwDbConnection(strProfile).ExecuteDataTable("SELECT FolderTypeCode, FolderName FROM ProfileFolders ORDER BY PNID", "F", strError)
        Assert.Equal(New String() {"00J15", "01Drawings", "01Mechanical", "02Schedules", "03Documents", "04Submittals"}, dt.Rows.Cast(Of DataRow).Select(Function(dr) dr(0) & dr(1)).ToArray())
    End Sub

    ''' <summary>
    ''' J10 uses a launch file whose XML names the .ds2 and a folder tree with fixed paths. One of
    ''' those paths points to a folder outside the project root.
    ''' </summary>
    <Fact>
    Public Sub J10_AldenorStudioLaunchFileOpensItsFoldersAtTheirFixedPaths()
        StartBehindLicence()
        Dim strDs2 As String = NewProject("J10")
        Dim strPlans As String = NewFolder("J10Plans")
        ' The drawing sits only in strPlans, so finding it in the list shows that the folder's
        ' fixed Path was used.
        File.WriteAllText(Path.Combine(strPlans, "Site.vsd"), "")
        Dim strLaunch As String = Path.Combine(NewFolder("J10Launch"), "Plant.dslaunch")
        File.WriteAllText(strLaunch, "<DsLaunch Ds2File=""" & strDs2 & """><Folder Name=""Plant"" Path=""" & gDsGlobals.Project.ProjectRootPath & """><Folder Name=""01Plans"" Path=""" & strPlans & """ /></Folder></DsLaunch>")
        ' The launch file and the flag are passed as arguments, with the spawned flag set on the
        ' application before the window opens.
        gstrCmdArgs = New String() {strLaunch, "/AldenorStudio"}
        gDsGlobals.Application.SpawnedByAldenorStudo = True
        Dim frm As frmProjectExplorer
        ' The message shown while the window opens is answered with OK and captured. It must be
        ' the only message.
        Using objAnswer As New MessageBoxAnswer("OK")
            frm = OpenMainWindow()
            Assert.StartsWith("Designer Suite 2005 has been opened from Aldenor Studio.", objAnswer.Texts.Single())
        End Using
        ' The tree root takes the launch file's top Folder name, not the project's name.
        Assert.Equal("Plant", frm.tvProjectTree.Nodes(0).Text)
        ' The launch file defines exactly one child folder, and selecting it must list the file in
        ' strPlans.
        frm.tvProjectTree.SelectedNode = frm.tvProjectTree.Nodes(0).Nodes.Cast(Of TreeNode).Single()
        Application.DoEvents()
        Assert.Equal("Site.vsd", frm.lvFileList.Items(0).Text)
        Popup(frm.mnuFile)
        ' Close Project must be disabled for a project opened this way.
        Assert.False(frm.mnuFileCloseProject.Enabled)
        frm.Close()
    End Sub

End Class
