' Checks whether a pump junction has enough input defined for its type and options, and returns
' False if any required item is missing or invalid. Each check appends one entry to a running
' list. mvarNumPropDefs is incremented first, then the label goes into mvarPropDefString and a 0
' (not defined) or 1 (defined) flag goes into mvarPropDefStatus at that same index. The checks run
' in a fixed order: head/flow definition by PumpType, cylinder details, submerged data, transient
' event values and operators, transient speed data, slurry derating, then bleed/takeoff. A failed
' check does not stop later checks, and the count is not reset here, so entries go after any
' already present.
Partial Friend Class Pump
    '5/24/2007, Pump now has member variables and properties which hold the
    'surface location and depth of the partically submerged pump
    '   ***********************************************************************************
    '   ***********************************************************************************
    'or XINDEPENDENTCURVES, XCOMPRESSORHEADFLOWCURVE, pmpXTRNLSPEEDCURVEANDINERTIA, pmpXTRNLSPEEDCURVE
    '******** For new pump types, e.g. positive displacement ***************

    '5/16/07
    Public Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim DefsOK As Boolean
        ' Starts True and is only ever set to False below, so one failed check makes the whole
        ' result False while the remaining checks still run and record their entries.
        JctPropertiesOK = True
        '   Head or Flow is defined
        Select Case PumpType
            ' PumpType 0 gets a curve entry whose label depends on PumpCategory 5, followed by a
            ' reference-condition entry and, depending on options, setpoint, configuration-count
            ' and rated-speed entries.
            Case 0
                mvarNumPropDefs = mvarNumPropDefs + 1
                If PumpCategory = 5 Then
                    mvarPropDefString(mvarNumPropDefs) = "Compressor Map"
                Else
                    mvarPropDefString(mvarNumPropDefs) = "Compressor/Fan Curve"
                End If
                DefsOK = False
                ' The curve is only examined when CurrentConfig indexes an existing configuration
                ' (1 to NumConfigs). With NumConfigs = 0 or an out-of-range index, DefsOK stays
                ' False and the curve entry is flagged 0.
                If CurrentConfig > 0 And CurrentConfig <= NumConfigs Then
                    With mvarPumpConfig(CurrentConfig)
                        ' With CurveFitType 2 the curve is judged by the raw data set named in
                        ' RawDataFileName: a found set needs at least two points. A lookup result
                        ' of 0 or less passes only when AllowExtendedResults is True. A found set
                        ' with a single point fails whatever AllowExtendedResults is.
                        If .CurveFitType = 2 Then
                            Dim i As Integer = ComponentData.RawDataManager.GetDataSetIndex(.RawDataFileName)
                            If i > 0 Then
                                If ComponentData.RawDataManager(i).NumDataPoints > 1 Then DefsOK = True
                            ElseIf AllowExtendedResults Then
                                DefsOK = True
                            End If
                        Else
                            ' Otherwise any one nonzero constant among the first NumCurveFitConsts
                            ' is enough; for example constants 0, 0, 3.2 pass at index 2. All
                            ' zeros, or NumCurveFitConsts = 0 giving an empty loop, leaves the
                            ' curve undefined.
                            For i As Integer = 0 To .NumCurveFitConsts - 1
                                If Not .CurveFitConstant(i) = 0 Then
                                    DefsOK = True
                                    Exit For
                                End If
                            Next
                        End If
                    End With
                End If
                If Not DefsOK Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                ' Category 5 adds a second entry needing at least two configurations, so
                ' NumConfigs = 1 fails here even when its single curve passed above.
                If PumpCategory = 5 Then
                    'Need to check that there are multiple speed curves (stored as configs) for a compressor map
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Number of Configurations"
                    If NumConfigs < 2 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If

                End If
                ' Exactly one reference-condition entry is added for PumpType 0. PressureType 8
                ' decides by RefInletConditionsType, category 5 with any other pressure type tests
                ' the inlet values directly, and every other case tests reference density.
                mvarNumPropDefs = mvarNumPropDefs + 1
                If PressureType = 8 Then '      press type
                    mvarPropDefString(mvarNumPropDefs) = "Reference Inlet Conditions"
                    Select Case RefInletConditionsType
                        Case refInletConditionsEnum.ISO
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        ' User-specified inlet conditions need a positive pressure and a positive
                        ' temperature, each with units that CommonStrings.UnitsExist recognises;
                        ' any one of the four tests failing flags the entry.
                        Case refInletConditionsEnum.UserSpecified
                            '   ***********************************************************************************
                            If RefInletPressure <= 0 Or Not CommonStrings.UnitsExist(RefInletPressureUnits) _
                                Or RefInletTemperature <= 0 Or Not CommonStrings.UnitsExist(RefInletTemperatureUnits) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            End If
                    End Select

                ElseIf PumpCategory = 5 Then
                    ' RefInletConditionsType is not consulted in this branch, so the four inlet
                    ' pressure and temperature tests always apply.
                    mvarPropDefString(mvarNumPropDefs) = "Reference Inlet Conditions"
                    If RefInletPressure <= 0 Or Not CommonStrings.UnitsExist(RefInletPressureUnits) _
                        Or RefInletTemperature <= 0 Or Not CommonStrings.UnitsExist(RefInletTemperatureUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If

                Else
                    mvarPropDefString(mvarNumPropDefs) = "Reference Density"
                    Select Case RefDensityType
                        ' No correction and water at STP need no further input; only a
                        ' user-specified density must be positive with recognised units.
                        Case refdensityEnum.NoCorrection, refdensityEnum.WaterAtSTP
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        Case refdensityEnum.UserSpecified
                            If RefDensityUserValue <= 0 Or Not CommonStrings.UnitsExist(RefDensityUserUnits) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            End If
                    End Select
                End If
                ' The setpoint entry exists only when mvarControlType is above 0, and it tests
                ' only that ControlUnits are recognised, not any setpoint value.
                If mvarControlType > 0 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Control Setpoint"
                    If Not CommonStrings.UnitsExist(ControlUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                ' Category 5 also needs a positive rated speed; 0 or a negative RPM flags the
                ' entry.
                If PumpCategory = 5 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Rated Speed"
                    If RatedPumpSpeedRPM <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
            ' Types 1 and 2 share this entry and read DesignFlowHead, which must be nonzero with
            ' recognised units, so a negative value passes this test.
            Case 1, 2
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Fixed Flow"
                If Not CommonStrings.UnitsExist(DesignFlowHeadUnits) Or DesignFlowHead = 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            ' Types 3 and 4 apply the same nonzero-plus-units test to the same DesignFlowHead
            ' field under a pressure/head label.
            Case 3, 4
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Fixed Pressure/Head Rise"
                If Not CommonStrings.UnitsExist(DesignFlowHeadUnits) Or DesignFlowHead = 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                '******************** following part is added for new pump types
            Case 5
                ' Types 5 and 6 hold a ratio in DesignFlowHead, so it must be strictly positive
                ' and no units are tested; for example 0 or -1.5 fails and 1.2 passes.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Fixed Compression Ratio"
                If DesignFlowHead <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            ' For type 6 the ratio entry is added only when GetAppNumber returns 20. Otherwise
            ' this first pass adds nothing for type 6 and only the cylinder checks in the second
            ' pass apply.
            Case 6
                Dim testStr As String = ""
                If GetAppNumber(testStr) = 20 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Pressure Ratio"
                    If DesignFlowHead <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
        End Select
        ' A second pass over PumpType adds speed and geometry checks, so for types 1, 2 and 6
        ' these entries come after the head/flow entry in the list.
        Select Case PumpType
            Case 1, 2
                ' For types 1 and 2 an operating speed entry is added only when PD_FlowrateType is
                ' 1, and the speed must be positive.
                If PD_FlowrateType = 1 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Operating Speed"
                    If PD_SpeedRPM <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                '******************** following part is added for new pump types
            Case 6
                ' Type 6 always needs a positive operating speed and recognised units for bore,
                ' stroke and rod length. Only the units are tested, not the dimension values.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Operating Speed"
                If PD_SpeedRPM <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Bore"
                If Not CommonStrings.UnitsExist(PD_BoreUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Stroke"
                If Not CommonStrings.UnitsExist(PD_StrokeUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Rod Length"
                If Not CommonStrings.UnitsExist(PD_RodLengthUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                ' Double-acting cylinders add a rod diameter entry and, when GetAppNumber returns
                ' 20, a crank end clearance entry. With app 20 a double-acting cylinder therefore
                ' gets two clearance entries (crank end here and head end below), while a
                ' single-acting one gets one.
                If PD_CylindersAreDoubleActing Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Rod Diameter"
                    If Not CommonStrings.UnitsExist(PD_RodDiameterUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                    If GetAppNumber("") = 20 Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Crank End Clearance"
                        If Not CommonStrings.UnitsExist(PD_CrankEndClearanceVolumeUnits) Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    End If
                End If
                ' The clearance label switches on PD_CylindersAreDoubleActing, but both labels
                ' test the same PD_ClearanceVolumeUnits.
                If GetAppNumber("") = 20 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    If Not PD_CylindersAreDoubleActing Then
                        mvarPropDefString(mvarNumPropDefs) = "Cylinder Clearance"
                    Else
                        mvarPropDefString(mvarNumPropDefs) = "Head End Clearance"
                    End If

                    If Not CommonStrings.UnitsExist(PD_ClearanceVolumeUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                ' The phase shift and the four valve crank angles only have to be non-negative.
                ' Zero passes and no upper bound is tested.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Crankshaft Phase Shift"
                If PD_InitialCrankAngleOffset < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Suction Opening Crank Angle"
                If SuctionValve_OpeningAngle < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Suction Closing Crank Angle"
                If SuctionValve_ClosingAngle < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Discharge Valve Opening Crank Angle"
                If DischargeValve_OpeningAngle < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Discharge Valve Closing Crank Angle"
                If DischargeValve_ClosingAngle < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
                ' When GetAppNumber returns 9 and isValveTimingEstimated is set, the estimate
                ' inputs are checked as well. The pressure rise must be positive, while the
                ' clearance percent may be zero.
                If GetAppNumber("") = 9 Then
                    If isValveTimingEstimated Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Pressure Rise For Valve Timing Estimate"
                        If PressureRise_ForValveTimingEstimate <= 0 Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Clearance For Valve Timing Estimate"
                        If ClearancePercent_ForValveTimingEstimate < 0 Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    End If
                End If

        End Select


        ' A partially submerged pump gets one shared entry for up to three unit tests. The
        ' pressure-units test sets the flag first. The depth and temperature tests can only lower
        ' it, because their ElseIf keeps an existing 0 and rewrites 1 only over 1. For example,
        ' bad pressure units plus good depth units still leave the entry at 0.
        If SubmergedPump Then    'partially submerged
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Submerged Pump Data"
            If Not CommonStrings.UnitsExist(SubmergedPumpPressureUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
            '5/24/07
            If SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions Then
                ' Depth units are needed only when the surface type is SurfaceConditions.
                If Not CommonStrings.UnitsExist(SubmergedPumpDepthUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                ElseIf mvarPropDefStatus(mvarNumPropDefs) <> 0 Then
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            End If
            ' Temperature units are needed only when IsHeatTransferModeled returns True.
            If IsHeatTransferModeled() Then
                If Not CommonStrings.UnitsExist(SubmergedPumpTemperatureUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                ElseIf mvarPropDefStatus(mvarNumPropDefs) <> 0 Then
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            End If
        End If

        '   Check for sufficient transient trip data, if applicable
        Select Case TransientModel
            ' For transient models 1 to 6, AbsoluteTime decides which events are checked: 1 gives
            ' single "Event" labels, and 2 or more gives "First" and "Second" labels. A value
            ' entry is added only when EventParameterType of that event's parameter is 2 or less,
            ' and then only its units are tested.
            Case 1, 2, 3, 4, 5, 6
                If AbsoluteTime >= 1 And EventParameterType(EventParameter(0)) <= 2 Then
                    If AbsoluteTime = 1 Then '		event value
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Event Value"
                    Else                                 'second event value
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "First Event Value"
                    End If
                    If Not CommonStrings.UnitsExist(EventValueUnits(0)) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                ' The second event's value is checked only at AbsoluteTime 2 or more, using
                ' EventParameter(1) and EventValueUnits(1).
                If AbsoluteTime >= 2 And EventParameterType(EventParameter(1)) <= 2 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
                    If Not CommonStrings.UnitsExist(EventValueUnits(1)) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
        End Select
        ' Operators are checked in a separate pass, so all value entries precede all operator
        ' entries. An operator of 2 or below 0 fails unless the event's parameter is 31, which is
        ' judged by the multi-condition check below instead.
        Select Case TransientModel
            Case 1, 2, 3, 4, 5, 6
                If AbsoluteTime >= 1 Then
                    If AbsoluteTime = 1 Then '		first event operator
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Event Operator"
                    Else
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
                    End If
                    If (EventOperator(0) = 2 Or EventOperator(0) < 0) And EventParameter(0) <> 31 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                If AbsoluteTime >= 2 Then
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
                    If (EventOperator(1) = 2 Or EventOperator(1) < 0) And EventParameter(1) <> 31 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                End If
                '   Put in check for first and second event multi-condition events
                If AbsoluteTime >= 1 And EventParameter(0) = 31 Then
                    If AbsoluteTime = 1 Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
                    Else
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
                    End If
                    If EventOperator(0) > 0 Then
                        ' The operator number is looked up under "M" plus the number padded to
                        ' three digits; for example operator 7 gives key "M007". Each simple event
                        ' named in that multi-condition event is tested in turn. The first one
                        ' using operatorEqualTo flags the entry 0 and ends the loop; otherwise
                        ' each pass writes 1.
                        If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                            With TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                                For Each a As String In .Events
                                    If TransientEventSimpleList(a).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                        JctPropertiesOK = False
                                        mvarPropDefStatus(mvarNumPropDefs) = 0
                                        Exit For
                                    Else
                                        mvarPropDefStatus(mvarNumPropDefs) = 1
                                    End If
                                Next
                            End With
                        End If
                    End If
                End If
                'end first event multi-condition event
                If AbsoluteTime >= 2 And EventParameter(1) = 31 Then
                    ' The same multi-condition lookup applies to the second event when
                    ' AbsoluteTime is 2 or more and its parameter is 31.
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"

                    If EventOperator(1) > 0 Then
                        If TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                            With TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                                For Each a As String In .Events
                                    If TransientEventSimpleList(a).Data.EventOperator = operatorEnum.operatorEqualTo Then
                                        JctPropertiesOK = False
                                        mvarPropDefStatus(mvarNumPropDefs) = 0
                                        Exit For
                                    Else
                                        mvarPropDefStatus(mvarNumPropDefs) = 1
                                    End If
                                Next
                            End With
                        End If
                    End If
                End If
        End Select

        ' Transient models 1 and 4 need transient speed data unless the analysis type is steady.
        ' TransientData(0) must hold at least one point, and category 4 uses the turbine label.
        If TransientModel = 1 Or TransientModel = 4 Then
            ''see if valid speed or flow rate data is defined
            If Not FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                If PumpCategory = 4 Then
                    mvarPropDefString(mvarNumPropDefs) = "Transient Turbine Speed"
                Else
                    mvarPropDefString(mvarNumPropDefs) = "Transient Pump Speed"
                End If
                If TransientData(0).NumDataPoints <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = 0
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = 1
                End If
            End If
        End If

        ' Slurry derating is only checked in settling or Jalbelia slurry modes. Other slurry modes
        ' add no slurry entries.
        If Workspace_Mod.SlurryMode() = slurrymodeEnum.slurrymodeSettling Or Workspace_Mod.SlurryMode() = slurrymodeEnum.slurrymodeJalbelia Then
            'can be PUMPLIBSLURRYFRICTIONONLY, PUMPLIBSLURRYBOTH, HRSYSTEM, HRPUMP, or XSLURRY4COMPONENT3vertical
            Select Case SlurryDerateMethod
                ' Methods 1, 2 and 4 need an impeller size. With SlurryDerateImpellerLink 1 the
                ' standalone size and units are tested directly.
                Case 1, 2, 4
                    If SlurryDerateImpellerLink = 1 Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "Slurry Derating Impeller Size"
                        If Not CommonStrings.UnitsExist(SlurryDerateImpellerSizeUnits) Or SlurryDerateImpellerSize = 0 Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        End If
                    Else
                        ' A pump with no configurations tests the same standalone size under a
                        ' longer label. A multi-configuration pump adds an entry only when its
                        ' current configuration lacks impeller diameter units; if those units
                        ' exist, no size entry is added.
                        If NumConfigs = 0 Then		'if the pump curve is not a multi config pump curve
                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Slurry Derating Impeller Size (Need to Use Add Pump Curve With Multiple Configurations Option)"
                            If Not CommonStrings.UnitsExist(SlurryDerateImpellerSizeUnits) Or SlurryDerateImpellerSize = 0 Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = 0
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = 1
                            End If
                        Else
                            If Not CommonStrings.UnitsExist(mvarPumpConfig(CurrentConfig).ImpellerDiaUnits) Then
                                mvarNumPropDefs = mvarNumPropDefs + 1
                                mvarPropDefString(mvarNumPropDefs) = "Slurry Derating Impeller Size (Need to Use Pump Curve Multiple Configuration Option and Add Impeller Size)"
                                If Not CommonStrings.UnitsExist(SlurryDerateImpellerSizeUnits) Or SlurryDerateImpellerSize = 0 Then
                                    JctPropertiesOK = False
                                    mvarPropDefStatus(mvarNumPropDefs) = 0
                                Else
                                    mvarPropDefStatus(mvarNumPropDefs) = 1
                                End If
                            End If
                        End If
                    End If
                    ' These methods always get an efficiency entry. With SlurryEffDeratingType 1
                    ' the value must lie above 0 and at most 1, so 0.85 passes while 0 and 1.2
                    ' fail; any other type passes.
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Slurry Efficiency Derating"
                    If SlurryEffDeratingType = 1 Then
                        If (SlurryEffDeratingValue > 0) And (SlurryEffDeratingValue <= 1) Then
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        Else
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        End If
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
                    ' Method 4 also requires ComponentData.SystemData.ViscosityData.chb to equal
                    ' 9; any other value flags the entry 0.
                    If SlurryDerateMethod = 4 Then
                        mvarNumPropDefs = mvarNumPropDefs + 1
                        mvarPropDefString(mvarNumPropDefs) = "4-Component Model Not Used"
                        If ComponentData.SystemData.ViscosityData.chb = 9 Then
                            mvarPropDefStatus(mvarNumPropDefs) = 1
                        Else
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = 0
                        End If
                    End If
                ' Method 3 takes user factors. The head and flow factors must be positive and the
                ' efficiency factor non-negative, so UserPumpCE = 0 passes.
                Case 3
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "User Defined Derating Factors"
                    If UserPumpCH <= 0 Or UserPumpCQ <= 0 Or UserPumpCE < 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = 0
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = 1
                    End If
            End Select
        End If
        '   Check for pump bleed/intake properties
        If PumpCategory = 2 Then
            ' For PumpCategory 2 at least one of UpstreamJctForTakeoffCalcs and
            ' DownstreamJctForTakeoffCalcs must be 0 or above. The entry fails only when both are
            ' negative.
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Suction or Discharge Pump for Bleed/Takeoff Flow"
            If UpstreamJctForTakeoffCalcs < 0 And DownstreamJctForTakeoffCalcs < 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = 0
            Else
                mvarPropDefStatus(mvarNumPropDefs) = 1
            End If
        End If
    End Function
End Class
