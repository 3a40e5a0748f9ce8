Option Compare Text
Option Strict Off
Option Explicit On

Partial Module SolveMod

    'The following ar e used to find the smallest changes

    ''' <summary>
    ''' Writes junction, leg and pipe links to the debug output only.
    ''' </summary>
    Friend Sub DbgPrintLegConnections()
        Dim I, J, K As Integer
        Dim MyJct As JunctionCommon
        Dim MyPipe As Pipe_Cls
        Dim JctCount As Integer
        Dim LegCount As Integer

        JctCount = MaxJctIndex
        For I = 1 To JctCount
            MyJct = JctObj(I)
            Debug.Write("#" & ToSTR(I) & " J" & ToSTR(MyJct.Number) & " #Pipes = " & ToSTR(MyJct.NumberOfPipes))
            Debug.Print("  Up = " & ToSTR(JctObj(I).PipeIndexSigned(1)) & "  Down = " & ToSTR(JctObj(I).PipeIndexSigned(2)))

            LegCount = MyJct.NumberOfPipes
            J = 1
            Do While J <= LegCount
                Debug.Print("     #" & ToSTR(J) & " -- P" & ToSTR(MyJct.PipeNumber(J)) & "   Conn Arry = " & ToSTR(JctObj(I).PipeIndexSigned(J)))
                J = J + 1
            Loop
            Debug.Print("In Leg #" & ToSTR(JctObj(I).JctInWhichLeg) & "    Num Legs @ Jct = " & ToSTR(MyJct.NumLegsAtJct))
            LegCount = MyJct.NumLegsAtJct
            J = 1
            Do While J <= LegCount
                Debug.Print("    Leg #" & ToSTR(J) & "   -- LegIndex = " & ToSTR(MyJct.LegsAtJctSigned(J)))
                J = J + 1
            Loop
            MyJct = Nothing
        Next I
        ' JctCount is reused here to hold the pipe count.
        JctCount = MaxPipeIndex
        For K = 1 To JctCount
            MyPipe = PipeObj(K)
            Debug.Write("#" & ToSTR(K) & " P" & ToSTR(MyPipe.Number) & "   LegIndex = " & ToSTR(PipeObj(K).PipeInWhichLeg))
            ' A pipe with no leg (index 0 or less) is flagged with "****".
            If PipeObj(K).PipeInWhichLeg <= 0 Then
                Debug.Print(" ****")
            Else
                Debug.Print("")
            End If
            Debug.Print("  Up = " & ToSTR(PipeObj(K).UpstreamJctIndex) & "  Down = " & ToSTR(PipeObj(K).DownstreamJctIndex))
            MyPipe = Nothing
        Next K
    End Sub

    ''' <summary>
    ''' Gives an equation number only to a junction with at least two open legs, no known pressure,
    ''' flow or topping, a status that isn't source-flow, single supply/demand or tank, not an
    ''' inadequate merge, and at least one variable leg. Junctions that fail any test keep
    ''' JctEqnNumber 0.
    ''' </summary>
    Private Sub SetNEQNS()

        Dim JEqnNum As Integer
        Dim MyJctIndex As Integer
        Dim LegAtJct As Integer
        Dim VarLegFound As Boolean

        'PURPOSE: Determine the number of equation needed and load JctNumOfEqn array.  Also,
        'load Path arrays.
        JEqnNum = 0

        For MyJctIndex = 1 To MaxJctIndex
            With JctObj(MyJctIndex)
                ' Reset before any skip, so a junction that now fails a test doesn't keep a stale
                ' equation number.
                .JctEqnNumber = 0

                'BOTH:  do following IF # active legs <= 1

                If .NumLegsAtJct - .NumClosedLegsAtJct <= 1 Then
                    GoTo CONT_Renamed
                End If

                'BOTH:  do following IF we ALSO have something topping it (i.e. hasa predefined pressure or flow)
                'Model caqnnot handle removing the effect of conservation of energy equation here, so simulate stopping here instead.

                If IsKnownPressure(MyJctIndex) Or IsKnownFlow(MyJctIndex) Or GetToppingArrIndex(MyJctIndex, 2) <> 0 Then
                    GoTo CONT_Renamed
                End If

                If .ModelStatus = JctModelStatus.jctMdlStsSourceFlow Then GoTo CONT_Renamed      'prevents "flowing" paths when flows are being calculated fpr connected junctions

                If .ModelStatus = JctModelStatus.jctMdlStsSingleSupply Or .ModelStatus = JctModelStatus.jctMdlStsSingleDemand Then GoTo CONT_Renamed
                If .ModelStatus = JctModelStatus.jctMdlStsTank Then GoTo CONT_Renamed
                If .JctType = CompTypeEnum.compJctMerge And JctObj(MyJctIndex).GetJctState = jctstatusEnum.jctstatusInadequate Then GoTo CONT_Renamed

                'NOTE: NumLegsAtJct includes closed legs
                VarLegFound = False
                ' This scans closed legs as well, so a closed variable leg still earns the
                ' junction an equation.
                For LegAtJct = 1 To .NumLegsAtJct
                    If SolverLegObj(.LegsAtJct(LegAtJct)).LegType = SolverLegObject.legtypeEnum.legtypeVariable Then
                        VarLegFound = True
                        Exit For
                    End If
                Next LegAtJct
                If VarLegFound Then
                    JEqnNum = JEqnNum + 1
                    ' The array grows one slot per equation and slot 0 is unused. JctNumOfEqn(n)
                    ' is the junction index for equation n, and JctEqnNumber maps back the other
                    ' way.
                    ReDim Preserve JctNumOfEqn(JEqnNum)
                    JctNumOfEqn(JEqnNum) = MyJctIndex
                    .JctEqnNumber = JEqnNum
                End If
CONT_Renamed:
            End With
        Next MyJctIndex
        ' NEQNS is a Short, so the equation count must stay within 32767. With no qualifying
        ' junction it is 0 and JctNumOfEqn is left unresized, so entries are only meaningful up to
        ' NEQNS.
        NEQNS = JEqnNum

    End Sub


    Private Sub SetRelaxationParams(Optional ByRef UpdateFormIterateLocal As Boolean = True)

        Dim PumpIndex As Integer
        Dim PumpNumber As Integer
        Dim sMessage As String
        Dim sRelaxationMsg As String

        ' Start huge so the first iteration's flow change always counts as a new lowest.
        LowestAbsFlowChange = 1.0E+30F
        LowestRelFlowChange = 1.0E+30F

        With SolutionData
            ' Automatic mode. Any meter forces flow relaxation to 0.02, and that check comes
            ' first, so pumps only matter when there are no meters.
            If .RelaxationType = 0 Then
                UserRelax = 0
                PressureRelax = 0.5
                FlowRelax = 0.5
                If NumberOfComponentTypes(CompTypeEnum.compMeter) > 0 Then
                    FlowRelax = 0.02
                ElseIf NumberOfComponentTypes(CompTypeEnum.compPump) > 0 Then
                    For PumpNumber = 1 To NumberOfComponentTypes(CompTypeEnum.compPump)
                        PumpIndex = JctIndexFromTag(JctPump(PumpNumber).Number)
                        ' Only a state-controlled pump (control state up to LevelRx, not a flow
                        ' pump, no special solver condition) drops flow relaxation to 0.1, and one
                        ' such pump is enough.
                        If PumpCtrlState(PumpIndex) <= JctCtrlStateEnum.jctctrlLevelRx And Not JctIsFlowPump(PumpIndex) And JctObj(PumpIndex).SpecialConditionSolver = 0 Then
                            FlowRelax = 0.1 'pump controlled by state (h/Q)
                            Exit For
                        End If
                    Next PumpNumber
                End If
            Else
                UserRelax = -1
                FlowRelax = .FlowRelaxation
                PressureRelax = .PressureRelaxation
            End If
            ' With an undefined flow type, RelFlowTolerance keeps whatever value it held before.
            If .FlowType <> FlowDirectionEnum.flowDirectionUndefined Then RelFlowTolerance = .RelFlow
        End With

        NumIterationsSinceFlowChangeLowered = 0

        If UpdateFormIterateLocal Then
            sRelaxationMsg = FORMSolutionProgress.LBL_Relaxation.Text
            If SolutionData.RelaxationType = 0 Then
                sMessage = "Automatic"
            Else
                sMessage = "Flow Rate = " & ToSTR(FlowRelax) & ", Pressure = " & ToSTR(PressureRelax)
            End If
            ' The label is written only when its text changes.
            If sRelaxationMsg <> sMessage Then
                FORMSolutionProgress.LBL_Relaxation.Text = sMessage
            End If
        End If

    End Sub


    ''' <summary>
    ''' ObjIndex 0 means every object of the chosen kind; any other value limits the work to that
    ''' single index. Indexes come from labels, so this must run again whenever index positions can
    ''' shift.
    ''' </summary>
    Friend Sub SetSolverObjConnectionIndexes(Optional ByRef LocalObjType As objtypesEnum = objtypesEnum.objtypeBoth, Optional ByRef ObjIndex As Integer = 0)

        Dim I As Integer
        Dim ArrayLen As Integer
        Dim StartIndex As Integer
        Dim EndIndex As Integer

        'PURPOSE: This sub sets the pipe/jct connection indexes in the solver objects.
        'This basically sets the indexes of the pipetype structures contained in the
        'solver pipetypeobjects. Also it sets the variables in the pipetypeobjects that
        'indicate node pressure locations.
        '
        'Since the values of these indexes may change after build obj, etc have
        'been called, etc., we may have to call this routine fairly frequently. It consists
        'of one subroutine that was part of SetPipeJctConnections in previous versions of
        'ARROW.
        '
        'This is called by SetupInitialSolverData which sets the values for:
        '   PipeJctDat.PUpJctIndex
        '   PipeJctDat.PDownJctIndex
        '   PipeJctDat.JPNUMCNT
        '   PipeJctDat.JPN()
        '   PipeJctDat.JctInPipeNo
        '   PipeJctDat.JctInWhichLeg
        '   PipeJctDat.ImAJunction
        '
        ' In addition this sub sets the variables in PipeTypeObject:
        '

        Dim PipeNum As Integer
        Dim Jn As Integer

        If LocalObjType = objtypesEnum.objtypeBoth Or LocalObjType = objtypesEnum.objtypePipe Then

            If ObjIndex = 0 Then
                StartIndex = 1
                EndIndex = MaxPipeIndex
            Else
                StartIndex = ObjIndex
                EndIndex = ObjIndex
            End If

            For PipeNum = StartIndex To EndIndex
                With PipeObj(PipeNum)

                    'Set UP
                    Jn = .UpstreamJctLabel
                    .UpstreamJctIndex = JctIndexFromTag(Jn)

                    Jn = .DownstreamJctLabel
                    .DownstreamJctIndex = JctIndexFromTag(Jn)

                End With
            Next PipeNum
        End If

        If LocalObjType = objtypesEnum.objtypeBoth Or LocalObjType = objtypesEnum.objtypeJct Then

            If ObjIndex = 0 Then
                StartIndex = 1
                EndIndex = MaxJctIndex
            Else
                StartIndex = ObjIndex
                EndIndex = ObjIndex
            End If

            For ArrayLen = StartIndex To EndIndex
                With JctObj(ArrayLen)
                    ' Slot 0 is set to 0; real pipe indexes fill slots 1 to NumberOfPipes.
                    .PipeIndex(0) = 0
                    For I = 1 To .NumberOfPipes
                        .PipeIndex(I) = GetNthPipeIndex(ArrayLen, I, False)
                    Next I
                End With
            Next ArrayLen
        End If
    End Sub


    ''' <summary>
    ''' Returns "" both on success and when there is no data yet. It returns a message when the
    ''' model is not fully defined, after clearing the scenario's archives, or the current step name
    ''' when setup hits a fatal error.
    ''' </summary>
    Friend Function SetupSolverForUnarchive() As String

        'PURPOSE: This is a duplicate function since this code also occurs
        'as part of the loadmodel function. However, load model will be changed soon
        'We will accomplish this version of the same code, but will be storing into separate
        'functions for the ComponentDataObject and solverObject
        '
        'DESCRIPTION
        'This function is to be run when the transient model completes the setup
        '
        'The Routine sets up the runmodel routine by performing the following actions
        '   Retrieves and sets data that is constant for the entire run

        Dim ReturnStr As String
        Dim sMessage As String
        Dim DummyIndexArr() As Integer
        Dim I As Integer
        Dim Status As Boolean
        Dim DummyIndexArr1() As String

        SolverError = SolverErrorEnum.NO_ERRORS

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("In SetupSolverForUnarchive, data available = " & ToSTR(ScenarioMgr.DoesCurrentHaveDataAvailable()), 0, "", 8, 0, False)

        If Not ScenarioMgr.DoesCurrentHaveDataAvailable Then
            'Model is not yet complete
            SetupSolverForUnarchive = ""
            Exit Function
        End If

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("In SetupSolverForUnarchive, model defined = " & ToSTR(ComponentData.AreAllObjDefined()), 0, "", 8, 0, False)

        If Not AreAllObjDefined() Then
            'Model is not yet complete
            ReturnStr = "- Model Is Not all defined"
            'Clear out any archives
            ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ClearAllArchives(False)
            SetupSolverForUnarchive = ReturnStr
            Exit Function
        End If

        'Setup general solver data
        'This is the same code as in LoadModel-- no
        sMessage = "Setting up arrays And status"
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
        ' Order matters: system data and fluids first, then initial solver data, model setup and
        ' the config check. Costs and the equation count come only after these.
        SetupSystemData(False)
        SetupAmbientFluids()

        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("Calling SetupInitialSolverData steady", 0, "", 8, 0, False)
            Call SetupInitialSolverData(analysisTypeEnum.analysisTypeSteady, True)
        Else
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("Calling SetupInitialSolverData transient", 0, "", 8, 0, False)
            Call SetupInitialSolverData(analysisTypeEnum.analysisTypeTransientXTS, True)
        End If

        sMessage = "Setting up model to run"
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
        Call SetupModelToRun(True, False, True)

        ' A fatal error stops here and returns "Setting up model to run" as the message.
        If FatalSolverErrorExists() Then
            'A fatal error occurs..
            SetupSolverForUnarchive = sMessage
            Exit Function
        End If

        sMessage = "Checking configuration"
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
        Call ChkConfig(False)

        ' Cost setup runs when automated sizing is used with optimize level 2 or higher, or
        ' otherwise when the cost/sizing level is 2 or higher. Both branches do the same steps.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel >= 2 Then

                'NOTE: If we are going to run the solver several times, then we need to save run
                'the following stuff only once.

                sMessage = "Setting the pipe costs"
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
                SetUniquePipes()
                SetPipeCosts()

                'Set up dummy variables and call
                ReDim DummyIndexArr(MaxJctIndex)
                For I = 1 To MaxJctIndex
                    DummyIndexArr(I) = I
                Next I

                sMessage = "Setting the junction costs"
                If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
                Status = SetAndCheckJctCosts(DummyIndexArr, False, DummyIndexArr1)

            End If

        ElseIf CostOrSizingLevel() >= 2 Then

            'NOTE: If we are going to run the solver several times, then we need to run
            'the following stuff only once.

            sMessage = "Setting the pipe costs"
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
            SetUniquePipes()
            SetPipeCosts()

            'Set up dummy variables and call

            ReDim DummyIndexArr(MaxJctIndex)
            For I = 1 To MaxJctIndex
                DummyIndexArr(I) = I
            Next I

            sMessage = "Setting the junction costs"
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
            Status = SetAndCheckJctCosts(DummyIndexArr, False, DummyIndexArr1)


        End If

        sMessage = "Setting the equations"
        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: " & sMessage, 0, "", 8, 0, False)
        ' The equation count is taken after all setup above, from the leg types and junction
        ' statuses current at this point.
        Call SetNEQNS()

        If GSCEnabled And FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            'We will need this to setup the number of equations
            If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("SetupSolverForUnarchive: calling GSCManager.SetupSolver", 0, "", 8, 0, False)
            Status = GSCManager.SetupSolver(sMessage)


        End If

        SetupSolverForUnarchive = ""

        If GeneralDebugFlag = gendebugEnum.gendebugStatup Then Call WriteDebugLineToFile("Leaving SetupSolverForUnarchive", 0, "", 8, 0, False)

    End Function

End Module
