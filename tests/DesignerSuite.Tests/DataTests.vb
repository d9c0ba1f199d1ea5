Imports System.Data
Imports Aldenor.Data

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
    Public Sub FailuresComeBackAsText()
        Dim strError As String = Nothing
        Assert.Null(New SwDbConnection(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db\NoSuch.mdb")).Open(strError))
        Assert.Contains("NoSuch.mdb", strError)
        Assert.Null(New SwDbConnection(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Db\Parts.mdb")).ExecuteDataTable("SELECT * FROM NoSuchTable", "T", strError))
        Assert.True(strError.Contains("NoSuchTable"), strError)
    End Sub

End Class
