Imports System.Windows.Forms
Imports Aldenor.Applications.DesignerSuite

Public Class PartsTests

    ' The splash screen's Cancel, pressed while the valve finder reads, stops it and closes the splash.
    <Fact>
    Public Sub SplashCancelStopsTheValveFinder()
        Dim frmSplash As New frmDsPartFindValveSplashScreen
        frmSplash.Show()
        frmSplash.BeginInvoke(New MethodInvoker(AddressOf frmSplash.btnCancel.PerformClick))
        Assert.Equal("Canceled.", New frmDsPartFindValve().Initialize(New DsGlobals(False), False))
        Assert.True(frmSplash.IsDisposed)
    End Sub

End Class
