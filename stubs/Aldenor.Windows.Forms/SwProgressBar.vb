' Stand-in for the maker's Aldenor.Windows.Forms.SwProgressBar helpers (library not available), written from the program's calls.
Namespace Aldenor.Windows.Forms
    Public Class SwProgressBar
        Public Shared Sub Reset(ByVal pb As ProgressBar, ByVal intMaximum As Integer)
            pb.Minimum = 0
            pb.Value = 0
            pb.Maximum = Math.Max(intMaximum, 0)
            pb.Refresh()
        End Sub

        Public Shared Sub IncrementValue(ByVal pb As ProgressBar)
            If pb.Value < pb.Maximum Then pb.Value += 1
            pb.Refresh()
        End Sub
    End Class
End Namespace
