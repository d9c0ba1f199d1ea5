Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms

' J1-J10: the steps Main runs around the main window. Main itself runs in its own process up to
' the licence (its End would end the test run); the steps after the licence run behind it here.
Public Class StartJobsTests

    ' xdotool: the user's mouse and keyboard for a program in its own process on the test's display.
    Private Shared Function Xdo(ByVal strArgs As String) As String
        ' xdotool runs under timeout 30, so a hung call cannot stall the test. Its output is read
        ' to the end before WaitForExit, so a full pipe cannot block the child process.
        Using objXdo As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = objXdo.StandardOutput.ReadToEnd()
            objXdo.WaitForExit()
            ' The output is trimmed so that the trailing newline does not become part of a window
            ' id or a number.
            Return strOut.Trim()
        End Using
    End Function

    ' The windows on screen titled strTitle once there are intCount of them.
    Private Shared Function WindowsNamed(ByVal strTitle As String, ByVal intCount As Integer) As String()
        ' Tries up to 100 times, sleeping 100 ms between tries (about ten seconds), until the
        ' search lists exactly intCount windows, one id per line. If the count never matches, the
        ' assertion fails with the last count seen.
        Dim strWindows() As String = New String() {}
        For intTry As Integer = 1 To 100
            strWindows = Xdo("search --onlyvisible --name """ & strTitle & """").Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If strWindows.Length = intCount Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(intCount, strWindows.Length)
        Return strWindows
    End Function

    ' Clicks the OK button of a message box, which sits centred near its foot.
    Private Shared Sub ClickOk(ByVal strBox As String)
        ' getwindowgeometry prints a line of the form "Geometry: WxH", and the two groups are the
        ' width and the height.
        Dim objSize As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Xdo("getwindowgeometry " & strBox), "Geometry: (\d+)x(\d+)")
        ' The click point is relative to the window: half the width across, and 23 pixels above
        ' the bottom edge. For a 300x120 box, the click lands at 150,97.
        Xdo("mousemove --window " & strBox & " " & CInt(objSize.Groups(1).Value) \ 2 & " " & CInt(objSize.Groups(2).Value) - 23 & " click 1")
    End Sub

    ' Main before and at the licence: Ds2005.zip is extracted first (J7), the dialog turns down an
    ' empty key and then the key typed, and Main ends before the registry write or the Temp cleanup.
    <Fact>
    Public Sub J1_MainShowsTheLicenceDialogAndEndsWhenTheKeyIsRefused()
        ' The in-process start supplies the application and temp paths used to stage files for the
        ' separate process.
        StartBehindLicence()
        Dim strZip As String = AppPath() & "Db\Ds2005.zip"
        Dim strTempFile As String = gDsGlobals.Application.TempFilePath & "J1.txt"
        ' The zip holds a single DS2005.MDB entry with known text, so the extracted Db\Ds2005.mdb
        ' shows that extraction ran before the licence.
        Using objZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(strZip, IO.Compression.ZipArchiveMode.Create)
            Using objWriter As New StreamWriter(objZip.CreateEntry("DS2005.MDB").Open())
                objWriter.Write("ds2005 J1")
            End Using
        End Using
        ' This file in the temp folder must still exist afterwards, which shows Main ended before
        ' its Temp cleanup.
        File.WriteAllText(strTempFile, "J1")
        Const JET_KEY As String = "Software\Microsoft\Jet\3.5\Engines\"
        ' The Jet SystemDB value is seeded with a known value. Finding it unchanged afterwards
        ' shows the registry write never ran.
        modRegistry.RegistryWrite(modRegistry.HKEY_LOCAL_MACHINE, JET_KEY, "SystemDB", "System.mdw")
        Dim objMain As Process = Process.Start(New ProcessStartInfo("mono", """" & AppPath() & "AldenorApplicationsDesignerSuite.exe""") With {.UseShellExecute = False})
        Try
            Dim strDialog As String = WindowsNamed("License Registration", 1)(0)
            ' With the key field still empty, the click at this fixed offset in the dialog is
            ' expected to raise a refusal message under the same title.
            Xdo("mousemove --window " & strDialog & " 246 122 click 1")
            ' The message box is the window with the licence title that is not the dialog itself.
            Dim strBox As String = WindowsNamed("License Registration", 2).Single(Function(strWindow) strWindow <> strDialog)
            ClickOk(strBox)
            ' Waiting for the window count to drop back to one confirms the box has closed. The
            ' process must still be running, so the dialog stays open for another try.
            WindowsNamed("License Registration", 1)
            Assert.False(objMain.HasExited)
            ' The click at this offset is expected to place the cursor in the key field before the
            ' key is typed.
            Xdo("mousemove --window " & strDialog & " 240 57 click 1")
            Xdo("type 1234-5678")
            Xdo("mousemove --window " & strDialog & " 246 122 click 1")
            strBox = WindowsNamed("License Registration", 2).Single(Function(strWindow) strWindow <> strDialog)
            ClickOk(strBox)
            ' After the second refusal, Main must end on its own within 30 seconds with exit code
            ' 0.
            Assert.True(objMain.WaitForExit(30000))
            Assert.Equal(0, objMain.ExitCode)
            Assert.Equal("ds2005 J1", File.ReadAllText(AppPath() & "Db\Ds2005.mdb"))
            Assert.True(File.Exists(strTempFile))
            Dim strValue As String = ""
            modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, JET_KEY, "SystemDB", strValue)
            Assert.Equal("System.mdw", strValue)
        Finally
            ' The process is killed only if it is still running, and the staged zip, database and
            ' temp file are removed even when an assertion fails.
            If Not objMain.HasExited Then objMain.Kill()
            File.Delete(strZip)
            File.Delete(AppPath() & "Db\Ds2005.mdb")
            File.Delete(strTempFile)
        End Try
    End Sub

    ' A .ds2 as the first argument opens on the main window's Load; one whose project has gone
    ' gets the code's message and opens nothing.
    <Fact>
    Public Sub J10_AProjectFileOnTheCommandLineOpensOnTheMainWindowsLoad()
        StartBehindLicence()
        Dim strDs2 As String = NewProject("J10Cmd")
        gstrCmdArgs = New String() {strDs2}
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Assert.Equal("Designer Suite 2005 - J10Cmd", frm.Text)
        Assert.Equal(strDs2, gDsGlobals.Project.Ds2FileFullPath)
        Assert.Equal("J10Cmd", frm.tvProjectTree.Nodes(0).Text)
        frm.Close()
        ' A fresh start before the second case keeps the first project's state out of it.
        StartBehindLicence()
        ' The path lies under a Moved folder that is never created, so the .ds2 cannot be found.
        gstrCmdArgs = New String() {Path.Combine(NewFolder("J10Gone"), "Moved", "Moved.ds2")}
        ' The project is opened during the window's Load, so the message is answered and captured
        ' while the window is created.
        Using objAnswer As New MessageBoxAnswer("OK")
            frm = OpenMainWindow()
            Assert.Equal("That project file was moved or no longer exists.", objAnswer.Texts.Single())
        End Using
        Assert.Equal(0, frm.tvProjectTree.Nodes.Count)
        frm.Close()
    End Sub

    ''' <summary>
    ''' This is the INI path that the tests below delete in their Finally blocks, so entries written
    ''' by one test do not reach others.
    ''' </summary>
    Private Shared Function Ini() As String
        Return AppPath() & DsGlobals.DsApplication.INI_FILE_NAME
    End Function

    ' The download dialog's buttons are Protected.
    Private Shared Function PdfButton(ByVal frm As frmPdfDownload, ByVal strName As String) As Button
        ' Reflection reads the named non-public instance property and casts it to the button it
        ' returns.
        Return CType(GetType(frmPdfDownload).GetProperty(strName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), Button)
    End Function

    ''' <summary>
    ''' J4 starts the program with an older LastVersionLaunched and an edited multiplier backup. It
    ''' then checks that the just-updated form takes the saved multiplier and records the new
    ''' version.
    ''' </summary>
    <Fact>
    Public Sub J4_AfterAnUpgradeThePartsDatabaseIsRenewedWithTheSavedMultipliers()
        Dim strCsv As String = AppPath() & "Db\Parts_DiscountMultipliers.csv"
        Dim strSaved As String = File.ReadAllText(strCsv)
        Try
            StartBehindLicence()
            gDsGlobals.Application.IniFile.WriteEntry("application", "LastVersionLaunched", "3.8.100")
            ' The second start runs with the older LastVersionLaunched already in the INI.
            StartBehindLicence()
            ' In the backup CSV, the multiplier of code B goes from 0.5 to 0.3333, so the list can
            ' only show 0.3333 if it was taken from the backup.
            File.WriteAllText(strCsv, strSaved.Replace("TAC,TAC,B,0.5", "TAC,TAC,B,0.3333"))
            Dim frm As New frmCheckForJustUpdated
            ' The first Initialize must return True. Once it has saved 3.8.176 as the last version
            ' launched, a second Initialize returns False.
            Assert.True(frm.Initialize())
            Assert.Equal("0.3333", frm.lvxDiscountMultipliers.Items.Cast(Of ListViewItem).Single(Function(lvi) lvi.Text = "TAC" AndAlso lvi.SubItems(1).Text = "B").SubItems(2).Text)
            Assert.Equal("3.8.176", gDsGlobals.Application.IniFile.ReadEntry("application", "LastVersionLaunched", "", False))
            Assert.False(frm.Initialize())
            frm.Dispose()
        Finally
            File.WriteAllText(strCsv, strSaved)
            ' Putting back the CSV and copying Parts_Original.mdb over Parts.mdb undoes the
            ' renewal for later tests.
            File.Copy(AppPath() & "Db\Parts_Original.mdb", AppPath() & "Db\Parts.mdb", True)
            File.Delete(Ini())
        End Try
    End Sub

    ''' <summary>
    ''' J7 extracts Ds2005.mdb from a zip, points Jet's SystemDB at the workgroup file, and checks
    ''' the parts database version.
    ''' </summary>
    <Fact>
    Public Sub J7_RuntimePreparationExtractsDs2005AndPointsJetAtTheWorkgroupFile()
        StartBehindLicence()
        Dim strZip As String = AppPath() & "Db\Ds2005.zip"
        Try
            Using objZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(strZip, IO.Compression.ZipArchiveMode.Create)
                Using objWriter As New StreamWriter(objZip.CreateEntry("DS2005.MDB").Open())
                    objWriter.Write("ds2005")
                End Using
            End Using
            ' UnzipDs2005Mdb returns an empty string when it succeeds, and it writes the entry to
            ' Db\Ds2005.mdb.
            Assert.Equal("", UnzipDs2005Mdb())
            Assert.Equal("ds2005", File.ReadAllText(AppPath() & "Db\Ds2005.mdb"))
            InitializeDaoDatabase()
            Dim strValue As String = ""
            ' RegistryRead is expected to return 0 here, and the value must end in db\ICS.MDW.
            Assert.Equal(0, modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, "Software\Microsoft\Jet\3.5\Engines\", "SystemDB", strValue))
            Assert.EndsWith("db\ICS.MDW", strValue)
            Dim strReason As String = ""
            ' The parts database must pass version 6. If it fails, strReason carries the reason
            ' into the assertion message.
            Assert.True(gDsGlobals.Application.PartsDb.ValidateVersion(6, strReason), strReason)
        Finally
            File.Delete(strZip)
            File.Delete(AppPath() & "Db\Ds2005.mdb")
        End Try
    End Sub

    ''' <summary>
    ''' J8 exits with a project open. It checks that the window width is saved, that the changed
    ''' multiplier reaches the CSV backup, and that the Jet value is System.mdw afterwards.
    ''' </summary>
    <Fact>
    Public Sub J8_ExitSavesTheLayoutClosesTheProjectAndBacksUpTheMultipliers()
        Dim strCsv As String = AppPath() & "Db\Parts_DiscountMultipliers.csv"
        Dim strSaved As String = File.ReadAllText(strCsv)
        Try
            StartBehindLicence()
            gstrCmdArgs = New String() {NewProject("J8")}
            Dim frm As frmProjectExplorer = OpenMainWindow()
            ' The width is changed to 700 so that the saved layout can be told apart from the
            ' default.
            frm.Width = 700
            Dim strError As String = ""
            ' The multiplier is changed directly in Parts.mdb, so its presence in the backup shows
            ' the exit step wrote the backup.
            Call New Aldenor.Data.SwDbConnection(AppPath() & "Db\Parts.mdb").ExecuteNonQuery("UPDATE DiscountMultipliers SET DiscountMultiplier = 0.25 WHERE VendorID = 'TAC' AND DiscountCode = 'A'", strError)
            frm.mnuFileExit.PerformClick()
            ' OnApplicationExit is called directly after the Exit click, and the checks below
            ' cover what both did.
            OnApplicationExit()
            Assert.False(gDsGlobals.Project.IsProjectOpen)
            Assert.Equal(700, gDsGlobals.Application.IniFile.ReadInteger("window", "MainWidth", 0))
            Assert.Contains("TAC,TAC,A,0.25", File.ReadAllText(strCsv))
            ' A decimal comma in the backup would split the multiplier into two fields.
            WithCulture("de-DE", AddressOf SaveDefaultDiscountMultipliers)
            ' The line must still read 0.25 with a period after the backup is rewritten under
            ' de-DE.
            Assert.Contains("TAC,TAC,A,0.25", File.ReadAllText(strCsv))
            Dim strValue As String = ""
            modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, "Software\Microsoft\Jet\3.5\Engines\", "SystemDB", strValue)
            Assert.Equal("System.mdw", strValue)
        Finally
            File.WriteAllText(strCsv, strSaved)
            File.Copy(AppPath() & "Db\Parts_Original.mdb", AppPath() & "Db\Parts.mdb", True)
            File.Delete(Ini())
        End Try
    End Sub

    ' J9: what a handler throws while the main window runs is written to Core Dump.txt and shown. The
    ' event has two handlers, as the program's own events do; Mono's trace then holds a frame with no method.
    <Fact>
    Public Sub J9_CrashReportIsWrittenAndShown()
        StartBehindLicence()
        Dim frm As New frmProjectExplorer
        Dim blnThrown As Boolean
        ' This first handler does nothing; it only makes the second handler one of two.
        AddHandler frm.Paint, Sub()
                              End Sub
        AddHandler frm.Paint, Sub()
                                  ' The flag makes the handler throw on the first paint only, so
                                  ' repaints after the report do not throw again.
                                  If blnThrown Then Exit Sub
                                  blnThrown = True
                                  Throw New InvalidOperationException("Pump curve missing")
                              End Sub
        Dim strReport As String = ""
        ' RunMainWindow shows the window. The report form is caught while it is shown, its text is
        ' read, and it is closed.
        WhileShown(Of frmApplicationException)(Sub(frmReport)
                                                   strReport = frmReport.txtCoreDump.Text
                                                   frmReport.btnClose.PerformClick()
                                               End Sub, Sub() RunMainWindow(frm))
        Dim strDump As String = File.ReadAllText(AppPath() & "Core Dump.txt")
        Assert.Contains("Pump curve missing", strDump)
        ' The test class's name in the dump shows that the trace reaches the handler that threw.
        Assert.Contains("StartJobsTests", strDump)
        ' The dump file and the report form must hold the same text.
        Assert.Equal(strDump, strReport)
        File.Delete(AppPath() & "Core Dump.txt")
    End Sub

    <Fact>
    Public Sub J2_DownloadAndInstallFetchesTheSetupAndStopsWhenTheUserCancels()
        StartBehindLicence()
        ' A local download server process serves the files; it is killed in Finally even if the
        ' test fails.
        Dim objServer As Process = StartDownloadServer()
        Dim lstTexts As New List(Of String)
        Try
            Dim frmCheck As New frmCheckForProgramUpdates
            ' The form is shown by the check. Install is pressed and its shutdown prompt answered
            ' Cancel, then Remind Me Next Time closes the form, and the check must return an empty
            ' string.
            WhileShown(Of frmCheckForProgramUpdates)(Sub(frm)
                                                         Using objAnswer As New MessageBoxAnswer("Cancel")
                                                             frm.btnDownloadAndInstall.PerformClick()
                                                             lstTexts.AddRange(objAnswer.Texts)
                                                         End Using
                                                         frm.btnRemindMeNextTime.PerformClick()
                                                     End Sub, Sub() Assert.Equal("", frmCheck.CheckForUpdatedInstall()))
            frmCheck.Dispose()
        Finally
            objServer.Kill()
        End Try
        Assert.StartsWith("Designer Suite 2005 will now shut down", lstTexts.Single())
        ' The served setup file is located relative to the test output folder, and the downloaded
        ' msi in the temp folder must match it byte for byte.
        Dim strServed As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/download-server/updates.example/Designer Suite 2005/Designer Suite 2005 Setup_v3.8.180.msi"))
        Assert.Equal(File.ReadAllBytes(strServed), File.ReadAllBytes(gDsGlobals.Application.TempFilePath & "Designer Suite 2005.msi"))
    End Sub

    <Fact>
    Public Sub J3_ToolsOptionsCheckForUpdatesReplacesTheSubscribedDatabase()
        Dim strTarget As String = Path.Combine(NewFolder("J3"), "Parts.mdb")
        ' The target starts as text, so a valid version-6 database afterwards shows it was
        ' replaced.
        File.WriteAllText(strTarget, "old")
        StartBehindLicence()
        Dim objServer As Process = StartDownloadServer()
        Try
            With gDsGlobals.Application.IniFile
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "Remote")
                .WriteEntry("PartsDbSubscription", "RemoteDatabaseName", "Ixvoto Parts Database")
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Another")
                .WriteEntry("PartsDbSubscription", "DestinationFileName", strTarget)
            End With
            Dim frm As frmProjectExplorer = OpenMainWindow()
            WhileShown(Of frmOptions)(Sub(frmOpt)
                                          WhileShown(Of frmCheckForDatabaseUpdates)(Sub(frmUpdate)
                                                                                        Using New MessageBoxAnswer("OK")
                                                                                            frmUpdate.btnDownloadAndInstall.PerformClick()
                                                                                        End Using
                                                                                    End Sub, Sub() Raise(frmOpt, "btnPartsDatabaseCheckForUpdates_Click", EventArgs.Empty))
                                          frmOpt.Close()
                                      End Sub, Sub() frm.mnuToolsOptions.PerformClick())
            frm.Close()
            ' RemoteLastVersion must record the version that was installed.
            Assert.Equal("6.0.2", gDsGlobals.Application.IniFile.ReadEntry("PartsDbSubscription", "RemoteLastVersion", "", False))
            Dim strReason As String = ""
            Assert.True(New PartsDb(strTarget).ValidateVersion(6, strReason), strReason)
        Finally
            objServer.Kill()
            File.Delete(Ini())
        End Try
    End Sub

    ''' <summary>
    ''' J5 offers the vendor cut sheets only when the parts database includes that vendor's
    ''' database. It downloads them into the PDF folder, and a second form's Remind Me In A Week
    ''' postpones its check.
    ''' </summary>
    <Fact>
    Public Sub J5_BelimoCutSheetsAreOfferedAndFetchedWhenThePartsDatabaseHasBelimo()
        ' A path too long for the destination box is still the folder the files go to.
        Dim strPdfFolder As String = NewFolder("J5 Belimo cut sheets for the air handling units of the north plant room")
        StartBehindLicence()
        Dim objServer As Process = StartDownloadServer()
        Try
            gDsGlobals.Application.IniFile.WriteEntry("pdf", "LocalPath1", strPdfFolder)
            ' The parts database must include this named database before the offer applies.
            Assert.True(gDsGlobals.Application.PartsDb.IncludesDatabaseName("BELIMO"))
            Dim frmPdf As New frmPdfDownload
            Dim strError As String = ""
            ' Initialize returns True when there is something to offer; otherwise strError
            ' explains why.
            Assert.True(frmPdf.Initialize("Belimo PDF", "AutoUpdateBelimoCheckAfter", "PDF Manifest-Belimo.csv", "Download Belimo PDF Cutsheets", strError), strError)
            WhileShown(Of frmPdfDownload)(Sub(frm)
                                              Using New MessageBoxAnswer("OK")
                                                  PdfButton(frm, "btnDownloadAndInstall").PerformClick()
                                              End Using
                                          End Sub, Sub() frmPdf.ShowDialog())
            frmPdf.Close()
            ' Ordinal ordering keeps the comparison stable regardless of case rules. Exactly these
            ' four files must be in the folder.
            Assert.Equal(New String() {"B215-S.pdf", "B215.pdf", "LF24-SR-O.pdf", "LF24-SR.pdf"}, Directory.GetFiles(strPdfFolder).Select(Function(s) Path.GetFileName(s)).OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
            ' The write date of a downloaded file must be the fixed date in this assertion, not
            ' the day it was downloaded.
            Assert.Equal(#6/1/2006#, File.GetLastWriteTime(Path.Combine(strPdfFolder, "B215.pdf")).Date)
            frmPdf = New frmPdfDownload
            ' The second form uses other INI keys and a different manifest. It is shown only if
            ' Initialize offers something, and there Remind Me In A Week is pressed.
            WhileShown(Of frmPdfDownload)(Sub(frm) PdfButton(frm, "btnRemindMeInAWeek").PerformClick(), Sub() If frmPdf.Initialize("TAC PDF", "AutoUpdateCheckAfter", "PDF Manifest.csv", "Download TAC PDF Cutsheets", strError) Then frmPdf.ShowDialog())
            ' The next check is set more than six days ahead.
            Assert.True(gDsGlobals.Application.IniFile.ReadDate("PDF Downloads", "AutoUpdateCheckAfter", Date.MinValue) > Now.AddDays(6))
        Finally
            objServer.Kill()
            File.Delete(Ini())
        End Try
    End Sub

    ''' <summary>
    ''' J6 checks Help: the release notes are handed to the PDF viewer, and a missing user's guide
    ''' is reported by name.
    ''' </summary>
    <Fact>
    Public Sub J6_ReleaseNotesGoToThePdfViewerAndAMissingGuideIsReported()
        StartBehindLicence()
        Dim strNotes As String = AppPath() & "Designer Suite 2005 - Release Notes.pdf"
        ' The release notes file exists, so any message for it comes from the viewer. The user's
        ' guide is never created, so it is reported as not found.
        File.WriteAllText(strNotes, "%PDF-1.4")
        Dim frm As frmProjectExplorer = OpenMainWindow()
        Try
            Using objAnswer As New MessageBoxAnswer("OK")
                frm.mnuHelpReleaseNotes.PerformClick()
                frm.mnuHelpUsersGuide.PerformClick()
                ' No viewer can be started on this machine, so the release notes produce the
                ' viewer message and the guide the not-found message, in that order.
                Assert.Equal(New String() {"No program could open the PDF file ('xdg-open' could not be started).", "The file '" & AppPath() & "Designer Suite 2005 - User's Guide.pdf' was not found."}, objAnswer.Texts.ToArray())
            End Using
        Finally
            frm.Close()
            File.Delete(strNotes)
        End Try
    End Sub

    ''' <summary>
    ''' J1 opens the main window with the licence refused. The File and Tools menus must be limited,
    ''' and registering a key must fail.
    ''' </summary>
    <Fact>
    Public Sub J1_TheRefusedLicenceLeavesOnlyRegistrationAndExitAndOpensNoProject()
        StartBehindLicence()
        gstrCmdArgs = New String() {NewProject("J1")}
        ' The licence state is read from the licensing class, which is later asserted as not
        ' licensed, in place of the one the start set up.
        gDsGlobals.Application.LicenseInfo = Aldenor.Licensing.Clapton.GetLicenseInfo()
        Dim frm As frmProjectExplorer = OpenMainWindow()
        ' The .ds2 passed on the command line must not be opened while unlicensed.
        Assert.False(gDsGlobals.Project.IsProjectOpen)
        Popup(frm.mnuFile)
        ' Only Update License and Exit may be both enabled and visible, apart from separators.
        Assert.Equal(New MenuItem() {frm.mnuFileUpdateLicense, frm.mnuFileExit}, frm.mnuFile.MenuItems.Cast(Of MenuItem).Where(Function(mnu) mnu.Enabled And mnu.Visible And mnu.Text <> "-").ToArray())
        Popup(frm.mnuTools)
        ' No item in the Tools menu may be enabled.
        Assert.DoesNotContain(frm.mnuTools.MenuItems.Cast(Of MenuItem), Function(mnu) mnu.Enabled)
        Dim frmLic As New Aldenor.Licensing.frmLicense
        Using objAnswer As New MessageBoxAnswer("OK")
            frmLic.LicenseKey = "1234-5678"
            ' The dialog's accept button submits the key. The dialog must return Abort, and the
            ' only message must name the key that failed to register.
            WhileShown(Of Aldenor.Licensing.frmLicense)(Sub(frmShown) CType(frmShown.AcceptButton, Button).PerformClick(), Sub() Assert.Equal(DialogResult.Abort, frmLic.ShowDialog()))
            Assert.Equal("The license key '1234-5678' could not be registered on this machine.", objAnswer.Texts.Single())
        End Using
        frmLic.Dispose()
        ' The licence must still read as not licensed after the failed registration.
        Assert.False(Aldenor.Licensing.Clapton.GetLicenseInfo().IsLicensed)
        frm.Close()
    End Sub

End Class
