Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Friend Class Scenario

    ''' <summary>
    ''' Both branches ask a scenario to send its data with type -2. Index 0 uses this instance, and
    ''' any other index uses the scenario at that position in the manager. The show string is then
    ''' always built from this instance's mvarParentVRData.
    ''' </summary>
    Private Sub BuildVRControl(ByRef ScenarioIndex As Integer, ByRef LocalVRDataUDT As Graphics.VisualPrefInfo, ByRef ErrLocation As String)

        ' When EXE_Mode is set, any runtime error in this routine is skipped and execution goes on
        ' with the next statement, so a failed step leaves later steps working on partial data.
        ' The same pattern is used throughout this class.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim ScenarioType As Integer
        Dim VRDataString As String

        If ScenarioIndex = 0 Then       'the ParentVRData does not have to be read from the file
            ScenarioType = -2
            SendDataToReadMod(ScenarioType)
        Else            'we have to read from the file so the visual preferences match the scenario, not what is currently on the screen
            With ComponentData.ScenarioMgr.Scenario(ScenarioIndex)
                ScenarioType = -2
                .SendDataToReadMod(ScenarioType)
            End With
        End If

        'build the shortened InfoString for this visual preference to pass over to the graphic control
        'need to gather the VRDataUDT values for the scenario
        VRDataString = BuildFullVRShowString(mvarParentVRData)

        BuildVRControlData(ScenarioIndex, LocalVRDataUDT, VRDataString, ErrLocation)

    End Sub

    ''' <summary>
    ''' Builds a comma-separated list of four leading zeros followed by fourteen display flags, 18
    ''' fields in all. Fields are positional, so inserting or reordering one shifts the meaning of
    ''' every later field.
    ''' </summary>
    Private Function BuildFullVRShowString(ByRef LocalUDT As Graphics.VisualPrefInfo) As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim ShowString As String

        ShowString = ""

        ShowString = ShowString & "0,0,0,0"
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowTitle)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowFilename)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowComment)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowUnits)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowOnFirstPipe)
        ShowString = ShowString & "," & ToSTR(LocalUDT.UseClosedSymbols)
        ShowString = ShowString & "," & ToSTR(LocalUDT.UseClosedStyle)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowBackgroundPicture)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowGrid)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowScenarioName)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowTime)
        ShowString = ShowString & "," & ToSTR(LocalUDT.VRShowLinkedPipes)
        ShowString = ShowString & "," & ToSTR(LocalUDT.ShowWkspcSymbols)

        BuildFullVRShowString = ShowString

    End Function

    ''' <summary>
    ''' Drops all stored run results. Only mvarNumArchiveSets is reset; the per-item counts keep
    ''' their old values, so the set count is the value that tells whether results exist.
    ''' </summary>
    Friend Sub ClearAllArchives(Optional ByRef CalledFromStart As Boolean = False)

        If EXE_Mode Then
            On Error Resume Next
        End If

        mvarNumArchiveSets = 0
        mvarJctArchiveData = Nothing
        mvarPipeArchiveData = Nothing

        mvarGeneralDataArchive = Nothing
        mvarSpecialValveChange = Nothing
        mvarRunCompletionInfo = Nothing
        mvarGenOptDataArchive = Nothing

        mvarLegArchiveData = Nothing

        mvarTransientMessageArchiveNumber = Nothing
        mvarTransientMessageArchive = Nothing
        mvarTransientMessageArchiveJctTag = Nothing
        mvarArtificialTransientArchive = Nothing
        mvarTransientJctExtrapolation = Nothing

        ' mvarMsgMgrArchiveLines is declared As Object, so Clear here and Add elsewhere are
        ' resolved at run time under Option Strict Off.
        mvarMsgMgrArchiveLines.Clear()

        mvarOptPipeArchiveData = Nothing
        mvarOptJctArchiveData = Nothing
        mvarCostJctArchiveData = Nothing
        mvarCostPipeArchiveData = Nothing
        mvarGSCVariableArchiveData = Nothing
        mvarGSCGoalArchiveData = Nothing

        'if the output file is currently open, close it so the user can delete it
        If TransOutFile IsNot Nothing Then TransOutFile.CloseFile(False)
        CloseMSOutputFiles()

        ' The stored file name is cleared only when a file was found and deleted; if the file is
        ' already gone the name is left as it is.
        If FileExists(mvarTransientOutputFileNameFullPath) Then
            Kill(mvarTransientOutputFileNameFullPath) 'just delete file instead of waiting until have to

            Me.TransientOutputFileName = ""
        End If

        'if not trying to clear due to archive being cleared, clear the graph data for pump vs system
        If Not (CalledFromStart) Then Graph.ClearPumpVSystemData(FullPath)

    End Sub

    ''' <summary>
    ''' Replaces this scenario's stored run results with a copy of those of the scenario at
    ''' ScenarioIndex, plus its output file when one exists. ClearAllArchives is called without
    ''' CalledFromStart, so the pump-versus-system graph data is cleared as well.
    ''' </summary>
    Friend Sub CopyArchiveDataFrom(ByRef ScenarioIndex As Integer)

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim ArchiveSetIndex, ItemIndex As Integer

        Call ClearAllArchives()
        With ComponentData.ScenarioMgr.Scenario(ScenarioIndex)
            mvarNumArchiveSets = .NumArchiveSets
            mvarNumArchiveJcts = .NumArchiveJcts
            mvarNumArchivePipes = .NumArchivePipes
            mvarNumArchiveGSCVariables = .NumArchiveGSCVariables
            mvarNumArchiveGSCGoals = .NumArchiveGSCGoals
            ' Arrays take the count as upper bound and are filled from index 1, leaving row and
            ' column 0 unused. With 10 junctions and 3 sets this gives an 11 by 4 array filled
            ' from (1,1) to (10,3).
            ReDim mvarJctArchiveData(mvarNumArchiveJcts, mvarNumArchiveSets)
            ReDim mvarPipeArchiveData(mvarNumArchivePipes, mvarNumArchiveSets)

            ReDim mvarGeneralDataArchive(mvarNumArchiveSets)
            ReDim mvarSpecialValveChange(mvarNumArchiveSets)
            ReDim mvarRunCompletionInfo(mvarNumArchiveSets)
            ReDim mvarGenOptDataArchive(mvarNumArchiveSets)

            mvarNumArchiveLegs = .NumArchiveLegs
            ReDim mvarLegArchiveData(mvarNumArchiveLegs, mvarNumArchiveSets)

            ReDim mvarTransientMessageArchiveNumber(mvarNumArchiveSets)
            ' Only the shape is set here; these message arrays are not filled from the source
            ' scenario.
            ReDim mvarTransientMessageArchive(mvarNumArchiveSets, 1)
            ReDim mvarTransientMessageArchiveJctTag(mvarNumArchiveSets, 1)
            ReDim mvarTransientJctExtrapolation(mvarNumArchiveSets)

            mvarMsgMgrArchiveLines.Clear()

            ' The optimisation arrays are only allocated under this check, so the copy loops
            ' further down must use the same check or they would write into arrays that were never
            ' sized.
            If IsAutomatedSizingUsedAny() Then
                mvarNumArchiveOptJcts = .NumArchiveOptJcts
                ReDim Me.mvarOptJctArchiveData(mvarNumArchiveOptJcts, mvarNumArchiveSets)
                mvarNumArchiveOptPipes = .NumArchiveOptPipes
                ReDim Me.mvarOptPipeArchiveData(mvarNumArchiveOptPipes, mvarNumArchiveSets)
            End If
            mvarNumArchiveCostJcts = .NumArchiveCostJcts
            ReDim mvarCostJctArchiveData(mvarNumArchiveCostJcts, mvarNumArchiveSets)
            mvarNumArchiveCostPipes = .NumArchiveCostPipes
            ReDim mvarCostPipeArchiveData(mvarNumArchiveCostPipes, mvarNumArchiveSets)
            If mvarNumArchiveGSCVariables > 0 Then
                ReDim mvarGSCVariableArchiveData(mvarNumArchiveGSCVariables, mvarNumArchiveSets)
            Else  'just dimensioned here because get run-time error of attempting to dimension to zero if try in Run_Mod
                ReDim mvarGSCVariableArchiveData(1, mvarNumArchiveSets)
            End If
            If mvarNumArchiveGSCGoals > 0 Then
                ReDim mvarGSCGoalArchiveData(mvarNumArchiveGSCGoals, mvarNumArchiveSets)
            Else  'just dimensioned here because get run-time error of attempting to dimension to zero if try in Run_Mod
                ReDim mvarGSCGoalArchiveData(1, mvarNumArchiveSets)
            End If

            For ArchiveSetIndex = 1 To mvarNumArchiveSets
                For ItemIndex = 1 To mvarNumArchiveJcts
                    mvarJctArchiveData(ItemIndex, ArchiveSetIndex) = .JctArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                For ItemIndex = 1 To mvarNumArchivePipes
                    mvarPipeArchiveData(ItemIndex, ArchiveSetIndex) = .PipeArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                For ItemIndex = 1 To mvarNumArchiveGSCVariables
                    mvarGSCVariableArchiveData(ItemIndex, ArchiveSetIndex) = .GSCVariableArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                For ItemIndex = 1 To mvarNumArchiveGSCGoals
                    mvarGSCGoalArchiveData(ItemIndex, ArchiveSetIndex) = .GSCGoalArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                mvarGeneralDataArchive(ArchiveSetIndex) = .GeneralDataArchive(ArchiveSetIndex)
                mvarSpecialValveChange(ArchiveSetIndex) = .SpecialValveChange(ArchiveSetIndex)
                mvarRunCompletionInfo(ArchiveSetIndex) = .mvarRunCompletionInfo(ArchiveSetIndex)
                If IsAutomatedSizingUsedAny() Then mvarGenOptDataArchive(ArchiveSetIndex) = .GenOptDataArchive(ArchiveSetIndex)

                For ItemIndex = 1 To mvarNumArchiveLegs
                    mvarLegArchiveData(ItemIndex, ArchiveSetIndex) = .LegArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                If IsAutomatedSizingUsedAny() Then

                    For ItemIndex = 1 To mvarNumArchiveOptJcts
                        mvarOptJctArchiveData(ItemIndex, ArchiveSetIndex) = .OptJctArchiveData(ItemIndex, ArchiveSetIndex)
                    Next ItemIndex

                    For ItemIndex = 1 To mvarNumArchiveOptPipes
                        mvarOptPipeArchiveData(ItemIndex, ArchiveSetIndex) = .OptPipeArchiveData(ItemIndex, ArchiveSetIndex)
                    Next ItemIndex

                End If

                For ItemIndex = 1 To mvarNumArchiveCostJcts
                    mvarCostJctArchiveData(ItemIndex, ArchiveSetIndex) = .CostJctArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                For ItemIndex = 1 To mvarNumArchiveCostPipes
                    mvarCostPipeArchiveData(ItemIndex, ArchiveSetIndex) = .CostPipeArchiveData(ItemIndex, ArchiveSetIndex)
                Next ItemIndex

                ' Message lines are not kept per set, so they are copied once, on the first pass.
                ' When the source has no archive sets the loop never runs and no lines are copied.
                If ArchiveSetIndex = 1 Then
                    For ItemIndex = 0 To .MsgMgrArchiveNumLines - 1
                        mvarMsgMgrArchiveLines.Add(.mvarMsgMgrArchiveLines(ItemIndex))
                    Next ItemIndex
                End If

            Next ArchiveSetIndex

        End With

        Me.TransientOutputFileName = "" 'make sure there is no existing file first
        Me.TransientOutputFileName = GetAvailableTransientOutputFilename()

        ' If the source has no output file nothing is copied, and only the new name is kept.
        If FileExists(ComponentData.ScenarioMgr.Scenario(ScenarioIndex).TransientOutputFileNameFullPath) Then
            FileCopy(ComponentData.ScenarioMgr.Scenario(ScenarioIndex).TransientOutputFileNameFullPath, Me.TransientOutputFileNameFullPath)
        End If

    End Sub

    ''' <summary>
    ''' Makes this scenario a copy of OtherScenario while keeping its own output file name.
    ''' Me.FullPath must already be set, because the tag duplication and the scenario index lookup
    ''' below both go by it.
    ''' </summary>
    Friend Sub CopyMeFrom(ByRef OtherScenario As Scenario, Optional ByRef DoPipeJcts As Boolean = False)
        'When a new scenario is added to an existing project, we need to:
        '   make a copy of the existing parent scenario
        '   add the edit scenario to the project and then immediately make it the edit scenario
        '   then pick up the attributes from the original will just get created when CopyMeFrom statement is used from scenariomgr

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim LocalOutputFileName As String
        Dim iOtherScenario As Scenario
        Dim i, iIndex As Integer
        Dim iGroupIndex, iScenarioIndex As Integer
        Dim GroupCreateData As String

        'we don't want to override any names that the user may have defined so obtain the current scenario output filename
        LocalOutputFileName = Me.mvarScenarioOutputFileName

        Me.Notes = OtherScenario.Notes

        iOtherScenario = OtherScenario

        'Make sure the most recent data is in the archives
        iOtherScenario.LoadScenario(False)
        ' The output file name saved above is put back after these calls, so whatever they set it
        ' to is discarded.
        BuildScenarioUDTs(False)

        'set back to the user-defined output filename
        OutputFileName = LocalOutputFileName

        ' The background picture comes from this instance's parent fields, not from OtherScenario.
        ScenarioBackgroundPicturePath = mvarParentBackgroundPicturePath
        ScenarioBackgroundPictureHeight = mvarParentBackgroundPictureHeight
        ScenarioBackgroundPictureWidth = mvarParentBackgroundPictureWidth
        ScenarioBackgroundPictureKeepRatio = mvarParentBackgroundPictureKeepRatio
        ScenarioCostCalcMode = iOtherScenario.GetScenarioCostCalcMode

        UpdateScenario(False, True, False)

        Me.ReadOnlyScenarioFlag = iOtherScenario.ReadOnlyScenarioFlag

        Me.ScenarioTypeFlag = iOtherScenario.ScenarioTypeFlag

        'TFS 1070
        Me.ScenarioLayerPresetID = iOtherScenario.ScenarioLayerPresetID

        If DoPipeJcts Then

            With iOtherScenario
                'clear all junctions in list box
                Me.ClearScenarioJctTagLists()

                'add the junctions
                Dim JCtIndex As Integer
                For JCtIndex = 0 To .NumScenarioJcts - 1
                    ' The tag list and data list are filled in the same pass so that index i in
                    ' one matches index i in the other.
                    mvarScenarioJctTagsList.Add(GetObjTag(1, .ScenarioJctListData(JCtIndex, False)))
                    mvarScenarioJctDataList.Add(.ScenarioJctListData(JCtIndex, False))
                Next

                'clear all pipes in list box
                Me.ClearScenarioPipeTagLists()

                'add the pipes
                Dim PipeIndex As Integer
                For PipeIndex = 0 To .NumScenarioPipes - 1
                    mvarScenarioPipeTagsList.Add(GetObjTag(2, .ScenarioPipeListData(PipeIndex, False)))
                    mvarScenarioPipeDataList.Add(.ScenarioPipeListData(PipeIndex, False)) 'just copy data from other scenario; no need to go through UpdateScenario function
                Next
            End With

        End If

        'retag the pipes and junctions
        'since a scenario, pipe, or junction will get added, need to call in proper sequence. Scenario adds the collection of pipes to its PipeTags collection
        'and then able to then just add the individual pipes in the MoveScenarioPipeListData
        'also since the locations list gets updated with each addition, have to call in sequence. the scenario adds the collection of pipes or junctions to the locations collection
        'and then able to then just add the individual junctions in the MoveScenarioJctListData
        PipeTagRegister.DuplicateScenarioTags(OtherScenario.FullPath, Me.FullPath)
        JctTagRegister.DuplicateScenarioTags(OtherScenario.FullPath, Me.FullPath)

        'set up the total lists
        Me.ClearScenarioPipeTagTotals()
        Me.ClearScenarioJctTagTotals()

        With OtherScenario
            For iIndex = 0 To .NumScenarioPipesTotal - 1
                ' Part 1 yields the tag and part 2 the name; junctions also pass part 3, the type.
                Me.AddPipeTagNameToList(.GetPipeTagAndNameFromList(iIndex, 1), .GetPipeTagAndNameFromList(iIndex, 2))
            Next iIndex
            For iIndex = 0 To .NumScenarioJctsTotal - 1
                Me.AddJctTagNameToList(.GetJctTagAndNameFromList(iIndex, 1), .GetJctTagAndNameFromList(iIndex, 2), .GetJctTagAndNameFromList(iIndex, 3))
            Next iIndex
        End With

        'copy the group information
        With OtherScenario
            'clear the existing ScenarioGroupData collection

            'Don't clear the other scenario group data so not necessary to create another collection just to copy over
            Me.ClearScenarioGroupDataLines()
            For i = 0 To .NumScenarioGroupDataLines - 1
                mvarScenarioGroupDataLineTitle.Add(item:=.ScenarioGroupDataLineTitle(i))
                mvarScenarioGroupDataLine.Add(item:=.ScenarioGroupDataLine(i))
                mvarScenarioGroupDataOperation.Add(item:=.ScenarioGroupDataOperation(i))
                mvarScenarioGroupDataGroupName.Add(item:=.mvarScenarioGroupDataGroupName(i))
                mvarScenarioGroupDataGroupType.Add(item:=.ScenarioGroupDataGroupType(i))
            Next i

            'Mark the group data is dirty since it's not been read into GroupUDT etc
            Me.ScenarioGroupDataIsDirty = True

            'Handle the scenario group data
            iScenarioIndex = ComponentData.ScenarioMgr.GetScenarioIndex(Me.FullPath)

            'Handle individual groups
            Me.NumScenarioGroups = .NumScenarioGroups

            ' Groups are stored from index 1; slot 0 stays empty.
            ReDim mvarScenarioGroup(Me.NumScenarioGroups)
            For i = 1 To Me.NumScenarioGroups

                ' Each group is rebuilt from its BuildData string into a new Group_Cls, so this
                ' scenario does not share group objects with OtherScenario.
                mvarScenarioGroup(i) = New Group_Cls
                GroupCreateData = .ScenarioGroup(i).BuildData()
                mvarScenarioGroup(i).ParseData(GroupCreateData)

                iGroupIndex = GroupMasterRegistry.GetGroupNameIndex(mvarScenarioGroup(i).GroupName, mvarScenarioGroup(i).GroupType)
                ' Only groups found in the master registry by name and type get this scenario's
                ' index added; a lookup result of 0 or less is skipped.
                If iGroupIndex > 0 Then

                    GroupMasterRegistry(iGroupIndex).AddScenario(iScenarioIndex)
                End If
            Next i
        End With

    End Sub

    ''' <summary>
    ''' Two-phase helper around saving. With ResetData False it copies the current pipe and junction
    ''' data lists into the Save lists, then rebuilds the data lists from the total lists. With
    ''' ResetData True it puts the saved copies back and empties the Save lists. A True call
    ''' therefore restores only what the last False call saved, and if no False call came first the
    ''' data lists end up empty.
    ''' </summary>
    Friend Sub GetDataToWriteToFile(ByRef ResetData As Boolean, Optional ByRef SetAllData As Boolean = False)

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim iNumJcts, iNumPipes As Integer
        Dim iPipeDataTotalIndex As Integer
        Dim iJctDataTotalIndex As Integer

        If ResetData Then
            'clear the current data lists and reset them to the backup data
            mvarScenarioJctDataList.Clear()
            For Each iData As String In mvarScenarioJctDataSaveList
                mvarScenarioJctDataList.Add(item:=iData)
            Next
            mvarScenarioJctDataSaveList.Clear()

            'don't clear the tags since they haven't changed. They are not reset here when junctions are added or deleted.

            mvarScenarioPipeDataList.Clear()
            For Each iData As String In mvarScenarioPipeDataSaveList
                mvarScenarioPipeDataList.Add(item:=iData)
            Next
            mvarScenarioPipeDataSaveList.Clear()

            'don't clear the tags since they haven't changed. They are not reset here when pipes are added or deleted.
        Else
            'copy the current data into the backup data
            mvarScenarioJctDataSaveList.Clear()
            For Each iData As String In mvarScenarioJctDataList
                mvarScenarioJctDataSaveList.Add(item:=iData)
            Next
            mvarScenarioPipeDataSaveList.Clear()
            For Each iData As String In mvarScenarioPipeDataList
                mvarScenarioPipeDataSaveList.Add(item:=iData)
            Next

            ' The loop bounds below are whatever iNumJcts and iNumPipes hold after this call; both
            ' start at 0, and at 0 the data lists are left empty.
            SetFullDataStrings(iNumJcts, iNumPipes, False, appNumbers.appNumberCurrent, 0, False)

            'now put the data into the lists
            'Add to junction data list
            If SetAllData Then Me.ClearScenarioJctTagLists() Else mvarScenarioJctDataList.Clear()
            'add the junctions
            For iJctDataTotalIndex = 1 To iNumJcts
                ' The total lists are zero-based while the loop counts from 1, hence the minus
                ' one; iNumJcts = 3 copies total entries 0, 1 and 2.
                mvarScenarioJctDataList.Add(item:=mvarScenarioJctDataTotal(iJctDataTotalIndex - 1))
                ' Tags are rebuilt only when SetAllData is set. Otherwise the old tag list is kept
                ' while the data list is replaced, so the two lists line up by index only while
                ' the junctions and their order are unchanged.
                If SetAllData Then mvarScenarioJctTagsList.Add(GetObjTag(1, mvarScenarioJctDataList(iJctDataTotalIndex - 1)))
            Next

            'add to pipe data list
            If SetAllData Then Me.ClearScenarioPipeTagLists() Else mvarScenarioPipeDataList.Clear()
            'add the pipes
            For iPipeDataTotalIndex = 1 To iNumPipes
                mvarScenarioPipeDataList.Add(item:=mvarScenarioPipeDataTotal(iPipeDataTotalIndex - 1))
                If SetAllData Then mvarScenarioPipeTagsList.Add(GetObjTag(2, mvarScenarioPipeDataList(iPipeDataTotalIndex - 1)))
            Next

        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to NumScenarioPipesTotal - 1, or for a Part other
    ''' than 0, 1 or 2. Part 0 example: tag 12 with name " Main " gives "12  (Main)", with two
    ''' spaces before the bracket; the name is trimmed only in this form.
    ''' </summary>
    Friend Function GetPipeTagAndNameFromList(ByRef PipeListIndex As Integer, ByRef Part As Integer) As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim iName As String

        'Part=0 ;       Tag and Name on one line
        'Part=1 ;       Only Tag
        'Part=2 ;       Only Name

        If PipeListIndex < 0 Or PipeListIndex >= Me.NumScenarioPipesTotal Then
            Exit Function
        End If

        Select Case Part
            Case 0
                iName = ToSTR(mvarScenarioPipeTagsTotal(PipeListIndex))
                If mvarScenarioPipeNameTotal(PipeListIndex) <> "" Then
                    iName = iName & "  (" & mvarScenarioPipeNameTotal(PipeListIndex).Trim & ")"
                End If
            Case 1
                iName = ToSTR(mvarScenarioPipeTagsTotal(PipeListIndex))
            Case 2
                iName = mvarScenarioPipeNameTotal(PipeListIndex)
        End Select

        GetPipeTagAndNameFromList = iName

    End Function

    ''' <summary>
    ''' Same rules as GetPipeTagAndNameFromList, plus Part 3 for the junction type as text.
    ''' </summary>
    Friend Function GetJctTagAndNameFromList(ByVal JctListIndex As Integer, ByVal Part As Integer) As String

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim iName As String

        'Part=0 ;       Tag and Name on one line
        'Part=1 ;       Only Tag
        'Part=2 ;       Only Name
        'Part=3 ;       Only JcType

        If JctListIndex < 0 Or JctListIndex >= Me.NumScenarioJctsTotal Then
            Exit Function
        End If

        Select Case Part
            Case 0
                iName = ToSTR(mvarScenarioJctTagsTotal(JctListIndex))
                If mvarScenarioJctNameTotal(JctListIndex) <> "" Then
                    iName = iName & "  (" & mvarScenarioJctNameTotal(JctListIndex).Trim & ")"
                End If
            Case 1
                iName = ToSTR(mvarScenarioJctTagsTotal(JctListIndex))
            Case 2
                iName = mvarScenarioJctNameTotal(JctListIndex)
            Case 3
                iName = ToSTR(mvarScenarioJctTypeTotal(JctListIndex))
        End Select

        GetJctTagAndNameFromList = iName

    End Function

    Friend Sub InitializeParentDBConnects()

        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim sstr As String
        Dim i As Integer

        Read_INI_Database() 'reinitialize to be sure scenario databases are current

        mvarNumParentDBConnects = NumDatabases - NumStaticDatabases

        ' When there are no non-static databases the old array is kept as it is; only the count
        ' changes.
        If mvarNumParentDBConnects > 0 Then
            ReDim mvarParentDBObjs(mvarNumParentDBConnects)
            ' Entries are shifted down by the static count and start at 1. With 3 static and 5
            ' total databases, DatabaseObj(4) and (5) go to mvarParentDBObjs(1) and (2), and slot
            ' 0 stays empty.
            For i = NumStaticDatabases + 1 To NumDatabases 'assumes static databases are always listed first
                sstr = DatabaseObj(i).BuildDBString()
                mvarParentDBObjs(i - NumStaticDatabases) = New DatabaseObject
                ' Each entry is copied through its database string into a new DatabaseObject, so
                ' this scenario holds its own objects rather than references to DatabaseObj.
                mvarParentDBObjs(i - NumStaticDatabases).ParseDBInfo(sstr, "", False)
            Next i

        End If

    End Sub

    Friend Function IsThereOutputDataAvailable() As Boolean

        ' Depends only on the archive set count, not on whether the output file exists;
        ' DoesOutFileExist checks the file.
        If Me.mvarNumArchiveSets > 0 Then
            IsThereOutputDataAvailable = True
        Else
            IsThereOutputDataAvailable = False
        End If

    End Function


    Friend Function DoesOutFileExist() As Boolean 'to see if anything to work with

        ' Nothing and blank paths are ruled out before the file system is touched.
        If TransientOutputFileNameFullPath Is Nothing Then Return False
        If TransientOutputFileNameFullPath.Trim.Length = 0 Then Return False
        If FileExists(TransientOutputFileNameFullPath) Then Return True
        Return False
    End Function

End Class
