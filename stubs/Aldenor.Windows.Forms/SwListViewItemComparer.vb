' Stand-in for the maker's Aldenor.Windows.Forms.SwListViewItemComparer (library not available): sorts
' ListView items by one column read as the given data type.
Namespace Aldenor.Windows.Forms
    Public Class SwListViewItemComparer
        Implements IComparer

        Public Enum ListViewItemDataTypes
            [String]
            [Date]
            FileSize
            LV_TYPESTRING_String
            LV_TYPESTRING_Integer
        End Enum

        Private mintColumn As Integer
        Private mDataType As ListViewItemDataTypes
        Private mblnDescending As Boolean

        Public Sub New(ByVal intColumn As Integer, ByVal dataType As ListViewItemDataTypes, ByVal blnDescending As Boolean)
            mintColumn = intColumn
            mDataType = dataType
            mblnDescending = blnDescending
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim strX As String = ColumnText(CType(x, ListViewItem))
            Dim strY As String = ColumnText(CType(y, ListViewItem))
            Dim intResult As Integer
            Select Case mDataType
                Case ListViewItemDataTypes.Date
                    intResult = Date.Compare(ParseDate(strX), ParseDate(strY))
                Case ListViewItemDataTypes.FileSize, ListViewItemDataTypes.LV_TYPESTRING_Integer
                    intResult = ParseNumber(strX).CompareTo(ParseNumber(strY))
                Case Else
                    intResult = String.Compare(strX, strY, StringComparison.CurrentCultureIgnoreCase)
            End Select
            If mblnDescending Then intResult = -intResult
            Return intResult
        End Function

        Private Function ColumnText(ByVal lvi As ListViewItem) As String
            If lvi Is Nothing OrElse mintColumn >= lvi.SubItems.Count Then Return ""
            Return lvi.SubItems(mintColumn).Text
        End Function

        Private Shared Function ParseDate(ByVal strText As String) As Date
            Dim dtm As Date
            If Date.TryParse(strText, dtm) Then Return dtm
            Return Date.MinValue
        End Function

        ' Reads the leading number of texts like "12", "1,024 KB" or "3.5 MB" (units scaled to bytes).
        Private Shared Function ParseNumber(ByVal strText As String) As Double
            Dim strTrim As String = strText.Trim()
            Dim intEnd As Integer = 0
            While intEnd < strTrim.Length AndAlso (Char.IsDigit(strTrim(intEnd)) OrElse "-.,".IndexOf(strTrim(intEnd)) >= 0)
                intEnd += 1
            End While
            Dim dbl As Double
            If Not Double.TryParse(strTrim.Substring(0, intEnd).Replace(",", ""), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, dbl) Then Return Double.MinValue
            Select Case strTrim.Substring(intEnd).Trim().ToUpperInvariant()
                Case "KB" : dbl *= 1024
                Case "MB" : dbl *= 1024 * 1024
                Case "GB" : dbl *= 1024.0 * 1024 * 1024
            End Select
            Return dbl
        End Function
    End Class
End Namespace
