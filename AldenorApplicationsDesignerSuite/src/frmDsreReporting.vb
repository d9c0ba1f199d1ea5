Imports System.ComponentModel
Imports System.Data.OleDb
Imports ADODB
Imports ADOX
Imports Microsoft.VisualBasic.Compatibility
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Types
Imports Excel = Microsoft.Office.Interop.Excel


Partial Friend Class frmDsreReporting

    ' The calling object can access gxlApp and gbXLOpen to
    ' verify that a report is currently open, should the calling object
    ' need to be sure the report is open.
    Public gxlApp As Excel.Application
	Public gbXLOpen As Boolean


    ''' <summary>
    ''' Set when the selected report's template asks for the Part Index (its Revision Description
    ''' contains "Part Index", or its Revision Dialog is "Part Index"), so BeforeRunReport rebuilds
    ''' tblPartIndex before the report runs.
    ''' </summary>
    Private mboolUpdatePartIndex As Boolean = False
    ''' <summary>
    ''' Set when the template's Revision Dialog value is "BOM"; btnRunReport_Click then runs the
    ''' report through the bill-of-materials dialog instead of RunReport.
    ''' </summary>
    Private mboolDialogBom As Boolean = False
    ''' <summary>
    ''' Becomes True only after both external tables have been copied successfully, so the copy runs
    ''' once per form object; a failed copy is retried on the next run.
    ''' </summary>
    Private mboolExternalTablesCopied As Boolean = False
    ''' <summary>
    ''' Kept as a field because BomReportOnDetailSection is called back by the report engine while
    ''' RunDialogBomReport is still running, and it needs the dialog's state to generate the lines.
    ''' </summary>
    Private mfrmBom As frmBillOfMaterials
    ''' <summary>
    ''' Set by the error handler of LoadQueries, which can only leave the recursive call it fails
    ''' in; RunReport checks this flag to stop before building the record source.
    ''' </summary>
    Private mboolLoadQueriesFailed As Boolean = False


	Private Sub frmReporting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		txtPath.Text = gDsGlobals.Application.DsreReportPath


		' The stored value 0 is what comes back when the entry is missing; it selects the same
		' mode as 1, which is what the Closing handler writes for "all".
		Select Case gDsGlobals.Application.IniFile.ReadInteger("misc", "dsreselectiontype", 0)
			Case 0, 1
				optSelectAll.Checked = True
			Case 2
				optSelectFiles.Checked = True
			Case 3
				optSelectSystems.Checked = True
		End Select

		' Setting Checked above has already raised the CheckedChanged handlers; these calls repeat
		' the enabling and then refresh the two count labels from the database.
		EnableSelectionControls()
		SetSelectedFileAndSystemCounts()

		Call LoadReportsFromDisk()
	End Sub

	Private Sub frmDsreReporting_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
		'This saves the selection of the check box
		'Also saving the state of the radio buttons to the ini file.
		Dim swSelectionType As Integer
		' The codes 1, 2 and 3 match the Select Case in frmReporting_Load, so the mode chosen here
		' is restored the next time the form loads.
		If optSelectAll.Checked Then
			swSelectionType = 1
		ElseIf optSelectFiles.Checked Then 
			swSelectionType = 2
		ElseIf optSelectSystems.Checked Then
			swSelectionType = 3
		End If
		gDsGlobals.Application.IniFile.WriteEntry("misc", "dsreselectiontype", swSelectionType.ToString)

        ' Clears any Excel processes left behind by template reads or report runs before the form
        ' goes away.
        SwExcel.Application.KillAllDeadInstances()
    End Sub

    Private Sub LoadReportsFromDisk()

        lbxReports.Items.Clear()
        ' Lists only the .xls files in the report folder and shows each one without folder or
        ' extension; the other methods rebuild the full path as DsreReportPath & name & ".xls", so
        ' the list text must stay the bare file name.
        Dim strReportNames() As String = SwDirectory.DirectoryGetFiles( _
            gDsGlobals.Application.DsreReportPath, "*.xls")
        For Each strReportName As String In strReportNames
            lbxReports.Items.Add( _
                SwFile.FileSpecFileName(SwFile.FileSpecWithoutExt(strReportName)))
        Next

    End Sub

    ''' <summary>
    ''' Counts the files and systems flagged IsDsreSelected and shows the counts in the two labels.
    ''' Returns the database error message, or an empty string. Every exit goes through NormalExit,
    ''' so DbClose always receives the swOpen flag that DbOpen produced.
    ''' </summary>
    Private Function SetSelectedFileAndSystemCounts() As String

        Dim swDsMdi As New ProjectDb(gDsGlobals)
        Dim swErrMsg As String

        Dim swOpen As Boolean
        Dim swSelectedFileCount, swSelectedSystemCount As Integer
        Dim strSql As String
        Dim swCmdProjectDb As SwDbCommand = swDsMdi.DbOpen(swOpen, swErrMsg)
        If swCmdProjectDb Is Nothing Then GoTo NormalExit

        strSql = "SELECT " & "Count(*) AS DsreSelectedFileCount FROM VsdFiles WHERE IsDsreSelected = True"
        swSelectedFileCount = _
            CInt(swCmdProjectDb.ExecuteScalar(strSql, swErrMsg))
        ' On a query error the labels are left unchanged and the message is returned.
        If swErrMsg <> "" Then GoTo NormalExit

        strSql = "SELECT " & _
            "Count(*) AS DsreSelectedSystemCount FROM VsdSystems WHERE IsDsreSelected = True"
        swSelectedSystemCount = _
            CInt(swCmdProjectDb.ExecuteScalar(strSql, swErrMsg))
        If swErrMsg <> "" Then GoTo NormalExit

        'Insure that the IsDsreSelected flags in the tblVsdFileInfo table
        'reflect any changes since the last time the user ran a report.
        UpdateIsDsreInReport()

        ' For example, a count of 1 and a count of 3 produce labels such as "There is 1 file
        ' selected" and "There are 3 systems selected", depending on StrIsArePlural.
        lblSelectFiles.Text = "There " & SwString.StrIsArePlural(swSelectedFileCount, "file") & " selected"
        lblSelectSystems.Text = "There " & SwString.StrIsArePlural(swSelectedSystemCount, "system") & " selected"

