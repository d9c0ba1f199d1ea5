''' <summary>
''' A Windows Forms test form that passes the path in txtFileSpec, with txtExtra as extra text, to
''' FileSpecFitControlWidth and prefixes the results with txtExtra. The redraw button and every
''' resize run the same computation, and the print button shows PrintDialog1.
''' </summary>
Public Class frmTest
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub btnRedraw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRedraw.Click

        ' The two outputs are crossed: the label's text is computed against txtOutput, and the
        ' text box's text against lblOutput.
        lblOutput.Text = txtExtra.Text & Aldenor.IO.SwFile.FileSpecFitControlWidth(txtFileSpec.Text, txtOutput, txtExtra.Text, -1D)
        txtOutput.Text = txtExtra.Text & Aldenor.IO.SwFile.FileSpecFitControlWidth(txtFileSpec.Text, lblOutput, txtExtra.Text, -1D)

    End Sub

    Private Sub frmTest_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Repeats the redraw computation so the outputs refresh whenever the form changes size.
        lblOutput.Text = txtExtra.Text & Aldenor.IO.SwFile.FileSpecFitControlWidth(txtFileSpec.Text, txtOutput, txtExtra.Text, -1D)
        txtOutput.Text = txtExtra.Text & Aldenor.IO.SwFile.FileSpecFitControlWidth(txtFileSpec.Text, lblOutput, txtExtra.Text, -1D)
    End Sub

    Private Sub btnPrintTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintTest.Click
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False

        Dim filenames As System.Drawing.Printing.PrinterSettings.StringCollection = System.Drawing.Printing.PrinterSettings.InstalledPrinters

        ' A new PrinterSettings object replaces whatever an earlier run of the dialog left behind.
        PrintDialog1.PrinterSettings = New System.Drawing.Printing.PrinterSettings
        PrintDialog1.ShowDialog()

        ' Stop halts here in the debugger after the dialog closes, whichever button was pressed.
        Stop
    End Sub
End Class
