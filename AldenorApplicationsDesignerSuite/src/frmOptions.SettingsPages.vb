' Loads the application's settings from the shared INI file into the options dialog's pages when
' the form loads, and writes them back when OK is pressed, updating the global paths and template
' names as it goes. The parts-database page also reads and edits the DiscountMultipliers table
' directly, and its subscription option buttons all drive one routine that enables and disables
' the dependent controls. The user-database page fills three list views from a second database
' file. Every database call opens a fresh connection from the file name currently in its box, so
' the lists follow the selected file rather than the saved setting. ProjectExplorerForm must be
' set before OK is pressed.
Imports System.Windows.Forms
Imports Aldenor.IO
Imports Aldenor.Data
Imports Aldenor.Windows.Forms.Controls

Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

#Region "PROPERTIES"
    ''' <summary>
    ''' Holds the explorer form whose most-recently-used menu btnOK_Click rebuilds; it stays Nothing
    ''' until Initialize or this setter assigns it.
    ''' </summary>
    Public Property ProjectExplorerForm() As frmProjectExplorer
        Get
            ProjectExplorerForm = mvarProjectExplorerForm
        End Get
        Set(ByVal Value As frmProjectExplorer)
            mvarProjectExplorerForm = Value
        End Set
    End Property
#End Region

#Region "INITIALIZE"
    ''' <summary>
    ''' Must run before the user can press OK, because btnOK_Click calls MruPopulateMenu through
    ''' ProjectExplorerForm.
    ''' </summary>
    Public Sub Initialize(ByVal frmProjectExplorer As frmProjectExplorer)
        ProjectExplorerForm = frmProjectExplorer
    End Sub
#End Region

    ''' <summary>
    ''' Form.Load fires only before the form is first shown, so this reads the INI once per form
    ''' instance; after a Hide, the controls keep whatever state the user left them in.
    ''' </summary>
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
#Region "MISCELLANEOUS-PAGE"
        With gDsGlobals.Application.IniFile
            optIgnoreCache.Checked = .ReadBoolean("misc", "IgnoreCache", False)
            ' The second option button is set to the inverse of the first, so exactly one of the
            ' pair shows as checked.
            opObeyCache.Checked = Not optIgnoreCache.Checked

            chkAutoUpdate.Checked = .ReadBoolean("misc", "AutoUpdate", True)

            ' The stored count is clamped to 0–9 before it reaches the spin box; for example, a
            ' stored 12 shows as 9 and -3 shows as 0.
            Dim intDefaultNumberOfMruFilesToDisplay As Integer = .ReadInteger("misc", "mrucount", 4)
            If intDefaultNumberOfMruFilesToDisplay < 0 Then
                intDefaultNumberOfMruFilesToDisplay = 0
            ElseIf intDefaultNumberOfMruFilesToDisplay > 9 Then
                intDefaultNumberOfMruFilesToDisplay = 9
            End If
            nudMruFiles.Value = intDefaultNumberOfMruFilesToDisplay

            ' Only the exact text "OnSave" checks the box; "Never" (which OK writes) or a missing
            ' entry leaves it clear.
            chkAutoScanOnSave.Checked = (.ReadEntry("misc", "AutoScanVisioDrawings", "", False) = "OnSave")
            chkAutoScanPrompt.Checked = .ReadBoolean("misc", "AutoScanVisioDrawingsPrompt", False)

            ' When a key is absent, the current in-memory path on the global application object is
            ' used as the default, so the box never starts blank for a path the application
            ' already knows.
            fnbProjectPath.FolderName = .ReadEntry("application", "ProjectPath", gDsGlobals.Application.DefaultProjectsPath, False)
            fnbLibraryPath.FolderName = .ReadEntry("application", "LibraryPath", gDsGlobals.Application.LibraryPath, False)
            fnbDbManagerPath.FolderName = .ReadEntry("application", "DbManagerPath", gDsGlobals.Application.DbManagerPath, False)

            ' Template names go through GetTemplateFileName rather than the INI reader;
            ' btnOK_Click writes the same six keys back with SetTemplateFileName.
            fnbBlankDrawing.FileName = gDsGlobals.Application.GetTemplateFileName("blankdrawing", False)
            fnbTableOfContents.FileName = gDsGlobals.Application.GetTemplateFileName("toc", False)
            fnbValveSchedule.FileName = gDsGlobals.Application.GetTemplateFileName("valvewizard", False)
            fnbDamperSchedule.FileName = gDsGlobals.Application.GetTemplateFileName("dampers", False)
            fnbAirFlowSchedule.FileName = gDsGlobals.Application.GetTemplateFileName("airflow", False)
            fnbValveLegend.FileName = gDsGlobals.Application.GetTemplateFileName("valvedetails", False)
        End With
