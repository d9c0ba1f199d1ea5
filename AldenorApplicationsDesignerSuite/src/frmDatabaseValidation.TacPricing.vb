' Loads part lists into SQL Server staging tables, runs comparison reports over them, and builds
' the parameter sets that describe valve parts. The pricing-tool import reads every worksheet
' except Summary into an in-memory DataTable, and the Designer Suite import reads the Parts table
' of the chosen database file. Both empty their destination table first and then hand the rows to
' PerformBulkImport, which maps columns by name. The report button runs three queries in a fixed
' order and stops at the first error. Each handler collects failures in a single strError string
' and shows it once, at a shared label at the end.
Option Strict On
Option Explicit On

Imports System.Data
Imports Aldenor.Data
Imports Aldenor.Constants
Imports Aldenor.Office
Imports Aldenor.IO
Imports Aldenor.Math
Imports Aldenor.Types
Imports Aldenor.Windows.Forms
Imports Aldenor.Diagnostics
Imports Aldenor.Clipboard
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Aldenor.Applications

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

#Region " Form Global Variables "
#End Region

#Region " Bulk Import "
    ''' <summary>
    ''' Copies every row of dtSource into the named SQL Server table and returns an empty string on
    ''' success or a message naming the table on failure, so callers only need to test for
    ''' String.Empty.
    ''' </summary>
    Public Function PerformBulkImport(ByVal dtSource As DataTable, ByVal strDestinationTableName As String, ByVal strConnectionString As String) As String
        Dim strError As String
        Dim oBulkCopy As SqlBulkCopy = Nothing
        Try
        ' The bulk copy is given only the connection string and manages its own connection, so the
        ' caller's SwDbConnection object is not used for the copy.
        oBulkCopy = New SqlBulkCopy(strConnectionString)

        ' Each source column maps to a destination column of the same name, so the DataTable's
        ' column names decide the target columns and their order does not matter.
        For Each oColumn As DataColumn In dtSource.Columns
            oBulkCopy.ColumnMappings.Add(oColumn.ColumnName, oColumn.ColumnName)
            Debug.WriteLine(oColumn.ColumnName)
        Next

        oBulkCopy.DestinationTableName = strDestinationTableName
        ' Cleared just before the copy so that a copy that finishes without an exception returns
        ' an empty string.
        strError = String.Empty
        ' A connection string the client refuses and failures during the copy itself become the
        ' returned message; a destination column that does not exist is reported this way too.
            oBulkCopy.WriteToServer(dtSource)
        Catch ex As Exception
            ' Example: a failure copying into PartsDs returns "Cannot import table 'PartsDs': "
            ' followed by the exception text.
            strError = "Cannot import table '" & strDestinationTableName & "': " & ex.Message
        Finally
            ' Runs on success and failure alike; the Nothing test covers an exception thrown by
            ' the constructor before oBulkCopy was assigned.
            If oBulkCopy IsNot Nothing Then oBulkCopy.Close()
        End Try

        Return strError
    End Function
#End Region

#Region " Tac Pricing Parts "
    ''' <summary>
    ''' Replaces the contents of PartsPricingTool with the priced rows of the selected pricing
    ''' workbook, showing progress per worksheet and per row.
    ''' </summary>
    Private Sub btnTacPricingToolImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTacPricingToolImport.Click
        Dim strError As String = String.Empty
        Dim strSql As String = String.Empty
        ' The SQL Server connection string comes from the TacValidation entry in the database
        ' section of the application's ini file.
        Dim oSourceConnection As New SwDbConnection(SwDbNetProvider.SqlServer, gDsGlobals.Application.IniFile.ReadEntry("database", "TacValidation", "", False))
        Dim objWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Dim objWorksheet As Microsoft.Office.Interop.Excel.Worksheet

        objWorkbook = SwExcel.Application.OpenWorkbook(fnbTacPricingToolXls.FileName, True, strError)

        ' When OpenWorkbook returns Nothing, nothing is deleted or imported and control falls
        ' through to Cleanup, where any message the call left in strError is shown.
        If objWorkbook Is Nothing Then
        Else

            ' *** Clear existing parts from database
            strSql = "DELETE FROM PartsPricingTool"
            ' The delete runs before any worksheet is read, so if the import later fails the table
            ' stays empty; no step here restores the deleted rows.
            Call oSourceConnection.ExecuteNonQuery(strSql, strError)
            If strError <> String.Empty Then GoTo Cleanup

            ' Column names must match PartsPricingTool's column names, because PerformBulkImport
            ' maps columns by name.
            Dim oDt As New DataTable
            oDt.Columns.Add("PartNumber", GetType(String))
            oDt.Columns.Add("Description", GetType(String))
            oDt.Columns.Add("ListPrice", GetType(Double))
            oDt.Columns.Add("WorksheetName", GetType(String))
            oDt.Columns.Add("ProductCategory", GetType(String))
            oDt.Columns.Add("Supplier", GetType(String))

            Dim oWorksheets As List(Of String) = SwExcel.Workbook.GetWorksheetList(objWorkbook)
            For Each strWorksheet As String In oWorksheets

                ' The Summary sheet is left out; every other sheet is treated as a parts list.
                If strWorksheet = "Summary" Then
                    Continue For
                End If

                objWorksheet = SwExcel.Workbook.GetWorksheetByName(objWorkbook, strWorksheet)

                ' DoEvents lets the status label and progress bar repaint while the long loop
                ' holds the UI thread.
                lblTacPricingStatus.Text = "Importing from Worksheet '" & strWorksheet & "'"
                Application.DoEvents()

                Dim intLastColumn, intFirstColumn, intLastRow, intFirstRow As Integer
                Dim dblPrice As Double
                SwExcel.Worksheet.GetUsedArea(objWorksheet, intFirstColumn, intLastColumn, intFirstRow, intLastRow)
                ' The bar's maximum is the last used row and its value is the row number, so when
                ' the used area begins below row 1 the bar starts part-way filled.
                SwProgressBar.Reset(pbTacPricingImport, intLastRow)

                Dim iRow As Integer
                For iRow = intFirstRow To intLastRow
                    pbTacPricingImport.Value = iRow
                    Application.DoEvents()

                    ' Column 4 holds the part number and column 5 the description; a row missing
                    ' either one is skipped, which also drops blank and heading rows that have no
                    ' text there.
                    Dim strPartNumber As String = SwExcel.Cell.GetCellStringValue(objWorksheet, iRow, 4).Trim
                    If strPartNumber = String.Empty Then
                        Continue For
                    End If

                    Dim strDescription As String = SwExcel.Cell.GetCellStringValue(objWorksheet, iRow, 5).Trim
                    If strDescription = String.Empty Then
                        Continue For
                    End If

                    ' Column 1 is the product category, column 2 the supplier, and column 6 the
                    ' list price; column 3 is not read.
                    Dim strProductCategory As String = SwExcel.Cell.GetCellStringValue(objWorksheet, iRow, 1).Trim
                    Dim strSupplier As String = SwExcel.Cell.GetCellStringValue(objWorksheet, iRow, 2).Trim
                    ' Rows with a zero or negative price are skipped, so a cell that reads as 0
                    ' does not produce a part.
                    dblPrice = SwExcel.Cell.GetCellDoubleValue(objWorksheet, iRow, 6)
                    If dblPrice <= 0 Then
                        Continue For
                    End If

                    ' Values are added in the same order as the columns declared above; the sheet
                    ' name is stored with each row so rows can be traced back to their worksheet.
                    oDt.Rows.Add(strPartNumber, strDescription, dblPrice, strWorksheet, strProductCategory, strSupplier)

                Next
            Next

            ' The bulk copy runs only after every worksheet has been read, so the rows collected
            ' from all sheets reach the server together.
            strError = PerformBulkImport(oDt, "PartsPricingTool", oSourceConnection.ConnectionString)
            If strError <> String.Empty Then GoTo Cleanup

            ' The count shown is the number of rows kept after filtering, not the number of
            ' spreadsheet rows scanned.
            MessageBox.Show(oDt.Rows.Count & " parts imported")

        End If

' Reached on success, on a failed delete or bulk copy, and when the workbook did not open.
Cleanup:
        If Not objWorkbook Is Nothing Then
            ' Turning alerts off lets Quit close Excel without asking to save the opened workbook.
            objWorkbook.Application.DisplayAlerts = False
            objWorkbook.Application.Quit()
        End If

        SwExcel.Application.KillAllDeadInstances()

        ' strSql still holds the DELETE text even when the error came from the bulk copy, so that
        ' statement appears in the message.
        If strError <> String.Empty Then
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to import parts", strError, strSql))
        End If

    End Sub
#End Region

#Region " Designer Suite Parts "
    ''' <summary>
    ''' Replaces PartsDs on the SQL Server with every row of the Parts table in the database file
    ''' chosen in fnbPartsDatabase.
    ''' </summary>
    Private Sub btnImportDsPartsToSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportDsPartsToSql.Click
        Dim strError As String = String.Empty
        Dim strSql As String = String.Empty
        Dim oSourceConnection As New SwDbConnection(fnbPartsDatabase.FileName)
        Dim oDestinationConnection As New SwDbConnection(SwDbNetProvider.SqlServer, gDsGlobals.Application.IniFile.ReadEntry("database", "TacValidation", "", False))

        ' *** Get parts from Access database
        strSql = "SELECT * FROM Parts"
        ' A Nothing result skips both the delete and the import, leaving PartsDs as it was; the
        ' error shown is whatever ExecuteDataTable put in strError.
        Dim dt As DataTable = oSourceConnection.ExecuteDataTable(strSql, "Parts", strError)
        If dt Is Nothing Then GoTo ShowError

        ' *** Import parts into SQL
        strSql = "DELETE FROM PartsDs"
        ' The destination is emptied only after the source read has succeeded; if the bulk copy
        ' then fails, PartsDs stays empty.
        oDestinationConnection.ExecuteNonQuery(strSql, strError)
        If strError <> String.Empty Then GoTo ShowError

        ' Every column of the source Parts table must have a column of the same name in PartsDs,
        ' because PerformBulkImport maps each column by name.
        strError = PerformBulkImport(dt, "PartsDs", oDestinationConnection.ConnectionString)
        If strError <> String.Empty Then GoTo ShowError
        MessageBox.Show(dt.Rows.Count & " parts imported")

' The success path also passes through this label, and strError is empty then, so nothing more is
' shown.
ShowError:
        If strError <> String.Empty Then
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to import parts", strError, strSql))
        End If

    End Sub
#End Region

#Region " Run Tac Pricing Reports "
    ''' <summary>
    ''' Runs three comparison queries against the SQL Server in a fixed order, saving each result as
    ''' an xls file in the Temp folder under the application path, and stops at the first that
    ''' returns an error.
    ''' </summary>
    Private Sub btnRunTacPricingReports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunTacPricingReports.Click
        Dim strError As String = String.Empty
        Dim strSql As String = String.Empty
        Dim dtPartsInBoth, dtOnlyInDs, dtOnlyInTac As DataTable
        ' The same column list is passed to all three reports.
        Dim colDisplayColumns As New List(Of String)

        ' *** Find common parts
        colDisplayColumns.AddRange(New String() {"PartNumber", _
          "PartNumberDs", _
          "PartNumberTac", _
          "MfgPartNumber", _
          "PartNumber"} _
         )
        ' Each call fills its DataTable argument and returns an empty string on success; any other
        ' return value skips the remaining reports.
        strError = RunTacComparisonReport _
         ("SELECT * FROM PartsInBoth ORDER BY PartNumberDs", _
          SwFile.ApplicationPathWithTrailingSlash & "Temp\PartsInBoth.xls", _
          colDisplayColumns, _
          dtPartsInBoth)
        If strError <> String.Empty Then GoTo Cleanup

        ' *** Find new parts
        strError = RunTacComparisonReport _
         ("SELECT * FROM PartsOnlyInTacPricing ORDER BY WorksheetName, PartNumberTac", _
          SwFile.ApplicationPathWithTrailingSlash & "Temp\PartsOnlyInTacPricing (New Parts).xls", _
          colDisplayColumns, _
          dtOnlyInTac)
        If strError <> String.Empty Then GoTo Cleanup

        ' *** Find old parts
        strError = RunTacComparisonReport _
         ("SELECT * FROM PartsOnlyInDs ORDER BY PartNumberDs", _
          SwFile.ApplicationPathWithTrailingSlash & "Temp\PartsOnlyInDs (Obsolete Parts).xls", _
          colDisplayColumns, _
          dtOnlyInDs)
        If strError <> String.Empty Then GoTo Cleanup

