Option Strict On
Option Explicit On

Partial Public Class DsGlobals

    ''' <summary>
    ''' The open project: its .ds2 file, the folders derived from it, and its properties
    ''' (tblProperties of the .ds2).
    ''' </summary>
    Public Class DsProjectInfo

        ''' <summary>
        ''' Initialised to "" so the path is not Nothing until a caller assigns it.
        ''' </summary>
        Private mvarDs2FileFullPath As String = ""
        Private mvarIsProjectOpen As Boolean
        Private mvarIsProjectChanged As Boolean
        Private mvarRootTreeNode As ProjectTreeNode
        Private mvarDsLauncher As DsLauncher

        Public ProjectName As String = ""
        Public ProjectNumber As String = ""
        Public ProjectOwner As String = ""
        Public ProjectAddress1 As String = ""
        Public ProjectAddress2 As String = ""
        Public ProjectEngineer As String = ""
        Public ProjectContractor As String = ""
        Public ProjectArchitect As String = ""
        Public ProjectCreatedBy As String = ""
        ''' <summary>
        ''' Now.Date drops the time of day and is taken when the DsProjectInfo is made, so a fresh
        ''' DsGlobals carries the day it was created unless the field is overwritten.
        ''' </summary>
        Public ProjectCreatedOn As Date = Now.Date

        Public Property Ds2FileFullPath() As String
            Get
                Return mvarDs2FileFullPath
            End Get
            Set(ByVal Value As String)
                ' Only the path is stored; IsProjectOpen, IsProjectChanged, the root node and the
                ' property fields keep their old values, so callers update them separately.
                mvarDs2FileFullPath = Value
            End Set
        End Property

        ''' <summary>
        ''' The folder holding the .ds2 file, without a trailing backslash.
        ''' </summary>
        Public ReadOnly Property ProjectRootPath() As String
            Get
                Return Aldenor.IO.SwFile.FileSpecPath(mvarDs2FileFullPath, False)
            End Get
        End Property

        Public ReadOnly Property ProjectDbFullPath() As String
            Get
                ' ProjectRootPath has no trailing backslash, hence the leading "\":
                ' "C:\Jobs\Plant\Plant.ds2" gives "C:\Jobs\Plant\Project Database.mdb".
                Return ProjectRootPath & "\Project Database.mdb"
            End Get
        End Property

        Public Property IsProjectOpen() As Boolean
            Get
                Return mvarIsProjectOpen
            End Get
            Set(ByVal Value As Boolean)
                ' A plain flag with no side effects; nothing here resets the project fields when
                ' it turns False.
                mvarIsProjectOpen = Value
            End Set
        End Property

        Public Property IsProjectChanged() As Boolean
            Get
                Return mvarIsProjectChanged
            End Get
            Set(ByVal Value As Boolean)
                mvarIsProjectChanged = Value
            End Set
        End Property

        Public Property RootTreeNode() As ProjectTreeNode
            Get
                Return mvarRootTreeNode
            End Get
            Set(ByVal Value As ProjectTreeNode)
                ' Held only as a reference; the node is not checked against the .ds2 path.
                mvarRootTreeNode = Value
            End Set
        End Property

        ''' <summary>
        ''' Set when the project was opened from an Aldenor Studio .dslaunch file.
        ''' </summary>
        Public Property DsLauncher() As DsLauncher
            Get
                Return mvarDsLauncher
            End Get
            Set(ByVal Value As DsLauncher)
                mvarDsLauncher = Value
            End Set
        End Property

    End Class

End Class
