''' <summary>
''' Lets the user pick one of the workspace's general saved groups from a tree and apply it to the
''' current pipe and junction selection. Load builds the tree: a root per general group tagged "g"
''' plus its group number, category nodes for pipes, junctions and subgroups keyed with "p0", "j0"
''' or "s0" appended, and a leaf per member. The Select button stays disabled until a node is
''' selected. Clicking it climbs to the root group node, reads the group number from its tag, and
''' marks or unmarks each pipe and junction in that group according to the three option buttons. The
''' selection arrays and workspace diagram are then refreshed and the form closes.
''' </summary>
Friend Class GroupSelect_Form
    Inherits System.Windows.Forms.Form
    '
    Private Sub BTN_CollapseTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_CollapseTree.Click
        ' When EXE_Mode is set, any runtime error in the handler is skipped and the next statement
        ' runs.
        If EXE_Mode Then On Error Resume Next
        Call ExpandEntireTree(False, Me.TVW_CurrentGroups)
    End Sub
    Private Sub BTN_ExpandNode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandNode.Click
        If EXE_Mode Then On Error Resume Next
        ' Only expands the selected node's branch, unlike the whole-tree buttons.
        Call ExpandTreeView(True, Me.TVW_CurrentGroups)
    End Sub
    Private Sub BTN_ExpandTree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ExpandTree.Click
        If EXE_Mode Then On Error Resume Next
        Call ExpandEntireTree(True, Me.TVW_CurrentGroups)
    End Sub

    Private Sub GroupSelectForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        If eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
        ElseIf eventArgs.KeyCode = Keys.F1 Then
            ' F1 opens the same help topic as the Help button by calling its handler directly.
            BTN_Help_Click(BTN_Help, New System.EventArgs())
        End If
    End Sub
    '
    Friend Sub SelectTopParent()
        If EXE_Mode Then On Error Resume Next
        ' An empty tree has no node to climb from, so nothing changes.
        If Me.TVW_CurrentGroups.Nodes.Count = 0 Then Exit Sub
        Dim currentNode As System.Windows.Forms.TreeNode
        currentNode = Me.TVW_CurrentGroups.SelectedNode
        ' Each pass moves the tree's selection one level up, so on exit the root group node is
        ' selected whatever was picked; e.g. a click on leaf g2p3 moves the selection to g2p0,
        ' then to g2.
        Do While currentNode.Parent IsNot Nothing
            Me.TVW_CurrentGroups.SelectedNode = currentNode.Parent
            currentNode = currentNode.Parent
        Loop
        currentNode = Nothing
    End Sub
    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        Me.Close()
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        Call HelpLinks(HelpSource.HelpEnum.Creating_and_Managing_Saved_Groups).OpenHelpFile()
    End Sub
    Private Sub BTN_Select_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Select.Click
        If EXE_Mode Then On Error Resume Next
        Dim NodeTag As String
        Dim GrpIndex As Integer
        Dim PipeIndex, ObjNum As Integer
        Dim JctIndex As Integer
        '
        If Me.TVW_CurrentGroups.Nodes.Count > 0 Then
            ' Climbing to the root first means the tag read next is the group's own tag, not a
            ' category or member tag.
            Call SelectTopParent()
            NodeTag = CStr(Me.TVW_CurrentGroups.SelectedNode.Tag)
            ' The group number recovered here indexes WkspGroups in the membership lookups below.
            GrpIndex = CInteger(RightX(NodeTag, 1), False)
            ' In select-these-only mode NoItemsSelected(False) runs before the loops, so the loops
            ' below only ever add marks; Add Items skips this and keeps existing selections.
            If Me.OPT_SelectionOptions_SelectTheseOnly.Checked Then
                Call NoItemsSelected(False)
            End If
            ' Each pipe is looked up in the group by its number, and JctIndex is reused here only
            ' to hold the lookup result.
            For PipeIndex = 1 To MaxPipeIndex
                ObjNum = PipeObj(PipeIndex).Number
                JctIndex = WkspGroups.GetObjIndexInGroup(GrpIndex, ComponentData.objtypesEnum.objtypePipe, ObjNum, True, True)
                ' Any nonzero Integer counts as True, so any nonzero result from
                ' GetObjIndexInGroup means the pipe is a member.
                If JctIndex Then
                    ' Deselect clears members only; the other two options set them, and
                    ' non-members are never touched.
                    If Me.OPT_SelectionOptions_DeselectTheseOnly.Checked Then
                        PipeObj(PipeIndex).Selected = False
                    Else
                        PipeObj(PipeIndex).Selected = True
                    End If
                End If
            Next PipeIndex
            ' Same membership test for junctions, with PipeIndex reused to hold the lookup result.
            For JctIndex = 1 To MaxJctIndex
                ObjNum = JctObj(JctIndex).Number
                PipeIndex = WkspGroups.GetObjIndexInGroup(GrpIndex, ComponentData.objtypesEnum.objtypeJct, ObjNum, True, True)
                If PipeIndex Then
                    If Me.OPT_SelectionOptions_DeselectTheseOnly.Checked Then
                        JctObj(JctIndex).Selected = False
                    Else
                        JctObj(JctIndex).Selected = True
                    End If
                End If
            Next JctIndex
            ' These refresh calls run only after both loops have finished changing the Selected
            ' flags.
            Call SetSelectedArrays()
            FORMWorkspace.SelectionWorkspaceUpdate(FORMWorkspace.DiagramWS)
        End If
        ' The form closes whether or not the tree had any groups.
        Me.Close()
        '
    End Sub
    Private Sub GroupSelectForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '
        Dim currentNode, childNode, subNode As System.Windows.Forms.TreeNode
        Dim GrpNdx, ObjNdx, NewIndex As Integer
        Dim NodeTag, GrpTag, ObjTag, NodeText As String
        '
        If GeneralPref.EnterToCloseForm Then
            Me.AcceptButton = Me.BTN_Select
        Else
            Me.AcceptButton = Nothing
        End If
        If EXE_Mode Then On Error Resume Next
        Call SetFonts(Me)
        With Me.TVW_CurrentGroups
            ' The tree is rebuilt from WkspGroups each time the form loads.
            .Nodes.Clear()
            For GrpNdx = 1 To WkspGroups.NumGroups
                ' Only general-type groups get a root node; other types are skipped, but GrpNdx
                ' still counts them, so each tag number matches the group's index in WkspGroups.
                If WkspGroups.Group(GrpNdx).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                    GrpTag = "g" & ToSTR(GrpNdx)
                    ' GrpTag serves as both the node key and its Tag, and that Tag string is what
                    ' AddNodeToTreeView receives as the parent for the category nodes.
                    currentNode = .Nodes.Add(GrpTag, WkspGroups.Group(GrpNdx).GroupName)
                    currentNode.Tag = GrpTag
                    'Add Pipes and Nodes Nodes
                    If WkspGroups.Group(GrpNdx).NumPipes > 0 Then
                        ' Category keys end in 0 while leaves count from 1, so they never clash;
                        ' e.g. group 2 with two pipes gives g2p0 with leaves g2p1 and g2p2.
                        NodeTag = GrpTag & "p0"
                        NodeText = "Pipes (" & ToSTR(WkspGroups.Group(GrpNdx).NumPipes) & ")"
                        childNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(currentNode.Tag), NodeTag, NodeText, -1, Nothing)
                        childNode.Tag = NodeTag
                        For ObjNdx = 1 To WkspGroups.Group(GrpNdx).NumPipes
                            ObjTag = GrpTag & "p" & ToSTR(ObjNdx)
                            ' A stored pipe tag that resolves to an index above zero is shown by
                            ' number and name; otherwise the raw tag is shown as text.
                            NewIndex = PipeIndexFromTag(WkspGroups.Group(GrpNdx).PipeTag(ObjNdx))
                            If NewIndex > 0 Then
                                NodeText = PipeObj(NewIndex).NumberAndName(False, 1, False)
                            Else
                                NodeText = ToSTR(WkspGroups.Group(GrpNdx).PipeTag(ObjNdx))
                            End If
                            subNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(childNode.Tag), ObjTag, NodeText, -1, Nothing)
                        Next ObjNdx
                    End If
                    If WkspGroups.Group(GrpNdx).NumJcts > 0 Then
                        NodeTag = GrpTag & "j0"
                        NodeText = "Junctions (" & ToSTR(WkspGroups.Group(GrpNdx).NumJcts) & ")"
                        childNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(currentNode.Tag), NodeTag, NodeText, -1, Nothing)
                        childNode.Tag = NodeTag
                        For ObjNdx = 1 To WkspGroups.Group(GrpNdx).NumJcts
                            ObjTag = GrpTag & "j" & ToSTR(ObjNdx)
                            ' Junctions follow the same rule, using JctIndexFromTag and the
                            ' junction's number and name.
                            NewIndex = JctIndexFromTag(WkspGroups.Group(GrpNdx).JctTag(ObjNdx))
                            If NewIndex > 0 Then
                                NodeText = JctObj(NewIndex).NumberAndName(False, 1, False)
                            Else
                                NodeText = ToSTR(WkspGroups.Group(GrpNdx).JctTag(ObjNdx))
                            End If
                            subNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(childNode.Tag), ObjTag, NodeText, -1, Nothing)
                        Next ObjNdx
                    End If
                    If WkspGroups.Group(GrpNdx).NumSubGroups > 0 Then
                        NodeTag = GrpTag & "s0"
                        NodeText = "Subgroups (" & ToSTR(WkspGroups.Group(GrpNdx).NumSubGroups) & ")"
                        childNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(currentNode.Tag), NodeTag, NodeText, -1, Nothing)
                        childNode.Tag = NodeTag
                        For ObjNdx = 1 To WkspGroups.Group(GrpNdx).NumSubGroups
                            ObjTag = GrpTag & "s" & ToSTR(ObjNdx)
                            ' Subgroups are listed by stored name only and are not resolved to
                            ' other groups.
                            NodeText = WkspGroups.Group(GrpNdx).SubGroupName(ObjNdx)
                            subNode = AddNodeToTreeView(Me.TVW_CurrentGroups, CStr(childNode.Tag), ObjTag, NodeText, -1, Nothing)
                        Next ObjNdx
                    End If
                End If
            Next GrpNdx
        End With
        ' Select stays disabled until AfterSelect reports a selected node.
        Me.BTN_Select.Enabled = False
    End Sub
    Private Sub GroupSelectForm_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub
    '
#Region "Selection Groupbox Functionality"
    Private Sub OPT_SelectionOptions_AddItems_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_SelectionOptions_AddItems.CheckedChanged
        ' Add Items and select-these-only both keep the Select caption; only the deselect option
        ' changes it.
        Me.BTN_Select.Text = "&Select"
    End Sub
    Private Sub OPT_SelectionOptions_SelectTheseOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_SelectionOptions_SelectTheseOnly.CheckedChanged
        Me.BTN_Select.Text = "&Select"
    End Sub
    Private Sub OPT_SelectionOptions_DeselectTheseOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_SelectionOptions_DeselectTheseOnly.CheckedChanged
        ' The ampersand makes S the access key in the "Deselect" caption.
        Me.BTN_Select.Text = "De&select"
    End Sub
#End Region
    '
    Private Sub TV_CurrentGroups_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TVW_CurrentGroups.NodeMouseClick
        Dim selNode As System.Windows.Forms.TreeNode
        selNode = e.Node
        ' A node with no children has nothing to expand, so only Expand Node is disabled;
        ' expanding or collapsing the whole tree stays available.
        If selNode.Nodes.Count = 0 Then
            Me.BTN_ExpandTree.Enabled = True
            Me.BTN_ExpandNode.Enabled = False
            Me.BTN_CollapseTree.Enabled = True
        Else
            Me.BTN_ExpandTree.Enabled = True
            Me.BTN_ExpandNode.Enabled = True
            Me.BTN_CollapseTree.Enabled = True
        End If
        selNode = Nothing
    End Sub
    Private Sub TVW_CurrentGroups_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_CurrentGroups.AfterSelect
        ' Once any node is selected, Select stays enabled for the rest of the form's life.
        If Me.TVW_CurrentGroups.SelectedNode IsNot Nothing Then
            Me.BTN_Select.Enabled = True
        End If
    End Sub
End Class
