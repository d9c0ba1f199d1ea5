<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPdfDownload
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPdfDownload))
        Me.picShneider = New System.Windows.Forms.PictureBox
        Me.picTac = New System.Windows.Forms.PictureBox
        Me.btnRemindMeInAWeek = New System.Windows.Forms.Button
        Me.btnRemindMeTomorrow = New System.Windows.Forms.Button
        Me.btnDownloadAndInstall = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.lblMessage = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cbxDestinationPdfPath = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.picBelimo = New System.Windows.Forms.PictureBox
        CType(Me.picShneider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTac, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBelimo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picShneider
        '
        Me.picShneider.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picShneider.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picShneider.Image = CType(resources.GetObject("picShneider.Image"), System.Drawing.Image)
        Me.picShneider.Location = New System.Drawing.Point(345, 12)
        Me.picShneider.Name = "picShneider"
        Me.picShneider.Size = New System.Drawing.Size(72, 52)
        Me.picShneider.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picShneider.TabIndex = 10
        Me.picShneider.TabStop = False
        '
        'picTac
        '
        Me.picTac.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTac.Image = CType(resources.GetObject("picTac.Image"), System.Drawing.Image)
        Me.picTac.Location = New System.Drawing.Point(12, 12)
        Me.picTac.Name = "picTac"
        Me.picTac.Size = New System.Drawing.Size(146, 50)
        Me.picTac.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTac.TabIndex = 9
        Me.picTac.TabStop = False
        '
        'btnRemindMeInAWeek
        '
        Me.btnRemindMeInAWeek.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnRemindMeInAWeek.Location = New System.Drawing.Point(220, 258)
        Me.btnRemindMeInAWeek.Name = "btnRemindMeInAWeek"
        Me.btnRemindMeInAWeek.Size = New System.Drawing.Size(133, 23)
        Me.btnRemindMeInAWeek.TabIndex = 13
        Me.btnRemindMeInAWeek.Text = "Remind Me Next Week"
        '
        'btnRemindMeTomorrow
        '
        Me.btnRemindMeTomorrow.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnRemindMeTomorrow.Location = New System.Drawing.Point(81, 258)
        Me.btnRemindMeTomorrow.Name = "btnRemindMeTomorrow"
        Me.btnRemindMeTomorrow.Size = New System.Drawing.Size(133, 23)
        Me.btnRemindMeTomorrow.TabIndex = 12
        Me.btnRemindMeTomorrow.Text = "Remind Me Tomorrow"
        '
        'btnDownloadAndInstall
        '
        Me.btnDownloadAndInstall.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnDownloadAndInstall.Location = New System.Drawing.Point(128, 163)
        Me.btnDownloadAndInstall.Name = "btnDownloadAndInstall"
        Me.btnDownloadAndInstall.Size = New System.Drawing.Size(173, 23)
        Me.btnDownloadAndInstall.TabIndex = 11
        Me.btnDownloadAndInstall.Text = "Download and Install Now"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(12, 312)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(323, 23)
        Me.ProgressBar1.TabIndex = 14
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.Location = New System.Drawing.Point(12, 296)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(405, 13)
        Me.lblStatus.TabIndex = 15
        Me.lblStatus.Text = "lblStatus"
        Me.lblStatus.Visible = False
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.Location = New System.Drawing.Point(12, 84)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(405, 52)
        Me.lblMessage.TabIndex = 16
        Me.lblMessage.Text = "There are %1 PDF Cutsheet Information Files available for download.  The total si" & _
            "ze is approximately %2.  Would you like to download these files now?"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(342, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbxDestinationPdfPath
        '
        Me.cbxDestinationPdfPath.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDestinationPdfPath.FormattingEnabled = True
        Me.cbxDestinationPdfPath.Location = New System.Drawing.Point(12, 216)
        Me.cbxDestinationPdfPath.Name = "cbxDestinationPdfPath"
        Me.cbxDestinationPdfPath.Size = New System.Drawing.Size(405, 21)
        Me.cbxDestinationPdfPath.TabIndex = 18
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Download files into the following folder:"
        '
        'picBelimo
        '
        Me.picBelimo.Image = CType(resources.GetObject("picBelimo.Image"), System.Drawing.Image)
        Me.picBelimo.Location = New System.Drawing.Point(12, 12)
        Me.picBelimo.Name = "picBelimo"
        Me.picBelimo.Size = New System.Drawing.Size(157, 62)
        Me.picBelimo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBelimo.TabIndex = 20
        Me.picBelimo.TabStop = False
        Me.picBelimo.Visible = False
        '
        'frmPdfDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(429, 347)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbxDestinationPdfPath)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnRemindMeInAWeek)
        Me.Controls.Add(Me.btnRemindMeTomorrow)
        Me.Controls.Add(Me.btnDownloadAndInstall)
        Me.Controls.Add(Me.picShneider)
        Me.Controls.Add(Me.picTac)
        Me.Controls.Add(Me.picBelimo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPdfDownload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Download PDF Cutsheets"
        CType(Me.picShneider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTac, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBelimo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picShneider As System.Windows.Forms.PictureBox
    Friend WithEvents picTac As System.Windows.Forms.PictureBox
    Protected WithEvents btnRemindMeInAWeek As System.Windows.Forms.Button
    Protected WithEvents btnRemindMeTomorrow As System.Windows.Forms.Button
    Protected WithEvents btnDownloadAndInstall As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbxDestinationPdfPath As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents picBelimo As System.Windows.Forms.PictureBox
End Class
