' Stands in for the maker's Aldenor.Types.SwReflection: reads a resource embedded in the calling
' program (cursors and the like) by the end of its resource name.
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Aldenor.Types

    Public Class SwReflection

        ' The embedded resource of the calling assembly named strNamespace.strName (or ending in
        ' ".strName" when strNamespace is ""); Nothing when there is none.
        <MethodImpl(MethodImplOptions.NoInlining)> _
        Public Shared Function GetAssemblyResourceAsStream(ByVal strName As String, Optional ByVal strNamespace As String = "") As System.IO.Stream
            Return FindResource(Assembly.GetCallingAssembly(), strName, strNamespace)
        End Function

        Friend Shared Function FindResource(ByVal asm As Assembly, ByVal strName As String, ByVal strNamespace As String) As System.IO.Stream
            For Each strResource As String In asm.GetManifestResourceNames()
                If strNamespace <> "" Then
                    If String.Equals(strResource, strNamespace & "." & strName, StringComparison.OrdinalIgnoreCase) Then Return asm.GetManifestResourceStream(strResource)
                ElseIf String.Equals(strResource, strName, StringComparison.OrdinalIgnoreCase) OrElse _
                       strResource.EndsWith("." & strName, StringComparison.OrdinalIgnoreCase) Then
                    Return asm.GetManifestResourceStream(strResource)
                End If
            Next
            Return Nothing
        End Function

    End Class

End Namespace
