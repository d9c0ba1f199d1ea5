' Stand-in for the data library's keyed row lookup over a DataTable.
Namespace Aldenor.Data

    Public Class SwLookupTable

        Private mdt As DataTable
        Private mdicIndexes As New Dictionary(Of String, Dictionary(Of String, DataRow))

        ''' <summary>When True, a lookup on a column the table lacks returns Nothing without error text.</summary>
        Public Property IgnoreErrors As Boolean

        Public Sub New(ByVal dt As DataTable)
            mdt = dt
        End Sub

        ''' <summary>First row whose column equals the value exactly; Nothing when there is none.</summary>
        Public Function FindRow(ByVal strColumn As String, ByVal strValue As String, ByRef strError As String) As DataRow
            Return Find(strColumn, strValue, False, strError)
        End Function

        Public Function FindRowCaseInsensitive(ByVal strColumn As String, ByVal strValue As String, ByRef strError As String) As DataRow
            Return Find(strColumn, strValue, True, strError)
        End Function

        Private Function Find(ByVal strColumn As String, ByVal strValue As String, ByVal blnIgnoreCase As Boolean, ByRef strError As String) As DataRow
            If mdt Is Nothing OrElse Not mdt.Columns.Contains(strColumn) Then
                If Not IgnoreErrors Then strError = "Column '" & strColumn & "' does not belong to table " & If(mdt Is Nothing, "", mdt.TableName) & "."
                Return Nothing
            End If
            Dim strIndexKey As String = If(blnIgnoreCase, "i:", "s:") & strColumn
            Dim dicIndex As Dictionary(Of String, DataRow) = Nothing
            If Not mdicIndexes.TryGetValue(strIndexKey, dicIndex) Then
                dicIndex = New Dictionary(Of String, DataRow)(If(blnIgnoreCase, StringComparer.OrdinalIgnoreCase, StringComparer.Ordinal))
                For Each row As DataRow In mdt.Rows
                    Dim strKey As String = SwDataRow.GetStringValue(row, strColumn)
                    If Not dicIndex.ContainsKey(strKey) Then dicIndex.Add(strKey, row)
                Next
                mdicIndexes.Add(strIndexKey, dicIndex)
            End If
            Dim rowFound As DataRow = Nothing
            If dicIndex.TryGetValue(If(strValue, ""), rowFound) Then Return rowFound
            Return Nothing
        End Function

    End Class

End Namespace
