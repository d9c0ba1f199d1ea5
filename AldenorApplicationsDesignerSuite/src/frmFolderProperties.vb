Option Strict On
Option Explicit On

Imports Aldenor.Windows.Forms
Imports Aldenor.Data
Imports System.Windows.Forms
Imports Aldenor.IO

Public Class frmFolderProperties
    Inherits System.Windows.Forms.Form

#Region " Class-wide Declarations "

    Private mfrmProjectExplorer As frmProjectExplorer
    Private mtnFolder As ProjectTreeNode

#End Region

#Region " Constructors/Destructors "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region " Public/Friend Methods "

    Public Sub Init(ByVal frm As frmProjectExplorer, ByVal tnFolder As ProjectTreeNode)

        If frm Is Nothing Or tnFolder Is Nothing Then
            Exit Sub
        End If

        ' Stored before the list is filled, because selecting an item below raises
        ' SelectedIndexChanged, and that handler reads the explorer's image list.
        mfrmProjectExplorer = frm
        mtnFolder = tnFolder

        'Set the initial folder type, if any
        Dim strFolderType As String = tnFolder.FolderType
        Dim tblFolderTypes As DsFolderTypeTable = gDsGlobals.tblFolderTypeTable

        If Not tblFolderTypes Is Nothing Then
            'Fill the combobox and also set the selected item while we go
            For Each row As DataRow In tblFolderTypes.dtFolderTypes.Rows
                Dim strTypeName As String = SwDataRow.GetStringValue(row, "strDescription", "", "")
                Dim strTypeCode As String = SwDataRow.GetStringValue(row, "strCode", "", "")

                ' Shows the code with its description but keeps only the code as the value, so
                ' code "10" with "Drawings" displays "10 - Drawings".
                Dim lbxItem As New SwListBoxItem(strTypeCode & " - " & strTypeName, strTypeCode)
                lbxFolderType.Items.Add(lbxItem)

                ' If no code matches the node's type, no item starts selected.
                If strTypeCode = strFolderType Then
                    lbxFolderType.SelectedItem = lbxItem
                End If
            Next
        End If

        'Set the folder name and type name
        txtFolderName.Text = tnFolder.Text

    End Sub

#End Region

#Region " Private Methods "

    Private Sub SetFolderTypeAttributes(ByVal strFolderType As String)

        ' Needs the explorer stored by Init; the table maps the type code to an index in that
        ' explorer's image list.
        imgIcon.Image = mfrmProjectExplorer.imlFolders.Images(gDsGlobals.tblFolderTypeTable.GetImageIndex(strFolderType, DsFolderTypeTable.FolderImageType.Small))
        txtFilter.Text = gDsGlobals.tblFolderTypeTable.GetFileNameFilter(strFolderType)
        chkIsSystemFolder.Checked = gDsGlobals.tblFolderTypeTable.GetIsSearchDirectory(strFolderType)

    End Sub

#End Region

#Region " Event Handlers & Overrides "

    Private Sub lbxFolderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxFolderType.SelectedIndexChanged

        Dim strFolderType As String = CType(lbxFolderType.SelectedItem, SwListBoxItem).ValueText

        'Set the attributes for the new type
        SetFolderTypeAttributes(strFolderType)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Renames only when the chosen type differs. The new path is the parent path, a backslash, the
    ''' code, then the node text, so "C:\Proj", "10" and "Sheets" give "C:\Proj\10Sheets".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click

        'Get the selected folder type from the list
        Dim strNewFolderType As String = mtnFolder.FolderType
        If lbxFolderType.SelectedItem IsNot Nothing Then strNewFolderType = CType(lbxFolderType.SelectedItem, SwListBoxItem).ValueText

        'If they are the same, there is nothing to change
        If strNewFolderType <> mtnFolder.FolderType Then

            'Get the current directory name
            Dim strOldDirectory As String = mtnFolder.FolderActualFullPath()

            'Get the new directory name in case we need the new name
            Dim strNewDirectory As String = mtnFolder.ParentProjectTreeNode.FolderActualFullPath() & _
                "\" & strNewFolderType & mtnFolder.text

            'If there is not folder type prefix, then warn them they are going to be adding 
            '  one, and modifying the folder name on disk.
            Dim blnRename As Boolean = True
            ' The prompt appears only for folders without a prefix; folders that have one are
            ' renamed without asking.
            If Not mtnFolder.HasFolderTypePrefix Then
                If MessageBox.Show( _
                    "This folder was created outside of Designer Suite 2005, and does not have a Folder Type Code " & _
                        "prefix on its name.  If you change its folder type, the folder will be renamed " & _
                        "with the two digits '" & strNewFolderType & "' added to the front of the folder name.  If this " & _
                        "folder is part of another application's project files (such as WorkPlace Tech) this may be " & _
                        "a problem for that application." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        "Continue and rename the folder?", _
                    "Designer Suite 2005", _
                    MessageBoxButtons.OKCancel, _
                    MessageBoxIcon.Exclamation) = DialogResult.Cancel Then

                    ' Declining skips the rename and the type change, but the dialog still closes
                    ' with OK.
                    blnRename = False
                End If

            End If

            ' The disk move comes first so that a failed move leaves the node and its type
            ' unchanged.
            If blnRename Then
                'Now, first try moving the folder on disk
                Dim strMessage As String = Aldenor.IO.SwDirectory.DirectoryMove(strOldDirectory, strNewDirectory)

                'If there was an error, display it and leave
                If strMessage <> "" Then
                    ' A non-empty string from DirectoryMove is its error text; the form stays open
                    ' so another choice can be made.
                    MessageBox.Show(strMessage, "Unable to Change Folder Type", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                'Next, set the folder type and name in the tree node, and the database
                mtnFolder.FolderType = strNewFolderType
                ' The actual name is the type code followed by the displayed text, which matches
                ' the new path on disk.
                mtnFolder.FolderActualName = strNewFolderType & mtnFolder.Text
                mtnFolder.SetNormalImages()

                'Finally, we do not need to update the subfolders in the project because the
                '  MoveDirectory will change them in the process, and we know that there are
                '  no subfolders with Folder Type prefixes in the physical directory yet (because
                '  the parent folder did not have a Folder Type prefix before now).
            End If

        End If

        'Set the dialog result and hide the form
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Hide()

    End Sub

#End Region

End Class