#End Region

#Region "PARTS-DATABASE-PAGE"
        With gDsGlobals.Application.IniFile
            fnbPartsDatabaseFile.FileName = .ReadEntry("database", "Parts", gDsGlobals.Application.PartsDatabasePath, False)
            ' SaveDatabasePageItemsToIni stores these as "1" or "0"; any positive integer counts
            ' as checked.
            chkTopParts.Checked = (.ReadInteger("misc", "TopParts", 0) > 0)
            chkTestedParts.Checked = (.ReadInteger("misc", "TestedParts", 0) > 0)
            ' This must follow the assignment of fnbPartsDatabaseFile, because
            ' PopulateDiscountMultipliers opens whatever file name that box holds.
            PopulateDiscountMultipliers()

            ' A value other than the three known words leaves every option unchecked, and the Else
            ' branch on save then writes "None".
            Dim SubscribeTo As String = .ReadEntry("PartsDbSubscription", "SubscribeTo", "None", False)
            If SubscribeTo = "None" Then
                optPartsDatabaseSubscribeNone.Checked = True
            ElseIf SubscribeTo = "Local" Then
                optPartsDatabaseSubscribeLocal.Checked = True
            ElseIf SubscribeTo = "Remote" Then
                optPartsDatabaseSubscribeInternet.Checked = True
            End If
            fnbPartsDatabaseSubscribeLocal.FileName = .ReadEntry("PartsDbSubscription", "LocalFileName", "", False)
            Aldenor.Windows.Forms.SwComboBox.SetText(cbxPartsDatabaseSubscribeDatabaseName, .ReadEntry("PartsDbSubscription", "RemoteDatabaseName", "", False))

            ' The same pattern applies here: an unknown value checks neither button, and saving
            ' falls back to "Current".
            Dim DestinationDatabase As String = .ReadEntry("PartsDbSubscription", "DestinationDatabase", "Current", False)
            If DestinationDatabase = "Current" Then
                optPartsDatabaseSubscribeSaveCurrent.Checked = True
            ElseIf DestinationDatabase = "Another" Then
                optPartsDatabaseSubscribeSaveAnother.Checked = True
            End If
            fnbPartsDatabaseSubscribeSaveFileName.FileName = .ReadEntry("PartsDbSubscription", "DestinationFileName", "", False)

            ' This call runs once with Nothing, after all the Checked assignments above, so the
            ' dependent controls match the loaded options. The handlers are attached only
            ' afterwards, so those assignments did not trigger them.
            EnableDisablePartsDatabaseSubscriptionControls(Nothing, Nothing)
            AddHandler optPartsDatabaseSubscribeNone.CheckedChanged, AddressOf EnableDisablePartsDatabaseSubscriptionControls
            AddHandler optPartsDatabaseSubscribeLocal.CheckedChanged, AddressOf EnableDisablePartsDatabaseSubscriptionControls
            AddHandler optPartsDatabaseSubscribeInternet.CheckedChanged, AddressOf EnableDisablePartsDatabaseSubscriptionControls
            AddHandler optPartsDatabaseSubscribeSaveCurrent.CheckedChanged, AddressOf EnableDisablePartsDatabaseSubscriptionControls
            AddHandler optPartsDatabaseSubscribeSaveAnother.CheckedChanged, AddressOf EnableDisablePartsDatabaseSubscriptionControls
        End With
#End Region

