' Stands in for the maker's DseReports report engine (written from its callers). A report template
' is a workbook (Excel stand-in format) whose first visible sheet is the report page, with hidden
' sheets for its sections: "H" header (once), "D" detail (once per data row), "F" footer (once),
' and "X" the report definition as XML text down column A (see DseXNode). Section cells hold text
' with {FieldName} markers; a cell that is only a marker takes the value itself. Built-in fields:
' {ReportDate}, {ReportName}, {RecordCount}. RunReport copies the template into a new workbook and
' fills the report page from the data (a DataTable, DataView or ADO recordset).
Imports System.Text.RegularExpressions
Imports Excel = Microsoft.Office.Interop.Excel

Namespace Aldenor.Office.DseReports

    <Flags()> Public Enum DseReportFlags
        [Default] = 0
        ' Excel redraws while the report is generated and stays in view.
        ScreenUpdateOn = 1
        ' Reads an ADO recordset on from its current record instead of from its first.
        UseCurrentValueList = 2
        ' Saves the report beside its template as "<template name> <date time>.xls".
        SaveFileOnNewFileName = 4
        ' Closes the report and its Excel when done.
        CloseWhenComplete = 8
    End Enum

    Public Class DseReportRunReportEventArgs
        Inherits EventArgs

        Private mobjSection As DseSection
        Public Property WasHandled As Boolean

        Public Sub New(ByVal objSection As DseSection)
            mobjSection = objSection
        End Sub

        Public ReadOnly Property Section As DseSection
            Get
                Return mobjSection
            End Get
        End Property
    End Class

    ' Rows of a sheet: a template section, or the rows a section generated on the report page.
    Public Class DseSection

        Private mstrName As String
        Private mobjWorksheet As Excel.Worksheet
        Private mintFirstRow, mintRowCount As Integer
        Private mxnRoot As DseXNode

        Friend Sub New(ByVal strName As String, ByVal ws As Excel.Worksheet, ByVal intFirstRow As Integer, ByVal intRowCount As Integer)
            mstrName = strName
            mobjWorksheet = ws
            mintFirstRow = intFirstRow
            mintRowCount = intRowCount
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return mstrName
            End Get
        End Property

        Public ReadOnly Property Worksheet As Excel.Worksheet
            Get
                Return mobjWorksheet
            End Get
        End Property

        Public ReadOnly Property FirstRow As Integer
            Get
                Return mintFirstRow
            End Get
        End Property

        Public ReadOnly Property RowCount As Integer
            Get
                Return mintRowCount
            End Get
        End Property

        ' The node tree written as XML down column A of the section; Nothing when it holds none.
        Public ReadOnly Property Root As DseXNode
            Get
                If mxnRoot Is Nothing AndAlso mintRowCount > 0 Then
                    Dim sb As New System.Text.StringBuilder
                    For intRow As Integer = mintFirstRow To mintFirstRow + mintRowCount - 1
                        sb.AppendLine(mobjWorksheet.Cells(intRow, 1).Text)
                    Next
                    If sb.ToString.TrimStart.StartsWith("<") Then mxnRoot = DseXNode.FromXml(sb.ToString)
                End If
                Return mxnRoot
            End Get
        End Property

    End Class

    Public Class DseReport

        Private Shared ReadOnly mrxField As New Regex("\{([^{}]+)\}")
        Private mdicSections As New Dictionary(Of String, DseSection)(StringComparer.OrdinalIgnoreCase)
        Private mdtData As DataTable
        Private mxlReport As Excel.Workbook

        Public Property TemplateFileName As String = ""
        Public Property xlTemplate As Excel.Workbook
        Public Property DataView As DataView
        ' An ADO recordset (read by its Fields, EOF, MoveFirst and MoveNext).
        Public Property DataRecordset As Object

        Public Event OnDetailSectionGenerate(ByVal sender As Object, ByVal e As DseReportRunReportEventArgs)
        Public Event AfterHeaderSectionGenerate(ByVal sender As Object, ByVal e As DseReportRunReportEventArgs)

        Public Sub New()
        End Sub

        Public Sub New(ByVal strTemplateFileName As String, ByVal dtData As DataTable)
            TemplateFileName = strTemplateFileName
            mdtData = dtData
        End Sub

        ' Runs a report of the rows of dtData on the template.
        Public Shared Function RunReport(ByVal strTemplateFileName As String, ByVal dtData As DataTable, ByVal blnScreenUpdateOn As Boolean) As Excel.Workbook
            Dim dseRpt As New DseReport(strTemplateFileName, dtData)
            Return dseRpt.RunReport(If(blnScreenUpdateOn, DseReportFlags.ScreenUpdateOn, DseReportFlags.Default))
        End Function

        ' Opens the template (in xlApp, or in a new hidden Excel when Nothing) as xlTemplate and
        ' reads its sections. Leaves xlTemplate Nothing when the file can't be opened.
        Public Function LoadTemplate(ByVal xlApp As Excel.Application) As String
            Dim blnNewApp As Boolean = xlApp Is Nothing
            If blnNewApp Then xlApp = New Excel.Application
            mdicSections.Clear()
            Try
                xlTemplate = xlApp.Workbooks.Open(TemplateFileName, , True)
            Catch ex As Exception
                xlTemplate = Nothing
                If blnNewApp Then xlApp.Quit()
                Return "Unable to open the report template '" & TemplateFileName & "': " & ex.Message
            End Try
            For Each ws As Excel.Worksheet In xlTemplate.Worksheets
                If ws.Visible <> Excel.XlSheetVisibility.xlSheetVisible Then
                    mdicSections(ws.Name) = New DseSection(ws.Name, ws, 1, LastUsedRow(ws))
                End If
            Next
            Return ""
        End Function

        ' A section of the template by name; Nothing when it has none.
        Public Function GetSection(ByVal strName As String) As DseSection
            If mdicSections.Count = 0 AndAlso xlTemplate Is Nothing Then LoadTemplate(Nothing)
            Dim objSection As DseSection = Nothing
            mdicSections.TryGetValue(strName, objSection)
            Return objSection
        End Function

        ' Generates the report in a new workbook and returns it (Nothing when the template can't be read).
        Public Function RunReport(ByVal enmFlags As DseReportFlags) As Excel.Workbook
            Dim strError As String = ""
            If xlTemplate Is Nothing Then strError = LoadTemplate(Nothing)
            If strError <> "" Then
                MessageBox.Show(strError, "Report Engine", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return Nothing
            End If

            Dim xlApp As Excel.Application = xlTemplate.Application
            xlApp.ScreenUpdating = (enmFlags And DseReportFlags.ScreenUpdateOn) <> 0
            mxlReport = xlApp.Workbooks.Add(xlTemplate.FullName)
            For Each ws As Excel.Worksheet In mxlReport.Worksheets
                If ws.Visible <> Excel.XlSheetVisibility.xlSheetVisible Then ws.Delete()
            Next
            Dim wsReport As Excel.Worksheet = mxlReport.ActiveSheet

            Dim lstRows As List(Of DataRow) = GetDataRows((enmFlags And DseReportFlags.UseCurrentValueList) <> 0)
            Dim dicBuiltIn As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            dicBuiltIn("ReportDate") = Now.ToShortDateString
            dicBuiltIn("ReportName") = System.IO.Path.GetFileNameWithoutExtension(TemplateFileName.Replace("\"c, "/"c))
            dicBuiltIn("RecordCount") = CDbl(lstRows.Count)

            Dim objHeader As DseSection = GenerateSection("H", Nothing, dicBuiltIn)
            RaiseEvent AfterHeaderSectionGenerate(Me, New DseReportRunReportEventArgs(objHeader))

            Dim e As New DseReportRunReportEventArgs(GetSection("D"))
            RaiseEvent OnDetailSectionGenerate(Me, e)
            If Not e.WasHandled Then
                For Each dr As DataRow In lstRows
                    GenerateSection("D", dr, dicBuiltIn)
                Next
            End If
            GenerateSection("F", Nothing, dicBuiltIn)
            wsReport.Activate()

            xlApp.ScreenUpdating = True
            xlTemplate.Close(False)
            xlTemplate = Nothing

            If (enmFlags And DseReportFlags.SaveFileOnNewFileName) <> 0 Then
                mxlReport.SaveAs(NewReportFileName())
            End If
            If (enmFlags And DseReportFlags.CloseWhenComplete) <> 0 Then
                mxlReport.Close(False)
                xlApp.Quit()
            ElseIf (enmFlags And DseReportFlags.ScreenUpdateOn) <> 0 Then
                xlApp.Visible = True
            End If
            Return mxlReport
        End Function

        ' Appends a copy of the template section below what the report page holds and fills it
        ' from dr; returns where it went. A handler of OnDetailSectionGenerate calls this for
        ' the detail lines it makes itself.
        Public Function GenerateSection(ByVal strName As String, ByVal dr As DataRow, ByVal dicValues As IDictionary) As DseSection
            If mxlReport Is Nothing Then Return Nothing
            Dim wsReport As Excel.Worksheet = mxlReport.ActiveSheet
            Dim intRow As Integer = LastUsedRow(wsReport) + 1
            Dim objTemplate As DseSection = GetSection(strName)
            If objTemplate Is Nothing OrElse objTemplate.RowCount = 0 Then Return New DseSection(strName, wsReport, intRow, 0)
            Dim wsTemplate As Excel.Worksheet = objTemplate.Worksheet
            Dim intLastColumn As Integer = wsTemplate.UsedRange.Column + wsTemplate.UsedRange.Columns.Count - 1
            For intR As Integer = 0 To objTemplate.RowCount - 1
                For intC As Integer = 1 To intLastColumn
                    Dim rngFrom As Excel.Range = wsTemplate.Cells(objTemplate.FirstRow + intR, intC)
                    Dim rngTo As Excel.Range = wsReport.Cells(intRow + intR, intC)
                    rngTo.Value = rngFrom.Value
                    If CBool(rngFrom.Font.Bold) Then rngTo.Font.Bold = True
                Next
            Next
            Dim objSection As New DseSection(strName, wsReport, intRow, objTemplate.RowCount)
            FillInFieldValues(objSection, dr, dicValues)
            Return objSection
        End Function

        ' Puts the values of dr's columns (and of dicValues' keys) in place of the {Field}
        ' markers of the section's cells; markers of other names stay.
        Public Sub FillInFieldValues(ByVal objSection As DseSection, ByVal dr As DataRow, ByVal dicValues As IDictionary)
            If objSection Is Nothing Then Return
            Dim ws As Excel.Worksheet = objSection.Worksheet
            Dim intLastColumn As Integer = ws.UsedRange.Column + ws.UsedRange.Columns.Count - 1
            For intRow As Integer = objSection.FirstRow To objSection.FirstRow + objSection.RowCount - 1
                For intCol As Integer = 1 To intLastColumn
                    Dim rng As Excel.Range = ws.Cells(intRow, intCol)
                    Dim strText As String = TryCast(rng.Value, String)
                    If strText Is Nothing OrElse Not mrxField.IsMatch(strText) Then Continue For
                    Dim m As Match = mrxField.Match(strText)
                    Dim objValue As Object = Nothing
                    If m.Length = strText.Length Then
                        If TryGetFieldValue(m.Groups(1).Value, dr, dicValues, objValue) Then rng.Value = objValue
                    Else
                        rng.Value = mrxField.Replace(strText, Function(mf As Match) If(TryGetFieldValue(mf.Groups(1).Value, dr, dicValues, objValue), Excel.Worksheet.CellText(objValue), mf.Value))
                    End If
                Next
            Next
        End Sub

        Private Shared Function TryGetFieldValue(ByVal strField As String, ByVal dr As DataRow, ByVal dicValues As IDictionary, ByRef objValue As Object) As Boolean
            If dr IsNot Nothing AndAlso dr.Table.Columns.Contains(strField) Then
                objValue = dr(strField)
                If TypeOf objValue Is DBNull Then objValue = Nothing
                Return True
            End If
            If dicValues IsNot Nothing AndAlso dicValues.Contains(strField) Then
                objValue = dicValues(strField)
                Return True
            End If
            Return False
        End Function

        ' The last used row of a sheet, 0 when it is empty (a section runs from row 1 to it).
        Private Shared Function LastUsedRow(ByVal ws As Excel.Worksheet) As Integer
            Dim rng As Excel.Range = ws.UsedRange
            If rng.Value Is Nothing Then Return 0
            Return rng.Row + rng.Rows.Count - 1
        End Function

        Private Function GetDataRows(ByVal blnFromCurrentRecord As Boolean) As List(Of DataRow)
            If DataView IsNot Nothing Then Return DataView.Cast(Of DataRowView).Select(Function(drv) drv.Row).ToList()
            If DataRecordset IsNot Nothing Then mdtData = RecordsetToTable(DataRecordset, blnFromCurrentRecord)
            If mdtData Is Nothing Then Return New List(Of DataRow)
            Return mdtData.Rows.Cast(Of DataRow).Where(Function(dr) dr.RowState <> DataRowState.Deleted).ToList()
        End Function

        Private Shared Function RecordsetToTable(ByVal rs As Object, ByVal blnFromCurrentRecord As Boolean) As DataTable
            Dim dt As New DataTable("Recordset")
            For i As Integer = 0 To CInt(rs.Fields.Count) - 1
                dt.Columns.Add(CStr(rs.Fields(i).Name), GetType(Object))
            Next
            If Not blnFromCurrentRecord AndAlso Not (CBool(rs.BOF) AndAlso CBool(rs.EOF)) Then rs.MoveFirst()
            Do While Not CBool(rs.EOF)
                Dim objValues(dt.Columns.Count - 1) As Object
                For i As Integer = 0 To dt.Columns.Count - 1
                    objValues(i) = rs.Fields(i).Value
                Next
                dt.Rows.Add(objValues)
                rs.MoveNext()
            Loop
            Return dt
        End Function

        ' Beside the template, named after it and the time.
        Private Function NewReportFileName() As String
            Dim strTemplate As String = System.IO.Path.GetFullPath(Aldenor.IO.SwFile.NativePath(TemplateFileName))
            Dim strBase As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(strTemplate), _
                System.IO.Path.GetFileNameWithoutExtension(strTemplate) & " " & Now.ToString("yyyy-MM-dd HH-mm-ss"))
            Dim strFile As String = strBase & ".xls"
            Dim intN As Integer = 1
            Do While File.Exists(strFile)
                intN += 1
                strFile = strBase & " (" & intN.ToString & ").xls"
            Loop
            Return strFile
        End Function

    End Class

End Namespace
