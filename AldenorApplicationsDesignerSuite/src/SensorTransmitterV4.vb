Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' A sensor or transmitter shape: up to three I/O points, each a section of terminals, then the
''' two differential terminals and the communication terminals when shown. DrawShape writes the
''' terminal texts into the shape's Prop.T1 to Prop.T20 cells, the text keys into Prop.C1 to
''' Prop.C13 and the mounting location into Prop.MountingLocation.
''' </summary>
Public Class SensorTransmitterV4

  Public Enum MountingLocations
    Duct = 1
    Space = 2
    Immersion = 3
    Outside = 4
    Pipe = 5
    Panel = 6
    Remote = 7
  End Enum

  Private Const mcintTerminalCells As Integer = 20
  Private Const mcintTextKeys As Integer = 13

  Public Configuration As Integer = 1
  Public NumberOfIoPoints As Integer = 1
  Public NumberOfTerminals As Integer
  Public IsLoopPowered As Boolean
  Public ShowCommunicationTerminals As Boolean
  Public ShowDifferentialTerminals As Boolean
  Public ShowOnlyTerminals As Boolean
  Public MountingLocation As MountingLocations = MountingLocations.Duct
  Public CText(mcintTextKeys) As String
  Public ShowPower(2) As Boolean
  Public DifferentialTerminalText(2) As String
  Public IoResistorText(3) As String
  Public RelayConfiguration(3) As Integer
  Public IoType(3) As String
  Public IoContacts(3) As Integer

  ''' <summary>
  ''' Terminals of I/O point intSection (1 to 3). A point listed with contacts has that many. Else
  ''' configurations 1 and 2 give 3 for the first point (power, signal, common) and 2 for the
  ''' others, configuration 3 gives 2, configuration 4 gives 3 and configurations 5 to 7 give 3 plus
  ''' a shared common on the first point. A loop-powered first point has no power terminal. A point
  ''' with no I/O type has none.
  ''' </summary>
  Public Shared Function SectionTerminalCount(ByVal intSection As Integer, ByVal intConfiguration As Integer, ByVal intIoContacts() As Integer, ByVal strIoType() As String, ByVal blnIsLoopPowered As Boolean) As Integer
    If strIoType(intSection) Is Nothing OrElse strIoType(intSection).Trim = String.Empty Then Return 0
    If intIoContacts(intSection) > 0 Then Return intIoContacts(intSection)
    Dim intCount As Integer
    Select Case intConfiguration
      Case 1, 2
        intCount = If(intSection = 1, 3, 2)
        If intSection = 1 AndAlso blnIsLoopPowered Then intCount -= 1
      Case 3
        intCount = 2
      Case 4
        intCount = 3
      Case 5, 6, 7
        intCount = If(intSection = 1, 4, 3)
    End Select
    Return intCount
  End Function

  Public Sub DrawShape(ByVal visShape As Visio.Shape)
    Dim listTerminals As New List(Of String)
    For intPoint As Integer = 1 To NumberOfIoPoints
      Dim intCount As Integer = SectionTerminalCount(intPoint, Configuration, IoContacts, IoType, IsLoopPowered)
      Dim strPoint As String = IoType(intPoint) & intPoint.ToString
      For intTerminal As Integer = 1 To intCount
        Dim strText As String
        If intTerminal = 1 AndAlso intPoint = 1 AndAlso intCount > 2 AndAlso Not IsLoopPowered Then
          strText = "PWR"
        ElseIf intTerminal = intCount Then
          strText = "COM"
        Else
          strText = strPoint
        End If
        ' A relay in configuration 2 switches normally closed instead of open.
        If (strPoint.StartsWith("DO") OrElse strPoint.StartsWith("BO")) AndAlso strText = strPoint Then
          strText &= IIf(RelayConfiguration(intPoint) = 2, " NC", " NO").ToString
        End If
        If strText = strPoint AndAlso IoResistorText(intPoint) <> "" Then strText &= " " & IoResistorText(intPoint)
        listTerminals.Add(strText)
      Next
    Next
    If ShowDifferentialTerminals Then
      listTerminals.Add(DifferentialTerminalText(1) & "")
      listTerminals.Add(DifferentialTerminalText(2) & "")
    End If
    If ShowCommunicationTerminals Then
      listTerminals.AddRange(New String() {"COM+", "COM-", "SHLD"})
    End If

    Dim ds As New DsShape(visShape)
    For intCell As Integer = 1 To mcintTerminalCells
      Dim strText As String = String.Empty
      If intCell <= listTerminals.Count AndAlso (NumberOfTerminals = 0 OrElse intCell <= NumberOfTerminals) Then strText = listTerminals(intCell - 1)
      ds.SetCellStringValue("Prop.T" & intCell.ToString, strText)
    Next
    For intKey As Integer = 1 To mcintTextKeys
      ds.SetCellStringValue("Prop.C" & intKey.ToString, IIf(ShowOnlyTerminals, "", CText(intKey) & "").ToString)
    Next
    ds.SetCellStringValue("Prop.Power1", IIf(ShowPower(1), "24V", "").ToString)
    ds.SetCellStringValue("Prop.Power2", IIf(ShowPower(2), "24V", "").ToString)
    ds.SetCellStringValue("Prop.MountingLocation", MountingLocation.ToString)
  End Sub

End Class
