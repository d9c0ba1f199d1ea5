' Edits a tree of areas, with systems and subsystems hung beneath them, loads it from the project
' database and writes it back. On load, an empty root area named after the project is built first.
' Area rows are read next, then system rows, which find their area nodes in that tree, so the load
' order matters. The tree view wrapper raises menu, clipboard, selection and drag events, and the
' form handles them to limit each operation by node type. On OK, every area row is deleted and
' rewritten by a depth-first walk with a running display-order counter that also updates system
' rows. Toolbar actions, context-menu popups and Typical Of edits set the shared dirty flag, which
' Cancel checks before discarding.
Imports Aldenor.Types
Imports Aldenor.Windows.Forms
Imports Aldenor.Data
Imports Aldenor.IO

Public Class frmSiteManager

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

''' <summary>
''' Assigned in the Load handler; until then no wrapper events reach the handlers below.
''' </summary>
Private WithEvents mvarTreeViewWrapper As SwTreeViewWrapper
Private WithEvents mvarTypicalOfTextboxWrapper As SwTextboxWrapper

''' <summary>
''' Assigning through this setter replaces the WithEvents field, so the Handles clauses below follow
''' the new wrapper.
''' </summary>
Public Property TreeViewWrapper() As SwTreeViewWrapper
Get
TreeViewWrapper = mvarTreeViewWrapper
End Get
Set(ByVal value As SwTreeViewWrapper)
mvarTreeViewWrapper = value
End Set
End Property

''' <summary>
''' Assumes the tree holds at least one node; CreateNewTree leaves exactly one root area.
''' </summary>
Private Function TreeViewRoot() As SiteManagerTreeNode
Return CType(TreeView1.Nodes(0), SiteManagerTreeNode)
End Function

''' <summary>
''' Gives Nothing when no node is selected.
''' </summary>
Private Function TreeViewSelectedNode() As SiteManagerTreeNode
Return CType(TreeView1.SelectedNode, SiteManagerTreeNode)
End Function

Public Overridable Property TypicalOfTextboxWrapper() As SwTextboxWrapper
Get
TypicalOfTextboxWrapper = mvarTypicalOfTextboxWrapper
End Get
Set(ByVal Value As SwTextboxWrapper)
mvarTypicalOfTextboxWrapper = Value
End Set
End Property

''' <summary>
''' Only the Cancel button reads this; OK saves without looking at it.
''' </summary>
Public Overridable Property Dirty() As Boolean
Get
Dirty = mvarDirty
End Get
Set(ByVal Value As Boolean)
mvarDirty = Value
End Set
End Property

''' <summary>
''' These values are stored as toolbar button tags, cast back in the ButtonClick handler and passed
''' to SwToolbar.GetButton to reach a button.
''' </summary>
Public Enum ToolbarButtonTags
Separator = 0
Cut = 3
Copy = 4
Paste = 5
MoveUp = 6
MoveDown = 7
AddNode = 8
Delete = 9
End Enum

Private mcollImageTags As New Collection
Private mvarDirty As Boolean
''' <summary>
''' Loaded once by LoadCursors and handed to the drag events for each node type.
''' </summary>
Private mcurClosedFolderCursor As Cursor
Private mcurVisioFileCursor As Cursor
Private mcurExcelFileCursor As Cursor

Private Sub frmSiteManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
gDsGlobals.LoadDialogParametersFromIni(Me)

TreeView1.ImageList = ImageList1
ImageList1.TransparentColor = System.Drawing.Color.Red

Dim SwTreeViewWrapperFlags As SwTreeViewWrapperFlags = SwTreeViewWrapperFlags.Add Or SwTreeViewWrapperFlags.Copy Or SwTreeViewWrapperFlags.Cut Or SwTreeViewWrapperFlags.Delete Or SwTreeViewWrapperFlags.MoveUpDown Or SwTreeViewWrapperFlags.Paste Or _
  SwTreeViewWrapperFlags.Rename

' The wrapper must exist before LoadImages, which registers its images through it.
TreeViewWrapper = New SwTreeViewWrapper(TreeView1, ContextMenu1, SwTreeViewWrapperFlags, GetType(SiteManagerTreeNode))
LoadImages(ImageList1)
LoadCursors()
ToolbarInitialize()

' The box accepts only positive integers; the range messages below are what it reports otherwise.
TypicalOfTextboxWrapper = New SwTextboxWrapper(txtTypicalOf, SwTextboxWrapper.SwTextboxValidationType.AllowPositiveInt, -1)
TypicalOfTextboxWrapper.RangeErrorTitle = "Site Manager"
TypicalOfTextboxWrapper.RangeErrorMessage = "Typical Of Value must be at least 1"

' SaveAreaTree first deletes every area row, so disabling OK keeps a partly loaded tree from being
' saved over the stored areas.
Dim strLoadErrMsg As String = LoadAreaTree()
If strLoadErrMsg <> "" Then
MessageBox.Show("Unable to load areas: " + strLoadErrMsg, "Site Manager", MessageBoxButtons.OK, MessageBoxIcon.Error)
btnOK.Enabled = False
End If
' Must follow LoadAreaTree, because each system looks up its area node by id in the tree already
' built.
LoadSystems()

' Expanding and selecting between BeginUpdate and EndUpdate lets the tree repaint once rather than
' for every node.
TreeView1.BeginUpdate()
TreeView1.ExpandAll()
TreeView1.SelectedNode = TreeViewRoot()
TreeViewRoot.EnsureVisible()
TreeView1.EndUpdate()
End Sub

''' <summary>
''' The image keys are spelled the same as the node type names.
''' </summary>
Private Sub LoadImages(ByVal imgList As ImageList)
TreeViewWrapper.LoadImageFromAssembly("FolderClosed.bmp", "Area")
TreeViewWrapper.LoadImageFromAssembly("VisioFile.bmp", "VisioSystem")
TreeViewWrapper.LoadImageFromAssembly("VisioFileSmaller.bmp", "VisioSubSystem")
TreeViewWrapper.LoadImageFromAssembly("ExcelFile.bmp", "ExcelSystem")
TreeViewWrapper.LoadImageFromAssembly("ExcelFileSmaller.bmp", "ExcelSubSystem")
End Sub

