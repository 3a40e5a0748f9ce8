' Turns XML replies from the parameter API into value, units and error strings, and defines the
' integer enumerations that name parameter objects, categories and the parameters of pipes,
' junctions and transient, global and fluid settings. Each result class does all its work in its
' constructor: it parses the whole reply, steps into the Get or Set child and copies text out of
' fixed child elements, so construction either fills every property or throws. APIParamInfoExt
' ties one parameter's API id to an equivalent internal id, a backing type and its parent object
' info. Most enums number implicitly from zero, so their integer values depend on member order.
' The three imports are compiled only when CONFIG is neither Public nor
' PublicNoAFTxmlLoadSaveConversion, since both nested conditions must hold.
#If CONFIG <> "Public" Then
#If CONFIG <> "PublicNoAFTxmlLoadSaveConversion" Then
Imports System.Reflection
Imports Renvevia_HTTP_Verbs
Imports OpenRENVEVIA_xml_Library
#End If
#End If
Partial Public Module AFTAPIParameters

#Region "GetResult"
    ''' <summary>
    ''' Holds the three strings each reply parser fills. MustInherit means only a subclass that
    ''' parses a reply can be created, and the Friend setters let any code in the assembly read or
    ''' overwrite the values afterwards.
    ''' </summary>
    Public MustInherit Class APISimpleResult
       ''' <summary>
       ''' Text of the parameter value exactly as it appears in the XML; nothing here parses it as a
       ''' number, so callers convert.
       ''' </summary>
       Friend Property Value As String
       Friend Property Units As String
       ''' <summary>
       ''' Text of the reply's error element, copied without being examined, so callers must inspect
       ''' it to tell success from failure.
       ''' </summary>
       Friend Property ErrorString As String
    End Class

    Friend Class APISimpleGetResult : Inherits APISimpleResult
      Friend Sub New(apiResponse As String)
        ' Expects a reply whose root has a Get child holding a Parameter element (with value and
        ' units) and an error element. Element looks only at direct children, so deeper or renamed
        ' elements are not found. Malformed XML makes XElement.Parse throw, and a missing element
        ' makes Element return Nothing, so the following .Value raises NullReferenceException.
        Dim xmlResponse As XElement = XElement.Parse(apiResponse).Element("Get")
        Value = xmlResponse.Element("Parameter").Element("value").Value
        Units = xmlResponse.Element("Parameter").Element("units").Value
        ' error is read from Get itself, as a sibling of Parameter, not from inside Parameter.
        ErrorString = xmlResponse.Element("error").Value
      End Sub
    End Class

    Friend Class APISimpleSetResult : Inherits APISimpleResult
      Friend Sub New(apiResponse As String)
        ' Same layout as the Get parser but under a Set child, so a Get reply passed here finds no
        ' Set and fails on the next line.
        Dim xmlResponse As XElement = XElement.Parse(apiResponse).Element("Set")
        Value = xmlResponse.Element("Parameter").Element("value").Value
        Units = xmlResponse.Element("Parameter").Element("units").Value
        ErrorString = xmlResponse.Element("error").Value
      End Sub
    End Class

    ''' <summary>
    ''' Parses a Set reply that carries a valueset element directly under Set instead of a Parameter
    ''' block.
    ''' </summary>
    Friend Class APISimpleTransientDataPointSetResult : Inherits APISimpleResult
      Friend Sub New(apiResponse As String)
        Dim xmlResponse As XElement = XElement.Parse(apiResponse).Element("Set")
        ' XElement.Value concatenates all descendant text, so any nested elements inside valueset
        ' are flattened into one Value string.
        Value = xmlResponse.Element("valueset").Value
        ' This reply has no units element to read, so Units is set to an empty string rather than
        ' left as Nothing.
        Units = ""
        ErrorString = xmlResponse.Element("error").Value
      End Sub
    End Class

    ''' <summary>
    ''' Public, unlike the other parsers, so callers outside the assembly can name its MinMax enum;
    ''' it reads one bound of a transient result from a Get reply.
    ''' </summary>
    Public Class APISimpleTransientGetResult : Inherits APISimpleResult
      ''' <summary>
      ''' Chooses which bound the constructor reads; Maximum is 0 and Minimum is 1.
      ''' </summary>
      Public Enum MinMax
        Maximum = 0
        Minimum = 1
          ' Names the code uses for which no stored value is known: numbered after the last
          ' member, so they match no value stored or compared elsewhere.
          Max = 2
          Min = 3
      End Enum
      Friend Sub New(apiResponse As String, minMax As MinMax)
        Dim xmlResponse As XElement = XElement.Parse(apiResponse).Element("Get")
        ' Only Maximum (0) selects maxValue. Every other value, including Minimum (1) and any
        ' later member, falls to the Else branch and reads minValue, so passing 1 reads
        ' Parameter/minValue.
        If minMax = APISimpleTransientGetResult.MinMax.Maximum Then
          Value = xmlResponse.Element("Parameter").Element("maxValue").Value
        Else
          Value = xmlResponse.Element("Parameter").Element("minValue").Value
        End If

        ' Units and error come from the same places as in the plain Get parser, whichever bound
        ' was chosen.
        Units = xmlResponse.Element("Parameter").Element("units").Value
        ErrorString = xmlResponse.Element("error").Value
      End Sub
    End Class
