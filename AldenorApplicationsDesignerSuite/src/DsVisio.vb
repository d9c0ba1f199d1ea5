Imports Visio = Microsoft.Office.Interop.Visio
Imports Aldenor.IO

''' <summary>
''' Names of the shape cells Designer Suite keeps its data in. A title block holds its fields in
''' the custom properties Prop.B1 to Prop.B27 (the Page Wizard writes them by these numbers).
''' </summary>
Public Class DsCellNames

  Public Class TitleBlock
    Public Const PageNumber As String = "Prop.B1"
    Public Const PageCount As String = "Prop.B2"
    Public Const PageTitle As String = "Prop.B3"
    Public Const SoftwareBy As String = "Prop.B4"
    Public Const DesignedBy As String = "Prop.B5"
    Public Const DesignedDate As String = "Prop.B6"
    Public Const CheckedBy As String = "Prop.B7"
    Public Const CheckedDate As String = "Prop.B8"
    Public Const ProjectName As String = "Prop.B9"
    Public Const ProjectNumber As String = "Prop.B10"
    Public Const Address1 As String = "Prop.B21"
    Public Const PageSystem As String = "Prop.B22"
    Public Const Address2 As String = "Prop.B23"
    Public Const Architect As String = "Prop.B24"
    Public Const Engineer As String = "Prop.B25"
    Public Const Contractor As String = "Prop.B26"
    Public Const SoftwareDate As String = "Prop.B27"

    ''' <summary>
    ''' Revision notes 1 to 5 are Prop.B11 to Prop.B15, their dates Prop.B16 to Prop.B20.
    ''' </summary>
    Public Shared Function RevisionNote(ByVal intIndex As Integer) As String
      Return "Prop.B" & (10 + intIndex).ToString
    End Function

    Public Shared Function RevisionDate(ByVal intIndex As Integer) As String
      Return "Prop.B" & (15 + intIndex).ToString
    End Function
  End Class

  Public Class Part
    Public Const PartNumber As String = "Prop.PartNumber"
    Public Const BomTag As String = "Prop.BomTag"
    Public Const System As String = "Prop.System"
    Public Const SubSystem As String = "Prop.SubSystem"
    Public Const Description As String = "Prop.Description"
    Public Const Mfg As String = "Prop.Mfg"
    Public Const Vendor As String = "Prop.Vendor"
    Public Const ShowOnBom As String = "Prop.ShowOnBom"
    Public Const ValvePipingDetail As String = "Prop.ValvePipingDetail"
    ''' <summary>Point i of a device: Prop.PointName1, Prop.PointIoType1, ...</summary>
    Public Const PointPrefix As String = "Prop.Point"
  End Class

  Public Const TableOfContents As String = "Prop.TOC"
  Public Const RevisionBubbleName As String = "Revision Bubble"

End Class

''' <summary>
''' A drawing shape with typed access to its cells. A cell that is missing reads as empty text or 0;
''' writing a missing custom property or user cell adds its row first.
''' </summary>
Public Class DsShape

  Private Const visSectionUser As Short = 242
  Private Const visSectionProp As Short = 243

  Private mvarShape As Visio.Shape

  Public Sub New(ByVal visShape As Visio.Shape)
    mvarShape = visShape
  End Sub

  Public ReadOnly Property Shape() As Visio.Shape
    Get
      Return mvarShape
    End Get
  End Property

  Public Function CellExists(ByVal strCellName As String) As Boolean
    If mvarShape Is Nothing Then Return False
    Return mvarShape.CellExists(strCellName, 0) <> 0
  End Function

  Public Function GetCellStringValue(ByVal strCellName As String) As String
    If Not CellExists(strCellName) Then Return String.Empty
    Return mvarShape.Cells(strCellName).ResultStr("")
  End Function

  ' A part is on the bill of materials unless its Prop.ShowOnBom says 0, FALSE or NO.
  Public Function IsShownOnBom() As Boolean
    Dim strShowOnBom As String = GetCellStringValue(DsCellNames.Part.ShowOnBom).Trim.ToUpper
    Return Not (strShowOnBom = "0" OrElse strShowOnBom = "FALSE" OrElse strShowOnBom = "NO")
  End Function

  Public Function GetCellIntegerValue(ByVal strCellName As String) As Integer
    Dim intValue As Integer
    Integer.TryParse(GetCellStringValue(strCellName).Trim, intValue)
    Return intValue
  End Function

  Public Sub SetCellStringValue(ByVal strCellName As String, ByVal strValue As String)
    EnsureCell(strCellName)
    mvarShape.Cells(strCellName).FormulaU = """" & Replace(strValue, """", """""") & """"
  End Sub

  Public Sub SetCellIntegerValue(ByVal strCellName As String, ByVal intValue As Integer)
    EnsureCell(strCellName)
    mvarShape.Cells(strCellName).FormulaU = intValue.ToString
  End Sub

  ''' <summary>
  ''' A cell array is kept as user cells: User.{name}Count, then User.{name}1 to User.{name}N.
  ''' </summary>
  Public Function GetCellArrayLength(ByVal strArrayName As String) As Integer
    Return GetCellIntegerValue("User." & strArrayName & "Count")
  End Function

  Public Function GetCellArrayStringValue(ByVal strArrayName As String, ByVal intIndex As Integer) As String
    Return GetCellStringValue("User." & strArrayName & intIndex.ToString)
  End Function

  Public Sub SetCellArray(ByVal astrValues() As String, ByVal strArrayName As String)
    Dim intOldCount As Integer = GetCellArrayLength(strArrayName)
    Dim intIndex As Integer
    For intIndex = 1 To astrValues.Length
      SetCellStringValue("User." & strArrayName & intIndex.ToString, astrValues(intIndex - 1))
    Next
    For intIndex = astrValues.Length + 1 To intOldCount
      SetCellStringValue("User." & strArrayName & intIndex.ToString, "")
    Next
    SetCellIntegerValue("User." & strArrayName & "Count", astrValues.Length)
  End Sub

  ''' <summary>
  ''' The shape's text font (Char.Font, Char.Size in points); Arial 10 where the shape names none.
  ''' </summary>
  Public Function GetWindowsFont() As System.Drawing.Font
    Dim strFontName As String = GetCellStringValue("Char.Font")
    Dim sngSize As Single
    If strFontName = "" Then strFontName = "Arial"
    If Not Single.TryParse(GetCellStringValue("Char.Size").Replace("pt", "").Trim, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, sngSize) OrElse sngSize <= 0 Then
      sngSize = 10
    End If
    Return New System.Drawing.Font(strFontName, sngSize)
  End Function

  Public ReadOnly Property IsRevisionBubble() As Boolean
    Get
      Return mvarShape.Name.StartsWith(DsCellNames.RevisionBubbleName, StringComparison.OrdinalIgnoreCase)
    End Get
  End Property

  Public ReadOnly Property IsTitleBlock() As Boolean
    Get
      Return CellExists(DsCellNames.TitleBlock.PageNumber)
    End Get
  End Property

  Public ReadOnly Property IsPart() As Boolean
    Get
      Return GetCellStringValue(DsCellNames.Part.PartNumber).Trim <> ""
    End Get
  End Property

  Private Sub EnsureCell(ByVal strCellName As String)
    If CellExists(strCellName) Then Exit Sub
    If strCellName.StartsWith("Prop.") Then
      mvarShape.AddNamedRow(visSectionProp, strCellName.Substring(5), 0)
    ElseIf strCellName.StartsWith("User.") Then
      mvarShape.AddNamedRow(visSectionUser, strCellName.Substring(5), 0)
    End If
  End Sub

