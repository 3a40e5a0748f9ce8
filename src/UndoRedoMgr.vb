''' <summary>
''' Keeps separate undo and redo stacks for the workspace and sizing archetypes; the last element of
''' each list is the top. Edits are recorded as encoded strings into one live ActionSet, which is
''' stored when finalized.
''' </summary>
Friend Class UndoRedoMgr

    ''' <summary>
    ''' The one live set, shared by both archetypes. Actions from the AddAction_ calls accumulate
    ''' here until FinalizeUndoSet or FinalizeRedoSet stores it, or until it is erased.
    ''' </summary>
    Private LocalActionSet As ActionSet
    Private UndoListDictionary As New Dictionary(Of actionListArchetypeEnum, List(Of ActionSet))
    Private RedoListDictionary As New Dictionary(Of actionListArchetypeEnum, List(Of ActionSet))
    ''' <summary>
    ''' Applies to undo lists only; redo lists are not trimmed.
    ''' </summary>
    Const UndoSetCapacity As Integer = 50
    ''' <summary>
    ''' Four nested separators: PARAM between fields, POINTSET between point pairs, POINT between
    ''' the two points of a pair, and COMPONENT between X and Y or between sub-values.
    ''' </summary>
    Const PARAM_SEP_TOKEN = "║"
    Const COMPONENT_SEP_TOKEN = "┴"
    Const POINT_SEP_TOKEN = "╫"
    Const POINTSET_SEP_TOKEN = "│"
    Public Sub New()
        ' Every archetype needs an entry in both dictionaries. Apart from NumUndoSets and
        ' NumRedoSets, members index the dictionaries directly, and a missing key throws
        ' KeyNotFoundException.
        UndoListDictionary.Add(actionListArchetypeEnum.listArchetypeWorkspace, New List(Of ActionSet))
        UndoListDictionary.Add(actionListArchetypeEnum.listArchetypeSizing, New List(Of ActionSet))
        RedoListDictionary.Add(actionListArchetypeEnum.listArchetypeWorkspace, New List(Of ActionSet))
        RedoListDictionary.Add(actionListArchetypeEnum.listArchetypeSizing, New List(Of ActionSet))
    End Sub
#Region "Undo"
    '**********************************************************************************************
    'Build and save collections of undo actions
    '**********************************************************************************************
    'CRITERIA FOR UNDO SAVES:
    '   WORKSPACE PANE: Add/delete junction, add/delete pipe, move pipes/junctions, resize annotations, lock/unlock any object,
    '       select/rotate/flip/resize group, select/mirror+flip group, renumber, reverse flow including tanks, add/remove pipe vertex,
    '       select/align junctions/pipes, pipe segment (parallel pipe), rotate junction icons, make pipe orthogonal
    '   FEASIBILITY SIZING WINDOW: change feasibility constraints, apply multiple constraints to groups, change table-based cost chart
    '   CAPCOST ESTIMATION WINDOW: change project-general, unit, and site cost variables
    '   OPTIMIZATION WINDOW: Sizing group assignment, size options assignment
    '       not saved: vary options spreadsheet, vary rehabilitatio count/design dates, run optimization, rerun fixed pipe sizes
    '**********************************************************************************************
    Friend Function NumUndoSets(ByVal ListArchetype As actionListArchetypeEnum) As Integer
        ' Returns 0 for an archetype without an entry instead of throwing.
        If UndoListDictionary.ContainsKey(ListArchetype) Then Return UndoListDictionary(ListArchetype).Count Else Return 0
    End Function
    Friend Sub RemoveTopUndoActionSet(ByVal ListArchetype As actionListArchetypeEnum)
        ' Drops the newest set without replaying it; an empty list is left as it is.
        If UndoListDictionary(ListArchetype).Count > 0 Then UndoListDictionary(ListArchetype).RemoveAt(UndoListDictionary(ListArchetype).Count - 1)
    End Sub
    Friend Sub ClearUndoList(ByVal ListArchetype As actionListArchetypeEnum)
        If Not LocalActionSet Is Nothing Then
            ' The live set is dropped only if it belongs to the archetype being cleared. A live
            ' set of the other archetype survives.
            If LocalActionSet.ActionSetArchetype = ListArchetype Then LocalActionSet = Nothing
        End If
        UndoListDictionary(ListArchetype).Clear()
    End Sub
    Friend Function FinalizeUndoSet(Optional ByVal FromRedoList As Boolean = False) As Boolean
        ' With no live set this exits at once: the redo lists are kept and the menus are not
        ' refreshed.
        If LocalActionSet Is Nothing Then Exit Function
        If LocalActionSet.NumActions > 0 Then
            'ADD TO UNDO COLLECTION 
            Dim UndoRedoType As actionListArchetypeEnum
            ' For these two set types NumPipes is lowered by one before storing. The live set is
            ' cleared right after, so the decrement happens once per stored set.
            If LocalActionSet.ActionSetType = ActionSetTypeEnum.actionSetSplitPipeIntermediateElev _
                    Or LocalActionSet.ActionSetType = ActionSetTypeEnum.actionSetJoinPipesJcts Then
                LocalActionSet.NumPipes -= 1 'This no longer applicable and listed as multiple pipe changes
            End If
            LocalActionSet.ListType = actionListEnum.actionListUndo 'set to AddActionSetToUndoRedoList() works both on undo/redo actions
            UndoRedoType = AddActionSetToUndoRedoList(actionListEnum.actionListUndo, LocalActionSet)
        End If
        ' Cleared even when it held no actions, so an empty set is dropped without reaching either
        ' list.
        LocalActionSet = Nothing 'erase action and action set

        If FORMMenus.PrimaryWindowActive = PrimaryWindowEnum.SIZING_WINDOW Then ChangeMenus(6)
        ' ClearAllLists empties the redo lists of both archetypes, not only the one this set
        ' belongs to. A finalize coming from a redo replay passes True, so the remaining redo
        ' steps survive.
        If Not FromRedoList Then ClearAllLists(actionListEnum.actionListRedo) 'Action added to undo, therefore the redo list is cleared,...
        ' Menus are refreshed for the workspace archetype only, even when the stored set went to
        ' the sizing list.
        LoadUndoRedoMenus(FORMMenus.tb_Workspace_Undo, FORMMenus.ts_Undo, FORMMenus.tb_Workspace_Redo, FORMMenus.ts_Redo, actionListArchetypeEnum.listArchetypeWorkspace) 'but only in the workspace list
    End Function
    ''' <summary>
    ''' Pops and replays up to NumActionSetsToUndo sets from the top of the chosen list. The redo
    ''' entry is not WorkingUndoSet itself. It is whatever ProcessActions recorded into the live
    ''' set, so a replay that records nothing adds no redo entry. NumActionSetsToUndo must not
    ''' exceed NumUndoSets: once the list is empty, Item(Count - 1) is read with index -1 and
    ''' throws. Returns the ProcessActions result of the last set, or 0 when the list is empty or a
    ''' Nothing entry is met.
    ''' </summary>
    Friend Function UndoActionSet(ByVal ListArchetype As actionListArchetypeEnum, Optional ByVal NumActionSetsToUndo As Integer = 1, Optional ByVal RevertingRedo As Boolean = False, Optional ByVal AddToRedoList As Boolean = True) As Integer
        Dim WorkingUndoSet As ActionSet
        If UndoListDictionary(ListArchetype).Count = 0 Then Return 0

        'Notes to this procedure
        'AddToRedoList parameter is True for tapping an undo, but False if the undo was at the end of an interrupted redo OR when a Redo is called
        'RevertingRedo parameter is used during a Workspace_Undo and is used to determine if a clear output handler was thrown and whether the redo button is disabled in which case the warning is skipped since this is expected from the clear output

        '------setup to pass over a possible solve call
        'solve prior to creating first archive so any solve (which moves objects) is not part of the move action
        'setting this flag tells the screen painting to use fixed size objects ( not scalable) since it causes a lag to scale the objects
        'this makes sense because this done only once and not on every pass
        WorkspaceComparer.BuildDiagramRepresentation(False) 'This ensures the comparer is set to the active diagram for undo/redo processing, no save occurs
        ' Set once before the batch and cleared only on the last pass, so output clearing stays
        ' suppressed for every set in between. The Nothing return inside the loop leaves it set.
        SuppressClearOutput = True
        '-------------------------------------------------------------

        For ii As Integer = 1 To NumActionSetsToUndo
            ' The set is removed before it is processed, so it is gone from the undo list even if
            ' processing fails.
            WorkingUndoSet = UndoListDictionary(ListArchetype).Item(UndoListDictionary(ListArchetype).Count - 1)
            UndoListDictionary(ListArchetype).RemoveAt(UndoListDictionary(ListArchetype).Count - 1) 'Remove the undo from the undo stack
            ' A Nothing entry stops the batch with 0 after it has been popped.
            If WorkingUndoSet Is Nothing Then Return 0

            'Process a possible cost/org message on Undo or Redo Workspace Changes
            If FORMMenus.PrimaryWindowActive = PrimaryWindowEnum.SIZING_WINDOW Then ChangeMenus(6) 'Skip any org msgs

            'If junction movements were present, execute them before pipe actions and the alignment action since it's based on pipe depth elevations and vertex positions
            'which do not need adjustment for junctions moving in the ordering
            If ActionSetsToProcessJctsFirst.Contains(WorkingUndoSet.ActionSetType) Then WorkingUndoSet.OrderAllJctMovementsToBeFirst()
            '----------------------------------------------------------------------------
            'PROCESS THE UNDO ACTION SET
            Dim RetVal As Integer = WorkingUndoSet.ProcessActions()
            '-----------------------------------------------------------------------------

            '-----------------------------------------------------------------------------
            'POST ACTION-PROCESSING CLEANUP 
            PostActionCleanup(WorkingUndoSet)
            '-----------------------------------------------------------------------------

            'PLACE UNDO INTO THE REDO (engine call is False since no reversal in recording an "r" for "redo" is called for here)
            'ActionSetLive gets finalized and saved to the redo collection
            If AddToRedoList Then FinalizeRedoSet() Else EraseLiveActionSet()

            ' Clear-output handling and the flag reset run once, after the last set.
            ' CheckForClearOutput is given the batch count and the opposite list.
            If ii = NumActionSetsToUndo Then
                If Not RevertingRedo Then CheckForClearOutput(ListArchetype, NumActionSetsToUndo, actionListEnum.actionListRedo)
                '----------- Reset flag so painting is done on demand-------------
                SuppressClearOutput = False
                '--------------------------------------------------------------------
                Return RetVal
            End If
        Next ii
        ' Reached only when NumActionSetsToUndo is below 1: nothing is replayed and
        ' SuppressClearOutput is left True.
        Return 0
    End Function
