' Builds proposed short and long part descriptions and SOCC bitmap codes for valve bodies,
' actuators and valve assemblies from the parts database, and writes each set to its own CSV file
' under C:\Temp next to the stored bitmap for comparison. One click handler runs three passes over
' a single open connection in a fixed order: bodies, then actuators, then assemblies. Each pass
' can be narrowed to the database picked in the combo box. The assembly pass depends on the first
' two: it finds its body and actuator rows through their lookup tables, reads the DescriptionShort
' value the body pass stored in its in-memory rows, and reuses their code tables. Every exit,
' normal or early, ends at the Cleanup label.
Option Explicit On 

Imports System.Text
Imports System.Data
Imports C1.Zip
Imports Aldenor.IO
Imports Aldenor.Data
Imports Aldenor.Types
Imports Aldenor.IO.SwFolder
Imports Aldenor.VisioInterop
Imports DsClasses.ActuatorEnums

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

#Region " Form Member Variables "

#End Region

#Region " Form Property Procedures "

#End Region

#Region " Form Member Functions & Methods "

#End Region

#Region " Form Event Procedures "

#End Region

#Region "------------------------------------- Generate Assembly Datasheet SOCC Bitmaps -------------"

    ''' <summary>
    ''' Runs all three passes on the UI thread in one call; the progress bar is reset for each pass.
    ''' </summary>
    Private Sub btnGenerateValvePartDescriptionsAndSoccBitmaps_Click(ByVal sender As System.Object, _
                                                                     ByVal e As System.EventArgs) _
                                                                     Handles btnGenerateValvePartDescriptionsAndSoccBitmaps.Click

        ' dbErrorMsg starts as Nothing and is passed to each database call, then checked at
        ' Cleanup; VB compares Nothing equal to "", so an untouched message shows no dialog.
        Dim dbConnection As SwDbConnection = New SwDbConnection(fnbPartsDatabase.FileName)
        Dim dbCommand As SwDbCommand
        Dim sqlCommand As String
        Dim dbErrorMsg As String

        dbCommand = dbConnection.Open(dbErrorMsg)
        ' When the connection cannot open, the run jumps straight to Cleanup, which skips the
        ' close because dbCommand is Nothing and shows whatever error Open reported.
        If dbCommand Is Nothing Then GoTo Cleanup

        'select all values from the valve bodies table into a datatable
        '-------------------------------
        Dim valueActuators As DataTable
        '-------------------------------
        sqlCommand = "SELECT Parts_ValveBodies.*, Parts.SoccBitmap, Parts.MfgID & ':' & Parts.MfgPartNumber AS LookupKey" & _
                     " FROM Parts_ValveBodies LEFT JOIN Parts ON Parts_ValveBodies.MfgPartNumber = Parts.MfgPartNumber"
        ' Index 0 of the combo box leaves the query unfiltered across all databases; any later
        ' index filters on the combo text, with single quotes doubled so a name containing an
        ' apostrophe stays one SQL literal.
        If Me.cbxValveValidateDatabaseName.SelectedIndex > 0 Then
            sqlCommand &= " WHERE Parts_ValveBodies.DatabaseName = '" & cbxValveValidateDatabaseName.Text.Replace("'", "''") & "'"
        End If
        sqlCommand &= " ORDER BY Parts_ValveBodies.MfgPartNumber"
        valueActuators = dbCommand.ExecuteDataTable(sqlCommand, "Bodies", dbErrorMsg)
        ' A failed body query ends the run before any file is written.
        If valueActuators Is Nothing Then GoTo Cleanup
        ' The column is added empty; each body row gets its 30-character description stored here
        ' at the end of the loop, only in this in-memory table, and the assembly pass reads it
        ' back through bodyLookupTable.
        valueActuators.Columns.Add("DescriptionShort", GetType(String))
        Dim descriptionShortIndex As Int32 = valueActuators.Columns.IndexOf("DescriptionShort")

        ' Built after DescriptionShort is added so rows found by part number in the assembly pass
        ' carry that column.
        Dim bodyLookupTable As SwLookupTable = New SwLookupTable(valueActuators)

        Dim fileContents As New StringBuilder
        fileContents.Append("MfgPartNumber,Description30,Description60,OldSoccBitmap,NewSoccBitmap" & vbCrLf)
        pbStatus.Value = 0
        ' The bar counts one step per row of this pass.
        pbStatus.Maximum = valueActuators.Rows.Count

        ' Indexed directly by ValveBodySize for inch sizes, so size 2 gives 1/2" and size 5 gives
        ' 1".
        Dim _actuatorSizes As String() = _
            {"", "3/8""", "1/2""", "5/8""", "3/4""", "1""", "1-1/4""", "1-1/2""", "2""", "2-1/2""", "3""", "3-1/2""", "4""", "5""", "6""", "8""", "10""", "12""", "14""", "16""", "18""", "20""", "22""", "24""", "26""", "28""", "30"""}
        ' Indexed by ValveBodySize minus 100 for metric sizes, so size 105 gives 25MM; sizes 100
        ' to 119 are valid.
        Dim _actuatorSizesDN As String() = _
          {"", "10MM", "15MM", "17MM", "20MM", "25MM", "32MM", "40MM", "50MM", "65MM", "75MM", "85MM", "100MM", "125MM", "150MM", "200MM", "250MM", "300MM", "350MM", "400MM+"}
        ' Indexed by ValvePattern, valid 0 to 9; _bodyPorts below holds the SOCC letter for the
        ' same index.
        Dim _bodyPiping As String() = _
          {"", "2W STR", "2W ANG", "2W BFY", "3W MIX", "3W DIV", "3W BFY", "3W SEQ", "4 PORT", "3W M/D"}
        Dim _bodyStyles As String() = _
          {"", "GLOB", "BALL", "BFLY", "ZONE"}
        Dim _bodyRating As String() = _
          {"", "ANSI 125", "ANSI 150", "ANSI 250", "ANSI 300", "200 PSI", "300 PSI", "400 PSI", "600 PSI", "360 PSI", "PN 16", "285 PSI", "725 PSI"}
        Dim _bodyConnection As String() = _
          {"", "SCREW", "FLANG", "UNION", "FLARE", "SOLDR", "WAFER", "COMPR", "LUG", "UN/SW"}

        ' Same index as _bodyPiping, so patterns 0, 3 and 6 all give port code A and patterns 4
        ' and 9 both give D.
        Dim _bodyPorts As String() = _
          {"A", "B", "C", "A", "D", "E", "A", "J", "I", "D"}
        ' Parallel to _bodyStyles by ValveBodyStyle; the connection codes below are parallel to
        ' _bodyConnection by ValveConnection.
        Dim _bodyConstruction As String() = _
          {"A", "B", "C", "D", "F"}
        Dim _bodyConnectionCode As String() = _
          {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J"}
        Dim _bodyMaterial As String() = _
          {"A", "B", "C", "D", "E", "F"}

        ' Indexed by ValveBodyRating like _bodyRating; every rating from index 5 upward gives A.
        Dim _bodyRatingCode As String() = _
          {"A", "B", "C", "D", "F", "A", "A", "A", "A", "A", "A", "A", "A", "A"}
        ' Indexed by the size with any 100 offset removed, so inch size 5 and metric size 105 both
        ' give F; inch sizes 20 to 26 fall back to A.
        Dim _actuatorSizeCode As String() = _
          {"A", "B", "C", "D", "E", "F", "G", "H", "I", "J", "K", "L", "M", "N", "O", "P", "Q", "R", "S", "T", "A", "A", "A", "A", "A", "A", "A"}
        Dim _bodyFlowCharacteristicsCode As String() = _
          {"A", "B", "C", "D", "E"}

        For Each row As DataRow In valueActuators.Rows

            ' DoEvents lets the progress bar repaint while the loop runs.
            pbStatus.Value += 1 : Application.DoEvents()

            Dim mfgPartNumber As String = SwDataRow.GetStringValue(row, "MfgPartNumber", "", "")
            Dim actuatorSize As Integer = SwDataRow.GetIntegerValue(row, "ValveBodySize", 0, 0)
            Dim actuatorSizeUnits As Integer = SwDataRow.GetIntegerValue(row, "ValveBodySizeUnits", 0, 0)
            Dim actuatorSizeStr As String
            ' Units value 2 selects the metric table; any other value uses the inch table.
            If actuatorSizeUnits = 2 Then
                actuatorSizeStr = _actuatorSizesDN(actuatorSize - 100)
            Else
                actuatorSizeStr = _actuatorSizes(actuatorSize)
            End If

            Dim ratingValue As Double = SwDataRow.GetDoubleValue(row, "ValveCvRating", 0, 0)
            ' The value is formatted with at most two decimals and cut to five characters, e.g.
            ' 12.345 becomes CV=12.35 while 1234.5 becomes 1234. after the cut.
            Dim ratingStr As String = "CV=" & SwString.StrLeft(SwDouble.Format(ratingValue, "0.##", False), 5)
            ' Drops a dot left dangling by the five-character cut, so CV=1234. becomes CV=1234.
            If ratingStr.EndsWith(".") Then
                ratingStr = SwString.StrLeftBeforeString(ratingStr, ".", "")
            End If

            Dim soccBitmapOld As String = SwDataRow.GetStringValue(row, "SoccBitmap", "", "")
            ' Keeps the medium letter already at character 12 of the stored bitmap, which is also
            ' where the new bitmap puts it; Mid returns "" when the stored bitmap is shorter, and
            ' then the liquid flag chooses B or C.
            Dim actuatorMediaCode As String = Mid(soccBitmapOld, 12, 1)
            If actuatorMediaCode = "" Then
                actuatorMediaCode = If(SwDataRow.GetBooleanValue(row, "ValveMediumLiquid"), "B", "C")
            End If

            Dim actuatorSizeCodeVavleSizeCode As Integer = SwDataRow.GetIntegerValue(row, "ValveBodySize", 0, 0)
            ' Metric sizes carry a 100 offset; removing it lets both unit systems index the one
            ' _actuatorSizeCode table.
            If actuatorSizeCodeVavleSizeCode >= 100 Then
                actuatorSizeCodeVavleSizeCode -= 100
            End If

            ' Size, piping, style and Cv rating separated by single spaces.
            Dim description30 As String = _
                actuatorSizeStr & " " & _
                _bodyPiping(SwDataRow.GetIntegerValue(row, "ValvePattern", 0, 0)) & " " & _
                _bodyStyles(SwDataRow.GetIntegerValue(row, "ValveBodyStyle", 0, 0)) & " " & _
                ratingStr

            ' Adds the word VALVE, connection and pressure class, plus SSTRIM only when the
            ' stainless trim flag is set.
            Dim description60 As String = _
                actuatorSizeStr & " VALVE " & _
                _bodyPiping(SwDataRow.GetIntegerValue(row, "ValvePattern", 0, 0)) & " " & _
                _bodyStyles(SwDataRow.GetIntegerValue(row, "ValveBodyStyle", 0, 0)) & " " & _
                _bodyConnection(SwDataRow.GetIntegerValue(row, "ValveConnection", 0, 0)) & " " & _
                _bodyRating(SwDataRow.GetIntegerValue(row, "ValveBodyRating", 0, 0)) & " " & _
                SwString.IIf(SwDataRow.GetBooleanValue(row, "ValveBodySsTrim"), "SSTRIM ", "") & _
                ratingStr

            ' Characters run: 01, port, AE, construction, AA, connection, material, rating,
            ' medium, size, flow characteristic, then eight dashes and PDF, 25 characters in all
            ' with the medium letter at position 12.
            Dim soccBitmapNew As String = _
                "01" & _
                _bodyPorts(SwDataRow.GetIntegerValue(row, "ValvePattern", 0, 0)) & _
                "AE" & _
                _bodyConstruction(SwDataRow.GetIntegerValue(row, "ValveBodyStyle", 0, 0)) & _
                "AA" & _
                _bodyConnectionCode(SwDataRow.GetIntegerValue(row, "ValveConnection", 0, 0)) & _
                _bodyMaterial(SwDataRow.GetIntegerValue(row, "ValveBodyMaterial", 0, 0)) & _
                _bodyRatingCode(SwDataRow.GetIntegerValue(row, "ValveBodyRating", 0, 0)) & _
                actuatorMediaCode & _
                _actuatorSizeCode(actuatorSizeCodeVavleSizeCode) & _
                _bodyFlowCharacteristicsCode(SwDataRow.GetIntegerValue(row, "ValveFlowCharacteristics", 0, 0)) & _
                "--------PDF"
            ' Descriptions are quoted with inner quotes doubled so commas in them stay inside one
            ' CSV field; the two bitmaps are then compared in both directions and the row ends
            ' with a trailing comma.
            fileContents.Append( _
                mfgPartNumber & "," & _
                """" & description30.Replace("""", """""") & """,""" & _
                description60.Replace("""", """""") & """," & _
                soccBitmapOld & "," & _
                soccBitmapNew & "," & _
                CompareSoccBitmaps(soccBitmapOld, soccBitmapNew) & "," & _
                CompareSoccBitmaps(soccBitmapNew, soccBitmapOld) & "," & _
                vbCrLf)

            ' write the description short
            row(descriptionShortIndex) = description30

        Next

        ' The body file is written before the actuator pass starts, so it remains even when a
        ' later pass stops the run.
        Dim filename As String = "C:\Temp\Valve Body Descriptions.csv"
        SwFile.FileWriteAll(filename, fileContents.ToString)
        MessageBox.Show("Wrote Valve Body descriptions to " & filename)

        ' Actuators
        '---------------------------------------------------------------------------------
        Dim valveActuators As DataTable
        ' Same query shape as the body pass, against the actuator table.
        sqlCommand = "SELECT Parts_Actuators.*, Parts.SoccBitmap, Parts.MfgID & ':' & Parts.MfgPartNumber AS LookupKey" & _
                     " FROM Parts_Actuators LEFT JOIN Parts ON Parts_Actuators.MfgPartNumber = Parts.MfgPartNumber"
        If Me.cbxValveValidateDatabaseName.SelectedIndex > 0 Then
            sqlCommand &= " WHERE Parts_Actuators.DatabaseName = '" & cbxValveValidateDatabaseName.Text.Replace("'", "''") & "'"
        End If
        sqlCommand &= " ORDER BY Parts_Actuators.MfgPartNumber"
        valveActuators = dbCommand.ExecuteDataTable(sqlCommand, "Actuators", dbErrorMsg)
        ' A failed actuator query ends the run after only the body file exists.
        If valveActuators Is Nothing Then GoTo Cleanup


        ' Kept for the assembly pass, which finds actuator rows by MfgPartNumber.
        Dim actuatorLookupTable As SwLookupTable = New SwLookupTable(valveActuators)


        ' A fresh builder so the body rows are not repeated in the actuator file.
        fileContents = New StringBuilder
        fileContents.Append("MfgPartNumber,Description30,Description60,OldSoccBitmap,NewSoccBitmap" & vbCrLf)
        pbStatus.Value = 0
        pbStatus.Maximum = valveActuators.Rows.Count

        Dim _actuatorProductLines As String()
        _actuatorProductLines = _
             {"{PRD LN}", "453X SERIES", "DURADRV", "DURADRV", "ECONDRV", "GEARTRN", "GEARTRN", _
              "PNEUMATIC", "ULTRDRV", "HYDRAUL", "POPTOP"}
        ' Grows the table to 51 entries keeping the first 11; entries left unset are Nothing,
        ' which the & operator treats as an empty string, while a product line above 50 is out of
        ' range.
        ReDim Preserve _actuatorProductLines(50)

        _actuatorProductLines(37) = "MX SERS"
        _actuatorProductLines(45) = "FORTA"
        ' Long names parallel to the short product line table, filled at the same indices 37 and
        ' 45.
        Dim _actuatorProductLinesLong As String()
        _actuatorProductLinesLong = _
             {"{PRD LN}", "453X SERIES", "DURADRIVE", "DURADRIVE", "ECONODRIVE", "GEARTRAIN", "GEARTRAIN", _
              "PNEUMATIC", "ULTRADRIVE", "HYDRAULIC", "POPTOP"}
        ReDim Preserve _actuatorProductLinesLong(50)
        _actuatorProductLinesLong(37) = "MX SERIES"
        _actuatorProductLinesLong(45) = "FORTA"


        Dim _valveAssemblyActuatorType As String() = {"A", "B", "C"}
        Dim _valveAssemblyActuatorStrokeMovement As String() = {"A", "B", "C", "D"}
        ' Indexed by ActuatorPositionFeedback, valid 0 to 12; several values share A.
        Dim _valveAssemblyFeedback As String() = {"A", "B", "C", "D", "E", "A", "H", "A", "F", "G", "A", "A", "A"}
        Dim _valveAssemblyAuxSwitch As String() = {"A", "B", "C", "D", "F"}
        ' Used only by the assembly pass, where position index 1 gives F, the same letter as a
        ' valve with no fail-safe.
        Dim _bodyFailSafePosition As String() = {"A", "F", "B", "C", "D", "E"}

        Dim errorCount As Integer = 0
        For Each row2 As DataRow In valveActuators.Rows

            pbStatus.Value += 1 : Application.DoEvents()

            Dim mfgPartNumber As String = SwDataRow.GetStringValue(row2, "MfgPartNumber", "", "")

            ' signal type
            Dim signalString As String = ActuatorSignalString(row2)

            'Fail Safe
            Dim failSafeString As String = SwString.IIf(SwDataRow.GetBooleanValue(row2, "ActuatorHasFailSafe"), "SR", "NSR")

            'Signal Range
            Dim signalRangeString As String = String.Empty
            ' Each known range maps to text of at most nine characters so it fits the short
            ' description.
            Dim signalRange As String = SwDataRow.GetStringValue(row2, "ActuatorSignalRange", "", "")
            Select Case signalRange
                Case "0-10VDC" : signalRangeString = "0-10 VDC"
                Case "0-3VDC" : signalRangeString = "0-3 VDC"
                Case "10-11.25#" : signalRangeString = "10-11.25#"
                Case "10-13#" : signalRangeString = "10-13#"
                Case "10-15#" : signalRangeString = "10-15#"
                Case "135OHM" : signalRangeString = "135 OHM"
                Case "1-4, 8-12#" : signalRangeString = "1-4,8-12#"
                Case "1-5 VDC, 4-20mA" : signalRangeString = "1-5V,4-20"
                Case "2-10VDC" : signalRangeString = "2-10 VDC"
                Case "2-10VDC, 4-20mA" : signalRangeString = "2-10/4-20"
                ' Two-position actuators get no range text, so nothing follows the fail-safe word.
                Case "2POS" : signalRangeString = ""
                Case "3-12#" : signalRangeString = "3-12#"
                Case "3-13#" : signalRangeString = "3-13#"
                Case "3-6#" : signalRangeString = "3-6#"
                Case "3-6, 11-17#" : signalRangeString = "3-6,11-17"
                Case "3-6, 9-12#" : signalRangeString = "3-6,9-12#"
                Case "3-7, 5-10, 8-13#" : signalRangeString = "3 RANGE"
                Case "3-8#" : signalRangeString = "3-8#"
                Case "3POS" : signalRangeString = "3 POS"
                Case "4-20mA" : signalRangeString = "4-20mA"
                Case "4-8#" : signalRangeString = "4-8#"

                Case "5 POS" : signalRangeString = "5 POS"
                Case "5-10#" : signalRangeString = "5-10#"
                Case "6-9VDC" : signalRangeString = "6-9 VDC"
                Case "8-13#" : signalRangeString = "8-13#"
                Case "CARD OPTION" : signalRangeString = "CARD OPT"
                Case "DRIVE OPTION" : signalRangeString = "DRIVE OPT"
                Case "FLOAT/DRIVE" : signalRangeString = "FLT/DRIVE"
                Case "FLOATING" : signalRangeString = "FLOATING"
                Case "ON-OFF" : signalRangeString = "ON-OFF"
                Case "RESISTANCE" : signalRangeString = "RESISTNCE"
                Case "SEQUENCING" : signalRangeString = "SEQUENCNG"
                Case "2 POSITION" : signalRangeString = "2 POS"

                Case Else
                    ' An unlisted range with commas is summarised by count, e.g. "1-2, 3-4, 5-6"
                    ' splits into three parts and gives 3 RANGES; other unlisted text is cut to
                    ' nine characters.
                    If InStr(signalRange, ",") > 0 Then
                        Dim count As Int32 = signalRange.Split(","c).Length

                        signalRangeString = count.ToString & " RANGES"
                    Else
                        signalRangeString = SwString.StrLeft(signalRange, 9)
                    End If
            End Select



            'Device
            Dim bIsIsValve As Boolean = SwDataRow.GetBooleanValue(row2, "ActuatorDeviceValve")
            ' Both flags give VLV/DMP; neither flag stops the run after the body file is already
            ' written.
            Dim bIsDamper As Boolean = SwDataRow.GetBooleanValue(row2, "ActuatorDeviceDamper")
            Dim deviceString As String
            ' An actuator that is neither valve nor damper stops the whole run here, jumping
            ' to Cleanup. No actuator or assembly file is written.
            If bIsIsValve AndAlso bIsDamper Then
                deviceString = "VLV/DMP"
            ElseIf bIsIsValve Then
                deviceString = "VLV"
            ElseIf bIsDamper Then
                deviceString = "DMP"
            Else
                MessageBox.Show("Actuator is neither Valve nor damper: '" & mfgPartNumber)
                GoTo Cleanup
            End If

            'POWER SOURCE 
            Dim powerSourceString As String = ActuatorPowerSourceString(row2)

            'AUX SWITCH 
            Dim auxString As String = String.Empty
            ' Values 2, 3 and 4 give one, two and three-or-more switches; any other value adds no
            ' aux text.
            Select Case SwDataRow.GetIntegerValue(row2, "ActuatorAuxSwitches", 0, 0)
                Case 2 : auxString = "1 AUX"
                Case 3 : auxString = "2 AUX"
                Case 4 : auxString = "3+ AUX"
            End Select


            'REPLACE OLD SOCC BITMAP
            Dim soccBitmapOLD As String = SwDataRow.GetStringValue(row2, "SoccBitmap", "", "")

            ' Character 6 is passed because the new actuator bitmap writes the power supply letter
            ' at position 6.
            Dim _soccCode_6 As String = Mid(soccBitmapOLD, 6, 1)
            Dim actuatorPowerSupplyCharacter As String = _
                     SoccActuatorPowerSupplyCode(row2, _soccCode_6)


            ' Character 7 matches the position of the signal letter in the new actuator bitmap.
            Dim _soccCode_7 As String = Mid(soccBitmapOLD, 7, 1)
            Dim actuatorSignalCharacter As String = _
                SoccActuatorSignalCode(row2, _soccCode_7)

            'CONSTRUCT NEW DESCRIPTION
            Dim description30 As String = _
                                                     _actuatorProductLines(SwDataRow.GetIntegerValue(row2, "ActuatorProductLine", 0, 0)) & " " & _
                                                     "ACT" & " " & _
                                                     signalString & SwString.IIf(signalString <> String.Empty, " ", "") & _
                                                     failSafeString & " " & _
                                                     signalRangeString


            ' Each optional part is followed by a space only when it is not empty.
            Dim description60 As String = _
                                 _actuatorProductLinesLong(SwDataRow.GetIntegerValue(row2, "ActuatorProductLine", 0, 0)) & " " & _
                                 deviceString & " " & _
                                 "ACT" & " " & _
                                  signalString & SwString.IIf(signalString <> String.Empty, " ", "") & _
                                  failSafeString & " " & _
                                  signalRangeString & SwString.IIf(signalRangeString <> String.Empty, " ", "") & _
                                  powerSourceString & SwString.IIf(powerSourceString <> String.Empty, " ", "") & _
                                  auxString


            Dim soccBitmapNew As String
            ' Characters run: 02, actuator type, A, stroke movement, power supply, signal,
            ' feedback, aux switches, then thirteen dashes and PDF, 25 characters in all.
            soccBitmapNew = "02" & _
                            _valveAssemblyActuatorType(SwDataRow.GetIntegerValue(row2, "ActuatorType", 0, 0)) & "A" & _
                            _valveAssemblyActuatorStrokeMovement(SwDataRow.GetIntegerValue(row2, "ActuatorStrokeMovement", 0, 0)) & _
                            actuatorPowerSupplyCharacter & _
                            actuatorSignalCharacter & _
                            _valveAssemblyFeedback(SwDataRow.GetIntegerValue(row2, "ActuatorPositionFeedback", 0, 0)) & _
                            _valveAssemblyAuxSwitch(SwDataRow.GetIntegerValue(row2, "ActuatorAuxSwitches", 0, 0)) & _
                            "-------------PDF"


            ' Same CSV row shape as the body pass.
            fileContents.Append( _
                mfgPartNumber & "," & _
                """" & description30.Replace("""", """""") & """,""" & _
                description60.Replace("""", """""") & """," & _
                soccBitmapOLD & "," & _
                soccBitmapNew & "," & _
                CompareSoccBitmaps(soccBitmapOLD, soccBitmapNew) & "," & _
                CompareSoccBitmaps(soccBitmapNew, soccBitmapOLD) & "," & _
                vbCrLf)

        Next
        If errorCount > 0 Then
            MessageBox.Show("There were " & errorCount & " unknown actuator spring ranges (see output log)")
        End If

        ' The actuator file is written before the assembly query runs.
        filename = "C:\Temp\Actuator Descriptions.csv"
        SwFile.FileWriteAll(filename, fileContents.ToString)
        MessageBox.Show("Wrote Actuator descriptions to " & filename)


        ' Same query shape, against the valve assembly table.
        sqlCommand = "SELECT Parts_ValveAssemblies.*, Parts.SoccBitmap, Parts.MfgID & ':' & Parts.MfgPartNumber AS LookupKey" & _
                     " FROM Parts_ValveAssemblies LEFT JOIN Parts ON Parts_ValveAssemblies.MfgPartNumber = Parts.MfgPartNumber"
        If Me.cbxValveValidateDatabaseName.SelectedIndex > 0 Then
            sqlCommand &= " WHERE Parts_ValveAssemblies.DatabaseName = '" & cbxValveValidateDatabaseName.Text.Replace("'", "''") & "'"
        End If
        sqlCommand &= " ORDER BY Parts_ValveAssemblies.MfgPartNumber"
        ' A failed assembly query ends the run after the body and actuator files are written.
        Dim vautoAssemblies As DataTable = dbCommand.ExecuteDataTable(sqlCommand, "Assemblies", dbErrorMsg)
        If vautoAssemblies Is Nothing Then GoTo Cleanup

        ' Prefixes grow from four to eight characters so one can be picked to fill the
        ' 30-character description exactly.
        Dim _assemblyPrefixes As String() = _
           {"ASSY", "ASMBY", "ASMBLY", "ASSMBLY", "ASSEMBLY"}



        fileContents = New StringBuilder
        ' This file adds the length of each description after it.
        fileContents.Append("MfgPartNumber,Description30,Len30,Description60,Len60,OldSoccBitmap,NewSoccBitmap" & vbCrLf)
        pbStatus.Value = 0
        pbStatus.Maximum = vautoAssemblies.Rows.Count

        For Each row2 As DataRow In vautoAssemblies.Rows

            pbStatus.Value += 1 : Application.DoEvents()

            Dim mfgPartNumber As String = SwDataRow.GetStringValue(row2, "MfgPartNumber", "", "")
            Dim valvePartBody As String = SwDataRow.GetStringValue(row2, "ValvePartBody", "", "")
            Dim valvePartAct As String = SwDataRow.GetStringValue(row2, "ValvePartActuator", "", "")

            ' Body and actuator rows are found by the part numbers the assembly names; if either
            ' is missing the assembly gets no CSV line.
            Dim dBody As DataRow = bodyLookupTable.FindRow("MfgPartNumber", valvePartBody, dbErrorMsg)
            Dim dAct As DataRow = actuatorLookupTable.FindRow("MfgPartNumber", valvePartAct, dbErrorMsg)
            If dBody Is Nothing OrElse dAct Is Nothing Then
                Continue For
            End If

            ' Same size text rules as the body pass, read from the body row.
            Dim actuatorSize As Integer = SwDataRow.GetIntegerValue(dBody, "ValveBodySize", 0, 0)
            Dim actuatorSizeUnits As Integer = SwDataRow.GetIntegerValue(dBody, "ValveBodySizeUnits", 0, 0)
            Dim actuatorSizeStr As String
            If actuatorSizeUnits = 2 Then
                actuatorSizeStr = _actuatorSizesDN(actuatorSize - 100)
            Else
                actuatorSizeStr = _actuatorSizes(actuatorSize)
            End If
            Dim ratingValue As Double = SwDataRow.GetDoubleValue(dBody, "ValveCvRating", 0, 0)


            ' Same five-character Cv text as the body pass.
            Dim ratingStr As String = "CV=" & SwString.StrLeft(SwDouble.Format(ratingValue, "0.##", False), 5)
            If ratingStr.EndsWith(".") Then
                ratingStr = SwString.StrLeftBeforeString(ratingStr, ".", "")
            End If

            Dim assemblyPrefix As String = String.Empty

            ' The 2 counts the two spaces between size, actuator part and rating.
            Dim totalLenAll As Integer = actuatorSizeStr.Length + valvePartAct.Length + ratingStr.Length + 2
            If totalLenAll <= 25 Then
                ' Index is 25 minus the larger of total and 21, so a total of 25 gives ASSY plus a
                ' space and reaches 30, 24 gives ASMBY and 30, 21 or less gives ASSEMBLY; a total
                ' over 25 gets no prefix.
                assemblyPrefix = _assemblyPrefixes(30 - Math.Max(totalLenAll, 21) - 5) & " "
            End If
            Dim description30 As String = _
            actuatorSizeStr & " " & _
            assemblyPrefix & _
            valvePartAct & " " & _
            ratingStr

            ' Starts from the body description stored by the body pass, then the long product line
            ' and actuator part number.
            Dim description60 As String = _
                    SwDataRow.GetStringValue(dBody, "DescriptionShort", "", "") & _
                    " " & _
                    _actuatorProductLinesLong(SwDataRow.GetIntegerValue(dAct, "ActuatorProductLine", 0, 0)) & _
                    " " & _
                     valvePartAct

            Dim signalString As String = ActuatorSignalString(dAct)
            ' Signal, fail-safe and power text are each added only if the result stays within 60
            ' characters, in that order; a later shorter part can still fit after an earlier one
            ' was left out.
            If signalString.Length > 0 AndAlso description60.Length + signalString.Length + 1 <= 60 Then
                description60 &= " " & signalString
            End If
            Dim failSafeString As String = SwString.IIf(SwDataRow.GetBooleanValue(dAct, "ActuatorHasFailSafe"), "SR", "NSR")
            If description60.Length + failSafeString.Length + 1 <= 60 Then
                description60 &= " " & failSafeString
            End If
            Dim powerSourceString As String = ActuatorPowerSourceString(dAct)
            If description60.Length + powerSourceString.Length + 1 <= 60 Then
                description60 &= " " & powerSourceString
            End If

            ' The medium letter comes from the assembly's own stored bitmap, falling back to the
            ' body's liquid flag.
            Dim soccBitmapOld As String = SwDataRow.GetStringValue(row2, "SoccBitmap", "", "")
            Dim actuatorMediaCode As String = Mid(soccBitmapOld, 12, 1)
            If actuatorMediaCode = "" Then
                actuatorMediaCode = If(SwDataRow.GetBooleanValue(dBody, "ValveMediumLiquid"), "B", "C")
            End If

            Dim actuatorFailSafeCode As String
            ' Assemblies without a fail-safe get F; otherwise ValveFailSafePosition, valid 0 to 5,
            ' picks the letter.
            If SwDataRow.GetBooleanValue(row2, "ValveHasFailSafe") = False Then
                actuatorFailSafeCode = "F"
            Else
                actuatorFailSafeCode = _bodyFailSafePosition(SwDataRow.GetIntegerValue(row2, "ValveFailSafePosition", 0, 0))
            End If

            ' Offset removed as in the body pass.
            Dim actuatorSizeCodeVavleSizeCode As Integer = SwDataRow.GetIntegerValue(dBody, "ValveBodySize", 0, 0)
            If actuatorSizeCodeVavleSizeCode >= 100 Then
                actuatorSizeCodeVavleSizeCode -= 100
            End If


            ' Characters 7 and 8 are used here because the assembly bitmap places power supply and
            ' signal at positions 7 and 8.
            Dim actuatorPowerSupplyCharacter As String = _
          SoccActuatorPowerSupplyCode(dAct, Mid(soccBitmapOld, 7, 1))


            Dim actuatorSignalCharacter As String = _
                SoccActuatorSignalCode(dAct, Mid(soccBitmapOld, 8, 1))


            ' Characters run: 01, port, fail-safe, actuator type, construction, power supply,
            ' signal, connection, material, rating, medium, size, flow characteristic, then eight
            ' dashes and PDF, 25 characters with the medium at position 12.
            Dim soccBitmapNew As String = _
                                   "01" & _
                                   _bodyPorts(SwDataRow.GetIntegerValue(dBody, "ValvePattern", 0, 0)) & _
                                   actuatorFailSafeCode & _
                                   _valveAssemblyActuatorType(SwDataRow.GetIntegerValue(dAct, "ActuatorType", 0, 0)) & _
                                   _bodyConstruction(SwDataRow.GetIntegerValue(dBody, "ValveBodyStyle", 0, 0)) & _
                                   actuatorPowerSupplyCharacter & _
                                   actuatorSignalCharacter & _
                                   _bodyConnectionCode(SwDataRow.GetIntegerValue(dBody, "ValveConnection", 0, 0)) & _
                                   _bodyMaterial(SwDataRow.GetIntegerValue(dBody, "ValveBodyMaterial", 0, 0)) & _
                                   _bodyRatingCode(SwDataRow.GetIntegerValue(dBody, "ValveBodyRating", 0, 0)) & _
                                   actuatorMediaCode & _
                                   _actuatorSizeCode(actuatorSizeCodeVavleSizeCode) & _
                                   _bodyFlowCharacteristicsCode(SwDataRow.GetIntegerValue(dBody, "ValveFlowCharacteristics", 0, 0)) & _
                                   "--------PDF"

            ' Each description is followed by its length so over-long entries can be spotted in
            ' the file.
            fileContents.Append( _
                mfgPartNumber & "," & _
                """" & description30.Replace("""", """""") & """," & _
                description30.Length & "," & _
                 """" & description60.Replace("""", """""") & """," & _
                description60.Length & "," & _
                soccBitmapOld & "," & _
                soccBitmapNew & "," & _
                CompareSoccBitmaps(soccBitmapOld, soccBitmapNew) & "," & _
                CompareSoccBitmaps(soccBitmapNew, soccBitmapOld) & "," & _
                vbCrLf)

        Next


        ' The assembly file is the last output of a complete run.
        filename = "C:\Temp\Valve Assembly Descriptions.csv"
        SwFile.FileWriteAll(filename, fileContents.ToString)
        MessageBox.Show("Wrote Assembly descriptions to " & filename)


' Reached after a complete run and from every early exit.
Cleanup:
        ' Closes only a connection that actually opened.
        If dbCommand IsNot Nothing Then dbCommand.CloseConnection()

        'report database errors
        '-------------------------------
        If dbErrorMsg <> "" Then
            ' The error text is shown with the last SQL statement built, which is the query of the
            ' last pass reached.
            MessageBox.Show(SwString.StrSqlErrorMsg("Error: ", dbErrorMsg, sqlCommand), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

#End Region

End Class
