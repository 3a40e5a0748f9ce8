Partial Friend Class ReliefValve
    '
    '  Relief valve and control valve module code
    '
    '  Contains these regions
    '       Model Variables
    '       Internal Property Data and Functions
    '
    Public BackPressureSolver As Single
    Public BlowdownPressureSolver As Single
    Public CrackPressureLowSolver As Single
    Public CrackPressureSolver As Single
    Public LastCv As Single
    Public LastKv As Single
    Public LastValveFlow As Single
    Public OverpressureSolver As Single
    Public SwitchRVToPressureControl As Boolean
    Public TransientState As Integer
    Public LastK As Single
    Public ValveType As Integer
    Public LossType As Integer
    ''' <summary>
    ''' PressureType and FlowType are plain Integers, not enum fields, so any integer can be stored.
    ''' The two unit-family functions below only recognise the GlobalDeclarations valve enum values.
    ''' </summary>
    Public PressureType As Integer
    Public PressureUnits As String
    ''' <summary>
    ''' Only MassFlow, VolumetricFlow and StdVolFlow give a flow unit family, and any other value
    ''' leads GetFlowUnitFamily to return 0.
    ''' </summary>
    Public FlowType As Integer
    Public FlowUnits As String
    Public MaxGraphX As Single

#Region "  Model Variables"
    '------------------------------------------------------------
    '       Model Variables
    '------------------------------------------------------------
    '
    ' Required Module Variables
    ' -------------------------
    Public Property OpeningType() As Integer
    Public Property ClosingType() As Integer
    Public Property Balanced() As Boolean
    Public Property VariableDataType() As Integer
    Public Property OverPressure() As Single
    Public Property OverPressureUnits() As String
    Public Property BlowdownPressure() As Single
    Public Property BlowdownPressureUnits() As String
    Public Property UseRemoteSensing() As Boolean
    Public Property RemotePipeNumber() As Integer
    Public Property RemoteLocationType() As Integer
    Public Property PresetProfileType() As Integer
    Public Property UseSurgeAnticipation() As Boolean
    Public Property RemoteSetpointHigh() As Single
    Public Property RemoteSetpointHighUnits() As String
    Public Property RemoteSetpointLow() As Single
    Public Property RemoteSetpointLowUnits() As String
    Public Property OpenedOnLowPressure() As Boolean
    Public Property OpenedOnHighPressure() As Boolean
    Public Property ApplyOpenLimitToSurgeAnticipationOnly() As Boolean
    '   Constant Property Data For Resource File
    ' -------------------------------------------
    Public CurveFitType As Integer
    Public NumCurveFitConsts As Integer
    '   Constant Property Data For RSFile
    ' ------------------------------------
    Private mvarCurveFitConstant() As Single   ' Array of constant values for user defined function
    '
    '   Variable Property Data For RSFile  (pressure solver values in RVModule)
    ' -------------------------------------------------------------------------
    Public ValveState As Integer
    Public CrackPressureType As Integer
    Public CrackPressure As Single
    Public CrackPressureUnits As String
    Public BackPressure As Single
    Public BackPressureUnits As String
    Public ExitTemperature As Single
    Public ExitTemperatureUnits As String
    Private mvarRestrictedArea As Single
    Private mvarRestrictedAreaUnits As String
    Private mvarUserLossValue As Single
    Private mvarBaseAreaType As Integer
    Private mvarBaseAreaValue As Single
    Private mvarBaseAreaUnits As String
    Public FD As Single
    Public FL As Single
    Private mvarID As Single
    Private mvarIDUnits As String
    Public PctDependentValues As Integer
    Private mvarTransientSpecialCondition As Integer
    Private mvarLossMultipliers As RawDataSet
    Private mvarOptimizeFlag As Integer 'used in JCFP and removed solver
    Private mvarNumConstraints As Integer 'used in JCFP and removed solver
    Private mvarConstraintName() As String 'used in JCFP and removed solver
    Public JctCostDBDesc As String
    Public RefDensityType As GlobalDeclarations.refdensityEnum
    Public RefDensityUserValue As Single
    Public RefDensityUserUnits As String
    Private mvarNumMDParameters As Integer
    Private mvarMDParameters() As Integer
    Private mvarMDStore As DynamicArray
    ' Variable Property Data For RSFile  (for valves with restricted fluid flow area)
    '-----------------------------------------------------------------------------
    Public PrCrack As Single  ' static user entered crack pressure (absolute)
    Public PrCrackLow As Single
    Private mvarBaseAreaSqFt As Single
    Private mvarSolverLossValue As Single ' LossType variable - == Cv, Kv, K, Zeta (pressure drop form), f (pressure loss form as in NHEM note)
    ' Additional Variable Property Data For RSFile  (for a relief or control valve)
    ' -----------------------------------------------------------------------------
    Public PrCrackDiff As Single  ' PrCrack - Back pressure
    Public PrBlowdown As Single  ' static blowdown pressure (absolute)
    ''' <summary>
    ''' This differential pairs with the absolute PrBlowdown above, and both must describe the same
    ''' blowdown setting.
    ''' </summary>
    Public PrBlowdownDiff As Single  ' static blowdown pressure differential
    Public PrOverpressure As Single  ' static overpressure (absolute)
    ''' <summary>
    ''' This differential pairs with the absolute PrOverpressure above, and both must describe the
    ''' same overpressure setting.
    ''' </summary>
    Public PrOverpressureDiff As Single  ' static overpressure differential
    '       Control Valve Rate Data
    Public FromRatePercent() As Single
    Public ToRatePercent() As Single
    Public MaxUserOpeningRate() As Single
    Public MaxUserClosingRate() As Single
    Public NumberofRateDataPoints As Integer
    Public ApplyOpeningRate As Boolean
    Public ApplyClosingRate As Boolean
    Public ApplyOpeningRate_SurgeAnticipationOnly As Boolean
    '       Control Valve Spray Data
    Public RSpray As Single
    Public MDotSpray As Single
    '
    '   Variable Property data for RSFile  (for valves with area-based flow model)
    ' ------------------------------------------------------------------------
    Private mvarFlowAreaSolver As Single ' equals orifice area for orifice option
    Private OrificeFlowAreaSqFt As Single ' orifice area (actualy restricted area) in sq ft
    Private mvarFlowArea As Single
    Private mvarFlowAreaUnits As String
    Public CdADataSource As Junction_Mod.effectiveorfareaSourceEnum
    Public API526Designation As Junction_Mod.api526DesignationEnum
    Public RestrictedAreaSqFt As Single
    Public IsChoked As Boolean
    '       these solver values are stored regardless of the direction of flow
    Public XtSolver As Single
    Public XtpSolver As Single
    Public IDSolver As Single
    Private ZetaSum As Single
    Public FP As Single
    Public FR As Single
    Public ReV As Single
    Public VariableCvValue As Single
    Public VariableXtValue As Single
    '
    '   Configuration-Based Properties
    ' ----------------------------------
    Public JctHasPipeValues As Boolean
    Public JctHasRestrictedArea As Boolean
    Public JctHasConstraints As Boolean ' Used in JCFP and removed Jct solver
    Public JctHasEvents As Boolean
    Public JctHasCostData As Boolean ' only set to true if CostDB name not blank when loaded
    Public JctSupportsSpecialCondition As Boolean
    Public JctSupportsTransientData As Boolean
    Public JctSupportsTransientDataInOutfile As Boolean
    Public JctSupportsReferencePressure As Boolean
    Public JctDirectionalType As Boolean
    Public NumTransientDataTypes As Integer
    Public NumTransientOutput As Integer ' number of output columns needed for transient outfile
    Public JctTypeName As String
    Public JctTypeVerNum As Integer
    Public ParentJctIndex As Integer ' index to parent derived from JM.JunctionType() array
    Public NumJctTypePipes As Integer
    Private mvarMaxNumPipes As Integer
    Public NumJctTypePopUpLines As Integer
    Private lossMultDiamUnitFactor As Single
    Private mvarLossMultiplierValue As Single
    Public RawDataSetCv As RawDataSet
    Private mvarUserCvKv_XtInfo As RawDataSet
    Public RawDataSetCvXt As RawDataSet
    Public MaxCv As Single
    Public MaxFlow As Single
    Public LastCVSolver As Single
    Private mvarCdAMultiplierValue As Single
    Private mvarFLMultiplierValue As Single
    Private mvarIDMultiplierValue As Single
    '
    Private LoadFlag As Boolean
    Private mvarStoredLossValueUser As Single
    Private mvarStoredRestrictedArea As Single
    Public SteadyCV As Single
    Public SteadyKV As Single
    Public SteadyK As Single

    Public TransientExists As Boolean
    Public TransientExistsOpening As Boolean
    Public TransientExistsClosing As Boolean
    Public AbsoluteTime As Integer
    Public LossAreaMultiplier As Single
    Public OutputVolFlowAcc As Single
    Public OutputMassFlowAcc As Single
    Public DPValve As Single
    Public RDSetIndexCV As Integer
    Public FactorCvDP As Single
    Public StartIndex As Integer 'in Valve Module
    Public TransientStartTime As Single
    Friend InternalBalancedRelaxation As Single ' Part of Rel Vlv Pilot Model - Internal to RelVlvModel
    '
    Public FillingDrainingVentable As Boolean
    Public FillingDrainingCdArea As Single
    Public FillingDrainingCdAreaUnits As String
    Public FillingDrainingCdASolver As Single
    Public FillingDrainingExternalTemperature As Single
    Public FillingDrainingExternalTemperatureUnits As String
    Public FillingDrainingExternalTemperatureSolver As Single 'Set to parametric temperature to use


    '_____________________________________________________________________________________________________
    '
    '
    '   Options for Special Condition selected on RVLData screen
    '___________________________________________________________________________________________________
    Private mvarNumPropDefs As Integer
    Private mvarPropDefString() As String
    Private mvarPropDefStatus() As Integer
    Private mvarSpecialConditionOptions As Dictionary(Of GlobalDeclarations.SpecCondEnum, String)

