Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Properties of a device mounted in a control panel: its tag, system, the panel it sits in and
''' whether it shows on the bill of materials, kept in the shape's Prop.BomTag, Prop.System,
''' Prop.PanelName and Prop.ShowOnBom cells.
''' </summary>
Public Class DsUcPanelDeviceForm

  Public Const PanelNameCellName As String = "Prop.PanelName"

  Private mdsShape As DsShape

  Public Sub Initialize(ByVal visShape As Visio.Shape, ByVal objGlobals As DsGlobals)
    mdsShape = New DsShape(visShape)
    cbxSystem.Items.AddRange(objGlobals.GetProjectSystemNames())
    txtBomTag.Text = mdsShape.GetCellStringValue(DsCellNames.Part.BomTag)
    cbxSystem.Text = mdsShape.GetCellStringValue(DsCellNames.Part.System)
    txtPanelName.Text = mdsShape.GetCellStringValue(PanelNameCellName)
    chkShowOnBom.Checked = mdsShape.IsShownOnBom()
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    mdsShape.SetCellStringValue(DsCellNames.Part.BomTag, txtBomTag.Text.Trim)
    mdsShape.SetCellStringValue(DsCellNames.Part.System, cbxSystem.Text.Trim)
    mdsShape.SetCellStringValue(PanelNameCellName, txtPanelName.Text.Trim)
    mdsShape.SetCellStringValue(DsCellNames.Part.ShowOnBom, IIf(chkShowOnBom.Checked, "TRUE", "FALSE").ToString)
    Me.DialogResult = DialogResult.OK
  End Sub

End Class
