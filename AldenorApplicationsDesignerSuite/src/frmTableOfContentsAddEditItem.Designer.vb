Partial Class frmTableOfContentsAddEditItem
#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPageNumber = New System.Windows.Forms.TextBox
        Me.txtPageCount = New System.Windows.Forms.TextBox
        Me.txtPageSystem = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnAddUpdate = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.grpPageNumber = New System.Windows.Forms.GroupBox
        Me.grpLocation = New System.Windows.Forms.GroupBox
        Me.optLocationBottom = New System.Windows.Forms.RadioButton
        Me.optLocationTop = New System.Windows.Forms.RadioButton
        Me.grpPageNumber.SuspendLayout()
        Me.grpLocation.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Page Number:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Page Count:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 23)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "System/Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPageNumber
        '
        Me.txtPageNumber.Location = New System.Drawing.Point(96, 24)
        Me.txtPageNumber.MaxLength = 4
        Me.txtPageNumber.Name = "txtPageNumber"
        Me.txtPageNumber.Size = New System.Drawing.Size(48, 20)
        Me.txtPageNumber.TabIndex = 1
        Me.txtPageNumber.Text = ""
        '
        'txtPageCount
        '
        Me.txtPageCount.Location = New System.Drawing.Point(96, 48)
        Me.txtPageCount.MaxLength = 4
        Me.txtPageCount.Name = "txtPageCount"
        Me.txtPageCount.Size = New System.Drawing.Size(48, 20)
        Me.txtPageCount.TabIndex = 3
        Me.txtPageCount.Text = ""
        '
        'txtPageSystem
        '
        Me.txtPageSystem.Location = New System.Drawing.Point(112, 8)
        Me.txtPageSystem.MaxLength = 127
        Me.txtPageSystem.Name = "txtPageSystem"
        Me.txtPageSystem.Size = New System.Drawing.Size(256, 20)
        Me.txtPageSystem.TabIndex = 1
        Me.txtPageSystem.Text = ""
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(296, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        '
        'btnAddUpdate
        '
        Me.btnAddUpdate.Location = New System.Drawing.Point(216, 128)
        Me.btnAddUpdate.Name = "btnAddUpdate"
        Me.btnAddUpdate.Size = New System.Drawing.Size(72, 24)
        Me.btnAddUpdate.TabIndex = 5
        Me.btnAddUpdate.Text = "Add"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(136, 128)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 24)
        Me.btnDelete.TabIndex = 4
        Me.btnDelete.Text = "Delete"
        '
        'grpPageNumber
        '
        Me.grpPageNumber.Controls.Add(Me.txtPageCount)
        Me.grpPageNumber.Controls.Add(Me.txtPageNumber)
        Me.grpPageNumber.Controls.Add(Me.Label2)
        Me.grpPageNumber.Controls.Add(Me.Label1)
        Me.grpPageNumber.Location = New System.Drawing.Point(8, 40)
        Me.grpPageNumber.Name = "grpPageNumber"
        Me.grpPageNumber.Size = New System.Drawing.Size(152, 80)
        Me.grpPageNumber.TabIndex = 2
        Me.grpPageNumber.TabStop = False
        Me.grpPageNumber.Text = "Page Number"
        '
        'grpLocation
        '
        Me.grpLocation.Controls.Add(Me.optLocationBottom)
        Me.grpLocation.Controls.Add(Me.optLocationTop)
        Me.grpLocation.Location = New System.Drawing.Point(168, 40)
        Me.grpLocation.Name = "grpLocation"
        Me.grpLocation.Size = New System.Drawing.Size(200, 80)
        Me.grpLocation.TabIndex = 3
        Me.grpLocation.TabStop = False
        Me.grpLocation.Text = "Add Item at"
        '
        'optLocationBottom
        '
        Me.optLocationBottom.Location = New System.Drawing.Point(8, 48)
        Me.optLocationBottom.Name = "optLocationBottom"
        Me.optLocationBottom.Size = New System.Drawing.Size(184, 24)
        Me.optLocationBottom.TabIndex = 1
        Me.optLocationBottom.Text = "Add Item at Bottom of List"
        '
        'optLocationTop
        '
        Me.optLocationTop.Checked = True
        Me.optLocationTop.Location = New System.Drawing.Point(8, 24)
        Me.optLocationTop.Name = "optLocationTop"
        Me.optLocationTop.Size = New System.Drawing.Size(176, 24)
        Me.optLocationTop.TabIndex = 0
        Me.optLocationTop.TabStop = True
        Me.optLocationTop.Text = "Add Item at Top of List"
        '
        'frmTableOfContentsAddEditItem
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(378, 160)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpLocation)
        Me.Controls.Add(Me.grpPageNumber)
        Me.Controls.Add(Me.btnAddUpdate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtPageSystem)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnDelete)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmTableOfContentsAddEditItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Item to Table of Contents"
        Me.grpPageNumber.ResumeLayout(False)
        Me.grpLocation.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    ' ========= PROPERTIES =============================

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPageNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtPageCount As System.Windows.Forms.TextBox
    Friend WithEvents txtPageSystem As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnAddUpdate As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents grpPageNumber As System.Windows.Forms.GroupBox
    Friend WithEvents grpLocation As System.Windows.Forms.GroupBox
    Friend WithEvents optLocationTop As System.Windows.Forms.RadioButton
    Friend WithEvents optLocationBottom As System.Windows.Forms.RadioButton
End Class
