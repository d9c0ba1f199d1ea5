' Builds a Visio valve legend drawing and returns an error message, which is empty on success. It
' asks the user for a save path and whether to list system names. It copies the ValveDetails
' template to that path, opens it with the ValveDetails stencil and fills in the job fields on the
' title shape. It then queries the project database for valve parts and drops stencil shapes down
' columns on the first page. The Cleanup label closes the database and quits Visio only when an
' error message was set.
#Region " Imports Statements "

Imports System

Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Visio = Microsoft.Office.Interop.Visio

#End Region

Module modValveLegend

    Public Function GenerateValveLegend() As String

        Dim saveCad As Boolean
        Dim showAllDb As Boolean
        Dim pDb As ProjectDb
        Dim db As SwDbCommand
        Dim dt As DataTable

        Dim visPrintApp As SwVisioApplication
        Dim visDoc As Visio.Document, visStencil As Visio.Document
        Dim visPage As Visio.Page
        Dim shape As Visio.Shape, sysNameMaster As Visio.Master

        Dim visElement As String
        Dim errString As String
        Dim sysName As String
        Dim f As String, dwgName As String, strSql As String
        Dim projectRootPath As String = gDsGlobals.Project.ProjectRootPath
        Dim dwgTemplate As String = "Valve Legend.vsd"

        Dim fileSaveDlg As New frmProjectTreeFileOpenSave
        Dim saveFilePath As String = dwgTemplate

        fileSaveDlg.Initialize(gDsGlobals.Application.ProjectExplorerForm.ProjectTreeView, _
            frmProjectTreeFileOpenSave.OpenSaveMode.SaveAs, _
            "Create Valve Legend As", _
            dwgTemplate, "Visio Files (*.vsd)", "vsd", String.Empty, Nothing)
        ' Cancelling the save dialog ends here, before any file is copied.
        If fileSaveDlg.ShowDialog = DialogResult.Cancel Then
            Return errString
        Else
            saveFilePath = fileSaveDlg.FileName

            ' Yes makes every row add a system-name label under its detail, and Cancel leaves
            ' without creating anything.
            Select Case MessageBox.Show("Do you wish to include the system names under each piping detail?", _
                "Designer Suite 2005", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes
                    showAllDb = True

                Case DialogResult.No
                    showAllDb = False

                Case Else
                    Exit Function
            End Select

        End If

        ' The drawing that is opened and saved later is this copy of the template, so a nonempty
        ' copy message stops the run before Visio starts.
        errString = SwFile.FileCopy(gDsGlobals.Application.GetTemplateFileName("ValveDetails", False), saveFilePath, True)
        If errString <> "" Then Return errString

        visPrintApp = New SwVisioApplication(True, Nothing)
        visDoc = visPrintApp.OpenDrawing(saveFilePath, 0)
        If visDoc Is Nothing Then
            errString = visPrintApp.ErrorMessage
        Else
            visStencil = visPrintApp.OpenStencil("ValveDetails.vss")

            If visStencil Is Nothing Then
                errString = visPrintApp.ErrorMessage
            Else
                visPage = visDoc.Pages.Item(1)

                ' Title fields are filled on a best-effort basis, so a missing Sheet.1 shape or
                ' cell does not stop the legend.
                Try
                    shape = visPage.Shapes.Item("Sheet.1")
                    SwVisioShape.SetCellStringValue(shape, "User.JobName", gDsGlobals.Project.ProjectName)
                    SwVisioShape.SetCellStringValue(shape, "User.JobNumber", gDsGlobals.Project.ProjectNumber)
                    SwVisioShape.SetCellStringValue(shape, "User.Address1", gDsGlobals.Project.ProjectAddress1)
                Catch ex As Exception
                    ' we don't care
                End Try

                pDb = New ProjectDb(gDsGlobals)
                ' DbOpen and ExecuteDataTable report failure through errString, which Cleanup then
                ' returns.
                db = pDb.DbOpen(saveCad, errString)
                If db Is Nothing Then GoTo Cleanup

                strSql = ProjectDb.qryValveLegend_Parts()
                dt = db.ExecuteDataTable(strSql, "Valves", errString)
                If dt Is Nothing Then GoTo Cleanup

                ' The layout cursor starts at the top (y=10, x=0.6). Each drop lowers y by the
                ' dropped shape's height, and each new column moves x 2 to the right.
                Dim pdY As Double = 10
                Dim pdX As Double = 0.6

                sysNameMaster = Nothing

                ' sysNameMaster stays Nothing when the stencil has no "System Text" master.
                Try
                    sysNameMaster = visStencil.Masters.Item("System Text")
                Catch ex As Exception
                    ' we don't care
                End Try

                Dim row As DataRow
                ' Each row is compared with the previous row's detail in f, so a detail is drawn
                ' once for each run of consecutive rows with the same value, and the query's row
                ' order decides the grouping.
                For Each row In dt.Rows
                    visElement = SwDataRow.GetStringValue(row, "ValvePipingDetail", "", "")

                    If visElement <> f Then
                        f = visElement

                        Try
                            ' Before a new detail is drawn, a new column starts once y is at 5 or
                            ' less. For example, at y=4.8, x goes from 0.6 to 2.6 and y resets to
                            ' 10.
                            If pdY <= 5 Then
                                pdX += 2   ' move over to the next column
                                pdY = 10
                            End If

                            ' Drops the master named after the detail and then its caption below
                            ' it. Any failure, such as a missing master, skips this detail's
                            ' drawing, but the row's system name is still placed.
                            shape = visPage.Drop(visStencil.Masters.Item(visElement), pdX, pdY)
                            pdY -= shape.Cells("Height").Result(0)

                            shape = visPage.Drop(sysNameMaster, pdX, pdY)
                            SwVisioShape.SetCellStringValue(shape, "User.Text", visElement)
                            pdY -= shape.Cells("Height").Result(0)

                        Catch ex As Exception
                            ' just skip
                        End Try

                    End If

                    If showAllDb Then
                        sysName = SwDataRow.GetStringValue(row, "System", "", "")
                        shape = visPage.Drop(sysNameMaster, pdX, pdY)
                        SwVisioShape.SetCellStringValue(shape, "User.Text", sysName)
                        pdY -= shape.Cells("Height").Result(0)
                    End If

                    ' After each row the column wraps at a lower limit of 3.5, so labels can sit
                    ' lower on the page than a new detail graphic could start.
                    If pdY <= 3.5 Then
                        pdX += 2   ' move over to the next column
                        pdY = 10
                    End If

                Next

                ' The stencil is closed, then the drawing is shown maximized and saved back to the
                ' chosen path.
                visStencil.Close()
                visPrintApp.Application.ActiveWindow.WindowState = Visio.VisWindowStates.visWSMaximized
                visPrintApp.Maximize()

                visDoc.Application.Visible = True
                visDoc.SaveAs(saveFilePath)

            End If
        End If

' Reached both by normal flow and by the GoTo jumps on database errors, and the database is closed
' whenever it was created.
Cleanup:

        If Not pDb Is Nothing Then pDb.DbClose(saveCad)

        ' Visio is quit only when an error occurred, so after a successful run the legend stays
        ' open for the user.
        If errString <> "" Then
            If Not visPrintApp Is Nothing Then visPrintApp.Quit()
        End If
        Return errString

    End Function

End Module
