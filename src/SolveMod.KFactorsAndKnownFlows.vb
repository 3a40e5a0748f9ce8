Option Compare Text

Partial Module SolveMod

    Friend Function f_darcy_weisbach(ByVal Re As Double, ByVal mdot_lbm_s As Double, ByVal PipeIndex As Double, ByVal absoluteRougness As Double, ByVal pipeInternalDiameter As Single) As Double

        Dim f_new As Double
        Dim f_old As Double
        Dim iteration_count As Integer
        Dim relative_diff As Double
        ' Find estimated friction factor to use as an initial guess
        Dim relativeRoughness As Double = absoluteRougness / pipeInternalDiameter

        ' Swamee-Jain explicit estimate, used only as the starting value. Dividing Log by 2.302585
        ' (ln 10) gives log10. Example: relative roughness 0.0001 and Re 1e5 give about 0.0185. Re
        ' must be positive, or Re^0.9 and the log below fail.
        f_new = 0.25 / Math.Pow((Math.Log(relativeRoughness / 3.7 + 5.74 / Math.Pow(Re, 0.9)) / 2.302585), 2.0)

        ' Setup initial guess for Newton-Raphson iterations
        iteration_count = 0
        relative_diff = 1

        ' Run Newton-Raphson iterations and exit when value has converged
        Do Until Math.Abs(relative_diff) < 0.001 OrElse iteration_count > 100

            f_old = f_new

            ' Colebrook form, 1/sqrt(f) = 1.14 - 2*log10(e/D + 9.35/(Re*sqrt(f))). Each pass puts
            ' the previous f into the right-hand side.
            f_new = 1.0 / Math.Pow((1.14 - 2.0 * Math.Log(relativeRoughness + 9.35 / (Re * Math.Sqrt(f_new))) / 2.302585), 2.0)

            relative_diff = ((f_new) - (f_old)) / (f_new)

            iteration_count = iteration_count + 1
        Loop

        'If iterations are not converging, use result from f_factor.
        If iteration_count > 100 Then
            ' The fallback runs only when the pass limit was reached.
            f_new = f_factor(PipeIndex, mdot_lbm_s, -1, True, CSng(Re), False, -1)
        End If

        f_darcy_weisbach = f_new

    End Function

    Private Function FrictionlessVariableFlowLegsExist() As Boolean

        Dim Leg As Integer
        Dim StartPipe() As String
        Dim StartSF8 As Boolean
        Dim Istart As Integer
        Dim IEnd As Integer
        Dim i As Integer
        Dim iout As Integer
        Dim Msg As String
        ' Slot 0 holds the header text; each frictionless leg gets its own slot from 1 upward.
        ReDim StartPipe(1)
        iout = 0
        StartSF8 = True
        For Leg = 1 To NumSolverLegObjs
            With SolverLegObj(Leg)
                ' Selects variable-flow legs whose total resistance RLeg is zero or negative.
                If .LegType = SolverLegObject.legtypeEnum.legtypeVariable And .RLeg <= 0 Then
                    iout = iout + 1
                    ReDim Preserve StartPipe(iout)
                    Istart = PipeObj(.PipeIndex(1)).Number
                    IEnd = PipeObj(.LastPipeIndex(False)).Number
                    ' Builds the header only once, when the first such leg is found.
                    If StartSF8 Then
                        StartSF8 = False
                        StartPipe(0) = "The following pipe sequences have zero friction. The flow rate cannot be calculated."
                        StartPipe(0) = StartPipe(0) & " At least one element in this sequence of pipes and junctions must have friction or some pressure loss data."
                        If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                            StartPipe(0) = StartPipe(0) & vbCrLf & vbCrLf
                            StartPipe(0) = StartPipe(0) & "This message can also display with settling slurry calculations when the initial guess for velocity and/or flow rate is too low."
                            StartPipe(0) = StartPipe(0) & " Try adding (or increasing) an initial guess for velocity and/or flow rate on the Pipe Properties window Optional tab"
                            StartPipe(0) = StartPipe(0) & " for the pipe sequences listed below."
                        End If
                        StartPipe(0) = StartPipe(0) & vbCrLf
                    End If
                    ' A leg of a single pipe is reported as one pipe rather than a range.
                    If Istart <> IEnd Then
                        StartPipe(iout) = "Starting pipe " & Str(Istart) & " - ending pipe " & Str(IEnd) & "."
                    Else
                        StartPipe(iout) = "Pipe " & Str(Istart) & "."
                    End If
                End If
            End With
        Next Leg
        If iout > 0 Then
            Msg = ""
            ' Header plus at most the first 10 sequences. Any beyond that are dropped from the
            ' message.
            For i = 0 To CommonNumbers.Minimum(iout, 10)
                If Len(Msg) = 0 Then
                    Msg = Msg & StartPipe(i)
                Else
                    Msg = Msg & vbCrLf & StartPipe(i)
                End If
            Next
            ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
            ' True only when a message was shown. Otherwise the function ends with the default
            ' False.
            FrictionlessVariableFlowLegsExist = True
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Returns K for a one- or two-pipe junction, or a special output flag where no single K
    ''' applies.
    ''' </summary>
    Private Function FinalKFactor(ByRef JctIndex As Integer, Optional ByVal ForceNewtonian As Boolean = False) As Single

        Dim PipeIndex As Integer
        Dim NegPipeIndex As Integer
        Dim i As Integer

        Dim g2Kfac As Single
        Dim g2KJct1 As Single
        Dim g2KJct2 As Single

        ' This function sets the final K factor.  If the PipeIndex argument
        ' is positive, a K factor with respect to a positive input flow
        ' is set.  Otherwise, if the PipeIndex argument is negative, the
        ' K factor is set with respect to a negative input flow.

        '*** The only functions that call FinalKFactor with a NegPipeIndex argument
        '*** are the functions that set coefficient matrices for the forward and
        '*** backward flow assumptions.

        g2Kfac = 0
        PipeIndex = 0
        NegPipeIndex = 0
        With JctObj(JctIndex)
            ' The sign of PipeIndexSigned sorts each pipe into the positive or negative slot. If
            ' both pipes have the same sign, the second one wins.
            If .PipeIndexSigned(1) > 0 Then PipeIndex = .PipeIndex(1) Else If .PipeIndexSigned(1) < 0 Then NegPipeIndex = .PipeIndex(1)
            If .PipeIndexSigned(2) > 0 Then PipeIndex = .PipeIndex(2) Else If .PipeIndexSigned(2) < 0 Then NegPipeIndex = .PipeIndex(2)
        End With

        ' A single-pipe junction is handled the same way whichever direction its pipe is signed.
        If PipeIndex > 0 And NegPipeIndex = 0 And JctObj(JctIndex).NumberOfPipes = 1 Then
            'Assumes no leakage out of spray nozzles...
            g2Kfac = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, g2Kfac)
            ' Re-references K from the reduced area to the solver area. Example: solver area 2 and
            ' reduced area 1 multiply K by 4.
            g2Kfac = g2Kfac * (PipeObj(PipeIndex).Area(diaChangeEnum.diaSolver) / PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)) ^ 2
        ElseIf PipeIndex = 0 And NegPipeIndex > 0 And JctObj(JctIndex).NumberOfPipes = 1 Then
            g2Kfac = KJct(JctIndex, NegPipeIndex, PipeObj(NegPipeIndex).OutputFlowPipe, 0, -1, g2Kfac)
            g2Kfac = g2Kfac * (PipeObj(NegPipeIndex).Area(diaChangeEnum.diaSolver) / PipeObj(NegPipeIndex).Area(diaChangeEnum.diaSolverReduced)) ^ 2
        ElseIf PipeIndex > 0 And NegPipeIndex > 0 And JctObj(JctIndex).NumberOfPipes = 2 Then
            g2KJct1 = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, g2Kfac)
            g2KJct2 = KJct(JctIndex, NegPipeIndex, PipeObj(NegPipeIndex).OutputFlowPipe, 0, -1, g2KJct2)
            g2Kfac = g2KJct1 + g2KJct2
        Else
            ' -1 marks a pipe layout not handled above. The branch-type case tests for it and
            ' returns the special output flag instead.
            g2Kfac = -1
        End If

        Select Case JctObj(JctIndex).JctType
            Case JunctionTypeEnum.BRANCH, JunctionTypeEnum.TANK, JunctionTypeEnum.jctSection, JunctionTypeEnum.jctAccumulator, JunctionTypeEnum.SPRAY, JunctionTypeEnum.jctBleedValve
                If AllZeroK(JctIndex, -1, False) = True Then
                    g2Kfac = 0
                    ' Only a spray junction with an equation number gets a nonzero K when all its
                    ' K values are zero.
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.SPRAY And JctObj(JctIndex).JctEqnNumber <> 0 Then
                        If PipeIndex > 0 Then
                            ' Spray resistance converted to a K. It scales with density and with
                            ' the square of the reduced flow area.
                            g2Kfac = (JctObj(JctIndex).JSpray.RSpray * 2 * 32.174 * PipeObj(PipeIndex).rho * PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced) ^ 2) / 0.0069444438888889
                        ElseIf NegPipeIndex > 0 Then
                            g2Kfac = (JctObj(JctIndex).JSpray.RSpray * 2 * 32.174 * PipeObj(NegPipeIndex).rho * PipeObj(NegPipeIndex).Area(diaChangeEnum.diaSolverReduced) ^ 2) / 0.0069444438888889
                        End If
                    End If
                    FinalKFactor = g2Kfac
                ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.SPRAY And JctObj(JctIndex).NumOpenLegsAtJct = 1 And g2Kfac <= 0 Then
                    'This occurs when a spray junction is at the end of a branch
                    If PipeIndex Then
                        i = PipeIndex
                    Else
                        If JctObj(JctIndex).PipeIndex(1) Then
                            If PipeObj(System.Math.Abs(JctObj(JctIndex).PipeIndex(1))).OutputFlowPipe < 0 Then
                                i = System.Math.Abs(JctObj(JctIndex).PipeIndex(1))
                            Else
                                i = NegPipeIndex
                            End If
                        Else
                            i = NegPipeIndex
                        End If
                    End If
                    'Assumes no leakage out of spray nozzles...
                    If Math.Abs(PipeObj(i).OutputFlowPipe) > 0 Then
                        Dim PipeEndPt As Integer
                        PipeEndPt = FindPipeEndpoint(i, JctIndex)
                        ' Back-calculates K from the stagnation pressure drop between the pipe end
                        ' and the junction: K = 2*dP*rho*A^2/(pCon*mdot^2).
                        g2Kfac = 2 / pCon * (PipeObj(i).OutputPressureStag(PipeEndPt) - JctObj(JctIndex).OutputPressureStag) * DensityStaticInPipe(i, 2, -1.0E+20) * PipeObj(i).Area(diaChangeEnum.diaSolver) ^ 2 / (PipeObj(i).OutputFlowPipe ^ 2)
                    Else
                        g2Kfac = 0
                    End If
                    ' Abs because the pressure difference changes sign with flow direction.
                    FinalKFactor = System.Math.Abs(g2Kfac)
                ElseIf (g2Kfac = -1) Or ((JctObj(JctIndex).NumberOfPipes >= 2) And (System.Math.Abs(JctObj(JctIndex).FlowJct) > 0.00000001)) Then
                    FinalKFactor = GetSpecialOutputFlags(2, False)
                Else
                    If JctObj(JctIndex).NumberOfPipes = 2 Then
                        g2Kfac = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) + KJct(JctIndex, NegPipeIndex, PipeObj(NegPipeIndex).OutputFlowPipe, 0, -1, 0)
                    ElseIf PipeIndex > 0 Then
                        g2Kfac = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0)
                    ElseIf NegPipeIndex > 0 Then
                        g2Kfac = KJct(JctIndex, NegPipeIndex, PipeObj(NegPipeIndex).OutputFlowPipe, 0, -1, 0)
                    End If
                    FinalKFactor = g2Kfac
                End If
            Case JunctionTypeEnum.CONTROL_VALVE
                g2Kfac = GetCtrlVlvKValue(JctIndex, ForceNewtonian)
                FinalKFactor = g2Kfac
            Case JunctionTypeEnum.RELIEF_VALVE
                Dim dP As Double
                dP = GetReliefValveDP(JctIndex, False)
                Select Case ReliefValveType(JctIndex)
                    Case ReliefValveTypeEnum.rlfvlvtypeDischargeAtmosphere
                        g2Kfac = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0)
                    Case ReliefValveTypeEnum.rlfvlvtypeConnection
                        g2Kfac = KJct(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, 0, -1, 0) + KJct(JctIndex, NegPipeIndex, PipeObj(NegPipeIndex).OutputFlowPipe, 0, -1, 0)
                    Case ReliefValveTypeEnum.rlfvlvtypeBurst
                        If ReliefValveJctIsOpen(JctIndex) Then
                            With JctObj(JctIndex)
                                If .PipeIndexSigned(2) > 0 Then
                                    i = .PipeIndex(2)
                                Else
                                    i = .PipeIndex(1)
                                End If
                                If .JReliefValve.LossType <= 3 Then
                                    g2Kfac = FindKFactor(JctIndex, .JReliefValve.LossType, .JReliefValve.FlowType, .JReliefValve.MDotSpray, i, .PipeAreaForLossSqFt, False)
                                End If
                            End With
                        Else
                            ' A closed burst valve returns a flag immediately, skipping the
                            ' assignment after the inner Select.
                            FinalKFactor = GetSpecialOutputFlags(3, False)
                            Exit Function
                        End If
                End Select
                ' Applies to every relief valve type reaching this point, including any type not
                ' listed above.
                FinalKFactor = g2Kfac
            Case JunctionTypeEnum.TEE_AND_WYE
                If AllZeroK(JctIndex, -1, False) = True And JctObj(JctIndex).JTeeWye.LossType = 2 Then
                    FinalKFactor = 0
                Else
                    FinalKFactor = GetSpecialOutputFlags(2, False)
                End If
            Case JunctionTypeEnum.jctFlowMeas
                FinalKFactor = GetSpecialOutputFlags(2, False)
            Case Else
                ' Other junction types return the pipe-based sum, which can be -1.
                FinalKFactor = g2Kfac
        End Select
        '******** NOTE ********
        'The following junction types are specially handled by changing the LegType to legtypeConstantVelocity
        'after setting the matrices.  See the SetSolverLegs sub. If this code is moved to here, FinalKFactor
        'may return something other than (0) if the following junctions have K factor = 0.
        '**** juncTypeConstantPressureTank*
        '**** juncTypeConstantVelocityPump (Off) *
        '**** juncTypeCheckValve/Closed*
        'juncTypeBranch (Tx with no pipes and known Q)

    End Function

    Friend Function FindFlowVariable(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByVal FlowType As Integer, ByVal mdot As Double, ByRef PipeAreaForK As Single, Optional ByRef Rho1 As Single = -1) As Single

        Dim OutputFlowVariable As Single
        Dim PipeEndPt As Integer

        ' Only the magnitude matters, so flow direction never changes the curve lookup. Zero flow
        ' returns 0 before any endpoint or density lookup.
        mdot = Math.Abs(mdot)
        If mdot = 0 Then
            FindFlowVariable = 0
            Exit Function
        End If
        PipeEndPt = FindPipeEndpoint(PipeIndex, JctIndex)
        Select Case FlowType
            Case modSolverData.CurveFitTypeEnum.k_Factor  'K
                ' A non-positive Rho1 (the default -1) means use the static density at the pipe
                ' end touching this junction.
                If Rho1 <= 0 Then
                    ' Mass flow over density gives volumetric flow.
                    OutputFlowVariable = Math.Abs(mdot) / DensityStaticInPipe(PipeIndex, PipeEndPt, mdot)
                Else
                    OutputFlowVariable = Math.Abs(mdot) / Rho1
                End If
            Case modSolverData.CurveFitTypeEnum.Q_Factor  'Q
                OutputFlowVariable = Math.Abs(mdot)
            Case modSolverData.CurveFitTypeEnum.K_Factor_Diameter 'K/dia^2
                If Rho1 <= 0 Then
                    ' Dividing further by area gives velocity.
                    OutputFlowVariable = Math.Abs(mdot) / (DensityStaticInPipe(PipeIndex, PipeEndPt, mdot) * PipeAreaForK)
                Else
                    OutputFlowVariable = Math.Abs(mdot) / (Rho1 * PipeAreaForK)
                End If
            Case modSolverData.CurveFitTypeEnum.Re_Factor 'Re
                With PipeObj(PipeIndex)
                    OutputFlowVariable = Re_Arrow(PipeIndex, mdot, .OutputTemperatureStatic(PipeEndPt), .OutputPressureStatic(PipeEndPt), False, False, 0, 0, 0, 0)
                End With
            Case modSolverData.CurveFitTypeEnum.W_Factor 'W
                OutputFlowVariable = Math.Abs(mdot)
            Case modSolverData.CurveFitTypeEnum.U_Factor 'U
                OutputFlowVariable = Math.Abs(mdot)
        End Select

        ' A FlowType not listed above returns 0.
        FindFlowVariable = OutputFlowVariable

    End Function

    Friend Function FindJct3KFactor(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByRef mdot As Double) As Double

        'Purpose: Calculate K factor for a UFM at the junction associated with 'Jct Index'. With
        'respect to a line in the pipe sequence that corresponds to 'PipeIndex'.  The reference flow rate
        'is given by 'Qdot'.

        Dim Kfac As Double

        ' This K factor is always 0.
        Kfac = 0

        FindJct3KFactor = Kfac

    End Function
    Friend Function FindJctEquivLengthFactor(ByRef JctIndex As Integer, ByRef PipeIndex As Integer, ByRef mdot As Double) As Double

        'Purpose: Calculate K factor for an elbow or valve at the junction associated with 'JctIndex'
        '. With respect to a line in the pipe sequence that corresponds to 'PipeIndex'. The reference flow
        'rate is given by 'Qdot'.

        'This function computes the K factor given an equivalent length in solvers units.
        Dim Kfac As Double

        If JctObj(JctIndex).JctType = JunctionTypeEnum.VALVE Then
            ' K = f*L/D. Example: f = 0.02, equivalent length 10 ft, ID 0.5 ft gives K = 0.4.
            ' Junction types other than valve or elbow return 0.
            Kfac = f_factor(PipeIndex, mdot, -1, False, -1, True, -1) * JctObj(JctIndex).JValve.EquivLengthSolver / PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
        ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.ELBOW Then
            Kfac = f_factor(PipeIndex, mdot, -1, False, -1, True, -1) * JctObj(JctIndex).JElbow.EquivLengthSolver / PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
        End If

        FindJctEquivLengthFactor = Kfac
    End Function

    Friend Function FindKFactor(ByRef JctIndex As Integer, ByVal LossType As Integer, ByVal FlowType As Integer, ByVal mdot As Double,
                               ByRef PipeIndex As Integer, Optional ByVal PipeAreaForLoss As Single = -1, Optional ByVal ForceNewtonian As Boolean = False) As Double

        'Determine the K factor using the junction number.

        Dim Kfac As Single
        Dim Rho1 As Single
        Dim Value As Single
        Dim FlowVariable As Single
        Dim RawDataIndex As Integer
        Dim Index As Integer
        Index = 0
        ' A negative area (the default) means use the pipe's reduced solver area.
        If PipeAreaForLoss < 0 Then
            PipeAreaForLoss = PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced)
        End If
        With ComponentData.SystemData
            ' Rho1 stays 1 throughout, so every multiplication by it leaves the value unchanged.
            Rho1 = 1
            Select Case LossType
                Case 0, 12   'Constant
                    ' Loss types 0, 1, 7, 12 and 13 all read the same stored constant.
                    Kfac = Rho1 * JctConstant(JctIndex, 0)
                Case 7   'Constant
                    Kfac = Rho1 * JctConstant(JctIndex, 0)
                Case 1, 13   'Constant
                    Kfac = Rho1 * JctConstant(JctIndex, 0)
                Case 2   'Curve fit
                    FlowVariable = FindFlowVariable(JctIndex, PipeIndex, FlowType, mdot, PipeAreaForLoss, -1)
                    ' Curve-fit K is re-referenced by the square of the base area ratio.
                    Kfac = Rho1 * VarKSum(JctIndex, FlowVariable) / ((JctObj(JctIndex).BaseAreaRatio()) ^ 2)
                Case 3, 5, 8
                    If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH And JctObj(JctIndex).SpecialConditionSolver = specialConditionWH.specialwhInStraightPipe Then
                        'Since the K factor is likely to be large, don't allow this junction in a straight pipe
                        'in a water hammer solution...
                        FindKFactor = -1
                        ' Callers must treat a negative return as rejection of this junction, not
                        ' as a K value.
                        Exit Function
                    End If
                    If JctObj(JctIndex).SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation Then
                        FlowVariable = FindFlowVariable(JctIndex, PipeIndex, FlowType, mdot, PipeAreaForLoss, -1)
                        Index = FindPipeEndpoint(PipeIndex, JctIndex)
                        If LossType = 3 And FlowType = modSolverData.CurveFitTypeEnum.Q_Factor Then
                            ' For this loss type a volumetric flow is divided by the reference
                            ' density ratio before the curve is read. The result is multiplied
                            ' back by the same ratio afterwards.
                            FlowVariable = FlowVariable / JctObj(JctIndex).RefDensityRatio(DensityStaticInPipe(PipeIndex, Index, mdot))
                        End If
                        RawDataIndex = ComponentData.RawDataManager.GetDataSetIndex(JctObj(JctIndex).RawDataFileName)
                        ' A data file name that is not found gives K = 0 rather than an error.
                        If RawDataIndex > 0 Then
                            With ComponentData.RawDataManager.RawDataSet(RawDataIndex)
                                ' note: calling from the solver and returning solver units
                                Value = .GetInterpolatedValueSolverUnits(FlowVariable, 1, True, 0, False, False, False)
                                Value = Rho1 * Value
                                If LossType = 3 Then
                                    Value = Value * JctObj(JctIndex).RefDensityRatio(DensityStaticInPipe(PipeIndex, Index, mdot))
                                End If
                                If mdot <> 0 Then
                                    ' Converts the interpolated pressure drop to K =
                                    ' 2*dP*rho*A^2/(pCon*mdot^2).
                                    Kfac = (2 * Value) / pCon * DensityStaticInPipe(PipeIndex, Index, mdot) * PipeAreaForLoss ^ 2 / (mdot) ^ 2
                                Else
                                    ' Zero flow would divide by zero, so a flow-independent
                                    ' expression is used instead.
                                    Kfac = 2 * G * DensityStaticInPipe(PipeIndex, Index, mdot) * PipeAreaForLoss ^ 2
                                End If
                                ' The loss multiplier is applied only on the XY-interpolation
                                ' path.
                                Kfac = Kfac * JctObj(JctIndex).SpecificJunctionType.LossMultiplierValue
                            End With
                        Else
                            Kfac = 0
                        End If
                    Else
                        FlowVariable = FindFlowVariable(JctIndex, PipeIndex, FlowType, mdot, PipeAreaForLoss, -1)
                        Index = FindPipeEndpoint(PipeIndex, JctIndex)
                        If LossType = 3 And FlowType = modSolverData.CurveFitTypeEnum.Q_Factor Then
                            FlowVariable = FlowVariable / JctObj(JctIndex).RefDensityRatio(DensityStaticInPipe(PipeIndex, Index, mdot))
                        End If
                        'LossType LT_Safety_Valve_G2_Curve_Fit assumes that mdot specified is Gas mdot, otherwise returns an error. Solver receives
                        'Density adjusted Gas Flow rates, need to return multiplying with Rho1
                        'since Value should not be returned as a Dp according to old code, it reduces to return only K as VarDPSum
                        Value = Rho1 * VarDPSum(JctIndex, FlowVariable)
                        If LossType = 3 Then Value = Value * JctObj(JctIndex).RefDensityRatio(DensityStaticInPipe(PipeIndex, Index, mdot))
                        If mdot <> 0 Then
                            Kfac = (2 * Value) / pCon * DensityStaticInPipe(PipeIndex, Index, mdot) * PipeAreaForLoss ^ 2 / (mdot) ^ 2
                        Else
                            Kfac = 2 * G * DensityStaticInPipe(PipeIndex, Index, mdot) * PipeAreaForLoss ^ 2
                        End If
                    End If
                    ' Both curve paths end with the same base-area-ratio correction as loss type
                    ' 2.
                    Kfac = Kfac / ((JctObj(JctIndex).BaseAreaRatio()) ^ 2)
            End Select
        End With
        FindKFactor = Kfac

    End Function
    Friend Function FindKnownFlowInLeg(ByRef Leg As Integer) As Single

        'This function checks to see if there is a LOCKED Q out of a LOCKED Q branch,
        'a check valve, free surface tank, or a dead end in a leg.  If so the Mdot is computed and returned.
        Dim Mdot As Single
        Dim JctNum As Integer
        Dim Jnct As Integer
        Dim KnownFlowFound As Boolean
        Dim KnownMdot As Single = 0
        Mdot = 0
        KnownFlowFound = False
        For Jnct = 1 To 2
            ' Both ends of the leg are examined. If both ends give a known flow, the end-2 value
            ' overwrites the end-1 value.
            JctNum = SolverLegObj(Leg).JctIndexAtEndPoint(Jnct) 'SF7 sent 1 and 2 here but looping 1 and 2 gives twice the flow rate for a Q jct at end of leg 20-300-21 - 03-Sept-2002
            Select Case JctObj(JctNum).JctType
                Case JunctionTypeEnum.CHECK_VALVE
                    If JctObj(JctNum).GetJctState() = jctstatusEnum.jctstatusClosed Then Mdot = 0 : KnownFlowFound = True
                Case JunctionTypeEnum.jctFlowRateQ
                    If Jnct = 1 Then
                        ' The sign convention depends on which end the junction sits at. At end 1
                        ' FlowJct is taken as is; at end 2 it is negated.
                        Mdot = JctObj(JctNum).FlowJct
                    Else
                        Mdot = -JctObj(JctNum).FlowJct
                    End If
                    KnownFlowFound = True
                Case JunctionTypeEnum.jctAccumulator
                    Mdot = 0
                    KnownFlowFound = True
                Case JunctionTypeEnum.PUMP
                    'SF7 shows Q = 0 for a closed pump
                    If JctObj(JctNum).GetJctState() = jctstatusEnum.jctstatusClosed And JctObj(JctNum).JPump.IntegralCheckValve Then
                        Mdot = 0
                        KnownFlowFound = True
                    Else
                        With JctObj(JctNum).JPump
                            ' And binds tighter than Or, so PumpType = 2 alone is enough. The
                            ' control-type test and the CheckOff state must hold together.
                            If .PumpType = 2 Or .ControlType = PumpControlEnum.pumpctrlCheckValve And PumpCtrlState(JctNum) = CommonConstants.PumpCtrlStatus.CheckOff Then
                                If Jnct = 1 Then
                                    If (JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).PipeIndex(1)) And Not .SubmergedPump Then
                                        Mdot = -JctObj(JctNum).FlowJct
                                    Else
                                        Mdot = JctObj(JctNum).FlowJct
                                    End If
                                Else
                                    If (JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).LastPipeIndex(False)) Then
                                        Mdot = JctObj(JctNum).FlowJct
                                    Else
                                        Mdot = -JctObj(JctNum).FlowJct
                                    End If
                                End If
                                KnownFlowFound = True
                            ' Same precedence: PumpType = 1 alone selects the compressor branch.
                            ElseIf .PumpType = 1 Or .ControlType = 1 And PumpCtrlState(JctNum) = CommonConstants.PumpCtrlStatus.CheckOff Then
                                KnownMdot = CalcCompressorMassFlowForKnownVolFlow(JctNum)
                                If KnownMdot = 0 Then
                                    If .PumpType = 1 Then
                                        ' Used only when the compressor mass-flow calculation
                                        ' returns exactly 0.
                                        Mdot = 0.07 * .CompressorDesignFlowVol(diaChangeEnum.diaSolver)
                                    Else
                                        Mdot = 0.07 * .CompressorControlFlowVol
                                    End If
                                Else
                                    Mdot = KnownMdot
                                End If
                                If Jnct = 1 Then
                                    ' The flow is negated when the junction's first pipe is the
                                    ' leg's first pipe, so the sign follows the leg direction.
                                    If JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).PipeIndex(1) Then Mdot = -Mdot
                                Else
                                    If JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).LastPipeIndex(False) Then
                                        'Sequence ends at the end of the leg
                                    Else
                                        Mdot = -Mdot
                                    End If
                                End If
                                KnownFlowFound = True
                            End If
                        End With
                    End If
                Case JunctionTypeEnum.CONTROL_VALVE
                    If JctIsFCV(JctNum) = True Then
                        If JctObj(JctNum).JControlValve.ControlType = modSolverData.ControlVlvEnum.ctrlvlvFlowQ Then
                            ' Flow control ctrl valve
                            KnownMdot = CalcControlValveMassFlowForKnownVolFlow(JctNum)
                            If KnownMdot = 0 Then
                                Mdot = 0.07 * JctObj(JctNum).JControlValve.FlowControlVolFlow(diaChangeEnum.diaSolver)
                            Else
                                Mdot = KnownMdot
                            End If
                            If Jnct = 1 Then
                                If JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).PipeIndex(1) Then Mdot = -Mdot
                            Else
                                If JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).LastPipeIndex(False) Then
                                    'Sequence ends at the end of the leg
                                Else
                                    Mdot = -Mdot
                                End If
                            End If
                            KnownFlowFound = True
                        End If
                    Else
                        'Status/set flow control ctrl valve
                        If (Jnct = 1) Then
                            If (JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).PipeIndex(1)) Then
                                Mdot = -JctObj(JctNum).FlowJct
                            Else
                                Mdot = JctObj(JctNum).FlowJct
                            End If
                        Else
                            If (JctObj(JctNum).PipeIndex(1) = SolverLegObj(Leg).LastPipeIndex(False)) Then
                                Mdot = JctObj(JctNum).FlowJct
                            Else
                                Mdot = -JctObj(JctNum).FlowJct
                            End If
                        End If
                        KnownFlowFound = True
                    End If
                Case JunctionTypeEnum.SPRAY  'SF7 shows Q = 0 for a closed spray
                    If Not SprayJctIsOpen(JctNum, False) And JctObj(JctNum).JctEqnNumber = 0 Then
                        Mdot = 0
                        KnownFlowFound = True
                    End If
                Case JunctionTypeEnum.RELIEF_VALVE  'SF7 shows Q = 0 for a closed relief valve
                    Select Case JctObj(JctNum).JReliefValve.ValveType
                        Case ReliefValveTypeEnum.rlfvlvtypeConnection, ReliefValveTypeEnum.rlfvlvtypeDischargeAtmosphere
                            If JctObj(JctNum).GetJctState() = jctstatusEnum.jctstatusClosed Then
                                Mdot = 0
                                KnownFlowFound = True
                            End If
                    End Select
                Case Else
                    If IsDeadEndType(JctNum) Then Mdot = 0 : KnownFlowFound = True
            End Select
        Next Jnct
        ' Side effect: a leg with no known flow at either end is switched to variable flow. The
        ' return value is then 0, the same as a leg with a known zero flow.
        If Not KnownFlowFound Then SolverLegObj(Leg).LegType = SolverLegObject.legtypeEnum.legtypeVariable
        FindKnownFlowInLeg = Mdot

    End Function

    Private Function IsBranchType(ByRef JctIndex As Integer) As Boolean

        'Search through the junction sequence to determine if there is a pure Q branch,
        'variable pressure tank with Q flows, or a Q injection junction (ie, a sweep boundary flow for UIFM).

        'The following logic is used to find vector FlowJct:
        'Q branches have FlowJct(JctIndex) values in the array.
        'Pure W tanks do not have values.  Pure Tx tanks have boundary flow
        'values.  In UIFM, sweep injection flow values may also occur.

        Dim ReturnValue As Boolean = False

        With JctObj(JctIndex)
            Select Case .JctType
                Case JunctionTypeEnum.BRANCH
                    ' Three or more pipes on a Q branch counts as a branch even without boundary
                    ' flow.
                    If .NumberOfPipes >= 3 Then
                        'Purpose: set result TRUE when there is a bypass leg
                        'present in the junction sequence that contains the Q-branch.
                        ReturnValue = True
                    ElseIf .JBranch.IsThereBoundaryFlow Then
                        ReturnValue = True
                    End If
                Case JunctionTypeEnum.TANK
                    ' A reference-pressure tank is never a branch, whatever its pipe count.
                    If .NumberOfPipes >= 3 And Not .JTank.IsReferencePressure Then
                        ReturnValue = True
                    End If
            End Select
        End With
        IsBranchType = ReturnValue

        'This function can be used to detect other junction types where specialized volume balances are required, such as
        'occurs at the Bifurcation jct.  This function can also be applied to detect junctions used as boundary condition
        'junctions.

    End Function
    ''' <summary>
    ''' Returns 1 for the upstream end and 2 for the downstream end. It returns 0 when the pipe does
    ''' not touch the junction.
    ''' </summary>
    Public Function FindPipeEndpoint(ByVal PipeIndex As Integer, ByVal JctIndex As Integer) As Integer
        Dim iFind As Integer
        If PipeIndex = 0 Then
            ' PipeIndex 0 is given end 1 without reading PipeObj.
            FindPipeEndpoint = 1
            Exit Function
        End If
        With PipeObj(PipeIndex)
            If .UpstreamJctIndex = JctIndex Then
                'The pipe is connected to the JctIndex at the upstream end.
                iFind = 1
            ElseIf .DownstreamJctIndex = JctIndex Then
                iFind = 2
            Else
                ' Callers index pipe end arrays with this result, so 0 reaches them unchanged.
                iFind = 0
            End If
        End With
        FindPipeEndpoint = iFind

    End Function

End Module