Private Sub LoadCursors()
mcurClosedFolderCursor = New Cursor(Aldenor.Types.SwReflection.GetAssemblyResourceAsStream("FolderClosedCursor.cur", ""))
mcurVisioFileCursor = New Cursor(Aldenor.Types.SwReflection.GetAssemblyResourceAsStream("VisioFileCursor.cur", ""))
mcurExcelFileCursor = New Cursor(Aldenor.Types.SwReflection.GetAssemblyResourceAsStream("ExcelFileCursor.cur", ""))
End Sub

Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
Dim frmTmp As New frmRtfFileWindow
frmTmp.Text = "Site Manager - Designer Suite 2005"
frmTmp.LoadFromResource("HelpSiteManager.rtf")
frmTmp.Show()
End Sub

''' <summary>
''' On a save error the form stays open with the edits intact, so the user can try again.
''' </summary>
Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
Dim strTmp As String

strTmp = SaveAreaTree()
If strTmp <> "" Then
MessageBox.Show("Unable to save changes: " + strTmp, "Site Manager", MessageBoxButtons.OK, MessageBoxIcon.Error)
Else
Me.Close()
End If

End Sub

''' <summary>
''' Prompts only when something has set Dirty; otherwise the form closes at once.
''' </summary>
Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
If Me.Dirty Then
If MessageBox.Show("Close the Site Manager and discared any changes you have made?", "Site Manager", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
	Me.Close()
End If
Else
Me.Close()
End If
End Sub

''' <summary>
''' Buttons carry ToolbarButtonTags values as tags; the Typical Of label and box are then placed
''' just right of the last button.
''' </summary>
Private Sub ToolbarInitialize()
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.AddNode, "ToolbarAdd.bmp", "Add New Area", True)
SwToolbar.AddSeparator(tbrToolbar)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Cut, "ToolbarCut.bmp", "Cut", True)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Copy, "ToolbarCopy.bmp", "Copy", True)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Paste, "ToolbarPaste.bmp", "Paste", True)
SwToolbar.AddSeparator(Me.tbrToolbar)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.Delete, "ToolbarDelete.bmp", "Delete Area", True)
SwToolbar.AddSeparator(Me.tbrToolbar)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.MoveUp, "ToolbarMoveUp.bmp", "Move Node Up", True)
SwToolbar.AddButton(Me.tbrToolbar, ToolBarButtonStyle.PushButton, ToolbarButtonTags.MoveDown, "ToolbarMoveDown.bmp", "Move Node Down", True)

Dim rect As Drawing.Rectangle = Me.tbrToolbar.Buttons(Me.tbrToolbar.Buttons.Count - 1).Rectangle
Me.lblTypicalOf.Left = rect.Right + 10
' Centres the label in the toolbar with integer division, e.g. toolbar height 28 and label height
' 13 give a top of 7.
Me.lblTypicalOf.Top = (Me.tbrToolbar.Height - Me.lblTypicalOf.Height) \ 2

Me.txtTypicalOf.Left = lblTypicalOf.Left + Me.lblTypicalOf.Width + 3
Me.txtTypicalOf.Top = (Me.tbrToolbar.Height - Me.txtTypicalOf.Height) \ 2
End Sub

