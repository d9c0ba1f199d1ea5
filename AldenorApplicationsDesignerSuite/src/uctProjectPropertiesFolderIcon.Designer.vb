Partial Class uctProjectPropertiesFolderIcon
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents imgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblRelativePath As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.imgIcon = New System.Windows.Forms.PictureBox
        Me.lblCaption = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.lblRelativePath = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'imgIcon
        '
        Me.imgIcon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.imgIcon.Location = New System.Drawing.Point(97, 0)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(20, 20)
        Me.imgIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.imgIcon.TabIndex = 6
        Me.imgIcon.TabStop = False
        '
        'lblCaption
        '
        Me.lblCaption.Location = New System.Drawing.Point(8, 2)
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(88, 16)
        Me.lblCaption.TabIndex = 7
        Me.lblCaption.Text = "Closed (Faded):"
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnBrowse
        '
        Me.btnBrowse.Location = New System.Drawing.Point(120, 1)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(24, 20)
        Me.btnBrowse.TabIndex = 8
        Me.btnBrowse.Text = "..."
        '
        'lblRelativePath
        '
        Me.lblRelativePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRelativePath.Location = New System.Drawing.Point(152, 0)
        Me.lblRelativePath.Name = "lblRelativePath"
        Me.lblRelativePath.Size = New System.Drawing.Size(232, 23)
        Me.lblRelativePath.TabIndex = 9
        Me.lblRelativePath.Text = "lblRelativePath"
        Me.lblRelativePath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'uctProjectPropertiesFolderIcon
        '
        Me.Controls.Add(Me.lblRelativePath)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.imgIcon)
        Me.Controls.Add(Me.lblCaption)
        Me.Name = "uctProjectPropertiesFolderIcon"
        Me.Size = New System.Drawing.Size(392, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
