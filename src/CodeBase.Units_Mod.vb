' Checks every unit string in the loaded model against the unit family each field needs, and
' builds a list of the ones that fail in ErrLocation. The order is the system ambient pressure,
' then each junction's elevation and initial value, then the fields of its junction type, then
' each pipe's dimensions and fluid properties, and last each parameter of the design alert sets.
' Most fields go to CheckAndSetUnits, which is followed by a return_code test. Flow, pressure and
' loss fields go to CheckFlowUnits, CheckPressureUnits and CheckLossUnits, which are handed
' ErrLocation directly. Option Compare Text makes the string comparison against "None" ignore
' case.
Option Compare Text

Partial Module Units_Mod

    ''' <summary>
    ''' Callers get ErrLocation empty when no check added an entry. Otherwise each entry is its own
    ''' line, such as "Jct # 5 Elevation xyz" or "Pipe # 3 Length xyz", and because every entry
    ''' starts with vbNewLine the whole text begins with a line break. The routine only reads the
    ''' global junction, pipe and design alert data to choose what to check.
    ''' </summary>
    Friend Sub CheckModelUnits(ByRef ErrLocation As String)

        ' return_code is shared by every CheckAndSetUnits call and is tested right after the call
        ' that set it, so its meaning is always that of the latest call. unitstype2 holds the unit
        ' family looked up for one design alert parameter.
        Dim return_code, unitstype2, JctIndex, PipeIndex, PumpConfigIndex As Integer
        ' j walks the parameters of a design alert set. k walks the sets themselves.
        Dim j, k As Integer
        ' UnitType has indices 0 through 44. Each check passes the element whose index equals the
        ' unit family being checked, so every check of that family, across junctions, pipes and
        ' alerts, reuses the same element.
        Dim UnitType(44), JctNum, PipeNum, Tempstring As String

        ' The label strings start empty, so they hold defined text even when MaxJctIndex or
        ' MaxPipeIndex is zero and the loops below never run.
        JctNum = ""
        PipeNum = ""
        Tempstring = ""

        ' In EXE_Mode, a runtime error in any statement sends execution to the next statement, so
        ' the scan finishes with whatever entries it had gathered. Outside EXE_Mode no handler is
        ' set here, so an error goes back to the caller.
        If EXE_Mode Then On Error Resume Next
        ' The list is cleared before any check, so entries from an earlier call never carry over.
        ' Every entry below is appended to this value.
        ErrLocation = ""

        '-------------------  System Data Units ------------------
        CheckAndSetUnits(SystemData.AmbientPressureUnits, 12, UnitType(12), _
            return_code)
        ' Ambient pressure is checked against family index 12, given as a literal rather than a
        ' named constant. A failing check adds one line with the field name and the rejected unit
        ' text.
        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
             "Ambient Pressure " & SystemData.AmbientPressureUnits

        '----------------  Check Unit Types at each Junction  --------------
        For JctIndex = 1 To MaxJctIndex
            ' Str puts a leading space before a non-negative number, so junction 7 becomes " 7"
            ' and its entries read "Jct # 7 ...". Every message for this junction reuses this
            ' label.
            JctNum = Str(JctObj(JctIndex).Number)

            'Check Elevation & Initial HGL
            CheckAndSetUnits(JctObj(JctIndex).ElevationUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                return_code)
            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                 "Jct #" & JctNum & " Elevation " & JctObj(JctIndex).ElevationUnits

            ' When InitialPressureType is 0, the initial value is an HGL, which is a height, so
            ' its units are checked as a length. Any other value checks them as a pressure. The
            ' message label follows the same split, "Initial HGL" versus "Initial Pressure".
            If JctObj(JctIndex).InitialPressureType = 0 Then
                CheckAndSetUnits(JctObj(JctIndex).InitialPressureUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                    return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Jct #" & JctNum & " Initial HGL " & JctObj(JctIndex).InitialPressureUnits
            Else
                CheckAndSetUnits(JctObj(JctIndex).InitialPressureUnits, UnitTypePressure, UnitType(UnitTypePressure), _
                    return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Jct #" & JctNum & " Initial Pressure " & JctObj(JctIndex).InitialPressureUnits
            End If

            'Check Junction Data
            Select Case JctObj(JctIndex).JctType
                ' For an area change, only the restricted area is checked. Its units must be an
                ' area, and the message calls the field CdA, as it does for every loss junction
                ' below.
                Case JunctionTypeEnum.AREA_CHANGE
                    With JctObj(JctIndex).JAreaChange
                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JAreaChange.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.BRANCH
                    With JctObj(JctIndex).JBranch
                        ' CheckFlowUnits gets the junction index, the stored flow type selector,
                        ' the units, the shared UnitType array and a label for the field.
                        ' ErrLocation is passed as well, so any entry it adds joins this list.
                        CheckFlowUnits(JctIndex, .BoundaryFlowType, .BoundaryFlowUnits, UnitType, "Source/Sink Flow", ErrLocation)

                        ' BoundaryTemperatureUnits holds either a temperature unit or an enthalpy
                        ' unit, depending on this flag. FALSE_ means temperature, and any other
                        ' value means enthalpy.
                        If .BoundaryTempEnthFlag = FALSE_ Then
                            CheckAndSetUnits(.BoundaryTemperatureUnits, UnitTypeTemperature, _
                                UnitType(UnitTypeTemperature), return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Source/Sink Temperature " & .BoundaryTemperatureUnits
                        Else
                            CheckAndSetUnits(.BoundaryTemperatureUnits, UnitTypeEnthalpy, _
                                UnitType(UnitTypeEnthalpy), return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Source/Sink Enthalpy " & .BoundaryTemperatureUnits
                        End If

                    End With

                Case JunctionTypeEnum.CONTROL_VALVE
                    With JctObj(JctIndex).JControlValve
                        ' A boil-off valve controls on flow, so its control units go to the flow
                        ' check. Every other control valve type controls on pressure.
                        If .ValveType = BOILOFF_VALVE Then
                            CheckFlowUnits(JctIndex, .ControlType, .ControlUnits, UnitType, "Control Flow", ErrLocation)
                        Else
                            CheckPressureUnits(JctIndex, .ControlType, .ControlUnits, UnitType, "Control Pressure", ErrLocation)
                        End If
                        ' Open area units are taken from the second YUnits entry of OpenPctInfo
                        ' and must be an area.
                        CheckAndSetUnits(.OpenPctInfo.YUnits(2), UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Open Area " & .OpenPctInfo.YUnits(2)
                    End With

                ' Final run, final junction and waypoint entries have no unit fields. A junction
                ' type with no Case here gets only the elevation and initial value checks above.
                Case OBJ_FINAL_RUN
                    'no units

                Case JunctionTypeEnum.ELBOW
                    With JctObj(JctIndex).JElbow
                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JElbow.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.FLOW_KNOWN
                    With JctObj(JctIndex).JFlowKnown
                        ' The assigned flow is checked with its own FlowType selector. The
                        ' assigned temperature is always checked as a temperature.
                        CheckFlowUnits(JctIndex, .FlowType, .FlowUnits, UnitType, "Assigned Flow", ErrLocation)

                        CheckAndSetUnits(.TemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Assigned Temperature " & .TemperatureUnits

                    End With

                Case JunctionTypeEnum.GENCOMP
                    With JctObj(JctIndex).JGenComp

                        ' CheckLossUnits takes the loss model selector along with both the
                        ' pressure and the flow type and unit pairs. The same call shape is used
                        ' by every junction type that has a loss model.
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JGenComp.RestrictedAreaUnits

                    End With

                Case JunctionTypeEnum.HEAT_EXCH
                    With JctObj(JctIndex).JHeatExch
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        ' A PRIMARY_ONLY heat exchanger skips the heat rate and all secondary side
                        ' fields. Any other HexType checks the heat rate plus five secondary side
                        ' fields.
                        If .HexType <> PRIMARY_ONLY Then

                            CheckAndSetUnits(.HeatRateUnits, UnitTypeHeatingRate, UnitType(UnitTypeHeatingRate), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Heat Rate " & .HeatRateUnits

                            ' The secondary flow is passed a fixed flow type argument of 1 instead
                            ' of a stored selector.
                            CheckFlowUnits(JctIndex, 1, .SecondFlowRateUnits, UnitType, "Secondary Flow", ErrLocation)

                            CheckAndSetUnits(.SecondSpecificHeatUnits, UnitTypeSpecificHeat, UnitType(UnitTypeSpecificHeat), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Secondary Specific Heat " & .SecondSpecificHeatUnits

                            CheckAndSetUnits(.SecondInletTempUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Secondary Inlet Temperature " & .SecondInletTempUnits

                            CheckAndSetUnits(.SecondAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Secondary Flow Area " & .SecondAreaUnits

                            CheckAndSetUnits(.SecondConvCoefficientUnits, UnitTypeConvCoeff, UnitType(UnitTypeConvCoeff), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Secondary Convection Coefficient " & .SecondConvCoefficientUnits

                        End If
                    End With

                ' Check valves and simple checks both read the JCheckValve record, so the same two
                ' checks run for either type.
                Case JunctionTypeEnum.CHECK_VALVE
                    With JctObj(JctIndex).JCheckValve
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JCheckValve.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.RELIEF_VALVE
                    With JctObj(JctIndex).JReliefValve
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        ' Only POP_ACTION and TRAVELING_FLAPPER valves check a cracking pressure.
                        ' A traveling flapper also checks back pressure below. Other relief valve
                        ' types get only the loss and area checks.
                        If .ValveType = POP_ACTION Or .ValveType = TRAVELING_FLAPPER Then
                            CheckPressureUnits(JctIndex, .CrackPressureType, .CrackPressureUnits, UnitType, "Cracking Pressure", _
                                ErrLocation)
                        End If

                        If .ValveType = TRAVELING_FLAPPER Then
                            CheckPressureUnits(JctIndex, .CrackPressureType, .BackPressureUnits, UnitType, "Back Pressure", _
                                ErrLocation)
                        End If

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JReliefValve.RestrictedAreaUnits
                    End With

                Case OBJ_SIMPLE_CHECK
                    With JctObj(JctIndex).JCheckValve
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)
                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JCheckValve.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.ORIFICE
                    With JctObj(JctIndex).JOrifice

                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        ' Back pressure and back temperature apply only when the exit is
                        ' CONTROLLED_EXIT. Any other exit type checks neither of them.
                        If .ExitType = CONTROLLED_EXIT Then
                            CheckPressureUnits(JctIndex, .BackPressureType, .BackPressureUnits, UnitType, "Back/Exit Pressure", _
                                ErrLocation)

                            CheckAndSetUnits(.BackTemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Back/Exit Temperature " & .BackTemperatureUnits
                        End If

                        ' FlowAreaType 0 is an area; any other value is a diameter (Orifice.vb,
                        ' GetFlowAreaUnitFamily).
                        If .FlowAreaType <> 0 Then
                            CheckAndSetUnits(.FlowAreaUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Flow Area Diameter" & .FlowAreaUnits
                        Else
                            CheckAndSetUnits(.FlowAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Flow Area " & .FlowAreaUnits
                        End If

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JOrifice.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.PRESSURE_KNOWN
                    With JctObj(JctIndex).JPresKnown
                        ' A known-pressure junction checks its pressure, temperature and
                        ' restricted area. Each is checked with a fixed unit family, and none
                        ' depends on a type selector.
                        CheckAndSetUnits(.PressureUnits, UnitTypePressure, UnitType(UnitTypePressure), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Assigned Pressure " & .PressureUnits

                        CheckAndSetUnits(.TemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Assigned Temperature " & .TemperatureUnits

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JPresKnown.RestrictedAreaUnits

                    End With

                Case JunctionTypeEnum.PUMP
                    With JctObj(JctIndex).JPump
                        ' PumpType picks the family that DesignFlowHeadUnits must belong to.
                        ' CONST_FLOW needs volumetric flow, CONST_ENERGY mass flow, CONST_PRESSURE
                        ' a pressure rise and CONST_HEAD a length. RATING_CURVE hands its pressure
                        ' and flow pairs to CheckLossUnits with UNIT_TYPES_NONZERO as the loss
                        ' type. Any other pump type checks no design value here.
                        Select Case .PumpType
                            Case RATING_CURVE
                                CheckLossUnits(JctIndex, UNIT_TYPES_NONZERO, .PressureType, .PressureUnits, .FlowType, _
                                    .FlowUnits, UnitType, ErrLocation)
                            Case CONST_FLOW
                                CheckAndSetUnits(.DesignFlowHeadUnits, UnitTypeVolFlow, UnitType(UnitTypeVolFlow), _
                                return_code)
                                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                     "Jct #" & JctNum & " Compressor Known Flowrate " & .DesignFlowHeadUnits
                            Case CONST_ENERGY
                                CheckAndSetUnits(.DesignFlowHeadUnits, UnitTypeMassFlow, UnitType(UnitTypeMassFlow), _
                                return_code)
                                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                     "Jct #" & JctNum & " Compressor Known Flowrate " & .DesignFlowHeadUnits
                            Case CONST_PRESSURE
                                CheckAndSetUnits(.DesignFlowHeadUnits, UnitTypePressureRise, UnitType(UnitTypePressureRise), _
                                return_code)
                                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                     "Jct #" & JctNum & " Compressor Known Pressure Rise " & .DesignFlowHeadUnits
                            Case CONST_HEAD
                                CheckAndSetUnits(.DesignFlowHeadUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                                return_code)
                                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                     "Jct #" & JctNum & " Compressor Known Head Rise " & .DesignFlowHeadUnits
                        End Select
                        ' Power units are checked for every pump, whatever its PumpType.
                        CheckAndSetUnits(.PowerUnits, UnitTypePower, UnitType(UnitTypePower), return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Power " & .PowerUnits

                        ' Configurations are numbered from 1, so a NumConfigs of 0 runs no checks.
                        ' Each configuration's impeller diameter and runout flow are checked, and
                        ' each message carries the pump's junction label.
                        For PumpConfigIndex = 1 To .NumConfigs
                            With .PumpConfig(PumpConfigIndex)
                                CheckAndSetUnits(.ImpellerDiaUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                                    return_code)
                                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                     "Jct #" & JctNum & " Impeller Diameter" & .ImpellerDiaUnits
                                CheckFlowUnits(JctIndex, .RunoutFlowType, ToSTR(.RunoutFlow), UnitType, "Runout Flow", ErrLocation)
                            End With
                        Next

                        ' PumpConfigIndex is reused here as the seal drag counter. Entries 1
                        ' through NumSealDrags are each checked as power.
                        For PumpConfigIndex = 1 To .NumSealDrags
                            CheckAndSetUnits(.SealDragUnits(PumpConfigIndex), UnitTypePower, UnitType(UnitTypePower), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Seal Drag " & .SealDragUnits(PumpConfigIndex)

                        Next

                        CheckAndSetUnits(.MaxMinImpellerDiaUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Max/Min Impeller Diameter" & .MaxMinImpellerDiaUnits

                        'drag pressure/flow has same units as control pressure/flow
                        'so tempered HGL/flow is checked
                        Select Case .ControlType
                            ' Pressure control types go to CheckPressureUnits and flow control
                            ' types go to CheckFlowUnits. Any other ControlType checks no control
                            ' units.
                            Case CONT_PRESSURE, CONT_DISCHARGE_PRESSURE
                                CheckPressureUnits(JctIndex, .ControlType, .ControlUnits, UnitType, "Control Pressure", _
                                    ErrLocation)
                            Case CONT_FLOW, CONT_DISCHARGE_FLOW
                                CheckFlowUnits(JctIndex, .ControlType, .ControlUnits, UnitType, "Control Flow", ErrLocation)
                        End Select

                        ' The max efficiency flow is checked for every pump, using its own
                        ' MaxEfficiencyType selector.
                        CheckFlowUnits(JctIndex, .MaxEfficiencyType, .MaxEfficiencyFlowUnits, UnitType, "Max Efficiency Flow", ErrLocation)

                        ' The reference density entered by the user must be a density. A failing
                        ' entry is labeled "Base Fan Density".
                        CheckAndSetUnits(.RefDensityUserUnits, UnitTypeDensity, UnitType(UnitTypeDensity), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Base Fan Density " & .RefDensityUserUnits

                    End With

                Case JunctionTypeEnum.TANK
                    With JctObj(JctIndex).JTank
                        ' A tank checks its depth as a length, its surface pressure as a pressure,
                        ' its density as a density and its temperature as a temperature.
                        CheckAndSetUnits(.DepthUnits, UnitTypeLength, UnitType(UnitTypeLength), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Depth " & .DepthUnits
                        CheckAndSetUnits(.SurfacePressureUnits, UnitTypePressure, UnitType(UnitTypePressure), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Surface Pressure " & .SurfacePressureUnits
                        CheckAndSetUnits(.DensityUnits, UnitTypeDensity, UnitType(UnitTypeDensity), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Density " & .DensityUnits

                        CheckAndSetUnits(.TemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Assigned Temperature " & .TemperatureUnits


                    End With

                Case JunctionTypeEnum.SCREEN_LOSS
                    ' A screen checks its loss pair, then its open flow area and restricted area,
                    ' both as areas.
                    With JctObj(JctIndex).JScreen
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        CheckAndSetUnits(.FlowAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Flow Area " & .FlowAreaUnits

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & .RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.SPRAY
                    With JctObj(JctIndex).JSpray

                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        CheckAndSetUnits(.FlowAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Flow Area " & .FlowAreaUnits

                        ' The exit pressure family is chosen by ExitPressureType inside
                        ' CheckPressureUnits.
                        CheckPressureUnits(JctIndex, .ExitPressureType, .ExitPressureUnits, UnitType, "Exit Pressure", ErrLocation)


                        CheckAndSetUnits(.ExitTemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Exit Temperature " & .ExitTemperatureUnits

                    End With

                Case OBJ_FINAL_JUNCTION
                    'no units

                Case JunctionTypeEnum.VALVE
                    With JctObj(JctIndex).JValve
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        ' As with the orifice, back pressure and temperature are checked only for
                        ' CONTROLLED_EXIT.
                        If .ExitType = CONTROLLED_EXIT Then
                            CheckPressureUnits(JctIndex, .BackPressureType, .BackPressureUnits, UnitType, "Back/Exit Pressure", _
                                ErrLocation)

                            CheckAndSetUnits(.BackTemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), _
                                return_code)
                            If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                                 "Jct #" & JctNum & " Back/Exit Temperature " & .BackTemperatureUnits
                        End If

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JValve.RestrictedAreaUnits
                    End With

                Case JunctionTypeEnum.VENTURI
                    ' A venturi checks its loss pair and two area fields, with no type-dependent
                    ' branches.
                    With JctObj(JctIndex).JVenturi
                        CheckLossUnits(JctIndex, .LossType, .PressureType, .PressureUnits, .FlowType, _
                            .FlowUnits, UnitType, ErrLocation)

                        CheckAndSetUnits(.FlowAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " Flow Area " & .FlowAreaUnits

                        CheckAndSetUnits(.RestrictedAreaUnits, UnitTypeArea, UnitType(UnitTypeArea), _
                            return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Jct #" & JctNum & " CdA " & JctObj(JctIndex).JVenturi.RestrictedAreaUnits

                    End With

                Case OBJ_WAYPOINT
                    'no units
            End Select 'Junction type
        Next        'junction loop

        '----------------  Check Pipe Unit Types  --------------
        For PipeIndex = 1 To MaxPipeIndex
            With PipeObj(PipeIndex)
                ' Pipe labels use the same Str form as junction labels, so pipe 3 reads "Pipe #
                ' 3".
                PipeNum = Str(.Number)
                ' Tempstring holds the unit text passed to the check, so the message that follows
                ' shows the value held after that call.
                Tempstring = .LengthUnits
                CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Length " & Tempstring

                ' return_code is reset because the flow check below runs only for the two known
                ' flow types. For example, if the length check set return_code to 1 and
                ' InitialFlowType is neither INIT_FLOW nor INIT_MASS_FLOW, then without this reset
                ' an "Initial Flow" entry would be added from the length result.
                return_code = 0
                ' INIT_FLOW checks the initial flow as volumetric and INIT_MASS_FLOW checks it as
                ' mass. Any other type checks nothing.
                If .InitialFlowType = INIT_FLOW Then
                    Tempstring = .InitialFlowUnits
                    CheckAndSetUnits(Tempstring, UnitTypeVolFlow, UnitType(UnitTypeVolFlow), return_code)
                ElseIf .InitialFlowType = INIT_MASS_FLOW Then
                    Tempstring = .InitialFlowUnits
                    CheckAndSetUnits(Tempstring, UnitTypeMassFlow, UnitType(UnitTypeMassFlow), return_code)
                End If

                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Initial Flow " & Tempstring

                ' Roughness units matter only when roughness is entered directly. Other roughness
                ' types check nothing here.
                If .RoughnessType = DIRECT_ROUGHNESS Then
                    Tempstring = .RoughnessUnits
                    CheckAndSetUnits(Tempstring, UnitTypeRoughness, UnitType(UnitTypeRoughness), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Abs Roughness " & Tempstring
                End If

                ' A cylindrical pipe checks its inner diameter only when Material is "None". Under
                ' Option Compare Text, "none" or "NONE" also match, and a named material skips the
                ' check.
                If .Geometry = CYLINDRICAL_PIPE Then
                    If .Material = "None" Then
                        Tempstring = .IDUnits
                        CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             "Pipe #" & PipeNum & " Inner Diameter " & Tempstring
                    End If
                ' An annulus checks three lengths: the outer pipe ID, the inner pipe OD and the
                ' hydraulic diameter.
                ElseIf .Geometry = pipeEnumData.geometryEnum.Annulus Then
                    Tempstring = .NonCylinderDimension1Units
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Outer Pipe ID " & Tempstring
                    Tempstring = .NonCylinderDimension2Units
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Inner Pipe OD " & Tempstring
                    Tempstring = .IDUnits
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Hydraulic Dameter " & Tempstring
                ' A rectangular channel checks its first dimension as an area (flow area), its
                ' second as a length (wetted perimeter) and its hydraulic diameter as a length.
                ElseIf .Geometry = REC_CHANNEL Then
                    Tempstring = .NonCylinderDimension1Units
                    CheckAndSetUnits(Tempstring, UnitTypeArea, UnitType(UnitTypeArea), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Flow Area " & Tempstring
                    Tempstring = .NonCylinderDimension2Units
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Wetted Perim " & Tempstring
                    Tempstring = .IDUnits
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Hydraulic Dameter " & Tempstring
                ' A coiled pipe checks its coil diameter and inner diameter as lengths. Geometries
                ' not listed check no dimension units.
                ElseIf .Geometry = COILED_PIPE Then
                    Tempstring = .NonCylinderDimension1Units
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Coil Diameter " & Tempstring
                    Tempstring = .IDUnits
                    CheckAndSetUnits(Tempstring, UnitTypeLength, UnitType(UnitTypeLength), return_code)
                    If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                         "Pipe #" & PipeNum & " Inner Diameter " & Tempstring
                End If

                ' The fluid property and ambient units below are checked for every pipe, whatever
                ' its geometry.
                CheckAndSetUnits(.FluidPressureUnits, UnitTypePressure, UnitType(UnitTypePressure), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Fluid Pressure " & .FluidPressureUnits

                CheckAndSetUnits(.FluidTemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Fluid Temperature " & .FluidTemperatureUnits

                CheckAndSetUnits(.FluidDensityUnits, UnitTypeDensity, UnitType(UnitTypeDensity), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Fluid Density " & .FluidDensityUnits

                CheckAndSetUnits(.FluidViscosityUnits, UnitTypeViscosity, UnitType(UnitTypeViscosity), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Fluid Viscosity " & .FluidViscosityUnits

                CheckAndSetUnits(.FluidVaporPressureUnits, UnitTypePressure, UnitType(UnitTypePressure), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Fluid Vapor Pressure " & .FluidVaporPressureUnits
                CheckAndSetUnits(.AmbientTemperatureUnits, UnitTypeTemperature, UnitType(UnitTypeTemperature), return_code)
                If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                     "Pipe #" & PipeNum & " Ambient Temperature " & .AmbientTemperatureUnits

            End With
        Next

        '-------- Design Alerts------------

        For PumpConfigIndex = 1 To DesignAlertMgr.NumDesignAlertSets
            ' This inner loop runs exactly once, with k equal to PumpConfigIndex, which serves
            ' here as the design alert set counter.
            For k = PumpConfigIndex To PumpConfigIndex
                With DesignAlertMgr.DesignAlertSet(k)
                    ' Parameters are numbered from 1, so a set with no parameters checks nothing.
                    For j = 1 To .NumDesignAlertParams
                        'look for parameter in pipe output params array
                        Select Case .DASetObjType
                            ' For pipe sets, the sign of Parameter selects the lookup table. A
                            ' non-negative value indexes PipeOutputParams directly, and a negative
                            ' value indexes SlurryOutputParams by its absolute value; for example,
                            ' -3 reads SlurryOutputParams(3).
                            Case objtypesEnum.objtypePipe
                                If .DesignAlertParam(j).Parameter >= 0 Then
                                    unitstype2 = PipeOutputParams(.DesignAlertParam(j).Parameter).UnitType
                                Else
                                    unitstype2 = SlurryOutputParams(Math.Abs(.DesignAlertParam(j).Parameter)).UnitType
                                End If
                        End Select

                        ' The UnitType element matches the family that was looked up. The message
                        ' quotes the set's DASetName so the user can find the alert set.
                        CheckAndSetUnits(.DesignAlertParam(j).Units, unitstype2, UnitType(unitstype2), return_code)
                        If return_code > 0 Then ErrLocation = ErrLocation & vbNewLine & _
                             " Design Alert '" & .DASetName & "' " & .DesignAlertParam(j).Units
                    Next
                End With
            Next
        Next


    End Sub

End Module
