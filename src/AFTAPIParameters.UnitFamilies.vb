Partial Public Module AFTAPIParameters

    ' Unit family codes returned by the *UnitFamily lookups: the index of the family in
    ' Units_Mod.UnitFamily, or -1 for a value without units.
    Friend Const UNIT_NONE As Integer = -1
    Friend Const UNIT_LENGTH As Integer = 0
    Friend Const UNIT_AREA As Integer = 1
    Friend Const UNIT_VOLUME_STD As Integer = 2
    Friend Const UNIT_MASS_FLOW As Integer = 5
    Friend Const UNIT_PRESSURE_GAUGE As Integer = 6
    Friend Const UNIT_TEMPERATURE_ABS As Integer = 7
    Friend Const UNIT_POWER As Integer = 9
    Friend Const UNIT_PRESSURE_ABS As Integer = 12
    Friend Const UNIT_ENERGY_PER_LENGTH_TIME_TEMP As Integer = 15
    Friend Const UNIT_ENERGY_PER_MASS_TEMP As Integer = 16
    Friend Const UNIT_ENERGY_PER_TIME_AREA_TEMP As Integer = 17
    Friend Const UNIT_VISCOSITY_DYNAMIC As Integer = 19

End Module
