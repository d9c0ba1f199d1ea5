<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckForJustUpdated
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckForJustUpdated))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnRunDatabaseManager = New System.Windows.Forms.Button
        Me.optUsingDefault = New System.Windows.Forms.RadioButton
        Me.optUsingNonDefault = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCurrentDatabase = New System.Windows.Forms.TextBox
        Me.txtDefaultDatabase = New System.Windows.Forms.TextBox
        Me.grpDiscountMultipliers = New System.Windows.Forms.GroupBox
        Me.lvxDiscountMultipliers = New Aldenor.Windows.Forms.Controls.ListViewEx
        Me.colDiscountMultipliersVendor = New System.Windows.Forms.ColumnHeader
        Me.colDiscountMultipliersDiscountCode = New System.Windows.Forms.ColumnHeader
        Me.colDiscountMultipliersMultiplier = New System.Windows.Forms.ColumnHeader
        Me.txtDiscountMultiplierListViewEditField = New System.Windows.Forms.TextBox
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDiscountMultipliers.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(77, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(456, 23)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "A New Version of Designer Suite 2005 Has Been Installed"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(565, 349)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnRunDatabaseManager
        '
        Me.btnRunDatabaseManager.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRunDatabaseManager.Location = New System.Drawing.Point(12, 349)
        Me.btnRunDatabaseManager.Name = "btnRunDatabaseManager"
        Me.btnRunDatabaseManager.Size = New System.Drawing.Size(173, 23)
        Me.btnRunDatabaseManager.TabIndex = 12
        Me.btnRunDatabaseManager.Text = "Start Database Manager"
        Me.btnRunDatabaseManager.UseVisualStyleBackColor = True
        '
        'optUsingDefault
        '
        Me.optUsingDefault.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.optUsingDefault.Enabled = False
        Me.optUsingDefault.Location = New System.Drawing.Point(15, 124)
        Me.optUsingDefault.Name = "optUsingDefault"
        Me.optUsingDefault.Size = New System.Drawing.Size(313, 95)
        Me.optUsingDefault.TabIndex = 13
        Me.optUsingDefault.TabStop = True
        Me.optUsingDefault.Text = resources.GetString("optUsingDefault.Text")
        Me.optUsingDefault.UseVisualStyleBackColor = True
        '
        'optUsingNonDefault
        '
        Me.optUsingNonDefault.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.optUsingNonDefault.Enabled = False
        Me.optUsingNonDefault.Location = New System.Drawing.Point(15, 272)
        Me.optUsingNonDefault.Name = "optUsingNonDefault"
        Me.optUsingNonDefault.Size = New System.Drawing.Size(623, 59)
        Me.optUsingNonDefault.TabIndex = 14
        Me.optUsingNonDefault.TabStop = True
        Me.optUsingNonDefault.Text = resources.GetString("optUsingNonDefault.Text")
        Me.optUsingNonDefault.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 61)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(145, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Your Current Parts Database:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(37, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Default Parts Database:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCurrentDatabase
        '
        Me.txtCurrentDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCurrentDatabase.Location = New System.Drawing.Point(163, 58)
        Me.txtCurrentDatabase.Name = "txtCurrentDatabase"
        Me.txtCurrentDatabase.ReadOnly = True
        Me.txtCurrentDatabase.Size = New System.Drawing.Size(475, 20)
        Me.txtCurrentDatabase.TabIndex = 17
        '
        'txtDefaultDatabase
        '
        Me.txtDefaultDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDefaultDatabase.Location = New System.Drawing.Point(163, 84)
        Me.txtDefaultDatabase.Name = "txtDefaultDatabase"
        Me.txtDefaultDatabase.ReadOnly = True
        Me.txtDefaultDatabase.Size = New System.Drawing.Size(475, 20)
        Me.txtDefaultDatabase.TabIndex = 18
        '
        'grpDiscountMultipliers
        '
        Me.grpDiscountMultipliers.Controls.Add(Me.txtDiscountMultiplierListViewEditField)
        Me.grpDiscountMultipliers.Controls.Add(Me.lvxDiscountMultipliers)
        Me.grpDiscountMultipliers.Location = New System.Drawing.Point(334, 124)
        Me.grpDiscountMultipliers.Name = "grpDiscountMultipliers"
        Me.grpDiscountMultipliers.Size = New System.Drawing.Size(304, 142)
        Me.grpDiscountMultipliers.TabIndex = 19
        Me.grpDiscountMultipliers.TabStop = False
        Me.grpDiscountMultipliers.Text = "Discount Multipliers"
        '
        'lvxDiscountMultipliers
        '
        Me.lvxDiscountMultipliers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvxDiscountMultipliers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDiscountMultipliersVendor, Me.colDiscountMultipliersDiscountCode, Me.colDiscountMultipliersMultiplier})
        Me.lvxDiscountMultipliers.DoubleClickActivation = False
        Me.lvxDiscountMultipliers.FullRowSelect = True
        Me.lvxDiscountMultipliers.GridLines = True
        Me.lvxDiscountMultipliers.Location = New System.Drawing.Point(8, 19)
        Me.lvxDiscountMultipliers.Name = "lvxDiscountMultipliers"
        Me.lvxDiscountMultipliers.Size = New System.Drawing.Size(288, 115)
        Me.lvxDiscountMultipliers.TabIndex = 2
        Me.lvxDiscountMultipliers.UseCompatibleStateImageBehavior = False
        Me.lvxDiscountMultipliers.View = System.Windows.Forms.View.Details
        '
        'colDiscountMultipliersVendor
        '
        Me.colDiscountMultipliersVendor.Text = "Vendor ID"
        Me.colDiscountMultipliersVendor.Width = 80
        '
        'colDiscountMultipliersDiscountCode
        '
        Me.colDiscountMultipliersDiscountCode.Text = "Discount Code"
        Me.colDiscountMultipliersDiscountCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colDiscountMultipliersDiscountCode.Width = 110
        '
        'colDiscountMultipliersMultiplier
        '
        Me.colDiscountMultipliersMultiplier.Text = "Multiplier"
        Me.colDiscountMultipliersMultiplier.Width = 80
        '
        'txtDiscountMultiplierListViewEditField
        '
        Me.txtDiscountMultiplierListViewEditField.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtDiscountMultiplierListViewEditField.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDiscountMultiplierListViewEditField.Location = New System.Drawing.Point(226, 0)
        Me.txtDiscountMultiplierListViewEditField.Multiline = True
        Me.txtDiscountMultiplierListViewEditField.Name = "txtDiscountMultiplierListViewEditField"
        Me.txtDiscountMultiplierListViewEditField.Size = New System.Drawing.Size(80, 16)
        Me.txtDiscountMultiplierListViewEditField.TabIndex = 10
        Me.txtDiscountMultiplierListViewEditField.Visible = False
        '
        'frmCheckForJustUpdated
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(652, 384)
        Me.Controls.Add(Me.grpDiscountMultipliers)
        Me.Controls.Add(Me.txtDefaultDatabase)
        Me.Controls.Add(Me.txtCurrentDatabase)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.optUsingNonDefault)
        Me.Controls.Add(Me.optUsingDefault)
        Me.Controls.Add(Me.btnRunDatabaseManager)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckForJustUpdated"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Designer Suite 2005 Has Been Updated!"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDiscountMultipliers.ResumeLayout(False)
        Me.grpDiscountMultipliers.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnRunDatabaseManager As System.Windows.Forms.Button
    Friend WithEvents optUsingDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optUsingNonDefault As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCurrentDatabase As System.Windows.Forms.TextBox
    Friend WithEvents txtDefaultDatabase As System.Windows.Forms.TextBox
    Friend WithEvents grpDiscountMultipliers As System.Windows.Forms.GroupBox
    Friend WithEvents lvxDiscountMultipliers As Aldenor.Windows.Forms.Controls.ListViewEx
    Friend WithEvents colDiscountMultipliersVendor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDiscountMultipliersDiscountCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDiscountMultipliersMultiplier As System.Windows.Forms.ColumnHeader
    Friend WithEvents txtDiscountMultiplierListViewEditField As System.Windows.Forms.TextBox
End Class