#End Region
#Region "Redo"
    '**********************************************************************************************
    'Build and save collections of redo actions
    '**********************************************************************************************
    Friend Function NumRedoSets(ByVal ListArchetype As actionListArchetypeEnum) As Integer
        If RedoListDictionary.ContainsKey(ListArchetype) Then Return RedoListDictionary(ListArchetype).Count Else Return 0
    End Function
    Friend Sub RemoveTopRedoActionSet(ByVal ListArchetype As actionListArchetypeEnum)
        If RedoListDictionary(ListArchetype).Count > 0 Then RedoListDictionary(ListArchetype).RemoveAt(RedoListDictionary(ListArchetype).Count - 1)
    End Sub
    Friend Sub ClearRedoList(ByVal ListArchetype As actionListArchetypeEnum)
        If Not LocalActionSet Is Nothing Then
            If LocalActionSet.ActionSetArchetype = ListArchetype Then LocalActionSet = Nothing
        End If
        RedoListDictionary(ListArchetype).Clear()
    End Sub
    ''' <summary>
    ''' Stores the live set on the redo list. Unlike FinalizeUndoSet, it neither caps the list nor
    ''' clears the other list.
    ''' </summary>
    Friend Function FinalizeRedoSet() As Boolean
        If LocalActionSet Is Nothing Then Exit Function
        If LocalActionSet.NumActions > 0 Then
            Dim UndoRedoType As actionListArchetypeEnum
            If LocalActionSet.ActionSetType = ActionSetTypeEnum.actionSetSplitPipeIntermediateElev _
                    Or LocalActionSet.ActionSetType = ActionSetTypeEnum.actionSetJoinPipesJcts Then
                LocalActionSet.NumPipes -= 1 'This no longer applicable and listed as multiple pipe changes
            End If
            LocalActionSet.ListType = actionListEnum.actionListRedo 'set to AddActionSetToUndoRedoList() works both on undo/redo actions
            UndoRedoType = AddActionSetToUndoRedoList(actionListEnum.actionListRedo, LocalActionSet)
        End If
        ' Cleared even when it held no actions.
        LocalActionSet = Nothing 'erase the live action set

        'Change status strip info for the workbook 
        If FORMMenus.PrimaryWindowActive = PrimaryWindowEnum.SIZING_WINDOW Then ChangeMenus(6)
        LoadUndoRedoMenus(FORMMenus.tb_Workspace_Undo, FORMMenus.ts_Undo, FORMMenus.tb_Workspace_Redo, FORMMenus.ts_Redo, actionListArchetypeEnum.listArchetypeWorkspace) 'trigger on changes in workspace

    End Function
    ''' <summary>
    ''' Mirror of UndoActionSet. Each replay is stored back as an undo through
    ''' FinalizeUndoSet(True), which keeps the remaining redo sets, and there is no option to skip
    ''' that step. NumRedoSets must be at least NumActionSetsToRedo, or Item(Count - 1) throws once
    ''' the list is empty.
    ''' </summary>
    Friend Function RedoActionSet(ByVal ListArchetype As actionListArchetypeEnum, Optional ByVal NumActionSetsToRedo As Integer = 1, Optional ByVal RevertingUndo As Boolean = False) As Integer
        Dim WorkingRedoSet As ActionSet
        If RedoListDictionary(ListArchetype).Count = 0 Then Return 0

        'Notes to this procedure
        'RevertingUndo is used during a Workspace_Redo and is used to determine if a clear output handler was thrown and whether the undo button is disabled in which case the warning is skipped since this is expected from the clear output

        '------setup to pass over a possible solve call
        'solve prior to creating first archive so any solve (which moves objects) is not part of the move action
        'setting this flag tells the screen painting to use fixed size objects ( not scalable) since it causes a lag to scale the objects
        'this makes sense because this done only once and not on every pass
        WorkspaceComparer.BuildDiagramRepresentation(False) 'This ensures the comparer is set to the active diagram for redo processing, no save occurs
        SuppressClearOutput = True 'Pass over possible clear output calls until executed
        '-------------------------------------------------------------

        For ii As Integer = 1 To NumActionSetsToRedo
            ' Removed before processing, as in UndoActionSet.
            WorkingRedoSet = RedoListDictionary(ListArchetype).Item(RedoListDictionary(ListArchetype).Count - 1)
            RedoListDictionary(ListArchetype).RemoveAt(RedoListDictionary(ListArchetype).Count - 1) 'Remove the redo from the redo stack
            If WorkingRedoSet Is Nothing Then Return 0

            'Process a possible cost/org message on Undo or Redo Workspace Changes
            If FORMMenus.PrimaryWindowActive = PrimaryWindowEnum.SIZING_WINDOW Then ChangeMenus(6) 'Skip any org msgs

            'If junction movements were present, execute them before pipe actions and the alignment action since it's based on pipe depth elevations and vertex positions
            'which do not need adjustment for junctions moving in the ordering
            If UndoRedoMgr.ActionSetsToProcessJctsFirst.Contains(WorkingRedoSet.ActionSetType) Then WorkingRedoSet.OrderAllJctMovementsToBeFirst()

            'PROCESS THE REDO ACTION SET
            Dim RetVal As Integer = WorkingRedoSet.ProcessActions()

            'POST ACTION-PROCESSING CLEANUP 
            PostActionCleanup(WorkingRedoSet)
            'PLACE REDO (ENGINE CALL IS TRUE SINCE ACTION IS A REVERSAL TO PREVIOUSLY REVERSED IS A 'r' ADDED TO THE ORIGINAL 'Rec' LINE)
            'ActionSetLive gets finalized and saved to the undo collection
            FinalizeUndoSet(True)

            ' Runs once after the last set, passing the undo list as the opposite list.
            If ii = NumActionSetsToRedo Then
                If Not RevertingUndo Then CheckForClearOutput(ListArchetype, NumActionSetsToRedo, actionListEnum.actionListUndo)
                '----------- Reset flag so painting is done on demand-------------
                SuppressClearOutput = False
                '--------------------------------------------------------------------
                Return RetVal
            End If
        Next ii
        ' Reached only when NumActionSetsToRedo is below 1, with SuppressClearOutput left True.
        Return 0
    End Function
