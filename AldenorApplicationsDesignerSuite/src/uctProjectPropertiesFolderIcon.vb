''' <summary>
''' A user control that lets the user pick a bitmap icon from inside the application folder and
''' shows it. The chosen file is stored as a path relative to the application path. That path is
''' shown in a label and joined to the application path to load the image. Browsing rejects files
''' outside the application. If loading the new file fails, the previous path and image are
''' restored, and ImageChanged is raised only when the load succeeds. Reset clears only what is
''' shown, not the stored path.
''' </summary>
Public Class uctProjectPropertiesFolderIcon

  Public Sub New()
    MyBase.New()
    InitializeComponent()
  End Sub

  Private mvarDsGlobals As DsGlobals

  Public Event ImageChanged( _
      ByVal sender As Object, _
      ByVal e As System.EventArgs)

  ''' <summary>
  ''' The browse handler stores this with a leading slash, and Reset leaves it unchanged.
  ''' </summary>
  Private mvarIconFileRelativePath As String

  ' ************************************************************************
  '    uctProjectPropertiesFolderIcon_Load
  '
  '    The Load event handler.
  ' ***********************************************************************
  '
  Private Sub uctProjectPropertiesFolderIcon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Reset clears only the label and image, so the label is shown again from any relative path
    ' stored before Load.
    Reset()
    lblRelativePath.Text = mvarIconFileRelativePath
  End Sub

  ' ************************************************************************
  '    Reset
  '
  '    Set up initial state.
  ' ***********************************************************************
  '
  Public Sub Reset()
    lblRelativePath.Text = ""
    imgIcon.Image = Nothing
  End Sub

  ' ************************************************************************
  '    DsGlobals
  '
  '    DsGlobals Property Procedures
  ' ***********************************************************************
  '
  Public ReadOnly Property DsGlobals() As DsGlobals
    Get
      ' Returns the global gDsGlobals rather than a per-control value, so every instance resolves
      ' paths against the same application.
      DsGlobals = gDsGlobals
    End Get
  End Property

  ' ************************************************************************
  '    Caption
  '
  '    Public properties.
  ' ***********************************************************************
  '
  Public Property Caption() As String
    Get
      Caption = lblCaption.Text
    End Get
    Set(ByVal Value As String)
      lblCaption.Text = Value
    End Set
  End Property

  ' ************************************************************************
  '    IconFileRelativePath
  '
  '    Property Procedures.
  ' ***********************************************************************
  '
  Public Property IconFileRelativePath() As String
    Get
      IconFileRelativePath = mvarIconFileRelativePath
    End Get
    Set(ByVal Value As String)
      mvarIconFileRelativePath = Value
      ' The label updates at once, but the image is not reloaded until LoadIconImage is called.
      lblRelativePath.Text = Value
    End Set
  End Property

  ' ************************************************************************
  '    IconFileFullPath (r/o)
  '
  '    Returns full path icon file is assumed to exist.
  ' ***********************************************************************
  '
  Public ReadOnly Property IconFileFullPath() As String
    Get
      ' The relative path is appended directly, with no separator added, so it depends on the
      ' leading slash stored by the browse handler.
      IconFileFullPath = IO.SwFile.FileSpecNoTrailingSlash(DsGlobals.Application.ApplicationPath) & Me.IconFileRelativePath
    End Get
  End Property

  ' ************************************************************************
  '    LoadIconImage
  '
  '    Load the icon image as it is currently bound to the icon file.
  ' ***********************************************************************
  '
  Public Function LoadIconImage() As String
    ' Returns an empty string on success, or the exception message on failure, so callers test the
    ' string instead of catching.
    Dim imgOld As Image = imgIcon.Image
    Try
      ' The bitmap is copied, so the file is not held open while it is shown.
      Using bmpFile As New Bitmap(IconFileFullPath)
        imgIcon.Image = New Bitmap(bmpFile)
      End Using
    Catch exc As Exception
      ' On any load failure, such as a missing or invalid file, the picture box is left empty.
      imgIcon.Image = Nothing
      Return exc.Message
    Finally
      ' The replaced image is released on both paths.
      If imgOld IsNot Nothing Then imgOld.Dispose()
    End Try
    Return String.Empty
  End Function

  ' ************************************************************************
  '    btnBrowse_Click
  '
  '    Browse to an Icon file.
  ' ***********************************************************************
  '
  Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles btnBrowse.Click
    ' The dialog opens at the folder and file name of the current icon and is filtered to .bmp
    ' files.
    Dim FileSpec As String = IO.SwFile.GetFileOpen( _
        IO.SwFile.FileSpecPath(IconFileFullPath, True), _
        IO.SwFile.FileSpecFileName(IconFileFullPath), _
      "Select a Bitmap Icon", _
      "Bitmap Files (*.bmp)|*.bmp", _
      True)
    ' An empty result means the dialog was cancelled, and nothing changes.
    If FileSpec = "" Then Exit Sub
    ' The old path is kept so that a failed load can be rolled back.
    Dim sSaveIcon As String = IconFileRelativePath
    Dim RelativeSpec As String
    Dim bIsInApp As Boolean
    ' bIsInApp is set by reference and tells whether the file lies under the application path.
    RelativeSpec = IO.SwFile.FileSpecRelativeTo(FileSpec, DsGlobals.Application.ApplicationPath, bIsInApp)
    If Not bIsInApp Then
      Dim msg As String
      msg = "The file you selected is not located in the Designer Suite 2005 Application Folder.  " & _
            "To use this file, copy it to a folder that is in the application, such as " & _
            DsGlobals.Application.ApplicationPath & "Pictures\"
      MessageBox.Show(msg, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
      Exit Sub
    End If
    ' Loading reads the full path, so the path must be set before LoadIconImage runs.
    IconFileRelativePath = IO.SwFile.FileSpecWithLeadingSlash(RelativeSpec)
    Dim sMsg As String
    sMsg = LoadIconImage()
    If sMsg <> "" Then
      ' Rollback restores the old path and reloads its image, ignoring the second result, so if
      ' the old icon also fails the picture stays empty.
      IconFileRelativePath = sSaveIcon
      LoadIconImage()
      sMsg = "Unable to load icon bitmap: " & sMsg
    Else
      ' The event is skipped on cancel, on rejection and on rollback.
      RaiseEvent ImageChanged(Me, New System.EventArgs)
    End If
    If sMsg <> "" Then
      MessageBox.Show(sMsg, "Designer Suite 2005", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End If

  End Sub

End Class
