Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports Aldenor.Data
Imports Aldenor.IO
Imports Aldenor.Office
Imports Aldenor.Windows.Forms

''' <summary>
''' Picks a standard system drawing from the System Library folder (LibraryPath). The list can be
''' narrowed to one system category, taken from each drawing's system properties, and shows the
''' properties of the drawing chosen.
''' </summary>
Partial Public Class frmLibrarySystemSelect

    ''' <summary>
    ''' Empty means no drawing is chosen. lvSystems_Populate and the selection handler reset it, and
    ''' btnOK is enabled only while it is non-empty.
    ''' </summary>
    Dim mvarSelectedFile As String = ""
    Dim mvarLibraryPath As String = ""
    ''' <summary>
    ''' One properties form is reused for every selection and is disposed when this form closes.
    ''' </summary>
    Dim mfrmProperties As New frmDsSystemProperties
    Dim mobjGlobals As DsGlobals

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The full path of the drawing chosen; empty until one is.
    ''' </summary>
    Public ReadOnly Property SelectedFile() As String
        Get
            SelectedFile = mvarSelectedFile
        End Get
    End Property

    ''' <summary>
    ''' Call this before the form is shown. It stores the globals and the library path that the
    ''' later handlers depend on.
    ''' </summary>
    Public Sub Initialize(ByVal objGlobals As DsGlobals)
        Dim strError As String = ""
        Dim cn As New SwDbConnection(DsGlobals.GetPartPropsDbFileName())
        ' If the query fails, tbl is Nothing, so only the "(All Systems)" entry is listed.
        Dim tbl As DataTable = cn.ExecuteDataTable("SELECT * FROM tblSystemLibraryCategories ORDER BY CategoryDisplayOrder", "Categories", strError)
        Dim row As DataRow

        mobjGlobals = objGlobals
        mvarLibraryPath = objGlobals.Application.LibraryPath
        cbxCategory.Items.Clear()
        ' The value "0" means no filter, because lvSystems_Populate lists every drawing for
        ' category 0.
        cbxCategory.Items.Add(New SwListBoxItem("(All Systems)", "0"))
        If Not tbl Is Nothing Then
            For Each row In tbl.Rows
                cbxCategory.Items.Add(New SwListBoxItem(SwDataRow.GetStringValue(row, "CategoryName"), SwDataRow.GetStringValue(row, "CategoryID")))
            Next
        End If
        ' This runs after mvarLibraryPath is set because the SelectedIndexChanged it raises fills
        ' the list from that folder.
        cbxCategory.SelectedIndex = 0
    End Sub

    ' The library's drawings in the chosen category: title (or file name) and file name.
    Private Sub lvSystems_Populate()
        ' Val turns the item's value text into a number. Text that does not start with digits
        ' gives 0, which lists all drawings.
        Dim intCategoryID As Integer = Val(CType(cbxCategory.SelectedItem, SwListBoxItem).ValueText)
        Dim strFile As String
        Dim strTitle As String
        Dim lvi As ListViewItem

        ' Clearing the list drops any selection, so the chosen file, properties and OK button are
        ' reset with it.
        lvSystems.Items.Clear()
        rtbProperties.Clear()
        mvarSelectedFile = ""
        btnOK.Enabled = False
        ' A missing library folder leaves the list empty instead of throwing.
        If Not System.IO.Directory.Exists(mvarLibraryPath) Then Exit Sub

        For Each strFile In System.IO.Directory.GetFiles(mvarLibraryPath, "*.vsd")
            ' A drawing is kept when its custom property string maps through CategoryID to the
            ' chosen ID. For example, with category 3 chosen, only files whose string maps to 3
            ' are listed.
            If intCategoryID = 0 OrElse _
               frmDsSystemProperties.CategoryID(SwOleFileProperties.GetCustomPropertyValueString(strFile, frmDsSystemProperties.PROPERTY_CODE_STRING)) = intCategoryID Then
                strTitle = frmDsSystemProperties.FileTitle(strFile)
                ' An empty title falls back to FileSpecFilePrefix of the path, so every row has
                ' text.
                If strTitle = "" Then strTitle = SwFile.FileSpecFilePrefix(strFile)
                lvi = lvSystems.Items.Add(strTitle)
                lvi.SubItems.Add(System.IO.Path.GetFileName(strFile))
                ' Tag holds the full path, which the selection handler reads back as the chosen
                ' file.
                lvi.Tag = strFile
            End If
        Next
    End Sub

    Private Sub cbxCategory_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxCategory.SelectedIndexChanged
        lvSystems_Populate()
    End Sub

    Private Sub lvSystems_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSystems.SelectedIndexChanged
        If lvSystems.SelectedItems.Count = 0 Then
            mvarSelectedFile = ""
            rtbProperties.Clear()
        Else
            mvarSelectedFile = CStr(lvSystems.SelectedItems(0).Tag)
            ' The shared form is loaded for this file, and its properties are then shown as RTF.
            mfrmProperties.Initialize(mobjGlobals, mvarSelectedFile, 1)
            rtbProperties.Rtf = mfrmProperties.GetPropertiesForRtfDisplay()
        End If
        btnOK.Enabled = (mvarSelectedFile <> "")
    End Sub

    Private Sub lvSystems_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvSystems.DoubleClick
        ' A double-click with nothing selected does nothing. Hide keeps the form alive, so the
        ' caller can still read SelectedFile.
        If mvarSelectedFile <> "" Then
            Me.DialogResult = DialogResult.OK
            Me.Hide()
        End If
    End Sub

    Private Sub frmLibrarySystemSelect_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        mfrmProperties.Dispose()
    End Sub

End Class