Private Sub tbrToolbar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbrToolbar.ButtonClick
Dim intUbound As Integer
Dim strErrMsg As String

' Dirty is set before any action runs, so it is set even when Paste exits early or nothing
' changes.
Me.mvarDirty = True
Select Case CType(e.Button.Tag, ToolbarButtonTags)
Case ToolbarButtonTags.AddNode
	AddAreaNode(Me.TreeView1.SelectedNode)
Case ToolbarButtonTags.Cut
	Me.TreeViewWrapper.ClipboardCut(Me.TreeView1.SelectedNode)
Case ToolbarButtonTags.Copy
	Me.TreeViewWrapper.ClipboardCopy(Me.TreeView1.SelectedNode)
Case ToolbarButtonTags.Paste
	Dim tnTarget As SiteManagerTreeNode = CType(Me.TreeView1.SelectedNode, SiteManagerTreeNode)
	If tnTarget Is Nothing OrElse Me.TreeViewWrapper.ClipboardTreeNode Is Nothing Then
		Exit Sub
	End If

	' A pasted area goes just after the target's last area child, so areas stay ahead of systems;
	' e.g. area children at indexes 0 and 1 followed by systems give index 2. Otherwise the index
	' stays -1.
	intUbound = -1
	If (CType(Me.TreeViewWrapper.ClipboardTreeNode, SiteManagerTreeNode)).NodeType = SiteManagerTreeNodeType.Area Then
		Dim tnLastAreaChild As SiteManagerTreeNode = tnTarget.FindLastAreaChild

		If Not tnLastAreaChild Is Nothing Then
			intUbound = tnLastAreaChild.Index + 1
		End If
	End If
	Me.TreeViewWrapper.ClipboardPaste(Me.TreeView1.SelectedNode, strErrMsg, intUbound)
	If Not strErrMsg = "" Then
		MessageBox.Show(strErrMsg, "Site Manager", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	End If
' BeforeDelete records the parent before the wrapper removes the node; AfterDelete runs only if
' DeleteNode reports that the node was deleted.
Case ToolbarButtonTags.Delete
	Dim tnToBeDeleted As SiteManagerTreeNode = TreeView1.SelectedNode
	Me.BeforeDelete(tnToBeDeleted)
	If TreeViewWrapper.DeleteNode(Me.TreeView1.SelectedNode, "") Then
		AfterDelete(tnToBeDeleted)
	End If
Case ToolbarButtonTags.MoveUp
	TreeViewWrapper.MoveNodeUp(True)
Case ToolbarButtonTags.MoveDown
	TreeViewWrapper.MoveNodeDown(True)
End Select
End Sub

''' <summary>
''' Context-menu Add goes through AddAreaNode, as the toolbar does, so new areas land after the last
''' area child; Cancel is then set on the event.
''' </summary>
Private Sub mvarTreeViewWrapper_MenuAddNode(ByVal sender As Object, ByVal e As SwTreeViewWrapperAddNodeEventArgs) Handles mvarTreeViewWrapper.MenuAddNode
AddAreaNode(e.SelectedNode)
e.Cancel = True
End Sub

''' <summary>
''' An empty name cancels the edit. A forbidden character, which includes the "." used to join full
''' area paths, also cancels it. A name longer than 30 characters is cut to its first 30 and kept,
''' so a 35-character name keeps characters 1 to 30.
''' </summary>
Private Sub mvarTreeViewWrapper_AfterLabelEdit(ByVal sender As Object, ByVal e As SwTreeViewWrapperLabelEditEventArgs) Handles mvarTreeViewWrapper.AfterLabelEdit
If e.CurrentLabelText.Length = 0 Then
e.Cancel = True
Else
Const strForbiddenChars As String = ".\/[]'""!$*"
If SwString.StrContainsAnyCharInSet(e.CurrentLabelText, strForbiddenChars) Then
	MessageBox.Show("The area name cannot contain any of the following characters: " & strForbiddenChars, "Site Manager", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	e.Cancel = True
ElseIf e.CurrentLabelText.Length > 30 Then
	MessageBox.Show("The area name cannot be longer than 30 characters", "Site Manager", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
	e.CurrentLabelText = Aldenor.Types.SwString.StrLeft(e.CurrentLabelText, 30)
End If
End If
End Sub

''' <summary>
''' The root area cannot be cut, copied, renamed or deleted. Systems keep only Cut among the items
''' hidden here. Subsystems get no menu at all.
''' </summary>
Private Sub mvarTreeViewWrapper_MenuPopup(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.MenuPopup
Me.mvarDirty = True
Dim tnSelected As SiteManagerTreeNode = e.SelectedNode
Select Case tnSelected.NodeType
Case SiteManagerTreeNodeType.Area
	If tnSelected.Parent Is Nothing Then
		Me.TreeViewWrapper.MenuItemCut.Visible = False
		Me.TreeViewWrapper.MenuItemCopy.Visible = False
		Me.TreeViewWrapper.MenuItemRename.Visible = False
		Me.TreeViewWrapper.MenuItemDelete.Visible = False
	End If
Case SiteManagerTreeNodeType.VisioSystem, SiteManagerTreeNodeType.ExcelSystem
	Me.TreeViewWrapper.MenuItemAddNode.Visible = False
	Me.TreeViewWrapper.MenuItemCopy.Visible = False
	Me.TreeViewWrapper.MenuItemPaste.Visible = False
	Me.TreeViewWrapper.MenuItemRename.Visible = False
	Me.TreeViewWrapper.MenuItemDelete.Visible = False
Case SiteManagerTreeNodeType.VisioSubSystem, SiteManagerTreeNodeType.ExcelSubSystem
	e.Cancel = True
End Select
End Sub

''' <summary>
''' Moving is offered only for subsystem nodes, and only when the wrapper also reports that a move
''' in that direction is possible.
''' </summary>
Private Sub mvarTreeViewWrapper_UpdateMoveUpDownControls(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.UpdateMoveUpDownControls
Dim tnSelected As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
Dim blnMoveUpEnabled As Boolean = tnSelected IsNot Nothing AndAlso mvarTreeViewWrapper.MoveNodeUpEnabled AndAlso tnSelected.IsSiteManagerSubSystemNode
Dim blnMoveDownEnabled As Boolean = tnSelected IsNot Nothing AndAlso mvarTreeViewWrapper.MoveNodeDownEnabled AndAlso tnSelected.IsSiteManagerSubSystemNode

SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.MoveUp).Enabled = blnMoveUpEnabled
SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.MoveDown).Enabled = blnMoveDownEnabled
End Sub

''' <summary>
''' Each button needs both the wrapper's clipboard bit and the node-type rule. For example, with the
''' root selected only Add and Paste can be enabled. A system node can be cut but never copied, and
''' a subsystem node can do neither.
''' </summary>
Private Sub mvarTreeViewWrapper_UpdateClipboardControls(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.UpdateClipboardControls
Dim tnSelected As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
Dim swClipboardControlsEnabled As SwTreeViewWrapperClipboardControls = mvarTreeViewWrapper.ClipboardControlsEnabled

Dim blnIsRoot As Boolean = tnSelected IsNot Nothing AndAlso tnSelected.Parent Is Nothing

Dim blnAddNodeEnabled As Boolean = tnSelected IsNot Nothing AndAlso tnSelected.NodeType = SiteManagerTreeNodeType.Area
Dim blnDeleteEnabled As Boolean = tnSelected IsNot Nothing AndAlso tnSelected.NodeType = SiteManagerTreeNodeType.Area AndAlso Not blnIsRoot
Dim blnCutEnabled As Boolean = tnSelected IsNot Nothing AndAlso (CInt(swClipboardControlsEnabled) And SwTreeViewWrapperClipboardControls.Cut) > 0 AndAlso Not tnSelected.IsSiteManagerSubSystemNode AndAlso Not blnIsRoot
Dim blnCopyEnabled As Boolean = tnSelected IsNot Nothing AndAlso (CInt(swClipboardControlsEnabled) And SwTreeViewWrapperClipboardControls.Copy) > 0 AndAlso tnSelected.NodeType = SiteManagerTreeNodeType.Area AndAlso Not blnIsRoot
Dim blnPasteEnabled As Boolean = tnSelected IsNot Nothing AndAlso (CInt(swClipboardControlsEnabled) And SwTreeViewWrapperClipboardControls.Paste) > 0 AndAlso tnSelected.NodeType = SiteManagerTreeNodeType.Area

SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.AddNode).Enabled = blnAddNodeEnabled
SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.Delete).Enabled = blnDeleteEnabled
SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.Cut).Enabled = blnCutEnabled
SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.Copy).Enabled = blnCopyEnabled
SwToolbar.GetButton(Me.tbrToolbar, ToolbarButtonTags.Paste).Enabled = blnPasteEnabled
End Sub

