Option Strict Off
Option Explicit On

Imports System.Threading
Imports Arrow.AdditionalMath
Imports Arrow.GlobalConstants
Imports Arrow.GlobalDeclarations
Imports RENVEVIA.RegionRoutines
Imports Arrow.Utilities
Partial Friend Class Scenario
    
    ' Scenario Data
    '*****************************************************************
    
    ' System Data

    ' Output Control variables being tracked

    'Visual Preference Output Data

    ' Scroll Bar info

    ' Background Picture info

    'Menu Options
    '*****************************************************************

    ''' <summary>
    ''' Copies every model setting into this scenario's fields. When DoObjcts is set, it also
    ''' rebuilds the junction and pipe lists. When Threaded is True, the wait for a background save
    ''' and the stop and restart of the save timers are all skipped.
    ''' </summary>
    Friend Sub UpdateScenario(Optional ByRef DoObjcts As Boolean = True, Optional ByVal UpdateStatus As Boolean = True, Optional ByVal Threaded As Boolean = False)


        Dim TransientFileIndex As Integer
        Dim CloseTransientOutput As Boolean
        Dim ContinueWithScenarioUpdate As Boolean
        Dim RetStr As String
        Dim TransString As String
        Dim JctObjectIndex As Integer
        Dim JctControlArrayIndex As Integer
        Dim JctName As String
        Dim JctTag As Integer
        Dim JctData As String
        Dim PipeTag As Integer
        Dim PipeData As String
        Dim TempData As String
        Dim ScenarioStr As String
        Dim StartIndex As Integer, Endindex As Integer, DelimIndex As Integer
        Dim ProcessingMessage As String
        Dim J As Integer

        ' Outside EXE_Mode a failing step is skipped and the rest of the update still runs. In
        ' EXE_Mode the first error is logged and the sub exits at once.
        On Error Resume Next

        ContinueWithScenarioUpdate = True

        If EXE_Mode Then
            'this sub needs to exit gracefully if an error occurs because
            'being in compiled (EXE) mode, the program is able to trap this error and
            'display the error message which is not desired
            On Error GoTo Scenario_Error_Handler
        End If

        ContinueWithScenarioUpdate = True

        ' This waits only on a main-thread call, only while a recovery or auto-save thread is
        ' busy, and only when SaveStatus has not passed SaveInProgress.
        If (FORMMDI.RecoveryFileUpdateInProgress Or FORMMDI.AutoSaveThreadInProgress) _
                And (SaveStatus <= SaveState.SaveInProgress) And Not Threaded Then
            'if a recovery file update is in progress by a different thread, display hourglass and wait for that thread to finish
            'this routine must be run on the main thread (i.e., Threaded=False) - doesn't require conditional threading
            Dim TempMesg As String
            If FORMMDI.RecoveryFileUpdateInProgress Then
                TempMesg = "Updating Recovery File. Please wait."
            Else
                TempMesg = "Auto-saving model file. Please wait."
            End If
            FormGlobalMesssage = New Cancel_Form
            FormGlobalMesssage.ShowGenericMessage(AFTAppName, TempMesg, False)
            FormGlobalMesssage.Show()
            FormGlobalMesssage.BringToFront() 'make sure window comes to the front
            Application.DoEvents()
            ' This polls once a second and pumps messages so the window stays responsive. It ends
            ' when SaveStatus leaves the range above SaveRequested up to SaveInProgress.
            Do While SaveStatus > SaveState.SaveRequested And SaveStatus <= SaveState.SaveInProgress
                Thread.Sleep(1000)
                Application.DoEvents()
            Loop
            FormGlobalMesssage.Close()
        End If

        'prevent the auto save and backup file routines from updating during this process
        'this routine must be run on the main thread (i.e., Threaded=False) - doesn't require conditional threading
        If Not Threaded Then FORMMDI.StopThreadedSaveTimers()

        'temp close the file
        If TransOutFile Is Nothing Then
        ElseIf (Not FORMMDI.RecoveryFileUpdateInProgress) And (Not FORMMDI.AutoSaveThreadInProgress) = True Then
            ' The transient output file is closed only when no background save thread is using it.
            TransOutFile.CloseFile(False)
        End If

        CloseTransientOutput = False
        TransientFileIndex = -1

        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Solution Control")

        ' MAIN MENU OPTIONS
        '*************************************************************
        For J = 0 To 8
            ' Slots 0 to 8 are filled, so ScenarioChecklist must hold at least nine entries.
            ScenarioChecklist(J) = CInt(FORMMDI(J))
        Next J
        ScenarioAnalysisType = FORMMDI.AnalysisType
        ScenarioGscAccess = FORMMDI.gscAccess
        ScenarioSizingAccess = FORMMDI.APS_ANS_SizingMode
        ScenarioSSLModel = FORMMDI.SlurryModulesAccess
        ScenarioCostCalcMode = FORMMDI.costcalcMode

        ScenarioLastWorkspaceXValue = FORMWorkspace.DiagramWS.DocPosition.X
        ScenarioLastWorkspaceYValue = FORMWorkspace.DiagramWS.DocPosition.Y
        ScenarioLastZoom = FORMWorkspace.DiagramWS.DocScale

        If FORMWorkspace.BackgroundPictureExists Then
            ScenarioBackgroundPicturePath = FORMWorkspace.BackgroundPicturePath
            ScenarioBackgroundPictureHeight = FORMWorkspace.BackgroundPicture.Height
            ScenarioBackgroundPictureWidth = FORMWorkspace.BackgroundPicture.Width
            ScenarioBackgroundPictureKeepRatio = FORMWorkspace.BackgroundPicture.ImageKeepAspectRatio
        Else
            ScenarioBackgroundPicturePath = ""
            ' A height and width of -1 mark that there is no background picture.
            ScenarioBackgroundPictureHeight = -1
            ScenarioBackgroundPictureWidth = -1
            ScenarioBackgroundPictureKeepRatio = True
        End If

        mvarScenarioOutputFileName = OutputFileName

        mvarScenarioSolutionCtrl = SolutionData

        Call UpdateCurrentScenarioSettings(False)

        'Read in all the static solution info directly from previously saved list
        ScenarioTransientControlData = TransientControl

        Call UpdateCurrentScenarioTransientControl(False)


        ' SYSTEM DATA SCREEN
        '*************************************************************
        'update the system props and pipe overrides
        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Fluid Data")
        ScenarioSysProps.CopyMeFrom(SystemData, AnalysisSetup.Section.ALL_SECTIONS_IN_GROUP, True)

        ' The list is cleared first so that repeated updates do not pile up group names. Only
        ' groups flagged Apply are stored.
        ScenarioFluidGroupApplied.ClearAllElements()
        With WkspGroups
            For GroupIndex As Integer = 1 To .NumGroups
                If .Group(GroupIndex).Apply Then
                    ScenarioFluidGroupApplied.AddElement(.Group(GroupIndex).GroupName, -1)
                End If
            Next GroupIndex
        End With

        Call UpdateCurrentScenarioSysProps(False)


        'Created separate output control options from Print_Output screen so the changes don't
        'take effect until a solution has been run.  This ensures that the output control setting match
        'the result set.
        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Output Control")
        ScenarioOutputData.CopyMeFrom(OutputData)
        NumScenarioJctDeltas = NumJctDeltas
        'update the array size
        If NumScenarioJctDeltas > 0 Then
            ' The upper bound equals the count, and slot 0 is unused. With 3 deltas the array is 0
            ' to 3 and slots 1 to 3 are filled. With no deltas the array is 0 to 5 and nothing is
            ' copied.
            ReDim ScenarioJctDeltas(NumScenarioJctDeltas)
        Else
            ReDim ScenarioJctDeltas(5)
        End If
        'copy the elements
        For JctControlArrayIndex = 1 To NumJctDeltas
            ScenarioJctDeltas(JctControlArrayIndex) = JctDeltas(JctControlArrayIndex)
        Next JctControlArrayIndex
        Call UpdateCurrentScenarioOutputData(False)


        'Visual Report Control
        '*****************************************************
        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Visual Report Control")
        ScenarioVRData.CopyMeFrom(VisualOutput)
        Call UpdateCurrentScenarioVRControl(False)


        'Parametric Control
        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Sizing Control")
        ScenarioOptCtrl.CopyMeFrom(OptimizationData)
        Call UpdateCurrentScenarioOptCtrl(False)

        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Cost Settings")
        ScenarioCostSettings.CopyMeFrom(CostSettings, False)
        Call UpdateCurrentScenarioCostSettings(False)

        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- GSC Control")
        ScenarioGSCCtrl.CopyMeFrom(GSCData)
        ' Only applied variables and goals are kept. Both lists are cleared first, for the same
        ' reason as the fluid groups.
        ScenarioGSCVariables.ClearAllElements()
        With GSCManager
            For VarIndex As Integer = 1 To .NumVariables
                If .VariableObj(VarIndex).Apply Then
                    ScenarioGSCVariables.AddElement(.VariableObj(VarIndex).VariableID, -1)
                End If
            Next VarIndex
        End With

        ScenarioGSCGoals.ClearAllElements()
        With GSCManager
            For GoalIndex As Integer = 1 To .NumGoals
                If .GoalObj(GoalIndex).Apply Then
                    ScenarioGSCGoals.AddElement(.GoalObj(GoalIndex).GoalID, -1)
                End If
            Next GoalIndex
        End With

        Call UpdateCurrentScenarioGSCCtrl(False)  'don't read data

        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Excel Export Apply")
        Call UpdateCurrentScenarioExcelExportApplyInfo(False)

        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Connected Libraries")
        Call UpdateCurrentScenarioDBConnections(False)

        'Update view groups
        If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Groups")
        Call UpdateCurrentScenarioGroups(False)


        'note that we know have three (3) 'modes' for doing a save.
        ' 1) save new data plus all objects in an existing or new scenario
        ' 2) save new data AND objects in an existing or new scenario
        ' 3) save all objects in a new scenario
        'modes 1 and 2 will be executed when the 'recursive' call is made to copy
        'those objects (note that if mode 1 or 2 save new data BUT not objects, then
        'the 'with objects copy scenario' call does this as well)
        'currently, mode 3 only occures when a new scenario is created, thereby, by definition,
        ' the objects will always get saved in that instance
        'future enhancement could look to add a 'save new data and objects in an existing or new scenario'
        ' which would be the equivalent of mode 3 but would also keep the new model data (such as the system
        ' and solution data groups, output settings, etc.). This would be the optimal end state to have
        ' only 1 mode of 'save new data plus all objects in an existing or new scenario'
        'note that saving of all objects of a scenario is currently 'all or nothing' meaning if it were
        'possible to save only 'part' of the objects, it would be necessary to introduce more modes, etc.

        If DoObjcts Then
            'If we will be saving objects, clean up the tags
            ComponentData.JctTagRegister.CleanUpDeletedTags(False)
            ComponentData.PipeTagRegister.CleanUpDeletedTags(False)
            GSCManager.ClearAllUnusedTags()
            WkspGroups.ClearDeletedObjs()

            ' display that the junciton data is being updated
            If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Junctions")


            ComponentData.JctTagRegister.CleanUpDeletedTags(False)

            ' clear the list and totals, (the list and the totals should be in sync with each other)
            Call ClearScenarioJctTagLists()
            Call ClearScenarioJctTagTotals()

            ' loop thru the junctions in the global unit
            Dim bJctUpdated(ComponentData.ScenarioMgr.NumParentJcts) As Boolean
            ' There is one flag per parent junction, valid from 1 to NumParentJcts.
            ' UpdateScenarioJct sets the flag of each parent entry it matches. Entries left False
            ' were removed from the model.
            For JctControlArrayIndex = 1 To MaxJctIndex

                'cannot use the code in unit 10 because each scenario can save a
                'different MaxJctIndex and the global MaxJctIndex could be greater
                'Note: If the control array has not changed since the last update, then the Scenario array is unchanged.
                '      when this is the case, ControlArrayChanged is false and the routine immediately exits.
                UpdateScenarioJct(JctControlArrayIndex, bJctUpdated, True)
            Next JctControlArrayIndex


            ' there is something removal of all the elements that also have to be checked
            ' junctions deleted in the control array will remain in the array list unless they are removed
            For JctControlArrayIndex = 1 To ComponentData.ScenarioMgr.NumParentJcts
                ' A removed junction keeps its tag but is stored as a short record. The record
                ' keeps fields 1, 2 and 5 and drops fields 3 and 4. For "a,b,c,d,e,f" the result
                ' is "DELETED,a,b,e". The data must hold a comma after the fifth field, or the
                ' Substring call raises an error.
                If bJctUpdated(JctControlArrayIndex) = False Then
                    ComponentData.ScenarioMgr.GetParentJctInfo(JctControlArrayIndex, JctTag, JctData)
                    ' found one, remove the junction data from the list but retain the tag number
                    StartIndex = JctData.IndexOf(",") + 1
                    StartIndex = JctData.IndexOf(",", StartIndex) + 1
                    TempData = "DELETED,"
                    TempData &= JctData.Substring(0, StartIndex)
                    StartIndex = JctData.IndexOf(",", StartIndex) + 1
                    StartIndex = JctData.IndexOf(",", StartIndex) + 1
                    EndIndex = StartIndex
                    StartIndex = JctData.IndexOf(",", StartIndex) - 1
                    TempData &= JctData.Substring(EndIndex, StartIndex - EndIndex + 1)
                    ' The tag list and the data list are always added to as a pair, so index N of
                    ' one matches index N of the other.
                    mvarScenarioJctTagsList.Add(JctTag)
                    mvarScenarioJctDataList.Add(TempData)
                End If
            Next JctControlArrayIndex
            'clear the update array for the next array update
            Array.Clear(bJctUpdated, 0, bJctUpdated.Length)


            'one reason to put the update for the pipes and the junctions into separate
            ' subs is mostly because of the need to return a "value reference" of what was 
            ' updated to the caller so that the pipes do not update twice.  This is important
            ' because when a pipe is updated, it is updated from one junction to the next.  The
            ' search routines will locate pipes by jct ID not be accounting for the sequence order.
            ' When a pipe passes the search algorithm once, it is given an ID number in the LOCAL NODE REGISTER
            ' if it is called for updating again (from hitting a different jct in the main loop) then
            ' it will be given a different ID in the LOCAL NODE REGISTER which will result in a duplication.
            ' Supporting global code that deletes all pipes can not be used because it does not delete the Node Registery

            ' display that the pipe data is being updated.
            If UpdateStatus Then FORMMDI.displayStatus("Updating Current Scenario -- Pipes")


            ComponentData.PipeTagRegister.CleanUpDeletedTags(False)

            ' clear the list and totals, (the list and the totals should be in sync with each other)
            Call ClearScenarioPipeTagLists()
            Call ClearScenarioPipeTagTotals()


            ' loop thru the pipes in the global unit
            Dim bPipeUpdated(ComponentData.ScenarioMgr.NumParentPipes) As Boolean
            For PipeObjectIndex As Integer = 1 To MaxPipeIndex
                'set the elevations

                ' set the elevation of the pipe to the jct
                PipeObj(PipeObjectIndex).SetEndElevationsToJcts()

                'do the rest as per normal for pipes
                ' clear the control data
                '***********************************
                TempData = PipeObj(PipeObjectIndex).BuildData(False)

                ' get the pipe scenario tag from the pipe parameter data
                PipeTag = GetObjTag(eObjType.pType, TempData)

                ' The tag and name are registered even when no data is stored for the pipe below.
                Call AddPipeTagNameToList(PipeTag, PipeObj(PipeObjectIndex).Name)

                ' now get the pipe scenario data from the scenario global pipe data list
                ' if the data does not exist, then add it
                JctObjectIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(eObjType.pType, PipeTag)
                ' A positive index means the pipe already exists in the parent list. In that case
                ' its scenario data is merged with the freshly built data, and its parent entry is
                ' marked as seen. Otherwise the built data is stored as it stands.
                If JctObjectIndex > 0 Then
                    ' now get the jct scenario data from the scenario global jct data list
                    ' if the data does not exist, then add it
                    Call ComponentData.ScenarioMgr.GetParentPipeInfo(JctObjectIndex, PipeTag, JctData)

                    ' pipes all use the folowing format:
                    'Scenario Tag #,Scenario Name,Flow Path Name,Upstream Jct Name,dnstream Jct Name,,,
                    TempData = ComponentData.ScenarioMgr.BuildPipeScenarioData(eObjType.pType, JctData, TempData, "", False, appNumbers.appNumberCurrent, 0)

                    ' this pipe has been updated
                    bPipeUpdated(JctObjectIndex) = True
                End If
                'always add, even a global pipe, to support new or edited scenarios
                If Not String.IsNullOrEmpty(TempData) Then
                    ' An empty result adds neither a tag nor data, which keeps the two pipe lists
                    ' the same length.
                    mvarScenarioPipeTagsList.Add(PipeTag)
                    mvarScenarioPipeDataList.Add(TempData)
                End If
            Next PipeObjectIndex

            ' there is something removal of all the elements that also have to be checked
            ' junctions deleted in the control array will remain in the array list unless they are removed
            For PipeObjectIndex As Integer = 1 To ComponentData.ScenarioMgr.NumParentPipes
                ' Each pipe object is visited once in the loop above. So each parent entry is
                ' either marked or handled here as removed, and never both.
                If bPipeUpdated(PipeObjectIndex) = False Then

                    ComponentData.ScenarioMgr.GetParentPipeInfo(PipeObjectIndex, PipeTag, JctData)
                    ' found one, remove the junction data from the list but retain the tag number
                    StartIndex = JctData.IndexOf(",") + 1
                    StartIndex = JctData.IndexOf(",", StartIndex)
                    TempData = "DELETED,"
                    TempData &= JctData.Substring(0, StartIndex)

                    mvarScenarioPipeTagsList.Add(PipeTag)
                    mvarScenarioPipeDataList.Add(TempData)
                End If
            Next PipeObjectIndex
            'clear the update array for the next array update
            Array.Clear(bPipeUpdated, 0, bPipeUpdated.Length)

            'Update all losses being used by objects in global unit
            ComponentData.AddLossMgr.UpdateUsedLosses()

        End If

        'display the current scenario name in the status box
        If UpdateStatus Then FORMMDI.displayStatus(CommonStrings.GetTrimmedScenarioName(ComponentData.ScenarioMgr.CurrentPathName, "Scenario: "))

        ' The timers are restarted only on main-thread calls, matching the earlier stop that is
        ' also skipped when Threaded is True.
        If Not Threaded Then
            'restart the timers
            FORMMDI.StartThreadedSaveTimers()
        End If

Scenario_Error_Handler_Exit:
        Exit Sub

Scenario_Error_Handler:
        ' The error is logged and execution resumes at the exit, so no error reaches the caller.
        WriteToErrorLogFile(Err.Description, Err.Number, New StackFrame(True))
        If Not Threaded Then FORMMDI.StartThreadedSaveTimers()

        Resume Scenario_Error_Handler_Exit


    End Sub
End Class