#End Region

#Region "  Internal Property Data and Functions"
    '------------------------------------------------------------
    '       Internal Property Data and Functions
    '------------------------------------------------------------
    '   Get the Flow Based Unit Family Type Based on Relief Valve Flow Type
    '
    Private Function GetFlowUnitFamily() As Integer
        ' FlowType is a plain Integer compared against the ValveFlowType enum values. Each flow
        ' type maps to exactly one unit family, and volumetric flow maps to the user volume flow
        ' family.
        If FlowType = GlobalDeclarations.ValveFlowType.MassFlow Then
            GetFlowUnitFamily = GlobalDeclarations.UnitType.MassFlow
        ElseIf FlowType = GlobalDeclarations.ValveFlowType.VolumetricFlow Then
            GetFlowUnitFamily = GlobalDeclarations.UnitType.UserVolumeFlow
        ElseIf FlowType = GlobalDeclarations.ValveFlowType.StdVolFlow Then
            GetFlowUnitFamily = GlobalDeclarations.UnitType.StdVolume_Flow
        End If
    End Function

    '   Get the Pressure Based Unit Family Type Based on Relief Valve Pressure Type
    '
    Private Function GetPressureUnitFamily() As Integer
        ' Static pressure settings use the gage or the Pressure family depending on Balanced.
        ' Every other pressure type shows its values as a pressure drop.
        If PressureType = GlobalDeclarations.ValvePressureType.StaticPressure Then
            ' Balanced only changes the family when PressureType is StaticPressure. Changing
            ' Balanced alone can switch the displayed pressure family from Pressure to
            ' GagePressure or back.
            If Balanced Then
                GetPressureUnitFamily = GlobalDeclarations.UnitType.GagePressure
            Else
                GetPressureUnitFamily = GlobalDeclarations.UnitType.Pressure
            End If
        Else
            ' A pressure type that is not static uses the PressureDrop family whatever the value
            ' of Balanced.
            GetPressureUnitFamily = GlobalDeclarations.UnitType.PressureDrop
        End If
    End Function

#End Region

End Class
