' A dialog that lets the user choose which files or area systems feed the reports, lists the PDF
' files their parts refer to, and then prints the checked PDFs, copies them to a folder or adds
' them to a zip file, with an optional Excel part list. The selection radio buttons and pickers
' set the IsDsreInReport flags in the project database through UpdateIsDsreInReport, which then
' rebuilds the list through PopulatePdfFileListView. That method groups the sorted part rows into
' PdfFileListEntry values stored in each item's Tag, and keeps the sorted view in the DataView
' property for the report step in btnPrintCopy_Click. The output folder and zip path are stored as
' project parameters. mboolIsInitializing keeps the list from being built during Load until the
' PDF version combo has its first value.
Option Explicit On
Option Strict On

Imports Aldenor.Data.SwDataRow
Imports Aldenor.Windows.Forms.SwListView
Imports Aldenor.Utilities.SwUtilities
Imports Aldenor.Types.SwString
Imports Aldenor.Office.SwExcel
Imports Aldenor.Office.DseReports
Imports Aldenor.IO.SwFile
Imports Aldenor.IO.SwZipFile
Imports Aldenor.IO
Imports Aldenor.Types
Imports Aldenor.Office
Imports Excel = Microsoft.Office.Interop.Excel

Public Class frmPdfReports
    ''' <summary>
    ''' One list view line: a run of adjacent rows in the sorted DataView that share both PdfToUse
    ''' and PdfFound. DataViewRowNumberStart and RowCount locate that run in the view, and the whole
    ''' structure is kept in the ListViewItem's Tag.
    ''' </summary>
    Private Structure PdfFileListEntry
        Public PdfFileName As String
        Public DataViewRowNumberStart As Integer
        Public RowCount As Integer
        Public PdfFound As String
    End Structure

    ''' <summary>
    ''' Chosen from the action radio buttons in btnPrintCopy_Click; Print is the fallback when
    ''' neither copy nor zip is checked.
    ''' </summary>
    Private Enum PdfFileAction
        Print = 1
        CopyToFolder = 2
        CreateZipFile = 3
    End Enum

    ''' <summary>
    ''' Holds the view built by the latest PopulatePdfFileListView that got past its query, sorted
    ''' by PdfFound then PartNumber; btnPrintCopy_Click builds its report from this view's Table, so
    ''' it is Nothing until the list has been filled once.
    ''' </summary>
    Private mvarDataView As DataView
    Public Property DataView() As DataView
        Get
            Return mvarDataView
        End Get
        Set(ByVal Value As DataView)
            mvarDataView = Value
        End Set
    End Property

    ''' <summary>
    ''' True only inside Load, so that the list refreshes reached through
    ''' SetSelectedFileAndSystemCounts and the combo index change return at once instead of building
    ''' the list several times.
    ''' </summary>
    Private mboolIsInitializing As Boolean

    Private Sub frmPdfReports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mboolIsInitializing = True

        gDsGlobals.LoadDialogParametersFromIni(Me)

        ' Enabling runs after the ini load, so it follows the radio button states that load leaves
        ' behind.
        EnableSelectionControls()
        EnableActionControls()

        ' Besides filling the count labels, this rewrites the IsDsreInReport flags; the list
        ' refresh it triggers is skipped because the initializing flag is set.
        SetSelectedFileAndSystemCounts()

        LoadParametersFromProject()
        ' Setting the index can raise SelectedIndexChanged, whose refresh is also skipped while
        ' initializing.
        cbxPdfVersion.SelectedIndex = 0

        mboolIsInitializing = False

        ' The one real build of the list, done once the PDF version is known.
        PopulatePdfFileListView()
    End Sub

    ''' <summary>
    ''' Reads the saved output folder and zip path from the project parameter table. When a value is
    ''' empty, only a default start location (the project root) is given to the picker, so no
    ''' destination is chosen and the copy or zip action stays disabled until the user picks one.
    ''' </summary>
    Private Sub LoadParametersFromProject()
        Dim objDsDb As New ProjectDbParameterTable(gDsGlobals)
        Dim strPdfReportsOutputFolder As String
        Dim strPdfReportsOutputZipFile As String

        strPdfReportsOutputFolder = objDsDb.GetParameterValue("PdfReportsOutputFolder", 0)
        If strPdfReportsOutputFolder <> "" Then
            Me.fnbCopyToFolder.FolderName = strPdfReportsOutputFolder
        Else
            Me.fnbCopyToFolder.DefaultRootFolderName = gDsGlobals.Project.ProjectRootPath
        End If

        strPdfReportsOutputZipFile = objDsDb.GetParameterValue("PdfReportsOutputZipFile", 0)
        If strPdfReportsOutputZipFile <> "" Then
            Me.fnbZipFile.FileName = strPdfReportsOutputZipFile
        Else
            Me.fnbZipFile.FolderName = gDsGlobals.Project.ProjectRootPath
        End If
    End Sub

    ''' <summary>
    ''' Counts the VsdFiles and VsdSystems rows flagged IsDsreSelected and shows them in the two
    ''' labels. Any database error jumps to Cleanup with the labels left unchanged, and
    ''' UpdateIsDsreInReport runs only when both counts succeeded. The message is returned, but Load
    ''' ignores it.
    ''' </summary>
    Private Function SetSelectedFileAndSystemCounts() As String
        Dim boolWasOpen As Boolean
        Dim strErrorMessage As String
        Dim objDB As ProjectDb
        Dim objDbCommand As Aldenor.Data.SwDbCommand
        Dim strSQL As String
        Dim lngIsDsreSelectedFileCount As Integer
        Dim lngIsDsreSelectedSystemCount As Integer

        objDB = New ProjectDb(gDsGlobals)
        ' boolWasOpen records whether the connection was already open, and DbClose receives it;
        ' each database method here follows this open and close pairing.
        objDbCommand = objDB.DbOpen(boolWasOpen, strErrorMessage)
        If objDbCommand Is Nothing Then GoTo Cleanup

        strSQL = "SELECT Count(*) AS DsreSelectedFileCount FROM VsdFiles " & _
            "WHERE IsDsreSelected = True"
        ' Errors come back through strErrorMessage rather than as exceptions, which is why every
        ' call is followed by a check of that string.
        lngIsDsreSelectedFileCount = CInt(objDbCommand.ExecuteScalar(strSQL, strErrorMessage))
        If strErrorMessage <> "" Then GoTo Cleanup

        strSQL = "SELECT Count(*) AS DsreSelectedSystemCount FROM VsdSystems " & _
            "WHERE IsDsreSelected = True"
        lngIsDsreSelectedSystemCount = CInt(objDbCommand.ExecuteScalar(strSQL, strErrorMessage))
        If strErrorMessage <> "" Then GoTo Cleanup

        UpdateIsDsreInReport()

        lblSelectFiles.Text = "There " & StrIsArePlural(lngIsDsreSelectedFileCount, "file") _
            & " selected"
        lblSelectSystems.Text = "There " & StrIsArePlural(lngIsDsreSelectedSystemCount, "system") _
            & " selected"

