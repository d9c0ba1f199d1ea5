' Stands in for the maker's Aldenor.Types.SwBoolean (written from the program's callers).
Namespace Aldenor.Types

    Public Class SwBoolean

        ' Reads True/False, Yes/No, On/Off or a number (non-zero is True); anything else is False.
        Public Shared Function Parse(ByVal strValue As String) As Boolean
            Dim dblValue As Double
            strValue = If(strValue, "").Trim().ToLowerInvariant()
            Select Case strValue
                Case "true", "yes", "y", "on", "t"
                    Return True
                Case "false", "no", "n", "off", "f", ""
                    Return False
            End Select
            If Double.TryParse(strValue, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dblValue) Then Return dblValue <> 0
            Return False
        End Function

        Public Shared Function ToInteger(ByVal blnValue As Boolean) As Integer
            If blnValue Then Return 1
            Return 0
        End Function

    End Class

End Namespace
