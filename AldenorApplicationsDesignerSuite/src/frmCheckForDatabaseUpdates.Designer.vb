Partial Public Class frmCheckForDatabaseUpdates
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

    Friend WithEvents sbStatusBar As System.Windows.Forms.StatusBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDownloadAndInstall As System.Windows.Forms.Button
    Friend WithEvents btnRemindMeTomorrow As System.Windows.Forms.Button
    Friend WithEvents btnRemindMeInAWeek As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtSource As Aldenor.IO.LabeledTextBox
    Friend WithEvents txtDestination As Aldenor.IO.LabeledTextBox
    Friend WithEvents txtNewVersion As Aldenor.IO.LabeledTextBox
    Friend WithEvents txtCurrentVersion As Aldenor.IO.LabeledTextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCheckForDatabaseUpdates))
        Me.sbStatusBar = New System.Windows.Forms.StatusBar()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDownloadAndInstall = New System.Windows.Forms.Button()
        Me.btnRemindMeTomorrow = New System.Windows.Forms.Button()
        Me.btnRemindMeInAWeek = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtSource = New Aldenor.IO.LabeledTextBox()
        Me.txtDestination = New Aldenor.IO.LabeledTextBox()
        Me.txtNewVersion = New Aldenor.IO.LabeledTextBox()
        Me.txtCurrentVersion = New Aldenor.IO.LabeledTextBox()
        Me.SuspendLayout()
        '
        'sbStatusBar
        '
        Me.sbStatusBar.Location = New System.Drawing.Point(0, 250)
        Me.sbStatusBar.Name = "sbStatusBar"
        Me.sbStatusBar.Size = New System.Drawing.Size(536, 22)
        Me.sbStatusBar.SizingGrip = False
        Me.sbStatusBar.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(48, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 23)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "There is an updated version of the Parts Database available for download."
        '
        'btnDownloadAndInstall
        '
        Me.btnDownloadAndInstall.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDownloadAndInstall.Location = New System.Drawing.Point(200, 184)
        Me.btnDownloadAndInstall.Name = "btnDownloadAndInstall"
        Me.btnDownloadAndInstall.Size = New System.Drawing.Size(176, 23)
        Me.btnDownloadAndInstall.TabIndex = 4
        Me.btnDownloadAndInstall.Text = "Download and Install Now"
        '
        'btnRemindMeTomorrow
        '
        Me.btnRemindMeTomorrow.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemindMeTomorrow.Location = New System.Drawing.Point(144, 216)
        Me.btnRemindMeTomorrow.Name = "btnRemindMeTomorrow"
        Me.btnRemindMeTomorrow.Size = New System.Drawing.Size(136, 23)
        Me.btnRemindMeTomorrow.TabIndex = 5
        Me.btnRemindMeTomorrow.Text = "Remind Me Tomorrow"
        '
        'btnRemindMeInAWeek
        '
        Me.btnRemindMeInAWeek.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemindMeInAWeek.Location = New System.Drawing.Point(288, 216)
        Me.btnRemindMeInAWeek.Name = "btnRemindMeInAWeek"
        Me.btnRemindMeInAWeek.Size = New System.Drawing.Size(136, 23)
        Me.btnRemindMeInAWeek.TabIndex = 6
        Me.btnRemindMeInAWeek.Text = "Remind Me Next Week"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 11)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 32)
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'txtSource
        '
        Me.txtSource.CaptionSpacing = 4
        Me.txtSource.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSource.LabelText = "Source:"
        Me.txtSource.Location = New System.Drawing.Point(72, 48)
        Me.txtSource.MaxLength = 32767
        Me.txtSource.Name = "txtSource"
        Me.txtSource.ReadOnly = True
        Me.txtSource.Size = New System.Drawing.Size(456, 24)
        Me.txtSource.TabIndex = 10
        Me.txtSource.TextboxGridWidth = 8
        '
        'txtDestination
        '
        Me.txtDestination.CaptionSpacing = 4
        Me.txtDestination.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDestination.LabelText = "Destination:"
        Me.txtDestination.Location = New System.Drawing.Point(48, 72)
        Me.txtDestination.MaxLength = 32767
        Me.txtDestination.Name = "txtDestination"
        Me.txtDestination.ReadOnly = True
        Me.txtDestination.Size = New System.Drawing.Size(480, 24)
        Me.txtDestination.TabIndex = 11
        Me.txtDestination.TextboxGridWidth = 8
        '
        'txtNewVersion
        '
        Me.txtNewVersion.CaptionSpacing = 4
        Me.txtNewVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewVersion.LabelText = "Available Version:"
        Me.txtNewVersion.Location = New System.Drawing.Point(96, 136)
        Me.txtNewVersion.MaxLength = 32767
        Me.txtNewVersion.Name = "txtNewVersion"
        Me.txtNewVersion.ReadOnly = True
        Me.txtNewVersion.Size = New System.Drawing.Size(296, 24)
        Me.txtNewVersion.TabIndex = 13
        Me.txtNewVersion.TextboxGridWidth = 8
        '
        'txtCurrentVersion
        '
        Me.txtCurrentVersion.CaptionSpacing = 4
        Me.txtCurrentVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCurrentVersion.LabelText = "Last Downloaded Version:"
        Me.txtCurrentVersion.Location = New System.Drawing.Point(56, 112)
        Me.txtCurrentVersion.MaxLength = 32767
        Me.txtCurrentVersion.Name = "txtCurrentVersion"
        Me.txtCurrentVersion.ReadOnly = True
        Me.txtCurrentVersion.Size = New System.Drawing.Size(336, 24)
        Me.txtCurrentVersion.TabIndex = 12
        Me.txtCurrentVersion.TextboxGridWidth = 8
        '
        'frmCheckForDatabaseUpdates
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(536, 272)
        Me.Controls.Add(Me.txtNewVersion)
        Me.Controls.Add(Me.txtCurrentVersion)
        Me.Controls.Add(Me.txtDestination)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnRemindMeInAWeek)
        Me.Controls.Add(Me.btnRemindMeTomorrow)
        Me.Controls.Add(Me.btnDownloadAndInstall)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.sbStatusBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckForDatabaseUpdates"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download Database Updates"
        Me.ResumeLayout(False)

    End Sub

End Class