Cleanup:
        objDB.DbClose(boolWasOpen)
        Return strErrorMessage
    End Function

    Private Sub frmPdfReports_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' Ends Excel instances that the library treats as dead, since the report step opens Excel
        ' and may leave it running, then saves the dialog settings.
        SwExcel.Application.KillAllDeadInstances()
        gDsGlobals.SaveDialogParametersToIni(Me)
    End Sub

    ''' <summary>
    ''' Opens the file selector, which sets IsDsreSelected itself and also offers Excel files.
    ''' Cancel or a selector error leaves the flags and label untouched. Otherwise the report flags
    ''' are derived again from the new selection, which also rebuilds the list, and the label takes
    ''' the selector's count.
    ''' </summary>
    Private Sub btnSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnSelectFiles.Click
        Dim objFileSelector As New frmVsdSelector

        objFileSelector.Text = "Select Files To Include in Reports"
        objFileSelector.AutoSetIsDsreSelected = True
        objFileSelector.IncludeExcelFiles = True
        If objFileSelector.ShowDialog() = DialogResult.Cancel Then
            objFileSelector.Dispose()
            Exit Sub
        End If

        If objFileSelector.ErrorMessage <> "" Then
            MessageBox.Show(objFileSelector.ErrorMessage, "Reporting Engine", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            objFileSelector.Dispose()
            Exit Sub
        End If

        UpdateIsDsreInReport()

        lblSelectFiles.Text = "There " & StrIsArePlural(objFileSelector.SelectedFileCount, "file") _
            & " selected"
        If objFileSelector.SelectedFileCount = 0 Then objFileSelector.Dispose() : Exit Sub

        objFileSelector.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as the file picker, for areas and systems; no Excel option applies here.
    ''' </summary>
    Private Sub btnSelectAreaSystems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnSelectSystems.Click
        Dim objSystemSelector As New frmAreaSystemSelector

        objSystemSelector.Text = "Select Areas and Systems to Include in Reports"
        objSystemSelector.AutoSetIsDsreSelected = True
        If objSystemSelector.ShowDialog() = DialogResult.Cancel Then
            objSystemSelector.Dispose()
            Exit Sub
        End If

        If objSystemSelector.ErrorMessage <> "" Then
            MessageBox.Show(objSystemSelector.ErrorMessage, "Reporting Engine", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            objSystemSelector.Dispose()
            Exit Sub
        End If

        UpdateIsDsreInReport()

        lblSelectSystems.Text = "There " & StrIsArePlural(objSystemSelector.SelectedSystemCount, "system") _
            & " selected"
        objSystemSelector.Dispose()
    End Sub

    Private Sub optSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optSelectAll.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub otpSelectFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optSelectFiles.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub optSelectSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optSelectSystems.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    ''' <summary>
    ''' Any change of selection mode enables the matching picker and rewrites the report flags,
    ''' which rebuilds the list.
    ''' </summary>
    Private Sub OnSelectionRadioButtonCheckedChange()
        EnableSelectionControls()
        UpdateIsDsreInReport()
    End Sub

    Private Sub EnableSelectionControls()
        btnSelectSystems.Enabled = optSelectSystems.Checked
        lblSelectSystems.Enabled = optSelectSystems.Checked

        btnSelectFiles.Enabled = optSelectFiles.Checked
        lblSelectFiles.Enabled = optSelectFiles.Checked
    End Sub

    ''' <summary>
    ''' Runs a pair of stored queries chosen by the selection mode: All marks both files and
    ''' systems, Files uses the files' IsDsreSelected and resets systems, and Systems does the
    ''' reverse. The first failing query closes the database and returns its message without
    ''' rebuilding the list. When no option is checked, no query runs but the list is still rebuilt.
    ''' </summary>
    Private Function UpdateIsDsreInReport() As String
        Dim boolWasOpen As Boolean
        Dim strErrorMessage As String
        Dim objDB As ProjectDb
        Dim objDbCommand As Aldenor.Data.SwDbCommand

        objDB = New ProjectDb(gDsGlobals)
        objDbCommand = objDB.DbOpen(boolWasOpen, strErrorMessage)
        If objDbCommand Is Nothing Then GoTo Error_Cleanup

        If optSelectAll.Checked Then
            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdFiles_SetIsDsreInReport, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup

            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdSystems_SetIsDsreInReport, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup

        ElseIf optSelectFiles.Checked Then
            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdFiles_SetIsDsreInReportToIsDsreSelected, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup

            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdSystems_ResetIsDsreInReport, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup

        ElseIf optSelectSystems.Checked Then
            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdFiles_ResetIsDsreInReport, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup

            objDbCommand.ExecuteNonQuery(ProjectDb.qryVsdSystems_SetIsDsreInReportToIsDsreSelected, strErrorMessage)
            If strErrorMessage <> "" Then GoTo Error_Cleanup
        End If

        objDB.DbClose(boolWasOpen)
        ' The connection is closed before the rebuild, which opens its own connection.
        PopulatePdfFileListView()
        Return strErrorMessage

Error_Cleanup:
        objDB.DbClose(boolWasOpen)
        Return strErrorMessage
    End Function

    ''' <summary>
    ''' Every folder change is written to the project parameters at once; the returned error is
    ''' ignored. The Print/Copy button is then checked again, since copying needs a folder.
    ''' </summary>
    Private Sub fnbCopyToFolder_FolderNameChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles fnbCopyToFolder.FolderNameChanged
        Dim objDsDb As New ProjectDbParameterTable(gDsGlobals)
        Dim strErrorMessage As String

        strErrorMessage = objDsDb.SetParameterValue("PdfReportsOutputFolder", fnbCopyToFolder.FolderName, 0)
        EnablePrintCopyButton()
    End Sub

    ''' <summary>
    ''' Same as the folder handler, for the zip file path that the zip action needs.
    ''' </summary>
    Private Sub fnbZipFile_FileNameChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles fnbZipFile.FileNameChanged
        Dim objDsDb As New ProjectDbParameterTable(gDsGlobals)
        Dim strErrorMessage As String

        strErrorMessage = objDsDb.SetParameterValue("PdfReportsOutputZipFile", fnbZipFile.FileName, 0)
        EnablePrintCopyButton()
    End Sub

    ''' <summary>
    ''' The button caption follows the chosen action; if no action option is checked, the caption is
    ''' left as it was.
    ''' </summary>
    Private Sub OnActionRadioButtonCheckedChange()
        EnableActionControls()

        If optActionPrint.Checked Then
            btnPrintCopy.Text = "Print"
        ElseIf optActionCopy.Checked Then
            btnPrintCopy.Text = "Copy"
        ElseIf optActionZip.Checked Then
            btnPrintCopy.Text = "Generate Zip"
        End If

        EnablePrintCopyButton()
    End Sub

    Private Sub EnableActionControls()
        fnbZipFile.Enabled = optActionZip.Checked
        fnbCopyToFolder.Enabled = optActionCopy.Checked
    End Sub

    Private Sub optActionPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optActionPrint.CheckedChanged
        OnActionRadioButtonCheckedChange()
    End Sub

    Private Sub optActionCopy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optActionCopy.CheckedChanged
        OnActionRadioButtonCheckedChange()
    End Sub

    Private Sub optActionZip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles optActionZip.CheckedChanged
        OnActionRadioButtonCheckedChange()
    End Sub

    ''' <summary>
    ''' Builds the PDF list from the parts of the files and systems flagged for the report. The
    ''' query gives one row per resolved PDF name and part number. Each name is found on disk once,
    ''' and the rows are sorted and grouped into one list item per PDF. Returns "" at once while
    ''' initializing. A query error leaves the previous items in place.
    ''' </summary>
    Private Function PopulatePdfFileListView() As String
        Dim boolWasOpen As Boolean
        Dim objDB As ProjectDb
        Dim objDbCommand As Aldenor.Data.SwDbCommand
        Dim strErrorMessage As String
        Dim objPartsTable As DataTable
        Dim objDataView As DataView
        Dim intDataViewRowNumber As Integer
        Dim strPartsQuery As String
        Dim objPdfAlternatives As PdfView
        Dim colPdfAlternatives As Collection
        Dim strPdfVersion As String
        Dim strVsdPdfFileName As String
        Dim strShowOnBomCondition As String
        Dim strShowOnBomField As String
        Dim objRow As DataRow
        Dim strPdfToUse As String
        Dim strFoundPdfFile As String
        Dim objListItem As ListViewItem
        Dim objPdfReportEntry As PdfFileListEntry
        Dim strPartNumber As String
        Dim strDescriptionFound As String
        Dim intTableRowIndex As Integer

        If mboolIsInitializing Then Return ""

        Me.Cursor = Cursors.WaitCursor

        objDB = New ProjectDb(gDsGlobals)
        objDbCommand = objDB.DbOpen(boolWasOpen, strErrorMessage)
        If objDbCommand Is Nothing Then GoTo Error_Cleanup

        ' The combo index picks the PDF column to read; any other index, including -1 when nothing
        ' is selected, falls back to the PDF column.
        Select Case cbxPdfVersion.SelectedIndex
            Case 0
                strPdfVersion = "PDF"
            Case 1
                strPdfVersion = "PdfSubmittal"
            Case 2
                strPdfVersion = "PdfInstall"
            Case 3
                strPdfVersion = "PdfOther"
            Case Else
                strPdfVersion = "PDF"
        End Select

        ' Uses the chosen version column when it is not empty, otherwise the main PDF column. For
        ' example, with PdfSubmittal = '' and PDF = 'A.pdf' the row resolves to A.pdf.
        strVsdPdfFileName = "IIF(" & strPdfVersion & " <> '', " _
            & strPdfVersion & ", PDF)"
        strShowOnBomCondition = ""
        strShowOnBomField = ""

        ' ShowOnBom is added to the select and group lists as well as the HAVING filter, so that
        ' the filter has a grouped column to test.
        If chkExcludeIfNotShowOnBom.Checked Then
            strShowOnBomCondition = " AND ShowOnBom = True "
            strShowOnBomField = "ShowOnBom, "
        End If

        ' One row per distinct resolved PDF and part number, carrying the longest-sorting short
        ' description and an empty PDFFound column filled in below. Rows whose resolved name is
        ' empty are dropped by HAVING.
        strPartsQuery = "SELECT " & strVsdPdfFileName & " AS PdfToUse, " _
            & strShowOnBomField & "PartNumber, '' AS PDFFound, " _
            & "Max(DescriptionShort) AS DescriptionShort " _
            & "FROM qryVsdPartsForDsre GROUP BY " _
            & strVsdPdfFileName & ", " & strShowOnBomField & "PartNumber " _
            & "HAVING " & strVsdPdfFileName & " <> '' " & strShowOnBomCondition _
            & "ORDER BY " & strVsdPdfFileName & ", PartNumber"

        objPartsTable = objDbCommand.ExecuteDataTable(strPartsQuery, "Parts", strErrorMessage)
        If objPartsTable Is Nothing Then GoTo Error_Cleanup

        objPdfAlternatives = New PdfView(gDsGlobals)
        colPdfAlternatives = New Collection

        ' Each distinct PdfToUse is looked up once; the Collection caches the found path under
        ' that name. The odd default returned by CollStr marks a name that is not yet cached. VB
        ' Collection keys ignore case, so names that differ only in case share one lookup.
        For Each objRow In objPartsTable.Rows
            strPdfToUse = GetStringValue(objRow, "PdfToUse", "", "")
            strFoundPdfFile = CollStr(colPdfAlternatives, strPdfToUse, "%^%*&(")
            If strFoundPdfFile = "%^%*&(" Then
                strFoundPdfFile = objPdfAlternatives.FindPdfFile(strPdfToUse)
                colPdfAlternatives.Add(strFoundPdfFile, strPdfToUse)
            End If
            ' Only the upper-cased file name of the found path is stored, so the sort and grouping
            ' compare names without regard to case or folder.
            objRow.Item("PdfFound") = SwFile.FileSpecFileName(strFoundPdfFile).ToUpper
        Next

        ' Sorting by PdfFound then PartNumber places rows for the same found file next to each
        ' other, which the grouping loop below depends on.
        objDataView = New DataView(objPartsTable, "", "PDFFound, PartNumber", DataViewRowState.CurrentRows)
        Me.DataView = objDataView

        lvPdfFiles.Items.Clear()

        intDataViewRowNumber = 0
        ' Each pass starts a group at the current row and scans forward to the first row whose
        ' PdfFound or PdfToUse differs, so RowCount is that distance; if no row differs, the group
        ' runs to the end. For example, with rows A, A, B: at 0 the scan stops at 2 (RowCount 2),
        ' and at 2 nothing differs (RowCount 3 - 2 = 1). Advancing by RowCount places each row in
        ' exactly one group.
        Do While intDataViewRowNumber < objDataView.Count
            objRow = objDataView.Item(intDataViewRowNumber).Row
            objPdfReportEntry = New PdfFileListEntry
            objPdfReportEntry.DataViewRowNumberStart = intDataViewRowNumber
            objPdfReportEntry.PdfFileName = GetStringValue(objRow, "PdfToUse", "", "")
            objPdfReportEntry.PdfFound = GetStringValue(objRow, "PdfFound", "", "").ToUpper
            For intTableRowIndex = intDataViewRowNumber + 1 To objPartsTable.Rows.Count - 1
                If _
                        GetStringValue(objDataView.Item(intTableRowIndex).Row, "PdfFound", "", "") <> _
                            objPdfReportEntry.PdfFound _
                    OrElse _
                        GetStringValue(objDataView.Item(intTableRowIndex).Row, "PdfToUse", "", "") <> _
                            objPdfReportEntry.PdfFileName _
                Then
                    objPdfReportEntry.RowCount = intTableRowIndex - intDataViewRowNumber
                    Exit For
                End If
            Next
            If objPdfReportEntry.RowCount = 0 Then objPdfReportEntry.RowCount = objPartsTable.Rows.Count - intDataViewRowNumber

            objPdfReportEntry.PdfFound = GetStringValue(objRow, "PdfFound", "", "")
            objListItem = New ListViewItem(objPdfReportEntry.PdfFileName)
            ' An empty PdfFound means no file was found for the name, shown as (Not Found).
            objListItem.SubItems.Add(SwString.IIf(objPdfReportEntry.PdfFound = "", "(Not Found)", _
                SwFile.FileSpecFileName(objPdfReportEntry.PdfFound).ToUpper))
            objListItem.SubItems.Add(objPdfReportEntry.RowCount.ToString)
            strPartNumber = GetStringValue(objRow, "PartNumber", "", "")
            strDescriptionFound = GetStringValue(objRow, "DescriptionShort", "", "")
            ' The part column shows the group's first part number, plus a count of the others when
            ' there are more. For example, RowCount 3 adds a suffix counting 2 others.
            If objPdfReportEntry.RowCount > 1 Then strPartNumber &= " + " & _
                SwString.StrPlural("other", objPdfReportEntry.RowCount - 1, "s")
            objListItem.SubItems.Add(strPartNumber)
            objListItem.SubItems.Add(strDescriptionFound)
            objListItem.Tag = objPdfReportEntry
            lvPdfFiles.Items.Add(objListItem)
            intDataViewRowNumber += objPdfReportEntry.RowCount
        Loop
' Reached both after a normal build and on error, so the cursor is reset and the database closed
' either way. View and Print/Copy start disabled because a rebuilt list has no selection.
Error_Cleanup:
        Me.Cursor = Cursors.Default
        objDB.DbClose(boolWasOpen)

        btnViewPdf.Enabled = False
        btnPrintCopy.Enabled = False
        Return strErrorMessage
    End Function

    ''' <summary>
    ''' View is enabled on any selection change; btnViewPdf_Click checks for an empty selection
    ''' itself.
    ''' </summary>
    Private Sub lvPdfFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles lvPdfFiles.SelectedIndexChanged
        btnViewPdf.Enabled = True
        EnablePrintCopyButton()
    End Sub

    Private Sub lvPdfFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvPdfFiles.DoubleClick
        btnViewPdf_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The check event is passed on so that the pending check state, which the list view has not
    ''' yet applied, is available to AnyCheckedItems.
    ''' </summary>
    Private Sub lvPdfFiles_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) _
            Handles lvPdfFiles.ItemCheck
        EnablePrintCopyButton(e)
    End Sub

    Private Sub EnablePrintCopyButton(Optional ByVal e As ItemCheckEventArgs = Nothing)
        ' Needs at least one checked item and a destination for the chosen action: a folder for
        ' copy and a zip path for zip. Print needs no destination.
        btnPrintCopy.Enabled = AnyCheckedItems(lvPdfFiles, e) _
            AndAlso ( _
                (optActionCopy.Checked AndAlso fnbCopyToFolder.FolderName <> "") _
                OrElse (optActionZip.Checked AndAlso fnbZipFile.FileName <> "") _
                OrElse optActionPrint.Checked _
            )
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnSelectAll.Click
        SetAllCheckedState(Me.lvPdfFiles, True)
    End Sub

    Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnUnselectAll.Click
        SetAllCheckedState(Me.lvPdfFiles, False)
    End Sub

    Private Sub cbxPdfVersion_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles cbxPdfVersion.SelectedIndexChanged
        PopulatePdfFileListView()
    End Sub

    Private Sub chkExcludeIfNotShowOnBom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
            Handles chkExcludeIfNotShowOnBom.CheckedChanged
        PopulatePdfFileListView()
    End Sub

    ''' <summary>
    ''' Opens the first selected item's PdfToUse name, which ViewPdf finds on disk again rather than
    ''' reading the cached PdfFound.
    ''' </summary>
    Private Sub btnViewPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewPdf.Click
        Dim objPdfFileEntry As PdfFileListEntry

        If lvPdfFiles.SelectedItems.Count <= 0 Then Exit Sub

        objPdfFileEntry = CType(lvPdfFiles.SelectedItems.Item(0).Tag, PdfFileListEntry)
        ViewPdf(objPdfFileEntry.PdfFileName)
    End Sub

    ''' <summary>
    ''' Finds the file and shows it; both a failed lookup and a failed show are reported in a
    ''' message box instead of raising an error.
    ''' </summary>
    Private Sub ViewPdf(ByVal strPdfFileName As String)
        Dim objPdf As PdfView
        Dim strPdfPath As String
        Dim strMessage As String

        objPdf = New PdfView(gDsGlobals)
        strPdfPath = objPdf.FindPdfFile(strPdfFileName)
        If strPdfPath = "" Then
            MessageBox.Show("Unable to locate PDF File '" & strPdfFileName & "'", "Designer Suite 2005", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        strMessage = ShowPdfFile(strPdfPath)
        If strMessage <> "" Then
            MessageBox.Show("Unable to show PDF File '" & strPdfPath & "': " & strMessage, "Designer Suite 2005", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim objHelpFileWindow As New frmRtfFileWindow

        objHelpFileWindow.Text = "Reporting Engine - Designer Suite 2005"
        objHelpFileWindow.LoadFromResource("HelpPdfReports.rtf")
        objHelpFileWindow.Show()
    End Sub

    ''' <summary>
    ''' Runs the chosen action over the checked list items. The destination is checked first: the
    ''' copy folder must exist and the zip file is created up front. Each checked item's PdfFound
    ''' name is found on disk and printed, copied or zipped. Names that cannot be found are skipped
    ''' without notice, and the first failing status jumps to Complete. Afterwards an optional Excel
    ''' part list is saved and added to the copy or zip output.
    ''' </summary>
    Private Sub btnPrintCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles btnPrintCopy.Click
        Dim strStatus As String
        Dim strCompleteMessage As String
        Dim enumAction As PdfFileAction
        Dim objPdfView As PdfView
        Dim strOutputFilePath As String
        Dim objZipFile As SwZipFile
        Dim objPdfFileItem As ListViewItem
        Dim objPdfFileInfo As PdfFileListEntry
        Dim strSourcePdfPath As String
        Dim strPdfFileName As String
        Dim objDseReport As DseReport
        Dim objReportDataView As DataView
        Dim strReportPath As String
        Dim objExcelApplication As Excel.Application
        Dim objWorkbook As Excel.Workbook
        Dim ex As Exception

        If Not AnyCheckedItems(lvPdfFiles) Then
            btnPrintCopy.Enabled = False
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor

        If optActionCopy.Checked Then
            enumAction = PdfFileAction.CopyToFolder
        ElseIf optActionZip.Checked Then
            enumAction = PdfFileAction.CreateZipFile
        Else
            enumAction = PdfFileAction.Print
        End If

        pbProgressBar.Value = 0
        ' Maximum counts all items, not only checked ones, because Value is advanced for every
        ' item in the loop.
        pbProgressBar.Maximum = lvPdfFiles.Items.Count
        pbProgressBar.Visible = True

        ' Built for every action, but used only by the copy action and its report copy.
        strOutputFilePath = SwFile.FileSpecWithTrailingSlash(fnbCopyToFolder.FolderName)
        objZipFile = New SwZipFile

        Select Case enumAction
            Case PdfFileAction.CopyToFolder
                If Not System.IO.Directory.Exists(strOutputFilePath) Then strStatus = _
                        "The folder " & strOutputFilePath & " does not exist" : GoTo Complete
            Case PdfFileAction.CreateZipFile
                objZipFile = New SwZipFile
                strStatus = objZipFile.ZipCreate(fnbZipFile.FileName)
                If strStatus <> "" Then strStatus = "Unable to create zip file " & fnbZipFile.FileName _
                    & ": " & strStatus : GoTo Complete
            Case Else
        End Select

        objPdfView = New PdfView(gDsGlobals)
        For Each objPdfFileItem In lvPdfFiles.Items
            pbProgressBar.Value += 1
            ' Lets the progress bar repaint while files are processed.
            System.Windows.Forms.Application.DoEvents()
            If objPdfFileItem.Checked Then
                objPdfFileInfo = CType(objPdfFileItem.Tag, PdfFileListEntry)
                strSourcePdfPath = objPdfView.FindPdfFile(objPdfFileInfo.PdfFound)
                strPdfFileName = SwFile.FileSpecFileName(strSourcePdfPath)
                If strSourcePdfPath <> "" Then
                    Select Case enumAction
                        Case PdfFileAction.Print
                            strStatus = PrintPdfFile(strSourcePdfPath)
                        Case PdfFileAction.CopyToFolder
                            strStatus = SwFile.FileCopy(strSourcePdfPath, strOutputFilePath & strPdfFileName, False)
                            ' A failed copy counts as success when the target file exists, so a
                            ' file already at the destination, for example one copied for an
                            ' earlier item, does not stop the run.
                            If strStatus <> "" AndAlso SwFile.FileExists(strOutputFilePath & strPdfFileName) Then strStatus = ""
                        Case PdfFileAction.CreateZipFile
                            strStatus = objZipFile.ZipAddFile(strSourcePdfPath, False)
                        Case Else
                    End Select

                    ' The first error ends the run; files already printed, copied or zipped are
                    ' not undone.
                    If strStatus <> "" Then GoTo Complete
                End If
            End If
        Next

        If chkGenerateReport.Checked Then
            ' A fresh view over the whole parts table from the last list build, so the report
            ' lists every part, not only those of the checked items.
            objReportDataView = New DataView(DataView.Table, "", "PdfFound, PartNumber", DataViewRowState.CurrentRows)
            objDseReport = New DseReport
            objDseReport.TemplateFileName = gDsGlobals.Application.GetTemplateFileName("PdfReport", False)
            objDseReport.DataView = objReportDataView
            objWorkbook = objDseReport.RunReport(DseReportFlags.ScreenUpdateOn)

            ' The report is saved to a fixed name in the temp folder; the old file is deleted
            ' first so SaveAs does not hit an existing file.
            strReportPath = gDsGlobals.Application.TempFilePath & "PDF File List.xls"
            objExcelApplication = CType(objWorkbook, Excel._Workbook).Application

            Try
                SwFile.FileDelete(strReportPath, False, "")
                CType(objWorkbook, Excel._Workbook).SaveAs(strReportPath, , , , , , Excel.XlSaveAsAccessMode.xlNoChange)
            Catch ex
                strStatus = "Unable to Save Report File: " & ex.Message
            End Try

            ' For copy and zip, the workbook is closed before its file is copied or zipped and
            ' then reopened in the same Excel application for the user; for print, it stays open
            ' as saved.
            If strStatus = "" Then
                Select Case enumAction
                    Case PdfFileAction.CopyToFolder
                        CType(objWorkbook, Excel._Workbook).Close()
                        strStatus = SwFile.FileCopy(strReportPath, strOutputFilePath & "PDF File List.xls", True)
                        objExcelApplication.Workbooks.Open(strReportPath)
                    Case PdfFileAction.CreateZipFile
                        CType(objWorkbook, Excel._Workbook).Close()
                        strStatus = objZipFile.ZipAddFile(strReportPath, False)
                        objExcelApplication.Workbooks.Open(strReportPath)
                    Case Else
                End Select
            End If
            objReportDataView.Dispose()
            objDseReport = Nothing
        End If
' Reached from the destination checks, from a failing file and after a normal run; any non-empty
' status is shown instead of the success message.
Complete:
        pbProgressBar.Visible = False
        Me.Cursor = Cursors.Default

        If strStatus <> "" Then
            MessageBox.Show(strStatus, "Designer Suite 2005", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Select Case enumAction
            Case PdfFileAction.Print
                strCompleteMessage = "Printing Complete"
            Case PdfFileAction.CopyToFolder
                strCompleteMessage = "Files Copied Successfully"
            Case PdfFileAction.CreateZipFile
                strCompleteMessage = "Zip File Created Successfully"
            Case Else
        End Select

        MessageBox.Show(strCompleteMessage, "Designer Suite 2005", MessageBoxButtons.OK)
        Exit Sub
    End Sub
End Class
