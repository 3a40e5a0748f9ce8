Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Math
Imports System.Diagnostics
Imports EGIS.ShapeFileLib
Imports System.Drawing.Drawing2D
Imports System.Net.Mail
Imports Microsoft.Win32
Imports C1.C1Excel
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DevExpress.Charts.Model

Imports Northwoods.Go
Imports DevExpress.XtraSpreadsheet.Model

Partial Module SOLVMOD2

    'viscosity object array - each element is the array for the specified fluid

    Private Sub LegCalcKnownMdot_Isothermal(ByRef Pipe As Integer,
                                            ByRef Mdot_pipe As Double,
                                            ByRef M1 As Double, ByRef M2 As Double,
                                            ByRef gamma1 As Double, ByRef GAMMA2 As Double,
                                            ByRef CP1 As Single, ByRef Z1 As Double, ByRef Z2 As Double,
                                            ByRef Po_1 As Double, ByRef Po_2 As Double,
                                            ByRef To_1 As Double, ByRef To_2 As Double,
                                            ByRef T1 As Double, ByRef T2 As Double,
                                            ByRef Ho_1 As Double, ByRef Ho_2 As Double,
                                            ByRef P1 As Double, ByRef P2 As Double, Optional ByRef SaveInternalResults As Boolean = True)

        'leg calc based on known Mdot using the Isothermal equation (it uses our enhanced fL/D calculation to include KL/D)
        'this logic is similar to LegCalcKnownMdot_Arrow, but is a lot shorter

        Dim friction_factor As Single
        Dim Sonic As Boolean
        Dim FT As Single
        Dim KL_D As Single
        Dim S2 As Double
        Dim h2s As Double

        ' A zero or negative inlet Mach number is treated as no flow. The outlet copies the inlet,
        ' M2 is left as passed in, and nothing is saved.
        If M1 <= 0.0# Then
            'blocked pipe, so set the outlet conditions as the inlet conditions
            GAMMA2 = gamma1
            Z2 = Z1
            To_2 = To_1
            Ho_2 = Ho_1
            Po_2 = Po_1
            T2 = T1
            P2 = P1
        Else
            With PipeObj(Pipe)
                'calculate overall fL/D
                friction_factor = f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, T1, P1))
                ' Spreads the fitting K over the pipe length so that KL_D * L / D = f * L / D + K.
                ' Example: f = 0.02, L/D = 500 and K = 2 give FT = 10 + 2 = 12.
                KL_D = friction_factor + GetPipeKFactor(Pipe) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet
                FT = KL_D * .LengthTotalFeet / .IDFeet(diaChangeEnum.diaSolverReduced)
            End With

            'find M2, Isothermal flow calculation
            M2 = MachIsothermalFromfL_D(M1, 2, gamma1, FT, Sonic)
            If Sonic Then
                ' Choked isothermal flow limits the exit Mach number to 1/sqrt(gamma), not 1. For
                ' gamma1 = 1.4 that is about 0.845. The 1.0 that MachIsothermalFromfL_D returns on
                ' choking is replaced here.
                M2 = 1.0# / System.Math.Pow(gamma1, 0.5#)
            Else
                ' Only the non-choked result can come from a failed iteration, which leaves M2 at
                ' 0. This check has to come before M2 is used as a divisor for P2.
                If FatalSolverErrorExists Then Exit Sub
            End If

            GAMMA2 = gamma1
            Z2 = Z1

            'Isothermal equation, so assume T2 = T1
            T2 = T1

            'find P2...adjust from the results from pressure drop @ M1 = 0 to get actual value
            P2 = P1 * M1 / M2

            GetPandTStag(Pipe, P2, T2, M2, GAMMA2, PipeObj(Pipe).OutputRg(1), Po_2, To_2)
            '(Isothermal flow, so T2 = T1)
            h2s = H_From_T(T2, P2, Pipe)
            S2 = a_sonic(Pipe, T2, P2, Z1, gamma1, PipeObj(Pipe).OutputRg(1))
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
            ' Stagnation enthalpy is static enthalpy plus the kinetic term, with velocity taken as
            ' sound speed S2 times M2.
            Ho_2 = h2s + 0.5 * ((S2 * M2) ^ 2) / 25036.849038259825

            ' Writes an inlet row at distance 0 and an outlet row at the full pipe length. Callers
            ' passing False still get the outlet values through the ByRef arguments.
            If SaveInternalResults Then

                'save the results to the internal pipe external data table
                SaveInternalPipeResults(0, 0, Pipe, Mdot_pipe, Po_1, To_1, Ho_1, M1, T1, P1, Z1, 0.0#, CSng(friction_factor), 0.0F, 0.0F, 0.0F)

                SaveInternalPipeResults(10, PipeObj(Pipe).LengthTotalFeet, Pipe, Mdot_pipe, Po_2, To_2, Ho_2, M2, T2, P2, Z2, 0.0#, CSng(friction_factor), 0.0F, 0.0F, 0.0F)
            End If

        End If

    End Sub

    ''' <summary>
    ''' this checks to see if a closed leg is closed by an internal piping junction
    ''' </summary>
    ''' <param name="Leg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function LegClosedByInternalJct(ByRef Leg As Integer) As Boolean

        ' Only legs of type legtypeClosed are examined. Any other leg, or a closed leg with no
        ' junctions, returns False.
        Dim JctIndex As Integer
        Dim LegJ As Integer
        Dim JctClosesLeg As Boolean = False

        With SolverLegObj(Leg)
            If (.LegType = SolverLegObject.legtypeEnum.legtypeClosed) Then
                For LegJ = 0 To .NumJcts - 1
                    JctIndex = .JctIndex(LegJ)
                    ' The first match is enough: either SpecialCondition = 1, or a type 21
                    ' junction with ValveType 1 and SpecialCondition 0. Later junctions are not
                    ' checked.
                    If (JctObj(JctIndex).SpecialCondition = 1) Then
                        JctClosesLeg = True
                        Exit For
                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
                        If JctObj(JctIndex).JReliefValve.ValveType = 1 And JctObj(JctIndex).SpecialCondition = 0 Then
                            JctClosesLeg = True
                            Exit For
                        End If
                    End If
                Next
            End If
        End With

        Return JctClosesLeg

    End Function

    ''' <summary>
    ''' Solves MachFunction(M) = F_M for M by fixed-point steps, with the result capped at 1.
    ''' </summary>
    Friend Function M_Trans(ByVal F_M As Single, ByRef Z1 As Double, ByRef gamma1 As Double, ByRef Rg As Double) As Single

        Dim M0, M_IsoT As Single
        Dim i As Long

        ' Any F_M above 1e-8 gives a positive first estimate, so the relative test in the loop
        ' never divides by zero.
        If F_M <= 0.00000001 Then
            M_Trans = 0.0#
        Else

            ' The first estimate uses MachFunction at M = 1, because MachFunction(0) returns 0 and
            ' the next step would divide by it. MachFunction is M times a factor g(M), so each
            ' step amounts to M = F_M / g(M).
            M_IsoT = F_M / MachFunction(1.0#, gamma1, Z1, Rg)

            ' An estimate above 1 means F_M already exceeds the flow function at sonic conditions.
            ' The result is then held at 1 without iterating.
            If M_IsoT > 1.0# Then
                M_Trans = 1.0#
                'sonic condition exists
                Return M_Trans
            End If

            i = 0
            Do
                i = i + 1
                M0 = M_IsoT

                M_IsoT = F_M * M_IsoT / MachFunction(M_IsoT, gamma1, Z1, Rg)

                'exit if both current and previous estimates are around sonic conditions (between .99 and 1.01)
                If M_IsoT > SONIC_MACH_NUMBER And M0 > SONIC_MACH_NUMBER Then
                    If Abs(M_IsoT - M0) < 0.0001 Then
                        Exit Do
                    End If
                End If

            Loop Until (Abs(M_IsoT - M0) / M_IsoT < 0.000001) Or (i > ComponentData.SolutionData.Max_Local_Iterations)

            M_Trans = M_IsoT

            ' When the iterations run out, the last estimate is still returned along with the
            ' error flag.
            If i > ComponentData.SolutionData.Max_Local_Iterations Then
                'too many iterations
                SolverError = SolverErrorEnum.MACH_NUMBER_ITERATION_ERROR
                Exit Function
            End If

        End If

    End Function

    ''' <summary>
    ''' Newton-Raphson on M squared against fL_D_Adiabatic. UnknownEnd = 2 solves the downstream
    ''' Mach from a known upstream one. UnknownEnd = 1 solves the upstream Mach from a known
    ''' downstream one. Returns 0 with SolverError set when 500 iterations pass without convergence.
    ''' </summary>
    Private Function MachAdiabaticFromfL_D(ByVal MachKnown As Double, ByRef UnknownEnd As Integer, ByRef GAMMA As Double, ByRef fL_D As Single, ByRef IsChoked As Boolean, Optional ByRef MachUnknown As Double = -1) As Double

        'this function calculates the mach number from the ADIABATIC equation given the downstream known conditions
        'LIKE ADIABATIC PRESSURE DROP, BOTH RESULTS @ Ho2 GIVEN HO1 (HO1 & HO2 KNOWN) AND RESULTS (0 < M2 < Mmax) APPROACH A SINGLE SOLUTION,
        'SO WE CAN USE NEWTON-RAPHSON WITHOUT PROBLEMS WITH MULTIPLE SOLUTIONS

        'KNOWN END IS DOWNSTREAM "END" CONDITIONS, UNKNOWN END IS UPSTREAM END CONDITIONS

        'UnknownEnd       Kind of end condition being solved for (1=Mupstream, 2=Mdown (default))
        'MachKnown        one end mach number
        'MachUnknown      other end mach number
        'GAMMA              ratio of specific heats
        'fL_D             friction factor
        'IsChoked         true/false is segment choked (at known conditions)

        Dim fL_D_known As Single
        Dim fL_value As Single
        Dim i_adjust As Single
        Dim counter As Long
        Dim Min_Adjustment As Single
        Dim Max_Iterations As Long
        Dim M0 As Double
        Dim fL_D_unknown As Double
        Dim fL_D_dMSQ As Double
        Dim MSQUnknown As Double

        'Known condition is single phase vapor

        If UnknownEnd = 2 Then
            ' The downstream start guess is the known Mach. The upstream guess is the caller's
            ' MachUnknown if one is given, else half the known Mach.
            MachUnknown = MachKnown
        ElseIf UnknownEnd = 1 Then
            If MachUnknown < 0.0# Then MachUnknown = MachKnown * 0.5
        End If

        fL_D_known = fL_D_Adiabatic(MachKnown, GAMMA)

        ' Downstream case: the fL/D left to sonic after this segment is fL_D_known - fL_D.
        ' Example: 3.0 - 1.0 = 2.0, so the solver looks for the Mach whose fL/D to sonic is 2.0.
        ' If fL_D exceeds fL_D_known the segment cannot pass the flow, and 1.0 is returned as
        ' choked.
        If UnknownEnd = 2 Then
            'IF DOWNSTREAM END UNKNOWN
            If fL_D > fL_D_known Then
                'MachKnown sets Mach # more than # allowed by Fanno line for adiabatic condition
                MachAdiabaticFromfL_D = 1.0#
                IsChoked = True
                Exit Function
            Else
                IsChoked = False
                fL_value = fL_D_known - fL_D
            End If
        Else
            'IF UPSTREAM END CONDITION IS UNKNOWN
            If MachKnown >= 1.0# Then
                'know the mach number
                IsChoked = True
            Else
                IsChoked = False
            End If
            ' Upstream case: the upstream end carries the known fL/D plus this segment's, so its
            ' Mach is lower. IsChoked here reflects only the known end.
            fL_value = fL_D + fL_D_known  'RULES: FLOW IN POSITIVE DIRECTION ONLY
        End If

        'FIND Mach Number
        i_adjust = 1
        Min_Adjustment = 0.00001

        counter = 0
        Max_Iterations = 500

        MSQUnknown = MachUnknown ^ 2
        ' Stops when the Mach number changes by less than 1e-5 or after 500 steps.
        Do Until (i_adjust < Min_Adjustment) Or (counter > Max_Iterations)
            counter = counter + 1

            M0 = MachUnknown
            fL_D_unknown = fL_D_Adiabatic(MachUnknown, GAMMA) - fL_value
            fL_D_dMSQ = fL_D_Adiabatic_dMSQ(MachUnknown, GAMMA)

            MSQUnknown = MSQUnknown - fL_D_unknown / fL_D_dMSQ
            If MSQUnknown > 0.0# And MSQUnknown < 1.0# Then
                'this is good
                MachUnknown = MSQUnknown ^ 0.5
            Else
                ' A Newton step that leaves M squared outside (0, 1) is discarded. The upstream
                ' estimate is halved and the downstream estimate moves halfway to 1, which keeps
                ' it subsonic.
                If UnknownEnd = 1 Then
                    'decrease estimate
                    MachUnknown = MachUnknown * 0.5
                Else
                    'increase estimate
                    MachUnknown = (MachUnknown + 1.0#) / 2
                End If
                MSQUnknown = MachUnknown ^ 2
            End If

            i_adjust = Abs(M0 - MachUnknown)

        Loop

        If counter > Max_Iterations Then

            ' Debug.Assert fires only in debug builds and only when EXE_Mode is False. Release
            ' builds just set the error.
            Debug.Assert(EXE_Mode)
            SolverError = SolverErrorEnum.ADIABATIC_METHOD_ERROR
        Else
            Return MachUnknown
        End If

    End Function

    ''' <summary>
    ''' ''define mach function for given parameters - this is normally used for
    ''' 'defining function that is zero when M=M1 (used to find transitional M1)
    ''' </summary>
    ''' <param name="M1"></param>
    ''' <param name="gamma1"></param>
    ''' <param name="Z1"></param>
    ''' <param name="Rg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Function MachFunction(ByVal M1 As Double,
                                 ByRef gamma1 As Double, ByRef Z1 As Double, ByRef Rg As Double) As Double


        Dim fct1, fct2 As Double
        Dim CT_On_G As Double

        ' M1 = 0 returns 0, so callers that divide by the result must not pass 0.
        If M1 = 0.0# Then
            Return 0.0#
        Else
            'bound mach number at 1
            If M1 > 1.0# Then M1 = 1.0#

            CT_On_G = Sqrt(gamma1 / (Z1 * Rg))

            ' This has the form of the isentropic mass flow parameter. gamma1 must differ from 1,
            ' because the exponent divides by gamma1 - 1. Example: gamma1 = 1.4 and M1 = 1 give
            ' 1.2 ^ -3, about 0.579.
            fct1 = (1.0# + (M1 ^ 2) * (gamma1 - 1.0#) / 2.0#) ^ (-(gamma1 + 1.0#) / (2.0# * (gamma1 - 1.0#)))

            fct2 = 0.0069444438888889

            MachFunction = M1 * (CT_On_G * fct1 * Sqrt(0.0413458118607384) / fct2)
        End If

    End Function

    ''' <summary>
    ''' Same Newton-Raphson scheme as MachAdiabaticFromfL_D, but using fL_D_Isothermal.
    ''' MaxIsothermalMach (default 1.0) is both the choked test for a known Mach and the upper bound
    ''' on an accepted M squared.
    ''' </summary>
    Private Function MachIsothermalFromfL_D(ByVal MachKnown As Double, ByRef UnknownEnd As Integer, ByRef GAMMA As Double, ByRef fL_D As Single, ByRef IsChoked As Boolean, Optional ByRef MachUnknown As Double = -1.0#, Optional ByRef MaxIsothermalMach As Double = 1.0#) As Double

        'this function calculates the mach number from the ISOTHERMAL equation given the downstream known conditions
        'like the isothermal pressure drop, both results @ Mdown given MUP approach a single solution, so we can use Newton-Raphson without problems with multiple solutions

        'KNOWN END IS DOWNSTREAM "END" CONDITIONS, UNKNOWN END IS UPSTREAM END CONDITIONS

        'UnknownEnd       Kind of end condition being solved for (1=Mupstream, 2=Mdown (default))
        'MachKnown        one end mach number
        'MachUnknown      other end mach number
        'GAMMA              ratio of specific heats
        'fL_D             friction factor
        'IsChoked         true/false is segment choked (at known conditions)

        Dim fL_D_known As Single
        Dim fL_value As Single
        Dim i_adjust As Single
        Dim counter As Long
        Dim Min_Adjustment As Single
        Dim Max_Iterations As Long
        Dim M0 As Double
        Dim fL_D_unknown As Double
        Dim fL_D_dMSQ As Double
        Dim MSQUnknown As Double

        'Known condition is single phase vapor

        If UnknownEnd = 2 Then
            MachUnknown = MachKnown
        ElseIf UnknownEnd = 1 Then
            If MachUnknown < 0.0# Then MachUnknown = MachKnown * 0.5
        End If

        fL_D_known = fL_D_Isothermal(MachKnown, GAMMA)

        ' A choked downstream case returns 1.0. Callers must convert that to the isothermal limit
        ' themselves, as LegCalcKnownMdot_Isothermal does.
        If UnknownEnd = 2 Then
            'IF DOWNSTREAM END UNKNOWN
            If fL_D > fL_D_known Then
                'MachKnown sets Mach # more than # allowed by Fanno line for isothermal condition
                MachIsothermalFromfL_D = 1.0#
                IsChoked = True
                Exit Function
            Else
                IsChoked = False
                fL_value = fL_D_known - fL_D
            End If
        Else
            'IF UPSTREAM END CONDITION IS UNKNOWN
            If MachKnown >= MaxIsothermalMach Then
                'know the mach number
                IsChoked = True
            Else
                IsChoked = False
            End If
            fL_value = fL_D + fL_D_known  'RULES: FLOW IN POSITIVE DIRECTION ONLY
        End If

        'FIND Mach Number
        i_adjust = 1
        Min_Adjustment = 0.00001

        counter = 0
        Max_Iterations = 500

        MSQUnknown = MachUnknown ^ 2
        Do Until (i_adjust < Min_Adjustment) Or (counter > Max_Iterations)
            counter = counter + 1

            M0 = MachUnknown
            fL_D_unknown = fL_D_Isothermal(MachUnknown, GAMMA) - fL_value
            fL_D_dMSQ = fL_D_Isothermal_dMSQ(MachUnknown, GAMMA)

            MSQUnknown = MSQUnknown - fL_D_unknown / fL_D_dMSQ
            ' A step is accepted only while M squared lies in (0, MaxIsothermalMach). Otherwise
            ' the same halve or move-toward-1 fallback as the adiabatic solver applies.
            If MSQUnknown > 0.0 And MSQUnknown < MaxIsothermalMach Then
                'this is good
                MachUnknown = MSQUnknown ^ 0.5
            Else
                If UnknownEnd = 1 Then
                    'decrease estimate
                    MachUnknown = MachUnknown * 0.5
                Else
                    'increase estimate
                    MachUnknown = (MachUnknown + 1.0#) / 2
                End If
                MSQUnknown = MachUnknown ^ 2
            End If

            i_adjust = Abs(M0 - MachUnknown)

        Loop

        If counter > Max_Iterations Then

            Debug.Assert(EXE_Mode)
            SolverError = SolverErrorEnum.ISOTHERMAL_METHOD_ERROR
        Else
            Return MachUnknown
        End If

    End Function

    Friend Sub MapFlowGroups()

        'map individual legs to groups of legs so that when one leg pressure drop is performed, the others can then be directly mapped without further calculation

        'maps the flow groups for the arrow format

        Dim LegIndex, i, StartingJctIndex, FlowGroup As Integer
        Dim LegsAtJct() As Integer

        ' With EXE_Mode and ErrorTrap set, runtime errors are skipped and the mapping carries on.
        If EXE_Mode And ErrorTrap Then
            On Error Resume Next
        End If

        'initialize all leg flow groups as variable
        For LegIndex = 1 To NumSolverLegObjs
            ' Every leg is reset first, and the pass below only groups legs still marked variable.
            SolverLegObj(LegIndex).FlowGroup = SolverLegObject.leggroupEnum.leggroupVariable
        Next

        ' Scratch array for SetFlowGroup, with room for one entry per leg.
        ReDim LegsAtJct(NumSolverLegObjs)

        'test each leg to see if it is an arbitrary leg, if it is set the flow group by checking legs into both the start and end junctions
        For LegIndex = 1 To NumSolverLegObjs

            With SolverLegObj(LegIndex)

                If .FlowGroup = SolverLegObject.leggroupEnum.leggroupVariable Then

                    'do not need to check closed legs, since no flow goes through them (rarely everything is closed)
                    If .LegType >= SolverLegObject.legtypeEnum.legtypeClosed Then
                        ' Both type tests use >=, so their order matters. Any type at or above
                        ' legtypeClosed is caught here and never reaches the arbitrary test.
                        .FlowGroup = SolverLegObject.leggroupEnum.leggroupClosed
                        'these legs are checked starting from the junction the flow enters
                    ElseIf .LegType >= SolverLegObject.legtypeEnum.legtypeArbitrary Then
                        ' Zero flow counts as forward, so the walk starts from the first junction.
                        If .FlowLeg >= 0.0# Then
                            StartingJctIndex = .FirstJctIndex
                        Else
                            StartingJctIndex = .LastJctIndex
                        End If
                        SetFlowGroup(LegIndex, StartingJctIndex, FlowGroup, LegsAtJct)
                        'do not need to check dependent legs, since they "flow follow" the legs they are a dependent on
                    ElseIf .LegType = SolverLegObject.legtypeEnum.legtypeDependentIndirect Or .LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect Then
                        .FlowGroup = SolverLegObject.leggroupEnum.leggroupDependent
                    End If

                End If
            End With
        Next LegIndex

        'it is possible there are legs that are fixed flow but still not grouped (e.g. single leg sinks), so also flow map from known mdot junctions
        For i = 1 To MaxJctIndex
            With JctObj(i)
                If .JctType = 3 Then
                    If .JFlowKnown.Position = 1 Then
                        'NOTE: next expression should find index of a closed leg under normal operating conditions
                        LegIndex = .JctInWhichLeg
                    End If
                End If
            End With
        Next

    End Sub

    Friend Function MaxNumPipeSegmentsFixed() As Long

        'return the max # of pipe segments in the problem when fixed segment integration is being used
        Dim NumSegments As Long
        Dim MyMaxSegments As Long
        Dim Pipe As Integer

        ' Automatic solution returns 1. Otherwise the result is the largest NumCompSections over
        ' all pipes, which is 0 when there are no pipes.
        MaxNumPipeSegmentsFixed = 1
        If ComponentData.SolutionData.SolutionMethod = SolutionMethodEnum.SolutionMethod_SolveAutomatic Then
            'THIS OCCURS IN AUTOMATIC SOLUTION
        Else
            'get largest number
            For Pipe = 1 To MaxPipeIndex

                NumSegments = PipeObj(Pipe).NumCompSections

                If NumSegments > MyMaxSegments Then
                    MyMaxSegments = NumSegments
                End If

            Next Pipe
            MaxNumPipeSegmentsFixed = MyMaxSegments
        End If

    End Function

    Friend Function mu(ByVal Pipe As Integer, ByVal T As Double, ByVal p As Double) As Single
        'find the dynamic viscosity of the hydrocarbon liquid mixture
        'based on the pressure and temperature conditions

        Dim T_R As Single
        Dim muL As Single
        Dim i As Integer
        Dim j As Integer
        Dim ValidityCode As Integer
        Dim Fl As Fluid

        ' Zero pressure is replaced by 15 so that no property call below receives p = 0.
        If p = 0.0# Then p = 15.0#

        'ensure the temperature is within the min and max, varying the pressure for this would normally be recommended to
        'be handled on a case by case basis for each fluid, so this is approximate to provide the closest answer and to
        'be consistent with the other properties
        T = SolveMod.TemperatureLimit(T)

        ' Only sources 1, 2, 4 and 6 are handled; any other value returns 0.
        Select Case ComponentData.SystemData.DatabaseSource

            Case 1

                'always use fluid 1 for liquids, since there is only one liquid

                i = 1
                T = SolveMod.TemperatureLimit(T)
                T_R = GetTemperatureForProperty(T, Temp_Prop(i))
                Fl = ComponentData.SystemData.ProjectFluid(1)
                ' Curve fit types other than these two leave muL at 0.
                Select Case Fl.ViscosityCurveFitType

                    Case Is = CurveFitEquationType.Eml_Eqn

                        muL = 0.0#

                        ' Polynomial in T_R with coefficients con(0) to con(Number). Example:
                        ' Number = 2 gives con(0) + con(1) * T_R + con(2) * T_R ^ 2.
                        For j = 0 To mu_Prop(i).Number
                            muL = muL + mu_Prop(i).con(j) * T_R ^ j
                        Next j

                    Case Is = CurveFitEquationType.LogLog

                        'this means use equation y = k * x ^ m
                        muL = Fl.RawDataSet.GetInterpolatedValue(T_R, CurveFitEquationType.LogLog, True, , 0)
                        ' The interpolated value is in the fluid's own viscosity units and is
                        ' converted here to lbm per ft-second.
                        muL = muL * Convert_To_lbm_p_sec_ft(Fl.ViscosityUnits)
                End Select
                mu = muL


            Case 2

                p = PressureLimit(p)

                ' The pipe's concentrations are set first because the viscosity call below takes
                ' no pipe argument.
                Chempak.AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
                mu = Chempak.AFTGetChempakPropertyPT(chempakProperty.Viscosity, p, T, 0, ValidityCode)

            Case 4

                p = PressureLimit(p)

                mu = SteamCalcProp(stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcViscosity, p, T)

            Case 6

                p = PressureLimit(p)

                ' STP conditions are refreshed only for mixtures of more than one pure fluid.
                If NumberOfPureFluids > 1 Then
                    UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
                End If

                mu = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.Viscosity, p, T, PipeObj(Pipe).FluidComposition, 1, False, False)

        End Select

    End Function

    Private Function NumPipesPhysicallyFlowOutOfJct(ByRef JctIndex As Integer, ByRef PipeIndex As Integer) As Integer
        'checks all partial flow group legs at the junction (provided they are solvable legs which can have their flow direction changed)
        'to see how many legs, including dependents legs, are flowing opposite the leg flow direction.  This will help us to determine how we
        'need to solve for the known condition of a reference leg pressure at a junction.

        Dim n As Integer
        Dim LegIndex, legNum As Integer

        ' Returns the count of open legs flowing away from the junction. PipeIndex is kept only
        ' when that count is exactly 1.
        NumPipesPhysicallyFlowOutOfJct = 0
        PipeIndex = 0

        With JctObj(JctIndex)
            'finds number of pipes flowing toward junction
            For legNum = 1 To .NumLegsAtJct

                LegIndex = .LegsAtJct(legNum)

                'legs are flowing towards the junction, pipe flows away and is not closed
                If Not (System.Math.Sign(.LegsAtJctSigned(legNum)) = System.Math.Sign(SolverLegObj(LegIndex).FlowLeg)) And SolverLegObj(LegIndex).LegType < SolverLegObject.legtypeEnum.legtypeClosed Then
                    ' A leg with zero flow has sign 0, which never equals the sign of a nonzero
                    ' signed entry, so it counts as flowing out.
                    NumPipesPhysicallyFlowOutOfJct = NumPipesPhysicallyFlowOutOfJct + 1
                    'find exit mach #
                    If .LegsAtJctSigned(legNum) > 0.0# Then
                        ' Takes the leg's last pipe for a positive signed entry and its first pipe
                        ' otherwise.
                        PipeIndex = SolverLegObj(LegIndex).LastPipeIndex(False)
                    Else
                        PipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
                    End If
                End If

            Next legNum
        End With

        If NumPipesPhysicallyFlowOutOfJct <> 1 Then
            'invalid pipe selection to search for
            PipeIndex = 0
        End If

    End Function
    ''' <summary>
    ''' ''this is used to calculate the flow incrementally, and will find the current pipe segment section flowrate, T, P, etc...
    ''' </summary>
    ''' <param name="Pipe"></param>
    ''' <param name="Mdot_pipe"></param>
    ''' <param name="M2"></param>
    ''' <param name="GAMMA">the ratio of specific heats</param>
    ''' <param name="CP1"></param>
    ''' <param name="Z2"></param>
    ''' <param name="Po_2"></param>
    ''' <param name="To_1"></param>
    ''' <param name="To_2"></param>
    ''' <param name="T1"></param>
    ''' <param name="T2"></param>
    ''' <param name="Ho_1"></param>
    ''' <param name="Ho_2"></param>
    ''' <param name="P1"></param>
    ''' <param name="P2"></param>
    ''' <param name="DX"></param>
    ''' <param name="F1"></param>
    ''' <param name="U1_Overall"></param>
    ''' <param name="H1_internal"></param>
    ''' <param name="d_El"></param>
    ''' <param name="LocalGravityInGs"></param>
    ''' <remarks></remarks>
    Private Sub PerformLengthMarchFlowCalc(ByVal Pipe As Integer, ByVal Mdot_pipe As Double, ByRef M2 As Double,
                                           ByRef gamma As Double, ByRef CP1 As Single, ByRef Z2 As Double,
                                           ByRef Po_2 As Double,
                                           ByRef To_1 As Double, ByRef To_2 As Double,
                                           ByRef T1 As Double, ByRef T2 As Double,
                                           ByRef Ho_1 As Double, ByRef Ho_2 As Double,
                                           ByRef P1 As Double, ByRef P2 As Double, ByRef DX As Double, ByRef F1 As Single, ByRef U1_Overall As Single, ByRef H1_internal As Single, ByRef d_El As Double, ByRef LocalGravityInGs As Double, ByRef H1_external As Single)

        Dim T_Average As Double
        Dim P_Average As Double
        Dim To_Average As Double

        Dim HT_Amount As Double
        Dim Delta_HT As Double

        'initialize variables
        U1_Overall = 0.0#
        H1_internal = 0.0#
        H1_external = 0.0#

        'make sure we don't have + or - flow...only + flow should come in here
        Mdot_pipe = Abs(Mdot_pipe)

        'handle heat transfer
        'this could also be done before the call to this routine, done here for simplicity
        With PipeObj(Pipe)
            Dim Actual_HeatTransferModel As HT = .HeatTransferModel 'actual heat transfer model
            ' XTSEnabled overrides every pipe's own model with adiabatic.
            If XTSEnabled Then Actual_HeatTransferModel = HT.Adiabatic
            Select Case Actual_HeatTransferModel

                Case HT.Isothermal
                    T2 = T1
                    ' Properties come from the fixed T2 and Po_2. The elevation term is applied to
                    ' Ho_2 afterwards, so it does not feed that lookup, and T2 is then set back to
                    ' T1.
                    CalcProp_Known_T_Po(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                    'correct for potential energy
                    Ho_2 -= d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm
                    T2 = T1

                Case HT.Adiabatic

                    'adjust for potential energy
                    'if more potential can be converted to heat this will have to be altered
                    Ho_2 = Ho_1 - d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    ' In the adiabatic case Ho changes only through elevation. Example: d_El = 100
                    ' with LocalGravityInGs = 1 lowers Ho_2 by about 0.1285 Btu/lbm.
                    CalcProp_Known_Ho_Po(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub

                Case HT.HeatFlux

                    'Calcs set up to do adiabatic and variable heat transfer packages
                    If DX >= 0.0 And DX <= .LengthTotalFeet Then
                        ' For DX from 0 to LengthTotalFeet, heat is added for that length. A DX
                        ' beyond the pipe is capped at the full length, and a negative DX adds
                        ' none.
                        Delta_HT = .PipeHeatFlux * DX * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    ElseIf DX < 0.0 Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        Delta_HT = .PipeHeatFlux * .LengthTotalFeet * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio 'lbm * (Btu/lbm-F) * (Ft * Ft) * Per = Btu/hour
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    End If

                    'correct for potential energy
                    Ho_2 -= d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    CalcProp_Known_Ho_Po(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub

                Case HT.FixedHeatRate

                    'Calcs set up to do adiabatic and variable heat transfer packages
                    If DX >= 0.0 And DX <= .LengthTotalFeet Then
                        HT_Amount = .PipeHeatRate 'Btu/hr
                        ' The fixed heat rate is prorated by length. Example: DX = 25 of a 100 ft
                        ' pipe with PipeHeatRate 4000 gives Delta_HT = 1000 * HTAreaRatio.
                        Delta_HT = HT_Amount * (DX / .LengthTotalFeet) * .HTAreaRatio 'Btu/hr
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    ElseIf DX < 0.0 Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        HT_Amount = .PipeHeatRate
                        Delta_HT = HT_Amount * .HTAreaRatio 'Btu/hr
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    End If

                    'correct for potential energy
                    Ho_2 -= d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    CalcProp_Known_Ho_Po(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub

                Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe

                    ' Zero outlet values are treated as not yet computed and replaced by inlet
                    ' values, so the averages below are usable.
                    If T2 = 0.0# Then T2 = T1
                    If P2 = 0.0# Then P2 = P1
                    If To_2 = 0.0# Then To_2 = To_1

                    T_Average = Avg_D(T1, T2)
                    P_Average = Avg_D(P1, P2)
                    To_Average = Avg_D(To_1, To_2)

                    CP1 = CP_Arrow(Pipe, T_Average, P_Average)
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                    Dim T_Wall(6) As Double
                    Dim T_Wall_Delta As Double
                    CalcWallTemperatureProfile(Pipe, Mdot_pipe, T_Average, P_Average, .AmbientTemperatureDegR, T_Wall, U1_Overall, T_Wall_Delta, H1_internal, H1_external, True)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                    'Note: Temperature profile & heat flux model
                    To_2 = T_Wall_Delta + .AmbientTemperatureDegR - (.AmbientTemperatureDegR - To_1 + T_Wall_Delta) * Exp(-U1_Overall * DX * .Perimeter(diaChangeEnum.diaSolverReduced) / (3600.0# * Mdot_pipe * CP1))
                    'find heat @ exit, assumes constant temperature profile in pipe section

                    'lbm * (Btu/lbm-F) * (Ft * Ft) * Per = Btu/hour
                    Delta_HT = Mdot_pipe * CP1 * (To_2 - To_1)

                    ' To_2 above equals To_1 at DX = 0 and tends to AmbientTemperatureDegR +
                    ' T_Wall_Delta as DX grows. Delta_HT / Mdot_pipe reduces to CP1 * (To_2 -
                    ' To_1).
                    If Mdot_pipe = 0.0# Then
                        Ho_2 = Ho_1 - d_El * LocalGravityInGs * 0.00128506746
                    Else
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe 'Btu per lbm
                        'correct for potential energy
                        Ho_2 -= d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm
                    End If

                    CalcProp_Known_Ho_Po(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
            End Select
        End With

        'get f-factor for pressure drop calculations
        With PipeObj(Pipe)

            'fanning f-factor adjusted to be an overall fL/D, friction factor x length / diameter
            F1 = f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, Avg_D(T1, T2), Avg_D(P1, P2))) + GetPipeKFactor(Pipe) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet

        End With


    End Sub

    ''' <summary>
    ''' ''this is used to calculate the flow incrementally, and will find the current pipe segment section flowrate, T, P, etc...
    ''' </summary>
    ''' <param name="Pipe"></param>
    ''' <param name="Mdot_pipe"></param>
    ''' <param name="M2"></param>
    ''' <param name="GAMMA">the ratio of specific heats</param>
    ''' <param name="CP1"></param>
    ''' <param name="Z2"></param>
    ''' <param name="Po_2"></param>
    ''' <param name="To_1"></param>
    ''' <param name="To_2"></param>
    ''' <param name="T1"></param>
    ''' <param name="T2"></param>
    ''' <param name="Ho_1"></param>
    ''' <param name="Ho_2"></param>
    ''' <param name="P1"></param>
    ''' <param name="P2"></param>
    ''' <param name="DX"></param>
    ''' <param name="F1"></param>
    ''' <param name="U1_Overall"></param>
    ''' <param name="H1_internal"></param>
    ''' <param name="d_El"></param>
    ''' <param name="LocalGravityInGs"></param>
    ''' <remarks></remarks>
    Private Sub PerformMachMarchFlowCalc(ByVal Pipe As Integer, ByVal Mdot_pipe As Double, ByRef M2 As Double,
                                         ByRef gamma As Double, ByRef CP1 As Single, ByRef Z2 As Double,
                                         ByRef Po_2 As Double,
                                         ByRef To_1 As Double, ByRef To_2 As Double,
                                         ByRef T1 As Double, ByRef T2 As Double,
                                         ByRef Ho_1 As Double, ByRef Ho_2 As Double,
                                         ByRef P1 As Double, ByRef P2 As Double, ByRef DX As Double, ByRef F1 As Single, ByRef U1_Overall As Single, ByRef H1_internal As Single, ByRef d_El As Double, ByRef LocalGravityInGs As Double, ByRef H1_External As Single)

        ' Uses the same heat-transfer branches as PerformLengthMarchFlowCalc, but the outlet state
        ' is found from the known M2 instead of Po_2.
        Dim T_Average As Double
        Dim P_Average As Double
        Dim To_Average As Double
        Dim Rg2 As Double

        Dim HT_Amount As Double
        Dim Delta_HT As Double

        'initialize variables
        U1_Overall = 0.0#
        H1_internal = 0.0#
        H1_External = 0.0#

        'make sure we don't have + or - flow...only + flow should come in here
        Mdot_pipe = Abs(Mdot_pipe)

        'use initial R for now in case fluid composition changes over length
        Rg2 = PipeObj(Pipe).OutputRg(1)

        'handle heat transfer
        'this could also be done before the call to this routine, done here for simplicity
        Dim Actual_HeatTransferModel As HT = PipeObj(Pipe).HeatTransferModel 'actual heat transfer model
        If XTSEnabled Then Actual_HeatTransferModel = HT.Adiabatic
        Select Case Actual_HeatTransferModel

            Case HT.Isothermal
                'handle potential energy change
                T2 = T1
                CalcProp_Known_T_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                Ho_2 -= d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

            Case HT.Adiabatic

                ' adjust for potential energy
                Ho_2 = Ho_1 - d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                CalcProp_Known_Ho_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub

            Case HT.HeatFlux
                'Calcs set up to do adiabatic and variable heat transfer packages
                With PipeObj(Pipe)
                    If DX >= 0.0 And DX <= .LengthTotalFeet Then
                        Delta_HT = .PipeHeatFlux * DX * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    ElseIf DX < 0.0 Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        Delta_HT = .PipeHeatFlux * .LengthTotalFeet * .Perimeter(diaChangeEnum.diaSolverReduced) * .HTAreaRatio
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    End If
                    'adjust for potential energy
                    Ho_2 = Ho_2 - d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    CalcProp_Known_Ho_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                End With
            Case HT.FixedHeatRate
                'Calcs set up to do adiabatic and variable heat transfer packages
                With PipeObj(Pipe)
                    If DX >= 0.0 And DX <= .LengthTotalFeet Then
                        HT_Amount = .PipeHeatRate
                        Delta_HT = HT_Amount * (DX / .LengthTotalFeet) * .HTAreaRatio
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    ElseIf DX < 0.0 Then
                        Ho_2 = Ho_1
                    ElseIf DX > .LengthTotalFeet Then
                        HT_Amount = .PipeHeatRate
                        Delta_HT = HT_Amount * .HTAreaRatio
                        Ho_2 = Ho_1 + Delta_HT / Mdot_pipe
                    End If
                    'adjust for potential energy
                    Ho_2 = Ho_2 - d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    CalcProp_Known_Ho_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                End With
            Case HT.Convection, HT.Convection_HeatFlux, HT.Convection_HeatTrace, HT.BuriedPipe

                If T2 = 0.0# Then T2 = T1
                If P2 = 0.0# Then P2 = P1
                If To_2 = 0.0# Then To_2 = To_1

                T_Average = Avg_D(T1, T2)
                P_Average = Avg_D(P1, P2)
                To_Average = Avg_D(To_1, To_2)

                CP1 = CP_Arrow(Pipe, T_Average, P_Average)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub

                With PipeObj(Pipe)
                    Dim T_Wall(6) As Double
                    Dim T_Wall_Delta As Double
                    CalcWallTemperatureProfile(Pipe, Mdot_pipe, T_Average, P_Average, .AmbientTemperatureDegR, T_Wall, U1_Overall, T_Wall_Delta, H1_internal, H1_External, True)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub

                    'Note: Temperature profile & heat flux model
                    To_2 = T_Wall_Delta + .AmbientTemperatureDegR - (.AmbientTemperatureDegR - To_1 + T_Wall_Delta) * Exp(-U1_Overall * DX * .Perimeter(diaChangeEnum.diaSolverReduced) / (3600.0# * Mdot_pipe * CP1))
                    'find heat @ exit, assumes constant temperature profile in pipe section

                    Delta_HT = Mdot_pipe * CP1 * (To_2 - To_1)

                    ' Mdot_pipe cancels here, leaving Ho_1 + CP1 * (To_2 - To_1). To_2 above
                    ' equals To_1 at DX = 0.
                    Ho_2 = Ho_1 + Delta_HT / Mdot_pipe 'Btu per lbm

                    'adjust for potential energy
                    Ho_2 = Ho_2 - d_El * LocalGravityInGs * 0.00128506746 'convert from N-M/Kg to Btu/lbm

                    CalcProp_Known_Ho_M(Pipe, Mdot_pipe, Po_2, To_2, Ho_2, P2, T2, M2, Z2, gamma)
                    If SolverError > SolverErrorEnum.NO_ERRORS Then Exit Sub
                End With
        End Select

        With PipeObj(Pipe)

            ' F1 is the friction factor plus K * D / L, evaluated at the average of the end T and
            ' P values. It must therefore follow the outlet update above.
            F1 = f_factor(Pipe, Mdot_pipe, Re_Arrow(Pipe, Mdot_pipe, Avg_D(T1, T2), Avg_D(P1, P2))) + GetPipeKFactor(Pipe) * .IDFeet(diaChangeEnum.diaSolverReduced) / .LengthTotalFeet

        End With

    End Sub

End Module