NormalExit:
        swDsMdi.DbClose(swOpen)
        Return swErrMsg

    End Function

    ''' <summary>
    ''' Rebuilds the filter area for the chosen report and decides how it will run.
    ''' UpdateIsDsreInReport also calls this with Nothing arguments, so it must not use the sender
    ''' or the event args. With no selection it returns at once.
    ''' </summary>
    Private Sub lbxReports_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles lbxReports.SelectedIndexChanged

        If lbxReports.SelectedIndex = -1 Then Return

        btnRunReport.Enabled = True

        'Remove the filter controls and their caption and operator labels from the form
        Dim cPreserved As New Collection
        ' The matching controls are collected first and removed in a second loop, because removing
        ' them while enumerating grpFilters.Controls would change the collection being walked.
        For Each swControl As Control In grpFilters.Controls
            ' These three prefixes are the names LoadFilter gives to each filter control and its
            ' two labels. Other controls in the group box are kept.
            If swControl.Name.StartsWith("Filter") OrElse _
                    swControl.Name.StartsWith("OperatorLabel") OrElse _
                    swControl.Name.StartsWith("CaptionLabel") Then
                cPreserved.Add(swControl)
            End If
        Next
        For Each swControl As Control In cPreserved
            grpFilters.Controls.Remove(swControl)
        Next

        'Read template file and load a node tree
        Dim xnXNodeTree As DseReports.DseXNode
        xnXNodeTree = _
            LoadTemplateXNodeTree( _
                gDsGlobals.Application.DsreReportPath & lbxReports.Text & ".xls")

        'Load the filters from the template file
        If Not xnXNodeTree Is Nothing Then
            Dim xnXNodeFields As DseReports.DseXNode

            ' A template with no "<Fields>" node, or no readable template at all, shows the "no
            ' additional filters" label instead of filter rows.
            xnXNodeFields = FindXSectionFieldsNode(xnXNodeTree)

            If Not xnXNodeFields Is Nothing Then
                LoadFilters(xnXNodeFields)

                ' There are no additional filters
            Else
                lblNoAdditionalFilters.Visible = True
            End If
        Else
            lblNoAdditionalFilters.Visible = True
        End If

        mboolDialogBom = False
        If Not xnXNodeTree Is Nothing Then
            ' The Dialog value below is checked after the Description, so a Dialog of "Part Index"
            ' turns the flag on even when the Description does not mention it.
            mboolUpdatePartIndex = (InStr(FindXSectionRevisionDescriptionValue(xnXNodeTree), "Part Index") > 0)

            Select Case FindXSectionRevisionDialogValue(xnXNodeTree)
                Case "Part Index"
                    mboolUpdatePartIndex = True
                Case "BOM"
                    mboolDialogBom = True
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Returns the "X" section node tree of a report template, caching it as an .xml file beside
    ''' the .xls. The cache is used only when it was written after the workbook; otherwise the
    ''' workbook is opened in Excel, read, and the cache is rewritten. Returns Nothing when the
    ''' workbook cannot be loaded or has no "X" section.
    ''' </summary>
    Private Function LoadTemplateXNodeTree(ByVal strReportFullPath As String) As DseReports.DseXNode

        Dim strXmlFileFullPath As String = _
            SwFile.FileSpecWithoutExt(strReportFullPath) + ".xml"

        If SwFile.FileExists(strXmlFileFullPath) Then
            Dim dtTemplate As Date = System.IO.File.GetLastWriteTime(strXmlFileFullPath)
            Dim dtXlsFile As Date = System.IO.File.GetLastWriteTime(strReportFullPath)
            ' Editing the .xls makes it newer than its .xml, which forces the tree to be read
            ' again from the workbook below.
            If SwDate.IsAfter(dtTemplate, dtXlsFile) Then

                Dim strErrMsg As String
                LoadTemplateXNodeTree = DseReports.DseXNode.LoadFromXmlFile(strXmlFileFullPath, strErrMsg)
                ' If the cache cannot be read, a warning is shown and the code falls through to
                ' read the workbook itself.
                If strErrMsg <> "" Then
                    System.Windows.Forms.MessageBox.Show( _
                        "The report buffer file '" & strXmlFileFullPath & "' could not be loaded: " & _
                        strErrMsg, "Report Engine", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Return LoadTemplateXNodeTree
                End If

            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        'Open the template workbook
        Dim dseRpt As New DseReports.DseReport
        dseRpt.TemplateFileName = _
            gDsGlobals.Application.DsreReportPath & lbxReports.Text & ".xls"
        dseRpt.LoadTemplate(Nothing)

        Dim dsSection As DseReports.DseSection
        If Not dseRpt.xlTemplate Is Nothing Then

            ' An "X" section whose Root is empty still gets a node named "<X>", so a cache file is
            ' written and callers receive a tree with no children rather than Nothing.
            dsSection = dseRpt.GetSection("X")

            If Not dsSection Is Nothing Then

                LoadTemplateXNodeTree = dsSection.Root
                If LoadTemplateXNodeTree Is Nothing Then
                    LoadTemplateXNodeTree = New DseReports.DseXNode
                    LoadTemplateXNodeTree.Name = "<X>"
                End If

                ' A failed cache write only warns; the tree is still returned, and the workbook
                ' will simply be read again next time.
                Dim strErrMsg As String = LoadTemplateXNodeTree.WriteToXmlFile(strXmlFileFullPath)
                If strErrMsg <> "" Then
                    System.Windows.Forms.MessageBox.Show( _
                        "Unable to save report buffer to '" & strXmlFileFullPath & "': " & _
                        strErrMsg, "Report Engine", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
        If Not dseRpt.xlTemplate Is Nothing Then
            ' The Excel instance is taken from the template before the reference is dropped, so
            ' that it can be told to quit without prompts.
            Dim xlApp As Excel.Application = dseRpt.xlTemplate.Application
            dseRpt.xlTemplate = Nothing
            xlApp.DisplayAlerts = False
            xlApp.Quit()
            ' ReleaseComObject returns the remaining reference count, so the loop runs until the
            ' runtime wrapper no longer holds Excel. The collection and finalizer wait that follow
            ' let any other wrappers go, so the Excel process can exit.
            Do While System.Runtime.InteropServices.Marshal.IsComObject(xlApp) AndAlso System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp) > 0
            Loop
            xlApp = Nothing
            dsSection = Nothing
            dseRpt = Nothing
            GC.Collect()
            GC.WaitForPendingFinalizers()
        End If
    End Function

    ''' <summary>
    ''' Returns the first direct child named "&lt;Fields&gt;", or Nothing. Only the top level is
    ''' searched.
    ''' </summary>
    Private Function FindXSectionFieldsNode(ByVal xnXNodeTree As DseReports.DseXNode) As DseReports.DseXNode

        For Each xnChild As DseReports.DseXNode In xnXNodeTree.Children
            If xnChild.Name = "<Fields>" Then
                Return xnChild
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Same search as the overload above, but it starts from a section's Root node.
    ''' </summary>
    Private Function FindXSectionFieldsNode(ByVal dseSectionX As DseReports.DseSection) As DseReports.DseXNode

        For Each xnChild As DseReports.DseXNode In dseSectionX.Root.Children
            If xnChild.Name = "<Fields>" Then
                Return xnChild
            End If
        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Looks under each top-level "&lt;Revision&gt;" node for a "Description" child and returns the
    ''' first one found. Returns an empty string when there is none, which makes the "Part Index"
    ''' InStr test in the caller come out False.
    ''' </summary>
    Private Function FindXSectionRevisionDescriptionValue(ByVal xnXNodeTree As DseReports.DseXNode) As String

        For Each xnChild1 As DseReports.DseXNode In xnXNodeTree.Children
            If xnChild1.Name = "<Revision>" Then
                For Each xnChild2 As DseReports.DseXNode In xnChild1.Children
                    If xnChild2.Name = "Description" Then
                        Return xnChild2.Value
                    End If
                Next
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Same lookup as above, but for the "Dialog" child. An empty result matches neither case in
    ''' the caller.
    ''' </summary>
    Private Function FindXSectionRevisionDialogValue(ByVal xnXNodeTree As DseReports.DseXNode) As String

        For Each xnChild1 As DseReports.DseXNode In xnXNodeTree.Children
            If xnChild1.Name = "<Revision>" Then
                For Each xnChild2 As DseReports.DseXNode In xnChild1.Children
                    If xnChild2.Name = "Dialog" Then
                        Return xnChild2.Value
                    End If
                Next
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' The property name is compared without regard to case, unlike LoadFilter, which matches
    ''' "FieldName" exactly.
    ''' </summary>
    Private Function GetXNodeFieldName(ByVal xnField As DseReports.DseXNode) As String

        'Read the field name
        For Each xnFieldProperty As DseReports.DseXNode In xnField.Children
            If xnFieldProperty.Name.ToLower = "fieldname" Then
                Return xnFieldProperty.Value
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Creates one filter row for each "&lt;Field&gt;" child, except fields named system or area
    ''' (in any case). IDs are numbered 1, 2, 3 in the order of the rows created, so skipped fields
    ''' leave no gaps. The "no filters" label shows only when no row was created.
    ''' </summary>
    Private Sub LoadFilters(ByVal xnFields As DseReports.DseXNode)

        'Process each field in the report
        Dim intFilterID As Integer
        For Each xnField As DseReports.DseXNode In xnFields.Children
            If xnField.Name = "<Field>" Then

                Dim strFieldName As String = GetXNodeFieldName(xnField).ToLower

                If strFieldName = "system" Or strFieldName = "area" Then
                    ' Special cases: these aren't filters on the form 
                    ' used to run the report.
                Else
                    intFilterID = intFilterID + 1
                    LoadFilter(xnField, intFilterID)
                End If

            End If
        Next
        lblNoAdditionalFilters.Visible = (intFilterID = 0)

    End Sub

    ''' <summary>
    ''' Builds the input control and two labels for one filter. All three share intFilterID in their
    ''' names, and buildSQLWhere relies on that to pair them. The caption label's Tag holds the
    ''' database field name, and the operator label's Tag holds the numeric value type.
    ''' </summary>
    Private Sub LoadFilter(ByVal xnField As DseReports.DseXNode, ByVal intFilterID As Integer)

        'Values that are necessary to create the filter control
        Dim bHaveDefaultValue As Boolean

        Dim swControl As Control

        Dim strFieldName As String
        Dim strControlType As String
        Dim strDescription As String
        Dim strOperator As String
        Dim strValueType As String
        Dim strComboSQL As String
        Dim strDefaultValue As String
        Dim strSourceType As String
        Dim strMask As String

        Dim nFilterLeft As Integer
        Dim nFilterWidth As Integer
        Dim nOpLeft As Integer
        Dim nTextWidth As Integer
        Dim nHeight As Integer
        Dim nTop As Integer
        Dim nLeft As Integer

        nHeight = 24
        nFilterLeft = 136
        nFilterWidth = 160
        nLeft = 16
        nOpLeft = 104
        ' Rows are 24 pixels apart, offset by 4: filter 1 sits at Top 28, filter 2 at 52, filter 3
        ' at 76.
        nTop = intFilterID * nHeight + 4
        nTextWidth = 84
        Dim nOpWidth As Integer
        nOpWidth = 30

        'Read the Filter information
        Dim xnFieldProperty As DseReports.DseXNode
        ' Property names are matched exactly, with case. Properties that are missing stay Nothing,
        ' and a later duplicate overwrites an earlier one.
        For Each xnFieldProperty In xnField.Children
            Select Case xnFieldProperty.Name
                Case "FieldName" : strFieldName = xnFieldProperty.Value
                Case "ControlType" : strControlType = xnFieldProperty.Value
                Case "Description" : strDescription = xnFieldProperty.Value
                Case "Operator" : strOperator = xnFieldProperty.Value
                Case "ValueType" : strValueType = xnFieldProperty.Value
                Case "ComboSQL" : strComboSQL = xnFieldProperty.Value
                Case "SourceType" : strSourceType = xnFieldProperty.Value
                Case "Mask" : strMask = xnFieldProperty.Value
                Case "DefaultValue"
                    strDefaultValue = xnFieldProperty.Value
                    bHaveDefaultValue = True
            End Select
        Next

        ' Both the plain and the "VB."-prefixed type names are accepted. A check box gets no
        ' default text.
        Select Case strControlType
            Case "VB.TextBox", "TextBox"
                Dim swFilterControl As New TextBox
                swFilterControl.Name = "Filter" & CStr(intFilterID)
                If bHaveDefaultValue Then swFilterControl.Text = strDefaultValue
                swControl = swFilterControl

            Case "VB.ComboBox", "ComboBox"
                Dim swFilterControl As New ComboBox
                swFilterControl.Name = "Filter" & CStr(intFilterID)
                ' The list is filled before the default is applied, so that the default text can
                ' match one of the listed items.
                PopulateComboboxFilter(swFilterControl, strComboSQL, strSourceType)
                If bHaveDefaultValue Then swFilterControl.Text = strDefaultValue
                swControl = swFilterControl

            Case "VB.CheckBox", "CheckBox"
                Dim swFilterControl As New CheckBox
                swFilterControl.Name = "Filter" & CStr(intFilterID)
                swControl = swFilterControl
        End Select

        swControl.Top = nTop
        swControl.Left = nFilterLeft
        swControl.Width = nFilterWidth
        swControl.Visible = True
        grpFilters.Controls.Add(swControl)

        Dim swLabel As Label = New Label
        swLabel.Name = "CaptionLabel" & CStr(intFilterID)
        swLabel.Top = nTop

        swLabel.Left = nLeft
        swLabel.Width = nTextWidth
        swLabel.Font = VB6.FontChangeBold(swLabel.Font, True)
        swLabel.Text = strDescription
        swLabel.Visible = True
        swLabel.Tag = strFieldName
        grpFilters.Controls.Add(swLabel)
        Dim swLabel2 As Label = New Label
        swLabel2.Name = "OperatorLabel" & CStr(intFilterID)
        swLabel2.Top = nTop
        swLabel2.Left = nOpLeft
        swLabel2.Width = nOpWidth
        swLabel2.Font = VB6.FontChangeBold(swLabel2.Font, True)
        swLabel2.Text = strOperator
        swLabel2.Visible = True
        ' Val turns the template's ValueType text into a number, giving 0 when it is not numeric;
        ' addQualifiers later uses this number to choose how to quote the value.
        swLabel2.Tag = Val(strValueType)

        grpFilters.Controls.Add(swLabel2)

    End Sub

    ''' <summary>
    ''' Fills a filter combo box. The list always begins with an empty entry, so no filter can be
    ''' chosen. Source type "L" reads a literal list from the ComboSQL text; "D" runs that text as a
    ''' query on the project database. Any other type leaves only the empty entry.
    ''' </summary>
    Private Sub PopulateComboboxFilter(ByRef cbx As ComboBox, ByRef strSql As String, ByRef strSourceType As String)

        Dim i As Integer
        Dim n As Integer
        Dim swCmdProjectDb As SwDbCommand
        Dim cnAccessDataTarget As SwDbConnection
        Dim dt As DataTable
        Dim drNext As DataRow
        Dim strValue As String
        Dim strErrMsg As String

        cbx.Items.Clear()

        cbx.Items.Insert(0, CObj(""))

        Select Case strSourceType
            Case "L"
                ' Each value must be closed by a semicolon: "Red;Green;Blue;" adds three items,
                ' while text after the last semicolon is not added.
                i = 1
                For n = 1 To Len(strSql)
                    If Mid(strSql, n, 1) = ";" Then
                        cbx.Items.Add(CObj(Mid(strSql, i, n - i)))
                        i = n + 1
                    End If
                Next

            Case "D"
                cnAccessDataTarget = New SwDbConnection(gDsGlobals.Project.ProjectDbFullPath)
                swCmdProjectDb = cnAccessDataTarget.Open(strErrMsg)
                If Not swCmdProjectDb Is Nothing Then
                    ' Only the first column is used. Null and empty values are skipped, and query
                    ' errors leave the list with only its empty entry.
                    dt = swCmdProjectDb.ExecuteDataTable(strSql, "FilterValues", strErrMsg)
                    If Not dt Is Nothing Then
                        For Each drNext In dt.Rows
                            If Not IsDBNull(drNext(0)) Then
                                strValue = CStr(drNext(0))
                                If strValue <> String.Empty Then cbx.Items.Add(strValue)
                            End If
                        Next
                    End If
                End If
                cnAccessDataTarget.Close()

        End Select

    End Sub

    ''' <summary>
    ''' Runs the preparation step first; any message from it stops the report. A BOM template then
    ''' goes through the dialog path and any other through RunReport. A message from either is shown
    ''' as an error.
    ''' </summary>
    Private Sub btnRunReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles btnRunReport.Click
        Dim strMsg As String = BeforeRunReport()
        If strMsg <> "" Then GoTo ShowMessage
        If mboolDialogBom Then
            strMsg = RunDialogBomReport()
        Else
            strMsg = RunReport()
        End If
        If strMsg <> "" Then GoTo ShowMessage

ShowMessage:
        If strMsg <> "" Then
            MessageBox.Show(strMsg, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' Ensure that Excel is closed.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Copies tblProperties from the project's Ds2 file and tblSoftwareTags from the user database
    ''' into the project database, which the report queries read. Also rebuilds tblPartIndex when
    ''' the template asks for it. Returns the first error message, or an empty string.
    ''' </summary>
    Private Function BeforeRunReport() As String
        Dim strMsg As String
        If Not mboolExternalTablesCopied Then
            strMsg = SwOleDb.CopyIntoTable( _
                gDsGlobals.Project.Ds2FileFullPath, _
                gDsGlobals.Project.ProjectDbFullPath, _
                "SELECT * FROM tblProperties", "tblProperties")
            If strMsg <> "" Then Return strMsg

            strMsg = SwOleDb.CopyIntoTable( _
                gDsGlobals.Application.UserDatabasePath, _
                gDsGlobals.Project.ProjectDbFullPath, _
                "SELECT * FROM tblSoftwareTags", "tblSoftwareTags")
            If strMsg <> "" Then Return strMsg

            mboolExternalTablesCopied = True
        End If

        If mboolUpdatePartIndex Then
            strMsg = UpdatePartIndexTable()
            If strMsg <> "" Then Return strMsg
        End If

        Return strMsg
    End Function


    ''' <summary>
    ''' Shows the bill-of-materials dialog and then runs the template. During the run the engine
    ''' raises events: the header is filled from tblProperties and the detail lines come from the
    ''' dialog. Cancel or an initialization error skips the run. Only an initialization error is
    ''' returned; Cleanup closes and disposes the dialog on every path.
    ''' </summary>
    Private Function RunDialogBomReport() As String
        mfrmBom = New frmBillOfMaterials
        Dim swErrMsg As String = mfrmBom.Initialize(gDsGlobals)
        If swErrMsg <> "" Then GoTo Cleanup

        If mfrmBom.ShowDialog = DialogResult.Cancel Then GoTo Cleanup

        Me.Cursor = Cursors.WaitCursor

        gxlApp = Nothing
        gbXLOpen = False

        Dim dsexBomTemplate As DseReports.DseXNode = _
            LoadTemplateXNodeTree( _
                gDsGlobals.Application.DsreReportPath & lbxReports.Text & ".xls")

        Dim dseRpt As New DseReports.DseReport
        dseRpt.TemplateFileName = _
            gDsGlobals.Application.DsreReportPath & _
            lbxReports.Text & ".xls"
        ' The handlers must be attached before RunReport, because the engine raises these events
        ' while it generates the workbook.
        AddHandler dseRpt.OnDetailSectionGenerate, AddressOf BomReportOnDetailSection
        AddHandler dseRpt.AfterHeaderSectionGenerate, AddressOf BomReportAfterHeaderSection
        Dim xlWb As Excel.Workbook = dseRpt.RunReport( _
            DseReports.DseReportFlags.Default Or DseReports.DseReportFlags.UseCurrentValueList)
        If xlWb Is Nothing Then GoTo Cleanup
        ' Excel is shown only when a workbook was produced. gxlApp and gbXLOpen were cleared above
        ' so the caller can tell whether this run opened one.
        gxlApp = xlWb.Application

        gxlApp.Visible = True
        gbXLOpen = True

