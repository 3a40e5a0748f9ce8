' Marches a compressible gas flow along one pipe segment. It solves for the distance DX over which
' the Mach number moves from M1 to M2 under heat transfer, friction and gravity, updates the
' outlet stagnation enthalpy, and then rebuilds the outlet state from that enthalpy and the Mach
' number. Helper routines pick the pipe and end that supply a junction K factor, find the single
' pipe draining into a junction, and fill junction stagnation values from a known static pressure.
' Other helpers clamp pressures, compute a valve Reynolds number, derive static and stagnation
' density, and estimate a real-gas gamma correction. Most property calls are followed by a check
' of the shared SolverError, with an early exit on failure.
Option Strict Off
Option Explicit On

Imports ParametricDataDotNetStandard
Imports ParametricDataDotNetStandard.MaterialBaseClass

Partial Module SOLVMOD2



    ''' <summary>
    ''' Each heat transfer branch solves the same Mach-march equation for DX. The numerator is
    ''' 2·ln(M2/M1) − GR_Term·ln(Z2/Z1) − gamma_term·ln(GAMMA2/gamma1), and the denominator adds the
    ''' heat term, f_Term·F1/D and GravityTerm, so DX is the length needed to reach M2. For example,
    ''' with constant Z and gamma and M2/M1 = 1.1, the numerator is about 0.19; a denominator of
    ''' 0.01 per foot then gives DX ≈ 19 ft. The outlet state is written back through the ByRef
    ''' arguments.
    ''' </summary>
    Private Sub PerformMachMarchWithHeatTransferFlowCalc(ByVal Pipe As Integer, ByVal Mdot_pipe As Double, ByRef M1 As Double, ByRef M2 As Double, _
    ByRef gamma1 As Double, ByRef GAMMA2 As Double, ByRef CP1 As Single, ByRef Z1 As Double, ByRef Z2 As Double, ByRef Po_2 As Double, ByRef To_1 As Double, _
    ByRef To_2 As Double, ByRef T1 As Double, ByRef T2 As Double, ByRef Ho_1 As Double, ByRef Ho_2 As Double, ByRef P1 As Double, ByRef P2 As Double, ByRef DX As Double, _
    ByRef F1 As Single, ByRef U1_Overall As Single, ByRef H1_internal As Single, ByRef d_El As Double, ByRef GravityTermUsed As Boolean, ByRef LocalGravity As Double, _
    ByRef H1_external As Single)

        Dim CALCS1 As Double
        Dim CALCS2 As Double
        Dim CALCS3 As Double
        Dim RgAvg As Double
        Dim dho As Double
        Dim CALCS4 As Double
        Dim Td As Double
        Dim GR_Term As Double
        Dim f_Term As Double
        Dim gamma_term As Double
        Dim HydroGravTerm As Double
        Dim GammaAvg As Double
        Dim NetMachAvg As Double
        Dim GravityTerm As Double
        Dim TAvg As Double
        Dim PAvg As Double
        Dim L_i As Double
        Dim q As Double
        Dim Tw(6) As Double
        Dim dh As Double

        ' These are zeroed first so that only the convective models, which call
        ' CalcWallTemperatureProfile, return nonzero coefficients.
        U1_Overall = 0.0#
        H1_internal = 0.0#

        ' The gas constant from end 1 is used for the whole segment.
        RgAvg = PipeObj(Pipe).OutputRg(1)
        GammaAvg = CommonNumbers.Avg_D(gamma1, GAMMA2)
        ' These coefficients weight the stagnation temperature, friction, gamma and gravity
        ' contributions in the DX equation, and all are evaluated at the mean gamma.
        GR_Term = F_To(M1, M2, GammaAvg)
        f_Term = F_f(M1, M2, GammaAvg)
        gamma_term = F_gamma(M1, M2, GammaAvg)

        HydroGravTerm = F_Gravity(M1, M2, GammaAvg)
        ' GravityTerm stays zero unless gravity is enabled. Its sign follows the flow direction
        ' and the pipe slope, which is why this block runs before Mdot_pipe is made positive.
        If GravityTermUsed = True Then
            NetMachAvg = CommonNumbers.Avg_D(M1, M2)
            dh = HydroGravTerm * LocalGravity * Math.Sign(Mdot_pipe) * PipeObj(Pipe).SinePipe
            ' The head term is divided by the mean Z·T·Rg; the same constant is used on the
            ' elevation change applied to Ho_2 below.
            GravityTerm = dh / (CommonNumbers.Avg_D(T1 * Z1, T2 * Z2) * RgAvg) * 0.00128506746
        End If

        ' From here on only the flow magnitude is used; Mdot_pipe is ByVal, so the caller keeps
        ' its signed value.
        Mdot_pipe = Math.Abs(Mdot_pipe)

        ' Outlet values not yet computed arrive as zero and are replaced by inlet values, so the
        ' averages stay meaningful. For example, T1 = 500 and T2 = 0 gives TAvg = 500 rather than
        ' 250.
        If T2 = 0.0# Then T2 = T1
        If P2 = 0.0# Then P2 = P1
        If To_2 = 0.0# Then To_2 = To_1
        Td = CommonNumbers.Avg_D(To_1, To_2)
        TAvg = CommonNumbers.Avg_D(T1, T2)
        PAvg = CommonNumbers.Avg_D(P1, P2)
        ' CP1 is returned to the caller. On a property failure the routine leaves before the
        ' march, so DX and Ho_2 keep the values passed in.
        CP1 = CP_Arrow(Pipe, TAvg, PAvg)
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        Select Case PipeObj(Pipe).HeatTransferModel
            Case HT.HeatFlux
                With PipeObj(Pipe)
                    ' With a uniform wall heat flux, the heat term is GR_Term times the flux times
                    ' perimeter times area ratio, divided by mdot·cp·Td.
                    DX = (2.0# * Math.Log(M2 / M1) - GR_Term * Math.Log(Z2 / Z1) - gamma_term * Math.Log(GAMMA2 / gamma1)) / _
                    (GR_Term * .PipeHeatFlux * .Perimeter(diaChangeEnum.diaSolver) * .HTAreaRatio / (Mdot_pipe * CP1 * Td) + f_Term * F1 / .IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm)
                    ' Heat is added only over the marched length. A negative DX adds nothing, and
                    ' a DX past the pipe end is capped at the full pipe length.
                    If DX >= 0.0# And DX <= .LengthTotalFeet Then
                        Ho_2 = Ho_1 + .PipeHeatFlux * DX * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio / Mdot_pipe
                    ElseIf DX < 0.0# Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        Ho_2 = Ho_1 + .PipeHeatFlux * .LengthTotalFeet * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio / Mdot_pipe
                    End If
                End With
                ' The elevation change is removed from the stagnation enthalpy after the heat is
                ' added, whichever DX branch was taken.
                Ho_2 = Ho_2 - d_El * LocalGravity * 0.00128506746
            Case HT.FixedHeatRate
                With PipeObj(Pipe)
                    ' The fixed heat rate is spread evenly along the pipe as
                    ' PipeHeatRate/LengthTotalFeet per foot.
                    DX = (2.0# * Math.Log(M2 / M1) - GR_Term * Math.Log(Z2 / Z1) - gamma_term * Math.Log(GAMMA2 / gamma1)) / _
                    (GR_Term * (.PipeHeatRate / .LengthTotalFeet) * .HTAreaRatio / (Mdot_pipe * CP1 * Td) + f_Term * F1 / .IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm)
                    If DX >= 0.0# And DX <= .LengthTotalFeet Then
                        ' Heat scales with the fraction of length marched. For example, a rate of
                        ' 1000, length 100, DX 25, area ratio 1 and mdot 2 add 1000·0.25/2 = 125.
                        Ho_2 = Ho_1 + .PipeHeatRate * (DX / .LengthTotalFeet) * .HTAreaRatio / Mdot_pipe
                    ElseIf DX < 0.0# Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        ' Beyond the pipe length the whole heat rate is applied.
                        Ho_2 = Ho_1 + .PipeHeatRate * .HTAreaRatio / Mdot_pipe
                    End If
                End With
                Ho_2 = Ho_2 - d_El * LocalGravity * 0.00128506746
            ' Convective models recompute F1 from the Reynolds number at the mean T and P, and add
            ' the pipe K factor spread over the length as K·D/L. For example, K = 2, D = 0.5 ft
            ' and L = 100 ft add 0.01. The new F1 is returned to the caller.
            Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe
                With PipeObj(Pipe)
                    F1 = f_factor(Pipe, _
                    Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, TAvg, PAvg, False, False, 0.0#, 0.0#, 0.0#, 0.0#), False, -1, True, -1) + GetPipeKFactor(Pipe, -1.2201901E+20F) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet
                    ' The wall profile call supplies U1_Overall, CALCS4, H1_internal, H1_external
                    ' and Tw. SolverError values of -5 or lower stop the march.
                    CalcWallTemperatureProfile(Pipe, Mdot_pipe, TAvg, PAvg, .AmbientTemperatureDegR, Tw, U1_Overall, CALCS4, H1_internal, H1_external, True)
                    If Not (SolverError > -5) Then Exit Sub
                    ' q is the per-foot decay rate of the exponential temperature approach used
                    ' below.
                    q = U1_Overall * .Perimeter(diaChangeEnum.diaSolver) / (3600.0# * Mdot_pipe * CP1)
                    ' The heat term vanishes when AmbientTemperatureDegR + CALCS4 equals the mean
                    ' stagnation temperature Td.
                    L_i = GR_Term * q * (.AmbientTemperatureDegR / Td - 1.0# + CALCS4 / Td)
                    DX = (2.0# * Math.Log(M2 / M1) - GR_Term * Math.Log(Z2 / Z1) - gamma_term * Math.Log(GAMMA2 / gamma1)) / _
                    (L_i + f_Term * F1 / .IDFeet(diaChangeEnum.diaSolverReduced) + GravityTerm)
                    ' To_2 approaches AmbientTemperatureDegR + CALCS4 exponentially with distance.
                    ' For example, a target of 600, To_1 = 500 and q·DX = 0.693 give To_2 = 600 −
                    ' 100·0.5 = 550. A non-positive DX keeps the inlet values.
                    If DX > 0.0# Then
                        To_2 = CALCS4 + .AmbientTemperatureDegR - (.AmbientTemperatureDegR - To_1 + CALCS4) * Math.Exp(-q * DX)
                        ' dho/Mdot_pipe reduces to CP1·(To_2 − To_1), and the elevation loss is
                        ' then subtracted.
                        dho = Mdot_pipe * CP1 * (To_2 - To_1)
                        Ho_2 = Ho_1 + dho / Mdot_pipe - d_El * LocalGravity * 0.00128506746
                    Else
                        To_2 = To_1
                        Ho_2 = Ho_1
                    End If
                End With
        End Select

        ' Given Ho_2 and M2, this solves the remaining outlet properties. For a heat transfer
        ' model not listed above, DX and Ho_2 go into this call unchanged from what the caller
        ' passed.
        Call CalcProp_Known_Ho_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, GAMMA2)
        If Not (SolverError > -5) Then Exit Sub

    End Sub


    ''' <summary>
    ''' For single-leg junctions and the listed junction types, the connecting pipe itself supplies
    ''' the K factor: end 1 if the junction sits at its end 1, otherwise end 2. For other junctions
    ''' the opposite pipe among the first two slots is used, with end 2 when its signed index is
    ''' positive and end 1 otherwise.
    ''' </summary>
    Private Sub PipeIndexAndEndPointForJctKFactor(ByRef ConnectingPipeIndex As Integer, ByRef jct As Integer, ByRef PipeIndexForJctKFactor As Integer, _
    ByRef PipeIndexEndPointForJctKFactor As Integer)
        With JctObj(jct)
            If .NumLegsAtJct = 1 Or .JctType = 1 Or .JctType = 2 Or .JctType = 7 Or .JctType = 3 Or _
            .JctType = 4 Or .JctType = 16 Or .JctType = 27 Then
                PipeIndexForJctKFactor = ConnectingPipeIndex
                If PipeObj(ConnectingPipeIndex).JctIndexAtPipeEnd(1) = jct Then
                    PipeIndexEndPointForJctKFactor = 1
                Else
                    PipeIndexEndPointForJctKFactor = 2
                End If
            Else
                If .PipeIndex(1) = ConnectingPipeIndex Then
                    PipeIndexForJctKFactor = .PipeIndex(2)
                    If .PipeIndexSigned(2) > 0 Then
                        PipeIndexEndPointForJctKFactor = 2
                    Else
                        PipeIndexEndPointForJctKFactor = 1
                    End If
                Else
                    PipeIndexForJctKFactor = .PipeIndex(1)
                    If .PipeIndexSigned(1) > 0 Then
                        PipeIndexEndPointForJctKFactor = 2
                    Else
                        PipeIndexEndPointForJctKFactor = 1
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns the pipe that discharges into the junction when exactly one leg flows into it, and 0
    ''' otherwise. For example, two inflowing legs give 0.
    ''' </summary>
    Private Function PipePhysicallyFlowsIntoJct(ByRef JctIndex As Integer) As Integer

        Dim ConnectingLegCount As Integer
        Dim PipeCount As Integer
        Dim legCount As Integer
        Dim ConnectingLegIndex As Integer

        ConnectingLegCount = 0
        PipeCount = 0

        With JctObj(JctIndex)
            For legCount = 1 To .NumLegsAtJct
                ConnectingLegIndex = .LegsAtJct(legCount)
                ' A leg counts as inflowing when its signed orientation at the junction matches
                ' the sign of its flow and its type is below zTank_Atm_Press. A leg with zero flow
                ' has sign 0 and does not match a nonzero orientation.
                If Math.Sign(.LegsAtJctSigned(legCount)) = Math.Sign(SolverLegObj(ConnectingLegIndex).FlowLeg) And SolverLegObj(ConnectingLegIndex).LegType < zTank_Atm_Press Then
                    ConnectingLegCount += 1
                    ' For a positively oriented leg, its last pipe touches the junction; for a
                    ' negatively oriented leg, its first pipe does.
                    If .LegsAtJctSigned(legCount) > 0 Then
                        PipeCount = SolverLegObj(ConnectingLegIndex).LastPipeIndex(False)
                    Else
                        PipeCount = SolverLegObj(ConnectingLegIndex).PipeIndex(1)
                    End If
                End If
            Next legCount
        End With

        ' Any count other than one, including none, discards whatever pipe was last recorded.
        If ConnectingLegCount <> 1 Then PipeCount = 0

        Return PipeCount

    End Function


    ''' <summary>
    ''' Uses the stagnation enthalpy of the first pipe at the end touching the junction, together
    ''' with the junction's static pressure, to solve the junction state. If the resulting Mach
    ''' number reaches the sonic limit, the state is recomputed at that limit and the junction is
    ''' flagged as choked. The function returns SolverError.
    ''' </summary>
    Private Function Po_From_Ho_P(ByRef jct As Integer, ByRef Leg As Integer) As Integer
        Dim T2 As Double
        Dim Po2 As Double
        Dim P2 As Double
        Dim M2 As Double
        Dim Z2 As Double
        Dim Ho2 As Double
        Dim gamma2 As Double
        Dim Rg As Double
        Dim Msonic As Double
        Dim u As Double
        Dim Pipe1 As Integer
        Dim PipeEndPoint As Integer

        Pipe1 = JctObj(jct).PipeIndex(1)
        PipeEndPoint = FindPipeEndpoint(Pipe1, jct)

        With PipeObj(Pipe1)
            Rg = .OutputRg(1)
            M2 = .OutputMachNumber(PipeEndPoint)
            Z2 = .OutputZ(PipeEndPoint)
            gamma2 = .OutputGamma(PipeEndPoint)
        End With

        'jcts pressure is specified; find its enthalpy
        CalcProp_Known_Ho_P(Pipe1, SolverLegObj(Leg).FlowLeg, Po2, T2, PipeObj(Pipe1).OutputEnthalpyStag(PipeEndPoint), JctObj(jct).OutputPressureStatic, Ho2, M2, Z2, gamma2)

        If FatalSolverErrorExists() = False Then
            ' Isothermal pipes use a lower sonic limit of SONIC_MACH_NUMBER/√gamma. For example, a
            ' limit of 1 with gamma 1.4 becomes about 0.845.
            If PipeObj(Pipe1).HeatTransferModel = HT.Isothermal Or AllPipesIsothermal = True Then
                Msonic = 1 / gamma2 ^ 0.5 * SONIC_MACH_NUMBER
            Else
                Msonic = SONIC_MACH_NUMBER '.99
            End If
            If M2 >= Msonic Then
                'if Mo2>=.99 then try to find choked condition; find To choked condition
                CalcProp_Known_Ho_M(Pipe1, SolverLegObj(Leg).FlowLeg, Po2, T2, PipeObj(Pipe1).OutputEnthalpyStag(PipeEndPoint), P2, Ho2, Msonic, Z2, gamma2)
                JctObj(jct).JPresKnown.StaticKChoked = True
            End If
            'found jct h, p, and Status=0; now Ht=H+u**2/(2*gc)
            With JctObj(jct)
                .OutputPressureStag = Po2
                ' The velocity is Mach times sound speed. Stagnation enthalpy is then static
                ' enthalpy plus half of u² over the constant.
                u = M2 * a_sonic(Pipe1, Ho2, .OutputPressureStatic, Z2, gamma2, Rg)
                .OutputEnthalpyStag = H_From_T(.OutputTemperatureStatic, .OutputPressureStatic, Pipe1) + 0.5 * u ^ 2 / 25036.849038259825# 'BTU/lbm
                .OutputTemperatureStag = TStag(Pipe1, .OutputTemperatureStatic, .OutputPressureStatic, M2, gamma2, Rg, -1)
                ' After a property failure the stagnation temperature is not trusted, and the
                ' error code is returned at once.
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Return SolverError
            End With
        End If

        Return SolverError

    End Function

    ''' <summary>
    ''' Clamps a pressure, despite the argument name, into [MinPressureLimit, MaxPressureLimit]
    ''' unless IgnoreTPLimits is set. For example, 1200 with a maximum of 1000 returns 1000.
    ''' </summary>
    Private Function PressureLimit(ByRef InTemp As Double) As Double
        Dim RangeCheck As Double

        RangeCheck = InTemp

        If IgnoreTPLimits = True Then Return RangeCheck

        If InTemp > MaxPressureLimit Then RangeCheck = MaxPressureLimit
        If InTemp < MinPressureLimit Then RangeCheck = MinPressureLimit

        Return RangeCheck

    End Function
    ''' <summary>
    ''' A positive EndPoint gives the static pressure at that end. Otherwise the result is the mean
    ''' of both ends, computed without the pipe's temperatures and with end 1's gas constant for
    ''' both. For example, 100 and 90 give 95.
    ''' </summary>
    Friend Function PressureStaticInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double
        Dim P1_LEFT As Double
        Dim P1_RIGHT As Double
        Dim Res As Double

        With PipeObj(Pipe)
            If EndPoint > 0 Then
                Res = PStatic(Pipe, _
                .OutputPressureStag(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), .OutputRg(EndPoint), _
                .OutputTemperatureStag(EndPoint), .OutputTemperatureStatic(EndPoint), -1)
                PressureStaticInPipe = Res
            Else
                Res = PStatic(-1, _
                .OutputPressureStag(1), .OutputMachNumber(1), .OutputGamma(1), .OutputRg(1), _
                Nothing, Nothing, -1)
                P1_LEFT = Res
                Res = PStatic(-1, _
                .OutputPressureStag(2), .OutputMachNumber(2), .OutputGamma(2), .OutputRg(1), _
                Nothing, Nothing, -1)
                P1_RIGHT = Res
                PressureStaticInPipe = 0.5 * (P1_LEFT + P1_RIGHT)
            End If
        End With

    End Function

    ''' <summary>
    ''' Builds a valve Reynolds number from the flow, the valve loss coefficient, the FL and FD
    ''' modifiers and the pipe diameter in inches. State is read from pipe 1 at end 2. For a
    ''' two-pipe junction with negative flow, it is read from pipe 2 at end 1 instead.
    ''' </summary>
    Public Function ReynoldsValve(ByVal JctIndex As Integer, ByVal mdot As Double, Optional ByVal CvVariable As Double = -1.0#) As Single

        Dim StagnationDensity As Single
        Dim StaticViscosity As Single
        Dim D1 As Single
        Dim LossValue As Single

        Dim DiameterIn As Single
        Dim PipeIndex As Integer
        Dim i As Integer
        Dim NuCustomization As Single
        Dim NuMultiplier As Single
        Dim FLMultiplier As Single
        Dim FDMultiplier As Single
        Dim T1 As Double
        Dim P1 As Double

        NuCustomization = 890.0#
        NuMultiplier = 0.076


        With JctObj(JctIndex)

            PipeIndex = .PipeIndex(1)
            i = 2
            If .NumberOfPipes = 2 And mdot < 0.0# Then
                PipeIndex = .PipeIndex(2)
                i = 1
            End If

            FDMultiplier = 1.0#
            FLMultiplier = 1.0#

            ' The loss value depends on the junction type. Types 21 and 9 accept a positive
            ' CvVariable override. Type 9 falls back to the 100%-open table value when its
            ' full-open loss is not positive.
            If .JctType = 8 Then
                If .JValve.FD > 0.0# Then FDMultiplier = .JValve.FD
                If .JValve.FL > 0.0# Then FLMultiplier = .JValve.FL * .JValve.FLMultiplier
                LossValue = .JValve.LossValue(diaChangeEnum.diaInput) * .JValve.LossMultiplierValue
            ElseIf .JctType = 10 Then
                If .JCheckValve.FD > 0.0# Then FDMultiplier = .JCheckValve.FD
                If .JCheckValve.FL > 0.0# Then FLMultiplier = .JCheckValve.FL * .JCheckValve.FLMultiplier
                LossValue = .JCheckValve.LossValue(diaChangeEnum.diaInput) * .JCheckValve.LossMultiplierValue
            ElseIf .JctType = 21 Then
                If .JReliefValve.FD > 0.0# Then FDMultiplier = .JReliefValve.FD
                If .JReliefValve.FL > 0.0# Then FLMultiplier = .JReliefValve.FL * .JReliefValve.FLMultiplier
                If CvVariable > 0.0# Then
                    LossValue = CvVariable * .JReliefValve.LossMultiplierValue
                Else
                    LossValue = .JReliefValve.LossValue(diaChangeEnum.diaInput) * .JReliefValve.LossMultiplierValue
                End If
            ElseIf .JctType = 9 Then
                If CvVariable > 0.0# Then
                    LossValue = CvVariable
                Else
                    LossValue = .JControlValve.FullOpenLoss
                    If LossValue <= 0.0# Then
                        If GlobalDeclarations.JctObj(JctIndex).JControlValve.OpenPctInfo.NumValidYDataPoints(1) > 0 Then
                            LossValue = GlobalDeclarations.JctObj(JctIndex).JControlValve.OpenPctInfo.GetInterpolatedValue(100, 1, True, False, 0)
                        End If
                    End If
                End If
            End If

        End With


        ' D1 depends only on the flow magnitude and NORMAL_DENSITY, so the flow sign plays no
        ' part.
        D1 = Math.Abs(mdot) / (NORMAL_DENSITY / 0.06242796548856326 * 0.0006123952777777778)

        With PipeObj(PipeIndex)
            ' Missing (non-positive) static values are rebuilt from the stagnation values at that
            ' end.
            If .OutputTemperatureStatic(i) <= 0.0# Or .OutputPressureStatic(i) <= 0.0# Then
                GetPandTStatic(PipeIndex, .OutputPressureStag(i), .OutputTemperatureStag(i), .OutputMachNumber(i), .OutputGamma(i), .OutputRg(i), P1, T1, -1)
            Else
                T1 = .OutputTemperatureStatic(i)
                P1 = .OutputPressureStatic(i)
            End If
            StaticViscosity = mu(PipeIndex, T1, P1)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function

            ' Despite its name, this holds viscosity divided by STP_DENSITY and a constant, which
            ' is a kinematic viscosity term.
            StagnationDensity = StaticViscosity / STP_DENSITY / 10.7639111056
            DiameterIn = .IDFeet(diaChangeEnum.diaSolverReduced) / 0.08333333

        End With
        ' Reynolds = NuMultiplier·FD·D1 / (ν·√(Cv·FL)) · ((Cv·FL)²/(NuCustomization·d⁴) + 1)^0.25,
        ' where Cv is LossValue and d is the diameter in inches.
        ReynoldsValve = NuMultiplier * FDMultiplier * D1 / (StagnationDensity * Math.Sqrt(LossValue * FLMultiplier)) * _
        ((LossValue * FLMultiplier) ^ 2 / (NuCustomization * (DiameterIn ^ 4)) + 1.0#) ^ 0.25

    End Function


    ''' <summary>
    ''' Density from pressure and temperature after both are clamped; they are ByVal, so the
    ''' caller's values are unchanged. A negative Rg is replaced by Rg_Prop(1) and returned. A
    ''' positive Z1 uses P/(T·Z·Rg·constant) directly; otherwise the DatabaseSource chooses the
    ''' property path. A negative Pipe means the junction numbered by its absolute value, and an
    ''' unlisted source returns 0.
    ''' </summary>
    Friend Function rho(ByRef Pipe As Integer, ByVal P1 As Double, ByVal T1 As Double, Optional ByRef Rg As Double = -1, Optional ByRef Z1 As Double = -1) As Double
        Dim jVar As Integer
        Dim SpeciesFractions As Integer
        Dim StagnationDensity As Double
        Dim TypeFluid As Integer

        jVar = 1
        'rg lookup is 1 for pipe (gas), or jct_no if jct flow is gas.

        If Rg < 0.0# Then Rg = Rg_Prop(jVar)

        P1 = PressureLimit(P1)
        T1 = TemperatureLimit(T1)

        If Z1 > 0.0# Then
            StagnationDensity = P1 / (T1 * Z1 * Rg * 5.40395279239963)
        Else
            Select Case SystemData.DatabaseSource
                Case 1
                    ' For source 1, the computed Z is written back through Z1.
                    Z1 = Z(Pipe, P1, T1, 1)
                    StagnationDensity = P1 / (T1 * Z1 * Rg * 5.40395279239963)
                Case 2
                    If Pipe >= 0 Then
                        AFTSetConcentrations(NumberOfPureFluids, Pipe, objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                    Else
                        AFTSetConcentrations(NumberOfPureFluids, Math.Abs(Pipe), objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
                    End If
                    StagnationDensity = AFTGetChempakPropertyPT(2, P1, T1, 0, SpeciesFractions, 0, True, 1)
                Case 4
                    Dim WantedProp As Fluid_Mod.stmcalcPropEnum
                    Dim InputProp1 As Fluid_Mod.stmcalcPropEnum
                    Dim InputProp2 As Fluid_Mod.stmcalcPropEnum
                    WantedProp = Fluid_Mod.stmcalcPropEnum.stmcalcDensity     'rho
                    InputProp1 = Fluid_Mod.stmcalcPropEnum.stmcalcPressure     'p
                    InputProp2 = Fluid_Mod.stmcalcPropEnum.stmcalcTemperature     'T
                    StagnationDensity = SteamCalcProp(InputProp1, InputProp2, WantedProp, P1, T1)
                Case 6
                    If Pipe >= 0 Then
                        If NumberOfPureFluids > 1 Then UpdateSTPConditions(Pipe, objtypesEnum.objtypePipe)
                        StagnationDensity = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, P1, T1, PipeObj(Pipe).FluidComposition, 1, False, False, "")
                    Else
                        If NumberOfPureFluids > 1 Then UpdateSTPConditions(Math.Abs(Pipe), objtypesEnum.objtypeJct)
                        StagnationDensity = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Density, P1, T1, JctObj(Math.Abs(Pipe)).FluidComposition, 1, False, False, "")
                    End If

            End Select
        End If

        Return StagnationDensity

    End Function

    ''' <summary>
    ''' Returns one pipe result selected by OutType. Code 10 is the pressure drop from segment 0 to
    ''' the last segment, with its sign flipped for reverse flow: for example, 100 to 80 with
    ''' negative flow gives −20. Codes 18 to 21 and 24 sum per-segment terms over segments 1 to
    ''' PipeSeg. Any other code returns 0.
    ''' </summary>
    Friend Function GetPipeInternalOutputVar(ByRef PipeIndex As Integer, ByRef OutType As Integer) As Double

        Dim i As Int64
        Dim PipeSeg As Int64

        PipeSeg = ActualPipeResultsSegments(PipeIndex)
        GetPipeInternalOutputVar = 0.0#

        Select Case OutType
            Case 10
                GetPipeInternalOutputVar = (InternalPipeResults(PipeIndex, 0).p - InternalPipeResults(PipeIndex, PipeSeg).p)
                If PipeObj(PipeIndex).OutputFlowPipe < 0 Then GetPipeInternalOutputVar = -GetPipeInternalOutputVar

            Case 21
                For i = 1 To PipeSeg
                    GetPipeInternalOutputVar = GetPipeInternalOutputVar + InternalPipeResults(PipeIndex, i).dp_hydro
                Next

            Case 20
                For i = 1 To PipeSeg
                    GetPipeInternalOutputVar = GetPipeInternalOutputVar + InternalPipeResults(PipeIndex, i).dp_accel
                Next

            Case 19
                For i = 1 To PipeSeg
                    GetPipeInternalOutputVar = GetPipeInternalOutputVar + InternalPipeResults(PipeIndex, i).dp_component
                Next

            Case 18, 24
                For i = 1 To PipeSeg
                    GetPipeInternalOutputVar = GetPipeInternalOutputVar + InternalPipeResults(PipeIndex, i).dp_friction
                Next

            Case 22
            Case 23
        End Select

        Return GetPipeInternalOutputVar

    End Function

    ''' <summary>
    ''' Density from the equation of state using Coeff. With zero velocity, the stagnation pressure
    ''' and temperature are used, and EndPoint 0 is treated as end 1. Otherwise static values are
    ''' used, here received with the first output in T1 and the second in P1. EndPoint 0 averages
    ''' both ends.
    ''' </summary>
    Private Function DensityFromPT(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double
        Dim Rg As Double
        Dim StaticPressure As Double
        Dim Rg1 As Double
        Dim T1 As Double
        Dim P1 As Double
        Dim Coeff As Single
        Coeff = 0.18504973

        With PipeObj(Pipe)
            Rg = .OutputRg(1)
            If VelocityInPipe(Pipe, EndPoint) = 0.0# Then
                If EndPoint = 0 Then EndPoint = 1
                DensityFromPT = Coeff * .OutputPressureStag(EndPoint) / (.OutputTemperatureStag(EndPoint) * .OutputZ(EndPoint) * Rg)
            Else
                If EndPoint <> 0 Then
                    GetPandTStatic(Pipe, .OutputPressureStag(EndPoint), .OutputTemperatureStag(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), Rg, T1, P1, -1)
                    DensityFromPT = Coeff * T1 / (P1 * .OutputZ(EndPoint) * Rg)
                Else
                    GetPandTStatic(Pipe, .OutputPressureStag(1), .OutputTemperatureStag(1), .OutputMachNumber(1), .OutputGamma(1), Rg, T1, P1, -1)
                    Rg1 = T1 / (P1 * .OutputZ(1) * Rg)
                    GetPandTStatic(Pipe, .OutputPressureStag(2), .OutputTemperatureStag(2), .OutputMachNumber(2), .OutputGamma(2), Rg, T1, P1, -1)
                    DensityFromPT = Coeff * 0.5 * (Rg1 + T1 / (P1 * .OutputZ(2) * Rg))
                End If
            End If
        End With

    End Function

    ''' <summary>
    ''' Stagnation density = static density·(1 + (γ−1)/2·M²)^(1/(γ−1)). For example, γ = 1.4 and M =
    ''' 0.5 give a factor of 1.05^2.5 ≈ 1.13. EndPoint 0 averages the two ends.
    ''' </summary>
    Friend Function DensityStagnationInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double
        Dim rho1 As Double
        Dim rho2 As Double


        With PipeObj(Pipe)
            If EndPoint > 0 Then
                DensityStagnationInPipe = DensityStaticInPipe(Pipe, EndPoint, -1.0E+20) * _
                (1.0# + (.OutputGamma(EndPoint) - 1.0#) / 2.0# * (.OutputMachNumber(EndPoint) ^ 2)) ^ (1.0# / (.OutputGamma(EndPoint) - 1.0#))
            Else
                rho1 = DensityStaticInPipe(Pipe, 1, -1.0E+20) * (1.0# + (.OutputGamma(1) - 1.0#) / 2.0# * (.OutputMachNumber(1) ^ 2)) ^ (1.0# / (.OutputGamma(1) - 1.0#))
                rho2 = DensityStaticInPipe(Pipe, 2, -1.0E+20) * (1.0# + (.OutputGamma(2) - 1.0#) / 2.0# * (.OutputMachNumber(2) ^ 2)) ^ (1.0# / (.OutputGamma(2) - 1.0#))
                DensityStagnationInPipe = 0.5 * (rho1 + rho2)
            End If
        End With

    End Function

    ''' <summary>
    ''' The default mdot sentinel falls below the threshold, so the pipe's signed stored flow is
    ''' used. A negative stored flow therefore takes the pressure–temperature path. Otherwise static
    ''' density is mass flow/(area·velocity). A velocity below 0.0001 or a non-positive flow falls
    ''' back to DensityFromPT.
    ''' </summary>
    Friend Function DensityStaticInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer, Optional ByRef mdot As Double = -1.0E+20) As Double
        Dim velocity As Double
        Dim mainMdot As Double
        Dim tolerance As Double

        tolerance = 0.0001
        With PipeObj(Pipe)
            If mdot > -1.2157665459056929E+19 Then
                mainMdot = Math.Abs(mdot)
            Else
                mainMdot = .OutputFlowPipe
            End If
            If EndPoint > 0 Then
                velocity = Math.Abs(VelocityInPipe(Pipe, EndPoint))
            Else
                ' For the whole pipe, the signed end velocities are averaged before the absolute
                ' value is taken.
                velocity = Math.Abs(0.5 * (VelocityInPipe(Pipe, 1) + VelocityInPipe(Pipe, 2)))
            End If
            If velocity < tolerance Or mainMdot <= 0.0# Then
                DensityStaticInPipe = DensityFromPT(Pipe, EndPoint)
            Else
                DensityStaticInPipe = Math.Abs(mainMdot / (.Area(diaChangeEnum.diaSolverReduced) * velocity))
            End If
        End With

    End Function


    ''' <summary>
    ''' Detects a stalled local iteration. A negative count restarts the baseline, and any new
    ''' minimum resets the count. After 20 calls without improvement, the 21st records the stall and
    ''' sets the count to −2, so the next call starts over.
    ''' </summary>
    Private Sub DetectLocalIteration(ByRef ObjNumber As Integer, ByRef IterProperty As String, ByRef RoutineID As Integer, ByRef LocalError As Double, ByRef LocalTolerance As Double, ByRef LocalCount As Integer, ByRef LocalMinimum As Double)

        If LocalCount < 0 Then
            LocalMinimum = LocalError
            LocalCount = 0
        ElseIf LocalError < LocalMinimum Then
            LocalMinimum = LocalError
            LocalCount = 0
        ElseIf LocalCount < 20 Then
            LocalCount += 1
        Else
            SetLocalIterationStrings(ObjNumber, IterProperty, RoutineID, LocalError, LocalTolerance)
            LocalCount = -2
        End If

    End Sub

    ''' <summary>
    ''' Returns −v/P·ΔP/Δv, with v = 1/rho, from a central difference of ±1% of P. An ideal gas
    ''' gives about 1. The Simplified setting, equal volumes or a runtime error also return 1. A
    ''' non-positive Pipe takes Rg from pipe 1.
    ''' </summary>
    Friend Function GammaCorrection(ByRef Pipe As Integer, ByVal P1 As Double, ByVal T1 As Double, Optional ByRef Rg As Double = -1) As Double
        Dim StagnationDensity As Double
        Dim rho2 As Double
        Dim rho3 As Double
        Dim DeltaP As Single
        Dim UpperPressure As Double
        Dim LowerPressure As Double

        On Error GoTo ErrorOccurred

        If SystemData.GammaAccuracy = 2 Then Return 1.0#   'Simplified

        DeltaP = 0.01 * P1

        If Rg < 0.0# Then
            If Pipe > 0 Then
                Rg = PipeObj(Pipe).OutputRg(1)
            Else
                Rg = PipeObj(1).OutputRg(1)
            End If
        End If

        ' ΔP is fixed before this shift, so a pressure outside the limits is moved just inside
        ' them by 1.01·ΔP.
        If P1 > MaxPressureLimit Then
            P1 = MaxPressureLimit - DeltaP * 1.01
        ElseIf P1 < MinPressureLimit Then
            P1 = MinPressureLimit + DeltaP * 1.01
        End If

        UpperPressure = P1 + DeltaP
        LowerPressure = P1 - DeltaP


        If UpperPressure > MaxPressureLimit Then
            UpperPressure = MaxPressureLimit
        ElseIf UpperPressure < MinPressureLimit Then
            UpperPressure = MinPressureLimit
        End If

        If LowerPressure > MaxPressureLimit Then
            LowerPressure = MaxPressureLimit
        ElseIf LowerPressure < MinPressureLimit Then
            LowerPressure = MinPressureLimit
        End If

        StagnationDensity = 1.0# / rho(Pipe, P1, T1, Rg, -1)
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
        rho2 = 1.0# / rho(Pipe, UpperPressure, T1, Rg, -1)
        rho3 = 1.0# / rho(Pipe, LowerPressure, T1, Rg, -1)

        ' If the volumes are not ordered v(upper) < v < v(lower), the interval is widened to ±2%
        ' once.
        If Not (StagnationDensity < rho3) OrElse Not (StagnationDensity > rho2) Then
            UpperPressure = UpperPressure + DeltaP
            LowerPressure = LowerPressure - DeltaP
            rho2 = 1.0# / rho(Pipe, UpperPressure, T1, Rg, -1)
            rho3 = 1.0# / rho(Pipe, LowerPressure, T1, Rg, -1)
        End If

        If rho2 - rho3 <> 0.0# Then
            GammaCorrection = -StagnationDensity / P1 * (UpperPressure - LowerPressure) / (rho2 - rho3)
            Exit Function
        End If

' This is reached both on a runtime error and by falling through when rho2 equals rho3.
ErrorOccurred:
        Err.Number = 0
        GammaCorrection = 1.0#

    End Function
End Module
