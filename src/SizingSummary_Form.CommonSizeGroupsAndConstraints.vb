' Builds the two tree views of the sizing summary form and tracks counts on their nodes.
' ShowCommonSizeGroups fills the links tree with common size groups and their pipes, pipes outside
' any group, and dependent design links. ShowConstraints fills the constraints tree with design
' requirement sets and the pipes, pumps, control valves and general junctions assigned to each.
' Every node gets a DiagramTreeNode in its Tag, with a node type and a key. SetTreeNodeCounts and
' GetNodeCounts read those tags back through DiagramTree1.Doc, so the trees must be built before
' counts are set. LoadNodes copies a built subtree together with fresh tags.
Imports C1.Win.C1FlexGrid
Imports System.Math
Imports System.Windows.Forms.DataVisualization.Charting
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports RENVEVIA.RTWin30.CodeBase

Partial Friend Class SizingSummary_Form
    Inherits Form

    ''' <summary>
    ''' Nodes are found by key strings: "B" plus the group number for a group, "D" plus the pipe
    ''' index for a grouped or dependent pipe, "C" plus the index for a pipe outside any group, and
    ''' "Z" for the broken links root. Group and container nodes are added before the link pass
    ''' because that pass finds each parent by its key. The root's children end in this order: the
    ''' size/cost summary, the common size root, then the maximum cost groups.
    ''' </summary>
    Private Sub ShowCommonSizeGroups()

        '---------------------------------------------------------------------------------------------------
        'Show the Common Size Groups and the assigned workspace groups
        '---------------------------------------------------------------------------------------------------
        Const CNSTRootKey As String = "AP1"
        Const CNSTRootKeyGrp As String = "AJ1"
        Const CNSTPrefixGroups As String = "B"
        Const CNSTPrefixPipes As String = "C"
        Dim CNSTPrefixPipes2 As String = "E"
        Const CNSTPrefixPipeTags As String = "D"
        Const CNSTBrokenLinks As String = "Z"
        Dim ParentKey As String
        Dim GroupIndex As Integer
        Dim ParentNode As TreeNode
        Dim PipeIndex As Integer
        Dim GroupNode As TreeNode = Nothing
        Dim I As Integer
        Dim NumLinkedPipes As Integer = 0
        Dim NumTotalLinks As Integer
        Dim PipeIndexesComm As Integer
        Dim PipeIndexesNotComm As Integer

        ' In EXE_Mode, a runtime error skips to the next statement, so a failed lookup leaves a
        ' partly built tree instead of stopping the form.
        If EXE_Mode Then On Error Resume Next
        'Clear the list of common Size Groups to view in the Common Size Group Modification Form
        LstCommonSizeGroupNodes.Clear()

        'Clear the linking tree.
        TVW_Links.Nodes.Clear()
        TVW_Links.ImageList = LinkingIcons

        'Show the solution summary
        TVW_Links.Nodes.Add(ShowSizeCostAssignments)

        'Show the Common Size Groups
        ParentNode = CommonControls.AddNodeToTreeView(TVW_Links, "", CNSTRootKey,
                                                      "Common Size Groups", 0, Nothing)

        'Show all the Maximum Cost Groups
        TVW_Links.Nodes.AddRange(ShowMaximumCostGroups)

        ' The root node is tagged after the maximum cost groups are added, but ParentNode still
        ' refers to the common size root, so that root gets the tag.
        Dim NodeCost = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroups, 0, True)
        ParentNode.Tag = NodeCost

        'First show the common size group(s) and their assigned pipes
        GroupIndex = 0
        ' Gathers every pipe index placed in a common size group, so the pipes left over can be
        ' shown separately below.
        Dim ListPipeIndexesCommitted As New List(Of Integer)
        For GroupNum = 1 To ComponentData.WkspGroups.NumGroups
            If ComponentData.WkspGroups(GroupNum).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                Dim nodeGroup As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup, ComponentData.WkspGroups(GroupNum).GroupName, True)
                'Add the common size group as a node in the treeview, then add the group components
                '(i.e. the pipes in the group) as children nodes of the group
                GroupNode = CommonControls.AddNodeToTreeView(TVW_Links, CNSTRootKey, CNSTPrefixGroups & ToSTR(GroupNum), ComponentData.WkspGroups(GroupNum).GroupName, 1, Nothing)
                GroupNode.Tag = nodeGroup
                For I = 1 To ComponentData.WkspGroups(GroupNum).NumPipes
                    'Add each pipe in this group as a child node of the group
                    ListPipeIndexesCommitted.Add(ComponentData.WkspGroups(GroupNum).PipeIndex(I))
                    Dim NodePipe = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, ComponentData.WkspGroups(GroupNum).PipeIndex(I), True)
                    ' Grouped pipes are keyed "D" plus the pipe index, the same prefix used for
                    ' dependent links later, so the link pass can find a grouped pipe as a parent.
                    Dim NodePipe2 As TreeNode = CommonControls.AddNodeToTreeView(TVW_Links, CNSTPrefixGroups & ToSTR(GroupNum), CNSTPrefixPipeTags & ToSTR(ComponentData.WkspGroups(GroupNum).PipeIndex(I)), PipeObj(ComponentData.WkspGroups(GroupNum).PipeIndex(I)).NumberAndName(True, 1, False), 0, Nothing)
                    NodePipe2.Tag = NodePipe
                Next
                ' Group nodes are collected here for use by the common size group modification
                ' form, which is why the list is cleared at the start.
                LstCommonSizeGroupNodes.Add(GroupNode)
            End If
        Next GroupNum

        'Create lists of all the pipes and the pipes which are not in a common size group
        Dim ListPipeIndexesAll As New List(Of Integer)
        For PipeIndexesAll As Integer = 1 To MaxPipeIndex
            ListPipeIndexesAll.Add(PipeIndexesAll)
        Next PipeIndexesAll

        Dim ListPipeIndexesLinked As New List(Of Integer)
        ' Except returns each distinct index of the full list that is not in any group. A pipe
        ' listed in two groups is left out once, and duplicates never appear here. Example: pipes
        ' 1 to 5 with 2 and 4 grouped gives 1, 3 and 5.
        ListPipeIndexesLinked.AddRange(ListPipeIndexesAll.Except(ListPipeIndexesCommitted))

        Dim NodeOutOfGroupSized As TreeNode = Nothing
        Dim NodeOutOfGroupNotSized As TreeNode = Nothing

        Dim ShownGroupNodeSized As Boolean = False
        Dim ShownGroupNodeNotSized As Boolean = False
        ' Pipes with an OptimizeFlag of 3 or more go to the first container. All others go to the
        ' second. Each container is created only when its first pipe arrives, so an empty category
        ' has no node.
        For Each PipeIndexesNotComm In ListPipeIndexesLinked
            'Add the nodes for the pipes which are not in a common size group

            If PipeObj(PipeIndexesNotComm).OptimizeFlag >= 3 Then
                If Not ShownGroupNodeSized Then
                    ShownGroupNodeSized = True
                    Dim nodeNoCommonGroupSized = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn, "NoCommonSizeGroup1", False)
                    ' The container is created with empty text. Its caption is set after the loop,
                    ' once it is known that the container exists.
                    NodeOutOfGroupSized = CommonControls.AddNodeToTreeView(TVW_Links, CNSTRootKey, "NoCommonSizeGroup1", "", 1, Nothing)
                    NodeOutOfGroupSized.Tag = nodeNoCommonGroupSized
                End If
                Dim NodePipeCommon = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, PipeIndexesNotComm, True)
                Dim NodePipeCommon2 As TreeNode = CommonControls.AddNodeToTreeView(TVW_Links, "NoCommonSizeGroup1", CNSTPrefixPipes & PipeIndexesNotComm, PipeObj(PipeIndexesNotComm).NumberAndName(True, 1, False), 2, Nothing)
                NodePipeCommon2.Tag = NodePipeCommon
            Else
                If Not ShownGroupNodeNotSized Then
                    ShownGroupNodeNotSized = True
                    Dim nodeNoCommonGroupNotSized = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn, "NoCommonSizeGroup2", False)
                    NodeOutOfGroupNotSized = CommonControls.AddNodeToTreeView(TVW_Links, CNSTRootKey, "NoCommonSizeGroup2", "", 1, Nothing)
                    NodeOutOfGroupNotSized.Tag = nodeNoCommonGroupNotSized
                End If
                Dim NodePipeCommon = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, PipeIndexesNotComm, True)
                Dim NodePipeCommon2 As TreeNode = CommonControls.AddNodeToTreeView(TVW_Links, "NoCommonSizeGroup2", CNSTPrefixPipes & PipeIndexesNotComm, PipeObj(PipeIndexesNotComm).NumberAndName(True, 1, False), 2, Nothing)
                NodePipeCommon2.Tag = NodePipeCommon
            End If

        Next

        ' Removing and re-adding a container moves it to the end of the root's children. Because
        ' the sized container is moved first, the final order is always the groups, then sized,
        ' then not sized. This holds even when an unsized pipe created its container first.
        If Not NodeOutOfGroupSized Is Nothing Then
            NodeOutOfGroupSized.Text = "*Not In Group and Sized"
            Dim nodeParent = NodeOutOfGroupSized.Parent
            nodeParent.Nodes.Remove(NodeOutOfGroupSized)
            nodeParent.Nodes.Add(NodeOutOfGroupSized)
        End If

        If Not NodeOutOfGroupNotSized Is Nothing Then
            NodeOutOfGroupNotSized.Text = "*Not in Group and Not Sized"
            Dim nodeParent = NodeOutOfGroupNotSized.Parent
            nodeParent.Nodes.Remove(NodeOutOfGroupNotSized)
            nodeParent.Nodes.Add(NodeOutOfGroupNotSized)
        End If

        ' ParentNode still refers to the common size root, so this counts the groups plus up to
        ' two containers. Example: two groups and both containers give 4.
        LBL_NumberOfDesignVariables.Text = ToSTR(ParentNode.Nodes.Count)

        'Add the linking information to the tree.
        'Loop through the list of pipe objects which are linked to the
        'design pipes and add their information to the tree.
        NumLinkedPipes = 0
        ' The links pass visits pipes through PipeIndexes, not by raw number. A dependent is
        ' nested under its target only if the target's node already exists at the moment it is
        ' visited.
        For PipeNumber = 1 To MaxPipeIndex
            PipeIndex = PipeIndexes(PipeNumber)
            With PipeObj(PipeIndex)
                ' Only pipes that are both linked (LinkData above 0) and whose OptimizeFlag is
                ' optimizeREQUIRED are counted and shown.
                If .LinkData > 0 And .OptimizeFlag = OptimizeEnum.optimizeREQUIRED Then
                    NumLinkedPipes = NumLinkedPipes + 1
                    ' A positive ultimate link index is taken as a usable link chain. Otherwise
                    ' the pipe is added directly under the common size root with the linking error
                    ' caption.
                    If .GetUltimateLinkPipeIndex(False) > 0 Then
                        'The link data for this pipe is OK..continue
                        I = PipeIndexFromTag(.LinkData) 'Get the array index of the linked pipe object.
                        NumTotalLinks = Optimization_Mod.NumLinkedPipes(.Number, False)
                        ' The target's own LinkData picks the key to search for. Only 0 uses the
                        ' "C" key of an out-of-group pipe. Any other value, including -1, uses the
                        ' "D" key shared by grouped pipes and dependents, so a dependent of a
                        ' dependent nests under it.
                        If PipeObj(I).LinkData = -1 Then
                            ParentKey = CNSTPrefixPipeTags & I
                        Else
                            If PipeObj(I).LinkData = 0 Then
                                ParentKey = CNSTPrefixPipes & I
                            Else
                                ParentKey = CNSTPrefixPipeTags & I
                            End If
                        End If
                        ' If no node with the target key exists yet, the dependent goes under the
                        ' broken links root instead of its target.
                        If Not CommonControls.FindTreeNodeByNameKey(TVW_Links, ParentKey) Is Nothing Then
                            Dim NodePRes = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, PipeIndex, True)
                            ParentNode = CommonControls.AddNodeToTreeView(TVW_Links, ParentKey, CNSTPrefixPipeTags & ToSTR(
                                PipeIndex), PipeObj(PipeIndex).NumberAndName(True, 1, False) + " -- Dependent Design Link",
                                                             4, Nothing)
                            ParentNode.Tag = NodePRes
                        Else
                            ParentKey = CNSTBrokenLinks
                            'Create the Broken Links root node.
                            If CommonControls.FindTreeNodeByNameKey(TVW_Links, ParentKey) Is Nothing Then
                                ParentNode = CommonControls.AddNodeToTreeView(TVW_Links, "", ParentKey,
                                                                        "Broken Links", 5, Nothing)
                            End If
                            ParentNode = CommonControls.AddNodeToTreeView(TVW_Links, ParentKey, CNSTPrefixPipeTags & ToSTR(PipeIndex), PipeObj(PipeIndex).NumberAndName(True, 1, False) + " -- Dependent Design Link", 4, Nothing)
                        End If
                    Else
                        'Linking error..no ultimate link
                        ParentNode = CommonControls.AddNodeToTreeView(TVW_Links, CNSTRootKey, CNSTPrefixPipeTags & ToSTR(
                            PipeIndex), PipeObj(PipeIndex).NumberAndName(True, 1, False) + " -- Linking Error", 5, Nothing)
                    End If
                Else
                    'This pipe is a fixed dimension pipe or not a common size group pipe
                    'Do not include in the list.
                End If
            End With
        Next PipeNumber

        'Show the number of linked pipes
        LBL_NumberOfLinkedPipes.Text = ToSTR(NumLinkedPipes)

        'Show the number of unoptimized pipes
        Dim NumUnoptimizedPipes As Integer
        ' GroupIndex is set to 0 above and not changed, so this is MaxPipeIndex minus the linked
        ' count. Example: 20 pipes with 3 linked shows 17.
        NumUnoptimizedPipes = (MaxPipeIndex - NumLinkedPipes - GroupIndex)
        LBL_NumberUnoptimizedPipes.Text = ToSTR(NumUnoptimizedPipes)

        ParentNode = Nothing

    End Sub

    ''' <summary>
    ''' Applies the counting to every root node of the tree, and each root then recurses into its
    ''' own children.
    ''' </summary>
    Public Sub SetTreeNodeCounts(ByRef tvw As TreeView)
        For Each nd As TreeNode In tvw.Nodes
            SetTreeNodeCounts(nd)
        Next
    End Sub

    ''' <summary>
    ''' Appends " (n)" to a node's text when n of its direct children are marked Counted, then
    ''' recurses. Example: "Group A" with three counted pipes becomes "Group A (3)". The text
    ''' without the count is kept in TextWithoutCount. The current nd.Text is taken as the uncounted
    ''' text, so this expects text that has no count appended yet.
    ''' </summary>
    Public Sub SetTreeNodeCounts(ByRef nd As TreeNode)
        If nd.Nodes.Count > 0 Then
            ' Every node visited must carry a tag that the diagram document can resolve to a
            ' DiagramTreeNode. Otherwise nodeCounted has nothing to set.
            Dim nodeCounted = DiagramTree1.Doc.GetDiagramTreeNodeFromTreeNodeTag(nd)
            Dim Counts = GetNodeCounts(nd)
            If Counts > 0 Then
                nodeCounted.TextWithoutCount = nd.Text
                nodeCounted.TextCount = GetNodeCounts(nd)
                nd.Text = nd.Text + " (" + nodeCounted.TextCount + ")"
            Else
                nodeCounted.TextWithoutCount = nd.Text
                nodeCounted.TextCount = ""
                nd.Text = nd.Text
            End If

            For Each node As TreeNode In nd.Nodes
                SetTreeNodeCounts(node)
            Next
        Else
            ' A leaf has no count. Its diagram node's own text is copied from the tree node
            ' through the GoNode base type, which a parent node does not receive here.
            Dim nodeCounted = DiagramTree1.Doc.GetDiagramTreeNodeFromTreeNodeTag(nd)
            nodeCounted.TextWithoutCount = nd.Text
            nodeCounted.TextCount = ""
            DirectCast(nodeCounted, Northwoods.Go.GoNode).Text = nd.Text
        End If
    End Sub

    ''' <summary>
    ''' Counts only direct children whose diagram node has Counted set. Grandchildren are not
    ''' included, so each level shows its own count.
    ''' </summary>
    Public Function GetNodeCounts(nd As TreeNode) As Integer
        Dim cnt As Integer = 0
        For Each node As TreeNode In nd.Nodes
            Dim nodeCounted = DiagramTree1.Doc.GetDiagramTreeNodeFromTreeNodeTag(node)
            If (nodeCounted.Counted) Then
                cnt = cnt + 1
            End If
        Next
        Return cnt
    End Function

    Private Sub SSTab_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles SSTab.SelectedPageChanged

    End Sub

    ''' <summary>
    ''' Builds one section per kind of design requirement: pipes, pumps, control valves and general
    ''' junctions. A section appears only when it has at least one constraint set. In each section,
    ''' the set nodes are added first, and then every item is attached under the set it names, which
    ''' is found by key.
    ''' </summary>
    Private Sub ShowConstraints()
        '---------------------------------------------------------------------------------------------------
        'Show the design requirements and the items assigned to them
        '---------------------------------------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer
        Dim NewNode As TreeNode
        Dim ParentNode As TreeNode
        Const ConstraintSet As String = "C"
        Const CNSTRootKeyPipes As String = "AP1"
        Const CNSTRootKeyGrp As String = "AJ1"
        Const CNSTRootKeyPump As String = "AM1"
        Const CNSTRootKeyCV As String = "AC1"
        ' Set node keys are the section root key plus "C" plus the set number. Example: pump set 2
        ' is "AM1C2", and junction 7 assigned to it is keyed "AM1C27".
        Dim PumpSetKey As String = CNSTRootKeyPump & ConstraintSet
        Dim CVSetKey As String = CNSTRootKeyCV & ConstraintSet
        Dim JctSetKey As String = CNSTRootKeyGrp & ConstraintSet
        Dim PipeSetKey As String = CNSTRootKeyPipes & ConstraintSet
        Dim Text As String
        Dim CntPipes As Integer
        Dim CntJcts As Integer
        Dim PipeIndex As Integer
        Dim JctIndex As Integer
        Dim ConstraintSetIndex As Integer
        Dim J As Integer

        TVW_Constraints.Nodes.Clear()
        TVW_Constraints.ImageList = ConstraintSetIcons

        'Show all the design requirements for pipes and their assigned pipes
        With PipeConstraints
            If .NumConstraintSets > 0 Then
                Dim NodeParent = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipes, 0, True)
                ParentNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", CNSTRootKeyPipes, "Pipe Design Requirements", 0, Nothing)
                ParentNode.Tag = NodeParent
                For Index = 1 To .NumConstraintSets
                    CntPipes = NumPipesUsingConstraint(.ConstraintSet(Index).SetName)
                    Dim Node = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe, PipeConstraints.ConstraintSet(Index).SetName, True)
                    ' The set node is attached by passing ParentNode directly with an empty parent
                    ' key, not by key lookup.
                    NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", PipeSetKey & ToSTR(Index),
                                                      PipeConstraints.ConstraintSet(Index).SetName,
                                                      4, ParentNode)
                    NewNode.Tag = Node
                Next
                'Now add all the pipes which use each constraint
                For Index = 1 To MaxPipeIndex
                    ' An item with several constraints is added once under each of its sets, so
                    ' the same pipe can appear in several places.
                    PipeIndex = PipeIndexes(Index)
                    With PipeObj(PipeIndex)
                        For J = 1 To .NumConstraints
                            ' The constraint name is turned back into its set number. That number
                            ' rebuilds the parent key used when the set node was created above.
                            ConstraintSetIndex = PipeConstraints.GetConstraintSetIndex(.ConstraintName(J))
                            Text = PipeSetKey & ToSTR(ConstraintSetIndex)
                            Dim NodePipe = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, PipeIndex, True)
                            NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, Text, Text & ToSTR(PipeIndex),
                                                              .NumberAndName(True, 1, False), 5, Nothing)
                            NewNode.Tag = NodePipe
                        Next J
                    End With
                Next Index
            End If
        End With

        'Show all the design requirements for pumps and their assigned pumps
        With PumpConstraints
            If .NumConstraintSets > 0 Then
                Dim NodeParentPumps = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPumps, 0, True)
                ParentNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", CNSTRootKeyPump,
                                                  "Pump Design Requirements", 1, Nothing)
                ParentNode.Tag = NodeParentPumps
                For Index = 1 To .NumConstraintSets
                    Dim Node = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPump, PumpConstraints.ConstraintSet(Index).SetName, True)
                    NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", PumpSetKey & ToSTR(Index),
                                                      PumpConstraints.ConstraintSet(Index).SetName,
                                                      4, ParentNode)
                    NewNode.Tag = Node
                Next

                'Now add all the pumps which use each constraint
                For Index = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Index)
                    ' Only pump junctions are read here, and their constraint names come from the
                    ' pump-specific data.
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                        With JctObj(JctIndex).JPump
                            For J = 1 To .NumConstraints
                                ConstraintSetIndex = PumpConstraints.GetConstraintSetIndex(.ConstraintName(J))
                                Text = PumpSetKey & ToSTR(ConstraintSetIndex)
                                ' Junction nodes carry the array index, as pipe nodes do.
                                Dim NodePump = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, JctIndex, True)
                                NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, Text, Text & ToSTR(JctIndex), JctObj(JctIndex).NumberAndName(True, 1, False), 6, Nothing)
                                NewNode.Tag = NodePump
                            Next J
                        End With
                    End If
                Next Index
            End If
        End With

        With CVConstraints
            If .NumConstraintSets > 0 Then
                Dim NodeParentCV = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValves, 0, True)
                ParentNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", CNSTRootKeyCV,
                                                  "Control Valve Design Requirements", 2, Nothing)
                ParentNode.Tag = NodeParentCV
                For Index = 1 To .NumConstraintSets
                    CntJcts = NumJctsUsingConstraint(.ConstraintSet(Index).SetName, JunctionTypeEnum.CONTROL_VALVE)
                    Dim Node = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValve, CVConstraints.ConstraintSet(Index).SetName, True)
                    NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", CVSetKey & ToSTR(Index),
                                                      CVConstraints.ConstraintSet(Index).SetName,
                                                      4, ParentNode)
                    NewNode.Tag = Node
                Next
                'Now add all the control valves which use each constraint
                For Index = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Index)
                    ' Only control valve junctions are read here, through their
                    ' control-valve-specific constraint data.
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        With JctObj(JctIndex).JControlValve
                            For J = 1 To .NumConstraints
                                ConstraintSetIndex = CVConstraints.GetConstraintSetIndex(.ConstraintName(J))
                                Text = CVSetKey & ToSTR(ConstraintSetIndex)
                                'Add the control valve
                                Dim NodeControlValve = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, JctIndex, True)
                                NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, Text, Text & ToSTR(JctIndex),
                                                                  JctObj(JctIndex).NumberAndName(True, 1, False), 7, Nothing)
                                NewNode.Tag = NodeControlValve
                            Next J
                        End With
                    End If
                Next Index
            End If
        End With

        With JctConstraints
            If .NumConstraintSets > 0 Then
                Dim NodeParentGeneralJct = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunctions, 0, True)
                ParentNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", CNSTRootKeyGrp, "General Junction Design Requirements", 3, Nothing)
                ParentNode.Tag = NodeParentGeneralJct
                For Index = 1 To .NumConstraintSets
                    CntJcts = NumJctsUsingConstraint(.ConstraintSet(Index).SetName, 0)
                    Dim Node = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunction, JctConstraints.ConstraintSet(Index).SetName, True)
                    NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, "", JctSetKey & ToSTR(Index),
                                                      JctConstraints.ConstraintSet(Index).SetName,
                                                      4, ParentNode)
                    NewNode.Tag = Node
                Next
                'Now add all the general junctions which use each constraint
                For Index = 1 To MaxJctIndex
                    JctIndex = JctIndexes(Index)
                    With JctObj(JctIndex).SpecificJunctionType
                        ' The type checks keep pumps and control valves out of the general
                        ' section, so each one appears only in its own section.
                        If .JctHasConstraints And JctObj(JctIndex).JctType <> JunctionTypeEnum.PUMP _
                                                   And JctObj(JctIndex).JctType <> JunctionTypeEnum.CONTROL_VALVE Then
                            For J = 1 To .NumConstraints
                                ConstraintSetIndex = JctConstraints.GetConstraintSetIndex(.ConstraintName(J))
                                Text = JctSetKey & ToSTR(ConstraintSetIndex)
                                Dim nodeGeneralJct = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, JctIndex, True)
                                NewNode = CommonControls.AddNodeToTreeView(TVW_Constraints, Text, Text & ToSTR(JctIndex),
                                                              JctObj(JctIndex).NumberAndName(True, 1, False), 8, Nothing)
                                NewNode.Tag = nodeGeneralJct
                            Next J
                        End If
                    End With
                Next Index
            End If
        End With

        NewNode = Nothing

    End Sub

    ''' <summary>
    ''' Copies a node and all its descendants recursively, giving each copy a new DiagramTreeNode
    ''' with the original's type and key. Every node in the subtree must have a DiagramTreeNode in
    ''' its Tag. Otherwise the DirectCast or the member access fails.
    ''' </summary>
    Public Function LoadNodes(nd As TreeNode) As TreeNode
        ' The original's ImageIndex is used for both the normal and the selected image, so a copy
        ' shows the same icon when it is selected.
        Dim newtnd = New TreeNode(nd.Text, nd.ImageIndex, nd.ImageIndex)
        ' The third argument is always True, whatever the original tag held, so the copy's tag
        ' does not carry the original's setting over.
        Dim dtnD As New DiagramTreeNode(DirectCast(nd.Tag, DiagramTreeNode).TreeNodeType, (DirectCast(nd.Tag, DiagramTreeNode)).Key, True)
        newtnd.Tag = dtnD
        For Each ndetc As TreeNode In nd.Nodes
            newtnd.Nodes.Add(LoadNodes(ndetc))
        Next
        Return newtnd
    End Function


End Class
