Option Strict Off
Option Explicit On

Imports System.Windows.Forms

Namespace Global

    ''' <summary>
    ''' A frmStatus that can also start its job: the caller hooks the Go button's Click, the job
    ''' moves pbStatus and leaves its error in ErrorMessage. Abort marks the form aborted and, with
    ''' StatusCloseOnAbort, closes it.
    ''' </summary>
    Partial Public Class frmStatus2

        ''' <summary>
        ''' Set only by cmdAbort_Click and never cleared, so once Abort is clicked the form stays
        ''' aborted; the job reads this through StatusAborted to know when to stop.
        ''' </summary>
        Dim mvarStatusAborted As Boolean
        ''' <summary>
        ''' False unless the caller sets StatusCloseOnAbort, in which case Abort only flags the form
        ''' and disables the button, and the form stays open until the job closes it.
        ''' </summary>
        Dim mvarStatusCloseOnAbort As Boolean
        Dim mvarErrorMessage As String = ""

        Public Sub New()
            MyBase.New()

            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Unlike the base property, which shows or hides Abort, this one leaves the button's
        ''' visibility alone and only enables or disables it.
        ''' </summary>
        Public Overrides WriteOnly Property StatusAllowAbort() As Boolean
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

        ''' <summary>
        ''' This method has no Handles clause of its own, because the overridden method's Handles
        ''' cmdAbort.Click dispatches here. Disabling the button blocks a second click before the
        ''' form closes.
        ''' </summary>
        Protected Overrides Sub cmdAbort_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            mvarStatusAborted = True
            cmdAbort.Enabled = False
            If mvarStatusCloseOnAbort Then Me.Close()
        End Sub

    End Class

End Namespace
