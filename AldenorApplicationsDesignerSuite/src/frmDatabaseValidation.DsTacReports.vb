' Builds two Excel reports from the database named by the "TacReports" entry of the application
' ini file, and declares data types for the form. The merged-parts button sends a fixed query
' through RunTacComparisonReport, which turns the table into CSV, opens it as a workbook, formats
' it, saves it and shows it. The task-rates button works out per-category statistics for nineteen
' task columns, writes them as CSV and opens that in Excel the same way, without saving. Both
' reports reuse the same temporary CSV path, Temp\PartReport.csv, and report failures as message
' strings shown in a message box rather than as exceptions.
Option Strict On
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Data.SqlClient

Imports Aldenor.Data.SwDataRow
Imports Aldenor.Types.SwDate
Imports Aldenor.Types.SwDouble
Imports Aldenor.Types.SwInteger
Imports Aldenor.Types.SwString
Imports Aldenor.Types.SwObject
Imports Aldenor.Types.SwBitArray
Imports Aldenor.Data
Imports Aldenor.Data.SwDataTable
Imports Aldenor.Data.SwDb
Imports Aldenor.Data.SwSqlParameter
Imports Aldenor.IO.SwFile
Imports Aldenor.Net.SwEmail
Imports Aldenor.Windows.Forms.SwDataGridView
Imports Aldenor.Windows.Forms.SwListBox
Imports Aldenor.Windows.Forms.SwToolStripComboBox
Imports Aldenor.Windows.Forms.SwForm
Imports Aldenor.Windows.Forms.SwProgressBar

Partial Public Class frmDatabaseValidation
    Inherits System.Windows.Forms.Form

#Region "DS/TAC comparison"
    ''' <summary>
    ''' Runs the merged DS/TAC report into a fixed .xls file. strCmdWhere stays empty and is only
    ''' passed to the error text.
    ''' </summary>
    Private Sub btnRunDsTacMergedReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunDsTacMergedReport.Click

        Const strCmd As String = "SELECT * FROM PartsMergedDsAndTac ORDER BY PartNumber"
        Const strFile As String = "Temp\PartsMergedTacAndDs"

        Dim strErrorMsg As String = String.Empty

        Dim strCmdWhere As String = String.Empty
        Dim listColumsToFormatAsText As New List(Of String)
        ' These names go to the CSV conversion as the columns to format as text.
        listColumsToFormatAsText.AddRange(New String() {"PartNumber", "PartNumberDs", "PartNumberTac", "MfgPartNumber", "PartNumber"})

        Dim dtReport As DataTable = Nothing
        ' The save path is the application folder plus the base name plus a suffix, e.g.
        ' "<app>\Temp\PartsMergedTacAndDs (All Parts).xls".
        strErrorMsg = Me.RunTacComparisonReport(strCmd, ApplicationPathWithTrailingSlash() & strFile & " (All Parts).xls", listColumsToFormatAsText, dtReport)

        ' Runs whether the report succeeded or not.
        Aldenor.Office.SwExcel.Application.KillAllDeadInstances()

        If Not strErrorMsg = String.Empty Then MessageBox.Show(Aldenor.Types.SwString.StrSqlErrorMsg("Unable to run report", strErrorMsg, strCmdWhere))

    End Sub
    ''' <summary>
    ''' Returns an empty string on success, otherwise the error text. dt is passed ByRef so the
    ''' caller receives the queried table.
    ''' </summary>
    Private Function RunTacComparisonReport(ByVal strCmd As String, ByVal strSaveAsFullPath As String, _
                                            ByVal listColumnsToFormatAsText As List(Of String), ByRef dt As DataTable) As String

        Dim strErrorMsg As String = String.Empty

        ' Retrieve data
        Dim swDb As New SwDbConnection(SwDbNetProvider.ApplicationSqlConnection, gDsGlobals.Application.IniFile.ReadEntry("database", "TacReports", "", False))
        ' A Nothing table is treated as failure, and the message filled in by this call is
        ' returned at once, before any Excel work starts.
        dt = swDb.ExecuteDataTable(strCmd, "Data", strErrorMsg)
        If dt Is Nothing Then
            Return strErrorMsg
        End If

        'Create the csv from the data
        Dim strCsvText As String = SwDataTable.ToCsvString(dt, listColumnsToFormatAsText)

        'Use the CSV to fill a new workbook
        Dim wb As Microsoft.Office.Interop.Excel.Workbook
        ' strErrorMsg is passed again here, so the message returned at the end comes from this
        ' call rather than the query.
        wb = Aldenor.Office.SwExcel.Application.OpenCsvFromString(strCsvText, ApplicationPathWithTrailingSlash() & "Temp\PartReport.csv", strErrorMsg)

        'Format the new workbook
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Aldenor.Office.SwExcel.Workbook.GetActiveWorksheet(wb)
        ' The CSV sheet is read before the default sheets are removed, so ws still points at the
        ' data.
        Aldenor.Office.SwExcel.Workbook.DeleteDefaultWorksheets(wb)
        Aldenor.Office.SwExcel.ManualReports.SetPageSetup(ws, Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape)
        Aldenor.Office.SwExcel.ManualReports.CsvBoldHeadingRow(ws, 1, True)
        ' Fits columns 1 through the number of data columns.
        Aldenor.Office.SwExcel.Range.AutoFitColumns(ws, 1, dt.Columns.Count, 100, False)

        ' The sheet is named from the file-name part of the save path.
        Aldenor.Office.SwExcel.Worksheet.SetWorksheetName(ws, FileSpecFileName(strSaveAsFullPath))

        'Save the new workbook
        Aldenor.Office.SwExcel.Workbook.SaveAs(wb, strSaveAsFullPath, True)

        'Make the workbook visible
        wb.Application.Visible = True

        ' Return the error message or blank if an error was not reported.
        Return strErrorMsg
    End Function
