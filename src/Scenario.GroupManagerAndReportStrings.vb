Partial Friend Class Scenario

#Region " Group Manager Functions "
    ' Compare current scenario groups to parent groups for this scenario, and
    '  store any differences in the form of data lines --
    '  (operation, group name, group type, group data)
    Friend Sub CompareAndBuildScenarioGroupStrings()

        Dim ParentScenarioIndex As Integer
        Dim ScenarioIndex As Integer
        Dim j As Integer
        Dim GroupDone() As Boolean
        Dim ScenarioGroup As Group_Cls
        Dim ParentGroup As Integer
        Dim AddPipeTagCnt As Integer
        Dim AddJctTagCnt As Integer
        Dim AddPipeTag() As Integer
        Dim AddJctTag() As Integer
        Dim ChangesExistFlag As Boolean
        Dim ChangesExistFlag2 As Boolean

        ' All data lines are rebuilt from scratch on every call. For a scenario with no parent the
        ' lists stay empty.
        Call ClearScenarioGroupDataLines()

        Dim NewGroup As New Group_Cls

        ' The array is sized NumScenarioGroups + 1 so the one-based group indexes fit. Element 0
        ' is never used.
        ReDim GroupDone(NumScenarioGroups)

        ' Loop on each scenario group:
        ParentScenarioIndex = ScenarioMgr.GetScenarioIndex(Me.Parent)

        ' If there is no parent, then no rebuild of scenario
        ' group data is required
        If ParentScenarioIndex = 0 Then
            ' This is done directly in code as new groups are created!
        ElseIf DisconnectedFlag Then
            ' For scenario groups that are no longer connected to their parent,
            '  just report them (and those children who inherited them) as such --
            For ScenarioIndex = 1 To NumScenarioGroups
                ScenarioGroup = mvarScenarioGroup(ScenarioIndex)
                If (ScenarioGroup.GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral) And (Not GlobalDeclarations.AllowGeneralScenarioGroups) Then
                    ' Don't create on report for General Scenario Groups if this option (allow general scenario groups)
                    '  is not enabled....
                Else
                    ' The five lists are parallel. The title numbers the line from the count
                    ' before it is added ("Group 1" for the first). The lines below read the new
                    ' entry back at NumScenarioGroupDataLines - 1, so these Adds must stay ahead
                    ' of them.
                    mvarScenarioGroupDataLineTitle.Add("Group " & CStr(NumScenarioGroupDataLines + 1))

                    mvarScenarioGroupDataOperation.Add("DISCONNECT")
                    mvarScenarioGroupDataGroupName.Add(ScenarioGroup.GroupName)
                    mvarScenarioGroupDataGroupType.Add(ScenarioGroup.GroupType)

                    ' Include info about the new group name
                    mvarScenarioGroupDataLine.Add(mvarScenarioGroupDataOperation(NumScenarioGroupDataLines - 1))
                    ' The line reads operation, name, type and full group data, comma-joined, e.g.
                    ' DISCONNECT,name,type,data. Every group of this scenario is listed, not only
                    ' differences.
                    mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupName(NumScenarioGroupDataLines - 1)
                    mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupType(NumScenarioGroupDataLines - 1)
                    mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & ScenarioGroup.BuildData()
                End If

                ScenarioGroup = Nothing
            Next ScenarioIndex
        Else
            ' The loop walks the parent's groups. ScenarioGroup below is the parent's group.
            ' ParentGroup is the index of the group in this scenario with the same name and type,
            ' so mvarScenarioGroup(ParentGroup) is this scenario's copy.
            For ScenarioIndex = 1 To ScenarioMgr.Scenario(ParentScenarioIndex).NumScenarioGroups
                ScenarioGroup = ScenarioMgr.Scenario(ParentScenarioIndex).ScenarioGroup(ScenarioIndex)

                ' If the scenario group is to be ignored (i.e. General Scenario Groups), go ahead and use this information
                '  to set the GroupDone() boolean array, thus preventing this group to be flagged as a new group at the
                '  end of this routine
                If (ScenarioGroup.GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral) And (Not GlobalDeclarations.AllowGeneralScenarioGroups) Then
                    ParentGroup = GetScenarioGroupIndex(ScenarioGroup.GroupName, ScenarioGroup.GroupType)

                    If ParentGroup > 0 Then
                        GroupDone(ParentGroup) = True
                    End If
                Else

                    ' Compare these scenario groups (to parent)  -------------------------
                    ' Address changes for same name parent/alternate groups (of same type)
                    '  here, not the different name group matching, etc., since that occurs
                    '  only once before the standard routines here are called.
                    ParentGroup = GetScenarioGroupIndex(ScenarioGroup.GroupName, ScenarioGroup.GroupType)

                    If ParentGroup > 0 Then
                        ' Address changes to the scenario group:
                        ' Address added pipes/jcts
                        Dim AlternateObjectTags As New SortedList(Of Integer, Integer)
                        Dim ParentObjectTags As New SortedList(Of Integer, Integer)
                        Dim NumObjectTags As Integer

                        ' AlternateObjectTags holds the parent group's pipe tags and
                        ' ParentObjectTags holds this scenario's. SortedList.Add throws
                        ' ArgumentException on a repeated key, so a group must never list the same
                        ' tag twice.
                        NumObjectTags = ScenarioGroup.NumPipes()
                        For j = 1 To NumObjectTags
                            AlternateObjectTags.Add(ScenarioGroup.PipeTag(j), j)
                        Next j
                        NumObjectTags = mvarScenarioGroup(ParentGroup).NumPipes()
                        For j = 1 To NumObjectTags
                            ' Only this scenario's pipes that still resolve in the workspace
                            ' (index above zero) are compared. The junction lists below have no
                            ' such filter.
                            If Workspace_Mod.PipeIndexFromTag(mvarScenarioGroup(ParentGroup).PipeTag(j)) > 0 Then
                                ParentObjectTags.Add(mvarScenarioGroup(ParentGroup).PipeTag(j), j)
                            End If
                        Next j

                        ChangesExistFlag = False
                        Call CommonNumbers.CompareLists(AlternateObjectTags, ParentObjectTags, AddPipeTagCnt, AddPipeTag)
                        If AddPipeTagCnt > 0 Then
                            ChangesExistFlag = True
                            ' NewGroup is one instance reused for every group, so it is reparsed
                            ' from this scenario's group before any tags are added. Its settings
                            ' come from that group, and its object lists hold only the tags
                            ' returned by CompareLists.
                            NewGroup.ParseData((mvarScenarioGroup(ParentGroup).BuildData()))
                            NewGroup.ClearAllObjs(False)
                            For j = 1 To AddPipeTagCnt
                                Call NewGroup.AddPipe(AddPipeTag(j))
                            Next j
                        End If

                        ' Address added jcts
                        AlternateObjectTags.Clear()
                        ParentObjectTags.Clear()
                        NumObjectTags = ScenarioGroup.NumJcts()
                        For j = 1 To NumObjectTags
                            AlternateObjectTags.Add(ScenarioGroup.JctTag(j), j)
                        Next j
                        NumObjectTags = mvarScenarioGroup(ParentGroup).NumJcts()
                        For j = 1 To NumObjectTags
                            ParentObjectTags.Add(mvarScenarioGroup(ParentGroup).JctTag(j), j)
                        Next j

                        ChangesExistFlag2 = False
                        Call CommonNumbers.CompareLists(AlternateObjectTags, ParentObjectTags, AddJctTagCnt, AddJctTag)
                        If AddJctTagCnt > 0 Then
                            ChangesExistFlag2 = True
                            ' The reparse is skipped when pipes were already added, because
                            ' ParseData and ClearAllObjs would wipe them. A group with both kinds
                            ' of change yields a single CHANGED line.
                            If Not ChangesExistFlag Then
                                NewGroup.ParseData((mvarScenarioGroup(ParentGroup).BuildData()))
                                NewGroup.ClearAllObjs(False)
                            End If
                            For j = 1 To AddJctTagCnt
                                Call NewGroup.AddJct(AddJctTag(j))
                            Next j
                        End If

                        If ChangesExistFlag Or ChangesExistFlag2 Then
                            mvarScenarioGroupDataLineTitle.Add("Group " & CStr(NumScenarioGroupDataLines + 1))
                            mvarScenarioGroupDataOperation.Add("CHANGED")
                            mvarScenarioGroupDataGroupName.Add(NewGroup.GroupName)
                            mvarScenarioGroupDataGroupType.Add(NewGroup.GroupType)

                            ' Include info about the new group name
                            mvarScenarioGroupDataLine.Add(mvarScenarioGroupDataOperation(NumScenarioGroupDataLines - 1))
                            mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupName(NumScenarioGroupDataLines - 1)
                            mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupType(NumScenarioGroupDataLines - 1)
                            mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & NewGroup.BuildData()
                        End If
                        ' The group is marked even when nothing changed, so a matched group is
                        ' never reported again as NEW in the loop below.
                        GroupDone(ParentGroup) = True
                    Else
                        ' The group no longer exists in this scenario -- provide a DELETED entry here!
                        mvarScenarioGroupDataLineTitle.Add("Group " & CStr(NumScenarioGroupDataLines + 1))
                        ' A parent group with no match here of the same name and type gives a
                        ' DELETED line with operation, name and type only. No group data follows.
                        mvarScenarioGroupDataOperation.Add("DELETED")
                        mvarScenarioGroupDataGroupName.Add(ScenarioGroup.GroupName)
                        mvarScenarioGroupDataGroupType.Add(ScenarioGroup.GroupType)

                        ' Include info about the new group name
                        mvarScenarioGroupDataLine.Add(mvarScenarioGroupDataOperation(NumScenarioGroupDataLines - 1))
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupName(NumScenarioGroupDataLines - 1)
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupType(NumScenarioGroupDataLines - 1)
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1)
                    End If
                End If

                ScenarioGroup = Nothing
            Next ScenarioIndex

            ' Loop on each scenario group which was not previously matched to the parent --
            '  these are reported with Operation = NEW
            For ScenarioIndex = 1 To NumScenarioGroups
                ' Groups in this scenario left unmatched by the parent loop are written as NEW
                ' with their full data.
                If GroupDone(ScenarioIndex) = False Then
                    ScenarioGroup = mvarScenarioGroup(ScenarioIndex)
                    If (ScenarioGroup.GroupType = Group_Cls.grouptypeEnum.grouptypeGeneral) And (Not GlobalDeclarations.AllowGeneralScenarioGroups) Then
                        ' Don't create on report for General Scenario Groups if this option (allow general scenario groups)
                        '  is not enabled....
                    Else
                        ' Need to add new group with all its objects

                        ' FOR NOW, just estimate the line index from the current number of group data lines...
                        mvarScenarioGroupDataLineTitle.Add("Group " & CStr(NumScenarioGroupDataLines + 1))
                        mvarScenarioGroupDataOperation.Add("NEW")
                        mvarScenarioGroupDataGroupName.Add(ScenarioGroup.GroupName)
                        mvarScenarioGroupDataGroupType.Add(ScenarioGroup.GroupType)

                        ' Include info about the new group name
                        mvarScenarioGroupDataLine.Add(mvarScenarioGroupDataOperation(NumScenarioGroupDataLines - 1))
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupName(NumScenarioGroupDataLines - 1)
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & mvarScenarioGroupDataGroupType(NumScenarioGroupDataLines - 1)
                        mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) = mvarScenarioGroupDataLine(NumScenarioGroupDataLines - 1) & "," & ScenarioGroup.BuildData()
                        ScenarioGroup = Nothing
                    End If
                End If
            Next ScenarioIndex
        End If

        ' The setter only changes ModelSavedFlag on True, so clearing the flag here leaves the
        ' save state as it is.
        ScenarioGroupDataIsDirty = False     ' All current group data is correct

    End Sub

    Friend Sub WriteScenarioGroupSettings(ByRef StreamWriter As IO.StreamWriter, ByRef ScenarioNum As Integer)
        ' scenario header
        Dim myheader As String
        Dim i As Integer

        ' In EXE_Mode a failing write is passed over and the next statement runs, so a partial
        ' section can be written.
        If GlobalDeclarations.EXE_Mode Then On Error Resume Next
        ' A scenario with no data lines writes no section at all, not even the header.
        If Me.NumScenarioGroupDataLines = 0 Then Exit Sub
        ' Scenario 1 gets the bare header. Any other number adds the scenario number and this
        ' scenario's name.
        If ScenarioNum = 1 Then
            myheader = "[GROUP SETTINGS]"
        Else
            myheader = "[GROUP SETTINGS -- SCENARIO #" & CommonStrings.ToSTR(ScenarioNum) & " -- " & Me.Name & "]"
        End If
        StreamWriter.WriteLine()
        StreamWriter.WriteLine(myheader)
        For i = 0 To Me.NumScenarioGroupDataLines - 1
            ' Each line is the title, "= ", then the data line, e.g. "Group 2=
            ' CHANGED,name,type,data".
            StreamWriter.WriteLine(mvarScenarioGroupDataLineTitle(i) & "= " & mvarScenarioGroupDataLine(i))
        Next i
    End Sub

    Friend Sub ResetGroupManagerToScenario(ByRef LocalGroupManager As GroupManager, ByVal ResetFluidGroupApply As Boolean)
        ' Clear the group manager and rebuild it from the groups saved
        '  with this scenario.

        Dim i As Integer
        Dim GroupData As String
        Dim GroupAdded As Boolean

        ' Clear the group manager of all its groups before starting....
        LocalGroupManager.ClearAllGroups()

        ' Loop on all scenario groups for the requested scenario and add them
        '  to the input instance's group manager....
        For i = 1 To NumScenarioGroups
            GroupData = mvarScenarioGroup(i).BuildData()
            GroupAdded = LocalGroupManager.AddGroup(mvarScenarioGroup(i).GroupName, mvarScenarioGroup(i).GroupType, False)
            If GroupAdded Then
                ' This assumes AddGroup appends, so the new group sits at index NumGroups. When
                ' AddGroup returns False, the group's data is dropped and the loop goes on.
                LocalGroupManager(LocalGroupManager.NumGroups).ParseData(GroupData)
            End If

        Next i
    End Sub

    Private Sub SetGroupApplyForFluidGroups()
        ' The global or instance fluid conditions no longer needs to be reset
        '  when running multiple scenarios and/or changing between scenarios.
    End Sub

    Friend Property ScenarioGroupDataIsDirty() As Boolean
        Get
            Return mvarScenarioGroupDataIsDirty
        End Get
        Set(ByVal Value As Boolean)
            mvarScenarioGroupDataIsDirty = Value
            If Value Then
                ' Marking the data dirty also marks the model unsaved, with output to be erased.
                ' Setting False never restores the saved state.
                ModelSavedFlag = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
            End If
        End Set
    End Property

    Friend Sub ChangeScenarioGroupTag(ByVal ObjType As ComponentData.objtypesEnum, ByVal OldTag As Integer, ByRef NewTag As Integer)
        Dim DataChangeExists As Boolean
        Dim i As Integer

        DataChangeExists = False
        ' Only this scenario's groups are touched, not its children. Object types other than pipe
        ' and junction are ignored.
        For i = 1 To NumScenarioGroups
            Select Case ObjType
                Case ComponentData.objtypesEnum.objtypePipe
                    If mvarScenarioGroup(i).IsPipeInGroup(OldTag) Then
                        Call mvarScenarioGroup(i).RemovePipe(OldTag, False)
                        ' A NewTag of zero or less removes the old tag without a replacement.
                        If NewTag > 0 Then
                            Call mvarScenarioGroup(i).AddPipe(NewTag)
                        End If
                        DataChangeExists = True
                    End If
                Case ComponentData.objtypesEnum.objtypeJct
                    If mvarScenarioGroup(i).IsJctInGroup(OldTag) Then
                        Call mvarScenarioGroup(i).RemoveJct(OldTag, False)
                        If NewTag > 0 Then
                            Call mvarScenarioGroup(i).AddJct(NewTag)
                        End If
                        DataChangeExists = True
                    End If
            End Select
        Next i

        ' The dirty flag is set only when some group held OldTag, so an unknown tag leaves the
        ' save state alone.
        If DataChangeExists Then
            ScenarioGroupDataIsDirty = True
        End If
    End Sub

    Friend Sub ClearScenarioGroupDataLines()
        mvarScenarioGroupDataLineTitle.Clear()
        mvarScenarioGroupDataLine.Clear()
        mvarScenarioGroupDataOperation.Clear()
        mvarScenarioGroupDataGroupName.Clear()
        mvarScenarioGroupDataGroupType.Clear()
    End Sub

    Friend Sub UpdateGroupsOnPipeJctDelete(ByVal ObjType As ComponentData.objtypesEnum, ByVal DeletedTag As Integer, ByVal DeletedIndex As Integer, ByVal RemoveFromChildren As Boolean)
        ' NOTE:  The arguments for this routine must be in the same order and have the same names
        '  as the "ObjectDeleteAdjustments" routine in menuedit.vb.
        ' The DeletedTag object is ENOUGH to use to remove it from the scenario group.

        Dim i As Integer
        Dim ScenarioIndex As Integer

        Select Case ObjType
            Case ComponentData.objtypesEnum.objtypePipe
                For i = 1 To NumScenarioGroups
                    If ScenarioGroup(i).IsPipeInGroup(DeletedTag) Then
                        Call ScenarioGroup(i).RemovePipe(DeletedTag, True)
                    End If
                Next i
            Case ComponentData.objtypesEnum.objtypeJct
                For i = 1 To NumScenarioGroups
                    If ScenarioGroup(i).IsJctInGroup(DeletedTag) Then
                        Call ScenarioGroup(i).RemoveJct(DeletedTag, True)
                    End If
                Next i
        End Select

        If RemoveFromChildren Then
            For ScenarioIndex = 1 To ScenarioMgr.NumScenarios
                ' The disconnect check is made on each descendant itself. A connected grandchild
                ' is still reached when the child between them is disconnected.
                If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(ScenarioIndex).FullPath, Me.FullPath) And Not ScenarioMgr.Scenario(ScenarioIndex).DisconnectedFlag Then
                    ' A child is connected and has this pipe through inheritance.... Remove it.
                    Call ScenarioMgr.Scenario(ScenarioIndex).UpdateGroupsOnPipeJctDelete(ObjType, DeletedTag, DeletedIndex, True)
                End If
            Next ScenarioIndex
        End If
    End Sub

    Friend Sub ClearDeletedScenarioGroupObjs()
        ' Clear all group objects in the DELETED pipes / junctions list for EVERY
        '  group in THIS scenario (and its connected children).
        Dim ScenarioIndex As Integer

        For ScenarioIndex = 1 To Me.NumScenarioGroups
            Call ScenarioGroup(ScenarioIndex).ClearDeletedObjs()
        Next ScenarioIndex

        ' Do also for children scenarios
        For ScenarioIndex = 1 To ScenarioMgr.NumScenarios
            ' Deeper descendants are reached once from here and again through each connected
            ' ancestor, so ClearDeletedObjs must tolerate repeated calls.
            If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(ScenarioIndex).FullPath, Me.FullPath) And Not ScenarioMgr.Scenario(ScenarioIndex).DisconnectedFlag Then
                Call ScenarioMgr.Scenario(ScenarioIndex).ClearDeletedScenarioGroupObjs()
            End If
        Next ScenarioIndex
    End Sub

    Friend Sub UnDeleteObj(ByVal ObjType As ComponentData.objtypesEnum, ByVal UnDeletedTag As Integer)
        ' Restore the undeleted object for EVERY group in THIS scenario
        '  (and its connected children).
        Dim ScenarioIndex As Integer

        For ScenarioIndex = 1 To Me.NumScenarioGroups
            Call ScenarioGroup(ScenarioIndex).UnDeleteObj(ObjType, UnDeletedTag)
        Next ScenarioIndex

        ' Do also for children scenarios
        For ScenarioIndex = 1 To ScenarioMgr.NumScenarios
            ' Deeper descendants get UnDeleteObj more than once in the same way, once through each
            ' connected ancestor.
            If ScenarioMgr.IsScenarioADescendantOf(ScenarioMgr.Scenario(ScenarioIndex).FullPath, Me.FullPath) And Not ScenarioMgr.Scenario(ScenarioIndex).DisconnectedFlag Then
                Call ScenarioMgr.Scenario(ScenarioIndex).UnDeleteObj(ObjType, UnDeletedTag)
            End If
        Next ScenarioIndex
    End Sub


