''' <summary>
''' Dialog for starting a new profile either empty or as a copy of an existing one. Initialize lists
''' the given profile names and selects the first. OK sets SelectedProfile to "NEW" for an empty
''' profile or to the selected name, and Cancel sets it to "". Both only hide the form, so the
''' caller reads SelectedProfile afterwards. The radio buttons enable the list only in copy mode.
''' </summary>
Public Class frmProfileEditorFileNew

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mvarSelectedProfile As String

    Public Property SelectedProfile() As String
        Get
            Return mvarSelectedProfile
        End Get
        Set(ByVal Value As String)
            mvarSelectedProfile = Value
        End Set
    End Property

    Public Sub Initialize(ByVal strProfileNames() As String)
        Dim strProfileName As String

        For Each strProfileName In strProfileNames
            lbxProfiles.Items.Add(IO.SwFile.FileSpecFilePrefix(strProfileName))
        Next
        ' Needs at least one profile name, so that index 0 exists.
        lbxProfiles.SelectedIndex = 0
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SelectedProfile = ""
        Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If optEmptyProfile.Checked Then
            SelectedProfile = "NEW"
        Else
            SelectedProfile = CStr(lbxProfiles.SelectedItem)
        End If
        Hide()
    End Sub

    Private Sub lbxProfiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbxProfiles.DoubleClick
        ' Setting the result first lets a double-click end the dialog the same way as OK.
        DialogResult = System.Windows.Forms.DialogResult.OK
        btnOK_Click(sender, e)
    End Sub

    Private Sub OnRadioButtonCheckChanged()
        lbxProfiles.Enabled = optCopyProfile.Checked
    End Sub

    Private Sub optCopyProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCopyProfile.CheckedChanged
        OnRadioButtonCheckChanged()
    End Sub

    Private Sub optEmptyProfile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEmptyProfile.CheckedChanged
        OnRadioButtonCheckChanged()
    End Sub
End Class
