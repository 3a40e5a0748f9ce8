' Turns several WinForms TreeViews, plus a generated tree of pipes, into a GoDiagram document of
' boxed nodes that runs left to right and is joined by links. AddTree and AddPipes copy nodes into
' DiagramTreeNodes, wire NodesIn and NodesOut, create hidden links and record the widest label
' text per level in MaxWidths. SetParents then builds ancestor lookups keyed by KeyUnique, and
' AddNodes sizes, colours and positions every node and adds it using those widths and lookups.
' AddPipes reads NodeParentsImmediate for each pipe, so SetParents must have run over the pipe
' nodes first. Layout assigns vertical positions depth first and rebuilds the links, while
' SetClearAll and SetExpanded carry expand state across a rebuild by matching node Path.
Imports System.CodeDom
Imports Northwoods.Go
Imports DevExpress.XtraEditors.ItemsLayout
Imports Northwoods.Go.Layout
Imports Northwoods.Go.Draw
Imports StackFrame = System.Diagnostics.StackFrame

''' <summary>
''' Serializable GoDocument that holds the tree diagram. Nodes and links passed to Add become the
''' drawn objects of any view showing this document.
''' </summary>
<Serializable()> Friend Class DiagramTreeDoc
    Inherits GoDocument

    ''' <summary>
    ''' Six entries, indexes 0 to 5. AddTree and AddPipes raise entries 0 to 4 to the widest
    ''' measured text at that level, SetClearAll resets every entry to 200, and AddNodes adds a
    ''' 54-unit margin to each one. The margin accumulates on each AddNodes call, so a reset has to
    ''' come before every rebuild.
    ''' </summary>
    Private MaxWidths(5) As Single

    ''' <summary>
    ''' View that owns this document. It supplies the selection, the flash timer and its node list,
    ''' the expand and collapse calls, and rescaling.
    ''' </summary>
    Friend Property DiagramTreeViewParent As DiagramTreeView

    ''' <summary>
    ''' Flat list of every diagram node in the order it was added. SetParents, AddNodes, Layout and
    ''' SelectandShowNodes all walk it.
    ''' </summary>
    Friend Property DiagramTreeNodes As New List(Of DiagramTreeNode)

    ''' <summary>
    ''' Snapshot of the nodes that were visible when SetClearAll ran, keyed by Path. SetExpanded
    ''' reads it to restore expansion on the rebuilt nodes.
    ''' </summary>
    Friend Property DiagramTreeNodesKeyedSaved As New SortedDictionary(Of String, DiagramTreeNode)
    ''' <summary>
    ''' Current nodes keyed by Path, rebuilt by SetExpanded. When two nodes share a Path, only the
    ''' first one in DiagramTreeNodes is kept.
    ''' </summary>
    Friend Property DiagramTreeNodesKeyed As New SortedDictionary(Of String, DiagramTreeNode)

    ''' <summary>
    ''' When True, AddNodes gives every node on a level the same width from MaxWidths. When False,
    ''' each box is its measured text width plus 62.
    ''' </summary>
    Friend Property NodesSameWidth As Boolean = True
    '********************************************************************************************************************
    Private NodeParentsImmediate As New Dictionary(Of String, Dictionary(Of DiagramTreeNodeTypeEnum, DiagramTreeNode))
    ''' <summary>
    ''' For each KeyUnique, maps node type to an ancestor found by following the first NodesIn entry
    ''' up to the root. The nearest ancestor of each type is kept because it is visited first.
    ''' </summary>
    Private NodeParents As New Dictionary(Of String, Dictionary(Of DiagramTreeNodeTypeEnum, DiagramTreeNode))
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub New(ParentTree As DiagramTreeView)
        ' Turns off link creation by users on this document. Links come only from MakeLink.
        AllowLink = False
        DiagramTreeViewParent = ParentTree
    End Sub
    '*********************************************************************************************************************
    Public Sub SetClearAll()
        DiagramTreeNodesKeyedSaved.Clear()
        For Each strkey In DiagramTreeNodesKeyed.Keys
            If DiagramTreeNodesKeyed(strkey).Visible Then
                DiagramTreeNodesKeyedSaved.Add(strkey, DiagramTreeNodesKeyed(strkey))
            End If
        Next
        ' Starting every level at 200 means a level whose labels are all narrower still gets 200
        ' plus margin, because AddTree and AddPipes only ever raise these values.
        For n As Integer = 0 To MaxWidths.GetUpperBound(0)
            MaxWidths(n) = 200
        Next
        Clear()
        DiagramTreeNodes.Clear()
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Overrides Sub Clear()
        ' Stops flashing before the base class removes all objects, so the timer is not left
        ' running over nodes that are no longer in the document.
        DiagramTreeViewParent.TimerFlash.Stop()
        MyBase.Clear()
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Friend Sub SelectandShowNodes(node As DiagramTreeNode, parentnode As DiagramTreeNode)
        Dim SelectedNodes = New List(Of DiagramTreeNode)
        DiagramTreeViewParent.Selection.Clear()
        ' Removes all drawn objects. Layout further down re-adds every node and recreates every
        ' link.
        Clear()
        DiagramTreeViewParent.TimerFlashNodes.Clear()
        ' Collapses everything first so that only the branches opened below stay visible after
        ' layout.
        DiagramTreeViewParent.ExpandCollapseNodesAll(False, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
        SelectedNodes.Add(node)
        ExpandNodeParents(node)
        SelectedNodes.Add(parentnode)
        ExpandNodeParents(parentnode)
        For Each nd As DiagramTreeNode In DiagramTreeNodes
            ' Matches ignore case, surrounding spaces and a trailing count in parentheses, so
            ' "Group A (3)" matches "group a". Nodes whose Path starts with "Pipes" are skipped,
            ' leaving the pipe copies unselected.
            If parentnode.TreeNodeType = nd.TreeNodeType And CompareNodeText(parentnode, nd) Then
                If nd.Path.StartsWith("Pipes") Then

                Else
                    SelectedNodes.Add(nd)
                    ExpandNodeParents(nd)
                End If
            End If
        Next
        Layout()
        ' Selection and flashing run after Layout because Layout re-adds the nodes that Clear
        ' removed.
        For Each nd As DiagramTreeNode In SelectedNodes
            DiagramTreeViewParent.Selection.Add(nd)
            DiagramTreeViewParent.TimerFlashNodes.Add(nd)
        Next
        DiagramTreeViewParent.TimerFlash.Start()
        DiagramTreeViewParent.TimerFlashCount = 0
        ' Computes the bounding box of the selected nodes. Left and top start at Single.MaxValue
        ' so the first node always replaces them, and right and bottom start at 0.
        Dim ytop = Single.MaxValue
        Dim yleft = Single.MaxValue
        Dim ybottom As Single
        Dim yright As Single
        For Each nd As DiagramTreeNode In SelectedNodes
            If nd.Left < yleft Then
                yleft = nd.Left
            End If
            If nd.Top < ytop Then
                ytop = nd.Top
            End If
            If nd.Right > yright Then
                yright = nd.Right
            End If
            If nd.Bottom > ybottom Then
                ybottom = nd.Bottom
            End If
        Next
        ComputeBounds()
        Dim rf As New RectangleF(yleft, ytop, yright - yleft, ybottom - ytop)
        Dim pf As PointF
        pf = Centerf(rf)
        Dim scale As Single
        ' Picks the smaller of the two axis ratios so the box fits both ways, keeps 10 percent
        ' spare, and never zooms past 1. A view of 800 by 600 and a box of 400 by 1000 give ratios
        ' 2 and 0.6, so the scale is 0.54. A box of 200 by 100 gives 4 and 6, so 3.6 is capped to
        ' 1.
        Dim scalex As Single = DiagramTreeViewParent.Width / (yright - yleft)
        Dim scaley As Single = DiagramTreeViewParent.Height / (ybottom - ytop)
        If scalex < scaley Then
            scale = scalex
        Else
            scale = scaley
        End If
        scale = scale * 0.9

        If scale > 1 Then
            scale = 1
        End If
        ' Passes the scale and the centre of the selected nodes' bounding box to the parent view.
        DiagramTreeViewParent.RescaleWithCenter(scale, pf)
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub ExpandNodeParents(node As DiagramTreeNode)
        Dim NodeList As New List(Of DiagramTreeNode)
        Dim n As DiagramTreeNode
        If node.NodesIn.Count > 0 Then
            n = node.NodesIn(0)
        End If
        Do While n IsNot Nothing
            NodeList.Insert(0, n)
            If n.NodesIn.Count > 0 Then
                n = n.NodesIn(0)
            Else
                n = Nothing
            End If
        Loop
        For Each nd In NodeList
            DiagramTreeViewParent.ExpandSingleNode(nd,
                                                   DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
        Next
        ' The node itself gets its detail expanded. Its ancestors were only expanded with detail
        ' set to Collapse.
        node.ExpandorCollapseDetail(DiagramTreeNode.ExpandOrCollapseDetailEnum.Expand)
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Function CompareNodeText(node1 As DiagramTreeNode, node2 As DiagramTreeNode)
        Dim str1 As String
        Dim str2 As String
        If node1.Text.Contains("(") Then
            str1 = node1.Text.Substring(0, node1.Text.LastIndexOf("(")).Trim.ToUpper
        Else
            str1 = node1.Text.Trim.ToUpper
        End If
        If node2.Text.Contains("(") Then
            str2 = node2.Text.Substring(0, node2.Text.LastIndexOf("(")).Trim.ToUpper
        Else
            str2 = node2.Text.Trim.ToUpper
        End If
        If str1 = str2 Then
            Return True
        Else
            Return False
        End If
    End Function
    '*********************************************************************************************************************
    Public Sub SetExpanded()
        'set me.diagramtreenodeskeyed based on current node Paths
        'then update them based on the selection kept by key
        DiagramTreeNodesKeyed.Clear()

        For Each nd In DiagramTreeNodes
            Dim strKey = nd.Path
            ' Duplicate Paths are skipped, so the first node with a Path receives the restored
            ' state.
            If DiagramTreeNodesKeyed.ContainsKey(strKey) Then
            Else
                DiagramTreeNodesKeyed.Add(strKey, nd)
            End If
        Next
        For Each strkey In DiagramTreeNodesKeyedSaved.Keys
            If DiagramTreeNodesKeyedSaved(strkey).ExpandedNodes Then
                If DiagramTreeNodesKeyed.ContainsKey(strkey) Then
                    DiagramTreeViewParent.ExpandSingleNode(DiagramTreeNodesKeyed(strkey), DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
                End If
            End If
            If DiagramTreeNodesKeyedSaved(strkey).ExpandedDetail Then
                If DiagramTreeNodesKeyed.ContainsKey(strkey) Then
                    DiagramTreeNodesKeyed(strkey).ExpandorCollapseDetail(CType(DiagramTreeNodesKeyedSaved(strkey).ExpandedDetail, DiagramTreeNode.ExpandOrCollapseDetailEnum))
                End If
            End If
        Next
        Me.InvalidateViews()
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub SetParents()
        NodeParents.Clear()
        NodeParentsImmediate.Clear()
        Me.Roots.Clear()
        ' First pass. For pipe P under group G under root R, following first parents gives
        ' NodeParents(P) = {type of G: G, type of R: R}. Nodes sharing a KeyUnique merge into one
        ' dictionary, and the first entry of each type wins.
        For Each node In Me.DiagramTreeNodes
            If node.NodesIn.Count > 0 Then
                Dim nd = node.NodesIn(0)
                Do Until nd Is Nothing
                    If NodeParents.ContainsKey(node.KeyUnique) Then
                        Dim dict = NodeParents.Item(node.KeyUnique)
                        If dict.ContainsKey(nd.TreeNodeType) Then
                            'nothing
                        Else
                            dict.Add(nd.TreeNodeType, nd)
                        End If
                        If NodeParents.ContainsKey(node.KeyUnique) Then
                            'nothing
                        Else
                            NodeParents.Add(node.KeyUnique, dict)
                        End If
                    Else
                        Dim dict As New Dictionary(Of DiagramTreeNodeTypeEnum, DiagramTreeNode)
                        dict.Add(nd.TreeNodeType, nd)
                        NodeParents.Add(node.KeyUnique, dict)
                    End If
                    If nd.NodesIn.Count = 0 Then
                        nd = Nothing
                    Else
                        nd = nd.NodesIn(0)
                    End If
                Loop
            End If
        Next
        ' Second pass. It records every direct parent rather than only the first, still keeping
        ' only one parent per type for each KeyUnique.
        For Each node In DiagramTreeNodes
            If node.NodesIn.Count > 0 Then
                For Each np In node.NodesIn
                    If NodeParentsImmediate.ContainsKey(node.KeyUnique) Then
                        Dim dict = Me.NodeParentsImmediate(node.KeyUnique)
                        If dict.ContainsKey(np.TreeNodeType) Then
                            'nothing
                        Else
                            dict.Add(np.TreeNodeType, np)
                        End If
                        If NodeParentsImmediate.ContainsKey(node.KeyUnique) Then
                            'nothing
                        Else
                            NodeParentsImmediate.Add(node.KeyUnique, dict)
                        End If
                    Else
                        Dim dict As New Dictionary(Of DiagramTreeNodeTypeEnum, DiagramTreeNode)
                        dict.Add(np.TreeNodeType, np)
                        NodeParentsImmediate.Add(node.KeyUnique, dict)
                    End If
                Next
            End If
        Next
    End Sub
    ' ********************************************************************************************************************
    Public Sub AddNodes(MyView As GoView)
        Const lefttextmargin As Single = 54
        Const indentsize As Single = 40
        ' After a reset, a level whose text never exceeded 200 ends at 254.
        For n As Integer = 0 To MaxWidths.Length - 1
            MaxWidths(n) = MaxWidths(n) + lefttextmargin
        Next
        For Each nd As DiagramTreeNode In Me.DiagramTreeNodes
            nd.Movable = False
            nd.Resizable = False
            nd.Deletable = False
            nd.AutoResizes = False
            nd.Editable = False
            nd.Label.Alignment = Northwoods.Go.GoObject.BottomLeft
            'back
            Dim backdrawing As New GoDrawing(GoFigure.Rectangle)
            backdrawing.Resizable = False
            If NodesSameWidth Then
                ' Roots are always 300 wide at x = 0. Deeper levels start after 300 plus the
                ' widths of the shallower levels, plus 40 times the TreeLevel value. With
                ' MaxWidths(1) at 254 and a TreeLevel value of 2, Level2 boxes start at 300 + 254
                ' + 80 = 634. Levels not listed keep the default width and position.
                Select Case nd.TreeLevel
                    Case NodeLevel.LevelRoot
                        backdrawing.Width = 300
                        backdrawing.Left = 0
                    Case NodeLevel.Level1
                        backdrawing.Width = MaxWidths(1)
                        backdrawing.Left = 300 + (indentsize * nd.TreeLevel)
                    Case NodeLevel.Level2
                        backdrawing.Width = MaxWidths(2)
                        backdrawing.Left = 300 + MaxWidths(1) + (indentsize * nd.TreeLevel)
                    Case NodeLevel.Level3
                        backdrawing.Width = MaxWidths(3)
                        backdrawing.Left = 300 + MaxWidths(1) + MaxWidths(2) + (indentsize * nd.TreeLevel)
                    Case NodeLevel.Level4
                        backdrawing.Width = MaxWidths(4)
                        backdrawing.Left = 300 + MaxWidths(1) + MaxWidths(2) + MaxWidths(3) + (indentsize * nd.TreeLevel)
                End Select
            Else
                ' Width measured from the text alone is the text width plus the 54 margin plus 8.
                Dim textsize As SizeF
                textsize = TextRenderer.MeasureText(nd.Text, nd.Label.Font)
                backdrawing.Width = textsize.Width + lefttextmargin + 8

            End If
            nd.Width = backdrawing.Width
            nd.Left = backdrawing.Left
            backdrawing.Height = 22
            Dim m As SizeF = nd.TopLeftMargin
            ' Widens the left margin by the icon width so the label starts after the image. This
            ' uses the width of the image as it was before the replacement on the next line.
            nd.TopLeftMargin = New SizeF(m.Width + nd.Image.Image.Width, m.Height)
            nd.Image.Image = RENVEVIAJunctionImages.ReplaceColor(DirectCast(nd.Image.Image, Bitmap), System.Drawing.Color.White)
            backdrawing.Pen = Nothing


            'non special background drawings
            Select Case nd.TreeNodeType
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements
                    backdrawing.BrushColor = ControlPaint.Light(Color.MediumPurple, 1.0)
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases
                    backdrawing.BrushColor = ControlPaint.Light(Color.LimeGreen, 1.0)
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets
                    backdrawing.BrushColor = ControlPaint.Light(Color.DodgerBlue, 1.0)
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign
                    backdrawing.BrushColor = ControlPaint.Light(Color.Goldenrod, 1.0)
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo
                    backdrawing.BrushColor = System.Drawing.SystemColors.Info
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                    backdrawing.BrushColor = Color.DarkSalmon

                Case DiagramTreeNodeTypeEnum.TreenodeTypeNone
                    backdrawing.BrushColor = Color.White
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet
                    backdrawing.BrushColor = ControlPaint.Light(Color.DodgerBlue, 1.8)
                Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroups, DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsPump,
                    DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroupsControlValve
                    backdrawing.BrushColor = ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup, DiagramTreeNodeTypeEnum.TreeNodeTypeMaxCostGroup
                    backdrawing.BrushColor = ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), 1.0)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroupNotIn
                    backdrawing.BrushColor = ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), 1.0)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCost
                    backdrawing.BrushColor = ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeInclude, DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostAutoSizeIncludeWhenChanged
                    backdrawing.BrushColor = ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorSized), 1.0)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeExclude
                    backdrawing.BrushColor = ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotSized), 1.0)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeSizeCostNoSizeInclude
                    backdrawing.BrushColor = ControlPaint.Light(ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCostOnly), 1.0)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipes, DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPumps,
                    DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValves, DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunctions
                    backdrawing.BrushColor = ControlPaint.Light(Color.MediumPurple, 1.5)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe, DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPump, DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsControlValve, DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsGeneralJunction
                    backdrawing.BrushColor = ControlPaint.Light(Color.MediumPurple, 1.8)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabases
                    backdrawing.BrushColor = ControlPaint.Light(Color.LimeGreen, 1.5)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseJunctionCosts, DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts,
                    DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseFittingLossCosts, DiagramTreeNodeTypeEnum.TreeNodeTypeDatabaseEnergyCosts
                    backdrawing.BrushColor = ControlPaint.Light(Color.LimeGreen, 1.8)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeGeneralJunction
                    backdrawing.BrushColor = Color.LightCyan

                Case DiagramTreeNodeTypeEnum.TreeNodeTypePump
                    backdrawing.BrushColor = Color.LightYellow

                Case DiagramTreeNodeTypeEnum.TreeNodeTypeControlValve
                    backdrawing.BrushColor = ControlPaint.Light(System.Drawing.Color.LightGreen, 1.5)

                Case DiagramTreeNodeTypeEnum.TreeNodeTypePipe
                    backdrawing.BrushColor = ControlPaint.Light(Color.DarkSalmon, 1.5)

                Case Else
                    backdrawing.BrushColor = Color.White

            End Select
            nd.Background = backdrawing
            nd.Label.Bold = False
            nd.Label.TextColor = Color.Black
            nd.Pen = Nothing

            nd.ImageExpandCollapseDetail.Image = My.Resources.AFT16_ChevronDblDown
            ' Icons are assumed to be 16 high and are centred vertically, so a 22-high node places
            ' them at 3.
            nd.Image.Left = nd.Left + 2
            nd.Image.Top = (nd.Height - 16) / 2
            ' Nodes with children get the expand-nodes icon 18 from the right edge and the detail
            ' icon 18 further left. Childless nodes lose the expand-nodes icon, and the detail
            ' icon takes the right-edge slot instead.
            If nd.NodesOut.Count > 0 Then
                nd.ImageExpandCollapseNodes.Image = My.Resources.aft16_plus_dia
                nd.ImageExpandCollapseNodes.Left = nd.Left + nd.Width - 18
                nd.ImageExpandCollapseNodes.Top = (nd.Height - 16) / 2
                nd.ImageExpandCollapseDetail.Left = nd.Left + nd.Width - 18 - 18
                nd.ImageExpandCollapseDetail.Top = (nd.Height - 16) / 2
            Else
                nd.ImageExpandCollapseNodes.Image = Nothing
                nd.Remove(nd.ImageExpandCollapseNodes)
                nd.ImageExpandCollapseDetail.Left = nd.Left + nd.Width - 18
                nd.ImageExpandCollapseDetail.Top = (nd.Height - 16) / 2
            End If
            ' Every node starts collapsed. SetExpanded reapplies the saved state after this.
            nd.ExpandedNodes = False
            nd.ExpandedDetail = False
            nd.Label.Top = (nd.Height - 16) / 2
            nd.Image.Top = (nd.Height - 16) / 2
            ' Roots keeps level-root nodes in list order, and LayoutNodes stacks them in that
            ' order.
            If nd.TreeLevel = NodeLevel.LevelRoot Then
                Me.Roots.Add(nd)
            End If
        Next
        'details
        For Each nd As DiagramTreeNode In DiagramTreeNodes
            ' Every node gets an empty first detail item with the same width and left edge as its
            ' box.
            Dim detailitem As New DiagramTreeNodeDetailItem(nd, MyView, False)

            detailitem.Text = ""
            detailitem.AutoResizes = False
            detailitem.Width = nd.Width
            detailitem.Left = nd.Left
            nd.Details.Add(detailitem)
            Select Case nd.TreeNodeType
                Case DiagramTreeNodeTypeEnum.TreeNodeTypePipe

                    ' Pipe nodes also get one detail line for each ancestor that is a common size
                    ' group, candidate set, pipe design requirement or pipe cost database, showing
                    ' that ancestor's text without its count. NodeParents keeps one ancestor per
                    ' type, so this adds at most four lines.
                    If NodeParents.ContainsKey(nd.KeyUnique) Then
                        For Each node In NodeParents.Item(nd.KeyUnique).Values
                            If node.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeCommonSizeGroup Or
                                node.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeCandidateSet Or
                                node.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeDesignRequirementsPipe Or
                                node.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeDatabasePipeCosts Then
                                Dim ComponentItem As New DiagramTreeNodeDetailItem(node, MyView, True)
                                ComponentItem.Text = node.TextWithoutCount
                                ComponentItem.AutoResizes = False
                                ComponentItem.Width = nd.Width
                                ComponentItem.Left = nd.Left
                                nd.Details.Add(ComponentItem)
                            End If

                        Next
                    End If
            End Select

        Next


        ' Parent connections are set up on every node before any node is added to the document.
        For Each nd In DiagramTreeNodes
            nd.AddParentConnectionsToNode()
        Next
        For Each nd In DiagramTreeNodes
            Me.Add(nd)
        Next
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Function GetDiagramTreeNodeFromTreeNodeTag(nd As TreeNode) As DiagramTreeNode
        Dim nd2 As DiagramTreeNode = TryCast(nd.Tag, DiagramTreeNode)
        If nd2 Is Nothing Then
            Return New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreenodeTypeNone, 0, True)
        Else
            Return nd2
        End If
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub AddTree(Tree As TreeView, treeName As String)

        RaiseEvent TreeLayoutProgress("Processing " & treeName & "...")
        Dim cnt As Integer = 1
        Dim sz As SizeF
        Dim root1 As DiagramTreeNode
        If Tree Is Nothing Then 'design requirements
            Dim rootDesignRequirements As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements, 0, True)
            Dim rootCandidateSets As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets, 0, True)
            Dim rootSizeCostAssign As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign, 0, True)
            Dim rootAssignedCostLibraries As New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases, 0, True)

            rootDesignRequirements.Text = "Design Requirements"
            rootCandidateSets.Text = "Candidate Sets"
            rootSizeCostAssign.Text = "Common Size Groups"
            rootAssignedCostLibraries.Text = "Cost Libraries"

            Add(rootDesignRequirements)
            Add(rootCandidateSets)
            Add(rootSizeCostAssign)
            Add(rootAssignedCostLibraries)
        Else
            'do node 0
            Select Case treeName
                Case "Size/Cost Assignments"
                    root1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign, 0, True)
                Case "Candidate Sets"
                    root1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets, 0, True)
                Case "Design Requirements"
                    root1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements, 0, True)
                Case "Assigned Cost Libraries"
                    root1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases, 0, True)
                Case "General Information"
                    root1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootGeneralInfo, 0, True)
                Case Else

            End Select
            ' The root's measured width feeds MaxWidths(0).
            root1.TreeLevel = NodeLevel.LevelRoot
            root1.Text = treeName
            root1.TextWithoutCount = treeName
            root1.TextCount = ""
            sz = TextRenderer.MeasureText(root1.Text, root1.Label.Font)
            If sz.Width > MaxWidths(0) Then
                MaxWidths(0) = sz.Width
            End If

            Me.DiagramTreeNodes.Add(root1)
            ' Each level repeats the same steps: set TreeLevel to the TreeView Level plus 1, copy
            ' the text, wire NodesIn and NodesOut both ways, add a hidden link, hide the node and
            ' raise that level's MaxWidths entry. Top-level TreeView nodes (Level 0) therefore get
            ' TreeLevel 1.
            For Each node1 In Tree.Nodes
                Dim treenode1 As TreeNode = CType(node1, TreeNode)
                Dim node2 As DiagramTreeNode = GetDiagramTreeNodeFromTreeNodeTag(treenode1)
                node2.TreeLevel = treenode1.Level + 1
                node2.Text = treenode1.Text
                node2.NodesIn.Add(root1)
                root1.NodesOut.Add(node2)
                sz = TextRenderer.MeasureText(node2.Text, node2.Label.Font)
                If sz.Width > MaxWidths(1) Then
                    MaxWidths(1) = sz.Width
                End If
                Me.DiagramTreeNodes.Add(node2)
                Me.MakeLink(root1.RightPort, node2.LeftPort)
                node2.Visible = False
                ' cnt starts at 1 and counts nodes across all levels, so progress is reported at
                ' the 10th, 20th and later nodes.
                If cnt Mod 10 = 0 Then
                    RaiseEvent TreeLayoutProgress("Processing " & treeName & "..." & cnt)
                End If
                cnt += 1
                For Each node In treenode1.Nodes
                    Dim tnd2 = CType(node, TreeNode)
                    Dim node3 As DiagramTreeNode = GetDiagramTreeNodeFromTreeNodeTag(tnd2)
                    node3.TreeLevel = tnd2.Level + 1
                    node3.Text = tnd2.Text
                    Me.MakeLink(node2.RightPort, node3.LeftPort)
                    node3.NodesIn.Add(node2)
                    node2.NodesOut.Add(node3)
                    node3.Visible = False
                    sz = TextRenderer.MeasureText(node3.Text, node3.Label.Font)
                    If sz.Width > MaxWidths(2) Then
                        MaxWidths(2) = sz.Width
                    End If
                    Me.DiagramTreeNodes.Add(node3)
                    If cnt Mod 10 = 0 Then
                        RaiseEvent TreeLayoutProgress("Processing " & treeName & "..." & cnt)
                    End If
                    cnt += 1
                    For Each node4 In tnd2.Nodes
                        Dim tnd3 = CType(node4, TreeNode)
                        Dim node5 As DiagramTreeNode = GetDiagramTreeNodeFromTreeNodeTag(tnd3)
                        node5.TreeLevel = tnd3.Level + 1
                        node5.Text = tnd3.Text
                        Me.MakeLink(node3.RightPort, node5.LeftPort)
                        node5.NodesIn.Add(node3)
                        node3.NodesOut.Add(node5)
                        node5.Visible = False
                        sz = TextRenderer.MeasureText(node5.Text, node5.Label.Font)
                        If sz.Width > MaxWidths(3) Then
                            MaxWidths(3) = sz.Width
                        End If
                        Me.DiagramTreeNodes.Add(node5)
                        If cnt Mod 10 = 0 Then
                            RaiseEvent TreeLayoutProgress("Processing " & treeName & "..." & cnt)
                        End If

                        cnt += 1
                        For Each node6 In tnd3.Nodes
                            Dim tnd4 = CType(node6, TreeNode)
                            Dim node7 As DiagramTreeNode = GetDiagramTreeNodeFromTreeNodeTag(tnd4)
                            node7.TreeLevel = tnd4.Level + 1
                            node7.Text = tnd4.Text
                            Me.MakeLink(node5.RightPort, node7.LeftPort)
                            node7.NodesIn.Add(node5)
                            node5.NodesOut.Add(node7)
                            node7.Visible = False
                            sz = TextRenderer.MeasureText(node7.Text, node7.Label.Font)
                            If sz.Width > MaxWidths(4) Then
                                MaxWidths(4) = sz.Width
                            End If
                            Me.DiagramTreeNodes.Add(node7)
                            If cnt Mod 10 = 0 Then
                                RaiseEvent TreeLayoutProgress("Processing " & treeName & "..." & cnt)
                            End If

                            cnt += 1
                        Next
                    Next
                Next
            Next
        End If
        RaiseEvent TreeLayoutProgress("Load Complete.")
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    Public Sub AddPipes(treeName As String)
        RaiseEvent TreeLayoutProgress("Processing Pipes...")
        Dim sz As SizeF
        Dim NodeDictPipes As New Dictionary(Of String, DiagramTreeNode)
        Dim ListNodes As New List(Of DiagramTreeNode)
        Dim SortedNodeDictPipes As New SortedDictionary(Of String, DiagramTreeNode)
        For Each nd As DiagramTreeNode In DiagramTreeNodes
            If nd.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypePipe Then
                ' Pipes with no PipeObj entry are left out. The key is the pipe number padded to
                ' seven digits, so string order matches numeric order: 12 gives "0000012", which
                ' sorts before "0000105". When two nodes share a number, only the first one is
                ' kept.
                If PipeObj(nd.Key) Is Nothing Then
                Else
                    Dim key = Format(PipeObj(nd.Key).Number, "0000000")
                    If SortedNodeDictPipes.ContainsKey(key) Then
                    Else
                        SortedNodeDictPipes.Add(key, nd)
                    End If
                End If
            End If
        Next
        Dim nd1 = New DiagramTreeNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes, 0, True)
        nd1.TreeLevel = NodeLevel.LevelRoot
        ' The root label shows the pipe count, as in "Pipes (25)", while TextWithoutCount keeps
        ' the bare name for matching and detail lines.
        nd1.Text = treeName & " (" & SortedNodeDictPipes.Count & ")"
        nd1.TextWithoutCount = treeName
        nd1.TextCount = SortedNodeDictPipes.Count
        ' The root is added to the document here and also collected in ListNodes, so it enters
        ' DiagramTreeNodes with the pipe copies.
        Add(nd1)

        sz = TextRenderer.MeasureText(nd1.Text, nd1.Label.Font)
        If sz.Width > MaxWidths(0) Then
            MaxWidths(0) = sz.Width
        End If
        ListNodes.Add(nd1)
        Dim ln = 0
        For Each nd As DiagramTreeNode In SortedNodeDictPipes.Values
            If nd.TreeNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypePipe Then
                Dim nd2 = New DiagramTreeNode(nd.TreeNodeType, nd.Key, True)
                nd2.TreeLevel = NodeLevel.Level1
                nd2.Text = nd.Text
                nd2.TextWithoutCount = nd.Text
                nd2.RootNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                nd2.NodesIn.Add(nd1)
                nd1.NodesOut.Add(nd2)
                sz = TextRenderer.MeasureText(nd2.Text, nd2.Label.Font)
                If sz.Width > MaxWidths(1) Then
                    MaxWidths(1) = sz.Width
                End If
                ListNodes.Add(nd2)
                Me.MakeLink(nd1.RightPort, nd2.LeftPort)
                nd2.Visible = False

                ' Looks up the original pipe's direct parents. This gives at most one parent per
                ' node type, each copied as a level-2 child of the pipe copy.
                For Each nd3 In NodeParentsImmediate.Item(nd.KeyUnique).Values
                    Dim nd4 = New DiagramTreeNode(nd3.TreeNodeType, nd3.Key, True)
                    nd4.TreeLevel = NodeLevel.Level2
                    nd4.Text = nd3.TextWithoutCount
                    nd4.TextWithoutCount = nd3.TextWithoutCount
                    nd4.RootNodeType = DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes
                    nd4.NodesIn.Add(nd2)
                    nd2.NodesOut.Add(nd4)
                    sz = TextRenderer.MeasureText(nd4.Text, nd4.Label.Font)
                    If sz.Width > MaxWidths(2) Then
                        MaxWidths(2) = sz.Width
                    End If
                    ListNodes.Add(nd4)
                    Me.MakeLink(nd2.RightPort, nd4.LeftPort)
                    nd4.Visible = False
                Next
                ' The progress total is the length of PipeObj, not the number of pipes listed, so
                ' the two counts can differ.
                If ln Mod 10 = 0 Then
                    RaiseEvent TreeLayoutProgress("Processing Pipes..." & ln & " of " & PipeObj.Length)

                End If
                ln += 1
            End If
        Next
        ' New nodes are appended only after the loops over DiagramTreeNodes and the sorted pipes
        ' have finished.
        Me.DiagramTreeNodes.AddRange(ListNodes)
        RaiseEvent TreeLayoutProgress("Load Complete.")
    End Sub
    '-------------------------------------------------------------------------------------------------------------------
    Public Function MakeLink(a As Northwoods.Go.IGoPort, b As Northwoods.Go.IGoPort) As DiagramTreeNodeLink
        Dim link1 As New DiagramTreeNodeLink()
        link1.FromPort = a
        link1.ToPort = b
        Me.Add(link1)
        link1.Visible = False
        Return link1
    End Function
    ''' <summary>
    ''' Level-root nodes in display order. AddNodes fills this list, SetParents empties it, and
    ''' LayoutNodes walks it.
    ''' </summary>
    Friend Property Roots As New List(Of DiagramTreeNode)

    ''' <summary>
    ''' Counts nodes visited by GetNodeTops for progress messages. LayoutNodes resets it to 0 at the
    ''' start.
    ''' </summary>
    Private NodeCount As Integer = 0

    ''' <summary>
    ''' Assigns node positions, adds every node back to the document, and creates a fresh link for
    ''' each parent-child pair. Each link is shown only when its child node is visible.
    ''' SelectandShowNodes calls this right after clearing the document.
    ''' </summary>
    Public Sub Layout()

        LayoutNodes()
        For Each nd As DiagramTreeNode In Me.DiagramTreeNodes
            Me.Add(nd)
        Next
        For Each nd As DiagramTreeNode In Me.DiagramTreeNodes
            For Each nd2 As DiagramTreeNode In nd.NodesOut
                Dim link As DiagramTreeNodeLink = Me.MakeLink(nd.RightPort, nd2.LeftPort)
                link.Visible = nd2.Visible
            Next
        Next
    End Sub
    ''' <summary>
    ''' Vertical gap placed after each laid-out subtree and used as the top of the first root.
    ''' </summary>
    Private TopMargin As Single = 10
    ''' <summary>
    ''' Lays out a subtree depth first, with CurrentTop as a shared cursor passed by reference. Each
    ''' child's top is the cursor, and its own first child aligns with it. After each child, the
    ''' cursor moves to the larger of the cursor and the child's bottom, then down 10. With height
    ''' 22, child A at 10 with children A1 and A2 puts A1 at 10, A2 at 42, and leaves the cursor at
    ''' 84.
    ''' </summary>
    Public Sub GetNodeTops(node As DiagramTreeNode, ByRef CurrentTop As Single)
        If NodeCount Mod 10 = 0 Then
            RaiseEvent TreeLayoutProgress("TreeLayout...node " & NodeCount & " of " & DiagramTreeNodes.Count)
        End If
        NodeCount += 1
        If node.NodesOut.Count > 0 Then
            ' Only the first child's Visible flag decides whether the children are laid out.
            ' Hidden subtrees keep their old Top values.
            If node.NodesOut.Item(0).Visible Then
                'check only first item, sets order for all - if this visible, others are
                For ch = 0 To node.NodesOut.Count - 1
                    Dim nd As DiagramTreeNode = node.NodesOut(ch)
                    nd.Top = CurrentTop
                    GetNodeTops(nd, CurrentTop)
                    If nd.Top + nd.Height > CurrentTop Then
                        CurrentTop = nd.Top + nd.Height
                    End If
                    CurrentTop += TopMargin
                Next
            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stacks the visible roots from y = 10 downward, each root sharing its top with its first
    ''' child. Each one is followed by a 10-unit gap below its deepest laid-out descendant. Hidden
    ''' roots are skipped entirely.
    ''' </summary>
    Public Sub LayoutNodes()
        NodeCount = 0
        Dim currenttop As Single = TopMargin
        For Each nd As DiagramTreeNode In Roots
            If nd.Visible Then
                nd.Top = currenttop
                GetNodeTops(nd, currenttop)
                If nd.Top + nd.Height > currenttop Then
                    currenttop = nd.Top + nd.Height
                End If
                currenttop += 10
            End If
        Next
        RaiseEvent TreeLayoutProgress("Tree layout complete.")
    End Sub
    ''' <summary>
    ''' Raised with a status message at the start and end of loading and layout, and every 10th node
    ''' in between.
    ''' </summary>
    Friend Event TreeLayoutProgress(msg As String)

End Class
