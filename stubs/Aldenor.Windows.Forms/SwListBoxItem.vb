' Stand-in for the maker's Aldenor.Windows.Forms.SwListBoxItem (library not available): a list/combo box entry
' that shows one text and carries another value.
Namespace Aldenor.Windows.Forms
    Public Class SwListBoxItem
        Private mstrDisplayText As String
        Private mstrValueText As String

        Public Sub New(ByVal strDisplayText As String, ByVal strValueText As String)
            mstrDisplayText = strDisplayText
            mstrValueText = strValueText
        End Sub

        Public ReadOnly Property ValueText() As String
            Get
                Return mstrValueText
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return mstrDisplayText
        End Function
    End Class
End Namespace
