' Stand-in for Visio's main window: shown while the stand-in Application is Visible and has a
' drawing open, one tab per page of its open drawings, each drawn by the viewer stand-in
' (AxVisioViewer.AxViewer: file, page and shape names). Closing it quits that Application, as
' closing Visio does.
Namespace Microsoft.Office.Interop.Visio

    Friend Class ApplicationWindow
        Inherits Form

        Private mappApplication As Application
        Private mtabPages As New TabControl
        Friend Quitting As Boolean

        Public Sub New(ByVal app As Application)
            mappApplication = app
            Text = "Visio"
            Width = 900
            Height = 600
            mtabPages.Dock = DockStyle.Fill
            Controls.Add(mtabPages)
        End Sub

        ' Stencils (no pages) get no tab; with no drawing open, or not Visible, the window hides.
        Friend Sub ShowDrawings()
            mtabPages.TabPages.Clear()
            Dim lstNames As New List(Of String)
            For Each doc As Document In mappApplication.Documents
                If doc.Pages.Count = 0 Then Continue For
                lstNames.Add(doc.Name)
                For intPage As Integer = 1 To doc.Pages.Count
                    Dim tp As New TabPage(doc.Name & " - " & doc.Pages.Item(intPage).Name)
                    Dim axv As New AxVisioViewer.AxViewer With {.Dock = DockStyle.Fill}
                    axv.ShowPage(doc, intPage)
                    tp.Controls.Add(axv)
                    mtabPages.TabPages.Add(tp)
                Next
            Next
            Text = String.Join(", ", lstNames) & " - Visio"
            If lstNames.Count = 0 OrElse Not mappApplication.Visible Then
                Hide()
            Else
                If Not Visible Then Show()
                BringToFront()
            End If
        End Sub

        Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
            MyBase.OnFormClosed(e)
            If Not Quitting Then
                Quitting = True
                mappApplication.Quit()
            End If
        End Sub

    End Class

End Namespace
