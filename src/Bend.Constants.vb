Partial Friend Class Bend

    ''' <summary>
    ''' Bend types not named in GlobalDeclarations.elbowTypeEnum, given that enum's numbers: the
    ''' standard (knee) elbow, the user-specified (custom) bend and the Darby 3-K bend.
    ''' </summary>
    Private Const elbowtypeKnee As Integer = elbowTypeEnum.elbowTypeStandard
    Private Const elbowtypeCustom As Integer = elbowTypeEnum.elbowTypeUserSpecified
    Private Const elbowtypeGeneral3K As Integer = elbowTypeEnum.elbowType3K

    ''' <summary>This junction's type number (JunctionTypeEnum.ELBOW).</summary>
    Private Const junctionModelElbow As Integer = JunctionTypeEnum.ELBOW

    ''' <summary>
    ''' Model-data parameter numbers (ParamNum of FillJctTypeMDGrid and GetMDParameterValue). As
    ''' for the other junction types they equal the property-grid row codes, jctelbowlistItems.
    ''' </summary>
    Private Const JctTypeElbowTypeSlot As Integer = jctelbowlistItems.jctelbowlistElbowType
    Private Const JctTypeR_DSlot As Integer = jctelbowlistItems.jctelbowlistRD
    Private Const JctTypeAngleSlot As Integer = jctelbowlistItems.jctelbowlistAngle
    Private Const JctTypeK1Slot As Integer = jctelbowlistItems.jctelbowlistLossValue
    Private Const JctTypeCdaSlot As Integer = jctelbowlistItems.jctelbowlistCdA
    Private Const JctTypeBaseAreaSlot As Integer = jctelbowlistItems.jctelbowlistBaseArea
    Private Const JctTypeOptimizationFlagSlot As Integer = jctelbowlistItems.jctelbowlistOptFlag
    Private Const JctTypeNumConstraintsSlot As Integer = jctelbowlistItems.jctelbowlistOptConstraint
    Private Const LossMultipliersSlot As Integer = jctelbowlistItems.jctelbowlistLossMultipliers
    Private Const JctTypeJctCostDBDescSlot As Integer = jctelbowlistItems.jctelbowlistCostDBDesc
    Private Const JctTypeDarby3KLossTypeSlot As Integer = jctelbowlistItems.jctelbowlistDarby3KLossType
    Private Const JctTypeKiSlot As Integer = jctelbowlistItems.jctelbowlistLossValue2
    Private Const JctTypeKdSlot As Integer = jctelbowlistItems.jctelbowlistLossValue3
    Private Const GeneralEquivLengthLossTypeSlot As Integer = jctelbowlistItems.jctelbowlistEquivLengthLossType
    Private Const LossMethodEquivalentLengthModifiedSlot As Integer = jctelbowlistItems.jctelbowlistEquivLengthAdjusted
    Private Const LossMethodEquivalentLengthUnitsSlot As Integer = jctelbowlistItems.jctelbowlistEquivLengthUnits

    ''' <summary>
    ''' Base-area settings (mvarBaseAreaType), numbered as GlobalDeclarations.BaseAreaTypeEnum: the
    ''' grid shows Smaller as the upstream pipe area and Larger as the downstream one.
    ''' </summary>
    Private Const BaseTypeSmaller As Integer = BaseAreaTypeEnum.baseareaUpstream
    Private Const BaseTypeLarger As Integer = BaseAreaTypeEnum.baseareaDownstream
    Private Const BaseTypeUserArea As Integer = BaseAreaTypeEnum.baseareaUserArea
    Private Const BaseTypeDiameter As Integer = BaseAreaTypeEnum.baseareaUserDiameter
    Private Const BaseTypeSmallerRed As Integer = BaseAreaTypeEnum.baseareaUpstreamReduced
    Private Const BaseTypeLargerRed As Integer = BaseAreaTypeEnum.baseareaDownstreamReduced

    ''' <summary>
    ''' Loss value not entered. Any negative loss value reads as missing (the checks test &lt; 0),
    ''' as -1 does for valves.
    ''' </summary>
    Private Const LOSS_VALUE_UNDEFINED As Single = -1
    ''' <summary>
    ''' Marker for a smooth bend whose K comes from the Miller chart as a function of Re. It is
    ''' negative but is accepted as defined, so it must differ from LOSS_VALUE_UNDEFINED.
    ''' </summary>
    Private Const LOSS_VALUE_MIL As Single = -2

    ''' <summary>Status of a property-check line: 0 reads as Undefined, any other as Defined.</summary>
    Private Const PROPERTY_UNDEF As Integer = 0
    Private Const PROPERTY_DEFINED As Integer = 1

    ''' <summary>
    ''' Optimization (cost) flag levels, as the junction reports read them: 0 none, 2 cost report
    ''' only, 3 cost in sizing, 5 sized.
    ''' </summary>
    Private Const OPTIMIZE_NO_FLAG As Integer = 0
    Private Const OPTIMIZE_JUST_COST As Integer = 2
    Private Const OPTIMIZE_COST_USED As Integer = 3
    Private Const OPTIMIZE_TOTAL_FLAG As Integer = 5

    ''' <summary>
    ''' No (transient) special condition: -1, as the other junctions without special-condition
    ''' options give (area change, tee, orifice, venturi, screen), so the window's close leaves it.
    ''' </summary>
    Private Const SPCL_COND_NONE As Integer = -1

    Private Const UNITS_AREA As Integer = GlobalDeclarations.AREA_UNITS
    Private Const UNITS_LENGTH As Integer = GlobalDeclarations.LENGTH_UNITS

    Private Const DF_INCHES_PER_FOOT As Single = 12

End Class
