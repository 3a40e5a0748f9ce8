' Maps each junction input parameter offered through the API to three facts about it: the
' unit-family code its value is measured in, the .NET type its value takes, and the matching
' member of ComponentData.ChangeParamsEnum. Each junction kind (gas accumulator, general
' component, heat exchanger, liquid accumulator, orifice, pump, relief valve, screen, spray) has
' its own group of functions keyed by its own enum. Within a group, every function is a Select
' Case over the same enum members, so a new member needs a case in each function of its group, or
' that function throws ArgumentOutOfRangeException for it. The IsValidInAppContext functions have
' no per-member logic and return True. The functions hold no state and need no call order.
Option Explicit On 
Option Strict On

Partial Public Module AFTAPIParameters

#Region "Junction API parameters"

#Region "Gas accumulator API parameter"
    ''' <summary>
    ''' Returns the unit-family code for a gas accumulator input. All five volume inputs share
    ''' UNIT_VOLUME_STD, and the height and length share UNIT_LENGTH. The precharge pressure and
    ''' temperature use the absolute families, not gauge. TankDiameter returns the literal 10 rather
    ''' than one of the named unit constants.
    ''' </summary>
    Friend Function APIParamJunctionGasAccumulatorInputUnitFamily(ByVal Parameter As APIParamJunctionGasAccumulatorInput) As Integer
        Select Case Parameter
            Case APIParamJunctionGasAccumulatorInput.InitialGasVolume : Return UNIT_VOLUME_STD
            ' PolyConst has no unit, so it reports UNIT_NONE; the pump group gives its own
            ' PolyConst the same family.
            Case APIParamJunctionGasAccumulatorInput.PolyConst : Return UNIT_NONE

            Case APIParamJunctionGasAccumulatorInput.TankVolume : Return UNIT_VOLUME_STD
            Case APIParamJunctionGasAccumulatorInput.TankHeight : Return UNIT_LENGTH
            Case APIParamJunctionGasAccumulatorInput.TankLength : Return UNIT_LENGTH
            Case APIParamJunctionGasAccumulatorInput.TankDiameter : Return 10
            Case APIParamJunctionGasAccumulatorInput.TankMaxGasVolume : Return UNIT_VOLUME_STD
            Case APIParamJunctionGasAccumulatorInput.TankMinGasVolume : Return UNIT_VOLUME_STD
            ' Precharge pressure is absolute (UNIT_PRESSURE_ABS). The orifice, relief valve and
            ' spray groups below report their pressures as UNIT_PRESSURE_GAUGE, so the family
            ' follows the input, not the quantity alone.
            Case APIParamJunctionGasAccumulatorInput.TankPrechargePressure : Return UNIT_PRESSURE_ABS
            Case APIParamJunctionGasAccumulatorInput.TankPrechargeVolume : Return UNIT_VOLUME_STD
            Case APIParamJunctionGasAccumulatorInput.TankPrechargeTemperature : Return UNIT_TEMPERATURE_ABS

            ' Any value not listed above throws, naming "Parameter" as the argument, instead of
            ' falling back to a default family. This includes an integer cast to the enum.
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Every one of the eleven gas accumulator inputs is a Single, so they share one Case arm. The
    ''' list order differs from the other functions in this group but covers the same eleven
    ''' members.
    ''' </summary>
    Friend Function APIParamJunctionGasAccumulatorInputType(ByVal Parameter As APIParamJunctionGasAccumulatorInput) As Type
        Select Case Parameter
            Case APIParamJunctionGasAccumulatorInput.TankPrechargeVolume, APIParamJunctionGasAccumulatorInput.TankPrechargeTemperature,
                APIParamJunctionGasAccumulatorInput.TankPrechargePressure,
                APIParamJunctionGasAccumulatorInput.PolyConst,
                APIParamJunctionGasAccumulatorInput.TankVolume,
                APIParamJunctionGasAccumulatorInput.TankHeight,
                APIParamJunctionGasAccumulatorInput.TankLength,
                APIParamJunctionGasAccumulatorInput.TankDiameter,
                APIParamJunctionGasAccumulatorInput.TankMaxGasVolume,
                APIParamJunctionGasAccumulatorInput.TankMinGasVolume,
                APIParamJunctionGasAccumulatorInput.InitialGasVolume : Return GetType(Single)
            ' Reached only by an enum value outside the eleven listed, which matches the behavior
            ' of the unit-family function above.
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Translates each gas accumulator API input to its internal change-parameter id, one to one.
    ''' For example, TankPrechargePressure gives prmJctGasAccTankPrechargePress. The internal names
    ''' shorten Pressure, Volume and Temperature, so each pair is written out by hand rather than
    ''' matched by name.
    ''' </summary>
    Friend Function APIParamJunctionGasAccumulatorInputEquivalentInternalId(ByVal Parameter As APIParamJunctionGasAccumulatorInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionGasAccumulatorInput.InitialGasVolume : Return ComponentData.ChangeParamsEnum.prmJctGasAccInitialGas
            Case APIParamJunctionGasAccumulatorInput.PolyConst : Return ComponentData.ChangeParamsEnum.prmJctGasAccPolyConst

            Case APIParamJunctionGasAccumulatorInput.TankVolume : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankVolume
            Case APIParamJunctionGasAccumulatorInput.TankHeight : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankHeight
            Case APIParamJunctionGasAccumulatorInput.TankLength : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankLength
            Case APIParamJunctionGasAccumulatorInput.TankDiameter : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankDiameter
            Case APIParamJunctionGasAccumulatorInput.TankMaxGasVolume : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankMaxGasVolume
            Case APIParamJunctionGasAccumulatorInput.TankMinGasVolume : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankMinGasVolume
            Case APIParamJunctionGasAccumulatorInput.TankPrechargePressure : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankPrechargePress
            Case APIParamJunctionGasAccumulatorInput.TankPrechargeVolume : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankPrechargeVol
            Case APIParamJunctionGasAccumulatorInput.TankPrechargeTemperature : Return ComponentData.ChangeParamsEnum.prmJctGasAccTankPrechargeTemp

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Returns True for every gas accumulator input, so in any context none of them is rejected by
    ''' this check.
    ''' </summary>
    Friend Function APIParamJunctionGasAccumulatorInputIsValidInAppContext(ByVal Parameter As APIParamJunctionGasAccumulatorInput) As Boolean
        Return True
    End Function
#End Region

#Region "General value component API parameters"
    ''' <summary>
    ''' General component inputs: LossValue reports UNIT_NONE, and CdA reports UNIT_AREA, the same
    ''' families the orifice, relief valve, screen and spray groups give their own LossValue and
    ''' CdA.
    ''' </summary>
    Friend Function APIParamJunctionGeneralComponentInputUnitFamily(ByVal Parameter As APIParamJunctionGeneralComponentInput) As Integer
        Select Case Parameter
            Case APIParamJunctionGeneralComponentInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionGeneralComponentInput.CdA : Return UNIT_AREA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Both general component inputs are Single. Any other value falls to Case Else and throws.
    ''' </summary>
    Friend Function APIParamJunctionGeneralComponentInputType(ByVal Parameter As APIParamJunctionGeneralComponentInput) As Type
        Select Case Parameter
            Case APIParamJunctionGeneralComponentInput.LossValue,
                APIParamJunctionGeneralComponentInput.CdA : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Maps the two general component inputs to their prmJctGenComp ids. A member added to the enum
    ''' needs a case here as well as in the two functions above.
    ''' </summary>
    Friend Function APIParamJunctionGeneralComponentInputEquivalentInternalId(ByVal Parameter As APIParamJunctionGeneralComponentInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionGeneralComponentInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctGenCompLossValue
            Case APIParamJunctionGeneralComponentInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctGenCompCdA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Returns True for both general component inputs, whatever the argument.
    ''' </summary>
    Friend Function APIParamJunctionGeneralComponentInputIsValidInAppContext(ByVal Parameter As APIParamJunctionGeneralComponentInput) As Boolean
        Return True
    End Function