Cleanup:
        Me.Cursor = Cursors.Default
        mfrmBom.Close()
        mfrmBom.Dispose()
        dseRpt = Nothing
        Return swErrMsg

    End Function

    Private Sub BomReportOnDetailSection(ByVal sender As Object, ByVal e As DseReports.DseReportRunReportEventArgs)
        mfrmBom.GenerateBomReportLines(CType(sender, DseReports.DseReport))
        ' Marks the event as handled after the dialog has written the detail lines into the
        ' report.
        e.WasHandled = True

    End Sub

    ''' <summary>
    ''' Fills the header section's fields from the row of tblProperties returned by ExecuteDataRow.
    ''' That table was copied into the project database by BeforeRunReport.
    ''' </summary>
    Private Sub BomReportAfterHeaderSection(ByVal sender As Object, ByVal e As DseReports.DseReportRunReportEventArgs)
        Dim swDsMdi As New ProjectDb(gDsGlobals)
        Dim swErrMsg As String
        Dim swOpen As Boolean
        Dim strSql As String
        Dim swDrProperties As DataRow
        Dim swCmdProjectDb As SwDbCommand = swDsMdi.DbOpen(swOpen, swErrMsg)
        If swCmdProjectDb Is Nothing Then GoTo NormalExit

        strSql = "SELECT * FROM tblProperties"
        swDrProperties = swCmdProjectDb.ExecuteDataRow(strSql, "Properties", swErrMsg)

        ' Fill in the header
        Dim dseRpt As DseReports.DseReport = CType(sender, DseReports.DseReport)
        dseRpt.FillInFieldValues(e.Section, swDrProperties, Nothing)

