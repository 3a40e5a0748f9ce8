' Advances every transient boundary condition by one time step and then rebuilds as much of the
' solver set-up as the changes need. Each junction in the chosen range is handled by type: its new
' control value is read through GetControlParameterValue at the end-of-step time and stored in its
' solver fields, and moves between open and closed are tracked in SpecialConditionSolver. The loop
' also sets change flags that decide what happens afterwards: a full pass (model status, legs,
' configuration check, known-flow and flow-group mapping) or a lighter remapping of known flows.
' Last, spray junctions whose flow state changed in this call get their design factor applied. The
' per-junction writes must come first, because the later mapping routines read the values just
' stored.
Option Strict Off
Option Explicit On

Partial Module SolveMod

    ''' <summary>
    ''' LocalJctIndex greater than zero limits the pass to that one junction, while the default 0 or
    ''' any negative value scans 1 to MaxJctIndex. CalledDuringTankUpdate is passed on to
    ''' MapKnownFlows in both branches. CurrentTime is read here, not assigned.
    ''' </summary>
    Private Sub TransientUpdate(ByRef CurrentTime As Single, ByRef CurrentTimeStep As Integer, Optional ByVal LocalJctIndex As Integer = 0, Optional ByVal StopTimeStep As Integer = -1, Optional ByVal CalledDuringTankUpdate As Boolean = False)

        Dim JctIndex, StartIndex, StopIndex, i, PipeIndex, MsgIndex As Integer
        Dim j, k As Integer
        Dim Lamda, Soundspeed, Dhdp, Rho As Single
        ' FlowKnown is reused. It holds a flow target for flow control valves but a pressure
        ' target for the pump pressure controls.
        Dim FlowKnown, PctOpen As Single
        ' These flags collect results over every junction in the call. TempFlowKnownChangeFound or
        ' FlowKnownMessageReqd selects the full rebuild after the loop, ControlHasChanged remaps
        ' set-flow legs in the lighter path, PressureKnownChangeFound resets controlled discharge
        ' pressures, and CvChanged runs the final spray loop.
        Dim FlowKnownMessageReqd, ControlHasChanged, LossChanged, TempFlowKnownChangeFound, PressureKnownChangeFound, MAUnChoked, CvChanged As Boolean

        ' Starts all False on each call and is indexed by junction number, so element 0 is never
        ' used. Only the spray branch sets it, and only the closing spray loop reads it.
        Dim StatusChanged(MaxJctIndex) As Boolean ' holds true for each jct that has had its state changed during the current call
        Dim LegNumber As Integer
        ' End-of-step time at which every control value in the loop is looked up.
        Dim TempTime As Single

        ' Double so it can take a pipe output flow as it is before it is narrowed to Single for
        ' LastFlow.
        Dim DynamicQ As Double


        ' The flags are cleared once per call, not per junction. LossChanged in particular keeps
        ' the last value written by any earlier junction until a check valve, spray or relief
        ' valve junction overwrites it.
        FlowKnownMessageReqd = False ' initialise
        ControlHasChanged = False
        LossChanged = False
        TempFlowKnownChangeFound = False
        PressureKnownChangeFound = False
        CvChanged = False


        ' At step 0 this check is skipped. From step 1 on, a False result from SpecialJctStatus
        ' for the next step number (CurrentTimeStep + 1) forces the full rebuild even if no
        ' junction below changes.
        If CurrentTimeStep > 0 Then
            If Not SpecialJctStatus(runsolverEnum.RunSolverTransient, CurrentTimeStep + 1) Then TempFlowKnownChangeFound = True
        End If

        ' Controls are evaluated at the end of the step. For example, CurrentTime 2.0 with
        ' DeltaTime 0.1 gives lookups at 2.1. Some messages and the tank timestamp still use
        ' CurrentTime itself.
        TempTime = CurrentTime + DeltaTime
        ' Only a positive index selects a single junction. Zero and negative values both fall
        ' through to the full range.
        If LocalJctIndex > 0 Then
            StartIndex = LocalJctIndex
            StopIndex = LocalJctIndex
        Else
            StartIndex = 1
            StopIndex = MaxJctIndex
        End If

        ' Junctions are visited in ascending index order. A junction later in the range can only
        ' see flags, not values, that earlier junctions set in this call.
        For JctIndex = StartIndex To StopIndex


            ' Update any data that needs updating
            ' This will initiate any actions (changes to data values) to be printed at this time step
            ' Report any updated data
            ' Plus any other transient updates as found necessary
            ' First determine if any data needs updating at this time (if at all)

            With JctObj(JctIndex)

                ' Types with an empty Case do no type-specific work, but they still fall through
                ' to the per-junction TransientUpdate call after the Select.
                Select Case JctObj(JctIndex).JctType

                    Case GlobalDeclarations.jcttypeEnum.JctTankType

                        ' Every tank sets LossChanged, which is ORed into FlowKnownMessageReqd
                        ' below. So any tank in the scanned range makes the full rebuild branch
                        ' run on this call.
                        LossChanged = True

                        ' record the time at which the concentrations leaving a flow source tank first differ from its initial ones
                        If Not GlobalDeclarations.JctObj(JctIndex).JTank.ConcsDiff AndAlso GlobalDeclarations.JctObj(JctIndex).JTank.TankType = tankTypeEnum.flowSourceTank Then
                            ' Only flow source tanks not yet flagged are scanned. Once ConcsDiff
                            ' is True the scan is skipped on later calls, so ConcsDiffAtTime keeps
                            ' the first time a difference was seen. That time is CurrentTime, not
                            ' the end-of-step time.
                            With GlobalDeclarations.JctObj(JctIndex)
                                For i = 1 To .NumberOfPipes
                                    PipeIndex = .PipeIndex(i)
                                    ' Fluid slots run from 0 to NumberOfProjectFluids - 1, and
                                    ' zero fluids means no comparison at all. The test is exact
                                    ' inequality, so any nonzero difference in any connected pipe
                                    ' sets the flag.
                                    For j = 0 To ComponentData.SystemData.NumberOfProjectFluids - 1
                                        If GlobalDeclarations.PipeObj(PipeIndex).OutputConc(j) <> GlobalDeclarations.JctObj(JctIndex).JTank.InitialConc(j) Then
                                            GlobalDeclarations.JctObj(JctIndex).JTank.ConcsDiff = True
                                            GlobalDeclarations.JctObj(JctIndex).JTank.ConcsDiffAtTime = CurrentTime
                                        End If
                                    Next j
                                Next i
                            End With

                        End If

                    Case GlobalDeclarations.jcttypeEnum.JctConnectionType

                    Case GlobalDeclarations.jcttypeEnum.JctBoundedFlowType

                        ' the flow direction may reverse so the absolute flow value is replaced with the assumed pos or neg value
                        ' which is used in the solver to set up boundary conditions.

                        With JctObj(JctIndex).JFlowKnown
                            If .TransientExists Then
                                ' The flow is read through the flow type given by FlowType,
                                ' starting from the steady flow value. FlowJct then takes this
                                ' solver flow.
                                .FlowSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyFlow, .FlowType)
                                .TemperatureSolver = GetControlParameterValue(JctIndex, TempTime, .TemperatureSteady, , , , , , 2)
                                JctObj(JctIndex).FlowJct = JctObj(JctIndex).JFlowKnown.FlowSolver
                                ' The solver value is a magnitude, and the position supplies the
                                ' sign. For example, FlowSolver 5 at an Outflow junction gives
                                ' FlowJct -5.
                                If JctObj(JctIndex).JFlowKnown.Position = GlobalDeclarations.flowPosEnum.Outflow Then JctObj(JctIndex).FlowJct = -JctObj(JctIndex).FlowJct
                                JctObj(JctIndex).OutputTemperatureStatic = JctObj(JctIndex).JFlowKnown.TemperatureSolver
                                ' Set whenever a flow transient exists, even if the value did not
                                ' move. The lighter path therefore re-finds the set-flow legs on
                                ' every step that has a bounded-flow transient.
                                ControlHasChanged = True
                                ' State 0 means open and state 1 closed here. Exactly zero flow
                                ' starts a closed period and any nonzero flow ends one; either
                                ' change forces the full rebuild. A repeat of the same state
                                ' changes nothing.
                                If JctObj(JctIndex).FlowJct = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then
                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' start of a closed period - closing transient
                                    TempFlowKnownChangeFound = True
                                Else
                                    If JctObj(JctIndex).FlowJct <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                        TempFlowKnownChangeFound = True
                                    End If
                                End If
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctBoundedPressureType

                        With JctObj(JctIndex).JPresKnown
                            If .TransientExists Then
                                ' The previous solver pressure is kept in LastPressure before it
                                ' is overwritten.
                                .LastPressure = .PressureSolver
                                .PressureSolver = CType(GetControlParameterValue(JctIndex, TempTime, .PressureSteady), Single)
                                .TemperatureSolver = CType(GetControlParameterValue(JctIndex, TempTime, .TemperatureSteady, , , , , , 2), Single)
                                ' Stagnation 0 copies the new values into the stagnation outputs
                                ' and 1 into the static outputs. Any other value leaves both
                                ' outputs as they were.
                                If .Stagnation = 0 Then
                                    JctObj(JctIndex).OutputPressureStag = .PressureSolver
                                    JctObj(JctIndex).OutputTemperatureStag = .TemperatureSolver
                                Else
                                    If .Stagnation = 1 Then
                                        JctObj(JctIndex).OutputPressureStatic = .PressureSolver
                                        JctObj(JctIndex).OutputTemperatureStatic = .TemperatureSolver
                                    End If
                                End If
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctManifold

                    Case GlobalDeclarations.jcttypeEnum.JctTwoPhase_OBSOLETE

                    Case GlobalDeclarations.jcttypeEnum.JctNone

                    Case GlobalDeclarations.jcttypeEnum.JctOutlet

                    Case GlobalDeclarations.jcttypeEnum.JctMFJ

                    Case GlobalDeclarations.jcttypeEnum.JctValve

                        With JctObj(JctIndex).JValve
                            If .TransientExists Then
                                ' The old solver Cv, its Kv equivalent and Xt are saved before any
                                ' branch below replaces them.
                                .LastCv = .LossValue(diaChangeEnum.diaSolver)
                                .LastKv = Cv_To_Kv(.LossValue(diaChangeEnum.diaSolver))
                                .LastXt = .XT(diaChangeEnum.diaSolver) ' should we scale this as well???
                                ' Reset for each valve. Here it marks the valve as closed for this
                                ' step: a Cv or Kv at or below zero, or a negative K.
                                MAUnChoked = False
                                Select Case .LossType
                                    Case lossTypeEnum.lossCv
                                        ' With PctDependentValues 2, a single percent-open
                                        ' transient drives both the loss value and Xt through the
                                        ' OpenPctInfo table, instead of each following its own
                                        ' transient.
                                        If .PctDependentValues = 2 Then
                                            ' The steady Cv is turned into percent open, divided
                                            ' by 100 for the lookup, and the result is scaled by
                                            ' AutoDetectMultiplier. A steady value of 50 percent
                                            ' enters the lookup as 0.5.
                                            PctOpen = CType(GetControlParameterValue(JctIndex, TempTime, .GetOpenPctFromCV(.SteadyCv, False) / 100, , , , , , 1) * AutoDetectMultiplier, Single)
                                            ' Columns 1 and 3 of OpenPctInfo are interpolated at
                                            ' the same PctOpen. This keeps the loss value and Xt
                                            ' consistent with each other.
                                            .SetSolverLossValue(.OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0))
                                            .XtSet(.OpenPctInfo.GetInterpolatedValue(PctOpen, 3, True, False, 0), diaChangeEnum.diaSolver)
                                        Else
                                            ' Without the percent table, Cv and Xt each come from
                                            ' their own steady values through the control lookup.
                                            .SetSolverLossValue(GetControlParameterValue(JctIndex, TempTime, .SteadyCv))
                                            .XtSet(GetControlParameterValue(JctIndex, TempTime, .SteadyXt, , , , , , 2), diaChangeEnum.diaSolver)
                                        End If
                                        ' A zero or negative Cv counts as closed.
                                        If .LossValue(diaChangeEnum.diaSolver) <= 0 Then MAUnChoked = True
                                    Case lossTypeEnum.lossK
                                        ' K is written straight into JctConstant(JctIndex, 0), and
                                        ' the CdA is updated next to it.
                                        JctConstant(JctIndex, 0) = CType(GetControlParameterValue(JctIndex, TempTime, .SteadyK, , , , True, True, 1), Single)
                                        JctObj(JctIndex).CdASolverSet(GetControlParameterValue(JctIndex, TempTime, .SteadyCdA, , , , , , 2))
                                        ' Only a strictly negative K marks the valve closed, so K
                                        ' 0 stays open. This differs from the Cv and Kv tests,
                                        ' where zero also closes.
                                        If JctConstant(JctIndex, 0) < 0 Then MAUnChoked = True
                                    Case lossTypeEnum.lossKv
                                        If .PctDependentValues = 2 Then
                                            ' Same percent-open route as the Cv branch, starting
                                            ' from the steady Kv.
                                            PctOpen = CType(GetControlParameterValue(JctIndex, TempTime, .GetOpenPctFromCV(.SteadyKv, False) / 100, , , , , , 1) * AutoDetectMultiplier, Single)
                                            .SetSolverLossValue(.OpenPctInfo.GetInterpolatedValue(PctOpen, 1, True, False, 0))
                                            .XtSet(.OpenPctInfo.GetInterpolatedValue(PctOpen, 3, True, False, 0), diaChangeEnum.diaSolver)
                                        Else
                                            .SetSolverLossValue(GetControlParameterValue(JctIndex, TempTime, .SteadyKv))
                                            .XtSet(GetControlParameterValue(JctIndex, TempTime, .SteadyXt, , , , , , 2), diaChangeEnum.diaSolver)
                                        End If
                                        If .LossValue(diaChangeEnum.diaSolver) <= 0 Then MAUnChoked = True
                                End Select
                                ' Applied after any loss type. For the K branch it scales the K
                                ' just read; for example, K 2.0 with multiplier 1.5 gives 3.0. The
                                ' closed test for K above sees the value before this scaling.
                                JctConstant(JctIndex, 0) = JctConstant(JctIndex, 0) * .LossMultiplierValue
                                ' Closing moves state 0 to 1 and reopening moves 1 to 0. Either
                                ' move forces the full rebuild.
                                If MAUnChoked And JctObj(JctIndex).SpecialConditionSolver = 0 Then ' start of a closed period - closing transient
                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' start of a closed period - closing transient
                                    TempFlowKnownChangeFound = True
                                Else
                                    If Not MAUnChoked And JctObj(JctIndex).SpecialConditionSolver = 1 Then ' end of a closed period - opening transient
                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                        TempFlowKnownChangeFound = True
                                        ' On reopening, an exit-type valve gets its boundary
                                        ' stagnation pressure back from its back pressure,
                                        ' converted from BackPressureUnits.
                                        If Is_Exit_Type(JctIndex) = True Then
                                            JctObj(JctIndex).OutputPressureStag = ConvertPressure(.BackPressure, .BackPressureUnits, "", -1)
                                        End If
                                    End If
                                End If
                            End If
                        End With


                    Case GlobalDeclarations.jcttypeEnum.JctControlValve


                        With JctObj(JctIndex).JControlValve
                            ' Each control valve kind updates a different set point. Only the flow
                            ' control kind tracks open and closed states here.
                            Select Case .ValveType
                                Case controlvalveTypeEnum.PressureReducing
                                    If .TransientExists Then
                                        ' The old set point is kept in LastPressure. The new one
                                        ' is read through ControlType and mirrored into PrSet,
                                        ' which feeds the stagnation output.
                                        .LastPressure = .PressureControlSolver
                                        .PressureControlSolver = CType(GetControlParameterValue(JctIndex, TempTime, .PressureControlSteady, , .ControlType), Single)
                                        .PrSet = .PressureControlSolver
                                        If .Stagnation = 1 Then
                                            PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)
                                        End If
                                        ' Raised whenever this valve has a transient. In the
                                        ' lighter path this makes
                                        ' ResetControlledDischargePressureJcts run.
                                        PressureKnownChangeFound = True
                                        JctObj(JctIndex).OutputPressureStag = .PrSet
                                    Else
                                        ' With no transient the set point is unchanged, but the
                                        ' output is refreshed each step. With stagnation set it
                                        ' adds the dynamic pressure in the downstream pipe
                                        ' (PipeIndex(2)) at that pipe's current output flow.
                                        If .Stagnation = 1 Then
                                            PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)
                                            JctObj(JctIndex).OutputPressureStag = .PrSet + DynPressureInPipe_Arrow(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, False, False)
                                        Else
                                            JctObj(JctIndex).OutputPressureStag = .PrSet
                                        End If
                                    End If
                                ' Like the pressure reducing case, but it does not raise
                                ' PressureKnownChangeFound and does nothing when there is no
                                ' transient.
                                Case controlvalveTypeEnum.BackPressure
                                    If .TransientExists Then
                                        .LastPressure = .PressureControlSolver
                                        .PressureControlSolver = CType(GetControlParameterValue(JctIndex, TempTime, .PressureControlSteady, , .ControlType), Single)
                                        .PrSet = .PressureControlSolver
                                        If .Stagnation = 1 Then
                                            PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                                        End If
                                        JctObj(JctIndex).OutputPressureStag = .PrSet

                                    End If

                                Case controlvalveTypeEnum.FlowControl
                                    ' A closed valve is taken as carrying no flow. Otherwise the
                                    ' upstream pipe's last output flow is used as the current
                                    ' flow.
                                    If JctObj(JctIndex).SpecialConditionSolver = 1 Then ' Already closed
                                        DynamicQ = 0
                                    Else
                                        PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                                        DynamicQ = PipeObj(PipeIndex).OutputFlowPipe ' Guess and look for a change.
                                    End If
                                    If .TransientExists Then
                                        ' The current flow estimate is stored as LastFlow before
                                        ' the new target is read.
                                        .LastFlow = CType(DynamicQ, Single)
                                        FlowKnown = GetControlParameterValue(JctIndex, TempTime, .FlowControlSteady, .ControlType)
                                        ' FlowJct changes only when NearRealNumbers, with factor
                                        ' 0.99999, finds the new target and the old one not near.
                                        ' That raises FlowKnownMessageReqd and so forces the full
                                        ' rebuild.
                                        If Not NearRealNumbers(JctObj(JctIndex).FlowJct, FlowKnown, 0.99999) Then
                                            JctObj(JctIndex).FlowJct = FlowKnown ' set the control valve flow for the next run of the solver
                                            ControlHasChanged = True
                                            FlowKnownMessageReqd = True
                                        End If
                                        ' The solver volume flow is set to the target even when
                                        ' FlowJct was left alone.
                                        .FlowControlVolFlowSet(FlowKnown, diaChangeEnum.diaSolver)
                                    End If

                                    ' Reopening after an emergency closure (state 2) needs the
                                    ' pipe flow above the set flow, not near it, and either no
                                    ' special condition or an active transient. For example, set
                                    ' flow 10 and pipe flow 12 in state 2 gives open.
                                    If DynamicQ > JctObj(JctIndex).FlowJct And Not NearRealNumbers(JctObj(JctIndex).FlowJct, DynamicQ, 0.99999) And JctObj(JctIndex).SpecialConditionSolver = 2 And (JctObj(JctIndex).SpecialCondition = 0 Or .TransientExists) Then ' re-opening after emergency closure
                                        JctObj(JctIndex).SpecialConditionSolver = 0
                                        JctObj(JctIndex).PutJctState(GlobalDeclarations.jctstatusEnum.jctstatusOpen)
                                        TempFlowKnownChangeFound = True
                                        ' The regained-control message is stamped with
                                        ' CurrentTime, while the check and relief valve messages
                                        ' use the end-of-step time.
                                        JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, CurrentTime, "regained control"), CurrentTime) ' requires report of control regain
                                    Else
                                        ' Closing and reopening by set flow only happen while a
                                        ' transient exists. Exactly zero set flow closes the valve
                                        ' and any nonzero set flow reopens it.
                                        If (JctObj(JctIndex).FlowJct = 0 And JctObj(JctIndex).SpecialConditionSolver = 0) And .TransientExists Then ' start of a closed period - closing transient
                                            JctObj(JctIndex).SpecialConditionSolver = 1 ' start of a closed period - closing transient
                                            JctObj(JctIndex).PutJctState(GlobalDeclarations.jctstatusEnum.jctstatusClosed)
                                            TempFlowKnownChangeFound = True
                                        Else
                                            If (JctObj(JctIndex).FlowJct <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1) And .TransientExists Then ' end of a closed period - opening transient
                                                JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                                JctObj(JctIndex).PutJctState(GlobalDeclarations.jctstatusEnum.jctstatusOpen)
                                                TempFlowKnownChangeFound = True
                                            End If
                                        End If
                                    End If
                                Case controlvalveTypeEnum.CheckValve
                                    If .TransientExists Then
                                        ' For this kind, JctConstant(JctIndex, 0) holds the value
                                        ' read through the control lookup with the extra True
                                        ' argument. The old value is kept in LastPressure first.
                                        .LastPressure = JctConstant(JctIndex, 0) ' difference across valve from last run.
                                        JctConstant(JctIndex, 0) = CType(GetControlParameterValue(JctIndex, TempTime, .PressureControlSteady, , .ControlType, True), Single)
                                    End If
                            End Select
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctCheckValve

                        With JctObj(JctIndex).JCheckValve
                            ' CheckValveStateChange decides whether the state must flip. Its
                            ' result replaces LossChanged, which then feeds FlowKnownMessageReqd.
                            LossChanged = CheckValveStateChange(JctIndex) ' Determine if check valve state needs to be changed and change it
                            If LossChanged Then
                                ' The stored state is the one before the flip, so an open valve is
                                ' closed and a closed one opened. ModelStatus is set to match, and
                                ' an event message is added.
                                Select Case .ValveState
                                    Case CheckValveStateEnum.CheckValveOpen ' valve to be closed
                                        .ValveState = CheckValveStateEnum.CheckValveClosed
                                        JctObj(JctIndex).ModelStatus = StatusEnum.StatusClosedCV

                                        JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "closed on reverse flow"), TempTime)

                                    Case CheckValveStateEnum.CheckValveClosed ' valve to be opened
                                        .ValveState = CheckValveStateEnum.CheckValveOpen
                                        JctObj(JctIndex).ModelStatus = StatusEnum.StatusOpen

                                        JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "reopened on forward flow"), TempTime)

                                End Select
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctAccumulator

                    Case GlobalDeclarations.jcttypeEnum.JctJFTank

                    Case GlobalDeclarations.jcttypeEnum.JctFixedVentArea ' no transients

                    Case GlobalDeclarations.jcttypeEnum.JctEquipment
                    Case GlobalDeclarations.jcttypeEnum.JctTurbineTapZone
                    Case GlobalDeclarations.jcttypeEnum.JctRegulator
                    Case GlobalDeclarations.jcttypeEnum.JctOilAFE

                    Case GlobalDeclarations.jcttypeEnum.JctHeatExchanger
                        With JctObj(JctIndex).JHeatExch
                            ' Only exchangers that are not thermally linked to another one (link
                            ' number zero or less) read their own transients. Linked ones are left
                            ' unchanged here.
                            If .TransientExists Then
                                ' transient can be HeatRate, SecondFlowRate, SecondInletTemp and Secondary Specific Heat
                                ' can also be DischargeTemperature or Temparature Rise (for the ambient tank)

                                If .LinkThermalToHexNumber <= 0 Then ' we are updating independantly
                                    ' Each exchanger type reads only the quantity it is specified
                                    ' by. Types not listed, and HexToutSHDM, change nothing.
                                    Select Case .HexType
                                        Case HeatExchangerTypeEnum.HexRate
                                            .HexHeatRate = CType(GetControlParameterValue(JctIndex, TempTime, .HeatRateSteady), Single)
                                        Case HeatExchangerTypeEnum.HexTSI,
                                            HeatExchangerTypeEnum.HexTSO,
                                            HeatExchangerTypeEnum.HexTSHDM,
                                            HeatExchangerTypeEnum.HexTSHDH,
                                            HeatExchangerTypeEnum.HexTSHL,
                                            HeatExchangerTypeEnum.HexTSCO2
                                            ' The secondary flow read at the end-of-step time is
                                            ' multiplied by the solver specific heat to give a
                                            ' capacity rate. For example, flow 2 with specific
                                            ' heat 4.2 gives 8.4.
                                            .HexCSecond = CType(GetControlParameterValue(JctIndex, TempTime, .SecondFlowRateSteady) * (.SecondSpecificHeatSolver), Single)
                                            .HexInletTemp = CType(GetControlParameterValue(JctIndex, TempTime, .SecondInletTempSteady, , , , , , 2), Single)

                                        Case HeatExchangerTypeEnum.HexToutSCO2,
                                            HeatExchangerTypeEnum.HexToutSHL
                                            .DischargeTemperatureR = CType(GetControlParameterValue(JctIndex, TempTime, .DischargeTemperatureSteady), Single)
                                        Case HeatExchangerTypeEnum.HexToutSHDM

                                        Case HeatExchangerTypeEnum.HexAmbient
                                            .TemperatureRiseR = CType(GetControlParameterValue(JctIndex, TempTime, .TemperatureRiseSteady), Single)
                                        Case HeatExchangerTypeEnum.HexEnthMult
                                            .EnthalpyRise = CType(GetControlParameterValue(JctIndex, TempTime, .EnthalpyRiseSteady), Single)
                                    End Select
                                End If
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctSpray
                        With JctObj(JctIndex).JSpray
                            ' SprayStateChange runs first. A state change alone is enough to enter
                            ' the update below, even without a transient.
                            LossChanged = SprayStateChange(JctIndex)   ' Determine if valve state needs to be changed and change it 
                            If .TransientExists Or LossChanged Then
                                .LastCdA = .CdASolver
                                MAUnChoked = False
                                ' The new CdA goes both into JctConstant(JctIndex, 0) and into
                                ' CdASolver, and the restricted area is set through CdASolverSet.
                                JctConstant(JctIndex, 0) = CType(GetControlParameterValue(JctIndex, TempTime, .SteadyCdA), Single)
                                .CdASolver = JctConstant(JctIndex, 0)
                                JctObj(JctIndex).CdASolverSet(GetControlParameterValue(JctIndex, TempTime, .RestrictedAreaSteady, , , , , , 2))
                                ' A CdA at or below zero counts as closed, with the same 0/1 state
                                ' moves as the valve case.
                                If .CdASolver <= 0 Then MAUnChoked = True
                                If MAUnChoked And JctObj(JctIndex).SpecialConditionSolver = 0 Then ' start of a closed period - closing transient
                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' start of a closed period - closing transient
                                    TempFlowKnownChangeFound = True
                                Else
                                    If Not MAUnChoked And JctObj(JctIndex).SpecialConditionSolver = 1 Then ' end of a closed period - opening transient
                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                        TempFlowKnownChangeFound = True

                                    Else  ' must be a change due to stagnation conditions, valve is fully open, so check if state has to change for reverse stagnation
                                        ' Reached only when the CdA did not open or close the
                                        ' spray. Here a state change from SprayStateChange flips
                                        ' FlowState between open and closed, as a check valve
                                        ' would.
                                        If LossChanged And .FlowState = CheckValveStateEnum.CheckValveClosed Then  ' open on forward stagnation
                                            .FlowState = CheckValveStateEnum.CheckValveOpen ' might change, depending on flow direction

                                            JctObj(JctIndex).ModelStatus = StatusEnum.StatusOpen
                                            ' Both marks are needed for the final spray loop.
                                            ' CvChanged makes it run, and StatusChanged picks this
                                            ' junction.
                                            CvChanged = True
                                            StatusChanged(JctIndex) = True
                                            JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "reopened on forward flow"), TempTime)

                                        Else  ' closed on reverse stagnation
                                            If LossChanged And .FlowState = CheckValveStateEnum.CheckValveOpen Then
                                                .FlowState = CheckValveStateEnum.CheckValveClosed ' might change, depending on flow direction
                                                JctObj(JctIndex).ModelStatus = StatusEnum.StatusClosedCV
                                                CvChanged = True
                                                StatusChanged(JctIndex) = True

                                                ' Setting RSpray to -1 also makes the final spray
                                                ' loop skip the design factor for this junction,
                                                ' because that loop scales only positive values.
                                                .RSpray = -1 ' Reset Rspray to skip check valve operation & flow

                                                JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "closed on reverse flow"), TempTime)

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctPump ' need to run a control test for each pump (unlike the valves which need several determination runs)

                        With JctObj(JctIndex).JPump
                            ' Pumps without a transient are left alone. For a curve pump,
                            ' ControlType chooses which quantity the transient drives.
                            If .TransientExists Then
                                Select Case .PumpType
                                    Case pumpTypeEnum.PumpTypeCurve

                                        Select Case .ControlType

                                            Case PumpControlTypeEnum.SpeedControl
                                                ' Speed control uses state 2, not 1, for a stopped
                                                ' pump. Zero speed from state 0 moves to 2, and
                                                ' nonzero speed from state 2 moves back to 0.
                                                .SpeedSolver = GetControlParameterValue(JctIndex, TempTime, .SteadySpeed)
                                                If .SpeedSolver = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then ' start of a closed period - closing transient
                                                    JctObj(JctIndex).SpecialConditionSolver = 2 ' start of a closed period - closing transient
                                                    TempFlowKnownChangeFound = True
                                                Else
                                                    If .SpeedSolver <> 0 And JctObj(JctIndex).SpecialConditionSolver = 2 Then ' end of a closed period - opening transient
                                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                                        TempFlowKnownChangeFound = True
                                                    End If
                                                End If
                                            Case PumpControlTypeEnum.FlowControl
                                                ' The per-pump flow is scaled to the whole set. For
                                                ' example, 30 per pump with 2 in parallel and
                                                ' multiplier 1 gives 60.
                                                .PumpFlowSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyFlowOnePump, 0) * .NumberParallelPumps
                                                .PumpFlowSolver = .PumpFlowSolver * .SlurryFlowMultiplier

                                                ' FlowJct changes only when the new value and the
                                                ' old one are not near by NearRealNumbers. That
                                                ' raises ControlHasChanged, so the set-flow legs are
                                                ' found again.
                                                If Not NearRealNumbers(JctObj(JctIndex).FlowJct, .PumpFlowSolver, 0.99999) Then
                                                    JctObj(JctIndex).FlowJct = .PumpFlowSolver ' set the pump flow for the next run of the solver
                                                    ControlHasChanged = True
                                                End If
                                                ' Only the forward flow control case pushes the flow
                                                ' into CompressorControlFlowVolSet.
                                                .CompressorControlFlowVolSet(.PumpFlowSolver)

                                                If .PumpFlowSolver = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then
                                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' closing transient
                                                    TempFlowKnownChangeFound = True
                                                Else
                                                    If .PumpFlowSolver <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' opening transient
                                                        TempFlowKnownChangeFound = True
                                                    End If
                                                End If
                                            Case PumpControlTypeEnum.FlowControlAtReversedPumps
                                                ' Same as forward flow control but reads with
                                                ' argument 1, and it does not call
                                                ' CompressorControlFlowVolSet.
                                                .PumpFlowSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyFlowOnePump, 1) * .NumberParallelPumps
                                                .PumpFlowSolver = .PumpFlowSolver * .SlurryFlowMultiplier

                                                If Not NearRealNumbers(JctObj(JctIndex).FlowJct, .PumpFlowSolver, 0.99999) Then
                                                    JctObj(JctIndex).FlowJct = .PumpFlowSolver ' set the pump flow for the next run of the solver
                                                    ControlHasChanged = True
                                                End If

                                                If .PumpFlowSolver = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then
                                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' closing transient
                                                    TempFlowKnownChangeFound = True
                                                Else
                                                    If .PumpFlowSolver <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                                        JctObj(JctIndex).SpecialConditionSolver = 0 ' opening transient
                                                        TempFlowKnownChangeFound = True
                                                    End If
                                                End If

                                            Case PumpControlTypeEnum.DischargePressureControl
                                                ' Here FlowKnown holds a discharge pressure. A
                                                ' change beyond the NearRealNumbers tolerance raises
                                                ' PressureKnownChangeFound before the new value is
                                                ' stored.
                                                FlowKnown = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureDownstream, , 0)
                                                If Not NearRealNumbers(FlowKnown, .DischargePressureSolver, 0.99999) Then
                                                    PressureKnownChangeFound = True
                                                End If
                                                .DischargePressureSolver = FlowKnown
                                            Case PumpControlTypeEnum.DiffPressureAtSealControl
                                                FlowKnown = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureDownstream, , 1)
                                                If Not NearRealNumbers(FlowKnown, .DischargePressureSolver, 0.99999) Then
                                                    PressureKnownChangeFound = True
                                                End If
                                                .DischargePressureSolver = FlowKnown
                                                ' The control point is refreshed only after the new
                                                ' pressure is stored, so it uses the value for this
                                                ' step.
                                                .UpdateSolverControlPoint()
                                            Case PumpControlTypeEnum.SuctionPressureControl
                                                .SuctionPressureSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureUpstream, , 0)
                                                ' The suction set point also becomes the junction's
                                                ' stagnation output pressure.
                                                JctObj(JctIndex).OutputPressureStag = .SuctionPressureSolver
                                            Case PumpControlTypeEnum.DiffPressureAtShaftControl
                                                .SuctionPressureSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureUpstream, , 1)
                                                JctObj(JctIndex).OutputPressureStag = .SuctionPressureSolver
                                                .UpdateSolverControlPoint()

                                        End Select

                                    Case pumpTypeEnum.PumpTypeCurve

                                        .PumpFlowSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyFlowOnePump, 0) * .NumberParallelPumps
                                        .PumpFlowSolver = .PumpFlowSolver * .SlurryFlowMultiplier
                                        .CompressorDesignFlowVolSet(.PumpFlowSolver, diaChangeEnum.diaSolver)

                                        If Not NearRealNumbers(JctObj(JctIndex).FlowJct, .PumpFlowSolver, 0.99999) Then
                                            JctObj(JctIndex).FlowJct = .PumpFlowSolver ' set the pump flow for the next run of the solver
                                            ControlHasChanged = True
                                        End If

                                        If .PumpFlowSolver = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then
                                            JctObj(JctIndex).SpecialConditionSolver = 1 ' start of a closed period - closing transient
                                            TempFlowKnownChangeFound = True
                                        Else
                                            If .PumpFlowSolver <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                                JctObj(JctIndex).SpecialConditionSolver = 0 ' end of a closed period - opening transient
                                                TempFlowKnownChangeFound = True
                                            End If
                                        End If
                                    Case pumpTypeEnum.CompressorPumpReversed

                                        ' Unlike the other flow cases, this one applies no slurry
                                        ' multiplier.
                                        .PumpFlowSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyFlowOnePump, 1) * .NumberParallelPumps ' Flow through pumps
                                        If Not NearRealNumbers(JctObj(JctIndex).FlowJct, .PumpFlowSolver, 0.99999) Then
                                            JctObj(JctIndex).FlowJct = .PumpFlowSolver ' set the pump flow for the next run of the solver
                                            ControlHasChanged = True
                                        End If

                                        If .PumpFlowSolver = 0 And JctObj(JctIndex).SpecialConditionSolver = 0 Then
                                            JctObj(JctIndex).SpecialConditionSolver = 1 ' closing transient
                                            TempFlowKnownChangeFound = True
                                        Else
                                            If .PumpFlowSolver <> 0 And JctObj(JctIndex).SpecialConditionSolver = 1 Then
                                                JctObj(JctIndex).SpecialConditionSolver = 0 ' opening transient
                                                TempFlowKnownChangeFound = True
                                            End If
                                        End If
                                    Case variableSpeedpumpTypeEnum.HeadRisePump
                                        ' The per-pump rise is multiplied by the number of pumps
                                        ' in series. For example, 20 per pump with 3 in series
                                        ' gives 60.
                                        .HeadRiseSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureRise, , 0, True) * .NumberSeriesPumps
                                    Case variableSpeedpumpTypeEnum.PressureRisePump
                                        .PressureRiseSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureRise, , 1, True) * .NumberSeriesPumps
                                    Case variableSpeedpumpTypeEnum.ParallelDifferentialPump
                                        .PressureRiseSolver = GetControlParameterValue(JctIndex, TempTime, .SteadyPressureRise, , 8, True) * .NumberSeriesPumps
                                End Select
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctCalc
                    Case GlobalDeclarations.jcttypeEnum.JctReference
                    Case GlobalDeclarations.jcttypeEnum.JctSource
                    Case GlobalDeclarations.jcttypeEnum.JctPCV

                    Case GlobalDeclarations.jcttypeEnum.JctReliefValve

                        With JctObj(JctIndex).JReliefValve
                            ' ReliefValveStateChange is called with 0.0 and decides whether the
                            ' valve must change state. Its result replaces LossChanged.
                            LossChanged = ReliefValveStateChange(JctIndex, 0.0)  ' Determine if valve state needs to be changed and change it & set flow and pressure to correct values
                            If LossChanged Then
                                Select Case .ValveState
                                    Case ReliefValveStateEnum.ReliefValveOperating ' valve to be closed
                                        ' An operating valve is closed. For an exit-type junction
                                        ' with static crack pressure, the boundary returns to the
                                        ' converted back pressure, while a stagnation crack type
                                        ' leaves the output pressure as it is.
                                        .ValveState = ReliefValveStateEnum.ReliefValveClosed
                                        JctObj(JctIndex).ModelStatus = StatusEnum.StatusOpen
                                        PipeIndex = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                                        If Is_Exit_Type(JctIndex) = True Then ' not a stagnation connection, so we change the boundary condition
                                            Select Case .CrackPressureType
                                                Case pressureTypeEnum.StaticPressure
                                                    JctObj(JctIndex).OutputPressureStag = ConvertPressure(.BackPressure, .BackPressureUnits, "", -1)
                                                Case pressureTypeEnum.StagnationPressure
                                            End Select
                                        End If
                                        JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "closed"), TempTime)
                                    Case ReliefValveStateEnum.ReliefValveClosed ' valve to be opened
                                        ' A closed valve starts operating. The boundary pressure
                                        ' depends on the valve kind, and OpeningType 2 sets RSpray
                                        ' to 1 instead.
                                        .ValveState = ReliefValveStateEnum.ReliefValveOperating
                                        JctObj(JctIndex).ModelStatus = StatusEnum.StatusReliefValveOperating

                                        If .ValveType = ReliefValveTypeEnum.PilotOp Then
                                            ' A pilot-operated valve takes its exit pressure from
                                            ' P_Exit.
                                            JctObj(JctIndex).OutputPressureStag = P_Exit(JctIndex)
                                        ElseIf .ValveType = ReliefValveTypeEnum.ConvSpring AndAlso .Balanced Then
                                            ' A balanced spring valve uses the mean of blowdown
                                            ' pressure and the current output. For example,
                                            ' blowdown 100 and current 120 give 110.
                                            JctObj(JctIndex).OutputPressureStag = 0.5 * (.PrBlowdown + JctObj(JctIndex).OutputPressureStag)

                                        ElseIf JctObj(JctIndex).JReliefValve.OpeningType = 2 Then
                                            .RSpray = 1
                                        End If

                                        JctObj(JctIndex).AddTransientMessage(Solver3.BuildEventMessage(JctIndex, TempTime, "opened"), TempTime)
                                End Select
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctThreeWayValve
                        With JctObj(JctIndex).JThreeWayValve
                            If .TransientExists Then
                                ' One control value sets the loss values, starting from a steady
                                ' value of 0.0.
                                .SetSolverLossValue(GetControlParameterValue(JctIndex, TempTime, 0.0))
                                ' LegNumber briefly holds the previous state, so that a change can
                                ' be detected below.
                                LegNumber = JctObj(JctIndex).SpecialConditionSolver
                                ' The state comes from which port Cv is exactly zero: both zero
                                ' gives 1, only port 1 gives 3, only port 2 gives 4, and neither
                                ' gives 0. For example, Cv1 0 and Cv2 5 give 3.
                                If .Cv1Solver = 0 And .Cv2Solver = 0 Then
                                    JctObj(JctIndex).SpecialConditionSolver = 1 ' closing transient both closed
                                Else
                                    If .Cv1Solver = 0 Then
                                        JctObj(JctIndex).SpecialConditionSolver = 3  ' Port one is closed 
                                    Else
                                        If .Cv2Solver = 0 Then
                                            JctObj(JctIndex).SpecialConditionSolver = 4 ' Port two closed
                                        Else
                                            JctObj(JctIndex).SpecialConditionSolver = 0 ' both open no change
                                        End If
                                    End If
                                End If
                                ' Any change of port state, in either direction, forces the full
                                ' rebuild.
                                If JctObj(JctIndex).SpecialConditionSolver <> LegNumber Then
                                    TempFlowKnownChangeFound = True
                                End If
                            End If
                        End With

                    Case GlobalDeclarations.jcttypeEnum.JctIgnore
                    Case GlobalDeclarations.jcttypeEnum.JctFanDrum ' No transients
                    Case GlobalDeclarations.jcttypeEnum.JctFlowSplit

                End Select


                ' ORed every junction, so a True from any junction stays True for the rest of the
                ' call.
                FlowKnownMessageReqd = FlowKnownMessageReqd Or LossChanged

                ' Runs for every junction in the range, including types with no case work, and
                ' after the type-specific values have been written.
                JctObj(JctIndex).TransientUpdate()

            End With

        Next JctIndex

        ' Choke status is cleared once all junctions are updated, before either branch.
        ClearChokeStatus()
        ' we have now updated all the transients.  Now we need to re-evaluate 2 phase legs and fill in the sum info 
        ' validate configuration, etc.
        If TempFlowKnownChangeFound Or FlowKnownMessageReqd Then  ' If flow knowns (or controls) have changed then we need to completely reinitialise  
            ' Full rebuild: flags, model status, leg status, configuration check and discharge
            ' pressure reset all run before known flows are mapped.
            ClearClosedByFlags()
            ' any check/relief valves which altered the configuration
            ' during pipe modelling the base solver pass before the report pass.     
            SetModelStatus(False, False, False)
            ' SetModelStatus is called twice in a row, first with all flags False and then with
            ' (True, False, True).
            SetModelStatus(True, False, True)

            ' Leg status and the configuration check are redone here, since an open, closed or
            ' port change can alter which legs carry flow.
            DetermineLegStatus(False)
            ChkConfig(False)
            ' In this branch the reset runs every time, whatever PressureKnownChangeFound says.
            ResetControlledDischargePressureJcts()
            ' Map the flow knowns
            For LegNumber = 1 To NumSolverLegObjs
                ' Only the three set leg types get FlowLeg from FindKnownFlowInLeg. Every other
                ' leg keeps its FlowLeg.
                With SolverLegObj(LegNumber)
                    ' The following routine re-maps knowns but only if the 
                    ' leg is closed and the inflow is not a pipe
                    If .LegType = SolverLegObject.legtypeEnum.legtypeSet Or .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then .FlowLeg = FindKnownFlowInLeg(LegNumber)
                End With
            Next LegNumber
            ' Choke status is cleared again after the legs are remapped, before MapKnownFlows.
            ClearChokeStatus()
            ' Known flows are mapped, then grouped and checked for pressures, and dependent groups
            ' are recalculated from the inflow group. The order matters because each step uses the
            ' result of the step before.
            MapKnownFlows(CalledDuringTankUpdate)
            MapFlowGroups()
            CheckFlowGroupsForPressures()
            ReCalcFlowGroups(SolverLegObject.leggroupEnum.leggroupDependent, SolverLegObject.leggroupEnum.leggroupInflow, False) ' Needed to set up preliminary dp and mdot's depending on upstream BC's

            ' Pump pressure-rise arrays are refreshed only when component types 17 and 18 together
            ' number more than zero.
            If (ComponentData.NumberOfComponentTypes(17) + ComponentData.NumberOfComponentTypes(18)) > 0 Then
                UpdatePumpDPArrays(False)   ' Get the current backpressure controlled in Pressure/Backpressure raised pump
            End If

        Else ' update flow Knowns if control of flow or pressure is changed
            ' Lighter path: no change of open or closed state was found, so there is no status or
            ' configuration check. Leg status is still redone.
            DetermineLegStatus(False)  ' now required just to clear some pipings of flow. and perhaps other sections
            ' Set-flow legs are remapped only if a flow control value moved.
            If ControlHasChanged Then
                For LegNumber = 1 To NumSolverLegObjs
                    With SolverLegObj(LegNumber)
                        ' The following routine re-maps knowns but only if the 
                        ' leg is closed and the inflow is not a pipe
                        If .LegType = SolverLegObject.legtypeEnum.legtypeSet Or .LegType = SolverLegObject.legtypeEnum.legtypeSetInternal Or .LegType = SolverLegObject.legtypeEnum.legtypeSetExternal Then .FlowLeg = FindKnownFlowInLeg(LegNumber)
                    End With
                Next LegNumber
                ClearChokeStatus()
                ' Choke status and sum-dependent leg types are cleared after the remap, so the
                ' mapping below builds them again.
                ClearSumDependentLegTypes()

            End If
            ' Runs only when a pump or pressure reducing valve pressure changed.
            If PressureKnownChangeFound Then ResetControlledDischargePressureJcts()  ' Get the current dp controlled in a pump set

            ' Both paths end with the same three mapping calls. In this path they run every step,
            ' whether or not anything changed.
            MapKnownFlows(CalledDuringTankUpdate)
            MapFlowGroups()
            CheckFlowGroupsForPressures() ' routine not supposed to change values (except during check/pressure door changes
        End If

        ' Runs after all remapping, only when a spray flipped its flow state in this call.
        If CvChanged Then ' apply the design factor to the spray junctions whose state has changed
            For JctIndex = 1 To GlobalDeclarations.MaxJctIndex
                ' Only spray junctions marked in StatusChanged are touched.
                If JctObj(JctIndex).JctType = JunctionTypeEnum.SPRAY And StatusChanged(JctIndex) Then
                    With JctObj(JctIndex).JSpray
                        ' A spray with an equation number gets its positive RSpray scaled. For
                        ' example, RSpray 4 with DesignFactor 1.1 gives 4.4, while a closing spray
                        ' set to -1 is left as it is.
                        If JctObj(JctIndex).JctEqnNumber <> 0 Then
                            If .RSpray > 0 Then .RSpray = .RSpray * JctObj(JctIndex).DesignFactor
                        Else
                            ' A spray without an equation number instead takes its solver exit
                            ' pressure as its stagnation output.
                            JctObj(JctIndex).OutputPressureStag = .ExitPressureSolver
                        End If
                    End With
                End If
            Next JctIndex
        End If


    End Sub
End Module
