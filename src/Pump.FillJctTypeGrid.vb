' Builds a checkbox grid that summarizes this pump junction's current settings. Each added row
' pairs a caption with display text for the stored value and a numeric code that differs per
' setting. First it adapts the elevation rows already in the grid. It then adds a "Compressor
' Model" section whose rows depend on PumpType. Later sections cover variable speed, thermal,
' slurry derating, transient, optional and cost data, and each appears only when its feature
' condition holds. Sections and rows appear in the grid in call order, and the Parent junction
' inserts its common rows under "Optional".
Imports System.Math
Partial Friend Class Pump

#Region "Public/Private/Protected procedures of Pump (GridFill: TableHeadersAndFormats, PopulateGrid, AcceptGrid)"


    ''' <summary>
    ''' GEGrid is expected to already hold caption rows in column 3. Parent supplies the shared
    ''' junction rows and the special condition. Values with units are shown as the number followed
    ''' by a display unit, and a missing unit or unset value is shown as unSpecText. Each row call
    ''' passes a caption, the value text, 0, the row's numeric code, an empty string, False and
    ''' another empty string.
    ''' </summary>
    Public Overloads Function FillJctTypeGrid(ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByRef Parent As JunctionCommon) As Boolean
        Dim DischargeControlStr As String

        ' In EXE_Mode a runtime error in any row call moves on to the next statement, so later
        ' rows are still added. Outside that mode the error reaches the caller.
        If EXE_Mode Then On Error Resume Next

        ' One placeholder text is shared by every row whose value or unit is not set, so the
        ' wording stays the same throughout the grid.
        Dim unSpecText As String
        unSpecText = "Unspecified"

        Dim Row As Integer
        Dim cbSelected As Boolean
        Dim FoundVar As Boolean

        With GEGrid
            'if no this node use what's in that data
            For Row = .Rows - 1 To 0 Step -1
                ' A pump node has a single elevation. The inlet elevation row is relabelled
                ' "Elevation" and the outlet elevation row is dropped.
                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Row, 3) = "Inlet Elevation" Then
                    'change to elevation because it is a pump node
                    .TextMatrix(Row, 3) = "Elevation"
                ElseIf .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpText, Row, 3) = "Outlet Elevation" Then
                    .RemoveItem(Row)
                End If
            Next Row
        End With

        'initialize the controls on the grid
        cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Compressor Model", 0, 0, False, False)

        'get  the optional data from the pump config and fill it in
        'Check for special cases first
        Select Case PumpType
            ' For a curve pump the configuration row shows the current configuration's name, or
            ' its number when the name is empty. For example, CurrentConfig 3 with an empty name
            ' gives "(Current = #3)". When CurrentConfig is 0 or less it reads "No Configurations
            ' Defined", and category 5 shows empty value text.
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeCurve  'check for spcl
                If CurrentConfig > 0 Then
                    Dim pConfig As PumpConfig
                    ' The configuration array is indexed only when CurrentConfig is above 0, so a
                    ' zero or negative value never reaches mvarPumpConfig.
                    pConfig = mvarPumpConfig(CurrentConfig)
                    If PumpCategory = 5 Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "All Configuration Data", "", 0, 104, "", False, "")
                    ElseIf Not EmptyString(pConfig.ConfigName) Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "All Configuration Data", "(Current = " & pConfig.ConfigName & ")", 0, 104, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "All Configuration Data", "(Current = #" & ToSTR(CurrentConfig) & ")", 0, 104, "", False, "")
                    End If
                    pConfig = Nothing
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "All Configuration Data", "No Configurations Defined", 0, 104, "", False, "")
                End If
                ' Category 5 pumps also list the rated speed, reusing the category test made for
                ' the configuration row.
                If PumpCategory = 5 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Rated Pump Speed in RPM", ToSTR(RatedPumpSpeedRPM), 0, 153, "", False, "")
                End If

                ' Motor pumps describe reference inlet conditions by type. Category 5 pumps list
                ' inlet pressure and temperature without a type label, and every other curve pump
                ' lists a reference density correction. The inlet rows share code 197, while
                ' density uses 114.
                If PressureType = GlobalDeclarations.PumpPressureTypeEnum.MOTORPUMP Then
                    Select Case RefInletConditionsType
                        Case GlobalDeclarations.refInletConditionsEnum.ISO
                            FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Inlet Conditions", "ISO Conditions", 0, 197, "", False, "")
                        Case GlobalDeclarations.refInletConditionsEnum.UserSpecified
                            ' The first argument of GetCustomDisplayUnit differs between the
                            ' pressure and temperature units, so each value is shown with the unit
                            ' of its own quantity.
                            FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Inlet Conditions", "User Specified (Pressure = " & CStr(RefInletPressure) & " " & GetCustomDisplayUnit(6, RefInletPressureUnits) & ", Temperature = " & CStr(RefInletTemperature) & " " & GetCustomDisplayUnit(7, RefInletTemperatureUnits) & ")", 0, 197, "", False, "")
                    End Select
                ElseIf PumpCategory = 5 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Inlet Conditions", "(Pressure = " & CStr(RefInletPressure) & " " & GetCustomDisplayUnit(6, RefInletPressureUnits) & ", Temperature = " & CStr(RefInletTemperature) & " " & GetCustomDisplayUnit(7, RefInletTemperatureUnits) & ")", 0, 197, "", False, "")
                Else
                    Select Case RefDensityType
                        Case GlobalDeclarations.refdensityEnum.NoCorrection
                            FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Density", "No Correction", 0, 114, "", False, "")
                        Case GlobalDeclarations.refdensityEnum.WaterAtSTP
                            FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Density", "Water @STP", 0, 114, "", False, "")
                        Case GlobalDeclarations.refdensityEnum.UserSpecified
                            ' Only the user-specified density shows a number and a unit; the other
                            ' two choices are fixed labels. A RefDensityType outside the three
                            ' cases adds no row.
                            FoundVar = AddCheckBoxGridRow(GEGrid, "Reference Density", "User Specified (" & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(8, RefDensityUserUnits) & ")", 0, 114, "", False, "")

                    End Select
                End If
            ' In settling slurry mode the caption gains the slurry flow text for SlurryFlowType,
            ' so the row shows which flow basis the fixed value refers to.
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeVolFlow, GlobalDeclarations.PumpTypeEnum.PumpTypeVolFlow
                If UnitsExist(DesignFlowHeadUnits) Then
                    If SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Flow " & SlurryFlowText(SlurryFlowType), ToSTR(DesignFlowHead) & " " & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits), 0, 102, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Flow", ToSTR(DesignFlowHead) & " " & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits), 0, 102, "", False, "")
                    End If
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Flow", unSpecText, 0, 102, "", False, "")
                End If
            ' DesignFlowHead holds a flow, head or pressure depending on PumpType.
            ' GetPumpTypeFlowUnitFamily picks the matching unit family, so the same field prints
            ' with the right unit for each fixed type.
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeFixedHeadRise
                If UnitsExist(DesignFlowHeadUnits) Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Head Rise", ToSTR(DesignFlowHead) & " " & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits), 0, 102, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Head Rise", unSpecText, 0, 102, "", False, "")
                End If
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeFixedPressureRise
                If UnitsExist(DesignFlowHeadUnits) Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Pressure Rise", ToSTR(DesignFlowHead) & " " & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits), 0, 102, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Pressure Rise", unSpecText, 0, 102, "", False, "")
                End If
            ' The compression ratio has no unit, so it is treated as unset when the value itself
            ' is zero or below rather than when units are missing. For example, 1.5 prints "1.5"
            ' and 0 prints "Unspecified".
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeFixedCompressionRatio 'single
                If DesignFlowHead > 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Compression Ratio", ToSTR(DesignFlowHead), 0, 102, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Fixed Compression Ratio", unSpecText, 0, 102, "", False, "")
                End If

            ' Action type, arrangement and cylinder count are always listed for a reciprocating
            ' compressor. Speed, dimensions and valve angles fall back to unSpecText when their
            ' value or unit is not set.
            Case GlobalDeclarations.PumpTypeEnum.PumpTypeReciprocatingCompressor
                ' IIf evaluates both branches and returns an Object. Both branches here are plain
                ' strings, so the value text is always one of the two labels.
                FoundVar = AddCheckBoxGridRow(GEGrid, "Action Type", IIf(Not PD_CylindersAreDoubleActing, "Single-Acting", "Double-Acting"), 0, 207, "", False, "")
                FoundVar = AddCheckBoxGridRow(GEGrid, "Cylinder Arrangement", PD_CylinderArrangementText(PD_CylinderArrangement), 0, 206, "", False, "")
                FoundVar = AddCheckBoxGridRow(GEGrid, "Number of Cylinders", ToSTR(PD_NumHeads), 0, 191, "", False, "")
                'speed
                If PD_SpeedRPM > 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Operating Speed", ToSTR(PD_SpeedRPM) & " rpm", 0, 192, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Operating Speed", unSpecText, 0, 192, "", False, "")
                End If
                'bore
                If UnitsExist(PD_BoreUnits) Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Bore", ToSTR(PD_Bore) & " " & GetCustomDisplayUnit(PD_BoreUnits), 0, 193, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Bore", unSpecText, 0, 193, "", False, "")
                End If
                'stroke
                If UnitsExist(PD_StrokeUnits) Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Stroke " & GetCustomDisplayUnit(PD_StrokeUnits), ToSTR(PD_Stroke), 0, 194, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Stroke", unSpecText, 0, 194, "", False, "")
                End If
                'Rod Length
                If UnitsExist(PD_RodLengthUnits) Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Rod Length", ToSTR(PD_RodLength) & " " & GetCustomDisplayUnit(PD_RodLengthUnits), 0, 195, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Rod Length", unSpecText, 0, 195, "", False, "")
                End If
                ' A rod diameter row appears only for double-acting cylinders. Single-acting
                ' compressors get no row for it at all, not even an unspecified one.
                If PD_CylindersAreDoubleActing Then
                    If UnitsExist(PD_RodDiameterUnits) Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Rod Diameter", ToSTR(PD_RodDiameter) & " " & GetCustomDisplayUnit(PD_RodDiameterUnits), 0, 204, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Rod Diameter", unSpecText, 0, 204, "", False, "")
                    End If
                End If
                'Crankshaft Phase Shift
                If PD_InitialCrankAngleOffset > -1 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Crankshaft Phase Shift", ToSTR(PD_InitialCrankAngleOffset) & " degrees", 0, 203, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Crankshaft Phase Shift", unSpecText, 0, 203, "", False, "")
                End If
                'Suction Crank Opening Angle
                If SuctionValve_OpeningAngle > -1 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Suction Crank Opening Angle", ToSTR(SuctionValve_OpeningAngle) & " degrees", 0, 199, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Suction Crank Opening Angle", unSpecText, 0, 199, "", False, "")
                End If
                'Suction Crank Closing Angle
                If SuctionValve_ClosingAngle > -1 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Suction Crank Closing Angle", ToSTR(SuctionValve_ClosingAngle) & " degrees", 0, 200, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Suction Crank Closing Angle", unSpecText, 0, 200, "", False, "")
                End If
                'Discharge Crank Opening Angle
                If DischargeValve_OpeningAngle > -1 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Discharge Crank Opening Angle", ToSTR(DischargeValve_OpeningAngle) & " degrees", 0, 201, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Discharge Crank Opening Angle", unSpecText, 0, 201, "", False, "")
                End If
                'Discharge Crank Closing Angle
                If DischargeValve_ClosingAngle > -1 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Discharge Crank Closing Angle", ToSTR(DischargeValve_ClosingAngle) & " degrees", 0, 202, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Discharge Crank Closing Angle", unSpecText, 0, 202, "", False, "")
                End If
        End Select

        ' Nominal efficiency is listed for every type except curve pumps and reciprocating
        ' compressors. It is shown with the unit family passed as 22, or unSpecText when no unit
        ' is set.
        If (PumpType <> GlobalDeclarations.PumpTypeEnum.PumpTypeCurve) And Not (PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeReciprocatingCompressor) Then
            If UnitsExist(NominalEfficiencyUnits) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Nominal Efficiency", ToSTR(NominalEfficiency) & " " & GetCustomDisplayUnit(22, NominalEfficiencyUnits), 0, 128, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Nominal Efficiency", unSpecText, 0, 128, "", False, "")
            End If
        End If

        'ths stagnation pressure
        If (PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve) OrElse (PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedPressureRise) OrElse (PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedHeadRise) OrElse (PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeFixedCompressionRatio) Then
            If PumpCategory <> 5 Then
                If Stagnation = 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Static/Stagnation Properties", "Stagnation Pressure Rise", 0, 151, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Static/Stagnation Properties", "Static Pressure Rise", 0, 151, "", False, "")
                End If
            End If
        End If


        ' The design flow row is added only when the optimize flag is 5 and the pump is curve
        ' based. It reuses DesignFlowHead with the unit family for the curve type.
        If mvarOptimizeFlag = 5 And PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve Then
            'design flow
            If UnitsExist(DesignFlowHeadUnits) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Design Flow Rate", ToSTR(DesignFlowHead) & " " & GetCustomDisplayUnit(GetPumpTypeFlowUnitFamily(PumpType), DesignFlowHeadUnits), 0, 105, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Design Flow Rate", unSpecText, 0, 105, "", False, "")
            End If
        End If


        ' Only curve pumps report whether a check valve is built into the discharge.
        If PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve Then
            'check valve at discharge
            If IntegralCheckValve Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Check Valve at Discharge", "Yes", 0, 150, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Check Valve at Discharge", "No", 0, 150, "", False, "")
            End If
        End If
        'Compression process
        If ThermalEffType = 1 Then
            If ThermalPercentage > 0 Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Compression Process", "Polytropic Constant: " & ToSTR(ThermalPercentage), 0, 124, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Compression Process", "Polytropic Constant: " & unSpecText, 0, 124, "", False, "")
            End If
        ElseIf ThermalEffType = 2 Then
            FoundVar = AddCheckBoxGridRow(GEGrid, "Compression Process", "Use Efficiency Data", 0, 124, "", False, "")
        Else
            FoundVar = AddCheckBoxGridRow(GEGrid, "Compression Process", "Isentropic", 0, 124, "", False, "")
        End If

        'hold it min speed[ and pipe grouping
        If EnableBrownGarnerelFeatures Then
            If MinPumpSpeed > 0 Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Minimum Speed", ToSTR(100 * MinPumpSpeed) & "%", 0, 182, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Minimum Speed", unSpecText, 0, 182, "", False, "")
            End If

            If Not EmptyString(PipingGroup) And PumpType = GlobalDeclarations.PumpTypeEnum.PumpTypeCurve Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Group For Pump Correction", PipingGroup, 0, 183, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Group For Pump Correction", unSpecText, 0, 183, "", False, "")
            End If

        End If

        ' The Variable Speed header is always added, whether the pump runs at a set speed or under
        ' control.
        cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Variable Speed", 0, 0, False, False)
        ' ControlType 0 means the pump runs at a set speed, stored as a fraction. For example,
        ' 0.85 shows as "85%". Category 4 labels that row "Turbine Speed" but keeps the same code,
        ' 106.
        If ControlType = 0 Then
            If PumpCategory = 4 Then
                If Speed > 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Turbine Speed", ToSTR(100 * Speed) & "%", 0, 106, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Turbine Speed", unSpecText, 0, 106, "", False, "")
                End If
            Else 'PumpCategory != 4
                If Speed > 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Speed", ToSTR(100 * Speed) & "%", 0, 106, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Speed", unSpecText, 0, 106, "", False, "")
                End If
            End If
        Else
            ' With control active, the value and its unit come from the unit family of
            ' ControlType. A suffix then names the measuring point (discharge or suction) and
            ' whether the pressure is stagnation (flag 0) or static. When the control has no
            ' units, the row is "Pump Control" with unSpecText.
            If CommonStrings.UnitsExist(ControlUnits) Then
                'flow control
                DischargeControlStr = ToSTR(ControlValue) & " " & GetCustomDisplayUnit(GetControlTypeUnitFamily(ControlType), ControlUnits)
                If IsControlDischargePressurePump Then
                    'dp
                    If ControlPressureStagnation = 0 Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control", DischargeControlStr & " (Discharge Stagnation)", 0, 152, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control", DischargeControlStr & " (Discharge Static)", 0, 152, "", False, "")
                    End If
                ElseIf IsControlSuctionPressurePump Then
                    If ControlPressureStagnation = 0 Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control", DischargeControlStr & " (Suction Stagnation)", 0, 152, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control", DischargeControlStr & " (Suction Static)", 0, 152, "", False, "")
                    End If
                Else
                    ' The And operator evaluates both SlurryMode() and IsControlFlowPump. The
                    ' slurry flow text goes into the caption only for a flow control in settling
                    ' mode.
                    If SlurryMode() = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling And IsControlFlowPump Then
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control " & SlurryFlowText(SlurryFlowType), DischargeControlStr, 0, 152, "", False, "")
                    Else
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Compressor/Fan Control", DischargeControlStr, 0, 152, "", False, "")
                    End If
                End If

            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Pump Control", unSpecText, 0, 152, "", False, "")
            End If

            ' The "Control Type" row, which says whether control always applies or only above or
            ' below the value, is listed only for discharge or suction pressure controls. A
            ' ControlIfExceeded value outside the three cases adds no row.
            If (IsControlDischargePressurePump Or IsControlSuctionPressurePump) And ControlType <> 0 Then
                'check for control type
                Select Case ControlIfExceeded
                    Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifalways
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Control Type", "Always", 0, 107, "", False, "")
                    Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifexceeds
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Control Type", "Only if value above", 0, 107, "", False, "")
                    Case GlobalDeclarations.pumpcontrolifexceedsEnum.pumpcontrolifbelow
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Control Type", "Only if value below", 0, 107, "", False, "")
                End Select
            End If
        End If
        ' The thermal section appears only when heat transfer is modeled. Without units, the
        ' single row reads unSpecText. Otherwise ThermalEffType chooses between a percentage of
        ' ideal efficiency, a percentage of inefficiency, or a heat input with its unit, and any
        ' other type adds no row.
        If IsHeatTransferModeled() Then
            cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Thermal", 0, 0, False, False)
            If Not UnitsExist(ThermalPercentageUnits) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Thermal Energy Transfer", unSpecText, 0, 110, "", False, "")
            Else
                Select Case ThermalEffType
                    Case CodeBase.ThermalEffTypeEnum.PERCENT_IDEAL
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Thermal Energy Transfer", ToSTR(ThermalPercentage) & "% of ideal efficiency", 0, 110, "", False, "")
                    Case CodeBase.ThermalEffTypeEnum.PERCENT_INEFF
                        FoundVar = AddCheckBoxGridRow(GEGrid, "Thermal Energy Transfer", ToSTR(ThermalPercentage) & "% of inefficiency", 0, 110, "", False, "")
                    Case CodeBase.ThermalEffTypeEnum.USER_SPECIFIED
                        FoundVar = AddCheckBoxGridRow(GEGrid, "User Specified Heat Input", ToSTR(ThermalPercentage) & " " & GetCustomDisplayUnit(22, ThermalPercentageUnits), 0, 110, "", False, "")
                End Select
            End If
        End If
        ' Only the CAVARAJAPAC derating method lists the three coefficients, each shown as
        ' unSpecText when it is 0 or less. Any other method gets a single "All Slurry Derating
        ' Data" row marked unspecified.
        If SSLEnabled Then
            'axial flow name says centrig settle at the moment
            cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Slurry Derating", 0, 0, False, False)
            If SlurryDerateMethod <> GlobalDeclarations.PeclConfigTypeEnum.CAVARAJAPAC Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "All Slurry Derating Data", unSpecText, 0, 154, "", False, "")
            Else 'SlurryDerateMethod = CAVARAJAPAC
                If UserPumpCH <= 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CH", unSpecText, 0, 166, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CH", ToSTR(UserPumpCH), 0, 166, "", False, "")
                End If
                If UserPumpCQ <= 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CQ", unSpecText, 0, 167, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CQ", ToSTR(UserPumpCQ), 0, 167, "", False, "")
                End If
                If UserPumpCE <= 0 Then
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CE", unSpecText, 0, 168, "", False, "")
                Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "User CE", ToSTR(UserPumpCE), 0, 168, "", False, "")
                End If

            End If
        End If      'If SSLEnabled Then
        ' In the transient section, a negative event parameter marks an undefined event. The test
        ' reads mvarEventParameter, while the text comes from the EventParameter property for the
        ' same index.
        If ShowTransientFeatures() Then
            cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Transient Data", 0, 0, False, False)
            'First Event
            If mvarEventParameter(0) < 0 Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "First Event", "Undefined", 0, 148, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "First Event", GetEventText(EventParameter(0), False), 0, 148, "", False, "")
            End If
            'Second Event
            If mvarEventParameter(1) < 0 Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Second Event", "Undefined", 0, 149, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Second Event", GetEventText(EventParameter(1), False), 0, 149, "", False, "")
            End If

            'initiation type
            Select Case AbsoluteTime
                Case CSTMTransient.ABSOLUTETIME
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Start Time", 0, 147, "", False, "")
                Case CSTMTransient.SINGLEEVENT
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Single Event", 0, 147, "", False, "")
                Case CSTMTransient.PERIODICDUALEVENT
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Cyclic Dual Events", 0, 147, "", False, "")
                Case CSTMTransient.SEQUANTIALDUALEVENT
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Initiation", "Sequential Dual Events", 0, 147, "", False, "")
            End Select


            'First transient data
            If mvarTransientData(0).YDataVaries(1) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "First Transient Data", "Apply New Transient Data", 0, 142, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "First Transient Data", "None", 0, 142, "", False, "")
            End If
            'Second transient data
            If mvarTransientData(1).YDataVaries(1) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "Apply New Transient Data", 0, 143, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Second Transient Data", "None", 0, 143, "", False, "")
            End If
            'transient repeat
            If mvarRepeatTransient(0) Or mvarRepeatTransient(1) Then
                FoundVar = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "Yes", 0, 146, "", False, "")
            Else
                FoundVar = AddCheckBoxGridRow(GEGrid, "Repeat Transient", "No", 0, 146, "", False, "")
            End If

            'Transient special condition
            Select Case TransientSpecialCondition
                Case CSTMTransient.None
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "None", 0, 145, "", False, "")
                Case CSTMTransient.IgnoreData
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Transient Special Condition", "Ignore Transient Data", 0, 145, "", False, "")
            End Select
        End If 'show transient features

        'do the additional data
        cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Optional", 0, 0, False, False)
        ' The Parent's common junction rows are inserted here, under the Optional header and ahead
        ' of the special condition row.
        Parent.FillEditGridJctCommon(GEGrid, Parent, False)
        'spcl condition
        Select Case Parent.SpecialCondition
            Case JunctionCommon.PumpSpecialEnum.NoData
                FoundVar = AddCheckBoxGridRow(GEGrid, "Special Condition", "None", 0, 101, "", False, "")
            Case JunctionCommon.PumpSpecialEnum.Off
                FoundVar = AddCheckBoxGridRow(GEGrid, "Special Condition", "Off", 0, 101, "", False, "")
            Case JunctionCommon.PumpSpecialEnum.OffWithFlowThru
                FoundVar = AddCheckBoxGridRow(GEGrid, "Special Condition", "Off With Flow Through", 0, 101, "", False, "")
        End Select

        'number of pumps
        If NumPumps = 0 Or NumPumps = 1 Then
            FoundVar = AddCheckBoxGridRow(GEGrid, "Number of Compressor/Fans", ToSTR(NumberParallelPumps), 0, 140, "", False, "")
        ElseIf NumPumps > 1 Then
            FoundVar = AddCheckBoxGridRow(GEGrid, "Number of Parallel Compressor/Fans", ToSTR(NumberParallelPumps), 0, 140, "", False, "")
        ElseIf NumPumps < -1 Then
            FoundVar = AddCheckBoxGridRow(GEGrid, "Number of Series Compressor/Fans", ToSTR(NumberSeriesPumps), 0, 140, "", False, "")
        End If

        ' The efficiency row is always added with fixed text; its value is not read from this
        ' pump.
        FoundVar = AddCheckBoxGridRow(GEGrid, "Motor and VFD Efficiencies", "Apply New Efficiencies", 0, 139, "", False, "")

        'cost
        If FORMMDI.costcalcMode = GlobalDeclarations.costcalcmodeEnum.costcalcPumpEnergy Or ShowFullCostInfo() Then
            cbSelected = AddCheckBoxGridHeaderSection(GEGrid, "Cost", 0, 0, False, False)
            Select Case mvarOptimizeFlag
                Case GlobalDeclarations.OptimizeFlagEnum.PrimSecOptRun
                    'primary
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Cost Report", "Included", 0, 115, "", False, "")
                Case Else
                    FoundVar = AddCheckBoxGridRow(GEGrid, "Cost Report", "Not Included", 0, 115, "", False, "")
            End Select

        End If

    End Function


#End Region

End Class
