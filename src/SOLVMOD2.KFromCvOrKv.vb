' Turns a valve junction's Cv or Kv rating into the K-factor the flow solver uses. It finds the
' downstream pressure the valve would give at a known mass flow, then expresses the pressure drop
' as a K based on the connected pipe's dynamic pressure. K_From_Cv_Or_Kv_Arrow reads pressures
' from the pipes on each side, or from the junction itself, and picks Cv, Xt, FP, FD, FL and
' inside diameter by valve type. It then solves for the downstream pressure: a damped Newton
' iteration in turbulent flow, or a square-root form otherwise, switching between them on the
' value from ReynoldsValve. Get_Cv_BalancedReliefValve supplies pressure-dependent Cv for balanced
' relief valves. CalcDownStream_Pressure_NonTurb and GetFR_FromCvXtAndValveRe repeat the
' non-turbulent correction as stand-alone functions, and results are written back into the shared
' JctObj entries.
Partial Module SOLVMOD2

    ''' <summary>
    ''' Returns K for the valve at JctIndex carrying mdot. Zero flow returns 0 at once. A negative
    ''' mdot swaps which side is upstream. Every GoTo L18 exit leaves the return value unassigned,
    ''' so VB returns 0.0 for those cases as well.
    ''' </summary>
    Friend Function K_From_Cv_Or_Kv_Arrow(ByVal JctIndex As Integer, ByVal mdot As Double) As Single

        '**********************************************************************
        'Returns the k-factor for Control Valves, Check Valves and Relief Valves.

        'If upstream flows into the junction, then the returned pressure drop across
        'the valve will be based in upstream properties and the downstream pressure.
        'The pressure drop is (Pup - Pdown)
        '*****************************************************************************

        Dim P_Up As Double
        Dim P_DownStrm As Double    'Pressure from the pipe downstream from the junction
        Dim P_Av As Double
        Dim P_Down As Double
        Dim T_Av As Double
        Dim T0_Up As Double
        Dim gamma As Double
        Dim LineIndexUpstrm As Integer
        Dim PipeDownNum As Integer
        Dim Cv As Double
        Dim Value As Double
        Dim XTP As Double
        ' Starts False on every path below. It becomes True only inside the non-turbulent solves,
        ' when no positive downstream pressure exists, and it then skips the downstream property
        ' update.
        Dim DownPressureZero As Boolean
        Dim CF_Temp As Double
        Dim localL, LM, Lmu, bmu As Double
        Dim Term, Term2 As Double
        Dim Pd, LastP As Double
        Dim Rho_Up As Double
        Dim XtEqnConst, XtEqnEndP, XtEqnSub, XtEqnSubSqr As Double
        Dim lastpr, ConvTol, TopEat, mdotSqr As Double
        Dim tottime, itime As Long
        Dim ValvePipeIndex As Integer
        Dim EndPoint As Integer
        Dim M_Dwn, Z_Dwn, H_Dwn, Gamma_Dwn, T_Down, T0_Dwn As Double
        Dim PrDrop As Double
        Dim PipeIndex As Integer
        Dim ValveFP, ValveFD, ValveFL As Single
        Dim ValveIDInch As Single
        Dim FReq As Single = 0.0F
        Dim ReV, ReVCheck As Single
        Dim F_Ratio, ViscFactor, GasRho, localF As Single
        Dim Term1 As Double
        Dim PassCount As Integer
        Dim CvB As Double, CvA As Double
        Dim XtA As Double, XtB As Double
        Dim CvCalc, XtCalc, lastCvDiff, CvIncrement As Double
        Dim DerivFactor, DerivSum1, DerivSum2, DerivSum3, DerivMult, DerivDenom As Double
        ' Counts entries into L1 (variable Cv) and L10. It bounds the cycles L1→L13→L1 and
        ' L13→L11→L1, which otherwise have no fixed end.
        Dim cnt As Integer = 0
        ' Stays True except for unbalanced POP_TYPE relief valves whose Cv is read from the relief
        ' curve. False sends the solve through the loops that re-evaluate Cv at each trial
        ' downstream pressure.
        Dim FixedCv As Boolean = True

        With GlobalDeclarations.JctObj(JctIndex)
            ' Returning early here also keeps the mdot squared divisors at the end from being
            ' zero.
            If mdot = 0.0# Then
                K_From_Cv_Or_Kv_Arrow = 0.0F
                Exit Function
            End If
            ' Flow along the junction arrow, so PipeIndex(1) is upstream and the downstream
            ' pressure comes from the other side.
            If mdot > 0.0# Then
                'set up for standard arrow flow direction
                LineIndexUpstrm = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                ' EN14918 relief valves take the downstream pressure from P_Exit rather than from
                ' a pipe, and use it as both the stagnation and the static value.
                If ReliefValveType(JctIndex) = ReliefValveTypes.EN14918 Then
                    DownPressureZero = False
                    P_DownStrm = P_Exit(JctIndex)
                    P_Down = P_DownStrm
                Else
                    If .NumberOfPipes = 2 Then
                        DownPressureZero = False
                        PipeDownNum = GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)
                        EndPoint = FindPipeEndpoint(PipeDownNum, JctIndex)
                        P_DownStrm = PipeObj(PipeDownNum).OutputPressureStag(EndPoint)
                        ' P_DownStrm is the stagnation value used in the final K. P_Down is the
                        ' static value that seeds the solve and is then replaced by its result.
                        P_Down = PStatic(PipeDownNum, P_DownStrm, PipeObj(PipeDownNum).OutputMachNumber(EndPoint), PipeObj(PipeDownNum).OutputGamma(EndPoint), PipeObj(PipeDownNum).OutputRg(EndPoint), PipeObj(PipeDownNum).OutputTemperatureStag(EndPoint), PipeObj(PipeDownNum).OutputTemperatureStatic(EndPoint), -1)
                    Else
                        'There is no Dwn stream pipe
                        DownPressureZero = False
                        ' With a single pipe there is no downstream pipe, so the junction's own
                        ' stagnation pressure serves as both downstream values.
                        P_DownStrm = .OutputPressureStag
                        P_Down = P_DownStrm
                    End If
                End If

                If P_DownStrm = 0.0# Then GoTo L18
                EndPoint = FindPipeEndpoint(LineIndexUpstrm, JctIndex)
                P_Up = PipeObj(LineIndexUpstrm).OutputPressureStag(EndPoint)
                ' P_Av and T_Av receive the static upstream pressure and temperature. All the
                ' valve equations below use P_Av, not P_Up, as the inlet pressure.
                Call GetPandTStatic(LineIndexUpstrm, P_Up, PipeObj(LineIndexUpstrm).OutputTemperatureStag(EndPoint), PipeObj(LineIndexUpstrm).OutputMachNumber(EndPoint), PipeObj(LineIndexUpstrm).OutputGamma(EndPoint), PipeObj(LineIndexUpstrm).OutputRg(EndPoint), P_Av, T_Av, -1)
                Rho_Up = DensityFromPT(LineIndexUpstrm, EndPoint)

                ' gamma is the upstream OutputGamma divided by 1.4, e.g. 1.3 gives about 0.929. It
                ' multiplies XTP wherever the choke limit gamma*XTP appears.
                gamma = (PipeObj(LineIndexUpstrm).OutputGamma(EndPoint) / 1.4)
                If P_Up = 0.0# Then GoTo L18

            Else
                'set up for reversed arrow flow direction
                PipeDownNum = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                DownPressureZero = False
                If .NumberOfPipes = 2 Then
                    LineIndexUpstrm = GlobalDeclarations.JctObj(JctIndex).PipeIndex(2)
                    EndPoint = FindPipeEndpoint(LineIndexUpstrm, JctIndex)
                    P_Up = PipeObj(LineIndexUpstrm).OutputPressureStag(EndPoint)
                    Rho_Up = DensityFromPT(LineIndexUpstrm, EndPoint)
                    T0_Up = PipeObj(LineIndexUpstrm).OutputTemperatureStag(EndPoint)
                    Call GetPandTStatic(LineIndexUpstrm, P_Up, T0_Up, PipeObj(LineIndexUpstrm).OutputMachNumber(EndPoint), PipeObj(LineIndexUpstrm).OutputGamma(EndPoint), PipeObj(LineIndexUpstrm).OutputRg(EndPoint), P_Av, T_Av, -1)
                    gamma = (PipeObj(LineIndexUpstrm).OutputGamma(EndPoint) / 1.4)
                Else
                    'In this case there is no second pipe at the junction
                    PipeDownNum = GlobalDeclarations.JctObj(JctIndex).PipeIndex(1)
                    ' With no second pipe the upstream state is the junction's stored stagnation
                    ' state, with static taken equal to stagnation. LineIndexUpstrm = 0 marks this
                    ' case for the density and diameter choices below.
                    P_Up = .OutputPressureStag
                    P_Av = P_Up
                    LineIndexUpstrm = 0
                    T0_Up = .OutputTemperatureStag
                    T_Av = T0_Up
                End If
                If P_Up = 0.0# Then GoTo L18
                EndPoint = FindPipeEndpoint(PipeDownNum, JctIndex)
                P_DownStrm = PipeObj(PipeDownNum).OutputPressureStag(EndPoint)
                P_Down = PStatic(PipeDownNum, P_DownStrm, PipeObj(PipeDownNum).OutputMachNumber(EndPoint), PipeObj(PipeDownNum).OutputGamma(EndPoint), PipeObj(PipeDownNum).OutputRg(EndPoint), PipeObj(PipeDownNum).OutputTemperatureStag(EndPoint), PipeObj(PipeDownNum).OutputTemperatureStatic(EndPoint), -1)
                If P_DownStrm = 0.0# Then GoTo L18
                If LineIndexUpstrm > 0 Then
                    EndPoint = FindPipeEndpoint(LineIndexUpstrm, JctIndex)
                    Rho_Up = DensityFromPT(LineIndexUpstrm, EndPoint)
                Else
                    'Density of the only pipe in the system
                    EndPoint = FindPipeEndpoint(PipeDownNum, JctIndex)
                    ' No upstream pipe exists, so density is evaluated with the downstream pipe's
                    ' fluid at the upstream P and T, and gamma is also read there. An
                    ' STMCALC_ERROR from rho aborts with K = 0.
                    Rho_Up = rho(PipeDownNum, P_Av, T_Av, -1, -1)
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then GoTo L18
                    gamma = (PipeObj(PipeDownNum).OutputGamma(EndPoint) / 1.4)
                End If
            End If

            Select Case .JctType
                Case JunctionCommon.ValveTypes.VALVE_
                    If .JValve.LossType = ValveComponent.VALVELOSSTYPE.COEFFICIENTKV Then
                        ' A Kv rating is converted to Cv so every later equation works in Cv. In
                        ' both branches the solver loss value is scaled by LossMultiplierValue.
                        Value = .JValve.LossValue(diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                        Cv = Units_Mod.Kv_To_Cv(CSng(Value))
                    Else
                        Cv = .JValve.LossValue(diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                    End If
                    XTP = .JValve.XT(diaChangeEnum.diaSolver)
                    ValveFP = .JValve.FP
                    ValveFD = .JValve.FD
                    ValveFL = .JValve.FL * .JValve.FLMultiplier
                    ' When FP is not 1 the solver's Xtp value replaces XT in the choke and
                    ' expansion terms.
                    If ValveFP <> 1.0# Then
                        XTP = .JValve.XtpSolver
                    End If
                    ' The valve's own ID times its multiplier is used if set; otherwise the
                    ' upstream pipe's reduced ID, then the downstream pipe's. Dividing by
                    ' 0.08333333 scales by about 12, e.g. 0.5 gives 6.0. If no source applies,
                    ' ValveIDInch stays 0.
                    If .JValve.IDSolver > 0.0# Then
                        ValveIDInch = CSng((.JValve.IDSolver * .JValve.IDMultiplier) / 0.08333333)
                    Else
                        If LineIndexUpstrm > 0 Then
                            ValveIDInch = CSng(PipeObj(LineIndexUpstrm).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        ElseIf PipeDownNum > 0 Then
                            ValveIDInch = CSng(PipeObj(PipeDownNum).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        End If
                    End If

                ' Same pattern as a plain valve, but the base Xt comes from XtSolver.
                Case JunctionCommon.ValveTypes.CHECK_VALVE_
                    If .JCheckValve.LossType = ValveComponent.VALVELOSSTYPE.COEFFICIENTKV Then
                        Value = .JCheckValve.LossValue(diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                        Cv = Units_Mod.Kv_To_Cv(CSng(Value))
                    Else
                        Cv = .JCheckValve.LossValue(diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                    End If
                    XTP = .JCheckValve.XtSolver
                    ValveFP = .JCheckValve.FP
                    ValveFD = .JCheckValve.FD
                    ValveFL = .JCheckValve.FL * .JCheckValve.FLMultiplier
                    If ValveFP <> 1.0# Then
                        XTP = .JCheckValve.XtpSolver
                    End If
                    If .JCheckValve.IDSolver > 0.0# Then
                        ValveIDInch = CSng((.JCheckValve.IDSolver * .JCheckValve.IDMultiplier) / 0.08333333)
                    Else
                        If LineIndexUpstrm > 0 Then
                            ValveIDInch = CSng(PipeObj(LineIndexUpstrm).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        ElseIf PipeDownNum > 0 Then
                            ValveIDInch = CSng(PipeObj(PipeDownNum).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        End If
                    End If

                Case JunctionCommon.ValveTypes.RELIEF_VALVE_
                    'in both cases we need a cv at the actual mflow rate
                    Select Case .JReliefValve.LossType
                        Case ValveComponent.VALVELOSSTYPE.COEFFICIENTKV
                            Value = .JReliefValve.LossValue(diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                            Cv = Units_Mod.Kv_To_Cv(CSng(Value))
                        Case ValveComponent.VALVELOSSTYPE.COEFFICIENTCV, ValveComponent.VALVELOSSTYPE.COEFFICIENTK
                            ' A relief valve held in the CV_Locked state uses MaxCv times its
                            ' multiplier, with no pressure dependence.
                            If .SpecialCondition = SystemControlClass.RelockValveStateEnum.CV_Locked Then
                                Cv = .JReliefValve.MaxCv * .JReliefValve.LossMultiplierValue
                            Else
                                If .JReliefValve.Balanced Then
                                    Call Get_Cv_BalancedReliefValve(JctIndex, P_Av, Cv, CvB, CvA)
                                Else
                                    ' Only pop-type unbalanced valves get FixedCv = False. Their
                                    ' Cv is solved together with the downstream pressure further
                                    ' down.
                                    If .JReliefValve.ValveType = ValveComponent.ReliefValveValveType.POP_TYPE Then
                                        FixedCv = False
                                    Else
                                        FixedCv = True
                                    End If
                                    ' This first Cv is taken at the current static downstream
                                    ' pressure. For pop-type valves it is only a starting value,
                                    ' since L1 and L13 re-evaluate it.
                                    Call Get_Cv_UnBalancedReliefValve(JctIndex, P_Av, P_Down, Cv, CvB, CvA, False)
                                End If
                                Cv = Cv * .JReliefValve.LossMultiplierValue
                            End If
                        Case Else
                            Cv = .JReliefValve.LossValue(diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                    End Select

                    'then reset the cv value in the Relief Valve object
                    Call Get_Xt_From_Cv(JctIndex, Cv, XTP, XtA, XtB)
                    ' XTP now comes from Get_Xt_From_Cv for this Cv. Both values are stored on the
                    ' relief valve and its loss factor refreshed before the solve; they are stored
                    ' again after it.
                    .JReliefValve.VariableCvValue = CSng(Cv)
                    .JReliefValve.VariableXtValue = CSng(XTP)
                    Call .JReliefValve.UpdateLossFactor(diaChangeEnum.diaInput, True)

                    ValveFP = .JReliefValve.FP
                    ValveFD = .JReliefValve.FD
                    ValveFL = .JReliefValve.FL * .JReliefValve.FLMultiplier
                    ' The FP override is applied after Xt is derived from Cv, so a non-unity FP
                    ' always wins.
                    If ValveFP <> 1.0# Then
                        XTP = .JReliefValve.XtpSolver
                    End If
                    If .JReliefValve.IDSolver > 0.0# Then
                        ValveIDInch = CSng((.JReliefValve.IDSolver * .JReliefValve.IDMultiplier) / 0.08333333)
                    Else
                        If LineIndexUpstrm > 0 Then
                            ValveIDInch = CSng(PipeObj(LineIndexUpstrm).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        ElseIf PipeDownNum > 0 Then
                            ValveIDInch = CSng(PipeObj(PipeDownNum).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        End If
                    End If

                ' Control valves use their full-open rating and Xt. FD and FL are fixed at 1, and
                ' the valve ID is used without a multiplier.
                Case JunctionCommon.ValveTypes.CONTROL_VALVE_
                    If .JControlValve.LossType = ValveComponent.VALVELOSSTYPE.COEFFICIENTKV Then
                        Value = .JControlValve.FullOpenLoss
                        Cv = Units_Mod.Kv_To_Cv(CSng(Value))
                    Else
                        Cv = .JControlValve.FullOpenLoss
                    End If
                    XTP = .JControlValve.FullOpenXt
                    ValveFP = .JControlValve.FP
                    If ValveFP <> 1.0# Then
                        XTP = .JControlValve.XtpSolver
                    End If
                    ValveFD = 1.0F : ValveFL = 1.0F
                    If .JControlValve.IDSolver > 0.0# Then
                        ValveIDInch = CSng((.JControlValve.IDSolver) / 0.08333333)
                    Else
                        If LineIndexUpstrm > 0 Then
                            ValveIDInch = CSng(PipeObj(LineIndexUpstrm).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        ElseIf PipeDownNum > 0 Then
                            ValveIDInch = CSng(PipeObj(PipeDownNum).IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333)
                        End If
                    End If
            End Select

            ' CF_Temp scales Cv inside TopEat for both Newton solves.
            CF_Temp = 63.3

        End With

        ' A zero FL or FD is treated as 1, which keeps the 0.026 / ValveFL term finite.
        If ValveFL = 0.0# Then ValveFL = 1.0F
        If ValveFD = 0.0# Then ValveFD = 1.0F

        'Data for pipe downstream
        If PipeDownNum > 0 Then
            ' The downstream pipe is preferred as the valve-side pipe. Its OutputRg supplies
            ' GasRho in the non-turbulent branches.
            ValvePipeIndex = PipeDownNum
        Else
            ValvePipeIndex = LineIndexUpstrm
        End If

        ' Every path reaching here has left DownPressureZero False, so this block always runs.
        If Not DownPressureZero Then
            If FixedCv Then
                ' Fixed-Cv valves pass -1 to ReynoldsValve, while pop-type valves pass their
                ' current Cv.
                ReV = ReynoldsValve(JctIndex, mdot, -1)
            Else
                ReV = ReynoldsValve(JctIndex, mdot, Cv)
            End If
            ' Above 10000 the turbulent solve at L1 runs. At or below it, or if ReV is not a
            ' number, control goes to L10.
            If Not (ReV > 10000.0F) Then GoTo L10

L1:
            ' L1 is the turbulent branch. Only pop-type valves run the variable-Cv Newton here;
            ' fixed-Cv valves fall through to L4.
            If Not FixedCv Then
                cnt += 1
                ' After 100 entries the function gives up and returns 0, breaking any L1/L13
                ' cycle.
                If cnt > 100 Then
                    If EXE_Mode = False Then
                        Debug.Assert(False)
                    End If
                    GoTo L18
                End If
                tottime = 100000
                itime = 0
                lastpr = 1.0#
                ConvTol = 0.00001
                Pd = P_Down
                ' The start guess is the static downstream pressure when it lies in (0, P_Av];
                ' otherwise it is 90% of P_Av, e.g. P_Av = 200 gives 180.
                If P_Down <= 0.0# Or P_Down > P_Av Then
                    P_Down = P_Av * 0.9
                    Pd = P_Av * 0.9
                End If
                PassCount = 0
                ' The outer Do runs at most twice: the first pass, plus one restart when that pass
                ' fails.
                Do
                    PassCount += 1
                    'valve flow loop with the pressure dependent Cv of the relief valve
                    Do Until lastpr < ConvTol Or itime > tottime
                        itime += 1
                        LastP = Pd
                        ' Each iteration re-evaluates Cv at the trial Pd, together with its line
                        ' CvA + CvB*(P_Av - Pd), and re-derives Xt with XtA and XtB.
                        Call Get_Cv_UnBalancedReliefValve(JctIndex, P_Av, Pd, Cv, CvB, CvA, True)
                        Cv = Cv * GlobalDeclarations.JctObj(JctIndex).JReliefValve.LossMultiplierValue
                        Call Get_Xt_From_Cv(JctIndex, Cv, XTP, XtA, XtB)
                        ' The four coefficients expand (P_Av - Pd)*(1 - x/(3*gamma*XTP))^2 in
                        ' powers of Pd, with x = (P_Av - Pd)/P_Av. With gamma*XTP = 0.5, P_Av =
                        ' 100 and Pd = 80, the bracket is 20*(1 - 0.2/1.5)^2 ≈ 15.02.
                        XtEqnConst = 1.0# - 2.0# / (3.0# * gamma * XTP) + 1.0# / (3.0# * gamma * XTP) ^ 2.0#
                        XtEqnEndP = -1.0# + 4.0# / (3.0# * gamma * XTP) - 1.0# / (3.0# * (gamma * XTP) ^ 2.0#)
                        XtEqnSub = -2.0# / (3.0# * gamma * XTP * P_Av) + 1.0# / (3.0# * P_Av * (gamma * XTP) ^ 2.0#)
                        XtEqnSubSqr = -1.0# / (3.0# * gamma * XTP * P_Av) ^ 2.0#
                        ' At the solution, TopEat times that bracket equals (mdot*3600)^2, so Term
                        ' below is the residual driven to zero.
                        TopEat = Rho_Up * (Cv * CF_Temp * ValveFP) ^ 2.0#
                        mdotSqr = (mdot * 3600.0#) ^ 2.0#
                        Term = TopEat * (XtEqnConst * P_Av + XtEqnEndP * Pd + XtEqnSub * Pd ^ 2.0# + XtEqnSubSqr * Pd ^ 3.0#) - mdotSqr
                        ' Term2 is the analytic derivative of Term with respect to Pd. Unlike L4,
                        ' it includes how Cv changes through CvA and CvB and how Xt changes
                        ' through XtA and XtB, so it must be kept consistent with the line shapes
                        ' those helpers return.
                        DerivFactor = ValveFP ^ 2.0# * CF_Temp ^ 2.0# * (CvA + CvB * (P_Av - Pd)) * Rho_Up
                        DerivSum1 = XtA * (3.0# * CvA * (Pd + P_Av * (-1.0# + gamma * XtA)) + CvB * (P_Av - Pd) * (5.0# * Pd + P_Av * (-5.0# + 9.0# * gamma * XtA)))
                        DerivSum2 = 3.0# * (CvA + CvB * (P_Av - Pd)) * (CvA * (Pd + P_Av * (-1.0# + 2.0# * gamma * XtA)) + CvB * (P_Av - Pd) * (Pd + P_Av * (-1.0# + 6.0# * gamma * XtA))) * XtB
                        DerivSum3 = 3.0# * gamma * P_Av * (CvA + CvB * (P_Av - Pd)) ^ 2.0# * (CvA + 3.0# * CvB * (P_Av - Pd)) * XtB ^ 2.0#
                        DerivMult = Pd + P_Av * (-1.0# + 3.0# * gamma * (XtA + (CvA + CvB * P_Av - CvB * Pd) * XtB))
                        DerivDenom = 9.0# * gamma ^ 2.0# * P_Av ^ 2.0# * (XtA + (CvA + CvB * (P_Av - Pd)) * XtB) ^ 3.0#
                        Term2 = -1.0# * (DerivFactor * (DerivSum1 + DerivSum2 + DerivSum3) * DerivMult) / DerivDenom
                        'Calc new pressure using the base pressure and its damping value
                        Pd = Pd - Term / Term2
                        ' Only a tenth of each Newton step is taken. For example, LastP = 90 with
                        ' a full step to 80 gives 89, which trades speed for stability.
                        Pd = LastP + (Pd - LastP) * 0.1
                        ' The loop stops when the relative change falls below 1e-5, or after
                        ' 100000 iterations.
                        lastpr = Math.Abs((Pd - LastP) / LastP)
                    Loop
                    With GlobalDeclarations.JctObj(JctIndex).JReliefValve
                        ' Once the drop reaches the overpressure difference the valve is treated
                        ' as fully open: Cv becomes MaxCv/sqrt(DesignFactor), e.g. half of MaxCv
                        ' for DesignFactor 4, and the fixed-Cv solve at L4 finishes.
                        If P_Av - Pd >= .PrOverpressureDiff Then
                            Cv = .MaxCv / GlobalDeclarations.JctObj(JctIndex).DesignFactor ^ 0.5
                            Call Get_Xt_From_Cv(JctIndex, Cv, XTP, XtA, XtB)
                            GoTo L4
                        End If
                    End With
                    If PassCount <> 1 Then Exit Do
                    ' A restart from P_Av*SONIC_MACH_NUMBER happens only after the first pass, and
                    ' only when it ended at a non-positive Pd or ran out of iterations.
                    If Not (Pd <= 0.0# Or itime > tottime) Then Exit Do
                    itime = 0
                    Pd = P_Av * SONIC_MACH_NUMBER
                    lastpr = 1.0#
                Loop
                ' Running out of iterations only asserts in non-EXE mode. The last Pd is still
                ' used.
                If itime > tottime Then
                    If EXE_Mode = False Then Debug.Assert(False)
                End If
                P_Down = Pd
                PrDrop = (P_Av - P_Down) / P_Av
                ' The drop ratio is capped at the choke limit. For example, gamma*XTP = 0.5 with
                ' P_Av = 100 and Pd = 40 gives a ratio of 0.6, so P_Down becomes 50.
                If PrDrop > gamma * XTP Then P_Down = P_Av * (1.0# - gamma * XTP)
                ' With the solved Cv, a Reynolds value at or below 10000 sends the valve to the
                ' non-turbulent Cv search at L13.
                ReVCheck = ReynoldsValve(JctIndex, mdot, Cv)
                If ReVCheck <= 10000.0F Then GoTo L13
                GoTo L17
            End If

L4:
            ' L4 is the fixed-Cv turbulent solve. Cv and XTP do not change here, so the cubic's
            ' coefficients and TopEat are computed once, outside the loop.
            XtEqnConst = 1.0# - 2.0# / (3.0# * gamma * XTP) + 1.0# / (3.0# * gamma * XTP) ^ 2.0#
            XtEqnEndP = -1.0# + 4.0# / (3.0# * gamma * XTP) - 1.0# / (3.0# * (gamma * XTP) ^ 2.0#)
            XtEqnSub = -2.0# / (3.0# * gamma * XTP * P_Av) + 1.0# / (3.0# * P_Av * (gamma * XTP) ^ 2.0#)
            XtEqnSubSqr = -1.0# / (3.0# * gamma * XTP * P_Av) ^ 2.0#
            TopEat = Rho_Up * (Cv * CF_Temp * ValveFP) ^ 2.0#
            mdotSqr = (mdot * 3600.0#) ^ 2.0#
            tottime = 100000
            itime = 0
            lastpr = 1.0#
            ' This tolerance comes from solution data, unlike the fixed 1e-5 of the variable-Cv
            ' loop.
            ConvTol = ComponentData.SolutionData.KnownCvxTTurbulentTolerance
            Pd = P_Down
            If P_Down <= 0.0# Or P_Down > P_Av Then
                P_Down = P_Av * 0.9
                Pd = P_Av * 0.9
            End If
            PassCount = 0
            ' A closed valve goes straight to the choked pressure. Otherwise TopEat and Term2
            ' would be zero and the Newton step would divide by zero.
            If Cv = 0.0# Then
                P_Down = P_Av * (1.0# - gamma * XTP)
            Else
                Do
                    PassCount += 1
                    'Newton-Raphson loop for the turbulent pressure drop
                    Do Until lastpr < ConvTol Or itime > tottime
                        itime += 1
                        LastP = Pd
                        Term = TopEat * (XtEqnConst * P_Av + XtEqnEndP * Pd + XtEqnSub * Pd ^ 2.0# + XtEqnSubSqr * Pd ^ 3.0#) - mdotSqr
                        ' This is the plain derivative of the cubic, since Cv and XTP are
                        ' constants in this loop.
                        Term2 = TopEat * (XtEqnEndP + XtEqnSub * 2.0# * Pd + XtEqnSubSqr * 3.0# * Pd ^ 2.0#)
                        Pd = Pd - Term / Term2
                        Pd = LastP + (Pd - LastP) * 0.1
                        lastpr = Math.Abs((Pd - LastP) / LastP)
                    Loop
                    If PassCount <> 1 Then Exit Do
                    ' The restart also triggers when Pd lands at or below the choked pressure
                    ' P_Av*(1 - gamma*XTP), not only when it goes non-positive.
                    If Not (Pd <= P_Av * (1.0# - gamma * XTP) Or itime > tottime) Then Exit Do
                    itime = 0
                    Pd = P_Av * SONIC_MACH_NUMBER
                    lastpr = 1.0#
                Loop
                If itime > tottime Then
                    If EXE_Mode = False Then Debug.Assert(False)
                End If
                P_Down = Pd
                PrDrop = (P_Av - P_Down) / P_Av
                If PrDrop > gamma * XTP Then P_Down = P_Av * (1.0# - gamma * XTP)
            End If
            GoTo L17

L10:
            ' Unlike L1, exceeding 100 entries here only asserts and carries on.
            cnt += 1
            If cnt > 100 Then
                If EXE_Mode = False Then Debug.Assert(False)
            End If
            ' Pop-type valves need Cv and pressure found together, so they go to the L13 search
            ' instead of the fixed-Cv formula.
            If Not FixedCv Then GoTo L13

L11:
            'Non-turbulent flow
            localL = 645.0#
            LM = 13.7
            Lmu = 1.7
            bmu = 890.0#
            ' GasRho is derived from the valve-side pipe's OutputRg at its junction endpoint and
            ' divides T_Av in the pressure formula below.
            GasRho = CSng(1.9858532979618 / PipeObj(ValvePipeIndex).OutputRg(FindPipeEndpoint(ValvePipeIndex, JctIndex)))
            ' The split is at Cv/ID^2 > 0.016*645 = 10.32. For example, Cv 50 with ID 2 gives
            ' 12.5, so localF = 890/12.5^2 ≈ 5.70; Cv 20 with ID 2 gives 5, so localF = 1 +
            ' 1.7*5^(2/3) ≈ 5.97.
            If Cv / ValveIDInch ^ 2.0# > 0.016 * localL Then
                localF = CSng(bmu / (Cv / ValveIDInch ^ 2.0#) ^ 2.0#)
            Else
                localF = CSng(1.0# + Lmu * (Cv / ValveIDInch ^ 2.0#) ^ 0.6666666666666666)
            End If
            ' This ratio is capped at 1. For FL = 1, localF = 5.70 and ReV = 1000, the raw value
            ' is 0.026*sqrt(5700) ≈ 1.96, so it becomes 1.
            F_Ratio = CSng(0.026 / ValveFL * Math.Sqrt(localF * ReV))
            If F_Ratio > 1 Then F_Ratio = 1.0F
            ' log10(ReV/10000) is negative below 10000, so ViscFactor is below 1. In the example
            ' above it is 1 - 0.33/5.70^0.25 ≈ 0.79, and FReq takes the smaller of the two values.
            If ReV > 10.0F Then
                ViscFactor = CSng(1.0# + (0.33 * Math.Sqrt(ValveFL) / (localF ^ 0.25)) * CommonNumbers.log10(ReV / 10000.0F))
                FReq = CSng(CommonNumbers.Minimum(ViscFactor, F_Ratio))
            Else
                FReq = F_Ratio
            End If
            ' P_Down^2 = P_Av^2 - (T_Av/GasRho)*(mdot*3600/(Cv*LM*FReq))^2, so a larger flow or a
            ' smaller Cv or FReq lowers the downstream pressure.
            Term1 = P_Av ^ 2.0# - T_Av / GasRho * (mdot * 3600.0# / (Cv * LM * FReq)) ^ 2.0#
            If Term1 > 0.0# Then
                P_Down = Math.Sqrt(Term1)
            Else
                ' With no real root, the downstream pressure is zero. The final K then uses the
                ' full upstream pressure, and the property update is skipped.
                DownPressureZero = True
                P_Down = 0.0#
                P_DownStrm = 0.0#
            End If
            If P_Down = 0.0# Then
                DownPressureZero = True
                P_DownStrm = 0.0#
            End If
            ReVCheck = ReynoldsValve(JctIndex, mdot, Cv)
            ' If the Reynolds value for this Cv now exceeds 10000, the turbulent solve at L1 takes
            ' over.
            If ReVCheck > 10000.0F Then GoTo L1
            GoTo L17

L13:
            ' Reached only from paths where FixedCv is False. The search itself runs only for
            ' unbalanced relief valves.
            If GlobalDeclarations.JctObj(JctIndex).JctType = JunctionCommon.ValveTypes.RELIEF_VALVE_ AndAlso Not GlobalDeclarations.JctObj(JctIndex).JReliefValve.Balanced Then
                'Find the Cv of the unbalanced relief valve that matches the downstream pressure
                lastpr = 10000000000.0#
                lastCvDiff = lastpr
                ConvTol = 0.00001
                Cv = GlobalDeclarations.JctObj(JctIndex).JReliefValve.MaxCv
                CvIncrement = 0.001
                localL = 645.0#
                LM = 13.7
                Lmu = 1.7
                bmu = 890.0#
                GasRho = CSng(1.9858532979618 / PipeObj(ValvePipeIndex).OutputRg(FindPipeEndpoint(ValvePipeIndex, JctIndex)))
                Do Until lastpr < ConvTol Or CvIncrement < ConvTol * 0.01
                    ' This is the same correction as at L11, evaluated at the trial Cv. ReV keeps
                    ' the value computed before the search.
                    If Cv / ValveIDInch ^ 2.0# > 0.016 * localL Then
                        localF = CSng(bmu / (Cv / ValveIDInch ^ 2.0#) ^ 2.0#)
                    Else
                        localF = CSng(1.0# + Lmu * (Cv / ValveIDInch ^ 2.0#) ^ 0.6666666666666666)
                    End If
                    F_Ratio = CSng(0.026 / ValveFL * Math.Sqrt(localF * ReV))
                    If F_Ratio > 1 Then F_Ratio = 1.0F
                    If ReV > 10.0F Then
                        ViscFactor = CSng(1.0# + (0.33 * Math.Sqrt(ValveFL) / (localF ^ 0.25)) * CommonNumbers.log10(ReV / 10000.0F))
                        FReq = CSng(CommonNumbers.Minimum(ViscFactor, F_Ratio))
                    Else
                        FReq = F_Ratio
                    End If
                    Term1 = P_Av ^ 2.0# - T_Av / GasRho * (mdot * 3600.0# / (Cv * LM * FReq)) ^ 2.0#
                    If Term1 > 0.0# Then
                        P_Down = Math.Sqrt(Term1)
                    Else
                        DownPressureZero = True
                        P_Down = 0.0#
                        P_DownStrm = 0.0#
                    End If
                    ' CvCalc is the Cv the relief curve gives at the trial P_Down, scaled by the
                    ' same multiplier as Cv.
                    Call Get_Cv_UnBalancedReliefValve(JctIndex, P_Av, P_Down, CvCalc, 0, 0, False)
                    CvCalc = CvCalc * GlobalDeclarations.JctObj(JctIndex).JReliefValve.LossMultiplierValue
                    Call Get_Xt_From_Cv(JctIndex, CvCalc, XtCalc, 0, 0)
                    lastpr = Math.Abs(CvCalc - Cv)
                    ' When the mismatch grows, the last step is undone and the next step is a
                    ' tenth as large, e.g. 0.001 becomes 0.0001. Otherwise Cv keeps descending and
                    ' the best mismatch is recorded.
                    If lastpr > lastCvDiff Then
                        Cv = Cv + CvIncrement
                        CvIncrement = CvIncrement * 0.1
                        Cv = Cv - CvIncrement
                    Else
                        Cv = Cv - CvIncrement
                        LastP = P_Down
                        lastCvDiff = lastpr
                    End If
                Loop
                Call Get_Xt_From_Cv(JctIndex, Cv, XTP, XtA, XtB)
                ' If the curve asks for more than MaxCv, Cv is clamped to MaxCv and the pressure
                ' is recomputed at L11.
                If CvCalc > GlobalDeclarations.JctObj(JctIndex).JReliefValve.MaxCv Then
                    Cv = GlobalDeclarations.JctObj(JctIndex).JReliefValve.MaxCv
                    Call Get_Xt_From_Cv(JctIndex, Cv, XTP, XtA, XtB)
                    GoTo L11
                End If
                If P_Down = 0.0# Then
                    DownPressureZero = True
                    P_DownStrm = 0.0#
                End If
                ' Once Cv is settled, a Reynolds value above 10000 hands the valve back to L1.
                ReVCheck = ReynoldsValve(JctIndex, mdot, Cv)
                If ReVCheck > 10000.0F Then GoTo L1
            End If

L17:
        End If

        ' The valve-side pipe is picked again by the same rule, and its endpoint at this junction
        ' is located for the property update.
        If PipeDownNum > 0 Then
            ValvePipeIndex = PipeDownNum
        Else
            ValvePipeIndex = LineIndexUpstrm
        End If
        EndPoint = FindPipeEndpoint(ValvePipeIndex, JctIndex)

        ' Only when a positive downstream pressure exists: the downstream pipe's end state plus
        ' the solved P_Down are passed to CalcProp_Known_Ho_P.
        If Not DownPressureZero Then
            M_Dwn = PipeObj(ValvePipeIndex).OutputMachNumber(EndPoint)
            Z_Dwn = PipeObj(ValvePipeIndex).OutputZ(EndPoint)
            Gamma_Dwn = PipeObj(ValvePipeIndex).OutputGamma(EndPoint)

            H_Dwn = PipeObj(ValvePipeIndex).OutputEnthalpyStag(EndPoint)

            T0_Dwn = PipeObj(ValvePipeIndex).OutputTemperatureStag(EndPoint)

            ' Static downstream temperature is derived from the pipe's stagnation temperature and
            ' pressure, Mach number, gamma and Rg.
            T_Down = TStatic(ValvePipeIndex, T0_Dwn, PipeObj(ValvePipeIndex).OutputPressureStag(EndPoint), M_Dwn,
                             Gamma_Dwn, PipeObj(ValvePipeIndex).OutputRg(EndPoint), -1)

            'Calc properties of downstream flow coming into the junction
            Call CalcProp_Known_Ho_P(ValvePipeIndex, mdot, P_DownStrm, T0_Dwn, H_Dwn, P_Down, T_Down, M_Dwn, Z_Dwn, Gamma_Dwn)
        End If

        'Valve forward update
        Select Case JctObj(JctIndex).JctType
            ' FReq is set only in the non-turbulent branches, so a valve solved on a turbulent
            ' path stores FR = 0. Control valves store nothing here.
            Case JunctionCommon.ValveTypes.VALVE_
                JctObj(JctIndex).JValve.FR = FReq
                JctObj(JctIndex).JValve.ReV = ReV
            Case JunctionCommon.ValveTypes.CHECK_VALVE_
                JctObj(JctIndex).JCheckValve.FR = FReq
                JctObj(JctIndex).JCheckValve.ReV = ReV
            Case JunctionCommon.ValveTypes.RELIEF_VALVE_
                JctObj(JctIndex).JReliefValve.FR = FReq
                JctObj(JctIndex).JReliefValve.ReV = ReV
                ' The relief valve keeps the Cv and Xt the solve ended with, and its loss factor
                ' is rebuilt from them.
                JctObj(JctIndex).JReliefValve.VariableCvValue = CSng(Cv)
                JctObj(JctIndex).JReliefValve.VariableXtValue = CSng(XTP)
                Call JctObj(JctIndex).JReliefValve.UpdateLossFactor(diaChangeEnum.diaInput, True)
        End Select

        ' PipeIndexAndEndPointForJctKFactor chooses the pipe whose reduced area scales K.
        Call PipeIndexAndEndPointForJctKFactor(ValvePipeIndex, JctIndex, PipeIndex, EndPoint)

        ' K is the pressure drop divided by mdot^2/(2*Rho_Up*A^2), and then by a fixed constant,
        ' so doubling mdot quarters K. A zero downstream pressure uses the whole of P_Up as the
        ' drop.
        If P_DownStrm <= 0.0# Then
            K_From_Cv_Or_Kv_Arrow = CSng(2.0# * Rho_Up * PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) ^ 2.0# * P_Up / (mdot ^ 2.0#) / 0.0002158399718807119#)
        ElseIf P_DownStrm > P_Up Then
            ' A downstream pressure above upstream gives K = 0 rather than a negative K.
            K_From_Cv_Or_Kv_Arrow = 0.0F
        Else
            K_From_Cv_Or_Kv_Arrow = CSng(2.0# * Rho_Up * PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) ^ 2.0# * (P_Up - P_DownStrm) / (mdot ^ 2.0#) / 0.0002158399718807119#)
        End If

L18:
    End Function
    ''' <summary>
    ''' Returns the non-turbulent flow factor for a valve, by the same steps as the L11 branch, or 0
    ''' once the Reynolds value exceeds 10000.
    ''' </summary>
    Friend Function GetFR_FromCvXtAndValveRe(ByVal Cv As Double, _
                                       ByVal ValveReNumber As Double, ByVal ValveInnerDiameter_Inches As Double, _
                                       ByVal FL As Single) As Object
        Dim Relief_Valve_Crit_Pres_Ratio, F_Ratio, FD As Single
        Dim Pcv_D2 As Double = 645.0#
        Dim Lmu As Double = 1.7
        Dim Mu As Double = 890.0#

        If ValveReNumber > 10000.0# Then
            Return 0
        End If

        ' The split is at Cv/ID^2 > 10.32, as in the main solve. For example, Cv 20 with ID 2
        ' gives 5, which takes the second form, ≈ 5.97.
        If Cv / (ValveInnerDiameter_Inches ^ 2.0#) > 0.016 * Pcv_D2 Then
            'Critical sized ratio, Critical Allowed pressure ratio
            Relief_Valve_Crit_Pres_Ratio = CSng(Mu / (Cv / (ValveInnerDiameter_Inches ^ 2.0#)) ^ 2.0#)
        Else
            Relief_Valve_Crit_Pres_Ratio = CSng(1.0# + Lmu * (Cv / (ValveInnerDiameter_Inches ^ 2.0#)) ^ 0.6666666666666666)
        End If

        F_Ratio = CSng(0.026 / FL * Math.Sqrt(Relief_Valve_Crit_Pres_Ratio * ValveReNumber))

        If F_Ratio > 1 Then F_Ratio = 1.0F

        ' At Reynolds 10 or below only the capped ratio is used. Above that, the smaller of the
        ' ratio and the log-based factor is returned.
        If ValveReNumber > 10.0# Then
            FD = CSng(1.0# + (0.33 * Math.Sqrt(FL) / (Relief_Valve_Crit_Pres_Ratio ^ 0.25)) * CommonNumbers.log10(CSng(ValveReNumber / 10000.0#)))
            Return CommonNumbers.Minimum(FD, F_Ratio)
        Else
            Return F_Ratio
        End If
    End Function
    ''' <summary>
    ''' Static downstream pressure in non-turbulent flow, from inlet P1 and T1. The flow factor is
    ''' reduced by an expansion factor that itself depends on the first pressure estimate, and the
    ''' result is 0 when no real root exists.
    ''' </summary>
    Friend Function CalcDownStream_Pressure_NonTurb(ByRef Pipe As Integer, ByRef EndPoint As Integer, ByRef P1 As Double, ByRef T1 As Double, ByRef mdot As Double, ByRef Rev As Single, ByRef Cv As Double, ByRef ValveIDInch As Single, ByRef FL As Single, ByRef Fg As Double, ByRef XT As Double) As Double

        'Non-choking region calculations

        Dim localL As Double = 645.0
        Dim LM As Double = 13.7
        Dim Lmu As Double = 1.7
        Dim bmu As Double = 890.0
        Dim localF, Rho, Ch_factor, F_Ratio, ViscFactor As Single
        Dim ret, Term1, ExpFactor As Double

        ' Rho is derived from OutputRg at the given pipe end and divides T1 in both pressure
        ' formulas.
        Rho = CSng(1.9858532979618 / PipeObj(Pipe).OutputRg(EndPoint))

        If Cv / (ValveIDInch ^ 2.0#) > 0.016 * localL Then
            'Critical sized ratio, Critical Allowed pressure ratio
            localF = CSng(bmu / ((Cv / ValveIDInch ^ 2.0#) ^ 2.0#))
        Else
            localF = CSng(1.0# + Lmu * (Cv / ValveIDInch ^ 2.0#) ^ 0.6666666666666666)
        End If

        F_Ratio = CSng((0.026 / FL * Math.Sqrt(localF * Rev)))

        If F_Ratio > 1 Then F_Ratio = 1.0F

        If Rev > 10.0F Then
            ViscFactor = CSng(1.0# + (0.33 * Math.Sqrt(FL) / (localF ^ 0.25)) * CommonNumbers.log10(Rev / 10000.0F))
            Ch_factor = CSng(CommonNumbers.Minimum(ViscFactor, F_Ratio))
        Else
            Ch_factor = F_Ratio
        End If

        ' The expansion factor below needs the downstream pressure, so ret first holds it as
        ' given with no expansion factor.
        ret = CommonNumbers.Sqrt(P1 ^ 2.0# - T1 / Rho * (mdot * 3600.0# / (Cv * LM * Ch_factor)) ^ 2.0#)
        ' Between Reynolds 1000 and 10000 the expansion factor blends linearly from the
        ' low-Reynolds form to the Xt form. For example, P1 = 100, ret = 80 and Fg*XT = 0.5 give
        ' 0.866 and 0.867, and at Rev 5500 (ReFraction 0.5) the blend is about 0.866.
        If Rev >= 1000.0F And Rev < 10000.0F Then
            Dim ReFraction As Double = (Rev - 1000.0F) / 9000.0F
            Dim XtTerm As Double = 1.0# - (P1 - ret) / P1 / (3.0# * Fg * XT)
            Dim Blend As Double = ReFraction * (XtTerm - CommonNumbers.Sqrt(1.0# - (P1 - ret) / ret))
            ExpFactor = Blend + CommonNumbers.Sqrt(1.0# - (P1 - ret) / ret)
        ElseIf Rev < 1000.0F Then
            ' Below Reynolds 1000 only the low-Reynolds form sqrt(1 - (P1 - ret)/ret) is used. At
            ' 10000 and above the factor is 1.
            ExpFactor = CommonNumbers.Sqrt(1.0# - (P1 - ret) / ret)
        Else
            ExpFactor = 1.0#
        End If

        ' The expansion factor shrinks the effective flow capacity, so the final pressure is lower
        ' than the first estimate whenever ExpFactor < 1.
        Term1 = P1 ^ 2.0# - T1 / Rho * (mdot * 3600.0# / (Cv * LM * Ch_factor * ExpFactor)) ^ 2.0#

        ' A non-positive radicand means the flow cannot pass at any positive outlet pressure, so 0
        ' is returned.
        If Term1 > 0.0# Then
            ret = Math.Sqrt(Term1)
        Else
            ret = 0.0#
        End If

        CalcDownStream_Pressure_NonTurb = ret

    End Function
    ''' <summary>
    ''' Sets Cv for a balanced relief valve from the upstream static pressure. The line's slope and
    ''' intercept are handed back through CvB and CvA. Non-relief junctions leave every argument
    ''' untouched.
    ''' </summary>
    Friend Sub Get_Cv_BalancedReliefValve(ByRef JctIndex As Integer, _
                                          ByRef PStatic_Up As Double, ByRef Cv As Double, Optional ByRef CvB As Double = 0, Optional ByRef CvA As Double = 0)

        'Cv of a balanced relief valve from the static pressure upstream

        Dim JRV As ReliefValve
        Dim PipeIndex As Integer
        Dim EndPoint As Integer
        Dim X1 As Single
        Dim y1 As Single
        Dim x2 As Single
        Dim y2 As Single
        Dim pcvsTIndex As Integer
        Dim pcvsBIndex As Integer

        If JctObj(JctIndex).JctType = JunctionCommon.ValveTypes.RELIEF_VALVE_ Then
            JRV = JctObj(JctIndex).JReliefValve
            With JctObj(JctIndex)
                ' PipeIndexSigned(1) is tested by sign to choose between the first and second
                ' pipe.
                If .PipeIndexSigned(1) > 0 Then
                    PipeIndex = .PipeIndex(1)
                Else
                    PipeIndex = .PipeIndex(2)
                End If
            End With
            EndPoint = FindPipeEndpoint(PipeIndex, JctIndex)

            ' Above PrOverpressure the valve is fully open at MaxCv/sqrt(DesignFactor), e.g. half
            ' of MaxCv for DesignFactor 4. Below PrBlowdown it is closed, with Cv 0.
            If PStatic_Up > JRV.PrOverpressure Then
                Cv = (JRV.MaxCv) / JctObj(JctIndex).DesignFactor ^ 0.5
            ElseIf PStatic_Up < JRV.PrBlowdown Then
                Cv = 0.0#
            Else
                ' For the linear curve type, GetStraightLineEqn fits a line from these four
                ' values. Cv is that line at PStatic_Up, divided by sqrt(DesignFactor) as in the
                ' fully open case.
                If JRV.VariableDataType = 0 Then 'linear curve
                    X1 = CSng(0.0#)
                    y1 = JRV.MaxCv
                    x2 = JRV.PrBlowdown
                    y2 = JRV.PrOverpressure
                    Call GetStraightLineEqn(x2, X1, y2, y1, CvB, CvA)
                    Cv = (PStatic_Up * CvB + CvA) / JctObj(JctIndex).DesignFactor ^ 0.5
                Else 'Raw Data
                    ' Raw data is interpolated between the two points bracketing PStatic_Up. An
                    ' empty data set leaves Cv at whatever the caller passed in.
                    If JRV.RawDataSetCv.NumDataPoints <> 0 Then
                        JctObj(JctIndex).JReliefValve.RawDataSetCv.GetDataPointsForInterpolation(CSng(PStatic_Up), pcvsBIndex, pcvsTIndex, 1, False, False)
                        x2 = JRV.RawDataSetCv.XValue(pcvsBIndex)
                        y2 = JRV.RawDataSetCv.YValue(pcvsBIndex, 1)
                        Dim px1 As Single = JRV.RawDataSetCv.XValue(pcvsTIndex)
                        Dim py1 As Single = JRV.RawDataSetCv.YValue(pcvsTIndex, 1)
                        Call GetStraightLineEqn(x2, y2, px1, py1, CvB, CvA)
                        Cv = (CvB * PStatic_Up + CvA) / JctObj(JctIndex).DesignFactor ^ 0.5
                    End If
                End If
            End If
            ' This only releases the local reference; the valve stays in JctObj.
            JRV = Nothing
        End If

    End Sub

End Module