#End Region
#Region "Shared Fields"
    'This list used when re-processing a redo/undo list
    'Certain actions such as pipe moves do not depend upon jct moves that could happen at any order since a jct move redundant to a pipe move is already recorded as a pipe move
    'There are several action types where this is not the case, such as pipe alignment to a hor/vert, rotate icon, etc.
    Friend Shared ActionSetsToProcessJctsFirst As New List(Of ActionSetTypeEnum)(New ActionSetTypeEnum() {ActionSetTypeEnum.actionSetPipeAddVertex,
                                                                                                    ActionSetTypeEnum.actionSetRotateSelLeft,
                                                                                                    ActionSetTypeEnum.actionSetRotateSelRight,
                                                                                                    ActionSetTypeEnum.actionSetAlignPipesJcts,
                                                                                                    ActionSetTypeEnum.actionSetMakeOrthog,
                                                                                                    ActionSetTypeEnum.actionSetMoveToParent,
                                                                                                    ActionSetTypeEnum.actionSetWkspcScaleFlip})
#End Region
#Region "Action Set Processing"
    '**********************************************************************************************
    'If redo or undo worked directly on the workspace (such as a move of an iconline, deleting a pipe, an addition, add a vertex, etc), 
    'a regeneration of the tree is required since the Undo/Redo processing executes code
    'that directly alters the workspace data. A Redo/Undo in the workbooks does not needs a regeneration since screen redraws get updated from the workbook in
    'ViewPipeUpdate() and ViewJunctionUpdate called from the workbook undo change code.
    '**********************************************************************************************
    Private Sub PostActionCleanup(ByVal WorkingUndoSet As ActionSet)
        ' Types absent from both cases, such as lock, flip vertex, add or remove vertex, and tag
        ' changes, get no cleanup after replay.
        Select Case WorkingUndoSet.ActionSetType
            Case ActionSetTypeEnum.actionSetWkspcMovement, ActionSetTypeEnum.actionSetWkspcAdd, ActionSetTypeEnum.actionSetWkspcDelete, ActionSetTypeEnum.actionSetRenumber,
                ActionSetTypeEnum.actionSetReverseFlow, ActionSetTypeEnum.actionSetCut, ActionSetTypeEnum.actionSetPaste, ActionSetTypeEnum.actionSetRotateSelLeft, ActionSetTypeEnum.actionSetRotateSelRight,
                ActionSetTypeEnum.actionSetAlignPipesJcts, ActionSetTypeEnum.actionSetAlignPipes, ActionSetTypeEnum.actionSetAlignJcts, ActionSetTypeEnum.actionSetMakeOrthog, ActionSetTypeEnum.actionSetPipeSplit,
                ActionSetTypeEnum.actionSetJctMorph, ActionSetTypeEnum.actionSetMoveToParent, ActionSetTypeEnum.actionSetWkspcScaleFlip
                '*********************************************************************************************************************
                'NOTES: When tagging an object on undo/redo such is done only after an undo/redo that would change pipe routings 
                '(Move Junction, pipe vertex add, delete, or reposition...even annotations, renumbering, icon rotations, etc. do not require re-routing), 
                'the depth analysis and the forms holding the analysis information need to be updated.
                '*********************************************************************************************************************
                ModelChangeEffect(-1, False, False)
                AutoConnectAll(False, False)
                SetModelStatus(False, False, True)
                FORMMDI.UpdateStatusBarObjectInfo(True, False)
                UpdateWorkspaceLabels(0)
            ' Sizing sets only call SetOptControlStatus; the workspace model is not touched.
            Case ActionSetTypeEnum.actionSetCSGSetting, ActionSetTypeEnum.actionSetSizeOptions
                SetOptControlStatus()
        End Select
    End Sub
#End Region
#Region "Action Set Support Functions"
    Private Function AddActionSetToUndoRedoList(ByVal ListType As actionListEnum, ByVal WorkingUndoSet As ActionSet) As actionListArchetypeEnum
        Dim UndoRedoType As actionListArchetypeEnum
        ' Only CSG settings and size options go to the sizing list. Every other set type,
        ' undefined included, goes to the workspace list. PostActionCleanup uses the same split,
        ' so a new sizing type belongs in both places.
        Select Case WorkingUndoSet.ActionSetType
            Case ActionSetTypeEnum.actionSetCSGSetting, ActionSetTypeEnum.actionSetSizeOptions
                UndoRedoType = actionListArchetypeEnum.listArchetypeSizing
            Case Else
                UndoRedoType = actionListArchetypeEnum.listArchetypeWorkspace
        End Select
        If ListType = actionListEnum.actionListUndo Then
            ' Only the undo list is capped. At 50 entries the oldest (index 0) is dropped before
            ' the new set is pushed, so the 51st edit discards the first and the count stays at
            ' 50.
            If UndoListDictionary(UndoRedoType).Count >= UndoSetCapacity Then UndoListDictionary(UndoRedoType).RemoveAt(0) 'disallow infinitly growing sizeof
            UndoListDictionary(UndoRedoType).Add(WorkingUndoSet)
        Else
            RedoListDictionary(UndoRedoType).Add(WorkingUndoSet)
        End If
    End Function
    Private Sub ClearAllLists(ByVal ListType As actionListEnum)
        ' Walks the enum by value from Workspace to Sizing, which relies on these being its first
        ' and last members. A new archetype must also be registered in the constructor.
        For UndoRedoType As actionListArchetypeEnum = actionListArchetypeEnum.listArchetypeWorkspace To actionListArchetypeEnum.listArchetypeSizing
            If ListType = actionListEnum.actionListUndo Then UndoListDictionary(UndoRedoType).Clear() Else RedoListDictionary(UndoRedoType).Clear()
        Next UndoRedoType
    End Sub
    '*********************************************************************************************************
    'LocalActionSet is a live set and persists in order for mulitple actions to be built into one undo item.
    'To end a set (such as mouse up after any move), itd get added to the undo list and the LocalActionSet get erased
    'With the next action, in BuildAction, if the LocalActionSet is erased, a new one starts
    '*********************************************************************************************************
    Friend Function LiveActionSetExists() As Boolean
        Return Not LocalActionSet Is Nothing
    End Function
    Friend Sub EraseLiveActionSet()
        ' Used after an undo that is not kept on the redo list, so whatever the replay recorded is
        ' discarded.
        LocalActionSet = Nothing 'erase the live action set
    End Sub
    Private Sub AddActionToActionSet(ByVal ActionString As String, ByVal ActionSetType As ActionSetTypeEnum)
        ' A new live set starts with the first action after the previous one was stored or erased.
        If LocalActionSet Is Nothing Then LocalActionSet = New ActionSet
        LocalActionSet.CreateAction(ActionString)
        SetActionSetType(ActionSetType)
    End Sub
