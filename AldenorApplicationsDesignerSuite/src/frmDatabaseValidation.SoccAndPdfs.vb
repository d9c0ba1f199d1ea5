' Turns actuator part rows into short SOCC signal and power strings and letter codes, and handles
' two button commands on the validation form. The PDF command gathers every PDF file name
' referenced by parts, merges them case-insensitively into a hashtable, sorts them, looks each one
' up on disk and writes a CSV report and a found-file manifest. The row-generation command reads
' valve body, actuator and assembly sheets plus list prices from spreadsheets. It builds one
' parameter collection per part and writes them all as a quoted CSV. The progress bar and
' Application.DoEvents keep the form responsive while these loops run.
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

#Region "SOCC helper routines"

    ''' <summary>
    ''' Maps the ActuatorSignal/ActuatorSignalSubType pair to a label by offsetting the subtype. For
    ''' example, signal 1 with subtype 2 gives 2-1=1, so "2 POS". Signal 2 with subtype 5 gives
    ''' 5-3=2, so "135o". Signal 2 with subtype 1 gives -2, which falls to "MOD". Signal 0 or any
    ''' unlisted signal, and signal 1 with a subtype other than 1 or 2, return an empty string.
    ''' </summary>
    Private Function ActuatorSignalString(ByVal drActuator As DataRow) As String
        Dim intActuatorSignal As Integer = SwDataRow.GetIntegerValue(drActuator, "ActuatorSignal")
        Dim intActuatorSignalSubType As Integer = SwDataRow.GetIntegerValue(drActuator, "ActuatorSignalSubType")
        Dim strSignal As String = String.Empty

        Select Case intActuatorSignal
            Case 0
                Exit Select
            Case 1
                Select Case intActuatorSignalSubType - 1
                    Case 0 : strSignal = "FLT"
                    Case 1 : strSignal = "2 POS"
                End Select
            Case 2
                Select Case intActuatorSignalSubType - 3
                    Case 0 : strSignal = ""
                    Case 1 : strSignal = "ELEC"
                    Case 2 : strSignal = "135o"
                    Case Else : strSignal = "MOD"
                End Select
        End Select
        Return strSignal
    End Function

    ''' <summary>
    ''' Needs an exact match on the display text, including the "; " separator used for dual
    ''' ratings. "Pneumatic" deliberately yields an empty string, while an unlisted text yields
    ''' Nothing after warning the user with the part number.
    ''' </summary>
    Private Function ActuatorPowerSourceString(ByVal drActuator As DataRow) As String
        Dim strActuatorPowerSource As String = SwDataRow.GetStringValue(drActuator, "ActuatorPowerSourceDisplay")

        Dim strPowerSource As String = String.Empty

        Select Case strActuatorPowerSource
            Case "Pneumatic" : strPowerSource = ""
            Case "240 VAC" : strPowerSource = "240 VAC"
            Case "24 VAC; 24 VDC" : strPowerSource = "24 VAC/VDC"
            Case "24 VAC" : strPowerSource = "24 VAC"
            Case "230 VAC; 240 VAC" : strPowerSource = "230/240 VAC"
            Case "230 VAC" : strPowerSource = "230 VAC"
            Case "220 VAC; 230 VAC" : strPowerSource = "220/230 VAC"
            Case "208 VAC" : strPowerSource = "208 VAC" ' This is how it has bean done in the past: FA068414
            Case "120 VAC" : strPowerSource = "120 VAC"
            Case "110 VAC; 120 VAC" : strPowerSource = "110/120 VAC"
            Case "277 VAC" : strPowerSource = "277 VAC"
            Case Else
                MessageBox.Show("Unknown mapping for Actuator Power Source '" & strActuatorPowerSource & "': " & SwDataRow.GetStringValue(drActuator, "MfgPartNumber"))
                Return Nothing
        End Select
        Return strPowerSource
    End Function

    ''' <summary>
    ''' Checks the power-source flags in a fixed order and keeps the first match. A row flagged both
    ''' 24Vac and 240Vac gets "D", because 24Vac is tested first. When no flag is set, the previous
    ''' bitmap letter is returned unchanged.
    ''' </summary>
    Private Function SoccActuatorPowerSupplyCode(ByVal drActuator As DataRow, ByVal strOldSoccBitmapLetterCode As String) As String
        Dim strCode As String = strOldSoccBitmapLetterCode

        If SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSourcePneumatic") Then
            strCode = "B"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource12Vac") Then
            strCode = "C"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource12Vdc") Then
            strCode = "C"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource24Vac") Then
            strCode = "D"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource24Vdc") Then
            strCode = "D"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource110Vac") Then
            strCode = "E"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource208Vac") Then
            strCode = "F"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource220Vac") Then
            strCode = "F"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource230Vac") Then
            strCode = "F"
        ElseIf SwDataRow.GetBooleanValue(drActuator, "ActuatorPowerSource240Vac") Then
            strCode = "F"
        End If

        Return strCode
    End Function

    ' This needs the old SOCC bitmap letter code because signal is not always calculated from the database, 
    ' but is sometimes overridden by parts experts.  This enables us to determine if the signal was overridden
    ' by the part expert, or if it becomes overridden on the next export.
    Private Function SoccActuatorSignalCode(ByVal drActuator As DataRow, ByVal strOldSoccBitmapLetterCode As String) As String
        ' Subtype tests come before the signal tests, so the subtype wins when both match. For
        ' example, signal 3 with subtype 4 returns "C", not "G". "G" and "I" are reached only when
        ' the subtype is not 1, 3 or 4.
        Dim intActuatorSignal, intActuatorSignalSubType As Integer

        Dim strCode As String = strOldSoccBitmapLetterCode

        intActuatorSignal = SwDataRow.GetIntegerValue(drActuator, "ActuatorSignal")
        intActuatorSignalSubType = SwDataRow.GetIntegerValue(drActuator, "ActuatorSignalSubType")

        If intActuatorSignalSubType = 3 Then
            strCode = "B"                    ' 135 PPX
        ElseIf intActuatorSignalSubType = 4 Then
            strCode = "C"                    ' 135 deg
        ElseIf intActuatorSignalSubType = 1 Then
            strCode = "D"                    ' 3-15 psi
        ElseIf intActuatorSignal = 3 Then
            strCode = "G"                    ' 4-20 mA
        ElseIf intActuatorSignal = 1 Then
            strCode = "I"                    ' 3-13 psi
        ElseIf intActuatorSignalSubType = 5 Then
            strCode = "J"                    ' 2 Position
        End If

        Return strCode
    End Function

    ''' <summary>
    ''' Walks both strings one character at a time up to the longer length, using 1-based Mid. Mid
    ''' returns an empty string past the end of either string. When the compare string is longer,
    ''' nothing is appended for those positions, so the result always has the length of the display
    ''' string. Example: "ABCD" against "ABXD" gives "xxCx"; "AB" against "ABC" gives "xx".
    ''' </summary>
    Private Function CompareSoccBitmaps(ByVal strSoccBitmapToDisplay As String, ByVal strSoccBitmapToCompare As String) As String
        Dim sbResult As New System.Text.StringBuilder
        Dim I As Integer
        For I = 1 To Math.Max(strSoccBitmapToDisplay.Length, strSoccBitmapToCompare.Length)
            Dim str1 As String = Mid(strSoccBitmapToDisplay, I, 1)
            Dim str2 As String = Mid(strSoccBitmapToCompare, I, 1)
            If str1 <> str2 Then
                sbResult.Append(str1)
            Else
                sbResult.Append("x")    ' The characters are the same, so mark them with 'x' so the differences stand out
            End If
        Next
        Return sbResult.ToString
    End Function
