Option Strict Off
Option Explicit On

Imports EGIS.ShapeFileLib

Partial Friend Class Pump

	'****pump specific data property

	'0 = Kpa, Mpa, psi,ft, 1 = m, 2 = bar, 3 = pa

	'0 = MGPD, 1 = L/s, 2 = m3/hr, 3 = Bbl/day

	'0 = Hp, 1 = Kw , 2 = Mw
	'UPGRADE_NOTE: Object mvarMotorEfficiency may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
	'UPGRADE_NOTE: Object mvarVFDEfficiency may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'

	'if 0 no slurry, if 1 then Gandhi-Wasp, if 2 then Karassik
	'Only used for Gandhi-Wasp Method

	'Rated speed and percent speed RawDataSet are now combined in the FourQuadData RawDataSet as column 1 and column2
	'****************************

	'Transient Control pressures/flows
	'Pump control if suction, disch, or pump Cavitates
	'*****************************************


	'Rated Pump Speed

	'flowrate out of pump  for steady state solver

	'pump discharge pressure for steady state solver

	'pump suction pressure for steady state solver

	'temp added 3/99

	'% times actual impeller diameter (Local Pump DB)                                       'not currently used, in case we link with Engineering tab

	'Holds information selected in the entry from a curve to Q-N-NR
    'PD Pump Data
    '*****************************************
    'PD Steady State

    'PD Transient
    'PAT Pump Data
    '*****************************************
    '*****************************************
    '*****************************************
	'Add Start-up speed type to Pump object and module level variable of component wizard
	'      Used to set intermediate screens of Inertia Wizard and Pump Start-up Wizard.

	''' <summary>
	''' Empties the transient data set at Index, or drops it entirely when TerminateObject is True.
	''' Index must lie within the transient data array.
	''' </summary>
	Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False)
		If (TerminateObject = True) Then
			' After this the entry is Nothing, so a later call for the same Index without
			' TerminateObject fails inside the With block. Only InitializeJctType recreates
			' entries 0 and 1.
			mvarTransientData(Index) = Nothing
		Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                ' The cleared set keeps a single Y group, whose units are reset to "None" below,
                ' while X takes the preferred time units.
                .ResetNumYGroups(1)
                .XUnits = ComponentData.ParameterData.PreferredUnits(TIME_UNITS) 'need to set this UOM
                .YUnits(1) = "None"
            End With
        End If
	End Sub

	''' <summary>
	''' Resets every pump setting to its default and hands back the junction type name and pipe
	''' limit through the ByRef arguments. SpcCond always comes back as 0.
	''' </summary>
	Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
		' In EXE_Mode any statement that raises an error is skipped and the remaining defaults are
		' still applied. Outside EXE_Mode the first error stops the reset part way through.
		If EXE_Mode Then
			On Error Resume Next
		End If

		' JctTypeName and mvarMaxNumPipes are not reset by this method, so the caller gets the
		' values they already held.
		JctName = Me.JctTypeName
		MaxNumPipes = mvarMaxNumPipes

        SpcCond = 0
        Me.PumpState = 0
        Me.PumpCategory = 0
        PumpType = 0
        DesignFlowHeadUnits = "None" 'pumps have rated flows

        Stagnation = 0
        SlurryFlowType = 0
        SlurryFlowMultiplier = 1
        SlurryDerateMethod = 0 'Zero for no derating
        SlurryDeratePercentFines = 0
        SlurryDerateImpellerSizeUnits = "None"
        SlurryDerateImpellerSize = 0
        SlurryDerateImpellerLink = 1 'hard link to impeller size
        SlurryEffDeratingType = 0
        SlurryEffDeratingValue = 1
        UserPumpCH = -1
        UserPumpCQ = -1
        UserPumpCE = -1

        SubmergedPump = 0
        SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Head
        SubmergedPumpPressureUnits = "None"
        SubmergedPumpDepthUnits = "None"
        SubmergedPumpTemperatureUnits = "None"

        ' Each type is set before its units because the units string is derived from the type just
        ' assigned.
        PressureType = ParameterData.PressureType
        PressureUnits = GetPreferredPressureUnits(PressureType, True)
        FlowType = ParameterData.FlowType
        FlowUnits = GetPreferredFlowUnits(FlowType)
        PowerType = ParameterData.PowerEffType
        PowerUnits = "None"
        CurrentConfig = 0
        mvarNumConfigs = 0
        Dim mvarPumpConfig() As PumpConfig
        ReDim mvarPumpConfig(1)

        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"
        RefInletConditionsType = refInletConditionsEnum.ISO
        RefInletPressure = -1
        RefInletPressureUnits = "None"
        RefInletTemperature = -1
        RefInletTemperatureUnits = "None"

        Speed = 1
        ImpellerData = 1001 '1.00, %D
        CurrentSealDrag = -1
        NumSealDrags = 0
        ShaftSizeUnits = "None"
        MaxMinImpellerDiaUnits = "None"
        ControlType = 0
        ControlValue = 0
        ControlUnits = "None"
        ControlPressureStagnation = 1
        ControlIfExceeded = 0
        RemoteJct = 0
        RemoteJctInOut = 1
        ThermalEffType = 0
        ThermalPercentage = 0
        ThermalPercentageUnits = "Percent"
        NumPumps = 0
        mvarOptimizeFlag = 0
        PumpListName = "None"
        LinkData = 0
        ClearConstraints()
        NominalEfficiencyUnits = "None"
        NominalNPSHUnits = "None"
        JctCostDBDesc = "NA"
        ' New instances replace the motor and VFD efficiency sets, so any earlier curve data is
        ' discarded rather than cleared in place.
        mvarMotorEfficiency = New RawDataSet
        With mvarMotorEfficiency
            .XUnits = "None"
            .YUnits(1) = "None"
        End With
        mvarVFDEfficiency = New RawDataSet
        With mvarVFDEfficiency
            .XUnits = "None"
            .YUnits(1) = "None"
        End With
        FourQuadSource = 0 'C1. Now changed to being a config propery instead of a pump property to better conform 'to standard code D.A.
        NumAngleIncr = 0
        FourQuadDataAngleType = 0
        ' Two Y groups are created before the second group's units are set. The rated speed and
        ' percent speed columns described at the field share this one set.
        FourQuadData = New RawDataSet
        With FourQuadData
            .ResetNumYGroups(2)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
        End With
        FourQuadAutomaticSelection = False
        PumpCQ = 1
        PumpCH = 1
        PumpCE = 1
        PumpState = 0
        ViscosityCorrection = 0 'off
        RatedPumpSpeedRPM = 0
        TransientModel = 0
        Inertia = 0
        InertiaUnits = "None"
        ' Many settings from here on start at -1, which the field comments use to mark a value as
        ' not entered or, for speeds, as no rated speed.
        RatedSpeed = -1 'no rated speed
        'temp added 3/99
        InertiaEstimate_RatedSpeed = -1
        InertiaEstimate_RatedHead = -1
        InertiaEstimate_RatedHeadUnits = "None"
        InertiaEstimate_RatedFlow = -1
        InertiaEstimate_RatedFlowUnits = "None"
        InertiaEstimate_RatedEff = -1
        InertiaEstimate_RatedEffUnits = "None"
        InertiaEstimate_FluidDensity = -1
        InertiaEstimate_FluidDensityUnits = "None"
        InertiaEstimate_UseSystemProperties = True

        ReverseFlowAllowed = -1
        RotationalInertiaType = 1

        PD_FlowrateType = 0 'average
        PD_CylinderArrangement = cylinderArrangement.SingleCylinder
        PD_CylindersAreDoubleActing = False
        PD_NumHeads = -1 'not entered
        PD_SpeedRPM = -1 'not entered
        PD_PrimeAngleRadiansSolver = 0
        PD_InitialCrankAngleOffset = 0

        PAT_CurveKnown = True
        PAT_MinFlowrate = -1 'not entered
        PAT_MinFlowrateUnits = "None"
        PAT_TurbineSpeed = -1 'not entered
        PAT_PumpSpeed = -1

        InertiaEstimate_FlowType = 0 'd.a.
        InertiaEstimate_PressType = 0 'd.a.
        InertiaEstimate_isCustom = False
        InertiaEstimate_NumStages = -1
        'not currently used, in case we add implier opti to models
        InertiaEstimate_ImpellerMax = -1
        InertiaEstimate_ImpellerActual = -1
        InertiaEstimate_ImpellerUnits = "None"

        'Entry from Curve properties
        FourQuadEntry_TransformType = 0
        FourQuadEntry_TransformFlowType = 0
        FourQuadEntry_TransformFlow = -1
        FourQuadEntry_TransformPressureType = 0
        FourQuadEntry_TransformPressure = -1
        FourQuadEntry_TransformTestedOP = -1
        PD_Bore = -1
        PD_BoreUnits = "None"
        PD_Stroke = -1
        PD_StrokeUnits = "None"
        PD_RodLength = -1
        PD_RodLengthUnits = "None"
        PD_RodDiameter = -1
        PD_RodDiameterUnits = "None"
        PD_ClearanceVolume = -1
        PD_ClearanceVolumeUnits = "None"
        PD_CrankEndClearanceVolume = -1
        PD_CrankEndClearanceVolumeUnits = "None"

        'only PDP has suction & discharge valves
        If GetAppNumber("") = 9 Then
            SuctionValve_OpeningAngle = 0
            SuctionValve_ClosingAngle = 180
            DischargeValve_OpeningAngle = 180
            DischargeValve_ClosingAngle = 360
        Else
            SuctionValve_OpeningAngle = -1
            SuctionValve_ClosingAngle = -1
            DischargeValve_OpeningAngle = -1
            DischargeValve_ClosingAngle = -1
        End If
        isValveTimingEstimated = False
        ClearancePercent_ForValveTimingEstimate = -1
        PressureRise_ForValveTimingEstimate = -1
        PressureRiseUnits_ForValveTimingEstimate = "None"

        StartupSpeedType = 0
        SynchronousMotorSpeedRPM = -1

        IntegralCheckValve = False
        CloseVelocity = 0
        CloseVelocityUnits = "None"
        DeltaPressureType = ParameterData.PressureType
        DeltaPressure = 0
        DeltaPressureUnits = "None"
        BackwardsRotationAllowed = False

        'add code for pump events and pump transient data
        Dim i As Integer
        ' Only indexes 0 and 1 are written, so the transient data and event arrays must already
        ' hold at least two entries before this runs; the loop fills them but does not size them.
        ' Each pass replaces the transient data set with a new one and marks the event fields as
        ' unset with -1 or "None".
        For i = 0 To 1 '<---- Must set variables to MincalcSpd>number of states=<
            mvarTransientData(i) = New RawDataSet
            With mvarTransientData(i)
                .ResetNumYGroups(1)
                .XUnits = ParameterData.PreferredUnits(24) 'need to set this UOM
                .YUnits(1) = "None"
            End With
            mvarEventParameter(i) = -1
            mvarEventOperator(i) = -1
            mvarEventValueUnits(i) = "None"
            mvarEventFirstLocation(i) = -1
            mvarEventFirstObject(i) = -1
            mvarEventSecondLocation(i) = -1
            mvarEventSecondObject(i) = -1
        Next i

        PctDependentValues = 0
        TransientSpecialCondition = 0
        ' Like the loop above, this writes indexes 0 and 1, so the repeat array must already hold
        ' two entries.
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = 0
        Periodic = 0
        Me.ChoppedSine = 0
        Frequency = -1
        AmplitudeUnits = "None"
        FourQuadRatedConditions = 2
        MinPumpSpeed = -1
        PipingGroup = "None"
        JctHasPipeValues = False
        JctHasRestrictedArea = False
        ' These flags record which junction features a pump has: constraints, events, cost data,
        ' special conditions and transient data. It has no pipe values, restricted area, transient
        ' data in the output file or reference pressure.
        JctHasConstraints = True
        JctHasEvents = True
        JctHasCostData = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = True
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        NumTransientOutput = 0
        NumTransientDataTypes = 0

        UpstreamJctForTakeoffCalcs = -1
        DownstreamJctForTakeoffCalcs = -1

        CalcPDAccHead = False 'Tracks whether the acceleration head should be calculated for the current PDP pump

    End Sub

	Public Sub TransientUpdate()

	End Sub

	''' <summary>
	''' Stores the solver's current flow or pressure as the control point for the active control
	''' type. Types 1 and 2 record pump flow, 3 and 4 discharge pressure, and 5 and 6 suction
	''' pressure. A type of 0 or below, or above 6, changes nothing, so both stored values keep what
	''' they held before. Each case also leaves the other stored value as it was.
	''' </summary>
	Public Sub UpdateSolverControlPoint()
        'default when not controlling = 0
        If Me.ControlType > 0 Then
            Select Case Me.ControlType
                Case 1, 2
                    ' CSng narrows the solver's Double to Single, which keeps about seven
                    ' significant digits; for example 101325.123456 is stored as 101325.125.
                    mvarPumpControlFlow = CSng(Me.PumpFlowSolver)
                Case 3, 4
                    mvarPumpControlPressure = CSng(Me.DischargePressureSolver)
                Case 5, 6
                    mvarPumpControlPressure = CSng(Me.SuctionPressureSolver)
            End Select
        End If

    End Sub

End Class
