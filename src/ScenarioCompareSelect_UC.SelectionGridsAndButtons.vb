Imports C1.Win.C1FlexGrid

Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

#Region " Variable Declarations "
    'the following are variables for the object-parameter selection GRIDs on the right side of the tab, for tracking the starting position of mouse clicks
#End Region

#Region "Scenario Tree Radio Buttons"

    ''' <summary>
    ''' Exactly one option is highlighted, matching the checked one. If none is checked, every color
    ''' is left as it was.
    ''' </summary>
    Private Sub SetRadioButtonHighlight()
        If OPT_MeVParent.Checked Then
            OPT_MeVParent.BackColor = Color.LightYellow
            OPT_MyBranch.BackColor = SystemColors.ButtonFace
            OPT_Sibling.BackColor = SystemColors.ButtonFace
            OPT_Exhaustive.BackColor = SystemColors.ButtonFace
            OPT_Custom.BackColor = SystemColors.ButtonFace
        ElseIf OPT_MyBranch.Checked Then
            OPT_MeVParent.BackColor = SystemColors.ButtonFace
            OPT_MyBranch.BackColor = Color.LightYellow
            OPT_Sibling.BackColor = SystemColors.ButtonFace
            OPT_Exhaustive.BackColor = SystemColors.ButtonFace
            OPT_Custom.BackColor = SystemColors.ButtonFace
        ElseIf OPT_Sibling.Checked Then
            OPT_MeVParent.BackColor = SystemColors.ButtonFace
            OPT_MyBranch.BackColor = SystemColors.ButtonFace
            OPT_Sibling.BackColor = Color.LightYellow
            OPT_Exhaustive.BackColor = SystemColors.ButtonFace
            OPT_Custom.BackColor = SystemColors.ButtonFace
        ElseIf OPT_Exhaustive.Checked Then
            OPT_MeVParent.BackColor = SystemColors.ButtonFace
            OPT_MyBranch.BackColor = SystemColors.ButtonFace
            OPT_Sibling.BackColor = SystemColors.ButtonFace
            OPT_Exhaustive.BackColor = Color.LightYellow
            OPT_Custom.BackColor = SystemColors.ButtonFace
        ElseIf OPT_Custom.Checked Then
            OPT_MeVParent.BackColor = SystemColors.ButtonFace
            OPT_MyBranch.BackColor = SystemColors.ButtonFace
            OPT_Sibling.BackColor = SystemColors.ButtonFace
            OPT_Exhaustive.BackColor = SystemColors.ButtonFace
            OPT_Custom.BackColor = Color.LightYellow
        End If
    End Sub

    Private Function GetParentScenarioShortName() As String
        ' This does two lookups. It finds the current scenario by path, takes its Parent, then
        ' looks that up to return the parent's Name. It depends on the current scenario's Parent
        ' resolving through GetScenarioIndex.
        GetParentScenarioShortName = ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)).Parent)).Name
    End Function
#End Region

