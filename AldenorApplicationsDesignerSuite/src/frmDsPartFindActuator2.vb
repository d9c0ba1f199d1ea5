#Region "Imports"

Imports Aldenor.Data

#End Region

''' <summary>
''' Finds actuators (Parts_Actuators with their Parts row) by the finder's criteria and by their
''' type and control signal, shown with the display text the parts database gives their codes.
''' </summary>
Public Class frmDsPartFindActuator2

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		mastrExtraColumns = New String() {"ActuatorTypeText", "ActuatorSignalText", "ActuatorSignalRange"}
	End Sub

#Region "Methods"

	Protected Overrides Function LoadParts(ByVal cmd As SwDbCommand) As String
		Dim strError As String = ""
		Dim strSql As String

		strSql = "SELECT Parts.*, Parts_Actuators.ActuatorSignalRange AS ActuatorSignalRange, " & _
			"qType.PropertyDisplayText AS ActuatorTypeText, qSignal.PropertyDisplayText AS ActuatorSignalText " & _
			"FROM ((Parts_Actuators INNER JOIN Parts ON (Parts_Actuators.MfgID = Parts.MfgID AND Parts_Actuators.MfgPartNumber = Parts.MfgPartNumber)) " & _
			"LEFT JOIN qryPropertyValuesByName AS qType ON (qType.PropertyName = 'ActuatorType' AND qType.PropertyValue = Parts_Actuators.ActuatorType)) " & _
			"LEFT JOIN qryPropertyValuesByName AS qSignal ON (qSignal.PropertyName = 'ActuatorSignal' AND qSignal.PropertyValue = Parts_Actuators.ActuatorSignal) " & _
			"ORDER BY Parts.MfgPartNumber"
		mdtParts = cmd.ExecuteDataTable(strSql, "Actuators", strError)
		Return strError
	End Function

	Protected Overrides Sub LoadCriteria()
		MyBase.LoadCriteria()
		FillCombo(cboType, "ActuatorTypeText")
		FillCombo(cboSignal, "ActuatorSignalText")
	End Sub

	Protected Overrides Function RowMatches(ByVal dr As DataRow) As Boolean
		Return MyBase.RowMatches(dr) AndAlso ComboMatches(cboType, dr, "ActuatorTypeText") AndAlso ComboMatches(cboSignal, dr, "ActuatorSignalText")
	End Function

#End Region

End Class
