Partial Class frmProfileEditorFileNew
    Inherits System.Windows.Forms.Form

    'Form is an inheritable class that overrides Dispose to clean up the
    'component list.  Any components added to the form should be cleared when
    'the Dispose method is called.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents lbxProfiles As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents optEmptyProfile As System.Windows.Forms.RadioButton
    Friend WithEvents optCopyProfile As System.Windows.Forms.RadioButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lbxProfiles = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.optEmptyProfile = New System.Windows.Forms.RadioButton
        Me.optCopyProfile = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'lbxProfiles
        '
        Me.lbxProfiles.Enabled = False
        Me.lbxProfiles.Location = New System.Drawing.Point(24, 56)
        Me.lbxProfiles.Name = "lbxProfiles"
        Me.lbxProfiles.Size = New System.Drawing.Size(192, 147)
        Me.lbxProfiles.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(232, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(232, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'optEmptyProfile
        '
        Me.optEmptyProfile.Checked = True
        Me.optEmptyProfile.Location = New System.Drawing.Point(8, 8)
        Me.optEmptyProfile.Name = "optEmptyProfile"
        Me.optEmptyProfile.Size = New System.Drawing.Size(216, 24)
        Me.optEmptyProfile.TabIndex = 0
        Me.optEmptyProfile.TabStop = True
        Me.optEmptyProfile.Text = "Start with an Blank Profile"
        '
        'optCopyProfile
        '
        Me.optCopyProfile.Location = New System.Drawing.Point(8, 32)
        Me.optCopyProfile.Name = "optCopyProfile"
        Me.optCopyProfile.Size = New System.Drawing.Size(224, 24)
        Me.optCopyProfile.TabIndex = 1
        Me.optCopyProfile.Text = "Start with a Copy of an Existing Profile:"
        '
        'frmProfileEditorFileNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(314, 216)
        Me.ControlBox = False
        Me.Controls.Add(Me.optCopyProfile)
        Me.Controls.Add(Me.optEmptyProfile)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lbxProfiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmProfileEditorFileNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Create a New Profile"
        Me.ResumeLayout(False)

    End Sub

End Class
