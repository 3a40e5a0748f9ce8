Option Strict Off
Option Explicit On

Partial Module Optimization_Mod
	
	

    ''' <summary>
    ''' Menu handler that applies one sizing option, taken from the clicked item's UserData, to
    ''' every selected pipe after the user confirms a list of old and new options. Dependent design
    ''' case pipes are left out of both the list and the change; they follow their parent.
    ''' </summary>
    Friend Sub ChangeSizingAssignmentsOnPipesFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim parentitem = CType(e.Item, AFTBarButtonItem)
        Dim selectedpipes() As Integer = GetSelectedPipeTags()
        Dim costtuninggrp As String = GetSizingCostString(False)
        Dim NewSizingAssignment As String = ""
        Select Case parentitem.UserData
            Case globaldeclarations.optlevelEnum.optlevelDiscrete
                NewSizingAssignment = "Size - Always Include in " & costtuninggrp
            Case globaldeclarations.optlevelEnum.optlevelCostInObjective
                NewSizingAssignment = "Size - Include in " & costtuninggrp & " if Size Changes"
            Case globaldeclarations.optlevelEnum.optlevelCostReportOnly
                NewSizingAssignment = "Do Not Size - Include in " & costtuninggrp
            Case globaldeclarations.optlevelEnum.optlevelNone
                NewSizingAssignment = "Do Not Size - Do Not Include in " & costtuninggrp
        End Select
        'In case pipe numbers have changed since the user selected them on this sizing panel, match the pipe numbers to the current database
        For I = 1 To selectedpipes.Length - 1
            ' Selected values are pipe numbers; each is replaced by the matching PipeObj record
            ' index. A number with no match keeps its value. Element 0 is not visited.
            For RecIdx = 1 To PipeObj.Length - 1
                If PipeObj(RecIdx).Number = selectedpipes(I) Then
                    selectedpipes(I) = RecIdx
                    Exit For
                End If
            Next
        Next
        Dim TotalDependentDesignCasePipes As Integer = 0
        For I = 1 To selectedpipes.Length - 1
            If PipeObj(selectedpipes(I)).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then TotalDependentDesignCasePipes += 1
        Next
        'make header strings
        Dim ListHeaders(3) As String
        ListHeaders(1) = "Pipe Number"
        ListHeaders(2) = "Old Sizing Option"
        ListHeaders(3) = "New Sizing Option"
        ' Row 0 is unused, so the upper bound equals the number of listed pipes. Example: Length 5
        ' (pipes at 1 to 4) with one dependent pipe gives ListData(3, 3), rows 1 to 3.
        Dim ListData(selectedpipes.Length - 1 - TotalDependentDesignCasePipes, 3) As String
        Dim rowIndex As Integer = 0
        For pipeIndex = 1 To selectedpipes.Length - 1
            If PipeObj(selectedpipes(pipeIndex)).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then Continue For ' Don't show Dependent Design Case pipes in the changed list
            rowIndex += 1
            ListData(rowIndex, 1) = PipeObj(selectedpipes(pipeIndex)).Number
            ' Include-if-size-changes is stored as discrete with ZeroCostIfOptIsInitial set, so
            ' the old option is read back from both fields. A flag with no case here leaves the
            ' old column blank.
            Select Case PipeObj(selectedpipes(pipeIndex)).OptimizeFlag
                Case globaldeclarations.optlevelEnum.optlevelDiscrete
                    If PipeObj(selectedpipes(pipeIndex)).ZeroCostIfOptIsInitial Then
                        ListData(rowIndex, 2) = "Size - Include in " & costtuninggrp & " if Size Changes"
                    Else
                        ListData(rowIndex, 2) = "Size - Always Include in " & costtuninggrp
                    End If
                Case globaldeclarations.optlevelEnum.optlevelCostReportOnly
                    ListData(rowIndex, 2) = "Do Not Size - Include in " & costtuninggrp
                Case globaldeclarations.optlevelEnum.optlevelNone
                    ListData(rowIndex, 2) = "Do Not Size - Do Not Include in " & costtuninggrp
            End Select
            ListData(rowIndex, 3) = NewSizingAssignment
        Next

        Dim ShowConfirm As New General_Info_Form
        ShowConfirm.LBL_Question.Text = "Confirm changes to Pipe Sizing Options?" & vbNewLine & vbNewLine & "Note: Completing this change will cause any output results to be cleared."
        ShowConfirm.LBL_Header.Text = "The following changes will be made to Pipe Sizing Options:"
        ' Passes the column count (3) and row count, not the raw array lengths.
        ShowConfirm.ShowOKCancelAsListViewWithArrays(ListHeaders, ListHeaders.Length - 1, ListData, ListData.GetLength(0) - 1, True, True)
        ShowConfirm.ShowDialog()
        If ShowConfirm.DialogResult = DialogResult.OK Then
            'Set sizing assignments for each selected pipe.
            For I = 1 To selectedpipes.Length - 1
                If PipeObj(selectedpipes(I)).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then Continue For ' Don't change if flag is 1 (dependent design case pipe.) Dependent design case pipes will change with the parent.
                SetSizingAssignmentOnSinglePipe(selectedpipes(I), parentitem.UserData)
            Next
            FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceSizeAssignmentsChanged)
        End If
    End Sub


    ''' <summary>
    ''' Puts the selected pipes into the common size group named by the sender, after confirmation.
    ''' o is a Bar only when AddNewCSGFromWorkspace passes the new group's name; otherwise the
    ''' clicked item's text is used. Returns Cancel when the user cancels or no common size group
    ''' has that name, which makes AddNewCSGFromWorkspace delete the group it just made.
    ''' </summary>
    Friend Function AddPipesToCSGFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) As Windows.Forms.DialogResult
        Dim CSGname As String = ""
        If TypeOf o Is DevExpress.XtraBars.Bar Then
            CSGname = CType(o, DevExpress.XtraBars.Bar).Text
        Else
            Dim parentitem = CType(e.Item, AFTBarButtonItem)
            CSGname = parentitem.Text
        End If
        Dim NumGroups As Integer = WkspGroups.NumGroups
        Dim jGrp As Integer
        For jGrp = 1 To NumGroups
            'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups(jGrp). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If ((WkspGroups(jGrp).GroupName = CSGname) And (WkspGroups(jGrp).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize)) Then
                ' Only the first common size group with a matching name is used; the function
                ' returns from inside the loop.
                Dim selectedpipes() As Integer = GetSelectedPipeTags()
                'In case model has changed with current active sizing workspace that user selected this change on, match the pipe numbers to the current database
                'UPGRADE_WARNING: Upper bound of array selectedpipes was changed from UBound(selectedpipes) to UBound(selectedpipes) - 1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFD9ED-3A12-4928-A4C3-4E1D36D3C33D"'
                For I = 0 To selectedpipes.Length - 1
                    ' This remap covers every element, from 0.
                    For RecIdx = 1 To PipeObj.Length - 1
                        If PipeObj(RecIdx).Number = selectedpipes(I) Then
                            selectedpipes(I) = RecIdx
                            Exit For
                        End If
                    Next
                Next
                'Build lists for old group and new group so dialog can shows changes before user commits.
                Dim listDependentDesignIndices As New List(Of Tuple(Of Integer, Integer, Integer))
                Dim TotalDependentDesignCasePipes As Integer = 0
                'UPGRADE_WARNING: Upper bound of array selectedpipes was changed from UBound(selectedpipes) to UBound(selectedpipes) - 1. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="92AFD9ED-3A12-4928-A4C3-4E1D36D3C33D"'
                For I = 0 To selectedpipes.Length - 1
                    ' Each tuple holds the pipe record index, its current common size group (-1
                    ' when none) and the target group. Dependent pipes are only counted, because
                    ' SetCSGOnSinglePipe moves them with their parent.
                    If PipeObj(selectedpipes(I)).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then
                        TotalDependentDesignCasePipes += 1
                    Else
                        'find old CSG
                        Dim iOldGrp As Integer = -1
                        For jOldGrp = 1 To WkspGroups.NumGroups
                            'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups(jOldGrp). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                            If WkspGroups(jOldGrp).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                                Dim NumPipesInGrp As Integer = WkspGroups(jOldGrp).NumPipes
                                For iPipeInGrp = 1 To NumPipesInGrp
                                    If WkspGroups(jOldGrp).PipeIndex(iPipeInGrp) = selectedpipes(I) Then
                                        iOldGrp = jOldGrp
                                        Exit For
                                    End If
                                Next
                                ' Only the first common size group holding the pipe counts as its
                                ' old group.
                                If iOldGrp > 0 Then Exit For
                            End If
                        Next
                        listDependentDesignIndices.Add(Tuple.Create(selectedpipes(I), iOldGrp, jGrp))
                    End If
                Next
                'make header strings
                Dim ListHeaders(3) As String
                ListHeaders(1) = "Pipe Number"
                ListHeaders(2) = "Old Group"
                ListHeaders(3) = "New Group"
                ' The upper bound equals the number of tuples, leaving row 0 unused. Example: four
                ' selected pipes with one dependent give ListData(3, 3).
                Dim ListData(selectedpipes.Length - TotalDependentDesignCasePipes, 3) As String
                For I = 0 To listDependentDesignIndices.Count - 1
                    ListData(I + 1, 1) = PipeObj(listDependentDesignIndices(I).Item1).Number
                    ListData(I + 1, 2) = If(listDependentDesignIndices(I).Item2 > 0, WkspGroups(listDependentDesignIndices(I).Item2).GroupName, "Not in group")
                    ListData(I + 1, 3) = WkspGroups(listDependentDesignIndices(I).Item3).GroupName
                Next

                Dim ShowConfirm As New General_Info_Form
                ShowConfirm.LBL_Question.Text = "Confirm changes to Common Size Groups?" & vbNewLine & vbNewLine &
                                               "Note: Completing this change will cause any output results to be cleared."
                ShowConfirm.LBL_Header.Text = "The following changes will be made to Common Size Groups:"
                ShowConfirm.ShowOKCancelAsListViewWithArrays(ListHeaders, ListHeaders.Length - 1, ListData, ListData.GetLength(0) - 1, True, True)
                ShowConfirm.ShowDialog()
                If ShowConfirm.DialogResult = DialogResult.OK Then
                    'Save the current workspace pipe link color mode.
                    Dim TempSaveColorMode As Integer = WorkspacePipeLinkColorMode
                    'Add selected pipes to the current common size group.
                    For Each dependentDesign As Tuple(Of Integer, Integer, Integer) In listDependentDesignIndices
                        ' No undo entries for dependents are requested here. A pipe already in the
                        ' target group is removed and then re-added.
                        SetCSGOnSinglePipe(dependentDesign.Item1, dependentDesign.Item2, dependentDesign.Item3, False, False)
                    Next
                    'Reset the pipe link color to that of the workspace.
                    ShowLinkPipesInColor(TempSaveColorMode, False)
                    FORMSizingPanel.ReloadActiveSizingPanel(SizingConfigPanel_Form.WorkspaceSizingChangeEnum.workspaceCSGsChanged)
                    Return DialogResult.OK
                Else
                    Return DialogResult.Cancel
                End If
            End If
        Next
        Return DialogResult.Cancel
    End Function

    ''' <summary>
    ''' Prompts for a common size group name until it is unused or the user cancels. Creates the
    ''' group in the workspace and from the active scenario on, then moves the selected pipes into
    ''' it. If that move is cancelled, the group is deleted again. When EXE_Mode is set, runtime
    ''' errors here are skipped rather than raised.
    ''' </summary>
    Friend Sub AddNewCSGFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        If EXE_Mode Then On Error Resume Next
        Dim NewName As String
        Dim thisDialog As System.Windows.Forms.DialogResult

        Dim GroupTypeForAction As Group_Cls.grouptypeEnum
        Dim GroupAdded As Boolean

        Do
            Dim FORMGroupName As New General_Textbox_Form
            With FORMGroupName
                .Text = "New Common Size Group"
                .LBL_Header.Text = "New Common Size Group Name"
                Dim NextNumb As Integer

                If Not (WkspGroups Is Nothing) Then
                    NextNumb = 1
                    ' Suggests the first "Group" plus a number, counting from 1, that the registry
                    ' does not already hold as a common size group.
                    Do While GroupMasterRegistry.GetGroupNameIndex("Group" & NextNumb.ToString,
                                                                   Group_Cls.grouptypeEnum.grouptypeCommonSize) >= 1
                        'loop until we find an unused group name
                        NextNumb = NextNumb + 1
                    Loop
                    .TXT_Name.Text = "Group" & NextNumb.ToString
                Else
                    .TXT_Name.Text = "Group1"
                End If

            End With

            thisDialog = FORMGroupName.ShowDialog()
            If thisDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            ' The name is trimmed before AddGroup checks it.
            NewName = FORMGroupName.TXT_Name.Text.Trim

            FORMGroupName = Nothing
            Cursor.Current = Cursors.WaitCursor

            GroupTypeForAction = Group_Cls.grouptypeEnum.grouptypeCommonSize
            ' AddGroup returns False for a name already in use. The loop then reopens the dialog
            ' with a fresh suggestion.
            GroupAdded = WkspGroups.AddGroup(NewName, GroupTypeForAction, True)

            If Not GroupAdded Then
                Cursor.Current = Cursors.Default
                ShowMessage("That group name already exists. Please enter a new name.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                Exit Do
            End If
        Loop

        If GroupAdded Then
            ' The new group is read as the last workspace group, the one AddGroup just added.
            ScenarioMgr.ActiveScenario.CreateNewGroupStartAtThisSceanrio _
                (WkspGroups(WkspGroups.NumGroups).BuildData, NewName, GroupTypeForAction, True)

            'Add Selected Pipes to the new group
            Dim parentBar As DevExpress.XtraBars.Bar = New DevExpress.XtraBars.Bar()
            ' The Bar carries the new name into AddPipesToCSGFromWorkspace, which reads its Text
            ' instead of the menu item's.
            parentBar.Text = NewName
            If AddPipesToCSGFromWorkspace(parentBar, e) = DialogResult.Cancel Then
                ' Rollback undoes creation: link colours, then the workspace group, then the
                ' scenario groups.
                ResetLinksFromCustomSizeGroups(False, -1)
                WkspGroups.DeleteGroup(NewName, Group_Cls.grouptypeEnum.grouptypeCommonSize)
                ScenarioMgr.ActiveScenario.DeleteGroupStartAtThisSceanrio(NewName, Group_Cls.grouptypeEnum.grouptypeCommonSize, True, True)
            End If
        End If

        Cursor.Current = Cursors.Default

    End Sub


    Friend Sub SelectCommonSizeGroupFromWorkspace(ByVal o As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        Dim parentitem = CType(e.Item, AFTBarButtonItem)
        SelectCSGOnWorkspace(parentitem.UserData)
    End Sub


    ''' <summary>
    ''' Moves one pipe from iOldGrp to iNewGrp, where 0 or less means no group. The move covers the
    ''' workspace, the active scenario and its connected children, then repeats for the pipe's
    ''' dependent design case pipes. DDCRecursion marks the nested call for a dependent pipe: it
    ''' stops further recursion and leaves that pipe's flag and LinkData alone.
    ''' </summary>
    Friend Sub SetCSGOnSinglePipe(iPipe As Integer, iOldGrp As Integer, iNewGrp As Integer, Optional DDCRecursion As Boolean = False, Optional PutDDCsOnUndoStack As Boolean = False)
        'Called whenever the CSG setting for a single pipe changes.
        If iNewGrp > 0 Then
            ' A pipe in a common size group must be sized, so joining a group turns any of these
            ' three options into discrete sizing. Dependent pipes keep their dependent flag.
            If PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelCostReportOnly Or
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelNone Or
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelCostInObjective Then
                If DDCRecursion = False Then PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelDiscrete
            End If
        End If

        If iOldGrp > 0 Then
            WkspGroups(iOldGrp).RemovePipe(PipeObj(iPipe).Number, False)
            Dim iOldGrpGlobal As Integer = -1
            ' The active scenario's copy of the group is found by name and type. If it has none
            ' (index 0 or less), only the workspace group changes.
            iOldGrpGlobal = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(WkspGroups(iOldGrp).GroupName, WkspGroups(iOldGrp).GroupType)
            If iOldGrpGlobal > 0 Then ScenarioMgr.ActiveScenario.ScenarioGroup(iOldGrpGlobal).RemovePipe(PipeObj(iPipe).Number, False)
        End If

        If iNewGrp > 0 Then
            WkspGroups(iNewGrp).AddPipe(PipeObj(iPipe).Number)
            Dim iNewGrpGlobal As Integer = -1
            iNewGrpGlobal = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(WkspGroups(iNewGrp).GroupName, WkspGroups(iNewGrp).GroupType)
            If iNewGrpGlobal > 0 Then ScenarioMgr.ActiveScenario.ScenarioGroup(iNewGrpGlobal).AddPipe(PipeObj(iPipe).Number)
        Else
            ' Dependent pipes keep LinkData because it holds their parent's pipe number, which
            ' GetDependentDesignCasePipeIndicesWithParentPipeTag matches on.
            If DDCRecursion = False Then PipeObj(iPipe).LinkData = 0
        End If
        'Update any child dependent design cases
        If DDCRecursion = False Then
            ' Dependents are found by this pipe's number, not its index. Each gets the same old
            ' and new indices, and goes on the undo stack only when requested and the group
            ' actually changed.
            Dim listDepedentPipeIndicies As List(Of Integer) = GetDependentDesignCasePipeIndicesWithParentPipeTag(PipeObj(iPipe).Number)
            For Each depedentPipeIndex As Integer In listDepedentPipeIndicies
                SetCSGOnSinglePipe(depedentPipeIndex, iOldGrp, iNewGrp, True)
                If PutDDCsOnUndoStack And iOldGrp <> iNewGrp Then UndoRedoManager.AddAction_CSGMCGSetting(SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes, PipeObj(depedentPipeIndex).Number, Group_Cls.grouptypeEnum.grouptypeGeneral, iOldGrp, iNewGrp, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
            Next
        End If
        ' Reset mode for View Links in Custom Size Groups Mode to the OLD CSG IdxS
        ResetLinksFromCustomSizeGroups(True, iPipe, iOldGrp, iNewGrp, False)
        'Update CSG data for any child dependent scenarios
        UpdateChildScenarioGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize, objtypesEnum.objtypePipe, PipeObj(iPipe).Number, iOldGrp, iNewGrp)
        ' Every call, nested ones included, reaches the child-scenario update above and sets the
        ' save flag.
        FORMSizingPanel.SetModelSaveFlag()

    End Sub


    ''' <summary>
    ''' Same flow as SetCSGOnSinglePipe, for a junction's max-cost group of one cost type, but it
    ''' never changes a sizing flag. Dependent junctions come from DependentDesignJctMgr, keyed on
    ''' the base junction number. Recursion is one level deep.
    ''' </summary>
    Friend Sub SetMCGOnSingleJunction(iJct As Integer, iOldGrp As Integer, iNewGrp As Integer,
                                      GroupType As Group_Cls.grouptypeEnum, CostType As optobjCostTypeEnum,
                                      Optional DDCRecursion As Boolean = False,
                                      Optional PutDDCsOnUndoStack As Boolean = False)
        'Called whenever the Max-Cost Group assignment for a single junction changes.

        If iOldGrp > 0 Then
            WkspGroups(iOldGrp).RemoveJct(JctObj(iJct).Number, False)
            Dim iOldGrpGlobal As Integer = -1
            iOldGrpGlobal = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(WkspGroups(iOldGrp).GroupName, WkspGroups(iOldGrp).GroupType)
            If iOldGrpGlobal > 0 Then ScenarioMgr.ActiveScenario.ScenarioGroup(iOldGrpGlobal).RemoveJct(JctObj(iJct).Number, False)
        End If

        If iNewGrp > 0 Then
            ' The check keeps the junction from being listed twice when it is already in the new
            ' workspace group.
            If WkspGroups(iNewGrp).IsJctInGroup(JctObj(iJct).Number) = False Then
                WkspGroups(iNewGrp).AddJct(JctObj(iJct).Number)
            End If
            Dim iNewGrpGlobal As Integer = -1
            iNewGrpGlobal = ScenarioMgr.ActiveScenario.GetScenarioGroupIndex(WkspGroups(iNewGrp).GroupName, WkspGroups(iNewGrp).GroupType)
            If iNewGrpGlobal > 0 Then ScenarioMgr.ActiveScenario.ScenarioGroup(iNewGrpGlobal).AddJct(JctObj(iJct).Number)
            JctObj(iJct).SetMaxCostGroup(CostType, WkspGroups(iNewGrp).GroupName)
        Else
            ' With no new group, the junction's max-cost group for this cost type becomes the
            ' literal "None".
            JctObj(iJct).SetMaxCostGroup(CostType, "None")
        End If
        ' Update any dependent design case junction, too
        If DDCRecursion = False Then
            If OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(JctObj(iJct).Number) Then
                Dim listDepedentJctIndicies As List(Of Integer) = OptimizationData.DependentDesignJctMgr.BaseJct(JctObj(iJct).Number).GetDDCJcts()
                For Each depedentJctIndex As Integer In listDepedentJctIndicies
                    SetMCGOnSingleJunction(depedentJctIndex, iOldGrp, iNewGrp, GroupType, CostType, True, False)
                    ' The undo entry's table type depends on whether the dependent junction is a
                    ' load junction.
                    If PutDDCsOnUndoStack And iOldGrp <> iNewGrp Then
                        UndoRedoManager.AddAction_CSGMCGSetting(
                            If(JctObj(depedentJctIndex).JctType = modEnum.nodetypeEnum.nodetypeLoad, SizingCostAssignments_UC.sizecostTypeEnum.sizecostLoadJunctions, SizingCostAssignments_UC.sizecostTypeEnum.sizecostJUNCTIONS),
                            JctObj(depedentJctIndex).Number, GroupType, iOldGrp, iNewGrp, UndoRedoMgr.ActionSetTypeEnum.actionSetCSGSetting)
                    End If
                Next
            End If
        End If

        'Update CSG/MCG data for any child dependent scenarios
        UpdateChildScenarioGroups(GroupType, objtypesEnum.objtypeJct, JctObj(iJct).Number, iOldGrp, iNewGrp)

    End Sub


    ''' <summary>
    ''' A dependent design case pipe stores its parent's pipe number in LinkData. Returns record
    ''' indices, or an empty list when there are none.
    ''' </summary>
    Friend Function GetDependentDesignCasePipeIndicesWithParentPipeTag(ByVal tParentPipe As Integer) As List(Of Integer)
        Dim lstRetPipeIndices As New List(Of Integer)
        For I = 1 To MaxPipeIndex
            If PipeObj(I).OptimizeFlag = optlevelEnum.optlevelDependentDesignCase Then
                If PipeObj(I).LinkData = tParentPipe Then lstRetPipeIndices.Add(I)
            End If
        Next
        Return lstRetPipeIndices
    End Function


    ''' <summary>
    ''' Both sized options store discrete sizing. ZeroCostIfOptIsInitial (0, or -1 meaning True)
    ''' tells always-include from include-if-size-changes. The two non-sized options leave that
    ''' field unchanged and take the pipe out of its common size group, since group members must be
    ''' sized. Other values change nothing but still set the save flag and redraw.
    ''' </summary>
    Friend Sub SetSizingAssignmentOnSinglePipe(ByVal iPipe As Integer, NewSizingAssignment As optlevelEnum)
        'Called when changes are made to the Pipe Sizing Options table on the Workspace.
        Dim SaveWkspPipeLinkColorMode As Integer = WorkspacePipeLinkColorMode
        Dim ClearIfInCSG As Boolean = False
        Select Case NewSizingAssignment
            Case optlevelEnum.optlevelDiscrete
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelDiscrete
                PipeObj(iPipe).ZeroCostIfOptIsInitial = 0
            Case optlevelEnum.optlevelCostInObjective
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelDiscrete
                PipeObj(iPipe).ZeroCostIfOptIsInitial = -1
            Case optlevelEnum.optlevelCostReportOnly
                ClearIfInCSG = True
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelCostReportOnly
            Case optlevelEnum.optlevelNone
                ClearIfInCSG = True
                PipeObj(iPipe).OptimizeFlag = optlevelEnum.optlevelNone
        End Select
        If ClearIfInCSG Then
            Dim iOldGrp As Integer = -1
            For jOldGrp = 1 To WkspGroups.NumGroups
                'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups(jOldGrp). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If WkspGroups(jOldGrp).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                    Dim NumPipesInGrp As Integer = WkspGroups(jOldGrp).NumPipes
                    For iPipeInGrp = 1 To NumPipesInGrp
                        ' Group members are stored as record indices, the same kind as iPipe.
                        If WkspGroups(jOldGrp).PipeIndex(iPipeInGrp) = iPipe Then
                            iOldGrp = jOldGrp
                            Exit For
                        End If
                    Next
                    If iOldGrp <> -1 Then Exit For
                End If
            Next
            ' Passing -1 as the new group also clears LinkData and updates dependents and child
            ' scenarios.
            If iOldGrp <> -1 Then SetCSGOnSinglePipe(iPipe, iOldGrp, -1, False)
        End If
        FORMSizingPanel.SetModelSaveFlag()
        ShowLinkPipesInColor(SaveWkspPipeLinkColorMode, True)
    End Sub


    ''' <summary>
    ''' Adds or removes a named design requirement on one pipe. Adding a name the pipe already has
    ''' returns at once, without redraw or save flag, so names stay unique per pipe.
    ''' </summary>
    Friend Sub SetDesignRequirementOnSinglePipe(ByVal iPipe As Integer, ByVal reqName As String, ByVal isAddingReq As Boolean)
        If isAddingReq Then
            If (From reqI In Enumerable.Range(1, PipeObj(iPipe).NumConstraints)
            Let reqnameI = PipeObj(iPipe).ConstraintName(reqI)
            Where reqnameI = reqName).Count > 0 Then
                Exit Sub
            End If
            PipeObj(iPipe).AddConstraint(reqName)
        Else
            Dim reqidx As Integer = -1
            For reqidxI = 1 To PipeObj(iPipe).NumConstraints
                If PipeObj(iPipe).ConstraintName(reqidxI) = reqName Then
                    reqidx = reqidxI
                    Exit For
                End If
            Next
            ' reqidx stays -1 when no requirement has that name.
            PipeObj(iPipe).RemoveConstraint(reqName, reqidx)
        End If
        'Update the links in the workspace
        ShowPipeDesignReqsInColor(WorkspacePipeDRColorMode, False, True)
        FORMSizingPanel.SetModelSaveFlag()
    End Sub


    ''' <summary>
    ''' iGrp above 0 selects that group's pipes if it is a common size group. -1 selects the pipes
    ''' of every common size group. Any other value leaves nothing selected, because the old
    ''' selection is always cleared first.
    ''' </summary>
    Friend Sub SelectCSGOnWorkspace(ByVal iGrp As Object)
        'Called when any common size group name is selected from the workspace menus
        Dim iPipe As Integer
        'Clear the current pipe selection
        For iPipe = 1 To MaxPipeIndex
            PipeObj(iPipe).Selected = False
        Next
        'UPGRADE_WARNING: Couldn't resolve default property of object iGrp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If iGrp > 0 Then
            'SELECT pipes only in this common size group
            'UPGRADE_WARNING: Couldn't resolve default property of object iGrp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            If WkspGroups(iGrp).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                'First, select the input pipes
                'UPGRADE_WARNING: Couldn't resolve default property of object iGrp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups.NumPipes(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                Dim NumPipesInGrp As Integer = WkspGroups(iGrp).NumPipes
                Dim iPipeInGrp As Integer
                For iPipeInGrp = 1 To NumPipesInGrp
                    'UPGRADE_WARNING: Couldn't resolve default property of object iGrp. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups().PipeIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                    PipeObj(WkspGroups(iGrp).PipeIndex(iPipeInGrp)).Selected = True
                Next
            End If
        ElseIf iGrp = -1 Then
            'Select pipes in all common size groups
            Dim NumGrps As Integer = WkspGroups.NumGroups
            Dim IgrpLoop As Integer
            For IgrpLoop = 1 To NumGrps
                'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups(IgrpLoop). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                If ComponentData.WkspGroups(IgrpLoop).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                    Dim NumPipesInGrp As Integer = WkspGroups(IgrpLoop).NumPipes
                    Dim iPipeInGrp As Integer
                    For iPipeInGrp = 1 To NumPipesInGrp
                        'UPGRADE_WARNING: Couldn't resolve default property of object WkspGroups().PipeIndex. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                        PipeObj(ComponentData.WkspGroups(IgrpLoop).PipeIndex(iPipeInGrp)).Selected = True
                    Next
                End If
            Next
        End If
        'Set new selection arrays for diagram
        SetSelectedArraysForDiagram()
        'Redraw Graph Workspace
        previousGroupColored = 0 'Force ShowLinkPipesInColor to reset shape pen properties
        ShowLinkPipesInColor(0, True)
        previousDRColored = 0 ' same idea
        ShowPipeDesignReqsInColor(0, True, False)
    End Sub


    Friend Sub SyncSinglePipeCostDatabasesWithCandSetDBs(ByVal iPipe As Integer, ByVal iCandSet As Integer)
        'Call this function whenever a Pipe is added to the workspace*or* the
        'assignment of size ranges to pipes is changed.
        'Check for bad ranges.
        If iCandSet <= 0 Then Exit Sub
        ' Indices of zero or less return without change.
        If iPipe <= 0 Then Exit Sub

        With PipeObj(iPipe)
            ' Clearing first makes the pipe's cost databases exactly the range's list, in the
            ' range's order.
            .ClearAllCostDBs()
            Dim h As Integer
            For h = 1 To PipeSizeRange(iCandSet).NumCostDBsUsed
                .AddCostDB(PipeSizeRange(iCandSet).CostDBDesc(h))
            Next
        End With
    End Sub


    ''' <summary>
    ''' Returns the first common size group holding the record index. Returns -1 when no group holds
    ''' it or no workspace groups exist.
    ''' </summary>
    Friend Function GetGroupIndexFromPipeIndex(ByVal iPipe As Integer) As Integer
        ' Take a pipe index and see if it is in any CSG. If not, this function returns -1
        Dim jGrp As Integer
        Dim iPipeInGrp As Integer
        If Not (WkspGroups Is Nothing) Then
            For jGrp = 1 To WkspGroups.NumGroups
                If WkspGroups(jGrp).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                    Dim numPipes As Integer = WkspGroups(jGrp).NumPipes
                    For iPipeInGrp = 1 To numPipes
                        If WkspGroups(jGrp).PipeIndex(iPipeInGrp) = iPipe Then
                            Return jGrp
                        End If
                    Next
                End If
            Next
        Else
            Return -1
        End If
        Return -1
    End Function


    ''' <summary>
    ''' Mirrors one group change from the active scenario into every connected descendant scenario.
    ''' Groups are matched by name and type, because a child's group indices need not equal the
    ''' workspace ones. OldGroupIndex picks the mode: -1 adds only where the child has the object in
    ''' no group of this type, -2 adds to the new group without removing anything, a positive index
    ''' moves the object only in children where it is still in that old group, and 0 falls through
    ''' to the add step in every child.
    ''' </summary>
    Friend Sub UpdateChildScenarioGroups(ByVal GroupType As Group_Cls.grouptypeEnum,
                                         ByVal ObjType As objtypesEnum, ByVal ObjTag As Integer,
                                         ByVal OldGroupIndex As Integer, ByVal NewGroupIndex As Integer)
        'When changes are made to a group, check each child scenario,
        'and make corresponding changes to that scenariso's scenario group
        'Note: this code can correct post-scenario branching mistakes, but code elsewhere should prevent these mistakes from happening
        '   Removal of pipe in scenario mismatch can occur:
        '   1. It was in group both before and after scenariobranching
        '   2. was moved to any other or new groups

        'OldGroupIndex and NewGroupIndex are the group indexes for ACTIVE scenario; but can be overwritten to 0 or -1 through the code
        '   When OldGroupIndex = -1, the pipe or junction has been added to another group, and the DNA will be changed in the
        '   Any diverged scenarios in which the added object exists as a DNA instead of a real pipe
        '   When OldGroupIndex = -2, the assignment has been forced but the OldGroupIndex/Name
        '   has not changed in the DNA.  The NewGroupIndex /Name assignement have been applied and the now diverged scenario has its
        '   real object forced into the That new group.
        'OldGroupName and NewGroupName are the new and old groups for the CHILD. NOT any specific desired group name
        '   This code corrects for missed assignments elsewhere, when a child scenario has either a different
        '   from the current group assignment or is missing from the CSG.

        Dim OldGroupName As String

        Dim NewGroupName As String
        Dim ObjInNewGroup As Boolean = False
        Dim ObjIndexInOldGroup As Integer

        ' Names are resolved from the workspace once, before the scenario loop. For an index of 0
        ' or less the name stays Nothing.
        If OldGroupIndex > 0 Then OldGroupName = WkspGroups(OldGroupIndex).GroupName
        If NewGroupIndex > 0 Then NewGroupName = WkspGroups(NewGroupIndex).GroupName

        Dim iScen As Integer
        Dim jScGrp As Integer
        Dim iNewScGrp As Integer

        ObjInNewGroup = False
        For iScen = 1 To ScenarioMgr.NumScenarios
            ObjInNewGroup = False
            ' Disconnected descendants are skipped, so they keep whatever group data they had.
            If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(iScen).FullPath, ScenarioMgr.ActiveScenario.FullPath) And ScenarioMgr.Scenario(iScen).DisconnectedFlag = False Then
                ' SETNEWGROUP PROCESS for a child of the active scenario
                ' OldGroupIndex of -1 means the object was added
                If OldGroupIndex = -1 Then
                    'Check whether the object being added is among  those defined in the the current scenario group
                    For jScGrp = 1 To ScenarioMgr.Scenario(iScen).NumScenarioGroups
                        If (ScenarioMgr.Scenario(iScen).ScenarioGroup(jScGrp).GroupType = GroupType) Then
                            Select Case GroupType
                                Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                                    If ScenarioMgr.Scenario(iScen).ScenarioGroup(jScGrp).IsPipeInGroup(ObjTag) Then
                                        ObjInNewGroup = True
                                        Exit For
                                    End If

                                Case Else
                                    If ScenarioMgr.Scenario(iScen).ScenarioGroup(jScGrp).IsJctInGroup(ObjTag) Then
                                        ObjInNewGroup = True
                                        Exit For
                                    End If

                            End Select
                        End If
                    Next
                ElseIf OldGroupIndex = -2 Then
                    'OldGroupIndex of -2 means the object's CSG assignment was forced
                    ObjIndexInOldGroup = 0
                Else    '     OldGroupIndex of 0 means there is no old CSG
                    ObjIndexInOldGroup = ScenarioMgr.Scenario(iScen).GetScenarioGroupIndex(OldGroupName, GroupType)
                    If ObjIndexInOldGroup > 0 Then
                        Select Case GroupType
                            Case Group_Cls.grouptypeEnum.grouptypeCommonSize

                                If ScenarioMgr.Scenario(iScen).ScenarioGroup(ObjIndexInOldGroup).IsPipeInGroup(ObjTag) Then ObjInNewGroup = True

                            Case Else

                                If ScenarioMgr.Scenario(iScen).ScenarioGroup(ObjIndexInOldGroup).IsJctInGroup(ObjTag) Then ObjInNewGroup = True

                        End Select
                    End If

                End If
                ' With -1, a child that already has the object in a group of this type is left
                ' alone.
                If OldGroupIndex = -1 And ObjInNewGroup = True Then
                    'If ObjInNewGroup, then it was not actually added
                ElseIf OldGroupIndex > 0 And Not ObjInNewGroup Then
                    'If Object not in old group, then no action needed.
                Else
                    ' Removal comes before the add, so the object is not listed in both groups. A
                    ' non-positive ObjIndexInOldGroup, always the case for -2, skips removal.
                    If ObjIndexInOldGroup > 0 Then

                        Select Case GroupType
                            Case Group_Cls.grouptypeEnum.grouptypeCommonSize

                                ScenarioMgr.Scenario(iScen).ScenarioGroup(ObjIndexInOldGroup).RemovePipe(ObjTag, False)
                            Case Else
                                ScenarioMgr.Scenario(iScen).ScenarioGroup(ObjIndexInOldGroup).RemoveJct(ObjTag, False)

                        End Select
                        ' The dirty flag is set only when the child's group data actually changed.
                        ScenarioMgr.Scenario(iScen).ScenarioGroupDataIsDirty = True
                    End If
                    'SETOLDGROUP PROCESS for a child of the active scenario
                    'Objects assigned to new groups
                    If NewGroupIndex > 0 Then
                        iNewScGrp = ScenarioMgr.Scenario(iScen).GetScenarioGroupIndex(NewGroupName, GroupType)
                        Select Case GroupType
                            Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                                'UPGRADE_WARNING: Couldn't resolve default property of object ScenarioMgr().ScenarioGroup(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                ScenarioMgr.Scenario(iScen).ScenarioGroup(iNewScGrp).AddPipe(ObjTag)

                            Case Else
                                'UPGRADE_WARNING: Couldn't resolve default property of object ScenarioMgr().ScenarioGroup(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
                                ScenarioMgr.Scenario(iScen).ScenarioGroup(iNewScGrp).AddJct(ObjTag)

                        End Select
                        ScenarioMgr.Scenario(iScen).ScenarioGroupDataIsDirty = True

                    End If
                End If
            End If

        Next
    End Sub

End Module
