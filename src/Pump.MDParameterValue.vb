' Turns one pump setting, picked by a model-data ID, into the value the property editor shows for
' this pump. GetMDParameterValue is the single entry point and switches on the ID. Most branches
' build a display string from the pump's fields. For settings that don't apply, such as the wrong
' pump type, category, no current configuration or transient features hidden, the string is "N/A"
' or "Undefined". Some curve and transient IDs instead return a Tuple of a summary string and a
' RawDataSet, and set that data set's column headers and curve type before handing it back. An ID
' that reaches no Return gives Nothing, so callers must accept a String, a Tuple or Nothing.
Option Strict Off
Option Explicit On

Imports ArrowUOM

Partial Friend Class Pump

#Region "Property Editor Interface"

#Region "GetMDParameterValue"
    ''' <summary>
    ''' Returns Object because the result type depends on the ID: usually a String, a Tuple(Of
    ''' String, RawDataSet) for table-backed curves and transient data, or Nothing. ParentJct is
    ''' only read for the NPSH reference elevation and for the suction/discharge pressure-control
    ''' checks. For NPSHRefElevation it is dereferenced directly, so passing Nothing there raises a
    ''' NullReferenceException. The method only reads pump fields, apart from rewriting headers and
    ''' curve type on the data sets it returns.
    ''' </summary>
    Public Function GetMDParameterValue(ParentJct As JunctionCommon, ModelDataID As Integer) As Object

        ' VB Select Case never falls through. Any ID that matches a Case with no statements, or a
        ' branch whose inner Select matches nothing, leaves this block without a Return. The
        ' function then ends and the caller receives Nothing.
        Select Case ModelDataID
            Case eModelDataIDs.Type
                ' An unlisted PumpType value matches none of these inner cases, so the Type ID
                ' then yields Nothing rather than a label.
                Select Case PumpType
                    Case PumpTypeEnum.PumpTypeCurve
                        Return "Comp./Fan Curve"
                    Case PumpTypeEnum.PumpTypeVolFlow
                        Return "Vol. Flow"
                    Case PumpTypeEnum.PumpTypeMassFlow
                        Return "Mass Flow"
                    Case PumpTypeEnum.PumpTypeFixedHeadRise
                        Return "Fixed Head Rise"
                    Case PumpTypeEnum.PumpTypeFixedPressureRise
                        Return "Fixed Pressure Rise"
                    Case PumpTypeEnum.PumpTypeFixedCompressionRatio
                        Return "Fixed Compresion Ratio"
                End Select
            Case eModelDataIDs.CurrentConfig
                ' Two conditions are checked because the configuration name only exists when
                ' PumpType is 0 and a configuration index is set. PumpType 0 with CurrentConfig 0
                ' or less reports "Undefined", and any other pump type reports "N/A".
                If PumpType = 0 And CurrentConfig > 0 Then
                    Dim str As String = mvarPumpConfig(CurrentConfig).ConfigName
                    ' A blank configuration name falls back to a numbered label, so CurrentConfig
                    ' = 2 with no name shows "Configuration 2".
                    If str = "" Then
                        str = "Configuration " & CurrentConfig
                    End If
                    Return str
                Else
                    If PumpType = 0 Then
                        Return "Undefined"
                    Else
                        Return "N/A"
                    End If
                End If
            ' ConfigName has no statements, like the other empty Cases below, so it returns
            ' Nothing to the editor.
            Case eModelDataIDs.ConfigName
            Case eModelDataIDs.DesignFlowHead
                ' The unit family comes from the pump type, so the same DesignFlowHead field is
                ' labelled in whichever flow family GetPumpTypeFlowUnitFamily picks for that type.
                ' In settling slurry mode the slurry flow text is appended straight after the unit
                ' with no separator.
                If UnitsExist(DesignFlowHeadUnits) Then
                    Return ToSTR(DesignFlowHead) & " " & Units_Mod.GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits.Trim) & If(SlurryMode() = slurrymodeEnum.slurrymodeSettling, Junction_Mod.SlurryFlowText(SlurryFlowType), "")
                ElseIf PumpType = PumpTypeEnum.PumpTypeFixedCompressionRatio Then
                    Return ToSTR(DesignFlowHead)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.Speed
                ' Speed is shown multiplied by 100, so a stored 0.85 is passed to ToSTR as 85. It
                ' is only shown for PumpType 0 with no control type; any controlled pump or other
                ' type shows "N/A".
                If PumpType = 0 And ControlType = PumpCtrlTypeEnum.None Then
                    Return ToSTR(Speed * 100)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.ControlIfExceeded
                ' The above/below choice only applies to pumps that control suction or discharge
                ' pressure, judged from the parent junction. Other pumps show "N/A". An unlisted
                ' ControlIfExceeded value returns Nothing.
                If IsControlDischargePressurePump(ParentJct) Or IsControlSuctionPressurePump(ParentJct) Then
                    Select Case ControlIfExceeded
                        Case eCtrlIfExceededType.eCIENone
                            Return "No"
                        Case eCtrlIfExceededType.eCIEAbove
                            Return "Above"
                        Case eCtrlIfExceededType.eCIEBelow
                            Return "Below"
                    End Select
                Else
                    Return "N/A"
                End If

            Case eModelDataIDs.ViscosityCorrection
                If ViscosityCorrection Then
                    Return "Yes"
                Else
                    Return "No"
                End If
            Case eModelDataIDs.InterstageBleedHead
            Case eModelDataIDs.ThermalPercentage
                ' ThermalPercentage is displayed in the Fraction unit family with its own stored
                ' unit. Unlike most branches, this one does not check UnitsExist first.
                Return ToSTR(ThermalPercentage) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Fraction, ThermalPercentageUnits)

            Case eModelDataIDs.SealDrag
                ' CurrentSealDrag is a 1-based index into the SealDrag and SealDragUnits arrays.
                ' Zero or negative means no seal drag is selected and shows "N/A", while a
                ' selection without valid units shows "Undefined".
                If CurrentSealDrag > 0 Then
                    If UnitsExist(SealDragUnits(CurrentSealDrag)) Then
                        Return SealDrag(CurrentSealDrag) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Energy, SealDragUnits(CurrentSealDrag).Trim)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.ShaftSize
                If UnitsExist(ShaftSizeUnits) Then
                    Return ToSTR(ShaftSize) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.InnerDiameter, ShaftSizeUnits.Trim)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.MaxMinImpellerDia
                If UnitsExist(MaxMinImpellerDiaUnits) Then
                    ' Both diameters share one unit, which is appended in parentheses after the
                    ' minimum, for example "Max = 10, Min = 8(unit)".
                    Return "Max = " & ToSTR(MaxImpellerDia) & ", Min = " & ToSTR(MinImpellerDia) & "(" & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.InnerDiameter, MaxMinImpellerDiaUnits.Trim) & ")"
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.RefDensityType
                ' Only the user-specified reference density carries a value and unit. The two
                ' fixed choices are plain labels, and an unlisted type returns Nothing.
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case refdensityEnum.UserSpecified
                        Return Me.RefDensityUserValue.ToString & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Density, RefDensityUserUnits)
                End Select
            Case eModelDataIDs.OptimizeFlag
                ' The flag is compared against three known values. Anything else, including an
                ' unset flag, is reported as "None".
                If mvarOptimizeFlag = PumpOptimizeFlagEnum.eOPTFlagSized Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = PumpOptimizeFlagEnum.eOPTFlagCostInSizing Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = PumpOptimizeFlagEnum.eOPTFlagCostReportOnly Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If
            Case eModelDataIDs.PumpListName
                ' The pump list name is only meaningful when the pump is being sized from a list,
                ' so every other optimize flag shows "N/A".
                If mvarOptimizeFlag = PumpOptimizeFlagEnum.eOPTFlagSized Then
                    Return PumpListName
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.Constraints
                ' Constraint names are stored 1-based up to mvarNumConstraints and joined with ",
                ' ". With three names the result is "first, second, third", and zero constraints
                ' shows "None".
                If mvarNumConstraints = 0 Then
                    Return "None"
                Else
                    Dim tempStr As String = ""
                    For PumpModCounter As Integer = 1 To mvarNumConstraints
                        If PumpModCounter > 1 Then
                            tempStr = tempStr + ", "
                        End If
                        tempStr = tempStr & mvarConstraintName(PumpModCounter)
                    Next
                    Return tempStr
                End If
            Case eModelDataIDs.FlowPressureType
                ' Builds a two-line summary, "Flow: ..." then "Pressure: ...". Each line names the
                ' quantity and its display unit in the family that matches the flow or pressure
                ' type. If FlowType or PressureType is neither listed value, that line keeps only
                ' its prefix.
                If PumpType = 0 Then
                    Dim tempStr As String = "Flow: "
                    If FlowType = FlowTypeEnum.TYPE_VOLFLOW Then
                        tempStr = tempStr & "Vol. Flow Rate" & ", " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.QLiq, FlowUnits.Trim)
                    ElseIf FlowType = FlowTypeEnum.TYPE_MASSFLOW Then
                        tempStr = tempStr & "Mass Flow Rate" & ", " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.MassFlowGeneric, FlowUnits.Trim)
                    End If
                    tempStr = tempStr & vbNewLine & "Pressure: "
                    If PressureType = PressureTypeEnum.TYPE_HGL Then
                        tempStr = tempStr & "Head Rise" & ", " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PressureUnits.Trim)
                    ElseIf PressureType = PressureTypeEnum.TYPE_PRESSURE Then
                        tempStr = tempStr & "Pressure Rise" & ", " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.PressureDifference, PressureUnits.Trim)
                    End If
                    Return tempStr
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.CurveFitConsts
                ' The curve-fit summaries need PumpType 0 and a valid configuration, because the
                ' fit data lives in mvarPumpConfig(CurrentConfig). Without both, the result is
                ' "N/A".
                If PumpType = 0 And CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        If .CurveFitType = PumpCurveFitTypeEnum.Coefficients Then
                            Dim tempStr As String = ""
                            ' Always lists five coefficients, indices 0 to 4. NumCurveFitConsts is
                            ' the count of constants; indices from it on print "0". Example:
                            ' NumCurveFitConsts = 3 with constants 1.5, -0.2, 0.01 gives
                            ' "1.5, -0.2, 0.01, 0, 0".
                            For PumpModCounter As Integer = 0 To 4
                                If PumpModCounter <> 0 Then tempStr = tempStr & ", "
                                If PumpModCounter < .NumCurveFitConsts Then
                                    tempStr = tempStr & ToSTR(.CurveFitConstant(PumpModCounter))
                                Else
                                    tempStr = tempStr & "0"
                                End If
                            Next
                            ' The raw data set is found by the configuration's RawDataFileName
                            ' through ComponentData.RawDataManager. If none is found, only the
                            ' coefficient text is returned; if one is found, the text goes back
                            ' paired with the data set in a Tuple so the editor can show the table
                            ' too.
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return tempStr
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                ' Coefficient fits mark the data set as polynomial, while the XY
                                ' branch below marks it as interpolation. The editor therefore
                                ' sees the fit type on the data set itself, and this is set again
                                ' on each read.
                                compDataSet.CurveType = curvefittypeEnums.curvefittypePolynomial
                                Return New Tuple(Of String, RawDataSet)(tempStr, compDataSet)
                            End If
                        ' For XY data the string is the fixed label "XY-Data" rather than numbers.
                        ' Without a matching data set the result is "Undefined", because the
                        ' points have nowhere else to come from.
                        ElseIf .CurveFitType = PumpCurveFitTypeEnum.XYData Then
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return "Undefined"
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                'First Clear the data set of the custom column names from previous component.  Use the headers that of the pump 
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                compDataSet.CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                                Return New Tuple(Of String, RawDataSet)("XY-Data", compDataSet)
                            End If
                        Else
                            ' A curve fit type that is neither coefficients nor XY data returns
                            ' Nothing.
                            Return Nothing
                        End If
                    End With
                Else
                    Return "N/A"
                End If

            Case eModelDataIDs.NPSHCurveFitConsts
                ' The NPSH curve follows the same pattern as the head curve above. It reads the
                ' NPSH fit type and constants but looks up the data set by the same configuration
                ' RawDataFileName.
                If PumpType = 0 And CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        If .NPSHCurveFitType = PumpCurveFitTypeEnum.Coefficients Then
                            Dim tempStr As String = ""
                            ' Five slots, indices 0 to 4, are always written. Here the test is
                            ' "<=" against NumNPSHCurveFitConsts, so indices 0 through that count
                            ' print the stored constant and the rest print "0". For example,
                            ' NumNPSHCurveFitConsts = 2 prints indices 0, 1 and 2, then "0, 0".
                            For PumpModCounter As Integer = 0 To 4
                                If PumpModCounter <> 0 Then tempStr = tempStr & ", "
                                If PumpModCounter <= .NumNPSHCurveFitConsts Then
                                    tempStr = tempStr & ToSTR(.NPSHCurveFitConstant(PumpModCounter))
                                Else
                                    tempStr = tempStr & "0"
                                End If
                            Next
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return tempStr
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                compDataSet.CurveType = curvefittypeEnums.curvefittypePolynomial
                                Return New Tuple(Of String, RawDataSet)(tempStr, compDataSet)
                            End If
                        ElseIf .NPSHCurveFitType = PumpCurveFitTypeEnum.XYData Then
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return "Undefined"
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                compDataSet.CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                                Return New Tuple(Of String, RawDataSet)("XY-Data", compDataSet)
                            End If
                        Else
                            Return Nothing
                        End If
                    End With
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.EffCurveFitConsts
                ' The efficiency curve repeats the same pattern with the efficiency fit type and
                ' constants, and again looks up the data set by the configuration's
                ' RawDataFileName.
                If PumpType = 0 And CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        If .EffCurveFitType = PumpCurveFitTypeEnum.Coefficients Then
                            Dim tempStr As String = ""
                            ' As in the NPSH loop, the "<=" test prints the constant at index
                            ' NumEffCurveFitConsts itself. NumEffCurveFitConsts = 4 therefore
                            ' prints all five stored constants with no zero padding.
                            For PumpModCounter As Integer = 0 To 4
                                If PumpModCounter <> 0 Then tempStr = tempStr & ", "
                                If PumpModCounter <= .NumEffCurveFitConsts Then
                                    tempStr = tempStr & ToSTR(.EffCurveFitConstant(PumpModCounter))
                                Else
                                    tempStr = tempStr & "0"
                                End If
                            Next
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return tempStr
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                compDataSet.CurveType = curvefittypeEnums.curvefittypePolynomial
                                Return New Tuple(Of String, RawDataSet)(tempStr, compDataSet)
                            End If
                        ElseIf .EffCurveFitType = PumpCurveFitTypeEnum.XYData Then
                            Dim compDataSet As RawDataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(PumpConfig(CurrentConfig).RawDataFileName))
                            If compDataSet Is Nothing Then
                                Return "Undefined"
                            Else
                                'Next line defined because the custom proprty editor uses the header column names from the XML cached data
                                compDataSet.HeaderColumnNames.Clear()
                                compDataSet.HeaderColumnNames.Add("")
                                compDataSet.HeaderColumnNames.Add("Flow")
                                compDataSet.HeaderColumnNames.Add("Head/Pressure")
                                compDataSet.HeaderColumnNames.Add("Efficiency/Power")
                                compDataSet.CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                                Return New Tuple(Of String, RawDataSet)("XY-Data", compDataSet)
                            End If
                        Else
                            Return Nothing
                        End If
                    End With
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.NPSHAffinityExponent
                If PumpType = 0 And CurrentConfig > 0 Then
                    Return ToSTR(mvarPumpConfig(CurrentConfig).NPSHAffinityExponent)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.RunoutFlow
                If PumpType = 0 And CurrentConfig > 0 Then
                    ' The runout flow unit family follows the pump's FlowType, not the pump type.
                    ' Missing units give "Undefined", and a non-curve pump or no configuration
                    ' gives "N/A".
                    If UnitsExist(mvarPumpConfig(CurrentConfig).RunoutFlowUnits) Then
                        Return ToSTR(mvarPumpConfig(CurrentConfig).RunoutFlow) & " " & Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), mvarPumpConfig(CurrentConfig).RunoutFlowUnits)
                    Else
                        Return "Undefined"
                    End If

                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.UseThermalPercentage
                ' A positive thermal percentage is shown as a bare number. Zero or a negative
                ' value is labelled "Isentropic".
                If ThermalPercentage > 0 Then
                    Return ToSTR(ThermalPercentage)
                Else
                    Return "Isentropic"
                End If
            Case eModelDataIDs.AddedEnergy
            Case eModelDataIDs.UserEffCurveFit
            Case eModelDataIDs.NPSHRefElevation
                ' Uses the parent junction's elevation units rather than a pump field, so the
                ' reference elevation is shown in the same units as the junction's elevation.
                If UnitsExist(ParentJct.ElevationUnits) Then
                    Return ToSTR(mvarNPSHRefElevation) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, ParentJct.ElevationUnits.Trim)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.NominalEfficiency
                If UnitsExist(NominalEfficiencyUnits) Then
                    Return ToSTR(NominalEfficiency) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Fraction, NominalEfficiencyUnits.Trim)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.NominalNPSH
                If UnitsExist(NominalNPSHUnits) Then
                    Return ToSTR(NominalNPSH) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, NominalNPSHUnits.Trim)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.FlowPressureList
            Case eModelDataIDs.UserNPSH
            Case eModelDataIDs.NPSHPressureDropList
            Case eModelDataIDs.NPSHFlowList
            Case eModelDataIDs.Eff
            Case eModelDataIDs.VapPMethod
            Case eModelDataIDs.VapPUserAborB
            Case eModelDataIDs.VapPUserC
            Case eModelDataIDs.NumPumps
                ' The ranges are tested in order and the first match wins. NumPumps of -1, 0 or 1
                ' shows "1", 2 or more shows the parallel count, and -2 or less shows the series
                ' count. For example, NumPumps = 3 skips the first range and shows
                ' NumberParallelPumps followed by " Parallel".
                Select Case NumPumps
                    Case -1 To 1
                        Return "1"
                    Case Is > 0
                        Return ToSTR(NumberParallelPumps) & " Parallel"
                    Case Is < 0
                        Return ToSTR(NumberSeriesPumps) & " Series"
                End Select
            Case eModelDataIDs.ImpellerSize
                If PumpType = 0 Then
                    ' Variation types 0 and 1 show the impeller as a percentage of ImpellerRatio,
                    ' so 0.95 is passed to ToSTR as 95 and followed by "%". Higher types show an
                    ' absolute size, which needs a configuration for its diameter units; with
                    ' none, the result is "N/A".
                    If ImpellerVariationType <= 1 Then
                        Return ToSTR(ImpellerRatio * 100) & "%"
                    ElseIf CurrentConfig >= 1 Then
                        Return ToSTR(ImpellerSize) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.InnerDiameter, PumpConfig(CurrentConfig).ImpellerDiaUnits)
                    Else
                        Return "N/A"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.UseTransient
                ' Transient items are hidden as "N/A" when ComponentData.ShowTransientFeatures is
                ' off. Slot 0 of mvarTransientData holds this table, and it counts as present only
                ' when YDataVaries(1) is true.
                If ComponentData.ShowTransientFeatures() Then
                    If mvarTransientData(0).YDataVaries(1) Then
                        With mvarTransientData(0)
                            ' The headers are cleared and refilled from
                            ' GetTransientGridHeaderNames on each read, and the curve type is
                            ' forced to interpolation. The shared RawDataSet therefore always
                            ' carries this pump's grid layout when it goes back to the editor.
                            .HeaderColumnNames.Clear()
                            Dim header As List(Of String) = GetTransientGridHeaderNames()
                            For Each strHeader In header
                                .HeaderColumnNames.Add(strHeader)
                            Next
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            Return New Tuple(Of String, RawDataSet)("Yes - Table", mvarTransientData(0))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.FlowPressureActivationList
                If ComponentData.ShowTransientFeatures() Then
                    ' Same handling as the transient table above, but for slot 1 of
                    ' mvarTransientData.
                    If mvarTransientData(1).YDataVaries(1) Then
                        With mvarTransientData(1)
                            .HeaderColumnNames.Clear()
                            Dim header As List(Of String) = GetTransientGridHeaderNames()
                            For Each strHeader In header
                                .HeaderColumnNames.Add(strHeader)
                            Next
                            .CurveType = curvefittypeEnums.curvefittypeXYInterpolation
                            Return New Tuple(Of String, RawDataSet)("Yes - Table", mvarTransientData(1))
                        End With
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.PctDependentValues
                If ComponentData.ShowTransientFeatures() Then
                    ' Only the static dependent type shows "Yes"; every other value shows "No".
                    If PctDependentValues = eTransientDependentType.eTDTStatic Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.TransientSpecialCondition
                If ComponentData.ShowTransientFeatures() Then
                    ' Unlike its neighbours, this branch has no Else. When transient features are
                    ' hidden, or the condition is an unlisted value, the result is Nothing instead
                    ' of "N/A".
                    Select Case TransientSpecialCondition
                        Case eTransientSpecialConditionType.SCUndefined
                            Return "N/A"
                        Case eTransientSpecialConditionType.SCNone
                            Return "None"
                        Case eTransientSpecialConditionType.SCIgnoreTransient
                            Return "Ignore Transient"
                        Case eTransientSpecialConditionType.SCInfinitePipe
                            Return "Infinite Pipe"
                    End Select
                End If

            Case eModelDataIDs.RepeatTransient
                If ComponentData.ShowTransientFeatures() Then
                    If mvarRepeatTransient(0) Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If

            Case eModelDataIDs.AbsoluteTime
                If ComponentData.ShowTransientFeatures() Then
                    If AbsoluteTime = eAbsoluteTimeType.eATStartTime Then
                        Return "Start Time"
                    Else
                        Return "Event"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.ActivationFlow
                If ComponentData.ShowTransientFeatures() Then
                    ' mvarEventParameter(0) marks the activation event. Any value of zero or more
                    ' counts as existing, and only a negative value is reported as absent.
                    If mvarEventParameter(0) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.ShutoffFlow
                If ComponentData.ShowTransientFeatures() Then
                    ' Slot 1 of mvarEventParameter plays the same role for the shutoff event, with
                    ' the same zero-or-more rule.
                    If mvarEventParameter(1) >= 0 Then
                        Return "Exists"
                    Else
                        Return "Does Not Exist"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.CrackingPressure
            Case eModelDataIDs.ClosingPressure
            Case eModelDataIDs.PctSpeedProduced
            Case eModelDataIDs.QResetDelay
            Case eModelDataIDs.IntegralCheckValve
                If IntegralCheckValve Then
                    Dim tempStr As String = "Yes"
                    Return tempStr
                Else
                    Return "No"
                End If
            Case eModelDataIDs.UserPropEditorPressureTypeName
                If Stagnation = StagnationTypeEnum.Stagnation Then
                    Return "Stagnation"
                Else
                    Return "Static"
                End If
            Case eModelDataIDs.ControlPressureStagnation
            Case eModelDataIDs.ControlIDText
                ' All three conditions must hold: PumpType 0, valid control units and a control
                ' type other than None. The setpoint unit family comes from the control type.
                If PumpType = 0 And UnitsExist(ControlUnits) And ControlType <> PumpCtrlTypeEnum.None Then
                    Dim tempStr As String = ""
                    tempStr = tempStr & "Setpoint = " & ToSTR(ControlValue) & " " & Units_Mod.GetCustomDisplayUnit(GetControlTypeUnitFamily(ControlType), ControlUnits)
                    ' The second line depends on whether the parent junction makes this a
                    ' discharge or a suction pressure control pump, and on the stagnation setting.
                    ' Pumps that are neither get "Control Type = N/A".
                    If IsControlDischargePressurePump(ParentJct) Then
                        If Me.ControlPressureStagnation = StagnationTypeEnum.Stagnation Then
                            tempStr = tempStr & vbNewLine & "Control Type = Discharge Stagnation"
                        Else
                            tempStr = tempStr & vbNewLine & "Control Type = Discharge Static"
                        End If
                    ElseIf IsControlSuctionPressurePump(ParentJct) Then
                        If Me.ControlPressureStagnation = StagnationTypeEnum.Stagnation Then
                            tempStr = tempStr & vbNewLine & "Control Type = Suction Stagnation"
                        Else
                            tempStr = tempStr & vbNewLine & "Control Type = Suction Static"
                        End If
                    Else
                        tempStr = tempStr & vbNewLine & "Control Type = N/A"
                    End If
                    ' In settling slurry mode, a third line names the slurry flow basis.
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        tempStr = tempStr & vbNewLine & "Slurry = " & Junction_Mod.SlurryFlowText(SlurryFlowType)
                    End If
                    Return tempStr
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.ControlUserFunc
            Case eModelDataIDs.SlurryDerateType
                ' With SSLEnabled, the method text is followed by impeller and derate-percentage
                ' lines. Method 1 or higher shows an impeller line, and only method 1 shows a
                ' derate percentage. A locally linked impeller points to the configuration instead
                ' of showing a size. Without SSLEnabled, only the method text is returned.
                If SSLEnabled Then
                    Dim tempStr As String = Pump_Mod.DerateMethodText(SlurryDerateMethod)
                    If SlurryDerateMethod >= 1 Then
                        If SlurryDerateImpellerLink = eLinkType.Local Then
                            tempStr = tempStr & vbNewLine & "Impeller = See Configuration"
                        Else
                            tempStr = tempStr & vbNewLine & "Impeller = " & ToSTR(SlurryDerateImpellerSize) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.InnerDiameter, SlurryDerateImpellerSizeUnits.Trim)
                        End If
                    Else
                        tempStr = tempStr & vbNewLine & "Impeller = N/A"
                    End If
                    If SlurryDerateMethod = 1 Then
                        tempStr = tempStr & vbNewLine & "Derate Pct. = " & ToSTR(SlurryDeratePercentFines)
                    Else
                        tempStr = tempStr & vbNewLine & "Derate Pct. = N/A"
                    End If
                    Return tempStr
                Else
                    Return Pump_Mod.DerateMethodText(SlurryDerateMethod)
                End If
            Case eModelDataIDs.SlurryEffDeratingType
                ' When SSLEnabled is false there is no Else, so this ID returns Nothing. Under
                ' SSLEnabled, methods below 1 show "N/A", and the eOtherDerateType setting is
                ' shown as "Same As Head".
                If SSLEnabled Then
                    If SlurryDerateMethod >= 1 Then
                        If SlurryEffDeratingType = eSameAsHead.eOtherDerateType Then
                            Return "Same As Head"
                        Else
                            Return ToSTR(SlurryEffDeratingValue)
                        End If
                    Else
                        Return "N/A"
                    End If
                End If
            Case eModelDataIDs.SlurryEffDeratingOtherValue
            Case eModelDataIDs.SubmergedPump
                Dim tempStr As String = ""
                ' A nonzero SubmergedPump builds pressure and depth entries. The pressure unit
                ' family is Pressure or Height depending on SubmergedPumpSurfaceType. A
                ' temperature line is added only when heat transfer is modelled.
                If SubmergedPump <> 0 Then
                    If UnitsExist(SubmergedPumpPressureUnits) Then
                        tempStr = tempStr & "Submerged Pressure = " & ToSTR(SubmergedPumpPressure) & " " & Units_Mod.GetCustomDisplayUnit(If(SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Pressure, eUnitFamilyID.Pressure, eUnitFamilyID.Height), SubmergedPumpPressureUnits.Trim)
                    Else
                        tempStr = tempStr & "Submerged Pressure = " & "Undefined"
                    End If
                    If UnitsExist(SubmergedPumpDepthUnits) Then
                        tempStr = tempStr & "Submerged Depth = " & ToSTR(SubmergedPumpDepth) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, SubmergedPumpDepthUnits.Trim)
                    Else
                        tempStr = tempStr & "Submerged Depth = " & "Undefined"
                    End If
                    If IsHeatTransferModeled() Then
                        If SubmergedPump And UnitsExist(SubmergedPumpTemperatureUnits) Then
                            tempStr = tempStr & vbNewLine & "Submerged Temperature = " & ToSTR(SubmergedPumpTemperature) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Temperature, SubmergedPumpTemperatureUnits.Trim)
                        Else
                            tempStr = tempStr & vbNewLine & "Submerged Temperature = " & "Undefined"
                        End If
                    End If
                    Return tempStr
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.UsePresetOperatingData
            Case eModelDataIDs.DesignEfficiency
            Case eModelDataIDs.DesignEfficiencyUserValue
            Case eModelDataIDs.DesignEfficiencyUserUnits
            Case eModelDataIDs.Inertia
                ' Inertia, rated speed and backwards rotation are only shown for the Centrifugal
                ' category. The interstage bleed category is a separate enum member, so it shows
                ' "N/A" for these items.
                If PumpCategory = eComponentCategory.Centrifugal Then
                    If UnitsExist(InertiaUnits) Then
                        Return ToSTR(Inertia) & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.MomentOfInertia, InertiaUnits.Trim)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.RatedSpeed
                If PumpCategory = eComponentCategory.Centrifugal Then
                    ' A rated speed of zero or less is treated as not entered and shows
                    ' "Undefined".
                    If RatedSpeed > 0 Then
                        Return ToSTR(RatedSpeed)
                    Else
                        Return "Undefined"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.TransientModel
            Case eModelDataIDs.FourQuadResolution
                If PumpCategory = eComponentCategory.Centrifugal Then
                    ' These four transient models are the ones that TransientModelNoYes labels
                    ' "Standard Pump Curve". Four-quadrant resolution and rated conditions show
                    ' "N/A" for them.
                    Select Case TransientModel
                        Case eFracTransientModel.eHSSLUS, eFracTransientModel.eHSSISI, eFracTransientModel.eFourEqnModel, eFracTransientModel.eDistributedVCT
                            Return "N/A"
                    End Select
                    ' Joins the four-quadrant data source text, the angle increment count and the
                    ' data ordering. The ordering is "v/alpha" for the alpha-degrees-void-fraction
                    ' type and "alpha/v" for anything else.
                    If NumAngleIncr > 0 Then
                        Return Pump_Mod.GetPumpFourQuadText(FourQuadSource, False) & ", " & ToSTR(NumAngleIncr) & ", " & If(FourQuadDataAngleType = eFourQuadDataAngleType.eAlphaDegreesVoidFraction, "v/alpha", "alpha/v")
                    Else
                        Return "N/A"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.BackwardsRotationAllowed
                If PumpCategory = eComponentCategory.Centrifugal Then
                    If BackwardsRotationAllowed Then
                        Return "Yes"
                    Else
                        Return "No"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.WaterPumpEquationType
            Case eModelDataIDs.NPSHWaterEquationType
            Case eModelDataIDs.FourQuadPartLoadHead
            Case eModelDataIDs.FourQuadPartLoadFlow
            Case eModelDataIDs.FourQuadPartLoadPwr
            Case eModelDataIDs.UserPumpCH
                ' A negative stored coefficient means it has not been set and shows "N/A". Zero
                ' and positive values are printed. The same rule applies to the CQ and CE
                ' coefficients below.
                If UserPumpCH < 0 Then Return "N/A"
                Return ToSTR(UserPumpCH)
            Case eModelDataIDs.UserPumpCQ
                If UserPumpCQ < 0 Then Return "N/A"
                Return ToSTR(UserPumpCQ)
            Case eModelDataIDs.UserPumpCE
                If UserPumpCE < 0 Then Return "N/A"
                Return ToSTR(UserPumpCE)
            Case eModelDataIDs.FourQuadRatedConditions
                If PumpCategory = eComponentCategory.Centrifugal Then
                    Select Case TransientModel
                        Case eFracTransientModel.eHSSLUS, eFracTransientModel.eHSSISI, eFracTransientModel.eFourEqnModel, eFracTransientModel.eDistributedVCT
                            Return "N/A"
                    End Select
                    Return Pump_Mod.GetSteadyStatePumpCurveText(FourQuadRatedConditions)
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.CalcNPSHA
            Case eModelDataIDs.NeedToCalcNPSHNui

            Case eModelDataIDs.QMinPOR
            Case eModelDataIDs.QMaxPOR

            Case eModelDataIDs.PORCurveFitUserSourceType
                ' With no current configuration this returns Nothing rather than "N/A". An
                ' unlisted source type leaves the label empty.
                If CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        Dim tempStr As String = ""
                        Select Case .PORSourceType
                            Case eOoperatingRegionSourceType.eUnDefined
                                tempStr &= "Not Specified"
                            Case eOoperatingRegionSourceType.eUserSpecified
                                tempStr &= "User Specified"
                            Case eOoperatingRegionSourceType.eHI963_ns_lt_4500
                                tempStr &= "HI 9.6.3: Ns<=4500"
                            Case eOoperatingRegionSourceType.eHI963_4500_lt_ns_lt_7000
                                tempStr &= "HI 9.6.3: Ns>4500 and Ns<=7000"
                            Case eOoperatingRegionSourceType.eHI963_7000_lt_ns_lt_10000
                                tempStr &= "HI 9.6.3: Ns>7000 and Ns<=10000"
                            Case eOoperatingRegionSourceType.eHI963_ns_gt_10000
                                tempStr &= "HI 9.6.3: Ns>10000"
                            Case eOoperatingRegionSourceType.eAPI610Operating
                                tempStr &= "API 610"
                        End Select
                        ' This relies on the declared order of the enum: every source at or after
                        ' eUserSpecified gets bounds appended. For example, PORLower 0.7 and
                        ' PORUpper 1.2 give " - POR Lower = 0.7, POR Upper = 1.2". A bound of zero
                        ' or less is shown as "Undefined".
                        If .PORSourceType >= eOoperatingRegionSourceType.eUserSpecified Then
                            If .PORLower > 0 Then
                                tempStr &= " - POR Lower = " & .PORLower.ToString & ", "
                            Else
                                tempStr &= " - POR Lower = " & "Undefined, "
                            End If
                            If .PORUpper > 0 Then
                                tempStr &= "POR Upper = " & .PORUpper.ToString
                            Else
                                tempStr &= "POR Upper = " & "Undefined"
                            End If
                        End If
                        Return tempStr
                    End With
                Else
                    Return Nothing
                End If

            Case eModelDataIDs.PORUserPORCorrectionLow
            Case eModelDataIDs.PORUserPORCorrectionHigh

            Case eModelDataIDs.AORFlowLowData

            Case eModelDataIDs.AORLowFlowLimitData

            Case eModelDataIDs.AORFlowHighData
                ' Five comma-separated parts are built from the current configuration: the flow
                ' units, then four speed limits. Each limit of zero or less prints "Undefined".
                ' Only the last part has no trailing comma.
                If CurrentConfig > 0 Then
                    Dim tempStr As String = ""
                    With mvarPumpConfig(CurrentConfig)
                        If UnitsExist(.AORFlowUnits) Then
                            ' The AOR flow units are shown in the family chosen by the pump's
                            ' FlowType, the same way runout flow is shown.
                            tempStr &= "Flow Units = " & Units_Mod.GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), .AORFlowUnits.ToString) & ", "
                        Else
                            tempStr &= "Flow Units = " & "Undefined, "
                        End If
                        If .AORLowFlowFullSpeed > 0 Then
                            tempStr &= "Flow Speed = " & .AORLowFlowFullSpeed.ToString & ", "
                        Else
                            tempStr &= "Flow Speed = " & "Undefined, "
                        End If
                        If .AORLowFlowMinSpeed > 0 Then
                            tempStr &= "Low Flow Min Speed = " & .AORLowFlowMinSpeed.ToString & ", "
                        Else
                            tempStr &= "Low Flow Min Speed = " & "Undefined, "
                        End If
                        If .AORHighFlowFullSpeed > 0 Then
                            tempStr &= "Full Speed = " & .AORHighFlowFullSpeed.ToString & ", "
                        Else
                            tempStr &= "Full Speed = " & "Undefined, "
                        End If
                        If .AORHighFlowMinSpeed > 0 Then
                            tempStr &= "High Flow Min Speed = " & .AORHighFlowMinSpeed.ToString
                        Else
                            tempStr &= "High Flow Min Speed = " & "Undefined"
                        End If
                    End With
                    Return tempStr
                Else
                    Return "N/A"
                End If


            Case eModelDataIDs.AORUserSpeedCurveLow

            Case eModelDataIDs.AORUserSpeedCurveHigh

            Case eModelDataIDs.NPSHData

            Case eModelDataIDs.PumpXYCurvePor

            Case eModelDataIDs.MinPumpSpeed
                ' MinPumpSpeed is stored as a fraction and shown as a percentage via
                ' Single.ToString, so 0.5 displays as "50". Zero or less shows "N/A".
                If MinPumpSpeed > 0 Then
                    Dim minPercent As Single = MinPumpSpeed * 100
                    Return minPercent.ToString
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.PumpMM_Available
            Case eModelDataIDs.PipingGroup
                If Not EmptyString(PipingGroup) Then
                    Return PipingGroup
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.PipingGroupOrientation
            Case eModelDataIDs.PumpCategory
                ' An unlisted category returns Nothing. The interstage bleed member is labelled as
                ' a centrifugal variant.
                Select Case PumpCategory
                    Case eComponentCategory.Centrifugal
                        Return "Centrifugal"
                    Case eComponentCategory.PositiveDisplacement
                        Return "Positive Displacement"
                    Case eComponentCategory.InterstageBleedPump
                        Return "Centrifugal, Interstage Bleed"
                End Select
            Case eModelDataIDs.UpstreamJctForTakeoffflow
                ' A junction number of zero or less means none is set. Otherwise the number is
                ' prefixed with "J", so 12 shows "J12".
                If UpstreamJctForTakeoffCalcs <= 0 Then
                    Return "N/A"
                Else
                    Return "J" & ToSTR(UpstreamJctForTakeoffCalcs)
                End If
            Case eModelDataIDs.PDAccHead
                If PumpCategory = eComponentCategory.PositiveDisplacement Then
                    ' The acceleration head summary needs both a positive displacement pump and
                    ' CalcPDAccHead. It shows the C and K descriptions, each with its numeric
                    ' value in parentheses, and then the speed.
                    If CalcPDAccHead Then
                        Dim tempStr As String = ""
                        tempStr = tempStr & "Pump Type (C) = " & Junction_Mod.Get_PDAccHead_C_Text(PDAccHead_PumpType) & " (" & PDAccHead_C & ")"
                        tempStr = tempStr & vbNewLine & "K = " & Junction_Mod.Get_PDAccHead_K_Text(PDAccHead_FluidType) & " (" & PDAccHead_K & ")"
                        tempStr = tempStr & vbNewLine & "Speed = " & PDAccHead_SpeedRPM & "rpm"
                        Return tempStr
                    Else
                        Return "N/A"
                    End If
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.PD_FlowrateType
            Case eModelDataIDs.PD_UserDefinedFlowRate
            Case eModelDataIDs.PD_ExhaustProcessFluid
            Case eModelDataIDs.PD_ExhaustVaporPressure
            Case eModelDataIDs.PD_BypassReliefValveSetPressure
            Case eModelDataIDs.TransientModelNoYes
                If PumpCategory = eComponentCategory.Centrifugal Then
                    ' The same four models that hide four-quadrant settings are reported as using
                    ' the standard pump curve. Every other transient model on a centrifugal pump
                    ' is reported as using the four-quadrant curve.
                    Select Case TransientModel
                        Case eFracTransientModel.eHSSLUS, eFracTransientModel.eHSSISI, eFracTransientModel.eFourEqnModel, eFracTransientModel.eDistributedVCT
                            Return "Standard Pump Curve"
                    End Select
                    Return "Four Quadrant Curve"
                Else
                    Return "N/A"
                End If
            Case eModelDataIDs.TransientTypeText
                Dim pumpTransTypeText As String = GetTransientTypeText()
                ' An empty or Nothing result from GetTransientTypeText is shown as "N/A".
                If String.IsNullOrEmpty(pumpTransTypeText) Then
                    Return "N/A"
                Else
                    Return pumpTransTypeText
                End If
            Case eModelDataIDs.NetPositiveSuctionHead
            Case eModelDataIDs.NetPositiveSuctionHeadAtUserQPercent
            Case eModelDataIDs.FourQuadEndFullFlowOrHead
            Case eModelDataIDs.CalculatedUserPumpNPSHr
            Case eModelDataIDs.FlowrateText
            Case eModelDataIDs.Bore
            Case eModelDataIDs.Stroke
            Case eModelDataIDs.RodLength
            Case eModelDataIDs.Heads
            Case eModelDataIDs.PD_ClearanceVolumePercent
            Case eModelDataIDs.PD_CrankEndClearanceVolumePercent
            Case eModelDataIDs.RPM
                If PumpCategory = eComponentCategory.PositiveDisplacement Then
                    Dim tempStr As String = ""
                    ' Steady flow returns only "Steady". Periodic types add the head count and
                    ' speed, and the detailed periodic type also adds bore, stroke and rod length.
                    ' Non-positive-displacement pumps fall through to the "N/A" after End If.
                    If PD_FlowrateType = ePositiveDisplacementFlowrateTypes.eSteadyStateFlowrate Then
                        tempStr &= "Steady"
                    ElseIf PD_FlowrateType = ePositiveDisplacementFlowrateTypes.ePeriodicFlowrate1_Simple Then
                        tempStr &= "Periodic (simple)"
                    ElseIf PD_FlowrateType = ePositiveDisplacementFlowrateTypes.ePeriodicFlowrate2 Then
                        tempStr &= "Periodic (detailed)"
                    End If
                    If PD_FlowrateType = ePositiveDisplacementFlowrateTypes.eSteadyStateFlowrate Then Return tempStr
                    tempStr &= vbNewLine & "Number of Heads = " & PD_NumHeads
                    tempStr &= vbNewLine & "Speed = " & PD_SpeedRPM & " rpm"
                    If PD_FlowrateType = ePositiveDisplacementFlowrateTypes.ePeriodicFlowrate2 Then
                        tempStr &= vbNewLine & "Bore = " & PD_Bore & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_BoreUnits)
                        tempStr &= vbNewLine & "Stroke = " & PD_Stroke & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_StrokeUnits)
                        tempStr &= vbNewLine & "Rod Length = " & PD_RodLength & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_RodLengthUnits)
                    End If
                    Return tempStr
                End If
                Return "N/A"
            Case eModelDataIDs.PDDeliveredHead
                ' Only the reference-inlet-conditions pressure type shows values. The ISO choice
                ' uses fixed literal numbers, with only the unit text passed through
                ' Units_Mod.GetCustomDisplayUnit, so the numbers are not converted to the display
                ' unit. An unlisted RefInletConditionsType returns Nothing.
                If PressureType = PressureTypeEnum.RefInletConditions Then
                    Select Case RefInletConditionsType
                        Case refInletConditionsEnum.ISO
                            Return "Pressure = 14.7 " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Pressure, "psia") & vbNewLine & "Temperature = 59 " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Temperature, "deg F")
                        Case refInletConditionsEnum.UserSpecified
                            Return "Pressure = " & RefInletPressure.ToString & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Pressure, RefInletPressureUnits) & vbNewLine & "Temperature = " & RefInletTemperature.ToString & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Temperature, RefInletTemperatureUnits)
                    End Select
                Else
                    Return "Pressure = N/A" & vbNewLine & "Temperature = N/A"
                End If
            Case eModelDataIDs.PD_CylinderDesignMaxSpeed
            Case eModelDataIDs.PD_CylinderDesignMaxHead
            Case eModelDataIDs.PD_CylinderDesignMaxSpeedRatio
            Case eModelDataIDs.PD_BypassPipeSize
            Case eModelDataIDs.PD_BypassPipeSizeUnits
            Case eModelDataIDs.PD_BypassPipeLength
            Case eModelDataIDs.PD_BypassPipeLengthUnits
            Case eModelDataIDs.TransientPumpSystemProperties
                ' This branch is gated on PumpType matching ePumpTypes.ptPositiveDisplacement, not
                ' on PumpCategory as the other positive displacement items are. It builds a
                ' multi-line summary with one property per line.
                If PumpType = ePumpTypes.ptPositiveDisplacement Then
                    Dim tempStr As String = ""
                    ' "Is Single Acting" is the negation of PD_CylindersAreDoubleActing. The rod
                    ' diameter and crank end clearance lines print values only for double-acting
                    ' cylinders, and "N/A" otherwise.
                    tempStr &= "Is Single Acting = " & (Not PD_CylindersAreDoubleActing).ToString & vbNewLine
                    tempStr &= "Cylinder Arrangement = " & PD_CylinderArrangementText(PD_CylinderArrangement) & vbNewLine
                    tempStr &= "Number of Cylinders = " & PD_NumHeads & vbNewLine
                    tempStr &= "Operating Speed = " & PD_SpeedRPM & " rpm" & vbNewLine
                    tempStr &= "Bore = " & PD_Bore & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_BoreUnits) & vbNewLine
                    tempStr &= "Stroke = " & PD_Stroke & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_StrokeUnits) & vbNewLine
                    tempStr &= "Rod Length = " & PD_RodLength & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Height, PD_RodLengthUnits) & vbNewLine
                    If PD_CylindersAreDoubleActing Then
                        tempStr &= "Rod Diameter = " & PD_RodDiameter & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.InnerDiameter, PD_RodDiameterUnits) & vbNewLine
                    Else
                        tempStr &= "Rod Diameter = " & "N/A" & vbNewLine
                    End If
                    tempStr &= "Cylinder Clearance = " & PD_ClearanceVolume & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Volume, PD_ClearanceVolumeUnits) & vbNewLine
                    If PD_CylindersAreDoubleActing Then
                        tempStr &= "Crank End Clearance = " & PD_CrankEndClearanceVolume & " " & Units_Mod.GetCustomDisplayUnit(eUnitFamilyID.Volume, PD_CrankEndClearanceVolumeUnits) & vbNewLine
                    Else
                        tempStr &= "Crank End Clearance = " & "N/A" & vbNewLine
                    End If
                    ' The pressure ratio line shows DesignFlowHead, which is the same field that
                    ' the DesignFlowHead item prints bare for the fixed compression ratio type.
                    tempStr &= "Pressure Ratio = " & DesignFlowHead & vbNewLine
                    tempStr &= "Crankshaft Phase Shift = " & PD_InitialCrankAngleOffset & " degrees" & vbNewLine
                    ' Each valve line shows its opening angle and closing angle separated by "/",
                    ' in degrees.
                    tempStr &= "Suction Crank Angle = " & SuctionValve_OpeningAngle & "/" & SuctionValve_ClosingAngle & " degrees" & vbNewLine
                    tempStr &= "Discharge Crank Angle = " & DischargeValve_OpeningAngle & "/" & DischargeValve_ClosingAngle & " degrees"
                    Return tempStr
                Else
                    Return "N/A"
                End If
        End Select

    End Function

#End Region
#End Region

End Class
