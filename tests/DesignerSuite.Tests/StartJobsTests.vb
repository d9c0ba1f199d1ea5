Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms

' J1 and J10 from the start: Main itself in its own process (its End would end the test run),
' and the main window's Load opening the project named on the command line.
Public Class StartJobsTests

    ' xdotool: the user's mouse and keyboard for a program in its own process on the test's display.
    Private Shared Function Xdo(ByVal strArgs As String) As String
        Using objXdo As Process = Process.Start(New ProcessStartInfo("timeout", "30 xdotool " & strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = objXdo.StandardOutput.ReadToEnd()
            objXdo.WaitForExit()
            Return strOut.Trim()
        End Using
    End Function

    ' The windows titled strTitle once there are intCount of them.
    Private Shared Function WindowsNamed(ByVal strTitle As String, ByVal intCount As Integer) As String()
        Dim strWindows() As String = New String() {}
        For intTry As Integer = 1 To 100
            strWindows = Xdo("search --name """ & strTitle & """").Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            If strWindows.Length = intCount Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(intCount, strWindows.Length)
        Return strWindows
    End Function

    ' Clicks the OK button of a message box, which sits centred near its foot.
    Private Shared Sub ClickOk(ByVal strBox As String)
        Dim objSize As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(Xdo("getwindowgeometry " & strBox), "Geometry: (\d+)x(\d+)")
        Xdo("mousemove --window " & strBox & " " & CInt(objSize.Groups(1).Value) \ 2 & " " & CInt(objSize.Groups(2).Value) - 23 & " click 1")
    End Sub

    ' Main before and at the licence: Ds2005.zip is extracted first (J7), the dialog turns down an
    ' empty key and then the key typed, and Main ends before the registry write or the Temp cleanup.
    <Fact>
    Public Sub J1_MainShowsTheLicenceDialogAndEndsWhenTheKeyIsRefused()
        StartBehindLicence()
        Dim strZip As String = AppPath() & "Db\Ds2005.zip"
        Dim strTempFile As String = gDsGlobals.Application.TempFilePath & "J1.txt"
        Using objZip As IO.Compression.ZipArchive = IO.Compression.ZipFile.Open(strZip, IO.Compression.ZipArchiveMode.Create)
            Using objWriter As New StreamWriter(objZip.CreateEntry("DS2005.MDB").Open())
                objWriter.Write("ds2005 J1")
            End Using
        End Using
        File.WriteAllText(strTempFile, "J1")
        Const JET_KEY As String = "Software\Microsoft\Jet\3.5\Engines\"
        modRegistry.RegistryWrite(modRegistry.HKEY_LOCAL_MACHINE, JET_KEY, "SystemDB", "System.mdw")
        Dim objMain As Process = Process.Start(New ProcessStartInfo("mono", """" & AppPath() & "AldenorApplicationsDesignerSuite.exe""") With {.UseShellExecute = False})
        Try
            Dim strDialog As String = WindowsNamed("License Registration", 1)(0)
            Xdo("mousemove --window " & strDialog & " 246 122 click 1")
            Dim strBox As String = WindowsNamed("License Registration", 2).Single(Function(strWindow) strWindow <> strDialog)
            ClickOk(strBox)
            WindowsNamed("License Registration", 1)
            Assert.False(objMain.HasExited)
            Xdo("mousemove --window " & strDialog & " 240 57 click 1")
            Xdo("type 1234-5678")
            Xdo("mousemove --window " & strDialog & " 246 122 click 1")
            strBox = WindowsNamed("License Registration", 2).Single(Function(strWindow) strWindow <> strDialog)
            ClickOk(strBox)
            Assert.True(objMain.WaitForExit(30000))
            Assert.Equal(0, objMain.ExitCode)
            Assert.Equal("ds2005 J1", File.ReadAllText(AppPath() & "Db\Ds2005.mdb"))
            Assert.True(File.Exists(strTempFile))
            Dim strValue As String = ""
            modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, JET_KEY, "SystemDB", strValue)
            Assert.Equal("System.mdw", strValue)
        Finally
            If Not objMain.HasExited Then objMain.Kill()
            File.Delete(strZip)
            File.Delete(AppPath() & "Db\Ds2005.mdb")
            File.Delete(strTempFile)
        End Try
    End Sub

    ' A .ds2 as the first argument opens on the main window's Load; a file that is no project shows
    ' the code's message and opens nothing.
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
        StartBehindLicence()
        Dim strNotAProject As String = Path.Combine(NewFolder("J10Notes"), "Notes.ds2")
        File.WriteAllText(strNotAProject, "meeting notes")
        gstrCmdArgs = New String() {strNotAProject}
        Using objAnswer As New MessageBoxAnswer("OK")
            frm = OpenMainWindow()
            Assert.Equal("Unable to read Project Properties", objAnswer.Texts.Single())
        End Using
        Assert.Equal(0, frm.tvProjectTree.Nodes.Count)
        frm.Close()
    End Sub

End Class
