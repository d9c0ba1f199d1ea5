<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFenratraTopPartsUtilities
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
        Me.fnbMaxExport = New Aldenor.IO.FileNameBrowser
        Me.fnbFenratraTopPartsXls = New Aldenor.IO.FileNameBrowser
        Me.fnbDsPartsDatabase = New Aldenor.IO.FileNameBrowser
        Me.btnValidate = New System.Windows.Forms.Button
        Me.fnbOutputCsv = New Aldenor.IO.FileNameBrowser
        Me.fnbSoccCsv = New Aldenor.IO.FileNameBrowser
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fnbMaxExport
        '
        Me.fnbMaxExport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbMaxExport.CheckFileExists = True
        Me.fnbMaxExport.FileName = ""
        Me.fnbMaxExport.FolderName = ""
        Me.fnbMaxExport.LabelText = "Max Export Database:"
        Me.fnbMaxExport.Location = New System.Drawing.Point(12, 72)
        Me.fnbMaxExport.Name = "fnbMaxExport"
        Me.fnbMaxExport.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
        Me.fnbMaxExport.OpenDialogTitle = "Select a File"
        Me.fnbMaxExport.Size = New System.Drawing.Size(652, 24)
        Me.fnbMaxExport.TabIndex = 5
        '
        'fnbFenratraTopPartsXls
        '
        Me.fnbFenratraTopPartsXls.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbFenratraTopPartsXls.CheckFileExists = True
        Me.fnbFenratraTopPartsXls.FileName = ""
        Me.fnbFenratraTopPartsXls.FolderName = ""
        Me.fnbFenratraTopPartsXls.LabelText = "FENRATRA Top Parts Spreadsheet:"
        Me.fnbFenratraTopPartsXls.Location = New System.Drawing.Point(12, 12)
        Me.fnbFenratraTopPartsXls.Name = "fnbFenratraTopPartsXls"
        Me.fnbFenratraTopPartsXls.OpenDialogFilter = "All Files (*.xls)|*.xls"
        Me.fnbFenratraTopPartsXls.OpenDialogTitle = "Select a File"
        Me.fnbFenratraTopPartsXls.Size = New System.Drawing.Size(652, 24)
        Me.fnbFenratraTopPartsXls.TabIndex = 4
        '
        'fnbDsPartsDatabase
        '
        Me.fnbDsPartsDatabase.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbDsPartsDatabase.CheckFileExists = True
        Me.fnbDsPartsDatabase.FileName = ""
        Me.fnbDsPartsDatabase.FolderName = ""
        Me.fnbDsPartsDatabase.LabelText = "DS Parts Database:"
        Me.fnbDsPartsDatabase.Location = New System.Drawing.Point(12, 42)
        Me.fnbDsPartsDatabase.Name = "fnbDsPartsDatabase"
        Me.fnbDsPartsDatabase.OpenDialogFilter = "All Files (*.mdb)|*.mdb"
        Me.fnbDsPartsDatabase.OpenDialogTitle = "Select a File"
        Me.fnbDsPartsDatabase.Size = New System.Drawing.Size(652, 24)
        Me.fnbDsPartsDatabase.TabIndex = 3
        '
        'btnValidate
        '
        Me.btnValidate.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnValidate.Location = New System.Drawing.Point(240, 180)
        Me.btnValidate.Name = "btnValidate"
        Me.btnValidate.Size = New System.Drawing.Size(216, 23)
        Me.btnValidate.TabIndex = 6
        Me.btnValidate.Text = "Validate and Convert for SOCC Import"
        Me.btnValidate.UseVisualStyleBackColor = True
        '
        'fnbOutputCsv
        '
        Me.fnbOutputCsv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbOutputCsv.CheckFileExists = False
        Me.fnbOutputCsv.FileName = ""
        Me.fnbOutputCsv.FolderName = ""
        Me.fnbOutputCsv.LabelText = "Output Csv File:"
        Me.fnbOutputCsv.Location = New System.Drawing.Point(12, 110)
        Me.fnbOutputCsv.Name = "fnbOutputCsv"
        Me.fnbOutputCsv.OpenDialogFilter = "All Files (*.csv)|*.csv"
        Me.fnbOutputCsv.OpenDialogTitle = "Select a File"
        Me.fnbOutputCsv.Size = New System.Drawing.Size(652, 24)
        Me.fnbOutputCsv.TabIndex = 7
        '
        'fnbSoccCsv
        '
        Me.fnbSoccCsv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbSoccCsv.CheckFileExists = False
        Me.fnbSoccCsv.FileName = ""
        Me.fnbSoccCsv.FolderName = ""
        Me.fnbSoccCsv.LabelText = "SOCC Csv File:"
        Me.fnbSoccCsv.Location = New System.Drawing.Point(12, 140)
        Me.fnbSoccCsv.Name = "fnbSoccCsv"
        Me.fnbSoccCsv.OpenDialogFilter = "All Files (*.csv)|*.csv"
        Me.fnbSoccCsv.OpenDialogTitle = "Select a File"
        Me.fnbSoccCsv.Size = New System.Drawing.Size(652, 24)
        Me.fnbSoccCsv.TabIndex = 8
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblStatus})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 213)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(676, 22)
        Me.StatusStrip1.TabIndex = 9
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblStatus
        '
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(48, 17)
        Me.lblStatus.Text = "lblStatus"
        '
        'frmVerifyFenratraTopParts
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 235)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.fnbSoccCsv)
        Me.Controls.Add(Me.fnbOutputCsv)
        Me.Controls.Add(Me.btnValidate)
        Me.Controls.Add(Me.fnbMaxExport)
        Me.Controls.Add(Me.fnbFenratraTopPartsXls)
        Me.Controls.Add(Me.fnbDsPartsDatabase)
        Me.Name = "frmVerifyFenratraTopParts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FENRATRA Top Parts Utilities"
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fnbMaxExport As Aldenor.IO.FileNameBrowser
    Friend WithEvents fnbFenratraTopPartsXls As Aldenor.IO.FileNameBrowser
    Friend WithEvents fnbDsPartsDatabase As Aldenor.IO.FileNameBrowser
    Friend WithEvents btnValidate As System.Windows.Forms.Button
    Friend WithEvents fnbOutputCsv As Aldenor.IO.FileNameBrowser
    Friend WithEvents fnbSoccCsv As Aldenor.IO.FileNameBrowser
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
End Class
