Option Strict On
Option Explicit On

Partial Public Class DsGlobals

    Partial Public Class DsApplication

        Private mvarProjectExplorerForm As IProjectExplorerForm

        ''' <summary>
        ''' The main window, which sets itself here when it loads.
        ''' </summary>
        Public Property ProjectExplorerForm() As IProjectExplorerForm
            Get
                Return mvarProjectExplorerForm
            End Get
            Set(ByVal Value As IProjectExplorerForm)
                mvarProjectExplorerForm = Value
            End Set
        End Property

    End Class

End Class
