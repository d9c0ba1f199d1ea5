Imports Aldenor.Data
Imports Aldenor.Office
Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Bill of materials. On a drawing shape: how the shape shows on the BOM (tag, description, shown
''' or not), kept in its Prop.BomTag, Prop.Description and Prop.ShowOnBom cells. For the Reporting
''' Engine: the order of the BOM lines, one per part with its quantity, made from the project
''' database's tblBOMFields by GenerateBomReportLines.
''' </summary>
Public Class frmBillOfMaterials

  Private mdsShape As DsShape
  Private mobjGlobals As DsGlobals

  Public Function Initialize(ByVal visShape As Visio.Shape, ByVal objGlobals As DsGlobals) As String
    mobjGlobals = objGlobals
    mdsShape = New DsShape(visShape)
    grpReport.Visible = False
    txtBomTag.Text = mdsShape.GetCellStringValue(DsCellNames.Part.BomTag)
    txtDescription.Text = mdsShape.GetCellStringValue(DsCellNames.Part.Description)
    chkShowOnBom.Checked = mdsShape.IsShownOnBom()
    Return String.Empty
  End Function

  Public Function Initialize(ByVal objGlobals As DsGlobals) As String
    mobjGlobals = objGlobals
    grpShape.Visible = False
    cbxSortBy.Items.AddRange(New Object() {"Part Number", "Manufacturer"})
    cbxSortBy.SelectedIndex = 0
    If Not objGlobals.Project.IsProjectOpen Then Return "There is no project open."
    Return String.Empty
  End Function

  ''' <summary>
  ''' Adds one detail section to the report per part on the BOM, with its quantity.
  ''' </summary>
  Public Sub GenerateBomReportLines(ByVal dseRpt As DseReports.DseReport)
    Dim strError As String = String.Empty
    Dim cmd As SwDbCommand = mobjGlobals.GetProjectDbCommand(strError)
    If cmd Is Nothing Then Exit Sub
    Dim strSql As String = "SELECT PartNumber, Count(*) AS Quantity, Description, Mfg, Vendor FROM tblBOMFields" _
      & " GROUP BY PartNumber, Description, Mfg, Vendor ORDER BY " _
      & IIf(cbxSortBy.Text = "Manufacturer", "Mfg, PartNumber", "PartNumber").ToString
    Dim dt As DataTable = cmd.ExecuteDataTable(strSql, "BOM", strError)
    cmd.CloseConnection()
    If dt Is Nothing Then
      MessageBox.Show(strError, "Bill of Materials", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
      Exit Sub
    End If
    For Each dr As DataRow In dt.Rows
      dseRpt.GenerateSection("D", dr, Nothing)
    Next
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    If mdsShape IsNot Nothing Then
      mdsShape.SetCellStringValue(DsCellNames.Part.BomTag, txtBomTag.Text.Trim)
      mdsShape.SetCellStringValue(DsCellNames.Part.Description, txtDescription.Text)
      mdsShape.SetCellStringValue(DsCellNames.Part.ShowOnBom, IIf(chkShowOnBom.Checked, "TRUE", "FALSE").ToString)
    End If
    Me.DialogResult = DialogResult.OK
  End Sub

End Class
