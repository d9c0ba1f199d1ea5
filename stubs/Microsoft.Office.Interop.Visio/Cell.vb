' Stand-in for the Visio host program's type library (Microsoft.Office.Interop.Visio): a shape's
' cell. It holds a formula; its result is the formula's quoted text, number (units ignored) or
' TRUE/FALSE, read back the way the real cell's Result and ResultStr do.
Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Visio

    Public Class Cell
        Private mstrName As String
        Private mstrFormula As String

        Private Shared ReadOnly mrxNumber As New Regex("^([-+]?(\d+\.?\d*|\.\d+)([eE][-+]?\d+)?)\s*([a-zA-Z]*)$")

        Friend Sub New(ByVal strName As String, ByVal strFormula As String)
            mstrName = strName
            mstrFormula = strFormula
        End Sub

        Public ReadOnly Property Name() As String
            Get
                Return mstrName
            End Get
        End Property

        Public Property Formula() As String
            Get
                Return mstrFormula
            End Get
            Set(ByVal value As String)
                mstrFormula = If(value, "")
            End Set
        End Property

        Public Property FormulaU() As String
            Get
                ' Same as Formula in this stub; in Visio, FormulaU uses universal names and
                ' separators and Formula uses the local ones.
                Return Formula
            End Get
            Set(ByVal value As String)
                Formula = value
            End Set
        End Property

        Public ReadOnly Property ResultStr(ByVal Units As Object) As String
            Get
                Dim strText As String = Nothing
                Dim dblValue As Double
                If Evaluate(strText, dblValue) Then Return strText
                Return dblValue.ToString(CultureInfo.InvariantCulture)
            End Get
        End Property

        Public Property Result(ByVal Units As Object) As Double
            Get
                Dim strText As String = Nothing
                Dim dblValue As Double
                If Evaluate(strText, dblValue) Then
                    Dim dblParsed As Double
                    If Double.TryParse(strText, NumberStyles.Float, CultureInfo.InvariantCulture, dblParsed) Then Return dblParsed
                    Return 0
                End If
                Return dblValue
            End Get
            Set(ByVal value As Double)
                mstrFormula = value.ToString(CultureInfo.InvariantCulture)
            End Set
        End Property

        Public Property ResultIU() As Double
            Get
                Return Result(Nothing)
            End Get
            Set(ByVal value As Double)
                Result(Nothing) = value
            End Set
        End Property

        ' True with strText set for a text result, False with dblValue set for a number.
        Private Function Evaluate(ByRef strText As String, ByRef dblValue As Double) As Boolean
            Dim strF As String = mstrFormula.Trim()
            If strF.StartsWith("=") Then strF = strF.Substring(1).Trim()
            If strF.Length >= 2 AndAlso strF.StartsWith("""") AndAlso strF.EndsWith("""") Then
                strText = strF.Substring(1, strF.Length - 2).Replace("""""", """")
                Return True
            End If
            Dim m As Match = mrxNumber.Match(strF)
            If m.Success Then
                dblValue = Double.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)
                Return False
            End If
            If String.Equals(strF, "TRUE", StringComparison.OrdinalIgnoreCase) Then dblValue = 1 : Return False
            If String.Equals(strF, "FALSE", StringComparison.OrdinalIgnoreCase) Then dblValue = 0 : Return False
            ' Any other formula, such as a reference or an expression like Width*2, is not
            ' computed. Its trimmed text becomes the result, so ResultStr gives that text and
            ' Result gives 0, unlike Visio.
            strText = strF
            Return True
        End Function

    End Class

End Namespace
