' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): a shape on
' a page, in a group or in a stencil (a master's shape), with its named cells and text.
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Visio

    Public Class Shape
        Private mintID As Integer
        Private mstrName As String
        Private mstrText As String = ""
        Private mstrMasterName As String = ""
        Private mcolCells As New Dictionary(Of String, Cell)(StringComparer.OrdinalIgnoreCase)
        Private mlstCellOrder As New List(Of Cell)
        Private mshpsShapes As Shapes
        Friend ParentShapes As Shapes
        Friend OwnerDocument As Document

        Friend Sub New(ByVal doc As Document, ByVal intID As Integer, ByVal strName As String)
            OwnerDocument = doc
            mintID = intID
            mstrName = strName
            mshpsShapes = New Shapes(Me)
        End Sub

        Public Property ID() As Integer
            Get
                Return mintID
            End Get
            Friend Set(ByVal value As Integer)
                mintID = value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return mstrName
            End Get
            Set(ByVal value As String)
                mstrName = value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return mstrText
            End Get
            Set(ByVal value As String)
                mstrText = If(value, "")
            End Set
        End Property

        Public ReadOnly Property Shapes() As Shapes
            Get
                Return mshpsShapes
            End Get
        End Property

        Public ReadOnly Property Document() As Document
            Get
                Return OwnerDocument
            End Get
        End Property

        Public ReadOnly Property ContainingPage() As Page
            Get
                Dim shps As Shapes = ParentShapes
                Do While shps IsNot Nothing
                    If shps.OwnerPage IsNot Nothing Then Return shps.OwnerPage
                    If shps.OwnerShape Is Nothing Then Exit Do
                    shps = shps.OwnerShape.ParentShapes
                Loop
                Return Nothing
            End Get
        End Property

        ' Prop. and User. cells exist only when the shape has those rows; the built-in cells
        ' (Height, PinX, Char.Size, …) always exist, with formula 0 until set.
        Public ReadOnly Property Cells(ByVal localeSpecificCellName As String) As Cell
            Get
                Dim c As Cell = Nothing
                If mcolCells.TryGetValue(localeSpecificCellName, c) Then Return c
                If IsRowCell(localeSpecificCellName) Then
                    Throw New COMException("Unexpected end of file. Cell '" & localeSpecificCellName & "' not found on shape '" & mstrName & "'.")
                End If
                ' Any name without a Prop. or User. prefix gets a new cell with formula 0 on first
                ' use, so a misspelled built-in name still returns a cell here; Visio instead
                ' raises an error for any cell name the shape does not have.
                Return AddCell(localeSpecificCellName, "0")
            End Get
        End Property

        Public ReadOnly Property CellsSRC(ByVal Section As Short, ByVal Row As Short, ByVal Column As Short) As Cell
            Get
                Dim strName As String = "SRC(" & Section & "," & Row & "," & Column & ")"
                Dim c As Cell = Nothing
                If mcolCells.TryGetValue(strName, c) Then Return c
                ' Any section, row and column yields a cell here, created with formula 0 on first
                ' use; Visio raises an error when the shape has no such section or row.
                Return AddCell(strName, "0")
            End Get
        End Property

        Public ReadOnly Property CellExists(ByVal localeSpecificCellName As String, ByVal fExistsLocally As Short) As Short
            Get
                ' Any name without a Prop. or User. prefix reports as existing here, even a
                ' misspelled one, and fExistsLocally is ignored; Visio returns 0 for a cell the
                ' shape does not have.
                If mcolCells.ContainsKey(localeSpecificCellName) OrElse Not IsRowCell(localeSpecificCellName) Then Return -1
                Return 0
            End Get
        End Property

        ' Adds a Prop. or User. row (section visSectionProp / visSectionUser) named strRowName.
        Public Function AddNamedRow(ByVal Section As Short, ByVal RowName As String, ByVal RowTag As Short) As Short
            Dim strPrefix As String
            Select Case Section
                Case VisSectionIndices.visSectionProp : strPrefix = "Prop."
                Case VisSectionIndices.visSectionUser : strPrefix = "User."
                Case Else : Throw New COMException("Section " & Section & " has no named rows.")
            End Select
            If mcolCells.ContainsKey(strPrefix & RowName) Then Throw New COMException("Row '" & strPrefix & RowName & "' already exists.")
            AddCell(strPrefix & RowName, """""")
            Dim intRow As Short = 0
            For Each c As Cell In mlstCellOrder
                If c.Name.StartsWith(strPrefix, StringComparison.OrdinalIgnoreCase) AndAlso c.Name.IndexOf("."c, strPrefix.Length) < 0 Then intRow += 1S
            Next
            Return CShort(intRow - 1)
        End Function

        Public Sub Delete()
            If ParentShapes IsNot Nothing Then ParentShapes.Remove(Me)
        End Sub

        Private Shared Function IsRowCell(ByVal strName As String) As Boolean
            Return strName.StartsWith("Prop.", StringComparison.OrdinalIgnoreCase) OrElse strName.StartsWith("User.", StringComparison.OrdinalIgnoreCase)
        End Function

        Friend Property MasterName() As String
            Get
                Return mstrMasterName
            End Get
            Set(ByVal value As String)
                mstrMasterName = value
            End Set
        End Property

        Friend Function AddCell(ByVal strName As String, ByVal strFormula As String) As Cell
            Dim c As New Cell(strName, strFormula)
            mcolCells(strName) = c
            mlstCellOrder.Add(c)
            Return c
        End Function

        ' A deep copy for doc, with new IDs taken from intNextID.
        Friend Function Clone(ByVal doc As Document, ByRef intNextID As Integer) As Shape
            Dim shp As New Shape(doc, intNextID, mstrName)
            intNextID += 1
            shp.mstrText = mstrText
            shp.mstrMasterName = mstrMasterName
            For Each c As Cell In mlstCellOrder
                shp.AddCell(c.Name, c.Formula)
            Next
            For Each shpChild As Shape In mshpsShapes
                shp.Shapes.Add(shpChild.Clone(doc, intNextID))
            Next
            Return shp
        End Function

        Friend Shared Function FromXml(ByVal doc As Document, ByVal x As XElement) As Shape
            Dim shp As New Shape(doc, CInt(If(CStr(x.Attribute("ID")), "0")), If(CStr(x.Attribute("Name")), ""))
            shp.mstrText = If(CStr(x.Attribute("Text")), "")
            shp.mstrMasterName = If(CStr(x.Attribute("Master")), "")
            shp.ReadCells(x)
            For Each xs As XElement In x.Elements("Shape")
                shp.Shapes.Add(FromXml(doc, xs))
            Next
            Return shp
        End Function

        Friend Function ToXml() As XElement
            Dim x As New XElement("Shape", New XAttribute("ID", mintID), New XAttribute("Name", mstrName))
            If mstrMasterName <> "" Then x.Add(New XAttribute("Master", mstrMasterName))
            If mstrText <> "" Then x.Add(New XAttribute("Text", mstrText))
            WriteCells(x)
            For Each shp As Shape In mshpsShapes
                x.Add(shp.ToXml())
            Next
            Return x
        End Function

        ' The <Cell N="…" F="…"/> children of x (a shape, page or document element), in file order.
        Friend Sub ReadCells(ByVal x As XElement)
            For Each xc As XElement In x.Elements("Cell")
                AddCell(CStr(xc.Attribute("N")), If(CStr(xc.Attribute("F")), ""))
            Next
        End Sub

        Friend Sub WriteCells(ByVal x As XElement)
            For Each c As Cell In mlstCellOrder
                x.Add(New XElement("Cell", New XAttribute("N", c.Name), New XAttribute("F", c.Formula)))
            Next
        End Sub

    End Class

    Public Class Shapes
        Inherits VisioCollection(Of Shape)

        Friend OwnerPage As Page
        Friend OwnerShape As Shape

        Friend Sub New(ByVal pg As Page)
            MyBase.New("shape", Function(shp) shp.Name)
            OwnerPage = pg
        End Sub

        Friend Sub New(ByVal shp As Shape)
            MyBase.New("shape", Function(shpItem) shpItem.Name)
            OwnerShape = shp
        End Sub

        Public ReadOnly Property ItemFromID(ByVal nID As Integer) As Shape
            Get
                For Each shp As Shape In mlstItems
                    If shp.ID = nID Then Return shp
                Next
                Throw New COMException("Invalid shape ID " & nID & ".")
            End Get
        End Property

        Friend Sub Add(ByVal shp As Shape)
            shp.ParentShapes = Me
            mlstItems.Add(shp)
        End Sub

        Friend Sub Remove(ByVal shp As Shape)
            mlstItems.Remove(shp)
            shp.ParentShapes = Nothing
        End Sub

        ' Largest shape ID here and in groups below.
        Friend Function MaxID() As Integer
            Dim intMax As Integer = 0
            For Each shp As Shape In mlstItems
                intMax = Math.Max(intMax, Math.Max(shp.ID, shp.Shapes.MaxID()))
            Next
            Return intMax
        End Function

    End Class

End Namespace
