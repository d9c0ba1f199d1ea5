' Shows a status form that runs a caller-supplied action once the form becomes visible, then
' closes itself. Making the form visible starts a 50 ms timer, so the action runs only after the
' form has been shown. The tick marks the action as started, calls ActionCallback with this form
' and keeps the returned string in ErrorMessage. The caller reads Canceled and ErrorMessage after
' the form closes.
Option Strict On
Option Explicit On

Public Class frmVisioFileStatus

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Holds the string returned by the callback; it stays Nothing when no callback was set.
    ''' </summary>
    Private mvarErrorMessage As String
    Private mvarCanceled As Boolean
    ''' <summary>
    ''' Once set, later VisibleChanged events, such as the one raised by Close, no longer restart
    ''' the timer.
    ''' </summary>
    Private mvarActionStarted As Boolean
    Private mvarActionCallback As VisioFileStatusActionCallback

    Public Property Canceled() As Boolean
        Get
            Return mvarCanceled
        End Get
        Set(ByVal Value As Boolean)
            mvarCanceled = Value
        End Set
    End Property

    Public Property ActionStarted() As Boolean
        Get
            Return mvarActionStarted
        End Get
        Set(ByVal Value As Boolean)
            mvarActionStarted = Value
        End Set
    End Property

    Public Property ErrorMessage() As String
        Get
            Return mvarErrorMessage
        End Get
        Set(ByVal Value As String)
            mvarErrorMessage = Value
        End Set
    End Property

    Public Property ActionCallback() As VisioFileStatusActionCallback
        Get
            Return mvarActionCallback
        End Get
        Set(ByVal Value As VisioFileStatusActionCallback)
            mvarActionCallback = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Canceled is set before Hide, so the owner sees it once the dialog returns.
        Canceled = True
        Hide()
    End Sub

    ''' <summary>
    ''' Runs on every show and hide, so the timer restarts each time until ActionStarted is set.
    ''' </summary>
    Private Sub frmPrintManagerStatus_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If ActionStarted = True Then
            Exit Sub
        Else
            timerStartAction.Interval = 50
            timerStartAction.Start()
        End If
    End Sub

    Private Sub timerStartAction_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerStartAction.Tick
        ' Disabled first so the timer does not fire again while the callback runs.
        timerStartAction.Enabled = False

        ' Set before Close so the resulting VisibleChanged exits early. Close (not Hide) gives the
        ' windows ShowDialog disabled back their Enabled state under Mono too.
        ActionStarted = True
        If Not ActionCallback Is Nothing Then
            ErrorMessage = mvarActionCallback.Invoke(Me)
        End If

        Close()
    End Sub
End Class
