#Region "Imports"

Imports Aldenor.Data

#End Region

''' <summary>
''' Finds sensors and transmitters (Parts_Sensors with their Parts row) by the finder's criteria and
''' by the I/O type and number of I/O points they have.
''' </summary>
Public Class frmDsPartFindSensor

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		mastrExtraColumns = New String() {"IoTypes", "NumberOfIoPoints"}
	End Sub

#Region "Methods"

	Protected Overrides Function LoadParts(ByVal cmd As SwDbCommand) As String
		Dim strError As String = ""
		Dim strSql As String

		strSql = "SELECT Parts.*, Parts_Sensors.NumberOfIoPoints AS NumberOfIoPoints, Parts_Sensors.IoType1 AS IoType1, " & _
			"Parts_Sensors.IoType2 AS IoType2, Parts_Sensors.IoType3 AS IoType3 " & _
			"FROM Parts_Sensors INNER JOIN Parts ON Parts_Sensors.MfgPartNumber = Parts.MfgPartNumber " & _
			"ORDER BY Parts.MfgPartNumber"
		mdtParts = cmd.ExecuteDataTable(strSql, "Sensors", strError)
		If mdtParts Is Nothing Then Return strError

		' The list shows a sensor's I/O types together, e.g. "AI/AI".
		mdtParts.Columns.Add("IoTypes", GetType(String))
		For Each dr As DataRow In mdtParts.Rows
			Dim lstTypes As New List(Of String)
			For intIo As Integer = 1 To 3
				Dim strType As String = SwDataRow.GetStringValue(dr, "IoType" & intIo.ToString).Trim
				If strType <> "" Then lstTypes.Add(strType)
			Next
			dr("IoTypes") = String.Join("/", lstTypes.ToArray)
		Next
		Return ""
	End Function

	Protected Overrides Sub LoadCriteria()
		MyBase.LoadCriteria()
		FillCombo(cboIoType, "IoType1", "IoType2", "IoType3")
		FillCombo(cboIoPoints, "NumberOfIoPoints")
	End Sub

	Protected Overrides Function RowMatches(ByVal dr As DataRow) As Boolean
		Return MyBase.RowMatches(dr) AndAlso ComboMatches(cboIoType, dr, "IoType1", "IoType2", "IoType3") _
			AndAlso ComboMatches(cboIoPoints, dr, "NumberOfIoPoints")
	End Function

#End Region

End Class
