Imports Aldenor.Licensing

Public Class NetLicTests
    <Fact>
    Public Sub LicenceStandInRefusesAndReadsTheMachineCode()
        Dim objInfo As LicenseInfo = Clapton.GetLicenseInfo()
        Assert.False(objInfo.IsLicensed)
        Assert.False(objInfo.LicensedForDsProjectExplorer)
        Assert.False(objInfo.LicensedForOaeOnly)
        Assert.Matches("^[0-9A-F]{4}(-[0-9A-F]{4}){3}$", objInfo.MachineCode)
    End Sub
End Class