#End Region

#Region "Global Parameters"

    ''' <summary>
    ''' Explicit numbering from 0 to 38 keeps each member's integer fixed if members are reordered.
    ''' A new member needs an unused number, because VB accepts duplicate enum values without
    ''' complaint. Values 0 to 9 are output objects and 10 to 34 are input objects.
    ''' </summary>
    Public Enum APIParamObj
        PipeOutput = 0
        PipeTransientOutput = 1
        PipeHeatTransferOutput = 2
        PipeForcesOutput = 3
        PipeSlurryOutput = 4
        JunctionCommonOutput = 5
        JunctionHeatExchangerOutput = 6
        JunctionPumpOutput = 7
        JunctionValveOutput = 8
        JunctionTankOutput = 9
        PipeInput = 10
        JunctionCommonInput = 11
        JunctionAirValveInput = 12
        JunctionAreaChangeInput = 13
        JunctionAssignedFlowInput = 14
        JunctionAssignedPressureInput = 15
        JunctionBranchInput = 16
        JunctionCheckValveInput = 17
        JunctionControlValveInput = 18
        JunctionElbowInput = 19
        JunctionGasAccumulatorInput = 20
        JunctionGeneralComponentInput = 21
        JunctionHeatExchangerInput = 22
        JunctionLiquidAccumulatorInput = 23
        JunctionOrificeInput = 24
        JunctionPumpInput = 25
        JunctionReliefValveInput = 26
        JunctionScreenInput = 27
        JunctionSprayInput = 28
        JunctionSurgeTankInput = 29
        JunctionTankInput = 30
        JunctionThreeWayValveInput = 31
        JunctionValveInput = 32
        JunctionVenturiInput = 33
        JunctionWeirInput = 34
        TransientEventDataPoint = 35
        FluidProperties = 36
        ImpulseSectioning = 37
        GlobalResults = 38
    End Enum

    ''' <summary>
    ''' Implicitly numbered: Analysis is 0, Pipe 1 and Junction 2. Input shares 0 with Analysis, so
    ''' a stored 0 cannot tell the two names apart, and which name ToString prints for it is not
    ''' guaranteed.
    ''' </summary>
    Public Enum APIParamObjCategory
        Analysis
        Pipe
        Junction
        ' The analysis setters' name for the analysis inputs' category: APIParamGetObjCategory
        ' gives those parameters Analysis, which the getters compare.
        Input = Analysis
    End Enum

    ''' <summary>
    ''' Describes one parameter of one parameter object: the API-facing ParamId, the
    ''' EquivalentInternalId paired with it, the type whose values back it and the object info it
    ''' belongs to.
    ''' </summary>
    Friend Class APIParamInfoExt
        ''' <summary>
        ''' The constructor does not set Name, NameOfEnum, UnitFamily or IsValidInAppContext. They
        ''' stay Nothing, Nothing, 0 and False until assigned after construction.
        ''' </summary>
        Friend Property Name As String
        Friend Property NameOfEnum As String
        Friend Property ParamId As Integer
        Friend Property ParentParamObjInfo As APIParamObjInfo
        Friend Property UnitFamily As Integer
        Friend Property BackingType As Type

        Friend Property EquivalentInternalId As Integer
        Friend Property IsValidInAppContext As Boolean

        ''' <summary>
        ''' Takes only the four values that identify the parameter. Both ids are stored as given
        ''' with no range check, and a Nothing parent or type is not rejected.
        ''' </summary>
        Friend Sub New(parentParamObjInfo As APIParamObjInfo, paramId As Integer, equivalentInternalId As Integer, backingType As Type)
            Me.ParentParamObjInfo = parentParamObjInfo
            Me.ParamId = paramId
            Me.EquivalentInternalId = equivalentInternalId
            Me.BackingType = backingType
        End Sub
    End Class

#End Region

#Region "APIParamPipe Enumerations"

#Region "Pipe Input parameters"
    ''' <summary>
    ''' Numbered implicitly from 0, so Length is 0 and Material is 29. Inserting a member shifts
    ''' every later value, and an integer stored for a later member would then name a different
    ''' parameter.
    ''' </summary>
    Public Enum APIParamPipeInput
        Length
        DesignFctAddLoss
        DesignFctHT
        DesignFct
        SpecialCond
        OptLevel
        ScaleFactor
        Name
        InitialGuessFlowrate
        NominalSizeSet
        NominalSizeInc
        NominalTypeSet
        ID
        DuctHeight
        DuctWidth
        FlowArea
        WetPerim
        SpecifiedLoss
        RoughnessVal
        HeatFlux
        HeatRate
        AmbTemp
        AmbVelo
        SoilTemp
        BuriedDepth
        UserExtConvectionCoeff
        UserIntConvectionCoeff
        AnnularOD
        AnnularID
        Material
    End Enum