#End Region

#Region "Validate PDFs"
    ''' <summary>
    ''' Builds a list of unique referenced PDFs from the parts database, resolves each one to a path
    ''' and writes the report and manifest CSVs. Every early exit jumps to CloseConnection, so the
    ''' connection is closed on every path. strSql is handed to the open and query calls and checked
    ''' at the end, where a non-empty value is shown as an error.
    ''' </summary>
    Private Sub btnValidatePartPdfs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidatePartPdfs.Click
        Dim strSql As String = String.Empty
        Dim strSqlRoot As String = String.Empty
        Dim dt As DataTable
        Dim oPdfView As Aldenor.IO.PdfView = Nothing
        Dim strDatabaseName As String

        ' Keys are upper-cased PDF file names; values are ValidatePdfHashTableEntry objects
        ' accumulated across every table queried below.
        Dim htPdfFiles As New Hashtable(500)
        Dim oValidatePdfHashTableEntry As ValidatePdfHashTableEntry
        Dim oValidatePdfHashTableEntries() As ValidatePdfHashTableEntry
        Dim oValidatePdfHashTableKeys() As String

        Dim dbc As New SwDbConnection(fnbPartsDatabase.FileName)
        Dim cmd As SwDbCommand = dbc.Open(strSql)

        If cmd Is Nothing Then GoTo CloseConnection

        strDatabaseName = String.Empty
        ' Index 0 of the combo box means no database filter, so only a later selection adds a
        ' DatabaseName condition.
        If cbxPdfValidateDatabaseName.SelectedIndex > 0 Then strDatabaseName = CStr(cbxPdfValidateDatabaseName.SelectedItem)

        ' In the valve-parts mode, actuators, valve bodies and valve assemblies are queried in
        ' turn into the same hashtable. A file shared between those tables is therefore counted
        ' once per reference but listed once. The other mode takes every row of Parts.
        If optValidatePdfsValveParts.Checked Then
            strSqlRoot = "SELECT Parts.MfgPartNumber, PdfSubmittal, PdfInstall, PdfOther FROM Parts_Actuators LEFT JOIN Parts ON Parts_Actuators.MfgPartNumber = Parts.MfgPartNumber "

            If strDatabaseName <> String.Empty Then strSqlRoot = strSqlRoot & " WHERE Parts_Actuators.DatabaseName = " & SwString.StrSql(strDatabaseName)

            strSqlRoot = strSqlRoot & " ORDER BY Parts_Actuators.MfgPartNumber"
            dt = cmd.ExecuteDataTable(strSqlRoot, "Parts", strSql)
            If dt Is Nothing Then GoTo CloseConnection
            AddUniquePdfFiles(htPdfFiles, dt)

            strSqlRoot = "SELECT Parts.MfgPartNumber, PdfSubmittal, PdfInstall, PdfOther FROM Parts_ValveBodies LEFT JOIN Parts ON Parts_ValveBodies.MfgPartNumber = Parts.MfgPartNumber "

            If strDatabaseName <> String.Empty Then strSqlRoot = strSqlRoot & " WHERE Parts_ValveBodies.DatabaseName = " & SwString.StrSql(strDatabaseName)

            strSqlRoot = strSqlRoot & "ORDER BY Parts_ValveBodies.MfgPartNumber"
            dt = cmd.ExecuteDataTable(strSqlRoot, "Parts", strSql)
            If dt Is Nothing Then GoTo CloseConnection
            AddUniquePdfFiles(htPdfFiles, dt)

            strSqlRoot = "SELECT Parts.MfgPartNumber, PdfSubmittal, PdfInstall, PdfOther FROM Parts_ValveAssemblies LEFT JOIN Parts ON Parts_ValveAssemblies.MfgPartNumber = Parts.MfgPartNumber "

            If strDatabaseName <> String.Empty Then strSqlRoot = strSqlRoot & " WHERE Parts_ValveAssemblies.DatabaseName = " & SwString.StrSql(strDatabaseName)

            strSqlRoot = strSqlRoot & "ORDER BY Parts_ValveAssemblies.MfgPartNumber"
            dt = cmd.ExecuteDataTable(strSqlRoot, "Parts", strSql)
            If dt Is Nothing Then GoTo CloseConnection
            AddUniquePdfFiles(htPdfFiles, dt)
        Else
            strSqlRoot = "SELECT Parts.MfgPartNumber, PdfSubmittal, PdfInstall, PdfOther FROM Parts "

            If strDatabaseName <> String.Empty Then strSqlRoot = strSqlRoot & " WHERE DatabaseName = " & SwString.StrSql(strDatabaseName)

            strSqlRoot = strSqlRoot & "ORDER BY Parts.MfgPartNumber"
            dt = cmd.ExecuteDataTable(strSqlRoot, "Parts", strSql)
            If dt Is Nothing Then GoTo CloseConnection
            AddUniquePdfFiles(htPdfFiles, dt)
        End If

        ' The single-path option searches only the chosen folder; the all-paths option builds the
        ' search from gDsGlobals.
        If optValidatePDFsSinglePath.Checked Then
            oPdfView = New PdfView(New String() {fnbPdfPath.FolderName})
        ElseIf optValidatePDFsAllPaths.Checked Then
            oPdfView = New PdfView(gDsGlobals)
        End If

        Dim strReport As New System.Text.StringBuilder
        Dim strManifest As New System.Text.StringBuilder
        Dim strManifestFoundFiles As New System.Collections.Hashtable(500)
        Dim foundUniqueFileName As String

        '' Create CSV Header 
        strReport.Append("PDF File,Count,IsSubmittal,IsInstall,IsOther,WasNotFound,Full Path Found" & vbNewLine)


        ' Sort the hashtable by the keys
        ReDim oValidatePdfHashTableKeys(htPdfFiles.Values.Count)
        ' ReDim with the count as upper bound creates count+1 slots. The extra slot stays Nothing,
        ' which is why the loop below skips Nothing entries.
        ReDim oValidatePdfHashTableEntries(htPdfFiles.Values.Count)

        htPdfFiles.Keys.CopyTo(oValidatePdfHashTableKeys, 0)
        htPdfFiles.Values.CopyTo(oValidatePdfHashTableEntries, 0)

        ' Sorts the keys and moves the entry array in step with them, so the report rows come out
        ' in file-name order.
        Array.Sort(oValidatePdfHashTableKeys, oValidatePdfHashTableEntries)

        ' Iterate thru the sorted array, find the PDF, write the CSV to the report
        pbStatus.Value = 0
        ' The maximum includes the extra empty slot, so the bar reaches its end exactly when the
        ' loop finishes.
        pbStatus.Maximum = oValidatePdfHashTableEntries.Length
        Application.DoEvents()

        For Each oValidatePdfHashTableEntry In oValidatePdfHashTableEntries
            pbStatus.Value += 1
            Application.DoEvents()

            If oValidatePdfHashTableEntry Is Nothing Then
            Else
                ' Stores the located full path on the entry. An empty path marks the file as not
                ' found, which feeds the WasNotFound column below.
                oValidatePdfHashTableEntry.PdfFoundFullPath = oPdfView.FindPdfFile(oValidatePdfHashTableEntry.PdfFileName)

                strReport.Append( _
                  oValidatePdfHashTableEntry.PdfFileName & "," & _
                  oValidatePdfHashTableEntry.OccurrenceCount & "," & _
                  SwInteger.IIf(oValidatePdfHashTableEntry.IsInCategory(1), 1, 0) & "," & _
                  SwInteger.IIf(oValidatePdfHashTableEntry.IsInCategory(2), 1, 0) & "," & _
                  SwInteger.IIf(oValidatePdfHashTableEntry.IsInCategory(3), 1, 0) & "," & _
                  SwInteger.IIf(oValidatePdfHashTableEntry.PdfFoundFullPath = String.Empty, 1, 0) & "," & _
                  oValidatePdfHashTableEntry.PdfFoundFullPath & _
                  vbNewLine)

                ' The manifest is keyed on the upper-cased file-name part of the found path. Each
                ' found file name appears once with its last-write date, even if several
                ' referenced names resolve to the same file name.
                If oValidatePdfHashTableEntry.PdfFoundFullPath <> String.Empty Then
                    foundUniqueFileName = SwFile.FileSpecFileName(oValidatePdfHashTableEntry.PdfFoundFullPath).ToUpper
                    If Not strManifestFoundFiles.Contains(foundUniqueFileName) Then
                        strManifest.Append(foundUniqueFileName & "," & SwFile.FileGetLastWriteTime(oValidatePdfHashTableEntry.PdfFoundFullPath).ToShortDateString & vbNewLine)
                        strManifestFoundFiles.Add(foundUniqueFileName, oValidatePdfHashTableEntry)
                    End If
                End If

                If chkPdfValidationCopyFiles.Checked Then
                    ' The copy goes into the destination folder under the found file's own name,
                    ' overwriting any existing copy.
                    Dim strPdfDestFileName As String = SwFile.FileSpecWithTrailingSlash(fnbPdfDestPath.FolderName) & SwFile.FileSpecFileName(oValidatePdfHashTableEntry.PdfFoundFullPath)

                    SwFile.FileCopy(oValidatePdfHashTableEntry.PdfFoundFullPath, strPdfDestFileName, True)
                End If
            End If
        Next

        ' Both CSVs go to fixed paths and are overwritten on every run.
        Dim strFileCsv As String = "C:\Temp\PDF Validation.csv"
        SwFile.FileWriteAll(strFileCsv, strReport.ToString)
        MessageBox.Show("Wrote Report to " & strFileCsv)

        Dim strFileManifest As String = "C:\Temp\PDF Manifest.csv"
        SwFile.FileWriteAll(strFileManifest, strManifest.ToString)
        MessageBox.Show("Wrote Manifest to " & strFileManifest)

