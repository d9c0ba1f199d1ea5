' Handles the project explorer's Tools menu: each handler opens a tool form, runs a project-wide
' operation behind a status form, or does a one-off database or library maintenance job. Most tool
' launches are gated in one of two ways. One is a frmVsdSelector dialog, where cancel, a reported
' error or an empty selection stops the launch. The other is a ProjectDb.ScanVsdFiles project
' scan, whose returned error string decides whether the tool opens. Errors travel as strings, not
' exceptions: an empty or unset string means success and anything else goes to a message box. The
' price update runs in three steps: confirm, show a modal status form whose Go button handler does
' the work, then read the outcome back from that form.
Imports Aldenor.Data
Imports Aldenor.DbManager
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Types
Imports Aldenor.Windows.Forms


Partial Public Class frmProjectExplorer
    Inherits System.Windows.Forms.Form
    Implements IProjectExplorerForm


    ''' <summary>
    ''' Gates the Page Wizard behind a file selector with VSD files preselected. Cancel only
    ''' disposes the selector, a selector error is reported, and a zero-file selection returns
    ''' without any message. Nothing from the selector is passed to frmPageWizard here.
    ''' </summary>
    Private Sub mnuToolsPageWizard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPageWizard.Click
        Dim objForm As frmPageWizard
        Dim objSelector As New frmVsdSelector
        objSelector.Text = "Select Files Containing Pages for Page Wizard"
        objSelector.AutoSetVsdFilesIsSelected = True
        ' strError stays Nothing unless the selector reports an error; VB's string = and <> treat
        ' Nothing like "", so the final check then skips the message box.
        Dim strError As String

        If objSelector.ShowDialog() = DialogResult.Cancel Then
            objSelector.Dispose()
        Else
            If objSelector.ErrorMessage <> "" Then
                strError = objSelector.ErrorMessage
            Else
                ' Dispose comes before Exit Sub here because leaving early skips the shared
                ' Dispose after the If block.
                If objSelector.SelectedFileCount = 0 Then objSelector.Dispose() : Exit Sub

                objForm = New frmPageWizard
                objForm.ShowDialog()
                objForm.Dispose()
            End If
            objSelector.Dispose()

            If (strError <> "") Then MessageBox.Show("Unable to start Page Wizard: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub mnuToolsPrintManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPrintManager.Click
        Dim objForm As New frmPrintManager()
        objForm.ShowDialog()
        objForm.Dispose()
    End Sub

    ''' <summary>
    ''' Uses the same selector gate as the Page Wizard handler, but opens frmRevisionNotes.
    ''' </summary>
    Private Sub mnuToolsRevisionNotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRevisionNotes.Click
        Dim objForm As frmRevisionNotes
        Dim objSelector As New frmVsdSelector
        objSelector.Text = "Select Files Containing Pages for Revision Notes"
        objSelector.AutoSetVsdFilesIsSelected = True
        Dim strError As String

        If objSelector.ShowDialog() = DialogResult.Cancel Then
            objSelector.Dispose()
        Else
            If objSelector.ErrorMessage <> "" Then
                strError = objSelector.ErrorMessage
            Else
                ' An empty selection ends the handler quietly, with no message shown.
                If objSelector.SelectedFileCount = 0 Then Exit Sub

                objForm = New frmRevisionNotes
                objForm.ShowDialog()
                objForm.Dispose()
            End If

            If (strError <> "") Then MessageBox.Show("Unable to start Revision Notes: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same selector gate as the Page Wizard handler, but opens frmTableOfContents.
    ''' </summary>
    Private Sub mnuToolsTableOfContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsTableOfContents.Click
        Dim objForm As frmTableOfContents
        Dim objSelector As New frmVsdSelector
        objSelector.Text = "Select Files Containing Pages for Table of Contents"
        objSelector.AutoSetVsdFilesIsSelected = True
        Dim strError As String

        If objSelector.ShowDialog() = DialogResult.Cancel Then
            objSelector.Dispose()
        Else
            If objSelector.ErrorMessage <> "" Then
                strError = objSelector.ErrorMessage
            Else
                If objSelector.SelectedFileCount = 0 Then Exit Sub

                objForm = New frmTableOfContents
                objForm.ShowDialog()
                objForm.Dispose()
            End If

            If (strError <> "") Then MessageBox.Show("Unable to start Table of Contents: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' IncludeOnlyValveSchedules is set before ShowDialog so the selector lists only valve
    ''' schedules; the legend is then generated synchronously on the UI thread.
    ''' </summary>
    Private Sub mnuToolsValveLegend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsValveLegend.Click
        Dim objSelector As New frmVsdSelector
        objSelector.Text = "Select Valve Schedules to Include in Legend"
        objSelector.IncludeOnlyValveSchedules = True
        objSelector.AutoSetVsdFilesIsSelected = True
        Dim objStatusForm As Global.frmStatus2
        Dim strError As String

        If objSelector.ShowDialog() = DialogResult.Cancel Then
            objSelector.Dispose()
        Else
            If objSelector.ErrorMessage <> "" Then
                strError = objSelector.ErrorMessage
            Else
                If objSelector.SelectedFileCount = 0 Then Exit Sub

                objStatusForm = New Global.frmStatus2
                objStatusForm.StatusTitle = "Designer Suite 2005"
                objStatusForm.StatusHeading = "Generating Valve Legend"
                objStatusForm.StatusText = "Please Wait..."
                ' GenerateValveLegend receives neither the progress bar nor any abort hook, so
                ' both controls are hidden and the form only shows a wait message.
                objStatusForm.pbStatus.Visible = False
                objStatusForm.cmdAbort.Visible = False
                objStatusForm.Show()
                objStatusForm.Cursor = Cursors.WaitCursor
                ' DoEvents lets the modeless status form paint before the blocking call below
                ' holds the UI thread.
                Application.DoEvents()

                ' The returned string is reused as the error for the final check; an empty result
                ' means the legend was created.
                strError = modValveLegend.GenerateValveLegend()
                objStatusForm.Close()
            End If

            If (strError <> "") Then MessageBox.Show("Unable to create Valve Legend: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Runs a project scan before opening Site Manager. Only the returned error string decides
    ''' whether the form opens; the Boolean the scan fills in is not read here.
    ''' </summary>
    Private Sub mnuToolsSiteManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsSiteManager.Click
        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim objForm As frmSiteManager
        Dim blnSteinForm As Boolean

        ' The same call and arguments precede the reporting, PDF and WorkPlace Tech tools, and
        ' Update Project Scan uses it too; that handler is the only one that reads the filled-in
        ' Boolean.
        strError = objDb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnSteinForm, Me)
        If (strError = "") Then
            objForm = New frmSiteManager
            objForm.ShowDialog()
            objForm.Dispose()
        End If

        If (strError <> "") Then MessageBox.Show("Unable to start Site Manager: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Opens the valve schedule manager modelessly so the explorer stays usable; the wait cursor
    ''' covers only construction and Initialize, not the form's lifetime.
    ''' </summary>
    Private Sub mnuToolsValveSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsValveSchedule.Click
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim objForm As New frmDsScheduleManagerValves
        Call objForm.Initialize(gDsGlobals)
        Me.Cursor = Cursors.Default
        Application.DoEvents()

        ' Show does not block, so the file list refresh cannot simply follow it; it is hooked to
        ' the form's Closed event instead.
        AddHandler objForm.Closed, AddressOf mnuToolsValveSchedule_OnFormClose

        objForm.Show()
    End Sub


    ''' <summary>
    ''' Runs after the valve schedule manager closes, so the explorer's file list is rebuilt from
    ''' the current state.
    ''' </summary>
    Private Sub mnuToolsValveSchedule_OnFormClose(ByVal sender As Object, ByVal e As System.EventArgs)
        lvFileList_Refresh()
    End Sub


    ''' <summary>
    ''' Uses the same scan gate as Site Manager, but opens frmDsreReporting.
    ''' </summary>
    Private Sub mnuToolsDsre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDsre.Click
        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim objForm As frmDsreReporting
        Dim blnSteinForm As Boolean

        strError = objDb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnSteinForm, Me)
        If (strError = "") Then
            objForm = New frmDsreReporting
            objForm.ShowDialog()
            objForm.Dispose()
        End If

        If (strError <> "") Then MessageBox.Show("Unable to start Reporting Engine: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    '******************************************************************************************************
    Private Sub mnuToolsUpdatePricesForParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsUpdatePricesForParts.Click
        ' After an OKCancel confirmation, the work happens in
        ' mnuToolsUpdatePricesForParts_Click_Go, wired to the modal status form's Go button. The
        ' result comes back through the form's ErrorMessage and StatusAborted once ShowDialog
        ' returns.
        Dim objForm As Global.frmStatus2
        Dim strErrorMessage As String

        If MessageBox.Show("Are you sure you want to update all the prices for the parts already found in scanned drawings and schedules?", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub

        objForm = New Global.frmStatus2
        objForm.StatusTitle = "Updating Prices for Parts in Project"
        objForm.StatusHeading = "Updating Prices for Parts in Project"
        objForm.StatusText = ""
        ' Abort is offered only until Go is pressed. StatusCloseOnAbort ends the dialog on abort,
        ' and then StatusAborted suppresses the success message below.
        objForm.StatusAllowAbort = True
        objForm.StatusCloseOnAbort = True
        objForm.StatusShowGoButton = True
        objForm.StatusGoButtonTitle = "Update"
        AddHandler objForm.btnGo.Click, AddressOf mnuToolsUpdatePricesForParts_Click_Go

        objForm.ShowDialog()
        strErrorMessage = objForm.ErrorMessage
        objForm.Close()

        ' An error takes precedence; the success message appears only when there was no error and
        ' no abort.
        If strErrorMessage <> "" Then
            MessageBox.Show(strErrorMessage, gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf Not objForm.StatusAborted Then
            MessageBox.Show("Part Pricing and Descriptions Updated.", gDsGlobals.Application.ApplicationTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    '******************************************************************************************************
    Private Sub mnuToolsUpdatePricesForParts_Click_Go(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Finds its status form from the clicked button. It hides Go and disables abort before
        ' starting, so the update can be neither restarted nor stopped midway. It then runs the
        ' update with the form's progress bar and hands the error back to the menu handler.
        Dim strError As String = String.Empty
        Dim objForm As Global.frmStatus2 = SwForm.FindParentForm(CType(sender, Button))

        objForm.StatusShowGoButton = False
        objForm.StatusAllowAbort = False

        Dim objDb As New ProjectDb(gDsGlobals)
        strError = objDb.UpdateVsdPartsFromPartsDatabase(0, -1, objForm.pbStatus)

        objForm.Close()
        ' Setting ErrorMessage after Close still reaches the caller, because this handler runs
        ' inside the dialog's modal loop and ShowDialog in the menu handler returns only after it
        ' exits.
        objForm.ErrorMessage = strError
    End Sub


    ''' <summary>
    ''' Uses the same scan gate as Site Manager, but opens frmPdfReports.
    ''' </summary>
    Private Sub mnuToolsPdfFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsPdfFiles.Click
        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim objForm As frmPdfReports
        Dim blnSteinForm As Boolean

        strError = objDb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnSteinForm, Me)
        If (strError = "") Then
            objForm = New frmPdfReports
            objForm.ShowDialog()
            objForm.Dispose()
        End If

        If (strError <> "") Then MessageBox.Show("Unable to start PDF Report Utility: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Uses the same scan gate, but unlike the other scan-gated tools it calls Initialize with
    ''' gDsGlobals before showing the form.
    ''' </summary>
    Private Sub mnuToolsWorkPlaceTech_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsWorkPlaceTech.Click
        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim objForm As frmWptIntegration
        Dim blnSteinForm As Boolean

        strError = objDb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnSteinForm, Me)
        If (strError = "") Then
            objForm = New frmWptIntegration
            Call objForm.Initialize(gDsGlobals)
            objForm.ShowDialog()
            objForm.Dispose()
        End If

        If (strError <> "") Then MessageBox.Show("Unable to start WorkPlace Tech Generation Utility: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub mnuToolsDatabaseManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsDatabaseManager.Click
        ' The wizard gets the title, icon, parts database path, INI file, the name "DbManager" and
        ' the manager path; any error string it returns is shown as a warning.
        Dim objWizard As New ImportWizard("Designer Suite 2005", Me.Icon, _
                                          gDsGlobals.Application.PartsDatabasePath, gDsGlobals.Application.IniFile, _
                                          "DbManager", gDsGlobals.Application.DbManagerPath)

        ' Registers a check the wizard calls on a source database before importing, so the
        ' explorer can reject unsuitable files.
        objWizard.PreImportValidateSourceDatabaseCallback = New ImportWizard.PreImportValidateSourceDatabaseCallbackDelegate(AddressOf Me.mnuToolsDatabaseManager_ValidatePartsDbVersionCallback)

        Dim strError As String = objWizard.ShowImportWizardDialog()
        If (strError <> String.Empty) Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub


    ''' <summary>
    ''' Opens the given file as a PartsDb and passes 6 to ValidateVersion. An empty return accepts
    ''' the file; otherwise ValidateVersion's message is returned as the reason for rejection.
    ''' </summary>
    Public Function mnuToolsDatabaseManager_ValidatePartsDbVersionCallback(ByVal strDatabaseFileName As String) As String
        Dim objPartsDb As New PartsDb(strDatabaseFileName)
        Dim strError As String = String.Empty

        If (Not objPartsDb.ValidateVersion(6, strError)) Then Return strError
        Return String.Empty
    End Function

    ''' <summary>
    ''' The wait cursor spans construction, Initialize and the whole modal dialog, and is reset only
    ''' after the dialog closes. Initialize receives the explorer form itself.
    ''' </summary>
    Private Sub mnuToolsOptions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsOptions.Click
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim objForm As New frmOptions
        Call objForm.Initialize(Me)
        objForm.ShowDialog()
        Me.Cursor = Cursors.Default
        Application.DoEvents()

        objForm.Dispose()
    End Sub

    Private Sub mnuToolsRunImportScript_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRunImportScript.Click
        Dim frmScript As New frmImportScripts()

        ' The script form opens modelessly, starting from the DbManager path held in gDsGlobals.
        frmScript.SetDefaultPath(gDsGlobals.Application.DbManagerPath)

        frmScript.Show()
    End Sub

    ''' <summary>
    ''' Shown modelessly, and no result from the validation form is observed here.
    ''' </summary>
    Private Sub mnuToolsValidateDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsValidateDatabase.Click
        Dim objForm As New frmDatabaseValidation
        objForm.Show()
    End Sub

    ''' <summary>
    ''' Shown modelessly, and no result from the import form is observed here.
    ''' </summary>
    Private Sub mnuToolsImportToSql_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsImportToSql.Click
        Dim objForm As New frmDatabaseImportToSql

        objForm.Show()
    End Sub

    ''' <summary>
    ''' Runs the same parts update as Update Prices, but with no confirmation, no Go button and no
    ''' abort. The modeless frmStatus stays up while the call blocks the UI thread, and the outcome
    ''' is shown as a bare message.
    ''' </summary>
    Private Sub mnuToolsRescanPartsInDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsRescanPartsInDatabase.Click
        Dim objStatusForm As New Global.frmStatus
        objStatusForm.StatusTitle = "Updating Prices for Parts in Project"
        objStatusForm.StatusHeading = "Updating Prices for Parts in Project"
        objStatusForm.StatusText = ""
        objStatusForm.StatusAllowAbort = False

        objStatusForm.Show()

        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String = objDb.UpdateVsdPartsFromPartsDatabase(0, -1, objStatusForm.pbStatus)

        objStatusForm.Close()

        If strError <> "" Then
            MessageBox.Show(strError)
        Else
            MessageBox.Show("Done")
        End If

    End Sub

    Private Sub mnuToolsTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsTest.Click
        ' Opens the WorkPlace Tech form modelessly without the project scan that the menu's
        ' WorkPlace Tech handler runs first.
        Dim objForm As New frmWptIntegration
        objForm.Initialize(gDsGlobals)
        objForm.Show()
    End Sub

    ''' <summary>
    ''' Writes each reported byte count to debug output and always returns an empty string, so it
    ''' never reports an error to its caller.
    ''' </summary>
    Public Function DownloadTestCallback(ByVal intBytesRead As Integer) As String
        System.Diagnostics.Debug.WriteLine(intBytesRead)
        Return String.Empty
    End Function

    Private Function DownloadBinaryFile() As String
        Dim strFileName As String
        Dim strUrlPath As String

        strFileName = InputBox("File Name to download")
        ' InputBox returns "" on Cancel as well as on blank input, and both cases return an empty
        ' string straight away.
        If strFileName = "" Then Return String.Empty

        strUrlPath = "http://mailforward.example/Desginer Suite 2005/" & strFileName
    End Function

    Private Sub ImportDs2000MdbRows()
        Dim strMdbFile As String = "C:\Chris Sample\DS 2005\BACnet Stencil\DS2000.mdb"
        Dim strExcelFile As String = "C:\Chris Sample\DS 2005\BACnet Stencil\DS2000mdb Changes.xls"
        Dim strSql As String
        Dim ConnectionDs2000 As SwDbConnection
        Dim CommandDs2000 As SwDbCommand
        Dim ConnectionExcel As SwDbConnection
        Dim CommandExcel As SwDbCommand
        Dim tblExcel As System.Data.DataTable
        Dim objRow As System.Data.DataRow
        Dim strError As String

        ' Copies three columns from each worksheet row into tblParts of an Access database, after
        ' an OKCancel confirmation. Any failure jumps to ExitSub, where the error is shown.
        If MessageBox.Show("Update Ds2000 MDB file?", "Update MDB", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub

        ConnectionDs2000 = New SwDbConnection(strMdbFile)
        ConnectionDs2000.UserID = "<USER_ID>"
        ConnectionDs2000.Password = "<PASSWORD>"
        ConnectionDs2000.MdwFile = "C:\Program Files\Designer Suite 2002\db\ics.mdw"
        ' A Nothing command is the failure signal; strError then carries the reason to the message
        ' shown at ExitSub.
        CommandDs2000 = ConnectionDs2000.Open(strError)
        If (CommandDs2000 Is Nothing) Then GoTo ExitSub

        ConnectionExcel = New SwDbConnection(strExcelFile)
        CommandExcel = ConnectionExcel.Open(strError)
        If CommandExcel Is Nothing Then GoTo ExitSub

        ' The $ suffix addresses the worksheet tblParts, which is how the OLE DB Excel provider
        ' names sheets.
        strSql = "SELECT * FROM [tblParts$]"
        tblExcel = CommandExcel.ExecuteDataTable(strSql, "Table", strError)
        If tblExcel Is Nothing Then GoTo ExitSub

        For Each objRow In tblExcel.Rows
            strSql = "INSERT INTO tblParts (strPart, strItemCode, strPartType) VALUES (" & _
                     SwString.StrSqlParam(SwDataRow.GetStringValue(objRow, "strPart")) & _
                     SwString.StrSqlParam(SwDataRow.GetStringValue(objRow, "strItemCode")) & _
                     SwString.StrSqlParam(SwDataRow.GetStringValue(objRow, "strPartType"), True) & _
                     ")"

            CommandDs2000.ExecuteNonQuery(strSql, strError)
            ' The first failed insert stops the loop, and rows inserted before it remain in the
            ' database.
            If (strError <> "") Then Exit For
        Next

ExitSub:
        ' ConnectionDs2000 is created before any jump, so it is closed unconditionally. The Excel
        ' connection is still Nothing if the first open failed, hence its guard.
        Call ConnectionDs2000.Close()
        If ConnectionExcel IsNot Nothing Then Call ConnectionExcel.Close()
        If strError <> "" Then
            MessageBox.Show(strError)
        Else
            MessageBox.Show("Done")
        End If

    End Sub

    Private Sub MergeSystemLibraryTables()
        ' Rebuilds three tables from per-category source tables. It walks tblLibrary for
        ' categories, each tblLibrary_<category> table for properties, and each
        ' tblLibrary_<category>_<property> table for values, inserting one row per entry. Any
        ' error jumps to ExitSub and keeps the rows inserted so far.
        Dim strSql As String = ""
        Dim ConnectionStd As SwDbConnection
        Dim CommandStd As SwDbCommand
        Dim strError As String
        Dim tblCategories As System.Data.DataTable
        Dim tblProperties As System.Data.DataTable
        Dim tblValues As System.Data.DataTable
        Dim rowCatgory As System.Data.DataRow
        Dim rowProperty As System.Data.DataRow
        Dim rowValue As System.Data.DataRow
        Dim strCategoryNumber As String
        Dim strPropertyNumber As String
        Dim strValueNumber As String
        Dim intValueOrder As Integer

        ConnectionStd = New SwDbConnection("C:\Program Files\Designer SUite 2005\db\System Library.mdb")
        CommandStd = ConnectionStd.Open(strError)
        If (CommandStd Is Nothing) Then GoTo ExitSub

        ' All three target tables are cleared first, so a rerun rebuilds them instead of adding
        ' duplicate rows.
        strSql = "DELETE FROM tblSystemLibraryCategories"
        CommandStd.ExecuteNonQuery(strSql, strError)
        If strError <> "" Then GoTo ExitSub

        strSql = "DELETE FROM tblSystemLibraryProperties"
        CommandStd.ExecuteNonQuery(strSql, strError)
        If strError <> "" Then GoTo ExitSub

        strSql = "DELETE FROM tblSystemLibraryPropertyValues"
        CommandStd.ExecuteNonQuery(strSql, strError)
        If strError <> "" Then GoTo ExitSub

        strSql = "SELECT * FROM tblLibrary ORDER BY strID"
        tblCategories = CommandStd.ExecuteDataTable(strSql, "Categories", strError)
        If (tblCategories Is Nothing) Then GoTo ExitSub

        For Each rowCatgory In tblCategories.Rows
            strCategoryNumber = SwDataRow.GetStringValue(rowCatgory, "strID")
            ' CategoryID keeps the strID text, while the display order comes from Val: for example
            ' "12" gives 12 and "07" gives 7. Only the last value in each list passes True to
            ' StrSqlParam.
            strSql = "INSERT INTO tblSystemLibraryCategories (CategoryID, CategoryName, CategoryDisplayOrder) VALUES (" & _
                     SwString.StrSqlParam(strCategoryNumber) & _
                     SwString.StrSqlParam(SwDataRow.GetStringValue(rowCatgory, "strCategory")) & _
                     SwString.StrSqlParam(Val(strCategoryNumber), True) & _
                     ")"
            CommandStd.ExecuteNonQuery(strSql, strError)
            If strError <> "" Then GoTo ExitSub

            ' The source table name is built from the category ID, so category "12" reads
            ' tblLibrary_12 in strID order.
            strSql = "SELECT * FROM tblLibrary_" & strCategoryNumber & " ORDER BY strID"
            tblProperties = CommandStd.ExecuteDataTable(strSql, "Properties", strError)
            If (tblProperties Is Nothing) Then GoTo ExitSub

            For Each rowProperty In tblProperties.Rows
                strPropertyNumber = SwDataRow.GetStringValue(rowProperty, "strID")
                strSql = "INSERT INTO tblSystemLibraryProperties (CategoryID, PropertyID, PropertyName, PropertyDisplayOrder) VALUES (" & _
                         SwString.StrSqlParam(strCategoryNumber) & _
                         SwString.StrSqlParam(strPropertyNumber) & _
                         SwString.StrSqlParam(SwDataRow.GetStringValue(rowProperty, "strDescription")) & _
                         SwString.StrSqlParam(Val(strPropertyNumber), True) & _
                         ")"
                CommandStd.ExecuteNonQuery(strSql, strError)
                If strError <> "" Then GoTo ExitSub

                ' Category "12" with property "3" reads tblLibrary_12_3.
                strSql = "SELECT * FROM tblLibrary_" & strCategoryNumber & "_" & strPropertyNumber & " ORDER BY strID"
                tblValues = CommandStd.ExecuteDataTable(strSql, "PropValues", strError)
                If (tblValues Is Nothing) Then GoTo ExitSub

                ' The counter is reset for each property, so its values get orders 1, 2, 3 and so
                ' on, in strID order.
                intValueOrder = 0
                For Each rowValue In tblValues.Rows
                    intValueOrder = intValueOrder + 1
                    strValueNumber = SwDataRow.GetStringValue(rowValue, "strID")
                    strSql = "INSERT INTO tblSystemLibraryPropertyValues (CategoryID, PropertyID, PropertyValue, PropertyValueDisplayText, PropertyValueDisplayOrder) VALUES (" & _
                             SwString.StrSqlParam(strCategoryNumber) & _
                             SwString.StrSqlParam(strPropertyNumber) & _
                             SwString.StrSqlParam(strValueNumber) & _
                             SwString.StrSqlParam(SwDataRow.GetStringValue(rowValue, "strDescription")) & _
                             SwString.StrSqlParam(intValueOrder, True) & _
                             ")"
                    CommandStd.ExecuteNonQuery(strSql, strError)
                    If strError <> "" Then GoTo ExitSub

                Next

            Next
        Next

ExitSub:
        Call ConnectionStd.Close()
        If strError <> "" Then
            ' The last SQL statement is included, so the failing statement is visible in the
            ' message.
            MessageBox.Show(strError & "  strCmd=[" & strSql & "]")
            Exit Sub
        End If

        MessageBox.Show("Done")
    End Sub

    Private Sub UpdateStdLibraryFiles()
        Dim strName As String
        Dim strFileName As String
        Dim lngPos As Integer
        Dim strCategory As String
        Dim strDescription As String
        Dim objFileProps As SwOleFileProperties

        ' For each .vsd file in the source library folder, this splits the name at "~", writes the
        ' left part as a custom property, sets author and title, then copies the file to another
        ' library folder under the right part's name.
        For Each strFileName In SwDirectory.DirectoryGetFiles("C:\Program Files\Designer Suite 2002\Library", "*.vsd")
            strName = SwFile.FileSpecFileName(strFileName)
            ' With no tilde, InStr returns 0, and Mid from position 1 then makes the description
            ' the whole name.
            lngPos = InStr(strName, "~")
            ' For strName "HV-01~Damper", lngPos is 6, so the left length is 6-1-3 = 2, giving
            ' "HV"; the three characters just before the tilde are dropped.
            strCategory = SwString.StrLeft(strName, lngPos - 1 - 3)
            ' Continuing the example, Mid from position 7 gives "Damper", which becomes the title
            ' and the copied file's name.
            strDescription = Mid(strName, lngPos + 1)
            Call SwOleFileProperties.SetCustomPropertyValue(strFileName, "Ds.System.PropertyCodeString", strCategory)
            objFileProps = New SwOleFileProperties
            objFileProps.OpenFile(strFileName, False)
            objFileProps.SummaryProperties.Author = "Aldenor Technologies, Inc."
            objFileProps.SummaryProperties.Title = strDescription
            objFileProps.SaveFile()
            objFileProps.CloseFile()
            SwFile.FileCopy(strFileName, "C:\Program Files\Designer Suite 2005\Library\" & strDescription, True)
        Next

        MsgBox("Done")
    End Sub

    ''' <summary>
    ''' Runs the project scan by itself. An error takes precedence over an abort, and an abort over
    ''' the up-to-date message.
    ''' </summary>
    Private Sub mnuToolsUpdateProjectScan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsUpdateProjectScan.Click
        Dim objDb As New ProjectDb(gDsGlobals)
        Dim strError As String
        Dim blnAborted As Boolean

        strError = objDb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnAborted, Me)

        If strError <> "" Then
            MessageBox.Show(strError, "Error During Project Scan", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ElseIf blnAborted Then
            MessageBox.Show("The Project Scan was Canceled", "Project Scan Canceled", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            MessageBox.Show("The Project Database is Up to Date", "Project Scan Completed", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub mnuToolsShapeTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolsShapeTest.Click
        ' The Static value keeps the last name entered across clicks for the rest of the session,
        ' starting as "PartProperties".
        Static strStaticFunctionName As String = "PartProperties"

        ' Calls a function, chosen by name, through DsForDrawings.CallDs5 against a Visio
        ' instance, passing the project file path, application path and parts database path.
        Dim objDs As New DsForDrawings
        Dim strFunctionName As String
        Dim objVisioApp As Microsoft.Office.Interop.Visio.Application

        objVisioApp = DsForDrawings.CurrentVisioApplication
        If (objVisioApp Is Nothing) Then
            Try
                ' GetObject with no path attaches to a running Visio. If none is running it
                ' throws, and the exception is swallowed so objVisioApp stays Nothing and the
                ' check below reports it.
                objVisioApp = GetObject(, "Visio.Application")
            Catch ex As Exception
            End Try
        End If

        If (objVisioApp Is Nothing) Then
            MessageBox.Show("There is no current instance of Visio available")
            Exit Sub
        End If

        strFunctionName = strStaticFunctionName
        strFunctionName = InputBox("Function Name", "Designer Suite 2005", strFunctionName)
        ' InputBox returns "" on Cancel or blank input; either ends the handler without storing a
        ' new remembered name.
        If (strFunctionName = "") Then Exit Sub
        strStaticFunctionName = strFunctionName

        Call objDs.CallDs5(objVisioApp, strFunctionName, gDsGlobals.Project.Ds2FileFullPath, gDsGlobals.Application.ApplicationPath, gDsGlobals.Application.PartsDatabasePath)
    End Sub


End Class
