' Computes gas compressibility factors and temperature conversions for the solver, and converts
' junction boundary flows to mass flow. Z_Fluid picks a property route from
' SystemData.DatabaseSource and, for project data, from SystemData.StateModel. The cubic models go
' through Z_GenericCubic, which finds the largest root using module-level CubicEOS_ constants that
' must already describe the active model. TStag and TStatic convert between stagnation and static
' temperature, and TemperatureStaticInPipe applies TStatic to a pipe's stored end results.
' SetJunctionFlowData sets composition and STP state before each volumetric-to-mass conversion,
' and the Dbg_Test routines check Z_GenericCubic against closed-form roots.
Option Explicit On

Imports System.Math
Partial Module SOLVMOD2
    'Return Compressibility Factor for Specific Fluid 
    Friend Function Z_Fluid(ByRef FluidNumber As Integer, ByVal P1 As Double, ByVal T1 As Double, ByVal Z_Start As Double, Optional ByRef ForcePT As Boolean = False) As Double

        Dim Rho_Resid As Double
        ' tdbg3 holds Rg_Prop for the fluid; the table and steam branches divide by it when
        ' forming Z.
        Dim tdbg3 As Double = Rg_Prop(FluidNumber)

        ' Default result, kept when no database or state-model case below matches.
        Z_Fluid = 1.0#

        ' Unless ForcePT is set, P1 and T1 are clamped to the solver's allowed range; they are
        ' ByVal, so the caller's values stay unchanged.
        If ForcePT = False Then
            P1 = PressureLimit(P1)
            T1 = TemperatureLimit(T1)
        End If

        Select Case SystemData.DatabaseSource
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceProject

                Select Case SystemData.StateModel
                    Case GlobalDeclarations.StateModelEnum.StateModelZConstant
                        Z_Fluid = SystemData.CompressibilityFactorUser
                    Case GlobalDeclarations.StateModelEnum.StateModelIdealGas
                        Z_Fluid = 1.0#
                    Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong,
                            GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong,
                            GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                        ' Z_GenericCubic receives only P1, T1 and Z_Start and reduces with the
                        ' critical properties of fluid 1 together with the CubicEOS_ constants.
                        Z_Fluid = Z_GenericCubic(P1, T1, Z_Start)
                    Case GlobalDeclarations.StateModelEnum.StateModelThreeParameter
                        Dim PR As Single
                        Dim TR As Single
                        Dim B0 As Single
                        Dim B1 As Single
                        ' Generalized second-virial form Z = 1 + (B0 + ω·B1)·Pr/Tr, computed in
                        ' Single precision. Example: TR = 1, PR = 0.5, ω = 0 gives B0 = 0.083 −
                        ' 0.422 = −0.339 and Z = 1 − 0.339·0.5 = 0.8305.
                        PR = P1 / Pc_Prop(FluidNumber)
                        TR = T1 / Tc_Prop(FluidNumber)
                        B0 = CSng(0.083 - 0.422 / TR ^ 1.6)
                        B1 = CSng(0.139 - 0.172 / TR ^ 4.2)
                        Z_Fluid = 1 + B0 * PR / TR + SystemData.ProjectFluid(FluidNumber).AcentricFactor * B1 * PR / TR
                    Case GlobalDeclarations.StateModelEnum.StateModelTable
                        ' Rho_Resid is a density of ideal-gas form P/(T·tdbg3) times a fixed
                        ' factor, so dividing it by the tabulated density gives Z as the
                        ' ideal-to-actual density ratio.
                        Rho_Resid = P1 / (T1 * tdbg3 * 5.40395279239963)
                        Z_Fluid = Rho_Resid / CalcTableLookupDensity(T1, P1)
                End Select
                ' A zero or negative project result, such as the 0 that Z_GenericCubic returns on
                ' failure, falls back to ideal gas.
                If Z_Fluid <= 0.0# Then Z_Fluid = 1.0#
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceChempak
                Dim iProp As Integer = 8
                Dim p1Renvevia As Double = P1
                Dim t1Renvevia As Double = T1
                Dim iPhase As Integer = 0
                Dim flError As Integer = 0
                Dim Message As Integer = 0
                Dim OutputUnitsFlag As Integer = 1
                ' Chempak returns Z directly for property code iProp; any positive flError
                ' discards the value in favour of 1.
                Z_Fluid = AFTGetChempakPropertyPT(iProp, p1Renvevia, t1Renvevia, iPhase, flError, Message, True, OutputUnitsFlag)
                If flError > 0 Then Z_Fluid = 1.0#
                If Z_Fluid <= 0.0# Then Z_Fluid = 1.0#
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceSteam
                Dim prop1 As stmcalcPropEnum
                Dim prop2 As stmcalcPropEnum
                Dim prop3 As stmcalcPropEnum
                prop1 = stmcalcPropEnum.stmcalcPressure : prop2 = stmcalcPropEnum.stmcalcTemperature : prop3 = stmcalcPropEnum.stmcalcDensity
                ' Density comes from the steam tables at P1 and T1, and Z = P/(ρ·T·tdbg3) scaled
                ' by a fixed unit factor.
                Rho_Resid = SteamCalcProp(prop1, prop2, prop3, P1, T1)
                Z_Fluid = P1 / (T1 * Rho_Resid * tdbg3 * 0.0069444438888889 / 0.00128506746)
            Case GlobalDeclarations.DatabaseSourceEnum.RefProp
                ' Composition is always taken from pipe 1, whatever FluidNumber is.
                Z_Fluid = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Z, P1, T1, PipeObj(1).FluidComposition, 1, False, False, "")
        End Select

        ' Only the steam and RefProp branches can still be non-positive here, because the project
        ' and Chempak branches already reset such values to 1; this guard uses 0.01 instead.
        If Z_Fluid <= 0.0# Then Z_Fluid = 0.01

    End Function

    ''' <summary>
    ''' Finds the largest root of the generic cubic Z = 1 + β − qβ(Z − β)/((Z + εβ)(Z + σβ)). It
    ''' first sets a lower bound, then tries up to 4 fixed-point steps, then up to 20 bracketed
    ''' Newton steps, and finally the closed-form CUBIC. It returns 0 when reduced P or T is zero or
    ''' when no root is found, and sets SolverError in the no-root cases.
    ''' </summary>
    Private Function Z_GenericCubic(ByVal Pressure As Double, ByVal Temperature As Double, Optional ByVal Z_Start As Double = 1.0#) As Double
        Dim A_Root3 As Double
        Dim B_Root3 As Double
        Dim C_Root3 As Double

        Dim Pri As Double
        Dim Tri As Double
        Dim bmx As Double
        Dim BB As Double
        Dim EE As Double
        Dim FF As Double
        Dim ZZR As Double
        Dim GG As Double
        Dim HH As Double
        Dim AA As Double
        Dim FP As Double
        Dim ZP As Double
        Dim ZL As Double
        Dim ZU As Double
        Dim Z_Upper As Double
        Dim Z1 As Double
        Dim ZZ1 As Double
        Dim F1 As Double
        Dim F2 As Double
        Dim ERROR_EST As Double
        Dim L_DoWEHaveRoots As Boolean
        Dim HasTurningPoints As Boolean
        Dim NumRoots As Integer
        Dim ALPHA As Double
        Dim Rm As Double

        Pri = Pressure / Pc_Prop(1)
        Tri = Temperature / Tc_Prop(1)
        ' A zero reduced value would make Rm or bmx undefined, so 0 is returned and Z_Fluid falls
        ' back to 1.
        If Pri = 0.0# OrElse Tri = 0.0# Then
            Z_GenericCubic = 0.0#
        Else
            Select Case SystemData.StateModel
                Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong
                    ALPHA = 1.0# / Sqrt(Tri)
                Case GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong,
                GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                    ' RK uses 1/√Tr, while SRK and PR share the m-factor form; any other model
                    ' leaves ALPHA at 0.
                    ALPHA = (1.0# + CubicEOS_mFactor * (1.0# - Sqrt(Tri))) ^ 2
            End Select
            ' Rm is q = Ψα/(Ω·Tr) and bmx is β = Ω·Pr/Tr.
            Rm = CubicEOS_PsiOverOmega * ALPHA / Tri
            bmx = CubicEOS_Omega * Pri / Tri
            ERROR_EST = 0.00001

            ' Expanding (Z − BB)(Z + FF)(Z + GG) + EE(Z − bmx) = 0 gives Z³ + ZP·Z² + ZL·Z + ZU
            ' with the values built here; the Newton loop and CUBIC both use this polynomial.
            BB = bmx + 1.0#
            EE = Rm * bmx
            FF = CubicEOS_Epsilon * bmx
            GG = CubicEOS_Sigma * bmx
            HH = FF + GG
            AA = FF * GG
            FP = EE + AA
            ZP = HH - BB
            ZL = FP - HH * (1.0# + bmx)
            ZU = -FP * bmx - AA
            ' ZZR is a lower bound for the wanted root. Above critical pressure it starts at 0, or
            ' at the inflection −ZP/3 when ZU > 0.
            If Pri > 1.0# Then
                ZZR = 0.0#
                If ZU > 0.0# Then ZZR = -ZP / 3.0#
            Else
                ' Turning points exist when the derivative 3Z² + 2·ZP·Z + ZL has real roots, that
                ' is ZP² ≥ 3·ZL; Z1 is the larger of them, the local minimum.
                HasTurningPoints = ZP ^ 2 >= 3.0# * ZL
                If HasTurningPoints Then
                    Z1 = (-2.0# * ZP + Sqrt(4.0# * ZP ^ 2 - 12.0# * ZL)) / 6.0#
                    ZZ1 = Z1 ^ 3 + ZP * Z1 ^ 2 + ZL * Z1 + ZU
                    ' If the cubic is still positive at its local minimum, that turning point is
                    ' returned itself. Otherwise the largest root lies above Z1, so Z1 becomes the
                    ' lower bound.
                    If ZZ1 > 0.0# Then
                        Z_GenericCubic = Z1
                        GoTo Completed
                    Else
                        ZZR = Z1
                    End If
                Else
                    ' A sub-critical pressure with no turning points is flagged as a solver error
                    ' and returns 0.
                    SolverError = SolverErrorEnum.REDLICHKWONG_ERROR
                    Z_GenericCubic = 0.0#
                    GoTo Completed
                End If
            End If
            ' Fixed-point steps on the vapor form, starting from Z_Start. A value is accepted only
            ' when successive iterates differ by at most 1e-5 and it is at or above ZZR. If it
            ' converges below the bound it has found a smaller root, so Newton restarts from 1.
            ' After 4 unconverged steps, control falls through carrying the last iterate.
            For ITNUM = 1 To 4
                Z1 = BB - EE * (Z_Start - bmx) / (Z_Start + FF) / (Z_Start + GG)
                If Abs(Z_Start - Z1) <= ERROR_EST Then
                    If Z1 >= ZZR Then
                        Z_GenericCubic = Z1
                        GoTo Completed
                    Else
                        Z_Start = 1.0#
                        GoTo MoreRoots
                    End If
                End If
                Z_Start = Z1
            Next ITNUM
MoreRoots:
            ' Each evaluation with F1 < 0 raises the lower bound ZZR, and each with F1 ≥ 0 lowers
            ' Z_Upper; the first such value sets it. Once both bounds exist, a Newton step outside
            ' [ZZR, Z_Upper] is replaced by the midpoint, and Continue For skips the convergence
            ' test for that step.
            L_DoWEHaveRoots = False
            For ITNUM = 1 To 20
                F1 = Z_Start ^ 3 + ZP * Z_Start ^ 2 + ZL * Z_Start + ZU
                F2 = 3.0# * Z_Start ^ 2 + 2.0# * ZP * Z_Start + ZL
                ZZ1 = Z_Start - F1 / F2
                If F1 < 0.0# Then
                    If Z_Start > ZZR Then ZZR = Z_Start
                Else
                    If L_DoWEHaveRoots = True Then
                        If Z_Start < Z_Upper Then Z_Upper = Z_Start
                    Else
                        Z_Upper = Z_Start
                        L_DoWEHaveRoots = True
                    End If
                End If
                If L_DoWEHaveRoots = True AndAlso (ZZ1 < ZZR OrElse ZZ1 > Z_Upper) Then
                    Z_Start = (ZZR + Z_Upper) / 2.0#
                    Continue For
                End If

                If Abs(ZZ1 - Z_Start) <= ERROR_EST Then
                    Z_GenericCubic = ZZ1
                    GoTo Completed
                End If
                Z_Start = ZZ1
            Next ITNUM
            ' After 20 Newton steps without convergence the closed-form roots are used, and with
            ' three real roots the largest wins. NumRoots = 0 flags an error and leaves the result
            ' at its default of 0.
            Call CUBIC(1.0#, ZP, ZL, ZU, A_Root3, B_Root3, C_Root3, NumRoots)
            Select Case NumRoots
                Case 1
                    Z_GenericCubic = A_Root3
                Case 3
                    Z_GenericCubic = Math.Max(Math.Max(A_Root3, B_Root3), C_Root3)
                Case 0
                    SolverError = SolverErrorEnum.REDLICHKWONG_ERROR
                    Debug.Assert(False)
            End Select
        End If
Completed:
    End Function

    ''' <summary>
    ''' Runs Z_GenericCubic on every grid point from Dbg_Test_CubicGenerateTrueRoots and prints P,
    ''' T, low root, high root and the iterated Z as comma-separated lines, then the mean time per
    ''' case. Z_GenericCubic reads SystemData.StateModel, fluid 1's critical values and the
    ''' CubicEOS_ constants, not the arguments or the local constants here. These must therefore
    ''' describe the same fluid and model for the comparison to mean anything.
    ''' </summary>
    Private Sub Dbg_Test_IterateGeneralCubic(ByVal StateModel As GlobalDeclarations.StateModelEnum, ByVal AcentricFactor As Double, ByVal CriticalPressure As Double, ByVal CriticalTemperature As Double, ByVal TestCount As Integer)
        Dim TrueRoots As List(Of List(Of Object))
        TrueRoots = Dbg_Test_CubicGenerateTrueRoots(StateModel, AcentricFactor, CriticalPressure, CriticalTemperature, TestCount)
        Dim TestRoots As New List(Of List(Of Object))

        'Setup EOS
        Dim ALPHA, BBeta, SIGMA, OMEGA, PSI As Double
        Select Case StateModel
            Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong
                ALPHA = 0.0#
                BBeta = 1.0#
                SIGMA = 0.0#
                OMEGA = 0.08664
                PSI = 0.42748
            Case GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong
                ALPHA = 0.48 + 1.574 * AcentricFactor - 0.176 * AcentricFactor ^ 2
                BBeta = 1.0#
                SIGMA = 0.0#
                OMEGA = 0.08664
                PSI = 0.42748
            Case GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                ALPHA = 0.37464 + 1.54226 * AcentricFactor - 0.26992 * AcentricFactor ^ 2
                BBeta = 1.0# + Math.Sqrt(2.0#)
                SIGMA = 1.0# - Math.Sqrt(2.0#)
                OMEGA = 0.07779
                PSI = 0.45724
            Case Else
                Debug.Assert(False)
        End Select
        Dim PsiOverOmega As Double = PSI / OMEGA
        Dim TimeS As New Stopwatch
        TimeS.Start()
        For Each TestParam In TrueRoots
            Dim z As Double
            ' TestParam is the same list object held in TrueRoots, so appending z changes the
            ' entry in both lists.
            z = Z_GenericCubic(TestParam(0), TestParam(1))
            TestParam.Add(z)
            TestRoots.Add(TestParam)
        Next
        TimeS.Stop()
        For Each TestParam In TestRoots
            Debug.Print(String.Format("{0},{1},{2},{3},{4}", New Object() {TestParam(0), TestParam(1), TestParam(2), TestParam(3), TestParam(4)}))
        Next
        ' ElapsedMilliseconds counts whole milliseconds, so a fast run can print 0.
        Debug.Print("Time per test: " & (TimeS.ElapsedMilliseconds / TrueRoots.Count).ToString)

    End Sub


    ''' <summary>
    ''' Builds a (TestCountOneDim + 1)² grid of pressure and temperature points. Each entry holds P,
    ''' T, a low-root slot and a high-root slot, taken from the closed-form roots of the cubic for
    ''' the chosen model.
    ''' </summary>
    Private Function Dbg_Test_CubicGenerateTrueRoots(ByVal StateModel As GlobalDeclarations.StateModelEnum, ByVal AcentricFactor As Double, ByVal CriticalPressure As Double, ByVal CriticalTemperature As Double, ByVal TestCountOneDim As Integer) As List(Of List(Of Object))
        Dim ALPHA, BBeta, SIGMA, OMEGA, PSI As Double
        Dim Root1, Root2, Root3 As Double
        Dim NumRoots As Integer
        Select Case StateModel
            Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong
                ALPHA = 0.0#
                BBeta = 1.0#
                SIGMA = 0.0#
                OMEGA = 0.08664
                PSI = 0.42748
            Case GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong
                ALPHA = 0.48 + 1.574 * AcentricFactor - 0.176 * AcentricFactor ^ 2
                BBeta = 1.0#
                SIGMA = 0.0#
                OMEGA = 0.08664
                PSI = 0.42748
            Case GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                ALPHA = 0.37464 + 1.54226 * AcentricFactor - 0.26992 * AcentricFactor ^ 2
                BBeta = 1.0# + Math.Sqrt(2.0#)
                SIGMA = 1.0# - Math.Sqrt(2.0#)
                OMEGA = 0.07779
                PSI = 0.45724
            Case Else
                Debug.Assert(False)
        End Select
        Dim MinP As Double = 0.0#
        Dim MinT As Double = 0.0#

        ' Pressure runs from 0 to 2·Pc and temperature from 0 to 10·Tc. Example: TestCountOneDim =
        ' 10 and Pc = 500 give StepP = 50 and pressures 0, 50, …, 1000.
        Dim StepP As Double = 2.0# * CriticalPressure / TestCountOneDim
        Dim StepT As Double = 10.0# * CriticalTemperature / TestCountOneDim

        Dim CombinedList As New List(Of List(Of Object))
        For P = 0 To TestCountOneDim
            For Temp = 0 To TestCountOneDim
                Dim TestParam As New List(Of Object)
                Dim Pr, Tr, Alpha2, Bb, PsiOverOmega As Double
                Dim a4 As Double
                Pr = (MinP + StepP * P) / CriticalPressure
                Tr = (MinT + StepT * Temp) / CriticalTemperature
                TestParam.Add(MinP + StepP * P)
                TestParam.Add(MinT + StepT * Temp)

                Select Case StateModel
                    Case GlobalDeclarations.StateModelEnum.StateModelRedlichKwong
                        Alpha2 = 1.0# / Math.Sqrt(Tr)
                    Case GlobalDeclarations.StateModelEnum.StateModelSoaveRedlichKwong,
            GlobalDeclarations.StateModelEnum.StateModelPengRobinson
                        Alpha2 = (1.0# + ALPHA * (1.0# - Math.Sqrt(Tr))) ^ 2
                End Select
                ' ALPHA here is the m factor, Alpha2 the temperature function, PsiOverOmega the
                ' value q, and Bb the value β.
                PsiOverOmega = PSI * Alpha2 / OMEGA / Tr
                Bb = OMEGA * Pr / Tr

                a4 = 1.0#
                ' These monic coefficients equal ZP, ZL and ZU in Z_GenericCubic, with BBeta and
                ' SIGMA playing the roles of ε and σ.
                Dim a3 As Double = (SIGMA + BBeta) * Bb - Bb - 1.0#
                Dim a2 As Double = SIGMA * BBeta * Bb ^ 2 - (SIGMA + BBeta) * Bb ^ 2 - (SIGMA + BBeta) * Bb + PsiOverOmega * Bb
                Dim a1 As Double = -SIGMA * BBeta * Bb ^ 3 - SIGMA * BBeta * Bb ^ 2 - PsiOverOmega * Bb ^ 2

                PolynomialRoot_Mod.CUBIC(a4, a3, a2, a1, Root1, Root2, Root3, NumRoots)

                ' A single real root goes in the low slot if it lies below the inflection −a3/3
                ' and in the high slot otherwise, with 0 in the other slot. Three roots record the
                ' smallest and the largest.
                Select Case NumRoots
                    Case 1
                        If Root1 < -a3 / 3 Then
                            TestParam.Add(Root1) : TestParam.Add(0)
                        Else
                            TestParam.Add(0) : TestParam.Add(Root1)
                        End If
                    Case 3
                        TestParam.Add(Math.Min(Math.Min(Root1, Root2), Root3))
                        TestParam.Add(Math.Max(Math.Max(Root1, Root2), Root3))
                    Case 0
                        Debug.Assert(False)
                End Select
                CombinedList.Add(TestParam)
            Next
        Next

        Return CombinedList
    End Function

    ''' <summary>
    ''' Successive substitution on Z starting at Z_Start. P1 and T1 are ByRef, so the clamping below
    ''' writes back to the caller. The loop stops when the relative change drops below 1e-6 or the
    ''' iteration count passes Max_Local_Iterations; in the second case SolverError is set and the
    ''' last iterate is returned.
    ''' </summary>
    Private Function Z_RedlichKwong_DEAD(ByVal Z_Start As Double, ByRef FluidNumber As Short, ByRef P1 As Double, ByRef T1 As Double, Optional ByRef ForcePT As Boolean = False) As Double

        ' This routine calculates compressibility factors using the Redlich Kwong equation
        ' of state.  It is only necessary if the state equation and is invoked only
        ' if the project state equation is Redlich Kwong.
        ' The equation employed is:   Z = 1/(1-h) - (4.934*T^(-3/2))*(h/(1+h))
        ' Where h = 0.08664*Press/(Tpt*Ttr)

        Dim h As Double
        Dim Zold As Double
        Dim Press_red As Double
        Dim Temp_red As Double
        Dim ITNUM As Integer

        If ForcePT = False Then
            P1 = PressureLimit(P1)
            T1 = TemperatureLimit(T1)
        End If

        Press_red = P1 / Pc_Prop(FluidNumber)
        Temp_red = T1 / Tc_Prop(FluidNumber)

        Z_RedlichKwong_DEAD = Z_Start
        ITNUM = 0
        Do
            ITNUM = ITNUM + 1
            Zold = Z_RedlichKwong_DEAD
            h = 0.08664 * Press_red / (Z_RedlichKwong_DEAD * Temp_red)
            Z_RedlichKwong_DEAD = 1.0# / (1.0# - h) - 4.934 / (Temp_red ^ 1.5) * (h / (1.0# + h))
        Loop Until Abs((Z_RedlichKwong_DEAD - Zold) / Z_RedlichKwong_DEAD) < 0.000001 Or ITNUM > SolutionData.Max_Local_Iterations
        If ITNUM > SolutionData.Max_Local_Iterations Then
            If EXE_Mode = False Then
                Debug.Assert(False, "") 'To view iteration history for portions of problem solution
            End If
            SolverError = SolverErrorEnum.REDLICHKWONG_ERROR
        End If
    End Function

    Friend Sub UnarchiveLegData(ByRef LegIndex As Integer, ByRef ArchiveSB As System.Text.StringBuilder)

        ' Leg indices outside 1..NumSolverLegObjs return without reading anything.
        If LegIndex < 1 Or LegIndex > NumSolverLegObjs Then Exit Sub
        Dim ByteLoc As Long
        Dim sepchar As Integer
        Dim VarDouble As Double
        Dim Valid As Integer
        Dim VarInteger As Integer
        Dim StrInput As String

        ' All four values are read in sequence from one string with a shared ByteLoc starting at 1
        ' and separator type 0. The field order here must therefore match the order in which the
        ' archive was written.
        ByteLoc = 1
        sepchar = 0
        StrInput = ArchiveSB.ToString
        With SolverLegObj(LegIndex)
            Call ModelFileRead_Mod.GetDoubleData(StrInput, ByteLoc, CType(sepchar, GlobalDeclarations.sepTypeEnum), VarDouble, Valid) : .FlowLeg = VarDouble
            Call ModelFileRead_Mod.GetDoubleData(StrInput, ByteLoc, CType(sepchar, GlobalDeclarations.sepTypeEnum), VarDouble, Valid) : .RLeg = VarDouble
            Call ModelFileRead_Mod.GetIntegerData(StrInput, ByteLoc, CType(sepchar, GlobalDeclarations.sepTypeEnum), VarInteger, Valid) : .ChokeStatus = CType(VarInteger, ChokeParams)
            Call ModelFileRead_Mod.GetDoubleData(StrInput, ByteLoc, CType(sepchar, GlobalDeclarations.sepTypeEnum), VarDouble, Valid) : .RLegChoke = VarDouble
        End With
    End Sub

    'Return static temperature of pipe based on conditions at the entrance, exit, or the average
    ' Inputs:
    '       Pipe = pipe index (1 based)
    '       EndPoint   = 0 = average
    '                  = 1 = flow direction entrance
    '                  = 2 = flow direction exit
    Friend Function TemperatureStaticInPipe(ByRef Pipe As Integer, ByVal EndPoint As Integer) As Double
        Dim Tstatic1, Tstatic2 As Double
        With PipeObj(Pipe)
            ' Any EndPoint of zero or below takes the averaging path.
            If EndPoint > 0 Then
                TemperatureStaticInPipe = TStatic(Pipe, .OutputTemperatureStag(EndPoint), .OutputPressureStatic(EndPoint), .OutputMachNumber(EndPoint), .OutputGamma(EndPoint), .OutputRg(EndPoint))
            Else
                Tstatic1 = TStatic(Pipe, .OutputTemperatureStag(1), .OutputPressureStatic(1), .OutputMachNumber(1), .OutputGamma(1), .OutputRg(1))
                Tstatic2 = TStatic(Pipe, .OutputTemperatureStag(2), .OutputPressureStatic(2), .OutputMachNumber(2), .OutputGamma(2), .OutputRg(2))
                ' Averages the two static temperatures rather than converting averaged inputs; for
                ' example, ends at 500 and 520 give 510.
                TemperatureStaticInPipe = 0.5 * (Tstatic1 + Tstatic2)
            End If
        End With
        TemperatureStaticInPipe = TemperatureLimit(TemperatureStaticInPipe)
    End Function

    Friend Function TStag(ByVal Pipe As Integer, ByRef T_1 As Double, ByVal P1 As Double, ByVal M1 As Double,
                   ByVal gamma1 As Double, ByVal Rg1 As Double, Optional ByVal TStagStart As Double = -1) As Double

        Dim CpSonic As Single
        Dim ZOut, DROut, GammaAve As Double
        Dim TStagAve As Double

        ' And binds tighter than Or, so the legacy form applies when pipe 0 has a database source
        ' value of 2, or the pipe is negative, or the improved method is off, or FastGamma is
        ' selected.
        If Pipe = 0 And SystemData.DatabaseSource = 2 Or Pipe < 0 Or SolutionData.UseImprovedStagStaticMethod = False Or SystemData.GammaAccuracy = GammaAccuracyEnum.FastGamma Then
            'Legacy method or Fast Gamma
            TStag = T_1 * (1 + (gamma1 - 1) / 2 * M1 ^ 2)
        Else
            ' A negative TStagStart, the default −1, means no guess was supplied.
            If TStagStart < 0 Then TStagStart = T_1 * (1 + (gamma1 - 1) / 2 * M1 ^ 2) 'Initial guess T static plus 1/2 dynamic factor
            TStagAve = (TStagStart + T_1) / 2 'Integrate gamma/T dT from T_1 to TStag using the value at the average temperature ((TStag+T_1)/2)
            ' Only GammaAve from this call is used; CpSonic, ZOut and DROut are discarded.
            GetProps_Cp_Gamma_Z_ASonic(Pipe, TStagAve, P1, CpSonic, GammaAve, ZOut, DROut, False, 0, 0, 0, 0, False, True)
            ' When GammaAve equals gamma1 this reduces to the legacy form, since
            ' gamma/2*(1-1/gamma) = (gamma-1)/2. Properties are taken once, at the midpoint of the
            ' guess and T_1, with no further iteration. Legacy example: T_1 = 500, gamma1 = 1.4,
            ' M1 = 0.5 gives 500*(1+0.2*0.25) = 525.
            TStag = T_1 * (1 + gamma1 / 2 * (1 - 1 / GammaAve) * M1 ^ 2)
        End If
        TStag = TemperatureLimit(TStag)

    End Function

    Friend Function TStatic(ByVal Pipe As Integer, ByVal To_1 As Double, ByVal P1 As Double, ByVal M1 As Double,
                   ByVal gamma1 As Double, ByVal Rg1 As Double, Optional ByVal TStaticStart As Double = -1) As Double

        Dim CpSonic As Single
        Dim ZOut, DROut, GammaAve As Double
        Dim TStaticAve As Double

        ' Uses the same branch test as TStag, so under the legacy branch the two functions are
        ' exact inverses for the same inputs.
        If Pipe = 0 And SystemData.DatabaseSource = 2 Or Pipe < 0 Or SolutionData.UseImprovedStagStaticMethod = False Or SystemData.GammaAccuracy = GammaAccuracyEnum.FastGamma Then
            'legacy method, fastgamma
            TStatic = To_1 / (1 + (gamma1 - 1) / 2 * M1 ^ 2)
        Else
            ' A negative TStaticStart means no guess was supplied, so the legacy static value
            ' seeds the midpoint.
            If TStaticStart < 0 Then TStaticStart = To_1 / (1 + (gamma1 - 1) / 2 * M1 ^ 2) 'Initial guess T stag minus 1/2 dynamic factor
            TStaticAve = (TStaticStart + To_1) / 2 'Integrate gamma/T dT from TStatic to T0 using the value at the average temperature ((TStatic+To_1)/2)
            GetProps_Cp_Gamma_Z_ASonic(Pipe, TStaticAve, P1, CpSonic, GammaAve, ZOut, DROut, False, 0, 0, 0, 0, False, True)
            ' This inverts TStag. When GammaAve equals gamma1 it matches the legacy line, e.g.
            ' 525/(1+0.2*0.25) = 500 for gamma1 = 1.4 and M1 = 0.5.
            TStatic = To_1 / (1 + gamma1 / 2 * (1 - 1 / GammaAve) * M1 ^ 2)
        End If
        TStatic = TemperatureLimit(TStatic)

    End Function


    '************************************************************************
    '// Display the overall heat transfer conductance for the whole pipe.
    '// Display U overall value (2/10/94)
    '//
    '// Accounts for the pipe node spacing.
    '************************************************************************

    Friend Function U_Overall_WholePipe(ByRef Pipe As Integer) As Single
        ' Length-weighted mean of U_Total over the computational sections, weighting each section
        ' by X(i) − X(i−1), so entry 0 must hold the pipe's starting position. Example: U = 10
        ' over 4 ft and U = 20 over 6 ft with LengthTotalFeet = 10 gives (40 + 120)/10 = 16.
        Dim TotalValue As Single
        Dim i As Long

        TotalValue = 0.0
        With PipeObj(Pipe)
            For i = 1 To .NumCompSections
                TotalValue += InternalPipeResults(Pipe, i).U_Total * (InternalPipeResults(Pipe, i).X - InternalPipeResults(Pipe, i - 1).X)
            Next i

            U_Overall_WholePipe = TotalValue / .LengthTotalFeet
        End With

    End Function
    '****************************************************************************************
    '// Routine to find t temp given pressure and enthalpy
    '// There was a direct table calculation for t, but now it does not work, since the
    '// enthalpy is also a function of pressure.
    '//
    '****************************************************************************************

    Friend Function T_FROM_H_Arrow(ByVal H As Double, ByVal p As Double, ByRef Index As Integer) As Double
        'Inputs are 1) H Enthalpy of mixture
        '              (If Database Source is Project or RefProp then H, which is masic basis, from end user must be passed in
        '               otherwise if Database Source is Chempak then H calculated here is molar basis)
        '           2) p = pressure
        Dim PT As Double
        Dim FluidNum, JctNum As Integer

        ' The sign of Index chooses the object: positive is a pipe and negative is a junction
        ' numbered −Index. Zero leaves both numbers at 0.
        If Index > 0 Then 'locating pipe concentrations 
            FluidNum = Index
        ElseIf Index < 0 Then
            JctNum = -Index
        End If

        ' p is ByVal, so clamping affects only this call.
        p = PressureLimit(p)

        Select Case SystemData.DatabaseSource
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceProject
                ' Junctions in project mode use fluid 1's data.
                If Index < 0 Then FluidNum = 1
                Select Case SystemData.EnthalpyModel
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelReference
                        T_FROM_H_Arrow = CalcRefTemp(H, p, FluidNum)
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelGeneralized
                        T_FROM_H_Arrow = CalcGeneralizedTemp(H, p, FluidNum)
                    Case GlobalDeclarations.EnthalpyModelEnum.EnthalpyModelTable
                        ' In the table model, the reference-model temperature serves as the
                        ' starting estimate for the table lookup.
                        PT = CalcRefTemp(H, p, FluidNum)
                        T_FROM_H_Arrow = CalcTableLookupTemp(PT, H, p, FluidNum)
                End Select
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceChempak
                If Index > 0 Then
                    ' Concentrations for the pipe or junction must be set before the query,
                    ' because ChempakPropertyFromP_Any takes no object argument.
                    AFTSetConcentrations(NumberOfPureFluids, FluidNum, ComponentData.objtypesEnum.objtypePipe, SolutionData.ConcentrationBalance)
                Else
                    AFTSetConcentrations(NumberOfPureFluids, JctNum, ComponentData.objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)
                End If
                T_FROM_H_Arrow = ChempakPropertyFromP_Any(1, 3, p, H)
            Case GlobalDeclarations.DatabaseSourceEnum.RefProp
                If Index > 0 Then
                    ' For mixtures, STP conditions are refreshed for the object before solving T
                    ' from p and H with that object's composition.
                    If NumberOfPureFluids > 1 Then UpdateSTPConditions(FluidNum, ComponentData.objtypesEnum.objtypePipe)
                    T_FROM_H_Arrow = RefProp.GetT_FromPh(p, H, PipeObj(FluidNum).FluidComposition, 1, False, "")
                Else
                    If NumberOfPureFluids > 1 Then UpdateSTPConditions(JctNum, ComponentData.objtypesEnum.objtypeJct)
                    T_FROM_H_Arrow = RefProp.GetT_FromPh(p, H, JctObj(JctNum).FluidComposition, 1, False, "")
                End If
            Case GlobalDeclarations.DatabaseSourceEnum.DatabaseSourceSteam
                Dim prop1 As stmcalcPropEnum
                Dim prop2 As stmcalcPropEnum
                Dim prop3 As stmcalcPropEnum
                prop1 = stmcalcPropEnum.stmcalcPressure : prop2 = stmcalcPropEnum.stmcalcEnthalpy : prop3 = stmcalcPropEnum.stmcalcTemperature

                T_FROM_H_Arrow = SteamCalcProp(prop1, prop2, prop3, p, H)
        End Select

    End Function

    Friend Sub UpdateCriticalPressureStatusInLegs()
        ' This routine determines whether or not the inlet or outlet
        ' end of each solver leg is critical.  The legs themselves
        ' make the determination.

        Dim i As Integer
        For i = 1 To NumSolverLegObjs
            SolverLegObj(i).SetCriticalPressureStatus()
        Next i
    End Sub

    ''' <summary>
    ''' Converts boundary flows given in standard or normal volumetric units to lbm/s for flow-known
    ''' junctions, pumps, control valves and branches. The conversion depends on STP density, so
    ''' each case sets concentrations or STP conditions first and only then calls Convert_To_lbm_s.
    ''' The routine returns at once when no pure fluids are defined.
    ''' </summary>
    Friend Sub SetJunctionFlowData()
        If NumberOfPureFluids <= 0 Then Exit Sub
        Dim i As Integer
        Dim jct As Integer
        Dim Pipe As Integer
        For i = 1 To NumberOfComponentTypes(GlobalDeclarations.Components.comp_JunctionFlowKnown)
            jct = JctFlowKnown(i).JctIndex
            With JctObj(jct).JFlowKnown
                If UnitsExist(.FlowUnits) Then
                    If Units_Mod.IsStdNormFlow(.FlowUnits) Then
                        ' The first connected pipe supplies the composition, and its STP and
                        ' normal densities are copied to pipe outputs after UpdateSTPConditions.
                        Pipe = JctObj(jct).PipeIndex(1)
                        AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, True)
                        UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
                        PipeObj(Pipe).OutputSTPDensity = Units_Mod.STP_DENSITY
                        PipeObj(Pipe).OutputNormalDensity = Units_Mod.NORMAL_DENSITY
                        JctObj(jct).FlowJct = .Flow * Units_Mod.Convert_To_lbm_s(.FlowUnits, Pipe, -1)
                        ' flagDirection1 keeps the sign and flagDirection2 reverses it.
                        Select Case .Position
                            Case flagDirectionEnum.flagDirection1
                            Case flagDirectionEnum.flagDirection2
                                JctObj(jct).FlowJct = -JctObj(jct).FlowJct
                        End Select
                    End If
                End If
            End With
        Next i
        For i = 1 To NumberOfComponentTypes(GlobalDeclarations.Components.comp_JunctionPump)
            jct = JctPump(i).JctIndex
            With JctObj(jct).JPump
                ' And does not short-circuit and is not combined with the ElseIf tests, so a
                ' flow-boost pump without design units still falls through to the control and
                ' PqData checks.
                If .PumpType = PumpParams.pump_FlowBoost And UnitsExist(.DesignFlowHeadUnits) Then
                    If Units_Mod.IsStdNormFlow(.DesignFlowHeadUnits) Then
                        Pipe = JctObj(jct).PipeIndex(1)
                        AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, True)
                        UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
                        JctObj(jct).FlowJct = .DesignFlowHead * Units_Mod.Convert_To_lbm_s(.DesignFlowHeadUnits, -1, jct)
                    End If
                ElseIf .ControlType = PumpParams.pump_AdditionalFlowBoostControl Then
                    If Units_Mod.IsStdNormFlow(.ControlUnits) Then
                        Pipe = JctObj(jct).PipeIndex(1)
                        AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, True)
                        UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
                        JctObj(jct).FlowJct = .ControlValue * Units_Mod.Convert_To_lbm_s(.ControlUnits, -1, jct)
                        ' Values that depend on density are recomputed once the new mass flow is
                        ' set.
                        .UpdateDensityDependentValues()
                    End If
                ElseIf .PumpType = PumpParams.pump_PqData Then
                    Pump_Mod.UpdatePumpDataForSTP(jct)
                End If
            End With
        Next i

        For i = 1 To NumberOfComponentTypes(GlobalDeclarations.Components.comp_JunctionCV)
            jct = JctControlValve(i).JctIndex
            With JctObj(jct).JControlValve
                If .ValveType = Valves.CV_FlowCoef And .ControlType = Valves.cv_Control_Set_Flow_Coef And UnitsExist(.ControlUnits) Then
                    If Units_Mod.IsStdNormFlow(.ControlUnits) Then
                        Pipe = JctObj(jct).PipeIndex(1)
                        ' Chempak and Flo sources set concentrations, RefProp updates STP
                        ' conditions, and any other source converts without either step.
                        If SystemData.DatabaseSource = DatabaseSourceEnum.DatabaseSourceChempak Or SystemData.DatabaseSource = DatabaseSourceEnum.DatabaseSourceFlo Then
                            AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, True)
                        ElseIf SystemData.DatabaseSource = DatabaseSourceEnum.RefProp Then
                            UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
                        End If
                        JctObj(jct).FlowJct = .ControlValue * Units_Mod.Convert_To_lbm_s(.ControlUnits, -1, jct)
                    End If
                End If
            End With
        Next i
        For i = 1 To NumberOfComponentTypes(GlobalDeclarations.Components.comp_JunctionBranch)
            jct = JctBranch(i).JctIndex
            With JctObj(jct).JBranch
                ' Only a positive known boundary flow is converted, and the composition is taken
                ' from the junction itself rather than a pipe.
                If .BoundaryFlowType = Branch.BranchParams.Branch_Known_Direction_Flow And UnitsExist(.BoundaryFlowUnits) And .BoundaryFlow > 0 Then
                    If Units_Mod.IsStdNormFlow(.BoundaryFlowUnits) Then
                        If SystemData.DatabaseSource = DatabaseSourceEnum.DatabaseSourceChempak Or SystemData.DatabaseSource = DatabaseSourceEnum.DatabaseSourceFlo Then
                            AFTSetConcentrations(NumberOfPureFluids, jct, ComponentData.objtypesEnum.objtypeJct, True)
                        ElseIf SystemData.DatabaseSource = DatabaseSourceEnum.RefProp Then
                            UpdateSTPConditions(jct, ComponentData.objtypesEnum.objtypeJct)
                        End If
                        JctObj(jct).FlowJct = .BoundaryFlow * Units_Mod.Convert_To_lbm_s(.BoundaryFlowUnits, -1, jct)
                    End If
                End If
            End With
        Next i
    End Sub

End Module
