Option Strict Off
Option Explicit On

Partial Class frmFolderProperties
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lbxFolderType As System.Windows.Forms.ComboBox
    Friend WithEvents txtFolderName As System.Windows.Forms.TextBox
    Friend WithEvents imgIcon As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtFilter As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkIsSystemFolder As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lbxFolderType = New System.Windows.Forms.ComboBox()
        Me.txtFolderName = New System.Windows.Forms.TextBox()
        Me.imgIcon = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFilter = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkIsSystemFolder = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Folder Name:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Folder Type:"
        '
        'lbxFolderType
        '
        Me.lbxFolderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lbxFolderType.Location = New System.Drawing.Point(88, 48)
        Me.lbxFolderType.Name = "lbxFolderType"
        Me.lbxFolderType.Size = New System.Drawing.Size(232, 21)
        Me.lbxFolderType.TabIndex = 4
        '
        'txtFolderName
        '
        Me.txtFolderName.Location = New System.Drawing.Point(88, 16)
        Me.txtFolderName.Name = "txtFolderName"
        Me.txtFolderName.ReadOnly = True
        Me.txtFolderName.Size = New System.Drawing.Size(232, 20)
        Me.txtFolderName.TabIndex = 2
        Me.txtFolderName.Text = ""
        '
        'imgIcon
        '
        Me.imgIcon.Location = New System.Drawing.Point(48, 80)
        Me.imgIcon.Name = "imgIcon"
        Me.imgIcon.Size = New System.Drawing.Size(32, 16)
        Me.imgIcon.TabIndex = 4
        Me.imgIcon.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Icon:"
        '
        'txtFilter
        '
        Me.txtFilter.Location = New System.Drawing.Point(136, 80)
        Me.txtFilter.Name = "txtFilter"
        Me.txtFilter.ReadOnly = True
        Me.txtFilter.Size = New System.Drawing.Size(64, 20)
        Me.txtFilter.TabIndex = 7
        Me.txtFilter.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(96, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Filter:"
        '
        'chkIsSystemFolder
        '
        Me.chkIsSystemFolder.Enabled = False
        Me.chkIsSystemFolder.Location = New System.Drawing.Point(216, 78)
        Me.chkIsSystemFolder.Name = "chkIsSystemFolder"
        Me.chkIsSystemFolder.Size = New System.Drawing.Size(208, 24)
        Me.chkIsSystemFolder.TabIndex = 8
        Me.chkIsSystemFolder.Text = "Include Folder in System Searches?"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(336, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(336, 40)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(400, 32)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "To modify the characteristics of the folder type, select Project Properties from " & _
            "the View Menu and go to the Folder Types tab."
        '
        'frmFolderProperties
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(418, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFilter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFolderName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lbxFolderType)
        Me.Controls.Add(Me.chkIsSystemFolder)
        Me.Controls.Add(Me.imgIcon)
        Me.Controls.Add(Me.Label3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFolderProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Folder Properties"
        Me.ResumeLayout(False)

    End Sub

End Class
