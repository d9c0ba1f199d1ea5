Option Strict Off
Option Explicit On

Imports Aldenor.Data.ADO
Imports Aldenor.Applications.DesignerSuite.Data


''' <summary>
''' Edits gDsGlobals.Project and the folder type table, and saves both only on OK.
''' </summary>
Class frmProjectProperties
    Inherits System.Windows.Forms.Form

    ' Public Properties
    Public Property FolderTypesHaveChanged() As Boolean
        Get
            ' The flag lives in the editor control, so this property and the control always agree.
            Return Me.FolderTypesEditControl.FolderTypesHaveChanged
        End Get

        Set(ByVal Value As Boolean)
            Me.FolderTypesEditControl.FolderTypesHaveChanged = Value
        End Set
    End Property

Private Sub frmProjectProperties_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    ' Load fields from DsGlobals.Project structure
    tbstrProjectName.Text = gDsGlobals.Project.ProjectName
    ' The 255 MaxLength limits typing only, so longer stored values still load in full.
    tbstrProjectNumber.Text = gDsGlobals.Project.ProjectNumber
    tbstrProjectOwner.Text = gDsGlobals.Project.ProjectOwner
    tbstrProjectAddr1.Text = gDsGlobals.Project.ProjectAddress1
    tbstrProjectAddr2.Text = gDsGlobals.Project.ProjectAddress2
    tbstrProjectEngineer.Text = gDsGlobals.Project.ProjectEngineer
    tbstrProjectContractor.Text = gDsGlobals.Project.ProjectContractor
    tbstrProjectArchitect.Text = gDsGlobals.Project.ProjectArchitect
    tbstrCreatedBy.Text = gDsGlobals.Project.ProjectCreatedBy
    ' DateTimePicker throws if the value is outside its MinDate to MaxDate range, so
    ' ProjectCreatedOn must fall inside that range or the form fails to load.
    dtpCreatedOn.Value = gDsGlobals.Project.ProjectCreatedOn

    ' The editor is handed the global folder type table, so its saves land in gDsGlobals.
    Me.FolderTypesEditControl.Initialize(gDsGlobals.tblFolderTypeTable)
End Sub

Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    ' Hiding rather than closing keeps the instance usable, so the caller can still read
    ' DialogResult and FolderTypesHaveChanged.
    Me.Hide()
End Sub

Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click
    ' Save fields to DsGlobals.Project structure
    gDsGlobals.Project.ProjectName = tbstrProjectName.Text
    gDsGlobals.Project.ProjectNumber = tbstrProjectNumber.Text
    gDsGlobals.Project.ProjectOwner = tbstrProjectOwner.Text
    gDsGlobals.Project.ProjectAddress1 = tbstrProjectAddr1.Text
    gDsGlobals.Project.ProjectAddress2 = tbstrProjectAddr2.Text
    gDsGlobals.Project.ProjectEngineer = tbstrProjectEngineer.Text
    gDsGlobals.Project.ProjectContractor = tbstrProjectContractor.Text
    gDsGlobals.Project.ProjectArchitect = tbstrProjectArchitect.Text
    gDsGlobals.Project.ProjectCreatedBy = tbstrCreatedBy.Text
    gDsGlobals.Project.ProjectCreatedOn = dtpCreatedOn.Value

    ' Now save them
    ProjectPropertiesSave(Nothing)

    ' Save Folder Types
    Me.FolderTypesEditControl.UpdateFolderTypeProperties()

    ' OK is set only after both saves finish, so an exception in either leaves the dialog open
    ' with no result.
    Me.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.Hide()
End Sub

    Private Sub tbcProjectProperties_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbcProjectProperties.SelectedIndexChanged
        ' First, complete the current folder type dialog task by saving its edit. If this open task
        ' is not complete at this time the control will not update the folder types control's table
        ' The dialog box changes don't properly show up in the folder types control.
        ' Next, update the project folder types table with current folder types in control, if all
        ' folder type edit controls are complete and error free.
        Me.FolderTypesEditControl.UpdateFolderTypeProperties()
    End Sub

    Private Sub btnProjDbUpdateInvensys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProjDbUpdateInvensys.Click
        ' I put this button on the form as a response to a lack of success in revising the Product information
        ' in the product tables directly.
        Dim oProjectDb As ProjectDb
        Dim oErr As String


        ' A new ProjectDb is made on each click, so nothing is kept between runs.
        oProjectDb = New ProjectDb(gDsGlobals)
        oErr = oProjectDb.UpdateInvensysVendorAndMfgName
        ' An empty string means success; any other text is the error message and is shown as is.
        If oErr <> String.Empty Then
            MessageBox.Show("Unable to update Project Database: " & oErr, gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            MessageBox.Show("The Project Database has been Updated", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub btnProjDbRescan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProjDbRescan.Click
        Dim oProjectDb As ProjectDb
        Dim oErr As String


        ' Only Cancel stops here, and closing the box with Esc also counts as Cancel.
        If MessageBox.Show("This will clear all the data from this project's Project Database.  In most cases the information will be fully recreated by rescanning the drawings files the next time the information is needed, but it is possible that some information may be lost.  Continue?", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
            Exit Sub
        End If

        oProjectDb = New ProjectDb(gDsGlobals)
        oErr = oProjectDb.DbClear(False)
        If oErr <> String.Empty Then
            MessageBox.Show("Unable to update Project Database: " & oErr, gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Else
            MessageBox.Show("The Project Database has been Updated", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