''' <summary>
''' Typical Of is editable only on system or subsystem nodes that are not implied systems. Renaming
''' is allowed only on areas other than the root.
''' </summary>
Private Sub mvarTreeViewWrapper_AfterItemSelect(ByVal sender As Object, ByVal e As SwTreeViewWrapperEventArgs) Handles mvarTreeViewWrapper.AfterItemSelect
Dim tnSelected As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
Dim blnEnabled As Boolean = tnSelected.NodeType <> SiteManagerTreeNodeType.Area AndAlso Not tnSelected.IsImpliedSystem
Me.lblTypicalOf.Enabled = blnEnabled
Me.txtTypicalOf.Enabled = blnEnabled
If blnEnabled Then
Me.txtTypicalOf.Text = tnSelected.TypicalOf
End If

If tnSelected.NodeType = SiteManagerTreeNodeType.Area AndAlso tnSelected.Parent IsNot Nothing Then
Me.TreeView1.LabelEdit = True
Else
Me.TreeView1.LabelEdit = False
End If
End Sub

''' <summary>
''' Applies the same destination-index rule as the toolbar Paste, so menu pastes of areas also land
''' after the last area child.
''' </summary>
Private Sub mvarTreeViewWrapper_BeforeMenuPaste(ByVal sender As Object, ByVal e As Aldenor.Windows.Forms.SwTreeViewWrapperPasteEventArgs) Handles mvarTreeViewWrapper.BeforeMenuPaste
Dim tnTarget As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
If CType(mvarTreeViewWrapper.ClipboardTreeNode, SiteManagerTreeNode).NodeType = SiteManagerTreeNodeType.Area Then
Dim tnLastAreaChild As SiteManagerTreeNode = tnTarget.FindLastAreaChild

