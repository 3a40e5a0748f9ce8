''' <summary>
''' Constants that the program's code uses by name but that were declared nowhere and whose values
''' the code does not show. Unless a line says otherwise each value is a GUESS: the constants first
''' used in one file are numbered from 0 in the order they appear there, so constants compared in the
''' same place differ. Strings hold their own name.
''' </summary>
Friend Module UndeclaredConstantsGuessed

    ' First used in Graphics.GraphDataClassesAndAnimation.vb.
    Friend Const LAYERID_NULL_VALUE As Integer = 0

    ' First used in AS_CostUC.vb.
    Friend Const optenergyCostDatabases As Integer = 0
    Friend Const optenergyCostThis As Integer = 1
    Friend Const OptControlCalcOutputCostsNoOptimization As Integer = 2
    Friend Const optctrlMethodUNCONST As Integer = 3
    Friend Const optctrlMethodDOTBox As Integer = 4
    Friend Const optctrlMethodDOTCONJG As Integer = 5
    Friend Const optctrlMethodDOTSECANT As Integer = 6
    Friend Const optctrlMethodDOTNEWTON As Integer = 7
    Friend Const optctrlMethodGABinary As Integer = 8
    Friend Const optctrlMethodGAInteger As Integer = 9
    Friend Const optctrlMethodGANOOPTIMIZE As Integer = 10
    Friend Const optctrlMethodGAPRUNE As Integer = 11
    Friend Const optctrlMethodGASHUFFLE As Integer = 12
    Friend Const optctrlthiscalc As Integer = 13
    Friend Const optctrloptcontrol As Integer = 14
    Friend Const optctrlobjective As Integer = 15
    Friend Const optctrlSystemLife As Integer = 16
    Friend Const optctrlInterestInflationRate As Integer = 17
    Friend Const optctrlMaximumInitialCost As Integer = 18
    Friend Const optctrlEnergyCost As Integer = 19
    Friend Const optctrlAllData As Integer = 20

    ' First used in AS_TransientDurationUC_Fathom.vb.
    Friend Const COMPLEXITY_ENTERPRISE As Integer = 0

    ' First used in Bend.vb.
    Friend Const roughnessTypeScaleOnly As Integer = 3 ' not a guess: Hazen-Williams, the roughness type whose C the fitting tables take (Valve.CopyJctTypeDataFromGrid.vb, Valve.LossFactorAndMultipliers.vb)
    Friend Const elbowlosstype3KDarbySpecify As Integer = 16 ' the elbow's user 3-K (darby3KLossTypeElbowEnum.darby3KLossTypeElbowUser)

    ' First used in AssignedPressure.vb.
    Friend Const GSC_PRESSURE As Integer = 0
    Friend Const GSC_TEMP As Integer = 2 ' not a guess: an assigned pressure's variable 2 is its temperature (GetGSCVarText, Optimization_Mod.SetupDesignVariables.vb TemperatureSolver)
    Friend Const GSC_ELEVATION As Integer = 1 ' not a guess: variable 1 is its elevation (GetGSCVarText, Optimization_Mod.SetupDesignVariables.vb JctElevation)

    ' First used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.
    Friend Const copyjctotherdata As Integer = 0
    Friend Const copyjcttoformdata As Integer = 1

    ' First used in BatchManager_Form.vb.
    Friend Const EnableHPTFeatures As Boolean = False ' guess: optional features off

    ' First used in AssignedFlow_Form.LoadFlowData.vb.
    Friend Const reviewNone As Integer = 0
    Friend Const TransEvent_Multi_Condition As Integer = 1
    Friend Const TransEvent_TimerElapsed As Integer = 2
    Friend Const TransEvent_StepsCompleted As Integer = 3
    Friend Const TransEvent_Cycle As Integer = 4
    Friend Const TransEventOp_ValueBetween As Integer = 5
    ' Not guessed: the OptimizeFlag values of ObjOptimizeFlagEnum.
    Friend Const AutoSizeDoNotSize As Integer = ObjOptimizeFlagEnum.objoptimizeFlag_DoNotInclude
    Friend Const AutoSizeRunReport As Integer = ObjOptimizeFlagEnum.objoptimizeFlag_CostReportOnly
    Friend Const AutoSizeActive As Integer = ObjOptimizeFlagEnum.objoptimizeFlag_IncludeAll

    ' First used in CodeBase.Units_Mod.vb.
    Friend Const BOILOFF_VALVE As Integer = 0
    Friend Const OBJ_FINAL_RUN As Integer = 1
    Friend Const PRIMARY_ONLY As Integer = 2
    Friend Const POP_ACTION As Integer = 3
    Friend Const TRAVELING_FLAPPER As Integer = 4
    Friend Const OBJ_SIMPLE_CHECK As Integer = 5
    Friend Const CONTROLLED_EXIT As Integer = 6
    Friend Const DIAMETER_SPECIFIED As Integer = 7
    Friend Const RATING_CURVE As Integer = 8
    Friend Const UNIT_TYPES_NONZERO As Integer = 9
    Friend Const CONST_FLOW As Integer = 10
    Friend Const CONST_ENERGY As Integer = 11
    Friend Const CONST_PRESSURE As Integer = 12
    Friend Const CONST_HEAD As Integer = 13
    Friend Const CONT_PRESSURE As Integer = 14
    Friend Const CONT_DISCHARGE_PRESSURE As Integer = 15
    Friend Const CONT_FLOW As Integer = 16
    Friend Const CONT_DISCHARGE_FLOW As Integer = 17
    Friend Const OBJ_FINAL_JUNCTION As Integer = 18
    Friend Const OBJ_WAYPOINT As Integer = 19
    Friend Const INIT_FLOW As Integer = 20
    Friend Const INIT_MASS_FLOW As Integer = 21
    Friend Const DIRECT_ROUGHNESS As Integer = 22
    Friend Const CYLINDRICAL_PIPE As Integer = 23
    Friend Const REC_CHANNEL As Integer = 24
    Friend Const COILED_PIPE As Integer = 25

    ' First used in Units_Mod.CvKvAndUnitFilters.vb.
    Friend Const NumUnitFamilies As Integer = 45 ' unit families 0 (Length) to 44 (Sound Power Level)

    ' First used in ComponentData.SystemAndWorkspaceDefaults.vb.
    Friend Const UnitTypesLastItem As Integer = 44 ' the last unit family: PreferredUnits(44) (ComponentData.PulsationAndWorkspaceInfo.vb:156), NumUnitFamilies - 1

    ' First used in Workspace_Mod.JctIndexAndPopups.vb.
    Friend Const AllwaysSearchByIndex As Integer = 0

    ' First used in CommonStrings.vb. ActionType: 1 add set, 2 update, 3 compare, 4 delete
    ' (CommonStrings.vb:863); the data origin is set on delete, 4, as Bend.vb:2856 does.
    Friend Const EnumAddS_Action As Integer = 1
    Friend Const EnumDeleteS_Action As Integer = 4
    Friend Const EnumUpdateS_Action As Integer = 2
    Friend Const EnumCompareS_Action As Integer = 3

    ' First used in CreateCandidateSet_Form.vb.
    Friend Const AFT_HELP_NULL_ENTRY As Integer = 0

    ' First used in CostControl_Form.vb.
    Friend Const poweruptoEnum As Integer = 0

    ' First used in DBCustom_Mod.ReadCostsAndAddLosses.vb.
    ' DBLoss: the additional losses' library section (dbFieldTypes.dbFieldCustomFittingLoss, as
    ' dbInputDataType.dbAllJunctionLossCstmFitLoss). DBMaster and DBLibFromModel are compared with a
    ' source type (ReadAddLosses' read-only items) and with a category (the cost readers): DBLibFromModel
    ' is 3 both ways, the other source type the insulation reader makes read-only (ReadInsulationNames)
    ' and the category read encrypted (MeansCostData, as SetInternalFields reads it). DBMaster: a guess.
    Friend Const DBLoss As Integer = 20
    Friend Const DBMaster As Integer = 1
    Friend Const DBLibFromModel As Integer = 3
    ' The cost sections each reader then finds (CostMgr: ReadAllAddLossCosts 13, ReadAllEnergyCosts 15,
    ' ReadAllJctCosts 11; ReadPipeMaterialCosts tests its own 12 by number). DBEnergyFromModel, compared
    ' with a library's category, is the energy cost category 5 (dbcategoryEnum.dbcategoryEnergyCost).
    Friend Const DBAddLossCost As Integer = 13
    Friend Const DBEnergyCosts As Integer = 15
    Friend Const DBEnergyFromModel As Integer = 5
    Friend Const DBJctCosts As Integer = 11

    ' First used in ControlValve.PropertyChecksAndScenarioData.vb. The control valve's LossType (ControlValve.JctTypeGridAndFullyOpenK.vb:105-123):
    ' 0 Cv and 7 Kv with a full-open xT (a Kv rate is converted to Cv, ControlValve.PropertyChecksAndScenarioData.vb:603),
    ' 1 K without one; its ValveType PRV is 0 (ControlValve_Form.JctLoadAndDataTransfer.vb:243-252).
    Friend Const lossconstK As Integer = 0
    Friend Const pvTPRV As Integer = 0
    Friend Const lossconstKV As Integer = 7
    Friend Const lossconstKVF As Integer = 1
    Friend Const eventScenarioNodeInput As Integer = 4
    Friend Const operatorNoneDefined As Integer = 5
    Friend Const eventGlobalMultiCondition As Integer = 6
    Friend Const pvControlValve As Integer = JunctionTypeEnum.CONTROL_VALVE ' the control valve's own type, as the other junctions pass theirs to JunctionTypeText for their name
    Friend Const EGCurrentX As Integer = 8
    Friend Const EGCurrentY As Integer = 9
    Friend Const EGCurrentHGL As Integer = 10
    Friend Const EGStationDepth As Integer = 11
    Friend Const EGLastUpdateSteady As Integer = 12
    Friend Const EGPipeIsReal As Integer = 13
    Friend Const valveClosing As Integer = 14
    Friend Const valveOpening As Integer = 15

    ' First used in CurveFit_Form.ShowFluidPropertyData.vb.
    ' The fluid property of the table columns, as fluidPropertyTypeEnum (CurveFit_Form.ShowFluidPropertyData.vb:214).
    Friend Const Pressure_EnthalpyProperty As Integer = fluidPropertyTypeEnum.Pressure_EnthalpyProperty
    Friend Const Pressure_DensityProperty As Integer = fluidPropertyTypeEnum.Pressure_DensityProperty
    ' Guessed from here on: only tab labels; which property each names is not shown.
    Friend Const Temperature_EnthalpyProperty As Integer = 2
    Friend Const Temperature_DensityProperty As Integer = 3
    Friend Const Temperature_Quality_EnthalpyProperty As Integer = 4
    Friend Const Temperature_Quality_SpecificVolumeProperty As Integer = 5

    ' First used in Workspace_Mod.JctSpecFormAndSwitch.vb.
    Friend Const flowknownDownstream As Integer = PositionType.Out ' JFlowKnown.Position 1, outflow: the junction downstream of its one pipe (AssignedFlow_Form.TransferFlowData.vb:50, AssignedFlow_Form.LoadFlowData.vb:35-42)
    Friend Const vtypeExit As Integer = ReliefValveTypeConstants.Exit ' the relief valve at exit, type 2, takes one pipe (ReliefValve.CopyAndPropertyChecks.vb:212, ReliefValve.FillJctTypeMDGrid.vb:160-165)
    Friend Const septypeInternal As Integer = 1 ' the separator window's internal option has tag 1, external 0 (Separator_Form.InitializeComponent.Designer.vb:436, 451)
    Friend Const exittypeDischargeToAtm As Integer = GlobalDeclarations.exitTypeEnum.ExitType_Atm ' the valve window stores -1 for an exit valve (Valve_Form.TransferValveData.vb:261, Valve.FillJctTypePopUp.vb:669)

    ' First used in DatabaseObject.vb.
    Friend Const UseModifyOnFirstCopy As Integer = 0
    Friend Const NumJctTypes As Integer = JunctionTypeEnum.MaxJctType ' the loops run over junction types 1 to it
    ' A section list value above 200 is the component section of junction type value - 200
    ' (DBManager_Form.DBSectionItems.vb:348, DBManager_Form.AvailableDBTrees.vb:768).
    Friend Const JctTypeListStartVal As Integer = 200

    ' First used in DeadEnd.vb.
    Friend Const NoSpecialConditionModel As Integer = -1 ' as the other junctions without special-condition options give (area change, tee, orifice, venturi, screen)
    Friend Const PresentStatus As Integer = 1
    Friend Const NotPresentStatus As Integer = 2

    ' First used in SolveMod.ValveSumOutputVars.vb. A junction's ModelStatus: 0 normal, 1 closed by user
    ' (scPipeSysStatEnum, SolveMod.JctInputVars.vb:118-133; SolveMod.JctSpecificData.vb:724-729 gives 1, 3, 4 no flow).
    Friend Const gJCT_STATUS_CLOSED As Integer = 1
    Friend Const gJCT_STATUS_FULL_OPEN_COMPLETE_LIQ_PKG As Integer = 20 ' Guessed: no status of this name; numbered past the statuses shown
    Friend Const gJCT_STATUS_FULL_OPEN_COMPLETE_GAS_PKG As Integer = 21 ' Guessed: no status of this name; numbered past the statuses shown

    ' First used in SolveMod.TextOnlyVarsAndSolverSetup.vb. Done statuses are 1 and not-done 0 (SolveMod.PipeHTOutputVars.vb sets and tests
    ' LegDoneStatus 1/0 and JctDoneStatus as a Boolean).
    Friend Const NowDone As Integer = 1
    Friend Const NotDone As Integer = 0

    ' First used in Fluid_Mod.vb.
    Friend Const variabilityModeCodeChempakMixParent As Integer = 3 ' "mixture (fluid type=3)", Fluid_Mod.vb:510

    ' First used in GSCGoal.vb.
    Friend Const PIPE_OBJECT As Integer = 0
    Friend Const GROUP_MULTIPLEJUNCTIONTYPES As Integer = 1
    Friend Const GROUP_MIXEDPIPESANDJCTS As Integer = 2
    Friend Const GROUP_MINMISSING As Integer = 3
    Friend Const GROUP_NOPIPESORJCTS As Integer = 4
    Friend Const GROUP_CONTAINSGROUPS As Integer = 5
    Friend Const MultiLeg As Integer = 6
    Friend Const GROUP_UNDEFINED As Integer = 7

    ' First used in Group_Cls.vb.
    Friend Const FwCodeCode As Integer = 0

    ' First used in HeatExchanger_Form.TransferAndUnloadHexData.vb.
    Friend Const ZERO_INTEGER As Integer = 0 ' zero

    ' First used in Junction_Mod.CurveDisplayAndParamText.vb.
    Friend Const UNUSED_INITIAL_FLOW_VALUE As Integer = 0

    ' First used in JoinPipes_Form.vb.
    Friend Const fSolverReady As Integer = 0

    ' First used in ModelDataControl_Form.FormatAndColorButtons.vb.
    Friend Const ALIGNCENTERCENTER As Integer = 0

    ' First used in Junction_Mod.CostInfoAndEventText.vb.
    Friend Const ComponentLossTypeEnumError As Integer = 0
    Friend Const dsCompGEPressureSpecificTypeEnumHead As Integer = 1
    Friend Const dsCompGEPressureSpecificTypeEnumStatic As Integer = 2
    Friend Const ComponentLossTypeEnumK As Integer = 3
    Friend Const ComponentLossTypeEnumCv As Integer = 4
    Friend Const ComponentLossTypeEnumKv As Integer = 5
    Friend Const dsCompGEFlowSpecificTypeEnumQ As Integer = 6
    Friend Const dsCompGEFlowSpecificTypeEnumM As Integer = 7
    Friend Const dsCompGEFlowSpecificTypeEnumV As Integer = 8
    Friend Const dsCompGEFlowSpecificTypeEnumReynolds As Integer = 9
    Friend Const ComponentTypeButterflyValve As Integer = 10
    Friend Const ComponentTypeBallValve As Integer = 11

    ' First used in JunctionCommon.DataConsistencyChecks.vb.
    ' JctType codes (JunctionTypeEnum), by the data each case reads: JBranch, JTank, JPresKnown,
    ' JTeeWye.
    Friend Const jtBranch As Integer = JunctionTypeEnum.BRANCH
    Friend Const jtTank As Integer = JunctionTypeEnum.TANK
    Friend Const jtPresKnown As Integer = JunctionTypeEnum.PRESSURE_KNOWN
    Friend Const jtWye As Integer = JunctionTypeEnum.TEE_AND_WYE
    Friend Const wyCrane As Integer = 4
    Friend Const modError As Integer = 5

    ' First used in Junction_Mod.LossInputsAndTypeTexts.vb.
    ' JctType codes of the "complex" junctions that hold up to three pipes (JunctionTypeEnum).
    Friend Const cWye As Integer = JunctionTypeEnum.TEE_AND_WYE
    Friend Const cBranch As Integer = JunctionTypeEnum.BRANCH

    ' First used in HeatExchanger_Form.ArrangeFormAndTubeData.vb.
    Friend Const modFrictionValue As Integer = 0
    Friend Const modFrictionE As Integer = 1

    ' First used in SolveMod.JctOutputVars.vb. Junction output parameter numbers, as the program's API catalogue
    ' gives them (APIParamJunctionCommonOutputEquivalentInternalId, AFTAPIParameters.SlurryForcesJunctionOutputs.vb: 1-6
    ' pressures and losses, 7-11 grade lines and head loss (SolveMod.JctOutputVars.vb's Case 7 to 11), 12-16
    ' temperatures, 17-21 enthalpies, 27-30 flows, 34-36 area, heat rate, elevation, 38 K, 43 cost,
    ' 45-51 restriction values and outlet elevation, 54-58, 64-67, 69-70), matched by what each case
    ' of SolveMod.JctOutputVars.vb computes and converts. The last seven have no catalogue number: numbered after
    ' it (70), so they match none.
    Friend Const OutIndexToPressure1 As Integer = 1
    Friend Const OutindexToAmbPress1 As Integer = 64
    Friend Const OutIndexToPressure2 As Integer = 2
    Friend Const OutindexToAmbPress2 As Integer = 65
    Friend Const OutIndexToPressure3 As Integer = 3
    Friend Const OutIndexToPressure4 As Integer = 4
    Friend Const OutIndexToPressureDynamic As Integer = 5
    Friend Const OutIndexToPressureDynamicOnly As Integer = 6
    Friend Const OutIndexToInletTemperature As Integer = 12
    Friend Const OutIndexToOutletTemperature As Integer = 13
    Friend Const OutIndexToPipeInletTemperature As Integer = 14
    Friend Const OutIndexToPipeOutletTemperature As Integer = 15
    Friend Const OutindexToDeltaTemp As Integer = 16
    Friend Const OutIndexToInletEnthalpy As Integer = 17
    Friend Const OutIndexToOutletEnthalpy As Integer = 18
    Friend Const OutIndexToPipeInletEnthalpy As Integer = 19
    Friend Const OutIndexToPipeOutletEnthalpy As Integer = 20
    Friend Const OutIndexToDeltaEnthalpyActual As Integer = 21
    Friend Const OutIndexToMassFlow As Integer = 27
    Friend Const OutIndexToVolumeflow As Integer = 28
    Friend Const OutIndexToMassFlowThru As Integer = 29
    Friend Const OutIndexToVolFlowThru As Integer = 30
    Friend Const OutIndexToAreaVena As Integer = 35
    Friend Const OutIndexToArea As Integer = 34
    Friend Const OutIndexToElevation As Integer = 36
    Friend Const OutIndexToLoss1 As Integer = 38
    Friend Const OutIndexToEndSrcQuantity As Integer = 43
    Friend Const OutIndexToNCmetric As Integer = 45
    Friend Const OutindexToNcTemp As Integer = 46
    Friend Const OutIndexToNCdeltah As Integer = 47
    Friend Const OutindexToNChOutlet As Integer = 48
    Friend Const OutindexToNxvelo As Integer = 49
    Friend Const OutIndexToNC As Integer = 50
    Friend Const OutindexToNCRoutAreaRatio As Integer = 51
    Friend Const OutIndexToDeltaP As Integer = 71
    Friend Const OutIndexToAccErr As Integer = 72
    Friend Const OutIndexToDesignFactor As Integer = 54
    Friend Const OutIndexToMassFlowAcc As Integer = 55
    Friend Const OutIndexToVolFlowAcc As Integer = 56
    Friend Const OutIndexToMassFlowThruAcc As Integer = 57
    Friend Const OutIndexToVolFlowThruAcc As Integer = 58
    Friend Const OutIndexToModelStatus As Integer = 73
    Friend Const OutIndexToSolutionStatus As Integer = 74
    Friend Const OutIndexToSpecialConditionSolver As Integer = 75
    Friend Const OutIndexToJctState As Integer = 76
    Friend Const OutIndexToValveType As Integer = 77
    Friend Const OutIndexToFIP As Integer = 66
    Friend Const OutIndexToLaminarNonNewtonian As Integer = 67
    Friend Const OutIndexToSoundPowerLevel As Integer = 69
    Friend Const OutIndexToExpansibility As Integer = 70

    ' First used in Junction_Mod.EquationImageAndFinalXfer.vb.
    Friend Const frmID_ModelData As Integer = 0

    ' First used in MDI_Form.SearchAndToolEvents.vb.
    Friend Const ForceANSforFluid As Integer = 0
    Friend Const NotepadLT As Integer = 1
    Friend Const FP2000 As Integer = 2
    Friend Const FPM As Integer = 3

    ' First used in Optimization_Mod.ContinuousDataToPipes.vb.
    Friend Const RectangularGeometry As Integer = 0
    Friend Const CircularGeometry As Integer = 1

    ' First used in SolveMod.CostReport.vb.
    Friend Const optcostValueMaterial As Integer = 0
    Friend Const optcostValueInstallation As Integer = 1
    Friend Const optcostValueMaintenance As Integer = 2
    Friend Const optcostValueOperation As Integer = 3
    Friend Const optcostValueFlowVolume As Integer = 4
    Friend Const optcostValueInnerSurface As Integer = 5
    Friend Const optcostValuePipeWeight As Integer = 6
    Friend Const optcostValuePipeFluidWeight As Integer = 7
    Friend Const CurrentProblemId As Integer = 8

    ' First used in Optimization_Mod.CalcAllCosts.vb.
    Friend Const sysAnnulus As Integer = 0
    Friend Const optcostcatPipe As Integer = 1
    Friend Const optcostcatAddLoss As Integer = 2

    ' First used in SolveMod.FlowPathsAndIterateForm.vb.
    Friend Const CONTROL_VALVE_FLOW_RATE As Integer = 0
    Friend Const CONTROL_VOLUME_FLOW As Integer = 1
    Friend Const CONTROL_VALVE_STATE_CLOSED As Integer = 2
    Friend Const FLOW_ASSIGNED As Integer = 3
    Friend Const FLOW_POSITIVE_OUT As Integer = 4
    Friend Const PUMP_CONSTANTHEAD As Integer = 5
    Friend Const PUMP_CONSTANTPRESSUREGAIN As Integer = 6
    Friend Const PUMP_CONSTANTPRESSURERATIO As Integer = 7
    Friend Const PUMP_CENTRIFUGAL As Integer = 8
    Friend Const COMP_CONTROL_FLOW_MASS As Integer = 9
    Friend Const COMP_CONTROL_FLOW_ACTUAL_VOL As Integer = 10
    Friend Const MODEL_STATUS_ISOLATED As Integer = 11
    Friend Const MODEL_STATUS_USER_CLOSED As Integer = 12
    Friend Const MODEL_STATUS_SOLVER_CLOSED As Integer = 13

    ' First used in GraphData_Form.PvSTabAndScenarioSelection.vb.
    ' JctType codes: the three that name a junction type here take its number (JunctionTypeEnum);
    ' the others name none, so they are numbered past MaxJctType (29) and match no junction.
    Friend Const JCT_Heatex As Integer = JunctionTypeEnum.HEAT_EXCH
    Friend Const JCT_JetPump As Integer = JunctionTypeEnum.JET_PUMP
    Friend Const JCT_ThreeWayValve As Integer = JunctionTypeEnum.THREE_WAY_VALVE
    Friend Const JCT_Nonex As Integer = 30
    Friend Const JCT_Continuity As Integer = 31
    Friend Const JCT_Gate As Integer = 32
    Friend Const JCT_Demand As Integer = 33
    Friend Const JCT_Reservoir As Integer = 34
    Friend Const JCT_Tank3 As Integer = 35
    Friend Const JCT_Tank1 As Integer = 36
    Friend Const JCT_Idealconv As Integer = 37
    Friend Const JCT_Source As Integer = 38
    Friend Const JCT_JoinBranch As Integer = 39
    Friend Const JCT_ForkBranch As Integer = 40
    Friend Const JCT_InlinePump As Integer = 41
    Friend Const JCT_Measurement As Integer = 42
    Friend Const JCT_RangePoint As Integer = 43
    Friend Const JCT_RangeLine As Integer = 44
    Friend Const JCT_RangeBox As Integer = 45
    Friend Const JCT_Valve1D As Integer = 46
    Friend Const JCT_ThreePortValve As Integer = 47
    Friend Const JCT_Valve2D As Integer = 48
    Friend Const JCT_MOV As Integer = 49
    Friend Const JCT_FCV As Integer = 50
    Friend Const JCT_PRV_PM As Integer = 51
    Friend Const JCT_FourPortValve As Integer = 52
    Friend Const JCT_CrossSection As Integer = 53

    ' First used in Optimization_Mod.vb.
    Friend Const CNLSPError As Integer = 0

    ' First used in Workspace_Layers_Module.StandardLayersAndTextParams.vb.
    Friend Const SHOW_IN_NO_SCENARIOS As Integer = 0

    ' First used in UserOptions_Form.PageSelectAndDefaults.vb.
    Friend Const NumberOfUnitFamilies As Integer = 45 ' unit families 0 (Length) to 44 (Sound Power Level)

    ' First used in UndefinedObjects_UC.vb.
    Friend Const MaxPropsPerItem As Integer = 100 ' the largest property-check list an item keeps (Pump.EfficiencyPowerAndBEP.vb:124)

    ' First used in Valve_Form.LoadValveData.vb. The valve's LossType codes that its window writes
    ' (Valve_Form.TransferValveData.vb:114-131: Cv 0, Kv 7, K 1 from either source, resistance curve 3,
    ' equivalent length 10, Darby 3K 9, reduced port 13); the varying Cv and K take
    ' lossModelEnum's Cv polynomial (5) and K variable (2). The user's equivalent length type is
    ' also 3 (equivLengthLossTypeValveEnum.equivLengthLossTypeValveUser).
    Friend Const VLT_HB_REDUCEDPORT As Integer = 13
    Friend Const VLT_HB_DARBY3K As Integer = 9
    Friend Const VLT_USER_RESISTCURVE As Integer = 3
    Friend Const VLT_HB_EQUIVLEVGTH As Integer = 10
    Friend Const VLT_HB_KCONST As Integer = 1
    Friend Const VLT_USER_KCONST As Integer = 1
    Friend Const VLT_USER_CVCONST As Integer = 0
    Friend Const VLT_USER_KVCONST As Integer = 7
    Friend Const VLT_USER_CVVARY As Integer = 5
    Friend Const VLT_USER_KCONSTVARY As Integer = 2
    Friend Const TransientDataIndexFirstTransient As Integer = 10
    Friend Const TransientDataIndexSecondTransient As Integer = 11
    Friend Const TransientEventIndexEvent1 As Integer = 12

    ' First used in USBKey_Mod.vb.
    Friend Const adFixedLength As Integer = 0
    Friend Const adVariableLength As Integer = 1

    ' First used in Tank_Form.LoadAndTransientGridEvents.vb.
    Friend Const hydTypeAll As Integer = 0

    ' First used in VisualReportControl_Form.ColorMapButtonsAndLoad.vb.
    Friend Const COND_GT As Integer = 0
    Friend Const COND_LT As Integer = 1
    Friend Const COND_LE As Integer = 2
    Friend Const COND_E As Integer = 3
    Friend Const COND_GE As Integer = 4
    ' The Visual Report modes: InOutType indexes VisualOutput's per-mode arrays, 0 Input, 1 Steady
    ' Output, 2 Transient Output (Graphics.VRModeEnum; the control window tests InOutType = 1 for
    ' summary output and 2 for transient), and CurrentVRImage takes InOutType (BTN_Show_Click).
    Friend Const InputAndOutput As Integer = 1
    Friend Const TransientVRImage As Integer = 2
    Friend Const TransientListBoxs As Integer = 2
    Friend Const InputOnly As Integer = 0
    ' OutputData.IsThereOutput's "no output" value: results are deleted by setting it to 0
    ' (SolveMod.StartSolver.vb), and callers test "IsThereOutput = 0" for none (GraphData_Form.FlowPathAndProfileGrid.vb).
    Friend Const DoesNotExist As Integer = 0
    Friend Const DefaultComplexity As Integer = 10
    Friend Const DBC_VisualReport As Integer = 11

    ' First used in Tank.JctTypeMDHeader.vb.
    Friend Const TankTypeParam As Integer = 0
    Friend Const LiqLevelParam As Integer = 1
    Friend Const FluidParam As Integer = 2
    Friend Const KnownParamParam As Integer = 3
    Friend Const TankElevParam As Integer = 4
    Friend Const TankHtParam As Integer = 5
    Friend Const CrossSectAreaParam As Integer = 6
    Friend Const TankConstParam As Integer = 7
    Friend Const TankMaxPParam As Integer = 8
    Friend Const TankMinPParam As Integer = 9
    Friend Const FluidDensityParam As Integer = 10
    Friend Const FluidDensTempParam As Integer = 11
    Friend Const FluidTempParam As Integer = 12
    Friend Const BalEnergyParam As Integer = 13
    Friend Const BalConcParam As Integer = 14
    Friend Const PipeCoefParam As Integer = 15
    Friend Const PipeDepthParam As Integer = 16
    Friend Const PipeElevParam As Integer = 17
    Friend Const XientModelParam As Integer = 18
    Friend Const XientFirstParam As Integer = 19
    Friend Const XientSecondParam As Integer = 20
    Friend Const XientAbsDataType As Integer = 21
    Friend Const XientSpecialConditionParam As Integer = 22
    Friend Const XientPeriodicParam As Integer = 23
    Friend Const XientStartType As Integer = 24
    Friend Const XientFirstEvent As Integer = 25
    Friend Const XientSecondEvent As Integer = 26
    Friend Const SizingLevelParam As Integer = 27
    Friend Const CostCurvesParam As Integer = 28

    ' First used in UserOptions_Form.LoadGeneralAndUnitOptions.vb.
    Friend Const NUM_UNITS_IN_UNITFAMILY_ARRAY As String = "NUM_UNITS_IN_UNITFAMILY_ARRAY"

    ' First used in SolveMod.UpdateFlowsAndPressures.vb.
    Friend Const FirstSolve As Integer = 0
    Friend Const VAPOR As Integer = 1
    Friend Const WATER_FLUID As Integer = 2
    Friend Const STEAM_FLUID As Integer = 3
    Friend Const UseAbsoluteUnits As Integer = 4
    Friend Const LoopThroughAllPipes As Integer = 5
    Friend Const UseFluidProperties As Integer = 6
    Friend Const LoopthroughFluidLibAndUseFluidProperties As Integer = 7
    Friend Const ETHYLENE_GLYCOL As Integer = 8
    Friend Const PROP_GLYCOL As Integer = 9
    Friend Const M_CDM_FLUID As Integer = 10
    Friend Const ARGON_FLUID As Integer = 11
    Friend Const CO2_FLUID As Integer = 12
    Friend Const D2_FLUID As Integer = 13
    Friend Const H2_FLUID As Integer = 14
    Friend Const HE_FLUID As Integer = 15
    Friend Const N2_FLUID As Integer = 16
    Friend Const O2_FLUID As Integer = 17
    Friend Const REFPROP_FLUID As Integer = 18
    Friend Const CUSTOM As Integer = 19

    ' First used in SizingSummary_Form.PipeCostDBLinksAndLoad.vb.
    Friend Const PipeCostsDBField As Integer = 0
    Friend Const FittingLossCostsDBField As Integer = 1
    Friend Const JctCostsDBField As Integer = 2
    Friend Const ElecEnergyCostsDBField As Integer = 3

    ' First used in SolveMod.ForwardFlowAndResultChecks.vb.
    Friend Const flowAtEnd As Integer = 0

    ' First used in ValveData.vb.
    Friend Const XAxisIndex As Integer = 0

    ' First used in MDI_Form.MNU_Arrange.vb.
    Friend Const NumRENVEVIAToolbars As Integer = 0

    ' First used in SolveMod.AccumulatedAndValveTransient.vb.
    Friend Const objparamBase1 As Integer = 0
    Friend Const objparamJctSolutionStatus As Integer = 1
    Friend Const objparamJctSummaryStatus As Integer = 2

    ' First used in ScenarioManager.DeleteLoadAndConvert.vb.
    Friend Const DeletedTaggedObject As String = "DeletedTaggedObject"

    ' First used in RefProp.vb.
    Friend Const RankinePerKelvin As Double = 1.8 ' physical conversion
    Friend Const REFPROP_CALCULATION_MODE_LIQUID As Integer = 1 ' REFPROP phase flag kph: 1 liquid
    Friend Const REFPROP_CALCULATION_MODE_VAPOR As Integer = 2 ' REFPROP phase flag kph: 2 vapour
    Friend Const BarPerMpa As Double = 10 ' physical conversion
    Friend Const PsiaPerBar As Double = 14.503773773 ' physical conversion

    ' First used in Screen_Form.ConstantsAndLossGrids.vb.
    Friend Const RANGE_ZERO As Integer = 0
    Friend Const RANGE_LOW As Integer = 1

    ' First used in SolveMod.DesignVariableUpdates.vb. The jtyp* constants are compared with JctType beside
    ' JunctionTypeEnum's members: those naming a junction type take its number. The special
    ' conditions are SpecCondEnum's (0 none, 1 closed, 3/4 side 1/2 closed); the curve pump's
    ' PumpType is 0 (PumpTypeEnum.PumpTypeCurve), the compressor's 6 (design volume flow times
    ' density, as SolveMod.JctSpecificData.vb:459 takes type 6).
    Friend Const specConSolverDesignVariable As Integer = 0
    Friend Const specConClosedBranch As Integer = 1
    Friend Const jtypHGL As Integer = 60 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypEGL As Integer = 61 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypBPV As Integer = 62 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypRegen As Integer = 63 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypVenturi As Integer = 13
    Friend Const jtypScreen As Integer = 14
    Friend Const jtypHeatExch As Integer = 15
    Friend Const jtypPump As Integer = 17
    Friend Const PumpTypeCentrifugal As Integer = 0
    Friend Const specConPumpStalled As Integer = 11 ' Guessed: no special condition of this name
    Friend Const PumpTypeCompressor As Integer = 6
    Friend Const PumpTypePositiveDisp As Integer = 13 ' Guessed: no pump type of this name
    Friend Const jtypMOV As Integer = 64 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypXXX As Integer = 65 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypGenComp As Integer = 20
    Friend Const jtypReliefValve As Integer = 21
    Friend Const jtypMultiJct As Integer = 66 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypMultiPath As Integer = 67 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypRCV_FV As Integer = 68 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypCustomComp As Integer = 69 ' Guessed: no junction type of this name; numbered past JunctionTypeEnum's
    Friend Const jtypSurgeTank As Integer = 24
    Friend Const jtypThreeWayValve As Integer = 27
    Friend Const specConThreeWayValveClose1 As Integer = 3
    Friend Const specConThreeWayValveClose2 As Integer = 4

    ' First used in Pipe_Mod.vb.
    Friend Const visc_Model_Newtonian_Const As Integer = 0
    Friend Const visc_Model_Const_Solids_Const As Integer = 1
    Friend Const visc_Model_Nuclear_Slurry_Const As Integer = 2
    Friend Const visc_Model_Nuclear_Slurry_4CM_Const As Integer = 3
    Friend Const visc_Model_Power_Law_Const As Integer = 4
    Friend Const visc_Model_Bingham_Const As Integer = 5
    Friend Const visc_Model_CW_Const As Integer = 6
    Friend Const visc_Model_API_RP_Const As Integer = 7
    Friend Const visc_Model_Duffy_Pulp_Const As Integer = 8
    Friend Const visc_Model_Userdef_Const As Integer = 9

    ' First used in OutputParameter.vb.
    Friend Const MODULE_NAME As String = "MODULE_NAME"

    ' First used in Pipe_Form.UnitsSizesAndLossLists.vb.
    Friend Const FPT_Length_Diameter As Integer = 0
    Friend Const FPT_K As Integer = 1
    Friend Const FPT_Loss_Per_100_Length As Integer = 2

    ' First used in PumpSuggestForm.SourceDBAndPumpArray.vb.
    Friend Const unitFamilyMASSFLOW As Integer = 5 ' unit family index of mass flow, as in UndeclaredEnums
    Friend Const unitFamilyFLOWCFS As Integer = 4 ' unit family index of volume flow
    Friend Const unitFamilyPSIDIRECT As Integer = 6 ' unit family index of pressure

    ' First used in Pump.FillJctTypeMDGrid.vb.
    Friend Const pumptypeVariableSpeed As Integer = 0
    Friend Const ppPumpInterstageBleed As Integer = 1
    Friend Const pumppressuremodeStagnation As Integer = 2
    Friend Const PDFlowrateCalcSteady As Integer = 3
    Friend Const PDFlowrateCalcPeriodicSimple As Integer = 4
    Friend Const PDFlowrateCalcPeriodicDetailed As Integer = 5

    ' First used in OutputControl_Form.ControlFormatAndSelectButtons.vb.
    Friend Const modeTIME_FIND As Integer = 24 ' unit family index of time

    ' First used in Pump_Form.TransientGridAndGraphEvents.vb.
    Friend Const optobjMandatoryNoObjective As Integer = 0
    Friend Const optobjMandatoryObjective As Integer = 1
    Friend Const optobjNonMandatoryObjective As Integer = 2

    ' First used in SolveMod.AppliedStandards.vb.
    Friend Const CONVERT_FT_TO_IN As Integer = 0

    ' First used in Output_Form.ExcelExportMenuWording.vb.
    Friend Const PIPE_TYPE As Integer = 0

    ' First used in SolveMod.SolverTypes.vb.
    Friend Const rptDesignAlerts As Integer = 0

    ' First used in SOLVMOD2.HeatTransferMarchAndDensity.vb.
    Friend Const zTank_Atm_Press As Integer = 0

    ' First used in Pipe_Cls.MDSettingsAndDataOrigin.vb.
    Friend Const UninitializedLong As Integer = 0
    Friend Const sizeGeometryHtTransfer As Integer = 1

    ' First used in Pipe_Cls.ConstraintsAndDesignAlerts.vb.
    Friend Const cSmall As Single = 1.0E-10F ' guess: a small non-zero area
    Friend Const cInlet As Integer = 0
    Friend Const cDischarge As Integer = 1

    ' First used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.
    Friend Const vlvStandard As Integer = 0

    ' First used in ReliefValve_Form.CommandButtons.vb.
    Friend Const CancelError As Integer = 0

    ' First used in Scenario.BuildDBConnectsAndUDTs.vb.
    Friend Const PR_TRUE As Integer = 1 ' guess: the true value beside PR_FALSE = 0

    ' First used in Output_Form.TreeCopyAndTimeSlider.vb.
    Friend Const vartypeSGReports As Integer = 0
    Friend Const FirstSelCol As Integer = 1

    ' First used in Scenario.LoadScenario.vb.
    Friend Const NumValidationTabs As Integer = 0
    ' Fluid.FluidType 2 and 3 are the Chempak fluids (Fluid.vb:1265, AS_Fluid_GasUC.FluidListsAndAliases.vb:53), 3 the
    ' mixture (Fluid_Mod.vb:510); the code tests the two only together.
    Friend Const fltLibraryCP_Multi As Integer = 3
    Friend Const fltLibraryCP_Fixed As Integer = 2
    Friend Const Groundtk As Integer = 3

    ' First used in Orifice_Form.LoadOrificeData.vb.
    Friend Const orificeSharpEdged As Integer = 0
    Friend Const orificeRoundEntrance As Integer = 1
    Friend Const orificeSharpEdgedUser As Integer = 2

    ' First used in Pipe_Cls.IsPipeDefined.vb.
    Friend Const MDI_Mode_ As Integer = 0

    ' First used in Pump.TransientTextAndConsistency.vb.
    Friend Const TypeEvent As Integer = 0
    Friend Const TypeEventBetween As Integer = 1
    Friend Const TypeEventJunction As Integer = 2
    Friend Const TypeEventJunctionHGL As Integer = 3
    Friend Const TypeEventJunctionStag As Integer = 4
    Friend Const eventFlow As Integer = 5
    Friend Const eventwsEL As Integer = 6
    Friend Const eventRestart As Integer = 7
    Friend Const eventRemainingBreachFlowArea As Integer = 8
    Friend Const eventValveState As Integer = 9
    Friend Const eventCheckValveState As Integer = 10
    Friend Const eventPumpState As Integer = 11
    Friend Const SpecialConditionOff As Integer = 12
    Friend Const SpecialConditionRemoved As Integer = 13
    Friend Const SpecialConditionForced As Integer = 14

    ' First used in Pipe_Cls.SolverValuesAndDesignAlerts.vb. Not guesses: slots of PipeEquivLengthTableQuantities(0 To 7),
    ' elbows 1 to 3, tee 4, valves 5 to 7 (Pipe_Cls.SolverValuesAndDesignAlerts.vb, Pipe_Mod.vb).
    Friend Const iGATECLOSED As Integer = 7
    Friend Const iELBOW90D1 As Integer = 1
    Friend Const iELBOW45 As Integer = 3
    Friend Const iELBOW90D2 As Integer = 2
    Friend Const iTEE As Integer = 4
    Friend Const iGATEOPEN As Integer = 5
    Friend Const iGATEPARTCLSD As Integer = 6

    ' First used in Pipe_Cls.DesignConditionsAndMST.vb.
    Friend Const ProgramName As String = "ProgramName"
    Friend Const pipelistbase As Integer = 0

    ' First used in CodeBase.Units_Mod.vb: the integer false flag, as ReliefValve's own FALSE_.
    Friend Const FALSE_ As Integer = 0

End Module
