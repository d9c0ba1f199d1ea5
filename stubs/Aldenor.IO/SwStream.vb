' Stands in for the maker's Aldenor.IO.SwStream: opens a resource embedded in the calling program.
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Aldenor.IO

    Public Class SwStream

        ' The embedded resource whose name ends in strName, or Nothing with strError saying why.
        <MethodImpl(MethodImplOptions.NoInlining)> _
        Public Shared Function LoadFromAssembly(ByVal strName As String, ByRef strError As String) As System.IO.Stream
            Dim asm As Assembly = Assembly.GetCallingAssembly()
            Dim objStream As System.IO.Stream = Aldenor.Types.SwReflection.FindResource(asm, strName, "")
            strError = String.Empty
            If objStream Is Nothing Then strError = "The resource '" & strName & "' is not embedded in " & asm.GetName().Name & "."
            Return objStream
        End Function

    End Class

End Namespace
