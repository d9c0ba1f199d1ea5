' Stamps a revision note and date into the title block of every Visio page returned by a project
' database query, optionally clearing all five note slots first and deleting revision bubble
' shapes. Clicking OK opens a status dialog whose action callback is UpdatePages. UpdatePages
' loads the page rows, drives the progress controls and calls UpdatePage for each page, stopping
' at the first error. The Visio wrapper it creates is handed UpdatePagesOnDocumentCloseCallback,
' which saves a document and rescans it into the project database. Errors travel back as strings,
' where an empty string means success.
Option Strict Off
Option Explicit On

Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Types
Imports Visio = Microsoft.Office.Interop.Visio

Friend Class frmRevisionNotes

#Region "Variables"
    ''' <summary>
    ''' Built in the Load handler; UpdatePage reads its SnapshotTreeRoot to turn each page's file
    ''' name into an absolute path.
    ''' </summary>
    Private mvarProjectDb As ProjectDb
#End Region

#Region "Properties"
    Private Property ProjectDb() As ProjectDb
        Get
            ProjectDb = mvarProjectDb
        End Get
        Set(ByVal Value As ProjectDb)
            mvarProjectDb = Value
        End Set
    End Property
#End Region

    Private Sub frmRecordDrawings_Load( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        dtpRevisionDate.Value = Now.Date

        txtRevisionText.Text = "Record Drawing"

        ' UpdatePage depends on this instance, so the form must be loaded before any page update
        ' runs.
        ProjectDb = New ProjectDb(gDsGlobals)

    End Sub


    Private Sub btnCancel_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) Handles btnCancel.Click

        ' Only hides the form, so the instance stays alive.
        Me.Hide()

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Dim frm As New frmRtfFileWindow()
        frm.Text = "Revision Notes - Designer Suite 2005"
        frm.LoadFromResource("HelpRevisionNotes.rtf")
        frm.Show()
    End Sub

    Private Sub btnUpdate_Click( _
    ByVal eventSender As System.Object, _
    ByVal eventArgs As System.EventArgs) Handles btnOK.Click


        Dim frmStatus As New frmVisioFileStatus()
        frmStatus.Owner = Me
        frmStatus.Text = "Updating Title Blocks..."
        frmStatus.ActionCallback = AddressOf UpdatePages
        ' ShowDialog blocks until the status form closes, and only then is ErrorMessage read.
        frmStatus.ShowDialog()

        Dim strError As String = frmStatus.ErrorMessage
        frmStatus.Close()

        If strError <> "" Then
            MessageBox.Show(strError, "Revision Notes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("The Drawing Files have been Updated", "Revision Notes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

        ' The form closes whether the update succeeded or failed.
        Me.Close()

    End Sub


    Private Function UpdatePages(ByVal frmStatus As frmVisioFileStatus) As String

        Dim strError As String

        ' Created before the page table is loaded, so the Quit call further down runs on both the
        ' load-failure and loop paths.
        Dim swVisApp As New SwVisioApplication(True, AddressOf Me.UpdatePagesOnDocumentCloseCallback)

        Dim tblPages As New ProjectDbVsdPageTable(gDsGlobals.Project.ProjectDbFullPath)
        Dim strSQL As String = Aldenor.Applications.DesignerSuite.ProjectDb.qryRevisionNotes_Pages()
        strError = tblPages.LoadFromDatabase(strSQL, ProjectDbVsdPageTableGeneratedBase.LoadFromDatabaseFlags.None)
        If strError <> "" Then
            ' The loader's message is prefixed so the user can tell a database failure from a
            ' per-page failure.
            strError = "Unable to load Page Table from Project Database: " & strError
        Else

            Dim pdbPages As ProjectDbVsdPageCollection
            pdbPages = tblPages.GetCollection(False)

            frmStatus.pbStatus.Value = 0
            ' The value is incremented before each page is handled, so with 3 pages it steps 1, 2,
            ' 3 and ends equal to Maximum.
            frmStatus.pbStatus.Maximum = pdbPages.Count
            Application.DoEvents()

            ' This loop executes for each VSD File and its contained Page.
            Dim pdbPage As ProjectDbVsdPage
            For Each pdbPage In pdbPages

                frmStatus.pbStatus.Value += 1

                'Update Folder and File Name on form
                Dim strPath As String = SwFile.FileSpecPath(pdbPage.FileName, False)
                strPath = DsProject.RemoveFolderCodesFromPath(strPath)
                frmStatus.txtFolderName.Text = SwFile.FileSpecFitControlWidth(strPath, frmStatus.txtFolderName, "", -1)
                frmStatus.txtFileName.Text = SwFile.FileSpecFileName(pdbPage.FileName)

                'Show the current page on the form
                frmStatus.txtPageNumber.Text = pdbPage.PageNumber
                Application.DoEvents()

                strError = UpdatePage(swVisApp, pdbPage)
                ' The first failing page ends the loop; pages already processed keep their changes
                ' and later pages are not touched.
                If strError <> "" Then
                    Exit For
                End If

                Application.DoEvents()

            Next
        End If

        swVisApp.Quit()

        ' Holds the last page's result or the load error. An empty string means every page
        ' succeeded.
        UpdatePages = strError

    End Function

    ' Open the specified Pages on disk and update all of the Revision Notes that needs updating.
    ' Will add or remove the Revision Notes.
    ' Will remove the Revision Bubbles.
    Private Function UpdatePage( _
    ByVal swVisApp As SwVisioApplication, _
    ByVal pdbPage As ProjectDbVsdPage) _
    As String

        ' Will either add or remove the Revision Notes.

        Dim pVisPage As Visio.Page = swVisApp.OpenDrawingPage( _
            pdbPage.FileAbsolutePath(ProjectDb.SnapshotTreeRoot), _
            pdbPage.VisioPageID, 0)
        ' Exiting here returns Nothing, which the caller's <> "" test treats like an empty string,
        ' so an unopenable page is skipped silently.
        If pVisPage Is Nothing Then Exit Function

        Dim pdsTB As DsShape = DsVisioPage.FindTitleBlock(pVisPage, pdbPage.TBShapeID)
        If pdsTB Is Nothing Then
            UpdatePage = "Can't find Title Block on Page '" & pdbPage.PageName & "'"
            Exit Function
        End If

        ' If Clear is checked, clear all of the Revision Notes.
        If opbClearAllRevisions.Checked Then
            Dim intRevNoteNum As Integer
            ' Title blocks hold five note/date slots, numbered 1 through 5.
            For intRevNoteNum = 1 To 5
                pdsTB.SetCellStringValue(DsCellNames.TitleBlock.RevisionNote(intRevNoteNum), "")
                pdsTB.SetCellStringValue(DsCellNames.TitleBlock.RevisionDate(intRevNoteNum), "")
            Next
        End If

        ' Find the first empty Revision Note slot.
        Dim intRevisionNoteSlot As Integer = 0
        Dim i As Integer
        ' Picks the lowest slot whose note is blank after trimming. With notes in slots 1 and 2
        ' and slot 3 blank, the slot is 3. After a clear-all, the slot is always 1.
        For i = 1 To 5
            If pdsTB.GetCellStringValue(DsCellNames.TitleBlock.RevisionNote(i)).Trim = "" Then
                intRevisionNoteSlot = i
                Exit For
            End If
        Next

        ' All five slots are filled. Yes overwrites slot 5. No leaves the slot at 0, so no note is
        ' written but bubble removal still runs. Cancel returns an error that stops UpdatePages.
        If intRevisionNoteSlot = 0 Then
            Select Case MessageBox.Show( _
            "There were no available revision slots on page " & _
            pdbPage.FormatPageAndFileName & _
            ".  Would you like to overwrite the last revision?", _
            "Revision Notes", _
            MessageBoxButtons.YesNoCancel, _
            MessageBoxIcon.Question)
                Case DialogResult.Yes
                    intRevisionNoteSlot = 5
                Case DialogResult.No
                Case DialogResult.Cancel
                    UpdatePage = "Operation Canceled by User"
                    Exit Function
            End Select
        End If

        ' Add or clear this Revision Note.
        If intRevisionNoteSlot > 0 Then
            pdsTB.SetCellStringValue(DsCellNames.TitleBlock.RevisionNote(intRevisionNoteSlot), txtRevisionText.Text)
            ' The date goes into the same slot as the note, so the two stay paired.
            pdsTB.SetCellStringValue(DsCellNames.TitleBlock.RevisionDate(intRevisionNoteSlot), SwDate.Format(dtpRevisionDate.Value, "mm/dd/yy"))
        End If

        ' Now remove Revision Bubbles if needed.
        If chkRemoveRevisionBubbles.Checked Then
            ' First build collection of revision bubble shapes.  Must
            ' delete them in two steps since you can't delete them
            ' while enumerating through the page's shapes.

            Dim colRevisionBubbles As New Collection

            For Each visShape As Visio.Shape In pVisPage.Shapes
                ' A DsShape wrapper is made for each shape only to ask whether it is a revision
                ' bubble.
                If (New DsShape(visShape)).IsRevisionBubble Then
                    ' Yes, this is a revision bub shape.
                    colRevisionBubbles.Add(visShape)
                End If
            Next

            For Each visShape As Visio.Shape In colRevisionBubbles
                SwVisioShape.Delete(visShape)
            Next

        End If

    End Function

    ''' <summary>
    ''' Returns an empty string on success. A failed save returns its message at once, and the
    ''' document is not rescanned.
    ''' </summary>
    Private Function UpdatePagesOnDocumentCloseCallback(ByVal visDoc As Visio.Document) As String

        Try
            visDoc.Save()
        Catch e As Exception
            Return "Unable to save " & visDoc.Name & ": " & e.Message
        End Try

        ' A fresh ProjectDb is built for each document rather than reusing the form's field.
        Dim pdb As New ProjectDb(gDsGlobals)

        UpdatePagesOnDocumentCloseCallback = pdb.ScanVsdFile(visDoc, False)
        ' The scan's message is already the return value, so exiting simply passes it on.
        If UpdatePagesOnDocumentCloseCallback <> "" Then
            ' Error.
            Exit Function
        End If

        ' OK
    End Function

End Class
