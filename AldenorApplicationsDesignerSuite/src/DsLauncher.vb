Option Strict On
Option Explicit On

Imports System.Xml

''' <summary>
''' An Aldenor Studio launch file (.dslaunch): the project's .ds2 file and the folder tree to show,
''' each folder at a fixed path, e.g.
''' &lt;DsLaunch Ds2File="C:\Jobs\Plant\Plant.ds2"&gt;
'''   &lt;Folder Name="Plant" Path="C:\Jobs\Plant"&gt;&lt;Folder Name="01Plans" Path="D:\Plans" /&gt;&lt;/Folder&gt;
''' &lt;/DsLaunch&gt;
''' </summary>
Public Class DsLauncher

    Private mvarDs2FileFullPath As String = ""
    Private mvarRootFolder As DsLauncherFolder

    Public ReadOnly Property Ds2FileFullPath() As String
        Get
            Return mvarDs2FileFullPath
        End Get
    End Property

    Public Function RootFolder() As DsLauncherFolder
        Return mvarRootFolder
    End Function

    ''' <summary>
    ''' Reads the launch file. Returns "" or the reason it could not be read.
    ''' </summary>
    Public Function Initialize(ByVal strLaunchFileName As String) As String
        Dim xmlDoc As New XmlDocument
        Try
            xmlDoc.Load(strLaunchFileName)
        Catch ex As Exception
            Return ex.Message
        End Try
        Dim xmlRoot As XmlElement = xmlDoc.DocumentElement
        mvarDs2FileFullPath = xmlRoot.GetAttribute("Ds2File")
        If mvarDs2FileFullPath = "" Then Return "The launch file names no project (.ds2) file."
        Dim xmlFolder As XmlElement = TryCast(xmlRoot.SelectSingleNode("Folder"), XmlElement)
        If xmlFolder Is Nothing Then Return "The launch file names no project folder."
        mvarRootFolder = New DsLauncherFolder(xmlFolder)
        Return ""
    End Function

End Class

''' <summary>
''' One folder of a DsLauncher tree and the tree node made for it.
''' </summary>
Public Class DsLauncherFolder

    Private mvarName As String
    Private mvarFullPath As String
    Private mvarChildFolders As New List(Of DsLauncherFolder)
    Private mvarTreeNode As ProjectTreeNode

    Public Sub New(ByVal xmlFolder As XmlElement)
        mvarName = xmlFolder.GetAttribute("Name")
        mvarFullPath = xmlFolder.GetAttribute("Path")
        For Each xmlChild As XmlNode In xmlFolder.SelectNodes("Folder")
            mvarChildFolders.Add(New DsLauncherFolder(CType(xmlChild, XmlElement)))
        Next
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return mvarName
        End Get
    End Property

    Public ReadOnly Property FullPath() As String
        Get
            Return mvarFullPath
        End Get
    End Property

    Public ReadOnly Property ChildFolders() As List(Of DsLauncherFolder)
        Get
            Return mvarChildFolders
        End Get
    End Property

    Public Property TreeNode() As ProjectTreeNode
        Get
            Return mvarTreeNode
        End Get
        Set(ByVal Value As ProjectTreeNode)
            mvarTreeNode = Value
        End Set
    End Property

End Class