#End Region
#Region " Other Data Read/Write for Scenario Objects "

    ' When rebuilding the excel export array, use this routine to
    '  fill it with correct values for this SCENARIO.
    Private Sub BuildExcelExportApplyInfo(ByRef ScenarioIndex As Integer, ByRef LocalApplyList As List(Of Integer), ByRef ErrLocation As String)
        ' NOTE:  The ROOT scenario applies all excel export directives.....

        If GlobalDeclarations.EXE_Mode Then On Error Resume Next

        ' This function retrieves the "APPLY" info from THIS scenario or the
        '  scenario given by the input scenario index -- if the input scenario is (0),
        '  then look at the input info for this scenario.

        Dim ilb As Integer
        Dim errtype As Integer
        Dim tempint As Integer
        Dim itemsupplied As Integer, i1 As Integer
        Dim linedata As String
        Dim fperrloc As Integer
        Dim fplastreadrec As Integer
        Dim comma As Integer
        Dim fpmtochangerec As Integer

        ' Make sure to fail peacefully if possible!!!
        errtype = 0
        ilb = 0
        ErrLocation = ""

        If ScenarioIndex = 0 Then
            ' Find this scenario in the input model file (if it exists)...
            fpmtochangerec = -5
            Call SendDataToReadMod(fpmtochangerec)
        Else
            ' Find the (ScenarioIndex) scenario in the input model file (if it exists)...
            fpmtochangerec = -5
            Call ScenarioMgr.Scenario(ScenarioIndex).SendDataToReadMod(fpmtochangerec)
        End If
        Dim TempString As String = "ExportItemIDs"
        Call GetInputLine(TempString, ilb, linedata, ErrLocation)

        If ilb = 0 And errtype Then Exit Sub

        ' When no ExportItemIDs line exists (ilb = 0) or the count cannot be read, LocalApplyList
        ' is returned unchanged.
        If ilb > 0 Then
            fplastreadrec = 1    'reset to top of input line
            ' Comma sep string for the identified item IDs currently being applied to the scenario!
            Call GetIntegerData(linedata, fplastreadrec, comma, tempint, fperrloc)
            If fperrloc = 0 Then
                ' The first integer is the item count, and the IDs that follow are applied to
                ' LocalApplyList in order. For example, "3,5,-2,0" adds 5, removes 2 and skips the
                ' zero.
                For i1 = 1 To tempint
                    Call GetIntegerData(linedata, fplastreadrec, comma, itemsupplied, fperrloc)
                    ' A read error mid-list stops at once. IDs already applied stay in
                    ' LocalApplyList.
                    If fperrloc Then GoTo exittoolbar
                    If itemsupplied > 0 Then
                        ' Add/update the "apply" to this LocalApplyList
                        If Not LocalApplyList.Contains(itemsupplied) Then
                            LocalApplyList.Add(itemsupplied)
                        End If
                    ElseIf itemsupplied < 0 Then
                        ' Remove this ID from the "APPLY" list for this scenario!
                        itemsupplied = System.Math.Abs(itemsupplied)
                        ' List.Remove on an ID not in the list has no effect.
                        LocalApplyList.Remove(itemsupplied)
                    End If
                Next i1
            End If
        End If

