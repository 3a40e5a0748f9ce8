Partial Friend Class ReliefValve

    ' Literal defaults of optional parameters.
    Private Const FALSE_ As Boolean = False
    Private Const ZERO_ As Single = 0

    ' Loss types (LossType), numbered as the clipboard and property-check code reads them.
    Private Const ltCv As Integer = 0
    Private Const ltKFactor As Integer = 1
    Private Const ltKVarying As Integer = 2
    Private Const ltResistanceCurve As Integer = 3
    ''' <summary>
    ''' A curve loss type that, like K Variable and Resistance Curve, has no value column. No
    ''' numbered code names it; 4 is the free number among the loss types.
    ''' </summary>
    Private Const ltCvF As Integer = 4
    Private Const ltCvVarying As Integer = 5
    Private Const ltKv As Integer = 7
    Private Const ltKvVarying As Integer = 8
    Private Const ltCdCurve As Integer = 12

    ' Valve types (ValveType): internal and inline take two pipes, at-exit one.
    Private Const vtReliefInternal As Integer = Bties.reliefvalveTypeEnum.relief_Internal
    Private Const vtReliefExit As Integer = Bties.reliefvalveTypeEnum.relief_ExitValve
    Private Const vtReliefInline As Integer = Bties.reliefvalveTypeEnum.relief_InLineExitValve

    ' Flow types of the variable loss data (FlowType).
    Private Const IdxVolumeFlow As Integer = 0
    Private Const IdxMassFlow As Integer = 1
    Private Const IdxVelocityFlow As Integer = 2
    Private Const IdxReynoldsFlow As Integer = 3

    ' Curve fit types (CurveFitType): 1 and -2 store constants, 2 interpolates XY data.
    Private Const cftConstrainedLinear As Integer = 1
    Private Const cftLinearAndFixedPoint As Integer = -2
    Private Const cftXYInterpolation As Integer = 2

    ' Base area types (BaseAreaType): 2 and 3 hold a value, as JctPropertiesOK checks.
    Private Const bUpstreamPipe As Integer = 0
    Private Const bDownStreamPipe As Integer = 1
    Private Const bFixedArea As Integer = 2
    Private Const bVarArea As Integer = 3
    Private Const bUpstreamPipeTe As Integer = 4
    Private Const bDownStreamPipeTe As Integer = 5

    ''' <summary>Indices of mvarTransientData: 0 the opening (Cv/xT) table, 1 the closing table.</summary>
    Private Const tdidXT As Integer = 0
    Private Const tdidPHI1 As Integer = 1

    ' Unit families for GetCustomDisplayUnit, as the clipboard code passes them.
    Private Const pdrHead As Integer = GlobalDeclarations.LENGTH_UNITS
    Private Const pdrArea As Integer = GlobalDeclarations.AREA_UNITS
    Private Const pdrVelocity As Integer = GlobalDeclarations.VELOCITY_UNITS
    Private Const pdrFlow As Integer = GlobalDeclarations.VOLFLOWRATE_UNITS
    Private Const pdrMassFlow As Integer = GlobalDeclarations.MASSFLOWRATE_UNITS
    ''' <summary>Pressure of a balanced valve.</summary>
    Private Const pdrDisplayPressure As Integer = GlobalDeclarations.PRESSURE_UNITS
    Private Const pdrTemperature As Integer = GlobalDeclarations.TEMPERATURE_UNITS
    Private Const pdrDensity As Integer = GlobalDeclarations.DENSITY_UNITS
    Private Const pdrLength As Integer = GlobalDeclarations.DIAMETER_UNITS
    ''' <summary>Pressure (difference) of an unbalanced valve.</summary>
    Private Const pdrPressure As Integer = GlobalDeclarations.PRESSURE_DIFF_UNITS
    Private Const pdrCv As Integer = GlobalDeclarations.CV_UNITS
    Private Const pdrKv As Integer = GlobalDeclarations.KV_UNITS

    ''' <summary>
    ''' Model-data item IDs (GetMDParameterValue). As for the other junction types they equal the
    ''' property-grid row codes, jctreliefvalvelistItems, taken in the same order.
    ''' </summary>
    Private Const mdidLossCoefficientDescription As Integer = jctreliefvalvelistItems.jctreliefvalvelistLossType
    Private Const mdidLossValue As Integer = jctreliefvalvelistItems.jctreliefvalvelistLossValue
    Private Const mdidFlowDescription As Integer = jctreliefvalvelistItems.jctreliefvalvelistCurveParams
    Private Const mdidCurveFitData As Integer = jctreliefvalvelistItems.jctreliefvalvelistLossConstants
    Private Const mdidValveType As Integer = jctreliefvalvelistItems.jctreliefvalvelistValveType
    Private Const mdidYieldPressure As Integer = jctreliefvalvelistItems.jctreliefvalvelistCrackPressure
    Private Const mdidBackPressure As Integer = jctreliefvalvelistItems.jctreliefvalvelistBackPressure
    Private Const mdidRestrictedAreaAndUnits As Integer = jctreliefvalvelistItems.jctreliefvalvelistCdA
    Private Const mdidBaseArea As Integer = jctreliefvalvelistItems.jctreliefvalvelistBaseArea
    Private Const mdidOptimizationMap As Integer = jctreliefvalvelistItems.jctreliefvalvelistOptFlag
    Private Const mdidPVData As Integer = jctreliefvalvelistItems.jctreliefvalvelistLossMultipliers
    Private Const mdidConstraintMap As Integer = jctreliefvalvelistItems.jctreliefvalvelistOptConstraint
    Private Const mdidFlowDiameter As Integer = jctreliefvalvelistItems.jctreliefvalvelistFD
    Private Const mdidFlowLength As Integer = jctreliefvalvelistItems.jctreliefvalvelistFL
    Private Const mdidIDAndUnits As Integer = jctreliefvalvelistItems.jctreliefvalvelistID
    Private Const mdidVaporizationModel As Integer = jctreliefvalvelistItems.jctreliefvalvelistPctValues
    Private Const mdidTransientFeatureCode As Integer = jctreliefvalvelistItems.jctreliefvalvelistTransientSpecialCondition
    Private Const mdidYesNoUsedDynamics As Integer = jctreliefvalvelistItems.jctreliefvalvelistOpenTransientData
    Private Const mdidYesNoUsedDynamics2 As Integer = jctreliefvalvelistItems.jctreliefvalvelistCloseTransientData
    Private Const mdidFlowingDensity As Integer = jctreliefvalvelistItems.jctreliefvalvelistRefDensity
    Private Const mdidOpeningType As Integer = jctreliefvalvelistItems.jctreliefvalvelistOpeningType
    Private Const mdidClosingType As Integer = jctreliefvalvelistItems.jctreliefvalvelistClosingType
    Private Const mdidValveBalancedOrUnbalanced As Integer = jctreliefvalvelistItems.jctreliefvalvelistBalanced
    Private Const mdidLinearOrNonLinearReliefValve As Integer = jctreliefvalvelistItems.jctreliefvalvelistVariableDataType
    Private Const mdidOverPressure As Integer = jctreliefvalvelistItems.jctreliefvalvelistOverPressure
    Private Const mdidBlowdownPressure As Integer = jctreliefvalvelistItems.jctreliefvalvelistBlowdownPressure
    Private Const mdidBlowdownType As Integer = jctreliefvalvelistItems.jctreliefvalvelistPreSelectedProfile
    Private Const mdidRemoteSensing As Integer = jctreliefvalvelistItems.jctreliefvalvelistUseRemoteSensing
    Private Const mdidClosingRate As Integer = jctreliefvalvelistItems.jctreliefvalvelistApplyRateLimits
    Private Const mdidFlowOrFaceArea As Integer = jctreliefvalvelistItems.jctreliefvalvelistFlowArea
    Private Const mdidCvKvXt As Integer = jctreliefvalvelistItems.jctreliefvalvelistCvXtData
    Private Const mdidExitTemperatureAndUnits As Integer = jctreliefvalvelistItems.jctreliefvalvelistExitTemperature
    Private Const mdidFillingAndDraining3 As Integer = jctreliefvalvelistItems.jctreliefvalvelistFillDrainVentable
    Private Const mdidFillingAndDraining4 As Integer = jctreliefvalvelistItems.jctreliefvalvelistFillDrainCdA
    Private Const mdidFillingAndDraining5 As Integer = jctreliefvalvelistItems.jctreliefvalvelistFillDrainTemperature

End Class
