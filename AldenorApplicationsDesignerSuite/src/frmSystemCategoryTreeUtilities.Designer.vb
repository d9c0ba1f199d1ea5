<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSystemCategoryTreeUtilities
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.btnDump = New System.Windows.Forms.Button
        Me.fnbCsvOutput = New Aldenor.IO.FileNameBrowser
        Me.SuspendLayout()
        '
        'txtOutput
        '
        Me.txtOutput.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutput.Location = New System.Drawing.Point(12, 51)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.Size = New System.Drawing.Size(622, 437)
        Me.txtOutput.TabIndex = 0
        '
        'btnDump
        '
        Me.btnDump.Location = New System.Drawing.Point(12, 12)
        Me.btnDump.Name = "btnDump"
        Me.btnDump.Size = New System.Drawing.Size(75, 23)
        Me.btnDump.TabIndex = 1
        Me.btnDump.Text = "Dump"
        Me.btnDump.UseVisualStyleBackColor = True
        '
        'fnbCsvOutput
        '
        Me.fnbCsvOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fnbCsvOutput.CheckFileExists = False
        Me.fnbCsvOutput.FileName = ""
        Me.fnbCsvOutput.FolderName = ""
        Me.fnbCsvOutput.LabelText = "Save As Csv File Name:"
        Me.fnbCsvOutput.Location = New System.Drawing.Point(104, 12)
        Me.fnbCsvOutput.Name = "fnbCsvOutput"
        Me.fnbCsvOutput.OpenDialogFilter = "CSV Files (*.csv)|*.csv"
        Me.fnbCsvOutput.OpenDialogTitle = "Select a File"
        Me.fnbCsvOutput.Size = New System.Drawing.Size(530, 24)
        Me.fnbCsvOutput.TabIndex = 2
        '
        'frmSystemCategoryTreeUtilities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(646, 500)
        Me.Controls.Add(Me.fnbCsvOutput)
        Me.Controls.Add(Me.btnDump)
        Me.Controls.Add(Me.txtOutput)
        Me.Name = "frmSystemCategoryTreeUtilities"
        Me.Text = "Export System Categories and Properties"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents btnDump As System.Windows.Forms.Button
    Friend WithEvents fnbCsvOutput As Aldenor.IO.FileNameBrowser
End Class
