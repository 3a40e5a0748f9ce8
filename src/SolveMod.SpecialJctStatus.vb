Option Strict Off
Option Explicit On
Imports ARROW.GlobalDeclarationsModule
Imports System.Math
Imports C1.Win.C1Report
Imports System.Runtime.InteropServices
Imports NSEquations
Imports ERROR_HANDLER
Imports ARROW.CodeConstants

Partial Module SolveMod

    ''' <summary>
    ''' Checks every special junction once per solver pass and switches its state where a limit is
    ''' crossed. The result is True when nothing changed and False when at least one junction
    ''' changed state, so the caller can solve again. EventTime is computed once for the whole pass
    ''' as CurrentTimeStep * DeltaTime + StartTimeSeconds. For example, step 25 with DeltaTime 0.01
    ''' and a start of 0 gives 0.25 s. With the default CurrentTimeStep of -1 it lands one DeltaTime
    ''' before StartTimeSeconds.
    ''' </summary>
    Private Function SpecialJctStatus(ByRef RunSolverFlag As runsolverEnum, Optional ByRef CurrentTimeStep As Integer = -1) As Boolean
        'call to ststus special junctions
        ' special junctions include PRV, PSV, flow control valve, Pump, spray, relief valve, check valve
        Dim I As Integer 'junction index
        Dim inleg As Integer 'leg of the valve that is the inlet (or upstream) side
        Dim outleg As Integer 'leg of the valve that is the outlet (or downstream) side
        Dim pipeindex As Integer 'executable pipe index
        Dim idxleg As Integer 'leg containing the solver index
        Dim status As Boolean 'output flag
        Dim ControlValveFlag As Boolean
        ' The cause returned by ControlValveStateChange goes into SolverFailureState. That field
        ' also holds 0 for no failure and 1 for the closed-outlet case.
        Dim ControlValveCause As GlobalDeclarations.CVFailedCause
        Dim StateChangeCount As Integer = 0
        Dim StateChangeJctIndex() As Integer
        ' Zero means no single valve was picked, and only then do relief valves, check valves,
        ' sprays and pumps get checked. Any other value is a junction index, and only that PRV,
        ' PSV or FCV is status-checked on this pass.
        Dim WeakestControlValveIdx As Integer
        Dim leg As Integer
        Dim Zone As Integer
        Dim RVPressure As Single = 0 '980203
        Dim NumPumpStateChange As Integer 'number of pump state changes during current iteration, 991012
        Dim PumpStateChange() As Integer '1012
        Dim Speed As Single
        Dim JoinPipeIdx As Integer

        Dim CVInletPressure, CVOutletPressure, CVDeltaP As Single
        Dim elevation As Double
        Dim FlushingFlow As Double
        Dim IsLiquidDP As Boolean
        Dim IsFluidLiquidFlag As Boolean
        Dim PumpNum As Integer
        Dim DeltaPressure As Single '140213
        Dim ValveStateChange As Boolean '180213
        '130316 convert pressure units to same units before comparing (greater than etc.)
        Dim EventTime As Single = CurrentTimeStep * DeltaTime + ComponentData.TransientControl.StartTimeSeconds

        ' Leaving here returns True, meaning nothing changed. No junction state is touched on
        ' this path.
        If (FORMMDI.APS_ANS_SizingMode > 1) = True And (Optimization_Mod.OptimizationData.OptimizeLevel >= 4) Then
            'do not check special junctions, these may change during optimization
            SpecialJctStatus = True
            Exit Function
        End If

        ' The weakest control valve is looked up only on a new run or at transient step 0. On
        ' every other pass the local keeps its default of 0, so all control valves and all other
        ' special junctions are checked.
        If RunSolverFlag = runsolverEnum.runsolverNewRun Or ((RunSolverFlag = runsolverEnum.RunSolverTransient) And CurrentTimeStep = 0) Then
            '160708 revised implementation of auto control valve balancing, put only this instruction here
            'nothing else on this line
            WeakestControlValveIdx = WeakestControlValve()
        End If

        status = True
        '**************************** status changes **********************************
        ControlValveFlag = False
        'check ALL control valves and change state if necessary
        For I = 1 To MaxJctIndex
            'change 980108 - status is changed to MODEL STATUS
            'Group checks for special junctions at start of each junction group
            'Check flow control valves after prv's and psv's
            'PRV's first, then see if the outlet pressure is lower than that
            'set by a flow control valve
            '971106 rho analysis - 
            '990507 - flow control valves not in rho analysis.
            '971106 don't model prv, etc when upstream or downstream junctions are closed
            If JctObj(I).SpecialCondition <> SpecialConditionEnum.SpecialConditionXTSPRV Then

                ' Junctions whose SpecialCondition is SpecialConditionXTSPRV skip every check in
                ' this loop. leg is cleared per junction so a side left over from a previous valve
                ' cannot pick an inlet or outlet failure action.
                leg = 0
                ' A one-leg junction uses the same leg for inlet and outlet. Otherwise the first
                ' leg with a positive signed flow is taken as the inlet, and the other leg as the
                ' outlet.
                If JctObj(I).NumLegsAtJct = 1 Then
                    inleg = JctObj(I).JctInWhichLeg
                    outleg = inleg
                ElseIf JctObj(I).LegsAtJctSigned(1) > 0 Then
                    'first leg is inflowing
                    inleg = JctObj(I).LegsAtJct(1)
                    outleg = JctObj(I).LegsAtJct(2)
                ElseIf JctObj(I).LegsAtJctSigned(2) > 0 Then
                    'second leg is inflowing
                    inleg = JctObj(I).LegsAtJct(2)
                    outleg = JctObj(I).LegsAtJct(1)
                Else
                    inleg = JctObj(I).JctInWhichLeg
                    outleg = inleg
                End If

                ' If no outlet leg is found, the leg holding the second pipe is used. A missing
                ' inlet then falls back to that same leg.
                If outleg = 0 Then
                    outleg = PipeObj(JctObj(I).PipeIndex(2)).PipeInWhichLeg
                End If
                If inleg = 0 Then
                    inleg = outleg
                End If
                ' idxleg supplies the flow used for the pump pressure rise in the
                ' discharge-control checks.
                idxleg = inleg
                'determine which pipe index is associated with IDXLEG


                If JctObj(I).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                    With JctObj(I)

                        If JctIsPRV(I) And (WeakestControlValveIdx = I Or WeakestControlValveIdx = 0) Then
                            'DP changes linearly with flow
                            'PRV
                            leg = 0
                            ' With the outlet leg closed and ValveState 0, steady runs whose
                            ' status is above 2 just return to the status implied by JctClosedBy.
                            ' No message is written and no further pass is requested.
                            If SolverLegObj(outleg).LegType = SolverLegObject.legtypeEnum.legtypeClosed And .JControlValve.ValveState = 0 Then
                                'Reset status for backflow handled by CheckBackflow sub
                                If .ModelStatus > 2 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                    .ModelStatus = GetStatusFromClosedBy(.JctClosedBy)
                                Else
                                    ' A valve set to always control is marked as a smart valve
                                    ' (11) and does not clear Status. Only the fail-closed and
                                    ' fail-open actions request another pass.
                                    If .JControlValve.AlwaysControl = True Then
                                        'smart control valve
                                        .PutJctState(jctstatusEnum.jctstatusInadequate) '
                                        .ModelStatus = 11 'smart valve
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        'function of this state in MainQUEST2 ?
                                    ElseIf .JControlValve.FailureActionInletSolver = 1 Then
                                        .PutJctState(jctstatusEnum.jctstatusClosed)
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        ControlValveFlag = True
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ' ReDim Preserve grows the array by one, so recorded
                                        ' junctions start at index 1 and index 0 stays 0.
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    ElseIf .JControlValve.FailureActionInletSolver = 0 Then
                                        .PutJctState(jctstatusEnum.jctstatusInadequate)
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        ControlValveFlag = True
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    End If
                                    ' SolverFailureState becomes 1 on every path through this
                                    ' block, including the smart-valve path and a
                                    ' FailureActionInletSolver value other than 0 or 1.
                                    .JControlValve.SolverFailureState = 1
                                End If
                            Else 'leg not closed
                                ' DeltaPressure is cleared before each call so a value from
                                ' another valve is not carried in.
                                DeltaPressure = 0
                                'note -looks like control valve does not change state if out of valve and solver established solution
                                'this should change state when the reason for the control valve change
                                'the control valve either closes or starts controlling
                                If ControlValveStateChange(I, leg, ControlValveCause, DeltaPressure) Then
                                    If .JControlValve.AlwaysControl Then
                                        '060414
                                        .ModelStatus = 11
                                        ' Transient messages for a lost-control event are only
                                        ' added in XTS transient analysis.
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "failed (pressure was added to achieve control pressure)"), EventTime)
                                        End If
                                    ElseIf ((leg = 2 And .JControlValve.FailureActionOutletSolver = 1) _
                                            Or (leg = 1 And .JControlValve.FailureActionInletSolver = 1)) _
                                            And .JControlValve.ValveState = 0 Then
                                        '060414
                                        .PutJctState(jctstatusEnum.jctstatusClosed)
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed closed"), EventTime)
                                        End If
                                    ElseIf ((leg = 2 And .JControlValve.FailureActionOutletSolver = 0) _
                                            Or (leg = 1 And .JControlValve.FailureActionInletSolver = 0)) _
                                            And .JControlValve.ValveState = 0 Then
                                        .PutJctState(jctstatusEnum.jctstatusInadequate)
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed open"), EventTime)
                                        End If
                                    End If
                                    ' The cause is stored so that on the next pass the transient
                                    ' message is only added when the cause differs from the stored
                                    ' one. A valve that stays failed for the same reason is
                                    ' therefore reported once. The cause is stored even when
                                    ' ValveState is not 0 and no branch above changed the valve.
                                    .JControlValve.SolverFailureState = ControlValveCause
                                Else
                                    'check if control valve could regain control
                                    If ControlValveXTSRegainControl(I, EventTime) Then
                                        ' Regaining control clears the failure state and asks for
                                        ' another pass. The transient message is added without
                                        ' checking the analysis type.
                                        .PutJctState(jctstatusEnum.jctstatusOpen)
                                        .ModelStatus = 0
                                        .SpecialConditionSolver = 0
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " regained control")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        Status = False 'can repeat this routine
                                        .JControlValve.SolverFailureState = 0
                                        'message and let go of failure state
                                        .AddTransientMessage(BuildEventMessage(I, EventTime, "regained control"), EventTime)
                                    ' A valve that always controls is only reset to normal status
                                    ' and does not request another pass.
                                    ElseIf .JControlValve.AlwaysControl Then
                                        'reset to zero
                                        .ModelStatus = 0
                                        .JControlValve.SolverFailureState = 0 'no failure for always control, just adds pressure to maintain control
                                    End If

                                End If

                            End If

                        ElseIf JctIsPSV(I) And (WeakestControlValveIdx = I Or WeakestControlValveIdx = 0) Then
                            'PSV, DP changes with sqrt of flow - more sensitive to flow, less pressure-remote change in Dp
                            'or linearly in high friction velocity range
                            leg = 0
                            ' Same closed-outlet handling as for the PRV above.
                            If SolverLegObj(outleg).LegType = SolverLegObject.legtypeEnum.legtypeClosed And .JControlValve.ValveState = 0 Then
                                'Reset status for backflow handled by CheckBackflow sub
                                If .ModelStatus > 2 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                    .ModelStatus = GetStatusFromClosedBy(.JctClosedBy)
                                Else
                                    If .JControlValve.AlwaysControl = True Then
                                        'smart control valve
                                        .PutJctState(jctstatusEnum.jctstatusInadequate) '
                                        .ModelStatus = 11 'smart valve
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        'function of this state in MainQUEST2 ?
                                    ElseIf .JControlValve.FailureActionInletSolver = 1 Then
                                        .PutJctState(jctstatusEnum.jctstatusClosed)
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        ControlValveFlag = True
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    ElseIf .JControlValve.FailureActionInletSolver = 0 Then
                                        .PutJctState(jctstatusEnum.jctstatusInadequate)
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        ControlValveFlag = True
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    End If
                                    .JControlValve.SolverFailureState = 1
                                End If
                            Else 'leg not closed
                                ' FOLLOWING IS FOR NEW RUN OR NEW STATE OR REGAIN CONTROL
                                DeltaPressure = 0 'Optional
                                If ControlValveStateChange(I, leg, ControlValveCause, DeltaPressure) Then
                                    '060414
                                    If .JControlValve.AlwaysControl Then
                                        .ModelStatus = 11
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "failed (pressure was added to achieve control pressure)"), EventTime)
                                        End If
                                    ElseIf ((leg = 2 And .JControlValve.FailureActionOutletSolver = 1) _
                                        Or (leg = 1 And .JControlValve.FailureActionInletSolver = 1)) _
                                        And .JControlValve.ValveState = 0 Then
                                        .PutJctState(jctstatusEnum.jctstatusClosed)
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed closed"), EventTime)
                                        End If
                                    ElseIf ((leg = 2 And .JControlValve.FailureActionOutletSolver = 0) _
                                        Or (leg = 1 And .JControlValve.FailureActionInletSolver = 0)) _
                                        And .JControlValve.ValveState = 0 Then
                                        .PutJctState(jctstatusEnum.jctstatusInadequate)
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control pressure and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed open"), EventTime)
                                        End If
                                    End If
                                    .JControlValve.SolverFailureState = ControlValveCause
                                Else
                                    'check if control valve could regain control
                                    If ControlValveXTSRegainControl(I, EventTime) Then
                                        .PutJctState(jctstatusEnum.jctstatusOpen)
                                        .ModelStatus = 0
                                        .SpecialConditionSolver = 0
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " regained control")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        Status = False 'can repeat this routine
                                        .JControlValve.SolverFailureState = 0
                                        'message and let go of failure state
                                        .AddTransientMessage(BuildEventMessage(I, EventTime, "regained control"), EventTime)
                                    ElseIf .JControlValve.AlwaysControl Then
                                        'reset to zero
                                        .ModelStatus = 0
                                        .JControlValve.SolverFailureState = 0 'no failure for always control, just adds pressure to maintain control

                                    End If
                                End If

                            End If

                            ''980105 CHECK OF ALL CONTROL VALVES MOVED TO SUB CheckControlValve
                        ElseIf JctIsFCV(I) And (WeakestControlValveIdx = I Or WeakestControlValveIdx = 0) Then
                            leg = 0
                            'FLOW CONTROL VALVE - traps energy because flow rate set in parameter block for length of pipe while Pressure may change
                            'Flow controlled elements first
                            If SolverLegObj(outleg).LegType = SolverLegObject.legtypeEnum.legtypeClosed And .JControlValve.ValveState = 0 Then
                                'Outlet of control valve is closed - can occur when control valve total state is closed
                                'Reset status for backflow handled by CheckBackflow sub
                                'If we are in steady state analysis, we can reset the model status to the backflow status
                                If .ModelStatus > 2 And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                                    ' Same steady-state reset as for the PRV.
                                    .ModelStatus = GetStatusFromClosedBy(.JctClosedBy)
                                Else
                                    ' Unlike the PRV and PSV cases, a smart FCV here only gets
                                    ' status 11. Its junction state and SpecialConditionSolver are
                                    ' left as they are.
                                    If .JControlValve.AlwaysControl Then 'smart control valve
                                        'flow sets to control flow instead of solver failure state
                                        .ModelStatus = 11
                                    ElseIf (.JControlValve.FailureActionInletSolver = 1 _
                                        And .JControlValve.ValveState = 0) Then 'unless valve is totally shut
                                        'Fail to closed position
                                        .PutJctState(jctstatusEnum.jctstatusClosed) '
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control flow and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    ElseIf .JControlValve.FailureActionInletSolver = 0 _
                                        And .JControlValve.ValveState = 0 Then
                                        'Fail to open position
                                        .PutJctState(jctstatusEnum.jctstatusInadequate) '
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control flow and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                    End If

                                    .JControlValve.SolverFailureState = 1
                                End If
                            Else
                                'Outlet of control valve is open

                                ' FOLLOWING IS FOR NEW RUN OR NEW STATE OR REGAIN CONTROL


                                '140213
                                DeltaPressure = 0
                                '140213 - modified to return DP and Cause. In stm8_dll, added pressure to main junc state holder.
                                'Possible error if Python outlet and inlet to control valve opens - external python programs should be a check
                                'KFactor can be zero if control valve or souce have been definded as a pipe with special condition
                                If ControlValveStateChange(I, leg, ControlValveCause, DeltaPressure) Then
                                    ' An FCV failure always uses FailureActionInletSolver,
                                    ' whatever leg ControlValveStateChange reports.
                                    If .JControlValve.AlwaysControl = True Then
                                        '060414
                                        .ModelStatus = 11
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "failed (pressure was added to achieve control flow)"), EventTime)
                                        End If
                                    ElseIf (.JControlValve.FailureActionInletSolver = 1 _
                                        And .JControlValve.ValveState = 0) Then
                                        'fail closed
                                        '060414
                                        .PutJctState(jctstatusEnum.jctstatusClosed)
                                        .ModelStatus = 5 'modelstatusFAILEDCLOSE
                                        .SpecialConditionSolver = 1 'changed from 2 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control flow and closed")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed closed"), EventTime)
                                        End If
                                    ElseIf .JControlValve.FailureActionInletSolver = 0 _
                                        And .JControlValve.ValveState = 0 Then
                                        'fail open
                                        '060414
                                        .PutJctState(jctstatusEnum.jctstatusInadequate)
                                        .ModelStatus = 6 'modelstatusFAILEDOPEN
                                        .SpecialConditionSolver = 2 'changed from 4 - not checked here, so changed 020506
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " could not control flow and opened")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        '980115
                                        Status = False 'can repeat this routine
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        If .JControlValve.SolverFailureState <> ControlValveCause And FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                                            .AddTransientMessage(BuildEventMessage(I, EventTime, "lost control and failed open"), EventTime)
                                        End If
                                    End If
                                    .JControlValve.SolverFailureState = ControlValveCause
                                Else
                                    'check if control valve could regain control
                                    If ControlValveXTSRegainControl(I, EventTime) Then
                                        .PutJctState(jctstatusEnum.jctstatusOpen)
                                        .ModelStatus = 0
                                        .SpecialConditionSolver = 0
                                        FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " regained control")
                                        FORMSolutionProgress.LST_Message.Items.Add("")
                                        Status = False 'can repeat this routine
                                        .JControlValve.SolverFailureState = 0
                                        'message and let go of failure state
                                        .AddTransientMessage(BuildEventMessage(I, EventTime, "regained control"), EventTime)
                                    ElseIf .JControlValve.AlwaysControl Then
                                        'reset to zero
                                        .ModelStatus = 0
                                        .JControlValve.SolverFailureState = 0 'no failure for always control, just adds pressure to maintain control

                                    End If

                                End If

                            End If
                        Else
                            'other special junctions
                            If ControlValveXTSRegainControl(I, EventTime) Then
                                ' Besides other control valve types, this branch also receives
                                ' PRVs, PSVs and FCVs that were passed over because another valve
                                ' is the weakest. Those valves only get the regain-control test on
                                ' this pass.
                                .PutJctState(jctstatusEnum.jctstatusOpen)
                                .ModelStatus = 0
                                .SpecialConditionSolver = 0
                                FORMSolutionProgress.LST_Message.Items.Add("Control valve " & .NumberAndName(True) & " regained control")
                                FORMSolutionProgress.LST_Message.Items.Add("")
                                Status = False 'can repeat this routine
                                .JControlValve.SolverFailureState = 0
                                'message and let go of failure state
                                .AddTransientMessage(BuildEventMessage(I, EventTime, "regained control"), EventTime)
                            End If
                        End If

                    End With

                ElseIf JctObj(I).JctType = JunctionTypeEnum.RELIEF_VALVE And RunSolverFlag <> runsolverEnum.RunSolverTransient And WeakestControlValveIdx = 0 Then
                    'Relief valve may change state during transient
                    ' 060509 quick fix for PRV balancing
                    Dim ReliefValve As ReliefValve

                    ' Relief valves are skipped on transient runs and while a weakest control
                    ' valve is being balanced. Setting the local to Nothing afterwards only clears
                    ' this alias.
                    ReliefValve = JctObj(I).JReliefValve
                    Select Case ReliefValve.ValveType
                        Case jValveTypeEnum.jValveTypePSV, jValveTypeEnum.jValveTypeSRV
                            ' RVPressure is passed to ReliefValveStateChange and then used in
                            ' every report line below.
                            If ReliefValveStateChange(I, RVPressure) Then
                                'RV Opening
                                Select Case ReliefValve.ValveState
                                    Case jValveStateEnum.jValveStateOpening
                                        JctObj(I).ModelStatus = 7 'open
                                        ' The state is moved to Open here. A further state change
                                        ' on a later pass then falls into the Open case and is
                                        ' reported as cycling instead of as a second opening.
                                        ReliefValve.ValveState = jValveStateEnum.jValveStateOpen

                                        ' A popping valve gets RSpray set to 1 when it opens.
                                        If JctObj(I).JReliefValve.OpeningType = jOpeningTypeEnum.Popping Then
                                            'This can cause diffuser to close again, but error can be avoiding by choosing snapping type
                                            ReliefValve.RSpray = 1
                                        End If
                                        ' Only an opening asks for another pass.
                                        Status = False
                                        'Move this to SolveNewton
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I


                                        ' SpecialValveChange is filled from slot 1, and ReDim
                                        ' Preserve grows it by one entry for each opening.
                                        NumSpecialValveChange = NumSpecialValveChange + 1
                                        ReDim Preserve SpecialValveChange(NumSpecialValveChange)

                                        ' args holds the same values, in the same order, as the
                                        ' xxxx, yyyy and zzzz placeholders of the matching
                                        ' language string. The junction name always comes first.
                                        Dim args As New List(Of String)
                                        args.Add(JctObj(I).NumberAndName(False, 1, True))
                                        ' An unbalanced valve is reported by the pressure
                                        ' difference across it, using the crack pressure units.
                                        If Not ReliefValve.Balanced Then

                                            SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure difference across valve When closed was yyyy",
                                                                                  JctObj(I).NumberAndName(False, 1, True), FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)

                                            args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                            MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureDiffAcrossValve, args, JctObj(I).Number, False)
                                            '090511 - for RBZ, combine solver message with pressure difference idx 64
                                            FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                            FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                        Else
                                            ' A balanced valve with remote sensing names the
                                            ' remote pipe and uses the remote setpoint units.
                                            ' Downstream sensing reports the pipe outlet and any
                                            ' other location reports the pipe inlet.
                                            If ReliefValve.UseRemoteSensing Then
                                                If ReliefValve.RemoteLocationType = orificeRemoteLocationEnum.DOWNSTREAM Then
                                                    '170316 translate to python use
                                                    SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                        "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the outlet of Pipe yyyy was zzzz",
                                                        JctObj(I).NumberAndName(False, 1, True), ReliefValve.RemotePipeNumber, FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)

                                                    args.Add(ReliefValve.RemotePipeNumber)
                                                    args.Add(FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)
                                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtPipeOutlet, args, JctObj(I).Number, False)
                                                    FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                                Else
                                                    '170316 translate to python use
                                                    SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                        "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the inlet of Pipe yyyy was zzzz",
                                                        JctObj(I).NumberAndName(False, 1, True), ReliefValve.RemotePipeNumber, FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)
                                                    args.Add(ReliefValve.RemotePipeNumber)
                                                    args.Add(FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)
                                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtPipeInlet, args, JctObj(I).Number, False)
                                                    FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                                End If
                                            Else
                                                ' A balanced valve without remote sensing is
                                                ' reported by the pressure at the valve.
                                                SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                    "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the valve when closed was yyyy",
                                                    JctObj(I).NumberAndName(False, 1, True), FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                                args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                                MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtValve, args, JctObj(I).Number, False)
                                                FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                            End If
                                        End If
                                    ' A valve that is already open but reports a state change
                                    ' again cannot settle into a single solution. It keeps its
                                    ' open state and is marked 8, and Status is not cleared, so
                                    ' this case does not ask for another pass.
                                    Case jValveStateEnum.jValveStateOpen
                                        'Open but would need to close
                                        JctObj(I).ModelStatus = 8 'cycles warning
                                        ' Four lines are appended at once and written to the slots
                                        ' from N-3 up to N. For example, a count of 2 becomes 6,
                                        ' with the header in slot 3 and the pressure line in slot
                                        ' 6.
                                        NumSpecialValveChange = NumSpecialValveChange + 4
                                        ReDim Preserve SpecialValveChange(NumSpecialValveChange)
                                        SpecialValveChange(NumSpecialValveChange - 3) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING") & "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Unique solution not possible - Relief valve cycles.")
                                        ' "".PadLeft(15) is fifteen spaces, which indents the
                                        ' three follow-up lines under the WARNING header line.
                                        SpecialValveChange(NumSpecialValveChange - 2) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "If relief valve at Junction xxxx is closed the upstream pressure is higher than cracking pressure.",
                                            JctObj(I).NumberAndName(False, 1, True))
                                        SpecialValveChange(NumSpecialValveChange - 1) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "But when the valve is open, the upstream pressure is lower than cracking pressure and the valve would close.")
                                        SpecialValveChange(NumSpecialValveChange) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pressure") & " = " & FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits
                                        Dim args As New List(Of String)
                                        args.Add(JctObj(I).NumberAndName(False, 1, True))
                                        args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                        MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveCyclesNoUniqueSolution, args, JctObj(I).Number, False)
                                        FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName() & " cycles")
                                        FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                End Select
                            End If
                        Case jValveTypeEnum.jValveTypeVacuumBreaker
                            If ReliefValveStateChange(I, RVPressure) Then
                                Select Case ReliefValve.ValveState
                                    Case jValveStateEnum.jValveStateOpening
                                        JctObj(I).ModelStatus = 7 'open
                                        ReliefValve.ValveState = jValveStateEnum.jValveStateOpen
                                        ' An opening vacuum breaker also has its junction pressure
                                        ' set from P_Exit before the report lines are written.
                                        JctObj(I).OutputPressureStag = P_Exit(I)
                                        Status = False
                                        'Move this to SolveNewton
                                        StateChangeCount = StateChangeCount + 1
                                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                        StateChangeJctIndex(StateChangeCount) = I
                                        NumSpecialValveChange = NumSpecialValveChange + 1
                                        ReDim Preserve SpecialValveChange(NumSpecialValveChange)
                                        Dim args As New List(Of String)
                                        args.Add(JctObj(I).NumberAndName(False, 1, True))
                                        If Not ReliefValve.Balanced Then
                                            SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure difference across valve when closed was yyyy",
                                                JctObj(I).NumberAndName(False, 1, True), FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                            args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                            MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureDiffAcrossValve, args, JctObj(I).Number, False)
                                            FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                            FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                        Else
                                            If ReliefValve.UseRemoteSensing Then
                                                If ReliefValve.RemoteLocationType = orificeRemoteLocationEnum.DOWNSTREAM Then
                                                    '170316 translate to python use
                                                    SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                    "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the outlet of Pipe yyyy was zzzz",
                                                                                      JctObj(I).NumberAndName(False, 1, True), ReliefValve.RemotePipeNumber, FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)

                                                    args.Add(ReliefValve.RemotePipeNumber)
                                                    args.Add(FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)
                                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtPipeOutlet, args, JctObj(I).Number, False)
                                                    FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                                Else
                                                    '170316 translate to python use
                                                    SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                    "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the inlet of Pipe yyyy was zzzz",
                                                                                      JctObj(I).NumberAndName(False, 1, True), ReliefValve.RemotePipeNumber, FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)

                                                    args.Add(ReliefValve.RemotePipeNumber)
                                                    args.Add(FormatStandard(RVPressure) & " " & ReliefValve.RemoteSetpointHighUnits)
                                                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtPipeInlet, args, JctObj(I).Number, False)
                                                    FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                                End If
                                            Else
                                                SpecialValveChange(NumSpecialValveChange) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "CAUTION") &
                                                    "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Relief Valve at Junction xxxx opened because the pressure at the valve when closed was yyyy",
                                                    JctObj(I).NumberAndName(False, 1, True), FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                                args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                                MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveOpenedPressureAtValve, args, JctObj(I).Number, False)
                                                FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName(, , False) & " opened")
                                                FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                            End If
                                        End If


                                    ' Same cycling handling as for pressure relief valves: status
                                    ' 8, four report lines, and no request for another pass.
                                    Case jValveStateEnum.jValveStateOpen
                                        JctObj(I).ModelStatus = 8 'cycles warning
                                        NumSpecialValveChange = NumSpecialValveChange + 4
                                        ReDim Preserve SpecialValveChange(NumSpecialValveChange)
                                        SpecialValveChange(NumSpecialValveChange - 3) = "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "WARNING") & "***" & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "Unique solution not possible - Relief valve cycles.")
                                        SpecialValveChange(NumSpecialValveChange - 2) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "If relief valve at Junction xxxx is closed the upstream pressure is higher than cracking pressure.",
                                            JctObj(I).NumberAndName(False, 1, True))
                                        SpecialValveChange(NumSpecialValveChange - 1) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupSPECIAL_VALVE_INFO, "But when the valve is open, the upstream pressure is lower than cracking pressure and the valve would close.")
                                        SpecialValveChange(NumSpecialValveChange) = "".PadLeft(15) & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pressure") & " = " & FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits
                                        Dim args As New List(Of String)
                                        args.Add(JctObj(I).NumberAndName(False, 1, True))
                                        args.Add(FormatStandard(RVPressure) & " " & ReliefValve.CrackPressureUnits)
                                        MessageManager.addMessage(MessageMgr.messageTypeEnum.ReliefValveCyclesNoUniqueSolution, args, JctObj(I).Number, False)
                                        FORMSolutionProgress.LST_Message.Items.Add("Relief valve " & JctObj(I).NumberAndName() & " cycles")
                                        FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                End Select
                            End If
                    End Select
                    ReliefValve = Nothing
                ElseIf JctObj(I).JctType = JunctionTypeEnum.CHECK_VALVE And RunSolverFlag <> runsolverEnum.RunSolverTransient And WeakestControlValveIdx = 0 Then
                    ' 060509 quick fix for PRV balancing
                    Dim CheckValve As CheckValve
                    CheckValve = JctObj(I).JCheckValve

                    If CheckValveStateChange(I) Then
                        '090418 check any state change Then
                        'CA case All machinery online all check valves open
                        ' one pump trips and check valve begins to close
                        'Rest of CA machinery check valves immediately open again
                        'Multiple state changes should be handled
                        'Only report last state changed
                        If CheckValve.ValveState = 0 Then
                            'closing
                            CheckValve.ValveState = 1
                            ' Only the closing direction is acted on here. It sets ValveState 1
                            ' and status 5.
                            JctObj(I).ModelStatus = 5
                            'This is always a special junction
                            '090418 if more than one check valve has been tripped then this is the second or more state change
                            Status = False
                            'Move this to SolveNewton
                            FORMSolutionProgress.LST_Message.Items.Add("Check valve " & JctObj(I).NumberAndName(, , False) & " closed")
                            FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                        End If
                        ' A reported change is recorded even when the valve was not closing and
                        ' Status stays True.
                        StateChangeCount = StateChangeCount + 1
                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                        StateChangeJctIndex(StateChangeCount) = I
                    End If
                    CheckValve = Nothing
                ElseIf JctObj(I).JctType = JunctionTypeEnum.SPRAY And WeakestControlValveIdx = 0 Then
                    ' Sprays, unlike relief and check valves, are also checked during a transient
                    ' run.
                    Dim Spray As Spray
                    Spray = JctObj(I).JSpray
                    If SprayStateChange(I) Then
                        ' Only the closing case marks status 5 and asks for another pass.
                        ' FlowState itself is not changed here.
                        If Spray.FlowState = 0 Then
                            ' closing
                            JctObj(I).ModelStatus = 5
                            'This is always a special junction
                            Status = False
                            'Move this to SolveNewton
                            FORMSolutionProgress.LST_Message.Items.Add("Spray discharge " & JctObj(I).NumberAndName() & " closed")
                            FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                        End If
                        StateChangeCount = StateChangeCount + 1
                        ReDim Preserve StateChangeJctIndex(StateChangeCount)
                        StateChangeJctIndex(StateChangeCount) = I
                    End If
                    Spray = Nothing

                ElseIf JctObj(I).JctType = JunctionTypeEnum.PUMP And WeakestControlValveIdx = 0 Then
                    '980104 NEW - CHECK BACKFLOW THROUGH CONTROL PUMP AND CLOSE LINK
                    '991012 pump state change
                    Dim Pump As Pump
                    'Leg that is backflowing from control device has been closed
                    Pump = JctObj(I).JPump
                    If Pump.PumpType = PumpDeviceEnum.jPumpControlDevice Then
                        ' Only control-device pumps that are not yet controlling and not closed by
                        ' anything (empty JctClosedBy) are tested.
                        If Pump.IsControlDischargePressurePump And Not Pump.IsPumpControlling And JctObj(I).JctClosedBy = vbNullString Then

                            'Pump control should be BEFORE or AFTER Link - need to set pipe variable to correct pipe
                            If Not Pump.SubmergedPump Then
                                'discharge link
                                pipeindex = JctObj(I).PipeIndex(2)
                            Else
                                'suction link
                                pipeindex = JctObj(I).PipeIndex(1)
                            End If

                            ' For a discharge-controlled pump, the pump pressure rise at the flow
                            ' of the inlet leg is added to the junction stagnation pressure before
                            ' the comparison. The control pressure is evaluated from the dynamic
                            ' pressure in the control pipe at that pipe's flow.
                            If Pump.ControlIfExceeded = jControlIfExceededEnum.jExceed Then

                                ' Once IsPumpControlling is set, the Not IsPumpControlling test
                                ' above skips this pump on later passes. Nothing in this function
                                ' clears the flag again.
                                If JctObj(I).OutputPressureStag + CompressorDP(I, SolverLegObj(idxleg).FlowLeg, False, -1, False, False, -1) > Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False)) Then

                                    'ACTIONS REQUIRED 171096 - WHAT HAPPENS WHEN VALVE IS CLOSED??
                                    'IF LEG CHANGES BACK TO POSITIVE FLOW THEN DOES THE PUMP ACT LIKE A
                                    'SMART CONTROL VALVE ONLY PASSING ENOUGH FLOW TO MAINTAIN PRESSURE SET POINT
                                    'OR MAYBE LIKE A CHECK VALVE AND ONLY REOPEN WHEN DISCHARGE PRESSURE LESS THAN CONTROL PRESSURE
                                    Pump.IsPumpControlling = True
                                    Status = False
                                    FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName & " acted like a reverse PRV")
                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                    StateChangeCount = StateChangeCount + 1
                                    ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                    StateChangeJctIndex(StateChangeCount) = I
                                End If

                            ElseIf Pump.ControlIfExceeded = jControlIfExceededEnum.jFall_Short Then

                                ' Same switch as the exceed case, but it triggers when the
                                ' discharge pressure falls below the control pressure.
                                If JctObj(I).OutputPressureStag + CompressorDP(I, SolverLegObj(idxleg).FlowLeg, False, -1, False, False, -1) < Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False)) Then

                                    'ACTIONS REQUIRED 171096 - WHAT HAPPENS WHEN VALVE IS CLOSED??
                                    'IF LEG CHANGES BACK TO POSITIVE FLOW THEN DOES THE PUMP ACT LIKE A
                                    'SMART CONTROL VALVE ONLY PASSING ENOUGH FLOW TO MAINTAIN PRESSURE SET POINT
                                    'OR MAYBE LIKE A CHECK VALVE AND ONLY REOPEN WHEN DISCHARGE PRESSURE LESS THAN CONTROL PRESSURE
                                    Pump.IsPumpControlling = True
                                    Status = False
                                    FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName & " acted like a reverse PRV")
                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                    StateChangeCount = StateChangeCount + 1
                                    ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                    StateChangeJctIndex(StateChangeCount) = I
                                End If
                            End If

                        ElseIf Pump.IsControlSuctionPressurePump And Not Pump.IsPumpControlling And JctObj(I).JctClosedBy = vbNullString Then
                            ' Suction control always measures on the suction pipe. It compares the
                            ' junction stagnation pressure alone, without adding the pump pressure
                            ' rise.
                            pipeindex = JctObj(I).PipeIndex(1)

                            If Pump.ControlIfExceeded = jControlIfExceededEnum.jExceed Then
                                'jExceed 
                                If JctObj(I).OutputPressureStag > Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False)) Then

                                    'ACTIONS REQUIRED 171096 - WHAT HAPPENS WHEN VALVE IS CLOSED??
                                    'IF LEG CHANGES BACK TO POSITIVE FLOW THEN DOES THE PUMP ACT LIKE A
                                    'SMART CONTROL VALVE ONLY PASSING ENOUGH FLOW To maintain PRESSURE SET POINT
                                    'OR MAYBE LIKE A CHECK VALVE And ONLY REOPEN WHEN discharge pressure less than control pressure
                                    Pump.IsPumpControlling = True
                                    Status = False
                                    FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName & " acted like a reverse PRV")
                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                    StateChangeCount = StateChangeCount + 1
                                    ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                    StateChangeJctIndex(StateChangeCount) = I
                                    'Check elevated reservoir version
                                    JctObj(I).OutputPressureStag = Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False))
                                End If

                            ElseIf Pump.ControlIfExceeded = jControlIfExceededEnum.jFall_Short Then

                                If JctObj(I).OutputPressureStag < Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False)) Then

                                    'ACTIONS REQUIRED 171096 - WHAT HAPPENS WHEN VALVE IS CLOSED??
                                    'IF LEG CHANGES BACK TO POSITIVE FLOW THEN DOES THE PUMP ACT LIKE A
                                    'SMART CONTROL VALVE ONLY PASSING ENOUGH FLOW TO MAINTAIN PRESSURE SET POINT
                                    'OR MAYBE LIKE A CHECK VALVE AND ONLY REOPEN WHEN DISCHARGE PRESSURE LESS THAN CONTROL PRESSURE

                                    Pump.IsPumpControlling = True
                                    'Sets new pressure - what happens if pump closes/ opens again ?? How is state recorded?
                                    'jPump state needs to flag control is closed and state needs to change back from pipe state
                                    JctObj(I).OutputPressureStag = Pump.PumpControlPressure(DynPressureInPipe_Arrow(I, pipeindex, PipeObj(pipeindex).OutputFlowPipe, False, False))
                                    Status = False
                                    FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName & " acted like a reverse PRV")
                                    FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                    StateChangeCount = StateChangeCount + 1
                                    ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                    StateChangeJctIndex(StateChangeCount) = I
                                End If
                            End If
                        End If
                    End If

                    'New Selected Pump Design
                    '220512 put check valve change here if there are state change and pump state change
                    'combine statechange status = false and handle No Positive Head message in SolveNewton
                    If Pump.IntegralCheckValve Then
                        ' The integral check valve closes when the inlet leg flow drops below
                        ' CloseFlowrateSolver. It can reopen only in an XTS transient, so in other
                        ' analyses it stays closed for the rest of the run as far as this function
                        ' goes.
                        If Not Pump.IntegralCheckValveClosed Then
                            'pump check valve will close because of different Dp across separate check valve and pump
                            'in this code there is a single item pump/ check valve
                            If SolverLegObj(inleg).FlowLeg < Pump.CloseFlowrateSolver Then
                                JctObj(I).PutJctState(jctstatusEnum.jctstatusClosed)
                                JctObj(I).ModelStatus = 5
                                Status = False
                                'report closed
                                Pump.IntegralCheckValveClosed = True
                                FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName(True) & " combined check valve at discharge closed")
                                FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                                StateChangeCount = StateChangeCount + 1
                                ReDim Preserve StateChangeJctIndex(StateChangeCount)
                                StateChangeJctIndex(StateChangeCount) = I
                            End If
                        ElseIf FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                            '063322 test for steady state pressure Then

                            If Pump.SubmergedPump Then
                                ' A submerged pump takes its inlet pressure from the pump itself.
                                ' Otherwise the inlet is the downstream end of the suction pipe
                                ' and the outlet is the upstream end of the discharge pipe.
                                CVInletPressure = JctObj(I).JPump.SubmergedPressureSolver
                            Else
                                CVInletPressure = PipeObj(JctObj(I).PipeIndex(1)).OutputPressureStag(2)
                            End If
                            CVInletPressure = CVInletPressure + CompressorDP(I, 0, False, -1, False, False, -1)
                            CVOutletPressure = PipeObj(JctObj(I).PipeIndex(2)).OutputPressureStag(1)
                            ' The valve reopens when the inlet pressure plus the pump pressure
                            ' rise at zero flow, minus the outlet pressure, exceeds
                            ' DeltaPressureSolver. For example, 200 + 300 - 450 = 50 reopens it
                            ' with a threshold of 30. Steps 0 and -1 never reopen it.
                            If CVInletPressure - CVOutletPressure > Pump.DeltaPressureSolver And CurrentTimeStep > 0 Then
                                'only open after initial pressures are set
                                JctObj(I).PutJctState(jctstatusEnum.jctstatusOpen)
                                JctObj(I).ModelStatus = 0
                                Status = False
                                Pump.IntegralCheckValveClosed = False
                                FORMSolutionProgress.LST_Message.Items.Add("Pump " & JctObj(I).NumberAndName(True) & " combined check valve at discharge opened")
                                FORMSolutionProgress.LST_Message.Items.Add("") 'adds blank line
                            End If
                        End If
                    End If
                    'end 220512 check valve at DISCHARGE


                    'apply control rule in pump_control
                    'Variable speed pump, 190512{}
                    If Pump.PumpCategory = 4 And JctObj(I).ModelStatus <> 12 Then
                        'Pump variables may be defined during PreSCF stage
                        Speed = Pump.SpeedSolver
                        FlushingFlow = PipeObj(JctObj(I).PipeIndex(2)).OutputFlowPipe
                        If elevation < 0 Then
                            'pressure rise too high for pump, insufficient speed
                            JctObj(I).ModelStatus = 12 'unpowered pump
                            'typically enters this Pump.state in first iteration if #pumps in parallell >1
                            StateChangeCount = StateChangeCount + 1
                            ReDim Preserve StateChangeJctIndex(StateChangeCount)
                            StateChangeJctIndex(StateChangeCount) = I
                        End If
                    End If

                    '171096 need to consider how to reset status
                    '1042
                    Pump = Nothing
                End If

            End If

        Next I

        '980108 REPLACED BY UPDATECLOSEDLEGPRESSURES SUB
        'More efficient to build the Leg arrays (LegsClosed, LegsZero, LegBackflowJct)
        'during subs UpdateArrays and CheckBackFlow instead of searching for closed legs again

        If ControlValveFlag Then
            ' ControlValveFlag is only set when a PRV or PSV with a closed outlet leg takes a
            ' fail-closed or fail-open action. State changes found through ControlValveStateChange
            ' and FCV failures do not trigger this update.
            UpdateClosedLegPressures()
        End If

        ' Status and status are the same local, because Visual Basic names are not case sensitive.
        ' It starts True, and any branch that sets it False reports a state change to the caller.
        SpecialJctStatus = Status

    End Function



End Module
