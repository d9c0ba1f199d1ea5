Option Explicit On
Option Strict On

Imports Aldenor.ObjectModel.Link
Imports Aldenor.Collections
Imports OsVersion = System.Environment
Imports Aldenor.IO.SwFile
Imports Aldenor.Types.SwString
Imports System.Runtime.InteropServices
Imports Aldenor
Imports Aldenor.DbManager
Imports Aldenor.Types.SwForm
Imports System.Windows.Forms

Partial Public Class frmCheckForDatabaseUpdates

#Region "Constants"
    Private Const SWT_URL As String = "http://mailforward.example"
#End Region

#Region "Private Variables"

    ''' <summary>
    ''' File name and last-modified date (local) or the server's file description (remote) of the
    ''' update found by the last check; the download button copies or downloads from it, so it must
    ''' be set before the dialog is shown.
    ''' </summary>
    Private mvarDatabaseFileInfo As Aldenor.IO.SwFileInfo
    ''' <summary>
    ''' Set by the cancel handler and polled by DownloadCallback between chunks to stop a running
    ''' download.
    ''' </summary>
    Private mvarCanceled As Boolean
    ''' <summary>
    ''' Starts as None, the enum's default, until CheckForUpdatedDatabase picks Local or Remote from
    ''' the settings.
    ''' </summary>
    Private mvarDownloadSource As DownloadSourceType
    ''' <summary>
    ''' Declared WithEvents so that mvarServer_DownloadingZipFile receives the server's
    ''' DownloadingZipFile event.
    ''' </summary>
    Private WithEvents mvarServer As Aldenor.Net.SwHttpDownloadServer
    ''' <summary>
    ''' Denominator of the progress percentage in DownloadCallback.
    ''' </summary>
    Private mvarDownloadingFileSize As Integer

#End Region


#Region "Constructor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