CloseConnection:
        dbc.Close()

        ' Uses both the failing SQL text and the query being built to form the error message.
        If strSql <> "" Then MessageBox.Show(SwString.StrSqlErrorMsg("Error: ", strSql, strSqlRoot), "", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' Resets the progress bar for each table passed in, then registers the three PDF columns of
    ''' every row under categories 1, 2 and 3. These match the IsSubmittal, IsInstall and IsOther
    ''' report columns.
    ''' </summary>
    Private Sub AddUniquePdfFiles(ByVal ht As Hashtable, ByVal dt As DataTable)
        pbStatus.Value = 0
        pbStatus.Maximum = dt.Rows.Count

        For Each dr As DataRow In dt.Rows
            pbStatus.Value += 1
            Application.DoEvents()

            AddUniquePdfFile(ht, SwDataRow.GetStringValue(dr, "PdfSubmittal"), 1)
            AddUniquePdfFile(ht, SwDataRow.GetStringValue(dr, "PdfInstall"), 2)
            AddUniquePdfFile(ht, SwDataRow.GetStringValue(dr, "PdfOther"), 3)
        Next
    End Sub

    ''' <summary>
    ''' Each non-empty name either creates an entry or updates the existing one. Every call adds one
    ''' to the occurrence count, while category flags only accumulate. For example, a file used as
    ''' submittal by two parts and as install by one ends with OccurrenceCount 3 and categories 1
    ''' and 2 set.
    ''' </summary>
    Private Sub AddUniquePdfFile(ByVal ht As Hashtable, ByVal strPdfFileName As String, ByVal intCategory As Integer)
        If strPdfFileName = String.Empty Then
            ' We aren't interested in tracking blank file names
            Exit Sub
        End If

        ' Because DOS file names are not case sensitive, use a single case for all file names
        strPdfFileName = strPdfFileName.ToUpper

        ' Upper-casing before the lookup makes "a.pdf" and "A.PDF" share one entry.
        Dim oValidatePdfHashTableEntry As ValidatePdfHashTableEntry
        If ht.Contains(strPdfFileName) Then
            oValidatePdfHashTableEntry = CType(ht(strPdfFileName), ValidatePdfHashTableEntry)
        Else
            oValidatePdfHashTableEntry = New ValidatePdfHashTableEntry
            oValidatePdfHashTableEntry.PdfFileName = strPdfFileName
            ht.Add(strPdfFileName, oValidatePdfHashTableEntry)
        End If

        ' Category flags only accumulate, so an entry keeps every category any row ever used it
        ' in.
        oValidatePdfHashTableEntry.IsInCategory(intCategory) = True
        oValidatePdfHashTableEntry.OccurrenceCount += 1
    End Sub

#End Region

#Region "Import SOCC spreadsheet and generate L_ITM rows to upload by TAC to Ixvoto SQL Server Data Manager"

    ''' <summary>
    ''' Reads list prices from the L_ITM sheet, then bodies, actuators and assemblies from their
    ''' sheets. Each part becomes one parameter collection via GenerateSoccLItm, and all of them are
    ''' written as one CSV. Any missing sheet or failed query jumps to ShowResult, which shows the
    ''' message left in strReturn.
    ''' </summary>
    Private Sub btnGenerateSoccLItmRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateSoccLItmRows.Click
        Dim strReturn As String = String.Empty
        Dim strSql As String = String.Empty
        Dim boolNeedComma As Boolean

        System.Windows.Forms.MessageBox.Show("You need to update this to handle P_REFCOD1, P_TYPE, P_CUSCODE and P_ITEM_NR (which are given by TAC).  THe values generated here are bogus")
        If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()

        Dim strFileSpecWithTrailingSlash As String = SwFile.FileSpecWithTrailingSlash(fnbInvensysDbManager.FolderName)
        Dim oValveBodyRows As DataTable
        Dim oValvePartRows As DataTable
        Dim oLItmRows As System.Data.DataTable
        Dim dblListPrice As Double

        Dim lstGenerateSoccLItmParameters As New List(Of SwParameterCollection)
        Dim oParameters As GenerateSoccLItmParameters

        '' Import the L_ITM table
        Dim dbcIxvotoParts As New SwDbConnection(strFileSpecWithTrailingSlash & "Ixvoto-Parts.xls")
        ' The [Name$] syntax selects a worksheet. Only rows with a non-empty Import cell are
        ' loaded as price sources.
        strSql = "SELECT * FROM [L_ITM$] WHERE Import <> ''"
        oLItmRows = dbcIxvotoParts.ExecuteDataTable(strSql, "Parts", strReturn)
        If oLItmRows Is Nothing Then GoTo ShowResult
        Dim oSwDataTableAccessorLItm As New SwLookupTable(oLItmRows)
        oSwDataTableAccessorLItm.IgnoreErrors = True

        '' Import the valve bodies
        Dim dbcIxvotoValveBodies As New SwDbConnection(strFileSpecWithTrailingSlash & "Ixvoto-ValveBodies.xls")
        ' Only rows whose Socc cell is non-empty are exported, here and in the actuator and
        ' assembly queries.
        strSql = "SELECT * FROM [Valve Bodies$] WHERE Socc <> ''"
        oValveBodyRows = dbcIxvotoValveBodies.ExecuteDataTable(strSql, "Bodies", strReturn)
        If oValveBodyRows Is Nothing Then GoTo ShowResult
        For Each drValveBody As DataRow In oValveBodyRows.Rows
            Dim strMfgPartNumber As String = SwDataRow.GetStringValue(drValveBody, "MfgPartNumber")
            ' List price comes from the L_ITM row whose P_PART_NR equals this part's
            ' MfgPartNumber.
            Dim drLItm As DataRow = oSwDataTableAccessorLItm.FindRow("P_PART_NR", strMfgPartNumber, strReturn)

            dblListPrice = SwDataRow.GetDoubleValue(drLItm, "P_LIST")

            oParameters = New GenerateSoccLItmParameters(Now, "SWT", "SWT-0701", strMfgPartNumber, SwDataRow.GetStringValue(drValveBody, "Description"), SwDataRow.GetStringValue(drValveBody, "DescriptionShort"), SwDataRow.GetStringValue(drValveBody, "SoccBitmap"), dblListPrice, SwDataRow.GetStringValue(drValveBody, "PdfSubmittal"), False)
            oParameters.SetSoccValveSize(SwDataRow.GetIntegerValue(drValveBody, "ValveBodySize"))
            oParameters.strP_VLVCV = SwDataRow.GetDoubleValue(drValveBody, "ValveCvRating").ToString
            oParameters.strP_VLVbodPN = SwDataRow.GetStringValue(drValveBody, "MfgPartNumber")

            lstGenerateSoccLItmParameters.Add(GenerateSoccLItm(GenerateSoccLItmPartType.ValveBody, oParameters))
        Next

        '' Import the actuators
        dbcIxvotoValveBodies = New SwDbConnection(strFileSpecWithTrailingSlash & "Ixvoto-Actuators.xls")
        strSql = "SELECT * FROM [Actuators$] WHERE Socc <> ''"
        oValveBodyRows = dbcIxvotoValveBodies.ExecuteDataTable(strSql, "Bodies", strReturn)
        If oValveBodyRows Is Nothing Then GoTo ShowResult
        For Each drValveBody As DataRow In oValveBodyRows.Rows
            Dim strMfgPartNumber As String = SwDataRow.GetStringValue(drValveBody, "MfgPartNumber")
            Dim drLItm As DataRow = oSwDataTableAccessorLItm.FindRow("P_PART_NR", strMfgPartNumber, strReturn)
            dblListPrice = SwDataRow.GetDoubleValue(drLItm, "P_LIST")

            oParameters = New GenerateSoccLItmParameters(Now, "SWT", "SWT-0701", strMfgPartNumber, SwDataRow.GetStringValue(drValveBody, "Description"), SwDataRow.GetStringValue(drValveBody, "DescriptionShort"), SwDataRow.GetStringValue(drValveBody, "SoccBitmap"), dblListPrice, SwDataRow.GetStringValue(drValveBody, "PdfSubmittal"), False)
            oParameters.boolIsDamperActuator = SwDataRow.GetBooleanValue(drValveBody, "ActuatorDeviceDamper")
            oParameters.strP_VLVactPN = SwDataRow.GetStringValue(drValveBody, "MfgPartNumber")
            oParameters.strP_TERMAMT = SwDataRow.GetStringValue(drValveBody, "SoccTermAmount")

            ' Copies the terminal columns T1 through T20 into slots 1 to 20 of strP_TERM.
            For I As Integer = 1 To 20
                oParameters.strP_TERM(I) = SwDataRow.GetStringValue(drValveBody, "T" & I.ToString)
            Next

            lstGenerateSoccLItmParameters.Add(GenerateSoccLItm(GenerateSoccLItmPartType.VlvActuator, oParameters))
        Next

        '' Import the assemblies


        dbcIxvotoValveBodies = New SwDbConnection(strFileSpecWithTrailingSlash & "Ixvoto-ValveAssemblies.xls")
        strSql = "SELECT * FROM [Valve Assemblies$] WHERE Socc <> ''"
        oValvePartRows = dbcIxvotoValveBodies.ExecuteDataTable(strSql, "Assemblies", strReturn)
        If oValvePartRows Is Nothing Then GoTo ShowResult

        ' Body size and Cv for assemblies come from Parts_ValveBodies in the parts database,
        ' looked up by the assembly's ValvePartBody number, not from the spreadsheet.
        dbcIxvotoValveBodies = New SwDbConnection(Me.fnbPartsDatabase.FileName)
        strSql = "SELECT * FROM [Parts_ValveBodies]"
        oValveBodyRows = dbcIxvotoValveBodies.ExecuteDataTable(strSql, "Bodies", strReturn)
        If oValveBodyRows Is Nothing Then GoTo ShowResult
        Dim oSwDataTableAccessorValveBodies As New SwLookupTable(oValveBodyRows)

        For Each drValvePart As DataRow In oValvePartRows.Rows
            Dim strMfgPartNumber As String = SwDataRow.GetStringValue(drValvePart, "MfgPartNumber")
            Dim drLItm As DataRow = oSwDataTableAccessorLItm.FindRow("P_PART_NR", strMfgPartNumber, strReturn)
            dblListPrice = SwDataRow.GetDoubleValue(drLItm, "P_LIST")

            oParameters = New GenerateSoccLItmParameters(Now, "SWT", "SWT-0701", strMfgPartNumber, SwDataRow.GetStringValue(drValvePart, "Description"), SwDataRow.GetStringValue(drValvePart, "DescriptionShort"), SwDataRow.GetStringValue(drValvePart, "SoccBitmap"), dblListPrice, SwDataRow.GetStringValue(drValvePart, "PdfSubmittal"), False)
            Dim strValvePartBody As String = SwDataRow.GetStringValue(drValvePart, "ValvePartBody")
            Dim strValvePartActuator As String = SwDataRow.GetStringValue(drValvePart, "ValvePartActuator")
            Dim strValvePartLinkage As String = SwDataRow.GetStringValue(drValvePart, "ValvePartLinkage")
            Dim strValvePartPositioner As String = SwDataRow.GetStringValue(drValvePart, "ValvePartPositioner")
            Dim strValvePartAccessory As String = SwDataRow.GetStringValue(drValvePart, "ValvePartAccessory")
            Dim drBodyPart As DataRow = oSwDataTableAccessorValveBodies.FindRow("MfgPartNumber", strValvePartBody, strReturn)
            ' The flow rate problem was solved by adding about 150 new body parts.
            ' So there should no longer be a need to find part numbers here
            If drBodyPart Is Nothing AndAlso System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
            oParameters.SetSoccValveSize(SwDataRow.GetIntegerValue(drBodyPart, "ValveBodySize"))
            oParameters.strP_VLVCV = SwDataRow.GetDoubleValue(drBodyPart, "ValveCvRating").ToString
            oParameters.strP_VLVbodPN = strValvePartBody
            oParameters.strP_VLVactPN = strValvePartActuator
            oParameters.strP_VLVlnkPN = strValvePartLinkage
            oParameters.strP_VLVposPN = strValvePartPositioner
            oParameters.strP_VLVacsPN = strValvePartAccessory
            ' Close-off ratings for stem up and stem down at 15 and 20 psi are copied as numbers
            ' straight from the assembly row.
            oParameters.dblP_VLVSUpsi15 = SwDataRow.GetDoubleValue(drValvePart, "ValveCloseOffStemUp15psi")
            oParameters.dblP_VLVSUpsi20 = SwDataRow.GetDoubleValue(drValvePart, "ValveCloseOffStemUp20psi")
            oParameters.dblP_VLVSDpsi15 = SwDataRow.GetDoubleValue(drValvePart, "ValveCloseOffStemDown15psi")
            oParameters.dblP_VLVSDpsi20 = SwDataRow.GetDoubleValue(drValvePart, "ValveCloseOffStemDown20psi")

            lstGenerateSoccLItmParameters.Add(GenerateSoccLItm(GenerateSoccLItmPartType.VlvAssy, oParameters))
        Next

        ' Reached when all three sheets loaded but held no rows with a SOCC value.
        If lstGenerateSoccLItmParameters.Count = 0 Then
            strReturn = "There are no parts to export"
        Else
            Dim oStr As New System.Text.StringBuilder

            ' Build the headers
            For Each oParam As SwParameter In lstGenerateSoccLItmParameters(0)
                If boolNeedComma Then oStr.Append(",")
                oStr.Append(oParam.ParameterName)
                boolNeedComma = True
            Next
            oStr.Append(vbNewLine)

            ' Build the rows
            For Each oSwParameterCollection As SwParameterCollection In lstGenerateSoccLItmParameters
                boolNeedComma = False
                For Each oParam As SwParameter In oSwParameterCollection
                    If boolNeedComma Then oStr.Append(",")
                    ' Every value is quoted and embedded quotes are doubled. For example, 1/2"
                    ' VALVE is written as "1/2"" VALVE".
                    oStr.Append(Chr(34) & oParam.ParameterValue.Replace(Chr(34), Chr(34) & Chr(34)) & Chr(34))
                    boolNeedComma = True
                Next
                oStr.Append(vbNewLine)
            Next

            Dim strFile As String = "C:\Temp\SOCC Rows to Import.csv"
            SwFile.FileWriteAll(strFile, oStr.ToString)
            System.Windows.Forms.MessageBox.Show("Import rows written to " & strFile)
        End If

' Reached both after success and from every early exit. Any text left in strReturn by a failed
' query or lookup is shown here.
ShowResult:
        If strReturn <> String.Empty Then MessageBox.Show(strReturn)
    End Sub


#End Region

End Class
