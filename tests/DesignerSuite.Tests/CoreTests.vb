Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Data
Imports System.Windows.Forms

''' <summary>
''' Each test runs against files under the application path (profiles, a temporary copy of them, or
''' a temporary folder) and checks folder-type tables, project tree nodes, the parts database
''' version check, ini-based paths, the launcher, part-properties start-up and the profile editor.
''' </summary>
Public Class CoreTests

    ''' <summary>
    ''' Loads the folder-type table of the Default Profile into an ImageList. It then checks that
    ''' type "01" in the TreeSelected state maps to the image keyed with the folder-type prefix plus
    ''' "01_3". It also checks that an empty code shares the closed image of type "00", and that an
    ''' unknown code such as "98" gets the same file filter as "00".
    ''' </summary>
    <Fact>
    Public Sub FolderTypesOfTheDefaultProfileGiveIconsAndFiltersWithType00ForUnknownCodes()
        Dim strError As String = ""
        Dim iml As New ImageList
        Dim tbl As DsFolderTypeTable = DsProject.LoadFolderTypeTable( _
            New SwDbConnection(AppPath() & "Profiles\Default Profile.mdb"), strError, iml)
        ' An empty strError means the load succeeded, and the asserts below rely on the load
        ' having filled iml.
        Assert.Equal("", strError)

        ' The returned index is looked up among the ImageList's keys, so this ties the table's
        ' index to the key the load gave that image.
        Assert.Equal(DsFolderTypeTable.mcstrFolderTypeImagePrefix & "01_3", _
            iml.Images.Keys(tbl.GetImageIndex("01", DsFolderTypeTable.FolderImageType.TreeSelected)))
        Assert.Equal(tbl.GetImageIndex("00", DsFolderTypeTable.FolderImageType.Closed), _
            tbl.GetImageIndex("", DsFolderTypeTable.FolderImageType.Closed))
        Assert.Equal("*.vsd", tbl.GetFileNameFilter("01"))
        Assert.Equal(tbl.GetFileNameFilter("00"), tbl.GetFileNameFilter("98"))
    End Sub

    <Fact>
    Public Sub FolderTypeEditsAreWrittenToTheFileTheTableCameFrom()
        ' A GUID-named copy keeps the shipped profile unchanged and lets runs not collide.
        Dim strProfile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        File.Copy(AppPath() & "Profiles/Default Profile.mdb", strProfile, True)
        Dim strError As String = ""
        Dim tbl As DsFolderTypeTable = DsProject.LoadFolderTypeTable(New SwDbConnection(strProfile), strError, New ImageList)
        Dim astrIcons() As String = tbl.GetIconRelativePaths("01")
        ' An empty return string means the edit was accepted. The icon paths of "01" are reused,
        ' so only the description, filter and search flag change.
        Assert.Equal("", tbl.UpdateFolderTypeInfo("01", "Plans", "*.vsd;*.pdf", astrIcons, False))
        Assert.Equal("", tbl.AddFolderType("55", "New Folder Type", "*.*", astrIcons, True))

        ' Reloading from the same file, with Nothing for the image list, shows the edits were
        ' written to the file rather than kept only in the table object.
        tbl = DsProject.LoadFolderTypeTable(New SwDbConnection(strProfile), strError, Nothing)
        Assert.Equal("Plans", tbl.GetFolderDescription("01"))
        Assert.Equal("*.vsd;*.pdf", tbl.GetFileNameFilter("01"))
        Assert.False(tbl.GetIsSearchDirectory("01"))
        Assert.True(tbl.GetIsSearchDirectory("55"))
    End Sub

    ' A folder without a type code, a path the tree lacks, and the order after a rename.
    <Fact>
    Public Sub ProjectTreeNodesMapTypeCodedFolderNamesToPathsAndBack()
        DsGlobals.Current = New DsGlobals(True)
        DsGlobals.Current.Project.Ds2FileFullPath = "C:\Jobs\Plant\Plant.ds2"
        Dim tnRoot As New ProjectTreeNode(Nothing, "Plant", False)
        Dim tnMisc As New ProjectTreeNode(tnRoot, "Misc", True)
        Dim tnPlans As New ProjectTreeNode(tnRoot, "01Plans", True)

        ' "Misc" has no leading two-digit code, so HasFolderTypePrefix is False. The next lookup
        ' asks for a child "03Electrical" that was never added, so Nothing comes back.
        Assert.False(tnMisc.HasFolderTypePrefix)
        Assert.Null(tnRoot.FindRelativeActualChildPath("\01Plans\03Electrical"))
        ' Before the rename "01Plans" sorts ahead of "Misc". After FolderActualName becomes
        ' "Plans" and the children are resorted on actual names, "Misc" comes first because "M"
        ' sorts before "P".
        Assert.Same(tnPlans, tnRoot.Nodes(0))
        tnPlans.FolderActualName = "Plans"
        tnRoot.ResortChildrenOnFolderActualName()
        Assert.Same(tnMisc, tnRoot.Nodes(0))
    End Sub

    ' A parts database below the version asked for is refused with its version in the reason.
    <Fact>
    Public Sub PartsDbRefusesAVersionBelowTheMinimumWithTheReason()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".mdb")
        ' An empty file becomes the database. The table holds version 5 while ValidateVersion asks
        ' for at least 6, so it returns False and the reason names version 5.
        File.WriteAllBytes(strFile, New Byte() {})
        Dim conn As New SwDbConnection(strFile)
        conn.ExecuteNonQuery("CREATE TABLE tblDatabaseVersion (Version INT)", "")
        conn.ExecuteNonQuery("INSERT INTO tblDatabaseVersion VALUES (5)", "")
        Dim strReason As String = ""
        Assert.False(New PartsDb(strFile).ValidateVersion(6, strReason))
        Assert.Contains("version 5", strReason)
    End Sub

    <Fact>
    Public Sub ApplicationPathsComeFromTheIniKeysTheOptionsDialogWrites()
        ' The ini file sits in the application folder and is deleted in Finally, so later tests
        ' start without these entries.
        Dim strIni As String = AppPath() & DsGlobals.DsApplication.INI_FILE_NAME
        Try
            With New DsGlobals(True).Application.IniFile
                .WriteEntry("application", "ProjectPath", "C:\Jobs\")
                .WriteEntry("database", "Parts", "C:\Db\Other Parts.mdb")
            End With
            ' Entries written through one DsGlobals are read through a second, so the paths come
            ' from the ini file. LibraryPath has no entry written and is expected to be the
            ' application path plus "Library\".
            Dim g As New DsGlobals(True)
            Assert.Equal("C:\Jobs\", g.Application.DefaultProjectsPath)
            Assert.Equal("C:\Db\Other Parts.mdb", g.Application.PartsDb.FileName)
            Assert.Equal(AppPath() & "Library\", g.Application.LibraryPath)
        Finally
            File.Delete(strIni)
        End Try
    End Sub

    ' J10: a launch file that names no project is refused.
    <Fact>
    Public Sub AStudioLaunchFileWithoutAProjectIsRefused()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".dslaunch")
        ' "<DsLaunch />" is well-formed XML but names no project, so Initialize must return a
        ' non-empty error text.
        File.WriteAllText(strFile, "<DsLaunch />")
        Assert.NotEqual("", New DsLauncher().Initialize(strFile))
    End Sub

    <Fact>
    Public Sub StartupBringsAMissingPartPropertiesDatabaseUpToDate()
        ' A new temporary application folder holds only an empty Db subfolder, so no
        ' part-properties database exists when PartPropsDb is built.
        Dim strApp As String = Path.Combine(Path.GetTempPath(), "DsApp" & Guid.NewGuid().ToString("N")) & "/"
        Directory.CreateDirectory(strApp & "Db")
        Try
            ' The application path is reset to Nothing in Finally before the folder is deleted, so
            ' other tests see the normal path again.
            Aldenor.IO.SwFile.ApplicationPathSet(strApp)
            Dim objPartProps As New PartPropsDb(New DsGlobals(True))
            Assert.Equal("", objPartProps.LastError)
            Dim strError As String = ""
            ' The query over all three system-library tables succeeds only if start-up created
            ' each of them in the file GetPartPropsDbFileName names.
            Assert.NotNull(New SwDbConnection(DsGlobals.GetPartPropsDbFileName()).ExecuteDataTable( _
                "SELECT CategoryName, PropertyName, PropertyValueDisplayText FROM tblSystemLibraryCategories, " & _
                "tblSystemLibraryProperties, tblSystemLibraryPropertyValues", "x", strError))
        Finally
            Aldenor.IO.SwFile.ApplicationPathSet(Nothing)
            Directory.Delete(strApp, True)
        End Try
    End Sub

    ' J15: File > Open shows a profile's folder tree with the folders' type codes. A rename the editor
    ' refuses, or Esc, leaves the node's text as it was; an accepted one keeps the code.
    <Fact>
    Public Sub TheProfileEditorOpensAProfilesFolderTree()
        StartBehindLicence()
        Dim strProfile As String = AppPath() & "Profiles/Core Test Profile.mdb"
        ' The editor works on a copy of the profile, which is deleted in Finally.
        File.Copy(AppPath() & "Profiles/Default Profile.mdb", strProfile, True)
        Try
            Using objFile As New FileDialogAnswer(strProfile), frm As New frmProfileEditor
                frm.Show()
                frm.mnuFileOpen.PerformClick()
                Dim tn As TreeNode = frm.TreeView1.Nodes(0).Nodes(0)
                ' The root's first child is the type-01 folder, shown as its name followed by the
                ' code in brackets.
                Assert.Equal("Drawings [01]", tn.Text)
                frm.TreeView1.SelectedNode = tn
                frm.mnuEditRename.PerformClick()
                ' The edit box's text is set directly and EndEdit(False) commits it. "Bad.Name" is
                ' refused with a message box, answered OK, and the node keeps its text.
                frm.TreeView1.Controls.OfType(Of TextBox).Single().Text = "Bad.Name"
                Using objAnswer As New MessageBoxAnswer("OK")
                    tn.EndEdit(False)
                    Assert.StartsWith("The folder name cannot contain", objAnswer.Texts.Single())
                End Using
                Assert.Equal("Drawings [01]", tn.Text)
                frm.mnuEditRename.PerformClick()
                ' Esc in the label editor.
                GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.TreeView1.Controls.OfType(Of TextBox).Single(), {New KeyEventArgs(Keys.Escape)})
                Assert.Equal("Drawings [01]", tn.Text)
                frm.mnuEditRename.PerformClick()
                frm.TreeView1.Controls.OfType(Of TextBox).Single().Text = "Plans"
                tn.EndEdit(False)
                ' An accepted rename shows the new name with the same [01] code.
                Assert.Equal("Plans [01]", tn.Text)
                ' Any message box raised while closing the changed profile is answered Yes.
                Using New MessageBoxAnswer("Yes")
                    frm.Close()
                End Using
            End Using
        Finally
            File.Delete(strProfile)
        End Try
    End Sub

    <Fact>
    Public Sub FolderCodesAreRemovedFromFoldersButNotFromTheFileName()
        ' Only folder segments lose their leading code, so "01 Cover.vsd" keeps its "01".
        Assert.Equal("\Plans\Mechanical\01 Cover.vsd", DsProject.RemoveFolderCodesFromFilePath("\01Plans\02Mechanical\01 Cover.vsd"))
    End Sub

End Class
