Imports Visio = Microsoft.Office.Interop.Visio
Imports System.IO
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The project database, "Project Database.mdb" in the project folder: the drawings and schedules
''' of the project's search folders (VsdFiles), their pages and title blocks (VsdPages), the part
''' shapes on them and the valve schedules' lines (VsdParts, VsdPoints), their systems (VsdSystems), the Site Manager areas
''' (VsdAreas) and per-project settings (ProjectParameters). DbOpen hands callers a command for
''' their own SQL; the scan and the updates here run their SQL with parameters on a connection of
''' their own, which makes a missing database when blnCreateIfMissing.
''' </summary>
Public Class ProjectDb

  ''' <summary>
  ''' Compared with the DatabaseVersion row in ProjectParameters by EnsureDatabaseIsCurrent. A
  ''' stored value below it triggers the schema upgrade, and a stored value above it is refused. It
  ''' is written back as invariant-culture text, so it reads the same under any locale.
  ''' </summary>
  Public Const DatabaseVersion As Double = 4.04

  ''' <summary>
  ''' Full path of the project database file. Both the caller's connection from DbOpen and the own
  ''' connection open this same file.
  ''' </summary>
  Private mstrProjectDbFileName As String
  ''' <summary>
  ''' Path of the parts database. LoadPartsDatabase reads its Parts table, and ScanValveSchedule
  ''' reads its valve tables. A missing file is only an error when UpdatePartRows is told the
  ''' database is required.
  ''' </summary>
  Private mstrPartsDbFileName As String
  ''' <summary>
  ''' Decides which two-digit folder codes FindProjectFiles searches. ScanVsdFiles replaces it when
  ''' handed a table. Nothing means every folder with a numeric code is searched.
  ''' </summary>
  Private mtblFolderTypeTable As DsFolderTypeTable
  ''' <summary>
  ''' Handed to the own connection as CreateIfMissing. It also decides whether
  ''' EnsureDatabaseIsCurrent accepts a missing file or reports it.
  ''' </summary>
  Private mblnCreateIfMissing As Boolean
  ''' <summary>
  ''' Root for every relative FileName stored in VsdFiles. Scans map between disk paths and stored
  ''' names through it.
  ''' </summary>
  Private mobjSnapshotTreeRoot As ProjectDbSnapshotFolder
  ''' <summary>
  ''' Compared case-insensitively with project-relative names by IsScanException. Callers fill it
  ''' through ScanExceptionFileNames.
  ''' </summary>
  Private mlistScanExceptionFileNames As New List(Of String)
  ''' <summary>
  ''' The caller's connection from DbOpen. It stays separate from the own connection.
  ''' </summary>
  Private mconnDb As SwDbConnection
  ''' <summary>
  ''' Non-Nothing while a caller holds the database open through DbOpen. Released checks it to keep
  ''' the own connection open until DbClose.
  ''' </summary>
  Private mcmdDb As SwDbCommand
  ''' <summary>
  ''' Own connection, opened lazily by OwnCommand and closed by Released. It runs every
  ''' parameterized statement in this class.
  ''' </summary>
  Private mconnOwn As SwDbConnection
  Private mcmdOwn As SwDbCommand
  ''' <summary>
  ''' Set only after EnsureDatabaseIsCurrent succeeds. Later calls on this object then skip the
  ''' version check altogether.
  ''' </summary>
  Private mblnIsCurrent As Boolean
  ''' <summary>
  ''' Parts table rows keyed by MfgPartNumber, ignoring case. It is loaded once per object. When two
  ''' rows share a number, the later row replaces the earlier one.
  ''' </summary>
  Private mdictParts As Dictionary(Of String, DataRow)
  ''' <summary>
  ''' Pairs of {FileID as text, relative file name}. ScanVsdFiles fills it and ScanFilesCallback
  ''' reads it. It is a field because the status dialog's callback receives only the form.
  ''' </summary>
  Private mlistFilesToScan As List(Of String())

#Region " Schema "

  ''' <summary>
  ''' AddMissingColumns parses these statements by position, so every entry must keep the form
  ''' "CREATE TABLE IF NOT EXISTS Name (col def, col def, ...)". The sixth space-separated word is
  ''' the table name. The text after the first "(" up to the final ")" is the column list, split on
  ''' commas. No column definition may contain a comma.
  ''' </summary>
  Private Shared ReadOnly mastrTables() As String = { _
    "CREATE TABLE IF NOT EXISTS ProjectParameters (ParameterName TEXT COLLATE NOCASE, ParameterIndex INTEGER DEFAULT 0, ParameterValue TEXT COLLATE NOCASE)", _
    "CREATE TABLE IF NOT EXISTS VsdFiles (FileID INTEGER PRIMARY KEY AUTOINCREMENT, FileName TEXT COLLATE NOCASE, DisplayOrder INTEGER DEFAULT 0, IsFileFound INTEGER DEFAULT 0, IsSelected INTEGER DEFAULT 0, IsDsreSelected INTEGER DEFAULT 0, IsDsreInReport INTEGER DEFAULT 0, TSFileModified DATETIME, TSLastScanned DATETIME, TSPagesLastScanned DATETIME)", _
    "CREATE TABLE IF NOT EXISTS VsdPages (VsdPageID INTEGER PRIMARY KEY AUTOINCREMENT, VsdFileID INTEGER, VisioPageID INTEGER, PageIndex INTEGER, PageName TEXT COLLATE NOCASE, PageNumber TEXT COLLATE NOCASE, PageSystem TEXT COLLATE NOCASE, PageCount TEXT COLLATE NOCASE, TBShapeID INTEGER DEFAULT -1, ProjectName TEXT COLLATE NOCASE, ProjectNumber TEXT COLLATE NOCASE, Address1 TEXT COLLATE NOCASE, Address2 TEXT COLLATE NOCASE, Engineer TEXT COLLATE NOCASE, Architect TEXT COLLATE NOCASE, Contractor TEXT COLLATE NOCASE, DesignedBy TEXT COLLATE NOCASE, DesignedDate TEXT COLLATE NOCASE, CheckedBy TEXT COLLATE NOCASE, CheckedDate TEXT COLLATE NOCASE, SoftwareBy TEXT COLLATE NOCASE, SoftwareDate TEXT COLLATE NOCASE)", _
    "CREATE TABLE IF NOT EXISTS VsdAreas (VsdAreaID INTEGER PRIMARY KEY, AreaFullPath TEXT COLLATE NOCASE, AreaDisplayOrder INTEGER DEFAULT 0, IsDsreSelected INTEGER DEFAULT 0)", _
    "CREATE TABLE IF NOT EXISTS VsdSystems (VsdSystemID INTEGER PRIMARY KEY AUTOINCREMENT, VsdFileID INTEGER, VsdAreaID INTEGER DEFAULT 0, System TEXT COLLATE NOCASE, SubSystem TEXT COLLATE NOCASE DEFAULT '', TypicalOf INTEGER DEFAULT 1, AreaDisplayOrder INTEGER DEFAULT 0, IsDsreSelected INTEGER DEFAULT 0, IsDsreInReport INTEGER DEFAULT 0, IsImpliedSystem INTEGER DEFAULT 0)", _
    "CREATE TABLE IF NOT EXISTS VsdParts (VsdPartID INTEGER PRIMARY KEY AUTOINCREMENT, VsdFileID INTEGER, VsdPageID INTEGER, VsdSystemID INTEGER, ShapeID INTEGER, BomTag TEXT COLLATE NOCASE, PartNumber TEXT COLLATE NOCASE, Description TEXT COLLATE NOCASE, DescriptionShort TEXT COLLATE NOCASE, Mfg TEXT COLLATE NOCASE, Vendor TEXT COLLATE NOCASE, ListPrice REAL DEFAULT 0, PDF TEXT COLLATE NOCASE DEFAULT '', PdfSubmittal TEXT COLLATE NOCASE DEFAULT '', PdfInstall TEXT COLLATE NOCASE DEFAULT '', PdfOther TEXT COLLATE NOCASE DEFAULT '', ValvePipingDetail TEXT COLLATE NOCASE DEFAULT '', ShowOnBom INTEGER DEFAULT 1, IsDevice INTEGER DEFAULT 0, IsInPartsDatabase INTEGER DEFAULT 0)", _
    "CREATE TABLE IF NOT EXISTS VsdPoints (VsdPointID INTEGER PRIMARY KEY AUTOINCREMENT, VsdPartID INTEGER, PointIndex INTEGER, IoType TEXT COLLATE NOCASE, PointName TEXT COLLATE NOCASE, PointSoftwareTag TEXT COLLATE NOCASE, PointType INTEGER DEFAULT 0, PointPartNumber TEXT COLLATE NOCASE)", _
    "CREATE TABLE IF NOT EXISTS tblPartIndex (PartNumber TEXT(30) COLLATE NOCASE, PageNumberList TEXT(255) COLLATE NOCASE, Description TEXT(128) COLLATE NOCASE, Mfg TEXT COLLATE NOCASE, Vendor TEXT COLLATE NOCASE)", _
    "CREATE TABLE IF NOT EXISTS tblProperties (strName TEXT COLLATE NOCASE, strNumber TEXT COLLATE NOCASE, strOwner TEXT COLLATE NOCASE, strAddr1 TEXT COLLATE NOCASE, strAddr2 TEXT COLLATE NOCASE, strEngineer TEXT COLLATE NOCASE, strContractor TEXT COLLATE NOCASE, strArchitect TEXT COLLATE NOCASE, strCreatedBy TEXT COLLATE NOCASE, dtCreatedOn DATETIME)", _
    "CREATE TABLE IF NOT EXISTS tblSoftwareTags (strPtType TEXT(2) COLLATE NOCASE, strSoftware TEXT(8) COLLATE NOCASE, strDescription TEXT(255) COLLATE NOCASE, strUnitsEng TEXT(50) COLLATE NOCASE, strUnitsMet TEXT(50) COLLATE NOCASE)"}

  ' Parts count in a report when their file or their system is in the report.
  Private Shared ReadOnly mastrViews() As String = { _
    "CREATE VIEW qryVsdDevicePoints AS SELECT VsdPoints.VsdPartID AS VsdPartID, VsdPoints.PointIndex AS PointIndex, VsdPoints.IoType AS IoType, VsdPoints.PointName AS PointName, VsdPoints.PointSoftwareTag AS PointSoftwareTag, VsdPoints.PointType AS PointType, VsdPoints.PointPartNumber AS PointPartNumber FROM VsdPoints ORDER BY VsdPoints.VsdPartID, VsdPoints.PointIndex", _
    "CREATE VIEW qryVsdPartsForDsre AS SELECT VsdParts.* FROM (VsdParts INNER JOIN VsdFiles ON VsdParts.VsdFileID = VsdFiles.FileID) LEFT JOIN VsdSystems ON VsdParts.VsdSystemID = VsdSystems.VsdSystemID WHERE VsdFiles.IsFileFound <> 0 AND (VsdFiles.IsDsreInReport <> 0 OR VsdSystems.IsDsreInReport <> 0)", _
    "CREATE VIEW tblBOMFields AS SELECT qryVsdPartsForDsre.PartNumber AS PartNumber, VsdPages.PageNumber AS PageNumber, qryVsdPartsForDsre.Description AS Description, qryVsdPartsForDsre.Mfg AS Mfg, qryVsdPartsForDsre.Vendor AS Vendor FROM qryVsdPartsForDsre INNER JOIN VsdPages ON qryVsdPartsForDsre.VsdPageID = VsdPages.VsdPageID WHERE qryVsdPartsForDsre.ShowOnBom <> 0"}

#End Region

#Region " Constructors, open and close "

  ''' <summary>
  ''' Takes the paths and the folder type table from the globals. It always allows a missing
  ''' database to be created.
  ''' </summary>
  Public Sub New(ByVal objGlobals As DsGlobals)
    Me.New(objGlobals.Project.ProjectDbFullPath, objGlobals.Project.ProjectRootPath, objGlobals.tblFolderTypeTable, _
      objGlobals.Application.PartsDatabasePath, True)
  End Sub

  ''' <summary>
  ''' blnCreateIfMissing lets the first open create a missing database with its schema.
  ''' </summary>
  Public Sub New(ByVal strProjectDbFileName As String, ByVal strProjectFolder As String, ByVal tblFolderTypeTable As DsFolderTypeTable, _
      ByVal strPartsDbFileName As String, ByVal blnCreateIfMissing As Boolean)
    mstrProjectDbFileName = strProjectDbFileName
    mtblFolderTypeTable = tblFolderTypeTable
    mstrPartsDbFileName = strPartsDbFileName
    mblnCreateIfMissing = blnCreateIfMissing
    ' Built once from the project folder. Every FileName in VsdFiles is relative to this root, so
    ' the root must not change while this object is in use.
    mobjSnapshotTreeRoot = New ProjectDbSnapshotFolder(strProjectFolder)
  End Sub

  Public ReadOnly Property SnapshotTreeRoot() As ProjectDbSnapshotFolder
    Get
      Return mobjSnapshotTreeRoot
    End Get
  End Property

  ''' <summary>Project-relative names of drawings ScanVsdFiles leaves alone (the table of contents).</summary>
  Public ReadOnly Property ScanExceptionFileNames() As List(Of String)
    Get
      ' Hands out the live list rather than a copy. Names a caller adds here are skipped at the
      ' next SynchVsdFileTable, which also leaves their IsFileFound at 0.
      Return mlistScanExceptionFileNames
    End Get
  End Property

  ''' <summary>
  ''' A command on the project database for the caller's SQL, Nothing with strError on failure.
  ''' blnWasOpen tells DbClose to leave open a database that this object already had open.
  ''' </summary>
  Public Function DbOpen(ByRef blnWasOpen As Boolean, ByRef strError As String) As SwDbCommand
    strError = String.Empty
    ' A command already held means a nested open. The caller gets the same command back with
    ' blnWasOpen True, so its matching DbClose leaves the database open for the outer caller.
    blnWasOpen = mcmdDb IsNot Nothing
    If blnWasOpen Then Return mcmdDb
    ' The schema check runs on the own connection before the caller's connection exists, so the
    ' caller never sees an older schema. On error the caller gets Nothing with the text in
    ' strError.
    strError = EnsureDatabaseIsCurrent(DatabaseVersion)
    If strError <> "" Then Return Nothing
    mconnDb = New SwDbConnection(mstrProjectDbFileName)
    ' Open reports its own failure through strError.
    mcmdDb = mconnDb.Open(strError)
    Return mcmdDb
  End Function

  ''' <summary>
  ''' Calls must pair with DbOpen, passing back the blnWasOpen that DbOpen returned. Only the
  ''' outermost call closes the connection.
  ''' </summary>
  Public Sub DbClose(ByVal blnWasOpen As Boolean)
    If blnWasOpen Then Exit Sub
    If mconnDb IsNot Nothing Then mconnDb.Close()
    mconnDb = Nothing
    mcmdDb = Nothing
    ' With mcmdDb now Nothing, Released finally closes the own connection. It had been kept open
    ' for as long as the caller held the database.
    Released(Nothing)
  End Sub

  Public Function DbCompact() As String
    ' VACUUM runs on the own connection and rebuilds the file. Released then closes that
    ' connection unless DbOpen still holds the database.
    Return Released(ExecuteNonQuery("VACUUM"))
  End Function

  ''' <summary>
  ''' Erases the scan results so the next scan reads every drawing again. blnIncludeSiteManager also
  ''' erases the files, systems and the Site Manager areas.
  ''' </summary>
  Public Function DbClear(ByVal blnIncludeSiteManager As Boolean) As String
    ' Each step runs only if the previous one returned "", so the first error stops the rest and
    ' is returned. No transaction surrounds them, so deletes done before an error stay done.
    Dim strError As String = ExecuteNonQuery("DELETE FROM VsdPoints")
    If strError = "" Then strError = ExecuteNonQuery("DELETE FROM VsdParts")
    If strError = "" Then strError = ExecuteNonQuery("DELETE FROM VsdPages")
    ' With TSLastScanned NULL, SynchVsdFileTable counts every file as never scanned, so the next
    ' ScanVsdFiles lists all of them even without blnForce.
    If strError = "" Then strError = ExecuteNonQuery("UPDATE VsdFiles SET TSFileModified = NULL, TSLastScanned = NULL, TSPagesLastScanned = NULL")
    ' Systems, areas and the file list itself hold the Site Manager's settings, so they are erased
    ' only on request.
    If strError = "" AndAlso blnIncludeSiteManager Then
      strError = ExecuteNonQuery("DELETE FROM VsdSystems")
      If strError = "" Then strError = ExecuteNonQuery("DELETE FROM VsdAreas")
      If strError = "" Then strError = ExecuteNonQuery("DELETE FROM VsdFiles")
    End If
    Return Released(strError)
  End Function

  ''' <summary>
  ''' Creates the database with its schema when it is missing, and brings an older one up to
  ''' dblVersion: missing tables and columns are added and the views made anew.
  ''' </summary>
  Public Function EnsureDatabaseIsCurrent(ByVal dblVersion As Double) As String
    ' Once this object has brought the database up to date, later calls cost nothing and never
    ' close the own connection.
    If mblnIsCurrent Then Return String.Empty
    Dim strError As String = String.Empty
    ' A missing file is an error only when creation is not allowed. Otherwise the own connection
    ' creates an empty file. It then has no ProjectParameters table, so dblStored stays 0 and the
    ' whole schema is written.
    If Not File.Exists(mstrProjectDbFileName) AndAlso Not mblnCreateIfMissing Then
      Return Released("The project database '" & mstrProjectDbFileName & "' does not exist")
    End If
    Try
      Dim dblStored As Double = 0
      ' Checks for the table first, because reading ProjectParameters in a new or very old
      ' database would fail.
      Dim dt As DataTable = ExecuteDataTable("SELECT name FROM sqlite_master WHERE type = 'table' AND name = 'ProjectParameters'", strError)
      If dt Is Nothing Then Return Released(strError)
      If dt.Rows.Count > 0 Then
        dt = ExecuteDataTable("SELECT ParameterValue FROM ProjectParameters WHERE ParameterName = ?", strError, "DatabaseVersion")
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
          ' Invariant culture matches how the version is written below. Text that does not parse
          ' leaves dblStored at 0, which forces a full upgrade.
          Double.TryParse(CStr(dt.Rows(0)(0)), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblStored)
        End If
      End If
      ' A database written by a newer program is refused without any change. mblnIsCurrent stays
      ' False, so the next call checks again.
      If dblStored > dblVersion Then
        Return Released("The project database is of version " & dblStored.ToString & ", newer than this program's " & dblVersion.ToString)
      End If
      ' An equal version skips everything. A lower one, for example 0 for a newly created file,
      ' re-runs every CREATE and column check and rebuilds the views.
      If dblStored < dblVersion Then
        ' The whole upgrade is one transaction. Any ExecuteOrThrow failure jumps to the Catch,
        ' whose ROLLBACK discards every table, column and view change together.
        ExecuteOrThrow("BEGIN")
        For Each strCreate As String In mastrTables
          ExecuteOrThrow(strCreate)
          ' CREATE TABLE IF NOT EXISTS leaves an existing older table as it is. AddMissingColumns
          ' then adds the columns that the statement lists but the table lacks.
          AddMissingColumns(strCreate)
        Next
        For Each strView As String In mastrViews
          ' The third word of each view statement is its name, e.g. qryVsdDevicePoints. A view
          ' can't be altered, so it is dropped and created from its current definition.
          ExecuteOrThrow("DROP VIEW IF EXISTS " & strView.Split(" "c)(2))
          ExecuteOrThrow(strView)
        Next
        ' Deleting before inserting keeps exactly one DatabaseVersion row however often the
        ' upgrade runs.
        ExecuteOrThrow("DELETE FROM ProjectParameters WHERE ParameterName = ?", "DatabaseVersion")
        ExecuteOrThrow("INSERT INTO ProjectParameters (ParameterName, ParameterIndex, ParameterValue) VALUES (?, 0, ?)", _
          "DatabaseVersion", dblVersion.ToString(Globalization.CultureInfo.InvariantCulture))
        ExecuteOrThrow("COMMIT")
      End If
      ' Reached only when nothing threw, so a failed or refused upgrade is tried again on the next
      ' call.
      mblnIsCurrent = True
    Catch ex As Exception
      ' The rollback may itself fail when no transaction was begun. ExecuteNonQuery returns that
      ' text, and it is dropped.
      ExecuteNonQuery("ROLLBACK")
      strError = "Unable to update the project database '" & mstrProjectDbFileName & "': " & ex.Message
    End Try
    Return Released(strError)
  End Function

  ''' <summary>
  ''' Upgrades an existing table to the column list of its CREATE statement. It never removes or
  ''' changes a column.
  ''' </summary>
  Private Sub AddMissingColumns(ByVal strCreate As String)
    ' Word 5 of "CREATE TABLE IF NOT EXISTS VsdAreas (..." is "VsdAreas".
    Dim strTable As String = strCreate.Split(" "c)(5)
    Dim strError As String = String.Empty
    ' LIMIT 0 returns no rows, but the DataTable still carries the table's current column names
    ' for the check below.
    Dim dt As DataTable = ExecuteDataTable("SELECT * FROM " & strTable & " LIMIT 0", strError)
    If dt Is Nothing Then Throw New ApplicationException(strError)
    ' Keeps what follows the first "(", after the table name. The trailing ")" is cut off below
    ' before splitting on commas.
    Dim strColumns As String = strCreate.Substring(strCreate.IndexOf("("c) + 1)
    For Each strColumn As String In strColumns.Substring(0, strColumns.Length - 1).Split(","c)
      ' "AreaFullPath TEXT COLLATE NOCASE" gives the name "AreaFullPath".
      Dim strName As String = strColumn.Trim.Split(" "c)(0)
      ' The column is added with its full definition, so a DEFAULT in it also fills the rows
      ' already in the table.
      If Not dt.Columns.Contains(strName) Then ExecuteOrThrow("ALTER TABLE " & strTable & " ADD COLUMN " & strColumn.Trim)
    Next
  End Sub

#End Region

#Region " Own connection: SQL with parameters "

  ' The scan and the updates here bind their values as parameters (? marks) on a connection of
  ' their own to the same file, so their transactions don't mix with a caller's open command.
  Private Function OwnCommand() As SwDbCommand
    ' Opened on first use and reused until Released closes it. INSERT and last_insert_rowid, and
    ' BEGIN through COMMIT, must all run on this one connection.
    If mcmdOwn Is Nothing Then
      Dim strError As String = String.Empty
      mconnOwn = New SwDbConnection(mstrProjectDbFileName) With {.CreateIfMissing = mblnCreateIfMissing}
      mcmdOwn = mconnOwn.Open(strError)
      ' Throwing lets the callers' Try blocks roll back. ExecuteNonQuery and ExecuteDataTable turn
      ' the exception into error text.
      If mcmdOwn Is Nothing Then Throw New ApplicationException(strError)
    End If
    Return mcmdOwn
  End Function

  ''' <summary>Closes the own connection unless DbOpen holds the database open; hands value on.</summary>
  Private Function Released(ByVal value As Object) As Object
    ' Every public operation hands its result through here. While DbOpen holds the database the
    ' own connection stays open for reuse, otherwise it is closed after each operation. It must
    ' not be called between BEGIN and COMMIT, where closing would lose the transaction.
    If mcmdDb Is Nothing AndAlso mconnOwn IsNot Nothing Then
      mconnOwn.Close()
      mconnOwn = Nothing
      mcmdOwn = Nothing
    End If
    Return value
  End Function

  ''' <summary>
  ''' The building block of every transaction here. Turning error text into an exception lets a
  ''' single Catch per transaction roll back whichever step failed.
  ''' </summary>
  Private Sub ExecuteOrThrow(ByVal strSql As String, ByVal ParamArray aobjValues() As Object)
    Dim strError As String = String.Empty
    OwnCommand().ExecuteNonQuery(strSql, strError, aobjValues)
    If strError <> "" Then Throw New ApplicationException(strError)
  End Sub

  ''' <summary>Runs strSql with its ? marks bound to aobjValues; "" or the error text.</summary>
  Friend Function ExecuteNonQuery(ByVal strSql As String, ByVal ParamArray aobjValues() As Object) As String
    ' The ParamArray is passed on as the same array, so the ? marks bind in order. Errors come
    ' back as text, which suits single statements and ROLLBACK calls whose outcome doesn't matter.
    Try
      ExecuteOrThrow(strSql, aobjValues)
      Return String.Empty
    Catch ex As Exception
      Return ex.Message
    End Try
  End Function

  ''' <summary>
  ''' Returns the rows in a table named "Records". It returns Nothing with strError when the query
  ''' fails or the own connection can't be opened.
  ''' </summary>
  Friend Function ExecuteDataTable(ByVal strSql As String, ByRef strError As String, ByVal ParamArray aobjValues() As Object) As DataTable
    strError = String.Empty
    Try
      Return OwnCommand().ExecuteDataTable(strSql, "Records", strError, aobjValues)
    Catch ex As Exception
      strError = ex.Message
      Return Nothing
    End Try
  End Function

  ''' <summary>
  ''' last_insert_rowid belongs to a connection, so it must run on the own connection directly after
  ''' the INSERT whose ID is wanted. A later INSERT would replace the value.
  ''' </summary>
  Private Function LastInsertID() As Integer
    Dim strError As String = String.Empty
    Dim objID As Object = OwnCommand().ExecuteScalar("SELECT last_insert_rowid()", strError)
    If strError <> "" Then Throw New ApplicationException(strError)
    Return CInt(objID)
  End Function

  ''' <summary>
  ''' File times are compared as these strings in SynchVsdFileTable and ScanDocument, so both sides
  ''' of a comparison must go through this. Fractions of a second are dropped, so two writes within
  ''' the same second compare equal.
  ''' </summary>
  Friend Shared Function FormatDate(ByVal dt As Date) As String
    Return dt.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
  End Function

  ''' <summary>A date column as stored here (text) or as read back typed; MinValue when empty.</summary>
  Friend Shared Function DateValue(ByVal dr As DataRow, ByVal strColumn As String) As Date
    ' A missing column or NULL gives MinValue.
    If Not dr.Table.Columns.Contains(strColumn) OrElse IsDBNull(dr(strColumn)) Then Return Date.MinValue
    ' The provider may hand back a typed Date for a DATETIME column.
    If TypeOf dr(strColumn) Is Date Then Return CDate(dr(strColumn))
    Dim dtValue As Date
    ' Text as written by FormatDate parses back here. Text that doesn't parse gives MinValue,
    ' which formats unlike any real file time, so the file then counts as changed.
    If Date.TryParse(CStr(dr(strColumn)), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtValue) Then Return dtValue
    Return Date.MinValue
  End Function

#End Region

#Region " Queries the forms run "

  ''' <summary>
  ''' These functions only build SQL text. Callers run it on the command from DbOpen.
  ''' </summary>
  Public Shared Function qryVsdAreas_ResetIsDsreSelected() As String
    Return "UPDATE VsdAreas SET IsDsreSelected = False"
  End Function

  Public Shared Function qryVsdSystems_ResetIsDsreSelected() As String
    Return "UPDATE VsdSystems SET IsDsreSelected = False"
  End Function

  Public Shared Function qryVsdFiles_ResetIsSelected() As String
    Return "UPDATE VsdFiles SET IsSelected = False"
  End Function

  Public Shared Function qryVsdFiles_ResetIsDsreSelected() As String
    Return "UPDATE VsdFiles SET IsDsreSelected = False"
  End Function

  Public Shared Function qryVsdFiles_SetIsDsreInReport() As String
    Return "UPDATE VsdFiles SET IsDsreInReport = True"
  End Function

  Public Shared Function qryVsdFiles_ResetIsDsreInReport() As String
    Return "UPDATE VsdFiles SET IsDsreInReport = False"
  End Function

  ''' <summary>
  ''' Copies each file's selection into the flag that qryVsdPartsForDsre reads, so a part reaches
  ''' the report when its file or its system is in the report.
  ''' </summary>
  Public Shared Function qryVsdFiles_SetIsDsreInReportToIsDsreSelected() As String
    Return "UPDATE VsdFiles SET IsDsreInReport = IsDsreSelected"
  End Function

  Public Shared Function qryVsdSystems_SetIsDsreInReport() As String
    Return "UPDATE VsdSystems SET IsDsreInReport = True"
  End Function

  Public Shared Function qryVsdSystems_ResetIsDsreInReport() As String
    Return "UPDATE VsdSystems SET IsDsreInReport = False"
  End Function

  Public Shared Function qryVsdSystems_SetIsDsreInReportToIsDsreSelected() As String
    Return "UPDATE VsdSystems SET IsDsreInReport = IsDsreSelected"
  End Function

  ''' <summary>Systems of the drawings found, with their file name, in Site Manager order.</summary>
  Public Shared Function qryVsdSystems_Extended() As String
    ' The inner join drops systems of files no longer found on disk. The order follows the Site
    ' Manager area order, then the file order from SynchVsdFileTable.
    Return "SELECT VsdSystems.*, VsdFiles.FileName FROM VsdSystems INNER JOIN VsdFiles ON VsdSystems.VsdFileID = VsdFiles.FileID " & _
      "WHERE VsdFiles.IsFileFound = True " & _
      "ORDER BY VsdSystems.AreaDisplayOrder, VsdFiles.DisplayOrder, VsdSystems.System, VsdSystems.SubSystem"
  End Function

  ''' <summary>Devices (parts with points) of the drawings found.</summary>
  Public Shared Function qryVsdDevices_GetDevicePartList() As String
    ' IsDevice is set by SavePart when a shape has a first point name cell. Parts of files not
    ' found on disk are left out.
    Return "SELECT VsdParts.VsdPartID, VsdParts.VsdSystemID, VsdParts.VsdFileID, VsdParts.BomTag, VsdParts.PartNumber " & _
      "FROM VsdParts INNER JOIN VsdFiles ON VsdParts.VsdFileID = VsdFiles.FileID " & _
      "WHERE VsdParts.IsDevice = True AND VsdFiles.IsFileFound = True " & _
      "ORDER BY VsdFiles.DisplayOrder, VsdParts.BomTag"
  End Function

  ''' <summary>Valve piping details of the selected files' parts, grouped by detail, with their systems.</summary>
  Public Shared Function qryValveLegend_Parts() As String
    ' The left join keeps details whose part has no system row. That happens, for example, with a
    ' valve schedule line whose tag matched no drawn part, where System is NULL. DISTINCT leaves
    ' one row per detail and system.
    Return "SELECT DISTINCT VsdParts.ValvePipingDetail, VsdSystems.System " & _
      "FROM (VsdParts INNER JOIN VsdFiles ON VsdParts.VsdFileID = VsdFiles.FileID) " & _
      "LEFT JOIN VsdSystems ON VsdParts.VsdSystemID = VsdSystems.VsdSystemID " & _
      "WHERE VsdFiles.IsFileFound = True AND VsdFiles.IsSelected = True AND VsdParts.ValvePipingDetail <> '' " & _
      "ORDER BY VsdParts.ValvePipingDetail, VsdSystems.System"
  End Function

  ''' <summary>
  ''' strCondition is appended to the WHERE clause as it stands, so it must be empty or start with "
  ''' AND".
  ''' </summary>
  Private Shared Function SelectedFilePages(ByVal strCondition As String) As String
    Return "SELECT VsdPages.*, VsdFiles.FileName FROM VsdPages INNER JOIN VsdFiles ON VsdPages.VsdFileID = VsdFiles.FileID " & _
      "WHERE VsdFiles.IsFileFound = True AND VsdFiles.IsSelected = True" & strCondition & " " & _
      "ORDER BY VsdFiles.DisplayOrder, VsdPages.PageIndex"
  End Function

  Public Shared Function qryPageWizard_Pages() As String
    Return SelectedFilePages("")
  End Function

  Public Shared Function qryRevisionNotes_Pages() As String
    ' ScanPage stores -1 for a page without a title block, so this keeps only pages with one.
    Return SelectedFilePages(" AND VsdPages.TBShapeID > 0")
  End Function

  Public Shared Function qryTableOfContents_Pages() As String
    ' A page without a title block gets "" as its number from ScanPage, so it is left out here.
    Return SelectedFilePages(" AND VsdPages.PageNumber <> ''")
  End Function

  ''' <summary>Every page of the drawings found; the file names come from VsdFiles (FromForeignKeys).</summary>
  Public Shared Function qryPrintManager_Pages() As String
    Return "SELECT VsdPages.* FROM VsdPages INNER JOIN VsdFiles ON VsdPages.VsdFileID = VsdFiles.FileID " & _
      "WHERE VsdFiles.IsFileFound = True ORDER BY VsdFiles.DisplayOrder, VsdPages.PageIndex"
  End Function

