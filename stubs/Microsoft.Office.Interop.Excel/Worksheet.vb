' Stand-in for Excel's worksheet and page setup (Microsoft.Office.Interop.Excel): a sheet holds its
' cells (value and bold) and column widths in memory; Workbook.vb reads and writes them as XML.
Imports System.Globalization
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Excel

    Friend Class CellData
        Public Value As Object
        Public Bold As Boolean
    End Class

    Public Class PageSetup
        Public Property Orientation As XlPageOrientation = XlPageOrientation.xlPortrait
        Public Property PrintTitleRows As String = ""
        Public Property Zoom As Object = 100
        Public Property FitToPagesWide As Object = 1
        Public Property FitToPagesTall As Object = False
    End Class

    Public Class Worksheet

        Private mobjWorkbook As Workbook
        Private mdicCells As New Dictionary(Of Long, CellData)
        Private mdicColumnWidths As New Dictionary(Of Integer, Double)
        Private mobjPageSetup As New PageSetup
        Public Property Name As String = ""
        ''' <summary>
        ''' Any value is accepted, including hiding the last visible sheet, which Excel refuses with
        ''' an error.
        ''' </summary>
        Public Property Visible As XlSheetVisibility = XlSheetVisibility.xlSheetVisible

        Friend Const StandardWidth As Double = 8.43

        Friend Sub New(ByVal objWorkbook As Workbook)
            mobjWorkbook = objWorkbook
        End Sub

        ' The workbook; Nothing once the sheet is deleted.
        Public ReadOnly Property Parent As Workbook
            Get
                Return mobjWorkbook
            End Get
        End Property

        Public ReadOnly Property Application As Application
            Get
                Return If(mobjWorkbook Is Nothing, Nothing, mobjWorkbook.Application)
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Dim i As Integer = 1
                For Each ws As Worksheet In mobjWorkbook.Worksheets
                    If ws Is Me Then Return i
                    i += 1
                Next
                Return 0
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return mobjPageSetup
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Global.Microsoft.Office.Interop.Excel.Range.MaxRows, Global.Microsoft.Office.Interop.Excel.Range.MaxColumns)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Cells.Rows
            End Get
        End Property

        ' Range("A1"), Range("A1:C4") or Range(cell1, cell2).
        Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
            Get
                Dim rng1 As Range = ToRange(Cell1)
                If Cell2 Is Nothing Then Return rng1
                Dim rng2 As Range = ToRange(Cell2)
                Return New Range(Me, Math.Min(rng1.Row, rng2.Row), Math.Min(rng1.Column, rng2.Column), _
                    Math.Max(rng1.LastRow, rng2.LastRow), Math.Max(rng1.LastColumn, rng2.LastColumn))
            End Get
        End Property

        ' From the first to the last used cell; A1 alone on an empty sheet.
        Public ReadOnly Property UsedRange As Range
            Get
                If mdicCells.Count = 0 Then Return New Range(Me, 1, 1, 1, 1)
                Dim intR1 As Integer = Integer.MaxValue, intC1 As Integer = Integer.MaxValue, intR2, intC2 As Integer
                For Each lngKey As Long In mdicCells.Keys
                    Dim intR As Integer = CInt(lngKey \ 65536), intC As Integer = CInt(lngKey Mod 65536)
                    intR1 = Math.Min(intR1, intR) : intR2 = Math.Max(intR2, intR)
                    intC1 = Math.Min(intC1, intC) : intC2 = Math.Max(intC2, intC)
                Next
                Return New Range(Me, intR1, intC1, intR2, intC2)
            End Get
        End Property

        Public Sub Activate()
            mobjWorkbook.mobjActiveSheet = Me
        End Sub

        Public Sub Delete()
            ' There is no prompt and no check, so the last sheet or the last visible sheet can be
            ' removed. Excel refuses that, and asks first when DisplayAlerts is True.
            mobjWorkbook.Worksheets.Remove(Me)
            If mobjWorkbook.mobjActiveSheet Is Me Then mobjWorkbook.mobjActiveSheet = Nothing
            mobjWorkbook = Nothing
        End Sub

        Private Function ToRange(ByVal objCell As Object) As Range
            If TypeOf objCell Is Range Then Return CType(objCell, Range)
            ' Whole rows or columns such as "A:A" or "1:3", defined names and comma-separated
            ' areas throw here, though Excel accepts them.
            Dim strParts() As String = CStr(objCell).Replace("$", "").Split(":"c)
            Dim intR1, intC1, intR2, intC2 As Integer
            ParseAddress(strParts(0), intR1, intC1)
            ParseAddress(strParts(strParts.Length - 1), intR2, intC2)
            Return New Range(Me, intR1, intC1, intR2, intC2)
        End Function

        Private Shared Sub ParseAddress(ByVal strAddress As String, ByRef intRow As Integer, ByRef intCol As Integer)
            Dim i As Integer = 0
            intCol = 0
            strAddress = strAddress.Trim.ToUpper
            Do While i < strAddress.Length AndAlso Char.IsLetter(strAddress(i))
                intCol = intCol * 26 + (AscW(strAddress(i)) - AscW("A"c) + 1)
                i += 1
            Loop
            If i = 0 OrElse i = strAddress.Length OrElse Not Integer.TryParse(strAddress.Substring(i), intRow) Then
                Throw New ArgumentException("'" & strAddress & "' is not a cell address.")
            End If
        End Sub

        Friend Function GetCell(ByVal intRow As Integer, ByVal intCol As Integer) As CellData
            Dim objCell As CellData = Nothing
            mdicCells.TryGetValue(CLng(intRow) * 65536 + intCol, objCell)
            Return objCell
        End Function

        Friend Function GetCellValue(ByVal intRow As Integer, ByVal intCol As Integer) As Object
            Dim objCell As CellData = GetCell(intRow, intCol)
            Return If(objCell Is Nothing, Nothing, objCell.Value)
        End Function

        ' An empty value ("" or Nothing) empties the cell but keeps its bold.
        Friend Sub SetCellValue(ByVal intRow As Integer, ByVal intCol As Integer, ByVal objValue As Object)
            If TypeOf objValue Is DBNull Then objValue = Nothing
            If TypeOf objValue Is String AndAlso CStr(objValue) = "" Then objValue = Nothing
            Dim lngKey As Long = CLng(intRow) * 65536 + intCol
            Dim objCell As CellData = Nothing
            If Not mdicCells.TryGetValue(lngKey, objCell) Then
                If objValue Is Nothing Then Return
                objCell = New CellData
                mdicCells(lngKey) = objCell
            End If
            ' Strings are kept as given, where Excel would turn "12" into a number and "=..." into
            ' a formula.
            If objValue IsNot Nothing AndAlso Not (TypeOf objValue Is String OrElse TypeOf objValue Is Boolean OrElse TypeOf objValue Is Date) Then
                Try
                    objValue = Convert.ToDouble(objValue, CultureInfo.InvariantCulture)
                Catch ex As Exception
                    objValue = objValue.ToString
                End Try
            End If
            objCell.Value = objValue
            If objValue Is Nothing AndAlso Not objCell.Bold Then mdicCells.Remove(lngKey)
        End Sub

        Friend Sub SetCellBold(ByVal intRow As Integer, ByVal intCol As Integer, ByVal blnBold As Boolean)
            Dim objCell As CellData = GetCell(intRow, intCol)
            If objCell Is Nothing Then
                If Not blnBold Then Return
                objCell = New CellData
                mdicCells(CLng(intRow) * 65536 + intCol) = objCell
            End If
            objCell.Bold = blnBold
        End Sub

        ' The used cells inside the given rows and columns.
        Friend Function CellsIn(ByVal intR1 As Integer, ByVal intC1 As Integer, ByVal intR2 As Integer, ByVal intC2 As Integer) As List(Of KeyValuePair(Of Long, CellData))
            Return mdicCells.Where(Function(kv) kv.Key \ 65536 >= intR1 AndAlso kv.Key \ 65536 <= intR2 AndAlso _
                kv.Key Mod 65536 >= intC1 AndAlso kv.Key Mod 65536 <= intC2).ToList()
        End Function

        Friend Function GetColumnWidth(ByVal intCol As Integer) As Double
            Dim dbl As Double
            If mdicColumnWidths.TryGetValue(intCol, dbl) Then Return dbl
            Return StandardWidth
        End Function

        Friend Sub SetColumnWidth(ByVal intCol As Integer, ByVal dblWidth As Double)
            mdicColumnWidths(intCol) = dblWidth
        End Sub

        Friend Shared Function CellText(ByVal objValue As Object) As String
            If objValue Is Nothing Then Return ""
            If TypeOf objValue Is Double Then Return CDbl(objValue).ToString(CultureInfo.InvariantCulture)
            If TypeOf objValue Is Date Then Return CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return objValue.ToString
        End Function

        Friend Function ToCsv() As String
            Dim sb As New System.Text.StringBuilder
            Dim rng As Range = UsedRange
            For intR As Integer = 1 To rng.LastRow
                Dim lst As New List(Of String)
                For intC As Integer = 1 To rng.LastColumn
                    ' Values are written as CellText gives them (invariant numbers, yyyy-MM-dd
                    ' HH:mm:ss dates), not in the displayed format Excel writes to CSV.
                    Dim str As String = CellText(GetCellValue(intR, intC))
                    If str.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then str = """" & str.Replace("""", """""") & """"
                    lst.Add(str)
                Next
                sb.AppendLine(String.Join(",", lst))
            Next
            Return sb.ToString
        End Function

        Friend Function ToXml() As XElement
            Dim xSheet As New XElement("Worksheet", New XAttribute("Name", Name), _
                New XAttribute("Visible", CInt(Visible)), New XAttribute("Orientation", CInt(mobjPageSetup.Orientation)))
            ' Zoom and the FitToPages settings are not stored, so they return to their defaults
            ' after saving and reopening, unlike a real Excel file.
            If mobjPageSetup.PrintTitleRows <> "" Then xSheet.Add(New XAttribute("PrintTitleRows", mobjPageSetup.PrintTitleRows))
            For Each kv As KeyValuePair(Of Integer, Double) In mdicColumnWidths.OrderBy(Function(k) k.Key)
                xSheet.Add(New XElement("Column", New XAttribute("Index", kv.Key), New XAttribute("Width", kv.Value.ToString(CultureInfo.InvariantCulture))))
            Next
            For Each kv As KeyValuePair(Of Long, CellData) In mdicCells.OrderBy(Function(k) k.Key)
                Dim xCell As New XElement("Cell", New XAttribute("Row", kv.Key \ 65536), New XAttribute("Column", kv.Key Mod 65536))
                If TypeOf kv.Value.Value Is Double Then xCell.Add(New XAttribute("Type", "Number"))
                If TypeOf kv.Value.Value Is Boolean Then xCell.Add(New XAttribute("Type", "Boolean"))
                If TypeOf kv.Value.Value Is Date Then xCell.Add(New XAttribute("Type", "Date"))
                If kv.Value.Bold Then xCell.Add(New XAttribute("Bold", "1"))
                xCell.Value = CellText(kv.Value.Value)
                xSheet.Add(xCell)
            Next
            Return xSheet
        End Function

        Friend Sub ReadXml(ByVal xSheet As XElement)
            Name = CStr(xSheet.Attribute("Name"))
            If xSheet.Attribute("Visible") IsNot Nothing Then Visible = CType(CInt(xSheet.Attribute("Visible")), XlSheetVisibility)
            If xSheet.Attribute("Orientation") IsNot Nothing Then mobjPageSetup.Orientation = CType(CInt(xSheet.Attribute("Orientation")), XlPageOrientation)
            If xSheet.Attribute("PrintTitleRows") IsNot Nothing Then mobjPageSetup.PrintTitleRows = CStr(xSheet.Attribute("PrintTitleRows"))
            For Each xCol As XElement In xSheet.Elements("Column")
                mdicColumnWidths(CInt(xCol.Attribute("Index"))) = Double.Parse(CStr(xCol.Attribute("Width")), CultureInfo.InvariantCulture)
            Next
            For Each xCell As XElement In xSheet.Elements("Cell")
                Dim intR As Integer = CInt(xCell.Attribute("Row")), intC As Integer = CInt(xCell.Attribute("Column"))
                Dim objValue As Object = xCell.Value
                Select Case CStr(xCell.Attribute("Type"))
                    Case "Number" : objValue = Double.Parse(xCell.Value, CultureInfo.InvariantCulture)
                    Case "Boolean" : objValue = Boolean.Parse(xCell.Value)
                    Case "Date" : objValue = Date.Parse(xCell.Value, CultureInfo.InvariantCulture)
                End Select
                SetCellValue(intR, intC, objValue)
                If CStr(xCell.Attribute("Bold")) = "1" Then SetCellBold(intR, intC, True)
            Next
        End Sub

    End Class

End Namespace
