' Computes thermal conductivity from whichever fluid property source is active, and solves the
' flow through a solver leg whose end junction pressures are known. LegCalcKnownDP picks the
' integration direction from the end stagnation pressures. A single-pipe adiabatic or isothermal
' leg with no CdA solver at the downstream junction is handed to LegCalcKnownDPSimplified, which
' iterates fL/D relations for the inlet Mach number and writes the outlet state to the pipe. Any
' other leg is solved by calling LegCalcKnownMdot with trial flows until the resulting pressure
' drop matches the target. Both paths set the leg and pipe choke status before returning, through
' shared SolverLegObj, JctObj, PipeObj, SolutionData and SolverError state.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Module SOLVMOD2

    ''' <summary>
    ''' Any DatabaseSource other than 1, 2, 4 or 6 leaves the result at its default of 0, as does
    ''' source 1 with a curve fit type other than -3 or 2.
    ''' </summary>
    Friend Function kt(Pipe As Integer, T As Double, p As Double) As Single
        Dim kt_SF As Single
        Dim I As Integer
        Dim n As Integer
        Dim lnT As Single
        Dim Temp As Single
        Dim i_array As Integer
        Dim ierr As Integer

        ' A zero pressure is replaced by 15 before use; p and T are ByVal, so the caller's values
        ' are not changed.
        If p = 0.0# Then
            p = 15.0#
        End If
        Dim PointNum As Integer = 0
        T = TemperatureLimit(T)
        Select Case SystemData.DatabaseSource
            Case 1
                i_array = 1
                T = TemperatureLimit(T)
                Temp = GetTemperatureForProperty(T, Temp_Prop(i_array))
                If SystemData.ProjectFluid(1).ThermalConductivityCurveFitType = -3 Then
                    kt_SF = 0.0#
                    lnT = Temp
                    n = kt_Prop(i_array).Number
                    For I = 0 To n
                        kt_SF = kt_SF + kt_Prop(i_array).con(I) * lnT ^ I
                    Next I
                ElseIf SystemData.ProjectFluid(1).ThermalConductivityCurveFitType = 2 Then
                    With SystemData.ProjectFluid(1)
                        ' Fit type 2 interpolates column 4 of the raw data set at Temp, then
                        ' multiplies by the conversion factor from the fluid's stored units to
                        ' Btu/hr-ft-R.
                        kt_SF = .RawDataSet.GetInterpolatedValue(Temp, 4, True, False, 0)
                        kt_SF = kt_SF * Convert_To_Btu_p_hr_ft_R(.ThermalConductivityUnits)
                    End With
                End If
                kt = kt_SF
            Case 2
                ' Only the pressure-dependent sources (2, 4 and 6) clamp the pressure.
                p = PressureLimit(p)
                ' Concentrations for this pipe must be set before the Chempak point query for
                ' property 7.
                Chempak.AFTSetConcentrations(NumberOfPureFluids, Pipe, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                kt = Chempak.AFTGetChempakPropertyPT(7, p, T, 0, ierr, 0, True, 1)
            Case 4
                p = PressureLimit(p)
                kt = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcThermalConductivity, p, T)
            Case 6
                p = PressureLimit(p)
                ' STP conditions are refreshed only for mixtures, before RefProp is queried with
                ' the pipe's composition.
                If NumberOfPureFluids > 1 Then UpdateSTPConditions(CShort(Pipe), objtypesEnum.objtypePipe)
                kt = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.ThermalConductivity, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")
        End Select
    End Function

    ''' <summary>
    ''' Returns the leg flow, positive for First-to-Last and negative otherwise, or 0 when the
    ''' driving pressure difference is zero. The exits taken on a fatal solver error, a SolverError
    ''' at or below -5, or a cancel happen before the result is assigned, so they return 0.
    ''' </summary>
    Private Function LegCalcKnownDP(Leg As Integer) As Double
        Dim ChokeStatus As Boolean
        Dim Flow1 As Double, Flow2 As Double, DP_Flow1_ As Double, DP_Flow2_ As Double, LegDelP As Double
        Dim Flow1_ As Double, Flow2_ As Double, DP_Flow1__ As Double, DP_Flow2__ As Double
        Dim JX As Integer, JctDownStream As Integer
        Dim sdir As Integer
        Dim LoopCount As Long
        Dim Diff1 As Double, Diff As Double
        Dim ierrlc As Integer
        Dim ierrloc As Double
        Dim ChokeStatusLeg As Integer
        Dim ChokeStatusPipe As Integer
        Dim DetectValue As Double

        Const FORWARD As Integer = 1, BACKWARD As Integer = -1

        ' Flow1 holds the previous subsonic trial flow; starting it at 0 makes the first
        ' convergence ratio |0 - flo_|/flo_ = 1, so the first pass cannot converge.
        Flow1 = 0.0#
        DP_Flow2_ = 0.0#

        With SolverLegObj(Leg)

            'Find direction of integration
            If (JctObj(.FirstJctIndex).OutputPressureStag + .dPAddLeg >= JctObj(.LastJctIndex).OutputPressureStag) _
                            Or (.LegType >= SolverLegObject.legtypeEnum.legtypeSet And .FlowLeg > 0.0#) Then
                'If the DPs are in agreement, use the current values to determine the direction

                JX = .FirstJctIndex

                ' Forward when the first junction pressure plus dPAddLeg is at least the last
                ' junction pressure, e.g. 90 + 15 >= 100, or when a set-type leg already has
                ' positive flow. JX is the junction the traverse starts from.
                JctDownStream = .LastJctIndex

                sdir = FORWARD
            Else
                JX = .LastJctIndex

                JctDownStream = .FirstJctIndex

                sdir = BACKWARD
            End If
        End With

        '*******************************************************************************
        'Work backwards from pres at fixed pressure node and set a flowrate

        LoopCount = 0
        ' Relative flow tolerance; stall detection starts at 100 times this, i.e. 1e-4.
        Dim z_TOL As Double = 0.000001
        Dim DetectCount As Integer
        ' -1 is the initial detection state passed to DetectLocalIteration; a return of -2 ends
        ' the loop.
        DetectCount = -1

        ' Drop from the start junction to the downstream junction; e.g. 100 and 90 with dPAddLeg 5
        ' gives Diff 15.
        Diff1 = JctObj(JX).OutputPressureStag - JctObj(JctDownStream).OutputPressureStag
        Diff = Diff1 + SolverLegObj(Leg).dPAddLeg
        If (Diff = 0.0) Then
            Return 0.0
        End If
        DP_Flow2_ = Diff

        ' The starting trial is the magnitude of the leg's current flow; the direction sign is
        ' applied on each traverse.
        Dim flo_ As Double = Abs(SolverLegObj(Leg).FlowLeg)

        '***********************************************************************
        ' New method for calculating branches with a DP BC for non-choked adiabatic
        ' flow rate walk method.  This new code solves directly instead of iterating

        'If the solution method is adiabatic or isothermal and we dont't have noz-zl, dia,
        'k-factor and a pressure drop ks, use the simplified solver
        If (SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC Or
            SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL) _
        And SolverLegObj(Leg).NumPipes = 1 _
        And JctObj(JctDownStream).CdASolverExists = False Then
            ' This path returns the simplified solver's result as it is, without applying sdir.
            LegCalcKnownDP = LegCalcKnownDPSimplified(Leg, JX, JctDownStream, ChokeStatus)

            'We need to set the choke status and pipes choke status here for
            'subroutines that are called before branch calc returns

            If ChokeStatus Then
                ' The choked pipe is recorded as the leg's only pipe.
                SolverLegObj(Leg).ChokeStatus = ChokeParams.CHOKED_REGULAR
                SetPipesChokeStatus(Leg, SolverLegObj(Leg).PipeIndex(1), 0)
            Else
                SolverLegObj(Leg).ChokeStatus = ChokeParams.UNCHOKED
                SetPipesChokeStatus(Leg, 0, 0) 'This sets all pipe unchoked
            End If

            Return LegCalcKnownDP
        End If

        '*********************************
        'While loop to iterate between changing calc mode to calculate branch

        ierrlc = 0

        ' LoopCount is incremented before each pass, so up to Max_Local_Iterations+1 traverses
        ' run.
        While ierrlc <> -1 And LoopCount <= SolutionData.Max_Local_Iterations
            LoopCount += 1
            ChokeStatusLeg = 0
            ' Flow2 comes back as the pressure reached at the far end, and is subtracted from the
            ' start pressure below; a NaN is treated as 0.
            LegCalcKnownMdot(Leg, sdir * Abs(flo_), Flow2, ChokeStatus, ChokeStatusLeg, 0.99, True, True)
            If (Double.IsNaN(Flow2)) Then
                Flow2 = 0.0
            End If
            ' The target is rebuilt each pass because the hydrostatic and added pressures depend
            ' on the latest traverse; dPAddLeg is left out here.
            Diff = Diff1 + SolverLegObj(Leg).LegDP_Hydro + SolverLegObj(Leg).AddedTYPressureInLeg

            If (SolverLegObj(Leg).IsAPumpInLeg = True) Then
                'Calculate an updated pump DP based on the updated flow rate
                Diff += CalcCompressorDPInLeg(Leg, flo_)
            End If

            If FatalSolverErrorExists() Then
                Exit Function
            End If
            ' The index of the last choked pipe is kept across later unchoked passes for the choke
            ' marking after the loop.
            If (ChokeStatusLeg <> 0) Then
                ChokeStatusPipe = ChokeStatusLeg 'Save last choked pipe
                ChokeStatusLeg = 0  'Zero in case next iteration is not choked
            End If
            'Sonic calculation of branch
            If ChokeStatus Then
                ' LegDelP keeps the smallest trial flow that choked and serves as an upper bound
                ' on later subsonic trials.
                If LegDelP <> 0.0# Then
                    If flo_ < LegDelP Then
                        LegDelP = flo_
                    End If
                Else
                    LegDelP = flo_
                End If
                '****************************
                flo_ = 0.5 * (flo_ + Flow1)
                '****************************
                'Need to Check whether end of this method has been reached
                'Adaptive convergence test
                ierrloc = Abs((Flow1 - flo_) / flo_)

                If ierrloc < z_TOL * 100.0 And AutoDetectLocal = -1 Then
                    DetectLocalIteration(JX, "Flow Rate", 308, ierrloc, z_TOL, DetectCount, DetectValue)

                    If Not (SolverError > -5) Then
                        'Something wrong exit
                        Exit Function
                    ElseIf DetectCount = -2 Then
                        Exit While
                    End If
                End If

                If (ierrloc < z_TOL) Then
                    ierrlc = -1
                    ' This undoes the last averaging, restoring the choked trial: 2*8 - 6 = 10.
                    flo_ = 2.0 * flo_ - Flow1
                End If
            Else
                'PREPARE FOR SUBSONIC TRAVERSE
                DP_Flow1_ = JctObj(JX).OutputPressureStag - Flow2 + SolverLegObj(Leg).dPAddLeg()

                'Adaptive convergence test
                ierrloc = Abs((Flow1 - flo_) / flo_)
                If ierrloc < z_TOL * 100.0 And AutoDetectLocal = -1 Then
                    DetectLocalIteration(JX, "Flow Rate", 308, ierrloc, z_TOL, DetectCount, DetectValue)

                    If Not (SolverError > -5) Then
                        'Something wrong exit
                        Exit Function
                    ElseIf DetectCount = -2 Then
                        Exit While
                    End If
                End If

                If ierrloc < z_TOL Then
                    ierrlc = -1
                Else
                    If LoopCount <= SolutionData.Max_Local_Iterations Then
                        ' Each trial is filed as the low bracket when its drop is below the
                        ' target, otherwise as the high bracket.
                        DP_Flow2_ = DP_Flow1_
                        Flow1 = flo_
                        If DP_Flow1_ < Diff Then
                            Flow1_ = flo_
                            DP_Flow1__ = DP_Flow1_
                        Else
                            Flow2_ = flo_
                            DP_Flow2__ = DP_Flow1_
                        End If

                        If Flow1_ > 0.0# And Flow2_ > 0.0# Then
                            ' With both brackets known, the next trial is found by linear
                            ' interpolation, e.g. (4, 8) and (6, 14) with target 10 give 4 +
                            ' 2*(2/6) = 4.67.
                            flo_ = Flow1_ + (Flow2_ - Flow1_) * (Diff - DP_Flow1__) / (DP_Flow2__ - DP_Flow1__)
                        ElseIf Diff = 0.0# Then
                            If (DP_Flow1_ < 0.0#) Then
                                flo_ = 1.3 * flo_
                            Else
                                flo_ *= 0.5
                            End If
                        ElseIf (LegDelP < Sign(DP_Flow1_ / Diff) * flo_ / (Sqrt(Abs(DP_Flow1_ / Diff)))) And LegDelP > 0.0# Then
                            flo_ = 0.5 * (flo_ + LegDelP)
                        ElseIf DP_Flow1_ < Diff Then
                            ' Below target, the trial grows 30% while it stays under the choked
                            ' bound; otherwise, or when no bound exists, square-root scaling is
                            ' used.
                            If 1.3 * flo_ < LegDelP Then
                                flo_ = 1.3 * flo_
                            Else
                                flo_ = Sign(DP_Flow1_ / Diff) * flo_ / (Sqrt(Abs(DP_Flow1_ / Diff)))
                            End If
                        Else
                            ' A drop above the target with no bracket yet halves the trial.
                            flo_ *= 0.5
                        End If

                    End If
                End If
                ' Keeps the trial away from zero so the relative convergence ratio stays defined.
                If (Abs(flo_) < FlowRateMinAllowed) Then
                    flo_ = FlowRateMinAllowed
                End If
            End If

            If (CancelSolver() = -1) Then
                Exit Function
            End If

        End While

        ' Iteration limit reached: failure strings are recorded against the start junction with
        ' code 208, while stall detection uses 308.
        If (LoopCount > SolutionData.Max_Local_Iterations) Then
            SetLocalIterationStrings(JX, "Flow Rate", 208, ierrloc, z_TOL)

        End If

        With SolverLegObj(Leg)
            ' The sign follows the integration direction, including the pump clause used to
            ' choose it.
            If sdir = FORWARD Then
                LegCalcKnownDP = flo_
            Else
                LegCalcKnownDP = -flo_
            End If

            LegDelP = Abs(LegDelP)

            ' At the iteration limit the choke status is left untouched here. Otherwise a high
            ' bracket (a trial that reached the target drop) means unchoked, and never reaching it
            ' below the choked bound means choked.
            If (LoopCount > SolutionData.Max_Local_Iterations) Then
            ElseIf LegDelP = 0.0# Then
                .ChokeStatus = ChokeParams.UNCHOKED
            ElseIf ChokeStatus Then
                .ChokeStatus = ChokeParams.CHOKED_REGULAR
            ElseIf Flow2_ > 0.0# Then
                .ChokeStatus = ChokeParams.UNCHOKED
            Else
                .ChokeStatus = ChokeParams.CHOKED_REGULAR
            End If

            'Set choke status for attatched pipes
            'This section is not required to determine errors but it gives the user a clear
            'indication of the location of a a DP BC constriction.
            If (ChokeStatusPipe > 0 And .ChokeStatus >= ChokeParams.CHOKED_REGULAR) Then

                SetPipesChokeStatus(Leg, ChokeStatusPipe, 0)
                If (ChokeStatusPipe <> .LastPipeIndex(False)) And PipeObj(ChokeStatusPipe).OutputFlowPipe > 0.0# Then
                    JctObj(PipeObj(ChokeStatusPipe).DownstreamJctIndex).OutputPressureStag = PipeObj(ChokeStatusPipe).OutputPressureStag(2)
                ElseIf (.LocationInLeg(ChokeStatusPipe) <> 1) And PipeObj(ChokeStatusPipe).OutputFlowPipe < 0.0# Then
                    JctObj(PipeObj(ChokeStatusPipe).UpstreamJctIndex).OutputPressureStag = PipeObj(ChokeStatusPipe).OutputPressureStag(1)
                End If
            Else
                'Set all pipes in the leg to unchoked
                SetPipesChokeStatus(Leg, 0, 0)

                'Set the legs choke status.  Note THis may already be set but just in case it is set to unchoked here
                'since there is no choked pipe
                .ChokeStatus = ChokeParams.UNCHOKED
            End If
        End With

        Return LegCalcKnownDP

    End Function

    ''' <summary>
    ''' Solves the leg's single pipe from JctUp to JctDown and returns velocity2, computed as
    ''' Area*P*MachFunction(M)/sqrt(T). Only IsChoked is written back through the ByRef arguments.
    ''' On non-convergence SolverError is set, and the value is still returned.
    ''' </summary>
    Friend Function LegCalcKnownDPSimplified(ByRef Leg As Integer, ByRef JctUp As Integer, ByRef JctDown As Integer, ByRef IsChoked As Boolean) As Double
        Dim P1, p2, Tg1, Tg2, Mach1, Mach2, velocity1, velocity2, G1, Z1, Rg1 As Double
        Dim KPipe As Single, FLoss As Single
        Dim FLosssup As Double, Mstar1 As Double
        Dim Mstar1A As Single, Mstar2A As Single
        Dim loops As Long, maxloops As Long, acc As Single, ff0 As Single
        Dim Mach1m As Double, P2M As Double
        Dim Area_Pipe As Double
        Dim t1 As Double, p As Double
        Dim PipeNum As Integer
        Dim PUp As Integer
        Dim PDown As Integer
        Dim tempoutlet As Double

        PipeNum = SolverLegObj(Leg).PipeIndex(1)
        With SolverLegObj(Leg)
            'Get inlet index
            If (JctUp = PipeObj(PipeNum).JctIndexAtPipeEnd(1)) Then
                PUp = 1
                PDown = 2
            Else
                PUp = 2
                PDown = 1
            End If
        End With

        P1 = JctObj(JctUp).OutputPressureStag
        p2 = JctObj(JctDown).OutputPressureStag
        Tg1 = JctObj(JctUp).OutputTemperatureStag

        tempoutlet = Tg1 'Since we are not supporting isothermal in this simplified method

        'Using Fanno Line
        With PipeObj(PipeNum)
            G1 = .OutputGamma(PUp)
            Z1 = .OutputZ(PUp)
            Rg1 = .OutputRg(PUp)

            ' velocity1 is the flow the pipe would carry at Mach 1 at the outlet pressure; Mstar1
            ' is the inlet Mach at that flow, so FLosssup is the fL/D needed to choke.
            velocity1 = .Area(diaChangeEnum.diaSolverReduced) * p2 * MachFunction(1.0#, G1, Z1, Rg1) / Sqrt(Abs(tempoutlet))
            Mstar1 = M_Trans(F_Trans(P1, Tg1, velocity1, .Area(diaChangeEnum.diaSolverReduced)), Z1, G1, Rg1)

            'Calculate fL/D
            If SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC Then
                FLosssup = fL_D_Adiabatic(Mstar1, G1)
            ElseIf SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL Then
                FLosssup = fL_D_Isothermal(Mstar1, G1)
            End If

            'Outlet Properties
            GetPandTStatic(PipeNum, p2, tempoutlet, 1.0#, G1, Rg1, P2M, Tg2, -1)

            'Done in Pipeline to incorportate k and convert to FL/D
            KPipe = f_factor(PipeNum, velocity1, Re_Arrow(PipeNum, velocity1, Tg2, P2M, False, False, 0, 0, 0, 0), False, -1, True, -1) + GetPipeKFactor(PipeNum, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet

            ' KPipe adds K*D/L to the friction factor, so FLoss = fL/D + K; e.g. f 0.02, L/D 500
            ' and K 2 give KPipe 0.024 and FLoss 12.
            FLoss = KPipe * .LengthTotalFeet / .IDFeet(diaChangeEnum.diaSolverReduced)

            ' The iteration starts from the current inlet Mach, capped at half of Mstar1; a zero
            ' Mach is replaced by 0.1.
            If .OutputMachNumber(PUp) <= Mstar1 Then
                Mach1 = .OutputMachNumber(PUp)
            Else
                Mach1 = Mstar1 / 2.0#
            End If

            If Mach1 = 0.0# Then
                Mach1 = 0.1

            End If
        End With

        loops = 0
        maxloops = 500
        acc = 0.00001
        ff0 = 1.0
        ' The pipe chokes when its fL/D is less than that needed for sonic outlet flow, or when
        ' the outlet pressure is zero.
        If FLoss < FLosssup Or p2 = 0.0# Then
            'Choked
            With PipeObj(PipeNum)
                ' Fixed point: friction is recomputed at the current inlet Mach, then the inlet
                ' Mach that gives a sonic exit for that FLoss is solved, until it changes by less
                ' than 1e-5 or 500 loops pass.
                While Not (ff0 < acc Or loops > maxloops)

                    loops += 1
                    Mach1m = Mach1
                    velocity2 = .Area(diaChangeEnum.diaSolverReduced) * P1 * MachFunction(Mach1, G1, Z1, Rg1) / Sqrt(Abs(Tg1))

                    GetPandTStatic(PipeNum, P1, Tg1, Mach1, G1, Rg1, p, t1, -1)
                    KPipe = f_factor(PipeNum, velocity2, Re_Arrow(PipeNum, velocity2, t1, p, False, False, 0, 0, 0, 0), False, -1, True, -1) + GetPipeKFactor(PipeNum, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet

                    FLoss = KPipe * .LengthTotalFeet / .IDFeet(diaChangeEnum.diaSolverReduced)
                    If SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC Then
                        Mach2 = 1.0#
                        Mach1 = MachAdiabaticFromfL_D(Mach2, 1, G1, FLoss, IsChoked, Mach1)
                    ElseIf SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL Then
                        ' Isothermal choking uses an exit Mach of 1/sqrt(gamma).
                        Mach2 = 1.0# / (G1 ^ 0.5)
                        Mach1 = MachIsothermalFromfL_D(Mach2, 1, G1, FLoss, IsChoked, Mach1, 1.0#)
                    End If

                    ff0 = Abs((Mach1m - Mach1))

                End While
                IsChoked = True
                ' The choked outlet pressure is back-solved from the flow at the exit Mach.
                p2 = velocity2 * Sqrt(Abs(tempoutlet)) / (.Area(diaChangeEnum.diaSolverReduced) * MachFunction(Mach2, G1, Z1, Rg1))
                GetPandTStatic(PipeNum, p2, tempoutlet, Mach2, G1, Rg1, P2M, Tg2, -1)

            End With

        Else
            'Subsonic
            IsChoked = False
            With PipeObj(PipeNum)
                ' Initial flow from the starting inlet Mach, and the outlet Mach that flow gives
                ' at p2.
                velocity2 = .Area(diaChangeEnum.diaSolverReduced) * P1 * MachFunction(Mach1, G1, Z1, Rg1) / Sqrt(Abs(Tg1))
                Mach2 = M_Trans(F_Trans(p2, tempoutlet, velocity2, .Area(diaChangeEnum.diaSolverReduced)), Z1, G1, Rg1)

                While Not (ff0 < acc Or loops > maxloops)

                    loops += 1
                    Mach1m = Mach1
                    GetPandTStatic(PipeNum, P1, Tg1, Mach1, G1, Rg1, p, t1, -1)
                    KPipe = f_factor(PipeNum, velocity2, Re_Arrow(PipeNum, velocity2, t1, p, False, False, 0, 0, 0, 0), False, -1, True, -1) + GetPipeKFactor(PipeNum, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet
                    FLoss = KPipe * .LengthTotalFeet / .IDFeet(diaChangeEnum.diaSolverReduced)
                    If SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC Then
                        Mstar1A = fL_D_Adiabatic(Mach1, G1)
                        Mstar2A = fL_D_Adiabatic(Mach2, G1)
                    ElseIf SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL Then
                        Mstar1A = fL_D_Isothermal(Mach1, G1)
                        Mstar2A = fL_D_Isothermal(Mach2, G1)
                    End If

                    ' Area_Pipe holds the previous flow. The flow is scaled by the square root of
                    ' the end-to-end fL/D difference over the pipe's FLoss, then relaxed by half;
                    ' e.g. a difference of 15 against 12 turns 100 into 111.8, relaxed to 105.9.
                    Area_Pipe = velocity2
                    'Here we are going to do a simple algebraic step to solve for the velocity
                    velocity2 = velocity2 * (((Mstar1A - Mstar2A) / FLoss) ^ 0.5)
                    velocity2 = Area_Pipe + 0.5 * (velocity2 - Area_Pipe)
                    Mach1 = M_Trans(F_Trans(P1, Tg1, velocity2, .Area(diaChangeEnum.diaSolverReduced)), Z1, G1, Rg1)
                    Mach2 = M_Trans(F_Trans(p2, tempoutlet, velocity2, .Area(diaChangeEnum.diaSolverReduced)), Z1, G1, Rg1)
                    ff0 = Abs((Mach1m - Mach1))

                End While
            End With
        End If
        LegCalcKnownDPSimplified = velocity2

        ' The result fails only when the loop limit is passed with a final change above 1e-4, ten
        ' times acc. In that case the pipe outputs are not written.
        If (loops > maxloops And ff0 > acc * 10) Then

            'Max iterations failure so flag error
            If Not EXE_Mode Then Debug.Assert(False)

            If (SolutionData.SolutionMethod = FlowSolutionMethodEnum.ADIABATIC) Then
                SolverError = SolverErrorEnum.ADIABATIC_METHOD_ERROR
            ElseIf (SolutionData.SolutionMethod = FlowSolutionMethodEnum.ISOTHERMAL) Then
                SolverError = SolverErrorEnum.ISOTHERMAL_METHOD_ERROR
            End If

        Else
            'Finally assign values
            With PipeObj(PipeNum)
                ' The downstream end copies enthalpy, Z and gamma from the upstream end, and its
                ' sonic speed and density come from the static outlet state.
                .OutputMachNumber(PUp) = Mach1
                .OutputMachNumber(PDown) = Mach2

                .OutputTemperatureStag(PDown) = tempoutlet
                .OutputEnthalpyStag(PDown) = .OutputEnthalpyStag(PUp)
                .OutputPressureStag(PDown) = p2
                .OutputZ(PDown) = .OutputZ(PUp)
                .OutputGamma(PDown) = .OutputGamma(PUp)
                .OutputASonic(PDown) = a_sonic(PipeNum, Tg2, P2M, .OutputZ(PDown), .OutputGamma(PDown), .OutputRg(PDown))
                .OutputRhoStatic(PDown) = rho(PipeNum, P2M, Tg2, .OutputRg(PDown), .OutputZ(PDown))

                ' After a steam property error the static temperature and pressure are left as
                ' they were.
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then
                    GoTo NoProp
                End If
                .OutputTemperatureStatic(PDown) = Tg2
                .OutputPressureStatic(PDown) = P2M

            End With
NoProp:
        End If

        Return LegCalcKnownDPSimplified

    End Function

End Module
