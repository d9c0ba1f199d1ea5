' Stand-in for the maker's Aldenor.IO.FileSystemImageList (library not available): a small image list holding
' one icon per file extension, taken from the system's associated icon when it has one.
Namespace Aldenor.IO
    Public Class FileSystemImageList
        Private mimlSmall As New ImageList
        Private mcolIndexByExtension As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            mimlSmall.ImageSize = New Size(16, 16)
            mimlSmall.ColorDepth = ColorDepth.Depth32Bit
        End Sub

        Public ReadOnly Property SmallImageList() As ImageList
            Get
                Return mimlSmall
            End Get
        End Property

        Public Function GetTheFileIconIndex(ByVal strFileSpec As String) As Integer
            Dim strExt As String = Path.GetExtension(strFileSpec)
            Dim intIndex As Integer
            If mcolIndexByExtension.TryGetValue(strExt, intIndex) Then Return intIndex
            Dim img As Image = Nothing
            Try
                Using ico As Icon = Icon.ExtractAssociatedIcon(strFileSpec)
                    If ico IsNot Nothing Then img = ico.ToBitmap()
                End Using
            Catch ex As Exception
            End Try
            If img Is Nothing Then img = SystemIcons.WinLogo.ToBitmap()
            mimlSmall.Images.Add(img)
            intIndex = mimlSmall.Images.Count - 1
            mcolIndexByExtension(strExt) = intIndex
            Return intIndex
        End Function
    End Class
End Namespace
