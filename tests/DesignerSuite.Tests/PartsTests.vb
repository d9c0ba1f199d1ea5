Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Excel = Microsoft.Office.Interop.Excel

Public Class PartsTests

    ' The listed parts of a finder: part number and one more column of each line.
    Private Shared Function Listed(ByVal frm As frmDsPartFindAny, ByVal intColumn As Integer) As String()
        Return frm.lvParts.Items.Cast(Of ListViewItem).Select(Function(lvi) lvi.Text & "|" & lvi.SubItems(intColumn).Text).ToArray
    End Function

    ' J28: Tools > Browse Parts Lists > All, Sensors and Actuators open their finders as the
    ' mnuToolsBrowseParts*_Click handlers do (shown modeless here) on the shipped parts database.
    <Fact>
    Public Sub BrowseFormsSearchTheShippedPartsDatabase()
        Dim objGlobals As New DsGlobals(False)

        Dim frmAny As New frmDsPartFindAny
        Assert.Equal("", frmAny.Initialize(objGlobals))
        frmAny.Text = "Browse Parts and View PDFs"
        frmAny.BrowsePartsOnly = True
        frmAny.Show()
        frmAny.cboMfg.SelectedItem = "BEL"
        frmAny.txtDescription.Text = "actuator"
        frmAny.btnSearch.PerformClick()
        Assert.Equal({"LF24-SR|195.00"}, Listed(frmAny, 3))
        Assert.False(frmAny.btnOK.Visible)
        frmAny.Close()

        Dim frmSensor As New frmDsPartFindSensor
        Assert.Equal("", frmSensor.Initialize(objGlobals))
        frmSensor.BrowsePartsOnly = True
        frmSensor.Show()
        frmSensor.cboIoPoints.SelectedItem = "2"
        frmSensor.btnSearch.PerformClick()
        Assert.Equal({"TS-5721-850|AI/AI"}, Listed(frmSensor, 4))
        frmSensor.Close()

        Dim frmActuator As New frmDsPartFindActuator2
        Assert.Equal("", frmActuator.Initialize(objGlobals))
        frmActuator.BrowsePartsOnly = True
        frmActuator.Show()
        frmActuator.cboSignal.SelectedItem = "Proportional"
        frmActuator.btnSearch.PerformClick()
        Assert.Equal({"LF24-SR|Proportional"}, Listed(frmActuator, 5))
        frmActuator.Close()
    End Sub

    ' J28 valves: behind the splash screen, as mnuToolsBrowsePartsValves_Click opens it; a search
    ' by size lists bodies and assemblies with their Cv, and a selected part shows its symbol.
    <Fact>
    Public Sub ValveBrowseFindsBySizeAndShowsTheSymbolImage()
        Dim frm As New frmDsPartFindValve
        Dim frmSplash As New frmDsPartFindValveSplashScreen
        frmSplash.Show()
        Application.DoEvents()
        Assert.Equal("", frm.Initialize(New DsGlobals(False), False))
        frm.BrowsePartsOnly = True
        frm.ShowImages = True
        frm.ImagePath = Aldenor.IO.SwFile.ApplicationPathWithTrailingSlash & "images\"
        frmSplash.Close()
        frm.Show()

        frm.cboSize.SelectedItem = "3/4"""
        frm.btnSearch.PerformClick()
        Assert.Equal({"VF-7213-418-4-04|4", "VB-7213-0-4-04|4"}, Listed(frm, 6))
        frm.lvParts.Items(0).Selected = True
        Assert.NotNull(frm.picValve.Image)
        frm.Close()
    End Sub

    ' The splash screen's Cancel, pressed while the valve finder reads, stops it and closes the splash.
    <Fact>
    Public Sub SplashCancelStopsTheValveFinder()
        Dim frmSplash As New frmDsPartFindValveSplashScreen
        frmSplash.Show()
        frmSplash.BeginInvoke(New MethodInvoker(AddressOf frmSplash.btnCancel.PerformClick))
        Assert.Equal("Canceled.", New frmDsPartFindValve().Initialize(New DsGlobals(False), False))
        Assert.True(frmSplash.IsDisposed)
    End Sub

    ' J34 (and J25): the valve schedule manager, opened as mnuToolsValveSchedule_Click does, lists
    ' the valves drawn in the project and writes them into a new schedule made from the template,
    ' which then opens as a schedule.
    <Fact>
    Public Sub ValveScheduleManagerWritesTheProjectsValves()
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "ValveScheduleProject")
        If Directory.Exists(strRoot) Then Directory.Delete(strRoot, True)
        Directory.CreateDirectory(Path.Combine(strRoot, "01Plans"))
        Dim strShapes As String = ""
        For Each astrPart As String() In {({"V1", "VB-7213-0-4-04"}), ({"V2", "B215+LF24-SR"}), ({"V1", "VB-7213-0-4-04"}), ({"A1", "MA-418"})}
            strShapes &= "<Shape ID=""" & (strShapes.Length + 1).ToString & """ Name=""Part""><Cell N=""Prop.PartNumber"" F=""&quot;" & astrPart(1) & _
                "&quot;""/><Cell N=""Prop.BomTag"" F=""&quot;" & astrPart(0) & "&quot;""/></Shape>"
        Next
        File.WriteAllText(Path.Combine(strRoot, "01Plans", "AHU-1.vsd"), _
            "<VisioDocument><DocumentProperties/><Masters/><Pages><Page ID=""0"" Name=""Valves"">" & strShapes & "</Page></Pages></VisioDocument>")
        Dim objGlobals As New DsGlobals(False)
        objGlobals.Project.Ds2FileFullPath = strRoot & "\Plant.ds2"
        objGlobals.Project.IsProjectOpen = True
        Dim blnClosed As Boolean

        Dim frm As New frmDsScheduleManagerValves
        frm.Initialize(objGlobals)
        AddHandler frm.Closed, Sub(sender, e) blnClosed = True
        frm.Show()
        frm.btnUpdate.PerformClick()

        Dim xlApp As New Excel.Application
        Dim ws As Excel.Worksheet = xlApp.Workbooks.Open(strRoot & "\Valve Schedule.xls").Worksheets(1)
        Dim astrRows As New List(Of String)
        For Each intRow As Integer In {2, 3, 4}
            Dim intLine As Integer = intRow
            astrRows.Add(String.Join("|", Enumerable.Range(1, 6).Select(Function(intCol) ws.Cells(intLine, intCol).Text)))
        Next
        xlApp.Quit()
        Assert.Equal({"V1|2|VB-7213-0-4-04|Valve body, 3/4 in., 2-way, NPT, Cv 4.0|3/4""|4", _
            "V2|1|B215+LF24-SR|Valve assembly, 1/2 in. with LF24-SR|1/2""|4.7", "|||||"}, astrRows.ToArray)

        frm.btnOpen.PerformClick()
        Dim xlOpened As Excel.Application = Excel.Application.GetRunningInstances(False).Single(Function(a) a.Visible)
        Assert.Equal("Valve Schedule.xls", xlOpened.Workbooks(1).Name)
        xlOpened.Quit()
        frm.Close()
        Assert.True(blnClosed)
    End Sub

End Class
