Imports Visio = Microsoft.Office.Interop.Visio

''' <summary>
''' Smart Clone: copies of a shape with all its cells, set side by side in a direction, each
''' copy's tag numbered on from the one before (AHU-1, AHU-2, ...). The clone type is the
''' direction ("Right", "Left", "Up", "Down", optionally after "Ungroup") for one copy made at
''' once, or "Generic" for this dialog, which asks for the direction and the number of copies.
''' </summary>
Public Class frmDsSmartClone

  Private Const mcdblGap As Double = 0.25

  Private mvisShape As Visio.Shape

  Public Function Initialize(ByVal visShape As Visio.Shape, ByVal objGlobals As DsGlobals, ByVal strCloneType As String) As String
    mvisShape = visShape
    If strCloneType = "Generic" Then
      cbxDirection.Items.AddRange(New Object() {"Right", "Left", "Up", "Down"})
      cbxDirection.SelectedIndex = 0
      Return String.Empty
    End If
    Dim strDirection As String = strCloneType
    If strDirection.StartsWith("Ungroup") Then strDirection = strDirection.Substring(7)
    Return CloneShape(strDirection, 1)
  End Function

  ''' <summary>
  ''' Makes intCount copies; returns the error text, "" when done.
  ''' </summary>
  Private Function CloneShape(ByVal strDirection As String, ByVal intCount As Integer) As String
    Dim dblStepX As Double = mvisShape.Cells("Width").ResultIU + mcdblGap
    Dim dblStepY As Double = mvisShape.Cells("Height").ResultIU + mcdblGap
    Select Case strDirection
      Case "Right" : dblStepY = 0
      Case "Left" : dblStepX = -dblStepX : dblStepY = 0
      Case "Up" : dblStepX = 0
      Case "Down" : dblStepX = 0 : dblStepY = -dblStepY
      Case Else
        Return "Unknown Smart Clone type '" & strDirection & "'."
    End Select
    Dim visPage As Visio.Page = mvisShape.ContainingPage
    If visPage Is Nothing Then Return "The shape to Smart Clone is not on a page."
    Dim visFrom As Visio.Shape = mvisShape
    For intCopy As Integer = 1 To intCount
      Dim visCopy As Visio.Shape = visPage.Drop(visFrom, visFrom.Cells("PinX").ResultIU + dblStepX, visFrom.Cells("PinY").ResultIU + dblStepY)
      Dim dsCopy As New DsShape(visCopy)
      If dsCopy.CellExists(DsCellNames.Part.BomTag) Then
        dsCopy.SetCellStringValue(DsCellNames.Part.BomTag, NextTag(dsCopy.GetCellStringValue(DsCellNames.Part.BomTag)))
      End If
      visFrom = visCopy
    Next
    Return String.Empty
  End Function

  ''' <summary>
  ''' The tag with its trailing number one higher, keeping its width: "VAV-09" gives "VAV-10". A
  ''' tag not ending in a number gets "-2".
  ''' </summary>
  Public Shared Function NextTag(ByVal strTag As String) As String
    Dim intDigits As Integer = 0
    Do While intDigits < strTag.Length AndAlso Char.IsDigit(strTag(strTag.Length - 1 - intDigits))
      intDigits += 1
    Loop
    If strTag = "" Then Return strTag
    If intDigits = 0 Then Return strTag & "-2"
    Dim strNumber As String = strTag.Substring(strTag.Length - intDigits)
    Return strTag.Substring(0, strTag.Length - intDigits) & (CLng(strNumber) + 1).ToString.PadLeft(intDigits, "0"c)
  End Function

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Dim strError As String = CloneShape(cbxDirection.Text, CInt(nudCopies.Value))
    If strError <> "" Then
      MessageBox.Show(strError, "Smart Clone", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    Else
      Me.Close()
    End If
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

End Class
