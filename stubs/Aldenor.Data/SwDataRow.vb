' Stand-in for the data library's typed row readers: a missing row, missing column, Null or
' unconvertible value gives the default the caller passes.
Imports System.Globalization

Namespace Aldenor.Data

    Public NotInheritable Class SwDataRow

        Private Sub New()
        End Sub

        ''' <summary>The value of a column, or Nothing when the row, column or value is missing.</summary>
        Private Shared Function RawValue(ByVal row As DataRow, ByVal strColumn As String) As Object
            If Not RawColumnExists(row, strColumn) Then Return Nothing
            Dim obj As Object = row(strColumn)
            If obj Is Nothing OrElse IsDBNull(obj) Then Return Nothing
            Return obj
        End Function

        Public Shared Function GetStringValue(ByVal row As DataRow, ByVal strColumn As String, _
                Optional ByVal strDefaultIfNull As String = "", Optional ByVal strDefaultIfMissing As String = "") As String
            Dim obj As Object = RawValue(row, strColumn)
            If obj Is Nothing Then Return If(RawColumnExists(row, strColumn), strDefaultIfNull, strDefaultIfMissing)
            Return Convert.ToString(obj)
        End Function

        Public Shared Function GetIntegerValue(ByVal row As DataRow, ByVal strColumn As String, _
                Optional ByVal intDefaultIfNull As Integer = 0, Optional ByVal intDefaultIfMissing As Integer = 0) As Integer
            Dim obj As Object = RawValue(row, strColumn)
            If obj Is Nothing Then Return If(RawColumnExists(row, strColumn), intDefaultIfNull, intDefaultIfMissing)
            Dim dbl As Double
            If TypeOf obj Is Boolean Then Return If(CBool(obj), -1, 0)
            If Double.TryParse(Convert.ToString(obj, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then
                Return CInt(dbl)
            End If
            Return intDefaultIfNull
        End Function

        Public Shared Function GetDoubleValue(ByVal row As DataRow, ByVal strColumn As String, _
                Optional ByVal dblDefaultIfNull As Double = 0, Optional ByVal dblDefaultIfMissing As Double = 0) As Double
            Dim obj As Object = RawValue(row, strColumn)
            If obj Is Nothing Then Return If(RawColumnExists(row, strColumn), dblDefaultIfNull, dblDefaultIfMissing)
            Dim dbl As Double
            If Double.TryParse(Convert.ToString(obj, CultureInfo.InvariantCulture), NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then
                Return dbl
            End If
            Return dblDefaultIfNull
        End Function

        ''' <summary>True for a true/non-zero value (Jet stores True as -1, SQLite as 1) or the text "True"/"Yes".</summary>
        Public Shared Function GetBooleanValue(ByVal row As DataRow, ByVal strColumn As String, _
                Optional ByVal blnDefaultIfNull As Boolean = False, Optional ByVal blnDefaultIfMissing As Boolean = False) As Boolean
            Dim obj As Object = RawValue(row, strColumn)
            If obj Is Nothing Then Return If(RawColumnExists(row, strColumn), blnDefaultIfNull, blnDefaultIfMissing)
            If TypeOf obj Is Boolean Then Return CBool(obj)
            Dim str As String = Convert.ToString(obj, CultureInfo.InvariantCulture).Trim
            Dim dbl As Double
            If Double.TryParse(str, NumberStyles.Float, CultureInfo.InvariantCulture, dbl) Then Return dbl <> 0
            If String.Compare(str, "True", True) = 0 OrElse String.Compare(str, "Yes", True) = 0 Then Return True
            If String.Compare(str, "False", True) = 0 OrElse String.Compare(str, "No", True) = 0 Then Return False
            Return blnDefaultIfNull
        End Function

        Public Shared Function GetDateValue(ByVal row As DataRow, ByVal strColumn As String, _
                Optional ByVal dtDefaultIfNull As Date = Nothing, Optional ByVal dtDefaultIfMissing As Date = Nothing) As Date
            Dim obj As Object = RawValue(row, strColumn)
            If obj Is Nothing Then Return If(RawColumnExists(row, strColumn), dtDefaultIfNull, dtDefaultIfMissing)
            If TypeOf obj Is Date Then Return CDate(obj)
            Dim dt As Date
            If Date.TryParse(Convert.ToString(obj, CultureInfo.InvariantCulture), CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
            Return dtDefaultIfNull
        End Function

        Private Shared Function RawColumnExists(ByVal row As DataRow, ByVal strColumn As String) As Boolean
            Return row IsNot Nothing AndAlso row.Table IsNot Nothing AndAlso row.Table.Columns.Contains(strColumn)
        End Function

    End Class

End Namespace
