' Holds one undo or redo group of edits as a stack of delimited action strings and replays them
' against pipes, junctions, annotations, labels and sizing groups. Each string begins with its
' action type, ended by the first parameter separator. ProcessActions walks the stack from the
' newest string to the oldest and sends each one to an UndoAction_ handler. The handler parses the
' fields, restores the earlier state, and records the mirror action with the global
' UndoRedoManager under this set's ActionSetType. Callers set the object counters, ListType and
' ActionSetType from outside; the Get…Text methods use them to build a localized caption for the
' set.
Option Strict Off
Option Explicit On
Imports CodeBase.UndoRedoMgr

Friend Class ActionSet

    ''' <summary>
    ''' Both For Each and ToArray on a Stack return items newest first. So index 0 is the last
    ''' string pushed, and the handlers run in reverse push order.
    ''' </summary>
    Private Actions As New Stack(Of String)

	''' <summary>
	''' Object counts used only for captions. GetActionObjectText stops naming objects and counts
	''' them instead once pipes, junctions and annotations together exceed six.
	''' </summary>
	Friend NumJcts As Integer = 0
	Friend NumPipes As Integer = 0
	Friend NumAnnotations As Integer = 0
	''' <summary>
	''' Tells whether this set sits on the undo or the redo list. The two cases differ in how a
	''' zero-segment pipe change is replayed and in which action strings the split, morph and delete
	''' captions read.
	''' </summary>
	Friend ListType As UndoRedoMgr.actionListEnum = CodeBase.UndoRedoMgr.actionListEnum.actionListUndo
	''' <summary>
	''' Passed to every mirror action the handlers record. It also picks the caption builder in
	''' GetActionObjectText and GetActionSetTypeText, and the archetype.
	''' </summary>
	Friend ActionSetType As UndoRedoMgr.ActionSetTypeEnum = CodeBase.UndoRedoMgr.ActionSetTypeEnum.actionSetUndefined

	''' <summary>
	''' Separator hierarchy of the action format. A string is split by this token into parameters. A
	''' parameter is split into components such as x and y, a point set into its points, and a pipe
	''' path into point sets.
	''' </summary>
	Private PARAM_SEP_TOKEN As String = "║"
	Private COMPONENT_SEP_TOKEN As String = "┴"
	Private POINT_SEP_TOKEN As String = "╫"
    Private POINTSET_SEP_TOKEN As String = "│"

    ''' <summary>
    ''' Localized words are looked up once when the instance is created and reused in every caption.
    ''' </summary>
    Private PIPE_LOWERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "pipe", "", "", "", "", "", "")
    Private JCT_LOWERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "junction", "", "", "", "", "", "")
    Private ANNOTATION_LOWERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "annotation", "", "", "", "", "", "")
    Private LABEL_LOWERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "label", "", "", "", "", "", "")
    Private AND_LOWERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "and", "", "", "", "", "", "")
    Private PIPE_UPPERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Pipe", "", "", "", "", "", "")
    Private JCT_UPPERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Junction", "", "", "", "", "", "")
    Private ANNOTATION_UPPERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Annotation", "", "", "", "", "", "")
    Private LABEL_UPPERCASE As String = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "Label", "", "", "", "", "", "")

    ''' <summary>
    ''' Pushes one encoded action. The last string pushed is the first one replayed, and it is the
    ''' one read by Peek in ActionType and the caption methods.
    ''' </summary>
    Friend Function CreateAction(ByVal ActionString As String) As Boolean

		Dim WorkingString As String = ActionString
		Actions.Push(WorkingString)

	End Function

	Friend Function NumActions() As Integer

		NumActions = Actions.Count

	End Function

	''' <summary>
	''' Only common-size-group and sizing-option sets are sizing sets. Every other type, including
	''' undefined, falls through to workspace.
	''' </summary>
	Friend Function ActionSetArchetype() As UndoRedoMgr.actionListArchetypeEnum

		Select Case ActionSetType
			Case ActionSetTypeEnum.actionSetCSGSetting, ActionSetTypeEnum.actionSetSizeOptions
				Return UndoRedoMgr.actionListArchetypeEnum.listArchetypeSizing
		End Select
		Return UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace

    End Function

    ''' <summary>
    ''' Worked example: stack top to bottom J1, P1, J2, P2 becomes temp_list J1, P1, J2, P2. Pass 1
    ''' pushes P1 then P2, and pass 2 pushes J1 then J2, giving top to bottom J2, J1, P2, P1.
    ''' Junction actions are then enumerated first, but order within each group is reversed.
    ''' </summary>
    Friend Sub OrderAllJctMovementsToBeFirst()
        'This sub reorders the actions in this action set so that all the junction movements are first
        Dim temp_list As New List(Of String)

        ' Pops every string into temp_list, newest first, leaving the stack empty before it is
        ' refilled.
        Do Until Actions.Count = 0
            temp_list.Add(Actions.Pop)
        Loop
        For i As Integer = 1 To 2
            For Each daction In temp_list
                ' Field 1 of each string is read as the object type. A field that is not numeric
                ' makes CDbl throw here, after the stack has already been emptied.
                If CDbl(daction.Split(PARAM_SEP_TOKEN)(1)) = UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct Then
                    If i = 2 Then
                        Actions.Push(daction)
                    End If
                Else
                    If i = 1 Then
                        Actions.Push(daction)
                    End If
                End If
            Next
        Next

    End Sub

	''' <summary>
	''' Replays every stored action, newest first. Each handler undoes or redoes its own piece and
	''' records the opposite piece with the manager. The flag that suppresses clearing output is
	''' raised before each action.
	''' </summary>
	Friend Function ProcessActions() As Integer

		For Each thisaction As String In Actions
			'Suppress the clear output statment
			GlobalDeclarations.SuppressClearOutput = True
			' The type is the text before the first separator. Types not listed below are skipped
			' without any effect.
			Select Case ActionType(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeCSGSetting
					' Only the two sizing handlers return a value. The function therefore returns
					' the object type of the last sizing action handled, or 0 when no sizing
					' action ran.
					ProcessActions = UndoAction_CSGSetting(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeSizeOptions
					ProcessActions = UndoAction_SizeOptions(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeWkspcMovement
					UndoAction_WkspObjMoved(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeWkspcAdd
					UndoAction_WorkspaceAdd(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeWkspcDelete
					UndoAction_WorkspaceDelete(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypePipeSegmentsChanged
					UndoAction_PipeSegmentsChanged(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeRotateIcon
					UndoAction_RotateIcons(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeRenumber
					UndoAction_Renumber(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeReverseFlow
					UndoAction_ReverseFlow(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeLockObject
					UndoAction_LockObject(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeObjsSnapped
					UndoAction_ObjSnapToGridSetting(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypePipeTagChanged
					UndoAction_PipeChangeTag(thisaction)
				Case UndoRedoMgr.actiontypeEnum.actiontypeJctTagChanged
					UndoAction_JctChangeTag(thisaction)
			End Select
		Next

	End Function

    ''' <summary>
    ''' Restores junction settings that belong to the connection with one pipe, such as tank loss
    ''' data or branch K factors and elevation change. These are stored after the main fields of a
    ''' movement or delete action. Junction types other than tank, branch and known-pressure are
    ''' left untouched.
    ''' </summary>
    Friend Sub ReadInfo_PipeDepJctParam(ByVal ActionParts As String(), Optional ByVal PipeIndex As Integer = -1)
        Dim ipipedepjct As Integer

        ' Field 0 is the action type. Only movement and delete strings carry these trailing
        ' parameters; any other type does nothing.
        Select Case CommonNumbers.CInteger(ActionParts(0), False)
            Case actiontypeEnum.actiontypeWkspcMovement
                ' In a movement string, fields 0 to 3 are type, object type, tag and path. Each
                ' field from 4 on has component 0 as the junction tag, followed by its values.
                ' Every slot index comes from the PipeIndex passed in.
                For ipipedepjct = 4 To ActionParts.Length - 1
                    With GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(CommonNumbers.CInteger(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(0), False)))
                        Select Case .JctType
                            Case JunctionTypeEnum.TANK
                                ' Tank components are 1 loss type, 2 R_D, 3 K_In, 4 K_Out and 5
                                ' pipe depth. The loss type is parsed as Single and then rounded
                                ' by CInt, so 2.5 would become 2 under banker's rounding.
                                .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CInt(CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(1), False, False))
                                .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False)
                                .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                                .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(4), False, False)
                                .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(5), False, False)
                            ' Branch and known-pressure junctions store only K_In, K_Out and
                            ' elevation change, in components 1 to 3.
                            Case JunctionTypeEnum.BRANCH
                                .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(1), False, False)
                                .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False)
                                .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                            Case JunctionTypeEnum.PRESSURE_KNOWN
                                .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(1), False, False)
                                .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False)
                                .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                        End Select
                    End With
                Next
            ' In a delete string, field 1 is the clipstring, so parameters start at field 2. Each
            ' carries the pipe tag in component 0 and the junction tag in component 1, which
            ' shifts every value one component later than in the movement layout.
            Case actiontypeEnum.actiontypeWkspcDelete
                For ipipedepjct = 2 To ActionParts.Length - 1
                    ' Here the pipe index comes from each field's own pipe tag, not the argument.
                    ' PipeChangeEffect runs on the recreated pipe before the junction's per-pipe
                    ' slot is looked up.
                    PipeIndex = Workspace_Mod.PipeIndexFromTag(CommonNumbers.CInteger(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(0), False))
                    Workspace_Mod.PipeChangeEffect(PipeIndex, False)
                    With GlobalDeclarations.JctObj(Workspace_Mod.JctIndexFromTag(CommonNumbers.CInteger(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(1), False)))
                        Select Case .JctType
                            Case JunctionTypeEnum.TANK
                                .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CInt(CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False))
                                .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                                .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(4), False, False)
                                .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(5), False, False)
                                .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(6), False, False)
                            Case JunctionTypeEnum.BRANCH
                                .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False)
                                .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                                .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(4), False, False)
                            Case JunctionTypeEnum.PRESSURE_KNOWN
                                .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(2), False, False)
                                .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(3), False, False)
                                .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndex)) = CommonNumbers.CSingle(ActionParts(ipipedepjct).Split(COMPONENT_SEP_TOKEN)(4), False, False)
                        End Select
                    End With
                Next
        End Select
    End Sub

    ''' <summary>
    ''' Moves a pipe or junction back between common-size or max-cost groups. It updates the group's
    ''' membership, the object's links or cost-group setting, and child scenarios, then returns the
    ''' sizing object type.
    ''' </summary>
    Friend Function UndoAction_CSGSetting(ByVal RefString As String) As Integer 'As Boolean

        Dim ActionParts As String()
        Dim sizingcostobjectType As SizingCostAssignments_UC.sizecostTypeEnum
        Dim entityTag, objIndex As Integer
        Dim GroupTypeToUse As Group_Cls.grouptypeEnum
        Dim oldgroup As String
        Dim newgroup As String
        Dim oldGroupIndex As Integer
        Dim newGroupIndex As Integer
        'The index to the CSG before the backout
        'The index to the CSG after the backout
        '   (may be -1 for no CSG)
        Dim newObjectCostType As GlobalDeclarations.optobjCostTypeEnum

        ' Fields are 1 sizing object type, 2 entity tag, 3 group type, 4 group before the change
        ' and 5 group after it. Option Strict Off lets the strings convert into the typed
        ' variables.
        ActionParts = RefString.Split(PARAM_SEP_TOKEN)
        sizingcostobjectType = ActionParts(1)
        entityTag = ActionParts(2)
        GroupTypeToUse = ActionParts(3)
        oldgroup = ActionParts(4)
        newgroup = ActionParts(5)

        Select Case sizingcostobjectType
            Case SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes
                ' The literal **-1** marks no group and maps to index -1 without a lookup.
                If oldgroup = "**-1**" Then
                    oldGroupIndex = -1
                Else
                    oldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.AddFluidComma(oldgroup, True), Group_Cls.grouptypeEnum.grouptypeCommonSize)
                End If
                If newgroup = "**-1**" Then
                    newGroupIndex = -1
                Else
                    newGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.AddFluidComma(newgroup, True), Group_Cls.grouptypeEnum.grouptypeCommonSize)
                End If
                ' A 0 from the name lookup on either side skips the whole restore, while -1 (no
                ' group) is allowed. The mirror action below is still recorded in either case.
                If oldGroupIndex <> 0 And newGroupIndex <> 0 Then

                    objIndex = Workspace_Mod.PipeIndexFromTag(entityTag)

                    ' The pipe leaves the group it joined and returns to the group it left. For
                    ' example, old -1 and new 3 removes it from group 3 and adds it to nothing;
                    ' links and child scenarios get 3 as the group left and -1 as the group
                    ' joined.
                    If newGroupIndex > 0 Then
                        ComponentData.WkspGroups.Group(newGroupIndex).RemovePipe(GlobalDeclarations.PipeObj(objIndex).Number, False)
                    End If
                    If oldGroupIndex > 0 Then
                        ComponentData.WkspGroups.Group(oldGroupIndex).AddPipe(GlobalDeclarations.PipeObj(objIndex).Number)
                    End If
                    Optimization_Mod.ResetLinksFromCustomSizeGroups(True, objIndex, newGroupIndex, oldGroupIndex, False)

                    Optimization_Mod.UpdateChildScenarioGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize, ComponentData.objtypesEnum.objtypePipe, GlobalDeclarations.PipeObj(objIndex).Number, newGroupIndex, oldGroupIndex)

                End If
            ' Junctions look groups up by the recorded group type. Pipes above always use
            ' common-size groups whatever field 3 holds.
            Case SizingCostAssignments_UC.sizecostTypeEnum.sizecostJunctions
                If oldgroup = "**-1**" Then
                    oldGroupIndex = -1
                Else
                    oldGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.AddFluidComma(oldgroup, True), GroupTypeToUse)
                End If
                If newgroup = "**-1**" Then
                    newGroupIndex = -1
                Else
                    newGroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.AddFluidComma(newgroup, True), GroupTypeToUse)
                End If
                If oldGroupIndex <> 0 And newGroupIndex <> 0 Then

                    objIndex = Workspace_Mod.JctIndexFromTag(entityTag)

                    If newGroupIndex > 0 Then
                        ComponentData.WkspGroups.Group(newGroupIndex).RemoveJct(GlobalDeclarations.JctObj(objIndex).Number, False)
                    End If
                    If oldGroupIndex > 0 Then
                        ComponentData.WkspGroups.Group(oldGroupIndex).AddJct(GlobalDeclarations.JctObj(objIndex).Number)
                    End If

                    ' Pump and control-valve max-cost group types map to material, installation or
                    ' maintenance cost. Any other group type leaves newObjectCostType at its
                    ' default value.
                    Select Case GroupTypeToUse
                        Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
                            newObjectCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial
                        Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                            newObjectCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation
                        Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint
                            newObjectCostType = GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance
                    End Select
                    ' Restoring to no group sets the junction's max cost group to the literal None
                    ' rather than a group name.
                    If oldGroupIndex > 0 Then
                        GlobalDeclarations.JctObj(objIndex).SetMaxCostGroup(newObjectCostType, ComponentData.WkspGroups.Group(oldGroupIndex).GroupName)
                    Else
                        GlobalDeclarations.JctObj(objIndex).SetMaxCostGroup(newObjectCostType, "None")
                    End If

                    Optimization_Mod.UpdateChildScenarioGroups(GroupTypeToUse, ComponentData.objtypesEnum.objtypeJct, GlobalDeclarations.JctObj(objIndex).Number, newGroupIndex, oldGroupIndex)

                End If
        End Select

        ' The new and old indexes are passed in swapped order, so the recorded action reverses
        ' this one.
        GlobalDeclarations.UndoRedoManager.AddAction_CSGMCGSetting(sizingcostobjectType, entityTag, GroupTypeToUse, newGroupIndex, oldGroupIndex, ActionSetType)

        Return sizingcostobjectType

    End Function

    ''' <summary>
    ''' Restores a pipe's or junction's sizing option (values 1 to 4, as captioned in
    ''' GetActionSizingSettingText) and records the reverse. Objects whose tag is not found are not
    ''' changed, but the reverse is still recorded.
    ''' </summary>
    Friend Function UndoAction_SizeOptions(ByVal RefString As String) As Integer 'As Boolean

        Dim ActionParts As String()
        Dim sizingcostobjectRef As SizingCostAssignments_UC.sizecostTypeEnum
        Dim entityTag As Integer
        Dim entityIndex As Integer
        Dim sizingOptionNew As Integer
        Dim sizingOptionOld As Integer
        Dim NewGroupName As String
        Dim GroupIndex As Integer

        'Parse the RefString
        ActionParts = RefString.Split(PARAM_SEP_TOKEN)
        ' Fields are 1 sizing object type, 2 entity tag, 3 option to apply, 4 option being
        ' replaced and 5 group name, or a marker for no group change.
        sizingcostobjectRef = ActionParts(1)
        entityTag = ActionParts(2)
        sizingOptionNew = ActionParts(3)
        sizingOptionOld = ActionParts(4)
        NewGroupName = ActionParts(5)

        If sizingcostobjectRef = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then
            'Get the Pipe Index
            entityIndex = Workspace_Mod.PipeIndexFromTag(entityTag)
            'See if it's in the workspace
            If entityIndex > 0 Then
                'Set the Optimizing Setting
                If sizingOptionNew = 1 Or sizingOptionNew = 2 Then
                    ' Options 1 and 2 both turn full sizing on. Option 2 also sets
                    ' ZeroCostIfOptIsInitial to -1, which is VB's True value, and option 1 clears
                    ' it.
                    GlobalDeclarations.PipeObj(entityIndex).OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelAll
                    If sizingOptionNew = 2 Then
                        GlobalDeclarations.PipeObj(entityIndex).ZeroCostIfOptIsInitial = -1
                    Else
                        GlobalDeclarations.PipeObj(entityIndex).ZeroCostIfOptIsInitial = False
                    End If
                    ' The markers !!NOCHANGE!! and **-1** leave group membership alone. Otherwise
                    ' the pipe joins the named common-size group when it is found, and links and
                    ' child scenarios are told it left no group.
                    If NewGroupName <> "!!NOCHANGE!!" And NewGroupName <> "**-1**" Then
                        GroupIndex = ComponentData.WkspGroups.GetGroupNameIndex(CommonStrings.AddFluidComma(NewGroupName, True), Group_Cls.grouptypeEnum.grouptypeCommonSize)
                        If GroupIndex > 0 Then
                            ComponentData.WkspGroups.Group(GroupIndex).AddPipe(GlobalDeclarations.PipeObj(entityIndex).Number)
                        End If
                        Optimization_Mod.ResetLinksFromCustomSizeGroups(True, entityIndex, -1, GroupIndex, False)
                        Optimization_Mod.UpdateChildScenarioGroups(Group_Cls.grouptypeEnum.grouptypeCommonSize, ComponentData.objtypesEnum.objtypePipe, GlobalDeclarations.PipeObj(entityIndex).Number, -2, GroupIndex)
                    End If
                ElseIf sizingOptionNew = 3 Then
                    ' Option 3 keeps the pipe in cost reporting only. Both this branch and the
                    ' final one clear the size range name and link data.
                    With GlobalDeclarations.PipeObj(entityIndex)
                        .OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                        .PipeSizeRangeName = "None"
                        .LinkData = 0
                    End With
                Else
                    With GlobalDeclarations.PipeObj(entityIndex)
                        .OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelNone
                        .PipeSizeRangeName = "None"
                        .LinkData = 0
                    End With
                End If
            End If
        Else
            'Get the Junction Index
            entityIndex = Workspace_Mod.JctIndexFromTag(entityTag)
            'See if it's in the workspace
            If entityIndex > 0 Then
                'Set the Optimizing Setting
                If sizingOptionNew = 1 Then
                    ' For junctions, 1 means cost in the objective and 3 means report only. Every
                    ' other value, including 2 and 4, turns sizing off.
                    GlobalDeclarations.JctObj(entityIndex).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelCostInObjective
                ElseIf sizingOptionNew = 3 Then
                    GlobalDeclarations.JctObj(entityIndex).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelCostReportOnly
                Else
                    GlobalDeclarations.JctObj(entityIndex).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelNone
                End If
            End If
        End If

        'Add to UndoRedoManager
        GlobalDeclarations.UndoRedoManager.AddAction_SizeOptions(sizingcostobjectRef, entityTag, sizingOptionOld, sizingOptionNew, NewGroupName, ActionSetType)

        'Return sizing object type
        Return sizingcostobjectRef

    End Function

	''' <summary>
	''' Moves a pipe path, junction, annotation or label back to a stored position, and records the
	''' reverse movement with the manager.
	''' </summary>
	Friend Sub UndoAction_WkspObjMoved(ByVal RefString As String)

		Dim ActionParts As String()
		Dim entityType As UndoRedoMgr.actionObjTypeEnum
		Dim pipeTag As Integer
		Dim PointSets As String()
		Dim NewBeginLocations, NewEndLocations As New List(Of System.Drawing.PointF)
		Dim Points As String()
		Dim i As Integer
		Dim OldMvmTuple As List(Of Tuple(Of System.Drawing.PointF, System.Drawing.PointF))
		Dim PipeIndex As Integer
		Dim dPipe As Integer
		Dim JctIndex As Integer
        Dim AnnotationNewSize, AnnotationOldSize As System.Drawing.SizeF
        Dim LineXY1New, LineXY2New As List(Of System.Drawing.PointF)
        Dim AnnotationIndex As Integer

		' Field 1 is the object type and field 2 its tag. For labels, field 2 is the owning
		' object's type instead, so pipeTag is not used in that branch.
		ActionParts = RefString.Split(PARAM_SEP_TOKEN)
		entityType = ActionParts(1)
		pipeTag = ActionParts(2)
		Select Case entityType
			Case UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe
				' Field 3 holds point sets, each a begin point and an end point, each point an x
				' and y pair. Begin points are the positions to apply; end points are the current
				' ones kept for the reverse.
				PointSets = ActionParts(3).Split(POINTSET_SEP_TOKEN)
				For Each ps As String In PointSets
					Points = ps.Split(POINT_SEP_TOKEN)
					NewBeginLocations.Add(New System.Drawing.PointF(Points(0).Split(COMPONENT_SEP_TOKEN)(0), Points(0).Split(COMPONENT_SEP_TOKEN)(1)))
					NewEndLocations.Add(New System.Drawing.PointF(Points(1).Split(COMPONENT_SEP_TOKEN)(0), Points(1).Split(COMPONENT_SEP_TOKEN)(1)))
				Next
				' Each pair is recorded with end and begin swapped, so the mirror action carries
				' the current points as the ones to apply.
				OldMvmTuple = New List(Of Tuple(Of System.Drawing.PointF, System.Drawing.PointF))
				For i = 0 To NewBeginLocations.Count - 1
					OldMvmTuple.Add(System.Tuple.Create(NewEndLocations(i), NewBeginLocations(i)))
				Next
				' The reverse is recorded before the pipe moves, and whether or not the tag is
				' found.
				GlobalDeclarations.UndoRedoManager.AddAction_PipeMovement(pipeTag, OldMvmTuple, ActionSetType, True)

				PipeIndex = Workspace_Mod.PipeIndexFromTag(pipeTag)
				If PipeIndex > 0 Then
					' Only as many link points as stored pairs are set. For example, 3 pairs on a
					' 4-point link set points 0 to 2 and leave point 3 where it is.
					For dPipe = 0 To GlobalDeclarations.PipeObj(PipeIndex).GoPipe.RealLink.PointsCount - 1
						If dPipe <= NewBeginLocations.Count - 1 Then
							GlobalDeclarations.PipeObj(PipeIndex).GoPipe.RealLink.SetPoint(dPipe, NewBeginLocations(dPipe))
						End If
					Next
					' A selected pipe is registered with PipeBeginMove again after its points
					' change, and then PipeChangeEffect applies the change.
					If GlobalDeclarations.PipeObj(PipeIndex).Selected Then
						GlobalDeclarations.SelectedObjs.PipeBeginMove(PipeIndex)
					End If
					Workspace_Mod.PipeChangeEffect(PipeIndex, False)
				End If

				' Fields beyond 3 are per-pipe junction settings. PipeIndex is passed as found,
				' even when the check above failed.
				If ActionParts.Length > 4 Then
                    ReadInfo_PipeDepJctParam(ActionParts, PipeIndex)
                End If
			Case UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct
				' Field 3 is the location to apply and field 4 the current one. The junction is
				' repositioned only if its tag is found, but the swapped pair is recorded
				' regardless.
				NewBeginLocations.Add(New System.Drawing.PointF(ActionParts(3).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(3).Split(COMPONENT_SEP_TOKEN)(1)))
				NewEndLocations.Add(New System.Drawing.PointF(ActionParts(4).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(4).Split(COMPONENT_SEP_TOKEN)(1)))
				JctIndex = Workspace_Mod.JctIndexFromTag(pipeTag)
				If JctIndex > 0 Then
                    GlobalDeclarations.JctObj(JctIndex).GoJunction.Location = NewBeginLocations(0)
					If GlobalDeclarations.JctObj(JctIndex).Selected Then
                        GlobalDeclarations.SelectedObjs.JctBeginMove(JctIndex)
                    End If
                    Workspace_Mod.JctChangeEffect(JctIndex, False)
				End If
				GlobalDeclarations.UndoRedoManager.AddAction_JunctionMovement(pipeTag, NewEndLocations(0), NewBeginLocations(0), ActionSetType)
			Case UndoRedoMgr.actionObjTypeEnum.actionObjTypeAnnotation
                ' Annotation fields are 3 and 4 location to apply and current, 5 and 6 size to
                ' apply and current, and 7 to 10 line ends.
                NewBeginLocations.Add(New System.Drawing.PointF(ActionParts(3).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(3).Split(COMPONENT_SEP_TOKEN)(1)))
                NewEndLocations.Add(New System.Drawing.PointF(ActionParts(4).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(4).Split(COMPONENT_SEP_TOKEN)(1)))
                AnnotationNewSize = New System.Drawing.SizeF(ActionParts(5).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(5).Split(COMPONENT_SEP_TOKEN)(1))
                AnnotationOldSize = New System.Drawing.SizeF(ActionParts(6).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(6).Split(COMPONENT_SEP_TOKEN)(1))
                ' LineXY1New collects fields 7 and 9 as the two line ends to apply. LineXY2New
                ' collects fields 8 and 10, which are only passed on to the reverse action.
                LineXY1New = New List(Of System.Drawing.PointF)({New System.Drawing.PointF(ActionParts(7).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(7).Split(COMPONENT_SEP_TOKEN)(1))})
                LineXY2New = New List(Of System.Drawing.PointF)({New System.Drawing.PointF(ActionParts(8).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(8).Split(COMPONENT_SEP_TOKEN)(1))})
				LineXY1New.Add(New System.Drawing.PointF(ActionParts(9).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(9).Split(COMPONENT_SEP_TOKEN)(1)))
				LineXY2New.Add(New System.Drawing.PointF(ActionParts(10).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(10).Split(COMPONENT_SEP_TOKEN)(1)))
				' For annotations the tag is used directly as the manager index and is checked
				' only against the annotation count.
				AnnotationIndex = pipeTag
                If ComponentData.AnnotationMgr.NumAnnotations >= AnnotationIndex Then
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).GoAnnotation.Location = NewBeginLocations(0)
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).GoAnnotation.Size = AnnotationNewSize
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).LineX1 = LineXY1New(0).X
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).LineY1 = LineXY1New(0).Y
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).LineX2 = LineXY1New(1).X
                    ComponentData.AnnotationMgr.Annotation(AnnotationIndex).LineY2 = LineXY1New(1).Y
                    If ComponentData.AnnotationMgr.Annotation(AnnotationIndex).Selected Then
                        GlobalDeclarations.SelectedObjs.AnnotationBeginMove(AnnotationIndex)
                    End If
                End If
                ' Each stored pair reaches the manager swapped: fields 4 and 3 for location, 6 and
                ' 5 for size, and 8, 7 and 10, 9 for the line ends.
                GlobalDeclarations.UndoRedoManager.AddAction_AnnotationMovement(pipeTag, NewEndLocations(0), NewBeginLocations(0), AnnotationOldSize, AnnotationNewSize, LineXY2New(0), LineXY1New(0), LineXY2New(1), LineXY1New(1), ActionSetType)
            Case UndoRedoMgr.actionObjTypeEnum.actionObjTypeLabel
                ' Label fields are 2 the owner's object type, 3 the owner's tag, 4 the location to
                ' apply and 5 the current location. Any owner type other than pipe is looked up as
                ' a junction.
                Dim ObjectType As UndoRedoMgr.actionObjTypeEnum = ActionParts(2)
                Dim ObjectTag As Integer = ActionParts(3)
                Dim LabelIndex As Integer
                NewBeginLocations.Add(New System.Drawing.PointF(ActionParts(4).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(4).Split(COMPONENT_SEP_TOKEN)(1)))
                NewEndLocations.Add(New System.Drawing.PointF(ActionParts(5).Split(COMPONENT_SEP_TOKEN)(0), ActionParts(5).Split(COMPONENT_SEP_TOKEN)(1)))
                Dim aflabel As AFTDiagramLabel = Nothing
                If ObjectType = UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe Then
                    LabelIndex = Workspace_Mod.PipeIndexFromTag(ObjectTag)
                    If LabelIndex > 0 Then
                        aflabel = GlobalDeclarations.PipeObj(LabelIndex).GoPipe.AFTLabel
                    End If
                Else
                    LabelIndex = Workspace_Mod.JctIndexFromTag(ObjectTag)
                    If LabelIndex > 0 Then
                        aflabel = GlobalDeclarations.JctObj(LabelIndex).GoJunction.AFTLabel
                    End If
                End If
                If aflabel IsNot Nothing Then
                    aflabel.Location = NewBeginLocations(0)
                End If
                ' Label moves are always recorded as a workspace movement set, not under this
                ' set's ActionSetType.
                GlobalDeclarations.UndoRedoManager.AddAction_LabelMovement(ObjectType, ObjectTag, NewEndLocations(0), NewBeginLocations(0), UndoRedoMgr.ActionSetTypeEnum.actionSetWkspcMovement)
        End Select

	End Sub

	''' <summary>
	''' Sets snap-to-grid from the stored state: True passes 0 and False passes -1 to
	''' SetSnapToState.
	''' </summary>
	Friend Sub UndoAction_ObjSnapToGridSetting(ByVal RefString As String)
		' Everything after the first separator is converted to Boolean under Option Strict Off
		' rules, so it must be a Boolean or numeric literal.
		Dim SnappedState As Boolean = RefString.Substring(RefString.IndexOf(PARAM_SEP_TOKEN) + 1)

		If SnappedState = True Then
			Workspace_Mod.SetSnapToState(0)
		Else
			Workspace_Mod.SetSnapToState(-1)
		End If

		' The negated state is recorded, so replaying the recorded action flips the setting back.
		GlobalDeclarations.UndoRedoManager.AddAction_ObjectsSnapped(Not SnappedState)

	End Sub

    ''' <summary>
    ''' Renames a pipe from its current number back to the stored one, refreshes layer text, and
    ''' records the swapped pair.
    ''' </summary>
    Friend Sub UndoAction_PipeChangeTag(ByVal RefString As String)
        Dim ActionParts As String() = RefString.Split(PARAM_SEP_TOKEN)
        ' Exactly three fields are required: type, number to set and current number. Any other
        ' count returns with nothing changed and nothing recorded.
        If ActionParts.Length <> 3 Then Exit Sub
        Dim NewTag As Integer = CommonNumbers.CInteger(ActionParts(1), False)
        Dim oldTag As Integer = CommonNumbers.CInteger(ActionParts(2), False)
        Dim pipeIndex As Integer = Workspace_Mod.PipeIndexFromTag(oldTag)

        GlobalDeclarations.PipeObj(pipeIndex).Number = NewTag

        ' Pipe tag changes refresh text for the current layer's objects. The junction version
        ' below refreshes selected parameters instead.
        Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentLayerObjects, -999, False, False)

        ' Old and new are passed swapped, so the next replay renames the pipe back.
        GlobalDeclarations.UndoRedoManager.AddAction_PipeTagChanged(oldTag, NewTag)

    End Sub

    Friend Sub UndoAction_JctChangeTag(ByVal RefString As String)
        Dim ActionParts As String() = RefString.Split(PARAM_SEP_TOKEN)
        If ActionParts.Length <> 3 Then Exit Sub
        Dim NewTag As Integer = CommonNumbers.CInteger(ActionParts(1), False)
        Dim oldTag As Integer = CommonNumbers.CInteger(ActionParts(2), False)
        Dim JctIndex As Integer = Workspace_Mod.JctIndexFromTag(oldTag)

        GlobalDeclarations.JctObj(JctIndex).Number = NewTag

        Workspace_Layers_Module.LayerUpdateSelectedTextParameters(Workspace_Layers_Module.LayerDisplayTextSyncType.CurrentSelectedParameters, -999, False, False)

        GlobalDeclarations.UndoRedoManager.AddAction_JctTagChanged(oldTag, NewTag)

    End Sub

    Friend Sub UndoAction_WorkspaceAdd(ByVal RefString As String)
        '.. Usage:     The redo method when a pipe or junction is added
        '.. Called By: PerformRedo
        '.. Calls:     ClearAllSelections, AddSelectedPipe/AddSelectedJct, WorkspaceDelete
        '
        '.. In: RefString
        '.. Assume: RefString contains the information needed to add the desired component
        '
        Dim ActionParts() As String         'The important parts of the RefString
        Dim entityType As UndoRedoMgr.actionObjTypeEnum 'The type of object being added
        Dim entityTag As Integer             'The tag of the object

        ActionParts = RefString.Split(PARAM_SEP_TOKEN)

        entityType = ActionParts(1)
        entityTag = ActionParts(2)

        ' Undoing an add means deleting the object. The selection is reduced to just that object,
        ' and WorkspaceDelete runs under this set's ActionSetType.
        Select Case entityType
            Case actionObjTypeEnum.actionObjTypePipe
				GlobalDeclarations.SelectedObjs.ClearAllSelections()
				GlobalDeclarations.SelectedObjs.AddSelectedPipe(Workspace_Mod.PipeIndexFromTag(entityTag))
                Workspace_Mod.WorkspaceDelete(False, True, ActionSetType, False, True, True)
            Case actionObjTypeEnum.actionObjTypeJct
				GlobalDeclarations.SelectedObjs.ClearAllSelections()
				GlobalDeclarations.SelectedObjs.AddSelectedJct(Workspace_Mod.JctIndexFromTag(entityTag))
                Workspace_Mod.WorkspaceDelete(False, True, ActionSetType, False, True, True)
            Case actionObjTypeEnum.actionObjTypeAnnotation
				GlobalDeclarations.SelectedObjs.ClearAllSelections()
                ' Annotations are found by ID by scanning from index 1. The first match is
                ' deleted; if none matches, nothing is deleted.
                For dloop As Integer = 1 To ComponentData.AnnotationMgr.NumAnnotations
                    If ComponentData.AnnotationMgr.Annotation(dloop).ID = entityTag Then
						GlobalDeclarations.SelectedObjs.AddSelectedAnnotation(dloop)
                        Workspace_Mod.WorkspaceDelete(False, True, ActionSetType, False, True, True)
                        Exit For
                    End If
                Next
        End Select

    End Sub

    Friend Sub UndoAction_WorkspaceDelete(ByVal RefString As String)
        '.. Usage:     The redo method used when a pipe or junction is deleted
        '.. Called By: PerformRedo
        '.. Calls:     ClearAllSelections, ProcessClipStr
        '
        '.. In: RefString
        '.. Assume: RefString contains the information needed to delete the desired component
        '
        Dim ActionParts() As String         'The important parts of the clipstring
        Dim TotalActionSetsAdded As Integer

        ActionParts = RefString.Split(PARAM_SEP_TOKEN)
        '
		GlobalDeclarations.SelectedObjs.ClearAllSelections()
        ' Field 1 is a clipstring that recreates the deleted objects. It is processed with no
        ' position offset after the selection is cleared.
        Workspace_Mod.ProcessClipStr(ActionParts(1), TotalActionSetsAdded, GlobalDeclarations.FORMWorkspace.DiagramWS, Workspace_Mod.ProcessClipStrOffsetEnum.none, True, ActionSetType)
		' Any further fields are per-pipe junction settings. They must be applied after
		' ProcessClipStr, because the pipes and junctions they refer to exist only from that
		' point.
		If ActionParts.Length > 2 Then
			ReadInfo_PipeDepJctParam(ActionParts, -1)
		End If

    End Sub

    ''' <summary>
    ''' Adds or removes pipe segments to reverse a segment change, then records the opposite change.
    ''' Fields are 1 pipe tag, 2 segment count, 3 corner style and 4 the code listed below.
    ''' </summary>
    Friend Sub UndoAction_PipeSegmentsChanged(ByVal RefString As String)
        Dim ActionParts As String() = RefString.Split(PARAM_SEP_TOKEN)
        Dim PipeTag As Integer = ActionParts(1)
        Dim segments As Integer = ActionParts(2)
        Dim segcorner As Workspace_Mod.SegmentCornerEnum = ActionParts(3)
        Dim errorCode As Integer = ActionParts(4) '0 = No Errors
        '                                               1 = Pipe Is Too Small
        '                                               2 = One of Pipe's Nodes Not in Workspace
        '                                               3 = Pipe too Small and Node Missing
        '         11 = Parent Pipes Have More Segments Than Child Pipes
        '         12 = A Pipe in This Selectoin Was Already Segmented
        '         21 = All Pipes Are Already Segmented
        '         22 = No Pipes Selected
        '         31 = No Pipes Needed to Be Removed

        GlobalDeclarations.SelectedObjs.ClearAllSelections()
        GlobalDeclarations.SelectedObjs.AddSelectedPipe(Workspace_Mod.PipeIndexFromTag(PipeTag))
        ' With a zero segment count, the undo list passes errorCode as the vertex figure and the
        ' redo list passes 0.
        If segments = 0 Then
            Dim vertexToRemove As Integer = If(ListType = actionListEnum.actionListUndo, errorCode, 0)
            Workspace_Mod.SegmentPipes(vertexToRemove, GlobalDeclarations.FORMWorkspace.DiagramWS, segcorner, True, ActionSetTypeEnum.actionSetPipeAddVertex)
        Else
            ' Otherwise the stored count is negated. For example, 3 becomes -3 here and is
            ' recorded as -3, so the next replay passes 3 back.
            Dim vertexToAdd As Integer = -segments
            Workspace_Mod.SegmentPipes(vertexToAdd, GlobalDeclarations.FORMWorkspace.DiagramWS, segcorner, True, ActionSetTypeEnum.actionSetPipeAddVertex)

        End If
        ' The selection is cleared again so the pipe chosen for segmenting does not stay selected.
        GlobalDeclarations.SelectedObjs.ClearAllSelections()
		GlobalDeclarations.UndoRedoManager.AddAction_PipeSegmentsChanged(PipeTag, -segments, segcorner, errorCode, ActionSetType, True)

	End Sub

	Friend Sub UndoAction_RotateIcons(ByVal RefString As String)
		Dim ActionParts As String()
		Dim directionClockwise As UndoRedoMgr.actionRotateIconDirectionEnum
		Dim i As Integer
		Dim iJct As Integer

        '.. Usage:      Undoes an icon rotation
        '.. Called By:  ProcessUndoOrRedo
        '.. Calls:      ClearAllSelections, ArrangeRotateRight
        '
        '.. In: ref string describing rotation
        '.. Assume: An existing icon is rotated, either WdDirection90counterClockwise or wdDirection90Clockwise
        '
        ActionParts = RefString.Split(PARAM_SEP_TOKEN)
        ' Field 1 is the direction that was applied. Fields 2 onward are junction tags; tags not
        ' found are skipped rather than selected.
        directionClockwise = ActionParts(1)
        '
		GlobalDeclarations.SelectedObjs.ClearAllSelections()
        For i = 2 To ActionParts.Length - 1
            iJct = Workspace_Mod.JctIndexFromTag(ActionParts(i))
            If iJct > 0 Then
				GlobalDeclarations.SelectedObjs.AddSelectedJct(iJct)
			End If
        Next
		' A left rotation is undone by rotating right and recorded as a right rotation, and the
		' reverse. The recorded tags are those selected now, not the stored list.
		If directionClockwise = UndoRedoMgr.actionRotateIconDirectionEnum.actionRotateIconLeft Then
			GlobalDeclarations.FORMMDI.MNU_ArrangeRotateRight(True)
            GlobalDeclarations.UndoRedoManager.AddAction_RotateIcons(UndoRedoMgr.actionRotateIconDirectionEnum.actionRotateIconRight, GlobalDeclarations.SelectedObjs.GetSelectedJctTags, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateIconLeft)
        Else
			GlobalDeclarations.FORMMDI.MNU_ArrangeRotateLeft(True)
            GlobalDeclarations.UndoRedoManager.AddAction_RotateIcons(UndoRedoMgr.actionRotateIconDirectionEnum.actionRotateIconLeft, GlobalDeclarations.SelectedObjs.GetSelectedJctTags, UndoRedoMgr.ActionSetTypeEnum.actionSetRotateIconRight)
        End If

	End Sub

    Friend Sub UndoAction_Renumber(ByVal RefString As String)
        ' This local array hides the Actions stack field inside this method.
        Dim Actions As String()
        Dim ActionParts As String()
        Dim renumberhash As New List(Of Tuple(Of UndoRedoMgr.actionObjTypeEnum, Integer, Integer))
        Dim entityTag As Integer
        'RenumberFlag prevents "number changed" messages from displaying
        GlobalDeclarations.RenumberFlag = True
        Actions = RefString.Split(PARAM_SEP_TOKEN)
        ' Fields are walked last to first, and field 0 is skipped. In each field, component 0 is 0
        ' for a pipe and anything else for a junction, component 1 is the number to restore and
        ' component 2 the current number.
        For i As Integer = Actions.Length - 1 To 1 Step -1
            ActionParts = Actions(i).Split(COMPONENT_SEP_TOKEN)
            'Get the Entity Type
            If CDbl(ActionParts(0)) = 0 Then
                'Pipe
                renumberhash.Add(System.Tuple.Create(CType(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, UndoRedoMgr.actionObjTypeEnum), CInt(ActionParts(2)), CInt(ActionParts(1))))
                'Get the Pipe Index
                entityTag = Workspace_Mod.PipeIndexFromTag(ActionParts(2))
                'See if it's in the workspace
                If entityTag > 0 Then
                    'Change the pipe Number
                    GlobalDeclarations.PipeObj(entityTag).Number = ActionParts(1)
                End If
            Else
                'Junction
                renumberhash.Add(System.Tuple.Create(CType(UndoRedoMgr.actionObjTypeEnum.actionObjTypeJct, UndoRedoMgr.actionObjTypeEnum), CInt(ActionParts(2)), CInt(ActionParts(1))))
                'Get the Junction Index
                entityTag = Workspace_Mod.JctIndexFromTag(ActionParts(2))
                'See if it's in the workspace
                If entityTag > 0 Then
                    'Change the junction Number
                    GlobalDeclarations.JctObj(entityTag).Number = ActionParts(1)
                End If
            End If
        Next
        GlobalDeclarations.RenumberFlag = False
        'Add to UndoRedoManager
        GlobalDeclarations.UndoRedoManager.AddAction_Renumber(renumberhash, ActionSetType)
    End Sub

    ''' <summary>
    ''' Reverses flow on the stored pipes again. Reversing twice returns the original direction, so
    ''' the same tag list is recorded as the opposite action.
    ''' </summary>
    Friend Sub UndoAction_ReverseFlow(ByVal RefString As String)
        Dim piplist As New List(Of Integer)

        Dim ActionStrings As String()
        ActionStrings = RefString.Split(PARAM_SEP_TOKEN)
        GlobalDeclarations.SelectedObjs.ClearAllSelections()
        ' Field 0 is skipped. Each later field is a pipe tag that is added to the selection and
        ' kept for the recorded action.
        For daction As Integer = 1 To ActionStrings.Length - 1
            GlobalDeclarations.SelectedObjs.AddSelectedPipe(Workspace_Mod.PipeIndexFromTag(ActionStrings(daction)))
            piplist.Add(CInt(ActionStrings(daction)))
        Next
        Workspace_Mod.ReverseFlow(True)
        GlobalDeclarations.UndoRedoManager.AddAction_ReverseFlow(piplist, UndoRedoMgr.ActionSetTypeEnum.actionSetReverseFlow)

    End Sub

	Friend Sub UndoAction_LockObject(ByVal RefString As String)
		Dim pipelist As New List(Of Integer)
		Dim jctlist As New List(Of Integer)
        Dim annotlist As New List(Of Integer)
        Dim ActionStrings As String()
		Dim ObjectData As String()
        Dim dloop As Integer
        Dim TargetLockState As Integer

		ActionStrings = RefString.Split(PARAM_SEP_TOKEN)
		' Field 1 is the lock state that was applied. -1 targets 0 and 0 targets -1, and any other
		' value leaves the target at 0.
		Select Case ActionStrings(1)
			Case -1
                TargetLockState = 0
			Case 0
				TargetLockState = -1
		End Select

        GlobalDeclarations.SelectedObjs.ClearAllSelections()
		' Each later field has component 0 as the object type and component 1 as the tag. Only
		' pipes and junctions whose tags are found are selected and listed.
		For dloop = 2 To ActionStrings.Length - 1
			ObjectData = ActionStrings(dloop).Split(COMPONENT_SEP_TOKEN)
			Select Case ObjectData(0)
				Case actionObjTypeEnum.actionObjTypePipe
					Dim thisPipeIndex As Integer = Workspace_Mod.PipeIndexFromTag(ObjectData(1))
					If thisPipeIndex > 0 Then
                        GlobalDeclarations.SelectedObjs.AddSelectedPipe(thisPipeIndex)
						pipelist.Add(ObjectData(1))
					End If
				Case actionObjTypeEnum.actionObjTypeJct
					Dim thisJctIndex As Integer = Workspace_Mod.JctIndexFromTag(ObjectData(1))
					If thisJctIndex > 0 Then
                        GlobalDeclarations.SelectedObjs.AddSelectedJct(thisJctIndex)
                        jctlist.Add(ObjectData(1))
                    End If
                Case actionObjTypeEnum.actionObjTypeAnnotation
                    ' Annotation values are used directly as the selection index, with no tag
                    ' lookup.
                    Dim thisAnnotationIndex As Integer = ObjectData(1)
                    GlobalDeclarations.SelectedObjs.AddSelectedAnnotation(thisAnnotationIndex)
                    annotlist.Add(ObjectData(1))
			End Select
		Next

		' A target of -1 reaches SetLockState as 1, and a target of 0 as 0. CheckLock then applies
		' the state to the selection.
		PrimaryWindowTools.SetLockState(If(TargetLockState = 0, 0, 1))
        Workspace_Mod.CheckLock(True)
        GlobalDeclarations.UndoRedoManager.AddAction_LockObject(TargetLockState, pipelist, jctlist, annotlist, UndoRedoMgr.ActionSetTypeEnum.actionSetLockObject)
	End Sub

	''' <summary>
	''' Parses the action type from the given string, or from the newest stored string when none is
	''' given. That case needs a non-empty stack, because Peek throws on an empty one.
	''' </summary>
	Friend Function ActionType(Optional ByVal WorkingAction As String = "") As UndoRedoMgr.actiontypeEnum

		If WorkingAction = "" Then
			ActionType = Actions.Peek.Substring(0, Actions.Peek.IndexOf(PARAM_SEP_TOKEN))
		Else
			ActionType = WorkingAction.Substring(0, WorkingAction.IndexOf(PARAM_SEP_TOKEN))
		End If

	End Function

    ''' <summary>
    ''' Chooses how the objects of this set are described, based on set type and, for deletes, the
    ''' list. Any set type not listed, and a delete on neither list, returns Nothing.
    ''' </summary>
    Friend Function GetActionObjectText() As String
        Select Case ActionSetType
            Case ActionSetTypeEnum.actionSetWkspcMovement, ActionSetTypeEnum.actionSetWkspcAdd, ActionSetTypeEnum.actionSetWkspcAnnotResize, ActionSetTypeEnum.actionSetAlignPipesJcts, ActionSetTypeEnum.actionSetAlignPipes, ActionSetTypeEnum.actionSetAlignJcts, ActionSetTypeEnum.actionSetRotateIconLeft, ActionSetTypeEnum.actionSetRotateIconRight, ActionSetTypeEnum.actionSetMoveToParent, ActionSetTypeEnum.actionSetWkspcScaleFlip
                'Return the number of objects, or the objects themselves
                If NumPipes + NumJcts + NumAnnotations > 6 Then
                    Return GetActionObjectCountText()
                Else
                    'Return the objects themselves
                    Return GetActionObjectSpecificText(False)
                End If
            ' On the undo list, the delete string holds the clipstring of removed objects, so
            ' names are read from it. On the redo list, the counters decide as for other workspace
            ' sets.
            Case ActionSetTypeEnum.actionSetWkspcDelete
                'See which list this is
                If ListType = UndoRedoMgr.actionListEnum.actionListUndo Then
                    'Get String at least as large as the number of objects in the clipstring
                    Return GetActionObjectSpecificClipStringText(Actions.Peek)
                ElseIf ListType = UndoRedoMgr.actionListEnum.actionListRedo Then
                    'Return the number of objects, or the objects themselves
                    If NumPipes + NumJcts + NumAnnotations > 6 Then
                        Return GetActionObjectCountText()
                    Else
                        'Return the objects themselves
                        Return GetActionObjectSpecificText(False)
                    End If
                Else
                    'Shouldn't happen
                End If
            ' These set types are always described by counts alone.
            Case ActionSetTypeEnum.actionSetUndefined, ActionSetTypeEnum.actionSetRenumber, ActionSetTypeEnum.actionSetReverseFlow, ActionSetTypeEnum.actionSetFlipVertex, ActionSetTypeEnum.actionSetLockObject, ActionSetTypeEnum.actionSetPipeAddVertex, ActionSetTypeEnum.actionSetPipeRemoveVertex, ActionSetTypeEnum.actionSetCut, ActionSetTypeEnum.actionSetPaste, ActionSetTypeEnum.actionSetRotateSelLeft, ActionSetTypeEnum.actionSetRotateSelRight, ActionSetTypeEnum.actionSetMakeOrthog, ActionSetTypeEnum.actionSetSplitPipeIntermediateElev, ActionSetTypeEnum.actionSetJoinPipesJcts, ActionSetTypeEnum.actionSetSnapToGrid
                'Return the number of objects
                Return GetActionObjectCountText()

            Case ActionSetTypeEnum.actionSetJctMorph
                Return GetActionMorphJctText()
            Case ActionSetTypeEnum.actionSetPipeSplit
                Return GetActionSplitPipeText()
            Case ActionSetTypeEnum.actionSetJctTagChanged, ActionSetTypeEnum.actionSetPipeTagChanged
                Return GetActionChangeTagText()
            Case ActionSetTypeEnum.actionSetCSGSetting
                Return GetActionCSGSettingText()
            Case ActionSetTypeEnum.actionSetSizeOptions
                Return GetActionSizingSettingText()
        End Select

    End Function

    ''' <summary>
    ''' Example with 2 pipes, 1 junction and 0 annotations: 2 pipe(s), and 1 junction(s). With 2, 1
    ''' and 3 it gives 2 pipe(s), 1 junction(s), and 3 annotation(s). All zero gives an empty
    ''' string, and each word is the localized lookup.
    ''' </summary>
    Friend Function GetActionObjectCountText() As String
        'Return the number of objects
        Return If(NumPipes > 0, CStr(NumPipes) & If(NumJcts > 0 Or NumAnnotations > 0, " " & PIPE_LOWERCASE & "(s), " & If(NumJcts = 0 Or NumAnnotations = 0, AND_LOWERCASE & " ", ""), " " & PIPE_LOWERCASE & "(s)"), "") & If(NumJcts > 0, CStr(NumJcts) & If(NumAnnotations > 0, " " & JCT_LOWERCASE & "(s), " & AND_LOWERCASE & " ", " " & JCT_LOWERCASE & "(s)"), "") & If(NumAnnotations > 0, CStr(NumAnnotations) & " " & ANNOTATION_LOWERCASE & "(s)", "")
    End Function

    ''' <summary>
    ''' Names the objects in the set, either from the newest action only or from all of them.
    ''' Returns N/A for an empty stack. If parsing throws, it falls back to the count text.
    ''' </summary>
    Friend Function GetActionObjectSpecificText(ByVal TopActionOnly As Boolean) As String
        Dim ActionParts As String()
        Dim str As String
        Dim result As String
        'Return the objects themselves
        If Actions.Count = 0 Then
            result = "N/A"
        Else
            Try
                str = ""
                If TopActionOnly Then
                    ' Field 1 is the object type and field 2 the tag. A junction that is no longer
                    ' in the workspace takes its type from field 3.
                    ActionParts = Actions.Peek.Split(PARAM_SEP_TOKEN)
                    If CDbl(ActionParts(1)) = UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe Then
                        str = PIPE_UPPERCASE & " " & ActionParts(2)
                    ElseIf CDbl(ActionParts(1)) = actionObjTypeEnum.actionObjTypeAnnotation Then
                        str = ANNOTATION_UPPERCASE
                    Else
                        Dim jctIndex As Integer = Workspace_Mod.JctIndexFromTag(ActionParts(2))
                        If jctIndex > 0 Then
                            str = JCT_UPPERCASE & " " & ActionParts(2) & "(" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(jctIndex).JctType), "", "", "", "", "", "") & ")"
                        Else
                            str = JCT_UPPERCASE & " " & ActionParts(2) & "(" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(CInt(ActionParts(3))), "", "", "", "", "", "") & ")"
                        End If
                    End If
                Else
                    Dim FirstAction As Boolean = True
                    For Each daction As String In Actions
                        ' Strings containing NumberOfJunctions are clipstrings and are expanded by
                        ' the clipstring reader. No comma is added before that text.
                        If daction.Contains("NumberOfJunctions") Then
                            str &= GetActionObjectSpecificClipStringText(daction)
                            If FirstAction Then FirstAction = False
                            Continue For
                        Else
                            If FirstAction = False Then
                                str &= ", "
                            End If
                            If FirstAction Then FirstAction = False
                        End If
                        ActionParts = daction.Split(PARAM_SEP_TOKEN)
                        Select Case CDbl(ActionParts(1))
                            Case actionObjTypeEnum.actionObjTypeLabel
                                ' A label shows P or J for its owner's type from field 2, followed
                                ' by the owner tag in field 3.
                                str = str & LABEL_UPPERCASE & " " & If(CDbl(ActionParts(2)) = actionObjTypeEnum.actionObjTypePipe, "P", "J") & ActionParts(3)
                            Case actionObjTypeEnum.actionObjTypePipe
                                str = str & PIPE_UPPERCASE & " " & ActionParts(2)
                            Case actionObjTypeEnum.actionObjTypeAnnotation
                                str = str & ANNOTATION_UPPERCASE & " " & ActionParts(2)
                            Case Else
                                Dim jctIndex As Integer = Workspace_Mod.JctIndexFromTag(ActionParts(2))
                                If jctIndex > 0 Then
                                    str = str & JCT_UPPERCASE & " " & ActionParts(2) & " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(GlobalDeclarations.JctObj(jctIndex).JctType), "", "", "", "", "", "") & ")"
                                Else
                                    ' For a missing junction, the type from field 3 is shown only
                                    ' in add sets.
                                    Dim sJunctionType As String = If(ActionSetType = ActionSetTypeEnum.actionSetWkspcAdd, "(" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(CInt(ActionParts(3))), "", "", "", "", "", "") & ")", "")
                                    str = str & JCT_UPPERCASE & " " & ActionParts(2) & sJunctionType
                                End If
                        End Select
                    Next
                End If
                result = str
            Catch ex As Exception
                'There's was a problem
                'Try returning the number of objects
                result = GetActionObjectCountText()
            End Try
        End If
        Return result
    End Function

    ''' <summary>
    ''' Builds the split-pipe caption, pipe tag with junction tag and type. Each field is read from
    ''' fixed positions that depend on ListType. The set must hold at least four actions, because
    ''' the ToArray indexing runs outside the Try blocks.
    ''' </summary>
    Friend Function GetActionSplitPipeText() As String
        Dim prevAction As String
        Dim currAction As String
        Dim pipeTag As String
        Dim jctTag As Integer
        Dim newJctType As Integer

        'See if there needs to be something special
        If ListType = actionListEnum.actionListUndo Then
            'Undo: This junction End Node typed as oldJctType; addjct param has vNode=number of juncts added
            'Add Jct then InsertNewJct then SplitPipeIntoTwoPipes
            prevAction = Actions.ToArray()(3)
            ' On the undo list, index 3 is the fourth-newest action. Its field 1 is a clipstring;
            ' the pipe tag is the first comma field of its third line, split on vbCr.
            currAction = Actions.ToArray()(0)
            Try
                pipeTag = prevAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(2).Split(CChar(","))(0).Trim()
            Catch ex As Exception
                pipeTag = ""
            End Try
            Try
                ' The newest action on the undo list holds the junction tag in field 2 and its
                ' numeric type in field 3. Any parse failure gives tag 0 and type -1.
                jctTag = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(2))
                newJctType = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(3))
            Catch ex As Exception
                jctTag = 0
                newJctType = -1
            End Try
        Else
            'Redo: This junction End Node typed as newJctType; requires insertnewjct as prev action
            'InsertNewJct then SplitPipeIntoTwoPipes then AddJct
            prevAction = Actions.ToArray()(0)
            ' On the redo list the roles swap: the newest action holds the pipe tag in field 2.
            ' The fourth-newest holds a clipstring whose second line gives the junction tag in
            ' comma field 1 and the type name in field 4.
            currAction = Actions.ToArray()(3)
            Try
                pipeTag = prevAction.Split(PARAM_SEP_TOKEN)(2)
            Catch ex As Exception
                pipeTag = ""
            End Try
            Try
                jctTag = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(1).Trim)
                newJctType = ComponentData.GetJctTypeFromName(currAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(4).Trim)
            Catch ex As Exception
                jctTag = 0
                newJctType = -1
            End Try
        End If
        ' A type of 0 or less, including the -1 from a failed parse, drops the bracketed type name
        ' from the caption.
        Return PIPE_UPPERCASE & " " & pipeTag & " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "with", "", "", "", "", "", "") & " " & JCT_UPPERCASE & " " & jctTag & If(newJctType <= 0, "", " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(newJctType), "", "", "", "", "", "") & ")")
    End Function

    ''' <summary>
    ''' Builds the morph caption, old junction with new junction, from the two newest actions. The
    ''' set must hold at least two.
    ''' </summary>
    Friend Function GetActionMorphJctText() As String
        Dim prevAction As String
        Dim currAction As String
        Dim oldJctTag As Integer
        Dim oldJctType As Integer
        Dim newJctTag As Integer
        Dim newJctType As Integer

        'See if there needs to be something special
        If ListType = actionListEnum.actionListUndo Then
            'Undo: The selected junction typed as newJctType
            prevAction = Actions.ToArray()(1)
            ' On the undo list, the second-newest action is a clipstring whose second line gives
            ' the old tag in comma field 1 and the type name in field 4. The newest gives the new
            ' tag and numeric type in fields 2 and 3.
            currAction = Actions.ToArray()(0)
            Try
                oldJctTag = Convert.ToInt32(prevAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(1).Trim)
                oldJctType = ComponentData.GetJctTypeFromName(prevAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(4).Trim)
            Catch ex As Exception
                oldJctTag = 0
                oldJctType = -1
            End Try
            Try
                newJctTag = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(2))
                newJctType = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(3))
            Catch ex As Exception
                newJctTag = 0
                newJctType = -1
            End Try
            ' Each tag that fails to parse shows as 0, and its type is omitted.
            Return JCT_UPPERCASE & " " & oldJctTag & If(oldJctType <= 0, "", " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(oldJctType), "", "", "", "", "", "") & ")") & " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "with", "", "", "", "", "", "") & " " & JCT_UPPERCASE & " " & newJctTag & If(newJctType <= 0, "", " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(newJctType), "", "", "", "", "", "") & ")")
        Else
            'Redo: The selected junction typed as the newjcttype
            prevAction = Actions.ToArray()(0)
            ' On the redo list the layouts swap. The clipstring in the second-newest action now
            ' supplies the new junction, and the newest action's fields 2 and 3 supply the old
            ' one.
            currAction = Actions.ToArray()(1)
            Try
                newJctTag = Convert.ToInt32(currAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(1).Trim)
                newJctType = ComponentData.GetJctTypeFromName(currAction.Split(PARAM_SEP_TOKEN)(1).Split(vbCr)(1).Split(CChar(","))(4).Trim)
            Catch ex As Exception
                newJctTag = 0
                newJctType = -1
            End Try
            Try
                oldJctTag = Convert.ToInt32(prevAction.Split(PARAM_SEP_TOKEN)(2))
                oldJctType = Convert.ToInt32(prevAction.Split(PARAM_SEP_TOKEN)(3))
            Catch ex As Exception
                oldJctTag = 0
                oldJctType = -1
            End Try
            Return JCT_UPPERCASE & " " & oldJctTag & If(oldJctType <= 0, "", " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(oldJctType), "", "", "", "", "", "") & ")") & " " & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupGENERAL, "with", "", "", "", "", "", "") & " " & JCT_UPPERCASE & " " & newJctTag & If(newJctType <= 0, "", " (" & GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(newJctType), "", "", "", "", "", "") & ")")
        End If

    End Function

    Private Function GetActionObjectSpecificClipStringText(ByVal Action As String) As String
        Dim str As String = ""
        Dim FirstAction As Boolean = True
        Dim ActionParts As String() = Action.Split(PARAM_SEP_TOKEN)
        Dim ClipStringLines As String() = ActionParts(1).Split(vbCr)
        ' More than 11 lines falls back to counts. For example, a header, 2 pipes, a marker, 3
        ' junctions and a marker make 8 lines, so they are named.
        If ClipStringLines.Length > 11 Then
            Return GetActionObjectCountText()
        End If
        'Get all the pipes
        Dim CSLcounter As Integer = 1
        ' Each pipe line holds the pipe tag in comma field 0. A missing marker line runs the index
        ' past the array and throws.
        Do Until ClipStringLines(CSLcounter).Contains("NumberOfJunctions")
            Dim PipeTag As Integer = Convert.ToInt32(ClipStringLines(CSLcounter).Split(","c)(0).Trim())
            str = str & If(FirstAction, "", ", ") & PIPE_UPPERCASE & " " & PipeTag
            FirstAction = False
            CSLcounter += 1
        Loop
        'Get all the junctions
        CSLcounter += 1
        Do Until ClipStringLines(CSLcounter).Contains("NumberOfAnnotations")
            ' Junction lines hold the tag in comma field 1 and the type name in field 4.
            Dim JctTag As Integer = Convert.ToInt32(ClipStringLines(CSLcounter).Split(","c)(1).Trim())
            Dim JctType As String = ClipStringLines(CSLcounter).Split(","c)(4).Trim()
            Dim JType As Integer = ComponentData.GetJctTypeFromName(JctType)
            ' A type name that GetJctTypeFromName maps to 0 or less is shown as written rather
            ' than translated.
            str = str & If(FirstAction, "", ", ") & JCT_UPPERCASE & " " & JctTag & " (" & If(JType <= 0, JctType, GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupJCT_TYPE, ComponentData.JunctionTypeText(JType), "", "", "", "", "", "")) & ")"
            FirstAction = False
            CSLcounter += 1
        Loop

        Return str

    End Function

    ''' <summary>
    ''' Captions a group-assignment set as the group name in brackets, followed by either the object
    ''' count or the single object.
    ''' </summary>
    Friend Function GetActionCSGSettingText() As String
        Dim ActionParts As String() = Actions.Peek.Split(PARAM_SEP_TOKEN)
        ' Field 5 is the group name the CSG handler treats as the group after the change. **-1**
        ' is shown as the untranslated text Not in Group.
        Dim GroupName As String = ActionParts(5)
        If GroupName = "**-1**" Then
            GroupName = "Not in Group"
        End If
        If Actions.Count > 1 Then
            Return "(" & GroupName & "): " & GetActionObjectCountText()
        Else
            Dim actionSizingCostObjectType As SizingCostAssignments_UC.sizecostTypeEnum = ActionParts(1)
            ' For a single action, field 2 is the entity tag, shown after the pipe or junction
            ' word.
            Dim actionIndex As Integer = ActionParts(2)
            Dim objectTypeText As String = If(actionSizingCostObjectType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes, PIPE_UPPERCASE & " ", JCT_UPPERCASE & " ")
            Return "(" & GroupName & "): " & objectTypeText & actionIndex
        End If

    End Function

    ''' <summary>
    ''' Captions a sizing-option set from the option in field 4 of the newest action. This is the
    ''' option the size-options handler reads as the one being replaced.
    ''' </summary>
    Friend Function GetActionSizingSettingText() As String
        Dim ActionParts As String() = Actions.Peek.Split(PARAM_SEP_TOKEN)
        Dim ActionSizingCostObjectType As SizingCostAssignments_UC.sizecostTypeEnum = ActionParts(1)
        Dim ActionObjectTypeText As String = Nothing
        ' Option 2 has only one wording. Options 1, 3 and 4 use different wording for pipes and
        ' junctions.
        Select Case CInt(ActionParts(4))
            Case 1
                If ActionSizingCostObjectType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then
                    ActionObjectTypeText = "Automatically Size - Always Include in " & Optimization_Mod.GetSizingCostString(False)
                Else
                    ActionObjectTypeText = "Include in " & Optimization_Mod.GetSizingCostString(False) & " Report and Sizing"
                End If
            Case 2
                ActionObjectTypeText = "Automatically Size - Include in " & Optimization_Mod.GetSizingCostString(False) & " if Size Changes"
            Case 3
                If ActionSizingCostObjectType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then
                    ActionObjectTypeText = "Do Not Size - Include in " & Optimization_Mod.GetSizingCostString(False)
                Else
                    ActionObjectTypeText = "Include in " & Optimization_Mod.GetSizingCostString(False) & " Report Only"
                End If
            Case 4
                If ActionSizingCostObjectType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then
                    ActionObjectTypeText = "Do Not Size - Do Not Include in " & Optimization_Mod.GetSizingCostString(False)
                Else
                    ActionObjectTypeText = "Do Not Include " & Optimization_Mod.GetSizingCostString(False)
                End If
        End Select
        ' The assembled English text is the key for the menu-group language lookup.
        ActionObjectTypeText = GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupMENUS, ActionObjectTypeText, "", "", "", "", "", "")
        ' With more than one action, only counts follow the bracketed option text; otherwise the
        ' single object's word and tag from field 2 follow it.
        If Actions.Count > 1 Then
            Return "(" & ActionObjectTypeText & "): " & GetActionObjectCountText()
        Else
            Dim ActionIndex As Integer = ActionParts(2)
            Dim objectTypeText As String = If(ActionSizingCostObjectType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes, PIPE_UPPERCASE & " ", JCT_UPPERCASE & " ")
            Return "(" & ActionObjectTypeText & "): " & objectTypeText & ActionIndex
        End If

    End Function

    ''' <summary>
    ''' Shows field 1 then field 2. The tag-change handlers read these as the number to set and the
    ''' number to look up.
    ''' </summary>
    Friend Function GetActionChangeTagText()
        Dim ActionParts As String() = Actions.Peek.Split(PARAM_SEP_TOKEN)
        Return "From " & ActionParts(1) & " to " & ActionParts(2)
    End Function
    ''' <summary>
    ''' Localized label naming the set type. The two sizing types end with a space instead of a
    ''' colon, and their object captions begin with a bracket. Any type not listed is labelled
    ''' Unknown Action.
    ''' </summary>
    Friend Function GetActionSetTypeText() As String
        Select Case ActionSetType
            Case ActionSetTypeEnum.actionSetCSGSetting
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Set Common Size Group", "", "", "", "", "", "") & " "
            Case ActionSetTypeEnum.actionSetSizeOptions
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Set Sizing Option", "", "", "", "", "", "") & " "
            Case ActionSetTypeEnum.actionSetWkspcMovement
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Workspace Movement", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetWkspcAdd
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Workspace Add", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetWkspcDelete
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Workspace Delete", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetWkspcAnnotResize
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Annotation Resized", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetPipeSplit
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Split Pipe", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetJctMorph
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Morph Junction", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetPipeAddVertex
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Add Pipe Segment", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetPipeRemoveVertex
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Remove Pipe Segment", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetCut
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Cut Selection", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetPaste
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Paste Selection", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetRotateSelLeft
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Rotate Selection Left", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetRotateSelRight
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Rotate Selection Right", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetAlignPipesJcts
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Align Pipes and Junctions", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetAlignPipes
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Align Pipes", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetAlignJcts
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Align Junctions", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetMakeOrthog
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Make Orthogonal", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetRotateIconLeft
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Rotate Icon Left", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetRotateIconRight
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Rotate Icon Right", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetReverseFlow
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Reverse Flow Direction", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetRenumber
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Renumber", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetLockObject
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Lock Object", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetFlipVertex
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Flip Vertex", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetMoveToParent
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Move to Parent", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetWkspcScaleFlip
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Scale/Flip", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetSplitPipeIntermediateElev
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Split Pipe Intermediate Elevations", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetJoinPipesJcts
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Join Pipes/Jcts", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetSnapToGrid
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Snap to Grid", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetPipeTagChanged
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Change Pipe Number", "", "", "", "", "", "") & ": "
            Case ActionSetTypeEnum.actionSetJctTagChanged
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Change Junction Number", "", "", "", "", "", "") & ": "
            Case Else
                Return GlobalDeclarations.LanguageObj.GetLangString(GlobalDeclarations.LangGroupEnum.langgroupUNDO, "Unknown Action", "", "", "", "", "", "") & ": "
        End Select
    End Function

End Class