#End Region

#Region " The drawing scan "

  ''' <summary>
  ''' Brings VsdFiles up to date with the drawings and schedules in the project's search folders
  ''' and scans every drawing and valve schedule changed since its last scan (all of them with blnForce). With a
  ''' calling form a status dialog shows the progress and can cancel (blnAborted).
  ''' </summary>
  Public Function ScanVsdFiles(ByVal tblFolderTypeTable As DsFolderTypeTable, ByVal blnForce As Boolean, ByRef blnAborted As Boolean, ByVal frmParent As Form) As String
    Dim strError As String
    blnAborted = False
    ' A Nothing argument keeps the folder type table given at construction.
    If tblFolderTypeTable IsNot Nothing Then mtblFolderTypeTable = tblFolderTypeTable
    ' A fresh list for each scan. SynchVsdFileTable fills it, and ScanFilesCallback reads it.
    mlistFilesToScan = New List(Of String())
    ' Marks files found or gone, adds new ones and lists those needing a scan, all in one
    ' transaction.
    strError = SynchVsdFileTable(blnForce, mlistFilesToScan)
    ' Nothing changed and no error means there is nothing to scan, and no Visio instance is
    ' started.
    If strError <> "" OrElse mlistFilesToScan.Count = 0 Then Return Released(strError)
    ' Drawings before valve schedules: a schedule line takes its system from the drawn part.
    mlistFilesToScan = mlistFilesToScan.OrderBy(Function(astrFile) Path.GetExtension(astrFile(1)).ToLower).ToList
    ' Without a form the files are scanned directly on this thread, with no progress and no
    ' cancel.
    If frmParent Is Nothing Then Return Released(ScanFilesCallback(Nothing))

    Dim frmStatus As New frmVisioFileStatus
    frmStatus.Text = "Scanning Project Drawings"
    ' The modal dialog runs the callback and closes when it returns, leaving its result in
    ' ErrorMessage.
    frmStatus.ActionCallback = AddressOf ScanFilesCallback
    frmStatus.ShowDialog(frmParent)
    ' Files scanned before a cancel stay committed, because each file commits its own transaction.
    blnAborted = frmStatus.Canceled
    strError = frmStatus.ErrorMessage
    frmStatus.Dispose()
    ' The dialog's ErrorMessage may be Nothing, which is returned as "".
    Return Released(If(strError, String.Empty))
  End Function

  Private Function ScanFilesCallback(ByVal frmStatus As frmVisioFileStatus) As String
    Dim strError As String = String.Empty
    ' One hidden Visio instance serves the whole batch and is quit at the end, including after an
    ' error that stops the loop.
    Dim visApp As New Visio.Application
    visApp.Visible = False
    If frmStatus IsNot Nothing Then frmStatus.pbStatus.Maximum = mlistFilesToScan.Count
    For Each astrFile As String() In mlistFilesToScan
      If frmStatus IsNot Nothing Then
        ' Checked before each file, so a cancel takes effect between files, never in the middle of
        ' one.
        If frmStatus.Canceled Then Exit For
        frmStatus.pbStatus.Value += 1
        frmStatus.txtFolderName.Text = DsProject.RemoveFolderCodesFromPath(SwFile.FileSpecPath(astrFile(1), False))
        frmStatus.txtFileName.Text = SwFile.FileSpecFileName(astrFile(1))
        ' Lets the dialog repaint and handle its Cancel button during a long scan.
        Application.DoEvents()
      End If
      ' A .xls file is only on the list when SynchVsdFileTable found its schedule class property,
      ' so this branch sees only valve schedules.
      If astrFile(1).EndsWith(".xls", StringComparison.OrdinalIgnoreCase) Then
        strError = ScanValveSchedule(astrFile(1), CInt(astrFile(0)))
        ' The first error ends the batch. Files scanned before it remain in the database.
        If strError <> "" Then Exit For Else Continue For
      End If
      Dim visDoc As Visio.Document
      Try
        ' Relative names are mapped back onto the project root before opening.
        visDoc = visApp.Documents.OpenEx(mobjSnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(astrFile(1)), 2S)
      Catch ex As Exception
        strError = "Unable to open '" & astrFile(1) & "': " & ex.Message
        Exit For
      End Try
      ' The file ID comes from the list, so ScanDocument does no lookup. blnOnlyIfModified is
      ' False because SynchVsdFileTable has already decided which files to scan.
      strError = ScanDocument(visDoc, False, frmStatus, astrFile(1), CInt(astrFile(0)), False)
      ' The drawing is closed whether or not its scan succeeded, before the loop may stop.
      visDoc.Close()
      If strError <> "" Then Exit For
    Next
    visApp.Quit()
    Return strError
  End Function

  ''' <summary>
  ''' Marks the files of the search folders found (in name order) and the others not found, adds
  ''' new ones, and lists {FileID, FileName} of the drawings and valve schedules to scan.
  ''' </summary>
  Private Function SynchVsdFileTable(ByVal blnForce As Boolean, ByVal listToScan As List(Of String())) As String
    Dim strError As String = EnsureDatabaseIsCurrent(DatabaseVersion)
    If strError <> "" Then Return strError
    Dim listFound As New List(Of String)
    ' Collects the full paths of every drawing and schedule under the project root. The search
    ' recurses into every subfolder.
    FindProjectFiles(mobjSnapshotTreeRoot.PhysicalPath, listFound)
    ' Sorting gives DisplayOrder the name order. For found files a.vsd, b.xls and c.vsd the orders
    ' become 1, 2 and 3. A skipped exception file still uses up its index, so if b is one, c gets
    ' 3.
    listFound.Sort(StringComparer.OrdinalIgnoreCase)
    ' The current rows are read before the transaction so each found file can be matched to its
    ' row.
    Dim dt As DataTable = ExecuteDataTable("SELECT FileID, FileName, TSFileModified, TSLastScanned FROM VsdFiles", strError)
    If dt Is Nothing Then Return strError
    Try
      ExecuteOrThrow("BEGIN")
      ' Every file starts as not found, and only those found below are set back to 1. Files gone
      ' from disk keep their rows and scan data with IsFileFound 0.
      ExecuteOrThrow("UPDATE VsdFiles SET IsFileFound = 0")
      For intIndex As Integer = 0 To listFound.Count - 1
        Dim strRelative As String = mobjSnapshotTreeRoot.MapPhysicalFilePathToRelativeFilePath(listFound(intIndex))
        ' Scan exceptions are never inserted or listed, and they stay marked not found.
        If IsScanException(strRelative) Then Continue For
        ' Formatted the same way as TSFileModified so the two can be compared as text.
        Dim strModified As String = FormatDate(File.GetLastWriteTime(listFound(intIndex)))
        Dim drFile As DataRow = Nothing
        For Each dr As DataRow In dt.Rows
          ' Case-insensitive match on the relative name. The first matching row wins.
          If String.Compare(CStr(dr("FileName")), strRelative, True) = 0 Then drFile = dr : Exit For
        Next
        Dim intFileID As Integer
        If drFile Is Nothing Then
          ExecuteOrThrow("INSERT INTO VsdFiles (FileName, DisplayOrder, IsFileFound) VALUES (?, ?, 1)", strRelative, intIndex + 1)
          intFileID = LastInsertID()
        Else
          intFileID = CInt(drFile("FileID"))
          ' Rewrites FileName so the stored spelling follows the current case on disk.
          ExecuteOrThrow("UPDATE VsdFiles SET FileName = ?, DisplayOrder = ?, IsFileFound = 1 WHERE FileID = ?", strRelative, intIndex + 1, intFileID)
        End If
        ' A file counts as scanned only if it has a row, was scanned at least once, and its stored
        ' write time equals its current one. A new file or a changed one is therefore listed.
        Dim blnScanned As Boolean = drFile IsNot Nothing AndAlso Not IsDBNull(drFile("TSLastScanned")) AndAlso _
          FormatDate(DateValue(drFile, "TSFileModified")) = strModified
        ' Every .vsd file qualifies. Any other file qualifies only when its custom property names
        ' the valve schedule class. Because of short-circuiting, that property is read only for a
        ' file that is due and is not a drawing. blnForce overrides the timestamps but not the
        ' type check.
        If (blnForce OrElse Not blnScanned) AndAlso (strRelative.EndsWith(".vsd", StringComparison.OrdinalIgnoreCase) OrElse _
            SwOleFileProperties.GetCustomPropertyValueString(listFound(intIndex), "DsScheduleClassName") = DsSchedule.ValveScheduleClassName) Then
          listToScan.Add(New String() {intFileID.ToString, strRelative})
        End If
      Next
      ExecuteOrThrow("COMMIT")
    Catch ex As Exception
      ' Also undoes the IsFileFound reset, so the file list stays as it was before this call.
      ExecuteNonQuery("ROLLBACK")
      Return "Unable to update the list of project files: " & ex.Message
    End Try
    Return String.Empty
  End Function

  Private Function IsScanException(ByVal strRelative As String) As Boolean
    For Each strException As String In mlistScanExceptionFileNames
      ' Exact match on the whole relative name, ignoring case.
      If String.Compare(strException, strRelative, True) = 0 Then Return True
    Next
    Return False
  End Function

  ''' <summary>Drawings (.vsd) and schedules (.xls) in folders whose type is a search folder.</summary>
  Private Sub FindProjectFiles(ByVal strFolder As String, ByVal listFound As List(Of String))
    For Each strSubFolder As String In Directory.GetDirectories(strFolder)
      ' The first two characters of a folder name are its type code, e.g. "05" for a folder named
      ' "05 Drawings". A one-character name gives a one-character code and is skipped.
      Dim strCode As String = Left(Path.GetFileName(strSubFolder), 2)
      If strCode.Length = 2 AndAlso IsNumeric(strCode) AndAlso _
          (mtblFolderTypeTable Is Nothing OrElse mtblFolderTypeTable.GetIsSearchDirectory(strCode)) Then
        ' Only the folder's own files are taken here. Its subfolders are handled by the recursion
        ' below.
        For Each strFile As String In Directory.GetFiles(strSubFolder)
          Dim strExt As String = Path.GetExtension(strFile).ToLower
          ' The extension is lowercased first, so ".VSD" and ".XLS" also match.
          If strExt = ".vsd" OrElse strExt = ".xls" Then listFound.Add(strFile)
        Next
      End If
      ' Recurses into every subfolder whether or not its code matched. A search folder nested
      ' under any other folder is still found. Files directly in the root folder are never taken.
      FindProjectFiles(strSubFolder, listFound)
    Next
  End Sub

  ''' <summary>
  ''' Writes one open drawing into the project database: its pages with their title blocks, its
  ''' part shapes (with points and parts-database fields) and its systems. A part's system is its
  ''' Prop.System, else its page's system; a drawing without any gets its file name as an implied
  ''' system. Site Manager's settings of systems still there are kept. blnSetPagesScanned also
  ''' stamps TSPagesLastScanned; blnOnlyIfModified skips a drawing unchanged since its last scan.
  ''' </summary>
  Public Function ScanVsdFile(ByVal visDoc As Visio.Document, Optional ByVal blnSetPagesScanned As Boolean = False, _
      Optional ByVal frmStatus As frmVisioFileStatus = Nothing, Optional ByVal strRelativeFileName As String = Nothing, _
      Optional ByVal intFileID As Integer = -1, Optional ByVal blnOnlyIfModified As Boolean = False) As String
    ' Public entry for a drawing the caller already has open. Released closes the own connection
    ' afterwards unless DbOpen holds it.
    Return Released(ScanDocument(visDoc, blnSetPagesScanned, frmStatus, strRelativeFileName, intFileID, blnOnlyIfModified))
  End Function

  Private Function ScanDocument(ByVal visDoc As Visio.Document, ByVal blnSetPagesScanned As Boolean, ByVal frmStatus As frmVisioFileStatus, _
      ByVal strRelativeFileName As String, ByVal intFileID As Integer, ByVal blnOnlyIfModified As Boolean) As String
    Dim strError As String = EnsureDatabaseIsCurrent(DatabaseVersion)
    If strError <> "" Then Return strError
    ' Without a name from the caller, the name is derived from the drawing's path.
    If strRelativeFileName Is Nothing Then strRelativeFileName = mobjSnapshotTreeRoot.MapPhysicalFilePathToRelativeFilePath(visDoc.FullName)
    ' An empty relative name means the drawing lies outside the project folder, so it can't get a
    ' VsdFiles row.
    If strRelativeFileName = "" Then Return "'" & visDoc.FullName & "' is not in the project folder " & mobjSnapshotTreeRoot.PhysicalPath
    ' The write time of the file on disk, so unsaved changes in the open drawing don't count as a
    ' modification.
    Dim strModified As String = FormatDate(File.GetLastWriteTime(visDoc.FullName))

    Try
      If intFileID <= 0 Then
        Dim dtFile As DataTable = ExecuteDataTable("SELECT FileID, TSFileModified FROM VsdFiles WHERE FileName = ?", strError, strRelativeFileName)
        If dtFile Is Nothing Then Return strError
        If dtFile.Rows.Count > 0 Then
          intFileID = CInt(dtFile.Rows(0)("FileID"))
          ' With blnOnlyIfModified, an unchanged drawing returns before any write and before any
          ' refresh from the parts database.
          If blnOnlyIfModified AndAlso FormatDate(DateValue(dtFile.Rows(0), "TSFileModified")) = strModified Then Return String.Empty
        Else
          ' A drawing not yet in the table is added at the end of the display order. IFNULL gives
          ' 1 for an empty table. The insert runs before the BEGIN below, so it commits by itself.
          ExecuteOrThrow("INSERT INTO VsdFiles (FileName, DisplayOrder, IsFileFound) VALUES (?, (SELECT IFNULL(MAX(DisplayOrder), 0) + 1 FROM VsdFiles), 1)", strRelativeFileName)
          intFileID = LastInsertID()
        End If
      End If

      ' All of this file's rows are rewritten in one transaction, so a failure leaves its previous
      ' scan data in place.
      ExecuteOrThrow("BEGIN")
      ' Points hang off parts, so they go first. Once the file's parts were deleted, this subquery
      ' could no longer find their points.
      ExecuteOrThrow("DELETE FROM VsdPoints WHERE VsdPartID IN (SELECT VsdPartID FROM VsdParts WHERE VsdFileID = ?)", intFileID)
      ExecuteOrThrow("DELETE FROM VsdParts WHERE VsdFileID = ?", intFileID)
      ExecuteOrThrow("DELETE FROM VsdPages WHERE VsdFileID = ?", intFileID)

      ' Keys are "System" & Tab & "SubSystem". Each value says whether the system is implied
      ' rather than named in the drawing. Names are compared ignoring case, like the NOCASE
      ' columns.
      Dim dictSystems As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
      Dim listParts As New List(Of Object())
      Dim intPageIndex As Integer = 0
      For Each visPage As Visio.Page In visDoc.Pages
        intPageIndex += 1
        If frmStatus IsNot Nothing Then frmStatus.txtPageNumber.Text = visPage.Name : Application.DoEvents()
        ScanPage(visPage, intFileID, intPageIndex, dictSystems, listParts)
      Next
      ' Reached only when no page names a system and no page has a part. The file name prefix then
      ' becomes the drawing's single implied system.
      If dictSystems.Count = 0 Then dictSystems(SwFile.FileSpecFilePrefix(strRelativeFileName) & vbTab) = True

      ' Systems are saved before parts because each part row needs the ID of its system key.
      Dim dictSystemIDs As Dictionary(Of String, Integer) = SaveSystems(intFileID, dictSystems)
      For Each aobjPart As Object() In listParts
        SavePart(intFileID, aobjPart, dictSystemIDs)
      Next

      ' Stamps the same write-time text SynchVsdFileTable will compare against, so the next scan
      ' skips this file while it stays unchanged.
      ExecuteOrThrow("UPDATE VsdFiles SET IsFileFound = 1, TSFileModified = ?, TSLastScanned = ? WHERE FileID = ?", strModified, Now, intFileID)
      If blnSetPagesScanned Then ExecuteOrThrow("UPDATE VsdFiles SET TSPagesLastScanned = ? WHERE FileID = ?", Now, intFileID)
      ExecuteOrThrow("COMMIT")
    Catch ex As Exception
      ExecuteNonQuery("ROLLBACK")
      Return "Unable to scan '" & strRelativeFileName & "': " & ex.Message
    End Try
    ' Runs after the commit. It fills this file's part rows from the parts database, and a missing
    ' parts database is no error here.
    Return UpdatePartRows(intFileID, 0, -1, Nothing, False)
  End Function

  ''' <summary>
  ''' Writes the lines of a valve schedule workbook (Tag, Qty, Part Number below the heading row of
  ''' its first sheet) as the file's part rows, one per valve, with the piping detail the parts
  ''' database gives the valve's body and the system of the drawn part of that tag and part number.
  ''' </summary>
  Private Function ScanValveSchedule(ByVal strRelativeFileName As String, ByVal intFileID As Integer) As String
    Dim strError As String = String.Empty
    Dim strFile As String = mobjSnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(strRelativeFileName)
    ' Excel opens the workbook from the physical path. Failure returns Excel's error without
    ' touching the database.
    Dim wb As Excel.Workbook = SwExcel.Application.OpenWorkbook(strFile, True, strError)
    If wb Is Nothing Then Return strError
    ' Without a parts database every line's piping detail stays "".
    Dim cmdParts As SwDbCommand = If(File.Exists(mstrPartsDbFileName), New SwDbConnection(mstrPartsDbFileName).Open(strError), Nothing)
    Try
      Dim ws As Excel.Worksheet = wb.Worksheets(1)
      Dim intFirstColumn, intLastColumn, intFirstRow, intLastRow As Integer
      ' Only the last used row is needed. Row 1 is taken as the heading row.
      SwExcel.Worksheet.GetUsedArea(ws, intFirstColumn, intLastColumn, intFirstRow, intLastRow)
      ExecuteOrThrow("BEGIN")
      ' Replaces all of this file's part rows. A schedule has no pages or systems of its own.
      ExecuteOrThrow("DELETE FROM VsdParts WHERE VsdFileID = ?", intFileID)
      For intRow As Integer = 2 To intLastRow
        Dim strTag As String = ws.Cells(intRow, 1).Text
        ' Column 3 holds the part number. A row with an empty part number is skipped, whatever its
        ' tag and quantity.
        Dim strPartNumber As String = ws.Cells(intRow, 3).Text.Trim
        If strPartNumber = "" Then Continue For
        Dim strDetail As String = String.Empty
        If cmdParts IsNot Nothing Then
          ' Finds the detail either of a valve body with this number or of the body a valve
          ' assembly with this number uses. The first row found wins.
          Dim dt As DataTable = cmdParts.ExecuteDataTable("SELECT ValvePipingDetail FROM Parts_ValveBodies WHERE MfgPartNumber = ? " & _
            "OR MfgPartNumber IN (SELECT ValvePartBody FROM Parts_ValveAssemblies WHERE MfgPartNumber = ?)", "Bodies", strError, strPartNumber, strPartNumber)
          If dt Is Nothing Then Throw New ApplicationException(strError)
          If dt.Rows.Count > 0 Then strDetail = SwDataRow.GetStringValue(dt.Rows(0), "ValvePipingDetail", "", "")
        End If
        ' Column 2 is the quantity, with at least one row written. "3" gives three rows, "" or "0"
        ' gives one, and "2.6" gives CInt(2.6) = 3.
        For intValve As Integer = 1 To Math.Max(CInt(Val(ws.Cells(intRow, 2).Text)), 1)
          ' Takes the system of a drawn part (VsdPageID > 0) anywhere in the project with the same
          ' tag and part number. This is why drawings are scanned first. Schedule rows have no
          ' page, so they never match one another, and with no match the system is NULL.
          ExecuteOrThrow("INSERT INTO VsdParts (VsdFileID, VsdSystemID, BomTag, PartNumber, ValvePipingDetail) VALUES (?, " & _
            "(SELECT VsdSystemID FROM VsdParts WHERE BomTag = ? AND PartNumber = ? AND VsdPageID > 0 LIMIT 1), ?, ?, ?)", _
            intFileID, strTag, strPartNumber, strTag, strPartNumber, strDetail)
        Next
      Next
      ' Stamped with the workbook's write time so the next SynchVsdFileTable sees it as scanned.
      ExecuteOrThrow("UPDATE VsdFiles SET TSFileModified = ?, TSLastScanned = ? WHERE FileID = ?", FormatDate(File.GetLastWriteTime(strFile)), Now, intFileID)
      ExecuteOrThrow("COMMIT")
    Catch ex As Exception
      ExecuteNonQuery("ROLLBACK")
      strError = "Unable to scan '" & strRelativeFileName & "': " & ex.Message
    End Try
    ' Closed on both paths, after the commit or the rollback.
    If cmdParts IsNot Nothing Then cmdParts.CloseConnection()
    SwExcel.Application.Quit(wb)
    ' Parts rows are refreshed from the parts database only when the schedule was written.
    Return If(strError <> "", strError, UpdatePartRows(intFileID, 0, -1, Nothing, False))
  End Function

  ''' <summary>Adds the page row; collects the page's system and its part shapes.</summary>
  Private Function ScanPage(ByVal visPage As Visio.Page, ByVal intFileID As Integer, ByVal intPageIndex As Integer, _
      ByVal dictSystems As Dictionary(Of String, Boolean), ByVal listParts As List(Of Object())) As Integer
    ' A page without a title block still gets a row, with TBShapeID -1 and empty title fields.
    Dim dsTB As DsShape = DsVisioPage.FindTitleBlock(visPage, -1)
    Dim aobjValues As New List(Of Object)
    ' The first five values match the first five columns of the INSERT below.
    aobjValues.AddRange(New Object() {intFileID, visPage.ID, intPageIndex, visPage.Name, If(dsTB Is Nothing, -1, dsTB.Shape.ID)})
    ' This order must match the INSERT's columns from PageNumber on. After the five fixed values,
    ' PageNumber is at index 5 and PageSystem at index 6.
    For Each strCell As String In New String() {DsCellNames.TitleBlock.PageNumber, DsCellNames.TitleBlock.PageSystem, _
        DsCellNames.TitleBlock.PageCount, DsCellNames.TitleBlock.ProjectName, DsCellNames.TitleBlock.ProjectNumber, _
        DsCellNames.TitleBlock.Address1, DsCellNames.TitleBlock.Address2, DsCellNames.TitleBlock.Engineer, _
        DsCellNames.TitleBlock.Architect, DsCellNames.TitleBlock.Contractor, DsCellNames.TitleBlock.DesignedBy, _
        DsCellNames.TitleBlock.DesignedDate, DsCellNames.TitleBlock.CheckedBy, DsCellNames.TitleBlock.CheckedDate, _
        DsCellNames.TitleBlock.SoftwareBy, DsCellNames.TitleBlock.SoftwareDate}
      aobjValues.Add(If(dsTB Is Nothing, "", dsTB.GetCellStringValue(strCell)))
    Next
    ExecuteOrThrow("INSERT INTO VsdPages (VsdFileID, VisioPageID, PageIndex, PageName, TBShapeID, PageNumber, PageSystem, PageCount, " & _
      "ProjectName, ProjectNumber, Address1, Address2, Engineer, Architect, Contractor, DesignedBy, DesignedDate, CheckedBy, " & _
      "CheckedDate, SoftwareBy, SoftwareDate) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, " & _
      "?, ?, ?, ?, ?, ?, ?, ?)", aobjValues.ToArray)
    ' Read straight after the page INSERT so parts on this page can point to it.
    Dim intPageID As Integer = LastInsertID()
    Dim strPageSystem As String = CStr(aobjValues(6)).Trim
    ' A page system is named in the drawing, so it is stored as not implied. It overwrites an
    ' implied flag set earlier for the same key.
    If strPageSystem <> "" Then dictSystems(strPageSystem & vbTab) = False

    For Each visShape As Visio.Shape In visPage.Shapes
      Dim dsShape As New DsShape(visShape)
      ' Only part shapes are stored. Title blocks and other shapes are skipped.
      If Not dsShape.IsPart Then Continue For
      Dim strSystem As String = dsShape.GetCellStringValue(DsCellNames.Part.System).Trim
      Dim strSubSystem As String = dsShape.GetCellStringValue(DsCellNames.Part.SubSystem).Trim
      Dim blnImplied As Boolean = False
      ' Fallback chain. A part without Prop.System takes its page's system, for example "AHU-1"
      ' giving the key "AHU-1" & Tab & SubSystem. With no page system either, it takes the file
      ' name prefix and is marked implied.
      If strSystem = "" Then strSystem = strPageSystem
      If strSystem = "" Then strSystem = SwFile.FileSpecFilePrefix(visPage.Document.Name) : blnImplied = True
      ' Only added when absent, so a system already named explicitly is never turned implied by a
      ' later part.
      If Not dictSystems.ContainsKey(strSystem & vbTab) Then dictSystems(strSystem & vbTab) = blnImplied
      ' A sub-system key is set for every such part, so the implied flag of the last part with
      ' that key wins.
      If strSubSystem <> "" Then dictSystems(strSystem & vbTab & strSubSystem) = blnImplied
      ' The key always contains exactly one Tab, so SaveSystems can split it into system and
      ' sub-system.
      listParts.Add(New Object() {dsShape, intPageID, strSystem & vbTab & strSubSystem})
    Next
    Return intPageID
  End Function

  ''' <summary>Keeps the file's systems still drawn (with their Site Manager settings), adds new ones, drops the rest.</summary>
  Private Function SaveSystems(ByVal intFileID As Integer, ByVal dictSystems As Dictionary(Of String, Boolean)) As Dictionary(Of String, Integer)
    ' Only IsImpliedSystem is updated on kept rows. Their area, TypicalOf, display order and
    ' report flags survive a rescan.
    Dim strError As String = String.Empty
    Dim dictIDs As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Dim dt As DataTable = ExecuteDataTable("SELECT VsdSystemID, System, SubSystem FROM VsdSystems WHERE VsdFileID = ?", strError, intFileID)
    If dt Is Nothing Then Throw New ApplicationException(strError)
    For Each dr As DataRow In dt.Rows
      ' A NULL System or SubSystem reads as "", matching keys built with empty strings.
      Dim strKey As String = SwDataRow.GetStringValue(dr, "System", "", "") & vbTab & SwDataRow.GetStringValue(dr, "SubSystem", "", "")
      ' Keeps the first row for each key still drawn. A later duplicate row, and any system no
      ' longer drawn, is deleted.
      If dictSystems.ContainsKey(strKey) AndAlso Not dictIDs.ContainsKey(strKey) Then
        dictIDs(strKey) = CInt(dr("VsdSystemID"))
        ExecuteOrThrow("UPDATE VsdSystems SET IsImpliedSystem = ? WHERE VsdSystemID = ?", dictSystems(strKey), dictIDs(strKey))
      Else
        ExecuteOrThrow("DELETE FROM VsdSystems WHERE VsdSystemID = ?", dr("VsdSystemID"))
      End If
    Next
    For Each kvp As KeyValuePair(Of String, Boolean) In dictSystems
      If dictIDs.ContainsKey(kvp.Key) Then Continue For
      ' Every key has one Tab, so astrNames(1) exists, possibly as "".
      Dim astrNames() As String = kvp.Key.Split(ControlChars.Tab)
      ExecuteOrThrow("INSERT INTO VsdSystems (VsdFileID, System, SubSystem, TypicalOf, IsImpliedSystem) VALUES (?, ?, ?, 1, ?)", _
        intFileID, astrNames(0), astrNames(1), kvp.Value)
      ' New IDs join the kept ones, so the map covers every key that SavePart will look up.
      dictIDs(kvp.Key) = LastInsertID()
    Next
    Return dictIDs
  End Function

  ''' <summary>Adds one part row {shape, page ID, system key} and the device points its shape carries.</summary>
  Private Sub SavePart(ByVal intFileID As Integer, ByVal aobjPart As Object(), ByVal dictSystemIDs As Dictionary(Of String, Integer))
    Dim dsShape As DsShape = CType(aobjPart(0), DsShape)
    Dim strPoint As String = DsCellNames.Part.PointPrefix
    ' The system key is always present, because ScanPage added each part's key to the systems that
    ' SaveSystems returned IDs for. IsDevice is set when the shape has a first point name cell.
    ExecuteOrThrow("INSERT INTO VsdParts (VsdFileID, VsdPageID, VsdSystemID, ShapeID, BomTag, PartNumber, Description, Mfg, Vendor, " & _
      "ValvePipingDetail, ShowOnBom, IsDevice) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", _
      intFileID, aobjPart(1), dictSystemIDs(CStr(aobjPart(2))), dsShape.Shape.ID, _
      dsShape.GetCellStringValue(DsCellNames.Part.BomTag), dsShape.GetCellStringValue(DsCellNames.Part.PartNumber).Trim, _
      dsShape.GetCellStringValue(DsCellNames.Part.Description), dsShape.GetCellStringValue(DsCellNames.Part.Mfg), _
      dsShape.GetCellStringValue(DsCellNames.Part.Vendor), dsShape.GetCellStringValue(DsCellNames.Part.ValvePipingDetail), _
      dsShape.IsShownOnBom(), dsShape.CellExists(strPoint & "Name1"))
    ' Points need their part's ID, so this is read before any other INSERT.
    Dim intPartID As Integer = LastInsertID()
    Dim intIndex As Integer = 1
    ' Points are numbered from 1, and the first missing index ends the list. With Name1, Name2 and
    ' Name4, only two points are stored.
    While dsShape.CellExists(strPoint & "Name" & intIndex.ToString)
      Dim strIndex As String = intIndex.ToString
      ExecuteOrThrow("INSERT INTO VsdPoints (VsdPartID, PointIndex, IoType, PointName, PointSoftwareTag, PointType, PointPartNumber) " & _
        "VALUES (?, ?, ?, ?, ?, ?, ?)", intPartID, intIndex, _
        dsShape.GetCellStringValue(strPoint & "IoType" & strIndex), dsShape.GetCellStringValue(strPoint & "Name" & strIndex), _
        dsShape.GetCellStringValue(strPoint & "SoftwareTag" & strIndex), dsShape.GetCellIntegerValue(strPoint & "Type" & strIndex), _
        dsShape.GetCellStringValue(strPoint & "PartNumber" & strIndex))
      intIndex += 1
    End While
  End Sub

#End Region

#Region " File table, timestamps, renames "

  ''' <summary>Brings VsdFiles up to date with the project folder (no drawing is opened) and loads it.</summary>
  Public Function LoadAndSynchVsdFileTable(ByRef strError As String) As ProjectDbVsdFileTable
    ' The list of files to scan is discarded. Only IsFileFound, DisplayOrder and new rows change,
    ' and no drawing is opened.
    strError = SynchVsdFileTable(False, New List(Of String()))
    If strError <> "" Then Return Released(Nothing)
    ' The table loads itself from the database file, after the own connection's commit.
    Dim tbl As New ProjectDbVsdFileTable(mstrProjectDbFileName)
    strError = tbl.LoadFromDatabase("SELECT * FROM VsdFiles ORDER BY DisplayOrder", ProjectDbVsdFileTable.LoadFromDatabaseFlags.ClearTable)
    Return Released(tbl)
  End Function

  Public Function FindVsdFile(ByVal visDoc As Visio.Document, ByRef strError As String) As ProjectDbVsdFile
    strError = EnsureDatabaseIsCurrent(DatabaseVersion)
    If strError <> "" Then Return Released(Nothing)
    Dim strRelative As String = mobjSnapshotTreeRoot.MapPhysicalFilePathToRelativeFilePath(visDoc.FullName)
    Dim dt As DataTable = ExecuteDataTable("SELECT * FROM VsdFiles WHERE FileName = ?", strError, strRelative)
    If dt Is Nothing Then Return Released(Nothing)
    ' A drawing outside the project folder maps to "" and is reported the same way as one missing
    ' from the table.
    If strRelative = "" OrElse dt.Rows.Count = 0 Then
      strError = "'" & visDoc.FullName & "' is not in the project database"
      Return Released(Nothing)
    End If
    Return Released(New ProjectDbVsdFile(dt.Rows(0)))
  End Function

  Public Function UpdateVsdPageScanTimestamp(ByVal intFileID As Integer, ByVal dtTimestamp As Date) As String
    ' Written by the caller after it has handled the drawing's pages. It is separate from the
    ' scan's TSLastScanned.
    Return Released(ExecuteNonQuery("UPDATE VsdFiles SET TSPagesLastScanned = ? WHERE FileID = ?", dtTimestamp, intFileID))
  End Function

  ''' <summary>
  ''' Gives the system fields of the drawing (part shapes' Prop.System, title blocks' page system)
  ''' the drawing's systems in the project database as their list of choices.
  ''' </summary>
  Public Function UpdateSystemListToVsd(ByVal visDoc As Visio.Document, ByVal intFileID As Integer) As String
    Dim strError As String = String.Empty
    ' The systems come from the last scan of this file, so they follow the drawing as last written
    ' to the database.
    Dim dt As DataTable = ExecuteDataTable("SELECT DISTINCT System FROM VsdSystems WHERE VsdFileID = ? ORDER BY System", strError, intFileID)
    If dt Is Nothing Then Return Released(strError)
    Dim listSystems As New List(Of String)
    For Each dr As DataRow In dt.Rows
      listSystems.Add(CStr(dr("System")))
    Next
    ' The choices are joined with ";" and written as a quoted Visio string, with inner quotes
    ' doubled. Systems A and B"x give "A;B""x".
    Dim strFormat As String = """" & Replace(String.Join(";", listSystems.ToArray), """", """""") & """"
    Try
      ' The first shape that fails stops the update. Shapes updated before it keep their new
      ' lists.
      For Each visPage As Visio.Page In visDoc.Pages
        For Each visShape As Visio.Shape In visPage.Shapes
          Dim dsShape As New DsShape(visShape)
          For Each strCell As String In New String() {DsCellNames.Part.System, DsCellNames.TitleBlock.PageSystem}
            ' A custom property keeps its list of choices in its Format cell.
            If dsShape.CellExists(strCell & ".Format") Then visShape.Cells(strCell & ".Format").FormulaU = strFormat
          Next
        Next
      Next
    Catch ex As Exception
      Return Released("Unable to update the system list of '" & visDoc.Name & "': " & ex.Message)
    End Try
    Return Released(String.Empty)
  End Function

  Public Function RenameFileInVsdFileTable(ByVal strOldFullPath As String, ByVal strNewFullPath As String, ByVal strProjectRootPath As String) As String
    Dim objRoot As New ProjectDbSnapshotFolder(strProjectRootPath)
    ' Both paths are made relative to the given root. FileName is declared COLLATE NOCASE, so the
    ' match ignores case.
    Return Released(ExecuteNonQuery("UPDATE VsdFiles SET FileName = ? WHERE FileName = ?", _
      objRoot.MapPhysicalFilePathToRelativeFilePath(strNewFullPath), objRoot.MapPhysicalFilePathToRelativeFilePath(strOldFullPath)))
  End Function

  Public Function RenameFolderInVsdFileTable(ByVal strOldFullPath As String, ByVal strNewFullPath As String, ByVal strProjectRootPath As String) As String
    Dim objRoot As New ProjectDbSnapshotFolder(strProjectRootPath)
    ' The trailing "\" keeps "10 Dwgs" from matching "10 Dwgs2\a.vsd".
    Dim strOld As String = objRoot.MapPhysicalFilePathToRelativeFilePath(strOldFullPath) & "\"
    Dim strNew As String = objRoot.MapPhysicalFilePathToRelativeFilePath(strNewFullPath) & "\"
    Dim strError As String = String.Empty
    Dim dt As DataTable = ExecuteDataTable("SELECT FileID, FileName FROM VsdFiles", strError)
    If dt Is Nothing Then Return Released(strError)
    For Each dr As DataRow In dt.Rows
      Dim strFileName As String = CStr(dr("FileName"))
      If strFileName.StartsWith(strOld, StringComparison.OrdinalIgnoreCase) Then
        ' With old "10 Dwgs\Sub\" and new "20 Plans\Sub\", the file "10 Dwgs\Sub\x.vsd" becomes
        ' "20 Plans\Sub\x.vsd". Each row is updated on its own, so an error stops the loop but
        ' keeps the renames already made.
        strError = ExecuteNonQuery("UPDATE VsdFiles SET FileName = ? WHERE FileID = ?", strNew & strFileName.Substring(strOld.Length), dr("FileID"))
        If strError <> "" Then Return Released(strError)
      End If
    Next
    Return Released(String.Empty)
  End Function