NormalExit:
        swDsMdi.DbClose(swOpen)
    End Sub

    ''' <summary>
    ''' Runs a data-driven report. It opens the project database through ADO, adds the template's
    ''' queries as views, builds the SELECT from the template's "&lt;RecordSource&gt;" plus the
    ''' filter controls, and hands the recordset to the report engine. Views it added are always
    ''' deleted before the connection closes. Failures after the template loads are shown here as
    ''' message boxes, so the caller gets a message only when the template cannot be loaded.
    ''' </summary>
    Private Function RunReport() As String

        Me.Cursor = Cursors.WaitCursor

        gxlApp = Nothing
        gbXLOpen = False

        Dim xlWb As Excel.Workbook
        Dim strSqlSelect, strSqlFrom, strSqlGroup, strSqlWhere As String

        Dim dbSource As ADODB.Connection = New ADODB.ConnectionClass
        dbSource.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" & gDsGlobals.Project.ProjectDbFullPath()
        dbSource.Open()

        Dim cat As ADOX.Catalog = New ADOX.CatalogClass
        ' The ADOX catalog shares this connection, so views appended by LoadQueries are visible to
        ' the SELECT executed below.
        cat.ActiveConnection = dbSource

        Dim xnXNodeTree As DseReports.DseXNode = _
            LoadTemplateXNodeTree( _
                gDsGlobals.Application.DsreReportPath & lbxReports.Text & ".xls")
        Dim strView As String
        Dim alQueriesAdded As New ArrayList
        If xnXNodeTree Is Nothing Then
            RunReport = "The report template could not be loaded."
            GoTo CloseConnection
        End If
        mboolLoadQueriesFailed = False
        LoadQueries(xnXNodeTree.Children, False, cat, alQueriesAdded)
        If mboolLoadQueriesFailed Then GoTo CleanupAfterReport
        LoadRecordsource(xnXNodeTree.Children, False, strSqlSelect, strSqlFrom, strSqlGroup, strSqlWhere)
        ' For example, a Select of "SELECT *", a From of "FROM tblX", no Where, no Group and one
        ' text filter give "SELECT * FROM tblX WHERE True = True AND [Tag] = 'A1' ".
        strSqlWhere = buildSQLWhere(strSqlWhere)

        strView = strSqlSelect & " " & strSqlFrom & " " & strSqlWhere & " " & strSqlGroup

        Dim rs As Recordset

        Dim xlRpt As DseReports.DseReport

        Try
            rs = dbSource.Execute(strView)

            xlRpt = New DseReports.DseReport
            xlRpt.TemplateFileName = gDsGlobals.Application.DsreReportPath & lbxReports.Text & ".xls"
            xlRpt.DataRecordset = rs

            xlWb = xlRpt.RunReport(DseReports.DseReportFlags.Default Or DseReports.DseReportFlags.UseCurrentValueList)
            If xlWb Is Nothing Then GoTo CleanupAfterReport

            ' Check to see if the automate node exists.
            Dim tmpXNode As Dictionary(Of String, String)
            ' The "Automate" node, when present, can ask for the finished workbook to be saved
            ' under a given name and for a message to be shown afterwards.
            tmpXNode = GetXNodeAutomateValues(xlRpt)

            If Not tmpXNode Is Nothing Then
                'SaveAs a specified file name
                If tmpXNode.ContainsKey("SaveAs") Then
                    Dim saveAsFileName As String = tmpXNode.Item("SaveAs")
                    Try

                        'Prevents the excel message of replacing the file.
                        CType(xlWb.Application, Excel.Application).DisplayAlerts = False
                        xlWb.SaveAs(saveAsFileName)
                    Catch ex As Exception
                        MessageBox.Show("Unable to Save Report To '" & saveAsFileName & "': " & ex.Message, "Designer Suite 2005", _
                                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        GoTo CleanupAfterReport
                    End Try
                End If

                If tmpXNode.ContainsKey("AfterCloseMessage") Then
                    Dim strMsg As String = tmpXNode.Item("AfterCloseMessage")
                    MessageBox.Show(strMsg, "Designer Suite 2005", _
                                       MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

            ' gxlApp was cleared at the start of this method, so this publishes the workbook's
            ' Excel instance for the caller whenever a report was produced.
            If gxlApp Is Nothing Then
                gxlApp = xlWb.Application
                gxlApp.Visible = True
                gbXLOpen = True
            End If
        Catch ex As Exception
            MessageBox.Show("Unable to Run Report: " & ex.Message, "Designer Suite 2005", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

CleanupAfterReport:
        ' Views are deleted even after a failed run. Each deletion error is ignored so the other
        ' views are still removed.
        For Each strView In alQueriesAdded
            Try
                cat.Views.Delete(strView)
            Catch ex As Exception
            End Try
        Next

CloseConnection:
        dbSource.Close()

        Me.Cursor = Cursors.Default

        rs = Nothing
        xlRpt = Nothing

        If gbXLOpen Then gxlApp.Visible = True

    End Function

    ''' <summary>
    ''' Returns the name and value of each child of the "X" section's "Automate" node, or Nothing
    ''' when the section or the node is missing. Dictionary.Add throws on a repeated child name, and
    ''' RunReport catches that as a failed run.
    ''' </summary>
    Private Function GetXNodeAutomateValues(ByVal dseRpt As DseReports.DseReport) As Dictionary(Of String, String)
        Dim dsSection As DseReports.DseSection = dseRpt.GetSection("X")

        If Not dsSection Is Nothing Then
            Dim automateNode As DseReports.DseXNode = dsSection.Root.GetNodeByName("Automate")

            If Not automateNode Is Nothing Then
                Dim tmp As New Dictionary(Of String, String)
                For Each pair As DseReports.DseXNode In automateNode.Children
                    tmp.Add(pair.Name, pair.Value)
                Next
                Return tmp
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the template tree recursively. Under "&lt;Queries&gt;" it keeps searching; for each
    ''' "&lt;Query&gt;" node it reads the Name and SQL children, appends a view with that name and
    ''' SQL to the catalog, and records the name so RunReport can delete it later. Nested nodes are
    ''' searched at every level.
    ''' </summary>
    Private Sub LoadQueries(ByVal dseXNodes As DseReports.DseXNodeCollection, ByRef bInQuery As Boolean, ByRef catTarget As Catalog, ByVal alQueriesAdded As ArrayList)

        On Error GoTo LoadQueriesError

        Dim strQueryName As String
        Dim strSQL As String
        Dim cmd As ADODB.Command
        Dim i As Integer
        Dim cnSource As ADODB.Connection

        If bInQuery Then
            For Each xnChild As DseReports.DseXNode In dseXNodes

                Select Case xnChild.Name
                    Case "Name" : strQueryName = xnChild.Value
                    Case "SQL" : strSQL = xnChild.Value
                End Select

            Next

            cmd = New ADODB.Command

            cmd.CommandText = strSQL

            'Create the ADOX query
            catTarget.Views.Append(strQueryName, cmd)


            'Add to the arraylist
            Aldenor.Types.SwArrayList.AddUnique(alQueriesAdded, strQueryName, -1)

        End If

        ' The collection is indexed from 1 here, in the same way as in LoadRecordsource.
        For i = 1 To dseXNodes.Count

            If dseXNodes.Item(i).Name = "<Queries>" Then
                LoadQueries(dseXNodes.Item(i).Children, False, catTarget, alQueriesAdded)
            End If
            If dseXNodes.Item(i).Name = "<Query>" Then
                LoadQueries(dseXNodes.Item(i).Children, True, catTarget, alQueriesAdded)
            End If

        Next

        Exit Sub

