Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms

' J10-J15: project jobs from the main window's File and View menus.
Public Class ProjectJobsTests

    <Fact>
    Public Sub J11_NewProjectFromTheProfileMakesTheDs2AndFoldersAndOpensIt()
        StartBehindLicence()
        Dim strFolder As String = NewFolder("J11")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        WhileShown(Of frmProjectProperties)(Sub(frmProps)
                                                 frmProps.tbstrProjectOwner.Text = "City Hall"
                                                 frmProps.btnOk.PerformClick()
                                             End Sub,
                                             Sub()
                                                 Using New FileDialogAnswer(Path.Combine(strFolder, "Alpha.ds2"))
                                                     frm.mnuFileNewProject.PerformClick()
                                                 End Using
                                             End Sub)
        Assert.True(File.Exists(Path.Combine(strFolder, "Alpha", "Alpha.ds2")))
        Assert.True(Directory.Exists(Path.Combine(strFolder, "Alpha", "01Drawings")))
        Assert.Equal("Designer Suite 2005 - Alpha", frm.Text)
        Assert.Equal("Alpha", frm.tvProjectTree.Nodes(0).Text)
        Assert.Equal("City Hall", gDsGlobals.Project.ProjectOwner)
        frm.Close()
    End Sub

End Class
