' Stand-in for Excel's main window: shown while the stand-in Application is Visible, one read-only
' grid per visible sheet of its open workbooks. Closing it quits that Application, as closing
' Excel does.
Namespace Microsoft.Office.Interop.Excel

    Friend Class ApplicationWindow
        Inherits Form

        Private mobjApplication As Application
        Private mtabSheets As New TabControl
        Friend Quitting As Boolean

        Public Sub New(ByVal objApplication As Application)
            mobjApplication = objApplication
            Text = "Excel"
            Width = 900
            Height = 600
            mtabSheets.Dock = DockStyle.Fill
            Controls.Add(mtabSheets)
        End Sub

        Friend Sub ShowWorkbooks()
            mtabSheets.TabPages.Clear()
            Dim lstNames As New List(Of String)
            For Each wb As Workbook In mobjApplication.Workbooks
                lstNames.Add(wb.Name)
                For Each ws As Worksheet In wb.Worksheets
                    If ws.Visible = XlSheetVisibility.xlSheetVisible Then mtabSheets.TabPages.Add(SheetPage(wb, ws))
                Next
            Next
            Text = String.Join(", ", lstNames) & " - Excel"
            If Not Visible Then Show()
            BringToFront()
        End Sub

        Private Shared Function SheetPage(ByVal wb As Workbook, ByVal ws As Worksheet) As TabPage
            Dim tp As New TabPage(If(wb.Worksheets.Count > 1 OrElse wb.Application.Workbooks.Count > 1, wb.Name & " - ", "") & ws.Name)
            Dim dgv As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .RowHeadersWidth = 60}
            Dim rngUsed As Range = ws.UsedRange
            ' Every row and column up to the used range's last cell is shown, not Excel's full
            ' grid. Cells show CellText instead of Excel's formatted display.
            Dim intCols As Integer = rngUsed.LastColumn, intRows As Integer = rngUsed.LastRow
            For intC As Integer = 1 To intCols
                Dim strName As String = ""
                Dim intN As Integer = intC
                Do While intN > 0
                    strName = ChrW(AscW("A"c) + (intN - 1) Mod 26) & strName
                    intN = (intN - 1) \ 26
                Loop
                dgv.Columns.Add(strName, strName)
                dgv.Columns(intC - 1).Width = CInt(ws.GetColumnWidth(intC) * 7 + 5)
            Next
            If intCols > 0 Then dgv.Rows.Add(intRows)
            For intR As Integer = 1 To intRows
                dgv.Rows(intR - 1).HeaderCell.Value = intR.ToString
                For intC As Integer = 1 To intCols
                    Dim objCell As CellData = ws.GetCell(intR, intC)
                    If objCell Is Nothing Then Continue For
                    dgv.Rows(intR - 1).Cells(intC - 1).Value = Worksheet.CellText(objCell.Value)
                    If objCell.Bold Then dgv.Rows(intR - 1).Cells(intC - 1).Style.Font = New System.Drawing.Font(dgv.Font, FontStyle.Bold)
                Next
            Next
            tp.Controls.Add(dgv)
            Return tp
        End Function

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If Not Quitting Then
                Quitting = True
                mobjApplication.Quit()
            End If
        End Sub

    End Class

End Namespace