#End Region

#Region "Pipe Output parameters"
    ''' <summary>
    ''' Implicit numbering runs from VolFlowRateInlet at 0 to ReynoldsNumberExteriorOutlet at 168.
    ''' Adding new members at the end keeps every earlier value unchanged.
    ''' </summary>
    Public Enum APIParamPipeOutput
        VolFlowRateInlet
        VolFlowRateOutlet
        VolFlowRateAverage
        MassFlowRate
        VelocityInlet
        VelocityOutlet
        VelocityAverage
        PressureStaticInlet
        PressureStaticOutlet
        PressureStaticAverage
        PressureStagnationInlet
        PressureStagnationOutlet
        PressureStagnationAverage
        PressureStaticMaximum
        PressureStaticMinimum
        PressureDynamic
        PressureLossStaticTotal
        PressureLossStaticFrictionWall
        PressureLossStaticFrictionComponent
        PressureLossStaticAcceleration
        PressureLossGravity
        PressureLossStagTotal
        PressureGradientStagTotal
        PressureGradientFrictionWall
        PressureGradientGravity
        HeadGradient
        GradelineHydraulicInlet
        GradelineHydraulicOutlet
        GradelineEnergyInlet
        GradelineEnergyOutlet
        HeadLoss
        TemperatureStaticInlet
        TemperatureStaticOutlet
        TemperatureStaticAverage
        TemperatureStagnationInlet
        TemperatureStagnationOutlet
        TemperatureStagnationAverage
        TemperatureLossStagnation
        EnthalpyStaticInlet
        EnthalpyStaticOutlet
        EnthalpyStaticAverage
        EnthalpyStagnationInlet
        EnthalpyStagnationOutlet
        EnthalpyStagnationAverage
        EnthalpyLossStagnation
        DensityStaticInlet
        DensityStaticOutlet
        DensityStaticAverage
        DensityStagnationInlet
        DensityStagnationOutlet
        DensityStagnationAverage
        CompositionMassFraction
        CompositionMoleFraction
        ViscosityInlet
        ViscosityOutlet
        ViscosityAverage
        ConductivityInlet
        ConductivityOutlet
        ConductivityAverage
        SpecificHeatInlet
        SpecificHeatOutlet
        SpecificHeatAverage
        VaporPressureMinimum
        HeatRate
        HeatFlux
        TemperatureWallInlet
        TemperatureWallOutlet
        TemperatureWallAverage
        ResistanceWall
        VelocitySonicInlet
        VelocitySonicOutlet
        VelocitySonicAverage
        FlowEnergyInlet
        FlowEnergyOutlet
        ConvectionCoefInternal
        ConvectionCoefOverall
        HeatTransferArea
        MachNumberInlet
        MachNumberOutlet
        MachNumberAverage
        FrictionFactor
        ReynoldsNumberInlet
        ReynoldsNumberOutlet
        ReynoldsNumberAverage
        PrandtlNumber
        CompressibilityFactorInlet
        CompressibilityFactorOutlet
        CompressibilityFactorAverage
        GammaInlet
        GammaOutlet
        GammaAverage
        LossFactorFriction
        LossFactorComponents
        LossFactorTotal
        Length
        DiameterHydraulic
        AreaFlow
        RoughnessParameter
        TemperatureAmbient
        HeatTransferModel
        FluidName
        JunctionsConnected
        Material
        NominalSize
        ScheduleType
        NameOfPipe
        StatusOfPipe
        PipeCostValueTotal
        TemperatureSaturationInlet
        TemperatureSaturationOutlet
        TemperatureSuperheatInlet
        TemperatureSuperheatOutlet
        HeadDynamic
        ResidenceTime
        EquivalentLength
        ElevationInlet
        ElevationOutlet
        DesignFactor
        DesignFactorFittingsAndLosses
        DesignFactorHeatTransfer
        SpecificVolumeInlet
        SpecificVolumeOutlet
        SpecificVolumeAverage
        VolumetricFlowRateAccumulated
        MassFlowRateAccumulated
        EglAverage
        HglAverage
        PressureLossStaticFrictionTotal
        SubmergenceInlet
        SubmergenceOutlet
        DepthInlet
        DepthOutlet
        SubmergenceInletMargin
        SubmergenceOutletMargin
        TemperatureLossStatic
        ScaleFactor
        VolumeFluid
        Wavespeed
        PressureAmbientInlet
        PressureAmbientOutlet
        CommunicationTime
        EffectiveHazenWilliamsFactor
        VaporPressureMarginMinimum
        TemperatureOuterSurfaceInlet
        TemperatureOuterSurfaceOutlet
        TemperatureOuterSurfaceAverage
        ConvectionCoefExternal
        OriginalPipeNominalSize
        OriginalPipeTypeSchedule
        OriginalPipeCostValue
        ResistanceTotal
        ReynoldsNumberCritical
        MassFluid
        LaminarAndNonnewtonianCorrectionStrength
        LaminarAndNonnewtonianCorrectionState
        DensityAtStpConditions
        DensityAtNormalConditions
        NusseltNumberInlet
        NusseltNumberOutlet
        NusseltNumberExteriorInlet
        NusseltNumberExteriorOutlet
        PrandtlNumberExteriorInlet
        PrandtlNumberExteriorOutlet
        GrashofNumberExteriorInlet
        GrashofNumberExteriorOutlet
        RayleighNumberExteriorInlet
        RayleighNumberExteriorOutlet
        ReynoldsNumberExteriorInlet
        ReynoldsNumberExteriorOutlet
    End Enum

    ''' <summary>
    ''' Starts at 1 rather than 0: Name is 1, TemperatureFluidInlet 2, and so on up to
    ''' ConductivityInsul3Outlet at 30, so 0 names no member here.
    ''' </summary>
    Public Enum APIParamPipeHeatTransferOutput
        Name = 1
        TemperatureFluidInlet
        TemperatureInWallInlet
        TemperatureOutWallInlet
        TemperatureInsul1Inlet
        TemperatureInsul2Inlet
        TemperatureInsul3Inlet
        TemperatureFluidOutlet
        TemperatureInWallOutlet
        TemperatureOutWallOutlet
        TemperatureInsul1Outlet
        TemperatureInsul2Outlet
        TemperatureInsul3Outlet
        TemperatureAmbient
        TemperatureInsul1InsideInlet
        TemperatureInsul2InsideInlet
        TemperatureInsul3InsideInlet
        TemperatureInsul1InsideOutlet
        TemperatureInsul2InsideOutlet
        TemperatureInsul3InsideOutlet
        TemperatureoFluidInlet
        TemperatureoFluidOutlet
        HeatRate
        HeatFlux
        ConductivityInsul1Inlet
        ConductivityInsul2Inlet
        ConductivityInsul3Inlet
        ConductivityInsul1Outlet
        ConductivityInsul2Outlet
        ConductivityInsul3Outlet
    End Enum

    ''' <summary>
    ''' Also starts at 1, running from ForceSetName at 1 to PeaktoPeak at 16. Each force member is
    ''' followed by its Time member, so the pairs sit at adjacent values, such as MaxAbsForce 2 and
    ''' MaxAbsForceTime 3.
    ''' </summary>
    Public Enum APIParamPipeForcesOutput
        ForceSetName = 1
        MaxAbsForce
        MaxAbsForceTime
        MaxPositiveForce
        MaxPositiveForceTime
        MaxNegativeForce
        MaxNegativeForceTime
        MinForce
        MinForceTime
        AvgForce
        RMS
        FromNode
        FromNodeStation
        ToNode
        ToNodeStation
        PeaktoPeak
    End Enum
#End Region

#End Region

#Region "APIParamJunction Enumerations"

#Region "Junction Output parameters"
    ''' <summary>
    ''' Numbered 0 to 56 in declaration order, from PressureStaticInlet at 0 to ExpansibilityFactor
    ''' at 56.
    ''' </summary>
    Public Enum APIParamJunctionCommonOutput
        PressureStaticInlet
        PressureStaticOutlet
        PressureStagnationInlet
        PressureStagnationOutlet
        PressureLossStaticTotal
        PressureLossStagnationTotal
        GradelineHydraulicInlet
        GradelineHydraulicOutlet
        GradelineEnergyInlet
        GradelineEnergyOutlet
        HeadLossAcrossJunction
        TemperatureStaticInlet
        TemperatureStaticOutlet
        TemperatureStagnationInlet
        TemperatureStagnationOutlet
        TemperatureLossStagnation
        EnthalpyStaticInlet
        EnthalpyStaticOutlet
        EnthalpyStagnationInlet
        EnthalpyStagnationOutlet
        EnthalpyLossStagnation
        MassFlowRateNetAtJunction
        VolFlowRateNetAtJunction
        MassFlowRateThroughJunction
        VolFlowRateThroughJunction
        CompositionMassFraction
        CompositionMoleFraction
        SonicFlowArea
        HeatRateNetIntoSystem
        ElevationInlet
        TypeOfJunction
        LossFactorK
        PipesConnected
        NameOfJunction
        StatusOfJunction
        JctCostValueTotal
        PressureStaticRestriction
        TemperatureStaticRestriction
        EnthalpyStaticRestriction
        DensityStaticRestriction
        VelocityAtRestriction
        MachNumberAtRestriction
        ElevationOutlet
        PressureLossFriction
        PressureLossGravity
        DesignFactor
        MassFlowNetAtJunctionAccumulated
        VolFlowNetAtJunctionAccumulated
        MassFlowThruJunctionAccumulated
        VolFlowThruJunctionAccumulated
        PressureAmbientInlet
        PressureAmbientOutlet
        EquivalentLength
        LaminarAndNonnewtonianCorrectionStrength
        LaminarAndNonnewtonianCorrectionState
        SoundPowerLevel
        ExpansibilityFactor
    End Enum

    ''' <summary>
    ''' Numbered from 0. [Type] is 17 and is bracketed because Type is a reserved word in VB; code
    ''' refers to it without brackets, as APIParamJunctionHeatExchangerOutput.Type.
    ''' </summary>
    Public Enum APIParamJunctionHeatExchangerOutput
        VolumeFlow
        MassFlow
        DP
        DH
        DToLoss
        TOut
        HeatRateIn
        Name
        TubeVel
        SecondFluidOutTemp
        VolumeFlowAcc
        MassFlowAcc
        EnergyAcc
        TIn
        SecondFluidInTemp
        ThermalLink
        LMTD
        [Type]
        DPo
        DTLoss
        ToOut
        ToIn
        OverallU
        PrimaryConvectionCoeff
        SecondaryConvectionCoeff
    End Enum

    ''' <summary>
    ''' Starts at 1, so VolumeFlow is 1, Name is 15 and CorrectedMassFlow is 55. Unlike the
    ''' zero-based junction output enums, 0 is not a member here.
    ''' </summary>
    Public Enum APIParamJunctionPumpOutput
        VolumeFlow = 1
        MassFlow
        DP
        DH
        OverallEff
        Speed
        OverallPower
        BEP
        PctBEP
        NPSHA
        NPSHR
        CH
        CQ
        CE
        Name
        IdealPower
        ShaftPower
        MotorPower
        PumpEff
        MotorEff
        VFDEff
        VolumeFlowAcc
        MassFlowAcc
        OverallPowerAcc
        IdealPowerAcc
        ShaftPowerAcc
        MotorPowerAcc
        NPSHMarginAbsolute
        NumPumps
        ImpellerInfo
        Model
        DPo
        CompRatio
        BEPMass
        Poly
        EnergyCost
        NPSHMarginRatio
        RFr
        RFq
        RFd
        RFt
        PStaticIn
        PStaticOut
        PStagIn
        PStagOut
        SteadyCurveType
        PDAccHead
        AORLower
        AORUpper
        PORLower
        PORUpper
        RhoInlet
        SpeedRPM
        CorrectedSpeed
        CorrectedMassFlow
    End Enum

    ''' <summary>
    ''' Zero-based, from ValveType at 0 to XtEstimated at 25.
    ''' </summary>
    Public Enum APIParamJunctionValveOutput
        ValveType
        VolumetricFlowRate
        MassFlowRate
        PressureDropStagnation
        HeadLoss
        PressureStaticInlet
        Cv
        K
        OpenPercentage
        FlowArea
        ValveState
        JunctionName
        EquivalentOrificeArea
        EquivalentOrificeDiameter
        VolumetricFlowRateAccumulated
        MassFlowRateAccumulated
        PressureStaticOutlet
        PressureDropStatic
        FpCorrection
        FrCorrection
        ValveReynoldsNumber
        CvEstimated
        Kv
        KvEstimated
        Xt
        XtEstimated
    End Enum

    ''' <summary>
    ''' Zero-based: Name is 0, the bracketed [Type] is 1 and ThermalProcess is 15.
    ''' </summary>
    Public Enum APIParamJunctionTankOutput
        Name
        [Type]
        LiqHeight
        SurfaceElev
        SurfacePressure
        GasVolume
        LiquidVolume
        LiquidMass
        NetVolumeFlow
        NetMassFlow
        VolumeFlowAcc
        MassFlowAcc
        Temperature
        GasMass
        Volume
        ThermalProcess
    End Enum
#End Region

#Region "Junction Input parameters"
    ''' <summary>
    ''' Zero-based, from ElevIn at 0 to InitialGuessTemperature at 7. Each per-type input enum that
    ''' follows also restarts at 0, so a value only means something together with its enum type.
    ''' </summary>
    Public Enum APIParamJunctionCommonInput
        ElevIn
        ElevOut
        DesignFct
        SpecialCond
        OptLevel
        Name
        InitialGuessPressure
        InitialGuessTemperature
    End Enum

    Public Enum APIParamJunctionAirValveInput
        [Type]
        OrificeCdAInflow
        OrificeCdAOutflow
        OrificeCdAIntermediate
        GasPressure
        GasTemperature
        InitialGasMass
        CrackPressure
        Trigger
    End Enum

    ''' <summary>
    ''' CdA is 1 here, but it is 2 in the assigned pressure inputs, 4 in the orifice inputs, 6 in
    ''' the valve inputs and 14 in the check valve inputs, so an integer alone does not identify a
    ''' parameter across junction types.
    ''' </summary>
    Public Enum APIParamJunctionAreaChangeInput
        LossValue
        CdA
    End Enum

    Public Enum APIParamJunctionAssignedFlowInput
        FlowSet
        FlowTemperature
    End Enum

    Public Enum APIParamJunctionAssignedPressureInput
        PressureSet
        Temperature
        CdA
    End Enum

    Public Enum APIParamJunctionBranchInput
        ImposedFlow
        ImposedTemperature
    End Enum

    Public Enum APIParamJunctionCheckValveInput
        LossValue
        FBArea
        FBSpringConst
        FBSwingDistanceToCG
        FBSwingInertia
        FBSwingSpringTorque
        FBTransMaxLength
        FBTransSpringForce
        FBWeight
        EstVelDecelerationInterval
        CustomVelForwardCloseVelocity
        EstVelMinVelocityToOpen
        CustomVelPressureToOpen
        Xt
        CdA
    End Enum

    Public Enum APIParamJunctionControlValveInput
        Setting
        FullOpenLoss
        Xt
    End Enum

    Public Enum APIParamJunctionElbowInput
        LossValue
        CdA
    End Enum

    Public Enum APIParamJunctionGasAccumulatorInput
        InitialGasVolume
        PolyConst
        TankVolume
        TankHeight
        TankLength
        TankDiameter
        TankMaxGasVolume
        TankMinGasVolume
        TankPrechargePressure
        TankPrechargeVolume
        TankPrechargeTemperature
    End Enum

    Public Enum APIParamJunctionGeneralComponentInput
        LossValue
        CdA
    End Enum

    Public Enum APIParamJunctionHeatExchangerInput
        LossValue
        HeatRate
        ControlTemp
        SecFlow
        SecTemp
        SecSpecHeat
        OverallHTCoef
        HTArea
        DesignFctHT
        ThermalModel
        SecConvectCoef
        OverallUCalculationMode
        ConductionCoefficient
        EffectiveConductiveLength
        ReferenceConvectionCoefficient
        ReferenceMassFlow
        ReferenceDynamicViscosity
        ReynoldRatioExponent
    End Enum

    Public Enum APIParamJunctionLiquidAccumulatorInput
        InitialVolume
        Elasticity
    End Enum

    Public Enum APIParamJunctionOrificeInput
        LossValue
        BackPressure
        BackTemperature
        AreaOrDiameter
        CdA
    End Enum

    Public Enum APIParamJunctionPumpInput
        Speed
        Flow
        ControlPoint
        SpeedRPM
        ChkVlvVelToClose
        ChkVlvDeltaHeadReopen
        SubmergedSuctionPress
        ImpellerRatioPct
        PDNumHeads
        PDOperatingSpeed
        NominalEff
        SurfacePressureHGL
        LiquidDepth
        SuctionTeperature
        PolyConst
    End Enum

    Public Enum APIParamJunctionReliefValveInput
        LossValue
        SetPressure
        BackPressure
        Xt
        CdA
        BlowdownPressure
        OverPressure
        RemoteHighPressure
        RemoteLowPressure
        ExitTemperature
    End Enum

    Public Enum APIParamJunctionScreenInput
        LossValue
        CdA
    End Enum

    Public Enum APIParamJunctionSprayInput
        LossValue
        FlowArea
        NumHoles
        ExitPressure
        ExitTemperature
        CdA
        Geometry
        ExitType
        LossType
    End Enum

    Public Enum APIParamJunctionSurgeTankInput
        SurfacePressure
        TankArea
    End Enum

    Public Enum APIParamJunctionTankInput
        SurfPressure
        Temperature
        LiqSurfElev
        LiqSurfType
        BottomElev
        Area
    End Enum

    ''' <summary>
    ''' Single member, so OpenPercentage is 0 and no other value is defined.
    ''' </summary>
    Public Enum APIParamJunctionThreeWayValveInput
        OpenPercentage
    End Enum

    Public Enum APIParamJunctionValveInput
        LossValue
        RestrictArea
        OpenPercentage
        BackPres
        BackTemp
        Xt
        CdA
    End Enum

    Public Enum APIParamJunctionVenturiInput
        LossValue
        CdA
        FlowArea
    End Enum
#End Region

#Region "Weir junction input parameters"
    ''' <summary>
    ''' [Type] is 0, bracketed as a reserved word. Upstream and downstream members form matching
    ''' triples: UpstreamBottomElevation to UpstreamArea take 4 to 6, and DownstreamBottomElevation
    ''' to DownstreamArea take 7 to 9.
    ''' </summary>
    Public Enum APIParamJunctionWeirInput
        [Type]
        SurfacePressure
        NotchWidth
        ChannelWidth
        UpstreamBottomElevation
        UpstreamWeirHeight
        UpstreamArea
        DownstreamBottomElevation
        DownstreamWeirHeight
        DownstreamArea
    End Enum
#End Region

#End Region

#Region "Transient"
    ''' <summary>
    ''' Zero-based: PressureStagnationTransientMaximum is 0, PressureStagnationTransientMinimum is 1
    ''' and MaxPercentOverAPI674Or618Limit is 2.
    ''' </summary>
    Public Enum APIParamGlobalResults
        PressureStagnationTransientMaximum
        PressureStagnationTransientMinimum
        MaxPercentOverAPI674Or618Limit
    End Enum

    ''' <summary>
    ''' Two members, numbered 0 and 1 in declaration order.
    ''' </summary>
    Public Enum APIParamImpulseSectioning
        UseStandardVariance
        FixedSectionCount
    End Enum

#End Region

#Region "FluidProperties"

    ''' <summary>
    ''' UserSpecifiedDensity is 0 and FirstFluidAliasName is 1; placing a new member between them
    ''' would renumber FirstFluidAliasName.
    ''' </summary>
    Public Enum APIParamFluidProperties
        UserSpecifiedDensity
        FirstFluidAliasName
    End Enum

#End Region
End Module
