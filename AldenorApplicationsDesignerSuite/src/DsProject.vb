Option Strict On
Option Explicit On

Imports Aldenor.Data

''' <summary>
''' Project helpers shared by the main program and the drawing program's entry points.
''' </summary>
Public Module DsProject

    ''' <summary>
    ''' Reads tblFolderTypes from the .ds2 (or profile) and loads its icons into imlImages, which may
    ''' be Nothing. On failure Nothing is returned and strError holds the reason.
    ''' </summary>
    Public Function LoadFolderTypeTable(ByVal connDs2 As SwDbConnection, ByRef strError As String, _
            ByVal imlImages As ImageList) As DsFolderTypeTable
        Dim dtTable As DataTable = connDs2.GetDataTable("FolderTypes", DsFolderTypeTable.qryLoadTableFromProfile, strError)
        If dtTable Is Nothing Then Return Nothing
        Return New DsFolderTypeTable(dtTable, imlImages, connDs2)
    End Function

    ''' <summary>
    ''' Drops the two-digit folder type code from every folder of the path, so "\01Plans\03Mech"
    ''' gives "\Plans\Mech".
    ''' </summary>
    Public Function RemoveFolderCodesFromPath(ByVal strPath As String) As String
        Dim astrParts() As String = strPath.Split("\"c)
        For intPart As Integer = 0 To astrParts.Length - 1
            astrParts(intPart) = RemoveFolderCode(astrParts(intPart))
        Next
        Return String.Join("\", astrParts)
    End Function

    ''' <summary>
    ''' As RemoveFolderCodesFromPath for the folders of a file's path; the file name is kept as is.
    ''' </summary>
    Public Function RemoveFolderCodesFromFilePath(ByVal strFilePath As String) As String
        Dim intSlash As Integer = strFilePath.LastIndexOf("\"c)
        If intSlash < 0 Then Return strFilePath
        Return RemoveFolderCodesFromPath(strFilePath.Substring(0, intSlash)) & strFilePath.Substring(intSlash)
    End Function

    Private Function RemoveFolderCode(ByVal strFolderName As String) As String
        If strFolderName.Length > 2 AndAlso Char.IsDigit(strFolderName, 0) AndAlso Char.IsDigit(strFolderName, 1) Then
            Return strFolderName.Substring(2)
        End If
        Return strFolderName
    End Function

End Module
