' Stands in for the maker's Aldenor.Types.SwString string helpers (written from the program's callers).
Imports System.Text

Namespace Aldenor.Types

    Public Class SwString

        Public Shared Function IIf(ByVal blnCondition As Boolean, ByVal strTrue As String, ByVal strFalse As String) As String
            If blnCondition Then Return strTrue
            Return strFalse
        End Function

        Public Shared Function StrLeft(ByVal strValue As String, ByVal intLength As Integer) As String
            If strValue Is Nothing Then Return String.Empty
            If intLength <= 0 Then Return String.Empty
            If strValue.Length <= intLength Then Return strValue
            Return strValue.Substring(0, intLength)
        End Function

        ' The text without its last intCount characters.
        Public Shared Function StrChopRight(ByVal strValue As String, ByVal intCount As Integer) As String
            If strValue Is Nothing Then Return String.Empty
            Return StrLeft(strValue, strValue.Length - intCount)
        End Function

        ' The text left of the first strFind; strDefault when strFind is not there.
        Public Shared Function StrLeftBeforeString(ByVal strValue As String, ByVal strFind As String, ByVal strDefault As String) As String
            Dim intPos As Integer = If(strValue, "").IndexOf(strFind, StringComparison.Ordinal)
            If intPos < 0 Then Return strDefault
            Return strValue.Substring(0, intPos)
        End Function

        Public Shared Function StrRepeat(ByVal strValue As String, ByVal intCount As Integer) As String
            Dim sb As New StringBuilder
            For i As Integer = 1 To intCount
                sb.Append(strValue)
            Next
            Return sb.ToString()
        End Function

        ' Takes the first strDelimiter-separated value off the front of strValue and returns it;
        ' strValue keeps the rest (empty after the last value).
        Public Shared Function StrStripValue(ByRef strValue As String, ByVal strDelimiter As String) As String
            Dim strResult As String
            If strValue Is Nothing Then strValue = String.Empty
            Dim intPos As Integer = strValue.IndexOf(strDelimiter, StringComparison.Ordinal)
            If intPos < 0 Then
                strResult = strValue
                strValue = String.Empty
            Else
                strResult = strValue.Substring(0, intPos)
                strValue = strValue.Substring(intPos + strDelimiter.Length)
            End If
            Return strResult
        End Function

        ' Takes the last strDelimiter-separated value off the end of strValue and returns it;
        ' strValue keeps what stood before it.
        Public Shared Function StrStripValueRev(ByRef strValue As String, ByVal strDelimiter As String) As String
            Dim strResult As String
            If strValue Is Nothing Then strValue = String.Empty
            Dim intPos As Integer = strValue.LastIndexOf(strDelimiter, StringComparison.Ordinal)
            If intPos < 0 Then
                strResult = strValue
                strValue = String.Empty
            Else
                strResult = strValue.Substring(intPos + strDelimiter.Length)
                strValue = strValue.Substring(0, intPos)
            End If
            Return strResult
        End Function

        Public Shared Function SplitLines(ByVal strText As String, ByVal blnRemoveEmpty As Boolean) As String()
            Dim vstrLines As String() = If(strText, "").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Split(ControlChars.Lf)
            If blnRemoveEmpty Then vstrLines = Array.FindAll(vstrLines, Function(s) s <> String.Empty)
            Return vstrLines
        End Function

        Public Shared Function StrContainsAnyCharInSet(ByVal strValue As String, ByVal strCharSet As String) As Boolean
            If String.IsNullOrEmpty(strValue) OrElse String.IsNullOrEmpty(strCharSet) Then Return False
            Return strValue.IndexOfAny(strCharSet.ToCharArray()) >= 0
        End Function

        Public Shared Function StrStringInSet(ByVal strValue As String, ByVal vstrSet As String(), ByVal blnIgnoreCase As Boolean) As Boolean
            If vstrSet Is Nothing Then Return False
            For Each strItem As String In vstrSet
                If String.Compare(strValue, strItem, blnIgnoreCase) = 0 Then Return True
            Next
            Return False
        End Function

        ' Byte count as a whole number of kilobytes (rounded up), with thousands separators.
        Public Shared Function StrFormatByteCountKB(ByVal lngBytes As Long) As String
            Return CLng(Math.Ceiling(lngBytes / 1024.0)).ToString("#,##0")
        End Function

        ' "1 File" / "3 Files"
        Public Shared Function StrPlural(ByVal strWord As String, ByVal intCount As Integer, ByVal strPluralSuffix As String) As String
            Return intCount.ToString() & " " & strWord & If(intCount = 1, "", strPluralSuffix)
        End Function

        ' "is 1 file" / "are 3 files"
        Public Shared Function StrIsArePlural(ByVal intCount As Integer, ByVal strWord As String) As String
            Return If(intCount = 1, "is ", "are ") & StrPlural(strWord, intCount, "s")
        End Function

        ' "this file" / "these files"
        Public Shared Function StrThisThesePlural(ByVal intCount As Integer, ByVal strWord As String) As String
            If intCount = 1 Then Return "this " & strWord
            Return "these " & strWord & "s"
        End Function

        ' Splits "UI12" into the letters before the number ("UI") and the number (12).
        Public Shared Sub StrParsePrefixAndIndex(ByVal strValue As String, ByRef strPrefix As String, ByRef intIndex As Integer)
            Dim intPos As Integer = 0
            strValue = If(strValue, "").Trim()
            While intPos < strValue.Length AndAlso Not Char.IsDigit(strValue(intPos))
                intPos += 1
            End While
            strPrefix = strValue.Substring(0, intPos)
            If Not Integer.TryParse(strValue.Substring(intPos), intIndex) Then intIndex = 0
        End Sub

        ' True when strNewVersion (dotted numbers) is later than strOldVersion.
        Public Shared Function StrVersionNumberIsLater(ByVal strOldVersion As String, ByVal strNewVersion As String) As Boolean
            Dim vstrOld As String() = If(strOldVersion, "").Trim().Split("."c)
            Dim vstrNew As String() = If(strNewVersion, "").Trim().Split("."c)
            For i As Integer = 0 To Math.Max(vstrOld.Length, vstrNew.Length) - 1
                Dim lngOld As Long = 0, lngNew As Long = 0
                If i < vstrOld.Length Then Long.TryParse(vstrOld(i), lngOld)
                If i < vstrNew.Length Then Long.TryParse(vstrNew(i), lngNew)
                If lngNew <> lngOld Then Return lngNew > lngOld
            Next
            Return False
        End Function

        ' The value as a quoted SQL text literal (single quotes doubled).
        Public Shared Function StrSql(ByVal strValue As String) As String
            Return "'" & If(strValue, "").Replace("'", "''") & "'"
        End Function

        ' A date as a Jet #date# literal; blnDateOnly leaves out the time.
        Public Shared Function StrSqlDate(ByVal dtValue As Date, ByVal blnDateOnly As Boolean) As String
            If blnDateOnly Then Return "#" & dtValue.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture) & "#"
            Return "#" & dtValue.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture) & "#"
        End Function

        ' StrSqlParam builds one value of an INSERT's VALUES list: the SQL literal followed by ", "
        ' unless blnLast is set on the list's last value.
        Public Shared Function StrSqlParam(ByVal strValue As String, Optional ByVal blnLast As Boolean = False) As String
            Return StrSql(strValue) & ListSeparator(blnLast)
        End Function

        ' Text cut to the column's intMaxLength characters.
        Public Shared Function StrSqlParam(ByVal strValue As String, ByVal intMaxLength As Integer, ByVal blnLast As Boolean) As String
            Return StrSqlParam(StrLeft(strValue, intMaxLength), blnLast)
        End Function

        Public Shared Function StrSqlParam(ByVal intValue As Integer, Optional ByVal blnLast As Boolean = False) As String
            Return intValue.ToString(Globalization.CultureInfo.InvariantCulture) & ListSeparator(blnLast)
        End Function

        Public Shared Function StrSqlParam(ByVal dblValue As Double, Optional ByVal blnLast As Boolean = False) As String
            Return dblValue.ToString(Globalization.CultureInfo.InvariantCulture) & ListSeparator(blnLast)
        End Function

        ' A Boolean as True/False, or as 1/0 with blnAsNumber.
        Public Shared Function StrSqlParam(ByVal blnValue As Boolean, ByVal blnLast As Boolean, Optional ByVal blnAsNumber As Boolean = False) As String
            If blnAsNumber Then Return If(blnValue, "1", "0") & ListSeparator(blnLast)
            Return If(blnValue, "True", "False") & ListSeparator(blnLast)
        End Function

        Public Shared Function StrSqlParam(ByVal dtValue As Date, ByVal blnLast As Boolean, Optional ByVal blnDateOnly As Boolean = False) As String
            Return StrSqlDate(dtValue, blnDateOnly) & ListSeparator(blnLast)
        End Function

        Private Shared Function ListSeparator(ByVal blnLast As Boolean) As String
            If blnLast Then Return String.Empty
            Return ", "
        End Function

        ' The message shown when an SQL statement fails: caption, error, and the statement.
        Public Shared Function StrSqlErrorMsg(ByVal strCaption As String, ByVal strError As String, ByVal strSql As String) As String
            Return strCaption & vbCrLf & vbCrLf & strError & vbCrLf & vbCrLf & "SQL: " & strSql
        End Function

        ' The string item stored in colItems under strKey, or strDefault when there is none.
        Public Shared Function CollStr(ByVal colItems As Microsoft.VisualBasic.Collection, ByVal strKey As String, ByVal strDefault As String) As String
            If colItems Is Nothing OrElse strKey Is Nothing OrElse Not colItems.Contains(strKey) Then Return strDefault
            Return CStr(colItems(strKey))
        End Function

    End Class

End Namespace
