' Wires the sizing summary form's toolbar and filter checkboxes to its diagram tree. Bar item
' clicks forward to the form's own toolbar click handlers. Expand buttons pass a detail mode to
' ExpandNode or ExpandTree. The zoom track bar calls DoZoom and retunes its own step size.
' Checkbox handlers filter the tree by root node type through ShowHideRootNode, which changes root
' visibility and then lays the document out again. BuildTreeData turns the tree into tab-indented
' text, one node per line.
Imports System.Runtime.InteropServices
Imports DevExpress.SpreadsheetSource.Excel
Imports System.Text

Partial Class SizingSummary_Form
    Inherits System.Windows.Forms.Form

    Private Sub tbExpandNodeOnly_Click(sender As Object, e As EventArgs)
        ' Passing None expands the node without expanding its details, unlike the tree-wide
        ' handler that passes Expand.
        ExpandNode(DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
    End Sub

    Private Sub tbExpandTreeAllNodesOnly_Click(sender As Object, e As EventArgs)
        ExpandTree(DiagramTreeNode.ExpandOrCollapseDetailEnum.None)
    End Sub

    Private Enum constraintEnum
        constraintPipes = 0
        constraintPumps = 1
        constraintCVs = 2
        constraintJcts = 3
        ConstraintSet = 4
        constraintSpecificPipe = 5
        constraintSpecificPump = 6
        constraintSpecificCV = 7
        constraintSpecificJct = 8
    End Enum

    Private Enum costdbimageEnum
        costdbimageCostDatabase = 0
        costdbimagePipeCost = 1
        costdbimageJunctionCost = 2
        costdbimageFittingLossCost = 3
        costdbimageFlangeCost = 4
        costdbimagePipeRangeSet = 5
        costdbimagePipe = 6
        costdbimageFittingLoss = 7
        costdbimageJunction = 8
        costdbimageEnergyCost = 9
        costdbimageNoData = 10
    End Enum

    Private Enum linkEnum
        linkPipes = 0
        linkBasis = 1
        linkNone = 2
        linkRegular = 3
        linkDependent = 4
        LinkErr = 5
    End Enum

    Private Enum rangeSetEnum
        rangeSetSet = 0
        rangeSetPipes = 1
        rangeSetSpecificPipe = 2
        rangeSetNotValid = 3
    End Enum

    Private Sub tbExpandTreeandDetails_Click(sender As Object, e As EventArgs)
        ExpandTree(DiagramTreeNode.ExpandOrCollapseDetailEnum.Expand)
    End Sub

#Region "Copy to clipboard"

    ''' <summary>
    ''' Roots are written at column zero without tabs. Their descendants are written depth first,
    ''' parent before children, by BuildNodeString with startlevel 0, so each line's indent equals
    ''' the node's TreeLevel.
    ''' </summary>
    Public Function BuildTreeData() As String
        Dim sb As New StringBuilder

        For Each parentNode As DiagramTreeNode In DiagramTree1.Doc.Roots
            sb.Append(parentNode.TextWithoutCount)
            sb.Append(Environment.NewLine)

            ' Only the children go through BuildNodeString, so a root is never written twice.
            For Each prentChildNode In parentNode.NodesOut
                BuildNodeString(prentChildNode, sb, 0)
            Next

        Next

        Return sb.ToString()
    End Function

    Private Sub BuildNodeString(rootNode As DiagramTreeNode, ByRef buffer As System.Text.StringBuilder, startlevel As Integer)
        ' The tab count is TreeLevel minus startlevel. For example, a node at TreeLevel 3 with
        ' startlevel 0 gets three tabs. A negative count makes the String constructor throw
        ' ArgumentOutOfRangeException.
        buffer.Append(New String(vbTab, CInt(rootNode.TreeLevel) - startlevel) &
                      rootNode.TextWithoutCount)

        buffer.Append(Environment.NewLine)

        For Each childNode In rootNode.NodesOut
            ' The same startlevel is passed down unchanged, so indentation follows each node's
            ' absolute TreeLevel rather than the recursion depth.
            BuildNodeString(childNode, buffer, startlevel)
        Next
    End Sub

#End Region '"Copy to Clipboard "

#Region "Filter DiagramTree "

    ''' <summary>
    ''' Hides or shows every root whose TreeNodeType equals NodeType. Roots of other types keep
    ''' their current visibility.
    ''' </summary>
    Public Sub ShowHideRootNode(NodeType As DiagramTreeNodeTypeEnum, showNode As Boolean)
        DiagramTree1.Doc.Clear()

        For Each rootNode As DiagramTreeNode In DiagramTree1.Doc.Roots
            If rootNode.TreeNodeType = NodeType Then
                ' Showing a root leaves its expansion state as it was. Only hiding changes it.
                If showNode Then

                Else
                    ' A root is collapsed before it is hidden, so it comes back collapsed when
                    ' shown again.
                    DiagramTree1.ExpandCollapseNode(rootNode, DiagramTreeNode.ExpandOrCollapseDetailEnum.Collapse)
                End If

                rootNode.Visible = showNode
            End If
        Next

        ' Layout runs once, after all visibility changes, so positions reflect only the roots that
        ' are still visible.
        DiagramTree1.Doc.Layout()
    End Sub

    Private Sub chk_SizeCostAssign_CheckedChanged(sender As Object, e As EventArgs) Handles chk_SizeCostAssign.CheckedChanged
        ShowHideRootNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootSizeCostAssign, CType(sender, CheckBox).Checked)
    End Sub


    Private Sub Chk_CandidateSets_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_CandidateSets.CheckedChanged
        ShowHideRootNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootCandidateSets, CType(sender, CheckBox).Checked)
    End Sub


    Private Sub chk_DesignRequirements_CheckedChanged(sender As Object, e As EventArgs) Handles chk_DesignRequirements.CheckedChanged
        ShowHideRootNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootDesignRequirements, CType(sender, CheckBox).Checked)
    End Sub

    Private Sub chk_AssignedCostDatabases_CheckedChanged(sender As Object, e As EventArgs) Handles chk_AssignedCostDatabases.CheckedChanged
        ShowHideRootNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootAssignedCostDatabases, CType(sender, CheckBox).Checked)
    End Sub

    Private Sub Chk_Pipes_CheckedChanged(sender As Object, e As EventArgs) Handles Chk_Pipes.CheckedChanged
        ' The pipes tree is loaded the first time the box is checked. pipesLoaded is set
        ' afterwards, so later checks skip LoadTrees, and unchecking never unloads it. Loading
        ' comes before ShowHideRootNode so the pipes root exists when its visibility is applied.
        If Chk_Pipes.Checked = True And pipesLoaded = False Then
            LoadTrees(True)
            pipesLoaded = True
        End If

        ShowHideRootNode(DiagramTreeNodeTypeEnum.TreeNodeTypeRootPipes, CType(sender, CheckBox).Checked)
    End Sub

#End Region '"Filter DiagramTree"

    Private Sub tbiCollapse_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiCollapse.ItemClick
        ' These bar item handlers pass Nothing for sender and e, so the called toolbar handlers
        ' must not depend on their arguments.
        tbCollapse_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiExpandCurrentNode_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiExpandCurrentNode.ItemClick
        tbExpandNode_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiExpandCurrentNodeAndDetails_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiExpandCurrentNodeAndDetails.ItemClick
        tbExpandNodeAndDetail_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiExpandTreeAllNodesOnly_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiExpandTreeAllNodesOnly.ItemClick
        tbExpandTreeAllNodesOnly_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiExpandTreeAllNodesAndDetails_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiExpandTreeAllNodesAndDetails.ItemClick
        tbExpandTreeandDetails_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiPrintPreview_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiPrintPreview.ItemClick
        tbPrintPreview_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiZoomFit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiZoomFit.ItemClick
        tb_ZoomFit_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiZoom100_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiZoom100.ItemClick
        tb_Zoom100_Click(Nothing, Nothing)
    End Sub

    Private Sub tbiZoomGlobalTrack_EditValueChanged(sender As Object, e As EventArgs) Handles tbiZoomGlobalTrack.EditValueChanged
        ' The zoom is applied only while the bar item is enabled. The SmallChange update below
        ' runs either way.
        If CType(tbiZoomGlobalTrack, DevExpress.XtraBars.BarItem).Enabled = True Then
            DoZoom(tbiZoomGlobalTrack.EditValue.ToString, DiagramTree1)
        End If

        ' EditValue is compared through late binding. A value above 20, such as 25, gives a step
        ' of 10. A value of 20 or less, such as 15 or 5, gives a step of 1.
        If tbiZoomGlobalTrack.EditValue > 20 Then
            RepositoryItemZoomTrackBar1.SmallChange = 10
        ElseIf tbiZoomGlobalTrack.EditValue <= 20 And tbiZoomGlobalTrack.EditValue >= 10 Then
            RepositoryItemZoomTrackBar1.SmallChange = 1
        ElseIf tbiZoomGlobalTrack.EditValue < 10 Then
            RepositoryItemZoomTrackBar1.SmallChange = 1
        End If
    End Sub

    Private Sub tbiZoomGlobalTrack_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tbiZoomGlobalTrack.ItemClick

    End Sub


End Class
