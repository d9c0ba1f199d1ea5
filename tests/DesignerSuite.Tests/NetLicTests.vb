Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

' The parts-database subscription from a local source, through the form that uses it.
Public Class NetLicTests

    ''' <summary>
    ''' A local subscription is set up in the INI with a source file and a separate destination. The
    ''' update form is then driven through download and install, and the destination must end up
    ''' holding the source's bytes.
    ''' </summary>
    <Fact>
    Public Sub DatabaseUpdateCopiesTheLocalSourceWhenItChanged()
        Dim strSource As String = Path.Combine(Path.GetTempPath(), "NetLicSource.mdb")
        Dim strTarget As String = Path.Combine(Path.GetTempPath(), "NetLicLocal.mdb")
        Try
            StartBehindLicence()
            File.Copy(gDsGlobals.Application.ApplicationPath & "Db\Parts.mdb", strSource, True)
            ' The target starts as a short text file, so a byte-for-byte match with the source
            ' afterwards shows it was overwritten.
            File.WriteAllText(strTarget, "old")
            With gDsGlobals.Application.IniFile
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "Local")
                .WriteEntry("PartsDbSubscription", "LocalFileName", strSource)
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Another")
                .WriteEntry("PartsDbSubscription", "DestinationFileName", strTarget)
            End With
            Dim objForm As New frmCheckForDatabaseUpdates()
            ' The handler only runs if the form is shown during the check below. It answers the
            ' confirmation with OK and presses the install button, as the user would.
            AddHandler objForm.Shown, Sub(sender, e)
                                          Using New MessageBoxAnswer("OK")
                                              objForm.btnDownloadAndInstall.PerformClick()
                                          End Using
                                      End Sub
            ' The check must report True, meaning an update was found for the subscribed source.
            Assert.True(objForm.CheckForUpdatedDatabase(""))
            objForm.Dispose()
            Assert.Equal(File.ReadAllBytes(strSource), File.ReadAllBytes(strTarget))
            ' LocalLastFileName must record the source path that was installed.
            Assert.Equal(strSource, gDsGlobals.Application.IniFile.ReadEntry("PartsDbSubscription", "LocalLastFileName", "", False))
        Finally
            ' Removing the INI drops the subscription entries written above, so they do not reach
            ' later tests.
            File.Delete(gDsGlobals.Application.ApplicationPath & DsGlobals.DsApplication.INI_FILE_NAME)
        End Try
    End Sub

End Class
