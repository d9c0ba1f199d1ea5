Imports Aldenor.Data
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Part properties of a drawing shape: its part number, and the description, manufacturer, vendor
''' and list price looked up in the parts database, saved into the shape's Prop.* cells.
''' </summary>
Public Class frmDsPartProperties

  Public Const ListPriceCellName As String = "Prop.ListPrice"

  Private mdsShape As DsShape
  Private mobjGlobals As DsGlobals
  Private mvarCloseFormImmediately As Boolean

  Public Property CloseFormImmediately() As Boolean
    Get
      Return mvarCloseFormImmediately
    End Get
    Set(ByVal Value As Boolean)
      mvarCloseFormImmediately = Value
    End Set
  End Property

  ''' <summary>
  ''' Sets mdsShape here so that a later Initialize call for the same Visio shape keeps this DsShape
  ''' instead of wrapping the shape again.
  ''' </summary>
  Public Shared Function CreatePartPropertiesForm(ByVal dsShape As DsShape) As frmDsPartProperties
    Dim frm As New frmDsPartProperties
    frm.mdsShape = dsShape
    Return frm
  End Function

  ''' <summary>
  ''' Shows the shape's current values. With blnReadOnly the values can't be saved.
  ''' </summary>
  Public Sub Initialize(ByVal visShape As Visio.Shape, ByVal objGlobals As DsGlobals, ByVal blnReadOnly As Boolean)
    mobjGlobals = objGlobals
    ' The kept DsShape is replaced only when it is missing or wraps a different Visio shape
    ' object, compared by reference; SavePartPropertiesToShape later writes to whichever DsShape
    ' this leaves.
    If mdsShape Is Nothing OrElse mdsShape.Shape IsNot visShape Then mdsShape = New DsShape(visShape)
    txtPartNumber.Text = mdsShape.GetCellStringValue(DsCellNames.Part.PartNumber)
    txtDescription.Text = mdsShape.GetCellStringValue(DsCellNames.Part.Description)
    txtMfg.Text = mdsShape.GetCellStringValue(DsCellNames.Part.Mfg)
    txtVendor.Text = mdsShape.GetCellStringValue(DsCellNames.Part.Vendor)
    txtListPrice.Text = mdsShape.GetCellStringValue(ListPriceCellName)
    ' Read-only mode disables only OK, so Lookup can still change the fields, but the dialog
    ' cannot save them.
    btnOK.Enabled = Not blnReadOnly
  End Sub

  Public Sub SetPartNumber(ByVal strPartNumber As String)
    txtPartNumber.Text = strPartNumber
  End Sub

  ''' <summary>
  ''' Fills the fields from the parts database row of the part (of that manufacturer and vendor
  ''' when they are given). Returns the error text, "" when found.
  ''' </summary>
  Public Function PopulateFieldsFromDatabasePart(ByVal strPartNumber As String, ByVal strMfgID As String, ByVal strVendorID As String) As String
    Dim strError As String = String.Empty
    ' Initialize must run first, since it sets mobjGlobals.
    Dim cmd As SwDbCommand = mobjGlobals.GetPartsDbCommand(strError)
    If cmd Is Nothing Then Return strError
    ' Reads all of qryParts and filters it in memory; the connection is closed before the loop, so
    ' the returned rows are used offline.
    Dim dtParts As DataTable = cmd.ExecuteDataTable("SELECT * FROM qryParts", "Parts", strError)
    cmd.CloseConnection()
    If dtParts Is Nothing Then Return strError
    For Each drPart As DataRow In dtParts.Rows
      ' Comparisons ignore case, so "ab-100" finds "AB-100"; an empty manufacturer or vendor
      ' accepts any, and the first matching row wins.
      If String.Compare(SwDataRow.GetStringValue(drPart, "MfgPartNumber", "", ""), strPartNumber, True) <> 0 Then Continue For
      If strMfgID <> "" AndAlso String.Compare(SwDataRow.GetStringValue(drPart, "MfgID", "", ""), strMfgID, True) <> 0 Then Continue For
      If strVendorID <> "" AndAlso String.Compare(SwDataRow.GetStringValue(drPart, "VendorID", "", ""), strVendorID, True) <> 0 Then Continue For
      txtPartNumber.Text = SwDataRow.GetStringValue(drPart, "MfgPartNumber", "", "")
      txtDescription.Text = SwDataRow.GetStringValue(drPart, "Description", "", "")
      txtMfg.Text = SwDataRow.GetStringValue(drPart, "MfgID", "", "")
      txtVendor.Text = SwDataRow.GetStringValue(drPart, "VendorID", "", "")
      ' Written with two decimals in invariant format, e.g. 1234.5 becomes "1234.50", so the saved
      ' cell text does not depend on the user's locale.
      txtListPrice.Text = SwDataRow.GetDoubleValue(drPart, "MfgListPrice", 0, 0).ToString("0.00", Globalization.CultureInfo.InvariantCulture)
      Return String.Empty
    Next
    ' When no row matches, the fields keep the values they had.
    Return "Part '" & strPartNumber & "' was not found in the parts database."
  End Function

  Public Sub SavePartPropertiesToShape()
    ' Only the part number is trimmed; the other fields are saved exactly as typed.
    mdsShape.SetCellStringValue(DsCellNames.Part.PartNumber, txtPartNumber.Text.Trim)
    mdsShape.SetCellStringValue(DsCellNames.Part.Description, txtDescription.Text)
    mdsShape.SetCellStringValue(DsCellNames.Part.Mfg, txtMfg.Text)
    mdsShape.SetCellStringValue(DsCellNames.Part.Vendor, txtVendor.Text)
    mdsShape.SetCellStringValue(ListPriceCellName, txtListPrice.Text)
  End Sub

  Private Sub btnLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLookup.Click
    ' Lookup passes no manufacturer or vendor, so it fills in the first row with that part number,
    ' whatever its manufacturer.
    Dim strError As String = PopulateFieldsFromDatabasePart(txtPartNumber.Text.Trim, "", "")
    If strError <> "" Then MessageBox.Show(strError, "Part Properties", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    SavePartPropertiesToShape()
    ' The shape cells are already written before the dialog closes with OK.
    Me.DialogResult = DialogResult.OK
  End Sub

End Class
