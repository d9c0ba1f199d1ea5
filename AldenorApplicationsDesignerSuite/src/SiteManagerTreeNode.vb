' Models one node of the Site Manager tree: an area, or a Visio or Excel system or subsystem, each
' with a node number and optionally a ProjectDbVsdSystem record. Nodes built without an explicit
' number take one from a counter shared by all instances, so numbering depends on creation order
' and on any value callers store in NextNodeNumber. The type-based constructor sets the default
' text and icon. System and subsystem nodes later rebuild their text from VsdSystem and TypicalOf
' in UpdateSystemNodeText. The search and gather methods keep area children ahead of system
' children and recurse only through area nodes.
Imports Aldenor.IO

Public Class SiteManagerTreeNode
    Inherits TreeNode

    '--- static properties ---
    Private Shared mintNextNodeNumber As Integer

    '--- instance variable(s) ---
    Private mvarNodeType As SiteManagerTreeNodeType
    Private mvarNodeNumber As Integer
    Private mvarVsdSystem As ProjectDbVsdSystem
    Private mvarTypicalOf As Integer
    Private mvarIsImpliedSystem As Boolean 'True if this node was defined by Double-Clicking in the Site Manager,

    '--- static methods ---
    Public Shared Function IsSiteManagerSystemNode(ByVal intNodeType As SiteManagerTreeNodeType) As Boolean
        ' Any type other than the two system types falls out of the Select, so the function
        ' returns the Boolean default, False; the subsystem test below works the same way.
        Select Case intNodeType
            Case SiteManagerTreeNodeType.VisioSystem, SiteManagerTreeNodeType.ExcelSystem
                Return True
        End Select
    End Function

    Public Function IsSiteManagerSystemNode() As Boolean
        Return IsSiteManagerSystemNode(Me.NodeType)
    End Function

    Public Shared Function IsSiteManagerSubSystemNode(ByVal intNodeType As SiteManagerTreeNodeType) As Boolean
        Select Case intNodeType
            Case SiteManagerTreeNodeType.VisioSubSystem, SiteManagerTreeNodeType.ExcelSubSystem
                Return True
        End Select
    End Function

    Public Function IsSiteManagerSubSystemNode() As Boolean
        Return IsSiteManagerSubSystemNode(Me.NodeType)
    End Function

    '--- static property(ies) ---
    Public Shared Property NextNodeNumber() As Integer
        Get
            Return mintNextNodeNumber
        End Get

        Set(ByVal Value As Integer)
            mintNextNodeNumber = Value
        End Set
    End Property

    '--- instance property(ies) ---
    Public Overridable Property NodeType() As SiteManagerTreeNodeType
        Get
            NodeType = mvarNodeType
        End Get

        Set(ByVal Value As SiteManagerTreeNodeType)
            mvarNodeType = Value
        End Set
    End Property

    Public Overridable Property NodeNumber() As Integer
        Get
            NodeNumber = mvarNodeNumber
        End Get

        Set(ByVal Value As Integer)
            mvarNodeNumber = Value
        End Set
    End Property

    Public Overridable Property VsdSystem() As ProjectDbVsdSystem
        Get
            VsdSystem = mvarVsdSystem
        End Get

        Set(ByVal Value As ProjectDbVsdSystem)
            mvarVsdSystem = Value
        End Set
    End Property

    Public Overridable Property TypicalOf() As Integer
        Get
            TypicalOf = mvarTypicalOf
        End Get

        Set(ByVal Value As Integer)
            ' Setting TypicalOf refreshes Text at once, but setting VsdSystem does not, so when
            ' both change, set VsdSystem first or call UpdateSystemNodeText afterwards.
            mvarTypicalOf = Value
            ' Update Node Text:
            UpdateSystemNodeText()
        End Set
    End Property

    ' True if this node was defined by Double-Clicking in the Site Manager.
    ' It is used to determine if the saved definition file should be saved in
    '  Material Dept or in SysDefs.
    Public Overridable Property IsImpliedSystem() As Boolean
        Get
            IsImpliedSystem = mvarIsImpliedSystem
        End Get

        Set(ByVal Value As Boolean)
            mvarIsImpliedSystem = Value
        End Set
    End Property

    '--- constructors ---
    Public Sub New(Optional ByVal intNodeNumber As Integer = -1)
        ' A negative number (the default -1) means auto-number: with NextNodeNumber at 5 the node
        ' gets 5 and the counter becomes 6. A zero or positive number is used as given and leaves
        ' the counter alone, so it can repeat a number already handed out.
        If intNodeNumber < 0 Then
            Me.NodeNumber = SiteManagerTreeNode.NextNodeNumber
            SiteManagerTreeNode.NextNodeNumber = SiteManagerTreeNode.NextNodeNumber + 1
        Else
            Me.NodeNumber = intNodeNumber
        End If
    End Sub

    Public Sub New(ByVal tnParent As SiteManagerTreeNode, ByVal intNodeType As SiteManagerTreeNodeType, _
                ByVal tvwTreeViewWrapper As Aldenor.Windows.Forms.SwTreeViewWrapper)
        Me.New(intNodeType, tvwTreeViewWrapper)
        ' The child goes at the end of the parent's Nodes, not through AddNewChildAfterLastArea,
        ' so the caller decides whether areas stay ahead of systems.
        tnParent.Nodes.Add(Me)
    End Sub

    Public Sub New(ByVal intNodeType As SiteManagerTreeNodeType, _
                ByVal tvwTreeViewWrapper As Aldenor.Windows.Forms.SwTreeViewWrapper, _
                Optional ByVal strText As String = "", _
                Optional ByVal intNodeNumber As Integer = -1)

        Me.New(intNodeNumber)
        ' Set Node Properties
        Me.NodeType = intNodeType
        ' With no text given the label uses the node number, e.g. number 5 gives "Area 5" for an
        ' area and "Node 5" for any other type.
        If strText = "" Then
            If intNodeType = SiteManagerTreeNodeType.Area Then
                Me.Text = "Area " & CStr(Me.NodeNumber)
            Else
                Me.Text = "Node " & CStr(Me.NodeNumber)
            End If
        Else
            Me.Text = strText
        End If

        ' Icons are looked up by tag in the wrapper's image list; types not listed keep the
        ' default ImageIndex, which the selected icon then mirrors.
        Select Case intNodeType
            Case SiteManagerTreeNodeType.Area
                Me.ImageIndex = tvwTreeViewWrapper.GetImageIndexByTag("Area")
            Case SiteManagerTreeNodeType.VisioSystem
                Me.ImageIndex = tvwTreeViewWrapper.GetImageIndexByTag("VisioSystem")
            Case SiteManagerTreeNodeType.ExcelSystem
                Me.ImageIndex = tvwTreeViewWrapper.GetImageIndexByTag("ExcelSystem")
            Case SiteManagerTreeNodeType.VisioSubSystem
                Me.ImageIndex = tvwTreeViewWrapper.GetImageIndexByTag("VisioSubSystem")
            Case SiteManagerTreeNodeType.ExcelSubSystem
                Me.ImageIndex = tvwTreeViewWrapper.GetImageIndexByTag("ExcelSubSystem")
        End Select
        Me.SelectedImageIndex = Me.ImageIndex
    End Sub

    Public Overrides Function Clone() As Object
        ' The copy comes from the numbering constructor, so it draws a fresh number from the
        ' shared counter instead of this node's NodeNumber; TypicalOf and IsImpliedSystem are not
        ' copied either.
        Dim tnNode As SiteManagerTreeNode = New SiteManagerTreeNode()
        tnNode.NodeType = Me.NodeType
        tnNode.Text = Me.Text
        tnNode.ImageIndex = Me.ImageIndex
        tnNode.SelectedImageIndex = Me.SelectedImageIndex
        ' NOTE: no VsdSystem field

        For Each tnChild As SiteManagerTreeNode In Me.Nodes
            ' Only area children are cloned, recursively, so the copy is the area skeleton of this
            ' subtree with every system and subsystem node left out.
            If tnChild.NodeType = SiteManagerTreeNodeType.Area Then
                tnNode.Nodes.Add(tnChild.Clone())
            End If
        Next

        Return tnNode
    End Function

    ''' <summary>
    ''' Builds a dotted path of area names: the root gives an empty string, its direct children
    ''' their own Text, and deeper nodes the parent's path plus "." and Text, e.g. root &gt; North
    ''' &gt; Pumps gives "North.Pumps". Each ancestor below the root must be a SiteManagerTreeNode
    ''' for the DirectCast.
    ''' </summary>
    Public Function FullAreaName() As String
        If Me.Parent Is Nothing Then  ' Root Folder
            Return String.Empty
        ElseIf Me.Parent.Parent Is Nothing Then
            Return Me.Text
        Else
            Return DirectCast(Me.Parent, SiteManagerTreeNode).FullAreaName() & "." & Me.Text
        End If
    End Function

    Public Sub UpdateSystemNodeText()
        Dim Path As String
        Dim SubSystem As String

        ' Only system and subsystem nodes with VsdSystem set are relabelled; otherwise Text stays
        ' as it was. System nodes use VsdSystem.System and subsystem nodes VsdSystem.SubSystem,
        ' e.g. "P-100" with TypicalOf 3 gives "P-100 (Typical of 3)  [" plus the FileSpecFileName
        ' result and "]"; TypicalOf 0 or 1 adds no suffix.
        Select Case Me.NodeType
            Case SiteManagerTreeNodeType.VisioSystem, SiteManagerTreeNodeType.ExcelSystem
                If Not (Me.VsdSystem Is Nothing) Then
                    Path = Me.VsdSystem.System
                    If Me.TypicalOf > 1 Then
                        Path &= " (Typical of " & Me.TypicalOf.ToString & ")"
                    End If
                    Path &= "  [" & SwFile.FileSpecFileName(Me.VsdSystem.FileName) & "]"
                    Me.Text = Path
                End If
            Case SiteManagerTreeNodeType.VisioSubSystem, SiteManagerTreeNodeType.ExcelSubSystem
                If Not (Me.VsdSystem Is Nothing) Then
                    SubSystem = Me.VsdSystem.SubSystem
                    If Me.TypicalOf > 1 Then
                        SubSystem &= " (Typical of " & Me.TypicalOf.ToString & ")"
                    End If
                    SubSystem &= "  [" & SwFile.FileSpecFileName(Me.VsdSystem.FileName) & "]"
                    Me.Text = SubSystem
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Checks direct children only and returns the first whose Text equals strText, or Nothing;
    ''' system labels carry the suffixes added by UpdateSystemNodeText, so they must be matched in
    ''' full.
    ''' </summary>
    Public Function FindChildNodeByText(ByVal strText As String) As SiteManagerTreeNode
        Dim tnNode As SiteManagerTreeNode

        For Each tnNode In Nodes
            If tnNode.Text = strText Then
                Return tnNode
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Scanning back from the last child, the new node goes right after the last area, e.g.
    ''' children [Area A, Area B, Sys1] put it at index 2, before Sys1; with no area child it goes
    ''' first, and with no children it is simply added.
    ''' </summary>
    Public Sub AddNewChildAfterLastArea(ByVal tnChild As SiteManagerTreeNode)
        Dim intIndex As Integer
        Dim tnNode As SiteManagerTreeNode

        If Me.Nodes.Count = 0 Then ' Add it
            Me.Nodes.Add(tnChild)
        Else
            For intIndex = Me.Nodes.Count - 1 To 0 Step -1
                tnNode = DirectCast(Me.Nodes(intIndex), SiteManagerTreeNode)
                If tnNode.NodeType = SiteManagerTreeNodeType.Area Then
                    Me.Nodes.Insert(intIndex + 1, tnChild)
                    Return
                End If
            Next

            ' At this point we know all child nodes are "Systems" or no child nodes exist:

            Me.Nodes.Insert(0, tnChild)

        End If
    End Sub

    ''' <summary>
    ''' Depth-first search matching an area's NodeNumber against intVsdAreaID; it descends only into
    ''' area children, never checks this node itself, and returns the first match in tree order or
    ''' Nothing.
    ''' </summary>
    Public Function FindChildByAreaId(ByVal intVsdAreaID As Integer) As SiteManagerTreeNode
        Dim tnNode As SiteManagerTreeNode
        Dim tn As SiteManagerTreeNode

        For Each tnNode In Me.Nodes
            If tnNode.NodeType = SiteManagerTreeNodeType.Area Then
                If tnNode.NodeNumber = intVsdAreaID Then
                    Return tnNode
                Else
                    tn = tnNode.FindChildByAreaId(intVsdAreaID)
                    If Not (tn Is Nothing) Then
                        Return tn
                    End If
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Looks only at direct system children and needs both the System name and VsdFileID to match.
    ''' </summary>
    Public Function FindChildBySystemName(ByVal strSystem As String, ByVal intVsdFileID As Integer) As SiteManagerTreeNode
        Dim tnNode As SiteManagerTreeNode

        For Each tnNode In Me.Nodes
            If tnNode.IsSiteManagerSystemNode Then
                If (DirectCast(tnNode.VsdSystem, ProjectDbVsdSystemGeneratedBase).System = strSystem) AndAlso _
                        (DirectCast(tnNode.VsdSystem, ProjectDbVsdSystemGeneratedBase).VsdFileID = intVsdFileID) Then
                    Return tnNode
                End If
            End If
        Next
        Return Nothing
    End Function

    Public Function FindLastAreaChild() As SiteManagerTreeNode
        Dim intIndex As Integer
        Dim tnNode As SiteManagerTreeNode

        If Me.Nodes.Count = 0 Then ' nothing to return:
            Return Nothing
        Else
            For intIndex = Me.Nodes.Count - 1 To 0 Step -1
                tnNode = DirectCast(Me.Nodes(intIndex), SiteManagerTreeNode)
                If tnNode.NodeType = SiteManagerTreeNodeType.Area Then
                    Return tnNode
                End If
            Next
            ' At this point we know all child nodes are "System" nodes,
            '  but they may be VisioSubSystem nodes. In this case
            '  return Nothing:
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Appends to the caller's collection, without clearing it, each Visio and Excel system node
    ''' below this one in tree order, recursing through areas only; subsystem nodes and anything
    ''' under them are neither added nor searched.
    ''' </summary>
    Public Sub GetChildSystemNodes(ByVal collSystemNodes As Collection)

        Dim tnNode As SiteManagerTreeNode

        For Each tnNode In Me.Nodes
            Select Case tnNode.NodeType
                Case SiteManagerTreeNodeType.Area
                    tnNode.GetChildSystemNodes(collSystemNodes)
                Case SiteManagerTreeNodeType.VisioSystem, SiteManagerTreeNodeType.ExcelSystem
                    collSystemNodes.Add(tnNode)
                Case SiteManagerTreeNodeType.VisioSubSystem
                    ' Do nothing here
                Case SiteManagerTreeNodeType.ExcelSubSystem
                    ' Do nothing here
            End Select
        Next

    End Sub

End Class
