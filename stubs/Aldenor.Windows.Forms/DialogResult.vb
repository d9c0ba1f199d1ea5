' Inside the program's namespace Aldenor.Applications.DesignerSuite, "Windows.Forms.DialogResult" names this library
' namespace, not System.Windows.Forms; these are the framework's values the program uses through it.
Namespace Aldenor.Windows.Forms
    Public NotInheritable Class DialogResult
        Public Const OK As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.OK
        Public Const Cancel As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Public Const Abort As System.Windows.Forms.DialogResult = System.Windows.Forms.DialogResult.Abort

        Private Sub New()
        End Sub
    End Class
End Namespace
