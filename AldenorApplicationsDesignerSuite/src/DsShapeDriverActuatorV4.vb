Imports Aldenor.Data
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Draws an actuator part onto an Actuator shape: its terminals (power, signal, feedback and the
''' auxiliary switches) into the shape's Prop.P1 to Prop.P10 cells in that order, and a summary of
''' power and signal as the shape's text. Prop.P11 and Prop.P12 are left to the caller.
''' </summary>
Public Class DsShapeDriverActuatorV4

  Private Const mcintTerminalCells As Integer = 10

  Private mstrMfgPartNumber As String = ""
  Private mintActuatorType As Integer
  Private mintSignal As Integer
  Private mstrSignalRange As String = ""
  Private mblnHasFailSafe As Boolean
  Private mintPowerSourceFlags As Integer
  Private mintAuxSwitches As Integer
  Private mintPositionFeedback As Integer

  Public Sub LoadFromDataRow(ByVal drActuator As DataRow)
    mstrMfgPartNumber = SwDataRow.GetStringValue(drActuator, "MfgPartNumber", "", "")
    mintActuatorType = SwDataRow.GetIntegerValue(drActuator, "ActuatorType", 0, 0)
    mintSignal = SwDataRow.GetIntegerValue(drActuator, "ActuatorSignal", 0, 0)
    mstrSignalRange = SwDataRow.GetStringValue(drActuator, "ActuatorSignalRange", "", "")
    mblnHasFailSafe = SwDataRow.GetBooleanValue(drActuator, "ActuatorHasFailSafe")
    mintPowerSourceFlags = SwDataRow.GetIntegerValue(drActuator, "ActuatorPowerSourceFlags", 0, 0)
    mintAuxSwitches = SwDataRow.GetIntegerValue(drActuator, "ActuatorAuxSwitches", 0, 0)
    mintPositionFeedback = SwDataRow.GetIntegerValue(drActuator, "ActuatorPositionFeedback", 0, 0)
  End Sub

  ''' <summary>
  ''' The power text of the lowest power source bit set, as "24V"; empty when none is set.
  ''' </summary>
  Public ReadOnly Property PowerText() As String
    Get
      For intBit As Integer = 1 To 31
        If (mintPowerSourceFlags And (1 << intBit)) <> 0 Then
          Select Case CType(intBit, PowerSources)
            Case PowerSources.Pneumatic : Return "PNEU"
            Case PowerSources.VDC12, PowerSources.VDC12_Or_VAC24 : Return "12V"
            Case PowerSources.VDC24, PowerSources.VDC24_Or_VAC24 : Return "24V"
            Case PowerSources.VAC110 : Return "110V"
            Case PowerSources.VAC120 : Return "120V"
            Case PowerSources.VAC208 : Return "208V"
            Case PowerSources.VAC220 : Return "220V"
            Case PowerSources.VAC230 : Return "230V"
            Case PowerSources.VAC240 : Return "240V"
          End Select
        End If
      Next
      Return String.Empty
    End Get
  End Property

  Public Sub DrawShape(ByVal visShape As Visio.Shape)
    Dim listTerminals As New List(Of String)
    Dim strPower As String = PowerText
    If strPower = "PNEU" Then
      listTerminals.Add("MAIN AIR")
    Else
      listTerminals.Add("COM")
      listTerminals.Add("+" & strPower)
    End If
    If mintSignal <> 0 Then listTerminals.Add("Y " & mstrSignalRange)
    If mintPositionFeedback <> 0 Then listTerminals.Add("U FEEDBACK")
    For intSwitch As Integer = 1 To mintAuxSwitches
      listTerminals.Add("S" & intSwitch.ToString & " COM")
      listTerminals.Add("S" & intSwitch.ToString & " NO")
    Next

    Dim ds As New DsShape(visShape)
    For intCell As Integer = 1 To mcintTerminalCells
      Dim strText As String = String.Empty
      If intCell <= listTerminals.Count Then strText = listTerminals(intCell - 1)
      ds.SetCellStringValue("Prop.P" & intCell.ToString, strText)
    Next
    visShape.Text = (strPower & " " & mstrSignalRange & IIf(mblnHasFailSafe, " FAIL-SAFE", "").ToString).Trim
  End Sub

End Class
