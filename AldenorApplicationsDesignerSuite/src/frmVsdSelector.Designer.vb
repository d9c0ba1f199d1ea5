Partial Class frmVsdSelector
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents imlImageList As System.Windows.Forms.ImageList
    Public WithEvents btnUnselectAll As System.Windows.Forms.Button
    Public WithEvents btnExpandAll As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents tvVsdFiles As System.Windows.Forms.TreeView
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmVsdSelector))
        Me.tvVsdFiles = New System.Windows.Forms.TreeView
        Me.imlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnUnselectAll = New System.Windows.Forms.Button
        Me.btnExpandAll = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tvVsdFiles
        '
        Me.tvVsdFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvVsdFiles.CheckBoxes = True
        Me.tvVsdFiles.ImageList = Me.imlImageList
        Me.tvVsdFiles.Location = New System.Drawing.Point(8, 8)
        Me.tvVsdFiles.Name = "tvVsdFiles"
        Me.tvVsdFiles.Size = New System.Drawing.Size(376, 248)
        Me.tvVsdFiles.TabIndex = 0
        '
        'imlImageList
        '
        Me.imlImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlImageList.TransparentColor = System.Drawing.Color.Red
        '
        'btnUnselectAll
        '
        Me.btnUnselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnUnselectAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnUnselectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUnselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnselectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUnselectAll.Location = New System.Drawing.Point(8, 264)
        Me.btnUnselectAll.Name = "btnUnselectAll"
        Me.btnUnselectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUnselectAll.Size = New System.Drawing.Size(80, 25)
        Me.btnUnselectAll.TabIndex = 1
        Me.btnUnselectAll.Text = "Unselect All"
        '
        'btnExpandAll
        '
        Me.btnExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnExpandAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExpandAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExpandAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExpandAll.Location = New System.Drawing.Point(96, 264)
        Me.btnExpandAll.Name = "btnExpandAll"
        Me.btnExpandAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExpandAll.Size = New System.Drawing.Size(80, 25)
        Me.btnExpandAll.TabIndex = 2
        Me.btnExpandAll.Text = "Expand All"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(296, 264)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(80, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Enabled = False
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(208, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(80, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'frmVsdSelector
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(392, 294)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExpandAll)
        Me.Controls.Add(Me.btnUnselectAll)
        Me.Controls.Add(Me.tvVsdFiles)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 328)
        Me.Name = "frmVsdSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Select Files..."
        Me.ResumeLayout(False)

    End Sub

End Class
