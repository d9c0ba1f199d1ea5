' Lets the user edit page numbers, page names and systems for every drawing page in the project,
' then writes those values, and optionally shared project fields, into each page's title block. On
' load, PopulateListView rescans the drawing files, loads the page table into mtblPages and builds
' one list row per page record. Each record keeps a reference to its row, so later steps read the
' edited values straight from the list. On Update, UpdatePages runs inside a status dialog and
' opens only the pages PageNeedsUpdating flags. UpdatePage writes the title block, and the
' document-close callback saves each file and rescans it into the project database.
Option Explicit On

Imports Visio = Microsoft.Office.Interop.Visio
Imports Aldenor.Types
Imports Aldenor.IO
Imports Aldenor.Windows.Forms

Friend Class frmPageWizard
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Orders list rows by the integer in column 0. RenumberIfDuplicate and cmdRenumber_Click use
    ''' it to sort copies of the rows, never the visible list itself.
    ''' </summary>
    Private Class ListViewItemPageNumberComparer
        Implements IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            ' Passes 0 as the fallback argument, the same value ListViewItemPageNumber uses, so
            ' rows with unreadable numbers compare alike wherever this comparer is applied.
            Dim iPageX As Integer = SwInteger.Parse(CType(x, ListViewItem).SubItems(0).Text, 0, "")
            Dim iPageY As Integer = SwInteger.Parse(CType(y, ListViewItem).SubItems(0).Text, 0, "")
            Return SwInteger.CompareGood(iPageX, iPageY)
        End Function
    End Class

    ''' <summary>
    ''' Filled by PopulateListView and read again by UpdatePages. Its records hold back-references
    ''' to the list rows, so the two must stay paired.
    ''' </summary>
    Private mtblPages As ProjectDbVsdPageTable

    Private mvarProjectDb As ProjectDb

    ''' <summary>
    ''' Tracks the column of the last unreversed sort, or -1 right after a reversed one. It starts
    ''' at 0, so a first click on column 0 sorts that column reversed.
    ''' </summary>
    Private lvxPages_LastColumnClicked As Integer

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Property ProjectDb() As ProjectDb
        Get
            Return mvarProjectDb
        End Get
        Set(ByVal Value As ProjectDb)
            mvarProjectDb = Value
        End Set
    End Property


    Private Sub frmPageWizard_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Load Position of Dialog from Dictionary
        gDsGlobals.LoadDialogParametersFromIni(Me)

        ' Kept for UpdatePage, which takes the snapshot tree root from it to build each page's
        ' file path.
        Me.ProjectDb = New ProjectDb(gDsGlobals)

        Me.txtNotes.Text = Chr(149) & " If an item is unchecked, that field in the Title Block will be left alone " & vbCrLf _
                            & Chr(149) & " The default values come from the Project Properties (see View->Project Properties menu command)."

        Dim strError As String
        Dim today As Date
        Dim iMaxPageNumber As Integer = 0

        ' Runs before the text boxes are filled so that it can report the highest page number
        ' through its ByRef argument. A failure here still lets the form open, with whatever was
        ' loaded.
        strError = PopulateListView(iMaxPageNumber)

        ' Populate fields with values from Project Properties

        Me.txtProjectName.Text = gDsGlobals.Project.ProjectName
        Me.txtProjectNumber.Text = gDsGlobals.Project.ProjectNumber
        Me.txtArchitect.Text = gDsGlobals.Project.ProjectArchitect
        Me.txtEngineer.Text = gDsGlobals.Project.ProjectEngineer
        Me.txtContractor.Text = gDsGlobals.Project.ProjectContractor
        Me.txtAddress1.Text = gDsGlobals.Project.ProjectAddress1
        Me.txtAddress2.Text = gDsGlobals.Project.ProjectAddress2

        ' With no numbered pages the maximum stays 0, and the page count box keeps its design-time
        ' text.
        If iMaxPageNumber > 0 Then
            Me.txtPageCount.Text = iMaxPageNumber.ToString
        End If

        today = Now.Date
        Me.dtpDesignedBy.Value = today
        Me.dtpSoftwareBy.Value = today
        Me.dtpCheckedBy.Value = today

        ' Handlers are attached only after the boxes are filled. EnableDisableProjectProperties is
        ' then called once directly, because no CheckedChanged event has fired yet to sync the
        ' enabled states.
        AddProjectPropertyEventHandlers()

        EnableDisableProjectProperties()

        ' The error appears only after the form is fully set up, so a failed scan or load still
        ' leaves a usable dialog.
        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub


    ''' <summary>
    ''' Returns an empty string on success or an error message. On any failure it jumps to Cleanup
    ''' before clearing the list, so the rows and intMaxPageNumber are left as they were.
    ''' </summary>
    Private Function PopulateListView(ByRef intMaxPageNumber As Integer) As String

        Dim blnCancel As Boolean
        Dim strError As String

        ' Call ScanVSDFiles to start with an up-to-date PageTable

        Dim dbProject As New ProjectDb(gDsGlobals)
        ' Rescans the drawing files first so that the page table read below reflects what is on
        ' disk. The call can also set blnCancel, which is turned into an error message just after.
        strError = dbProject.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, blnCancel, Me)

        If blnCancel Then
            strError = "Operation Canceled by User"
        End If

        If strError <> "" Then
            GoTo Cleanup
        End If


        ' mtblPages is a member variable
        mtblPages = New ProjectDbVsdPageTable(gDsGlobals.Project.ProjectDbFullPath)

        Dim strSQL As String = ProjectDb.qryPageWizard_Pages
        strError = mtblPages.LoadFromDatabase(strSQL, 0)
        If strError <> "" Then
            strError = "Unable to load Page Table from Project Database: " & strError
            GoTo Cleanup
        End If

        ' Each record becomes one row: column 0 is the page number, 1 the file name without path,
        ' 2 the page name, 3 the system. UpdatePage and PageNeedsUpdating depend on this column
        ' order.
        Dim objPages As ProjectDbVsdPageCollection = mtblPages.GetCollection

        lvxPages.Items.Clear()
        For Each pdbPage As ProjectDbVsdPage In objPages

            Dim lvi As New ListViewItem(pdbPage.PageNumber)
            lvi.SubItems.Add(SwFile.FileSpecFileName(pdbPage.FileName))
            lvi.SubItems.Add(pdbPage.PageName)
            lvi.SubItems.Add(pdbPage.PageSystem)
            lvi.Tag = pdbPage
            ' The back-reference lets UpdatePages find a record's edited values without searching
            ' the list.
            pdbPage.ListViewItem = lvi
            lvxPages.Items.Add(lvi)

            If pdbPage.PageNumberInteger > intMaxPageNumber Then
                intMaxPageNumber = pdbPage.PageNumberInteger
            End If

        Next