#Region "Scenario Tree Checkboxes"

    Private Sub BTN_CheckAllTree_Click(sender As Object, e As EventArgs) Handles BTN_CheckAllTree.Click
        ' The flag is raised around the bulk change so the per-node check handling does not switch
        ' modes for every node.
        LoadingScenarioSelectionPreset = True
        CheckOrUncheckAllNodes(TVW_ScenList.Nodes(RootNodeKey), True)
        ' The flag must be cleared before DetermineNewModeAfterTreeCheck, so the mode is decided
        ' once from the final tree state.
        LoadingScenarioSelectionPreset = False
        DetermineNewModeAfterTreeCheck()
    End Sub

    Private Sub BTN_UncheckAllTree_Click(sender As Object, e As EventArgs) Handles BTN_UncheckAllTree.Click
        LoadingScenarioSelectionPreset = True
        CheckOrUncheckAllNodes(TVW_ScenList.Nodes(RootNodeKey), False)
        LoadingScenarioSelectionPreset = False
        DetermineNewModeAfterTreeCheck()
    End Sub

    Private Sub BTN_InvertCheckTree_Click(sender As Object, e As EventArgs) Handles BTN_InvertCheckTree.Click
        LoadingScenarioSelectionPreset = True
        InvertAllNodeChecks(TVW_ScenList.Nodes(RootNodeKey))
        LoadingScenarioSelectionPreset = False
        DetermineNewModeAfterTreeCheck()
    End Sub

    Private Sub BTN_ExpandAll_Click(sender As Object, e As EventArgs) Handles BTN_ExpandAll.Click
        ' The tree is hidden during the bulk expand or collapse and shown again afterwards, so the
        ' intermediate states are not drawn.
        TVW_ScenList.Visible = False
        ExpandOrContractAllNodes(True)
        TVW_ScenList.Visible = True
    End Sub

    Private Sub BTN_ContractAll_Click(sender As Object, e As EventArgs) Handles BTN_ContractAll.Click
        TVW_ScenList.Visible = False
        ExpandOrContractAllNodes(False)
        TVW_ScenList.Visible = True
    End Sub

    Private Sub BTN_ExpandSelected_Click(sender As Object, e As EventArgs) Handles BTN_ExpandSelected.Click
        TVW_ScenList.Visible = False
        ' Expanding everything first means CollapseToSelectedNodes only has to close branches.
        ' Only paths that lead to a checked scenario stay open.
        TVW_ScenList.Nodes(RootNodeKey).ExpandAll()
        CollapseToSelectedNodes(TVW_ScenList.Nodes(RootNodeKey))
        TVW_ScenList.Visible = True
    End Sub

    ''' <summary>
    ''' A node stays expanded only if some descendant is checked, and the check recurses into each
    ''' child. The node's own check does not count. Childless nodes are collapsed. With no argument
    ''' it starts at the root.
    ''' </summary>
    Friend Function CollapseToSelectedNodes(Optional ByVal Node As TreeNode = Nothing)
        'This function recursively collapses the provided node when none of its descendants is checked.

        If Node Is Nothing Then Node = TVW_ScenList.Nodes(RootNodeKey)
        ' The root must have its Tag equal to RootNodeKey for this full expand to run before the
        ' collapse pass.
        If Node.Tag = RootNodeKey Then ExpandOrContractAllNodes(True)    'Rationale for this code is that the first
        'attempt to collapse a node occurs after exiting this form after clicking "Expand Selected," meaning that
        'all other nodes in the list have checkmarks before this occurs.  This mucks up the visibility assessment
        'and stops the algorithm from working.

        If AnyChildNodesSelected(Node) Then
            For Each nChildNode As TreeNode In Node.Nodes
                CollapseToSelectedNodes(nChildNode)
            Next
        Else
            Node.Collapse()
        End If

    End Function

    ''' <summary>
    ''' This is a depth-first search that returns True at the first checked descendant. TestNode's
    ''' own check is ignored, and a node with no children gives False.
    ''' </summary>
    Private Function AnyChildNodesSelected(ByVal TestNode As TreeNode) As Boolean
        'This function is called as a purely logic function, telling you if any child nodes of the called node are selected.
        AnyChildNodesSelected = False
        For Each nNode As TreeNode In TestNode.Nodes
            If nNode.Checked = True Then AnyChildNodesSelected = True : Exit Function
            AnyChildNodesSelected = AnyChildNodesSelected(nNode)
            If AnyChildNodesSelected = True Then Exit Function
        Next
    End Function


#End Region

#Region "GRD_MDPipes Subs"

    ''' <summary>
    ''' Runs before the grid handles the press. For a parent row (RowData 0) it saves the collapse
    ''' state, so Click can tell whether the press hit the +/- toggle. Click is a later event, so by
    ''' then the grid has already changed the state.
    ''' </summary>
    Private Sub GRD_MDPipes_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_MDPipes.BeforeMouseDown
        '3a. expandable/collapsible row
        'CAUSE COLLAPSE ON MOUSEUP (BELOW) BASED ON FOLLOWING LINE:
        'If GRD_MDPipes_MouseEnterCell (below) has recorded that valid cell (first column) 
        '    was clicked, and the row is a parent row, then record original collapse state 
        '    in the variable below.  
        'THEN, IN MOUSEUP EVENTHANDLER, DO NOT TOGGLE ROW IF ECHNGED DURING THE MOUSEDOWN-MOUSEUP INTERVAL.
        If GRD_MDPipes.RowData(MouseRow_MDPipe) = 0 Then Collapsed_MDPipes = GRD_MDPipes.IsCollapsed(MouseRow_MDPipe)
        ' These press coordinates, not the release point, are what Click passes to
        ' GridClickedInValidRegion.
        MouseX_MDPipe = e.X
        MouseY_MDPipe = e.Y
    End Sub

    ''' <summary>
    ''' The row and column recorded here are the only cell position Click sees. A click acts on
    ''' whichever cell the pointer last entered.
    ''' </summary>
    Private Sub GRD_MDPipes_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_MDPipes.MouseEnterCell
        'record cell
        MouseCol_MDPipe = e.Col
        MouseRow_MDPipe = e.Row

    End Sub

    Private Sub GRD_MDPipes_Click(sender As Object, e As System.EventArgs) Handles GRD_MDPipes.Click
        'A. CHECK IF CLICKED IN VALID REGIONS - one or both will suffice.
        'for checkbox clicks
        If GridClickedInValidRegion(GRD_MDPipes, MouseX_MDPipe, MouseY_MDPipe) = False Then Exit Sub

        ' Only clicks recorded in column 0 act. Clicks in any other column pass through with no
        ' check change and no count update.
        With GRD_MDPipes
            'Below we require the need for col=0 (the first column, where parent/child rows are collapsible) or col=5 (the last column, where checkboxes are)
            If MouseCol_MDPipe = 0 Then
                'B. CHECK/UNCHECK ROW AND DETERMINE CELL/ROW/HEADER FILL
                'B1.  IF A LEAF ROW IS CLICKED, FIRST TOGGLE THE CHECKBOX, THEN DO FILLS ACCORDINGLY
                If Not .RowData(MouseRow_MDPipe) = 0 Then

                    'Toggle box
                    If .GetCellCheck(MouseRow_MDPipe, 0) = CheckEnum.Checked Then
                        .SetCellCheck(MouseRow_MDPipe, 0, CheckEnum.Unchecked)
                    Else
                        .SetCellCheck(MouseRow_MDPipe, 0, CheckEnum.Checked)

                    End If

                    ' This grid's header is always row 0, so one header refresh covers the whole
                    ' grid after a leaf toggle.
                    CheckboxGrid_SetHeaderCheckState(GRD_MDPipes, 0, 0)

                Else

                    'first test if current row collapse state equals the collapse state recorded during the mouse down event 
                    '2. IF A PARENT ROW IS CLICKED, EXPAND THE CLICKED ROW BUT DON'T TOGGLE PARENT CB.  SET HEADER FILL.
                    If Collapsed_MDPipes = .IsCollapsed(MouseRow_MDPipe) Then  'If clicked is parent row but toggle button (+/-) not clicked, and we clicked on an uncollapsed row, then toggle child checkboxes
                        ' A parent in TSUnchecked or Grayed state clears its children. Any other
                        ' state checks them. Here "children" means every row from 1 down, because
                        ' this grid has a single group under row 0.
                        If .GetCellCheck(MouseRow_MDPipe, 0) = CheckEnum.TSUnchecked Or .GetCellCheck(MouseRow_MDPipe, 0) = CheckEnum.Grayed Then  'set all children, regardless of depth, to unchecked
                            For i As Integer = 1 To GRD_MDPipes.Rows - 1  'first index is 1, not 0, because 0 connotes "check all"
                                .SetCellCheck(i, 0, CheckEnum.Unchecked)
                            Next
                        Else  'set all children, regardless of depth, to checked
                            For i As Integer = 1 To GRD_MDPipes.Rows - 1
                                .SetCellCheck(i, 0, CheckEnum.Checked)
                            Next
                        End If

                        CheckboxGrid_SetHeaderCheckState(GRD_MDPipes, 0, 0)

                    Else
                        ' The collapse state changed between press and click, so the click was on
                        ' the +/- toggle. Checks and counts are left untouched.
                        Exit Sub
                    End If

                End If

                'Either way, if col=0, cell value can not be edited, so do not update the selected-input total no longer displayed)
                UpdateInputSelectedText()
            End If
        End With
    End Sub

    Private Sub GRD_MDPipes_MouseEnter(sender As Object, e As EventArgs) Handles GRD_MDPipes.MouseEnter
        'touching this handler transfers the focus from the previous control to the specific grid
        CType(GRD_MDPipes, Control).Focus()
    End Sub

