#Region "Imports"

Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types

#End Region

''' <summary>
''' Finds parts in the parts database by manufacturer, part number and description, lists them with
''' their description and list price, and opens a part's PDF. The valve, sensor and actuator finders
''' inherit it with their own tables and criteria. Initialize reads the parts once; a search filters
''' what was read.
''' </summary>
Public Class frmDsPartFindAny

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Properties"

	Protected mobjGlobals As DsGlobals
	Protected mdtParts As DataTable
	' Columns of mdtParts the finder shows after the list price, in the order of its extra headers.
	Protected mastrExtraColumns() As String = New String() {}
	Private Const ALL As String = "(All)"

	Private mvarBrowsePartsOnly As Boolean

	''' <summary>
	''' In browse-only mode there is nothing to select: the Select button is hidden, Cancel becomes
	''' Close and a double-click opens the part's PDF.
	''' </summary>
	Public Property BrowsePartsOnly() As Boolean
		Get
			Return mvarBrowsePartsOnly
		End Get
		Set(ByVal Value As Boolean)
			mvarBrowsePartsOnly = Value
			btnOK.Visible = Not Value
			btnCancel.Text = SwString.IIf(Value, "Close", "Cancel")
		End Set
	End Property

#End Region

#Region "Methods"

	''' <summary>
	''' Reads the parts and lists them all; returns "" or the error text.
	''' </summary>
	Public Function Initialize(ByVal objGlobals As DsGlobals) As String
		Dim strError As String = ""
		Dim cmd As SwDbCommand

		mobjGlobals = objGlobals
		cmd = objGlobals.GetPartsDbCommand(strError)
		If cmd Is Nothing Then Return "Unable to open the parts database: " & strError
		strError = LoadParts(cmd)
		cmd.CloseConnection()
		If strError <> "" Then Return strError

		LoadCriteria()
		Search()
		Return ""
	End Function

	Protected Overridable Function LoadParts(ByVal cmd As SwDbCommand) As String
		Dim strError As String = ""
		mdtParts = cmd.ExecuteDataTable("SELECT * FROM Parts ORDER BY MfgPartNumber", "Parts", strError)
		Return strError
	End Function

	Protected Overridable Sub LoadCriteria()
		FillCombo(cboMfg, "MfgID")
	End Sub

	Protected Overridable Function RowMatches(ByVal dr As DataRow) As Boolean
		If Not ComboMatches(cboMfg, dr, "MfgID") Then Return False
		If Not TextMatches(txtPartNumber.Text, SwDataRow.GetStringValue(dr, "MfgPartNumber")) Then Return False
		Return TextMatches(txtDescription.Text, SwDataRow.GetStringValue(dr, "Description") & " " & SwDataRow.GetStringValue(dr, "DescriptionShort"))
	End Function

	''' <summary>
	''' "(All)" and the values the parts have in the given columns, sorted.
	''' </summary>
	Protected Sub FillCombo(ByVal cbo As ComboBox, ByVal ParamArray astrColumns() As String)
		Dim lstValues As New List(Of String)
		For Each dr As DataRow In mdtParts.Rows
			For Each strColumn As String In astrColumns
				Dim strValue As String = SwDataRow.GetStringValue(dr, strColumn).Trim
				If strValue <> "" AndAlso Not lstValues.Contains(strValue) Then lstValues.Add(strValue)
			Next
		Next
		lstValues.Sort(StringComparer.OrdinalIgnoreCase)
		cbo.Items.Clear()
		cbo.Items.Add(ALL)
		cbo.Items.AddRange(lstValues.ToArray)
		cbo.SelectedIndex = 0
	End Sub

	''' <summary>
	''' True when the combo is at "(All)" or one of the columns holds its value.
	''' </summary>
	Protected Shared Function ComboMatches(ByVal cbo As ComboBox, ByVal dr As DataRow, ByVal ParamArray astrColumns() As String) As Boolean
		If cbo.SelectedIndex <= 0 Then Return True
		For Each strColumn As String In astrColumns
			If String.Compare(SwDataRow.GetStringValue(dr, strColumn).Trim, cbo.Text, True) = 0 Then Return True
		Next
		Return False
	End Function

	''' <summary>
	''' Every word of the criterion appears in the text; case does not matter.
	''' </summary>
	Protected Shared Function TextMatches(ByVal strCriterion As String, ByVal strText As String) As Boolean
		For Each strWord As String In strCriterion.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
			If strText.IndexOf(strWord, StringComparison.OrdinalIgnoreCase) < 0 Then Return False
		Next
		Return True
	End Function

	''' <summary>
	''' Lists the parts that match the criteria.
	''' </summary>
	Protected Sub Search()
		lvParts.BeginUpdate()
		lvParts.Items.Clear()
		For Each dr As DataRow In mdtParts.Rows
			If RowMatches(dr) Then
				Dim lvi As New ListViewItem(SwDataRow.GetStringValue(dr, "MfgPartNumber"))
				lvi.SubItems.Add(SwDataRow.GetStringValue(dr, "MfgID"))
				lvi.SubItems.Add(SwDataRow.GetStringValue(dr, "Description"))
				lvi.SubItems.Add(SwDataRow.GetDoubleValue(dr, "MfgListPrice").ToString("#,##0.00"))
				For Each strColumn As String In mastrExtraColumns
					lvi.SubItems.Add(SwDataRow.GetStringValue(dr, strColumn))
				Next
				lvi.Tag = dr
				lvParts.Items.Add(lvi)
			End If
		Next
		lvParts.EndUpdate()
		lblCount.Text = lvParts.Items.Count.ToString & " part(s) found"
		lvParts_SelectedIndexChanged(lvParts, EventArgs.Empty)
	End Sub

	Protected Function GetSelectedRow() As DataRow
		If lvParts.SelectedItems.Count = 0 Then Return Nothing
		Return CType(lvParts.SelectedItems(0).Tag, DataRow)
	End Function

#End Region

#Region "Events"

	Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
		Search()
	End Sub

	Private Sub lvParts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvParts.SelectedIndexChanged
		Dim dr As DataRow = GetSelectedRow()
		btnOK.Enabled = Not dr Is Nothing
		btnPdf.Enabled = Not dr Is Nothing AndAlso SwDataRow.GetStringValue(dr, "PDF").Trim <> ""
	End Sub

	Private Sub lvParts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvParts.DoubleClick
		If GetSelectedRow() Is Nothing Then Exit Sub
		If BrowsePartsOnly Then
			btnPdf.PerformClick()
		Else
			Me.DialogResult = DialogResult.OK
		End If
	End Sub

	''' <summary>
	''' Opens the selected part's PDF from the local PDF folders the options name.
	''' </summary>
	Private Sub btnPdf_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPdf.Click
		Dim dr As DataRow = GetSelectedRow()
		If dr Is Nothing Then Exit Sub
		Dim strPdf As String = SwDataRow.GetStringValue(dr, "PDF").Trim
		Dim strFile As String = New PdfView(mobjGlobals).FindPdfFile(strPdf)
		Dim strError As String
		If strFile = "" Then
			strError = "The PDF '" & strPdf & "' was not found in the local PDF folders."
		Else
			strError = SwFile.ShowPdfFile(strFile)
		End If
		If strError <> "" Then MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	End Sub

#End Region

End Class