exittoolbar:
        If Not errtype Then
            ErrLocation = ""
        End If
    End Sub

    Friend Sub UpdateCurrentScenarioExcelExportApplyInfo(Optional ByRef ForceFullBuild As Boolean = False)
        ' This routine updates the mvarExcelExportApplyData data for this scenario
        '  (i.e. the ExportItemIDs line) based on the parent and current values/settings.

        Dim RequiredScenarioDataIsRoot As Boolean
        Dim globalexportapply As List(Of Integer)
        ' Build and set local REQUIRED variables
        Dim AddItemIDs As New List(Of Integer)

        ' The store is cleared first so it holds only the one entry built below.
        mvarExcelExportApplyData.Clear()
        RequiredScenarioDataIsRoot = False
        ' Scenario index 1 is the root. The root, a forced full build and a disconnected scenario
        ' all store every applied ID as a positive value. Any other scenario stores only its
        ' difference from the parent.
        If ScenarioMgr.GetScenarioIndex(Me.FullPath) = 1 Then
            ' Always export full data for root .ARD and comparison files
            RequiredScenarioDataIsRoot = True
        ElseIf ForceFullBuild Then
            ' When writing multiple .ARD files, the ROOT file needs to serve as
            '  all settings for all scenarios.
            RequiredScenarioDataIsRoot = True
        ElseIf Me.DisconnectedFlag Then
            RequiredScenarioDataIsRoot = True
        End If

        ' Build the global list of applied items
        globalexportapply = GlobalDeclarations.ExcelExportMgr.GetListofAppliedItemIDs

        If RequiredScenarioDataIsRoot Then
            ' Start with ALL globally applied items
            AddItemIDs = globalexportapply
        Else
            ' Items applied now but not by the parent are added...
            For Each newapplyitem As Integer In globalexportapply
                If Not mvarParentExcelExportApply.Contains(newapplyitem) Then
                    AddItemIDs.Add(newapplyitem)
                End If
            Next newapplyitem

            ' ...and items applied by the parent but not now are removed (negative IDs)
            For Each parentapplyitem As Integer In mvarParentExcelExportApply
                If Not globalexportapply.Contains(parentapplyitem) Then
                    AddItemIDs.Add(-parentapplyitem)
                End If
            Next parentapplyitem
        End If

        ' An empty difference writes no ExportItemIDs entry. BuildExcelExportApplyInfo leaves its
        ' list unchanged when that line is absent.
        If AddItemIDs.Count > 0 Then
            mvarExcelExportApplyData.Add("ExportItemIDs", CommonStrings.ConvertListToCommaSepString(AddItemIDs, True))
        End If
    End Sub

    Friend Sub SetExcelExportSameAsParent()

        ' Remove all settings in current excel export settings array of the scenario....
        Dim excelitem As ExcelExportItem
        ' Every item is switched off first, so nothing stays applied from the current settings
        ' unless the list below sets it.
        For Each excelitem In GlobalDeclarations.ExcelExportMgr.GetExcelExportItemList()
            excelitem.ApplyToExport = False
        Next

        ' Copy Scen. apply data list to GLOBAL level ExcelExportMgr list....
        Call CommonControls.CopyListToList(mvarParentExcelExportApply, mvarScenarioExcelExportApply)
        Call GlobalDeclarations.ExcelExportMgr.SetAppliedItemIDsFromList(mvarScenarioExcelExportApply)
    End Sub

