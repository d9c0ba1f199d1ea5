' Stands in for the maker's Aldenor.IO.SwFileInfo: name, size and date of a file offered for download.
Namespace Aldenor.IO

    Public Class SwFileInfo
        Public Property FileName As String = String.Empty
        Public Property FileSize As Integer
        Public Property LastModifiedDate As Date
    End Class

End Namespace
