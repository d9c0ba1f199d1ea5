Imports Aldenor.Applications.DesignerSuite
Imports System.Windows.Forms
Imports Visio = Microsoft.Office.Interop.Visio
Imports Excel = Microsoft.Office.Interop.Excel

' The drawing program's feature calls (J63-J71): a stand-in drawing is open with a shape selected,
' CallDs5 is called with the feature name as the drawing program calls it, and the shape's cells
' are read back. A dialog the feature shows modally is driven from a timer while it is up.
Public Class DrawingFeatureTests

    ' A project folder with its .ds2 (the shipped project template) and an empty project database.
    Private Shared Function NewProject() As String
        ' The folder is deleted and recreated on every call, so each feature test starts from an
        ' empty project folder and removes whatever an earlier test left there.
        Dim strFolder As String = Path.Combine(Path.GetTempPath(), "DrawingFeatureTests")
        If Directory.Exists(strFolder) Then Directory.Delete(strFolder, True)
        Directory.CreateDirectory(strFolder)
        Dim strDs2 As String = Path.Combine(strFolder, "Plant.ds2")
        ' File.Copy is called without overwrite, which cannot clash here because the folder was
        ' just recreated; the .ds2 is the template database under its new name.
        File.Copy(AppPath() & "Templates\Databases\Project Explorer.mdb", strDs2)
        Return strDs2
    End Function

    ' Opens a drawing of one page holding strShapesXml in a new Visio stand-in and selects the shape with ID 1.
    Private Shared Function OpenDrawing(ByVal strShapesXml As String) As Visio.Application
        ' One fixed file path serves every test, and WriteAllText replaces its contents on each
        ' call.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "DrawingFeatureTests.vsd")
        ' The markup holds exactly one page with no masters, so the shapes passed in sit directly
        ' on that page.
        File.WriteAllText(strFile, "<VisioDocument><Masters/><Pages><Page ID=""0"" Name=""Page-1"">" & strShapesXml & "</Page></Pages></VisioDocument>")
        Dim visApp As New Visio.Application
        Dim visDoc As Visio.Document = visApp.Documents.Open(strFile)
        ' Pages is indexed from 1, so this is the page written above; the feature calls act on the
        ' selection, so shape ID 1 must be the shape under test.
        visApp.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(1), CShort(Visio.VisSelectArgs.visSelect))
        ' The application is returned rather than the document, so the tests reach the drawing
        ' again through ActivePage.
        Return visApp
    End Function

    ''' <summary>
    ''' Passes the program folder from AppPath and the parts database under its Db folder; the tests
    ''' treat an empty returned string as success.
    ''' </summary>
    Private Shared Function CallDs5(ByVal visApp As Visio.Application, ByVal strFeature As String, ByVal strDs2 As String) As String
        Return New DsForDrawings().CallDs5(visApp, strFeature, strDs2, AppPath(), AppPath() & "Db\Parts.mdb")
    End Function

    <Fact>
    Public Sub J64_BomShapePropertiesWritesTheTagAndHidesTheShapeFromTheBom()
        ' The &quot; escapes make the cell formula a quoted string literal, so its result reads
        ' V-1, which the dialog must show.
        Dim visApp As Visio.Application = OpenDrawing("<Shape ID=""1"" Name=""Valve""><Cell N=""Prop.BomTag"" F=""&quot;V-1&quot;""/></Shape>")
        ' WhileShown runs the first lambda against the dialog once it is up, while the second
        ' lambda is still waiting inside CallDs5; clicking OK closes the dialog so CallDs5 returns
        ' before the cells are read.
        WhileShown(Of frmBillOfMaterials)(Sub(frm)
                                              Assert.Equal("V-1", frm.txtBomTag.Text)
                                              frm.txtBomTag.Text = "V-2"
                                              frm.chkShowOnBom.Checked = False
                                              frm.btnOK.PerformClick()
                                          End Sub, Sub() CallDs5(visApp, "BomShapeProperties", NewProject()))
        Dim visShape As Visio.Shape = visApp.ActivePage.Shapes.ItemFromID(1)
        Assert.Equal("V-2", Cell(visShape, "Prop.BomTag"))
        ' The cleared Show on BOM box comes back as the text FALSE, not as a number.
        Assert.Equal("FALSE", Cell(visShape, "Prop.ShowOnBom"))
    End Sub

    <Fact>
    Public Sub J66_SxwModuleOrderMovesAModuleUpAndRenumbersTheDrawingsModules()
        Dim visApp As Visio.Application = OpenDrawing( _
            "<Shape ID=""1"" Name=""SXW""/><Shape ID=""2"" Name=""AI-8""><Cell N=""Prop.ModuleOrder"" F=""2""/></Shape>" & _
            "<Shape ID=""3"" Name=""DO-4""><Cell N=""Prop.ModuleOrder"" F=""5""/></Shape><Shape ID=""4"" Name=""UI-16""><Cell N=""Prop.ModuleOrder"" F=""1""/></Shape>")
        WhileShown(Of DsUcFormSxwModuleOrder)(Sub(frm)
                                                  ' Read by ModuleOrder, the list is UI-16 (1), AI-8
                                                  ' (2), DO-4 (5); moving index 2 up gives UI-16,
                                                  ' DO-4, AI-8.
                                                  frm.lbxModules.SelectedIndex = 2
                                                  frm.btnUp.PerformClick()
                                                  frm.btnOK.PerformClick()
                                              End Sub, Sub() CallDs5(visApp, "SxwModuleOrder", NewProject()))
        Dim visShapes As Visio.Shapes = visApp.ActivePage.Shapes
        ' The expected 1, 2, 3 for UI-16, DO-4, AI-8 show the modules renumbered from 1 in list
        ' order, with the old gap at 5 closed.
        Assert.Equal({"3", "2", "1"}, {Cell(visShapes.ItemFromID(2), "Prop.ModuleOrder"), _
            Cell(visShapes.ItemFromID(3), "Prop.ModuleOrder"), Cell(visShapes.ItemFromID(4), "Prop.ModuleOrder")})
    End Sub

    <Fact>
    Public Sub J67_CioModuleOrderOrdersOnlyTheModulesInsideTheController()
        ' Shapes 2 and 3 are nested inside the CIO shape, while shape 4 sits on the page beside it
        ' with order 7.
        Dim visApp As Visio.Application = OpenDrawing( _
            "<Shape ID=""1"" Name=""CIO""><Shape ID=""2"" Name=""AI-4""><Cell N=""Prop.ModuleOrder"" F=""1""/></Shape>" & _
            "<Shape ID=""3"" Name=""DI-8""><Cell N=""Prop.ModuleOrder"" F=""2""/></Shape></Shape>" & _
            "<Shape ID=""4"" Name=""Other""><Cell N=""Prop.ModuleOrder"" F=""7""/></Shape>")
        WhileShown(Of DsUcFormCioModuleOrder)(Sub(frm)
                                                  ' Only the two modules inside the controller are
                                                  ' listed; the outside shape is left out.
                                                  Assert.Equal(2, frm.lbxModules.Items.Count)
                                                  ' No selection is made first; the expected orders
                                                  ' show the first module, AI-4, moved below DI-8,
                                                  ' swapping the orders to 2 and 1.
                                                  frm.btnDown.PerformClick()
                                                  frm.btnOK.PerformClick()
                                              End Sub, Sub() CallDs5(visApp, "CioModuleOrder", NewProject()))
        Dim visController As Visio.Shape = visApp.ActivePage.Shapes.ItemFromID(1)
        ' Nested shapes are reached through the controller's own Shapes collection, because the
        ' page's collection holds only top-level shapes.
        Assert.Equal("2", Cell(visController.Shapes.ItemFromID(2), "Prop.ModuleOrder"))
        Assert.Equal("1", Cell(visController.Shapes.ItemFromID(3), "Prop.ModuleOrder"))
        ' The shape outside the controller keeps its 7.
        Assert.Equal("7", Cell(visApp.ActivePage.Shapes.ItemFromID(4), "Prop.ModuleOrder"))
    End Sub

    ' J68: a clone to the right; the next tag keeps the number's width ("VAV-09" gives "VAV-10").
    <Fact>
    Public Sub J68_SmartCloneRightCopiesTheShapeBesideItWithTheNextTag()
        Dim visApp As Visio.Application = OpenDrawing("<Shape ID=""1"" Name=""VAV""><Cell N=""Width"" F=""1""/><Cell N=""PinX"" F=""2""/><Cell N=""PinY"" F=""3""/>" & _
            "<Cell N=""Prop.BomTag"" F=""&quot;VAV-09&quot;""/></Shape>")
        ' This feature shows no dialog, so it is called directly and its result must be empty.
        Assert.Equal("", CallDs5(visApp, "SmartClone.Right", NewProject()))
        ' Shapes(2) indexes by position, not ID: the copy is the second shape on the page.
        Dim visCopy As Visio.Shape = visApp.ActivePage.Shapes(2)
        Assert.Equal("VAV-10", Cell(visCopy, "Prop.BomTag"))
        ' With width 1 and PinX 2, the copy's PinX of 3.25 is 2 plus 1.25, one shape width and a
        ' further 0.25; PinY stays at 3.
        Assert.Equal({3.25, 3.0}, {visCopy.Cells("PinX").ResultIU, visCopy.Cells("PinY").ResultIU})
    End Sub

    <Fact>
    Public Sub J69_AutoOvPropertiesWritesTheOverrideTypeAndItsNormalPosition()
        ' The shape has no cells at all, so every cell asserted below must be created by the
        ' dialog's OK.
        Dim visApp As Visio.Application = OpenDrawing("<Shape ID=""1"" Name=""HOA""/>")
        WhileShown(Of DsUcAutoOvShapeForm)(Sub(frm)
                                               frm.txtBomTag.Text = "HOA-1"
                                               frm.cbxOverrideType.Text = "Off-Auto"
                                               frm.cbxOverrideDefault.Text = "Off"
                                               frm.btnOK.PerformClick()
                                           End Sub, Sub() CallDs5(visApp, "AutoOvProperties", NewProject()))
        Dim visShape As Visio.Shape = visApp.ActivePage.Shapes.ItemFromID(1)
        Assert.Equal("HOA-1", Cell(visShape, "Prop.BomTag"))
        Assert.Equal("Off-Auto", Cell(visShape, "Prop.OverrideType"))
        Assert.Equal("Off", Cell(visShape, "Prop.OverrideDefault"))
    End Sub

    <Fact>
    Public Sub J70_PanelDevicePropertiesWritesThePanelOfTheDevice()
        ' ShowOnBom starts as FALSE; the dialog must show it unchecked, and since the test leaves
        ' it alone the same FALSE must be written back.
        Dim visApp As Visio.Application = OpenDrawing("<Shape ID=""1"" Name=""Relay""><Cell N=""Prop.ShowOnBom"" F=""&quot;FALSE&quot;""/></Shape>")
        WhileShown(Of DsUcPanelDeviceForm)(Sub(frm)
                                               Assert.False(frm.chkShowOnBom.Checked)
                                               frm.txtPanelName.Text = "CP-1"
                                               frm.cbxSystem.Text = "AHU-1"
                                               frm.btnOK.PerformClick()
                                           End Sub, Sub() CallDs5(visApp, "PanelDeviceProperties", NewProject()))
        Dim visShape As Visio.Shape = visApp.ActivePage.Shapes.ItemFromID(1)
        Assert.Equal("CP-1", Cell(visShape, "Prop.PanelName"))
        Assert.Equal("AHU-1", Cell(visShape, "Prop.System"))
        Assert.Equal("FALSE", Cell(visShape, "Prop.ShowOnBom"))
    End Sub

    ' J71: a workbook whose first row names Parts columns is imported into the parts database (the
    ' INI's [database] Parts, here a copy), replacing the part of the same MfgID and part number.
    <Fact>
    Public Sub J71_WorkbookOnLoadImportsTheWorkbooksPartsIntoThePartsDatabase()
        Dim strParts As String = Path.Combine(Path.GetTempPath(), "DrawingFeatureTests Parts.mdb")
        ' Overwrite is on so a rerun replaces the copy from the previous run.
        File.Copy(AppPath() & "Db\Parts.mdb", strParts, True)
        ' The INI lives in the program folder; the Finally block deletes it so later tests do not
        ' read the copy's path.
        Dim strIni As String = AppPath() & DsGlobals.DsApplication.INI_FILE_NAME
        Try
            ' Call is needed because a Visual Basic statement cannot begin with New; writing
            ' [database] Parts points the import at the copy.
            Call New DsGlobals(True).Application.IniFile.WriteEntry("database", "Parts", strParts)
            Dim xlBook As Excel.Workbook = New Excel.Application().Workbooks.Add()
            Dim xlSheet As Excel.Worksheet = xlBook.Worksheets(1)
            ' The header row names Parts columns, which is what the import looks for in the first
            ' row.
            xlSheet.Range("A1:D1").Value = New Object(,) {{"MfgID", "MfgPartNumber", "Description", "MfgListPrice"}}
            xlSheet.Range("A2:D3").Value = New Object(,) {{"TAC", "MA-418", "Actuator, 2-position", 175.0}, {"BEL", "NF24", "Actuator, 24 V", 99.5}}

            ' The workbook is passed straight to the load handler together with a project path; an
            ' empty result means the import succeeded.
            Assert.Equal("", New DsForWorkbook().Document_OnLoad(xlBook, NewProject()))

            ' ORDER BY puts MA-418 before NF24, so Rows(0) and Rows(1) are those parts in that
            ' order.
            Dim dt As DataTable = New Aldenor.Data.SwDbConnection(strParts).ExecuteDataTable( _
                "SELECT MfgPartNumber, Description, MfgListPrice FROM Parts WHERE MfgPartNumber IN ('MA-418', 'NF24') ORDER BY MfgPartNumber", "Parts", "")
            ' Two rows means each part number is present exactly once after the import.
            Assert.Equal(2, dt.Rows.Count)
            Assert.Equal("Actuator, 2-position", dt.Rows(0)("Description"))
            ' CDbl converts the stored price so it compares to a Double.
            Assert.Equal(175.0, CDbl(dt.Rows(0)("MfgListPrice")))
            Assert.Equal(99.5, CDbl(dt.Rows(1)("MfgListPrice")))
        Finally
            ' Runs even when an assertion fails, so the INI pointing at the copy never outlives
            ' the test.
            File.Delete(strIni)
        End Try
    End Sub

    ' J53: an actuator row given a power source gets its power terminals and the power in its text.
    <Fact>
    Public Sub ActuatorDriverDrawsPowerSignalAndFeedbackTerminals()
        Dim visApp As New Visio.Application
        Dim visDoc As Visio.Document = visApp.Documents.Add("")
        ' The stencil is opened docked, and its Actuator master is dropped at (1, 1) on the new
        ' blank document's first page.
        Dim visStencil As Visio.Document = visApp.Documents.OpenEx(AppPath() & "Stencils\Actuators.vss", CShort(Visio.VisOpenSaveArgs.visOpenDocked))
        Dim visShape As Visio.Shape = visDoc.Pages(1).Drop(visStencil.Masters("Actuator"), 1, 1)
        Dim dt As DataTable = New Aldenor.Data.SwDbConnection(AppPath() & "Db\Parts.mdb").ExecuteDataTable( _
            "SELECT * FROM Parts_Actuators WHERE MfgID = 'BEL'", "Actuators", "")
        ' The flags field is a bit mask; shifting 1 by the enum value sets that one power source's
        ' bit and clears the others.
        dt.Rows(0)("ActuatorPowerSourceFlags") = 1 << PowerSources.VDC24_Or_VAC24

        Dim objDriver As New DsShapeDriverActuatorV4
        ' The driver takes its settings from the first BEL actuator row, now carrying the power
        ' flag set above, and writes them onto the dropped shape.
        objDriver.LoadFromDataRow(dt.Rows(0))
        objDriver.DrawShape(visShape)

        ' P5 is expected empty, so the row yields exactly four terminals.
        Assert.Equal({"COM", "+24V", "Y 2-10 Vdc", "U FEEDBACK", ""}, _
            {Cell(visShape, "Prop.P1"), Cell(visShape, "Prop.P2"), Cell(visShape, "Prop.P3"), Cell(visShape, "Prop.P4"), Cell(visShape, "Prop.P5")})
        Assert.Equal("24V 2-10 Vdc FAIL-SAFE", visShape.Text)
    End Sub

    ' J54: the sensor's terminal sections, as the tester's database check counts them.
    <Fact>
    Public Sub SensorTerminalsFollowConfigurationContactsAndCommunication()
        Dim visApp As Visio.Application = OpenDrawing("<Shape ID=""1"" Name=""Sensor""/>")
        Dim objSensor As New SensorTransmitterV4
        objSensor.Configuration = 1
        objSensor.NumberOfIoPoints = 2
        objSensor.IoType(1) = "AI"
        objSensor.IoType(2) = "DO"
        ' Only point 2, the DO point, gets a relay setting; the expected "DO2 NC" label comes from
        ' it.
        objSensor.RelayConfiguration(2) = 2
        objSensor.ShowCommunicationTerminals = True
        objSensor.ShowDifferentialTerminals = True
        objSensor.DifferentialTerminalText(1) = "LOW"
        objSensor.DifferentialTerminalText(2) = "HIGH"
        objSensor.MountingLocation = SensorTransmitterV4.MountingLocations.Immersion
        Dim visShape As Visio.Shape = visApp.ActivePage.Shapes.ItemFromID(1)
        objSensor.DrawShape(visShape)

        ' T1 to T10 are filled in section order (power, I/O points each with a COM, differential,
        ' communication and shield), and T11 must be empty, so no extra terminal is drawn.
        Assert.Equal({"PWR", "AI1", "COM", "DO2 NC", "COM", "LOW", "HIGH", "COM+", "COM-", "SHLD", ""}, _
            Enumerable.Range(1, 11).Select(Function(i) Cell(visShape, "Prop.T" & i)).ToArray())
        Assert.Equal("Immersion", Cell(visShape, "Prop.MountingLocation"))
        ' The two calls differ in the per-point array and the final flag, and both must give a
        ' count of 2.
        Assert.Equal(2, SensorTransmitterV4.SectionTerminalCount(1, 1, {0, 2}, {"", "AI"}, False))
        Assert.Equal(2, SensorTransmitterV4.SectionTerminalCount(1, 1, {0, 0}, {"", "AI"}, True))
    End Sub

    ' J36: the Reporting Engine's BOM report gets one line per part drawn in the report's drawings
    ' with its quantity; a shape kept off the BOM is not counted.
    <Fact>
    Public Sub BomReportLinesCountEachPartOnTheBom()
        Dim strRoot As String = Path.Combine(Path.GetTempPath(), "DrawingFeatureTests Bom")
        If Directory.Exists(strRoot) Then Directory.Delete(strRoot, True)
        Directory.CreateDirectory(Path.Combine(strRoot, "01Plans"))
        ' The template's placeholders are the shape ID, the part number and the Show on BOM text.
        Dim strPart As String = "<Shape ID=""{0}"" Name=""Part""><Cell N=""Prop.PartNumber"" F=""&quot;{1}&quot;""/><Cell N=""Prop.Mfg"" F=""&quot;TAC&quot;""/><Cell N=""Prop.ShowOnBom"" F=""&quot;{2}&quot;""/></Shape>"
        ' MA-418 is drawn twice, LF24-SR once, and TS-5711-850 once but kept off the BOM.
        File.WriteAllText(Path.Combine(strRoot, "01Plans", "AHU-1.vsd"), "<VisioDocument><Masters/><Pages><Page ID=""0"" Name=""Controls"">" & _
            String.Format(strPart, 1, "MA-418", "TRUE") & String.Format(strPart, 2, "MA-418", "TRUE") & _
            String.Format(strPart, 3, "LF24-SR", "TRUE") & String.Format(strPart, 4, "TS-5711-850", "FALSE") & "</Page></Pages></VisioDocument>")
        Dim db As New ProjectDb(Path.Combine(strRoot, "Project Database.mdb"), strRoot, Nothing, "", True)
        ' Scanning the folder fills VsdFiles from the drawing just written.
        Assert.Equal("", db.ScanVsdFiles(Nothing, False, False, Nothing))
        ' Every scanned drawing is marked as in the report, so the BOM reads AHU-1.vsd.
        Assert.Equal("", db.ExecuteNonQuery("UPDATE VsdFiles SET IsDsreInReport = 1"))
        Dim g As New DsGlobals(True)
        g.Project.Ds2FileFullPath = strRoot & "\Plant.ds2"
        g.Project.IsProjectOpen = True

        Dim frm As New frmBillOfMaterials
        Assert.Equal("", frm.Initialize(g))
        Dim dseRpt As New Aldenor.Office.DseReports.DseReport
        dseRpt.TemplateFileName = AppPath() & "Reports\Bill of Materials.xls"
        ' The report raises this event for its detail section; the form writes the BOM lines, and
        ' WasHandled tells the report the section is done.
        AddHandler dseRpt.OnDetailSectionGenerate, Sub(sender, e)
                                                       frm.GenerateBomReportLines(CType(sender, Aldenor.Office.DseReports.DseReport))
                                                       e.WasHandled = True
                                                   End Sub
        Dim xlSheet As Excel.Worksheet = dseRpt.RunReport(Aldenor.Office.DseReports.DseReportFlags.Default).ActiveSheet

        ' Lines start at row 8, sorted by part number; MA-418 counts its two shapes, and the empty
        ' row 10 shows the off-BOM part gave no line.
        Assert.Equal({"LF24-SR", "1", "MA-418", "2", ""}, {xlSheet.Cells(8, 1).Text, xlSheet.Cells(8, 2).Text, _
            xlSheet.Cells(9, 1).Text, xlSheet.Cells(9, 2).Text, xlSheet.Cells(10, 1).Text})
    End Sub
End Class
