''' <summary>
''' Shown while the valve finder reads the parts database. The finder handles its Cancel button
''' (frmDsPartFindValve.Initialize).
''' </summary>
Public Class frmDsPartFindValveSplashScreen

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

	End Sub

End Class
