' Stand-in for the maker's Aldenor.IO.LabeledTextBox control (library not available): a caption followed by a
' text box that starts on the next TextboxGridWidth pixel step after the caption and CaptionSpacing.
Namespace Aldenor.IO
    Public Class LabeledTextBox
        Inherits UserControl

        Private mlblCaption As New Label
        Private mtxtText As New TextBox
        Private mintCaptionSpacing As Integer = 4
        Private mintTextboxGridWidth As Integer = 1

        Public Sub New()
            mlblCaption.AutoSize = True
            Controls.Add(mlblCaption)
            Controls.Add(mtxtText)
        End Sub

        Public ReadOnly Property TextBox() As TextBox
            Get
                Return mtxtText
            End Get
        End Property

        Public Property LabelText() As String
            Get
                Return mlblCaption.Text
            End Get
            Set(ByVal value As String)
                mlblCaption.Text = value
                LayoutParts()
            End Set
        End Property

        Public Property CaptionSpacing() As Integer
            Get
                Return mintCaptionSpacing
            End Get
            Set(ByVal value As Integer)
                mintCaptionSpacing = value
                LayoutParts()
            End Set
        End Property

        Public Property TextboxGridWidth() As Integer
            Get
                Return mintTextboxGridWidth
            End Get
            Set(ByVal value As Integer)
                mintTextboxGridWidth = Math.Max(1, value)
                LayoutParts()
            End Set
        End Property

        Public Overrides Property Text() As String
            Get
                Return mtxtText.Text
            End Get
            Set(ByVal value As String)
                mtxtText.Text = value
            End Set
        End Property

        Public Property MaxLength() As Integer
            Get
                Return mtxtText.MaxLength
            End Get
            Set(ByVal value As Integer)
                mtxtText.MaxLength = value
            End Set
        End Property

        Public Property [ReadOnly]() As Boolean
            Get
                Return mtxtText.ReadOnly
            End Get
            Set(ByVal value As Boolean)
                mtxtText.ReadOnly = value
            End Set
        End Property

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            LayoutParts()
        End Sub

        Protected Overrides Sub OnFontChanged(ByVal e As EventArgs)
            MyBase.OnFontChanged(e)
            LayoutParts()
        End Sub

        Private Sub LayoutParts()
            Dim intCaptionWidth As Integer = If(mlblCaption.Text = "", 0, mlblCaption.PreferredWidth + mintCaptionSpacing)
            Dim intLeft As Integer = CInt(Math.Ceiling(intCaptionWidth / mintTextboxGridWidth)) * mintTextboxGridWidth
            mlblCaption.Location = New Point(0, Math.Max(0, (mtxtText.Height - mlblCaption.PreferredHeight) \ 2))
            mtxtText.Location = New Point(intLeft, 0)
            mtxtText.Width = Math.Max(0, Width - intLeft)
        End Sub
    End Class
End Namespace
