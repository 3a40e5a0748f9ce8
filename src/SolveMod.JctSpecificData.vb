Option Compare Text
Option Strict Off
Option Explicit On

Imports Arrow.GlobalDeclarations
Imports Arrow.Common_Mod
Imports Arrow.CommonStrings
Imports Arrow.Junction_Mod

Partial Module SolveMod
    ''' <summary>
    ''' Sets constant per-junction boundary data before a solve. InitializeOK allows resetting of
    ''' override and pump-control state. ResetConcentration refreshes fluid concentrations first.
    ''' When SetPressureTemperature is False, most fixed pressure and temperature outputs keep their
    ''' current values.
    ''' </summary>
    Private Sub SetJctSpecificData(Optional ByRef InitializeOK As Boolean = True, Optional ByRef ResetConcentration As Boolean = False, Optional ByRef SetPressureTemperature As Boolean = True)
        ' This subroutine sets the specific data for junctions which is
        ' constant over the time interval.

        ' Internal variables:
        '    JctNum                - Junction number
        '    Index                 - Index of a fluid or of a curve fit constant

        ' Junction data:
        '         ModelStatus      - Modeling status of the elements in the system
        '     FlowJct              - Flow rate of the current branch [lbm/s]

        Dim LossJctNum, DataSetIndex As Integer
        Dim PAmbient As Single
        Dim ConfigNum, JctNum, Index As Integer
        Dim RemoteElevation, RemotePAmbient As Single
        Dim FlowScale As Double
        Dim AppName As String

        ' Cleared once here and only ever set True inside the loop. After the loop it is True if
        ' any junction needs special handling.
        SpecialJctsInModel = False
        ' Loss data is set once, before any junction is processed.
        SetJctLossData(LossJctNum, True, False)

        ' Junctions are numbered from 1, and index 0 is never visited.
        For JctNum = 1 To MaxJctIndex

            ' Cleared first so that types which assign no flow start from zero.
            JctObj(JctNum).FlowJct = 0.0

            If (ResetConcentration) Then
                ' Source 2 resets concentrations and source 6 updates STP conditions. Any other
                ' source leaves concentrations unchanged.
                If (ComponentData.SystemData.DatabaseSource = 2 Or ComponentData.SystemData.DatabaseSource = 2) Then
                    AFTSetConcentrations(NumberOfPureFluids, JctNum, ComponentData.objtypesEnum.objtypeJct, True)
                ElseIf (ComponentData.SystemData.DatabaseSource = 6) Then
                    UpdateSTPConditions(JctNum, ComponentData.objtypesEnum.objtypeJct)
                End If
            End If

            Select Case JctObj(JctNum).JctType
                Case 1     ' Pipe Branch
                    With JctObj(JctNum).JBranch
                        ' Set boundary condition flow rate
                        If (.BoundaryFlowType = 1) Then
                            ' A boundary flow is applied only with units, a non-zero value and a
                            ' named fluid. Otherwise FlowJct stays zero.
                            If (UnitsExist(.BoundaryFlowUnits) And Not .BoundaryFlow = 0.0 And Not EmptyString(.FluidName)) Then
                                JctObj(JctNum).FlowJct = .BoundaryFlow * Convert_To_lbm_s(.BoundaryFlowUnits, -1, JctNum)
                                ' Flag 1 means the value is an enthalpy in Btu/lbm. It is stored
                                ' in the same temperature array without TemperatureLimit.
                                If (.BoundaryTempEnthFlag = 1) Then
                                    Temperature_InFlowPipe(JctNum) = .BoundaryTemperature * Convert_To_Btu_p_lbm(.BoundaryTemperatureUnits)
                                Else
                                    'Perform unit conversion from [.BoundaryTemperatureUnits] to [deg.R]
                                    Temperature_InFlowPipe(JctNum) = ConvertTemperature(.BoundaryTemperature, .BoundaryTemperatureUnits, "")
                                    Temperature_InFlowPipe(JctNum) = TemperatureLimit(Temperature_InFlowPipe(JctNum))
                                End If

                                If (JctObj(JctNum).FlowJct <> 0.0) Then
                                    ' Inflow concentrations are copied from OutputConc after the
                                    ' fluid has been set up for this junction.
                                    ChempakSetupJctFluid(JctNum, .FluidName)
                                    For Index = 1 To NumberOfPureFluids
                                        Concentration_BranchInFlow(JctNum, Index) = JctObj(JctNum).OutputConc(Index)
                                    Next
                                End If
                            End If
                        End If
                    End With
                Case 2     ' Tank Branch
                    With JctObj(JctNum).JTank
                        ' Set pressures. Gravity effect? In any case, set static = stag
                        If (SetPressureTemperature AndAlso .KnownInitialConditions) Then
                            ' Static pressure is set equal to stagnation with no gravity
                            ' correction, and only for known initial conditions.
                            JctObj(JctNum).OutputPressureStag = ConvertPressure(.SurfacePressure, .SurfacePressureUnits, "psia", -1)
                            JctObj(JctNum).OutputPressureStatic = JctObj(JctNum).OutputPressureStag
                        End If

                        ' Set temperatures
                        If (IsHeatTransferModeled() And SetPressureTemperature AndAlso .KnownInitialConditions) Then
                            JctObj(JctNum).OutputTemperatureStag = ConvertTemperature(.Temperature, .TemperatureUnits, "")
                            JctObj(JctNum).OutputTemperatureStag = TemperatureLimit(JctObj(JctNum).OutputTemperatureStag)
                            JctObj(JctNum).OutputTemperatureStatic = JctObj(JctNum).OutputTemperatureStag
                        End If

                        ' Set the balance concentration flag for special in flow rate of zero case
                        If (.BalanceConcentration = -1) Then
                            ' Only ever set True here, so a flag set on an earlier call stays set.
                            SpecialBalanceConcentration(JctNum) = True
                        End If

                        ChempakSetupJctFluid(JctNum, .FluidName)
                    End With

                Case 3     ' Assigned Flow Rate
                    With JctObj(JctNum).JFlowKnown
                        ' Set boundary condition flow rate
                        If (UnitsExist(.FlowUnits)) Then
                            ' FlowType 0 leaves the zero set at the top of the loop.
                            Select Case .FlowType
                                Case 0    ' Solve for flow
                                    'Do Nothing, flow not yet known
                                Case 1    ' Constant flow condition
                                    JctObj(JctNum).FlowJct = .Flow * Convert_To_lbm_s(.FlowUnits, -1, JctNum)
                            End Select

                            Select Case .Position
                                Case 0
                                    If (IsHeatTransferModeled()) Then
                                        Temperature_InFlowPipe(JctNum) = TemperatureLimit(.TemperatureSolver)
                                        JctObj(JctNum).OutputTemperatureStag = Temperature_InFlowPipe(JctNum)
                                        JctObj(JctNum).OutputTemperatureStatic = JctObj(JctNum).OutputTemperatureStag
                                    End If
                                Case 1
                                    ' Position 1 reverses the sign of the assigned flow, so 10
                                    ' becomes -10.
                                    JctObj(JctNum).FlowJct = -JctObj(JctNum).FlowJct
                            End Select
                        Else
                            ' Missing flow units mean zero flow, whatever the flow type.
                            JctObj(JctNum).FlowJct = 0.0
                        End If

                        ChempakSetupJctFluid(JctNum, .FluidName)
                    End With

                Case 4     ' Assigned Pressure
                    With JctObj(JctNum).JPresKnown
                        ' Set pressures
                        If (SetPressureTemperature) Then
                            ' Static equals stagnation at an assigned pressure junction.
                            JctObj(JctNum).OutputPressureStag = ConvertPressure(.Pressure, .PressureUnits, "psia", -1)
                            ' These should equal for a balanced jct.
                            JctObj(JctNum).OutputPressureStatic = JctObj(JctNum).OutputPressureStag
                        End If

                        ' Set temperatures
                        If (IsHeatTransferModeled() And SetPressureTemperature) Then
                            Temperature_InFlowPipe(JctNum) = TemperatureLimit(.TemperatureSolver)
                            JctObj(JctNum).OutputTemperatureStag = Temperature_InFlowPipe(JctNum)
                            JctObj(JctNum).OutputTemperatureStag = TemperatureLimit(JctObj(JctNum).OutputTemperatureStag)
                            JctObj(JctNum).OutputTemperatureStatic = JctObj(JctNum).OutputTemperatureStag
                        End If

                        ChempakSetupJctFluid(JctNum, .FluidName)

                        ' Set the balance concentration flag for special in flow rate of zero case
                        If (.BalanceConcentration = -1) Then
                            SpecialBalanceConcentration(JctNum) = True
                        End If
                    End With

                Case 5     ' Not used

                Case 6     ' Not used

                Case 7     ' Not used

                Case 8     ' Valve
                    With JctObj(JctNum).JValve
                        'NOTE: Pressures are set in the control logic module (PressureControlJunctions).

                        ' Set temperatures
                        If (IsHeatTransferModeled() And Is_Exit_Type(JctNum) And SetPressureTemperature) Then
                            ' Back temperature and pressure are applied only where the valve is an
                            ' exit.
                            JctObj(JctNum).OutputTemperatureStag = ConvertTemperature(.BackTemperature, .BackTemperatureUnits, "")
                            JctObj(JctNum).OutputTemperatureStag = TemperatureLimit(JctObj(JctNum).OutputTemperatureStag)
                            JctObj(JctNum).OutputTemperatureStatic = JctObj(JctNum).OutputTemperatureStag
                        End If

                        'Else it is an assigned pressure location
                        If (Is_Exit_Type(JctNum) And SetPressureTemperature) Then
                            JctObj(JctNum).OutputPressureStag = ConvertPressure(.BackPressure, .BackPressureUnits, "psia", -1)
                            JctObj(JctNum).OutputPressureStatic = JctObj(JctNum).OutputPressureStag
                        End If
                    End With

                Case 9     ' Control Valve
                    With JctObj(JctNum).JControlValve
                        SpecialJctsInModel = True

                        If (InitializeOK) Then
                            ' The override state is reset to its steady-state value only when
                            ' InitializeOK is true. Later calls with False keep the current
                            ' override state.
                            .OverrideState = .OverrideAtSteady
                            .SetupOverrideData()
                        End If

                        Select Case .ValveType
                            Case 0, 1      ' Balancing valve or back pres regulator
                                If (UnitsExist(.ControlUnits)) Then
                                    ' ControlType 0 leaves PrSet untouched, so it keeps whatever
                                    ' value it already had.
                                    If (.ControlType = 0) Then
                                        'compute the initial valves position based on a steady state flow
                                        'calc by value assigned by user
                                    Else
                                        .PrSet = ConvertPressure(.ControlValue, .ControlUnits, "", -1)
                                    End If
                                Else
                                    .PrSet = 0.0
                                End If
                                JctObj(JctNum).FlowJct = 0.0
                                ' A valve in state 0 with no special condition takes PrSet as its
                                ' fixed pressure, both stagnation and static.
                                If (.ValveState = 0 And JctObj(JctNum).SpecialCondition = 0 And SetPressureTemperature) Then
                                    'Apply BC to the closed control valve
                                    JctObj(JctNum).OutputPressureStag = .PrSet
                                    JctObj(JctNum).OutputPressureStatic = .PrSet
                                End If
                            Case 2          'Flow Control Valve
                                If (UnitsExist(.ControlUnits)) Then
                                    ' ControlType 0 is a volumetric value in cfs, and any other
                                    ' type is mass flow in lbm/s.
                                    If (.ControlType = 0) Then
                                        'compute the initial valves position based on a steady state flow
                                        'calc by value assigned by user
                                        JctObj(JctNum).FlowJct = .ControlValue * Convert_To_CFS(.ControlUnits)
                                    Else
                                        JctObj(JctNum).FlowJct = .ControlValue * Convert_To_lbm_s(.ControlUnits, -1, JctNum)
                                    End If
                                Else
                                    JctObj(JctNum).FlowJct = 0.0
                                End If

                                ' State 2 forces zero flow even when a control value was converted
                                ' just above.
                                If (.ValveState = 2) Then
                                    'valve is closed...
                                    JctObj(JctNum).FlowJct = 0.0
                                End If
                            Case 3
                                JctObj(JctNum).FlowJct = 0.0
                        End Select

                        ' An active high-flow override replaces whatever flow was set above,
                        ' including the zero for a closed valve.
                        If (.OverrideState = cvoverrideStateEnum.cvoverrideStateOverrideActive) Then
                            If (.OverrideFunction = cvoverrideFunctionEnum.cvoverrideFunctionHighFlow) Then
                                JctObj(JctNum).FlowJct = .OverrideControlSolver
                            End If
                        End If

                    End With

                Case 10
                    ' Type 10 flags a special junction only when it has no special condition.
                    If (JctObj(JctNum).SpecialCondition = 0) Then
                        SpecialJctsInModel = True
                    End If

                Case 11    ' Not Used

                Case 12    ' Orifice
                    With JctObj(JctNum).JOrifice
                        ' Set pressures.
                        If (Is_Exit_Type(JctNum) And SetPressureTemperature) Then
                            JctObj(JctNum).OutputPressureStag = ConvertPressure(.BackPressure, .BackPressureUnits, "psia", -1)
                            JctObj(JctNum).OutputPressureStatic = JctObj(JctNum).OutputPressureStag
                            If (IsHeatTransferModeled()) Then
                                JctObj(JctNum).OutputTemperatureStag = ConvertTemperature(.BackTemperature, .BackTemperatureUnits, "")
                                JctObj(JctNum).OutputTemperatureStag = TemperatureLimit(JctObj(JctNum).OutputTemperatureStag)
                            End If
                        End If
                    End With

                Case 13, 14      ' Not used

                Case 15    ' Heat Exhanger
                    With JctObj(JctNum).JHeatExch
                        ' Set Overall U [if needed]
                        If (IsHeatTransferModeled()) Then

                            ' Condition 2 skips all curve conversion for this exchanger.
                            If (JctObj(JctNum).SpecialConditionSolver = 2) Then
                                'Simply does NOT transfer heat between the two branches

                            Else

                                Select Case .HexType
                                    Case 7, 8      ' air cooled shell and tube, generic first order
                                        'Perform setup when data is read in

                                    Case 0, 10, 11
                                        'Nothing to setup

                                    Case 12       ' Heat Exchanger
                                        If (.HeatRateCurveFitType = 1) Then
                                            'Have a CURVE FIT form of equation, convert the equation constants to the SI untis that the solver requires
                                            For Index = 0 To .NumHeatRateCurveFitConsts - 1
                                                'Convert the constant from the user defined units into the standard constant for the SI units based on the exponent value
                                                Select Case .HeatRateFlowType
                                                    Case 0       ' Standard volumetric flow (cfs)
                                                        ' Each constant multiplies flow raised to the power
                                                        ' Index, so it is divided by the flow conversion
                                                        ' factor to that power. With a factor of 2, the
                                                        ' constant for Index 2 is divided by 4, so the curve
                                                        ' gives the same heat rate when fed solver-unit
                                                        ' flow.
                                                        .HeatRateCurveFitConstantSolver(Index) = .HeatRateCurveFitConstant(Index) * Convert_To_Btu_p_s(.HeatRateCurveUnits) / (Convert_To_CFS(.HeatRateFlowUnits) ^ Index)
                                                    Case 1       ' mass flow (lbm/s)
                                                        .HeatRateCurveFitConstantSolver(Index) = .HeatRateCurveFitConstant(Index) * Convert_To_Btu_p_s(.HeatRateCurveUnits) / (Convert_To_lbm_s(.HeatRateFlowUnits, -1, JctNum) ^ Index)
                                                End Select
                                            Next

                                        Else
                                            If (.HeatRateCurveFitType = 2) Then
                                                'RAW DATA USED, setup the Raw Data arrays
                                                DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(.HeatRateRawDataFileName)
                                                ' Raw data arrays are set up only when the file is
                                                ' found. An index of 0 or less does nothing.
                                                If (DataSetIndex > 0) Then
                                                    ComponentData.RawDataManager.RawDataSet(DataSetIndex).SetupArraysInSolverUnits(-1.0#, -1.0#, -1.0#, False, -1)
                                                End If
                                            End If
                                        End If

                                    Case 1 To 6, 9
                                        'First order Overall U is recalculated during the solution process
                                        Select Case .OverallUCalculationMode
                                            Case HeatExchanger.OverallUMode.Constant
                                                '******NOTHING TO SETUP***********
                                            Case HeatExchanger.OverallUMode.VaryWithFlow
                                                If (.HeatRateCurveFitType = 1) Then
                                                    'Have a CURVE FIT form of equation, convert the equation constants to the SI untis that the solver requires
                                                    For Index = 0 To .NumHeatRateCurveFitConsts - 1
                                                        'Convert the constant from the user defined units into the standard constant for the SI units based on the exponent value
                                                        Select Case .HeatRateFlowType
                                                            Case 0       ' Standard volumetric flow (cfs)
                                                                ' Same scaling as above, but the result is in
                                                                ' overall-U units rather than heat rate.
                                                                .HeatRateCurveFitConstantSolver(Index) = .HeatRateCurveFitConstant(Index) * Convert_To_Btu_p_hr_ft2_R(.HeatRateCurveUnits) / (Convert_To_CFS(.HeatRateFlowUnits) ^ Index)
                                                            Case 1       ' mass flow (lbm/s)
                                                                .HeatRateCurveFitConstantSolver(Index) = .HeatRateCurveFitConstant(Index) * Convert_To_Btu_p_hr_ft2_R(.HeatRateCurveUnits) / (Convert_To_lbm_s(.HeatRateFlowUnits, -1, JctNum) ^ Index)
                                                        End Select
                                                    Next

                                                Else
                                                    If (.HeatRateCurveFitType = 2) Then
                                                        'RAW DATA USED, setup the Raw Data arrays
                                                        DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(.HeatRateRawDataFileName)
                                                        If (DataSetIndex > 0) Then
                                                            ComponentData.RawDataManager.RawDataSet(DataSetIndex).SetupArraysInSolverUnits(-1.0#, -1.0#, -1.0#, False, -1)
                                                        End If
                                                    End If
                                                End If

                                            Case HeatExchanger.OverallUMode.Estimated
                                                '******NOTHING TO SETUP***********
                                        End Select


                                    ' Unknown types are only logged, and processing continues with
                                    ' the next junction.
                                    Case Else
                                        'ERROR condition, this heat exchanger type is not yet implemented in the JSetData case ==4 segment
                                        'Write an intenral software error to the log file
                                        WriteLog()
                                End Select

                            End If

                        End If

                    End With

                Case 16    ' Spray

                    With JctObj(JctNum).JSpray
                        If (UnitsExist(.ExitPressureUnits)) Then
                            ' Gauge exit pressure is converted for this junction. Without units
                            ' the exit pressure is 0, and that 0 becomes the output pressure
                            ' below.
                            P_Exit(JctNum) = ConvertExitValueToPressure(JctNum, .ExitPressureType, .ExitPressure, .ExitPressureUnits, 2) ' convert Gauge if needed
                        Else
                            P_Exit(JctNum) = 0.0
                        End If

                        If (IsHeatTransferModeled() And SetPressureTemperature) Then
                            JctObj(JctNum).OutputTemperatureStag = ConvertTemperature(.ExitTemperature, .ExitTemperatureUnits, "")
                            JctObj(JctNum).OutputTemperatureStag = TemperatureLimit(JctObj(JctNum).OutputTemperatureStag)
                            JctObj(JctNum).OutputTemperatureStatic = JctObj(JctNum).OutputTemperatureStag
                        End If

                        ' Only special condition 7 flags a spray junction.
                        If (JctObj(JctNum).SpecialCondition = 7) Then
                            SpecialJctsInModel = True
                        End If

                        If (SetPressureTemperature) Then
                            JctObj(JctNum).OutputPressureStag = P_Exit(JctNum)
                            JctObj(JctNum).OutputPressureStatic = JctObj(JctNum).OutputPressureStag
                        End If
                    End With

                ' Curve constants must be in place before the maximum loop, or default JctConstant
                ' values are used in solving.
                Case 17    ' Pump
                    'NOTE: This must occur before the maximum loop. If it doesn't
                    '      default JctConstant values will cause problems in solving.

                    With JctObj(JctNum).JPump

                        If (.IntegralCheckValve) Then
                            SpecialJctsInModel = True
                        End If

                        If (JctObj(JctNum).JPump.PumpCategory = 4) Then SpecialJctsInModel = True  'NEW: 08/08/2006

                        ' Only derate method 3 uses the user factors. Every other method uses 1.0,
                        ' which leaves the curve unchanged.
                        If (.SlurryDerateMethod = 3) Then
                            .PumpCQ = .UserPumpCQ
                            .PumpCH = .UserPumpCH
                            .PumpCE = .UserPumpCE
                        Else
                            .PumpCQ = 1.0
                            .PumpCH = 1.0
                            .PumpCE = 1.0
                        End If

                        If (.RefDensityType = refdensityEnum.UserSpecified And UnitsExist(.RefDensityUserUnits)) Then
                            .CompressorBaseDensity = .RefDensityUserValue * Convert_To_lbm_ft3(.RefDensityUserUnits)
                        Else
                            ' A value of -1 marks that no user reference density applies.
                            .CompressorBaseDensity = -1.0
                        End If

                        ' Types 1 and 2 fix flow, scaled by the parallel count, so two pumps at
                        ' 100 give 200. Types 3 to 5 fix head or pressure in constant 0, scaled by
                        ' the series count. Type 5 uses the value with no unit conversion.
                        If (.PumpType = 1 And UnitsExist(.DesignFlowHeadUnits)) Then
                            JctObj(JctNum).FlowJct = .DesignFlowHead * Convert_To_CFS(.DesignFlowHeadUnits) * .NumberParallelPumps
                        ElseIf (.PumpType = 2 And UnitsExist(.DesignFlowHeadUnits)) Then
                            JctObj(JctNum).FlowJct = .DesignFlowHead * Convert_To_lbm_s(.DesignFlowHeadUnits, -1, JctNum) * .NumberParallelPumps
                        ElseIf (.PumpType = 3 And UnitsExist(.DesignFlowHeadUnits)) Then
                            JctConstant(JctNum, 0) = Convert_To_Feet(.DesignFlowHeadUnits) * .DesignFlowHead * .NumberSeriesPumps
                        ElseIf (.PumpType = 4 And UnitsExist(.DesignFlowHeadUnits)) Then
                            JctConstant(JctNum, 0) = Convert_To_psid(.DesignFlowHeadUnits) * .DesignFlowHead * .NumberSeriesPumps
                        ElseIf (.PumpType = 5) Then
                            JctConstant(JctNum, 0) = .DesignFlowHead * .NumberSeriesPumps
                        ElseIf (.PumpType = 6) Then
                            AppName = ""
                            ' When the application number is 9, flow is the design value times the
                            ' density of the first connected pipe times the volumetric factor,
                            ' scaled by parallel pumps and the slurry multiplier.
                            If (GetAppNumber(AppName) = 9) Then
                                'ASSUMPTION: This slurry pump head can only be defined in use if Pipesys is on
                                JctObj(JctNum).FlowJct = .DesignFlowHead * (PipeObj(JctObj(JctNum).PipeIndex(1)).rho * Convert_To_CFS(.DesignFlowHeadUnits)) * .NumberParallelPumps    'NOTE: A slurry pump will NOT have a master/slave relationship
                                JctObj(JctNum).FlowJct = JctObj(JctNum).FlowJct * .SlurryFlowMultiplier
                            Else
                                ' AppName is cleared again before the second call.
                                AppName = ""
                                ' Otherwise a fixed head is set only when the application number
                                ' is 20, the number Pump.JctPropertiesOK checks for this pump type. In
                                ' any other case nothing is set here.
                                If (GetAppNumber(AppName) = 20) Then
                                    JctConstant(JctNum, 0) = .DesignFlowHead * .NumberSeriesPumps
                                End If
                            End If
                        Else
                            ' Without both units the curve constants and the control setup below
                            ' are skipped entirely.
                            If (UnitsExist(.PressureUnits) And UnitsExist(.FlowUnits)) Then      'added this check Nov 06, 2006 to resolve JIRA # PF-1150
                                'VERIFY this is not a custom, COMPRESSIBLE curve fit data (stored in pump arrays and marked via .CompressibleFluidCurveType)
                                If (.PumpConfig(.CurrentConfig).CurveFitType = 2) Then
                                    'Currently changing the array constants via the Change Speed function, must update these as well for subsequent calculations
                                    UpdatePumpDataForSTP(JctNum)
                                Else
                                    ' Five constants, indices 0 through 4, are converted for every
                                    ' pump curve. Index is also the power of flow that each
                                    ' constant multiplies.
                                    For Index = 0 To 4           ' had to change from 0,3 on 02/06/04 when implementing extrapolate feature
                                        ' Category 5 converts every configuration, not only the
                                        ' current one. The loop nesting is Index outside and
                                        ' ConfigNum inside, so each configuration ends with all
                                        ' five constants set.
                                        If (JctObj(JctNum).JPump.PumpCategory = 5) Then
                                            For ConfigNum = 1 To .NumConfigs
                                                With .PumpConfig(ConfigNum)
                                                    'had  to change to the following to overcome a bug when changing between speeds ONLY in compressible pump file
                                                    If (JctObj(JctNum).JPump.PressureUnits = "Percent") Then
                                                        ' A percent curve becomes a fraction, for example 50
                                                        ' becomes 0.5. The efficiency constants below are
                                                        ' not divided by 100.
                                                        .CurveFitConstantSolver(Index) = .CurveFitConstant(Index) / 100.0
                                                    Else
                                                        .CurveFitConstantSolver(Index) = .CurveFitConstant(Index)
                                                    End If

                                                    Select Case .CompressorMapType
                                                        Case GlobalDeclarations.CompressorMapTypeEnum.TYPE_CORRECTED

                                                            ' Corrected maps take mass flow directly, so only
                                                            ' the lbm/s factor to the power Index is removed.
                                                            .CurveFitConstantSolver(Index) = .CurveFitConstantSolver(Index) / (Convert_To_lbm_s(JctObj(JctNum).JPump.FlowUnits, -1, JctNum) ^ Index)
                                                            .EffCurveFitConstantSolver(Index) = .EffCurveFitConstant(Index) / (Convert_To_lbm_s(JctObj(JctNum).JPump.FlowUnits, -1, JctNum) ^ Index)

                                                        Case GlobalDeclarations.CompressorMapTypeEnum.TYPE_NONDIMENSIONAL
                                                            'first make sure we are using the same units
                                                            FlowScale = Convert_To_lbm_s(JctObj(JctNum).JPump.FlowUnits, -1, JctNum) * Math.Sqrt(ConvertTemperature(1.0, JctObj(JctNum).JPump.RefInletTemperatureUnits, "deg. R")) / ConvertPressure(1.0, JctObj(JctNum).JPump.RefInletPressureUnits, "psia", -1)        'lbm/s/sqrt(deg. R)/psia
                                                            .CurveFitConstantSolver(Index) = .CurveFitConstantSolver(Index) / FlowScale ^ Index
                                                            .EffCurveFitConstantSolver(Index) = .EffCurveFitConstant(Index) / FlowScale ^ Index
                                                    End Select
                                                End With
                                            Next ConfigNum
                                        Else
                                            'User inputs for Pumps have been changed to have 0 pressure head at 0 flow.
                                            Select Case .PressureType
                                                ' PressureType 0 is head in feet, 1 is pressure in
                                                ' solver units, and 8 is a ratio. FlowType 0 is
                                                ' volumetric and 1 is mass flow. Any other
                                                ' combination leaves JctConstant as it was.
                                                Case 0
                                                    Select Case .FlowType
                                                        Case 0
                                                            JctConstant(JctNum, Index) = (.PumpConfig(.CurrentConfig).CurveFitConstant(Index) * Convert_To_Feet(.PressureUnits) / (Convert_To_CFS(.FlowUnits) ^ Index))
                                                        Case 1
                                                            JctConstant(JctNum, Index) = (.PumpConfig(.CurrentConfig).CurveFitConstant(Index) * Convert_To_Feet(.PressureUnits) / (Convert_To_lbm_s(.FlowUnits, -1, JctNum) ^ Index))
                                                    End Select
                                                Case 1
                                                    Select Case .FlowType
                                                        Case 0
                                                            JctConstant(JctNum, Index) = (ConvertPressure(.PumpConfig(.CurrentConfig).CurveFitConstant(Index), .PressureUnits, "", -1) / (Convert_To_CFS(.FlowUnits) ^ Index))
                                                        Case 1
                                                            JctConstant(JctNum, Index) = (ConvertPressure(.PumpConfig(.CurrentConfig).CurveFitConstant(Index), .PressureUnits, "", -1) / (Convert_To_lbm_s(.FlowUnits, -1, JctNum) ^ Index))
                                                    End Select
                                                Case 8
                                                    If (.PressureUnits = "Percent") Then
                                                        ' A percent value becomes a fraction, for example
                                                        ' 120 becomes 1.2. It is then rescaled by the flow
                                                        ' factor.
                                                        JctConstant(JctNum, Index) = (.PumpConfig(.CurrentConfig).CurveFitConstant(Index)) / 100
                                                    Else
                                                        JctConstant(JctNum, Index) = (.PumpConfig(.CurrentConfig).CurveFitConstant(Index))
                                                    End If
                                                    Select Case .FlowType
                                                        Case 0
                                                            JctConstant(JctNum, Index) = JctConstant(JctNum, Index) / (Convert_To_CFS(.FlowUnits) ^ Index)
                                                        Case 1
                                                            JctConstant(JctNum, Index) = JctConstant(JctNum, Index) / (Convert_To_lbm_s(.FlowUnits, -1, JctNum) ^ Index)
                                                    End Select
                                            End Select

                                        End If
                                    Next Index

                                End If

                                ' With ControlIfExceeded at 1 or more the control pressure is only
                                ' enforced once exceeded, so the run starts uncontrolled.
                                ' Otherwise PumpControlPressure(0) is fixed as the junction
                                ' pressure.
                                If (.IsControlDischargePressurePump Or .IsControlSuctionPressurePump) Then
                                    If (.ControlIfExceeded >= 1) Then
                                        'Since the control pressure is not currently known, then NOT active
                                        SpecialJctsInModel = True
                                        'Initialize the flag for starting the solution assuming that we are NOT at the control pressure
                                        If (InitializeOK) Then
                                            .IsPumpControlling = False
                                        End If
                                    Else
                                        If (SetPressureTemperature) Then
                                            JctObj(JctNum).OutputPressureStag = .PumpControlPressure(0)
                                            JctObj(JctNum).OutputPressureStatic = .PumpControlPressure(0)
                                        End If
                                    End If

                                ElseIf (.IsControlFlowPump) Then
                                    If (.ControlType = 2) Then      ' Mass flow rate
                                        JctObj(JctNum).FlowJct = .PumpControlFlow
                                    ElseIf (.ControlType = 1) Then  ' Volumetric flow rate
                                        ' Volumetric control flow becomes mass flow through the
                                        ' static density. For example, 62.4 times 2 gives 124.8.
                                        ' When no positive density is known, the fixed 0.07 is
                                        ' used instead.
                                        If (.OutputRhoStatic(1) > 0.0) Then
                                            JctObj(JctNum).FlowJct = .OutputRhoStatic(1) * .CompressorControlFlowVol
                                        Else
                                            JctObj(JctNum).FlowJct = 0.07 * .CompressorControlFlowVol
                                        End If
                                    End If
                                End If
                            End If          'ends check of  If (UnitsExist(.PressureUnits) and UnitsExist(.FlowUnits)) Then check
                        End If

                    End With

                Case 18, 19, 20     ' Not used

                Case 21   ' Pressure Relief Valve
                    With JctObj(JctNum).JReliefValve
                        SpecialJctsInModel = True
                        ' A run starts with the valve closed (as ClearModelStatus sets it): the
                        ' special junction check only opens a closed valve.
                        .ValveState = reliefvalveOpenCloseEnum.reliefvalveClosed

                        ' Setpoints are recomputed only when the units for the active sensing mode
                        ' exist. Otherwise the previous crack, blowdown and overpressure values
                        ' stay in place.
                        If ((Not .UseRemoteSensing And UnitsExist(.CrackPressureUnits)) Or (.UseRemoteSensing And UnitsExist(.RemoteSetpointHighUnits))) Then
                            ' Set the crack and blowdown pressures in psia.
                            .PrCrack = 0.0
                            .PrCrackLow = 0.0
                            .PrCrackDiff = 0.0
                            .PrBlowdown = 0.0
                            .PrBlowdownDiff = 0.0
                            .PrOverpressure = 0.0
                            .PrOverpressureDiff = 0.0
                            Select Case .CrackPressureType
                                Case 0 ' Gauge pressure readings
                                    If (.Balanced = True) Then
                                        ' NOTE: These gauge pressures MUST be input at 59 F and 1 atm.
                                        PAmbient = GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctNum).JctElevation(1), 0)     ' psia
                                        If (.UseRemoteSensing) Then
                                            RemoteElevation = PipeObj(PipeIndexFromTag(.RemotePipeNumber)).PipeElevationFeet(.RemoteLocationType)
                                            RemotePAmbient = GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, RemoteElevation, 0)     ' psia
                                            ' The remote setpoint is read as head. The remote pipe
                                            ' elevation is subtracted, and the result is converted
                                            ' with HToP of the remote pipe, then remote ambient is
                                            ' added to give psia. For example, a 150 ft setpoint
                                            ' at 50 ft elevation gives 100 ft of head.
                                            .PrCrack = HToP(PipeIndexFromTag(.RemotePipeNumber), G, True, False) * (Convert_To_Feet(.RemoteSetpointHighUnits) * .RemoteSetpointHigh - RemoteElevation) + RemotePAmbient
                                            If (.UseSurgeAnticipation) Then
                                                .PrCrackLow = HToP(PipeIndexFromTag(.RemotePipeNumber), G, True, False) * (Convert_To_Feet(.RemoteSetpointLowUnits) * .RemoteSetpointLow - RemoteElevation) + RemotePAmbient
                                            Else
                                                .PrCrackLow = 0.0
                                            End If
                                        Else
                                            .PrCrack = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * (Convert_To_Feet(.CrackPressureUnits) * .CrackPressure - JctObj(JctNum).JctElevation(1)) + PAmbient
                                        End If
                                        ' Blowdown and overpressure always use the local pipe and
                                        ' the junction elevation, even when the crack pressure is
                                        ' sensed remotely.
                                        .PrBlowdown = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * (Convert_To_Feet(.BlowdownPressureUnits) * .BlowdownPressure - JctObj(JctNum).JctElevation(1)) + PAmbient
                                        If (UnitsExist(.OverPressureUnits)) Then
                                            .PrOverpressure = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * (Convert_To_Feet(.OverPressureUnits) * .OverPressure - JctObj(JctNum).JctElevation(1)) + PAmbient
                                        End If
                                    Else
                                        'Unbalanced valve always opens to atmosphere, check this
                                        .PrCrackDiff = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * .CrackPressure * Convert_To_Feet(.CrackPressureUnits)
                                        ' Unbalanced gauge values are differentials, head times
                                        ' HToP with no elevation or ambient term.
                                        .PrBlowdownDiff = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * .BlowdownPressure * Convert_To_Feet(.BlowdownPressureUnits)
                                        If (UnitsExist(.OverPressureUnits)) Then
                                            .PrOverpressureDiff = HToP(JctObj(JctNum).PipeIndex(1), G, True, False) * .OverPressure * Convert_To_Feet(.OverPressureUnits)
                                        End If
                                    End If

                                Case 1 ' Absolute pressure readings
                                    'Get the ambient pressure so we can convert the absolute pressures.
                                    PAmbient = GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctNum).JctElevation(1), 0)     ' psia
                                    If (.Balanced = True) Then
                                        If (.UseRemoteSensing) Then
                                            .PrCrack = ConvertPressure(.RemoteSetpointHigh, .RemoteSetpointHighUnits, "psia", -1)
                                            If (.UseSurgeAnticipation) Then
                                                .PrCrackLow = ConvertPressure(.RemoteSetpointLow, .RemoteSetpointLowUnits, "psia", -1)
                                            Else
                                                .PrCrackLow = 0.0
                                            End If
                                        Else
                                            .PrCrack = ConvertPressure(.CrackPressure, .CrackPressureUnits, "psia", -1)
                                        End If
                                        If (UnitsExist(.BlowdownPressureUnits)) Then
                                            .PrBlowdown = ConvertPressure(.BlowdownPressure, .BlowdownPressureUnits, "psia", -1)
                                        End If
                                        If (UnitsExist(.OverPressureUnits)) Then
                                            .PrOverpressure = ConvertPressure(.OverPressure, .OverPressureUnits, "psia", -1)
                                        End If
                                    Else
                                        'Unbalanced valve always opens to atmosphere, check this
                                        .PrCrackDiff = ConvertPressure(.CrackPressure, .CrackPressureUnits, "psid", -1)
                                        If (UnitsExist(.BlowdownPressureUnits)) Then
                                            .PrBlowdownDiff = ConvertPressure(.BlowdownPressure, .BlowdownPressureUnits, "psid", -1)
                                        End If
                                        If (UnitsExist(.OverPressureUnits)) Then
                                            .PrOverpressureDiff = ConvertPressure(.OverPressure, .OverPressureUnits, "psid", -1)
                                        End If
                                    End If
                            End Select
                        End If

                        If (UnitsExist(.BackPressureUnits)) Then
                            ' Only absolute readings set P_Exit here. Gauge readings leave P_Exit
                            ' at its current value.
                            Select Case .CrackPressureType
                                Case 0  ' Gauge pressure
                                    'do nothing
                                Case 1  ' Absolute pressure
                                    P_Exit(JctNum) = ConvertPressure(.BackPressure, .BackPressureUnits, "", -1)  ' uses P_Exit
                            End Select
                            ' For valve type 2 the back pressure is applied only while closing or
                            ' closed. Only the stagnation pressure is written.
                            If (.ValveType = 2) Then        'Backpressure is ONLY used for the Closed state
                                If (JctObj(JctNum).SpecialConditionSolver = 2 Or .ValveState = 0) Then
                                    'Valve is either closing or closed, so apply the specified Closed State backpressure to this downstream junction
                                    JctObj(JctNum).OutputPressureStag = P_Exit(JctNum)
                                End If
                            End If
                        End If

                    End With

                Case 22, 23, 24, 25, 26, 27, 28     ' Not used

            End Select

            ' Initialize the flow to zero
            If (JctObj(JctNum).ModelStatus = 1) Then
                ' Status 1, 3 and 4 force zero flow after the type-specific setup. This overrides
                ' any boundary, pump or valve flow set above.
                JctObj(JctNum).FlowJct = 0.0
            ElseIf (JctObj(JctNum).ModelStatus = 3 Or JctObj(JctNum).ModelStatus = 4) Then
                JctObj(JctNum).FlowJct = 0.0
            End If
        Next
    End Sub

End Module
