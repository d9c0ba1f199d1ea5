' Stand-in for the maker's Aldenor.IO.SwImage (library not available): reads images the program embeds.
Imports System.Reflection

Namespace Aldenor.IO
    Public Class SwImage
        ' Loads the embedded resource whose name ends with strImageName from the program (the entry assembly or
        ' any other loaded assembly that embeds it). Returns Nothing and sets strError when there is none.
        Public Shared Function LoadImageFromAssembly(ByVal strImageName As String, ByRef strError As String) As Image
            strError = ""
            Try
                Dim objStream As Stream = GetResourceStream(strImageName)
                If objStream Is Nothing Then
                    strError = "Image resource not found: " & strImageName
                    Return Nothing
                End If
                Using objStream
                    Return New Bitmap(Image.FromStream(objStream))
                End Using
            Catch ex As Exception
                strError = ex.Message
                Return Nothing
            End Try
        End Function

        Friend Shared Function GetResourceStream(ByVal strResourceName As String) As Stream
            Dim colAssemblies As New List(Of Assembly)
            If Assembly.GetEntryAssembly() IsNot Nothing Then colAssemblies.Add(Assembly.GetEntryAssembly())
            colAssemblies.AddRange(AppDomain.CurrentDomain.GetAssemblies())
            For Each asm As Assembly In colAssemblies
                If asm.IsDynamic Then Continue For
                Dim objStream As Stream = Aldenor.Types.SwReflection.FindResource(asm, strResourceName, "")
                If objStream IsNot Nothing Then Return objStream
            Next
            Return Nothing
        End Function
    End Class
End Namespace
