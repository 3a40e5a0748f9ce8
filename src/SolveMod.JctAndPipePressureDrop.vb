' Computes the pressure drop across a junction and the Darcy friction factor for pipe flow, and
' resets or displays solver state around a run. DP_Jct picks one calculation per junction type and
' connection count. It uses the upstream-minus-downstream stagnation pressure at the attached pipe
' ends, DP_Out/DP_In sums for single connections, pipe-end or junction pressure minus P_Exit for
' open sprays and relief valves, or a GetSpecialOutputFlags code when no number applies.
' ReliefValveJctIsOpen and ReliefValveType supply the relief-valve tests these routines branch on.
' EraseSolverArrays copies each SpecialCondition into SpecialConditionSolver, the field the DP
' routines read, so each run starts from the input conditions. f_factor returns a
' DesignFactor-scaled friction factor, either from per-pipe mass-flow constants or by iterating a
' Colebrook-form equation on Reynolds number.
Option Explicit On

Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

Partial Module SolveMod
    'This is the main solver module

    Friend Function DP_Jct(ByRef JctIndex As Integer) As Single

        ' DP_Jct returns the pressure drop shown for one junction. The checks run in priority
        ' order: an errored junction returns flag code 4 before a closed one returns code 3, and
        ' only then is a type-specific branch chosen. Branches that assign nothing leave DP at 0.
        Dim DP As Single
        Dim PipeIndexUp As Integer
        Dim PipeIndexDown As Integer
        Dim PIndexUp As Integer
        Dim PIndexDown As Integer
        Dim ErrorCode As Integer
        Dim ErrorMessageDefined As Boolean

        With JctObj(JctIndex)

            ' A SolutionStatus at or above the error level overrides every other case and returns
            ' the code-4 flag without reading any pipe output.
            If .SolutionStatus >= JctSolutionStatusEnum.jctsolutionstatusError Then
                ErrorCode = 4
                ErrorMessageDefined = False
                Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
            ElseIf (.JctType = JunctionTypeEnum.CHECK_VALVE And .SpecialConditionSolver = SpecialJctConditionEnum.specialjctcondFullyClosed) Or
                (Not String.IsNullOrEmpty(.JctClosedBy) And .SolutionStatus <> JctSolutionStatusEnum.jctsolutionstatusNotSolved) Then
                ' A fully closed check valve, or a solved junction whose JctClosedBy is set,
                ' reports the code-3 flag instead of a number.
                ErrorCode = 3
                ErrorMessageDefined = False
                Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
            End If

            ' Set DP to zero for a downstream pressure boundary condition
            If .JctType = JunctionTypeEnum.jcttypeBoundary Then
                Return 0
            ' Generic case: any type not on this exclusion list is handled here, provided it is
            ' not an open pilot or direct-acting relief valve, not an exit type and not a
            ' submerged pump. Its DP is the stagnation-pressure difference between the two
            ' attached pipe ends.
            ElseIf .JctType <> JunctionTypeEnum.jcttypeBC And .JctType <> JunctionTypeEnum.jcttypeBC_Flow And .JctType <> JunctionTypeEnum.jcttypeCV_2Pipes And
                .JctType <> JunctionTypeEnum.jcttypeCV_1Pipe And .JctType <> JunctionTypeEnum.TEE_AND_WYE And .JctType <> JunctionTypeEnum.SPRAY _
                And .JctType <> JunctionTypeEnum.HEAT_EXCH And .JctType <> JunctionTypeEnum.jcttypePurge And .JctType <> JunctionTypeEnum.jcttypeSource And
                .JctType <> JunctionTypeEnum.jcttypeSilencer And .JctType <> JunctionTypeEnum.jcttypeTurbo And
                .JctType <> JunctionTypeEnum.jcttypePumpSubmerged _
            And Not (ReliefValveType(JctIndex) = JunctionReliefValveType.jctPilotActuatedReliefValve And
                    .GetJctState = jctstatusEnum.jctstatusOpen) And Not (ReliefValveType(JctIndex) = JunctionReliefValveType.jctDirectActingReliefValve And
                    .GetJctState = jctstatusEnum.jctstatusOpen) And
                Not Is_Exit_Type(JctIndex) And Not IsSubmergedPump(JctIndex) Then

                With JctObj(JctIndex)
                    ' A positive signed index on the first connection makes that pipe the upstream
                    ' one. Otherwise the second connection is taken as upstream. For example,
                    ' signed (+5, -8) gives up 5 and down 8, while (-5, +8) gives up 8 and down 5.
                    If .PipeIndexSigned(1) > 0 Then
                        PipeIndexUp = .PipeIndex(1)
                        PipeIndexDown = .PipeIndex(2)
                    Else
                        PipeIndexUp = .PipeIndex(2)
                        PipeIndexDown = .PipeIndex(1)
                    End If
                End With

                ' The endpoint index returned for this junction selects which entry of each pipe's
                ' OutputPressureStag is read.
                PIndexUp = FindPipeEndpoint(PipeIndexUp, JctIndex)
                PIndexDown = FindPipeEndpoint(PipeIndexDown, JctIndex)
                ' A positive DP means pressure falls from the upstream pipe end to the downstream
                ' one; for example, 120 - 95 gives 25 in the pipes' pressure units.
                DP = PipeObj(PipeIndexUp).OutputPressureStag(PIndexUp) - PipeObj(PipeIndexDown).OutputPressureStag(PIndexDown)

            ' A one-pipe-type check valve joined to two pipes sums one term per connection: DP_Out
            ' for a positively signed pipe and DP_In for a negative one. A signed index of zero
            ' adds nothing.
            ElseIf .JctType = JunctionTypeEnum.jcttypeCV_1Pipe And JctObj(JctIndex).NumberOfPipes = 2 Then
                If .PipeIndexSigned(1) > 0 Then
                    PipeIndexUp = .PipeIndex(1)
                    DP = DP_Out(PipeIndexUp)
                ElseIf .PipeIndexSigned(1) < 0 Then
                    PipeIndexUp = .PipeIndex(1)
                    DP = DP_In(PipeIndexUp)
                End If
                If .PipeIndexSigned(2) > 0 Then
                    PipeIndexUp = .PipeIndex(2)
                    DP += DP_Out(PipeIndexUp)
                ElseIf .PipeIndexSigned(2) < 0 Then
                    PipeIndexUp = .PipeIndex(2)
                    DP += DP_In(PipeIndexUp)
                End If
            ' For an open spray with no junction equation, DP is the pressure at the first open
            ' upstream pipe end minus the exit pressure.
            ElseIf .JctType = JunctionTypeEnum.SPRAY AndAlso
                .JctEqnNumber = 0 AndAlso SprayJctIsOpen(JctIndex, True) Then
                PipeIndexDown = .GetFirstOpenUpstreamPipeIndex(False)
                PIndexDown = FindPipeEndpoint(PipeIndexDown, JctIndex)
                ' The choked case and the positive-RSpray case use the same expression; only an
                ' unchoked spray with RSpray at or below zero is flagged.
                If .JSpray.IsChoked Then
                    DP = PipeObj(PipeIndexDown).OutputPressureStag(PIndexDown) - P_Exit(JctIndex)
                ElseIf .JSpray.RSpray <= 0 Then
                    ErrorCode = 3
                    ErrorMessageDefined = False
                    Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                Else
                    DP = PipeObj(PipeIndexDown).OutputPressureStag(PIndexDown) - P_Exit(JctIndex)
                End If
            ' An open spray that does have a junction equation reports the code-3 flag rather than
            ' a computed DP.
            ElseIf .JctType = JunctionTypeEnum.SPRAY AndAlso SprayJctIsOpen(JctIndex, True) Then

                ErrorMessageDefined = False  'Use variable error messages
                ErrorCode = 3
                Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)

            ' A multi-pipe spray that is not open is flagged only when it has no special condition
            ' and nothing closes it; otherwise DP stays 0.
            ElseIf .JctType = JunctionTypeEnum.SPRAY And .NumberOfPipes > 1 Then

                If .SpecialConditionSolver = SpecialJctConditionEnum.specialjctcondNone And
                    String.IsNullOrEmpty(JctObj(JctIndex).JctClosedBy) Then
                    ErrorMessageDefined = False  'Use variable error messages
                    ErrorCode = 3
                    Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                End If
            ElseIf ReliefValveType(JctIndex) = JunctionReliefValveType.jctPilotActuatedReliefValve And .GetJctState = jctstatusEnum.jctstatusOpen _
                    And .NumberOfPipes = 1 Then
                ' For an open pilot relief valve on one pipe, DP is taken from the junction's own
                ' stagnation pressure rather than from a pipe end.
                DP = JctObj(JctIndex).OutputPressureStag - P_Exit(JctIndex)
            ElseIf Not IsSubmergedPump(JctIndex) Then
                ' A single-connection boundary, flow boundary, two-pipe check valve, mixer, relief
                ' valve, purge, switch or submerged-pump type uses the DP_Out/DP_In term of its
                ' one pipe.
                If (.JctType = JunctionTypeEnum.jcttypeBC Or .JctType = JunctionTypeEnum.jcttypeBC_Flow Or .JctType = JunctionTypeEnum.jcttypeCV_2Pipes Or
                    .JctType = JunctionTypeEnum.jcttypeMixer Or .JctType = JunctionTypeEnum.RELIEF_VALVE Or .JctType = JunctionTypeEnum.jcttypePurge Or
                    .JctType = JunctionTypeEnum.jcttypeSwitch Or .JctType = JunctionTypeEnum.jcttypePumpSubmerged) And .NumberOfPipes = 1 Then

                    If .PipeIndexSigned(1) > 0 Then
                        PipeIndexUp = .PipeIndex(1)
                        DP = DP_Out(PipeIndexUp)
                    ElseIf .PipeIndexSigned(1) < 0 Then
                        PipeIndexUp = .PipeIndex(1)
                        DP = DP_In(PipeIndexUp)
                    End If

                ElseIf (.JctType = JunctionTypeEnum.jcttypeCV_1Pipe And .NumberOfPipes > 2) Or
                   ((.JctType = JunctionTypeEnum.jcttypeBC Or .JctType = JunctionTypeEnum.jcttypeBC_Flow Or .JctType = JunctionTypeEnum.jcttypeCV_2Pipes Or
                    .JctType = JunctionTypeEnum.jcttypePurge) And .NumberOfPipes > 1) Then

                    ' Multi-pipe boundary, purge and check valve junctions have no single DP. They
                    ' report 0 only when AllZeroK returns True; otherwise they report the code-2
                    ' flag.
                    If Not AllZeroK(JctIndex, -1, False) Then
                        ErrorCode = 2
                        ErrorMessageDefined = False  'Use variable error messages
                        ' The flag is stored in DP and returned at the end, whereas the tee branch
                        ' below returns it at once; both give the same result.
                        DP = GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                    Else
                        DP = 0
                    End If
                ElseIf .JctType = JunctionTypeEnum.TEE_AND_WYE Then
                    ' A tee or wye whose loss type is restriction-by-flow-direction reports 0
                    ' without consulting AllZeroK.
                    If .JTeeWye.LossType = JunctionTeeKFactorPossibilities.jcttkfRestrictionFlowDirection Then
                        DP = 0   'Don't do anything for splits
                    ElseIf Not AllZeroK(JctIndex, -1, False) Then
                        ErrorCode = 2
                        ErrorMessageDefined = False  'Use variable error messages
                        Return GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                    Else
                        DP = 0  'Don't do anything for splits
                    End If
                ElseIf .JctType = JunctionTypeEnum.jcttypeTurbo Then
                    ErrorCode = 2
                    ErrorMessageDefined = False  'Use variable error messages
                    DP = GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                ElseIf .JctType = JunctionTypeEnum.HEAT_EXCH Or .JctType = JunctionTypeEnum.jcttypePurge Or
                .JctType = JunctionTypeEnum.jcttypeSource Or .JctType = JunctionTypeEnum.jcttypeSilencer Or .JctType = JunctionTypeEnum.jcttypePumpSubmerged Then
                    DP = 0  'Don't do anything for sources
                Else
                    'Need to put in an equation for the DP for the jct type
                    ErrorCode = 2
                    ' Any junction type without a DP rule here falls through to the code-2 flag.
                    ErrorMessageDefined = False  'Use variable error messages
                    DP = GetSpecialOutputFlags(ErrorCode, ErrorMessageDefined)
                End If
            End If

            Return DP
        End With

    End Function

    Private Function GetReliefValveDP(ByVal JctIndex As Integer, Optional ByVal UpdatePressures As Boolean = True) As Single

        ' Returns 0 in several cases: a junction that is not a relief valve, a loss type other
        ' than Consult_Factory or Enter_Kv, the open-no-loss condition, and a valve that
        ' ReliefValveJctIsOpen reports as shut.
        Dim PipeIndexDS As Integer
        Dim PIndexDS As Integer
        Dim PipeIndexUS As Integer
        Dim PIndexUS As Integer

        If JctObj(JctIndex).JctType <> JunctionTypeEnum.RELIEF_VALVE Then Return 0

        Select Case JctObj(JctIndex).JReliefValve.LossType
            Case ReliefValveLossType.Consult_Factory, ReliefValveLossType.Enter_Kv
            Case Else
                Return 0
        End Select
        If JctObj(JctIndex).SpecialCondition = SpecialJctConditionEnum.specialjctcondOpenNoLoss Then Return 0
        If Not ReliefValveJctIsOpen(JctIndex) Then Return 0
        Select Case JctObj(JctIndex).JReliefValve.ValveType
            ' Valve type 1 with UpdatePressures reads the live pressure difference from the first
            ' to the second connection's pipe end. With UpdatePressures False it returns the
            ' stored DPValve instead.
            Case 1
                If UpdatePressures And (JctObj(JctIndex).JReliefValve.LossType = ReliefValveLossType.Consult_Factory Or
                 JctObj(JctIndex).JReliefValve.LossType = ReliefValveLossType.Enter_Kv) Then
                    PipeIndexUS = JctObj(JctIndex).PipeIndex(1)
                    PIndexUS = FindPipeEndpoint(PipeIndexUS, JctIndex)
                    PipeIndexDS = JctObj(JctIndex).PipeIndex(2)
                    PIndexDS = FindPipeEndpoint(PipeIndexDS, JctIndex)
                    Return PipeObj(PipeIndexUS).OutputPressureStag(PIndexUS) - PipeObj(PipeIndexDS).OutputPressureStag(PIndexDS)
                Else
                    Return JctObj(JctIndex).JReliefValve.DPValve
                End If
            ' Types 2 and 3 measure from the first connection's pipe-end pressure to P_Exit for
            ' this junction.
            Case 2, 3
                PipeIndexUS = JctObj(JctIndex).PipeIndex(1)
                PIndexUS = FindPipeEndpoint(PipeIndexUS, JctIndex)

                Return PipeObj(PipeIndexUS).OutputPressureStag(PIndexUS) - P_Exit(JctIndex)
        End Select

        ' Any other ValveType returns 0.
        Return 0
    End Function

    Private Function ReliefValveJctIsOpen(ByVal JctIndex As Integer) As Boolean

        ' The order matters. A forced-open solver condition wins even over a closed state or a set
        ' JctClosedBy. Fully closed, a closed state or a non-empty JctClosedBy each mean shut.
        ' Anything else counts as open.
        With JctObj(JctIndex)
            If .SpecialConditionSolver = SpecialJctConditionEnum.specialjctcondOpen Then
                Return True
            ElseIf .SpecialConditionSolver = SpecialJctConditionEnum.specialjctcondFullyClosed Then
                Return False
            ElseIf .GetJctState = jctstatusEnum.jctstatusClosed Then
                Return False
            ElseIf Not String.IsNullOrEmpty(.JctClosedBy) Then
                Return False
            End If
        End With
        Return True

    End Function

    Friend Function ReliefValveType(ByVal JctIndex As Integer) As Integer

        ' Returns the relief valve's ValveType, or -1 for every other junction type.
        If JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
            With JctObj(JctIndex).JReliefValve
                Return .ValveType
            End With
        Else
            Return -1
        End If

    End Function

    Friend Function DP_PipeFriction(ByRef PipeIndex As Integer) As Single

        ' Returns 0 for any pipe; PipeIndex is not read.
        Return 0

    End Function

    Friend Function DP_PipeHydro(ByRef PipeIndex As Integer) As Single

        Return 0

    End Function

    Friend Function DP_PipeTotal(ByRef PipeIndex As Integer) As Single

        Return 0

    End Function

    Private Function DP_PRV(ByRef jct As Integer) As Single

        ' Junction stagnation pressure minus the control valve set pressure, so the value is
        ' positive above setpoint; for example, 150 - 120 gives 30.
        Return JctObj(jct).OutputPressureStag - JctObj(jct).JControlValve.PrSet

    End Function

    Public Function DP_PSV(ByRef jct As Integer, ByRef Leg As Integer) As Single

        Dim Jct2 As Integer

        ' Residual along the leg to the other junction Jct2: setpoint minus the far pressure, plus
        ' dPAddLeg, minus RLeg times flow squared. For example, PrSet 100, far pressure 80,
        ' dPAddLeg 0, RLeg 2 and FlowLeg -3 give 100 - 80 - 18 = 2. Abs makes the flow sign
        ' irrelevant.
        With SolverLegObj(Leg)
            Jct2 = .GetOtherJctIndex(jct)
            If JctObj(jct).JControlValve.OverrideState = cvoverrideStateEnum.cvoverrideStateNormal Then
                DP_PSV = JctObj(jct).JControlValve.PrSet - JctObj(Jct2).OutputPressureStag + .dPAddLeg - .RLeg * System.Math.Abs(.FlowLeg) ^ 2
            Else
                ' Under an override, only the low-inlet-pressure function yields a residual, using
                ' OverrideControlSolver in place of PrSet; every other override gives 0.
                If JctObj(jct).JControlValve.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionLowInletPressure Then
                    DP_PSV = JctObj(jct).JControlValve.OverrideControlSolver - JctObj(Jct2).OutputPressureStag + .dPAddLeg - .RLeg * System.Math.Abs(.FlowLeg) ^ 2
                Else
                    DP_PSV = 0
                End If
            End If
        End With

    End Function

    Public Sub EraseSolverArrays()

        Dim Jct As Integer
        Dim Pipe As Integer

        ' Each shared solver array is released here, so all of them have to be allocated again
        ' before a later solve indexes them.
        History = Nothing
        JctConstant = Nothing
        JctIndexFromRow = Nothing
        JctNumOfEqn = Nothing
        JctTagArray = Nothing
        KLJ_DownJctFlowNegative = Nothing
        KLJ_DownJctFlowPositive = Nothing
        KLJ_UpJctFlowPositive = Nothing
        KLJ_UpJctFlowNegative = Nothing
        PipeIndexFromRow = Nothing
        PipeTagArray = Nothing
        FlowAtEqnJct = Nothing
        P_Exit = Nothing
        SpecialValveChange = Nothing
        JctFluidSource = Nothing
        DT_In = Nothing
        DT_Out = Nothing

        ClearSolverLegObjs()

        For Jct = 1 To MaxJctIndex
            JctObj(Jct).ClearTransientMessages()
            JctObj(Jct).ClearOutput()
            ' Resetting SpecialConditionSolver from the input SpecialCondition means the next run
            ' does not inherit solver-side changes; DP_Jct and ReliefValveJctIsOpen read this
            ' copy.
            JctObj(Jct).SpecialConditionSolver = JctObj(Jct).SpecialCondition
        Next
        For Pipe = 1 To MaxPipeIndex
            PipeObj(Pipe).ClearOutput()
            PipeObj(Pipe).SpecialConditionSolver = PipeObj(Pipe).SpecialCondition
        Next

        ' Optimizer parameters are erased only when automated sizing is used anywhere.
        If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
            Optimization_Mod.EraseOptParameters()
        End If

        'erase variables for displaying and storing the results
        LastDisplayTime = 0
        NumStoredWarnings = 0
        ' ReDim with 0 leaves a one-element array at index 0, not an empty one.
        ReDim StoredWarnings(NumStoredWarnings)
        VacValveMgsShown = False

    End Sub
    Private Sub DispGenEventMessages()

        Dim J As Integer
        Dim Msg As String
        Dim TimeFactor As Single
        Dim i As Integer
        Dim j2 As Integer
        Dim h As Integer

        ' The event tabs are built only when some junction holds transient messages; the list Tags
        ' record this as "1" or "0".
        FORMOutput.LST_EventMessagesByJct.Items.Clear()
        FORMOutput.LST_EventMessagesByTime.Items.Clear()

        'Make a node structure for the event messages for the output form
        FORMOutput.SetUpEventMessageTree(FORMOutput.TREE_EventsByJunction)
        FORMOutput.SetUpEventMessageTree(FORMOutput.TREE_EventsByTime)


        Dim EventMessages As Boolean = False
        ' The scan stops at the first junction that has any message.
        For J = 1 To MaxJctIndex
            If JctObj(J).NumTransientMessages > 0 Then
                EventMessages = True
                Exit For
            End If
        Next
        If Not EventMessages Then
            FORMOutput.LST_EventMessagesByJct.Tag = "0"
            FORMOutput.LST_EventMessagesByTime.Tag = "0"
        Else
            FORMOutput.LST_EventMessagesByJct.Tag = "1"
            FORMOutput.LST_EventMessagesByTime.Tag = "1"

            ' Two tab pages are added to the general output tab control, each hosting one event
            ' tree docked to fill it.
            With FORMOutput.TAB_GeneralOutput
                Dim EventMgsByJct As New RENVEVIATabPage
                With EventMgsByJct
                    .Name = "Event_Messages_By_Jct"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Event Messages By Jct", "", "", "", "", "", "")
                    .Tag = ToSTR(-16)
                    .Controls.Add(FORMOutput.TREE_EventsByJunction)
                    FORMOutput.TREE_EventsByJunction.Dock = DockStyle.Fill
                    .BackColor = SystemColors.Control
                End With
                FORMOutput.LST_EventMessagesByJct.Dock = DockStyle.Fill
                .TabPages.Add(EventMgsByJct)

                Dim EventMsgsByTime As New RENVEVIATabPage
                With EventMsgsByTime
                    .Name = "Event_Messages_By_Time"
                    .Text = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Event Messages By Time", "", "", "", "", "", "")
                    .Tag = ToSTR(-17)
                    .Controls.Add(FORMOutput.TREE_EventsByTime)
                    FORMOutput.TREE_EventsByTime.Dock = DockStyle.Fill
                    .BackColor = SystemColors.Control
                End With
                FORMOutput.LST_EventMessagesByTime.Dock = DockStyle.Fill
                .TabPages.Add(EventMsgsByTime)
            End With

            ' TimeFactor stays 1 unless TimeFormatIndex is 0; in that case the custom time unit's
            ' conversion from seconds is used.
            TimeFactor = 1
            If OutputData.TimeFormatIndex = 0 Then TimeFactor = Convert_From_seconds(OutputData.TimeFormat)

            Msg = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Events Sorted By Jct Number", "", "", "", "", "", "")
            If OutputData.TimeFormatIndex <> 0 Then
                Msg += AddParen(GetNumberFormatTextFromIndex(OutputData.TimeFormatIndex), False)
            End If

            Msg = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Events Sorted By Time", "", "", "", "", "", "") & " "
            If OutputData.TimeFormatIndex = 0 Then
                Msg += AddParen(GetCustomDisplayUnit(CustomUnitGroupIndex.cugidInputTime, OutputData.TimeFormat), False)
            Else
                Msg += AddParen(GetNumberFormatTextFromIndex(OutputData.TimeFormatIndex), False)
            End If

            'Display the transient messages by time and junction number
            MessageManager.displayEventMessagesByTime(FORMOutput.TREE_EventsByTime)
            MessageManager.displayEventMessagesByJunction(FORMOutput.TREE_EventsByJunction)

            ' The trees are made visible only after both have been filled.
            FORMOutput.TREE_EventsByJunction.Visible = True
            FORMOutput.TREE_EventsByTime.Visible = True

        End If

    End Sub

    ''' <summary>
    ''' Calculates the value of the Darcy friction factor for pipe flow
    ''' </summary>
    Friend Function f_factor(ByVal ipipe As Integer, ByVal mdot As Double, Optional ByVal Re As Double = -1,
                              Optional ByVal ForceNewtonian As Boolean = False, Optional ByVal ReClearFluid As Single = -1, Optional ByVal StoreSavedPipeValue As Boolean = True, Optional ByVal RoughnessValueFeet As Single = -1) As Single

        ' Returns the Darcy friction factor times DesignFactor. Fixed formulas for four roughness
        ' types return first. A fast path using per-pipe mass-flow constants applies when
        ' TVSimpleType is nonzero and roughness is user-specified. Any other case falls to a
        ' Colebrook-form iteration on Reynolds number.
        Dim Re3 As Single
        Dim fTurb As Single
        Dim deltax As Double
        Dim Transition As Integer
        Dim Re2 As Single
        Dim iterateCounts As Integer
        Dim Precision As Single
        Dim e0 As Single
        Dim gerr As Single
        Dim fold As Single
        Dim fold2 As Single
        Dim fTrans2 As Single
        Dim Check As Single
        Dim vtemp1 As Single

        Const CrossoverRe As Single = 20000  'value of Re where the smooth turbulent line changes
        ' 64 is the coefficient of the laminar law f = 64/Re.
        Const LAMINAR_KINEMATIC_VIS_FACT As Single = 64
        ' Because this constant is 0, the Select below takes Case 0.
        Const FrictionFactorMethod As Integer = 0

        ' In this demo mode the factor depends only on the pipe index. For example, pipe 7 gives 7
        ' Mod 5 = 2 and 0.02 * 3 + 0.02 = 0.08; values range from 0.04 to 0.12.
        If DemoType = CompMode.dem05 Then
            Return 0.02 * (5 - ipipe Mod 5) + 0.02
        End If

        Dim mdotTrans As Single
        Dim ReTrans As Single
        Dim eps_min As Single = 0.0000000001

        ' An Re of exactly 0 returns 64 / 1e-10 = 6.4e11, a very large finite factor, instead of
        ' dividing by zero.
        If Re = 0 Then
            Return LAMINAR_KINEMATIC_VIS_FACT / eps_min
        End If

        ' A negative Re only trips a debug assertion; execution continues, and the fixed path
        ' later uses Abs(Re).
        If Re < 0 Then Debug.Assert(False)

        Dim IDinches As Single   'internal variable for pipe ID
        Dim itmaxkin As Long
        Dim EPS As Double

        Select Case FrictionFactorMethod
            Case 0
                Select Case PipeObj(ipipe).RoughnessTypeSelect(diaChangeEnum.diaSolver)
                    Case Pipe_Cls.RoughnessTypeEnum.Colebrook_relative_roughness
                        ' For the relative-roughness type the stored roughness value is returned
                        ' directly as the factor, scaled by DesignFactor.
                        Return PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver) * PipeObj(ipipe).RoughnessSelect(diaChangeEnum.diaSolver)
                    Case Pipe_Cls.RoughnessTypeEnum.Laminar
                        Return 0 'set to 0 there is no roughness
                    Case Pipe_Cls.RoughnessTypeEnum.Hazen
                        With PipeObj(ipipe)
                            ' Hazen form f = 0.032 / ID^(1/3) with ID in inches. For example, a 1
                            ' ft ID is 12 in, and 0.032 / 2.289 ≈ 0.0140 before DesignFactor.
                            IDinches = .IDFeet(diaChangeEnum.diaSolverReduced) * 12
                            Return .DesignFactor(diaChangeEnum.diaSolver) * 0.032 / IDinches ^ (1 / 3)
                        End With
                    Case Pipe_Cls.RoughnessTypeEnum.Isothermal  'Isothermal compressible transition
                        Dim Deln As Single
                        Dim VolumeFlow As Single
                        With PipeObj(ipipe)
                            ' Isothermal form: the pipe flow is converted with the scfh factor,
                            ' and f varies as (ID / (flow * Deln))^0.1461.
                            VolumeFlow = .OutputFlowPipe * Units_Mod.Convert_from_lbm_s("scfh", -1, -1, -1)
                            Deln = 0.0685486123 / .OutputRg(1)
                            Return .DesignFactor(diaChangeEnum.diaSolver) * 0.1225 * (.IDFeet(diaChangeEnum.diaSolverReduced) / VolumeFlow / Deln) ^ 0.1461
                        End With
                End Select
            Case 6
                Select Case PipeObj(ipipe).RoughnessTypeSelect(diaChangeEnum.diaSolver)
                    Case Pipe_Cls.RoughnessTypeEnum.Laminar
                        Return 0
                End Select
                Return PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver) * Solver3.fNSLScaleUp(ipipe, mdot)
        End Select

        If TVSimpleType <> 0 AndAlso PipeObj(ipipe).RoughnessTypeSelect(diaChangeEnum.diaSolver) = Pipe_Cls.RoughnessTypeEnum.UserSpecified Then

            mdot = Math.Abs(mdot)
            ' A positive ReClearFluid turns a Reynolds number into mass flow as Re *
            ' ReynoldsConstant, the same scale the transition mass-flow limits use.
            If ReClearFluid > 0 Then
                mdot = ReClearFluid * PipeObj(ipipe).ReynoldsConstant
            End If

            Dim ftrans1 As Single
            Dim IDFt2 As Single

            With PipeObj(ipipe)
                Select Case mdot
                    ' Laminar: with mdot = Re * ReynoldsConstant, 64 * ReynoldsConstant / mdot
                    ' equals 64/Re; for example, Re 1000 gives 0.064.
                    Case Is < .TransLaminar_MassFlow
                        Return LAMINAR_KINEMATIC_VIS_FACT * .ReynoldsConstant / mdot * PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver)
                    Case Is < .TransTurbulent_MassFlow
                        'Function that is a straight line between the low and high transition values
                        If ReClearFluid > 0 Then
                            fold = LAMINAR_KINEMATIC_VIS_FACT / ComponentData.SystemData.ReTransLam
                            fTrans2 = f_factor(.PipeIndex, .TransTurbulent_MassFlow, ForceNewtonian:=True, StoreSavedPipeValue:=False)
                            Check = (fTrans2 - fold) / (.TransTurbulent_MassFlow - .TransLaminar_MassFlow)
                            vtemp1 = fold - Check * .TransLaminar_MassFlow
                            ftrans1 = vtemp1 + mdot * Check
                        Else
                            ftrans1 = .Colebrook_Trans_Intercept + .Colebrook_Trans_Slope * mdot
                        End If

                    Case Else  'Fully turbulent
                        ' IDFt2 is the ratio of the supplied relative roughness to the stored
                        ' RelativeRoughness, so multiplying the stored roughness terms by it
                        ' substitutes the supplied roughness. For example, 0.0002 ft in a 0.5 ft
                        ' pipe gives 0.0004, and against a stored 0.0002 that makes IDFt2 = 2. A
                        ' value of 1 keeps the stored roughness.
                        If RoughnessValueFeet > 0 Then
                            EPS = RoughnessValueFeet / CSng(PipeObj(ipipe).IDFeet(diaChangeEnum.diaSolverReduced))
                            IDFt2 = EPS / PipeObj(ipipe).RelativeRoughness
                        Else
                            IDFt2 = 1
                        End If

                        ' An explicit approximation gives the starting estimate for the iteration
                        ' below.
                        Select Case TVSimpleType
                            Case TVSimpleTypeEnum.ModifiedSwamee_Fast_Method
                                fTurb = (.SwameeConstant_A / System.Math.Log10(.SwameeConstant_B * IDFt2 * 3.7 + .SwameeConstant_C / mdot ^ 0.9)) ^ 2
                            Case TVSimpleTypeEnum.Swamee_Fast_Method
                                fTurb = (.SwameeConstant_A / System.Math.Log10(.SwameeConstant_B * IDFt2 + .SwameeConstant_C / mdot ^ 0.9)) ^ 2
                            Case TVSimpleTypeEnum.Haaland_Fast_Method, TVSimpleTypeEnum.Haaland_Newton
                                fTurb = (.HaalandConstant_A / System.Math.Log10(.HaalandConstant_B * IDFt2 ^ 1.11 + .HaalandConstant_C / mdot)) ^ 2
                        End Select

                        itmaxkin = 20
                        iterateCounts = 0
                        ' CTerm is ColebrookConstant_C divided by mass flow, the
                        ' Reynolds-dependent term written in mass-flow form.
                        Dim CTerm As Double = Convert.ToDouble(PipeObj(ipipe).ColebrookConstant_C) / mdot
                        ' Newton's method on x = 1/sqrt(f) solves x + 2 log10(B + C x) = 0, with
                        ' derivative 1 + 2C / (ln10 (B + C x)). The loop stops when a step moves x
                        ' by less than 1e-8 or when AutoDetectCount is exceeded, and f is then
                        ' 1/x².
                        If TVSimpleType = TVSimpleTypeEnum.Haaland_Newton Then
                            'Newton method on the Colebrook equation
                            Dim x_old As Double = 1 / System.Math.Sqrt(Convert.ToDouble(fTurb))
                            Dim Der As Double
                            Dim DerSlope As Double
                            Dim BTerm As Double = Convert.ToDouble(.ColebrookConstant_B) * Convert.ToDouble(IDFt2)
                            Dim TwoCTerm As Double = 2 * Convert.ToDouble(CTerm)
                            Dim BTermLn10 As Double = BTerm * 2.302585
                            Dim CTermLn10 As Double = Convert.ToDouble(CTerm) * 2.302585
                            Dim kAutoDetect As Double = 0.00000001

                            Do Until Math.Abs(x_old - deltax) < kAutoDetect Or iterateCounts > AutoDetectCount
                                deltax = x_old
                                Der = deltax + 2 * System.Math.Log10(BTerm + CTerm * deltax)
                                DerSlope = 1 + TwoCTerm / (BTermLn10 + CTermLn10 * deltax)
                                x_old = deltax - Der / DerSlope
                                iterateCounts += 1
                            Loop
                            ftrans1 = Convert.ToSingle((1 / deltax) ^ 2)

                            ' More than 20 iterations sets the convergence error and writes the
                            ' log, even when the loop did finish within its tolerance.
                            If iterateCounts > itmaxkin Then
                                SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
                                WriteLog()
                            End If
                        Else
                            ' Fixed-point iteration stops when the relative change in f falls
                            ' below 0.001. Starting e0 at 1 guarantees at least one pass.
                            Precision = 0.001
                            e0 = 1

                            Do Until System.Math.Abs(e0) < Precision Or iterateCounts > AutoDetectCount
                                fold2 = fTurb
                                If TVSimpleType = TVSimpleTypeEnum.ModifiedSwamee_Fast_Method Then
                                    fTurb = (1 / (1.14 - 2 * System.Math.Log10(PipeObj(ipipe).RelativeRoughness * IDFt2 + 9.35 * PipeObj(ipipe).ReynoldsConstant / (mdot * System.Math.Sqrt(fTurb))))) ^ 2
                                Else
                                    fTurb = (PipeObj(ipipe).ColebrookConstant_A / System.Math.Log10(PipeObj(ipipe).ColebrookConstant_B * IDFt2 + CTerm / System.Math.Sqrt(fTurb))) ^ 2
                                End If

                                e0 = (fTurb - fold2) / fTurb
                                iterateCounts += 1
                            Loop
                            ftrans1 = fTurb
                            ' The error flag is set past 20 iterations, while the log is written
                            ' only past AutoDetectCount.
                            If iterateCounts > itmaxkin Then
                                SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
                            End If
                            If iterateCounts > AutoDetectCount Then
                                WriteLog()
                            End If
                        End If
                End Select
            End With

            ' Coil factor, applied only above laminar flow. For example,
            ' mdot/ReynoldsConstant·Coil_D_Ratio² = 1000 multiplies f by 1000^0.05 ≈ 1.41.
            If PipeObj(ipipe).Geometry = Pipe_Cls.PipeGeometryEnum.PG_CoiledPipe And mdot > PipeObj(ipipe).TransLaminar_MassFlow Then
                ftrans1 = ftrans1 * (mdot / PipeObj(ipipe).ReynoldsConstant * PipeObj(ipipe).Coil_D_Ratio ^ 2) ^ 0.05  'Multiply by a factor for coiled tubes
            End If

            ' DesignFactor is applied last, after any transition, turbulent or coil adjustment.
            Return ftrans1 * PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver)

        Else
            'Normal Fixed friction factor
            mdotTrans = ComponentData.SystemData.ReTransTurb  'Typical = 4000 for incompressible flow
            ' mdotTrans here holds the turbulent-transition Reynolds number and ReTrans the
            ' laminar limit, both read from system data.
            ReTrans = ComponentData.SystemData.ReTransLam  '2300
            Re2 = System.Math.Abs(Re)

            Transition = False  'note: this is for turbulent transition (not laminar)

            ' Laminar: for example, Re 1600 gives 64 / 1600 = 0.04 before DesignFactor; it returns
            ' without touching PreviousFfactor.
            If Re2 < ReTrans Then  'Laminar case
                f_factor = LAMINAR_KINEMATIC_VIS_FACT / Re2 * PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver)
                Exit Function
            End If

            ' In the transition band the actual Re is kept in Re3, and the turbulent iteration
            ' runs at the band's upper limit for later interpolation.
            If Re2 < mdotTrans Then  'Transitional fluid condition
                Re3 = Re2             'Save Re for transition interpolation
                Re2 = mdotTrans
                Transition = True
            End If

            'fixed roughness solver
            With PipeObj(ipipe)
                Select Case .RoughnessTypeSelect(diaChangeEnum.diaSolver)
                    Case Pipe_Cls.RoughnessTypeEnum.Smooth
                        ' Alternate smooth-pipe power laws are chosen by signed Re against the
                        ' crossover and scaled by the input DesignFactor. For example, Re 50000
                        ' gives 0.184 / 8.71 ≈ 0.0211, and Re 10000 gives 0.3164 / 10 = 0.0316.
                        If UseAlternateSmoothFriction Then
                            If Re > CrossoverRe Then
                                Return .DesignFactor(diaChangeEnum.diaInput) * 0.184 / Re2 ^ 0.2
                            Else
                                Return .DesignFactor(diaChangeEnum.diaInput) * 0.3164 / Re2 ^ 0.25
                            End If
                        End If
                End Select

                If RoughnessValueFeet > 0 Then
                    EPS = RoughnessValueFeet / .IDFeet(diaChangeEnum.diaSolverReduced)
                Else
                    EPS = .eps(diaChangeEnum.diaSolver) / .IDFeet(diaChangeEnum.diaSolverReduced)
                End If

                ' The iteration starts warm from the last stored factor when storing is enabled.
                ' Otherwise it starts from an explicit log10-based estimate (Math.Log / 2.302585
                ' is log10).
                If .PreviousFfactor > 0 And StoreSavedPipeValue Then
                    fold = .PreviousFfactor
                Else
                    fold = 0.25 / (Math.Log(EPS + 5.74 / Re2 ^ 0.9) / 2.302585) ^ 2
                End If

                itmaxkin = 20
                iterateCounts = 0
                Precision = 0.001
                gerr = 1

                ' The iteration applies f = 1 / (1.14 - 2 log10(EPS + 9.35 / (Re sqrt f)))² until
                ' the relative change falls below 0.001 or AutoDetectCount is exceeded.
                Do Until Math.Abs(gerr) < Precision Or iterateCounts > AutoDetectCount
                    fold2 = fold
                    If RoughnessValueFeet > 0 Then
                        EPS = RoughnessValueFeet / CSng(.IDFeet(diaChangeEnum.diaSolverReduced))
                    Else
                        EPS = .eps(diaChangeEnum.diaSolver) / CSng(.IDFeet(diaChangeEnum.diaSolverReduced))
                    End If

                    vtemp1 = EPS + 9.35 / (Re2 * System.Math.Sqrt(fold))
                    fold = 1 / (1.14 - 2 * Math.Log(vtemp1) / 2.302585) ^ 2

                    gerr = (fold - fold2) / fold  'error in f-factor estimates
                    iterateCounts += 1
                Loop
                If iterateCounts > itmaxkin Then
                    SolverError = SolverErrorEnum.FRICTION_FACTOR_CONVERGENCE_ERROR
                End If
            End With

            ' The factor is interpolated at the real Re between 64/ReTrans at ReTrans and the
            ' turbulent value at the upper limit. For example, 0.0278 at 2300 and 0.040 at 4000
            ' give about 0.0339 at 3150.
            If Transition Then 'Interpolate ff in Transition range (linear);  Re2 has been changed in this case
                fold = Interpolate_Y(Re3, ReTrans, mdotTrans, LAMINAR_KINEMATIC_VIS_FACT / ReTrans, fold)
            End If

            ' The coil factor uses Re2, which in transition has been raised to the upper limit.
            ' For example, Re 10000 with Coil_D_Ratio 0.1 gives 100^0.05 ≈ 1.26.
            If PipeObj(ipipe).Geometry = Pipe_Cls.PipeGeometryEnum.PG_CoiledPipe And Re2 > ReTrans Then
                fold = fold * (Re2 * PipeObj(ipipe).Coil_D_Ratio ^ 2) ^ 0.05  'Multiply by a factor for coiled tubes
            End If

            ' The stored value includes the transition and coil adjustments but not DesignFactor,
            ' and it seeds the next call's iteration.
            If StoreSavedPipeValue Then
                PipeObj(ipipe).PreviousFfactor = fold
            End If

            If iterateCounts > AutoDetectCount Then
                WriteLog()
            End If

            f_factor = fold * PipeObj(ipipe).DesignFactor(diaChangeEnum.diaSolver)
        End If

    End Function

End Module
