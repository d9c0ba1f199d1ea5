<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseImportToSql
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.pbStatus = New System.Windows.Forms.ProgressBar
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lbxTacPricingToolWorksheets = New System.Windows.Forms.CheckedListBox
        Me.btnTacPricingToolImport = New System.Windows.Forms.Button
        Me.fnbTacPricingToolXls = New Aldenor.IO.FileNameBrowser
        Me.lblStatus = New System.Windows.Forms.Label
        Me.btnRunDsSoccTaskRates = New System.Windows.Forms.Button
        Me.btnRunTacPricingReports = New System.Windows.Forms.Button
        Me.btnImportDsPartsToSql = New System.Windows.Forms.Button
        Me.fnbPartsDatabase = New Aldenor.IO.FileNameBrowser
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnIntegralPricingImport = New System.Windows.Forms.Button
        Me.fnbIntegralPricingWorkbook = New Aldenor.IO.FileNameBrowser
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnPelcoPriceListImport = New System.Windows.Forms.Button
        Me.fnbPelcoPriceList = New Aldenor.IO.FileNameBrowser
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pbStatus
        '
        Me.pbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbStatus.Location = New System.Drawing.Point(8, 465)
        Me.pbStatus.Name = "pbStatus"
        Me.pbStatus.Size = New System.Drawing.Size(690, 16)
        Me.pbStatus.TabIndex = 1
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.lbxTacPricingToolWorksheets)
        Me.GroupBox4.Controls.Add(Me.btnTacPricingToolImport)
        Me.GroupBox4.Controls.Add(Me.fnbTacPricingToolXls)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 55)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(683, 117)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Import from TAC Pricing Tool"
        '
        'lbxTacPricingToolWorksheets
        '
        Me.lbxTacPricingToolWorksheets.FormattingEnabled = True
        Me.lbxTacPricingToolWorksheets.Items.AddRange(New Object() {"Access & Security Products"})
        Me.lbxTacPricingToolWorksheets.Location = New System.Drawing.Point(6, 58)
        Me.lbxTacPricingToolWorksheets.Name = "lbxTacPricingToolWorksheets"
        Me.lbxTacPricingToolWorksheets.Size = New System.Drawing.Size(221, 49)
        Me.lbxTacPricingToolWorksheets.TabIndex = 4
        '
        'btnTacPricingToolImport
        '
        Me.btnTacPricingToolImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTacPricingToolImport.Location = New System.Drawing.Point(578, 88)
        Me.btnTacPricingToolImport.Name = "btnTacPricingToolImport"
        Me.btnTacPricingToolImport.Size = New System.Drawing.Size(102, 23)
        Me.btnTacPricingToolImport.TabIndex = 1
        Me.btnTacPricingToolImport.Text = "Import to SQL"
        Me.btnTacPricingToolImport.UseVisualStyleBackColor = True
        '
        'fnbTacPricingToolXls
        '
        Me.fnbTacPricingToolXls.AllowDirectEntry = False
        Me.fnbTacPricingToolXls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbTacPricingToolXls.CheckFileExists = True
        Me.fnbTacPricingToolXls.FileName = ""
        Me.fnbTacPricingToolXls.FolderName = ""
        Me.fnbTacPricingToolXls.LabelText = "Pricing Tool Workbook:"
        Me.fnbTacPricingToolXls.Location = New System.Drawing.Point(6, 28)
        Me.fnbTacPricingToolXls.Name = "fnbTacPricingToolXls"
        Me.fnbTacPricingToolXls.OpenDialogFilter = "Excel Files (*.xls)|*.xls"
        Me.fnbTacPricingToolXls.OpenDialogTitle = "Select a File"
        Me.fnbTacPricingToolXls.Size = New System.Drawing.Size(674, 24)
        Me.fnbTacPricingToolXls.TabIndex = 0
        '
        'lblStatus
        '
        Me.lblStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblStatus.Location = New System.Drawing.Point(8, 444)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(690, 18)
        Me.lblStatus.TabIndex = 2
        '
        'btnRunDsSoccTaskRates
        '
        Me.btnRunDsSoccTaskRates.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunDsSoccTaskRates.Enabled = False
        Me.btnRunDsSoccTaskRates.Location = New System.Drawing.Point(324, 403)
        Me.btnRunDsSoccTaskRates.Name = "btnRunDsSoccTaskRates"
        Me.btnRunDsSoccTaskRates.Size = New System.Drawing.Size(163, 23)
        Me.btnRunDsSoccTaskRates.TabIndex = 6
        Me.btnRunDsSoccTaskRates.Text = "Run DS/SOCC Task Rates"
        Me.btnRunDsSoccTaskRates.UseVisualStyleBackColor = True
        '
        'btnRunTacPricingReports
        '
        Me.btnRunTacPricingReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunTacPricingReports.Enabled = False
        Me.btnRunTacPricingReports.Location = New System.Drawing.Point(493, 403)
        Me.btnRunTacPricingReports.Name = "btnRunTacPricingReports"
        Me.btnRunTacPricingReports.Size = New System.Drawing.Size(163, 23)
        Me.btnRunTacPricingReports.TabIndex = 5
        Me.btnRunTacPricingReports.Text = "Run DS vs. TAC Reports"
        Me.btnRunTacPricingReports.UseVisualStyleBackColor = True
        '
        'btnImportDsPartsToSql
        '
        Me.btnImportDsPartsToSql.Enabled = False
        Me.btnImportDsPartsToSql.Location = New System.Drawing.Point(21, 403)
        Me.btnImportDsPartsToSql.Name = "btnImportDsPartsToSql"
        Me.btnImportDsPartsToSql.Size = New System.Drawing.Size(132, 23)
        Me.btnImportDsPartsToSql.TabIndex = 4
        Me.btnImportDsPartsToSql.Text = "Import DS Parts to SQL"
        Me.btnImportDsPartsToSql.UseVisualStyleBackColor = True
        '
        'fnbPartsDatabase
        '
        Me.fnbPartsDatabase.AllowDirectEntry = False
        Me.fnbPartsDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbPartsDatabase.CheckFileExists = True
        Me.fnbPartsDatabase.FileName = ""
        Me.fnbPartsDatabase.FolderName = ""
        Me.fnbPartsDatabase.LabelText = "Parts Database:"
        Me.fnbPartsDatabase.Location = New System.Drawing.Point(15, 12)
        Me.fnbPartsDatabase.Name = "fnbPartsDatabase"
        Me.fnbPartsDatabase.OpenDialogFilter = "Parts Database Files (*.mdb)|*.mdb"
        Me.fnbPartsDatabase.OpenDialogTitle = "Select a File"
        Me.fnbPartsDatabase.Size = New System.Drawing.Size(690, 24)
        Me.fnbPartsDatabase.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnIntegralPricingImport)
        Me.GroupBox1.Controls.Add(Me.fnbIntegralPricingWorkbook)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 178)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(683, 98)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import from Integral-Pelco Pricing"
        '
        'btnIntegralPricingImport
        '
        Me.btnIntegralPricingImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIntegralPricingImport.Location = New System.Drawing.Point(578, 69)
        Me.btnIntegralPricingImport.Name = "btnIntegralPricingImport"
        Me.btnIntegralPricingImport.Size = New System.Drawing.Size(102, 23)
        Me.btnIntegralPricingImport.TabIndex = 1
        Me.btnIntegralPricingImport.Text = "Import to SQL"
        Me.btnIntegralPricingImport.UseVisualStyleBackColor = True
        '
        'fnbIntegralPricingWorkbook
        '
        Me.fnbIntegralPricingWorkbook.AllowDirectEntry = False
        Me.fnbIntegralPricingWorkbook.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbIntegralPricingWorkbook.CheckFileExists = True
        Me.fnbIntegralPricingWorkbook.FileName = ""
        Me.fnbIntegralPricingWorkbook.FolderName = ""
        Me.fnbIntegralPricingWorkbook.LabelText = "Pricing Tool Workbook:"
        Me.fnbIntegralPricingWorkbook.Location = New System.Drawing.Point(6, 28)
        Me.fnbIntegralPricingWorkbook.Name = "fnbIntegralPricingWorkbook"
        Me.fnbIntegralPricingWorkbook.OpenDialogFilter = "Excel Files (*.xls)|*.xls"
        Me.fnbIntegralPricingWorkbook.OpenDialogTitle = "Select a File"
        Me.fnbIntegralPricingWorkbook.Size = New System.Drawing.Size(674, 24)
        Me.fnbIntegralPricingWorkbook.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.btnPelcoPriceListImport)
        Me.GroupBox2.Controls.Add(Me.fnbPelcoPriceList)
        Me.GroupBox2.Location = New System.Drawing.Point(15, 282)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(683, 98)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Import from Pelco"
        '
        'btnPelcoPriceListImport
        '
        Me.btnPelcoPriceListImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPelcoPriceListImport.Location = New System.Drawing.Point(578, 69)
        Me.btnPelcoPriceListImport.Name = "btnPelcoPriceListImport"
        Me.btnPelcoPriceListImport.Size = New System.Drawing.Size(102, 23)
        Me.btnPelcoPriceListImport.TabIndex = 1
        Me.btnPelcoPriceListImport.Text = "Import to SQL"
        Me.btnPelcoPriceListImport.UseVisualStyleBackColor = True
        '
        'fnbPelcoPriceList
        '
        Me.fnbPelcoPriceList.AllowDirectEntry = False
        Me.fnbPelcoPriceList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbPelcoPriceList.CheckFileExists = True
        Me.fnbPelcoPriceList.FileName = ""
        Me.fnbPelcoPriceList.FolderName = ""
        Me.fnbPelcoPriceList.LabelText = "Pricing Tool Workbook:"
        Me.fnbPelcoPriceList.Location = New System.Drawing.Point(6, 28)
        Me.fnbPelcoPriceList.Name = "fnbPelcoPriceList"
        Me.fnbPelcoPriceList.OpenDialogFilter = "Excel Files (*.xls)|*.xls"
        Me.fnbPelcoPriceList.OpenDialogTitle = "Select a File"
        Me.fnbPelcoPriceList.Size = New System.Drawing.Size(674, 24)
        Me.fnbPelcoPriceList.TabIndex = 0
        '
        'frmDatabaseImportToSql
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(706, 495)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnRunDsSoccTaskRates)
        Me.Controls.Add(Me.fnbPartsDatabase)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.btnRunTacPricingReports)
        Me.Controls.Add(Me.btnImportDsPartsToSql)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.pbStatus)
        Me.Name = "frmDatabaseImportToSql"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import to SQL Database"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents fnbTacPricingToolXls As Aldenor.IO.FileNameBrowser
    Friend WithEvents btnTacPricingToolImport As System.Windows.Forms.Button
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents btnImportDsPartsToSql As System.Windows.Forms.Button
    Friend WithEvents btnRunTacPricingReports As System.Windows.Forms.Button
    Friend WithEvents btnRunDsSoccTaskRates As System.Windows.Forms.Button
    Friend WithEvents fnbPartsDatabase As Aldenor.IO.FileNameBrowser
    Friend WithEvents lbxTacPricingToolWorksheets As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnIntegralPricingImport As System.Windows.Forms.Button
    Friend WithEvents fnbIntegralPricingWorkbook As Aldenor.IO.FileNameBrowser
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPelcoPriceListImport As System.Windows.Forms.Button
    Friend WithEvents fnbPelcoPriceList As Aldenor.IO.FileNameBrowser
    Friend WithEvents pbStatus As System.Windows.Forms.ProgressBar

End Class
