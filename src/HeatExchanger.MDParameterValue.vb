' Builds the display value for one model-data field of a heat exchanger junction, chosen by
' ModelDataID. Most branches return a stored value formatted with its display unit, or fixed text
' such as "N/A", "Undefined", "Yes" or "No". Branches tied to tabular data return a Tuple of
' caption and RawDataSet so the caller can show the table. Before returning a data set, the code
' rewrites that set's HeaderColumnNames and CurveType, so reading a field changes the shared set
' from RawDataManager or from the transient array. IDs with no body, and cases where no inner
' condition matches, reach the end of the function and return Nothing, so callers must accept a
' String, a Tuple or Nothing.
Partial Friend Class HeatExchanger

    ''' <summary>
    ''' Returns Object because the result may be a String, a Tuple(Of String, RawDataSet), or
    ''' Nothing when the selected branch produces no value. ParentJct is read only in the variable-K
    ''' curve branch, to find the raw data file.
    ''' </summary>
    Public Overloads Function GetMDParameterValue(ByVal ParentJct As JunctionCommon, ByVal ModelDataID As Integer) As Object


        Select Case ModelDataID
            ' Maps the loss model to a label; a LossType outside the three tested values gets no
            ' Return here and the function returns Nothing.
            Case Junction.ModelDataEnum.mDHeatLossType
                If LossType = lossModelEnum.lossModelKConstant Then
                    Return "K Factor"
                ElseIf LossType = lossModelEnum.lossModelKVariable Then
                    Return "K Variable"
                ElseIf LossType = lossModelEnum.lossModelPolynomial Then
                    Return "Resistance Curve"
                End If
            ' Only the constant-K model has a single number to show; the variable and curve models
            ' report "Variable" instead of a value.
            Case Junction.ModelDataEnum.mDHeatLossValue
                Select Case LossType
                    Case lossModelEnum.lossModelKConstant
                        ' A stored value of zero or below is treated as not entered, so 0 gives
                        ' "Undefined" while 0.5 gives its ToSTR text.
                        If mvarUserLossValue > 0 Then
                            Return CommonStrings.ToSTR(mvarUserLossValue)
                        Else
                            Return "Undefined"
                        End If
                    ' The literal 4 is matched alongside the two enum members, so LossType 4 also
                    ' shows "Variable"; any other LossType leaves this inner Select without a
                    ' Return.
                    Case lossModelEnum.lossModelKVariable, lossModelEnum.lossModelPolynomial, 4
                        Return "Variable"
                End Select
            ' Describes the flow quantity and the loss quantity as two lines of text; the numeric
            ' codes 0, 1, 4 and 2, 3 are compared directly against LossType, and any other code
            ' returns Nothing.
            Case Junction.ModelDataEnum.mDHeatFlowNature
                Select Case LossType
                    Case 0, 1, 4
                        Return "N/A"
                    Case 2, 3
                        ' The text is built in two parts joined by a newline; for example, mass
                        ' flow with the variable-K model gives "Flow: Mass Flow Rate, <unit>"
                        ' followed by "Loss: K".
                        Dim tempStr As String = "Flow: "
                        If FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VOLFLOW Then
                            ' Unit text comes from GetCustomDisplayUnit for the unit family and
                            ' the stored FlowUnits index, trimmed of padding. The Reynolds branch
                            ' adds no unit, and a FlowType matching none of the four leaves "Flow:
                            ' " with nothing after it.
                            tempStr &= "Vol. Flow Rate, " & GetCustomDisplayUnit(VOLFLOWRATE_UNITS, FlowUnits).Trim
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_MASSFLOW Then
                            tempStr &= "Mass Flow Rate, " & GetCustomDisplayUnit(MASSFLOWRATE_UNITS, FlowUnits).Trim
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_VELOCITY Then
                            tempStr &= "Velocity, " & GetCustomDisplayUnit(GlobalDeclarations.VELOCITY_UNITS, FlowUnits).Trim
                        ElseIf FlowType = GlobalDeclarations.FlowTypeEnum.TYPE_REYNOLDS Then
                            tempStr &= "Reynolds No."
                        End If
                        ' Only the variable-K and polynomial models append a loss description, so
                        ' LossType 2 or 3 that is neither leaves "Loss: " empty.
                        tempStr &= ControlChars.NewLine & "Loss: "
                        If LossType = lossModelEnum.lossModelKVariable Then
                            tempStr &= "K"
                        ElseIf LossType = lossModelEnum.lossModelPolynomial Then
                            ' A head-based pressure type shows the loss with a length unit,
                            ' otherwise with a pressure unit; both read the same PressureUnits
                            ' index.
                            If PressureType = GlobalDeclarations.PressureTypeEnum.TYPE_HGL Then
                                tempStr = tempStr & "Head Loss, " & GetCustomDisplayUnit(LENGTH_UNITS, PressureUnits).Trim
                            Else
                                tempStr = tempStr & "Pressure Loss, " & GetCustomDisplayUnit(GlobalDeclarations.PRESSURE_UNITS, PressureUnits).Trim
                            End If
                        End If
                        Return tempStr
                End Select
            ' Returns the curve description: fitted constants for polynomial or rational fits, or
            ' an "XY-Data" caption for interpolation, each paired with the raw data set when one
            ' is found.
            Case Junction.ModelDataEnum.mDHeatVariableKNature
                Select Case LossType
                    Case 0, 1, 4
                        Return "N/A"
                    Case 2, 3 'variable K or explicit curve
                        ' Both fit types are handled identically, showing constants and attaching
                        ' the same data set; any other CurveFitType reaches Exit Select below.
                        If CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial Or CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeRationalPolynomial Then 'least squares fit or Shouldress curve fit
                            'show points
                            Dim tempstr As String = ""
                            ' Five entries are always written, so the text length does not depend
                            ' on the fit order. With NumCurveFitConsts = 2, constants 0 and 1 are
                            ' shown, followed by "0, 0, 0".
                            For k As Integer = 0 To 4
                                ' The loop stops at index 4, so if NumCurveFitConsts exceeds five,
                                ' the constants after the fifth are never shown.
                                If k < NumCurveFitConsts Then
                                    If k <> 0 Then tempstr &= ", "
                                    tempstr &= CommonStrings.ToSTR(mvarCurveFitConstant(k))
                                Else
                                    If k <> 0 Then tempstr &= ", "
                                    tempstr &= "0"
                                End If
                            Next
                            ' The data set is looked up by the parent junction's RawDataFileName,
                            ' not by a field of this class, so the ParentJct argument decides
                            ' which table appears.
                            Dim DataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                            ' When no data set is found, the caller gets the plain constant text
                            ' instead of a tuple, so both result types must be handled.
                            If DataSet Is Nothing Then Return tempstr
                            ' Headers are cleared and rebuilt on each call as blank, Flow and
                            ' Head/Pressure; without the Clear, repeated calls would keep
                            ' appending columns to the shared data set.
                            DataSet.HeaderColumnNames.Clear()
                            DataSet.HeaderColumnNames.Add("")
                            DataSet.HeaderColumnNames.Add("Flow")
                            DataSet.HeaderColumnNames.Add("Head/Pressure")
                            ' Copies this junction's CurveFitType onto the data set, overwriting
                            ' whatever value it held for any other user of the same set.
                            DataSet.CurveType = CurveFitType
                            Return System.Tuple.Create(Of String, RawDataSet)(tempstr, DataSet)
                        ElseIf CurveFitType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation Then 'interpolation
                            Dim DataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(ParentJct.RawDataFileName))
                            ' Interpolation has no constants to fall back on, so a missing set
                            ' gives "Undefined" instead of text.
                            If DataSet Is Nothing Then Return "Undefined"
                            DataSet.HeaderColumnNames.Clear()
                            DataSet.HeaderColumnNames.Add("")
                            DataSet.HeaderColumnNames.Add("Flow")
                            DataSet.HeaderColumnNames.Add("Head/Pressure")
                            DataSet.CurveType = CurveFitType
                            Return System.Tuple.Create(Of String, RawDataSet)("XY-Data", DataSet)
                        Else
                            ' Exit Select leaves only the inner Select Case LossType; control then
                            ' reaches the end of the outer Select and the function returns
                            ' Nothing.
                            Exit Select
                        End If
                End Select
            Case Junction.ModelDataEnum.mDHeatExchangerType
                ' The text comes straight from Junction_Mod.HeatExchTypeText for the stored
                ' HexType.
                Return Junction_Mod.HeatExchTypeText(HexType)
            Case Junction.ModelDataEnum.mDHeatHeatRate
                ' A fixed heat rate is shown as a value plus a unit, and a heat rate from raw data
                ' is returned as a table of flow against heat rate; every other exchanger type
                ' reports "N/A".
                Select Case HexType
                    Case GlobalDeclarations.HexEnum.hxHeatRate
                        ' UnitsExist checks the stored unit index before formatting; when it
                        ' fails, the next line returns "N/A" rather than a value with no unit.
                        If CommonStrings.UnitsExist(HeatRateUnits) Then Return CommonStrings.ToSTR(HeatRate) & " " & GetCustomDisplayUnit(HEATRATE_UNITS, HeatRateUnits).Trim
                        Return "N/A"
                    Case GlobalDeclarations.HexEnum.hxRawDataHeatRate
                        ' Unlike the curve branches, this looks the table up by this junction's
                        ' own HeatRateRawDataFileName.
                        Dim DataSet = ComponentData.RawDataManager(ComponentData.RawDataManager.GetDataSetIndex(HeatRateRawDataFileName))
                        If DataSet Is Nothing Then Return "Undefined"
                        DataSet.HeaderColumnNames.Clear()
                        DataSet.HeaderColumnNames.Add("")
                        DataSet.HeaderColumnNames.Add("Flow")
                        DataSet.HeaderColumnNames.Add("Heat Rate")
                        ' CurveType is forced to polynomial here, regardless of the stored
                        ' CurveFitType.
                        DataSet.CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypePolynomial
                        Return System.Tuple.Create(Of String, RawDataSet)("Table", DataSet)
                    Case Else : Return "N/A"
                End Select
            Case Junction.ModelDataEnum.mDHeatHeatRateQ
                Select Case HexType
                    Case GlobalDeclarations.HexEnum.hxTempSet, GlobalDeclarations.HexEnum.hxInputHeatToOutlet
                        ' For the set-temperature and input-heat-to-outlet types, the HeatRate and
                        ' HeatRateUnits pair is formatted with temperature units, so these fields
                        ' carry the value shown for this mode.
                        If CommonStrings.UnitsExist(HeatRateUnits) Then Return CommonStrings.ToSTR(HeatRate) & " " & GetCustomDisplayUnit(GlobalDeclarations.TEMPERATURE_UNITS, HeatRateUnits).Trim
                        Return "N/A"
                    Case Else : Return "N/A"
                End Select
            ' The secondary fluid fields below share one pattern: if the stored unit index passes
            ' UnitsExist, show ToSTR of the value and the trimmed unit; otherwise "N/A".
            Case Junction.ModelDataEnum.mDHeatSecondFluidFlowRate
                If CommonStrings.UnitsExist(SecondFlowRateUnits) Then Return CommonStrings.ToSTR(SecondFlowRate) & " " & GetCustomDisplayUnit(MASSFLOWRATE_UNITS, SecondFlowRateUnits).Trim
                Return "N/A"
            Case Junction.ModelDataEnum.mDHeatSecondFluidSpecificHeat
                If CommonStrings.UnitsExist(SecondSpecificHeatUnits) Then Return CommonStrings.ToSTR(SecondSpecificHeat) & " " & GetCustomDisplayUnit(SPECIFICHEAT_UNITS, SecondSpecificHeatUnits).Trim
                Return "N/A"
            Case Junction.ModelDataEnum.mDHeatSecondFluidInletTempDisplayOnly
                If CommonStrings.UnitsExist(SecondInletTempUnits) Then Return CommonStrings.ToSTR(SecondInletTemp) & " " & GetCustomDisplayUnit(GlobalDeclarations.TEMPERATURE_UNITS, SecondInletTempUnits).Trim
                Return "N/A"
            Case Junction.ModelDataEnum.mDHeatSecondArea
                If CommonStrings.UnitsExist(SecondAreaUnits) Then Return CommonStrings.ToSTR(SecondArea) & " " & GetCustomDisplayUnit(GlobalDeclarations.AREA_UNITS, SecondAreaUnits).Trim
                Return "N/A"
            Case Junction.ModelDataEnum.mDHeatSecondConvCoeff
                If CommonStrings.UnitsExist(SecondConvCoefficientUnits) Then Return CommonStrings.ToSTR(SecondConvCoefficient) & " " & GetCustomDisplayUnit(CONVECTCOEFF_UNITS, SecondConvCoefficientUnits).Trim
                Return "N/A"
            Case Junction.ModelDataEnum.mDHeatHeatTransferDesignFactor
                ' The design factor is shown as a bare number, with no unit and no UnitsExist
                ' check.
                Return CommonStrings.ToSTR(DesignFactorHeatTransfer)
            Case Junction.ModelDataEnum.mDHeatDefault1
                ' A base area taken from a connected pipe is named only by text, while
                ' user-defined and calculated areas are formatted the same way; any other
                ' mvarBaseAreaType returns Nothing.
                Select Case mvarBaseAreaType
                    Case Junction.BaseAreaTypeEnum.bsUpstreamConnection
                        Return "Upstream Pipe"
                    Case Junction.BaseAreaTypeEnum.bsDownstreamConnection
                        Return "Downstream Pipe"
                    Case Junction.BaseAreaTypeEnum.bsUserDefined
                        Return CommonStrings.ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(GlobalDeclarations.AREA_UNITS, mvarBaseAreaUnits).Trim
                    Case Junction.BaseAreaTypeEnum.bsCalculate
                        Return CommonStrings.ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(GlobalDeclarations.AREA_UNITS, mvarBaseAreaUnits).Trim
                End Select
            Case Junction.ModelDataEnum.mDHeatDefault2
                ' Only the codes 5, 3 and 2 get a label; every other value, such as 0 or 4, reads
                ' "None".
                If mvarOptimizeFlag = 5 Then
                    Return "Sized"
                ElseIf mvarOptimizeFlag = 3 Then
                    Return "Cost in Sizing"
                ElseIf mvarOptimizeFlag = 2 Then
                    Return "Cost Report Only"
                Else
                    Return "None"
                End If
            ' These Case labels have empty bodies, and VB cases do not fall through, so each of
            ' these IDs returns Nothing rather than running the heat-rate-alternate branch.
            Case Junction.ModelDataEnum.mDHeatDefault3
            Case Junction.ModelDataEnum.mDHeatDefault4
            Case Junction.ModelDataEnum.mDHeatDefault5
            Case Junction.ModelDataEnum.mDHeatDefault6
            Case Junction.ModelDataEnum.mDHeatDefault7
            Case Junction.ModelDataEnum.mDHeatDefault8
            Case Junction.ModelDataEnum.mDHeatDefault9
            Case Junction.ModelDataEnum.mDHeatDefault10
            Case Junction.ModelDataEnum.mDHeatHeatRateAlt
                Select Case HexType
                    Case GlobalDeclarations.HexEnum.hxTRSet
                        ' For the temperature-rise type, the same HeatRate pair is shown with
                        ' temperature units; every other type gives "N/A".
                        If CommonStrings.UnitsExist(HeatRateUnits) Then Return CommonStrings.ToSTR(HeatRate) & " " & GetCustomDisplayUnit(GlobalDeclarations.TEMPERATURE_UNITS, HeatRateUnits).Trim
                        Return "N/A"
                    Case Else : Return "N/A"
                End Select
            Case Junction.ModelDataEnum.mDHeatHeatRateCalculated
                Select Case HexType
                    Case GlobalDeclarations.HexEnum.hxESet
                        ' The unit family is passed as the literal 21 rather than as a named
                        ' constant; the value and unit index are still HeatRate and HeatRateUnits.
                        If CommonStrings.UnitsExist(HeatRateUnits) Then Return CommonStrings.ToSTR(HeatRate) & " " & GetCustomDisplayUnit(21, HeatRateUnits).Trim
                        Return "N/A"
                    Case Else : Return "N/A"
                End Select
            Case Junction.ModelDataEnum.mDHeatExchangerFixedHeat
                ' Only the raw-data heat rate type returns "Yes"; every other HexType returns
                ' "N/A".
                If HexType = GlobalDeclarations.HexEnum.hxRawDataHeatRate Then Return "Yes" Else Return "N/A"
            ' These two IDs also have empty bodies, so they return Nothing.
            Case Junction.ModelDataEnum.mDHeatCreateNewInitialConditions
            Case Junction.ModelDataEnum.mDHeatApplyInitialConditionsToParent
            Case Junction.ModelDataEnum.mDHeatReferenceDensity
                ' Any RefDensityType other than the three listed returns Nothing.
                Select Case RefDensityType
                    Case GlobalDeclarations.refdensityEnum.NoCorrection
                        Return "No Correction"
                    Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                        Return "Water @STP"
                    Case GlobalDeclarations.refdensityEnum.UserSpecified
                        ' This branch formats with ToString rather than CommonStrings.ToSTR,
                        ' passes the literal 8 as the unit family, and does not Trim, so any
                        ' padding in the unit text is kept.
                        Return RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits)
                End Select
            Case Junction.ModelDataEnum.mDHeatTransientHeatRate
                ' When transient features are hidden, this and each transient ID below return
                ' Nothing rather than "No".
                If ComponentData.ShowTransientFeatures() Then
                    ' A table is returned only when YDataVaries(1) is true for the heat-rate
                    ' transient entry; otherwise the answer is "No".
                    If mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).YDataVaries(1) Then
                        mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Clear()
                        ' Every transient table starts with "Data Point" and "Time" columns, and
                        ' HexType then adds one or two value columns; a HexType not listed below
                        ' leaves only these two headers.
                        mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                        mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Time")
                        Select Case HexType
                            Case GlobalDeclarations.HexEnum.hxHeatRate
                                ' A PctDependentValues of 0 selects absolute labels; any other
                                ' value switches to percent-of-steady-state labels, which contain
                                ' a line break.
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Heat Rate")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Heat Rate of" & vbNewLine & "Steady State")
                                End If
                            ' For these types, the transient is described by two value columns,
                            ' flow rate and inlet temperature.
                            Case GlobalDeclarations.HexEnum.hxOutletCooledByCooler, GlobalDeclarations.HexEnum.hxAllDesign, GlobalDeclarations.HexEnum.hxAdiabaticPlug,
                            GlobalDeclarations.HexEnum.hxAdiabaticPipeSection, GlobalDeclarations.HexEnum.hxRawDataDPDPIntoPipe, GlobalDeclarations.HexEnum.hxRawDataDPDPIntoTank,
                            GlobalDeclarations.HexEnum.hxLimitedTempSet2OutletCooledByCooler
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Flow Rate")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Inlet Temperature")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Flow Rate of" & vbNewLine & "Steady State")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Inlet Temperature of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxTempSet, GlobalDeclarations.HexEnum.hxInputHeatToOutlet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Outlet Temperature")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Outlet Temperature of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxTRSet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Temperature Rise")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Temperature Rise of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxESet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Enthalpy Rise")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Enthalpy Rise of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxRawDataHeatRate
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Flow Rate")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("Heat Rate")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Flow Rate of" & vbNewLine & "Steady State")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).HeaderColumnNames.Add("% Heat Rate of" & vbNewLine & "Steady State")
                                End If
                        End Select
                        ' CurveType is always set to XY interpolation for the transient table,
                        ' overwriting its earlier value.
                        mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate).CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        ' The "Yes - Table" caption is paired with the array element itself, so
                        ' the caller holds the same object that mvarTransientData keeps.
                        Return System.Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(Junction.TransientValuesEnum.EnumHeatRate))
                    Else
                        Return "No"
                    End If
                End If
            ' Headers for the secondary inlet temperature table follow the same HexType and
            ' PctDependentValues rules as the heat-rate table, so both tables get identical column
            ' labels for a given type.
            Case Junction.ModelDataEnum.mDHeatTransientSecondaryInletTemperature
                If ComponentData.ShowTransientFeatures() Then
                    If mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).YDataVaries(1) Then
                        mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Clear()
                        mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Data" & vbNewLine & "Point")
                        mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Time")
                        Select Case HexType
                            Case GlobalDeclarations.HexEnum.hxHeatRate
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Heat Rate")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Heat Rate of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxOutletCooledByCooler, GlobalDeclarations.HexEnum.hxAllDesign, GlobalDeclarations.HexEnum.hxAdiabaticPlug,
                                GlobalDeclarations.HexEnum.hxAdiabaticPipeSection, GlobalDeclarations.HexEnum.hxRawDataDPDPIntoPipe, GlobalDeclarations.HexEnum.hxRawDataDPDPIntoTank,
                                GlobalDeclarations.HexEnum.hxLimitedTempSet2OutletCooledByCooler
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Flow Rate")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Inlet Temperature")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Flow Rate of" & vbNewLine & "Steady State")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Inlet Temperature of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxTempSet, GlobalDeclarations.HexEnum.hxInputHeatToOutlet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Outlet Temperature")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Outlet Temperature of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxTRSet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Temperature Rise")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Temperature Rise of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxESet
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Enthalpy Rise")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Enthalpy Rise of" & vbNewLine & "Steady State")
                                End If
                            Case GlobalDeclarations.HexEnum.hxRawDataHeatRate
                                If PctDependentValues = 0 Then
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Flow Rate")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("Heat Rate")
                                Else
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Flow Rate of" & vbNewLine & "Steady State")
                                    mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).HeaderColumnNames.Add("% Heat Rate of" & vbNewLine & "Steady State")
                                End If
                        End Select
                        mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp).CurveType = GlobalDeclarations.curvefittypeEnums.curvefittypeXYInterpolation
                        ' As with the heat-rate table, the caller receives the array element
                        ' itself, with its headers and CurveType already rewritten.
                        Return System.Tuple.Create(Of String, RawDataSet)("Yes - Table", mvarTransientData(Junction.TransientValuesEnum.EnumSecondaryInletTemp))
                    Else
                        Return "No"
                    End If
                End If
            Case Junction.ModelDataEnum.mDHeatTransientValuesPctDependent
                If ComponentData.ShowTransientFeatures() Then
                    ' Any nonzero PctDependentValues reads "Yes".
                    If PctDependentValues = 0 Then Return "No" Else Return "Yes"
                End If
            Case Junction.ModelDataEnum.mDHeatTransientRepeatTime
                If ComponentData.ShowTransientFeatures() Then
                    ' A TransientSpecialCondition outside the four listed values returns Nothing.
                    Select Case TransientSpecialCondition
                        Case Junction.TransientHrSpecialCombEnum.dsNOTRAN
                            Return "N/A"
                        Case Junction.TransientHrSpecialCombEnum.dsNORMAL
                            Return "None"
                        Case Junction.TransientHrSpecialCombEnum.dsIGNORE
                            Return "Ignore Transient"
                        Case Junction.TransientHrSpecialCombEnum.dsINFINITEPIPE
                            Return "Infinite Pipe"
                    End Select
                End If
            Case Junction.ModelDataEnum.mDHeatTransientRepeat
                If ComponentData.ShowTransientFeatures() Then
                    ' Only the first element of mvarRepeatTransient is read; any nonzero value
                    ' reports "Yes".
                    If mvarRepeatTransient(0) <> 0 Then Return "Yes" Else Return "No"
                End If
            Case Junction.ModelDataEnum.mDHeatTransientAbsoluteTime
                If ComponentData.ShowTransientFeatures() Then
                    ' An AbsoluteTime of 0 reads "Start Time"; any other value reads "Event".
                    If AbsoluteTime = 0 Then Return "Start Time" Else Return "Event"
                End If
            Case Junction.ModelDataEnum.mDHeatTransientStartEvent
                If ComponentData.ShowTransientFeatures() Then
                    ' A negative event parameter means no event; index 0 is read for the start
                    ' event and index 1 for the stop event. For example, -1 gives "Does Not Exist"
                    ' and 0 gives "Exists".
                    If mvarEventParameter(0) >= 0 Then Return "Exists" Else Return "Does Not Exist"
                End If
            Case Junction.ModelDataEnum.mDHeatTransientStopEvent
                If ComponentData.ShowTransientFeatures() Then
                    ' This uses the same sign test as the start event, applied to the second
                    ' element of mvarEventParameter.
                    If mvarEventParameter(1) >= 0 Then Return "Exists" Else Return "Does Not Exist"
                End If
        End Select


    End Function

End Class
