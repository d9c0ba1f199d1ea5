' Stands in for the maker's Aldenor.Types.SwInteger (written from the program's callers).
Namespace Aldenor.Types

    Public Class SwInteger

        Public Shared Function IIf(ByVal blnCondition As Boolean, ByVal intTrue As Integer, ByVal intFalse As Integer) As Integer
            If blnCondition Then Return intTrue
            Return intFalse
        End Function

        ' -1, 0 or 1 as intX is less than, equal to or greater than intY.
        Public Shared Function CompareGood(ByVal intX As Integer, ByVal intY As Integer) As Integer
            If intX < intY Then Return -1
            If intX > intY Then Return 1
            Return 0
        End Function

        ' True when bit intBit (0 = lowest) of intValue is set.
        Public Shared Function GetBit(ByVal intValue As Integer, ByVal intBit As Integer) As Boolean
            Return ((intValue >> intBit) And 1) = 1
        End Function

        ' The whole number in strValue, or intDefault when there is none; strError then says why.
        Public Shared Function Parse(ByVal strValue As String, ByVal intDefault As Integer, Optional ByRef strError As String = "") As Integer
            Dim intResult As Integer
            strError = String.Empty
            If Integer.TryParse(If(strValue, "").Trim(), Globalization.NumberStyles.Integer, Globalization.CultureInfo.CurrentCulture, intResult) Then Return intResult
            strError = "'" & strValue & "' is not a whole number."
            Return intDefault
        End Function

    End Class

End Namespace
