Imports System.Data
Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite
Imports Visio = Microsoft.Office.Interop.Visio
Imports Excel = Microsoft.Office.Interop.Excel

' The drawing program's entry points (J60-J63, J65, J68, J72) called as its macros call them, on a
' project made from the Default Profile and a stand-in drawing in its Drawings\Mechanical folder:
' a title block of system AHU-1, a valve of the page's system and an actuator of Boiler Plant/Pumps.
Public Class HostJobsTests

    ' The program's globals make the project (File > New Project); the entry points make their own.
    Public Sub New()
        ' xUnit makes a new instance for each test, so this startup runs before every test in the
        ' class.
        StartBehindLicence()
    End Sub

    Private Shared Function Drawing(ByVal strDs2 As String) As String
        ' The drawing is written into 01Drawings\01Mechanical of the project folder that holds the
        ' .ds2 file. Each call overwrites AHU-1.vsd.
        Dim strFile As String = Path.Combine(Path.GetDirectoryName(strDs2), "01Drawings", "01Mechanical", "AHU-1.vsd")
        ' The title block (ID 1) names system AHU-1 in Prop.B22. The valve (ID 2) has no
        ' Prop.System of its own but does have an empty list cell, Prop.System.Format. The
        ' actuator (ID 3) names Boiler Plant/Pumps. Formula text is quoted with &quot;.
        File.WriteAllText(strFile, "<VisioDocument><Masters/><Pages><Page ID=""0"" Name=""Controls"">" & _
            "<Shape ID=""1"" Name=""Title Block""><Cell N=""Prop.B1"" F=""&quot;1&quot;""/><Cell N=""Prop.B22"" F=""&quot;AHU-1&quot;""/><Cell N=""Prop.B22.Format"" F=""&quot;&quot;""/></Shape>" & _
            "<Shape ID=""2"" Name=""Valve""><Cell N=""Width"" F=""1""/><Cell N=""Height"" F=""0.5""/><Cell N=""PinX"" F=""2""/><Cell N=""PinY"" F=""3""/>" & _
            "<Cell N=""Prop.PartNumber"" F=""&quot;VB-7213-0-4-04&quot;""/><Cell N=""Prop.BomTag"" F=""&quot;V-1&quot;""/><Cell N=""Prop.System.Format"" F=""&quot;&quot;""/></Shape>" & _
            "<Shape ID=""3"" Name=""Actuator""><Cell N=""Prop.PartNumber"" F=""&quot;MA-418&quot;""/><Cell N=""Prop.System"" F=""&quot;Boiler Plant&quot;""/>" & _
            "<Cell N=""Prop.SubSystem"" F=""&quot;Pumps&quot;""/></Shape></Page></Pages></VisioDocument>")
        Return strFile
    End Function

    Private Shared Function Open(ByVal strFile As String) As Visio.Document
        ' Each call starts a new Visio application and opens the file in it.
        Return New Visio.Application().Documents.Open(strFile)
    End Function

    Private Shared Function Rows(ByVal strDs2 As String, ByVal strSql As String) As DataRowCollection
        Dim strError As String = ""
        ' The database is the "Project Database.mdb" next to the .ds2 file. The error text is
        ' asserted empty, so a failed query fails here and not at the caller.
        Dim dt As DataTable = New ProjectDb(Path.Combine(Path.GetDirectoryName(strDs2), "Project Database.mdb"), Path.GetDirectoryName(strDs2), Nothing, "", False).ExecuteDataTable(strSql, strError)
        Assert.Equal("", strError)
        Return dt.Rows
    End Function

    Private Shared Function Cell(ByVal visDoc As Visio.Document, ByVal intShapeID As Integer, ByVal strName As String) As String
        ' Pages(1) is the first page, because Visio collections are 1-based. ResultStr("") gives
        ' the cell's value as a string with no unit.
        Return visDoc.Pages(1).Shapes.ItemFromID(intShapeID).Cells(strName).ResultStr("")
    End Function

    Private Shared Function CallDs5(ByVal visDoc As Visio.Document, ByVal strFeature As String, ByVal strDs2 As String) As String
        Return New DsForDrawings().CallDs5(visDoc.Application, strFeature, strDs2, AppPath(), AppPath() & "Db\Parts.mdb")
    End Function

    Private Shared Sub SelectShapes(ByVal visDoc As Visio.Document, ByVal ParamArray aintIDs() As Integer)
        For Each intID As Integer In aintIDs
            ' visSelect adds each shape to the active window's current selection. Passing several
            ' IDs therefore selects all of them.
            visDoc.Application.ActiveWindow.Select(visDoc.Pages(1).Shapes.ItemFromID(intID), CShort(Visio.VisSelectArgs.visSelect))
        Next
    End Sub

    <Fact>
    Public Sub J60_DocumentOnLoadPushesTheSystemListIntoAScannedDrawing()
        Dim strDs2 As String = NewProject("HostJ60")
        Dim strFile As String = Drawing(strDs2)
        Dim objHost As New DsForDrawings
        Dim visDoc As Visio.Document = Open(strFile)
        Assert.Equal("", objHost.Document_OnLoad(visDoc, strDs2, AppPath(), ""))
        ' Before any scan, OnLoad has no system list to push, so the valve's list cell stays
        ' empty.
        Assert.Equal("", Cell(visDoc, 2, "Prop.System.Format"))
        Assert.Equal("", objHost.Document_Scan(visDoc, strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))

        ' The drawing is opened again after the scan. Its OnLoad pushes the scanned systems, and
        ' the result is saved to disk.
        visDoc = Open(strFile)
        Assert.Equal("", objHost.Document_OnLoad(visDoc, strDs2, AppPath(), ""))
        visDoc.Save()

        ' The current application is the one that opened the drawing most recently.
        Assert.Same(visDoc.Application, DsForDrawings.CurrentVisioApplication())
        Dim visSaved As Visio.Document = Open(strFile)
        ' The list is the scanned systems joined by semicolons: AHU-1 from the title block and
        ' Boiler Plant from the actuator. It reaches the valve's Format cell and the title block's
        ' Prop.B22.Format.
        Assert.Equal("AHU-1;Boiler Plant", Cell(visSaved, 2, "Prop.System.Format"))
        Assert.Equal("AHU-1;Boiler Plant", Cell(visSaved, 1, "Prop.B22.Format"))
    End Sub

    ' A drawing outside the project folder is refused with a message.
    <Fact>
    Public Sub J61_DocumentScanWritesTheDrawingsPagesPartsAndSystems()
        Dim strDs2 As String = NewProject("HostJ61")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))

        Assert.Equal("", New DsForDrawings().Document_Scan(visDoc, strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))

        Dim drPage As DataRow = Rows(strDs2, "SELECT * FROM VsdPages")(0)
        ' The page system AHU-1 comes from the title block's Prop.B22 cell.
        Assert.Equal({"Controls", "1", "AHU-1"}, {drPage("PageName"), drPage("PageNumber"), drPage("PageSystem")})
        ' The valve has no system, so it takes the page system AHU-1 with an empty subsystem. The
        ' actuator keeps its own Boiler Plant/Pumps. Ordering by part number puts MA-418 first.
        Assert.Equal({"MA-418 Boiler Plant/Pumps TAC", "VB-7213-0-4-04 AHU-1/ TAC"}, Rows(strDs2, "SELECT VsdParts.PartNumber || ' ' || System || '/' || SubSystem || ' ' || Mfg " & _
            "FROM VsdParts INNER JOIN VsdSystems ON VsdParts.VsdSystemID = VsdSystems.VsdSystemID ORDER BY VsdParts.PartNumber").Cast(Of DataRow).Select(Function(dr) CStr(dr(0))).ToArray)
        ' The drawing is stored by its path relative to the project folder, and the scan sets its
        ' page timestamp.
        Assert.Equal("01Drawings\01Mechanical\AHU-1.vsd", Rows(strDs2, "SELECT FileName FROM VsdFiles WHERE TSPagesLastScanned IS NOT NULL")(0)(0))

        Dim strOutside As String = Path.Combine(Path.GetTempPath(), "HostJ61 Outside.vsd")
        File.Copy(Drawing(strDs2), strOutside, True)
        Using objBoxes As New MessageBoxAnswer("OK")
            ' The drawing outside the project gets both a message box and returned text that
            ' starts with its quoted path.
            Assert.StartsWith("'" & strOutside & "' is not in the project folder", New DsForDrawings().Document_Scan(Open(strOutside), strDs2, AppPath(), ""))
            Assert.Equal(1, objBoxes.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub J62_DocumentSetPageScanTimestampStoresTheTimeOnTheDrawingsRow()
        Dim strDs2 As String = NewProject("HostJ62")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        Dim objHost As New DsForDrawings
        Assert.Equal("", objHost.Document_Scan(visDoc, strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))

        Assert.Equal("", objHost.Document_SetPageScanTimestamp(visDoc, strDs2, AppPath(), #3/4/2026 10:30:00 AM#))

        ' The timestamp passed in is read back unchanged from the drawing's VsdFiles row.
        Assert.Equal(#3/4/2026 10:30:00 AM#, ProjectDb.DateValue(Rows(strDs2, "SELECT TSPagesLastScanned FROM VsdFiles WHERE FileName LIKE '%AHU-1.vsd'")(0), "TSPagesLastScanned"))
    End Sub

    ' A project whose .ds2 is not there: the folder-type load error comes back without a box.
    <Fact>
    Public Sub J63_CallDs5ShowsTheCodesMessageForAnUnknownFeature()
        Dim strDs2 As String = NewProject("HostJ63")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        SelectShapes(visDoc, 2)
        Using objBoxes As New MessageBoxAnswer("OK")
            ' An unknown feature returns "" and shows one message naming the feature.
            Assert.Equal("", CallDs5(visDoc, "ValveSchedule.Open", strDs2))
            Assert.Equal({"The following feature was not found: 'ValveSchedule.Open'"}, objBoxes.Texts.ToArray)

            ' Changing the .ds2 path's extension points the call at a project file that is not
            ' there.
            Assert.Contains("HostJ63.old", CallDs5(visDoc, "SmartClone.Right", Path.ChangeExtension(strDs2, ".old")))
            Assert.Single(objBoxes.Texts)
        End Using
    End Sub

    ' Without Prop.DiagnosticPartNumber the dialog is shown; an unknown part's lookup gives a message.
    <Fact>
    Public Sub J65_PartPropertiesDialogLooksUpThePartAndSavesItToTheShape()
        Dim strDs2 As String = NewProject("HostJ65")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        SelectShapes(visDoc, 3)
        Using objBoxes As New MessageBoxAnswer("OK")
            WhileShown(Of frmDsPartProperties)(Sub(frm)
                                                   Assert.Equal("MA-418", frm.txtPartNumber.Text)
                                                   frm.txtPartNumber.Text = "LF-99"
                                                   frm.btnLookup.PerformClick()
                                                   ' The lowercase lookup finds the part, and its
                                                   ' number is saved as "LF24-SR".
                                                   frm.txtPartNumber.Text = "lf24-sr"
                                                   frm.btnLookup.PerformClick()
                                                   frm.btnOK.PerformClick()
                                               End Sub, Sub() Assert.Equal("", CallDs5(visDoc, "PartProperties", strDs2)))
            ' Only the LF-99 lookup produced a message. The successful lookup and OK showed none.
            Assert.Equal({"Part 'LF-99' was not found in the parts database."}, objBoxes.Texts.ToArray)
        End Using
        ' The looked-up part's number, description, manufacturer and list price are written into
        ' the actuator's Prop cells.
        Assert.Equal({"LF24-SR", "Actuator, modulating, 2-10 V, spring return", "BEL", "195.00"}, _
            {Cell(visDoc, 3, "Prop.PartNumber"), Cell(visDoc, 3, "Prop.Description"), Cell(visDoc, 3, "Prop.Mfg"), Cell(visDoc, 3, "Prop.ListPrice")})
    End Sub

    <Fact>
    Public Sub J68_SmartCloneGenericMakesTheCopiesTheDialogAsksFor()
        Dim strDs2 As String = NewProject("HostJ68")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        SelectShapes(visDoc, 2)

        Assert.Equal("", CallDs5(visDoc, "SmartClone.Generic", strDs2))
        Dim frm As frmDsSmartClone = Application.OpenForms.OfType(Of frmDsSmartClone).Single
        frm.cbxDirection.Text = "Down"
        frm.nudCopies.Value = 2
        frm.btnOK.PerformClick()

        Dim visShapes As Visio.Shapes = visDoc.Pages(1).Shapes
        ' Two copies added to the three shapes make five. The copies are shapes 4 and 5.
        Assert.Equal(5, visShapes.Count)
        ' The BOM tag counts on from the valve's V-1: V-2 for the first copy, V-3 for the second.
        Assert.Equal({"V-2", "V-3"}, {visShapes(4).Cells("Prop.BomTag").ResultStr(""), visShapes(5).Cells("Prop.BomTag").ResultStr("")})
        ' Down keeps PinX at 2 and steps PinY by height plus 0.25, here 0.5 + 0.25 = 0.75. So 3
        ' becomes 2.25 and then 1.5.
        Assert.Equal({2.0, 1.5}, {visShapes(5).Cells("PinX").ResultIU, visShapes(5).Cells("PinY").ResultIU})
    End Sub

    ' No selection gives a message; a multiple selection is grouped (after the question), the group
    ' takes its members' bounding box and is cloned one box height (+0.25) above.
    <Fact>
    Public Sub J68_SmartCloneNeedsASelectionAndGroupsSeveralShapes()
        Dim strDs2 As String = NewProject("HostJ68Group")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        Using objBoxes As New MessageBoxAnswer("OK")
            Assert.Equal("", CallDs5(visDoc, "SmartClone.Right", strDs2))
            ' With nothing selected, the message is shown and no shape is added.
            Assert.Equal(3, visDoc.Pages(1).Shapes.Count)
            SelectShapes(visDoc, 2, 3)
            Assert.Equal("", CallDs5(visDoc, "SmartClone.Up", strDs2))
            Assert.Equal(2, objBoxes.Texts.Count)
            Assert.Equal("Please select a shape to Smart Clone.", objBoxes.Texts(0))
            Assert.StartsWith("There are multiple shapes selected.", objBoxes.Texts(1))
        End Using
        Dim visShapes As Visio.Shapes = visDoc.Pages(1).Shapes
        ' The valve and actuator become one group (shape 2), and its clone is shape 3. With the
        ' title block that makes three shapes, and each group holds two.
        Assert.Equal(3, visShapes.Count)
        Assert.Equal(2, visShapes(2).Shapes.Count)
        Assert.Equal(2, visShapes(3).Shapes.Count)
        Assert.Equal({2.5, 3.25}, {visShapes(2).Cells("Width").ResultIU, visShapes(2).Cells("Height").ResultIU})
        ' The clone sits 3.25 + 0.25 = 3.5 above the group. A PinY of 5.125 therefore means the
        ' group's own PinY is 1.625.
        Assert.Equal({1.25, 5.125}, {visShapes(3).Cells("PinX").ResultIU, visShapes(3).Cells("PinY").ResultIU})
    End Sub

    ' J64, J65, J69, J70 with nothing selected ask for a shape and leave the drawing as it was.
    <Fact>
    Public Sub ShapePropertyFeaturesWithNothingSelectedAskForAShape()
        Dim strDs2 As String = NewProject("HostNoSelection")
        Dim strFile As String = Drawing(strDs2)
        Dim visDoc As Visio.Document = Open(strFile)
        ' Saving once first means the baseline text is in the form Visio writes. Any later
        ' difference then comes from the features.
        visDoc.Save()
        Dim strBefore As String = File.ReadAllText(strFile)
        Using objBoxes As New MessageBoxAnswer("OK")
            For Each strFeature As String In {"BomShapeProperties", "PartProperties", "AutoOvProperties", "PanelDeviceProperties"}
                Assert.Equal("", CallDs5(visDoc, strFeature, strDs2))
            Next
            ' Each of the four features showed the same message once.
            Assert.Equal(Enumerable.Repeat("Please select a shape to edit its properties.", 4), objBoxes.Texts)
        End Using
        visDoc.Save()
        ' A second save writes the same text, so none of the features changed the drawing.
        Assert.Equal(strBefore, File.ReadAllText(strFile))
    End Sub

    ' As written, the workbook host's drawing entry points do nothing, and a workbook that is not a
    ' parts database workbook is not imported.
    <Fact>
    Public Sub J72_WorkbookHostsOtherEntryPointsReturnNothingAndDoNothing()
        Dim strDs2 As String = NewProject("HostJ72")
        Dim visDoc As Visio.Document = Open(Drawing(strDs2))
        Dim objHost As New DsForWorkbook
        Dim xlBook As Excel.Workbook = New Excel.Application().Workbooks.Add()
        ' The sheet has a PartNumber/Description header and one part row.
        CType(xlBook.Worksheets(1), Excel.Worksheet).Range("A1:B2").Value = New Object(,) {{"PartNumber", "Description"}, {"NF24", "Actuator"}}
        ' The parts count is read before the calls, so the comparison at the end would catch any
        ' row that was imported.
        Dim intParts As Integer = New Aldenor.Data.SwDbConnection(AppPath() & "Db\Parts.mdb").ExecuteDataTable("SELECT * FROM Parts", "Parts", "").Rows.Count

        Assert.Equal("", objHost.Document_OnLoad(xlBook, strDs2))
        Assert.Equal("", objHost.Document_Scan(visDoc, strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))
        Assert.Equal("", objHost.Document_SetPageScanTimestamp(visDoc, strDs2, AppPath(), Now))
        Assert.Equal("", objHost.CallDs5(visDoc.Application, "PartProperties", strDs2, AppPath(), AppPath() & "Db\Parts.mdb"))

        ' The project database file is absent afterwards, so none of these calls created it.
        Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(strDs2), "Project Database.mdb")))
        Assert.Equal(intParts, New Aldenor.Data.SwDbConnection(AppPath() & "Db\Parts.mdb").ExecuteDataTable("SELECT * FROM Parts", "Parts", "").Rows.Count)
    End Sub

End Class