LoadQueriesError:
        Select Case Err.Number
            ' For this one error number the handler drops the existing procedure of the same name,
            ' and Resume retries the statement that failed, so the view is recreated from the
            ' current template.
            Case -2147217816
                cnSource = CType(catTarget.ActiveConnection, ADODB.Connection)
                cnSource.Execute("DROP PROCEDURE " & strQueryName)
                cnSource = Nothing
                Err.Clear()
                Resume
            Case Else
                ' Any other error reports itself and leaves this level only. Outer levels go on
                ' walking, and RunReport checks the flag afterwards.
                mboolLoadQueriesFailed = True
                MsgBox(Err.Description, MsgBoxStyle.Information, CStr(Err.Number))
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Copies the Select, From, Group and Where text from each "&lt;RecordSource&gt;" node among
    ''' the given top-level nodes into the ByRef strings. A later "&lt;RecordSource&gt;" overwrites
    ''' values set by an earlier one, and parts it lacks keep their earlier values. Errors are only
    ''' shown in a message box.
    ''' </summary>
    Private Sub LoadRecordsource(ByRef dseXNodes As DseReports.DseXNodeCollection, ByRef bInSQL As Boolean, ByRef strSQLSelect As String, ByRef strSQLFrom As String, _
                                                                                                ByRef strSQLGroup As String, ByRef strSQLWhere As String)

        On Error GoTo LoadRecordsourceError

        Dim i As Integer

        If bInSQL Then

            For Each xnChild As DseReports.DseXNode In dseXNodes

                Select Case xnChild.Name
                    Case "Select" : strSQLSelect = xnChild.Value
                    Case "From" : strSQLFrom = xnChild.Value
                    Case "Group" : strSQLGroup = xnChild.Value
                    Case "Where" : strSQLWhere = xnChild.Value
                End Select

            Next

        Else

            For i = 1 To dseXNodes.Count

                If dseXNodes.Item(i).Name = "<RecordSource>" Then
                    LoadRecordsource(dseXNodes.Item(i).Children, True, strSQLSelect, strSQLFrom, strSQLGroup, strSQLWhere)
                End If

            Next

        End If

            Exit Sub

