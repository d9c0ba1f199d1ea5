Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Order of a CIO controller's I/O modules: the shapes inside the controller shape that carry a
''' Prop.ModuleOrder cell, listed in that order. OK writes the new order 1, 2, ... back.
''' </summary>
Public Class DsUcFormCioModuleOrder

  ''' <summary>
  ''' Only shapes that have this cell are listed. The value is read as an integer, so text that is
  ''' not a number counts as 0.
  ''' </summary>
  Public Const ModuleOrderCellName As String = "Prop.ModuleOrder"

  ''' <summary>
  ''' Entry i of this list and item i of lbxModules always describe the same shape. MoveSelected and
  ''' btnOK_Click depend on that pairing.
  ''' </summary>
  Private mlistModules As New List(Of DsShape)

  Public Sub Initialize(ByVal visController As Visio.Shape)
    ' Only the controller shape's own subshapes are searched, not the rest of the page.
    LoadModules(visController.Shapes.Cast(Of Visio.Shape))
  End Sub

  ''' <summary>Lists the shapes of colShapes that carry the ModuleOrder cell, in that order.</summary>
  Protected Sub LoadModules(ByVal colShapes As IEnumerable(Of Visio.Shape))
    ' Clearing first means a second call replaces the list instead of adding to it. LoadModules is
    ' Protected, so the SXW form can feed in a different set of shapes.
    mlistModules.Clear()
    For Each visShape As Visio.Shape In colShapes
      Dim ds As New DsShape(visShape)
      If ds.CellExists(ModuleOrderCellName) Then mlistModules.Add(ds)
    Next
    ' List.Sort is not stable, so modules with equal ModuleOrder values, including those that read
    ' as 0, may appear in any order among themselves.
    mlistModules.Sort(Function(a As DsShape, b As DsShape) a.GetCellIntegerValue(ModuleOrderCellName).CompareTo(b.GetCellIntegerValue(ModuleOrderCellName)))
    lbxModules.Items.Clear()
    For Each ds As DsShape In mlistModules
      lbxModules.Items.Add(ModuleText(ds))
    Next
    ' Selecting the first module lets Up and Down act without a click first.
    If lbxModules.Items.Count > 0 Then lbxModules.SelectedIndex = 0
  End Sub

  Private Shared Function ModuleText(ByVal ds As DsShape) As String
    Dim strPartNumber As String = ds.GetCellStringValue(DsCellNames.Part.PartNumber)
    If strPartNumber = "" Then Return ds.Shape.Name
    Return strPartNumber & " (" & ds.Shape.Name & ")"
  End Function

  Private Sub MoveSelected(ByVal intBy As Integer)
    Dim intFrom As Integer = lbxModules.SelectedIndex
    Dim intTo As Integer = intFrom + intBy
    ' A move off either end is ignored. With three modules, Up at index 0 gives -1 and Down at
    ' index 2 gives 3; both return here.
    If intFrom < 0 OrElse intTo < 0 OrElse intTo >= mlistModules.Count Then Exit Sub
    Dim ds As DsShape = mlistModules(intFrom)
    mlistModules.RemoveAt(intFrom)
    mlistModules.Insert(intTo, ds)
    lbxModules.Items.RemoveAt(intFrom)
    lbxModules.Items.Insert(intTo, ModuleText(ds))
    ' Reselecting the moved entry lets repeated clicks keep moving the same module.
    lbxModules.SelectedIndex = intTo
  End Sub

  Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
    MoveSelected(-1)
  End Sub

  Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
    MoveSelected(1)
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' Every module is renumbered from 1 with no gaps, whatever its old value. Old values 5, 10 and
    ' 20 become 1, 2 and 3.
    For intIndex As Integer = 0 To mlistModules.Count - 1
      mlistModules(intIndex).SetCellIntegerValue(ModuleOrderCellName, intIndex + 1)
    Next
    Me.DialogResult = DialogResult.OK
  End Sub

End Class