#Region "PDF-PAGE"
        With gDsGlobals.Application.IniFile
            ' Only the first PDF folder has a non-empty default, the "Pdf" folder under the
            ' application path; the other three start empty when absent.
            fnbPdfLocal1.FolderName = .ReadEntry("pdf", "LocalPath1", gDsGlobals.Application.ApplicationPath & "Pdf", False)
            fnbPdfLocal2.FolderName = .ReadEntry("pdf", "LocalPath2", "", False)
            fnbPdfLocal3.FolderName = .ReadEntry("pdf", "LocalPath3", "", False)
            fnbPdfLocal4.FolderName = .ReadEntry("pdf", "LocalPath4", "", False)
        End With
#End Region

#Region "USER-DATABASE-PAGE"
        ' The file name is set first because InitializeUserDatabaseListViews opens the database
        ' named in this box.
        fnbUserDatabase.FileName = gDsGlobals.Application.IniFile.ReadEntry("database", "User", gDsGlobals.Application.UserDatabasePath, False)
        InitializeUserDatabaseListViews()
#End Region

    End Sub

    ''' <summary>
    ''' Writes the general settings, then the database and PDF pages, then hides the form. The MRU
    ''' menu is rebuilt right after the new count is stored.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        With gDsGlobals.Application
            ' The Booleans are stored as their ToString text, "True" or "False".
            .IniFile.WriteEntry("misc", "IgnoreCache", optIgnoreCache.Checked.ToString)
            .IniFile.WriteEntry("misc", "AutoUpdate", chkAutoUpdate.Checked.ToString)
            .IniFile.WriteEntry("misc", "mrucount", nudMruFiles.Value.ToString)
            ProjectExplorerForm.MruPopulateMenu()

            ' Writes "OnSave" or "Never"; on Load only "OnSave" is tested for.
            .IniFile.WriteEntry("misc", "AutoScanVisioDrawings", Types.SwString.IIf(chkAutoScanOnSave.Checked, "OnSave", "Never"))
            .IniFile.WriteEntry("misc", "AutoScanVisioDrawingsPrompt", chkAutoScanPrompt.Checked.ToString)

            ' The in-memory path is normalised with a trailing slash first and that same value is
            ' written, so the INI and the global object agree; a folder typed as "C:\Projects"
            ' becomes "C:\Projects\" in both.
            gDsGlobals.Application.DefaultProjectsPath = IO.SwFile.FileSpecWithTrailingSlash(fnbProjectPath.FolderName)
            .IniFile.WriteEntry("application", "ProjectPath", .DefaultProjectsPath)

            gDsGlobals.Application.LibraryPath = IO.SwFile.FileSpecWithTrailingSlash(fnbLibraryPath.FolderName)
            .IniFile.WriteEntry("application", "LibraryPath", .LibraryPath)

            gDsGlobals.Application.DbManagerPath = IO.SwFile.FileSpecWithTrailingSlash(fnbDbManagerPath.FolderName)
            .IniFile.WriteEntry("application", "DbManagerPath", .DbManagerPath)

            .SetTemplateFileName("blankdrawing", fnbBlankDrawing.FileName)
            .SetTemplateFileName("toc", fnbTableOfContents.FileName)
            .SetTemplateFileName("valvewizard", fnbValveSchedule.FileName)
            .SetTemplateFileName("dampers", fnbDamperSchedule.FileName)
            .SetTemplateFileName("airflow", fnbAirFlowSchedule.FileName)
            .SetTemplateFileName("valvedetails", fnbValveLegend.FileName)
        End With

        SaveDatabasePageItemsToIni()
        SavePdfPageItemsToIni()
        ' The form is hidden rather than closed, so reopening it shows the same controls without
        ' re-reading the INI.
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Writes the four PDF folders, and also copies the first one into the application section's
    ''' PdfPath key.
    ''' </summary>
    Private Sub SavePdfPageItemsToIni()
        With gDsGlobals.Application.IniFile
            .WriteEntry("pdf", "LocalPath1", fnbPdfLocal1.FolderName)
            .WriteEntry("pdf", "LocalPath2", fnbPdfLocal2.FolderName)
            .WriteEntry("pdf", "LocalPath3", fnbPdfLocal3.FolderName)
            .WriteEntry("pdf", "LocalPath4", fnbPdfLocal4.FolderName)

            .WriteEntry("application", "PdfPath", fnbPdfLocal1.FolderName)
        End With
    End Sub

    Private Sub SaveDatabasePageItemsToIni()
        With gDsGlobals.Application.IniFile
            ' The parts path is written, and the global path replaced, only when the box differs
            ' from the current global value; an unchanged file leaves the INI entry as it was.
            If fnbPartsDatabaseFile.FileName <> gDsGlobals.Application.PartsDatabasePath Then
                .WriteEntry("database", "Parts", fnbPartsDatabaseFile.FileName)
                gDsGlobals.Application.PartsDatabasePath = fnbPartsDatabaseFile.FileName
            End If
            ' "1" or "0" is written to match the greater-than-zero test used on Load.
            .WriteEntry("misc", "TopParts", Types.SwString.IIf(chkTopParts.Checked, "1", "0"))
            .WriteEntry("misc", "TestedParts", Types.SwString.IIf(chkTestedParts.Checked, "1", "0"))

            ' If no subscription option is checked, the Else branch stores "None", the same as the
            ' explicit None choice.
            If optPartsDatabaseSubscribeNone.Checked Then
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "None")
            ElseIf optPartsDatabaseSubscribeLocal.Checked Then
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "Local")
            ElseIf optPartsDatabaseSubscribeInternet.Checked Then
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "Remote")
            Else
                .WriteEntry("PartsDbSubscription", "SubscribeTo", "None")
            End If
            .WriteEntry("PartsDbSubscription", "LocalFileName", fnbPartsDatabaseSubscribeLocal.FileName)
            .WriteEntry("PartsDbSubscription", "RemoteDatabaseName", cbxPartsDatabaseSubscribeDatabaseName.Text)
            ' The destination also defaults to "Current" when neither button is checked.
            If optPartsDatabaseSubscribeSaveCurrent.Checked Then
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Current")
            ElseIf optPartsDatabaseSubscribeSaveAnother.Checked Then
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Another")
            Else
                .WriteEntry("PartsDbSubscription", "DestinationDatabase", "Current")
            End If
            .WriteEntry("PartsDbSubscription", "DestinationFileName", fnbPartsDatabaseSubscribeSaveFileName.FileName)
        End With
    End Sub

#Region "BTNCANCEL_CLICK"
    ''' <summary>
    ''' Only hides the form and writes nothing to the INI; discount multiplier edits have already
    ''' gone to the database when each cell was edited, so Cancel does not undo them.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
    End Sub
