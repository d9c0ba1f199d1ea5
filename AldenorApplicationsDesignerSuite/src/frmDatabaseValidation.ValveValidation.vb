' Checks the valve parts data in the parts database for consistency and writes the results as CSV
' reports to fixed paths. On load the form fills its path boxes and calls PopulateDatabaseNames,
' which puts "(ALL)" and then each database name into both name combo boxes; changing the parts
' database file reloads those lists. Three button handlers open the database named by
' fnbPartsDatabase, read tables into DataTables, check each row against lookup tables or joined
' values, advance pbStatus once per row, and build CSV text in a StringBuilder. Each handler keeps
' its error text in a local strError and jumps to its Done label on failure, where that text is
' shown together with the SQL that was running.
Option Explicit On
Option Strict On

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

    Private Sub frmDatabaseValidation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fnbPartsDatabase.FileName = gDsGlobals.GetPartsDbConnection.FileName

        fnbPdfPath.FolderName = gDsGlobals.Application.PdfPath
        fnbPdfPath.FolderName = "C:\Program Files\Designer Suite 2005\PDF\Valve Sizer"

        fnbInvensysDbManager.FolderName = "C:\Aldenor\Source\Data\DesignerSuiteDbManager\Ixvoto"

        fnbTacPricingToolXls.FileName = "C:\Program Files\Designer Suite 2005\Db\IA Series Pricing Tool 2009 v1.0.xls"

        ' The names are loaded after fnbPartsDatabase has been given its file, because
        ' PopulateDatabaseNames opens whatever file that box holds.
        PopulateDatabaseNames()
    End Sub
    ''' <summary>
    ''' Refills both database-name combo boxes from the DatabaseNames table of the current parts
    ''' database, in alphabetical order.
    ''' </summary>
    Private Sub PopulateDatabaseNames()
        Dim strError As String = String.Empty
        Dim db As Aldenor.Data.SwDbConnection = New Data.SwDbConnection(fnbPartsDatabase.FileName)
        Dim sql As String = "SELECT DatabaseName FROM DatabaseNames ORDER BY DatabaseName"
        Dim dt As DataTable = db.ExecuteDataTable(sql, "DatabaseNames", strError)

        ' If the query fails, dt is Nothing and both lists keep their earlier items; strError is
        ' not shown here.
        If dt IsNot Nothing Then
            cbxValveValidateDatabaseName.Items.Clear()
            ' "(ALL)" always sits at index 0, so a handler can treat SelectedIndex 0 as "no
            ' database filter", as btnValidateSignalRanges does with its "> 0" test.
            cbxValveValidateDatabaseName.Items.Add("(ALL)")

            cbxPdfValidateDatabaseName.Items.Clear()
            cbxPdfValidateDatabaseName.Items.Add("(ALL)")

            For Each dr As DataRow In dt.Rows
                cbxValveValidateDatabaseName.Items.Add(Aldenor.Data.SwDataRow.GetStringValue(dr, "DatabaseName"))
                cbxPdfValidateDatabaseName.Items.Add(Aldenor.Data.SwDataRow.GetStringValue(dr, "DatabaseName"))
            Next

            ' Selecting index 0 makes "(ALL)" the default in both lists.
            cbxValveValidateDatabaseName.SelectedIndex = 0
            cbxPdfValidateDatabaseName.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Keeps the name lists in step with whichever parts database file is chosen.
    ''' </summary>
    Private Sub fnbPartsDatabase_FileNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fnbPartsDatabase.FileNameChanged
        PopulateDatabaseNames()
    End Sub
    ''' <summary>
    ''' Checks every valve assembly against the Parts, Parts_Actuators and Parts_ValveBodies tables
    ''' and writes one report. It then checks every body and actuator against Parts and writes a
    ''' second report.
    ''' </summary>
    Private Sub btnValidateValveAssemblies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidateValveAssemblies.Click
        Dim strError As String = String.Empty
        Dim sql As String

        Dim db As Aldenor.Data.SwDbConnection = New Aldenor.Data.SwDbConnection(fnbPartsDatabase.FileName)
        ' Open returns a command bound to an open connection, or Nothing with the reason in
        ' strError. The early Exit Sub avoids the Done block, which would call CloseConnection on
        ' a Nothing command.
        Dim cmd As Aldenor.Data.SwDbCommand = db.Open(strError)

        If cmd Is Nothing Then
            MessageBox.Show(strError, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' LookupKey is built in SQL with the "&" concatenation operator, so MfgID 12 and part
        ' "VB-1" give "12:VB-1". The loops below build keys in exactly this MfgID & ":" & part
        ' form, so the two formats must stay the same.
        sql = "SELECT MfgPartNumber, MfgID, Description, SoccBitmap, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts ORDER BY MfgPartNumber"
        Dim partsTable As DataTable = cmd.ExecuteDataTable(sql, "Parts", strError)
        If partsTable Is Nothing Then GoTo Done
        ' The lookup table wraps the parts rows so that FindRow on LookupKey can tell whether a
        ' given manufacturer and part pair exists.
        Dim partsLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(partsTable)

        sql = "SELECT *, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts_Actuators ORDER BY MfgPartNumber"
        Dim actuatorsTable As DataTable = cmd.ExecuteDataTable(sql, "Actuators", strError)
        If actuatorsTable Is Nothing Then GoTo Done
        Dim actuatorsLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(actuatorsTable)

        sql = "SELECT *, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts_ValveBodies ORDER BY MfgPartNumber"
        Dim bodiesTable As DataTable = cmd.ExecuteDataTable(sql, "Bodies", strError)
        If bodiesTable Is Nothing Then GoTo Done
        Dim bodiesLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(bodiesTable)

        sql = "SELECT *, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts_ValveAssemblies ORDER BY MfgPartNumber"
        Dim assembliesTable As DataTable = cmd.ExecuteDataTable(sql, "Assemblies", strError)
        If assembliesTable Is Nothing Then GoTo Done
        ' These Boolean columns record each assembly's results on the in-memory row. The CSV
        ' itself is built from the local variables, not from these columns.
        assembliesTable.Columns.Add("AssemblyFoundInParts", GetType(Boolean))
        assembliesTable.Columns.Add("ActuatorFoundInDs", GetType(Boolean))
        assembliesTable.Columns.Add("ActuatorFoundInParts", GetType(Boolean))
        assembliesTable.Columns.Add("BodyFoundInDs", GetType(Boolean))
        assembliesTable.Columns.Add("BodyFoundInParts", GetType(Boolean))

        pbStatus.Value = 0
        pbStatus.Maximum = assembliesTable.Rows.Count

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("Mfg ID, Assembly Part Number, Assembly in [Parts], Actuator PN, Actuator in [Parts], Actuator in [Parts_Actuators], Body PN, Body in [Parts], Body in [Parts_ValveBodies], Error?" & vbCrLf)

        ' Each assembly gets five checks: the assembly itself in Parts, its actuator in Parts and
        ' in Parts_Actuators, and its body in Parts and in Parts_ValveBodies.
        For Each drAssembly As DataRow In assembliesTable.Rows
            Aldenor.Windows.Forms.SwProgressBar.IncrementValue(pbStatus)

            Dim MfgID As String = Aldenor.Data.SwDataRow.GetStringValue(drAssembly, "MfgID")

            Dim AssemblyPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drAssembly, "MfgPartNumber")
            Dim AssemblyFoundInParts As Boolean = (partsLookupTable.FindRow("LookupKey", MfgID & ":" & AssemblyPartNumber, strError) IsNot Nothing)
            drAssembly("AssemblyFoundInParts") = AssemblyFoundInParts

            ' The actuator and body part numbers come from the assembly row and are looked up
            ' under the assembly's own MfgID.
            Dim ActuatorPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drAssembly, "ValvePartActuator")
            Dim ActuatorFoundInParts As Boolean = (partsLookupTable.FindRow("LookupKey", MfgID & ":" & ActuatorPartNumber, strError) IsNot Nothing)
            If strError <> "" Then GoTo Done
            drAssembly("ActuatorFoundInParts") = ActuatorFoundInParts

            Dim ActuatorFoundInDs As Boolean = (actuatorsLookupTable.FindRow("LookupKey", MfgID & ":" & ActuatorPartNumber, strError) IsNot Nothing)
            If strError <> "" Then GoTo Done
            drAssembly("ActuatorFoundInDs") = ActuatorFoundInDs

            Dim BodyPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drAssembly, "ValvePartBody")
            Dim BodyFoundInParts As Boolean = (partsLookupTable.FindRow("LookupKey", MfgID & ":" & BodyPartNumber, strError) IsNot Nothing)
            If strError <> "" Then GoTo Done
            drAssembly("BodyFoundInParts") = BodyFoundInParts

            Dim BodyFoundInDs As Boolean = (bodiesLookupTable.FindRow("LookupKey", MfgID & ":" & BodyPartNumber, strError) IsNot Nothing)
            If strError <> "" Then GoTo Done
            drAssembly("BodyFoundInDs") = BodyFoundInDs

            ' The five found flags are turned into integers and summed, and the sum is subtracted
            ' from 5. If each true flag counts as 1, an assembly whose body is missing only from
            ' Parts_ValveBodies sums to 4 and reports 1 in the Error? column.
            Dim intMissingParts As Integer = CInt(Aldenor.Types.SwBoolean.ToInteger(ActuatorFoundInParts)) + CInt(Aldenor.Types.SwBoolean.ToInteger(ActuatorFoundInDs)) + CInt(Aldenor.Types.SwBoolean.ToInteger(BodyFoundInParts)) + CInt(Aldenor.Types.SwBoolean.ToInteger(BodyFoundInDs)) + CInt(Aldenor.Types.SwBoolean.ToInteger(AssemblyFoundInParts))
            intMissingParts = 5 - intMissingParts

            ' Columns follow the header order. The Error? value is written after ", ", so it
            ' carries a leading space in the file.
            sb.Append(MfgID & "," & AssemblyPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(AssemblyFoundInParts) & "," & ActuatorPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(ActuatorFoundInParts) & "," & Aldenor.Types.SwBoolean.ToInteger(ActuatorFoundInDs) & "," & BodyPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(BodyFoundInParts) & "," & Aldenor.Types.SwBoolean.ToInteger(BodyFoundInDs) & ", " & intMissingParts & vbCrLf)
        Next

        ' The first report overwrites this fixed file through FileWriteAll, and the message tells
        ' the user where it went.
        Dim strFn As String = "C:\Temp\Valve Validation (Assemblies).csv"
        Aldenor.IO.SwFile.FileWriteAll(strFn, sb.ToString)
        MessageBox.Show("Wrote report to " & strFn)

        ' A fresh builder starts the second report, which lists bodies first and then actuators in
        ' a single file.
        sb = New System.Text.StringBuilder
        sb.Append("Mfg ID, Part Type, Part Number, Part in [Parts], Error?" & vbCrLf)

        ' The progress bar is restarted with the body count as its maximum, and later with the
        ' actuator count, so it tracks each pass separately.
        Aldenor.Windows.Forms.SwProgressBar.Reset(pbStatus, bodiesTable.Rows.Count)
        For Each drBody As DataRow In bodiesTable.Rows
            Aldenor.Windows.Forms.SwProgressBar.IncrementValue(pbStatus)

            Dim MfgID As String = Aldenor.Data.SwDataRow.GetStringValue(drBody, "MfgID")
            Dim MfgPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drBody, "MfgPartNumber")

            Dim blnFound As Boolean = (partsLookupTable.FindRow("LookupKey", MfgID & ":" & MfgPartNumber, strError) IsNot Nothing)

            ' The last two columns are the found flag and its inverse, so "Error?" is set exactly
            ' when the body is absent from Parts.
            sb.Append(MfgID & ",Valve Body," & MfgPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(blnFound) & "," & Aldenor.Types.SwBoolean.ToInteger(Not blnFound) & vbCrLf)
        Next

        Aldenor.Windows.Forms.SwProgressBar.Reset(pbStatus, actuatorsTable.Rows.Count)
        For Each drActuator As DataRow In actuatorsTable.Rows
            Aldenor.Windows.Forms.SwProgressBar.IncrementValue(pbStatus)

            Dim MfgID As String = Aldenor.Data.SwDataRow.GetStringValue(drActuator, "MfgID")
            Dim MfgPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drActuator, "MfgPartNumber")

            Dim blnFound As Boolean = (partsLookupTable.FindRow("LookupKey", MfgID & ":" & MfgPartNumber, strError) IsNot Nothing)

            sb.Append(MfgID & ",Actuator," & MfgPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(blnFound) & "," & Aldenor.Types.SwBoolean.ToInteger(Not blnFound) & vbCrLf)
        Next

        strFn = "C:\Temp\Valve Validation (Bodies and Actuators).csv"
        Aldenor.IO.SwFile.FileWriteAll(strFn, sb.ToString)
        MessageBox.Show("Wrote report to " & strFn)

