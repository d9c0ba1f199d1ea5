Namespace Global

    Partial Class frmStatus
        Inherits System.Windows.Forms.Form

        'Form overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Friend WithEvents lblHeading As System.Windows.Forms.Label
        Friend WithEvents lblText As System.Windows.Forms.Label
        Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar
        Friend WithEvents cmdAbort As System.Windows.Forms.Button

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.lblHeading = New System.Windows.Forms.Label
            Me.lblText = New System.Windows.Forms.Label
            Me.pbStatus = New System.Windows.Forms.ProgressBar
            Me.cmdAbort = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'lblHeading
            '
            Me.lblHeading.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
            Me.lblHeading.Location = New System.Drawing.Point(8, 8)
            Me.lblHeading.Name = "lblHeading"
            Me.lblHeading.Size = New System.Drawing.Size(376, 20)
            Me.lblHeading.TabIndex = 0
            '
            'lblText
            '
            Me.lblText.Location = New System.Drawing.Point(8, 32)
            Me.lblText.Name = "lblText"
            Me.lblText.Size = New System.Drawing.Size(376, 32)
            Me.lblText.TabIndex = 1
            '
            'pbStatus
            '
            Me.pbStatus.Location = New System.Drawing.Point(8, 72)
            Me.pbStatus.Name = "pbStatus"
            Me.pbStatus.Size = New System.Drawing.Size(376, 20)
            Me.pbStatus.TabIndex = 2
            '
            'cmdAbort
            '
            Me.cmdAbort.Location = New System.Drawing.Point(296, 104)
            Me.cmdAbort.Name = "cmdAbort"
            Me.cmdAbort.Size = New System.Drawing.Size(88, 23)
            Me.cmdAbort.TabIndex = 3
            Me.cmdAbort.Text = "Abort"
            '
            'frmStatus
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(392, 136)
            Me.ControlBox = False
            Me.Controls.Add(Me.cmdAbort)
            Me.Controls.Add(Me.pbStatus)
            Me.Controls.Add(Me.lblText)
            Me.Controls.Add(Me.lblHeading)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Name = "frmStatus"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Status"
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
