Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' Choked mass flow through a valve junction from its Cv/Kv, Xt and FP. The result is in
    ''' lbm/sec, or -1 when the junction type and loss type give no Cv.
    ''' </summary>
    Private Function SonicFlowWithCvKv(ByVal jct As Integer, ByVal Pipe As Integer, ByVal To1 As Double, ByVal Po1 As Double, _
ByVal GAMMA As Double, ByVal Z1 As Double, ByVal Rg As Double, ByVal M1 As Double) As Double

        ' Last updated 12-6-00.
        ' Computes the sonic flow Mw through an obstruction
        ' located in a pipe.

        ' INPUT VARIABLES:
        '       TYPE(S)     NAME                      DESCRIPTION
        '       INTEGER     jct                       Index of the junction.
        '       INTEGER     Pipe                      Index of solution pipe.
        '       DOUBLE      To1                       Stagnation temperature (F) ahead
        '                                             of the obstruction.
        '       DOUBLE      Po1                       Stagnation pressure (psia)
        '                                             ahead of the obstruction.
        '       DOUBLE      GAMMA                     Ratio of sp. heats Cp/Cv.
        '       Double      Z1                        Compressibility factor
        '       Double      Rg                        Gas constant
        '       Double      M1                        Mach number

        ' RETURN VARIABLES:
        '       TYPE(S)     NAME                      DESCRIPTION
        '       DOUBLE      SonicFlowWithCvKv         Sonic flow (lbm/sec), -1 if no Cv or Kv applies

        ' LOCAL VARIABLES:
        '       TYPE(S)     NAME                      DESCRIPTION
        '       DOUBLE      D                         Density before the obstruction (lbm/ft**3).
        '       DOUBLE      T1,P1                     Temperature,Pressure of the upstream end of the pipe.
        '       BOOLEAN     CvVariable                Indicates if Cv is variable with Reynolds number
        '       SINGLE      Xt                        Ratio of the pressure drop to the inlet
        '                                             pressure with choked flow
        '       SINGLE      FP                        Piping fitting type factor
        '       SINGLE      R1                        Cv of the valve

        ' Variable declarations


        Dim D As Double
        Dim P1 As Double, T1 As Double
        Dim CvVariable As Boolean = False

        Dim Xt As Single
        Dim R1, FP As Single

        ' -1 is returned when no branch below sets CvVariable, and also when the steam property
        ' call fails at the density step.
        SonicFlowWithCvKv = -1.0
        With JctObj(jct)
            ' In the KFACTOR branches the loss value times its multiplier is used as R1 unchanged.
            ' In the Cv branches it is passed through Kv_To_Cv first.
            If .JctType = JunctionTypeEnum.VALVE Then
                If JctObj(jct).JValve.LossType = ComponentData.JunctionLossesType.KFACTOR Then

                    CvVariable = True

                    R1 = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    Xt = .JValve.XT(GlobalDeclarations.diaChangeEnum.diaSolver)
                    FP = .JValve.FP
                    ' Xt is read first and then replaced by Xtp whenever the piping factor FP
                    ' differs from 1.
                    If FP <> 1.0 Then Xt = .JValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt

                ElseIf JctObj(jct).JValve.LossType = ComponentData.JunctionLossesType.Cv Then
                    CvVariable = True
                    Dim Kv As Single
                    Kv = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    R1 = Units_Mod.Kv_To_Cv(Kv)
                    Xt = .JValve.XT(GlobalDeclarations.diaChangeEnum.diaSolver)
                    FP = .JValve.FP
                    If FP <> 1.0 Then Xt = .JValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                End If

            ElseIf JctObj(jct).JctType = JunctionTypeEnum.CHECK_VALVE Then
                If JctObj(jct).JCheckValve.LossType = ComponentData.JunctionLossesType.KFACTOR Then

                    CvVariable = True

                    R1 = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    Xt = .JCheckValve.XtSolver
                    FP = .JCheckValve.FP
                    If FP <> 1.0 Then Xt = .JCheckValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt

                ElseIf JctObj(jct).JCheckValve.LossType = ComponentData.JunctionLossesType.Cv Then
                    CvVariable = True
                    Dim Kv As Single
                    Kv = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    R1 = Units_Mod.Kv_To_Cv(Kv)
                    Xt = .JCheckValve.XtSolver
                    FP = .JCheckValve.FP
                    If FP <> 1.0 Then Xt = .JCheckValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                End If

            ElseIf JctObj(jct).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                'make sure that everything is converged properly and that the valve is wide open
                If JctObj(jct).JControlValve.LossType = ComponentData.JunctionLossesType.KFACTOR And (JctObj(jct).ModelStatus = ComponentData.JunctionStatusEnum.STAT_FULL_OPEN_1 Or JctObj(jct).ModelStatus = ComponentData.JunctionStatusEnum.STAT_FULL_OPEN_2) Then

                    CvVariable = True

                    R1 = .JControlValve.FullOpenLoss 'Get Kv or Cv from valve junction object
                    Xt = .JControlValve.FullOpenXt
                    FP = .JControlValve.FP
                    If FP <> 1.0 Then Xt = .JControlValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt

                ElseIf JctObj(jct).JControlValve.LossType = ComponentData.JunctionLossesType.Cv And (JctObj(jct).ModelStatus = ComponentData.JunctionStatusEnum.STAT_FULL_OPEN_1 Or JctObj(jct).ModelStatus = ComponentData.JunctionStatusEnum.STAT_FULL_OPEN_2) Then
                    CvVariable = True
                    Dim Kv As Single
                    Kv = .JControlValve.FullOpenLoss 'Get Kv or Cv from valve junction object
                    R1 = Units_Mod.Kv_To_Cv(Kv)
                    Xt = .JControlValve.FullOpenXt
                    FP = .JControlValve.FP
                    If FP <> 1.0 Then Xt = .JControlValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                End If

            ElseIf JctObj(jct).JctType = JunctionTypeEnum.RELIEF_VALVE Then
                If JctObj(jct).JReliefValve.LossType = ComponentData.JunctionLossesType.KFACTOR Then

                    CvVariable = True

                    R1 = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    Xt = .JReliefValve.XtSolver
                    FP = .JReliefValve.FP
                    If FP <> 1.0 Then Xt = .JReliefValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt

                ElseIf JctObj(jct).JReliefValve.LossType = ComponentData.JunctionLossesType.Cv Then
                    CvVariable = True
                    Dim Kv As Single
                    Kv = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue 'Get Kv or Cv from valve junction object
                    R1 = Units_Mod.Kv_To_Cv(Kv)
                    Xt = .JReliefValve.XtSolver
                    FP = .JReliefValve.FP
                    If FP <> 1.0 Then Xt = .JReliefValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt

                ElseIf JctObj(jct).JReliefValve.LossType = ComponentData.JunctionLossesType.BrooksFlowRate Or JctObj(jct).JReliefValve.LossType = ComponentData.JunctionLossesType.GPSASTD787 Then
                    ' For these two relief loss types, Cv depends on the exit pressure. It is
                    ' found first and Xt is then derived from it.
                    CvVariable = True

                    'Single Virtual relief valve.
                    'current Cv and Xt have been calculated for this pressure ratio

                    If .SpecialCondition = ComponentData.JctSpecialCondition.VirtualVRVMAXIMUM Then

                        'use maximum Cv here, at least for the current version in PIPENET.
                        R1 = .JReliefValve.MaxCv * .JReliefValve.LossMultiplierValue

                    Else

                        'We need to calculate Cv before Xt because flow capacity determination uses the P ratio (therefore Pexit)
                        'Crit. Pressure ratio. Calculate for single relief valves which are not in real pipes
                        Dim PExit, TExit As Double

                        'Using Pstatic to determine Pexit
                        GetPandTStatic(Pipe, Po1, To1, M1, GAMMA, Rg, PExit, TExit, -1.0)

                        ' A balanced valve's Cv depends only on PExit. An unbalanced valve also
                        ' uses the stored P_Exit for this junction.
                        If .JReliefValve.Balanced = True Then
                            'Balanced valve always discharges to the same back-pressure.
                            Get_Cv_BalancedReliefValve(jct, PExit, R1, 0, 0)

                        Else
                            'For conventional spring valves discharging to atmosphere, Cv is independent of the
                            'back-pressure. PMAX is known and P1 can be found from the crit. ratio.  Only set when running solver.
                            Get_Cv_UnBalancedReliefValve(jct, PExit, SolveMod.P_Exit(jct), R1, 0, 0, False)

                        End If
                    End If

                    FP = .JReliefValve.FP
                    ' Xt is derived from the Cv just found, so R1 must be set before this call.
                    ' Xtp still overrides it on the next line when FP is not 1.
                    Call Get_Xt_From_Cv(jct, R1, Xt, 0, 0)
                    If FP <> 1.0 Then Xt = .JReliefValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                    'set cv and xt values in the variable valve output arrays, as if this is a choke pt. for relief valves so we can see them without scrolling way to the right
                    .JReliefValve.VariableCvValue = R1
                    .JReliefValve.VariableXtValue = Xt
                End If

            End If

        End With


        If CvVariable = True Then 'Case of Variable Cv/Kv
            ' kv*0.667*Cp*P1*(1-x/(3*Xt))*sqrt(Xt*x/(v*Z1))
            ' Here, Velf = v*Z1 is the velocity at the obstruction
            ' The conversion factors for SI units are:
            '       K = 63.3/13.7 for Mw in lbm/min and P1 in psia
            '        = 63.3*14.7/(60*2.205*13.7*(0.3048**2)) = 10.325
            '       for Mw in Kg/s and P1 in 1000 Pa

            ' TEMPERATURE AND PRESSURE ARE STATIC
            Dim Kappa As Single

            Dim ValveConstant As Single

            ValveConstant = 63.3
            ' Kappa normalises gamma to 1.4, so it is 1 for air-like gamma.
            Kappa = GAMMA / 1.4
            ' Density is taken at static P and T, and these are the values the formula uses.
            Call GetPandTStatic(Pipe, Po1, To1, M1, GAMMA, Rg, P1, T1, -1.0)
            D = rho(Pipe, P1, T1, Rg, Z1)
            If SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function

            ' Choked flow in lbm/sec. Example: R1 100, FP 1, Kappa 1, Xt 0.7, P1 100 psia and D
            ' 0.5 lbm/ft3 give sqrt(35) = 5.916, then 100*0.667*63.3*5.916/3600, about 6.94
            ' lbm/sec.
            SonicFlowWithCvKv = R1 * 0.667 * ValveConstant * FP * Math.Pow(Kappa * Xt * P1 * D, 0.5) / 3600 ' Result in lbm/sec
        End If

    End Function

    ''' <summary>
    ''' Flow through a valve junction from Cv, in lbm/sec, with a low-Reynolds correction. The
    ''' result is 0 when any pressure read is zero or when the steam property call fails.
    ''' </summary>
    Private Function FlowValveCv(ByVal JctIndex As Integer, ByVal Cv As Single, Optional ByVal Xt1 As Single = -1) As Double
        ' Last updated 01-12-04.
        ' Computes the flow through a general valve located in a pipe.

        Dim FluidDensity, Xt As Double
        Dim Pdn, Pup As Double
        Dim FG, FR, X1, FL2 As Double
        Dim A, x, y As Double
        Dim A0, A1 As Double
        Dim Cp As Double
        Dim r, i, n1, n2 As Integer
        Dim TempMakeUp As Double
        Dim FP, FD, FL, IDFinal, Re As Single
        Dim ROV, Cpp, FLCorrected, A2, TempValue As Single
        Dim Fld As Single = 0

        FlowValveCv = 0.0
        Dim outputMwPipe As Double
        Dim UpstreamPressure, DownstreamPressure, DownstreamTemperature As Double
        With JctObj(JctIndex)
            i = .PipeIndex(ComponentData.ConnectionEndEnum.connInlet) 'pipe index of ports or inlet pipe 1
            'simply find the valve flow using the regular valve flow equation, set Xt and Fp to 1
            outputMwPipe = PipeObj(i).OutputFlowPipe
            ' A positive flow in the inlet pipe means flow into the junction. Zero or negative
            ' flow takes the outflow branch.
            If outputMwPipe > 0 Then 'flow goes into junction
                i = .PipeIndex(ComponentData.ConnectionEndEnum.connInlet) 'pipe index of ports or inlet pipe 1
                'this point is generally at the beginning (index 1), or the end of the pipe segment.
                If SolveMod.ReliefValveType(JctIndex) = 3 Then
                    'case of attached tank in which we don't know what the upstream pressure is.
                    'Pexit is a user input for tanks.  Use it as a starting quess frther down in the routine
                    UpstreamPressure = SolveMod.P_Exit(JctIndex)
                    Pup = UpstreamPressure
                Else
                    If .NumberOfPipes = 2 Then
                        'case of no valve flow because pipe 1 has no flow but
                        'other pipes into p1 have flow which is not flowing thru valve located at p1
                        n1 = .PipeIndex(ComponentData.ConnectionEndEnum.connOutlet)
                        n2 = SolveMod.FindPipeEndpoint(n1, JctIndex)
                        With PipeObj(n1)
                            UpstreamPressure = .OutputPressureStag(n2)
                            Pup = PStatic(n1, UpstreamPressure, .OutputMachNumber(n2), .OutputGamma(n2), .OutputRg(n2), .OutputTemperatureStag(n2), .OutputTemperatureStatic(n2), -1)
                        End With
                    Else
                        'end system object case with inflow when attached tank has 0 as p exit.
                        UpstreamPressure = .OutputPressureStag
                        Pup = UpstreamPressure
                    End If

                End If

                ' FlowValveCv was set to 0 at entry, so each of these early exits returns zero
                ' flow.
                If UpstreamPressure = 0.0 Then Exit Function 'resonant condition

                With PipeObj(i) ' Pipe connected to the inlet port of the valve
                    n2 = SolveMod.FindPipeEndpoint(i, JctIndex)
                    Pdn = .OutputPressureStag(n2) ' downstream pressure
                    'here we get the fluid density using stagnation conditions.
                    'However, as we get farther down the pipe, flow separation occurs, creates additional obstruction,
                    'and creates pressure losses in the flow past the point in question.  Therefore, we should actually
                    'use the static conditions when getting density, because we will use these for the flow equation later.
                    'If the valve is located under the upstream end of a vertical pipe, then the pipe temperature may have changed
                    'at the upstream point due to heat transfer loss in the pipe.  This is the expected temperature at that location

                    Call GetPandTStatic(i, Pdn, .OutputTemperatureStag(n2), .OutputMachNumber(n2), .OutputGamma(n2), .OutputRg(n2), DownstreamPressure, DownstreamTemperature, -1.0)

                    FluidDensity = DensityFromPT(i, n2) 'density calculated from stagnation conditions
                    ' Cp here is gamma/1.4, the specific-heat-ratio factor, not a specific heat.
                    Cp = .OutputGamma(n2) / 1.4
                End With
                ' DownstreamPressure divides x further down, so a zero inlet-pipe pressure must
                ' exit before that.
                If Pdn = 0.0 Then Exit Function 'resonant condition

            Else 'flow comes out of junction, find Cv based on outlet pipe
                'determine if end system, or real junction
                n1 = .PipeIndex(ComponentData.ConnectionEndEnum.connInlet) 'pipe index of ports or inlet pipe 1
                If .NumberOfPipes = 2 Then
                    i = .PipeIndex(ComponentData.ConnectionEndEnum.connOutlet)
                    n2 = SolveMod.FindPipeEndpoint(i, JctIndex)
                    With PipeObj(i)
                        Pdn = .OutputPressureStag(n2) ' downstream pressure
                        FluidDensity = DensityFromPT(i, n2)
                        TempMakeUp = .OutputTemperatureStag(n2)
                        GetPandTStatic(i, Pdn, TempMakeUp, .OutputMachNumber(n2), .OutputGamma(n2), .OutputRg(n2), DownstreamPressure, DownstreamTemperature, -1.0)
                        Cp = .OutputGamma(n2) / 1.4
                    End With
                Else

                    n1 = .PipeIndex(ComponentData.ConnectionEndEnum.connInlet) 'pipe index of ports or inlet pipe 1
                    Pdn = .OutputPressureStag
                    DownstreamPressure = Pdn
                    ' i = 0 marks the end-system case. Later code uses it to take density from rho
                    ' instead of a pipe, and to take the ID from n1.
                    i = 0
                    TempMakeUp = .OutputTemperatureStag
                    DownstreamTemperature = TempMakeUp
                End If


                If Pdn = 0.0 Then Exit Function 'resonant condition

                With PipeObj(n1)
                    n2 = SolveMod.FindPipeEndpoint(n1, JctIndex)
                    UpstreamPressure = .OutputPressureStag(n2)
                    Pup = PStatic(n1, UpstreamPressure, .OutputMachNumber(n2), .OutputGamma(n2), .OutputRg(n2), .OutputTemperatureStag(n2), .OutputTemperatureStatic(n2), -1)

                End With
                If UpstreamPressure = 0.0 Then Exit Function 'resonant condition
                If i > 0 Then 'other end is a pipe
                    n2 = SolveMod.FindPipeEndpoint(i, JctIndex)
                    FluidDensity = DensityFromPT(i, n2)  'density calculated from static conditions on the flow out of the junction
                Else
                    ' Convert normal density to static density
                    n2 = SolveMod.FindPipeEndpoint(n1, JctIndex)
                    FluidDensity = rho(n1, DownstreamPressure, DownstreamTemperature, -1.0, -1.0)
                    If SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR Then Exit Function 'fix 209a
                    Cp = PipeObj(n1).OutputGamma(n2) / 1.4
                End If


            End If


            If .JctType = JunctionTypeEnum.VALVE Then
                Xt = .JValve.XT(GlobalDeclarations.diaChangeEnum.diaSolver)
                FP = .JValve.FP
                FD = .JValve.FD
                FL = .JValve.FL * .JValve.FLMultiplier
                If FP <> 1 Then Xt = .JValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                If .JValve.IDSolver > 0 Then
                    ' IDSolver is in feet and 0.08333333 is 1/12, so IDFinal is in inches.
                    ' Example: 0.5 ft becomes 6 in. The junction ID takes priority, then outlet
                    ' pipe i, then inlet pipe n1.
                    IDFinal = (.JValve.IDSolver * .JValve.IDMultiplier) / 0.08333333
                ElseIf i > 0 Then
                    IDFinal = PipeObj(i).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                ElseIf n1 > 0 Then
                    IDFinal = PipeObj(n1).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                End If
            ElseIf .JctType = JunctionTypeEnum.CHECK_VALVE Then
                Xt = .JCheckValve.XtSolver
                FP = .JCheckValve.FP
                FD = .JCheckValve.FD
                FL = .JCheckValve.FL * .JCheckValve.FLMultiplier
                If FP <> 1 Then Xt = .JCheckValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                If .JCheckValve.IDSolver > 0 Then
                    IDFinal = (.JCheckValve.IDSolver * .JCheckValve.IDMultiplier) / 0.08333333
                ElseIf i > 0 Then
                    IDFinal = PipeObj(i).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                ElseIf n1 > 0 Then
                    IDFinal = PipeObj(n1).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                End If
            ElseIf .JctType = JunctionTypeEnum.RELIEF_VALVE Then
                Xt = .JReliefValve.XtSolver
                FP = .JReliefValve.FP
                FD = .JReliefValve.FD
                FL = .JReliefValve.FL * .JReliefValve.FLMultiplier
                If FP <> 1 Then Xt = .JReliefValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                If .JReliefValve.IDSolver > 0 Then
                    IDFinal = (.JReliefValve.IDSolver * .JReliefValve.IDMultiplier) / 0.08333333
                ElseIf i > 0 Then
                    IDFinal = PipeObj(i).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                ElseIf n1 > 0 Then
                    IDFinal = PipeObj(n1).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                End If
            ElseIf .JctType = JunctionTypeEnum.CONTROL_VALVE Then
                Xt = .JControlValve.FullOpenXt
                FP = .JControlValve.FP
                If FP <> 1 Then Xt = .JControlValve.XtpSolver 'IF FP is <> 1, use Xtp instead of Xt
                FD = 1.0
                FL = 1.0
                If .JControlValve.IDSolver > 0 Then
                    ' Unlike the other valve types, the control valve applies no ID multiplier and
                    ' fixes FD and FL at 1.
                    IDFinal = .JControlValve.IDSolver / 0.08333333
                ElseIf i > 0 Then
                    IDFinal = PipeObj(i).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                ElseIf n1 > 0 Then
                    IDFinal = PipeObj(n1).IDFeet(GlobalDeclarations.diaChangeEnum.diaSolverReduced) / 0.08333333
                End If
            End If

            A = 63.3    ' =Cv*flow ValveConstant

        End With 'JctObj(JctIndex)

        ' To avoid getting 0 values
        If FL = 0 Then FL = 1
        ' FL divides FLCorrected and feeds Sqrt(FL) below, so a zero FL would break the Reynolds
        ' correction.
        If FD = 0 Then FD = 1

        ' SOLVE FOR FLOW ASSUMING THAT REYNOLDS NUMBER
        ' IS ACCURATELY REPRESENTED BY CV (OR KV)
        ' OUTPUT PIPE TO THE JUNCTION
        If n1 > 0 Then
            ' r selects the pipe whose Rg gives ROV. n1 is the inlet pipe whenever it was found.
            r = n1
            n2 = SolveMod.FindPipeEndpoint(n1, JctIndex)
        Else 'Input pipe to the junction
            r = i
        End If

        ' The Xt1 argument is applied after the FP/Xtp choice, so a positive Xt1 wins over both Xt
        ' and Xtp. The default of -1 leaves the valve's own value in place.
        If Xt1 > 0 Then Xt = Xt1

        ' x is the pressure-drop ratio against the inlet pipe's static pressure. Example:
        ' DownstreamPressure 100 and Pup 60 give x = 0.4; with Cp 1 and Xt 0.7, y = 1 - 0.4/2.1 =
        ' 0.81. Above Cp*Xt the flow is choked, so x is clipped and y is held at 0.667, which is
        ' the value the y formula gives at x = Cp*Xt.
        x = (DownstreamPressure - Pup) / DownstreamPressure 'x is the pressure ratio, must be less than Xt
        If x <= Cp * Xt Then
            y = 1 - x / (3 * Cp * Xt)
        Else
            y = 0.667
            x = Cp * Xt
        End If

        outputMwPipe = Cv * A * FP * y * System.Math.Pow(DownstreamPressure * x * FluidDensity, 0.5) / 3600

        ' CHECK THE REYNOLDS NUMBER
        ' ReynoldsValve returns 1.0 if the calculated Reynolds
        ' number is greater than 10000.
        ' Otherwise, CHECKFLOW calculates a corrector factor for FL.
        ' Then, the flow is recalculated.
        Re = ReynoldsValve(JctIndex, outputMwPipe, Cv)
        ' At Re of 10000 or more the flow from the Cv equation above is returned unchanged.
        If Re < 10000 Then
            FG = 645
            FR = 13.7
            X1 = 1.7
            FL2 = 890
            ' Assume that 63% of total pressure loss is
            ' due to pipe friction
            ' Cpp is calculated, assuming the flow to have
            ' constant specific heat Cp
            ROV = 1.9858532979618 / (PipeObj(r).OutputRg(n2))
            ' Here, we have to find whether Cv or Cv/D**2 is to be
            ' used in the eqns, which were developed in the 1940's.
            If Cv / IDFinal ^ 2 > 0.016 * FG Then
                Cpp = FL2 / (Cv / IDFinal ^ 2) ^ 2
            Else
                Cpp = 1 + X1 * (Cv / IDFinal ^ 2) ^ (2 / 3)
            End If

            ' Find the corrector factor, fl
            FLCorrected = (0.026 / FL) * Math.Sqrt(Cpp * Re)
            ' Capping at 1 means the low-Reynolds correction can only lower the flow, never raise
            ' it.
            If FLCorrected > 1.0 Then FLCorrected = 1.0

            '    Compute Fld
            If Re <= 10 Then
                ' At Re of 10 or less only the FLCorrected term applies.
                Fld = FLCorrected
            Else

                A0 = 1
                A1 = 0.33 * Math.Sqrt(FL) / Math.Pow(Cpp, 0.25)
                TempValue = Re / 10000
                ' log10(Re/10000) is negative below Re 10000, so A2 starts at 1 at Re 10000 and
                ' falls as Re drops. Fld is the smaller of A2 and FLCorrected.
                A2 = A0 + A1 * CommonNumbers.Log10(TempValue)
                Fld = CommonNumbers.Minimum(A2, FLCorrected)
            End If

            ' Recalculate the flow mw
            outputMwPipe = Cv * FR * Fld / ((DownstreamTemperature / ((DownstreamPressure - Pup) * (DownstreamPressure + Pup) * ROV)) ^ 0.5) / 3600

        End If

        FlowValveCv = outputMwPipe


    End Function

    ''' <summary>
    ''' Calls the ASME 97 steam routine for one property from two known ones, restricted to the
    ''' vapour phase.
    ''' </summary>
    Private Function SteamCalcProp(ByRef KnownPropType1 As Fluid_Mod.stmcalcPropEnum, _
        ByRef KnownPropType2 As Fluid_Mod.stmcalcPropEnum, _
        ByRef FindPropType As Fluid_Mod.stmcalcPropEnum, _
        ByRef KnownProp1 As Double, _
        ByRef KnownProp2 As Double) As Double


        ' Converts array form of input data to variable form and
        ' sets returned data pointer for calling the real workhorse of of subroutine

        '       TYPE(S)     NAME                      DESCRIPTION
        '       INTEGER     NumProps                  Number of properties being calculated

        Dim KnownProps(1) As Double
        Dim FindProps(1) As Integer
        Dim ResultOfPropertyCalculation As Integer

        Dim KnownPropUnits1 As String
        Dim KnownPropUnits2 As String

        Dim NumProps As Integer

        KnownPropUnits1 = Fluid_Mod.GetAppUnitsForStmCalc(KnownPropType1)

        KnownPropUnits2 = Fluid_Mod.GetAppUnitsForStmCalc(KnownPropType2)

        NumProps = 1 ' calculate only one property on this call


        ' Only index 1 of the two-element arrays is used, to match NumProps = 1.
        FindProps(1) = FindPropType
        Call ASME97Steam_Mod.CalcASME97Props(KnownPropType1, KnownProp1, KnownPropUnits1, _
                            KnownPropType2, KnownProp2, KnownPropUnits2, NumProps, FindProps, KnownProps, Fluid_Mod.allowphaseEnum.allowphaseVaporOnly, ResultOfPropertyCalculation)

        ' Result codes 3 and 4 return 0 without setting a solver error. Any other nonzero code
        ' sets STMCALC_ERROR and returns 0.
        If ResultOfPropertyCalculation = 3 Or ResultOfPropertyCalculation = 4 Then Return 0.0
        ' With Option Strict Off, any nonzero integer counts as True here.
        If ResultOfPropertyCalculation Then
            SolveMod.SolverError = SolveMod.SolverErrorEnum.STMCALC_ERROR
            Return 0.0
        End If

        SteamCalcProp = KnownProps(1)

    End Function

    ''' <summary>
    ''' Resets the choke state of every solver leg and every pipe. Both arrays are walked from index
    ''' 1.
    ''' </summary>
    Friend Sub ClearChokeStatus()

        Dim LegIndex As Integer
        For LegIndex = 1 To SolveMod.NumSolverLegObjs
            SolveMod.SolverLegObj(LegIndex).ChokeStatus = ChokeParams.UNCHOKED  '0=unfound
        Next
        Dim PipeNum As Integer
        For PipeNum = 1 To MaxPipeIndex
            PipeObj(PipeNum).ChokeStatus = ChokeParams.UNCHOKED   '0=unfound
        Next
    End Sub

    ''' <summary>
    ''' Downgrades unique choke points to regular ones. Legs in any other choke state are left
    ''' alone.
    ''' </summary>
    Friend Sub ClearChokeUniqueLegs()
        Dim LegIndex As Integer

        For LegIndex = 1 To SolveMod.NumSolverLegObjs
            With SolveMod.SolverLegObj(LegIndex)
                If .ChokeStatus = ChokeParams.CHOKE_UNIQUE Then
                    .ChokeStatus = ChokeParams.CHOKED_REGULAR  'leave only a regular choke pt in these legs.
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Overwrites the listed solver fields of leg ToLegIndex with those of FromLegIndex. Fields not
    ''' listed keep their values.
    ''' </summary>
    Friend Sub CopyLegInfoFrom(ByRef FromLegIndex As Integer, ByRef ToLegIndex As Integer)
        'this sub is called from parallel loop and from switch in flow routines
        'used when this leg is just a subset of the prior leg, due to switch closure
        If GlobalDeclarations.EXE_Mode Then
            ' In EXE mode a failing assignment is skipped, and the target keeps its old value for
            ' that field.
            On Error Resume Next
        End If
        With SolveMod.SolverLegObj(ToLegIndex)
            .LegType = SolveMod.SolverLegObj(FromLegIndex).LegType
            .RLeg = SolveMod.SolverLegObj(FromLegIndex).RLeg
            .RLegChoke = SolveMod.SolverLegObj(FromLegIndex).RLegChoke
            .FlowLeg = SolveMod.SolverLegObj(FromLegIndex).FlowLeg
            .FlowLegUserUnits = SolveMod.SolverLegObj(FromLegIndex).FlowLegUserUnits
            .CompressorDPArray = SolveMod.SolverLegObj(FromLegIndex).CompressorDPArray
            .JetPumpDPArray = SolveMod.SolverLegObj(FromLegIndex).JetPumpDPArray
            .LegDP_Hydro = SolveMod.SolverLegObj(FromLegIndex).LegDP_Hydro
            .AddedTYPressureInLeg = SolveMod.SolverLegObj(FromLegIndex).AddedTYPressureInLeg
            .FlowGroup = SolveMod.SolverLegObj(FromLegIndex).FlowGroup   ' This is needed!!!
            .IsAPumpInLeg = SolveMod.SolverLegObj(FromLegIndex).IsAPumpInLeg
            ' The target leg inherits the source leg's choke state along with its resistance and
            ' flow.
            .ChokeStatus = SolveMod.SolverLegObj(FromLegIndex).ChokeStatus 'necessary to make sure legs dont have types unaccounted for
        End With

    End Sub
    Friend Function CP_Arrow(ByVal Pipe As Integer, ByVal T As Double, ByVal p As Double) As Single
        '       TYPE(S)     NAME                      DESCRIPTION
        '       SINGLE      CP_Arrow                  Specific heat
        '       INTEGER     Pipe                      Index of the pipe
        '       DOUBLE      T,p                       Temperature and static pressure
        Dim n As Integer
        Dim TAIR As Single
        Dim CpVar As Single
        Dim Counter As Integer
        Dim ChempakError As Integer

        ' T and p are passed ByVal, so the limiting here does not change the caller's values.
        T = SolveMod.TemperatureLimit(T)

        Select Case ComponentData.SystemData.DatabaseSource
            Case ComponentData.FluidDatabaseSource.STANDARD
                ' The STANDARD database always reads fluid 1 and does not limit the pressure.
                n = 1
                TAIR = SolveMod.GetTemperatureForProperty(T, SolveMod.Temp_Prop(n))
                ' A curve-fit type other than these two leaves CpVar at 0.
                Select Case ComponentData.SystemData.ProjectFluid(n).SpecificHeatCurveFitType
                    Case CurveFitTypeCP.POLY 'polynomial variable specific heat
                        CpVar = 0
                        ' Polynomial in TAIR with coefficients con(0..Number). Example: con(0)
                        ' 0.24, con(1) 0.00001, TAIR 500 give 0.245.
                        For Counter = 0 To cp_Prop(n).Number
                            CpVar = CpVar + cp_Prop(n).con(Counter) * TAIR ^ Counter
                        Next

                    Case CurveFitTypeCP.BRANDING 'branding curve fit
                        With ComponentData.SystemData.ProjectFluid(n)
                            ' Column 3 of the raw data is interpolated at TAIR, then converted to
                            ' Btu/lbm-R.
                            CpVar = .RawDataSet.GetInterpolatedValue(TAIR, 3, True, False, 0)
                            CpVar = CpVar * Units_Mod.Convert_To_Btu_p_lbm_R(.SpecificHeatUnits)
                        End With

                End Select

                CP_Arrow = CpVar

            Case ComponentData.FluidDatabaseSource.CHEMPAK

                p = PressureLimit(p)


                ' Set the concentrations
                Chempak.AFTSetConcentrations(SolveMod.NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)

                CP_Arrow = CSng(Chempak.AFTGetChempakPropertyPT(5, p, T, 0, ChempakError, 0, True, 1))


            Case ComponentData.FluidDatabaseSource.ASME_STEAM

                p = PressureLimit(p)
                ' This returns 0 when the steam property calculation fails.
                CP_Arrow = SteamCalcProp(Fluid_Mod.stmcalcPropEnum.stmcalcPressure, Fluid_Mod.stmcalcPropEnum.stmcalcTemperature, Fluid_Mod.stmcalcPropEnum.stmcalcCp, p, T)

            Case ComponentData.FluidDatabaseSource.REFPROP

                p = PressureLimit(p)

                'code needed to  get STP composition value as well.
                If SolveMod.NumberOfPureFluids > 1 Then
                    Call UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)  'pipe
                End If

                CP_Arrow = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Cp, p, T, PipeObj(Pipe).FluidComposition, 1, False, False, "")

        End Select


    End Function

End Module
