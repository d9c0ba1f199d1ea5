Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Properties of an automatic override (hand-off-auto) shape: its tag, system, override type and
''' the position it rests in, kept in the shape's Prop.BomTag, Prop.System, Prop.OverrideType and
''' Prop.OverrideDefault cells.
''' </summary>
Public Class DsUcAutoOvShapeForm

  Public Const OverrideTypeCellName As String = "Prop.OverrideType"
  Public Const OverrideDefaultCellName As String = "Prop.OverrideDefault"

  Private mdsShape As DsShape

  Public Sub Initialize(ByVal visShape As Visio.Shape, ByVal objGlobals As DsGlobals)
    mdsShape = New DsShape(visShape)
    cbxSystem.Items.AddRange(objGlobals.GetProjectSystemNames())
    txtBomTag.Text = mdsShape.GetCellStringValue(DsCellNames.Part.BomTag)
    cbxSystem.Text = mdsShape.GetCellStringValue(DsCellNames.Part.System)
    cbxOverrideType.Items.AddRange(New Object() {"Hand-Off-Auto", "Off-Auto", "Hand-Auto"})
    cbxOverrideType.Text = mdsShape.GetCellStringValue(OverrideTypeCellName)
    If cbxOverrideType.Text = "" Then cbxOverrideType.SelectedIndex = 0
    cbxOverrideDefault.Items.AddRange(New Object() {"Auto", "Off", "Hand"})
    cbxOverrideDefault.Text = mdsShape.GetCellStringValue(OverrideDefaultCellName)
    If cbxOverrideDefault.Text = "" Then cbxOverrideDefault.SelectedIndex = 0
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    ' The resting position must be one the switch has.
    If Not cbxOverrideType.Text.Contains(cbxOverrideDefault.Text) Then
      MessageBox.Show("A " & cbxOverrideType.Text & " switch has no " & cbxOverrideDefault.Text & " position.", "Auto Override", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If
    mdsShape.SetCellStringValue(DsCellNames.Part.BomTag, txtBomTag.Text.Trim)
    mdsShape.SetCellStringValue(DsCellNames.Part.System, cbxSystem.Text.Trim)
    mdsShape.SetCellStringValue(OverrideTypeCellName, cbxOverrideType.Text)
    mdsShape.SetCellStringValue(OverrideDefaultCellName, cbxOverrideDefault.Text)
    Me.DialogResult = DialogResult.OK
  End Sub

End Class
