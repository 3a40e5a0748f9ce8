Partial Module SolveMod

    '*************************************************************************************************************************
    '
    '   SUBROUTINE: RunSolver()
    '
    '   THIS IS THE MAIN SOLVER CONTROL SUBROUTINE
    '
    '*************************************************************************************************************************
    Public Sub RunSolver(ByVal RunSolverFlag As runsolverEnum, Optional ByRef ErrorFlag As Boolean = False, Optional ByRef IterationInfo As String = "")
        ' The stage is marked as initialized before any check runs. It only advances to
        ' SolverRunning after every setup and sizing check has passed, so a run that leaves early
        ' through EndErr or NoRunErr stays at this stage.
        SolutionStage = SolutionStageEnum.SolverInitialized
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
            WriteDebugLineToFile("Starting RunSolver")
        End If
        If IsPrerelease Then
            MessageManager.addMessage(CType(279, MessageMgr.messageTypeEnum), New List(Of String))
        End If

        ' These are feature gates. Without GSC the access setting can never equal gscAccessUse, so
        ' RunGoalSeek stays False further down. Without XTS the analysis type is forced to steady,
        ' which also rules out the WH transient type, so the time-step branch below is never
        ' taken.
        If Not GSCEnabled Then FORMMDI.gscAccess = gscAccessEnum.gscAccessUnavailable
        If Not XTSEnabled Then FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady

        ' Only graph runs erase the solver arrays first. Every mode then calls
        ' SetupSystemData(True) and sets up the ambient fluids before the analysis type is
        ' examined.
        If RunSolverFlag = runsolverEnum.runsolverGraph Then EraseSolverArrays()
        SetupSystemData(True)

        Call SetupAmbientFluids()
        ' Both transient analysis types need consistent multi-condition events. If they are not
        ' consistent, MULTI_CONDITION_EVENT_ERROR goes to EndErr, which deletes the output file
        ' and shows the error text, because that code is not in EndErr's list of suppressed
        ' messages.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
            If Not CheckMultiEventsConsistent() Then
                SolverError = SolverErrorEnum.MULTI_CONDITION_EVENT_ERROR
                GoTo EndErr
            End If
        End If
        Dim TransientSolverFlag As Boolean   ' TRUE IF SOLVING AN EXTENDED TIME SIMULATION
        Dim NumSTEPS As Integer
        Dim TimeStep As Integer
        Dim OutputCount As Integer
        Dim RecomputeAtEachTimeStep As Boolean
        Dim GSCOptimizationLoop As Boolean
        Dim ReturnValue As Integer
        Dim PipeIndex As Integer
        ' NumSTEPS sets how many times the main Do loop runs, since that loop ends once TimeStep
        ' reaches NumSTEPS. Steady analysis uses 0 and so gets exactly one pass. Transient
        ' analysis with TotalTimeSteps = 10 runs TimeStep 0, 1, … 10, which is eleven passes, with
        ' step 0 handled like a steady solve.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            TransientSolverFlag = False
            TimeStep = 0
            NumSTEPS = 0
            SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady, True)
            If FatalSolverErrorExists() Then GoTo EndErr
        Else
            ' Zero time steps end the run before anything is set up. CANCEL_SOLVER is not
            ' NO_ERRORS, so NoRunErr keeps that code instead of turning it into GENERAL_ERROR.
            If ComponentData.TransientControl.TotalTimeSteps = 0 Then
                Dim Message As String = "There are no time steps defined. Please enter a valid Start Time, Stop Time and Time Step in Analysis Setup."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                SolverError = SolverErrorEnum.CANCEL_SOLVER
                GoTo NoRunErr
            End If
            TransientSolverFlag = True
            TimeStep = 0
            NumSTEPS = ComponentData.TransientControl.TotalTimeSteps
            SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS, True)
            If Not CheckEventPipes() Then Exit Sub
            ' OutputCount counts passes since the last transient write. The write check further
            ' down compares it with TransientControl.Frequency and resets it to 0 after each
            ' write.
            OutputCount = 0
        End If

        ' SET FLAG INDICATING WHETHER TO RUN GOAL SEEK
        Dim RunGoalSeek As Boolean

        ' Goal seek runs only when the access setting is exactly gscAccessUse and the call is not
        ' a graph run. Automated sizing at level 4 or above can still switch it off again further
        ' down.
        If FORMMDI.gscAccess <> gscAccessEnum.gscAccessUse Or RunSolverFlag = runsolverEnum.runsolverGraph Then
            RunGoalSeek = False
        Else
            RunGoalSeek = True
            RecomputeAtEachTimeStep = False
        End If

        ' BEGIN DETERMINE IF ANY RELIEF VALVE REMOTE SENSING PIPES DON'T EXIST.
        ' IF ONE DOES NOT, DISPLAY ERROR MESSAGE AND ABORT SOLVER.
        '-------------------------------------------------------------
        Dim TotWrongSensingPipes As Integer = 0 ' TOTAL NO. RELIEF VALVES USING NON-EXISTENT SENSING PIPES.
        ' This array is filled from index 1 by growing it one slot at a time with ReDim Preserve,
        ' so element 0 is never used. For example, two bad valves give an array sized 0..2, and
        ' the message loop reads 1..2.
        Dim WrongSensingPipeValve() As String    ' NAME OF RELIEF VALVE AND SENSING PIPE.
        Dim ReliefValve As ReliefValve
        Dim JunctionNumber As Integer

        For JunctionNumber = 1 To NumberOfComponentTypes(ComponentType.ReliefValve)
            ReliefValve = JctReliefValve(JunctionNumber).JReliefValve

            If ReliefValve.UseRemoteSensing Then
                ' A remote pipe tag that PipeIndexFromTag maps to 0 has no matching pipe. The
                ' valve's number and name are then recorded for the warning list.
                If PipeIndexFromTag(ReliefValve.RemotePipeNumber) = 0 Then
                    TotWrongSensingPipes = TotWrongSensingPipes + 1
                    ReDim Preserve WrongSensingPipeValve(TotWrongSensingPipes)
                    WrongSensingPipeValve(TotWrongSensingPipes) = JctReliefValve(JunctionNumber).NumberAndName(True, 1, False)
                End If
            End If
            ReliefValve = Nothing
        Next JunctionNumber

        ' Every bad valve is collected before any message is shown, so the user sees the whole
        ' list in one warning. The run then aborts with GENERAL_ERROR.
        If TotWrongSensingPipes > 0 Then
            Dim Message As String = "The folowing Relief Valves use Remote Sensing, and refer to pipes that no longer exist:" + vbCrLf + vbCrLf
            For JunctionNumber = 1 To TotWrongSensingPipes
                Message += "    " + WrongSensingPipeValve(JunctionNumber) + vbCrLf
            Next

            Message += vbCrLf + "Please make the necessary corrections."
            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SolverError = SolverErrorEnum.GENERAL_ERROR
            GoTo EndErr
        End If
        ' END   DETERMINE IF ANY RELIEF VALVE REMOTE SENSING PIPES DON'T EXIST.
        '----------------------------------------------------------------------

        '----------------------------------------------------------------------
        Dim errMessage As String = ""
        Dim errFound As Boolean = False
        ' errFound and errMessage are filled in by the call. Its text is shown as it stands before
        ' the run aborts.
        CheckInterstageBleedConfigurations(errFound, errMessage)
        If errFound Then
            ShowMessage(errMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            SolverError = SolverErrorEnum.GENERAL_ERROR
            GoTo EndErr
        End If

        ' No message is built here. EndErr reports GENERAL_ERROR through GetErrorMessage, because
        ' that code is not one of the suppressed ones.
        If Not AllValveCharacteristicsOK() Then      ' CHECK IF ALL VALVE CV / PRESSURE DROP CONSTANTS MAKE SENSE.
            SolverError = SolverErrorEnum.GENERAL_ERROR
            GoTo EndErr
        End If

        ComponentData.WkspGroups.SetObjectIndices()

        ' The colon joins two statements on this single-line If, so both run only when the
        ' condition holds. With automated sizing at level 4 or above, the optimizer use becomes
        ' Optimize and goal seek is switched off, so one run never does both.
        If IsAutomatedSizingUsedAny() AndAlso OptimizationData.OptimizeLevel >= 4 Then OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize : RunGoalSeek = False

        ' These counters are reset once per call, before the StartSolve label. numErrorTraps
        ' therefore counts passes through StartSolve within this call, and EndErr uses it to allow
        ' only one restart.
        numErrorTraps = 0
        TotalOptimizationCalls = 0
        NumSpecialValveChange = 0           ' TOTAL NUMBER OF SPECIAL VALVE CONDITION HAVE BEEN CHANGED (DUE TO ACTION BEING TAKEN) WITHIN THE CURRENT SOLVE CALL
        ' An existing progress form supplies the current cancel state. Its Cancelled flag is
        ' cleared only on the non-resume path, a few lines down.
        If Not (FORMSolutionProgress Is Nothing) Then
            SolverCancelFlag = FORMSolutionProgress.Cancelled
        Else
            SolverCancelFlag = False
        End If

        ' INITIALIZE VARIABLES
        If RunSolverFlag = runsolverEnum.runsolverResume Then
            ' DO NOT INITIALIZE VARIABLES WITH INITIAL VALUE.  PICK UP WHERE ITERATION WAS INTERRUPTED.
            GlobalDeclarations.SolverTimeElapsed.Start()
            ' A resume skips every check, the model setup and the initial guess. It restarts the
            ' existing stopwatch and jumps to the loop matching CurrentOptimizationStatus: 0 goes
            ' to CheckOpt (main solve loop), 1 to CheckObj (continuous sizing) and 2 to
            ' CheckDiscrObj (discrete sizing). Any other value falls through to full
            ' initialization.
            Select Case CurrentOptimizationStatus
                Case 0   ' SOLVER IS RUNNING USER INPUT 
                    GoTo CheckOpt
                Case 1   ' SOLVER IS PERFORMING ANGLING 
                    GoTo CheckObj
                Case 2   ' SOLVER IS PERFORMING OPTIMIZATION
                    GoTo CheckDiscrObj
            End Select
        End If

        ' BEGIN INITIALIZE THE NECESSARY VALUES TO RUN SOLVER.
        FlowRelaxLoweredVal = (-1)
        ' Both lowered-value markers are reset to -1 at the start of every non-resume run.
        FlowTolLoweredVal = (-1)

        ' A fresh Stopwatch is created for each non-resume run, and EndErr reads it for the
        ' elapsed-time report. Later Stop/Start pairs keep the pump-curve check and the model-size
        ' check out of the measured time.
        GlobalDeclarations.SolverTimeElapsed = New Stopwatch
        GlobalDeclarations.SolverTimeElapsed.Start()

        ' DateAndTime.Timer gives seconds since midnight as a Single.
        ProtectCheckTime = DateAndTime.Timer
        If Not ((FORMSolutionProgress Is Nothing)) Then FORMSolutionProgress.Cancelled = False

        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
            WriteDebugLineToFile("RunSolver: Starting loop")
        End If

        ' START SOLVER WITH ERROR CHECKING
        '-------------------------------------------------------
StartSolve:
        ' Each arrival here, whether first entry or EndErr's single retry, adds one to
        ' numErrorTraps. SolverError is cleared so that the FatalSolverErrorExists tests below
        ' only see errors raised in this pass.
        numErrorTraps = numErrorTraps + 1
        SolverError = SolverErrorEnum.NO_ERRORS

        If RunSolverFlag <> runsolverEnum.runsolverGraph Then
            IterationInfo = ""
            ' Every pipe, from 1 to MaxPipeIndex, has its ID and area reset before SetupModelToRun
            ' rebuilds the model, including on the retry pass.
            For PipeIndex = 1 To MaxPipeIndex
                PipeObj(PipeIndex).ResetPipeIDandArea()
            Next PipeIndex
            If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Or FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH Then
                SteadyTransientConsistent()
                If FatalSolverErrorExists() Then GoTo EndErr
            End If

            CheckAllCPFluidsExist()
            If FatalSolverErrorExists() Then GoTo EndErr
            CheckReferenceProperties()
            If FatalSolverErrorExists() Then GoTo EndErr

            Call SetupModelToRun(True, True, True)
            ' These two checks branch to EndErr only when ErrorTrap is True. Otherwise a fatal
            ' code they leave in SolverError is not acted on here and is picked up by a later
            ' FatalSolverErrorExists test.
            If FatalSolverErrorExists() And ErrorTrap = True Then GoTo EndErr
            CheckDataConsistency()      ' CHECK DATA CONSISTENCY TO HELP AVOID RUNTIME ERRORS LATER.
            If FatalSolverErrorExists() And ErrorTrap = True Then GoTo EndErr
            ' The output file is created only on the first pass. EndErr's retry jumps back to
            ' StartSolve without calling CloseAndDeleteFile, so the second pass keeps using the
            ' file opened here.
            If RunSolverFlag <> runsolverEnum.runsolverGraph And numErrorTraps = 1 Then
                ' OPEN THE OUTPUT FILE. ALL OUTPUT IS KEPT IN MEMORY UNTIL AFTER ALL TIME STEPS ARE PROCESSED.
                TransOutFile.CreateAndOpenFile()
                If FatalSolverErrorExists() Then GoTo EndErr
            End If
            DetermineIsolatedLoops()    ' DETERMINE IF ISOLATED (UNINVOLVED) PIPE LOOPS EXIST AND SETUP NECESSARY ARRAY (.IsolatedLoop)
        Else ' runsolvergraph
            ' The graph path clears ErrorFlag and the model status, then calls SetupModelToRun
            ' with False as its second argument. It opens no output file and does not look for
            ' isolated loops.
            ErrorFlag = False
            ClearModelStatus(True)
            SetupModelToRun(True, False, True)
            If FatalSolverErrorExists() And ErrorTrap = True Then GoTo EndErr
            CheckDataConsistency()      ' CHECK DATA CONSISTENCY TO HELP AVOID RUNTIME ERRORS LATER.
            If FatalSolverErrorExists() And ErrorTrap = True Then GoTo EndErr
        End If

        Dim StartTimeOpt As Single
        Dim SizingErrors() As String

        ' Sizing checks run only for a non-graph run with OptimizeLevel above 0. Level 2 needs at
        ' least one info-only cost type, levels 4 and 5 need at least one objective cost type, and
        ' other levels pass straight to the common checks.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel > 0 And RunSolverFlag <> runsolverEnum.runsolverGraph Then
                StartTimeOpt = DateAndTime.Timer

                Select Case OptimizationData.OptimizeLevel
                    Case 2      '-------------------------------------------------------
                        If OptimizationData.InfoOnlyCostTypes.Count = 0 Then
                            Dim Message As String = "Nothing has been selected to show in the Cost Report. Please choose items to show in the Cost Report on Sizing Objective panel of the Sizing window."
                            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                            GoTo EndErr
                        End If
                    Case 4, 5   '-------------------------------------------------------
                        If OptimizationData.NumObjectiveCostTypes = 0 Then
                            Dim Message As String = "No objective has been set for sizing. Please select an item in the ‘Include in Sizing Objective’ column on Sizing Objective panel of the Sizing window."
                            ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                            GoTo EndErr
                        End If
                End Select

                AddMessageToIterateForm("Checking sizing setup...")
                ' Each check's return value is stored in SolverError, so FatalSolverErrorExists
                ' tests exactly what that check reported.
                SolverError = CheckForUserPipeMaterials()
                If FatalSolverErrorExists() Then GoTo EndErr   '-----------------------------------------

                SolverError = ChkPipeAndJctCostDBs()
                If FatalSolverErrorExists() Then GoTo EndErr   '-----------------------------------------
                SetUniquePipes()
                SetPipeCosts() ' DETERMINE COSTS FOR EACH PIPE.

                '-------------------------------------------------------
                SortOutputByTag() ' SORT OUTPUT BY TAG TO GROUP SAME DATA.
                StartTimeOpt = DateAndTime.Timer
                '---------------------------------------------------------------------------------
                SolverError = CheckForPipeCosts(PipeIndexFromRow, True, SizingErrors)
                If FatalSolverErrorExists() Then GoTo EndErr       '-----------------------------------------
                SizingErrors = Nothing
                SolverError = SetAndCheckJctCosts(JctIndexFromRow, True, SizingErrors)
                If FatalSolverErrorExists() Then GoTo EndErr       '-----------------------------------------
                SizingErrors = Nothing
                '---------------------------------------------------------------------------------
                SolverError = CheckModelSetup(PipeIndexFromRow, JctIndexFromRow, True, SizingErrors)
                ' A fatal model-setup result is mapped to OPTIMIZATION_SETUP_ERROR. EndErr shows
                ' no message for that code, so any explanation has to come from the check itself.
                If FatalSolverErrorExists() Then
                    ' WANT THIS ERROR LEFT IN.  OTHERWISE, ALL INFEASIBLE POINTS MAY LEAD TO AN OPTIMIZATION FAILURE RATHER THAN A PROPER OUTPUT RECOMMENDATION
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    GoTo EndErr
                End If
                SizingErrors = Nothing

                ' The non-critical result is held in ReturnValue only until ChkConfig overwrites
                ' it below, so it never stops the run.
                ReturnValue = CheckModelSetupNonCritical(PipeIndexFromRow, JctIndexFromRow, True, SizingErrors)

                CheckCostReportConsistency()
                GlobalDeclarations.SolverTimeElapsed.Start()
            End If
        Else
            ' Without automated sizing, cost level 2 or higher still validates the cost data. This
            ' is the sizing sequence without the user-material check and the non-critical setup
            ' check.
            If CostSettings.CostLevel >= 2 And RunSolverFlag <> runsolverEnum.runsolverGraph Then
                ' MAKE SURE THERE IS AT LEAST ONE COST CATEGORY SELECTED.
                ' EVEN IF SIZING IS NOT BEING DONE.
                If Not ShowFullCostInfo() Then CheckOptCostConsistency()

                SolverError = ChkPipeAndJctCostDBs()
                If FatalSolverErrorExists() Then GoTo EndErr
                SetUniquePipes()
                SetPipeCosts()

                '------------------------------------
                SortOutputByTag() ' SORT OUTPUT BY TAG TO GROUP SAME DATA.

                StartTimeOpt = DateAndTime.Timer
                SolverError = CheckForPipeCosts(PipeIndexFromRow, True, SizingErrors)
                If FatalSolverErrorExists() Then GoTo EndErr
                SizingErrors = Nothing
                SolverError = SetAndCheckJctCosts(JctIndexFromRow, True, SizingErrors)
                If FatalSolverErrorExists() Then GoTo EndErr
                SizingErrors = Nothing

                SolverError = CheckModelSetup(PipeIndexFromRow, JctIndexFromRow, True, SizingErrors)
                If FatalSolverErrorExists() Then
                    ' WANT THIS ERROR LEFT IN.  OTHERWISE, ALL INFEASIBLE POINTS MAY LEAD TO AN OPTIMIZATION FAILURE RATHER THAN A PROPER OUTPUT RECOMMENDATION
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    GoTo EndErr
                End If

                CheckCostReportConsistency()
                GlobalDeclarations.SolverTimeElapsed.Start()
            End If
        End If

        ' CHECK FOR CONFIGURATION ERROR
        '-------------------------------------------------------
        If RunSolverFlag <> runsolverEnum.runsolverGraph Then
            ' Graph runs call ChkConfig(False). A return of 0 from this or from the pump-curve
            ' check ends at NoRunErr, which turns NO_ERRORS into GENERAL_ERROR so the caller still
            ' sees a failure.
            ReturnValue = ChkConfig(True)
        Else
            ReturnValue = ChkConfig(False)
        End If
        If ReturnValue = 0 Then GoTo NoRunErr

        ' GET INITIAL GUESS
        '-------------------------------------------------------
        If RunSolverFlag <> runsolverEnum.runsolverGraph Then
            GlobalDeclarations.SolverTimeElapsed.Stop()

            ReturnValue = ChkPumpCurves()
            If ReturnValue = 0 Then GoTo NoRunErr

            ' CHECKS FOR AT LEAST ONE REFERENCE PRESSURE
            '-------------------------------------------------------
            GlobalDeclarations.SolverTimeElapsed.Start()
            ' Without a reference pressure the run stops before solving. Output is marked absent
            ' and NoRunErr deletes the output file.
            ReturnValue = ChkSysPress(True, False, False, False)
            If ReturnValue = 0 Then
                ' DO NOT CONTINUE TO SOLUTION.
                OutputData.IsThereOutput = False
                SolverError = SolverErrorEnum.NO_REF_PRESSURE_ERROR
                GoTo NoRunErr
            End If

            ' Non-graph runs jump to EndErr on a fatal initial guess. Graph runs go to GraphErr on
            ' any non-zero SolverError, and also when ChkSysPress returns 0 with ErrorFlag passed
            ' as its second argument.
            InitialGuess(True)
            If FatalSolverErrorExists() Then GoTo EndErr
        Else
            InitialGuess(False)
            If SolverError <> SolverErrorEnum.NO_ERRORS Then GoTo GraphErr
            ReturnValue = ChkSysPress(False, ErrorFlag, True, False)
            If ReturnValue = 0 Then
                ' DO NOT CONTINUE TO SOLUTION.
                GoTo GraphErr
            End If
        End If

        ' Every mode, including archive and graph, passes through this sequence. Known flows are
        ' mapped, then flow groups, then ReduceEquations builds the equation arrays, and the
        ' mixture and flow-group pressure checks run after that.
        MapKnownFlows(False)

        MapFlowGroups()

        '-------------------------------------------------------
        ' ELIMINATE QUASI-LOOPS AND SIMPLE LOOPS AND SETUP EQUATIONS ARRAYS
        '-------------------------------------------------------
        ReduceEquations()

        '-------------------------------------------------------
        CheckIfMixtureIsUniform()
        '-------------------------------------------------------
        CheckFlowGroupsForPressures()

        '-------------------------------------------------------
        If RunSolverFlag = runsolverEnum.runsolverArchive Then
            ' Archive runs stop here with the equations set up. They run no solver loop and none
            ' of the exit labels, so none of the output-file close calls below is made.
            ReadArchiveDataIntoSolver()
            Exit Sub
        End If

        If RunSolverFlag <> runsolverEnum.runsolverGraph Then AdjHeadsEqual()    ' ADJUST HEADS / REVERSE FLOWS AS NECESSARY

        Dim OptimizationLevelLoop As Integer
        OptimizationLevelLoop = 0

        '-------------------------------------------------------
        Dim GSCSourceInfo As String          ' GOAL SEEK AND CONTROL MESSAGES
        Dim TotalGSCUnitRange As Integer     ' GOAL SEEK AND CONTROL COUNTER
        ' =======================================

        If RunGoalSeek Then
            OptimizationUse = OptimizationUseEnum.OptimizationUseGSC
            If Not GSCManager.SetupSolver(GSCSourceInfo) Then
                Dim newwindow As New General_Info_Form
                With newwindow
                    .Text = "Goal Seek and Control Initialization Problems"
                    .LBL_Question.Text = "The information listed below describes potential problems with the Goal Seek and Control input data. " +
                                         "Do you want to continue the run?"
                    AddStringArrayToListBox(.LST_Info, GSCSourceInfo, True)
                    .ShowOKCancel()
                    newwindow.ShowDialog()
                    ReturnValue = .Cancelled
                End With
                If ReturnValue <> 0 Then     'IF CANCEL WAS SELECTED
                    SolverError = SolverErrorEnum.GSC_SETUP_ERROR
                    GoTo EndErr
                End If
            End If
            If Not GSCManager.CheckVariablesAndGoals(GSCSourceInfo, -1, True) Then
                Dim newwindow As New General_Info_Form
                With newwindow
                    .Text = "Goal Seek and Control Inconsistencies"
                    AddStringArrayToListBox(.LST_Info, GSCSourceInfo, True)
                    .ShowData(0, 0, True)
                End With
                newwindow.ShowDialog()
                SolverError = SolverErrorEnum.GSC_SETUP_ERROR
                GoTo EndErr
            End If
        End If

        '-------------------------------------------------------

        ' OPTIMIZE DATA IF OPTIMIZATION REQUESTED.
        '-------------------------------------------------------
        If IsAutomatedSizingUsedAny() Then
            ' Sizing at level 4 or above first calls InitializeDOT(0). It then needs at least one
            ' design variable, and method 4 also needs at least one constraint. Each failure gives
            ' OPTIMIZATION_SETUP_ERROR, whose EndErr message is suppressed because the warning has
            ' already been shown.
            If OptimizationData.OptimizeLevel >= 4 And RunSolverFlag <> runsolverEnum.runsolverGraph Then
                ' DONT WANT TO INITIALIZE DOT IN GOAL SEEK, ONLY IN AUTOSIZING
                Call InitializeDOT(0)

                '------------------------------------------------------------------------
                ' CHECKS IF NO VARIABLES ARE SELECTED
                If GetNumDesignVariables() = 0 Then
                    Dim Message As String = "Cannot size. There are no pipes selected to size."
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    GoTo EndErr
                ElseIf GetNumConstraints() = 0 And OptimizationData.Method = 4 Then  ' IF NO CONSTRAINTS EXIST
                    Dim Message As String = "Cannot size. There are no design requirements. The Modern Penalty Method requires at least one design requirement."
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    GoTo EndErr
                End If
                '------------------------------------------------------------------
                ' Checks to see if initial sizeable Pipe diameter is inconsistent with the ZeroCostIfInitial condition
                '------------------------------------------------------------------
                If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                    ' The Yes/No prompt appears only for an engineering objective with at least
                    ' one pipe whose ZeroCostIfOptIsInitial is non-zero. The loop stops at the
                    ' first such pipe.
                    Dim IsInitialPipe As Boolean = False
                    For PipeIndex = 1 To MaxPipeIndex
                        If PipeObj(PipeIndex).ZeroCostIfOptIsInitial <> 0 Then
                            IsInitialPipe = True
                            Exit For
                        End If
                    Next PipeIndex
                    If IsInitialPipe Then
                        Dim Message As String = "Some pipes are set to be included in the objective only if the initial size changes. This option is only meaningful for Monetary sizing, and may not behave as expected for sizing based on a physical parameter like weight. Would you like to continue?"
                        Dim ShowUserMessage As DialogResult = ShowMessage(Message, MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                        If (ShowUserMessage = DialogResult.No) Then
                            SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                            GoTo EndErr
                        End If
                    End If
                End If
            End If

            If RunSolverFlag <> runsolverEnum.runsolverGraph Then
                GlobalDeclarations.SolverTimeElapsed.Stop()
                ' The model-size check runs with the stopwatch stopped. A fatal result becomes
                ' OPTIMIZATION_SETUP_SIZE, which is not a suppressed code, so EndErr does show its
                ' message.
                SolverError = CheckModelSize()
                If FatalSolverErrorExists() Then
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_SIZE
                    GoTo EndErr
                End If
                GlobalDeclarations.SolverTimeElapsed.Start()
            End If
        Else
            If RunGoalSeek And RunSolverFlag <> runsolverEnum.runsolverGraph Then
                '------------------------------------------------------------------------
                ' CHECKS IF NO VARIABLES ARE SELECTED
                If GSCManager.NumAppliedUniqueVariables(False) = 0 Then
                    Dim Message As String = "Cannot perform goal seek. There are no variable parameters set."
                    ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    SolverError = SolverErrorEnum.GSC_SETUP_ERROR
                    GoTo EndErr
                End If
            End If
        End If
        ' ENDIF OPTIMIZATION
        GlobalDeclarations.SolutionStage = SolutionStageEnum.SolverRunning
        '-------------------------------------------------------
CheckOpt:   ' START GOAL SEEK OPTIMIZATION LOOP
        ' CheckOpt is also the resume target for status 0. RunGoalSeek is recomputed from the
        ' flags at the top of every call, so a resume still rebuilds it before arriving here.
        If RunGoalSeek Then ' IF RUNNING GOAL SEEK OPTIMIZATION LOOP 
            GSCOptimizationLoop = False
            CurrentOptimizationStatus = 0   ' NO ANGLING (OPTIMIZATION) IS BEING PERFORMED
        End If

        ' RUN SOLVER (MAIN LOOP)
        '-------------------------------------------------------
        Dim TransientTime As Single
        Dim TankContentsChanged As Boolean
        ' Graph runs make one Solver call with step -1. They pass in ErrorFlag and IterationInfo,
        ' have no time loop, and exit once that call returns.
        If RunSolverFlag = runsolverEnum.runsolverGraph Then
            Call Solver(RunSolverFlag, ErrorFlag, IterationInfo, -1, False)
            If FatalSolverErrorExists() Or ErrorFlag Then GoTo GraphErr
        Else
            AddMessageToIterateForm("Running Solver...")
            ' BEGIN Transient Solver
            ' ****************************************************
            TimeStep = TimeStep - 1
            ' TimeStep was lowered by one just above and is raised at the top of each pass, so the
            ' first pass runs as step 0.
            Do
                If RunGoalSeek Then
                    OptimizationLevelLoop = 0               ' IDENTIFIES OPTIMIZATION LOOP NUMBER
                    ClearBestObjective()
                End If
                TimeStep = TimeStep + 1
                ' Transient time is the start time plus TimeStep × DeltaTime. For example, start 0
                ' s, DeltaTime 0.5 s and TimeStep 4 give 2.0 s. Relaxation is reset only from step
                ' 1 on, and the energy-iteration count restarts at 1 for every step.
                If TransientSolverFlag = True Then
                    TransientTime = TransientStartTimeSeconds + (TimeStep) * DeltaTime
                    OutputCount = OutputCount + 1
                    If TimeStep > 0 Then    'don't need these at time step 0
                        SetRelaxationParams(True)  'changed to relax rates (center on existing and move by half)
                    End If
                    NumTransientIterations = 1  ' INITIALIZE TO FIRST PASS.
                    RecomputeAtEachTimeStep = False
                End If

                ' ENERGY LOOP FOR THIS TIME STEP
                Do
                    ' The outer Do is the energy loop. Steady runs leave it through GoTo
                    ' ContinueRun, and transient runs leave it when tank contents changed, or at
                    ' EndRun on an error. The inner Do repeats Solver while OptimizationLevelLoop
                    ' stays above 0; without goal seek that value is 0, so Solver runs once.
                    TotalOptimizationCalls = 0
                    Do
                        If RunGoalSeek Then
                            ' In goal seek, the first pass, with TotalOptimizationCalls at 0, sets
                            ' the level to 1 and only solves and records the starting point. The
                            ' second pass resets the level to 0 before OptimizeContinuous's first
                            ' real call. Every later pass feeds the optimizer's proposal back into
                            ' the design variables, solver data, relaxation and controlled
                            ' discharge junctions before solving again.
                            If TotalOptimizationCalls > 0 Then
                                If TotalOptimizationCalls = 1 Then OptimizationLevelLoop = 0
                                OptimizeContinuous(OptimizationLevelLoop, False)
                                If FatalSolverErrorExists() Then GoTo EndRun
                                UpdateDesignVariables()
                                UpdateSolverDataAffectedByDesignVariables(0, RecomputeAtEachTimeStep, False)
                                SetRelaxationParams(True)
                                ResetControlledDischargePressureJcts()
                                NonConvergedFlowSolutionFound = False
                                NumTriesToFindNonConvergedFlowSolution = 0
                            Else
                                OptimizationLevelLoop = 1      ' TURN ON RECORDING FOR OPTIMIZATION
                            End If
                        Else
                            OptimizationLevelLoop = 0               ' IDENTIFIES OPTIMIZATION LOOP NUMBER
                        End If

                        '-------------------------------------------------------
                        If TransientSolverFlag = True And TimeStep > 0 Then
                            ' RUN THE SOLVER FOR THE TRANSIENT LOOP
                            Solver(runsolverEnum.RunSolverTransient, False, "", TimeStep, RecomputeAtEachTimeStep)
                        Else
                            ' Steady runs and step 0 of a transient run are solved with the
                            ' caller's own flag. Only steps after 0 use RunSolverTransient.
                            Solver(RunSolverFlag, False, "", TimeStep, RecomputeAtEachTimeStep)
                        End If

                        ' Cancelling goes to EndRun rather than EndErr. EndRun sees a non-zero
                        ' SolverError, deletes the output and resets the model.
                        If SolverError = SolverErrorEnum.CANCEL_SOLVER Then GoTo EndRun

                        If RunGoalSeek Then
                            CalcSoundPowerLevel()

                            ' After the first goal-seek solve, the optimizer variables, scaling
                            ' factors, goals and initial parameters are set up. Later passes
                            ' update constraints and goals from each new solve instead.
                            If TotalOptimizationCalls = 0 Then
                                InitializeDOT(TimeStep)  ' CREATE DOT VARIABLES , FREE MEMORY, INITIALIZE VARIABLE LOWER, UPPER, INITIAL VALUES
                                UpdateInitialRPRM() ' UPDATE THE INITIAL MODEL SCALING FACTORS
                                GSCManager.InitializeGoals()   ' DEFINE INITIAL GOAL VALUES

                                UpdateOptimizationParameters(True)  ' UPDATE THE INITIAL VALUES FOR RANGE, DIAMETER, AND VELOCITY AND TOTAL COST.
                            Else
                                ' The latest output is saved only when the solve succeeded. After
                                ' a fatal non-cancel error, the code is cleared and that saved
                                ' output is reloaded, so one bad goal-seek point does not end the
                                ' run. The solution method is also restored when lumped
                                ' initialization is in use.
                                If Not FatalSolverErrorExists() Then SaveRecentOutputToTempVars()
                                UpdateOptimizationParameters(False)     ' UPDATES OPTIMIZATION CONSTRAINTS AND GOAL SEEK GOALS
                            End If

                            If FatalSolverErrorExists() Then
                                If SolverError = SolverErrorEnum.CANCEL_SOLVER Then GoTo EndRun
                                SolverError = SolverErrorEnum.NO_ERRORS
                                LoadRecentOutputFromTempVars()
                                If ComponentData.SolutionData.UseLumpedMethodToInitialize And ActualMethodSelected > 0 Then ComponentData.SolutionData.SolutionMethod = ActualMethodSelected
                            End If

                            TotalOptimizationCalls = TotalOptimizationCalls + 1
                            ' DoEvents lets the progress form repaint and handle input between
                            ' optimizer passes, including a click on its cancel control.
                            FORMSolutionProgress.TXT_Opt_Iter.Text = ToSTR(TotalOptimizationCalls)
                            FORMSolutionProgress.TXT_Cost.Text = GetObjectiveString(2)
                            FORMSolutionProgress.TXT_BestCost.Text = GetBestObjective(1)
                            My.Application.DoEvents()

                            ' A loop level of 3 from the optimizer ends goal seek: the log is
                            ' written and the run goes to EndErr.
                            If OptimizationLevelLoop = 3 Then
                                WriteLog()
                                GoTo EndErr
                            End If
                        End If
                    Loop While OptimizationLevelLoop > 0

                    If RunSolverFlag <> runsolverEnum.runsolverGraph Then
                        ' MAKE SURE PIPE NON-DIMENSIONAL AND OTHER HEAT TRANSFER CALCULATIONS ARE UPDATED ON FINAL ITERATION OF SOLVER.
                        '--------------------------------------------------------------------------------------------
                        UpdatePipeNonDimNumbersHT()
                    End If
                    '-------------------------------------------------------

                    ' UPDATE GSC GOALS TO GET FINAL VALUES
                    If RunGoalSeek Then GSCManager.UpdateFinalValues(False)

                    ' The control-valve review runs at the current transient time inside the
                    ' energy loop. Steady runs repeat it further down with -1.
                    If TransientSolverFlag = True And RunSolverFlag <> runsolverEnum.runsolverGraph Then
                        ReviewControlValveFailure(TransientTime)
                    End If

                    ' On a fatal error the output file is deleted here first. EndRun then takes
                    ' its own error branch as well.
                    If FatalSolverErrorExists() Then
                        TransOutFile.CloseAndDeleteFile()
                        GoTo EndRun
                    End If
                    '-------------------------------------------------------
                    If RunSolverFlag = runsolverEnum.runsolverGraph Then GoTo ContinueRun
                    '-------------------------------------------------------
                    If TransientSolverFlag = False Then
                        ' CHECK TO DETERMINE IF ANY CONTROL VALVES SHOULD BE CLOSED
                        ReviewControlValveFailure(-1)

                        ' CALCULATE ADDITIONAL FLOW INFORMATION AFTER FINAL ITERATION OF SOLVER
                        If CostOrSizingLevel() > 0 And RunSolverFlag <> runsolverEnum.runsolverGraph Then   ' CALCULATE COSTS
                            CalcFinalCosts()
                        End If
                        ' Original objective costs are recorded after the final costs, whenever
                        ' automated sizing is used on any item.
                        If IsAutomatedSizingUsedAny() Then SetOriginalObjCosts()
                        '-------------------------------------------
                        SetSTPandNormalDensityOnAllPipes()

                        ' CALCULATE PIPE HEAD LOSS FOR OUTPUT IN DISPLAY OUTPUT SCREEN.
                        '-------------------------------------------------------------------
                        CalcFinalDH()

                        ' These final calculations run in the same order as in the transient
                        ' output block below: pressure drop after head loss, then temperature, K,
                        ' sound power and expansibility.
                        CalcFinalDP(False, -1)

                        ' CALCULATE ESTIMATED TEMPERATURE RISE DUE TO PUMPS SITUATED WITHIN A PIPE.
                        '-------------------------------------------------------------------------------
                        CalcFinalDT()

                        CalcFinalKPipe(False, -1)

                        CalcSoundPowerLevel()

                        SetExpansibilityFactor()
                        DispGenLocalIter(TimeStep)

                        ' IF AUTOMATED SIZING, OUTPUT IS WRITTEN AFTER SIZING.
                        If Not IsAutomatedSizingUsedAny() Then
                            AddMessageToIterateForm("Writing output to file...")

                            ' With automated sizing the steady output is not written here; EndRun
                            ' writes it after sizing. ContinueRun then meets the loop test 0 < 0,
                            ' so the time loop ends after this one pass.
                            TransOutFile.WriteCurrentOutput()
                        End If
                        GoTo ContinueRun
                    End If

                    ' Each junction's transient data is set up once, at step 0, before the first
                    ' tank update.
                    If TimeStep = 0 Then
                        For JunctionNumber = 1 To MaxJctIndex
                            JctObj(JunctionNumber).SetupTransientData(True)
                        Next JunctionNumber
                    End If

                    ' TankContentsChanged is passed into this update and then decides, just below,
                    ' whether the energy loop ends or iterates again.
                    TransientTankUpdate_Arrow(TransientTime, DeltaTime, TimeStep, TankContentsChanged)

                    ' CHECK FOR TOO MANY INTERNAL ITERATIONS.
                    '--------------------------------------------------------------------------------------
                    If (Not TankContentsChanged AndAlso NumTransientIterations >= ComponentData.TransientControl.MaxIterations) OrElse SolverError = SolverErrorEnum.TRANSIENT_ITERATION_ERROR Then
                        TransOutFile.CloseAndDeleteFile()
                        SolverError = SolverErrorEnum.TRANSIENT_ITERATION_ERROR
                        GoTo EndRun
                    End If
                    ' Before the energy loop repeats, the count rises, relaxation is reset and
                    ' choke status is cleared, so the next solve starts fresh.
                    If TankContentsChanged Then Exit Do
                    NumTransientIterations = NumTransientIterations + 1
                    SetRelaxationParams(True)
                    ClearChokeStatus()
                Loop

                ' PROGRESS FOR COMPLETION OF SOLVER FOR THIS TIME STEP.
                '-------------------------------------------------------------------
                If TimeStep > 0 Then   ' END REPEAT ENERGY LOOP UPDATE ARRAYS, ETC.
                    ' Accumulated data is updated only after the step-0 pass, from step 1 on.
                    UpdateAccumulatedData()
                End If

                CheckSonicChoking(TimeStep, TransientTime)

                DispGenLocalIter(TimeStep)

                ' WRITES OUTPUT TO FILE ONLY WHEN ITERATIONS ARE GREATER THAN THE SPECIFIED FREQUENCY.
                Dim Converged As Boolean = False
                ' Step 0 is always written. OutputCount was raised at the top of each pass, so
                ' with Frequency = 5 the count is back to 5 at steps 5, 10, 15 and so on.
                If OutputCount >= ComponentData.TransientControl.Frequency Or TimeStep = 0 Then
                    SetSTPandNormalDensityOnAllPipes()
                    CalcFinalDH()
                    CalcFinalDP(False, -1)
                    CalcFinalDT()
                    CalcFinalKPipe(False, -1)
                    CalcSoundPowerLevel()
                    SetExpansibilityFactor()

                    TransOutFile.WriteCurrentOutput()
                    OutputCount = 0
                    Converged = True
                End If
                '-------------------------------------------------------
                If EventsExist Then UpdateEvents(TransientTime)

                '-------------------------------------------------------
                ' END LOOP FOR TRANSIENT RUNS
                If TimeStep < NumSTEPS Then

                    ' Only steps before the last one move the model to the next time. After the
                    ' final step nothing is advanced.
                    TransientUpdate(TransientTime, TimeStep, 0, NumSTEPS, True)

                    ' CHECK FOR FINITE TANKS WITH AN INCOMING COMPOSITION DIFFERENT THAN THE TANK FLUID
                    Dim TanksConcsDiffer As Boolean = False
                    Dim TankMessage As String = "The following finite tanks have an incoming flow composition different than the fluid in the tank: " & vbCrLf & vbCrLf
                    Dim TankIndex As Integer
                    ' Tank compositions are compared only at step 0. The message is always built,
                    ' but the Yes/No prompt appears only when some tank differs, and No ends the
                    ' run at NoRunErr, which deletes the output file.
                    If TimeStep = 0 Then
                        For TankIndex = 1 To MaxJctIndex
                            If JctObj(TankIndex).JctType = JunctionTypeEnum.TANK AndAlso JctObj(TankIndex).JTank.ConcsDiff Then
                                TanksConcsDiffer = True
                                TankMessage = TankMessage & JctObj(TankIndex).NumberAndName(True, 1, True) & vbCrLf
                            End If
                        Next TankIndex
                        TankMessage += vbCrLf & "The finite tank does not currently track changing composition or balance energy correctly in this case." & vbCrLf & vbCrLf
                        TankMessage += "Do you still want to run this model?"
                        If TanksConcsDiffer Then
                            Dim TankAnswer As DialogResult = ShowMessage(TankMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, FORMSolutionProgress)
                            If TankAnswer = DialogResult.No Then GoTo NoRunErr
                        End If
                    End If
                    ' Controlled discharge-pressure junctions are reset before each following
                    ' step, in the same way as between goal-seek passes.
                    ResetControlledDischargePressureJcts()
                End If

                ' CHECK IF AT LEAST ONE REFERENCE PRESSURE
                Dim ConditionMetOnly As Boolean
                Dim SupressMessage As Boolean
                Dim AddMessage As Boolean
                ConditionMetOnly = False
                SupressMessage = False
                AddMessage = False

                ' With all flags False, a missing reference pressure after any step sets
                ' NO_REF_PRESSURE_ERROR, so the fatal test just below can end the run.
                If Not ChkSysPress(ConditionMetOnly, SupressMessage, AddMessage, False) Then
                    SolverError = SolverErrorEnum.NO_REF_PRESSURE_ERROR
                End If

                ' IF FATAL ERROR OCCURS.
                If FatalSolverErrorExists() Then
                    TransOutFile.CloseAndDeleteFile()
                    GoTo EndRun
                End If

                ' SET TIME PROGRESS CONTROL.
                If TimeStep + 1 <= NumSTEPS Then UpdateFormIterateTimeStep(CInt(Math.Ceiling((TimeStep + 1) / NumSTEPS * AutoDetectMultiplier)), TimeStep)
' Steady passes jump here and skip all transient-only work. This loop test is the only exit from
' the time loop apart from the error jumps.
ContinueRun:
            Loop While TimeStep < NumSTEPS
        End If
        '*****************************************************
        '
        '   END RUN SOLVER (MAIN LOOP)
        '

        If RunSolverFlag = runsolverEnum.runsolverGraph Then Exit Sub

        '*****************************************************
        ' BEGIN OPTIMIZATION LOOP, IF NECESSARY
        Dim InitialObjectiveMaxViolation As Single
        ' Graph runs have already left this routine. At sizing level 4 or above, initial
        ' feasibility is recorded from the first solve and InitialObjectiveMaxViolation is filled,
        ' and the later continuous and discrete feasibility checks reuse it. Level 2 only stores
        ' the initial cost.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel >= 4 Then

                ' UPDATE THE INITIAL MODEL OPTIMIZATION PARAMETERS
                UpdateOptimizationParameters(True)   ' UPDATES OPTIMIZATION CONSTRAINTS AND GOAL SEEK GOALS
                UpdateInitialRPRM()

                Dim Message As String
                Message = "Initial design is"
                If ConstraintViolated(InitialObjectiveMaxViolation, True) Then
                    Message += " infeasible."
                    InitialObjectiveFeasible = False
                Else
                    Message += " feasible."
                    InitialObjectiveFeasible = True
                End If
                InitialObjectiveValue = GetObjectiveValue(2, True)
                Message += " Cost of initial design is " + GetObjectiveString(2) + " (" + GetCustomDisplayUnit(CostSettings.UserCostUnits) + ") ..."
                AddMessageToIterateForm(Message)
            ElseIf OptimizationData.OptimizeLevel = 2 Then
                OriginalDesignInitalCost = CalcInitalCostOnly()
            End If
        End If

' CheckObj is the resume target for status 1. Resuming here skips the feasibility report above.
CheckObj:    ' START OBJECTIVE LOOP

        '------------------------------------------------------------------------------
        ' OPTIMIZER (DOT) SUBROUTINE
        '   UPDATE pipe ID, AREA , AND length
        '------------------------------------------------------------------------------
        If IsAutomatedSizingUsedAny() Then
            ' In VB, And binds tighter than Or, so this reads as (level ≥ 4 And (method ≤ 3 Or
            ' GA-continuous)) Or (level = 4 And method 4). Method 4 at level 5 therefore skips
            ' this phase and gets its continuous stage inside the discrete loop.
            If OptimizationData.OptimizeLevel >= 4 And (OptimizationData.Method <= 3 Or IsGAContinuousTypeMethod()) Or OptimizationData.OptimizeLevel = 4 And OptimizationData.Method = 4 Then

                ' The start message is added only when not resuming at status 1. Status 1 is then
                ' set so that a later resume comes back to CheckObj.
                If CurrentOptimizationStatus = 0 Then AddMessageToIterateForm("Performing continuous sizing...")
                GSCOptimizationLoop = False
                CurrentOptimizationStatus = 1   ' SET OPTIMIZATION STATUS. 0 = NO ANGLING, 1 = ANGLING, 2 = OPTIMIZATION PERFORMED

                ' Each pass takes the optimizer's proposal, refreshes linked parameters and
                ' diameter-dependent arrays, resets relaxation and choke status, and solves a new
                ' run. Fatal non-cancel errors from the update are cleared, so an infeasible point
                ' does not stop sizing. The loop ends when the optimizer sets the level to 0;
                ' level 3 goes to EndErr.
                Do
                    OptimizeContinuous(OptimizationLevelLoop, GSCOptimizationLoop)   ' CALLS OPTIMIZER(DOT=DIGITAL OPTIMIZATION TOOLS)
                    If FatalSolverErrorExists() Then
                        GoTo EndRun
                    End If
                    UpdateLinkedParameters()
                    SetupSolverOnlyArrays_DiameterDependent()   ' SETUP DIAMETER-DEPENDENT SOLVER VARIABLES
                    SetRelaxationParams(True)
                    ClearChokeStatus()

                    Call Solver(runsolverEnum.runsolverNewRun, False, "", -1, False)
                    If SolverError = SolverErrorEnum.CANCEL_SOLVER Then
                        GoTo EndRun
                    End If

                    UpdateOptimizationParameters(False)   ' UPDATES OPTIMIZATION CONSTRAINTS AND GOAL SEEK GOALS
                    If FatalSolverErrorExists() Then
                        If SolverError = SolverErrorEnum.CANCEL_SOLVER Then GoTo EndRun
                        SolverError = SolverErrorEnum.NO_ERRORS
                    End If

                    TotalOptimizationCalls = TotalOptimizationCalls + 1
                    FORMSolutionProgress.TXT_Opt_Iter.Text = ToSTR(TotalOptimizationCalls)
                    FORMSolutionProgress.TXT_Cost.Text = GetObjectiveString(2)
                    FORMSolutionProgress.TXT_BestCost.Text = GetBestObjective(1)
                    System.Windows.Forms.Application.DoEvents()
                    If OptimizationLevelLoop = 3 Then
                        Debug.Assert(False)  ' PUT BREAKPOINT IN HERE TO FIND OUT WHICH POINTS IT'S CHOOSING AS IS INFEASIBLE
                        GoTo EndErr
                    End If
                Loop While OptimizationLevelLoop > 0

                ' If the continuous result still violates constraints, the run goes straight to
                ' EndRun, so level 5 never starts its discrete phase.
                If ConstraintViolated(InitialObjectiveMaxViolation, False) Then
                    SolverError = SolverErrorEnum.CONTINUOUS_INFEASIBLE_ERROR
                    GoTo EndRun
                End If
            End If
        End If

CheckDiscrObj:    ' OPTIMIZE DISCRETE VARIABLES.
        '----------------------------------------------------------------------------------------
        If IsAutomatedSizingUsedAny() Then
            ' Setup runs only when status is below 2, meaning the first entry after the continuous
            ' phase or a fresh start. A resume at status 2 skips the messages and setup and
            ' continues the discrete loop.
            If OptimizationData.OptimizeLevel = 5 Then
                OptimizationLevelLoop = 0
                If CurrentOptimizationStatus < 2 Then ' JUST STARTING OPTIMIZATION AFTER ANGLING

                    If OptimizationData.Method <= 3 Or IsGAContinuousTypeMethod() Then  '  DOT-QP, DOT-CD, DOT-MP, GA - GRADIENT BASED
                        Dim Message As String = "Continuous cost was... " + GetObjectiveString(2) + " (" + GetCustomDisplayUnit(CostSettings.UserCostUnits) + ")"
                        Message = Message + "  (Solver Calls = " + FORMSolutionProgress.TXT_Opt_Iter.Text + ", Time = " + FORMSolutionProgress.TXT_Time.Text + ") ..."
                        AddMessageToIterateForm(Message)
                    End If
                    If OptimizationData.Method <> 4 Then
                        AddMessageToIterateForm("Performing discrete sizing...")
                    Else
                        AddMessageToIterateForm("Performing continuous sizing...")
                    End If

                    ' Methods up to 4 use InitializeDOC and later OptimizeDiscrete. Methods 5 and
                    ' above use the GA branch.
                    If OptimizationData.Method <= 4 Then
                        InitializeDOC()     ' INITIALIZE AND SETUP THE NECESSARY VARIABLES
                    Else                    ' GENETIC ALGORITHM
                        InitializeGA()
                    End If
                    System.Windows.Forms.Application.DoEvents()

                End If

                CurrentOptimizationStatus = 2   ' SET OPTIMIZATION STATUS. 0 = NO ANGLING, 1 = ANGLING, 2 = OPTIMIZATION PERFORMED

                GSCOptimizationLoop = False
                TotalGSCUnitRange = 0
                Do
                    If OptimizationData.Method <= 4 Then
                        OptimizeDiscrete(OptimizationLevelLoop, GSCOptimizationLoop)
                        ' Method 4 first minimizes a penalized objective. When the optimizer
                        ' reports PenaltyPhase 1, the continuous cost is reported once and the
                        ' phase becomes 2, so this message is not repeated.
                        If PenaltyPhase = 1 Then
                            Dim Message As String = "Continuous cost was... " + GetObjectiveString(2)
                            Message = Message + "  (Solver Calls = " + FORMSolutionProgress.TXT_Opt_Iter.Text + ", Time = " + FORMSolutionProgress.TXT_Time.Text + ") ..."
                            AddMessageToIterateForm(Message)
                            AddMessageToIterateForm("Performing discrete sizing...")
                            PenaltyPhase = 2
                        End If
                    ElseIf OptimizationData.Method >= 5 Then
                        OptimizeGA(OptimizationLevelLoop, TotalGSCUnitRange)
                    End If
                    If FatalSolverErrorExists() Then
                        If SolverError = SolverErrorEnum.CANCEL_SOLVER Then
                            GoTo EndRun
                        End If
                        SolverError = SolverErrorEnum.NO_ERRORS
                    End If

                    UpdateLinkedParameters()
                    SetupSolverOnlyArrays_DiameterDependent()   ' SETUP DIAMETER-DEPENDENT SOLVER VARIABLES
                    SetRelaxationParams(True)
                    ClearChokeStatus()

                    ' RUN SOLVER WITH DISCRETE VARIABLES
                    '---------------------------------------------------------------------------
                    Call Solver(runsolverEnum.runsolverNewRun, False, "", -1, False)
                    If SolverError = SolverErrorEnum.CANCEL_SOLVER Then GoTo EndRun
                    ' CALCULATE NEXT POINT
                    '-------------------------------------------------------------------------

                    UpdateOptimizationParameters(False)      ' UPDATES OPTIMIZATION CONSTRAINTS AND GOAL SEEK GOALS
                    ' A fatal non-cancel result is cleared so the loop can continue. For method 5
                    ' or GA-continuous, GAFailed is also set.
                    If FatalSolverErrorExists() Then
                        If SolverError = SolverErrorEnum.CANCEL_SOLVER Then GoTo EndRun
                        If OptimizationData.Method = 5 Or IsGAContinuousTypeMethod() Then
                            SolverError = SolverErrorEnum.NO_ERRORS
                            GAFailed = True
                        Else
                            SolverError = SolverErrorEnum.NO_ERRORS
                        End If
                    End If

                    TotalOptimizationCalls = TotalOptimizationCalls + 1
                    With FORMSolutionProgress
                        .TXT_Opt_Iter.Text = ToSTR(TotalOptimizationCalls)
                        .TXT_Cost.Text = GetObjectiveString(2)
                        ' The best-cost display uses GetBestObjective(1) only while method 4 is
                        ' still in PenaltyPhase 0. Every other case uses GetBestObjective(2).
                        If OptimizationData.Method = 4 And PenaltyPhase = 0 Then    ' Minimize Penalized Objective
                            .TXT_BestCost.Text = GetBestObjective(1)
                        Else        ' Minimize Objective
                            .TXT_BestCost.Text = GetBestObjective(2)
                        End If
                        System.Windows.Forms.Application.DoEvents()
                    End With
                Loop While OptimizationLevelLoop > 0

                ' CHECK FOR OPTIMIZATION ERROR CONDITION.
                '----------------------------------------------------------------------
                If ConstraintViolated(InitialObjectiveMaxViolation, False) Then
                    SolverError = SolverErrorEnum.DISCRETE_INFEASIBLE_ERROR
                End If
            End If
        End If

' EndRun is reached on normal completion and on errors or cancels inside the loops. Output is
' committed only when the run was not cancelled and SolverError is NO_ERRORS; otherwise it is
' deleted and the model is reset.
EndRun:
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
            WriteDebugLineToFile("RunSolver: Finishing up")
        End If

        If IsAutomatedSizingUsedAny() Then                 ' IF AUTOMATED SIZING IS USED FOR ANY Pipe OR JUNCTION
            If CostOrSizingLevel() > 0 Then
                CalcFinalCosts()
            End If

            SendFinalMessages()

            ' At level 4 or above, the recommended sizes are copied into the pipes before output,
            ' cost report and diameter range are written. The other sizing levels write the
            ' current output and cost report. The non-sizing branch writes only the cost report,
            ' because its output was already written in the loop.
            If OptimizationData.OptimizeLevel >= 4 And Not FORMSolutionProgress.Cancelled And SolverError = SolverErrorEnum.NO_ERRORS Then
                ' OUTPUT RECOMMENDED PIPE AND JUNCTION CONDITIONS (TO DISPLAY OUTPUT SCREEN).
                '--------------------------------------------------------------------------
                TransferContinuousDataToPipes()

                For PipeIndex = 1 To MaxPipeIndex
                    PipeObj(PipeIndex).UpdateOptimizedParams()
                Next PipeIndex

                SetSTPandNormalDensityOnAllPipes()
                TransOutFile.WriteCurrentOutput()
                TransOutFile.WriteCostReportData()
                FindMaxMinDia()
                TransOutFile.CloseFile(False)
            ElseIf Not FORMSolutionProgress.Cancelled And SolverError = SolverErrorEnum.NO_ERRORS Then
                SetSTPandNormalDensityOnAllPipes()
                CalcFinalDH()
                TransOutFile.WriteCurrentOutput()
                TransOutFile.WriteCostReportData()
                TransOutFile.CloseFile(False)
            Else   ' IF THE SOLVER WAS CANCELLED BY THE USER
                TransOutFile.CloseAndDeleteFile()
                ResetModelToOnCancel()
            End If
        Else    ' NO AUTOMATIC OPTIMIZATION.  JUST WRITE SOLUTION!
            If Not FORMSolutionProgress.Cancelled And SolverError = SolverErrorEnum.NO_ERRORS Then
                ' Only transient runs with a cost level recalculate final costs here, because
                ' steady runs already did so inside the loop.
                If TransientSolverFlag = True And CostSettings.CostLevel > 0 Then CalcFinalCosts()
                TransOutFile.WriteCostReportData()
                TransOutFile.CloseFile(False)
            Else
                TransOutFile.CloseAndDeleteFile()
                ResetModelToOnCancel()
            End If
            SendFinalMessages()
        End If

        If SolverError = SolverErrorEnum.NO_ERRORS And
              OutputData.AutoTransfer = 1 And
              Not FORMSolutionProgress.Cancelled Then
            ' Results become the next initial guess only when AutoTransfer is 1, the run succeeded
            ' and was not cancelled, and sizing below level 4 is used, or no sizing at all.
            If OptimizationData.OptimizeLevel < 4 OrElse Not IsAutomatedSizingUsedAny() Then
                SaveResultsAsInitialGuess(False)
            End If
        End If

        ' The design-rule modified flag is cleared on every EndRun exit, successful or not.
        ComponentData.DesignAlertMgr.WasModifiedSinceLastRun = False     ' RESET DESIGN RULE FLAG AFTER MODEL IS RUN

        CurrentOptimizationStatus = 0

        With FORMSolutionProgress.BTN_ViewOutput
            If .Enabled And .Visible Then .Focus()
        End With

        ' The progress-form timer is started only when the run was not cancelled: 5 in interactive
        ' mode, and only if printer or file output is on, or 1 in batch mode.
        If SolverError <> SolverErrorEnum.CANCEL_SOLVER Then
            If Not BatchMode Then
                If OutputData.OutputToPrinter = 1 Or OutputData.OutputToFile = 1 Then
                    FORMSolutionProgress.UseTimer = True
                    FORMSolutionProgress.StartTimer(5)
                End If
            Else
                FORMSolutionProgress.UseTimer = True
                FORMSolutionProgress.StartTimer(1)
            End If
        End If

        ' CLOSES THE LOG FILE IF OPTIMIZATION USED.
        If RunGoalSeek OrElse IsAutomatedSizingUsedAny() Then
            CloseOptFile()
        End If
        ' CANCEL_SOLVER_KEEP_OUTPUT opens the results view and expands the output panels.
        If SolverError = SolverErrorEnum.CANCEL_SOLVER_KEEP_OUTPUT Then
            ViewResults(False, True, True, 0)
            Call AFTPanelXpand.ExpandAllPanels(FORMOutput.pnlTabs, False)
        End If

        Exit Sub
' EndErr gives SolverError 9 exactly one restart. On the first trap, numErrorTraps is 1, so the
' routine jumps back to StartSolve without deleting the open output file. The second trap sees 2
' and takes the delete branch.
EndErr:
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
            WriteDebugLineToFile("RunSolver: Error occurred, cleaning up")
        End If

        If SolverError = 9 And numErrorTraps <= 1 Then
            Err.Clear()
            FORMMDI.MNU_ViewExtended(False)
            GoTo StartSolve
        Else
            TransOutFile.CloseAndDeleteFile()
        End If
        CurrentOptimizationStatus = 0

        Dim ShowMessageFlag As Boolean
        ' The Not over three inequalities means SolverError is CANCEL_SOLVER,
        ' OPTIMIZATION_SETUP_ERROR or GSC_SETUP_ERROR. The message is also suppressed when the
        ' transient error is GASTRAN_SUPERSONIC_FLOW_DETECTION.
        If Not (SolverError <> SolverErrorEnum.CANCEL_SOLVER AndAlso SolverError <> SolverErrorEnum.OPTIMIZATION_SETUP_ERROR AndAlso SolverError <> SolverErrorEnum.GSC_SETUP_ERROR) OrElse TransientSolverError = SolverErrorEnum.GASTRAN_SUPERSONIC_FLOW_DETECTION Then
            ShowMessageFlag = False
        Else
            ShowMessageFlag = True
        End If
        If ShowMessageFlag Then
            ' The stopwatch is still Nothing if the error came before it was first created, so an
            ' elapsed time of 0 is reported in that case.
            If GlobalDeclarations.SolverTimeElapsed Is Nothing Then
                Exec_Time = 0
            Else
                Exec_Time = GetElapsedRunTimeSeconds(GlobalDeclarations.SolverTimeElapsed)
            End If
            Dim Message As String = "Error occurred while running Solver." & vbCrLf &
                             GetErrorMessage(SolverError)
            ' Interactive runs show the error with a solver-errors help topic, mark the progress
            ' form and disable its Pause button. Batch runs simply close the progress form.
            If Not BatchMode Then
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Information, Nothing, HelpSource.HelpEnum.SolverErrors)

                AddMessageToIterateForm("Error occurred running solver. " & GetErrorMessage(SolverError))
                FORMSolutionProgress.Text = "Error"
                FORMSolutionProgress.BTN_Pause.Enabled = False
                System.Windows.Forms.Application.DoEvents()
            Else
                FORMSolutionProgress.Close()
            End If
        End If

        ' CLOSES THE LOG FILE IF OPTIMIZATION USED.
        If RunGoalSeek OrElse IsAutomatedSizingUsedAny() Then
            CloseOptFile()
        End If

        Exit Sub
' NoRunErr is used when a check declined to run the model. It closes the progress form and drops
' the reference to it, deletes the output file and makes sure SolverError is not left as
' NO_ERRORS.
NoRunErr:
        If GeneralDebugFlag = gendebugEnum.gendebugModelRun Then
            WriteDebugLineToFile("RunSolver: Exiting")
        End If

        CurrentOptimizationStatus = 0
        Err.Clear()
        If SolverError = SolverErrorEnum.NO_ERRORS Then SolverError = SolverErrorEnum.GENERAL_ERROR

        If Not FORMSolutionProgress Is Nothing Then
            FORMSolutionProgress.Close()
            FORMSolutionProgress = Nothing
        End If

        TransOutFile.CloseAndDeleteFile()

        ' CLOSES THE LOG FILE IF OPTIMIZATION USED.
        If RunGoalSeek OrElse IsAutomatedSizingUsedAny() Then
            CloseOptFile()
        End If
        Exit Sub

' Graph-mode failures add IterationInfo, which the graph Solver call may have filled, to the
' message. They tell the caller through ErrorFlag rather than the progress form.
GraphErr:
        Dim GraphErrMessage As String = "Error occurred while running Solver." & IterationInfo & vbCrLf &
                         GetErrorMessage(SolverError)
        ShowMessage(GraphErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ErrorFlag = True    'MUST SET LAST.
    End Sub

End Module
