Partial Class frmVisioViewerInfo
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
    Friend WithEvents rtfInformation As System.Windows.Forms.RichTextBox
    Friend WithEvents lblDownloadVisioViewer As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVisioViewerInfo))
        Me.rtfInformation = New System.Windows.Forms.RichTextBox
        Me.lblDownloadVisioViewer = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'rtfInformation
        '
        Me.rtfInformation.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtfInformation.BackColor = System.Drawing.SystemColors.Control
        Me.rtfInformation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtfInformation.Location = New System.Drawing.Point(16, 16)
        Me.rtfInformation.Name = "rtfInformation"
        Me.rtfInformation.ReadOnly = True
        Me.rtfInformation.ShowSelectionMargin = True
        Me.rtfInformation.Size = New System.Drawing.Size(528, 230)
        Me.rtfInformation.TabIndex = 1
        Me.rtfInformation.Text = ""
        '
        'lblDownloadVisioViewer
        '
        Me.lblDownloadVisioViewer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDownloadVisioViewer.Location = New System.Drawing.Point(40, 254)
        Me.lblDownloadVisioViewer.Name = "lblDownloadVisioViewer"
        Me.lblDownloadVisioViewer.Size = New System.Drawing.Size(480, 23)
        Me.lblDownloadVisioViewer.TabIndex = 2
        Me.lblDownloadVisioViewer.TabStop = True
        Me.lblDownloadVisioViewer.Text = "Click Here to Download the Visio 2003 Viewer from Microsoft"
        Me.lblDownloadVisioViewer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmVisioViewerInfo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(560, 286)
        Me.Controls.Add(Me.lblDownloadVisioViewer)
        Me.Controls.Add(Me.rtfInformation)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmVisioViewerInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About Visio 2003 Viewer"
        Me.ResumeLayout(False)

    End Sub

End Class
