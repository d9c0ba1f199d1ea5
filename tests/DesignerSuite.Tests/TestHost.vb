Imports Aldenor.Applications.DesignerSuite
Imports Aldenor.Licensing
Imports System.Windows.Forms

<Assembly: StartInApplicationFolder>

' What the tests share: the start behind the licence as Main does it, a project made from the
' Default Profile as File > New Project makes it, the main window, and driving a modal dialog.
Friend Module TestHost

    Public Function AppPath() As String
        Return Aldenor.IO.SwFile.ApplicationPathWithTrailingSlash()
    End Function

    ' gDsGlobals as Main sets it up, then a licensed LicenseInfo set by the test's own call.
    ' Forms an earlier test left open are disposed first, so their timers can't act on this one.
    Public Function StartBehindLicence(ByVal ParamArray strCmdArgs() As String) As DsGlobals
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If TypeOf frm Is frmProjectExplorer Then StopFileWatcher(CType(frm, frmProjectExplorer))
            frm.Dispose()
        Next
        modMain.gstrCmdArgs = strCmdArgs
        modMain.gDsGlobals = New DsGlobals(True)
        DsGlobals.Current = gDsGlobals
        gDsGlobals.Application.LicenseInfo = New LicenseInfo With {.IsLicensed = True, .LicensedForDsProjectExplorer = True}
        Directory.SetCurrentDirectory(gDsGlobals.Application.ApplicationPath)
        Return gDsGlobals
    End Function

    ' A copy of the file under a new name in the temp folder, for a test to change.
    Public Function CopyOf(ByVal strFile As String) As String
        Dim strCopy As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & Path.GetExtension(strFile))
        File.Copy(strFile, strCopy)
        Return strCopy
    End Function

    ' The text of a drawing shape's cell.
    Public Function Cell(ByVal visShape As Microsoft.Office.Interop.Visio.Shape, ByVal strName As String) As String
        Return visShape.Cells(strName).ResultStr("")
    End Function

    ' A new, empty folder under the temp folder.
    Public Function NewFolder(ByVal strName As String) As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "DesignerSuiteTests", strName)
        If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
        Directory.CreateDirectory(strFolder)
        Return strFolder
    End Function

    ' <temp>\DesignerSuiteTests\<name>\<name>.ds2 with the Default Profile's folders and files, made by
    ' the steps File > New Project runs after its dialogs.
    Public Function NewProject(ByVal strName As String) As String
        Dim strFolder As String = NewFolder(strName)
        Dim strDs2 As String = Path.Combine(strFolder, strName & ".ds2")
        Dim strProfile As String = AppPath() & "Profiles\Default Profile.mdb"
        Dim tModule As Type = GetType(frmProjectExplorer).Assembly.GetType("Aldenor.Applications.DesignerSuite.modProjectFunctions")
        Const PRIVATE_SHARED As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static
        Assert.Equal("", tModule.GetMethod("ProjectCreateDs2File", PRIVATE_SHARED).Invoke(Nothing, New Object() {strDs2, strProfile}) & "")
        Assert.Equal("", tModule.GetMethod("ProjectCreateFoldersAndFiles", PRIVATE_SHARED).Invoke(Nothing, New Object() {strFolder, strProfile}) & "")
        Return strDs2
    End Function

    ' Main ends with its window, but here later tests go on: a window's file watcher and its refresh
    ' timer are stopped when it closes, or when a test left it open, lest they tick into later tests.
    Private Sub StopFileWatcher(ByVal frm As frmProjectExplorer)
        GetType(frmProjectExplorer).GetMethod("CloseFileWatcher", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)
    End Sub

    ' The main window as Main shows it (a .ds2 in gstrCmdArgs opens on Load).
    Public Function OpenMainWindow() As frmProjectExplorer
        Dim frm As New frmProjectExplorer
        AddHandler frm.FormClosed, Sub() StopFileWatcher(frm)
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ' Runs actCall with the thread's culture set to strCulture, such as de-DE with its decimal comma.
    Public Sub WithCulture(ByVal strCulture As String, ByVal actCall As Action)
        Dim ciSaved As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(strCulture)
        Try
            actCall()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = ciSaved
        End Try
    End Sub

    ' Raises a menu's Popup, which sets the items' Enabled and Visible as the user would see them.
    Public Sub Popup(ByVal mnu As Menu)
        mnu.GetType().GetMethod("OnPopup", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(mnu, New Object() {EventArgs.Empty})
    End Sub

    ' Runs actDialog on the first T form shown while actCall runs (from a timer, inside its modal loop),
    ' once it is the last form shown (a dialog its Load opens, such as a scan's status, has closed) and
    ' its Load is over (Mono's shown_raised; a Load that pumps messages lets the timer tick inside it).
    Public Sub WhileShown(Of T As Form)(ByVal actDialog As Action(Of T), ByVal actCall As Action)
        Dim fldShown As Reflection.FieldInfo = GetType(Form).GetField("shown_raised", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim frm As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Visible)
                                 If TypeOf frm Is T AndAlso CBool(fldShown.GetValue(frm)) Then
                                     tmr.Stop()
                                     actDialog(CType(frm, T))
                                 End If
                             End Sub
        tmr.Start()
        actCall()
        tmr.Dispose()
    End Sub

    ' Starts the server stand-in on a free port and points the DownloadServerRoot setting at it.
    Public Function StartDownloadServer() As Process
        Dim objListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        objListener.Start()
        Dim intPort As Integer = CType(objListener.LocalEndpoint, Net.IPEndPoint).Port
        objListener.Stop()
        Dim strRoot As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/download-server"))
        Dim objServer As Process = Process.Start(New ProcessStartInfo("python3", "-m http.server " & intPort & " --bind 127.0.0.1 --directory """ & strRoot & """") With {.UseShellExecute = False, .RedirectStandardError = True})
        Dim objConfig As Configuration.Configuration = Configuration.ConfigurationManager.OpenExeConfiguration(Configuration.ConfigurationUserLevel.None)
        objConfig.AppSettings.Settings.Remove("DownloadServerRoot")
        objConfig.AppSettings.Settings.Add("DownloadServerRoot", "http://127.0.0.1:" & intPort & "/")
        objConfig.Save(Configuration.ConfigurationSaveMode.Modified)
        For intTry As Integer = 1 To 50
            Try
                Using objClient As New Net.Sockets.TcpClient("127.0.0.1", intPort)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return objServer
    End Function

    ' A click on a toolbar button as the user's click does it: a toggle flips, then the toolbar raises ButtonClick.
    Public Sub ClickToolbar(ByVal tbr As ToolBar, ByVal btn As ToolBarButton)
        If btn.Style = ToolBarButtonStyle.ToggleButton Then btn.Pushed = Not btn.Pushed
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tbr, New Object() {New ToolBarButtonClickEventArgs(btn)})
        Application.DoEvents()
    End Sub

    ' Calls a handler of the form that no menu item can reach (label edits, key presses) as the control raises it.
    Public Sub Raise(ByVal frm As Form, ByVal strHandler As String, ByVal e As EventArgs)
        frm.GetType().GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {frm, e})
    End Sub

End Module

' Each test begins in the application folder, where Main leaves the current folder (an earlier test
' that opened a project left it in that project's folder, and the profiles name files relative to it).
<AttributeUsage(AttributeTargets.Assembly)>
Friend Class StartInApplicationFolderAttribute
    Inherits Xunit.Sdk.BeforeAfterTestAttribute

    Public Overrides Sub Before(ByVal methodUnderTest As Reflection.MethodInfo)
        Directory.SetCurrentDirectory(AppPath())
    End Sub
End Class

' Answers the message boxes shown while it lives with the button named (OK, Yes, Cancel...) and keeps their texts.
Friend Class MessageBoxAnswer
    Implements IDisposable

    Private WithEvents mtmr As New Timer With {.Interval = 100}
    Private ReadOnly mstrButton As String
    Public ReadOnly Texts As New List(Of String)

    Public Sub New(ByVal strButton As String)
        mstrButton = strButton
        mtmr.Start()
    End Sub

    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.GetType().Name = "MessageBoxForm" AndAlso frm.Visible Then
                Const PRIVATE_FIELD As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Texts.Add(CStr(frm.GetType().GetField("msgbox_text", PRIVATE_FIELD).GetValue(frm)))
                Dim btns() As Button = CType(frm.GetType().GetField("buttons", PRIVATE_FIELD).GetValue(frm), Button())
                btns.First(Function(btn) btn IsNot Nothing AndAlso btn.Text.Replace("&", "") = mstrButton).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Dispose()
    End Sub
End Class

' Answers the file dialogs shown while it lives (the open or save dialog of SwFile) with a full path each.
Friend Class FileDialogAnswer
    Implements IDisposable

    Private WithEvents mtmr As New Timer With {.Interval = 100}
    Private ReadOnly mqueFiles As Queue(Of String)

    Public Sub New(ByVal ParamArray strFiles() As String)
        mqueFiles = New Queue(Of String)(strFiles)
        mtmr.Start()
    End Sub

    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form).ToList()
            If frm.GetType().Name = "DialogForm" AndAlso frm.Visible AndAlso mqueFiles.Count > 0 Then
                Dim ctls As List(Of Control) = AllControls(frm)
                ctls.OfType(Of ComboBox).First(Function(cbo) cbo.DropDownStyle = ComboBoxStyle.DropDown).Text = mqueFiles.Dequeue()
                ctls.OfType(Of Button).First(Function(btn) btn.Text = "Open" OrElse btn.Text = "Save").PerformClick()
            End If
        Next
    End Sub

    Private Shared Function AllControls(ByVal ctlParent As Control) As List(Of Control)
        Dim ctls As New List(Of Control)
        For Each ctl As Control In ctlParent.Controls
            ctls.Add(ctl)
            ctls.AddRange(AllControls(ctl))
        Next
        Return ctls
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Dispose()
    End Sub
End Class
