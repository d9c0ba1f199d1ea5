' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): what its
' collections (Documents, Pages, Masters, Shapes) share: a count, an item by 1-based index or by
' name (case ignored), and For Each.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Visio

    Public MustInherit Class VisioCollection(Of T As Class)
        Implements IEnumerable

        Protected ReadOnly mlstItems As New List(Of T)
        Private mstrKind As String
        Private mfnName As Func(Of T, String)

        ' strKind names the item in the error for a bad index ("page", "shape", …).
        Friend Sub New(ByVal strKind As String, ByVal fnName As Func(Of T, String))
            mstrKind = strKind
            mfnName = fnName
        End Sub

        Public ReadOnly Property Count() As Short
            Get
                Return CShort(mlstItems.Count)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal NameOrIndex As Object) As T
            Get
                If TypeOf NameOrIndex Is String Then
                    Dim obj As T = Find(CStr(NameOrIndex))
                    If obj Is Nothing Then Throw New COMException("Object name not found: '" & CStr(NameOrIndex) & "'.")
                    Return obj
                End If
                Dim intIndex As Integer = CInt(NameOrIndex)
                If intIndex < 1 OrElse intIndex > mlstItems.Count Then Throw New COMException("Invalid " & mstrKind & " index " & intIndex & ".")
                Return mlstItems(intIndex - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstItems.GetEnumerator()
        End Function

        ' The first item with the name, or Nothing.
        Friend Function Find(ByVal strName As String) As T
            For Each obj As T In mlstItems
                If IsNamed(obj, strName) Then Return obj
            Next
            Return Nothing
        End Function

        Friend Overridable Function IsNamed(ByVal obj As T, ByVal strName As String) As Boolean
            Return String.Equals(mfnName(obj), strName, StringComparison.OrdinalIgnoreCase)
        End Function

    End Class

End Namespace
