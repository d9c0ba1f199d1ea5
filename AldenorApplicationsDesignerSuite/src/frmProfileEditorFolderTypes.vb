''' <summary>
''' Dialog hosting a folder-type editing control. Initialize hands the table to the control, and
''' FolderTypesHaveChanged reads and writes the control's flag. Close pushes pending property edits
''' to the control before hiding, so the caller can then check the flag.
''' </summary>
Public Class frmProfileEditorFolderTypes

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property FolderTypesHaveChanged() As Boolean
        Get
            Return FolderTypesEditControl.FolderTypesHaveChanged
        End Get
        Set(ByVal Value As Boolean)
            FolderTypesEditControl.FolderTypesHaveChanged = Value
        End Set
    End Property

    Public Sub Initialize(ByVal tblFolderTypeTable As DsFolderTypeTable)
        FolderTypesEditControl.Initialize(tblFolderTypeTable)
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        FolderTypesEditControl.UpdateFolderTypeProperties()
        Hide()
    End Sub
End Class
