' Mixes fluid concentrations and stagnation enthalpies at the network's junctions, then carries
' the mixed values into the pipes of the legs that leave them. CalcJctandPipeConcentrations
' repeats a flow-weighted mixing pass over all junctions until no junction's concentrations move
' past the absolute and relative tolerances from the values saved at the start of that pass. It
' then derives gas constants for junctions and pipes, and can refresh junction loss, flow and
' pump-curve data. CalcJctEnthalpies does the matching flow-weighted mix for enthalpy, turns it
' into a junction temperature, and hands off to CalcJctEnthalpiesForMixtures when concentration
' balance is on. Both methods read pipe flows, leg flows and the leg signs stored at each
' junction, and write straight into the shared JctObj and PipeObj arrays.
Option Strict Off
Option Explicit On
Imports DevExpress.Utils
Imports DevExpress.Spreadsheet
Imports ParametricDataDotNetStandard
Imports System.ServiceModel.Channels
Partial Module SOLVMOD2

#Region "Common Code for Flow Sections and Valves"

    ''' <summary>
    ''' With the defaults both phases run. A caller can pass DoConcentrations False to refresh only
    ''' the junction loss, flow and pump data. It can pass UpdateJunctionData False to balance only
    ''' concentrations and gas constants.
    ''' </summary>
    Friend Sub CalcJctandPipeConcentrations(Optional ByRef UpdateJunctionData As Boolean = True, Optional ByRef DoConcentrations As Boolean = True)

        'Purpose:  Calculate junction and pipe concentrations

        'Called by:  Solver

        Dim i, j, ipipe, iJct, ileg, iLegIndex, index, ifluid, ibranch As Integer
        ' total_flow and total_C_Flow are reset for every fluid. Because the inflow loop does not
        ' depend on the fluid, total_flow ends each junction's fluid loop holding that junction's
        ' total inflow, and the separator block below reuses that value.
        Dim total_flow, total_C_Flow, flow_C_into_JCT As Double
        Dim pout, K1, abscon, relcon As Double
        Dim rrr, rr As Double
        Dim errortemp As Integer
        Dim satLiq As Boolean
        Dim flow As Double
        Dim NumLegsAtJct As Integer

        ' When Balance Concentrations is off, the concentration phase is skipped, but the
        ' UpdateJunctionData phase still runs.
        If DoConcentrations AndAlso ComponentData.SolutionData.ConcentrationBalance Then

            'Don't do anything if Balance Concentrations is not checked
            If ComponentData.SolutionData.ConcentrationBalance = False Then Exit Sub

            'Transient gas component properties are used to set the initial concentrations in pipes
            'and junctions when they are turned on.  If the concentrations are changing, the fluid
            'properties must be updated here because N2 is used to set the transient gas component
            'properties
            pout = 14.7
            ' pout and K1 are not changed in this method; they only serve as fixed arguments to
            ' the property lookup that sets rrr for the AFT_SOLVER_Data source.
            K1 = 1000.0
            satLiq = True

            ' satLiq is reused here as a not-converged flag. It starts True so at least one pass
            ' runs, is cleared at the top of each pass, and is set again by the tolerance check
            ' when any junction's concentration moved too far.
            Do While satLiq = True
                satLiq = False
                For iJct = 1 To GlobalDeclarations.MaxJctIndex
                    ' Every junction's concentrations are saved before the pass, so the
                    ' convergence test at the end of each junction compares against the values
                    ' this pass started from, not the previous junction's results.
                    GlobalDeclarations.JctObj(iJct).SaveRestoreConcentrations(GlobalDeclarations.saverestoreEnum.dataSave)
                Next iJct
                For iJct = 1 To GlobalDeclarations.MaxJctIndex
                    'Only do it in closed junctions with branches
                    With GlobalDeclarations.JctObj(iJct)
                        ' Junctions with more than one open leg, flow junctions, separators and
                        ' exit types enter here. The mixing test just below admits flow junctions
                        ' and separators only when they are exit types or flagged by
                        ' SpecialBalanceConcentration.
                        If JctObj(iJct).NumOpenLegsAtJct > 1 Or JctObj(iJct).JctType = GlobalDeclarations.JctTypeEnum.FLOWJUNCTION Or
                            JctObj(iJct).JctType = GlobalDeclarations.JctTypeEnum.SEPARATOR Or Is_Exit_Type(iJct) Then
                            For ifluid = 1 To SolveMod.NumberOfPureFluids
                                total_flow = 0.0#
                                total_C_Flow = 0.0#
                                ' And binds tighter than Or, so this reads as (more than one open
                                ' leg And neither flow junction nor separator) Or special balance
                                ' Or exit type.
                                If JctObj(iJct).NumOpenLegsAtJct > 1 And JctObj(iJct).JctType <> GlobalDeclarations.JctTypeEnum.FLOWJUNCTION And JctObj(iJct).JctType <> GlobalDeclarations.JctTypeEnum.SEPARATOR Or
                                    SolveMod.SpecialBalanceConcentration(iJct) Or Is_Exit_Type(iJct) Then
                                    'First do concentrations for closed junctions
                                    For ileg = 1 To JctObj(iJct).NumLegsAtJct
                                        iLegIndex = JctObj(iJct).LegsAtJct(ileg)
                                        If SolveMod.SolverLegObj(iLegIndex).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                            ' A leg flows into the junction when the sign stored
                                            ' for it at this junction matches the sign of its leg
                                            ' flow. A positive stored sign means the leg ends
                                            ' here, so its last pipe touches the junction;
                                            ' otherwise its first pipe does.
                                            If Math.Sign(JctObj(iJct).LegsAtJctSigned(ileg)) = Math.Sign(SolveMod.SolverLegObj(iLegIndex).FlowLeg) Then
                                                'THE LEG IS FLOWING INTO THE JUNCTION
                                                If JctObj(iJct).LegsAtJctSigned(ileg) > 0 Then
                                                    ipipe = SolveMod.SolverLegObj(iLegIndex).LastPipeIndex
                                                Else
                                                    ipipe = SolveMod.SolverLegObj(iLegIndex).PipeIndex(1)
                                                End If
                                                ' Inflows are weighted by flow at the pipe outlet
                                                ' concentration. For example, inflows of 3 and 1 at
                                                ' concentrations 0.2 and 0.6 give (0.6 + 0.6) / 4 =
                                                ' 0.3.
                                                total_flow = total_flow + Math.Abs(PipeObj(ipipe).OutputFlowPipe)
                                                total_C_Flow = total_C_Flow + Math.Abs(PipeObj(ipipe).OutputFlowPipe) * PipeObj(ipipe).OutputConc(ifluid)
                                            End If
                                        End If
                                    Next ileg
                                    ' A branch junction with positive FlowJct adds an external
                                    ' inflow at the concentration returned by
                                    ' Concentration_BranchInFlow, weighted the same way as the
                                    ' pipe inflows.
                                    If JctObj(iJct).JctType = GlobalDeclarations.JctTypeEnum.BRANCHJUNCTION And (JctObj(iJct).FlowJct > 0.0#) Then
                                        total_flow = total_flow + JctObj(iJct).FlowJct
                                        total_C_Flow = total_C_Flow + JctObj(iJct).FlowJct * Concentration_BranchInFlow(iJct, ifluid)
                                    End If

                                    'Assign mixture concentration to the junction
                                    If total_flow <> 0.0 Then
                                        ' Concentrations are capped at 1 whichever way they are
                                        ' formed, here and on every fallback path below.
                                        JctObj(iJct).OutputConc(ifluid) = total_C_Flow / total_flow
                                        If JctObj(iJct).OutputConc(ifluid) > 1.0# Then JctObj(iJct).OutputConc(ifluid) = 1.0#
                                    Else
                                        ' With no inflow found, the code falls back to every
                                        ' active leg regardless of direction. Signed leg flows are
                                        ' summed as the divisor, the numerator takes the absolute
                                        ' end-pipe flow times concentration, and the absolute
                                        ' value of the ratio is used.
                                        iLegIndex = 1
                                        flow = 0.0#
                                        flow_C_into_JCT = 0.0#
                                        For ileg = 1 To JctObj(iJct).NumLegsAtJct
                                            iLegIndex = JctObj(iJct).LegsAtJct(ileg)
                                            If SolveMod.SolverLegObj(iLegIndex).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                                flow = flow + SolveMod.SolverLegObj(iLegIndex).FlowLeg
                                                ' junction flows into branch
                                                If JctObj(iJct).LegsAtJctSigned(ileg) > 0 Then
                                                    index = SolveMod.SolverLegObj(iLegIndex).LastPipeIndex
                                                    flow_C_into_JCT = flow_C_into_JCT + Math.Abs(PipeObj(index).OutputFlowPipe) * PipeObj(index).OutputConc(ifluid)
                                                Else
                                                    index = SolveMod.SolverLegObj(iLegIndex).PipeIndex(1)
                                                    flow_C_into_JCT = flow_C_into_JCT + Math.Abs(PipeObj(index).OutputFlowPipe) * PipeObj(index).OutputConc(ifluid)
                                                End If
                                            End If
                                        Next ileg
                                        If flow <> 0.0# Then
                                            'Assign Actual Mixture Concentration to the Junction
                                            JctObj(iJct).OutputConc(ifluid) = Math.Abs(flow_C_into_JCT / flow)
                                            If JctObj(iJct).OutputConc(ifluid) > 1.0# Then JctObj(iJct).OutputConc(ifluid) = 1.0#
                                        Else
                                            ' When even the signed leg flows sum to zero, the
                                            ' junction copies the concentration of its first leg's
                                            ' end pipe. If that leg is inactive, the junction
                                            ' keeps its previous value.
                                            iLegIndex = JctObj(iJct).LegsAtJct(1)
                                            If SolveMod.SolverLegObj(iLegIndex).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                                If JctObj(iJct).LegsAtJctSigned(1) > 0 Then
                                                    index = SolveMod.SolverLegObj(iLegIndex).LastPipeIndex
                                                    'Assign Actual Mixture Concentration to the Junction
                                                    JctObj(iJct).OutputConc(ifluid) = PipeObj(index).OutputConc(ifluid)
                                                Else
                                                    index = SolveMod.SolverLegObj(iLegIndex).PipeIndex(1)
                                                    'Assign Actual Mixture Concentration to the Junction
                                                    JctObj(iJct).OutputConc(ifluid) = PipeObj(index).OutputConc(ifluid)
                                                End If
                                                If JctObj(iJct).OutputConc(ifluid) > 1.0 Then JctObj(iJct).OutputConc(ifluid) = 1.0
                                            End If
                                        End If
                                    End If
                                End If
                            Next ifluid
                        End If

                        'Do closed form concentrations for separators
                        If JctObj(iJct).JctType = GlobalDeclarations.JctTypeEnum.SEPARATOR And JctObj(iJct).SpecialConditionSolver = 0 Then
                            ' This block runs only when SpecialConditionSolver is 0. FlowJct is
                            ' rebuilt from zero as the negative total of species mass the
                            ' separator takes out, and it is later used to rescale the remaining
                            ' concentrations.
                            JctObj(iJct).FlowJct = 0.0#
                            For j = 1 To JctObj(iJct).JSeparator.NumSpecies
                                For ifluid = 1 To NumberOfPureFluids
                                    ' Matches a separator species to a pure fluid by exact name.
                                    ' Exit For below stops at the first match, and species with no
                                    ' matching fluid have no effect.
                                    If Not (PureFluidNames(ifluid) <> JctObj(iJct).JSeparator.SpeciesName(j)) Then
                                        'the following code works for gases and liquid fractions
                                        If JctObj(iJct).JSeparator.SpeciesFlowrate(j) < 0.0# Then
                                            ' A negative species flowrate removes all of that
                                            ' fluid: its mass flow, concentration times
                                            ' total_flow, is subtracted into FlowJct, and its
                                            ' concentration becomes 0.
                                            JctObj(iJct).FlowJct = JctObj(iJct).FlowJct - JctObj(iJct).OutputConc(ifluid) * total_flow
                                            JctObj(iJct).OutputConc(ifluid) = 0.0#
                                        Else
                                            ' Otherwise the requested rate is converted to lbm/s
                                            ' and removes at most what is present. For example,
                                            ' total_flow 10 and concentration 0.5 with a request
                                            ' of 2 leave (5 - 2) / 10 = 0.3, with FlowJct at -2.
                                            flow = JctObj(iJct).JSeparator.SpeciesFlowrate(j) * Convert_To_lbm_s(JctObj(iJct).JSeparator.FlowrateUnits)
                                            If (flow < (JctObj(iJct).OutputConc(ifluid) * total_flow)) Then
                                                JctObj(iJct).FlowJct = JctObj(iJct).FlowJct - flow
                                                JctObj(iJct).OutputConc(ifluid) = (JctObj(iJct).OutputConc(ifluid) * total_flow - flow) / total_flow
                                            Else
                                                ' A request at or above the available mass removes
                                                ' all of it, just as a negative rate does.
                                                JctObj(iJct).FlowJct = JctObj(iJct).FlowJct - JctObj(iJct).OutputConc(ifluid) * total_flow
                                                JctObj(iJct).OutputConc(ifluid) = 0.0#
                                            End If
                                        End If
                                        Exit For
                                    End If
                                Next ifluid
                            Next j
                            ' Every nonzero concentration is rescaled to the reduced outflow
                            ' total_flow + FlowJct. Continuing the example, 0.3 becomes 0.3 * 10 /
                            ' 8 = 0.375 and an untouched 0.5 becomes 0.625, so the fractions again
                            ' sum to 1. If nothing is left, the concentrations are set to 0.
                            For ifluid = 1 To NumberOfPureFluids
                                If JctObj(iJct).OutputConc(ifluid) > 0.0# Then
                                    If (total_flow + JctObj(iJct).FlowJct) > 0.0# Then
                                        JctObj(iJct).OutputConc(ifluid) = JctObj(iJct).OutputConc(ifluid) * total_flow / (total_flow + JctObj(iJct).FlowJct)
                                        If JctObj(iJct).OutputConc(ifluid) > 1.0# Then JctObj(iJct).OutputConc(ifluid) = 1.0#
                                    Else
                                        JctObj(iJct).OutputConc(ifluid) = 0.0#
                                    End If
                                End If
                            Next ifluid
                        End If
                    End With
                    ' This runs for every junction, including ones not mixed above, and pushes the
                    ' junction's current concentration into each leg that carries flow away from
                    ' it.
                    For ifluid = 1 To NumberOfPureFluids
                        'Loop through Legs at Junction
                        For ileg = 1 To JctObj(iJct).NumLegsAtJct
                            iLegIndex = JctObj(iJct).LegsAtJct(ileg)
                            If SolveMod.SolverLegObj(iLegIndex).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                'flow is into leg
                                index = SolveMod.SolverLegObj(iLegIndex).LastJctIndex
                                ' Outflow is the opposite of the inflow test: the stored sign and
                                ' the leg flow sign differ, and the leg flow is nonzero.
                                If Math.Sign(JctObj(iJct).LegsAtJctSigned(ileg)) <> Math.Sign(SolveMod.SolverLegObj(iLegIndex).FlowLeg) And Math.Abs(SolveMod.SolverLegObj(iLegIndex).FlowLeg) > 0 Then
                                    ' the following code limits the concentration applied to the leg to 1
                                    rr = JctObj(iJct).OutputConc(ifluid)
                                    If rr > 1.0# Then rr = 1.0#
                                    ' Every pipe in the leg takes the capped junction
                                    ' concentration. So does each junction listed in the leg's
                                    ' JctIndex, except the one equal to LastJctIndex, which is
                                    ' left for its own turn in the junction loop.
                                    For j = 1 To SolveMod.SolverLegObj(iLegIndex).NumPipes
                                        ipipe = SolveMod.SolverLegObj(iLegIndex).PipeIndex(j)
                                        PipeObj(ipipe).OutputConc(ifluid) = rr
                                        ' transmit concentration back thru junction in leg
                                        ibranch = SolveMod.SolverLegObj(iLegIndex).JctIndex(j)
                                        If ibranch <> index Then
                                            JctObj(ibranch).OutputConc(ifluid) = rr
                                        End If
                                    Next j
                                End If
                            End If
                        Next ileg
                    Next ifluid
                    ' Once one junction in this pass has failed the tolerance check, the remaining
                    ' junctions skip it, because another pass is already scheduled.
                    If satLiq = False Then
                        For ifluid = 1 To SolveMod.NumberOfPureFluids
                            abscon = True
                            relcon = True
                            ' A fluid fails when its change from the saved value exceeds
                            ' AbsConcentrationTolerance, or when its relative change exceeds
                            ' RelConcentrationTolerance. For example, 0.20 moving to 0.21 is an
                            ' absolute change of 0.01 and a relative change of 0.05.
                            If Math.Abs(JctObj(iJct).OutputConc(ifluid) - JctObj(iJct).GetSavedConc(ifluid)) > SolveMod.AbsConcentrationTolerance Then
                                abscon = False
                            End If
                            If Math.Abs(JctObj(iJct).GetSavedConc(ifluid)) > 0.0# Then
                                If Math.Abs((JctObj(iJct).OutputConc(ifluid) - JctObj(iJct).GetSavedConc(ifluid)) / JctObj(iJct).GetSavedConc(ifluid)) > SolveMod.RelConcentrationTolerance Then
                                    relcon = False
                                End If
                            Else
                                ' With a saved value of 0 the relative change cannot be formed, so
                                ' the absolute change is compared against
                                ' RelConcentrationTolerance instead.
                                If Math.Abs(JctObj(iJct).OutputConc(ifluid) - JctObj(iJct).GetSavedConc(ifluid)) > SolveMod.RelConcentrationTolerance Then
                                    relcon = False
                                End If
                            End If
                            ' Any failing fluid at any junction starts another full pass. The loop
                            ' ends only after a pass in which every fluid at every junction stayed
                            ' within both tolerances.
                            If abscon = False Or relcon = False Then
                                satLiq = True
                                Exit For
                            End If
                        Next ifluid
                    End If


                Next iJct

            Loop

            ' For the AFT_SOLVER_Arrow source, the composition arrays are reconfigured after the
            ' concentrations have settled and before the gas-constant calls below read
            ' FluidComposition.
            If ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Arrow Then
                'Reset the pipe and junction composition arrays
                ConfigurePipeCompositionArrays_Arrow()
                ConfigureJctCompositionArrays_Arrow()
            End If

            ' SavedValveRg carries the most recently computed junction gas constant forward in
            ' index order. A qualifying junction whose concentrations are all 0 takes the Rg of
            ' the nearest lower-index junction that had one, or 100 if none has yet. The loop
            ' variable ipipe is a junction index here.
            Dim SavedValveRg As Double = 0.0#
            For ipipe = 1 To GlobalDeclarations.MaxJctIndex
                With JctObj(ipipe)
                    ' This is the same selection as the mixing test above, but without exit types.
                    If JctObj(ipipe).NumOpenLegsAtJct > 1 And JctObj(ipipe).JctType <> GlobalDeclarations.JctTypeEnum.FLOWJUNCTION And JctObj(ipipe).JctType <> GlobalDeclarations.JctTypeEnum.SEPARATOR _
                        Or SolveMod.SpecialBalanceConcentration(ipipe) Then
                        satLiq = True
                        For ifluid = 1 To SolveMod.NumberOfPureFluids
                            ' satLiq is reused again, now meaning that every concentration at this
                            ' junction is 0.
                            If JctObj(ipipe).OutputConc(ifluid) > 0.0# Then satLiq = False
                        Next ifluid
                        'Skip Rg calculations for junctions with 0.0 concentrations
                        If satLiq = False Then
                            'Assign Actual Mixture Gas Constant to the Junction
                            If ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Data Then
                                JctObj(ipipe).OutputRg = ChempakGetJctGasConstant(ipipe)
                            ElseIf ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Arrow Then
                                JctObj(ipipe).OutputRg = GetR_FromComposition(JctObj(ipipe).FluidComposition)
                            End If
                            SavedValveRg = JctObj(ipipe).OutputRg
                        Else
                            If SavedValveRg > 0.0# Then
                                JctObj(ipipe).OutputRg = SavedValveRg
                            Else
                                JctObj(ipipe).OutputRg = 100.0#
                            End If
                        End If
                    End If
                End With
            Next ipipe

            'Balance concentrations in pipe legs
            For ileg = 1 To SolveMod.NumSolverLegObjs
                With SolveMod.SolverLegObj(ileg)
                    ' Each leg's gas constant is taken from its first pipe alone and then applied
                    ' to every pipe in the leg.
                    index = .PipeIndex(1)
                    ' For the AFT_SOLVER_Data and AFT_SOLVER_Excel sources, the first pipe's
                    ' concentrations are set into the property library before it is queried at the
                    ' next step. For Arrow, STP conditions are updated only when there is more
                    ' than one pure fluid.
                    If (ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Data Or ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Excel) And ComponentData.SolutionData.ConcentrationBalance = True Then
                        AFTSetConcentrations(SolveMod.NumberOfPureFluids, index, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)
                        'Update the STP conditions for Arrow Database when the pipe composition is changing
                    ElseIf ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Arrow Then
                        If ComponentData.SolutionData.ConcentrationBalance = True Then
                            If SolveMod.NumberOfPureFluids > 1 Then UpdateSTPConditions(index, ComponentData.objtypesEnum.objtypePipe)
                        End If
                    End If

                    If ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Data Then
                        ' For the Data source, rrr is the fixed constant divided by property 9,
                        ' looked up at pout and K1.
                        rrr = 1.9858532979618 / AFTGetChempakPropertyPT(9, pout, K1, 0, errortemp)
                    ElseIf ComponentData.SystemData.DatabaseSource = GlobalDeclarations.DatabaseSourceEnum.AFT_SOLVER_Arrow Then
                        rrr = GetR_FromComposition(PipeObj(index).FluidComposition)
                    End If

                    ' index is switched from the first pipe to the leg's last junction, which the
                    ' loop below excludes.
                    index = .LastJctIndex
                    For j = 1 To .NumPipes
                        ipipe = .PipeIndex(j)
                        ' Both flow directions get the same value. Each junction inside the leg
                        ' other than LastJctIndex takes it too, which can replace a value set by
                        ' the junction loop above.
                        GlobalDeclarations.PipeObj(ipipe).OutputRg(GlobalDeclarations.FlowDirectionEnum.FORWARD_FLOW) = rrr
                        GlobalDeclarations.PipeObj(ipipe).OutputRg(GlobalDeclarations.FlowDirectionEnum.REVERSE_FLOW) = rrr
                        iJct = .JctIndex(j)
                        ' This potentially makes junction/pipe temperature balance dependent on concentration balance
                        ' The solver temperature balance calculations should use the same methods of calculation as concentration balance calculations
                        If iJct <> index Then GlobalDeclarations.JctObj(iJct).OutputRg = rrr
                    Next j
                End With
            Next ileg
        End If

        ' This phase runs whether or not the concentration phase ran.
        If UpdateJunctionData Then

            ' add = 0 for AddToJct and OutputJct values, add = 1 for updating just AddToJct values
            Call SetJctLossData(0, True, True) 'includes OutJctData variable OutputFlowJct
            ' also accumulates pipe flow into jct using AddToJct variable

            SetJunctionFlowData()

            'Loop through the pump junctions and set the head data in the junction pressure SolverLegObject.pslope
            For i = 1 To ComponentData.NumberOfComponentTypes(JunctionTypeEnum.PUMP)
                ' JctConstant is updated only for pumps with a curve type, existing pressure and
                ' flow units, and a current configuration whose curve fit uses third-quadrant
                ' dimensionless coefficients. All other pumps keep their earlier values.
                j = JctPump(i).JctIndex
                With JctObj(j).JPump
                    If .PumpType = PumpTypeEnum.PumpTypeCurve And UnitsExist(.PressureUnits) And UnitsExist(.FlowUnits) Then
                        'solve with the coefficients from the third quadrant
                        If .PumpConfig(.CurrentConfig).CurveFitType = CurveFitEnum.THIRD_QUADRANT_DIMENSIONLESS_COEFFICIENTS Then
                            'Loop through the coefficients
                            For ipipe = 0 To 4
                                ' Coefficients 0 through 4 are set only for the QUADRATIC pressure
                                ' type. CONSTANT, and any flow type other than LINEAR or MASSFLOW,
                                ' leave JctConstant unchanged.
                                Select Case .PressureType
                                    Case PumpPressureTypeEnum.CONSTANT
                                    Case PumpPressureTypeEnum.QUADRATIC
                                        Select Case .FlowType
                                            Case PumpFlowTypeEnum.LINEAR
                                                'K=k2/Q(head at s1)/speed) for third quadrant
                                                'Solve in third quadrant
                                                'Negative head multiplied by negative flow cancel each other
                                                JctConstant(j, ipipe) = .PumpConfig(.CurrentConfig).CurveFitConstant(ipipe) * Convert_To_psid(.PressureUnits) / Convert_To_CFS(.FlowUnits) ^ ipipe * .Speed ^ (2 - ipipe)
                                            ' This is the same scaling, with Convert_To_lbm_s in
                                            ' place of Convert_To_CFS.
                                            Case PumpFlowTypeEnum.MASSFLOW
                                                'K is scaled to GPM and not RPM
                                                JctConstant(j, ipipe) = .PumpConfig(.CurrentConfig).CurveFitConstant(ipipe) * Convert_To_psid(.PressureUnits) / Convert_To_lbm_s(.FlowUnits) ^ ipipe * .Speed ^ (2 - ipipe)
                                        End Select
                                End Select
                            Next ipipe
                        End If
                    End If
                End With
            Next i

        End If

    End Sub

    ''' <summary>
    ''' Nothing is done when energy balance is off, or when every pipe is isothermal unless the
    ''' caller passes SkipIfIsothermal as False. The method returns early if a conversion sets
    ''' STMCALC_ERROR, which skips the remaining junctions and the mixture step.
    ''' </summary>
    Friend Sub CalcJctEnthalpies(Optional ByRef SkipIfIsothermal As Boolean = True)
        'Nov 2021 added
        If ComponentData.SolutionData.EnergyBalance = False Then Exit Sub
        If AllPipesIsothermal And SkipIfIsothermal Then Exit Sub

        Dim PipeKey As Integer
        Dim i, Index, ijct, leg As Integer
        Dim sumtemp As Double
        Dim H_out_Jct, H_temp_into_Jct, Temperature As Double
        Dim QMStemp As Double
        Dim sumtot As Double
        Dim numinto As Integer

        For i = 1 To GlobalDeclarations.MaxJctIndex
            With JctObj(i)
                sumtot = 0.0#
                H_out_Jct = 0.0#
                ' And binds tighter than Or: junctions with more than one open leg that are not
                ' fluid sources are processed, plus every flow junction.
                If (.NumOpenLegsAtJct > 1) And JctFluidSource(i) = False Or .JctType = GlobalDeclarations.JctTypeEnum.FLOWJUNCTION Then
                    numinto = 0
                    For leg = 1 To .NumLegsAtJct
                        ijct = .LegsAtJct(leg)
                        ' This uses the same inflow test as the concentration mixing: the stored
                        ' sign matches the leg-flow sign on an active leg.
                        If Math.Sign(.LegsAtJctSigned(leg)) = Math.Sign(SolveMod.SolverLegObj(ijct).FlowLeg) And SolveMod.SolverLegObj(ijct).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                            'FLOW INTO JUNCTION; LEG AT JCT For Arrow, this leg is F=0 flow in most cases
                            If .LegsAtJctSigned(leg) > 0.0# Then
                                Index = SolveMod.SolverLegObj(ijct).LastPipeIndex
                            Else
                                Index = SolveMod.SolverLegObj(ijct).PipeIndex(1)
                            End If
                            sumtot = sumtot + Math.Abs(PipeObj(Index).OutputFlowPipe)
                            ' FindPipeEndpoint picks which end of the pipe meets junction i, so
                            ' the enthalpy and temperature read are the values on the junction
                            ' side.
                            PipeKey = FindPipeEndpoint(Index, i)
                            H_out_Jct = H_out_Jct + Math.Abs(PipeObj(Index).OutputFlowPipe) * PipeObj(Index).OutputEnthalpyStag(PipeKey)
                            ' For single pipe legs temperature is at start of pipe
                            ' This is done only for forward flowing legs
                            Temperature = PipeObj(Index).OutputTemperatureStag(PipeKey)
                            ' numinto counts inflow streams. Temperature is left holding the last
                            ' inflowing pipe's stagnation temperature, for the single-inflow
                            ' shortcut below.
                            numinto += 1
                        End If
                    Next leg
                    ' ADD ANY FLOW FROM FALSE LEGS - ASSUME NO ENTHALPY FROM FALSE LEGS INTO JCT
                    ' Consider if there is flow from inactive branch
                    If .JctType = GlobalDeclarations.JctTypeEnum.BRANCHJUNCTION And (.FlowJct > 0.0#) Then
                        sumtot = sumtot + .FlowJct
                        numinto += 1
                        ' use the static or stagantion temperature or eventually total enthalpy of the component occording to the type of flow boundary condition
                        'each pipe must be calculated for temperature in the same way, for consistancy in the calc. of the H_From_T in the jct.calculations
                        If .JBranch.BoundaryTempEnthFlag = SolverBranchQMSTEnum.STAGNATION Then
                            H_out_Jct = H_out_Jct + .FlowJct * SolveMod.Temperature_InFlowPipe(i)
                        Else
                            ' When no inflowing pipe has set Index, the junction's first pipe is
                            ' used as the pipe argument for H_From_T.
                            If Index = False Then
                                Index = .PipeIndex(1)
                            End If
                            QMStemp = CommonNumbers.CDouble(SolveMod.Temperature_InFlowPipe(i))
                            ' Boundaries that are not stagnation-type convert the inflow
                            ' temperature to enthalpy at the junction's stagnation pressure before
                            ' weighting it by FlowJct.
                            H_out_Jct = H_out_Jct + .FlowJct * H_From_T(QMStemp, .OutputPressureStag, Index)
                            If SolveMod.SolverError = SolverErrorEnum.STMCALC_ERROR Then Exit Sub
                        End If
                    End If
                    If sumtot <> 0.0# Then
                        ' The mixed enthalpy is the flow-weighted mean of the inflows. For
                        ' example, flows 2 and 3 at enthalpies 100 and 200 give 800 / 5 = 160.
                        .OutputEnthalpyStag = H_out_Jct / sumtot
                        If .JctType <> JunctionTypeEnum.FLOWSECTION Then

                            ' With exactly one inflow from a pipe, the stored pipe temperature is used
                            ' directly, avoiding an enthalpy-to-temperature inversion. Temperature
                            ' holds the last inflowing pipe's value.
                            If numinto = 1 And Not (.JctType = GlobalDeclarations.JctTypeEnum.BRANCHJUNCTION And (.FlowJct > 0.0#)) Then
                                .OutputTemperatureStag = Temperature
                            Else
                                'for the pipes inside the junction: the calculation should solve for the pressure at the junction, and the temperature - it should be the pressure at this junction
                                .OutputTemperatureStag = T_FROM_H_Arrow(.OutputEnthalpyStag, .OutputPressureStag, -i)
                            End If

                            If SolveMod.SolverError = SolverErrorEnum.STMCALC_ERROR Then
                                'Temp out of range .. temp calc skiped
                                Exit Sub
                            End If
                        End If
                    Else
                        'Special check added for Flow Sections, otherwise on  the Flow Section balance Enthalpy is ziro
                        If .JctType <> JunctionTypeEnum.FLOWSECTION Then
                            ' An exit or flow junction with no counted inflow takes its
                            ' temperature from its known-pressure or tank setting, limited by
                            ' TemperatureLimit, and derives its enthalpy from it. This happens
                            ' only when concentration balance is off; otherwise such a junction
                            ' keeps its values.
                            If (.JctType = JunctionTypeEnum.EXITJUNCTION Or .JctType = JunctionTypeEnum.FLOWJUNCTION) And numinto = 0 Then
                                If ComponentData.SolutionData.ConcentrationBalance = False Then
                                    If .JctType = GlobalDeclarations.JctTypeEnum.EXITJUNCTION Then
                                        GlobalDeclarations.JctObj(i).OutputTemperatureStag = SolveMod.TemperatureLimit(.JPresKnown.TemperatureSolver)
                                    ElseIf .JctType = GlobalDeclarations.JctTypeEnum.FLOWJUNCTION Then
                                        GlobalDeclarations.JctObj(i).OutputTemperatureStag = SolveMod.TemperatureLimit(.JTank.TemperatureSolver)
                                    End If
                                    GlobalDeclarations.JctObj(i).OutputEnthalpyStag = H_From_T(GlobalDeclarations.JctObj(i).OutputTemperatureStag, GlobalDeclarations.JctObj(i).OutputPressureStag, -i)
                                End If
                            Else
                                leg = 1
                                sumtemp = 0.0#
                                H_temp_into_Jct = 0.0#
                                ' Other junctions with no inflow total fall back to all active
                                ' legs regardless of direction. Absolute leg flows form the
                                ' divisor, and absolute end-pipe flows times endpoint enthalpy
                                ' form the numerator. The junction temperature is not recomputed
                                ' on this path.
                                For leg = 1 To .NumLegsAtJct
                                    ijct = .LegsAtJct(leg)
                                    If SolveMod.SolverLegObj(ijct).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                        ' find any flow from legs into junction
                                        sumtemp = sumtemp + Math.Abs(SolveMod.SolverLegObj(ijct).FlowLeg)
                                        If .LegsAtJctSigned(leg) > 0.0# Then
                                            Index = SolveMod.SolverLegObj(ijct).LastPipeIndex
                                        Else
                                            Index = SolveMod.SolverLegObj(ijct).PipeIndex(1)
                                        End If
                                        'Find the pipe endpoint at the junction
                                        PipeKey = FindPipeEndpoint(Index, i)
                                        H_temp_into_Jct = H_temp_into_Jct + Math.Abs(PipeObj(Index).OutputFlowPipe) * PipeObj(Index).OutputEnthalpyStag(PipeKey)
                                    End If
                                Next leg
                                If sumtemp <> 0.0# Then
                                    .OutputEnthalpyStag = Math.Abs(H_temp_into_Jct / sumtemp)
                                Else
                                    ' alternative is to set junction enthalpy =the flow (only in) leg to source junction
                                    leg = .LegsAtJct(1)
                                    ' If the leg flows also sum to zero, the enthalpy at the
                                    ' junction end of the first leg's end pipe is copied, provided
                                    ' that leg is active.
                                    If SolveMod.SolverLegObj(leg).LegType < GlobalDeclarations.OpenLegTypeEnum.INACTIVE Then
                                        ' find a branch  because we always need a pipe
                                        If GlobalDeclarations.JctObj(i).LegsAtJctSigned(1) > 0 Then
                                            Index = SolveMod.SolverLegObj(leg).LastPipeIndex
                                        Else
                                            Index = SolveMod.SolverLegObj(leg).PipeIndex(1)
                                        End If
                                        'Find the pipe endpoint at the junction
                                        PipeKey = FindPipeEndpoint(Index, i)
                                        .OutputEnthalpyStag = PipeObj(Index).OutputEnthalpyStag(PipeKey)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End With
        Next i
        'Calls the method for updating fluid composition per junction and pipe
        If ComponentData.SolutionData.ConcentrationBalance = True Then
            ' Mixture handling runs only after every junction's enthalpy and temperature have been
            ' set, and it is skipped when an early exit above was taken.
            CalcJctEnthalpiesForMixtures()
        End If
    End Sub

#End Region

End Module