If Not tnLastAreaChild Is Nothing Then
	e.DestinationIndex = tnLastAreaChild.Index + 1
End If
End If
End Sub
''' <summary>
''' Set by BeforeDelete and read by AfterDelete; the toolbar and the menu delete paths both go
''' through this pair.
''' </summary>
Private mvarTreeNodeToBeDeletedParent As SiteManagerTreeNode

Private Sub BeforeDelete(ByVal tnToBeDeleted As SiteManagerTreeNode)
'  Save a reference to the parent of the node to be deleted. The child system nodes
'  need to be moved to this node since then parent is about to be deleted.
mvarTreeNodeToBeDeletedParent = CType(tnToBeDeleted.Parent, SiteManagerTreeNode)
End Sub

''' <summary>
''' Relies on BeforeDelete having run for the same node. Each system gathered from the deleted
''' subtree is detached and appended after the saved parent's existing children.
''' </summary>
Private Sub AfterDelete(ByVal tnToBeDeleted As SiteManagerTreeNode)
Dim collSystemNodes As New Collection
Dim tnSystem As SiteManagerTreeNode

'  Move the systems that were in the area that was deleted up to the parent
tnToBeDeleted.GetChildSystemNodes(collSystemNodes)
For Each tnSystem In collSystemNodes
tnSystem.Remove()
mvarTreeNodeToBeDeletedParent.Nodes.Add(tnSystem)
Next
End Sub

Private Sub mvarTreeViewWrapper_AfterMenuDelete(ByVal sender As Object, ByVal e As SwTreeViewWrapperDeleteEventArgs) Handles mvarTreeViewWrapper.AfterMenuDelete
AfterDelete(CType(e.SelectedNode, SiteManagerTreeNode))
End Sub

Private Sub mvarTreeViewWrapper_BeforeMenuDelete(ByVal sender As Object, ByVal e As SwTreeViewWrapperDeleteEventArgs) Handles mvarTreeViewWrapper.BeforeMenuDelete
BeforeDelete(CType(e.SelectedNode, SiteManagerTreeNode))
End Sub

Private Sub txtTypicalOf_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTypicalOf.Validated
' A disabled box (an area selected) holds no value to take; Mono validates it on close too.
If Not txtTypicalOf.Enabled Then Exit Sub
' The selected node is the system whose Typical Of the box was showing, since selecting an area
' disables the box.
Dim tnSelected As SiteManagerTreeNode = TreeViewSelectedNode()
tnSelected.TypicalOf = CInt(txtTypicalOf.Text)
Me.mvarDirty = True
End Sub

''' <summary>
''' The root is numbered 0 and is never written as a row itself, because saving starts with the
''' root's children.
''' </summary>
Private Sub CreateNewTree(ByVal strProjectName As String)
TreeView1.Nodes.Clear()
Dim tnFirst As New SiteManagerTreeNode(SiteManagerTreeNodeType.Area, TreeViewWrapper, "", 0)
tnFirst.Text = strProjectName
TreeView1.Nodes.Add(tnFirst)
End Sub

Private Sub AddAreaNode(ByVal tnSelected As TreeNode)
AddAreaNode(CType(tnSelected, SiteManagerTreeNode))
End Sub
''' <summary>
''' Does nothing when nothing is selected. The parent is reselected and expanded so that the new
''' child shows.
''' </summary>
Private Sub AddAreaNode(ByVal tnSelected As SiteManagerTreeNode)
If tnSelected Is Nothing Then
Exit Sub
End If

Dim tnNew As New SiteManagerTreeNode(SiteManagerTreeNodeType.Area, TreeViewWrapper, "", -1)
tnSelected.AddNewChildAfterLastArea(tnNew)
TreeView1.SelectedNode = tnSelected
tnSelected.Expand()
End Sub

