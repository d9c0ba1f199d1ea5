' Shows help text loaded from an embedded RTF resource, plus a link that opens a download page in
' the default handler.
Imports System.IO

Imports Aldenor.IO

Public Class frmVisioViewerInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmVisioViewerInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strInformationFileName As String = "VisioViewerInformation.rtf"
        Dim strExceptionMessage As String = ""
        Dim ioInfo As Stream = SwStream.LoadFromAssembly(strInformationFileName, strExceptionMessage)
        ' If no stream comes back, the text box stays empty and strExceptionMessage is not used.
        If Not ioInfo Is Nothing Then
            rtfInformation.LoadFile(ioInfo, System.Windows.Forms.RichTextBoxStreamType.RichText)
            ioInfo.Close()
        End If
    End Sub

    Private Sub lblDownloadVisioViewer1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblDownloadVisioViewer.LinkClicked
        ' Any failure to launch the link is swallowed, so a click never raises an error.
        Try
            System.Diagnostics.Process.Start("http://www.microsoft.com/downloads/details.aspx?FamilyID=3fb3bd5c-fed1-46cf-bd53-da23635ab2df&displaylang=en")
        Catch ex As Exception

        End Try
    End Sub


End Class
