' Holds one pump junction's settings and its steady and transient solver state. Fields are grouped
' by input tab and by solver phase. Properties bounds-check the 1-based arrays and derive values
' when inputs change: the angle step, the impeller variation type, the compressor design flows and
' the NPSH elevation in feet. Several getters index GlobalDeclarations.JctObj(ParentJctIndex)
' without checking it, so ParentJctIndex must already point at the parent junction before they are
' read. The NPSHRefElevation and TransientSpecialCondition setters instead skip their
' parent-junction work while ParentJctIndex is 0 or less.
Option Strict Off
Option Explicit On

Partial Friend Class Pump

    Public alpha As Double
    Public AlphaOld As Double
    Public BETA As Double
    Public H As Double
    Public IntegralCheckValveClosed As Boolean
    ''' <summary>
    ''' In VB the trailing As clause covers every name before it that has no type of its own, so
    ''' LastDischargePressure is Double while LastDP and LastOmega are both Single.
    ''' </summary>
    Public LastDischargePressure As Double, LastDP, LastOmega As Single
    Public LastPower As Single
    ''' <summary>
    ''' Both names take the trailing Double, so LastPumpFlow is Double as well as
    ''' LastSuctionPressure.
    ''' </summary>
    Public LastPumpFlow, LastSuctionPressure As Double
    Public LastSpeed As Single
    Public LastTorqueMotor As Single
    ''' <summary>
    ''' All three turbine values share the one trailing Double type.
    ''' </summary>
    Public LastTurbineFlow, LastTurbinePower, LastTurbineSpeed As Double
    Public PAT_CoupledToGenerator As Boolean
    ''' <summary>
    ''' Both solver values here are Single, from the one trailing As clause.
    ''' </summary>
    Public PD_PrimeAngleRadiansSolver, SpeedSolver As Single
    Public PumpIsControllingTransient As Boolean
    Public PumpOperation As PumpOperationEnum
    Public ThetaDegrees As Double
    Public ThetaRad As Double
    Public TransientPumpCH, TransientPumpCQ As Single
    ''' <summary>
    ''' The three warning flags share the Boolean type from the single As clause at the end of the
    ''' line.
    ''' </summary>
    Public TransWarnFlag_StandPumpCurveReverseFlow, TransWarnFlag_FourQuadForcedToBEP, TransWarnFlag_PDPumpAddedNegativeDP As Boolean
    Public TransWarnFlag_EffOver100Percent, TransWarnFlag_NegativePower As Boolean
    Public TransWarnFlag_SPCEndOfCurveExceeded As Boolean
    Public TransWarnFlag_SPCNegativeHeadRegion As Boolean
    ''' <summary>
    ''' The end-of-curve value, time and speed are all Single from the one trailing As clause.
    ''' </summary>
    Public TransWarnFlag_SPCEndofCurveExceededValue, TransWarnFlag_SPCEndofCurveExceededTime, TransWarnFlag_SPCEndofCurveExceededSpeed As Single
    Public V As Double
    Public VOld As Double
    Public TransientCylinderCrankAngle As Double
    Public TransientCylinderGasVolume() As Double
    Public TransientCylinderGasMass() As Double
    Public TransientCylinderInternalEnergy() As Double
    Public TransientCylinderGasPressure() As Double
    Public TransientCylinderGasTemperature() As Double

    '         PUMP VARIABLE DECLARATIONS
    '          MANDATORY SETTINGS TAB
    Private mvarPumpType As Integer
    Private mvarDesignFlowHead As Single
    Private mvarDesignFlowHeadUnits As String
    Public SlurryFlowType As Integer
    Public Stagnation As Integer
    Public PressureType As Integer
    Public PressureUnits As String
    Public FlowType As Integer
    Public FlowUnits As String
    Public PowerType As Integer
    Public PowerUnits As String
    Public SubmergedPump As Integer
    Public SubmergedPumpSurfaceType As SubmergedPumpSurfaceTypeEnum
    Public SubmergedPumpPressure As Single
    Public SubmergedPumpPressureUnits As String
    Public SubmergedPumpDepth As Single
    Public SubmergedPumpDepthUnits As String
    Public SubmergedPumpTemperature As Single
    Public SubmergedPumpTemperatureUnits As String
    '          INPUT DATA TAB
    Public CurrentConfig As Integer
    ''' <summary>
    ''' Upper bound for PumpConfig indexing; the property accepts indices 1 through this count and
    ''' ignores any others.
    ''' </summary>
    Private mvarNumConfigs As Integer
    ''' <summary>
    ''' Read and written through the PumpConfig property, which uses indices 1 to mvarNumConfigs.
    ''' </summary>
    Private mvarPumpConfig() As PumpConfig
    Public Speed As Single
    Public PumpState As Integer
    ''' <summary>
    ''' Writing through the ImpellerData property also reclassifies mvarImpellerVariationType, so
    ''' assign this field only through that property.
    ''' </summary>
    Private mvarImpellerData As Single
    Public IntegralCheckValve As Boolean

    '          TRANSIENTS TAB
    Public PctDependentValues As Integer
    Private mvarTransientSpecialCondition As Integer
    'For pump closures the transient is defined in terms of time
    Public AbsoluteTime As Integer
    Public Periodic As Integer
    Public ChoppedSine As Integer
    Public Frequency As Single
    Public Amplitude As Single
    Public AmplitudeUnits As String

    '          SEAL DRAG TAB
    Public CurrentSealDrag As Integer
    ''' <summary>
    ''' Bounds the three parallel seal drag arrays below; index i in each array describes the same
    ''' seal drag entry.
    ''' </summary>
    Public NumSealDrags As Integer
    ''' <summary>
    ''' Entries run from 1 to NumSealDrags and are read through SealDragName.
    ''' </summary>
    Private mvarSealDragName() As String
    ''' <summary>
    ''' Stored as Single and returned as text by the SealDrag property via CommonStrings.ToSTR.
    ''' </summary>
    Private mvarSealDrag() As Single
    Private mvarSealDragUnits() As String

    '          GEOMETRY TAB
    Public ShaftSize As Single
    Public ShaftSizeUnits As String
    Public MaxImpellerDia As Single
    Public MinImpellerDia As Single
    Public MaxMinImpellerDiaUnits As String

    '          CONTROL SETTINGS TAB
    Private mvarControlType As Integer
    Public ControlValue As Single
    Public ControlUnits As String
    Private mvarControlIfExceeded As Integer
    Public ControlPressureStagnation As Integer
    Public RemoteJct As Integer   'int index of junction from which to model the signal
    '                                that will be used to control this pump
    Public RemoteJctInOut As Integer  '0=inlet; 1=outlet for RemoteJct value
    '          OPERATING SETTINGS TAB
    Public ViscosityCorrection As Integer
    Public MaxEfficiencyType As Integer
    Public MaxEfficiencyFlow As Single
    Public MaxEfficiencyFlowUnits As String
    Public ThermalEffType As Integer
    Public ThermalPercentage As Single
    Public ThermalPercentageUnits As String
    Public SlurryDerateMethod As Integer
    Public SlurryDeratePercentFines As Single
    Public SlurryDerateImpellerSize As Single
    Public SlurryDerateImpellerSizeUnits As String
    Public SlurryDerateImpellerLink As Integer
    Public SlurryEffDeratingType As Integer
    Public SlurryEffDeratingValue As Single
    Public RefDensityType As GlobalDeclarations.refdensityEnum            'Enumerated variable that defines the reference density for the pump curve data entry
    Public RefDensityUserValue As Single                            'Value of the reference density
    Public RefDensityUserUnits As String                            'Units of the reference density entered
    Public RefInletConditionsType As refInletConditionsEnum             'Enumerated variable that defines the reference temperature and pressure for motor capacity and efficiency corrections
    Public RefInletPressure As Single
    Public RefInletTemperature As Single
    Public RefInletPressureUnits As String
    Public RefInletTemperatureUnits As String

    '          OPTIMIZATION TAB
    Private mvarOptimizeFlag As Integer
    Private mvarPumpListName As String
    Public LinkData As Integer
    Private mvarNumConstraints As Integer            ' gets set from new DB
    ''' <summary>
    ''' Searched linearly from index 1 to mvarNumConstraints by FindConstraint and
    ''' GetConstraintIndexForJunction.
    ''' </summary>
    Private mvarConstraintName() As String     'gets set from new DB
    Private mvarNPSHRefElevation As Single
    ''' <summary>
    ''' Written only by the NPSHRefElevation setter, and only when the parent junction's elevation
    ''' units exist; otherwise it keeps its previous value.
    ''' </summary>
    Public NPSHRefElevationFt As Single
    Private mvarNominalEfficiency As Single
    Private mvarNominalEfficiencyUnits As String
    Private mvarNominalEfficiencyDecimal As Single
    Public NominalNPSH As Single
    Public NominalNPSHUnits As String
    Public NominalNPSHFeet As Single
    Public JctCostDBDesc As String
    Private mvarMotorEfficiency As RawDataSet
    Private mvarVFDEfficiency As RawDataSet
    Private mvarNumPumps As Integer
    Public CloseVelocity As Single
    Public CloseVelocityUnits As String
    Public DeltaPressureType As Integer
    Public DeltaPressure As Single
    Public DeltaPressureUnits As String
    Public BackwardsRotationAllowed As Boolean
    Public Inertia As Single
    Public InertiaUnits As String
    Public RatedSpeed As Single
    Public TransientModel As Integer
    Private mvarFourQuadSource As Integer
    Private mvarNumAngleIncr As Integer
    ''' <summary>
    ''' Derived by the NumAngleIncr setter as 360 divided by the count, so it should not be set on
    ''' its own.
    ''' </summary>
    Public AngleIncr As Single
    Public FourQuadData As RawDataSet
    Public FourQuadDataAngleType As Integer
    Public FourQuadRatedConditions As Integer
    Friend FourQuadAutomaticSelection As Boolean   'Used for 4-Quad to determine whether to force the 4-Q to
    '                          interpolate when there is a name
    '          FAILURE MODES
    Private mvarNumMDParameters As Integer
    ''' <summary>
    ''' Read through MDParam for indices 1 to mvarNumMDParameters.
    ''' </summary>
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    ''' <summary>
    ''' Derived by the ImpellerData setter from the sign and size of the impeller value (0, 1 or 2).
    ''' </summary>
    Private mvarImpellerVariationType As Integer


    Friend NoLoadCurveConstant As Double
    Friend NoLoadMassFlow As Double


    Public OutputAccHeadTotal As Single    'Output accumulated head for this PD pump at the cylinder


    '                                                       'positive displacement pump accumulator heads
    Public SlurryFlowMultiplier As Single
    Public SlurryDerateImpellerSizeSolver As Single

    '          PUMP RUN-TIME SOLVER VARIABLE DECLARATIONS
    Private mvarIsFixedFlowPump As Boolean
    Private mvarIsControlFlowPump As Boolean
    Private mvarIsControlDischargePressurePump As Boolean
    Private mvarIsControlSuctionPressurePump As Boolean
    Private mvarPumpControlPressure As Single
    Private mvarPumpControlFlow As Single
    Private mvarIsPumpControlling As Boolean
    Public RatedPumpSpeedRPM As Single
    Private mvarBEP_Flow As Double
    Private mvarMaxEfficiency As Double
    Private mvarBEP_DH As Double
    ''' <summary>
    ''' Unlike the mass and volumetric design flows below, this one is not recomputed by the
    ''' DesignFlowHead setters.
    ''' </summary>
    Private mvarCompressorControlFlowVol As Single     'volumetric flowrate of control flow rate in cfs
    ''' <summary>
    ''' Recomputed by both DesignFlowHead setters; it stays 0 unless the design units are in family
    ''' 5.
    ''' </summary>
    Private mvarCompressorDesignFlow As Single     'Mass flowrate in lbm/sec
    ''' <summary>
    ''' Recomputed by both DesignFlowHead setters; it stays 0 unless the design units are in family
    ''' 4.
    ''' </summary>
    Private mvarCompressorDesignFlowVol As Single 'In cfs at the reference pressure and temperature.
    ''' <summary>
    ''' Both DesignFlowHead setters reset this solver copy to the volumetric design flow,
    ''' overwriting any value the solver put here.
    ''' </summary>
    Private mvarCompressorDesignFlowVolSolver As Single 'In cfs at the reference pressure and temperature.
    Public UserPumpCQ As Single
    Public UserPumpCH As Single
    Public UserPumpCE As Single
    Public PumpCQ As Single
    Public PumpCH As Single
    Public PumpCE As Single
    Public PumpCH_Flow As Single
    Public MinPumpSpeed As Single
    Public PipingGroup As String
    Public UpstreamJctForTakeoffCalcs As Integer
    Public DownstreamJctForTakeoffCalcs As Integer


    Public CompressorBaseDensity As Single
    Public EfficiencyDecimal As Single
    Public PowerBtups As Single
    Public IdealStagEnthalpyRise As Double
    Public IdealPower As Double
    Public ControlPressureSolver As Double
    Private LoadFlag As Boolean
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer   'index of parent junction in global JctObj
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer
    Private mvarStoredSpeed As Single
    Private mvarStoredControlValue As Single
    Private mvarStoredDesignFlowHead As Single
    Private mvarStoredImpellerData As Single
    Public TransientExists As Boolean
    Public SteadySpeed As Single 'Steady state speed
    Public SteadyTurbineSpeed As Single 'Steady state turbine speed
    Public SteadyFlowOnePump As Double
    Public SteadyFlowCombinedPump As Double
    Public SteadyPressureUpstream As Double
    Public SteadyPressureDownstream As Double
    Public SteadyPressureRise As Double
    Public SubmergedPressureSolver As Double    'This is stored in SI always
    Public SubmergedTemperatureSolver As Double    'This is stored in SI always
    Public SteadyNPSHA As Single
    Public CloseFlowrateSolver As Single
    Public DeltaPressureSolver As Single  'Delta Pressure at which rpm is reversed
    Public FourQuadOutsideRangeFlag As Boolean
    Public FourQuadOutsideRangeTime As Single
    Public rho As Single 'Position of pump in cycle (.0-1.0)
    Public compressorReferenceInletConditions As referenceInletConditions
    '          PUMP RUN-TIME TRANSIENT SOLVER VARIABLE DECLARATIONS
    Public ImpellerSolver As Single
    Public StartIndex As Integer
    '          PUMP RUN-TIME OUTPUT VARAIBLE DECLARATIONS
    Public PumpFlowSolver As Double
    Public DischargePressureSolver As Double
    Public SuctionPressureSolver As Double
    Public PressureRiseSolver As Double
    Public HeadRiseSolver As Double
    Public VolFlowSolver As Double
    Public OutputVolFlowAcc As Single
    Public OutputMassFlowAcc As Single
    Public OutputOverallPowerAcc As Single
    Public OutputIdealPowerAcc As Single
    Public OutputShaftPowerAcc As Single
    Public OutputMotorPowerAcc As Single
    Public ControlValueSolver As Single
    Public ImpellerRatioSolver As Single
    Public ImpellerSizeSolver As Single

    '          PUMP LINK VARIABLE DECLARATIONS

    '          PROPERTY DENSIFICATION SUPPORT
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer

    'Pump inertia estimation settings
    Public InertiaEstimate_RatedSpeed As Single
    Public InertiaEstimate_RatedHead As Single
    Public InertiaEstimate_RatedHeadUnits As String
    Public InertiaEstimate_RatedFlow As Single
    Public InertiaEstimate_RatedFlowUnits As String
    Public InertiaEstimate_RatedEff As Single
    Public InertiaEstimate_RatedEffUnits As String
    Public InertiaEstimate_FluidDensity As Single
    Public InertiaEstimate_FluidDensityUnits As String
    Public InertiaEstimate_UseSystemProperties As Boolean
    Public InertiaEstimate_FlowType As Integer
    Public InertiaEstimate_PressType As Integer
    Public InertiaEstimate_isCustom As Boolean
    Public InertiaEstimate_NumStages As Integer
    Public InertiaEstimate_ImpellerMax As Single
    Public InertiaEstimate_ImpellerActual As Single
    Public InertiaEstimate_ImpellerUnits As String

    'Four-quad transform settings
    Public FourQuadEntry_TransformType As Integer
    Public FourQuadEntry_TransformFlowType As Integer
    Public FourQuadEntry_TransformFlow As Single
    Public FourQuadEntry_TransformPressureType As Integer
    Public FourQuadEntry_TransformPressure As Single
    Public FourQuadEntry_TransformTestedOP As Single

    'Positive Displacement Machine Properties
    Public PumpCategory As Integer
    Public CalcPDAccHead As Boolean
    Public PDAccHead_PumpType As Integer
    Public PDAccHead_FluidType As Integer
    Public PDAccHead_SpeedRPM As Single
    Public PDAccHead_C As Single
    Public PDAccHead_K As Single
    Public PD_FlowrateType As Integer
    Public PD_CylinderArrangement As cylinderArrangement
    Public PD_CylindersAreDoubleActing As Boolean
    Public PD_NumHeads As Integer
    Public PD_SpeedRPM As Single
    Public PD_Bore As Single
    Public PD_BoreUnits As String
    Public PD_Stroke As Single
    Public PD_StrokeUnits As String
    Public PD_RodLength As Single
    Public PD_RodLengthUnits As String
    Public PD_RodDiameter As Single
    Public PD_RodDiameterUnits As String
    Public PD_ClearanceVolume As Single
    Public PD_ClearanceVolumeUnits As String
    Public PD_CrankEndClearanceVolume As Single
    Public PD_CrankEndClearanceVolumeUnits As String
    Public PD_InitialCrankAngleOffset As Single
    Public SuctionValve_OpeningAngle As Single
    Public SuctionValve_ClosingAngle As Single
    Public DischargeValve_OpeningAngle As Single
    Public DischargeValve_ClosingAngle As Single
    Public isValveTimingEstimated As Boolean
    Public PressureRise_ForValveTimingEstimate As Single
    Public PressureRiseUnits_ForValveTimingEstimate As String
    Public ClearancePercent_ForValveTimingEstimate As Single
    Public PD_BoreFeet As Single
    Public PD_BoreAreaFeet2 As Single
    Public PD_StrokeFeet As Single
    Public PD_RodLengthFeet As Single
    Public PD_RodDiameterFeet As Single
    Public PD_ClearanceVolumeFt3 As Single
    Public PD_CrankEndClearanceVolumeFt3 As Single
    Public PD_CrankAngleOffsets() As Single 'Positive displacement pump crank offset angle at which cylinder is at Top Dead Center in degrees (0-360)

    'PAT settings
    Public PAT_CurveKnown As Boolean
    Public PAT_MinFlowrate As Single
    Public PAT_MinFlowrateUnits As String
    Public PAT_TurbineSpeed As Single
    Public PAT_PumpSpeed As Single
    Public ReverseFlowAllowed As Integer
    Public RotationalInertiaType As Integer
    Public StartupSpeedType As Integer
    Public SynchronousMotorSpeedRPM As Single

    ''' <summary>
    ''' One backing integer serves the default indexed property below.
    ''' </summary>
    Private _downStreamPumpForTakeoff As Integer 'Separate declaration for copy and paste 
    ''' <summary>
    ''' Default indexed property, so a Pump instance can be indexed directly; getter and setter both
    ''' use the single _downStreamPumpForTakeoff value.
    ''' </summary>
    Default Friend Property DownStreamPumpForTakeoff(ByVal p1 As Integer) As Integer
        Get
            Return _downStreamPumpForTakeoff
        End Get
        Set(ByVal value As Integer)
            _downStreamPumpForTakeoff = value
        End Set
    End Property

    'Pump special condition options vary with destination and place in the solver
    '              CompressorOptions for NG destination now includes options 0-4
    '              PumpOptions for HL destination only includes options 0-2 (no compressor memory)
    Private mvarSpecialConditionOptions As Dictionary(Of SpecCondEnum, String)

    ''' <summary>
    ''' Linear search from index 1 for the first constraint whose name equals ConstraintName. It
    ''' returns True and writes the index back through the ByRef ConstraintIndex on a match. When
    ''' there is no match it returns False and leaves ConstraintIndex untouched, so callers should
    ''' not read it after a False result. In EXE mode any runtime error, such as an unallocated name
    ''' array, is skipped by On Error Resume Next and the search falls through to False.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If
        Dim i As Integer
        FindConstraint = False
        For i = 1 To mvarNumConstraints
            If mvarConstraintName(i) = ConstraintName Then
                FindConstraint = True
                ConstraintIndex = i
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Maps a flow type to the unit family number used by the units module: volumetric 4, mass 5,
    ''' velocity 3. Any other flow type leaves the function's default return of 0.
    ''' </summary>
    Private Function GetFlowUnitFamily(ByVal FlowTypeIn As FlowTypeEnum) As Integer
        If FlowTypeIn = FlowTypeEnum.TYPE_VOLFLOW Then
            GetFlowUnitFamily = 4
        ElseIf FlowTypeIn = FlowTypeEnum.TYPE_MASSFLOW Then
            GetFlowUnitFamily = 5
        ElseIf FlowTypeIn = FlowTypeEnum.TYPE_VELOCITY Then
            GetFlowUnitFamily = 3
        End If
    End Function

    ''' <summary>
    ''' Only TYPE_PRESSURE maps to family 6; every other pressure type returns 0.
    ''' </summary>
    Private Function GetPressureUnitFamily(ByVal PressureTypeIn As PressureTypeEnum) As Integer
        If PressureTypeIn = PressureTypeEnum.TYPE_PRESSURE Then
            Return 6
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Maps the pump type to the unit family of its flow or head input: curve and fixed head rise
    ''' give 0, volumetric flow 4, mass flow 28, fixed pressure rise 11. Pump types not listed fall
    ''' through to the default of 0.
    ''' </summary>
    Private Function GetPumpTypeFlowUnitFamily(ByVal PumpTypeIn As PumpTypeEnum) As Integer
        Select Case PumpTypeIn
            Case PumpTypeEnum.PumpTypeCurve
                GetPumpTypeFlowUnitFamily = 0
            Case PumpTypeEnum.PumpTypeVolFlow
                GetPumpTypeFlowUnitFamily = 4
            Case PumpTypeEnum.PumpTypeMassFlow
                GetPumpTypeFlowUnitFamily = 28
            Case PumpTypeEnum.PumpTypeFixedHeadRise
                GetPumpTypeFlowUnitFamily = 0
            Case PumpTypeEnum.PumpTypeFixedPressureRise
                GetPumpTypeFlowUnitFamily = 11
        End Select
    End Function

    ''' <summary>
    ''' Maps the control type to the unit family of its control value. Head controls give 0 and
    ''' pressure controls give 6 on both the suction and discharge sides. Unrecognised control types
    ''' return -1, so callers can tell them apart from the head family 0.
    ''' </summary>
    Private Function GetControlTypeUnitFamily(ByVal ControlTypeIn As PumpCtrlTypeEnum) As Integer
        Select Case ControlTypeIn
            Case PumpCtrlTypeEnum.PumpCtrlTypeVolFlow
                Return 4
            Case PumpCtrlTypeEnum.PumpCtrlTypeMassFlow
                Return 5
            Case PumpCtrlTypeEnum.PumpCtrlTypeHeadDischarge
                Return 0
            Case PumpCtrlTypeEnum.PumpCtrlTypePressureDischarge
                Return 6
            Case PumpCtrlTypeEnum.PumpCtrlTypeHeadSuction
                Return 0
            Case PumpCtrlTypeEnum.PumpCtrlTypePressureSuction
                Return 6
            Case Else
                Return -1
        End Select
    End Function

    ''' <summary>
    ''' The getter returns mvarFourQuadSource; the setter body is empty, so assignments through this
    ''' property leave the stored value unchanged.
    ''' </summary>
    Public Property FourQuadSource() As Integer
        Get
            Return mvarFourQuadSource
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the raw value and also refreshes NPSHRefElevationFt using the parent
    ''' junction's elevation units. For example, a value of 10 with parent units in metres becomes
    ''' 10 times the metre-to-feet factor, about 32.8. With no parent index, or with empty units,
    ''' only the raw value changes.
    ''' </summary>
    Public Property NPSHRefElevation() As Single
        Get
            Return mvarNPSHRefElevation
        End Get
        Set(ByVal value As Single)
            mvarNPSHRefElevation = value
            If ParentJctIndex > 0 Then
                If CommonStrings.UnitsExist(GlobalDeclarations.JctObj(ParentJctIndex).ElevationUnits) Then NPSHRefElevationFt = mvarNPSHRefElevation * Units_Mod.Convert_To_Feet(GlobalDeclarations.JctObj(ParentJctIndex).ElevationUnits)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting the number of angle increments also derives AngleIncr as 360 / count: for example 36
    ''' increments give 10 degrees and 72 give 5. A count of zero or less sets AngleIncr to 0 rather
    ''' than dividing by zero.
    ''' </summary>
    Public Property NumAngleIncr() As Integer
        Get
            Return mvarNumAngleIncr
        End Get
        Set(ByVal value As Integer)
            mvarNumAngleIncr = value
            If mvarNumAngleIncr > 0 Then
                AngleIncr = CSng(360 / mvarNumAngleIncr)
            Else
                AngleIncr = 0
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter reports False whenever the parent junction's SpecialCondition is 2, whatever was
    ''' stored. The stored flag survives, so it applies again once the condition changes.
    ''' </summary>
    Public Property IsPumpControlling() As Boolean
        Get
            If GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsPumpControlling
            End If
        End Get
        Set(ByVal value As Boolean)
            mvarIsPumpControlling = value
        End Set
    End Property

    ''' <summary>
    ''' Storing the value before calling UpdateControlSettings means that method sees the new
    ''' control type.
    ''' </summary>
    Public Property ControlType() As Integer
        Get
            Return mvarControlType
        End Get
        Set(ByVal value As Integer)
            mvarControlType = value
            UpdateControlSettings()
        End Set
    End Property

    ''' <summary>
    ''' Treats zero or negative pump counts as a single pump, so callers can divide or multiply by
    ''' the result. For example NumPumps = 0 gives 1 and NumPumps = 3 gives 3.
    ''' </summary>
    Public ReadOnly Property NumberParallelPumps() As Integer
        Get
            If NumPumps > 1 Then
                Return NumPumps
            Else
                Return 1
            End If
        End Get
    End Property

    Public Property MotorEfficiency() As RawDataSet
        Get
            Return mvarMotorEfficiency
        End Get
        Set(ByVal value As RawDataSet)
            mvarMotorEfficiency = value
        End Set
    End Property

    ''' <summary>
    ''' Alias for ThermalPercentage; both names read and write the same field.
    ''' </summary>
    Public Property PolytropicConstant() As Single
        Get
            Return ThermalPercentage
        End Get
        Set(ByVal value As Single)
            ThermalPercentage = value
        End Set
    End Property

    Public Property VFDEfficiency() As RawDataSet
        Get
            Return mvarVFDEfficiency
        End Get
        Set(ByVal value As RawDataSet)
            mvarVFDEfficiency = value
        End Set
    End Property

    ''' <summary>
    ''' Narrows the Double best-efficiency flow to Single and reports zero or negative values as 0.
    ''' </summary>
    Public ReadOnly Property BEP_Flow() As Single
        Get
            If mvarBEP_Flow > 0 Then
                Return CSng(mvarBEP_Flow)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as BEP_Flow: a stored value that is not positive is reported as 0.
    ''' </summary>
    Public ReadOnly Property BEP_DH() As Single
        Get
            If mvarBEP_DH > 0 Then
                Return CSng(mvarBEP_DH)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reports 0 when the stored maximum efficiency is not positive; otherwise returns it narrowed
    ''' to Single.
    ''' </summary>
    Public ReadOnly Property MaxEfficiency() As Single
        Get
            If mvarMaxEfficiency > 0 Then
                Return CSng(mvarMaxEfficiency)
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same first-match search as FindConstraint, but it returns the index directly, with 0 meaning
    ''' not found. Index 0 is never a valid constraint, so 0 is unambiguous.
    ''' </summary>
    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            Dim i As Integer
            GetConstraintIndexForJunction = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForJunction = i
                    Exit For
                End If
            Next i
        End Get
    End Property

    Public ReadOnly Property NumMDParams() As Integer
        Get
            Return mvarNumMDParameters
        End Get
    End Property

    ''' <summary>
    ''' Returns the parameter for indices 1 to mvarNumMDParameters. Out-of-range indices leave the
    ''' Integer default of 0.
    ''' </summary>
    Public ReadOnly Property MDParam(ByVal Index As Integer) As Integer
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Out-of-range indices return Nothing, because the function value is never assigned.
    ''' </summary>
    Public ReadOnly Property SealDragName(ByVal Index As Integer) As String
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= NumSealDrags Then
                SealDragName = mvarSealDragName(Index)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Converts the stored Single to text with CommonStrings.ToSTR. Out-of-range indices return
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property SealDrag(ByVal Index As Integer) As String
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= NumSealDrags Then
                SealDrag = CommonStrings.ToSTR(mvarSealDrag(Index))
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the units text for the seal drag at Index, or Nothing when Index is outside 1 to
    ''' NumSealDrags.
    ''' </summary>
    Public ReadOnly Property SealDragUnits(ByVal Index As Integer) As String
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= NumSealDrags Then
                SealDragUnits = mvarSealDragUnits(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property NumConfigs() As Integer
        Get
            Return mvarNumConfigs
        End Get
    End Property

    ''' <summary>
    ''' The setter classifies the impeller value into mvarImpellerVariationType. Values of 1000 or
    ''' more give 0 and values from just above 0 up to 1000 give 1. Negative values give 2, and
    ''' exactly 0 falls to Case Else and gives 0. For example 1001 gives 0, 0.9 gives 1 and -5 gives
    ''' 2. Case order matters, because 1000 also satisfies Is &gt; 0.
    ''' </summary>
    Public Property ImpellerData() As Single
        Get
            Return mvarImpellerData
        End Get
        Set(ByVal value As Single)
            mvarImpellerData = value
            Select Case mvarImpellerData
                Case Is >= 1000
                    mvarImpellerVariationType = 0
                Case Is > 0
                    mvarImpellerVariationType = 1
                Case Is < 0
                    mvarImpellerVariationType = 2
                Case Else
                    mvarImpellerVariationType = 0
            End Select
        End Set
    End Property

    Public Property NumPumps() As Integer
        Get
            Return mvarNumPumps
        End Get
        Set(ByVal value As Integer)
            mvarNumPumps = value
        End Set
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            Return mvarOptimizeFlag
        End Get
        Set(ByVal value As Integer)
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            mvarOptimizeFlag = value
        End Set
    End Property

    Public Property TransientSpecialCondition() As Integer
        Get
            Return mvarTransientSpecialCondition
        End Get
        Set(ByVal value As Integer)
            mvarTransientSpecialCondition = value
            ' Copies the value to the parent junction so both objects agree; with no parent index
            ' only the local field is set.
            If ParentJctIndex > 0 Then GlobalDeclarations.JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property

    ''' <summary>
    ''' Indexed access to the stored transient data set, with no bounds check, so an invalid Index
    ''' raises a runtime error.
    ''' </summary>
    Public Property TransientData(ByVal Index As Integer) As RawDataSet
        Get
            Return mvarTransientData(Index)
        End Get
        Set(ByVal Value As RawDataSet)
            mvarTransientData(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' The event properties from here on pass Index straight to their backing arrays without range
    ''' checks, unlike the seal drag and constraint accessors.
    ''' </summary>
    Public Property EventFirstLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstLocation(Index) = Value
        End Set
    End Property

    Public Property EventFirstObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObject(Index) = Value
        End Set
    End Property

    Public Property EventFirstObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventFirstObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventFirstObjectIndex(Index) = Value
        End Set
    End Property

    Public Property EventOperator(ByVal Index As Integer) As Integer
        Get
            Return mvarEventOperator(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventOperator(Index) = Value
        End Set
    End Property

    Public Property EventParameter(ByVal Index As Integer) As Integer
        Get
            Return mvarEventParameter(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventParameter(Index) = Value
        End Set
    End Property

    Public Property EventSecondLocation(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondLocation(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondLocation(Index) = Value
        End Set
    End Property

    Public Property EventSecondObject(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObject(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObject(Index) = Value
        End Set
    End Property

    Public Property EventSecondObjectIndex(ByVal Index As Integer) As Integer
        Get
            Return mvarEventSecondObjectIndex(Index)
        End Get
        Set(ByVal Value As Integer)
            mvarEventSecondObjectIndex(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses the global JctObj entry at ParentJctIndex; the overload below takes the junction
    ''' directly. Both return False while its SpecialCondition is 2.
    ''' </summary>
    Public ReadOnly Property IsControlDischargePressurePump() As Boolean
        Get
            If GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsControlDischargePressurePump
            End If
        End Get
    End Property

    ''' <summary>
    ''' Lets a caller that already holds the parent junction skip the global lookup; the result
    ''' follows the same SpecialCondition rule.
    ''' </summary>
    Public ReadOnly Property IsControlDischargePressurePump(ByVal ParentJct As JunctionCommon) As Boolean
        Get
            If ParentJct.SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsControlDischargePressurePump
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same SpecialCondition rule as the discharge version, looked up through ParentJctIndex.
    ''' </summary>
    Public ReadOnly Property IsControlSuctionPressurePump() As Boolean
        Get
            If GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsControlSuctionPressurePump
            End If
        End Get
    End Property

    ''' <summary>
    ''' Overload that takes the parent junction as an argument instead of reading
    ''' JctObj(ParentJctIndex).
    ''' </summary>
    Public ReadOnly Property IsControlSuctionPressurePump(ByVal ParentJct As JunctionCommon) As Boolean
        Get
            If ParentJct.SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsControlSuctionPressurePump
            End If
        End Get
    End Property

    Public Property EventValue(ByVal Index As Integer) As Single
        Get
            Return mvarEventValue(Index)
        End Get
        Set(ByVal Value As Single)
            mvarEventValue(Index) = Value
        End Set
    End Property

    Public Property EventValueUnits(ByVal Index As Integer) As String
        Get
            Return mvarEventValueUnits(Index)
        End Get
        Set(ByVal Value As String)
            mvarEventValueUnits(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as an integer. CInt(True) is -1 and CInt(False) is 0 in VB, and CBool treats any
    ''' nonzero value as True, so round trips keep the flag.
    ''' </summary>
    Public Property RepeatTransient(ByVal Index As Integer) As Boolean
        Get
            Return CBool(mvarRepeatTransient(Index))
        End Get
        Set(ByVal Value As Boolean)
            mvarRepeatTransient(Index) = CInt(Value)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing for indices outside 1 to mvarNumConfigs. The setter silently
    ''' ignores them, so writing to a new index needs the count and array sized first.
    ''' </summary>
    Public Property PumpConfig(ByVal Index As Integer) As PumpConfig
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumConfigs Then
                PumpConfig = mvarPumpConfig(Index)
            End If
        End Get
        Set(ByVal Value As PumpConfig)
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index > 0 And Index <= mvarNumConfigs Then
                mvarPumpConfig(Index) = Value
            End If
        End Set
    End Property

    Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            ' Index 0, negative indices and those above the count return an empty string instead
            ' of raising an error.
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else
                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

    Public ReadOnly Property NumConstraints() As Integer
        Get
            Return mvarNumConstraints
        End Get
    End Property

    Public Property NominalEfficiencyDecimal() As Single
        Get
            Return mvarNominalEfficiencyDecimal
        End Get
        Set(ByVal value As Single)
            mvarNominalEfficiencyDecimal = value
        End Set
    End Property

    ''' <summary>
    ''' The setter recomputes the compressor design flows from this value and the current units.
    ''' Units in family 4 are converted with Convert_To_CFS into the volumetric design flow. Units
    ''' in family 5 are converted with Convert_To_lbm_s into the mass design flow. Missing units
    ''' leave both at 0, because both are cleared first.
    ''' </summary>
    Public Property DesignFlowHead() As Single
        Get
            Return mvarDesignFlowHead
        End Get
        Set(ByVal value As Single)
            mvarDesignFlowHead = value
            mvarCompressorDesignFlow = 0
            mvarCompressorDesignFlowVol = 0
            If CommonStrings.UnitsExist(DesignFlowHeadUnits) Then
                If Units_Mod.IsUnitsInFamily(4, DesignFlowHeadUnits) Then
                    mvarCompressorDesignFlowVol = DesignFlowHead * Units_Mod.Convert_To_CFS(mvarDesignFlowHeadUnits)
                ElseIf Units_Mod.IsUnitsInFamily(5, DesignFlowHeadUnits) Then
                    mvarCompressorDesignFlow = DesignFlowHead * Units_Mod.Convert_To_lbm_s(mvarDesignFlowHeadUnits, -1, -1)
                End If
            End If
            ' The solver copy follows the new volumetric design flow, which is 0 when the units
            ' are not volumetric.
            mvarCompressorDesignFlowVolSolver = mvarCompressorDesignFlowVol
        End Set
    End Property

    ''' <summary>
    ''' Mirrors the DesignFlowHead setter, so the derived flows are correct whichever of the two is
    ''' assigned last. For example, setting units first while the value is still 0 stores 0 cfs.
    ''' Setting the value to 100 afterwards gives 100 times the cfs factor.
    ''' </summary>
    Public Property DesignFlowHeadUnits() As String
        Get
            Return mvarDesignFlowHeadUnits
        End Get
        Set(ByVal value As String)
            mvarDesignFlowHeadUnits = value
            mvarCompressorDesignFlow = 0
            mvarCompressorDesignFlowVol = 0
            If CommonStrings.UnitsExist(DesignFlowHeadUnits) Then
                If Units_Mod.IsUnitsInFamily(4, mvarDesignFlowHeadUnits) Then
                    mvarCompressorDesignFlowVol = DesignFlowHead * Units_Mod.Convert_To_CFS(mvarDesignFlowHeadUnits)
                ElseIf Units_Mod.IsUnitsInFamily(5, mvarDesignFlowHeadUnits) Then
                    mvarCompressorDesignFlow = DesignFlowHead * Units_Mod.Convert_To_lbm_s(mvarDesignFlowHeadUnits, -1, -1)
                End If
            End If
            mvarCompressorDesignFlowVolSolver = mvarCompressorDesignFlowVol
        End Set
    End Property

    ''' <summary>
    ''' The setter derives mvarIsFixedFlowPump from the type code. Codes 0, 3, 4 and 5 clear it and
    ''' codes 1 and 2 set it. Code 6 depends on the application number: 9 sets it, 20 clears it, and
    ''' any other number leaves the earlier value. Codes outside 0 to 6 also leave the flag as it
    ''' was.
    ''' </summary>
    Public Property PumpType() As Integer
        Get
            Return mvarPumpType
        End Get
        Set(ByVal value As Integer)
            mvarPumpType = value
            Select Case mvarPumpType
                Case 0, 3, 4, 5
                    mvarIsFixedFlowPump = False
                Case 1, 2
                    mvarIsFixedFlowPump = True
                Case 6
                    If Common_Mod.GetAppNumber("") = 9 Then
                        mvarIsFixedFlowPump = True
                    ElseIf Common_Mod.GetAppNumber("") = 20 Then
                        mvarIsFixedFlowPump = False
                    End If
            End Select
            ' Any non-curve type forces ImpellerData to 1001, which the ImpellerData setter
            ' classifies as variation type 0.
            If mvarPumpType <> 0 Then ImpellerData = 1001
        End Set
    End Property

    ''' <summary>
    ''' Returns False while the parent junction's SpecialCondition is 2, otherwise the flag derived
    ''' by the PumpType setter.
    ''' </summary>
    Public ReadOnly Property IsFixedFlowPump() As Boolean
        Get
            If GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsFixedFlowPump
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored control-flow flag unless the parent junction's SpecialCondition is 2, in
    ''' which case it returns False.
    ''' </summary>
    Public ReadOnly Property IsControlFlowPump() As Boolean
        Get
            If GlobalDeclarations.JctObj(ParentJctIndex).SpecialCondition = 2 Then
                Return False
            Else
                Return mvarIsControlFlowPump
            End If
        End Get
    End Property

End Class
