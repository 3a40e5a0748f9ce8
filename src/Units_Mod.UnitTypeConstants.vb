Partial Module Units_Mod

    ''' <summary>
    ''' Indices of the unit families in UnitFamily (see where they are filled), used where a unit
    ''' string is checked against its family. Roughness uses the diameter family and a pressure rise
    ''' the pressure differential family.
    ''' </summary>
    Friend Const UnitTypeLength As Integer = 0
    Friend Const UnitTypeArea As Integer = 1
    Friend Const UnitTypeVolFlow As Integer = 4
    Friend Const UnitTypeMassFlow As Integer = 5
    Friend Const UnitTypePressure As Integer = 6
    Friend Const UnitTypeTemperature As Integer = 7
    Friend Const UnitTypeDensity As Integer = 8
    Friend Const UnitTypePower As Integer = 9
    Friend Const UnitTypeRoughness As Integer = 10
    Friend Const UnitTypePressureRise As Integer = 11
    Friend Const UnitTypeSpecificHeat As Integer = 16
    Friend Const UnitTypeConvCoeff As Integer = 17
    Friend Const UnitTypeViscosity As Integer = 19
    Friend Const UnitTypeEnthalpy As Integer = 21
    Friend Const UnitTypeHeatingRate As Integer = 25

End Module
