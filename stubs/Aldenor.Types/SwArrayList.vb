' Stands in for the maker's Aldenor.Types.SwArrayList (written from the program's callers).
Namespace Aldenor.Types

    Public Class SwArrayList

        ' Adds strValue unless the list holds it already; at intIndex, or at the end for -1.
        Public Shared Sub AddUnique(ByVal alList As ArrayList, ByVal strValue As String, ByVal intIndex As Integer)
            If alList.Contains(strValue) Then Return
            If intIndex < 0 OrElse intIndex >= alList.Count Then
                alList.Add(strValue)
            Else
                alList.Insert(intIndex, strValue)
            End If
        End Sub

        Public Shared Function ToArrayOfString(ByVal alList As IList) As String()
            Dim vstrResult(alList.Count - 1) As String
            For i As Integer = 0 To alList.Count - 1
                vstrResult(i) = If(alList(i) Is Nothing, Nothing, alList(i).ToString())
            Next
            Return vstrResult
        End Function

    End Class

End Namespace
