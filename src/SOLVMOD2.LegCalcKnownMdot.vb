Option Strict Off
Option Explicit On

Imports System.Math

Partial Module SOLVMOD2

    ''' <summary>
    ''' Walks a gas leg with a known mass flow from its upstream junction, pipe by pipe, and
    ''' returns the stagnation pressure reached at the downstream end of the leg in PoOut.
    ''' Junction losses come from KJct, each pipe is solved by the pipe routine of the solution
    ''' method (LegCalcKnownMdot_Adiabatic, _Isothermal or _dxdM_Hybrid), and the results are
    ''' stored at both pipe ends and at the junctions inside the leg.
    ''' ChokeFlag comes back True when a pipe reaches the choking Mach number (MachChoke of sonic)
    ''' or the pressure is used up; the walk stops there, PoOut holds the stagnation pressure at
    ''' that pipe's outlet, and LimitPipe the pipe. Otherwise LimitPipe comes back 0.
    ''' On entry LimitPipe 0 walks the whole leg, a positive pipe index starts at the junction
    ''' that pipe's flow leaves by, and a negative pipe index calculates only that pipe.
    ''' UpdateIssuingJctEnergy also sets the stagnation temperature and enthalpy of the junction
    ''' each pipe issues into (junctions that set a leg pressure excepted); junction pressures inside the leg are
    ''' always set. The leg's end junction pressure is left to the caller.
    ''' </summary>
    Friend Sub LegCalcKnownMdot(ByRef Leg As Integer, ByVal mdot As Double, ByRef PoOut As Double, ByRef ChokeFlag As Boolean,
                                Optional ByRef LimitPipe As Integer = 0, Optional ByVal MachChoke As Single = 0.99!,
                                Optional ByVal SaveInternalResults As Boolean = True, Optional ByVal UpdateIssuingJctEnergy As Boolean = True)

        Dim Pos, FirstPos, LastPos, StepPos As Integer
        Dim Pipe, InEnd, OutEnd, Jct, NextJct, PrevPipe As Integer
        Dim MdotPipe, MdotPrev As Double
        Dim M1, M2, gamma1, GAMMA2, Z1, Z2 As Double
        Dim Po_1, Po_2, To_1, To_2, T1, T2, Ho_1, Ho_2, P1, P2 As Double
        Dim CP1 As Single
        Dim ASonic As Double
        Dim DPHydro, MaxMach As Double
        Dim KLoss As Double
        Dim PumpInsideLeg As Boolean
        Dim SinglePipe As Integer = 0
        Dim StartPipe As Integer = LimitPipe

        ChokeFlag = False
        LimitPipe = 0
        PoOut = 0.0#

        With SolverLegObj(Leg)
            If .NumPipes = 0 Then Exit Sub

            ' Pipes are taken in the direction of flow.
            If mdot >= 0.0# Then
                FirstPos = 1 : LastPos = .NumPipes : StepPos = 1
                Jct = .FirstJctIndex
            Else
                FirstPos = .NumPipes : LastPos = 1 : StepPos = -1
                Jct = .LastJctIndex
            End If

            If StartPipe < 0 Then
                ' Only this pipe, entered from the junction its flow comes from.
                SinglePipe = -StartPipe
                FirstPos = .LocationInLeg(SinglePipe)
                If FirstPos = 0 Then Exit Sub
                LastPos = FirstPos
                If mdot * .GetPipeDirectionSign(SinglePipe) >= 0.0# Then
                    Jct = PipeObj(SinglePipe).JctIndexAtPipeEnd(1)
                Else
                    Jct = PipeObj(SinglePipe).JctIndexAtPipeEnd(2)
                End If
            ElseIf StartPipe > 0 Then
                ' Start at the junction the start pipe's flow leaves by.
                If .LocationInLeg(StartPipe) = 0 Then Exit Sub
                FirstPos = .LocationInLeg(StartPipe) + StepPos
                With PipeObj(StartPipe)
                    If .OutputFlowPipe >= 0.0# Then
                        Jct = .JctIndexAtPipeEnd(2)
                    Else
                        Jct = .JctIndexAtPipeEnd(1)
                    End If
                End With
                If FirstPos < 1 Or FirstPos > .NumPipes Then
                    PoOut = JctObj(Jct).OutputPressureStag
                    Exit Sub
                End If
            End If
        End With

        Po_1 = JctObj(Jct).OutputPressureStag
        To_1 = JctObj(Jct).OutputTemperatureStag
        Ho_1 = JctObj(Jct).OutputEnthalpyStag
        PrevPipe = 0

        For Pos = FirstPos To LastPos Step StepPos
            Pipe = SolverLegObj(Leg).PipeIndex(Pos)
            InEnd = FindPipeEndpoint(Pipe, Jct)
            If InEnd <> 1 And InEnd <> 2 Then Exit For
            OutEnd = OtherEndPoint(InEnd)
            NextJct = PipeObj(Pipe).JctIndexAtPipeEnd(OutEnd)
            ' The flow is signed in the pipe's own orientation.
            If InEnd = 1 Then MdotPipe = Abs(mdot) Else MdotPipe = -Abs(mdot)

            With PipeObj(Pipe)
                ' Starting guesses for the inlet state are the pipe's last results at that end.
                T1 = .OutputTemperatureStatic(InEnd)
                P1 = .OutputPressureStatic(InEnd)
                M1 = .OutputMachNumber(InEnd)
                Z1 = .OutputZ(InEnd)
                gamma1 = .OutputGamma(InEnd)
                If T1 <= 0.0# Then T1 = To_1
                If P1 <= 0.0# Or P1 > Po_1 Then P1 = Po_1
                If Z1 <= 0.0# Then Z1 = 1.0#
            End With

            ' A compressor or fan inside the leg raises the pressure in the leg's direction by the
            ' rise its PumpDPArray holds (the leg's resistance takes that rise out again).
            PumpInsideLeg = PrevPipe > 0 AndAlso JctObj(Jct).JctType = JunctionTypeEnum.PUMP
            If PumpInsideLeg AndAlso Not (JctIsFlowPump(Jct) Or Pump_Mod.PumpCtrlState(Jct) >= 4) Then
                Po_1 += Sign(mdot) * CompressorDP(Jct, mdot)
            End If

            CalcProp_Known_Ho_Po(Pipe, MdotPipe, Po_1, To_1, Ho_1, P1, T1, M1, Z1, gamma1)
            If FatalSolverErrorExists() Then Exit Sub

            ' Junction loss on the way into the pipe: K times the dynamic pressure. KJct takes the
            ' flow in the given pipe's own orientation and charges a junction's own loss (a valve's
            ' Cv, say) to the pipe it issues into, the pipe-end losses to each pipe at their end:
            ' the loss into this pipe, and inside the leg the loss out of the previous one.
            ' A compressor or fan inside the leg has no K: it adds its rise (the leg's PumpDPArray).
            If PumpInsideLeg Then
                KLoss = 0.0#
            Else
                KLoss = KJct(Jct, Pipe, MdotPipe)
                If PrevPipe > 0 Then KLoss += KJct(Jct, PrevPipe, MdotPrev)
            End If
            If FatalSolverErrorExists() Then Exit Sub
            If KLoss > 0.0# And Po_1 > P1 Then
                Po_1 = Po_1 - KLoss * (Po_1 - P1)
                If Po_1 <= 0.0# Then
                    ChokeFlag = True
                    LimitPipe = Pipe
                    PoOut = 0.0#
                    Exit Sub
                End If
                CalcProp_Known_Ho_Po(Pipe, MdotPipe, Po_1, To_1, Ho_1, P1, T1, M1, Z1, gamma1)
                If FatalSolverErrorExists() Then Exit Sub
            End If

            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CP1, gamma1, Z1, ASonic)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

            ' Isothermal flow chokes at Mach 1/sqrt(gamma), the other methods at Mach 1.
            If SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL Then
                MaxMach = MachChoke / Sqrt(gamma1)
            Else
                MaxMach = MachChoke
            End If

            ' An inlet already at the choking Mach number cannot pass the flow.
            If M1 >= MaxMach Then
                StorePipeEndResults(Pipe, InEnd, Po_1, To_1, Ho_1, M1, T1, P1, Z1, gamma1, ASonic)
                ChokeFlag = True
                LimitPipe = Pipe
                PoOut = Po_1
                Exit Sub
            End If

            StorePipeEndResults(Pipe, InEnd, Po_1, To_1, Ho_1, M1, T1, P1, Z1, gamma1, ASonic)

            Dim Po_In As Double = Po_1, To_In As Double = To_1, Ho_In As Double = Ho_1
            Dim M_In As Double = M1, T_In As Double = T1, P_In As Double = P1, Z_In As Double = Z1, Gamma_In As Double = gamma1
            DPHydro = 0.0#
            If SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC Then
                LegCalcKnownMdot_Adiabatic(Pipe, MdotPipe, M_In, M2, Gamma_In, GAMMA2, CP1, Z_In, Z2, Po_In, Po_2, To_In, To_2, T_In, T2, Ho_In, Ho_2, P_In, P2, SaveInternalResults)
            ElseIf SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL Then
                LegCalcKnownMdot_Isothermal(Pipe, MdotPipe, M_In, M2, Gamma_In, GAMMA2, CP1, Z_In, Z2, Po_In, Po_2, To_In, To_2, T_In, T2, Ho_In, Ho_2, P_In, P2, SaveInternalResults)
            Else
                LegCalcKnownMdot_dxdM_Hybrid(Pipe, MdotPipe, M_In, M2, Gamma_In, GAMMA2, CP1, Z_In, Z2, Po_In, Po_2, To_In, To_2, T_In, T2, Ho_In, Ho_2, P_In, P2, DPHydro, MaxMach, SaveInternalResults)
            End If
            If FatalSolverErrorExists() Then Exit Sub

            If Po_2 <= 0.0# Or P2 <= 0.0# Then
                ChokeFlag = True
                LimitPipe = Pipe
                PoOut = Max(Po_2, 0.0#)
                Exit Sub
            End If

            GetProps_Cp_Gamma_Z_ASonic(Pipe, T2, P2, CP1, GAMMA2, Z2, ASonic)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            StorePipeEndResults(Pipe, OutEnd, Po_2, To_2, Ho_2, M2, T2, P2, Z2, GAMMA2, ASonic)

            If M2 >= MaxMach Then
                ChokeFlag = True
                LimitPipe = Pipe
                PoOut = Po_2
                Exit Sub
            End If

            ' The junction the pipe issues into: inside the leg it takes the pipe outlet pressure;
            ' its energy is set when asked for, junctions that set a leg pressure excepted.
            If Pos <> LastPos Or SinglePipe > 0 Then
                If Pos <> LastPos Then JctObj(NextJct).OutputPressureStag = Po_2
                If UpdateIssuingJctEnergy And Not JctCanSetLegPressure(Leg, NextJct) Then
                    JctObj(NextJct).OutputTemperatureStag = To_2
                    JctObj(NextJct).OutputEnthalpyStag = Ho_2
                End If
            End If

            Po_1 = Po_2
            To_1 = To_2
            Ho_1 = Ho_2
            PrevPipe = Pipe
            MdotPrev = MdotPipe
            Jct = NextJct
        Next Pos

        PoOut = Po_1

    End Sub

    ''' <summary>Stores a solved gas state at one end of a pipe.</summary>
    Private Sub StorePipeEndResults(ByVal Pipe As Integer, ByVal EndPoint As Integer, ByVal Po As Double, ByVal To_ As Double, ByVal Ho As Double,
                                    ByVal M As Double, ByVal T As Double, ByVal P As Double, ByVal Z As Double, ByVal GAMMA As Double, ByVal ASonic As Double)
        With PipeObj(Pipe)
            .OutputPressureStag(EndPoint) = Po
            .OutputTemperatureStag(EndPoint) = To_
            .OutputEnthalpyStag(EndPoint) = Ho
            .OutputMachNumber(EndPoint) = M
            .OutputTemperatureStatic(EndPoint) = T
            .OutputPressureStatic(EndPoint) = P
            .OutputZ(EndPoint) = Z
            .OutputGamma(EndPoint) = GAMMA
            .OutputASonic(EndPoint) = ASonic
            .OutputRhoStatic(EndPoint) = rho(Pipe, P, T, .OutputRg(EndPoint), Z)
        End With
    End Sub

End Module