''' <summary>
''' Returns an empty string on success or the first error message. Every path, including a failed
''' open, reaches BailOut so the database is closed.
''' </summary>
Private Function SaveAreaTree() As String
Dim blnIsLocalDb As Boolean
Dim strErrMsg As String
Dim objProjectDb As New ProjectDb(gDsGlobals)
Dim strCmd As String
Dim swCmd As SwDbCommand
Dim intNextDisplayOrder As Integer

swCmd = objProjectDb.DbOpen(blnIsLocalDb, strErrMsg)
If swCmd Is Nothing Then GoTo BailOut
strCmd = "DELETE * FROM VsdAreas"
swCmd.ExecuteNonQuery(strCmd, strErrMsg)
If strErrMsg <> "" Then
GoTo BailOut
End If

' Display order starts at 1 and is shared by areas and systems across the whole tree.
intNextDisplayOrder = 1
strErrMsg = SaveAreaTreeChildren(swCmd, TreeViewRoot(), intNextDisplayOrder)
If strErrMsg <> "" Then
GoTo BailOut
End If

BailOut:
objProjectDb.DbClose(blnIsLocalDb)
Return strErrMsg
End Function

''' <summary>
''' Walks the tree depth first. The counter is ByRef, so nested calls continue one sequence. For
''' example, root children area A (holding system S) and then area B get orders A=1, S=2, B=3. The
''' first failing command stops the walk and returns its message.
''' </summary>
Private Function SaveAreaTreeChildren(ByVal swCmdProjectDb As SwDbCommand, ByVal tnParent As SiteManagerTreeNode, ByRef intNextDisplayOrder As Integer) As String
Dim tnChild As SiteManagerTreeNode
Dim strErrMsg As String
Dim strFullAreaName As String
Dim strAreaCmd As String
Dim strSystemCmd As String
Dim strSubSystemCmd As String

For Each tnChild In tnParent.Nodes
Select Case tnChild.NodeType
	Case SiteManagerTreeNodeType.Area
		' The full area path is cut to 255 characters before it is stored.
		strFullAreaName = SwString.StrLeft(tnChild.FullAreaName, 255)
		strAreaCmd = "INSERT INTO VsdAreas (VsdAreaID, AreaFullPath, AreaDisplayOrder) " _
		 & "VALUES (" _
		 & SwString.StrSqlParam(tnChild.NodeNumber, False) _
		 & SwString.StrSqlParam(strFullAreaName, False) _
		 & SwString.StrSqlParam(intNextDisplayOrder, True) _
		 & ")"
		swCmdProjectDb.ExecuteNonQuery(strAreaCmd, strErrMsg)
		If strErrMsg <> "" Then
			Return strErrMsg
		End If
		intNextDisplayOrder += 1

		strErrMsg = SaveAreaTreeChildren(swCmdProjectDb, tnChild, intNextDisplayOrder)
		If strErrMsg <> "" Then
			Return strErrMsg
		End If

	' A system is filed under its parent area's number, then its subsystems are written with the
	' following order numbers.
	Case SiteManagerTreeNodeType.VisioSystem, SiteManagerTreeNodeType.ExcelSystem
		strSystemCmd = "UPDATE VsdSystems SET " _
		 & "TypicalOf = " & SwString.StrSqlParam(tnChild.TypicalOf, False) _
		 & "VsdAreaID = " & SwString.StrSqlParam(tnParent.NodeNumber, False) _
		 & "AreaDisplayOrder = " & SwString.StrSqlParam(intNextDisplayOrder, True) _
		 & " WHERE VsdSystemID = " & tnChild.VsdSystem.VsdSystemID
		swCmdProjectDb.ExecuteNonQuery(strSystemCmd, strErrMsg)
		If strErrMsg <> "" Then
			Return strErrMsg
		End If
		intNextDisplayOrder += 1

		strErrMsg = SaveAreaTreeChildren(swCmdProjectDb, tnChild, intNextDisplayOrder)
		If strErrMsg <> "" Then
			Return strErrMsg
		End If

	' A subsystem's parent is its system node, so the area number comes from the grandparent.
	Case SiteManagerTreeNodeType.VisioSubSystem, SiteManagerTreeNodeType.ExcelSubSystem
		strSubSystemCmd = "UPDATE VsdSystems SET " _
		 & "TypicalOf = " & SwString.StrSqlParam(tnChild.TypicalOf, False) _
		 & "VsdAreaID = " & SwString.StrSqlParam(CType(tnParent.Parent, SiteManagerTreeNode).NodeNumber, False) _
		 & "AreaDisplayOrder = " & SwString.StrSqlParam(intNextDisplayOrder, True) _
		 & " WHERE VsdSystemID = " & tnChild.VsdSystem.VsdSystemID
		swCmdProjectDb.ExecuteNonQuery(strSubSystemCmd, strErrMsg)
		If strErrMsg <> "" Then
			Return strErrMsg
		End If
		intNextDisplayOrder += 1

End Select
Next tnChild

Return String.Empty
End Function

''' <summary>
''' Rebuilds the root from the project name, then adds area rows in stored display order. An area
''' whose parent cannot be found is placed under the root.
''' </summary>
Private Function LoadAreaTree() As String
Dim blnIsLocalDb As Boolean
Dim strErrMsg As String
Dim swCmd As SwDbCommand
Dim objProjectDb As New ProjectDb(gDsGlobals)
Dim dt As DataTable
Dim dr As DataRow
Dim strQuery As String
Dim strAreaFullPath As String
Dim intVsdAreaID As Integer
Dim intMaxVsdAreaId As Integer
Dim strAreaName As String
Dim tnParent As SiteManagerTreeNode
Dim tnArea As SiteManagerTreeNode

CreateNewTree(gDsGlobals.Project.ProjectName)

swCmd = objProjectDb.DbOpen(blnIsLocalDb, strErrMsg)
If swCmd Is Nothing Then GoTo BailOut
strQuery = "SELECT * FROM VsdAreas ORDER BY AreaDisplayOrder"
dt = swCmd.ExecuteDataTable(strQuery, "Areas", strErrMsg)
If dt Is Nothing Then
GoTo BailOut
End If

For Each dr In dt.Rows
strAreaFullPath = SwDataRow.GetStringValue(dr, "AreaFullPath", "", "")
intVsdAreaID = SwDataRow.GetIntegerValue(dr, "VsdAreaID", 0, 0)
' Starts from 0, so an empty table leaves NextNodeNumber at 1.
intMaxVsdAreaId = Math.Max(intMaxVsdAreaId, intVsdAreaID)
strAreaName = SwString.StrStripValueRev(strAreaFullPath, ".")
tnParent = FindAreaNode(strAreaFullPath)
If tnParent Is Nothing Then tnParent = TreeViewRoot()
tnArea = New SiteManagerTreeNode(SiteManagerTreeNodeType.Area, TreeViewWrapper, strAreaName, intVsdAreaID)
tnParent.AddNewChildAfterLastArea(tnArea)
Next dr
' One past the largest loaded id, e.g. ids 3, 7 and 5 give 8.
SiteManagerTreeNode.NextNodeNumber = intMaxVsdAreaId + 1

BailOut:
objProjectDb.DbClose(blnIsLocalDb)
Return strErrMsg
End Function

''' <summary>
''' Splits the path on "." and matches each segment by text among the children, starting at the
''' root. The first segment with no match returns Nothing.
''' </summary>
Private Function FindAreaNode(ByVal strAreaFullPath As String) As SiteManagerTreeNode
Const strSeparators As String = "."
Dim astrAreaNames() As String = strAreaFullPath.Split(strSeparators.ToCharArray)
Dim tnArea As SiteManagerTreeNode
Dim strAreaName As String

tnArea = TreeViewRoot()
For Each strAreaName In astrAreaNames
tnArea = tnArea.FindChildNodeByText(strAreaName)
If tnArea Is Nothing Then Return Nothing
Next strAreaName

Return tnArea
End Function

''' <summary>
''' Systems with no positive area id, or with an id not found under the root, go under the root. A
''' subsystem is added only if a system node with the same name and file id already sits in its
''' area; otherwise it is skipped. A file extension of "xls" in any case selects the Excel node
''' types.
''' </summary>
Private Sub LoadSystems()
Dim tbl As ProjectDbVsdSystemTable
Dim strQuery As String
Dim tnRoot As SiteManagerTreeNode
Dim tnArea As SiteManagerTreeNode
Dim tnSystem As SiteManagerTreeNode
Dim tSystem As ProjectDbVsdSystem
Dim tnFileType As SiteManagerTreeNodeType
Dim tnSubSystemNodeType As SiteManagerTreeNodeType

tbl = New ProjectDbVsdSystemTable(gDsGlobals.GetProjectDbConnection)
strQuery = ProjectDb.qryVsdSystems_Extended
tbl.LoadFromDatabase(strQuery, ProjectDbVsdSystemTableGeneratedBase.LoadFromDatabaseFlags.None)
tnRoot = TreeViewRoot()

For Each tSystem In tbl.GetCollection(False)
If tSystem.VsdAreaID > 0 Then
	tnArea = tnRoot.FindChildByAreaId(tSystem.VsdAreaID)
Else
	tnArea = Nothing
End If
If tnArea Is Nothing Then
	tnArea = tnRoot
End If
If tSystem.SubSystem <> String.Empty Then
	Dim tnVisioSystem As SiteManagerTreeNode = tnArea.FindChildBySystemName(tSystem.System, tSystem.VsdFileID)
	If tnVisioSystem Is Nothing Then
		Continue For
	Else
		If SwFile.FileSpecFileExt(tSystem.FileName).ToLower = "xls" Then
			tnSubSystemNodeType = SiteManagerTreeNodeType.ExcelSubSystem
		Else
			tnSubSystemNodeType = SiteManagerTreeNodeType.VisioSubSystem
		End If
		Dim tnSubSystem As New SiteManagerTreeNode(tnSubSystemNodeType, TreeViewWrapper, tSystem.SubSystem, -1)
		tnSubSystem.VsdSystem = tSystem
		tnSubSystem.TypicalOf = tSystem.TypicalOf
		tnSubSystem.UpdateSystemNodeText()
		tnVisioSystem.Nodes.Add(tnSubSystem)
	End If
Else
	If SwFile.FileSpecFileExt(tSystem.FileName).ToLower = "xls" Then
		tnFileType = SiteManagerTreeNodeType.ExcelSystem
	Else
		tnFileType = SiteManagerTreeNodeType.VisioSystem
	End If
	tnSystem = New SiteManagerTreeNode(tnFileType, TreeViewWrapper, tSystem.System, -1)
	tnSystem.VsdSystem = tSystem
	tnSystem.TypicalOf = tSystem.TypicalOf
	tnSystem.IsImpliedSystem = tSystem.IsImpliedSystem
	tnSystem.UpdateSystemNodeText()
	tnArea.Nodes.Add(tnSystem)
End If
Next tSystem

End Sub


''' <summary>
''' Each draggable type gets its own drop cursor. Subsystems cannot be dragged.
''' </summary>
Private Sub mvarTreeViewWrapper_ItemDrag(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.ItemDrag
Dim tnSource As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
Select Case tnSource.NodeType
Case SiteManagerTreeNodeType.Area
	e.DropOkCursor = mcurClosedFolderCursor
	e.DropNotOkCursor = Cursors.No
Case SiteManagerTreeNodeType.VisioSystem
	e.DropOkCursor = mcurVisioFileCursor
	e.DropNotOkCursor = Cursors.No
Case SiteManagerTreeNodeType.ExcelSystem
	e.DropOkCursor = mcurExcelFileCursor
	e.DropNotOkCursor = Cursors.No
Case SiteManagerTreeNodeType.VisioSubSystem, SiteManagerTreeNodeType.ExcelSubSystem
	e.Cancel = True
End Select

End Sub

''' <summary>
''' Only area nodes accept drops.
''' </summary>
Private Sub mvarTreeViewWrapper_DragOver(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.DragOver
Dim tnTarget As SiteManagerTreeNode = CType(e.TargetNode, SiteManagerTreeNode)
If tnTarget.NodeType <> SiteManagerTreeNodeType.Area Then
e.Cancel = True
End If
End Sub

''' <summary>
''' The form performs the move itself, clears the wrapper's drag state, reselects the moved node and
''' sets Cancel on the event.
''' </summary>
Private Sub mvarTreeViewWrapper_DragDrop(ByVal sender As Object, ByVal e As SwTreeViewWrapperDragDropEventArgs) Handles mvarTreeViewWrapper.DragDrop
Dim tnSelected As SiteManagerTreeNode = CType(e.SelectedNode, SiteManagerTreeNode)
Dim tnTarget As SiteManagerTreeNode = CType(e.TargetNode, SiteManagerTreeNode)
CutAndPasteNode(tnSelected, tnTarget)
Me.mvarTreeViewWrapper.InDragDrop = False
TreeView1.SelectedNode = tnSelected
tnSelected.EnsureVisible()
e.Cancel = True

End Sub

''' <summary>
''' Refuses a drop onto the source's own subtree. Areas are inserted after the target's last area
''' child, and systems are appended at the end.
''' </summary>
Private Function CutAndPasteNode(ByVal tnSource As SiteManagerTreeNode, ByVal tnTarget As SiteManagerTreeNode) As Boolean
If Me.TreeViewWrapper.TreeNodeIsDescendant(tnTarget, tnSource) Then Return False

tnSource.Remove()
If tnSource.NodeType = SiteManagerTreeNodeType.Area Then
tnTarget.AddNewChildAfterLastArea(tnSource)
Else
tnTarget.Nodes.Add(tnSource)
End If
End Function


''' <summary>
''' Pairs with LoadDialogParametersFromIni in the Load handler.
''' </summary>
Private Sub frmSiteManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
gDsGlobals.SaveDialogParametersToIni(Me)
End Sub

End Class
