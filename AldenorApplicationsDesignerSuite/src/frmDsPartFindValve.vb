#Region "Imports"

Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types

#End Region

''' <summary>
''' Finds valve assemblies, valve bodies and valve actuators by the finder's criteria and by part
''' type, body size, Cv, body and actuator, and shows the picture of the selected part's symbol
''' (its SoccBitmap, a .bmp in ImagePath) when ShowImages is set.
''' </summary>
Public Class frmDsPartFindValve

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		mastrExtraColumns = New String() {"ValveKind", "SizeText", "CvText", "ValvePartBody", "ValvePartActuator"}
	End Sub

#Region "Properties"

	Private mblnAssembliesOnly As Boolean
	Private mblnCanceled As Boolean
	Private mvarShowImages As Boolean
	Private mvarImagePath As String = ""

	Public Property ShowImages() As Boolean
		Get
			Return mvarShowImages
		End Get
		Set(ByVal Value As Boolean)
			mvarShowImages = Value
			ShowValveImage()
		End Set
	End Property

	''' <summary>
	''' The folder of the images, with its trailing slash.
	''' </summary>
	Public Property ImagePath() As String
		Get
			Return mvarImagePath
		End Get
		Set(ByVal Value As String)
			mvarImagePath = Value
			ShowValveImage()
		End Set
	End Property

#End Region

