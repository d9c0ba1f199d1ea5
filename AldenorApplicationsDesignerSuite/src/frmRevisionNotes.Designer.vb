<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmRevisionNotes
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtRevisionText As System.Windows.Forms.TextBox
    Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents opbAddToRevisions As System.Windows.Forms.RadioButton
    Public WithEvents opbClearAllRevisions As System.Windows.Forms.RadioButton
    Friend WithEvents dtpRevisionDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkRemoveRevisionBubbles As System.Windows.Forms.CheckBox
    Friend WithEvents grpPosition As System.Windows.Forms.GroupBox
    Friend WithEvents grpRevisionText As System.Windows.Forms.GroupBox
    Friend WithEvents grpRevisionBubbles As System.Windows.Forms.GroupBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmRevisionNotes))
        Me.txtRevisionText = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.opbAddToRevisions = New System.Windows.Forms.RadioButton()
        Me.opbClearAllRevisions = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpRevisionDate = New System.Windows.Forms.DateTimePicker()
        Me.grpPosition = New System.Windows.Forms.GroupBox()
        Me.chkRemoveRevisionBubbles = New System.Windows.Forms.CheckBox()
        Me.grpRevisionText = New System.Windows.Forms.GroupBox()
        Me.grpRevisionBubbles = New System.Windows.Forms.GroupBox()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.grpPosition.SuspendLayout()
        Me.grpRevisionText.SuspendLayout()
        Me.grpRevisionBubbles.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRevisionText
        '
        Me.txtRevisionText.AcceptsReturn = True
        Me.txtRevisionText.AutoSize = False
        Me.txtRevisionText.BackColor = System.Drawing.SystemColors.Window
        Me.txtRevisionText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRevisionText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRevisionText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRevisionText.Location = New System.Drawing.Point(96, 23)
        Me.txtRevisionText.MaxLength = 30
        Me.txtRevisionText.Name = "txtRevisionText"
        Me.txtRevisionText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRevisionText.Size = New System.Drawing.Size(280, 19)
        Me.txtRevisionText.TabIndex = 1
        Me.txtRevisionText.Text = ""
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(224, 232)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(81, 25)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.Location = New System.Drawing.Point(312, 232)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnCancel.Size = New System.Drawing.Size(81, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        '
        'opbAddToRevisions
        '
        Me.opbAddToRevisions.BackColor = System.Drawing.SystemColors.Control
        Me.opbAddToRevisions.Checked = True
        Me.opbAddToRevisions.Cursor = System.Windows.Forms.Cursors.Default
        Me.opbAddToRevisions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opbAddToRevisions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opbAddToRevisions.Location = New System.Drawing.Point(16, 16)
        Me.opbAddToRevisions.Name = "opbAddToRevisions"
        Me.opbAddToRevisions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opbAddToRevisions.Size = New System.Drawing.Size(304, 25)
        Me.opbAddToRevisions.TabIndex = 0
        Me.opbAddToRevisions.TabStop = True
        Me.opbAddToRevisions.Text = "Add this note in first available Revision Note slot"
        '
        'opbClearAllRevisions
        '
        Me.opbClearAllRevisions.BackColor = System.Drawing.SystemColors.Control
        Me.opbClearAllRevisions.Cursor = System.Windows.Forms.Cursors.Default
        Me.opbClearAllRevisions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opbClearAllRevisions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opbClearAllRevisions.Location = New System.Drawing.Point(16, 40)
        Me.opbClearAllRevisions.Name = "opbClearAllRevisions"
        Me.opbClearAllRevisions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opbClearAllRevisions.Size = New System.Drawing.Size(312, 25)
        Me.opbClearAllRevisions.TabIndex = 1
        Me.opbClearAllRevisions.Text = "Clear all Revision Notes and replace them with this one"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(80, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Revision Date:"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Revision Text:"
        '
        'dtpRevisionDate
        '
        Me.dtpRevisionDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpRevisionDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpRevisionDate.Location = New System.Drawing.Point(96, 46)
        Me.dtpRevisionDate.Name = "dtpRevisionDate"
        Me.dtpRevisionDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpRevisionDate.TabIndex = 3
        '
        'grpPosition
        '
        Me.grpPosition.Controls.Add(Me.opbClearAllRevisions)
        Me.grpPosition.Controls.Add(Me.opbAddToRevisions)
        Me.grpPosition.Location = New System.Drawing.Point(8, 96)
        Me.grpPosition.Name = "grpPosition"
        Me.grpPosition.Size = New System.Drawing.Size(384, 72)
        Me.grpPosition.TabIndex = 1
        Me.grpPosition.TabStop = False
        Me.grpPosition.Text = "Position of Revision Note"
        '
        'chkRemoveRevisionBubbles
        '
        Me.chkRemoveRevisionBubbles.Location = New System.Drawing.Point(16, 16)
        Me.chkRemoveRevisionBubbles.Name = "chkRemoveRevisionBubbles"
        Me.chkRemoveRevisionBubbles.Size = New System.Drawing.Size(280, 24)
        Me.chkRemoveRevisionBubbles.TabIndex = 0
        Me.chkRemoveRevisionBubbles.Text = "Remove Revision Bubble shapes from drawings"
        '
        'grpRevisionText
        '
        Me.grpRevisionText.Controls.Add(Me.Label1)
        Me.grpRevisionText.Controls.Add(Me.txtRevisionText)
        Me.grpRevisionText.Controls.Add(Me.Label2)
        Me.grpRevisionText.Controls.Add(Me.dtpRevisionDate)
        Me.grpRevisionText.Location = New System.Drawing.Point(8, 8)
        Me.grpRevisionText.Name = "grpRevisionText"
        Me.grpRevisionText.Size = New System.Drawing.Size(384, 80)
        Me.grpRevisionText.TabIndex = 0
        Me.grpRevisionText.TabStop = False
        Me.grpRevisionText.Text = "Revision Note to Add"
        '
        'grpRevisionBubbles
        '
        Me.grpRevisionBubbles.Controls.Add(Me.chkRemoveRevisionBubbles)
        Me.grpRevisionBubbles.Location = New System.Drawing.Point(8, 176)
        Me.grpRevisionBubbles.Name = "grpRevisionBubbles"
        Me.grpRevisionBubbles.Size = New System.Drawing.Size(384, 48)
        Me.grpRevisionBubbles.TabIndex = 2
        Me.grpRevisionBubbles.TabStop = False
        Me.grpRevisionBubbles.Text = "Revision Bubbles"
        '
        'btnHelp
        '
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(8, 228)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(32, 32)
        Me.btnHelp.TabIndex = 5
        '
        'frmRevisionNotes
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(398, 264)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.grpRevisionBubbles)
        Me.Controls.Add(Me.grpRevisionText)
        Me.Controls.Add(Me.grpPosition)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRevisionNotes"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Revision Note"
        Me.grpPosition.ResumeLayout(False)
        Me.grpRevisionText.ResumeLayout(False)
        Me.grpRevisionBubbles.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
