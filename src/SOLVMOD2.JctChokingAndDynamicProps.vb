' Decides whether gas flow is choked at a junction, whether a pipe's flow enters a junction, and
' whether a solver leg is frictionless. It also computes the dynamic (velocity) temperature,
' pressure and enthalpy at a junction from pipe results at its ends. The dynamic-property
' functions share one pattern: outside-pressure junctions and known-pressure junctions fed by a
' choked pipe return zero; one- or two-pipe junctions read a single pipe end; junctions with more
' pipes, or a zero-flow chosen pipe, fall back to a flow-weighted Mach average over every
' connected pipe. Everything reads the global JctObj, PipeObj and SolverLegObj arrays and pipe
' output fields, so it needs the current pipe results to be filled in first. Several routines test
' the global SolverError after property calls and exit early, leaving their default result.
Partial Friend Module SOLVMOD2

    ''' <summary>
    ''' Returns True only when the magnitude of Flow1 exceeds 99.9% of a capacity Sw. For valve
    ''' junctions with a recognised loss type, Sw comes from Kv, Xt and Fp. Otherwise, when Area1 is
    ''' above 1E-08, Sw is a sonic-orifice flow. If neither applies, or a property error occurs, the
    ''' function keeps its default of False.
    ''' </summary>
    Friend Function IsFlowChokedAtJct(ByVal jct As Integer, ByVal Pipe As Integer, ByVal Flow1 As Double, ByVal To1 As Double, ByVal Po1 As Double, ByVal Area1 As Single, ByVal GAMMA As Double, ByVal Z1 As Double, ByVal Rg As Double, ByVal M1 As Double) As Boolean
        ' Only the valve branches below set this True; every other junction type leaves it False,
        ' so only the Area1 rule can apply to them.
        Dim CanBeChokedTSF As Boolean
        Dim k_const As Single
        Dim Kv As Single
        Dim Xt As Single
        Dim Fp As Single
        Dim llKv As Single
        Dim Sw As Double
        Dim Po As Double
        Dim density As Double
        Dim s1 As Single
        Dim ValveNumTemp As Integer
        Dim ValveNumTempEndPoint As Integer
        Dim OtherPipeIndex As Integer
        Dim OtherPipeEndPoint As Integer
        Dim PD As Double
        Dim PCrit As Double
        With JctObj(jct)
            'Get Kv
            If .JctType = ComponentType.idx_JunctionValveType Then
                ' Loss type 0 takes the stored loss value, scaled by the loss multiplier, directly
                ' as Kv. Loss type 7 passes it through Kv_To_Cv first. Any other loss type leaves
                ' this valve out of the Kv rule.
                If .JValve.LossType = 0 Then
                    CanBeChokedTSF = True
                    Kv = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                    Xt = .JValve.XT(GlobalDeclarations.diaChangeEnum.diaSolver)
                    Fp = .JValve.FP
                    ' When Fp is not 1, the solver's Xtp value replaces Xt. Fp still multiplies Sw
                    ' later, so a non-unity Fp affects both terms.
                    If Not Fp = 1 Then Xt = .JValve.XtpSolver

                ElseIf .JValve.LossType = 7 Then '7=SI
                    CanBeChokedTSF = True
                    llKv = .JValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JValve.LossMultiplierValue
                    'Convert from SI to US
                    Kv = Kv_To_Cv(llKv)
                    Xt = .JValve.XT(GlobalDeclarations.diaChangeEnum.diaSolver)
                    Fp = .JValve.FP
                    If Not Fp = 1 Then Xt = .JValve.XtpSolver
                Else
                    CanBeChokedTSF = False
                End If

            ElseIf .JctType = ComponentType.idx_CheckValveType Then
                If .JCheckValve.LossType = 0 Then
                    CanBeChokedTSF = True
                    Kv = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                    ' Unlike the junction valve, the check valve always keeps XtSolver here and
                    ' never switches to XtpSolver, even when Fp is not 1.
                    Xt = .JCheckValve.XtSolver
                    Fp = .JCheckValve.FP

                ElseIf .JCheckValve.LossType = 7 Then '7=SI
                    CanBeChokedTSF = True
                    llKv = .JCheckValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JCheckValve.LossMultiplierValue
                    'Convert from SI to US
                    Kv = Kv_To_Cv(llKv)
                    Xt = .JCheckValve.XtSolver
                    Fp = .JCheckValve.FP

                Else
                    CanBeChokedTSF = False
                End If

            ElseIf .JctType = ComponentType.idx_JunctionRVType Then
                ' For ValveType 3, none of Kv, Xt and Fp is set, so they stay zero and
                ' CanBeChokedTSF stays False. Xt then falls to the pipe-based fallback below.
                If Not JctObj(jct).JReliefValve.ValveType = 3 Then 'make sure this isn't a blowdown RV
                    If .JReliefValve.LossType = 0 Then
                        CanBeChokedTSF = True
                        Kv = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                        Xt = .JReliefValve.XtSolver
                        Fp = .JReliefValve.FP

                        If Not Fp = 1 Then Xt = .JReliefValve.XtpSolver

                        'Get Kv from SI
                    ElseIf .JReliefValve.LossType = 7 Then
                        CanBeChokedTSF = True
                        llKv = .JReliefValve.LossValue(GlobalDeclarations.diaChangeEnum.diaSolver) * .JReliefValve.LossMultiplierValue
                        'Convert from SI to US
                        Kv = Kv_To_Cv(llKv)
                        Xt = .JReliefValve.XtSolver
                        Fp = .JReliefValve.FP
                        If Not Fp = 1 Then Xt = .JReliefValve.XtpSolver

                    ' Loss types 5 and 8 take Kv from a variable Cv when one is present. This
                    ' branch does not use the loss value at all.
                    ElseIf .JReliefValve.LossType = 5 Or .JReliefValve.LossType = 8 Then 'T_FISHER or WT_FISHER
                        CanBeChokedTSF = True

                        ' A VariableCvValue of zero or less selects MaxCv with XtSolver. A
                        ' positive value supplies both Kv and Xt from the variable Cv and Xt
                        ' fields. In both cases Xt is then swapped for XtpSolver when Fp is not 1.
                        If (.JReliefValve.LossType = 5 Or .JReliefValve.LossType = 8) And .JReliefValve.VariableCvValue <= 0 Then
                            Kv = .JReliefValve.MaxCv * .JReliefValve.LossMultiplierValue
                            Xt = .JReliefValve.XtSolver 'Maintain old behavoiur
                        Else
                            Kv = .JReliefValve.VariableCvValue * .JReliefValve.LossMultiplierValue
                            Xt = .JReliefValve.VariableXtValue 'Attempt to use new code
                        End If

                        'Modify Xt for Fp
                        Fp = .JReliefValve.FP
                        If Not Fp = 1 Then Xt = .JReliefValve.XtpSolver
                    Else
                        CanBeChokedTSF = False
                    End If
                End If


            ElseIf .JctType = ComponentType.idx_JunctionControlValveType Then

                'Control Valves can only be in fully open condition
                'If the control valve is completely closed then no choked flow - Unless there is a bypass leg
                If .ModelStatus = 2 Or .ModelStatus = 6 Then
                    If .JControlValve.LossType = 0 Then
                        CanBeChokedTSF = True
                        Kv = .JControlValve.FullyOpenCV
                        Xt = .JControlValve.FullOpenXt
                        Fp = .JControlValve.FP
                        If Not Fp = 1 Then Xt = .JControlValve.XtpSolver

                    ElseIf .JControlValve.LossType = 7 Then '7=SI
                        CanBeChokedTSF = True
                        Kv = .JControlValve.FullyOpenCV
                        Xt = .JControlValve.FullOpenXt
                        Fp = .JControlValve.FP
                        If Not Fp = 1 Then Xt = .JControlValve.XtpSolver

                    Else
                        CanBeChokedTSF = False
                    End If

                Else
                    CanBeChokedTSF = False
                End If

            End If
        End With


        'We need to find the xT for this junction -
        If Xt <= 0 Then
            'Then we need to go upstream and find the xT as the critical pressure difference ratio for the pipe that leads to the valve.
            ValveNumTemp = JctObj(jct).PipeIndex(1)
            ' Xt is still zero at this point for every junction type that set none, so this
            ' fallback runs for non-valve junctions as well. It reads end 2 of the pipe in slot 1.
            ' Po is the static pressure at that end's Mach number, and PCrit is the static
            ' pressure the same stagnation state would have at Mach 1.
            ValveNumTempEndPoint = 2
            ' A zero in slot 1 means no pipe there. In that case the pipe in slot 2 is used at its
            ' end 1, and the junction's own stagnation pressure serves as Po instead of a static
            ' value.
            If ValveNumTemp > 0 Then
                With PipeObj(ValveNumTemp)
                    Po = PStatic(ValveNumTemp, .OutputPressureStag(ValveNumTempEndPoint), .OutputMachNumber(ValveNumTempEndPoint), .OutputGamma(ValveNumTempEndPoint), .OutputRg(ValveNumTempEndPoint), .OutputTemperatureStag(ValveNumTempEndPoint), .OutputTemperatureStatic(ValveNumTempEndPoint))
                    PCrit = PStatic(ValveNumTemp, .OutputPressureStag(ValveNumTempEndPoint), 1.0R, .OutputGamma(ValveNumTempEndPoint), .OutputRg(ValveNumTempEndPoint), .OutputTemperatureStag(ValveNumTempEndPoint), .OutputTemperatureStatic(ValveNumTempEndPoint))
                    s1 = .OutputGamma(ValveNumTempEndPoint) / 1.4R
                End With
            Else
                OtherPipeIndex = JctObj(jct).PipeIndex(2)
                OtherPipeEndPoint = 1
                With JctObj(jct)
                    Po = .OutputPressureStag
                    PCrit = PStatic(OtherPipeIndex, .OutputPressureStag, 1.0R, GlobalDeclarations.PipeObj(OtherPipeIndex).OutputGamma(OtherPipeEndPoint), GlobalDeclarations.PipeObj(OtherPipeIndex).OutputRg(OtherPipeEndPoint), GlobalDeclarations.PipeObj(OtherPipeIndex).OutputTemperatureStag(OtherPipeEndPoint), GlobalDeclarations.PipeObj(OtherPipeIndex).OutputTemperatureStatic(OtherPipeEndPoint))
                    s1 = GlobalDeclarations.PipeObj(OtherPipeIndex).OutputGamma(OtherPipeEndPoint) / 1.4R

                    ' A property error leaves the function returning False before Xt is ever
                    ' finished.
                    If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                End With
            End If
            ' Xt is the fractional pressure drop to sonic conditions divided by the gamma ratio.
            ' For example, Po = 100, PCrit = 52.8 and gamma 1.4 give s1 = 1 and Xt = 0.472.
            Xt = (Po - PCrit) / Po / s1
        End If

        'Assuming we know the Cv, Xt, and Fp of the junction
        'IGNORE REYNOLDS CORRECTION...ARROW 8 DOES IT THIS WAY
        If CanBeChokedTSF Or Area1 > 0.00000001 Then
            ' The Kv rule takes priority: when the valve can choke, Area1 is ignored even if it is
            ' positive.
            If CanBeChokedTSF Then
                k_const = 63.3
                s1 = GAMMA / 1.4R
                ' GetPandTStatic turns the upstream stagnation state and M1 into a static
                ' pressure, stored in Po, and a second value, PD. This overwrites the Po and s1
                ' left by the Xt fallback, so Xt is the only value carried over from it.
                GetPandTStatic(Pipe, Po1, To1, M1, GAMMA, Rg, Po, PD)
                density = rho(Pipe, Po, PD, Rg, Z1)

                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function

                ' For example, Kv = 10, Fp = 1, s1 = 1, Xt = 0.5 and Po times density = 200 give a
                ' square root of 10. Then Sw = 10 * 0.667 * 63.3 * 10 / 3600, which is about
                ' 1.173.
                Sw = Kv * 0.667 * k_const * Fp * ((s1 * Xt * Po * density) ^ 0.5) / 3600.0R

            ElseIf Area1 > 0.00000001 Then
                ' Sonic flow through Area1 is found by evaluating MachFunction at Mach 1. Abs
                ' keeps Sqrt from returning NaN if To1 is ever negative.
                Sw = Area1 * Po1 / Math.Sqrt(Math.Abs(To1)) * MachFunction(1.0R, GAMMA, Z1, Rg)
                'Need to modify for sparger holes...
                If JctObj(jct).JctType = ComponentType.idx_JunctionSprayType Then
                    If JctObj(jct).JSpray.SprayType = SprayType.SPARGER Then
                        ' A sparger's capacity is the single-hole value multiplied by
                        ' SpargerHolesSolver.
                        Sw *= JctObj(jct).JSpray.SpargerHolesSolver
                    End If
                End If
            End If

            'TSF endpoint jct's in a converging leg
            If Math.Abs(Flow1) > 0.999 * Sw Then
                ' Abs lets reverse flow count too. If Sw is zero, for example because Kv is zero,
                ' any nonzero flow reports choked.
                IsFlowChokedAtJct = True
            End If

        End If
    End Function

    ''' <summary>
    ''' Pipe 0 means the caller did not name a pipe, so the junction's first pipe is used. Positive
    ''' pipe flow runs from end 1 to end 2. Flow therefore enters a junction at end 2 when positive
    ''' and at end 1 when negative. Zero flow always returns False.
    ''' </summary>
    Friend Function IsFlowIntoJct(ByVal jct As Integer, ByVal Pipe As Integer) As Boolean
        If Pipe = 0 Then Pipe = JctObj(jct).PipeIndex(1)
        Dim JctEndIndex As Integer = FindPipeEndpoint(Pipe, jct)

        If PipeObj(Pipe).OutputFlowPipe > 0 And JctEndIndex = 2 Then Return True
        If PipeObj(Pipe).OutputFlowPipe < 0 And JctEndIndex = 1 Then Return True
        Return False 'flow is not into the junction
    End Function

    ''' <summary>
    ''' Returns True only when every pipe in the leg is smooth and KJct gives exactly zero loss at
    ''' both end junctions of every pipe, evaluated at the leg's current flow. The first failing
    ''' pipe ends the scan. A leg with no pipes returns True.
    ''' </summary>
    Friend Function IsFrictionLessLeg(ByRef Leg As Integer) As Boolean
        Dim ValveJctFlowVal As Double

        Dim fcn_status As Double

        Dim i As Integer
        Dim PipeNumber As Integer

        Dim PJSValveJctSolnTemp As Integer

        Dim JJSValveJctSolnTemp As Integer

        IsFrictionLessLeg = True
        For i = 1 To SolverLegObj(Leg).NumPipes
            PipeNumber = SolverLegObj(Leg).PipeIndex(i)
            If PipeObj(PipeNumber).RoughnessType <> ComponentType.idx_SmoothPipe Then
                IsFrictionLessLeg = False
                Exit For
            Else

                'check FCT branches to see if arrow will locate a JV or RV or a control valve in fully open condition at one of the ends
                PJSValveJctSolnTemp = PipeObj(PipeNumber).JctIndexAtPipeEnd(1)
                ' Both end junctions are checked with the leg flow, not the pipe's own output
                ' flow. Any nonzero K marks a loss element such as a valve, so the leg is not
                ' frictionless.
                ValveJctFlowVal = SolverLegObj(Leg).FlowLeg
                fcn_status = KJct(PJSValveJctSolnTemp, PipeNumber, ValveJctFlowVal)
                If fcn_status <> 0.0# Then
                    IsFrictionLessLeg = False
                    Exit For
                End If

                JJSValveJctSolnTemp = PipeObj(PipeNumber).JctIndexAtPipeEnd(2)
                ValveJctFlowVal = SolverLegObj(Leg).FlowLeg
                fcn_status = KJct(JJSValveJctSolnTemp, PipeNumber, ValveJctFlowVal)
                If fcn_status <> 0.0# Then
                    IsFrictionLessLeg = False
                    Exit For
                End If

            End If
        Next i
    End Function
    '----------------------------------------------------------------------------------------------------------
    Private Function IsKnownPressureAtEndOfLeg(ByRef Leg As Integer, ByRef EndPoint As Integer) As Boolean
        'for a specified endpoint of a leg, determines if a junction can be toppped
        Dim JctNumber As Integer
        ' The Or result goes through CBool, so any nonzero value from either check makes the end
        ' count as having a known pressure.
        JctNumber = SolverLegObj(Leg).JctIndexAtEndPoint(EndPoint)
        Return CBool(JctCanSetLegPressure(Leg, JctNumber) Or GetToppingArrIndex(JctNumber, 2))
    End Function

    ''' <summary>
    ''' Solves pipe inlet conditions when the static temperature is held at ambient. Starting from
    ''' the Mach number and Z passed in, it repeats static pressure, stagnation temperature,
    ''' compressibility and a new Mach number until the relative Mach change falls below 1E-06 or
    ''' the local iteration limit is passed. All results return through the ByRef arguments.
    ''' </summary>
    Private Sub IsothermalPipeInlet(ByRef Pipe As Integer, ByRef T1 As Double, ByRef Po_Local As Double, ByRef To_Local As Double, ByRef mdot1 As Double, ByRef P1 As Double, ByRef M1 As Double, ByRef Z1 As Double, ByRef Rg As Double, ByRef CP1 As Single, ByRef GAMMA As Double)
        'THIS IS BASICALLY IDENTICAL TO UP_CALC WITH MODS FOR ISOTHERMAL
        'This Subroutine is Needed To Obtain An Iterative Inlet Conditions for Isothermal Pipes...
        Dim iter As Long
        Dim M_Old As Double
        Dim diff As Double
        Dim TOLER As Double
        Dim DetectCount As Integer

        ' The isothermal assumption fixes the static temperature at the pipe's ambient value, so
        ' only pressure, Mach number and stagnation temperature move during the loop.
        T1 = PipeObj(Pipe).AmbientTemperatureDegR

        'Initialized to Inlet To For Density Calculation
        To_Local = T1

        'Calculate Po and Mach Number, Knowing Mdot and Inlet SP (P1)

        'Initialize
        iter = 0
        ' diff is overwritten only after a nonzero Mach number is found, so a zero-Mach exit
        ' leaves a value that never looks converged.
        diff = 1.0E+30
        TOLER = 0.000001

        'the below variables are used for the local iteration function
        DetectCount = -1
        ' pctCriteria and DetectCount carry state between DetectLocalIteration calls across loop
        ' passes. DetectCount starts at -1 before the first call.
        Dim pctCriteria As Double
        Do
            iter = iter + 1
            M_Old = M1

            ' The order matters: static pressure uses the previous Mach number, that pressure
            ' feeds TStag and Z, and only then is a new Mach number found from the mass flow at
            ' the reduced solver area.
            P1 = PStatic(Pipe, Po_Local, M1, GAMMA, Rg, To_Local, T1)

            'Calculate Inlet Isentropic Stagnation Temperature (To_Local)
            To_Local = TStag(Pipe, T1, P1, M1, GAMMA, Rg, To_Local)

            'Calculate Inlet Compressibility (Z1)
            Z1 = Z(CShort(Pipe), P1, T1, Z1)
            ' On a property error the ByRef outputs keep whatever this partial pass produced.
            If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub


            'Calculate Inlet Mach Number (M1)

            M1 = M_Trans(F_Trans(Po_Local, To_Local, mdot1, PipeObj(Pipe).Area(GlobalDeclarations.diaChangeEnum.diaSolverReduced)), Z1, GAMMA, Rg)

            ' A zero Mach number ends the loop here because the relative difference below divides
            ' by M1.
            If M1 = 0 Then Exit Do

            'Calculate Difference Between This Mach Number and The Old One
            diff = Math.Abs((M1 - M_Old) / M1)
            ' Once the change is within 100 times the tolerance, automatic detection may judge
            ' convergence. It is passed the negated pipe number. A SolverError of -5 or lower
            ' aborts the sub, and a DetectCount of -2 accepts the current result.
            If (diff < TOLER * 100) And (AutoDetectLocal = True) Then
                'Time to start the AutoDetectLocal thing...
                DetectLocalIteration(-Pipe, "Mach Number", 315, diff, TOLER, DetectCount, pctCriteria)
                If Not (SolverError > -5) Then Exit Sub
                If DetectCount = -2 Then Exit Do 'we must exit if we are close to machine limits
            End If

            'Loop Condition
        Loop Until diff < TOLER Or iter > ComponentData.SolutionData.Max_Local_Iterations

        ' CP is found once, from the final static temperature and pressure.
        CP1 = CP_Arrow(Pipe, T1, P1)

        ' Failing to converge is only recorded through SetLocalIterationStrings. The last iterate
        ' is still returned to the caller.
        If iter > ComponentData.SolutionData.Max_Local_Iterations Then Call SetLocalIterationStrings(-Pipe, "Mach Number", 215, diff, TOLER)

    End Sub
    '----------------------------------------------------------------------------------------------------------
    Friend Function IsSourceJctStagnation(ByRef jct As Integer) As Boolean
        ' Junction types not listed below, and known-pressure junctions set to stagnant, report
        ' True. Only pressure-control junctions and non-stagnant known-pressure junctions report
        ' False.
        IsSourceJctStagnation = True 'assume stagnation.. which is opposite of JPresKnown.Static
        Select Case JctObj(jct).JctType
            Case ComponentType.idx_GasAccumulatorJunctionType
                IsSourceJctStagnation = True
            Case ComponentType.idx_PressureControlJunctionType
                IsSourceJctStagnation = False
            Case ComponentType.idx_JunctionJpresknownType 'output second check
                If JctObj(jct).JPresKnown.Stagnation = JPresKnown_Type.STAGNANT Then
                    IsSourceJctStagnation = True
                Else
                    IsSourceJctStagnation = False
                End If
            Case ComponentType.idx_OutsidePressureJunctionType
                IsSourceJctStagnation = True


        End Select

    End Function
    '----------------------------------------------------------------------------------------------------------
    Private Function JctDynEnthalpy(ByRef JctIndex As Integer, ByRef Direction As String) As Single
        ' Returns the dynamic enthalpy 0.5 * (M * a)^2 divided by 25036.849038259825, using one
        ' pipe end at the junction. Direction "Inlet" picks the first pipe with a positive signed
        ' index, and "Outlet" picks the first with a negative one. Any other string picks nothing,
        ' which leaves the flow at zero and the result at zero.
        Dim pidx As Integer
        Dim InOutIndex As Integer
        Dim Pvel As Single
        Dim Gpipe As Double
        Dim Abar As Double
        Dim pmach As Single
        Dim PFlowOut As Single
        Dim TotalFlow As Single
        Dim Pjct As Double
        Dim PJNONSTATIC As Double
        Dim ZOut As Double
        Dim BPidx As Integer
        Dim i As Integer
        With JctObj(JctIndex)
            If .JctType = ComponentType.idx_OutsidePressureJunctionType Then
                Return 0.0R
            End If

            If .JctType = ComponentType.idx_JunctionJpresknownType Then
                'For choked blowdowns pipe is choked and pressure is well-known and it should be ignored
                BPidx = .PipeIndex(1)
                ' Known-pressure junctions skip the more-than-two-pipe averaging. They return zero
                ' when their first pipe is regularly choked and flows into the junction.
                If PipeObj(BPidx).ChokeStatus = ChokeParams.CHOKED_REGULAR And IsFlowIntoJct(JctIndex, BPidx) Then
                    'Velo is 0 out of a critial blowdown
                    Return 0.0R
                End If
            Else

                If .NumberOfPipes > 2 Then
                    ' Junctions with more than two pipes ignore Direction and use the
                    ' flow-weighted average instead.
                    Return AverageJunctionDynamicEnthalpy(JctIndex)
                End If
            End If

            Pvel = 0.0
            PFlowOut = 0.0
            TotalFlow = 0.0

            'Note: Energy velocity does not allow separate velocity for incoming and outgoing legs...
            '      (can occur at a tee if flow coming in on leg B and going out leg C is the same amount
            '       as entering on A and leaving on B)
            If .NumberOfPipes = 1 Then
                ' A single-pipe junction uses its only pipe whatever Direction says.
                pidx = .PipeIndex(1)
                InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                With PipeObj(pidx)
                    pmach = .OutputMachNumber(InOutIndex)
                    Gpipe = .OutputGamma(InOutIndex)
                    PFlowOut = Math.Abs(.OutputFlowPipe)
                    ZOut = .OutputZ(InOutIndex)
                End With
            Else
                For i = 1 To .NumberOfPipes
                    ' The sign of PipeIndexSigned marks whether the pipe is an inlet or an outlet.
                    ' The loop stops at the first match, so later matching pipes are never read.
                    pidx = .PipeIndexSigned(i)
                    If Direction = "Inlet" And pidx > 0 Then 'inlet
                        InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                        With PipeObj(pidx)
                            pmach = .OutputMachNumber(InOutIndex)
                            Gpipe = .OutputGamma(InOutIndex)
                            PFlowOut = Math.Abs(.OutputFlowPipe)
                            ZOut = .OutputZ(InOutIndex)
                        End With
                        Exit For
                    ElseIf Direction = "Outlet" And pidx < 0 Then 'outlet
                        pidx = Math.Abs(pidx)
                        InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                        With PipeObj(pidx)
                            pmach = .OutputMachNumber(InOutIndex)
                            Gpipe = .OutputGamma(InOutIndex)
                            PFlowOut = Math.Abs(.OutputFlowPipe)
                            ZOut = .OutputZ(InOutIndex)
                        End With
                        Exit For
                    End If
                Next 'i
            End If

            'Compute Using Dynamic Flow
            If PFlowOut <> 0.0R Then
                ' Pjct and PJNONSTATIC come from the junction's stagnation state at the chosen
                ' pipe's Mach number and gamma. a_sonic then gives the sound speed using the
                ' junction's Rg and the pipe end's Z.
                GetPandTStatic(pidx, .OutputPressureStag, .OutputTemperatureStag, pmach, Gpipe, Abar, Pjct, PJNONSTATIC)
                Abar = .OutputRg
                Dim ssSpd As Double = a_sonic(.PipeIndex(1), PJNONSTATIC, Pjct, ZOut, Gpipe, Abar)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                ' For example, M = 0.5 and a sound speed of 1000 give 0.5 * 250000 / 25036.849,
                ' which is about 4.99.
                Return 0.5R * (pmach * ssSpd) ^ 2 / 25036.849038259825

            Else
                ' A chosen pipe with zero flow gives zero, even if other pipes carry flow.
                Return 0.0R
            End If
        End With
    End Function 'JCTDYNENTHALPY
    '----------------------------------------------------------------------------------------------------------
    Friend Function AverageJunctionDynamicPressure(ByRef JctIndex As Integer, Optional ByRef JctPressure As Single = -1) As Single


        ' Returns the junction pressure minus the static pressure at a flow-weighted Mach number
        ' G, which is the sum of the magnitudes of Mach times flow divided by the summed flow
        ' magnitudes. For example, pipes with M 0.2 at flow 10 and M 0.4 at flow 30 give 14 / 40,
        ' so G = 0.35.
        Dim PipeInOutIndex As Integer
        Dim i As Integer
        Dim pidx As Integer
        Dim Pmach As Single

        Dim Pmvel As Single
        Dim JFlow As Single
        Dim G As Single
        Dim Gcum As Single
        Dim Abar As Double
        Dim Pjct As Single

        With JctObj(JctIndex)
            If .JctType = ComponentType.idx_OutsidePressureJunctionType Then
                Return 0.0!
            End If

            If .JctType = ComponentType.idx_JunctionJpresknownType Then
                'For choked blowdowns pipe is choked and pressure is well-known and it should be ignored
                Dim BPidx As Integer = .PipeIndex(1)
                If PipeObj(BPidx).ChokeStatus = ChokeParams.CHOKED_REGULAR And IsFlowIntoJct(JctIndex, BPidx) Then
                    'Velo is 0 out of a critial blowdown
                    Return 0.0R
                End If
            End If

            Pmvel = 0 '(ft/sec)*lbm/sec
            JFlow = 0 'lbm/sec
            Gcum = 0
            ' The optional JctPressure defaults to -1, so callers that omit it, or pass zero or
            ' less, get the junction's stagnation pressure as the reference.
            If JctPressure <= 0 Then
                Pjct = .OutputPressureStag
            Else
                Pjct = JctPressure
            End If

            'Calculate The Mach Number - Rho*Vel Average
            If .NumberOfPipes = 1 Then
                ' Slot 1 is preferred, and slot 2 is used only if slot 1 is empty.
                If .PipeIndex(1) <> 0 Then
                    pidx = .PipeIndex(1)
                ElseIf .PipeIndex(2) <> 0 Then
                    pidx = .PipeIndex(2)
                End If
                PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                With PipeObj(pidx)
                    Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                    Gcum = .OutputGamma(PipeInOutIndex)
                    JFlow = Math.Abs(.OutputFlowPipe)
                End With
            ElseIf .NumberOfPipes = 2 Then   'May Need To Check This
                ' A two-pipe junction uses one pipe only when slot 1 holds an inlet and slot 2 an
                ' outlet; it then takes the slot 1 pipe. Any other sign pattern leaves the flow at
                ' zero and sends the junction to the averaging loop.
                If (.PipeIndexSigned(1) > 0.0) And (.PipeIndexSigned(2) < 0.0) Then
                    If .PipeIndexSigned(1) > 0 Then
                        pidx = .PipeIndex(1)
                    ElseIf .PipeIndexSigned(2) > 0 Then
                        pidx = .PipeIndex(2)
                    End If
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = .OutputGamma(PipeInOutIndex)
                        JFlow = Math.Abs(.OutputFlowPipe)
                    End With
                End If
            End If

            ' The averaging loop also runs when the single chosen pipe carried no flow. It adds
            ' onto the totals already gathered rather than restarting them.
            If (.NumberOfPipes > 2) Or (JFlow = 0.0) Then
                For i = 1 To .NumberOfPipes Step 1
                    pidx = .PipeIndex(i)
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Pmvel + Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = Gcum + .OutputGamma(PipeInOutIndex)
                        JFlow = JFlow + Math.Abs(.OutputFlowPipe)
                    End With
                Next i
                ' Gamma is a plain mean over the pipes, not weighted by flow.
                Gcum = Gcum / .NumberOfPipes
            End If
            'once have summed up totals, now compute average for Mach Number
            If (JFlow <> 0.0) Then
                G = Pmvel / JFlow
                ' Pipe index -1 is passed to PStatic because the averaged state belongs to no
                ' single pipe.
                Return CSng(Pjct - PStatic(-1, Pjct, G, Gcum, Abar, Abar, Abar))
            Else
                ' Zero total flow returns zero dynamic pressure.
                Return 0.0R
            End If

        End With
    End Function
    '----------------------------------------------------------------------------------------------------------
    Private Function AverageJunctionDynamicTemperature(ByRef JctIndex As Integer) As Single
        ' Returns the junction stagnation temperature minus TStatic at the flow-weighted Mach
        ' number G. Pipe selection and averaging follow AverageJunctionDynamicPressure.
        Dim PipeInOutIndex As Integer
        Dim i As Integer
        Dim pidx As Integer
        Dim Pmach As Single
        Dim Pmvel As Single
        Dim JFlow As Single
        Dim Gcum As Single
        Dim G As Single
        Dim Abar As Double

        With JctObj(JctIndex)
            If .JctType = ComponentType.idx_OutsidePressureJunctionType Then
                Return 0.0R
            End If

            If .JctType = ComponentType.idx_JunctionJpresknownType Then
                'For choked blowdowns pipe is choked and pressure is well-known and it should be ignored
                Dim BPidx As Integer = .PipeIndex(1)
                If PipeObj(BPidx).ChokeStatus = ChokeParams.CHOKED_REGULAR And IsFlowIntoJct(JctIndex, BPidx) Then
                    'Velo is 0 out of a critial blowdown
                    Return 0.0R
                End If
            End If

            'Calculate The Mach Number - Rho*Vel Average
            Pmvel = 0 '(ft/sec)*lbm/sec
            JFlow = 0 'lbm/sec
            Gcum = 0
            If .NumberOfPipes = 1 Then
                If .PipeIndex(1) <> 0 Then
                    pidx = .PipeIndex(1)
                ElseIf .PipeIndex(2) <> 0 Then
                    pidx = .PipeIndex(2)
                End If
                PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                With PipeObj(pidx)
                    Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                    Gcum = .OutputGamma(PipeInOutIndex)
                    Abar = .OutputRg(PipeInOutIndex)
                    JFlow = Math.Abs(.OutputFlowPipe)
                End With
            ElseIf .NumberOfPipes = 2 Then   'May Need To Check This
                If (.PipeIndexSigned(1) > 0.0) And (.PipeIndexSigned(2) < 0.0) Then
                    If .PipeIndexSigned(1) > 0 Then
                        pidx = .PipeIndex(1)
                    ElseIf .PipeIndexSigned(2) > 0 Then
                        pidx = .PipeIndex(2)
                    End If
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = .OutputGamma(PipeInOutIndex)
                        Abar = .OutputRg(PipeInOutIndex)
                        JFlow = Math.Abs(.OutputFlowPipe)
                    End With
                End If
            End If

            If (.NumberOfPipes > 2) Or (JFlow = 0.0) Then
                For i = 1 To .NumberOfPipes Step 1
                    pidx = .PipeIndex(i)
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Pmvel + Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = Gcum + .OutputGamma(PipeInOutIndex)
                        ' Rg is not averaged; it ends up as the value from the last pipe visited,
                        ' and that pipe's index is also passed to TStatic.
                        Abar = .OutputRg(PipeInOutIndex)
                        JFlow = JFlow + Math.Abs(.OutputFlowPipe)
                    End With
                Next i
                Gcum = Gcum / .NumberOfPipes
            End If

            If (JFlow <> 0.0) Then
                G = Pmvel / JFlow
                Return .OutputTemperatureStag - TStatic(pidx, .OutputTemperatureStag, .OutputPressureStag, G, Gcum, Abar)
            Else
                Return 0.0R
            End If
        End With
    End Function
    '----------------------------------------------------------------------------------------------------------
    Private Function AverageJunctionDynamicEnthalpy(ByRef JctIndex As Integer) As Single
        ' Returns 0.5 * (G * a)^2 divided by 25036.849038259825, with G the flow-weighted Mach
        ' number. Gamma and Z are plain means when averaging and single-pipe values otherwise.
        Dim PipeInOutIndex As Integer
        Dim i As Integer
        Dim pidx As Integer
        Dim Pmvel As Single
        Dim JFlow As Single
        Dim G As Single
        Dim Gcum As Double
        Dim Zcum As Double
        Dim Abar As Double
        Dim Pjct As Double
        Dim PJNONSTATIC As Double
        Dim ssSpd As Double

        With JctObj(JctIndex)
            If .JctType = ComponentType.idx_OutsidePressureJunctionType Then
                Return 0.0R
            End If

            If .JctType = ComponentType.idx_JunctionJpresknownType Then
                'For choked blowdowns pipe is choked and pressure is well-known and it should be ignored
                Dim BPidx As Integer = .PipeIndex(1)
                If PipeObj(BPidx).ChokeStatus = ChokeParams.CHOKED_REGULAR And IsFlowIntoJct(JctIndex, BPidx) Then
                    'Velo is 0 out of a critial blowdown
                    Return 0.0R
                End If
            End If

            'Calculate The Mach Number - Rho*Vel Average
            Pmvel = 0 '(ft/sec)*lbm/sec
            JFlow = 0 'lbm/sec
            Gcum = 0
            Zcum = 0
            If .NumberOfPipes = 1 Then
                If .PipeIndex(1) <> 0 Then
                    pidx = .PipeIndex(1)
                ElseIf .PipeIndex(2) <> 0 Then
                    pidx = .PipeIndex(2)
                End If
                PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                With PipeObj(pidx)
                    Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                    Gcum = .OutputGamma(PipeInOutIndex)
                    Zcum = .OutputZ(PipeInOutIndex)
                    JFlow = Math.Abs(.OutputFlowPipe)
                End With
            ElseIf .NumberOfPipes = 2 Then
                If (.PipeIndexSigned(1) > 0) And (.PipeIndexSigned(2) < 0) Then
                    If .PipeIndexSigned(1) > 0 Then
                        pidx = .PipeIndex(1)
                    ElseIf .PipeIndexSigned(2) > 0 Then
                        pidx = .PipeIndex(2)
                    End If
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = .OutputGamma(PipeInOutIndex)
                        Zcum = .OutputZ(PipeInOutIndex)
                        JFlow = Math.Abs(.OutputFlowPipe)
                    End With
                End If
            End If

            If (.NumberOfPipes > 2) Or (JFlow = 0.0) Then
                For i = 1 To .NumberOfPipes Step 1
                    pidx = .PipeIndex(i)
                    PipeInOutIndex = FindPipeEndpoint(pidx, JctIndex)
                    With PipeObj(pidx)
                        Pmvel = Pmvel + Math.Abs(.OutputMachNumber(PipeInOutIndex) * .OutputFlowPipe)
                        Gcum = Gcum + .OutputGamma(PipeInOutIndex)
                        Zcum = Zcum + .OutputZ(PipeInOutIndex)
                        JFlow = JFlow + Math.Abs(.OutputFlowPipe)
                    End With
                Next i
                Gcum = Gcum / .NumberOfPipes
                ' Z is averaged the same unweighted way as gamma and feeds the sound-speed call.
                Zcum = Zcum / .NumberOfPipes
            End If

            If (JFlow <> 0.0) Then
                G = Pmvel / JFlow
                GetPandTStatic(pidx, .OutputPressureStag, .OutputTemperatureStag, G, Gcum, Abar, Pjct, PJNONSTATIC)
                Abar = .OutputRg
                ssSpd = a_sonic(.PipeIndex(1), PJNONSTATIC, Pjct, Zcum, Gcum, Abar)
                If SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Function
                ' The averaged Mach number G replaces the single-pipe Mach number used in
                ' JctDynEnthalpy; everything else is the same formula.
                Return 0.5R * (G * ssSpd) ^ 2 / 25036.849038259825
            Else
                Return 0.0R
            End If
        End With
    End Function
    '----------------------------------------------------------------------------------------------------------
    Friend Function JctDynTemperature(ByRef JctIndex As Integer, ByRef Direction As String) As Single
        'GAS ONLY
        'Determine Dynamic Temperature At The Junction (JctIndex)
        'Use Inlet Conditions to a Tee since at the Tee, Inlet Conditions Don't Change
        Dim i As Integer
        ' Returns the stagnation minus static temperature at one pipe end, picked by Direction in
        ' the same way as JctDynEnthalpy. Junctions that are not known-pressure and have more than
        ' two pipes defer to the flow-weighted average.
        Dim pidx As Integer
        Dim InOutIndex As Integer
        Dim Pvel As Single
        Dim Gpipe As Single
        Dim Abar As Double
        Dim pmach As Single
        Dim PFlowOut As Single
        Dim TotalFlow As Single
        Dim BPidx As Integer
        With JctObj(JctIndex)

            If .JctType = ComponentType.idx_OutsidePressureJunctionType Then
                Return 0.0R
            End If

            If .JctType = ComponentType.idx_JunctionJpresknownType Then
                'For choked blowdowns pipe is choked and pressure is well-known and it should be ignored
                BPidx = .PipeIndex(1)
                If PipeObj(BPidx).ChokeStatus = ChokeParams.CHOKED_REGULAR And IsFlowIntoJct(JctIndex, BPidx) Then
                    'Velo is 0 out of a critial blowdown
                    Return 0.0R
                End If
            Else

                If .NumberOfPipes > 2 Then
                    Return AverageJunctionDynamicTemperature(JctIndex)
                End If
            End If


            Pvel = 0.0
            PFlowOut = 0.0
            TotalFlow = 0.0

            'Note: Energy velocity does not allow separate velocity for incoming and outgoing legs...
            '      (can occur at a tee if flow coming in on leg B and going out leg C is the same amount
            '       as entering on A and leaving on B)
            If .NumberOfPipes = 1 Then
                pidx = .PipeIndex(1)
                InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                With PipeObj(pidx)
                    pmach = .OutputMachNumber(InOutIndex)
                    Gpipe = .OutputGamma(InOutIndex)
                    Abar = .OutputRg(InOutIndex)
                    PFlowOut = Math.Abs(.OutputFlowPipe)
                End With
            Else
                For i = 1 To .NumberOfPipes
                    pidx = .PipeIndexSigned(i)
                    If Direction = "Inlet" And pidx > 0 Then 'inlet
                        InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                        With PipeObj(pidx)
                            pmach = .OutputMachNumber(InOutIndex)
                            Gpipe = .OutputGamma(InOutIndex)
                            Abar = .OutputRg(InOutIndex)
                            PFlowOut = Math.Abs(.OutputFlowPipe)
                        End With
                        Exit For
                    ElseIf Direction = "Outlet" And pidx < 0 Then 'outlet
                        pidx = Math.Abs(pidx)
                        InOutIndex = FindPipeEndpoint(pidx, JctIndex)
                        With PipeObj(pidx)
                            pmach = .OutputMachNumber(InOutIndex)
                            Gpipe = .OutputGamma(InOutIndex)
                            Abar = .OutputRg(InOutIndex)
                            PFlowOut = Math.Abs(.OutputFlowPipe)
                        End With
                        Exit For
                    End If
                Next 'i
            End If

            'Compute Using Dynamic Flow
            If PFlowOut <> 0.0R Then
                ' The static temperature is taken at the junction's stagnation state with the
                ' chosen pipe's Mach number, gamma and Rg, so the difference is the dynamic
                ' temperature.
                Return .OutputTemperatureStag - TStatic(pidx, .OutputTemperatureStag, .OutputPressureStag, pmach, Gpipe, Abar)
            Else
                Return 0.0R
            End If

        End With
    End Function 'JCTDYNTEMPERATURE

    ''' <summary>
    ''' With ChemPak as the database source, checks outside-pressure, pressure-control and
    ''' known-pressure junctions. A trailing parenthetical is stripped from each fluid name before a
    ''' case-insensitive match against the project fluid list. Each junction without a match is
    ''' added to one message, SolverError is set to GENERAL_ERROR, and a single dialog lists them
    ''' all at the end.
    ''' </summary>
    Friend Sub CheckAllCPFluidsExist()
        'If not using Chempak, exit sub
        If ComponentData.SystemData.DatabaseSource <> SystemDatabaseSource.ChemPak Then Return

        Dim a As Integer
        Dim J As Integer
        Dim CpFluid As String
        Dim CpFluidExists As Boolean
        Dim st As String
        Dim ErrorsFound As Boolean
        st = ""
        ErrorsFound = False
        'Look At Every Junction (With Our Own Fluids)
        For J = 1 To MaxJctIndex
            Select Case JctObj(J).JctType
                Case ComponentType.idx_OutsidePressureJunctionType, ComponentType.idx_PressureControlJunctionType, ComponentType.idx_JunctionJpresknownType
                    CpFluid = RemoveEndParentheticalString(CStr(JctObj(J).SpecificJunctionType.Fluidname))
                    CpFluidExists = False
                    For a = 1 To ComponentData.SystemData.NumberOfProjectFluids
                        ' ToUpperAFT is applied to both names, so the match ignores case
                        ' differences. The first match stops the search.
                        If ToUpperAFT(ComponentData.SystemData.ProjectFluid(a).FluidName) = ToUpperAFT(CpFluid) Then
                            CpFluidExists = True
                            Exit For
                        End If
                    Next a
                    If Not CpFluidExists Then
                        If ErrorsFound = True Then
                            st = st & vbCrLf
                        Else
                            ' The header text is written only for the first missing fluid; later
                            ' ones just add a new line before their entry.
                            st = "The following junctions do not have a defined fluid." & vbCrLf & "Please check Fluid Properties in Analysis Setup for the fluids listed." & vbCrLf & vbCrLf
                        End If
                        ErrorsFound = True
                        ' The error is set for every missing fluid, but the loop keeps going so
                        ' that all of them are reported together.
                        SolverError = SolverErrorEnum.GENERAL_ERROR
                        st = st & "   J" & CStr(JctObj(J).Number) & " - fluid: " & CpFluid
                    End If
            End Select

        Next

        ' The dialog opens only after every junction has been checked, and only if at least one
        ' fluid was missing.
        If ErrorsFound Then
            Dim GenInfoForm As New General_Info_Form
            With GenInfoForm
                .Text = "Chempak Fluid Problems"
                .LBL_Header.Text = "Junction and Undefined Fluid Names"
                CommonControls.AddStringArrayToListBox(.LST_Info, st, True)
                .ShowData(0, 0, True)
            End With
        End If
    End Sub

End Module
