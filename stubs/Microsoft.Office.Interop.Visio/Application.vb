' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): the
' application (found by CreateObject through its ProgId), its windows and a window's selection.
' A drawing's window only records its document, page, state and selected shapes; a visible
' application shows its open drawings in one plain window (ApplicationWindow.vb).
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Visio

    <ProgId("Visio.Application"), ComVisible(True)> _
    Public Class Application
        Private mdocsDocuments As Documents
        Private mwinActive As Window
        Private mblnVisible As Boolean = True
        Private mfrmWindow As ApplicationWindow

        Public Sub New()
            mdocsDocuments = New Documents(Me)
        End Sub

        Public ReadOnly Property Documents() As Documents
            Get
                Return mdocsDocuments
            End Get
        End Property

        Public Property ActiveWindow() As Window
            Get
                Return mwinActive
            End Get
            Friend Set(ByVal value As Window)
                mwinActive = value
            End Set
        End Property

        Public ReadOnly Property ActiveDocument() As Document
            Get
                If mwinActive Is Nothing Then Return Nothing
                Return mwinActive.Document
            End Get
        End Property

        Public ReadOnly Property ActivePage() As Page
            Get
                If mwinActive Is Nothing Then Return Nothing
                Return mwinActive.Page
            End Get
        End Property

        ' Setting it True shows the window of the drawings open (see ApplicationWindow); an instance
        ' never made visible has no window.
        Public Property Visible() As Boolean
            Get
                Return mblnVisible
            End Get
            Set(ByVal value As Boolean)
                mblnVisible = value
                If value AndAlso (mfrmWindow Is Nothing OrElse mfrmWindow.IsDisposed) Then mfrmWindow = New ApplicationWindow(Me)
                DocumentsChanged()
            End Set
        End Property

        ' Brings the window up to date after drawings open or close.
        Friend Sub DocumentsChanged()
            If mfrmWindow IsNot Nothing AndAlso Not mfrmWindow.IsDisposed Then mfrmWindow.ShowDrawings()
        End Sub

        ' Closes every document without saving, and the window.
        Public Sub Quit()
            Dim frmWindow As ApplicationWindow = mfrmWindow
            mfrmWindow = Nothing
            Do While mdocsDocuments.Count > 0
                mdocsDocuments.Item(1).Close()
            Loop
            If frmWindow IsNot Nothing AndAlso Not frmWindow.Quitting Then
                frmWindow.Quitting = True
                frmWindow.Close()
            End If
        End Sub

    End Class

    Public Class Window
        Private mappApplication As Application
        Private mdocDocument As Document
        Private mpgPage As Page
        Private mselSelection As Selection
        Private mintWindowState As Integer = VisWindowStates.visWSNormal

        Friend Sub New(ByVal app As Application, ByVal doc As Document)
            mappApplication = app
            mdocDocument = doc
            mselSelection = New Selection(Me)
        End Sub

        Public ReadOnly Property Document() As Document
            Get
                Return mdocDocument
            End Get
        End Property

        Public Property Page() As Object
            Get
                Return mpgPage
            End Get
            Set(ByVal value As Object)
                If TypeOf value Is String Then value = mdocDocument.Pages.Item(value)
                mpgPage = CType(value, Page)
                mselSelection.Clear()
            End Set
        End Property

        Public ReadOnly Property Selection() As Selection
            Get
                Return mselSelection
            End Get
        End Property

        Public Property WindowState() As Integer
            Get
                Return mintWindowState
            End Get
            Set(ByVal value As Integer)
                ' Only stored in this stub, unlike Visio, where setting it maximizes, minimizes or
                ' restores the drawing window.
                mintWindowState = value
            End Set
        End Property

        Public Sub Activate()
            ' Only makes this the application's ActiveWindow; no window is shown or brought
            ' forward, as Visio does.
            mappApplication.ActiveWindow = Me
        End Sub

        ' Flags from VisSelectArgs; visDeselectAll may be added to another flag.
        Public Sub [Select](ByVal SheetObject As Shape, ByVal SelectAction As Short)
            If (SelectAction And VisSelectArgs.visDeselectAll) <> 0 Then mselSelection.Clear()
            Select Case SelectAction And &HFF
                ' visSubSelect adds the shape just as visSelect does in this stub, while Visio
                ' uses it to select a shape inside a group.
                Case VisSelectArgs.visSelect, VisSelectArgs.visSubSelect
                    mselSelection.Add(SheetObject)
                Case VisSelectArgs.visDeselect
                    mselSelection.Remove(SheetObject)
                Case VisSelectArgs.visSelectAll
                    For Each shp As Shape In mpgPage.Shapes
                        mselSelection.Add(shp)
                    Next
            End Select
        End Sub

    End Class

    Public Class Selection
        Implements IEnumerable

        Private mwinWindow As Window
        Private mlstShapes As New List(Of Shape)

        Friend Sub New(ByVal win As Window)
            mwinWindow = win
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return mlstShapes.Count
            End Get
        End Property

        ' 1-based, as Visio's collections are.
        Default Public ReadOnly Property Item(ByVal Index As Integer) As Shape
            Get
                If Index < 1 OrElse Index > mlstShapes.Count Then Throw New COMException("Invalid selection index " & Index & ".")
                Return mlstShapes(Index - 1)
            End Get
        End Property

        ' Moves the selected shapes into a new group shape on the page, selects and returns it. As in
        ' Visio, the group takes its members' bounding box (a shape's pin is its centre here) and the
        ' members' pins become the group's own coordinates, from its lower left corner.
        Public Function Group() As Shape
            If mlstShapes.Count = 0 Then Throw New COMException("There is nothing selected to group.")
            Dim pg As Page = CType(mwinWindow.Page, Page)
            Dim shpGroup As New Shape(pg.Document, pg.Shapes.MaxID() + 1, "")
            shpGroup.Name = "Sheet." & shpGroup.ID
            Dim dblLeft As Double = Double.MaxValue, dblRight As Double = Double.MinValue, dblBottom As Double = Double.MaxValue, dblTop As Double = Double.MinValue
            For Each shp As Shape In mlstShapes
                dblLeft = Math.Min(dblLeft, shp.Cells("PinX").ResultIU - shp.Cells("Width").ResultIU / 2)
                dblRight = Math.Max(dblRight, shp.Cells("PinX").ResultIU + shp.Cells("Width").ResultIU / 2)
                dblBottom = Math.Min(dblBottom, shp.Cells("PinY").ResultIU - shp.Cells("Height").ResultIU / 2)
                dblTop = Math.Max(dblTop, shp.Cells("PinY").ResultIU + shp.Cells("Height").ResultIU / 2)
            Next
            shpGroup.Cells("Width").ResultIU = dblRight - dblLeft
            shpGroup.Cells("Height").ResultIU = dblTop - dblBottom
            shpGroup.Cells("PinX").ResultIU = (dblLeft + dblRight) / 2
            shpGroup.Cells("PinY").ResultIU = (dblBottom + dblTop) / 2
            For Each shp As Shape In mlstShapes
                shp.Cells("PinX").ResultIU -= dblLeft
                shp.Cells("PinY").ResultIU -= dblBottom
                shp.ParentShapes.Remove(shp)
                shpGroup.Shapes.Add(shp)
            Next
            pg.Shapes.Add(shpGroup)
            mlstShapes.Clear()
            mlstShapes.Add(shpGroup)
            Return shpGroup
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mlstShapes.GetEnumerator()
        End Function

        Friend Sub Add(ByVal shp As Shape)
            If Not mlstShapes.Contains(shp) Then mlstShapes.Add(shp)
        End Sub

        Friend Sub Remove(ByVal shp As Shape)
            mlstShapes.Remove(shp)
        End Sub

        Friend Sub Clear()
            mlstShapes.Clear()
        End Sub

    End Class

End Namespace
