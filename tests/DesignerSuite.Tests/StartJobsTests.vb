Imports Aldenor.Applications.DesignerSuite
Imports System.Data
Imports System.Windows.Forms

' J1-J9: the steps Main runs around the main window, behind the licence (see StartTests.vb for
' the start itself), and the licence refusal.
Public Class StartJobsTests

    Private Shared Function Ini() As String
        Return AppPath() & DsGlobals.DsApplication.INI_FILE_NAME
    End Function

    <Fact>
    Public Sub J4_AfterAnUpgradeThePartsDatabaseIsRenewedWithTheSavedMultipliers()
        Dim strCsv As String = AppPath() & "Db\Parts_DiscountMultipliers.csv"
        Dim strSaved As String = File.ReadAllText(strCsv)
        Try
            StartBehindLicence()
            gDsGlobals.Application.IniFile.WriteEntry("application", "LastVersionLaunched", "3.8.100")
            StartBehindLicence()
            File.WriteAllText(strCsv, strSaved.Replace("TAC,TAC,B,0.5", "TAC,TAC,B,0.3333"))
            Dim frm As New frmCheckForJustUpdated
            Assert.True(frm.Initialize())
            Assert.Equal("0.3333", frm.lvxDiscountMultipliers.Items.Cast(Of ListViewItem).Single(Function(lvi) lvi.Text = "TAC" AndAlso lvi.SubItems(1).Text = "B").SubItems(2).Text)
            Assert.Equal("3.8.176", gDsGlobals.Application.IniFile.ReadEntry("application", "LastVersionLaunched", "", False))
            Assert.False(frm.Initialize())
            frm.Dispose()
        Finally
            File.WriteAllText(strCsv, strSaved)
            File.Copy(AppPath() & "Db\Parts_Original.mdb", AppPath() & "Db\Parts.mdb", True)
            File.Delete(Ini())
        End Try
    End Sub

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
            Assert.Equal("", UnzipDs2005Mdb())
            Assert.Equal("ds2005", File.ReadAllText(AppPath() & "Db\Ds2005.mdb"))
            InitializeDaoDatabase()
            Dim strValue As String = ""
            Assert.Equal(0, modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, "Software\Microsoft\Jet\3.5\Engines\", "SystemDB", strValue))
            Assert.EndsWith("db\ICS.MDW", strValue)
            Dim strReason As String = ""
            Assert.True(gDsGlobals.Application.PartsDb.ValidateVersion(6, strReason), strReason)
        Finally
            File.Delete(strZip)
            File.Delete(AppPath() & "Db\Ds2005.mdb")
        End Try
    End Sub

    <Fact>
    Public Sub J8_ExitSavesTheLayoutClosesTheProjectAndBacksUpTheMultipliers()
        Dim strCsv As String = AppPath() & "Db\Parts_DiscountMultipliers.csv"
        Dim strSaved As String = File.ReadAllText(strCsv)
        Try
            StartBehindLicence()
            gstrCmdArgs = New String() {NewProject("J8")}
            Dim frm As frmProjectExplorer = OpenMainWindow()
            frm.Width = 700
            Dim strError As String = ""
            Call New Aldenor.Data.SwDbConnection(AppPath() & "Db\Parts.mdb").ExecuteNonQuery("UPDATE DiscountMultipliers SET DiscountMultiplier = 0.25 WHERE VendorID = 'TAC' AND DiscountCode = 'A'", strError)
            frm.mnuFileExit.PerformClick()
            OnApplicationExit()
            Assert.False(gDsGlobals.Project.IsProjectOpen)
            Assert.Equal(700, gDsGlobals.Application.IniFile.ReadInteger("window", "MainWidth", 0))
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

    <Fact>
    Public Sub J9_CrashReportIsWrittenAndShown()
        StartBehindLicence()
        Dim strReport As String = ""
        Try
            Throw New InvalidOperationException("Pump curve missing")
        Catch ex As InvalidOperationException
            WhileShown(Of frmApplicationException)(Sub(frm)
                                                       strReport = frm.txtCoreDump.Text
                                                       frm.btnClose.PerformClick()
                                                   End Sub, Sub() HandleException(ex))
        End Try
        Application.DoEvents()
        Dim strDump As String = File.ReadAllText(AppPath() & "Core Dump.txt")
        Assert.Contains("Pump curve missing", strDump)
        Assert.Contains("J9_CrashReportIsWrittenAndShown", strDump)
        Assert.Equal(strDump, strReport)
        File.Delete(AppPath() & "Core Dump.txt")
    End Sub

End Class
