Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms

' J16-J27: folder tree and file list jobs on a project made from the Default Profile.
Public Class FolderJobsTests

    ' The main window open on a new project, with the named top folder selected.
    Private Shared Function OpenOn(ByVal strProject As String, ByVal strFolder As String) As frmProjectExplorer
        ' Startup has to run before the project is created and the main window opened, so this
        ' call comes first.
        StartBehindLicence()
        ' The only command-line argument is the path that NewProject returns, so the main window
        ' opens on that new project.
        gstrCmdArgs = New String() {NewProject(strProject)}
        Dim frm As frmProjectExplorer = OpenMainWindow()
        SelectFolder(frm, strFolder)
        Return frm
    End Function

    Private Shared Sub SelectFolder(ByVal frm As frmProjectExplorer, ByVal strFolder As String)
        ' The search covers only the children of the project node, Nodes(0), and matches the exact
        ' text. First throws if no top folder has that name. DoEvents lets the selection handlers
        ' fill the file list before callers make their assertions.
        frm.tvProjectTree.SelectedNode = frm.tvProjectTree.Nodes(0).Nodes.Cast(Of TreeNode).First(Function(tn) tn.Text = strFolder)
        Application.DoEvents()
    End Sub

    ' Folder > Rename, the name typed into the label editor and Enter.
    Private Shared Sub RenameFolder(ByVal frm As frmProjectExplorer, ByVal tn As TreeNode, ByVal strName As String)
        frm.tvProjectTree.SelectedNode = tn
        frm.mnuFolderRename.PerformClick()
        ' Single finds the label editor that Rename puts inside the tree view. It throws if there
        ' are no editors or several.
        frm.tvProjectTree.Controls.OfType(Of TextBox).Single().Text = strName
        ' EndEdit(False) commits the edit rather than cancelling it. The typed name then goes
        ' through the tree's after-label-edit handling, as if the user had pressed Enter.
        tn.EndEdit(False)
        Application.DoEvents()
    End Sub

    Private Shared Function Root() As String
        ' Folder names on disk carry a two-digit prefix that the tree labels leave out. For
        ' example, the node "Drawings" is the folder Root()\01Drawings.
        Return gDsGlobals.Project.ProjectRootPath
    End Function

    <Fact>
    Public Sub J16_InsertNewFolderTwiceMakesNumberedFolders()
        Dim frm As frmProjectExplorer = OpenOn("J16", "Drawings")
        frm.mnuFolderInsertNewFolder.PerformClick()
        frm.mnuFolderInsertNewFolder.PerformClick()
        ' New folders get the "00" prefix. The second insert finds "00New Folder" already taken,
        ' so it adds " (2)".
        Assert.True(Directory.Exists(Path.Combine(Root(), "01Drawings", "00New Folder")))
        Assert.True(Directory.Exists(Path.Combine(Root(), "01Drawings", "00New Folder (2)")))
        ' A count of 3 is only possible if the selection is still on Drawings after both inserts.
        ' A new, empty folder would have a count of 0.
        Assert.Equal(3, frm.tvProjectTree.SelectedNode.Nodes.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J17_InsertNewDrawingCopiesTheTemplateIntoTheFolder()
        Dim frm As frmProjectExplorer = OpenOn("J17", "Drawings")
        ' The first lambda fills in and confirms the save dialog. The second lambda is the menu
        ' click that brings that dialog up.
        WhileShown(Of frmProjectTreeFileOpenSave)(Sub(frmSave)
                                                      frmSave.txtFileName.Text = "Plan"
                                                      frmSave.btnOK.PerformClick()
                                                  End Sub, Sub() frm.mnuFileInsetDsDrawing.PerformClick())
        ' The typed name "Plan" gets the ".vsd" extension. The file is a byte-for-byte copy of the
        ' BlankDrawing template.
        Assert.Equal(File.ReadAllBytes(gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False)), File.ReadAllBytes(Path.Combine(Root(), "01Drawings", "Plan.vsd")))
        Assert.Equal("Plan.vsd", frm.lvFileList.Items(0).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J18_InsertExistingFileCopiesItIntoTheFolder()
        Dim frm As frmProjectExplorer = OpenOn("J18", "Documents")
        ' The source file lives in a folder of its own outside the project, so the insert has to
        ' copy it in.
        Dim strSource As String = Path.Combine(NewFolder("J18Source"), "Notes.txt")
        File.WriteAllText(strSource, "pump notes")
        ' The file dialog's answer is the source path for as long as this Using block lasts.
        Using New FileDialogAnswer(strSource)
            frm.mnuFolderInsertExistingFile.PerformClick()
        End Using
        Assert.Equal("pump notes", File.ReadAllText(Path.Combine(Root(), "03Documents", "Notes.txt")))
        Assert.Contains("Notes.txt", frm.lvFileList.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text))
        frm.Close()
    End Sub

    <Fact>
    Public Sub J20_CopyPasteAFileAndCutPasteAFolder()
        Dim frm As frmProjectExplorer = OpenOn("J20", "Schedules")
        ' Schedules starts with the single file BlankExcel.xls, so Items(0) is that file.
        frm.lvFileList.Items(0).Selected = True
        frm.mnuFileListCopy.PerformClick()
        frm.mnuFileListPaste.PerformClick()
        ' Pasting into the same folder it was copied from gives the name the prefix "Copy of ".
        Assert.True(File.Exists(Path.Combine(Root(), "02Schedules", "Copy of BlankExcel.xls")))
        SelectFolder(frm, "Documents")
        frm.mnuFolderCut.PerformClick()
        SelectFolder(frm, "Drawings")
        frm.mnuFolderPaste.PerformClick()
        ' The moved folder keeps its "03" prefix under its new parent.
        Assert.True(Directory.Exists(Path.Combine(Root(), "01Drawings", "03Documents")))
        Assert.False(Directory.Exists(Path.Combine(Root(), "03Documents")))
        ' The project node starts with four folders: 01Drawings, 02Schedules, 03Documents and
        ' 04Submittals. After the cut and paste, three remain.
        Assert.Equal(3, frm.tvProjectTree.Nodes(0).Nodes.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J21_DeleteAFileAndAFolder()
        Dim frm As frmProjectExplorer = OpenOn("J21", "Schedules")
        frm.lvFileList.Items(0).Selected = True
        ' The "Yes" answer confirms the file delete. The folder delete below is answered with
        ' "OK".
        Using New MessageBoxAnswer("Yes")
            frm.mnuFileListDelete.PerformClick()
        End Using
        Assert.False(File.Exists(Path.Combine(Root(), "02Schedules", "BlankExcel.xls")))
        ' Schedules held only BlankExcel.xls, so after the delete the file list is empty.
        Assert.Equal(0, frm.lvFileList.Items.Count)
        Using New MessageBoxAnswer("OK")
            frm.mnuFolderDelete.PerformClick()
        End Using
        Assert.False(Directory.Exists(Path.Combine(Root(), "02Schedules")))
        Assert.Equal(3, frm.tvProjectTree.Nodes(0).Nodes.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J22_RenameAFileAFolderAndTheProject()
        Dim frm As frmProjectExplorer = OpenOn("J22", "Schedules")
        ' The label-edit handler is raised directly on item 0 with the new text. No editor is
        ' opened for the file list.
        Raise(frm, "lvFileList_AfterLabelEdit", New LabelEditEventArgs(0, "Pumps.xls"))
        Assert.True(File.Exists(Path.Combine(Root(), "02Schedules", "Pumps.xls")))
        RenameFolder(frm, frm.tvProjectTree.SelectedNode, "Tables")
        ' Renaming the folder keeps its "02" prefix and changes only the name after it.
        Assert.True(Directory.Exists(Path.Combine(Root(), "02Tables")))
        Assert.Equal("Tables", frm.tvProjectTree.SelectedNode.Text)
        ' NewFolder gives the path that the renamed project folder will take. A file is put in the
        ' directory's place, so the first project rename collides with it.
        Dim strRenamed As String = NewFolder("J22 Renamed")
        Directory.Delete(strRenamed)
        File.WriteAllText(strRenamed, "")
        Using objAnswer As New MessageBoxAnswer("OK")
            RenameFolder(frm, frm.tvProjectTree.Nodes(0), "J22 Renamed")
            ' The failed rename shows two message boxes.
            Assert.Equal(2, objAnswer.Texts.Count)
        End Using
        Assert.True(File.Exists(gDsGlobals.Project.Ds2FileFullPath))
        ' After the failure, the project file and the current directory both stay in the old root.
        ' TrimEnd is there because the root path may end with a separator and GetCurrentDirectory
        ' does not.
        Assert.Equal(Root().TrimEnd("\"c, "/"c), Directory.GetCurrentDirectory())
        ' Removing the blocking file lets the second attempt go through.
        File.Delete(strRenamed)
        Using New MessageBoxAnswer("OK")
            RenameFolder(frm, frm.tvProjectTree.Nodes(0), "J22 Renamed")
        End Using
        Assert.True(File.Exists(Path.Combine(strRenamed, "J22 Renamed.ds2")))
        ' The project folder moves to strRenamed, and the .ds2 file inside it is renamed to match
        ' the new project name.
        Assert.Equal(Path.Combine(strRenamed, "J22 Renamed.ds2"), gDsGlobals.Project.Ds2FileFullPath)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J22_RenameToAFolderThatExistsIsRefused()
        Dim frm As frmProjectExplorer = OpenOn("J22Twin", "Drawings")
        ' "Plans" keeps the "01" prefix of Drawings, so the new name is 01Plans, which already
        ' exists here.
        Directory.CreateDirectory(Path.Combine(Root(), "01Plans"))
        Using objAnswer As New MessageBoxAnswer("OK")
            RenameFolder(frm, frm.tvProjectTree.SelectedNode, "Plans")
            Assert.Equal("There is already a folder named '01Plans'.", objAnswer.Texts.Single())
        End Using
        ' The refused rename leaves 01Drawings and its 01Mechanical subfolder where they were.
        Assert.True(Directory.Exists(Path.Combine(Root(), "01Drawings", "01Mechanical")))
        frm.Close()
    End Sub

    <Fact>
    Public Sub J23_FolderTypeChangeRenamesThePrefix()
        Dim frm As frmProjectExplorer = OpenOn("J23", "Submittals")
        WhileShown(Of frmFolderProperties)(Sub(frmProps)
                                               ' Submittals starts as 04Submittals. Choosing index
                                               ' 3 in the type list gives it the prefix "03".
                                               frmProps.lbxFolderType.SelectedIndex = 3
                                               frmProps.btnOK.PerformClick()
                                           End Sub, Sub() frm.mnuFolderProperties.PerformClick())
        Assert.True(Directory.Exists(Path.Combine(Root(), "03Submittals")))
        Assert.False(Directory.Exists(Path.Combine(Root(), "04Submittals")))
        frm.Close()
    End Sub

    ' A toolbar button as the user finds it, by its tooltip.
    Private Shared Function Button(ByVal frm As frmProjectExplorer, ByVal strToolTip As String) As ToolBarButton
        ' Single throws if no button or more than one button has this tooltip.
        Return frm.tbrToolbar.Buttons.Cast(Of ToolBarButton).Single(Function(btn) btn.ToolTipText = strToolTip)
    End Function

    Private Shared Sub WaitFor(ByVal fnDone As Func(Of Boolean))
        ' The wait lasts at most five seconds. If the condition is still false at the end, the
        ' method returns quietly and the assertion after it fails.
        Dim dtEnd As Date = Now.AddSeconds(5)
        Do While Not fnDone() AndAlso Now < dtEnd
            ' Pumping messages lets the form handle disk changes and loading the preview while the
            ' test waits.
            Application.DoEvents()
        Loop
    End Sub

    <Fact>
    Public Sub J24_FolderListFollowsTheTypeFilterAllFilesTheDiskAndPreviewsTheDrawing()
        Dim frm As frmProjectExplorer = OpenOn("J24", "Submittals")
        File.Copy(gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False), Path.Combine(Root(), "01Drawings", "Plan.vsd"))
        File.WriteAllText(Path.Combine(Root(), "01Drawings", "Notes.txt"), "")
        SelectFolder(frm, "Drawings")
        ' The type filter hides Notes.txt, so Plan.vsd is the only item. Its fourth column,
        ' SubItems(3), shows the file type.
        Assert.Equal(New String() {"Plan.vsd", "Visio Drawing"}, New String() {frm.lvFileList.Items(0).Text, frm.lvFileList.Items(0).SubItems(3).Text})
        Assert.Equal(1, frm.lvFileList.Items.Count)
        ' The View menu is popped up first, as a user opening it would do, and only then is its
        ' item clicked.
        Popup(frm.mnuView)
        frm.mnuViewAllFiles.PerformClick()
        Assert.Equal(2, frm.lvFileList.Items.Count)
        ' Turning on Show All Files from the menu also leaves the matching toolbar button pushed.
        Assert.True(Button(frm, "Show All Files").Pushed)
        ClickToolbar(frm.tbrToolbar, Button(frm, "Show All Files"))
        Assert.Equal(1, frm.lvFileList.Items.Count)
        Assert.False(frm.mnuViewAllFiles.Checked)
        ' The copy is made on disk, not through the program. The list only shows Riser.vsd once
        ' WaitFor has pumped messages.
        File.Copy(Path.Combine(Root(), "01Drawings", "Plan.vsd"), Path.Combine(Root(), "01Drawings", "Riser.vsd"))
        WaitFor(Function() frm.lvFileList.Items.Count = 2)
        Assert.Equal(New String() {"Plan.vsd", "Riser.vsd"}, frm.lvFileList.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text))
        frm.lvFileList.Items.Cast(Of ListViewItem).First(Function(lvi) lvi.Text = "Plan.vsd").Selected = True
        ' The viewer may be Nothing until the first preview, so it is checked for Nothing before
        ' Visible is read.
        WaitFor(Function() frm.msVisioViewer IsNot Nothing AndAlso frm.msVisioViewer.Visible)
        Assert.Equal(Root() & "\01Drawings\Plan.vsd", frm.msVisioViewer.SRC)
        ClickToolbar(frm.tbrToolbar, Button(frm, "Show Preview"))
        ' Or on two Booleans evaluates both sides, so the viewer and the menu check must both be
        ' off.
        Assert.False(frm.msVisioViewer.Visible Or frm.mnuViewFilePreview.Checked)
        frm.mnuViewFilePreview.PerformClick()
        Assert.True(frm.msVisioViewer.Visible And Button(frm, "Show Preview").Pushed)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J24_ToolbarTogglesAndReportingEngineWorkWhileAProjectIsOpen()
        Dim frm As frmProjectExplorer = OpenOn("J24Toolbar", "Drawings")
        Dim strTips() As String = {"Show Preview", "Show All Files", "Start Reporting Engine"}
        ' All three toolbar buttons are enabled while a project is open.
        Assert.All(strTips, Sub(strTip) Assert.True(Button(frm, strTip).Enabled))
        Dim blnShown As Boolean
        WhileShown(Of frmDsreReporting)(Sub(frmReports)
                                            blnShown = True
                                            frmReports.Close()
                                        End Sub, Sub() ClickToolbar(frm.tbrToolbar, Button(frm, "Start Reporting Engine")))
        Assert.True(blnShown)
        frm.mnuFileCloseProject.PerformClick()
        ' Close Project disables the same three buttons again.
        Assert.All(strTips, Sub(strTip) Assert.False(Button(frm, strTip).Enabled))
        frm.Close()
    End Sub

    <Fact>
    Public Sub J25_OpenAScheduleInExcelADrawingInVisioAndOtherFilesThroughTheShell()
        Dim frm As frmProjectExplorer = OpenOn("J25", "Drawings")
        File.Copy(gDsGlobals.Application.GetTemplateFileName("ValveWizard", False), Path.Combine(Root(), "02Schedules", "Valves.xls"))
        SelectFolder(frm, "Schedules")
        frm.lvFileList.Items.Cast(Of ListViewItem).First(Function(lvi) lvi.Text = "Valves.xls").Selected = True
        frm.mnuFileListOpen.PerformClick()
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Microsoft.Office.Interop.Excel.Application.GetRunningInstances(False).Last()
        Assert.True(xlApp.Visible)
        Assert.Equal("Valves.xls", xlApp.Workbooks.Cast(Of Microsoft.Office.Interop.Excel.Workbook).Single().Name)
        xlApp.Quit()
        File.Copy(gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False), Path.Combine(Root(), "01Drawings", "Plan.vsd"))
        SelectFolder(frm, "Drawings")
        frm.lvFileList.Items(0).Selected = True
        ' The stencil path is removed first. The registry check below then shows that opening a
        ' drawing adds App\Stencils to Visio's StencilPath again.
        DsVisioDrawing.RemoveDs2005StencilPath()
        frm.mnuFileListOpen.PerformClick()
        Assert.True(Application.OpenForms.Cast(Of Form).Single(Function(f) f.Text = "Plan.vsd - Visio").Visible)
        Using rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Office\Visio\Application")
            Assert.Contains(AppPath() & "Stencils", CStr(rk.GetValue("StencilPath")).Split(";"c))
        End Using
        File.WriteAllText(Path.Combine(Root(), "03Documents", "Notes.txt"), "")
        SelectFolder(frm, "Documents")
        frm.lvFileList.Items(0).Selected = True
        ' A .txt file goes through the shell. The one message box shown during that open is
        ' answered with "OK".
        Using objAnswer As New MessageBoxAnswer("OK")
            frm.mnuFileListOpen.PerformClick()
            Assert.Single(objAnswer.Texts)
        End Using
        frm.Close()
    End Sub

    ' The shipped System Library (App\Library\) offers its systems by title; the Pumps category's is copied.
    <Fact>
    Public Sub J19_InsertStandardSystemCopiesTheLibraryDrawing()
        Dim frm As frmProjectExplorer = OpenOn("J19", "Drawings")
        Dim lstTitles As New List(Of String)
        WhileShown(Of frmLibrarySystemSelect)(Sub(frmSelect)
                                                  lstTitles.AddRange(frmSelect.lvSystems.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text))
                                                  ' Choosing category index 2 narrows the list to one
                                                  ' system. Single throws if there are zero entries or
                                                  ' several.
                                                  frmSelect.cbxCategory.SelectedIndex = 2
                                                  lstTitles.Add(frmSelect.lvSystems.Items.Cast(Of ListViewItem).Single().Text)
                                                  frmSelect.lvSystems.Items(0).Selected = True
                                                  frmSelect.btnOK.PerformClick()
                                              End Sub, Sub() frm.mnuFolderInsertStandardSystem.PerformClick())
        ' Assert.Superset checks that every title collected, from the first category shown and
        ' from the Pumps category, is one of these three.
        Assert.Superset(New HashSet(Of String)({"Air Handler, Supply and Return Fans, Hot Water Heating", "Air Handler, Supply Fan, Electric Heating", "Pump, Large"}), New HashSet(Of String)(lstTitles))
        Assert.Equal("Pump, Large", lstTitles.Last())
        Assert.Equal(File.ReadAllBytes(AppPath() & "Library/Pump.vsd"), File.ReadAllBytes(Path.Combine(Root(), "01Drawings", "Pump.vsd")))
        Assert.Equal("Pump.vsd", frm.lvFileList.Items(0).Text)
        frm.Close()
    End Sub

    <Fact>
    Public Sub J26_FilePropertiesAreWrittenToTheFileAndShownInThePane()
        Dim frm As frmProjectExplorer = OpenOn("J26", "Schedules")
        File.Copy(gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False), Path.Combine(Root(), "01Drawings", "Pump.vsd"))
        SelectFolder(frm, "Drawings")
        frm.lvFileList.Items(0).Selected = True
        ' Popping up the file context menu with a drawing selected is what makes Properties
        ' visible.
        Popup(frm.mnuContextFile)
        Assert.True(frm.mnuFileListProperties.Visible)
        WhileShown(Of frmDsSystemProperties)(Sub(frmProps)
                                                 frmProps.txtTitle.Text = "Chilled Water Pump"
                                                 frmProps.cbxCategory.SelectedIndex = 1
                                                 frmProps.btnOK.PerformClick()
                                             End Sub, Sub() frm.mnuFileListProperties.PerformClick())
        ' The code property written into the drawing's OLE custom properties starts with two
        ' digits.
        Assert.Matches("^\d\d", Aldenor.Office.SwOleFileProperties.GetCustomPropertyValueString(Path.Combine(Root(), "01Drawings", "Pump.vsd"), frmDsSystemProperties.PROPERTY_CODE_STRING))
        Assert.Contains("Chilled Water Pump", frm.rtfFileProperties.Text)
        frm.Close()
    End Sub

    ' The save dialog opens in the shipped App\Library\, so the name alone saves there.
    <Fact>
    Public Sub J27_SendToLibraryAsksForTheCategoryFirstThenCopiesTheDrawing()
        Dim frm As frmProjectExplorer = OpenOn("J27", "Schedules")
        Dim strLibrary As String = AppPath() & "Library"
        File.Copy(gDsGlobals.Application.GetTemplateFileName("BlankDrawing", False), Path.Combine(Root(), "01Drawings", "Boiler.vsd"))
        SelectFolder(frm, "Drawings")
        frm.lvFileList.Items(0).Selected = True
        Dim lstTexts As New List(Of String)
        WhileShown(Of frmDsSystemProperties)(Sub(frmProps)
                                                 ' The first OK has no category chosen. It brings up
                                                 ' the category message, and the properties form
                                                 ' stays open for the second OK.
                                                 Using objAnswer As New MessageBoxAnswer("OK")
                                                     frmProps.btnOK.PerformClick()
                                                     Application.DoEvents()
                                                     lstTexts.AddRange(objAnswer.Texts)
                                                 End Using
                                                 frmProps.cbxCategory.SelectedIndex = 1
                                                 frmProps.btnOK.PerformClick()
                                             End Sub,
                                             Sub()
                                                 ' The file dialog is answered with the bare name.
                                                 ' The message box is answered for the "copied"
                                                 ' notice.
                                                 Using objAnswer As New MessageBoxAnswer("OK"), objFile As New FileDialogAnswer("Boiler.vsd")
                                                     frm.mnuFileListSendToLibrary.PerformClick()
                                                     lstTexts.AddRange(objAnswer.Texts)
                                                 End Using
                                             End Sub)
        Assert.Equal(New String() {"Please choose the system's category before sending it to the library.", "System 'Boiler.vsd' copied into Library"}, lstTexts.ToArray())
        Assert.Equal(File.ReadAllBytes(Path.Combine(Root(), "01Drawings", "Boiler.vsd")), File.ReadAllBytes(Path.Combine(strLibrary, "Boiler.vsd")))
        ' The library copy is deleted because App\Library is shared by every run. J19 lists that
        ' folder's systems.
        File.Delete(Path.Combine(strLibrary, "Boiler.vsd"))
        frm.Close()
    End Sub

End Class
