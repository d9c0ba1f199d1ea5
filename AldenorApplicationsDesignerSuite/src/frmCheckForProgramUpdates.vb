Imports Aldenor.Data.SwOleDbUtil
Imports Aldenor.Types
Imports Aldenor.Types.SwString
Imports Aldenor.Preferences.SwUserPreferences
Imports Aldenor.Preferences.SwSystemPreferences
Imports Aldenor.Types.SwArray
Imports Aldenor.IO
Imports Aldenor.IO.SwFile
Imports System.IO

Partial Public Class frmCheckForProgramUpdates

    'Local copy  
    Const SWT_URL As String = "http://updates.example"

    ''' <summary>
    ''' Set by CheckForUpdatedInstall from the server's version check. DownloadCallback and the
    ''' download button read its FileName and FileSize, so those paths rely on a check that found a
    ''' newer file.
    ''' </summary>
    Private mvarMsiFileInfo As SwFileInfo

    ''' <summary>
    ''' DownloadCallback reads this on each progress report. Once it is True, the callback returns a
    ''' message instead of an empty string.
    ''' </summary>
    Private mvarCanceled As Boolean

    ''' <summary>
    ''' Created in CheckForUpdatedInstall and reused by the download button handler, so the check
    ''' must run before the form is shown.
    ''' </summary>
    Private mvarServer As Aldenor.Net.SwHttpDownloadServer

    Public Property MsiFileInfo() As SwFileInfo
        Get
            Return mvarMsiFileInfo
        End Get
        Set(ByVal Value As SwFileInfo)
            mvarMsiFileInfo = Value
        End Set
    End Property

    Public Overridable Property Server() As Aldenor.Net.SwHttpDownloadServer
        Get
            Return mvarServer
        End Get
        Set(ByVal Value As Aldenor.Net.SwHttpDownloadServer)
            mvarServer = Value
        End Set
    End Property

    Public Property Canceled() As Boolean
        Get
            Return mvarCanceled
        End Get
        Set(ByVal Value As Boolean)
            mvarCanceled = Value
        End Set
    End Property

    ''' <summary>
    ''' Asks the update server for a setup file newer than the built-in version. If none is found,
    ''' it returns an empty string without showing the form. Otherwise it fills the version labels
    ''' and shows the form modally, then returns strError once the form closes. That text comes from
    ''' the version check, not from any download, because the button handler keeps its own local.
    ''' </summary>
    Public Function CheckForUpdatedInstall() As String

        Dim strError As String
        Dim strNewVersion As String = String.Empty

        Server = New Aldenor.Net.SwHttpDownloadServer(SWT_URL, "Designer Suite 2005")

        MsiFileInfo = Server.CheckForUpdatedFileVersion("Designer Suite 2005 Setup", "msi", "3.8.176", strNewVersion, strError, 5000)

        If MsiFileInfo Is Nothing Then

            ' There is no new version
            Return String.Empty

        End If

        lblNewVersion.Text = "Available Version: " & strNewVersion
        lblCurrentVersion.Text = "Current Version: 3.8.176"

        ' Show the form and let the user choose to download
        Me.ShowDialog()

        ' Return any error
        Return strError

    End Function


    ''' <summary>
    ''' Progress handler passed to DownloadBinaryFile. The percentage is bytes read divided by file
    ''' size times 100, formatted with no decimals, so 2500 of 10000 bytes shows "25% done".
    ''' DoEvents lets the form repaint and handle clicks while the download runs.
    ''' </summary>
    Public Function DownloadCallback(ByVal intBytesRead As Integer) As String

        If Canceled Then
            Return "Download Canceled"
        End If

        sbStatusBar.Text = "Downloading " & MsiFileInfo.FileName & "  (" & SwDouble.Format((intBytesRead / MsiFileInfo.FileSize) * 100, "0", False) & "% done)"
        Application.DoEvents()
        Return String.Empty

    End Function

    Private Sub btnDownloadAndInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAndInstall.Click

        ' Reports the download to the server's logging page, sending the machine code and the
        ' version taken from the file name after "_v". Its error result is overwritten by the
        ' download below.
        Dim strNotifyServerURL As String = "http://updates.example" & "/LogSetupFileDownload.aspx" & "?ReferenceNumber=" & gDsGlobals.Application.LicenseInfo.MachineCode & "&ProductName=" & "Designer Suite" & "&VersionNumber=" & FileSpecVersionNumber(MsiFileInfo.FileName, "_v")
        Dim strNotifyServerResponse As String
        Dim strError As String = Aldenor.Net.SwNet.DownloadFileAsString(strNotifyServerURL, strNotifyServerResponse, Nothing, Nothing, Integer.MinValue)
        Dim strTargetPath As String
        Dim strMsiFileNameAndPath As String
        ' Then download the file

        strTargetPath = gDsGlobals.Application.TempFilePath

        strMsiFileNameAndPath = strTargetPath & "Designer Suite 2005.msi"

        ' Saves under the temp path with a fixed file name, so each download replaces the previous
        ' copy at that path.
        strError = Server.DownloadBinaryFile(MsiFileInfo.FileName, strMsiFileNameAndPath, AddressOf DownloadCallback, False)

        ' An empty string means success. Any other text falls through to the error box at the end.
        If strError = "" Then

            If MessageBox.Show("Designer Suite 2005 will now shut down and the Setup process will begin.  When the installation is complete, restart Desinger Suite 2005", "Starting Installation", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = DialogResult.Cancel Then

                Exit Sub

            Else

                Try
                    ' Try to launch the MSI File
                    Process.Start(strMsiFileNameAndPath)

                Catch ex As System.Exception

                    strError = "Unable to start '" & strMsiFileNameAndPath & "': " & ex.Message

                End Try

                ' Still empty here only when Process.Start succeeded.
                If strError <> "" Then

                    MessageBox.Show("Unable to launch setup program ':" & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    Exit Sub

                End If

                ' Success so end the application
                End

            End If

        End If

        ' Reached only when the download returned an error, including the cancel message from
        ' DownloadCallback.
        sbStatusBar.Text = ""

        MessageBox.Show(strError, "Unable to Download Update", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Takes effect at the next progress callback, which then returns "Download Canceled".
        Canceled = True

    End Sub

    Private Sub btnRemindMeNextTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemindMeNextTime.Click

        ' Hides rather than closes the form, which lets ShowDialog in CheckForUpdatedInstall
        ' return.
        Me.Hide()

    End Sub
End Class
