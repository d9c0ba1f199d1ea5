Public Class frmWptIntegrationDocProps
    ''' <summary>
    ''' Only the OK path writes these fields from the boxes.
    ''' </summary>
    Public Author As String
    Public Company As String
    Public Description As String
    Public Manager As String
    Public Subject As String
    Public Title As String
    Public Architect As String
    Public CheckedByInitials As String
    Public Contractor As String
    Public Engineer As String
    Public EngineerInitials As String
    Public JobCode As String
    Public WorkProject As String

    ' VB6 bound textboxes to ado data. When code is written to modify data, the textbox values didn't get modified.
    ' In this set of methods, we write code to push textbox values to document properties and vice versa.
    Public Sub UpdatePropertiesFromTextBoxes()
        ' Any field added here must also be restored in RevertTextBoxesFromProperties, or Cancel
        ' will leave that box showing text that was never accepted.
        Author = txtAuthor.Text
        Company = txtCompany.Text
        Description = txtDescription.Text
        Manager = txtManager.Text
        Subject = txtSubject.Text
        Title = txtTitle.Text
        Architect = txtArchitect.Text
        CheckedByInitials = txtCheckedByInitials.Text
        Contractor = txtContractor.Text
        Engineer = txtEngineer.Text
        EngineerInitials = txtEngineerInitials.Text
        JobCode = txtJobCode.Text
        WorkProject = txtWorkProject.Text
    End Sub
    ''' <summary>
    ''' Cancel restores the boxes from these fields, which hold the last accepted values. A field
    ''' still Nothing leaves its box empty, so callers should set the fields and call this before
    ''' showing the form.
    ''' </summary>
    Public Sub RevertTextBoxesFromProperties()
        txtAuthor.Text = Author
        txtCompany.Text = Company
        txtDescription.Text = Description
        txtManager.Text = Manager
        txtSubject.Text = Subject
        txtTitle.Text = Title
        txtArchitect.Text = Architect
        txtCheckedByInitials.Text = CheckedByInitials
        txtContractor.Text = Contractor
        txtEngineer.Text = Engineer
        txtEngineerInitials.Text = EngineerInitials
        txtJobCode.Text = JobCode
        txtWorkProject.Text = WorkProject
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdatePropertiesFromTextBoxes()
        Me.Hide() ' hide the form.  We want to just hide it -- to make it seem as though we are re-using old UI.
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RevertTextBoxesFromProperties()
        Me.Hide()
    End Sub
End Class
