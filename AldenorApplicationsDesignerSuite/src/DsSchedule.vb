Imports Aldenor.Office
Imports Excel = Microsoft.Office.Interop.Excel

''' <summary>
''' The schedule workbooks the program makes from its templates. A workbook is a schedule when its
''' DsScheduleClassName custom property names one of these classes.
''' </summary>
Public Class DsSchedule

	Public Const ValveScheduleClassName As String = "Ds.Schedule.ValveSchedule"
	Public Const DamperScheduleClassName As String = "Ds.Schedule.DamperSchedule"
	Public Const AirFlowScheduleClassName As String = "Ds.Schedule.AirFlowSchedule"

	''' <summary>
	''' Opens the schedule workbook in Excel for the user; returns "" or the error text.
	''' </summary>
	Public Shared Function OpenSchedule(ByVal objGlobals As DsGlobals, ByVal strFileName As String, ByVal strClassName As String) As String
		Dim strError As String = ""
		Dim wb As Excel.Workbook

		Select Case strClassName
			Case ValveScheduleClassName, DamperScheduleClassName, AirFlowScheduleClassName
			Case Else
				Return "'" & strClassName & "' is not a Designer Suite schedule."
		End Select

		wb = SwExcel.Application.OpenWorkbook(strFileName, False, strError)
		If wb Is Nothing Then Return strError
		wb.Application.Visible = True
		Return ""
	End Function

End Class
