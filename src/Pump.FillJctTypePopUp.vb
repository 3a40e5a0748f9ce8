' Builds the labelled text lines that describe this pump, compressor or fan junction. Which lines
' appear depends on TypeFlag, the parent's special condition, and the pump's own type, category,
' configuration, control, sizing and thermal settings. FillJctTypePopUp fills a 1-based string
' array section by section in a fixed order: special condition, pump-type data, fluid reference,
' design flow, efficiency, speed, control, operating limits, piping group, slurry derate, thermal
' model, cost, then motor/VFD. Each text line is paired with a numeric code in a local parallel
' array. The whole string array is returned as an Object, and the number of filled lines is left
' in NumJctTypePopUpLines, so a caller must read that count after this call to know how many
' entries hold text.
Option Strict Off
Option Explicit On

Imports Arrow.GlobalDeclarations
Imports Arrow.Units_Mod

Partial Friend Class Pump

    'slurry inputs

    ' valve opening and closing angles


    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByVal Parent As JunctionCommon) As Object
        Dim ConstantSeparator As String
        Dim i As Integer
        Dim NumConsts As Integer
        Dim NumLines As Integer
        Dim popupstr() As String
        Dim poptype() As Integer

        Dim WaterSTPString As String

        ' Constants in the curve-fit list are joined with a separator that must differ from the
        ' decimal symbol. When the decimal symbol is not the comma separator character, the comma
        ' is used; otherwise the colon is used, so a value written with a decimal comma is not
        ' split apart.
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            ConstantSeparator = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            ConstantSeparator = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If
        '//Common vars
        WaterSTPString = "Unspecified"

        ' Both arrays get indices 0 to 70. Slot 0 is never written because NumLines is incremented
        ' before each write, so the filled lines are 1 to NumLines, and the sections below must
        ' together add no more than 70 lines.
        NumConsts = 70
        ReDim popupstr(NumConsts)
        ReDim poptype(NumConsts)

        NumLines = 0
        '// Special Condition
        Select Case Parent.SpecialCondition
            Case SpecialConditionEnum.ConditionNone
                ' The "None" condition is only spelled out in the full popup (TypeFlag 2); in
                ' other views a junction with no condition adds no line, while the closed and open
                ' conditions always add one.
                If (TypeFlag = 2) Then
                    NumLines = NumLines + 1
                    poptype(NumLines) = 101
                    popupstr(NumLines) = "Special Condition: None"
                End If
            Case SpecialConditionEnum.ConditionClosed
                NumLines = NumLines + 1
                poptype(NumLines) = 101
                popupstr(NumLines) = "Special Condition: Off With No Flow"
            Case SpecialConditionEnum.ConditionOpen
                NumLines = NumLines + 1
                poptype(NumLines) = 101
                popupstr(NumLines) = "Special Condition: Off With Flow Through"
        End Select

        '//Handle the situation where descriptions of pump type change because of a
        '//config change.

        '//Simple -only show current configuration data

        Select Case PumpType
            Case PumpTypeEnum.PumpTypeCurve
                ' Configuration details are read from mvarPumpConfig at index CurrentConfig, so a
                ' CurrentConfig of 0 or less skips this whole block, although the fluid reference
                ' and stagnation lines after it still appear.
                If CurrentConfig > 0 Then
                    With mvarPumpConfig(CurrentConfig)
                        '//string view for typeflag plus more than one configuration
                        If ((TypeFlag = 0) And (mvarNumConfigs > 1)) Then
                            If PumpCategory <> PumpCategoryEnum.PositiveDisplacement Then
                                NumLines = NumLines + 1
                                poptype(NumLines) = 103
                                ' The label follows a precedence. A non-empty ConfigName wins;
                                ' otherwise a negative RPM means no speed is known, so the
                                ' configuration number is shown. Otherwise a negative impeller
                                ' diameter or missing units leaves only the RPM. Only when both
                                ' are valid are RPM and diameter shown, e.g. RPM 1750 and diameter
                                ' 12 give "Current Config. = 1750 RPM, 12 " followed by the
                                ' display unit.
                                If (Not EmptyString(.ConfigName)) Then
                                    popupstr(NumLines) = "Current Config. = " + .ConfigName
                                ElseIf (.RPM < 0) Then
                                    popupstr(NumLines) = "Current Config. # = " + ToSTR(CurrentConfig)
                                ElseIf ((.ImpellerDia < 0) Or (Not UnitsExist(.ImpellerDiaUnits))) Then
                                    ' Str keeps a leading space for the sign of a positive number,
                                    ' so an RPM of 1750 yields " 1750" here, unlike the ToSTR text
                                    ' used in the last branch.
                                    popupstr(NumLines) = "Current Config. = " + Str(.RPM) + " RPM"
                                Else
                                    popupstr(NumLines) = "Current Config. = " + ToSTR(.RPM) + " RPM, " _
                                        + ToSTR(.ImpellerDia) + " " + GetCustomDisplayUnit(engineeringUnitEnum.de, .ImpellerDiaUnits)
                                End If
                            End If
                            '/popup box with many configs.
                        ElseIf TypeFlag = 2 Then
                            If PumpCategory <> PumpCategoryEnum.PositiveDisplacement Then
                                NumLines = NumLines + 1
                                poptype(NumLines) = 104
                                popupstr(NumLines) = "All Config. Data (Current="
                                ' This uses the same precedence as the summary line, but each
                                ' branch appends to the "(Current=" prefix and closes the
                                ' parenthesis, so every outcome ends with ")".
                                If (Not EmptyString(.ConfigName)) Then
                                    popupstr(NumLines) = popupstr(NumLines) + .ConfigName + ")"
                                ElseIf (.RPM < 0) Then
                                    popupstr(NumLines) = popupstr(NumLines) + " # = " + ToSTR(CurrentConfig) + ")"
                                ElseIf ((.ImpellerDia < 0) Or (Not UnitsExist(.ImpellerDiaUnits))) Then
                                    popupstr(NumLines) = popupstr(NumLines) + " = " + Str(.RPM) + " RPM)"
                                Else
                                    popupstr(NumLines) = popupstr(NumLines) + " = " + ToSTR(.RPM) + " RPM, " _
                                    + ToSTR(.ImpellerDia) + " " + GetCustomDisplayUnit(engineeringUnitEnum.de, .ImpellerDiaUnits) + ")"
                                End If
                            End If
                            '/Typeflag = 0 end of data entry always handles when there's only one config
                        ElseIf (TypeFlag = 0) Then
                            '//PressureTypeAndVolumeRates
                            NumLines = NumLines + 1
                            ' PopupCommonString with selector 3 builds the line from the pressure
                            ' and flow types plus their display units. Each unit family is looked
                            ' up from its own type, so the unit text matches that type.
                            popupstr(NumLines) = PopupCommonString(3, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(PressureType), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), FlowUnits))
                            poptype(NumLines) = 102
                            NumLines = NumLines + 1
                            ' The curve-data line is counted and coded here, before its text is
                            ' chosen from CurveFitType below.
                            poptype(NumLines) = 119
                            '//Show all constants..could be many of these.
                            If .CurveFitType = CurveFitTypeEnum.TypeNoCurveFit Then
                                ' With no constants the line reads the placeholder. Otherwise
                                ' constant 0 starts the text and the loop appends the rest, each
                                ' preceded by ConstantSeparator. For example, three constants give
                                ' three ToSTR texts joined by two separators; with exactly one
                                ' constant the loop runs from 1 to 0 and adds nothing.
                                If .NumCurveFitConsts = 0 Then
                                    popupstr(NumLines) = "Comp./Fan Constants= " + WaterSTPString
                                Else
                                    popupstr(NumLines) = "Comp./Fan Constants= " + ToSTR(.CurveFitConstant(0))
                                    For i = 1 To .NumCurveFitConsts - 1
                                        popupstr(NumLines) = popupstr(NumLines) + ConstantSeparator + ToSTR(.CurveFitConstant(i))
                                    Next i
                                End If
                            ElseIf .CurveFitType = CurveFitTypeEnum.TypeXY Then
                                popupstr(NumLines) = "Pump Data: X-Y Interpolated"
                            End If
                        End If
                    End With
                End If

                '//Fluid properties section
                If PressureType = 8 Then
                    Select Case RefInletConditionsType
                        Case refInletConditionsEnum.ISO
                            NumLines = NumLines + 1
                            popupstr(NumLines) = "Reference Inlet Conditions= Air @ ISO"
                        Case refInletConditionsEnum.UserSpecified
                            NumLines = NumLines + 1
                            ' The & operator converts RefInletPressure and RefInletTemperature to
                            ' text with default formatting rather than through ToSTR.
                            popupstr(NumLines) = "Reference Inlet Conditions= Air @ " _
                                & RefInletPressure & " " & GetCustomDisplayUnit(engineeringUnitEnum.da, RefInletPressureUnits) + " & " _
                                & RefInletTemperature & " " & GetCustomDisplayUnit(engineeringUnitEnum.dt, RefInletTemperatureUnits)
                    End Select
                Else
                    If PumpCategory = PumpCategoryEnum.PositiveDisplacement Then
                        NumLines = NumLines + 1
                        popupstr(NumLines) = "Reference Inlet Conditions= Project Fluid @ " _
                                & RefInletPressure & " " & GetCustomDisplayUnit(engineeringUnitEnum.da, RefInletPressureUnits) _
                                & " & " _
                                & RefInletTemperature & " " _
                                & GetCustomDisplayUnit(engineeringUnitEnum.dt, RefInletTemperatureUnits)
                    Else
                        Select Case RefDensityType
                            Case refdensityEnum.NoCorrection
                                ' "No Correction" is left out of the compact view (TypeFlag 0);
                                ' the water and user-specified density choices appear in every
                                ' view.
                                If TypeFlag <> 0 Then
                                    NumLines = NumLines + 1
                                    popupstr(NumLines) = "Reference Density= No Correction"
                                End If
                            Case refdensityEnum.WaterAtSTP
                                NumLines = NumLines + 1
                                popupstr(NumLines) = "Reference Density= Water @STP"
                            Case refdensityEnum.UserSpecified
                                NumLines = NumLines + 1
                                popupstr(NumLines) = "Reference Density= " + RefDensityUserValue.ToString + " " + GetCustomDisplayUnit(engineeringUnitEnum.dd, RefDensityUserUnits)
                        End Select
                    End If
                End If

                ' Only non-positive-displacement curve pumps get the stagnation/static line.
                ' Stagnation 0 means stagnation and any other value means static, the same test
                ' used by the fixed-rise cases below.
                If PumpCategory <> PumpCategoryEnum.PositiveDisplacement Then
                    NumLines = NumLines + 1
                    poptype(NumLines) = 151
                    If Stagnation = 0 Then
                        popupstr(NumLines) = "Stagnation Pressure Rise"
                    Else
                        popupstr(NumLines) = "Static Pressure Rise"
                    End If
                End If

            Case PumpTypeEnum.PumpTypeVolFlow, PumpTypeEnum.PumpTypeMassFlow
                NumLines = NumLines + 1
                poptype(NumLines) = 102
                ' The unit family follows the pump type: mass flow pumps use dm and volumetric
                ' ones use dk, both applied to DesignFlowHeadUnits, which holds the flow units in
                ' this case.
                popupstr(NumLines) = "Fixed Flow= " + ToSTR(DesignFlowHead) + " " + _
                    GetCustomDisplayUnit(If(PumpType = PumpTypeEnum.PumpTypeMassFlow, engineeringUnitEnum.dm, engineeringUnitEnum.dk), DesignFlowHeadUnits)
                ' In settling slurry mode, the flow basis text from SlurryFlowText is appended in
                ' parentheses after the fixed flow value.
                If SlurryMode() = slurrymodeEnum.slurrymodeSettling Then
                    popupstr(NumLines) = popupstr(NumLines) _
                        + " " + AddParen(SlurryFlowText(SlurryFlowType), False)
                End If
            ' PumpTypeFixedHeadRise is labelled as a pressure rise and uses the dp unit family for
            ' DesignFlowHead.
            Case PumpTypeEnum.PumpTypeFixedHeadRise
                NumLines = NumLines + 1
                poptype(NumLines) = 102
                If Stagnation = 0 Then
                    popupstr(NumLines) = "Fixed Stagnation Pressure Rise= " + ToSTR(DesignFlowHead) + " " + _
                        GetCustomDisplayUnit(engineeringUnitEnum.dp, DesignFlowHeadUnits)
                Else
                    popupstr(NumLines) = "Fixed Static Pressure Rise= " + ToSTR(DesignFlowHead) + " " + _
                        GetCustomDisplayUnit(engineeringUnitEnum.dp, DesignFlowHeadUnits)
                End If
            ' PumpTypeFixedPressureRise is labelled as a head rise and uses the dl unit family.
            Case PumpTypeEnum.PumpTypeFixedPressureRise
                NumLines = NumLines + 1
                poptype(NumLines) = 102
                If Stagnation = 0 Then
                    popupstr(NumLines) = "Fixed Stagnation Head Rise= " + ToSTR(DesignFlowHead) + " " + _
                        GetCustomDisplayUnit(engineeringUnitEnum.dl, DesignFlowHeadUnits)
                Else
                    popupstr(NumLines) = "Fixed Static Head Rise= " + ToSTR(DesignFlowHead) + " " + _
                        GetCustomDisplayUnit(engineeringUnitEnum.dl, DesignFlowHeadUnits)
                End If
            ' A compression ratio carries no unit, so DesignFlowHead is printed without unit text.
            Case PumpTypeEnum.PumpTypeFixedCompressionRatio
                NumLines = NumLines + 1
                poptype(NumLines) = 102
                If Stagnation = 0 Then
                    popupstr(NumLines) = "Fixed Stagnation Compression Ratio= " + ToSTR(DesignFlowHead)
                Else
                    popupstr(NumLines) = "Fixed Static Compression Ratio= " + ToSTR(DesignFlowHead)
                End If
            ' Each reciprocating geometry value is shown with its unit only when UnitsExist
            ' confirms its unit field. Each speed or angle of -1 or less counts as unset and shows
            ' the placeholder.
            Case PumpTypeEnum.PumpTypeReciprocatingCompressor
                NumLines = NumLines + 1
                poptype(NumLines) = 207
                ' The & operator turns the Boolean into its text form, True or False.
                popupstr(NumLines) = "Double Acting Cylinder= " & PD_CylindersAreDoubleActing

                NumLines = NumLines + 1
                poptype(NumLines) = 206
                popupstr(NumLines) = "Cylinder Arrangement= " + PD_CylinderArrangementText(PD_CylinderArrangement)

                ' The pressure ratio and the clearance volumes are only listed when
                ' GetAppNumber("") returns 20. The ratio is taken from DesignFlowHead and shows
                ' the placeholder unless it is positive.
                If (GetAppNumber("") = 20) Then
                    NumLines = NumLines + 1
                    poptype(NumLines) = 102
                    popupstr(NumLines) = "Pressure Ratio= " & If(DesignFlowHead > 0, ToSTR(DesignFlowHead), WaterSTPString)
                End If

                NumLines = NumLines + 1
                poptype(NumLines) = 191
                popupstr(NumLines) = "Number of Cylinders= " + ToSTR(PD_NumHeads)

                NumLines = NumLines + 1
                poptype(NumLines) = 192
                popupstr(NumLines) = "Speed= " & If(PD_SpeedRPM > -1, ToSTR(PD_SpeedRPM) + " RPM", WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 193
                popupstr(NumLines) = "Bore= " & If(UnitsExist(PD_BoreUnits), ToSTR(PD_Bore) + " " + GetCustomDisplayUnit(engineeringUnitEnum.di, PD_BoreUnits), WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 194
                popupstr(NumLines) = "Stroke= " & If(UnitsExist(PD_StrokeUnits), ToSTR(PD_Stroke) + " " + GetCustomDisplayUnit(engineeringUnitEnum.dl, PD_StrokeUnits), WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 195
                popupstr(NumLines) = "Rod Length= " & If(UnitsExist(PD_RodLengthUnits), ToSTR(PD_RodLength) + " " + GetCustomDisplayUnit(engineeringUnitEnum.dl, PD_RodLengthUnits), WaterSTPString)

                ' Rod diameter, and crank-end clearance further down, appear only when
                ' PD_CylindersAreDoubleActing is True.
                If PD_CylindersAreDoubleActing = True Then
                    NumLines = NumLines + 1
                    poptype(NumLines) = 204
                    popupstr(NumLines) = "Rod Diameter= " & If(UnitsExist(PD_RodDiameterUnits), ToSTR(PD_RodDiameter) + " " + GetCustomDisplayUnit(engineeringUnitEnum.de, PD_RodDiameterUnits), WaterSTPString)
                End If

                If (GetAppNumber("") = 20) Then
                    NumLines = NumLines + 1
                    poptype(NumLines) = 198
                    popupstr(NumLines) = "Cylinder Clearance= " & If(UnitsExist(PD_ClearanceVolumeUnits), ToSTR(PD_ClearanceVolume) + " " + GetCustomDisplayUnit(engineeringUnitEnum.dv, PD_ClearanceVolumeUnits), WaterSTPString)

                    If PD_CylindersAreDoubleActing = True Then
                        NumLines = NumLines + 1
                        poptype(NumLines) = 205
                        popupstr(NumLines) = "Crank End Clearance= " & If(UnitsExist(PD_CrankEndClearanceVolumeUnits), ToSTR(PD_CrankEndClearanceVolume) + " " + GetCustomDisplayUnit(engineeringUnitEnum.dv, PD_CrankEndClearanceVolumeUnits), WaterSTPString)

                    End If
                End If

                NumLines = NumLines + 1
                poptype(NumLines) = 199
                ' The valve angles use greater than -1 as the set test, so an angle of 0 shows as
                ' "0 degrees" while -1 shows the placeholder.
                popupstr(NumLines) = "Suction Valve Opening Angle= " & If(SuctionValve_OpeningAngle > -1, ToSTR(SuctionValve_OpeningAngle) + " degrees", WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 200
                popupstr(NumLines) = "Suction Valve Closing Angle= " & If(SuctionValve_ClosingAngle > -1, ToSTR(SuctionValve_ClosingAngle) + " degrees", WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 201
                popupstr(NumLines) = "Discharge Valve Opening Angle= " & If(DischargeValve_OpeningAngle > -1, ToSTR(DischargeValve_OpeningAngle) + " degrees", WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 202
                popupstr(NumLines) = "Discharge Valve Closing Angle= " & If(DischargeValve_ClosingAngle > -1, ToSTR(DischargeValve_ClosingAngle) + " degrees", WaterSTPString)

                NumLines = NumLines + 1
                poptype(NumLines) = 203
                popupstr(NumLines) = "Initial Crank Angle = " & If(PD_InitialCrankAngleOffset > -1, ToSTR(PD_InitialCrankAngleOffset) + " degrees", WaterSTPString)
        End Select



        '//Constants for optimzation
        If mvarOptimizeFlag = OptimizationFlagEnum.SizeOnly And (PumpType = PumpTypeEnum.PumpTypeCurve) Then
            ' The design flowrate appears only for curve pumps under SizeOnly optimisation. With
            ' units set, it shows DesignFlowHead in the FlowType family; without units, only the
            ' full popup reports it as unset.
            If UnitsExist(DesignFlowHeadUnits) Then
                NumLines = NumLines + 1
                poptype(NumLines) = 105
                popupstr(NumLines) = "Design Flowrate= " + ToSTR(DesignFlowHead) + " " + GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), DesignFlowHeadUnits)
            ElseIf TypeFlag = 2 Then
                NumLines = NumLines + 1
                poptype(NumLines) = 105
                popupstr(NumLines) = "Design Flowrate= " + WaterSTPString
            End If
        End If

        ' Nominal efficiency appears only in the full popup and only when PumpType is not 0.
        ' Missing efficiency units turn the value into the placeholder.
        If TypeFlag = 2 And PumpType <> 0 Then
            NumLines = NumLines + 1
            poptype(NumLines) = 128
            If UnitsExist(NominalEfficiencyUnits) Then
                popupstr(NumLines) = "Nominal Efficiency= " + ToSTR(NominalEfficiency) + " " + GetCustomDisplayUnit(engineeringUnitEnum.eff, NominalEfficiencyUnits)
            Else
                popupstr(NumLines) = "Nominal Efficiency= " + WaterSTPString
            End If
        End If
        ' Every positive displacement pump gets an absolute speed: Speed is multiplied by
        ' RatedPumpSpeedRPM, e.g. 0.5 × 1800 gives "900 RPM". If either value is 0 or negative,
        ' the placeholder is shown.
        If PumpCategory = PumpCategoryEnum.PositiveDisplacement Then
            NumLines += 1
            poptype(NumLines) = 106

            If Speed > 0 AndAlso RatedPumpSpeedRPM > 0 Then
                popupstr(NumLines) = "Speed= " + ToSTR(RatedPumpSpeedRPM * Speed) + " RPM"
            Else
                popupstr(NumLines) = "Speed= " + WaterSTPString
            End If
        Else
            ' Other pumps show speed as a percentage, e.g. Speed 0.85 gives "85%". The compact
            ' view omits the line at Speed 1 or when Speed is 0 or negative, while the full popup
            ' always includes it.
            If TypeFlag = 2 Or (Speed <> 1 And Speed > 0) Then
                NumLines = NumLines + 1
                poptype(NumLines) = 106
                If Speed > 0 Then
                    popupstr(NumLines) = "Speed= " + ToSTR(100 * Speed) + "%"
                Else
                    popupstr(NumLines) = "Speed= " + WaterSTPString
                End If
            End If
        End If

        ' A control counts as present when ControlUnits exist. Two lines are then added: the
        ' setpoint with its unit text ("None" when GetControlTypeUnitFamily returns -1) and the
        ' control mode. Without a control, only the full popup adds an unset "Discharge Control"
        ' line.
        If UnitsExist(ControlUnits) Then
            Dim unitfamilyval As Integer = GetControlTypeUnitFamily(ControlType)
            Dim displaycontrolunit As String = If(unitfamilyval > -1, GetCustomDisplayUnit(unitfamilyval, ControlUnits), "None")

            NumLines += 1
            poptype(NumLines) = 107
            popupstr(NumLines) = "Compressor/Fan Control= " + ToSTR(ControlValue) + " " + displaycontrolunit
            ' The slurry flow basis is appended only for flow-controlled pumps in settling mode.
            ' Pressure-controlled pumps instead get a discharge or suction suffix with stagnation
            ' or static, and discharge is tested first.
            If SlurryMode() = slurrymodeEnum.slurrymodeSettling And IsControlFlowPump Then
                popupstr(NumLines) = popupstr(NumLines) + " " + AddParen(SlurryFlowText(SlurryFlowType), False)
            End If
            If IsControlDischargePressurePump Then
                If ControlPressureStagnation = 0 Then
                    popupstr(NumLines) = popupstr(NumLines) + " (Discharge Stagnation)"
                Else
                    popupstr(NumLines) = popupstr(NumLines) + " (Discharge Static)"
                End If
            ElseIf IsControlSuctionPressurePump Then
                If ControlPressureStagnation = 0 Then
                    popupstr(NumLines) = popupstr(NumLines) + " (Suction Stagnation)"
                Else
                    popupstr(NumLines) = popupstr(NumLines) + " (Suction Static)"
                End If
            End If
            NumLines += 1
            poptype(NumLines) = 107
            Select Case ControlIfExceeded
                Case controlTypeEnum.IfAbove
                    popupstr(NumLines) = "Control Type: Only if value above"
                Case controlTypeEnum.IfBelow
                    popupstr(NumLines) = "Control Type: Only if value below"
                Case controlTypeEnum.Always
                    popupstr(NumLines) = "Control Type: Always"
            End Select
        ElseIf TypeFlag = 2 Then
            NumLines += 1
            poptype(NumLines) = 107
            popupstr(NumLines) = "Discharge Control= " + WaterSTPString
        End If
        '-----------------------------------------------------------------------------------------
        '//Operating range for PORGlobal, AOR Upper, AOR Lower, AOR Lower Speed, and AOR Upper Speed as Limits
        If TypeFlag = 2 And CurrentConfig > 0 Then
            With mvarPumpConfig(CurrentConfig)
                If .PORUpper > 0 Then
                    NumLines += 1
                    poptype(NumLines) = 174
                    ' POR limits are percentages printed with ToString rather than ToSTR.
                    popupstr(NumLines) = "POR Upper Limit= " + .PORUpper.ToString + "%"
                End If
                If .PORLower > 0 Then
                    NumLines += 1
                    poptype(NumLines) = 175
                    popupstr(NumLines) = "POR Lower Limit= " + .PORLower.ToString + "%"
                End If

                ' With EnableMisaVoFeatures, all four AOR flow limits are listed by flow and
                ' speed, plus minimum speed. Without it, only the two full-speed limits are shown,
                ' labelled Upper and Lower and reusing codes 179 and 177. All of them use the
                ' configuration's AORFlowUnits in the FlowType family.
                If EnableMisaVoFeatures Then
                    Dim LimitsUnits As String = GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), .AORFlowUnits)
                    If .AORLowFlowFullSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 177
                        popupstr(NumLines) = "AOR Low Flow Full Speed= " + .AORLowFlowFullSpeed.ToString + " " + LimitsUnits
                    End If
                    If .AORLowFlowMinSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 178
                        popupstr(NumLines) = "AOR Low Flow Min Speed= " + .AORLowFlowMinSpeed.ToString + " " + LimitsUnits
                    End If
                    If .AORHighFlowFullSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 179
                        popupstr(NumLines) = "AOR High Flow Full Speed= " + .AORHighFlowFullSpeed.ToString + " " + LimitsUnits
                    End If
                    If .AORHighFlowMinSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 180
                        popupstr(NumLines) = "AOR High Flow Min Speed= " + .AORHighFlowMinSpeed.ToString + " " + LimitsUnits
                    End If
                    If TypeFlag = 2 And MinPumpSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 182
                        If Speed > 0 Then
                            ' MinPumpSpeed is printed as a percentage, e.g. 0.4 gives "40%".
                            popupstr(NumLines) = "Minimum Speed= " + ToSTR(100 * MinPumpSpeed) + "%"
                        Else
                            popupstr(NumLines) = "Minimum Speed= " + WaterSTPString
                        End If
                    End If
                Else
                    Dim ORLimitsUnits As String = GetCustomDisplayUnit(GetFlowUnitFamily(FlowType), .AORFlowUnits)
                    If .AORHighFlowFullSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 179
                        popupstr(NumLines) = "AOR Upper Limit= " + .AORHighFlowFullSpeed.ToString + " " + ORLimitsUnits
                    End If
                    If .AORLowFlowFullSpeed > 0 Then
                        NumLines += 1
                        poptype(NumLines) = 177
                        popupstr(NumLines) = "AOR Lower Limit= " + .AORLowFlowFullSpeed.ToString + " " + ORLimitsUnits
                    End If
                End If
            End With
        End If

        If EnableMisaVoFeatures Then
            NumLines += 1
            poptype(NumLines) = 183 'piping group
            ' When the features are enabled, the piping group line is always added, falling back
            ' to the placeholder for an empty name.
            If EmptyString(PipingGroup) Then
                popupstr(NumLines) = "Pump Piping Group= " + WaterSTPString
            Else
                popupstr(NumLines) = "Pump Piping Group= " + PipingGroup
            End If
        End If

        If SSLEnabled Then
            NumLines = NumLines + 1
            poptype(NumLines) = 154
            popupstr(NumLines) = "Derate Method = " + DerateMethodText(SlurryDerateMethod)
            ' Derate method 3 adds three more lines, one each for the user coefficients
            ' UserPumpCH, UserPumpCQ and UserPumpCE.
            If SlurryDerateMethod = 3 Then 'user pump
                NumLines = NumLines + 1
                poptype(NumLines) = 166
                popupstr(NumLines) = "CH= " + ToSTR(UserPumpCH)
                NumLines = NumLines + 1
                poptype(NumLines) = 167
                popupstr(NumLines) = "CQ= " + ToSTR(UserPumpCQ)
                NumLines = NumLines + 1
                poptype(NumLines) = 168
                popupstr(NumLines) = "CE= " + ToSTR(UserPumpCE)
            End If

        End If

        '####Thermal Modelling
        If ThermalEffType = 1 And ThermalPercentage > 0 Then
            NumLines = NumLines + 1
            poptype(NumLines) = 124
            popupstr(NumLines) = "Polytropic Constant= " + ToSTR(ThermalPercentage)
        ElseIf ThermalEffType = 2 Then
            NumLines = NumLines + 1
            poptype(NumLines) = 124
            popupstr(NumLines) = "Use Efficiency Data"
        Else
            NumLines = NumLines + 1
            poptype(NumLines) = 124
            popupstr(NumLines) = "Isentropic"
        End If
        '########################
        '//Menu 115-Cost data
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case OptimizationFlagEnum.SizeOnly, OptimizationFlagEnum.Cost, OptimizationFlagEnum.OptimizeSize
                    NumLines = NumLines + 1
                    poptype(NumLines) = 115
                    If mvarOptimizeFlag = OptimizationFlagEnum.OptimizeSize Then
                        popupstr(NumLines) = "Sizing Level= Cost Used in Sizing"
                    ElseIf mvarOptimizeFlag = OptimizationFlagEnum.Cost Then
                        popupstr(NumLines) = "Sizing Level= Cost Report Only"
                    Else
                        popupstr(NumLines) = "Sizing Level= Sized"
                    End If
                Case Else
                    NumLines = NumLines + 1
                    poptype(NumLines) = 115
                    popupstr(NumLines) = "Sizing Level= None"
            End Select
            NumLines = NumLines + 1
            poptype(NumLines) = 117
            popupstr(NumLines) = "# Design Requirements= " + ToSTR(mvarNumConstraints)
            ' With a single design requirement, its name from mvarConstraintName(1) is appended in
            ' parentheses after the count.
            If NumConstraints = 1 Then      '//Only one constraint keep it here for historical reasons
                popupstr(NumLines) = popupstr(NumLines) + " (" + mvarConstraintName(1) + ")"
            End If
        Else
            Select Case mvarOptimizeFlag
                Case OptimizationFlagEnum.Cost
                    NumLines = NumLines + 1
                    poptype(NumLines) = 115
                    popupstr(NumLines) = "Cost Report= Included"
                Case Else
                    NumLines = NumLines + 1
                    poptype(NumLines) = 115
                    popupstr(NumLines) = "Cost Report= Not Included"
            End Select
        End If

        '//Motor and VFD settings
        If TypeFlag = 2 Then
            ' The motor and VFD line is a heading with no value and only appears in the full
            ' popup.
            NumLines = NumLines + 1
            poptype(NumLines) = 139
            popupstr(NumLines) = "Motor and VFD Efficiencies"
        End If

        ' The count is published through NumJctTypePopUpLines, while the returned array is still
        ' 71 entries long. Callers must therefore use that count rather than the array length.
        NumJctTypePopUpLines = NumLines
        Return popupstr
    End Function



End Class