Cleanup:

        Return strError

    End Function


    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        ' Save Position of Dialog to Dictionary
        gDsGlobals.SaveDialogParametersToIni(Me)

        ' Closes without writing anything to the drawings. Only the dialog position is kept.
        Me.Close()
    End Sub

    Private Sub chkUpdateTitleBlockProperties_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateTitleBlockProperties.CheckedChanged
        grpTitleBlockProperties.Enabled = chkUpdateTitleBlockProperties.Checked
    End Sub

    ''' <summary>
    ''' Returns 0 when column 0 does not parse, so such rows sort ahead of page 1 and never match a
    ''' real page number.
    ''' </summary>
    Private Function ListViewItemPageNumber(ByVal objItem As Object) As Integer

        Dim i As Integer

        i = SwInteger.Parse(CType(objItem, ListViewItem).SubItems(0).Text, 0, "")

        Return i

    End Function

    Private Sub lvxPages_SubItemClicked(ByVal sender As System.Object, ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEventArgs) Handles lvxPages.SubItemClicked
        ' Column 1, the file name, is the only column that cannot be edited. Edits in the other
        ' columns all go through the one shared text box.
        If e.SubItem <> 1 Then
            lvxPages.StartEditing(Me.txtListViewEditField, e.Item, e.SubItem)
        End If
	End Sub


    Private Sub lvxPages_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvxPages.ColumnClick
        Dim blnReverse As Boolean
        Dim comparerType As SwListViewItemComparer.ListViewItemDataTypes

        With e
            ' A second click on the same column reverses the order and resets the tracker to -1,
            ' so a third click sorts ascending again. For example, clicking column 2 three times
            ' gives ascending, descending, ascending.
            If .Column = lvxPages_LastColumnClicked Then
                blnReverse = True
            End If
            Select Case .Column
                Case 0
                    comparerType = SwListViewItemComparer.ListViewItemDataTypes.LV_TYPESTRING_Integer
                Case 1, 2, 3
                    comparerType = SwListViewItemComparer.ListViewItemDataTypes.LV_TYPESTRING_String
	        End Select
            lvxPages.ListViewItemSorter = New SwListViewItemComparer(.Column, comparerType, blnReverse)
        End With

        If blnReverse Then
            lvxPages_LastColumnClicked = -1
        Else
            lvxPages_LastColumnClicked = e.Column
        End If

    End Sub

    Private Sub lvxPages_SubItemAfterEditing(ByVal sender As System.Object, ByVal e As Aldenor.Windows.Forms.Controls.ListViewEx.SubItemEndEditingEventArgs) Handles lvxPages.SubItemAfterEditing
        ' Only a changed page number, and only with auto-renumber checked, triggers renumbering.
        ' Edits to the name or system columns never shift other pages.
        If e.SubItem = 0 Then
            If e.Changed AndAlso chkAutoRenumber.Checked Then
                RenumberIfDuplicate(e.Item)
            End If
        End If
    End Sub

    Private Sub AddProjectPropertyEventHandlers()
        AddHandler chkProjectName.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkProjectNumber.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkArchitect.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkEngineer.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkContractor.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkAddress1.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkAddress2.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkDesignedBy.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkSoftwareBy.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkCheckedBy.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
        AddHandler chkPageCount.CheckedChanged, AddressOf chkProjectProperty_CheckedChanged
    End Sub

    Private Sub chkProjectProperty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EnableDisableProjectProperties()
    End Sub

    Private Sub EnableDisableProjectProperties()
        Me.txtProjectName.Enabled = Me.chkProjectName.Checked
        Me.txtProjectNumber.Enabled = Me.chkProjectNumber.Checked
        Me.txtArchitect.Enabled = Me.chkArchitect.Checked
        Me.txtEngineer.Enabled = Me.chkEngineer.Checked
        Me.txtContractor.Enabled = Me.chkContractor.Checked
        Me.txtAddress1.Enabled = Me.chkAddress1.Checked
        Me.txtAddress2.Enabled = Me.chkAddress2.Checked
        Me.txtDesignedBy.Enabled = Me.chkDesignedBy.Checked
        Me.dtpDesignedBy.Enabled = Me.chkDesignedBy.Checked
        Me.txtSoftwareBy.Enabled = Me.chkSoftwareBy.Checked
        Me.dtpSoftwareBy.Enabled = Me.chkSoftwareBy.Checked
        Me.txtCheckedBy.Enabled = Me.chkCheckedBy.Checked
        Me.dtpCheckedBy.Enabled = Me.chkCheckedBy.Checked
        Me.txtPageCount.Enabled = Me.chkPageCount.Checked
    End Sub


    ''' <summary>
    ''' Pushes later pages up by one until the sequence has a gap. For example, with the other pages
    ''' at 1, 2, 3, 5 and the edited page set to 2, the pages at 2 and 3 become 3 and 4, and the
    ''' scan stops at 5 because 5 is not below the next free number, 5.
    ''' </summary>
    Private Sub RenumberIfDuplicate(ByVal item As ListViewItem)

        ' Find first duplicate occurence of this Page Number
        ' and proceed to renumber its successors until we either
        ' run out of items or find a "hole" in the sequence

        Dim arrItems As ArrayList
        Dim i As Integer
        Dim intPageNumber As Integer
        Dim intTheDupe As Integer
        Dim intRenumber As Integer
        Dim j As Integer
        Dim itemX As ListViewItem

        intPageNumber = SwInteger.Parse(item.SubItems(0).Text, -1, "")

        ' A page number that does not parse gives -1, and nothing is renumbered.
        If intPageNumber = -1 Then
            Exit Sub
        End If

        ' Works on a copy so that sorting does not change the visible row order.
        arrItems = New ArrayList(Me.lvxPages.Items)

        ' remove our item so we don't find it as a duplicate

        arrItems.Remove(item)

        ' sort the collection of list view items 

        arrItems.Sort(New ListViewItemPageNumberComparer)

        ' find one that has the same page number

        intTheDupe = -1
        For i = 0 To arrItems.Count - 1
            If ListViewItemPageNumber(arrItems(i)) = intPageNumber Then
                intTheDupe = i
                Exit For
            End If
        Next

        ' With no other page at the same number there is nothing to shift.
        If intTheDupe = -1 Then Exit Sub

        intRenumber = intPageNumber + 1

        For j = intTheDupe To arrItems.Count - 1
            itemX = arrItems(j)
            ' A row is bumped only while its number is below the next free number. The first row
            ' at or above it marks a gap, and the loop stops there, leaving higher pages
            ' untouched.
            If ListViewItemPageNumber(itemX) < intRenumber Then
                itemX.SubItems(0).Text = intRenumber.ToString
                intRenumber += 1
            Else
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Renumbers every page in order of its current number, starting from the value the user
    ''' enters. For example, a start of 10 with pages 3, 1, 2 gives 1→10, 2→11, 3→12.
    ''' </summary>
    Private Sub cmdRenumber_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRenumber.Click
        Dim arrItems As ArrayList
        Dim lvi As ListViewItem

        Dim frmRenumber As New frmPageWizardRenumber
        Dim theResult As System.Windows.Forms.DialogResult
        Dim intStartPageNumber As Integer

        theResult = frmRenumber.ShowDialog()

        If theResult = System.Windows.Forms.DialogResult.Cancel Then
            GoTo Cleanup
        End If

        intStartPageNumber = frmRenumber.StartingPageNumber

        ' A starting number of 0 is treated like Cancel.
        If intStartPageNumber = 0 Then
            GoTo Cleanup
        End If

        arrItems = New ArrayList(lvxPages.Items)

        ' sort the collection of list view items 

        arrItems.Sort(New ListViewItemPageNumberComparer)

        For Each lvi In arrItems
            lvi.SubItems(0).Text = intStartPageNumber.ToString
            intStartPageNumber += 1
        Next

Cleanup:

        ' Both the cancel path and the completed path reach this point, so the renumber dialog is
        ' always disposed.
        frmRenumber.Dispose()

    End Sub

    Private Sub btnUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnUpdate.Click
        Dim frmStatus As frmVisioFileStatus
        Dim strError As String

        ' Invalid input stops the update before any drawing is opened.
        If Not ValidateProjectProperties() Then Exit Sub

        frmStatus = New frmVisioFileStatus
        frmStatus.Owner = Me
        frmStatus.Text = "Updating Title Blocks..."
        ' The status dialog is handed UpdatePages as its action and shown modally. Its
        ' ErrorMessage is read once it returns.
        frmStatus.ActionCallback = AddressOf UpdatePages
        frmStatus.ShowDialog()

        strError = frmStatus.ErrorMessage

        ' Remember Size and Screen Location of Form
        ' Position is not saved unless the form had a non-empty name (set in
        ' the Property Dialog). The name is also the key
        gDsGlobals.SaveDialogParametersToIni(Me)


        frmStatus.Close()
        frmStatus.Dispose()

        If strError <> "" Then
            MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("The Drawing Files have been Updated", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' On success the wizard is hidden rather than closed.
            Me.Hide()
        End If

    End Sub
	
	Private Function UpdatePages(ByVal frmStatus As frmVisioFileStatus) As String
		
        Dim swVisApp As Aldenor.Office.SwVisioApplication
		Dim strError As String
		Dim objPages As ProjectDbVsdPageCollection
        Dim pdbPage As ProjectDbVsdPage
        Dim strFolderPath As String

        ' The wrapper is created with a document-close callback,
        ' UpdatePagesOnDocumentCloseCallback, which saves and rescans documents as they close.
        swVisApp = New Aldenor.Office.SwVisioApplication(True, AddressOf UpdatePagesOnDocumentCloseCallback)

        objPages = mtblPages.GetCollection

        frmStatus.pbStatus.Value = 0
        ' The progress bar counts every page record, including pages that turn out not to need
        ' updating.
        frmStatus.pbStatus.Maximum = objPages.Count
        Application.DoEvents()

        For Each pdbPage In objPages
            frmStatus.pbStatus.Value += 1

            strFolderPath = SwFile.FileSpecPath(pdbPage.FileName, False)
            ' Folder codes are removed from the path so the status dialog shows a readable folder
            ' name.
            strFolderPath = DsProject.RemoveFolderCodesFromPath(strFolderPath)
            frmStatus.txtFolderName.Text = SwFile.FileSpecFitControlWidth(strFolderPath, frmStatus.txtFolderName, "", -1)

            frmStatus.txtFileName.Text = SwFile.FileSpecFileName(pdbPage.FileName)
            ' Note: use our page record's ListViewItem since using Page.ID would
            ' require an extra call to Visio Objects to get Page from ID
            frmStatus.txtPageNumber.Text = pdbPage.ListViewItem.SubItems(0).Text
            Application.DoEvents()

            ' Pages whose row and project fields match the stored record are skipped and never
            ' opened.
            If PageNeedsUpdating(pdbPage) Then
                strError = UpdatePage(swVisApp, pdbPage)
                ' The first page that fails stops the loop. Quit still runs on this path and on
                ' the normal one.
                If strError <> "" Then
                    GoTo Cleanup
                End If
                Application.DoEvents()
            End If

        Next

Cleanup:

        swVisApp.Quit()

		UpdatePages = strError

	End Function
	
	''' <summary>
	''' Returns Nothing on success, because strError is never assigned. The callers' comparison with
	''' "" treats Nothing as an empty string.
	''' </summary>
	Private Function UpdatePage(ByVal swVisApp As Aldenor.Office.SwVisioApplication, ByVal pdbPage As ProjectDbVsdPage) As String

        Dim visTitleBlock As DsShape
        Dim vpgPage As Visio.Page
        Dim strError As String
        Dim lvi As ListViewItem

        ' This is the whole enchilada: Open the Page, update the values in the Title Block
        ' with what's in the table (be sure SnapShot is up to date before doing this!),
        ' and call ScanVsdPage to update the Datasheet.

        vpgPage = swVisApp.OpenDrawingPage(pdbPage.FileAbsolutePath(ProjectDb.SnapshotTreeRoot), pdbPage.VisioPageID, Visio.VisOpenSaveArgs.visOpenRW)
        ' NOTE: OpenPage adds the Page to the Pages collection

        If vpgPage Is Nothing Then
            ' A failed open reports the wrapper's own error message.
            strError = swVisApp.ErrorMessage
        Else
            visTitleBlock = DsVisioPage.FindTitleBlock(vpgPage, -1)
            If visTitleBlock Is Nothing Then
                strError = "Can't find Title Block on Page '" & pdbPage.PageName & "'"
            Else
                lvi = pdbPage.ListViewItem

                ' Update the Page Object itself with the contents of the Snapshot database
                Try
                    ' The page name from column 2 is cut to 31 characters. A rejected name is
                    ' ignored, so the title block cells below are still written.
                    vpgPage.Name = SwString.StrLeft(lvi.SubItems(2).Text, 31)
                Catch ex As Exception
                End Try

                ' Update these values on the Title Block

                visTitleBlock.SetCellStringValue("Prop.B1", lvi.SubItems(0).Text)
                ' Page number, system and file name are always written from the row. The project
                ' fields are written only when both the master checkbox and that field's checkbox
                ' are checked.
                visTitleBlock.SetCellStringValue("Prop.B22", lvi.SubItems(3).Text)
                visTitleBlock.SetCellStringValue("Prop.B3", lvi.SubItems(1).Text)
                If chkUpdateTitleBlockProperties.Checked Then
                    If chkProjectName.Checked Then visTitleBlock.SetCellStringValue("Prop.B9", txtProjectName.Text)
                    If chkProjectNumber.Checked Then visTitleBlock.SetCellStringValue("Prop.B10", txtProjectNumber.Text)
                    If chkArchitect.Checked Then visTitleBlock.SetCellStringValue("Prop.B24", txtArchitect.Text)
                    If chkEngineer.Checked Then visTitleBlock.SetCellStringValue("Prop.B25", txtEngineer.Text)
                    If chkContractor.Checked Then visTitleBlock.SetCellStringValue("Prop.B26", txtContractor.Text)
                    If chkAddress1.Checked Then visTitleBlock.SetCellStringValue("Prop.B21", txtAddress1.Text)
                    If chkAddress2.Checked Then visTitleBlock.SetCellStringValue("Prop.B23", txtAddress2.Text)
                    If chkDesignedBy.Checked Then
                        visTitleBlock.SetCellStringValue("Prop.B5", txtDesignedBy.Text)
                        ' Each checked person field also writes the date from its picker,
                        ' formatted as a string.
                        visTitleBlock.SetCellStringValue("Prop.B6", SwDate.Format(Me.dtpDesignedBy.Value, "mm/dd/yyyy"))
                    End If
                    If chkSoftwareBy.Checked Then
                        visTitleBlock.SetCellStringValue("Prop.B4", txtSoftwareBy.Text)
                        visTitleBlock.SetCellStringValue("Prop.B27", SwDate.Format(Me.dtpSoftwareBy.Value, "mm/dd/yyyy"))
                    End If
                    If chkCheckedBy.Checked Then
                        visTitleBlock.SetCellStringValue("Prop.B7", txtCheckedBy.Text)
                        visTitleBlock.SetCellStringValue("Prop.B8", SwDate.Format(Me.dtpCheckedBy.Value, "mm/dd/yyyy"))
                    End If
                    If chkPageCount.Checked Then visTitleBlock.SetCellStringValue("Prop.B2", txtPageCount.Text)
                End If

            End If
        End If


        UpdatePage = strError

    End Function

    ''' <summary>
    ''' Saves each document as it is closed and rescans it into the project database. Nothing means
    ''' there is nothing left to save. A non-empty return reports the error from the save or the rescan.
    ''' </summary>
    Private Function UpdatePagesOnDocumentCloseCallback(ByVal visDoc As Microsoft.Office.Interop.Visio.Document) As String

        Dim strError As String
        Dim dbProject As ProjectDb

        ' Nothing means there is no document left to save, and the function returns Nothing.
        If visDoc Is Nothing Then
            ' everything closed OK
            ' continue closing action
        Else
            Try
                visDoc.Save()
            Catch ex As Exception
                ' The returned message names the document that failed to save.
                strError = "Unable to save " & visDoc.Name & ": " & ex.Message
                Return strError
            End Try

            dbProject = New ProjectDb(gDsGlobals)
            ' Rescans the saved file so the project database matches what was just written.
            strError = dbProject.ScanVsdFile(visDoc)
            If strError <> "" Then
                ' abort the close operation
                GoTo Cleanup
            End If
        End If

Cleanup:

        UpdatePagesOnDocumentCloseCallback = strError

	End Function
	
    ''' <summary>
    ''' Returns True if a checked project field differs from the record, or if the row's page
    ''' number, page name or system differs from it. The file name column is not compared because it
    ''' cannot be edited.
    ''' </summary>
    Private Function PageNeedsUpdating(ByVal pdbPage As ProjectDbVsdPage) As Boolean

        Dim liPageList As ListViewItem
        Dim strFile1, strFilename2 As String

        PageNeedsUpdating = False

        If PagePropertiesNeedUpdating(pdbPage) Then
            Return True
        End If


        ' This stuff should never change since the shapedata loop starts from the listview item
        liPageList = pdbPage.ListViewItem

        If liPageList.SubItems(0).Text <> pdbPage.PageNumber Then
            Return True
        End If

        strFile1 = liPageList.SubItems(2).Text
        strFilename2 = pdbPage.PageName
        If strFile1 <> strFilename2 Then
            Return True
        End If

        strFile1 = liPageList.SubItems(3).Text
        strFilename2 = pdbPage.PageSystem
        If strFile1 <> strFilename2 Then
            Return True
        End If

        Return False

    End Function


    ''' <summary>
    ''' Returns False whenever the master checkbox is off. Otherwise it returns True at the first
    ''' checked field whose form value differs from the page record.
    ''' </summary>
    Private Function PagePropertiesNeedUpdating(ByVal pdbPage As ProjectDbVsdPage) As Boolean

        ' see if any Title Block Properties differ from the corresponding Project Propertiee
        ' in BOTH directions meaning we don't care if the number is smaller (sheet removed)
        ' or larger (new sheet in Project without page in collection). In either case we
        ' will update the entire snapshot

        If Not chkUpdateTitleBlockProperties.Checked Then
            Return False
        End If

        If chkProjectName.Checked Then
            If txtProjectName.Text <> pdbPage.ProjectName Then
                Return True
            End If
        End If

        If chkProjectNumber.Checked Then
            If txtProjectNumber.Text <> pdbPage.ProjectNumber Then
                Return True
            End If
        End If

        If chkArchitect.Checked Then
            If txtArchitect.Text <> pdbPage.Architect Then
                Return True
            End If
        End If

        If chkEngineer.Checked Then
            If txtEngineer.Text <> pdbPage.Engineer Then
                Return True
            End If
        End If

        If chkContractor.Checked Then
            If txtContractor.Text <> pdbPage.Contractor Then
                Return True
            End If
        End If

        If chkAddress1.Checked Then
            If txtAddress1.Text <> pdbPage.Address1 Then
                Return True
            End If
        End If

        If chkAddress2.Checked Then
            If txtAddress2.Text <> pdbPage.Address2 Then
                Return True
            End If
        End If


        If chkDesignedBy.Checked Then
            ' Names are compared as text. Dates are compared by date only, after the stored string
            ' is parsed, so a difference in time of day does not count.
            If (txtDesignedBy.Text <> pdbPage.DesignedBy) _
            Or (Me.dtpDesignedBy.Value.Date _
                <> SwDate.Parse(pdbPage.DesignedDate).Date) Then

                Return True

            End If
        End If

        If chkSoftwareBy.Checked Then
            If (txtSoftwareBy.Text <> pdbPage.SoftwareBy) _
            Or (Me.dtpSoftwareBy.Value.Date _
                <> SwDate.Parse(pdbPage.SoftwareDate).Date) Then

                Return True

            End If
        End If

        If chkCheckedBy.Checked Then
            If (txtCheckedBy.Text <> pdbPage.CheckedBy) _
            Or (Me.dtpCheckedBy.Value.Date _
                <> SwDate.Parse(pdbPage.CheckedDate).Date) Then

                Return True

            End If
        End If

        If chkPageCount.Checked Then
            ' The page count is compared as text, so "07" and "7" count as different.
            If txtPageCount.Text <> pdbPage.PageCount Then
                Return True
            End If
        End If

        Return False
	End Function

    Private Function ValidateProjectProperties() As Boolean

        ' Only the page count is checked, and only when both its own checkbox and the master
        ' checkbox are checked.
        If Not chkUpdateTitleBlockProperties.Checked Then Return True

        If chkPageCount.Checked Then
            ' The text must be numeric and its Val must fall from 1 to 9999. For example, "0" and
            ' "10000" are rejected and "12" passes.
            If Not IsNumeric(txtPageCount.Text) _
            Or Val(txtPageCount.Text) < 1 _
            Or Val(txtPageCount.Text) > 9999 Then
                MessageBox.Show("Total Page Count must be a number between 1 and 9999", _
                "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Focus goes back to the page count box so the user can correct it before updating
                ' again.
                txtPageCount.Focus()
                Return False

            End If
        End If

        Return True

    End Function

End Class
