' Stand-in for the data library's DataTable helpers.
Imports System.Globalization
Imports System.Text

Namespace Aldenor.Data

    Public NotInheritable Class SwDataTable

        Private Sub New()
        End Sub

        ''' <summary>
        ''' CSV text of a table: a header line of column names, then one line per row. Values with a
        ''' comma, quote or line break are quoted, and so is every value of the columns named in
        ''' lstTextColumns (part numbers that must stay text).
        ''' </summary>
        Public Shared Function ToCsvString(ByVal dt As DataTable, ByVal lstTextColumns As List(Of String)) As String
            Dim sb As New StringBuilder
            For i As Integer = 0 To dt.Columns.Count - 1
                If i > 0 Then sb.Append(",")
                sb.Append(CsvField(dt.Columns(i).ColumnName))
            Next
            sb.Append(vbCrLf)
            For Each row As DataRow In dt.Rows
                For i As Integer = 0 To dt.Columns.Count - 1
                    If i > 0 Then sb.Append(",")
                    Dim obj As Object = row(i)
                    Dim str As String = If(IsDBNull(obj), "", Convert.ToString(obj, CultureInfo.InvariantCulture))
                    If lstTextColumns IsNot Nothing AndAlso lstTextColumns.Contains(dt.Columns(i).ColumnName) AndAlso str <> "" Then
                        sb.Append("""" & str.Replace("""", """""") & """")
                    Else
                        sb.Append(CsvField(str))
                    End If
                Next
                sb.Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function

        Private Shared Function CsvField(ByVal str As String) As String
            If str.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then Return str
            Return """" & str.Replace("""", """""") & """"
        End Function

    End Class

End Namespace