#End Region
#Region "Action Set Building"
    '*********************************************************************************************************
    'ACTION STRING INFORMATION FORMAT:  
    '   'token can be occurring once indicates a single value, encapsulated by no parenthesis
    '   'token can be occurring N times, encapsulated by parenthesis
    '   Incrementing token within a set of parenthesis means element 1 to and end element N
    'CSG SETTING = 
    '       {Group Level 0} is the archetype number: 0,...n : 1 to move all groups
    '       {Group Level 1} is PeCSGi (or Jt) ±2xi,2yi,2xf,2yf (repeat)information
    '               i indicates the multiplicity of the pipe, or each jre/info set
    '       so: {Group level 0}║{PePeJt}║{i}║{Pe}║{rPrevCSGi}║{PrevCSGName}║{I}║{rNewCSGi}║{NewCSGName}
    '           This would be  "1║0║1║2║1+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7£247+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7"
    'SIZE OPTIONS = 
    '       {Group Level 0} is the archetype number 0,1,...n for a single group
    '       {Group Level 1}
    'CSG MCG SETTING = 
    '       {Group Level 0} is the archetype number: 0,...n : 1 to move all groups
    '       {Group Level 1} is PeCSGi (or Jt) ±2xi,2yi,2xf,2yf (repeat)information
    '               i indicates the multiplicity of the pipe, or each jre/info set
    '       so: {Group level 0}║{PePeJt}║{i}║{Pe}║{rPrevCSGi}║{PrevCSGName}║{I}║{rNewCSGi}║{NewCSGName}
    '           This would be  "1║0║1║2║1+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7£247+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7"
    'WKSPC MOVEMENT = 
    '       {GroupLevel 0} is the archetype number 0 to move a single group
    '       {Group Level 1} is a PeJt
    '               Pe has a final ± to denote downstream ampersand
    '       {Group level 1} represents Pe(s) or Jt(s) (x,y) points of previous position then subsequent position
    '           '   This would then result in   "0║2║1+1437£241+1438£243 + Depth Information and Jct Information"
    'WKSPCADD = 
    '       {0} is the archetype number 0 for a single group
    '       {1} is 0 for pipe; 1 for Jct
    '       {2} to use a semicolon
    '       {3} is the pipe tag/jct type (from Jtype variable)
    '       {4} is a jct set of values such as ±2xi,2yi,2xf,2yf (repeat)information
    '           '   This would then result in   "0║2║0;+1437£241+1438£243"
    '              This would then result in   "0║2║0;+1437£241+1438£243" separator are all 
    '                                          seperator is "1" for a Jct object with ";2"  
    'WKSPCDELETE = 
    '       {0} is the archetype number 0 for a single group
    '       {1} tags go here that are being deleted as a group action
    'WORKSPACE ANNOTATION RESIZE
    '       {Group Level 0} is the archetype number 0 for a single group
    '       {Group Level 1} is a single annotation object's old width and height and then new width and height
    'PIPE SEGMENTS CHANGED
    '       {0} is the archetype number: 0 for a single grouping
    '       {1} is the pipe tag that is to have it's segment number changed
    '       {2} is the translated segment action for the Segment writes, 1 (equal to true) = corner is at l1 or c1; 0 (equal to false) would be c2 corner
    '               note the SegementAction is not the predetermined state but either (l1 goes to true; l2 goes to false; c1 goes to True, c2 goes to False)
    '               the change in state is used to execute/determine the m variables to change and need to match the id of the call after encoding
    'RENUMBER = 
    '       {0} is the archetype number 0 for a single group
    '       {1} is the build element of repeating sets of objecttype (pipe, jct), old tag, and new tag
    'REVERSE FLOW = 
    '       {0} is the archetype for 0 group
    '       {1} is the tag of the object 
    '       {n} repeat {1} for each object
    'FLIP VERTEX = 
    '       {0} is the archetype for a group 'archetype not needed here since flip occured on one pipe ata  time
    '       {1} is a PeJt with  a final ± to denote downstream ampersand
    '       {1} represents Pe(s) or Jt(s) (x,y) points in order that they were moved in a flip vertex operation
    'LOCK OBJECT = 
    '       {0} is the archetype for 0 group: 13.1 : 1 to move all groups
    '       {1} is the state of lock, 1 for locked, 0 for unlocked
    'CUT/PASTE ACTION = 
    '13.12: Cut/Paste is done in only in work order nad can be managed entirely by Workspace_Mod.CutPipes() and Workspace_Mod.PastePipes() functions that can call
    '       These functions can call Action = WorkspaceDelete, WorkspaceAdd, WorkspaceMovement
    '13.18 PIPE ALIGNMENT TO PIPE: possibilities are pipes get moved to align with a jct or pipe, jct moves, neither if both connecting pipes are parallel (neighbors present)
    '           a) When connected pipes and jct are moved: a group action of the allowed two pipe moves and the allowed one jct move recordings
    '               WorkspaceMovement where 0 is group ID and the result is: 0║2║2+1437£241+1439£242+1457£219+1459£214+1462£208+1462£208+1462£208+1462£208+2+1437£241+1439£242+1462£208+1462£208+1462£208
    '           b) When one pipe moves but only the one jct is ALIGNed with: a group action of the allowed single pipe move and the jct move recorded
    '               then the action is to be used as any Workspace_Movement action would be to undo (use {a) to move the pipe and then to move the jct using {a) but drops the jct entry
    '           c) With no pipes moved and only a junction moved, the action is to be
    '               {Group Level 0} is the archetype for 0 group
    '               {Group Level 1} is a PeCSGi (or Jt) information ±2xi,2yi,2xf,2yf (repeat)information
    '   13.19 JOIN TO HORIZONTAL/VERTICAL ACTION: possibilities are pipes get moved to align with hor or ver, jct gets moved to hort or vert
    '           , both pipes and jct are aligned with hor or very, a jct was already alinged but the pipes are improved and aligned to that hor/vert
    '   13.20 ALIGN HORIZONTAL/VERTICAL ACTION: possiblities are pair of pipes in which one pipe moves or both of the pair move only
    'ANNOTATION MOVEMENT = 
    '       {Group Level 0} is the archetype for a single annotation grouping for now: 13.1: 1 to move all groups
    '       {Group Level 1} is the annotation index and the subsequent x±y delta
    'ROTATE ICON = 
    '       {Group Level 0} is the archetype number: 0,...n : 1 to move all groups
    '       {Group Level 1} is int(s) of the selected indexe(s)
    '           This would then result in "0║2║2+1446£131,2,3+1460£280"
    'PARAMETER UPDATES THAT RESULT IN A PIPE DIAMETER CHANGE AS WELL AS A JUNCTION ASSOCIATED COST
    'SIZE OPTIONS = 
    '       {Group Level 0} is the action ID (another market nuemric lock)
    '       {Group Level 1} is PeSOi, or JtSOi where i is the pipe multipliciity, ±x1,y1,x2,y2 (repeat) any point information (single point lists are allowed)
    '               in form Pe(i)SO(I)/26+Pe(i)SO(I+1)/26........
    '       so: {Group level 0}║{PeSOo}║{i}║{SOo}
    'SPLIT PIPE INTERMEDIATE ELEVATION = 
    '        {Group Level 0} is the archetype number: 0,...n : 1 to move all groups
    '       {Group Level 1} is PeCSGi (or Jt) ±2xi,2yi,2xf,2yf (repeat)information
    '               i indicates the multiplicity of the pipe, or each jre/info set
    '       so: {Group level 0}║{Pe}║{i}║{Pe}║{rPrevCSGi}║{PrevCSGName}║{I}║{rNewCSGi}║{NewCSGName}
    '           This would be  "1║0║1║2║1+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7£247+1437£241+1437±241,2,3,4,5,6,7,8,9+2,3,4,5,6,7+2,3,4,5,6,7"
    'ADD VERTEX:  Each vertex addition or move is considered a move for an undo recording
    '        it can include a Pe or Pe/Jt flip for the first or last list respectively
    '       {Group Level 0} is archetype number, not relevent but a 0.
    '       {Group Level 1} is information for all vertices moved: subgroup here is upto 3 points
    'JUNCTION MORPH 1 RESULTING IN WORKSPACE MOVEMENT FOR JUNCTION PARENT AND ASSOCIATED PIPES 
    '       'Same as workspace movement
    'MOVE TO PARENT JUNCTION ACTION (was Connect True Multiple SECTION FOR SINGLE PIPE REPLACE FOR MOVE TO PARENT JUNCTION ACTION)
    '        {Group Level 0} is archetype: not used but 0
    '        {Group Level 1} is PeCSGi (or Jt) ±2xi,2yi,2xf,2yf (repeat)information
    'WORKSPACE SCALE FLIP
    '           {Group level 0} if Archetype 0 (no group is involved)
    '           {Group Level 0} is PeJt ±2xi,2yi,2xf,2yf (repeat)information for pipes and Jct.
    'COPY TO CLIBOARD - Same as delete above minus classification 4


    '*********************************************************************************************************
    Friend Enum actiontypeEnum
        ''' <summary>
        ''' The literals 0 and 1 written by AddAction_CSGMCGSetting and AddAction_SizeOptions stand
        ''' for the first two members, so the members must keep their order.
        ''' </summary>
        actiontypeCSGSetting
        actiontypeSizeOptions
        actiontypeWkspcMovement
        actiontypeWkspcAdd
        actiontypeWkspcDelete
        actiontypePipeSegmentsChanged
        actiontypeRotateIcon
        actiontypeRenumber
        actiontypeReverseFlow
        actiontypeFlipVertex
        actiontypeLockObject
        actiontypeObjsSnapped
        actiontypeJctTagChanged
        actiontypePipeTagChanged
    End Enum
    ''' <summary>
    ''' Order must match the literal kinds 0, 1 and 2 written by the pipe, junction and annotation
    ''' movement builders.
    ''' </summary>
    Friend Enum actionObjTypeEnum
        actionObjTypePipe
        actionObjTypeJct
        actionObjTypeAnnotation
        actionObjTypeLabel
    End Enum
    ''' <summary>
    ''' actionSetUndefined marks a live set with no type yet; SetActionSetType replaces only that
    ''' value.
    ''' </summary>
    Friend Enum ActionSetTypeEnum
        actionSetUndefined
        actionSetCSGSetting
        actionSetSizeOptions
        actionSetWkspcMovement
        actionSetWkspcAdd
        actionSetWkspcDelete
        actionSetWkspcAnnotResize
        actionSetRenumber
        actionSetReverseFlow
        actionSetFlipVertex
        actionSetLockObject
        actionSetPipeAddVertex
        actionSetPipeRemoveVertex
        actionSetCut
        actionSetPaste
        actionSetRotateSelLeft
        actionSetRotateSelRight
        actionSetAlignPipesJcts
        actionSetAlignPipes
        actionSetAlignJcts
        actionSetMakeOrthog
        actionSetRotateIconLeft
        actionSetRotateIconRight
        actionSetPipeSplit
        actionSetJctMorph
        actionSetMoveToParent
        actionSetWkspcScaleFlip
        actionSetSplitPipeIntermediateElev
        actionSetJoinPipesJcts
        actionSetSnapToGrid
        actionSetObjsSnappedToGrid
        actionSetJctTagChanged
        actionSetPipeTagChanged
    End Enum
    Friend Enum actionRotateIconDirectionEnum : actionRotateIconLeft : actionRotateIconRight : End Enum
    ''' <summary>
    ''' ClearAllLists walks this range by value, and the constructor registers each member.
    ''' </summary>
    Friend Enum actionListArchetypeEnum : listArchetypeWorkspace : listArchetypeSizing : End Enum
    Friend Enum actionListEnum : actionListUndo : actionListRedo : End Enum
    Friend Function AddAction_CSGMCGSetting(ByVal ObjType As SizingCostAssignments_UC.sizecostTypeEnum, ByVal ObjTag As Integer, ByVal MCGType As Group_Cls.grouptypeEnum, ByVal PreviousCSGIndex As Integer, ByVal NewCSGIndex As Integer, ByVal ActionSetType As ActionSetTypeEnum) As Boolean
        ' Starts as the literal 0, converted implicitly to text, which matches
        ' actiontypeCSGSetting. Reordering actiontypeEnum would leave this string out of step with
        ' the builders that append the enum member.
        Dim ActionString As String = 0
        ActionString &= PARAM_SEP_TOKEN & ObjType
        ActionString &= PARAM_SEP_TOKEN & ObjTag.ToString
        ActionString &= PARAM_SEP_TOKEN & (MCGType)
        ' A group index of 0 or less writes the placeholder **-1** instead of a name. WkspGroups
        ' is only read for positive indexes.
        If PreviousCSGIndex > 0 Then ActionString &= PARAM_SEP_TOKEN & RemoveFluidComma(WkspGroups(PreviousCSGIndex).GroupName, "", True) Else ActionString &= PARAM_SEP_TOKEN & "**-1**"
        If NewCSGIndex > 0 Then ActionString &= PARAM_SEP_TOKEN & RemoveFluidComma(WkspGroups(NewCSGIndex).GroupName, "", True) Else ActionString &= PARAM_SEP_TOKEN & "**-1**"
        AddActionToActionSet(ActionString, ActionSetType)
        ' Every object kind other than pipes counts as a junction.
        If ObjType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then LocalActionSet.NumPipes += 1 Else LocalActionSet.NumJcts += 1
    End Function
    Friend Function AddAction_SizeOptions(ByVal ObjType As SizingCostAssignments_UC.sizecostTypeEnum, ByVal ObjTag As Integer, ByVal PreviousSizeOption As Integer, ByVal NewSizeOption As Integer, ByVal PreviousCSGMCGName As String, ByVal ActionSetType As ActionSetTypeEnum) As Boolean
        ' The literal 1 matches actiontypeSizeOptions. Fields follow as kind, tag, previous
        ' option, new option and previous CSGMCG name.
        Dim ActionString As String = 1
        ActionString &= PARAM_SEP_TOKEN & ObjType
        ActionString &= PARAM_SEP_TOKEN & ObjTag.ToString
        ActionString &= PARAM_SEP_TOKEN & PreviousSizeOption.ToString
        ActionString &= PARAM_SEP_TOKEN & NewSizeOption.ToString
        ActionString &= PARAM_SEP_TOKEN & RemoveFluidComma(PreviousCSGMCGName, "", True)
        AddActionToActionSet(ActionString, ActionSetType)
        If ObjType = SizingCostAssignments_UC.sizecostTypeEnum.sizecostPipes Then LocalActionSet.NumPipes += 1 Else LocalActionSet.NumJcts += 1
    End Function
    Friend Sub AddAction_PipeMovement(ByVal PipeTag As Integer, ByVal PipePoints As List(Of Tuple(Of PointF, PointF)), ByVal ActionSetType As ActionSetTypeEnum, Optional ByVal JctCheck As Boolean = False)
        Dim bNoPipeNumberAdded As Boolean 'used to trigger a pipeset separator
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcMovement)
        ' The literal 0 is the object kind and matches actionObjTypePipe. Junction and annotation
        ' moves write 1 and 2 the same way, so these literals must follow actionObjTypeEnum.
        ' Layout: code║0║tag║pairs.
        ActionString.Append(PARAM_SEP_TOKEN & 0 & PARAM_SEP_TOKEN & PipeTag.ToString)
        ActionString.Append(PARAM_SEP_TOKEN)
        ' With an empty PipePoints list the field after the tag is left empty.
        bNoPipeNumberAdded = True
        For Each PipeSet As Tuple(Of PointF, PointF) In PipePoints
            ' Each pair is a previous and a new point. X and Y are split by COMPONENT, the two
            ' points by POINT, and pairs by POINTSET, with no separator before the first pair.
            ' Pairs ((1,2),(3,4)) and ((5,6),(7,8)) give 1┴2╫3┴4│5┴6╫7┴8.
            If Not bNoPipeNumberAdded Then ActionString.Append(POINTSET_SEP_TOKEN) Else bNoPipeNumberAdded = False
            ActionString.Append(PipeSet.Item1.X & COMPONENT_SEP_TOKEN & PipeSet.Item1.Y & POINT_SEP_TOKEN & PipeSet.Item2.X & COMPONENT_SEP_TOKEN & PipeSet.Item2.Y)
        Next
        If JctCheck Then AddInfo_PipeDepJctParam(ActionString, actiontypeEnum.actiontypeWkspcMovement, PipeTag)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        LocalActionSet.NumPipes += 1
    End Sub
    Friend Sub AddAction_JunctionMovement(ByVal JctTag As Integer, ByVal PreviousWkspPoint As PointF, ByVal NewWkspPoint As PointF, ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcMovement)
        ActionString.Append(PARAM_SEP_TOKEN & 1 & PARAM_SEP_TOKEN & JctTag.ToString)
        ' Unlike pipe moves, the previous and new points are separate PARAM fields here, not
        ' joined by POINT_SEP_TOKEN: code║1║tag║x┴y║x┴y.
        ActionString.Append(PARAM_SEP_TOKEN & PreviousWkspPoint.X & COMPONENT_SEP_TOKEN & PreviousWkspPoint.Y & PARAM_SEP_TOKEN & NewWkspPoint.X & COMPONENT_SEP_TOKEN & NewWkspPoint.Y)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Junction moves recorded into a flip-vertex set are not counted. The type is read after
        ' AddActionToActionSet, so a fresh set already carries it here.
        If LocalActionSet.ActionSetType <> ActionSetTypeEnum.actionSetFlipVertex Then LocalActionSet.NumJcts += 1
    End Sub
    Friend Sub AddAction_AnnotationMovement(ByVal AnnotationIndex As Integer, ByVal PreviousWkspPoint As PointF, ByVal NewWkspPoint As PointF, ByVal PreviousSize As SizeF, ByVal NewSize As SizeF, ByVal PreviousLinePoint1 As PointF, ByVal NewLinePoint1 As PointF, ByVal PreviousLinePoint2 As PointF, ByVal NewLinePoint2 As PointF, ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcMovement)
        ActionString.Append(PARAM_SEP_TOKEN & 2 & PARAM_SEP_TOKEN & AnnotationIndex.ToString)
        ' Eight PARAM fields follow the index: position, size, line point 1 and line point 2, each
        ' written as previous then new.
        ActionString.Append(PARAM_SEP_TOKEN & PreviousWkspPoint.X & COMPONENT_SEP_TOKEN & PreviousWkspPoint.Y & PARAM_SEP_TOKEN & NewWkspPoint.X & COMPONENT_SEP_TOKEN & NewWkspPoint.Y)
        ActionString.Append(PARAM_SEP_TOKEN & PreviousSize.Width & COMPONENT_SEP_TOKEN & PreviousSize.Height & PARAM_SEP_TOKEN & NewSize.Width & COMPONENT_SEP_TOKEN & NewSize.Height)
        ActionString.Append(PARAM_SEP_TOKEN & PreviousLinePoint1.X & COMPONENT_SEP_TOKEN & PreviousLinePoint1.Y & PARAM_SEP_TOKEN & NewLinePoint1.X & COMPONENT_SEP_TOKEN & NewLinePoint1.Y)
        ActionString.Append(PARAM_SEP_TOKEN & PreviousLinePoint2.X & COMPONENT_SEP_TOKEN & PreviousLinePoint2.Y & PARAM_SEP_TOKEN & NewLinePoint2.X & COMPONENT_SEP_TOKEN & NewLinePoint2.Y)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        If LocalActionSet.ActionSetType <> ActionSetTypeEnum.actionSetFlipVertex Then LocalActionSet.NumAnnotations += 1
    End Sub
    Friend Sub AddAction_ObjectsSnapped(ByVal SnapState As Boolean)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeObjsSnapped)
        ' Written as Boolean text, True or False. No object counts are changed.
        ActionString.Append(PARAM_SEP_TOKEN & SnapState.ToString)
        AddActionToActionSet(ActionString.ToString, ActionSetTypeEnum.actionSetObjsSnappedToGrid)
    End Sub
    Friend Sub AddAction_PipeTagChanged(ByVal OldTag As Integer, ByVal NewTag As Integer)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypePipeTagChanged)
        ActionString.Append(PARAM_SEP_TOKEN & OldTag)
        ActionString.Append(PARAM_SEP_TOKEN & NewTag)
        AddActionToActionSet(ActionString.ToString, ActionSetTypeEnum.actionSetPipeTagChanged)
        LocalActionSet.NumPipes += 1
    End Sub
    Friend Sub AddAction_JctTagChanged(ByVal OldTag As Integer, ByVal NewTag As Integer)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeJctTagChanged)
        ActionString.Append(PARAM_SEP_TOKEN & OldTag)
        ActionString.Append(PARAM_SEP_TOKEN & NewTag)
        AddActionToActionSet(ActionString.ToString, ActionSetTypeEnum.actionSetJctTagChanged)
        LocalActionSet.NumJcts += 1
    End Sub
    Friend Sub AddAction_LabelMovement(ByVal ParentObjType As actionObjTypeEnum, ByVal ParentObjTag As Integer, ByVal PreviousWkspPoint As PointF, ByVal NewWkspPoint As PointF, ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcMovement) '2
        ' A label move writes kind actionObjTypeLabel, followed by the parent's kind and tag, and
        ' no label tag of its own.
        ActionString.Append(PARAM_SEP_TOKEN & actionObjTypeEnum.actionObjTypeLabel & PARAM_SEP_TOKEN & ParentObjType & PARAM_SEP_TOKEN & ParentObjTag.ToString)
        ActionString.Append(PARAM_SEP_TOKEN & PreviousWkspPoint.X & COMPONENT_SEP_TOKEN & PreviousWkspPoint.Y & PARAM_SEP_TOKEN & NewWkspPoint.X & COMPONENT_SEP_TOKEN & NewWkspPoint.Y)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Label moves add to NumPipes whatever the parent's kind is.
        LocalActionSet.NumPipes += 1
    End Sub
    Friend Sub AddAction_WorkspaceAdd(ByVal ObjType As actionObjTypeEnum, ByVal ObjTag As Integer, ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcAdd)
        ActionString.Append(PARAM_SEP_TOKEN & ObjType & PARAM_SEP_TOKEN & ObjTag)
        ' The junction type is read from the live junction by tag, so this must be called after
        ' the junction exists in JctObj.
        If ObjType = actionObjTypeEnum.actionObjTypeJct Then ActionString.Append(PARAM_SEP_TOKEN & JctObj(JctIndexFromTag(ObjTag)).JctType)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        Select Case ObjType
            Case actionObjTypeEnum.actionObjTypePipe : LocalActionSet.NumPipes += 1
            Case actionObjTypeEnum.actionObjTypeJct : LocalActionSet.NumJcts += 1
            Case actionObjTypeEnum.actionObjTypeAnnotation : LocalActionSet.NumAnnotations += 1
        End Select
    End Sub
    Friend Sub AddAction_WorkspaceDelete(ByVal ClipString As String, ByVal ActionSetType As ActionSetTypeEnum, Optional ByVal JctCheck As Boolean = False)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeWkspcDelete)
        ActionString.Append(PARAM_SEP_TOKEN & ClipString)
        ' The -1 tag is replaced by each selected pipe's tag inside the delete branch.
        If JctCheck Then AddInfo_PipeDepJctParam(ActionString, actiontypeEnum.actiontypeWkspcDelete, -1)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Counts come from the current selection, not from ClipString. This must therefore run
        ' while the deleted objects are still selected. With JctCheck, AddInfo_PipeDepJctParam
        ' also reads the selected pipes and their junctions, so they must still exist.
        LocalActionSet.NumPipes += SelectedObjs.NumSelectedPipes
        LocalActionSet.NumJcts += SelectedObjs.NumSelectedJcts
        LocalActionSet.NumAnnotations += SelectedObjs.NumSelectedAnnotations
    End Sub
    Friend Sub AddAction_PipeSegmentsChanged(ByVal PipeTag As Integer, ByVal SegmentAction As Integer, ByVal Corner As SegmentCornerEnum, ByVal OrigNumVertices As Integer, ByVal ActionSetType As ActionSetTypeEnum, Optional ByVal AddPipeCount As Boolean = True)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypePipeSegmentsChanged)
        ActionString.Append(PARAM_SEP_TOKEN & PipeTag)
        ActionString.Append(PARAM_SEP_TOKEN & SegmentAction)
        ActionString.Append(PARAM_SEP_TOKEN & Corner)
        ActionString.Append(PARAM_SEP_TOKEN & OrigNumVertices)
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Pass False to record a segment change without adding to the pipe count.
        If AddPipeCount Then LocalActionSet.NumPipes += 1
    End Sub
    Friend Sub AddAction_RotateIcons(ByVal RotationDirection As actionRotateIconDirectionEnum, ByVal SelectedJctTags As List(Of Integer), ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeRotateIcon)
        ActionString.Append(PARAM_SEP_TOKEN & RotationDirection)
        For Each JctTag As Integer In SelectedJctTags
            ActionString.Append(PARAM_SEP_TOKEN & JctTag)
        Next
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Assigned, not added: a second rotate recorded into the same live set replaces the
        ' junction count.
        LocalActionSet.NumJcts = SelectedJctTags.Count
    End Sub
    Friend Sub AddAction_Renumber(ByVal TagChanges As List(Of Tuple(Of actionObjTypeEnum, Integer, Integer)), ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeRenumber)
        For Each Tag As Tuple(Of actionObjTypeEnum, Integer, Integer) In TagChanges
            ' Each change is one field, kind┴old┴new. Pipe 5 renumbered to 9 adds ║0┴5┴9.
            ActionString.Append(PARAM_SEP_TOKEN & Tag.Item1 & COMPONENT_SEP_TOKEN & Tag.Item2 & COMPONENT_SEP_TOKEN & Tag.Item3)
        Next
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        For Each Tag As Tuple(Of actionObjTypeEnum, Integer, Integer) In TagChanges
            If Tag.Item1 = actionObjTypeEnum.actionObjTypePipe Then
                ' Entries whose old or new tag is 100000 are written into the string but left out
                ' of the count. Every kind other than pipe counts as a junction.
                If Tag.Item2 <> 100000 And Tag.Item3 <> 100000 Then LocalActionSet.NumPipes += 1
            Else
                If Tag.Item2 <> 100000 And Tag.Item3 <> 100000 Then LocalActionSet.NumJcts += 1
            End If
        Next
    End Sub
    Friend Sub AddAction_ReverseFlow(ByVal ReversedPipes As List(Of Integer), ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeReverseFlow)
        For Each TAG As Integer In ReversedPipes
            ActionString.Append(PARAM_SEP_TOKEN & TAG)
        Next
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' Assigned, not added, so a later reverse in the same live set replaces the count.
        LocalActionSet.NumPipes = ReversedPipes.Count
    End Sub
    Friend Sub AddAction_LockObject(ByVal State As Integer, ByVal PipeTags As List(Of Integer), ByVal JctTags As List(Of Integer), ByVal AnnotationIndices As List(Of Integer), ByVal ActionSetType As ActionSetTypeEnum)
        Dim ActionString As New System.Text.StringBuilder
        ActionString.Append(actiontypeEnum.actiontypeLockObject)
        '1 for lock, 0 for unlocked
        ActionString.Append(PARAM_SEP_TOKEN & State)
        ' Fields after the state are kind┴tag pairs: all pipes first, then junctions, then
        ' annotations. Empty lists add nothing.
        If PipeTags.Count > 0 Then
            For Each PipeTag As Integer In PipeTags
                ActionString.Append(PARAM_SEP_TOKEN & actionObjTypeEnum.actionObjTypePipe)
                ActionString.Append(COMPONENT_SEP_TOKEN & PipeTag)
            Next
        End If
        If JctTags.Count > 0 Then
            For Each JctTag As Integer In JctTags
                ActionString.Append(PARAM_SEP_TOKEN & actionObjTypeEnum.actionObjTypeJct)
                ActionString.Append(COMPONENT_SEP_TOKEN & JctTag)
            Next
        End If
        If AnnotationIndices.Count > 0 Then
            For Each AnnotationIndex As Integer In AnnotationIndices
                ActionString.Append(PARAM_SEP_TOKEN & actionObjTypeEnum.actionObjTypeAnnotation)
                ActionString.Append(COMPONENT_SEP_TOKEN & AnnotationIndex)
            Next
        End If
        AddActionToActionSet(ActionString.ToString, ActionSetType)
        ' The three counts are assigned, not added, and replace any counts already in the live
        ' set.
        LocalActionSet.NumPipes = PipeTags.Count
        LocalActionSet.NumJcts = JctTags.Count
        LocalActionSet.NumAnnotations = AnnotationIndices.Count
    End Sub
    ''' <summary>
    ''' Appends one field per connected end, upstream first: the junction number, then that
    ''' junction's values for this pipe's connection. Tanks add five values (LossType, R_D, K_In,
    ''' K_Out, PipeDepthElev). Branch and pressure-known junctions add three (K_In, K_Out,
    ''' ElevationDelta). Other types add only the number. An index of 0 writes nothing for that end,
    ''' so with only a downstream junction its field comes first.
    ''' </summary>
    Friend Sub AddInfo_PipeDepJctParam(ByVal RefString As System.Text.StringBuilder, ByVal ActionType As actiontypeEnum, Optional ByVal PipeTag As Integer = -1)
        'AutoAligns are a cause of pipe depth and component coefficients but do not change the value of jct parameters
        If ActionType = actiontypeEnum.actiontypeWkspcMovement Then
            'add upstream junction string info
            If PipeObj(PipeIndexFromTag(PipeTag)).UpstreamJctIndex > 0 Then
                With JctObj(PipeObj(PipeIndexFromTag(PipeTag)).UpstreamJctIndex)
                    RefString.Append(PARAM_SEP_TOKEN & CStr(.Number))
                    Select Case .JctType
                        Case JunctionTypeEnum.jctPARALLELTANK
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        Case JunctionTypeEnum.BRANCH, JunctionTypeEnum.jctBRANCHWITHCV
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        Case JunctionTypeEnum.PRESSURE_KNOWN, JunctionTypeEnum.jctPRESSUREKNOWNWITHCV
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                    End Select
                End With
            End If
            If PipeObj(PipeIndexFromTag(PipeTag)).DownstreamJctIndex > 0 Then
                With JctObj(PipeObj(PipeIndexFromTag(PipeTag)).DownstreamJctIndex)
                    RefString.Append(PARAM_SEP_TOKEN & .Number)
                    Select Case .JctType
                        Case JunctionTypeEnum.jctPARALLELTANK
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        Case JunctionTypeEnum.BRANCH, JunctionTypeEnum.jctBRANCHWITHCV
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        Case JunctionTypeEnum.PRESSURE_KNOWN, JunctionTypeEnum.jctPRESSUREKNOWNWITHCV
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                    End Select
                End With
            End If
            'PeJtX's coefficient and constant values stored outside of the jct objects. See workspace_mod. connect routines
        ElseIf ActionType = actiontypeEnum.actiontypeWkspcDelete Then
            'Cut only affects jcts, not pipes being deleted
            For ii As Integer = 0 To SelectedObjs.NumSelectedPipes - 1
                ' PipeTag is overwritten from the selection; the caller passes -1. Each end field
                ' here starts with the pipe tag, as tag┴number┴values. The selected-tag list must
                ' hold at least NumSelectedPipes entries.
                PipeTag = GetSelectedPipeTagsList()(ii)
                If PipeObj(PipeIndexFromTag(PipeTag)).UpstreamJctIndex > 0 Then
                    With JctObj(PipeObj(PipeIndexFromTag(PipeTag)).UpstreamJctIndex)
                        RefString.Append(PARAM_SEP_TOKEN & PipeTag.ToString)
                        RefString.Append(COMPONENT_SEP_TOKEN & CStr(.Number))
                        Select Case .JctType
                            Case JunctionTypeEnum.jctPARALLELTANK
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            Case JunctionTypeEnum.BRANCH, JunctionTypeEnum.jctBRANCHWITHCV
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            Case JunctionTypeEnum.PRESSURE_KNOWN, JunctionTypeEnum.jctPRESSUREKNOWNWITHCV
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        End Select
                    End With
                End If
                If PipeObj(PipeIndexFromTag(PipeTag)).DownstreamJctIndex > 0 Then
                    With JctObj(PipeObj(PipeIndexFromTag(PipeTag)).DownstreamJctIndex)
                        RefString.Append(PARAM_SEP_TOKEN & PipeTag.ToString)
                        RefString.Append(COMPONENT_SEP_TOKEN & .Number)
                        Select Case .JctType
                            Case JunctionTypeEnum.jctPARALLELTANK
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.LossType(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.R_D(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JTank.PipeDepthElev(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            Case JunctionTypeEnum.BRANCH, JunctionTypeEnum.jctBRANCHWITHCV
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JBranch.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                            Case JunctionTypeEnum.PRESSURE_KNOWN, JunctionTypeEnum.jctPRESSUREKNOWNWITHCV
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_In(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.K_Out(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                                RefString.Append(COMPONENT_SEP_TOKEN & .JPresKnown.ElevationDelta(.GetPipeConnectIndexFromPipeIndex(PipeIndexFromTag(PipeTag))).ToString)
                        End Select
                    End With
                End If
            Next ii
        End If
    End Sub
#End Region
#Region "Get Undo Text for Undo Menu"
    Friend Function GetAllActionSetsText(ByVal ListArchetype As actionListArchetypeEnum, ByVal ListType As actionListEnum) As List(Of String)
        GetAllActionSetsText = New List(Of String)
        Dim WorkingList As List(Of ActionSet)
        If ListType = actionListEnum.actionListUndo Then WorkingList = UndoListDictionary(ListArchetype) Else WorkingList = RedoListDictionary(ListArchetype)
        ' Built newest first, so element 0 is the set the next undo or redo would take.
        For ii As Integer = WorkingList.Count - 1 To 0 Step -1
            GetAllActionSetsText.Add(WorkingList(ii).GetActionSetTypeText & WorkingList(ii).GetActionObjectText)
        Next ii
    End Function
    Friend Function GetTopActionText(ByVal ListArchetype As actionListArchetypeEnum, ByVal ListType As actionListEnum) As String
        'NOTE: If NumUndoSets is zero this function will not be called
        Dim WorkingList As List(Of ActionSet)
        If ListType = actionListEnum.actionListUndo Then WorkingList = UndoListDictionary(ListArchetype) Else WorkingList = RedoListDictionary(ListArchetype)
        ' Reads the last element, the top of the stack; on an empty list this throws.
        Return WorkingList(WorkingList.Count - 1).GetActionSetTypeText & WorkingList(WorkingList.Count - 1).GetActionObjectText
    End Function
#End Region
#Region "Add Actions to Set"
    Friend Sub SetActionSetType(ByVal ActionSetTypeIn As ActionSetTypeEnum)
        'Typically, a movement delta, rename, jct delete, arch add, may not if properly coded be the type of action type since an action can include renumber, movement waypoint addition, pipe add results in a movement
        If LocalActionSet.ActionSetType = ActionSetTypeEnum.actionSetUndefined Then LocalActionSet.ActionSetType = ActionSetTypeIn
    End Sub

#End Region
End Class
