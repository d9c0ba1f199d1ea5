' Defines a tree node for an area and system selector. Each node is an area, a Visio or Excel
' system or subsystem, or a part, and carries a number that comes from a shared counter when none
' is given. Its icon is looked up by type through a tree view wrapper, and its text is built from
' any attached system or part data. The constructors chain in order: the numbering constructor
' runs first, then the type constructor sets the text and icon, and the parent and part variants
' finally attach the node to its parent. The recursive helpers descend only through area children
' to find an area by number, collect system nodes or build a dotted area path.
Option Explicit On
Option Strict On

Imports Aldenor.IO

Public Class AreaSystemSelectorTreeNode
    Inherits TreeNode

    ''' <summary>
    ''' One counter shared by every instance; only the auto-numbering path of the first constructor
    ''' reads and advances it.
    ''' </summary>
    Private Shared mintNextNodeNumber As Integer
    Private mvarNodeType As AreaSystemSelectorTreeNodeType
    Private mvarNodeNumber As Integer    ' actually the area ID/ system ID number
    Private mvarVsdSystem As ProjectDbVsdSystem
    ''' <summary>
    ''' A value above 1 makes UpdateSystemNodeText append a "(Typical of N)" suffix to system and
    ''' subsystem text.
    ''' </summary>
    Private mvarTypicalOf As Integer
    Private mvarIsPlaceholderSystem As Boolean
    Private mvarVsdPart As ProjectDbVsdPart

    ''' <summary>
    ''' Setting this changes the number that the next auto-numbered node receives; existing nodes
    ''' keep their numbers.
    ''' </summary>
    Public Shared Property NextNodeNumber() As Integer
        Get
            Return mintNextNodeNumber
        End Get
        Set(ByVal Value As Integer)
            mintNextNodeNumber = Value
        End Set
    End Property

    Public Overridable Property NodeType() As AreaSystemSelectorTreeNodeType
        Get
            Return mvarNodeType
        End Get
        Set(ByVal Value As AreaSystemSelectorTreeNodeType)
            mvarNodeType = Value
        End Set
    End Property

    ''' <summary>
    ''' Only the Visio and Excel system types return True; subsystems, areas, parts and any other
    ''' value return False.
    ''' </summary>
    Public Shared Function IsSystemTreeNodeType(ByVal intNodeType As AreaSystemSelectorTreeNodeType) As Boolean
        Select Case intNodeType
            Case AreaSystemSelectorTreeNodeType.VisioSystem, AreaSystemSelectorTreeNodeType.ExcelSystem
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsSystemTreeNodeType() As Boolean
        Return IsSystemTreeNodeType(NodeType)
    End Function

    ''' <summary>
    ''' The subsystem counterpart of IsSystemTreeNodeType; no type counts as both a system and a
    ''' subsystem.
    ''' </summary>
    Public Shared Function IsSubSystemTreeNodeType(ByVal intNodeType As AreaSystemSelectorTreeNodeType) As Boolean
        Select Case intNodeType
            Case AreaSystemSelectorTreeNodeType.VisioSubSystem, AreaSystemSelectorTreeNodeType.ExcelSubSystem
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsSubSystemTreeNodeType() As Boolean
        Return IsSubSystemTreeNodeType(NodeType)
    End Function

    Public Overridable Property NodeNumber() As Integer
        Get
            Return mvarNodeNumber
        End Get
        Set(ByVal Value As Integer)
            mvarNodeNumber = Value
        End Set
    End Property

    Public Overridable Property VsdSystem() As ProjectDbVsdSystem
        Get
            Return mvarVsdSystem
        End Get
        Set(ByVal Value As ProjectDbVsdSystem)
            mvarVsdSystem = Value
        End Set
    End Property

    Public Overridable Property TypicalOf() As Integer
        Get
            Return mvarTypicalOf
        End Get
        Set(ByVal Value As Integer)
            mvarTypicalOf = Value
            ' The text is rebuilt as soon as the count changes; for a system or subsystem with no
            ' VsdSystem attached, the text stays as it was.
            UpdateSystemNodeText()
        End Set
    End Property

    Public Overridable Property IsPlaceHolderSystem() As Boolean
        Get
            Return mvarIsPlaceholderSystem
        End Get
        Set(ByVal Value As Boolean)
            mvarIsPlaceholderSystem = Value
        End Set
    End Property


    Public Property VsdPart() As ProjectDbVsdPart
        Get
            Return mvarVsdPart
        End Get
        Set(ByVal Value As ProjectDbVsdPart)
            mvarVsdPart = Value
        End Set
    End Property

    ''' <summary>
    ''' Any negative argument, not just -1, takes the next counter value. For example, with the
    ''' counter at 5, New() gives number 5 and moves the counter to 6, while New(12) gives 12 and
    ''' leaves the counter at 5.
    ''' </summary>
    Public Sub New(Optional ByVal intNodeNumber As Integer = -1)
        If intNodeNumber < 0 Then
            NodeNumber = NextNodeNumber
            NextNodeNumber += 1
        Else
            NodeNumber = intNodeNumber
        End If
    End Sub

    Public Sub New(ByVal tnParent As AreaSystemSelectorTreeNode, _
                   ByVal intNodeType As AreaSystemSelectorTreeNodeType, _
                   ByVal tvwTreeViewWrapper As Aldenor.Windows.Forms.SwTreeViewWrapper)
        Me.New(intNodeType, tvwTreeViewWrapper)
        ' The node is added to the parent only after its text and icon are set; tnParent must not
        ' be Nothing.
        tnParent.Nodes.Add(Me)
    End Sub

    Public Sub New(ByVal intNodeType As AreaSystemSelectorTreeNodeType, _
                   ByVal tvwTreeViewWrapper As Aldenor.Windows.Forms.SwTreeViewWrapper, _
                   Optional ByVal strText As String = "", _
                   Optional ByVal intNodeNumber As Integer = -1)
        Me.New(intNodeNumber)
        NodeType = intNodeType
        ' A blank text falls back to a numbered label, so an area numbered 7 shows "Area 7" and
        ' any other type shows "Node 7".
        If strText = "" Then
            If intNodeType = AreaSystemSelectorTreeNodeType.Area Then
                Text = "Area " & NodeNumber
            Else
                Text = "Node " & NodeNumber
            End If
        Else
            Text = strText
        End If
        With tvwTreeViewWrapper
            ' A type not listed here leaves ImageIndex at its default. SelectedImageIndex is then
            ' copied from it so the icon does not change when the node is selected.
            Select Case intNodeType
                Case AreaSystemSelectorTreeNodeType.Area
                    ImageIndex = .GetImageIndexByTag("Area")
                Case AreaSystemSelectorTreeNodeType.VisioSystem
                    ImageIndex = .GetImageIndexByTag("VisioSystem")
                Case AreaSystemSelectorTreeNodeType.VisioSubSystem
                    ImageIndex = .GetImageIndexByTag("VisioSubSystem")
                Case AreaSystemSelectorTreeNodeType.ExcelSystem
                    ImageIndex = .GetImageIndexByTag("ExcelSystem")
                Case AreaSystemSelectorTreeNodeType.ExcelSubSystem
                    ImageIndex = .GetImageIndexByTag("ExcelSubSystem")
                Case AreaSystemSelectorTreeNodeType.VsdPart
                    ImageIndex = .GetImageIndexByTag("DevicePart")
            End Select
        End With
        SelectedImageIndex = ImageIndex
    End Sub

    Public Sub New(ByVal tnParent As AreaSystemSelectorTreeNode, _
                   ByVal pdbPart As ProjectDbVsdPart, _
                   ByVal tvwTreeViewWrapper As Aldenor.Windows.Forms.SwTreeViewWrapper)
        Me.New(AreaSystemSelectorTreeNodeType.VsdPart, tvwTreeViewWrapper)
        VsdPart = pdbPart
        ' Uses the same "BomTag [PartNumber]" format as UpdateSystemNodeText, so the text stays
        ' consistent if that method runs later; pdbPart must not be Nothing.
        Text = pdbPart.BomTag & " [" & pdbPart.PartNumber & "]"
        tnParent.Nodes.Add(Me)
        Return
    End Sub

    ''' <summary>
    ''' Copies type, text and icons, and recursively clones only area children; system, subsystem
    ''' and part children are dropped. NodeNumber, VsdSystem, TypicalOf, the placeholder flag and
    ''' VsdPart are not copied, and the clone takes a fresh number from the shared counter.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim tnClone As New AreaSystemSelectorTreeNode

        tnClone.NodeType = NodeType
        tnClone.Text = Text
        tnClone.ImageIndex = ImageIndex
        tnClone.SelectedImageIndex = SelectedImageIndex
        For Each tnArea As AreaSystemSelectorTreeNode In Nodes
            If tnArea.NodeType = AreaSystemSelectorTreeNodeType.Area Then
                tnClone.Nodes.Add(CType(tnArea.Clone, TreeNode))
            End If
        Next
        Return tnClone
    End Function

    ''' <summary>
    ''' Leaves out the root's own text. For a tree Root &gt; A &gt; B, node B returns "A.B", node A
    ''' returns "A" and Root returns an empty string. Each ancestor must be of this node type for
    ''' the cast to succeed.
    ''' </summary>
    Public Function FullAreaName() As String
        If Parent Is Nothing Then
            Return String.Empty
        ElseIf Parent.Parent Is Nothing Then
            Return Text
        Else
            Return CType(Parent, AreaSystemSelectorTreeNode).FullAreaName & "." & Text
        End If
    End Function

    Public Sub UpdateSystemNodeText()
        Dim strSystemText As String
        Dim strSubSystemText As String
        Select Case NodeType
            Case AreaSystemSelectorTreeNodeType.Area
                Exit Sub    '<- nothing to do
            Case AreaSystemSelectorTreeNodeType.ExcelSystem, AreaSystemSelectorTreeNodeType.VisioSystem
                If Not VsdSystem Is Nothing Then
                    strSystemText = VsdSystem.System
                    ' For example, system "S" with TypicalOf 3 reads "S (Typical of 3)  [file]",
                    ' where the bracketed part comes from SwFile.FileSpecFileName applied to the
                    ' system's file name.
                    If TypicalOf > 1 Then strSystemText &= " (Typical of " & TypicalOf.ToString & ")"
                    strSystemText &= "  [" & SwFile.FileSpecFileName(VsdSystem.FileName) & "]"
                    Text = strSystemText
                End If
            Case AreaSystemSelectorTreeNodeType.ExcelSubSystem, AreaSystemSelectorTreeNodeType.VisioSubSystem
                If Not VsdSystem Is Nothing Then
                    strSubSystemText = VsdSystem.SubSystem
                    If TypicalOf > 1 Then strSubSystemText &= " (Typical of " & TypicalOf.ToString & ")"
                    strSubSystemText &= "  [" & SwFile.FileSpecFileName(VsdSystem.FileName) & "]"
                    Text = strSubSystemText
                End If
            Case AreaSystemSelectorTreeNodeType.VsdPart
                If Not VsdPart Is Nothing Then
                    Text = VsdPart.BomTag & " [" & VsdPart.PartNumber & "]"
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Searches only direct children and returns the first exact text match, or Nothing. Every
    ''' child must be of this node type for the loop's cast to succeed.
    ''' </summary>
    Public Function FindChildNodeByText(ByVal strText As String) As AreaSystemSelectorTreeNode
        Dim tnChild As AreaSystemSelectorTreeNode
        For Each tnChild In Nodes
            If tnChild.Text = strText Then Return tnChild
        Next
        Return Nothing
    End Function

    ' add the node tnChild after the last area node in this parent
    ' since all systems always follow their areas, there is no way to insert into the
    ' middle of the child list, even if you try.  you can just add to the end
    Public Sub AddNewChildAfterLastArea(ByVal tnChild As AreaSystemSelectorTreeNode)
        Dim n As Integer
        Dim tnArea As AreaSystemSelectorTreeNode

        If Nodes.Count = 0 Then
            Nodes.Add(tnChild)
            Exit Sub
        End If

        ' Scans backward to find the last area and inserts just after it. For example, with
        ' children [A1, A2, S1] the last area is at index 1, so the new node goes in at index 2,
        ' giving [A1, A2, new, S1].
        For n = Nodes.Count - 1 To 0 Step -1
            tnArea = CType(Nodes(n), AreaSystemSelectorTreeNode)
            If tnArea.NodeType = AreaSystemSelectorTreeNodeType.Area Then
                Nodes.Insert(n + 1, tnChild)
                Exit Sub
            End If
        Next
        ' With no area children at all, the new node goes first.
        Nodes.Insert(0, tnChild)
    End Sub

    ''' <summary>
    ''' A depth-first search through area nodes only, returning the first area whose NodeNumber
    ''' matches, in child order. Non-area children are neither matched nor searched below.
    ''' </summary>
    Public Function FindChildByAreaId(ByVal intVsdAreaID As Integer) As AreaSystemSelectorTreeNode
        Dim tnArea As AreaSystemSelectorTreeNode, tnChild As AreaSystemSelectorTreeNode

        For Each tnArea In Nodes
            If tnArea.NodeType = AreaSystemSelectorTreeNodeType.Area Then
                If tnArea.NodeNumber() = intVsdAreaID Then
                    Return tnArea
                Else
                    tnChild = tnArea.FindChildByAreaId(intVsdAreaID)
                    If Not tnChild Is Nothing Then Return tnChild
                End If
            End If
        Next
        Return Nothing
    End Function

    Public Function FindChildBySystemName(ByVal strSystem As String) As AreaSystemSelectorTreeNode
        Dim tnChild As AreaSystemSelectorTreeNode
        For Each tnChild In Nodes
            ' Looks only at direct system children and expects each one to have VsdSystem set,
            ' since its System field is read for the comparison.
            If tnChild.IsSystemTreeNodeType Then
                If CType(tnChild.VsdSystem, ProjectDbVsdSystem).System = strSystem Then Return tnChild
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the area child nearest the end of the child list, or Nothing when there are no
    ''' children or none is an area.
    ''' </summary>
    Public Function FindLastAreaChild() As AreaSystemSelectorTreeNode
        Dim n As Integer
        Dim tnArea As AreaSystemSelectorTreeNode

        If Nodes.Count = 0 Then Return Nothing

        For n = Nodes.Count - 1 To 0 Step -1
            tnArea = CType(Nodes(n), AreaSystemSelectorTreeNode)
            If tnArea.NodeType = AreaSystemSelectorTreeNodeType.Area Then
                Return tnArea
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Appends to the caller's collection without clearing it. System nodes are added in
    ''' depth-first order, recursion passes only through area children, and subsystem and part nodes
    ''' are never added.
    ''' </summary>
    Public Sub GetChildSystemNodes(ByVal collSystemNodes As Collection)
        Dim tnChild As AreaSystemSelectorTreeNode

        For Each tnChild In Nodes()
            With tnChild
                Select Case .NodeType
                    Case AreaSystemSelectorTreeNodeType.Area
                        tnChild.GetChildSystemNodes(collSystemNodes)
                    Case AreaSystemSelectorTreeNodeType.ExcelSystem, AreaSystemSelectorTreeNodeType.VisioSystem
                        collSystemNodes.Add(tnChild)
                    Case AreaSystemSelectorTreeNodeType.ExcelSubSystem, AreaSystemSelectorTreeNodeType.VisioSubSystem
                        ' get only system nodes
                    Case Else
                        ' what the heck are we then?
                End Select
            End With
        Next
    End Sub

End Class