#End Region

#Region "GRD_MDJcts Subs"

    ''' <summary>
    ''' Same press-time capture as the pipe grid. Click compares against Collapsed_MDJcts to skip
    ''' toggle clicks.
    ''' </summary>
    Private Sub GRD_MDJcts_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_MDJcts.BeforeMouseDown
        '3a. expandable/collapsible row
        'CAUSE COLLAPSE ON MOUSEUP (BELOW) BASED ON FOLLOWING LINE:
        'If GRD_MDJcts_MouseEnterCell (below) has recorded that valid cell (first column) 
        '    was clicked, and the row is a parent row, then record original collapse state 
        '    in the variable below.  
        'THEN, IN MOUSEUP EVENTHANDLER, DO NOT TOGGLE ROW IF ECHNGED DURING THE MOUSEDOWN-MOUSEUP INTERVAL.
        If GRD_MDJcts.RowData(MouseRow_MDJct) = 0 Then Collapsed_MDJcts = GRD_MDJcts.IsCollapsed(MouseRow_MDJct)
        MouseX_MDJct = e.X
        MouseY_MDJct = e.Y

    End Sub

    Private Sub GRD_MDJcts_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_MDJcts.MouseEnterCell
        'record cell
        MouseCol_MDJct = e.Col
        MouseRow_MDJct = e.Row

    End Sub

    Private Sub GRD_MDJcts_Click(sender As Object, e As System.EventArgs) Handles GRD_MDJcts.Click
        'A. CHECK IF CLICKED IN VALID REGIONS - one or both will suffice.

        'for checkbox clicks
        If GridClickedInValidRegion(GRD_MDJcts, MouseX_MDJct, MouseY_MDJct) = False Then Exit Sub

        With GRD_MDJcts
            'Below we require the need for col=0 (the first column, where parent/child rows are collapsible) or col=5 (the last column, where checkboxes are)
            If MouseCol_MDJct = 0 Then
                'B. CHECK/UNCHECK ROW AND DETERMINE CELL/ROW/HEADER FILL
                'B1.  IF A LEAF ROW IS CLICKED, FIRST TOGGLE THE CHECKBOX, THEN DO FILLS ACCORDINGLY
                If Not .RowData(MouseRow_MDJct) = 0 Then

                    'Toggle box
                    If .GetCellCheck(MouseRow_MDJct, 0) = CheckEnum.Checked Then
                        .SetCellCheck(MouseRow_MDJct, 0, CheckEnum.Unchecked)
                    Else
                        .SetCellCheck(MouseRow_MDJct, 0, CheckEnum.Checked)
                    End If

                    ' This grid has several groups. The header to refresh is the parent above the
                    ' clicked leaf, not row 0.
                    CheckboxGrid_SetHeaderCheckState(GRD_MDJcts, CInt(CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_MDJcts, MouseRow_MDJct, 0)), 0)

                Else
                    'first test if current row collapse state equals the collapse state recorded during the mouse down event 
                    '2. IF A PARENT ROW IS CLICKED, EXPAND THE CLICKED ROW BUT DON'T TOGGLE PARENT CB.  SET HEADER FILL.
                    If Collapsed_MDJcts = .IsCollapsed(MouseRow_MDJct) Then  'If clicked is parent row but toggle button (+/-) not clicked, and we clicked on an uncollapsed row, then toggle child checkboxes
                        If .GetCellCheck(MouseRow_MDJct, 0) = CheckEnum.TSUnchecked Or .GetCellCheck(MouseRow_MDJct, 0) = CheckEnum.Grayed Then   'set all children, regardless of depth, to unchecked
                            ' A group's children are the rows after its parent, up to the next row
                            ' with RowData 0. Other groups are not touched.
                            For i As Integer = MouseRow_MDJct + 1 To GRD_MDJcts.Rows - 1
                                If GRD_MDJcts.RowData(i) = 0 Then
                                    Exit For
                                Else
                                    .SetCellCheck(i, 0, CheckEnum.Unchecked)
                                End If
                            Next
                        Else  'set all children, regardless of depth, to checked
                            For i As Integer = MouseRow_MDJct + 1 To GRD_MDJcts.Rows - 1
                                If GRD_MDJcts.RowData(i) = 0 Then
                                    Exit For
                                Else
                                    .SetCellCheck(i, 0, CheckEnum.Checked)
                                End If
                            Next
                        End If

                        ' The clicked row is itself the parent, so its own tri-state is refreshed
                        ' once its children have changed.
                        CheckboxGrid_SetHeaderCheckState(GRD_MDJcts, MouseRow_MDJct, 0)

                    Else
                        ' The click expanded or collapsed the row, so no checkbox or count change
                        ' follows.
                        Exit Sub
                    End If

                End If

                'Either way, if col=0, cell value can not be edited, so do not update the selected-input total no longer displayed)
                UpdateInputSelectedText()
            End If
        End With
    End Sub

    Private Sub GRD_MDJcts_MouseEnter(sender As Object, e As EventArgs) Handles GRD_MDJcts.MouseEnter
        'touching this handler transfers the focus from the previous control to the specific grid
        CType(GRD_MDJcts, Control).Focus()
    End Sub

