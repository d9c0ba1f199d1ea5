' Offers to download PDF files listed in a manifest that are absent from the local PDF paths or
' whose local date differs from the manifest date. Initialize must run first: it stores the server
' folder, settings key and manifest name, decides from a date in the ini file whether a prompt is
' due, fills the destination choices, builds MissingEntries through GetMissingFileList and writes
' the prompt text, returning True only when the form should be shown. The remind buttons postpone
' the prompt by writing a future date. The download button fetches each missing entry into the
' chosen folder. Cancel stops a running download through the shared Downloading and Abort flags.
Imports Aldenor.IO
Public Class frmPdfDownload

    ''' <summary>
    ''' Server base address, paired with ServerFolderName when the download server object is built.
    ''' </summary>
    Public Const STR_SERVER_URL As String = "http://pdfdownloads.example"
    ''' <summary>
    ''' These three fields are filled by Initialize: ManifestFileName is read by GetMissingFileList,
    ''' the remind buttons write to the IniFileCheckAfterEntry key, and the download uses
    ''' ServerFolderName.
    ''' </summary>
    Public ServerFolderName As String = String.Empty
    Public IniFileCheckAfterEntry As String = String.Empty
    Public ManifestFileName As String = String.Empty

    Public Class ManifestEntry
        Public PdfFileName As String
        Public PdfFileDate As Date
        Public IsFoundLocally As Boolean
    End Class

    ''' <summary>
    ''' Set by Initialize; the download handler loops over it and sizes the progress bar from its
    ''' count, so Initialize must have built it first.
    ''' </summary>
    Private mvarMissingEntries As List(Of ManifestEntry)
    Public Property MissingEntries() As List(Of ManifestEntry)
        Get
            Return mvarMissingEntries
        End Get
        Set(ByVal value As List(Of ManifestEntry))
            mvarMissingEntries = value
        End Set
    End Property

    ''' <summary>
    ''' True while the download handler runs; Cancel reads it to choose between hiding the form and
    ''' requesting an abort.
    ''' </summary>
    Private mvarDownloading As Boolean
    Public Property Downloading() As Boolean
        Get
            Return mvarDownloading
        End Get
        Set(ByVal value As Boolean)
            mvarDownloading = value
        End Set
    End Property

    ''' <summary>
    ''' Set by Cancel during a download and checked once per file before that file's download
    ''' starts, so a file already being fetched is finished first.
    ''' </summary>
    Private mvarAbort As Boolean
    Public Property Abort() As Boolean
        Get
            Return mvarAbort
        End Get
        Set(ByVal value As Boolean)
            mvarAbort = value
        End Set
    End Property

    Public Function Initialize(ByVal strServerFolderName As String, ByVal strIniFileCheckAfterEntry As String, _
                                   ByVal strManifestFileName As String, ByVal strFormTitle As String, _
                                   ByRef strError As String) As Boolean
        '
        ' Returns False if it shouldn't prompt, Displays a prompt and returns True if it should
        '
        Dim bShouldPrompt As Boolean

        ServerFolderName = strServerFolderName
        IniFileCheckAfterEntry = strIniFileCheckAfterEntry
        ManifestFileName = strManifestFileName
        Me.Text = strFormTitle

        ' This one server folder name swaps the visible logo pictures.
        If ServerFolderName = "Belimo PDF" Then
            picShneider.Visible = False
            picTac.Visible = False
            picBelimo.Visible = True
        End If

        bShouldPrompt = False
        ' A missing key or a stored date earlier than now means the prompt is due; a future date,
        ' as written by the remind buttons, suppresses it.
        If gDsGlobals.Application.IniFile.EntryExists("PDF Downloads", strIniFileCheckAfterEntry) Then
            If gDsGlobals.Application.IniFile.ReadDate("PDF Downloads", strIniFileCheckAfterEntry, Date.MinValue) _
                                            < Now() Then
                bShouldPrompt = True
            Else
                ' Do nothing - bShouldPrompt should already be set to false
                bShouldPrompt = False
            End If
        Else
            bShouldPrompt = True
        End If

        If Not bShouldPrompt Then
            ' Return False - no need to prompt
            Return False
        End If

        Dim objPdfView As New PdfView(gDsGlobals)
        Dim strPath As String

        ' Destination choices come from the PDF viewer's local paths, with a PDF subfolder of the
        ' application path as fallback; the first is preselected.
        For Each strPath In objPdfView.LocalPaths
            cbxDestinationPdfPath.Items.Add(strPath)
        Next
        If cbxDestinationPdfPath.Items.Count = 0 Then
            cbxDestinationPdfPath.Items.Add(IO.SwFile.ApplicationPathWithTrailingSlash & "PDF")
        End If
        cbxDestinationPdfPath.SelectedIndex = 0

        MissingEntries = GetMissingFileList(strError)
        ' A manifest read error also returns False, leaving the message in strError for the
        ' caller.
        If strError <> String.Empty Then Return False

        ' If no missing entries - no need to prompt the user
        If MissingEntries.Count = 0 Then
            Return False
        End If

        Dim strMessage As String

        ' The size is an estimate of 0.41 MB per file rounded up, e.g. 5 files gives 2.05, shown
        ' as 3 MB.
        strMessage = "There " & _
                        Types.SwString.StrIsArePlural(MissingEntries.Count, "PDF Cutsheet Information File") & _
                        " available for download.  " & _
                        "The total size is approximately " & Math.Ceiling(MissingEntries.Count * 0.41) & " MB.  " & _
                        "These files provide product information which you can view while browsing for parts, but " & _
                        "are not required for the application to run.  " & _
                        "Would you like to download " & Types.SwString.StrThisThesePlural(MissingEntries.Count, "file") & " now?"
        lblMessage.Text = strMessage

        Return True

    End Function

    ''' <summary>
    ''' Reads the manifest from the Db subfolder of the application path, one "name,date" pair per
    ''' line, and returns the entries that have no local copy or whose local last-write day differs
    ''' from the manifest day. If the read fails it returns an empty list with strError set.
    ''' </summary>
    Public Function GetMissingFileList(ByRef strError As String) As List(Of ManifestEntry)

        Dim MissingEntries As New List(Of ManifestEntry)

        Dim strManifestFileName As String
        Dim strManifest As String = String.Empty
        Dim strLine As String

        strManifestFileName = IO.SwFile.ApplicationPathWithTrailingSlash & "Db\" & ManifestFileName
        strManifest = IO.SwFile.FileReadAll(strManifestFileName, strError)
        If strError <> String.Empty Then Return MissingEntries

        Dim objPdfView As New PdfView(gDsGlobals)

        ' Rows are split on CR LF pairs only, and blank lines are dropped.
        Dim Rows() As String = strManifest.Split(New String() {vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim Records() As String

        Dim ctr As Integer = 0

        For Each strLine In Rows
            Records = strLine.Split(","c)
            ' Lines with fewer than two comma-separated fields are skipped; fields after the
            ' second are ignored.
            If Records.Length >= 2 Then
                Dim strFileName As String = Records(0)        ' File name
                Dim dtFileDate As Date = Types.SwDate.Parse(Records(1))        ' Date
                ' Only the day is compared, so a local file written at any time on the manifest's
                ' day counts as current.
                dtFileDate = dtFileDate.Date    ' trim off any time component
                Dim strPdfPath As String = objPdfView.FindPdfFileInLocalPaths(strFileName)
                If strPdfPath = String.Empty Then
                    ' Can't find file locally
                    Dim objEntry As New ManifestEntry
                    objEntry.PdfFileName = strFileName
                    objEntry.PdfFileDate = dtFileDate
                    MissingEntries.Add(objEntry)
                Else
                    Dim dtLocalFileDate As Date
                    dtLocalFileDate = IO.SwFile.FileGetLastWriteTime(strPdfPath)
                    dtLocalFileDate = dtLocalFileDate.Date
                    ' The download handler stamps each file with its manifest date, so a file
                    ' fetched successfully matches here on the next check.
                    If dtLocalFileDate <> dtFileDate Then
                        ' Found locally but with different date.
                        Dim objEntry As New ManifestEntry
                        objEntry.PdfFileName = strFileName
                        objEntry.PdfFileDate = dtFileDate
                        MissingEntries.Add(objEntry)
                    End If
                End If
            End If
        Next

        Return MissingEntries

    End Function

    Private Sub btnRemindMeTomorrow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemindMeTomorrow.Click

        ' Initialize prompts again only once this moment has passed.
        gDsGlobals.Application.IniFile.WriteEntry("PDF Downloads", IniFileCheckAfterEntry, (Now.AddDays(1)).ToString)
        Me.Hide()

    End Sub

    Private Sub btnRemindMeInAWeek_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemindMeInAWeek.Click

        gDsGlobals.Application.IniFile.WriteEntry("PDF Downloads", IniFileCheckAfterEntry, (Now.AddDays(7)).ToString)
        Me.Hide()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' During a download the handler's loop is still running through DoEvents, so Cancel only
        ' raises Abort and disables itself; the loop then hides the form.
        If Not Downloading Then
            Me.Hide()
        Else
            Abort = True
            btnCancel.Enabled = False
        End If

    End Sub

    Private Sub btnDownloadAndInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadAndInstall.Click

        Dim strError As String = String.Empty

        Abort = False
        Downloading = True
        btnDownloadAndInstall.Enabled = False
        btnRemindMeInAWeek.Enabled = False
        btnRemindMeTomorrow.Enabled = False
        ProgressBar1.Value = 0
        ' The bar advances by one per entry, before that entry's download.
        ProgressBar1.Maximum = MissingEntries.Count

        lblStatus.Text = "Starting Download..."
        lblStatus.Visible = True

        ' Repaints the status and lets a Cancel click run; the loop repeats this for each file.
        Application.DoEvents()

        ' A trailing slash lets each manifest file name be appended directly.
        Dim strDestinationFolder As String = IO.SwFile.FileSpecWithTrailingSlash(cbxDestinationPdfPath.SelectedItem)
        If Not System.IO.Directory.Exists(strDestinationFolder) Then
            MessageBox.Show("The destination folder " & strDestinationFolder & " doesn't exist", _
                            gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, _
                            MessageBoxIcon.Error)
        Else

            Dim objServer As New Aldenor.Net.SwHttpDownloadServer(STR_SERVER_URL, ServerFolderName)

            Dim objManifestEntry As ManifestEntry
            For Each objManifestEntry In MissingEntries
                '
                ' Instead of deleting every file, if a file is locateable and it's contents don't
                ' match we really only want to download the difference contents.  
                ' However, since these PDFs don't change in content very often, if ever, this is
                ' unnecessary functionality.  Instead, we just delete and start over.
                '
                ' Increment the progress meter
                ProgressBar1.Value += 1

                lblStatus.Text = "Downloading " & objManifestEntry.PdfFileName & "..."
                Application.DoEvents()

                If Abort Then GoTo DownloadFinished

                Dim PdfFileName As String = strDestinationFolder & objManifestEntry.PdfFileName
                ' Spaces are encoded as %20 for the request path; the local file keeps the plain
                ' name.
                strError = objServer.DownloadBinaryFile(objManifestEntry.PdfFileName.Replace(" ", "%20"), _
                                                         PdfFileName, Nothing, False)
                If strError <> String.Empty Then
                    MessageBox.Show("Unable to download PDF File: " & strError, _
                                    gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                    ' A failed file marks the result as Abort and skips the remaining files and
                    ' the success message.
                    Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                    GoTo DownloadFinished
                End If

                ' Set the Last Write time to match
                ' Set the last write date to match the manifest
                IO.SwFile.FileSetLastWriteTime(PdfFileName, objManifestEntry.PdfFileDate)

            Next

            MessageBox.Show(Types.SwString.StrPlural("File", MissingEntries.Count, "s") & _
                            " Downloaded Successfully.", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)

' Reached after all files, on abort or on a download error; every path hides the form.
DownloadFinished:
            Me.Hide()
        End If

        ' Runs on every path, including a missing destination folder, so the form is usable again
        ' and Cancel simply hides it.
        btnDownloadAndInstall.Enabled = True
        btnRemindMeInAWeek.Enabled = True
        btnRemindMeTomorrow.Enabled = True

        Downloading = False

    End Sub
End Class
