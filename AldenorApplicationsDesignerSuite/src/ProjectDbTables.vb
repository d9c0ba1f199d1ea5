Imports Aldenor.Data
Imports Aldenor.IO

''' <summary>
''' Rows of one project-database query held as records. LoadFromDatabase adds the rows a query
''' returns (after clearing the records first with ClearTable); FromForeignKeys fills each record's
''' file name from VsdFiles when the query does not return it.
''' </summary>
Public MustInherit Class ProjectDbTableBase(Of T)

  ''' <summary>
  ''' Bit flags to be combined with Or. LoadFromDatabase tests each bit with And, so None adds the
  ''' rows to whatever records are already held.
  ''' </summary>
  <Flags()> Public Enum LoadFromDatabaseFlags
    None = 0
    ClearTable = 1
    FromForeignKeys = 2
  End Enum

  ''' <summary>
  ''' Each constructor sets only one of these two fields. Connection opens a connection from the
  ''' file name only when no connection was given.
  ''' </summary>
  Private mstrDbFileName As String
  Private mconnDb As SwDbConnection
  ''' <summary>
  ''' Only LoadFromDatabase fills this list. The derived tables read it to build their copies and
  ''' lookups.
  ''' </summary>
  Protected mlistRecords As New List(Of T)

  Protected Sub New(ByVal strDbFileName As String)
    mstrDbFileName = strDbFileName
  End Sub

  Protected Sub New(ByVal connDb As SwDbConnection)
    mconnDb = connDb
  End Sub

  ''' <summary>
  ''' Called once for each returned row, after any FileName column has been added. The record can
  ''' therefore read FileName as if the query had returned it.
  ''' </summary>
  Protected MustOverride Function CreateRecord(ByVal dr As DataRow) As T

  ''' <summary>
  ''' Creates the connection on first use and reuses it on later calls. Every query made through one
  ''' table object goes through the same SwDbConnection.
  ''' </summary>
  Protected Function Connection() As SwDbConnection
    If mconnDb Is Nothing Then mconnDb = New SwDbConnection(mstrDbFileName)
    Return mconnDb
  End Function

  ''' <summary>
  ''' Returns an empty string on success and the error text otherwise, so callers compare the result
  ''' with empty.
  ''' </summary>
  Public Function LoadFromDatabase(ByVal strSql As String, ByVal intFlags As LoadFromDatabaseFlags) As String
    Dim strError As String = String.Empty
    Dim dt As DataTable = Connection().ExecuteDataTable(strSql, "Records", strError)
    ' A missing table with no error text still counts as a failure. The message names the SQL so
    ' the caller can tell which query came back empty.
    If dt Is Nothing Then
      If strError = "" Then strError = "No rows returned by " & strSql
      Return strError
    End If
    ' Clearing waits until the main query has returned a table, so a failed main query leaves the
    ' earlier records in place.
    If (intFlags And LoadFromDatabaseFlags.ClearTable) <> 0 Then mlistRecords.Clear()
    Dim dtFiles As DataTable = Nothing
    ' The lookup runs only when it is asked for and the query lacks FileName. A query that already
    ' joins VsdFiles keeps its own column.
    If (intFlags And LoadFromDatabaseFlags.FromForeignKeys) <> 0 AndAlso Not dt.Columns.Contains("FileName") Then
      dtFiles = Connection().ExecuteDataTable("SELECT FileID, FileName FROM VsdFiles", "Files", strError)
      If dtFiles Is Nothing Then Return strError
      ' The column is added before any record is built, so CreateRecord finds FileName on every
      ' row. Rows whose VsdFileID matches no file keep a null there.
      dt.Columns.Add("FileName", GetType(String))
      For Each dr As DataRow In dt.Rows
        ' Each row scans every file, so the cost is rows times files: 200 pages and 30 files give
        ' 6000 comparisons. If two files shared a FileID, the later one's name would stand.
        For Each drFile As DataRow In dtFiles.Rows
          If SwDataRow.GetIntegerValue(drFile, "FileID", 0, 0) = SwDataRow.GetIntegerValue(dr, "VsdFileID", 0, 0) Then dr("FileName") = drFile("FileName")
        Next
      Next
    End If
    ' Records are appended in the row order of the query. That is the load order the GetCollection
    ' methods return when unsorted.
    For Each dr As DataRow In dt.Rows
      mlistRecords.Add(CreateRecord(dr))
    Next
    Return String.Empty
  End Function

  ''' <summary>
  ''' Counts every record held, across all loads since the last clear.
  ''' </summary>
  Public ReadOnly Property Count() As Integer
    Get
      Return mlistRecords.Count
    End Get
  End Property

