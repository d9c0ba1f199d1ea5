Partial Class frmProjectNewSelectProfile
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

    Friend WithEvents lbxProfiles As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnCreateProject As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbxProfiles = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnCreateProject = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lbxProfiles
        '
        Me.lbxProfiles.Location = New System.Drawing.Point(8, 8)
        Me.lbxProfiles.Name = "lbxProfiles"
        Me.lbxProfiles.Size = New System.Drawing.Size(192, 173)
        Me.lbxProfiles.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(208, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(96, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Cancel"
        '
        'btnCreateProject
        '
        Me.btnCreateProject.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnCreateProject.Location = New System.Drawing.Point(208, 8)
        Me.btnCreateProject.Name = "btnCreateProject"
        Me.btnCreateProject.Size = New System.Drawing.Size(96, 23)
        Me.btnCreateProject.TabIndex = 1
        Me.btnCreateProject.Text = "Create Project"
        '
        'frmProjectNewSelectProfile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(312, 190)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCreateProject)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lbxProfiles)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmProjectNewSelectProfile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select a Project Profile"
        Me.ResumeLayout(False)

    End Sub

End Class
