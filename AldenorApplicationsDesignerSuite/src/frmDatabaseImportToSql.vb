' Fills a SQL Server parts table from Excel price workbooks, one button per workbook. Each handler
' opens its workbook through SwExcel, deletes the rows that carry its own Source value, and reads
' chosen columns row by row into an in-memory DataTable. It then passes that table to
' PerformBulkImport. All three handlers write to the same database, taken from the
' "TacImportToSql" entry of the "database" section of the ini file, and share one pattern: errors
' go into strErrorMsg and jump to a Cleanup label, which closes Excel and reports the message.
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Excel
Imports Aldenor.Data
Imports Aldenor.Types
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Windows.Forms

Public Class frmDatabaseImportToSql

    ''' <summary>
    ''' Presets the file pickers when the form opens: the parts database from the global connection,
    ''' and the three workbooks from fixed paths that the user can change before importing.
    ''' </summary>
    Private Sub frmDatabaseValidation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fnbPartsDatabase.FileName = gDsGlobals.GetPartsDbConnection.FileName
        fnbTacPricingToolXls.FileName = "C:\Program Files\Designer Suite 2005\Db\IA Series Pricing Tool 2009 v1.0.xls"
        fnbIntegralPricingWorkbook.FileName = "C:\Program Files\Designer Suite 2005\Db\Integral-Pelco Pricing.xls"
        fnbPelcoPriceList.FileName = "C:\Program Files\Designer Suite 2005\Db\PelcoPriceListReport.xls"
    End Sub

    ''' <summary>
    ''' Makes a cell's text fit on one line so it can be stored in the Description column.
    ''' </summary>
    Public Function CleanDescription(ByVal strDescription As String) As String

        ' The CR+LF pair is replaced first, so "A" & vbCrLf & "B" becomes "A; B" rather than "A; ;
        ' B". Any lone CR or LF left after that becomes "; " too. The result is trimmed and then
        ' passed to SwString.StrLeft with 128.
        Return SwString.StrLeft(strDescription.Replace(vbCrLf, "; ").Replace(vbCr, "; ").Replace(vbLf, "; ").Trim, 128)

    End Function

    ''' <summary>
    ''' Copies every row of dtSource into the destination table. Columns are mapped by name, so each
    ''' DataTable column name must exist in strDestinationTableName. Returns an empty string on
    ''' success and the error text on failure; a refused connection string or a write failure does not throw.
    ''' </summary>
    Public Function PerformBulkImport(ByVal dtSource As DataTable, ByVal strDestinationTableName As String, ByVal strConnectionString As String) As String

        Dim bcp As SqlBulkCopy
        Dim dcColumn As DataColumn
        Dim strErrorMsg As String

        Try
        bcp = New SqlBulkCopy(strConnectionString)

        ' Each column is mapped to a destination column of the same name, so the DataTable's
        ' column order does not need to match the SQL table.
        For Each dcColumn In dtSource.Columns
            bcp.ColumnMappings.Add(dcColumn.ColumnName, dcColumn.ColumnName)
        Next

        bcp.DestinationTableName = strDestinationTableName

        ' The message is cleared just before the write. A failure in the constructor, the mappings
        ' or WriteToServer goes to the Catch and sets the message instead.
        strErrorMsg = String.Empty
            bcp.WriteToServer(dtSource)
        Catch ex As Exception
            strErrorMsg = "Cannot import table '" & strDestinationTableName & "': " & ex.Message
        End Try

        Return strErrorMsg

    End Function

    ''' <summary>
    ''' Imports parts from the worksheets the user checked in lbxTacPricingToolWorksheets. Part
    ''' number, description and price come from columns 4, 5 and 6; category and family come from
    ''' columns 1 and 2.
    ''' </summary>
    Private Sub btnTacPricingToolImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTacPricingToolImport.Click

        Dim cnxTac As SwDbConnection
        Dim owb As Workbook
        Dim dtTac As DataTable
        Dim lstWorksheetNames As List(Of String)
        Dim strWorksheetName As String
        Dim owsOurSite As Worksheet
        Dim intFirstColumn As Int32
        Dim intLastColumn As Int32
        Dim intLastRow As Int32
        Dim intFirstRow As Int32
        Dim intExcelRow As Int32
        Dim strPartNumber As String
        Dim strDescription As String
        Dim strProductCategory As String
        Dim strProductFamily As String
        Dim dblListPrice As Double
        Dim strErrorMsg As String
        Dim strSql As String

        strErrorMsg = String.Empty
        strSql = String.Empty

        ' The target connection comes from the ini file with an empty default, so a missing entry
        ' leaves the connection string empty.
        cnxTac = New SwDbConnection(SwDbNetProvider.SqlClient, gDsGlobals.Application.IniFile.ReadEntry("database", "TacImportToSql", "", False))

        ' On failure OpenWorkbook returns Nothing and fills strErrorMsg, which Cleanup then
        ' reports.
        owb = SwExcel.Application.OpenWorkbook(fnbTacPricingToolXls.FileName, True, strErrorMsg)

        If owb Is Nothing Then
            GoTo Cleanup
        End If

        ' Only rows of this handler's Source are removed, so rows loaded by the other two handlers
        ' survive a re-import. strSql keeps this text and appears in any later error box,
        ' including a bulk-copy failure.
        strSql = "DELETE FROM PartsSecurity WHERE Source = 'Tac Pricing Tool'"

        cnxTac.ExecuteNonQuery(strSql, strErrorMsg)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If

        ' Column names here must exist in PartsSecurity, because PerformBulkImport maps by name.
        ' The order must match the Object arrays passed to Rows.Add below.
        dtTac = New DataTable
        dtTac.Columns.Add("Source", GetType(String))
        dtTac.Columns.Add("PartNumber", GetType(String))
        dtTac.Columns.Add("Description", GetType(String))
        dtTac.Columns.Add("ListPrice", GetType(Double))
        dtTac.Columns.Add("WorksheetName", GetType(String))
        dtTac.Columns.Add("ProductCategory", GetType(String))
        dtTac.Columns.Add("Supplier", GetType(String))

        lstWorksheetNames = SwExcel.Workbook.GetWorksheetList(owb)

        For Each strWorksheetName In lstWorksheetNames
            ' The "Summary" sheet is skipped even if it is checked in the list.
            If strWorksheetName = "Summary" Then
                Continue For
            End If

            ' CheckedItems.Contains compares the sheet name with the checked list items, so only
            ' sheets ticked by the user are read.
            If lbxTacPricingToolWorksheets.CheckedItems.Contains(strWorksheetName) = False Then
                Continue For
            End If

            owsOurSite = SwExcel.Workbook.GetWorksheetByName(owb, strWorksheetName)

            lblStatus.Text = "Importing from Worksheet '" & strWorksheetName & "'"
            ' DoEvents lets the label repaint during the long synchronous loop.
            System.Windows.Forms.Application.DoEvents()

            SwExcel.Worksheet.GetUsedArea(owsOurSite, intFirstColumn, intLastColumn, intFirstRow, intLastRow)

            ' The bar is sized from the last used row, so the Excel row number itself serves as
            ' the progress value.
            SwProgressBar.Reset(pbStatus, intLastRow)

            For intExcelRow = intFirstRow To intLastRow

                pbStatus.Value = intExcelRow
                System.Windows.Forms.Application.DoEvents()

                ' A row needs a part number, a description and a positive price. Rows missing any
                ' of these, such as headers or blank lines, are dropped without a message.
                strPartNumber = SwExcel.Cell.GetCellStringValue(owsOurSite, intExcelRow, 4).Trim

                If strPartNumber = String.Empty Then
                    Continue For
                End If

                strDescription = SwExcel.Cell.GetCellStringValue(owsOurSite, intExcelRow, 5).Trim

                If strDescription = String.Empty Then
                    Continue For
                End If

                strDescription = CleanDescription(strDescription)
                strProductCategory = SwExcel.Cell.GetCellStringValue(owsOurSite, intExcelRow, 1).Trim
                ' Column 2 is read as the family, but the Rows.Add below puts it in the seventh
                ' column, Supplier.
                strProductFamily = SwExcel.Cell.GetCellStringValue(owsOurSite, intExcelRow, 2).Trim

                dblListPrice = SwExcel.Cell.GetCellDoubleValue(owsOurSite, intExcelRow, 6)

                ' A price of 0, or a negative one, skips the row.
                If dblListPrice <= 0.0# Then
                    Continue For
                End If

                ' The values are in positional order: Source, PartNumber, Description, ListPrice,
                ' WorksheetName, ProductCategory, Supplier. For example, category "Cameras" and
                ' family "IP" land in ProductCategory and Supplier.
                dtTac.Rows.Add(New Object() {"Tac Pricing Tool", strPartNumber, strDescription, dblListPrice, strWorksheetName, strProductCategory, strProductFamily})

            Next

        Next

        ' The bulk copy is reached only after the delete succeeded, and it reuses that
        ' connection's string.
        strErrorMsg = PerformBulkImport(dtTac, "PartsSecurity", cnxTac.ConnectionString)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If


        ' The count is the number of rows kept after filtering, not the number of worksheet rows
        ' scanned.
        MessageBox.Show(CType(dtTac.Rows.Count, String) & " parts imported")

' Every exit passes through here, whether the open or the delete failed, the copy failed, or the
' import succeeded.
Cleanup:

        If (owb Is Nothing) = False Then
            ' DisplayAlerts is turned off so that Quit closes Excel without a save prompt.
            owb.Application.DisplayAlerts = False
            owb.Application.Quit()
        End If

        ' Runs even when no workbook was opened.
        SwExcel.Application.KillAllDeadInstances()

        ' An empty strErrorMsg means success, and the count box has already been shown.
        If strErrorMsg <> String.Empty Then
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to import parts", strErrorMsg, strSql))
        End If

    End Sub

    ''' <summary>
    ''' Same flow as the handler above, but for a workbook whose sheets are all read except a fixed
    ''' exclusion list. Part number, description and price come from columns 3, 4 and 5.
    ''' </summary>
    Private Sub btnIntegralPricingImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIntegralPricingImport.Click

        Dim cnxTac As SwDbConnection
        Dim owb As Workbook
        Dim dtTac As DataTable
        Dim lstWorksheetNames As List(Of String)
        Dim strWorksheetName As String
        Dim astrWorksheetsToExclude() As String
        Dim owsWorksheet As Worksheet
        Dim intFirstColumn As Int32
        Dim intLastColumn As Int32
        Dim intLastRow As Int32
        Dim intFirstRow As Int32
        Dim intExcelRow As Int32
        Dim strPartNumber As String
        Dim strDescription As String
        Dim strProductCategory As String
        Dim strProductFamily As String
        Dim dblListPrice As Double
        Dim strErrorMsg As String
        Dim strSql As String

        strErrorMsg = String.Empty
        strSql = String.Empty

        cnxTac = New SwDbConnection(SwDbNetProvider.SqlClient, gDsGlobals.Application.IniFile.ReadEntry("database", "TacImportToSql", "", False))

        owb = SwExcel.Application.OpenWorkbook(fnbIntegralPricingWorkbook.FileName, True, strErrorMsg)

        If owb Is Nothing Then
            GoTo Cleanup
        End If

        strSql = "DELETE FROM PartsSecurity WHERE Source = 'Integral'"

        cnxTac.ExecuteNonQuery(strSql, strErrorMsg)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If

        dtTac = New DataTable
        dtTac.Columns.Add("Source", GetType(String))
        dtTac.Columns.Add("PartNumber", GetType(String))
        dtTac.Columns.Add("Description", GetType(String))
        dtTac.Columns.Add("ListPrice", GetType(Double))
        dtTac.Columns.Add("WorksheetName", GetType(String))
        ' There is no ProductCategory column in this table, so that field is not filled for these
        ' rows.
        dtTac.Columns.Add("Supplier", GetType(String))

        lstWorksheetNames = SwExcel.Workbook.GetWorksheetList(owb)

        ' Array.IndexOf is an exact, case-sensitive match, so a sheet renamed even slightly will
        ' be imported.
        astrWorksheetsToExclude = {"Summary", "Technical Services", "Training Courses", "Order Form", "Warranty & Return", "Part #'s", "Discontinued Parts-All"}

        For Each strWorksheetName In lstWorksheetNames

            If Array.IndexOf(astrWorksheetsToExclude, strWorksheetName) >= 0 Then
                Continue For
            End If

            owsWorksheet = SwExcel.Workbook.GetWorksheetByName(owb, strWorksheetName)

            lblStatus.Text = "Importing from Worksheet '" & strWorksheetName & "'"
            System.Windows.Forms.Application.DoEvents()

            SwExcel.Worksheet.GetUsedArea(owsWorksheet, intFirstColumn, intLastColumn, intFirstRow, intLastRow)

            SwProgressBar.Reset(pbStatus, intLastRow)

            For intExcelRow = intFirstRow To intLastRow

                pbStatus.Value = intExcelRow
                System.Windows.Forms.Application.DoEvents()

                strPartNumber = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 3).Trim

                If strPartNumber = String.Empty Then
                    Continue For
                End If

                ' Only with a debugger attached, execution breaks on part numbers starting with
                ' this prefix; without one the check has no effect.
                If strPartNumber.StartsWith("DSX168080") AndAlso System.Diagnostics.Debugger.IsAttached Then
                    Stop
                End If

                strDescription = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 4).Trim

                If strDescription = String.Empty Then
                    Continue For
                End If

                strDescription = CleanDescription(strDescription)
                ' strProductCategory is set but never added to the row.
                strProductCategory = String.Empty
                strProductFamily = "Integral"

                dblListPrice = SwExcel.Cell.GetCellDoubleValue(owsWorksheet, intExcelRow, 5)

                If dblListPrice <= 0.0# Then
                    Continue For
                End If

                ' The sixth value, the fixed family text, fills the Supplier column.
                dtTac.Rows.Add(New Object() {"Integral", strPartNumber, strDescription, dblListPrice, strWorksheetName, strProductFamily})

            Next

        Next

        strErrorMsg = PerformBulkImport(dtTac, "PartsSecurity", cnxTac.ConnectionString)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If

        MessageBox.Show(CType(dtTac.Rows.Count, String) & " parts imported")

Cleanup:

        If (owb Is Nothing) = False Then
            owb.Application.DisplayAlerts = False
            owb.Application.Quit()
        End If

        SwExcel.Application.KillAllDeadInstances()

        If strErrorMsg <> String.Empty Then
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to import parts", strErrorMsg, strSql))
        End If

    End Sub

    ''' <summary>
    ''' Reads every worksheet of the selected workbook with no filtering. Part number, description
    ''' and price come from columns 2, 3 and 5; type, category and family come from columns 10, 12
    ''' and 13.
    ''' </summary>
    Private Sub btnPelcoPriceListImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPelcoPriceListImport.Click

        Dim cnxTac As SwDbConnection
        Dim owb As Workbook
        Dim dtTac As DataTable
        Dim lstWorksheetNames As List(Of String)
        Dim strWorksheetName As String
        Dim owsWorksheet As Worksheet
        Dim intFirstColumn As Int32
        Dim intLastColumn As Int32
        Dim intLastRow As Int32
        Dim intFirstRow As Int32
        Dim intExcelRow As Int32
        Dim strPartNumber As String
        Dim strDescription As String
        Dim strProductCategory As String
        Dim strProductFamily As String
        Dim strProductType As String
        Dim strSupplier As String
        Dim dblListPrice As Double
        Dim strErrorMsg As String
        Dim strSql As String

        strErrorMsg = String.Empty
        strSql = String.Empty

        cnxTac = New SwDbConnection(SwDbNetProvider.SqlClient, gDsGlobals.Application.IniFile.ReadEntry("database", "TacImportToSql", "", False))

        owb = SwExcel.Application.OpenWorkbook(fnbPelcoPriceList.FileName, True, strErrorMsg)

        If owb Is Nothing Then
            GoTo Cleanup
        End If

        strSql = "DELETE FROM PartsSecurity WHERE Source = 'Pelco'"

        cnxTac.ExecuteNonQuery(strSql, strErrorMsg)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If

        dtTac = New DataTable
        dtTac.Columns.Add("Source", GetType(String))
        dtTac.Columns.Add("PartNumber", GetType(String))
        dtTac.Columns.Add("Description", GetType(String))
        dtTac.Columns.Add("ListPrice", GetType(Double))
        dtTac.Columns.Add("WorksheetName", GetType(String))
        dtTac.Columns.Add("Supplier", GetType(String))
        dtTac.Columns.Add("ProductCategory", GetType(String))
        dtTac.Columns.Add("ProductType", GetType(String))
        ' This table has nine columns: three more than the second handler and two more than the
        ' first.
        dtTac.Columns.Add("ProductFamily", GetType(String))

        lstWorksheetNames = SwExcel.Workbook.GetWorksheetList(owb)

        ' No sheet is skipped here, so a sheet that has no parts contributes only rows that fail
        ' the part-number, description or price checks.
        For Each strWorksheetName In lstWorksheetNames

            owsWorksheet = SwExcel.Workbook.GetWorksheetByName(owb, strWorksheetName)

            lblStatus.Text = "Importing from Worksheet '" & strWorksheetName & "'"
            System.Windows.Forms.Application.DoEvents()

            SwExcel.Worksheet.GetUsedArea(owsWorksheet, intFirstColumn, intLastColumn, intFirstRow, intLastRow)

            SwProgressBar.Reset(pbStatus, intLastRow)

            For intExcelRow = intFirstRow To intLastRow

                pbStatus.Value = intExcelRow
                System.Windows.Forms.Application.DoEvents()

                strPartNumber = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 2).Trim

                If strPartNumber = String.Empty Then
                    Continue For
                End If

                strDescription = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 3).Trim

                If strDescription = String.Empty Then
                    Continue For
                End If

                strDescription = CleanDescription(strDescription)
                ' Column 11 is not read.
                strProductType = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 10).Trim
                strSupplier = "Pelco"
                strProductCategory = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 12).Trim
                strProductFamily = SwExcel.Cell.GetCellStringValue(owsWorksheet, intExcelRow, 13).Trim

                dblListPrice = SwExcel.Cell.GetCellDoubleValue(owsWorksheet, intExcelRow, 5)

                If dblListPrice <= 0.0# Then
                    Continue For
                End If

                ' The values follow the nine columns in the order they were added. The Supplier
                ' value is fixed, so every row from this workbook carries the same supplier.
                dtTac.Rows.Add(New Object() {"Pelco", strPartNumber, strDescription, dblListPrice, strWorksheetName, strSupplier, strProductCategory, strProductType, strProductFamily})

            Next

        Next

        ' Nothing is written to PartsSecurity until every sheet has been read, so a worksheet
        ' error stops the import before the bulk copy.
        strErrorMsg = PerformBulkImport(dtTac, "PartsSecurity", cnxTac.ConnectionString)

        If strErrorMsg <> String.Empty Then
            GoTo Cleanup
        End If

        MessageBox.Show(CType(dtTac.Rows.Count, String) & " parts imported")

Cleanup:

        If (owb Is Nothing) = False Then
            owb.Application.DisplayAlerts = False
            owb.Application.Quit()
        End If

        SwExcel.Application.KillAllDeadInstances()

        If strErrorMsg <> String.Empty Then
            ' SwString.StrSqlErrorMsg receives strSql, which is still empty when the workbook
            ' failed to open, and holds the DELETE text for any later error.
            MessageBox.Show(SwString.StrSqlErrorMsg("Unable to import parts", strErrorMsg, strSql))
        End If

    End Sub

End Class
