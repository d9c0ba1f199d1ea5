' Lets the user pick Visio drawing pages from a project tree and print them, either page by page
' or as whole documents. On load the form fills the printer list, rescans the project's drawing
' files and builds a tree of folder, file and page nodes from a database query, recording the
' lowest and highest positive page numbers. Check boxes cascade down to children, and unchecking a
' node clears its checked ancestors; the page-range dialog and Unselect All set check boxes
' directly. Printing gathers the checked entries into malPagesToPrint, can sort them by page
' number, and hands them to a status dialog whose callback, PrintPages, opens each file or page in
' Visio and prints it until an error or a cancel.
Imports Aldenor.Applications.DesignerSuite.ModMain
Imports System.IO
Imports Aldenor.IO
Imports Aldenor.Drawing
Imports Aldenor.Types

Public Class frmPrintManager

  ''' <summary>
  ''' Loaded by PopulateTree along with imlImageList; when it comes back as Nothing, PopulateTree
  ''' skips building the tree.
  ''' </summary>
  Private mtblFolderTypeTable As DsFolderTypeTable
  Private mvarProjectDb As ProjectDb
  Private mtblVisioPages As ProjectDbVsdPageTable
  ''' <summary>
  ''' Created on load; printing uses its SnapshotTreeRoot to turn stored file names into absolute
  ''' paths.
  ''' </summary>
  Private Property ProjectDb() As ProjectDb
    Get
      Return mvarProjectDb
    End Get
    Set(ByVal mvarPDb As ProjectDb)
      mvarProjectDb = mvarPDb
    End Set
  End Property

  '======================================================================
  'EVENTS
  '======================================================================
  Private Sub frmPrintManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    ' Restores saved dialog parameters; frmPrintManager_Closing writes them back.
    gDsGlobals.LoadDialogParametersFromIni(Me)
    Me.ProjectDb = New ProjectDb(gDsGlobals)

    txtNotes.Text = Chr(149) & " Use the Page Wizard to View Files in Page Number Order" & vbNewLine & _
                    Chr(149) & " In Visio 2002, the page size and number of copies may print " & _
                    "incorrectly, especially when switching printers.  It often uses the settings " & _
                    "from the last time the file was printed and saved. Visio 2003 does not seem to " & _
                    "have this problem."

    Dim acoll As System.Drawing.Printing.PrinterSettings.StringCollection
    Dim strPrinter As String

    acoll = System.Drawing.Printing.PrinterSettings.InstalledPrinters

    ' Index 0 is a placeholder for the system default; PrintPages assigns a printer only when
    ' SelectedIndex is above 0, so this text is never sent to Visio.
    lbxPrinter.Items.Add("<< Use Default Printer>>")
    For Each strPrinter In acoll
      lbxPrinter.Items.Add(strPrinter)
    Next
    lbxPrinter.SelectedIndex = 0

    '---------------------------
    ' Make sure the page data is current in the database
    '---------------------------
    Dim strError As String
    Dim db As New ProjectDb(gDsGlobals)
    Dim boolFoundInSnapshot As Boolean

    ' Rescans the drawing files so the page data PopulateTree queries is current; the tree is
    ' built only if the scan returns no error, and either error is reported below.
    strError = db.ScanVsdFiles(gDsGlobals.tblFolderTypeTable, False, boolFoundInSnapshot, Me)

    If strError <> "" Then
    Else
      strError = PopulateTree()
    End If

    If strError <> "" Then
      MessageBox.Show("Unable to start Print Manager: " & strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

  End Sub

  Private Sub frmPrintManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    gDsGlobals.SaveDialogParametersToIni(Me)

  End Sub


  '======================================================================
  'TREEVIEW POPULATION
  '======================================================================
  Private Function tvPrintManager_Root() As VsdSelectorTreeNode

    ' The root is always node 0, added first by PopulateTree; callers that may run on an empty
    ' tree check Nodes.Count before using it.
    Return CType(Me.tvPrintManager.Nodes(0), VsdSelectorTreeNode)

  End Function


  ''' <summary>
  ''' Set by btnPrintSelected_Click just before the status dialog opens, because the callback
  ''' receives only the status form; holds ProjectDbVsdPage and ProjectDbVsdFile entries.
  ''' </summary>
  Private malPagesToPrint As ArrayList

  ''' <summary>
  ''' Positions of the file and page icons in imlImageList, taken as Count - 1 right after each Add;
  ''' if the list already holds 5 images, the file icon gets 5 and the page icon 6.
  ''' </summary>
  Private mintVisioFileImageIndex As Integer
  Private mintVisioPageImageIndex As Integer

  ''' <summary>
  ''' Smallest and largest positive page numbers seen while the tree is built; they seed the
  ''' page-range dialog.
  ''' </summary>
  Private mintPageNumberMin As Integer
  Private mintPageNumberMax As Integer

  ''' <summary>
  ''' Rebuilds the tree from scratch and returns an error string, which is empty when the page query
  ''' succeeded.
  ''' </summary>
  Private Function PopulateTree() As String

    Dim strError As String

    mtblFolderTypeTable = DsProject.LoadFolderTypeTable(gDsGlobals.GetDs2Connection, strError, Me.imlImageList)
    If mtblFolderTypeTable Is Nothing Then
      ' Do nothing
    Else

      '-------------------------------
      ' Load the images
      '-------------------------------
      Dim imgVisioFile As System.Drawing.Image
      Dim imgVisioPage As System.Drawing.Image

      imgVisioFile = SwImage.LoadImageFromAssembly("VisioFile.bmp", strError)
      ' A missing icon returns before the tree is cleared, so no nodes are touched.
      If imgVisioFile Is Nothing Then
        Return strError
      End If
      Me.imlImageList.Images.Add(imgVisioFile)
      mintVisioFileImageIndex = Me.imlImageList.Images.Count - 1

      imgVisioPage = SwImage.LoadImageFromAssembly("VisioPage.bmp", strError)
      If imgVisioPage Is Nothing Then
        Return strError
      End If
      Me.imlImageList.Images.Add(imgVisioPage)
      mintVisioPageImageIndex = Me.imlImageList.Images.Count - 1

      '-------------------------------
      ' Get the list of pages
      '-------------------------------
      Dim tblProjectDbVsdPage As ProjectDbVsdPageTable
      Dim strSQL As String
      Dim pdbPage As ProjectDbVsdPage

      tblProjectDbVsdPage = New ProjectDbVsdPageTable(gDsGlobals.Project.ProjectDbFullPath)
      strSQL = ProjectDb.qryPrintManager_Pages
      strError = tblProjectDbVsdPage.LoadFromDatabase(strSQL, ProjectDbVsdPageTable.LoadFromDatabaseFlags.FromForeignKeys)
      If strError <> "" Then
        Return strError
      End If

      ' Sentinels that any positive page number replaces: pages 3, 7 and 12 end with min 3 and max
      ' 12. If no page has a positive number, min stays above max and the check below resets both
      ' to 1, so the range dialog still gets a valid range.
      mintPageNumberMin = 10000
      mintPageNumberMax = 0

      tvPrintManager.BeginUpdate()
      tvPrintManager.Nodes.Clear()
      ' BeginUpdate and EndUpdate suppress redraws while every node is rebuilt; the root must
      ' exist before PopulateTreeAddPage, which hangs each folder chain beneath it.
      tvPrintManager.Nodes.Add(New VsdSelectorTreeNode(Nothing, "00" & gDsGlobals.Project.ProjectName))
      For Each pdbPage In tblProjectDbVsdPage.GetCollection(False)
        PopulateTreeAddPage(pdbPage)
      Next
      ' Leaves folders open and files collapsed, so pages stay hidden until a file is expanded.
      ExpandToVisioFiles(tvPrintManager_Root)
      tvPrintManager_Root.EnsureVisible()
      tvPrintManager.EndUpdate()

      If mintPageNumberMin > mintPageNumberMax Then
        mintPageNumberMin = 1
        mintPageNumberMax = 1
      End If

    End If

    Return strError

  End Function

  ''' <summary>
  ''' Finds or creates the folder chain for the page's path and reuses the file node if an earlier
  ''' page of the same file created it, so pages of one file share a node whatever order the query
  ''' returns them in. It then adds the page node and widens the page-number range.
  ''' </summary>
  Private Function PopulateTreeAddPage(ByVal pdbPage As ProjectDbVsdPage) As String

    Dim tnParentFolder As VsdSelectorTreeNode
    Dim tnVisioFile As VsdSelectorTreeNode
    Dim tnVisioPage As VsdSelectorTreeNode
    Dim strFile As String
    Dim intPageNumber As Integer

    tnParentFolder = FindFolderNode(tvPrintManager_Root, _
                                    SwFile.FileSpecPath((pdbPage.FileName), _
                                    True))
    If tnParentFolder Is Nothing Then
      Exit Function
    End If

    strFile = SwFile.FileSpecFileName(pdbPage.FileName)

    tnVisioFile = tnParentFolder.FindVisioFileInFolder(strFile)

    If tnVisioFile Is Nothing Then
      tnVisioFile = New VsdSelectorTreeNode(tnParentFolder, VsdSelectorTreeNodeType.VisioFile, _
                                            pdbPage, mintVisioFileImageIndex)
    End If

    tnVisioPage = New VsdSelectorTreeNode(tnVisioFile, VsdSelectorTreeNodeType.VisioPage, _
                                          pdbPage, mintVisioPageImageIndex)

    intPageNumber = pdbPage.PageNumberInteger
    ' Zero or negative page numbers are left out of the range, so unnumbered pages never pull the
    ' minimum down to 0.
    If intPageNumber > 0 Then
      If intPageNumber <= mintPageNumberMin Then
        mintPageNumberMin = intPageNumber
      End If
      If intPageNumber >= mintPageNumberMax Then
        mintPageNumberMax = intPageNumber
      End If
    End If
  End Function

  ' Difference between this function and the one in VsdSelectorTreeNode is that this function attempts
  ' to create the node if it does not exist (since in this case we simply want all the folders in the
  ' Visio file folders, even if they are not represented in the folder tree)
  Public Function FindFolderNode(ByVal tnParent As VsdSelectorTreeNode, _
                                 ByVal strFolderPath As String) As VsdSelectorTreeNode

    Dim strFolder As String
    Dim strFolderStripped As String
    Dim tnChild As VsdSelectorTreeNode

    ' Each call takes one segment from strFolderPath and compares folder children against that
    ' segment with its first two characters dropped; a segment "01Plans" matches a child whose
    ' text is "Plans". A missing folder gets a new node built from the whole segment.
    strFolder = SwString.StrStripValue(strFolderPath, "\")
    strFolderStripped = Mid(strFolder, 3)
    For Each tnChild In tnParent.Nodes
      If tnChild.TreeNodeType = VsdSelectorTreeNodeType.Folder _
        AndAlso tnChild.Text = strFolderStripped Then
        FindFolderNode = tnChild
        Exit For
      End If
    Next

    ' The function name doubles as the result variable and is still Nothing here when no child
    ' matched.
    If FindFolderNode Is Nothing Then
      FindFolderNode = New VsdSelectorTreeNode(tnParent, strFolder)
    End If

    ' Once the path is used up, this level's node is the answer; otherwise recursion descends from
    ' it with the rest of the path, so the deepest folder node is returned.
    If strFolderPath = "" Then
      Exit Function
    End If
    Return FindFolderNode(FindFolderNode, strFolderPath)
  End Function

  '======================================================================
  'CHECK MANAGMENT CONTROL
  '======================================================================
  Private Sub tvPrintManager_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvPrintManager.AfterCheck

    ' Setting Checked from code raises AfterCheck with Action Unknown. Stopping here keeps the
    ' cascades below, SelectPageNodes and UnselectAll from re-entering this handler for every node
    ' they touch, so only user clicks or keystrokes cascade.
    If e.Action = TreeViewAction.Unknown Then
      Exit Sub
    End If

    tvPrintManager.BeginUpdate()

    ' Go up the tree
    CascadeCheckboxValueUp(e.Node)

    ' Go down the tree
    CascadeCheckboxValueDown(e.Node)

    ' Ensure that all checked nodes are visible
    e.Node.EnsureVisible()

    tvPrintManager.EndUpdate()

  End Sub

  ''' <summary>
  ''' Copies the node's state to every descendant, so checking a file checks all its pages and
  ''' checking a folder checks everything beneath it.
  ''' </summary>
  Private Sub CascadeCheckboxValueDown(ByVal tnNode As TreeNode)
    Dim tnChild As TreeNode

    For Each tnChild In tnNode.Nodes
      tnChild.Checked = tnNode.Checked
      CascadeCheckboxValueDown(tnChild)
    Next

  End Sub

  ''' <summary>
  ''' Only unchecking spreads upward: each checked ancestor is cleared in turn until one is already
  ''' unchecked or the root is passed. Checking a node never checks its parent, even when all its
  ''' siblings are checked.
  ''' </summary>
  Private Sub CascadeCheckboxValueUp(ByVal tnNode As TreeNode)
    If tnNode Is Nothing Then
      Exit Sub
    End If
    If tnNode.Checked = False Then
      If Not tnNode.Parent Is Nothing _
         AndAlso tnNode.Parent.Checked = True Then
        tnNode.Parent.Checked = False
        CascadeCheckboxValueUp(tnNode.Parent)
      End If
    End If
  End Sub

  '======================================================================
  'EXPAND/COLLAPSE/UNSELECT TREE
  '======================================================================
  Private Sub ExpandOrCollapse(ByVal tnNode As TreeNode, _
                               ByVal boolExpand As Boolean)

    If boolExpand = True Then
      tnNode.Expand()
    Else
      tnNode.Collapse()
    End If
  End Sub

  Private Sub SetBoldOrNormal(ByVal tnNode As TreeNode, ByVal boolBolded As Boolean)

    If boolBolded = True Then
    Else
    End If

  End Sub

  '======================================================================
  'EXPAND/COLLAPSE/UNSELECT/ SELECT PAGE RANGE
  '======================================================================
  Private Sub btnSelectPageRange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPageRange.Click

    ' There is nothing to select when loading failed and the tree has no root.
    If tvPrintManager.Nodes.Count = 0 Then
      Exit Sub
    End If
    Dim frmRange As New frmPrintManagerRange

    ' The dialog opens on the full range found while the tree was built.
    frmRange.PageStart = mintPageNumberMin
    frmRange.PageEnd = mintPageNumberMax
    frmRange.ShowDialog()
    If frmRange.DialogResult = System.Windows.Forms.DialogResult.OK Then
      ' Adds to the current selection, so pages outside the range keep their state; because
      ' Checked is set from code, AfterCheck does not cascade and the parent file and folder boxes
      ' are left unchanged.
      SelectPageNodes(tvPrintManager_Root, frmRange.PageStart, frmRange.PageEnd)
    End If
    frmRange.Close()
    frmRange.Dispose()

  End Sub
  ''' <summary>
  ''' Walks the whole tree and checks each page node whose number lies inside the inclusive range;
  ''' with start 3 and end 5, pages 3, 4 and 5 are checked and page 6 is not.
  ''' </summary>
  Private Sub SelectPageNodes(ByVal tnNode As VsdSelectorTreeNode, _
                              ByVal intPageMin As Integer, _
                              ByVal intPageMax As Integer)
    Dim intPage As Integer
    Dim tnChild As VsdSelectorTreeNode

    If tnNode.TreeNodeType = VsdSelectorTreeNodeType.VisioPage Then
      intPage = tnNode.VsdPage.PageNumberInteger
      If intPage >= intPageMin AndAlso intPage <= intPageMax Then
        tnNode.Checked = True
        tnNode.EnsureVisible()
      End If
    Else
      For Each tnChild In tnNode.Nodes
        SelectPageNodes(tnChild, intPageMin, intPageMax)
      Next
    End If
  End Sub

  Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click

    tvPrintManager.ExpandAll()

  End Sub

  Private Sub btnUnselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnselectAll.Click
    If tvPrintManager.Nodes.Count = 0 Then
      Exit Sub
    End If
    UnselectAll(tvPrintManager_Root)
  End Sub
  ''' <summary>
  ''' Clears every node one by one, since changes made from code do not trigger the cascade in
  ''' AfterCheck.
  ''' </summary>
  Private Sub UnselectAll(ByVal tnNode As VsdSelectorTreeNode)
    Dim tnChild As VsdSelectorTreeNode

    tnNode.Checked = False
    For Each tnChild In tnNode.Nodes
      UnselectAll(tnChild)
    Next
  End Sub

  ''' <summary>
  ''' Expands folders recursively and collapses file nodes without descending into them.
  ''' </summary>
  Private Sub ExpandToVisioFiles(ByVal tnNode As VsdSelectorTreeNode)
    Dim tnChild As VsdSelectorTreeNode

    Select Case tnNode.TreeNodeType
      Case VsdSelectorTreeNodeType.Folder
        tnNode.Expand()
        For Each tnChild In tnNode.Nodes
          ExpandToVisioFiles(tnChild)
        Next
      Case VsdSelectorTreeNodeType.VisioFile
        tnNode.Collapse()
      Case VsdSelectorTreeNodeType.VisioPage
        ' Do nothing
    End Select
  End Sub


  ''' <summary>
  ''' Collects the print list depth first in tree order. A checked page adds its ProjectDbVsdPage.
  ''' When printing by file, a checked file node adds a ProjectDbVsdFile and its pages are not
  ''' visited, so the document prints once as a whole; an unchecked file, or any file in the other
  ''' mode, is searched for checked pages.
  ''' </summary>
  Private Sub GetCheckedPageList(ByVal tnNode As VsdSelectorTreeNode, _
                                 ByVal alPages As ArrayList)

    Dim tnChild As VsdSelectorTreeNode
    Dim pdbFile As ProjectDbVsdFile

    If tnNode.TreeNodeType = VsdSelectorTreeNodeType.VisioPage Then
      If tnNode.Checked Then
        alPages.Add(tnNode.VsdPage)
      End If
    ElseIf tnNode.TreeNodeType = VsdSelectorTreeNodeType.VisioFile Then
      If optPrintOrderByFile.Checked AndAlso tnNode.Checked Then
        ' Only FileName is set; PrintPages uses it for the status display and for
        ' FileAbsolutePath.
        pdbFile = New ProjectDbVsdFile
        pdbFile.FileName = tnNode.VsdPage.FileName
        alPages.Add(pdbFile)
      Else
        For Each tnChild In tnNode.Nodes
          GetCheckedPageList(tnChild, alPages)
        Next
      End If
    Else
      For Each tnChild In tnNode.Nodes
        GetCheckedPageList(tnChild, alPages)
      Next
    End If

  End Sub

  '======================================================================
  ' PRINTING
  '======================================================================
  Private Sub btnPrintSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintSelected.Click

    Dim alPages As New ArrayList

    If tvPrintManager.Nodes.Count > 0 Then
      GetCheckedPageList(tvPrintManager_Root, alPages)
    End If

    ' An empty tree or an empty selection ends here without opening the status dialog.
    If alPages.Count = 0 Then
      MessageBox.Show("There are no pages selected to print", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If

    ' The sorting and the debug loops treat every element as a ProjectDbVsdPage; file entries are
    ' added only when optPrintOrderByFile is checked.
    If optPrintOrderByPageNumber.Checked Then
      Debug.WriteLine("BEFORE SORTING:")
      Dim x As ProjectDbVsdPage
      For Each x In alPages
        Debug.WriteLine(x.PageNumber)
      Next

      alPages.Sort(New ProjectDbVsdFilePageNumberComparer())

      Debug.WriteLine("AFTER SORTING:")
      For Each x In alPages
        Debug.WriteLine(x.PageNumber)
      Next
    End If

    ' Stored for PrintPages, which the status dialog calls through ActionCallback.
    malPagesToPrint = alPages

    Dim ds2frmStatus As New frmVisioFileStatus
    Dim strError As String

    ds2frmStatus.Owner = Me
    ds2frmStatus.Text = "Printing..."
    ds2frmStatus.ActionCallback = AddressOf PrintPages

    ds2frmStatus.ShowDialog()

    strError = ds2frmStatus.ErrorMessage

    ds2frmStatus.Close()
    ds2frmStatus.Dispose()

    MessageBox.Show("Printing Complete.", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Information)

  End Sub

  ''' <summary>
  ''' Prints each entry of malPagesToPrint in list order and updates the status form before each
  ''' one. A ProjectDbVsdPage opens just that page by its VisioPageID; any other entry is treated as
  ''' a ProjectDbVsdFile and its whole document is printed. The first failure stops the loop, Visio
  ''' is quit afterwards, and the error is shown here rather than returned.
  ''' </summary>
  Function PrintPages(ByVal frmStatus As frmVisioFileStatus) As String

    Dim objVisio As New Aldenor.Office.SwVisioApplication

    Dim strError As String
    Dim strFileAbsolutePath As String
    Dim strFolder As String

    Dim objVisioPage As Microsoft.Office.Interop.Visio.Page
    Dim objVisioDoc As Microsoft.Office.Interop.Visio.Document
    Dim pdbPage As ProjectDbVsdPage
    Dim pdbFile As ProjectDbVsdFile
    Dim objElement As Object

    ' The bar advances before each entry is processed, so it reaches Maximum when the last entry
    ' starts.
    frmStatus.pbStatus.Maximum = malPagesToPrint.Count
    frmStatus.pbStatus.Value = 0
    Application.DoEvents()

    For Each objElement In malPagesToPrint
      frmStatus.pbStatus.Value = frmStatus.pbStatus.Value + 1

      ' An exact type test: only ProjectDbVsdPage takes this branch, and everything else goes to
      ' the file branch.
      If objElement.GetType Is GetType(ProjectDbVsdPage) Then
        pdbPage = DirectCast(objElement, ProjectDbVsdPage)

        strFolder = SwFile.FileSpecPath(pdbPage.FileName, False)
        strFolder = DsProject.RemoveFolderCodesFromPath(strFolder)

        frmStatus.txtFolderName.Text = SwFile.FileSpecFitControlWidth(strFolder, _
                                                                        frmStatus.txtFolderName, "", -1)
        frmStatus.txtFileName.Text = SwFile.FileSpecFileName(pdbPage.FileName)

        frmStatus.txtPageNumber.Text = pdbPage.PageNumber

        ' Lets the status form repaint and process a Cancel click; the cancel check comes next, so
        ' the entry shown is not opened.
        Application.DoEvents()

        If frmStatus.Canceled = True Then
          Exit For
        End If

        strFileAbsolutePath = pdbPage.FileAbsolutePath(Me.ProjectDb.SnapshotTreeRoot)

        objVisioPage = objVisio.OpenDrawingPage(strFileAbsolutePath, pdbPage.VisioPageID, 0)
        If objVisioPage Is Nothing Then
          strError = objVisio.ErrorMessage
          Exit For
        End If

        objVisioDoc = objVisioPage.Document
        ' Index 0 is the default-printer placeholder, so in that case the document keeps its own
        ' printer setting; otherwise the Printer property of the page's Document is set.
        If lbxPrinter.SelectedIndex > 0 Then
          Try
            objVisioDoc.Printer = lbxPrinter.Text
          Catch ex As Exception
            strError = "Unable to select printer '" & lbxPrinter.Text & "': " & ex.Message
            Exit For
          End Try
        End If

        strError = VisioPagePrint(objVisioPage)
        If strError <> "" Then
          ' The text returned by VisioPagePrint is replaced by a message naming the page and file.
          strError = "Unable to print page '" & pdbPage.PageName & "' in '" & SwFile.FileSpecFileName(pdbPage.FileName) & "'"
          Exit For
        End If
      Else
        pdbFile = DirectCast(objElement, ProjectDbVsdFile)

        strFolder = SwFile.FileSpecPath(pdbFile.FileName, False)
        strFolder = DsProject.RemoveFolderCodesFromPath(strFolder)

        frmStatus.txtFolderName.Text = SwFile.FileSpecFitControlWidth(strFolder, _
                                                                        frmStatus.txtFolderName, "", -1)
        frmStatus.txtFileName.Text = SwFile.FileSpecFileName(pdbFile.FileName)

        ' Whole-document entries have no single page number, so the status shows ALL.
        frmStatus.txtPageNumber.Text = "ALL"

        Application.DoEvents()

        If frmStatus.Canceled = True Then
          Exit For
        End If

        strFileAbsolutePath = pdbFile.FileAbsolutePath(Me.ProjectDb.SnapshotTreeRoot)

        objVisioDoc = objVisio.OpenDrawing(strFileAbsolutePath, 0)
        If objVisioDoc Is Nothing Then
            strError = objVisio.ErrorMessage
            Exit For
        End If

        If lbxPrinter.SelectedIndex > 0 Then
          Try
            objVisioDoc.Printer = lbxPrinter.Text
          Catch ex As Exception
            strError = "Unable to select printer '" & lbxPrinter.Text & "': " & ex.Message
            Exit For
          End Try
        End If

        strError = VisioDocumentPrint(objVisioDoc)
        If strError <> "" Then
          strError = "Unable to print document '" & SwFile.FileSpecFileName(pdbFile.FileName) & "'"
          Exit For

        End If
      End If
    Next

    ' Reached after completion, a cancel or any Exit For, so Visio is closed on every normal path
    ' out of the loop.
    objVisio.Quit()

    If strError <> "" Then
      MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

  End Function

  ''' <summary>
  ''' The page-only form of PrintPages: For Each converts every element of malPagesToPrint to
  ''' ProjectDbVsdPage, so each one must be a page and a list built in print-by-file mode does not
  ''' fit. Apart from that it opens, assigns a printer to and prints each page as PrintPages does,
  ''' stopping at the first failure or a cancel.
  ''' </summary>
  Function PrintPages_V2(ByVal frmStatus As frmVisioFileStatus) As String

    Dim objVisio As New Aldenor.Office.SwVisioApplication

    Dim strError As String
    Dim strFileAbsolutePath As String
    Dim strFolder As String

    Dim objVisioPage As Microsoft.Office.Interop.Visio.Page
    Dim objVisioDoc As Microsoft.Office.Interop.Visio.Document
    Dim pdbPage As ProjectDbVsdPage

    frmStatus.pbStatus.Maximum = malPagesToPrint.Count
    frmStatus.pbStatus.Value = 0

    Application.DoEvents()

    For Each pdbPage In malPagesToPrint

      frmStatus.pbStatus.Value = frmStatus.pbStatus.Value + 1

      strFolder = SwFile.FileSpecPath(pdbPage.FileName, False)
      strFolder = DsProject.RemoveFolderCodesFromPath(strFolder)

      frmStatus.txtFolderName.Text = SwFile.FileSpecFitControlWidth(strFolder, _
                                                                      frmStatus.txtFolderName, "", -1)
      frmStatus.txtFileName.Text = SwFile.FileSpecFileName(pdbPage.FileName)

      frmStatus.txtPageNumber.Text = pdbPage.PageNumber

      Application.DoEvents()

      If frmStatus.Canceled = True Then
        Exit For
      End If

      strFileAbsolutePath = pdbPage.FileAbsolutePath(Me.ProjectDb.SnapshotTreeRoot)

      objVisioPage = objVisio.OpenDrawingPage(strFileAbsolutePath, pdbPage.VisioPageID, 0)
      If objVisioPage Is Nothing Then
        strError = objVisio.ErrorMessage
        Exit For
      End If

      objVisioDoc = objVisioPage.Document
      If lbxPrinter.SelectedIndex > 0 Then
        Try
          objVisioDoc.Printer = lbxPrinter.Text
        Catch ex As Exception
          strError = "Unable to select printer '" & lbxPrinter.Text & "': " & ex.Message
          Exit For
        End Try
      End If

      strError = VisioPagePrint(objVisioPage)
      If strError <> "" Then
        strError = "Unable to print page '" & pdbPage.PageName & "' in '" & SwFile.FileSpecFileName(pdbPage.FileName) & "'"
        Exit For
      End If

    Next

    objVisio.Quit()

    If strError <> "" Then
      MessageBox.Show(strError, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If

  End Function


End Class