#Region "Properties"
    Private Property DownloadSource() As DownloadSourceType
        Get
            DownloadSource = mvarDownloadSource
        End Get
        Set(ByVal Value As DownloadSourceType)
            mvarDownloadSource = Value
        End Set
    End Property



    Public Overloads Overridable Property Server() As Aldenor.Net.SwHttpDownloadServer
        Get
            Server = Me.mvarServer
        End Get
        Set(ByVal Value As Aldenor.Net.SwHttpDownloadServer)
            Me.mvarServer = Value
        End Set
    End Property

    Public Property DownloadingFileSize() As Integer
        Get
            DownloadingFileSize = mvarDownloadingFileSize
        End Get
        Set(ByVal Value As Integer)
            mvarDownloadingFileSize = Value
        End Set
    End Property

    'Returns the Database Info after success completion of CheckForUpdate. 
    Public Property DatabaseFileInfo() As Aldenor.IO.SwFileInfo
        Get
            DatabaseFileInfo = mvarDatabaseFileInfo
        End Get
        Set(ByVal Value As Aldenor.IO.SwFileInfo)
            mvarDatabaseFileInfo = Value
        End Set
    End Property

    Public Property Canceled() As Boolean
        Get
            Canceled = mvarCanceled
        End Get
        Set(ByVal Value As Boolean)
            mvarCanceled = Value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Compares the source file's last write time with the timestamp saved after the last local
    ''' install. Returns True and fills DatabaseFileInfo only when the file exists and is new, was
    ''' last installed from a different path, or has no saved timestamp. When the file is missing it
    ''' returns False and sets strError.
    ''' </summary>
    Private Function CheckForUpdatedLocalDatabase(ByRef strError As String) As Boolean
        Dim bDatabaseIsOutOfDate As Boolean
        Dim dtLastModifiedDate As Date
        With gDsGlobals.Application.IniFile
            Dim strSource As String
            strSource = .ReadEntry("PartsDbSubscription", "LocalFileName", "", False)
            Me.txtSource.Text = Aldenor.IO.SwFile.FileSpecFitControlWidth(strSource, txtSource.TextBox, "", -1)
            If Aldenor.IO.SwFile.FileExists(strSource) Then
                dtLastModifiedDate = System.IO.File.GetLastWriteTime(strSource)
                Me.txtNewVersion.Text = Aldenor.Types.SwDate.Format(dtLastModifiedDate, "mm/dd/yyyy")
                Dim strLastDatabase As String = .ReadEntry("PartsDbSubscription", "LocalLastFileName", "", False)
                ' The path comparison ignores case, so a change only in letter case still counts
                ' as the same source.
                If strLastDatabase.ToLower() = strSource.ToLower() Then
                    If .EntryExists("PartsDbSubscription", "LocalLastTimestamp") Then
                        Dim dtLastDatabaseWriteDate As Date = .ReadDate( _
                                                "PartsDbSubscription", _
                                                "LocalLastTimestamp", _
                                                DateTime.MinValue)
                        Dim dtTimeDiff As TimeSpan = dtLastModifiedDate.Subtract(dtLastDatabaseWriteDate)

                        ' The saved timestamp was written with Date.ToString, which drops
                        ' fractions of a second, so an exact comparison could fail. A 10-second
                        ' tolerance is used instead: a file written at 10:00:05 against a saved
                        ' 10:00:00 differs by 5 seconds and is treated as current.
                        If Math.Abs(dtTimeDiff.TotalSeconds) > 10 Then
                            bDatabaseIsOutOfDate = True
                            Me.txtCurrentVersion.Text = Aldenor.Types.SwDate.Format(dtLastDatabaseWriteDate, "mm/dd/yyyy")
                        Else
                            bDatabaseIsOutOfDate = False
                        End If
                    Else
                        bDatabaseIsOutOfDate = True
                        Me.txtCurrentVersion.Text = "{Never}"
                    End If
                Else
                    bDatabaseIsOutOfDate = True
                    Me.txtCurrentVersion.Text = "{Never}"
                End If

            Else
                strError = "The source file '" & strSource & "' cannot be found."
                bDatabaseIsOutOfDate = False
            End If
            If bDatabaseIsOutOfDate Then
                DatabaseFileInfo = New Aldenor.IO.SwFileInfo()
                DatabaseFileInfo.FileName = strSource
                DatabaseFileInfo.LastModifiedDate = dtLastModifiedDate
                Return True
            Else
                Return False
            End If

        End With
    End Function

    ''' <summary>
    ''' Asks the download server for the named database and its version, then compares that version
    ''' with the one saved after the last remote install. A Nothing result from the server ends the
    ''' check with False, leaving whatever error text the server put in strError.
    ''' </summary>
    Private Function CheckForUpdatedRemoteDatabase(ByRef strError As String) As Boolean
        Dim bDatabaseIsOutOfDate As Boolean
        With gDsGlobals.Application.IniFile
            Dim strNewVersion As String = Nothing
            Dim strRemoteDatabaseName As String = .ReadEntry("PartsDbSubscription", "RemoteDatabaseName", "", False)
            Me.txtSource.Text = strRemoteDatabaseName
            ' A new server object is made on every check and kept in Server, because the download
            ' button later uses the same instance.
            Me.Server = New Aldenor.Net.SwHttpDownloadServer(SWT_URL, "Designer Suite 2005")
            Me.DatabaseFileInfo = Me.Server.CheckForUpdatedFileVersion( _
                                    strRemoteDatabaseName, _
                                    "mdb", _
                                    "0.0.0", _
                                    strNewVersion, _
                                    strError, _
                                    Integer.MinValue)

            If Me.DatabaseFileInfo Is Nothing Then
                Return False
            End If

            Me.txtNewVersion.Text = strNewVersion

            'Check to see if it is different than current.
            Dim strLast As String = .ReadEntry("PartsDbSubscription", "RemoteLastDatabaseName", "", False)
            If strLast.ToLower() = strRemoteDatabaseName.ToLower() Then
                'Compare to prior downloaded version.
                If .EntryExists("PartsDbSubscription", "RemoteLastVersion") Then
                    Dim strCurrentVersion As String = .ReadEntry("PartsDbSubscription", "RemoteLastVersion", "", False)
                    ' The saved version goes first and the server's version second. Whatever
                    ' StrVersionNumberIsLater returns becomes the result.
                    bDatabaseIsOutOfDate = Aldenor.Types.SwString.StrVersionNumberIsLater(strCurrentVersion, strNewVersion)
                    Me.txtCurrentVersion.Text = strCurrentVersion
                Else
                    bDatabaseIsOutOfDate = True
                    Me.txtCurrentVersion.Text = "{None}"
                End If
            Else
                bDatabaseIsOutOfDate = True
                Me.txtCurrentVersion.Text = "{None}"
            End If
            Return bDatabaseIsOutOfDate
        End With
    End Function
    ''' <summary>
    ''' Reads SubscribeTo and runs the matching local or remote check. It shows the form modally
    ''' only when that check finds an update. A value other than None, Local or Remote skips both
    ''' checks and shows the dialog with DownloadSource still None. Once the dialog has been shown
    ''' it returns True, whichever button the user pressed.
    ''' </summary>
    Public Overloads Function CheckForUpdatedDatabase(ByRef strError As String) As Boolean
        'Get the type of database, local remote none. If none then quit.
        'If local execute CheckForUpdateLocalDatabase

        With gDsGlobals.Application.IniFile
            ' The destination is filled in first, so it is shown whichever source is used.
            Me.txtDestination.Text = Aldenor.IO.SwFile.FileSpecFitControlWidth(DestinationFileName, txtDestination.TextBox, "", -1)
            Dim strSubscribeTo As String = .ReadEntry("PartsDbSubscription", "SubscribeTo", "None", False)
            If strSubscribeTo = "None" Then
                Return False

            ElseIf strSubscribeTo = "Local" Then
                'Setup Form
                DownloadSource = DownloadSourceType.Local
                If Not CheckForUpdatedLocalDatabase(strError) Then
                    Return False
                End If
            ElseIf strSubscribeTo = "Remote" Then
                DownloadSource = DownloadSourceType.Remote
                If Not CheckForUpdatedRemoteDatabase(strError) Then
                    Return False
                End If

            End If


            ' Blocks until a button handler hides the form or the user closes it.
            Me.ShowDialog()
            Return True
        End With
    End Function


    ''' <summary>
    ''' For a zipped download this replaces the file size set by the download button with the
    ''' compressed size, so the percentage follows the bytes actually transferred.
    ''' </summary>
    Private Sub mvarServer_DownloadingZipFile(ByVal e As Aldenor.Net.SwHttpDownloadServer.DownloadingZipFileEventArgs) Handles mvarServer.DownloadingZipFile
        DownloadingFileSize = e.ZipFileCompressedSize
    End Sub

    ''' <summary>
    ''' Progress callback passed to DownloadBinaryFile. An empty return lets the download continue,
    ''' and any other text is returned once Canceled is set. For example, 512 bytes read of 2048
    ''' shows "25% done".
    ''' </summary>
    Public Function DownloadCallback(ByVal intBytesRead As Integer) As String
        If Canceled Then
            Return "Download Canceled"
        End If
        sbStatusBar.Text = "Downloading " & DatabaseFileInfo.FileName & _
                            "  (" & Aldenor.Types.SwDouble.Format(intBytesRead / DownloadingFileSize * 100, "0", False) & "% done)"
        ' Pumps the message loop so the status bar repaints and a cancel click can be processed
        ' during the download.
        System.Windows.Forms.Application.DoEvents()
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the parts database path for "Current" and the configured file name for "Another".
    ''' Any other setting leaves the result as Nothing.
    ''' </summary>
    Private Function DestinationFileName() As String
        With gDsGlobals.Application.IniFile
            Dim strDestDb As String = .ReadEntry("PartsDbSubscription", "DestinationDatabase", "Current", False)
            If strDestDb = "Current" Then
                DestinationFileName = gDsGlobals.Application.PartsDatabasePath
            ElseIf strDestDb = "Another" Then
                DestinationFileName = .ReadEntry("PartsDbSubscription", "DestinationFileName", "", False)
            End If
        End With

    End Function

    ''' <summary>
    ''' Installs the update found by the check, either by copying the local file or by downloading
    ''' the remote one, over the destination database. The last-install settings are written only on
    ''' success, so a failed install is still reported as out of date at the next check.
    ''' </summary>
    Private Sub btnDownloadAndInstall_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDownloadAndInstall.Click
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Dim strError As String = Nothing
        With gDsGlobals.Application.IniFile
            Dim strDestDb As String = DestinationFileName()
            Select Case DownloadSource
                Case DownloadSourceType.Local
                    strError = Aldenor.IO.SwFile.FileCopy(DatabaseFileInfo.FileName, strDestDb, True)
                    If strError <> "" Then
                        Exit Select
                    End If
                    ' Stores the source's modification date, not the copy's, so the next local
                    ' check compares like with like.
                    .WriteEntry("PartsDbSubscription", "LocalLastTimestamp", DatabaseFileInfo.LastModifiedDate.ToString)
                    ' Uses the full path in DatabaseFileInfo, because txtSource may hold a
                    ' shortened display form.
                    .WriteEntry("PartsDbSubscription", "LocalLastFileName", DatabaseFileInfo.FileName)


                Case DownloadSourceType.Remote
                    ' Starting value for the progress denominator; the zip event may replace it
                    ' during the download.
                    DownloadingFileSize = DatabaseFileInfo.FileSize
                    strError = Server.DownloadBinaryFile(DatabaseFileInfo.FileName, strDestDb, AddressOf DownloadCallback, True)
                    If strError <> "" Then
                        Exit Select
                    End If
                    .WriteEntry("PartsDbSubscription", "RemoteLastVersion", Me.txtNewVersion.Text)
                    ' For remote sources txtSource holds the unshortened database name, so it
                    ' matches RemoteDatabaseName at the next check.
                    .WriteEntry("PartsDbSubscription", "RemoteLastDatabaseName", Me.txtSource.Text)

            End Select


            ' Runs even after a failed copy or download.
            gDsGlobals.Application.PartsDatabasePath = gDsGlobals.Application.PartsDatabasePath 'Just reset so new DB establish in local data.

            Dim strCurrentPart As String = String.Empty
            If Not gDsGlobals.Application.PartsDb.ValidateVersion(6, strCurrentPart) Then
                MessageBox.Show(strCurrentPart, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End With
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        Me.sbStatusBar.Text = ""
        ' Errors are shown only after the cursor and status bar are restored. On error the form
        ' stays open, so the user can retry or choose another button.
        If strError <> "" Then
            MessageBox.Show(strError, "Unable to Download Update", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        MessageBox.Show("The new version of the database was downloaded " & _
                        "successfully.  Depending on your settings, you may need to update the Discount Multipliers or use the Database Manager to reinstall custom parts.", _
                        "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.None)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Canceled = True
    End Sub

    ''' <summary>
    ''' Stores the time one day from now under AutoUpdateCheckAfter, then hides the form, which ends
    ''' ShowDialog.
    ''' </summary>
    Private Sub btnRemindMeTomorrow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemindMeTomorrow.Click
        With gDsGlobals.Application.IniFile
            .WriteEntry("PartsDbSubscription", "AutoUpdateCheckAfter", _
                                                (Now().AddDays(1)).ToString)
        End With
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Same as the one-day reminder, but with seven days.
    ''' </summary>
    Private Sub btnRemindMeInAWeek_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemindMeInAWeek.Click
        With gDsGlobals.Application.IniFile
            .WriteEntry("PartsDbSubscription", "AutoUpdateCheckAfter", _
                                                (Now().AddDays(7)).ToString)
        End With
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Only a result that is still None is replaced, so the OK result set by a successful install
    ''' is kept.
    ''' </summary>
    Private Sub frmCheckForDatabaseUpdates_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'If users hit the "X" to close the dialogue we have to set the DialogResult so this code does not fall through.
        If DialogResult = DialogResult.None Then DialogResult = DialogResult.Cancel
    End Sub

#End Region

#Region "Enumerations"
    ''' <summary>
    ''' The values match the SubscribeTo settings, and None also stands for a source not yet chosen.
    ''' </summary>
    Private Enum DownloadSourceType
        None
        Local
        Remote

    End Enum

#End Region

End Class
