' Stand-in for the maker's Visio shape helper (Aldenor.Office.SwVisioShape), written from its
' callers: writes a text value into a shape's cell and deletes shapes.
Imports Visio = Microsoft.Office.Interop.Visio

Namespace Aldenor.Office

    Public Class SwVisioShape

        ' The value is written as a quoted text formula. A cell the shape lacks raises the host's
        ' error, which callers catch.
        Public Shared Sub SetCellStringValue(ByVal visShape As Visio.Shape, ByVal strCellName As String, ByVal strValue As String)
            visShape.Cells(strCellName).FormulaU = """" & If(strValue, "").Replace("""", """""") & """"
        End Sub

        Public Shared Sub Delete(ByVal visShape As Visio.Shape)
            visShape.Delete()
        End Sub

    End Class

End Namespace
