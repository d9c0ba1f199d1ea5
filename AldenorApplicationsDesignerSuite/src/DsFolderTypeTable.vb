Option Strict On
Option Explicit On

Imports Aldenor.Data
Imports Aldenor.IO

''' <summary>
''' The folder types of a project (.ds2) or profile: code, description, file filter, search flag
''' and four icons, read from tblFolderTypes. The icons are loaded into the image list passed in,
''' keyed by mcstrFolderTypeImagePrefix, the code and the FolderImageType.
''' </summary>
Public Class DsFolderTypeTable

    Public Const qryLoadTableFromProfile As String = "SELECT * FROM tblFolderTypes ORDER BY strCode"
    Public Const mcstrFolderTypeImagePrefix As String = "FolderType"

    ''' <summary>
    ''' The icon slots of a folder type, numbered as in GetIconRelativePaths. The other names tell
    ''' where an image is shown.
    ''' </summary>
    Public Enum FolderImageType
        Closed = 1
        ClosedFaded = 2
        Open = 3
        OpenFaded = 4
        ListBox = 1
        Small = 1
        Selected = 3
        TreeSelected = 3
    End Enum

    Private Shared ReadOnly mastrIconColumns() As String = {"", "strIconPath1", "strIconPath2", "strIconPath3", "strIconPath4"}
    Private Const mcstrDefaultFolderType As String = "00"

    Public dtFolderTypes As DataTable
    Public ltFolderTypes As FolderTypeLookup

    Private mimlImages As ImageList
    Private mconnDatabase As SwDbConnection

    ''' <summary>
    ''' The table as read with qryLoadTableFromProfile, by the DataTable property.
    ''' </summary>
    Public Class FolderTypeLookup
        Private mdt As DataTable
        Public Sub New(ByVal dt As DataTable)
            mdt = dt
        End Sub
        Public ReadOnly Property DataTable() As DataTable
            Get
                Return mdt
            End Get
        End Property
    End Class

    ''' <summary>
    ''' imlImages may be Nothing when no images are wanted. connDatabase is the file the table came
    ''' from; AddFolderType and UpdateFolderTypeInfo write to it.
    ''' </summary>
    Public Sub New(ByVal dtTable As DataTable, ByVal imlImages As ImageList, ByVal connDatabase As SwDbConnection)
        dtFolderTypes = dtTable
        ltFolderTypes = New FolderTypeLookup(dtTable)
        mimlImages = imlImages
        mconnDatabase = connDatabase
        For Each dr As DataRow In dtFolderTypes.Rows
            LoadImages(dr)
        Next
    End Sub

    Public Function GetDataRow(ByVal strCode As String) As DataRow
        For Each dr As DataRow In dtFolderTypes.Rows
            If SwDataRow.GetStringValue(dr, "strCode", "", "") = strCode Then Return dr
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' An unknown code (or a folder without a code) gets the values of type 00.
    ''' </summary>
    Private Function GetDataRowOrDefault(ByVal strCode As String) As DataRow
        Dim dr As DataRow = GetDataRow(strCode)
        If dr Is Nothing Then dr = GetDataRow(mcstrDefaultFolderType)
        Return dr
    End Function

    Public Function GetImageIndex(ByVal strCode As String, ByVal intType As FolderImageType) As Integer
        If mimlImages Is Nothing Then Return -1
        Dim intIndex As Integer = mimlImages.Images.IndexOfKey(ImageKey(strCode, intType))
        If intIndex < 0 Then intIndex = mimlImages.Images.IndexOfKey(ImageKey(mcstrDefaultFolderType, intType))
        If intIndex < 0 Then intIndex = 0
        Return intIndex
    End Function

    Public Function GetFileNameFilter(ByVal strCode As String) As String
        Return SwDataRow.GetStringValue(GetDataRowOrDefault(strCode), "strFilter", "*.*", "*.*")
    End Function

    Public Function GetFolderDescription(ByVal strCode As String) As String
        Return SwDataRow.GetStringValue(GetDataRowOrDefault(strCode), "strDescription", "", "")
    End Function

    Public Function GetIsSearchDirectory(ByVal strCode As String) As Boolean
        Dim dr As DataRow = GetDataRowOrDefault(strCode)
        If dr Is Nothing Then Return False
        Return SwDataRow.GetBooleanValue(dr, "fSearch")
    End Function

    ''' <summary>
    ''' Slots 1 to 4: closed, closed faded, open, open faded; slot 0 is unused.
    ''' </summary>
    Public Function GetIconRelativePaths(ByVal strCode As String) As String()
        Dim astrPaths(4) As String
        Dim dr As DataRow = GetDataRowOrDefault(strCode)
        astrPaths(0) = ""
        For intIcon As Integer = 1 To 4
            astrPaths(intIcon) = SwDataRow.GetStringValue(dr, mastrIconColumns(intIcon), "", "")
        Next
        Return astrPaths
    End Function

    Public Function AddFolderType(ByVal strCode As String, ByVal strDescription As String, ByVal strFilter As String, _
            ByVal astrIconPaths() As String, ByVal blnIsSearchDirectory As Boolean) As String
        Dim dr As DataRow = dtFolderTypes.NewRow()
        dr("strCode") = strCode
        SetRowValues(dr, strDescription, strFilter, astrIconPaths, blnIsSearchDirectory)
        dtFolderTypes.Rows.Add(dr)
        LoadImages(dr)
        Dim strError As String = ""
        SaveRow(dr, True, strError)
        Return strError
    End Function

    Public Function UpdateFolderTypeInfo(ByVal strCode As String, ByVal strDescription As String, ByVal strFilter As String, _
            ByVal astrIconPaths() As String, ByVal blnIsSearchDirectory As Boolean) As String
        Dim dr As DataRow = GetDataRow(strCode)
        If dr Is Nothing Then Return "Folder type " & strCode & " does not exist."
        SetRowValues(dr, strDescription, strFilter, astrIconPaths, blnIsSearchDirectory)
        LoadImages(dr)
        Dim strError As String = ""
        SaveRow(dr, False, strError)
        Return strError
    End Function

    Private Sub SetRowValues(ByVal dr As DataRow, ByVal strDescription As String, ByVal strFilter As String, _
            ByVal astrIconPaths() As String, ByVal blnIsSearchDirectory As Boolean)
        dr("strDescription") = strDescription
        dr("strFilter") = strFilter
        dr("fSearch") = blnIsSearchDirectory
        For intIcon As Integer = 1 To 4
            dr(mastrIconColumns(intIcon)) = astrIconPaths(intIcon)
        Next
    End Sub

    ''' <summary>
    ''' Writes the row to tblFolderTypes of the database the table was read from.
    ''' </summary>
    Private Sub SaveRow(ByVal dr As DataRow, ByVal blnInsert As Boolean, ByRef strError As String)
        strError = ""
        If mconnDatabase Is Nothing Then Exit Sub
        Dim strSql As String
        If blnInsert Then
            strSql = "INSERT INTO tblFolderTypes (strDescription, strFilter, fSearch, strIconPath1, strIconPath2, " & _
                "strIconPath3, strIconPath4, strCode) VALUES (?, ?, ?, ?, ?, ?, ?, ?)"
        Else
            strSql = "UPDATE tblFolderTypes SET strDescription = ?, strFilter = ?, fSearch = ?, strIconPath1 = ?, " & _
                "strIconPath2 = ?, strIconPath3 = ?, strIconPath4 = ? WHERE strCode = ?"
        End If
        Dim blnWasOpen As Boolean
        Dim cmd As SwDbCommand = mconnDatabase.Open(blnWasOpen, strError)
        If cmd Is Nothing Then Exit Sub
        cmd.ExecuteNonQuery(strSql, strError, dr("strDescription"), dr("strFilter"), dr("fSearch"), dr("strIconPath1"), _
            dr("strIconPath2"), dr("strIconPath3"), dr("strIconPath4"), dr("strCode"))
        mconnDatabase.Close(blnWasOpen)
    End Sub

    Friend Shared Function ImageKey(ByVal strCode As String, ByVal intType As FolderImageType) As String
        Return mcstrFolderTypeImagePrefix & strCode & "_" & CInt(intType).ToString
    End Function

    ''' <summary>
    ''' Loads the row's four icons (paths relative to the application folder) into the image list,
    ''' replacing images already there under the same keys. A missing file gives a blank image.
    ''' </summary>
    Private Sub LoadImages(ByVal dr As DataRow)
        If mimlImages Is Nothing Then Exit Sub
        Dim strCode As String = SwDataRow.GetStringValue(dr, "strCode", "", "")
        Dim strAppPath As String = SwFile.FileSpecNoTrailingSlash(SwFile.ApplicationPathWithTrailingSlash())
        For intIcon As Integer = 1 To 4
            Dim strFile As String = SwDataRow.GetStringValue(dr, mastrIconColumns(intIcon), "", "")
            Dim img As Image
            If strFile <> "" AndAlso System.IO.File.Exists(strAppPath & strFile) Then
                Using imgFile As Image = Image.FromFile(strAppPath & strFile)
                    img = New Bitmap(imgFile)
                End Using
            Else
                img = New Bitmap(mimlImages.ImageSize.Width, mimlImages.ImageSize.Height)
            End If
            Dim strKey As String = ImageKey(strCode, CType(intIcon, FolderImageType))
            Dim intIndex As Integer = mimlImages.Images.IndexOfKey(strKey)
            If intIndex >= 0 Then
                mimlImages.Images(intIndex) = img
                mimlImages.Images.SetKeyName(intIndex, strKey)
            Else
                mimlImages.Images.Add(strKey, img)
            End If
        Next
    End Sub

End Class