#End Region

#Region "Heat exchanger API parameters"
    ''' <summary>
    ''' Heat exchanger inputs span eighteen members. Temperatures use UNIT_TEMPERATURE_ABS, flows
    ''' UNIT_MASS_FLOW, and the three convection and heat-transfer coefficients
    ''' UNIT_ENERGY_PER_TIME_AREA_TEMP. LossValue, DesignFctHT, ReynoldRatioExponent and the two
    ''' String-typed selectors report UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerInputUnitFamily(ByVal Parameter As APIParamJunctionHeatExchangerInput) As Integer
        Select Case Parameter
            Case APIParamJunctionHeatExchangerInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionHeatExchangerInput.HeatRate : Return UNIT_POWER
            Case APIParamJunctionHeatExchangerInput.ControlTemp : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionHeatExchangerInput.SecFlow : Return UNIT_MASS_FLOW
            Case APIParamJunctionHeatExchangerInput.SecTemp : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionHeatExchangerInput.SecSpecHeat : Return UNIT_ENERGY_PER_MASS_TEMP
            Case APIParamJunctionHeatExchangerInput.OverallHTCoef : Return UNIT_ENERGY_PER_TIME_AREA_TEMP
            Case APIParamJunctionHeatExchangerInput.HTArea : Return UNIT_AREA
            Case APIParamJunctionHeatExchangerInput.DesignFctHT : Return UNIT_NONE
            ' ThermalModel is returned as a String by the type function below, so it carries no
            ' physical unit.
            Case APIParamJunctionHeatExchangerInput.ThermalModel : Return UNIT_NONE
            Case APIParamJunctionHeatExchangerInput.SecConvectCoef : Return UNIT_ENERGY_PER_TIME_AREA_TEMP
            ' OverallUCalculationMode is also a String value, which is why it has UNIT_NONE.
            Case APIParamJunctionHeatExchangerInput.OverallUCalculationMode : Return UNIT_NONE
            ' ConductionCoefficient is the only input in this group whose family has a length term
            ' (UNIT_ENERGY_PER_LENGTH_TIME_TEMP). It is paired with EffectiveConductiveLength in
            ' UNIT_LENGTH.
            Case APIParamJunctionHeatExchangerInput.ConductionCoefficient : Return UNIT_ENERGY_PER_LENGTH_TIME_TEMP
            Case APIParamJunctionHeatExchangerInput.EffectiveConductiveLength : Return UNIT_LENGTH
            Case APIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient : Return UNIT_ENERGY_PER_TIME_AREA_TEMP
            Case APIParamJunctionHeatExchangerInput.ReferenceMassFlow : Return UNIT_MASS_FLOW
            Case APIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity : Return UNIT_VISCOSITY_DYNAMIC
            Case APIParamJunctionHeatExchangerInput.ReynoldRatioExponent : Return UNIT_NONE

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Unlike the other groups, each heat exchanger input has its own arm, though sixteen of the
    ''' eighteen return Single. Traced through all three functions, ThermalModel gives UNIT_NONE,
    ''' String and prmJctHEXThermalModel, while HeatRate gives UNIT_POWER, Single and
    ''' prmJctHEXHeatRate.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerInputType(ByVal Parameter As APIParamJunctionHeatExchangerInput) As Type
        Select Case Parameter
            Case APIParamJunctionHeatExchangerInput.LossValue : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.HeatRate : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.ControlTemp : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.SecFlow : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.SecTemp : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.SecSpecHeat : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.OverallHTCoef : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.HTArea : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.DesignFctHT : Return GetType(Single)
            ' One of exactly two String inputs in this group; the other is
            ' OverallUCalculationMode.
            Case APIParamJunctionHeatExchangerInput.ThermalModel : Return GetType(String)
            Case APIParamJunctionHeatExchangerInput.SecConvectCoef : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.OverallUCalculationMode : Return GetType(String)
            Case APIParamJunctionHeatExchangerInput.ConductionCoefficient : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.EffectiveConductiveLength : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.ReferenceMassFlow : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity : Return GetType(Single)
            Case APIParamJunctionHeatExchangerInput.ReynoldRatioExponent : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' One-to-one mapping to prmJctHEX ids. Some internal names differ from the API names:
    ''' ReferenceConvectionCoefficient maps to prmJctHEXReferenceConvectionCoef, and
    ''' ReynoldRatioExponent maps to prmJctHEXReynoldsRatioExponent. Check the right-hand name when
    ''' adding cases.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerInputEquivalentInternalId(ByVal Parameter As APIParamJunctionHeatExchangerInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionHeatExchangerInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctHEXLossValue
            Case APIParamJunctionHeatExchangerInput.HeatRate : Return ComponentData.ChangeParamsEnum.prmJctHEXHeatRate
            Case APIParamJunctionHeatExchangerInput.ControlTemp : Return ComponentData.ChangeParamsEnum.prmJctHEXControlTemp
            Case APIParamJunctionHeatExchangerInput.SecFlow : Return ComponentData.ChangeParamsEnum.prmJctHEXSecFlow
            Case APIParamJunctionHeatExchangerInput.SecTemp : Return ComponentData.ChangeParamsEnum.prmJctHEXSecTemp
            Case APIParamJunctionHeatExchangerInput.SecSpecHeat : Return ComponentData.ChangeParamsEnum.prmJctHEXSecSpecHeat
            Case APIParamJunctionHeatExchangerInput.OverallHTCoef : Return ComponentData.ChangeParamsEnum.prmJctHEXOverallHTCoef
            Case APIParamJunctionHeatExchangerInput.HTArea : Return ComponentData.ChangeParamsEnum.prmJctHEXHTArea
            Case APIParamJunctionHeatExchangerInput.DesignFctHT : Return ComponentData.ChangeParamsEnum.prmJctHEXDesignFctHT
            Case APIParamJunctionHeatExchangerInput.ThermalModel : Return ComponentData.ChangeParamsEnum.prmJctHEXThermalModel
            Case APIParamJunctionHeatExchangerInput.SecConvectCoef : Return ComponentData.ChangeParamsEnum.prmJctHEXSecConvectCoef
            Case APIParamJunctionHeatExchangerInput.OverallUCalculationMode : Return ComponentData.ChangeParamsEnum.prmJctHEXOverallUCalculationMode
            Case APIParamJunctionHeatExchangerInput.ConductionCoefficient : Return ComponentData.ChangeParamsEnum.prmJctHEXConductionCoefficient
            Case APIParamJunctionHeatExchangerInput.EffectiveConductiveLength : Return ComponentData.ChangeParamsEnum.prmJctHEXEffectiveConductiveLength
            Case APIParamJunctionHeatExchangerInput.ReferenceConvectionCoefficient : Return ComponentData.ChangeParamsEnum.prmJctHEXReferenceConvectionCoef
            Case APIParamJunctionHeatExchangerInput.ReferenceMassFlow : Return ComponentData.ChangeParamsEnum.prmJctHEXReferenceMassFlow
            Case APIParamJunctionHeatExchangerInput.ReferenceDynamicViscosity : Return ComponentData.ChangeParamsEnum.prmJctHEXReferenceDynamicViscosity
            Case APIParamJunctionHeatExchangerInput.ReynoldRatioExponent : Return ComponentData.ChangeParamsEnum.prmJctHEXReynoldsRatioExponent

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Returns True for all heat exchanger inputs, with no per-member check.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerInputIsValidInAppContext(ByVal Parameter As APIParamJunctionHeatExchangerInput) As Boolean
        Return True
    End Function
#End Region

#Region "Liquid accumulator API parameter"
    ''' <summary>
    ''' Liquid accumulator inputs: InitialVolume uses UNIT_VOLUME_STD, like the gas accumulator
    ''' volumes, and Elasticity is reported in the absolute pressure family.
    ''' </summary>
    Friend Function APIParamJunctionLiquidAccumulatorInputUnitFamily(ByVal Parameter As APIParamJunctionLiquidAccumulatorInput) As Integer
        Select Case Parameter
            Case APIParamJunctionLiquidAccumulatorInput.InitialVolume : Return UNIT_VOLUME_STD
            Case APIParamJunctionLiquidAccumulatorInput.Elasticity : Return UNIT_PRESSURE_ABS

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Both liquid accumulator inputs are Single, so any other value throws.
    ''' </summary>
    Friend Function APIParamJunctionLiquidAccumulatorInputType(ByVal Parameter As APIParamJunctionLiquidAccumulatorInput) As Type
        Select Case Parameter
            Case APIParamJunctionLiquidAccumulatorInput.InitialVolume,
                APIParamJunctionLiquidAccumulatorInput.Elasticity : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Maps InitialVolume and Elasticity to their prmJctLiquidAcc ids. Unlike the other groups, it
    ''' has no blank line before Case Else, but the behavior is the same.
    ''' </summary>
    Friend Function APIParamJunctionLiquidAccumulatorInputEquivalentInternalId(ByVal Parameter As APIParamJunctionLiquidAccumulatorInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionLiquidAccumulatorInput.InitialVolume : Return ComponentData.ChangeParamsEnum.prmJctLiquidAccInitialVolume
            Case APIParamJunctionLiquidAccumulatorInput.Elasticity : Return ComponentData.ChangeParamsEnum.prmJctLiquidAccElasticity
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Returns True for both liquid accumulator inputs.
    ''' </summary>
    Friend Function APIParamJunctionLiquidAccumulatorInputIsValidInAppContext(ByVal Parameter As APIParamJunctionLiquidAccumulatorInput) As Boolean
        Return True
    End Function
#End Region

#Region "Orifice API parameters"
    ''' <summary>
    ''' Orifice inputs: BackPressure is gauge and BackTemperature is absolute. AreaOrDiameter and
    ''' CdA both report UNIT_AREA, and LossValue reports UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionOrificeInputUnitFamily(ByVal Parameter As APIParamJunctionOrificeInput) As Integer
        Select Case Parameter
            Case APIParamJunctionOrificeInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionOrificeInput.BackPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionOrificeInput.BackTemperature : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionOrificeInput.AreaOrDiameter : Return UNIT_AREA
            Case APIParamJunctionOrificeInput.CdA : Return UNIT_AREA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' All five orifice inputs are Single, so they share one arm.
    ''' </summary>
    Friend Function APIParamJunctionOrificeInputType(ByVal Parameter As APIParamJunctionOrificeInput) As Type
        Select Case Parameter
            Case APIParamJunctionOrificeInput.LossValue,
                APIParamJunctionOrificeInput.BackPressure,
                APIParamJunctionOrificeInput.BackTemperature,
                APIParamJunctionOrificeInput.AreaOrDiameter,
                APIParamJunctionOrificeInput.CdA : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Maps the five orifice inputs to prmJctOrifice ids. BackPressure and BackTemperature map to
    ''' the shortened names prmJctOrificeBackPres and prmJctOrificeBackTemp.
    ''' </summary>
    Friend Function APIParamJunctionOrificeInputEquivalentInternalId(ByVal Parameter As APIParamJunctionOrificeInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionOrificeInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctOrificeLossValue
            Case APIParamJunctionOrificeInput.BackPressure : Return ComponentData.ChangeParamsEnum.prmJctOrificeBackPres
            Case APIParamJunctionOrificeInput.BackTemperature : Return ComponentData.ChangeParamsEnum.prmJctOrificeBackTemp
            Case APIParamJunctionOrificeInput.AreaOrDiameter : Return ComponentData.ChangeParamsEnum.prmJctOrificeAreaOrDiameter
            Case APIParamJunctionOrificeInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctOrificeCdA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Returns True for every orifice input.
    ''' </summary>
    Friend Function APIParamJunctionOrificeInputIsValidInAppContext(ByVal Parameter As APIParamJunctionOrificeInput) As Boolean
        Return True
    End Function
#End Region

#Region "Pump API parameters"

    ''' <summary>
    ''' Pump inputs cover fifteen members. Most report UNIT_NONE; LiquidDepth uses UNIT_LENGTH,
    ''' SuctionTeperature uses UNIT_TEMPERATURE_ABS, and the three listed pressure-family entries
    ''' are gauge.
    ''' </summary>
    Friend Function APIParamJunctionPumpInputUnitFamily(ByVal Parameter As APIParamJunctionPumpInput) As Integer
        Select Case Parameter
            Case APIParamJunctionPumpInput.Speed : Return UNIT_NONE
            Case APIParamJunctionPumpInput.Flow : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionPumpInput.ControlPoint : Return UNIT_NONE
            Case APIParamJunctionPumpInput.SpeedRPM : Return UNIT_NONE
            ' ChkVlvVelToClose returns the literal 3 rather than a named unit constant.
            Case APIParamJunctionPumpInput.ChkVlvVelToClose : Return 3
            Case APIParamJunctionPumpInput.ChkVlvDeltaHeadReopen : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionPumpInput.SubmergedSuctionPress : Return UNIT_NONE
            Case APIParamJunctionPumpInput.ImpellerRatioPct : Return UNIT_NONE
            Case APIParamJunctionPumpInput.PDNumHeads : Return UNIT_NONE
            Case APIParamJunctionPumpInput.PDOperatingSpeed : Return UNIT_NONE
            Case APIParamJunctionPumpInput.NominalEff : Return UNIT_NONE
            Case APIParamJunctionPumpInput.SurfacePressureHGL : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionPumpInput.LiquidDepth : Return UNIT_LENGTH
            Case APIParamJunctionPumpInput.SuctionTeperature : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionPumpInput.PolyConst : Return UNIT_NONE

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    Friend Function APIParamJunctionPumpInputType(ByVal Parameter As APIParamJunctionPumpInput) As Type
        Select Case Parameter
            ' Fourteen of the fifteen pump inputs are Single and share this arm. PDNumHeads is
            ' left out here because it has its own arm below.
            Case APIParamJunctionPumpInput.Flow,
                APIParamJunctionPumpInput.ControlPoint,
                APIParamJunctionPumpInput.Speed,
                APIParamJunctionPumpInput.SpeedRPM,
                APIParamJunctionPumpInput.ChkVlvVelToClose,
                APIParamJunctionPumpInput.ChkVlvDeltaHeadReopen,
                APIParamJunctionPumpInput.SubmergedSuctionPress,
                APIParamJunctionPumpInput.ImpellerRatioPct,
                APIParamJunctionPumpInput.PDOperatingSpeed,
                APIParamJunctionPumpInput.NominalEff,
                APIParamJunctionPumpInput.SurfacePressureHGL,
                APIParamJunctionPumpInput.LiquidDepth,
                APIParamJunctionPumpInput.SuctionTeperature,
                APIParamJunctionPumpInput.PolyConst : Return GetType(Single)
            ' PDNumHeads is the only Integer input in the whole module. Traced through its group,
            ' it gives UNIT_NONE, Integer and prmJctPumpPDNumHeads, so a caller converting values
            ' by the returned type must handle Integer as well as Single and String.
            Case APIParamJunctionPumpInput.PDNumHeads : Return GetType(Integer)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' One-to-one mapping of the fifteen pump inputs to prmJctPump ids, with each internal name
    ''' matching the API member name after the prefix.
    ''' </summary>
    Friend Function APIParamJunctionPumpInputEquivalentInternalId(ByVal Parameter As APIParamJunctionPumpInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionPumpInput.Speed : Return ComponentData.ChangeParamsEnum.prmJctPumpSpeed
            Case APIParamJunctionPumpInput.Flow : Return ComponentData.ChangeParamsEnum.prmJctPumpFlow
            Case APIParamJunctionPumpInput.ControlPoint : Return ComponentData.ChangeParamsEnum.prmJctPumpControlPoint
            Case APIParamJunctionPumpInput.SpeedRPM : Return ComponentData.ChangeParamsEnum.prmJctPumpSpeedRPM
            Case APIParamJunctionPumpInput.ChkVlvVelToClose : Return ComponentData.ChangeParamsEnum.prmJctPumpChkVlvVelToClose
            Case APIParamJunctionPumpInput.ChkVlvDeltaHeadReopen : Return ComponentData.ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen
            Case APIParamJunctionPumpInput.SubmergedSuctionPress : Return ComponentData.ChangeParamsEnum.prmJctPumpSubmergedSuctionPress
            Case APIParamJunctionPumpInput.ImpellerRatioPct : Return ComponentData.ChangeParamsEnum.prmJctPumpImpellerRatioPct
            Case APIParamJunctionPumpInput.PDNumHeads : Return ComponentData.ChangeParamsEnum.prmJctPumpPDNumHeads
            Case APIParamJunctionPumpInput.PDOperatingSpeed : Return ComponentData.ChangeParamsEnum.prmJctPumpPDOperatingSpeed
            Case APIParamJunctionPumpInput.NominalEff : Return ComponentData.ChangeParamsEnum.prmJctPumpNominalEff
            Case APIParamJunctionPumpInput.SurfacePressureHGL : Return ComponentData.ChangeParamsEnum.prmJctPumpSurfacePressureHGL
            Case APIParamJunctionPumpInput.LiquidDepth : Return ComponentData.ChangeParamsEnum.prmJctPumpLiquidDepth
            Case APIParamJunctionPumpInput.SuctionTeperature : Return ComponentData.ChangeParamsEnum.prmJctPumpSuctionTeperature
            Case APIParamJunctionPumpInput.PolyConst : Return ComponentData.ChangeParamsEnum.prmJctPumpPolyConst

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Returns True for all pump inputs.
    ''' </summary>
    Friend Function APIParamJunctionPumpInputIsValidInAppContext(ByVal Parameter As APIParamJunctionPumpInput) As Boolean
        Return True
    End Function
#End Region

#Region "Relief valve API parameters"
    ''' <summary>
    ''' Relief valve inputs: all six pressure inputs (set, back, blowdown, over, remote high and
    ''' remote low) are gauge. ExitTemperature is absolute, CdA uses UNIT_AREA, and LossValue and Xt
    ''' report UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionReliefValveInputUnitFamily(ByVal Parameter As APIParamJunctionReliefValveInput) As Integer
        Select Case Parameter
            Case APIParamJunctionReliefValveInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionReliefValveInput.SetPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.BackPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.Xt : Return UNIT_NONE
            Case APIParamJunctionReliefValveInput.CdA : Return UNIT_AREA
            Case APIParamJunctionReliefValveInput.BlowdownPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.OverPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.RemoteHighPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.RemoteLowPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionReliefValveInput.ExitTemperature : Return UNIT_TEMPERATURE_ABS

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' All ten relief valve inputs are Single in one arm. A value outside these ten throws.
    ''' </summary>
    Friend Function APIParamJunctionReliefValveInputType(ByVal Parameter As APIParamJunctionReliefValveInput) As Type
        Select Case Parameter
            Case APIParamJunctionReliefValveInput.LossValue,
                APIParamJunctionReliefValveInput.SetPressure,
                APIParamJunctionReliefValveInput.BackPressure,
                APIParamJunctionReliefValveInput.Xt,
                APIParamJunctionReliefValveInput.CdA,
                APIParamJunctionReliefValveInput.BlowdownPressure,
                APIParamJunctionReliefValveInput.OverPressure,
                APIParamJunctionReliefValveInput.RemoteHighPressure,
                APIParamJunctionReliefValveInput.RemoteLowPressure,
                APIParamJunctionReliefValveInput.ExitTemperature : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Maps the ten relief valve inputs to prmJctReliefVlv ids, where pressure names end in Pres
    ''' and ExitTemperature becomes prmJctReliefVlvExitTemp.
    ''' </summary>
    Friend Function APIParamJunctionReliefValveInputEquivalentInternalId(ByVal Parameter As APIParamJunctionReliefValveInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionReliefValveInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvLossValue
            Case APIParamJunctionReliefValveInput.SetPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvSetPres
            Case APIParamJunctionReliefValveInput.BackPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvBackPres
            Case APIParamJunctionReliefValveInput.Xt : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvXt
            Case APIParamJunctionReliefValveInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvCdA
            Case APIParamJunctionReliefValveInput.BlowdownPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvBlowdownPres
            Case APIParamJunctionReliefValveInput.OverPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvOverPres
            Case APIParamJunctionReliefValveInput.RemoteHighPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvRemoteHighPres
            Case APIParamJunctionReliefValveInput.RemoteLowPressure : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvRemoteLowPres
            Case APIParamJunctionReliefValveInput.ExitTemperature : Return ComponentData.ChangeParamsEnum.prmJctReliefVlvExitTemp

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Returns True for every relief valve input.
    ''' </summary>
    Friend Function APIParamJunctionReliefValveInputIsValidInAppContext(ByVal Parameter As APIParamJunctionReliefValveInput) As Boolean
        Return True
    End Function

#End Region

#Region "Screen API parameters"
    ''' <summary>
    ''' Screen inputs mirror the general component group: LossValue reports UNIT_NONE and CdA
    ''' reports UNIT_AREA.
    ''' </summary>
    Friend Function APIParamJunctionScreenInputUnitFamily(ByVal Parameter As APIParamJunctionScreenInput) As Integer
        Select Case Parameter
            Case APIParamJunctionScreenInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionScreenInput.CdA : Return UNIT_AREA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select

    End Function

    ''' <summary>
    ''' Both screen inputs are Single.
    ''' </summary>
    Friend Function APIParamJunctionScreenInputType(ByVal Parameter As APIParamJunctionScreenInput) As Type
        Select Case Parameter
            Case APIParamJunctionScreenInput.LossValue,
                APIParamJunctionScreenInput.CdA : Return GetType(Single)

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Maps LossValue and CdA to the prmJctScreen ids. A screen input is never mapped to a general
    ''' component id, even though the members have the same names.
    ''' </summary>
    Friend Function APIParamJunctionScreenInputEquivalentInternalId(ByVal Parameter As APIParamJunctionScreenInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionScreenInput.LossValue : Return ComponentData.ChangeParamsEnum.prmJctScreenLossValue
            Case APIParamJunctionScreenInput.CdA : Return ComponentData.ChangeParamsEnum.prmJctScreenCdA

            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

    ''' <summary>
    ''' Returns True for both screen inputs.
    ''' </summary>
    Friend Function APIParamJunctionScreenInputIsValidInAppContext(ByVal Parameter As APIParamJunctionScreenInput) As Boolean
        Return True
    End Function
#End Region

#Region "Spray API parameters"
    ''' <summary>
    ''' Spray inputs cover nine members. FlowArea and CdA use UNIT_AREA, ExitPressure is gauge,
    ''' ExitTemperature is absolute, and NumHoles, Geometry, ExitType, LossType and LossValue report
    ''' UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionSprayInputUnitFamily(ByVal Parameter As APIParamJunctionSprayInput) As Integer
        Select Case Parameter
            Case APIParamJunctionSprayInput.LossValue : Return UNIT_NONE
            Case APIParamJunctionSprayInput.FlowArea : Return UNIT_AREA
            Case APIParamJunctionSprayInput.NumHoles : Return UNIT_NONE
            Case APIParamJunctionSprayInput.ExitPressure : Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionSprayInput.ExitTemperature : Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionSprayInput.CdA : Return UNIT_AREA
            Case APIParamJunctionSprayInput.Geometry : Return UNIT_NONE
            Case APIParamJunctionSprayInput.ExitType : Return UNIT_NONE
            Case APIParamJunctionSprayInput.LossType : Return UNIT_NONE
            ' As in every other group, a spray value with no case throws
            ' ArgumentOutOfRangeException naming "Parameter".
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")

        End Select
    End Function

#End Region

#End Region

End Module
