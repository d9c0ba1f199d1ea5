' Stands in for the maker's Aldenor.IO.SwZipFile, a zip file on top of the C1 zip stand-in
' (C1.C1Zip, which hands on to System.IO.Compression).
Imports C1.C1Zip

Namespace Aldenor.IO

    Public Class SwZipFile

        Private mobjZip As New C1ZipFile

        Public ReadOnly Property Entries() As C1ZipEntryCollection
            Get
                Return mobjZip.Entries
            End Get
        End Property

        Public Sub Open(ByVal strFileName As String)
            mobjZip.Open(strFileName)
        End Sub

        Public Sub Close()
            mobjZip.Close()
        End Sub

        ' Creates a new, empty zip file and opens it; returns "" or the error text.
        Public Function ZipCreate(ByVal strFileName As String) As String
            Try
                mobjZip.Create(strFileName)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

        ' Adds a file to the open zip, under its name alone or (blnWithPath) its whole path;
        ' returns "" or the error text.
        Public Function ZipAddFile(ByVal strFileName As String, ByVal blnWithPath As Boolean) As String
            Try
                Dim strEntryName As String = SwFile.FileSpecFileName(strFileName)
                If blnWithPath Then strEntryName = strFileName.Replace("\"c, "/"c).TrimStart("/"c)
                mobjZip.Entries.Add(strFileName, strEntryName)
                Return String.Empty
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
