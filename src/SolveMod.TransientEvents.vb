' Collects the distinct pure fluids behind a range of project fluids for property setup and,
' during a transient run, decides junction by junction whether each junction's next event has
' started. UpdateEvents picks the pending event number from each junction's TransEventFlag and
' AbsoluteTime and hands it to StartNewEvents_Fathom. That routine either reads one monitored
' value itself or, for parameter 31, asks StartNewEventsMulti to combine named conditions.
' StartNewEventsMulti looks up conditions in TransientEventMultiConditionList and
' TransientEventSimpleList, recurses into nested groups and uses CheckNewSimpleEvent for single
' conditions, and every single comparison ends in TestEvent. A started event writes
' TransEventFlag, EventStartTime and TimeLastEvent back onto the junction and adds a transient
' message, which changes what UpdateEvents asks for on its next call.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports System.Collections.Generic

Partial Module SolveMod

    ''' <summary>
    ''' Fills the 1-based arrays PureFluidNames and PureFluidIR with one entry per distinct fluid
    ''' name, then builds PureFluidNameAlias and passes the IR list to the setup routine. Each name
    ''' comes either from a pure project fluid itself or from each qualifying component of a
    ''' mixture, and slot 0 of each array is never written. Example: fluid A (pure), a mixture of B
    ''' and A, then C (pure) give names A, B and C in slots 1 to 3 and NumberOfPureFluids = 3.
    ''' </summary>
    Friend Sub ChempakInitialize(ByRef FluidIndexStart As Integer, ByRef FluidIndexEnd As Integer, Optional StartupFormOverrideNameNumber As Tuple(Of String, Int64) = Nothing)


        Dim ic, jc As Int32
        ' Reset to True before each search and cleared when a matching stored name is found.
        Dim notfound As Boolean
        Dim kc As Int32
        ' FC counts the distinct fluids found so far in this call and is also the top index of
        ' both arrays; starting at 0 means the arrays are refilled from slot 1 whatever they held
        ' before.
        Dim FC As Integer = 0
        Dim ijc, njc As Int32
        Dim PF As Fluid

        For ic = FluidIndexStart To FluidIndexEnd

            PF = ComponentData.SystemData.ProjectFluid(ic)

            ' A count of 0 marks a pure fluid whose own name and IR are used; any other count
            ' means CPmixture(1 to count) holds the components.
            If PF.CPnumFluidsInMixture = 0 Then

                notfound = True

                ' Searches the names already stored, newest first; when FC is 0 the loop body
                ' never runs, so the first fluid seen is always added.
                For kc = FC To 1 Step -1
                    ' With Option Compare Text this string equality ignores case, so names that
                    ' differ only in letter case count as one fluid.
                    If PF.FluidName = PureFluidNames(kc) Then
                        notfound = False
                        Exit For
                    End If
                Next kc

                If notfound Then
                    FC = FC + 1
                    ' Growing both arrays by one with Preserve keeps earlier entries and keeps
                    ' each name and its IR at the same index.
                    ReDim Preserve PureFluidNames(FC)
                    ReDim Preserve PureFluidIR(FC)
                    PureFluidNames(FC) = PF.FluidName
                    PureFluidIR(FC) = PF.CPFluid_IR
                    ' When the override tuple is supplied, the new slot takes its name and number
                    ' instead of the fluid's own, and later duplicate checks compare against the
                    ' override name stored here.
                    If StartupFormOverrideNameNumber IsNot Nothing Then
                        PureFluidNames(FC) = StartupFormOverrideNameNumber.Item1
                        PureFluidIR(FC) = StartupFormOverrideNameNumber.Item2
                    End If
                End If

            Else
                'special flag for input viscosity models
                njc = PF.CPnumFluidsInMixture
                For jc = 1 To njc
                    ' A component is taken only if its fraction is not negative and its IR is
                    ' positive; for example, a component with Fluid_IR 0 is skipped even at
                    ' fraction 0.5. Both tests are always evaluated because And does not
                    ' short-circuit.
                    If (PF.CPmixture(jc).MixtureFraction >= 0.0# And PF.CPmixture(jc).Fluid_IR > 0) Then
                        notfound = True
                        For kc = FC To 1 Step -1
                            If PF.CPmixture(jc).Fluidname = PureFluidNames(kc) Then
                                notfound = False
                                Exit For
                            End If
                        Next kc
                        If notfound Then
                            FC = FC + 1
                            ReDim Preserve PureFluidNames(FC)
                            ReDim Preserve PureFluidIR(FC)
                            PureFluidNames(FC) = PF.CPmixture(jc).Fluidname
                            PureFluidIR(FC) = PF.CPmixture(jc).Fluid_IR
                            If StartupFormOverrideNameNumber IsNot Nothing Then
                                PureFluidNames(FC) = StartupFormOverrideNameNumber.Item1
                                PureFluidIR(FC) = StartupFormOverrideNameNumber.Item2
                            End If
                        End If
                    End If
                Next jc

            End If
            PF = Nothing
        Next ic

        ' NumberOfPureFluids is published only after every fluid in the range has been scanned,
        ' and the alias array gets the same upper bound so that alias i matches PureFluidNames(i).
        NumberOfPureFluids = FC
        ReDim PureFluidNameAlias(NumberOfPureFluids)

        For ijc = 1 To NumberOfPureFluids
            ' Each alias is looked up from the stored name, so an override name from the tuple is
            ' what gets aliased.
            PureFluidNameAlias(ijc) = Fluid_Mod.GetFluidAlias(PureFluidNames(ijc))

        Next ijc

        ' The setup call receives the output-only database path, the IR array and its count, so it
        ' must come after the arrays are final; slot 0 of PureFluidIR is passed along but was
        ' never set here.
        Chempak.AFTSetupChempak(PathObj(scPaths.scPath_DBOutputOnly).CurrentPath, PureFluidIR, NumberOfPureFluids)

    End Sub

    ''' <summary>
    ''' Tests one pending event of junction JctIndex. NextIndex arrives 1-based (1 or 2 from
    ''' UpdateEvents) and becomes the 0-based index into the junction's Event arrays. If
    ''' EventParameter is not 31, the monitored value is read here and compared by TestEvent; if it
    ''' is 31, EventOperator holds a condition ID and StartNewEventsMulti decides. On success the
    ''' junction's flag, start time, last-event time and message log are updated; otherwise the
    ''' junction is unchanged, except that a control-valve parameter refreshes that valve's
    ''' TransientState.
    ''' </summary>
    Friend Sub StartNewEvents_Fathom(ByRef JctIndex As Integer, ByVal NextIndex As Integer, ByRef CurrentTime As Single)
        '************************************************************************
        '*    StartNewEvents: determine if next timed event is a threshold
        '*                    event or a time delayed event
        '************************************************************************

        Dim CurrentValue, ThresholdValue, ResultsValue, DiffValue As Single
        Dim CurrentOperator As Integer
        Dim JctObjIndex, PipeIndex As Integer
        Dim PipeNode As Integer
        Dim ObjectKind As Integer
        Dim TempVarArr() As Double
        Dim TransientSummary As String
        Dim BareMessage As String
        Dim SpeedSolver As Single
        Dim UaaSolver As Single
        Dim JP As JunctionCommon
        Dim JctRef As JunctionCommon
        Dim IR As Long
        Dim IndexList() As Integer
        Dim SummaryList As Integer
        Dim VarList As Integer
        Dim OutputSystemUnits As Integer

        ' -1 matches no case in TestEvent, so parameters whose branch never sets an operator (HGL,
        ' EGL, spray, reservoir gradeline, height and volume, and unknown values) can never start
        ' an event.
        CurrentOperator = -1

        ' NextIndex is ByVal, so this shift only affects this call; event 1 reads slot 0 and event
        ' 2 reads slot 1.
        NextIndex = NextIndex - 1

        With JctObj(JctIndex)
            ' JP names the same junction the With block works on, and both forms are used below.
            JP = JctObj(JctIndex)

            ' Leaving here changes nothing, so the same event is offered again on the next
            ' UpdateEvents pass.
            If (Not JP.JctHasEvents) Or JP.TransientSpecialCondition = 1 Then Exit Sub 'this junction has no events or is still restarting

            JctRef = JP

            ' Both indexes start from the first object field. Pipe-based parameters read it as a
            ' pipe and junction-based ones as a junction, while PipeNode picks the pipe end for
            ' the single-pipe parameters.
            PipeIndex = JP.EventFirstObjectIndex(NextIndex)

            JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
            PipeNode = JP.EventFirstLocation(NextIndex)

            If JP.EventParameter(NextIndex) <> 31 Then

                Select Case JP.EventParameter(NextIndex)
                    Case eventEnum.eventTime
                        CurrentValue = CurrentTime
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventTimeDiff
                        ' Measured from the junction's previous event start. Example:
                        ' TimeLastEvent 5.0 and CurrentTime 7.5 give 2.5 to compare with the
                        ' threshold.
                        CurrentValue = CurrentTime - JP.TimeLastEvent
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventStaticPressure
                        CurrentValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventStagPressure
                        CurrentValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventMassFlow
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventVolFlow
                        ' Volumetric flow is mass flow divided by static density at the chosen
                        ' node; for example, 10 over 1000 gives 0.01.
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe / PipeObj(PipeIndex).OutputRhoStatic(PipeNode)
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventVelocity
                        ' Velocity divides that volumetric flow by the pipe's reduced solver area;
                        ' 0.01 over 0.005 gives 2.
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe / PipeObj(PipeIndex).OutputRhoStatic(PipeNode) / PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1
                    Case eventEnum.eventHGL
                        ObjectKind = -1
                    Case eventEnum.eventEGL
                        ObjectKind = -1

                    Case eventEnum.eventPumpSpeed
                        ' If the referenced junction is not a pump, CurrentValue keeps its default
                        ' 0 while the threshold and operator are still set, so the test compares 0
                        ' with the threshold.
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcPump Then
                            CurrentValue = JctObj(JctObjIndex).JPump.SpeedSolver
                        Else
                            'should never get here
                        End If
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1

                    Case eventEnum.eventCheckValve
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcCheckValve Then
                            CurrentValue = JctObj(JctObjIndex).JCheckValve.ValveState
                        End If
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        ' The stored operator is ignored here: valve-state events always use case
                        ' 5, a whole-number equality after CInt rounding.
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventReliefValve
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcReliefValve Then
                            CurrentValue = JctObj(JctObjIndex).JReliefValve.ValveState
                        End If
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventControlValve
                        ' TransientState is rewritten from ModelStatus before it is read. Closing,
                        ' shutting down and starting give 0, opening and fully open give 1, closed
                        ' and reheating give 2, and any other status leaves the previous value.
                        ' The rewrite stays on the valve; CheckNewSimpleEvent reads TransientState
                        ' without this refresh.
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcControlValve Then
                            Select Case JctObj(JctObjIndex).ModelStatus
                                Case JunctionCommon.JunctionModelStatus.jcClosing
                                    JctObj(JctObjIndex).JControlValve.TransientState = 0
                                Case JunctionCommon.JunctionModelStatus.jcClosed, JunctionCommon.JunctionModelStatus.jcReheating
                                    JctObj(JctObjIndex).JControlValve.TransientState = 2
                                Case JunctionCommon.JunctionModelStatus.jcShuttingDown, JunctionCommon.JunctionModelStatus.jcStarting
                                    JctObj(JctObjIndex).JControlValve.TransientState = 0
                                Case JunctionCommon.JunctionModelStatus.jcOpening, JunctionCommon.JunctionModelStatus.jcFullyOpen
                                    JctObj(JctObjIndex).JControlValve.TransientState = 1
                            End Select
                            CurrentValue = JctObj(JctObjIndex).JControlValve.TransientState
                        End If
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventJctDiffPress
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        ' Pressure difference across the junction: end 2 of its first connected
                        ' pipe minus end 1 of its second. Example: 150 on the first and 120 on the
                        ' second give 30.
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(2)
                        DiffValue = PipeObj(PipeIndex).OutputPressureStatic(1)
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(1)
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStatic(2)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1

                    Case eventEnum.eventJctDiffStagPress
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(2)
                        DiffValue = PipeObj(PipeIndex).OutputPressureStag(1)
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(1)
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStag(2)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1

                    Case eventEnum.eventJctDiffHGL
                        ObjectKind = -1
                    Case eventEnum.eventJctDiffEGL
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffPress
                        PipeIndex = JP.EventFirstObjectIndex(NextIndex)
                        ' Location 1 selects node 1 and any other value selects node 2, so the
                        ' difference is the first point minus the second point.
                        If JP.EventFirstLocation(NextIndex) = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        PipeIndex = JP.EventSecondObjectIndex(NextIndex)
                        If JP.EventSecondLocation(NextIndex) = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        DiffValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffStagPress
                        PipeIndex = JP.EventFirstObjectIndex(NextIndex)
                        If JP.EventFirstLocation(NextIndex) = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        PipeIndex = JP.EventSecondObjectIndex(NextIndex)
                        If JP.EventSecondLocation(NextIndex) = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        DiffValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffHGL
                        ObjectKind = -1
                    Case eventEnum.eventPipeDiffEGL
                        ObjectKind = -1

                    Case eventEnum.eventSprayOutflow
                        ObjectKind = -1

                    Case eventEnum.eventReservoirGradeline
                        ObjectKind = -1
                    Case eventEnum.eventReservoirLiquidHeight
                        ObjectKind = -1
                    Case eventEnum.eventReservoirLiquidVolume
                        ObjectKind = -1

                    Case eventEnum.eventReservoirSurfacePressure
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        ' The tank pressure is read without checking the junction kind, and
                        ' ObjectKind is left unchanged in this branch.
                        CurrentValue = JctObj(JctObjIndex).JTank.TransientTankPressure
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)

                    Case eventEnum.eventValvePercentOpen
                        JctObjIndex = JP.EventFirstObjectIndex(NextIndex)
                        ' One-element, 1-based arrays ask GetValveSumOutputVars for the
                        ' percent-open summary of this valve alone, in the "Decimal" form with
                        ' output-units flag 1; the answer comes back in TempVarArr(1).
                        ReDim TempVarArr(1)
                        ReDim IndexList(1)
                        IndexList(1) = JctObjIndex
                        VarList = 1
                        SummaryList = JunctionCommon.jcSummaryEnum.sumPercentOpen
                        TransientSummary = "Decimal"
                        OutputSystemUnits = 1
                        Call GetValveSumOutputVars(VarList, IndexList, TempVarArr, SummaryList, TransientSummary, OutputSystemUnits, 1, -1, False)

                        CurrentValue = TempVarArr(1)
                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)


                    Case eventEnum.eventValveCv, eventEnum.eventValveKv

                        ' Cv and Kv events both read the valve's LastCv, and a junction of any
                        ' other kind leaves CurrentValue at 0.
                        Select Case JctObj(JctObjIndex).JctType
                            Case JunctionCommon.jcJunctionKind.jcValve
                                CurrentValue = JctObj(JctObjIndex).JValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcControlValve
                                CurrentValue = JctObj(JctObjIndex).JControlValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcCheckValve
                                CurrentValue = JctObj(JctObjIndex).JCheckValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcReliefValve
                                CurrentValue = JctObj(JctObjIndex).JReliefValve.LastCv
                        End Select

                        ThresholdValue = JP.EventValueSolver(NextIndex)
                        CurrentOperator = JP.EventOperator(NextIndex)

                    ' Unknown parameters keep operator -1 and therefore never start.
                    Case Else
                End Select

                ' NextIndex + 1 restores the 1-based event number, so TransEventFlag becomes 1 or
                ' 2. TimeLastEvent is set to now so that a later time-difference event counts from
                ' this moment, and EventStartTime is now minus the offset from GetEventStartTime.
                If TestEvent(CurrentValue, ThresholdValue, CurrentOperator) Then

                    JP.TransEventFlag = NextIndex + 1
                    JP.EventStartTime = CurrentTime - Solver3.GetEventStartTime(JctIndex, NextIndex)
                    JP.TimeLastEvent = CurrentTime

                    If JP.TransEventFlag = 1 Then
                        ' Flags 1 and 2 pick the wording, and the message is then logged with the
                        ' current time.
                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "first event started")
                    ElseIf JP.TransEventFlag = 2 Then
                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "second event started")
                    End If
                    .AddTransientMessage(BareMessage, CurrentTime)

                End If

            Else 'If PrimaryMultiConditionalEventIndex

                ' For multi-conditional events the operator slot carries the condition ID:
                ' positive for a group and negative for a single condition. Level 0 starts the
                ' nesting count.
                If StartNewEventsMulti(JctIndex, NextIndex, JctObj(JctIndex).EventOperator(NextIndex), CurrentTime, 0) Then
                    With JctObj(JctIndex)
                        .TransEventFlag = NextIndex + 1
                        .EventStartTime = CurrentTime - Solver3.GetEventStartTime(JctIndex, NextIndex)
                        .TimeLastEvent = CurrentTime


                        If .TransEventFlag = 1 Then
                            If .JctType <> JunctionCommon.jcJunctionKind.jcPump Then
                                BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "first event started")
                            Else
                                ' Pump wording follows TransientModel: model 1 uses the generic
                                ' text, models 2 and 3 report tripped, and models 4 to 6 report
                                ' started.
                                Select Case .JPump.TransientModel
                                    Case Is = 1
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "first event started")
                                    Case 2, 3
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "tripped")
                                    Case 4, 5, 6
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "started")
                                End Select
                            End If
                        ElseIf .TransEventFlag = 2 Then
                            If .JctType <> JunctionCommon.jcJunctionKind.jcPump Then
                                BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "second event started")
                            Else
                                ' On the second event the pump wording flips: models 2 and 3
                                ' report restarted, and models 4 to 6 report tripped.
                                Select Case .JPump.TransientModel
                                    Case Is = 1
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "second event started")
                                    Case 2, 3
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "restarted")
                                    Case 4, 5, 6
                                        BareMessage = Solver3.BuildEventMessage(JctIndex, CurrentTime, "tripped")
                                End Select
                            End If
                        End If
                        .AddTransientMessage(BareMessage, CurrentTime)

                    End With
                End If


            End If

        End With


    End Sub

    ''' <summary>
    ''' Returns whether condition MultiConditionalEventID holds now. A positive ID names a group
    ''' keyed "M" plus three digits (7 becomes "M007"), a negative ID names a single condition keyed
    ''' "S" (-12 becomes "S012"), and a missing key returns False. Group members are evaluated under
    ''' the group's AND, OR or NOT, and nested groups recurse with Level + 1. Any exception inside
    ''' is caught and gives False.
    ''' </summary>
    Friend Function StartNewEventsMulti(ByRef JctIndex As Integer, ByVal NextIndex As Integer, ByVal MultiConditionalEventID As Integer, ByRef CurrentTime As Single, Level As Integer) As Boolean

        Try

            Dim CurrentOperator As Integer
            Dim MultiConditionKey As String
            Dim SimpleEventKey As String
            Dim EventResults As New List(Of Boolean)
            Dim EventResult As Boolean
            Dim ConditionEvents As System.Collections.Generic.List(Of String)
            Dim MultiConditionOperator As TransientEventOperatorEnum
            Dim MultiConditionEvent As TransientEventMultiCondition
            Dim SimpleCondition As TransientEventSimple

            Dim CurrentEventKey As String

            If MultiConditionalEventID > 0 Then
                MultiConditionKey = "M" & Format(MultiConditionalEventID, "000")
                If TransientEventMultiConditionList.ContainsKey(MultiConditionKey) Then
                    MultiConditionEvent = TransientEventMultiConditionList.Item(MultiConditionKey)
                Else
                    Return False
                End If
            ElseIf MultiConditionalEventID < 0 Then
                SimpleEventKey = "S" & Format(Math.Abs(MultiConditionalEventID), "000")
                If TransientEventSimpleList.ContainsKey(SimpleEventKey) Then
                    SimpleCondition = TransientEventSimpleList.Item(SimpleEventKey)
                Else
                    Return False
                End If
                ' A single condition is answered directly, with no Level or group-operator
                ' handling.
                Return CheckNewSimpleEvent(JctIndex, SimpleCondition.Data, CurrentTime)
            End If

            ' Members are visited in stored order, which matters only for where the short-circuits
            ' below stop.
            ConditionEvents = MultiConditionEvent.Events

            For Each CurrentEventKey In ConditionEvents

                If CurrentEventKey.StartsWith("M") Then
                    ' Nesting stops at depth 6: a group reached at Level 6 skips its nested group
                    ' keys entirely and adds no result for them.
                    If Level < 6 Then
                        ' Val turns "M012" into 12 once the M is dropped, and Option Strict Off
                        ' lets the Double pass as the Integer ID. The nested result is stored
                        ' without an early exit, so only the final tally applies the operator to
                        ' it.
                        EventResult = StartNewEventsMulti(JctIndex, NextIndex, Val(CurrentEventKey.Replace("M", "")), CurrentTime, Level + 1)
                        EventResults.Add(EventResult)
                    End If
                Else
                    If TransientEventSimpleList.ContainsKey(CurrentEventKey) Then
                        SimpleCondition = TransientEventSimpleList.Item(CurrentEventKey)
                    Else
                        ' A missing simple key counts as False: it makes an AND group fail, an OR
                        ' group ignores it, and it changes nothing for NOT.
                        EventResults.Add(False)
                        Continue For
                    End If

                    EventResult = CheckNewSimpleEvent(JctIndex, SimpleCondition.Data, CurrentTime)

                    ' Simple members short-circuit: AND returns False at the first false one, NOT
                    ' returns False at the first true one, and OR stops scanning at the first true
                    ' one. With any other operator value, simple members add nothing.
                    Select Case MultiConditionEvent.Oper
                        Case TransientEventOperatorEnum.opAND
                            If Not EventResult Then 'we already know this set of events does not evaluate to TRUE
                                Return False
                            Else
                                EventResults.Add(EventResult)
                            End If

                        Case TransientEventOperatorEnum.opNOT
                            If EventResult Then
                                Return False
                            Else
                                EventResults.Add(EventResult)
                            End If

                        Case TransientEventOperatorEnum.opOR
                            EventResults.Add(EventResult)
                            If EventResult Then
                                Exit For
                            End If
                    End Select
                End If

            Next

            ' Tallies the collected results: OR needs one True, AND needs all True, and NOT needs
            ' none True. An empty list gives False under every operator, for example a group whose
            ' members were all skipped nested groups. Example: NOT over False and False gives
            ' True, and AND over True and False gives False.
            Dim Result As Boolean = False

            If EventResults.Count > 0 Then

                Select Case MultiConditionEvent.Oper
                    Case TransientEventOperatorEnum.opOR
                        For Each SatisfiedEvent In EventResults
                            If SatisfiedEvent Then
                                Result = True
                                Exit For
                            End If
                        Next

                    Case TransientEventOperatorEnum.opAND
                        Result = True
                        For Each SatisfiedEvent In EventResults
                            If Not SatisfiedEvent Then
                                Result = False
                                Exit For
                            End If
                        Next

                    Case TransientEventOperatorEnum.opNOT
                        Result = True
                        For Each SatisfiedEvent In EventResults
                            If SatisfiedEvent Then
                                Result = False
                                Exit For
                            End If
                        Next
                End Select

            End If

            Return Result

        Catch ex As Exception

            ' Any failure while reading the lists or evaluating members reports the group as not
            ' satisfied.
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Evaluates one stored condition record the same way StartNewEvents_Fathom evaluates a
    ''' junction event slot, but reads its fields from EventData instead of the junction's arrays.
    ''' It returns the TestEvent result without changing any event flag or time. Unlike the junction
    ''' path, the control-valve case reads TransientState as stored and does not refresh it from
    ''' ModelStatus.
    ''' </summary>
    Friend Function CheckNewSimpleEvent(JctIndex As Integer, ByRef EventData As TransientEvent, ByRef CurrentTime As Single) As Boolean

        Dim CurrentValue, ThresholdValue, ResultsValue, DiffValue As Single
        Dim CurrentOperator As Integer
        Dim JctObjIndex, PipeIndex As Integer
        Dim PipeNode As Integer
        Dim ObjectKind As Integer
        Dim TempVarArr() As Double

        Dim JP As JunctionCommon
        Dim JctRef As JunctionCommon
        Dim IR As Long

        CurrentOperator = -1

        With EventData

            ' Each branch sets CurrentOperator only after its reads, so an exception part-way
            ' leaves it at -1 and the final TestEvent returns False.
            Try

                JctRef = JP

                PipeIndex = .EventFirstObjectIndex
                JctObjIndex = .EventFirstObjectIndex
                PipeNode = .EventFirstLocation

                Select Case .EventParameter
                    Case eventEnum.eventTime
                        CurrentValue = CurrentTime
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventTimeDiff
                        ' The reference time is the owning junction's last event, not a field of
                        ' the condition record.
                        CurrentValue = CurrentTime - JctObj(JctIndex).TimeLastEvent
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventStaticPressure
                        CurrentValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventStagPressure
                        CurrentValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventMassFlow
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventVolFlow
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe / PipeObj(PipeIndex).OutputRhoStatic(PipeNode)
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventVelocity
                        CurrentValue = PipeObj(PipeIndex).OutputFlowPipe / PipeObj(PipeIndex).OutputRhoStatic(PipeNode) / PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1
                    Case eventEnum.eventHGL
                        ObjectKind = -1
                    Case eventEnum.eventEGL
                        ObjectKind = -1

                    Case eventEnum.eventPumpSpeed
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcPump Then
                            CurrentValue = JctObj(JctObjIndex).JPump.SpeedSolver
                        Else
                            'should never get here
                        End If
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1

                    Case eventEnum.eventCheckValve
                        JctObjIndex = .EventFirstObjectIndex
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcCheckValve Then
                            CurrentValue = JctObj(JctObjIndex).JCheckValve.ValveState
                        End If
                        ThresholdValue = .EventValueSolver
                        ' Valve-state conditions ignore the record's operator and always use case
                        ' 5.
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventReliefValve
                        JctObjIndex = .EventFirstObjectIndex
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcReliefValve Then
                            CurrentValue = JctObj(JctObjIndex).JReliefValve.ValveState
                        End If
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventControlValve
                        If JctObj(JctObjIndex).JctType = JunctionCommon.jcJunctionKind.jcControlValve Then
                            CurrentValue = JctObj(JctObjIndex).JControlValve.TransientState
                        End If

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = 5
                        ObjectKind = 0

                    Case eventEnum.eventJctDiffPress
                        JctObjIndex = .EventFirstObjectIndex
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(2)
                        DiffValue = PipeObj(PipeIndex).OutputPressureStatic(1)
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(1)
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStatic(2)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1

                    Case eventEnum.eventJctDiffStagPress
                        JctObjIndex = .EventFirstObjectIndex
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(2)
                        DiffValue = PipeObj(PipeIndex).OutputPressureStag(1)
                        PipeIndex = JctObj(JctObjIndex).PipeIndex(1)
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStag(2)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1

                    Case eventEnum.eventJctDiffHGL
                        ObjectKind = -1
                    Case eventEnum.eventJctDiffEGL
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffPress
                        PipeIndex = .EventFirstObjectIndex
                        If .EventFirstLocation = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        PipeIndex = .EventSecondObjectIndex
                        If .EventSecondLocation = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        DiffValue = PipeObj(PipeIndex).OutputPressureStatic(PipeNode)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffStagPress
                        PipeIndex = .EventFirstObjectIndex
                        If .EventFirstLocation = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        ResultsValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        PipeIndex = .EventSecondObjectIndex
                        If .EventSecondLocation = 1 Then
                            PipeNode = 1
                        Else
                            PipeNode = 2
                        End If
                        DiffValue = PipeObj(PipeIndex).OutputPressureStag(PipeNode)
                        CurrentValue = ResultsValue - DiffValue

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator
                        ObjectKind = -1

                    Case eventEnum.eventPipeDiffHGL
                        ObjectKind = -1
                    Case eventEnum.eventPipeDiffEGL
                        ObjectKind = -1

                    Case eventEnum.eventSprayOutflow
                        ObjectKind = -1

                    Case eventEnum.eventReservoirGradeline
                        ObjectKind = -1
                    Case eventEnum.eventReservoirLiquidHeight
                        ObjectKind = -1
                    Case eventEnum.eventReservoirLiquidVolume
                        ObjectKind = -1

                    Case eventEnum.eventReservoirSurfacePressure
                        JctObjIndex = .EventFirstObjectIndex
                        CurrentValue = JctObj(JctObjIndex).JTank.TransientTankPressure
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator

                    Case eventEnum.eventValvePercentOpen
                        JctObjIndex = .EventFirstObjectIndex
                        ReDim TempVarArr(1)
                        Dim IndexList(1) As Integer
                        IndexList(1) = JctObjIndex
                        Dim VarList = 1
                        Dim SummaryList = JunctionCommon.jcSummaryEnum.sumPercentOpen
                        Dim TransientSummary = "Decimal"
                        Dim OutputSystemUnits = 1

                        ' Makes the same one-valve percent-open request as the junction path and
                        ' writes the result into TempVarArr(1).
                        Call GetValveSumOutputVars(VarList, IndexList, TempVarArr, SummaryList, TransientSummary, OutputSystemUnits, True, -1, False)

                        CurrentValue = TempVarArr(1)
                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator


                    Case eventEnum.eventValveCv, eventEnum.eventValveKv

                        Select Case JctObj(JctObjIndex).JctType
                            Case JunctionCommon.jcJunctionKind.jcValve
                                CurrentValue = JctObj(JctObjIndex).JValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcControlValve
                                CurrentValue = JctObj(JctObjIndex).JControlValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcCheckValve
                                CurrentValue = JctObj(JctObjIndex).JCheckValve.LastCv
                            Case JunctionCommon.jcJunctionKind.jcReliefValve
                                CurrentValue = JctObj(JctObjIndex).JReliefValve.LastCv
                        End Select

                        ThresholdValue = .EventValueSolver
                        CurrentOperator = .EventOperator

                    Case Else
                End Select

            Catch ex As Exception

            End Try

        End With

        ' Runs after the Try, so it also sees whatever values were set before any caught
        ' exception.
        Return TestEvent(CurrentValue, ThresholdValue, CurrentOperator)

    End Function

    ''' <summary>
    ''' Compares CurrentValue with ThresholdValue using operator codes 0 to 5; any other code,
    ''' including the -1 default that callers start from, returns False. Case 5 rounds both sides
    ''' with CInt, which rounds halves to even: 1.4 against 1 is True, but 2.5 against 3 is False
    ''' because 2.5 rounds to 2. Case 2 is an exact Single comparison with no tolerance.
    ''' </summary>
    Friend Function TestEvent(ByRef CurrentValue As Single, ByRef ThresholdValue As Single, ByRef CurrentOperator As Integer) As Boolean

        TestEvent = False
        Select Case CurrentOperator
            Case 0 ' greater than (">" in text file)
                If CurrentValue > ThresholdValue Then TestEvent = True
            Case 1 ' greater than or equal to (">=" in text file)
                If CurrentValue >= ThresholdValue Then TestEvent = True
            Case 2 ' equal to ("=" in text file)
                If CurrentValue = ThresholdValue Then TestEvent = True
            Case 3 ' less than or equal to ("<=" in text file)
                If CurrentValue <= ThresholdValue Then TestEvent = True
            Case 4 ' less than ("<" in text file)
                If CurrentValue < ThresholdValue Then TestEvent = True
            Case 5 ' boolean
                If CInt(CurrentValue) = CInt(ThresholdValue) Then TestEvent = True

        End Select


    End Function

    ''' <summary>
    ''' For every junction from 1 to MaxJctIndex, chooses which event number, if any, to test this
    ''' step and passes it to StartNewEvents_Fathom. Flag 0 offers event 1, and flag 1 offers event
    ''' 2 only when AbsoluteTime is 2 or more. Flag 2 offers event 1 again only when AbsoluteTime is
    ''' exactly 2, which lets the pair repeat, and all other cases skip the junction. Example: flag
    ''' 1 with AbsoluteTime 1 is skipped, while flag 1 with AbsoluteTime 3 offers event 2.
    ''' </summary>
    Friend Sub UpdateEvents(ByRef CurrentTime As Single)
        'Check junctions to see if events have already satisfied

        Dim JctPtr, NewEventFlag, IndexCurrentEvent As Integer

        For JctPtr = 1 To MaxJctIndex

            With JctObj(JctPtr)

                Select Case .TransEventFlag
                    Case 0
                        IndexCurrentEvent = 1
                    Case 1
                        If .AbsoluteTime < 2 Then
                            IndexCurrentEvent = 0
                        Else
                            IndexCurrentEvent = 2
                        End If
                    Case 2
                        If .AbsoluteTime = 2 Then
                            IndexCurrentEvent = 1
                        Else
                            IndexCurrentEvent = 0
                        End If
                    Case Else
                        IndexCurrentEvent = 0
                End Select

                ' A result of 0 means the junction has nothing pending this step.
                If IndexCurrentEvent < 1 Then Continue For
                Call StartNewEvents_Fathom(JctPtr, IndexCurrentEvent, CurrentTime)

            End With

        Next JctPtr

    End Sub

End Module
