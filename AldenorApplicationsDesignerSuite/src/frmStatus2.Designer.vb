Namespace Global

    Partial Class frmStatus2
        Inherits frmStatus

        Friend WithEvents btnGo As System.Windows.Forms.Button

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.btnGo = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'btnGo
            '
            Me.btnGo.Location = New System.Drawing.Point(200, 104)
            Me.btnGo.Name = "btnGo"
            Me.btnGo.Size = New System.Drawing.Size(88, 23)
            Me.btnGo.TabIndex = 4
            Me.btnGo.Text = "Go"
            Me.btnGo.Visible = False
            '
            'frmStatus2
            '
            Me.Controls.Add(Me.btnGo)
            Me.Name = "frmStatus2"
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
