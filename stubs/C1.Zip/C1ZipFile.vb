' Stands in for the C1 zip library (namespace C1.C1Zip, which the code imports beside C1.Zip) that
' SwZipFile rests on; it hands the work on to System.IO.Compression. Each add or extract opens the
' zip file, does its work and closes it again, so the file on disk is always complete.
Imports System.IO.Compression

Namespace C1.C1Zip

    Public Class C1ZipFile

        Private mstrFileName As String
        Private mobjEntries As C1ZipEntryCollection

        Public ReadOnly Property FileName() As String
            Get
                Return mstrFileName
            End Get
        End Property

        Public ReadOnly Property Entries() As C1ZipEntryCollection
            Get
                If mstrFileName Is Nothing Then Throw New InvalidOperationException("No zip file is open.")
                Return mobjEntries
            End Get
        End Property

        ' Makes a new, empty zip file (replacing one of that name) and opens it.
        Public Sub Create(ByVal strFileName As String)
            Dim strPath As String = Aldenor.IO.SwFile.NativePath(strFileName)
            Using objArchive As ZipArchive = ZipFile.Open(strPath, ZipArchiveMode.Create)
            End Using
            Open(strFileName)
        End Sub

        ' Opens an existing zip file.
        Public Sub Open(ByVal strFileName As String)
            Dim strPath As String = Aldenor.IO.SwFile.NativePath(strFileName)
            If Not System.IO.File.Exists(strPath) Then Throw New System.IO.FileNotFoundException("The zip file '" & strFileName & "' was not found.", strFileName)
            Using objArchive As ZipArchive = ZipFile.OpenRead(strPath)
            End Using
            mstrFileName = strFileName
            mobjEntries = New C1ZipEntryCollection(strPath)
        End Sub

        Public Sub Close()
            mstrFileName = Nothing
            mobjEntries = Nothing
        End Sub

    End Class

    Public Class C1ZipEntryCollection

        Private mstrPath As String

        Friend Sub New(ByVal strPath As String)
            mstrPath = strPath
        End Sub

        Private Shared Function FindEntry(ByVal objArchive As ZipArchive, ByVal strEntryName As String) As ZipArchiveEntry
            For Each objEntry As ZipArchiveEntry In objArchive.Entries
                If String.Equals(objEntry.FullName.Replace("\"c, "/"c), strEntryName.Replace("\"c, "/"c), StringComparison.OrdinalIgnoreCase) Then Return objEntry
            Next
            Return Nothing
        End Function

        ' Writes the entry (its name compared without case, as on Windows) to strDestFile, replacing that file.
        Public Sub Extract(ByVal strEntryName As String, ByVal strDestFile As String)
            Using objArchive As ZipArchive = ZipFile.OpenRead(mstrPath)
                Dim objEntry As ZipArchiveEntry = FindEntry(objArchive, strEntryName)
                If objEntry Is Nothing Then Throw New System.IO.FileNotFoundException("The zip file has no entry '" & strEntryName & "'.", strEntryName)
                objEntry.ExtractToFile(Aldenor.IO.SwFile.NativePath(strDestFile), True)
            End Using
        End Sub

        ' Adds the file under strEntryName, replacing an entry of that name.
        Public Sub Add(ByVal strFileName As String, ByVal strEntryName As String)
            Using objArchive As ZipArchive = ZipFile.Open(mstrPath, ZipArchiveMode.Update)
                Dim objOld As ZipArchiveEntry = FindEntry(objArchive, strEntryName)
                If objOld IsNot Nothing Then objOld.Delete()
                objArchive.CreateEntryFromFile(Aldenor.IO.SwFile.NativePath(strFileName), strEntryName)
            End Using
        End Sub

    End Class

End Namespace
