Partial Class frmImportScripts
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

    Friend WithEvents lblScriptFile As System.Windows.Forms.Label
    Friend WithEvents txtScriptFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblDatabase As System.Windows.Forms.Label
    Friend WithEvents txtDatabase As System.Windows.Forms.TextBox
    Friend WithEvents btnRun As System.Windows.Forms.Button
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblScriptFile = New System.Windows.Forms.Label
        Me.txtScriptFile = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblDatabase = New System.Windows.Forms.Label
        Me.txtDatabase = New System.Windows.Forms.TextBox
        Me.btnRun = New System.Windows.Forms.Button
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblScriptFile
        '
        Me.lblScriptFile.Location = New System.Drawing.Point(8, 12)
        Me.lblScriptFile.Name = "lblScriptFile"
        Me.lblScriptFile.Size = New System.Drawing.Size(64, 16)
        Me.lblScriptFile.TabIndex = 0
        Me.lblScriptFile.Text = "Script:"
        '
        'txtScriptFile
        '
        Me.txtScriptFile.Location = New System.Drawing.Point(72, 8)
        Me.txtScriptFile.Name = "txtScriptFile"
        Me.txtScriptFile.Size = New System.Drawing.Size(424, 20)
        Me.txtScriptFile.TabIndex = 1
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(504, 7)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(72, 23)
        Me.btnBrowse.TabIndex = 2
        Me.btnBrowse.Text = "Browse..."
        '
        'lblDatabase
        '
        Me.lblDatabase.Location = New System.Drawing.Point(8, 40)
        Me.lblDatabase.Name = "lblDatabase"
        Me.lblDatabase.Size = New System.Drawing.Size(64, 16)
        Me.lblDatabase.TabIndex = 3
        Me.lblDatabase.Text = "Database:"
        '
        'txtDatabase
        '
        Me.txtDatabase.Location = New System.Drawing.Point(72, 36)
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.Size = New System.Drawing.Size(424, 20)
        Me.txtDatabase.TabIndex = 4
        '
        'btnRun
        '
        Me.btnRun.Location = New System.Drawing.Point(504, 35)
        Me.btnRun.Name = "btnRun"
        Me.btnRun.Size = New System.Drawing.Size(72, 23)
        Me.btnRun.TabIndex = 5
        Me.btnRun.Text = "Run"
        '
        'txtResults
        '
        Me.txtResults.Location = New System.Drawing.Point(8, 64)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ReadOnly = True
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtResults.Size = New System.Drawing.Size(568, 296)
        Me.txtResults.TabIndex = 6
        Me.txtResults.WordWrap = False
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(504, 368)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 23)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'frmImportScripts
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(584, 400)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.btnRun)
        Me.Controls.Add(Me.txtDatabase)
        Me.Controls.Add(Me.lblDatabase)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtScriptFile)
        Me.Controls.Add(Me.lblScriptFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmImportScripts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Run Import Script"
        Me.ResumeLayout(False)

    End Sub

End Class
