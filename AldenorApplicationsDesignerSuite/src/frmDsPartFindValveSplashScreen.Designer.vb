<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDsPartFindValveSplashScreen
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	Friend WithEvents lblMessage As System.Windows.Forms.Label
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblMessage = New System.Windows.Forms.Label
		Me.btnCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblMessage
		'
		Me.lblMessage.Location = New System.Drawing.Point(16, 16)
		Me.lblMessage.Name = "lblMessage"
		Me.lblMessage.Size = New System.Drawing.Size(288, 32)
		Me.lblMessage.TabIndex = 0
		Me.lblMessage.Text = "Loading valve bodies, actuators and assemblies from the parts database..."
		'
		'btnCancel
		'
		Me.btnCancel.Location = New System.Drawing.Point(124, 56)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'frmDsPartFindValveSplashScreen
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(320, 92)
		Me.ControlBox = False
		Me.Controls.Add(Me.lblMessage)
		Me.Controls.Add(Me.btnCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "frmDsPartFindValveSplashScreen"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Browse Valves"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub

End Class
