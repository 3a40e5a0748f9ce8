' Translates public junction output selectors for heat exchangers, pumps, tanks and valves into
' members of the matching internal summary enums. For pumps, tanks and valves it also reports the
' .NET type that a value of each output carries. Every function is a stateless Select Case over
' one enum, so calls can be made in any order and repeated freely. For pumps, tanks and valves the
' type function and the id function cover exactly the same selectors, so a selector accepted by
' one is accepted by the other. A selector with no Case falls into Case Else and raises
' NotImplementedException instead of getting a default.
Imports MatLibArrow11

Partial Public Module AFTAPIParameters

#Region "Junction Parameters: Equipment Parameters: Shared"


#Region "Junction Parameters: Equipment Parameters: HeatExchanger"

    ''' <summary>
    ''' Pairs each heat exchanger output selector with one hexsumOutputEnum member by name, not by
    ''' underlying value, so the two enums' numbers need not line up. Most targets just add the
    ''' hexsum prefix to the selector's name, but a few are renamed, so the target can't always be
    ''' worked out from the selector name alone.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerOutputEquivalentInternalId(ByVal Parameter As APIParamJunctionHeatExchangerOutput) As hexsumOutputEnum
        ' Each selector appears in exactly one Case, so the order of the Cases has no effect on
        ' the result.
        Select Case Parameter
            Case APIParamJunctionHeatExchangerOutput.VolumeFlow
                Return hexsumOutputEnum.hexsumVolumeFlow
            Case APIParamJunctionHeatExchangerOutput.MassFlow
                Return hexsumOutputEnum.hexsumMassFlow
            Case APIParamJunctionHeatExchangerOutput.DP
                Return hexsumOutputEnum.hexsumDP
            Case APIParamJunctionHeatExchangerOutput.DH
                Return hexsumOutputEnum.hexsumDH
            ' DToLoss here and DTLoss further down are separate selectors with separate targets;
            ' editing one in place of the other would quietly return a different internal member.
            Case APIParamJunctionHeatExchangerOutput.DToLoss
                Return hexsumOutputEnum.hexsumDToLoss
            Case APIParamJunctionHeatExchangerOutput.TOut
                Return hexsumOutputEnum.hexsumTOut
            Case APIParamJunctionHeatExchangerOutput.HeatRateIn
                Return hexsumOutputEnum.hexsumHeatRateIn
            Case APIParamJunctionHeatExchangerOutput.Name
                Return hexsumOutputEnum.hexsumName
            Case APIParamJunctionHeatExchangerOutput.TubeVel
                Return hexsumOutputEnum.hexsumTubeVel
            Case APIParamJunctionHeatExchangerOutput.SecondFluidOutTemp
                Return hexsumOutputEnum.hexsumSecondFluidOutTemp
            Case APIParamJunctionHeatExchangerOutput.VolumeFlowAcc
                Return hexsumOutputEnum.hexsumVolumeFlowAcc
            Case APIParamJunctionHeatExchangerOutput.MassFlowAcc
                Return hexsumOutputEnum.hexsumMassFlowAcc
            Case APIParamJunctionHeatExchangerOutput.EnergyAcc
                Return hexsumOutputEnum.hexsumEnergyAcc
            Case APIParamJunctionHeatExchangerOutput.TIn
                Return hexsumOutputEnum.hexsumTIn
            Case APIParamJunctionHeatExchangerOutput.SecondFluidInTemp
                Return hexsumOutputEnum.hexsumSecondFluidInTemp
            Case APIParamJunctionHeatExchangerOutput.ThermalLink
                Return hexsumOutputEnum.hexsumThermalLink
            Case APIParamJunctionHeatExchangerOutput.LMTD
                Return hexsumOutputEnum.hexsumLMTD
            Case APIParamJunctionHeatExchangerOutput.Type
                Return hexsumOutputEnum.hexsumType
            Case APIParamJunctionHeatExchangerOutput.DPo
                Return hexsumOutputEnum.hexsumDPo
            Case APIParamJunctionHeatExchangerOutput.DTLoss
                Return hexsumOutputEnum.hexsumDTLoss
            Case APIParamJunctionHeatExchangerOutput.ToOut
                Return hexsumOutputEnum.hexsumToOut
            Case APIParamJunctionHeatExchangerOutput.ToIn
                Return hexsumOutputEnum.hexsumToIn
            ' A renamed pair: OverallU maps to the shorter hexsumU, not to a member with the same
            ' suffix.
            Case APIParamJunctionHeatExchangerOutput.OverallU
                Return hexsumOutputEnum.hexsumU
            ' Both convection coefficient selectors use the abbreviation Coeff, but their targets
            ' spell the word out as Coefficient.
            Case APIParamJunctionHeatExchangerOutput.PrimaryConvectionCoeff
                Return hexsumOutputEnum.hexsumPrimaryConvectionCoefficient
            Case APIParamJunctionHeatExchangerOutput.SecondaryConvectionCoeff
                Return hexsumOutputEnum.hexsumSecondaryConvectionCoefficient
            ' Reached by any value not listed above, including an integer cast to the enum that
            ' matches no member; the exception goes to the caller.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region
#Region "Junction Parameters: Equipment Parameters: Pump"

    ''' <summary>
    ''' Returns the System.Type for a pump output by grouping selectors into three result kinds
    ''' rather than mapping each one alone. Pump is the only equipment here with an Integer output.
    ''' A new pump selector needs a Case both here and in
    ''' APIParamJunctionPumpOutputEquivalentInternalId, or one of the two calls will throw.
    ''' </summary>
    Friend Function APIParamJunctionPumpOutputType(ByVal Parameter As APIParamJunctionPumpOutput) As Type
        Select Case Parameter
            ' These four are the only pump selectors reported as text; for example, Model returns
            ' GetType(String).
            Case APIParamJunctionPumpOutput.Name, APIParamJunctionPumpOutput.ImpellerInfo, APIParamJunctionPumpOutput.Model, APIParamJunctionPumpOutput.SteadyCurveType
                Return GetType(String)
            ' This multi-line Case holds all fifty numeric pump selectors, and every one is
            ' reported as Single. That includes the Acc members, the lower and upper AOR and POR
            ' pairs and the RF group, so a caller can't tell them apart by type.
            Case APIParamJunctionPumpOutput.VolumeFlow, APIParamJunctionPumpOutput.MassFlow, APIParamJunctionPumpOutput.DP,
                APIParamJunctionPumpOutput.DH, APIParamJunctionPumpOutput.OverallEff, APIParamJunctionPumpOutput.Speed, APIParamJunctionPumpOutput.OverallPower,
                APIParamJunctionPumpOutput.BEP, APIParamJunctionPumpOutput.PctBEP, APIParamJunctionPumpOutput.NPSHA, APIParamJunctionPumpOutput.NPSHR, APIParamJunctionPumpOutput.CH,
                APIParamJunctionPumpOutput.CQ, APIParamJunctionPumpOutput.CE, APIParamJunctionPumpOutput.IdealPower, APIParamJunctionPumpOutput.ShaftPower,
                APIParamJunctionPumpOutput.MotorPower, APIParamJunctionPumpOutput.PumpEff, APIParamJunctionPumpOutput.MotorEff, APIParamJunctionPumpOutput.VFDEff,
                APIParamJunctionPumpOutput.VolumeFlowAcc, APIParamJunctionPumpOutput.MassFlowAcc, APIParamJunctionPumpOutput.OverallPowerAcc,
                APIParamJunctionPumpOutput.IdealPowerAcc, APIParamJunctionPumpOutput.ShaftPowerAcc, APIParamJunctionPumpOutput.MotorPowerAcc,
                APIParamJunctionPumpOutput.NPSHMarginAbsolute, APIParamJunctionPumpOutput.DPo, APIParamJunctionPumpOutput.CompRatio,
                APIParamJunctionPumpOutput.BEPMass, APIParamJunctionPumpOutput.Poly, APIParamJunctionPumpOutput.EnergyCost,
                APIParamJunctionPumpOutput.NPSHMarginRatio, APIParamJunctionPumpOutput.RFr, APIParamJunctionPumpOutput.RFq,
                APIParamJunctionPumpOutput.RFd, APIParamJunctionPumpOutput.RFt, APIParamJunctionPumpOutput.PStaticIn, APIParamJunctionPumpOutput.PStaticOut,
                APIParamJunctionPumpOutput.PStagIn, APIParamJunctionPumpOutput.PStagOut, APIParamJunctionPumpOutput.PDAccHead,
                APIParamJunctionPumpOutput.AORLower, APIParamJunctionPumpOutput.AORUpper, APIParamJunctionPumpOutput.PORLower,
                APIParamJunctionPumpOutput.PORUpper, APIParamJunctionPumpOutput.RhoInlet, APIParamJunctionPumpOutput.SpeedRPM,
                APIParamJunctionPumpOutput.CorrectedSpeed, APIParamJunctionPumpOutput.CorrectedMassFlow
                Return GetType(Single)
            ' NumPumps is the only selector in this module reported as Integer; for example, it
            ' returns GetType(Integer) while Speed, just above, returns GetType(Single).
            Case APIParamJunctionPumpOutput.NumPumps
                Return GetType(Integer)
            ' Any pump selector outside the three groups above ends here, so adding an enum member
            ' without classifying it makes this call throw.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Maps each pump output selector onto the pumpsumOutputEnum member whose name is the pumpsum
    ''' prefix plus the same suffix. For example, PctBEP becomes pumpsumPctBEP and NumPumps becomes
    ''' pumpsumNumPumps. Because the mapping goes name by name, the two enums can list their members
    ''' in different orders.
    ''' </summary>
    Friend Function APIParamJunctionPumpOutputEquivalentInternalId(ByVal Parameter As APIParamJunctionPumpOutput) As pumpsumOutputEnum
        Select Case Parameter
            Case APIParamJunctionPumpOutput.VolumeFlow
                Return pumpsumOutputEnum.pumpsumVolumeFlow
            Case APIParamJunctionPumpOutput.MassFlow
                Return pumpsumOutputEnum.pumpsumMassFlow
            Case APIParamJunctionPumpOutput.DP
                Return pumpsumOutputEnum.pumpsumDP
            Case APIParamJunctionPumpOutput.DH
                Return pumpsumOutputEnum.pumpsumDH
            Case APIParamJunctionPumpOutput.OverallEff
                Return pumpsumOutputEnum.pumpsumOverallEff
            Case APIParamJunctionPumpOutput.Speed
                Return pumpsumOutputEnum.pumpsumSpeed
            Case APIParamJunctionPumpOutput.OverallPower
                Return pumpsumOutputEnum.pumpsumOverallPower
            Case APIParamJunctionPumpOutput.BEP
                Return pumpsumOutputEnum.pumpsumBEP
            Case APIParamJunctionPumpOutput.PctBEP
                Return pumpsumOutputEnum.pumpsumPctBEP
            Case APIParamJunctionPumpOutput.NPSHA
                Return pumpsumOutputEnum.pumpsumNPSHA
            Case APIParamJunctionPumpOutput.NPSHR
                Return pumpsumOutputEnum.pumpsumNPSHR
            Case APIParamJunctionPumpOutput.CH
                Return pumpsumOutputEnum.pumpsumCH
            Case APIParamJunctionPumpOutput.CQ
                Return pumpsumOutputEnum.pumpsumCQ
            Case APIParamJunctionPumpOutput.CE
                Return pumpsumOutputEnum.pumpsumCE
            ' Name sits among the numeric selectors here, while the type function puts it in the
            ' String group; a Case's position in this function says nothing about the value's
            ' type.
            Case APIParamJunctionPumpOutput.Name
                Return pumpsumOutputEnum.pumpsumName
            Case APIParamJunctionPumpOutput.IdealPower
                Return pumpsumOutputEnum.pumpsumIdealPower
            Case APIParamJunctionPumpOutput.ShaftPower
                Return pumpsumOutputEnum.pumpsumShaftPower
            Case APIParamJunctionPumpOutput.MotorPower
                Return pumpsumOutputEnum.pumpsumMotorPower
            Case APIParamJunctionPumpOutput.PumpEff
                Return pumpsumOutputEnum.pumpsumPumpEff
            Case APIParamJunctionPumpOutput.MotorEff
                Return pumpsumOutputEnum.pumpsumMotorEff
            Case APIParamJunctionPumpOutput.VFDEff
                Return pumpsumOutputEnum.pumpsumVFDEff
            ' Each Acc selector maps to its own internal member, kept apart from the plain
            ' VolumeFlow and MassFlow targets above.
            Case APIParamJunctionPumpOutput.VolumeFlowAcc
                Return pumpsumOutputEnum.pumpsumVolumeFlowAcc
            Case APIParamJunctionPumpOutput.MassFlowAcc
                Return pumpsumOutputEnum.pumpsumMassFlowAcc
            Case APIParamJunctionPumpOutput.OverallPowerAcc
                Return pumpsumOutputEnum.pumpsumOverallPowerAcc
            Case APIParamJunctionPumpOutput.IdealPowerAcc
                Return pumpsumOutputEnum.pumpsumIdealPowerAcc
            Case APIParamJunctionPumpOutput.ShaftPowerAcc
                Return pumpsumOutputEnum.pumpsumShaftPowerAcc
            Case APIParamJunctionPumpOutput.MotorPowerAcc
                Return pumpsumOutputEnum.pumpsumMotorPowerAcc
            Case APIParamJunctionPumpOutput.NPSHMarginAbsolute
                Return pumpsumOutputEnum.pumpsumNPSHMarginAbsolute
            Case APIParamJunctionPumpOutput.NumPumps
                Return pumpsumOutputEnum.pumpsumNumPumps
            Case APIParamJunctionPumpOutput.ImpellerInfo
                Return pumpsumOutputEnum.pumpsumImpellerInfo
            Case APIParamJunctionPumpOutput.Model
                Return pumpsumOutputEnum.pumpsumModel
            Case APIParamJunctionPumpOutput.DPo
                Return pumpsumOutputEnum.pumpsumDPo
            Case APIParamJunctionPumpOutput.CompRatio
                Return pumpsumOutputEnum.pumpsumCompRatio
            Case APIParamJunctionPumpOutput.BEPMass
                Return pumpsumOutputEnum.pumpsumBEPMass
            Case APIParamJunctionPumpOutput.Poly
                Return pumpsumOutputEnum.pumpsumPoly
            Case APIParamJunctionPumpOutput.EnergyCost
                Return pumpsumOutputEnum.pumpsumEnergyCost
            Case APIParamJunctionPumpOutput.NPSHMarginRatio
                Return pumpsumOutputEnum.pumpsumNPSHMarginRatio
            ' The four RF selectors map one-to-one onto four separate members; none of them shares
            ' a target with another.
            Case APIParamJunctionPumpOutput.RFr
                Return pumpsumOutputEnum.pumpsumRFr
            Case APIParamJunctionPumpOutput.RFq
                Return pumpsumOutputEnum.pumpsumRFq
            Case APIParamJunctionPumpOutput.RFd
                Return pumpsumOutputEnum.pumpsumRFd
            Case APIParamJunctionPumpOutput.RFt
                Return pumpsumOutputEnum.pumpsumRFt
            Case APIParamJunctionPumpOutput.PStaticIn
                Return pumpsumOutputEnum.pumpsumPStaticIn
            Case APIParamJunctionPumpOutput.PStaticOut
                Return pumpsumOutputEnum.pumpsumPStaticOut
            Case APIParamJunctionPumpOutput.PStagIn
                Return pumpsumOutputEnum.pumpsumPStagIn
            Case APIParamJunctionPumpOutput.PStagOut
                Return pumpsumOutputEnum.pumpsumPStagOut
            ' SteadyCurveType maps like the numeric selectors, but the type function reports it as
            ' String.
            Case APIParamJunctionPumpOutput.SteadyCurveType
                Return pumpsumOutputEnum.pumpsumSteadyCurveType
            Case APIParamJunctionPumpOutput.PDAccHead
                Return pumpsumOutputEnum.pumpsumPDAccHead
            Case APIParamJunctionPumpOutput.AORLower
                Return pumpsumOutputEnum.pumpsumAORLower
            Case APIParamJunctionPumpOutput.AORUpper
                Return pumpsumOutputEnum.pumpsumAORUpper
            Case APIParamJunctionPumpOutput.PORLower
                Return pumpsumOutputEnum.pumpsumPORLower
            Case APIParamJunctionPumpOutput.PORUpper
                Return pumpsumOutputEnum.pumpsumPORUpper
            Case APIParamJunctionPumpOutput.RhoInlet
                Return pumpsumOutputEnum.pumpsumRhoInlet
            Case APIParamJunctionPumpOutput.SpeedRPM
                Return pumpsumOutputEnum.pumpsumSpeedRPM
            Case APIParamJunctionPumpOutput.CorrectedSpeed
                Return pumpsumOutputEnum.pumpsumCorrectedSpeed
            Case APIParamJunctionPumpOutput.CorrectedMassFlow
                Return pumpsumOutputEnum.pumpsumCorrectedMassFlow
            ' Unlisted pump selectors throw here instead of falling back to any pumpsum member.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region
#Region "Junction Parameters: Equipment Parameters: Tank"

    ''' <summary>
    ''' Tank outputs fall into only two groups: String for Name, Type and ThermalProcess, and Single
    ''' for the thirteen numeric results. Every selector accepted here also has a Case in
    ''' APIParamJunctionTankOutputEquivalentInternalId.
    ''' </summary>
    Friend Function APIParamJunctionTankOutputType(ByVal Parameter As APIParamJunctionTankOutput) As Type
        Select Case Parameter
            Case APIParamJunctionTankOutput.Name, APIParamJunctionTankOutput.Type, APIParamJunctionTankOutput.ThermalProcess
                Return GetType(String)
            ' Volume, GasVolume and LiquidVolume are three separate selectors, and each is
            ' classified as Single on its own.
            Case APIParamJunctionTankOutput.LiqHeight, APIParamJunctionTankOutput.SurfaceElev,
                APIParamJunctionTankOutput.SurfacePressure, APIParamJunctionTankOutput.GasVolume, APIParamJunctionTankOutput.LiquidVolume,
                APIParamJunctionTankOutput.LiquidMass, APIParamJunctionTankOutput.NetVolumeFlow, APIParamJunctionTankOutput.NetMassFlow,
                APIParamJunctionTankOutput.VolumeFlowAcc, APIParamJunctionTankOutput.MassFlowAcc, APIParamJunctionTankOutput.Temperature,
                APIParamJunctionTankOutput.GasMass, APIParamJunctionTankOutput.Volume
                Return GetType(Single)
            ' Tank selectors missing from both groups reach this exception.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Maps tank output selectors onto tanksumOutputEnum. The targets are written with both a
    ''' Tanksum and a tanksum prefix. Visual Basic matches identifiers regardless of case, so both
    ''' spellings refer to members of the same enum and both compile.
    ''' </summary>
    Friend Function APIParamJunctionTankOutputEquivalentInternalId(ByVal Parameter As APIParamJunctionTankOutput) As tanksumOutputEnum
        Select Case Parameter
            Case APIParamJunctionTankOutput.Name
                Return tanksumOutputEnum.TanksumName
            Case APIParamJunctionTankOutput.Type
                Return tanksumOutputEnum.TanksumType
            Case APIParamJunctionTankOutput.LiqHeight
                Return tanksumOutputEnum.TanksumLiqHeight
            Case APIParamJunctionTankOutput.SurfaceElev
                Return tanksumOutputEnum.TanksumSurfaceElev
            Case APIParamJunctionTankOutput.SurfacePressure
                Return tanksumOutputEnum.TanksumSurfacePressure
            Case APIParamJunctionTankOutput.GasVolume
                Return tanksumOutputEnum.TanksumGasVolume
            Case APIParamJunctionTankOutput.LiquidVolume
                Return tanksumOutputEnum.TanksumLiquidVolume
            Case APIParamJunctionTankOutput.LiquidMass
                Return tanksumOutputEnum.TanksumLiquidMass
            Case APIParamJunctionTankOutput.NetVolumeFlow
                Return tanksumOutputEnum.TanksumNetVolumeFlow
            Case APIParamJunctionTankOutput.NetMassFlow
                Return tanksumOutputEnum.TanksumNetMassFlow
            Case APIParamJunctionTankOutput.VolumeFlowAcc
                Return tanksumOutputEnum.TanksumVolumeFlowAcc
            Case APIParamJunctionTankOutput.MassFlowAcc
                Return tanksumOutputEnum.TanksumMassFlowAcc
            ' From Temperature down the lower-case prefix is used, but these are still members of
            ' tanksumOutputEnum, not of another enum.
            Case APIParamJunctionTankOutput.Temperature
                Return tanksumOutputEnum.tanksumTemperature
            Case APIParamJunctionTankOutput.GasMass
                Return tanksumOutputEnum.tanksumGasMass
            Case APIParamJunctionTankOutput.Volume
                Return tanksumOutputEnum.tanksumVolume
            ' ThermalProcess is the last mapped selector, and the type function reports it as
            ' String.
            Case APIParamJunctionTankOutput.ThermalProcess
                Return tanksumOutputEnum.tanksumThermalProcess
            ' Raised for any tank selector without a Case above, so the id and type functions must
            ' be extended together.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function


#End Region
#Region "Junction Parameters: Equipment Parameters: Valve"


    ''' <summary>
    ''' Classifies valve outputs. Here the Single group comes before the String group, which is
    ''' harmless because each selector appears only once. Twenty-three numeric selectors return
    ''' Single, and ValveType, ValveState and JunctionName return String.
    ''' </summary>
    Friend Function APIParamJunctionValveOutputType(ByVal Parameter As APIParamJunctionValveOutput) As Type
        Select Case Parameter
            ' Both the estimated and the non-estimated Cv, Kv and Xt selectors are in this group,
            ' so each one and its estimate share the Single type.
            Case APIParamJunctionValveOutput.VolumetricFlowRate, APIParamJunctionValveOutput.MassFlowRate, APIParamJunctionValveOutput.PressureDropStagnation,
            APIParamJunctionValveOutput.HeadLoss, APIParamJunctionValveOutput.PressureStaticInlet, APIParamJunctionValveOutput.Cv, APIParamJunctionValveOutput.K,
            APIParamJunctionValveOutput.OpenPercentage, APIParamJunctionValveOutput.FlowArea, APIParamJunctionValveOutput.EquivalentOrificeArea,
                    APIParamJunctionValveOutput.EquivalentOrificeDiameter, APIParamJunctionValveOutput.VolumetricFlowRateAccumulated,
                    APIParamJunctionValveOutput.MassFlowRateAccumulated, APIParamJunctionValveOutput.PressureStaticOutlet, APIParamJunctionValveOutput.PressureDropStatic,
                    APIParamJunctionValveOutput.FpCorrection, APIParamJunctionValveOutput.FrCorrection, APIParamJunctionValveOutput.ValveReynoldsNumber,
                    APIParamJunctionValveOutput.CvEstimated, APIParamJunctionValveOutput.Kv, APIParamJunctionValveOutput.KvEstimated, APIParamJunctionValveOutput.Xt,
                    APIParamJunctionValveOutput.XtEstimated
                Return GetType(Single)
            ' These three are the only valve selectors reported as text; OpenPercentage, for
            ' example, is numeric and returns Single.
            Case APIParamJunctionValveOutput.ValveType, APIParamJunctionValveOutput.ValveState, APIParamJunctionValveOutput.JunctionName
                Return GetType(String)
            ' Any valve selector not classified above throws here.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Maps longer public valve selector names onto shorter valvesum members. Unlike the pump
    ''' mapping, the target often can't be worked out from the selector name. For example,
    ''' PressureDropStagnation becomes valvesumDP, PressureDropStatic becomes valvesumDPStatic,
    ''' HeadLoss becomes valvesumDH, and VolumetricFlowRate becomes valvesumVolumeFlow.
    ''' </summary>
    Friend Function APIParamJunctionValveOutputEquivalentInternalId(ByVal Parameter As APIParamJunctionValveOutput) As valvesumOutputEnum
        Select Case Parameter
            Case APIParamJunctionValveOutput.ValveType
                Return valvesumOutputEnum.valvesumType
            Case APIParamJunctionValveOutput.VolumetricFlowRate
                Return valvesumOutputEnum.valvesumVolumeFlow
            Case APIParamJunctionValveOutput.MassFlowRate
                Return valvesumOutputEnum.valvesumMassFlow
            ' The stagnation pressure drop takes the plain valvesumDP, while the static drop has
            ' its own member further down; swapping the two targets would swap the quantities the
            ' caller receives.
            Case APIParamJunctionValveOutput.PressureDropStagnation
                Return valvesumOutputEnum.valvesumDP
            Case APIParamJunctionValveOutput.HeadLoss
                Return valvesumOutputEnum.valvesumDH
            ' The static inlet and outlet pressures map to valvesumPInlet and valvesumPOutlet;
            ' their Cases are far apart in this list but form a pair.
            Case APIParamJunctionValveOutput.PressureStaticInlet
                Return valvesumOutputEnum.valvesumPInlet
            Case APIParamJunctionValveOutput.Cv
                Return valvesumOutputEnum.valvesumCv
            Case APIParamJunctionValveOutput.K
                Return valvesumOutputEnum.valvesumK
            Case APIParamJunctionValveOutput.OpenPercentage
                Return valvesumOutputEnum.valvesumOpenPct
            Case APIParamJunctionValveOutput.FlowArea
                Return valvesumOutputEnum.valvesumArea
            ' ValveState and JunctionName map to the shorter valvesumState and valvesumName.
            Case APIParamJunctionValveOutput.ValveState
                Return valvesumOutputEnum.valvesumState
            Case APIParamJunctionValveOutput.JunctionName
                Return valvesumOutputEnum.valvesumName
            Case APIParamJunctionValveOutput.EquivalentOrificeArea
                Return valvesumOutputEnum.valvesumOrificeArea
            Case APIParamJunctionValveOutput.EquivalentOrificeDiameter
                Return valvesumOutputEnum.valvesumOrificeDiameter
            Case APIParamJunctionValveOutput.VolumetricFlowRateAccumulated
                Return valvesumOutputEnum.valvesumVolumeFlowAcc
            Case APIParamJunctionValveOutput.MassFlowRateAccumulated
                Return valvesumOutputEnum.valvesumMassFlowAcc
            Case APIParamJunctionValveOutput.PressureStaticOutlet
                Return valvesumOutputEnum.valvesumPOutlet
            Case APIParamJunctionValveOutput.PressureDropStatic
                Return valvesumOutputEnum.valvesumDPStatic
            Case APIParamJunctionValveOutput.FpCorrection
                Return valvesumOutputEnum.valvesumFP
            Case APIParamJunctionValveOutput.FrCorrection
                Return valvesumOutputEnum.valvesumFR
            ' ValveReynoldsNumber maps to valvesumRev, a target whose name shares little with the
            ' selector.
            Case APIParamJunctionValveOutput.ValveReynoldsNumber
                Return valvesumOutputEnum.valvesumRev
            ' Each Estimated selector maps to an Est-suffixed member that differs from its
            ' non-estimated partner: Cv to valvesumCv and CvEstimated to valvesumCvEst, and
            ' likewise for Kv and Xt.
            Case APIParamJunctionValveOutput.CvEstimated
                Return valvesumOutputEnum.valvesumCvEst
            Case APIParamJunctionValveOutput.Kv
                Return valvesumOutputEnum.valvesumKv
            Case APIParamJunctionValveOutput.KvEstimated
                Return valvesumOutputEnum.valvesumKvEst
            ' The target is spelled valvesumXT with a capital T; since Visual Basic ignores case
            ' in identifiers, the spelling here need not match the enum declaration.
            Case APIParamJunctionValveOutput.Xt
                Return valvesumOutputEnum.valvesumXT
            Case APIParamJunctionValveOutput.XtEstimated
                Return valvesumOutputEnum.valvesumXTEst
            ' Valve selectors without a mapping raise NotImplementedException, just as in the type
            ' function above.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region


#End Region

End Module
