' Lets a user edit a table of folder types: a list of codes, plus the properties and four icons of
' the selected type. Initialize fills the list from the table. Choosing a list entry saves the
' edits pending for the previously shown type, then loads the new one. The control keeps the shown
' type in FolderTypeCurrent and tracks unsaved edits with FolderTypeIsDirty.
' FolderTypesHaveChanged stays set once any edit or addition is written to the table, and only the
' owner can clear it.
Option Strict On
Option Explicit On 

Imports Aldenor.Data
Imports Aldenor.Windows.Forms

Partial Public Class uctFolderTypesEditor
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mvarFolderTypeTable As DsFolderTypeTable
    Private mvarFolderTypeIsDirty As Boolean
    ''' <summary>
    ''' Raised by any saved edit or added type; nothing in this control sets it back to False.
    ''' </summary>
    Private mvarFolderTypesHaveChanged As Boolean
    ''' <summary>
    ''' Code of the type shown in the editor, or "" when no list entry is selected.
    ''' </summary>
    Private mvarFolderTypeCurrent As String

    Public Property FolderTypeTable() As DsFolderTypeTable
        Get
            Return mvarFolderTypeTable
        End Get
        Set(ByVal Value As DsFolderTypeTable)
            mvarFolderTypeTable = Value
        End Set
    End Property

    Public Property FolderTypesHaveChanged() As Boolean
        Get
            Return mvarFolderTypesHaveChanged
        End Get
        Set(ByVal Value As Boolean)
            mvarFolderTypesHaveChanged = Value
        End Set
    End Property

    Private Property FolderTypeIsDirty() As Boolean
        Get
            Return mvarFolderTypeIsDirty
        End Get
        Set(ByVal Value As Boolean)
            mvarFolderTypeIsDirty = Value
        End Set
    End Property

    Private Property FolderTypeCurrent() As String
        Get
            Return mvarFolderTypeCurrent
        End Get
        Set(ByVal Value As String)
            mvarFolderTypeCurrent = Value
        End Set
    End Property

    ''' <summary>
    ''' A table of Nothing is stored as is and leaves the list without items.
    ''' </summary>
    Public Sub Initialize(ByVal tblFolderTypeTable As DsFolderTypeTable)
        FolderTypeTable = tblFolderTypeTable
        If Not (tblFolderTypeTable Is Nothing) Then
            Dim drFolderType As DataRow
            For Each drFolderType In tblFolderTypeTable.dtFolderTypes.Rows
                Dim strDescription As String = SwDataRow.GetStringValue(drFolderType, "strDescription", "", "")
                Dim strCode As String = SwDataRow.GetStringValue(drFolderType, "strCode", "", "")
                ' Each entry shows "code - description" but carries only the code as its value,
                ' which later lookups use as the key.
                Dim obListBoxitem As New SwListBoxItem(strCode & " - " & strDescription, strCode)
                lbxFolderType.Items.Add(obListBoxitem)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Called on every selection change, so it first saves the type still held in FolderTypeCurrent
    ''' before that field is overwritten.
    ''' </summary>
    Private Sub PopulateFolderTypeProperties()
        UpdateFolderTypeProperties()

        Dim obListBoxitem As SwListBoxItem = CType(Me.lbxFolderType.SelectedItem, SwListBoxItem)
        If Not (obListBoxitem Is Nothing) Then
            Dim strFolderType As String = obListBoxitem.ValueText

            txtFolderFilter.Text = FolderTypeTable.GetFileNameFilter(strFolderType)
            txtFolderDescription.Text = FolderTypeTable.GetFolderDescription(strFolderType)
            chkIsSystemFolder.Checked = FolderTypeTable.GetIsSearchDirectory(strFolderType)

            ' Slot 0 of the returned array is not read. Slots 1 to 4 go to closed, closed faded,
            ' open and open faded, matching how UpdateFolderTypeProperties builds the array.
            Dim strIconPath() As String = FolderTypeTable.GetIconRelativePaths(strFolderType)
            ficonClosed.IconFileRelativePath = strIconPath(1)
            ficonClosed.LoadIconImage()
            ficonOpen.IconFileRelativePath = strIconPath(3)
            ficonOpen.LoadIconImage()
            ficonClosedFaded.IconFileRelativePath = strIconPath(2)
            ficonClosedFaded.LoadIconImage()
            ficonOpenFaded.IconFileRelativePath = strIconPath(4)
            ficonOpenFaded.LoadIconImage()

            grpFolderProperties.Enabled = True
            grpFolderIcons.Enabled = True

            FolderTypeCurrent = strFolderType
        Else
            txtFolderFilter.Text = ""
            txtFolderDescription.Text = ""
            chkIsSystemFolder.Checked = False
            ficonClosed.Reset()
            ficonOpen.Reset()
            ficonClosedFaded.Reset()
            ficonOpenFaded.Reset()
            grpFolderProperties.Enabled = False
            grpFolderIcons.Enabled = False
            FolderTypeCurrent = ""
        End If

        ' Filling the text boxes, the check box and the icons raises their change handlers, which
        ' set the dirty flag. Clearing it here keeps a freshly loaded type from counting as an
        ' edit.
        FolderTypeIsDirty = False
    End Sub

    ''' <summary>
    ''' Writes the editor's values back to the row for FolderTypeCurrent, but only when the dirty
    ''' flag is set. With no pending edit it returns at once and leaves the table untouched.
    ''' </summary>
    Public Function UpdateFolderTypeProperties() As String
        If FolderTypeIsDirty = False Then
            Return System.String.Empty
        End If

        ' Dim strIconPath(4) gives five slots. The empty slot 0 keeps indexes 1 to 4 in the layout
        ' GetIconRelativePaths returns.
        Dim strIconPath(4) As String
        strIconPath(0) = ""
        strIconPath(1) = ficonClosed.IconFileRelativePath
        strIconPath(2) = ficonClosedFaded.IconFileRelativePath
        strIconPath(3) = ficonOpen.IconFileRelativePath
        strIconPath(4) = ficonOpenFaded.IconFileRelativePath

        FolderTypeTable.UpdateFolderTypeInfo(FolderTypeCurrent, txtFolderDescription.Text, txtFolderFilter.Text, strIconPath, _
                                                       chkIsSystemFolder.Checked)
        FolderTypesHaveChanged = True
        FolderTypeIsDirty = False

        Return Nothing
    End Function

    Private Sub lbxFolderType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbxFolderType.SelectedIndexChanged
        PopulateFolderTypeProperties()


    End Sub

    ''' <summary>
    ''' Saves pending edits first, then takes the lowest code from 55 to 99 with no row in the
    ''' table. For example, if 55 and 56 exist, the new type gets code 57.
    ''' </summary>
    Private Sub btnFolderTypeAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFolderTypeAdd.Click
        UpdateFolderTypeProperties()
        Dim intIndex As Integer
        For intIndex = 55 To 99
            If FolderTypeTable.GetDataRow(intIndex.ToString) Is Nothing Then
                Dim strIconPath(4) As String
                strIconPath(0) = ""
                strIconPath(1) = "\pictures\closedfolder.bmp"
                strIconPath(2) = "\pictures\fclosedfolder.bmp"
                strIconPath(3) = "\pictures\openfolder.bmp"
                strIconPath(4) = "\pictures\fopenfolder.bmp"

                mvarFolderTypeTable.AddFolderType(intIndex.ToString, "New Folder Type", "*.*", strIconPath, _
                                                  False)

                Dim dmListBoxItem As New SwListBoxItem(intIndex.ToString & " - " & "New Folder Type", intIndex.ToString)
                lbxFolderType.Items.Add(dmListBoxItem)
                ' Selecting the new entry raises SelectedIndexChanged, which loads the just-added
                ' row into the editor.
                lbxFolderType.SelectedItem = dmListBoxItem
                FolderTypesHaveChanged = True
                ' Clears any dirty state set while the new row's defaults were loaded, so they are
                ' not written back as an edit.
                FolderTypeIsDirty = False
                Exit For
            End If
        Next
        ' intIndex only reaches 100 when the loop runs to its end without Exit For, meaning every
        ' code from 55 to 99 is already taken.
        If intIndex = 100 Then
            MessageBox.Show("All User-Defined Folder Types are being used.  Please reuse an existing Folder Type", "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' This handler and the other change handlers below mark the shown type as edited. The next
    ''' selection change, addition or outside call to UpdateFolderTypeProperties then writes it.
    ''' </summary>
    Private Sub txtFolderDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolderDescription.TextChanged
        FolderTypeIsDirty = True
    End Sub

    Private Sub txtFolderFilter_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFolderFilter.TextChanged
        FolderTypeIsDirty = True
    End Sub

    Private Sub chkIsSystemFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIsSystemFolder.CheckedChanged
        FolderTypeIsDirty = True
    End Sub

    Private Sub ficonOpen_ImageChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles ficonOpen.ImageChanged
        FolderTypeIsDirty = True
    End Sub

    Private Sub ficonClose_ImageChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles ficonClosed.ImageChanged
        FolderTypeIsDirty = True
    End Sub

    Private Sub ficonOpenFaded_ImageChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles ficonOpenFaded.ImageChanged
        FolderTypeIsDirty = True
    End Sub

    ''' <summary>
    ''' The faded closed icon goes to slot 2 when the edits are saved.
    ''' </summary>
    Private Sub ficonClosedFaded_ImageChanges(ByVal sender As Object, ByVal e As System.EventArgs) Handles ficonClosedFaded.ImageChanged
        FolderTypeIsDirty = True

    End Sub
End Class
