' Converts one heat-exchanger junction setting, chosen by a JncParamPos value, into tab-prefixed
' text cells and appends them to a caller-supplied StringBuilder, one call per parameter column.
' Every cell starts with vbTab, so repeated calls for successive ParamNum values build a single
' tab-separated row. Value-with-unit settings take two cells, a number and a trimmed unit label.
' When the unit is missing or the option does not apply, they write empty tabs so the same column
' count is kept. Text for the transient-related positions is written only while
' ComponentData.ShowTransientFeatures is set, and those positions add no cell otherwise.
Option Strict Off
Option Explicit On

Partial Friend Class HeatExchanger
    'Data for HX model
    'Calculated, target
    'Curvefit Data for Curvefits
    'Used for HEATXS
    'for second loop on heatxchang only
    ' Output Variables

    'Heat Exchanger Area
    'Optimization Flags
    ' For Junctions
    'For EVERYTHING

    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)
        ' In EXE_Mode any runtime error, such as an out-of-range array index, skips to the next
        ' statement, so the row gets a missing or partial cell instead of stopping the export.
        ' Outside EXE_Mode the error reaches the caller.
        If EXE_Mode Then On Error Resume Next
        Dim M As Integer
        ' VB Case blocks do not fall through, so exactly one branch runs per call, and a ParamNum
        ' with no matching Case appends nothing.
        Select Case ParamNum

            ' Writes one label cell for the three named loss models. Any other LossType, including
            ' lossModelHexTubes, appends nothing here.
            Case JunctionCommon.JncParamPos.HT_TYPE_OF_LOSS
                If LossType = lossModelEnum.lossModelKConstant Then
                    ClipSB.Append(vbTab & "K Factor")
                ElseIf LossType = lossModelEnum.lossModelKVariable Then
                    ClipSB.Append(vbTab & "K Variable")
                ElseIf LossType = lossModelEnum.lossModelPolynomial Then
                    ClipSB.Append(vbTab & "Resistance Curve")
                End If

            Case JunctionCommon.JncParamPos.HT_USER_LOSS
                Select Case LossType
                    Case lossModelEnum.lossModelKConstant
                        ' A zero or negative K value is shown as an empty cell rather than a
                        ' number, though the cell itself is still emitted.
                        If mvarUserLossValue > 0 Then
                            ClipSB.Append(vbTab & CommonStrings.ToSTR(mvarUserLossValue))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    ' Every non-constant model shows the fixed word instead of a number, because
                    ' its loss comes from a curve rather than a single K.
                    Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial, lossModelEnum.lossModelHexTubes
                        ClipSB.Append(vbTab & "Variable")
                End Select
            ' Always four cells for the handled loss types: flow label, flow unit, loss label and
            ' loss unit. For example, a K-variable model keyed on Reynolds number gives "Reynolds
            ' No.", "None", "K", "None".
            Case JunctionCommon.JncParamPos.HT_FLOW_TYPE_OR_PRESS_LOSS
                Select Case LossType
                    ' Option Strict Off lets the LossTypeEnum.kOff value be compared with LossType
                    ' next to lossModelEnum values by their numeric values. These types get four
                    ' empty cells to hold the column layout.
                    Case GlobalDeclarations.LossTypeEnum.kOff, lossModelEnum.lossModelKConstant, lossModelEnum.lossModelHexTubes
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                    Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial
                        ' The flow unit index FlowUnits is read against the unit category that
                        ' matches FlowType, so the same index yields a volumetric, mass or
                        ' velocity label. A FlowType outside these four appends no flow cells,
                        ' leaving only the loss cells.
                        If FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW Then
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(VOLFLOWRATE_UNITS, FlowUnits).Trim)
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(MASSFLOWRATE_UNITS, FlowUnits).Trim)
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VELOCITY Then
                            ClipSB.Append(vbTab & "Velocity")
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(VELOCITY_UNITS, FlowUnits).Trim)
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_REYNOLDS Then
                            ' A Reynolds number is dimensionless, so the literal "None" fills the
                            ' unit cell in place of a unit lookup.
                            ClipSB.Append(vbTab & "Reynolds No." & vbTab & "None")
                        End If
                        ' For the polynomial model the loss axis unit depends on PressureType.
                        ' Head loss is a length and takes LENGTH_UNITS, and any other setting
                        ' takes PRESSURE_UNITS.
                        If LossType = lossModelEnum.lossModelKVariable Then
                            ClipSB.Append(vbTab & "K" & vbTab & "None")
                        ElseIf LossType = lossModelEnum.lossModelPolynomial Then
                            If PressureType = GlobalDeclarations.PressType.HeadLoss Then
                                ClipSB.Append(vbTab & "Head Loss")
                                ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(LENGTH_UNITS, PressureUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & "Pressure Loss")
                                ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(PRESSURE_UNITS, PressureUnits).Trim)
                            End If
                        End If
                End Select

            ' Always five cells for the handled loss types, matching the five constants the loop
            ' below can show.
            Case JunctionCommon.JncParamPos.HT_CURVE_FIT_TYPE
                Select Case LossType
                    ' Loss types with no curve get five empty cells so the following columns stay
                    ' aligned.
                    Case GlobalDeclarations.LossTypeEnum.kOff, lossModelEnum.lossModelKConstant, lossModelEnum.lossModelHexTubes
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                    Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial
                        ' The literal -2 is handled the same as Polynomial1. Because Or is not
                        ' short-circuiting, both comparisons are always evaluated.
                        If CurveFitType = GlobalDeclarations.CurveFitEnum.Polynomial1 Or CurveFitType = -2 Then
                            For M = 0 To 4
                                ' NumCurveFitConsts is a count, and missing constants are padded
                                ' with zero. With NumCurveFitConsts = 2 the cells are c0, c1, 0, 0,
                                ' 0.
                                If M < NumCurveFitConsts Then
                                    ClipSB.Append(vbTab & CommonStrings.ToSTR(mvarCurveFitConstant(M)))
                                Else
                                    ClipSB.Append(vbTab & CommonStrings.ToSTR(0))
                                End If
                            Next M
                        ElseIf CurveFitType = GlobalDeclarations.CurveFitEnum.Tabular1 Then
                            ' Tabular data has no constants to list, so each of the five cells
                            ' holds the same marker text. A curve-fit type that is neither
                            ' polynomial nor tabular appends no cells.
                            For M = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next M
                        End If
                End Select
            ' The label text comes from Junction_Mod.HeatExchTypeText, keyed by the HexType value.
            Case JunctionCommon.JncParamPos.HT_TYPE_OF_HEAT_EXCH
                ClipSB.Append(vbTab & Junction_Mod.HeatExchTypeText(HexType))
            Case JunctionCommon.JncParamPos.HT_HEAT_TRANS_RATE
                ' Only Type1 shows a heat rate. Every other type, and Type1 with no stored units,
                ' writes two empty cells.
                If HexType = GlobalDeclarations.HexEnum.Type1_ExtBoiling_GapControlled Then
                    If CommonStrings.UnitsExist(HeatRateUnits) Then
                        ClipSB.Append(vbTab & CommonStrings.ToSTR(HeatRate))
                        ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(HEATRATE_UNITS, HeatRateUnits).Trim)
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_AMB_TEMP
                Select Case HexType
                    ' For Type8 and Type9 this column reuses HeatRate and HeatRateUnits, reading
                    ' the unit label under TEMPERATURE_UNITS. All other types get two empty cells.
                    Case GlobalDeclarations.HexEnum.Type8_HeatingGaseous2_IncBoiling, GlobalDeclarations.HexEnum.Type9_CoolingGase_IncB_IncCondens
                        If CommonStrings.UnitsExist(HeatRateUnits) Then
                            ClipSB.Append(vbTab & CommonStrings.ToSTR(HeatRate))
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(TEMPERATURE_UNITS, HeatRateUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & vbTab)
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab)
                End Select
            Case JunctionCommon.JncParamPos.HT_FLOW_RATE
                ' The same pattern runs through the second-loop cells below. The value and its
                ' unit are written only when CommonStrings.UnitsExist accepts the stored unit
                ' field, otherwise two blank cells keep the pair width.
                If CommonStrings.UnitsExist(SecondFlowRateUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondFlowRate))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(MASSFLOWRATE_UNITS, SecondFlowRateUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_SPECIFIC_HEAT
                If CommonStrings.UnitsExist(SecondSpecificHeatUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondSpecificHeat))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(SPECIFICHEAT_UNITS, SecondSpecificHeatUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_INLET_TEMP
                If CommonStrings.UnitsExist(SecondInletTempUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondInletTemp))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(TEMPERATURE_UNITS, SecondInletTempUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_SURFACE_AREA
                If CommonStrings.UnitsExist(SecondAreaUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondArea))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(AREA_UNITS, SecondAreaUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            ' Two cells, whose content depends on how the overall U coefficient is obtained.
            Case JunctionCommon.JncParamPos.HT_GEOM_CONVECT_FACTOR
                Select Case OverallUCalculationMode
                    ' A constant coefficient shows the stored value in CONDUCTIVITY_UNITS, subject
                    ' to the same unit check as the other value cells.
                    Case OverallUMode.Constant
                        If CommonStrings.UnitsExist(SecondConvCoefficientUnits) Then
                            ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondConvCoefficient))
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(CONDUCTIVITY_UNITS, SecondConvCoefficientUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & vbTab)
                        End If
                    Case OverallUMode.VaryWithFlow
                        ' With flow-dependent U, HexType values 1 through 6 and 9 show "Variable"
                        ' and "N/A" instead of a number. Other types, such as Type7 or Type8, fall
                        ' back to the stored value and unit.
                        If HexType = GlobalDeclarations.HexEnum.Type1_ExtBoiling_GapControlled OrElse HexType = GlobalDeclarations.HexEnum.Type2_Mach10_to_1_heating OrElse HexType = GlobalDeclarations.HexEnum.Type3_Mach10_to_1_cooling OrElse HexType = GlobalDeclarations.HexEnum.Type4_Mach5_to_1_heating OrElse HexType = GlobalDeclarations.HexEnum.Type5_Mach5_to_1_cooling OrElse HexType = GlobalDeclarations.HexEnum.Type6_Mach1_to_5_heating OrElse HexType = GlobalDeclarations.HexEnum.Type9_CoolingGase_IncB_IncCondens Then
                            ClipSB.Append(vbTab & "Variable")
                            ClipSB.Append(vbTab & "N/A")
                        Else
                            If CommonStrings.UnitsExist(SecondConvCoefficientUnits) Then
                                ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondConvCoefficient))
                                ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(CONDUCTIVITY_UNITS, SecondConvCoefficientUnits).Trim)
                            Else
                                ClipSB.Append(vbTab & vbTab)
                            End If
                        End If
                    ' An estimated U has no user value to show, so both cells stay empty. The Case
                    ' Else below does the same for any unlisted mode.
                    Case OverallUMode.Estimated
                        ClipSB.Append(vbTab & vbTab)
                    Case Else
                        ClipSB.Append(vbTab & vbTab) 'default
                End Select
            ' One cell only, because the design factor is written without a unit.
            Case JunctionCommon.JncParamPos.HT_SAFETY_FACTOR
                ClipSB.Append(vbTab & CommonStrings.ToSTR(DesignFactorHeatTransfer))
            ' Two cells. The pipe-based choices write a label plus an empty unit cell through the
            ' trailing tab, and the two value-based choices write number and area unit. Any other
            ' mvarBaseAreaType appends nothing.
            Case JunctionCommon.JncParamPos.HT_UPSTREAM_AREA
                Select Case mvarBaseAreaType
                    Case GlobalDeclarations.ReturnAreaOptionEnum.UpPipe
                        ClipSB.Append(vbTab & "Upstream Pipe" & vbTab)
                    Case GlobalDeclarations.ReturnAreaOptionEnum.DnPipe
                        ClipSB.Append(vbTab & "Downstream Pipe" & vbTab)
                    Case GlobalDeclarations.ReturnAreaOptionEnum.UserConstantArea
                        ClipSB.Append(vbTab & CommonStrings.ToSTR(mvarBaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(AREA_UNITS, mvarBaseAreaUnits).Trim)
                    ' NoReturn is formatted the same way as a user constant area, from
                    ' mvarBaseAreaValue and mvarBaseAreaUnits.
                    Case GlobalDeclarations.ReturnAreaOptionEnum.NoReturn
                        ClipSB.Append(vbTab & CommonStrings.ToSTR(mvarBaseAreaValue) & vbTab & Units_Mod.GetCustomDisplayUnit(AREA_UNITS, mvarBaseAreaUnits).Trim)
                End Select
            Case JunctionCommon.JncParamPos.HT_OPTIMIZATION_FLAG_RUN
                ' Only the literal flag values 5, 3 and 2 have labels. Any other value, such as 0
                ' or 1, is reported as "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            ' These positions and the three above HT_AUX_HEAT_EXCHNAGER_HEAT_SINK_TEMP_INDEX each
            ' have an empty Case body, so each appends nothing to ClipSB.
            Case JunctionCommon.JncParamPos.HT_SOLUTION_METHOD
            Case JunctionCommon.JncParamPos.HT_HEAT_LOSS
            Case JunctionCommon.JncParamPos.HT_CHANNEL_PRESENCE
            Case JunctionCommon.JncParamPos.HT_CHANNEL_AREA
            Case JunctionCommon.JncParamPos.HT_CHANNEL_SURF_AREA
            Case JunctionCommon.JncParamPos.HT_CONVECT_COEFF
            Case JunctionCommon.JncParamPos.HT_RESISTANCE
            Case JunctionCommon.JncParamPos.HT_HYDRAULIC_DIAMETER
            Case JunctionCommon.JncParamPos.HT_SPECIFIC_POWER
            Case JunctionCommon.JncParamPos.HT_SCALE_FACTOR
            Case JunctionCommon.JncParamPos.HT_AUX_HEAT_EXCHNAGER_HEAT_SINK_TEMP_INDEX
                Select Case HexType
                    ' HexType is compared with the literal 10. A match shows HeatRate with a
                    ' TEMPERATURE_UNITS label, and any other type gives two blank cells.
                    Case 10
                        If CommonStrings.UnitsExist(HeatRateUnits) Then
                            ClipSB.Append(vbTab & CommonStrings.ToSTR(HeatRate))
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(TEMPERATURE_UNITS, HeatRateUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & vbTab)
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab)
                End Select
            Case JunctionCommon.JncParamPos.HT_BASE_TEST_CASE_INDEX_IF_THERE
                Select Case HexType
                    ' Same pattern as the previous position, but for the literal HexType 11. The
                    ' unit label is looked up under the literal category 21 rather than a named
                    ' constant.
                    Case 11
                        If CommonStrings.UnitsExist(HeatRateUnits) Then
                            ClipSB.Append(vbTab & CommonStrings.ToSTR(HeatRate))
                            ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(21, HeatRateUnits).Trim)
                        Else
                            ClipSB.Append(vbTab & vbTab)
                        End If
                    Case Else
                        ClipSB.Append(vbTab & vbTab)
                End Select
            Case JunctionCommon.JncParamPos.HT_INITIAL_ATMOS_PRES_CHANGE
                ' Only Type12 writes "Yes". Every other type writes one empty cell, never "No".
                If HexType = GlobalDeclarations.HexEnum.Type12_Perforated_Shell Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab)
                End If
            ' This position and the next have empty Case bodies and append nothing.
            Case JunctionCommon.JncParamPos.HT_INITIAL_ATMOS_PRES
            Case JunctionCommon.JncParamPos.HT_BASE_ATMOS_PRES_INDEX
            ' Two cells for the handled density options, a label or value followed by a unit cell.
            ' An unlisted RefDensityType appends nothing.
            Case JunctionCommon.JncParamPos.HT_REFERENCE_DENSITY
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ' Unlike the other value cells, the number is formatted with ToString
                        ' instead of CommonStrings.ToSTR, and the unit text is appended without
                        ' Trim.
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString() & vbTab & Units_Mod.GetCustomDisplayUnit(DENSITY_UNITS, RefDensityUserUnits))
                End Select
            ' Reads whether the Y data of the first transient set (index 0) varies, checking
            ' element 1 of its YDataVaries array.
            Case JunctionCommon.JncParamPos.HT_ATMOS_HEATTRANS_VARY
                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            ' Same test as the previous position, applied to the second transient set (index 1).
            Case JunctionCommon.JncParamPos.HT_CONVECT_COEFF_VARY
                If ComponentData.ShowTransientFeatures Then
                    If mvarTransientData(1).YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case JunctionCommon.JncParamPos.HT_PERCENT_VALUES 'PercentDependentValues
                If ComponentData.ShowTransientFeatures Then
                    ' Any PctDependentValues other than Percent_Values is reported as "No".
                    If PctDependentValues = GlobalDeclarations.TDependentPercentEnum.Percent_Values Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case JunctionCommon.JncParamPos.HT_SPECIAL_CONDITION
                If ComponentData.ShowTransientFeatures Then
                    Select Case TransientSpecialCondition
                        Case GlobalDeclarations.TSpecialConditionEnum.NoSpecialCondition
                            ClipSB.Append(vbTab & "None")
                        Case GlobalDeclarations.TSpecialConditionEnum.IgnoreTransient
                            ClipSB.Append(vbTab & "Ignore Transient")
                        ' Any other special-condition value appends nothing, so the row gets no
                        ' cell for this position even with transient features shown.
                        Case Else
                    End Select
                End If
            Case JunctionCommon.JncParamPos.HT_REPEAT_TRANS
                If ComponentData.ShowTransientFeatures Then
                    ' Only the first element of mvarRepeatTransient is checked. Any value other
                    ' than Repeat_No counts as repeating.
                    If mvarRepeatTransient(0) <> GlobalDeclarations.TransientRepeatType.Repeat_No Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case JunctionCommon.JncParamPos.HT_ABSOLUTE_TIME_FLAG
                If ComponentData.ShowTransientFeatures Then
                    ' An exact equality test against TRANS_INIT_TIME. Any other AbsoluteTime
                    ' value, however close, is reported as "Event".
                    If AbsoluteTime = TRANS_INIT_TIME Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If
            Case JunctionCommon.JncParamPos.HT_ABS_VALUE_OF_EVENT1
                If ComponentData.ShowTransientFeatures Then
                    ' A non-negative first event parameter counts as existing. For example, 0
                    ' gives "Exists" and -1 gives "Does Not Exist".
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case JunctionCommon.JncParamPos.HT_TIME_DEP_VOLUMES
                If ComponentData.ShowTransientFeatures Then
                    ' Same sign test, applied to the second event parameter (index 1).
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            ' One label cell. Any mode outside the three named ones is written as "None".
            Case JunctionCommon.JncParamPos.HT_OVERALL_U_MODE
                If OverallUCalculationMode = OverallUMode.Constant Then
                    ClipSB.Append(vbTab & "Constant")
                ElseIf OverallUCalculationMode = OverallUMode.VaryWithFlow Then
                    ClipSB.Append(vbTab & "Variable Vs Flow")
                ElseIf OverallUCalculationMode = OverallUMode.Estimated Then
                    ClipSB.Append(vbTab & "Estimated")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            Case JunctionCommon.JncParamPos.HT_METAL_CONDUCTIVITY
                ' The metal wall cells follow the two-cell value-and-unit pattern, with
                ' conductivity read under CONDUCTIVITY_UNITS and thickness under LENGTH_UNITS.
                If CommonStrings.UnitsExist(MetalConductivityUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(MetalConductivity))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(CONDUCTIVITY_UNITS, MetalConductivityUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_METAL_THICKNESS
                If CommonStrings.UnitsExist(MetalThicknessUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(MetalThickness))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(LENGTH_UNITS, MetalThicknessUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_CONVECT_COEFF_REF_FLOW
                ' These reference-condition values are shown whatever OverallUCalculationMode is
                ' set to. Only the unit check decides whether the value or two blanks are written.
                If CommonStrings.UnitsExist(ConvectionCoeffUnits_Ref) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(ConvectionCoeff_Ref))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(CONDUCTIVITY_UNITS, ConvectionCoeffUnits_Ref).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_REF_MASS_FLOW
                If CommonStrings.UnitsExist(MassFlowUnits_Ref) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(MassFlow_Ref))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(MASSFLOWRATE_UNITS, MassFlowUnits_Ref).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_REF_DYNAMIC_VISC
                If CommonStrings.UnitsExist(DynamicViscosityUnits_Ref) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(DynamicViscosity_Ref))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(VISCOSITY_UNITS, DynamicViscosityUnits_Ref).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case JunctionCommon.JncParamPos.HT_NUSSELT_NO_REYNOLD_RATIO
                ' The exponent has no unit, so it takes one cell. Zero or a negative exponent
                ' leaves that cell empty.
                If ReynoldsRatioExponent > 0 Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(ReynoldsRatioExponent))
                Else
                    ClipSB.Append(vbTab)
                End If
            ' Uses the SecondConvectionCoefficient fields, which are separate from the
            ' SecondConvCoefficient pair used for the geometry and convection factor column.
            Case JunctionCommon.JncParamPos.HT_PRIM_SIDE_CONVECTION_COEFF
                If CommonStrings.UnitsExist(SecondConvectionCoefficientUnits) Then
                    ClipSB.Append(vbTab & CommonStrings.ToSTR(SecondConvectionCoefficient))
                    ClipSB.Append(vbTab & Units_Mod.GetCustomDisplayUnit(CONDUCTIVITY_UNITS, SecondConvectionCoefficientUnits).Trim)
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
        End Select
    End Sub
End Class