#End Region
#Region " Cost Calculation Mode Functions "
    Friend Function GetScenarioCostCalcMode() As GlobalDeclarations.costcalcmodeEnum
        Return CType(ScenarioCostCalcMode, GlobalDeclarations.costcalcmodeEnum)
    End Function
#End Region

#Region " Other routines "
    ' Reset the "Done" flag array to false (0)
    Private Sub ResetDoneFlag(ByRef LocalGenericList As List(Of Integer), ByVal NewCount As Integer)
        Dim GenericIndex As Integer

        ' Either way the result is NewCount zeros, and the list is only rebuilt when its size
        ' differs. A NewCount of zero or less leaves it empty.
        If LocalGenericList.Count = NewCount Then
            ' Already have the correct array size
            For GenericIndex = 0 To NewCount - 1
                LocalGenericList(GenericIndex) = 0
            Next GenericIndex
        Else
            ' Different array size
            LocalGenericList.Clear()
            For GenericIndex = 0 To NewCount - 1
                LocalGenericList.Add(0)
            Next GenericIndex
        End If
    End Sub

    ' Make sure the string list has the requested count, optionally clearing its values to ""
    Private Sub EnsureStringListCount(ByRef LocalGenericStringList As List(Of String), ByVal LocalCount As Integer, ByVal ClearList As Boolean)
        ' When clearing a string list, MUST ALSO KEEP IN MIND ITS COMPANION LIST!
        Dim GenericIndex As Integer

        If LocalGenericStringList.Count = LocalCount Then
            ' Already have the correct array size
            If ClearList Then
                For GenericIndex = 0 To LocalCount - 1
                    LocalGenericStringList(GenericIndex) = ""
                Next GenericIndex
            End If
        ElseIf LocalGenericStringList.Count < LocalCount Then
            ' increase size keeping current data
            If ClearList Then
                For GenericIndex = 0 To LocalGenericStringList.Count - 1
                    LocalGenericStringList(GenericIndex) = ""
                Next GenericIndex
            End If
            ' Growing keeps existing entries and pads the rest with "".
            For GenericIndex = LocalGenericStringList.Count To LocalCount - 1
                LocalGenericStringList.Add("")
            Next GenericIndex
        Else
            ' decrease size keeping current data
            LocalGenericStringList.RemoveRange(LocalCount, LocalGenericStringList.Count - LocalCount)
            If ClearList Then
                For GenericIndex = 0 To LocalGenericStringList.Count - 1
                    LocalGenericStringList(GenericIndex) = ""
                Next GenericIndex
            End If
        End If
    End Sub

    Friend Sub UpdatePipeJctTotalLists()
        Dim i As Integer
        Dim ParentScenarioIndex As Integer
        Dim ScenarioIndex As Integer
        Dim ParentScenarioDataLine As String
        Dim ScenarioDataLine As String
        Dim TotalScenarioDataLine As String
        Dim ParentPipeJctDataIndex As Integer
        Dim TempBool As Boolean
        Dim TempText As String

        ' The totals are built once. Later calls return at once until ScenarioPipeJctTotalDone is
        ' cleared.
        If ScenarioPipeJctTotalDone Then Exit Sub

        ParentScenarioIndex = ScenarioMgr.GetScenarioIndex(Me.Parent)

        If ParentScenarioIndex > 0 Then
            ' The parent is brought up to date first, so through recursion the chain is built from
            ' the root down.
            ScenarioMgr.Scenario(ParentScenarioIndex).UpdatePipeJctTotalLists()
        End If

        ' ROOT SCENARIO:
        If ParentScenarioIndex = 0 Then
            mvarScenarioJctDataTotal.Clear()
            For i = 0 To mvarScenarioJctTagsTotal.Count - 1
                ' Code 1 selects junction lists and 2 pipe lists. The index is used without a -1
                ' check, so every tag in the root's totals list must be present in its own data
                ' list.
                ParentPipeJctDataIndex = FindObjIndexInScenarioList(1, CInt(mvarScenarioJctTagsTotal(i)), 0, False)
                mvarScenarioJctDataTotal.Add(mvarScenarioJctDataList(ParentPipeJctDataIndex))

            Next i
            mvarScenarioPipeDataTotal.Clear()
            For i = 0 To mvarScenarioPipeTagsTotal.Count - 1
                ParentPipeJctDataIndex = FindObjIndexInScenarioList(2, CInt(mvarScenarioPipeTagsTotal(i)), 0, False)
                mvarScenarioPipeDataTotal.Add(mvarScenarioPipeDataList(ParentPipeJctDataIndex))
            Next i
            ScenarioPipeJctTotalDone = True
            Exit Sub
        End If

        ' SUBORDINATE SCENARIO:
        ' Handle junctions first:
        '  Search each parent junction to see if it has been deleted.  If so, use the parent
        '  junction data and break to the next parent junctions.
        '
        '  If the junction exists, both parent and current, then search for them both and
        '  call the "BuildJctScenarioData".
        mvarScenarioJctDataTotal.Clear()
        ' Each totals list stays parallel to its tags list: one data line per tag, in the same
        ' order.
        For i = 0 To mvarScenarioJctTagsTotal.Count - 1
            ' Look at this scenario -- look for standard and cross listed tags....
            ScenarioIndex = ScenarioMgr.Scenario(ParentScenarioIndex).FindObjIndexInScenarioList(1, CInt(mvarScenarioJctTagsTotal(i)), 1, False)
            ParentPipeJctDataIndex = FindObjIndexInScenarioList(1, CInt(mvarScenarioJctTagsTotal(i)), 0, False)

            ' There are four outcomes. In neither list, the line is built from the current
            ' workspace object. Only in this scenario's list, that line is used. Only in the
            ' parent's list, the parent's line is used. In both, the two lines are merged by
            ' BuildJctScenarioData.
            If ScenarioIndex = -1 Then
                ' Abandoned!!!  Add the parent junction data here instead.
                If ParentPipeJctDataIndex >= 0 Then
                    mvarScenarioJctDataTotal.Add(mvarScenarioJctDataList(ParentPipeJctDataIndex))
                Else
                    ' Junction Defined Now -- Build the junctions as they currently exist....
                    Dim MyArrIndex As Integer

                    MyArrIndex = Workspace_Mod.JctIndexFromTag(CInt(mvarScenarioJctTagsTotal(i)))
                    With GlobalDeclarations.JctObj(MyArrIndex)
                        TempBool = False
                        TempText = .BuildData(TempBool, False)
                        mvarScenarioJctDataTotal.Add(TempText)
                    End With

                End If
            Else
                ' Added object to scenario
                If ParentPipeJctDataIndex = -1 Then
                    ScenarioDataLine = ScenarioMgr.Scenario(ParentScenarioIndex).ScenarioJctListData(ScenarioIndex, True)
                    mvarScenarioJctDataTotal.Add(ScenarioDataLine)
                Else

                    ScenarioDataLine = ScenarioMgr.Scenario(ParentScenarioIndex).ScenarioJctListData(ScenarioIndex, True)
                    ParentScenarioDataLine = mvarScenarioJctDataList(ParentPipeJctDataIndex)
                    TotalScenarioDataLine = ScenarioMgr.BuildJctScenarioData(1, ScenarioDataLine, ParentScenarioDataLine, "")
                    mvarScenarioJctDataTotal.Add(TotalScenarioDataLine)

                End If
            End If
        Next i

        ' Handle pipes next:
        mvarScenarioPipeDataTotal.Clear()
        ' Pipes follow the same four cases as junctions, with merging done by
        ' BuildPipeScenarioData.
        For i = 0 To mvarScenarioPipeTagsTotal.Count - 1
            ' Look at this scenario -- look for standard and cross listed tags....
            ScenarioIndex = ScenarioMgr.Scenario(ParentScenarioIndex).FindObjIndexInScenarioList(2, CInt(mvarScenarioPipeTagsTotal(i)), 1, False)
            ParentPipeJctDataIndex = FindObjIndexInScenarioList(2, CInt(mvarScenarioPipeTagsTotal(i)), 0, False)

            If ScenarioIndex = -1 Then
                ' Abandoned!!!  Add the parent pipe data here instead.
                If ParentPipeJctDataIndex >= 0 Then
                    mvarScenarioPipeDataTotal.Add(mvarScenarioPipeDataList(ParentPipeJctDataIndex))
                Else
                    ' Pipe is not yet defined -- use current pipe to build the TOTAL data line here....
                    Dim MyArrIndex As Integer

                    MyArrIndex = Workspace_Mod.PipeIndexFromTag(CInt(mvarScenarioPipeTagsTotal(i)))
                    TempText = GlobalDeclarations.PipeObj(MyArrIndex).BuildData(False)
                    mvarScenarioPipeDataTotal.Add(TempText)
                End If
            Else
                ' Added object to scenario
                If ParentPipeJctDataIndex = -1 Then
                    ScenarioDataLine = ScenarioMgr.Scenario(ParentScenarioIndex).ScenarioPipeListData(ScenarioIndex, True)
                    mvarScenarioPipeDataTotal.Add(ScenarioDataLine)
                Else

                    ScenarioDataLine = ScenarioMgr.Scenario(ParentScenarioIndex).ScenarioPipeListData(ScenarioIndex, True)
                    ParentScenarioDataLine = mvarScenarioPipeDataList(ParentPipeJctDataIndex)

                    TotalScenarioDataLine = ScenarioMgr.BuildPipeScenarioData(1, ScenarioDataLine, _
                                                ParentScenarioDataLine, _
                                                "", _
                                                False, _
                                                GlobalDeclarations.appNumbers.appNumberCurrent, _
                                                0)
                    mvarScenarioPipeDataTotal.Add(TotalScenarioDataLine)

                End If
            End If
        Next i

        ScenarioPipeJctTotalDone = True

    End Sub

    ' Build the system properties for this current scenario from the parent
    '  (or from the defaults for the ROOT scenario).
    Friend Sub UpdateSceanrioUDTs()
        Dim RS As String
        Dim ParentScenarioIndex As Integer

        ' This uses the same build-once and parent-first pattern as UpdatePipeJctTotalLists.
        If ScenarioUDTslDone Then Exit Sub

        ParentScenarioIndex = ScenarioMgr.GetScenarioIndex(Me.Parent)

        If ParentScenarioIndex > 0 Then
            ScenarioMgr.Scenario(ParentScenarioIndex).UpdateSceanrioUDTs()
        End If

        ' ROOT SCENARIO:
        If ParentScenarioIndex = 0 Then
            ' The root starts from the system defaults. A child starts from a copy of every
            ' section of its parent's properties.
            Call ComponentData.LoadSysDataDefaults(ScenarioSysProps)
            Call BuildSysProps_Arrow(0, ScenarioSysProps, RS)

            Me.ScenarioUDTslDone = True
            Exit Sub
        End If


        ' SUBORDINATE SCENARIO:
        ScenarioSysProps.CopyMeFrom(ScenarioMgr.Scenario(ParentScenarioIndex).GetScenarioSysProps, _
            AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

        Call BuildSysProps_Arrow(0, ScenarioSysProps, RS)
        Me.ScenarioUDTslDone = True

    End Sub

#End Region
#Region " Appendix and properties for individual structures (UDTs) "

    ' Solution Information
    Friend ReadOnly Property GetScenarioSolutionControl() As ComponentData.SolutionInfo
        Get
            Return mvarScenarioSolutionCtrl
        End Get
    End Property

    ' System Information
    Friend ReadOnly Property GetScenarioSysProps() As ComponentData.SystemProperties
        Get
            Return ScenarioSysProps
        End Get
    End Property

    ' Sectioning Information
    Friend ReadOnly Property GetScenarioSectioningProps() As ComponentData.SectioningProperties
        Get
            ' ComponentData.SectioningProperties is only a placeholder.
            ' Will have to deal with this when we consider sectioning
            Dim tmp As ComponentData.SectioningProperties
            Return tmp
        End Get
    End Property

    ' Transient Numerics
    Friend ReadOnly Property GetScenarioTransientControl() As ComponentData.TransientControlStyle
        Get
            Return Me.ScenarioTransientControlData
        End Get
    End Property

    Friend ReadOnly Property GetScenarioCostSettings() As Optimization_Mod.CostInfoType
        Get
            Return ScenarioCostSettings
        End Get
    End Property

    ' Optimization & Parameter Control
    Friend ReadOnly Property GetScenarioGSC() As Optimization_Mod.OptimizationInfo
        Get
            Return Me.ScenarioGSCCtrl
        End Get
    End Property

#End Region
#Region " Strings necessary for report writing "
    ' Used in help and report writing modules
    Friend ReadOnly Property GetScenarioModuleStateValue(ByVal ModuleIndex As Integer) As String
        Get
            Dim ModuleStateString As String

            Select Case ModuleIndex
                Case GlobalDeclarations.ModuleEnum.ModuleGSC
                    ' From the scenario data, return the use state for this scenario.
                    If Me.ScenarioGscAccess = 1 Then
                        ModuleStateString = "Use"
                    ElseIf Me.ScenarioGscAccess = 2 Then
                        ModuleStateString = "Ignore"
                    Else
                        ModuleStateString = "Unavailable"
                    End If
                Case GlobalDeclarations.ModuleEnum.ModuleXTS
                    ' An analysis type other than 1 or 2 leaves the string unset, so Nothing is
                    ' returned. The other modules do the same for values not listed.
                    If Me.ScenarioAnalysisType = 1 Then
                        ' return the appropriate string (unavailable or steady only)
                        If GlobalDeclarations.XTSTotkenState = GlobalDeclarations.copyproStateEnum.copyproStateCheckedOut Then
                            ModuleStateString = "Steady Only"
                        Else
                            ModuleStateString = "Unavailable"
                        End If
                    ElseIf Me.ScenarioAnalysisType = 2 Then
                        ModuleStateString = "Transient"
                    Else

                    End If

                Case GlobalDeclarations.ModuleEnum.ModuleSSL
                    If Me.ScenarioSSLModel = 1 Then
                        ModuleStateString = "Disable"
                    ElseIf Me.ScenarioSSLModel = 2 Then
                        ModuleStateString = "Settling"
                    ElseIf Me.ScenarioSSLModel = 0 Then
                        ModuleStateString = "Unavailable"
                    Else

                    End If
                Case GlobalDeclarations.ModuleEnum.ModuleANS
                    If Me.ScenarioSizingAccess = 0 Then
                        ModuleStateString = "Unavailable"
                    ElseIf Me.ScenarioSizingAccess = 1 Then
                        ModuleStateString = "Not Used"
                    ElseIf Me.ScenarioSizingAccess = 3 Then
                        ModuleStateString = "Network"
                    Else

                    End If
                Case GlobalDeclarations.ModuleEnum.ModulePFA
                    If Me.ScenarioPFAAccess = 0 Then
                        ModuleStateString = "Unavailable"
                    ElseIf Me.ScenarioPFAAccess = 2 Then
                        ModuleStateString = "Ignore"
                    ElseIf Me.ScenarioPFAAccess = 1 Then
                        ModuleStateString = "Use"
                    Else

                    End If
                Case Else
                    ' Any module index not listed here returns "MISSING_MOD".
                    ModuleStateString = "MISSING_MOD"
            End Select

            Return ModuleStateString
        End Get
    End Property

    Friend Function GetModuleParamDictionary() As Dictionary(Of Integer, String)
        ' Build a dictionary which holds the index (enumerated value)
        ' and the name of the module itself -- the corresponding state is returned
        ' by the property above!

        Dim OptionsList As New Dictionary(Of Integer, String)
        With OptionsList
            ' Keys are ModuleEnum values that GetScenarioModuleStateValue accepts. Dictionary.Add
            ' throws on a repeated key.
            .Add(GlobalDeclarations.ModuleEnum.ModuleGSC, "Goal Seek & Control (GSC)")
            .Add(GlobalDeclarations.ModuleEnum.ModuleXTS, "Extended Time Simulation (XTS)")
            .Add(GlobalDeclarations.ModuleEnum.ModuleANS, "Automated Network Sizing (ANS)")
        End With

        Return OptionsList
    End Function

    ' Based on the Scenario Specific settings, return the TEXT which describes the
    '  model settings
    Friend Function GetScenarioAnalysisType() As String
        Dim ReturnText As String

        ' Analysis types other than those listed return Nothing.
        Select Case ScenarioAnalysisType
            Case Common_Mod.runmodenum.runmodsteady
                Dim s1 As String = ""
                If Common_Mod.GetAppNumber(s1) = 20 Then
                    ReturnText = "Arrow(TM) Steady"
                Else
                    ReturnText = "Steady Only"
                End If
            Case Common_Mod.runmodenum.runmodtransient, Common_Mod.runmodenum.runmodsstransient
                ReturnText = "Transient"
            Case Else

        End Select

        Return ReturnText
    End Function

    Friend Function GetAllMsgMgrArchiveLines() As List(Of String)
        ' Return all line data values from the scenario message manager archive
        '  data in a single simple list!
        Dim i As Integer
        Dim ListOut As New List(Of String)

        ' A new list is returned, so adding or removing lines in it does not change the archive.
        ' MsgMgrArchiveNumLines must not exceed the number of archive entries.
        For i = 0 To Me.MsgMgrArchiveNumLines - 1
            ListOut.Add(Me.mvarMsgMgrArchiveLines(i))
        Next i

        Return ListOut
    End Function

#End Region

#Region " Routines to specifically set dirty flag "

    Friend Property CheckpointFileTimeSteps As HashSet(Of Integer)
        Get
            ' The getter never returns Nothing. A set to Nothing is replaced by a new empty set on
            ' the next read.
            If mvarCheckpointFileTimeSteps Is Nothing Then
                mvarCheckpointFileTimeSteps = New HashSet(Of Integer)
            End If
            Return mvarCheckpointFileTimeSteps
        End Get

        Set(ByVal value As HashSet(Of Integer))
            mvarCheckpointFileTimeSteps = value
        End Set
    End Property

#End Region

End Class
