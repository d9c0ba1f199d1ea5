Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Namespace Global

    ''' <summary>
    ''' A progress form that can also start its job: the caller hooks the Go button's Click, the
    ''' job moves pbStatus and leaves its error in ErrorMessage. Abort marks the form aborted and,
    ''' with StatusCloseOnAbort, closes it.
    ''' </summary>
    Partial Public Class frmStatus2

        Dim mvarStatusAborted As Boolean
        Dim mvarStatusCloseOnAbort As Boolean
        Dim mvarErrorMessage As String = ""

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

        Public WriteOnly Property StatusAllowAbort() As Boolean
            Set(ByVal Value As Boolean)
                cmdAbort.Enabled = Value
            End Set
        End Property

        Public WriteOnly Property StatusCloseOnAbort() As Boolean
            Set(ByVal Value As Boolean)
                mvarStatusCloseOnAbort = Value
            End Set
        End Property

        Public WriteOnly Property StatusShowGoButton() As Boolean
            Set(ByVal Value As Boolean)
                btnGo.Visible = Value
            End Set
        End Property

        Public WriteOnly Property StatusGoButtonTitle() As String
            Set(ByVal Value As String)
                btnGo.Text = Value
            End Set
        End Property

        Public ReadOnly Property StatusAborted() As Boolean
            Get
                StatusAborted = mvarStatusAborted
            End Get
        End Property

        Public Property ErrorMessage() As String
            Get
                ErrorMessage = mvarErrorMessage
            End Get
            Set(ByVal Value As String)
                mvarErrorMessage = Value
            End Set
        End Property

        Private Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAbort.Click
            mvarStatusAborted = True
            cmdAbort.Enabled = False
            If mvarStatusCloseOnAbort Then Me.Close()
        End Sub

    End Class

End Namespace
