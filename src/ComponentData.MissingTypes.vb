' Stands in for the enumerations that the program's code names as ComponentData.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module ComponentData
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum AccelerationTypeEnum
        GravityConstant
        Rotational
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum alertStateEnum
        Alert
    End Enum
    ''' <summary>Used in GraphData_Form.ControlValveDataAndGraphTypes.vb, SOLVMOD2.vb, SizingDesignRequirements_UC.DeleteAndDuplicateDR.vb.</summary>
    Public Enum componentTypeEnum
        ' JctType codes and NumberOfComponentTypes indices: JunctionTypeEnum's numbers, by the data
        ' each use reads (the JctControlValve list, JPump, JSpray, JReliefValve; the boundary
        ' junctions of GraphData_Form.ControlValveDataAndGraphTypes.vb:382, the tank being the program's reservoir).
        eJCT_CONTROL_VALVE = 9
        eJCT_PUMP_ADV_SYS = 17
        eJCT_ASSIGNED_PRESSURE = 4
        eJCT_RESERVOIR = 2
        ComponentType_Spray = 16
        ComponentType_ReliefValve = 21
        PumpComponentType = 17
        ControlValveComponentType = 9
        ' Guessed: no junction type here; past MaxJctType (29), so they match none.
        eJCT_REGULATOR = 30
        eJCT_PUMP_REGULATOR
        eJCT_TANK_SIMPLE
        eJCT_SINK
    End Enum
    ''' <summary>Used in SolveMod.OptDebugAndArchiveRead.vb.</summary>
    Public Enum CompTypeEnum
        ' NumberOfComponentTypes indices (JunctionTypeEnum): the pump junction is the compressor
        ' here (SOLVMOD2.DependentFlowUpdates.vb:178), the control valves are read from JctControlValve.
        Compressor = 17
        Pump = 17
        ControlValve = 9
    End Enum
    ''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
    Public Enum ConnectionEndEnum
        connInlet = 1 ' a junction's pipe slots PipeIndex(1), PipeIndex(2) ("inlet pipe 1", SOLVMOD2.SonicAndValveCvFlow.vb:246; SolveMod.DesignVariableUpdates.vb:177-181)
        connOutlet = 2
    End Enum
    ''' <summary>Used in ExcelExportManager.DesignReqExport.vb.</summary>
    Public Enum ConstraintIndexEnum
        Min
    End Enum
    ''' <summary>Used in Valve_Form.ButtonsAndReducedPortLoss.vb.</summary>
    Public Enum copyJctEnum
        copyJctEverythingExceptNames
    End Enum
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum CustomFluidDBFile
        RENVEVIAStandard
    End Enum
    ''' <summary>Used in Start_Form.vb.</summary>
    Public Enum CVOptParametersEnum
        valvept_interval
    End Enum
    ''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
    Public Enum DatabaseMode
        ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 2 Chempak, 6 REFPROP), by the routines
        ' each branch calls (SOLVMOD2.ChempakSetupAndOrificeArea.vb:79-85).
        langChemPak = 2
        langRefProp = 6
    End Enum
    ''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
    Public Enum DataManagementConstants
        UseFileNotInMemory
        RemoveData
    End Enum
    ''' <summary>Used in ScenarioManager.LayersAndRecursiveWrites.vb.</summary>
    Public Enum DemoStatusEnum
        DemoStatusNone
    End Enum
    ''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
    Public Enum DesignAlertsEnum
        DesignAlertCaution
    End Enum
    ''' <summary>Used in Workspace_Mod.PasteAndUndo.vb.</summary>
    Public Enum dlgGridLineStyleEnum
        gsSolid
        gsDash
        gsDot
        gsDashDot
        gsDashDotDot
    End Enum
    ''' <summary>Used in NominalDiameter_Form.vb.</summary>
    Public Enum eDataTypes
        et_AbsolutePressure
    End Enum
    ''' <summary>Used in NominalDiameter_Form.vb.</summary>
    Public Enum eGeometry
        CYLINDRICAL
        ELBOW
        RECTANGULAR
        ROUND_DUCT
        DUCT
    End Enum
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum FluidAccuracyEnum
        HighAccuracy = 1 ' stored codes: High 1, Standard 2 (AS_Fluid_GasUC transfer)
        LowAccuracy = 2
    End Enum
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum FluidDatabase
        RENVEVIAStandard = 1 ' SystemData.DatabaseSource codes the property routines test
        ChempakDB = 2
        ASME1967 = 4
        REFPROP = 6
    End Enum
    ''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
    Public Enum FluidDatabaseSource
        ' SystemData.DatabaseSource codes, as ComponentData.FluidDatabase above.
        STANDARD = 1
        CHEMPAK = 2
        ASME_STEAM = 4
        REFPROP = 6
    End Enum
    ''' <summary>Used in DesignAlert.vb.</summary>
    Public Enum forceSumOutputParams_HeaderOnly
        fluidforce
        requiredforce
        nominalforce
    End Enum
    ''' <summary>Used in DesignAlert.vb.</summary>
    Public Enum jctOutputParams_HeaderOnly
        psia_Inlet
        psia_Outlet
        psig_Inlet
        psig_Outlet
        Pressure_Drop
        Pressure_Drop_W
        Pressure_Rise
        Pressure_Rise_W
        jctOutputParams_head_head_oft_Inlet
        jctOutputParams_head_head_oft_Outlet
        pressure_head_oft_Inlet
        pressure_head_oft_Outlet
    End Enum
    ''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
    Public Enum JctSpecialCondition
        VirtualVRVMAXIMUM
    End Enum
    ''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
    Public Enum JunctionLossesType
        ' Valve LossType 0 Cv, 7 Kv (losstypeEnum): SonicFlowWithCvKv takes the first branch's value as the
        ' Cv itself and converts the second's with Kv_To_Cv (SOLVMOD2.SonicAndValveCvFlow.vb:58-98).
        KFACTOR = 0
        Cv = 7
        BrooksFlowRate
        GPSASTD787
    End Enum
    ''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
    Public Enum JunctionStatusEnum
        STAT_FULL_OPEN_1
        STAT_FULL_OPEN_2
    End Enum
    ''' <summary>Used in SOLVMOD2.vb.</summary>
    Public Enum KFactorRadioEnum
        radRho
        radVelocity
    End Enum
    ''' <summary>Used in SOLVMOD2.vb.</summary>
    Public Enum KFactorTypeEnum
        GenericCurveFit
        UseCurveFitData
    End Enum
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum MixtureFractionEnum
        MassFractionType = 1 ' FractionUnitsType 1 mass, 2 mole, as MixtureFractionUnits (AS_Fluid_GasUC.TransferFluidData.vb:204-206)
        MoleFractionType = 2
    End Enum
    ''' <summary>Used in Start_Form.vb.</summary>
    Public Enum OptParametersEnum
        pump_datum_el
    End Enum
    ''' <summary>Used in Workspace_Layers_UC.ToolbarAndLayerEdits.vb.</summary>
    Public Enum OutputStyleEnum
        outputAll
    End Enum
    ''' <summary>Used in SolutionProgress_Form.vb.</summary>
    Public Enum outputTypeStyle
        ' OutputToPrinter/OutputToFile hold a check box's state (OutputControl_Form.LoadAndTransferOutputData.vb; 1 in
        ' SolveMod.RunSolver.vb:1087).
        PRINTOUTPUT = 1
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum overwriteCode
        DoNotOverwrite
        OverwriteRaw
        ChangeRef
    End Enum
    ''' <summary>Used in DesignAlert.vb.</summary>
    Public Enum PipeOutputParams_HeaderOnly
        FlowRate_lbm_s
        FlowRate_cfs
        ' A design alert's Parameter is a pipe output parameter number: the Design Alert Manager
        ' offers velocity as 7 (DesignAlertMgr_Form.AlertObjectSelection.vb; Velocity Average, AFTAPIParameters.PipeOutputMappings.vb),
        ' and the literals below (41, 44 enthalpy, 123 saturation temperature, 140, 141 EGL, HGL) are
        ' numbers of the same table.
        Velocity = 7
        Pressure_psia_Avg
        Pressure_psia_Max_W
        Pressure_psig_Avg
        Pressure_psig_Max
        Pressure_psig_Max_W
        Pressure_psig_Min
        Pressure_psig_Min_W
        Gradient_Psi_per_ft
        Level
        Temp_K_Avg
        Temp_K_Max
        Temp_K_Max_W
        Temp_K_Min
        Temp_K_Min_W
        Temp_F_Avg
        Temp_F_Max
        Temp_F_Max_W
        Temp_F_Min
        Temp_F_Min_W
        Pressure_psia_Min_W
        JctHead
    End Enum
    ''' <summary>Used in TeeWye_Form.OptionAndTabEvents.vb.</summary>
    Public Enum pressureHeadUnits
        pressureHeadUnitsHead
        pressureHeadUnitsPressure
    End Enum
    ''' <summary>Used in DesignAlert.vb.</summary>
    Public Enum pumpsumOutputParams_HeaderOnly
        actual_head_oft
        pressurerise
        Flowrate_cfs
        Flowrate_lbm_s
        required_npsha_oft
        slurry_friction_ft_oft
        power_Btu_per_sec
        fractioncritical
        Pressure_psia_Inlet
        pressure_head_oft_Inlet
        Pressure_psia_Outlet
        pressure_head_oft_Outlet
        NPSHR_ft
        DifferentialHead_ft
    End Enum
    ''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
    Public Enum SpecificHeatRatioEnum
        InternalDatabase
        UserSpecified
    End Enum
    ''' <summary>Used in SolveMod.TankSumOutputVars.vb.</summary>
    Public Enum tankType
        FiniteVolume
        Infinite
    End Enum
    ''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
    Public Enum transientDataIndexEnum
        OpeningTransientIndex
        ClosingTransientIndex
    End Enum
    ''' <summary>Used in DesignAlert.vb.</summary>
    Public Enum valvesumOutputParams_HeaderOnly
        pressuredrop
        pressure_head_oft_Inlet
        factor
        KE
        flowcurvatureindex
        velocityratio
        xsarea_oft
        Flowrate_cfs
        Flowrate_lbm_s
        Pressure_psia_Inlet
        Pressure_Gage_psia_Outlet
        pressure_head_oft_Outlet
        ReliefValveFlowrate_cfs
        ReliefValveHead_ft
        ReliefValvePressure_Inlet_psia
        ReliefValvePressure_Inlet_psig
        ReliefValvePressure_Outlet_psia
        ReliefValvePressure_Outlet_psig
        DifferentialHead_ft
        DifferentialPressure
    End Enum
    ''' <summary>Used in SolveMod.AccumulatedAndValveTransient.vb.</summary>
    Public Enum WrapHeadersEnum
        WrapHeadersOneLine
    End Enum
End Module