LoadRecordsourceError:

        Select Case Err.Number

            Case Else
                MsgBox(Err.Description, MsgBoxStyle.Information, CStr(Err.Number))
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Returns the first control in the filter group with this exact name, or Nothing.
    ''' </summary>
    Private Function FindControlByName(ByVal strControlName As String) As Control
        Dim swControl As Control
        For Each swControl In grpFilters.Controls
            If swControl.Name = strControlName Then
                Return swControl
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Adds one AND clause for each filter control that holds text other than "0". Column names
    ''' come from the caption label's Tag, and the operator and value type from the operator label.
    ''' Starting from "WHERE True = True" when the template has no Where lets every clause begin
    ''' with AND.
    ''' </summary>
    Private Function buildSQLWhere(ByVal strSQLWhere As String) As String

        Dim swControl As Control
        Dim nPoint As Integer
        If strSQLWhere = "" Then strSQLWhere = "WHERE True = True"
        For Each swControl In grpFilters.Controls

            'Take care of the queries for the Filter controls
            If swControl.Name Like "Filter*" Then
                If Len(swControl.Text) > 0 Then
                    If swControl.Text <> "0" Then
                        nPoint = getNameID(swControl.Name)
                        ' For example, if Filter2's text is O'Neil, CaptionLabel2's Tag is Owner,
                        ' OperatorLabel2 shows "=" and its Tag is 10, the clause becomes " AND
                        ' [Owner] = 'O''Neil'".
                        strSQLWhere = strSQLWhere & " AND [" & FindControlByName("CaptionLabel" & CStr(nPoint)).Tag & "] " & FindControlByName("OperatorLabel" & CStr(nPoint)).Text & " " & _
                                                    addQualifiers(CInt(FindControlByName("OperatorLabel" & CStr(nPoint)).Tag), swControl.Text)
                    End If
                End If
            End If
        Next


        Return strSQLWhere

    End Function

    ''' <summary>
    ''' Returns the number that starts at the first digit in the name: "Filter12" gives 12 and
    ''' "OperatorLabel3" gives 3. A name with no digit gives 0.
    ''' </summary>
    Private Function getNameID(ByRef strName As String) As Integer

        Dim i As Integer

        For i = 1 To Len(strName)

            If Asc(Mid(strName, i, 1)) >= 48 And Asc(Mid(strName, i, 1)) <= 57 Then
                getNameID = CInt(Mid(strName, i))
                Exit Function
            End If
        Next

        getNameID = 0

    End Function

    ''' <summary>
    ''' Formats a filter value by its numeric type code from the template: 1 becomes True or False,
    ''' 8 and 22 are wrapped in # for Jet dates, 10 is quoted with embedded quotes doubled, and
    ''' numeric and unknown codes are passed through unchanged.
    ''' </summary>
    Private Function addQualifiers(ByRef intType As Integer, ByRef strText As String) As String

        Select Case intType
            Case 1 'Yes/No fields
                If strText = "0" Then
                    addQualifiers = "False"
                Else
                    addQualifiers = "True"
                End If
            Case 3, 4, 5, 6 'numeric fields
                addQualifiers = strText
            Case 8, 22 'date fields
                addQualifiers = "#" & strText & "#"
            Case 10 'text fields
                addQualifiers = "'" & Replace(strText, "'", "''") & "'"
            Case Else
                addQualifiers = strText
        End Select


    End Function

    ''' <summary>
    ''' Lets the user pick files. The selector itself is told to save the IsDsreSelected flags;
    ''' after it closes, the report flags are recomputed and the label shows the selector's count.
    ''' Cancel or a selector error leaves the label unchanged.
    ''' </summary>
    Private Sub btnSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectFiles.Click

        Dim swFileSelector As New frmVsdSelector
        swFileSelector.Text = "Select Files To Include in Reports"
        swFileSelector.AutoSetIsDsreSelected = True
        swFileSelector.IncludeExcelFiles = True
        If swFileSelector.ShowDialog = DialogResult.Cancel Then
            swFileSelector.Dispose()
            Return
        End If
        If swFileSelector.ErrorMessage <> "" Then
            MessageBox.Show(swFileSelector.ErrorMessage, "Reporting Engine", MessageBoxButtons.OK, MessageBoxIcon.Error)
            swFileSelector.Dispose()
            Return
        End If

        UpdateIsDsreInReport()
        lblSelectFiles.Text = "There " & SwString.StrIsArePlural(swFileSelector.SelectedFileCount, "file") & " selected"
        swFileSelector.Dispose()
    End Sub


    ''' <summary>
    ''' Same flow as file selection, for areas and systems.
    ''' </summary>
    Private Sub btnSelectAreaSystems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSystems.Click
        Dim swAreaSystemSelector As New frmAreaSystemSelector
        swAreaSystemSelector.Text = "Select Areas and Systems to Include in Reports"
        swAreaSystemSelector.AutoSetIsDsreSelected = True
        If swAreaSystemSelector.ShowDialog = DialogResult.Cancel Then
            swAreaSystemSelector.Dispose()
            Return
        End If
        If swAreaSystemSelector.ErrorMessage <> "" Then
            MessageBox.Show(swAreaSystemSelector.ErrorMessage, "Reporting Engine", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        UpdateIsDsreInReport()
        lblSelectSystems.Text = "There " & SwString.StrIsArePlural(swAreaSystemSelector.SelectedSystemCount, "system") & " selected"
    End Sub

    Private Sub optSelectAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectAll.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub otpSelectFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectFiles.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    Private Sub optSelectSystems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSelectSystems.CheckedChanged
        OnSelectionRadioButtonCheckedChange()
    End Sub

    ''' <summary>
    ''' A change of selection mode resets which files and systems are in the report, then rebuilds
    ''' the filter area through UpdateIsDsreInReport.
    ''' </summary>
    Private Sub OnSelectionRadioButtonCheckedChange()
        EnableSelectionControls()
        UpdateIsDsreInReport()
    End Sub

    ''' <summary>
    ''' Only the picker that belongs to the chosen mode is enabled; in "all" mode both are disabled.
    ''' </summary>
    Private Sub EnableSelectionControls()
        btnSelectSystems.Enabled = optSelectSystems.Checked
        lblSelectSystems.Enabled = optSelectSystems.Checked
        btnSelectFiles.Enabled = optSelectFiles.Checked
        lblSelectFiles.Enabled = optSelectFiles.Checked
    End Sub

    ''' <summary>
    ''' Sets the IsDsreInReport flags from the chosen mode. All selects every file and system. Files
    ''' copies IsDsreSelected for files and resets systems. Systems does the reverse. It then
    ''' reloads the selected report's filters so that database-filled lists reflect the new flags.
    ''' Any database error skips the reload and is returned.
    ''' </summary>
    Private Function UpdateIsDsreInReport() As String

        'Insure that the IsDsreSelected flags in the tblVsdFileInfo table
        'reflect any changes since the last time the user ran a report.
        Dim swDsMdi As New ProjectDb(gDsGlobals)
        Dim swErrMsg As String

        Dim swOpen As Boolean
        Dim swCmdProjectDb As SwDbCommand = swDsMdi.DbOpen(swOpen, swErrMsg)
        If swCmdProjectDb Is Nothing Then GoTo NormalExit

        If optSelectAll.Checked Then
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdFiles_SetIsDsreInReport, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdSystems_SetIsDsreInReport, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
        ElseIf optSelectFiles.Checked Then
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdFiles_SetIsDsreInReportToIsDsreSelected, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdSystems_ResetIsDsreInReport, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
        ElseIf optSelectSystems.Checked Then
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdFiles_ResetIsDsreInReport, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
            swCmdProjectDb.ExecuteNonQuery(ProjectDb.qryVsdSystems_SetIsDsreInReportToIsDsreSelected, swErrMsg)
            If swErrMsg <> "" Then GoTo NormalExit
        End If

        Call lbxReports_SelectedIndexChanged(Nothing, Nothing)

NormalExit:
        swDsMdi.DbClose(swOpen)

        Return swErrMsg

    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        'This closes the DsReporting form
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Shows the help text from an embedded RTF resource in a separate window.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim NewForm As New frmRtfFileWindow()
        NewForm.Text = "Reporting Engine - Designer Suite 2005"
        NewForm.LoadFromResource("HelpReportingEngine.rtf")
        NewForm.Show()

    End Sub

    Private Sub cmdBrowse_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
            Handles cmdBrowse.Click
        Dim strFullPath As String
        If MessageBox.Show( _
                "If you change the Reports path, you will likely " & _
                "not see any of the standard Designer Suite 2005 reports " & _
                "until you change it back.  Are you sure you want to change the " & _
                "Reports path?", "Designer Suite 2005", MessageBoxButtons.OKCancel, _
                MessageBoxIcon.Warning) = DialogResult.Cancel Then Return

        strFullPath = SwDirectory.DirectorySelectionDialog( _
            Me, _
            "Select the Report Folder", _
            gDsGlobals.Application.DsreReportPath _
            )

        If strFullPath <> "" Then
            ' The trailing separator is needed because report paths are built by plain
            ' concatenation, path & name & ".xls". The new path is saved to the ini file and the
            ' report list reloaded.
            strFullPath = SwFile.FileSpecWithTrailingSlash(strFullPath)
            gDsGlobals.Application.DsreReportPath = strFullPath
            txtPath.Text = strFullPath
            gDsGlobals.Application.IniFile.WriteEntry("application", "dsrereportpath", strFullPath)
            Call LoadReportsFromDisk()
        End If

    End Sub
    ' Create or update the Part Index Table.
    Private Function UpdatePartIndexTable() As String

        ' Rebuilds tblPartIndex from tblBOMFields, writing one row per part number with its page
        ' numbers joined by commas. Rows are read sorted by part number and then numeric page, so
        ' a change in part number marks the end of a group. Example: rows (P1,1), (P1,1), (P1,3),
        ' (P2,2) produce P1 with "1, 3" and P2 with "2".
        Dim strCurrentPartNumber As String
        Dim strNextPartNumber As String
        Dim strPageNumberList As String
        Dim strNextPageNumber As String
        Dim strDescription As String
        Dim strMfg As String
        Dim strVendor As String
        Dim dt As DataTable
        Dim drParts As DataRow

        Dim swDsMdi As New ProjectDb(gDsGlobals)
        Dim swOpen As Boolean
        Dim swMsg As String
        Dim strSql As String
        Dim swCmdProjectDb As SwDbCommand = swDsMdi.DbOpen(swOpen, swMsg)
        If swCmdProjectDb Is Nothing Then GoTo NormalExit

        'Copy unique PartNumber, PageNumber, Description, Mfg, Vendor
        '   rows out of tblBOMFields
        strSql = "SELECT PartNumber, PageNumber, Description, Mfg, Vendor FROM tblBOMFields WHERE PartNumber <> '' AND PageNumber <> '' ORDER BY PartNumber, CINT(PageNumber)"
        dt = swCmdProjectDb.ExecuteDataTable(strSql, "Parts", swMsg)
        If dt Is Nothing Then GoTo NormalExit

        'Delete the existing part index table.
        strSql = "DELETE * FROM tblPartIndex"
        ' The table is emptied only after the source query succeeds, so a failed read leaves the
        ' old index in place.
        swCmdProjectDb.ExecuteNonQuery(strSql, swMsg)
        If swMsg <> "" Then GoTo NormalExit

        For Each drParts In dt.Rows

            ' A part number that differs from the one being collected ends that group: the
            ' finished line is written and a new group starts from this row.
            If strCurrentPartNumber <> SwDataRow.GetStringValue(drParts, "PartNumber", "", "") Then
                'A Part Number Break has occurred

                If strCurrentPartNumber <> "" Then
                    'Write the current line if there is a current part number.
                    swMsg = UpdatePartIndexEmitLine(swCmdProjectDb, strCurrentPartNumber, _
                        strPageNumberList, strDescription, strMfg, strVendor)
                    If swMsg <> "" Then GoTo NormalExit
                End If

                'Start a new part number line and populate the current fields
                strCurrentPartNumber = SwDataRow.GetStringValue(drParts, "PartNumber", "", "")
                strNextPageNumber = SwDataRow.GetStringValue(drParts, "PageNumber", "", "")
                strPageNumberList = strNextPageNumber

                strDescription = SwDataRow.GetStringValue(drParts, "Description", "", "")
                strMfg = SwDataRow.GetStringValue(drParts, "Mfg", "", "")
                strVendor = SwDataRow.GetStringValue(drParts, "Vendor", "", "")
            Else
                'No Part Number Break

                If SwDataRow.GetStringValue(drParts, "PageNumber", "", "") <> strNextPageNumber Then
                    'Add a new page number to the list of page numbers
                    'if it is not already in the list.
                    strNextPageNumber = SwDataRow.GetStringValue(drParts, "PageNumber", "", "")

                    ' Comparing only with the previous page works because the rows are sorted by
                    ' page, so repeats of a page are adjacent and are added once.
                    strPageNumberList = strPageNumberList & ", " & strNextPageNumber

                    'Only set these additional fields if they are not already populated
                    If strDescription = "" Then strDescription = _
                            SwDataRow.GetStringValue(drParts, "Description", "", "")
                    If strMfg = "" Then strMfg = _
                            SwDataRow.GetStringValue(drParts, "Mfg", "", "")
                    If strVendor = "" Then strVendor = _
                            SwDataRow.GetStringValue(drParts, "Vendor", "", "")
                End If

            End If
        Next

        'Write the last line
        If strCurrentPartNumber <> "" Then
            ' The last group has no following break, so it is written after the loop. An empty
            ' source table writes nothing.
            swMsg = UpdatePartIndexEmitLine(swCmdProjectDb, strCurrentPartNumber, _
                strPageNumberList, strDescription, strMfg, strVendor)
            If swMsg <> "" Then GoTo NormalExit
        End If

NormalExit:
        swDsMdi.DbClose(swOpen)

        Return swMsg

    End Function

    Private Function UpdatePartIndexEmitLine(ByVal swCmdProjectDb As SwDbCommand, _
            ByVal strPartNumber As String, ByVal strPageNumberList As String, _
            ByVal strDescription As String, ByVal strMfg As String, _
            ByVal strVendor As String) As String

        'This procedure inserts as a single row in PartIndex table
        Dim swSql As String
        ' Builds the insert by concatenating the five values formatted by SwString.StrSqlParam.
        ' The final call passes True, unlike the others, and it is followed directly by the
        ' closing parenthesis.
        swSql = "INSERT INTO tblPartIndex (PartNumber, PageNumberList, Description, Mfg, Vendor) VALUES (" & _
            SwString.StrSqlParam(strPartNumber, 30, False) & _
            SwString.StrSqlParam(strPageNumberList, 255, False) & _
            SwString.StrSqlParam(strDescription, 128, False) & _
            SwString.StrSqlParam(strMfg, False) & _
            SwString.StrSqlParam(strVendor, True) & _
            ")"

        Dim swErrMsg As String
        swCmdProjectDb.ExecuteNonQuery(swSql, swErrMsg)
        Return swErrMsg

    End Function

End Class
