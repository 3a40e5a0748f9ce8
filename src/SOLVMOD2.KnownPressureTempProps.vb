' Derives the flow state at a pipe end from mass flow plus whichever pair of quantities is known:
' static and stagnation pressure and temperature, Mach number, Z, gamma and stagnation enthalpy.
' It also decides whether a solver leg's choke status should change. The compressor routines take
' the static state at the upstream pipe end of a junction and raise the temperature along a
' polytropic or mean-gamma path. They hand each temperature guess to CalcProp_Known_T_P or
' CalcProp_Known_T_Po for the downstream pipe. Five of the six calculation routines iterate until
' one variable's relative change falls below 0.000001 or Max_Local_Iterations is passed, calling
' DetectLocalIteration near convergence and SetLocalIterationStrings at the cap. All share
' PipeObj, JctObj, SolverLegObj, SolverError and AutoDetectLocal, and they return early when
' SolverError equals STMCALC_ERROR or is -5 or below.
Partial Module SOLVMOD2



    ''' <summary>
    ''' Finds the downstream state after a compressor when the static pressure P1 at the downstream
    ''' pipe end is known; T1, M1, Z1, GAMMA and the stagnation values come back ByRef. Only the
    ''' magnitude of mdot1 is used. A PolyCon above zero is the polytropic exponent; zero or below
    ''' falls back to a gamma averaged between the upstream end and the latest downstream value.
    ''' </summary>
    Private Sub CalcProp_Known_P_PolyCon(ByVal UpPipe As Integer, ByVal DownPipe As Integer, ByVal JctIndex As Integer, ByVal mdot1 As Double, ByRef Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByVal P1 As Double, ByRef T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double, ByVal PolyCon As Single)


        Dim a As Double
        Dim b As Double
        Dim Hi_static As Double
        Dim ru As Double, Ru2 As Double
        Dim gamma2 As Double
        Dim Z2 As Double
        Dim Ca As Double
        Dim rg As Double
        Dim H1 As Single
        Dim GAmma_Trans As Double
        ' Weight given to each new temperature when damping is active: with 0.5, a previous 600
        ' and a raw 640 give 620.
        Dim f1 As Single = 0.5! 'Delta T damper
        Dim T1_Last As Double
        Dim M1_Last As Double
        Dim UpFlow As Boolean

        mdot1 = Math.Abs(mdot1)
        Dim DownPipeEP As Integer
        ' Both endpoints are the pipe ends touching junction JctIndex, so the upstream values read
        ' below are the ones at the compressor.
        Dim UpPipeEP As Integer = FindPipeEndpoint(UpPipe, JctIndex)
        DownPipeEP = FindPipeEndpoint(DownPipe, JctIndex)

        ' GetPandTStatic fills a and b with the upstream static pressure and temperature, which
        ' stay fixed as the reference state for every pass of the loop.
        With PipeObj(UpPipe)
            rg = .OutputRg(UpPipeEP)
            gamma2 = .OutputGamma(UpPipeEP)
            Z2 = .OutputZ(UpPipeEP)

            'Calculate Ps, Ts for the UpStream Pipe based on its Pstag, Tstag and MachNumber
            GetPandTStatic(UpPipe, .OutputPressureStag(UpPipeEP), .OutputTemperatureStag(UpPipeEP), .OutputMachNumber(UpPipeEP), gamma2, rg, a, b, -1.0#)

            Hi_static = .OutputEnthalpyStag(UpPipeEP)
        End With

        'For PolyCon Compressors
        'Ts2= TS1 *(Ps2/PS1)^((PolyCon-1)/PolyCon)

        GAMMA = gamma2
        ' GAMMA and Z1 start at the upstream values, so the first pass has Z2/Z1 = 1 and a mean
        ' gamma equal to the upstream gamma.
        GAmma_Trans = gamma2
        Z1 = Z2
        ' The stored downstream Mach number seeds M1 so the first convergence test has a previous
        ' value.
        M1 = PipeObj(DownPipe).OutputMachNumber(DownPipeEP)

        ' The negative start value marks the first pass; damping only applies once T1_Last holds a
        ' positive temperature.
        T1 = -1.0#
        Dim Iteration As Long = 0L
        Dim Derror As Double
        Dim Limit As Double
        Dim Tolerance As Double = 0.000001
        Dim autoset As Integer = -1
        Do
            Iteration = Iteration + 1
            M1_Last = M1
            T1_Last = T1
            'Ps2= Ts2 *(Ps1/Pt2)^((gamma-1)/gamma) = Ts2*(Ps1/Pt1/(Pt2/Pt1)^((gamma-1)/gamma))

            If PolyCon > 0 Then
                ' Polytropic relation scaled by the compressibility ratio. For example, PolyCon
                ' 1.3 and P1/a = 2 give an exponent of 0.3/1.3 ≈ 0.231 and 2^0.231 ≈ 1.17, so T1 ≈
                ' 1.17·b when Z1 equals Z2.
                T1 = b * (P1 / a) ^ ((PolyCon - 1) / PolyCon) * Z2 / Z1
            Else
                ' The exponent uses the mean of the upstream gamma and the GAMMA from the previous
                ' CalcProp_Known_T_P call, so it shifts from pass to pass.
                GAmma_Trans = (gamma2 + GAMMA) / 2.0#
                T1 = b * (P1 / a) ^ ((GAmma_Trans - 1) / GAmma_Trans) * Z2 / Z1
            End If
            ' Damping applies only when the Z ratio is below SONIC_MACH_NUMBER or above 1.01 and a
            ' previous temperature exists.
            If (Math.Abs(Z2 / Z1) < SONIC_MACH_NUMBER Or Math.Abs(Z2 / Z1) > 1.01) And T1_Last > 0.0# Then
                'Damping prevents oscillation
                'This is only necessary for temperatures that are likely to result in oscillation
                'By restricting the use to only those conditions the damping factor (F1) can greatly speed up
                'the solution in many cases where it is not needed.
                T1 = T1_Last + f1 * (T1 - T1_Last)
            End If


            T1 = TemperatureLimit(T1)
            ' Returns M1, Z1, GAMMA and the stagnation values for the limited T1; the new Z1 and
            ' GAMMA feed the next temperature.
            CalcProp_Known_T_P(DownPipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
            ' Leaving on zero Mach avoids dividing by M1 below, and the last state stands as the
            ' result.
            If M1 = 0.0# Then Exit Do
            'Local iteration error checking
            'Warns of solution oscillation and eventual Solver Failure
            Derror = Math.Abs((M1 - M1_Last) / M1)
            ' Within 100 times the tolerance the local-iteration check runs. A SolverError of -5
            ' or below abandons the routine, skipping the isothermal step, while autoset -2 only
            ' ends the loop.
            If Derror < Tolerance * 100 And AutoDetectLocal = -1 Then
                Call DetectLocalIteration(-DownPipe, "Compressor Mach Number", 309, Derror, Tolerance, autoset, Limit)
                If SolverError <= -5 Then Exit Sub
                If autoset = -2 Then Exit Do
            End If
        Loop Until Derror < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations

        ' Hitting the cap records the unconverged Mach number but keeps the last values.
        If Iteration > ComponentData.SolutionData.Max_Local_Iterations Then SetLocalIterationStrings(-DownPipe, "Compressor Mach Number", 209, Derror, Tolerance)

        ' For an isothermal downstream pipe, the final T1, P1, M1 and stagnation values go through
        ' IsothermalPipeInlet, which receives them ByRef along with rg and H1.
        If PipeObj(DownPipe).HeatTransferModel = HT.Isothermal Then
            Call IsothermalPipeInlet(DownPipe, T1, Po1, To1, mdot1, P1, M1, Z1, rg, H1, GAMMA)
        End If

        If SolverError <= -5 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Same compressor calculation, but the downstream stagnation pressure Po1 is fixed and P1 is
    ''' an output. Because CalcProp_Known_T_Po rewrites P1 each pass, the next temperature uses the
    ''' updated ratio P1/a, so pressure and temperature converge together.
    ''' </summary>
    Private Sub CalcProp_Known_Po_PolyCon(ByVal UpPipe As Integer, ByVal DownPipe As Integer, ByVal JctIndex As Integer, ByVal mdot1 As Double, ByVal Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByRef P1 As Double, ByRef T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double, ByVal PolyCon As Single)

        Dim a As Double
        Dim b As Double
        Dim Hi_static As Double
        Dim ru As Double, Ru2 As Double
        Dim gamma2 As Double
        Dim Z2 As Double
        Dim Ca As Double
        Dim rg As Double
        Dim H1 As Single
        Dim GAmma_Trans As Double
        Dim f1 As Single = 0.5! 'Delta T damper
        Dim T1_Last As Double
        Dim M1_Last As Double
        Dim UpFlow As Boolean
        mdot1 = Math.Abs(mdot1)
        Dim DownPipeEP As Integer
        Dim UpPipeEP As Integer = FindPipeEndpoint(UpPipe, JctIndex)
        DownPipeEP = FindPipeEndpoint(DownPipe, JctIndex)

        With PipeObj(UpPipe)
            rg = .OutputRg(UpPipeEP)
            gamma2 = .OutputGamma(UpPipeEP)
            Z2 = .OutputZ(UpPipeEP)

            'Calculate Ps, Ts for the UpStream Pipe based on its Pstag, Tstag and MachNumber
            GetPandTStatic(UpPipe, .OutputPressureStag(UpPipeEP), .OutputTemperatureStag(UpPipeEP), .OutputMachNumber(UpPipeEP), gamma2, rg, a, b, -1.0#)

            Hi_static = .OutputEnthalpyStag(UpPipeEP)
        End With

        'For PolyCon Compressors
        'Ts2= TS1 *(Ps2/PS1)^((PolyCon-1)/PolyCon)

        GAMMA = gamma2
        GAmma_Trans = gamma2
        Z1 = Z2
        M1 = PipeObj(DownPipe).OutputMachNumber(DownPipeEP)
        With PipeObj(DownPipe)
            ' The starting static pressure comes from Po1 and the downstream pipe's stored Mach
            ' number, Rg and temperatures at the junction end, so the first temperature step has a
            ' pressure ratio to use.
            P1 = PStatic(DownPipe, Po1, M1, GAMMA, .OutputRg(DownPipeEP), .OutputTemperatureStag(DownPipeEP), .OutputTemperatureStatic(DownPipeEP), -1.0!)
        End With


        T1 = -1.0#
        Dim Iteration As Long = 0L
        Dim Derror As Double
        Dim Limit As Double
        Dim Tolerance As Double = 0.000001
        Dim autoset As Integer = -1
        Do
            Iteration = Iteration + 1
            M1_Last = M1
            T1_Last = T1
            'Ps2= Ts2 *(Ps1/Pt2)^((gamma-1)/gamma) = Ts2*(Ps1/Pt1/(Pt2/Pt1)^((gamma-1)/gamma))

            If PolyCon > 0 Then
                T1 = b * (P1 / a) ^ ((PolyCon - 1) / PolyCon) * Z2 / Z1
            Else
                GAmma_Trans = (gamma2 + GAMMA) / 2.0#
                T1 = b * (P1 / a) ^ ((GAmma_Trans - 1) / GAmma_Trans) * Z2 / Z1
            End If
            If (Math.Abs(Z2 / Z1) < SONIC_MACH_NUMBER Or Math.Abs(Z2 / Z1) > 1.01) And T1_Last > 0.0# Then
                'Damping prevents oscillation
                'This is only necessary for temperatures that are likely to result in oscillation
                'By restricting the use to only those conditions the damping factor (F1) can greatly speed up
                'the solution in many cases where it is not needed.
                T1 = T1_Last + f1 * (T1 - T1_Last)
            End If


            T1 = TemperatureLimit(T1)
            CalcProp_Known_T_Po(DownPipe, mdot1, Po1, To1, Ho1, P1, T1, M1, Z1, GAMMA)
            ' Zero Mach does not end this loop; the absolute change is used instead, so M1 going
            ' from 0.2 to 0 gives 0.2 and iteration continues. Limit and Derror swap roles
            ' compared with the routine above.
            If M1 <> 0.0# Then Limit = Math.Abs((M1 - M1_Last) / M1) Else Limit = Math.Abs(M1 - M1_Last)
            If Limit < Tolerance * 100 And AutoDetectLocal = -1 Then
                Call DetectLocalIteration(-DownPipe, "Compressor Mach Number", 309, Limit, Tolerance, autoset, Derror)
                If SolverError <= -5 Then Exit Sub
                If autoset = -2 Then Exit Do
            End If
        Loop Until Limit < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations

        If Iteration > ComponentData.SolutionData.Max_Local_Iterations Then SetLocalIterationStrings(-DownPipe, "Compressor Mach Number", 209, Limit, Tolerance)

        If PipeObj(DownPipe).HeatTransferModel = HT.Isothermal Then
            Call IsothermalPipeInlet(DownPipe, T1, Po1, To1, mdot1, P1, M1, Z1, rg, H1, GAMMA)
        End If

        If SolverError <= -5 Then Exit Sub

    End Sub

    ''' <summary>
    ''' Given static T1 and Mach M1, solves for the static pressure that carries mdot1 through the
    ''' solver flow area, then the stagnation values. Properties are re-evaluated at each new
    ''' pressure, so Z, gamma and sound speed move with P1 until it settles.
    ''' </summary>
    Private Sub CalcProp_Known_T_M(ByVal Pipe As Integer, ByVal mdot1 As Double, ByRef Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByRef P1 As Double, ByVal T1 As Double, ByVal M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim Area As Double
        Dim Ca As Double
        Dim rg As Single
        Dim CpL As Single
        Dim SonicL As Double
        Dim P1_Last As Double
        Dim Iteration As Long
        Dim Derror As Double
        Dim Limit As Double
        Dim Tolerance As Double
        Dim autoset As Integer
        Dim HiStatic As Double

        ' Entry values are kept so that a one-pass solve can return the caller's own numbers when
        ' the new ones are close.
        Dim ToSaved As Double = To1
        ' PoSaved holds the incoming static P1, taken before the 15.0 default, so a zero input is
        ' never restored.
        Dim PoSaved As Double = P1
        Dim ZSaved As Double = Z1
        Dim GAMMASAVED As Double = GAMMA

        mdot1 = Math.Abs(mdot1)

        If P1 = 0.0# Then P1 = 15.0#


        ' The gas constant comes from the pipe's first output endpoint, as in the other
        ' known-state routines here.
        rg = PipeObj(Pipe).OutputRg(1)

        GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        Tolerance = 0.000001
        Iteration = 0
        autoset = -1
        Do
            Iteration = Iteration + 1
            P1_Last = P1
            ' Ca is the velocity, Mach times sound speed; the 0.000001 floor keeps a zero Mach
            ' from dividing by zero on the next line.
            Ca = M1 * SonicL
            If Ca <= 0 Then Ca = 0.000001
            ' Area actually holds mdot1 divided by solver area and velocity, which is the density
            ' needed to carry the flow.
            Area = mdot1 / (PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * Ca)
            ' Pressure from Z·rho·Rg·T times the fixed factor; a non-positive result is floored so
            ' the property call and the relative error below get a positive P1.
            P1 = Z1 * Area * rg * T1 * 5.40395279239963
            If P1 <= 0.0# Then P1 = 0.000001
            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
            If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            Limit = Math.Abs((P1 - P1_Last) / P1)
            If Limit < Tolerance * 100 And AutoDetectLocal = -1 Then
                Call DetectLocalIteration(-Pipe, "Static Pressure", 316, Limit, Tolerance, autoset, Derror)
                If SolverError <= -5 Then Exit Sub
                'Jump out of the solution attempt loop for this pipe
                If autoset = -2 Then Exit Do
            End If
        Loop Until Limit < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations

        Call GetPandTStag(Pipe, P1, T1, M1, GAMMA, rg, Po1, To1, -1.0#)
        HiStatic = H_From_T(T1, P1, Pipe)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        ' Static enthalpy plus the kinetic term 0.5·(M·a)^2 over the fixed divisor, using the last
        ' sound speed.
        Ho1 = HiStatic + 0.5 * SonicL ^ 2 * M1 ^ 2 / 25036.849038259825

        ' When one pass was enough, P1 reverts to a positive caller value, and To1, Z1 and GAMMA
        ' revert unless ChangedAlotDouble flags them at 0.000005. The cap message can only follow
        ' more than one pass.
        If Iteration = 1 Then
            'The first iteration is considered to yield good values
            'even if accuracy is not yet attained.
            'Pressure set to user specified value
            If PoSaved > 0.0# Then P1 = PoSaved
            If ChangedAlotDouble(To1, ToSaved, 0.000005) = False Then
                To1 = ToSaved
            End If
            If ChangedAlotDouble(Z1, ZSaved, 0.000005) = False Then
                Z1 = ZSaved
            End If
            If ChangedAlotDouble(GAMMA, GAMMASAVED, 0.000005) = False Then
                GAMMA = GAMMASAVED
            End If
        ElseIf Iteration > ComponentData.SolutionData.Max_Local_Iterations Then
            Call SetLocalIterationStrings(-Pipe, "Static Pressure", 216, Limit, Tolerance)
        End If

    End Sub
    ''' <summary>
    ''' Direct case with no iteration: density at known T1 and P1 gives velocity, and Mach is
    ''' velocity over sound speed. For example, mdot1 10, solver area 0.5 and density 0.2 give a
    ''' velocity of 100; with a sound speed of 1000, M1 is 0.1.
    ''' </summary>
    Private Sub CalcProp_Known_T_P(ByVal Pipe As Integer, ByVal mdot1 As Double, ByRef Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByVal P1 As Double, ByVal T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim Area As Double
        Dim rhol As Double
        Dim rg As Double
        Dim CpL As Single
        Dim SonicL As Double
        Dim HiStatic As Double

        mdot1 = Math.Abs(mdot1)


        rg = PipeObj(Pipe).OutputRg(1)

        GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        rhol = rho(Pipe, P1, T1, rg, Z1)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        Area = mdot1 / (PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced) * rhol)
        M1 = Area / SonicL
        ' Any Mach above 1 becomes 0.999, so this routine never reports supersonic flow; the
        ' kinetic term below still uses the uncapped velocity.
        If M1 > 1.0# Then M1 = 0.999
        Call GetPandTStag(Pipe, P1, T1, M1, GAMMA, rg, Po1, To1, -1.0#)
        HiStatic = H_From_T(T1, P1, Pipe)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        Ho1 = HiStatic + 0.5 * Area ^ 2 / 25036.849038259825

    End Sub
    ''' <summary>
    ''' With static T1 and stagnation Po1 known, cycles through stagnation temperature, Mach from
    ''' the flow function and static pressure until P1 settles.
    ''' </summary>
    Private Sub CalcProp_Known_T_Po(ByVal Pipe As Integer, ByVal mdot1 As Double, ByVal Po1 As Double, ByRef To1 As Double, ByRef Ho1 As Double, ByRef P1 As Double, ByVal T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim Ca As Double
        Dim rg As Double
        Dim CpL As Single
        Dim SonicL As Double
        Dim P1_Last As Double
        Dim Iteration As Long
        Dim Derror As Double
        Dim Limit As Double
        Dim Tolerance As Double
        Dim autoset As Integer
        Dim PSaved As Double = P1
        Dim ToSaved As Double = To1
        Dim M1Saved As Double = M1
        Dim ZSaved As Double = Z1
        Dim GAMMASAVED As Double = GAMMA

        mdot1 = Math.Abs(mdot1)
        rg = PipeObj(Pipe).OutputRg(1)

        ' The first static-pressure guess uses Po1 with the incoming M1 and GAMMA; pipe index -1
        ' is passed here, unlike the in-loop call.
        P1 = PStatic(-1, Po1, M1, GAMMA, rg, Ca, Ca, -1.0!)

        Iteration = 0L
        Tolerance = 0.000001
        autoset = -1
        Do
            Iteration = Iteration + 1
            P1_Last = P1
            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
            If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub

            ' To1 is refreshed from the current static state first, because F_Trans needs the
            ' stagnation temperature matching this T1 and P1.
            To1 = TStag(Pipe, T1, P1, M1, GAMMA, rg, To1)
            ' M_Trans turns the flow-function value for Po1, To1, mdot1 and solver area into a
            ' Mach number with the latest Z1 and GAMMA.
            M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)), Z1, GAMMA, rg)
            'from total Qualities Pt, Tt, and Mdot calculate the static pressure
            'at the end of pipe pipe after Tt is derived from the convergence of the
            'static Tdn  and Mdot.
            P1 = PStatic(Pipe, Po1, M1, GAMMA, rg, To1, T1, -1.0!)
            Derror = Math.Abs((P1 - P1_Last) / P1)
            If Derror < Tolerance * 100 And AutoDetectLocal = -1 Then
                Call DetectLocalIteration(-Pipe, "Static Pressure", 317, Derror, Tolerance, autoset, Limit)
                If SolverError <= -5 Then Exit Sub
                'Jump out of the solution attempt loop for this pipe
                If autoset = -2 Then Exit Do
            End If
        Loop Until Derror < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations

        Ho1 = H_From_T(T1, P1, Pipe) + 0.5 * SonicL ^ 2 * M1 ^ 2 / 25036.849038259825

        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub

        ' If P1 stayed within 0.000001 of its entry value, the caller's P1 is returned, and M1,
        ' To1, Z1 and GAMMA each revert when within 0.000005. This test ignores the iteration
        ' count, and the cap message appears only when P1 moved.
        If ChangedAlotDouble(P1, PSaved, 0.000001) = False Then
            P1 = PSaved
            If ChangedAlotDouble(M1, M1Saved, 0.000005) = False Then
                M1 = M1Saved
            End If
            If ChangedAlotDouble(To1, ToSaved, 0.000005) = False Then
                To1 = ToSaved
            End If
            If ChangedAlotDouble(Z1, ZSaved, 0.000005) = False Then
                Z1 = ZSaved
            End If
            If ChangedAlotDouble(GAMMA, GAMMASAVED, 0.000005) = False Then
                GAMMA = GAMMASAVED
            End If
        ElseIf Iteration > ComponentData.SolutionData.Max_Local_Iterations Then
            SetLocalIterationStrings(-Pipe, "Static Pressure", 217, Derror, Tolerance)
        End If

    End Sub
    ''' <summary>
    ''' Properties are first taken at the stagnation state to seed Mach; each pass then recomputes
    ''' the static state, the properties and Mach until M1 settles.
    ''' </summary>
    Private Sub CalcProp_Known_To_Po(ByVal Pipe As Integer, ByVal mdot1 As Double, ByVal Po1 As Double, ByVal To1 As Double, ByRef Ho1 As Double, ByRef P1 As Double, ByRef T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)
        'This solves the problem when mass flow is known and the upstream pressure and temperature
        '  are known.  This usually occurs at the ano of a pipe where that pipe connects to a plenum

        Dim rg As Double
        Dim CpL As Single
        Dim SonicL As Double
        Dim HiStatic As Double
        Dim M1_Last As Double
        Dim Iteration As Long
        Dim Derror As Double
        Dim Limit As Double
        Dim Tolerance As Double
        Dim autoset As Integer
        Dim MSaved As Double = M1
        Dim TSaved As Double = T1
        Dim PSaved As Double = P1
        Dim ZSaved As Double = Z1
        Dim GAMMASAVED As Double = GAMMA

        mdot1 = Math.Abs(mdot1)
        rg = PipeObj(Pipe).OutputRg(1)
        GetProps_Cp_Gamma_Z_ASonic(Pipe, To1, Po1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub

        M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)), Z1, GAMMA, rg)
        Iteration = 0L
        Tolerance = 0.000001
        autoset = -1
        ' An isothermal pipe pins T1 to its ambient temperature and iterates only P1; otherwise
        ' GetPandTStatic derives both P1 and T1 from the stagnation state each pass.
        If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
            T1 = PipeObj(Pipe).AmbientTemperatureDegR

            Do
                Iteration = Iteration + 1
                M1_Last = M1
                P1 = PStatic(Pipe, Po1, M1, GAMMA, rg, To1, T1, -1.0!)
                GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
                If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)), Z1, GAMMA, rg)
                ' Zero Mach ends the loop before the relative error divides by it.
                If M1 = 0.0# Then Exit Do
                Derror = Math.Abs((M1 - M1_Last) / M1)
                If Derror < Tolerance * 100 And AutoDetectLocal = -1 Then
                    Call DetectLocalIteration(-Pipe, "Mach Number", 318, Derror, Tolerance, autoset, Limit)
                    If SolverError <= -5 Then Exit Sub
                    'Jump out of the solution attempt loop for this pipe
                    If autoset = -2 Then Exit Do
                End If
            Loop Until Derror < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations
        Else
            Do
                Iteration = Iteration + 1
                M1_Last = M1
                GetPandTStatic(Pipe, Po1, To1, M1, GAMMA, rg, P1, T1, -1.0#)
                GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, CpL, GAMMA, Z1, SonicL, False, 0.0#, 0.0#, 0.0#, 0.0!, False, False)
                If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)), Z1, GAMMA, rg)
                If M1 = 0.0# Then Exit Do
                Derror = Math.Abs((M1 - M1_Last) / M1)
                If Derror < Tolerance * 100 And AutoDetectLocal = -1 Then
                    Call DetectLocalIteration(-Pipe, "Mach Number", 318, Derror, Tolerance, autoset, Limit)
                    If SolverError <= -5 Then Exit Sub
                    'Jump out of the solution attempt loop for this pipe
                    If autoset = -2 Then Exit Do
                End If
            Loop Until Derror < Tolerance Or Iteration > ComponentData.SolutionData.Max_Local_Iterations
        End If
        HiStatic = H_From_T(T1, P1, Pipe)
        Ho1 = HiStatic + 0.5 * SonicL ^ 2 * M1 ^ 2 / 25036.849038259825

        If SolverError = CodeBase.SolverErrorEnum.STMCALC_ERROR Then Exit Sub

        ' Saved inputs return only when a single pass sufficed and M1 is within 0.000001 of its
        ' entry value; T1, P1, Z1 and GAMMA then revert individually at 0.000005.
        If ChangedAlotDouble(M1, MSaved, 0.000001) = False And Iteration = 1 Then
            M1 = MSaved
            If ChangedAlotDouble(T1, TSaved, 0.000005) = False Then
                T1 = TSaved
            End If
            If ChangedAlotDouble(P1, PSaved, 0.000005) = False Then
                P1 = PSaved
            End If
            If ChangedAlotDouble(Z1, ZSaved, 0.000005) = False Then
                Z1 = ZSaved
            End If
            If ChangedAlotDouble(GAMMA, GAMMASAVED, 0.000005) = False Then
                GAMMA = GAMMASAVED
            End If
        ElseIf Iteration > ComponentData.SolutionData.Max_Local_Iterations Then
            SetLocalIterationStrings(-Pipe, "Mach Number", 218, Derror, Tolerance)
        End If

    End Sub

    ''' <summary>
    ''' Re-examines one leg's choke status and may change it along with NewFlow.
    ''' LocalChokeStatusChange is only ever set True here, never cleared. MachChoke, which defaults
    ''' to 0.99, goes to LegCalcKnownMdot and gates the exit-junction test.
    ''' </summary>
    Friend Sub CheckChokedFlow(ByRef Leg As Integer, ByRef NewFlow As Double, ByRef LocalChokeStatusChange As Boolean,
                               Optional ByRef MachChoke As Single = 0.99!)
        Dim Po1 As Double
        Dim ActiveJct As Integer
        Dim OppositeJct As Integer
        Dim CheckPipe As Integer
        Dim CheckPipeEP As Integer
        Dim FlowSolve As Boolean

        With SolverLegObj(Leg)
            If .LegType > GeneralSolverDefinitions.LegTypeEnum.FlowLeg Then Exit Sub

            ' Statuses at or below CHOKE_RECHECK, CHOKED_REGULAR and CHOKE_UNIQUE are handled; any
            ' other status passes through unchanged.
            Select Case .ChokeStatus
                Case Is <= ChokeParams.CHOKE_RECHECK

                    ' The leg is solved at the given flow and the pipe choke flags are reset; when
                    ' FlowSolve comes back True, the flow is recomputed by LegCalcKnownDP and a
                    ' change is flagged.
                    Call LegCalcKnownMdot(Leg, NewFlow, Po1, FlowSolve, 0, MachChoke, True, True)
                    Call SetPipesChokeStatus(Leg, 0, 0)
                    If FlowSolve Then
                        NewFlow = LegCalcKnownDP(Leg)
                        LocalChokeStatusChange = True

                        ' The flow sign picks the ends: a non-negative flow takes the first
                        ' junction as ActiveJct and the last pipe as CheckPipe, and a negative
                        ' flow takes the reverse.
                        If NewFlow >= 0.0# Then
                            ActiveJct = .FirstJctIndex
                            OppositeJct = .LastJctIndex
                            CheckPipe = .LastPipeIndex(False)
                        Else
                            ActiveJct = .LastJctIndex
                            OppositeJct = .FirstJctIndex
                            CheckPipe = .PipeIndex(1)
                        End If

                        'Was the entire pipe at its last point choked
                        'Lowering the back pressure could make it unchoked.
                        If .ChokeStatus = ChokeParams.CHOKED_REGULAR Then
                            ' If the first choked pipe is CheckPipe itself, the status is promoted
                            ' to CHOKE_UNIQUE when ActiveJct is Exit or NoJunc, or is a spray or
                            ' exit-type junction with one open leg on a leg type below 8.
                            Dim UpMostChokedPipe As Integer = FindFirstChokedPipeInLeg(Leg)
                            If UpMostChokedPipe = CheckPipe Then
                                If JctObj(ActiveJct).JctType = JunctionTypeEnum.Exit Or
                                    JctObj(ActiveJct).JctType = JunctionTypeEnum.NoJunc Then
                                    .ChokeStatus = ChokeParams.CHOKE_UNIQUE
                                ElseIf (JctObj(ActiveJct).JctType = JunctionTypeEnum.SPRAY Or Is_Exit_Type(ActiveJct)) And
                                        .LegType < 8 And
                                        JctObj(ActiveJct).NumOpenLegsAtJct = 1 Then
                                    .ChokeStatus = ChokeParams.CHOKE_UNIQUE
                                End If
                            End If
                        End If
                    End If

                ' Choke flags are cleared and the flow is recomputed from the pressure difference;
                ' the status left after that decides what follows.
                Case ChokeParams.CHOKED_REGULAR
                    Call SetPipesChokeStatus(Leg, 0, 0)
                    NewFlow = LegCalcKnownDP(Leg)
                    If FatalSolverErrorExists() Then Exit Sub
                    If NewFlow >= 0.0# Then
                        ActiveJct = .FirstJctIndex
                        OppositeJct = .LastJctIndex
                        CheckPipe = .LastPipeIndex(False)
                    Else
                        ActiveJct = .LastJctIndex
                        OppositeJct = .FirstJctIndex
                        CheckPipe = .PipeIndex(1)
                    End If

                    'Was the entire pipe at its last point choked
                    'Lowering the back pressure could make it unchoked.
                    If .ChokeStatus = ChokeParams.CHOKED_REGULAR Then
                        Dim UpMostChokedPipe As Integer = FindFirstChokedPipeInLeg(Leg)
                        If UpMostChokedPipe = CheckPipe Then
                            If JctObj(ActiveJct).JctType = JunctionTypeEnum.Exit Or
                                JctObj(ActiveJct).JctType = JunctionTypeEnum.NoJunc Then
                                .ChokeStatus = ChokeParams.CHOKE_UNIQUE
                            ElseIf (JctObj(ActiveJct).JctType = JunctionTypeEnum.SPRAY Or Is_Exit_Type(ActiveJct)) And
                                    .LegType < 8 And
                                    JctObj(ActiveJct).NumOpenLegsAtJct = 1 Then
                                .ChokeStatus = ChokeParams.CHOKE_UNIQUE
                            End If
                        Else
                            'Look to make it unchoked unless the choke start improved its flow
                            Do
                                ' Reached when choking starts before CheckPipe. The loop repeats
                                ' until FindUpPressure_KnownMdot leaves UpMostChokedPipe at 0, and
                                ' a fatal solver error exits.
                                UpdateTimer()
                                Call FindUpPressure_KnownMdot(NewFlow, Leg, UpMostChokedPipe)
                                If FatalSolverErrorExists() Then Exit Sub
                            Loop Until UpMostChokedPipe = 0
                        End If
                    Else
                        ' The leg is no longer regular-choked after the pressure solve, so it is
                        ' marked unchoked and the change is flagged.
                        .ChokeStatus = ChokeParams.UNCHOKED
                        LocalChokeStatusChange = True
                    End If

                Case ChokeParams.CHOKE_UNIQUE
                    ' The stored leg flow is kept and FlowSolve starts True; any test below that
                    ' clears it unchokes the leg.
                    NewFlow = .FlowLeg
                    FlowSolve = True
                    If NewFlow >= 0.0# Then
                        ActiveJct = .FirstJctIndex
                        OppositeJct = .LastJctIndex
                        CheckPipe = .LastPipeIndex(False)
                    Else
                        ActiveJct = .LastJctIndex
                        OppositeJct = .FirstJctIndex
                        CheckPipe = .PipeIndex(1)
                    End If

                    CheckPipeEP = FindPipeEndpoint(CheckPipe, OppositeJct)

                    If JctObj(OppositeJct).JctType = JunctionTypeEnum.SPRAY _
                            And JctObj(OppositeJct).NumOpenLegsAtJct = 1 _
                            And JctObj(OppositeJct).CdASolverExists Then

                        ' A single-leg spray with a solver CdA stays choked only while the spray
                        ' reports itself choked.
                        If Not JctObj(OppositeJct).JSpray.IsChoked Then FlowSolve = False

                    ElseIf Is_Exit_Type(OppositeJct) And JctObj(OppositeJct).NumOpenLegsAtJct = 1 Then
                        'Only bother checking for choked flow if the exit pressure is less than the pressure stagnation accross
                        'the orifice at impact with the ambient
                        CheckPipe = JctObj(OppositeJct).PipeIndex(1)
                        ' For a single-leg exit-type junction, the junction's first pipe replaces
                        ' CheckPipe and its end there supplies the inputs.
                        CheckPipeEP = FindPipeEndpoint(CheckPipe, OppositeJct)

                        With PipeObj(CheckPipe)
                            ' Above MachChoke the unique status stands without further testing; at
                            ' or below it, a False from IsFlowChokedAtJct, fed the pipe end's
                            ' stagnation state and the junction's CdA, unchokes the leg.
                            If .OutputMachNumber(CheckPipeEP) > MachChoke Then
                                'Don't even bother checking for choked flow.  Just go on to iterate to solve this leg
                            ElseIf Not IsFlowChokedAtJct(OppositeJct, CheckPipe, NewFlow, .OutputTemperatureStag(CheckPipeEP),
                                                     .OutputPressureStag(CheckPipeEP), JctObj(OppositeJct).CdASolver(False),
                                                     .OutputGamma(CheckPipeEP), .OutputZ(CheckPipeEP), .OutputRg(CheckPipeEP), .OutputMachNumber(CheckPipeEP)) Then
                                FlowSolve = False
                            End If
                        End With
                    Else
                        ' Other opposite junctions keep choking only while the pipe end's
                        ' stagnation pressure is strictly above the junction's; an equal pressure
                        ' unchokes.
                        If Not (PipeObj(CheckPipe).OutputPressureStag(CheckPipeEP) > JctObj(OppositeJct).OutputPressureStag) Then
                            FlowSolve = False
                        End If
                    End If

                    ' Unchoking changes only the status; NewFlow stays at the stored leg flow.
                    If Not FlowSolve Then
                        .ChokeStatus = ChokeParams.UNCHOKED
                        LocalChokeStatusChange = True
                    End If
            End Select
        End With

    End Sub

End Module
