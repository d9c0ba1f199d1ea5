' The form lets a user choose a manufacturer from the parts database and a range of its actuators,
' then drops one Actuator master per actuator onto new pages of the active Visio document. Load
' fills the combo box with each manufacturer's ID and actuator count and keeps them in a lookup
' table. Choosing a manufacturer sizes the start and end spinners from that count. The generate
' button runs CreateTestShapes, which reads that manufacturer's actuators in part-number order and
' lays them out in a grid. The cancel button sets Abort, which the loop checks after pumping
' messages.
Option Strict On
Option Explicit On

Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Types
Imports Aldenor.Windows.Forms
Imports Aldenor.Office
Imports Visio = Microsoft.Office.Interop.Visio

Public Class frmToolsActuatorDrawingTest

    ''' <summary>
    ''' One row per MfgID with its ActuatorCount. The lookup table below wraps it and is built only
    ''' when the query returns a table.
    ''' </summary>
    Private mdtManufacturers As DataTable
    Private mltManufacturers As SwLookupTable

    ''' <summary>
    ''' Set by the Cancel button and polled on each pass of the drawing loop.
    ''' </summary>
    Private mvarAbort As Boolean

    Public Property Abort() As Boolean
        Get
            Return mvarAbort
        End Get
        Set(ByVal value As Boolean)
            mvarAbort = value
        End Set
    End Property

    Private Sub frmToolsActuatorDrawingTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strReturn As String = String.Empty

        Dim conn As New SwDbConnection(gDsGlobals.Application.PartsDatabasePath)
        Dim strSql As String = "SELECT MfgID, Count(MfgPartNumber) AS ActuatorCount FROM Parts_Actuators GROUP BY MfgID"

        ' A Nothing result is treated as failure, and any message left in strReturn is shown at
        ' the end of the handler.
        mdtManufacturers = conn.ExecuteDataTable(strSql, "MfgID", strReturn)
        If mdtManufacturers Is Nothing Then
            ' do nothing
        Else

            ' Populate the combobox
            For Each drw As DataRow In mdtManufacturers.Rows
                Dim strMfgID As String = SwDataRow.GetStringValue(drw, "MfgID", "", "")
                Dim intActuatorCount As Integer = SwDataRow.GetIntegerValue(drw, "ActuatorCount", 0, 0)
                ' The item shows text such as "ABC (12)" but carries the bare MfgID as its value,
                ' which the other handlers read back.
                cbxManufacturer.Items.Add(New SwListBoxItem(strMfgID & " (" & intActuatorCount.ToString & ")", strMfgID))
            Next

            mltManufacturers = New SwLookupTable(mdtManufacturers)
        End If

        If strReturn <> String.Empty Then
            MessageBox.Show(strReturn)
        End If
    End Sub

    Private Sub cbxManufacturer_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxManufacturer.SelectedIndexChanged

        Dim strReturn As String = String.Empty
        Dim strMfgID As String = SwComboBox.GetSelectedSwListBoxItemValue(cbxManufacturer)
        If strMfgID <> String.Empty Then
            Dim drw As DataRow = mltManufacturers.FindRow("MfgID", strMfgID, strReturn)
            If drw IsNot Nothing Then
                Dim intActuatorCount As Integer = SwDataRow.GetIntegerValue(drw, "ActuatorCount", 0, 0)
                ' Both spinners run from 1 to the count. Start defaults to 1 and end to the count,
                ' so a count of 12 selects rows 1 through 12.
                nudStart.Minimum = 1
                nudStart.Maximum = intActuatorCount
                nudStart.Value = 1
                nudStart.Enabled = True
                nudEnd.Minimum = 1
                nudEnd.Maximum = intActuatorCount
                nudEnd.Value = intActuatorCount
                nudEnd.Enabled = True
            End If
        End If


        If strReturn <> String.Empty Then
            MessageBox.Show(strReturn)
        End If
    End Sub

    Private Sub btnGenerateTestShapes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGenerateTestShapes.Click

        CreateTestShapes()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Abort = True
    End Sub

    Public Sub CreateTestShapes()
        Dim strReturn As String = String.Empty

        Dim oDsFortDrawings As New DsForDrawings

        ' The code prefers the application held by DsForDrawings and falls back to a running Visio
        ' instance. GetObject errors are swallowed, leaving vsoApp Nothing for the check below.
        Dim vsoApp As Visio.Application = _
            DsForDrawings.CurrentVisioApplication()
        If vsoApp Is Nothing Then
            Try
                vsoApp = CType(GetObject(, "Visio.Application"), Visio.Application)
            Catch ex As Exception

            End Try
        End If
        If vsoApp Is Nothing Then
            strReturn = ("There is no current instance of Visio available")
        Else
            Dim vsoDoc As Visio.Document = vsoApp.ActiveDocument
            Dim vsoWindow As Visio.Window = vsoApp.ActiveWindow
            Dim vsoStencil As Visio.Document
            Try
                vsoStencil = vsoDoc.Application.Documents.Open(gDsGlobals.Application.ApplicationPath & "Stencils\Actuators.vss")
            Catch ex As Exception
                strReturn = ("Unable to open Actuators.vss: " & ex.Message)
                ' METHODEXIT is shared cleanup: it fills the progress bar, disables Cancel and
                ' reports strReturn.
                GoTo METHODEXIT
            End Try

            Dim vsoMaster As Visio.Master
            Try
                vsoMaster = vsoStencil.Masters("Actuator")
            Catch ex As Exception
                strReturn = ("Unable to find Actuator shape: " & ex.Message)
                GoTo METHODEXIT
            End Try

            ' This brings the drawing window back to the front after the stencil opens, so that
            ' ActivePage, used by Drop below, belongs to the drawing.
            vsoWindow.Activate()

            Dim strMfgID As String = SwComboBox.GetSelectedSwListBoxItemValue(cbxManufacturer)
            If strMfgID = String.Empty Then
                strReturn = "No manufacturer selected"
                GoTo METHODEXIT
            End If
            Dim conn As New SwDbConnection(gDsGlobals.Application.PartsDatabasePath)
            Dim strSql As String _
                = "SELECT * FROM Parts_Actuators" _
                & " WHERE MfgID = " & SwString.StrSql(strMfgID) _
                & " ORDER BY MfgPartNumber"
            Dim dt As DataTable = conn.ExecuteDataTable(strSql, "Actuators", strReturn)
            If dt Is Nothing Then
                GoTo METHODEXIT
            End If
            Dim intReturn As Integer
            ' Spinner values are 1-based positions in the sorted result, which is why the row
            ' index is intRow - 1.
            Dim intStart As Integer = Convert.ToInt32(nudStart.Value)
            Dim intEnd As Integer = Convert.ToInt32(nudEnd.Value)
            pbStatus.Value = 0
            ' For example, a range of 3 to 7 gives 5 steps. Math.Max keeps the maximum at 0 when
            ' start exceeds end, and then the loop does not run.
            pbStatus.Maximum = Math.Max(0, intEnd - intStart + 1)
            btnCancel.Enabled = True
            Abort = False
            Dim intCurPage As Integer = -1
            Dim intColumn As Integer = 0
            For intRow As Integer = intStart To intEnd
                pbStatus.Value += 1
                ' DoEvents lets a Cancel click run its handler and set Abort mid-loop.
                Application.DoEvents()
                If Abort Then
                    strReturn = "Aborted by User"
                    GoTo METHODEXIT
                End If
                intReturn = intRow - Convert.ToInt32(nudStart.Value)

                Dim drwActuator As DataRow = dt.Rows(intRow - 1)
                Dim intPage As Integer = intReturn \ 15
                Dim intLineOnPage As Integer = (intReturn Mod 15) \ 5
                Dim intSetOnLine As Integer = intReturn Mod 5

                ' Because intCurPage starts at -1, a page is also added for the first shape.
                If intPage <> intCurPage Then
                    vsoDoc.Pages.Add()
                End If
                intCurPage = intPage
                Dim dblX As Double
                dblX = 1.5 + (intSetOnLine * 1.9)
                Dim dblY As Double
                dblY = 8.5 - (1.5 + (intLineOnPage * 2.5))
                Dim vsoShape As Visio.Shape = vsoApp.ActivePage.Drop(vsoMaster, dblX, dblY)

                Dim strMfgPartNumber As String = SwDataRow.GetStringValue(drwActuator, "MfgPartNumber", "", "")
                SwVisioShape.SetCellStringValue(vsoShape, "Prop.P12", strMfgPartNumber)
                ' P11 gets a label that carries the row number, such as "4: XYZ", so each drawing
                ' can be matched to its row.
                SwVisioShape.SetCellStringValue(vsoShape, "Prop.P11", intRow.ToString & ": " & strMfgPartNumber)

                ' A fresh driver is loaded from each row and draws into the shape that was just
                ' dropped.
                Dim oDsShape As New DsShapeDriverActuatorV4
                oDsShape.LoadFromDataRow(drwActuator)
                oDsShape.DrawShape(vsoShape)
                GC.Collect()

            Next
        End If
METHODEXIT:

        ' The bar is shown full even after an abort or error. "Done" appears only when no message
        ' was set.
        pbStatus.Value = pbStatus.Maximum
        btnCancel.Enabled = False

        If strReturn <> String.Empty Then
            MessageBox.Show(strReturn)
        Else
            MessageBox.Show("Done")
        End If
    End Sub
End Class