#End Region

#Region "GRD_General Subs"

    ''' <summary>
    ''' Same press-time capture as the other grids. Collapsed_General must be set before Click reads
    ''' it.
    ''' </summary>
    Private Sub GRD_General_BeforeMouseDown(sender As Object, e As BeforeMouseDownEventArgs) Handles GRD_General.BeforeMouseDown
        '3a. expandable/collapsible row
        'CAUSE COLLAPSE ON MOUSEUP (BELOW) BASED ON FOLLOWING LINE:
        'If GRD_General_MouseEnterCell (below) has recorded that valid cell (first column) 
        '    was clicked, and the row is a parent row, then record original collapse state 
        '    in the variable below.  
        'THEN, IN MOUSEUP EVENTHANDLER, DO NOT TOGGLE ROW IF CHANGED DURING THE MOUSEDOWN-MOUSEUP INTERVAL.
        If GRD_General.RowData(MouseRow_General) = 0 Then Collapsed_General = GRD_General.IsCollapsed(MouseRow_General)
        MouseX_General = e.X
        MouseY_General = e.Y

    End Sub

    Private Sub GRD_General_MouseEnterCell(sender As Object, e As RowColEventArgs) Handles GRD_General.MouseEnterCell
        'record cell
        MouseCol_General = e.Col
        MouseRow_General = e.Row

    End Sub

    Private Sub GRD_General_Click(sender As Object, e As System.EventArgs) Handles GRD_General.Click
        'A. CHECK IF CLICKED IN VALID REGIONS - one or both will suffice.

        'for checkbox clicks
        If GridClickedInValidRegion(GRD_General, MouseX_General, MouseY_General) = False Then Exit Sub

        With GRD_General
            'Below we require the need for col=0 (the first column, where parent/child rows are collapsible) or col=5 (the last column, where checkboxes are)
            If MouseCol_General = 0 Then
                'B. CHECK/UNCHECK ROW AND DETERMINE CELL/ROW/HEADER FILL
                'B1.  IF A LEAF ROW IS CLICKED, FIRST TOGGLE THE CHECKBOX, THEN DO FILLS ACCORDINGLY
                If Not .RowData(MouseRow_General) = 0 Then

                    'Toggle box
                    If .GetCellCheck(MouseRow_General, 0) = CheckEnum.Checked Then
                        .SetCellCheck(MouseRow_General, 0, CheckEnum.Unchecked)
                    Else
                        .SetCellCheck(MouseRow_General, 0, CheckEnum.Checked)
                    End If

                    CheckboxGrid_SetHeaderCheckState(GRD_General, CInt(CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_General, MouseRow_General, 0)), 0)

                Else

                    '2. IF A PARENT ROW IS CLICKED, EXPAND THE CLICKED ROW BUT DON'T TOGGLE PARENT CB.  SET HEADER FILL.
                    'first test if current row collapse state equals the collapse state recorded during the mouse down event 
                    If Collapsed_General = .IsCollapsed(MouseRow_General) Then  'If clicked is parent row but toggle button (+/-) not clicked, and we clicked on an uncollapsed row, then toggle child checkboxes
                        If .GetCellCheck(MouseRow_General, 0) = CheckEnum.TSUnchecked Or .GetCellCheck(MouseRow_General, 0) = CheckEnum.Grayed Then  'set all children, regardless of depth, to unchecked
                            ' Only the rows between this parent and the next parent row (RowData
                            ' 0) change.
                            For i As Integer = MouseRow_General + 1 To GRD_General.Rows - 1
                                If GRD_General.RowData(i) = 0 Then
                                    Exit For
                                Else
                                    .SetCellCheck(i, 0, CheckEnum.Unchecked)
                                End If
                            Next
                        Else  'set all children, regardless of depth, to checked
                            For i As Integer = MouseRow_General + 1 To GRD_General.Rows - 1
                                If GRD_General.RowData(i) = 0 Then
                                    Exit For
                                Else
                                    .SetCellCheck(i, 0, CheckEnum.Checked)
                                End If
                            Next
                        End If

                        CheckboxGrid_SetHeaderCheckState(GRD_General, MouseRow_General, 0)

                    Else
                        Exit Sub
                    End If

                End If

                'Either way, if col=0, cell value can not be edited, so do not update the selected-input total no longer displayed)
                UpdateObjectSelectionCount()
            End If
        End With

    End Sub

    Private Sub GRD_General_MouseEnter(sender As Object, e As EventArgs) Handles GRD_General.MouseEnter
        'touching this handler transfers the focus from the previous control to the specific grid
        CType(GRD_General, Control).Focus()
    End Sub

