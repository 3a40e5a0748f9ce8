' Sets up the scenario-comparison selection control: a tree of the scenarios that descend from
' scenario 1, and three checkbox grids of pipe, junction and general input parameters.
' SetupSelectionFor is the entry point. It enables the comparison options from the current
' scenario's parent and siblings, rebuilds the tree with LoadScenarioTree and fills the grids with
' LoadInputParameters. It then replays button and option handlers in a fixed order to set the
' default checks. RootNodeKey, set by LoadScenarioTree to the root scenario's name, is shared by
' every later tree lookup; each node is keyed by scenario name and tagged with its full path.
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid

Partial Public Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    '''   sets up this user control to the state indicated by Mode (see the ScenarioCompareMode enumeration)
    ''' </summary>
    ''' <param name = "iSibling">    default value -1: if a value > 0 is specified then this is the scenario number that should be initially checked in the case where a sibling comparison mode is specified. If the default value is taken, then the scenario that is checked will default to the first scenario that is encountered </param>
    Friend Sub SetupSelectionFor(ByVal Mode As ScenarioCompareSelect_UC.ScenarioCompareMode, Optional ByVal iSibling As Integer = -1)
        ' LoadFlag stays True through the first mode selection and the grid and object loading,
        ' and is lowered before the handlers below are replayed.
        LoadFlag = True
        ' The branch comparison is offered only when the current scenario's parent is not the root
        ' scenario's full path, so a direct child of the root cannot use it.
        OPT_MyBranch.Enabled = (ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Parent <> ScenarioMgr.Scenario(1).FullPath)

        ' A scenario with no parent has nothing to compare against upward, so both parent and
        ' branch options are disabled, overriding the line above.
        If ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).Parent = "" Then
            OPT_MeVParent.Enabled = False
            OPT_MyBranch.Enabled = False
        End If

        Dim SibDict As Dictionary(Of Integer, String)
        SibDict = ScenarioMgr.GetScenarioSiblingsDictionary(False)
        ' The sibling option is enabled only when the sibling dictionary has at least one entry.
        OPT_Sibling.Enabled = SibDict.Count <> 0


        ScenarioComparisonMode = Mode

        ' Rebuilding the tree also sets RootNodeKey, which every node lookup later in this method
        ' depends on.
        LoadScenarioTree()

        ' This first selection runs while LoadFlag is True; the same mode is applied again below,
        ' once the grids are loaded, through explicit handler calls.
        Select Case Mode
            Case ScenarioCompareMode.compareModeParent
                OPT_MeVParent.Checked = True
            Case ScenarioCompareMode.compareModeAncestors
                OPT_MyBranch.Checked = True
            Case ScenarioCompareMode.compareModeSibling
                OPT_Sibling.Checked = True
            Case ScenarioCompareMode.compareModeCustom
                OPT_Custom.Checked = True
        End Select


        LoadInputParameters()
        LoadObjects()
        SetRadioButtonHighlight()
        LoadFlag = False
        'The following was moved here and code added to work around some problems
        If TVW_ScenList.Nodes(RootNodeKey).Nodes.Count = 0 Then
            'need to disable Siblings radiobutton and force to Exhaustive if no siblings
            OPT_Sibling.Enabled = False
            OPT_Exhaustive.Checked = True
        Else
            'the following has to be done in that order because they reference each other!!!
            'Using this function, you can't simply do an invoke of the body of the button
            'click Sub....have to call Sub ...otherwise you can get hung up when doing the Custom case and having
            'to base the default selected scenario on and existing and open one.

            Call Me.BTN_AllJctParams_Click(Nothing, Nothing)
            ' Each handler here is invoked with Nothing for sender and e, so none of these
            ' handlers may read their arguments.
            Call Me.BTN_AllPipeParams_Click(Nothing, Nothing)
            Call Me.BTN_SelectAll_General_Click(Nothing, Nothing)

            ' Added logic for case where there are existing selected objects on the workspace
            'If none, then select everything of each type initially.
            If Mode <> ScenarioCompareMode.compareModeCustom Then
                ' With objects already selected on the workspace, pipes and junctions follow that
                ' selection and the general parameters are cleared; with none selected, every pipe
                ' and junction is selected.
                If SelectedObjs.NumTotalSelected > 0 Then
                    Call Me.BTN_SelectPipes_Workspace_Click(Nothing, Nothing)
                    Call Me.BTN_SelectJcts_Workspace_Click(Nothing, Nothing)
                    Call Me.BTN_SelectNone_General_Click(Nothing, Nothing)
                Else
                    Call Me.BTN_SelectJcts_All_Click(Nothing, Nothing)
                    Call Me.BTN_SelectPipes_All_Click(Nothing, Nothing)
                End If
            Else
                If SelectedObjs.NumTotalSelected > 0 Then
                    Call Me.BTN_SelectPipes_Workspace_Click(Nothing, Nothing)
                    Call Me.BTN_SelectJcts_Workspace_Click(Nothing, Nothing)
                    Call Me.BTN_SelectNone_General_Click(Nothing, Nothing)
                Else
                    Call Me.BTN_SelectJcts_All_Click(Nothing, Nothing)
                    Call Me.BTN_SelectPipes_All_Click(Nothing, Nothing)
                End If
            End If

            Select Case Mode
                Case ScenarioCompareMode.compareModeParent
                    ' Parent mode falls back to Custom when the parent option was disabled above,
                    ' for example for a scenario with no parent.
                    If OPT_MeVParent.Enabled Then
                        OPT_MeVParent.Checked = True
                        ' The option may already be checked from the first selection, and
                        ' assigning True to an already checked RadioButton raises no
                        ' CheckedChanged, so the handler is called directly.
                        Call OPT_MeVParent_CheckedChanged(Nothing, Nothing)
                    Else
                        OPT_Custom.Checked = True
                    End If
                Case ScenarioCompareMode.compareModeAncestors
                    OPT_MyBranch.Checked = True
                    Call OPT_MyBranch_CheckedChanged(Nothing, Nothing)
                Case ScenarioCompareMode.compareModeSibling
                    OPT_Sibling.Checked = True
                    Call OPT_Sibling_CheckedChanged(Nothing, Nothing)
                    ' With a sibling number given, all checks are cleared and only the current
                    ' scenario and that sibling are checked; for iSibling = 3, the tree ends with
                    ' the current scenario and scenario 3 checked.
                    If iSibling > 0 Then
                        Call CheckOrUncheckAllNodes(TVW_ScenList.Nodes(RootNodeKey), False)
                        ' The current scenario is located by its path name, so its index does not
                        ' depend on ScenarioMgr.CurrentNumber.
                        Dim CurrentIndex As Integer = ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)
                        Call FindAndCheckNode(TVW_ScenList.Nodes(RootNodeKey), ScenarioMgr.Scenario(CurrentIndex).Name, ScenarioMgr.Scenario(CurrentIndex).FullPath)
                        Call FindAndCheckNode(TVW_ScenList.Nodes(RootNodeKey), ScenarioMgr.Scenario(iSibling).Name, ScenarioMgr.Scenario(iSibling).FullPath)
                    End If
                Case ScenarioCompareMode.compareModeCustom
                    OPT_Custom.Checked = True
                    ' Custom mode adds a check on the current scenario's node on top of whatever
                    ' the handlers above left checked.
                    Call FindAndCheckNode(TVW_ScenList.Nodes(RootNodeKey), ScenarioMgr.Scenario(ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)).Name, ScenarioMgr.Scenario(ScenarioMgr.GetScenarioIndex(ScenarioMgr.CurrentPathName)).FullPath)
            End Select

            ' Header texts are refreshed only on this branch, after all tree and grid selections
            ' are final.
            SetAccordionHeaderTexts(-1, False, -1)
        End If


    End Sub

    ''' <summary>
    ''' The tree is always rebuilt from scratch, and the node of the current scenario is marked with
    ''' the Info back color and image 0, while all others get image 1.
    ''' </summary>
    Private Sub LoadScenarioTree()
        TVW_ScenList.Nodes.Clear()


        ' Scenario tree at the root level should always just show the base scenario, regardless of which scenario is active
        Const iRoot As Integer = 1 ' The root level scenario
        ' The root node uses scenario 1's name as both key and label, and its Tag holds the full
        ' path used by FindNodeByScenName.
        Dim ScenKey As String = ScenarioMgr.Scenario(iRoot).Name
        TVW_ScenList.Nodes.Add(ScenKey, ScenKey)
        TVW_ScenList.Nodes(ScenKey).Tag = ScenarioMgr.Scenario(iRoot).FullPath

        RootNodeKey = ScenKey


        ' Here the current path name is compared with the root's name, whereas the child levels
        ' compare it with each scenario's full path.
        If ScenarioMgr.CurrentPathName = ScenKey Then
            TVW_ScenList.Nodes(RootNodeKey).BackColor = System.Drawing.SystemColors.Info
            TVW_ScenList.Nodes(RootNodeKey).ImageIndex = 0
            TVW_ScenList.Nodes(RootNodeKey).StateImageIndex = 0
        Else
            TVW_ScenList.Nodes(RootNodeKey).ImageIndex = 1
            TVW_ScenList.Nodes(RootNodeKey).StateImageIndex = 1
        End If

        With ScenarioMgr
            Dim ScenNum As Integer
            ' Load the primary branch of scenarios (the root scenario and all its children, and their children, and their children ... recursive) ...
            For ScenNum = 2 To .NumScenarios
                ' Scenario 1 is skipped because it is the root; first-level children are those
                ' whose Parent equals the root's name.
                If ScenarioMgr.Scenario(ScenNum).Parent = RootNodeKey Then
                    TVW_ScenList.Nodes(RootNodeKey).Nodes.Add(.Scenario(ScenNum).Name, .Scenario(ScenNum).Name)
                    TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).Tag = .Scenario(ScenNum).FullPath

                    If .Scenario(ScenNum).FullPath = .CurrentPathName Then
                        TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).BackColor = System.Drawing.SystemColors.Info
                        TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).ImageIndex = 0
                        TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).StateImageIndex = 0
                    Else
                        TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).ImageIndex = 1
                        TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name).StateImageIndex = 1
                    End If


                    ' Each first-level child then pulls in its whole subtree depth-first before
                    ' the next child is added.
                    LoadScenarioDescendantsIntoTree(TVW_ScenList.Nodes(RootNodeKey).Nodes(.Scenario(ScenNum).Name), .Scenario(ScenNum).FullPath)
                End If
            Next ScenNum
        End With


        ' The whole tree is expanded after loading so every scenario is visible.
        ExpandOrContractAllNodes(True)
    End Sub

    ''' <summary>
    ''' Scans scenarios 2 to NumScenarios for those whose Parent equals this node's full path, adds
    ''' each as a child keyed by name, and recurses into it, so every node costs a full pass over
    ''' the scenario list.
    ''' </summary>
    Private Function LoadScenarioDescendantsIntoTree(ByVal CurrentNode As TreeNode, ByVal CurrentScenarioFullName As String)
        With ScenarioMgr
            ' Load the remaining branches of scenarios (the children of child scenarios, etc.) recursively ...
            Dim ScenNum As Integer
            For ScenNum = 2 To .NumScenarios
                If .Scenario(ScenNum).Parent = CurrentScenarioFullName Then
                    ' Child nodes are addressed by scenario name as key; if two children of one
                    ' node shared a name, the key lookups below would reach the first of them.
                    CurrentNode.Nodes.Add(.Scenario(ScenNum).Name, .Scenario(ScenNum).Name)
                    CurrentNode.Nodes(.Scenario(ScenNum).Name).Tag = .Scenario(ScenNum).FullPath

                    If .Scenario(ScenNum).FullPath = .CurrentPathName Then
                        CurrentNode.Nodes(.Scenario(ScenNum).Name).BackColor = System.Drawing.SystemColors.Info
                        CurrentNode.Nodes(.Scenario(ScenNum).Name).ImageIndex = 0
                        CurrentNode.Nodes(.Scenario(ScenNum).Name).StateImageIndex = 0
                    Else
                        CurrentNode.Nodes(.Scenario(ScenNum).Name).ImageIndex = 1
                        CurrentNode.Nodes(.Scenario(ScenNum).Name).StateImageIndex = 1
                    End If

                    LoadScenarioDescendantsIntoTree(CurrentNode.Nodes(.Scenario(ScenNum).Name), .Scenario(ScenNum).FullPath)
                End If
            Next ScenNum
        End With
    End Function

    ''' <summary>
    ''' Depth-first search below TestNode for a node with the given key whose Tag equals the given
    ''' full path, returning Nothing when none matches or TestNode is Nothing.
    ''' </summary>
    Private Function FindNodeByScenName(ByVal TestNode As System.Windows.Forms.TreeNode, ByVal NodeName As String, ByVal ScenarioFullPath As String) As TreeNode
        If TestNode Is Nothing Then Return Nothing

        ' The root name short-circuits the search and returns the root node without checking its
        ' path.
        If NodeName = RootNodeKey Then Return TVW_ScenList.Nodes(RootNodeKey)

        ' Direct children are matched by key and full path together, so a same-named scenario
        ' elsewhere in the tree is not returned.
        If TestNode.Nodes.ContainsKey(NodeName) AndAlso TestNode.Nodes(NodeName).Tag = ScenarioFullPath Then Return TestNode.Nodes(NodeName)

        Dim SiblingNode As TreeNode
        ' Only when no direct child matches does the search descend, returning the first match
        ' found in child order.
        For Each SiblingNode In TestNode.Nodes
            Dim FoundNode As TreeNode = FindNodeByScenName(SiblingNode, NodeName, ScenarioFullPath)

            If Not FoundNode Is Nothing Then Return FoundNode
        Next SiblingNode

        Return Nothing
    End Function

    ''' <summary>
    '''   sets up the 3 input paramter grids to enable selection of the input parameters. Checks all box items in the active scenario by default. Also, adds checkboxes to the column headers
    ''' </summary>
    Private Sub LoadInputParameters(Optional ByVal Pipes As Boolean = True, Optional ByVal Jcts As Boolean = True, Optional ByVal General As Boolean = True)
        Dim Params As Dictionary(Of Integer, String)
        Dim SortedParams As SortedList(Of String, Integer)
        Dim ParamIndex As Integer
        Dim ParamName As String
        Dim RowNum As Integer
        Dim GRD As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' re-initialize grids ...
        If Pipes Then Call Me.Initialize_GRD(GRD_MDPipes)

        If Jcts Then Call Me.Initialize_GRD(GRD_MDJcts)

        If General Then Call Me.Initialize_GRD(GRD_General)

        ' Load the multi-dimensional pipe parameters ...
        If Pipes Then
            ' The pipe grid gets one header section, then one row per parameter, with each row's
            ' data set to the parameter index.
            GRD = GRD_MDPipes
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Pipes", 0, 0, True, False)
            GRD_MDPipes = GRD
            Params = GeneralPipeDataObj.GetMDParamDictionary
            'BUGFIX:  added code to sort keylist before processing and adding to grid since Crystal Reporter now sorts alphabetically
            SortedParams = New SortedList(Of String, Integer)

            For Each ParamIndex In Params.Keys
                ' Keying by display name makes the rows come out alphabetically, e.g.
                ' {5:"Velocity", 2:"Flow"} gives Flow (2) then Velocity (5); a repeated display
                ' name would make SortedList.Add throw.
                SortedParams.Add(Params(ParamIndex), ParamIndex)
            Next

            For Each ParamName In SortedParams.Keys
                Dim name As String = ParamName
                ParamIndex = SortedParams(ParamName)
                ' Parameters with index -1 have underscores removed from their label, so "A_B" is
                ' shown as "AB".
                If ParamIndex = -1 Then name = name.Replace("_", "")
                GRD = GRD_MDPipes
                CommonControls.AddCheckBoxGridRow(GRD, name, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_MDPipes = GRD
            Next ParamName

            ' Row 0 is the section header, so parameter rows start at 1 and are checked when the
            ' pipe data's MDParamIndex for their index is greater than zero.
            For RowNum = 1 To GRD_MDPipes.Rows - 1
                ParamIndex = GRD_MDPipes.RowData(RowNum)

                If GeneralPipeDataObj.MDParamIndex(ParamIndex) > 0 Then
                    GRD_MDPipes.SetCellCheck(RowNum, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                End If
            Next RowNum

            ' Once the rows are checked, the header's check state is set from them.
            Call CommonControls.CheckboxGrid_SetHeaderCheckState(GRD_MDPipes, 0, 0)
        End If


        If Jcts Then
            Params = GeneralPipeDataObj.GetMDParamDictionary

            SortedParams = New SortedList(Of String, Integer)

            ' For each type of junction ...

            Call Junction_Mod.LoadJctTypes(CMB_JunctionTypes, False, False, False)

            ' Junction types are collected into a SortedList by name so the sections appear
            ' alphabetically.
            Dim JctIDs As New SortedList(Of String, Integer)
            For intJunctionID = 0 To CMB_JunctionTypes.RENVEVIAList.Count - 1 Step 1
                JctIDs.Add(CMB_JunctionTypes.RENVEVIAList(intJunctionID).Name, CMB_JunctionTypes.RENVEVIAList(intJunctionID).Value)
            Next

            For Each JctName As KeyValuePair(Of String, Integer) In JctIDs
                GRD = GRD_MDJcts
                Call CommonControls.AddCheckBoxGridHeaderSection(GRD, JctName.Key, 0, 0, True, False)
                GRD_MDJcts = GRD
                GRD = GRD_MDJcts
                ' Each junction section header stores its junction type value, so rows below it
                ' can be tied to that type.
                CommonControls.SetGridCellDataInteger(GRD, JctName.Value, GRD_MDJcts.Rows - 1, 0)
                GRD_MDJcts = GRD

                Params = AllJctTypeObj.GetMDParamDictionary(CType(JctName.Value, JunctionTypeEnum), 0, 0)

                ' The same sorted list is reused for every junction type, so it must be cleared
                ' first.
                SortedParams.Clear()

                For Each ParamIndex In Params.Keys
                    SortedParams.Add(Params(ParamIndex), ParamIndex)
                Next

                For Each ParamName In SortedParams.Keys
                    Dim Name As String = ParamName
                    ParamIndex = SortedParams(ParamName)
                    If ParamIndex = -1 Then Name = Name.Replace("_", "")
                    GRD = GRD_MDJcts
                    CommonControls.AddCheckBoxGridRow(GRD, Name, ParamIndex, 0, 0, "", True, ParamIndex)
                    GRD_MDJcts = GRD
                    ' Rows are pre-checked from the selection stored for this junction type and
                    ' parameter index.
                    If AllJctTypeObj.JctTypeMDParamIsSelected(CType(JctName.Value, JunctionTypeEnum), CInt(ParamIndex)) Then
                        GRD_MDJcts.SetCellCheck(GRD_MDJcts.Rows - 1, 0, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    End If
                Next ParamName

                ' The header row is found from the last row just added, so each junction section's
                ' header state reflects only its own rows.
                CommonControls.CheckboxGrid_SetHeaderCheckState(GRD_MDJcts, CInt(CommonControls.CheckboxGrid_GetGridHeaderRowFromChildRow(GRD_MDJcts, GRD_MDJcts.Rows - 1, 0)), 0)

            Next JctName
        End If

        'Update the Junctions messageboxtext
        UpdateInputSelectedText()

        ' Load the Scenario Based Parameters...
        If General Then
            ' Each general section header stores a fixed integer in its data cell, and its rows
            ' keep the dictionary's enumeration order rather than being sorted; unlike the pipe
            ' and junction grids, no row is checked here.
            GRD = GRD_General
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Modules", 0, 0, True, False)
            GRD_General = GRD
            GRD = GRD_General
            CommonControls.SetGridCellDataInteger(GRD, 0, GRD_General.Rows - 1, 0)
            GRD_General = GRD
            Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetModuleParamDictionary
            For Each ParamIndex In Params.Keys
                ParamName = Params(ParamIndex)
                GRD = GRD_General
                CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_General = GRD
            Next ParamIndex

            GRD = GRD_General
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Fluid Properties", 0, 0, True, False)
            GRD_General = GRD
            GRD = GRD_General
            CommonControls.SetGridCellDataInteger(GRD, 1, GRD_General.Rows - 1, 0)
            GRD_General = GRD
            Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioSysProps.GetSysPropParamDictionary
            For Each ParamIndex In Params.Keys
                ParamName = Params(ParamIndex)
                GRD = GRD_General
                CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_General = GRD
            Next ParamIndex

            ' The Transient Control section is added only when XTSEnabled is True.
            If XTSEnabled Then
                GRD = GRD_General
                Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Transient Control", 0, 0, True, False)
                GRD_General = GRD
                GRD = GRD_General
                CommonControls.SetGridCellDataInteger(GRD, 3, GRD_General.Rows - 1, 0)
                GRD_General = GRD
                Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioTransientControl.GetTransientControlParamDictionary
                For Each ParamIndex In Params.Keys
                    ParamName = Params(ParamIndex)
                    GRD = GRD_General
                    CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                    GRD_General = GRD
                Next ParamIndex
            End If

            GRD = GRD_General
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Steady Solution Control", 0, 0, True, False)
            GRD_General = GRD
            GRD = GRD_General
            CommonControls.SetGridCellDataInteger(GRD, 7, GRD_General.Rows - 1, 0)
            GRD_General = GRD
            Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioSolutionControl.GetSolutionControlParamDictionary
            For Each ParamIndex In Params.Keys
                ParamName = Params(ParamIndex)
                GRD = GRD_General
                CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_General = GRD
            Next ParamIndex

            'BUGFIX:  added Environmental Props section because they are lumped together under Time Step Control
            GRD = GRD_General
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Environmental Properties", 0, 0, True, False)
            GRD_General = GRD
            GRD = GRD_General
            CommonControls.SetGridCellDataInteger(GRD, 8, GRD_General.Rows - 1, 0)
            GRD_General = GRD
            Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioSysProps.GetEnvironmentalPropertiesParamDictionary
            For Each ParamIndex In Params.Keys
                ParamName = Params(ParamIndex)
                GRD = GRD_General
                CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_General = GRD
            Next ParamIndex
            'end of added section

            GRD = GRD_General
            Call CommonControls.AddCheckBoxGridHeaderSection(GRD, "Miscellaneous", 0, 0, True, False)
            GRD_General = GRD
            GRD = GRD_General
            CommonControls.SetGridCellDataInteger(GRD, 10, GRD_General.Rows - 1, 0)
            GRD_General = GRD
            Params = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioSolutionControl.GetMiscParamDictionary
            For Each ParamIndex In Params.Keys
                ParamName = Params(ParamIndex)
                GRD = GRD_General
                CommonControls.AddCheckBoxGridRow(GRD, ParamName, ParamIndex, 0, 0, "", True, ParamIndex)
                GRD_General = GRD
            Next ParamIndex
        End If

        ' All three grids are resized whichever flags were passed, and column 0 is then set to
        ' width 60, overriding the generic sizing.
        Call CommonControls.SizeGridGeneric(GRD_MDPipes, 10, 0, False, False)
        GRD_MDPipes.ColWidth(0) = 60

        Call CommonControls.SizeGridGeneric(GRD_MDJcts, 10, 0, False, False)
        GRD_MDJcts.ColWidth(0) = 60

        Call CommonControls.SizeGridGeneric(GRD_General, 10, 0, False, False)
        GRD_General.ColWidth(0) = 60

    End Sub

    ''' <summary>
    ''' Resets a grid to zero rows and two columns with no fixed rows or columns, and makes column 0
    ''' an outline column with symbols, so the header sections added later can be expanded and
    ''' collapsed.
    ''' </summary>
    Private Sub Initialize_GRD(ByVal GRD As RENVEVIAGrid)
        With GRD
            .Clear()
            .FixedCols = 0
            .FixedRows = 0
            .Rows = 0
            .Cols = 2
            .ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeOutline
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineCol = 0
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSymbols
        End With
    End Sub
End Class
