''' <summary>
''' Keeps a 1-based, dynamically resized array of named, typed groups of pipe and junction tags,
''' with slot 0 unused, and keeps it in step with the model as objects are renamed, duplicated,
''' deleted or restored. Most edits also reach into ScenarioMgr so the scenario-level group objects
''' and the master registry follow the same change. Adding, deleting, renaming and clearing set the
''' Changed flag, which ClearChangeFlag resets along with each group's own flag. Lookups go through
''' GetGroupNameIndex (name plus type) and GetObjIndexInGroup, which walks subgroups recursively
''' using a shared stack field to stop cycles. The Fill and GetGroupComboString methods filter the
''' groups into list, combo and pipe-delimited string forms for the UI, and SaveAllGroups and
''' ReadAllGroups write and read one serialized line per group.
''' </summary>
Friend Class GroupManager
    ''' <summary>
    ''' Also the upper bound of mvarGroup after every add or delete, so valid group numbers run from
    ''' 1 to this value and 0 is used throughout as "no group".
    ''' </summary>
    Private mvarNumGroups As Integer             '# of Groups
    Private mvarGroup() As Group_Cls             'Array of Groups
    ''' <summary>
    ''' Depth of the recursion stack used by GetObjIndexInGroup; it is reset only when a caller
    ''' passes ResetRecursiveStack = True.
    ''' </summary>
    Private mvarNumRecursiveSteps As Integer
    ''' <summary>
    ''' Group numbers currently being searched by GetObjIndexInGroup, innermost last; a group
    ''' already listed here is not searched again, which stops a subgroup cycle from recursing
    ''' forever.
    ''' </summary>
    Private mvarRecursiveGroup() As Integer
    Private mvarChanged As Boolean        'whether or not any group has changed

    ''' <summary>
    ''' Asks every group to recompute its stored object indices; AddGroup calls this after each
    ''' insertion so the new group starts with indices that match the current model.
    ''' </summary>
    Friend Sub SetObjectIndices()
        Dim gpCount As Integer
        For gpCount = 1 To NumGroups
            Group(gpCount).SetObjectIndices()
        Next gpCount
    End Sub
    ''' <summary>
    ''' Tags are passed ByRef but only read. For each group that holds OldTag, the object's stored
    ''' index is captured before the remove/add pair and then written back against NewTag, so the
    ''' group keeps pointing at the same model object under its new tag. Afterwards the same tag
    ''' change is pushed to the current scenario and to scenarios related to the active one.
    ''' </summary>
    Friend Sub ChangeObjTag(ByVal ObjType As objtypesEnum, ByRef OldTag As Integer, ByRef NewTag As Integer)
        ' In EXE_Mode any runtime error is skipped and execution continues with the next
        ' statement, so a missing group or scenario does not stop the remaining updates.
        If EXE_Mode Then On Error Resume Next
        Dim gpCount As Integer

        Dim ObjIndex As Integer
        Dim ObjInGroup As Integer

        For gpCount = 1 To mvarNumGroups
            Select Case ObjType
                Case objtypesEnum.objtypePipe
                    ' Direct members only: SearchSubGroups is False, so a pipe that belongs to a
                    ' group only through a subgroup is left alone here; a hit returns its 1-based
                    ' position in the group's pipe list.
                    ObjInGroup = GetObjIndexInGroup(gpCount, objtypesEnum.objtypePipe, OldTag, False, False)
                    If ObjInGroup > 0 Then
                        ' Read before RemovePipe, because once the old tag is removed the position
                        ' ObjInGroup no longer refers to this pipe.
                        ObjIndex = mvarGroup(gpCount).PipeIndex(ObjInGroup)
                        'Remove the old tag from the group
                        mvarGroup(gpCount).RemovePipe(OldTag, False)
                        'Add the new one to the group
                        mvarGroup(gpCount).AddPipe(NewTag)
                    End If
                Case objtypesEnum.objtypeJct
                    ObjInGroup = GetObjIndexInGroup(gpCount, objtypesEnum.objtypeJct, OldTag, False, False)
                    If ObjInGroup > 0 Then
                        ' Same capture-before-remove order as for pipes, using the junction list.
                        ObjIndex = mvarGroup(gpCount).JctIndex(ObjInGroup)
                        'Remove the old tag from the group
                        mvarGroup(gpCount).RemoveJct(OldTag, False)
                        'Add the new one to the group
                        mvarGroup(gpCount).AddJct(NewTag)
                    End If
            End Select
            ' Only reached with a positive ObjInGroup when the pipe or junction case matched,
            ' since any other ObjType leaves it at its initial 0.
            If ObjInGroup > 0 Then
                'Update the information for that object in the group structure,
                '  now that its indices have changed
                mvarGroup(gpCount).UpdateGroupObjIndex(ObjType, NewTag, ObjIndex)
            End If
        Next gpCount

        'change it in the current scenario's scenariogroups object
        ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ChangeScenarioGroupTag(ObjType, OldTag, NewTag)

        'if this scenario is an ancestor of the current one, change it in those scenarios also
        Dim sn As Integer
        ' Walks every scenario and changes the tag in each one for which IsScenarioADescendantOf
        ' holds against the active scenario's path; the current scenario has already been handled
        ' above.
        For sn = 1 To ScenarioMgr.NumScenarios
            If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(sn).FullPath, ScenarioMgr.ActiveScenario.FullPath) Then
                ScenarioMgr.Scenario(sn).ChangeScenarioGroupTag(ObjType, OldTag, NewTag)
            End If
        Next sn
    End Sub
    ''' <summary>
    ''' Puts a copied object into the same groups as its original. A pipe joins at most one
    ''' common-size group: first one holding OrigObjTag, otherwise one holding the pipe named by
    ''' LinkData. A junction joins every node-type group (heat loss, source, sink, pressure, dead
    ''' end) that holds the original. Each addition is mirrored into the current scenario's matching
    ''' scenario group when that group exists there.
    ''' </summary>
    Friend Sub DuplicateObject(ByVal ObjType As objtypesEnum, _
                                    ByVal NewObjTag As Integer, _
                                    ByVal OrigObjTag As Integer)

        'When an object is duplciated, check to see if the original
        ' object is in groups.  If it is, add the new tag to the
        ' appropriate groups

        Dim ScenGpIndex As Integer

        ' Set once any group takes the new tag; for pipes it also decides whether the LinkData
        ' fallback below runs.
        Dim foundOne As Boolean = False

        Dim sindex As Integer
        Dim OrigIndex As Integer
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                'First, check if pipe is in a common size group that already exists
                For gpCount As Integer = 1 To mvarNumGroups
                    Select Case mvarGroup(gpCount).GroupType
                        Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                            ' Only common-size groups are checked; general and node-type groups
                            ' never receive the duplicated pipe.
                            If mvarGroup(gpCount).IsPipeInGroup(OrigObjTag) Then
                                mvarGroup(gpCount).AddPipe(NewObjTag)
                                'Add it to Current Scenario
                                ScenGpIndex = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioGroupIndex(mvarGroup(gpCount).GroupName, mvarGroup(gpCount).GroupType)
                                ' GetScenarioGroupIndex returns 0 when the current scenario has no
                                ' group of this name and type, in which case only the
                                ' manager-level group is updated.
                                If ScenGpIndex > 0 Then
                                    ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ScenarioGroup(ScenGpIndex).AddPipe(NewObjTag)
                                End If
                                foundOne = True
                                ' A pipe belongs to at most one common-size group here, so the
                                ' search stops at the first match.
                                Exit For
                            End If
                    End Select
                Next gpCount

                If Not foundOne Then
                    'Otherwise, check if pipe has a Link Data, and if so, if linked pipe  
                    ' is in a common size group
                    OrigIndex = PipeIndexFromTag(NewObjTag)
                    If OrigIndex > 0 Then
                        ' LinkData holds another pipe's tag; 0 or less means the pipe has no link
                        ' and nothing more is done.
                        If PipeObj(OrigIndex).LinkData > 0 Then
                            sindex = PipeIndexFromTag(PipeObj(OrigIndex).LinkData)
                            ' The linked tag must still resolve to a pipe before its group
                            ' membership is trusted.
                            If sindex > 0 Then
                                For gpCount As Integer = 1 To mvarNumGroups
                                    Select Case mvarGroup(gpCount).GroupType
                                        Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                                            ' Membership is tested with the linked tag stored in
                                            ' LinkData, not with the resolved index in sindex.
                                            If mvarGroup(gpCount).IsPipeInGroup(PipeObj(OrigIndex).LinkData) Then
                                                mvarGroup(gpCount).AddPipe(NewObjTag)
                                                'Add it to Current Scenario
                                                ScenGpIndex = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioGroupIndex(mvarGroup(gpCount).GroupName, mvarGroup(gpCount).GroupType)
                                                If ScenGpIndex > 0 Then
                                                    ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ScenarioGroup(ScenGpIndex).AddPipe(NewObjTag)
                                                End If
                                                foundOne = True
                                                Exit For
                                            End If
                                    End Select
                                Next gpCount
                            Else
                                ' The stored link names a tag that no longer resolves to any pipe,
                                ' so the link is cleared.
                                PipeObj(OrigIndex).LinkData = 0
                            End If
                        End If
                    End If
                End If
            Case objtypesEnum.objtypeJct
                ' Unlike the pipe case there is no Exit For, so the duplicate joins every
                ' node-type group that holds the original.
                For gpCount As Integer = 1 To mvarNumGroups
                    Select Case mvarGroup(gpCount).GroupType
                        Case Group_Cls.grouptypeEnum.grouptypeHeatLossNodes, _
                                Group_Cls.grouptypeEnum.grouptypeSourceNodes, _
                                Group_Cls.grouptypeEnum.grouptypeSinkNodes, _
                                Group_Cls.grouptypeEnum.grouptypePressureNodes, _
                                Group_Cls.grouptypeEnum.grouptypeDeadEndNodes

                            If mvarGroup(gpCount).IsJctInGroup(OrigObjTag) Then
                                mvarGroup(gpCount).AddJct(NewObjTag)
                                'Add it to Current Scenario
                                ScenGpIndex = ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).GetScenarioGroupIndex(mvarGroup(gpCount).GroupName, mvarGroup(gpCount).GroupType)
                                If ScenGpIndex > 0 Then
                                    ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ScenarioGroup(ScenGpIndex).AddJct(NewObjTag)
                                End If
                                foundOne = True
                            End If
                    End Select
                Next gpCount

                'Jct groups are not updated based on link node data.
                'Pipes with link node data are in the same group because they should always be in the same 
                'group anyway as we are relying on their common size, and there is no real "use" of a 
                '"bulk loss" group, so we're not copying what pipe groups do here.

        End Select

    End Sub
    ''' <summary>
    ''' Returns False and adds nothing when the name already exists for this type or is empty.
    ''' CheckNameInMasterRegistry picks where duplicates are sought: the global GroupMasterRegistry
    ''' by default, or only this manager when copying or loading. On success the array grows by one,
    ''' so with 3 groups the new one lands at index 4 and NumGroups becomes 4.
    ''' </summary>
    Friend Function AddGroup(ByRef NewName As String, Optional ByVal NewGroupType As Group_Cls.grouptypeEnum = Group_Cls.grouptypeEnum.grouptypeGeneral, Optional ByVal CheckNameInMasterRegistry As Boolean = True) As Boolean
        Dim index As Integer

        If CheckNameInMasterRegistry Then
            index = GroupMasterRegistry.GetGroupNameIndex(NewName, NewGroupType)
        Else
            ' GetGroupNameIndex trims the candidate before comparing, so " Pumps " collides with
            ' an existing "Pumps" of the same type.
            index = GetGroupNameIndex(NewName, NewGroupType)
        End If

        If index > 0 Then
            'Duplicate Name
            AddGroup = False
            Exit Function
        ElseIf NewName = "" Then
            'Blank Name
            AddGroup = False
            Exit Function
        End If

        mvarNumGroups = mvarNumGroups + 1
        ' Preserve keeps existing groups in place; the array is sized to mvarNumGroups, so the new
        ' slot is the last one.
        ReDim Preserve mvarGroup(mvarNumGroups)
        mvarGroup(mvarNumGroups) = New Group_Cls
        With mvarGroup(mvarNumGroups)
            ' The stored name is trimmed, matching the trimmed comparison in GetGroupNameIndex.
            .GroupName = NewName.Trim
            .GroupType = NewGroupType
        End With
        ' Recomputes indices for every group, not just the new one.
        Call SetObjectIndices()
        AddGroup = True
        Changed = True

    End Function
    ''' <summary>
    ''' Replaces this manager's groups with copies of OtherGroupMgr's, carrying each group across as
    ''' its BuildData text and feeding that to ParseData on the freshly added group. The registry
    ''' check is off, so only duplicates within this manager are refused; a source group whose name
    ''' and type repeat an earlier one is silently dropped.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherGroupMgr As GroupManager)
        If EXE_Mode Then On Error Resume Next
        ClearAllGroups()

        Dim str As String
        Dim OK As Boolean
        Dim gpcount As Integer

        With OtherGroupMgr
            For gpcount = 1 To .NumGroups
                str = .Group(gpcount).BuildData
                OK = AddGroup(.Group(gpcount).GroupName, .Group(gpcount).GroupType, False)
                If OK Then
                    ' The group just added is always the last slot, so mvarNumGroups addresses it.
                    mvarGroup(mvarNumGroups).ParseData(str)
                End If
            Next gpcount
        End With
    End Sub
    ''' <summary>
    ''' Removes the named group of the given type, first dropping it as a subgroup from every other
    ''' group of that type, then closing the gap in the array and renumbering goals that refer to
    ''' groups by index. An unknown name leaves everything untouched, including Changed.
    ''' </summary>
    Friend Sub DeleteGroup(ByRef GroupName As String, ByVal LocalGroupType As Group_Cls.grouptypeEnum)
        If EXE_Mode Then On Error Resume Next
        Dim index As Integer

        'also checks to remove groupname as a subgroup in all
        'other groups
        index = GetGroupNameIndex(GroupName, LocalGroupType)
        If index = 0 Then Exit Sub

        Dim gpCount As Integer

        'first remove the groupname as a subgroup if it is one
        For gpCount = 1 To mvarNumGroups
            ' Subgroup references are only looked up within the same group type (see
            ' GetObjIndexInGroup), so only same-type groups can hold this name as a subgroup.
            If mvarGroup(gpCount).GroupType = LocalGroupType Then
                Call mvarGroup(gpCount).RemoveSubGroup(GroupName)
            End If
        Next gpCount

        'remove the group's object from the group array and resize
        'the array
        For gpCount = index + 1 To mvarNumGroups
            mvarGroup(gpCount - 1) = mvarGroup(gpCount)
        Next gpCount
        mvarGroup(mvarNumGroups) = Nothing
        mvarNumGroups = mvarNumGroups - 1

        ' Shrinks the array to the new count; this happens after the shift so no group is lost off
        ' the end.
        ReDim Preserve mvarGroup(mvarNumGroups)

        'adjust all goals that point to any group that moved 
        For gpCount = 1 To GSCManager.NumGoals
            ' Goals whose ObjectType is -1 or -2 keep a group number in ObjectIndex1. A goal on
            ' the deleted group is set to 0; one on a later group is moved down, so with index 2
            ' deleted a goal on group 4 now points at 3.
            If GSCManager.GoalObj(gpCount).ObjectType = -1 Or _
                        GSCManager.GoalObj(gpCount).ObjectType = -2 Then
                If GSCManager.GoalObj(gpCount).ObjectIndex1 = index Then
                    GSCManager.GoalObj(gpCount).ObjectIndex1 = 0
                ElseIf GSCManager.GoalObj(gpCount).ObjectIndex1 > index Then
                    GSCManager.GoalObj(gpCount).ObjectIndex1 = GSCManager.GoalObj(gpCount).ObjectIndex1 - 1
                End If
            End If
        Next gpCount

        'indicate a change has occured
        Changed = True
    End Sub
    ''' <summary>
    ''' Fills a list box with group names, using each group's array index as the item value, then
    ''' preselects the subgroups of WorkingGroup. WorkingGroup itself is excluded by name so a group
    ''' cannot be offered as its own subgroup. ShowOnlyGroupType of -1 shows every type.
    ''' </summary>
    Friend Sub FillGroupNameList(ByRef LocalList As RENVEVIAListBox, Optional ByRef WorkingGroup As Integer = 0, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        Dim CheckName As String
        If WorkingGroup > 0 Then
            CheckName = mvarGroup(WorkingGroup).GroupName
        Else
            CheckName = ""
        End If

        Dim subgroupcount As Integer

        With LocalList
            .BindStart()
            For subgroupcount = 1 To mvarNumGroups
                If mvarGroup(subgroupcount).GroupName <> CheckName Then
                    ' General groups are only offered when they have a scenario-list entry for the
                    ' current scenario number (-1 means none); other types use
                    ' IsGroupInCurrentScenario.
                    If ShowOnlyGroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                        If mvarGroup(subgroupcount).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                            If mvarGroup(subgroupcount).GetScenarioListIndex(ScenarioMgr.CurrentNumber) <> -1 Then
                                .RENVEVIAListAdd(mvarGroup(subgroupcount).GroupName, subgroupcount)
                            End If
                        End If
                    ElseIf ShowOnlyGroupType < 0 Or ShowOnlyGroupType = mvarGroup(subgroupcount).GroupType Then
                        If mvarGroup(subgroupcount).IsGroupInCurrentScenario() Then
                            .RENVEVIAListAdd(mvarGroup(subgroupcount).GroupName, subgroupcount)
                        End If
                    End If
                End If
            Next subgroupcount
            ' Items are added between BindStart and BindEnd; selection is only applied once
            ' binding has ended.
            .BindEnd()

            .ClearSelected()

            If WorkingGroup > 0 Then
                ' Selects by name, so each of the working group's subgroup names that is also in
                ' the list ends up selected.
                For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                    .RENVEVIAListSetSelectedItem(mvarGroup(WorkingGroup).SubGroupName(subgroupcount).ToString, True)
                Next subgroupcount
            End If
        End With

    End Sub
    ''' <summary>
    ''' Same filtering as the list-box overload, except that general groups are also tested with
    ''' IsGroupInCurrentScenario and subgroups are shown as checked items rather than selected ones.
    ''' </summary>
    Friend Sub FillGroupNameList(ByRef LocalList As RENVEVIACheckedListBox, Optional ByRef WorkingGroup As Integer = 0, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        Dim CheckName As String
        If WorkingGroup > 0 Then
            CheckName = mvarGroup(WorkingGroup).GroupName
        Else
            CheckName = ""
        End If

        Dim subgroupcount As Integer

        With LocalList
            .BindStart()
            For subgroupcount = 1 To mvarNumGroups
                If mvarGroup(subgroupcount).GroupName <> CheckName Then
                    If ShowOnlyGroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                        If mvarGroup(subgroupcount).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral Then
                            If mvarGroup(subgroupcount).IsGroupInCurrentScenario() Then
                                .RENVEVIAListAdd(mvarGroup(subgroupcount).GroupName, subgroupcount)
                            End If
                        End If
                    ElseIf ShowOnlyGroupType < 0 Or ShowOnlyGroupType = mvarGroup(subgroupcount).GroupType Then
                        If mvarGroup(subgroupcount).IsGroupInCurrentScenario() Then
                            .RENVEVIAListAdd(mvarGroup(subgroupcount).GroupName, subgroupcount)
                        End If
                    End If
                End If
            Next subgroupcount
            .BindEnd()

            .ClearSelected()

            If WorkingGroup > 0 Then
                For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                    ' Checks the item whose text matches each subgroup name of the working group.
                    .RENVEVIAListSetCheckedItem(mvarGroup(WorkingGroup).SubGroupName(subgroupcount).ToString)
                Next subgroupcount
            End If
        End With
    End Sub
    ''' <summary>
    ''' Fills a combo with group names using the array index as the value. With ShowOnlyGroupType -1
    ''' every group is listed, including WorkingGroup itself, and no scenario filter applies; with a
    ''' specific type only groups of that type other than WorkingGroup are listed.
    ''' </summary>
    Friend Sub FillGroupNameCombo(ByRef LocalCombo As RENVEVIAComboBox, Optional ByRef WorkingGroup As Integer = 0, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        Dim CheckName As String
        If WorkingGroup > 0 Then
            CheckName = mvarGroup(WorkingGroup).GroupName
        Else
            CheckName = ""
        End If

        Dim subgroupcount As Integer
        Dim grpCount As Integer
        With LocalCombo
            .BindStart()
            If ShowOnlyGroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                ' Common-size combos get a leading "(Not in Group)" entry with value -1, so a
                ' caller can tell "no group" apart from any real index, which is always 1 or more.
                .RENVEVIAListAdd("(Not in Group)", -1)
            End If
            For grpCount = 1 To mvarNumGroups
                If ShowOnlyGroupType = -1 Then
                    .RENVEVIAListAdd(mvarGroup(grpCount).GroupName, grpCount)
                    If WorkingGroup > 0 Then
                        For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                            If mvarGroup(WorkingGroup).SubGroupName(subgroupcount) = mvarGroup(grpCount).GroupName Then
                                ' BindEnd is called before SelectedItem is set, so the binding is
                                ' closed while the loop is still adding items.
                                .BindEnd()
                                .SelectedItem = .RENVEVIAListGetIndex(mvarGroup(grpCount).GroupName)
                            End If
                        Next subgroupcount
                    End If
                ElseIf mvarGroup(grpCount).GroupName <> CheckName And mvarGroup(grpCount).GroupType = ShowOnlyGroupType Then
                    .RENVEVIAListAdd(mvarGroup(grpCount).GroupName, grpCount)
                    If WorkingGroup > 0 Then
                        For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                            If mvarGroup(WorkingGroup).SubGroupName(subgroupcount) = mvarGroup(grpCount).GroupName Then
                                .BindEnd()
                                .SelectedItem = .RENVEVIAListGetIndex(mvarGroup(grpCount).GroupName)
                            End If
                        Next subgroupcount
                    End If
                End If
            Next grpCount
            .BindEnd()
            .SelectedIndex = -1
        End With
    End Sub
    ''' <summary>
    ''' Mirrors the RENVEVIAComboBox overload for UnitComboBox, whose add method takes the group
    ''' name in both of its first two arguments before the index value.
    ''' </summary>
    Friend Sub FillGroupNameCombo(ByRef LocalCombo As UnitComboBox, Optional ByRef WorkingGroup As Integer = 0, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        Dim CheckName As String
        If WorkingGroup > 0 Then
            CheckName = mvarGroup(WorkingGroup).GroupName
        Else
            CheckName = ""
        End If

        Dim subgroupcount As Integer
        Dim grpCount As Integer
        With LocalCombo
            .BindStart()
            If ShowOnlyGroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then
                .RENVEVIAListAdd("(Not in Group)", "(Not in Group)", -1)
            End If
            For grpCount = 1 To mvarNumGroups
                If ShowOnlyGroupType = -1 Then
                    .RENVEVIAListAdd(mvarGroup(grpCount).GroupName, mvarGroup(grpCount).GroupName, grpCount)
                    If WorkingGroup > 0 Then
                        For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                            If mvarGroup(WorkingGroup).SubGroupName(subgroupcount) = mvarGroup(grpCount).GroupName Then
                                .BindEnd()
                                .SelectedItem = .RENVEVIAListGetIndex(mvarGroup(grpCount).GroupName)
                            End If
                        Next subgroupcount
                    End If
                ElseIf mvarGroup(grpCount).GroupName <> CheckName And mvarGroup(grpCount).GroupType = ShowOnlyGroupType Then
                    .RENVEVIAListAdd(mvarGroup(grpCount).GroupName, mvarGroup(grpCount).GroupName, grpCount)
                    If WorkingGroup > 0 Then
                        For subgroupcount = 1 To mvarGroup(WorkingGroup).NumSubGroups
                            If mvarGroup(WorkingGroup).SubGroupName(subgroupcount) = mvarGroup(grpCount).GroupName Then
                                .BindEnd()
                                .SelectedItem = .RENVEVIAListGetIndex(mvarGroup(grpCount).GroupName)
                            End If
                        Next subgroupcount
                    End If
                End If
            Next grpCount
            .BindEnd()
            .SelectedIndex = -1
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds a WinForms combo with the names of groups that pass every filter: no subgroups, no
    ''' objects of the excluded kind, every resolvable junction of the wanted junction type, the
    ''' required tag as a direct member, the wanted group type, and presence in the current
    ''' scenario. Items are plain names, so callers map a choice back with GetGroupNameIndex.
    ''' </summary>
    Friend Sub FillGroupCombo(ByRef LocalCombo As Windows.Forms.ComboBox, Optional ByRef OnlyShowObjType As objtypesEnum = objtypesEnum.objtypeBoth, Optional ByRef RequiredObjNum As Integer = 0, Optional ByRef OnlyShowJctType As Integer = 0, Optional ByRef AddNone As Boolean = False, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1)
        If EXE_Mode Then On Error Resume Next

        LocalCombo.Items.Clear()
        If AddNone = True Then
            LocalCombo.Items.Add("None")
        End If

        Dim showit As Boolean
        Dim index As Integer
        Dim subgroupcount As Integer
        Dim groupcount As Integer

        For groupcount = 1 To mvarNumGroups
            showit = True
            With mvarGroup(groupcount)
                ' A group with any subgroups is never offered, whatever the other filters say.
                If .NumSubGroups > 0 Then
                    showit = False
                ElseIf (OnlyShowObjType = objtypesEnum.objtypeJct) And (.NumPipes > 0) Then
                    showit = False
                ElseIf (OnlyShowObjType = objtypesEnum.objtypePipe) And (.NumJcts > 0) Then
                    showit = False
                End If

                ' The costlier per-object checks only run for groups still shown and only when a
                ' junction type or a required tag was requested.
                If showit And (RequiredObjNum > 0 Or OnlyShowJctType > 0) Then
                    If OnlyShowObjType = objtypesEnum.objtypeBoth Then
                        Call WriteLog()
                    End If

                    If OnlyShowJctType > 0 Then
                        ' Junction tags that do not resolve to a model index are passed over, so a
                        ' group of only unresolved junctions still passes; one resolvable junction
                        ' of another type hides the group.
                        For subgroupcount = 1 To .NumJcts
                            index = JctIndexFromTag(.JctTag(subgroupcount))
                            If index > 0 Then
                                If JctObj(index).JctType <> OnlyShowJctType Then
                                    showit = False
                                    Exit For
                                End If
                            End If
                        Next subgroupcount
                    End If

                    If RequiredObjNum > 0 Then
                        ' Direct membership only, with the recursion stack reset; a position of 0
                        ' or less rejects the group.
                        index = GetObjIndexInGroup(groupcount, OnlyShowObjType, RequiredObjNum, False, True)
                        If index <= 0 Then showit = False
                    End If
                End If

                ' A negative ShowOnlyGroupType disables the type filter; the scenario test is
                ' applied only when the type test did not already hide the group.
                If ShowOnlyGroupType >= 0 And (ShowOnlyGroupType <> mvarGroup(groupcount).GroupType) Then
                    showit = False
                ElseIf Not (.IsGroupInCurrentScenario()) Then
                    showit = False
                End If

                If showit Then
                    LocalCombo.Items.Add(.GroupName)
                End If
            End With
        Next groupcount
    End Sub
    ''' <summary>
    ''' Applies exactly the same filters as FillGroupCombo but returns the surviving names joined by
    ''' "|" instead of filling a control. With AddNone and groups A and B passing, the result is
    ''' "None|A|B"; with nothing passing and no AddNone it is an empty string.
    ''' </summary>
    Friend Function GetGroupComboString(Optional ByRef OnlyShowObjType As objtypesEnum = objtypesEnum.objtypeBoth, Optional ByRef RequiredObjNum As Integer = 0, Optional ByRef OnlyShowJctType As Integer = 0, Optional ByRef AddNone As Boolean = False, Optional ByVal ShowOnlyGroupType As Group_Cls.grouptypeEnum = -1) As String
        If EXE_Mode Then On Error Resume Next

        Dim sep As String = "|"
        Dim x As String = ""
        Dim showit As Boolean
        Dim foundone As Boolean = False

        If AddNone = True Then
            x = "None"
            foundone = True
        End If

        Dim index As Integer
        Dim subgroupcount As Integer
        Dim groupcount As Integer

        For groupcount = 1 To mvarNumGroups
            showit = True
            With mvarGroup(groupcount)
                If .NumSubGroups > 0 Then
                    showit = False
                ElseIf (OnlyShowObjType = objtypesEnum.objtypeJct) And (.NumPipes > 0) Then
                    showit = False
                ElseIf (OnlyShowObjType = objtypesEnum.objtypePipe) And (.NumJcts > 0) Then
                    showit = False
                End If

                If showit And (RequiredObjNum > 0 Or OnlyShowJctType > 0) Then
                    If OnlyShowObjType = objtypesEnum.objtypeBoth Then
                        Call WriteLog()
                    End If

                    If OnlyShowJctType > 0 Then
                        For subgroupcount = 1 To .NumJcts
                            index = JctIndexFromTag(.JctTag(subgroupcount))
                            If index > 0 Then
                                If JctObj(index).JctType <> OnlyShowJctType Then
                                    showit = False
                                    Exit For
                                End If
                            End If
                        Next subgroupcount
                    End If

                    If RequiredObjNum > 0 Then
                        index = GetObjIndexInGroup(groupcount, OnlyShowObjType, RequiredObjNum, False, True)
                        If index <= 0 Then showit = False
                    End If
                End If

                If ShowOnlyGroupType >= 0 And (ShowOnlyGroupType <> mvarGroup(groupcount).GroupType) Then
                    showit = False
                ElseIf Not (.IsGroupInCurrentScenario()) Then
                    showit = False
                End If

                If showit Then
                    ' foundone means something is already in x, so a separator goes in only
                    ' between entries and never leads.
                    If foundone Then
                        x = x & sep
                    End If
                    x = x & .GroupName
                    foundone = True
                End If
            End With
        Next groupcount

        GetGroupComboString = x
    End Function
    ''' <summary>
    ''' Returns the first group whose type equals CheckGroupType and whose name equals the trimmed
    ''' CheckName, or 0 when none does. The comparison is case-sensitive string equality and stored
    ''' names are not trimmed here, so a group must have been stored trimmed to match.
    ''' </summary>
    Friend Function GetGroupNameIndex(ByRef CheckName As String, ByVal CheckGroupType As Group_Cls.grouptypeEnum) As Integer
        GetGroupNameIndex = 0
        Dim gpCount As Integer
        For gpCount = 1 To mvarNumGroups
            If mvarGroup(gpCount).GroupType = CheckGroupType Then
                If mvarGroup(gpCount).GroupName = CheckName.Trim Then
                    GetGroupNameIndex = gpCount
                    Exit For
                End If
            End If
        Next gpCount
    End Function
    ''' <summary>
    ''' Returns the 1-based position of ObjTag in the group's pipe or junction list, -1 if it is
    ''' found only through a subgroup, or 0 if it is absent or LocalGroupNumber is 0. Callers
    ''' starting a fresh search should pass ResetRecursiveStack = True; the recursive calls pass
    ''' False so the stack of visited groups persists through the walk.
    ''' </summary>
    Friend Function GetObjIndexInGroup(ByRef LocalGroupNumber As Integer, ByRef ObjType As objtypesEnum, ByRef ObjTag As Integer, ByRef SearchSubGroups As Boolean, ByRef ResetRecursiveStack As Boolean) As Integer
        If EXE_Mode Then On Error Resume Next

        'if SearchSubGroups is true, will look in groups within this one and return
        ' -1 if the tag is in any of those groups

        GetObjIndexInGroup = 0

        ' Also ends the recursion when a subgroup name does not resolve, because GetGroupNameIndex
        ' then yields 0.
        If LocalGroupNumber = 0 Then Exit Function

        If ResetRecursiveStack Then
            mvarNumRecursiveSteps = 0
        End If

        Dim stepcount As Integer
        Dim subgroupnum As Integer
        Dim subgroupobjindex As Integer
        Dim index As Integer

        If SearchSubGroups Then
            'first check if this is in a group that
            'has already been recursed-into to avoid
            'an infinite loop
            For stepcount = 1 To mvarNumRecursiveSteps
                ' Cycle guard: if group 1 contains subgroup B (group 3) and B in turn contains
                ' group 1, the stack is [1, 3] when group 1 is reached again, so that call returns
                ' 0 instead of recursing.
                If mvarRecursiveGroup(stepcount) = LocalGroupNumber Then
                    GetObjIndexInGroup = 0
                    Exit Function
                End If
            Next stepcount

            mvarNumRecursiveSteps = mvarNumRecursiveSteps + 1
            ' Pushes this group number; the array grows in step with the step count.
            ReDim Preserve mvarRecursiveGroup(mvarNumRecursiveSteps)
            mvarRecursiveGroup(mvarNumRecursiveSteps) = LocalGroupNumber
        End If

        index = 0

        With mvarGroup(LocalGroupNumber)

            ' Any ObjType other than pipe or junction, including objtypeBoth, finds nothing
            ' directly and index stays 0.
            If ObjType = objtypesEnum.objtypePipe Then
                For stepcount = 1 To .NumPipes
                    If .PipeTag(stepcount) = ObjTag Then
                        index = stepcount
                        Exit For
                    End If
                Next stepcount
            ElseIf ObjType = objtypesEnum.objtypeJct Then
                For stepcount = 1 To .NumJcts
                    If .JctTag(stepcount) = ObjTag Then
                        index = stepcount
                        Exit For
                    End If
                Next stepcount
            End If

            If index = 0 And SearchSubGroups Then
                For subgroupnum = 1 To .NumSubGroups
                    ' Subgroups are looked up only among groups of this group's own type.
                    subgroupobjindex = GetGroupNameIndex(CStr(.SubGroupName(subgroupnum)), .GroupType)
                    index = GetObjIndexInGroup(subgroupobjindex, ObjType, ObjTag, True, False)
                    If index <> 0 Then
                        ' Any nonzero result from a subgroup, whether a position or a deeper -1,
                        ' is reported as -1, since a position inside another group means nothing
                        ' to the caller.
                        index = -1
                        Exit For
                    End If
                Next subgroupnum
            End If
        End With

        'must clear this off the stack if SearchSubGroups was used
        If SearchSubGroups Then
            'remove the lastly added group number from the stack
            If mvarRecursiveGroup(mvarNumRecursiveSteps) = LocalGroupNumber Then
                mvarNumRecursiveSteps = mvarNumRecursiveSteps - 1
                ReDim Preserve mvarRecursiveGroup(mvarNumRecursiveSteps)
            End If
        End If

        GetObjIndexInGroup = index
    End Function
    ''' <summary>
    ''' Default property, so manager(i) returns the i-th group; an index outside 1 to NumGroups
    ''' returns Nothing rather than raising.
    ''' </summary>
    Default Friend ReadOnly Property Group(ByVal Index As Integer) As Group_Cls
        Get
            If Index > 0 And Index <= mvarNumGroups Then
                Group = mvarGroup(Index)
            End If
        End Get
    End Property
    Friend ReadOnly Property NumGroups() As Integer
        Get
            NumGroups = mvarNumGroups
        End Get
    End Property
    ''' <summary>
    ''' Counts groups of one type by a linear scan; the count comes back typed as Object.
    ''' </summary>
    Friend ReadOnly Property NumGroups(ByVal Type As Group_Cls.grouptypeEnum) As Object
        Get
            Dim gpCount As Integer
            NumGroups = 0
            For gpCount = 1 To mvarNumGroups
                If mvarGroup(gpCount).GroupType = Type Then NumGroups += 1
            Next gpCount
        End Get
    End Property
    Friend Property Changed() As Boolean
        Get
            Changed = mvarChanged
        End Get
        Set(ByVal value As Boolean)
            mvarChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Returns 0 on success, 1 if NewName already exists for this type in the master registry, 2 if
    ''' OldName is not found here, and 3 if the user declines. When the parent of the current
    ''' scenario also has a scenario group with the old name and type, the user is warned first
    ''' because renaming disconnects the group from the other scenarios.
    ''' </summary>
    Friend Function RenameGroup(ByRef OldName As String, ByRef NewName As String, ByVal LocalGroupType As Group_Cls.grouptypeEnum) As Integer

        ' Fixed at True, so the duplicate test below always goes to GroupMasterRegistry.
        Dim CheckMasterRegistry As Boolean = True

        If EXE_Mode Then On Error Resume Next
        Dim namceindex As Integer
        Dim canRename As Boolean
        Dim sc As Integer
        Dim scenGpIndex As Integer
        Dim gpCount As Integer

        Dim index As Integer
        If CheckMasterRegistry Then
            index = GroupMasterRegistry.GetGroupNameIndex(NewName, LocalGroupType)
        Else
            index = GetGroupNameIndex(NewName, LocalGroupType)
        End If

        If index > 0 Then
            RenameGroup = 1 'new name is duplicate
            Exit Function
        End If

        namceindex = GetGroupNameIndex(OldName, LocalGroupType)
        If namceindex = 0 Then
            RenameGroup = 2
        Else
            'check if this group is already disconnected from its scenario parent.
            ' if so, we allow renaming
            canRename = True

            sc = ScenarioMgr.CurrentNumber
            ' General groups skip the parent check unless AllowGeneralScenarioGroups is set, so
            ' they can always be renamed without the warning.
            If mvarGroup(namceindex).GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral And _
                        Not AllowGeneralScenarioGroups Then
                'do nothing - keep canrename setting as is
            Else
                ' A current scenario whose Parent does not resolve (index 0) leaves canRename
                ' True.
                scenGpIndex = ScenarioMgr.GetScenarioIndex(ScenarioMgr.Scenario(sc).Parent)
                If scenGpIndex > 0 Then
                    If ScenarioMgr.Scenario(scenGpIndex).GetScenarioGroupIndex(CStr(OldName), LocalGroupType) > 0 Then
                        canRename = False
                    End If
                End If
            End If

            If canRename Then
                'disconnect the parent master object
                mvarGroup(namceindex).GroupName = NewName
                'rename it in the master regisry too
                GroupMasterRegistry.mvarGroup(namceindex).GroupName = NewName

                'see if sbugroup name is defined in any other groups and redefine as the new name
                For gpCount = 1 To mvarNumGroups
                    ' Subgroup references in every group are updated so lookups by name in
                    ' GetObjIndexInGroup and the Fill methods still find the renamed group.
                    mvarGroup(gpCount).RenameSubGroups(OldName, NewName)
                Next gpCount

                'change all fluid names in this scenario too
                ScenarioMgr.ChangeFluidGroupsOnGroupRename(OldName, NewName)

                'go up to the root and get old name
                Call ScenarioMgr.Scenario(sc).RenameScenarioGroup(OldName, NewName, LocalGroupType, 1)
            Else
                ' Button2 (No) is the default, so pressing Enter cancels and returns 3 with
                ' nothing renamed.
                If ShowMessage("This group is being used in other scenarios. If you rename it here, it will be disconnected from them and any changes will not be propagated to this new group." & vbCrLf & vbCrLf & _
                                             "Do you want to proceed to disconnect this group and rename it?", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, , , MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    RenameGroup = 3
                    Exit Function
                End If

                'disconnect the parent master object
                mvarGroup(namceindex).GroupName = NewName
                'rename it in the master regisry too
                GroupMasterRegistry.mvarGroup(namceindex).GroupName = NewName

                'see if sbugroup name is defined in any other groups and redefine as the new name
                For gpCount = 1 To mvarNumGroups
                    mvarGroup(gpCount).RenameSubGroups(OldName, NewName)
                Next gpCount

                'change all fluid names in this scenario too
                ScenarioMgr.ChangeFluidGroupsOnGroupRename(OldName, NewName)

                'go up to the root and get old name
                Call ScenarioMgr.Scenario(sc).RenameScenarioGroup(OldName, NewName, LocalGroupType, 3)
            End If

            RenameGroup = 0 'successful
            Changed = True
        End If
    End Function
    ''' <summary>
    ''' Writes nothing at all when there are no groups. Otherwise it writes a blank line, a
    ''' "[GROUPS]" header, "NumberOfGroups =2" and one line per group such as "Group 1 =" followed
    ''' by that group's BuildData text, which ReadAllGroups reads back by key.
    ''' </summary>
    Friend Sub SaveAllGroups(ByRef StreamWriter As IO.StreamWriter)
        If EXE_Mode Then On Error Resume Next
        If mvarNumGroups = 0 Then Exit Sub

        Call StreamWriter.WriteLine()
        Call StreamWriter.WriteLine("[GROUPS]")
        Call StreamWriter.WriteLine("NumberOfGroups =" & ToSTR(mvarNumGroups))

        Dim value As String
        Dim groupcount As Integer
        For groupcount = 1 To mvarNumGroups
            value = "Group " & ToSTR(groupcount) & " =" & mvarGroup(groupcount).BuildData
            Call StreamWriter.WriteLine(value)
        Next groupcount

    End Sub
    ''' <summary>
    ''' Clears all groups, then reads the NumberOfGroups count and each "Group n" line by key
    ''' through GetInputLine. A missing count (numpairs 0) leaves the count at 0, so nothing is
    ''' loaded; a missing group line skips just that group, so the loaded count can be lower than
    ''' the saved one.
    ''' </summary>
    Friend Sub ReadAllGroups(ByRef FileNum As Integer, ByRef ErrLocation As String)
        If EXE_Mode Then On Error Resume Next
        Dim numpairs As Integer = 0

        ErrLocation = ""

        Dim CheckString As String

        Dim ntgs As Integer
        ntgs = 0

        Call ClearAllGroups()

        'number of  Groups
        Dim InputString As String
        Call GetInputLine("NumberOfGroups", numpairs, InputString, ErrLocation)
        If numpairs > 0 Then
            ntgs = CInteger(InputString, False)
        End If

        Dim tankcount As Integer
        For tankcount = 1 To ntgs

            CheckString = "Group " & ToSTR(tankcount)
            Call GetInputLine(CheckString, numpairs, InputString, ErrLocation)
            If numpairs > 0 Then
                ' The placeholder name only lets AddGroup succeed; ParseData must replace it with
                ' the saved name, otherwise the next iteration's AddGroup would find a duplicate
                ' placeholder and skip that group.
                If AddGroup("!!&&NewGroup&&!!", Group_Cls.grouptypeEnum.grouptypeGeneral, False) Then
                    Call mvarGroup(mvarNumGroups).ParseData(InputString)
                End If
            End If
        Next tankcount
    End Sub
    Private Sub Class_Initialize_Renamed()
        mvarNumGroups = 0
    End Sub
    Friend Sub New()
        Class_Initialize_Renamed()
    End Sub

    Private Sub Class_Terminate_Renamed()
        Call ClearAllGroups()
        ' Releases every group and then the array itself.
        Erase mvarGroup
    End Sub
    ''' <summary>
    ''' Releases every group reference and resets the count to 0 but keeps the array's current size;
    ''' the next AddGroup's ReDim Preserve resizes it to fit the new count.
    ''' </summary>
    Friend Sub ClearAllGroups()
        If EXE_Mode Then On Error Resume Next
        Dim index As Integer

        For index = mvarNumGroups To 1 Step -1
            mvarGroup(index) = Nothing
        Next index

        mvarNumGroups = 0
        Changed = True
    End Sub
    ''' <summary>
    ''' Resets this manager's flag and then every group's own Changed flag.
    ''' </summary>
    Friend Sub ClearChangeFlag()
        Changed = False

        Dim index As Integer
        For index = 1 To NumGroups
            mvarGroup(index).Changed = False
        Next index
    End Sub
    ''' <summary>
    ''' Passes the scenario index to every group so each can drop that scenario and shift the ones
    ''' after it.
    ''' </summary>
    Friend Sub DeleteAndShiftScenario(ByVal ScenarioIndex As Integer)

        Dim gpCount As Integer
        For gpCount = 1 To NumGroups
            mvarGroup(gpCount).DeleteAndShiftScenario(ScenarioIndex)
        Next gpCount

    End Sub
    ''' <summary>
    ''' Works through WkspGroups rather than this instance's own array. A deleted pipe is removed
    ''' only from common-size groups and a deleted junction only from the node-type groups, yet
    ''' every group is told via UpdateGroupObjIndex about the object now at the highest model index
    ''' and the deleted index. The active scenario's groups are updated last.
    ''' </summary>
    Friend Sub UpdateGroupsOnPipeJctDelete(ByVal ObjType As objtypesEnum, ByVal DeletedTag As Integer, ByVal DeletedIndex As Integer)

        For gpCount As Integer = 1 To WkspGroups.NumGroups
            Select Case ObjType
                Case objtypesEnum.objtypePipe
                    Select Case WkspGroups.Group(gpCount).GroupType
                        Case Group_Cls.grouptypeEnum.grouptypeCommonSize
                            WkspGroups.Group(gpCount).RemovePipe(DeletedTag, True)

                    End Select
                    WkspGroups.Group(gpCount).UpdateGroupObjIndex(ObjType, PipeObj(MaxPipeIndex).Number, DeletedIndex)
                Case objtypesEnum.objtypeJct
                    Select Case WkspGroups.Group(gpCount).GroupType
                        Case Group_Cls.grouptypeEnum.grouptypeHeatLossNodes, _
                                Group_Cls.grouptypeEnum.grouptypeSourceNodes, _
                                Group_Cls.grouptypeEnum.grouptypeSinkNodes, _
                                Group_Cls.grouptypeEnum.grouptypePressureNodes, _
                                Group_Cls.grouptypeEnum.grouptypeDeadEndNodes
                            WkspGroups.Group(gpCount).RemoveJct(DeletedTag, True)

                    End Select
                    WkspGroups.Group(gpCount).UpdateGroupObjIndex(ObjType, JctObj(MaxJctIndex).Number, DeletedIndex)
            End Select
        Next gpCount
        ScenarioMgr.ActiveScenario.UpdateGroupsOnPipeJctDelete(ObjType, DeletedTag, DeletedIndex, True)
    End Sub
    ''' <summary>
    ''' Clears deletion bookkeeping in every group and then in the active scenario's scenario
    ''' groups, in that order.
    ''' </summary>
    Friend Sub ClearDeletedObjs()
        Dim gpCount As Integer

        'for each group, clear any deletion information
        For gpCount = 1 To NumGroups
            mvarGroup(gpCount).ClearDeletedObjs()
        Next gpCount

        'also clear any deleted pipes,jcts in the current scenario's scengroups object
        ScenarioMgr.ActiveScenario.ClearDeletedScenarioGroupObjs()
    End Sub
    ''' <summary>
    ''' Restores the undeleted tag in every group and then in the active scenario's groups, pairing
    ''' with the removals made when the object was deleted.
    ''' </summary>
    Friend Sub UnDeleteObj(ByVal ObjType As objtypesEnum, ByVal UnDeletedTag As Integer)
        Dim gpCount As Integer

        'for each group, restore the undeleted object
        For gpCount = 1 To NumGroups
            mvarGroup(gpCount).UnDeleteObj(ObjType, UnDeletedTag)
        Next gpCount

        'also restore it in the current scenario's scengroups object
        ScenarioMgr.ActiveScenario.UnDeleteObj(ObjType, UnDeletedTag)
    End Sub
End Class
