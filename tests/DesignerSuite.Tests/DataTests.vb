Imports System.Data
Imports Aldenor.Data
Imports Aldenor.Applications.DesignerSuite
Imports Mono.Data.Sqlite

' The Jet SQL of the first commit's callers, run unchanged on the shipped databases (SQLite underneath).
Public Class DataTests

    Private Shared Function ShippedCopy(ByVal strRelative As String) As String
        Dim strCopy As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".mdb")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strRelative), strCopy)
        Return strCopy
    End Function

    <Fact>
    Public Sub ValveJoinReadsTableQualifiedColumnsAndAmpersandKeys()
        ' frmProjectExplorer.9 and frmDatabaseValidation.3 on the parts database.
        Dim cmd As SwDbCommand = New SwDbConnection(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db\Parts.mdb")).Open("")
        Dim strError As String = ""
        Dim dtBodies As DataTable = cmd.ExecuteDataTable("SELECT * FROM Parts_ValveBodies LEFT JOIN Parts " & _
            "ON Parts_ValveBodies.MfgPartNumber = Parts.MfgPartNumber ORDER BY Parts_ValveBodies.MfgPartNumber ", "Bodies", strError)
        Dim dtActuators As DataTable = cmd.ExecuteDataTable("SELECT *, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts_Actuators ORDER BY MfgPartNumber", "Actuators", strError)
        cmd.CloseConnection()
        Assert.Equal("", strError)

        Dim drBody As DataRow = New SwLookupTable(dtBodies).FindRow("Parts_ValveBodies.MfgPartNumber", "B215", strError)
        Assert.Equal("1/2"" CCV CV=4.7", SwDataRow.GetStringValue(drBody, "DescriptionShort", "", ""))
        Assert.Equal(4.7, SwDataRow.GetDoubleValue(drBody, "ValveCvRating", 0.0, 0.0))
        Dim drActuator As DataRow = New SwLookupTable(dtActuators).FindRow("LookupKey", "BEL:LF24-SR", strError)
        Assert.True(SwDataRow.GetBooleanValue(drActuator, "ActuatorDeviceDamper"))
        Assert.Equal("", strError)
    End Sub

    <Fact>
    Public Sub ProfileSaveDeletesWithJetSyntaxAndReadsBack()
        ' frmProfileEditor.SaveProfileTree / LoadProfileTreeFromProfile on a copy of the default profile.
        Dim conn As New SwDbConnection(ShippedCopy("Profiles\Default Profile.mdb"))
        Dim blnWasOpen As Boolean
        Dim strError As String = Nothing
        Dim cmd As SwDbCommand = conn.Open(blnWasOpen, strError)
        cmd.ExecuteNonQuery("DELETE * FROM ProfileFolders", strError)
        Assert.Equal("", strError)
        cmd.ExecuteNonQuery("INSERT INTO ProfileFolders (PNID, ParentPNID, FolderName, FolderTypeCode, HasFiles) VALUES (1, 0, 'Job', '00', True)", strError)
        Dim dt As DataTable = cmd.ExecuteDataTable("SELECT * FROM ProfileFolders ORDER BY PNID", "Folders", strError)
        conn.Close(blnWasOpen)
        Assert.Equal(1, dt.Rows.Count)
        Assert.True(SwDataRow.GetBooleanValue(dt.Rows(0), "HasFiles"))
    End Sub

    <Fact>
    Public Sub DateLiteralIsStoredAndReadAsDate()
        ' modProjectFunctions.ProjectPropertiesSave/Load: a #date# value in tblProperties of a new .ds2.
        Dim cmd As SwDbCommand = New SwDbConnection(ShippedCopy("Templates\Databases\Project Explorer.mdb")).Open("")
        Dim strError As String = Nothing
        cmd.ExecuteNonQuery("INSERT INTO tblProperties (strName, dtCreatedOn) VALUES ('Job', #12/15/2026#)", strError)
        Assert.Equal("", strError)
        Dim dr As DataRow = cmd.ExecuteDataRow("SELECT * FROM tblProperties WHERE dtCreatedOn >= #12/1/2026#", "Properties", strError)
        cmd.CloseConnection()
        Assert.Equal(New Date(2026, 12, 15), SwDataRow.GetDateValue(dr, "dtCreatedOn"))
    End Sub

    <Fact>
    Public Sub DiscountMultiplierUpdateMatchesTextWithoutCase()
        ' frmCheckForJustUpdated: UPDATE ... WHERE VendorID/DiscountCode as the user typed them.
        Dim conn As New SwDbConnection(ShippedCopy("Db\Parts.mdb"))
        Dim strError As String = Nothing
        Assert.Equal(1, conn.ExecuteNonQuery("UPDATE DiscountMultipliers SET DiscountMultiplier = 0.6 WHERE VendorID = 'bel' AND DiscountCode = 'a'", strError))
        Dim dt As DataTable = conn.ExecuteDataTable("SELECT * FROM DiscountMultipliers ORDER BY VendorID, DiscountCode", "Multipliers", strError)
        Assert.Equal(0.6, SwDataRow.GetDoubleValue(dt.Rows(0), "DiscountMultiplier"))
    End Sub

    <Fact>
    Public Sub CopyIntoTableReplacesTheFolderTypes()
        ' frmProfileEditor.CopyProfileFolderTables: the project's folder types replace the profile's.
        Dim strDs2 As String = ShippedCopy("Templates\Databases\Project Explorer.mdb")
        Dim strProfile As String = ShippedCopy("Templates\Databases\Empty Profile.mdb")
        Dim strError As String = Nothing
        Call New SwDbConnection(strDs2).ExecuteNonQuery("DELETE FROM tblFolderTypes WHERE strCode <> '01'", strError)
        Assert.Equal("", SwOleDb.CopyIntoTable(strDs2, strProfile, "SELECT * FROM tblFolderTypes", "tblFolderTypes"))
        Dim dt As DataTable = New SwDbConnection(strProfile).ExecuteDataTable("SELECT * FROM tblFolderTypes", "FolderTypes", strError)
        Assert.Equal("01", SwDataRow.GetStringValue(dt.Rows.Cast(Of DataRow).Single(), "strCode"))
    End Sub

    <Fact>
    Public Sub SqlServerCatalogOpensItsStandIn()
        ' frmDatabaseValidation.7: the TAC catalog, by connection string, without contacting the server.
        Dim swDbDs As New SwDbConnection(SwDbNetProvider.ApplicationSqlConnection, "Data Source=dbserver.example,1433;Network Library=DBMSSOCN;Initial Catalog=TAC;User ID=<user id>;Password=<password>;")
        Dim strError As String = Nothing
        Dim dt As DataTable = swDbDs.ExecuteDataTable("SELECT DISTINCT Category FROM PartsDs ORDER BY Category", "Categories", strError)
        Assert.Equal("", strError)
        Assert.Equal(New String() {"Actuators", "Sensors", "Valves"}, dt.Rows.Cast(Of DataRow).Select(Function(r) SwDataRow.GetStringValue(r, "Category")).ToArray())
    End Sub

    <Fact>
    Public Sub WorkbookSheetReadsAsTable()
        ' frmDatabaseValidation.3: the obsolete-parts workbook read through Jet's Excel driver.
        Dim xl As New Microsoft.Office.Interop.Excel.Application
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = xl.Workbooks.Add()
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = wb.Worksheets(1)
        ws.Name = "Obsolete"
        ws.Cells(1, 1).Value = "MfgPartNumber" : ws.Cells(1, 2).Value = "PartType"
        ws.Cells(2, 1).Value = "MA-418" : ws.Cells(2, 2).Value = "actuator"
        ws.Cells(3, 1).Value = "B215" : ws.Cells(3, 2).Value = "Body"
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xls")
        wb.SaveAs(strFile)
        xl.Quit()
        Dim strError As String = Nothing
        Dim dt As DataTable = New SwDbConnection(strFile).ExecuteDataTable("SELECT MfgPartNumber FROM [Obsolete$] WHERE MfgPartNumber <> '' AND PartType = 'Actuator'", "Actuators", strError)
        Assert.Equal("", strError)
        Assert.Equal("MA-418", SwDataRow.GetStringValue(dt.Rows.Cast(Of DataRow).Single(), "MfgPartNumber"))
    End Sub

    <Fact>
    Public Sub FenratraTopPartsAreValidatedAgainstPartsAndMaxExport()
        ' J49: the top-parts workbook, a parts database (its qryParts views) and MaxExport.mdb.
        Dim strDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Directory.CreateDirectory(strDir)
        Dim xl As New Microsoft.Office.Interop.Excel.Application
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = xl.Workbooks.Add()
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = wb.Worksheets(1)
        ws.Name = "FENRATRA Top Parts"
        Dim astrCells()() As String = {New String() {"MfgID", "MfgPartNumber", "VendorPrice", "IsNewPart"}, New String() {"TAC", "MA-418", "67.5", "x"}}
        For intRow As Integer = 0 To 1
            For intCol As Integer = 0 To 3
                ws.Cells(intRow + 1, intCol + 1).Value = astrCells(intRow)(intCol)
            Next
        Next
        wb.SaveAs(Path.Combine(strDir, "Top.xls"))
        xl.Quit()
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db", "Parts.mdb"), Path.Combine(strDir, "FENRATRA Parts.mdb"))
        Using cn As New SqliteConnection("Data Source=" & Path.Combine(strDir, "MaxExport.mdb"))
            cn.Open()
            Using cmd As SqliteCommand = cn.CreateCommand()
                cmd.CommandText = "CREATE TABLE MaxInventory (INV_ITEM_NO TEXT, UNIT_COST DOUBLE); INSERT INTO MaxInventory VALUES ('MA-418', 60)"
                cmd.ExecuteNonQuery()
            End Using
        End Using

        Dim frm As New frmFenratraTopPartsUtilities
        frm.Show()
        frm.fnbFenratraTopPartsXls.FileName = Path.Combine(strDir, "Top.xls")
        frm.fnbDsPartsDatabase.FileName = Path.Combine(strDir, "FENRATRA Parts.mdb")
        frm.fnbMaxExport.FileName = Path.Combine(strDir, "MaxExport.mdb")
        frm.fnbOutputCsv.FileName = Path.Combine(strDir, "Validate.csv")
        frm.fnbSoccCsv.FileName = Path.Combine(strDir, "SoccImport.csv")
        Using New MessageBoxCloser()
            frm.btnValidate.PerformClick()
        End Using
        frm.Close()

        Assert.Contains("MA-418,X,TAC,TAC,150,0.5,75,7.5,X,60,7.5,", File.ReadAllText(Path.Combine(strDir, "Validate.csv")))
        Assert.StartsWith("MA-418, TAC,TAC,3,", File.ReadAllText(Path.Combine(strDir, "SoccImport.csv")))
    End Sub

    <Fact>
    Public Sub SystemCategoryTreeIsDumpedFromTheSystemLibrary()
        ' J52 on the shipped system library database.
        Dim frm As New frmSystemCategoryTreeUtilities
        frm.Show()
        frm.fnbCsvOutput.FileName = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".csv")
        Using New MessageBoxCloser()
            frm.btnDump.PerformClick()
        End Using
        frm.Close()
        Assert.Contains("Pumps,Size,Small ;Large ;", File.ReadAllText(frm.fnbCsvOutput.FileName))
    End Sub

    <Fact>
    Public Sub FailuresComeBackAsText()
        Dim strError As String = Nothing
        Assert.Null(New SwDbConnection(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db\NoSuch.mdb")).Open(strError))
        Assert.Contains("NoSuch.mdb", strError)
        Assert.Null(New SwDbConnection(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db\Parts.mdb")).ExecuteDataTable("SELECT * FROM NoSuchTable", "T", strError))
        Assert.True(strError.Contains("NoSuchTable"), strError)
    End Sub

End Class

' Closes the message boxes a handler shows at its end, so a test can run the handler through.
Friend Class MessageBoxCloser
    Implements IDisposable

    Private WithEvents mtmr As New System.Windows.Forms.Timer With {.Interval = 200}

    Public Sub New()
        mtmr.Start()
    End Sub

    Private Sub mtmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mtmr.Tick
        For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToList()
            If frm.GetType().Name.Contains("MessageBox") Then frm.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mtmr.Dispose()
    End Sub
End Class
