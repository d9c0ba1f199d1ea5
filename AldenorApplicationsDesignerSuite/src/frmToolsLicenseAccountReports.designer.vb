<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolsLicenseAccountReports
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
        Me.fnbLicenseDatabase = New Aldenor.IO.FileNameBrowser
        Me.btnRunReport = New System.Windows.Forms.Button
        Me.dtpExpiresAfter = New System.Windows.Forms.DateTimePicker
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkExcludeFenratraAndOtherExceptions = New System.Windows.Forms.CheckBox
        Me.chkOnlyLicensesInUse = New System.Windows.Forms.CheckBox
        Me.chkTotalByCompany = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fnbLicenseDatabase
        '
        Me.fnbLicenseDatabase.AllowDirectEntry = False
        Me.fnbLicenseDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbLicenseDatabase.CheckFileExists = True
        Me.fnbLicenseDatabase.FileName = ""
        Me.fnbLicenseDatabase.FolderName = ""
        Me.fnbLicenseDatabase.LabelText = "License Database:"
        Me.fnbLicenseDatabase.Location = New System.Drawing.Point(12, 12)
        Me.fnbLicenseDatabase.Name = "fnbLicenseDatabase"
        Me.fnbLicenseDatabase.OpenDialogFilter = "Microsoft Access Files (*.mdb)|*.mdb"
        Me.fnbLicenseDatabase.OpenDialogTitle = "Select a File"
        Me.fnbLicenseDatabase.Size = New System.Drawing.Size(503, 24)
        Me.fnbLicenseDatabase.TabIndex = 0
        '
        'btnRunReport
        '
        Me.btnRunReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunReport.Location = New System.Drawing.Point(440, 152)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(75, 23)
        Me.btnRunReport.TabIndex = 1
        Me.btnRunReport.Text = "Run Report"
        Me.btnRunReport.UseVisualStyleBackColor = True
        '
        'dtpExpiresAfter
        '
        Me.dtpExpiresAfter.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpExpiresAfter.Location = New System.Drawing.Point(114, 19)
        Me.dtpExpiresAfter.Name = "dtpExpiresAfter"
        Me.dtpExpiresAfter.ShowCheckBox = True
        Me.dtpExpiresAfter.Size = New System.Drawing.Size(94, 20)
        Me.dtpExpiresAfter.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Next Expires After:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkExcludeFenratraAndOtherExceptions)
        Me.GroupBox1.Controls.Add(Me.chkOnlyLicensesInUse)
        Me.GroupBox1.Controls.Add(Me.dtpExpiresAfter)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 42)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(243, 104)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filters"
        '
        'chkExcludeFenratraAndOtherExceptions
        '
        Me.chkExcludeFenratraAndOtherExceptions.AutoSize = True
        Me.chkExcludeFenratraAndOtherExceptions.Checked = True
        Me.chkExcludeFenratraAndOtherExceptions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeFenratraAndOtherExceptions.Location = New System.Drawing.Point(17, 77)
        Me.chkExcludeFenratraAndOtherExceptions.Name = "chkExcludeFenratraAndOtherExceptions"
        Me.chkExcludeFenratraAndOtherExceptions.Size = New System.Drawing.Size(197, 17)
        Me.chkExcludeFenratraAndOtherExceptions.TabIndex = 5
        Me.chkExcludeFenratraAndOtherExceptions.Text = "Exclude FENRATRA (and other Exceptions)"
        Me.chkExcludeFenratraAndOtherExceptions.UseVisualStyleBackColor = True
        '
        'chkOnlyLicensesInUse
        '
        Me.chkOnlyLicensesInUse.AutoSize = True
        Me.chkOnlyLicensesInUse.Location = New System.Drawing.Point(17, 54)
        Me.chkOnlyLicensesInUse.Name = "chkOnlyLicensesInUse"
        Me.chkOnlyLicensesInUse.Size = New System.Drawing.Size(163, 17)
        Me.chkOnlyLicensesInUse.TabIndex = 4
        Me.chkOnlyLicensesInUse.Text = "Only Include Licenses in Use"
        Me.chkOnlyLicensesInUse.UseVisualStyleBackColor = True
        '
        'chkTotalByCompany
        '
        Me.chkTotalByCompany.AutoSize = True
        Me.chkTotalByCompany.Enabled = False
        Me.chkTotalByCompany.Location = New System.Drawing.Point(272, 61)
        Me.chkTotalByCompany.Name = "chkTotalByCompany"
        Me.chkTotalByCompany.Size = New System.Drawing.Size(111, 17)
        Me.chkTotalByCompany.TabIndex = 6
        Me.chkTotalByCompany.Text = "Total by Company"
        Me.chkTotalByCompany.UseVisualStyleBackColor = True
        '
        'frmToolsLicenseAccountReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 187)
        Me.Controls.Add(Me.chkTotalByCompany)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.fnbLicenseDatabase)
        Me.Name = "frmToolsLicenseAccountReports"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "License Account Reports"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fnbLicenseDatabase As Aldenor.IO.FileNameBrowser
    Friend WithEvents btnRunReport As System.Windows.Forms.Button
    Friend WithEvents dtpExpiresAfter As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkOnlyLicensesInUse As System.Windows.Forms.CheckBox
    Friend WithEvents chkExcludeFenratraAndOtherExceptions As System.Windows.Forms.CheckBox
    Friend WithEvents chkTotalByCompany As System.Windows.Forms.CheckBox
End Class
