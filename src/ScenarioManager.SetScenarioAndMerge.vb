Imports System.ServiceModel.Channels
Imports DevExpress.Data.TreeList.Nodes.Operations
Imports DevExpress.Utils.Extensions
Imports System.IO
Imports System.IO.Compression

Partial Friend Class ScenarioManager


    Friend Function SetScenario(ByRef ScenarioPathName As String) As String

        'Returns "" if successful
        'Returns error message if not successful

        Dim SavedSnapState As Integer
        Dim TempSnapState As Boolean = False

        Dim CurrentScenarioIndex As Integer = ComponentData.ScenarioMgr.GetScenarioIndex(ScenarioPathName)

        SettingScenario = True 'mark that we have started correctly

        If GlobalDeclarations.FORMWorkspace.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.Isometric Then

            'NOTE THIS IS CALLED IN THE RIGHT PLACE BEFORE DataFiles ARE OPEN
            'Get rid of grid snap when going into iso mode.
            'Otherwise, the interaction with snap, and the conversion of pipes to ChamferSegments, creates a mess
            TempSnapState = True
            ' The preference is put back at the end of this block, but the live snap state stays
            ' off. The value saved here is applied again after the load, or at ErrLabel on the
            ' error path.
            SavedSnapState = WorkspacePref.SnapToGrid
            SetSnapToState(GoSnapSettingsEnum.GoSnapNone)

            SetIsometricState(False, True)
            System.Windows.Forms.Application.DoEvents()
            'need to delay the reset of the snap state, at least the first time that we switch (only) to Iso mode, this happens due to "isometric"
            'setting in the DB. The Workspace has to be redrawn (which doesn't happen until onpaint) before the redraw takes the isometric
            'setting. So changing SnapState here defeats that process. We need to allow onpaint to happen first.

            WorkspacePref.SnapToGrid = SavedSnapState
        End If


        ' Workspace undo and redo entries refer to the objects of the scenario being left, so both
        ' lists are emptied and the menus are reloaded to match.
        UndoRedoManager.ClearUndoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
        UndoRedoManager.ClearRedoList(UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
        LoadUndoRedoMenus(FORMMenus.tb_Workspace_Undo, FORMMenus.ts_Undo, FORMMenus.tb_Workspace_Redo, FORMMenus.ts_Redo, UndoRedoMgr.actionListArchetypeEnum.listArchetypeWorkspace)
        SetAllScenarioComparisonLayersReloadFlag()

        ' ErrLabel relies on this flag to tell an unarchive failure from other errors, so it must
        ' be False until the unarchive block sets it.
        ProcessingUnarchive = False

        SolverError = SolverErrorEnum.NO_ERRORS
        TransientSolverError = SolverErrorEnum.NO_ERRORS
        MultiScenarioOutputWarningExists = False 'probably un-needed, but just to proctect against an old waervside

        'Check to ensure we have the proper data.
        'Error can occurr when using the Results Archive (Undo/Redo) feature
        Dim ScenarioIndex As Integer = GetScenarioIndex(ScenarioPathName)
        ' Index 0 means the path is unknown. The function returns before any data is loaded.
        If ScenarioIndex = 0 Then
            SetScenario = CommonStrings.ToSTR(False)
            Exit Function
        End If

        Units_Mod.UnitsConversionMessageForm = Nothing

        ' The current path must be set before the parent data and scenario data are loaded.
        CurrentPathName = ScenarioPathName

        GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up Parent Data")
        Call BuildParentData(ScenarioIndex, False)

        Dim ErrString As String = mvarScenario(ScenarioIndex).LoadScenario(True)

        ' The base scenario is converted to student junction types before the variable-properties
        ' setting is checked; modes 2 and 3 are reset to 0.
        If ComplexityLevel >= 100 Then
            'AFTSTD-1625 Changing to student goes before figuring out variable props
            '- if you are in normal changing to student might enable something     
            mvarScenario(1).ChangeToStudentJunctionsTypes() 'AFTSTD-681
            'otherwise Student levels can break things

            Select Case SystemData.VariableProperties
                Case 2, 3
                    SystemData.VariableProperties = 0
            End Select

        End If

        ' This is set before the load error is returned, so the workspace is flagged as changed on
        ' that path too.
        WorkspaceChangeFlag = True

        If Not String.IsNullOrEmpty(ErrString) Then
            GoTo ErrLabel
        End If

        CheckOutputUnits()

        If Not UseOutputFileOnly Then
            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up Object Connections")
            AutoConnectAll(True, True)
        End If

        SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)

        UpdateSimulationEndNames(ComponentData.TransientControl)

        CheckTeeWyeArrangementsAndAskUser()
        DesignAlertMgr.ReMapAllObjectsAndSets()

        If IsAutomatedSizingUsedAny() Then
            OptimizationData.DependentDesignJctMgr.ReconstructOnLoad()
        End If

        GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up Final Information")

        ErrString = "Setting the maximum/minimum pipe diameters"
        FindMaxMinDia()

        If IsAutomatedSizingUsedAny() Then 'TFS52343
            SetCostReportParamAvailibility(2, OptimizationData.ObjectiveCategory, OptimizationData.ObjectiveCostType(1))
        Else
            SetCostReportParamAvailibility(CInt(FORMMDI.costcalcMode), CostSettings.CostDataType, CostSettings.CostType(1))
        End If
        SetUserCostReportUnits()


        ' Generation is the number of separators in the path, e.g. 0 for the base scenario and 2
        ' for a grandchild.
        mvarGeneration = CommonStrings.CountCharacterOccurence(mvarCurrentPathName, ScenarioPathSeparator)

        ErrString = "Setting raw data references"
        SetRawDataReferences(0)

        ' Unarchiving is skipped in batch mode, when fluid IRs were not found, or when only the
        ' output file is used.
        Dim DoUnarchive As Boolean = True 'determine if we should go to Cook and Unarchive the results
        If BatchMode Then 'don't set up the solver, etc, if we are batching
            DoUnarchive = False
        ElseIf Not RefProp.FluidIRsNotFound Is Nothing AndAlso RefProp.FluidIRsNotFound.Count > 0 Then
            'not set it up for IRs that have not been found.
            DoUnarchive = False
        ElseIf UseOutputFileOnly Then 'don't put it, the length of time to open all the output files 
            'irritates the analyst 
            DoUnarchive = False
        End If

        If DoUnarchive Then
            ProcessingUnarchive = True 'The first thing we try here is to unarchive and display any old output
            'Occasionally, however, we can't unarchive what is on disk.
            'We want to try this though as the calculations in cook, which post calculates costs, can often take 3 - 5 minutes
            'while unarchiving is very quick in comparison

            FORMOutput.ClearFormOutputCtrls(0)
            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up To Unarchive Output Data")
            ErrString = SetupSolverForUnarchive()
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Back from SetupSolverForUnarchive, error = " & ErrString, 0, "", 8, 0, False)
            ' The jump goes to ErrLabel with ProcessingUnarchive still True. That path shows the
            ' re-run message and clears ErrString, so a failed unarchive does not fail the
            ' scenario switch.
            If Not String.IsNullOrEmpty(ErrString) Then GoTo ErrLabel

            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Unarchiving Output Data")

            ' With ErrorTrap off, any active error handler is turned off so runtime errors
            ' propagate.
            If Not ErrorTrap Then
                On Error GoTo 0
            End If

            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Calling DisplayArchiveData steady", 0, "", 8, 0, False)
                DisplayArchiveData()

            Else
                ' A transient run only unarchives when its output file exists on disk.
                If FileExists(mvarScenario(ScenarioIndex).TransientOutputFileNameFullPath) Then
                    If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Calling DisplayArchiveData transient", 0, "", 8, 0, False)
                    DisplayArchiveData()
                End If

            End If


            ProcessingUnarchive = False
        End If


        If UseOutputFileOnly Then
            FORMOutput.ClearFormOutputCtrls(0)
            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up To Unarchive Output Data")

            'we may insttruct Cook to build a [new] output file. This is done, for instance, if one
            'sets up using the solver option of not clearing out an existing output file.
            'In this case, we will unarchive and create Output and AlertList Archive data,  and then later setup the solver
            'and begin the simulation
            If Not ComponentData.ScenarioMgr.DoesCurrentHaveDataAvailable() Then
                DesignAlertMgr.ClearAllDAHitStatus(False)
                DeleteFile((ComponentData.ScenarioMgr.ActiveScenario.TransientOutputFileNameFullPath))
            End If

            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Setting Up Object Connections")
            ' Object connections are made here because the earlier AutoConnectAll is skipped when
            ' only the output file is used.
            AutoConnectAll(True, True)

            ErrString = SetupSolverForUnarchive()

        End If

        If UseOutputFileOnly AndAlso ComponentData.ScenarioMgr.DoesCurrentHaveDataAvailable() Then

            UnarchiveOutput(1, False) 'default to cook scenarion number

            ActiveScenario.UnarchiveMessages()

            ViewResults(True, False, True, -1)

            ArrangeFormOutput()
        End If
        If OutputData.IsThereOutput Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Calling SetModelStatus with output", 0, "", 8, 0, False)
            Call SetModelStatus(False, False, False) 'this sets all objects according to output data
        Else
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Calling SetModelStatus no output", 0, "", 8, 0, False)
            SetModelStatus(False, False, True)
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Calling ShowLabelDirections no output", 0, "", 8, 0, False)
            FORMOutput.ShowLabelDirections(True)
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Done in SetScenario", 0, "", 8, 0, False)

        SetScenario = ""
        ' A read-only lock marks the scenario read-only and locks all objects and annotations
        ' after the load.
        If ComponentData.Lock.GetIsReadOnly Then
            ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag = 1
            ReadOnlyLockAllObjs()
            ComponentData.AnnotationMgr.ReadOnlyLockAllAnnotations()
        End If

        If DemoType = 4 Then 'demo version, don't let a save be done
            ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag = 1
        End If

        GlobalDeclarations.FORMMDI.displayStatus(GetTrimmedScenarioName((ComponentData.ScenarioMgr.CurrentPathName), "Scenario: "))
        If TempSnapState Then 'Restore the snap to state if we had changed it
            GlobalDeclarations.FORMMDI.displayStatus("Loading Scenario -- Configuring Isometric Grid")

            'OK, this is confusing, but it is necessaryto avoid the putting of the above in any old
            ' undolist.
            'Normally, when we do something causing a snap change, we first force object undo, snap the stuff,
            'then un-force undo. When we are changing scenarios, the objects for the new scenario already have
            'their undo values correctly chosen and should not be changed at this point. Therefore, we need to
            'start a selected Objs workspace undo. This keeps the object undo from being affected, and only creates
            'an entry in the WorkspaceUndo.

            'place some parentheticals to insure things work in the right order
            'TFS 84852
            SelectedObjs.SuppressWorkspaceUndo = True
            ' Snapping stays suppressed while the snap and isometric states are reapplied. It is
            ' re-enabled only for the final pass that snaps every pipe and junction.
            FORMWorkspace.SuppressSnapping = True

            My.Application.DoEvents()
            SetSnapToState(WorkspacePref.SnapToGrid)
            SetIsometricState(True, True)

            FORMWorkspace.SuppressSnapping = False 'now unsuppress for the setting of isometric angles
            SnapAllPipeAndJunctions(True, False, False, False)

            SelectedObjs.SuppressWorkspaceUndo = False 'return abck to normal processing

            GlobalDeclarations.FORMMDI.displayStatus(GetTrimmedScenarioName(mvarCurrentPathName, "Scenario: "))
        End If

        SettingScenario = False

        Exit Function

