Partial Friend Class GeneralComponent

    ' LossType: 0 not yet defined, 1 constant K, 2 variable K, 3 resistance curve (the numbers
    ' the edit form selects its loss options by).
    Private Const LOSS_NOT_DEFINED As Integer = 0
    Private Const LOSS_CONSTANT_K As Integer = 1
    Private Const LOSS_VARIABLE_K As Integer = 2
    Private Const LOSS_RESISTANCE_CURVE As Integer = 3

    ' FlowType of the variable K and resistance curve data: 0 volumetric, 1 mass, 2 velocity,
    ' 3 Reynolds number.
    Private Const FLOW_VOLUMETRIC As Integer = 0
    Private Const FLOW_MASS As Integer = 1
    Private Const FLOW_VELOCITY As Integer = 2
    Private Const FLOW_REYNOLDS As Integer = 3

    ' PressureType: 1 pressure difference, anything else head.
    Private Const PRESSURE_HEAD As Integer = 0
    Private Const PRESSURE_DELTA_P As Integer = 1

    Private Const PI_Renamed As Double = Math.PI

    ' Sizing level (mvarOptimizeFlag).
    Private Const OPT_NONE As Integer = 0
    Private Const OPT_NO_SIZE As Integer = 1
    Private Const OPT_SIZE As Integer = 2
    Private Const OPT_EVENT As Integer = 3

    ' Unit families (index in Units_Mod.UnitFamily); head is a length.
    Private Const UNIT_FAMILY_HEAD As Integer = 0
    Private Const UNIT_FAMILY_AREA As Integer = 1
    Private Const UNIT_FAMILY_VELOCITY As Integer = 3
    Private Const UNIT_FAMILY_VOLUMETRIC_FLOWRATE As Integer = 4
    Private Const UNIT_FAMILY_FLOWRATE As Integer = 5
    Private Const UNIT_FAMILY_PRESSURE As Integer = 6
    Private Const UNIT_FAMILY_DENSITY As Integer = 8
    Private Const UNIT_FAMILY_DELTA_PRESSURE As Integer = 11

End Class
