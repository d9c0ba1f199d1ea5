' Stands in for the maker's Aldenor.Types.SwDate (written from the program's callers).
Imports System.Text

Namespace Aldenor.Types

    Public Class SwDate

        ' Formats with the classic VB date pattern the callers write ("mm/dd/yyyy", "m/d/yyyy h:mm ampm"):
        ' m/mm are the month unless they follow an hour, and "ampm" is AM/PM.
        Public Shared Function Format(ByVal dtValue As Date, ByVal strFormat As String) As String
            Dim sb As New StringBuilder
            Dim blnAfterHour As Boolean = False
            Dim i As Integer = 0
            strFormat = If(strFormat, "")
            While i < strFormat.Length
                Dim c As Char = strFormat(i)
                Dim intRun As Integer = 1
                While i + intRun < strFormat.Length AndAlso strFormat(i + intRun) = c
                    intRun += 1
                End While
                If strFormat.Substring(i).StartsWith("ampm", StringComparison.OrdinalIgnoreCase) Then
                    sb.Append("tt")
                    i += 4
                    Continue While
                End If
                Select Case c
                    Case "m"c, "M"c
                        sb.Append(If(blnAfterHour, "m"c, "M"c), intRun)
                        blnAfterHour = False
                    Case "h"c, "H"c
                        sb.Append(c, intRun)
                        blnAfterHour = True
                    Case "d"c, "y"c, "s"c
                        sb.Append(c, intRun)
                        If c <> "s"c Then blnAfterHour = False
                    Case Else
                        If Char.IsLetter(c) Then
                            sb.Append(c, intRun)
                        Else
                            For j As Integer = 1 To intRun
                                sb.Append("\"c).Append(c)
                            Next
                        End If
                End Select
                i += intRun
            End While
            Return dtValue.ToString(sb.ToString(), Globalization.CultureInfo.InvariantCulture)
        End Function

        ' The date in objValue (a Date or a date text), or Date.MinValue when there is none.
        Public Shared Function Parse(ByVal objValue As Object) As Date
            Dim dtResult As Date
            If objValue Is Nothing OrElse IsDBNull(objValue) Then Return Date.MinValue
            If TypeOf objValue Is Date Then Return CDate(objValue)
            If Date.TryParse(objValue.ToString().Trim(), dtResult) Then Return dtResult
            If Date.TryParse(objValue.ToString().Trim(), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtResult) Then Return dtResult
            Return Date.MinValue
        End Function

        Public Shared Function IsAfter(ByVal dtValue As Date, ByVal dtThan As Date) As Boolean
            Return dtValue > dtThan
        End Function

    End Class

End Namespace
