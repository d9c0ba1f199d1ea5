Imports System.Data
Imports Aldenor.Data

' The Jet SQL of the first commit's callers, run unchanged on the shipped databases (SQLite underneath).
Public Class DataTests

    ''' <summary>
    ''' Jet-style #month/day/year# literals are run, in both the INSERT and the WHERE, on a copy of
    ''' the project template. The row comes back with the column read as a Date.
    ''' </summary>
    <Fact>
    Public Sub DateLiteralIsStoredAndReadAsDate()
        ' modProjectFunctions.ProjectPropertiesSave/Load: a #date# value in tblProperties of a new .ds2.
        Dim cmd As SwDbCommand = New SwDbConnection(CopyOf(AppPath() & "Templates\Databases\Project Explorer.mdb")).Open("")
        ' strError starts as Nothing, and the assert below expects a successful call to set it to
        ' "".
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
        Dim conn As New SwDbConnection(CopyOf(AppPath() & "Db\Parts.mdb"))
        Dim strError As String = Nothing
        ' 'bel' and 'a' are typed in lower case, yet exactly one row must be updated, so the match
        ' ignores case. The ORDER BY puts that row first for the check that follows.
        Assert.Equal(1, conn.ExecuteNonQuery("UPDATE DiscountMultipliers SET DiscountMultiplier = 0.6 WHERE VendorID = 'bel' AND DiscountCode = 'a'", strError))
        Dim dt As DataTable = conn.ExecuteDataTable("SELECT * FROM DiscountMultipliers ORDER BY VendorID, DiscountCode", "Multipliers", strError)
        Assert.Equal(0.6, SwDataRow.GetDoubleValue(dt.Rows(0), "DiscountMultiplier"))
    End Sub

    <Fact>
    Public Sub WorkbookSheetReadsAsTable()
        ' frmDatabaseValidation.3 (J46): the obsolete-parts workbook read through Jet's Excel driver, which compares text without case.
        Dim xl As New Microsoft.Office.Interop.Excel.Application
        ' The workbook is built through Excel interop and saved as .xls, then queried as a table
        ' through the sheet name with "$" appended.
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
        ' 'Actuator' must match the lower-case "actuator" row while "Body" is filtered out, so
        ' Single() finds only MA-418.
        Dim dt As DataTable = New SwDbConnection(strFile).ExecuteDataTable("SELECT MfgPartNumber FROM [Obsolete$] WHERE MfgPartNumber <> '' AND PartType = 'Actuator'", "Actuators", strError)
        Assert.Equal("", strError)
        Assert.Equal("MA-418", SwDataRow.GetStringValue(dt.Rows.Cast(Of DataRow).Single(), "MfgPartNumber"))
    End Sub

End Class

