' Modal dialog that collects a software tag's point type, tag, description, and English and metric
' units; the caller reads its controls after ShowDialog and then disposes it, and InitializeToEdit
' first preloads them from a list row.
#Region "Imports"

Imports Aldenor.Common.ResourceManagement
Imports Aldenor.Windows.Forms

#End Region

Public Class frmOptionsAddEditSoftwareTag

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

#Region "Properties"

	Private mvarMode As SoftwareTagDialogMode
	Public Enum SoftwareTagDialogMode
		[Adding] = 1
		[Editing] = 2
	End Enum

	Public Property Mode() As SoftwareTagDialogMode
		Get
			Return mvarMode
		End Get
		Set(ByVal Value As SoftwareTagDialogMode)
			mvarMode = Value
		End Set
	End Property

#End Region

#Region "Methods"

	''' <summary>
	''' Sub-items 1 to 4 must follow the options form's column order, or the values land in the
	''' wrong boxes.
	''' </summary>
	Public Sub InitializeToEdit(ByVal item As ListViewItem)
		SwComboBox.SetText(cbxPointType, item.Text)
		txtSoftwareTag.Text = item.SubItems(1).Text
		txtDescription.Text = item.SubItems(2).Text
		txtUnitsEnglish.Text = item.SubItems(3).Text
		txtUnitsMetric.Text = item.SubItems(4).Text
		Me.Mode = SoftwareTagDialogMode.Editing
		Me.Text = "Edit Software Tag"
	End Sub

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		' Hiding lets the caller's ShowDialog return while the controls stay readable.
		Me.Hide()
	End Sub

	Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		Me.Hide()
	End Sub

	Private Sub cbxPointType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPointType.SelectedIndexChanged
		' OK needs a chosen point type and a tag that is non-blank after trimming; a tag of only
		' spaces keeps it disabled.
		btnOK.Enabled = (cbxPointType.SelectedIndex >= 0) And (txtSoftwareTag.Text.Trim() <> "")
	End Sub

	Private Sub txtSoftwareTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoftwareTag.TextChanged
		btnOK.Enabled = (cbxPointType.SelectedIndex >= 0) And (txtSoftwareTag.Text.Trim() <> "")
	End Sub

#End Region

End Class
