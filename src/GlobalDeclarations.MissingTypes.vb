' Stands in for the enumerations that the program's code names as GlobalDeclarations.<Enum>.<Member> but that
' were declared nowhere. Each holds only the members the code uses; unless a comment says
' otherwise the numbers are a guess: members count from 0 in order of first use, a None/Undefined
' member first.
Partial Module GlobalDeclarations
    ''' <summary>Item indexes of GraphData_Form's profile combos (designer: cmb_ProfilePathType "Plot Single Path" is 0; cmb_ProfileMaxMin "Maximum" is 2).</summary>
    Public Const olPipePath As Integer = 0
    Public Const olMaxProfile As Integer = 2
    ''' <summary>Used in Scenario.vb.</summary>
    Public Enum AccessTypeEnum
        READ_ONLY_ACCESS
    End Enum
    ''' <summary>Used in AnalysisSetup/FluidPropertiesData.vb.</summary>
    Public Enum AnalysisVariableTypes
        PressureDrop2Length
        FlowRate2Pressure
        Length2PressureDrop
        Pressure2FlowRate
        PressureDrop2Length_VarPipe
    End Enum
    ''' <summary>Used in GraphData_Form.GraphParamsLoad.vb.</summary>
    Public Enum animateEnum
        animateNone
        animateOutput
        animateSolver
    End Enum
    ''' <summary>Used in ExcelExportManager.SaveReadAndExecute.vb.</summary>
    Public Enum AppEnum
        fan
    End Enum
    ''' <summary>Used in Valve.vb.</summary>
    Public Enum BaseAreaEnum
        UserSpecifiedArea
        UserSpecifiedDiameter
        UpstreamPipeArea
        DownstreamPipeArea
        UpstreamRestrictedPipeArea
        DownstreamRestrictedPipeArea
    End Enum
    ''' <summary>Used in Pump_Form.ModelTabsOptionEvents.vb.</summary>
    Public Enum basisenum
        basisCurve
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum calpointEnum
        CalPointwall
    End Enum
    ''' <summary>Used in LibraryBrowser_UC.TreeViewEvents.vb.</summary>
    Public Enum cfTypeEnum
        cfPolynomial
        cfPoints
    End Enum
    ''' <summary>Used in SOLVMOD2.CompressibilityAndTemperature.vb.</summary>
    Public Enum Components
        comp_JunctionFlowKnown
        comp_JunctionPump
        comp_JunctionCV
        comp_JunctionBranch
    End Enum
    ''' <summary>Used in Optimization_Mod.SetupDesignVariables.vb.</summary>
    Public Enum ControlValveControlType
        FlowControl
    End Enum
    ''' <summary>Used in Optimization_Mod.SetupDesignVariables.vb.</summary>
    Public Enum ControlValveType
        FCV
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum ConvTypeEnum
        ConvTypeNone
    End Enum
    ''' <summary>Used in Scenario.CostSettingsAndProjectFluids.vb.</summary>
    Public Enum costEnergyCostSourceEnum
        sngEnergyCostNone
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum CurveFitEnum
        Polynomial1 = 1 ' the heat exchanger's curve fit: 1 polynomial, 2 table (HeatExchanger.FillJctTypeGrid.vb:55-67)
        Tabular1 = 2
    End Enum
    ''' <summary>Used in CurveFit_Form.FluidTransferAndRefDensity.vb, Valve.FillJctTypePopUp.vb.</summary>
    Public Enum CurveFitTypeEnum
        ' curvefittypeEnums codes: getCurveType gives the fluid polynomial (-3), the polynomial (1)
        ' or the X-Y table (2) (CurveFit_Form.NonNewtonianAndInsulation.vb:577-589); a valve's log fit is -7, and its
        ' "None" shows X-Y interpolated data (Valve.FillJctTypePopUp.vb:243).
        CurveFitType_None = 2
        curvefitPolyUser = -3
        curvefitPolyFirstOrder = 1
        curvefitDatatable = 2
        CurveFitType_Polynomial = 1
        CurveFitType_Log = -7
    End Enum
    ''' <summary>Used in SOLVMOD2.SolverOnlyArraysSetup.vb.</summary>
    Public Enum DatabaseSource
        ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 1 standard library, 2 Chempak): the
        ' standard branch reads the project fluid's molecular weight; the other is the Chempak
        ' test of SOLVMOD2.CompressibilityAndTemperature.vb:474 ("Pipe = 0 And DatabaseSource = 2").
        AFT_Fluid_Library = 1
        Alliance_Fluid_Library = 2
    End Enum
    ''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb, SOLVMOD2.CompressibilityAndTemperature.vb.</summary>
    Public Enum DatabaseSourceEnum
        ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 1 standard, 2 and 3 Chempak, 4 steam, 6
        ' REFPROP), by what each branch calls: Arrow the REFPROP composition routines, Data the
        ' Chempak ones, Excel paired with Data for the concentrations as 3 is with 2.
        AFT_SOLVER_Arrow = 6
        AFT_SOLVER_Data = 2
        AFT_SOLVER_Excel = 3
        DatabaseSourceProject = 1
        DatabaseSourceChempak = 2
        DatabaseSourceSteam = 4
        RefProp = 6
    End Enum
    ''' <summary>Used in DBCustom_Mod.vb.</summary>
    Public Enum dbInputDataType
        ' Library section numbers (DatabaseObject.dbFieldTypes, as ListDBSectionItems and GetDBSectionHeader
        ' take them): 20 is "[ADDITIONAL LOSSES]", which AddCustomAddLoss writes and ReadAddLosses reads.
        dbAllJunctionLossCstmFitLoss = 20
        ' Guesses no code shows, kept (1-4).
        dbFittingLossAddCritLen = 1
        dbFittingLossAddCritDiamWays
        dbFittingLossAddCritErgnClass
        dbFittingLossAddCustom
    End Enum
    ''' <summary>Used in SolveMod.FluidOutputVars.vb.</summary>
    Public Enum dbTypeEnum
        dbTypeEPANET
        dbTypeFULLRULES
    End Enum
    ''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
    Public Enum deltapressuretypeEnum
        deltapressuretypeHead
        deltapressuretypePressure
    End Enum
    ''' <summary>Used in SOLVMOD2.SolverOnlyArraysSetup.vb.</summary>
    Public Enum DemoTypes
        ' A demo whose number is not known: -1 matches no DemoType (0 is no demo).
        WaterHammerDemo = -1
    End Enum
    ''' <summary>Used in Version.vb.</summary>
    Public Enum DemoVersionTypes
        Not_Demo
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum eJctType
        jctPump = 17 ' JctType: JunctionTypeEnum.PUMP
    End Enum
    ''' <summary>Used in Workspace_Mod.PipeIndexFromTag.vb.</summary>
    Public Enum enumModelStatus
        Open
        Closed
    End Enum
    ''' <summary>Used in Workspace_Mod.PipeIndexFromTag.vb.</summary>
    Public Enum enumNode_Special_Conditions
        Not_Closed_Node
        AtModelBoundary
    End Enum
    ''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
    Public Enum eParameterUnitSettings
        Pressure
        DeltaPressure
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum eVariablePropType
        Pipe
        PipeSegment
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum eViscDataType
        NSL = 6 ' ViscosityModel.chb of the NSL scale data, as ViscosityDataChoiceEnum.NSL (SolveMod.XTSControlValvesAndSetup.vb:201 compares 6)
    End Enum
    ''' <summary>Used in SolveMod.ControlValveStateChange.vb.</summary>
    Public Enum ExitType
        Tabular
    End Enum
    ''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
    Public Enum exitTypeEnum
        ' The exit valve, with one pipe: the valve window writes ExitType -1 for an exit valve and 0
        ' for an inline one (Valve_Form.TransferValveData.vb), as PipeExitType.exitPressure reads it.
        ExitType_Atm = -1
    End Enum
    ''' <summary>Used in AnalysisSetup/TransientData.vb.</summary>
    Public Enum Finite_Difference_Method
        Forward_Difference
    End Enum
    ''' <summary>Used in Scenario.CostSettingsAndProjectFluids.vb.</summary>
    Public Enum fldType
        sngLiquid
    End Enum
    ''' <summary>Used in Optimization_Mod.SetupDesignVariables.vb.</summary>
    Public Enum FlowAreaTypeEnum
        Diameter
    End Enum
    ''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb.</summary>
    Public Enum FlowDirectionEnum
        FORWARD_FLOW
        REVERSE_FLOW
    End Enum
    ''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
    Public Enum flowEnum
        Flow
    End Enum
    ''' <summary>Used in SolveMod.TransientUpdate.vb.</summary>
    Public Enum flowPosEnum
        ' JFlowKnown.Position: "0-Inflow; 1-Outflow" (AssignedFlow.vb:32); the window stores 1 for
        ' outflow (AssignedFlow_Form.TransferFlowData.vb:50), as PosOutflow (UndeclaredConstants.vb:48).
        Outflow = 1
    End Enum
    ''' <summary>Used in SolveMod.ControlValveStateChange.vb.</summary>
    Public Enum FlowStateType
        FlowOn
        FlowOff
    End Enum
    ''' <summary>Used in AnalysisSetup/FluidPropertiesData.vb.</summary>
    Public Enum FluidDatabaseEnum
        ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb; the fluid panel's lists, AS_Fluid_GasUC.FluidListsAndAliases.vb:
        ' 1 standard, 2 and 3 Chempak, 4 steam tables, 6 and 7 REFPROP). The code uses each pair
        ' only together; the second of each is taken to be the higher number.
        RENVEVIA_DATABASE = 1
        CHEMPAK = 2
        SSL_CHEMPAK_DEFAULT = 3
        NIST_REFPROP = 6
        SSL_NIST_DEFAULT = 7
        CREST = 4 ' shown as "ASME Steam Tables" (FluidPropertiesData.vb:624)
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum FluidGammaSourceEnum
        Library
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum FluidInterpolationTypeEnum
        FilteredExhaustive = 2 ' the accuracy code shown as Standard: FluidAccuracyEnum.LowAccuracy (FluidPropertiesData.vb:695)
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum FluidLibrarySourceEnum
        ' SystemData.DatabaseSource codes: 2 and 3 Chempak, 6 and 7 REFPROP (as FluidDatabaseEnum);
        ' the code tests each pair only together.
        StandardChempak = 2
        Chempak = 3
        REFPROP = 6
        MultiREFPROP = 7
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum FluidLiquidDBEnum
        ' Pipe.AmbientFluidDB: the same default ambient fluid (AIR, REFPROP ID 2810321184) is
        ' written with 6 in Pipe_Cls.CopyDataFromGrid.vb:943; 6 is REFPROP (RefProp.vb:1728).
        FluidDBAirWater = 6
    End Enum
    ''' <summary>Used in AnalysisSetup/FluidPropertiesData.vb.</summary>
    Public Enum FluidPropertiesEnum
        FluidPropertiesConstant
        FluidPropertiesVariable
        FluidEnergyBalanceSingleFluid
        FluidEnergyBalanceMultipleFluids
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum FluidTypeEnum
        ' Fluid.FluidType codes, the same numbers as the top-level FluidTypeEnum: the fluid panel
        ' lists 0 user specified, 1 standard, 2 and 3 Chempak, 5 Bayer Liquor, 6 and 7 REFPROP
        ' (AS_Fluid_GasUC.FluidListsAndAliases.vb:20-135), 4 is steam (Fluid.vb:1269, Scenario.SystemPropertiesAndGSCControl.vb:64). The two
        ' Chempak members are tested only together.
        Arrow = 1
        BayerLiquor = 5
        Steam = 4
        ChemPlant = 3
        StandardChempak = 2
        NISTREFPROP = 6
        MultiREFPROP = 7
        UserSpecified = 0
    End Enum
    ''' <summary>Used in FourQuadEntryInfo.vb.</summary>
    Public Enum FourQuadRatedConditionType
        BEP_Estimate
        Design_Transformed_Trans_Flow
    End Enum
    ''' <summary>Used in AnalysisSetup/FluidPropertiesData.vb.</summary>
    Public Enum GammaSourceEnum
        GammaSourceUser
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum GravSourceEnum
        gNewtonian
    End Enum
    ''' <summary>Used in GSCMgr_Form.NewItemsAndTransferData.vb.</summary>
    Public Enum gscOperatorEnum
        gscOperationEQ = 2 ' GoalOperator: >= 1, = 2, <= 3 (AS_GSCGoalsUC.SetupAndTransferData.vb:333-342), as GSCGoalOperator
        gscOperationGE = 1
        gscOperationLE = 3
    End Enum
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
    Public Enum HeatRateFlowTypeEmum
        VOLUME
        MASS
    End Enum
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
    Public Enum HRCurveFitTypeEnum
        POLYNOMIAL_FIT = 1 ' HeatRateCurveFitType: 1 polynomial, 2 data (HeatExchanger.ScenarioDataAndDefaults.vb:487-492)
        CANON_DATAFILE = 2
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum HTResGroupEnum
        hrgInternalConvection
        hrgAmbientConvection
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum HTSolvedEnum
        AllInput
    End Enum
    ''' <summary>Used in SolveMod.PipeOptAndJctTransientOutput.vb.</summary>
    Public Enum HydPropEnum
        ptJctClosed
    End Enum
    ''' <summary>Used in Workspace_Mod.ScaleFlipAndClearObjects.vb.</summary>
    Public Enum JctEnumeration
        ' JctType codes (JunctionTypeEnum) of the junctions a Kbase selection takes.
        junctionPump = 17
        junctionValve = 8
        junctionHeatExchanger = 15
        junctionTank = 2
        junctionRegulator = 30 ' guessed: no regulator junction type here; past MaxJctType, matches none
        junctionCheckValve = 10
    End Enum
    ''' <summary>Used in DBCreate_Cost_Form.GridEditEvents.vb, DesignAlertMgr_Cls.vb, ExcelExportManager.TransientExport.vb, SOLVMOD2.JctConcentrationsAndEnthalpies.vb ….</summary>
    Public Enum jcttypeEnum
        ' JctObj().JctType codes, JunctionTypeEnum's numbers, each chosen by the junction data its
        ' branch reads (SolveMod.TransientUpdate.vb: JTank, JFlowKnown, JPresKnown, JValve, JControlValve,
        ' JCheckValve, JHeatExch, JSpray, JPump, JReliefValve, JThreeWayValve; SOLVMOD2.JctConcentrationsAndEnthalpies.vb: the
        ' branch's FlowJct, the exit's JPresKnown and the flow junction's JTank temperature, the
        ' separator's JSeparator; Scenario.vb:515 JValve; the summaries' counts,
        ' DesignAlertMgr_Form.ObjectListAndAlertFiles.vb:27-33).
        JctNone = 0
        JctTypeConventionalControlValve = 9
        JctTypeCentPump = 17
        FLOWJUNCTION = 2
        SEPARATOR = 26
        BRANCHJUNCTION = 1
        EXITJUNCTION = 4
        VALVETYPE = 8
        JctTankType = 2
        JctBoundedFlowType = 3
        JctBoundedPressureType = 4
        JctValve = 8
        JctControlValve = 9
        JctCheckValve = 10
        JctHeatExchanger = 15
        JctSpray = 16
        JctPump = 17
        JctReliefValve = 21
        JctThreeWayValve = 27
        PumpJctType = 17
        HexJctType = 15
        TankJctType = 2
        jtypeValveRV = 27 ' the valve whose third pipe the reverse direction names (ExcelExportManager.TransientExport.vb:168)
        ' The valve summary's five kinds, tested only together (DesignAlertMgr_Cls.vb:922): the five
        ' valve junction types; which name is which is not shown.
        ASOVJctType = 8
        GSOVJctType = 9
        RPRVJctType = 21
        SCJctType = 10
        SCRVJctType = 27
        ' Guessed: junction kinds of no junction type here (their Case in SolveMod.TransientUpdate.vb is empty),
        ' numbered past MaxJctType (29) so that they match no stored JctType.
        JctConnectionType = 30
        JctManifold
        JctTwoPhase_OBSOLETE
        JctOutlet
        JctMFJ
        JctAccumulator
        JctJFTank
        JctFixedVentArea
        JctEquipment
        JctTurbineTapZone
        JctRegulator
        JctOilAFE
        JctCalc
        JctReference
        JctSource
        JctPCV
        JctIgnore
        JctFanDrum
        JctFlowSplit
    End Enum
    ''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
    Public Enum junctionEventTabsEnum
        jctFirstEvent
        jctSecondEvent
    End Enum
    ''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
    Public Enum JunctionLossTypeEnum
        lossTypeEquivalentLength
        lossTypeDarby3K
        lossTypeFitting
        lossTypeReducedPort
        lossTypeLabyrinthAnnularPistonSeal
        lossTypePistonRing
        lossTypeCvKv
        lossTypeKv
        lossTypeCurveFit
        lossTypePump
    End Enum
    ''' <summary>Used in SOLVMOD2.DependentFlowUpdates.vb.</summary>
    Public Enum JunctionSpecialConditionEnum
        JCT_FREE
    End Enum
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb, TeeWye_Form.ArrangementDiagramAndCopy.vb.</summary>
    Public Enum JunctionType
        Heat_Exchanger = 15 ' JctType: JunctionTypeEnum.HEAT_EXCH (its pipes 1 and 2 are the hot and cold legs)
        jctTeeWye = 7 ' the type the tee/wye form initialises (TeeWye_Form.ArrangementDiagramAndCopy.vb:414): TEE_AND_WYE
    End Enum
    ''' <summary>Used in Valve_Form.PctOpenGridFillAndHelp.vb.</summary>
    Public Enum JunctLossTypeEnum
        JLossTypeValveDiameter
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum layerDisplayEnum
        LayerBoth = 5 ' a new pipe is shown: ShowOnWorkspace 5 (Pipe_Cls.FillMDGrid.vb:517), as a new junction (JunctionCommon.InitializeAndAddPipe.vb:339)
    End Enum
    ''' <summary>Used in SolveMod.ControlValveStateChange.vb.</summary>
    Public Enum LossType
        Tabular
    End Enum
    ''' <summary>Used in CheckValve.ChangeParamsAndLossFactors.vb, HeatExchanger.FillJctTypeMDGrid.vb, SolveMod.TeeStraightLossRounded.vb.</summary>
    Public Enum LossTypeEnum
        lossKvUnits = 7 ' a check valve's Kv (CheckValve.ChangeParamsAndLossFactors.vb:650 converts it to Cv; CheckValve.ModelDataGridFill.vb:75)
        kOff = 1 ' Guessed
        User = 2 ' Guessed
    End Enum
    ''' <summary>Used in Workspace_Mod.JctIndexAndPopups.vb.</summary>
    Public Enum ModelStatusConstants
        Connection_Analysis_Failed
        Control_Valve_Open_When_Closed
        Closed_Valve
        Relief_Valve_Open_When_Closed
        Closed_Junction
        Open_Junction
        AreaClosed
    End Enum
    ''' <summary>Used in SolveMod.PipeOptAndJctTransientOutput.vb.</summary>
    Public Enum MultiScenDisplayEnum
        MS_CurrentScenarioOnly
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum nslODEenum
        None
        NSLDuffy
        NSLBrecht
        PowerLaw
        Bingham
        Wilson
        Homogeneous
        Wasp
        HerschelBulkley
        FCFSlurry
        Heterogeneous
    End Enum
    ''' <summary>Used in SolveMod.ControlValveStateChange.vb.</summary>
    Public Enum ObjectStatusType
        IgnoreObject
    End Enum
    ''' <summary>Used in Optimization_Mod.LinkGroupsAndGroupCosts.vb.</summary>
    Public Enum objJunctionType
        jctFlowControlPump = 17 ' JctType codes by the data read (Optimization_Mod.LinkGroupsAndGroupCosts.vb:300): JPump, JControlValve
        jctFlowControlValve = 9
    End Enum
    ''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb.</summary>
    Public Enum OpenLegTypeEnum
        ' A solver leg of a type below it is open (SOLVMOD2.JctConcentrationsAndEnthalpies.vb counts its flow into a
        ' junction): legtypeClosed's number, the first type that is not (SolverLegObject.legtypeEnum).
        INACTIVE = 8
    End Enum
    ''' <summary>Used in Optimization_Mod.LinkGroupsAndGroupCosts.vb.</summary>
    Public Enum OptFlagEnum
        optflagControlValveDesign
    End Enum
    ''' <summary>Used in Valve.vb.</summary>
    Public Enum OptimizeEnum
        RealDiameter
    End Enum
    ''' <summary>Used in Pump.FillJctTypeGrid.vb.</summary>
    Public Enum OptimizeFlagEnum
        PrimSecOptRun
    End Enum
    ''' <summary>Used in Scenario.vb.</summary>
    Public Enum OptimizeLevelEnum
        Minimize_Annual_Cost
        Find_best_Compromise
    End Enum
    ''' <summary>Used in SolveMod.TeeStraightLossRounded.vb.</summary>
    Public Enum OptimizeStatus
        Normal
        ContinuousSizing
        DiscreteSizing
    End Enum
    ''' <summary>Used in SolveMod.PipeValuesFromOutFile.vb.</summary>
    Public Enum OptPipeOutputIndexEnum
        SizeIndex
        MaxVelocity
    End Enum
    ''' <summary>Used in RENVEVIAJunctionImages.vb.</summary>
    Public Enum Orientation
        South
        West
        NorthWest
        NorthEast
        East
        SouthWest
        SouthEast
    End Enum
    ''' <summary>Used in Spray_Form.TransientMembersAndConstants.vb.</summary>
    Public Enum ParamType
        ParamTypeTime
    End Enum
    ''' <summary>Used in SOLVMOD2.CvKvFromK.vb as PreferredUnits and GetCustomDisplayUnit indexes: unit families (Units_Mod.UnitArraySetup.vb: 6 Pressure, 24 Time, 25 Heat Rate).</summary>
    Public Enum ParmIndexEnum
        parmHEATRATE = 25
        parmTIME_FOR_RPT = 24
        parmPRESSURE = 6
    End Enum
    ''' <summary>Used in RefProp.vb.</summary>
    Public Enum PathTypes
        RefpropFluidsPath = 19 ' PathObj(19), set up in FileIO_Mod.GlobalPathSetup.vb
    End Enum
    ''' <summary>Used in Pump.FillJctTypeGrid.vb.</summary>
    Public Enum PeclConfigTypeEnum
        CAVARAJAPAC
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum PressType
        HeadLoss
    End Enum
    ''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
    Public Enum PropertyOptionEnum
        NoTemperatureBasedProp
    End Enum
    ''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
    Public Enum PropGridPageEnum
        ' The copy level of the settings-only copy: the other junction types' CopyJctTypeFrom copy
        ' the same pressure, flow, curve-fit and reference-density settings at CopyLevel = 6
        ' (CheckValve.CopyAndPropertyChecks.vb, Screen_Cls.vb; JunctionCommon.CopyMeFrom passes level 6 on), and 0 is
        ' the full copy.
        Settings = 6
    End Enum
    ''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
    Public Enum pumpcontrolifexceedsEnum
        pumpcontrolifalways
        pumpcontrolifexceeds
        pumpcontrolifbelow
    End Enum
    ''' <summary>Used in Optimization_Mod.SetupDesignVariables.vb.</summary>
    Public Enum PumpControlTypeEnum
        PumpControlSpeed
    End Enum
    ''' <summary>Used in Optimization_Mod.SetupDesignVariables.vb.</summary>
    Public Enum PumpImpellerVariation
        Ratio
        Size
    End Enum
    ''' <summary>Used in Pump.TransientSetupAndHeadRise.vb, Pump.FillJctTypeGrid.vb.</summary>
    Public Enum PumpPressureTypeEnum
        Pressure
        Head
        MOTORPUMP
    End Enum
    ''' <summary>Used in Pump.TransientSetupAndHeadRise.vb.</summary>
    Public Enum PumpRange
        WaterOperation_IntegratesHO
    End Enum
    ''' <summary>Used in Workspace_Mod.JctIndexAndPopups.vb.</summary>
    Public Enum ReliefValveStateConstants
        Closed = 1 ' the relief valve's ValveState: 0 open (ReliefValve.JctTypeBuildAndPopUp.vb:106), 1 closed (reliefvalveOpenCloseEnum)
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum RestrainEnum
        RestMidClamped
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum ReturnAreaOptionEnum
        UpPipe
        DnPipe
        UserConstantArea
        NoReturn
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum roughtypeEnum
        roughtypeEqLen
    End Enum
    ''' <summary>Used in SolveMod.JctInputVars.vb.</summary>
    Public Enum scPipeSysStatEnum
        ' A junction's ModelStatus as the output shows it after 0 "Normal" (SolveMod.JctInputVars.vb:118-133): 1 closed by user,
        ' 3 closed by a junction and 4 a breached pipe carry no flow with 1 (SolveMod.JctSpecificData.vb:724-729), as Mod_StatEnum's 11-13 follow.
        scUserClosed = 1
        scUserOpened
        scJunctionClosed
        scPIPEBreached
        scFailedClosed
        scFailedOpen
        scCrackedOpen
        scIndent
        scDeadendRelief
        scDecoupled
    End Enum
    ''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
    Public Enum sizeReportEnum
        SizeOnly
        ReportOnly
        ReportAndSize
    End Enum
    ''' <summary>Used in Workspace_Form.MouseUpAndSelection.vb.</summary>
    Public Enum SnapToGridEnum
        SnapToGridOff
    End Enum
    ''' <summary>Used in Pump.CopyJctTypeFrom.vb.</summary>
    Public Enum SolutionStatusEnum
        complete
        incomplete
    End Enum
    ''' <summary>Used in Pump.TransientSetupAndHeadRise.vb.</summary>
    Public Enum SolveModeEnum
        Forward
    End Enum
    ''' <summary>Used in SolveMod.PipeOptAndJctTransientOutput.vb.</summary>
    Public Enum SpecConditionEnum
        spc_Closed
        spc_ClosedByController
    End Enum
    ''' <summary>Used in Valve.vb.</summary>
    Public Enum SpecialConditionEnum
        ValveNone
        ValveClosed
    End Enum
    ''' <summary>Used in SolveMod.ControlValveStateChange.vb.</summary>
    Public Enum SpecialConditionType
        SprayNozzleEESFlowRate
    End Enum
    ''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
    Public Enum SpecialJctType
        SJ_BAD_FLAG
    End Enum
    ''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
    Public Enum specialJunctionConditionEnum
        specialJunctionCondition_None
        specialJunctionCondition_Closed
    End Enum
    ''' <summary>Used in Workspace_Mod.JctIndexAndPopups.vb.</summary>
    Public Enum SprayFlowConstants
        Spray
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum SystemFittingLossPressureTypeEnum
        JunctionStaticPressure
    End Enum
    ''' <summary>Used in Pipe_Cls.DesignConditionsAndMST.vb.</summary>
    Public Enum SystemInitialFlowTypeEnum
        [Static]
        Stagnation
        Velocity
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum TDependentPercentEnum
        Percent_Values
    End Enum
    ''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
    Public Enum thermaleffectypeEnum
        thermaleffectypeAdiabatic
        thermaleffectypePolytropic
        thermaleffectypeEfficiencyData
    End Enum
    ''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
    Public Enum TOrPOptions
        NoPropertyChange
    End Enum
    ''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
    Public Enum transeventcontcomparisonEnum
        transeventCompEquals
    End Enum
    ''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
    Public Enum transeventparametersEnum
        testransparamRelativeAlarmState
        testransparamAbsAlarmState
        testransparamMultiCondition
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum TransientRepeatType
        Repeat_No
    End Enum
    ''' <summary>Used in Valve.vb.</summary>
    Public Enum transSpecialEnum
        NoTransientCondition
        IgnoreTransient
    End Enum
    ''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
    Public Enum TriStateConstants
        TriTrue = -1 ' HighlightOn is a Boolean (Valve_Form.TransientAndCostOptions.vb:57): True -1, False 0
        TriFalse = 0
    End Enum
    ''' <summary>Used in HeatExchanger.FillJctTypeMDGrid.vb.</summary>
    Public Enum TSpecialConditionEnum
        NoSpecialCondition
        IgnoreTransient
    End Enum
    ''' <summary>Used in SOLVMOD2.DependentFlowUpdates.vb.</summary>
    Public Enum TypeOfJctEnum
        ' JctType codes (JunctionTypeEnum), by the data each branch of SOLVMOD2.DependentFlowUpdates.vb reads: JPump,
        ' JControlValve, JSpray; the normal junction's own FlowJct is the branch's; the tank and the
        ' pressure-setting junction end a leg whose flow summation cannot fix.
        ePump = 17
        eControlValve = 9
        eNormalJct = 1
        eElevationChange = 30 ' guessed: no junction type here; past MaxJctType, matches none
        eSpray = 16
        eTank = 2
        ePressureControl = 4
    End Enum
    ''' <summary>Used in Pump_Form.ModelTabsOptionEvents.vb.</summary>
    Public Enum types
        ASCompressor
        ASPump
    End Enum
    ''' <summary>Used in Pipe_Cls.InputProperties.vb.</summary>
    Public Enum unitsTypesEnum
        unitsCostMult
    End Enum
    ''' <summary>Used in ReliefValve.vb.</summary>
    Public Enum UnitType
        MassFlow
        UserVolumeFlow
        StdVolume_Flow
        GagePressure
        Pressure
        PressureDrop
    End Enum
    ''' <summary>Used in Pipe_Cls.InitializeAndCostDBs.vb.</summary>
    Public Enum unityEnum
        UnitCost
        UnitYears
    End Enum
    ''' <summary>Used in Pump_Form.CategoryAndTakeoffEvents.vb.</summary>
    Public Enum UserPressureType
        BarHead
        BarSurface
    End Enum
    ''' <summary>Used in ReliefValve.vb.</summary>
    Public Enum ValveFlowType
        MassFlow
        VolumetricFlow
        StdVolFlow
    End Enum
    ''' <summary>Used in ReliefValve.vb.</summary>
    Public Enum ValvePressureType
        StaticPressure
    End Enum
    ''' <summary>Used in Workspace_Mod.JctIndexAndPopups.vb.</summary>
    Public Enum ValveStateConstants
        ' ValveState 0 open, 1 closed: the check valve (SolveMod.SpecialJctStatus.vb:744-746) and the relief valve
        ' ("initially open" 0, ReliefValve.JctTypeBuildAndPopUp.vb:106; reliefvalveOpenCloseEnum).
        ValveClosed = 1
        Open = 0
        Closed = 1
    End Enum
    ''' <summary>Used in ComponentData.SystemPropertyParameters.vb.</summary>
    Public Enum ViscosityConstantEnum
        KB
        CorrFact
        KHB
        nHB
        MuP
        Tau0
        syHB
    End Enum
    ''' <summary>Used in Scenario.CostSettingsAndProjectFluids.vb.</summary>
    Public Enum vproperty
        sngVariableProperty = 1 ' SystemData.VariableProperties 1, fluidVariablePropertiesVariable
    End Enum
End Module