' Both the success path and every GoTo arrive here, so the connection opened above is closed in
' all cases that got past the Open check.
Done:
        cmd.CloseConnection()

        If strError <> "" Then
            ' StrSqlErrorMsg combines the error with sql, which holds the last query assigned. A
            ' lookup failure inside a loop therefore reports the Parts_ValveAssemblies query text.
            MessageBox.Show(Aldenor.Types.SwString.StrSqlErrorMsg("Error: ", strError, sql), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
    ''' <summary>
    ''' Compares each assembly's signal range with its actuator's signal range, optionally limited
    ''' to one database, and writes one CSV row per assembly.
    ''' </summary>
    Private Sub btnValidateSignalRanges_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidateSignalRanges.Click
        Dim strError As String = String.Empty

        Dim sql As String = String.Empty
        ' Actuators are left-joined to assemblies on DatabaseName, MfgID and part number.
        ' qryPropertyValuesByName is joined four times under aliases to turn the actuator's type,
        ' subtype, signal and signal subtype codes into display text. Because the WHERE clause
        ' tests a PropertyName from each alias, only rows where all four codes resolve are
        ' returned.
        sql = "SELECT Parts_ValveAssemblies.MfgPartNumber AS AssemblyPartNumber, Parts_ValveAssemblies.ValvePartBody, Parts_ValveAssemblies.ValvePartActuator, qryPVBN_ActuatorType.PropertyDisplayText AS ActuatorType, qryPVBN_ActuatorSubType.PropertyDisplayText AS ActuatorSubType, qryPVBN_ActuatorSignal.PropertyDisplayText AS ActuatorSignal, qryPVBN_ActuatorSignalSubType.PropertyDisplayText AS ActuatorSignalSubType, Parts_Actuators.ActuatorSignalRange, Parts_ValveAssemblies.ValveAssemblySignalRange FROM ((((Parts_ValveAssemblies LEFT JOIN Parts_Actuators ON (Parts_ValveAssemblies.DatabaseName = Parts_Actuators.DatabaseName) AND (Parts_ValveAssemblies.MfgID = Parts_Actuators.MfgID) AND (Parts_ValveAssemblies.ValvePartActuator = Parts_Actuators.MfgPartNumber)) LEFT JOIN qryPropertyValuesByName AS qryPVBN_ActuatorType ON Parts_Actuators.ActuatorType = qryPVBN_ActuatorType.PropertyValue) LEFT JOIN qryPropertyValuesByName AS qryPVBN_ActuatorSubType ON Parts_Actuators.ActuatorSubType = qryPVBN_ActuatorSubType.PropertyValue) LEFT JOIN qryPropertyValuesByName AS qryPVBN_ActuatorSignal ON Parts_Actuators.ActuatorSignal = qryPVBN_ActuatorSignal.PropertyValue) LEFT JOIN qryPropertyValuesByName AS qryPVBN_ActuatorSignalSubType ON Parts_Actuators.ActuatorSignalSubType = qryPVBN_ActuatorSignalSubType.PropertyValue " & _
              " WHERE (((qryPVBN_ActuatorType.PropertyName)='ActuatorType') AND ((qryPVBN_ActuatorSubType.PropertyName)='ActuatorSubType') AND ((qryPVBN_ActuatorSignal.PropertyName)='ActuatorSignal') AND ((qryPVBN_ActuatorSignalSubType.PropertyName)='ActuatorSignalSubType')) "
        ' Index 0 is "(ALL)", so any other selection adds a filter on the assembly's database.
        If cbxValveValidateDatabaseName.SelectedIndex > 0 Then
            ' Single quotes in the name are doubled so the text stays one SQL string literal.
            sql &= " AND Parts_ValveAssemblies.DatabaseName = '" & Replace(cbxValveValidateDatabaseName.Text, "'", "''") & "'"
        End If

        Dim db As Aldenor.Data.SwDbConnection = New Data.SwDbConnection(fnbPartsDatabase.FileName)
        Dim dt As DataTable = db.ExecuteDataTable(sql, "Assemblies", strError)

        If dt Is Nothing Then GoTo Done

        pbStatus.Value = 0
        pbStatus.Maximum = dt.Rows.Count

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("Assembly Part Number, Body P/N, Actuator P/N, ActuatorType, AcutatorSubType, ActuatorSignal, ActuatorSignalSubType, ActuatorSignalRange, AssemblySignalRange, Mismatch" & vbCrLf)

        For Each dr As DataRow In dt.Rows
            ' DoEvents lets the form repaint the progress bar while the loop runs.
            pbStatus.Value += 1
            System.Windows.Forms.Application.DoEvents()

            Dim ValveSignalRange As String = Aldenor.Data.SwDataRow.GetStringValue(dr, "ActuatorSignalRange")
            Dim AssemblySignalRange As String = Aldenor.Data.SwDataRow.GetStringValue(dr, "ValveAssemblySignalRange")
            ' An exact string match means no mismatch; only differing strings go on to the
            ' per-item comparison below.
            Dim BlnMismatch As Boolean = (ValveSignalRange <> AssemblySignalRange)

            ' Both ranges are treated as comma-separated lists with surrounding spaces trimmed.
            ' This makes "4-20mA,0-10V" match "0-10V, 4-20mA".
            If BlnMismatch Then
                Dim strAssemblyArray() As String = AssemblySignalRange.Split(CChar(","))
                Dim strValveArray() As String = ValveSignalRange.Split(CChar(","))

                Dim ii As Integer

                For ii = 0 To strAssemblyArray.Length - 1
                    strAssemblyArray(ii) = strAssemblyArray(ii).Trim
                Next
                For ii = 0 To strValveArray.Length - 1
                    strValveArray(ii) = strValveArray(ii).Trim
                Next

                ' A mismatch is recorded only when some assembly range is missing from the
                ' actuator's list. Actuator "0-10V, 4-20mA" with assembly "4-20mA" passes, while
                ' assembly "2-10V" fails.
                BlnMismatch = False

                For Each strSignalRange As String In strAssemblyArray
                    If Array.IndexOf(strValveArray, strSignalRange) = -1 Then
                        BlnMismatch = True
                        Exit For
                    End If
                Next
            End If

            ' The two signal ranges are wrapped in double quotes because they can contain commas,
            ' which would otherwise split them into extra CSV columns.
            sb.Append(Aldenor.Data.SwDataRow.GetStringValue(dr, "AssemblyPartNumber") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ValvePartBody") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ValvePartActuator") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ActuatorType") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ActuatorSubType") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ActuatorSignal") & "," & Aldenor.Data.SwDataRow.GetStringValue(dr, "ActuatorSignalSubType") & ",""" & ValveSignalRange & """,""" & AssemblySignalRange & """," & Aldenor.Types.SwString.IIf(BlnMismatch, "1", "0") & vbCrLf)
        Next

        Dim strFn As String = "C:\Temp\Valve Signal Range Validation.csv"
        Aldenor.IO.SwFile.FileWriteAll(strFn, sb.ToString)
        System.Windows.Forms.MessageBox.Show("Wrote report to " & strFn)

