' Stands in for the maker's Aldenor.Types.SwDouble (written from the program's callers).
Namespace Aldenor.Types

    Public Class SwDouble

        ' dblValue in the .NET number format strFormat; blnBlankWhenZero gives "" for zero.
        Public Shared Function Format(ByVal dblValue As Double, ByVal strFormat As String, Optional ByVal blnBlankWhenZero As Boolean = False) As String
            If blnBlankWhenZero AndAlso dblValue = 0 Then Return String.Empty
            Return dblValue.ToString(strFormat)
        End Function

        ' The number in strValue, or dblDefault when there is none.
        Public Shared Function Parse(ByVal strValue As String, ByVal dblDefault As Double) As Double
            Dim dblResult As Double
            If Double.TryParse(If(strValue, "").Trim(), dblResult) Then Return dblResult
            Return dblDefault
        End Function

        ' Population standard deviation of the values about their average dblAverage.
        Public Shared Function StandardDeviation(ByVal lstValues As List(Of Double), ByVal dblAverage As Double) As Double
            Dim dblSum As Double = 0
            If lstValues Is Nothing OrElse lstValues.Count = 0 Then Return Double.NaN
            For Each dblValue As Double In lstValues
                dblSum += (dblValue - dblAverage) * (dblValue - dblAverage)
            Next
            Return Math.Sqrt(dblSum / lstValues.Count)
        End Function

    End Class

End Namespace