#End Region

#Region "Pipes Selection by Single Click Subs"
    Private Sub BTN_SelectPipes_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectPipes_All.Click
        CheckboxGrid_SelectAll(GRD_ShowPipes, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectPipes_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectPipes_None.Click
        CheckboxGrid_SelectNone(GRD_ShowPipes, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectPipes_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectPipes_Invert.Click
        CheckboxGrid_SelectInvert(GRD_ShowPipes, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectPipes_Workspace_Click(sender As Object, e As EventArgs) Handles BTN_SelectPipes_Workspace.Click

        ' Row 0 is the header. Every other row's RowData holds a pipe tag. Every row is set
        ' explicitly, so pipes not in the current selection end up unchecked.
        For rw As Integer = 1 To GRD_ShowPipes.Rows - 1
            If SelectedObjs.GetSelectedPipeTags.Contains(CInt(GRD_ShowPipes.RowData(rw))) Then
                GRD_ShowPipes.SetCellCheck(rw, 0, CheckEnum.Checked)
            Else
                GRD_ShowPipes.SetCellCheck(rw, 0, CheckEnum.Unchecked)
            End If
        Next
        ' The header is refreshed once, after all rows are set, so it reflects the final mix of
        ' checks.
        CheckboxGrid_SetHeaderCheckState(GRD_ShowPipes, 0, 0)
        UpdateObjectSelectionCount()

    End Sub

    Private Sub BTN_SelectSpecialPipes_Click(sender As Object, e As EventArgs) Handles BTN_SelectSpecialPipes.Click

        ' The wait cursor is shown while the dialog's list is prepared. It is reset before
        ' ShowDialog so the dialog does not open with it.
        Cursor.Current = Cursors.WaitCursor
        Dim PipeTag As Integer
        Dim index As Integer

        Using SpecialSearchForm As New SelectSpecial_Form(False)
        With SpecialSearchForm
            .AllowOnlyObjType = 2 'pipeType
            'Fill in the SpecialSearchForm with data from this tab's LST_ShowPipes (personal checked vars are getting wiped out during this process)
            For i = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                PipeTag = .LST_ShowPipes.RENVEVIAList(i).Value
                index = .LST_ShowPipes.RENVEVIAListGetIndex(PipeTag)
                If .LST_ShowPipes.GetItemChecked(i) Then
                    .LST_ShowPipes.SetItemChecked(index, True)
                Else
                    .LST_ShowPipes.SetItemChecked(index, False)
                End If
            Next
            Cursor.Current = Cursors.Default
            SpecialSearchForm.ShowDialog()
            ' On cancel nothing in GRD_ShowPipes changes and the count is not refreshed.
            If FormWasCancelled(SpecialSearchForm) Then Exit Sub

            ' The list is read by position, but the grid is updated by tag. List positions and
            ' grid rows do not line up, so the tag is the only common key.
            For i As Integer = 0 To .LST_ShowPipes.RENVEVIAList.Count - 1
                'NOTE:  NOW LST_SHOWPIPES IN SPECIALSEARCHFORM HAS A CONNECTION TO THE AAIMAIN TAGS (itemdata), AND THE INDICES DO NOT MATCH
                PipeTag = .LST_ShowPipes.RENVEVIAList(i).Value
                If .LST_ShowPipes.GetItemChecked(i) Then  'from the .vb form, use sub... not the on in the form.
                    SelectPipeIndexInGrid(PipeTag, True)
                Else
                    SelectPipeIndexInGrid(PipeTag, False)
                End If
            Next
        End With
        End Using
        UpdateObjectSelectionCount()

    End Sub
#End Region

#Region "Junctions Selection by Single Click Subs"
    Private Sub BTN_SelectJcts_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectJcts_All.Click
        CheckboxGrid_SelectAll(GRD_ShowJcts, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectJcts_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectJcts_None.Click
        CheckboxGrid_SelectNone(GRD_ShowJcts, 0)
        UpdateObjectSelectionCount()
    End Sub

    Private Sub BTN_SelectJcts_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectJcts_Invert.Click
        CheckboxGrid_SelectInvert(GRD_ShowJcts, 0)
        UpdateObjectSelectionCount()
    End Sub

    ''' <summary>
    ''' Junction rows are grouped under parent rows (RowData 0). Each group's header is refreshed
    ''' when the next parent is reached, using the row before it.
    ''' </summary>
    Private Sub BTN_SelectJcts_Workspace_Click(sender As Object, e As EventArgs) Handles BTN_SelectJcts_Workspace.Click

        For rw As Integer = 1 To GRD_ShowJcts.Rows - 1
            If GRD_ShowJcts.RowData(rw) = 0 Then
                ' Reaching a parent row means the previous group has just been completely set, so
                ' its header can now take its tri-state.
                CheckboxGrid_SetHeaderCheckState(GRD_ShowJcts, CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_ShowJcts, rw - 1, 0), 0)
            Else
                If SelectedObjs.GetSelectedJctTags.Contains(CInt(GRD_ShowJcts.RowData(rw))) Then
                    GRD_ShowJcts.SetCellCheck(rw, 0, CheckEnum.Checked)
                Else
                    GRD_ShowJcts.SetCellCheck(rw, 0, CheckEnum.Unchecked)
                End If
            End If
        Next
        ' The last group has no following parent row to trigger its refresh, so its header is
        ' refreshed here, after the loop.
        CheckboxGrid_SetHeaderCheckState(GRD_ShowJcts, CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_ShowJcts, GRD_ShowJcts.Rows - 1, 0), 0)

        UpdateObjectSelectionCount()

    End Sub

    Private Sub BTN_SelectSpecialJcts_Click(sender As Object, e As EventArgs) Handles BTN_SelectSpecialJcts.Click

        Cursor.Current = Cursors.WaitCursor
        Dim JctTag As Integer
        Dim index As Integer

        Using SpecialSearchForm As New SelectSpecial_Form(False)
        With SpecialSearchForm
            'NOTE:  THIS FORM in GLOBAL ENV GOT CHANGED TO AN OVERLOADED FUNCTION FOR THIS FORM TO NOT DISPLAY, OR OPERATE
            .AllowOnlyObjType = 1
            'Fill in the SpecialSearchForm with data from this tab's LST_ShowJcts (personal checked vars are getting wiped out during this process)
            For i As Integer = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                JctTag = .LST_ShowJcts.RENVEVIAList(i).Value    'SPECIAL CLEANUP SINCE LIST BOX ISN'T IN AFTLIST AND SPECIALSEARCHFORM IS FAR FROM COMPLETE
                index = .LST_ShowJcts.RENVEVIAListGetIndex(JctTag)
                If .LST_ShowJcts.GetItemChecked(i) Then
                    .LST_ShowJcts.SetItemChecked(index, True)
                Else
                    .LST_ShowJcts.SetItemChecked(index, False)
                End If
            Next
            Cursor.Current = Cursors.Default
            SpecialSearchForm.ShowDialog()
            ' On cancel nothing in GRD_ShowJcts changes and the count is not refreshed.
            If FormWasCancelled(SpecialSearchForm) Then Exit Sub

            ' As with pipes, each list entry is matched to a grid row by junction tag, not by
            ' index.
            For i As Integer = 0 To .LST_ShowJcts.RENVEVIAList.Count - 1
                'NOTE:  NOW LST_SHOWJCTS IN SPECIALSEARCHFORM HAS A CONNECTION TO THE AAIMAIN TAGS (itemdata), AND THE INDICES DO NOT MATCH
                JctTag = .LST_ShowJcts.RENVEVIAList(i).Value
                If .LST_ShowJcts.GetItemChecked(i) Then  'from the .vb form, use sub... not the one in the form.
                    SelectJctIndexInGrid(JctTag, True)
                Else
                    SelectJctIndexInGrid(JctTag, False)
                End If
            Next
        End With
        End Using
        UpdateObjectSelectionCount()

    End Sub
#End Region

    Private Sub UpdateNumScenariosSelectedInTreeText()
        ' The denominator comes from ScenarioMgr, not from the tree, so both must list the same
        ' scenarios for the text to read correctly.
        LBL_ScenariosSelected.Text = CStr(NumScenariosSelectedInTree()) & " of " & ComponentData.ScenarioMgr.NumScenarios & " selected."
    End Sub

    ''' <summary>
    ''' This counts checked nodes, including the root if it is checked. For example, a checked root
    ''' with two checked children gives 3, shown as "3 of N selected."
    ''' </summary>
    Friend Function NumScenariosSelectedInTree(Optional ByVal Node As TreeNode = Nothing) As Integer
        Dim Index As Integer = 0
        If Node Is Nothing Then Node = TVW_ScenList.Nodes(RootNodeKey)
        If Node.Checked Then Index = Index + 1
        For Each nChildNode As TreeNode In Node.Nodes
            Index = Index + NumScenariosSelectedInTree(nChildNode)
        Next

        NumScenariosSelectedInTree = Index
    End Function

#Region "GRD_MDPipes_Params Subs/Functions"
    Private Sub BTN_AllPipeParams_Click(sender As Object, e As EventArgs) Handles BTN_AllPipeParams.Click
        CheckboxGrid_SelectAll(GRD_MDPipes, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub BTN_NoPipeParams_Click(sender As Object, e As EventArgs) Handles BTN_NoPipeParams.Click
        CheckboxGrid_SelectNone(GRD_MDPipes, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub BTN_InvertPipeParams_Click(sender As Object, e As EventArgs) Handles BTN_InvertPipeParams.Click
        CheckboxGrid_SelectInvert(GRD_MDPipes, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub OPT_ExpandMDPipes_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExpandMDPipes.CheckedChanged
        ' This runs on every CheckedChanged, including when the option is unchecked because
        ' another one was picked.
        CheckboxGrid_ExpandAll(GRD_MDPipes, 0)
    End Sub

    Private Sub OPT_CollapseSelectedMDPipes_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapseSelectedMDPipes.CheckedChanged
        CheckboxGrid_ExpandSelected(GRD_MDPipes, 0)
    End Sub

    Private Sub OPT_CollapseMDPipes_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapseMDPipes.CheckedChanged
        CheckboxGrid_CollapseAll(GRD_MDPipes, 0)
    End Sub
#End Region

#Region "GRD_MDJcts_Params Subs/Functions"

    Private Sub BTN_AllJctParams_Click(sender As Object, e As EventArgs) Handles BTN_AllJctParams.Click
        CheckboxGrid_SelectAll(GRD_MDJcts, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub BTN_NoJctParams_Click(sender As Object, e As EventArgs) Handles BTN_NoJctParams.Click
        CheckboxGrid_SelectNone(GRD_MDJcts, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub BTN_InvertJctParams_Click(sender As Object, e As EventArgs) Handles BTN_InvertJctParams.Click
        CheckboxGrid_SelectInvert(GRD_MDJcts, 0)
        UpdateInputSelectedText()
    End Sub

    Private Sub OPT_ExpandJctMD_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_ExpandJctMD.CheckedChanged
        CheckboxGrid_ExpandAll(GRD_MDJcts, 0)
    End Sub

    Private Sub OPT_CollapseSelectedJctMD_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapseSelectedJctMD.CheckedChanged
        CheckboxGrid_ExpandSelected(GRD_MDJcts, 0)
    End Sub

    Private Sub OPT_OPT_CollapseJctMD_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_CollapseJctMD.CheckedChanged
        CheckboxGrid_CollapseAll(GRD_MDJcts, 0)
    End Sub

    ''' <summary>
    ''' Only leaf rows (RowData not 0) are counted. Parent rows are never counted, whatever their
    ''' check. Item1 is the number checked and Item2 the total. For example, 3 checked of 5 leaves
    ''' gives (3, 5).
    ''' </summary>
    Private Function GetNumSelectedAndTotalPipeParams() As Tuple(Of Integer, Integer)

        Dim NumSelectedPipeParams As Integer = 0
        Dim TotalPipeParams As Integer = 0

        For rw As Integer = 0 To GRD_MDPipes.Rows - 1 'this must include 0, even thought it is NOT an output; otherwise first output is set to "selected"
            If Not GRD_MDPipes.RowData(rw) = 0 Then
                TotalPipeParams += 1
                If GRD_MDPipes.GetCellCheck(rw, 0) = CheckEnum.Checked Then
                    NumSelectedPipeParams += 1
                End If
            End If
        Next
        GetNumSelectedAndTotalPipeParams = Tuple.Create(Of Integer, Integer)(NumSelectedPipeParams, TotalPipeParams)
    End Function

    ''' <summary>
    ''' Same rule as the pipe count. Group parent rows are skipped, so the total is the number of
    ''' junction parameters only.
    ''' </summary>
    Private Function GetNumSelectedAndTotalJctParams() As Tuple(Of Integer, Integer)

        Dim NumSelectedJctParams As Integer = 0
        Dim TotalJctParams As Integer = 0
        For rw As Integer = 0 To GRD_MDJcts.Rows - 1
            If Not GRD_MDJcts.RowData(rw) = 0 Then
                TotalJctParams += 1
                If GRD_MDJcts.GetCellCheck(rw, 0) = CheckEnum.Checked Then
                    NumSelectedJctParams += 1
                End If
            End If
        Next
        GetNumSelectedAndTotalJctParams = Tuple.Create(Of Integer, Integer)(NumSelectedJctParams, TotalJctParams)
    End Function

    ''' <summary>
    ''' Same rule as the pipe count, applied to GRD_General. Item1 is the number checked, Item2 the
    ''' total.
    ''' </summary>
    Private Function GetNumSelectedAndTotalGeneralParams() As Tuple(Of Integer, Integer)

        Dim NumSelectedGenlParams As Integer = 0
        Dim TotalGenlParams As Integer = 0
        For rw As Integer = 0 To GRD_General.Rows - 1
            If Not GRD_General.RowData(rw) = 0 Then
                TotalGenlParams += 1
                If GRD_General.GetCellCheck(rw, 0) = CheckEnum.Checked Then
                    NumSelectedGenlParams += 1
                End If
            End If
        Next
        GetNumSelectedAndTotalGeneralParams = Tuple.Create(Of Integer, Integer)(NumSelectedGenlParams, TotalGenlParams)
    End Function
#End Region

End Class
