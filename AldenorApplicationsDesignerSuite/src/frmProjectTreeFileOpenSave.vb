Option Strict Off
Option Explicit On

Imports System.Windows.Forms

''' <summary>
''' An open/save dialog over the project tree: the folders are those of the main window's tree,
''' the list shows the chosen folder's files that match the filter, and FileName is the full path
''' of the file picked (OpenFile) or named (Save, SaveAs, SaveFile) in that folder.
''' </summary>
Partial Public Class frmProjectTreeFileOpenSave

    ''' <summary>
    ''' OpenFile is the only mode that requires the chosen file to exist. In the code shown, Save,
    ''' SaveAs and SaveFile behave alike: the button reads "Save", and an existing file needs
    ''' confirmation before it is replaced.
    ''' </summary>
    Public Enum OpenSaveMode
        OpenFile
        Save
        SaveAs
        SaveFile
    End Enum

    Dim mvarMode As OpenSaveMode
    ''' <summary>
    ''' The pattern stays "*.*" when the filter has neither a "|" nor a "(...)" pair, so every file
    ''' in the folder is listed.
    ''' </summary>
    Dim mvarPattern As String = "*.*"
    Dim mvarDefaultExt As String = ""
    Dim mvarFileName As String = ""

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The full path chosen; empty until OK.
    ''' </summary>
    Public ReadOnly Property FileName() As String
        Get
            FileName = mvarFileName
        End Get
    End Property

    ''' <summary>
    ''' Keeps the dialog in the folder it starts in.
    ''' </summary>
    Public WriteOnly Property DontAllowUserToChangeFolder() As Boolean
        Set(ByVal Value As Boolean)
            tvFolders.Enabled = Not Value
        End Set
    End Property

    ''' <summary>
    ''' strFilter is "Text (*.ext)|*.ext" or just "Text (*.ext)". The dialog starts in tnStartNode's
    ''' folder, else in strStartFolder, else in the project root.
    ''' </summary>
    Public Sub Initialize(ByVal tvProjectTree As TreeView, ByVal enmMode As OpenSaveMode, ByVal strTitle As String, _
            ByVal strFileName As String, ByVal strFilter As String, ByVal strDefaultExt As String, _
            ByVal strStartFolder As String, ByVal tnStartNode As ProjectTreeNode)

        Dim tnSource As TreeNode
        Dim tnStart As TreeNode = Nothing

        mvarMode = enmMode
        Me.Text = strTitle
        txtFileName.Text = strFileName
        ' Appending "|" means IndexOf always finds one, so the label is the text before the first
        ' "|", or the whole filter. For example, "Drawings (*.vsd)|*.vsd" gives the label
        ' "Drawings (*.vsd)" and the pattern "*.vsd". "Drawings (*.vsd)" alone also gives "*.vsd",
        ' taken from between the parentheses.
        lblFilter.Text = Aldenor.Types.SwString.StrLeft(strFilter, (strFilter & "|").IndexOf("|"))
        If strFilter.IndexOf("|") >= 0 Then
            mvarPattern = strFilter.Substring(strFilter.IndexOf("|") + 1)
        ElseIf strFilter.IndexOf("(") >= 0 AndAlso strFilter.IndexOf(")") > strFilter.IndexOf("(") Then
            mvarPattern = strFilter.Substring(strFilter.IndexOf("(") + 1, strFilter.IndexOf(")") - strFilter.IndexOf("(") - 1)
        End If
        mvarDefaultExt = strDefaultExt
        ' "vsd" becomes ".vsd". An empty default stays empty, so btnOK_Click then adds no
        ' extension.
        If mvarDefaultExt <> "" AndAlso Not mvarDefaultExt.StartsWith(".") Then mvarDefaultExt = "." & mvarDefaultExt
        If enmMode = OpenSaveMode.OpenFile Then btnOK.Text = "Open" Else btnOK.Text = "Save"

        ' The folders are rebuilt as plain copies whose Tag holds the full path, so selecting here
        ' never changes the selection in the main tree.
        tvFolders.Nodes.Clear()
        For Each tnSource In tvProjectTree.Nodes
            tvFolders.Nodes.Add(CopyFolderNode(tnSource))
        Next

        ' A start node takes precedence over strStartFolder. If neither matches, the first root
        ' node is used.
        If Not tnStartNode Is Nothing Then
            tnStart = FindFolderNode(tvFolders.Nodes, tnStartNode.FolderActualFullPath())
        ElseIf strStartFolder <> "" Then
            tnStart = FindFolderNode(tvFolders.Nodes, strStartFolder)
        End If
        If tnStart Is Nothing AndAlso tvFolders.Nodes.Count > 0 Then tnStart = tvFolders.Nodes(0)
        If Not tnStart Is Nothing Then
            tnStart.EnsureVisible()
            tvFolders.SelectedNode = tnStart
            ' The list is filled here explicitly, so it is populated whether or not setting
            ' SelectedNode raised AfterSelect.
            lvFiles_Populate()
        End If
    End Sub

    Private Function CopyFolderNode(ByVal tnSource As TreeNode) As TreeNode
        Dim tnCopy As New TreeNode(tnSource.Text)
        Dim tnChild As TreeNode

        ' A node that is not a ProjectTreeNode keeps a Nothing tag. CStr turns that into "", so
        ' SelectedFolder reports no folder and OK refuses it.
        If TypeOf tnSource Is ProjectTreeNode Then tnCopy.Tag = CType(tnSource, ProjectTreeNode).FolderActualFullPath()
        For Each tnChild In tnSource.Nodes
            tnCopy.Nodes.Add(CopyFolderNode(tnChild))
        Next
        Return tnCopy
    End Function

    Private Function FindFolderNode(ByVal nodes As TreeNodeCollection, ByVal strFolder As String) As TreeNode
        Dim tn As TreeNode
        Dim tnFound As TreeNode

        ' The search is depth-first and the first match wins. The comparison ignores case. Only
        ' the searched path loses trailing backslashes; stored tags are compared as they are.
        strFolder = strFolder.TrimEnd("\"c)
        For Each tn In nodes
            If String.Compare(CStr(tn.Tag), strFolder, True) = 0 Then Return tn
            tnFound = FindFolderNode(tn.Nodes, strFolder)
            If Not tnFound Is Nothing Then Return tnFound
        Next
        Return Nothing
    End Function

    Private Function SelectedFolder() As String
        If tvFolders.SelectedNode Is Nothing Then Return ""
        Return CStr(tvFolders.SelectedNode.Tag)
    End Function

    Private Sub lvFiles_Populate()
        Dim strFile As String

        lvFiles.Items.Clear()
        ' GetFiles lists only the folder's own files, not those in subfolders. Only names are
        ' shown, because btnOK_Click joins them back onto SelectedFolder.
        If SelectedFolder() = "" OrElse Not System.IO.Directory.Exists(SelectedFolder()) Then Exit Sub
        For Each strFile In System.IO.Directory.GetFiles(SelectedFolder(), mvarPattern)
            lvFiles.Items.Add(System.IO.Path.GetFileName(strFile))
        Next
    End Sub

    Private Sub tvFolders_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvFolders.AfterSelect
        lvFiles_Populate()
    End Sub

    Private Sub lvFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFiles.SelectedIndexChanged
        ' Picking an item replaces whatever name was typed.
        If lvFiles.SelectedItems.Count > 0 Then txtFileName.Text = lvFiles.SelectedItems(0).Text
    End Sub

    Private Sub lvFiles_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvFiles.DoubleClick
        ' A double-click goes through every check that OK applies, including the existence check
        ' and the replace prompt.
        btnOK_Click(sender, e)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only a name is taken: the folder is the one chosen in the tree.
        Dim strName As String = System.IO.Path.GetFileName(txtFileName.Text.Trim())
        Dim strFullPath As String

        If strName = "" OrElse SelectedFolder() = "" Then
            MessageBox.Show("Please choose a folder and enter a file name.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The default extension is added only when the name has none. "Pump" with ".vsd" becomes
        ' "Pump.vsd", while "Pump.txt" is kept as it is.
        If System.IO.Path.GetExtension(strName) = "" Then strName = strName & mvarDefaultExt
        strFullPath = SelectedFolder() & "\" & strName

        If mvarMode = OpenSaveMode.OpenFile Then
            If Not System.IO.File.Exists(strFullPath) Then
                MessageBox.Show("'" & strName & "' does not exist in this folder.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        ElseIf System.IO.File.Exists(strFullPath) Then
            ' Answering No leaves the dialog open with nothing chosen.
            If MessageBox.Show("'" & strName & "' already exists. Do you want to replace it?", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then Exit Sub
        End If

        ' FileName is set only here, so it stays "" if the dialog is cancelled.
        mvarFileName = strFullPath
        Me.DialogResult = DialogResult.OK
        ' The form is hidden rather than closed, so the caller can still read FileName after
        ' ShowDialog returns.
        Me.Hide()
    End Sub

End Class
