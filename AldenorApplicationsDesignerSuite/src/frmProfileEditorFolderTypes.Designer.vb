Partial Class frmProfileEditorFolderTypes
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
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents FolderTypesEditControl As uctFolderTypesEditor
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FolderTypesEditControl = New uctFolderTypesEditor
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'FolderTypesEditControl
        '
        Me.FolderTypesEditControl.FolderTypesHaveChanged = False
        Me.FolderTypesEditControl.FolderTypeTable = Nothing
        Me.FolderTypesEditControl.Location = New System.Drawing.Point(8, 8)
        Me.FolderTypesEditControl.Name = "FolderTypesEditControl"
        Me.FolderTypesEditControl.Size = New System.Drawing.Size(424, 264)
        Me.FolderTypesEditControl.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnClose.Location = New System.Drawing.Point(348, 272)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        '
        'frmProfileEditorFolderTypes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(434, 304)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.FolderTypesEditControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmProfileEditorFolderTypes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profile Editor - Folder Types"
        Me.ResumeLayout(False)

    End Sub

End Class
