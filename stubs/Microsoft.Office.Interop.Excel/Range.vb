' Stand-in for Excel's Range and Font (Microsoft.Office.Interop.Excel): a rectangle of cells on a
' stand-in worksheet; reads and writes go straight to the sheet's cells.
Namespace Microsoft.Office.Interop.Excel

    Public Class Range

        Friend Const MaxRows As Integer = 1048576
        Friend Const MaxColumns As Integer = 16384
        Private Enum RangeKind
            Cells
            Rows
            Columns
        End Enum

        Private mobjSheet As Worksheet
        Private mintR1, mintC1, mintR2, mintC2 As Integer
        Private menmKind As RangeKind = RangeKind.Cells

        Friend Sub New(ByVal ws As Worksheet, ByVal intR1 As Integer, ByVal intC1 As Integer, ByVal intR2 As Integer, ByVal intC2 As Integer)
            If intR1 < 1 OrElse intC1 < 1 OrElse intR2 < intR1 OrElse intC2 < intC1 Then Throw New ArgumentException("Invalid cell range.")
            mobjSheet = ws
            mintR1 = intR1 : mintC1 = intC1 : mintR2 = intR2 : mintC2 = intC2
        End Sub

        Public ReadOnly Property Row As Integer
            Get
                Return mintR1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return mintC1
            End Get
        End Property

        Friend ReadOnly Property LastRow As Integer
            Get
                Return mintR2
            End Get
        End Property

        Friend ReadOnly Property LastColumn As Integer
            Get
                Return mintC2
            End Get
        End Property

        ' Rows.Count counts rows, Columns.Count columns, otherwise cells.
        Public ReadOnly Property Count As Integer
            Get
                Select Case menmKind
                    Case RangeKind.Rows : Return mintR2 - mintR1 + 1
                    Case RangeKind.Columns : Return mintC2 - mintC1 + 1
                    Case Else : Return (mintR2 - mintR1 + 1) * (mintC2 - mintC1 + 1)
                End Select
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(mobjSheet, mintR1, mintC1, mintR2, mintC2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Dim rng As New Range(mobjSheet, mintR1, mintC1, mintR2, mintC2)
                rng.menmKind = RangeKind.Rows
                Return rng
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Dim rng As New Range(mobjSheet, mintR1, mintC1, mintR2, mintC2)
                rng.menmKind = RangeKind.Columns
                Return rng
            End Get
        End Property

        ' Item(row, column) counts from this range's top left cell (1, 1); Item(n) alone counts
        ' along rows (or picks the n-th row/column of Rows/Columns).
        Default Public ReadOnly Property Item(ByVal RowIndex As Object, Optional ByVal ColumnIndex As Object = Nothing) As Range
            Get
                Dim intR As Integer = CInt(RowIndex)
                If ColumnIndex IsNot Nothing Then
                    Return New Range(mobjSheet, mintR1 + intR - 1, mintC1 + CInt(ColumnIndex) - 1, mintR1 + intR - 1, mintC1 + CInt(ColumnIndex) - 1)
                End If
                Select Case menmKind
                    Case RangeKind.Rows : Return New Range(mobjSheet, mintR1 + intR - 1, mintC1, mintR1 + intR - 1, mintC2)
                    Case RangeKind.Columns : Return New Range(mobjSheet, mintR1, mintC1 + intR - 1, mintR2, mintC1 + intR - 1)
                End Select
                Dim intWidth As Integer = mintC2 - mintC1 + 1
                Dim intRow As Integer = mintR1 + (intR - 1) \ intWidth, intCol As Integer = mintC1 + (intR - 1) Mod intWidth
                Return New Range(mobjSheet, intRow, intCol, intRow, intCol)
            End Get
        End Property

        ' One cell: its value (Nothing when empty). More cells: a 1-based Object(,) array.
        ' Setting a single value fills every cell; setting an array fills cell by cell.
        Public Property Value As Object
            Get
                If mintR1 = mintR2 AndAlso mintC1 = mintC2 Then Return mobjSheet.GetCellValue(mintR1, mintC1)
                Dim objValues(,) As Object = CType(Array.CreateInstance(GetType(Object), New Integer() {mintR2 - mintR1 + 1, mintC2 - mintC1 + 1}, New Integer() {1, 1}), Object(,))
                For Each kv As KeyValuePair(Of Long, CellData) In mobjSheet.CellsIn(mintR1, mintC1, mintR2, mintC2)
                    objValues(CInt(kv.Key \ 65536) - mintR1 + 1, CInt(kv.Key Mod 65536) - mintC1 + 1) = kv.Value.Value
                Next
                Return objValues
            End Get
            Set(ByVal objValue As Object)
                ' An array smaller than the range leaves the remaining cells unchanged, where
                ' Excel writes #N/A into them. A one-dimensional array fills each cell with its
                ' ToString text instead of filling a row.
                If TypeOf objValue Is Array AndAlso CType(objValue, Array).Rank = 2 Then
                    Dim arr As Array = CType(objValue, Array)
                    For intR As Integer = 0 To Math.Min(arr.GetLength(0), mintR2 - mintR1 + 1) - 1
                        For intC As Integer = 0 To Math.Min(arr.GetLength(1), mintC2 - mintC1 + 1) - 1
                            mobjSheet.SetCellValue(mintR1 + intR, mintC1 + intC, arr.GetValue(arr.GetLowerBound(0) + intR, arr.GetLowerBound(1) + intC))
                        Next
                    Next
                ElseIf objValue Is Nothing OrElse (TypeOf objValue Is String AndAlso CStr(objValue) = "") Then
                    For Each kv As KeyValuePair(Of Long, CellData) In mobjSheet.CellsIn(mintR1, mintC1, mintR2, mintC2)
                        mobjSheet.SetCellValue(CInt(kv.Key \ 65536), CInt(kv.Key Mod 65536), Nothing)
                    Next
                Else
                    For intR As Integer = mintR1 To mintR2
                        For intC As Integer = mintC1 To mintC2
                            mobjSheet.SetCellValue(intR, intC, objValue)
                        Next
                    Next
                End If
            End Set
        End Property

        ' The top left cell's value as text.
        Public ReadOnly Property Text As String
            Get
                ' The value is unformatted: numbers in invariant form, no number format and no
                ' #### for narrow columns. Excel's Text gives the displayed text instead, and Null
                ' for several cells whose texts differ.
                Return Worksheet.CellText(mobjSheet.GetCellValue(mintR1, mintC1))
            End Get
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Public Property ColumnWidth As Double
            Get
                ' Only the first column is read, where Excel gives Null if the columns' widths
                ' differ.
                Return mobjSheet.GetColumnWidth(mintC1)
            End Get
            Set(ByVal dblWidth As Double)
                For intC As Integer = mintC1 To mintC2
                    mobjSheet.SetColumnWidth(intC, dblWidth)
                Next
            End Set
        End Property

        ' Each column gets the width of its longest text (in characters, as ColumnWidth counts).
        Public Sub AutoFit()
            For intC As Integer = mintC1 To mintC2
                Dim intLongest As Integer = 0
                For Each kv As KeyValuePair(Of Long, CellData) In mobjSheet.CellsIn(mintR1, intC, mintR2, intC)
                    ' Counts characters, plus one for bold, instead of measuring the text in its
                    ' font as Excel does.
                    intLongest = Math.Max(intLongest, Worksheet.CellText(kv.Value.Value).Length + If(kv.Value.Bold, 1, 0))
                Next
                mobjSheet.SetColumnWidth(intC, If(intLongest = 0, Worksheet.StandardWidth, intLongest + 1))
            Next
        End Sub

        Friend Sub SetBold(ByVal blnBold As Boolean)
            Dim intR2 As Integer = mintR2, intC2 As Integer = mintC2
            If mintR2 = MaxRows OrElse mintC2 = MaxColumns Then
                ' A whole row or column: only as far as the sheet is used.
                Dim rngUsed As Range = mobjSheet.UsedRange
                ' Cells written later beyond the used range therefore stay plain, unlike Excel,
                ' where a bold whole row or column applies to them too.
                intR2 = Math.Min(mintR2, rngUsed.LastRow) : intC2 = Math.Min(mintC2, rngUsed.LastColumn)
            End If
            For intR As Integer = mintR1 To intR2
                For intC As Integer = mintC1 To intC2
                    mobjSheet.SetCellBold(intR, intC, blnBold)
                Next
            Next
        End Sub

        Friend Function GetBold() As Boolean
            Dim objCell As CellData = mobjSheet.GetCell(mintR1, mintC1)
            Return objCell IsNot Nothing AndAlso objCell.Bold
        End Function

    End Class

    Public Class Font
        Private mobjRange As Range

        Friend Sub New(ByVal rng As Range)
            mobjRange = rng
        End Sub

        Public Property Bold As Object
            Get
                ' Only the top left cell is read, where Excel gives Null for a range that mixes
                ' bold and plain cells.
                Return mobjRange.GetBold()
            End Get
            Set(ByVal objValue As Object)
                mobjRange.SetBold(CBool(objValue))
            End Set
        End Property
    End Class

End Namespace
