''' <summary>
''' Shows a fixed notice that a feature gained new functionality, with the text set when the form
''' loads, and its Help button opens a separate window filled from an RTF help resource.
''' </summary>
Public Class frmNewFeatureAlert
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region


    Private Sub frmNewFeatureAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblNotes.Text = "This feature has been updated in Designer Suite 2005 and contains additional " & _
                "functionality.  To learn more about this feature and its enhancements, click the new " & _
                "Quick-Help button on the feature's form."

    End Sub


    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        'Create a new modeless window and populate it
        Dim dlg As New Aldenor.Applications.DesignerSuite.frmRtfFileWindow
        dlg.Text = "New Feature Alert - Designer Suite 2005"
        dlg.LoadFromResource("HelpNewFeatureAlert.rtf")
        ' Show rather than ShowDialog keeps the alert usable while help is open, and each click
        ' creates another window.
        dlg.Show()

    End Sub

End Class
