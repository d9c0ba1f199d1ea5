' Stand-in for DAO's DBEngine (Jet workgroup login). SQLite has no workgroup security, so the
' workgroup file and default login are only kept for whoever reads them.
Namespace dao

    Public Class DBEngine

        Public Property SystemDB As String = ""
        Public Property DefaultUser As String = ""
        Public Property DefaultPassword As String = ""

    End Class

End Namespace