#Region "Methods"

	Private Const PART_COLUMNS As String = "Parts.MfgID AS MfgID, Parts.MfgPartNumber AS MfgPartNumber, Parts.Description AS Description, " & _
		"Parts.DescriptionShort AS DescriptionShort, Parts.MfgListPrice AS MfgListPrice, Parts.PDF AS PDF, Parts.SoccBitmap AS SoccBitmap"

	''' <summary>
	''' The parts of one kind ("Assembly", "Body" or "Actuator") with the same columns: ValveKind,
	''' the Parts columns, ValveBodySize, ValveCvRating, ValvePartBody and ValvePartActuator.
	''' </summary>
	Friend Shared Function ValveSql(ByVal strKind As String) As String
		Select Case strKind
			Case "Assembly"
				Return "SELECT 'Assembly' AS ValveKind, " & PART_COLUMNS & ", qryParts_ValveAssembliesEx.ValveBodySize AS ValveBodySize, " & _
					"qryParts_ValveAssembliesEx.ValveCvRating AS ValveCvRating, qryParts_ValveAssembliesEx.ValvePartBody AS ValvePartBody, " & _
					"qryParts_ValveAssembliesEx.ValvePartActuator AS ValvePartActuator " & _
					"FROM qryParts_ValveAssembliesEx INNER JOIN Parts ON (qryParts_ValveAssembliesEx.MfgID = Parts.MfgID " & _
					"AND qryParts_ValveAssembliesEx.MfgPartNumber = Parts.MfgPartNumber) ORDER BY Parts.MfgPartNumber"
			Case "Body"
				Return "SELECT 'Body' AS ValveKind, " & PART_COLUMNS & ", Parts_ValveBodies.ValveBodySize AS ValveBodySize, " & _
					"Parts_ValveBodies.ValveCvRating AS ValveCvRating, Parts_ValveBodies.MfgPartNumber AS ValvePartBody, '' AS ValvePartActuator " & _
					"FROM Parts_ValveBodies INNER JOIN Parts ON (Parts_ValveBodies.MfgID = Parts.MfgID " & _
					"AND Parts_ValveBodies.MfgPartNumber = Parts.MfgPartNumber) ORDER BY Parts.MfgPartNumber"
			Case Else
				Return "SELECT 'Actuator' AS ValveKind, " & PART_COLUMNS & ", 0 AS ValveBodySize, 0.0 AS ValveCvRating, '' AS ValvePartBody, " & _
					"Parts_Actuators.MfgPartNumber AS ValvePartActuator " & _
					"FROM Parts_Actuators INNER JOIN Parts ON (Parts_Actuators.MfgID = Parts.MfgID " & _
					"AND Parts_Actuators.MfgPartNumber = Parts.MfgPartNumber) WHERE Parts_Actuators.ActuatorDeviceValve = True ORDER BY Parts.MfgPartNumber"
		End Select
	End Function

	''' <summary>
	''' Adds SizeText (the display text the parts database gives the body size code) and CvText
	''' (empty where there is no rating) to rows read with ValveSql.
	''' </summary>
	Friend Shared Function AddSizeAndCvText(ByVal cmd As SwDbCommand, ByVal dt As DataTable) As String
		Dim strError As String = ""
		Dim dtSizes As DataTable
		Dim dictSizes As New Dictionary(Of Integer, String)

		dtSizes = cmd.ExecuteDataTable("SELECT PropertyValue, PropertyDisplayText FROM qryPropertyValuesByName WHERE PropertyName = 'ValveBodySize'", "Sizes", strError)
		If dtSizes Is Nothing Then Return strError
		For Each dr As DataRow In dtSizes.Rows
			dictSizes(SwDataRow.GetIntegerValue(dr, "PropertyValue")) = SwDataRow.GetStringValue(dr, "PropertyDisplayText")
		Next

		dt.Columns.Add("SizeText", GetType(String))
		dt.Columns.Add("CvText", GetType(String))
		For Each dr As DataRow In dt.Rows
			Dim intSize As Integer = SwDataRow.GetIntegerValue(dr, "ValveBodySize")
			Dim dblCv As Double = SwDataRow.GetDoubleValue(dr, "ValveCvRating")
			dr("SizeText") = If(dictSizes.ContainsKey(intSize), dictSizes(intSize), "")
			dr("CvText") = SwString.IIf(dblCv > 0, dblCv.ToString(Globalization.CultureInfo.InvariantCulture), "")
		Next
		Return ""
	End Function

	''' <summary>
	''' Reads the valve parts (with blnAssembliesOnly only the assemblies) and lists them; returns ""
	''' or the error text. The Cancel button of a splash screen the caller shows stops the reading
	''' and closes the splash screen.
	''' </summary>
	Public Overloads Function Initialize(ByVal objGlobals As DsGlobals, ByVal blnAssembliesOnly As Boolean) As String
		Dim frmSplash As frmDsPartFindValveSplashScreen = Nothing
		Dim strError As String

		mblnAssembliesOnly = blnAssembliesOnly
		mblnCanceled = False
		For Each frm As Form In Application.OpenForms
			If TypeOf frm Is frmDsPartFindValveSplashScreen Then frmSplash = CType(frm, frmDsPartFindValveSplashScreen)
		Next
		If Not frmSplash Is Nothing Then AddHandler frmSplash.btnCancel.Click, AddressOf frmSplash_btnCancel_Click

		strError = Initialize(objGlobals)

		If Not frmSplash Is Nothing Then
			RemoveHandler frmSplash.btnCancel.Click, AddressOf frmSplash_btnCancel_Click
			If strError <> "" Then frmSplash.Close()
		End If
		Return strError
	End Function

	Protected Overrides Function LoadParts(ByVal cmd As SwDbCommand) As String
		Dim strError As String = ""
		Dim dt As DataTable

		mdtParts = Nothing
		For Each strKind As String In New String() {"Assembly", "Body", "Actuator"}
			If mblnAssembliesOnly AndAlso strKind <> "Assembly" Then Exit For
			Application.DoEvents()
			If mblnCanceled Then Return "Canceled."
			dt = cmd.ExecuteDataTable(ValveSql(strKind), "Valves", strError)
			If dt Is Nothing Then Return strError
			If mdtParts Is Nothing Then
				mdtParts = dt
			Else
				For Each dr As DataRow In dt.Rows
					mdtParts.Rows.Add(dr.ItemArray)
				Next
			End If
		Next
		Application.DoEvents()
		If mblnCanceled Then Return "Canceled."
		Return AddSizeAndCvText(cmd, mdtParts)
	End Function

	Protected Overrides Sub LoadCriteria()
		MyBase.LoadCriteria()
		FillCombo(cboKind, "ValveKind")
		FillCombo(cboSize, "SizeText")
	End Sub

	Protected Overrides Function RowMatches(ByVal dr As DataRow) As Boolean
		Dim dblCv As Double

		If Not MyBase.RowMatches(dr) Then Return False
		If Not ComboMatches(cboKind, dr, "ValveKind") OrElse Not ComboMatches(cboSize, dr, "SizeText") Then Return False
		If Double.TryParse(txtCv.Text, dblCv) AndAlso Math.Abs(SwDataRow.GetDoubleValue(dr, "ValveCvRating") - dblCv) > 0.001 Then Return False
		Return TextMatches(txtBody.Text, SwDataRow.GetStringValue(dr, "ValvePartBody")) _
			AndAlso TextMatches(txtActuator.Text, SwDataRow.GetStringValue(dr, "ValvePartActuator"))
	End Function

	Private Sub ShowValveImage()
		Dim dr As DataRow = GetSelectedRow()
		Dim strBitmap As String
		Dim strFile As String

		picValve.Visible = mvarShowImages
		picValve.Image = Nothing
		If Not mvarShowImages OrElse dr Is Nothing Then Exit Sub
		strBitmap = SwDataRow.GetStringValue(dr, "SoccBitmap").Trim
		strFile = mvarImagePath & strBitmap & ".bmp"
		If strBitmap = "" OrElse Not SwFile.FileExists(strFile) Then Exit Sub
		Using fs As New System.IO.FileStream(strFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
			picValve.Image = New Bitmap(Image.FromStream(fs))
		End Using
	End Sub

#End Region

#Region "Events"

	Private Sub frmSplash_btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		mblnCanceled = True
	End Sub

	Private Sub lvParts_ShowImage(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvParts.SelectedIndexChanged
		ShowValveImage()
	End Sub

#End Region

End Class
