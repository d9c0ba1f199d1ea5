Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

' The download-server stand-in (stubs/download-server served by python3) and the local parts-database
' source, through the forms that use them.
Public Class NetLicTests

    <Fact>
    Public Sub PdfDownloadFetchesTheMissingPdfsWithTheManifestDates()
        Dim objServer As Process = StartDownloadServer()
        Dim strPdfFolder As String = Path.Combine(Path.GetTempPath(), "NetLicPdf")
        If Directory.Exists(strPdfFolder) Then Directory.Delete(strPdfFolder, True)
        Directory.CreateDirectory(strPdfFolder)
        Try
            StartBehindLicence()
            gDsGlobals.Application.IniFile.WriteEntry("pdf", "LocalPath1", strPdfFolder)
            Dim objForm As New frmPdfDownload()
            Dim strError As String = ""
            Assert.True(objForm.Initialize("TAC PDF", "AutoUpdateCheckAfter", "PDF Manifest.csv", "Download TAC PDF Cutsheets", strError), strError)
            objForm.Show()
            Dim btnDownload As Button = CType(GetType(frmPdfDownload).GetProperty("btnDownloadAndInstall", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(objForm), Button)
            Using New MessageBoxCloser()
                btnDownload.PerformClick()
            End Using
            objForm.Dispose()
            Assert.Equal(5, Directory.GetFiles(strPdfFolder, "*.pdf").Length)
            Assert.Equal(#5/2/2006#, File.GetLastWriteTime(Path.Combine(strPdfFolder, "F-25512.pdf")).Date)
        Finally
            objServer.Kill()
            File.Delete(gDsGlobals.Application.ApplicationPath & DsGlobals.DsApplication.INI_FILE_NAME)
        End Try
    End Sub

    <Fact>
    Public Sub DatabaseUpdateCopiesTheLocalSourceWhenItChanged()
        Dim strSource As String = Path.Combine(Path.GetTempPath(), "NetLicSource.mdb")
        Dim strTarget As String = Path.Combine(Path.GetTempPath(), "NetLicLocal.mdb")
        Try
            StartBehindLicence()
            File.Copy(gDsGlobals.Application.ApplicationPath & "Db\Parts.mdb", strSource, True)
            File.WriteAllText(strTarget, "old")
            With gDsGlobals.Application.IniFile
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "Local")
                .WriteEntry("PartsDbSubscription", "LocalFileName", strSource)
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Another")
                .WriteEntry("PartsDbSubscription", "DestinationFileName", strTarget)
            End With
            Dim objForm As New frmCheckForDatabaseUpdates()
            AddHandler objForm.Shown, Sub(sender, e)
                                          Using New MessageBoxCloser()
                                              objForm.btnDownloadAndInstall.PerformClick()
                                          End Using
                                      End Sub
            Assert.True(objForm.CheckForUpdatedDatabase(""))
            objForm.Dispose()
            Assert.Equal(File.ReadAllBytes(strSource), File.ReadAllBytes(strTarget))
            Assert.Equal(strSource, gDsGlobals.Application.IniFile.ReadEntry("PartsDbSubscription", "LocalLastFileName", "", False))
        Finally
            File.Delete(gDsGlobals.Application.ApplicationPath & DsGlobals.DsApplication.INI_FILE_NAME)
        End Try
    End Sub

End Class
