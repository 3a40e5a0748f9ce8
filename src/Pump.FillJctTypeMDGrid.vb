' Appends the display cells for one pump parameter, chosen by ParamNum, to the row being built in
' ClipSB. It reads the pump's own fields, and for several parameters the active configuration
' mvarPumpConfig(CurrentConfig). Every value goes in as a tab followed by text, so each appended
' piece is one column cell. Each branch writes the same number of cells whichever sub-case it
' takes, padding with bare tabs, "N/A" or placeholders so that rows for different pumps line up in
' the same columns. Parameters shown elsewhere, or not at all, return at once and append nothing.
' The only thing read from ParentObj is its elevation units.
Option Strict Off
Option Explicit On

Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Partial Friend Class Pump
    Inherits CodeBase.PumpCommon

    ''' <summary>
    ''' Writes its result only into ClipSB and returns nothing. Each case appends zero or more
    ''' cells, and each cell starts with vbTab. Callers therefore get a row segment that already
    ''' carries its leading separators. ParentObj and ParamNum are passed ByRef but are only read
    ''' here.
    ''' </summary>
    Public Sub FillJctTypeMDGrid(ByRef ParentObj As JunctionCommon, ByRef ParamNum As Integer, ByRef ClipSB As System.Text.StringBuilder)

        'FillJctTypeMDGrid function:
        '   Returns specific parameter values

        If EXE_Mode Then On Error Resume Next

        ' Loop counter shared by the constraint-name join and the five-cell curve-fit loops.
        Dim i As Integer

        ' VB cases do not fall through. Nothing follows End Select, so a case that ends in Exit
        ' Sub and a case with an empty body both return having appended nothing.
        Select Case ParamNum
            Case PumpParams.ppPumpType
                ' Writes one cell holding a type label. For curve pumps the label depends on the
                ' category: CompressorMap pumps get a compressor-map label and all others a
                ' compressor/fan curve label.
                Select Case PumpType
                    Case PumpTypeEnum.PumpTypeCurve
                        If PumpCategory = PumpCategoryEnum.CompressorMap Then
                            ClipSB.Append(vbTab & "Compressor Map")
                        Else
                            ClipSB.Append(vbTab & "Comp./Fan Curve")
                        End If
                    Case PumpTypeEnum.PumpTypeVolFlow
                        ClipSB.Append(vbTab & "Vol. Flow")
                    Case PumpTypeEnum.PumpTypeMassFlow
                        ClipSB.Append(vbTab & "Mass Flow")
                    Case PumpTypeEnum.PumpTypeFixedHeadRise
                        ClipSB.Append(vbTab & "Fixed Head Rise")
                    Case PumpTypeEnum.PumpTypeFixedPressureRise
                        ClipSB.Append(vbTab & "Fixed Pressure Rise")
                    Case PumpTypeEnum.PumpTypeFixedCompressionRatio
                        ClipSB.Append(vbTab & "Fixed Compresion Ratio")
                    Case PumpTypeEnum.PumpTypeReciprocatingCompressor
                        ' The label wording depends on the value GetAppNumber returns. For any
                        ' value other than the two tested, this pump type appends no cell.
                        If GetAppNumber("") = 9 Then
                            ClipSB.Append(vbTab & "Reciprocating Pump")
                        ElseIf GetAppNumber("") = 20 Then
                            ClipSB.Append(vbTab & "Reciprocating Compressor")
                        End If
                End Select
            Case PumpParams.ppPumpConfig
                ' Trace of the nested If: a variable-speed pump with CurrentConfig 2 shows
                ' configuration 2's ConfigName, or "N/A" for a CompressorMap pump. A
                ' variable-speed pump with CurrentConfig 0 shows "Undefined". Any other pump type
                ' shows "N/A". VB's And evaluates both sides, but this only reads fields and does
                ' not index the array.
                ClipSB.Append(vbTab & If(PumpType = pumptypeVariableSpeed And CurrentConfig > 0, If(PumpCategory = PumpCategoryEnum.CompressorMap, "N/A", mvarPumpConfig(CurrentConfig).ConfigName), If(PumpType = pumptypeVariableSpeed, "Undefined", "N/A")))
            Case PumpParams.ppfluidtype
                Exit Sub
            Case PumpParams.ppDesignFlowHead
                ' There are three layouts. With known units it writes value, display unit and, in
                ' settling-slurry mode, a slurry flow label. A fixed compression ratio writes the
                ' value with an empty unit cell. Otherwise it writes blanks. In every layout the
                ' cell count is two, plus one in settling mode.
                If UnitsExist(DesignFlowHeadUnits) Then
                    ClipSB.Append(vbTab & ToSTR(DesignFlowHead))
                    ' The unit family comes from the pump type, so the same DesignFlowHeadUnits
                    ' string is labelled as flow, head or pressure according to what the pump
                    ' fixes.
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits.Trim()))
                    ' The slurry column exists only in settling mode. The blank branch below adds
                    ' a matching empty cell so the columns stay aligned.
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab & Junction_Mod.SlurryFlowText(SlurryFlowType))
                    End If
                ElseIf PumpType = PumpTypeEnum.PumpTypeFixedCompressionRatio Then
                    ' A compression ratio has no units, so this writes the number with an empty
                    ' unit cell in place of a unit lookup.
                    ClipSB.Append(vbTab & ToSTR(DesignFlowHead))
                    ClipSB.Append(vbTab & "")
                Else
                    ' Two empty cells stand in for value and unit when neither units nor a
                    ' compression ratio apply.
                    ClipSB.Append(vbTab & vbTab)
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab)
                    End If
                End If
            Case PumpParams.ppSpeed
                ' Shows the fixed speed as Speed times 100, only for a variable-speed pump with no
                ' control. For example, Speed 0.85 gives "85". Any other pump gets one empty cell.
                ClipSB.Append(vbTab & If(PumpType = pumptypeVariableSpeed And ControlType = PumpCtrlTypeEnum.ctrlNone, ToSTR(Speed * 100), ""))
            Case PumpParams.ppControlIfExceeded
                ' Only discharge- or suction-pressure control pumps use this setting. Codes 0, 1
                ' and 2 map to No, Above and Below. Any other code appends no cell, while
                ' non-control pumps get one empty cell.
                If IsControlDischargePressurePump Or IsControlSuctionPressurePump Then
                    Select Case ControlIfExceeded
                        Case 0
                            ClipSB.Append(vbTab & "No")
                        Case 1
                            ClipSB.Append(vbTab & "Above")
                        Case 2
                            ClipSB.Append(vbTab & "Below")
                    End Select
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppViscosityCorrection
                ' Any setting other than VCDisable counts as "Yes", so every enabled correction
                ' variant reads the same here.
                ClipSB.Append(vbTab & If(ViscosityCorrection <> ViscosityCorrectionEnum.VCDisable, "Yes", "No"))
            Case ppPumpInterstageBleed
                Exit Sub
            Case PumpParams.ppThermalPercentage
                ClipSB.Append(vbTab & ToSTR(ThermalPercentage))
                ' Writes two cells, the percentage and its display unit. It appends these without
                ' checking whether the units exist.
                ClipSB.Append(vbTab & GetCustomDisplayUnit(PERCENT_UNITS, ThermalPercentageUnits))
            Case PumpParams.ppSealDrag
                ' CurrentSealDrag selects which seal-drag entry is shown, and 0 or below means
                ' none is selected. Both fallbacks write two empty cells to match the value and
                ' unit pair.
                If CurrentSealDrag > 0 Then
                    If UnitsExist(SealDragUnits(CurrentSealDrag)) Then
                        ClipSB.Append(vbTab & SealDrag(CurrentSealDrag))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(POWER_UNITS, SealDragUnits(CurrentSealDrag).Trim()))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case PumpParams.ppshaftsize
                ' Writes value and length unit, or two empty cells when the shaft size units are
                ' not set.
                If UnitsExist(ShaftSizeUnits) Then
                    ClipSB.Append(vbTab & ToSTR(ShaftSize))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, ShaftSizeUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case PumpParams.ppMaxImpellerDia
                ' Maximum and minimum diameters share one unit string, giving three cells: max,
                ' min, unit. Three blanks replace them when the units are missing.
                If UnitsExist(MaxMinImpellerDiaUnits) Then
                    ClipSB.Append(vbTab & ToSTR(MaxImpellerDia))
                    ClipSB.Append(vbTab & ToSTR(MinImpellerDia))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, MaxMinImpellerDiaUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppRefDensityType
                ' Each listed type writes two cells. The fixed choices write a label and an empty
                ' cell, and a user value writes the number and its density unit. A type not listed
                ' appends nothing.
                Select Case RefDensityType
                    Case refdensityEnum.NoCorrection
                        ClipSB.Append(vbTab & "No Correction" & vbTab)
                    Case refdensityEnum.WaterAtSTP
                        ClipSB.Append(vbTab & "Water @STP" & vbTab)
                    Case refdensityEnum.UserSpecified
                        ClipSB.Append(vbTab & RefDensityUserValue.ToString() & vbTab & GetCustomDisplayUnit(DENSITY_UNITS, RefDensityUserUnits))
                End Select
            Case PumpParams.ppOptimizeFlag
                ' Only the flag values 5, 3 and 2 have labels. Every other value, including 0,
                ' reads "None".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & "Sized")
                ElseIf mvarOptimizeFlag = 3 Then
                    ClipSB.Append(vbTab & "Cost in Sizing")
                ElseIf mvarOptimizeFlag = 2 Then
                    ClipSB.Append(vbTab & "Cost Report Only")
                Else
                    ClipSB.Append(vbTab & "None")
                End If
            Case PumpParams.ppUnitCostsName
                ' The cost list name means something only when the pump is sized (flag 5). Every
                ' other flag shows "N/A".
                If mvarOptimizeFlag = 5 Then
                    ClipSB.Append(vbTab & PumpListName)
                Else
                    ClipSB.Append(vbTab & "N/A")
                End If
            Case PumpParams.ppNumConstraints
                ' Zero constraints show "None". Otherwise the names are joined with ", ". For
                ' example, two constraints named A and B give the single cell "A, B".
                If mvarNumConstraints = 0 Then
                    ClipSB.Append(vbTab & "None")
                Else
                    Dim ConnectionString As String
                    ConnectionString = ""
                    ' Constraint names are read from index 1 up to mvarNumConstraints, so index 0
                    ' of mvarConstraintName is not used.
                    For i = 1 To mvarNumConstraints
                        If i > 1 Then
                            ConnectionString = ConnectionString & ", "
                        End If
                        ConnectionString = ConnectionString & mvarConstraintName(i)
                    Next i
                    ClipSB.Append(vbTab & ConnectionString)
                End If
            Case PumpParams.ppFlowRate
                ' Curve pumps get four cells: flow label, flow unit, pressure label, pressure
                ' unit. Non-curve pumps get four empty cells. A FlowType or PressureType value not
                ' listed below leaves out its pair of cells.
                If PumpType = PumpTypeEnum.PumpTypeCurve Then
                    Select Case FlowType
                        Case FlowTypeEnum.TYPE_VOLFLOW
                            ClipSB.Append(vbTab & "Vol. Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(VOLFLOWRATE_UNITS, FlowUnits.Trim()))
                        Case FlowTypeEnum.TYPE_MASSFLOW
                            ClipSB.Append(vbTab & "Mass Flow Rate")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(MASSFLOWRATE_UNITS, FlowUnits.Trim()))
                        Case FlowTypeEnum.TYPE_MASSFLOW_CORRECTED
                            ClipSB.Append(vbTab & "Corrected Mass Flow")
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(MASSFLOWRATE_UNITS, FlowUnits.Trim()))
                        Case FlowTypeEnum.TYPE_MASSFLOW_NONDIMENSIONAL
                            ClipSB.Append(vbTab & "Non-dimensional Mass Flow")
                            ' The non-dimensional unit is built from three display units as "mass
                            ' flow unit * temperature unit^0.5 / pressure unit", still inside one
                            ' cell.
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(MASSFLOWRATE_UNITS, FlowUnits.Trim()) & " * " & GetCustomDisplayUnit(TEMPERATURE_UNITS, RefInletTemperatureUnits.Trim) & "^0.5 / " & GetCustomDisplayUnit(PRESSURE_UNITS, RefInletPressureUnits.Trim))
                    End Select

                    ' A compressor map is always shown as a stagnation pressure ratio, whatever
                    ' PressureType holds.
                    If PumpCategory = PumpCategoryEnum.CompressorMap Then
                        ClipSB.Append(vbTab & "Stagnation Pressure Ratio")
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(PERCENT_UNITS, PressureUnits.Trim()))
                    Else
                        ' PressureType picks both the label and the unit family used to turn
                        ' PressureUnits into display text: length for head, pressure difference
                        ' for pressure, percent for a ratio.
                        Select Case PressureType
                            Case PressureTypeEnum.TYPE_HGL
                                ClipSB.Append(vbTab & "Head Rise")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, PressureUnits.Trim()))
                            Case PressureTypeEnum.TYPE_PRESSURE
                                ClipSB.Append(vbTab & "Pressure Rise")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(PRESSURE_DIFF_UNITS, PressureUnits.Trim()))
                            Case PressureTypeEnum.TYPE_COMPRESSION_RATIO
                                ClipSB.Append(vbTab & "Compression Ratio")
                                ClipSB.Append(vbTab & GetCustomDisplayUnit(PERCENT_UNITS, PressureUnits.Trim()))
                        End Select
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppEqnCurveFit
                ' The CurrentConfig > 0 test must hold before the With indexes mvarPumpConfig.
                ' AndAlso skips the category test when the earlier terms fail. CompressorMap pumps
                ' and pumps without a configuration get five empty cells.
                If PumpType = PumpTypeEnum.PumpTypeCurve And CurrentConfig > 0 AndAlso PumpCategory <> PumpCategoryEnum.CompressorMap Then
                    With mvarPumpConfig(CurrentConfig)
                        If .CurveFitType = CurveFitTypeEnum.cfEquation Then
                            ' Always five cells. The NumCurveFitConsts constants are written and
                            ' the rest are padded with 0. For example, NumCurveFitConsts = 3
                            ' gives c0, c1, c2, 0, 0. This keeps the column count fixed for any
                            ' curve order.
                            For i = 0 To 4
                                If i < .NumCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(.CurveFitConstant(i)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next
                        ' An XY-data fit has no constants, so all five cells hold the "XY-Data"
                        ' marker. A fit type that is neither equation nor XY appends nothing.
                        ElseIf .CurveFitType = CurveFitTypeEnum.cfXY Then
                            For i = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                    End With
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppNPSHEqnCurveFit
                ' This NPSH curve check has no CompressorMap exclusion. Unlike the head fit above,
                ' it writes a constant while i is at most NumNPSHCurveFitConsts. A count of 3
                ' therefore writes indices 0 to 3 and pads one 0, for five cells in all.
                If PumpType = PumpTypeEnum.PumpTypeCurve And CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        If .NPSHCurveFitType = CurveFitTypeEnum.cfEquation Then
                            For i = 0 To 4
                                If i <= .NumNPSHCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(.NPSHCurveFitConstant(i)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next
                        ElseIf .NPSHCurveFitType = CurveFitTypeEnum.cfXY Then
                            For i = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                    End With
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppEffEqnCurveFit
                If PumpType = PumpTypeEnum.PumpTypeCurve And CurrentConfig > 0 AndAlso PumpCategory <> PumpCategoryEnum.CompressorMap Then
                    With mvarPumpConfig(CurrentConfig)
                        ' The efficiency fit type is compared with the numbers 1 and 2 rather than
                        ' enum members. Other values append no cells.
                        If .EffCurveFitType = 1 Then
                            For i = 0 To 4
                                ' Uses the same "at most the count" test as the NPSH fit. A count
                                ' of 2 writes indices 0 to 2 and then two zeros.
                                If i <= .NumEffCurveFitConsts Then
                                    ClipSB.Append(vbTab & ToSTR(.EffCurveFitConstant(i)))
                                Else
                                    ClipSB.Append(vbTab & ToSTR(0))
                                End If
                            Next
                        ElseIf .EffCurveFitType = 2 Then
                            For i = 0 To 4
                                ClipSB.Append(vbTab & "XY-Data")
                            Next
                        End If
                    End With
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppNPSHAffinityExponent
                ' Writes one cell with the current configuration's NPSH affinity exponent, or an
                ' empty cell when there is no curve configuration.
                If PumpType = PumpTypeEnum.PumpTypeCurve And CurrentConfig > 0 Then
                    ClipSB.Append(vbTab & ToSTR(mvarPumpConfig(CurrentConfig).NPSHAffinityExponent))
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppRunoutFlow
                ' Runout flow units are labelled with the family that matches the pump's FlowType,
                ' so volumetric and mass curves show different unit families. Two blanks replace
                ' value and unit otherwise.
                If PumpType = PumpTypeEnum.PumpTypeCurve And CurrentConfig > 0 Then
                    If UnitsExist(mvarPumpConfig(CurrentConfig).RunoutFlowUnits) Then
                        ClipSB.Append(vbTab & ToSTR(mvarPumpConfig(CurrentConfig).RunoutFlow))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), mvarPumpConfig(CurrentConfig).RunoutFlowUnits))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case PumpParams.pppercentthermal
                ' A zero or negative percentage is shown as "Isentropic" rather than a number.
                If ThermalPercentage > 0 Then
                    ClipSB.Append(vbTab & ToSTR(ThermalPercentage))
                Else
                    ClipSB.Append(vbTab & "Isentropic")
                End If
            Case PumpParams.ppPumpRatedConditions
                Exit Sub
            Case PumpParams.ppPumpFourQuadRatedCondition
                Exit Sub
            Case PumpParams.ppNPSHRefElevation
                ' The NPSH reference elevation is displayed in the parent junction's elevation
                ' units, which is the only use of ParentObj.
                If UnitsExist(ParentObj.ElevationUnits) Then
                    ClipSB.Append(vbTab & ToSTR(mvarNPSHRefElevation))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, ParentObj.ElevationUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case PumpParams.ppNominalEfficiency
                If UnitsExist(NominalEfficiencyUnits) Then
                    ClipSB.Append(vbTab & ToSTR(NominalEfficiency))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(PERCENT_UNITS, NominalEfficiencyUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            Case PumpParams.ppNominalNPSH
                If UnitsExist(NominalNPSHUnits) Then
                    ClipSB.Append(vbTab & ToSTR(NominalNPSH))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, NominalNPSHUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If
            ' Waterhammer and regime parameters add no cells here.
            Case PumpParams.ppHammer, PumpParams.ppHammerOutputType _
                , PumpParams.ppHammerOutputStation, PumpParams.ppHammerOutputTime, PumpParams.ppHammerImpulseStart, PumpParams.ppHammerImpulseFinish _
                , PumpParams.ppHammerStartHead, PumpParams.ppHammerStartFlow, PumpParams.ppHammerAllowShutoffHead, PumpParams.ppHammerImpulseType _
                , PumpParams.ppHammerSSMatching, PumpParams.ppHammerUseStartupPlanner, PumpParams.ppRegimeTypes
                Exit Sub
            Case PumpParams.ppNumPumps
                ' The first matching Case wins. NumPumps of -1, 0 or 1 shows "1". A value of 3
                ' reaches the second Case and shows NumberParallelPumps with " Parallel". A value
                ' of -2 reaches the third Case and shows NumberSeriesPumps with " Series". The
                ' sign of NumPumps only chooses the arrangement; the count shown comes from the
                ' other fields.
                Select Case NumPumps
                    Case -1 To 1
                        ClipSB.Append(vbTab & "1")
                    Case Is > 0
                        ClipSB.Append(vbTab & ToSTR(NumberParallelPumps) & " Parallel")
                    Case Is < 0
                        ClipSB.Append(vbTab & ToSTR(NumberSeriesPumps) & " Series")
                End Select
            Case PumpParams.ppImpellerRatio
                ' Curve pumps show either a ratio or a size. An ImpellerVariationType of 1 or less
                ' shows the ratio as a percent, for example 0.92 gives "92%". Larger types show
                ' ImpellerSize with the configuration's diameter unit, which needs CurrentConfig
                ' of at least 1. Everything else gets one empty cell.
                If PumpType = PumpTypeEnum.PumpTypeCurve Then
                    If PumpCategory = PumpCategoryEnum.CompressorMap Then
                        ClipSB.Append(vbTab & "N/A")
                    ElseIf ImpellerVariationType <= 1 Then
                        ClipSB.Append(vbTab & ToSTR(ImpellerRatio * 100) & "%")
                    ElseIf CurrentConfig >= 1 Then
                        ClipSB.Append(vbTab & ToSTR(ImpellerSize) & " " & GetCustomDisplayUnit(LENGTH_UNITS, PumpConfig(CurrentConfig).ImpellerDiaUnits))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppHasVariableSpeedControl
                ' All the transient cases that follow are gated on ShowTransientFeatures. When it
                ' is false they append no cell at all, unlike most other cases, which pad with
                ' blanks.
                If ShowTransientFeatures() Then
                    ' Reads the speed series from the transient data. "Yes" means YDataVaries(1)
                    ' reports that its values change, so a constant speed series shows "No".
                    Dim TranSeries As RawDataSet = mvarTransientData(PumpTransientDataIndex.pttdcSpeed)
                    If TranSeries.YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case PumpParams.ppHasSpeedUpUnderRetardation
                If ShowTransientFeatures() Then
                    ' Same test applied to the supplied-power series, reported as speed-up under
                    ' retardation.
                    Dim TranSeries As RawDataSet = mvarTransientData(PumpTransientDataIndex.pttdcSuppliedPower)
                    If TranSeries.YDataVaries(1) Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case PumpParams.ppPercentDependentValues
                If ShowTransientFeatures() Then
                    ' A value of 0 is shown as "Yes" and every other value as "No".
                    If PctDependentValues = 0 Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case PumpParams.ppTransientSpecialCondition
                If ShowTransientFeatures() Then
                    ' Only codes 0 and 1 have labels. Other codes append nothing.
                    Select Case TransientSpecialCondition
                        Case 0
                            ClipSB.Append(vbTab & "None")
                        Case 1
                            ClipSB.Append(vbTab & "Ignore Transient")
                    End Select
                End If
            Case PumpParams.ppRepeatTransient
                If ShowTransientFeatures() Then
                    ' Only the first element of mvarRepeatTransient is checked.
                    If mvarRepeatTransient(0) <> False Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                End If
            Case PumpParams.ppAbsoluteTime
                If ShowTransientFeatures() Then
                    ' False means times count from the start of the run. True means they are
                    ' relative to an event.
                    If AbsoluteTime = False Then
                        ClipSB.Append(vbTab & "Start Time")
                    Else
                        ClipSB.Append(vbTab & "Event")
                    End If
                End If
            Case PumpParams.ppEventParameter
                If ShowTransientFeatures() Then
                    ' Element 0 holds the start event. A negative value means no event is set, and
                    ' zero or above means one exists.
                    If mvarEventParameter(0) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case PumpParams.ppShutdownEventParameter
                If ShowTransientFeatures() Then
                    ' Element 1 is tested here for the shutdown event, using the same rule that a
                    ' negative value means none.
                    If mvarEventParameter(1) >= 0 Then
                        ClipSB.Append(vbTab & "Exists")
                    Else
                        ClipSB.Append(vbTab & "Does Not Exist")
                    End If
                End If
            Case PumpParams.ppIntegralCheckValve
                If IntegralCheckValve Then
                    ClipSB.Append(vbTab & "Yes")
                Else
                    ClipSB.Append(vbTab & "No")
                End If
            Case PumpParams.ppStagnationStatic
                ' A compressor map is always reported as stagnation, whatever the Stagnation field
                ' holds.
                If PumpCategory = PumpCategoryEnum.CompressorMap Then
                    ClipSB.Append(vbTab & "Stagnation")
                ElseIf Stagnation = pumppressuremodeStagnation Then
                    ClipSB.Append(vbTab & "Stagnation")
                Else
                    ClipSB.Append(vbTab & "Static")
                End If
            Case PumpParams.ppControlValue
                ' Applies only to controlled curve pumps with known control units. It writes
                ' value, unit and a control-location cell, plus a slurry cell in settling mode.
                ' Any other pump gets three blanks, plus one in settling mode, so both paths have
                ' the same width.
                If PumpType = PumpTypeEnum.PumpTypeCurve And UnitsExist(ControlUnits) And ControlType <> PumpCtrlTypeEnum.ctrlNone Then
                    ClipSB.Append(vbTab & ToSTR(ControlValue))
                    ' The unit family depends on the control type, so ControlUnits is labelled as
                    ' pressure, flow or another quantity to match what is controlled.
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(GetControlTypeUnitFamily(ControlType), ControlUnits))
                    ' The third cell names the control location and pressure basis. Control on
                    ' other quantities leaves it empty.
                    If IsControlDischargePressurePump Then
                        If ControlPressureStagnation = pumppressuremodeStagnation Then
                            ClipSB.Append(vbTab & "Discharge Stagnation")
                        Else
                            ClipSB.Append(vbTab & "Discharge Static")
                        End If
                    ElseIf IsControlSuctionPressurePump Then
                        If ControlPressureStagnation = pumppressuremodeStagnation Then
                            ClipSB.Append(vbTab & "Suction Stagnation")
                        Else
                            ClipSB.Append(vbTab & "Suction Static")
                        End If
                    Else
                        ClipSB.Append(vbTab)
                    End If
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab & Junction_Mod.SlurryFlowText(SlurryFlowType))
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab)
                    If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                        ClipSB.Append(vbTab)
                    End If
                End If
            Case PumpParams.ppControlPressureStagnation
                Exit Sub
            Case PumpParams.ppslurrypumpderatemethod
                ' With SSL enabled it writes four cells: method, impeller size and unit (or "See
                ' Configuration" and an empty cell, or two blanks), then percent fines. With SSL
                ' disabled only the method cell is written.
                If SSLEnabled Then
                    ClipSB.Append(vbTab & DerateMethodText(SlurryDerateMethod))
                    ' The >= test depends on the order of the enum. Every method at or after
                    ' FromPercentFines carries an impeller size.
                    If SlurryDerateMethod >= Pump.DerateMethodEnum.FromPercentFines Then
                        ' A link value of 0 means the size is taken from the configuration, so a
                        ' marker and an empty cell replace the number and unit.
                        If SlurryDerateImpellerLink = 0 Then
                            ClipSB.Append(vbTab & "See Configuration" & vbTab)
                        Else
                            ClipSB.Append(vbTab & ToSTR(SlurryDerateImpellerSize))
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, SlurryDerateImpellerSizeUnits.Trim()))
                        End If
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                    ' The percent-fines value applies only to exactly FromPercentFines. Later
                    ' methods get an empty cell here.
                    If SlurryDerateMethod = Pump.DerateMethodEnum.FromPercentFines Then
                        ClipSB.Append(vbTab & ToSTR(SlurryDeratePercentFines))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & DerateMethodText(SlurryDerateMethod))
                End If
            Case PumpParams.ppslurrypumpEfficiencyDerateMethod
                If SSLEnabled Then
                    ' Efficiency derating is shown only for methods at or after FromPercentFines.
                    ' Type 0 follows the head derating, and any other type shows its own value.
                    If SlurryDerateMethod >= Pump.DerateMethodEnum.FromPercentFines Then
                        If SlurryEffDeratingType = 0 Then
                            ClipSB.Append(vbTab & "Same As Head")
                        Else
                            ClipSB.Append(vbTab & ToSTR(SlurryEffDeratingValue))
                        End If
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ' With SSL disabled this parameter appends no cell.
                    Exit Sub
                End If
            Case PumpParams.ppPumpSubmerged
                'Pressure, Depth, and Fluid Temperature
                If SubmergedPump And UnitsExist(SubmergedPumpPressureUnits) Then
                    ClipSB.Append(vbTab & ToSTR(SubmergedPumpPressure))
                    ClipSB.Append(vbTab & GetCustomDisplayUnit(If(SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Pressure, UnitsFamily.ufPressure, UnitsFamily.ufAxialLength), SubmergedPumpPressureUnits.Trim()))
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

                ' Depth has a meaning only for surface-conditions input. A pressure specification
                ' writes two blanks so the depth columns still exist.
                If SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions Then
                    If SubmergedPump And UnitsExist(SubmergedPumpDepthUnits) Then
                        ClipSB.Append(vbTab & ToSTR(SubmergedPumpDepth))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(LENGTH_UNITS, SubmergedPumpDepthUnits.Trim()))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else 'Pressure specification, suppress depth output
                    ClipSB.Append(vbTab & vbTab)
                End If

                ' The temperature pair is written only when heat transfer is modeled. The total is
                ' therefore six cells with heat transfer and four without.
                If Output_Mod.IsHeatTransferModeled() Then
                    If SubmergedPump And UnitsExist(SubmergedPumpTemperatureUnits) Then
                        ClipSB.Append(vbTab & ToSTR(SubmergedPumpTemperature))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(TEMPERATURE_UNITS, SubmergedPumpTemperatureUnits.Trim()))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                End If
            Case PumpParams.ppPumpStaticLift
                Exit Sub
            Case PumpParams.ppDP
            ' These two parameters have empty bodies, so they append nothing, just like the Exit
            ' Sub cases.
            Case PumpParams.ppPumpSpeedUnits
            Case PumpParams.ppPumpSpeedSource
                Exit Sub
            Case PumpParams.ppInertia
                ' Inertia applies only to the pcProducerGas category. Every other path writes two
                ' blanks for value and unit.
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    If UnitsExist(InertiaUnits) Then
                        ClipSB.Append(vbTab & ToSTR(Inertia))
                        ClipSB.Append(vbTab & GetCustomDisplayUnit(INERTIA_UNITS, InertiaUnits.Trim()))
                    Else
                        ClipSB.Append(vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab)
                End If

            Case PumpParams.ppRatedSpeed
                ' The rated speed comes from RatedSpeed for pcProducerGas and from
                ' RatedPumpSpeedRPM for compressor maps. Zero or negative values, and all other
                ' categories, give one empty cell.
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    If RatedSpeed > 0.0# Then
                        ClipSB.Append(vbTab & ToSTR(RatedSpeed))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                ElseIf PumpCategory = PumpCategoryEnum.CompressorMap Then
                    If RatedPumpSpeedRPM > 0.0# Then
                        ClipSB.Append(vbTab & ToSTR(RatedPumpSpeedRPM))
                    Else
                        ClipSB.Append(vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab)
                End If

            Case PumpParams.ppFourQuadModel
                Exit Sub
            Case PumpParams.ppFourQuadDataType
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    ' A positive NumAngleIncr means four-quadrant data is present, giving three
                    ' cells: source text, increment count and angle convention. Otherwise three
                    ' blanks are written.
                    If NumAngleIncr > 0 Then
                        ClipSB.Append(vbTab & GetPumpFourQuadText(FourQuadSource, False))
                        ClipSB.Append(vbTab & ToSTR(NumAngleIncr))
                        ' Angle type 0 is labelled v/alpha. Every other value is labelled alpha/v.
                        If FourQuadDataAngleType = 0 Then
                            ClipSB.Append(vbTab & "v/alpha")
                        Else
                            ClipSB.Append(vbTab & "alpha/v")
                        End If
                    Else
                        ClipSB.Append(vbTab & vbTab & vbTab)
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppBackwardRotation
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    ' Applies to pcProducerGas only. Other categories get one empty cell.
                    If BackwardsRotationAllowed = True Then
                        ClipSB.Append(vbTab & "Yes")
                    Else
                        ClipSB.Append(vbTab & "No")
                    End If
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppUserPumpCH
                ' A negative coefficient is the marker for not set and shows "N/A". Zero and above
                ' are shown as numbers. The CQ and CE cases below follow the same rule.
                If UserPumpCH < 0 Then
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ClipSB.Append(vbTab & ToSTR(UserPumpCH))
                End If
            Case PumpParams.ppUserPumpCQ
                If UserPumpCQ < 0 Then
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ClipSB.Append(vbTab & ToSTR(UserPumpCQ))
                End If
            Case PumpParams.ppUserPumpCE
                If UserPumpCE < 0 Then
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ClipSB.Append(vbTab & ToSTR(UserPumpCE))
                End If
            Case PumpParams.ppUseSteadyState
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    ' The four correction-factor calculation paths leave this cell empty. All
                    ' other transient models show the steady-state curve source. The same list
                    ' decides the label in ppUseSteadyStateSoftware, so the two must change
                    ' together.
                    Select Case TransientModel
                        Case ComponentTransientCalcPaths.SINCLAIR_POLYNOMIAL_CENTRIFUGAL_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.FOUR_QUADRANT_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.SINCLAIR_FRICTIONFAC_CENTRIFUGAL_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.STANDARD_PUMP_CURVE_CORRECTIONFACTORS
                            ClipSB.Append(vbTab & "")
                        Case Else
                            ClipSB.Append(vbTab & GetSteadyStatePumpCurveText(FourQuadRatedConditions))
                    End Select
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppRatedHeadRise, PumpParams.ppNPSHaRequired, PumpParams.ppRatedPressureRise, PumpParams.ppFourQuadNumPoints
                Exit Sub
            Case PumpParams.ppPumpEffUserSpecValue
                Exit Sub
            Case PumpParams.ppPumpOptimalNPSHaUserSpecValue, PumpParams.ppPumpOptimalEfficiencyUserSpecValue
                Exit Sub
            Case PumpParams.ppPORSource
                ' Without a current configuration no cells are written. Otherwise the layout is
                ' label, lower and upper: three cells.
                If CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        Select Case .PORSourceType
                            ' "Not Specified" carries its own two blanks because the lower/upper
                            ' block below is skipped for negative codes.
                            Case -1
                                ClipSB.Append(vbTab & "Not Specified" & vbTab & vbTab)
                            Case 0
                                ClipSB.Append(vbTab & "User Specified")
                            Case 1
                                ClipSB.Append(vbTab & "HI 9.6.3: Ns<=4500")
                            Case 2
                                ClipSB.Append(vbTab & "HI 9.6.3: Ns>4500 and Ns<=7000")
                            Case 3
                                ClipSB.Append(vbTab & "HI 9.6.3: Ns>7000 and Ns<=10000")
                            Case 4
                                ClipSB.Append(vbTab & "HI 9.6.3: Ns>10000")
                            ' Code 610 is a separate value, not part of the 1 to 4 sequence.
                            Case 610
                                ClipSB.Append(vbTab & "API 610")
                        End Select
                        ' Any code of zero or above adds lower and upper cells. A non-negative
                        ' code not listed above gets these two cells but no label cell.
                        If .PORSourceType >= 0 Then
                            ' A bound of zero or below is treated as unset and written as an empty
                            ' cell.
                            If .PORLower > 0 Then
                                ClipSB.Append(vbTab & .PORLower.ToString())
                            Else
                                ClipSB.Append(vbTab)
                            End If
                            If .PORUpper > 0 Then
                                ClipSB.Append(vbTab & .PORUpper.ToString())
                            Else
                                ClipSB.Append(vbTab)
                            End If
                        End If
                    End With
                End If
            ' The POR check and bound parameters have an empty body and append nothing; their
            ' values are written by ppPORSource.
            Case PumpParams.ppSuppressPORCheck, PumpParams.ppPORLower, PumpParams.ppPORUpper

            Case PumpParams.ppAORSource
                Exit Sub
            Case PumpParams.ppAORFlow
                ' Writes five cells: the flow unit, then the low and high flow limits at full and
                ' minimum speed. Without a current configuration nothing is written.
                If CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        If UnitsExist(.AORFlowUnits) Then
                            ClipSB.Append(vbTab & GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), mvarPumpConfig(CurrentConfig).AORFlowUnits.ToString))
                        Else
                            ClipSB.Append(vbTab)
                        End If
                        ' Each limit of zero or below is treated as unset and becomes an empty
                        ' cell, so the five-cell width is kept.
                        If .AORLowFlowFullSpeed > 0 Then
                            ClipSB.Append(vbTab & .AORLowFlowFullSpeed.ToString())
                        Else
                            ClipSB.Append(vbTab)
                        End If
                        If .AORLowFlowMinSpeed > 0 Then
                            ClipSB.Append(vbTab & .AORLowFlowMinSpeed.ToString())
                        Else
                            ClipSB.Append(vbTab)
                        End If
                        If .AORHighFlowFullSpeed > 0 Then
                            ClipSB.Append(vbTab & .AORHighFlowFullSpeed.ToString())
                        Else
                            ClipSB.Append(vbTab)
                        End If
                        If .AORHighFlowMinSpeed > 0 Then
                            ClipSB.Append(vbTab & .AORHighFlowMinSpeed.ToString())
                        Else
                            ClipSB.Append(vbTab)
                        End If
                    End With
                End If
            Case PumpParams.ppSuppressAORCheck, PumpParams.ppAORLowerFlowFullSpeed, PumpParams.ppAORLowerFlowMinSpeed _
                , PumpParams.ppAORHigherFlowFullSpeed, PumpParams.ppAORHigherFlowMinSpeed
                ' Individual AOR limits are written by ppAORFlow and add nothing here.
                Exit Sub
            Case PumpParams.pppercentspeed, PumpParams.ppUsePresetSpeedOnly, PumpParams.ppSpeedPresetRatio _
                , PumpParams.ppUseMinMaxSpeeds, PumpParams.ppMaxPumpSpeedRatio
                Exit Sub
            Case PumpParams.ppMinPercentSpeed
                ' Shown as a percentage of the fraction. For example, MinPumpSpeed 0.5 gives "50".
                ' Zero or below gives one empty cell.
                If MinPumpSpeed > 0 Then
                    ClipSB.Append(vbTab & (MinPumpSpeed * 100).ToString())
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppPipingGroup
                If Not EmptyString(PipingGroup) > 0 Then
                    ClipSB.Append(vbTab & PipingGroup)
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppPumpCategory
                ' pcProducerGas and CompressorMap both display as "Centrifugal". A category not
                ' listed appends no cell.
                Select Case PumpCategory
                    Case PumpCategoryEnum.pcProducerGas, PumpCategoryEnum.CompressorMap
                        ClipSB.Append(vbTab & "Centrifugal")
                    Case PumpCategoryEnum.PositiveDisplacement
                        ClipSB.Append(vbTab & "Positive Displacement")
                    Case PumpCategoryEnum.MultistageWithTakeoff
                        ClipSB.Append(vbTab & "Centrifugal, Interstage Bleed")
                End Select
            Case PumpParams.ppJunctionNosForLineSizeCalcsUpstream
                ' Two cells, upstream then downstream. A junction number of zero or below shows
                ' "N/A", and 12 shows "J12".
                If UpstreamJctForTakeoffCalcs <= 0 Then
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ClipSB.Append(vbTab & "J" & ToSTR(UpstreamJctForTakeoffCalcs))
                End If
                If DownstreamJctForTakeoffCalcs <= 0 Then
                    ClipSB.Append(vbTab & "N/A")
                Else
                    ClipSB.Append(vbTab & "J" & ToSTR(DownstreamJctForTakeoffCalcs))
                End If
            Case PumpParams.ppPDAccHeadFlag
                ' Always five cells. Positive-displacement pumps that calculate acceleration head
                ' show type text, C, fluid text, K and speed. Every other pump shows five "N/A".
                If PumpCategory = PumpCategoryEnum.PositiveDisplacement Then
                    If CalcPDAccHead Then
                        ClipSB.Append(vbTab & Junction_Mod.Get_PDAccHead_C_Text(PDAccHead_PumpType))
                        ClipSB.Append(vbTab & PDAccHead_C)
                        ClipSB.Append(vbTab & Junction_Mod.Get_PDAccHead_K_Text(PDAccHead_FluidType))
                        ClipSB.Append(vbTab & PDAccHead_K)
                        ClipSB.Append(vbTab & PDAccHead_SpeedRPM)
                    Else
                        ClipSB.Append(vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A")
                    End If
                Else
                    ClipSB.Append(vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A")
                End If
            ' The separate acceleration-head parameters are written as part of ppPDAccHeadFlag.
            Case PumpParams.ppPDAccHeadPumpType, PumpParams.ppPDAccHeadFluidType _
                , PumpParams.ppPDAccHeadC, PumpParams.ppPDAccHeadK, PumpParams.ppPDAccHeadSpeedRPM
                Exit Sub
            Case PumpParams.ppUseSteadyStateSoftware
                If PumpCategory = PumpCategoryEnum.pcProducerGas Then
                    Select Case TransientModel
                        Case ComponentTransientCalcPaths.SINCLAIR_POLYNOMIAL_CENTRIFUGAL_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.FOUR_QUADRANT_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.SINCLAIR_FRICTIONFAC_CENTRIFUGAL_CORRECTIONFACTORS _
                                , ComponentTransientCalcPaths.STANDARD_PUMP_CURVE_CORRECTIONFACTORS
                            ClipSB.Append(vbTab & "Standard Pump Curve")
                        Case Else
                            ClipSB.Append(vbTab & "Four Quadrant Curve")
                    End Select
                Else
                    ClipSB.Append(vbTab)
                End If
            Case PumpParams.ppTransientModel
                ClipSB.Append(vbTab & GetTransientTypeText())
            Case PumpParams.ppTransientSpeedUnits
                Exit Sub
            ' Calibration parameters add no cells here.
            Case PumpParams.ppDPCalib, PumpParams.ppFQCalib, PumpParams.ppGenericCalib, PumpParams.ppHOPSCalib, PumpParams.ppHZVCalib, PumpParams.ppDeviationCalib
                Exit Sub

            Case PumpParams.ppPD_FlowrateType
                ' Non-reciprocating positive-displacement pumps get ten cells in every flow-rate
                ' mode. Every other pump gets ten blanks.
                If PumpCategory = PumpCategoryEnum.PositiveDisplacement And PumpType <> PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                    If PD_FlowrateType = PDFlowrateCalcSteady Then
                        ClipSB.Append(vbTab & "Steady")
                    ElseIf PD_FlowrateType = PDFlowrateCalcPeriodicSimple Then
                        ClipSB.Append(vbTab & "Periodic (simple)")
                    ElseIf PD_FlowrateType = PDFlowrateCalcPeriodicDetailed Then
                        ClipSB.Append(vbTab & "Periodic (detailed)")
                    End If
                    ' Steady mode has no head or geometry data, so the label is followed by nine
                    ' blanks, giving ten cells.
                    If PD_FlowrateType = PDFlowrateCalcSteady Then
                        ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                    Else
                        ' Periodic modes write heads, speed and a fixed "rpm" unit cell. With the
                        ' label this makes four cells, and the six that follow bring the total to
                        ' ten.
                        ClipSB.Append(vbTab & PD_NumHeads)
                        ClipSB.Append(vbTab & PD_SpeedRPM & vbTab & "rpm")
                        ' Only detailed mode uses bore, stroke and rod length, each as a value and
                        ' unit pair. Simple mode writes six blanks instead.
                        If PD_FlowrateType = PDFlowrateCalcPeriodicDetailed Then
                            ClipSB.Append(vbTab & PD_Bore & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_BoreUnits))
                            ClipSB.Append(vbTab & PD_Stroke & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_StrokeUnits))
                            ClipSB.Append(vbTab & PD_RodLength & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_RodLengthUnits))
                        Else
                            ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                        End If
                    End If
                Else
                    ClipSB.Append(vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
                End If
            Case PumpParams.ppRefInletConditionsType
                ' The compression-ratio check comes first, so a CompressorMap pump with that
                ' pressure type follows the ISO or user-specified branch.
                If PressureType = PressureTypeEnum.TYPE_COMPRESSION_RATIO Then
                    Select Case RefInletConditionsType
                        ' Writes fixed literal values with display unit labels, giving the same
                        ' four cells as the user-specified branch. An unlisted conditions type
                        ' appends nothing.
                        Case refInletConditionsEnum.ISO
                            'Values from ISO 2314, Paragraph 3.3, Page 10 
                            ClipSB.Append(vbTab & "14.7" & vbTab & GetCustomDisplayUnit(UnitsFamily.ufPressure, "psia") _
                    & vbTab & "59" & vbTab & GetCustomDisplayUnit(UnitsFamily.ufTemperature, "deg. F"))
                        Case refInletConditionsEnum.UserSpecified
                            ClipSB.Append(vbTab & RefInletPressure.ToString() & vbTab & GetCustomDisplayUnit(UnitsFamily.ufPressure, RefInletPressureUnits))
                            ClipSB.Append(vbTab & RefInletTemperature.ToString() & vbTab & GetCustomDisplayUnit(UnitsFamily.ufTemperature, RefInletTemperatureUnits))
                    End Select
                ElseIf PumpCategory = PumpCategoryEnum.CompressorMap Then
                    ' A compressor map always shows its stored reference inlet pressure and
                    ' temperature, whatever RefInletConditionsType holds.
                    ClipSB.Append(vbTab & RefInletPressure.ToString() & vbTab & GetCustomDisplayUnit(PRESSURE_UNITS, RefInletPressureUnits))
                    ClipSB.Append(vbTab & RefInletTemperature.ToString() & vbTab & GetCustomDisplayUnit(UnitsFamily.ufTemperature, RefInletTemperatureUnits))
                Else
                    ' Other pumps get four "N/A" cells, one for each value and unit.
                    ClipSB.Append(vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A" & vbTab & "N/A")
                End If
            Case PumpParams.ppRefInletPressure, PumpParams.ppRefInletTemperature
                Exit Sub
            Case PumpParams.ppPDMinNumberOfTimeStepsPerCrankAngleCycle, PumpParams.ppPDAutoMixCompressibleMedia _
                , PumpParams.ppPDTreatNonLinearChokeFlowAsPipe, PumpParams.ppPDAutomaticSuctionHead, PumpParams.ppPDAutoInletAirChamber _
                , PumpParams.ppPDAutoOutletAirChamber, PumpParams.ppPDize, PumpParams.ppPD_IsDischargeValveLimiting _
                , PumpParams.ppPD_NonSimultaneousValveOperationEnabled, PumpParams.ppPDSuctionHead, PumpParams.ppPDCrankShaftInitialOffsetAngle _
                , PumpParams.ppSuctionValve_IsOpeningScheduled, PumpParams.ppSuctionValve_OpeningAngle, PumpParams.ppSuctionValve_ClosingAngle _
                , PumpParams.ppDischargeValve_IsOpeningScheduled, PumpParams.ppDischargeValve_OpeningAngle, PumpParams.ppDischargeValve_ClosingAngle
                ' These crank, valve and air-chamber settings add no cells here.
                Exit Sub
            Case PumpParams.ppPD_CylindersAreDoubleActing
                ' Reciprocating compressors write the cylinder, geometry, crank and valve-timing
                ' block. Every other pump gets the blank cells appended by the loop below.
                If PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                    ClipSB.Append(vbTab & (Not PD_CylindersAreDoubleActing).ToString())
                    ClipSB.Append(vbTab & PD_CylinderArrangementText(PD_CylinderArrangement))

                    ClipSB.Append(vbTab & PD_NumHeads)
                    ClipSB.Append(vbTab & PD_SpeedRPM & vbTab & "rpm")
                    ClipSB.Append(vbTab & PD_Bore & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_BoreUnits))
                    ClipSB.Append(vbTab & PD_Stroke & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_StrokeUnits))
                    ClipSB.Append(vbTab & PD_RodLength & vbTab & GetCustomDisplayUnit(UnitsFamily.ufAxialLength, PD_RodLengthUnits))

                    ' Rod diameter applies only to double-acting cylinders. Single-acting ones get
                    ' two "N/A" cells in place of value and unit.
                    If PD_CylindersAreDoubleActing = True Then
                        ClipSB.Append(vbTab & PD_RodDiameter & vbTab & GetCustomDisplayUnit(LENGTH_UNITS, PD_RodDiameterUnits))
                    Else
                        ClipSB.Append(vbTab & "N/A" & vbTab & "N/A")
                    End If
                    ' Angles are written with a literal "degrees" unit cell and are not passed
                    ' through a unit lookup.
                    ClipSB.Append(vbTab & PD_InitialCrankAngleOffset & vbTab & "degrees")

                    ClipSB.Append(vbTab & SuctionValve_OpeningAngle & vbTab & "degrees")
                    ClipSB.Append(vbTab & SuctionValve_ClosingAngle & vbTab & "degrees")
                    ClipSB.Append(vbTab & DischargeValve_OpeningAngle & vbTab & "degrees")
                    ClipSB.Append(vbTab & DischargeValve_ClosingAngle & vbTab & "degrees")

                    ' The last cell holds the isValveTimingEstimated flag as text.
                    ClipSB.Append(vbTab & isValveTimingEstimated.ToString())
                Else
                    ' The loop runs from 0 to 32, which appends 33 empty cells.
                    For k As Integer = 0 To 32
                        ClipSB.Append(vbTab)
                    Next k
                End If
            ' Any parameter not listed appends nothing.
            Case Else
                Exit Sub
        End Select

    End Sub

End Class
