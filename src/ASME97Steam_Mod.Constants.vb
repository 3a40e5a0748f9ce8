Partial Module ASME97Steam_Mod

    ' Property type numbers, as passed to CalcASME97Props and returned by the property routines
    ' (1 pressure, 2 temperature, 3 enthalpy, ... 8 quality).
    Private Const PressureProp As Integer = 1
    Private Const TemperatureProp As Integer = 2
    Private Const EnthalpyProp As Integer = 3
    Private Const DensityProp As Integer = 4
    Private Const VolumeProp As Integer = 5
    Private Const EntropyProp As Integer = 6
    ' The three saturation selectors are the callers' stmcalcPropEnum codes: SteamCalcProp passes
    ' stmcalcSaturatedLiquid (9) for the liquid line, stmcalcSaturatedVapor (10) for the vapor
    ' line (GetSaturationTemperature, UpdateTSatForAxialPoints, the steam limits in
    ' ASME97Steam_Mod.vb) and stmcalcQuality (8) for a given vapor fraction.
    ''' <summary>Saturated liquid (quality 0).</summary>
    Private Const QualityProp As Integer = Fluid_Mod.stmcalcPropEnum.stmcalcSaturatedLiquid
    ''' <summary>Saturated vapor (quality 1).</summary>
    Private Const VaporQualityProp As Integer = Fluid_Mod.stmcalcPropEnum.stmcalcSaturatedVapor
    ''' <summary>Two-phase mixture with a given vapor fraction.</summary>
    Private Const FractionProp As Integer = Fluid_Mod.stmcalcPropEnum.stmcalcQuality

    ' Saturation state (stateSaturation): 0 liquid, 1 vapor, 2 mixture.
    Private Const LiquidState As Integer = 0
    Private Const VaporState As Integer = 1

    ' IAPWS-IF97 regions.
    Private Const RegionOne As Integer = 1
    Private Const RegionTwo As Integer = 2
    Private Const RegionThree As Integer = 3
    Private Const RegionFour As Integer = 4
    Private Const RegionFive As Integer = 5

End Module
