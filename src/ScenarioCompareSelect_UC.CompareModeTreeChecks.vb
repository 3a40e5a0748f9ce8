' Fills two check-box grids with pipes and junctions, and keeps the scenario tree's check marks in
' step with a group of comparison-mode radio buttons. When a radio button is chosen, its handler
' checks a preset set of tree nodes. When the user checks nodes by hand, AfterCheck works the
' other way and picks the radio button that matches the checked set. Three shared flags control
' this: LoadFlag, LoadingScenarioSelectionPreset, which stops mode detection while code is
' changing check marks, and RetainTreeSelections, which stops a handler from resetting the tree
' when the mode was inferred from the user's own checks. CompileAncestralDataSelectionCollections
' is meant to run once the choices are final, and copies the grids and tree into the selection
' collections.
Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    '****************************************************************************************************
    'Comments:  Populates the pipe and junction grids
    'Parameters:NA
    'Returns:   NA
    'Called by: NEW
    '****************************************************************************************************
    Private Sub LoadObjects()

        ' Each SortedList orders by its key, so pipes and junctions appear by number and junction
        ' sections appear alphabetically by type name; a duplicate key makes Add throw.
        Dim PipeNames As SortedList(Of Integer, String)
        Dim JctTypeName As SortedList(Of String, Integer)
        Dim FoundJcts As SortedList(Of Integer, String)

        '...Initialize the pipe grid.
        Initialize_GRD(GRD_ShowPipes)
        ' Both grids are initialised before any header or row is added, so rows are built on an
        ' empty grid.
        Initialize_GRD(GRD_ShowJcts)

        '... Sets up major section header in pipes
        AddCheckBoxGridHeaderSection(GRD_ShowPipes, "Pipes", 0, 0, True)

        ' Pipes are indexed from 1 to MaxPipeIndex; keying by pipe Number rather than index makes
        ' the grid order follow pipe numbers, e.g. indices 1..3 holding numbers 7, 2, 5 are listed
        ' 2, 5, 7.
        PipeNames = New SortedList(Of Integer, String)
        For i As Integer = 1 To MaxPipeIndex
            PipeNames.Add(PipeObj(i).Number, PipeObj(i).NumberAndName())
        Next

        '... Enter pipe names into the editor
        For Each Item As KeyValuePair(Of Integer, String) In PipeNames
            ' The pipe number is passed as text in the last argument;
            ' CompileAncestralDataSelectionCollections later adds each checked row's RowData to
            ' PipesToShow.
            AddCheckBoxGridRow(GRD_ShowPipes, Item.Value, 0, 0, 0, , True, CStr(Item.Key))
        Next Item

        '...Initialize the junction type combobox
        LoadJctTypes(CMB_JunctionTypes)
        ' Keyed by the type's display name with the type value as data, so sections are ordered
        ' alphabetically by name rather than by value.
        JctTypeName = New SortedList(Of String, Integer)
        For i As Integer = 0 To CMB_JunctionTypes.RENVEVIAList.Count - 1
            JctTypeName.Add(CMB_JunctionTypes.RENVEVIAList(i).Name, CMB_JunctionTypes.RENVEVIAList(i).Value)
        Next

        '... Sets up major section header in junctions
        For Each Item1 As KeyValuePair(Of String, Integer) In JctTypeName
            ' A header is added for every type in the combobox list, even one that has no
            ' junctions, which leaves it as an empty section.
            AddCheckBoxGridHeaderSection(GRD_ShowJcts, Item1.Key, 0, 0, True)

            '... Enter junction types
            FoundJcts = New SortedList(Of Integer, String)
            ' The whole junction array is scanned again for each type, so every junction lands
            ' under the one section whose value equals its JctType.
            For i As Integer = 1 To MaxJctIndex
                If JctObj(i).JctType = Item1.Value Then FoundJcts.Add(JctObj(i).Number, JctObj(i).NumberAndName())
            Next

            '... Enter junction names into the editor
            For Each Item2 As KeyValuePair(Of Integer, String) In FoundJcts
                ' As with pipes, the junction number is passed as text; header rows are later told
                ' apart from these rows by a RowData of 0.
                AddCheckBoxGridRow(GRD_ShowJcts, Item2.Value, 0, 0, 0, , True, CStr(Item2.Key))
            Next Item2
        Next Item1

        '... Autofit columns to the grid
        GRD_ShowPipes.ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
        ' The first column's width is set after SizeGridGeneric, so the fixed width of 60 replaces
        ' whatever width the autosize gave that column.
        SizeGridGeneric(GRD_ShowPipes, 10)
        GRD_ShowPipes.ColWidth(0) = 60

        '... Autofit columns to the grid
        GRD_ShowJcts.ColAlignment(1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
        SizeGridGeneric(GRD_ShowJcts, 10)
        GRD_ShowJcts.ColWidth(0) = 60
    End Sub
#Region "Tab Control"
    ''' <summary>
    ''' Rebuilds every selection collection from scratch on each call, so it reflects only the
    ''' current tree and grid check states. Any earlier contents are discarded by the Clear calls.
    ''' </summary>
    Friend Sub CompileAncestralDataSelectionCollections()
        Dim currentJctType As JunctionTypeEnum
        Dim PropHeader As GeneralPropertyHeaderEnum
        Dim GenPropFieldCode As Integer

        Me.ScenariosToCompare.Clear()
        ' Walks the tree in pre-order from the root, so a parent scenario is always listed before
        ' its children.
        GatherScenarioNames(Me.TVW_ScenList.Nodes(Me.RootNodeKey))

        '--Compile pipe parameters
        PipeParametersToShow.Clear()
        ' Starts at row 1, skipping row 0 of the parameter grid.
        For i As Integer = 1 To GRD_MDPipes.Rows - 1
            If GRD_MDPipes.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                PipeParametersToShow.Add(GRD_MDPipes.RowData(i))
            End If
        Next

        '--Compile junction parameters
        JctParametersToShow.Clear()
        ' Unlike the other grids this scan starts at row 0, because the first row is expected to
        ' be a type header. A header must come before the parameter rows it owns, since checked
        ' rows go to whichever type was read last.
        For i = 0 To GRD_MDJcts.Rows - 1
            If GRD_MDJcts.RowData(i) = 0 Then
                ' On a header row, column 0 holds the junction type code, and a new empty list for
                ' that type is added.
                currentJctType = GetGridCellDataInteger(GRD_MDJcts, i, 0)
                JctParametersToShow.Add(currentJctType, New List(Of Integer))
            Else
                If GRD_MDJcts.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    JctParametersToShow(currentJctType).Add(GRD_MDJcts.RowData(i))
                End If
            End If
        Next

        '--Compile general parameters
        GeneralParametersToShow.Clear()
        ' Every header value gets an empty list up front, so a header code read from the grid maps
        ' to a key that already exists, and headers with no checked rows still appear with an
        ' empty list.
        For Each genHeader As GeneralPropertyHeaderEnum In System.Enum.GetValues(GetType(GeneralPropertyHeaderEnum))
            GeneralParametersToShow.Add(genHeader, New List(Of Integer))
        Next
        ' Rows that come before the first header row in the grid are filed under Modules.
        PropHeader = GeneralPropertyHeaderEnum.Modules
        For i = 1 To GRD_General.Rows - 1
            If Not GRD_General.RowData(i) = 0 Then
                If GRD_General.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    GeneralParametersToShow(PropHeader).Add(GRD_General.RowData(i))
                End If
            Else
                ' A RowData of 0 marks a header row. Its column 0 gives the code that later rows
                ' are filed under, e.g. a header whose code maps to a given enum value collects
                ' every checked row up to the next header.
                GenPropFieldCode = GetGridCellDataInteger(GRD_General, i, 0)
                PropHeader = CType(GenPropFieldCode, GeneralPropertyHeaderEnum)
            End If
        Next


        '--Compile list of pipe numbers to show pipe results for
        PipesToShow.Clear()
        For i As Integer = 1 To Me.GRD_ShowPipes.Rows - 1
            If Me.GRD_ShowPipes.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                PipesToShow.Add(Me.GRD_ShowPipes.RowData(i))
            End If
        Next
        '--Compile list of junction numbers to show jct results for
        JctsToShow.Clear()
        For i As Integer = 1 To Me.GRD_ShowJcts.Rows - 1
            ' Rows with RowData 0 are the type section headers added in LoadObjects and are
            ' skipped, so only real junction numbers are collected.
            If Not Me.GRD_ShowJcts.RowData(i) = 0 Then
                If Me.GRD_ShowJcts.GetCellCheck(i, 0) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    ' The junction number is passed as both the key and the value.
                    JctsToShow.Add(Me.GRD_ShowJcts.RowData(i), Me.GRD_ShowJcts.RowData(i))
                End If
            End If
        Next
        ' Only the current-vs-parent and my-branch modes count as ancestor comparisons; sibling,
        ' exhaustive and custom modes all give False.
        If Me.OPT_MeVParent.Checked Or Me.OPT_MyBranch.Checked Then
            Me.IsAncestorTypeComparison = True
        Else
            Me.IsAncestorTypeComparison = False
        End If
    End Sub

    '****************************************************************************************************
    'Comments: recursive sub used to gather the scenario names and full paths used by the tree of scenarios
    'Parameters: current node to add to the list
    '****************************************************************************************************
    Private Sub GatherScenarioNames(ByVal CurrentNode As TreeNode)
        If CurrentNode.Checked Then
            ' Each entry pairs the node's Name with its Tag, which the search helpers below
            ' compare against a scenario's full path.
            Me.ScenariosToCompare.Add(Tuple.Create(Of String, String)(CurrentNode.Name, CurrentNode.Tag))
        End If
        For Each cNode As TreeNode In CurrentNode.Nodes
            GatherScenarioNames(cNode)
        Next
    End Sub
#End Region

    '****************************************************************************************************
    'Comments:  Sets up sibling comparison if the sibling radio button is selected
    'Parameters:NA
    'Returns:   NA
    'Called by: OPT_Sibling.CheckChanged handler
    '****************************************************************************************************
    Private Sub OPT_Sibling_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Sibling.CheckedChanged
        ' The flag is raised before anything else, so tree changes made here do not trigger
        ' DetermineNewModeAfterTreeCheck through AfterCheck. It is lowered again on both exit
        ' paths.
        Me.LoadingScenarioSelectionPreset = True
        ' CheckedChanged also fires on the button being unchecked when another option is picked;
        ' that case only resets the flag.
        If Not Me.OPT_Sibling.Checked Then
            Me.LoadingScenarioSelectionPreset = False
            Exit Sub
        End If
        '... If not loading, set highlight to sibling comparison
        If Not LoadFlag Then
            SetRadioButtonHighlight()
            ' When RetainTreeSelections is True the mode was inferred from the user's own checks,
            ' so the tree is left as the user set it.
            If Not RetainTreeSelections Then SetTreeToSiblingCompare(ComponentData.ScenarioMgr.CurrentNumber)
        End If

        ' Expanding to the selected nodes is skipped along with the tree reset, so an inferred
        ' sibling mode leaves the tree's expansion unchanged.
        If Not RetainTreeSelections Then Call BTN_ExpandSelected_Click(Nothing, Nothing)
        Me.LoadingScenarioSelectionPreset = False
    End Sub

    '****************************************************************************************************
    'Comments:  Sets up exhaustive comparison if the exhaustive radio button is selected
    'Parameters:NA
    'Returns:   NA
    'Called by: OPT_Exhaustive.CheckChanged handler
    '****************************************************************************************************
    Private Sub OPT_Exhaustive_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Exhaustive.CheckedChanged
        Me.LoadingScenarioSelectionPreset = True
        If Not Me.OPT_Exhaustive.Checked Then
            Me.LoadingScenarioSelectionPreset = False
            Exit Sub
        End If
        '... If not loading set highlight to exhaustive comparison
        If Not LoadFlag Then
            SetRadioButtonHighlight()
            ' Checks every node from the root down.
            If Not RetainTreeSelections Then CheckOrUncheckAllNodes(Me.TVW_ScenList.Nodes(Me.RootNodeKey), True)
        End If
        ' Runs regardless of LoadFlag and RetainTreeSelections, so choosing exhaustive mode always
        ' expands the whole tree.
        Call BTN_ExpandAll_Click(Nothing, Nothing)
        Me.LoadingScenarioSelectionPreset = False
    End Sub


    '****************************************************************************************************
    'Comments:  Sets up parent comparison if the current vs parent radio button is selected
    'Parameters:NA
    'Returns:   NA
    'Called by: OPT_MeVParent.CheckChanged handler
    '****************************************************************************************************
    Private Sub OPT_MeVParent_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_MeVParent.CheckedChanged
        '... Only execute code if MeVParent is checked
        If Not Me.OPT_MeVParent.Checked Then Exit Sub

        '... If not loading set highlight to current vs parent comparison
        If Not LoadFlag Then
            ' This handler does not raise LoadingScenarioSelectionPreset itself;
            ' SetTreeToCurrentVsParent raises and lowers it while changing check marks.
            SetRadioButtonHighlight()
            If Not RetainTreeSelections Then
                ' The tree is reset and checked first, so the expand call that follows sees the
                ' new selection.
                SetTreeToCurrentVsParent()
                BTN_ExpandSelected_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    '****************************************************************************************************
    'Comments:  Sets up my branch comparison if the my branch radio button is selected
    'Parameters:NA
    'Returns:   NA
    'Called by: OPT_MyBranch.CheckChanged handler
    '****************************************************************************************************
    Private Sub OPT_MyBranch_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_MyBranch.CheckedChanged
        '... Only execute code if MyBranch is checked
        If Not Me.OPT_MyBranch.Checked Then Exit Sub

        '... If not loading set highlight to my branch comparison
        If Not LoadFlag Then
            ' As with current-vs-parent, the preset flag is handled inside SetTreeToMyAncestors
            ' rather than here.
            SetRadioButtonHighlight()
            If Not RetainTreeSelections Then
                ' The tree is reset and checked first, so the expand call that follows sees the
                ' new selection.
                SetTreeToMyAncestors()
                BTN_ExpandSelected_Click(Nothing, Nothing)
            End If
        End If
    End Sub

    '****************************************************************************************************
    'Comments:  Sets up custom comparison if the custom radio button is selected
    'Parameters:NA
    'Returns:   NA
    'Called by: OPT_Custom.CheckChanged handler
    '****************************************************************************************************
    Private Sub OPT_Custom_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_Custom.CheckedChanged

        '... Only execute code if custom is checked
        If Not Me.OPT_Custom.Checked Then Exit Sub

        '... Set highlight to custom comparison
        SetRadioButtonHighlight()

    End Sub
    '****************************************************************************************************
    'Comments:  updates the checked state of the next if a node checked state has changed, the loading flag is not up and the current load preset is not being set.
    '           It then calls the function to update the number of scenarios selected text.
    '****************************************************************************************************
    Private Sub TVW_ScenList_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TVW_ScenList.AfterCheck

        ' Mode detection runs only for user edits. Check changes made during loading or while a
        ' preset is being applied are ignored here, which stops the preset handlers from
        ' re-entering this method.
        If Not LoadFlag And Not LoadingScenarioSelectionPreset Then
            DetermineNewModeAfterTreeCheck()
        End If

        ' The count text is refreshed on every check change, including ones made by loading and
        ' presets.
        UpdateNumScenariosSelectedInTreeText()
    End Sub
    '****************************************************************************************************
    'Comments:  determines which scenario selection preset is desired based on the current combination of selected scenarions
    '****************************************************************************************************
    Private Sub DetermineNewModeAfterTreeCheck()
        ' Held True while a radio button is changed, so the mode handler only updates the
        ' highlight and keeps the user's tree selection. Every branch below sets it back to False.
        Me.RetainTreeSelections = True
        Dim AnyUnchecked As Boolean = False
        ' The rules are tried in order and the first match wins: all checked, then siblings only,
        ' then exactly two, then ancestors only, otherwise custom.
        If AllScenariosSelected(AnyUnchecked, Me.TVW_ScenList.Nodes(Me.RootNodeKey)) Then
            '--All scenarios are selected switch to exhaustive
            Me.OPT_Exhaustive.Checked = True
            ' Setting Checked raises CheckedChanged only when the value actually changes. The
            ' explicit call makes sure the handler also runs when the button was already checked,
            ' so in the other case the handler runs twice.
            OPT_Exhaustive_CheckedChanged(Nothing, Nothing)
            RetainTreeSelections = False
        ElseIf OnlySiblingsSelected() Then
            '--Only siblings are selected switch to siblings
            Me.OPT_Sibling.Checked = True
            OPT_Sibling_CheckedChanged(Nothing, Nothing)
            RetainTreeSelections = False
        ElseIf NumScenariosSelectedInTree = 2 Then
            '--Only two scenarios are selected swtich to custom or c vs p
            Dim iBasisScenario As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)
            ' Looks up the current scenario's parent by the parent's full path. An index below 1
            ' means no parent was found, so a two-scenario selection can only be custom.
            Dim iBasisParentScenario As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iBasisScenario).Parent)
            If iBasisParentScenario < 1 Then
                Me.OPT_Custom.Checked = True
                OPT_Custom_CheckedChanged(Nothing, Nothing)
                RetainTreeSelections = False
            ElseIf IsNodeChecked(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisScenario).Name, ComponentData.ScenarioMgr.CurrentPathName) And IsNodeChecked(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).Name, ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).FullPath) Then
                Me.OPT_MeVParent.Checked = True
                OPT_MeVParent_CheckedChanged(Nothing, Nothing)
                RetainTreeSelections = False
            Else
                Me.OPT_Custom.Checked = True
                OPT_Custom_CheckedChanged(Nothing, Nothing)
                RetainTreeSelections = False
            End If
        ElseIf OPT_MyBranch.Enabled AndAlso OnlyAncestorsChecked() Then
            '--Only ancestors are selected switch to my branch
            Me.OPT_MyBranch.Checked = True
            OPT_MyBranch_CheckedChanged(Nothing, Nothing)
            RetainTreeSelections = False
        Else
            Me.OPT_Custom.Checked = True
            OPT_Custom_CheckedChanged(Nothing, Nothing)
            RetainTreeSelections = False
        End If
    End Sub
    Private Sub DetermineNewModeAfterTreeCheck(ByVal CurrentNode As TreeNode, ByRef CurrentChecked As Boolean, _
                                               ByRef ParentChecked As Boolean, ByRef OtherChecked As Boolean)
        For Each cNode As TreeNode In CurrentNode.Nodes
            DetermineNewModeAfterTreeCheck(cNode, CurrentChecked, ParentChecked, OtherChecked)
        Next
    End Sub
    '****************************************************************************************************
    'Comments:  returns true if all scenarios are selected
    '****************************************************************************************************
    Private Function AllScenariosSelected(ByRef AnyUnchecked As Boolean, ByVal CurrentNode As TreeNode) As Boolean
        ' AnyUnchecked is shared by reference across the whole recursion. Once any node is found
        ' unchecked, every later call returns False without looking further.
        If AnyUnchecked Then
            Return False
        Else
            If Not CurrentNode.Checked Then
                AnyUnchecked = True
                Return False
            Else
                For Each cNode As TreeNode In CurrentNode.Nodes
                    ' The children's return values are ignored; the shared flag carries the
                    ' result. Example: root and A checked, A's child B unchecked: B sets the flag,
                    ' so A's loop ends with the flag set and the root returns False.
                    AllScenariosSelected(AnyUnchecked, cNode)
                Next
                Return Not AnyUnchecked
            End If
        End If
    End Function

    '****************************************************************************************************
    'Comments:  returns true if only sibling scenarios of the current scenario are checked
    '****************************************************************************************************
    Private Function OnlySiblingsSelected() As Boolean
        ' A checked root rules out a sibling-only selection.
        If Me.TVW_ScenList.Nodes(Me.RootNodeKey).Checked Then
            Return False
        ElseIf NumScenariosSelectedInTree() = 1 Then
            Return False
        Else
            Dim iBasisScenario As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)
            Dim iBasisParentScenario As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iBasisScenario).Parent)
            ' Index 0 means the current scenario's parent was not found, so it has no siblings to
            ' compare.
            If iBasisParentScenario = 0 Then
                Return False
            Else
                Dim CurrentParent As String = ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).FullPath
                ' Each top-level subtree is checked with fresh flags, and the first failure ends
                ' the test. The root node itself is not visited in this loop.
                For Each cNode As TreeNode In Me.TVW_ScenList.Nodes(Me.RootNodeKey).Nodes
                    Dim SiblingUnchecked As Boolean = False, AnyOtherChecked As Boolean = False
                    OnlySiblingsSelected(CurrentParent, SiblingUnchecked, AnyOtherChecked, cNode)
                    If SiblingUnchecked Or AnyOtherChecked Then Return False
                Next
                Return True
            End If
        End If
    End Function
    Private Function OnlySiblingsSelected(ByVal ParentFullPath As String, ByRef SiblingUnchecked As Boolean, ByRef AnyOtherChecked As Boolean, ByVal CurrentNode As TreeNode) As Boolean
        ' A node is a sibling when its scenario's parent path equals the current scenario's parent
        ' path. The current scenario passes this test too, so it must also be checked.
        If ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.GetScenarioIndex(CurrentNode.Tag)).Parent = ParentFullPath Then
            If Not CurrentNode.Checked Then
                SiblingUnchecked = True
                ' Returns before visiting children, because a single failure already decides the
                ' result. The caller reads the ByRef flags, not the return value.
                Return False
            End If
        Else
            ' Any checked node outside the sibling set also fails the test.
            If CurrentNode.Checked Then
                AnyOtherChecked = True
                Return False
            End If
        End If
        For Each cNode As TreeNode In CurrentNode.Nodes
            OnlySiblingsSelected(ParentFullPath, SiblingUnchecked, AnyOtherChecked, cNode)
        Next
    End Function

    '****************************************************************************************************
    'Comments:  returns true if only the ancestors of the current scenario are checked
    '****************************************************************************************************
    Private Function OnlyAncestorsChecked() As Boolean

        ' Two-scenario selections are decided earlier by the current-vs-parent and custom rules,
        ' so they are rejected here.
        If NumScenariosSelectedInTree = 2 Then
            Return False
        ElseIf Not Me.TVW_ScenList.Nodes(Me.RootNodeKey).Checked Then
            Return False
        Else
            Dim iScenario As Integer = ComponentData.ScenarioMgr.CurrentNumber
            If IsNodeChecked(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iScenario).Name, ComponentData.ScenarioMgr.Scenario(iScenario).FullPath) = False Then
                Return False
            Else
                Dim iParent As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iScenario).Parent)
                ' The count starts at 2 to include the current scenario and the index-1 scenario,
                ' which the loop below stops at without visiting.
                Dim iCount As Integer = 2

                ' Climbs the parent chain until the parent index is 1; every scenario passed on
                ' the way must be checked.
                While iParent <> 1
                    iScenario = iParent
                    If IsNodeChecked(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iScenario).Name, ComponentData.ScenarioMgr.Scenario(iScenario).FullPath) = False Then
                        Return False
                    End If
                    iParent = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iScenario).Parent)
                    iCount += 1
                End While
                ' The number of checked nodes must equal the chain length exactly, so any extra
                ' checked scenario fails. Example: chain index 1 → A → B with B current gives
                ' iCount 3, so only those three may be checked. A current scenario whose parent is
                ' index 1 gives 2, which the first test has already rejected.
                If iCount = NumScenariosSelectedInTree() Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If

    End Function

    '****************************************************************************************************
    'Comments:  Checks the scenarios in the tree for current vs parent
    'Parameters:NA
    'Returns:   NA
    '****************************************************************************************************
    Private Sub SetTreeToCurrentVsParent()
        Dim iBasisParentScenario As Integer
        Dim iBasisScenario As Integer

        ' Raised before clearing, so the unchecks and checks below do not trigger mode detection.
        Me.LoadingScenarioSelectionPreset = True
        CheckOrUncheckAllNodes(Me.TVW_ScenList.Nodes(Me.RootNodeKey), False)

        ' With no scenarios below the root there is nothing to compare, so the tree is left fully
        ' unchecked.
        If Me.TVW_ScenList.Nodes(Me.RootNodeKey).Nodes.Count < 1 Then
            Me.LoadingScenarioSelectionPreset = False
            Exit Sub
        End If


        iBasisScenario = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)
        iBasisParentScenario = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iBasisScenario).Parent)

        ' Both nodes are matched by name and full path, so a scenario that shares its name with
        ' one in another branch is not checked by mistake.
        FindAndCheckNode(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).Name, ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).FullPath)
        FindAndCheckNode(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisScenario).Name, ComponentData.ScenarioMgr.Scenario(iBasisScenario).FullPath)
        Me.LoadingScenarioSelectionPreset = False


    End Sub
    '****************************************************************************************************
    'Comments:  Checks the scenarios in the tree for current vs base
    'Parameters:NA
    'Returns:   NA
    '****************************************************************************************************
    Private Sub SetTreeToCurrentVsBase()
        Me.LoadingScenarioSelectionPreset = True
        CheckOrUncheckAllNodes(Me.TVW_ScenList.Nodes(Me.RootNodeKey), False)

        If Me.TVW_ScenList.Nodes(Me.RootNodeKey).Nodes.Count < 1 Then
            Me.LoadingScenarioSelectionPreset = False
            Exit Sub
        End If

        ' Passing RootNodeKey as the name makes FindAndCheckNode check the root node directly.
        FindAndCheckNode(Me.TVW_ScenList.Nodes(Me.RootNodeKey), Me.RootNodeKey, Me.RootNodeKey)
        ' The last segment of the current path is the node's name. For example, a path made of the
        ' segments Base, A and B gives the name B. CChar uses only the first character of the
        ' separator.
        Dim SArray As String() = ComponentData.ScenarioMgr.CurrentPathName.Split(CChar(ComponentData.ScenarioMgr.ScenarioPathSeparator))
        FindAndCheckNode(Me.TVW_ScenList.Nodes(Me.RootNodeKey), SArray(SArray.Length - 1), ComponentData.ScenarioMgr.CurrentPathName)
        Me.LoadingScenarioSelectionPreset = False


    End Sub
    '****************************************************************************************************
    'Comments:  Checks the scenarios in the tree for my branch
    'Parameters:NA
    'Returns:   NA
    '****************************************************************************************************
    Private Sub SetTreeToMyAncestors()
        Dim iBasisParentScenario As Integer
        Dim iBasisScenario As Integer

        Me.LoadingScenarioSelectionPreset = True
        Call CheckOrUncheckAllNodes(Me.TVW_ScenList.Nodes(Me.RootNodeKey), False)

        If Me.TVW_ScenList.Nodes(Me.RootNodeKey).Nodes.Count < 1 Then
            Me.LoadingScenarioSelectionPreset = False
            Exit Sub
        End If

        iBasisScenario = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.CurrentPathName)
        ' The current scenario's node is checked first, and the loop then moves upward through its
        ' ancestors.
        Dim CurrentNode As TreeNode = FindNodeByScenName(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisScenario).Name, ComponentData.ScenarioMgr.Scenario(iBasisScenario).FullPath)
        CurrentNode.Checked = True
        ' Each pass looks up the parent scenario of the node just checked and checks that parent's
        ' node. The loop ends once the node reached has the root key as its Name.
        Do Until CurrentNode.Name = Me.RootNodeKey
            iBasisParentScenario = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iBasisScenario).Parent)
            CurrentNode = FindNodeByScenName(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).Name, ComponentData.ScenarioMgr.Scenario(iBasisParentScenario).FullPath)
            CurrentNode.Checked = True
            iBasisScenario = iBasisParentScenario
        Loop

        Me.LoadingScenarioSelectionPreset = False

    End Sub
    '****************************************************************************************************
    'Comments: Checks this node and all of its descendants
    'Parameters:NA
    'Returns:   NA
    '****************************************************************************************************
    Private Sub CheckAllDescendants(ByVal CurrentNode As TreeNode)
        ' Checks are set in pre-order, so each node is checked before its children.
        CurrentNode.Checked = True
        For Each cNode As TreeNode In CurrentNode.Nodes
            CheckAllDescendants(cNode)
        Next
    End Sub
    '****************************************************************************************************
    'Comments:  Checks the scenarios in the tree for siblings
    'Parameters:NA
    'Returns:   NA
    '****************************************************************************************************
    Private Sub SetTreeToSiblingCompare(ByVal iBasisScenario As Integer, Optional ByVal ClearSelection As Boolean = True)
        Dim iParentScenario As Integer
        Dim ParentFullPath As String

        Me.LoadingScenarioSelectionPreset = True
        ' With ClearSelection set to False, the sibling checks are added on top of the existing
        ' selection.
        If ClearSelection Then
            CheckOrUncheckAllNodes(Me.TVW_ScenList.Nodes(Me.RootNodeKey), False)
        End If

        iParentScenario = ComponentData.ScenarioMgr.GetScenarioIndex(ComponentData.ScenarioMgr.Scenario(iBasisScenario).Parent)
        ' Without a parent there are no siblings to check.
        If iParentScenario = 0 Then Exit Sub
        ParentFullPath = ComponentData.ScenarioMgr.Scenario(iParentScenario).FullPath

        ' Scans all scenarios from index 1 to NumScenarios rather than the tree. Every child of
        ' the parent is checked, including the basis scenario itself.
        For i As Integer = 1 To ComponentData.ScenarioMgr.NumScenarios
            If ComponentData.ScenarioMgr.Scenario(i).Parent = ParentFullPath Then
                '--Scenario found must check
                FindAndCheckNode(Me.TVW_ScenList.Nodes(Me.RootNodeKey), ComponentData.ScenarioMgr.Scenario(i).Name, ComponentData.ScenarioMgr.Scenario(i).FullPath)
            End If
        Next
        Me.LoadingScenarioSelectionPreset = False
    End Sub
    '****************************************************************************************************
    'Comments:  Checks nodes in the tree if it has the same full path
    '****************************************************************************************************
    Private Function FindAndCheckNode(ByVal CurrentNode As TreeNode, ByVal NodeName As String, ByVal ScenarioFullPath As String) As Boolean
        If CurrentNode Is Nothing Then
            Return False
        ElseIf NodeName = Me.RootNodeKey Then
            Me.TVW_ScenList.Nodes(Me.RootNodeKey).Checked = True
            Return True
        Else
            ' The Name key finds the candidate among the direct children, and the Tag must also
            ' match the full path, so two scenarios with the same name in different branches are
            ' told apart.
            If CurrentNode.Nodes.ContainsKey(NodeName) AndAlso CurrentNode.Nodes(NodeName).Tag = ScenarioFullPath Then
                CurrentNode.Nodes(NodeName).Checked = True
                Return True
            Else
                ' Otherwise the search goes depth-first into each child and stops at the first
                ' node it checks.
                For Each NextNode As TreeNode In CurrentNode.Nodes
                    Dim Found As Boolean = FindAndCheckNode(NextNode, NodeName, ScenarioFullPath)
                    If Found Then Return True
                Next

            End If
            Return False
        End If
    End Function

    '****************************************************************************************************
    'Comments:  Returns the checked status of this scenario
    '****************************************************************************************************
    Private Function IsNodeChecked(ByVal CurrentNode As TreeNode, ByVal NodeName As String, ByVal ScenarioFullPath As String) As Boolean
        ' The root is answered directly from the root node, whatever node the search started from.
        If NodeName = Me.RootNodeKey Then
            Return Me.TVW_ScenList.Nodes(Me.RootNodeKey).Checked
        Else
            If CurrentNode.Nodes.ContainsKey(NodeName) AndAlso CurrentNode.Nodes(NodeName).Tag = ScenarioFullPath Then
                ' A matching node that is unchecked returns False, which the recursive caller
                ' treats as not found and keeps searching. The overall result is True only if some
                ' matching node is checked.
                Return CurrentNode.Nodes(NodeName).Checked
            Else
                For Each NextNode As TreeNode In CurrentNode.Nodes
                    Dim Found As Boolean = IsNodeChecked(NextNode, NodeName, ScenarioFullPath)
                    If Found Then Return True
                Next

            End If
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sets every node in the subtree in pre-order. Callers raise LoadingScenarioSelectionPreset
    ''' first, so the AfterCheck events raised here skip mode detection.
    ''' </summary>
    Private Sub CheckOrUncheckAllNodes(ByVal CurrentNode As TreeNode, ByVal CheckState As Boolean)
        CurrentNode.Checked = CheckState
        For Each cNode As TreeNode In CurrentNode.Nodes
            CheckOrUncheckAllNodes(cNode, CheckState)
        Next
    End Sub
    ''' <summary>
    ''' Flips each node on its own, so a checked parent with an unchecked child ends up unchecked
    ''' with a checked child.
    ''' </summary>
    Private Sub InvertAllNodeChecks(ByVal CurrentNode As TreeNode)
        CurrentNode.Checked = Not CurrentNode.Checked
        For Each cNode As TreeNode In CurrentNode.Nodes
            InvertAllNodeChecks(cNode)
        Next
    End Sub
    Private Sub ExpandOrContractAllNodes(ByVal ExpandState As Boolean)
        If ExpandState = False Then
            ' Collapse(False) also collapses every descendant, while ExpandAll below expands every
            ' descendant, so the two branches mirror each other.
            Me.TVW_ScenList.Nodes(Me.RootNodeKey).Collapse(False)
        Else
            Me.TVW_ScenList.Nodes(Me.RootNodeKey).ExpandAll()
        End If
    End Sub

End Class