#End Region

    ''' <summary>
    ''' Saves the PDF folders first, so the INI holds the folders currently shown before the search
    ''' starts. It then groups the parts table by PDF, hands the table to PdfView, and opens a
    ''' report on the result.
    ''' </summary>
    Private Sub btnPdfFindAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdfFindAll.Click
        SavePdfPageItemsToIni()
        Dim strError As String
        Dim PartsDb As New SwDbConnection(fnbPartsDatabaseFile.FileName)
        Dim Cmd As SwDbCommand = PartsDb.Open(strError)                          ''Open connection to Parts db
        ' On an open error, the empty Then branch skips straight to the Cleanup code below, which
        ' closes the connection and shows strError.
        If strError <> "" Then
        Else
            Dim dtbOriginal As DataTable
            Dim strSQLCmd As String

            ' The wait cursor and disabled button are applied before DoEvents, so the window
            ' repaints with them before the query blocks the UI thread.
            Cursor = Cursors.WaitCursor
            btnPdfFindAll.Enabled = False
            Application.DoEvents()
            ' Returns one row per distinct PDF value, with the smallest part number that uses it
            ' and a count of those parts.
            strSQLCmd = "SELECT PDF, Min(MfgPartNumber) AS MfgPartNumber, Count(MfgPartNumber) AS PartCount FROM(Parts) GROUP BY PDF"
            dtbOriginal = Cmd.ExecuteDataTable(strSQLCmd, "Pdfs", strError)             ''Retrieve grouped data and place in new data table
            Cursor = Cursors.Default

            ' A failed query jumps to Cleanup, where the error text left in strError is shown.
            If dtbOriginal Is Nothing Then GoTo Cleanup

            ''Enhance datatable with new columns
            dtbOriginal.Columns.Add("IsFound", GetType(Boolean))
            ' Both columns start empty; the enlarged table is passed to FindAllPdfs and then
            ' becomes the report's data.
            dtbOriginal.Columns.Add("PdfFound", GetType(String))

            Dim ThisPdfView As New PdfView(gDsGlobals)
            Dim RecordsProcessed As Integer = ThisPdfView.FindAllPdfs(dtbOriginal)

            ''Display a final report to the user showing the results
            ''of the process.
            Dim exlWkb As Microsoft.Office.Interop.Excel.Workbook
            ' The report template is looked up by its own key, and Excel is made visible only if a
            ' workbook comes back.
            exlWkb = Office.DseReports.DseReport.RunReport(gDsGlobals.Application.GetTemplateFileName("PdfReportOnPartsDatabase", False), dtbOriginal, True)
            If Not exlWkb Is Nothing Then
                exlWkb.Application.Visible = True
            End If
        End If

' Reached both by falling through and by the GoTo, so the cursor, the button and the error message
' are handled in one place for every path.
Cleanup:
        PartsDb.Close()
        Cursor = Cursors.Default
        btnPdfFindAll.Enabled = True
        If strError <> "" Then MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#Region "Pdf functions"
    ''' <summary>
    ''' Changing the parts database file refreshes the multiplier list from the new file. The
    ''' version check runs on the application's PartsDb object and shows its upgrade text when the
    ''' check fails.
    ''' </summary>
    Private Sub fnbPartsDatabaseFile_FileNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles fnbPartsDatabaseFile.FileNameChanged
        PopulateDiscountMultipliers()
        Dim strUpgradeNeeded As String = String.Empty
        If Not gDsGlobals.Application.PartsDb.ValidateVersion(6, strUpgradeNeeded) Then
            MessageBox.Show(strUpgradeNeeded, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
#End Region


    '-------------------------Discount Multiplier------------------------------
    Private Sub PopulateDiscountMultipliers()
        ' Any open or query error returns silently before the list is cleared, so the list keeps
        ' its previous rows.
        Dim strDatabase As String = Me.fnbPartsDatabaseFile.FileName
        Dim strError As String
        Dim dtbDiscountMultipliers As DataTable
        Dim currentParts As New SwDbConnection(strDatabase)
        Dim cmdMultipliers As SwDbCommand = currentParts.Open(strError)
        If strError <> "" Then
            currentParts.Close()
            Exit Sub
        End If

        '---------------------------------------------------------------------------------------
        Dim strSQL As String = "SELECT * FROM DiscountMultipliers ORDER BY VendorID, DiscountCode"
        'Execute the query
        dtbDiscountMultipliers = cmdMultipliers.ExecuteDataTable(strSQL, "Multipliers", strError)
        If dtbDiscountMultipliers Is Nothing Then
            currentParts.Close()
            Exit Sub
        End If
        '-----------------------------------------------------------------------------------
        Me.lvxDiscountMultipliers.Items.Clear()
        For Each drwDiscountMultiplier As DataRow In dtbDiscountMultipliers.Rows
            Dim item As New System.Windows.Forms.ListViewItem(SwDataRow.GetStringValue(drwDiscountMultiplier, "VendorID", "", ""))
            item.SubItems.Add(SwDataRow.GetStringValue(drwDiscountMultiplier, "DiscountCode", "", ""))
            ' Column order is VendorID, DiscountCode, multiplier, and the multiplier is shown to
            ' four decimals; for example, 0.55 appears as "0.5500", and the 0 passed as a fallback
            ' shows as "0.0000".
            item.SubItems.Add(Types.SwDouble.Format(SwDataRow.GetDoubleValue(drwDiscountMultiplier, "DiscountMultiplier", 0, 0), "0.0000", False))
            Me.lvxDiscountMultipliers.Items.Add(item)
        Next
        currentParts.Close()
    End Sub

    Private Sub lvxDiscountMultipliers_SubItemClicked(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEventArgs) Handles lvxDiscountMultipliers.SubItemClicked
        ' Index 2 is the multiplier column; the vendor and code cells identify the row in the
        ' UPDATE, so they cannot be edited.
        If e.SubItem <> 2 Then Exit Sub   'Only allow editing of the DiscountMultiplier column
        Me.lvxDiscountMultipliers.StartEditing(Me.txtDiscountMultiplierListViewEditField, e.Item, e.SubItem)
    End Sub

    Private Sub lvxDiscountMultipliers_SubItemAfterEditing(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEndEditingEventArgs) Handles lvxDiscountMultipliers.SubItemAfterEditing
        If e.SubItem <> 2 Then Exit Sub
        If e.Changed = False Then Exit Sub
        ' Text that does not parse falls back to -1, which fails the 0–2 range test below, so
        ' "abc" and "2.5" both cancel the edit and restore the cell.
        Dim dblNewValue As Double = Types.SwDouble.Parse(e.Item.SubItems(2).Text, -1)
        If dblNewValue < 0 OrElse dblNewValue > 2 Then
            e.Cancel = True
            Exit Sub
        End If
        Dim PartsDb As New SwDbConnection(Me.fnbPartsDatabaseFile.FileName)
        Dim strError As String
        Dim cmd As SwDbCommand = PartsDb.Open(strError)
        If strError <> "" Then
            e.Cancel = True
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Dim sSQL As String
        ' The invariant culture keeps the decimal point as "." in the SQL on any locale, so 0.75
        ' never becomes "0,75". The row is matched by the item's VendorID and DiscountCode texts.
        sSQL = "UPDATE DiscountMultipliers SET DiscountMultiplier = " & dblNewValue.ToString(System.Globalization.CultureInfo.InvariantCulture) & " WHERE VendorID = " & Types.SwString.StrSql(e.Item.Text) & " AND DiscountCode = " & Types.SwString.StrSql(e.Item.SubItems(1).Text)
        cmd.ExecuteNonQuery(sSQL, strError)
        If strError <> "" Then
            PartsDb.Close()
            e.Cancel = True
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' After a successful update the cell is rewritten in the list's own format; for example,
        ' an entry of "0.5" becomes "0.5000".
        e.Item.SubItems(2).Text = Types.SwDouble.Format(dblNewValue, "0.0000", False)
        PartsDb.Close()
    End Sub
#Region "PARTS-DATABASE-SUBSCRIPTION"
    ''' <summary>
    ''' The optional parameters let Load call this with Nothing and let it also serve as the
    ''' CheckedChanged handler. The save-as group and the update button need any subscription; the
    ''' local file box needs Local, the name combo needs Remote, and the destination file needs
    ''' "Another".
    ''' </summary>
    Private Sub EnableDisablePartsDatabaseSubscriptionControls(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Me.grpPartsDatabaseSubscribeSaveAs.Enabled = Not optPartsDatabaseSubscribeNone.Checked
        Me.fnbPartsDatabaseSubscribeLocal.Enabled = optPartsDatabaseSubscribeLocal.Checked
        Me.cbxPartsDatabaseSubscribeDatabaseName.Enabled = optPartsDatabaseSubscribeInternet.Checked
        Me.fnbPartsDatabaseSubscribeSaveFileName.Enabled = optPartsDatabaseSubscribeSaveAnother.Checked
        btnPartsDatabaseCheckForUpdates.Enabled = Not optPartsDatabaseSubscribeNone.Checked
    End Sub

    Private Sub btnPartsDatabaseOpenDbManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPartsDatabaseOpenDbManager.Click
        ' The wizard is given the parts file and DbManager folder from the boxes rather than the
        ' saved settings, so unsaved edits take effect here.
        Dim dbManagerApp As New Aldenor.DbManager.ImportWizard("Designer Suite 2005", Me.Icon, fnbPartsDatabaseFile.FileName, gDsGlobals.Application.IniFile, "DbManager", fnbDbManagerPath.FolderName)
        ' An empty string means the wizard finished without error; anything else is shown as a
        ' message.
        Dim ErrMsg As String = dbManagerApp.ShowImportWizardDialog
        If ErrMsg <> String.Empty Then
            System.Windows.Forms.MessageBox.Show(ErrMsg, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub
    '-----------------------------------------------------------------------------
    Private Function UserDatabaseExecuteDataTable(ByVal strCmd As String, ByRef strError As String) As DataTable
        Dim db As New SwDbConnection(Me.fnbUserDatabase.FileName)
        Dim Cmd As SwDbCommand = db.Open(strError)
        If Cmd Is Nothing Then Exit Function
        UserDatabaseExecuteDataTable = Cmd.ExecuteDataTable(strCmd, "Data", strError)
        db.Close()
    End Function
    '-----------------------------------------------------------------------------
    Private Function UserDatabaseExecuteNonQuery(ByVal strCmd As String, Optional ByRef strError As String = "") As Integer
        Dim db As New SwDbConnection(Me.fnbUserDatabase.FileName)
        Dim Cmd As SwDbCommand = db.Open(strError)
        If Cmd Is Nothing Then Exit Function
        UserDatabaseExecuteNonQuery = Cmd.ExecuteNonQuery(strCmd, strError)
        db.Close()
    End Function
    '-----------------------------------------------------------------------------
    Private Function InitializeUserDatabaseListViews() As String
        Dim strSQL As String
        Dim dtbMain As DataTable
        Dim strError As String
        Dim drwMain As DataRow
        Dim lviMain As ListViewItem

        Me.lvTrades.Items.Clear()
        strSQL = "SELECT * FROM tblTrades ORDER BY strTrade"
        dtbMain = UserDatabaseExecuteDataTable(strSQL, strError)
        If dtbMain Is Nothing Then Return strError
        For Each drwMain In dtbMain.Rows()
            lviMain = New ListViewItem(SwDataRow.GetStringValue(drwMain, "strTrade", "", ""))
            Me.lvTrades.Items.Add(lviMain)
        Next drwMain

        Me.lvSoftwareFiles.Items.Clear()
        strSQL = "SELECT * FROM tblSoftwareFiles ORDER BY SoftwareFile"
        dtbMain = UserDatabaseExecuteDataTable(strSQL, strError)
        If dtbMain Is Nothing Then Return strError
        For Each drwMain In dtbMain.Rows()
            lviMain = New ListViewItem(SwDataRow.GetStringValue(drwMain, "SoftwareFile", "", ""))
            lviMain.SubItems.Add(SwDataRow.GetStringValue(drwMain, "Description", "", ""))
            Me.lvSoftwareFiles.Items.Add(lviMain)
        Next drwMain

        Me.lvSoftwareTags.Items.Clear()
        strSQL = "SELECT * FROM tblSoftwareTags ORDER BY strPtType, strSoftware"
        dtbMain = UserDatabaseExecuteDataTable(strSQL, strError)
        If dtbMain Is Nothing Then Return strError
        For Each drwMain In dtbMain.Rows()
            lviMain = New ListViewItem(SwDataRow.GetStringValue(drwMain, "strPtType", "", ""))
            lviMain.SubItems.Add(SwDataRow.GetStringValue(drwMain, "strSoftware", "", ""))
            lviMain.SubItems.Add(SwDataRow.GetStringValue(drwMain, "strDescription", "", ""))
            lviMain.SubItems.Add(SwDataRow.GetStringValue(drwMain, "strUnitsEng", "", ""))
            lviMain.SubItems.Add(SwDataRow.GetStringValue(drwMain, "strUnitsMet", "", ""))
            Me.lvSoftwareTags.Items.Add(lviMain)
        Next drwMain
        Return strError
    End Function   'InitializeUserDatabaseListViews
    '----------------------------------------------------------------------
    Private Sub lvTrades_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvTrades.SelectedIndexChanged
        ' Remove is enabled only while a trade is selected.
        Me.btnTradeRemove.Enabled = (Me.lvTrades.SelectedItems.Count > 0)
    End Sub
    '----------------------------------------------------------------------
    Private Sub txtTradeToAdd_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTradeToAdd.TextChanged
        ' Add stays disabled for blank or whitespace-only text; for example, "  " trims to length
        ' 0.
        Me.btnTradeAdd.Enabled = (Me.txtTradeToAdd.Text.Trim.Length > 0)
    End Sub
#End Region
End Class
