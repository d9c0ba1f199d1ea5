Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Namespace Global

    ''' <summary>
    ''' A progress form shown while a long job runs: title, heading, text and a progress bar the
    ''' job moves. With StatusAllowAbort, Abort closes it.
    ''' </summary>
    Partial Public Class frmStatus


        Public Sub New()
            MyBase.New()

            InitializeComponent()
        End Sub

        Public WriteOnly Property StatusTitle() As String
            Set(ByVal Value As String)
                Me.Text = Value
            End Set
        End Property

        Public WriteOnly Property StatusHeading() As String
            Set(ByVal Value As String)
                lblHeading.Text = Value
                lblHeading.Refresh()
            End Set
        End Property

        Public WriteOnly Property StatusText() As String
            Set(ByVal Value As String)
                lblText.Text = Value
                lblText.Refresh()
            End Set
        End Property

        Public Overridable WriteOnly Property StatusAllowAbort() As Boolean
            Set(ByVal Value As Boolean)
                cmdAbort.Visible = Value
            End Set
        End Property

        Protected Overridable Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
            Me.Close()
        End Sub

    End Class

End Namespace