ErrLabel:
        If ProcessingUnarchive Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then CommonFiles.WriteDebugLineToFile("Unarchive error in SetScenario, err =" & Err.Number & ", " & Err.Description, 0, "", 8, 0, False)
            Dim MessStr As String
            MessStr = "Error " & CommonStrings.ToLowerAFT(ErrString) & ". Please re-run the scenario to create output data."
            ShowMessage(MessStr, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

            'For issue 85684. We get here if caused by a rev mismatch between the output file revision and output appliation revision.
            'Make the output appear as though we did not try to unarchive. This means clearing all output windows.
            ClearOutputWindows(False, True, False, False, False) 'don't show the cleared object output tab

            ErrString = ""
        End If


        ' On the error path, the snap state saved before the load is restored without suppressing
        ' snapping.
        If TempSnapState Then
            SelectedObjs.SuppressWorkspaceUndo = True

            'now setting to origingal state
            My.Application.DoEvents()
            SetSnapToState(SavedSnapState)
            SetIsometricState(True, True)
            SnapAllPipeAndJunctions(True, False, False, False)

            SelectedObjs.SuppressWorkspaceUndo = False 'return abck to normal processing
        End If

        SettingScenario = False
        SetScenario = ErrString
    End Function

    Friend Sub ClearAllScenarios()


        'Called by File.New and File.ReOpen; [first] clears out all scenario info

        If EXE_Mode Then On Error Resume Next

        Dim I As Integer

        ' Slots are cleared from the top down and slot 0 is left as is. Afterwards no scenario is
        ' current ("None", number 0).
        For I = mvarNumScenarios To 1 Step -1
            mvarScenario(I) = Nothing
        Next I
        mvarScenarioNameIndexDictionary.Clear()
        mvarScenarioHierarchyDictionary.Clear()
        mvarNumScenarios = 0

        mvarCurrentPathName = "None"
        mvarCurrentNumber = 0
        InitialScenarioNum = 0


    End Sub


    Friend Sub ClearAllButBaseScenario()

        'Called by MDI form to clear everthing except the base scenario

        If EXE_Mode Then On Error Resume Next


        Dim I As Integer

        ' This requires the base scenario in slot 1. The array is not resized, so slots above 1
        ' stay allocated but hold Nothing.
        For I = mvarNumScenarios To 2 Step -1
            mvarScenario(I) = Nothing
        Next I


        mvarNumScenarios = 1
        mvarCurrentPathName = mvarScenario(1).FullPath
        mvarCurrentNumber = 1
        InitialScenarioNum = 1


        ' Both dictionaries are rebuilt to hold only the base path, which has an empty child list.
        mvarScenarioNameIndexDictionary.Clear()
        mvarScenarioNameIndexDictionary.Add(mvarScenario(1).FullPath, 1)
        mvarScenarioHierarchyDictionary.Clear()
        mvarScenarioHierarchyDictionary.Add(mvarScenario(1).FullPath, New List(Of String))


    End Sub


    Friend Sub BuildParentData(ByRef ScenarioIndex As Integer,
                               Optional ByRef BuildDataForThisScenario As Boolean = False)

        ' In EXE mode, runtime errors here are skipped and the loop continues.
        If EXE_Mode Then On Error Resume Next


        Dim P_ScenarioPathName As String
        Dim VariableData As String
        Dim BuildPathName As String
        Dim ParentIndex As Integer
        Dim JctData As String

        Dim I As Integer

        Dim bytStage As Integer
        Dim bytPropagate As Integer
        Dim EndOfData As Integer
        Dim TrimSpaces As Boolean

        bytStage = 1
        bytPropagate = 5

        NumParentJcts = 0
        ' Slot 0 is never filled; entries live at 1 to NumParentJcts. Sizing to 1 keeps both
        ' arrays non-empty even when no parent data is merged.
        ReDim mvarParentJctTags(1) 'size at two as we never want to return 0 as size
        ReDim mvarParentJctData(1)

        NumParentPipes = 0
        ReDim mvarParentPipeTags(1) 'size at two as we never want to return 0 as size
        ReDim mvarParentPipeData(1)

        'Need to be able to determine the parent's parent scenario list when loading the scenario initially

        If BuildDataForThisScenario Then
            P_ScenarioPathName = Scenario(ScenarioIndex).FullPath
        Else
            P_ScenarioPathName = Scenario(ScenarioIndex).Parent
        End If

        TrimSpaces = True
        Call GetStringData(P_ScenarioPathName, bytStage, bytPropagate, VariableData, EndOfData, TrimSpaces)

        BuildPathName = VariableData
        ' Each GetStringData call yields the next path segment, and BuildPathName grows by one
        ' segment per pass, so ancestors are merged from the root down and each later generation
        ' overrides the earlier ones. For a parent path "Base", then "Sub", then "Leaf", the
        ' passes visit "Base", then "Base" & separator & "Sub", then the full path.
        Do While EndOfData = 0 '       got them all
            ParentIndex = GetScenarioIndex(BuildPathName)
            ' An unknown prefix stops the walk, leaving the parent arrays holding only the
            ' generations merged so far.
            If ParentIndex = 0 Then Exit Sub
            With Scenario(ParentIndex)
                'first merge in any [new] data from mvarParentScenarioReference
                For I = 0 To .NumScenarioJcts - 1
                    JctData = .ScenarioJctListData(I, False)
                    Call MergeData(1, JctData)
                Next
                For I = 0 To .NumScenarioPipes - 1
                    JctData = .ScenarioPipeListData(I, False)
                    Call MergeData(2, JctData)
                Next

            End With


            TrimSpaces = True
            Call GetStringData(P_ScenarioPathName, bytStage, bytPropagate, VariableData, EndOfData, TrimSpaces)
            BuildPathName = BuildPathName & ScenarioPathSeparator & VariableData
        Loop

    End Sub


    Private Sub MergeData(ByRef ObjType As Integer,
                          ByRef DataString As String)

        Dim MergeIndex As Integer
        Dim DataTagString As String
        Dim DataTag As Integer

        If EXE_Mode Then On Error Resume Next

        ' Entries starting with "DELETED" drop the object from the inherited set. A tag that is
        ' not held is ignored.
        If DataString.StartsWith("DELETED") Then
            DataTag = GetObjTag(ObjType, DataString)
            MergeIndex = FindParentArrayIndex(ObjType, DataTag)
            If MergeIndex > 0 Then
                If ObjType = 1 Then
                    ' Removal fills the gap by moving the last entry into the deleted slot and
                    ' then shrinking by one, so entry order is not kept. When the deleted entry is
                    ' itself the last one, it is copied onto itself and then dropped.
                    mvarParentJctTags(MergeIndex) = mvarParentJctTags(NumParentJcts) 'move this object's data to fill in the gap incurred by the deletion
                    mvarParentJctData(MergeIndex) = mvarParentJctData(NumParentJcts)
                    NumParentJcts -= 1
                    ReDim Preserve mvarParentJctTags(NumParentJcts)
                    ReDim Preserve mvarParentJctData(NumParentJcts)
                ElseIf ObjType = 2 Then
                    mvarParentPipeTags(MergeIndex) = mvarParentPipeTags(NumParentPipes) 'move this object's data to fill in the gap incurred by the deletion
                    mvarParentPipeData(MergeIndex) = mvarParentPipeData(NumParentPipes)
                    NumParentPipes -= 1
                    ReDim Preserve mvarParentPipeTags(NumParentPipes)
                    ReDim Preserve mvarParentPipeData(NumParentPipes)
                End If
            End If
        Else
            DataTag = GetObjTag(ObjType, DataString)
            MergeIndex = FindParentArrayIndex(ObjType, DataTag)
            ' A zero index means the tag is not held yet, so the entry is appended at
            ' NumParentJcts + 1 and the array grows by one slot per add.
            If MergeIndex = 0 Then
                If ObjType = 1 Then
                    NumParentJcts += 1
                    ReDim Preserve mvarParentJctTags(NumParentJcts)
                    ReDim Preserve mvarParentJctData(NumParentJcts)
                    mvarParentJctTags(NumParentJcts) = DataTag
                    mvarParentJctData(NumParentJcts) = DataString

                ElseIf ObjType = 2 Then
                    NumParentPipes += 1
                    ReDim Preserve mvarParentPipeTags(NumParentPipes)
                    ReDim Preserve mvarParentPipeData(NumParentPipes)
                    mvarParentPipeTags(NumParentPipes) = DataTag
                    mvarParentPipeData(NumParentPipes) = DataString
                End If
            Else
                ' The tag is already held from an older generation, so this generation's data is
                ' layered over the accumulated string rather than replacing it.
                If ObjType = 1 Then
                    DataTagString = mvarParentJctData(MergeIndex)
                    mvarParentJctData(MergeIndex) = BuildJctScenarioData(1, DataTagString, DataString, "")
                ElseIf ObjType = 2 Then
                    DataTagString = mvarParentPipeData(MergeIndex)
                    mvarParentPipeData(MergeIndex) = BuildPipeScenarioData(1, DataTagString, DataString, "", False, GlobalDeclarations.appNumbers.appNumberCurrent, 0.0F)
                End If

            End If
        End If


    End Sub



End Class
