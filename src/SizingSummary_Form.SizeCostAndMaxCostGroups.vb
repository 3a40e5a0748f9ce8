' Builds two sizing summary branches: one sorts pipes and junctions by how their size and cost are
' treated, and one sorts pumps and control valves into maximum cost groups. Both functions walk
' the 1-based index maps PipeIndexes and JctIndexes up to MaxPipeIndex and MaxJctIndex, and read
' PipeObj and JctObj through them, so those arrays must be filled before either function is
' called. Each TreeNode built here carries a DiagramTreeNode in its Tag. That tag gives the node's
' type and, for item nodes, the array index of the pipe or junction. Both functions return new
' nodes that are not yet part of any tree.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class SizingSummary_Form
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a root node with four category children in a fixed order. The pipe and junction
    ''' nodes go under those children, and a category with no members stays in place with no
    ''' children.
    ''' </summary>
    Function ShowSizeCostAssignments() As System.Windows.Forms.TreeNode
        Dim AutoSizeAlwaysInclude As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Auto Size - AlwaysInclude in Cost")
        Dim AutoSizeIncludeWhenChanges As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Auto Size - Include in Cost if Size Changes")
        Dim SizeIncludeInCost As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Not Sized - Include in Cost")
        Dim SizeExcludeFromCost As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Not Sized - Do Not Include in Cost")
        Dim SizeCostNode As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Sizing and Cost Options")
        Dim TreeNodeforSizeCost As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCost)
        Dim TreeNodeforSizeAutoSizeInclude As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeInclude)
        Dim TreeNodeforAutoSizeIncludeWhenChanged As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeIncludeWhenChanged)
        Dim TreeNodeforsizeNOIncludeInCost As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeInclude)
        Dim TreeNodeforsizeNOExcludeFromCost As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeExclude)
        Dim pindex As Integer
        Dim jindex As Integer
        ' The category tags carry a type and no index, which is how a category node is told apart
        ' from the pipe and junction nodes placed beneath it.
        SizeCostNode.Tag = TreeNodeforSizeCost
        AutoSizeAlwaysInclude.Tag = TreeNodeforSizeAutoSizeInclude
        AutoSizeIncludeWhenChanges.Tag = TreeNodeforAutoSizeIncludeWhenChanged
        SizeIncludeInCost.Tag = TreeNodeforsizeNOIncludeInCost
        SizeExcludeFromCost.Tag = TreeNodeforsizeNOExcludeFromCost
        SizeCostNode.Nodes.Add(AutoSizeAlwaysInclude)
        SizeCostNode.Nodes.Add(AutoSizeIncludeWhenChanges)
        SizeCostNode.Nodes.Add(SizeIncludeInCost)
        SizeCostNode.Nodes.Add(SizeExcludeFromCost)
        ' The loop runs from 1 because PipeIndexes is read 1-based. Its entries are positions in
        ' PipeObj and may differ from the loop counter.
        For pindex = 1 To MaxPipeIndex
            ' idx, not pindex, goes into each tag, so later lookups reach PipeObj directly without
            ' going through PipeIndexes again.
            Dim idx As Integer = PipeIndexes(pindex)

            ' Each pipe lands in exactly one category. For example, a pipe with
            ' optlevelSizeAndCost and ZeroCostIfOptIsInitial = 1 goes under "Include in Cost if
            ' Size Changes".
            Select Case PipeObj(idx).OptimizeFlag
                Case GlobalDeclarations.optlevelEnum.optlevelSize, GlobalDeclarations.optlevelEnum.optlevelSizeAndCost
                    ' Only zero selects the always-include category. Any other value, including
                    ' negative ones, sends the pipe to the include-when-changes category.
                    If PipeObj(idx).ZeroCostIfOptIsInitial = 0 Then
                        Dim n As System.Windows.Forms.TreeNode = AutoSizeAlwaysInclude.Nodes.Add(PipeObj(idx).NumberAndName)
                        ' The tag holds the PipeObj index idx, which the node details look up.
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, idx)
                        n.Tag = t
                    Else
                        Dim n As System.Windows.Forms.TreeNode = AutoSizeIncludeWhenChanges.Nodes.Add(PipeObj(idx).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, idx)
                        n.Tag = t
                    End If
                ' Both cost-only levels share one category, so this tree does not show whether a
                ' pipe's cost is in the objective or only reported.
                Case GlobalDeclarations.optlevelEnum.optlevelCostInObjective, GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                    Dim n As System.Windows.Forms.TreeNode = SizeIncludeInCost.Nodes.Add(PipeObj(idx).NumberAndName)
                    Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, idx)
                    n.Tag = t
                ' Case Else takes optlevelNone and every other flag value, so no pipe is left out
                ' of the tree.
                Case Else
                    Dim n As System.Windows.Forms.TreeNode = SizeExcludeFromCost.Nodes.Add(PipeObj(idx).NumberAndName)
                    Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePipe, idx)
                    n.Tag = t
            End Select
        Next pindex
        ' pindex is reused as the junction loop counter, and jindex holds the JctObj position.
        ' Junctions never go to "Include in Cost if Size Changes", and this loop reads no
        ' ZeroCostIfOptIsInitial for them.
        For pindex = 1 To MaxJctIndex
            jindex = JctIndexes(pindex)
            ' The three junction branches use the same flag-to-category mapping and differ only in
            ' the node type stored in the tag.
            If JctObj(jindex).JctType = Junction_Cls.jnctypeEnum.jnctypePump Then
                ' This Select has no Case Else. A pump whose flag is none of the three listed
                ' values gets no node in any category.
                Select Case JctObj(jindex).SpecificJunctionType.OptimizeFlag
                    Case GlobalDeclarations.optlevelEnum.optlevelCostInObjective
                        Dim n As System.Windows.Forms.TreeNode = AutoSizeAlwaysInclude.Nodes.Add(JctObj(jindex).NumberAndName)
                        ' As with pipes, the tag stores the JctObj index.
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                        Dim n As System.Windows.Forms.TreeNode = SizeIncludeInCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelNone
                        Dim n As System.Windows.Forms.TreeNode = SizeExcludeFromCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, jindex)
                        n.Tag = t
                End Select

            ElseIf JctObj(jindex).JctType = Junction_Cls.jnctypeEnum.jnctypeControlValve Then
                ' Control valves follow the pump mapping: cost in objective goes to
                ' always-include, report-only goes to include, and none goes to exclude.
                Select Case JctObj(jindex).SpecificJunctionType.OptimizeFlag
                    Case GlobalDeclarations.optlevelEnum.optlevelCostInObjective
                        ' eventually may need to break these down into types of valves, but for now assume all general
                        Dim n As System.Windows.Forms.TreeNode = AutoSizeAlwaysInclude.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                        ' eventually may need to break these down into types of valves, but for now assume all general
                        Dim n As System.Windows.Forms.TreeNode = SizeIncludeInCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelNone
                        ' eventually may need to break these down into types of valves, but for now assume all general
                        Dim n As System.Windows.Forms.TreeNode = SizeExcludeFromCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, jindex)
                        n.Tag = t
                End Select
            Else
                ' Every junction type other than pump and control valve is tagged as a general
                ' junction. As above, flags outside the three cases add nothing.
                Select Case JctObj(jindex).SpecificJunctionType.OptimizeFlag
                    Case GlobalDeclarations.optlevelEnum.optlevelCostInObjective
                        Dim n As System.Windows.Forms.TreeNode = AutoSizeAlwaysInclude.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                        Dim n As System.Windows.Forms.TreeNode = SizeIncludeInCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, jindex)
                        n.Tag = t
                    Case GlobalDeclarations.optlevelEnum.optlevelNone
                        Dim n As System.Windows.Forms.TreeNode = SizeExcludeFromCost.Nodes.Add(JctObj(jindex).NumberAndName)
                        Dim t As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction, jindex)
                        n.Tag = t
                End Select
            End If
        Next pindex
        ' Only the root is returned. The four category nodes and their items are reached through
        ' its Nodes collection.
        ShowSizeCostAssignments = SizeCostNode
    End Function

    ''' <summary>
    ''' Returns a two-element array with the pump root at index 0 and the control valve root at
    ''' index 1. Each root has Material, Installation and Maintenance children.
    ''' </summary>
    Function ShowMaximumCostGroups() As System.Windows.Forms.TreeNode()
        Dim MaxCostGroups As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maximum Cost Groups/Pumps")
        Dim PumpMaterial As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Material")
        Dim PumpInstallation As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Installation")
        Dim PumpMaintenance As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maintenance")
        ' The two roots get different node types, while all six cost-type children share
        ' TreeNodeTypeMaxCostGroup and carry no group name.
        Dim MaxCostGroupTreeNode As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsPump)
        Dim MaxCostGroupTreeNodeforPumptMaterial As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)
        Dim MaxCostGroupTreeNodeforPumpInstallation As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)
        Dim MaxCostGroupTreeNodeforPumpMaintenance As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)

        Dim MaxCostGroupsControlValves As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maximum Cost Groups/Control Valves")
        Dim ControlValveMaterial As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Material")
        Dim ControlValveInstallation As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Installation")
        Dim ControlValveMaintenance As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maintenance")
        Dim ControlValveCostGroupTreeNode As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsControlValve)
        Dim ControlValveCostGroupTreeNodeforPumptMaterial As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)
        Dim ControlValveCostGroupTreeNodeforPumpInstallation As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)
        Dim ControlValveCostGroupTreeNodeforPumpMaintenance As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup)

        MaxCostGroups.Tag = MaxCostGroupTreeNode
        PumpMaterial.Tag = MaxCostGroupTreeNodeforPumptMaterial
        PumpInstallation.Tag = MaxCostGroupTreeNodeforPumpInstallation
        PumpMaintenance.Tag = MaxCostGroupTreeNodeforPumpMaintenance
        MaxCostGroupsControlValves.Tag = ControlValveCostGroupTreeNode
        ControlValveMaterial.Tag = ControlValveCostGroupTreeNodeforPumptMaterial
        ControlValveInstallation.Tag = ControlValveCostGroupTreeNodeforPumpInstallation
        ControlValveMaintenance.Tag = ControlValveCostGroupTreeNodeforPumpMaintenance
        MaxCostGroups.Nodes.Add(PumpMaterial)
        MaxCostGroups.Nodes.Add(PumpInstallation)
        MaxCostGroups.Nodes.Add(PumpMaintenance)
        MaxCostGroupsControlValves.Nodes.Add(ControlValveMaterial)
        MaxCostGroupsControlValves.Nodes.Add(ControlValveInstallation)
        MaxCostGroupsControlValves.Nodes.Add(ControlValveMaintenance)

        Dim index As Integer = GetNumCommonSizeGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
        Dim name As String
        Dim jindex As Integer = 0
        ' Both dictionaries use the default case-sensitive string comparer, so "None" and "none"
        ' become separate groups that both show the title "Not in Group". Each value array holds
        ' the material, installation and maintenance label nodes in that order.
        Dim MaxCostPumpMaterialGroupNameColl As Dictionary(Of String, System.Windows.Forms.TreeNode()) = New Dictionary(Of String, System.Windows.Forms.TreeNode())
        Dim MaxCostPumpInstallationGroupNameColl As Dictionary(Of String, System.Windows.Forms.TreeNode()) = New Dictionary(Of String, System.Windows.Forms.TreeNode())

        ' create tree node with labels
        ' create diagram tree node to place below the label tree node for each maximum cost goup label
        ' add the pump tree nodes to the diagram tree node

        For jnctindex As Integer = 1 To MaxJctIndex
            ' jindex is the JctObj position taken from the index map. It is the value stored in
            ' each item's tag.
            jindex = JctIndexes(jnctindex)
            If JctObj(jindex).JctType = Junction_Cls.jnctypeEnum.jnctypePump Then

                ' Only the material cost group is read. The same name groups the pump under
                ' Installation and Maintenance as well, so all three pump branches show the same
                ' grouping.
                name = JctObj(jindex).GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)
                ' Label nodes are made only on the first pump that names a group. Later pumps
                ' reuse them, so groups appear in the order their names are first seen.
                If Not MaxCostPumpMaterialGroupNameColl.ContainsKey(name) Then
                    Dim nametitle = name
                    ' The display title changes only for "none"; the dictionary key and the tag
                    ' keep the name as returned.
                    If String.Equals(nametitle, "none", StringComparison.OrdinalIgnoreCase) Then
                        nametitle = "Not in Group"
                    End If
                    ' Three separate TreeNode objects are needed because a WinForms TreeNode can
                    ' belong to only one parent collection at a time.
                    Dim TreeNodeName = New System.Windows.Forms.TreeNode(nametitle)
                    Dim TreeNodeNameforPumpInstallation = New System.Windows.Forms.TreeNode(nametitle)
                    Dim TreeNodeNameforPumpMaintenance = New System.Windows.Forms.TreeNode(nametitle)
                    ' The Maintenance node is added before the Installation node, but they go to
                    ' different parents, so the order under each parent is not affected.
                    PumpMaterial.Nodes.Add(TreeNodeName)
                    PumpMaintenance.Nodes.Add(TreeNodeNameforPumpMaintenance)
                    PumpInstallation.Nodes.Add(TreeNodeNameforPumpInstallation)
                    Dim TreeNodetypeMaxCostGroup As DiagramTreeNodeTypeEnum = DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup
                    Dim TreeNodeEnabled As Boolean = True
                    ' A name of "None", in any letter case, gives the group node the not-in-group
                    ' type and creates it disabled.
                    If String.Equals(name, "None", StringComparison.OrdinalIgnoreCase) Then
                        TreeNodetypeMaxCostGroup = DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn
                        TreeNodeEnabled = False
                    End If
                    ' Each label gets its own DiagramTreeNode holding the group name and enabled
                    ' state, so changing one tag does not change the others.
                    Dim DiagraPumptTreeNodeforPumptMaterial = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    Dim DiagraPumptTreeNodeforPumpInstallation = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    Dim DiagraPumptTreeNodeforPumpMaintenance = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    TreeNodeName.Tag = DiagraPumptTreeNodeforPumptMaterial
                    TreeNodeNameforPumpInstallation.Tag = DiagraPumptTreeNodeforPumpInstallation
                    TreeNodeNameforPumpMaintenance.Tag = DiagraPumptTreeNodeforPumpMaintenance
                    ' The array order must match the order in which these nodes are expected:
                    ' material, then installation, then maintenance.
                    MaxCostPumpMaterialGroupNameColl.Add(name, {TreeNodeName, TreeNodeNameforPumpInstallation, TreeNodeNameforPumpMaintenance})
                End If
                ' Example: pumps P1 and P2 in group "A" and P3 in "None" give two keys. Each
                ' cost-type branch then holds "A" with P1 and P2, and a disabled "Not in Group"
                ' with P3.
                Dim MaxCostPumpMaterialGroupNameCollectionTreeNodes() As System.Windows.Forms.TreeNode = MaxCostPumpMaterialGroupNameColl(name)
                For Each collectiontreenode In MaxCostPumpMaterialGroupNameCollectionTreeNodes
                    ' A new pump node is made for each branch for the same one-parent reason. Each
                    ' pump therefore appears three times, once under each cost type.
                    Dim PumpTreeNode = New System.Windows.Forms.TreeNode(JctObj(jindex).NumberAndName)
                    ' The tag holds the junction's array index, which the node details look up.
                    Dim DiagramPumpTreeNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypePump, jindex)
                    PumpTreeNode.Tag = DiagramPumpTreeNode
                    collectiontreenode.Nodes.Add(PumpTreeNode)
                Next
            End If
            ' This is a separate If rather than ElseIf, but a junction has one JctType, so at most
            ' one of the two blocks runs for it.
            If JctObj(jindex).JctType = Junction_Cls.jnctypeEnum.jnctypeControlValve Then

                ' Control valves are grouped by their material cost group name as well. Their
                ' labels go in MaxCostPumpInstallationGroupNameColl, which holds only control
                ' valve nodes.
                name = JctObj(jindex).GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial)
                If Not MaxCostPumpInstallationGroupNameColl.ContainsKey(name) Then
                    Dim nametitle = name
                    If String.Equals(nametitle, "none", StringComparison.OrdinalIgnoreCase) Then
                        nametitle = "Not in Group"
                    End If
                    Dim TreeNodeName = New System.Windows.Forms.TreeNode(nametitle)
                    Dim TreeNodeNameforControlValveInstallation = New System.Windows.Forms.TreeNode(nametitle)
                    Dim TreeNodeNameforControlValveMaintenance = New System.Windows.Forms.TreeNode(nametitle)
                    ControlValveMaterial.Nodes.Add(TreeNodeName)
                    ControlValveMaintenance.Nodes.Add(TreeNodeNameforControlValveMaintenance)
                    ControlValveInstallation.Nodes.Add(TreeNodeNameforControlValveInstallation)
                    Dim TreeNodetypeMaxCostGroup As DiagramTreeNodeTypeEnum = DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup
                    Dim TreeNodeEnabled As Boolean = True
                    ' As with pumps, a "None" group gets the not-in-group node type and starts
                    ' disabled.
                    If String.Equals(name, "None", StringComparison.OrdinalIgnoreCase) Then
                        TreeNodetypeMaxCostGroup = DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn
                        TreeNodeEnabled = False
                    End If
                    Dim DiagramControlValveTreeNodeforPumptMaterial = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    Dim DiagramControlValveTreeNodeforPumpInstallation = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    Dim DiagramControlValveTreeNodeforPumpMaintenance = New DiagramTreeNode(TreeNodetypeMaxCostGroup, name, TreeNodeEnabled)
                    TreeNodeName.Tag = DiagramControlValveTreeNodeforPumptMaterial
                    TreeNodeNameforControlValveInstallation.Tag = DiagramControlValveTreeNodeforPumpInstallation
                    TreeNodeNameforControlValveMaintenance.Tag = DiagramControlValveTreeNodeforPumpMaintenance
                    MaxCostPumpInstallationGroupNameColl.Add(name, {TreeNodeName, TreeNodeNameforControlValveInstallation, TreeNodeNameforControlValveMaintenance})
                End If
                ' The lookup cannot fail here, because the block above adds the key whenever it is
                ' missing.
                Dim MaxCostControlValveMaterialGroupNameCollectionTreeNodes() As System.Windows.Forms.TreeNode = MaxCostPumpInstallationGroupNameColl(name)
                For Each collectiontreenode In MaxCostControlValveMaterialGroupNameCollectionTreeNodes
                    Dim ControlValveTreeNode = New System.Windows.Forms.TreeNode(JctObj(jindex).NumberAndName)
                    ' The tag stores the JctObj index with the control valve node type, matching
                    ' the tags used in ShowSizeCostAssignments.
                    Dim DiagramControlValveTreeNode = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve, jindex)
                    ControlValveTreeNode.Tag = DiagramControlValveTreeNode
                    collectiontreenode.Nodes.Add(ControlValveTreeNode)
                Next

            End If
        Next jnctindex

        ' Both roots are returned even when no pump or control valve exists, in which case their
        ' cost-type children have no group nodes.
        ShowMaximumCostGroups = {MaxCostGroups, MaxCostGroupsControlValves}
    End Function
End Class
