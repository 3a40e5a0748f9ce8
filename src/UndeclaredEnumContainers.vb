''' <summary>
''' Containers of enumerations that the program's code names as Container.Enum.Member but that were
''' not declared anywhere. Each holds exactly the enumerations and members the code uses, numbered as
''' in UndeclaredEnums.vb (junction types and unit families take their program numbers, others
''' count from 0 in order of first use).
''' </summary>

''' <summary>Used in SolveMod.JacobianAndJctTypeChecks.vb.</summary>
Friend NotInheritable Class modCompileInputs
    Private Sub New()
    End Sub
    Public Enum funcPipeObjIdxEnum
        JCT_SPRAY = 16 ' compared with JctObj().JctType: JunctionTypeEnum numbers; 0 (None) = no such junction type here
        JCT_RELIEF_VALVE = 21
        JCT_TANK = 2
        JCT_PIPE_EXIT_1 = 0
        JCT_ASSIGNED_PRESSURE = 4
        JCT_DEAD_END = 11
        JCT_ASSIGNED_FLOW = 3
        JCT_ASSIGNED_MASS_FLOW = 3
        JCT_JET_PUMP = 18
        JCT_TEE = 7
        JCT_WYE = 7
        JCT_BRANCH_FLOW_OR_LEAK = 1
        JCT_VALVE = 8
        JCT_GENERAL_COMPONENT = 20
        JCT_VOLUME_BALANCE = 19
        JCT_PUMP = 17
        JCT_CONTROL_VALVE = 9
        JCT_PIPE_EXIT_0 = 0
        JCT_PIPE_EXIT_2 = 0
    End Enum
End Class

''' <summary>Used in SolveMod.LegPressuresAndModelStatus.vb.</summary>
Friend NotInheritable Class IOFlowModule
    Private Sub New()
    End Sub
    Public Enum jctstatusEnum
        jctstatusClosed = 1 ' = GlobalDeclarations.jctstatusEnum.jctstatusClosed (compared with GetJctState)
    End Enum
    Public Enum JctSolStatusEnum
        jctstatusPressureKnownIn
    End Enum
    ' Junction ModelStatus values (SolveMod.LegPressuresAndModelStatus.vb): 0 is open (every reset sets it), 1 closed (the same
    ' special condition that closes legs here sets 1 in the selected-objects pass), 2 for special
    ' condition 2 (analog junction there), 11 discarded in a transient ("jctstatus=11",
    ' ControlValve.EventPropertiesAndLossFactor.vb). The two with no stored value are numbered after 11, so they match none.
    Public Enum Mod_StatEnum
        discardedByConvergeAid = 1
        discardedNotHere = 12
        statusPipeTJunction = 2
        discardedBySteadyStateAid = 13
        discardedInTransient = 11
    End Enum
    Public Enum ObjectTypeEnum
        otJctPresKnown = 4 ' compared with .JctType: JunctionTypeEnum numbers; 0 (None) = no such junction type here
        otJctTerminator = 0
        otJctBranch = 1
        otJctNode = 0
        otJctValve = 8
        otJctRelief = 21
        otJctHoseReel = 0
        otJctCtrlValve = 9
        otJctSpray = 16
    End Enum
    Public Enum ReliefValveTypeEnum
        ' Compared with a relief valve's ValveType, which its window stores as 1 internal, 2 at exit,
        ' 3 inline exit (ReliefValveTypeConstants; ReliefValve.FillJctTypeMDGrid.vb:160-165): this program has no
        ' three-position, auto-control or on/off FCV relief valve, so they are numbered past 3 and
        ' match none. A closed relief valve passes no flow by its ValveState (IsKnownFlow,
        ' FindKnownFlowInLeg), not by these cases.
        rvtypeThreePos = 4
        rvtypeAutoControl = 5
        rvtypeFCVControlOnOff = 6
    End Enum
End Class

''' <summary>Used in SizingSummary_Form.SizeCostAndMaxCostGroups.vb, SolveMod.SolverLegSetup.vb.</summary>
Friend NotInheritable Class Junction_Cls
    Private Sub New()
    End Sub
    Public Enum jnctypeEnum
        jnctypePump = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
        jnctypeControlValve = 9
    End Enum
    Public Enum JunctionTypeEnum
        ' JctType codes (GlobalDeclarations.JunctionTypeEnum), by the data SolveMod.SolverLegSetup.vb reads:
        ' JFlowKnown, the assigned pressure that always starts a leg, JTank, JValve, JOrifice.
        Flow = 3
        Pressure = 4
        Tank = 2
        Valve = 8
        Orifice_Plate_or_RestrictionOrifice = 12
        ControlValve = 9
        ReliefValve = 21
        CheckValve = 10
        Pump = 17
        Spray = 16
    End Enum
    Public Enum SpecialConditionSolverEnum
        ForcedConstantJctPressure
        ForcedConstantJctFlow
        ReliefConstantJctFlowNoCavity
        ReliefConstantJctPressure
    End Enum
    Public Enum ModelStatusEnum
        ' A junction's ModelStatus (IOFlowModule.Mod_StatEnum): a junction in no special condition
        ' has its pressure defined, the open 0 that every reset sets, so valves and pumps stay open
        ' (SetupBasicInternalJctArrays). The others are no status of this program's: numbered past
        ' its statuses (0 to 13), so they match none.
        STATUSjctPressureForced = 14
        STATUSjctPressureDefined = 0
        STATUSjctPressureDefinedRVCV = 15
        STATUSjctPressureForcedRVCV = 16
        STATUSjctPressureUndefined = 17
    End Enum
End Class

''' <summary>Used in DBEdit_Material_Form.vb.</summary>
Friend NotInheritable Class pipeEnumData
    Private Sub New()
    End Sub
    Public Enum roughnessLawEnum
        DarcyRoughness
        ManningRoughness
        kRoughnessModel
        Hazen_Williams
        DarcyResistance
    End Enum
    Public Enum geometryEnum
        Cylinder
        Coil
        Annulus
        Non_Circular
        Rectangle
    End Enum
End Class

''' <summary>Used in SolveMod.SolverLegSetup.vb.</summary>
Friend NotInheritable Class Valve_Data
    Private Sub New()
    End Sub
    Public Enum ExitTypeEnum
        ppType_Auto
    End Enum
    Public Enum ValveStateEnum
        ' A valve's ValveState, as GlobalDeclarations.ValveStateConstants: 0 open, 1 closed; a flow
        ' control valve in state 2 passes no flow (SolveMod.JctSpecificData.vb).
        ppState_Closed = 1
        ppState_ForcedOpen = 0
        ppState_ForcedIgnore = 2
    End Enum
End Class

''' <summary>Used in SolveMod.ConfigAndHeatFlowChecks.vb.</summary>
Friend NotInheritable Class CDI
    Private Sub New()
    End Sub
    Public Enum eJctType
        Relief = 21 ' reads JReliefValve (SolveMod.ConfigAndHeatFlowChecks.vb:65): JunctionTypeEnum.RELIEF_VALVE
        Tank = 2
        PressureKnown = 4
        Pump = 17
    End Enum
    Public Enum eComponentType
        Tank = 2
        PressureKnown = 4
        HeatExchanger = 15
    End Enum
    Public Enum eBalanceEnergy
        No
    End Enum
End Class

''' <summary>Used in CurveFit_Form.SolidsAndEditGridMenu.vb, OptionsParamPipeJct_UC.vb, Output_Form.TreeCopyAndTimeSlider.vb and 1 more.</summary>
Friend NotInheritable Class Enums
    Private Sub New()
    End Sub
    Public Enum UnitsTypeEnum
        TimeUnits = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
    End Enum
    Public Enum eComplexityLevel
        Full
    End Enum
    Public Enum eSpecifiedUnspecified
        Unspecified
        Specified
        UseMostRecent
    End Enum
    Public Enum eElevationDepth
        Depth
    End Enum
    Public NotInheritable Class FlowProgram_Enum
        Private Sub New()
        End Sub
        Public Enum MeshScreenSize_Enum
            Tyler
            US
            Predefined_Tyler
        End Enum
    End Class
    Public Enum VariableTypeEnum
        vPipeFlowRate
        vPipeSuctionPressure
        vPipeDischargePressure
    End Enum
End Class

''' <summary>Used in CheckValve.ScenarioDataAndDefaults.vb.</summary>
Friend NotInheritable Class MFCustomData
    Private Sub New()
    End Sub
    Public Enum mdParameterEnum
        GeneralValveType_I
        MaxValveOpen_R
        CoefficientOfRestitution_R
        InitialValveTheta_R
        TorqueValveLossCoeffOpen_R
        TorqueValveLossCoeffClose_R
        TorqueWithNoReverseRotation_I
        TorqueWithReverseRotation_I
        SpringNullTheta_I
        ReverseSpringTorque_I
        ForwardSpringTorque_I
        MaxSpringTorque_I
        NumberSpringPoints_I
    End Enum
End Class

''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
Friend NotInheritable Class JunctionCommon_Mod
    Private Sub New()
    End Sub
    Public Enum UnitOpTypeEnum
        ReliefValve = 21
        Valve = 8
        CheckValve = 10
        ControlValve = 9
        PumpJct = 100
    End Enum
End Class

''' <summary>Used in SolveMod.KFactorsAndKnownFlows.vb.</summary>
Friend NotInheritable Class modSolverData
    Private Sub New()
    End Sub
    Public Enum CurveFitTypeEnum
        k_Factor
        Q_Factor
        K_Factor_Diameter
        Re_Factor
        W_Factor
        U_Factor
    End Enum
    Public Enum ControlVlvEnum
        ctrlvlvFlowQ
    End Enum
End Class

''' <summary>Used in SOLVMOD2.KFromCvOrKv.vb.</summary>
Friend NotInheritable Class ValveComponent
    Private Sub New()
    End Sub
    Public Enum VALVELOSSTYPE
        COEFFICIENTKV = 7 ' valve LossType 0 Cv, 1 K, 7 Kv (losstypeEnum); the Kv case converts with Kv_To_Cv (SOLVMOD2.KFromCvOrKv.vb:149, 204-206)
        COEFFICIENTCV = 5 ' read only in the relief valve's case (SOLVMOD2.KFromCvOrKv.vb:207), which takes Cv from MaxCv and RawDataSetCv: the valve fills them only for its loss type 5, Cv vs pressure (ReliefValve.ScenarioDataAndSolverSetup.vb:721-746); its constant Cv 0 takes LossValue (Case Else)
        COEFFICIENTK = 1
    End Enum
    Public Enum ReliefValveValveType
        POP_TYPE
    End Enum
End Class

''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
Friend NotInheritable Class SolveInfoClass
    Private Sub New()
    End Sub
    Public Enum FlowToleranceType
        RelativeFlowOnly = 1 ' FlowType: 0 absolute, 1 relative, 2 either, 3 both (AS_ToleranceUC.vb:552-559)
        AbsoluteFlowOnly = 0
        Either = 2
        Both = 3
    End Enum
    Public Enum RelaxationTypeEnum
        AutomaticRelaxation
    End Enum
End Class

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Friend NotInheritable Class JunctionRule
    Private Sub New()
    End Sub
    Public Enum JunctionType
        jTypeCheckValve = 10 ' compared with JctType: JunctionTypeEnum numbers; 0 (None) = no such junction type here
        jTypeValve = 8
        jTypeReliefValve = 21
        jTypeSpray = 16
        jTypeNodeFill = 0
    End Enum
End Class

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Friend NotInheritable Class FlowAndTransientCommon
    Private Sub New()
    End Sub
    Public NotInheritable Class DynamicCommon
        Private Sub New()
        End Sub
        Public Enum AccelerationSource
            Distance
        End Enum
    End Class
    Public Enum UnitsParameter
        DYNAMIC_TIME
    End Enum
End Class

''' <summary>Used in Optimization_Mod.PipeCostsAndOptimizeDiscrete.vb.</summary>
Friend NotInheritable Class SysCADConsts
    Private Sub New()
    End Sub
    Public Enum OptimizeFlagEnum
        Optimizable
        IsDesignVariable
        NotOptimizable
    End Enum
    Public Enum OptimizeLevelEnum
        UseCurrentSize
    End Enum
End Class

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Friend NotInheritable Class ASME97SteamAndWater
    Private Sub New()
    End Sub
    Public Enum SteamAndWaterPropertiesEnum
        ' The steam tables' property codes (GetASME97PropertyResults, ASME97Steam_Mod.vb:395-465): 4 density,
        ' 14 Cp, 17 Cp/Cv, 16 speed of sound, 13 viscosity, 12 thermal conductivity.
        Density = 4
        Cp = 14
        Gamma = 17
        SonicVelocity = 16
        Viscosity = 13
        ThermalConductivity = 12
    End Enum
End Class

''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
Friend NotInheritable Class ConstantsRevMod
    Private Sub New()
    End Sub
    Public Enum pipelegnumEnum
        pipelegupstream = 1 ' a junction's pipe slots PipeIndex(1), PipeIndex(2) (SolveMod.DesignVariableUpdates.vb:177-181)
        pipelegdown = 2
    End Enum
End Class

''' <summary>Used in Scenario.LoadScenario.vb.</summary>
Friend NotInheritable Class Tank_Cls
    Private Sub New()
    End Sub
    Public Enum TankTypeEnum
        xtsSimpleTank
    End Enum
    Public Enum KnownParametersInitiallyEnum
        xtspNotUsed
    End Enum
End Class

''' <summary>Used in SolveMod.SolverLegSetup.vb.</summary>
Friend NotInheritable Class Pump_Data
    Private Sub New()
    End Sub
    Public Enum PumpStateEnum
        ppState_ForcedOpen
        ppState_ForcedClosed
    End Enum
End Class

''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
Friend NotInheritable Class PDImpeller
    Private Sub New()
    End Sub
    Public Enum PDFlowrateTypes
        iFixed
        iSimplePeriodic
    End Enum
End Class

''' <summary>Used in Optimization_Mod.PipeCostsAndOptimizeDiscrete.vb.</summary>
Friend NotInheritable Class Optimizer
    Private Sub New()
    End Sub
    Public Enum SolverStatusEnum
        Normal
    End Enum
End Class

''' <summary>Used in DBCreate_Cost_Form.LoadAndFillTrees.vb, ModelDiagnostics_Form.vb.</summary>
Friend NotInheritable Class GeometryData
    Private Sub New()
    End Sub
    Public Enum zRestraintEnum
        restraintThinWalled1
        restraintThinwalled2
        restraintBuried
    End Enum
End Class

''' <summary>Used in ReliefValve.FillJctTypeGrid.vb.</summary>
Friend NotInheritable Class Bties
    Private Sub New()
    End Sub
    ''' <summary>Relief valve types as ReliefValve.JctConnectionsOK reads them: 1 and 3 take two pipes, 2 one.</summary>
    Public Enum reliefvalveTypeEnum
        relief_Internal = 1
        relief_ExitValve = 2
        relief_InLineExitValve = 3
    End Enum
End Class

''' <summary>Used in SolveMod.SolverLegSetup.vb.</summary>
Friend NotInheritable Class Spray_Objects
    Private Sub New()
    End Sub
    Public NotInheritable Class Spray_SourceData
        Private Sub New()
        End Sub
        Public Enum SprayFlowStateEnum
            ppState_ForcedFlowOpen
            ppState_ClosedNoFlow
        End Enum
    End Class
End Class

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Friend NotInheritable Class ReliefValveObj
    Private Sub New()
    End Sub
    Public Enum ReliefValveEnum
        ReliefValve_FullLift
        ReliefValve_Simple
    End Enum
End Class

''' <summary>Used in SolveMod.ForwardFlowAndResultChecks.vb.</summary>
Friend NotInheritable Class PipeVariables
    Private Sub New()
    End Sub
    Public Enum variableTypeEnum
        PipeOutputVarFlowRate
    End Enum
End Class

''' <summary>Used in Pump_Form.TransientGridAndGraphEvents.vb.</summary>
Friend NotInheritable Class PUD
    Private Sub New()
    End Sub
    Public Enum FlowTypeEnum
        ftVolumetric
        ftMass
    End Enum
End Class

''' <summary>Used in AFTGraphFunctions.MultiPumpCompositeCurve.vb.</summary>
Friend NotInheritable Class JunctionPump
    Private Sub New()
    End Sub
    Public Enum PumpTypeEnum
        AutoFill
        ElectricPump
    End Enum
End Class

''' <summary>Used in SolveMod.FluidOutputVars.vb.</summary>
Friend NotInheritable Class JunctionOps
    Private Sub New()
    End Sub
    Public Enum ReliefValvePressureTypeEnum
        rvprPositivePressure
        rvprDifferential
    End Enum
End Class

''' <summary>Used in Pipe.frm.vb, SolveMod.GeneralCostInfo.vb.</summary>
Friend NotInheritable Class Database
    Private Sub New()
    End Sub
    Public Enum dbCategEnum
        cmPipe
        cmPipeWorkmanshipCost
    End Enum
End Class

''' <summary>Used in SolveMod.JctDesignAlerts.vb.</summary>
Friend NotInheritable Class CompDispUnits
    Private Sub New()
    End Sub
    Public Enum TP
        FLOWTYPE
        DIFFPRESTYPE
    End Enum
End Class

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Friend NotInheritable Class zNFPAAccessMode
    Private Sub New()
    End Sub
    Public Enum NFPAAccessModeEnum
        NFPAOff
    End Enum
End Class

''' <summary>Used in GraphData_Form.ControlValveDataAndGraphTypes.vb.</summary>
Friend NotInheritable Class structJunction
    Private Sub New()
    End Sub
    Public Enum eObjectStateCondition
        eJctActive
    End Enum
End Class

''' <summary>Used in GraphData_Form.ControlValveDataAndGraphTypes.vb.</summary>
Friend NotInheritable Class structControlValve
    Private Sub New()
    End Sub
    Public Enum eControlValveType
        Plant
    End Enum
End Class

''' <summary>Used in Optimization_Mod.WorkspaceSizingAssignments.vb.</summary>
Friend NotInheritable Class modEnum
    Private Sub New()
    End Sub
    Public Enum nodetypeEnum
        nodetypeLoad
    End Enum
End Class

''' <summary>Used in Workspace_Layers_PipeJunction_UC.SettingsLoadSave.vb.</summary>
Friend NotInheritable Class UnitType_Cls
    Private Sub New()
    End Sub
    Public Enum StatusValues
        Active
    End Enum
End Class

''' <summary>Used in SOLVMOD2.KFromCvOrKv.vb.</summary>
Friend NotInheritable Class SystemControlClass
    Private Sub New()
    End Sub
    Public Enum RelockValveStateEnum
        CV_Locked
    End Enum
End Class

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Friend NotInheritable Class SprayObject
    Private Sub New()
    End Sub
    Public Enum SpraySprinklerTypeEnum
        Sprayer
    End Enum
End Class

''' <summary>Used in SOLVMOD2.ExpansibilityAndDataTypes.vb.</summary>
Friend NotInheritable Class JunctionVenturi
    Private Sub New()
    End Sub
    Public Enum LossTypeEnum
        rvStandard
    End Enum
End Class

''' <summary>Used in SOLVMOD2.ExpansibilityAndDataTypes.vb.</summary>
Friend NotInheritable Class JunctionOrifice
    Private Sub New()
    End Sub
    Public Enum LossTypeEnum
        rvSquareEdged
    End Enum
End Class

''' <summary>Used in SOLVMOD2.KnownPressureTempProps.vb.</summary>
Friend NotInheritable Class GeneralSolverDefinitions
    Private Sub New()
    End Sub
    Public Enum LegTypeEnum
        FlowLeg
    End Enum
End Class

''' <summary>Used in AssignedPressure_Form.frm.vb.</summary>
Friend NotInheritable Class EngUnits
    Private Sub New()
    End Sub
    Public Enum UnitType
        cTimeUnits = 24 ' unit family index (Units_Mod.UnitArraySetup.vb: 24 Time, 17 Convection Coefficient)
    End Enum
End Class

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Friend NotInheritable Class DesignAlertConstants
    Private Sub New()
    End Sub
    Public Enum Components
        Junction
    End Enum
End Class

''' <summary>Used in JunctionCommon.JctLabelAndImage.vb.</summary>
Friend NotInheritable Class DXApplication
    Private Sub New()
    End Sub
    Public Enum UseMethod
        USESYMBOLS = -1 ' UseFlowSymbols is True (-1) by default (ComponentData.SystemAndWorkspaceDefaults.vb:289, UserOptions_Form.LoadFileOptionsAndDefaults.vb:726)
    End Enum
End Class

''' <summary>Used in TeeWye_Form.ArrangementDiagramAndCopy.vb.</summary>
Friend NotInheritable Class CustomDataRecord
    Private Sub New()
    End Sub
    Public Enum CustomDataObjectEnum
        Junction
    End Enum
End Class

''' <summary>Used in ComponentData.SystemAndWorkspaceDefaults.vb.</summary>
Friend NotInheritable Class CompressibleFlow
    Private Sub New()
    End Sub
    Public Enum AccuracyEnum
        Detailed
    End Enum
End Class

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Friend NotInheritable Class Componentinfo
    Private Sub New()
    End Sub
    Public Enum ComponentTypes
        ControlValve
    End Enum
End Class

''' <summary>Used in Pump_Form.TransferPumpData.vb.</summary>
Friend NotInheritable Class CommonClass
    Private Sub New()
    End Sub
    Public Enum DesignAlertStateEnum
        iNewAlarmState
    End Enum
End Class

''' <summary>Used in CheckValve.SolverSetupAndGridCopy.vb.</summary>
Friend NotInheritable Class BaseJctDetails
    Private Sub New()
    End Sub
    Public Enum itemtypeEN
        NJEfpCheckvalve
    End Enum
End Class
