' Prepares the network solver for iteration. It copies per-pipe junction loss coefficients into
' solver arrays and walks chains of two-legged junctions outward from a solved element to mark
' which legs to solve next. It reports whether any solver leg carries flow, fills the solution
' progress form with the convergence, sizing, relaxation and marching settings, and resets each
' junction's flow to the fixed value its input implies. All of this works through shared module
' state: JctObj, SolverLegObj, SolutionData, ParameterData, OptimizationData and
' FORMSolutionProgress.
Option Strict Off
Option Explicit On

Partial Module SolveMod

    Private Sub SetCH_CQ(ByRef jct As Integer, ByRef CH As Single, ByRef CQ As Single)
    End Sub

    ''' <summary>
    ''' Only junction types SJ, BD, BF, MJ and SUP are handled; for any other type the four KLJ
    ''' arrays keep whatever values they already hold for that junction's pipes.
    ''' </summary>
    Private Sub SetPipeSpecificJctKValues(ByVal JctIndex As Integer)
        ' In EXE_Mode a runtime error skips to the next statement, so a failing lookup leaves that
        ' pipe's entry unchanged instead of raising.
        If EXE_Mode Then On Error Resume Next

        'sets the pipe specific K values for each junction in the solver

        Dim pipenum As Integer
        Dim pipeIndex As Integer
        With JctObj(JctIndex)
            Select Case .JctType
                Case JCT_SJ, JCT_BD, JCT_BF, JCT_MJ, JCT_SUP
                    For pipenum = 1 To .NumberOfPipes
                        pipeIndex = JctObj(JctIndex).PipeIndex(pipenum)
                        ' The sign of the junction's signed pipe index selects which end of the
                        ' pipe this junction is: positive writes the Down arrays, otherwise the Up
                        ' arrays. K_In and K_Out swap places between the two ends, so reversing
                        ' the pipe's flow swaps which coefficient applies at each end.
                        If JctObj(JctIndex).PipeIndexSigned(pipenum) > 0 Then
                            KLJ_DownJctFlowPositive(pipeIndex) = CSng(.SpecificJunctionType.K_Out(pipenum))
                            KLJ_DownJctFlowNegative(pipeIndex) = CSng(.SpecificJunctionType.K_In(pipenum))
                        Else
                            KLJ_UpJctFlowPositive(pipeIndex) = CSng(.SpecificJunctionType.K_In(pipenum))
                            KLJ_UpJctFlowNegative(pipeIndex) = CSng(.SpecificJunctionType.K_Out(pipenum))
                        End If
                    Next pipenum
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Starting at AnchorJct, follows a chain of junctions that each have exactly two legs and
    ''' marks every leg reached with SetLegSelected. It moves away from OrigLeg and stops at any
    ''' junction where flow does not simply pass through, at a revisited leg, or at a missing leg or
    ''' junction (index 0). From the assignment of AnchorJct onward, LegNum holds a junction index,
    ''' not a leg index.
    ''' </summary>
    Private Sub SetFlowPathLegs(ByRef OrigLeg As Integer, ByRef AnchorJct As Integer, ByRef ObjectType As Integer)
        'OrigLeg is the Leg location of the element that has been solved
        'AnchorJct is the Jct definition of one end of the element
        'Setup the appropriate elements for solution

        Dim OtherJct As Integer
        Dim LastLegNum, LegNum, NextLegNum As Integer
        Dim LegUsed() As Integer

        ' LegUsed covers 0 to NumSolverLegObjs, so LegUsed(0) is a valid read for the visited
        ' check, which runs before the test for NextLegNum = 0.
        ReDim LegUsed(NumSolverLegObjs)
        ' Starting LastLegNum at the solved leg makes the first pass take the anchor junction's
        ' other leg, so the walk heads away from the solved element.
        LastLegNum = OrigLeg
        LegNum = AnchorJct
        'Determine if this junction is the beginning or end of a flow path.
        If LegNum = 0 Then Return

        ' Each pass advances one junction and one leg along the chain.
        Do
            'Get the other standing leg number
            With JctObj(LegNum)
                If .NumLegsAtJct <> 2 Then Exit Do 'Can be 1 if dead end, >2 if multiple legged junction
                ' Picks whichever of the junction's two legs is not the one just arrived on. For
                ' example, with legs 7 and 9, arriving via 9 gives 7.
                NextLegNum = .LegsAtJct(1)
                If NextLegNum = LastLegNum Then NextLegNum = .LegsAtJct(2)
            End With

            'Exit if the leg number has already been defined in the array
            If LegUsed(NextLegNum) = 1 Then Exit Do

            'Check for a flow path that does not exist because it is blocked by a closed control valve or connects to an environment location
            If NextLegNum = 0 Then Exit Do
            With JctObj(LegNum)
                ' A BD or MJ junction ends the walk unless its system curve is fixed flow, and a
                ' branch ends it when it has boundary flow units and a nonzero boundary flow.
                If .JctType = JCT_BD Or .JctType = JCT_MJ Then
                    If Not .SystemCurveIsFixedFlow Then Exit Do
                ElseIf .JctType = JunctionTypeEnum.BRANCH Then
                    If UnitsExist(.JBranch.BoundaryFlowUnits) And .JBranch.BoundaryFlow <> 0 Then Exit Do
                End If
            End With

            'Insert appropriate information now
            SetLegSelected(NextLegNum, ObjectType)
            ' Marking the leg as used stops the walk on a closed loop of two-legged junctions,
            ' which would otherwise circle forever.
            LegUsed(NextLegNum) = 1

            'Get the other junction number for the next leg, so we can get the leg after that
            LastLegNum = NextLegNum
            ' Moves to the junction at the far end of the new leg. If that end is the same
            ' junction the leg started from, there is nowhere further to go.
            OtherJct = SolverLegObj(LastLegNum).GetOtherJctIndex(LegNum)
            If OtherJct = LegNum Then Exit Do
            LegNum = OtherJct
            'Exit if the junction number is done
            If LegNum = 0 Then Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Returns True as soon as one solver leg has a summed, set, set-internal or set-external type.
    ''' It returns False when no leg does, including when NumSolverLegObjs is 0 and the loop never
    ''' runs.
    ''' </summary>
    Private Function SetFlowsExist() As Boolean
        'This function determines if the current analysis has flow between any node or is only a hydraulic grade line analysis

        Dim LegNum As Integer
        Dim HasFlowLegs As Boolean

        For LegNum = 1 To NumSolverLegObjs
            With SolverLegObj(LegNum)
                If (.LegType = SolverLegObject.legtypeEnum.legtypeSummed) Or (.LegType = SolverLegObject.legtypeEnum.legtypeSet) Or (.LegType = SolverLegObject.legtypeEnum.legtypeSetInternal) Or (.LegType = SolverLegObject.legtypeEnum.legtypeSetExternal) Then
                    HasFlowLegs = True
                    Exit For
                End If
            End With
        Next LegNum

        Return HasFlowLegs
    End Function

    ''' <summary>
    ''' Writes every settings label on FORMSolutionProgress in turn: the flow, pressure, enthalpy
    ''' and concentration tolerances, then the sizing or GSC header, maximum iterations, relaxation
    ''' and solution method. Each tolerance label gets a first line with the active criterion and a
    ''' second, indented line naming the other criterion or "Not used". A tolerance type matching no
    ''' case leaves that label's text as it was.
    ''' </summary>
    Friend Sub SetFormIterate()

        Dim FlowDescString, FlowChangeUnits, PressureChangeUnits, PressureUnitsSet As String
        Dim absPress As Single
        Dim tString As String
        Dim IsFirstCostType As Boolean
        Dim i As Integer
        Dim DefaultSizingFactorType As Integer

        ' Fifteen spaces match the width of "Vol. Flow Rate " and "Mass Flow Rate " (4+1+4+1+4+1 =
        ' 15), so the second flow line lines up under the value on the first.
        Dim spaceString As String = "".PadLeft(15)
        ' The -1 is replaced in both flow branches before any use. The index passed to
        ' GetCustomDisplayUnit matches the PreferredUnits index of the same quantity: 4 or 5 for
        ' flow, 0 or 6 for pressure.
        DefaultSizingFactorType = -1
        Dim mySolutionProgress_Form As SolutionProgress_Form

        'Units to display Flow Rate
        If ParameterData.FlowType = ParameterDataClass.FLOWTYPE_VOL_FLOW Then
            FlowDescString = "Vol. Flow Rate "
            ' The preferred flow unit is shown only in the relative-only case, inside the "Not
            ' used (Absolute Change ...)" note, because that case has no absolute value to label
            ' with SolutionData.FlowUnits.
            FlowChangeUnits = ParameterData.PreferredUnits(4)
            DefaultSizingFactorType = 4
        Else
            FlowDescString = "Mass Flow Rate "
            FlowChangeUnits = ParameterData.PreferredUnits(5)
            DefaultSizingFactorType = 5
        End If
        With FORMSolutionProgress.LBL_Flow
            Select Case SolutionData.FlowType
                Case SolutionDataClass.FLOW_ABS_CHANGE
                    .Text = FlowDescString & Format(SolutionData.AbsFlow, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.FlowUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Relative Change)"
                Case SolutionDataClass.FLOW_REL_CHANGE
                    .Text = FlowDescString & Format(SolutionData.RelFlow, "0.0#####E+00") & " Relative Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Absolute Change " & GetCustomDisplayUnit(DefaultSizingFactorType, FlowChangeUnits) & ")"
                Case SolutionDataClass.FLOW_ABS_OR_REL_CHANGE
                    .Text = FlowDescString & Format(SolutionData.AbsFlow, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.FlowUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Or " & Format(SolutionData.RelFlow, "0.0#####E+00") & " Relative Change"
                Case SolutionDataClass.FLOW_ABS_AND_REL_CHANGE
                    .Text = FlowDescString & Format(SolutionData.AbsFlow, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.FlowUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "And " & Format(SolutionData.RelFlow, "0.0#####E+00") & " Relative Change"
            End Select
        End With

        'Units to display Pressure
        With FORMSolutionProgress.LBL_Pressure
            If ParameterData.PressureType = ParameterDataClass.PRESSTYPE_HEAD Then
                PressureChangeUnits = "Head "
                ' For head, the preferred unit string is used as it is; for pressure, the unit
                ' comes from the conversion call below.
                PressureUnitsSet = ParameterData.PreferredUnits(0)
                DefaultSizingFactorType = 0
            Else
                PressureChangeUnits = "Pressure "
                'The units conversion routine requires a pressure also, so feed it a number
                CnvToAbsPress(1.0#, ParameterData.PreferredUnits(6), absPress, PressureUnitsSet)
                DefaultSizingFactorType = 6
            End If

            Select Case SolutionData.PressureType
                Case SolutionDataClass.PRESS_ABS_CHANGE
                    .Text = PressureChangeUnits & Format(SolutionData.AbsPressure, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.PressureUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Relative Change)"
                Case SolutionDataClass.PRESS_REL_CHANGE
                    .Text = PressureChangeUnits & Format(SolutionData.RelPressure, "0.0#####E+00") & " Relative Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Absolute Change " & GetCustomDisplayUnit(DefaultSizingFactorType, PressureUnitsSet) & ")"
                Case SolutionDataClass.PRESS_ABS_OR_REL_CHANGE
                    .Text = PressureChangeUnits & Format(SolutionData.AbsPressure, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.PressureUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Or " & Format(SolutionData.RelPressure, "0.0#####E+00") & " Relative Change"
                Case SolutionDataClass.PRESS_ABS_AND_REL_CHANGE
                    .Text = PressureChangeUnits & Format(SolutionData.AbsPressure, "0.0#####E+00") & " " & GetCustomDisplayUnit(DefaultSizingFactorType, SolutionData.PressureUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "And " & Format(SolutionData.RelPressure, "0.0#####E+00") & " Relative Change"
            End Select
        End With

        'Units to display Enthalpy
        With FORMSolutionProgress.LBL_TemperatureEnthalpy
            Select Case SolutionData.TemperatureEnthalpyType
                Case SolutionDataClass.TE_ABS_CHANGE
                    ' The label is always headed "Enthalpy" with unit index 21. The relative-only
                    ' case shows PreferredUnits(21) in its "Not used" note.
                    .Text = "Enthalpy " & Format(SolutionData.AbsTemperatureEnthalpy, "0.0#####E+00") & " " & GetCustomDisplayUnit(21, SolutionData.TemperatureEnthalpyUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Relative Change)"
                Case SolutionDataClass.TE_REL_CHANGE
                    .Text = "Enthalpy " & Format(SolutionData.RelTemperatureEnthalpy, "0.0#####E+00") & " Relative Change"
                    .Text = .Text & vbCrLf & spaceString & "Not used (Absolute Change " & GetCustomDisplayUnit(21, ParameterData.PreferredUnits(21)) & ")"
                Case SolutionDataClass.TE_ABS_OR_REL_CHANGE
                    .Text = "Enthalpy " & Format(SolutionData.AbsTemperatureEnthalpy, "0.0#####E+00") & " " & GetCustomDisplayUnit(21, SolutionData.TemperatureEnthalpyUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Or " & Format(SolutionData.RelTemperatureEnthalpy, "0.0#####E+00") & " Relative Change"
                Case SolutionDataClass.TE_ABS_AND_REL_CHANGE
                    .Text = "Enthalpy " & Format(SolutionData.AbsTemperatureEnthalpy, "0.0#####E+00") & " " & GetCustomDisplayUnit(21, SolutionData.TemperatureEnthalpyUnits) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "And " & Format(SolutionData.RelTemperatureEnthalpy, "0.0#####E+00") & " Relative Change"
            End Select
        End With

        'Units to display Concentration
        With FORMSolutionProgress.LBL_Concentration
            Select Case SolutionData.ConcentrationType
                Case SolutionDataClass.CONC_ABS_CHANGE
                    ' Concentration units are trimmed before lookup with index 22. Unlike the
                    ' other quantities, the relative-only case names no unit in its "Not Used"
                    ' note.
                    .Text = "Concentration " & Format(SolutionData.AbsConcentration, "0.0#####E+00") & " " & GetCustomDisplayUnit(22, SolutionData.ConcentrationUnits.Trim) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Not Used (Relative Change)"
                Case SolutionDataClass.CONC_REL_CHANGE
                    .Text = "Concentration " & Format(SolutionData.RelConcentration, "0.0#####E+00") & " Relative Change"
                    .Text = .Text & vbCrLf & spaceString & "Not Used (Absolute Change)"
                Case SolutionDataClass.CONC_ABS_OR_REL_CHANGE
                    .Text = "Concentration " & Format(SolutionData.AbsConcentration, "0.0#####E+00") & " " & GetCustomDisplayUnit(22, SolutionData.ConcentrationUnits.Trim) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "Or " & Format(SolutionData.RelConcentration, "0.0#####E+00") & " Relative Change"
                Case SolutionDataClass.CONC_ABS_AND_REL_CHANGE
                    .Text = "Concentration " & Format(SolutionData.AbsConcentration, "0.0#####E+00") & " " & GetCustomDisplayUnit(22, SolutionData.ConcentrationUnits.Trim) & " Absolute Change"
                    .Text = .Text & vbCrLf & spaceString & "And " & Format(SolutionData.RelConcentration, "0.0#####E+00") & " Relative Change"
            End Select
        End With

        ' The local reference serves only the optimization, iteration and relaxation fields.
        ' Setting it to Nothing afterwards releases just that reference; the method keeps writing
        ' through FORMSolutionProgress.
        mySolutionProgress_Form = FORMSolutionProgress
        'Number of calls to the solver
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Then
            mySolutionProgress_Form.LBL_Optimization.Text = "GSC Calls To Solver"
            mySolutionProgress_Form.TXT_Opt_Iter.Text = "1"
            mySolutionProgress_Form.TXT_Cost.Text = ""
            mySolutionProgress_Form.TXT_BestCost.Text = ""
        ElseIf IsAutomatedSizingUsedAny() Then
            mySolutionProgress_Form.LBL_Optimization.Text = "Sizing Calls To Solver"
            ' OptimizeLevel thresholds are cumulative: at 2 and above cost report units are set,
            ' at 3 and above the objective units are appended, and at 4 and above the method and
            ' objective rows are shown. Level 4 reads "Continuous" and higher levels read
            ' "Discrete".
            If OptimizationData.OptimizeLevel >= 4 Then
                mySolutionProgress_Form.TXT_Opt_Iter.Text = "1"
            End If
            mySolutionProgress_Form.TXT_Cost.Text = ""
            mySolutionProgress_Form.TXT_BestCost.Text = ""
            If OptimizationData.OptimizeLevel >= 2 Then
                SetUserCostReportUnits()
            End If
            'Append extra information to this label
            If OptimizationData.OptimizeLevel >= 3 Then
                Select Case OptimizationData.ObjectiveCategory
                    Case Optimization_Mod.optobjCategoryEnum.optobjCatMonetary
                        ' Both categories show the same UserCostUnits; only the label wording
                        ' differs.
                        tString = " (Objective Cost Units - " + GetCustomDisplayUnit(Optimization_Mod.CostSettings.UserCostUnits) + ")"
                    Case Optimization_Mod.optobjCategoryEnum.optobjCatEngineering
                        tString = " (Objective Units - " + GetCustomDisplayUnit(Optimization_Mod.CostSettings.UserCostUnits) + ")"
                End Select
                mySolutionProgress_Form.LBL_Optimization.Text = mySolutionProgress_Form.LBL_Optimization.Text + tString
            End If
            If OptimizationData.OptimizeLevel >= 4 Then
                mySolutionProgress_Form.LBL_OptMethodHeader.Visible = True
                mySolutionProgress_Form.LBL_OptObjHeader.Visible = True
                mySolutionProgress_Form.LBL_OptMethod.Visible = True
                mySolutionProgress_Form.LBL_OptObj.Visible = True
                'Write out the method
                If OptimizationData.OptimizeLevel = 4 Then
                    tString = "Continuous"
                Else
                    tString = "Discrete"
                End If
                'Write out the include objective costs
                tString = tString + " - Objective Costs Include "
                ' With no objective cost types the text reads, for example, "Continuous -
                ' Objective Costs Include None".
                If OptimizationData.NumObjectiveCostTypes > 0 Then
                    ' IsFirstCostType is True only before the first name, so no comma goes before it.
                    ' Types A, B, C read "A, B, C".
                    IsFirstCostType = True
                    For i = 1 To OptimizationData.NumObjectiveCostTypes
                        If Not IsFirstCostType Then
                            tString = tString + ", "
                        End If
                        IsFirstCostType = False
                        tString = tString + GetObjectiveCostTypeName(OptimizationData.ObjectiveCostType(i), False)
                    Next i
                Else
                    tString = tString + "None"
                End If
                mySolutionProgress_Form.LBL_OptObj.Text = tString
                mySolutionProgress_Form.LBL_OptMethod.Text = GetOptimizationMethodText(OptimizationData.Method, False)
                ' For GA-type methods the population comes from GACtrlData(2). The generation
                ' count from GACtrlData(3) is appended only when GACtrlData(5), rounded by
                ' NearLong, is zero or less.
                If IsGATypeMethod() Then
                    mySolutionProgress_Form.LBL_OptMethod.Text = mySolutionProgress_Form.LBL_OptMethod.Text + " - Population = " + ToSTR(OptimizationData.GACtrlData(2).ParamVal)
                    If NearLong(OptimizationData.GACtrlData(5).ParamVal, True) <= 0 Then
                        mySolutionProgress_Form.LBL_OptMethod.Text = mySolutionProgress_Form.LBL_OptMethod.Text + ", Generations = " + ToSTR(NearLong(OptimizationData.GACtrlData(3).ParamVal, True))
                    End If
                End If
            Else
                ' Sizing below level 4 hides all four method and objective rows, so values left
                ' over from an earlier run are not shown.
                mySolutionProgress_Form.LBL_OptMethodHeader.Visible = False
                mySolutionProgress_Form.LBL_OptObjHeader.Visible = False
                mySolutionProgress_Form.LBL_OptMethod.Visible = False
                mySolutionProgress_Form.LBL_OptObj.Visible = False
            End If
        End If

        mySolutionProgress_Form.LBL_MaxIter.Text = ToSTR(maxIter)

        ' Automatic relaxation shows only the word; otherwise the current FlowRelax and
        ' PressureRelax values are printed.
        If SolutionData.RelaxationType = SolutionDataClass.RELAXATION_AUTOMATIC Then
            mySolutionProgress_Form.LBL_Relaxation.Text = "Automatic"
        Else
            mySolutionProgress_Form.LBL_Relaxation.Text = "Flow Rate = " & ToSTR(FlowRelax) & ", Pressure = " & ToSTR(PressureRelax)
        End If
        mySolutionProgress_Form = Nothing

        With FORMSolutionProgress.LBL_Solution
            Select Case SolutionData.SolutionMethod
                Case SolutionDataClass.METHOD_MACH_INCREMENT_MARCH
                    .Text = "Mach Number March - Increment = " & ToSTR(SolutionData.MachSize)
                Case SolutionDataClass.METHOD_LENGTH_INCREMENT_MARCH
                    ' When SegmentLength is 0 the increment is printed without a unit; otherwise
                    ' it carries the length unit from SolutionData.LengthSegmentUnits.
                    If SegmentLength = 0.0# Then
                        .Text = "Length March - Increment = " & ToSTR(SolutionData.LengthSegments)
                    Else
                        .Text = "Length March - Increment = " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(0, SolutionData.LengthSegmentUnits.Trim)
                    End If
                Case SolutionDataClass.METHOD_MACH_WITH_LENGTH_LIMIT
                    .Text = "Mach Number March With Length Limit - Mach # Increment = " & ToSTR(SolutionData.MachSize)
                    If SegmentLength = 0.0# Then
                        .Text = .Text & ", Length Limit = " & ToSTR(SolutionData.LengthSegments)
                    Else
                        .Text = .Text & ", Length Limit = " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(0, SolutionData.LengthSegmentUnits.Trim)
                    End If
                Case SolutionDataClass.METHOD_LENGTH_WITH_MACH_LIMIT
                    If SegmentLength = 0.0# Then
                        .Text = "Length March With Mach # Limit - Length Increment = " & ToSTR(SolutionData.LengthSegments)
                    Else
                        .Text = "Length March With Mach # Limit - Length Increment = " & ToSTR(SolutionData.LengthSegments) & " " & GetCustomDisplayUnit(0, SolutionData.LengthSegmentUnits.Trim)
                    End If
                    ' For this method the Mach number value is appended after the length text, as
                    ' a limit rather than an increment.
                    .Text = .Text & ", Mach Limit = " & ToSTR(SolutionData.MachSize)
                Case SolutionDataClass.METHOD_LUMPED_ADIABATIC
                    .Text = "Lumped Adiabatic"
                Case SolutionDataClass.METHOD_LUMPED_ISOTHERMAL
                    ' The isothermal temperature is shown with unit index 7 and the trimmed
                    ' temperature unit string.
                    .Text = "Lumped Isothermal - Temperature = " & ToSTR(SolutionData.IsothermalTemperature) & " " & GetCustomDisplayUnit(7, SolutionData.IsothermalTemperatureUnits.Trim)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Sets FlowJct for each junction from 1 to MaxJctIndex to the fixed flow its own input implies
    ''' before the solver iterates. Junction types or settings that no branch handles keep their
    ''' previous FlowJct.
    ''' </summary>
    Private Sub ResetJctFlows()

        Dim JctNum As Integer
        For JctNum = 1 To MaxJctIndex
            ' After the type-specific Select, isolated junctions and user-closed or solver-closed
            ' junctions of any type are forced to zero. That zero overrides every flow set in the
            ' cases below.
            Select Case JctObj(JctNum).JctType
                Case JunctionTypeEnum.CONTROL_VALVE
                    With JctObj(JctNum).JControlValve
                        Select Case .ValveType
                            ' Only flow-rate control valves get a flow here: a volume control
                            ' value is converted with Convert_To_CFS, anything else with
                            ' Convert_To_lbm_s, and missing units give 0. The closed-state test
                            ' runs after the conversion, so a closed valve ends at 0 whatever its
                            ' ControlValue.
                            Case CONTROL_VALVE_FLOW_RATE
                                If UnitsExist(.ControlUnits) Then
                                    If .ControlType = CONTROL_VOLUME_FLOW Then
                                        JctObj(JctNum).FlowJct = .ControlValue * Convert_To_CFS(.ControlUnits)
                                    Else
                                        JctObj(JctNum).FlowJct = .ControlValue * Convert_To_lbm_s(.ControlUnits, -1, JctNum)
                                    End If
                                Else
                                    JctObj(JctNum).FlowJct = 0.0#
                                End If
                                'Set Flow = 0.0# if the valve is closed
                                If .ValveState = CONTROL_VALVE_STATE_CLOSED Then
                                    JctObj(JctNum).FlowJct = 0.0#
                                End If
                        End Select
                        'Use the high flow override function as the control if in override mode due to high flow.
                        If .OverrideState = cvoverrideStateEnum.cvoverrideStateOverrideActive Then
                            If .OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighFlow Then
                                JctObj(JctNum).FlowJct = .OverrideControlSolver
                            End If
                        End If
                    End With


                Case JunctionTypeEnum.FLOW_KNOWN 'Assigned Flow Rate
                    With JctObj(JctNum).JFlowKnown
                        ' Without flow units FlowJct becomes 0 for every FlowType. With units,
                        ' only FLOW_ASSIGNED sets a value, and any other type leaves the previous
                        ' FlowJct. For example, an assigned Flow of 2 with a conversion factor of
                        ' 1 and the positive-out position stores -2.
                        If UnitsExist(.FlowUnits) Then
                            If .FlowType = FLOW_ASSIGNED Then
                                JctObj(JctNum).FlowJct = .Flow * Convert_To_lbm_s(.FlowUnits, -1, JctNum)
                            End If
                            ' Flows with the positive-out position are stored negated. This is
                            ' applied only when FlowType is FLOW_ASSIGNED.
                            If .FlowType = FLOW_ASSIGNED And .Position = FLOW_POSITIVE_OUT Then
                                JctObj(JctNum).FlowJct = -JctObj(JctNum).FlowJct
                            End If
                        Else
                            JctObj(JctNum).FlowJct = 0.0#
                        End If
                    End With

                Case JunctionTypeEnum.PUMP 'Pump
                    With JctObj(JctNum).JPump
                        ' Each of the first four pump tests also requires DesignFlowHeadUnits, so
                        ' a pump of those types without them falls through to the later tests.
                        ' Fixed-head and fixed-gain flows are multiplied by the parallel pump
                        ' count: a design value of 3 with a factor of 1 and 2 pumps gives 6.
                        If .PumpType = PUMP_CONSTANTHEAD And UnitsExist(.DesignFlowHeadUnits) Then
                            JctObj(JctNum).FlowJct = .DesignFlowHead * Convert_To_CFS(.DesignFlowHeadUnits) * .NumberParallelPumps
                        ElseIf .PumpType = PUMP_CONSTANTPRESSUREGAIN And UnitsExist(.DesignFlowHeadUnits) Then
                            JctObj(JctNum).FlowJct = .DesignFlowHead * Convert_To_lbm_s(.DesignFlowHeadUnits, -1, JctNum) * .NumberParallelPumps
                        ElseIf .PumpType = PUMP_CONSTANTPRESSURERATIO And UnitsExist(.DesignFlowHeadUnits) Then
                            'Flows are set from the solution
                        ElseIf .PumpType = PUMP_CENTRIFUGAL And UnitsExist(.DesignFlowHeadUnits) Then
                            'Flows are set from the solution
                        ElseIf .PumpType = 5 Then
                        ' Pump types 5 and 6 leave FlowJct unchanged.
                        ElseIf .PumpType = 6 Then
                        ElseIf UnitsExist(.PressureUnits) And UnitsExist(.FlowUnits) Then
                            If .IsControlDischargePressurePump Or .IsControlSuctionPressurePump Then
                                'Flows are set when pump is solved
                            ElseIf .IsControlFlowPump Then
                                ' A mass-flow control pump takes PumpControlFlow as it is. An
                                ' actual-volume control pump multiplies CompressorControlFlowVol
                                ' by the first output static density, or by a fixed factor when
                                ' that density is not positive.
                                If .ControlType = COMP_CONTROL_FLOW_MASS Then
                                    JctObj(JctNum).FlowJct = .PumpControlFlow
                                ElseIf .ControlType = COMP_CONTROL_FLOW_ACTUAL_VOL Then
                                    If .OutputRhoStatic(1) > 0.0# Then
                                        JctObj(JctNum).FlowJct = .OutputRhoStatic(1) * .CompressorControlFlowVol
                                    Else   'Assume an approximate flow if conditions are incomplete
                                        JctObj(JctNum).FlowJct = 0.07 * .CompressorControlFlowVol
                                    End If
                                End If
                            End If
                        End If
                    End With

            End Select

            'Set flow out of an isolated component to zero
            If JctObj(JctNum).ModelStatus = MODEL_STATUS_ISOLATED Then
                JctObj(JctNum).FlowJct = 0.0#
            ElseIf JctObj(JctNum).ModelStatus = MODEL_STATUS_USER_CLOSED Or JctObj(JctNum).ModelStatus = MODEL_STATUS_SOLVER_CLOSED Then
                'Set flow out of a closed block valve in the simulator to zero
                JctObj(JctNum).FlowJct = 0.0#
            End If

        Next JctNum


    End Sub
End Module