#End Region

#Region " Parts database "

  ''' <summary>
  ''' Refreshes descriptions, list prices, manufacturer, vendor and PDF names of the project's part
  ''' rows from the parts database, skipping intSkip rows and taking intMaxCount (-1: all), with
  ''' the progress bar passed in.
  ''' </summary>
  Public Function UpdateVsdPartsFromPartsDatabase(ByVal intSkip As Integer, ByVal intMaxCount As Integer, ByVal pbStatus As ProgressBar) As String
    Dim strError As String = EnsureDatabaseIsCurrent(DatabaseVersion)
    ' blnRequired is True here, so a missing parts database is returned as an error.
    If strError = "" Then strError = UpdatePartRows(0, intSkip, intMaxCount, pbStatus, True)
    Return Released(strError)
  End Function

  Public Function UpdateInvensysVendorAndMfgName() As String
    ' LIKE in SQLite matches ASCII text in any case, while REPLACE swaps only the exact-case first
    ' value. The same holds for the Mfg update below, which runs only if this one succeeded.
    Dim strError As String = ExecuteNonQuery("UPDATE VsdParts SET Vendor = REPLACE(Vendor, ?, ?) WHERE Vendor LIKE '%' || ? || '%'", "Invensys", "TAC", "Invensys")
    If strError = "" Then strError = ExecuteNonQuery("UPDATE VsdParts SET Mfg = REPLACE(Mfg, ?, ?) WHERE Mfg LIKE '%' || ? || '%'", "Invensys", "TAC", "Invensys")
    Return Released(strError)
  End Function

  Private Function LoadPartsDatabase(ByRef strError As String) As Boolean
    ' Loaded once per object. A parts database changed later is not seen by this object.
    If mdictParts IsNot Nothing Then Return True
    If mstrPartsDbFileName = "" OrElse Not File.Exists(mstrPartsDbFileName) Then
      strError = "The parts database '" & mstrPartsDbFileName & "' does not exist"
      Return False
    End If
    ' The whole Parts table is read into memory, so updating many rows needs no query per part.
    Dim dt As DataTable = New SwDbConnection(mstrPartsDbFileName).ExecuteDataTable("SELECT * FROM Parts", "Parts", strError)
    If dt Is Nothing Then Return False
    mdictParts = New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)
    For Each dr As DataRow In dt.Rows
      ' A blank MfgPartNumber is stored under "", so a part row with an empty number can match it.
      mdictParts(SwDataRow.GetStringValue(dr, "MfgPartNumber", "", "")) = dr
    Next
    Return True
  End Function

  ''' <summary>
  ''' The part rows of one file (intFileID > 0) or of the whole project, from the parts database.
  ''' A missing parts database is an error only when blnRequired.
  ''' </summary>
  Private Function UpdatePartRows(ByVal intFileID As Integer, ByVal intSkip As Integer, ByVal intMaxCount As Integer, _
      ByVal pbStatus As ProgressBar, ByVal blnRequired As Boolean) As String
    Dim strError As String = String.Empty
    ' A missing parts database is silently skipped after scans, but reported when the caller asked
    ' for it.
    If Not LoadPartsDatabase(strError) Then Return If(blnRequired, strError, String.Empty)
    ' One query serves both modes. With intFileID 0 the condition "? = 0" is true for every row,
    ' and otherwise only that file's rows match.
    Dim dt As DataTable = ExecuteDataTable("SELECT VsdPartID, PartNumber, Mfg, Vendor FROM VsdParts WHERE ? = 0 OR VsdFileID = ? ORDER BY VsdPartID", strError, intFileID, intFileID)
    If dt Is Nothing Then Return strError
    ' With 10 rows, intSkip 4 and intMaxCount 3, intLast is Min(10, 7) - 1 = 6, so rows 4 to 6 are
    ' updated. With intMaxCount -1, intLast is 9.
    Dim intLast As Integer = If(intMaxCount < 0, dt.Rows.Count, Math.Min(dt.Rows.Count, intSkip + intMaxCount)) - 1
    ' The maximum is at least 1, so an empty range still leaves a valid progress bar.
    If pbStatus IsNot Nothing Then pbStatus.Minimum = 0 : pbStatus.Value = 0 : pbStatus.Maximum = Math.Max(intLast - intSkip + 1, 1)
    Try
      ExecuteOrThrow("BEGIN")
      For intRow As Integer = intSkip To intLast
        Dim drPart As DataRow = dt.Rows(intRow)
        Dim drDb As DataRow = Nothing
        ' TryGetValue leaves drDb Nothing when the part number is not in the parts database.
        mdictParts.TryGetValue(SwDataRow.GetStringValue(drPart, "PartNumber", "", ""), drDb)
        If drDb Is Nothing Then
          ' A part not in the parts database is only flagged. Its description, price and other
          ' fields keep their earlier values.
          ExecuteOrThrow("UPDATE VsdParts SET IsInPartsDatabase = 0 WHERE VsdPartID = ?", drPart("VsdPartID"))
        Else
          ' Overwrites the description, short description, list price, manufacturer, vendor and
          ' PDF fields with the parts database's values, and flags the part as found.
          ExecuteOrThrow("UPDATE VsdParts SET IsInPartsDatabase = 1, Description = ?, DescriptionShort = ?, ListPrice = ?, " & _
            "Mfg = ?, Vendor = ?, PDF = ?, PdfSubmittal = ?, PdfInstall = ?, PdfOther = ? WHERE VsdPartID = ?", _
            SwDataRow.GetStringValue(drDb, "Description", "", ""), SwDataRow.GetStringValue(drDb, "DescriptionShort", "", ""), _
            SwDataRow.GetDoubleValue(drDb, "MfgListPrice", 0, 0), _
            SwDataRow.GetStringValue(drDb, "MfgID", "", SwDataRow.GetStringValue(drPart, "Mfg", "", "")), _
            SwDataRow.GetStringValue(drDb, "VendorID", "", SwDataRow.GetStringValue(drPart, "Vendor", "", "")), _
            SwDataRow.GetStringValue(drDb, "PDF", "", ""), SwDataRow.GetStringValue(drDb, "PdfSubmittal", "", ""), _
            SwDataRow.GetStringValue(drDb, "PdfInstall", "", ""), SwDataRow.GetStringValue(drDb, "PdfOther", "", ""), drPart("VsdPartID"))
        End If
        ' Capped at the maximum. DoEvents lets the form repaint during a long refresh.
        If pbStatus IsNot Nothing Then pbStatus.Value = Math.Min(pbStatus.Value + 1, pbStatus.Maximum) : Application.DoEvents()
      Next
      ' The whole range is one transaction, so a failure rolls back every row of this call.
      ExecuteOrThrow("COMMIT")
    Catch ex As Exception
      ExecuteNonQuery("ROLLBACK")
      Return "Unable to update parts from the parts database: " & ex.Message
    End Try
    Return String.Empty
  End Function

#End Region

End Class

''' <summary>
''' The project folder as the scan sees it: maps between paths on disk and the project-relative
''' paths the project database keeps (folder names with their type codes, "\" separated).
''' </summary>
Public Class ProjectDbSnapshotFolder

  ''' <summary>
  ''' The root as given, without trailing separators. Relative names are appended to it.
  ''' </summary>
  Private mstrPhysicalPath As String
  ''' <summary>
  ''' The root with "/" turned into "\", used for prefix comparisons.
  ''' </summary>
  Private mstrComparePath As String

  Public Sub New(ByVal strPhysicalPath As String)
    ' Trailing "\" or "/" is removed so joining with "\" never doubles it. Nothing becomes "".
    mstrPhysicalPath = If(strPhysicalPath, "").TrimEnd("\"c, "/"c)
    mstrComparePath = Normalize(mstrPhysicalPath)
  End Sub

  Public ReadOnly Property PhysicalPath() As String
    Get
      Return mstrPhysicalPath
    End Get
  End Property

  Private Shared Function Normalize(ByVal strPath As String) As String
    ' Only separators are unified. Case is handled by the OrdinalIgnoreCase comparison in
    ' MapPhysicalFilePathToRelativeFilePath.
    Return strPath.Replace("/"c, "\"c)
  End Function

  Public Function MapRelativeFilePathToPhysicalFilePath(ByVal strRelativePath As String) As String
    ' An empty relative name maps to the root itself.
    If String.IsNullOrEmpty(strRelativePath) Then Return mstrPhysicalPath
    ' Root X:\Proj and relative "10 Dwgs/a.vsd" give "X:\Proj\10 Dwgs\a.vsd".
    Return mstrPhysicalPath & "\" & Normalize(strRelativePath).TrimStart("\"c)
  End Function

  ''' <summary>"" when strPhysicalPath is not inside the project folder.</summary>
  Public Function MapPhysicalFilePathToRelativeFilePath(ByVal strPhysicalPath As String) As String
    Dim strPath As String = Normalize(If(strPhysicalPath, ""))
    ' The separator after the root is required, so "X:\Proj2\a.vsd" is not taken as inside
    ' "X:\Proj". The root itself, having no separator after it, also maps to "".
    If strPath.StartsWith(mstrComparePath & "\", StringComparison.OrdinalIgnoreCase) Then
      Return strPath.Substring(mstrComparePath.Length + 1)
    End If
    Return String.Empty
  End Function

End Class
