' Stand-in for the Visio viewer control (AxVisioViewer.AxViewer, an ActiveX host): a plain
' Control that loads a stand-in drawing file (see Microsoft.Office.Interop.Visio.Document) when
' SRC is set and paints the file name, the first page's name and the names of its shapes. The
' Visio stand-in's window draws the pages of its open drawings with it (ShowPage).
Imports System.ComponentModel
Imports Visio = Microsoft.Office.Interop.Visio

Namespace AxVisioViewer

    Public Class AxViewer
        Inherits Control
        Implements ISupportInitialize

        Private mstrSRC As String = ""
        Private mvisDocument As Visio.Document
        Private mintPage As Integer = 1
        Private mctlContainingControl As ContainerControl
        Private mstrToolbarButtons As String = "Home,ZoomIn,ZoomOut,Pan,Sep,Properties,Help,Sep,OpenInVisio"
        Private mintZoom As Integer = -1
        Private mblnGridVisible As Boolean
        Private mblnHighQualityRender As Boolean = True
        Private mblnContextMenuEnabled As Boolean = True
        Private mobjOcxState As AxHost.State

        Public Sub New()
            BackColor = Color.White
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        ' Loading a file that is not a drawing raises an error and leaves the previous one shown.
        Public Property SRC() As String
            Get
                Return mstrSRC
            End Get
            Set(ByVal value As String)
                Dim visDoc As Visio.Document = Nothing
                If Not String.IsNullOrEmpty(value) Then visDoc = Visio.Document.Load(Nothing, value, True)
                mstrSRC = If(value, "")
                ShowPage(visDoc, 1)
            End Set
        End Property

        ' Draws page intPage of visDoc (the file loaded, or a drawing open in the Visio stand-in's
        ' window) as it is at each paint; Nothing draws nothing.
        Friend Sub ShowPage(ByVal visDoc As Visio.Document, ByVal intPage As Integer)
            mvisDocument = visDoc
            mintPage = intPage
            Invalidate()
        End Sub

        Public Property ContainingControl() As ContainerControl
            Get
                Return mctlContainingControl
            End Get
            Set(ByVal value As ContainerControl)
                mctlContainingControl = value
            End Set
        End Property

        Public Property ToolbarButtons() As String
            Get
                Return mstrToolbarButtons
            End Get
            Set(ByVal value As String)
                mstrToolbarButtons = value
            End Set
        End Property

        ' -1 fits the page into the control.
        Public Property Zoom() As Integer
            Get
                Return mintZoom
            End Get
            Set(ByVal value As Integer)
                ' The stub only stores the value and repaints, and OnPaint never reads it, so the
                ' text keeps its size, whereas the Visio viewer zooms the drawing.
                mintZoom = value
                Invalidate()
            End Set
        End Property

        Public Property GridVisible() As Boolean
            Get
                Return mblnGridVisible
            End Get
            Set(ByVal value As Boolean)
                mblnGridVisible = value
                Invalidate()
            End Set
        End Property

        Public Property HighQualityRender() As Boolean
            Get
                Return mblnHighQualityRender
            End Get
            Set(ByVal value As Boolean)
                mblnHighQualityRender = value
                Invalidate()
            End Set
        End Property

        Public Property ContextMenuEnabled() As Boolean
            Get
                Return mblnContextMenuEnabled
            End Get
            Set(ByVal value As Boolean)
                ' The flag is only stored, because this stub has no context menu for it to turn on
                ' or off.
                mblnContextMenuEnabled = value
            End Set
        End Property

        Public Property OcxState() As AxHost.State
            Get
                Return mobjOcxState
            End Get
            Set(ByVal value As AxHost.State)
                ' The state is only kept and never applied to anything, unlike AxHost, which
                ' restores the ActiveX control from an OcxState that is set.
                mobjOcxState = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If mblnHighQualityRender Then e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
            If mblnGridVisible Then
                Using penGrid As New Pen(Color.Gainsboro)
                    For intX As Integer = 0 To Width Step 20
                        e.Graphics.DrawLine(penGrid, intX, 0, intX, Height)
                    Next
                    For intY As Integer = 0 To Height Step 20
                        e.Graphics.DrawLine(penGrid, 0, intY, Width, intY)
                    Next
                End Using
            End If
            Dim lstLines As New List(Of String)
            If mvisDocument IsNot Nothing Then
                lstLines.Add(mvisDocument.Name)
                If mvisDocument.Pages.Count >= mintPage Then
                    Dim visPage As Visio.Page = mvisDocument.Pages.Item(mintPage)
                    lstLines.Add("Page " & visPage.Name & " (" & mintPage & " of " & mvisDocument.Pages.Count & ")")
                    For Each visShape As Visio.Shape In visPage.Shapes
                        lstLines.Add("  " & visShape.Name & If(visShape.Text <> "", ": " & visShape.Text, ""))
                    Next
                End If
            End If
            Dim sngY As Single = 4
            Dim sngLine As Single = Font.GetHeight(e.Graphics)
            For Each strLine As String In lstLines
                e.Graphics.DrawString(strLine, Font, Brushes.Black, 4, sngY)
                sngY += sngLine
            Next
        End Sub

    End Class

End Namespace