#End Region


#Region "Report - Next DELIVERY 9"
    ''' <summary>
    ''' Builds per-category Min, Max, Avg, Std Dev and SD/Avg rows for task columns 1 to 19 and
    ''' opens them in Excel. Query failures jump to DoFinalCleanup, so the hourglass is always
    ''' cleared and the error is shown.
    ''' </summary>
    Private Sub btnRunDsSoccTaskRates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunDsSoccTaskRates.Click

        Dim strErrorMsg As String = String.Empty
        Dim strCmd As String = String.Empty

        HourglassOn(Me)
        Dim swDbDs As New SwDbConnection(SwDbNetProvider.ApplicationSqlConnection, gDsGlobals.Application.IniFile.ReadEntry("database", "TacReports", "", False))

        strCmd = "SELECT DISTINCT Category FROM PartsDs ORDER BY Category"

        Dim dtCategories As DataTable = swDbDs.ExecuteDataTable(strCmd, "Categories", strErrorMsg)
        ' On failure strErrorMsg holds the query error, which is displayed at DoFinalCleanup.
        If dtCategories Is Nothing Then GoTo DoFinalCleanup

        strCmd = "SELECT * FROM PartsInDsWithSoccTaskValues"
        Dim dtParts As DataTable = swDbDs.ExecuteDataTable(strCmd, "Parts", strErrorMsg)
        If dtParts Is Nothing Then GoTo DoFinalCleanup

        ' Index 0 is blank so task numbers 1 to 19 index the array directly; task 1 gets the
        ' header "Task1 (DS)".
        Dim arrTaskTypeLetters() As String = {"", "DS", "DM", "DR", "PS", "PP", "PM", "TS", "TH", "SE", "SM", "EC", "EW", "ED", "ET", "ES", "MP", "MD", "MT", "MS"}

        Dim strSb As New System.Text.StringBuilder
        strSb.Append("Category,Count,Function")
        For intTaskNum As Integer = 1 To 19
            strSb.Append(",Task" & intTaskNum & " (" & arrTaskTypeLetters(intTaskNum) & ")")
        Next
        strSb.AppendLine()

        ' Bounds 0 to 20; only indices 1 to 19 are used.
        Dim arrTaskMin(20) As Double
        Dim arrTaskMax(20) As Double
        Dim arrTaskSum(20) As Double
        Dim arrTaskList(20) As List(Of Double)
        Dim arrTaskSd(20) As Double
        Dim arrTaskAvg(20) As Double


        Dim dvParts As New DataView(dtParts)


        ' Each category with parts adds five lines, tagged in the Function column and each
        ' starting with the category and its row count, then a blank line.
        For Each drCategories As DataRow In dtCategories.Rows
            ' The filter doubles single quotes, so a category named A'B becomes the filter
            ' Category = 'A''B'.
            Dim strCategory As String = GetStringValue(drCategories, "Category")

            'Set the data view criteria
            dvParts.RowFilter = "Category = '" & strCategory.Replace("'", "''") & "'"


            'Initialize the arrays
            For intTaskNum As Integer = 1 To 19
                ' Starting min at MaxValue and max at MinValue makes the first value replace both.
                ' All accumulators are reset for each category.
                arrTaskMin(intTaskNum) = Double.MaxValue
                arrTaskMax(intTaskNum) = Double.MinValue
                arrTaskSum(intTaskNum) = 0
                arrTaskList(intTaskNum) = New List(Of Double)
                arrTaskSd(intTaskNum) = 0
            Next


            Dim intRowCount As Integer = dvParts.Count
            ' The reset above has already run, and a category with no parts adds no lines to the
            ' CSV.
            If intRowCount = 0 Then Continue For
            For Each drvParts As DataRowView In dvParts
                Dim drParts As DataRow = drvParts.Row


                Dim dblTask As Double
                For intTaskNum As Integer = 1 To 19

                    ' Reads the columns P_TASK1 through P_TASK19 in turn.
                    dblTask = GetDoubleValue(drParts, "P_TASK" & intTaskNum.ToString())

                    'Update the min, max and sum
                    arrTaskMin(intTaskNum) = Math.Min(arrTaskMin(intTaskNum), dblTask)
                    arrTaskMax(intTaskNum) = Math.Max(arrTaskMax(intTaskNum), dblTask)
                    arrTaskSum(intTaskNum) += dblTask

                    'Set the data for the standard deviation
                    arrTaskList(intTaskNum).Add(dblTask)
                Next
            Next


            'Set the average
            For intTaskNum As Integer = 1 To 19
                ' Double division; a category with no matching rows is skipped above, so the
                ' count here is never zero. The average must be set before the standard
                ' deviation, which is passed it.
                arrTaskAvg(intTaskNum) = arrTaskSum(intTaskNum) / intRowCount
                ' The per-task list of values gathered in the row loop feeds the deviation
                ' together with the average.
                arrTaskSd(intTaskNum) = Aldenor.Types.SwDouble.StandardDeviation(arrTaskList(intTaskNum), arrTaskAvg(intTaskNum))
            Next


            'Format and append the row data
            strSb.Append(strCategory & "," & intRowCount.ToString() & ",Min")
            For intTaskNum As Integer = 1 To 19
                strSb.Append("," & Aldenor.Types.SwDouble.Format(arrTaskMin(intTaskNum), "0.00"))
            Next
            strSb.AppendLine()
            strSb.Append(strCategory & "," & intRowCount.ToString() & ",Max")
            For intTaskNum As Integer = 1 To 19
                strSb.Append("," & Aldenor.Types.SwDouble.Format(arrTaskMax(intTaskNum), "0.00"))
            Next
            strSb.AppendLine()
            strSb.Append(strCategory & "," & intRowCount.ToString() & ",Avg")
            For intTaskNum As Integer = 1 To 19
                strSb.Append("," & Aldenor.Types.SwDouble.Format(arrTaskAvg(intTaskNum), "0.00"))
            Next
            strSb.AppendLine()
            strSb.Append(strCategory & "," & intRowCount.ToString() & ",Std Dev")
            For intTaskNum As Integer = 1 To 19
                strSb.Append("," & Aldenor.Types.SwDouble.Format(arrTaskSd(intTaskNum), "0.00"))
            Next
            strSb.AppendLine()
            strSb.Append(strCategory & "," & intRowCount.ToString() & ",SD v Avg")
            For intTaskNum As Integer = 1 To 19
                ' A zero average leaves the cell empty instead of dividing by it. For example, SD
                ' 1.5 and average 3 give 0.50.
                If arrTaskAvg(intTaskNum) = 0 Then
                    strSb.Append(",")
                Else
                    strSb.Append("," & Aldenor.Types.SwDouble.Format(arrTaskSd(intTaskNum) / arrTaskAvg(intTaskNum), "0.00"))
                End If
            Next
            strSb.AppendLine()
            ' The extra blank line separates one category's block from the next.
            strSb.AppendLine()
        Next


        'Use the CSV to fill a new workbook
        Dim wb As Microsoft.Office.Interop.Excel.Workbook
        ' Uses the same temporary CSV path as the merged report. This report is shown but never
        ' saved.
        wb = Aldenor.Office.SwExcel.Application.OpenCsvFromString(strSb.ToString(), ApplicationPathWithTrailingSlash() & "Temp\PartReport.csv", strErrorMsg)

        'Format the new workbook
        Dim ws As Microsoft.Office.Interop.Excel.Worksheet = Aldenor.Office.SwExcel.Workbook.GetActiveWorksheet(wb)
        Aldenor.Office.SwExcel.Workbook.DeleteDefaultWorksheets(wb)
        Aldenor.Office.SwExcel.ManualReports.SetPageSetup(ws, Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape)
        Aldenor.Office.SwExcel.ManualReports.CsvBoldHeadingRow(ws, 1, True)
        ' Fits columns 1 through the column count of the parts table.
        Aldenor.Office.SwExcel.Range.AutoFitColumns(ws, 1, dtParts.Columns.Count, 100, False)

        'Make the workbook visible
        wb.Application.Visible = True

' Reached both after a normal run and by GoTo after a failed query.
DoFinalCleanup:
        HourglassOff(Me)


        If Not strErrorMsg = String.Empty Then
            MessageBox.Show(strErrorMsg)

        End If

    End Sub
#End Region


    ''' <summary>
    ''' Part kinds numbered 1 to 3.
    ''' </summary>
    Public Enum GenerateSoccLItmPartType
        ValveBody = 1
        VlvActuator = 2
        VlvAssy = 3
    End Enum

    ''' <summary>
    ''' Holds the field values for one generated part. Fields start with defaults, and the
    ''' constructor replaces the part number, bitmap, list price, submittal PDF, date, editor,
    ''' custom code, tested flag and descriptions.
    ''' </summary>
    Public Class GenerateSoccLItmParameters

        Public strP_PART_NR As String = ""
        Public strP_BITMAP As String = String.Empty
        Public dblP_LIST As Double = 0
        Public strDescription As String
        Public strDescriptionShort As String
        Public strPdfSubmittal As String = String.Empty
        Public strPdfOther As String = String.Empty
        ''' <summary>
        ''' The tested flag is kept as the text "TRUE" or "FALSE", not as a Boolean.
        ''' </summary>
        Public strP_TestedPN As String = "FALSE"
        Public strP_EDITEDBY As String = "ALDENOR"
        Public strP_CUSCODE As String = "SWT-0701"
        Public strP_DBDATE As String = ""

        Public boolIsDamperActuator As Boolean = False
        Public strP_VLVSIZ As String = "0"
        Public strP_VLVCV As String = "0"
        Public strP_VLVbodPN As String = ""
        Public strP_VLVactPN As String = ""
        Public strP_VLVlnkPN As String = ""
        Public strP_VLVposPN As String = ""
        Public strP_VLVacsPN As String = ""
        Public strP_VLVactSR As String = ""
        Public dblP_VLVSUpsi15 As Double
        Public dblP_VLVSUpsi20 As Double
        Public dblP_VLVSDpsi15 As Double
        Public dblP_VLVSDpsi20 As Double
        Public strP_IOtype As String = "0"

        Public strP_TERMAMT As String = ""
        ''' <summary>
        ''' Bounds 0 to 20. The constructor sets 1 to 20 to empty strings, and index 0 stays
        ''' Nothing.
        ''' </summary>
        Public strP_TERM(20) As String


        ''' <summary>
        ''' Indexed by size code: code 0 gives 0 and code 5 gives 25. The 27 entries cover codes 0
        ''' to 26.
        ''' </summary>
        Private ValveBodySizeToMm() As Integer = {0, 10, 15, 17, 20, 25, 32, 40, 50, 65, 75, 85, 100, 125, 150, 200, 250, 300, 350, 400, 450, 500, 550, 600, 650, 700, 750}

        Public Sub New(ByVal dtEditDate As Date, ByVal strEditedBy As String, ByVal strCustomCode As String, _
                        ByVal strMfgPartNumber As String, _
                        ByVal strDescription60 As String, ByVal strDescription30 As String, _
                        ByVal strSoccBitmap As String, ByVal dblMfgListPrice As Double, _
                        ByVal strPdfSubmittalFileName As String, ByVal boolIsTestedPart As Boolean)

            'Init terms
            For intIndex As Integer = 1 To 20
                strP_TERM(intIndex) = String.Empty
            Next

            strP_PART_NR = strMfgPartNumber
            strP_BITMAP = strSoccBitmap
            dblP_LIST = dblMfgListPrice
            strPdfSubmittal = strPdfSubmittalFileName
            ' The edit date is stored as text, formatted by SwDate.Format with the pattern
            ' "mm/dd/yyyy".
            strP_DBDATE = Aldenor.Types.SwDate.Format(dtEditDate, "mm/dd/yyyy")
            strP_EDITEDBY = strEditedBy
            strP_CUSCODE = strCustomCode
            ' Converts the Boolean into the text form that the field's default "FALSE" also uses.
            strP_TestedPN = Aldenor.Types.SwString.IIf(boolIsTestedPart, "TRUE", "FALSE")
            strDescription = strDescription60
            strDescriptionShort = strDescription30
        End Sub

        ''' <summary>
        ''' Codes of 100 or more are actuator sizes and are reduced by 100 first, so 105 and 5 both
        ''' give "25". A code that lands outside 0 to 26 raises IndexOutOfRangeException.
        ''' </summary>
        Public Sub SetSoccValveSize(ByVal intDsValveBodySizeCode As Integer)
            If intDsValveBodySizeCode >= 100 Then
                'Actuator Sizes
                intDsValveBodySizeCode -= 100
            End If
            strP_VLVSIZ = Me.ValveBodySizeToMm(intDsValveBodySizeCode).ToString()
        End Sub

    End Class


    ''' <summary>
    ''' Tracks one PDF file name: the first full path found, how many times the file occurred, and
    ''' four flags, indexed 0 to 3, for the categories it appears in.
    ''' </summary>
    Private Class ValidatePdfHashTableEntry
        Public PdfFileName As String
        Public PdfFoundFullPath As String   ' First file found in this category
        Public OccurrenceCount As Integer
        Public IsInCategory(3) As Boolean
    End Class

End Class
