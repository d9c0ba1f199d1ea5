' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): pages of a
' drawing and the masters of a stencil. Drop copies a master's shape onto a page; Print appends a
' line to the spool file (see Document.SpoolPrint).
Imports System.Runtime.InteropServices
Imports System.Xml.Linq

Namespace Microsoft.Office.Interop.Visio

    Public Class IVPage
        Private mintID As Integer
        Private mstrName As String
        Private mshpsShapes As Shapes
        Private mshpPageSheet As Shape
        Friend OwnerDocument As Document

        Friend Sub New(ByVal doc As Document, ByVal intID As Integer, ByVal strName As String)
            OwnerDocument = doc
            mintID = intID
            mstrName = strName
            mshpsShapes = New Shapes(CType(Me, Page))
            mshpPageSheet = New Shape(doc, 0, "ThePage")
        End Sub

        Public ReadOnly Property ID() As Integer
            Get
                Return mintID
            End Get
        End Property

        Public Property Name() As String
            Get
                Return mstrName
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then Throw New COMException("A page name can't be empty.")
                mstrName = value
            End Set
        End Property

        Public ReadOnly Property Shapes() As Shapes
            Get
                Return mshpsShapes
            End Get
        End Property

        ' The page's own cells (Prop., User., PageWidth, …).
        Public ReadOnly Property PageSheet() As Shape
            Get
                Return mshpPageSheet
            End Get
        End Property

        Public ReadOnly Property Document() As Document
            Get
                Return OwnerDocument
            End Get
        End Property

        ' Copies the master's shape (or a shape) onto the page with its pin at (x, y). A second
        ' drop of the same master gets the name "<master>.<ID>", as Visio names them.
        Public Function Drop(ByVal ObjectToDrop As Object, ByVal xPos As Double, ByVal yPos As Double) As Shape
            Dim shpSource As Shape
            Dim strMasterName As String = ""
            If TypeOf ObjectToDrop Is Master Then
                Dim mst As Master = CType(ObjectToDrop, Master)
                shpSource = mst.Shape
                strMasterName = mst.Name
                If OwnerDocument.Masters.Find(mst.Name) Is Nothing Then
                    Dim intMasterID As Integer = 1
                    OwnerDocument.Masters.Add(New Master(shpSource.Clone(OwnerDocument, intMasterID)))
                End If
            ElseIf TypeOf ObjectToDrop Is Shape Then
                shpSource = CType(ObjectToDrop, Shape)
            Else
                ' Only a Master or a Shape is accepted here, and anything else raises a
                ' COMException; Visio's Page.Drop also takes a Selection or a master shortcut,
                ' which this stub rejects.
                Throw New COMException("Only a master or a shape can be dropped.")
            End If
            Dim intNextID As Integer = mshpsShapes.MaxID() + 1
            Dim shp As Shape = shpSource.Clone(OwnerDocument, intNextID)
            If strMasterName <> "" Then shp.MasterName = strMasterName
            If mshpsShapes.Find(shp.Name) IsNot Nothing Then shp.Name = shp.Name & "." & shp.ID
            shp.Cells("PinX").ResultIU = xPos
            shp.Cells("PinY").ResultIU = yPos
            mshpsShapes.Add(shp)
            Return shp
        End Function

        Public Sub Print()
            OwnerDocument.SpoolPrint(CType(Me, Page))
        End Sub

        Friend Shared Function FromXml(ByVal doc As Document, ByVal x As XElement) As Page
            Dim pg As New Page(doc, CInt(If(CStr(x.Attribute("ID")), "0")), If(CStr(x.Attribute("Name")), ""))
            pg.PageSheet.ReadCells(x)
            For Each xs As XElement In x.Elements("Shape")
                pg.Shapes.Add(Shape.FromXml(doc, xs))
            Next
            Return pg
        End Function

        Friend Function ToXml() As XElement
            Dim x As New XElement("Page", New XAttribute("ID", mintID), New XAttribute("Name", mstrName))
            mshpPageSheet.WriteCells(x)
            For Each shp As Shape In mshpsShapes
                x.Add(shp.ToXml())
            Next
            Return x
        End Function

    End Class

    Public Class Page
        Inherits IVPage

        Friend Sub New(ByVal doc As Document, ByVal intID As Integer, ByVal strName As String)
            MyBase.New(doc, intID, strName)
        End Sub
    End Class

    Public Class Pages
        Inherits VisioCollection(Of Page)

        Private mdocDocument As Document

        Friend Sub New(ByVal doc As Document)
            MyBase.New("page", Function(pg) pg.Name)
            mdocDocument = doc
        End Sub

        Public ReadOnly Property ItemFromID(ByVal nID As Integer) As Page
            Get
                For Each pg As Page In mlstItems
                    If pg.ID = nID Then Return pg
                Next
                Throw New COMException("Invalid page ID " & nID & ".")
            End Get
        End Property

        ' A new last page "Page-<n>", shown in the document's window.
        Public Function Add() As Page
            Dim intID As Integer = 0
            For Each pgOld As Page In mlstItems
                intID = Math.Max(intID, pgOld.ID + 1)
            Next
            Dim pg As New Page(mdocDocument, intID, "Page-" & (mlstItems.Count + 1))
            Append(pg)
            If mdocDocument.Window IsNot Nothing Then mdocDocument.Window.Page = pg
            Return pg
        End Function

        Friend Sub Append(ByVal pg As Page)
            mlstItems.Add(pg)
        End Sub

    End Class

    Public Class Master
        Private mshpShape As Shape

        Friend Sub New(ByVal shp As Shape)
            mshpShape = shp
        End Sub

        Public Property Name() As String
            Get
                Return mshpShape.Name
            End Get
            Set(ByVal value As String)
                mshpShape.Name = value
            End Set
        End Property

        Friend ReadOnly Property Shape() As Shape
            Get
                Return mshpShape
            End Get
        End Property

    End Class

    Public Class Masters
        Inherits VisioCollection(Of Master)

        Friend Sub New()
            MyBase.New("master", Function(mst) mst.Name)
        End Sub

        Friend Sub Add(ByVal mst As Master)
            mlstItems.Add(mst)
        End Sub

    End Class

End Namespace
