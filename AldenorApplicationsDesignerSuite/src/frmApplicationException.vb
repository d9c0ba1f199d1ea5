Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' Tells the user the program has failed and shows the crash report HandleException wrote.
''' </summary>
Partial Public Class frmApplicationException

    Dim mvarCoreDumpFileName As String = ""

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The crash report file; setting it loads the report into the window.
    ''' </summary>
    Public Property CoreDumpFileName() As String
        Get
            CoreDumpFileName = mvarCoreDumpFileName
        End Get
        Set(ByVal Value As String)
            mvarCoreDumpFileName = Value
            lblCoreDumpFileName.Text = "This report was saved to " & Value
            Try
                txtCoreDump.Text = System.IO.File.ReadAllText(Value)
            Catch ex As Exception
                txtCoreDump.Text = "Unable to read the report: " & ex.Message
            End Try
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
