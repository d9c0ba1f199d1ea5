Imports Aldenor.Applications.DesignerSuite

Public Class RegistryTests
    <Fact>
    Public Sub RegistryWriteThenReadGivesTheValue()
        Dim strValue As String = ""
        Assert.Equal(0, modRegistry.RegistryWrite(modRegistry.HKEY_LOCAL_MACHINE, "Software\DesignerSuiteTests\", "SystemDB", "x.mdw"))
        Assert.Equal(0, modRegistry.RegistryRead(modRegistry.HKEY_LOCAL_MACHINE, "Software\DesignerSuiteTests\", "SystemDB", strValue))
        Assert.Equal("x.mdw", strValue)
    End Sub
End Class