End Class

''' <summary>
''' Finds the Designer Suite shapes on a drawing page.
''' </summary>
Public Class DsVisioPage

  ''' <summary>
  ''' The title block with shape ID intTBShapeID, or the first title block on the page when that ID
  ''' is -1 or no longer there. Nothing when the page has none.
  ''' </summary>
  Public Shared Function FindTitleBlock(ByVal visPage As Visio.Page, ByVal intTBShapeID As Integer) As DsShape
    Dim dsFirst As DsShape = Nothing
    For Each visShape As Visio.Shape In visPage.Shapes
      Dim dsShape As New DsShape(visShape)
      If dsShape.IsTitleBlock Then
        If visShape.ID = intTBShapeID Then Return dsShape
        If dsFirst Is Nothing Then dsFirst = dsShape
      End If
    Next
    Return dsFirst
  End Function

  Public Shared Function FindTableOfContents(ByVal visPage As Visio.IVPage) As DsShape
    For Each visShape As Visio.Shape In visPage.Shapes
      Dim dsShape As New DsShape(visShape)
      If dsShape.CellExists(DsCellNames.TableOfContents) Then Return dsShape
    Next
    Return Nothing
  End Function

End Class

''' <summary>
''' Opens project drawings in the drawing program, with the program's stencil folder on its stencil
''' path (the drawing program's StencilPath setting), which RemoveDs2005StencilPath takes off again.
''' </summary>
Public Class DsVisioDrawing

  Public Enum DsVisioOpenFlags
    [Default] = 0
    [ReadOnly] = 1
  End Enum

  Private Const mcstrVisioSettingsKey As String = "Software\Microsoft\Office\Visio\Application"
  Private Const mcstrStencilPathValue As String = "StencilPath"

  Public Shared Function OpenDrawing(ByVal strFileName As String, ByVal intFlags As DsVisioOpenFlags, ByVal objGlobals As DsGlobals) As String
    Try
      SetStencilPath(objGlobals.Application.ApplicationPath & "Stencils", True)
      Dim visApp As New Visio.Application
      visApp.Visible = True
      If (intFlags And DsVisioOpenFlags.ReadOnly) <> 0 Then
        visApp.Documents.OpenEx(strFileName, 2)
      Else
        visApp.Documents.Open(strFileName)
      End If
      Return String.Empty
    Catch ex As Exception
      Return "Unable to open '" & strFileName & "': " & ex.Message
    End Try
  End Function

  Public Shared Function RemoveDs2005StencilPath() As String
    Try
      SetStencilPath(DsGlobals.Current.Application.ApplicationPath & "Stencils", False)
      Return String.Empty
    Catch ex As Exception
      Return ex.Message
    End Try
  End Function

  Private Shared Sub SetStencilPath(ByVal strFolder As String, ByVal blnAdd As Boolean)
    Dim rk As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(mcstrVisioSettingsKey)
    Dim listPaths As New List(Of String)
    For Each strPath As String In CStr(rk.GetValue(mcstrStencilPathValue, "")).Split(";"c)
      If strPath <> "" AndAlso String.Compare(strPath, strFolder, True) <> 0 Then listPaths.Add(strPath)
    Next
    If blnAdd Then listPaths.Add(strFolder)
    rk.SetValue(mcstrStencilPathValue, String.Join(";", listPaths.ToArray))
    rk.Close()
  End Sub

End Class
