''' <summary>
''' What the project's dialogs use of the main window: its project tree, folder/file clipboard and
''' most recently used project list.
''' </summary>
Public Interface IProjectExplorerForm

    ReadOnly Property ProjectTreeView() As System.Windows.Forms.TreeView
    Property ClipboardFolder() As ProjectTreeNode
    Property ClipboardFile() As String
    Property ClipboardStatus() As frmProjectExplorer.ClipboardStatusType
    Sub ClipboardUpdateMenusAndButtons()
    Sub MruAddFile(ByVal strFile As String)
    Function MruRetrieveFile(ByVal intMRU As Integer) As String

End Interface
