' Builds a table-of-contents drawing in Visio from the project's scanned pages, plus custom rows
' the user adds. On first activation the form finds the stored drawing path, or copies a template
' to create one. It opens the drawing, locates the table-of-contents shape, rebuilds the page list
' from the project database and reads the shape's saved properties and custom rows back into the
' controls. Update writes the fields and custom rows into shape cells and formats every checked
' row with the chosen format string. It lays the rows out in side-by-side folds, sets tab stops
' from measured text widths, stores the path as a project parameter and saves the drawing.
Option Strict On
Option Explicit On 

Imports System.ComponentModel.Design
Imports Microsoft.Office.Interop.Visio
Imports Aldenor.Office
Imports System.Drawing.Text
Imports System.Text
Imports Aldenor.Types
Imports Aldenor.IO

Friend Class frmTableOfContents
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Visio session shared by loading, updating and closing; created lazily by
    ''' LoadAndFindTableOfContentsShape and quit by btnClose_Click.
    ''' </summary>
    Private mswVisApp As SwVisioApplication
	''' <summary>
	''' Project-relative path of the drawing, possibly carrying folder codes; set only through
	''' TocVsdRelativePath so the text box and the Update button stay in step.
	''' </summary>
	Private mstrTocVsdRelativePath As String
	Private mstrTocVsdFileScanned As String
	Private mvarProjectDb As Aldenor.Applications.DesignerSuite.ProjectDb
	''' <summary>
	''' Multiplier that turns Graphics.MeasureString widths into the inch values written as tab
	''' positions in CreateTocTableInDrawing.
	''' </summary>
	Private Const FONT_TO_INCHES As Double = 0.01

	Private Property TocVsdRelativePath() As String
		Get
			Return mstrTocVsdRelativePath
		End Get
		Set(ByVal Value As String)
			' The text box shows the path with folder codes stripped, while the field keeps the
			' coded form needed for mapping back to a physical path.
			mstrTocVsdRelativePath = Value
			txtVsdRelativePath.Text = DsProject.RemoveFolderCodesFromFilePath(Value)
			' Update is enabled once any drawing path is set; this setter never disables it again.
			If Value <> String.Empty Then btnUpdate.Enabled = True
		End Set
	End Property

	Private Property TocVsdFileScanned() As String
		Get
			Return mstrTocVsdFileScanned
		End Get
		Set(ByVal Value As String)
			mstrTocVsdFileScanned = Value
		End Set
	End Property

	Private Property ProjectDb() As Aldenor.Applications.DesignerSuite.ProjectDb
		Get
			Return mvarProjectDb
		End Get
		Set(ByVal Value As Aldenor.Applications.DesignerSuite.ProjectDb)
			mvarProjectDb = Value
		End Set
	End Property

	'==
	'**FUNCTION*****************************************************************************
	'NAME:  btnClose_Click	(Base routine handles User Requested Close Window or
	'							 Default/Cancel Buttons routing)
	'PURPOSE:	Closes the form
	'INPUT PARAMETERS: 	NONE
	'RETURN VALUES:	NONE
	'COMMENTS:	NONE
	'************************************************************************************
	'--
	'++
	Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
		' The help window is shown modeless, so it can stay open beside this form.
		Dim frmHelp As New frmRtfFileWindow
		frmHelp.Text = "Table of Contents - Designer Suite 2005"
		frmHelp.LoadFromResource("HelpTableOfContents.rtf")
		frmHelp.Show()
	End Sub

	Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
		If Not mswVisApp Is Nothing Then mswVisApp.Quit()
		Me.Close()
	End Sub

	'==
	'**FUNCTION*****************************************************************************
	'NAME:  frmTableOfContents_Load	(Base routine handles form loading)
	'
	'PURPOSE:	Sets dialog starting position.
	'
	'INPUT PARAMETERS: 	Standard Form Load Parameters
	'RETURN VALUES:	NONE
	'COMMENTS:	NONE
	'
	'************************************************************************************
	'--
	'++
	Private Sub frmTableOfContents_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		' Restores the dialog's saved layout; frmTableOfContents_Closing saves it back.
		gDsGlobals.LoadDialogParametersFromIni(Me)

		' Preset format strings: &p page number, &P page count, &s page system, and &t the column
		' break used by FormatItemAsArray and CreateTocTableInDrawing.
		cbxFormatString.Items.Add("&p&t&s")
		cbxFormatString.Items.Add("Page &p&t&s")
		cbxFormatString.Items.Add("Page &p of &P&t&s")
		cbxFormatString.Items.Add("&s&t&p")
		cbxFormatString.Items.Add("&s&tPage &p")
		cbxFormatString.Items.Add("&s&tPage &p of &P")

		' The drawing is found on the first activation; only one already chosen is read here.
		If TocVsdRelativePath <> "" Then LoadAndScanTocDocument()
		cbxFormatString.Text = "&s&tPage &p"
		lbxNumberOfColumns.Text = "2"
	End Sub

	Private Sub frmTableOfContents_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		gDsGlobals.SaveDialogParametersToIni(Me)
	End Sub

	''' <summary>
	''' False until the first Activated event has run its one-time setup; later activations skip it.
	''' </summary>
	Private mboolFirstTime As Boolean
	Private Sub frmTableOfContents_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		If mboolFirstTime = False Then
			mboolFirstTime = True

			' ProjectDb must exist before FindOrGenerateTemplateFile and LoadAndScanTocDocument,
			' because both map relative paths through its SnapshotTreeRoot.
			Me.ProjectDb = New Aldenor.Applications.DesignerSuite.ProjectDb(gDsGlobals)
			TocVsdRelativePath = FindOrGenerateTemplateFile()
			If Not TocVsdRelativePath = "" Then
				LoadAndScanTocDocument()
				' Loading maximizes Visio, so it is minimized here to keep this form in front at
				' start-up.
				mswVisApp.Minimize()
			End If
		End If
	End Sub


	''' <summary>
	''' Reads the drawing into the form: finds the shape, rebuilds the project page list, then reads
	''' fields and custom rows. The list must be filled first, because ScanTocShape inserts custom
	''' rows by position among the project pages.
	''' </summary>
	Private Sub LoadAndScanTocDocument()
		Dim strError As String = Nothing
		Dim dshpToc As DsShape = LoadAndFindTableOfContentsShape(True, strError)

		If dshpToc Is Nothing Then
			MessageBox.Show(strError, "Table of Contents", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		PopulatePageList()
		ScanTocShape(dshpToc)
	End Sub

	''' <summary>
	''' Opens the drawing at TocVsdRelativePath and returns its table-of-contents shape, or Nothing
	''' with strError set. The first call starts Visio hidden; later calls reuse that session. Used
	''' both when reading the drawing and before writing it in btnUpdate_Click.
	''' </summary>
	Private Function LoadAndFindTableOfContentsShape(ByVal boolVisible As Boolean, ByRef strError As String) As DsShape
		strError = String.Empty

		If mswVisApp Is Nothing Then _
			mswVisApp = New SwVisioApplication(False, Nothing)

		Dim strTocVsdPhysicalFilePath As String = Me.ProjectDb.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(Me.TocVsdRelativePath)
		Dim vsdTocDrawing As IVDocument = mswVisApp.OpenDrawing(strTocVsdPhysicalFilePath, 0)
		If vsdTocDrawing Is Nothing Then _
			strError = "Unable to Open '" & strTocVsdPhysicalFilePath & "': " _
				& mswVisApp.ErrorMessage : Return Nothing

		mswVisApp.Maximize()
		vsdTocDrawing.Application.Visible = boolVisible

		Dim vsdTocPage As IVPage
		' Visio page collections are 1-based, so Item(1) is the first page; any exception here is
		' reported as an empty drawing.
		Try : vsdTocPage = vsdTocDrawing.Pages.Item(1)
		Catch exErr As Exception
			strError = "There are no pages in the Table of Contents drawing file."
			Return Nothing
		End Try

		' Only the first page is searched for the shape.
		Dim dshpToc As DsShape = DsVisioPage.FindTableOfContents(vsdTocPage)
		If dshpToc Is Nothing Then
			strError = "Unable to find Table of Contents shape in the specified drawing file.  " & _
				"Make sure the file was created from a Designer Suite 2005 Table of Contents template file."
			Return Nothing
		End If

		Return dshpToc
	End Function

	Private Sub ScanTocShape(ByVal dshpToc As DsShape)
		txtProjectName.Text = dshpToc.GetCellStringValue("Prop.ProjectName")
		txtProjectNumber.Text = dshpToc.GetCellStringValue("Prop.ProjectNumber")
		txtArchitect.Text = dshpToc.GetCellStringValue("Prop.Architect")
		txtEngineer.Text = dshpToc.GetCellStringValue("Prop.Engineer")
		txtContractor.Text = dshpToc.GetCellStringValue("Prop.Mechanical")
		txtContractor.Text = dshpToc.GetCellStringValue("Prop.Contractor")
		txtAddress1.Text = dshpToc.GetCellStringValue("Prop.Address")
		txtAddress2.Text = dshpToc.GetCellStringValue("Prop.Address2")
		' The shape stores the column count as an integer; the list box takes its text form.
		lbxNumberOfColumns.Text = CStr(dshpToc.GetCellIntegerValue("Prop.NumberOfColumns"))

		Dim strFormatString As String = dshpToc.GetCellStringValue("Prop.FormatString")
		' A format string saved in the drawing but absent from the presets is added, so the combo
		' can show it as a selectable entry.
		If cbxFormatString.Items.IndexOf(strFormatString) = -1 Then _
			cbxFormatString.Items.Add(strFormatString)

		cbxFormatString.Text = dshpToc.GetCellStringValue("Prop.FormatString")

		Dim intIndex As Integer
		' Each TocCustomItem cell holds one custom row written by btnUpdate_Click as
		' marker`number`count`system. For example, "T`A1`3`Arch" gives page number A1, count 3 and
		' system Arch.
		For intIndex = 1 To dshpToc.GetCellArrayLength("TocCustomItem")
			Dim strCell As String = dshpToc.GetCellArrayStringValue("TocCustomItem", intIndex)

			Dim arrstrTokens() As String = strCell.Split("`"c)
			' The split must give at least four tokens, or the indexing below raises an exception.
			Dim boolIsBefore As Boolean = arrstrTokens(0) = "B"
			Dim item As New PageListViewItem(arrstrTokens(1), arrstrTokens(2), arrstrTokens(3), True)

			item.Checked = True

			' Rows not marked "B" go back to their saved index (intIndex - 1, counting from zero).
			' Rows marked "B" are appended after everything loaded so far.
			If Not boolIsBefore Then _
				lvPageList.Items.Insert(intIndex - 1, item) _
			Else _
				lvPageList.Items.Insert(lvPageList.Items.Count, item)
		Next
	End Sub

	''' <summary>
	''' Returns the relative path of the drawing to use, or an empty string. A stored path is used
	''' if the file exists. If the file is missing, the user is asked whether to create a new one,
	''' and No returns empty. With no stored path, or on Yes, btnNew_Click runs the create dialog,
	''' and its result is returned; it stays empty if that dialog was cancelled or the copy failed.
	''' </summary>
	Public Function FindOrGenerateTemplateFile() As String
		Dim gdbTemplate As New ProjectDbParameterTable(gDsGlobals)

		' The path is kept in the project parameter table under TocVsdRelativePath and saved by
		' btnUpdate_Click after a successful table build.
		Dim strTocRelativeVsdFilePath As String = gdbTemplate.GetParameterValue("TocVsdRelativePath", 0)
		If Not strTocRelativeVsdFilePath = "" Then
			Dim strTocPhysicalVsdFilePath As String = Me.ProjectDb.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(strTocRelativeVsdFilePath)
			If SwFile.FileExists(strTocPhysicalVsdFilePath) Then
				TocVsdRelativePath = strTocRelativeVsdFilePath
				Return strTocRelativeVsdFilePath
			Else
				If MessageBox.Show("The Table of Contents at '" _
				& DsProject.RemoveFolderCodesFromFilePath(strTocRelativeVsdFilePath) & "' cannot be found.  Do you want to create a new Table of Contents?", _
				"Table of Contents", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.No _
				Then Return String.Empty

			End If
		End If

		' Clearing first makes btnNew_Click start from the project root, and leaves the result
		' empty unless that dialog succeeds.
		TocVsdRelativePath = ""
		btnNew_Click(Nothing, Nothing)
		Return TocVsdRelativePath
	End Function

	Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
		' The browse dialog starts in the current drawing's folder when one is set, otherwise at
		' the project root.
		Dim strStartFolder As String = _
			SwString.IIf(Me.TocVsdRelativePath <> "", Me.ProjectDb.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(SwFile.FileSpecPath(Me.TocVsdRelativePath, False)), _
			gDsGlobals.Project.ProjectRootPath)
		Dim strStartFileName As String = SwString.IIf(Me.TocVsdRelativePath <> "", SwFile.FileSpecFileName(Me.TocVsdRelativePath), "Table of Contents.vsd")
		Dim frmBrowse As New frmProjectTreeFileOpenSave
		frmBrowse.Initialize(gDsGlobals.Application.ProjectExplorerForm.ProjectTreeView, _
			frmProjectTreeFileOpenSave.OpenSaveMode.OpenFile, "Select Table of Contents Drawing", _
			String.Empty, "Visio Files (*.vsd)", "vsd", strStartFolder, Nothing)

		If frmBrowse.ShowDialog() = DialogResult.Cancel Then Exit Sub
		Dim strFilePath As String = frmBrowse.FileName
		If strFilePath = String.Empty Then Exit Sub

		' The chosen file is stored relative to the project tree; the drawing is re-read only when
		' that mapping gives a non-empty path.
		TocVsdRelativePath = Me.ProjectDb.SnapshotTreeRoot.MapPhysicalFilePathToRelativeFilePath(strFilePath)
		If Me.TocVsdRelativePath <> "" Then LoadAndScanTocDocument()
	End Sub

	Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
		' Same starting folder and file-name rule as btnBrowse_Click; the default name is used
		' when no drawing is set yet.
		Dim strStartFolder As String = _
			SwString.IIf(Me.TocVsdRelativePath <> "", Me.ProjectDb.SnapshotTreeRoot.MapRelativeFilePathToPhysicalFilePath(SwFile.FileSpecPath(Me.TocVsdRelativePath, False)), _
			gDsGlobals.Project.ProjectRootPath)
		Dim strStartFileName As String = SwString.IIf(Me.TocVsdRelativePath <> "", SwFile.FileSpecFileName(Me.TocVsdRelativePath), "Table of Contents.vsd")
		Dim dlgSave As New frmProjectTreeFileOpenSave
		dlgSave.Initialize(gDsGlobals.Application.ProjectExplorerForm.ProjectTreeView, _
			frmProjectTreeFileOpenSave.OpenSaveMode.SaveFile, "Create Table of Contents As", _
			strStartFileName, "Visio Files (*.vsd)", "vsd", _
			strStartFolder, Nothing)

		If dlgSave.ShowDialog() = DialogResult.Cancel Then Exit Sub

		Dim strFilePath As String = dlgSave.FileName
		If strFilePath = String.Empty Then Exit Sub

		' Copies the TOC template over the chosen file (the True argument allows overwriting). An
		' empty return string means success.
		Dim strError As String = SwFile.FileCopy(gDsGlobals.Application.GetTemplateFileName("TOC", False), strFilePath, True)
		If Not strError = "" Then
			MessageBox.Show("Unable to create Table of Contents: " & strError, gDsGlobals.Application.ApplicationTitle, _
				MessageBoxButtons.OK, MessageBoxIcon.Error)
		Else
			' The new file is only recorded here; loading and scanning it is left to the caller,
			' such as frmTableOfContents_Activated.
			TocVsdRelativePath = Me.ProjectDb.SnapshotTreeRoot.MapPhysicalFilePathToRelativeFilePath(strFilePath)
		End If
	End Sub

	''' <summary>
	''' Overwrites the title-block fields with the current project's properties; nothing reaches the
	''' drawing until Update.
	''' </summary>
	Private Sub btnLoadProjectProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadProjectProperties.Click
		txtProjectName.Text = gDsGlobals.Project.ProjectName
		txtProjectNumber.Text = gDsGlobals.Project.ProjectNumber
		txtAddress1.Text = gDsGlobals.Project.ProjectAddress1
		txtAddress2.Text = gDsGlobals.Project.ProjectAddress2
		txtArchitect.Text = gDsGlobals.Project.ProjectArchitect
		txtEngineer.Text = gDsGlobals.Project.ProjectEngineer
		txtContractor.Text = gDsGlobals.Project.ProjectContractor
	End Sub

	''' <summary>
	''' List row that adds three subitems after the base item's own first column, so PageNumber,
	''' PageCount and PageSystem read indexes 1 to 3. IsCustom separates user-added rows, which can
	''' be edited, dragged and saved to the drawing, from rows loaded from the project database.
	''' </summary>
	Private Class PageListViewItem
		Inherits ListViewItem

        Public Sub New(ByVal strPageNumber As String, ByVal strPageCount As String, ByVal strSystem As String, ByVal boolIsCustom As Boolean)
            MyBase.New()

            Me.SubItems.Add(strPageNumber)
            Me.SubItems.Add(strPageCount)
            Me.SubItems.Add(strSystem)

            Me.IsCustom = boolIsCustom
        End Sub

		Private mvarIsCustom As Boolean

		Public Property [IsCustom]() As Boolean
			Get
				Return mvarIsCustom
			End Get
			Set(ByVal Value As Boolean)
				mvarIsCustom = Value
				' Custom rows are tinted Wheat so they stand out. Setting False does not reset the
				' colour.
				If mvarIsCustom Then Me.BackColor = System.Drawing.Color.Wheat
			End Set
		End Property

		Public Property PageNumber() As String
			Get
				Return Me.SubItems(1).Text
			End Get
			Set(ByVal Value As String)
				Me.SubItems(1).Text = Value
			End Set
		End Property

		Public Property PageCount() As String
			Get
				Return Me.SubItems(2).Text
			End Get
			Set(ByVal Value As String)
				Me.SubItems(2).Text = Value
			End Set
		End Property

		Public Property PageSystem() As String
			Get
				Return Me.SubItems(3).Text
			End Get
			Set(ByVal Value As String)
				Me.SubItems(3).Text = Value
			End Set
		End Property
	End Class

	''' <summary>
	''' Rebuilds the list from the project. It scans the project's .vsd files into the project
	''' database, skipping the table-of-contents drawing itself. It then loads pages through the
	''' table-of-contents query, ordered by page number, with every row checked. It returns an error
	''' message, or an empty string on success.
	''' </summary>
	Private Function PopulatePageList() As String
		lvPageList.Items.Clear()

		Dim projdb As New Aldenor.Applications.DesignerSuite.ProjectDb(gDsGlobals)

		projdb.ScanExceptionFileNames.Add(Me.TocVsdRelativePath)

		Dim boolWasCancelled As Boolean
		Dim strErr As String = projdb.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, boolWasCancelled, Me)

		' A cancelled scan is turned into an error message, so the page table is not loaded.
		If boolWasCancelled Then strErr = "Operation Canceled by User"
		If strErr = "" Then
			Dim vsdPageTable As New ProjectDbVsdPageTable(gDsGlobals.Project.ProjectDbFullPath)
			Dim strSql As String = Aldenor.Applications.DesignerSuite.ProjectDb.qryTableOfContents_Pages

			strErr = vsdPageTable.LoadFromDatabase(strSql, ProjectDbVsdPageTableGeneratedBase.LoadFromDatabaseFlags.None)
			If Not strErr = "" Then
				strErr = "Unable to load Page Table from Project Database: " & strErr
			Else
				Dim collPages As ArrayList = vsdPageTable.GetPageListByPageNumber()

				lvPageList.Items.Clear()

				Dim vsdPageRec As ProjectDbVsdPage
				For Each vsdPageRec In collPages
					Dim item As New PageListViewItem(vsdPageRec.PageNumber, vsdPageRec.PageCount, vsdPageRec.PageSystem, False)
					item.Checked = True
					lvPageList.Items.Add(item)
				Next

				' Selecting the first row makes the format example show a real page at once.
				If lvPageList.Items.Count > 0 Then lvPageList.Items.Item(0).Selected = True
			End If
		End If

		' Runs even on failure, so the buttons match whatever the list now holds.
		EnablePageListControls()
		Return strErr
	End Function

	Private Sub EnablePageListControls()
		btnSelectAll.Enabled = lvPageList.Items.Count > 0
		btnUnselectAll.Enabled = lvPageList.Items.Count > 0

		' Edit is enabled only when the first selected row is custom; AndAlso keeps the cast from
		' running when nothing is selected.
		btnPageEdit.Enabled = lvPageList.SelectedIndices.Count > 0 AndAlso _
			(CType(lvPageList.SelectedItems(0), PageListViewItem)).IsCustom
	End Sub

    Private Sub lvPageList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvPageList.SelectedIndexChanged
        EnablePageListControls()
		UpdateFormatStringExample()
	End Sub

	Private Sub lvPageList_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvPageList.MouseMove
		Dim item As PageListViewItem = CType(lvPageList.GetItemAt(e.X, e.Y), PageListViewItem)
		If item IsNot Nothing Then
			If item.IsCustom Then
				' The tooltip is shown only over custom rows, the only rows that can be dragged.
				ToolTip1.SetToolTip(lvPageList, "Click and Drag to Reorder Custom Items")
			Else
				ToolTip1.SetToolTip(lvPageList, "")
			End If
		Else
			ToolTip1.SetToolTip(lvPageList, "")
		End If
	End Sub

	Private Sub lvPageList_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvPageList.ItemDrag
		' A drag starts only if the first selected row is custom; non-custom rows in the same
		' selection are checked again in lvPageList_DragDrop.
		If (CType(lvPageList.SelectedItems(0), PageListViewItem)).IsCustom Then
			lvPageList.DoDragDrop(lvPageList.SelectedItems, System.Windows.Forms.DragDropEffects.Move)
		End If
	End Sub

	Private Sub lvPageList_DragOver(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvPageList.DragOver
		For i As Integer = 0 To e.Data.GetFormats.Length - 1
			' Only a drag carrying this list's own selected-item collection is accepted, and only
			' while the pointer is over a custom row; any other case falls through to
			' DragDropEffects.None.
			If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
				' Drag coordinates are in screen space and must be converted to client space
				' before GetItemAt.
				Dim p As System.Drawing.Point = lvPageList.PointToClient(New Point(e.X, e.Y))
				Dim item As PageListViewItem = CType(lvPageList.GetItemAt(p.X, p.Y), PageListViewItem)
				If item Is Nothing Then Exit For
				If Not item.IsCustom Then Exit For

				e.Effect = DragDropEffects.Move
				Exit Sub
			End If
		Next

		e.Effect = DragDropEffects.None
	End Sub

	''' <summary>
	''' Moves the selected rows to the row under the drop point. The move stops at the first
	''' non-custom row or at a row dropped on itself, leaving rows already moved in their new
	''' places.
	''' </summary>
	Private Sub lvPageList_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lvPageList.DragDrop
		If lvPageList.SelectedItems.Count = 0 Then Exit Sub

		Dim p As System.Drawing.Point = lvPageList.PointToClient(New Point(e.X, e.Y))
		Dim BaseItem As ListViewItem = lvPageList.GetItemAt(p.X, p.Y)
		If BaseItem Is Nothing Then Exit Sub

		Dim intDropPoint As Integer = BaseItem.Index

		' The selection is copied before moving, because removing and reinserting rows can change
		' lvPageList.SelectedItems while the loop runs.
		Dim arrItems(lvPageList.SelectedItems.Count) As ListViewItem
		Dim intIndexWork As Integer
		For intIndexWork = 0 To lvPageList.SelectedItems.Count - 1
			arrItems(intIndexWork) = lvPageList.SelectedItems(intIndexWork)
		Next

		For intIndexWork = 0 To lvPageList.SelectedItems.Count - 1
			Dim item As ListViewItem = arrItems(intIndexWork)
			If Not (CType(item, PageListViewItem)).IsCustom Then Exit Sub

			Dim intThisDropPoint As Integer = intDropPoint

			If intThisDropPoint = item.Index Then Exit Sub
			' A row from above the target goes to the target's old index. Its removal shifts the
			' target up one, so it lands just after the target. For example, in rows 0 to 4,
			' dragging row 1 onto row 3 removes it and inserts it at 3, after the old row 3. Rows
			' from below land at the target index plus their selection offset, which keeps
			' multiple rows in order.
			If item.Index < intThisDropPoint Then _
				intThisDropPoint = intThisDropPoint Else _
				intThisDropPoint = intDropPoint + intIndexWork

			' The index is clamped to the last position so Insert never goes past the end.
			If intThisDropPoint > lvPageList.Items.Count - 1 Then intThisDropPoint = lvPageList.Items.Count - 1

			lvPageList.Items.Remove(item)
			lvPageList.Items.Insert(intThisDropPoint, item)
		Next
	End Sub

	Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
		Dim item As ListViewItem
		For Each item In lvPageList.Items
			item.Checked = True
		Next
	End Sub

	Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnselectAll.Click
		Dim item As ListViewItem
		For Each item In lvPageList.Items
			item.Checked = False
		Next
	End Sub

	''' <summary>
	''' Adds a custom row from the add dialog at the top, the bottom, or just before the first
	''' selected row (index 0 when nothing is selected).
	''' </summary>
	Private Sub btnPageAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageAdd.Click
		Dim frmItem As New frmTableOfContentsAddEditItem
		frmItem.DialogMode = frmTableOfContentsAddEditItem.DialogModes.AddItem

		Select Case frmItem.ShowDialog
			Case DialogResult.OK
				Dim item As New PageListViewItem(frmItem.txtPageNumber.Text, frmItem.txtPageCount.Text, frmItem.txtPageSystem.Text, True)
				item.Checked = True

				If frmItem.optLocationTop.Checked Then
					lvPageList.Items.Insert(0, item)
				ElseIf frmItem.optLocationBottom.Checked Then
					lvPageList.Items.Insert(lvPageList.Items.Count, item)
				Else
					Dim intNextIndex As Integer = 0
					If lvPageList.SelectedIndices.Count > 0 Then intNextIndex = lvPageList.SelectedIndices.Item(0)

					lvPageList.Items.Insert(intNextIndex, item)
				End If

				UpdateFormatStringExample()

			Case DialogResult.Cancel

		End Select

		frmItem.Dispose()
	End Sub

	''' <summary>
	''' Edits the first selected row. Non-custom rows get read-only fields and no delete button, so
	''' only their position can change.
	''' </summary>
	Private Sub btnPageEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageEdit.Click
		Dim item As PageListViewItem = CType(lvPageList.SelectedItems(0), PageListViewItem)

		Dim frmItem As New frmTableOfContentsAddEditItem
		frmItem.DialogMode = frmTableOfContentsAddEditItem.DialogModes.EditItem

		frmItem.txtPageNumber.Text = item.PageNumber
		frmItem.txtPageCount.Text = item.PageCount
		frmItem.txtPageSystem.Text = item.PageSystem

		If Not item.IsCustom Then
			frmItem.txtPageNumber.Enabled = False
			frmItem.txtPageCount.Enabled = False
			frmItem.txtPageSystem.Enabled = False

			frmItem.btnDelete.Visible = False
		End If

		Select Case frmItem.ShowDialog
			Case DialogResult.OK
				item.PageNumber = frmItem.txtPageNumber.Text
				item.PageCount = frmItem.txtPageCount.Text
				item.PageSystem = frmItem.txtPageSystem.Text
                ' Top and Bottom move the edited row; any other choice keeps its current position.
                If frmItem.optLocationTop.Checked Then
                    lvPageList.Items.Remove(item)
                    lvPageList.Items.Insert(0, item)
                ElseIf frmItem.optLocationBottom.Checked Then
                    lvPageList.Items.Remove(item)
                    lvPageList.Items.Insert(lvPageList.Items.Count, item)
                Else
                    ' Leave in place
                End If

            ' An Abort result from the dialog removes the row from the list.
            Case DialogResult.Abort
				lvPageList.Items.Remove(item)

			Case DialogResult.Cancel
		End Select

		UpdateFormatStringExample()
		frmItem.Dispose()
	End Sub

	''' <summary>
	''' Splits the format string at each &amp;t into columns and fills each column from the row. For
	''' example, "Page &amp;p of &amp;P" with page 3 and count 10 gives "Page 3 of 10".
	''' "&amp;s&amp;tPage &amp;p" with system M gives two columns, "M" and "Page 3".
	''' </summary>
	Private Function FormatItemAsArray(ByVal item As PageListViewItem, ByVal strFormatString As String) As String()
		Dim arrstrTokens() As String = strFormatString.Replace("&t", vbTab).Split(vbTab.ToCharArray)

		Dim intTokenIndex As Integer
		For intTokenIndex = 0 To arrstrTokens.Length - 1
			Dim strToken As String = arrstrTokens(intTokenIndex)
			Dim strReplace As String
			' A column holding &p is left blank when the row has no page number, so custom heading
			' rows show no "Page" text.
			If InStr(strToken, "&p") > 0 AndAlso item.PageNumber.Trim() = String.Empty Then
				strReplace = String.Empty
			Else
				strReplace = strToken.Replace("&p", item.PageNumber)
				' String.Replace is case-sensitive, so replacing &p first leaves &P intact for the
				' page count.
				strReplace = strReplace.Replace("&P", item.PageCount)
				strReplace = strReplace.Replace("&s", item.PageSystem)
			End If

			arrstrTokens(intTokenIndex) = strReplace
		Next

		Return arrstrTokens
	End Function

	Private Function FormatItemAsString(ByVal item As PageListViewItem, ByVal strFormatString As String, ByVal strTabString As String) As String
		' Joins the columns with a caller-chosen separator; UpdateFormatStringExample uses an
		' arrow so the column breaks are visible.
		Return String.Join(strTabString, FormatItemAsArray(item, strFormatString))
	End Function

	''' <summary>
	''' Previews the current format string against the first selected row in the example label, or
	''' clears it when nothing is selected.
	''' </summary>
	Private Sub UpdateFormatStringExample()
		If lvPageList.SelectedItems.Count > 0 Then
			Dim item As PageListViewItem = CType(lvPageList.SelectedItems(0), PageListViewItem)
			lblFormatStringExample.Text = FormatItemAsString(item, cbxFormatString.Text, "   ->   ")
		Else
			lblFormatStringExample.Text = ""
		End If
	End Sub

	Private Sub cbxFormatString_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFormatString.SelectedIndexChanged
		UpdateFormatStringExample()
	End Sub

	''' <summary>
	''' Validated catches format strings typed by hand, which SelectedIndexChanged does not report.
	''' </summary>
	Private Sub cbxFormatString_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxFormatString.Validated
		UpdateFormatStringExample()
	End Sub


	''' <summary>
	''' Writes the form back into the drawing in order: fields, custom rows, the formatted table,
	''' the stored path, then a save. Any step's error jumps to ErrorHandler, shows a message and
	''' stops before Visio is brought to the front.
	''' </summary>
	Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
		Dim strError As String = Nothing
		Dim dshpToc As DsShape = LoadAndFindTableOfContentsShape(True, strError)
		If dshpToc Is Nothing Then GoTo ErrorHandler

		dshpToc.SetCellStringValue("Prop.ProjectName", txtProjectName.Text)
		dshpToc.SetCellStringValue("Prop.ProjectNumber", txtProjectNumber.Text)
		dshpToc.SetCellStringValue("Prop.Architect", txtArchitect.Text)
		dshpToc.SetCellStringValue("Prop.Engineer", txtEngineer.Text)
		dshpToc.SetCellStringValue("Prop.Mechanical", txtContractor.Text)
		dshpToc.SetCellStringValue("Prop.Contractor", txtContractor.Text)
		dshpToc.SetCellStringValue("Prop.Address", txtAddress1.Text)
		dshpToc.SetCellStringValue("Prop.Address2", txtAddress2.Text)

		dshpToc.SetCellStringValue("Prop.FormatString", cbxFormatString.Text)
		dshpToc.SetCellIntegerValue("Prop.NumberOfColumns", CInt(lbxNumberOfColumns.Text))

		' Update our custom items
		Dim boolAfter As Boolean
        Dim listPageListValueStrings As New ArrayList
        Dim item As PageListViewItem
        Dim strValueString As String
        For Each item In lvPageList.Items
            If item.IsCustom Then

                strValueString = String.Join("`", New String() {SwString.IIf(boolAfter, "B", "T"), item.PageNumber, item.PageCount, item.PageSystem})
                listPageListValueStrings.Add(strValueString)

            Else
                boolAfter = True
            End If
        Next

        ' The whole TocCustomItem array is replaced, so rows deleted from the list disappear from
        ' the drawing too.
        dshpToc.SetCellArray(SwArrayList.ToArrayOfString(listPageListValueStrings), "TocCustomItem")

        strError = CreateTocTableInDrawing(dshpToc)
        If strError <> "" Then GoTo ErrorHandler

        Dim dbTemplate As New ProjectDbParameterTable(gDsGlobals)
        ' The drawing path is stored as a project parameter only after the table was built, so the
        ' next FindOrGenerateTemplateFile finds it.
        dbTemplate.SetParameterValue("TocVsdRelativePath", TocVsdRelativePath, 0)

        strError = mswVisApp.SaveActiveDocument()
        ' The colon places GoTo inside the If, so it runs only when the save failed.
        If Not strError = "" Then strError = "Unable to save: " & strError : GoTo ErrorHandler

ErrorHandler:
        ' Both the error jumps and normal completion reach this label; an empty strError means
        ' success.
        If Not strError = "" Then MessageBox.Show(strError, "Table of Contents", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub

        mswVisApp.BringToFront()
    End Sub

	''' <summary>
	''' Formats the checked rows and writes them as tab-separated text into Prop.TOC. Column
	''' positions come from the widest measured cell in each column. The rows are split into
	''' lbxNumberOfColumns side-by-side folds. It returns an error message, or an empty string on
	''' success.
	''' </summary>
	Private Function CreateTocTableInDrawing(ByVal dshpToc As DsShape) As String
		Dim strError As String = String.Empty

		Dim gC As System.Drawing.Graphics = Nothing

		Dim collPages As New Microsoft.VisualBasic.Collection
		Dim dblCellWidth(,) As Double
		Dim strTableValues(,) As String

		Dim pageVsd As PageListViewItem
		For Each pageVsd In lvPageList.Items
			If pageVsd.Checked Then
				collPages.Add(pageVsd)
			End If
		Next

		If collPages.Count = 0 Then
			strError = "There are no pages selected.  Please check the pages you wish to include on the Table " & _
				"of Contents, or click 'Select All' to include all of them."

		Else
			Dim strFormatString As String = cbxFormatString.Text
			' The column count comes from splitting the format string the same way
			' FormatItemAsArray does, so every row has exactly intColCount cells.
			Dim arrstrHeader() As String = strFormatString.Replace("&t", vbTab).Split(vbTab.ToCharArray)
			Dim intColCount As Integer = arrstrHeader.Length

			' Rows run from 1 to collPages.Count, matching the 1-based Collection; columns run
			' from 0 to intColCount - 1.
			ReDim strTableValues(collPages.Count, intColCount)

			Dim intThisRowIndex As Integer
			Dim intThisColIndex As Integer
			For intThisRowIndex = 1 To collPages.Count
				Dim pageVsdThis As PageListViewItem = CType(collPages.Item(intThisRowIndex), PageListViewItem)
				Dim arrstrThisCell As String() = Me.FormatItemAsArray(pageVsdThis, strFormatString)

				For intThisColIndex = 0 To arrstrThisCell.Length - 1
					strTableValues(intThisRowIndex, intThisColIndex) = arrstrThisCell(intThisColIndex)
				Next
			Next


			' Widths are measured with the shape's own font, which is needed for the tab positions
			' to fit the text; Nothing stops the build.
			Dim fontInUse As System.Drawing.Font = dshpToc.GetWindowsFont()
			If fontInUse Is Nothing Then
				strError = "The font used for the Table of Contents shape is non-standard.  Please change the font."

			Else
				' The form's Graphics is used only for measuring and is disposed before the
				' function returns.
				gC = CreateGraphics()


				ReDim dblCellWidth(collPages.Count, intColCount)

				For intThisRowIndex = 1 To collPages.Count
					For intThisColIndex = 0 To intColCount - 1
						dblCellWidth(intThisRowIndex, intThisColIndex) = gC.MeasureString(strTableValues(intThisRowIndex, intThisColIndex), fontInUse).Width * FONT_TO_INCHES
					Next
				Next

				Dim dblPageBreakRightPad As Double = 0.2
				Dim dblPageBreakLeftPad As Double = 0.5


				' Each column's width is the widest cell in it across all rows; the Math.Max
				' comparison starts from the array's zero default.
				Dim dblColMaxWidth(intColCount) As Double
				For intThisColIndex = 0 To intColCount - 1
					For intThisRowIndex = 1 To collPages.Count
						dblColMaxWidth(intThisColIndex) = Math.Max(dblColMaxWidth(intThisColIndex), _
							dblCellWidth(intThisRowIndex, intThisColIndex))
					Next
				Next

				Dim intColFold As Integer = CInt(lbxNumberOfColumns.Text)

				Dim dblCurrentIndent As Double = 0.0
				Dim intRemoveColumnCount As Integer = 0

				' Cell 0 of row 0 in section 5 gets the total number of column slots minus one.
				' For example, 2 folds of 3 columns writes 5.
				dshpToc.Shape.CellsSRC(5, 0, 0).FormulaU = CStr(intColFold * intColCount - 1)

				Dim intThisColFold As Integer
				For intThisColFold = 1 To intColFold
					For intThisColIndex = 0 To intColCount - 1
						' Every column slot except the first gets a pair of cells, at offsets
						' n*3+1 and n*3+2. The first holds the running indent in inches and the
						' second holds "0".
						If Not (intThisColFold = 1 And intThisColIndex = 0) Then
							dshpToc.Shape.CellsSRC(5, 0, CShort(intRemoveColumnCount * 3 + 1)).FormulaU = dblCurrentIndent.ToString & " in"
							dshpToc.Shape.CellsSRC(5, 0, CShort(intRemoveColumnCount * 3 + 2)).FormulaU = "0"

							intRemoveColumnCount += 1

						End If

						' Each column adds its maximum width plus the 0.2-inch right pad to the
						' indent.
						dblCurrentIndent += dblColMaxWidth(intThisColIndex) + dblPageBreakRightPad
					Next
					' After the inner loop, intThisColIndex equals intColCount, an element of
					' dblColMaxWidth never filled, so this adds zero width plus the 0.5-inch gap
					' between folds.
					dblCurrentIndent += dblColMaxWidth(intThisColIndex) + dblPageBreakLeftPad
				Next

				' Rows per fold, rounded up. For example, 5 pages in 2 folds gives 3 rows.
				Dim intRowCount As Integer = CInt(Math.Ceiling(collPages.Count / intColFold))

				Dim sbFormattedTable As New StringBuilder

				For intThisRowFold As Integer = 1 To intRowCount
					For intThisColFold = 1 To intColFold
						' Pages fill down each fold before the next one. With 5 pages in 3 rows,
						' text row 1 holds pages 1 and 4, row 2 holds 2 and 5, and row 3 holds
						' only page 3, since index 6 is past the end and skipped.
						intThisRowIndex = (intThisColFold - 1) * intRowCount + intThisRowFold
						If intThisRowIndex > collPages.Count Then Continue For

						For intThisColIndex = 0 To intColCount - 1
							' Every cell, the last included, is followed by a tab, so cells line
							' up with the tab stops set above.
							sbFormattedTable.Append(strTableValues(intThisRowIndex, intThisColIndex) + vbTab)
						Next
					Next

					sbFormattedTable.Append(vbCrLf)
				Next

				dshpToc.SetCellStringValue("Prop.TOC", sbFormattedTable.ToString)
			End If
		End If

		If Not gC Is Nothing Then gC.Dispose()

		Return strError
	End Function

End Class
