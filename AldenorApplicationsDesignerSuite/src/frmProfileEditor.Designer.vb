Option Strict On
Option Explicit On 

Partial Class frmProfileEditor
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents tbrToolbar As System.Windows.Forms.ToolBar
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblFolderType As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileNew As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileClose As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCut As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditCopy As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditPaste As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditFolderTypes As System.Windows.Forms.MenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditRename As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEditDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileImportFromProject As System.Windows.Forms.MenuItem
    Friend WithEvents imlToolbar As System.Windows.Forms.ImageList
    Friend WithEvents imlProfile As System.Windows.Forms.ImageList
    Friend WithEvents lvFolderTypes As System.Windows.Forms.ListView
    Friend WithEvents colFolderDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFileFilter As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSearchFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFolderTypeCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents lvFilesToAdd As System.Windows.Forms.ListView
    Friend WithEvents btnInsertFile As System.Windows.Forms.Button
    Friend WithEvents btnRemoveFile As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmProfileEditor))
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.imlProfile = New System.Windows.Forms.ImageList(Me.components)
        Me.imlToolbar = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.tbrToolbar = New System.Windows.Forms.ToolBar
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnHelp = New System.Windows.Forms.Button
        Me.lblFolderType = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.btnRemoveFile = New System.Windows.Forms.Button
        Me.btnInsertFile = New System.Windows.Forms.Button
        Me.lvFilesToAdd = New System.Windows.Forms.ListView
        Me.lvFolderTypes = New System.Windows.Forms.ListView
        Me.colFolderTypeCode = New System.Windows.Forms.ColumnHeader
        Me.colFolderDescription = New System.Windows.Forms.ColumnHeader
        Me.colFileFilter = New System.Windows.Forms.ColumnHeader
        Me.colSearchFolder = New System.Windows.Forms.ColumnHeader
        Me.Label1 = New System.Windows.Forms.Label
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileNew = New System.Windows.Forms.MenuItem
        Me.mnuFileOpen = New System.Windows.Forms.MenuItem
        Me.mnuFileClose = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuFileImportFromProject = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.mnuEdit = New System.Windows.Forms.MenuItem
        Me.mnuEditCut = New System.Windows.Forms.MenuItem
        Me.mnuEditCopy = New System.Windows.Forms.MenuItem
        Me.mnuEditPaste = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuEditDelete = New System.Windows.Forms.MenuItem
        Me.mnuEditRename = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.mnuEditFolderTypes = New System.Windows.Forms.MenuItem
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageList = Me.imlProfile
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(600, 296)
        Me.TreeView1.TabIndex = 0
        '
        'imlProfile
        '
        Me.imlProfile.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlProfile.TransparentColor = System.Drawing.Color.Transparent
        '
        'imlToolbar
        '
        Me.imlToolbar.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlToolbar.TransparentColor = System.Drawing.Color.Transparent
        '
        'tbrToolbar
        '
        Me.tbrToolbar.ButtonSize = New System.Drawing.Size(16, 16)
        Me.tbrToolbar.DropDownArrows = True
        Me.tbrToolbar.ImageList = Me.imlToolbar
        Me.tbrToolbar.Location = New System.Drawing.Point(0, 0)
        Me.tbrToolbar.Name = "tbrToolbar"
        Me.tbrToolbar.ShowToolTips = True
        Me.tbrToolbar.Size = New System.Drawing.Size(600, 22)
        Me.tbrToolbar.TabIndex = 1
        Me.tbrToolbar.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 318)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(600, 8)
        Me.Panel2.TabIndex = 0
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Image = CType(resources.GetObject("btnHelp.Image"), System.Drawing.Image)
        Me.btnHelp.Location = New System.Drawing.Point(328, 261)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(32, 32)
        Me.btnHelp.TabIndex = 2
        '
        'lblFolderType
        '
        Me.lblFolderType.AutoSize = True
        Me.lblFolderType.Location = New System.Drawing.Point(8, 8)
        Me.lblFolderType.Name = "lblFolderType"
        Me.lblFolderType.Size = New System.Drawing.Size(68, 16)
        Me.lblFolderType.TabIndex = 0
        Me.lblFolderType.Text = "Folder Type:"
        Me.lblFolderType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Splitter1)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 22)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(600, 296)
        Me.Panel1.TabIndex = 19
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter1.Location = New System.Drawing.Point(224, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 296)
        Me.Splitter1.TabIndex = 2
        Me.Splitter1.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.btnRemoveFile)
        Me.Panel3.Controls.Add(Me.btnInsertFile)
        Me.Panel3.Controls.Add(Me.lvFilesToAdd)
        Me.Panel3.Controls.Add(Me.lvFolderTypes)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.lblFolderType)
        Me.Panel3.Controls.Add(Me.btnHelp)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(232, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(368, 296)
        Me.Panel3.TabIndex = 1
        '
        'btnRemoveFile
        '
        Me.btnRemoveFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveFile.Enabled = False
        Me.btnRemoveFile.Location = New System.Drawing.Point(136, 261)
        Me.btnRemoveFile.Name = "btnRemoveFile"
        Me.btnRemoveFile.Size = New System.Drawing.Size(120, 20)
        Me.btnRemoveFile.TabIndex = 6
        Me.btnRemoveFile.Text = "Remove File"
        '
        'btnInsertFile
        '
        Me.btnInsertFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnInsertFile.Enabled = False
        Me.btnInsertFile.Location = New System.Drawing.Point(8, 261)
        Me.btnInsertFile.Name = "btnInsertFile"
        Me.btnInsertFile.Size = New System.Drawing.Size(120, 20)
        Me.btnInsertFile.TabIndex = 5
        Me.btnInsertFile.Text = "Insert Existing File..."
        '
        'lvFilesToAdd
        '
        Me.lvFilesToAdd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFilesToAdd.FullRowSelect = True
        Me.lvFilesToAdd.GridLines = True
        Me.lvFilesToAdd.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvFilesToAdd.HideSelection = False
        Me.lvFilesToAdd.Location = New System.Drawing.Point(8, 173)
        Me.lvFilesToAdd.MultiSelect = False
        Me.lvFilesToAdd.Name = "lvFilesToAdd"
        Me.lvFilesToAdd.Size = New System.Drawing.Size(352, 80)
        Me.lvFilesToAdd.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvFilesToAdd.TabIndex = 4
        Me.lvFilesToAdd.View = System.Windows.Forms.View.List
        '
        'lvFolderTypes
        '
        Me.lvFolderTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFolderTypes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colFolderTypeCode, Me.colFolderDescription, Me.colFileFilter, Me.colSearchFolder})
        Me.lvFolderTypes.Enabled = False
        Me.lvFolderTypes.FullRowSelect = True
        Me.lvFolderTypes.GridLines = True
        Me.lvFolderTypes.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvFolderTypes.HideSelection = False
        Me.lvFolderTypes.Location = New System.Drawing.Point(8, 24)
        Me.lvFolderTypes.MultiSelect = False
        Me.lvFolderTypes.Name = "lvFolderTypes"
        Me.lvFolderTypes.Size = New System.Drawing.Size(352, 125)
        Me.lvFolderTypes.TabIndex = 1
        Me.lvFolderTypes.View = System.Windows.Forms.View.Details
        '
        'colFolderTypeCode
        '
        Me.colFolderTypeCode.Text = "Code"
        Me.colFolderTypeCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colFolderTypeCode.Width = 48
        '
        'colFolderDescription
        '
        Me.colFolderDescription.Text = "Description"
        Me.colFolderDescription.Width = 133
        '
        'colFileFilter
        '
        Me.colFileFilter.Text = "Filter"
        Me.colFileFilter.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'colSearchFolder
        '
        Me.colSearchFolder.Text = "Search?"
        Me.colSearchFolder.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(8, 157)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 23)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Files to Copy to Folder:"
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.mnuEdit})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileNew, Me.mnuFileOpen, Me.mnuFileClose, Me.MenuItem4, Me.mnuFileImportFromProject, Me.MenuItem2, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Index = 0
        Me.mnuFileNew.Text = "&New Profile..."
        '
        'mnuFileOpen
        '
        Me.mnuFileOpen.Index = 1
        Me.mnuFileOpen.Text = "&Open Profile..."
        '
        'mnuFileClose
        '
        Me.mnuFileClose.Index = 2
        Me.mnuFileClose.Text = "&Close Profile"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "-"
        '
        'mnuFileImportFromProject
        '
        Me.mnuFileImportFromProject.Index = 4
        Me.mnuFileImportFromProject.Text = "&Import Profile from Project"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 5
        Me.MenuItem2.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 6
        Me.mnuFileExit.Text = "E&xit Profile Editor"
        '
        'mnuEdit
        '
        Me.mnuEdit.Index = 1
        Me.mnuEdit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEditCut, Me.mnuEditCopy, Me.mnuEditPaste, Me.MenuItem1, Me.mnuEditDelete, Me.mnuEditRename, Me.MenuItem14, Me.mnuEditFolderTypes})
        Me.mnuEdit.Text = "&Edit"
        Me.mnuEdit.Visible = False
        '
        'mnuEditCut
        '
        Me.mnuEditCut.Index = 0
        Me.mnuEditCut.Text = "Cu&t"
        '
        'mnuEditCopy
        '
        Me.mnuEditCopy.Index = 1
        Me.mnuEditCopy.Text = "&Copy"
        '
        'mnuEditPaste
        '
        Me.mnuEditPaste.Index = 2
        Me.mnuEditPaste.Text = "&Paste"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 3
        Me.MenuItem1.Text = "-"
        '
        'mnuEditDelete
        '
        Me.mnuEditDelete.Index = 4
        Me.mnuEditDelete.Text = "&Delete"
        '
        'mnuEditRename
        '
        Me.mnuEditRename.Index = 5
        Me.mnuEditRename.Text = "&Rename"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "-"
        '
        'mnuEditFolderTypes
        '
        Me.mnuEditFolderTypes.Index = 7
        Me.mnuEditFolderTypes.Text = "Folder Types..."
        '
        'frmProfileEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(600, 326)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.tbrToolbar)
        Me.Controls.Add(Me.Panel2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(608, 360)
        Me.Name = "frmProfileEditor"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Project Profile Editor"
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
