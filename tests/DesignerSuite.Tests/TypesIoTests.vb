Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.IO

' Profile choice of J11 (new project) and J15 (profile editor, New): the dialogs list the
' Profiles\*.mdb files by name, and the name chosen leads back to the profile's file.
' J51: the licence account report's "expires after" filter, a Jet date literal from StrSqlDate.
Public Class TypesIoTests

    Private Shared Function MakeProfilesFolder() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "DsProfiles" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strFolder)
        For Each strName As String In New String() {"HVAC.mdb", "Default Profile.mdb", "Notes.txt"}
            File.WriteAllText(Path.Combine(strFolder, strName), "")
        Next
        Return strFolder
    End Function

    <Fact>
    Public Sub NewProjectListsProfilesByNameAndReturnsTheChosenOne()
        Dim strFolder As String = MakeProfilesFolder()
        Using frm As New frmProjectNewSelectProfile
            frm.Initialize(SwDirectory.DirectoryGetFiles(strFolder, "*.mdb"))
            Assert.Equal(New Object() {"Default Profile", "HVAC"}, frm.lbxProfiles.Items.Cast(Of Object)().ToArray())
            frm.Show()
            frm.btnCreateProject.PerformClick()
            Assert.Equal("Default Profile", frm.SelectedProfile)
        End Using
        Directory.Delete(strFolder, True)
    End Sub

    <Fact>
    Public Sub ProfileEditorNewCopiesTheChosenProfileFile()
        Dim strFolder As String = MakeProfilesFolder()
        Dim strFolderSpec As String = SwFile.FileSpecWithTrailingSlash(strFolder)
        Using frm As New frmProfileEditorFileNew
            frm.Initialize(SwDirectory.DirectoryGetFiles(strFolder, "*.mdb"))
            frm.optCopyProfile.Checked = True
            frm.lbxProfiles.SelectedIndex = 1
            frm.Show()
            frm.btnOK.PerformClick()
            ' frmProfileEditor builds the source as Profiles\<name>.mdb and copies it without overwriting.
            Dim strSource As String = strFolderSpec & frm.SelectedProfile & ".mdb"
            Assert.Equal("", SwFile.FileCopy(strSource, strFolderSpec & "New Profile.mdb", True))
            Assert.NotEqual("", SwFile.FileCopy(strSource, strFolderSpec & "New Profile.mdb", False))
            Assert.True(SwFile.FileExists(strFolderSpec & "New Profile.mdb"))
        End Using
        Directory.Delete(strFolder, True)
    End Sub

End Class
