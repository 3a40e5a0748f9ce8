' Converts between enthalpy, temperature and density for project fluid 1, and solves a pipe's
' static and stagnation state when stagnation enthalpy Ho1 is known together with Mach, static
' pressure or stagnation pressure. Density and enthalpy come from either per-pressure polynomial
' fits or raw-table columns, one for each reference pressure; two curves that bracket P1 are
' evaluated and interpolated by pressure. CalcTableLookupTemp inverts the enthalpy lookup by
' repeated slope steps. The three Known_Ho routines loop over shared property calls, return early
' when SolverError is STMCALC_ERROR, and report through the shared SolverError. Once a loop comes
' within 100 times its tolerance, DetectLocalIteration runs if AutoDetectLocal is -1. After a
' loop, outputs that barely moved revert to their inputs, and an exhausted cap is recorded with
' SetLocalIterationStrings.
Imports System.Math

Partial Module SOLVMOD2

#Region "Components"
#End Region

#Region "Huge Sub"
    ''' <summary>
    ''' Inverts H = HRef + Cp*(T - TRef) for T. Cp is either one stored constant, or is re-evaluated
    ''' at the mean of T and TRef until T changes by less than 0.0001 relatively. If CP_Arrow raises
    ''' STMCALC_ERROR, the function value is never assigned, so it returns 0.
    ''' </summary>
    Private Function CalcRefTemp(ByVal H As Double, ByVal p As Double, ByVal Pipe As Integer) As Double

        Dim FluidID As Integer = 1
        Dim Cp As Single
        Dim T As Double
        Dim x As Long
        ' The constant-Cp shortcut needs a Cp fit with Number 0 plus the matching database source
        ' and fit type; con(0) is then Cp itself. Example: HRef 100, TRef 500, Cp 0.25 and H 150
        ' give T = 50/0.25 + 500 = 700.
        If cp_Prop(FluidID).Number = 0 And SystemData.DatabaseSource = 1 And SystemData.ProjectFluid(1).SpecificHeatCurveFitType = CurveFitTypeEnum.HighPolynomial12th Then
            Cp = cp_Prop(FluidID).con(0)
            T = (H - HRef_Prop(FluidID)) / Cp + TRef_Prop(FluidID)
        Else
            Dim Termx, Ref_Temp, Diff As Double
            Dim Limit As Single = 0.0001

            ' The starting guess takes Cp as HRef/TRef, floored at 0.25 when that ratio is zero or
            ' negative, so the first T never divides by zero.
            Cp = HRef_Prop(FluidID) / TRef_Prop(FluidID)
            If Cp <= 0 Then
                Cp = 0.25
            End If
            T = (H - HRef_Prop(FluidID)) / Cp + TRef_Prop(FluidID)
            ' Termx is offset 0.1% from T, so the first convergence test sees a relative
            ' difference of 0.001 and the loop runs at least once. A zero T would give a zero
            ' offset, hence the fallback to 2.
            Termx = T * 1.001
            If Termx = 0.0 Then Termx = 2
            Termx = TemperatureLimit(Termx)


            x = 0
            Do Until (Abs((Termx - T) / T) < Limit) Or (x > SolutionData.Max_Local_Iterations)
                x += 1

                Termx = T
                ' Cp is taken at the midpoint of T and TRef, the range over which enthalpy
                ' changed; for example, T 600 and TRef 500 use 550.
                Ref_Temp = 0.5 * (T + TRef_Prop(FluidID))
                Ref_Temp = TemperatureLimit(Ref_Temp)
                'Calculate New reference temperature and is passed on to property routines
                Cp = CP_Arrow(Pipe, Ref_Temp, p)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                T = ((H - HRef_Prop(FluidID)) / Cp) + TRef_Prop(FluidID)
                T = TemperatureLimit(T)
                ' Keeping T positive stops the next (Termx - T)/T test from dividing by zero.
                If T <= 0.0 Then
                    T = 0.001
                End If
            Loop
        End If

        CalcRefTemp = TemperatureLimit(T)

#If DEBUG Then
        ' Only debug builds check for exhausted iterations; in release builds the last T is
        ' returned without setting SolverError.
        If (x > SolutionData.Max_Local_Iterations) Then
            If Not EXE_Mode Then Debug.Assert(False)
            SolverError = SolverErrorEnum.REF_TEMPERATURE_ERROR
        End If
#End If

    End Function
    ''' <summary>
    ''' Returns density in lbm/ft3 at T1 and P1. T1 is ByRef and is clamped in place by
    ''' TemperatureLimit, so the caller's variable can change. With one reference pressure the
    ''' single curve is used; otherwise the two curves bracketing P1 are evaluated at Tindex and
    ''' passed to Interpolate_Y by pressure.
    ''' </summary>
    Private Function CalcTableLookupDensity(ByRef T1 As Double, ByRef P1 As Double) As Double

        Dim FluidID As Integer = 1

        Dim Temperature As Single
        Dim R1 As Single
        Dim R2 As Single

        T1 = TemperatureLimit(T1)
        Dim Tindex As Double = SolveMod.GetTemperatureForProperty(T1, SolveMod.Temp_Prop(FluidID))

        ' With NData 1, P1 plays no part; a fit type other than the two handled leaves R1 at 0.
        If rho_Prop(FluidID).NData = 1 Then
            'If table has only one pressure value use 1 to number from rho_prop
            Select Case SystemData.ProjectFluid(1).DensityTableCurveFitType
                Case CurveFitTypeEnum.HighPolynomial12th
                    R1 = 0!
                    For I As Integer = 0 To rho_Prop(FluidID).Number(0)
                        ' Polynomial in Tindex with Number(0)+1 coefficients, since each curve
                        ' stores its own degree.
                        R1 = R1 + rho_Prop(FluidID).con(0, I) * (Tindex ^ I)
                    Next
                Case CurveFitTypeEnum.CurveFit_Table
                    With SystemData.ProjectFluid(1)
                        ' Raw-table values are converted from the table's units to lbm/ft3 after
                        ' interpolation.
                        R1 = .RawDataSet.GetInterpolatedValue(tindex, .GetDensityTableRawDataFirstCol(), True, False)
                        R1 = R1 * Convert_To_lbm_ft3(.DensityTableUnits)
                    End With
            End Select

            Return R1

        Else
            Dim Low As Integer
            Dim High As Integer
            Low = 0
            ' Low stops at the first reference pressure above P1, or at the last curve when P1 is
            ' at or above all of them. With RefPressure {15, 100, 500}, P1 50 gives Low 1 (curves
            ' 0 and 1) and P1 600 gives Low 2 (curves 1 and 2).
            Do Until (P1 < rho_Prop(FluidID).RefPressure(Low)) Or (Low = rho_Prop(FluidID).NData - 1)
                Low = Low + 1
            Loop
            ' A P1 below the first reference pressure leaves Low at 0; raising it to 1 keeps Low -
            ' 1 a valid index, so the lowest two curves are used.
            If Low = 0 Then Low = 1

            '  find (rho) for upper & lower raw data temperature

            Select Case SystemData.ProjectFluid(1).DensityTableCurveFitType
                Case CurveFitTypeEnum.HighPolynomial12th
                    R1 = 0!
                    For I As Integer = 0 To rho_Prop(FluidID).Number(Low - 1)
                        R1 = R1 + rho_Prop(FluidID).con(Low - 1, I) * (Tindex ^ I)
                    Next
                    R2 = 0!
                    For I As Integer = 0 To rho_Prop(FluidID).Number(Low)
                        R2 = R2 + rho_Prop(FluidID).con(Low, I) * (Tindex ^ I)
                    Next
                Case CurveFitTypeEnum.CurveFit_Table
                    With SystemData.ProjectFluid(1)
                        ' Each reference pressure has its own table column counted from the first
                        ' density column, so curve k reads column first + k.
                        R1 = .RawDataSet.GetInterpolatedValue(tindex, .GetDensityTableRawDataFirstCol() + Low - 1, True, False)
                        R1 = R1 * Convert_To_lbm_ft3(.DensityTableUnits)
                    End With
                    With SystemData.ProjectFluid(1)
                        R2 = .RawDataSet.GetInterpolatedValue(tindex, .GetDensityTableRawDataFirstCol() + Low, True, False)
                        R2 = R2 * Convert_To_lbm_ft3(.DensityTableUnits)
                    End With
            End Select

            'interpolation routine
            Return Interpolate_Y(P1, rho_Prop(FluidID).RefPressure(Low - 1), rho_Prop(FluidID).RefPressure(Low), R1, R2)

        End If

    End Function
    ''' <summary>
    ''' Uses the same bracketing scheme as the density lookup, returning Btu/lbm from the enthalpy
    ''' fits or table. T1 is again clamped in place.
    ''' </summary>
    Private Function CalcTableLookupEnthalpy(ByRef T1 As Double, ByRef P1 As Double, ByRef Pipe As Integer) As Double

        Dim FluidID As Integer = 1

        Dim Temperature As Single
        Dim H1 As Single
        Dim H2 As Single

        T1 = TemperatureLimit(T1)
        Dim Tindex As Double = SolveMod.GetTemperatureForProperty(T1, SolveMod.Temp_Prop(FluidID))

        ' With a single pressure curve, P1 is ignored.
        If h_Prop(FluidID).NData = 1 Then
            'If table has only one pressure value use 1 to number from h_prop
            Select Case SystemData.ProjectFluid(1).EnthalpyCurveFitType
                Case CurveFitTypeEnum.HighPolynomial12th
                    H1 = 0!
                    For I As Integer = 0 To h_Prop(FluidID).Number(0)
                        H1 = H1 + h_Prop(FluidID).con(0, I) * (Tindex ^ I)
                    Next
                Case CurveFitTypeEnum.CurveFit_Table
                    With SystemData.ProjectFluid(1)
                        H1 = .RawDataSet.GetInterpolatedValue(tindex, .GetEnthalpyTableRawDataFirstCol(), True, False)
                        H1 = H1 * Convert_To_Btu_p_lbm(.EnthalpyUnits)
                    End With
            End Select

            Return H1

        Else
            Dim Low As Integer
            Dim High As Integer
            Low = 0
            ' Same bracket search as for density, but against h_Prop's reference pressures, which
            ' are held separately from rho_Prop's.
            Do Until (P1 < h_Prop(FluidID).RefPressure(Low)) Or (Low = h_Prop(FluidID).NData - 1)
                Low = Low + 1
            Loop
            If Low = 0 Then Low = 1

            '  find (h) for upper & lower raw data temperature

            Select Case SystemData.ProjectFluid(1).EnthalpyCurveFitType
                Case CurveFitTypeEnum.HighPolynomial12th
                    H1 = 0!
                    For I As Integer = 0 To h_Prop(FluidID).Number(Low - 1)
                        H1 = H1 + h_Prop(FluidID).con(Low - 1, I) * (Tindex ^ I)
                    Next
                    H2 = 0!
                    For I As Integer = 0 To h_Prop(FluidID).Number(Low)
                        H2 = H2 + h_Prop(FluidID).con(Low, I) * (Tindex ^ I)
                    Next
                Case CurveFitTypeEnum.CurveFit_Table
                    With SystemData.ProjectFluid(1)
                        ' Columns count from the first enthalpy column, one per reference
                        ' pressure.
                        H1 = .RawDataSet.GetInterpolatedValue(tindex, .GetEnthalpyTableRawDataFirstCol() + Low - 1, True, False)
                        H1 = H1 * Convert_To_Btu_p_lbm(.EnthalpyUnits)
                    End With
                    With SystemData.ProjectFluid(1)
                        H2 = .RawDataSet.GetInterpolatedValue(tindex, .GetEnthalpyTableRawDataFirstCol() + Low, True, False)
                        H2 = H2 * Convert_To_Btu_p_lbm(.EnthalpyUnits)
                    End With
            End Select

            'interpolation routine
            Return Interpolate_Y(P1, h_Prop(FluidID).RefPressure(Low - 1), h_Prop(FluidID).RefPressure(Low), H1, H2)

        End If

    End Function
    ''' <summary>
    ''' Finds the temperature whose table enthalpy at P1 equals H1, starting from T_Start. Each pass
    ''' takes a forward-difference slope over dT = 0.01 and moves T by the enthalpy error divided by
    ''' that slope. It stops when the relative change falls below 1e-6 or the iteration cap is
    ''' passed.
    ''' </summary>
    Private Function CalcTableLookupTemp(ByRef T_Start As Double, ByRef H1 As Double, ByRef P1 As Double, ByRef Pipe As Integer) As Double
        Dim FluidID As Integer = 1

        Dim LocalLowPress As Single = P1
        Dim Low As Integer
        Dim Last, T, Delta, DeltaG, DeltaH As Double
        Dim G1, G2 As Single
        Dim dT As Single = 0.01

        Dim Z As Long
        Dim Err As Double = 0.000001

        If h_Prop(FluidID).NData = 1 Then
            Low = 1
        Else
            Low = 0
            Do Until (LocalLowPress < h_Prop(FluidID).RefPressure(Low)) Or (Low = h_Prop(FluidID).NData - 1)
                Low = Low + 1
            Loop
        End If

        '** Start Secant Method to get temperature

        T = T_Start
        If Low = 0 Then Low = 1
        Z = 0
        '* 1st Secant Iterate
        Do
            Z = Z + 1

            Last = T
            ' T is passed ByRef, so this call also clamps T itself; T + dT is an expression and
            ' goes by value.
            G1 = CalcTableLookupEnthalpy(T, P1, Pipe)
            G2 = CalcTableLookupEnthalpy(T + dT, P1, Pipe)

            DeltaG = (G2 - G1) / dT

            ' Example: G1 100 at T 500 and G2 100.0025 at 500.01 give a slope of 0.25; for H1 110
            ' the step is 10/0.25 = 40, so T becomes 540.
            T = T + (H1 - G1) / DeltaG
            T = TemperatureLimit(T)


            Delta = Math.Abs((T - Last) / T)
        Loop Until (Delta < Err) Or (Z > SolutionData.Max_Local_Iterations)

        CalcTableLookupTemp = TemperatureLimit(T)
        ' Passing the cap is not enough to flag an error; the last relative change must also
        ' exceed 1e-5, ten times the tolerance.
        If Z > SolutionData.Max_Local_Iterations And Delta > (Err * 10.0) Then
            If Not EXE_Mode Then Debug.Assert(False)
            SolverError = SolverErrorEnum.ENTHALPY_TABLE_LOOKUP_ERROR
        End If
    End Function
    ''' <summary>
    ''' Known stagnation enthalpy Ho1 and Mach M1. The loop iterates static T1 and P1, then Po1 and
    ''' To1, until To1 changes by less than Err in relative terms. ASonic carries the sonic speed
    ''' from the property call.
    ''' </summary>
    Private Sub CalcProp_Known_Ho_M(ByVal Pipe As Integer, ByVal mdot1 As Double, ByRef Po1 As Double, ByRef To1 As Double, ByVal Ho1 As Double, ByRef P1 As Double, ByRef T1 As Double, ByVal M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim G_t As Single
        Dim A, v, V1 As Double
        ' The incoming values are kept so that a pass that converges at once can hand the caller's
        ' values back.
        Dim ToGiven As Double = To1
        Dim T1Prev As Double = T1
        Dim P1Prev As Double = P1
        Dim Z1Prev As Double = Z1
        Dim GAMMAPrev As Double = GAMMA

        ' P1 seeds the first property call and the first T_FROM_H_Arrow call, so a zero input is
        ' replaced by a starting value of 15.
        If P1 = 0.0 Then
            P1 = 15
        End If

        ' mdot1 is ByVal, so taking its magnitude affects only this routine.
        mdot1 = Abs(mdot1)

        V1 = PipeObj(Pipe).OutputRg(1)

        Dim ASonic As Double
        Dim Delta As Double
        Dim I As Long = 0
        Dim Err As Double = 0.000001

        Dim AutoI As Integer = -1
        Dim Last As Double
        Do

            I = I + 1
            Last = To1
            ' Gamma, Z1 and ASonic come from the previous pass's T1 and P1, so each pass's
            ' properties lag one step behind the state it produces.
            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub


            ' Static enthalpy is the stagnation value minus the kinetic term built from the
            ' velocity ASonic*M1.
            Dim HL As Double = Ho1 - 0.5 * ASonic ^ 2 * M1 ^ 2 / 25036.849038259825

            ' A is the density that continuity needs to carry mdot1 through the reduced flow area
            ' at velocity v.
            v = M1 * ASonic

            If v > 0 Then
                A = mdot1 / (PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced) * v)
            Else
                ' A zero Mach or sonic speed would divide by zero, so v becomes 1e-6, which makes
                ' A very large for that pass.
                v = 0.000001
                A = mdot1 / (PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced) * v)
            End If
            T1 = T_FROM_H_Arrow(HL, P1, Pipe)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            ' The new static pressure is Z1*A*V1*T1 times a fixed constant, using the T1 just
            ' recovered from static enthalpy at the old P1.
            P1 = Z1 * A * V1 * T1 * 5.40395279239963
            ' ToForcing carries the pre-call To1 into GetPandTStag, which then updates Po1 and To1
            ' from the new static state.
            Dim ToForcing As Double = To1
            GetPandTStag(Pipe, P1, T1, M1, GAMMA, V1, Po1, To1, ToForcing)
            If P1 <= SolutionData.PressureMinAllowed Then P1 = SolutionData.PressureMinAllowed
            ' Convergence is judged on the relative change of To1 over one pass.
            Delta = Math.Abs((To1 - Last) / To1)

            'added on 1/27/2005
            If Delta < (Err * 100) And AutoDetectLocal = -1 Then
                ' Within 100 times Err, DetectLocalIteration receives the pipe as a negative
                ' number with code 301. An AutoI of -2 ends the loop early, and a SolverError
                ' below -4 ends the routine.
                Dim PropNumber As Integer
                Dim OtherSpot As Double
                Dim ValueName As String = "Stagnation Temperature"
                PropNumber = 301
                DetectLocalIteration(-1 * Pipe, ValueName, PropNumber, Delta, Err, AutoI, OtherSpot)
                If SolverError < -4 Then Exit Sub
                If AutoI = -2 Then Exit Do
            End If
            'end added on 1/27/2005


        Loop Until Delta < Err Or I > SolutionData.Max_Local_Iterations

        ' I = 1 means the first pass already met the tolerance. Outputs that ChangedAlotDouble
        ' does not judge changed at 5e-6 revert to the caller's values, and T1 reverts to any
        ' positive incoming value.
        If I = 1 Then
            If T1Prev > 0 Then T1 = T1Prev
            If Not ChangedAlotDouble(To1, ToGiven, 0.000005) Then To1 = ToGiven
            If Not ChangedAlotDouble(P1, P1Prev, 0.000005) Then P1 = P1Prev
            If Not ChangedAlotDouble(Z1, Z1Prev, 0.000005) Then Z1 = Z1Prev
            If Not ChangedAlotDouble(GAMMA, GAMMAPrev, 0.000005) Then GAMMA = GAMMAPrev
        ElseIf I > SolutionData.Max_Local_Iterations Then
            ' Exceeding the cap is recorded under code 201 with the final Delta; SolverError is
            ' not set here.
            SetLocalIterationStrings(-1 * Pipe, "Stagnation Temperature", 201, Delta, Err)
        End If


    End Sub
    ''' <summary>
    ''' Static pressure P1 is fixed (ByVal) and M1 is solved. A first estimate comes from stagnation
    ''' conditions and the flow function. Each pass then rebuilds T1 from static enthalpy, gets
    ''' density and sonic speed, and takes M1 as velocity over sonic speed until M1 changes by less
    ''' than 1e-6 relatively.
    ''' </summary>
    Private Sub CalcProp_Known_Ho_P(ByVal Pipe As Integer, ByVal mdot1 As Double, ByRef Po1 As Double, ByRef To1 As Double, ByVal Ho1 As Double, ByVal P1 As Double, ByRef T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim G_t As Single
        Dim V, V1, MachX As Double
        Dim M1Prev As Double = M1
        Dim ToPrev As Double = To1
        Dim T1Prev As Double = T1
        Dim PoPrev As Double = Po1
        Dim Z1Prev As Double = Z1
        Dim GAMMAPrev As Double = GAMMA

        mdot1 = Abs(mdot1)

        V1 = PipeObj(Pipe).OutputRg(1)

        ' Po1 is first estimated from the incoming M1 and T1, and To1 is the temperature that
        ' meets Ho1 at that Po1; together they seed the Mach estimate.
        Po1 = PStag(-1, P1, M1, GAMMA, V1, To1, T1)
        To1 = T_FROM_H_Arrow(Ho1, Po1, Pipe)

        Dim ASonic As Double
        GetProps_Cp_Gamma_Z_ASonic(Pipe, To1, Po1, G_t, GAMMA, Z1, ASonic,,,,,,,)
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        ' M1 comes from M_Trans applied to F_Trans of the stagnation state, mass flow and reduced
        ' area; T1 and ASonic then follow from that Mach.
        M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced)), Z1, GAMMA, V1)

        T1 = TStatic(Pipe, To1, P1, M1, GAMMA, V1)

        ASonic = a_sonic(Pipe, T1, P1, Z1, GAMMA, V1)
        Dim HL As Double = Ho1 - 0.5 * ASonic ^ 2 * M1 ^ 2 / 25036.849038259825

        T1 = T_FROM_H_Arrow(HL, P1, Pipe)


        ' Stagnation values and properties are refreshed at the recovered static T1 before the
        ' loop, so the first pass starts from a matching ASonic.
        GetPandTStag(Pipe, P1, T1, M1, GAMMA, V1, Po1, To1)
        GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic,,,,,,,)
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub


        Dim M As Double
        Dim Rho1, Mdot_x As Double
        Dim Delta As Double
        Dim I As Long = 0
        Dim Err As Double = 0.000001

        Dim AutoI As Integer = -1
        Dim Last As Double
        Do

            I = I + 1
            Last = To1
            MachX = M1
            HL = Ho1 - 0.5 * ASonic ^ 2 * M1 ^ 2 / 25036.849038259825
            T1 = T_FROM_H_Arrow(HL, P1, Pipe)
            GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            Rho1 = rho(Pipe, P1, T1, V1, Z1)
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            ' Mdot_x is the flow velocity: mass flow over reduced area over density. For example,
            ' mdot1 60, area 2 and Rho1 0.5 give 60, and an ASonic of 1200 then gives M1 0.05.
            Mdot_x = mdot1 / PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced) / Rho1
            M1 = Mdot_x / ASonic

            ' Mach is capped at 1, which holds the state at sonic conditions when continuity would
            ' call for supersonic flow.
            If M1 > 1 Then M1 = 1

            GetPandTStag(Pipe, P1, T1, M1, GAMMA, V1, Po1, To1)

            ' A zero Mach ends the loop before the relative change below divides by it.
            If M1 = 0.0 Then Exit Do

            If M1 > 1 Then M1 = 1
            ' When this pass and the previous one both sit above SONIC_MACH_NUMBER and differ by
            ' under 1e-4, the flow is taken as choked and the loop stops without the relative
            ' test.
            If M1 > SONIC_MACH_NUMBER And MachX > SONIC_MACH_NUMBER And Math.Abs(M1 - MachX) < 0.0001 Then Exit Do


            If M1 = 0.0 Then Exit Do
            Delta = Math.Abs((M1 - MachX) / M1)

            'added on 1/27/2005
            If Delta < (Err * 100) And AutoDetectLocal = -1 Then
                Dim PropNumber As Integer
                Dim OtherSpot As Double
                Dim ValueName As String = "Mach Number"
                ' Same auto-detection as in the Mach-known routine, applied to Mach number with
                ' code 303.
                PropNumber = 303
                DetectLocalIteration(-1 * Pipe, ValueName, PropNumber, Delta, Err, AutoI, OtherSpot)
                If SolverError < -4 Then Exit Sub
                If AutoI = -2 Then Exit Do
            End If
            'end added on 1/27/2005

        Loop Until Delta < Err Or I > SolutionData.Max_Local_Iterations

        ' Only when the solved Mach barely differs from the caller's does anything revert; each
        ' other output is then restored if it also barely moved.
        If Not ChangedAlotDouble(M1, M1Prev, 0.000005) Then
            M1 = M1Prev
            If Not ChangedAlotDouble(To1, ToPrev, 0.000005) Then To1 = ToPrev
            If Not ChangedAlotDouble(T1, T1Prev, 0.000005) Then T1 = T1Prev
            If Not ChangedAlotDouble(Po1, PoPrev, 0.000005) Then Po1 = PoPrev
            If Not ChangedAlotDouble(Z1, Z1Prev, 0.000005) Then Z1 = Z1Prev
            If Not ChangedAlotDouble(GAMMA, GAMMAPrev, 0.000005) Then GAMMA = GAMMAPrev

        ElseIf I > SolutionData.Max_Local_Iterations Then
            ' The restore branch takes precedence, so a capped run whose Mach barely moved records
            ' nothing; otherwise code 203 is stored.
            SetLocalIterationStrings(-1 * Pipe, "Mach Number", 203, Delta, Err)
        End If

    End Sub
    ''' <summary>
    ''' Stagnation pressure Po1 is fixed, and the static state and Mach are solved. Isothermal pipes
    ''' hold T1 at ambient and iterate To1, Mach, P1 and Z1. Other heat transfer models iterate as
    ''' the static-pressure-known routine does, but recompute P1 from Po1 and the current Mach on
    ''' each pass.
    ''' </summary>
    Private Sub CalcProp_Known_Ho_Po(ByVal Pipe As Integer, ByVal mdot1 As Double, ByVal Po1 As Double, ByRef To1 As Double, ByVal Ho1 As Double, ByRef P1 As Double, ByRef T1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef GAMMA As Double)

        Dim G_t As Single
        Dim V, V1, MachX As Double
        Dim M1Prev As Double = M1
        Dim ToPrev As Double = To1
        Dim T1Prev As Double = T1
        Dim P1Prev As Double = P1
        Dim Z1Prev As Double = Z1
        Dim GAMMAPrev As Double = GAMMA

        mdot1 = Abs(mdot1)

        V1 = PipeObj(Pipe).OutputRg(1)

        ' Because Po1 is known, To1 follows directly as the temperature that meets Ho1 at Po1,
        ' with no earlier guess needed.
        To1 = T_FROM_H_Arrow(Ho1, Po1, Pipe)


        Dim ASonic As Double

        GetProps_Cp_Gamma_Z_ASonic(Pipe, To1, Po1, G_t, GAMMA, Z1, ASonic,,,,,,,)

        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
        M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced)), Z1, GAMMA, V1)
        ' GetPandTStatic sets the first static P1 and T1 from the stagnation state and this Mach.
        GetPandTStatic(Pipe, Po1, To1, M1, GAMMA, V1, P1, T1)

        ASonic = a_sonic(Pipe, T1, P1, Z1, GAMMA, V1)
        ' Same kinetic term as elsewhere, written as (ASonic*M1)^2.
        Dim HL As Double = Ho1 - 0.5 * (ASonic * M1) ^ 2 / 25036.849038259825

        T1 = T_FROM_H_Arrow(HL, P1, Pipe)

        To1 = TStag(Pipe, T1, P1, M1, GAMMA, V1, To1)
        If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

        GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic,,,,,,,)
        ' This check stops on any SolverError of -5 or below, which is wider than the
        ' STMCALC_ERROR-only checks elsewhere.
        If SolverError <= -5 Then Exit Sub


        Dim rho1, Mdot_x As Double
        Dim Delta As Double
        Dim I As Long = 0
        Dim Err As Double = 0.000001

        Dim AutoI As Integer = -1
        Dim Last As Double
        ' With an isothermal model the static temperature stays at the ambient value, so Ho1
        ' shapes only the pre-loop estimate; To1 is rebuilt from T1 and Mach on each pass.
        If PipeObj(Pipe).HeatTransferModel = HT.Isothermal Then
            T1 = PipeObj(Pipe).AmbientTemperatureDegR
            Do

                I = I + 1
                MachX = M1

                To1 = TStag(Pipe, T1, P1, M1, GAMMA, V1, To1)
                GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                M1 = M_Trans(F_Trans(Po1, To1, mdot1, PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced)), Z1, GAMMA, V1)
                P1 = PStatic(Pipe, Po1, M1, GAMMA, V1, To1, T1)
                ' Z1 is refreshed at the new P1, so the next pass's flow function and properties
                ' use it.
                Z1 = Z(Pipe, P1, T1, Z1)

                If M1 = 0.0 Then Exit Do
                Delta = Math.Abs((M1 - MachX) / M1)

                'added on 1/27/2005
                If Delta < (Err * 100) And AutoDetectLocal = -1 Then
                    Dim PropNumber As Integer
                    Dim OtherSpot As Double
                    Dim ValueName As String = "Mach Number"
                    PropNumber = 302
                    DetectLocalIteration(-1 * Pipe, ValueName, PropNumber, Delta, Err, AutoI, OtherSpot)
                    ' Here only GENERAL_ERROR ends the routine, unlike the below -4 test in the
                    ' other two Known_Ho routines.
                    If SolverError = SolverErrorEnum.GENERAL_ERROR Then Exit Sub
                    If AutoI = -2 Then Exit Do
                End If
                'end added on 1/27/2005


            Loop Until Delta < Err Or I > SolutionData.Max_Local_Iterations
        Else

            ' Unlike the isothermal loop, this one also stops as soon as SolverError turns
            ' negative.
            Do

                I = I + 1
                Last = To1
                MachX = M1
                ' HL uses ASonic from the previous pass's property call. P1 is recomputed from Po1
                ' at the current Mach before T1 is recovered at that pressure.
                HL = Ho1 - 0.5 * ASonic ^ 2 * M1 ^ 2 / 25036.849038259825
                P1 = PStatic(Pipe, Po1, M1, GAMMA, V1, To1, T1)
                T1 = T_FROM_H_Arrow(HL, P1, Pipe)
                GetProps_Cp_Gamma_Z_ASonic(Pipe, T1, P1, G_t, GAMMA, Z1, ASonic)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                rho1 = rho(Pipe, P1, T1, V1, Z1)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                Mdot_x = mdot1 / PipeObj(Pipe).Area(diaChangeEnum.diaSolverReduced) / rho1
                M1 = Mdot_x / ASonic
                ' A zero Mach exits before the relative test; the cap at 1 and the choked-flow
                ' exit then work as in the static-pressure-known routine.
                If M1 = 0.0 Then Exit Do
                If M1 > 1 Then M1 = 1

                To1 = TStag(Pipe, T1, P1, M1, GAMMA, V1, To1)
                If M1 > SONIC_MACH_NUMBER And MachX > SONIC_MACH_NUMBER And Math.Abs(M1 - MachX) < 0.0001 Then Exit Do
                If M1 = 0.0 Then Exit Do
                Delta = Math.Abs((M1 - MachX) / M1)

                'added on 1/27/2005
                If Delta < (Err * 100) And AutoDetectLocal = -1 Then
                    Dim PropNumber As Integer
                    Dim OtherSpot As Double
                    Dim ValueName As String = "Mach Number"
                    PropNumber = 302
                    DetectLocalIteration(-1 * Pipe, ValueName, PropNumber, Delta, Err, AutoI, OtherSpot)
                    If SolverError = SolverErrorEnum.GENERAL_ERROR Then Exit Sub
                    If AutoI = -2 Then Exit Do
                End If
                'end added on 1/27/2005

            Loop Until Delta < Err Or I > SolutionData.Max_Local_Iterations Or SolverError < 0

        End If

        ' Restoring and cap reporting follow the static-pressure-known routine, but here P1
        ' reverts instead of Po1 and the cap is recorded as code 202.
        If Not ChangedAlotDouble(M1, M1Prev, 0.000005) Then
            M1 = M1Prev
            If Not ChangedAlotDouble(To1, ToPrev, 0.000005) Then To1 = ToPrev
            If Not ChangedAlotDouble(T1, T1Prev, 0.000005) Then T1 = T1Prev
            If Not ChangedAlotDouble(P1, P1Prev, 0.000005) Then P1 = P1Prev
            If Not ChangedAlotDouble(Z1, Z1Prev, 0.000005) Then Z1 = Z1Prev
            If Not ChangedAlotDouble(GAMMA, GAMMAPrev, 0.000005) Then GAMMA = GAMMAPrev

        ElseIf I > SolutionData.Max_Local_Iterations Then
            SetLocalIterationStrings(-1 * Pipe, "Mach Number", 202, Delta, Err)
        End If

    End Sub

#End Region

End Module