' strSql is never assigned in this method, so the error message carries only the text returned by
' RunTacComparisonReport.
Cleanup:
        ' *** No errors?
        SwExcel.Application.KillAllDeadInstances()
        If strError <> String.Empty Then
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to run report", strError, strSql))
        End If
    End Sub
#End Region

#Region " Generate SoccL/ItmP Parameters "
    ''' <summary>
    ''' Builds the full named parameter list for one valve body, valve actuator or valve assembly
    ''' part: part-type flags come from the first Select Case, labor times from the second, and most
    ''' other parameters are fixed defaults.
    ''' </summary>
    Private Function GenerateSoccLItm_V1(ByVal intPartType As GenerateSoccLItmPartType, ByVal params As GenerateSoccLItmParameters) As SwParameterCollection
        Dim colParams As New SwParameterCollection

        ' *** Variables common to more than one part type
        Dim strP_REFCOD1 As String = String.Empty
        Dim strP_TYPE As String = String.Empty
        Dim strP_CAT As String = "1"
        Dim strP_UNITWIR As String = "0"
        Dim strP_QTRME As String = "0"
        Dim strP_IS_ACT As String = "FALSE"
        Dim strP_IS_VALV As String = "FALSE"
        Dim strP_VLVASSY As String = "FALSE"
        ' *** 0 = no valve or not
        ' *** 1 = valve with one actuator
        ' *** 2 = valve with two actuators
        ' *** 3 = valve without actuators
        Dim strP_VLV_PART As String = "0"

        ' The defaults above stand for any field a case does not set; ValveBody and VlvAssy differ
        ' only in P_REFCOD1, P_UNITWIR, P_QTRME and P_VLVASSY.
        Select Case intPartType
            Case GenerateSoccLItmPartType.ValveBody
                strP_CAT = "1"
                strP_REFCOD1 = "VALB"
                strP_TYPE = "VALVE"
                strP_UNITWIR = "0"
                strP_QTRME = "0"
                strP_IS_VALV = "TRUE"
                strP_VLV_PART = "1"

            Case GenerateSoccLItmPartType.VlvActuator
                strP_CAT = "1"
                strP_REFCOD1 = "VALE"
                strP_TYPE = "VLV ACT"
                strP_UNITWIR = "1"
                strP_QTRME = "2"
                ' P_IS_ACT is TRUE only for an actuator flagged as a damper actuator; an actuator
                ' keeps P_IS_VALV at FALSE.
                If params.boolIsDamperActuator Then strP_IS_ACT = "TRUE"
                strP_VLV_PART = "2"

            Case GenerateSoccLItmPartType.VlvAssy
                strP_CAT = "1"
                strP_REFCOD1 = "VALV"
                strP_TYPE = "VALVE"
                strP_UNITWIR = "1"
                strP_QTRME = "2"
                strP_IS_VALV = "TRUE"
                strP_VLVASSY = "TRUE"
                strP_VLV_PART = "1"

            ' An unlisted part type calls Debugger.Break, and the collection is then built from
            ' the defaults declared above.
            Case Else
                Debugger.Break()

        End Select

        colParams.Add("P_PART_NR", params.strP_PART_NR)
        colParams.Add("P_REFSUP", "INVS")
        colParams.Add("P_REFMAN", "INVEN-COM")
        colParams.Add("P_DBLVL", "3")
        colParams.Add("P_AKIT", "FALSE")
        colParams.Add("P_VERSION", "0000")
        colParams.Add("P_REFCOD1", strP_REFCOD1)
        colParams.Add("P_TYPE", strP_TYPE)
        colParams.Add("P_CUSCODE", params.strP_CUSCODE)
        colParams.Add("P_NM1", params.strDescription)
        colParams.Add("P_NMSHORT", params.strDescriptionShort)
        colParams.Add("P_REFNOTE", "FALSE")
        colParams.Add("P_INACTIV", "FALSE")
        colParams.Add("P_CAT", strP_CAT)
        colParams.Add("P_FREQL", "FALSE")
        colParams.Add("P_FREQ", "FALSE")
        colParams.Add("P_DBDATE", params.strP_DBDATE)
        colParams.Add("P_EDITEDBY", params.strP_EDITEDBY)
        colParams.Add("P_SDUSED", "TRUE")
        colParams.Add("P_SDLEV", "1")
        colParams.Add("P_TRFNR", "1")
        colParams.Add("P_CURNR", "USD")
        colParams.Add("P_FIXMULT", "1")
        colParams.Add("P_ALTMULT", "0")
        colParams.Add("P_ECM_QTY", "1")
        colParams.Add("P_DNCALC", "FALSE")
        colParams.Add("P_FACFIX", "FALSE")
        ' Double.ToString uses the current culture, so the decimal separator in the price
        ' parameters follows the machine's regional settings.
        colParams.Add("P_LIST", params.dblP_LIST.ToString)
        colParams.Add("P_COST", "0")
        ' Derived prices: a list price of 200 gives P_PROC1 = 50, P_PROC2 = 70 and P_PROC3 = 200.
        colParams.Add("P_PROC1", (params.dblP_LIST * 0.25).ToString)
        colParams.Add("P_PROC2", (params.dblP_LIST * 0.35).ToString)
        colParams.Add("P_PROC3", params.dblP_LIST.ToString)

        ' *** Labor time
        Dim arrTimes(19) As Double
        ' Task times are stored by task number; slot 0 is never read, and any task a case does not
        ' set stays 0.
        Select Case intPartType
            Case GenerateSoccLItmPartType.ValveBody
                arrTimes(2) = 0.08
                arrTimes(3) = 0.01
                arrTimes(6) = 0.05
                arrTimes(9) = 0.03
                arrTimes(14) = 0.45

            Case GenerateSoccLItmPartType.VlvActuator
                arrTimes(2) = 0.1
                arrTimes(3) = 0.025
                arrTimes(6) = 0.05
                arrTimes(8) = 0.7
                arrTimes(13) = 0.5
                arrTimes(14) = 0.5

            Case GenerateSoccLItmPartType.VlvAssy
                arrTimes(2) = 0.08
                arrTimes(3) = 0.01
                arrTimes(6) = 0.05
                arrTimes(9) = 0.03
                arrTimes(14) = 0.45

            Case Else
                Debugger.Break()

        End Select
        ' Emits P_TASK1 to P_TASK19. For ValveBody this gives P_TASK2=0.08, P_TASK3=0.01,
        ' P_TASK6=0.05, P_TASK9=0.03, P_TASK14=0.45, and 0 for every other task.
        For i As Integer = 1 To 19
            colParams.Add("P_TASK" & i.ToString, arrTimes(i).ToString)
        Next

        colParams.Add("P_PNLFACE", "1")
        colParams.Add("P_PNLFACM", "1")
        colParams.Add("P_SETDEL", "FALSE")
        colParams.Add("P_INCOMPL", "FALSE")
        colParams.Add("P_REFLIT", "0")
        colParams.Add("P_REFMOD", "0")
        colParams.Add("P_REFDMP", "0")
        colParams.Add("P_REFVLV", "0")
        colParams.Add("P_SALES", "")
        colParams.Add("P_TECH", "")
        colParams.Add("P_MAINT", "")
        colParams.Add("P_CHECKOUT", "FALSE")
        colParams.Add("P_OTHREQ", "FALSE")
        colParams.Add("P_CALIB", "FALSE")
        colParams.Add("P_BITMAP", params.strP_BITMAP)
        colParams.Add("P_BITMAP2", "")
        colParams.Add("P_UCAP", "0")
        colParams.Add("P_UCAPU", "")
        colParams.Add("P_USE_AIR", "0")
        colParams.Add("P_USE_VA", "0")
        colParams.Add("P_SUP_AIR", "0")
        colParams.Add("P_SUP_VA", "0")
        colParams.Add("P_USE_DO", "0")
        colParams.Add("P_USE_DI", "0")
        colParams.Add("P_USE_AO", "0")
        colParams.Add("P_USE_AI", "0")
        colParams.Add("P_USE_UO", "0")
        colParams.Add("P_USE_UI", "0")
        colParams.Add("P_Use_BDL", "FALSE")
        colParams.Add("P_USE_SW", "0")
        colParams.Add("P_CAP_DO", "0")
        colParams.Add("P_CAP_DI", "0")
        colParams.Add("P_CAP_AO", "0")
        colParams.Add("P_CAP_AI", "0")
        colParams.Add("P_CAP_UO", "0")
        colParams.Add("P_CAP_UI", "0")
        colParams.Add("P_CAP_SUP", "0")
        colParams.Add("P_CAP_3O", "0")
        colParams.Add("P_CAP_3I", "0")
        colParams.Add("P_USET_DO", "0")
        colParams.Add("P_USET_DI", "0")
        colParams.Add("P_USET_AO", "0")
        colParams.Add("P_USET_AI", "0")
        colParams.Add("P_USET_UO", "0")
        colParams.Add("P_USET_UI", "0")
        colParams.Add("P_CapT_DO", "0")
        colParams.Add("P_CapT_DI", "0")
        colParams.Add("P_CapT_AO", "0")
        colParams.Add("P_CapT_AI", "0")
        colParams.Add("P_CapT_UO", "0")
        colParams.Add("P_CapT_UI", "0")
        colParams.Add("P_MODmain", "FALSE")
        colParams.Add("P_MODterm", "FALSE")
        colParams.Add("P_USEdesn", "TRUE")
        colParams.Add("P_USEest", "TRUE")
        colParams.Add("P_USEds", "TRUE")
        colParams.Add("P_USEserv", "FALSE")
        colParams.Add("P_ORDER", "TRUE")
        colParams.Add("P_SUBMIT", "TRUE")
        colParams.Add("P_UNITPIP", "0")
        colParams.Add("P_UNITWIR", strP_UNITWIR)
        colParams.Add("P_QTRME", strP_QTRME)
        colParams.Add("P_QTRMP", "0")
        colParams.Add("P_UNITDSN", "0")
        colParams.Add("P_UNITGRPH", "0")
        colParams.Add("P_UNITSTRA", "0")
        colParams.Add("P_STDTAG", "")
        colParams.Add("P_TAGS", "0")
        colParams.Add("P_METRIC", "0")
        colParams.Add("P_TUBTYP", "0")
        colParams.Add("P_TUBQTY", "0")
        colParams.Add("P_IS_WIR1", "FALSE")
        colParams.Add("P_IS_WIR2", "FALSE")
        colParams.Add("P_WIRQTY", "0")
        colParams.Add("P_IS_COND", "FALSE")
        colParams.Add("P_IS_DAMP", "FALSE")
        colParams.Add("P_IS_ACT", strP_IS_ACT)
        colParams.Add("P_ACTforce15", "0")
        colParams.Add("P_ACTforce20", "0")
        colParams.Add("P_ACTstroke", "0")
        colParams.Add("P_ACTtorq", "0")
        colParams.Add("P_IS_VALV", strP_IS_VALV)
        colParams.Add("P_VLVASSY", strP_VLVASSY)
        colParams.Add("P_VLV_PART", strP_VLV_PART)
        colParams.Add("P_VLVSIZ", params.strP_VLVSIZ)
        colParams.Add("P_VLVCV", params.strP_VLVCV)
        colParams.Add("P_TERMAMT", params.strP_TERMAMT)
        ' Reads entries 1 through 20 of strP_TERM into P_TERM1 to P_TERM20, so that member must
        ' have entries up to index 20.
        For i As Integer = 1 To 20
            colParams.Add("P_TERM" & i.ToString, params.strP_TERM(i).ToString)
        Next
        colParams.Add("P_VLVbodPN", params.strP_VLVbodPN)
        colParams.Add("P_VLVactPN", params.strP_VLVactPN)
        colParams.Add("P_VLVlnkPN", params.strP_VLVlnkPN)
        colParams.Add("P_VLVposPN", params.strP_VLVposPN)
        colParams.Add("P_VLVacsPN", params.strP_VLVacsPN)
        colParams.Add("P_VLVactSR", params.strP_VLVactSR)
        colParams.Add("P_VLVSUpsi15", params.dblP_VLVSUpsi15.ToString)
        colParams.Add("P_VLVSUpsi20", params.dblP_VLVSUpsi20.ToString)
        colParams.Add("P_VLVSDpsi15", params.dblP_VLVSDpsi15.ToString)
        colParams.Add("P_VLVSDpsi20", params.dblP_VLVSDpsi20.ToString)
        colParams.Add("P_TestedPN", params.strP_TestedPN)
        colParams.Add("P_IOtype", params.strP_IOtype)
        colParams.Add("P_Shape", "")
        For i As Integer = 1 To 6
            colParams.Add("P_D" & i.ToString, "")
        Next
        colParams.Add("P_CL1", "")
        colParams.Add("P_CL2", "")
        colParams.Add("P_L1", "0")
        colParams.Add("P_L2", "0")
        colParams.Add("P_L3", "0")
        colParams.Add("P_L4", "0")
        colParams.Add("P_N1", "0")
        colParams.Add("P_N2", "0")
        colParams.Add("P_N3", "0")
        colParams.Add("P_N4", "0")
        colParams.Add("P_N5", "0")
        colParams.Add("P_N6", "0")
        colParams.Add("P_WEIGHT", "0")
        colParams.Add("P_DELIV", "")
        colParams.Add("P_SRVcod", "")
        colParams.Add("P_S_SReqd", "FALSE")
        colParams.Add("P_RefPDF", "FALSE")
        ' P_C1 and P_C2 both receive the submittal PDF value, P_C3 is always empty, and P_C4
        ' receives the other PDF value.
        colParams.Add("P_C1", params.strPdfSubmittal)
        colParams.Add("P_C2", params.strPdfSubmittal)
        colParams.Add("P_C3", "")
        colParams.Add("P_C4", params.strPdfOther)
        ' The item number is the customer code passed in, not the part number.
        colParams.Add("P_ITEM_NR", params.strP_CUSCODE)

        ' *** Return the collection of parameters
        GenerateSoccLItm_V1 = colParams
    End Function

    ''' <summary>
    ''' Builds the same kind of parameter list as GenerateSoccLItm_V1 and uses the same part-type
    ''' flags and labor times, but emits a different set of names: it adds P_NM2, P_NMSHORT2, the
    ''' kit and access flags, P_REFPIC, P_QTYused and the X1 to X5 use fields, and omits P_VERSION,
    ''' P_COST, P_PROC2, P_PROC3, P_TERMAMT, P_TERM1 to P_TERM20 and P_D1 to P_D6.
    ''' </summary>
    Private Function GenerateSoccLItm(ByVal intPartType As GenerateSoccLItmPartType, ByVal params As GenerateSoccLItmParameters) As SwParameterCollection
        Dim colParams As New SwParameterCollection

        ' *** Variables common to more than one part type
        Dim strP_REFCOD1 As String = String.Empty
        Dim strP_TYPE As String = String.Empty
        Dim strP_CAT As String = "1"
        Dim strP_UNITWIR As String = "0"
        Dim strP_QTRME As String = "0"
        Dim strP_IS_ACT As String = "FALSE"
        Dim strP_IS_VALV As String = "FALSE"
        Dim strP_VLVASSY As String = "FALSE"
        ' *** 0 = no valve or not
        ' *** 1 = valve with one actuator
        ' *** 2 = valve with two actuators
        ' *** 3 = valve without actuators
        Dim strP_VLV_PART As String = "0"

        ' The same mapping as in GenerateSoccLItm_V1; a change to one part type's flags has to be
        ' made in both methods for their output to agree.
        Select Case intPartType
            Case GenerateSoccLItmPartType.ValveBody
                strP_CAT = "1"
                strP_REFCOD1 = "VALB"
                strP_TYPE = "VALVE"
                strP_UNITWIR = "0"
                strP_QTRME = "0"
                strP_IS_VALV = "TRUE"
                strP_VLV_PART = "1"

            Case GenerateSoccLItmPartType.VlvActuator
                strP_CAT = "1"
                strP_REFCOD1 = "VALE"
                strP_TYPE = "VLV ACT"
                strP_UNITWIR = "1"
                strP_QTRME = "2"
                If params.boolIsDamperActuator Then strP_IS_ACT = "TRUE"
                strP_VLV_PART = "2"

            Case GenerateSoccLItmPartType.VlvAssy
                strP_CAT = "1"
                strP_REFCOD1 = "VALV"
                strP_TYPE = "VALVE"
                strP_UNITWIR = "1"
                strP_QTRME = "2"
                strP_IS_VALV = "TRUE"
                strP_VLVASSY = "TRUE"
                strP_VLV_PART = "1"

            Case Else
                Debugger.Break()

        End Select

        colParams.Add("P_PART_NR", params.strP_PART_NR)
        colParams.Add("P_REFSUP", "INVS")
        colParams.Add("P_REFMAN", "INVEN-COM")
        colParams.Add("P_DBLVL", "3")
        colParams.Add("P_AKIT", "FALSE")
        colParams.Add("P_REFCOD1", strP_REFCOD1)
        colParams.Add("P_TYPE", strP_TYPE)
        colParams.Add("P_CUSCODE", params.strP_CUSCODE)
        colParams.Add("P_NM1", params.strDescription)
        ' The second name fields repeat the first description and short description.
        colParams.Add("P_NM2", params.strDescription)
        colParams.Add("P_NMSHORT", params.strDescriptionShort)
        colParams.Add("P_NMSHORT2", params.strDescriptionShort)
        colParams.Add("P_REFNOTE", "FALSE")
        colParams.Add("P_INACTIV", "FALSE")
        colParams.Add("P_CAT", strP_CAT)
        colParams.Add("P_FREQL", "FALSE")
        colParams.Add("P_FREQ", "FALSE")
        colParams.Add("P_DBDATE", params.strP_DBDATE)
        colParams.Add("P_EDITEDBY", params.strP_EDITEDBY)
        colParams.Add("P_SDUSED", "TRUE")
        colParams.Add("P_SDLEV", "1")
        colParams.Add("P_TRFNR", "1")
        colParams.Add("P_CURNR", "USD")
        colParams.Add("P_FIXMULT", "1")
        colParams.Add("P_ALTMULT", "0")
        colParams.Add("P_ECM_QTY", "1")
        colParams.Add("P_DNCALC", "FALSE")
        colParams.Add("P_FACFIX", "FALSE")
        colParams.Add("P_LIST", params.dblP_LIST.ToString)
        ' Only one derived price is produced here: a list price of 200 gives P_PROC1 = 51.4.
        colParams.Add("P_PROC1", (params.dblP_LIST * 0.257).ToString)

        ' *** Labor time
        Dim arrTimes(19) As Double
        Select Case intPartType
            Case GenerateSoccLItmPartType.ValveBody
                arrTimes(2) = 0.08
                arrTimes(3) = 0.01
                arrTimes(6) = 0.05
                arrTimes(9) = 0.03
                arrTimes(14) = 0.45

            Case GenerateSoccLItmPartType.VlvActuator
                arrTimes(2) = 0.1
                arrTimes(3) = 0.025
                arrTimes(6) = 0.05
                arrTimes(8) = 0.7
                arrTimes(13) = 0.5
                arrTimes(14) = 0.5

            Case GenerateSoccLItmPartType.VlvAssy
                arrTimes(2) = 0.08
                arrTimes(3) = 0.01
                arrTimes(6) = 0.05
                arrTimes(9) = 0.03
                arrTimes(14) = 0.45

            Case Else
                Debugger.Break()

        End Select
        ' As in GenerateSoccLItm_V1, P_TASK1 to P_TASK19 come from slots 1 to 19, and unset tasks
        ' are 0.
        For i As Integer = 1 To 19
            colParams.Add("P_TASK" & i.ToString, arrTimes(i).ToString)
        Next

        colParams.Add("P_PNLFACE", "1")
        colParams.Add("P_PNLFACM", "1")
        ' The kit, access and X1 to X5 fields added here are all fixed defaults; no input or part
        ' type changes them.
        colParams.Add("P_HAS_A", "FALSE")
        colParams.Add("P_IS_ACCESS", "FALSE")
        colParams.Add("P_AS_TYPE", "")
        colParams.Add("P_HAS_R", "FALSE")
        colParams.Add("P_KITBAD", "FALSE")
        colParams.Add("P_SS_KIT", "FALSE")
        colParams.Add("P_SM_KIT", "FALSE")
        colParams.Add("P_KIT_AX", "FALSE")
        colParams.Add("P_IN_KIT", "FALSE")
        colParams.Add("P_SETDEL", "FALSE")
        colParams.Add("P_INCOMPL", "FALSE")
        colParams.Add("P_REFPIC", "FALSE")
        colParams.Add("P_REFLIT", "0")
        colParams.Add("P_REFMOD", "0")
        colParams.Add("P_REFDMP", "0")
        colParams.Add("P_REFVLV", "0")
        colParams.Add("P_SALES", "")
        colParams.Add("P_TECH", "")
        colParams.Add("P_MAINT", "")
        colParams.Add("P_CHECKOUT", "FALSE")
        colParams.Add("P_OTHREQ", "FALSE")
        colParams.Add("P_CALIB", "FALSE")
        colParams.Add("P_BITMAP", params.strP_BITMAP)
        colParams.Add("P_BITMAP2", "")
        colParams.Add("P_UCAP", "0")
        colParams.Add("P_UCAPU", "")
        colParams.Add("P_USE_AIR", "0")
        colParams.Add("P_USE_VA", "0")
        colParams.Add("P_SUP_AIR", "0")
        colParams.Add("P_SUP_VA", "0")
        colParams.Add("P_USE_DO", "0")
        colParams.Add("P_USE_DI", "0")
        colParams.Add("P_USE_AO", "0")
        colParams.Add("P_USE_AI", "0")
        colParams.Add("P_USE_UO", "0")
        colParams.Add("P_USE_UI", "0")
        colParams.Add("P_Use_BDL", "FALSE")
        colParams.Add("P_USE_SW", "0")
        colParams.Add("P_Use_X1", "0")
        colParams.Add("P_Use_X2", "0")
        colParams.Add("P_Use_X3", "0")
        colParams.Add("P_Use_X4", "0")
        colParams.Add("P_Use_X5", "0")
        colParams.Add("P_CAP_DO", "0")
        colParams.Add("P_CAP_DI", "0")
        colParams.Add("P_CAP_AO", "0")
        colParams.Add("P_CAP_AI", "0")
        colParams.Add("P_CAP_UO", "0")
        colParams.Add("P_CAP_UI", "0")
        colParams.Add("P_CAP_SUP", "0")
        colParams.Add("P_CAP_3O", "0")
        colParams.Add("P_CAP_3I", "0")
        colParams.Add("P_USET_DO", "0")
        colParams.Add("P_USET_DI", "0")
        colParams.Add("P_USET_AO", "0")
        colParams.Add("P_USET_AI", "0")
        colParams.Add("P_USET_UO", "0")
        colParams.Add("P_USET_UI", "0")
        colParams.Add("P_UseT_X1", "0")
        colParams.Add("P_UseT_X2", "0")
        colParams.Add("P_UseT_X3", "0")
        colParams.Add("P_UseT_X4", "0")
        colParams.Add("P_UseT_X5", "0")
        colParams.Add("P_CapT_DO", "0")
        colParams.Add("P_CapT_DI", "0")
        colParams.Add("P_CapT_AO", "0")
        colParams.Add("P_CapT_AI", "0")
        colParams.Add("P_CapT_UO", "0")
        colParams.Add("P_CapT_UI", "0")
        colParams.Add("P_MODmain", "FALSE")
        colParams.Add("P_MODterm", "FALSE")
        colParams.Add("P_QTYused", "0")
        colParams.Add("P_USEdesn", "TRUE")
        colParams.Add("P_USEest", "TRUE")
        colParams.Add("P_USEds", "TRUE")
        colParams.Add("P_USEserv", "FALSE")
        colParams.Add("P_ORDER", "TRUE")
        colParams.Add("P_SUBMIT", "TRUE")
        colParams.Add("P_UNITPIP", "0")
        colParams.Add("P_UNITWIR", strP_UNITWIR)
        colParams.Add("P_QTRME", strP_QTRME)
        colParams.Add("P_QTRMP", "0")
        colParams.Add("P_UNITDSN", "0")
        colParams.Add("P_UNITGRPH", "0")
        colParams.Add("P_UNITSTRA", "0")
        colParams.Add("P_STDTAG", "")
        colParams.Add("P_TAGS", "0")
        colParams.Add("P_METRIC", "0")
        colParams.Add("P_TUBTYP", "0")
        colParams.Add("P_TUBQTY", "0")
        colParams.Add("P_IS_WIR1", "FALSE")
        colParams.Add("P_IS_WIR2", "FALSE")
        colParams.Add("P_WIRQTY", "0")
        colParams.Add("P_IS_COND", "FALSE")
        colParams.Add("P_IS_DAMP", "FALSE")
        colParams.Add("P_IS_ACT", strP_IS_ACT)
        colParams.Add("P_ACTforce15", "0")
        colParams.Add("P_ACTforce20", "0")
        colParams.Add("P_ACTstroke", "0")
        colParams.Add("P_ACTtorq", "0")
        colParams.Add("P_IS_VALV", strP_IS_VALV)
        colParams.Add("P_VLVASSY", strP_VLVASSY)
        colParams.Add("P_VLV_PART", strP_VLV_PART)
        colParams.Add("P_VLVSIZ", params.strP_VLVSIZ)
        colParams.Add("P_VLVCV", params.strP_VLVCV)
        colParams.Add("P_VLVbodPN", params.strP_VLVbodPN)
        colParams.Add("P_VLVactPN", params.strP_VLVactPN)
        colParams.Add("P_VLVlnkPN", params.strP_VLVlnkPN)
        colParams.Add("P_VLVposPN", params.strP_VLVposPN)
        colParams.Add("P_VLVacsPN", params.strP_VLVacsPN)
        colParams.Add("P_VLVactSR", params.strP_VLVactSR)
        colParams.Add("P_VLVSUpsi15", params.dblP_VLVSUpsi15.ToString)
        colParams.Add("P_VLVSUpsi20", params.dblP_VLVSUpsi20.ToString)
        colParams.Add("P_VLVSDpsi15", params.dblP_VLVSDpsi15.ToString)
        colParams.Add("P_VLVSDpsi20", params.dblP_VLVSDpsi20.ToString)
        colParams.Add("P_TestedPN", params.strP_TestedPN)
        colParams.Add("P_IOtype", params.strP_IOtype)
        colParams.Add("P_Shape", "")
        colParams.Add("P_CL1", "")
        colParams.Add("P_CL2", "")
        colParams.Add("P_L1", "0")
        colParams.Add("P_L2", "0")
        colParams.Add("P_L3", "0")
        colParams.Add("P_L4", "0")
        colParams.Add("P_N1", "0")
        colParams.Add("P_N2", "0")
        colParams.Add("P_N3", "0")
        colParams.Add("P_N4", "0")
        colParams.Add("P_N5", "0")
        colParams.Add("P_N6", "0")
        colParams.Add("P_WEIGHT", "0")
        colParams.Add("P_DELIV", "")
        colParams.Add("P_SRVcod", "")
        colParams.Add("P_S_SReqd", "FALSE")
        colParams.Add("P_RefPDF", "FALSE")
        colParams.Add("P_C1", params.strPdfSubmittal)
        colParams.Add("P_C2", params.strPdfSubmittal)
        colParams.Add("P_C3", "")
        colParams.Add("P_C4", params.strPdfOther)
        ' As in GenerateSoccLItm_V1, the item number repeats the customer code.
        colParams.Add("P_ITEM_NR", params.strP_CUSCODE)

        ' *** Return the collection of parameters
        GenerateSoccLItm = colParams
    End Function
#End Region

End Class
