<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPrintManager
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

    Friend WithEvents tvPrintManager As System.Windows.Forms.TreeView
    Public WithEvents btnPrintSelected As System.Windows.Forms.Button
    Public WithEvents btnSelectPageRange As System.Windows.Forms.Button
    Friend WithEvents imlImageList As System.Windows.Forms.ImageList

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPrintManager))
        Me.tvPrintManager = New System.Windows.Forms.TreeView
        Me.imlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPrintSelected = New System.Windows.Forms.Button
        Me.btnSelectPageRange = New System.Windows.Forms.Button
        Me.btnUnselectAll = New System.Windows.Forms.Button
        Me.btnExpandAll = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbxPrinter = New System.Windows.Forms.ComboBox
        Me.txtNotes = New System.Windows.Forms.TextBox
        Me.grpPrintOrder = New System.Windows.Forms.GroupBox
        Me.optPrintOrderByPageNumber = New System.Windows.Forms.RadioButton
        Me.optPrintOrderByFile = New System.Windows.Forms.RadioButton
        Me.grpPrintOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvPrintManager
        '
        Me.tvPrintManager.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tvPrintManager.CheckBoxes = True
        Me.tvPrintManager.ImageIndex = 0
        Me.tvPrintManager.ImageList = Me.imlImageList
        Me.tvPrintManager.Location = New System.Drawing.Point(8, 8)
        Me.tvPrintManager.Name = "tvPrintManager"
        Me.tvPrintManager.SelectedImageIndex = 0
        Me.tvPrintManager.Size = New System.Drawing.Size(379, 222)
        Me.tvPrintManager.TabIndex = 0
        '
        'imlImageList
        '
        Me.imlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.imlImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlImageList.TransparentColor = System.Drawing.Color.Red
        '
        'btnPrintSelected
        '
        Me.btnPrintSelected.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintSelected.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrintSelected.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrintSelected.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPrintSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrintSelected.Location = New System.Drawing.Point(395, 8)
        Me.btnPrintSelected.Name = "btnPrintSelected"
        Me.btnPrintSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrintSelected.Size = New System.Drawing.Size(120, 25)
        Me.btnPrintSelected.TabIndex = 4
        Me.btnPrintSelected.Text = "Print Selected Pages"
        Me.btnPrintSelected.UseVisualStyleBackColor = False
        '
        'btnSelectPageRange
        '
        Me.btnSelectPageRange.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelectPageRange.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectPageRange.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectPageRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelectPageRange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectPageRange.Location = New System.Drawing.Point(395, 120)
        Me.btnSelectPageRange.Name = "btnSelectPageRange"
        Me.btnSelectPageRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectPageRange.Size = New System.Drawing.Size(120, 25)
        Me.btnSelectPageRange.TabIndex = 7
        Me.btnSelectPageRange.Text = "Select Page Range"
        Me.btnSelectPageRange.UseVisualStyleBackColor = False
        '
        'btnUnselectAll
        '
        Me.btnUnselectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUnselectAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnUnselectAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnUnselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUnselectAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUnselectAll.Location = New System.Drawing.Point(395, 88)
        Me.btnUnselectAll.Name = "btnUnselectAll"
        Me.btnUnselectAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnUnselectAll.Size = New System.Drawing.Size(120, 25)
        Me.btnUnselectAll.TabIndex = 6
        Me.btnUnselectAll.Text = "Unselect All"
        Me.btnUnselectAll.UseVisualStyleBackColor = False
        '
        'btnExpandAll
        '
        Me.btnExpandAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.btnExpandAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnExpandAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExpandAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnExpandAll.Location = New System.Drawing.Point(395, 56)
        Me.btnExpandAll.Name = "btnExpandAll"
        Me.btnExpandAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnExpandAll.Size = New System.Drawing.Size(120, 25)
        Me.btnExpandAll.TabIndex = 5
        Me.btnExpandAll.Text = "Expand All"
        Me.btnExpandAll.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 238)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Printer:"
        '
        'lbxPrinter
        '
        Me.lbxPrinter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lbxPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lbxPrinter.Location = New System.Drawing.Point(48, 236)
        Me.lbxPrinter.Name = "lbxPrinter"
        Me.lbxPrinter.Size = New System.Drawing.Size(339, 21)
        Me.lbxPrinter.TabIndex = 2
        '
        'txtNotes
        '
        Me.txtNotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNotes.Location = New System.Drawing.Point(8, 270)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.ReadOnly = True
        Me.txtNotes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(507, 56)
        Me.txtNotes.TabIndex = 3
        Me.txtNotes.Text = "txtNotes"
        '
        'grpPrintOrder
        '
        Me.grpPrintOrder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpPrintOrder.Controls.Add(Me.optPrintOrderByFile)
        Me.grpPrintOrder.Controls.Add(Me.optPrintOrderByPageNumber)
        Me.grpPrintOrder.Location = New System.Drawing.Point(395, 161)
        Me.grpPrintOrder.Name = "grpPrintOrder"
        Me.grpPrintOrder.Size = New System.Drawing.Size(120, 69)
        Me.grpPrintOrder.TabIndex = 8
        Me.grpPrintOrder.TabStop = False
        Me.grpPrintOrder.Text = "Print Order"
        '
        'optPrintOrderByPageNumber
        '
        Me.optPrintOrderByPageNumber.AutoSize = True
        Me.optPrintOrderByPageNumber.Checked = True
        Me.optPrintOrderByPageNumber.Location = New System.Drawing.Point(6, 19)
        Me.optPrintOrderByPageNumber.Name = "optPrintOrderByPageNumber"
        Me.optPrintOrderByPageNumber.Size = New System.Drawing.Size(105, 17)
        Me.optPrintOrderByPageNumber.TabIndex = 0
        Me.optPrintOrderByPageNumber.TabStop = True
        Me.optPrintOrderByPageNumber.Text = "By Page Number"
        Me.optPrintOrderByPageNumber.UseVisualStyleBackColor = True
        '
        'optPrintOrderByFile
        '
        Me.optPrintOrderByFile.AutoSize = True
        Me.optPrintOrderByFile.Location = New System.Drawing.Point(6, 42)
        Me.optPrintOrderByFile.Name = "optPrintOrderByFile"
        Me.optPrintOrderByFile.Size = New System.Drawing.Size(56, 17)
        Me.optPrintOrderByFile.TabIndex = 1
        Me.optPrintOrderByFile.Text = "By File"
        Me.optPrintOrderByFile.UseVisualStyleBackColor = True
        '
        'frmPrintManager
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(523, 332)
        Me.Controls.Add(Me.grpPrintOrder)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lbxPrinter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnExpandAll)
        Me.Controls.Add(Me.btnUnselectAll)
        Me.Controls.Add(Me.btnPrintSelected)
        Me.Controls.Add(Me.btnSelectPageRange)
        Me.Controls.Add(Me.tvPrintManager)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(531, 366)
        Me.Name = "frmPrintManager"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Manager"
        Me.grpPrintOrder.ResumeLayout(False)
        Me.grpPrintOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnUnselectAll As System.Windows.Forms.Button
    Public WithEvents btnExpandAll As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbxPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents grpPrintOrder As System.Windows.Forms.GroupBox
    Friend WithEvents optPrintOrderByFile As System.Windows.Forms.RadioButton
    Friend WithEvents optPrintOrderByPageNumber As System.Windows.Forms.RadioButton
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
End Class
