' Stand-in for the licence library's licence check. The real library can't be had, so this one
' always refuses: no key, date, setting or file makes it return a licensed LicenseInfo.
Namespace Aldenor.Licensing

    Public Module Clapton

        Public Function GetLicenseInfo() As LicenseInfo
            Dim objInfo As New LicenseInfo()
            objInfo.IsLicensed = False
            objInfo.LicensedForDsProjectExplorer = False
            objInfo.LicensedForOaeOnly = False
            Return objInfo
        End Function

    End Module

End Namespace