Done:
        If strError <> "" Then
            MessageBox.Show(Aldenor.Types.SwString.StrSqlErrorMsg("Error: ", strError, sql), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub
    ''' <summary>
    ''' Reads lists of obsolete bodies, actuators and assemblies from a workbook. It then reports
    ''' every valve assembly that uses at least one obsolete part.
    ''' </summary>
    Private Sub btnPrevalidateObsoleteValveParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevalidateObsoleteValveParts.Click
        Dim strError As String = String.Empty
        Dim sql As String = String.Empty

        Dim strFn As String = fnbObsoleteParts.FileName
        ' Excel is opened only to read the name of the first worksheet. It is then quit and
        ' leftover instances are killed before the same file is opened again as a data source.
        Dim wb As Microsoft.Office.Interop.Excel.Workbook = Aldenor.Office.SwExcel.Application.OpenWorkbook(strFn, True, strError)
        If wb Is Nothing Then GoTo Done
        Dim strWs As String = Aldenor.Office.SwExcel.Workbook.GetWorksheetList(wb)(0)
        Aldenor.Office.SwExcel.Application.Quit(wb)
        Aldenor.Office.SwExcel.Application.KillAllDeadInstances()

        ' The workbook file itself becomes the database, so each worksheet can be queried like a
        ' table.
        Dim dbObsolete As Aldenor.Data.SwDbConnection = New Aldenor.Data.SwDbConnection(strFn)

        'Open a connection to the obsolete parts workbook and pull out all parts that are obsolete
        sql = "SELECT MfgPartNumber FROM [" & strWs & "$] WHERE MfgPartNumber <> '' AND PartType = 'Body'"
        ' "[name$]" addresses the worksheet as a table. Rows with an empty part number are
        ' skipped, and each query keeps one PartType.
        Dim bodiesTable As DataTable = dbObsolete.ExecuteDataTable(sql, "Parts", strError)
        If bodiesTable Is Nothing Then GoTo Done
        Dim bodiesLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(bodiesTable)

        sql = "SELECT MfgPartNumber FROM [" & strWs & "$] WHERE MfgPartNumber <> '' AND PartType = 'Actuator'"
        Dim actuatorsTable As DataTable = dbObsolete.ExecuteDataTable(sql, "Parts", strError)
        If actuatorsTable Is Nothing Then GoTo Done
        Dim actuatorsLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(actuatorsTable)

        sql = "SELECT MfgPartNumber FROM [" & strWs & "$] WHERE MfgPartNumber <> '' AND PartType = 'Assembly'"
        Dim assembliesTable As DataTable = dbObsolete.ExecuteDataTable(sql, "Parts", strError)
        If assembliesTable Is Nothing Then GoTo Done
        Dim assembliesLookupTable As Aldenor.Data.SwLookupTable = New Data.SwLookupTable(assembliesTable)
        ' The three obsolete counts are shown before the assemblies are scanned.
        MessageBox.Show("Obsolete Bodies: " & bodiesTable.Rows.Count.ToString & vbCrLf & "Obsolete Actuators: " & actuatorsTable.Rows.Count.ToString & vbCrLf & "Obsolete Assemblies: " & assembliesTable.Rows.Count.ToString)

        'Open a connection to the Parts_ValveAssemblies table and pull all the Assemblies from it
        Dim db As Aldenor.Data.SwDbConnection = New Aldenor.Data.SwDbConnection(fnbPartsDatabase.FileName)
        ' LookupKey is selected here, but the obsolete lookups below match on MfgPartNumber alone,
        ' so a part number counts as obsolete for every manufacturer.
        sql = "SELECT *, MfgID & ':' & MfgPartNumber AS LookupKey FROM Parts_ValveAssemblies ORDER BY MfgPartNumber"
        Dim dt As DataTable = db.ExecuteDataTable(sql, "Assemblies", strError)
        If dt Is Nothing Then GoTo Done

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder
        sb.Append("Assembly, Assembly Obsolete, Body, Body Obsolete, Actuator, Actuator Obsolete" & vbCrLf)

        pbStatus.Value = 0
        pbStatus.Maximum = dt.Rows.Count

        For Each drValve As DataRow In dt.Rows
            pbStatus.Value += 1
            System.Windows.Forms.Application.DoEvents()

            Dim AssemblyPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drValve, "MfgPartNumber")
            Dim BodyPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drValve, "ValvePartBody")
            Dim ActuatorPartNumber As String = Aldenor.Data.SwDataRow.GetStringValue(drValve, "ValvePartActuator")
            Dim blnAtLeastOneObsolete As Boolean = False

            Dim blnAssemblyObsolete As Boolean

            If AssemblyPartNumber = "VF-7213-505-4-10" AndAlso System.Diagnostics.Debugger.IsAttached Then Stop

            ' A failed lookup sets strError and ends the scan at Done. A Nothing result with no
            ' error just means the part is not obsolete.
            Dim drObsolete As DataRow = assembliesLookupTable.FindRow("MfgPartNumber", AssemblyPartNumber, strError)
            If strError <> String.Empty Then GoTo Done
            blnAssemblyObsolete = (drObsolete IsNot Nothing)
            ' The flag becomes true once any of the three parts is found in its obsolete list.
            blnAtLeastOneObsolete = blnAtLeastOneObsolete Or (drObsolete IsNot Nothing)

            Dim blnBodyObsolete As Boolean
            drObsolete = bodiesLookupTable.FindRow("MfgPartNumber", BodyPartNumber, strError)
            If strError <> String.Empty Then GoTo Done
            blnBodyObsolete = (drObsolete IsNot Nothing)
            blnAtLeastOneObsolete = blnAtLeastOneObsolete Or (drObsolete IsNot Nothing)

            Dim blnActuatorObsolete As Boolean
            drObsolete = actuatorsLookupTable.FindRow("MfgPartNumber", ActuatorPartNumber, strError)
            If strError <> String.Empty Then GoTo Done
            blnActuatorObsolete = (drObsolete IsNot Nothing)
            blnAtLeastOneObsolete = blnAtLeastOneObsolete Or (drObsolete IsNot Nothing)

            ' Only assemblies with an obsolete part are written. An assembly whose body alone is
            ' obsolete appears as 0, 1, 0 in the three obsolete columns.
            If blnAtLeastOneObsolete Then
                sb.Append(AssemblyPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(blnAssemblyObsolete) & "," & BodyPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(blnBodyObsolete) & "," & ActuatorPartNumber & "," & Aldenor.Types.SwBoolean.ToInteger(blnActuatorObsolete) & vbCrLf)
            End If

        Next

        strFn = "C:\Temp\Valve Pre-Obsolete Report.csv"
        Aldenor.IO.SwFile.FileWriteAll(strFn, sb.ToString)
        MessageBox.Show("Wrote report to " & strFn)

Done:
        ' Every path ends here, so any Excel process left behind by the workbook steps is killed
        ' even when the scan stops early.
        Aldenor.Office.SwExcel.Application.KillAllDeadInstances()

        If strError <> "" Then
            MessageBox.Show(Aldenor.Types.SwString.StrSqlErrorMsg("Error: ", strError, sql), "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