End Class

''' <summary>
''' Name/value settings the program keeps per project (current folder, TOC drawing, PDF report
''' output, ...), in the ProjectParameters table of the project database. The index lets one
''' name hold several values; callers use 0.
''' </summary>
Public Class ProjectDbParameterTable

  ''' <summary>
  ''' Each get or set opens the project database through this object and closes it again.
  ''' </summary>
  Private mobjProjectDb As ProjectDb

  Public Sub New(ByVal objGlobals As DsGlobals)
    mobjProjectDb = New ProjectDb(objGlobals)
  End Sub

  ''' <summary>
  ''' Any failure gives an empty string: the database not opening, the query failing, or no matching
  ''' row. An empty result therefore can't be told apart from a stored empty value.
  ''' </summary>
  Public Function GetParameterValue(ByVal strName As String, ByVal intIndex As Integer) As String
    Dim blnWasOpen As Boolean
    Dim strError As String = String.Empty
    Dim strValue As String = String.Empty
    ' DbOpen fills blnWasOpen, which is handed back to DbClose at the end of the method.
    Dim swCmd As SwDbCommand = mobjProjectDb.DbOpen(blnWasOpen, strError)
    If swCmd Is Nothing Then Return String.Empty
    Dim dt As DataTable = mobjProjectDb.ExecuteDataTable("SELECT ParameterValue FROM ProjectParameters WHERE ParameterName = ? AND ParameterIndex = ?", strError, strName, intIndex)
    ' Only the first row is read. The name and index together select it.
    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then strValue = SwDataRow.GetStringValue(dt.Rows(0), "ParameterValue", "", "")
    mobjProjectDb.DbClose(blnWasOpen)
    Return strValue
  End Function

  ''' <summary>
  ''' Works as a delete followed by an insert, so after a successful call the name and index have a
  ''' single row whether or not one existed before. Returns empty on success, otherwise the error
  ''' text.
  ''' </summary>
  Public Function SetParameterValue(ByVal strName As String, ByVal strValue As String, ByVal intIndex As Integer) As String
    Dim blnWasOpen As Boolean
    Dim strError As String = String.Empty
    Dim swCmd As SwDbCommand = mobjProjectDb.DbOpen(blnWasOpen, strError)
    If swCmd Is Nothing Then Return strError
    strError = mobjProjectDb.ExecuteNonQuery("DELETE FROM ProjectParameters WHERE ParameterName = ? AND ParameterIndex = ?", strName, intIndex)
    ' The insert is skipped when the delete fails, so the earlier row, if any, is left as it was.
    If strError = "" Then
      strError = mobjProjectDb.ExecuteNonQuery("INSERT INTO ProjectParameters (ParameterName, ParameterIndex, ParameterValue) VALUES (?, ?, ?)", strName, intIndex, strValue)
    End If
    ' Closing runs on both the success and the error path, because the error is returned only
    ' after it.
    mobjProjectDb.DbClose(blnWasOpen)
    Return strError
  End Function

End Class

''' <summary>
''' A drawing or schedule file of the project (VsdFiles). FileName is relative to the project
''' folder, e.g. "01Plans\AHU-1.vsd".
''' </summary>
Public Class ProjectDbVsdFileGeneratedBase
  Public Property FileID As Integer
  Public Property FileName As String = String.Empty
  Public Property DisplayOrder As Integer
  Public Property IsFileFound As Boolean
  Public Property IsSelected As Boolean
  Public Property IsDsreSelected As Boolean
  Public Property IsDsreInReport As Boolean
  Public Property TSFileModified As Date
  Public Property TSLastScanned As Date
  Public Property TSPagesLastScanned As Date

  Protected Sub LoadFromDataRow(ByVal dr As DataRow)
    ' Each field is read by column name, so a record can be built from any query whose columns use
    ' these names. 0 and the empty string are the values passed as fallbacks.
    FileID = SwDataRow.GetIntegerValue(dr, "FileID", 0, 0)
    FileName = SwDataRow.GetStringValue(dr, "FileName", "", "")
    DisplayOrder = SwDataRow.GetIntegerValue(dr, "DisplayOrder", 0, 0)
    IsFileFound = SwDataRow.GetBooleanValue(dr, "IsFileFound")
    IsSelected = SwDataRow.GetBooleanValue(dr, "IsSelected")
    IsDsreSelected = SwDataRow.GetBooleanValue(dr, "IsDsreSelected")
    IsDsreInReport = SwDataRow.GetBooleanValue(dr, "IsDsreInReport")
    TSFileModified = ProjectDb.DateValue(dr, "TSFileModified")
    TSLastScanned = ProjectDb.DateValue(dr, "TSLastScanned")
    TSPagesLastScanned = ProjectDb.DateValue(dr, "TSPagesLastScanned")
  End Sub
End Class

Public Class ProjectDbVsdFile
  Inherits ProjectDbVsdFileGeneratedBase

  ''' <summary>
  ''' Builds an empty record, with FileName empty and the numbers zero.
  ''' </summary>
  Public Sub New()
  End Sub

  Public Sub New(ByVal dr As DataRow)
    LoadFromDataRow(dr)
  End Sub

  ''' <summary>
  ''' FileName is stored relative to the project folder, and objRoot maps it to the path on disk.
  ''' The same record therefore serves wherever the project folder sits.
  ''' </summary>
  Public Function FileAbsolutePath(ByVal objRoot As ProjectDbSnapshotFolder) As String
    Return objRoot.MapRelativeFilePathToPhysicalFilePath(FileName)
  End Function
End Class

Public Class ProjectDbVsdFileTableGeneratedBase
  Inherits ProjectDbTableBase(Of ProjectDbVsdFile)

  Public Sub New(ByVal strDbFileName As String)
    MyBase.New(strDbFileName)
  End Sub

  ''' <summary>
  ''' Each row becomes a ProjectDbVsdFile through its DataRow constructor.
  ''' </summary>
  Protected Overrides Function CreateRecord(ByVal dr As DataRow) As ProjectDbVsdFile
    Return New ProjectDbVsdFile(dr)
  End Function
End Class

Public Class ProjectDbVsdFileTable
  Inherits ProjectDbVsdFileTableGeneratedBase

  Public Sub New(ByVal strDbFileName As String)
    MyBase.New(strDbFileName)
  End Sub

  ''' <summary>
  ''' The records in load order, or by file name when blnSortByFileName is set.
  ''' </summary>
  Public Function GetCollection(ByVal blnSortByFileName As Boolean) As List(Of ProjectDbVsdFile)
    ' Sorting this copy never reorders the table's own list, though both lists hold the same
    ' record objects.
    Dim listFiles As New List(Of ProjectDbVsdFile)(mlistRecords)
    ' The comparison ignores case, so "ahu-1.vsd" and "AHU-1.vsd" count as equal. List.Sort is not
    ' stable, so records with equal names may come out in either order.
    If blnSortByFileName Then listFiles.Sort(Function(a, b) String.Compare(a.FileName, b.FileName, True))
    Return listFiles
  End Function

  ''' <summary>
  ''' The record of the file at strFileFullPath on disk; Nothing, and no message, for a file that is
  ''' not one of the project's (outside its folder or without a record).
  ''' </summary>
  Public Function FindByFileNameFullPath(ByVal objRoot As ProjectDbSnapshotFolder, ByVal strFileFullPath As String, ByRef strError As String) As ProjectDbVsdFile
    ' strError is cleared here and never set afterwards. A file that isn't found shows only as
    ' Nothing.
    strError = String.Empty
    ' The full path is turned into the relative form stored in FileName and then matched without
    ' regard to case. The first matching record is returned.
    Dim strRelative As String = objRoot.MapPhysicalFilePathToRelativeFilePath(strFileFullPath)
    For Each pdbFile As ProjectDbVsdFile In mlistRecords
      ' An empty relative path matches nothing, not even a record whose FileName is empty.
      If strRelative <> "" AndAlso String.Compare(pdbFile.FileName, strRelative, True) = 0 Then Return pdbFile
    Next
    Return Nothing
  End Function
End Class

''' <summary>
''' A drawing page with the fields of its title block (VsdPages joined to its file's name).
''' </summary>
Public Class ProjectDbVsdPageGeneratedBase
  Public Property VsdPageID As Integer
  Public Property VsdFileID As Integer
  Public Property VisioPageID As Integer
  Public Property FileName As String = String.Empty
  Public Property PageName As String = String.Empty
  Public Property PageNumber As String = String.Empty
  Public Property PageSystem As String = String.Empty
  Public Property PageCount As String = String.Empty
  Public Property TBShapeID As Integer
  Public Property ProjectName As String = String.Empty
  Public Property ProjectNumber As String = String.Empty
  Public Property Address1 As String = String.Empty
  Public Property Address2 As String = String.Empty
  Public Property Engineer As String = String.Empty
  Public Property Architect As String = String.Empty
  Public Property Contractor As String = String.Empty
  Public Property DesignedBy As String = String.Empty
  Public Property DesignedDate As String = String.Empty
  Public Property CheckedBy As String = String.Empty
  Public Property CheckedDate As String = String.Empty
  Public Property SoftwareBy As String = String.Empty
  Public Property SoftwareDate As String = String.Empty

  Protected Sub LoadFromDataRow(ByVal dr As DataRow)
    ' FileName comes from the query's join, or from VsdFiles by VsdFileID when the FromForeignKeys
    ' flag is used.
    VsdPageID = SwDataRow.GetIntegerValue(dr, "VsdPageID", 0, 0)
    VsdFileID = SwDataRow.GetIntegerValue(dr, "VsdFileID", 0, 0)
    VisioPageID = SwDataRow.GetIntegerValue(dr, "VisioPageID", 0, 0)
    ' TBShapeID gets -1 as its fallback, unlike the other IDs here, which get 0.
    TBShapeID = SwDataRow.GetIntegerValue(dr, "TBShapeID", -1, -1)
    FileName = SwDataRow.GetStringValue(dr, "FileName", "", "")
    PageName = SwDataRow.GetStringValue(dr, "PageName", "", "")
    PageNumber = SwDataRow.GetStringValue(dr, "PageNumber", "", "")
    PageSystem = SwDataRow.GetStringValue(dr, "PageSystem", "", "")
    PageCount = SwDataRow.GetStringValue(dr, "PageCount", "", "")
    ProjectName = SwDataRow.GetStringValue(dr, "ProjectName", "", "")
    ProjectNumber = SwDataRow.GetStringValue(dr, "ProjectNumber", "", "")
    Address1 = SwDataRow.GetStringValue(dr, "Address1", "", "")
    Address2 = SwDataRow.GetStringValue(dr, "Address2", "", "")
    Engineer = SwDataRow.GetStringValue(dr, "Engineer", "", "")
    Architect = SwDataRow.GetStringValue(dr, "Architect", "", "")
    Contractor = SwDataRow.GetStringValue(dr, "Contractor", "", "")
    DesignedBy = SwDataRow.GetStringValue(dr, "DesignedBy", "", "")
    DesignedDate = SwDataRow.GetStringValue(dr, "DesignedDate", "", "")
    CheckedBy = SwDataRow.GetStringValue(dr, "CheckedBy", "", "")
    CheckedDate = SwDataRow.GetStringValue(dr, "CheckedDate", "", "")
    SoftwareBy = SwDataRow.GetStringValue(dr, "SoftwareBy", "", "")
    SoftwareDate = SwDataRow.GetStringValue(dr, "SoftwareDate", "", "")
  End Sub
End Class

Public Class ProjectDbVsdPage
  Inherits ProjectDbVsdPageGeneratedBase

  ''' <summary>The list row a form shows this page in.</summary>
  Public Property ListViewItem As ListViewItem

  Public Sub New(ByVal dr As DataRow)
    LoadFromDataRow(dr)
  End Sub

  ''' <summary>The leading digits of PageNumber ("12A" gives 12); 0 when there are none.</summary>
  Public ReadOnly Property PageNumberInteger() As Integer
    Get
      ' Val reads the leading number, so "1.5" gives 1.5, which CInt rounds to 2. A page number
      ' with no leading digits gives 0.
      Return CInt(Val(PageNumber))
    End Get
  End Property

  Public ReadOnly Property FormatPageAndFileName() As String
    Get
      ' Quotes the page number and names the page and its file, with FileName passed through
      ' SwFile.FileSpecFileName.
      Return "'" & PageNumber & "' (" & PageName & " in " & SwFile.FileSpecFileName(FileName) & ")"
    End Get
  End Property

  Public Function FileAbsolutePath(ByVal objRoot As ProjectDbSnapshotFolder) As String
    Return objRoot.MapRelativeFilePathToPhysicalFilePath(FileName)
  End Function
End Class

Public Class ProjectDbVsdPageCollection
  Inherits List(Of ProjectDbVsdPage)
End Class

''' <summary>
''' Orders pages by page number (numeric part first, then the text), then by file name.
''' </summary>
Public Class ProjectDbVsdFilePageNumberComparer
  Implements IComparer, IComparer(Of ProjectDbVsdPage)

  Public Function Compare(ByVal x As ProjectDbVsdPage, ByVal y As ProjectDbVsdPage) As Integer Implements IComparer(Of ProjectDbVsdPage).Compare
    ' The numeric part comes first, so "9" sorts before "10" although as text "10" would come
    ' first.
    Dim intResult As Integer = x.PageNumberInteger.CompareTo(y.PageNumberInteger)
    ' When the numbers are equal, the full text decides without regard to case, so "12A" comes
    ' before "12B".
    If intResult = 0 Then intResult = String.Compare(x.PageNumber, y.PageNumber, True)
    ' Pages with the same number in different files are ordered by file name.
    If intResult = 0 Then intResult = String.Compare(x.FileName, y.FileName, True)
    Return intResult
  End Function

  ''' <summary>
  ''' The non-generic form lets ArrayList.Sort use this comparer. An argument that isn't a
  ''' ProjectDbVsdPage fails the cast.
  ''' </summary>
  Private Function CompareObjects(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
    Return Compare(CType(x, ProjectDbVsdPage), CType(y, ProjectDbVsdPage))
  End Function
End Class

Public Class ProjectDbVsdPageTableGeneratedBase
  Inherits ProjectDbTableBase(Of ProjectDbVsdPage)

  Public Sub New(ByVal strDbFileName As String)
    MyBase.New(strDbFileName)
  End Sub

  Protected Overrides Function CreateRecord(ByVal dr As DataRow) As ProjectDbVsdPage
    Return New ProjectDbVsdPage(dr)
  End Function
End Class

Public Class ProjectDbVsdPageTable
  Inherits ProjectDbVsdPageTableGeneratedBase

  Public Sub New(ByVal strDbFileName As String)
    MyBase.New(strDbFileName)
  End Sub

  ''' <summary>The pages in load order, or by page number when blnSortByPageNumber is set.</summary>
  Public Function GetCollection(Optional ByVal blnSortByPageNumber As Boolean = False) As ProjectDbVsdPageCollection
    ' A new collection is filled, so sorting leaves the table's load order untouched.
    Dim colPages As New ProjectDbVsdPageCollection
    colPages.AddRange(mlistRecords)
    If blnSortByPageNumber Then colPages.Sort(New ProjectDbVsdFilePageNumberComparer)
    Return colPages
  End Function

  ''' <summary>
  ''' Gives the same order as GetCollection(True), but as an untyped ArrayList whose items callers
  ''' cast back to ProjectDbVsdPage.
  ''' </summary>
  Public Function GetPageListByPageNumber() As ArrayList
    Dim alPages As New ArrayList(mlistRecords)
    alPages.Sort(New ProjectDbVsdFilePageNumberComparer)
    Return alPages
  End Function
End Class

''' <summary>
''' A part (device) shape found on a drawing, from VsdParts or a query over it.
''' </summary>
Public Class ProjectDbVsdPartGeneratedBase
  Public Property VsdPartID As Integer
  Public Property VsdFileID As Integer
  Public Property VsdSystemID As Integer
  Public Property BomTag As String = String.Empty
  Public Property PartNumber As String = String.Empty
  Public Property DataRow As DataRow

  ''' <summary>
  ''' Builds a part straight from a row rather than through ProjectDbTableBase. The row itself is
  ''' kept in DataRow, so columns beyond these five stay readable.
  ''' </summary>
  Public Shared Function LoadFromDatabase(ByVal dr As DataRow) As ProjectDbVsdPart
    Dim pdbPart As New ProjectDbVsdPart
    pdbPart.DataRow = dr
    pdbPart.VsdPartID = SwDataRow.GetIntegerValue(dr, "VsdPartID", 0, 0)
    pdbPart.VsdFileID = SwDataRow.GetIntegerValue(dr, "VsdFileID", 0, 0)
    pdbPart.VsdSystemID = SwDataRow.GetIntegerValue(dr, "VsdSystemID", 0, 0)
    pdbPart.BomTag = SwDataRow.GetStringValue(dr, "BomTag", "", "")
    pdbPart.PartNumber = SwDataRow.GetStringValue(dr, "PartNumber", "", "")
    Return pdbPart
  End Function
End Class

Public Class ProjectDbVsdPart
  Inherits ProjectDbVsdPartGeneratedBase
End Class

''' <summary>
''' A system (or subsystem) of a drawing, with the Site Manager area it sits in.
''' </summary>
Public Class ProjectDbVsdSystemGeneratedBase
  Public Property VsdSystemID As Integer
  Public Property VsdAreaID As Integer
  Public Property VsdFileID As Integer
  Public Property System As String = String.Empty
  Public Property SubSystem As String = String.Empty
  Public Property FileName As String = String.Empty
  Public Property TypicalOf As Integer
  Public Property AreaDisplayOrder As Integer
  Public Property IsDsreSelected As Boolean
  Public Property IsDsreInReport As Boolean
  Public Property IsImpliedSystem As Boolean

  Protected Sub LoadFromDataRow(ByVal dr As DataRow)
    VsdSystemID = SwDataRow.GetIntegerValue(dr, "VsdSystemID", 0, 0)
    VsdAreaID = SwDataRow.GetIntegerValue(dr, "VsdAreaID", 0, 0)
    VsdFileID = SwDataRow.GetIntegerValue(dr, "VsdFileID", 0, 0)
    System = SwDataRow.GetStringValue(dr, "System", "", "")
    SubSystem = SwDataRow.GetStringValue(dr, "SubSystem", "", "")
    FileName = SwDataRow.GetStringValue(dr, "FileName", "", "")
    ' TypicalOf gets 1 as its fallback where the other integers get 0.
    TypicalOf = SwDataRow.GetIntegerValue(dr, "TypicalOf", 1, 1)
    AreaDisplayOrder = SwDataRow.GetIntegerValue(dr, "AreaDisplayOrder", 0, 0)
    IsDsreSelected = SwDataRow.GetBooleanValue(dr, "IsDsreSelected")
    IsDsreInReport = SwDataRow.GetBooleanValue(dr, "IsDsreInReport")
    IsImpliedSystem = SwDataRow.GetBooleanValue(dr, "IsImpliedSystem")
  End Sub
End Class

Public Class ProjectDbVsdSystem
  Inherits ProjectDbVsdSystemGeneratedBase

  Public Sub New(ByVal dr As DataRow)
    LoadFromDataRow(dr)
  End Sub
End Class

Public Class ProjectDbVsdSystemTableGeneratedBase
  Inherits ProjectDbTableBase(Of ProjectDbVsdSystem)

  ''' <summary>
  ''' This table takes an existing connection rather than a file name, so its queries run on the
  ''' caller's connection.
  ''' </summary>
  Public Sub New(ByVal connDb As SwDbConnection)
    MyBase.New(connDb)
  End Sub

  Protected Overrides Function CreateRecord(ByVal dr As DataRow) As ProjectDbVsdSystem
    Return New ProjectDbVsdSystem(dr)
  End Function
End Class

Public Class ProjectDbVsdSystemTable
  Inherits ProjectDbVsdSystemTableGeneratedBase

  Public Sub New(ByVal connDb As SwDbConnection)
    MyBase.New(connDb)
  End Sub

  ''' <summary>The systems in load order, or by system then subsystem name when blnSortByName is set.</summary>
  Public Function GetCollection(ByVal blnSortByName As Boolean) As List(Of ProjectDbVsdSystem)
    Dim listSystems As New List(Of ProjectDbVsdSystem)(mlistRecords)
    ' The system name decides first, then the subsystem, both without regard to case. The tab
    ' keeps the two names apart in the joined key.
    If blnSortByName Then listSystems.Sort(Function(a, b) String.Compare(a.System & vbTab & a.SubSystem, b.System & vbTab & b.SubSystem, True))
    Return listSystems
  End Function
End Class
