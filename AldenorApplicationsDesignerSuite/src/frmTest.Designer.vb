Partial Class frmTest
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtFileSpec As System.Windows.Forms.TextBox
    Friend WithEvents btnRedraw As System.Windows.Forms.Button
    Friend WithEvents txtExtra As System.Windows.Forms.TextBox
    Friend WithEvents lblOutput As System.Windows.Forms.Label
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents btnPrintTest As System.Windows.Forms.Button
    Friend WithEvents AxViewer1 As AxVisioViewer.AxViewer
    'Required method for Designer support - do not modify
    'the contents of this method with the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTest))
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.txtFileSpec = New System.Windows.Forms.TextBox()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.btnRedraw = New System.Windows.Forms.Button()
        Me.txtExtra = New System.Windows.Forms.TextBox()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.btnPrintTest = New System.Windows.Forms.Button()
        Me.AxViewer1 = New AxVisioViewer.AxViewer()
        CType(Me.AxViewer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblOutput
        '
        Me.lblOutput.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblOutput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOutput.Location = New System.Drawing.Point(8, 80)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(224, 16)
        Me.lblOutput.TabIndex = 0
        Me.lblOutput.Text = "lblOutput"
        '
        'txtFileSpec
        '
        Me.txtFileSpec.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)
        Me.txtFileSpec.Location = New System.Drawing.Point(8, 16)
        Me.txtFileSpec.Name = "txtFileSpec"
        Me.txtFileSpec.Size = New System.Drawing.Size(224, 20)
        Me.txtFileSpec.TabIndex = 1
        Me.txtFileSpec.Text = ""
        '
        'txtOutput
        '
        Me.txtOutput.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)
        Me.txtOutput.Location = New System.Drawing.Point(8, 104)
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.Size = New System.Drawing.Size(224, 20)
        Me.txtOutput.TabIndex = 2
        Me.txtOutput.Text = "txtOutput"
        Me.txtOutput.WordWrap = False
        '
        'btnRedraw
        '
        Me.btnRedraw.Location = New System.Drawing.Point(88, 136)
        Me.btnRedraw.Name = "btnRedraw"
        Me.btnRedraw.Size = New System.Drawing.Size(88, 24)
        Me.btnRedraw.TabIndex = 3
        Me.btnRedraw.Text = "Redraw"
        '
        'txtExtra
        '
        Me.txtExtra.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right)
        Me.txtExtra.Location = New System.Drawing.Point(8, 40)
        Me.txtExtra.Name = "txtExtra"
        Me.txtExtra.Size = New System.Drawing.Size(224, 20)
        Me.txtExtra.TabIndex = 4
        Me.txtExtra.Text = "Extra: "
        '
        'btnPrintTest
        '
        Me.btnPrintTest.Location = New System.Drawing.Point(80, 184)
        Me.btnPrintTest.Name = "btnPrintTest"
        Me.btnPrintTest.Size = New System.Drawing.Size(88, 24)
        Me.btnPrintTest.TabIndex = 5
        Me.btnPrintTest.Text = "Print Test"
        '
        'AxViewer1
        '
        Me.AxViewer1.Enabled = True
        Me.AxViewer1.Location = New System.Drawing.Point(216, 160)
        Me.AxViewer1.Name = "AxViewer1"
        Me.AxViewer1.OcxState = (CType(resources.GetObject("AxViewer1.OcxState"), System.Windows.Forms.AxHost.State))
        Me.AxViewer1.Size = New System.Drawing.Size(192, 192)
        Me.AxViewer1.TabIndex = 6
        '
        'frmTest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(240, 230)
        Me.Controls.Add(Me.AxViewer1)
        Me.Controls.Add(Me.btnPrintTest)
        Me.Controls.Add(Me.txtExtra)
        Me.Controls.Add(Me.btnRedraw)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.txtFileSpec)
        Me.Controls.Add(Me.lblOutput)
        Me.Name = "frmTest"
        Me.Text = "Test"
        CType(Me.AxViewer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
