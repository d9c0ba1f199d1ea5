Imports System.Data
Imports Aldenor.Applications.DesignerSuite

Public Class ProjectDbTests

    ' A project made from the Default Profile (behind the licence) with two stand-in drawings in its
    ' "Drawings" folder, AHU-1.vsd and Boiler.vsd, each titled for its system.
    Private Shared Function MakeProject(ByVal strName As String) As String
        StartBehindLicence()
        Dim strRoot As String = Path.GetDirectoryName(NewProject(strName))
        For Each strSystem As String In {"AHU-1", "Boiler"}
            File.WriteAllText(Path.Combine(strRoot, "01Drawings", strSystem & ".vsd"), "<VisioDocument><DocumentProperties/><Masters/><Pages><Page ID=""0"" Name=""Controls"">" & _
                "<Shape ID=""1"" Name=""Title Block""><Cell N=""Prop.B1"" F=""&quot;1&quot;""/><Cell N=""Prop.B22"" F=""&quot;" & strSystem & "&quot;""/></Shape></Page></Pages></VisioDocument>")
        Next
        Return strRoot
    End Function

    Private Shared Function NewDb(ByVal strRoot As String) As ProjectDb
        Return New ProjectDb(Path.Combine(strRoot, "Project Database.mdb"), strRoot, Nothing, "", True)
    End Function

    Private Shared Function Rows(ByVal db As ProjectDb, ByVal strSql As String) As DataRowCollection
        Dim strError As String = ""
        Dim dt As DataTable = db.ExecuteDataTable(strSql, strError)
        Assert.Equal("", strError)
        Return dt.Rows
    End Function

    ' J57: a rescan keeps the Site Manager's area of a system and marks a deleted drawing not found.
    <Fact>
    Public Sub ARescanKeepsSiteManagerSettingsAndMarksADeletedDrawing()
        Dim strRoot As String = MakeProject("PdbScanProject")
        Dim db As ProjectDb = NewDb(strRoot)
        Dim blnAborted As Boolean

        Assert.Equal("", db.ScanVsdFiles(Nothing, False, blnAborted, Nothing))
        Assert.Equal("", db.ExecuteNonQuery("UPDATE VsdSystems SET VsdAreaID = 7 WHERE System = 'AHU-1'"))
        File.SetLastWriteTime(Path.Combine(strRoot, "01Drawings", "AHU-1.vsd"), Now.AddMinutes(1))
        File.Delete(Path.Combine(strRoot, "01Drawings", "Boiler.vsd"))
        Assert.Equal("", NewDb(strRoot).ScanVsdFiles(Nothing, False, blnAborted, Nothing))
        Assert.Equal(7, CInt(Rows(db, "SELECT VsdAreaID FROM VsdSystems WHERE System = 'AHU-1'")(0)(0)))
        Assert.Equal(0, CInt(Rows(db, "SELECT IsFileFound FROM VsdFiles WHERE FileName LIKE '%Boiler.vsd'")(0)(0)))
    End Sub

    ' J22: renaming a folder moves the relative names of the files under it, and only those.
    <Fact>
    Public Sub RenamingAFolderRenamesOnlyTheFilesUnderIt()
        Dim strRoot As String = MakeProject("PdbRenameProject")
        Dim db As ProjectDb = NewDb(strRoot)
        Dim blnAborted As Boolean
        Assert.Equal("", db.ScanVsdFiles(Nothing, False, blnAborted, Nothing))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdFiles (FileName) VALUES ('01Drawings2\X.vsd')"))

        Assert.Equal("", db.RenameFolderInVsdFileTable(strRoot & "\01Drawings", strRoot & "\09Plans", strRoot))

        Dim listNames As New List(Of String)
        For Each dr As DataRow In Rows(db, "SELECT FileName FROM VsdFiles ORDER BY FileName")
            listNames.Add(dr(0).ToString)
        Next
        Assert.Equal({"01Drawings2\X.vsd", "02Schedules\BlankExcel.xls", "09Plans\AHU-1.vsd", "09Plans\Boiler.vsd"}, listNames.ToArray)
    End Sub

    ' An older project database (VsdParts without the parts-database columns) is brought up to
    ' the current schema when it is opened.
    <Fact>
    Public Sub AnOlderDatabaseGainsTheMissingColumns()
        Dim strRoot As String = MakeProject("PdbUpgradeProject")
        Dim db As ProjectDb = NewDb(strRoot)
        Assert.Equal("", db.ExecuteNonQuery("CREATE TABLE VsdParts (VsdPartID INTEGER PRIMARY KEY, PartNumber TEXT)"))
        Assert.Equal("", db.ExecuteNonQuery("INSERT INTO VsdParts (PartNumber) VALUES ('VB-7213')"))

        Assert.Equal("", db.EnsureDatabaseIsCurrent(4.04))

        Dim dr As DataRow = Rows(db, "SELECT * FROM VsdParts WHERE PartNumber = 'VB-7213'")(0)
        Assert.Equal(1L, CLng(dr("ShowOnBom")))
        Assert.Equal("", db.EnsureDatabaseIsCurrent(4.04))
        Assert.NotEqual("", NewDb(strRoot).EnsureDatabaseIsCurrent(4.0))
    End Sub

End Class
