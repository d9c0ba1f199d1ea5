' Test form for the version 4 sensor shape. It derives a terminal count from the configuration, IO
' point and communication controls, and shows it in nudNumberOfTerminals. It can also check every
' row of the Parts_Sensors table against SensorTransmitterV4.SectionTerminalCount and write the
' mismatches to a CSV file. RelayConfiguration reports which option button is chosen for each of
' the two relays.
Imports Aldenor
Imports Aldenor.Types
Imports Aldenor.IO
Imports Aldenor.Data
Imports System.Data
Imports System.Data.OleDb
Imports System.Text
Imports System.Drawing.Drawing2D

Public Class frmSensorV4Tester
    Private Sub frmSensorV4Tester_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The three IO type boxes start as one analog input followed by two digital inputs.
        cbxIoType1.Text = "AI"
        cbxIoType2.Text = "DI"
        cbxIoType3.Text = "DI"
    End Sub

    Private Sub nudConfiguration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudConfiguration.ValueChanged
        UpdateNumberOfTerminals()
    End Sub

    Private Sub nudNumberIoPoints_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nudNumberIoPoints.ValueChanged
        UpdateNumberOfTerminals()
    End Sub

    ''' <summary>
    ''' All three controls feed UpdateNumberOfTerminals, so a change to any one of them recomputes
    ''' the terminal count.
    ''' </summary>
    Private Sub chkShowCommunicationTerminals_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowCommunicationTerminals.CheckedChanged
        UpdateNumberOfTerminals()
    End Sub

    Private Sub UpdateNumberOfTerminals()
        Dim intNumberOfTerminals As Integer

        ' Configurations 1 to 3 use a fixed table that ignores the communication checkbox.
        ' Configuration 4 and higher scale with the number of IO points.
        Select Case nudConfiguration.Value
            Case 1, 2, 3
                ' With 1, 2 or 3 points the count is 2n+1. Any other point count leaves the count
                ' at 0 before the configuration 3 adjustment.
                Select Case nudNumberIoPoints.Value
                    Case 1
                        intNumberOfTerminals = 3
                    Case 2
                        intNumberOfTerminals = 5
                    Case 3
                        intNumberOfTerminals = 7
                End Select
                If nudConfiguration.Value = 3 Then
                    intNumberOfTerminals -= 1
                End If
            Case 4
                ' Each IO point takes three terminals, and a checked communication box counts as
                ' one more group of three. For example, 2 points with communication checked gives
                ' 9.
                intNumberOfTerminals = (CInt(nudNumberIoPoints.Value) + SwInteger.IIf(chkShowCommunicationTerminals.Checked, 1, 0)) * 3
            Case 5, 6, 7
                intNumberOfTerminals = (CInt(nudNumberIoPoints.Value) + SwInteger.IIf(chkShowCommunicationTerminals.Checked, 1, 0)) * 3
                ' Configurations 5 to 7 add one terminal to the configuration 4 result, so the
                ' same inputs give 10.
                intNumberOfTerminals += 1
            Case Else
                ' An unknown configuration returns early and leaves the displayed count unchanged.
                Exit Sub
        End Select
        nudNumberOfTerminals.Value = intNumberOfTerminals
    End Sub

    ''' <summary>
    ''' Returns 1 when the relay's first option is checked and 2 otherwise. Any relay number other
    ''' than 1 or 2 falls through and returns the Integer default, 0.
    ''' </summary>
    Public Function RelayConfiguration(ByVal intRelay As Integer) As Integer
        Select Case intRelay
            Case 1
                If optRelayConfiguration11.Checked Then
                    Return 1
                Else
                    Return 2
                End If
            Case 2
                If optRelayConfiguration21.Checked Then
                    Return 1
                Else
                    Return 2
                End If
        End Select
    End Function

    '-------------------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------------
    '-------------------------------------------------------------------------------------------------------------------------
    Private Sub btnValidateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidateDatabase.Click
        Dim strDbMessage As String = String.Empty
        ' Any database failure is reported through strDbMessage, which is shown once at the end of
        ' the method.
        Dim cmdParts As SwDbCommand = gDsGlobals.GetPartsDbCommand(strDbMessage)
        If cmdParts IsNot Nothing Then
            Dim strSqlStatement As String = "SELECT * FROM Parts_Sensors ORDER BY MfgPartNumber"
            Dim dtParts As DataTable = cmdParts.ExecuteDataTable(strSqlStatement, "Sensors", strDbMessage)
            If dtParts IsNot Nothing Then
                ' The whole table is already in memory, so the connection is closed before the
                ' rows are checked.
                cmdParts.CloseConnection()

                Dim sbErrors As New StringBuilder

                For Each drDevice As DataRow In dtParts.Rows
                    Dim strMfgPartNumber As String = SwDataRow.GetStringValue(drDevice, "MfgPartNumber", "", "")
                    Dim intNumberOfTerminalsInTable As Integer = SwDataRow.GetIntegerValue(drDevice, "NumberOfTerminals", 0, 0)
                    Dim intIoPoints As Integer = SwDataRow.GetIntegerValue(drDevice, "NumberOfIoPoints", 0, 0)
                    Dim intConfiguration As Integer = SwDataRow.GetIntegerValue(drDevice, "Configuration", 0, 0)
                    Dim bolShowComm As Boolean = SwDataRow.GetBooleanValue(drDevice, "ShowCommunicationTerminals")

                    ' These arrays and strTermText below are indexed from 1 to match the column
                    ' suffixes, so element 0 is never used.
                    Dim strIoType(3) As String
                    Dim intIoContacts(3) As Integer
                    For count As Integer = 1 To 3
                        strIoType(count) = SwDataRow.GetStringValue(drDevice, "IoType" & count.ToString, "", "")
                        intIoContacts(count) = SwDataRow.GetIntegerValue(drDevice, "IoContacts" & count.ToString, 0, 0)
                    Next count

                    Dim strTermText(20) As String
                    For count As Integer = 1 To 20
                        strTermText(count) = SwDataRow.GetStringValue(drDevice, "ShapeTermText" & count.ToString, "", "")
                    Next count

                    Dim intNumberOfTerminalsCalculated As Integer = 0
                    ' Adds up the terminal count of each section from 1 to NumberOfIoPoints. A row
                    ' with zero IO points gives 0 before the communication adjustment.
                    For intSection As Integer = 1 To intIoPoints
                        intNumberOfTerminalsCalculated += SensorTransmitterV4.SectionTerminalCount(intSection, intConfiguration, intIoContacts, strIoType, False)
                    Next intSection
                    ' Communication terminals add a fixed three, the same as one extra section in
                    ' configuration 4.
                    If bolShowComm Then intNumberOfTerminalsCalculated += 3

                    Dim intMinT As Integer = 0
                    Dim intMaxT As Integer = 0
                    ' Finds the first and last ShapeTermText columns that are filled in.
                    For count As Integer = 1 To 20
                        If strTermText(count) <> String.Empty Then
                            If intMinT = 0 Then intMinT = count
                            intMaxT = count
                        End If
                    Next count

                    Dim strTerm As String = "T" & intMinT.ToString & "-T" & intMaxT.ToString
                    ' When no terminal text is filled in, intMinT stays 0. The check below then
                    ' loops from 1 to 0 and never runs.
                    If intMinT = 0 Then strTerm = "None"

                    'Check for empties within the range
                    Dim strMissingTerms As String = String.Empty
                    ' Gaps inside the filled range are listed. For example, with T2, T3 and T5
                    ' filled the text becomes "T2-T5 (Missing T4)".
                    For count As Integer = Math.Max(intMinT, 1) To intMaxT
                        If strTermText(count) = String.Empty Then
                            If strMissingTerms <> String.Empty Then strMissingTerms &= ", "
                            strMissingTerms &= "T" & count.ToString
                        End If
                    Next count
                    If strMissingTerms <> String.Empty Then strTerm &= " (Missing " & strMissingTerms & ")"

                    ' Only a mismatched count is recorded. The terminal range text is added to
                    ' help diagnose the mismatch.
                    If intNumberOfTerminalsInTable <> intNumberOfTerminalsCalculated Then _
                        sbErrors.Append(strMfgPartNumber & ", Miscalculated Number of Terminals, Specified=" & CStr(intNumberOfTerminalsInTable) & _
                            ",Calculated=" & CStr(intNumberOfTerminalsCalculated) & ", T Fields Filled In=" & strTerm & vbNewLine)
                Next drDevice

                Dim strLocation As String = "C:\Temp\Sensor Errors.csv"
                ' The file is written even when there are no mismatches, in which case it is
                ' empty.
                SwFile.FileWriteAll(strLocation, sbErrors.ToString)
                MessageBox.Show("Results written to " & strLocation)
            End If
        End If

        '----------------------------------------------------------------------
        If strDbMessage <> String.Empty Then MessageBox.Show(strDbMessage)
    End Sub
End Class
