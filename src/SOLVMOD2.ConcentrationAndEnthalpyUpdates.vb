Option Strict Off
Option Explicit On

Partial Module SOLVMOD2

    ''' <summary>
    ''' Returns the pressure change from body acceleration along the pipe. It is 0 when the pipe is
    ''' horizontal or the acceleration is 0. The sign is negated, so a rise along positive SinePipe
    ''' gives a pressure drop.
    ''' </summary>
    Friend Function CalcPipeDP_Hydro(ByRef PipeIndex As Integer, ByVal PipeEndPoint As Integer) As Object
        Dim Accel_Const As Single
        Dim JunctelevationSource As Single
        Dim ElevationAtPipeMiddle As Single
        With PipeObj(PipeIndex)
            ' For any source other than gravity or rotation, Accel_Const stays 0 and the function
            ' returns 0.
            If SystemData.AccelerationSource = acceleration.accel_Gravity Then Accel_Const = SystemData.Gravity

            '-- See if the pipe is on a a rotational acceleration segment
            '-- if so, calculate the acceleration based on the rotational acceleration rate
            If SystemData.AccelerationSource = acceleration.accel_Rotational Then
                If PipeObj(PipeIndex).OutputFlowPipe >= 0 Then
                    JunctelevationSource = JctObj(PipeObj(PipeIndex).JctIndexAtPipeEnd(CommonConstants.PipeEndEnum.PipeEndJ)).JctElevation(1)
                Else
                    JunctelevationSource = JctObj(PipeObj(PipeIndex).JctIndexAtPipeEnd(CommonConstants.PipeEndEnum.PipeEndK)).JctElevation(1) - PipeObj(PipeIndex).LengthTotalFeet * PipeObj(PipeIndex).SinePipe
                End If
                ' The upstream end is picked by the flow sign: the J-end junction for zero or
                ' positive flow, the K-end junction otherwise. The midpoint elevation adds half
                ' the length times the sine, e.g. 100 + (40 / 2) * 0.5 = 110.
                ElevationAtPipeMiddle = JunctelevationSource + (PipeObj(PipeIndex).LengthTotalFeet / 2) * PipeObj(PipeIndex).SinePipe
                ' In rotational mode the acceleration depends on position, so it is taken once at
                ' the pipe midpoint and used over the whole length.
                Accel_Const = RotationalAcceleration(ElevationAtPipeMiddle)
            End If

            '-- Else the acceleration across the pipe is constant and the average
            '-- gravitational acceleration since the pipe is straight the accleration dims may not be the same at each end of the pipe,
            '-- it is not the length of the accel vector that is relevent here.
            '-- Horizontal components of the accel vector contribute but the vertical components *( cos(theta) ) don't
            '  contribute
            If .SinePipe = 0 Or Accel_Const = 0 Then
                '-- Zero Loss component since the accel vector does not project along the pipe center line
                CalcPipeDP_Hydro = 0
            Else
                '-- Accel_Const Value is left represented in Acceleration in feet/sec2
                '  - this is converted to inches/ sec2 and needs to be multiplied by
                '    DensityFromPT(PipeObj(PipeIndex)) inches2/-in4 sec2/lbf-in-Sec2 /144 /.0005787(BTU-Sec/lb-ft)
                CalcPipeDP_Hydro = -DensityFromPT(PipeIndex, PipeEndPoint) * 0.0069444438888889 * .SinePipe * .LengthTotalFeet * Accel_Const
            End If
        End With
    End Function

    '------------------------------------------------------------------
    ' FUNCTION: RotationalAcceleration
    ' PURPOSE:
    '    Function contains the calculation used for rotational acceleration
    '------------------------------------------------------------------
    Private Function RotationalAcceleration(ByVal X As Double) As Double
        ' SystemData.Gravity is read here as a rotation count per minute. 2π/60 turns it into
        ' radians per second, ω²·X is the centripetal term, and the result is divided by 32.17404.
        ' Example: Gravity = 60 and X = 10 give ω ≈ 6.283 and ω² ≈ 39.48, so 10 / 32.17404 * 39.48
        ' ≈ 12.27. Abs makes the sign of the rate irrelevant.
        Return X / 32.17404 * (((6.2831854 * Math.Abs(SystemData.Gravity)) / 60) ^ 2)

    End Function
    '------------------------------------------------------------------
    ' SUBROUTINE: CalcPipeHeatRate
    ' PURPOSE:
    '   This routine calculates overall heat transfer rate in the pipe.
    '   It first calculates the standard heat transfer rate for the segment,
    '   then if elevation change is included, it calculates the rate change due to elevation.
    ' RETURN:
    '   SUCCESS = returns constant total heat tfr across a pipe
    '------------------------------------------------------------------
    Friend Function CalcPipeHeatRate(ByRef PipeIndex As Integer) As Single
        Dim i As Integer
        Dim Accel_Const As Single
        Dim DeltaH As Single
        Dim DeltaX As Single
        Dim Delta_Z As Double
        Dim TotalQpower As Single
        Dim JctIndex1 As Integer
        Dim ElevationCurr As Single
        With PipeObj(PipeIndex)

            ' Adiabatic pipes, and every pipe while XTSEnabled is set, report zero heat rate
            ' without looking at enthalpies.
            If .HeatTransferModel = HT.Adiabatic Or XTSEnabled Then
                TotalQpower = 0
            Else
                If PipeObj(PipeIndex).SinePipe = 0 Or SystemData.Gravity = 0 Then
                    ' With no vertical component there is no work term, so the heat rate is just
                    ' flow × (K-end minus J-end stagnation enthalpy).
                    TotalQpower = .OutputFlowPipe * (.OutputEnthalpyStag(PipeEndEnum.PipeEndK) - .OutputEnthalpyStag(PipeEndEnum.PipeEndJ))
                Else

                    JctIndex1 = .JctIndexAtPipeEnd(PipeEndEnum.PipeEndJ)
                    ' The J-end pipe-end value is used as the elevation index here, while
                    ' CalcPipeDP_Hydro indexes JctElevation with 1.
                    ElevationCurr = JctObj(JctIndex1).JctElevation(PipeEndEnum.PipeEndJ)
                    If SystemData.AccelerationSource = acceleration.accel_Gravity Then Accel_Const = SystemData.Gravity

                    ' Reset before the segment sum so only this call's segments are added.
                    TotalQpower = 0

                    ' Segment i runs from result point i to point i + 1, so InternalPipeResults
                    ' must hold ActualPipeResultsSegments + 1 points for this pipe.
                    For i = 0 To (ActualPipeResultsSegments(PipeIndex) - 1)
                        If SystemData.AccelerationSource = acceleration.accel_Rotational Then
                            '-- RotationalAcceleration requires the elevation:
                            Delta_Z = ElevationCurr + Avg_S(InternalPipeResults(PipeIndex, i).X, InternalPipeResults(PipeIndex, i + 1).X) * .SinePipe
                            ' The sign is negated here, while CalcPipeDP_Hydro puts its minus sign
                            ' in the final formula instead. Changing one without the other flips
                            ' the rotational heat term.
                            Accel_Const = -RotationalAcceleration(Delta_Z)
                        End If
                        '-- Convert the accleration to heatpower in the pipe
                        '   Accel_Cost *  .SinePipe * DeltaX * 32.174 ft/sec2 * 1 BTU-sec/778.104 ft-lb  * .LbsMass * INTERNALPipeResults(PipeIndex, i).Hstatic
                        DeltaH = InternalPipeResults(PipeIndex, i + 1).ho - InternalPipeResults(PipeIndex, i).ho
                        DeltaX = (InternalPipeResults(PipeIndex, i + 1).X - InternalPipeResults(PipeIndex, i).X) * .SinePipe
                        ' Each segment adds flow × (stagnation enthalpy rise + acceleration work
                        ' over the vertical rise DeltaX). A pipe with zero flow therefore gives 0
                        ' however the enthalpies differ.
                        TotalQpower = TotalQpower + (.OutputFlowPipe * (DeltaH + (Accel_Const * DeltaX * 32.17404 / 25036.849038259825)))

                    Next i
                End If
            End If

            CalcPipeHeatRate = TotalQpower
        End With
    End Function

    '--------------------------------------------------------------------------
    Private Function ChempakGetJctGasConstant(ByRef JctIndex As Integer) As Double
        'ROUTINE LOOPS THROUGH PRESSURES TO FIND CALCULATION PRESSURE FOR JUNCTION
        'CHEMPAK PROPERTY IS GAS CONSTANT

        Dim Pressure_start As Double
        Dim Temperature As Double
        Dim GasConstant As Double
        Dim ChempakConstant As Single
        Dim info As Integer
        Dim loopCount As Integer

        ' The first lookup uses a fixed 14.7 and 1000. Only pressure is moved by the retries, and
        ' Temperature is never changed.
        Pressure_start = 14.7
        Temperature = 1000


        '-- Set the concentrations
        Chempak.AFTSetConcentrations(NumberOfPureFluids, JctIndex, objtypesEnum.objtypeJct, SolutionData.ConcentrationBalance)

        ChempakConstant = Chempak.AFTGetChempakPropertyPT(ChempakPropertyEnum.ChempakGasConstantPT, Pressure_start, Temperature, 0, info, 0, True, 1)
        ' GasConstant stays 0 whenever the returned property is not positive, and callers get that
        ' 0.
        If (ChempakConstant > 0) Then GasConstant = 1.9858532979618 / ChempakConstant

        loopCount = 0
        If info > 0 Then
            loopCount += 1
            ' A nonzero info from the property call asks for a new pressure. loopCount is already
            ' 1 on entry, so there are at most 25 retries. On exit info may still be nonzero.
            Do Until (info = 0 Or loopCount > 25)
                Select Case info
                    Case 3
                        Pressure_start = Pressure_start + 14.7
                    Case 4
                        Pressure_start = 0.9 * Pressure_start
                    Case 1
                        Pressure_start = Pressure_start + 100
                    Case 2
                        Pressure_start = 0.9 * Temperature
                End Select

                ChempakConstant = Chempak.AFTGetChempakPropertyPT(ChempakPropertyEnum.ChempakGasConstantPT, Pressure_start, Temperature, 0, info, 0, True, 1)
                loopCount += 1
            Loop
        End If

        ' Recomputed from the last retry. If every try failed, the Assert only fires in debug
        ' builds and the last value, possibly 0, is still returned.
        If ChempakConstant > 0 Then GasConstant = 1.9858532979618 / ChempakConstant
        If info > 0 Then Debug.Assert(False)

        Return GasConstant
    End Function

    '----------------------------------------------------------------------------
    ' SUBROUTINE: CheckIfMixtureIsUniform
    ' PURPOSE:   Checks all the Fluid Source junctions to see if they have the same fluid.
    ' RETURN:
    '   Returns True if all have the same fluid, otherwise returns False
    '----------------------------------------------------------------------------
    ' Goal is to identify source junctions with different fluids using the JTank, JPresKnown, JFlowKnown
    ' Different - might have different fluid names or same fluid with different concentration
    Friend Sub CheckIfMixtureIsUniform()

        Dim JctNum As Integer
        Dim LegIndex As Integer
        Dim FluidSourceFound As Boolean
        Dim FluidName, FluidStartName As String

        Dim iterateForm As SolutionProgress_Form
        Dim AccOutputColor As Color
        Dim DataErrorColor As Color
        Dim MixtureIsUniform As Boolean
        Dim LegCount As Integer


        ' Balance is forced off when it was already off or there is only one solver leg, and the
        ' concentration boxes are reset to the form colour.
        If SolutionData.ConcentrationBalance = False Or NumSolverLegObjs = 1 Then
            SolutionData.ConcentrationBalance = False
            iterateForm = FORMSolutionProgress
            AccOutputColor = FORMSolutionProgress.BackColor
            iterateForm.TXT_Concentration_Out_Abs.BackColor = AccOutputColor
            iterateForm.TXT_Concentration_Out_Rel.BackColor = AccOutputColor
            iterateForm.TXT_Concentration_Iter.BackColor = AccOutputColor

        Else
            '-- See if all sources have the same fluid names and concentrations
            MixtureIsUniform = True
            ' The first source found sets the reference name, and every later source is compared
            ' to it. Only fluid names are compared here.
            FluidStartName = ""
            For JctNum = 1 To MaxJctIndex
                If JctFluidSource(JctNum) Then
                    FluidSourceFound = True
                    Select Case JctObj(JctNum).JctType
                        Case objtypesEnum.objtypeJBranch, objtypesEnum.objtypeCJct
                            ' A branch or CJct counts as a source only if some leg passes one of
                            ' the tests below. Other fluid-source junctions count without a leg
                            ' check.
                            FluidSourceFound = False ' assume not a source
                            For LegCount = 1 To JctObj(JctNum).NumLegsAtJct
                                LegIndex = JctObj(JctNum).LegsAtJct(LegCount)
                                ' Any leg with a type at or below Leg_Con makes the junction a
                                ' source. A leg whose flow sign differs from its signed direction
                                ' at the junction does the same.
                                If Not (SolverLegObj(LegIndex).LegType > SolverLegtypeEnum.Leg_Con) Then
                                    FluidSourceFound = True
                                ElseIf Not (System.Math.Sign(SolverLegObj(LegIndex).FlowLeg) = System.Math.Sign(JctObj(JctNum).LegsAtJctSigned(LegCount))) Then
                                    FluidSourceFound = True
                                End If
                            Next LegCount
                    End Select

                    If FluidSourceFound = True Then
                        With JctObj(JctNum)
                            'Get the fluid name for the object type
                            Select Case .JctType
                                Case JunctionTypeEnum.TANK
                                    FluidName = .JTank.FluidName
                                Case JunctionTypeEnum.PRESSURE_KNOWN
                                    FluidName = .JPresKnown.FluidName
                                Case JunctionTypeEnum.FLOW_KNOWN
                                    FluidName = .JFlowKnown.FluidName
                                Case JunctionTypeEnum.BRANCH
                                    FluidName = .JBranch.FluidName
                            End Select

                            'Verify that it matches all other sources
                            If String.IsNullOrEmpty(FluidStartName) Then
                                'This is the first one, so the assumption is 
                                ' that it is uniform
                                FluidStartName = FluidName
                            Else
                                'Make sure they all match 
                                If FluidStartName <> FluidName Then
                                    MixtureIsUniform = False
                                    ' One mismatch is enough, so the junction scan stops here.
                                    ' Later junctions, including the vent check, are then skipped.
                                    Exit For
                                End If
                            End If

                        End With

                    End If

                End If

                ' An attached vent with SpecialCondition 0 always makes the mixture non-uniform,
                ' whatever the fluid names say.
                If JctObj(JctNum).JctType = JunctionTypeEnum.Jct_AttachedVent And JctObj(JctNum).SpecialCondition = 0 Then MixtureIsUniform = False

            Next JctNum

            iterateForm = My.Forms.SolutionProgress_Form
            AccOutputColor = My.Forms.SolutionProgress_Form.BackColor
            DataErrorColor = GetHighlightColor() '- Highlight inferred data in a different color

            If MixtureIsUniform Then
                SolutionData.ConcentrationBalance = False
                iterateForm.TXT_Concentration_Out_Abs.BackColor = AccOutputColor
                iterateForm.TXT_Concentration_Out_Abs.Text = ""
                iterateForm.TXT_Concentration_Out_Rel.BackColor = AccOutputColor
                iterateForm.TXT_Concentration_Out_Rel.Text = ""
                iterateForm.TXT_Concentration_Iter.BackColor = AccOutputColor
                iterateForm.TXT_Concentration_Iter.Text = ""

            Else
                ' Differing sources turn concentration balancing on, so later concentration
                ' iterations run.
                SolutionData.ConcentrationBalance = True
                iterateForm.TXT_Concentration_Iter.BackColor = DataErrorColor
                iterateForm.TXT_Concentration_Iter.Text = ""
                ' Type 0 highlights the absolute box and type 1 the relative box. Other types
                ' highlight both, which matches the criteria in UpdateConcentrations.
                Select Case SolutionData.ConcentrationType
                    Case 1
                        iterateForm.TXT_Concentration_Out_Abs.BackColor = AccOutputColor
                        iterateForm.TXT_Concentration_Out_Abs.Text = ""
                        iterateForm.TXT_Concentration_Out_Rel.BackColor = DataErrorColor
                    Case 0
                        iterateForm.TXT_Concentration_Out_Abs.BackColor = DataErrorColor
                        iterateForm.TXT_Concentration_Out_Rel.BackColor = AccOutputColor
                        iterateForm.TXT_Concentration_Out_Rel.Text = ""
                    Case Else
                        iterateForm.TXT_Concentration_Out_Abs.BackColor = DataErrorColor
                        iterateForm.TXT_Concentration_Out_Rel.BackColor = DataErrorColor

                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Abs lets a negative product, for example from a negative temperature input, still return a
    ''' real speed instead of NaN.
    ''' </summary>
    Friend Function a_calc(ByVal T1 As Double, ByVal Z1 As Double, ByVal GAMMA As Double, ByVal Rg As Double) As Double
        ' NOTE: Z1 is specific gravity or relative density of the fluid

        'TYPE: FUNCTION
        'PURPOSE: DETERMINES SONIC VELOCITY FOR IDEAL GAS (US-USCS units)
        'UNITS: T (R), P (psf), r (cu ft/lbm) i.e., specific volume
        'INPUT UNITS:
        'T (Deg F)
        'OUTPUT UNITS:
        'V1: SONIC VELOCITY in ft/SEC

        a_calc = Math.Sqrt(System.Math.Abs(GAMMA * Z1 * Rg * T1 * 25036.849038259825))
    End Function
    Friend Function a_sonic(ByVal Pipe As Integer, ByRef T1 As Double, ByVal P1 As Double, ByVal Z1 As Double, ByVal GAMMA As Double, ByVal Rg As Double) As Single

        ' NOTE: Z1 is specific gravity or relative density of the fluid
        'TYPE: FUNCTION
        'PURPOSE: DETERMINES SONIC VELOCITY FOR IDEAL GAS (US-USCS units)
        'UNITS: T (R), P (psf), r (cu ft/lbm) i.e., specific volume
        'INPUT UNITS:
        'T (Deg F)
        'OUTPUT UNITS:
        'SonicVelocity: SONIC VELOCITY in ft/SEC

        'New Code to get Sonic Velocity
        Dim TUpdated As Double
        Dim P2 As Double
        Dim P3 As Double
        Dim V2, V3 As Double
        Dim SonicVelocity As Single
        Dim ChempakInfo As Integer

        If SystemData.DatabaseSource = SystemGasPropertyAccessEnum.stm Then
            ' P1 is passed ByVal, so limiting it changes only the value used here, not the
            ' caller's pressure.
            P1 = PressureLimit(P1)
            SonicVelocity = SteamCalcProp(Fluid_Mod.stmcalcPropEnum.stmcalcPressure, stmcalcPropEnum.stmcalcTemperature, stmcalcPropEnum.stmcalcSonicVelocity, P1, T1)
        ElseIf SystemData.DatabaseSource = SystemGasPropertyAccessEnum.refprop Then
            ' Mixtures need the STP conditions refreshed for this pipe before the composition is
            ' used.
            If NumberOfPureFluids > 1 Then UpdateSTPConditions(Pipe, ComponentData.objtypesEnum.objtypePipe)
            P1 = PressureLimit(P1)
            TUpdated = RefProp.GetProperty_FromPT(RefProp.DynamicPropertyEnum.SonicVelocity, P1, T1, PipeObj(Pipe).FluidComposition, 1, False, False, "")
            SonicVelocity = TUpdated
        ElseIf SystemData.DatabaseSource = SystemGasPropertyAccessEnum.chempak AndAlso SystemData.SonicSpeedAccuracy = SonicSpeedAccuracyEnum.Accurate Then
            'Sonic Speed requires a central derivative of pressure vs density, for this to be done,
            'the density difference produced by the pressure should be as small as possible
            'If density is larger, second order effects can produced large errors.
            P1 = PressureLimit(P1)
            'Set  concentrations
            Chempak.AFTSetConcentrations(NumberOfPureFluids, Pipe, ComponentData.objtypesEnum.objtypePipe, ComponentData.SolutionData.ConcentrationBalance)

            'Use delta P of 0.01 psi
            Dim delP As Single = 0.01
            ' The density at P1 is passed into both side evaluations below.
            Dim Dens1 As Double = Chempak.AFTGetChempakPropertyPT(4, P1, T1, 0, ChempakInfo, 0, True, 1)
            P2 = P1 - delP
            P3 = P1 + delP


            V2 = ChempakPropertyFromP_Any(2, 4, P2, Dens1)
            V3 = ChempakPropertyFromP_Any(2, 4, P3, Dens1)
            ' Central difference of pressure against the property at P1 ± 0.01 psi. Abs keeps the
            ' root real if the difference comes out negative. If V3 equals V2 the division gives
            ' infinity.
            SonicVelocity = Math.Sqrt(Math.Abs((P3 - P2) / 0.0002158399718807119 / (V3 - V2)))
        Else
            ' Chempak without the Accurate setting, and every other source, falls back to the
            ' ideal-gas formula.
            Return a_calc(T1, Z1, GAMMA, Rg)
        End If
        Return SonicVelocity
    End Function
    Friend Sub UpdateConcentrations(ByRef CConvergenceFlag As Boolean, ByRef PIterations As Integer, ByRef THIterations As Integer, ByRef CIterations As Integer, ByRef FlowIterations As Integer, Optional ByRef UpdateIterations As Boolean = True, Optional ByRef ShowIterateFormMessages As Boolean = False)
        Dim incr As Integer
        Dim k As Integer
        Dim MaxAbsIncr As Single, MaxRelIncr As Single
        Dim MaxAbsJctNum As Integer, MaxRelJctNum As Integer
        Dim iterateForm As SolutionProgress_Form

        Dim Balanced As Boolean
        Dim Concentration As Boolean

        '--First pass through (the very first time the model is solved
        ' all the concentrations will not be balanced or converged
        ' if the solution does not converge with the concentrations
        ' but only one has been changed in the solver then adjusting
        ' concentrations will have to be done for the answer to balance

        Balanced = True
        Concentration = True
        CConvergenceFlag = False
        '-- Set Convergence Flag
        '   An options will be included that allow convergence if either criteria is met for all junctions

        '-- Loop though the junctions, check convergence, output concentrations = saved concentrations only check included
        '   concentration
        '--The solver concentration tolerances are entered in ppm
        '   The output concentrations are in percentage (.1111 =  11.11%)
        MaxAbsIncr = 0

        '-- Copy all current concentrations to prev so they can be recovered
        'NOTE:  The concentrations have not been singe the update.  THese are Prior to updating
        '           if a response is generated in the impedences, the prev values can be overwritten
        '           This causes the original solution to be at the last secondary answer, not the original
        '           one.
        For incr = 1 To MaxJctIndex
            ' Saved before the recalculation below, because convergence is measured against these
            ' saved values.
            JctObj(incr).SaveRestoreConcentrations(saverestoreEnum.dataSave)
        Next incr

        '-- Zero junction concentrations.
        '-- Gases only flow in lines in this integrated model so the pipes were done

        '-- all the junctions include reside in pipes that are gases needed to be zero to make the mass balance at the
        '   junctions
        '-- correct when concentrations were being calculated.  Solids not handled here
        CalcJctandPipeConcentrations(True, True)

        ' Every fluid at every junction must pass for a flag to stay True. One failing value
        ' clears it for the whole pass.
        For k = 1 To NumberOfPureFluids

            '-- See if all the Absolute concentrations are converged
            '   If so, then the concentartions are considered converged
            '-- See if all the Percent concentrations differences are less than the tolerance
            For incr = 1 To MaxJctIndex
                With JctObj(incr)

                    '-- Check for Absolute Convergence

                    If Math.Abs(.OutputConc(k) - .GetSavedConc(k)) > AbsConcentrationTolerance Then Balanced = False

                    '-- Check for percent tolerance if the Concentration is > 0
                    If Math.Abs(.GetSavedConc(k)) > 0 Then
                        ' A saved value of 0 cannot be divided by, so the absolute difference is
                        ' compared with the relative tolerance instead. The same substitution is
                        ' used for the worst-change search.
                        If Math.Abs((.OutputConc(k) - .GetSavedConc(k)) / .GetSavedConc(k)) > RelConcentrationTolerance Then Concentration = False
                    Else
                        ' The saved concentration is 0,  If the absolute difference is < relative tolerance
                        If Math.Abs(.OutputConc(k) - .GetSavedConc(k)) > RelConcentrationTolerance Then Concentration = False
                    End If

                    '-- Search for worst errors
                    '-- Check for maximum absolute iteration change
                    If Math.Abs(.OutputConc(k) - .GetSavedConc(k)) > MaxAbsIncr Then
                        MaxAbsIncr = Math.Abs(.OutputConc(k) - .GetSavedConc(k))
                        MaxAbsJctNum = incr
                    End If

                    '-- Check for maximum relative iteration change
                    If Math.Abs(.GetSavedConc(k)) > 0 Then
                        If Math.Abs((.OutputConc(k) - .GetSavedConc(k)) / .GetSavedConc(k)) > MaxRelIncr Then
                            MaxRelIncr = Math.Abs((.OutputConc(k) - .GetSavedConc(k)) / .GetSavedConc(k))
                            MaxRelJctNum = incr
                        End If
                    Else
                        If Math.Abs(.OutputConc(k) - .GetSavedConc(k)) > MaxRelIncr Then
                            MaxRelIncr = Math.Abs(.OutputConc(k) - .GetSavedConc(k))
                            MaxRelJctNum = incr
                        End If
                    End If
                End With

            Next incr
        Next k

        ' 0 uses absolute only, 1 relative only, 2 either and 3 both. Any other type leaves the
        ' flag False.
        Select Case SolutionData.ConcentrationType
            Case 0  '--Absolute only
                CConvergenceFlag = Balanced
            Case 1  '--Relative only
                CConvergenceFlag = Concentration
            Case 2 '--Either Criteria
                If Balanced Or Concentration Then CConvergenceFlag = True
            Case 3 '--Both Criteria
                If Balanced And Concentration Then CConvergenceFlag = True
        End Select

        '-- Update dynamic mixture flags
        UpdateDynamicMixtureFlags()

        If UpdateIterations Then
            iterateForm = FORMSolutionProgress
            ' The other columns are read back from the form text, so only concentration values
            ' change on screen.
            UpdateFormIterate(TotalPIterations, TotalTHIterations, TotalFlowIterations + FlowIterations, TotalCIterations + CIterations, CommonNumbers.CSingle(iterateForm.TXT_P_Out_Abs.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_TH_Out_Abs.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_Q_Out_Abs.Text, False, False), MaxAbsIncr, CommonNumbers.CSingle(iterateForm.TXT_P_Out_Rel.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_TH_Out_Rel.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_Q_Out_Rel.Text, False, False), MaxRelIncr)

            ' A cancel returns before a history entry is written.
            If CancelSolver() = True Then Exit Sub

            If SolutionData.KeepHistory = True Then
                HistoryNumber = HistoryNumber + 1
                ' History is a ring of 10000 entries, and the oldest one is overwritten after
                ' wrapping.
                If HistoryNumber > 10000 Then HistoryNumber = 1
                With History(HistoryNumber)
                    .HType = "C"
                    .Flow_Total = TotalFlowIterations + FlowIterations
                    .P_Total = TotalPIterations
                    .TH_Total = TotalTHIterations
                    .C_Total = TotalCIterations + CIterations
                    ' Concentration passes do not change local P or TH counts, so these are
                    ' carried over from the previous entry.
                    If HistoryNumber > 1 Then
                        .P_Local = History(HistoryNumber - 1).P_Local
                        .TH_Local = History(HistoryNumber - 1).TH_Local
                    End If
                    .MaxResAbs = MaxAbsIncr
                    .MaxResRel = MaxRelIncr
                    ' 0 is recorded when no junction showed any change.
                    If MaxAbsJctNum > 0 Then
                        .MaxJctAbs = JctObj(MaxAbsJctNum).Number
                    Else
                        .MaxJctAbs = 0
                    End If
                    If MaxRelJctNum > 0 Then
                        .MaxJctRel = JctObj(MaxRelJctNum).Number
                    Else
                        .MaxJctRel = 0
                    End If
                    .MaxPipeAbs = -1
                    .MaxPipeRel = -1
                End With
            End If
        End If

        Return
    End Sub
    Friend Sub UpdateEnthalpies(ByRef HConvergenceFlag As Boolean, ByRef PIterations As Integer, ByRef THIterations As Integer, ByRef CIterations As Integer, ByRef FlowIterations As Integer, Optional ByRef FlowGroupTypeMax As SolverLegObject.leggroupEnum = SolverLegObject.leggroupEnum.leggroupInflow, Optional ByRef UpdateIterations As Boolean = True, Optional ByRef ShowIterateFormMessages As Boolean = False, Optional ByRef SkipIfIsothermal As Boolean = True)
        Dim k As Integer, JctNum As Integer
        Dim EnthalpyConverged As Boolean
        Dim TemperatureConverged As Boolean
        Dim MaxAbsIncr As Single, MaxRelIncr As Single
        Dim MaxAbsJctNum As Integer, MaxRelJctNum As Integer
        Dim iterateForm As SolutionProgress_Form
        ' Sized to MaxJctIndex and filled from index 1, so element 0 is not used.
        Dim PrevEnthalpy(MaxJctIndex) As Double
        Dim SegmentNum As Integer

        '-- If all the segments are isothermal, then the
        '-- initial stag enthalpies are probably uniform
        '-- if thats the case do not even look at the enthalpy convergence

        If AllPipesIsothermal And SkipIfIsothermal Then
            ' When every pipe is isothermal and skipping is allowed, enthalpy is reported
            ' converged without recalculation.
            HConvergenceFlag = True
        Else


            EnthalpyConverged = True
            TemperatureConverged = True
            HConvergenceFlag = False

            '-- Loop though the junctions, check convergence, output concentrations = saved concentrations only check included
            '   concentration
            MaxAbsIncr = 0
            For k = 1 To MaxJctIndex
                PrevEnthalpy(k) = JctObj(k).OutputEnthalpyStag
                '-- PRV Brach Vague
                If JctIsPRV(k) Then
                    ' For PRV junctions the previous value is taken from the J end of the pipe at
                    ' the junction's K side, because the junction itself can hold more than one
                    ' enthalpy.
                    SegmentNum = JctObj(k).PipeIndex(PipeEndEnum.PipeEndK)
                    PrevEnthalpy(k) = PipeObj(SegmentNum).OutputEnthalpyStag(PipeEndEnum.PipeEndJ) ' jct enth can have mult values for branch junctions
                End If

            Next k

            ' Junction enthalpies are recalculated between the save above and the comparison
            ' below, so this call must stay between them.
            CalcJctEnthalpies(SkipIfIsothermal)

            For JctNum = 1 To MaxJctIndex
                With JctObj(JctNum)
                    '-- so that we do not look at the enthaly convergence
                    ' of jcts inside closed branch as well as jcts that are not in the PresFlowPc subs
                    If String.IsNullOrEmpty(.JctClosedBy) And JctMinFlowGroupType(JctNum) <= FlowGroupTypeMax Then


                        '-- Check for Absolute Convergence
                        If Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum)) > AbsTemperatureEnthalpyTolerance Then EnthalpyConverged = False

                        '-- Check for percent tolerance if the Concentration is > 0
                        If Math.Abs(PrevEnthalpy(JctNum)) > 0 Then
                            If Math.Abs((.OutputEnthalpyStag - PrevEnthalpy(JctNum)) / PrevEnthalpy(JctNum)) > RelTemperatureEnthalpyTolerance Then TemperatureConverged = False
                        Else
                            ' The saved concentration is 0,  If the absolute difference is < relative tolerance

                            If Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum)) > RelTemperatureEnthalpyTolerance Then TemperatureConverged = False
                        End If

                        '-- Search for worst errors
                        '-- Check for maximum absolute iteration change
                        If Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum)) > MaxAbsIncr Then
                            MaxAbsIncr = Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum))
                            MaxAbsJctNum = JctNum
                        End If

                        '-- Check for maximum relative iteration change
                        If Math.Abs(PrevEnthalpy(JctNum)) > 0 Then
                            If Math.Abs((.OutputEnthalpyStag - PrevEnthalpy(JctNum)) / PrevEnthalpy(JctNum)) > MaxRelIncr Then
                                MaxRelIncr = Math.Abs((.OutputEnthalpyStag - PrevEnthalpy(JctNum)) / PrevEnthalpy(JctNum))
                                MaxRelJctNum = JctNum
                            End If
                        Else
                            If Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum)) > MaxRelIncr Then
                                MaxRelIncr = Math.Abs(.OutputEnthalpyStag - PrevEnthalpy(JctNum))
                                MaxRelJctNum = JctNum
                            End If
                        End If

                    End If
                End With
            Next JctNum

            Select Case SolutionData.TemperatureEnthalpyType
                Case 0
                    HConvergenceFlag = EnthalpyConverged  '-- Absolute Convergence only
                Case 1
                    HConvergenceFlag = TemperatureConverged '-- Realative Convergence Only
                Case 2
                    If EnthalpyConverged Or TemperatureConverged Then HConvergenceFlag = True  '-- Either
                Case 3
                    If EnthalpyConverged And TemperatureConverged Then HConvergenceFlag = True  '-- Both

            End Select

            '-- Check to see if Junctions with input and output pipes have the same enthalpy
            If HConvergenceFlag = True Then
                '-- Make sure that all the junctions are converged to the same enthalpy when there are 2 legs
                For JctNum = 1 To MaxJctIndex
                    If JctObj(JctNum).NumberOfPipes = 2 Then
                        ' Only two-pipe junctions that are not special-event, valve-member or
                        ' attached-vent junctions are checked. Branches are checked only when
                        ' FlowJct is 0.
                        If (Not JctObj(JctNum).JctType = JunctionTypeEnum.Jct_Special_Event) And (Not JctObj(JctNum).JctType = JunctionTypeEnum.Jct_ValveMember) And ((Not JctObj(JctNum).JctType = JunctionTypeEnum.BRANCH) Or JctObj(JctNum).FlowJct = 0.0) And (Not JctObj(JctNum).JctType = JunctionTypeEnum.Jct_AttachedVent) Then
                            Dim iscHID As Boolean = True
                            If CheckSameEnthalpyInOutPipes(JctNum, iscHID) = False Then
                                ' One junction with unequal in/out enthalpy undoes the converged
                                ' result, and the scan stops there.
                                HConvergenceFlag = False

                                Exit For
                            End If
                        End If
                    End If
                Next JctNum

            End If

            '-- For updating the iteration dialog
            MaxAbsIncr = MaxAbsIncr * Enthalpy_Tol_Factor_Abs
            If UpdateIterations Then
                iterateForm = FORMSolutionProgress
                UpdateFormIterate(TotalPIterations, TotalTHIterations + THIterations, TotalFlowIterations + FlowIterations, TotalCIterations, CommonNumbers.CSingle(iterateForm.TXT_P_Out_Abs.Text, False, False), MaxAbsIncr, CommonNumbers.CSingle(iterateForm.TXT_Q_Out_Abs.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_Concentration_Out_Abs.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_P_Out_Rel.Text, False, False), MaxRelIncr, CommonNumbers.CSingle(iterateForm.TXT_Q_Out_Rel.Text, False, False), CommonNumbers.CSingle(iterateForm.TXT_Concentration_Out_Rel.Text, False, False))

                If CancelSolver() = True Then Exit Sub

                If SolutionData.KeepHistory = True Then
                    HistoryNumber = HistoryNumber + 1
                    If HistoryNumber > 10000 Then HistoryNumber = 1
                    With History(HistoryNumber)
                        ' "H" marks an enthalpy pass, and "C" marks a concentration pass.
                        .HType = "H"
                        .Flow_Total = TotalFlowIterations + FlowIterations
                        .P_Total = TotalPIterations
                        .TH_Total = TotalTHIterations + THIterations
                        .C_Total = TotalCIterations
                        If HistoryNumber > 1 Then
                            .P_Local = History(HistoryNumber - 1).P_Local
                            .TH_Local = History(HistoryNumber - 1).TH_Local
                        End If
                        .MaxResAbs = MaxAbsIncr
                        .MaxResRel = MaxRelIncr
                        If MaxAbsJctNum > 0 Then .MaxJctAbs = JctObj(MaxAbsJctNum).Number
                        If MaxRelJctNum > 0 Then .MaxJctRel = JctObj(MaxRelJctNum).Number
                        .MaxPipeAbs = -1
                        .MaxPipeRel = -1
                    End With
                End If
            End If

        End If
    End Sub
  
    Friend Sub CheckLaminarGasFlow()
        Dim JctNo As Integer, LegNo As Integer, PipeInd As Integer
        Dim ReynoldsNoPipe As Single
        Dim LamList As SortedList(Of Integer, String)
        LamList = New SortedList(Of Integer, String)
        For JctNo = 1 To MaxJctIndex
            For LegNo = 1 To JctObj(JctNo).NumberOfPipes
                PipeInd = JctObj(JctNo).PipeIndexSigned(LegNo)
                '-- Get the end
                If PipeInd > 0 Then
                    ReynoldsNoPipe = Re_Arrow(Math.Abs(PipeInd), PipeObj(Math.Abs(PipeInd)).OutputFlowPipe,
                                    TemperatureStaticInPipe(Math.Abs(PipeInd), 2), PressureStaticInPipe(Math.Abs(PipeInd), 2), False, False, 0, 0, 0, 0)
                Else
                    ReynoldsNoPipe = Re_Arrow(Math.Abs(PipeInd), PipeObj(Math.Abs(PipeInd)).OutputFlowPipe,
                                    TemperatureStaticInPipe(Math.Abs(PipeInd), 1), PressureStaticInPipe(Math.Abs(PipeInd), 1), False, False, 0, 0, 0, 0)
                End If

                ' A Reynolds number of 0 is excluded, so pipes with no flow are not reported as
                ' laminar.
                If ReynoldsNoPipe < SystemData.ReTransLam AndAlso ReynoldsNoPipe > 0 Then
                    If Not LamList.ContainsKey(JctObj(JctNo).Number) Then
                        LamList.Add(JctObj(JctNo).Number, JctObj(JctNo).NumberAndName(True, 1, True))
                        ' Each junction is listed once, at its first laminar pipe, keyed by
                        ' junction number so the message comes out sorted.
                        Exit For
                    End If
                End If
            Next
        Next JctNo

        ' One message lists every laminar junction, separated by commas. No message is added when
        ' none are found.
        If LamList.Count > 0 Then _
            MessageManager.addMessage(MessageMgr.messageTypeEnum.cmmnOREAR, New List(Of String) From {String.Join(", ", LamList.Values.ToList())}, -1, False)



    End Sub
End Module
