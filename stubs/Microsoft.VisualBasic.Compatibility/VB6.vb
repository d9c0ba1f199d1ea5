' Stand-in for the one member of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility, not
' available here) that frmDsreReporting calls.
Namespace Microsoft.VisualBasic.Compatibility.VB6
    Public Module Support
        Public Function FontChangeBold(ByVal fnt As Font, ByVal blnBold As Boolean) As Font
            Dim style As FontStyle = If(blnBold, fnt.Style Or FontStyle.Bold, fnt.Style And Not FontStyle.Bold)
            Return New Font(fnt, style)
        End Function
    End Module
End Namespace
