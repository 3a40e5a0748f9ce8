''' <summary>
''' Enumerations that the program's code uses by name but that were not declared anywhere. Each
''' holds exactly the members the code uses. Where the members name junction types, they take the
''' numbers of GlobalDeclarations.JunctionTypeEnum, because the code compares them with the stored
''' junction type. Where they name unit families, they take the family's index in Units_Mod.UnitFamily
''' (Length 0, Area 1, ... Sound Power Level 44). Otherwise members are numbered from 0 in the order
''' they first appear in the code.
''' </summary>

''' <summary>Used in ExcelExportManager_Form.SourceTypeLists.vb, ModelDiagnostics_Form.vb.</summary>
Public Enum AppNumEnum
    appNumNewBatchTank
    Automatic_Sizing
    Model_Definition
    Steady_Solver
    Transient_Solver
End Enum

''' <summary>Used in Pump.FillJctTypeMDGrid.vb, SOLVMOD2.CompressibilityAndTemperature.vb.</summary>
Public Enum PumpParams
    ' The pump's model-data codes (jctpumplistItems, Pump.PumpListItems.vb; the list Pump.MDParamSelection.vb passes), as the Model Data
    ' grid's fill (Pump.FillJctTypeMDGrid.vb) takes them in that order: 102 type ... 129 nominal NPSH, 140 number of pumps ...
    ' 172, 173 POR source, 176 AOR limits, 182 minimum speed ... 190 PD flow rate type, 197 reference inlet
    ' conditions, 208 PD cylinders; names with no code of their own are Guessed, numbered past 209.
    ppPumpType = 102
    ppPumpConfig = 103
    ppfluidtype = 104
    ppDesignFlowHead = 105
    ppSpeed = 106
    ppControlIfExceeded = 107
    ppViscosityCorrection = 108
    ppThermalPercentage = 110
    ppSealDrag = 111
    ppshaftsize = 112
    ppMaxImpellerDia = 113
    ppRefDensityType = 114
    ppOptimizeFlag = 115
    ppUnitCostsName = 116
    ppNumConstraints = 117
    ppFlowRate = 118
    ppEqnCurveFit = 119
    ppNPSHEqnCurveFit = 120
    ppEffEqnCurveFit = 121
    ppNPSHAffinityExponent = 122
    ppRunoutFlow = 123
    pppercentthermal = 124
    ppPumpRatedConditions = 125
    ppPumpFourQuadRatedCondition = 126
    ppNPSHRefElevation = 127
    ppNominalEfficiency = 128
    ppNominalNPSH = 129
    ppHammer = 130
    ppHammerOutputType = 131
    ppHammerOutputStation = 132
    ppHammerOutputTime = 133
    ppHammerImpulseStart = 134
    ppHammerImpulseFinish = 135
    ppHammerStartHead = 136
    ppHammerStartFlow = 137
    ppHammerAllowShutoffHead = 138
    ppHammerImpulseType = 230 ' Guessed
    ppHammerSSMatching = 231 ' Guessed
    ppHammerUseStartupPlanner = 232 ' Guessed
    ppRegimeTypes = 233 ' Guessed
    ppNumPumps = 140
    ppImpellerRatio = 141
    ppHasVariableSpeedControl = 142
    ppHasSpeedUpUnderRetardation = 143
    ppPercentDependentValues = 144
    ppTransientSpecialCondition = 145
    ppRepeatTransient = 146
    ppAbsoluteTime = 147
    ppEventParameter = 148
    ppShutdownEventParameter = 149
    ppIntegralCheckValve = 150
    ppStagnationStatic = 151
    ppControlValue = 152
    ppControlPressureStagnation = 153
    ppslurrypumpderatemethod = 154
    ppslurrypumpEfficiencyDerateMethod = 155
    ppPumpSubmerged = 156
    ppPumpStaticLift = 157
    ppDP = 158
    ppPumpSpeedUnits = 159
    ppPumpSpeedSource = 160
    ppInertia = 161
    ppRatedSpeed = 162
    ppFourQuadModel = 163
    ppFourQuadDataType = 164
    ppBackwardRotation = 165
    ppUserPumpCH = 166
    ppUserPumpCQ = 167
    ppUserPumpCE = 168
    ppUseSteadyState = 169
    ppRatedHeadRise = 170
    ppNPSHaRequired = 171
    ppRatedPressureRise = 172
    ppFourQuadNumPoints = 234 ' Guessed
    ppPumpEffUserSpecValue = 235 ' Guessed
    ppPumpOptimalNPSHaUserSpecValue = 236 ' Guessed
    ppPumpOptimalEfficiencyUserSpecValue = 237 ' Guessed
    ppPORSource = 173
    ppSuppressPORCheck = 238 ' Guessed
    ppPORLower = 175
    ppPORUpper = 174
    ppAORSource = 239 ' Guessed
    ppAORFlow = 176
    ppSuppressAORCheck = 240 ' Guessed
    ppAORLowerFlowFullSpeed = 177
    ppAORLowerFlowMinSpeed = 178
    ppAORHigherFlowFullSpeed = 179
    ppAORHigherFlowMinSpeed = 180
    pppercentspeed = 241 ' Guessed
    ppUsePresetSpeedOnly = 242 ' Guessed
    ppSpeedPresetRatio = 243 ' Guessed
    ppUseMinMaxSpeeds = 244 ' Guessed
    ppMaxPumpSpeedRatio = 245 ' Guessed
    ppMinPercentSpeed = 182
    ppPipingGroup = 183
    ppPumpCategory = 184
    ppJunctionNosForLineSizeCalcsUpstream = 185
    ppPDAccHeadFlag = 186
    ppPDAccHeadPumpType = 246 ' Guessed
    ppPDAccHeadFluidType = 247 ' Guessed
    ppPDAccHeadC = 248 ' Guessed
    ppPDAccHeadK = 249 ' Guessed
    ppPDAccHeadSpeedRPM = 250 ' Guessed
    ppUseSteadyStateSoftware = 188
    ppTransientModel = 189
    ppTransientSpeedUnits = 251 ' Guessed
    ppDPCalib = 252 ' Guessed
    ppFQCalib = 253 ' Guessed
    ppGenericCalib = 254 ' Guessed
    ppHOPSCalib = 255 ' Guessed
    ppHZVCalib = 256 ' Guessed
    ppDeviationCalib = 257 ' Guessed
    ppPD_FlowrateType = 190
    ppRefInletConditionsType = 197
    ppRefInletPressure = 258 ' Guessed
    ppRefInletTemperature = 259 ' Guessed
    ppPDMinNumberOfTimeStepsPerCrankAngleCycle = 260 ' Guessed
    ppPDAutoMixCompressibleMedia = 261 ' Guessed
    ppPDTreatNonLinearChokeFlowAsPipe = 262 ' Guessed
    ppPDAutomaticSuctionHead = 263 ' Guessed
    ppPDAutoInletAirChamber = 264 ' Guessed
    ppPDAutoOutletAirChamber = 265 ' Guessed
    ppPDize = 266 ' Guessed
    ppPD_IsDischargeValveLimiting = 267 ' Guessed
    ppPD_NonSimultaneousValveOperationEnabled = 268 ' Guessed
    ppPDSuctionHead = 269 ' Guessed
    ppPDCrankShaftInitialOffsetAngle = 270 ' Guessed
    ppSuctionValve_IsOpeningScheduled = 271 ' Guessed
    ppSuctionValve_OpeningAngle = 272 ' Guessed
    ppSuctionValve_ClosingAngle = 273 ' Guessed
    ppDischargeValve_IsOpeningScheduled = 274 ' Guessed
    ppDischargeValve_OpeningAngle = 275 ' Guessed
    ppDischargeValve_ClosingAngle = 276 ' Guessed
    ppPD_CylindersAreDoubleActing = 208
    pump_FlowBoost = 134 ' Guessed: pump types/controls no code shows (SOLVMOD2.CompressibilityAndTemperature.vb:652-668)
    pump_AdditionalFlowBoostControl = 135 ' Guessed: pump types/controls no code shows (SOLVMOD2.CompressibilityAndTemperature.vb:652-668)
    pump_PqData = 136 ' Guessed: pump types/controls no code shows (SOLVMOD2.CompressibilityAndTemperature.vb:652-668)
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eModelDataIDs
    [Type] = 102 ' the pump's model-data codes (Pump.PumpListItems.vb jctpumplistItems; the list Pump.MDParamSelection.vb:20-65 passes): the cases run in that order, Type 102 (pump type) to NominalNPSH 129
    CurrentConfig
    ConfigName
    DesignFlowHead
    Speed
    ControlIfExceeded
    ViscosityCorrection
    InterstageBleedHead
    ThermalPercentage
    SealDrag
    ShaftSize
    MaxMinImpellerDia
    RefDensityType
    OptimizeFlag
    PumpListName
    Constraints
    FlowPressureType
    CurveFitConsts
    NPSHCurveFitConsts
    EffCurveFitConsts
    NPSHAffinityExponent
    RunoutFlow
    UseThermalPercentage
    AddedEnergy
    UserEffCurveFit
    NPSHRefElevation
    NominalEfficiency
    NominalNPSH
    FlowPressureList
    UserNPSH
    NPSHPressureDropList
    NPSHFlowList
    Eff
    VapPMethod
    VapPUserAborB
    VapPUserC
    NumPumps = 140 ' jctpumplistNumParallelPumps; then ImpellerSize 141 ... ShutoffFlow 149 (second event)
    ImpellerSize
    UseTransient
    FlowPressureActivationList
    PctDependentValues
    TransientSpecialCondition
    RepeatTransient
    AbsoluteTime
    ActivationFlow
    ShutoffFlow
    CrackingPressure = 210 ' Guessed: no case body; numbered past the pump's codes
    ClosingPressure = 211 ' Guessed: no case body; numbered past the pump's codes
    PctSpeedProduced = 212 ' Guessed: no case body; numbered past the pump's codes
    QResetDelay = 213 ' Guessed: no case body; numbered past the pump's codes
    IntegralCheckValve = 150 ' jctpumplistCheckValve; UserPropEditorPressureTypeName 151 (StagStaticRise, "Added Pressure Type")
    UserPropEditorPressureTypeName
    ControlPressureStagnation = 214 ' Guessed: no case body; numbered past the pump's codes
    ControlIDText = 152 ' jctpumpListControlSetting ("Control Discharge"); SlurryDerateType 154, SlurryEffDeratingType 155 ("Slurry Derating Method", "Efficiency Derating")
    ControlUserFunc
    SlurryDerateType
    SlurryEffDeratingType
    SlurryEffDeratingOtherValue = 215 ' Guessed: no case body; numbered past the pump's codes
    SubmergedPump = 156 ' jctpumplistSubmergedPump; Inertia 161, RatedSpeed 162, TransientModel 163, FourQuadResolution 164, BackwardsRotationAllowed 165
    UsePresetOperatingData
    DesignEfficiency
    DesignEfficiencyUserValue
    DesignEfficiencyUserUnits
    Inertia
    RatedSpeed
    TransientModel
    FourQuadResolution
    BackwardsRotationAllowed
    WaterPumpEquationType = 216 ' Guessed: no case body; numbered past the pump's codes
    NPSHWaterEquationType = 217 ' Guessed: no case body; numbered past the pump's codes
    FourQuadPartLoadHead = 218 ' Guessed: no case body; numbered past the pump's codes
    FourQuadPartLoadFlow = 219 ' Guessed: no case body; numbered past the pump's codes
    FourQuadPartLoadPwr = 220 ' Guessed: no case body; numbered past the pump's codes
    UserPumpCH = 166 ' jctpumplistUserPumpCH; CQ 167, CE 168, FourQuadRatedConditions 169
    UserPumpCQ
    UserPumpCE
    FourQuadRatedConditions
    CalcNPSHA = 221 ' Guessed: no case body; numbered past the pump's codes
    NeedToCalcNPSHNui = 222 ' Guessed: no case body; numbered past the pump's codes
    QMinPOR = 223 ' Guessed: no case body; numbered past the pump's codes
    QMaxPOR = 224 ' Guessed: no case body; numbered past the pump's codes
    PORCurveFitUserSourceType = 173 ' jctpumplistPORSource ("POR Settings")
    PORUserPORCorrectionLow
    PORUserPORCorrectionHigh
    AORFlowLowData = 225 ' Guessed: no case body; numbered past the pump's codes
    AORLowFlowLimitData = 226 ' Guessed: no case body; numbered past the pump's codes
    AORFlowHighData = 176 ' jctpumplistAORSource ("AOR Settings": every AOR limit)
    AORUserSpeedCurveLow
    AORUserSpeedCurveHigh
    NPSHData
    PumpXYCurvePor
    MinPumpSpeed = 182
    PumpMM_Available = 227 ' Guessed: no case body; numbered past the pump's codes
    PipingGroup = 183
    PipingGroupOrientation = 228 ' Guessed: no case body; numbered past the pump's codes
    PumpCategory = 184 ' then UpstreamJctForTakeoffflow 185 (PumpBleedLinking), PDAccHead 186
    UpstreamJctForTakeoffflow
    PDAccHead
    PD_FlowrateType = 229 ' Guessed: no case body; numbered past the pump's codes
    PD_UserDefinedFlowRate = 230 ' Guessed: no case body; numbered past the pump's codes
    PD_ExhaustProcessFluid = 231 ' Guessed: no case body; numbered past the pump's codes
    PD_ExhaustVaporPressure = 232 ' Guessed: no case body; numbered past the pump's codes
    PD_BypassReliefValveSetPressure = 233 ' Guessed: no case body; numbered past the pump's codes
    TransientModelNoYes = 188 ' jctpumplistPerformanceCurveUsed; TransientTypeText 189 (TransientType)
    TransientTypeText
    NetPositiveSuctionHead = 234 ' Guessed: no case body; numbered past the pump's codes
    NetPositiveSuctionHeadAtUserQPercent = 235 ' Guessed: no case body; numbered past the pump's codes
    FourQuadEndFullFlowOrHead = 236 ' Guessed: no case body; numbered past the pump's codes
    CalculatedUserPumpNPSHr = 237 ' Guessed: no case body; numbered past the pump's codes
    FlowrateText = 238 ' Guessed: no case body; numbered past the pump's codes
    Bore = 239 ' Guessed: no case body; numbered past the pump's codes
    Stroke = 240 ' Guessed: no case body; numbered past the pump's codes
    RodLength = 241 ' Guessed: no case body; numbered past the pump's codes
    Heads = 242 ' Guessed: no case body; numbered past the pump's codes
    PD_ClearanceVolumePercent = 243 ' Guessed: no case body; numbered past the pump's codes
    PD_CrankEndClearanceVolumePercent = 244 ' Guessed: no case body; numbered past the pump's codes
    RPM = 190 ' jctpumplistPDFlowRateType
    PDDeliveredHead = 197 ' jctpumplistRefInletConditions ("Reference Inlet Conditions")
    PD_CylinderDesignMaxSpeed
    PD_CylinderDesignMaxHead
    PD_CylinderDesignMaxSpeedRatio
    PD_BypassPipeSize
    PD_BypassPipeSizeUnits
    PD_BypassPipeLength
    PD_BypassPipeLengthUnits
    TransientPumpSystemProperties = 208 ' jctpumplistPDRecipCompressorSettings
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum Model_Data_ID
    ' The pipe model-data codes, as MDParameterNames (the Model Data grid's codes, Pipe_Cls.FillMDGrid.vb and Pipe_Cls.LoadMDHeader.vb,
    ' matched case by case); members whose case sets nothing have no code there (guesses, marked).
    cmdMDTagIsInCurrentScenario = -1 ' the pipe list's pseudo-entry -1, "_Exists in Scenario" (GetMDParamDictionary)
    cmdMDTagIsCBADDEDINCurrentScenario ' no code shows it: a guess
    cmdMDName
    cmdMDTagNumberType
    cmdMDSpecialConditions
    cmdMDPipeMaterial
    cmdMDSize
    cmdMDPipeMaterialType
    cmdMDPipeLengthValue
    cmdMDPipeGeometry
    cmdMDPipeIDValue
    cmdMDPipeDefinedStatus
    cmdMDPipeRoughness
    cmdMDPipeParallelPipes
    cmdMDPipeLosses
    cmdMDPipeFluidType
    cmdMDPipeFluidPressureValue
    cmdMDPipeFluidTemperatureValue
    cmdMDPipeFluidDensityValue
    cmdMDPipeFluidViscosityValue
    cmdMDPipeFluidVaporPressureValue
    cmdMDPipeFluidBulkModulusValue
    cmdMDPipeVLEFlash ' no code shows it: a guess
    cmdMDPipeVLEMinPressure ' no code shows it: a guess
    cmdMDPipeVLETemp ' no code shows it: a guess
    cmdMDPipeHeatTransfer = 25
    cmdMDPipeTambValue
    cmdMDPipeU
    cmdMDPipeInitialFlow
    cmdMDPipeDIDC ' no code shows it: a guess
    cmdMDPipeOptimizationStatus
    cmdMDPipeOptimizationRange
    cmdMDPipeConstraintCounts
    cmdMDPipeCommonSizingGroup
    cmdMDPipeCostReportSelection
    cmdMDPipeCostMultMaterial
    cmdMDPipeCostMultEquip
    cmdMDPipeCostMultInst
    cmdMDPipeCostMultMaint
    cmdMDPipeCostMultOther
    cmdMDPipeJunction
    cmdMDShownOnWksp
    cmdMDPipeShownInOutput
    cmdMDPipelineSheetLayout ' no code shows it: a guess
    cmdMDPipeReportShown ' no code shows it: a guess
    cmdMDPipeQuick ' no code shows it: a guess
    cmdMDPipeCheck ' no code shows it: a guess
    cmdMDPipeInputSheet ' no code shows it: a guess
    cmdMDPipeAnimation ' no code shows it: a guess
    cmdMDPipeResultSheet ' no code shows it: a guess
    cmdMDPipeGraph ' no code shows it: a guess
    cmdMDPipeGraph2 = 161 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeGraph3 = 162 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeTechnical = 163 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeDesignFactorHT = 51
    cmdMDPipeDesignAlert
    cmdMDPipeDesignFactor
    cmdMDPipeDesignFactorLosses
    cmdMDPipeLengthNorm
    cmdMDPipeWidthNorm
    cmdMDPipeLengthSquare
    cmdMDPipeWidthSquare
    cmdMDPipeLengthHoriz
    cmdMDPipeLengthHalf = 164 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeLengthHeight = 165 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeLengthVert = 166 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeWidthQuarter = 167 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeWidthHalf = 168 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeWidthThreeQuarter = 169 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeLengthQuarter = 170 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeLengthThreeQuarter = 171 ' no code shows it: a guess, moved past the known codes
    cmdMDPipeLengthShell = 66
    cmdMDPipeDiaShell
    cmdMDPipeLength ' no code shows it: a guess
    cmdMDPipeWidth ' no code shows it: a guess
    cmdMDPipeResistance
    cmdMDPipeResistanceInt ' no code shows it: a guess
    cmdMDPipeResistanceWall ' no code shows it: a guess
    cmdMDPipeResistanceIns1 ' no code shows it: a guess
    cmdMDPipeResistanceIns2 ' no code shows it: a guess
    cmdMDPipeResistanceIns3 ' no code shows it: a guess
    cmdMDPipeResistanceExt ' no code shows it: a guess
    cmdMDPipeOpenPipe ' no code shows it: a guess
    cmdMDPipeClosedInputSheet ' no code shows it: a guess
    cmdMDPipeClosedCheck ' no code shows it: a guess
    cmdMDPipeClosedQuick ' no code shows it: a guess
    cmdMDPipeClosedResultSheet ' no code shows it: a guess
    cmdMDPipeClosedAdvancedReport ' no code shows it: a guess
    cmdMDPipeExpandDeclines = 121
    cmdMDPipeBGYes ' no code shows it: a guess
    cmdMDPipeBGNo ' no code shows it: a guess
    cmdMDPipeNPSHa ' no code shows it: a guess
    cmdMDPipeWavespeedSource = 136
    VM_Wavespeed = 135
    VM_Connector = 137
    VM_AmbientFluid = 142
    VM_AmbientVelocity = 141
    VM_HeatingMethod = 146
    VM_HTCWithHeatTraceU = 144
    VM_PowerPerLength = 147
    VM_NumTurnsPerLen
    VM_BuriedResistor = 143
    cmdMDPipeMStructBaseThicknessValue = 130
    cmdMDPipeMStructBaseModulusValue
    cmdMDPipeMStructBasePoissonsValue
    cmdMDPipeMStructRestraint
    cmdMDPipeMStructRestraintValue
    cmdMDPipeMStructRestraintCheck = 145
    cmdMDPipeMStructRestraintBuriedWC2 = 156
    cmdMDPipeFillDrainHeader = 157
    cmdMDPipeFillDrainGasPressure = 159
    cmdMDPipeFillDrainGasTemperature
    cmdMDPipeFillDrainVaporLiquidInterface = 158
    cmdMDPipeReferencePressure = 139
    cmdMDPipeZeroCostOptimize = 110
    cmdMDPipeIsJctConnector = 150
    cmdMDPipeServiceStart = 101
    cmdMDPipeServiceEnd
    cmdMDPipeScalingFactor = 104
    cmdMDPipeScaleID
End Enum

''' <summary>Used in CurveFit_Form.FluidGridSetup.vb.</summary>
Public Enum ePropID
    ' Fluid.IndependentVariableType codes (variablepropertyCode), by the columns each case lists
    ' against Fluid.InterpolatedColumn: 0 temperature and 1 solids (Newtonian), 2 solids with
    ' rigidity and yield stress, 3 power-law K and n, 5 K, n and yield stress, 4 the remaining
    ' temperature-based rigidity and yield stress.
    Temperature = 0
    SolidRatio = 1
    Temperature_SolidRatio = 2
    PowerLawFluid = 3
    HerschelBulkley_Temperature = 4
    PowerLaw_Temperature = 5
    ' Fluid property indices (fluidPropertyTypeEnum), which the columns pass to the fluid's
    ' curve fits (CurveFitConstant, PropertyUnits).
    Density = 0
    Viscosity = 1
    SpecificHeat = 2
    ThermalConductivity = 3
    VaporPressure = 4
    BulkModulus = 5
    RigidityModulus = 6
    YieldStress = 7
    EnthalpyTable = 8
    DensityTable = 9
    PowerLawK = 10
    PowerLawN = 11
End Enum

''' <summary>Used in DesignRequirementMgr.vb.</summary>
Public Enum ConstraintMaxMin
    drMax
    drMin
End Enum

''' <summary>Used in Directed_Graph.vb, SOLVMOD2.CompressorCalcs.vb, SOLVMOD2.PipePropsAndMixingKFactors.vb and 2 more.</summary>
Public Enum PipeEndEnum
    ' A pipe's two ends, as CommonConstants.PipeEndEnum (PipeEndJ 1, PipeEndK 2): JctIndexAtPipeEnd
    ' reads 1 as the upstream and 2 as the downstream end (Pipe_Cls.CostLinkAndSegmentProperties.vb:223), the end outputs are
    ' indexed 1 (inlet) and 2 (outlet), and a junction's PipeIndex(1) and (2) are its inlet and
    ' outlet pipes (SOLVMOD2.CompressorCalcs.vb:207-215).
    PipeEndK = 2
    PipeEndJ = 1
    UpstreamEnd = 1
    DownstreamEnd = 2
    FromNode = 1
    ToNode = 2
    PipeInput = 1
    PipeOutput = 2
    ' Guessed: MaxMinPipePress ranges (SOLVMOD2.PipePropsAndMixingKFactors.vb:229-233); which range each means is not shown.
    pipeEndTmin = 4
    pipeEndTout = 5
    pipeEndPmin = 6
    pipeEndPout = 7
End Enum

''' <summary>Used in HeatExchanger.JctPropertiesOK.vb, Pump.TransientSetupAndHeadRise.vb.</summary>
Public Enum ReturnCodeEnum
    rcFalse
    ' A property's defined status, as the property list reads it (JunctionCommon.FillPopUpAndIsDefined.vb: 0 undefined,
    ' 1 defined) and Pump.JctPropertiesOK.vb writes it.
    PropDefNotOK = 0
    PropDefOK = 1
End Enum

''' <summary>Used in DesignRequirementMgr.vb.</summary>
Public Enum UnitEnum
    ' A design requirement's unit family (shown with GetCustomDisplayUnit, SizingDesignRequirements_UC.EditorAndNewDR.vb:419):
    ' the family constants of the same names (GlobalDeclarations.vb:774-818).
    drICVCONST = 31
    drPCT = 22
    drIDELTAPRES = 11
    drIPRESSURE = 6
    drIPOWER = 9
    drIMFLOWRATE = 5
    drIPRESSUREGRADIENT = 13
    drITEMPERATURE = 7
    drIVELOCITY = 3
    drIFLOWRATE = 4
    drIEnthalpy = 21
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum enumJunctionType
    ' Compared with JctType (SOLVMOD2.CompressorDP.vb:72-80, 131-165): JunctionTypeEnum's numbers, each case reading
    ' its junction's own data (.JTank, .JFlowKnown, .JPresKnown, .JBranch; ReliefValveType for the relief valve).
    JctType_Tank = 2
    JctType_FlowKnown = 3
    JctType_PresKnown = 4
    JctType_Branch = 1
    JctType_Split_Counterflow = 105 ' Guessed: no junction type of this name
    JctType_ControlValve = 9
    JctType_Valve_Crane = 8
    JctType_Valve_Generic = 8
    JctType_PRV = 109 ' Guessed: no junction type of this name
    JctType_PressureSafetyValve = 21
End Enum

''' <summary>Used in Optimization_Mod.DisplayCostReport.vb.</summary>
Public Enum OutputParamsEnum
    param_COST_MATERIAL
    param_COST_INSTALLATION
    param_COST_MAINTENANCE
    param_COST_OPERATION
    param_COST_FLOW_VOLUME
    param_COST_INNER_SURFACE_AREA
    param_COST_PIPE_WEIGHT
    param_COST_PIPE_WITH_FLUID_WEIGHT
    param_COST_ITEM_TYPE
    param_COST_ITEM_NAME
    param_COST_NON_RECURRING
    param_COST_RECURRING
    param_COST_TOTAL_CAPITAL
End Enum

''' <summary>Used in Pipe_Cls.FillPopUp.vb.</summary>
Public Enum PopUpListConstants
    popupNodeName
    popupShowOnFS
    popupSpecialCondition
    popupZeroLengthConnector
    popupMaterial
    popupSize
    popupMaterialType
    popupLength
    popupPipeGeometry
    popupID
    popupNonCylinderDimension1
    popupNonCylinderDimension2
    popupNumParallelPipes
    popupRoughness
    popupPipeColor
    popupPipeThickness
    popupLosses
    popupPipeDesignFactor
    popupPipeDesignFactorForLosses
    popupPipeDesignFactorHeatTransfer
    popupScalingFactor
    popupHeatTransferModel
    popupU
    popupQ
    popupTraceTypes
    popupHeatTraceFlux
    popupHeatTracePowerConvectionType
    popupNTurnsFlux
    popupHeatTransferResistance
    popupInitialFlow
    popupCostData
    popupCandidateSet
    popupCommonSizeGroup
    popupNumConstraints
    popupFreeFirstSize
    popupCostDatabases
    popupCostMultipliersLosses
    popupCostMultipliersMaterial
    popupCostMultipliersInstallation
    popupCostMultipliersMaintenance
    popupServiceDurationStart
    popupServiceDurationEnd
    popupDesignAlerts
    popupNotes
    popupStaticBoundComponent
    popupClosed
End Enum

''' <summary>Used in DBManage_Fluid_Form.vb.</summary>
Public Enum FluidCurveType
    ' A fluid property's curve-fit code (curvefittypeEnums): the log function 10^(a + b/T + c log T ...)
    ' -7, the viscosity function -6, the vapour pressure function -5, the fluid polynomial -3, X-Y data 2,
    ' as the quick graph draws them (DBManage_Fluid_Form.vb:395-605, 821-828).
    functionLogTemplate = -7
    polynomialDataType = -3
    interpolatedDataType = 2
    functionMuType = -6
    angaretisDataType = 4 ' Guessed
    andradeApproxDataType = 5 ' Guessed
    vaporPressureFunctionType = -5
    davidsonHarrisonDataType = 7 ' Guessed
    functionAwkTemplate = 8 ' Guessed
    gsaDataType = 9 ' Guessed
    muFunctionType = -6
    modifiedLogFunctionType = -7
End Enum

''' <summary>Used in AS_ParametricStudyUC.ParameterEditors.vb, AnalysisSetup/PulsationData.vb, AssignedPressure_Form.TransientTransferAndFormEvents.vb and 28 more.</summary>
Public Enum JunctionType
    InlineValve = 0 ' compared with JctType: JunctionTypeEnum numbers, chosen by the junction data the code then reads (BOUNDARY reads JBranch, PRValve JReliefValve...); 0 (None) = no such junction type here
    Tank = 2
    TEE_BRANCH = 7
    BOUNDARY = 1
    ASSIGNED_FLOW = 3
    Demand = 3
    rvOrifice = 12
    rvVenturi = 13
    rvValve = 8
    Vent = 0
    Elbow = 6
    Branch = 1
    InOutFitting = 0
    SourceSink = 0
    Venturi = 13
    Orifice = 12
    PumpFan = 17
    FanPump = 17
    CompressorStation = 17
    ValveJunction = 9
    CvWithDed = 9
    PrvWithDed = 9
    Valve = 8
    CheckValve = 10
    PRValve = 21
    TankPump = 17
    Sprayer = 16
    Jct3Way = 27
    CollapsedValve = 0
    PressureJct = 4
    ReliefValve = 21
    GasAccumulator = 22
    Vessel = 0
    SurgeTank = 24
    AirValve = 25
    AreaChange = 5
    ControlValve = 9
    FMGeneralComponent = 0
    FlowKnown = 3
    GeneralComponent = 20
    PressureKnown = 4
    Pump = 17
    Reservoir = 2
    Spray = 16
    Tee = 7
    Transition = 0
    CompResPipe = 0
    OpenEndPipe = 0
End Enum

''' <summary>Used in Pipe_Cls.FillEditGrid.vb.</summary>
Public Enum HTResistanceEnum
    HTR_WALL = 3 ' the pipe's resistance rows: 1 inner convection, 2 wall, 3-5 insulation layers, 6 outer convection (Pipe_Cls.FillMDGrid.vb:611-687); this one reads an insulation row's fields, 'the 3rd resistance' (Pipe_Cls.FillEditGrid.vb:233)
    HTR_SOIL = 1 ' Guessed
    HTR_EXTERN = 6 ' the outer convection row (Pipe_Cls.FillMDGrid.vb:683-687)
End Enum

''' <summary>Used in Pipe_Cls.MDSelectionAndInsulation.vb.</summary>
Public Enum MDParameterNames
    ' The pipe model-data codes (mvarMDParameters): the Model Data grid's column titles and values
    ' (Pipe_Cls.LoadMDHeader.vb, Pipe_Cls.FillMDGrid.vb), SetMDDefaults and ConvertI4MDParam; Model_Data_ID holds the same codes.
    PipeName = 1
    Defined = 10
    ZeroLengthConnectorFlag = 150
    Length = 7
    HydraulicDiameter = 9
    Roughness = 11
    Losses = 13
    DesignFactor = 53
    DesignFactorForLosses = 54
    DesignFactorForHeatTransfer = 51
    ScaleFactor = 104
    ScaledHydraulicDiameter = 105
    NumParallel = 12
    InitFlow = 28
    ConnectedJunctions = 40
    Geometry = 8
    Material = 4
    Size = 5
    PipeType = 6
    HTModel = 25
    AmbientTemp = 26
    AmbientFluid = 142
    AmbientFluidVelocity = 141
    SpecifiedHeatFlux = 27
    HeatTraceType = 146
    HeatTraceFlux = 144
    HeatTracePowerPerLength = 147
    HeatTraceNumberTurns = 148
    InsulationData = 70
    BuriedData = 143
    OuterPipeID = 55
    InnerPipeOD = 56
    DuctWidth = 66
    DuctHeight = 67
    FlowArea = 57
    WettedPerimiter = 58
    CoilDiameter = 59
    SpecialCondition = 3
    NumDesignLimits = 52
    Visible = 2
    OnWorkspace = 41
    OnOutput = 42
    OnVisualReport ' no code shows it: a guess, the number after OnOutput, as Model_Data_ID.cmdMDPipelineSheetLayout
    ShowEquivalentLengths = 154
    EquivalentLengthUnits = 155
    AutomatedSizingLevel = 30
    CommonSizeGroup = 33
    CandidateSet = 31
    DesignRequirementList = 32
    ZeroCostElementIntialize = 110
    CostLibrary = 34
    CostMult_Material = 35
    CostMult_Installation = 37
    CostMult_Maintenance = 38
    CostMult_Fittings = 36
    ServiceStartTime = 101
    ServiceEndTime = 102
End Enum

''' <summary>Used in Junction_Mod.CostInfoAndEventText.vb.</summary>
Public Enum optEventTypeEnum
    optEventTypeTimeAbs
    optEventTypeTimeDiff
    optEventTypePressStaticAtPipe
    optEventTypePressStagAtPipe
    optEventTypeMassFlowInPipe
    optEventTypeVolFlowInPipe
    optEventTypeVelocityInPipe
    optEventTypeHGLAtPipe
    optEventTypeEGLAtPipe
    optEventTypeFanSpeed
    optEventTypeCheckValveState
    optEventTypeReliefValveState
    optEventTypeControlValveState
    optEventTypePressStaticAcrossJunction
    optEventTypePressStagAcrossJunction
    optEventTypeHGLAcrossJunction
    optEventTypeEGLAcrossJunction
    optEventTypePressStaticAcrossPipe
    optEventTypePressStagAcrossPipe
    optEventTypeHGLAcrossPipe
    optEventTypeEGLAcrossPipe
    optEventTypeSprayDischargeOutflow
    optEventTypeTankPressure
    optEventTypeTankGasMass
    optEventTypeTankTemperature
    optEventTypeValveOpenPercent
    optEventTypeCv
    optEventTypeKv
    optEventTypeMultiCondition
    optEventTypeSolidByType
    optEventTypeGreekVariable
End Enum

''' <summary>Used in Pump.JctTypeMDHeader.vb.</summary>
Public Enum PumpParamNumber
    ' The pump's model-data codes (jctpumplistItems, Pump.PumpListItems.vb), each by the column header its case writes
    ' (Pump.JctTypeMDHeader.vb) and the list's own name for the code (Pump.MDParamSelection.vb: 102 Comp./Fan Type, 184 Pump Category, ...).
    FanCompType = 102
    PumpPDCompCategory = 184
    PumpPDCompBleed = 185
    PumpPDCompAccelType = 186
    PumpPDFlowRate = 105
    PumpPDFlowRateType = 190
    PumpPDCompType = 208
    PumpPDAmbientType = 103
    FanPumpCoolingAir = 118
    FanPumpCoolingAirSRho = 114
    FanPumpElecMotorEx = 197
    PumpAddedHeadCurveConstantA = 119
    PumpEffHeadPowerCurveConstantA = 121
    PumpAddedPressType = 151
    PumpPDTapperQ = 123
    PumpQNSpeedPump = 106
    PumpSpeedConstant = 152
    PumpSpeedControlledWhen = 107
    PumpHeatAdded = 110
    PumpViscosityCorrection = 108
    PumpPDProcess = 124
    PumpPDShaftSize = 112
    PumpPDImpD = 113
    FanPumpSealDrag = 111
    PumpNPSHRefElev = 127
    PumpNumberOfPumps = 140
    PumpPDImpDRatio = 141
    PumpSizingLevel = 115
    PumpProductName = 116
    PumpDesignReqs = 117
    PumpFirstTransExist = 142
    PumpSecondTransExist = 143
    PumpFirstEvent = 148
    PumpSecondEvent = 149
    PumpAbsTransEvent = 144
    PumpTransSpecConditions = 145
    PumpRepeatTrans = 146
    PumpDelayTrans = 147
    PumpNomEff = 128
    PumpNomNPSH = 129
    PumpVariableSpeedCheckValve = 150
    PumpSubPressureType = 156
    PumpBackwardsRotation = 165
    PumpTransientType = 189
    PumpRotatingInertiaVar = 161
    PumpRatedSpeedVar = 162
    PumpPerfCurveInSim = 188
    PumpFourQDatSource = 164
    PumpFourQDimRefPoint = 169
    PumpSSLMethODs = 154
    SSLUserCH = 166
    SSLUserCQ = 167
    SSLUserCE = 168
    SSLEfficiencyDerating = 155
    PumpDynamicViscosityMinimumSpeed = 182
    PumpDynamicViscosityCommonPipingGroupName = 183
    PumpDynamicViscosityRatedCapacity = 173
    PumpDynamicViscosityAllowableOpRange = 176
End Enum

''' <summary>Used in Pipe_Cls.CopyDataFromGrid.vb.</summary>
Public Enum geGridComboActionOptionsEnum
    gecReplaceOnly = 0 ' indexes of CommonStrings.GetGEPipeGridComboListText (compared with GetGEPipeGridComboListEnum); gecInactivate = 5 Data Application (sets Applied)
    gecAddExisting = 2
    gecRemoveExisting = 4
    gecReplaceAll = 1
    gecPickConvection = 9
    gecInactivate = 5
    gecUseHTAreaRatio = 12
    gecPickConductivity = 10
    gecPickThickness = 11
    gecReplaceUnitless
End Enum

''' <summary>Used in DesignRequirementMgr.vb.</summary>
Public Enum ConstraintLocation
    drPipeOutlet
    drPipeInlet
    drPipeOverall
End Enum

''' <summary>Used in Pipe_Cls.ConstraintsAndDesignAlerts.vb, Valve_Form.LoadValveData.vb.</summary>
Public Enum ParameterEnum
    pTime
    pDesignAlertID
    parPStag
    parPStatic
    parWFADArrowMassFlowGPM
    parWFADTemperatureSaturation
    parWFADTemperatureStag
    parWFADArrowVolumetricFlowGPM
    ' A design alert's Parameter is a pipe output parameter number; the Design Alert Manager offers
    ' velocity as 7 (DesignAlertMgr_Form.AlertObjectSelection.vb; Velocity Average, AFTAPIParameters.PipeOutputMappings.vb).
    parVelocity = 7
    parTSaturation
    parTSuperheat
    parHGL
    parEGL
    parPipeVmVsm
End Enum

''' <summary>Used in Junction_Mod.EquationImageAndFinalXfer.vb.</summary>
Public Enum DependentPropertyEnums
    cnvgdpStep_Head
    cnvgdpPressureDiff
    cnvgdpSuctionStep_Head
    cnvgdpSuctionPressure
    cnvgdpEfficiencyQ
    cnvgdpRPM
    cnvgdpQRatio
    cnvgdpPossU
    cnvgdpPossPR
End Enum

''' <summary>Used in ComponentData.ToolboxPrefDefaults.vb.</summary>
Public Enum JunType
    GenComp = 20
    AreaChange = 5
    Branch = 1
    CheckValve = 10
    ControlValve = 9
    DeadEnd = 11
    Elbow = 6
    FlowKnown = 3
    HeatExch = 15
    Orifice = 12
    PressureKnown = 4
    PumpFan = 17
    ReliefValve = 21
    Tank = 2
    Screen = 14
    Spray = 16
    TeeWye = 7
    ThreeWayValve = 27
    Valve = 8
    Venturi = 13
    AirValve = 25
    GasAccumulator = 22
    LiquidAccumulator = 23
    JetPump = 18
    SurgeTank = 24
    VolumeBalance = 19
    Separator = 26
    Weir = 28
    Turbine = 29
End Enum

''' <summary>Used in Output_Mod.OutputParameterLists.vb, SelectSpecial_Form.vb.</summary>
Public Enum PipeOutputParamID
    Volume = 191 ' Guessed: no code shows these (they were 0-48, the pipe table's flow, velocity and pressure numbers); past its 1-190, and SegLength (194) a slot no parameter fills
    IncompVolume
    CumulativeCondensate
    SegLength
    JmPluggedNoWall
    JmPlugged
    JmSettled
    ReynoldsSP
    ReynoldsS
    ReynoldsM
    LaminarReynoldsM
    LaminarReynoldsS
    LaminarReynoldsSP
    TurbulentReynoldsM
    TurbulentReynoldsS
    TurbulentReynoldsSP
    FrictionFactorS
    FrictionFactorSP
    FrictionFactorM
    DiamRatioSP
    DiamRatioS
    DiamRatio
    EffRoughnessSP
    EffRoughnessS
    EffRoughness
    FrictionGradSinglePhase
    FrictionGradSolid
    FrictionGradMixture
    FroudeS
    FroudeSP
    FroudeM
    ShieldsStdP
    ShieldsStdS
    ShieldsStd
    MoveabilityRatioP
    MoveabilityRatio
    MoveabilityRatioS
    VrelativeS
    VrelativeSP
    VrelaitveM
    RmsVelocityM
    RmsVelocityS
    RmsVelocitySP
    VrmsVmRatio
    VrmsVmRatioSP
    VrmsVmRatioS
    IwFlowRegime
    IwNonConsFlowRegime
    IwFlowRegimeSI_Non_Subscript_String
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zJunctionType
    typeAssignedPressure = 4
    typeControlValve = 9
    typeValve = 8
    typeTeeWye = 7
    typeAssignedFlow = 3
    typeCheckValve = 10
    typeReliefValve = 21
    typeOrifice = 12
    typeVenturi = 13
    typeScreen = 14
    typeHeatExchanger = 15
    typeSpray = 16
    typeGeneralComponent = 20
    typePump = 17
    typeVolumeBalance = 19
    typeWeir = 28
End Enum

''' <summary>Used in SolveMod.ValveSumOutputVars.vb.</summary>
Public Enum FunctionalLocationEnum
    GlobeLoss_K = 1 ' valve LossType: 0 Cv, 1 K, 7 Kv (losstypeEnum; SolveMod.DesignVariableUpdates.vb:176-199)
    ManufData_Kv = 7
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geHT_Layer_Type
    Fluid_Internal
    Pipe_Wall
    Insulation1
    Insulation2
    Insulation3
    External_Surface
End Enum

''' <summary>Used in ChangeUnits_Form.vb, CheckValve.InitializeAndBuildJctType.vb, CheckValveForceBalance_Form.ValveModelAndHoverEvents.vb and 5 more.</summary>
Public Enum UnitFamilyEnum
    LengthData = 0
    PressureUnitType = 6
    Force = 36
    SpringConstant = 42
    Torque = 33
    Length = 0
    Inertia = 32
    unitFamilyMoney = 20
    unitFamilyLength = 0
    unitFamilyMass = 28
    unitFamilyTime = 24
    Temperature = 7
    TemperatureDifference = 26
    Pressure = 6
    Acceleration = 41
    ValveKV = 40
    VolumeFlow = 4
    LengthFamily = 0
    MassDensityUserPopupFamily = 28
    AreaSIPopupFamily = 1
    LengthVelocityUserPopupFamily = 0
    PressureDeltaSIPopupFamily = 11
    k_SpecificHeatDisplayFamily = 100
    k_HeatRateCurveUnitsFamily = 101
    UnitFamilyPressure = 6
End Enum

''' <summary>Used in RightsManagement_Mod.vb.</summary>
Public Enum FileTypeEnum
    FileTypeDebug
    FileTypeChempak = 99 ' BuildFilePath RootPathType 99 = use PathObj(PathType)
End Enum

''' <summary>Used in Pipe_Cls.CopyDataFromGrid.vb.</summary>
Public Enum htResVarUsageEnum
    htResVarSource
    htResVarDefined
End Enum

''' <summary>Used in DBCreate_Cost_Form.ComboEditsAndScaleTables.vb, Dialog_Mod.vb, JunctionCommon.InitialSolverData.vb and 2 more.</summary>
Public Enum UnitsType
    TIME = 24
    unitsPressPSI = 6
    unitsTimeSeconds = 24
    unitsMassLbm = 28
    unitsTempF = 7
    unitsMassFlow = 5
    unitsVolumeFlow = 4
    unitsVelocity = 3
    unitsLength = 0
    unitsPctOpen = 22
    unitsPressHead = 102
    unitsVolume = 2
End Enum

''' <summary>Used in CurveFit_Form.FluidGridSetup.vb, Pipe_Mod.vb.</summary>
Public Enum UnitFamiliesEnum
    unitfamVelocity_ftps = 3
    unitfamMassRate_lbs = 5
    unitfamVolRate_gpm = 4
    unitfamUnitlessRatio = 100
    unitfamFricFactor_ftperft = 101
    unitfamDelP_psiaperft = 11
    UnitFamilyTemperature = 7
    UnitFamilySolidRatio = 102
    UnitFamilyDensity = 8
    UnitFamilyViscosity = 19
    UnitFamilySpecificHeat = 16
    UnitFamilyThermalConductivity = 15
    UnitFamilyPressure = 6
    UnitFamilyBulkModulus = 103
    UnitFamilyEnthalpy = 21
    Unitless = 104
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum roughnesscorrEnum
    rough_Abs
    rough_Rel
    rough_Hyd
    rough_Hwl
    rough_Exp
    rough_CrudeOilMIT
    rough_Miller
    rough_Frictionless
    rough_Weymouth
    rough_Panhandle
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum eventparamEnum
    eventparamStartTime
    eventparamTriggerFlow
    eventparamEndTime
    eventparamEndValue
    eventparamStartValue
    eventparamTriggerPressure
    eventparamWaveDistance
    eventparamWaveStart
    eventparamWaveEnd
    eventparamTriggerTime
    eventparamTotalFlow
    eventparamTotalPerFlow
    eventparamTotalPerPressure
    eventparamTotalPerTime
    eventparamTotalPressure
    eventparamTotalTime
    eventparamTriggerQuantity
    eventparamTriggerPreviousTime
    eventparamTriggerPreviousQuantity
    eventparamEndEventTime
    eventparamRampStartTime
    eventparamRampEndTime
    eventparamRampStartValue
    eventparamRampEndValue
    eventparamTotalStartIndex
    eventparamTotalStopIndex
    eventparamTriggerPreviousActionIndex
    eventparamCompareCondition
    eventparamCompareWhen
    eventparamCompareEnabled
    eventparamTriggerBoolean
    eventparamUseNow
    eventparamCalculateStartPressure
    eventparamCalculateStartFlowrate
End Enum

''' <summary>Used in OutputControl_Form.FormLoadAndOptionBoxes.vb.</summary>
Public Enum OutputTypeParamEnum
    OTP_Pipe = 2 ' = ComponentData.objtypesEnum: the tab key's number is read back by GetOutputType as objtypesEnum
    OTP_Jct = 1
    OTP_SUM_COM = 21
    OTP_SUM_VAL = 23
    OTP_SUM_HEX = 22
    OTP_SUM_RES = 26
    OTP_Cost = 24
    OTP_PIPEHEATTRANS = 30
    OTP_TransPipe = 31
    OTP_TransJct = 32
    OTP_TRANSCOM = 33
    OTP_TRANSVALVE = 35
    OTP_TRANSHEX = 34
    OTP_TRANSRES = 36
    OTP_Slurry = 27
    OTP_TRANSSLURRY = 38
    OTP_OpitmizationSummary = 12
End Enum

''' <summary>Used in SolveMod.ValveSumOutputVars.vb.</summary>
Public Enum PFDBasicCompVar
    ' GetValveSumOutputVars' OutType: the valve summary codes, valvesumOutputEnum's (SolveMod.ValveStateAndSolutionProgress.vb:89 passes 4 for
    ' the drop in psid), each by what its case returns (SolveMod.ValveSumOutputVars.vb:97-1854): 3 mass flow, 4 drop, 6/17 inlet/outlet
    ' pressure, 7 Cv, 8 K, 9 % open, 10 area, 13/14 orifice area/diameter, 15/16 cumulative volume/mass, 18 static
    ' drop, 19 FP, 20 FR, 21 Rev, 22 Cv estimated, 23/24 Kv (estimated), 25 xT, 27 Y, 28 FkXt, 29 x, 30 x choked, 31 xTP.
    outValveSumDin_MassFlow = 3
    outValveSumDP = 4
    outValveSumDin_PressureIn = 6
    outValveSumPress_In = 17
    outJctPress_In = 1 ' junction output codes passed to GetJctIndexOrValueFromOutFile (SolveMod.ValveSumOutputVars.vb:352-354): OUT_JCT_P_IN 1, OUT_JCT_P_OUT 2
    outJctPress_Out = 2
    outValveSumCV = 7
    outValveSumK = 8
    outValveSumOpenPct = 9
    outValveSumArea = 10
    outValveSumRefArea = 13
    outValveSumDia = 14
    outValveSumVolFlowCum = 15
    outValveSumMassFlowCum = 16
    outValveSumDP_Pipes = 18
    outValveSumFlowThruJct = 19
    outValveSumFPstar = 20
    outValveSumRev_Vel = 21
    outValveSumCVRaw = 22
    outValveSumKc = 23
    outValveSumKcRaw = 24
    outValveSumXt = 25
    outValveSumLcv = 40 ' Guessed: no valve summary code of this name
    outValveSumY = 27
    outValveSumXChoked = 30
    outValveSumXt_DP = 29
    outValveSumXtG = 28
    outValveSumXtpSolv = 31
End Enum

''' <summary>Used in Valve.ParseJctTypeData.vb.</summary>
Public Enum JunctionMD
    ValveExitTemperatureMode
    ValveExitMode
    ValveExitPressureMode
    ValveExitTemperature
    ValveCdATimesArea
    ValveLossSource
    ValveLossModel
    ValveLossValue
    ValveType
    LossValue2
    ValvexTValue
    ValveReferenceDensity
    ValveReducedPortConfiguration
    ValveCharacteristicSource
    ValveOpeningPctValue
    ValveOpeningPctSeries
    ValveBaseArea
    ValveLoss
    ValvePolyFitConstants
    ValveFD
    ValveFL
    ValveDiameter
    ValvePctOpenForTransientSequence0
    ValvePctOpenForTransientSequence1
    ValveIsTransientAbsoluteTime
    ValveMaxTempMode
    ValveRepeatTransient
    ValveInitialEventTime
    ValveEventData
    ValveEventDataSecond
    SizingLevel
    AddLossConstraintsList
    AddLossIDCostDatabase
End Enum

''' <summary>Used in ExcelExportManager_Form.RowCountsAndOptions.vb.</summary>
Public Enum EXPORT_TYPES
    PIPE_OUTPUT
    JUNCTION_OUTPUT
    SLICING_INTO_SEGMENTS
    PUMP_SUMMARY
    VALVE_SUMMARY
    HEAT_EXCHANGER_SUMMARY
    TANK_SUMMARY
    PIPING
    PIPING_THERMAL
    PIPING_STRIPCHART
    SLURRY_PIPING
    JUNCTION
    OVERVIEW
    GOAL_SEEK_SCENARIO_MANAGER
    VARIABLE_SCENARIO_MANAGER
    TRANSIENT_PIPING_SUMMARY
    SLURRY_TRANSIENT_PIPING_SUMMARY
    TRANSIENT_JUNCTION_SUMMARY
    TRANSIENT_PUMP_SUMMARY
    TRANSIENT_VALVE_SUMMARY
    TRANSIENT_HEAT_EXCHANGER_SUMMARY
    TRANSIENT_TANK_SUMMARY
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eUnitFamilyID
    Fraction = 22
    Energy = 100
    InnerDiameter = 101
    Density = 8
    QLiq = 102
    MassFlowGeneric = 5
    Height = 103
    PressureDifference = 11
    Pressure = 6
    Temperature = 7
    MomentOfInertia = 32
    Volume = 2
End Enum

''' <summary>Used in SOLVMOD2.PipeAxialPointGrid.vb.</summary>
Public Enum eStnType
    UPSTREAM
    DOWNSTREAM
End Enum

''' <summary>Used in ReliefValve.MDHeader.vb.</summary>
Public Enum ParametricDataParameters
    ' The relief valve's model-data codes (jctreliefvalvelistItems, ReliefValve.RateAndDataConsistency.vb:3-40), each by the column
    ' header its case writes (ReliefValve.MDHeader.vb) and the list's name for the code (ReliefValve.ParseJctTypeData.vb:53-75); the CdA
    ' data source column takes the effective orifice area's 132.
    JctTypeParam = 106
    OpeningTypeParam = 123
    ClosingTypeParam = 124
    ValveBackpressureTypeParam = 125
    VarLossProfileDataTypeParam = 126
    PopAbsolutePressureParam = 107
    ValveExitPressureParam = 108
    OverPressureParam = 127
    BlowdownParam = 128
    RemoteSensingOptionParam = 130
    ConstLossParam = 109
    LossModelParam = 102
    LossValueModelParam = 103
    CdASourceParam = 132
    CheckRateLimitParam = 131
    IJCTTypeDragCoeffParam = 115
    IJCTTypeValveLiquidRecoveryCoeffParam = 116
    IJCTInternalDiamParam = 117
    ReferenceDensityParam = 122
    IndependentVariableParam = 104
    CoeffOfLossParam = 105
    ValveBaseAreaParam = 110
    ValveSizingLevelParam = 111
    JunctionCostLibraryParam = 114
    CvVsXTDataGeneratedParam = 133
    TransOpenDataGeneratedParam = 120
    TransCloseDataGeneratedParam = 121
    TransDataAbsoluteParam = 118
    TransSpecialConditionParam = 119
    LiquidFillDrainGasVentParam = 135
    LiquidFillDrainGasCdAParam = 136
    LiquidFDGasTempParam = 137
End Enum

''' <summary>Used in CurveFit_Form.ParameterTypesAndUnits.vb.</summary>
Public Enum UnitTypesEnum
    ' Unit families (LoadUnitsInCombo, GetRENVEVIAInternalUnit): the family constants of the same
    ' names (GlobalDeclarations.vb:774-818); efficiency and ratios are percent (22), head a length (0).
    CompressorEfficiency_RENVEVIA = 22
    VolFlowRate_RENVEVIA = 4
    MassFlowRate_RENVEVIA = 5
    Velocity_RENVEVIA = 3
    AbsoluteOrDeltaHead_RENVEVIA = 0
    Absolute_Pressure_RENVEVIA = 12
    Differential_Pressure_RENVEVIA = 11
    CorrectedPower_RENVEVIA = 9
    Temperature_RENVEVIA = 7
    VolumetricFlowRateFlowFactor_RENVEVIA = 31
    KvLossFactor_RENVEVIA = 40
    HeatTransferRate_RENVEVIA = 25
    OverallHeatTranferCoefficient_RENVEVIA = 17
    Density_RENVEVIA = 8
    Enthalpy_RENVEVIA = 21
    Absolute_or_Kinematic_Viscosity_RENVEVIA = 19
    SpecificHeat_RENVEVIA = 16
    ThermalConductivity_RENVEVIA = 15
    Stress_RENVEVIA = 12 ' as a bulk modulus is shown (Pipe_Cls.FillMDGrid.vb:311)
    ShearRate_RENVEVIA = 39
    Acceleration_RENVEVIA = 41
End Enum

''' <summary>Used in AnalysisSetup/ForcesData.vb.</summary>
''' <remarks>
''' Slots of DOTCtrlData, filled 1 to 29 in Optimization_Mod.OptInfoAndDependentJcts.vb (slot 0 unused). Evidence: the
''' first four reals checked >= 0 are the four ParamIsReal tolerance slots 5-8 in order; the counts
''' checked > 0 are the ParamIsInteger iteration slots 1-4 (1 "Maximum Iterations", 3 "Maximum
''' Sub-Problem Iterations") and the integer counts 13, 14; BetaInitial = 1 is the Beta goal seek
''' method (slot 26, stored from CMB_GoalSeekingMethod), BetaDivisor the beta, -1 automatic (27);
''' PrintLevel the print level 0-7 (18), ScaledDerivatives the gradient method (20),
''' ScaledDesignVariables the design variable scaled value (21), GoalWght the goal weighting (24),
''' MaxIterSeqConvg the slot Initialize sets to 1, its compared default (25).
''' </remarks>
Public Enum DOTindex
    GoalTolerance = 5
    GoalWeight = 6
    GoalObjTermination = 7
    DerCorrTermination = 8
    MaxIterations = 1
    MaxFuncCalls = 2
    MaxSubIterations = 3
    MaxSubIterDivisor = 4
    MaxAllowFeasSubIter = 13
    UnattnProgresTerm = 14
    BetaInitial = 26
    BetaDivisor = 27
    GoalWght = 24
    PrintLevel = 18
    MaxIterSeqConvg = 25
    ScaledDesignVariables = 21
    ScaledDerivatives = 20
End Enum

''' <summary>Used in SizingCostDatabase_UC.ModifyGridClick.vb.</summary>
Public Enum dbGRDModifyDurEndCols
    colDurStart = 9 ' pipes-tab columns 7 Full, 8 Partial, 9 Start, 10 End (SizingCostDatabase_UC.ModifyHeaderAndAssignRows.vb)
    colDurationEndCol = 10
    colDurStartRB = 7
    colDurEndRB = 8
End Enum

''' <summary>Used in OptionsUnitItems_UC.vb, Pipe_Cls.FillPopUp.vb.</summary>
Public Enum eUnitFamily
    ' No family the code shows: the 45 families (0-44, SetUpUnitArray) hold no custom one and custom
    ' units join any family (EditCustomUnit). A guess, past the families.
    Custom = 100
    Length = 0
    Diameter = 10
    Temperature = 7
    HeatFlux = 14
    HeatRate = 25
    PowerPerLen = 43
    Time = 24
    Power = 9
End Enum

''' <summary>Used in Fluid_Mod.vb.</summary>
Public Enum FluidProperty
    ' Fluid property indices, fluidPropertyTypeEnum's numbers: GetFluidPropertyText, which tests
    ' these, is called with fluidPropertyTypeEnum values (DBManage_Fluid_Form.vb:948-965).
    CPFluidDens = 0
    CPFluidVisc = 1
    CPFluidSpecHeat = 2
    CPFluidThermCond = 3
    SaturationPressure = 4
    BulkModulus = 5
    RigidityCoef = 6
    YieldStress = 7
    CPFluidEnth = 8
    SlurryKConst = 10
    SlurryNConst = 11
    SolidDensity = 12 ' guessed: no fluid property index; past fluidPropertyMax (11), matches none
End Enum

''' <summary>Used in SolveMod.FlowPathsAndIterateForm.vb.</summary>
Public Enum SolutionDataClass
    ' Tolerance types 0 absolute, 1 relative, 2 either, 3 both (AS_ToleranceUC.vb:498-580); relaxation 0
    ' automatic, 1 fixed (AS_IterationsUC.vb:517-519); methods the stored 2-7 (SolutionMethodEnum's comment).
    FLOW_ABS_CHANGE = 0
    FLOW_REL_CHANGE = 1
    FLOW_ABS_OR_REL_CHANGE = 2
    FLOW_ABS_AND_REL_CHANGE = 3
    PRESS_ABS_CHANGE = 0
    PRESS_REL_CHANGE = 1
    PRESS_ABS_OR_REL_CHANGE = 2
    PRESS_ABS_AND_REL_CHANGE = 3
    TE_ABS_CHANGE = 0
    TE_REL_CHANGE = 1
    TE_ABS_OR_REL_CHANGE = 2
    TE_ABS_AND_REL_CHANGE = 3
    CONC_ABS_CHANGE = 0
    CONC_REL_CHANGE = 1
    CONC_ABS_OR_REL_CHANGE = 2
    CONC_ABS_AND_REL_CHANGE = 3
    RELAXATION_AUTOMATIC = 0
    METHOD_MACH_INCREMENT_MARCH = 2
    METHOD_LENGTH_INCREMENT_MARCH = 3
    METHOD_MACH_WITH_LENGTH_LIMIT = 4
    METHOD_LENGTH_WITH_MACH_LIMIT = 5
    METHOD_LUMPED_ADIABATIC = 6
    METHOD_LUMPED_ISOTHERMAL = 7
End Enum

''' <summary>Used in GraphData_Form.PumpCurveChecksAndTransientLists.vb, JunctionCommon.InitialSolverData.vb, SolveMod.SolverSetupAndConnections.vb.</summary>
Public Enum CompTypeEnum
    ' JctType codes and NumberOfComponentTypes indices (JunctionTypeEnum): the pumps (listed as
    ' "Compressors/Fans"), the heat exchangers, the tanks; the five valve kinds GraphData_Form.PumpCurveChecksAndTransientLists.vb
    ' sums and lists together are the five valve junction types (which name is which is not shown).
    compPump = 17
    comptypeCOMPRESSOR = 17
    comptypeVALVE_BV = 8
    comptypeVALVE_GV = 10
    comptypeVALVE_NV = 27
    comptypeVALVE_CV = 9
    comptypeVALVE_PRV = 21
    comptypeHEATEX = 15
    comptypeRESERVOIR = 2
    ' Guessed: no junction type here; past MaxJctType (29), so they match none.
    compJctMerge = 30
    compMeter = 31
    CompTypeValve = 8 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType (JValve / JHeatExch follow)
    CompTypeHeatExchanger = 15
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eGridHeatTransferRow
    Insulation_1 = 3 ' Header/Units are grid rows; the rest are compared with Row - 1 (Pipe_Form.HeatTransferGridSetup.vb: rows 2 inner, 3 wall, 4-6 insulation, 7 external)
    Insulation_3 = 5
    Header = 0
    Units = 1
    Wall = 2
    ExternalInsulation = 6
    Inner = 1
End Enum

''' <summary>Used in Workspace_Layers_Module.StandardLayersAndTextParams.vb, Workspace_Layers_Module.InsertAndDeleteLayers.vb.</summary>
Public Enum LayerObjectTypeEnum
    ' Layer rows' LayerObjectType: objtypesEnum's 1 junction, 2 pipe (ScenarioManager.LayersAndRecursiveWrites.vb:138-186),
    ' 4 annotation (AnnotationMgr_Form.vb:202-210).
    LayerObjectTypeJunction = 1
    LayerObjectTypePipe = 2
    LayerObjectTypeAnnotation = 4
    Pipe = 2
    Junction = 1
    Annotation = 4
End Enum

''' <summary>Used in DBManage_Insulation_Form.vb, HeatExchanger.JctPropertiesOK.vb, Insulation.vb and 4 more.</summary>
Public Enum CurveFitTypeEnum
    ' Curve-fit codes as the objects store them (curvefittypeEnums): 1 polynomial and 2 X-Y data for
    ' pumps (SolveMod.JctLossData.vb:126-132, Pump.FillJctTypeMDGrid.vb:278), heat exchangers (HeatExchanger.FillJctTypeGrid.vb:55-67)
    ' and insulation (InsulationMaterialThermal.vb:320-382); a fluid's polynomial is -3
    ' (SOLVMOD2.MixtureJctEnthalpies.vb:851 tests -3 where SOLVMOD2.TableLookupAndKnownHoProps.vb:21 tests HighPolynomial12th), its table 2.
    fitPolynomial = 1
    PointPairs = 2
    cfEquation = 1
    cfXY = 2
    iPolynomial5 = 1
    RawData = 2
    TypeNoCurveFit = 1 ' shows the fit's constants (Pump.FillJctTypePopUp.vb:119)
    TypeXY = 2
    HighPolynomial12th = -3
    CurveFit_Table = 2
    CurveFitTypePolynomial = 1
    CurveFitTypeTable = 2
End Enum

''' <summary>Used in CommonFiles.vb, Fluid_Mod.vb, MDI_Form.InitializeAndAnalysisMenu.vb and 3 more.</summary>
Public Enum PathEnum
    Logs = 15 ' PathObj indexes as FileIO_Mod.GlobalPathSetup.vb sets them up (= pathtypeEnum, FileIO_Mod.FilePathAndAPIInfoClasses.vb)
    PrimaryProjectPath = 9
    PathChempak = 9
    PathDebug
    UserDataMainPath = 1
    NetworkAvailDBFilePath = 2
    UserDataAvailPath = 3
    DefaultInternalDBPath = 4
    INIPath = 5
    CustomToolbarPath = 6
    OldINIFilePath = 11
    OldUserDataPath = 16
    ADBExeConfigPath
    FathomDirectory
    COMMON_STARTUP = 12
    SOLUTION_PARAMETRIC
End Enum

''' <summary>Used in Pump.FillJctTypePopUp.vb.</summary>
Public Enum engineeringUnitEnum
    ' Unit families of the pump's popup lines, as the pump window loads those units (Pump_Form.NewJctLoadAndLabels.vb:24
    ' diameter, Pump_Form.PumpCurveGraph.vb:412 pressure, Pump_Form.SpeedAndTypeOptions.vb:382/435/453 length, mass flow and pressure difference,
    ' Pump_Form.ModelTabsOptionEvents.vb:158 volume flow); the others by the family constants' names (GlobalDeclarations.vb:774-818).
    de = 10
    da = 6
    dt = 7
    dd = 8
    dm = 5
    dk = 4
    dp = 11
    dl = 0
    di = 10
    dv = 2
    eff = 22
End Enum

''' <summary>Used in HeatExchanger_Form.TransientGridLoad.vb, Tank.FillJctTypePopUp.vb.</summary>
Public Enum eUnitType
    ePressureGauge = 6
    eTemperature = 7
    eVolume = 2
    eExternalHeatRate = 100
    eLinear = 101
    eArea = 1
    Time = 24
    MassFlow = 5
    VolumeFlow = 4
    HeatRate = 25
End Enum

''' <summary>Used in SizingCostDatabase_UC.ModifyGridClick.vb.</summary>
Public Enum dbGRDModifyMultRangeCols
    colMultMin = 2 ' pipes-tab multiplier columns 2-5 (SizingCostDatabase_UC.ModifyHeaderAndAssignRows.vb)
    colMultMax = 5
End Enum

''' <summary>Used in EPANetFile.Export.vb, Pump.TransientTextAndConsistency.vb, Solver3.vb.</summary>
Public Enum PumpTypes
    ' The pump's PumpType codes (SolveMod.JctSpecificData.vb:448-461): 0 the curve pump, 1 fixed volume flow, 2
    ' fixed mass flow, 3 fixed head, 4 fixed pressure rise, 5 the unitless ratio, 6 the
    ' displacement pump whose flow is volume times density.
    CurveTypeSetting = 0
    Centrifugal = 0
    PDPump = 6
    DefaultPump = 0
    FixedFlow = 1
    FixedFlowRate = 2
    FixedHead = 3
    FixedPressureRise = 4
    FixedPRRatio = 5
    ' Guessed: no code shows these codes (the numbers they had).
    typePump = 9
    typeCompressor = 10
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum PumpControlTypes
    ' The pump's ControlType, PumpCtrlTypeEnum's codes; no control (0) is the speed the pump runs at
    ' (Pump.ChangeJctSpecificParams.vb:56: type 0 with control 0 takes a speed).
    ControlFlowVolume = 1
    ControlFlowMass = 2
    ControlDischargeEGL = 3
    ControlDischargePressureStagnation = 4
    ControlSuctionEGL = 5
    ControlSuctionPressureStagnation = 6
    ControlSpeed = 0
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb, SolveMod.DesignVariableUpdates.vb.</summary>
Public Enum JctEnd
    JEND = 2 ' pipe ends as JctIndexAtPipeEnd reads them (1 upstream, 2 downstream); the choked pipe's downstream end for forward flow (SOLVMOD2.CompressorDP.vb:92-111)
    IEND = 1
End Enum

''' <summary>Used in ExcelExportManager_Form.FormLoadAndComponentGrid.vb.</summary>
Public Enum ExportAssociationGridColumnEnum
    ExportType = 2 ' grid columns as ExcelExportManager_Form.SaveLoadExportItems.vb fills them (Cols = 14)
    SourceDestinationType = 3
    ObjectLookup = 4
    ObjectParam = 5
    Units = 6
    Sheet = 7
    ShowDataFormulaExample = 13
    ApplyToExport = 1
    StartingCell = 8
    EndingCell = 9
    Header = 10
    HeaderUnits = 11
    AddComments = 12
End Enum

''' <summary>Used in JunctionCommon.CopyDataFromGrid.vb.</summary>
Public Enum geEnumGridComboListJctSWO
    geJctDoNotChange
    geJctFillBlanks = 2 ' indexes of CommonStrings.GetGEJctGridComboListText: 2 Add (sets bits), 4 Remove (clears bits)
    geJctDeleteDuplicates = 4
    geJctDoNotAddDelete
End Enum

''' <summary>Used in Junction_Mod.EquationImageAndFinalXfer.vb.</summary>
Public Enum IndependentPropertyEnums
    cndpdInd_DischargeQ
    cndpdInd_DischargeM
    cndpdInd_DischargeV
    cndpdInd_ReducedRadius
End Enum

''' <summary>Used in AS_SolutionMethodUC.ToleranceTypeOptions.vb, LibraryBrowser_UC.BrowseAndEditContent.vb, SolveMod_InitialGuess.vb.</summary>
Public Enum CompType
    Heat_Exchanger = 15 ' Select Case JctType / NumberOfComponentTypes index: JunctionTypeEnum numbers (PLTmdm known pressure, CmpndOr1WayVlv relief, VlvCntrl PRV/PSV/FCV); 0 (None) = no such type
    Tank = 2
    PLTmdm = 4
    Filter = 0
    Strainer = 0
    CmpndOr1WayVlv = 21
    VlvCntrl = 9
    Pump = 17
    Spray = 16
    Branch = 1
    FlowJct = 3
    Compressor = 0
End Enum

''' <summary>Used in SolveMod.ValveStateAndSolutionProgress.vb.</summary>
Public Enum pipelegnumEnum
    pipelegdown = 2 ' a junction's pipe slots, as ConstantsRevMod.pipelegnumEnum, which the same routines use (SolveMod.ValveStateAndSolutionProgress.vb: JctCondString 1 "Upstream", 2 "Downstream")
    pipelegupstream = 1
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum ReliefValveLossTypeConstants
    ' The relief valve's LossType codes (ReliefValve.FillJctTypeMDGrid.vb:29-52): the form's options write 0 Cv, 7 Kv,
    ' 12 Cd with area, 1 K, 3 resistance curve, 5 Cv variable, 8 Kv variable; 2 is K variable.
    CvConstant = 0
    KvConstant = 7
    EffectiveAreaConstant = 12
    KConstant = 1
    CaplugVariable = 3
    CvVariable = 5
    KvVariable = 8
    KVariable = 2
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum PipeEndType
    Inlet = 1 ' a goal's Object1Location: 1 inlet, 2 outlet, 0 neither (GSCMgr_Form.NewItemsAndTransferData.vb:371-380, AS_GSCGoalsUC.SetupAndTransferData.vb:365-372)
    Outlet = 2
    NotAtEnd = 0
End Enum

''' <summary>Used in Optimization_Mod.OptimizeContinuousAndDefaults.vb.</summary>
Public Enum GA_Ctrl_Enum
    GACtrlSeedOption
    GACtrlCrossoverType
    GACtrlIPrint
    GACtrlIPop
    GACtrlViolatedConstraintTol
    GACtrlExploredPopulationFraction
    GACtrlElitismFraction
    GACtrlNicheRadius
    GACtrlInitialSeed
    GACtrlNumRuns
    GACtrlPrintInterval
    GACtrlMutationProbability
    GACtrlTournamentSize
    GACtrlNumBitsPerVariable
    GACtrlNGEN
    GACtrlMaxNFE
    GACtrlConvToler
End Enum

''' <summary>Used in CostItem.vb.</summary>
Public Enum optobjRefersToTypeEnum
    optTargetObjCost = 0 ' Guessed
    optTargetPipeMaterial = 2 ' a pipe material's cost item, its reference in the name (CostItem.vb:769-786)
    optTargetArc = 9 ' Guessed: no code shows it; off 2, the pipe material
    optTargetCustomKBase = 3 ' Guessed
End Enum

''' <summary>Used in AssignedFlow.vb, AFTGraphFunctions.TransientXTSSeries.vb, SOLVMOD2.vb.</summary>
Public Enum UnitsFamilyEnum
    PRESSURE = 6
    TEMPERATURE = 7
    MASSFLOW = 5
    flowNoMassFamily = 100
    flowWithMassFamily = 101
    temperatureFamily = 7
    timeFamily = 24
    Resistance = 18
End Enum

''' <summary>Used in ControlValve.vb, OutputControl_Form.DisplayOptionsAndColors.vb, Pump.FillJctTypeMDGrid.vb.</summary>
Public Enum UnitsFamily
    UnitsControlValveCvcBackPressure
    UnitsControlValveCvcUpstream
    UnitsControlValveOtherBackPressure
    UnitsNone
    ufPressure = 6 ' unit family index (Units_Mod.UnitArraySetup.vb)
    ufAxialLength = 0
    ufTemperature = 7
End Enum

''' <summary>Used in Output_Mod.OutputParameterLists.vb.</summary>
Public Enum PipeInternalParamID
    SegmentLength = 1 ' internal columns run 1 to 33 (Output_Mod.SetPipeInternalOutputs; literal IDs 17 to 33 follow these)
    Jm
    ReynoldsNoWall
    ReynoldsLam
    ReynoldsTurb
    FrictionFactorNoWall
    DiamRatio
    EffRoughness
    FrictionGrad
    FroudeNumber
    ShieldsStd
    MoveabilityRatio
    VRelative
    RMSVelocity
    VRMSOverMeanV
    FlowRegime
End Enum

''' <summary>Used in CheckValve_Form.LoadCheckValveData.vb, Valve.LossFactorAndMultipliers.vb.</summary>
Public Enum LossTypes
    optEquiv = 10 ' the valve's equivalent length (Valve.vb:72)
    optLossCv = 18 ' Guessed: no code shows it; off 1, the K
    optLoss = 7 ' the valve's Kv (converted to Cv, Valve.LossFactorAndMultipliers.vb:425) and Cv (Valve.LossFactorAndMultipliers.vb:536: a Kv or Cv valve)
    optCVCdA = 0
    CheckValveK = 0 ' the check valve's Cv, Kv, K and curve as the form shows them (CheckValve.ModelDataGridFill.vb:69-85)
    KvConstant = 7
    Constant = 1
    CheckValveCast = 19 ' Guessed: no code shows it; off 7, the Kv
    CheckValveCurve = 3
End Enum

''' <summary>Used in Fluid_Mod.vb.</summary>
Public Enum variablepropertyCode
    ' Values of Fluid.IndependentVariableType: Fluid.InterpolatedColumn reads the Newtonian columns for
    ' 0 and 1, power-law K and n for 3, and K, n and yield stress for 5; SolveMod.LegStatusAndTempRange.vb takes 0 as
    ' temperature. 2 and 4 follow the order of Fluid_Mod.FluidIndVarText.
    varpropSolids = 1
    varpropTemperaturePowerLaw = 3
    varpropAllTemperature = 0
    varpropSolidBingham = 2
    varpropTemperatureBingham = 4
    varpropHerschelBulkley = 5
End Enum

''' <summary>Used in Pipe_Cls.FillEditGrid.vb.</summary>
Public Enum optDataSourceEnum
    optDHTUSER
    optDHTPIPELIB
End Enum

''' <summary>Used in DBManager_Form.ConnectionAndTransferDB.vb.</summary>
Public Enum dbcategoryPrefIndex
    dbcategoryOutputPref
    dbcategoryWorkspacePref
    dbcategoryToolbarPref
    dbcategoryPrintPref
    dbcategoryParamPref
    dbcategoryUnitPref
    dbcategoryMapInfoPref
    dbcategoryVRColors
End Enum

''' <summary>Used in Junction_Mod.BaseAreaRatioAndMultipliers.vb.</summary>
Public Enum UnitsDataIndices
    VolumetricFlow = 4
    MassFlow = 5
    Velocity = 3
    Length = 0
    PressureDifferential = 11
    Pressure = 6
    TimeUnits = 24
End Enum

''' <summary>Used in PumpSuggestForm.InternetDataAndSourceOptions.vb.</summary>
Public Enum MapParamEnum
    Head
    VolumeFlow = 4 ' unit family index (Units_Mod.UnitArraySetup.vb)
    AxialLength = 0
    Pressure = 6
    MassFlow = 5
End Enum

''' <summary>Used in ControlValve_Form.TransientGraphAndUnload.vb, Graphics.SelectedJunctionVRValues.vb, SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum JunctionEnum
    jctPump = 17 ' compared with JctObj().JctType: JunctionTypeEnum numbers; 0 (None) = no such junction type here
    jctValve = 8
    jctPipeAccess = 0
    jctPilotCntlValve = 0
    jctCheckValve = 10
    jctVSDValve = 0
    jctPSV = 0
    jctHeatExchanger = 15
    jctTank = 2
    JctTypeRoe = 0
    JctTypeSpray = 16
    JctTypePump = 17
    JctTypeBackPressureValve = 0
    JctTypePressureBreaker = 0
    JctTypeReliefValve = 21
    jctControlValve = 9
End Enum

''' <summary>Used in DBManager_Form.DBSectionItems.vb.</summary>
Public Enum CommonGraphicsBitmaps
    PipeSection
    Database
    RemoteDatabase
    LibraryLink
    Pressure
    Price
    LibraryLink2
    SalaryFile
    LibrarySalaryFile
    RemoteSalaryFile
End Enum

''' <summary>Used in Junction_Mod.CommonDataTransfer.vb.</summary>
Public Enum BaseAreaSelectEnum
    ' The junction's base area type, BaseAreaTypeEnum's (first commit): 0 upstream, 1 downstream,
    ' 2 user area, 3 user diameter, 4 upstream reduced, 5 downstream reduced (the last, as
    ' LoadUserBaseAreaTypes' loop, Junction_Mod.CommonDataTransfer.vb:94, needs).
    baseAreaUpPipe = 0
    baseAreaDownPipeReduced = 5
    baseAreaUpPipeReduced = 4
    baseAreaDownPipe = 1
    baseAreaUserArea = 2
    baseAreaUserDiam = 3
End Enum

''' <summary>Used in AreaChange.vb.</summary>
Public Enum iTransitionOption
    transContraction = 2 ' Transition: 1 expansion, 2 contraction (AreaChange_Form.ShapeOptionsAndDesignAlerts.vb:21-24), as ExpandContractTypeEnum
    transExpansion = 1
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eGridHeatTransferCol
    Thickness = 4 ' GRD_HeatTransfer columns as Pipe_Form.HeatTransferGridSetup.vb sets their headers
    ConductivityHeatTransferCoef = 3
    QDot = 6
    Applies = 1
    DataSource = 2
    HTArea = 5
End Enum

''' <summary>Used in ScenarioManager.AddAndReadScenarios.vb. OpenBuildFile reads 0 from ReadAllScenarios as success.</summary>
Public Enum appErrorCodes
    appErrOpeningProjectFile = -1
    appSuccess = 0
End Enum

''' <summary>Used in Spray.ScenarioDataAndDefaults.vb.</summary>
Public Enum ScenarioActionTypes
    Compare = 3 ' ActionType: 1 add set, 2 update, 3 compare, 4 delete (CommonStrings.vb:863); the data origin is set
    Save = 4 ' on 4 as Bend.vb:2856 does
End Enum

''' <summary>Used in Pipe_Form.ElevGridKeyDownAndLoad.vb.</summary>
Public Enum GeometryValues
    CircularIndex
    MultipleCirc
    AnnularIndex
    RectangularIndex
    FixedRectangularIndex
End Enum

''' <summary>Used in JunctionMorph_Mod.vb, Pipe_Cls.ConstraintsAndDesignAlerts.vb, Pipe_Cls.CostLinkAndSegmentProperties.vb and 1 more.</summary>
Public Enum GeometryEnum
    ' A pipe's Geometry codes (GlobalDeclarations.PipeGeomEnum: 0 cylindrical, 1 annulus, 2
    ' non-cylindrical by area and wetted perimeter, 3 helical coil, 4 rectangular duct; the Model Data
    ' grid shows each one's dimensions by them, Pipe_Cls.FillMDGrid.vb:545-600), by what each branch does.
    CylinderType = 0 ' the ID alone (Pipe_Cls.SetConnectedJcts.vb IDChange)
    RectangularTankType = 1 ' Guessed: no pipe geometry of this name; kept where it was
    DuctType = 4 ' width and height give the area and hydraulic diameter
    OpenChannelFlowType = 2 ' area and wetted perimeter
    geometryCollection = 5 ' Guessed: no pipe geometry of this name; past the codes (it was 4, the duct's)
    geometryCylinder = 0 ' a circle on the reduced hydraulic diameter (Pipe_Cls.ConstraintsAndDesignAlerts.vb)
    geometrySpecifyAreaAndDepth = 1 ' pi/4 (outer^2 - inner^2): the annulus
    geometrySpecifyAreaFreeSurface = 2 ' the given area unchanged
    geometryWindTunnel = 4 ' the solver's duct width and height
    geoTunnelRect = 4 ' resized through DuctSizeChange (Pipe_Cls.CostLinkAndSegmentProperties.vb), which takes Geometry 4 (Pipe_Cls.PropertyUpdatesAndVertices.vb:417)
    AreaUnit = 1 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum GSCGoalOperator
    eEqual = 2 ' the goal operators as the goal seek page writes them: >= 1, = 2, <= 3 (AS_GSCGoalsUC.SetupAndTransferData.vb:333-342)
    eGreaterThanOrEqual = 1
    eLessThanOrEqual = 3
End Enum

''' <summary>Used in SolveMod.IsolatedRunsAndPumpStations.vb.</summary>
Public Enum ptObj
    ptSolnStat_NotYetCalculated
    ptref_Up
    ptref_Dn
End Enum

''' <summary>Used in Optimization_Mod.OptimizeGA.vb.</summary>
Public Enum OptimizationCodeEnum
    ' Compared with OptimizationData.Method. Names the code uses for which no stored value is known:
    ' numbered after the sizing methods (optMethodEnum, 1 to 13), so they match no method a model holds.
    DOTContinuousGAHybrid = 14
    GAContinuous
    GADiscrete
    GADiscreteImproved
    GADiscreteDotDiscrete
End Enum

''' <summary>Used in JunctionCommon.MDSelectionAndHeader.vb.</summary>
Public Enum MDParamEnum
    ' A junction's common model-data codes, as its list and value lookup take them (JunctionCommon.MDSettingsAndGrid.vb:441-605, 638-655:
    ' 2 name, 9 defined, 5 elevation, 14 design factor, 6/7 initial pressure/temperature, 10 pipes, 3 library source,
    ' 30 design alerts, 101 special condition, 4 number/name, 11 workspace, 12 output).
    Name = 2
    ObjectDefinedFlag = 9
    Elevation = 5
    OutletElevation = 90 ' Guessed: no code shows it
    DesignFactor = 14
    InitialPressure = 6
    InitialTemperature = 7
    ConnectedPipes = 10
    Source = 3
    Special = 101
    DesignAlerts = 30
    ShowNumber = 4
    ShowOnWorkspace = 11
    ShowInOutput = 12
End Enum

''' <summary>Used in Pump_Form.GridKeysAndRecipCompressor.vb.</summary>
Public Enum EventOperators_Enum
    ' "Equal To" is operator 2 and sits at list index 2 (optOperatorTypeEqual; the twin forms compare 2).
    Equal = 2
End Enum

''' <summary>Used in Pipe_Form.ArrangeForm.vb.</summary>
Public Enum EquivLengthColumnsEnum
    equivLengthColumnLossType
    equivLengthColumnQuantity
    equivLengthColumnTableValue
    equivLengthColumnAdjustedValue
    equivLengthColumnTotalAdjustedValue
End Enum

''' <summary>Used in GeneralComponent.vb.</summary>
Public Enum propertyStatusEnum
    propertyNotDefined
    propertyDefined
End Enum

''' <summary>Used in CheckValve.SolverSetupAndGridCopy.vb.</summary>
Public Enum lossvaluetypeEnum
    ReadValue = 0 ' Guessed
    ReadTSOR = 0 ' the check valve's Cv, Kv and K (CheckValve.ModelDataGridFill.vb:69-82), as the messages name them
    ReadKv = 7
    CurveFitK = 1
End Enum

''' <summary>Used in Valve_Cls.vb.</summary>
Public Enum gscElementEnum
    gscElementLoss
    gscElementRestrictedArea
    gscElementPctOpen
End Enum

''' <summary>Used in SolveMod.JctVarLossAndSolutionControl.vb.</summary>
Public Enum eFlowOption
    Mass
    Volumetric
    Velocity
    PercentOfDesign
End Enum

''' <summary>Used in AFTAPIParameters.ResultClassesAndParamEnums.vb, CheckValve.vb, ControlValve.ListItemsAndDataConsistency.vb and 30 more.</summary>
Public Enum ValveType
    BackPressureRelief
    ConstantSetpointRelief
    Item2
    Item1
    Pressure
    PRV = 0 ' the control valve's ValveType as its window writes it (ControlValve_Form.JctLoadAndDataTransfer.vb:243-252)
    PSV = 1
    FCV = 2
    PDCV = 3
End Enum

''' <summary>Used in CurveFit_Form.GraphUpdate.vb, Junction_Mod.CurveDisplayAndParamText.vb, Pipe_Cls.MDParameterValue.vb and 1 more.</summary>
Public Enum unitfamilies
    pressure = 6
    PressureIncoming = 6
    PressureOutgoing = 6
    temperature = 7
    temperaturedifferential = 26
    flow = 100
    Length = 0
    Distance = 101
    Thickness = 102
    Density = 8
    Viscosity = 19
    Flux = 103
    HeatRate = 25
    ConductivityFlux = 15
    Velocity = 3
    PowerPerLength = 43
    ServiceTime = 104
    eVolumetricFraction = 2
    FAMILY_PRESSURECHANGE = 6
End Enum

''' <summary>Used in CurveFit_Form.ShowFluidPropertyData.vb.</summary>
Public Enum independentvareumEnum
    Temperature
    Quality
    NonEquilibriumQuality
    Percent
    Pressure
    Enthalpy
End Enum

''' <summary>Used in HeatExchanger_Form.MaterialSizeAndFriction.vb.</summary>
Public Enum eRoughnessType
    Relative
    Resistance
    Lockhart_Martinelli
    Chenoweth_Martin
    DAndB_Colebrook
    None
    Thom
    Reynolds
    Trent
End Enum

''' <summary>Used in HeatExchanger_Form.MaterialSizeAndFriction.vb, Pipe_Cls.ParseData.vb.</summary>
Public Enum eParameterDataType
    DiameterLarge
    FlowMass = 5 ' unit family index (Units_Mod.UnitArraySetup.vb)
    FlowVolume = 4
    HeatRateConstant = 17
    HeatRate = 25
    Conductivity = 15
    Thickness = 10
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eInsulationDataSource
    From_Library
    From_Custom_Library
    User_Entered
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eFracTransientModel
    eHSSLUS
    eHSSISI
    eFourEqnModel
    eDistributedVCT
End Enum

''' <summary>Used in Dialog_Mod.SavePrintAndToolboxPrefs.vb. Iter is the last toolbox tool (ToolboxData runs 1 to 29).</summary>
Public Enum UserFriendlyTypeEnum
    Iter = 29
End Enum

''' <summary>Used in DBManage_Material_Form.InsulationEditAndItemDelete.vb.</summary>
Public Enum SourceTypeEnum
    DBUser
    DBLocal
    DBUserReadFile
    EGIS_OR_CUST
    DBInternal
    DBNetwork
End Enum

''' <summary>Used in Optimization_Mod.OptControlStatus.vb.</summary>
Public Enum OutputParameterIndexEnum
    ' The cost ones are compared with the cost report table's IDs: its twin costreportOutputEnum's numbers.
    pipeOutCostOperation = 15
    jctOutCostOperation = 15
    pipeOutFluidVolume = 20
    pipeOutPipeSurface = 21
    pipeOutPipeWeight = 22
    pipeOutFluidPipeWeight = 23
    pipeOutSizingMsg = 0 ' Guessed: no code shows it; slot 0, which no list shows (6 and 7 hid the pipe's velocity out and the junction's gradeline in)
    jctOutSizingMsg = 0 ' Guessed: as pipeOutSizingMsg
End Enum

''' <summary>Used in Optimization_Mod.RangeSetsJctListsAndGA.vb, Optimization_Mod.ContinuousDataToPipes.vb.</summary>
Public Enum OptimizationLevelEnum
    OptimizePipes
    Fine
    Continuous
    CoarseLegacy
End Enum

''' <summary>Used in TransientOutputFile_Cls.vb.</summary>
Public Enum ModJctType
    diJOrifice = 12 ' Select Case .JctType (TransientOutputFile_Cls.vb): JunctionTypeEnum numbers
    diJPump = 17
    diJRV_NRV = 21
    diJSprayNzl = 16
    diJTank = 2
    diJValve = 8
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JctLossTypeEnum
    ' The relief valve's LossType codes as its form reads them into its options (ReliefValve.FillJctTypeMDGrid.vb:29-52).
    Constant_Cv = 0
    Constant_Kv_ZeroLift = 7
    Constant_K = 1
    Constant_Cv_ZeroLift = 18 ' Guessed: no code shows it; off 3, the resistance curve
    TableLift_vs_Cv = 3
    Variable_Cv = 5
    Variable_Kv = 8
    Constant_CdA = 12
End Enum

''' <summary>Used in SolveMod.TransientUpdate.vb.</summary>
Public Enum HeatExchangerTypeEnum
    HexRate
    HexTSI
    HexTSO
    HexTSHDM
    HexTSHDH
    HexTSHL
    HexTSCO2
    HexToutSCO2
    HexToutSHL
    HexToutSHDM
    HexAmbient
    HexEnthMult
End Enum

''' <summary>Used in Pipe_Cls.FillPopUp.vb, Pipe_Form.ButtonsAndFrictionCombos.vb.</summary>
Public Enum FrictionMethodEnum
    froughDiameter
    froughDimensionless
    froughNone
    froughHazen
    froughFrictionFactor
    froughManning
    froughDarcyWeisbachChurchillEtAl
    froughDarcyWeisbachColebrookWhite
    froughDarcyWeisbachConevConstant
    froughDarcyWeisbachVonKarma
    Eqlen
    ColebrookWhite
End Enum

''' <summary>Used in AS_Fluid_GasUC.TransferFluidData.vb.</summary>
Public Enum FluidDatabase
    ' SystemData.DatabaseSource codes the property routines test (1 standard, 2 Chempak, 4 steam
    ' tables, 6 REFPROP), as in ComponentData.FluidDatabase.
    AFTStandard = 1
    Chempak = 2
    Engineering = 4
    NoneDefined = 0
    RefProp = 6
End Enum

''' <summary>Used in CommonStrings.vb.</summary>
Public Enum EnumAWKError
    AWKERROR_CANNOT_OPEN_FILE
    AWKERROR_LINE_TOO_LONG
    AWKERROR_FIELD_TOO_LONG
    AWKERROR_FIELD_2BIG
    AWKERROR_FIELD_NEGATIVE
    AWKERROR_SYNTAX_ERROR
    AWKERROR_UNRECOGNISED_VARIABLE
    AWKERROR_UNBALANCED_BRACKETS
    AWKERROR_DIV_BY_ZERO
    AWKERROR_ARG_DOMAIN_ERROR
    AWKERROR_ARG_SINGULARITY
    AWKERROR_OVERFLOW
End Enum

''' <summary>Used in FileIO_Mod.ExcelExportValues.vb.</summary>
Public Enum CrmDataType
    jctPump = 17 ' compared with JctObj().JctType: JunctionTypeEnum numbers (one control valve type, 9)
    jctCtlValveLiq = 9
    jctControlValveGas = 9
    jctControlValveTwoPhase = 9
    jctControlValveFullFlareTitan = 9
    jctControlValveHoneywell = 9
    jctHeatXgr = 15
    jctTank = 2
End Enum

''' <summary>Used in ReliefValve.FillJctTypeGrid.vb.</summary>
Public Enum reliefvalveLossTypeEnum
    ' The relief valve's LossType codes (ReliefValve.FillJctTypeMDGrid.vb:29-52).
    reliefValveLossTypeConstantCV = 0
    reliefValveLossTypeConstantK = 1
    reliefValveLossTypeVariableCurveFit = 2
    reliefValveLossTypeVariableXY = 3
    reliefValveLossTypeVariableCv = 5
    reliefValveLossTypeConstantKv = 7
    reliefValveLossTypeVariableKv = 8
    reliefValveLossTypeEffectiveOrificeArea_API = 18 ' Guessed: no code shows these; off 7 and 8, the Kv types
    reliefValveLossTypeEffectiveOrificeArea_BSI = 19
    reliefValveLossTypeEffectiveOrificeArea_General = 20
    reliefValveLossTypeConstantCdA = 12
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum optOptimizeFlagEnum
    optSizeOptFlag
    optCostInOptFlag
    optCostGenFlag
    optDependentActionFlag
End Enum

''' <summary>Used in SOLVMOD2.SprayJctAndSaturationTemp.vb.</summary>
Public Enum jctypeEnum
    objSPLITTER
    objMANIFOLDGAS
    objMIXTEE
    objBEND
    objTEE
    objENTRANCESTANDARD
    objVALVE
    objEXIT
    objPSV
    objORIFICE
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetup.vb.</summary>
Public Enum jctypEnum
    optJPump = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
    optJControlValve = 9
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eComponentCategory
    Centrifugal
    PositiveDisplacement
    InterstageBleedPump
End Enum

''' <summary>Used in Tank.FillJctTypeGrid.vb.</summary>
Public Enum TankModelType
    kTank
    kTankFinite
    kTankPipeEnd
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum PipeRoughnessEnum
    ESPDMethod
    Fraction
    Smooth
    HazenWilliams
    ExplicitF
    MITCrudeOil
    MillerTurbulentFlow
    Frictionless
    Weymouth
    PanhandleB
    AbsoluteRoughness
End Enum

''' <summary>Used in AreaChange.frm.vb.</summary>
Public Enum ExpandContractTypeEnum
    juncExpansion = 1 ' Transition: 1 expansion, 2 contraction (AreaChange_Form.ShapeOptionsAndDesignAlerts.vb:21-24), 0 none (custom data, AreaChange.frm.vb:74)
    juncContraction = 2
    juncXXExpandContract = 0
End Enum

''' <summary>Used in SolverLegObject.vb.</summary>
Public Enum CritParamsEnum
    CritParamsConingAndNotCriticalS1
    CritParamsConingAndNotCriticalS2
    CritParamsConingAndCritical
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zUnitsEnum
    unitsPercent
    unitsAbsolute
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum nomGeometryEnum
    nomGeomCylinder
    nomGeomHelicalTube
    nomGeomAnnulus
    nomGeomNoncylinder
End Enum

''' <summary>
''' Used in SolveMod.JctVarLossAndSolutionControl.vb, where a tolerance type (AS_ToleranceUC: 0 absolute, 1 relative, 2 either,
''' 3 both) unequal to ValueInSystemUnits takes the absolute value and one unequal to NotUsed the
''' relative value: 1 needs no absolute value, 0 no relative one.
''' </summary>
Public Enum eToleranceType
    ValueInSystemUnits = 1
    NotUsed = 0
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum eGSCGoalObject
    eGroupMaxMin
    eGroupSum
    ePipe
End Enum

''' <summary>Used in CurveFit_Form.FluidTransferAndRefDensity.vb, Junction_Mod.CommonDataTransfer.vb, Optimization_Mod.OptParametersAndPipeCosts.vb.</summary>
Public Enum UnitsEnum
    unitsCubicFeet
    unitsSquareFoot
    unitsLb
    unitsDollar
    unitsArea = 1 ' unit family index (Units_Mod.UnitArraySetup.vb)
    unitsLength = 0
    unitsTemperature = 7
    unitsPressure = 6
End Enum

''' <summary>Used in SOLVMOD2.MixtureJctEnthalpies.vb.</summary>
Public Enum SolverLegType
    PRV_JS
End Enum

''' <summary>Used in ASME97Steam_Mod.PropertyCalculation.vb, ASME97Steam_Mod.RegionFromPressure.vb, ASME97Steam_Mod.RegionFromTemperature.vb and 4 more.</summary>
Public Enum PropertyType
    iHeat
    iThermalCond
    iDensity
End Enum

''' <summary>Used in Scenario.ResetAsChildOf.vb.</summary>
Public Enum PropertiesType
    ' The section numbers each reader passes to SendDataToReadMod: BuildSettings 0,
    ' BuildOutputDataAndJctDeltas 1, BuildSysProps_Arrow 2, BuildOptCtrl 4,
    ' BuildTransientControlData 5, BuildDBConnects -1, BuildVRControl -2, BuildGSCCtrl -3,
    ' BuildCostSettings -4, the Excel export items -5 (Scenario.GroupManagerAndReportStrings.vb:450).
    sysprop = 2
    settings = 0
    output = 1
    transientctrl = 5
    OptCtrl = 4
    DBConnection = -1
    VRControl = -2
    GSCControl = -3
    CostSettings = -4
    ExcelExportApply = -5
End Enum

''' <summary>Used in PrimaryWindowTools.ColorMenusAndGraphLinks.vb.</summary>
Public Enum PipeTransSpecialOptions
    SpecialOptionAlways
    SpecialOptionCavPercentLength
    SpecialOptionCavPercentLengthExceptFillingDraining
    SpecialOptionCavityA
    SpecialOptionCavityAExceptFillingDraining
    SpecialOptionMassBalanceError
    SpecialOptionSpare
    SpecialSettlingSlurry
    SpecialOptionIntegratedMagnitudeFP
    SpecialOptionIntegratedMagnitudeFDParameters
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum ParameterTypesEnum
    ParameterTypeSpeed
    ParameterTypeFlowVol
    ParameterTypeHeadRise
    ParameterTypePressureRise
    ParameterTypeCompressionRatio
    parameterTypeControlPressure
End Enum

''' <summary>Used in GSCGoal.vb, ValveData.vb.</summary>
Public Enum ParameterTypeEnum
    Pressure
    Flow
    Heat
    ValveKv
    ParameterTime
    ParameterAbsoluteTime
End Enum

''' <summary>Used in OutputControl_Form.FormLoadAndOptionBoxes.vb.</summary>
Public Enum OutputButtonIconEnum
    rei_PipeIcon
    rei_JctIcon
    rei_Pump
    rei_ValveIcon
    rei_HeatExchangerIcon
    rei_CostIcon
    rei_PipeHeatTrans
    rei_Slurry
    rei_SlurryTrans
    rei_Optimize
End Enum

''' <summary>Used in ValveInstance.vb.</summary>
Public Enum MinorLossBaseAreaEnum
    ' A junction's BaseAreaType codes (GlobalDeclarations.BaseAreaTypeEnum, as the base-area lists
    ' write them and Valve_Form.CharacteristicGraphs.vb reads them): 0 upstream pipe, 1 downstream pipe, 2 user area,
    ' 3 user diameter, 4 and 5 their reduced areas; the attached pipe is PipeNumber(1), the other
    ' PipeNumber(2).
    mlbUser = 2
    mlbUserDiam = 3
    mlbAttSolverArea = 0
    mlbAttReducedArea = 4
    mlbMaxSolverArea = 1
    mlbMaxReducedArea = 5
End Enum

''' <summary>Used in ModelData_Mod.BillOfMaterialsJctInfo.vb.</summary>
Public Enum Jcteq
    ' NumberOfComponentTypes is indexed by junction type (SolveMod.ViewResults.vb:329-331): JunctionTypeEnum's numbers,
    ' each loop reading its own junction list (JctTeeWye for the tee, ModelData_Mod.BillOfMaterialsJctInfo.vb:486-487).
    gencomp_JType = 20
    hexexchgr_JType = 15
    orifice_JType = 12
    reliefValve_JType = 21
    screen_JType = 14
    spray_JType = 16
    threeWayValve_JType = 27
    threeInlineCompositeWye_JType = 7
    valve_JType = 8
    venturi_JType = 13
End Enum

''' <summary>Used in Bend_Form.LoadElbowData.vb.</summary>
Public Enum JctModelTypeElbowEnum
    JctModelSmoothElbow
    JctModelStandardElbow
    JctmodelMitredElbow
    JctModelUserElbow
    JctModelDarby3KElbow
    JctModelEquivLengthElbow
End Enum

''' <summary>Used in DBManage_Fluid_Form.vb.</summary>
Public Enum FluidIndVarEnum
    fluidIndVarTemperature
    fluidIndVarMagneticField
    fluidIndVarElectricField
    fluidIndVarUnknown
    fluidIndVarConCPerC
    fluidIndVarSolids
End Enum

''' <summary>Used in Valve.LossFactorAndMultipliers.vb.</summary>
Public Enum BaseArea_Types
    Bases_Reduced_Other
    Bases_Expanded_Other
    Bases_Reduced
    Bases_Expanded
End Enum

''' <summary>Used in ExcelExportManager.ProcessExportItem.vb.</summary>
Public Enum exportTypesEnum
    exportTransposedTable
    exportSeriesColumn
    exportOutputFolderTable
    exportDataTable
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum enumProgramFluid
    ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 1 standard, 2 and 3 Chempak, 4 steam, 6
    ' REFPROP), by the routines each branch of SOLVMOD2.CompressorDP.vb calls; CHEMLIB is paired with AFT
    ' for the Chempak concentrations as 3 is with 2.
    APP_FLUID_USER = 1
    APP_FLUID_AFT = 2
    APP_FLUID_STEAM = 4
    APP_FLUID_REFPROP = 6
    APP_FLUID_CHEMLIB = 3
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb, SolveMod.JctVarLossAndSolutionControl.vb.</summary>
Public Enum eSolutionMethod
    ' SolutionData.SolutionMethod's codes as ComponentData.SolutionInfo.vb:124-131 names them.
    MACH_NO_MARCH_SOLUTION = 2
    LENGTH_MARCH_SOLUTION = 3
    MACH_NO_MARCH_LENGTH_LIMIT_SOLUTION = 4
    LENGTH_MARCH_MACH_NO_LIMIT_SOLUTION = 5
    LUMPED_ADIABATIC_SOLUTION = 6
    LUMPED_ISOTHERMAL_SOLUTION = 7
    ' The two lumped methods (SolveMod.JctVarLossAndSolutionControl.vb:236); the one that needs the isothermal temperature
    ' (set only for method 7, AS_SolutionMethodUC.TransferSolutionData.vb:128) is 7.
    constant_density = 7
    isenthalpic = 6
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb, SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum eJctType
    jcConstantPressure = 4 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType (langBC reads JFlowKnown, langValve JValve, langJPump JPump; langClosed = DEAD_END)
    langValve = 8
    langBC = 3
    langClosed = 11
    langJPump = 17
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum ValveLossDataType
    LossVsCv
    LossVsCurve
    LossVsIntCurve
    Kv
    LossByKvalue
End Enum

''' <summary>Used in SolveMod.PressureLimitsAndIsolatedRefs.vb.</summary>
Public Enum SolutionStatusEnum
    PipeIsBad = 8 ' SolutionStatus 0 solved, 8 a closed leg with no pressures, set on its pipes and junction (SolveMod.LegStatusAndTempRange.vb:444-614; SolveMod.InOutJctPressAndTemp.vb:444-486)
    BeforeSecondJctSolved = 1 ' Guessed
    SecondJctSolved = 2 ' Guessed
    JctIsBad = 8
End Enum

''' <summary>Used in GSCGoal.vb, SolveMod.TransientUpdate.vb.</summary>
Public Enum PumpControlTypeEnum
    ' The pump's ControlType, PumpCtrlTypeEnum's 0-6 (0 none: the speed runs, 1 volume flow, 2 mass flow,
    ' 3/4 discharge, 5/6 suction), in the order SolveMod.DesignVariableUpdates.vb:362-443 (diaPumpCtrl) takes them.
    ConstantFlow = 0
    SpeedControl = 0
    FlowControl
    FlowControlAtReversedPumps
    DischargePressureControl
    DiffPressureAtSealControl
    SuctionPressureControl
    DiffPressureAtShaftControl
End Enum

''' <summary>Used in GraphData_Form.ControlValveDataAndGraphTypes.vb.</summary>
Public Enum PressureParameter
    HeadFriction
    HeadTotal
    I_m
    J_m
    PressureFriction
    PressureTotal
    SEC
    Tau
End Enum

''' <summary>Used in AFTGraphFunctions.GraphDataFromInstruction.vb, SolveMod.FluidOutputVars.vb.</summary>
Public Enum PipeOutputTypeEnum
    PipeOutputType_ConcentrationMassBased
    PipeOutputType_ConcentrationMoleBased
    PipeOutputType_StaticSaturationTemperature
    PipeOutputType_StagnationSaturationTemperature
    PipeOutputType_StaticSubCooling
    PipeOutputType_StagnationSubCooling
    pipeOutputSegment
    pipeAllNodes
End Enum

''' <summary>Used in ControlValve.ListItemsAndDataConsistency.vb.</summary>
Public Enum JctSelfCntedValveEnum
    JCT_CV_FULL_RANGE
    JCT_CV_OTV_CONST_DP
    JCT_CV_MASS_FLOW
    JCT_CV_CONST_DP
End Enum

''' <summary>Used in HeatExchanger.JctPropertiesOK.vb.</summary>
Public Enum HexTypeEnum
    DesignBasisHeatRate
    DischargeTemperature
    DischargeQuality
    TemperatureRise
    EnthalpyRise
    VariableHeatRate
    PartialVaporization
    AdjustedDischargeStatus
    MaxEvapHeatRate
End Enum

''' <summary>Used in ExcelExportManager.DesignReqExport.vb.</summary>
Public Enum ExcelExportItemTypeEnum
    SourceParameterSingle
    SourceParameterList
    SourceParameterListAllOutputs
    SourceParameterListAllOutputsList
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum ControlTime
    Time
    SingleEvent
    Cyclic
    Periodic
End Enum

''' <summary>Used in AreaChange.vb.</summary>
Public Enum AutoSizeOptionEnum
    autosizeType
    autosizeCostIncluded
    autosizeCostOnly
    autosizeDisabled
End Enum

''' <summary>Used in TransEventManager_Form.vb, Valve_Form.LoadValveData.vb.</summary>
Public Enum transEvent
    user_mulcon
    time_
    fld_
    fld_fd
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum pipeHTResistanceEnum
    pipeHTBuried
    pipeHTSimple
    pipeHTElement
    pipeHTParallel
    pipeHTSeries
    pipeHTEnds
    pipeHTUserAdded
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geEDT_PipeHTFields
    gePipeHTMode
    gePipeHTInsulationLayerMode
    gePipeHTApplied
    gePipeHTConvectionModel
    gePipeHTThermalConductivity
    gePipeHTThickness
    gePipeHTWattedPercent
    gePipeHTChangeMode
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrYValues
    fgrPres1
    fgrPres2
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum ecPumpTypeEnum
    ' PumpType, PumpTypeEnum's: 0 curve, 1 volume flow, 2 mass flow (the "assigned flow" pumps, GSCGoal.vb:918-920),
    ' 3 fixed head rise, 4 fixed pressure rise.
    givenQ = 1
    BestEffPt = 2
    UsePumpCurves = 0
    FixedPressureRise = 4
    FixedHeadRise = 3
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eOoperatingRegionSourceType
    eUnDefined = -1 ' PORSourceType: -1 not specified, 0 user, 1-4 HI 9.6.3, 610 API 610 (Pump.FillJctTypeMDGrid.vb:702-716; PumpConfig.vb:188)
    eUserSpecified = 0
    eHI963_ns_lt_4500
    eHI963_4500_lt_ns_lt_7000
    eHI963_7000_lt_ns_lt_10000
    eHI963_ns_gt_10000
    eAPI610Operating = 610
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum XY_ValueEnum
    XY_YValue1
    XY_YValue2
End Enum

''' <summary>Used in AreaChange.vb.</summary>
Public Enum TypePopUpType
    datagridType
End Enum

''' <summary>Used in AssignedFlow_Form.TransientAndDesignAlertEvents.vb.</summary>
Public Enum Transient_Type
    DualSequential
    TimeBased
    SingleBased
End Enum

''' <summary>Used in CheckValve.SolverSetupAndGridCopy.vb.</summary>
Public Enum TransientValveSeriesEnum
    TransOpenValveSeries
    TransCloseValveSeries
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb, SOLVMOD2.CompressorDP.vb.</summary>
Public Enum StagnationEnum
    USE_STATIC = 1 ' the pump's Stagnation: 0 stagnation, 1 static pressure rise (Pump.FillJctTypePopUp.vb:181-185; Pump.MDParameterValue.vb UserPropEditorPressureTypeName)
    USE_STAGNATION = 0
    TotalTemp
End Enum

''' <summary>Used in PumpSuggestForm.SourceDBAndPumpArray.vb.</summary>
Public Enum PumpCurveCalcTypeEnum
    CurveFitTypeParabolicPlusDirectHead
    CurveFitInterpolated
End Enum

''' <summary>Used in Pipe_Cls.FillPopUp.vb.</summary>
Public Enum PipeOptimization
    ptpOptNone
    ptpOptimizeOnlyCost
    ptpOptimizeNDesigns
    ptpOptimizeOther
    ptpOptimizeCostNotInSizing
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetupNonCritical.vb.</summary>
Public Enum PipeConstraintTypeEnum
    GreaterThanFlowRate
    EqualToFlowRate
    GreaterThanPressure
    EqualToPressure
    GreaterThanStaticPressure
    EqualToStaticPressure
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum OutputDirection
    inDirection
    outDirection
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum OpenCloseTypeConstants
    Snap
    Time
    Pressure
    NeverCloses
End Enum

''' <summary>Used in AreaChange.vb.</summary>
Public Enum JctPropertiesEnum
    jctpropConnectionsDefined
    jctpropConnectionsUndefined
    jctpropValueNotDefined
    jctpropValueDefined
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JReliefValveOpeningClosingTypeEnum
    SnapAtSetpoint
    AtConstantRate
    UserdefinedCurve
    Never
End Enum

''' <summary>Used in Pipe_Form.ElevGridKeyDownAndLoad.vb.</summary>
Public Enum HeatTransferValues
    nconstantflux
    nconstanttemp
    nconstantinsulatedsurface
    nconstantinsulatedsurfaceconvection
    nconstantinsulatedsurfaceconvectiontracing
    nconstantsurfaceconvection
    nconvection_AddnlLength
    nconvectionspecifiedU
End Enum

''' <summary>Used in AFTAPIService.vb, Pipe_Cls.MDParameterValue.vb, RefProp.vb and 2 more.</summary>
Public Enum FluidTypeEnum
    ' Fluid.FluidType codes, as GlobalDeclarations.FluidTypeEnum: 0 user specified, 1 standard, 2
    ' and 3 Chempak (3 the mixture, Fluid_Mod.vb:510), 4 steam, 5 Bayer Liquor, 6 and 7 REFPROP
    ' single and mixture (AS_Fluid_GasUC.FluidListsAndAliases.vb lists; Fluid.vb:1265-1281 "2 To 3", "6 To 7
    ' 'Refrigerant or Mix Refrigerant"). The code tests the two Chempak members only together.
    RefPropFluid_SINGLE = 6
    RefpropFluid_MIXTURE = 7
    Mixture_1 = 7 ' tested with RefpropFluid_MIXTURE for the same REFPROP mixture (RefProp.vb:1661)
    User = 0
    Alias_Renamed = 0 ' a pipe's fluid type 0 with a name shows as an alias (Pipe_Cls.FillMDGrid.vb:257)
    FluidTypeCHEMPAK_UserSupplied = 3
    FluidTypeCHEMPAK_Standard = 2
    FluidTypeNbsRefprop = 6
    FluidTypeNistRefprop = 7
    FluidTypeBayerLiquor = 5
    FluidTypeChempak = 2
End Enum

''' <summary>Used in Pump.FillJctTypeMDGrid.vb.</summary>
Public Enum ComponentTransientCalcPaths
    SINCLAIR_POLYNOMIAL_CENTRIFUGAL_CORRECTIONFACTORS
    FOUR_QUADRANT_CORRECTIONFACTORS
    SINCLAIR_FRICTIONFAC_CENTRIFUGAL_CORRECTIONFACTORS
    STANDARD_PUMP_CURVE_CORRECTIONFACTORS
End Enum

''' <summary>Used in SolveMod.TransientUpdate.vb.</summary>
Public Enum CheckValveStateEnum
    CheckValveOpen
    CheckValveClosed
End Enum

''' <summary>Used in SolveMod.UpdateFlowsAndPressures.vb.</summary>
Public Enum BalanceEnum
    BalanceAbs
    BalanceRel
    BalanceAbs_OR_Rel
    BalanceAbs_AND_Rel
End Enum

''' <summary>Used in Junction_Mod.CostInfoAndEventText.vb.</summary>
Public Enum optStateTypeEnum
    optStateTypeControlling
    optStateTypeLostControlOpen
    optStateTypeLostControlClosed
    optStateTypeOpen
    optStateTypeClose
    optStateTypeOpening
    optStateTypeClosing
End Enum

''' <summary>Used in SolveMod.IterativeSolver.vb.</summary>
Public Enum liComponentTypeNumber
    aSprayJunction
    aReliefValve
    aCompressor
    aPump
    aVolBalJct
End Enum

''' <summary>Used in AreaChange.vb.</summary>
Public Enum iChangeType
    jctablchgConicalChange
    jctablchgAbruptChange
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geConductivityInputSource
    Library_Input
    User_Input
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum eventparamTypeEnum
    eventparamNone
    eventparamString
    eventparamNumber
    eventparamIntList
    eventparamInteger
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb.</summary>
Public Enum eUnitTypes
    eLENGTH = 0
    eTEMPERATURE = 7
    eCONCENTRATION = 100
End Enum

''' <summary>Used in HeatExchanger_Form.MaterialSizeAndFriction.vb.</summary>
Public Enum eSpecWinField
    SpecWinRedrawAll
    SpecWinRedrawImages
    SpecWinRedrawCurves
    SpecWinRedrawGrids
End Enum

''' <summary>Used in SolveMod.DesignVariableUpdates.vb.</summary>
Public Enum diaPumpCtrl
    Speed
    FlowVol
    Qcm
    PD
    PctRPM
    Spd_DPQ
    Spd_Q_Psi
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb, Pipe_Form.ExternalConvectionAndTabChecks.vb, Pump_Form.FourQuadrantAndStartup.vb and 1 more.</summary>
Public Enum VariablePropertiesEnum
    ' SystemData.VariableProperties, the codes of fluidVariablePropertiesEnum: 0 constant
    ' (Pipe_Cls.IsPipeDefined.vb:144), 1 variable, where the density comes from the upstream pipe
    ' (Pipe_Cls.IsPipeDefined.vb:160, Pump.TakeoffAndRotatingInertia.vb:526), 2 and 3 heat transfer with one or several fluids.
    PropertiesConstant = 0
    PropertiesFunctionPT = 1 ' tested with FunctionH for "variable fluid properties"; which is 1 is not shown
    PropertiesFunctionH = 2
    CONSTANT_PROPERTIES = 0
    PropertiesVariable = 1
End Enum

''' <summary>Used in ComponentData.EnumsAndStructures.vb, HeatExchanger.JctPropertiesOK.vb, HeatExchanger.CopyJctTypeDataFromGrid.vb and 16 more.</summary>
Public Enum RoughnessType
    General
    Darcy = 0 ' = MatLibArrow11.MatLib.RoughnessType (same .RoughnessType Select in Optimization_Mod.SetupDesignVariables.vb)
    Hazen = 10
    manning = 1
    SIE
    FriFac
    BlasiusCF
End Enum

''' <summary>Used in SolveMod.KFactorsAndKnownFlows.vb, SolveMod.TransientUpdate.vb.</summary>
Public Enum ReliefValveTypeEnum
    rlfvlvtypeDischargeAtmosphere
    rlfvlvtypeConnection
    rlfvlvtypeBurst
    PilotOp
    ConvSpring
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum PumpControlType
    typePumpControlSpeed
    typePumpControlDischargePressure
    typePumpNPSHAAtInlet
    typePumpControlFlowRateSuction
    typePumpControlFlowRateDischarge
    typePumpControlSuctionPressure
    typePumpControlNonSuctionLimitedOption
End Enum

''' <summary>Used in Optimization_Mod.OptParametersAndPipeCosts.vb, SizingObjective_UC.CostGridAndSizingOptions.vb, SolveMod.OptDebugAndArchiveRead.vb.</summary>
Public Enum OptimizeLevelEnum
    optoptZero
    OLCostOnly = 0 ' OptimizeLevel as stored (optlevelEnum): 0 no sizing, 2 cost report only, 4 continuous, 5 discrete
    OLReportOnly = 2
    OLDiscrete = 5
    OLContinious = 4
    SizeDiscrete = 4 ' sizing from candidate sets' discrete sizes, levels 4 and 5: GetClosestDiscretePipe and CheckForPipeCosts read the sizes' unique pipes from level 4 up; WriteOptDebug's size table is level 5 within it
End Enum

''' <summary>Used in Pump.FillJctTypePopUp.vb.</summary>
Public Enum OptimizationFlagEnum
    SizeOnly
    Cost
    OptimizeSize
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum LossType_CvKv
    None
    Cv
    KvConstant
    K
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb, Valve_Cls.vb.</summary>
Public Enum JctSpecialConditionEnum
    JctSpecialConditionNone = 0 ' SpecialCondition codes (SpecCondEnum): 0 none, 1 closed, 2 open
    jctSPECOpenCheckValve = 2
    jctSPECnone = 0
End Enum

''' <summary>Used in SolveMod.TeeLossAndFVector.vb.</summary>
Public Enum JctDeltasEnum
    EnthDiff
    PressureDiff
    specvolDIFF
    TempDiff
    sonicveldIFF
    Surf_TensionDiff
    Alpha
End Enum

''' <summary>Used in StartupControl_Form.RecentFilesAndLinks.vb.</summary>
Public Enum FluidDatabaseTypeEnum
    fluiddbRENVEVIA
    fluiddbChempak
    fluiddbChempakUser
    fluiddbRefpropComp
    fluiddbRefpropMix
    fluiddbSteam
    fluiddbRK
End Enum

''' <summary>Used in MDI_Form.SearchAndToolEvents.vb.</summary>
Public Enum FANSModeEnum
    Liquids_Mode
    Natural_Gas_Mode
    SteamModel
    Air_Model
    WholeObject_Mode
End Enum

''' <summary>Used in SOLVMOD2.PipeInternalVarsAndSoundPower.vb.</summary>
Public Enum DatabaseSources
    ' SystemData.DatabaseSource codes by what each branch does: project and COOLprop set the
    ' Chempak concentrations (2 and 3), UDF the REFPROP STP conditions (6); the internal library
    ' (1) and the steam tables (4) use every pure fluid, the sources SOLVMOD2.SaturationAndSeparatorChecks.vb:56-62 checks.
    projectDatabase = 2
    UDF = 6
    internalDatabase = 1
    otsgDatabase = 4
    COOLprop = 3
End Enum

''' <summary>Used in AFTGraphFunctions.GraphMainAndAxesTitles.vb.</summary>
Public Enum ChartsAppTypeEnum
    Fathom
    GasNetworks
End Enum

''' <summary>Used in ControlValve_Form.LayoutAndTransientTransfer.vb, JoinManager.vb, Optimization_Mod.DBSourcesAndValidity.vb and 5 more.</summary>
Public Enum specialConditionEnum
    ' Pipe and junction SpecialCondition (and SpecialConditionSolver) codes, SpecCondEnum's: 0 none,
    ' 1 closed, 2 open (the model data text "None"/"Closed"/"Open", Pipe_Cls.MDParameterValue.vb:90-96; the
    ' pump's "Off With No Flow"/"Off With Flow Through", Pump.FillJctTypePopUp.vb:45-55; the closed symbol,
    ' Optimization_Mod.DBSourcesAndValidity.vb:136-251; SolveMod.TransientUpdate.vb: solver condition 1 is a closed period).
    Normal = 0
    Closed = 1
    Open_Renamed = 2
    ConditionNone = 0
    ConditionClosed = 1
    ConditionOpen = 2
    ClosedPipe = 1
    ClosedJunction = 1
    SPECIALCOND_OPEN = 2
    SPECIALCOND_CLOSED = 1
    ' Guessed: no code shows these codes (the numbers they had).
    noflowAFT = 0
    DisconnectedJunction = 3
    specialConditionLinestart = 10
    specialConditionFailingPressureBoundary = 11
    ' The relief valve's list (ReliefValve.RateAndDataConsistency.vb:164-166): 0 none, 2 failed open, 5 ignore; 1 closed.
    specialConditionNone = 0
    specialConditionFailedClosed = 1
    specialConditionFailedOpen = 2
    specialConditionIgnoreRelief = 5
    GSA = 16
    PMP_Off = 17
    SpecialConditionXTSPRV = 18
End Enum

''' <summary>Used in Bend_Form.CommonJunctionFormInterface.vb, GeneralComponent_Form.CommonInterfaceAndArrange.vb, Optimization_Mod.CheckModelSetup.vb and 1 more.</summary>
Public Enum optimizeflagEnum
    optFixed
    optLinked
    ' A junction's cost option: 0 not included, 2 cost report only, 3 all (Orifice_Form.ConstantsAndLossGridEdits.vb:53-60; optlevelEnum).
    JctDoNotIncludeCost = 0
    JctJustReportCost = 2
    JctIncludeSizingAndCost = 3
    optimizeflagNone = 0
    optimizeflagReportOnly = 2
    optimizeflagOnlyCategory = 3
    optimizeNone = 0
    optimizeCostReportOnly = 2
    optimizeAll = 3
End Enum

''' <summary>Used in Bookmark.vb, DBCreate_Cost_Form.CostListsAndUpdates.vb, DiagramTreeNodeDetailItem.vb and 1 more.</summary>
Public Enum ObjTypeEnum
    JctTag
    PipeTag
    Pipe
    Junction
    jcttypeEnergyPower
    jcttypeMechEnergyPower
    jcttypeMechEnergyStation
    jcttypeCustomJct
    jcttypePump
End Enum

''' <summary>Used in CheckValve.JctTypeDataParsing.vb, HeatExchanger.InitAndBuildJctTypeData.vb.</summary>
Public Enum pressureEnum
    HeadLoss
    notDefined
    gaugePressureType
End Enum

''' <summary>Used in Junction_Mod.CostInfoAndEventText.vb.</summary>
Public Enum optOperatorTypeEnum
    optOperatorTypeGreaterThan
    optOperatorTypeGreaterThanOrEqual
    optOperatorTypeEqual
    optOperatorTypeLessThanOrEqual
    optOperatorTypeLessThan
    optOperatorTypeStateEquals
End Enum

''' <summary>Used in DBCreate.frm.vb.</summary>
Public Enum optMatDBTypeEnum
    optMatDBTypeDefault
    optMatDBTypeSTP
End Enum

''' <summary>Used in Optimization_Mod.DBSourcesAndValidity.vb.</summary>
Public Enum optLEVELSEnum
    optLEVELNone
    optLEVELdependent
    optLEVELreportonly
    optLEVELsizecost
    optLEVELconty
    optLEVELdiscrete
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum jValveStateEnum
    ' A relief valve's ValveState (GetJctState: jctstatusEnum 0 open, 1 closed; reliefvalveOpenCloseEnum).
    jValveStateOpening = 1 ' SpecialJctStatus's "RV Opening" case follows ReliefValveStateChange, which reports an opening only from reliefvalveClosed (SolveMod.TimeRangesAndValveStateChecks.vb:478, 530)
    jValveStateOpen = 0 ' jctstatusOpen; ReliefValve.JctTypeBuildAndPopUp.vb:106 "valve is initially open" 0
End Enum

''' <summary>Used in JunctionCommon.CopyDataFromGrid.vb.</summary>
Public Enum geEnumShowOptions
    geJunctionNo
    geJunctionName
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geCommon_TrueFalseList
    True_Enum
End Enum

''' <summary>Used in CurveFit_Form.JctAndPumpDataTransfer.vb.</summary>
Public Enum fluidPropertyIndependentVariableEnum
    PropPressure
    propDensity
    propSpecificEnergy
    propSonicVelocity
    PropConcentrationWt
    PropConcentrationVol
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrParamNo
    fgrParamXLength
End Enum

''' <summary>Used in ReliefValve_Form.RateLimitsAndDesignAlerts.vb.</summary>
Public Enum enuBaseAreaType
    KeepAsIs
    Entrance
    [Exit]
    InletPipeAverage
    Area
    Diameter
End Enum

''' <summary>Used in Valve_Form.LoadValveData.vb.</summary>
Public Enum eTransientxSource
    Time
    JunctionEvent_1
    JunctionEvent_2
    JunctionEvent_3
End Enum

''' <summary>Used in SolveMod.JctVarLossAndSolutionControl.vb.</summary>
Public Enum eTVIndex
    VariableFlow = 4 ' PreferredUnits index = unit family; converted as ft3/s, lbm/s, pressure, Btu/lbm (SolveMod.JctVarLossAndSolutionControl.vb)
    PercentDesign = 5
    Pressure = 6
    CircuitEnthalpyTemperature = 21
End Enum

''' <summary>Used in Scenario.BuildDBConnectsAndUDTs.vb.</summary>
Public Enum eSizingOptimization
    SizingAccess
    Undefined
    OptimizeAccess
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum ePrecision
    eUseParamPrecision
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum eParam
    Flow
    Mass_Flow
    HGL
    Pressure
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum eJctUse
    Use
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum eJctEvents
    jevSpeedcontrol
    jevSupplyTankLevel
    jevPressureMode
End Enum

''' <summary>Used in Tank.FillJctTypePopUp.vb.</summary>
Public Enum eAppID
    RENVEVIA_ArrowNET
    RENVEVIA_Mercury
End Enum

''' <summary>Used in ReliefValve.FillJctTypeGrid.vb.</summary>
Public Enum baseareaTypeConstants
    baseareaPipeUpstream
    baseareaPipeDownstream
    baseareaCustom
    basediameterCustom
    baseareaPipeUpstreamReduced
    baseareaPipeDownstreamReduced
End Enum

''' <summary>Used in CheckValve.vb, Valve.FillJctTypeMDGrid.vb.</summary>
Public Enum baseAreaEnum
    baseAreaUserUPStream
    baseAreaUserDnStream
    baseAreaPipeUpstream
    baseAreaPipeDnstream
    baseAreaPipeUpstreamReduced
    baseAreaPipeDnstreamReduced
    udefBaseAreaEnum
    udefBaseDiameterEnum
    baseUpstreamPipeArea
    baseDownstreamPipeArea
    baseUpstreamPipeAreaRed
    baseDownstreamPipeAreaRed
End Enum

''' <summary>Used in AssignedFlow_Form.LoadFlowData.vb.</summary>
Public Enum XPrefUnitSub_Mod
    FlowPrefUnit
End Enum

''' <summary>Used in ModelData_Mod.GridTabsAndAddLoss.vb.</summary>
Public Enum WindowsEnum
    OutputDataEntry
    ModelDataEntry
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum VariablesModeledEnum
    VariablesNotModeled
    VariablesModeled
End Enum

''' <summary>Used in ReliefValve.RateAndDataConsistency.vb.</summary>
Public Enum ValveTypeCs
    ValveType_Pilot
    ValveType_Modulate
End Enum

''' <summary>Used in ReliefValve_Form.GridHeadersAndNewJct.vb.</summary>
Public Enum UnitsOfMeasureCategory
    Time = 24
    Cv = 31
    Kv = 40
End Enum

''' <summary>Used in Pipe_Cls.UpdateLabel.vb.</summary>
Public Enum UnitsNumberEnum
    unitsTemperature
    unitsTemp2
    unitsPressure
    unitsDiffPressure
    unitsHead
    unitsPD
End Enum

''' <summary>Used in Pipe_Form.ButtonsAndFrictionCombos.vb.</summary>
Public Enum UnitParameter
    ufLength
    ufEquivalentLengthFctr
End Enum

''' <summary>Used in ReliefValve.RateAndDataConsistency.vb.</summary>
Public Enum TransientStateCs
    TransientState_Closing
    TransientState_Open
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum TransientEventConstants
    JunctionTank
    NodeTank
    JunctionFlowinByNode
End Enum

''' <summary>Used in SOLVMOD2.CompressorCalcs.vb.</summary>
Public Enum ThermalEffTypeEnum
    IsothermalInput
    PolytropicInput
    ThermalEffDecimalInput
    ' Pump heat added (Pump.ThermalEffType), numbered as the Tag of the pump form's FRM_Thermal options.
    PERCENT_IDEAL = 0
    PERCENT_INEFF = 1
    USER_SPECIFIED = 2
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum StartTransientOnEventConstants
    Time
    [Single]
    DualCyclic
    DualSequential
End Enum

''' <summary>Used in AS_SolutionMethodUC.TransferSolutionData.vb, AS_SolutionMethodUC.AdvancedParamsGrid.vb, SOLVMOD2.MachAndMarchFlowCalcs.vb and 2 more.</summary>
Public Enum SolutionMethodEnum
    ' 1 was the automatic path, now stored as lumped (AS_SolutionMethodUC.LoadSolutionData.vb:269-272).
    SolutionMethod_SolveAutomatic = 1
    ' Guessed: no stored method is linear (the files hold 2-7, FileIO_Mod.GSCAndSolutionControlINI.vb:469,
    ' Scenario.BuildSettings.vb:279, and 1), so these name none of the stored codes.
    LinearTheory = -1
    Linearized = -2
    ' Stored method codes (SolutionCtrlInfo.SolutionMethod): 2 Mach march, 3 length march, 4 Mach
    ' march with length limits, 5 length march with Mach limits, 6 lumped adiabatic, 7 lumped
    ' isothermal.
    ManualSolutionMethod = 6
    IsothermalPipeModel = 7
    NodeEnergyBalanceMethod = 2
    PressureLoss = 4
    ModifiedPressureLoss = 3
    AdiabaticSteamSolution = 5
    LNSrchOnAllFlows = 9 ' Guessed: no code shows this code (the number it had)
End Enum

''' <summary>Used in Pump_Form.GridKeysAndRecipCompressor.vb.</summary>
Public Enum RENVEVIAApplication
    Pump
    Compressor
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum PumpTransientMethods
    TransientCheck
    TransientCheckBidirectional
    TransientIntegerTypeStartup
    TransientIntegerTypeStartupCheck
    TransientIntegerTypeTrip
    TransientIntegerTypeTripCheck
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum PumpCurveFitTypeEnum
    Coefficients = 1 ' pump curve fits: 1 polynomial, 2 X-Y data (SolveMod.JctLossData.vb:126-132)
    XYData = 2
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum PressJctEventTypeEnum
    PressJctTimeEvent
    PressJctSingleEvent
    PressJctDualCyclicEvent
    PressJctDualSequentialEvent
End Enum

''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
Public Enum ParameterDex
    Transient_Time = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum OptimizeUserLockedEnum
    NotUserControlled
    UserLocked
    UserControlled
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum OptimizeEnumValue
    NoCalculation
    HGLCost
    CostOnlyWithHGL
    HGLOptimization
End Enum

''' <summary>Used in Optimization_Mod.OptimizeContinuousAndDefaults.vb, SolveMod.OptDebugAndArchiveRead.vb.</summary>
Public Enum OptimizationMethodEnum
    OptimizationMethodDOT
    OptimizationMethodMod_DOT
    OptimizationMethodMod_CONMIN
    OptimizationMethodSLSQP
    OptimizationMethodGA
    Penalty
End Enum

''' <summary>Used in Workspace_Layers_PipeJunction_UC.SettingsLoadSave.vb.</summary>
Public Enum ObjectLayerLibrary
    ' Layer rows' LayerObjectType: objtypesEnum's 1 junction, 2 pipe (ScenarioManager.LayersAndRecursiveWrites.vb:138-186).
    LayOBJ_Pipe = 2
    LayOBJ_Junction = 1
End Enum

''' <summary>Used in AreaChange.frm.vb.</summary>
Public Enum ObjOptimizeFlagEnum
    ' The values Tank_Form.TransientHeadersAndArrangeForm.vb:258-264 stores in OptimizeFlag: 0 not included, 2 cost report only, 3 all.
    objoptimizeFlag_DoNotInclude = 0
    objoptimizeFlag_CostReportOnly = 2
    objoptimizeFlag_IncludeAll = 3
End Enum

''' <summary>Used in HeatExchanger_Form.LoadHexData.vb.</summary>
Public Enum LossMethod
    Undefined
    LossFromConstant
    lossFromDetail
    lossFromTable
    lossFromGeometry
End Enum

''' <summary>Used in HeatExchanger_Form.ArrangeFormAndTubeData.vb.</summary>
Public Enum JctBaseAreaTypesEnum
    bCustom
    bcurrentLarger
    bUpstreamPipe
    bDwnstrPipe
    bareanumber
    bdiameternumber
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum JRoutputEnum
    P
    Q
    Qht
    kv
    PdropCurrent
    VCoeffCurrent
End Enum

''' <summary>Used in HeatExchanger_Form.MaterialSizeAndFriction.vb, HeatExchanger_Form.HighlightAndMSTLoad.vb.</summary>
Public Enum FrictionTypeEnum
    Diameters
    Resistance
    Roughness
    RelativeRoughness
    FrictionFactor
    Direct
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum FlowModelEnum
    FlowModelSingleComponent
    FlowModelFrozen
End Enum

''' <summary>Used in FileIO_Mod.GlobalPathSetup.vb.</summary>
Public Enum FileSearchIndexEnum
    index8LocalAppData = 8 ' BuildFilePath RootPathType: 1 EXE directory, 8 application settings (CommonFiles.vb)
    index1AppPath = 1
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum DisplayStatusEnum
    notShown
    shownNeedsValue
    shownTOTAL
End Enum

''' <summary>Used in Pump_Form.PumpModelTabAndInertia.vb.</summary>
Public Enum ControlEnum
    tpcControlHead
    tpcControlPressure
    tpcControlFlow
    tpcControlMassFlow
    tpcControlSuctionHead
    tpcControlSuctionPressure
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum ConditionType
    ValveOpenPct
    ValveAreaPct
    ValveFlowPct
End Enum

''' <summary>Used in Venturi_Form.TransferVenturiData.vb.</summary>
Public Enum CommonSheetUserBaseAreaTypesEnum
    uba_None
    uba_CalcFromArea
    uba_FlowArea
    uba_CalcFromDia
    uba_Area
    uba_Diameter
End Enum

''' <summary>Used in MDI_Form.ModeProperties.vb.</summary>
Public Enum CheckListConstants
    CL_FluidProperties = 2 ' = ChecklistEnum.checkListSystemProperties (CheckList_Status index)
    CL_ProjectSettings = 3 ' = checkListDefinePipesJcts: set from Workspace_Mod.CheckAllDefined
    CL_TransientControls = 5 ' = checkListTransientControl
End Enum

''' <summary>Used in Pump.FillJctTypeGrid.vb.</summary>
Public Enum CSTMTransient
    ABSOLUTETIME
    SINGLEEVENT
    PERIODICDUALEVENT
    SEQUANTIALDUALEVENT
    None = 0 ' TransientSpecialCondition: 0 none, 1 ignore (AssignedPressure.vb:2050-2054); AbsoluteTime above is 0-3 (ControlValve_Form.LayoutAndTransientTransfer.vb:278-284)
    IgnoreData = 1
End Enum

''' <summary>Used in GraphList_Form.GroupAndGraphMenuItems.vb, MDI_Form.AutoSaveAndSpecialConditions.vb, Tank_Form.JctLoadAndDataTransfer.vb.</summary>
Public Enum ApplicationEnum
    Fan_Application
    Aerodynamics
    BlockValve
    JetTankerUnloading
    Xylem_Water_Solutions
    DesignWater
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum AccuracyEnum
    Standard
    High
End Enum

''' <summary>Used in SolveMod.LegFlowAndPressureQueries.vb, compared with OutputToPrinter/OutputToFile, which hold a check box's state (OutputControl_Form.LoadAndTransferOutputData.vb; 1 in SolveMod.RunSolver.vb:1087).</summary>
Public Enum AFTOutput
    AFT_YES = 1
End Enum

''' <summary>
''' Used in Pipe_Cls.MDSelectionAndInsulation.vb, Pipe_Cls.ChangePipeParams.vb. The pipe Geometry codes of GeometryText (Pipe_Mod.vb) and
''' PipeGeomEnum: 0 cylindrical pipe, 1 annulus (bore from two dimensions), 2 noncylindrical (area and
''' perimeter), 3 helical tube (coil), 4 rectangular duct.
''' </summary>
Public Enum pipeGeometries
    Cylinder = 0
    Coil = 3
    Rectangle = 1
    Open_Rectangular = 2
    Closed_Rectangular = 4
    cylindrical = 0
    Rectangular = 4
    noncylindrical = 2
    Annular = 1
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum reliefvalveOpenCloseEnum
    reliefvalveOpen
    reliefvalveClosed
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum ePositiveDisplacementFlowrateTypes
    eSteadyStateFlowrate
    ePeriodicFlowrate1_Simple
    ePeriodicFlowrate2
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum ePipeGeometry
    Circular
    Annular
    Semicircular
    OvalCoil
    Duct
End Enum

''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb, SizingDesignRequirements_UC.RenameAndCheckboxes.vb.</summary>
Public Enum eModel
    Pump = 17
    ControlValve = 9
    JTank = 2
    JFlowKnown = 3
    JBranch = 1
    JExpansion = 100
    JContraction = 101
    JOrifice = 12
    JPresKnown = 4
    JUndefined = 102
End Enum

''' <summary>Used in Pipe_Cls.FillPopUp.vb.</summary>
Public Enum eGeometryType
    gtCylinder
    gtConcentricPipes
    gtRectangularDuct
    gtCoil
    gtDuctRound
End Enum

''' <summary>Used in VisualReportControl_Form.SelectionAndInputOutput.vb.</summary>
Public Enum eDisplayType
    Input
    ComputedXTS
    Output = 1 ' the steady-output slot of VisualOutput's 0..2 arrays, as the control window's Load (InputAndOutput 1) and VRModeEnum.ModeSteadyOutput 1; Transient follows at 2
    Transient
End Enum

''' <summary>Used in Pump_Form.ArrangeForm.vb.</summary>
Public Enum cDISPLAY_UNITS
    Time = 24
    Length = 0
    Percent = 22
End Enum

''' <summary>Used in PrimaryWindowTools.vb.</summary>
Public Enum WindowNameEnum
    ' The primary windows as PrimaryWindowEnum and the layout lines number them (FileIO_Mod.LayoutAndPrimaryINI.vb:405-418:
    ' 1 WS, 2 MD, 3 OP, 4 GR, 5 VR).
    Workspace = 1
    Input = 2
    Output = 3
    PlotTab = 4
    Visual = 5
End Enum

''' <summary>Used in Venturi_Form.TransferVenturiData.vb.</summary>
Public Enum VentoriLossMethodEnum
    lmVentCurveCoeff
    lmVentEnterKconstant
    lmVentLossMultiplier
End Enum

''' <summary>Used in Tank.EventPropertiesAndParamChange.vb.</summary>
Public Enum VariableEnum
    Pressure
    Temperature
    Length
    Area
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetupNonCritical.vb, ReliefValve_Cls.vb.</summary>
Public Enum ValveTypeEnum
    FullOpen
    BackPressureRelief
    ValveTypeClosed
    ValveTypeRestricted
    ' Relief valves store types 1 internal, 2 at exit and 3 inline exit; none is a control valve,
    ' so this takes the next free number and matches none of them.
    Control_Valve = 4
End Enum

''' <summary>Used in ReliefValve.RateAndDataConsistency.vb.</summary>
Public Enum ValveClosingCs
    ValveClosing_Instant
    ValveClosing_User
End Enum

''' <summary>Used in JunctionCommon.FillEditGridAndCosts.vb.</summary>
Public Enum UnitsConversionEnum
    unitsLength = 0
    unitsTime = 24
End Enum

''' <summary>Used in AssignedPressure.vb, AssignedPressure_Form.frm.vb.</summary>
Public Enum UnitTypes
    tim = 24 ' unit family index (Units_Mod.UnitArraySetup.vb: 24 Time, 17 Convection Coefficient)
    cTimeUnits = 24
End Enum

''' <summary>Used in Units_Mod.UnitChecksAndComboLoading.vb.</summary>
Public Enum UnitCurrentStatusEnum
    ' The unit data's own statuses (Units_Mod.UnitEnumsAndCustomCSV.vb unitstatusEnum): the unit tables add every
    ' listed unit as unitstatusActive, and a unit not used in the model is an inactive one.
    UnitCurrentlyAvailable = unitstatusEnum.unitstatusActive
    UnitNotLoaded = unitstatusEnum.unitstatusInactive
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum SpecialJctConditionEnum
    specialjctcondFullyClosed
    specialjctcondNone
    specialjctcondOpenNoLoss
    specialjctcondOpen
End Enum

''' <summary>Used in GraphData_Form.ProfileParameterOptions.vb.</summary>
Public Enum SelectType
    ' SelectList's codes (GraphData_Form.SelectionButtonsAndLegend.vb), as the other lists' buttons pass them
    ' (GraphData_Form.SelectListsAndUnitCombos.vb): 0 All, 1 None, 2 Invert, 3 Workspace, 4 Special.
    pipe_SelectAll = 0
    pipe_SelectInvert = 2
    pipe_SelectNone = 1
    pipe_SelectSpecial = 4
    pipe_SelectWkspChecked = 3
End Enum

''' <summary>Used in ImpulseImport.ValvePumpBranch.vb.</summary>
Public Enum ScenarioActionTypeEnum
    scenarioActionTypeCopyToScenario
    scenarioActionTypeCopyToParent
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum ReliefValveDataTypeConstants
    LinearData
    NonlinearData
End Enum

''' <summary>Used in Junction_Mod.TypeTextsAndBleedPumps.vb, Pump.FillJctTypeMDGrid.vb, Pump.MDParameterValue.vb and 17 more.</summary>
Public Enum PumpType
    FanPump
    Flow
    PumpTypeFan_Industrial
    PumpTypeFan_Commercial
End Enum

''' <summary>Used in WorkspaceLayers_ColorMap_Form.ColorMapParamList.vb.</summary>
Public Enum PipeTransientOptions
    None
    Cavitation
    DSMOD
    Settling
    QAVOL
End Enum

''' <summary>Used in Junction_Mod.CommonDataTransfer.vb.</summary>
Public Enum PipeShapeEnum
    pipeCircular
    pipeAnnular
    pipeNonCircularClosed
    pipeRectangularClosed
    pipeUserInput
End Enum

''' <summary>Used in ExcelExportManager_Form.DetermineEndCell.vb.</summary>
Public Enum OutputExportObject
    STEADY_STATE_RPT_OBJ_FORCE_SUM_PIPE_OUTPUT
    STEADY_STATE_RPT_OBJ_FORCE_SUM_MANIFOLD_OUTPUT
    STEADY_STATE_RPT_OBJ_PIPE_OUTPUT
    STEADY_STATE_RPT_OBJ_PIPE_SUMMARY_TABLE
    TRANS_RPT_OBJ_FORCE_SUM
End Enum

''' <summary>Used in Optimization_Mod.CalcAllCosts.vb, SolveMod.OptDebugAndArchiveRead.vb.</summary>
Public Enum OptimizeStatusEnum
    Discrete
    optimizeStateBestFeasibleButNotOptimal
End Enum

''' <summary>Used in ModelData_Mod.BillOfMaterialsJctInfo.vb.</summary>
Public Enum LossTypeEnumerations
    GeneralElementEq
    OrificeEq
    ValveEq
End Enum

''' <summary>Used in ReliefValve.RateAndDataConsistency.vb.</summary>
Public Enum LossTypeCs
    LossType_Control
    LossType_OrificeArea
End Enum

''' <summary>Used in SolveMod.JctOutputVarsSpecial.vb.</summary>
Public Enum JunctionOutputEnum
    joutEff
    joutSpecialCondition
    joutPSVPCVMethod
    joutNRVAmount
    joutNRVNoExitAmount
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JReliefValveTypeEnum
    Internal_Valve = 1 ' the relief valve's ValveType (ReliefValve.FillJctTypeMDGrid.vb:160-165)
    Exit_Valve = 2
    Inline_Exit_Valve = 3
End Enum

''' <summary>Used in SolveMod.HeatTransferCoefficients.vb.</summary>
Public Enum HTCorrelationEnum
    ' Internal convection (HTResistance(1)): pipeIntConvectionEnum, 0 Dittus-Boelter, 1 Gnielinski; external
    ' (HTResistance(6)): pipeExtConvectionEnum, 0 forced, 1 free horizontal, 2 free vertical.
    DittuBoelter = 0
    Gnielski = 1
    ChurchillBern = 0
    ChurchillChu_Horizontal = 1
    ChurchillChu_Vertical = 2
End Enum

''' <summary>Used in Junction_Mod.ValveTablesAndInterfaces.vb.</summary>
Public Enum GetCustomDisplayUnitEnum
    CustomDisplayUnit_Length = 0 ' unit family index (Units_Mod.UnitArraySetup.vb)
    CustomDisplayUnit_Pressure = 6
    CustomDisplayUnit_VolumeFlow = 4
    CustomDisplayUnit_MassFlow = 5
    CustomDisplayUnit_Velocity = 3
End Enum

''' <summary>Used in Pipe_Cls.FillEditGrid.vb.</summary>
Public Enum GeomTypeEnum
    gtCYLINDER
    gtDOUBLE_PIPE
    gtOPENCHANNEL
    gtWOUNDCOIL
    gtRECTDUCT
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum GSCFlowDrvParamEnum
    gscOutput_PumpSpeed
    gscOutput_PumpFlow
    gscOutput_PumpHead
    gscOutput_PumpPressure
    gscOutput_PumpControl
End Enum

''' <summary>Used in Pipe_Form.ElevGridKeyDownAndLoad.vb.</summary>
Public Enum FrictionValues
    nUser_Specified
    nStandardFriction
    nFITTINGLOSSX
    nFITTINGLOSSXR
    nNETOLINEUNSTEADY
End Enum

''' <summary>Used in FileIO_Mod.RecentListsAndFlowSymbols.vb.</summary>
Public Enum FluidTypes
    ' Fluid.FluidType: 2 Chempak, 3 Chempak mixture (Fluid_Mod.vb:510; fltLibraryCP_Fixed/_Multi); the three kinds
    ' kept off the recent list have no fluid type of their name: Guessed, numbered past 0-7.
    CPIdealGas = 8
    CPLEGas = 9
    CPSolid = 10
    CPFluid = 2
    CPRealGasMix = 3
End Enum

''' <summary>Used in AS_Fluid_GasUC.FluidListsAndAliases.vb, AnalysisSetup_Form.ModulesConfirmation.vb, DBCustom_Mod.DBFileNameAndMaterials.vb and 11 more.</summary>
Public Enum FluidType
    bayerSolutionOrMEC = 5 ' Fluid.FluidType 5 is Bayer Liquor (AS_Fluid_GasUC.FluidListsAndAliases.vb:115)
    AFTFluid = 1 ' a new Fluid's type (Fluid.vb:1518), which DBManage_Fluid_Form.vb:94 takes on
    ' SOLVMOD2.SolverOnlyArraysSetup.vb's pure-fluid case (one pure fluid, the project fluid 1 its property arrays
    ' read) must take a standard-library fluid: SingleFluid is type 1.
    SingleFluid = 1
    ' Guessed from here on: no code shows which fluid types these are.
    LatestREFPROP = 2
    REFPROP
    MixedFluid = 5
    RealFluid
    MixtureFraction
    FlowAssurance
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum Flow_Group
    FLOW_VARIABLE
    FLOW_DEPENDENT
    FLOW_INFLOW
    FLOW_OUTFLOW
    FLOW_CLOSED
End Enum

''' <summary>Used in GraphData_Form.ControlValveDataAndGraphTypes.vb, GraphData_Form.SelectListsAndUnitCombos.vb.</summary>
Public Enum FlowParameter
    Mass
    Velocity
    Volume
    EightVD
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum FlowGroupEnum
    VG
    DG
    IFG
    OFG
    ClosedLeg
End Enum

''' <summary>Used in MDI_Form.IsometricLayoutAndAlerts.vb.</summary>
Public Enum DemoOptionEnum
    demooptionNone
    demooptionA
    demooptionFlipSiphon
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum ControlValueTypes
    NoControl
End Enum

''' <summary>Used in AssignedPressure_Form.frm.vb, GraphData_Form.TransientAndXTSParameterLists.vb, HeatExchanger_Form.HeatExchangerTypeChange.vb and 2 more.</summary>
Public Enum ComponentTypeEnum
    DB_Compressor = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType (ControlValve is a LegType bound: value kept)
    DB_PumpCenTrifugal = 17
    ControlValve = 2
    cPresSpecCompID = 4
    HeatExchanger = 15
End Enum

''' <summary>Used in Spray.ScenarioDataAndDefaults.vb.</summary>
Public Enum ApplicationIDEnum
    RENVEVIAModule
    EpanetModule
    SewerCADModule
End Enum

''' <summary>Used in ChangeUnits_Form.vb, ComponentData.APIInputParameterData.vb, CurveFit_Form.OperatingRangeAndGridEvents.vb and 10 more.</summary>
Public Enum UnitTypeENUM
    ' Unit families: the family constants of the same names (GlobalDeclarations.vb:774-818).
    UNITS_Length = 0
    UNITS_Mass_RateLbm = 5
    UNITS_Volume_Rate = 4
    DiameterUnitType = 10
    DiameterSmallUnitType = 10 ' the one diameter family
    PressureUnitType = 6
    PressureHeadUnitType = 45 ' Guessed: no family of this name (the families are 0-44); numbered past them
    PressureHeadLowUnitType = 46 ' Guessed: no family of this name (the families are 0-44); numbered past them
    TemperatureUnitType = 7
    FlowrateUnitType = 47 ' Guessed: no family of this name (the families are 0-44); numbered past them
    UnitTypeLength = 0
    utThrmCond = 15
    utSpecHeat = 16
    utLiqDensity = 8
    unittypeTime = 24
    unittypePRESSURE = 6
    utTIME = 24
    iNONE = -1 ' NO_UNITS
    Pressure = 6
    ABSPressure = 12
    DPPressure = 11
    Manometric = 48 ' Guessed: no family of this name (the families are 0-44); numbered past them
    NegPressure = 49 ' Guessed: no family of this name (the families are 0-44); numbered past them
    WaterPressure = 50 ' Guessed: no family of this name (the families are 0-44); numbered past them
    PercentOpen = 22
    Ratio = 51 ' Guessed: no family of this name (the families are 0-44); numbered past them
    Counter = 52 ' Guessed: no family of this name (the families are 0-44); numbered past them
    Speed = 53 ' Guessed: no family of this name (the families are 0-44); numbered past them
    Temperature = 7
    unittypeLubricatnts = 0 ' the unit industries: the check boxes of OptionsUnitSystem_UC.vb:112-140 (0 petroleum to 4 slurry)
    unittypeCivil = 1
    unittypePipeline = 2
    unittypeducting = 3
    unittypeslurry = 4
    unittypeCompressedAir = 34 ' Guessed: no code shows it
    iDiameter = 10
    iDensity = 8
    iLength = 0
    iTemperature = 7
    iArea = 1
    unittypeTemperature = 7
End Enum

''' <summary>Used in Pipe_Cls.UnarchiveOptimizationOutput.vb.</summary>
Public Enum sizingMethodEnum
    ContinuousSizing
    DiscreteSizing
    SolverSizing
    SingleSizing
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum siMainIterPoint_Enum
    All
End Enum

''' <summary>Used in ScenarioManager.FileReading.vb.</summary>
Public Enum pipeBasicTextData
    pipeBasicTextCompName
    pipeBasicTextCompNum
    pipeBasicTextPipeSize
    pipeBasicTextPipeSchedule
End Enum

''' <summary>Used in SolveMod.ForwardFlowAndResultChecks.vb.</summary>
Public Enum outputVarTypeEnum
    JctOutputVarFlow
    JctTankOutputVarTankElevationFt
    JctOutputVarFlowIntoCheckValveFwdDirection
End Enum

''' <summary>Used in ReliefValve.FillJctTypeGrid.vb.</summary>
Public Enum lossdatatypeconstants
    losscurveoption
    losscurvefitoption
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum jControlIfExceededEnum
    jExceed
    jFall_Short
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrTransientPage
    fgrFirstTransientPage
    fgrSecondTransientPage
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrAbSolTrasient
    fgrAbsoluteTime
    fgrAbSingleEvent
    fgrAbDualCyclicEvents
    fgrAbDualSequentialEvents
End Enum

''' <summary>Used in GraphData_Form.StartStopTimeCheck.vb.</summary>
Public Enum eUnitsType
    eTime = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eTransientSpecialConditionType
    SCUndefined = -1 ' TransientSpecialCondition: -1 N/A, 0 none, 1 ignore, 2 infinite pipe (AssignedPressure.vb:2050-2058)
    SCNone = 0
    SCIgnoreTransient = 1
    SCInfinitePipe = 2
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb.</summary>
Public Enum eTemperatureEnthalpyEnum
    TEMP_ENTHALPY_NO_BALANCE
    TEMP_ENTHALPY_RELATIVE
    TEMP_ENTHALPY_RELATIVE_AND_ABS
    TEMP_ENTHALPY_RELATIVE_AND_BALANCE
End Enum

''' <summary>Used in Scenario.BuildSettings.vb.</summary>
Public Enum eSolutionMode
    Absolute
    Gauge
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb.</summary>
Public Enum ePressureMethod
    PRES_NO_BALANCE
    PRES_RELATIVE
    PRES_RELATIVE_AND_ABS
    PRES_RELATIVE_AND_BALANCE
End Enum

''' <summary>Used in SolveMod.JctVarLossAndSolutionControl.vb.</summary>
Public Enum eJunctionLoss
    Polynomial
    Coefficient
    VelocityConcentrationCorrelation
    KPipeScheme
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eHeatTransferModel
    Algebraic
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb.</summary>
Public Enum eFlowMethod
    FLOW_NO_BALANCE
    FLOW_RELATIVE
    FLOW_RELATIVE_AND_ABS
    FLOW_RELATIVE_AND_BALANCE
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eConvectionDataSource
    From_Database_Calculated
    User_Entered
    From_Library
End Enum

''' <summary>Used in Output_Mod.GeneralSolutionControlInfo.vb.</summary>
Public Enum eConcentrationEnum
    CONC_NO_BALANCE
    CONC_RELATIVE
    CONC_RELATIVE_AND_ABS
    CONC_RELATIVE_AND_BALANCE
End Enum

''' <summary>Used in SOLVMOD2.TransientTankUpdate.vb.</summary>
Public Enum dataTypes
    T_TANK_PRESSURE
    T_TANK_TEMPERATURE
End Enum

''' <summary>Used in CheckValve.SolverSetupAndGridCopy.vb.</summary>
Public Enum checkvaluedpEnum
    constant
    uservalue
End Enum

''' <summary>Used in SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb.</summary>
Public Enum acceleration
    accel_Gravity
    accel_Rotational
End Enum

''' <summary>Used in Optimization_Mod.UpdateObjectiveAndVariables.vb.</summary>
Public Enum ValveEnum
    FlowControlValve
    BackPressure
    PressureRegulator
    PressureRelief
End Enum

''' <summary>Used in Units_Mod.UnitConfigReading.vb.</summary>
Public Enum UnitSystemConstants
    USCUSTOMARY
    NonMetric
    SI
End Enum

''' <summary>Used in HeatExchanger.JctPropertiesOK.vb.</summary>
Public Enum UOMConstants
    ClockTime
    Multi_condition
End Enum

''' <summary>Used in FileIO_Mod.BackupAndRecoveryFiles.vb.</summary>
Public Enum TypeOfApp_Enum
    Fathom = 1 ' Select Case GetAppNumber(): = GlobalDeclarations.appNumbers (Triad by .Recv-XTR = appNumberXStream)
    Aro = 6
    Impact = 9
    Triad = 20
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum TransientModelTypes
    Normal
    TwoE
    TwoE_TwoV
End Enum

''' <summary>Used in JunctionCommon.InitialSolverData.vb.</summary>
Public Enum TransientInputTypeEnum
    TransientInputTypeConstant
    TransientInputTypeTimeVariant
End Enum

''' <summary>Used in ValveData.vb.</summary>
Public Enum TransientEventCodes
    MultiConditionCode
End Enum

''' <summary>
''' Used in ComponentData.SystemAndWorkspaceDefaults.vb. The tolerance types of the tolerance panel (AS_ToleranceUC): 0 absolute,
''' 1 relative, 2 either, 3 both. The defaults that use this member give only relative tolerances,
''' which the panel's and ToleranceStatus's checks accept for type 1 alone.
''' </summary>
Public Enum ToleranceCriteriaEnum
    Absolute = 1
End Enum

''' <summary>Used in AFTGraphFunctions.SinglePumpSystemCurve.vb, SOLVMOD2.CvKvFromK.vb.</summary>
Public Enum SpecialJunctionEnum
    METER_CV_no_flow = 2 ' SpecialCondition codes (SpecCondEnum): 0 none, 2 open: the graph's ignored control valve is "not controlling and in Full Open state" (AFTGraphFunctions.SinglePumpSystemCurve.vb:146-148; ControlValve.ListItemsAndDataConsistency.vb:164), then normal again
    NORMAL_JUNCTION = 0
    JctIsReliefOpenedByUser = 2
End Enum

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Public Enum SolverParameterEnum
    SolverParameter_Velocity
    SolverParameter_Pressure
    SolverParameter_MassFlow
    SolverParameter_Temperature
End Enum

''' <summary>Used in ScenarioManager.DeleteLoadAndConvert.vb, Workspace_Mod.QuitAndSelectionState.vb.</summary>
''' Compared with FileIO_Mod.SaveStatus, so the numbers are those of FileIO_Mod.SaveStateEnum.
Public Enum SaveStatusEnum
    notSaving = 1 ' NotInProgress
    preparingToSave = 2 ' Started
    Writing = 3 ' Headers, the first step that writes
    SaveOccuredandlockcreated = 21 ' Complete
End Enum

''' <summary>Used in AFTAPI.ScenarioCommandsAndModelXml.vb, ComponentData.SystemPropertiesStructure.vb, Junction_Mod.LossInputsAndTypeTexts.vb and 5 more.</summary>
Public Enum ReturnCode
    Failure
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum RestraintEnum
    rztRockGrout = 7 ' the three rock restraints, 7-9, that take a rock rigidity (Pipe_Cls.FillMDGrid.vb:883)
    rztRockFC = 8
    rztRockMat = 9
    rztBuriedWaveCheckConcrete = 10 ' the buried restraint with a wave speed increase (Pipe_Cls.FillMDGrid.vb:896)
End Enum

''' <summary>Used in SolveMod.TransientUpdate.vb.</summary>
Public Enum ReliefValveStateEnum
    ReliefValveOperating
    ReliefValveClosed
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum ReliefValveLossType
    Consult_Factory
    Enter_Kv
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum PumpPropertiesTypeEnum
    ' Compared with the pump's PumpType (GlobalDeclarations.PumpTypeEnum) in CompressorDP, by the rise
    ' each branch takes (Pump.SolverVariablesAndConfigSort.vb): 4 a fixed pressure rise (PressureRiseSolver), 3 a fixed head rise
    ' (HeadRiseSolver), 5 a fixed compression ratio; the fan curve fit is no pump type here: numbered
    ' past them, so it matches none.
    CDP_POLY_PERCENT = 4
    CDP_POLY_HEAD = 3
    RATIO_POLY = 5
    FAN_CURVE_FIT = 10
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum PumpPowerTypeEnum
    PowerTypeWHP
    PowerTypeBHP
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum PumpOptimizeFlagEnum
    eOPTFlagSized
    eOPTFlagCostInSizing
    eOPTFlagCostReportOnly
End Enum

''' <summary>Used in AnalysisSetup_Form.LoadCloseAndAccordionClicks.vb.</summary>
Public Enum PropCode
    jun_PUMP = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
    jun_FLOW = 3
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum ProductCodeConstants
    LargeIcon
    MediumIcon
    SmallIcon
    XSmallIcon
End Enum

''' <summary>Used in ComponentData.ToolboxPrefDefaults.vb, Pump.ParseJctTypeData.vb.</summary>
Public Enum PressureTypes
    Gauge_Pressure
    Differential_Pressure
    Absolute
    Gauge = 1 ' ParameterData.PressureType's pressure (1, set on every load, UserOptions_Form.LoadWorkspaceAndParamOptions.vb), handed to GetPreferredPressureUnits, whose differential form the pump's rise takes (Pump.InitializeJctType.vb)
End Enum

''' <summary>Used in ChangeUnits_Form.vb, ComponentData.PulsationAndWorkspaceInfo.vb, CreateCvVsTime_Form.vb and 5 more.</summary>
Public Enum PreferredUnits
    SecDisplay = 24 ' the Time family (Units_Mod.UnitFamily(24)): time columns and labels show the preferred time unit
End Enum

''' <summary>Used in Bend_Form.LoadElbowData.vb.</summary>
Public Enum PipeModelFromEnum
    PipeModelPivotMainline = 5 ' no pipe geometry of this name (Pipe.Geometry takes GlobalDeclarations.PipeGeomEnum, 0 to 4): numbered past them, so no pipe is taken for one
    PipeModelPivotDiverging = 6 ' as PipeModelPivotMainline
End Enum

''' <summary>Used in Optimization_Mod.OptimizeGA.vb.</summary>
Public Enum ParamRealFormat
    LongInteger
    RealDoublePrecision
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum PageLayoutVR
    ShowPipePageVR
    ShowNumberVR
    ShowNameVR
    ShowDataVR
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum PROutputEnum
    Pin
    m
    Qht
    kv
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum OutputVariableEnum
    outputvariableFLOW_JCT
End Enum

''' <summary>Used in AFTGraphFunctions.MultiPumpCompositeCurve.vb.</summary>
Public Enum OutputParameterTypeEnum
    PumpFlowI
    PumpFlowM
    head
    Pressure
End Enum

''' <summary>Used in SolveMod.PipeDesignAlerts.vb.</summary>
Public Enum OutputParamEnum
    PropPUMPDONOTHINGFLAG
    oparamSTRUHEAD
    PropDIAMETER
    PropAREA
End Enum

''' <summary>Used in Junction_Mod.CostInfoAndEventText.vb, Orifice_Form.LoadOrificeData.vb, Tank.FillJctTypeGrid.vb.</summary>
Public Enum OptimizeType
    kInLPP
    OptNone = 0 ' the OptimizeFlag values Orifice_Form.ConstantsAndLossGridEdits.vb stores: 0, 2 and 3
    OptCostReportOnly = 2
    OptAndCostReport = 3
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum OptimizeLevelStyle
    OptNone
End Enum

''' <summary>Used in CheckValve.ChangeParamsAndLossFactors.vb.</summary>
Public Enum OptimizationType
    optNotSet
    optCustomCurve
    optCurveFit
    optNone
End Enum

''' <summary>Used in Dialog_Mod.OpenBuildFile.vb.</summary>
Public Enum ModelYesNoCancelEnum
    modelNo = 0 ' SaveLastScenario: -1 yes, 0 no (UserOptions_Form.PageSelectAndDefaults.vb:704-707)
    modelYes = -1
End Enum

''' <summary>Used in TransientOutputFile_Cls.vb.</summary>
Public Enum ModFlowType
    diCFS
End Enum

''' <summary>Used in CheckValveForceBalance_Form.CvThetaGraph.vb.</summary>
Public Enum LossTypeFlags
    Upstream_CV
    Upstream_KV
End Enum

''' <summary>Used in ControlValve.EventPropertiesAndLossFactor.vb.</summary>
Public Enum LossOpt
    None
    Kfac
    CvKv
    Kv
End Enum

''' <summary>Used in CheckValveForceBalance_Form.ActiveInputFlagsAndLoad.vb.</summary>
Public Enum LOSS_CHOICE
    K
    KP
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetupNonCritical.vb.</summary>
Public Enum JunctionSpecStatusEnum
    SpecialConditionNoSpecial
    SpecialConditionNoInflow
End Enum

''' <summary>Used in ModelData_Mod.BillOfMaterialsPipeInfo.vb.</summary>
Public Enum JuncObj
    ' NumberOfComponentTypes is indexed by junction type (SolveMod.ViewResults.vb:329-331); each loop reads its own list
    ' (JctAreaChange, JctElbow, JctCheckValve, JctControlValve: ModelData_Mod.BillOfMaterialsPipeInfo.vb:330-533).
    CJE_AreaChange = 5
    CJE_Elbow = 6
    CJE_CheckValve = 10
    CJE_ControlValve = 9
End Enum

''' <summary>
''' Used in SolveMod.SolverSetupAndConnections.vb, compared with a junction's ModelStatus, which is 0 when open and 1 to 5 or 11
''' otherwise (SolveMod.LegPressuresAndModelStatus.vb, SolveMod.JctSpecificData.vb, SolveMod.LegStatusAndTempRange.vb); no code stores these statuses, so they
''' are numbered after 11 (and IOFlowModule.Mod_StatEnum's 12 and 13) to match none.
''' </summary>
Public Enum JctModelStatus
    jctMdlStsSourceFlow = 14
    jctMdlStsSingleSupply = 15
    jctMdlStsSingleDemand = 16
    jctMdlStsTank = 17
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum InsulationTypeIndex
    Insulated
    CasedBuried
End Enum

''' <summary>Used in TeeWye_Form.ArrangementDiagramAndCopy.vb.</summary>
Public Enum HighligtState
    [On]
End Enum

''' <summary>Used in Pipe_Form.ButtonsAndFrictionCombos.vb.</summary>
Public Enum HeatTransferModelEnum
    heatTransferBuriedPipe
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb, SOLVMOD2.PipePropsAndMixingKFactors.vb.</summary>
Public Enum GammaSourceEnum
    AutomaticCalc
    Gamma_UserSpecified
End Enum

''' <summary>Used in SOLVMOD2.CompressibilityAndTemperature.vb, SOLVMOD2.SolverOnlyArraysSetup.vb.</summary>
Public Enum GammaAccuracyEnum
    FastGamma
    Constant
End Enum

''' <summary>Used in SolveMod.GeneralGSCVariables.vb.</summary>
Public Enum GSCGenericPhysObjTypeEnum
    gscGPOPipe
    gscGPOJunction
    gscGPOSurgeTank
End Enum

''' <summary>Used in JunctionCommon.FillEditGridAndCosts.vb.</summary>
Public Enum GEGridComboListEnum
    geJctCostDBGridComboList
End Enum

''' <summary>Used in ComponentData.ToolboxPrefDefaults.vb.</summary>
Public Enum FlowTypes
    Std
    Act
    Mass
    None
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum FailureAction
    OpenFully
    Close
End Enum

''' <summary>Used in DBManager_Form.DBSectionItems.vb.</summary>
Public Enum EngDBSourceIndicesEnum
    esiCurrentModel
    esiNone
    esiBrowseOther
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum Databases
    ' SystemData.DatabaseSource codes that mix gases with the concentration balance, tested as a
    ' pair like "(2 Or 3) And ConcentrationBalance" (SolveMod.ValveSumOutputVars.vb:124).
    DynamicGasMixing = 2
    [Default] = 3
End Enum

''' <summary>Used in Fluid_Mod.vb, Insulation.vb.</summary>
Public Enum DatabaseEnum
    InsulationIndex
    InsulSectionIndex
    DatabaseChempak = 2 ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 2 Chempak, 6 REFPROP)
    DatabaseREFPROP = 6
End Enum

''' <summary>Used in DBCustom_Mod.CustomCompAndFluidEdits.vb, SolveMod_InitialGuess.vb.</summary>
Public Enum DBSourceEnum
    RefProp = 6 ' SystemData.DatabaseSource: 6 REFPROP (SOLVMOD2.SprayJctAndSaturationTemp.vb), as the composition call shows
    PPDS = 1 ' guessed: no code shows which source this is
    edUserEditableDatabase
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum CtrlValveType
    typeCtrlValveFCV
    typeCtrlValvePDCV
    typeCtrlValvePRV
    typeCtrlValvePSV
End Enum

''' <summary>Used in SolveMod.CheckPressures.vb.</summary>
Public Enum ConvProp
    RefPressure
    RefPercent
    RefOrBoth
    RefAndBoth
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetupNonCritical.vb.</summary>
Public Enum ControlValveConstraintType
    CvMax
    CvMin
    OpMax
    OpMin
End Enum

''' <summary>Used in Workspace_Mod.MergeModel.vb.</summary>
Public Enum ConnectionEnum
    ' SystemData.DatabaseSource codes, as Load_ProjectFluids compares them: the single-fluid
    ' libraries (standard, ASME '97 steam) list their one fluid, Chempak and REFPROP their project
    ' fluids and mixtures; the fluid panel pairs them so (AS_Fluid_GasUC.SourceJunctionsAndLoad.vb Load_SystemData).
    Access = FluidDatabase.AFTStandard
    SQLServer = FluidDatabase.Engineering
    JSON = FluidDatabase.Chempak
    JSON_API = FluidDatabase.RefProp
End Enum

''' <summary>Used in Workspace_Mod.vb.</summary>
Public Enum ColorCodeByPipeGroup
    CodeOff = 0 ' WorkspacePipeLinkColorMode: 0 off, -1 all (Workspace_Mod.vb:520-529, PrimaryWindowTools.ColorMenusAndGraphLinks.vb:59-64)
    CodeAll = -1
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum ChempakTempUnits
    tempR = 7
    tempF = 7
    tempC = 7
    tempK = 7
End Enum

''' <summary>Used in MDI_Form.OptionsAndViewMenus.vb.</summary>
Public Enum BookmarkType
    JUNCTION
    PIPELINE
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum AppTypes
    Surges
    SurgeLite
End Enum

''' <summary>Used in Output_Form.ExcelExportMenuWording.vb.</summary>
Public Enum AppNumberEnum
    appexpFan
End Enum

''' <summary>Used in AFTAPI.vb, AS_Fluid_GasUC.ButtonClicks.vb, GlobalDeclarations.vb and 7 more.</summary>
Public Enum AppNumber
    CSM4COMP
    GTMAS4
End Enum

''' <summary>Used in AFTGraphFunctions.PumpVsSystemAndUnitConversion.vb, Optimization_Mod.UpdateObjectiveAndVariables.vb, Pump.FillJctTypePopUp.vb and 2 more.</summary>
Public Enum controlTypeEnum
    ' The pump's ControlIfExceeded, PumpExceedCtrlEnum's codes (0 always, 1 above, 2 below).
    IfAbove = 1
    IfBelow = 2
    Always = 0
    ' The pump's ControlType, PumpCtrlTypeEnum's codes (0 none, 1 volume flow, 2 mass flow,
    ' 3 discharge head, 4 discharge pressure, 6 suction pressure); the control for volume flow
    ' (SOLVMOD2.CompressorCalcs.vb:545) is 1.
    ctNONE = 0
    ctCONTROL_FLOW = 1
    ctCONTROL_MASS_FLOW = 2
    ctCONTROL_DISCHARGE_HEAD = 3
    ctCONTROL_DISCHARGE_PRESS = 4
    ctCONTROL_SUCTION_PRESS = 6
    FlowControl = 1
    ' Guessed from here on: no code shows these codes (numbered past PumpCtrlTypeEnum's 7).
    ctCONTROL_SPEED = 8
    TYPE_CURVE_PAIR
    CentrifugalFlowControl
    ControlCurve
    PressureRatio
    FlowControlRegulatorOpening
    FlowControlRegulatorNumberOfTurns
    CompressorControlSpeed
End Enum

''' <summary>Used in Output_Mod.GeneralFluidInfo.vb, SOLVMOD2.CompressibilityAndTemperature.vb, SOLVMOD2.PipePropsAndMixingKFactors.vb and 4 more.</summary>
Public Enum DataBaseSourceEnum
    ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 1 standard library, 2 and 3 Chempak, 4
    ' steam tables, 6 and 7 REFPROP), each member by what its branch calls or shows.
    dbsourceARROW = 1
    dbSourceAFT = 2
    DBSourceASME97 = 4
    DBSourceCSLREFPROP = 6
    EngineeringEquationSolver = 1 ' shown as the "Standard" library with its state model
    ChempakLibrary = 2
    RefpropLibrary = 6
    ASME = 4
    DatabaseSourceChempak = 2
    DatabaseSourceFlo = 3 ' paired with Chempak for the concentrations, as 3 is with 2
    RefProp = 6
    FromREFPROP = 6
    FromNIST = 7 ' the other REFPROP code (SOLVMOD2.SprayJctAndSaturationTemp.vb:63); which of the two is 7 is not shown
    ' The two branches of SOLVMOD2.vb that call Z_Fluid, which serves 1 and 4; both do the same,
    ' so which is 1 is not shown.
    Custom_DataTables_XLSX = 1
    Custom_DataTables = 4
    CHEMPACK = 2
    NISTRefProp = 6
    ' Guessed: no code shows which sources these are (numbered past the real codes).
    datasourceProject = 17
    datasourceSIM = 18
    datasourceXML = 19
    Chempak = 2
    RawDataSet = 21 ' guessed: no code writes this Pipe.AmbientFluidDB value
End Enum

''' <summary>Used in HeatExchanger_Form.ArrangeFormAndTubeData.vb, Pipe_Cls.CostLinkAndSegmentProperties.vb, SizingSummary_Form.CommonSizeGroupsAndConstraints.vb.</summary>
Public Enum optimizeEnum
    optimizeOff
    OptimizeCost = 2 ' the OptimizeFlag values the heat exchanger reads (HeatExchanger.JctTypePopUpAndCopy.vb): 0, 2 and 3
    OptimizeBoth = 3
    PipeDifferentLengthsEndsConstantSameMatChapSize = 5 ' Pipe_Cls.CostLinkAndSegmentProperties.vb:255 '5: a sized pipe (optlevelDiscrete, as SizingCostAssignments_UC sets it)
    PipeDifferentChapMatSizeBasedOnPipeLink = 1 ' Pipe_Cls.CostLinkAndSegmentProperties.vb:257 '1: a dependent pipe (optlevelDependentDesignCase)
    optimizeREQUIRED = 5 ' the number it had
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zViscosityModel
    ' Numbers are the model numbers that ViscosityModel.chb stores.
    viscosityNewtonian = 0
    viscosityNonNewtonianPowerLaw = 3
    viscosityNonNewtonianBingham = 4
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zImpellerVariationTypeEnum
    ImpellerVariationRotationalSpeed
    ImpellerVariationRatio
    ImpellerVariationSize
End Enum

''' <summary>Used in SolveMod.TransientUpdate.vb.</summary>
Public Enum variableSpeedpumpTypeEnum
    HeadRisePump
    PressureRisePump
    ParallelDifferentialPump
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum valuestateEnum
    valuestateConstant
    valuestateByDiafeet
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum transientOutputTypeEnum
    transientOutputType_All
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum thermalInsulationTypeEnum
    thermalinsulType_None
    thermalinsulType_External
    thermalinsulType_Internal
End Enum

''' <summary>Used in Scenario.ReadArchiveAndSettings.vb.</summary>
Public Enum tcpChecklist
    unlTransFlows
    transChecklist
    hydChecklist
End Enum

''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
Public Enum slurryderateImpellerLinkEnum
    slurryderateLinkToPumpCurve
    slurryderateSpecify
End Enum

''' <summary>Used in EPANetFile.Export.vb.</summary>
Public Enum pipeFrictionType
    AbsoluteSetting = 0
    HazenSetting = 3
End Enum

''' <summary>Used in Optimization_Mod.CalcAllCosts.vb.</summary>
Public Enum optobjOptimizeLevelEnum
    optdegreesOptimizeDB
End Enum

''' <summary>Used in Valve_Form.ButtonsAndReducedPortLoss.vb.</summary>
Public Enum optimumEnum
    optNotAnOption
    optCostReportOnly
    optEverything
End Enum

''' <summary>Used in DBCreate.frm.vb.</summary>
Public Enum optCostRefersToTypeEnum
    optCostRefersToPipe
    optCostRefersToJct
    optCostRefersToAddLoss
End Enum

''' <summary>Used in Workspace_Mod.PasteAndUndo.vb.</summary>
Public Enum objJctTypeEnum
    PUMP = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum jValveTypeEnum
    jValveTypePSV
    jValveTypeSRV
    jValveTypeVacuumBreaker
End Enum

''' <summary>Used in JunctionCommon.CopyDataFromGrid.vb.</summary>
Public Enum geEnumGridComboListChange
    geChangeAll
    geChangeSelection
    geSelectionPumpsOnly
End Enum

''' <summary>Used in HeatExchanger.InitAndBuildJctTypeData.vb.</summary>
Public Enum flowEnum
    Mass
    StdVol
    MolarFlow
End Enum

''' <summary>Used in ReliefValve_Form.RateLimitsAndDesignAlerts.vb.</summary>
Public Enum enuVRProfile
    Custom
    Back
End Enum

''' <summary>Used in Optimization_Mod.PipeCostsAndOptimizeDiscrete.vb.</summary>
Public Enum eVisibleName
    eCost
End Enum

''' <summary>Used in Valve_Form.LoadValveData.vb.</summary>
Public Enum eSourcePctDependentValues
    Absolute
    Relative
    OpenPct
End Enum

''' <summary>Used in SolveMod.JctVarLossAndSolutionControl.vb.</summary>
Public Enum ePressureOption
    NONE
    PressureDrop
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb, TransientEventSimple.vb.</summary>
Public Enum eParameter
    Conductivity = 15 ' PreferredUnits index = unit family (Units_Mod.UnitArraySetup.vb: 10 Diameter, for thickness; 15 Conductivity; 17 Convection Coefficient)
    LengthSmall = 10
    HeatTransferCoeff = 17
End Enum

''' <summary>Used in CheckValve_Form.LoadCheckValveData.vb.</summary>
Public Enum eOptimizeFlag
    None
    CostOnly = 2 ' the OptimizeFlag values CheckValve_Form.ComAliasAndArrangeForm.vb stores: 0, 2 and 3
    CostAndReduced = 3
End Enum

''' <summary>Used in Scenario.UpdateScenario.vb.</summary>
Public Enum eObjType
    ' A pipe is object type 2, as GetObjTag, FindParentArrayIndex (objtypesEnum.objtypePipe) and
    ' the scenario routines' literal 2 for pipes take it.
    pType = 2
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum eJctSpecialCondition
    _SCPumpSpecialCondition_Active
    _SCPumpSpecialCondition_AtFlowEndOfCurve
    _SCControlValveSpecialCondition_AtSetting
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum eGSCVarObject
    ePipe
End Enum

''' <summary>Used in Dialog_Mod.BrowseAndCopyProtectionText.vb.</summary>
Public Enum eDemoType
    ' DemoType 0 is no demo (AutoSave.vb, FileIO_Mod.INIControlsAndMDPrefRead.vb); the messages name Demo Option 1 and 3,
    ' and 4 is the demo version that may not save (ScenarioManager.SetScenarioAndMerge.vb).
    eDemo_Model = 1
    eDemo_Sample = 3
    eDemo_None = 4
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eCtrlIfExceededType
    eCIENone
    eCIEAbove
    eCIEBelow
End Enum

''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
Public Enum dataNameEnum
    Cv
    Area
    XT
End Enum

''' <summary>Used in Bend_Form.TransferDataAndLossInputs.vb.</summary>
Public Enum darby3KLossTypeEnum
    darby3KUser_Ktot = 16 ' the user 3-K of a bend (darby3KLossTypeElbowEnum.darby3KLossTypeElbowUser; Bend_Form.LoadElbowData.vb:293)
End Enum

''' <summary>Used in CheckValve.vb.</summary>
Public Enum checkSpecCondEnum
    udefSpecCondNoneEnum
    udefSpecCondFailedClosedEnum
    udefSpecCondFailedOpenEnum
End Enum

''' <summary>Used in CommonFiles.vb.</summary>
Public Enum VersionNumEnum
    FullVersionNoLetter
    FullVersion
    RepairLetterOnly
End Enum

''' <summary>Used in SolveMod.JctOutputVarsSpecial.vb.</summary>
Public Enum ValvesumEnum
    valvesumCV = 7 ' GetValveSumOutputVars' codes, valvesumOutputEnum's (7 Cv; SolveMod.ValveStateAndSolutionProgress.vb:89 passes 4 for the pressure drop)
    valvesumReqCapacity = 10 ' taken as the valve's flow area (SolveMod.JctOutputVarsSpecial.vb:65-70): valvesumArea
    valvesumCStar = 32 ' Guessed: no valve summary code of this name; numbered past valvesumOutputEnum's
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum ValveKTypes
    typevalveCV
    typeValveKv
    typevalveCalcKFromCDA
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum UnitsMassMoleFractionsEnum
    ' ConcentrationBasisEnum's 1 mass, 2 mole: mole input is switched with MixType 2, which
    ' multiplies by the molecular weights as langMoleFraction does (SOLVMOD2.ChempakSetupAndOrificeArea.vb:65-101).
    langMoleFraction = 2
    langMassFraction = 1
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum UnitsEnumConstants
    unitsPressure = 6
    unitsTemperature = 7
End Enum

''' <summary>Used in Tank.FillJctTypeGrid.vb.</summary>
Public Enum TankKnownParameters
    kLiquidLevelAndSurfacePressure
    kSurfacePressureToBeCalculated
    kLiquidLevelToBeCalculated
End Enum

''' <summary>Used in SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb.</summary>
Public Enum SystemGasPropertyAccessEnum
    ' SystemData.DatabaseSource codes (SOLVMOD2.SprayJctAndSaturationTemp.vb: 2 Chempak, 4 steam, 6 REFPROP).
    stm = 4
    refprop = 6
    chempak = 2
End Enum

''' <summary>Used in SolveMod.HeatTransferCoefficients.vb.</summary>
Public Enum StatusClosedEnum
    UseFlow
    ' The closed statuses GetStatusFromClosedBy gives a ModelStatus from a closed-by tag: 3 and 4, as
    ' the code reads them (SolveMod.JctSpecificData.vb and Graphics.DisplayVisualReport.vb: pipe or junction closed at 1, 3 or 4;
    ' SolveMod.WallTempAndClosedLegs.vb: a control valve at 3 or 4 checks its own tag; SolveMod.SpecialJctStatus.vb puts a status
    ' above 2 back to its tag's), in declaration order. At 1 a pipe closed by a junction's tag was
    ' taken for a pipe closed by itself, so the closed leg's pressures never reached that junction.
    ClosedByScenario = 3
    ClosedByJunction = 4
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum StagnationTypeEnum
    Stagnation
End Enum

''' <summary>Used in PumpSuggestForm.SourceDBAndPumpArray.vb.</summary>
Public Enum SpecialOutEnum
    SpecialOutNPSH
    SpecialOutBEP
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum SpecialConditionValue
    NoSpecialCondition
    ClosedSpecified
    FailedOpenSpecified
End Enum

''' <summary>Used in HeatExchanger_Form.LoadHexData.vb.</summary>
Public Enum SpecWinOptimize
    DoNotOptimize
    CostReportOnly = 2 ' the OptimizeFlag values HeatExchanger_Form.ArrangeFormAndTubeData.vb stores: 0, 2 and 3
    AutomatedSize = 3
End Enum

''' <summary>Used in Workspace_Mod.SwitchPipeAndZoomFit.vb.</summary>
Public Enum SolverValveVars
    ValveClosed
    ValveLocked
End Enum

''' <summary>Used in Optimization_Mod.PipeCostsAndOptimizeDiscrete.vb.</summary>
Public Enum SolvePhaseEnum
    Undefined
    PenaltySolve
End Enum

''' <summary>Used in ExcelExportManager_Form.DetermineEndCell.vb.</summary>
Public Enum SolutionMethodOptions
    SolutionMethodMethodOfBoundedIncrement
    SolutionMethodMethodOfCharacteristics
    SolutionMethodRectangularGrid
End Enum

''' <summary>Used in Junction_Mod.CostInfoAndEventText.vb.</summary>
Public Enum SlurrydiaFlowEnum
    SlurrydiaFlowSlurry
    SlurrydiaFlowSolid
    SlurrydiaFlowLiquid
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum SlurryDerateMethodEnumB
    SlurryDerateMethodCompressImpeller
End Enum

''' <summary>Used in Junction_Mod.CommonDataTransfer.vb.</summary>
Public Enum ShowNumberEnums
    shownumNone
    shownumNumOn
    shownumNameOn
End Enum

''' <summary>Used in Scenario.UpdateScenario.vb.</summary>
''' Compared with FileIO_Mod.SaveStatus, so the numbers are those of FileIO_Mod.SaveStateEnum.
Public Enum SaveState
    SaveInProgress = 20 ' the last step before Complete
    SaveRequested = 2 ' Started
End Enum

''' <summary>Used in ExcelExportManager_Form.RowCountsAndOptions.vb.</summary>
Public Enum SOLUTION_METHODS
    RENVEVIA_CLASSIC
    RENVEVIA_ONCE_THROUGH
    RENVEVIA_FULLY_IMPLICIT
End Enum

''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
Public Enum RoughnessCorrelationEnum
    PlasticPipeData
    App_XVII_NoRoughnessData
    Abs_Roughness_none
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum ReliefValveTypeConstants
    Internal = 1 ' the relief valve's ValveType: 1 internal, 2 at exit, 3 inline exit (ReliefValve.FillJctTypeMDGrid.vb:160-165, ReliefValve.JctTypeBuildAndPopUp.vb:497-509)
    [Exit] = 2
    InlineExit = 3
End Enum

''' <summary>Used in PumpSuggestForm.InternetDataAndSourceOptions.vb.</summary>
Public Enum PumpContributedEnum
    SuggestPump
    PumpInUnits
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum PumpCategoryTypes
    Coupled
    PATSystem
    Not_Assigned
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum PressureJctEvents
    JctFirstEvent
    JctSecondEvent
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum PressJctDepValuesEnum
    PressJctAbsoluteValues
    PressJctCustomIntervalValues
End Enum

''' <summary>Used in ComponentData.APIInputParameterData.vb.</summary>
Public Enum PositiveDisplacementFlowrateTypeEnum
    FromSpeed
    FromSpeedAndPreset
End Enum

''' <summary>Used in Branch_Form.LoadBranchData.vb.</summary>
Public Enum PipeOptFlagEnum
    usNoSzCstRpt
    usOnlyCstRpt = 2 ' the OptimizeFlag values Branch_Form.ArrangeFormAndUnloadData.vb stores: 0, 2 and 3
    usSzAndCstRpt = 3
End Enum

''' <summary>Used in Start_Form.vb.</summary>
Public Enum PhysicalPropertiesEnum
    paramGroupPressure
    paramGroupTemperature
    paramGroupCost
End Enum

''' <summary>Used in Pipe_Form.ElevGridKeyDownAndLoad.vb.</summary>
Public Enum ParameterSpecifier
    Length
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum ParameterConstants
    InitialTankLevel
    InitialTankPressure
    AllParameters
End Enum

''' <summary>Used in GraphData_Form.GraphParamsLoad.vb.</summary>
Public Enum PORAORTypeEnum
    PORAORperff50 = 1 ' the graph's PORAOR flags: POR 1, AOR 2, both 3 (GraphData_Form.GraphParamsSave.vb:214-229)
    PORAORperff75 = 2
    PORAORBoth = 3
End Enum

''' <summary>Used in Output_Mod.OutputParameterLists.vb.</summary>
Public Enum OutputStatus
    noDisplay
    ForcedDisplay
End Enum

''' <summary>Used in Start_Form.vb.</summary>
Public Enum OutputPipeParamEnum
    pipeID_number
    pipeParam_Name
    pipeParam_LinearKFactor
End Enum

''' <summary>Used in Start_Form.vb.</summary>
Public Enum OutputJctParamEnum
    juncParam_UniqueID
    juncParam_Number
    juncParam_Component_Type
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum OptimizeOptionEnum
    DoNotOptimize
    IncludeCostOnly = 2 ' the OptimizeFlag values ReliefValve_Form.ArrangeAndLossMultipliers.vb stores: 0, 2 and 3
    DesignAndCost = 3
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum OptimizeFlags
    NoOptimization
    OptimizeReportOnly = 2 ' the OptimizeFlag values ControlValve_Form.TransientGraphAndUnload.vb stores: 0, 2 and 3
    IncludeInOptimize = 3
End Enum

''' <summary>Used in Optimization_Mod.RangeSetsJctListsAndGA.vb.</summary>
Public Enum OptimizationMethodEnumeration
    GLOBAL_GA
    GLOBAL_CPSO
    GLOBAL_CGA
End Enum

''' <summary>Used in Venturi_Form.ComAliasAndArrangeForm.vb.</summary>
Public Enum OptimizationEnum
    OptimizeNone
    OptimizeCost
    OptimizeAll
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.PipeListAndSelection.vb, SolveMod.LegPressuresAndModelStatus.vb, TransientOutputFile.MaxMinAndParameterChecks.vb.</summary>
Public Enum ObjectTypeEnum
    PipeType
    ObjTypeTank = 2 ' junction types (NumberOfComponentTypes index / compared with .JctType)
    otJctPump = 17
End Enum

''' <summary>Used in Units_Mod.vb.</summary>
Public Enum ObjectStatusEnum
    ' Compared with the unit data's FamilyStatus and UnitType().Status (Units_Mod.vb:233, 514,
    ' 518), which hold Units_Mod.UnitEnumsAndCustomCSV.vb's unitstatusEnum.
    statusActive = unitstatusEnum.unitstatusActive
End Enum

''' <summary>Used in JunctionCommon.InitializeAndAddPipe.vb, JunctionCommon.CdASolverAndCostInfo.vb, ModelData_Mod.FillMDGSC.vb and 2 more.</summary>
Public Enum NumberAndName
    Number_Only
    Name_Only
    Display_Both
End Enum

''' <summary>Used in DesignAlertMgr_Form.ObjectListAndAlertFiles.vb.</summary>
Public Enum MsgErrType
    MsgError
End Enum

''' <summary>Used in Valve_Form.TransientAndCostOptions.vb.</summary>
Public Enum LossMethodType
    LossMethodType_3K_user = 11 ' the valve's user 3-K, darby3KLossTypeValveEnum.darby3KLossTypeValveUser (0 is the 45-degree angle valve)
End Enum

''' <summary>Used in Optimization_Mod.UpdateObjectiveAndVariables.vb.</summary>
Public Enum LayerType
    insulation_
End Enum

''' <summary>Used in HeatExchanger_Form.ArrangeFormAndTubeData.vb, Junction_Mod.EquationImageAndFinalXfer.vb.</summary>
Public Enum JunctionTypesEnum
    jcttyp_Valve = 8 ' junction types (JunctionTypeEnum.VALVE, HEAT_EXCH)
    jcHeatExchanger = 15
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum JunctionReliefValveType
    jctPilotActuatedReliefValve
    jctDirectActingReliefValve
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum JunctionFlowTypeEnum
    Mass
    Volume
End Enum

''' <summary>Used in SOLVMOD2.CvKvFromK.vb.</summary>
Public Enum JctreliefvalveEnum
    outletopenreliefvalve = 2 ' the two exit types (ReliefValve.FillJctTypeMDGrid.vb:160-165): at exit, open;
    outletvalvevalve = 3 ' inline exit, with its back pressure and two pipes (SolveMod.ValveSumOutputVars.vb:955)
End Enum

''' <summary>Used in Bend_Form.LoadElbowData.vb.</summary>
Public Enum JctmodelSpecsCompute
    JctModelSpecsIgnore
    JctModelOptimizeReport = 2 ' the OptimizeFlag values Bend_Form.CommonJunctionFormInterface.vb stores: 0, 2 and 3
    JctModelOptimizeSolutionMode = 3
End Enum

''' <summary>Used in Output_Mod.OutputParameterLists.vb, SelectSpecial_Form.vb.</summary>
Public Enum JctOutputParamID
    Volume = 71 ' Guessed: no code shows these (they were 0-2, the junction table's pressures); past its 1-70
    IncompVolume
    CumulativeCondensate
End Enum

''' <summary>Used in SOLVMOD2.SolverOnlyArraysSetup.vb.</summary>
Public Enum JctModel
    Branch_90Deg
    Stub
    Tfitting
End Enum

''' <summary>Used in SOLVMOD2.TransientTankUpdate.vb.</summary>
Public Enum JctDeclarations
    TankJunc = 2 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in ControlValve.JctTypeGridAndFullyOpenK.vb.</summary>
Public Enum JCTSPCDEF
    jscClosed
    jscFullyOpen
    jscAlwaysControl
End Enum

''' <summary>Used in Pipe_Form.UnitsSizesAndLossLists.vb, Pipe_Form.FillingDrainingAndFittings.vb.</summary>
Public Enum InterfaceLocationType
    Quality
    Length
    Volume
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum InsulationLayerLocation
    FirstLayerIsInternal
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum IncludeInCostConstants
    DoNotInclude = ObjOptimizeFlagEnum.objoptimizeFlag_DoNotInclude
    IncludeInTotalCost = ObjOptimizeFlagEnum.objoptimizeFlag_IncludeAll
    CostReportOnly = ObjOptimizeFlagEnum.objoptimizeFlag_CostReportOnly
End Enum

''' <summary>Used in ComponentData.APIInputParameterData.vb.</summary>
Public Enum HTResistanceIndexEnum
    idxGround
    idxInnerPipe
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum GeneralCurveFitType
    Equation
End Enum

''' <summary>Used in CheckValve_Form.LoadCheckValveData.vb, DBManage_Material_Form.SetDefaultsAndDataSetLists.vb.</summary>
Public Enum FormTypeEnum
    eForm_CheckValve = 10 ' junction type JunctionTypeEnum.CHECK_VALVE, as LoadJctsIntoCombo expects
    FORM_CXTC
End Enum

''' <summary>Used in AS_Fluid_GasUC.TransferFluidData.vb.</summary>
Public Enum FluidIndexType
    IndividualFluid
    MixtureFluid
    MixtureFraction
End Enum

''' <summary>Used in Pipe_Form.ButtonsAndFrictionCombos.vb.</summary>
Public Enum FlowParameterTypes
    MassFlowRate
    VolumetricFlowRate
    Velocity
End Enum

''' <summary>Used in SolveMod.PumpTransientData.vb.</summary>
Public Enum DummyCompSolutionStatusFlag
    HasSolution
    SolutionClosedClosedPressureControl
    SolutionCloseCheckValve
End Enum

''' <summary>Used in AS_SolutionMethodUC.ButtonAndRelaxationEvents.vb, AS_SolutionMethodUC.AdvancedParamsGrid.vb.</summary>
Public Enum DialogType
    YesNo
End Enum

''' <summary>Used in CommonNumbers.vb.</summary>
Public Enum DecAlignEnum
    decFormat
    decInteger
End Enum

''' <summary>Used in ReliefValve_Cls.vb.</summary>
Public Enum CurveSpCondEnum
    CurveSpCondClosed
    CurveSpCondOpen
End Enum

''' <summary>Used in Valve.vb.</summary>
Public Enum CurveFitmodeEnum
    CurveFitConstantsMode
    CurveFitError
    CurveFitCurve
End Enum

''' <summary>Used in SOLVMOD2.MachAndMarchFlowCalcs.vb, compared with Fluid.ViscosityCurveFitType: the fit codes of Fluid.vb, -3 polynomial and 2 x-y table (raw data, where viscosity is data column 2 and specific heat 3, as CP_Arrow reads).</summary>
Public Enum CurveFitEquationType
    Eml_Eqn = -3
    LogLog = 2
End Enum

''' <summary>Used in SizingCostDatabase_UC.UnitChanges.vb.</summary>
Public Enum CtrlObjectType
    ControlHydPUMPTYPE
    ControlHydFCV
    ControlHydTANK
End Enum

''' <summary>Used in MDI_Form.ModeProperties.vb.</summary>
Public Enum CostlevelEnum
    CostNoCost
    CostCostAnsPumpEnergy
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum CopyType
    CopyEverythingNoSizes
    CopySomethingElseNameID
End Enum

''' <summary>Used in TransferPipeLayout_Form.PlaceJunction.vb.</summary>
Public Enum ControlValveTypesEnum
    FlowControlValve
    PressureSustainingValve
    PressureReducingValve
End Enum

''' <summary>Used in ControlValve.SolverDataSetup.vb, ControlValve.EventPropertiesAndLossFactor.vb, ControlValve.ModelFileRead.vb and 17 more.</summary>
Public Enum ControlType
    Head
    Pressure
    PressureDrop
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum CheckFailCondition
    FailAtClosed
    FailAtOpen
    FailAtScheduled
End Enum

''' <summary>Used in CheckValve.ChangeParamsAndLossFactors.vb, CheckValve.JctTypeDataParsing.vb, CheckValve.vb and 10 more.</summary>
Public Enum losstypeEnum
    ' Each junction's LossType codes, as its own code writes and shows them (lossModelEnum's numbers):
    ' 0 Cv, 1 K, 2 K variable, 3 resistance curve, 5 Cv variable, 7 Kv, 8 Kv variable, 12 CdA, 14
    ' inline Cd; tees 0 post-loss, 1 detailed, 2 simple (TeeWye.vb:220-229). Heat exchanger
    ' (HeatExchanger.FillJctTypeMDGrid.vb:41-52, HeatExchanger.FillJctTypeGrid.vb:46-62): 1 K, 2 and 3 the curves that read raw data. Check
    ' valve (CheckValve.ModelDataGridFill.vb:69-85): 0 Cv, 7 Kv, 1 K, 2, 3. Valve (Valve.CopyJctTypeDataFromGrid.vb:243-252, SolveMod.TransientUpdate.vb):
    ' 0 Cv, 1 K, 7 Kv; the change-parameter rows (ValveInstance.vb, ComponentData.APIInputParameterData.vb) pair the two
    ' with xT and percent open (0, 7), the third takes a zero value (K, 1). Relief valve
    ' (ReliefValve.FillJctTypeMDGrid.vb:29-52, ReliefValve.JctTypeBuildAndPopUp.vb:599, ReliefValve.CopyAndPropertyChecks.vb:444): 0, 7, 1, 5 and 8 with xT, 12 Cd with area;
    ' the two variable ones (5, 8) stand in one case, which is which is not shown. Solver
    ' (SOLVMOD2.CvKvFromK.vb): the user's value is returned as a Cv, a Kv converted, 5 and 8 the tables.
    ' Orifice (Orifice_Form.TransferAndUnloadOrificeData.vb:114-121): 0 Cd, 1 K, 3 curve, 14 inline Cd. Members no code
    ' shows keep their guessed numbers.
    UserSpecLoss = 2
    HeadLoss = 3
    udefConstantLossEnum = 0
    udefKvEquationEnum = 7
    udefConstantKEnum = 1
    udefCurveFitFofThetaEnum = 2
    udefCurveFitFofXposnEnum = 3
    hlkCdA = 18 ' Guessed: no code shows it; off 7, a valve's Kv
    xTcurve = 8 ' Guessed
    LossValue = 1
    LossCoeff = 2
    MassFlowRate = 3
    HeatExchLossCoeffRatedFlowCols = 12 ' Guessed
    HeatExchLossCoeffVsFlow = 13 ' Guessed
    ZeroLoss = 14 ' Guessed
    ROWELink = 15 ' Guessed
    lossCoefficient = 0
    lossFanno = 1
    lossCrane = 7
    FannoFlowGivenCd = 19 ' Guessed
    UserGiven = 20 ' Guessed
    intDetailed = 1
    intSimple = 2
    losstypeCV_OR_KV = 7
    losstypeNUMBER_OF_VELOCITY_HEADS = 0
    losstypeCV_POINTS_FROM_TABLE = 5
    losstypeKV_POINTS_FROM_TABLE = 8
    lossCv = 0
    lossK = 1
    lossKv = 7
    LossValueCv = 0
    LossValueXt = 8
    LossValueKv = 7
    LossValueCvXt = 5
    LossValueK = 1
    LossValueF = 12
    lossKLUnits = 1
    lossCvUnits = 0
    lossKvUnits = 7
    lossCdA = 39 ' Guessed
    lossEnumCd = 0
    lossEnumCdInlineClose = 14
    lossEnumKConstantUser = 1
    lossEnumKConstantCalc = 43 ' Guessed
    lossEnumResistanceCurve = 3
    lsValveCurve = 0
    lsCdA = 1
    lsValveOpenSpec = 7
    lsDimRatio = 48 ' Guessed
End Enum

''' <summary>Used in ControlValve.vb, JunctionCommon.InitialSolverData.vb, Valve_Cls.vb.</summary>
Public Enum ValveLossTypeEnum
    ValveLossCV = 0 ' the control valve's LossType: 0 Cv, 1 K, 7 Kv (ControlValve.JctTypeGridAndFullyOpenK.vb:105-123)
    ValveLossK = 1
    valveLossTypeCv = 0 ' the valve's: 0 Cv, 7 Kv (Valve.CopyJctTypeDataFromGrid.vb:243-252), 10 equivalent length (Valve.vb:72)
    valveLossTypeKv = 7
    valveLossTypeEquivLength = 10
    valveLossTypeCvCurveFit = 5 ' the Cv polynomial (lossModelEnum.lossModelCvPolynomial)
    valveLossTypeSystemHead = 6 ' Guessed
    LossTypeBaseAreaRatio = 18 ' Guessed: no code shows it; off 7, the Kv
End Enum

''' <summary>Used in SOLVMOD2.PipePropsAndMixingKFactors.vb, SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb.</summary>
Public Enum ChempakPropertyEnum
    ChempakGasConstantPT
    CPPropertyCp
    CPPropertyZ
    CPPropertyGamma
    CPPropertyViscosity
    CPPropertyConductivity
    CPPropertyDensity
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum transientSpecialConditionEnum
    condInputHGLAndResistance
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum temperatureEnthalpyTypeEnum
    TEMPENTH_ABSOL
    TEMPENTH_RELATIVE
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum specwinFieldEnum
    None
End Enum

''' <summary>Used in Pipe_Cls.FillEditGrid.vb.</summary>
Public Enum sopSTATUSEnum
    sopSTATUSNone
    sopSTATUSClosed
End Enum

''' <summary>Used in ChangeUnits_Form.vb.</summary>
Public Enum solutionstatusType
    solutionGood
End Enum

''' <summary>Used in ScenarioManager.FileReading.vb.</summary>
Public Enum scenarioWSLabelStyle
    scenarioWSLabelStyleCompName
    scenarioWSLabelStyleCompNum
End Enum

''' <summary>Used in Pump_Form.TransientGridAndGraphEvents.vb.</summary>
Public Enum pudCustomDisplayUnitTypeEnum
    pudCustomRateOfFlow
    pudCustomMassFlowRate
End Enum

''' <summary>Used in Pipe_Cls.SolverSetupAndPipeArea.vb, RefProp.vb.</summary>
Public Enum propEnum
    VariableProps_All
    VariableProps_VISCOSITY
End Enum

''' <summary>Used in TransientOutputFile.OutputOrderAndRecordIO.vb.</summary>
Public Enum projectFluidEnum
    projectFluidRP = 2 ' FileFluidSource (FluidType) as the file's reader takes it: 2 one record per fluid ID, 6 three (TransientOutputFile.ReadParamOrderAndDesc.vb:290-307)
    projectFluidCP = 6
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum pipeConductivityIntEnum
    UserSpecified
End Enum

''' <summary>Used in Pump_Form.PumpModelTabAndInertia.vb.</summary>
Public Enum pdUnitTypeEnum
    tpmUnitTypeMassFlow
    tpmUnitTypeVolumetric
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum orificeRemoteLocationEnum
    DOWNSTREAM
End Enum

''' <summary>Used in Optimization_Mod.SetAndCheckJctCosts.vb.</summary>
Public Enum optoptlevelEnum
    OptItemNoOptimize
    OptItemPostAnalysis
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum optTurbulentConvectionEnum
    pipeTurbulentDittusBoelter
    pipeTurbulentGnielinski
End Enum

''' <summary>Used in Optimization_Mod.SetAndCheckJctCosts.vb.</summary>
Public Enum optEnergyCostSourceEnum
    EnergyCostSourceSpecified
    EnergyCostSourceDB
End Enum

''' <summary>Used in SOLVMOD2.SolverOnlyArraysSetup.vb, WorkspaceLayers_DisplayText_ObjSelections_UC.vb.</summary>
Public Enum ObjTypes
    objtypePipe
    objtypeJct
    Branch = 1 ' NumberOfComponentTypes is indexed by junction type (SolveMod.ViewResults.vb:329-331): BRANCH 1, PUMP 17 (the JctPump list)
    BranchPump = 17
End Enum

''' <summary>Used in Valve_Cls.vb.</summary>
Public Enum normalJctSpecialConditionEnum
    OpenValve = 2 ' SpecialCondition codes (SpecCondEnum): 0 none, 1 closed, 2 open; an open valve takes no loss (Valve_Cls.vb:209)
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum nomResistanceEnum
    nomRes_linear
    nomRes_radial
End Enum

''' <summary>Used in AssignedFlow.vb.</summary>
Public Enum nodeTypes
    nodeFlowKnown = 3 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType (reads JFlowKnown)
End Enum

''' <summary>Used in ModelData_Mod.FillMDPipeGrid.vb.</summary>
Public Enum nodeTypeEnum
    nttJunction
    nttPipe
End Enum

''' <summary>Used in SolveMod.GeneralDataAndWarnings.vb.</summary>
Public Enum multiscenOutputToggleEnum
    multiscenoutputtoggleRows
End Enum

''' <summary>Used in ModelData_Mod.FillMDPipeGrid.vb.</summary>
Public Enum jctDataTypeEnum
    jdtData
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum hydproperties
    BinghamPlastic
    herschelbulkley
End Enum

''' <summary>Used in SOLVMOD2.CompressibilityAndTemperature.vb.</summary>
Public Enum flagDirectionEnum
    flagDirection1
    flagDirection2
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrPipeJunctionRow
    fgrFirstDataRow = 1 ' GRD_PipeData: row 0 is the header, data from row 1
    fgrFixedRow = 0
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrPctTransientType
    fgrAbsoluteTransient
    fgrRelativeTransient
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum enumGammaAccuracy
    GAMMA_QUICK
End Enum

''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
Public Enum effDeratingTypeEnum
    effDeratingEffSameAsHead
    effDeratingUserSpecified
End Enum

''' <summary>Used in OptionsUnitItems_UC.vb.</summary>
Public Enum eUnitSource
    compiledUnit
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum ePopup
    fgrPressurePipeCell
    fgrPopupOpen
End Enum

''' <summary>Used in Pipe_Cls.TempMDSettings.vb.</summary>
Public Enum ePipeDataType
    PIPE_LEVELS
    PIPE_FLANGE_NOMS
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum eJctSidePtrs
    Upstream
    Downstream
End Enum

''' <summary>Used in HeatExchanger_Form.MaterialSizeAndFriction.vb.</summary>
Public Enum eFlowType
    MassFlow
End Enum

''' <summary>Used in Dialog_Mod.vb.</summary>
Public Enum eDBSheetFields
    eJctType
    eNumCustomDBSheets
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum eComponent
    Pump
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum eClosedVlvTypeEnum
    _ClosedUserSpecified
    _ClosedNeverFail
End Enum

''' <summary>Used in Optimization_Mod.SetAndCheckJctCosts.vb.</summary>
Public Enum costdbRefersToEnum
    RefersToSystem
    RefersToJunction
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum concentrationTypeEnum
    CONCENTRATION_ABSOL
    CONCENTRATION_RELATIVE
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum complevelEnum
    complevelModerate
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum checkvalveOpenClosedEnum
    checkvalveClosed = 1 ' the check valve's ValveState: 0 open, 1 closed (SolveMod.SpecialJctStatus.vb:744-746 closes 0 to 1), as CheckValveStateEnum
    checkvalveOpen = 0
End Enum

''' <summary>Used in Pipe_Mod.vb.</summary>
Public Enum addlosscatnameTypeEnum
    addlosscatname_Normal
End Enum

''' <summary>Used in SolveMod.HexDesignAlerts.vb.</summary>
Public Enum _DisplayUnitTypeEnum
    Time = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum WindowTypeEnum
    ' The window numbers of PrimaryWindowEnum, which IsAtleastOneShown's callers pass: 3 from the
    ' Output window (SolveMod.JctResults.vb), 2 from the Model Data window (ModelData_Mod.PipeElevationsAndJctGrid.vb).
    etvOutputEnum = 3
    etvModelDataEnum = 2
End Enum

''' <summary>Used in Pump_Form.PumpConfigAndButtons.vb.</summary>
Public Enum VariablePropertyEnum
    VariableProperty_None
    VariableProperty_FluidCurve
End Enum

''' <summary>Used in ComponentData.SystemPropertiesStructure.vb, ComponentData.SystemPropertyParameters.vb, Pump_Form.PumpModelTabAndInertia.vb.</summary>
Public Enum VariableProperties
    tpgVariablePropertyDensity = 1 ' SystemData.VariableProperties 1: density from the upstream pipe (Pump_Form.FourQuadrantAndStartup.vb:157)
End Enum

''' <summary>Used in ReliefValve.RateAndDataConsistency.vb.</summary>
Public Enum ValveOpeningCs
    ValveOpening_Lift
    ValveOpening_User
End Enum

''' <summary>Used in Scenario.vb.</summary>
Public Enum ValveLossEnum
    Loss_by_Add_Loss
    Loss_by_Coeff
End Enum

''' <summary>Used in Graphics.SelectedJunctionVRValues.vb.</summary>
Public Enum VRSourceEnum
    paramSourceJctParams
End Enum

''' <summary>Used in AFTGraphFunctions.GraphMainAndAxesTitles.vb, CurveFit_Form.ShowFluidPropertyData.vb, GSCVariable.vb and 1 more.</summary>
Public Enum UnitFamilyIndex
    Pressure = 6 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum TransientEvents
    MultiConditionEvent
End Enum

''' <summary>Used in ValveData.vb.</summary>
Public Enum TransientEventOperator
    OperatorNone
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum TransientDataConstants
    valveopen
    valveclosed
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum TransientConditionConstants
    None
    Ignore
End Enum

''' <summary>Used in CommonControls.ControlLockingAndSelections.vb.</summary>
Public Enum TextStyleSettings
    flexTextFlat = 0 ' = C1 stand-in TextStyleSettings
    flexTextInsetLight = 3
End Enum

''' <summary>Used in HeatExchanger_Calc.vb.</summary>
Public Enum TemperatureUnitsEnum
    Deg_R
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum StagnationFlag
    Stagnation
    [Static]
End Enum

''' <summary>Used in EPANetFile.Export.vb.</summary>
Public Enum SprayLossTypeSetting
    CoefficientInput
    DesignValueInput
End Enum

''' <summary>Used in AssignedFlow_Form.LoadFlowData.vb.</summary>
Public Enum SpecificJctTypeEnum
    Transient_Flow_Jct = 3 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType (assigned flow form)
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum SolutionMethodStyle
    flModifiedLumped = 6 ' the lumped method run first in the user's method's place (SolveMod.IterativeSolver.vb:42)
End Enum

''' <summary>Used in MDI_Form.OptionsAndViewMenus.vb.</summary>
Public Enum SnapToEnum
    OFF
    [ON]
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum ShowPipeOnWsp
    HideBasic = 0 ' ShowOnWorkspace: 0 not shown, 5 shown (Pipe_Cls.FillMDGrid.vb:514-518)
    ShowBasic = 5
End Enum

''' <summary>Used in Optimization_Mod.DBSourcesAndValidity.vb.</summary>
Public Enum ShowInOutputEnum
    ShowBasic
End Enum

''' <summary>Used in DesignAlertMgr_Form.AlertObjectSelection.vb.</summary>
Public Enum SelectSpecialObjType
    ' Numbers are SelectSpecial_Form.AllowOnlyObjType codes: 2 pipes only, 1 junctions only.
    selectPipeSelection = 2
    selectNodeSelection = 1
End Enum

''' <summary>Used in JunctionCommon.JctLabelAndImage.vb.</summary>
Public Enum ScenarioComparisonType
    CompareToClosestAncestor
End Enum

''' <summary>Used in UserOptions_Form.PageSelectAndDefaults.vb.</summary>
Public Enum SCADAFileTimeType
    eSCADA_LastPeriod
End Enum

''' <summary>Used in DBCreate_Cost_Form.CostSearchAndSaveFile.vb.</summary>
Public Enum RefersToTypeEnum
    toPipeMatlSpec = 2 ' a cost group's RefersToType: 1 junction, 2 pipe material (CostMgr.vb:1170-1198)
    toJunction = 1
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum RawDataSet_Enum
    RawDataYValue1
    RawDataYValue2
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum RENVEVIA_ProductCode
    RENVEVIA_Estimator
    RENVEVIA_Arrow
End Enum

''' <summary>Used in Graphics.VRSettingsAndTwipConversion.vb.</summary>
Public Enum RENVEVIAGraphImage
    NumPressureImage
End Enum

''' <summary>Used in Pump_Form.GridKeysAndRecipCompressor.vb.</summary>
Public Enum RENVEVIAEventTransientControlEnums
    TimeOnly
    ControlledPump
End Enum

''' <summary>Used in Pump.FillJctTypeMDGrid.vb.</summary>
Public Enum PumpTransientDataIndex
    pttdcSpeed
    pttdcSuppliedPower
End Enum

''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb.</summary>
Public Enum PumpPressureTypeEnum
    CONSTANT
    QUADRATIC
End Enum

''' <summary>Used in PumpSuggestForm.InternetDataAndSourceOptions.vb, Solver3.vb.</summary>
Public Enum PumpPowerType
    PercentEff
    typePumpPowerFixedEfficiency
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum PumpModeEnum
    langModeFlowHead
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum PumpCurveFittingTypeEnum
    PumpCurveFittingTypeEquation
    PumpCurveFittingTypeRaw
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum PumpControlStateEnum
    langCtrlInitial
End Enum

''' <summary>Used in SOLVMOD2.ChempakSetupAndOrificeArea.vb.</summary>
Public Enum PumpControl
    langCtrlMassFlow
End Enum

''' <summary>Used in CurveFit_Form.NonNewtonianAndInsulation.vb.</summary>
Public Enum PropertyTypeEnum
    iInsulationPropertyConductivity
End Enum

''' <summary>Used in Valve.FillJctTypePopUp.vb.</summary>
Public Enum PropStatusEnum
    DefStatOK
    defstatinvalid
End Enum

''' <summary>Used in SolveMod.TextOnlyVarsAndSolverSetup.vb, compared with Fluid.FluidType, where 2 and 3 are the Chempak fluid types (Fluid.ParseData: 2 To 3 premix and parametric).</summary>
Public Enum ProgType
    ChilledWater = 2
    Glycol = 3
End Enum

''' <summary>Used in GraphData_Form.GenerateGraphInstructions.vb.</summary>
Public Enum ProfilePathTypeEnum
    Dynamic
    Fixed
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum PrimitiveValveTypeEnum
    ValveTypeVacuumBreaker
End Enum

''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
Public Enum PressureUnitsTypeEnum
    PressureEnergy = 6
    PressureBase = 6
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum PipeLinkTypeEnum
    PipeLinkTypeNoLink
End Enum

''' <summary>Used in Valve_Form.LoadValveData.vb.</summary>
Public Enum PipeExitType
    exitPressure = -1 ' an exit valve stores ExitType -1 (Valve_Form.TransferValveData.vb; Valve.FillJctTypeMDGrid.vb shows -1 as "Yes")
End Enum

''' <summary>Used in Common_Mod.vb, MDI_Form.CommandClick.vb.</summary>
Public Enum PathNames
    pathErrorLogs
End Enum

''' <summary>Used in CheckValveForceBalance_Form.CvThetaGraph.vb.</summary>
Public Enum ParameterUnitsEnum
    U_Angle = 37 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in Workspace_Layers_PipeJunction_UC.SettingsLoadSave.vb.</summary>
Public Enum ParameterFamilies
    Length
End Enum

''' <summary>Used in AS_Fluid_GasUC.TransferFluidData.vb.</summary>
Public Enum ParameterCodeEnum
    Temperature = 7 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SolveMod.PipeOptAndJctTransientOutput.vb, SolveMod.IsolatedRunsAndPumpStations.vb.</summary>
Public Enum ParamUnitType
    Temperature = 7 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SizingCostDatabase_UC.LoadAndIconImages.vb.</summary>
Public Enum PanelTypeEnum
    costDB
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum PORSourceTypes
    Not_Defined = -1 ' PORSourceType -1 "Not Specified" (Pump.FillJctTypeMDGrid.vb:703-704)
End Enum

''' <summary>Used in Output_Mod.OutputParameterLists.vb, Pipe_Cls.UpdateLabel.vb.</summary>
Public Enum OutputParamID
    OutPipeFluidVelocity
    OutPipeMassFlow
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum OrderMedium
    TimeValue
End Enum

''' <summary>Used in SolveMod.OptDebugAndArchiveRead.vb.</summary>
Public Enum OptCtrlEnum
    IndexOptDebug = Optimization_Mod.DOTCtrlEnum.DOTCtrlOPTDEBUG ' DOTCtrlData(19), "Print Text Debug File" (Optimization_Mod.OptInfoAndDependentJcts.vb)
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum OpTypeEnum
    OpMinEL = 3 ' GoalOperator: >= 1, = 2, <= 3 (AS_GSCGoalsUC.SetupAndTransferData.vb:333-342): EL is <=, GT is >=
    OpMaxGT = 1
End Enum

''' <summary>Used in Start_Form.vb.</summary>
''' NumberOfComponentTypes is indexed by junction type number (JunctionTypeEnum), up to RuptureDisk (46), and by
''' the valve summary's objtypeSSValvHeadLoss, objtypePrincipalFlowCV and objtypeSSValvOrifice (95 to 97).
Public Enum NumComponentsEnum
    NumComponentTypes = 98
End Enum

''' <summary>Used in CurveFit_Form.AcceptButton.vb.</summary>
Public Enum NonRadialCompFlowTypeEnum
    FLOWTYPE_CorrectedFlow
    FLOWTYPE_NonDimensionalFlow
End Enum

''' <summary>Used in AS_Fluid_GasUC.TransferFluidData.vb.</summary>
Public Enum MixtureFractionUnits
    MixtureMassFraction = 1 ' SystemData.FractionUnitsType: ConcentrationBasisEnum, 1 mass, 2 mole
    MixtureMoleFraction = 2
End Enum

''' <summary>Used in EPANetFile.Export.vb.</summary>
Public Enum LiquidSurfTypeSetting
    Absolute
End Enum

''' <summary>Used in SOLVMOD2.ExpansibilityAndDataTypes.vb.</summary>
Public Enum LegChokeStatusEnum
    legChokeStatusUpstreamChoked
End Enum

''' <summary>Used in HeatExchanger_Form.ArrangeFormAndTubeData.vb.</summary>
Public Enum JunctionCopyType
    jccomplete
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum JctSolutionStatusEnum
    jctsolutionstatusError = 8 ' the lowest closed-side SolutionStatus: the solver writes 0, 8, 9 and 10 (SolveMod.LegStatusAndTempRange.vb, SolveMod.LegPressuresAndModelStatus.vb) and InOutJctPress/InOutJctTemp flag 8, 9 and 10 as no solution (SolveMod.InOutJctPressAndTemp.vb); as SolutionStatusEnum.JctIsBad
    jctsolutionstatusNotSolved = 1 ' its generated number, kept: 1 followed 0 before jctsolutionstatusError took 8
End Enum

''' <summary>Used in SolveMod.FluidOutputVars.vb.</summary>
Public Enum JctOutputTypeEnum
    JctOutputType_ConcentrationMassBased
    JctOutputType_ConcentrationMoleBased
End Enum

''' <summary>Used in SOLVMOD2.CvKvFromK.vb.</summary>
Public Enum JctModelStatusEnum
    JctValveTypeTable
    JctControlValveClosed
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JctLossCurvesEnum
    LinearLoss
    NonlinearLoss
End Enum

''' <summary>Used in Workspace_Form.SplitPipeAndObjectClicks.vb.</summary>
Public Enum JctIONumEnum
    cJctElevationOut
    cJctElevationIn
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JReliefValveRemoteTypeEnum
    RemoteIsInlet
    RemoteIsOutlet
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum JReliefValvePressureTypeEnum
    Pressure_Head
    Pressure
End Enum

''' <summary>Used in Optimization_Mod.UpdateObjectiveAndVariables.vb.</summary>
Public Enum ImpellerType
    ImpellerRatio
    ImpellerSize
End Enum

''' <summary>Used in Pipe_Form.ButtonsAndFrictionCombos.vb.</summary>
Public Enum HTResistanceNameEnum
    buriedPipe_Soil
End Enum

''' <summary>Used in SolveMod.HeatTransferCoefficients.vb.</summary>
Public Enum HTConductivitySourceTypeEnum
    UseConstantValue
End Enum

''' <summary>Used in OutputControl_Form.ControlFormatAndSelectButtons.vb.</summary>
Public Enum GuidesDBSections
    OutputPreferences
End Enum

''' <summary>Used in AFTGraphFunctions.SinglePumpCurves.vb.</summary>
Public Enum GraphDetachments
    PumpStation
End Enum

''' <summary>Used in Output_Form.ExcelExportMenuWording.vb.</summary>
Public Enum GoalObjTypes
    GroupSumObj
    GroupMaxMinObj
End Enum

''' <summary>Used in SolveMod.GeneralGSCVariables.vb.</summary>
Public Enum GSCJunctParamTypeEnum
    gscJunctionPressure
End Enum

''' <summary>Used in MDI_Form.AutoSaveAndSpecialConditions.vb.</summary>
Public Enum FromOrToEnum
    toEdit
End Enum

''' <summary>Used in AS_ToleranceUC.vb, Bend_Form.CommonJunctionFormInterface.vb.</summary>
Public Enum FormStyleEnum
    IterationsStyle
    enumAFTFormStyleSpecial
End Enum

''' <summary>Used in TransientOutputFile.WriteParamOrderAndDesc.vb.</summary>
Public Enum FluidDataSource
    Library = 2 ' FileFluidSource (FluidType) as the file's reader takes it: 2 one record per fluid ID, 6 three (TransientOutputFile.ReadParamOrderAndDesc.vb:290-307)
    Refrigerants = 6
End Enum

''' <summary>Used in SOLVMOD2.OrificeKFactorAndJctDP.vb.</summary>
Public Enum FlowUnitType
    FlowVolumetric
    FlowMassRate
End Enum

''' <summary>Used in MDI_Form.OptionsAndViewMenus.vb.</summary>
Public Enum FlowSpecEnum
    MASS_FLOW
    VOLUME_FLOW
End Enum

''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
Public Enum FlowRateUnitsTypeEnum
    FlowRateVolumetric
    FlowRateMass
End Enum

''' <summary>Used in Optimization_Mod.UpdateObjectiveAndVariables.vb.</summary>
Public Enum FlowControlEnum
    FixedFlow
    ControlMethod
End Enum

''' <summary>Used in Scenario.DataAccessAndArchive.vb.</summary>
Public Enum FilePathFlag
    DemoFolder
    ModelsFolder
End Enum

''' <summary>Used in Orifice_Form.LoadOrificeData.vb.</summary>
Public Enum ExitTypeEnum
    ' Orifice.ExitType: -1 for an exit orifice and 0 in line, as Orifice_Form.TransferAndUnloadOrificeData.vb:160/181 store it
    ' and Orifice.vb and SOLVMOD2.KJctAndReliefValveCv.vb compare it.
    pressureExit = -1
End Enum

''' <summary>Used in AFTAPI.ScenarioCommandsAndModelXml.vb, ASME97Steam_Mod.PropertyCalculation.vb, ActionSet.vb and 21 more. Each member's name ends in its number.</summary>
Public Enum ErrorCode
    REFPROP_Fluid_Files_Not_Found_5 = 5
    REFPROP_Cannot_Be_Used_304 = 304
End Enum

''' <summary>Used in Pipe_Form.LoadHeatTransferData.vb.</summary>
Public Enum EnumAirWater
    iAir
    iWater
End Enum

''' <summary>Used in SolveMod.SolverLegSetup.vb.</summary>
Public Enum EndPointStateEnum
    Normal
End Enum

''' <summary>Used in DBManage_Material_Form.InsulationEditAndItemDelete.vb.</summary>
Public Enum EDataType
    Length
End Enum

''' <summary>Used in Encryption.vb.</summary>
''' Passed to CommonFiles.BuildFilePath as its root type: the program's own folder, then the
''' common application settings folder.
Public Enum EAppCompon
    SitePath_MS = 1
    LicensePath = 10
End Enum

''' <summary>Used in SolutionProgress_Form.vb.</summary>
Public Enum DifferenceMethodStyle
    DIFFERENCE_ABSOLUTE
End Enum

''' <summary>Used in HeatExchanger.ScenarioDataAndDefaults.vb.</summary>
Public Enum DeviceTypeEnum
    JunctionDeviceType
End Enum

''' <summary>Used in Orifice_Form.LoadOrificeData.vb.</summary>
Public Enum DefinedAreaEnum
    definedAreaUnitArea
    definedAreaUnitDiameter
End Enum

''' <summary>Used in VisualReportControl_Form.VisualOptionsAndColorEdit.vb.</summary>
Public Enum DbElementTypeEnum
    DBEleVRPref
End Enum

''' <summary>Used in Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum DatabasesEnum
    Core
    RefProp
End Enum

''' <summary>Used in Optimization_Mod.UpdateObjectiveAndVariables.vb.</summary>
Public Enum DOTMethodEnum
    DOTGA
End Enum

''' <summary>Used in VisualReportControl_Form.VisualOptionsAndColorEdit.vb.</summary>
Public Enum DBState
    nYes
    nNo
End Enum

''' <summary>Used in Scenario.SysPropsAndFileWrites.vb.</summary>
Public Enum DBDataTypesEnum
    FluidTypeCP
    FluidTypeOSM
End Enum

''' <summary>Used in SolveMod.PipeDesignAlerts.vb.</summary>
Public Enum CustomUnitsType
    Time = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SOLVMOD2.SonicAndValveCvFlow.vb.</summary>
Public Enum CurveFitTypeCP
    ' Fluid.SpecificHeatCurveFitType codes (curvefittypeEnums): -3 the fluid polynomial, 2 the raw
    ' data interpolation that Fluid.vb:1673 also reads from RawDataSet.
    POLY = -3
    BRANDING = 2
End Enum

''' <summary>Used in FileIO_Mod.ExcelExportValues.vb.</summary>
Public Enum CurrentPathTypeEnum
    ChempakFileLoc = 9 ' PathObj(9) = Chempak data path (FileIO_Mod.GlobalPathSetup.vb); FindPathToFile StartingIndex normally 1
    CurrentPath = 1
End Enum

''' <summary>Used in Spray.JctTypeDataParseAndBuild.vb.</summary>
Public Enum CurrencyParamNumbers
    kTimeTransient = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SolveMod.AppliedStandards.vb.</summary>
Public Enum CostTypeEnum
    TotalCost
End Enum

''' <summary>Used in AFTGraphFunctions.SinglePumpSystemCurve.vb.</summary>
Public Enum CopyWhat
    EverySolverProperty
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.PipeListAndSelection.vb.</summary>
Public Enum CopyObjectTypeEnum
    CopyObjectTypeDesignTypical
End Enum

''' <summary>Used in AFTGraphFunctions.vb.</summary>
Public Enum CopyMeFlags
    ciDerivedData
End Enum

''' <summary>Used in AFTGraphFunctions.SinglePumpSystemCurve.vb.</summary>
Public Enum ControlValveEnum
    CV_FULLY_OPEN
    CV_NEVER_FAIL
End Enum

''' <summary>Used in SolveMod.JctOutputVarsSpecial.vb.</summary>
Public Enum ControlModeEnum
    ctrlmodePRV
End Enum

''' <summary>Used in Pipe_Cls.ChangePipeParams.vb.</summary>
Public Enum ConductivityModelSourceTypes
    ctUserEntered
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum ConditionOperator
    Onset
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum CondApproxIndex
    pipeConduct = 1 ' material curve-fit index 1 = conductivity
End Enum

''' <summary>Used in Workspace_Mod.MergeModel.vb.</summary>
Public Enum CompTypes
    cJPUMP = 17 ' compared with .JctType, then reads .JPump: JunctionTypeEnum.PUMP
End Enum

''' <summary>Used in Spray_Form.ArrangeAndTransientGrids.vb.</summary>
Public Enum ColNo
    K_Value_Pipe = 3 ' GRD_PipeData: 0 pipe, 1 dir. (read-only), 2 K in, 3 K out (Spray_Form.TransferSprayData.vb); 4 = designer's fifth column
    DiameterPipe = 2
    PipeInletHeight = 4
End Enum

''' <summary>Used in SolveMod.UpdateFlowsAndPressures.vb.</summary>
Public Enum ChokeStatusEnum
    CheckValveForwardFlow
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum ChempakErrFlags
    UserTempBelowRange
    UserTempAboveRange
End Enum

''' <summary>Used in TransferPipeLayout_Form.PlaceJunction.vb.</summary>
Public Enum BaseTank_TankTypeEnum
    Infinite
    Round
End Enum

''' <summary>Used in TransferPipeLayout_Form.PlaceJunction.vb.</summary>
Public Enum BaseJunction_FlowTypeEnum
    FlowVolume
End Enum

''' <summary>Used in AreaChange.vb, Bend.vb, CheckValve.CopyAndPropertyChecks.vb and 30 more.</summary>
Public Enum BaseAreaType
    UserSpecified
    UserSpecifiedPerTube
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum BalanceToggle
    _True
End Enum

''' <summary>Used in AnalysisSetup_Form.SameAsParentAndSectionViews.vb.</summary>
Public Enum ApplicationNumber
    IPT
    CAV
End Enum

''' <summary>Used in ReliefValve_Cls.vb.</summary>
Public Enum AppTypeEnum
    AppTypeAFT
    AppTypeValidate
End Enum

''' <summary>Used in AnalysisSetup/PulsationData.vb, AnalysisSetup_Form.Initialization.vb, AnalysisSetup_Form.LoadCloseAndAccordionClicks.vb and 1 more.</summary>
Public Enum App
    DHTR
    RC
End Enum

''' <summary>Used in AS_EnvironmentalProperties_GasUC.vb, Output_Mod.SystemInfoAndOutputLayout.vb.</summary>
Public Enum AccelerationSourceEnum
    LinearAcceleration = 0 ' AccelerationSource: 0 gravitational, 1 rotational (AS_Fluid_GasUC.TransferFluidData.vb:291-294), as acceleration
    RotationalAcceleration = 1
    accel_gravitational = 0
    accel_rotational = 1
End Enum

''' <summary>Used in Tank_Form.LoadTankData.vb.</summary>
Public Enum AbsoluteTransientConstants
    AbsoluteValues
    RelativeValues
End Enum

''' <summary>Used in CommonStrings.vb.</summary>
Public Enum AFTLanguageEnum
    LANGUAGE_FRENCH
    LANGUAGE_GERMAN
End Enum

''' <summary>Used in Venturi_Form.TransferVenturiData.vb.</summary>
Public Enum AFTImageListIndexEnum
    iatButton_YellowCheckbox
    iatRedX
End Enum

''' <summary>Used in Graphics.GraphDataTextAndVRLabels.vb.</summary>
Public Enum AFTDiagramLayers
    VisualReport
End Enum

''' <summary>Used in Graphics.VRSettingsAndTwipConversion.vb.</summary>
Public Enum AFTAPINumbers
    AFTimpulse
    AFTpowerVB
End Enum

''' <summary>Used in Junction_Mod.EquationImageAndFinalXfer.vb, SolveMod.OptDebugAndArchiveRead.vb, SolveMod.AppliedStandards.vb and 2 more.</summary>
Public Enum modelstatusEnum
    Undefined
    intStatusOK
    ModelStatusNormal
    energized
    modelON
    modelPerfectlyTransparent
End Enum

''' <summary>Used in Bend_Form.ControlEventsAndValidation.vb, HeatExchanger.JctPropertiesOK.vb, Pipe_Cls.FillEditGrid.vb and 1 more.</summary>
Public Enum roughnessTypeEnum
    rtABSOLUTE = 0 ' the stored roughness codes, as Pipe_Cls.RoughnessTypeEnum (Pipe_Cls.RoughnessType.vb)
    rtRELATIVE = 1
    rtCHW = 3
    rtFF = 4
    rtFRICTIONLESS = 7
    rtASBESTOS = 5
    rtGLASS = 6
    rtCONSTANT_RESISTANCE = 10
    Roughness_Table = 3 ' Hazen-Williams: the fitting tables take the pipe's C where RoughnessType is 3 (Valve.CopyJctTypeDataFromGrid.vb, Valve.LossFactorAndMultipliers.vb)
    roughnessTypeADIP = 3
    UserEquivSandRough = 10
    UserFriction = 11
End Enum

''' <summary>Used in Optimization_Mod.CheckModelSetupNonCritical.vb, SolveMod.TransientUpdate.vb, SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum ControlValveTypeEnum
    PressureDrop
    pressureupstreamstatic
    PressureDownstreamStatic
    CvTypeManual
    PressureReducing
    BackPressure
    FlowControl
    CheckValve
End Enum

''' <summary>Used in PumpSuggestForm.SourceDBAndPumpArray.vb, SOLVMOD2.JctConcentrationsAndEnthalpies.vb, SolveMod.HeatTransferCoefficients.vb.</summary>
Public Enum pumpFlowTypeEnum
    LINEAR
    MASSFLOW
    PumpFlowTypeMass
    Volume = 0 ' RunoutFlowType: ParameterData.FlowType, 0 volume (FLOWTYPE_VOL_FLOW), 1 mass (Pump_Form.PumpConfigAndButtons.vb:222)
End Enum

''' <summary>Used in SolveMod.GeneralFlowBalance.vb.</summary>
Public Enum measurementtypeenum
    massflowMeas = 5 ' unit family index (Units_Mod.UnitArraySetup.vb)
    volflowMeas = 4
    TimeMeas = 24
End Enum

''' <summary>Used in Dialog_Mod.SetupNeededModules.vb, Dialog_Mod.SavePrintAndToolboxPrefs.vb, FileIO_Mod.BackupAndActivateModules.vb and 2 more.</summary>
Public Enum demotypeEnum
    Demo1 = 1 ' DemoType 0 = not a demo (AutoSave.vb, FileIO_Mod.INIControlsAndMDPrefRead.vb)
    noDemo = 0
    demoNone = 0
    ' Save As refreshes the caption and recent files for these two (Dialog_Mod.SavePrintAndToolboxPrefs.vb); CheckDemoFileSave
    ' refuses DemoType 1, 3 and 4 before that, so the two that reach it are 0 (the full program,
    ' Version.vb) and 2 (Demo Option 2, which saves: SolveMod.SolverPreprocessing.vb, SOLVMOD2.TransferJctResultsToPipe.vb).
    arrowDemoType = 0
    arrowAcedDemoType = 2
    DemoType_None = 0
End Enum

''' <summary>Used in CheckValve.ScenarioDataAndDefaults.vb, SolveMod.TextOnlyVarsAndSolverSetup.vb.</summary>
Public Enum AppEnum
    Wave
    PreWave
    Surge
    PreSurge
    applVisualHammer
End Enum

''' <summary>Used in AS_SolutionMethodUC.TransferSolutionData.vb, ComponentData.SystemAndWorkspaceDefaults.vb.</summary>
Public Enum relaxationtypeEnum
    relaxationtypeDefault = 0 ' RelaxationType: 0 automatic, 1 fixed (AS_SolutionMethodUC.LoadSolutionData.vb:243-252, AS_IterationsUC.vb:517-519)
    AutomaticRelax = 0
    FixedRelax = 1
End Enum

''' <summary>Used in SOLVMOD2.DependentFlowUpdates.vb, SOLVMOD2.SprayJctAndSaturationTemp.vb.</summary>
Public Enum ReliefTypeEnum
    objVACUUM
    objBUCKLINGPIN
    RELIEF_VALVE_SONICFAN
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zTeeLossTypeEnum
    SimpleTee = 2 ' a tee's simple loss (TeeWye.vb:222)
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum zRelaxationEnum
    relaxationAutomatic
End Enum

''' <summary>Used in CheckValve.ScenarioDataAndDefaults.vb.</summary>
Public Enum verifyParamEnum
    Efficiency_RTT
End Enum

''' <summary>Used in MDI_Form.OptionsAndViewMenus.vb.</summary>
Public Enum varPrpsEnum
    ONE_VAR_ENABLED = 1 ' SystemData.VariableProperties 1 and up vary the properties (fluidVariablePropertiesEnum)
End Enum

''' <summary>Used in Graphics.VRSettingsAndTwipConversion.vb.</summary>
Public Enum transParamGroupEnum
    transParamGroupPressureStatic = 6 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SolveMod.KFactorsAndKnownFlows.vb.</summary>
Public Enum specialConditionWH
    specialwhInStraightPipe
End Enum

''' <summary>Used in SolveMod.TransientEvents.vb.</summary>
Public Enum scPaths
    scPath_DBOutputOnly
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum reliefValveClosingType
    ManualClose
End Enum

''' <summary>Used in SizingMethodAdvancedOptions_UC.LockAndParticleSwarmInputs.vb.</summary>
Public Enum optPanelEnum
    PanelAdvancedOptions
End Enum

''' <summary>Used in GlobalEdit_Junction_Form.vb.</summary>
Public Enum objJctTypesEnum
    objJctTypePump = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in SolveMod.GeneralValveData.vb.</summary>
Public Enum multiscendispTypeEnum
    multiscendispTypeMergeRows
End Enum

''' <summary>Used in Fluid_Mod.vb.</summary>
Public Enum modeCodeEnum
    ModelChempakTable
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum jOpeningTypeEnum
    Popping
End Enum

''' <summary>Used in Graph_UC.PaintOverlays.vb.</summary>
Public Enum i_ScenarioType
    ACAScenario
End Enum

''' <summary>Used in JunctionCommon.CdASolverAndCostInfo.vb, Pipe_Cls.SolverValuesAndDesignAlerts.vb, Pipe_Cls.SolverSetupAndPipeArea.vb.</summary>
Public Enum gscVarTYPE
    gscVarType_pipeIntRes
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geFluidInternalHeatTransferCoefficientMode
    Automatically_Computed
End Enum

''' <summary>Used in GlobalEdit_Pipe_Form.GridChangeEdit.vb.</summary>
Public Enum geEditGridChangeType
    Replace_Data
End Enum

''' <summary>Used in Optimization_Mod.DBSourcesAndValidity.vb.</summary>
Public Enum gJctTypeEnum
    PUMP = 17 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrPressureRow
    Flow_In_K_value
End Enum

''' <summary>Used in AssignedPressure_Form.JunctionDataLoading.vb.</summary>
Public Enum fgrPipeJunctionCol
    colAllPipes = 0 ' GRD_PipeData columns: 0 Pipe, 1 Dir., 2 K in, 3 K out (AssignedPressure_Form.JunctionDataLoading.vb); 4 = designer's fifth column
    colInKValue = 2
    colOutKValue = 3
    colElevation = 4
End Enum

''' <summary>Used in Group_Cls.vb.</summary>
Public Enum enumSpecialJctConditions
    specialJctTypeAtmosBC
End Enum

''' <summary>Used in AssignedFlow_Form.ArrangeAndTransientData.vb.</summary>
Public Enum enumScenarioType
    ComponentSpec
End Enum

''' <summary>Used in Group_Cls.vb.</summary>
Public Enum enumJunctionTypes
    JctTypeSpray = 16 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in SOLVMOD2.CompressorDP.vb.</summary>
Public Enum enumGammaSource
    GAMMA_FROM_USER
End Enum

''' <summary>Used in ReliefValve_Form.RateLimitsAndDesignAlerts.vb.</summary>
Public Enum enumDesignAlertCategories
    JunctionData
End Enum

''' <summary>Used in ReliefValve_Form.RateLimitsAndDesignAlerts.vb.</summary>
Public Enum enuTreeViewData
    Junction
End Enum

''' <summary>Used in Valve_Form.GenericValvesAndNewJct.vb.</summary>
Public Enum en_ValveMethod
    GenericHandbookLoss
End Enum

''' <summary>Used in Venturi_Form.TransferVenturiData.vb.</summary>
Public Enum elevSpecEnum
    elevSpecNotTagged
End Enum

''' <summary>Used in GSCGoal.vb.</summary>
Public Enum ecHeatExchangerTypeEnum
    FiredPipeline
End Enum

''' <summary>Used in CurveFit_Form.ShowPumpData.vb.</summary>
Public Enum eUnitStatus
    Active
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eTransientDependentType
    eTDTStatic
End Enum

''' <summary>Used in Junction_Mod.BaseAreaRatioAndMultipliers.vb.</summary>
Public Enum eSpecialOutputFlags
    IncludeVerifiedYColumn
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eSameAsHead
    eOtherDerateType
End Enum

''' <summary>Used in Valve_Form.TransientAndCostOptions.vb.</summary>
Public Enum eRENVEVIAApp
    RENVEVIA_Fathom
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum ePumpTypes
    ptPositiveDisplacement
End Enum

''' <summary>Used in Optimization_Mod.PipeConstraintOutput.vb.</summary>
Public Enum ePipeStatus
    passedconstraint
End Enum

''' <summary>Used in Optimization_Mod.PipeConstraintOutput.vb.</summary>
Public Enum ePipeSpecialCondition
    closed
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum ePipeResistances
    BuriedAndExposed
    BuriedOnly
End Enum

''' <summary>Used in Valve_Form.OpenPctAndTransientTransfer.vb.</summary>
Public Enum eParametersEnum
    Time = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eParameterSimpleType
    HeatTransferCoeff = 17 ' unit family index (Units_Mod.UnitArraySetup.vb: 24 Time, 17 Convection Coefficient)
End Enum

''' <summary>Used in UniquePipe.vb.</summary>
Public Enum ePROPERTY
    Density
End Enum

''' <summary>Used in SizingDesignRequirements_UC.RenameAndCheckboxes.vb.</summary>
Public Enum eOptimizationPanels
    DesignRequirements
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eLinkType
    Local
End Enum

''' <summary>Used in DesignNotebook.vb.</summary>
Public Enum eJunction
    Pump
End Enum

''' <summary>Used in Optimization_Mod.PipeConstraintOutput.vb.</summary>
Public Enum eGeometry
    ductrectangular
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eFourQuadDataAngleType
    eAlphaDegreesVoidFraction
End Enum

''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
Public Enum eFormNumber
    AnalysisSetupForm
End Enum

''' <summary>Used in SOLVMOD2.PipeAxialPointGrid.vb.</summary>
Public Enum eFluidPositions
    PRIMARY_FLUID
End Enum

''' <summary>Used in SOLVMOD2.PipeAxialPointGrid.vb.</summary>
Public Enum eFluidDatabaseType
    USER_SPECIFIED
End Enum

''' <summary>Used in CheckValve_Form.LoadCheckValveData.vb.</summary>
Public Enum eDAVersion
    NewStyle
End Enum

''' <summary>Used in Pipe_Form.HeatTransferGridSetup.vb.</summary>
Public Enum eConductivityOrFouling
    Conductivity
End Enum

''' <summary>Used in WorkspaceLayers_ColorMap_Form.ColorMapParamList.vb.</summary>
Public Enum eCavitationModel
    DiscreteIncremental
End Enum

''' <summary>Used in CheckValve_Form.LoadCheckValveData.vb.</summary>
Public Enum eBaseAreaType
    User
End Enum

''' <summary>Used in Pump.MDParameterValue.vb.</summary>
Public Enum eAbsoluteTimeType
    eATStartTime
End Enum

''' <summary>Used in JunctionMorph_Mod.vb.</summary>
Public Enum diaInputTypeEnum
    KInput
End Enum

''' <summary>Used in SolveMod.GeneralCostInfo.vb.</summary>
Public Enum costsourceEnum
    costsourceValue
End Enum

''' <summary>Used in Optimization_Mod.SetAndCheckJctCosts.vb.</summary>
Public Enum costdbFormatEnum
    FormatTypeDB
End Enum

''' <summary>Used in CheckValve.ScenarioDataAndDefaults.vb.</summary>
Public Enum componentJunctionType
    checkValve = 10 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in SOLVMOD2.MachAndMarchFlowCalcs.vb.</summary>
Public Enum chempakProperty
    Viscosity
End Enum

''' <summary>Used in ComponentData.SystemAndWorkspaceDefaults.vb.</summary>
Public Enum accelSourceEnum
    accelGravity
End Enum

''' <summary>Used in SOLVMOD2.FindUpPressureKnownMdot.vb.</summary>
Public Enum ZTEMDataType2
    ABSOLUTE_P
End Enum

''' <summary>Used in Workspace_Form.FormLoadAndKeyboard.vb.</summary>
Public Enum WorkspaceToolboxStateEnum
    ToolboxNoExpandoOrFloat
End Enum

''' <summary>Used in JunctionCommon.JctLabelAndImage.vb.</summary>
Public Enum WorkspaceLayerCategory
    Objects
End Enum

''' <summary>Used in Pipe_Cls.ChangePipeParams.vb.</summary>
Public Enum WaveSpeedSources
    UserEntered
End Enum

''' <summary>Used in ComponentData.SystemAndWorkspaceDefaults.vb.</summary>
Public Enum ViscosityModelEnum
    ViscosityModelWater
End Enum

''' <summary>Used in Pipe_Cls.SolverSetupAndPipeArea.vb.</summary>
Public Enum ViscosityDataChoiceEnum
    NSL = 6 ' the viscosity model number (ViscosityModel.chb) whose fluid NSL scale data the solver sets up: SolveMod.XTSControlValvesAndSetup.vb:201 compares 6 before the same call
End Enum

''' <summary>Used in Pump.FillJctTypeMDGrid.vb.</summary>
Public Enum ViscosityCorrectionEnum
    VCDisable
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum ViscCorrEnum
    HydraulicInstitute
End Enum

''' <summary>Used in ImpulseImport.PipeDataParser.vb.</summary>
Public Enum VertexEnum
    Z_Vertex
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum VariableTypes
    ' SystemData.VariableProperties codes (fluidVariablePropertiesEnum): 1 variable, 0 constant.
    VarPropType = 1
    ConstantPropType = 0
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum VariablePropertyOption
    VariableDensity = 1 ' SystemData.VariableProperties 1: density from the upstream pipe (Pump_Form.FourQuadrantAndStartup.vb:157)
End Enum

''' <summary>Used in SolveMod.JctOutputVarsSpecial.vb.</summary>
Public Enum VapReqdPressureOption
    vpresAreaMethod
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum ValveTransientSpecialConditionValue
    NoSpecialCondition
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum ValveStateValue
    Open
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum ValveSpecialConditionValue
    NoSpecialCondition
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum ValveConditionConstants
    Initial
End Enum

''' <summary>Used in SolveMod.GSCGoalsAndThermalLinks.vb.</summary>
Public Enum ValueTypeEnum
    [String]
End Enum

''' <summary>Used in SOLVMOD2.OrificeKFactorAndJctDP.vb.</summary>
Public Enum ValueKnown
    VALUE_KNOWN
End Enum

''' <summary>Used in Graphics.SelectedJunctionVRValues.vb.</summary>
Public Enum VRFilterSummaryEnum
    vSortAllJuncs
End Enum

''' <summary>Used in ReliefValve_Cls.vb.</summary>
Public Enum UnitsTypeEnum
    UnitsTypeXPercentTrans
End Enum

''' <summary>Used in GraphData_Form.PumpCurveChecksAndTransientLists.vb.</summary>
Public Enum UnitsSystemOptionEnum
    US12_hr_kw = 12 ' a digit count: the other callers of the pump curve comparison pass 12
End Enum

''' <summary>Used in ControlValve_Form.TransientGraphAndUnload.vb.</summary>
Public Enum UnitsPower
    toOneOff
End Enum

''' <summary>Used in OutputControl_Form.ControlFormatAndSelectButtons.vb, UnitFamily_Cls.vb.</summary>
Public Enum UnitStatus
    usCurrent
End Enum

''' <summary>Used in ExcelExportManager_Form.DetermineEndCell.vb.</summary>
Public Enum UnitDomain
    UnitDomainLength
End Enum

''' <summary>Used in ExcelExportManager_Form.RowCountsAndOptions.vb.</summary>
Public Enum UNITS_CATEGORIES
    LENGTH
End Enum

''' <summary>Used in Pipe_Cls.MDSelectionAndInsulation.vb.</summary>
Public Enum TriStateEnum
    [False]
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum TransientTimeEnumValue
    Relative
End Enum

''' <summary>Used in Output_Form.RightClickMenuAndNotes.vb.</summary>
Public Enum TransientMaxMinType
    resultsMinMax
End Enum

''' <summary>Used in ComponentData.APIInputParameterData.vb.</summary>
Public Enum ThreeOrTwoWayECTCVKV
    TwoWay
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum ThermalEffTypes
    ConstantEfficiency
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum ThermalEffEnum
    ThermalEffTypeIsentropic
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum TeeWyeDiagramArrangementEnum
    AutomaticLayout
End Enum

''' <summary>Used in SOLVMOD2.JctChokingAndDynamicProps.vb.</summary>
Public Enum SystemDatabaseSource
    ChemPak = 2 ' SystemData.DatabaseSource: 2 Chempak (SOLVMOD2.SprayJctAndSaturationTemp.vb)
End Enum

''' <summary>Used in SolveMod.GeneralDataAndWarnings.vb.</summary>
Public Enum SwitchEnum
    switchOptionOn
End Enum

''' <summary>Used in Pump_Form.PumpConfigAndButtons.vb.</summary>
Public Enum SupportedConfigurationEnum
    CONFIG_Jct
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum SubmergedPumpEnum
    yesSubmergedPump
End Enum

''' <summary>Used in SOLVMOD2.JctChokingAndDynamicProps.vb, Spray.JctTypeGridAndConstraints.vb, Spray.PropertiesAndParamChanges.vb and 4 more.</summary>
Public Enum SprayType
    SPARGER
End Enum

''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
Public Enum SpecialJctType
    SJ_MASS_BAL_ONLY
End Enum

''' <summary>Used in SolveMod.ConfigAndHeatFlowChecks.vb.</summary>
Public Enum SpecialConditionSolverNumber
    PAD
End Enum

''' <summary>Used in SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb.</summary>
Public Enum SonicSpeedAccuracyEnum
    Accurate
End Enum

''' <summary>Used in SOLVMOD2.ConcentrationAndEnthalpyUpdates.vb.</summary>
Public Enum SolverLegtypeEnum
    Leg_Con
End Enum

''' <summary>Used in SOLVMOD2.FindUpPressureKnownMdot.vb.</summary>
Public Enum SolverLegTypes
    POWER
End Enum

''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb.</summary>
Public Enum SolverBranchQMSTEnum
    STAGNATION
End Enum

''' <summary>Used in AS_ToleranceUC.vb.</summary>
Public Enum SolutionFileStatusEnum
    solutionFileNotSaved
End Enum

''' <summary>Used in Pump_Form.FormLoadAndKeys.vb.</summary>
Public Enum SlurryFluidType
    Liquid
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum SlurryFlowTypes
    Clean
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum ShowNameNumEnum
    snNone
End Enum

''' <summary>Used in ControlValve_Form.LoadControlValveData.vb.</summary>
Public Enum SetpointSpecCondition
    FixedSetpoint
End Enum

''' <summary>Used in ModelDataControl_Form.FormatAndColorButtons.vb, SelectSpecial_Form.vb.</summary>
Public Enum SelectObjType
    SelectHydraulicJctObjType
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum ScreenPopulation
    POP_GoalSeekAndControl
End Enum

''' <summary>Used in Scenario.CopyAndArchiveData.vb, ScenarioMgr_UC.vb.</summary>
Public Enum ScenarioType
    ScenarioTypePFA
End Enum

''' <summary>Used in SolveMod.PumpSumOutputVars.vb.</summary>
Public Enum ScenarioEnum
    CurrentScenario
End Enum

''' <summary>Used in Pump.ParseJctTypeData.vb.</summary>
Public Enum ReverseFlowTypes
    Prevention_Disallowed
End Enum

''' <summary>Used in Pipe_Cls.IsPipeDefined.vb.</summary>
Public Enum ResTypes
    Conduction
End Enum

''' <summary>Used in SOLVMOD2.KFromCvOrKv.vb.</summary>
Public Enum ReliefValveTypes
    EN14918
End Enum

''' <summary>Used in ReliefValve_Form.LoadValveData.vb.</summary>
Public Enum ReliefValveBaseAreaTypeEnum
    User_Defined_ID
End Enum

''' <summary>Used in SizingCostAssignments_UC.SetupCostGrid.vb, SolutionProgress_Form.vb.</summary>
Public Enum Refreshing
    None
End Enum

''' <summary>Used in ScenarioManager.DeleteLoadAndConvert.vb.</summary>
Public Enum ReadOnlyScenarioEnum
    ReadOnlyScenario
End Enum

''' <summary>Used in CheckValve_Form.TransferCheckValveData.vb.</summary>
Public Enum RawDataReferenceType
    TransientData
End Enum

''' <summary>Used in OutputControl_Form.FormLoadAndOptionBoxes.vb.</summary>
Public Enum RENVEVIAObjectType
    PipeObj
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum PumpMaxEfficiencyfor
    UseWarman
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum PumpFlowrateTypes
    Rotationally_Dynamic
End Enum

''' <summary>Used in SolveMod.SpecialJctStatus.vb.</summary>
Public Enum PumpDeviceEnum
    jPumpControlDevice
End Enum

''' <summary>Used in PumpSuggestForm.InternetDataAndSourceOptions.vb.</summary>
Public Enum PumpCurveType
    HeadCapacity
End Enum

''' <summary>Used in SolveMod_InitialGuess.vb.</summary>
Public Enum PumpControlState
    SetDP
End Enum

''' <summary>Used in SolveMod.KFactorsAndKnownFlows.vb.</summary>
Public Enum PumpControlEnum
    pumpctrlCheckValve
End Enum

''' <summary>Used in Pump.CopyJctTypeDataFromGrid.vb.</summary>
Public Enum PumpAbsTimeEnum
    PumpAbsoluteTimeViscosity
End Enum

''' <summary>Used in Pump.EfficiencyPowerAndBEP.vb.</summary>
Public Enum PropertyStatus
    StatStatusUndefined
End Enum

''' <summary>Used in ControlValve.ListItemsAndDataConsistency.vb.</summary>
Public Enum PropertyDefinitionErrorCode
    GEN_IGNORABLE
End Enum

''' <summary>Used in Graphics.vb.</summary>
Public Enum ProgramIdentifier
    Norlatra
End Enum

''' <summary>Used in Start_Form.vb.</summary>
Public Enum PrimaryFormEnum
    FormFluid
End Enum

''' <summary>Used in ReliefValve_Form.TransferValveData.vb.</summary>
Public Enum PressureTypeConstants
    ' The relief valve's CrackPressureType for settings read as pressures: 1, as the window's
    ' Pressure option (Tag "1", JReliefValvePressureTypeEnum.Pressure on load) and SolveMod.JctSpecificData.vb's
    ' "Absolute pressure readings" case; 0 there reads them as head in feet.
    [Static] = 1
End Enum

''' <summary>Used in GraphList_Form.LoadGraphDataAndDragDrop.vb.</summary>
Public Enum PressureParameterEnum
    fluidStaticTotal
End Enum

''' <summary>Used in ComponentData.SystemAndWorkspaceDefaults.vb.</summary>
Public Enum PresetFluidTypeEnum
    ' Fluid.FluidType of the "None" fluid a model starts with: the model file reader sets the same
    ' placeholder with type 1, the standard library's (Scenario.SystemPropertiesAndGSCControl.vb:68).
    fluidCustom = 1
End Enum

''' <summary>Used in SOLVMOD2.DynamicMixtureChecks.vb.</summary>
Public Enum PositionType
    ' JFlowKnown.Position: "0-Inflow; 1-Outflow" (AssignedFlow.vb:32); the window stores 1 for
    ' outflow (AssignedFlow_Form.TransferFlowData.vb:50), as PosOutflow (UndeclaredConstants.vb:48).
    Out = 1
End Enum

''' <summary>Used in Pipe_Cls.FillPopUp.vb.</summary>
Public Enum PipeSpecialCondTypes
    ptpclosed
End Enum

''' <summary>Used in SOLVMOD2.PipeAxialPointGrid.vb.</summary>
Public Enum PipeSolnStatus_Enum
    NO_SOLUTION
End Enum

''' <summary>Used in GraphData_Form.PumpCurveChecksAndTransientLists.vb.</summary>
Public Enum PipeParamEnum
    ' The profile parameter list's default row value (GraphData_Form.PumpCurveChecksAndTransientLists.vb): its values are the
    ' PipeProfileParameters indexes, whose "Velocity" entry is GraphProfileVelocity (Graphics.vb).
    pipeparamSegmentVelocity = GraphProfileEnum.GraphProfileVelocity
End Enum

''' <summary>Used in SOLVMOD2.OrificeKFactorAndJctDP.vb.</summary>
Public Enum PipeJoinLosses
    LOSS_COEFFICIENT
End Enum

''' <summary>Used in ModelData_Mod.FillMDGSC.vb.</summary>
Public Enum PipeGSCParamType
    eResult_PipeFrictionFactor
End Enum

''' <summary>Used in Optimization_Mod.RangeSetsJctListsAndGA.vb.</summary>
Public Enum PipeEntryEnum
    OptimizeDiamOnly
End Enum

''' <summary>Used in Pump_Form.FormLoadAndKeys.vb.</summary>
Public Enum PerformanceDeratingAccousticsMethod
    API_11L_1987
End Enum

''' <summary>Used in Bend_Form.TransferDataAndLossInputs.vb.</summary>
Public Enum ParameterDataEnum
    ElevationSpecifiedNormal
End Enum

''' <summary>Used in Pump.TransientTextAndConsistency.vb.</summary>
Public Enum ParamTypesEnum
    ParamTypeTime = 24 ' unit family index (Units_Mod.UnitArraySetup.vb: 24 Time, 17 Convection Coefficient)
End Enum

''' <summary>Used in SizingCostDatabase_UC.ColumnsAndGridEvents.vb.</summary>
Public Enum PanelLockEnum
    opt_DB_Modify
End Enum

''' <summary>Used in SizingCostDatabase_UC.ModifyGridAfterEdit.vb.</summary>
Public Enum PanelID
    LOCKED
End Enum

''' <summary>Used in AFTAPI.TransientOutputAndInputGetters.vb, MDI_Form.IsometricLayoutAndAlerts.vb.</summary>
Public Enum OutputEnum
    Output_None
End Enum

''' <summary>Used in JunctionMorph_Mod.vb.</summary>
Public Enum OrificeTypeEnum
    SimpleSharpInlet
End Enum

''' <summary>Used in JunctionMorph_Mod.vb.</summary>
Public Enum OrificeLossTypeEnum
    OrificeLossK
End Enum

''' <summary>Used in Pipe_Form.UnitsSizesAndLossLists.vb.</summary>
Public Enum OptimizeLevels
    NoSize
End Enum

''' <summary>Used in Optimization_Mod.ContinuousDataToPipes.vb.</summary>
Public Enum OptimizationTypeEnum
    ProgressiveRelaxation
End Enum

''' <summary>Used in Optimization_Mod.SetupConstraintsAndLists.vb.</summary>
Public Enum OptimizationStatusType
    StatusFeasibleSolutionFound
End Enum

''' <summary>Used in SizingCostDatabase_UC.ModifyGridClick.vb.</summary>
Public Enum OptimizationPanelsEnum
    costDB
End Enum

''' <summary>Used in SizingCostDatabase_UC.ColumnsAndGridEvents.vb.</summary>
Public Enum OptimizationMode
    CostOptimization
End Enum

''' <summary>Used in SizingCostDatabase_UC.DBButtonsLockAndMenu.vb.</summary>
Public Enum OptControlLockType
    CostDB
End Enum

''' <summary>Used in Workspace_Layers_PipeJunction_UC.SettingsLoadSave.vb.</summary>
Public Enum ObjectCategory
    Spatial
End Enum

''' <summary>Used in GraphMultiScenarioPumpVsSys_Form.vb.</summary>
Public Enum NodeChangeTypeEnum
    CheckedState = 3 ' = DevExpress stand-in NodeChangeTypeEnum.CheckedState
End Enum

''' <summary>Used in SolveMod.GeneralPumpData.vb.</summary>
Public Enum MultiScenarioDisplayTypeEnum
    MSDISPLAY_CLUSTER
End Enum

''' <summary>Used in TeeWye_Form.ConstructorAndButtons.vb.</summary>
Public Enum MenuCheckedState
    MenuChecked
End Enum

''' <summary>Used in ExcelExportManager_Form.DetermineEndCell.vb.</summary>
Public Enum MaxMinTransientOptions
    MaxMinTransientMaxMin
End Enum

''' <summary>Used in Pump.SolverDataAndCurveAdjust.vb.</summary>
Public Enum MaxEfficiencyEnum
    maxEfficiencyTypeGPM
End Enum

''' <summary>Used in ModelDiagnostics_Form.vb.</summary>
Public Enum MatrixMethod_ModuleEnum
    Gaussian
End Enum

''' <summary>Used in SolveMod.PumpTransientData.vb.</summary>
Public Enum MasterOutputFlags
    OUTPUT_STATUS
End Enum

''' <summary>Used in Workspace_Mod.ZoomMenusAndAlignment.vb.</summary>
Public Enum LinkColorModeEnum
    LinkColorNone
End Enum

''' <summary>Used in WorkspaceLayers_DisplayText_ObjSelections_UC.vb.</summary>
Public Enum LayerCategories
    Cat1_display_textItems
End Enum

''' <summary>Used in SolveMod.JctOutputVarsSpecial.vb.</summary>
Public Enum LJUnitTypeEnum
    timeunit = 24 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum JunctionTeeKFactorPossibilities
    jcttkfRestrictionFlowDirection
End Enum

''' <summary>Used in SOLVMOD2.OrificeKFactorAndJctDP.vb.</summary>
Public Enum JunctionStatus
    HYDRO_SOLJUNC
End Enum

''' <summary>Used in ControlValve.EventPropertiesAndLossFactor.vb.</summary>
Public Enum JunctionStateEnum
    jctstOpen
End Enum

''' <summary>Used in Spray.ScenarioDataAndDefaults.vb.</summary>
Public Enum JunctionElementTypes
    eJctSpray = 16 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in Branch_Form.TransferBranchData.vb.</summary>
Public Enum JctSizeTypeEnum
    JctSizeAll
End Enum

''' <summary>Used in SolveMod.SolverSetupAndConnections.vb.</summary>
Public Enum JctCtrlStateEnum
    jctctrlLevelRx
End Enum

''' <summary>Used in SOLVMOD2.JctChokingAndDynamicProps.vb.</summary>
Public Enum JPresKnown_Type
    STAGNANT
End Enum

''' <summary>Used in Pipe_Form.RangeMaterialsAndFriction.vb.</summary>
Public Enum InsulationDataSource
    Database
    Custom
    Unspecified
End Enum

''' <summary>Used in Start_Form.vb.</summary>
''' Used as a PathObj index: slot 9 is the Chempak data path (FileIO_Mod.SetupGlobalPaths).
Public Enum InstallLevelEnum
    InstallForChempakData = 9
End Enum

''' <summary>Used in ComponentData.APIInputParameterData.vb.</summary>
Public Enum ImpellerTypeEnum
    ImpellerRatio
End Enum

''' <summary>Used in Junction_Mod.CommonDataTransfer.vb. A junction's default icon size is -1 (JunctionCommon.InitializeAndAddPipe.vb, GlobalEdit_JctCommon_Form, Workspace_Mod.PasteAndUndo.vb).</summary>
Public Enum ImageSizeEnum
    isizeUndefined = -1
End Enum

''' <summary>Used in SolveMod.GeneralValveData.vb.</summary>
Public Enum HeaderTwoLinesType
    wrap1
End Enum

''' <summary>Used in Start_Form.vb.</summary>
Public Enum HXAvailEnum
    XferMetLast
End Enum

''' <summary>Used in ScenarioManager.SetScenarioAndMerge.vb.</summary>
Public Enum GoSnapSettingsEnum
    GoSnapNone
End Enum

''' <summary>Used in SolveMod.HeatTransferCoefficients.vb.</summary>
Public Enum GlobalNusseltCorrelationEnum
    Usage1
End Enum

''' <summary>Used in SolveMod.GeneralGSCVariables.vb.</summary>
Public Enum GSCSurgeParamTypeEnum
    gscSurgeTankPressure
End Enum

''' <summary>Used in SolveMod.GeneralGSCVariables.vb.</summary>
Public Enum GSCPipeParamTypeEnum
    gscPipeFlowrate
End Enum

''' <summary>Used in Renumber_UC.vb.</summary>
Public Enum FrmMain_MDILoadedForms
    MDI_HeadlossGradientGraph
End Enum

''' <summary>Used in RefProp.vb.</summary>
Public Enum FractionUnits
    Mole_Mole_3 = 2 ' SystemData.FractionUnitsType: ConcentrationBasisEnum, 1 mass, 2 mole
End Enum

''' <summary>Used in ComponentData.SystemAndWorkspaceDefaults.vb, RefProp.vb.</summary>
Public Enum FractionType
    Percent = 2 ' a new model's FractionUnitsType: "2 = mole based (default)" (FluidPropertiesData.vb:679-681)
End Enum

''' <summary>Used in DBManage_Fluid_Form.vb.</summary>
Public Enum FluidPropertyCalcTypeEnum
    fluidPropertyConductivity = 3 ' fluidPropertyTypeEnum's, as the lines beside it pass (DBManage_Fluid_Form.vb:1223, 1348)
End Enum

''' <summary>Used in AS_Fluid_GasUC.ButtonClicks.vb, RefProp.vb.</summary>
Public Enum FluidDatabaseSource
    ' SystemData.DatabaseSource and Pipe.AmbientFluidDB: 6 and 7 are REFPROP (SOLVMOD2.SprayJctAndSaturationTemp.vb:63);
    ' the ambient air is written with 6 (Pipe_Cls.CopyDataFromGrid.vb:943). That 10 is 7 is not shown.
    REFPROP_SOURCE_8 = 6
    REFPROP_SOURCE_10 = 7
End Enum

''' <summary>Used in DesignNotebook.vb.</summary>
Public Enum FluidCompType
    CustomFluid
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum FluidCanteraObjectIdx
    BayerLiquor = 5 ' Fluid.FluidType 5 is Bayer Liquor (AS_Fluid_GasUC.FluidListsAndAliases.vb:115)
End Enum

''' <summary>Used in SolveMod.SolverSetupAndConnections.vb.</summary>
Public Enum FlowDirectionEnum
    flowDirectionUndefined
End Enum

''' <summary>Used in SolveMod.TextOnlyVarsAndSolverSetup.vb.</summary>
Public Enum FileTypes
    OutputDir
End Enum

''' <summary>Used in AssignedPressure_Form.TransientTransferAndFormEvents.vb.</summary>
Public Enum FieldRefEnum
    JctRef
End Enum

''' <summary>Used in ExcelExportManager_Form.SetParamAndUnitsFromOutput.vb.</summary>
Public Enum FieldDataObjType
    FieldDataTypePipe
End Enum

''' <summary>Used in Spray.SolverAndTransientData.vb.</summary>
Public Enum FactorEnum
    Length2
End Enum

''' <summary>Used in MDI_Form.InitializeAndAnalysisMenu.vb.</summary>
Public Enum FORMMultiFluidWarnings
    ShowForm_Renamed
End Enum

''' <summary>Used in ExcelExportManager.SaveReadAndExecute.vb.</summary>
Public Enum ExportMode
    ExportSingleWorkbook
End Enum

''' <summary>Used in CommonNumbers.vb.</summary>
Public Enum ExponentialEnum
    Exponential
End Enum

''' <summary>Used in JunctionCommon.InitialSolverData.vb.</summary>
Public Enum ExchangerTypeEnum
    ExchangerTypeNaturalConvection
End Enum

''' <summary>Used in Pipe_Form.ExternalConvectionAndTabChecks.vb.</summary>
Public Enum ErrLvlEnum
    ErrLvl_Warning
End Enum

''' <summary>Used in Pump_Form.SpeedAndTypeOptions.vb.</summary>
Public Enum E_PumpCategory
    Compressor
End Enum

''' <summary>Used in DBManage_Material_Form.InsulationEditAndItemDelete.vb.</summary>
Public Enum EItem
    Insulation
End Enum

''' <summary>Used in AS_Fluid_GasUC.SourceJunctionsAndLoad.vb.</summary>
Public Enum ECompressibilityFactor
    Value_of_Z
End Enum

''' <summary>Used in SolveMod.GeneralHexData.vb.</summary>
Public Enum DisplayModeType
    Show_Single_Scenario
End Enum

''' <summary>Used in ComponentData.SectioningAndTransientControl.vb.</summary>
Public Enum DifferenceMethodEnum
    fdForwardDifferenceMethod
End Enum

''' <summary>Used in Pipe_Form.RangeMaterialsAndFriction.vb.</summary>
Public Enum DiameterVariationType
    ContinuousSizeRange
End Enum

''' <summary>Used in JunctionMorph_Mod.vb.</summary>
Public Enum DiaAreaInputTypeEnum
    AreaInput
End Enum

''' <summary>Used in SolveMod.GeneralDataAndWarnings.vb.</summary>
Public Enum DetailedOptEnum
    DetailedOptBooleanTrue
End Enum

''' <summary>Used in Optimization_Mod.WriteBigDotArgs.vb.</summary>
Public Enum DesignType
    RECTANGULAR
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum DependentDataEnumValue
    NotUsed
End Enum

''' <summary>Used in Scenario.DataAccessAndArchive.vb.</summary>
Public Enum DemoMode
    ' The demo version (DemoType 4, ScenarioManager.SetScenarioAndMerge.vb); never 0, which is no demo.
    Edition_Demo = 4
End Enum

''' <summary>Used in Dialog_Mod.OpenBuildFile.vb.</summary>
Public Enum DemoLevels
    ' A demo level whose number is not known: -1 matches no DemoType (0 is no demo), so no module
    ' is enabled by it.
    Utilities = -1
End Enum

''' <summary>Used in DatabaseObject.vb.</summary>
Public Enum DatabaseObjectEnum
    DB_Engineering
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum CustomUnitGroupIndex
    cugidInputTime = 24 ' unit family index (Units_Mod.UnitArraySetup.vb: 24 Time, 17 Convection Coefficient)
End Enum

''' <summary>Used in SOLVMOD2.JctConcentrationsAndEnthalpies.vb.</summary>
Public Enum CurveFitEnum
    THIRD_QUADRANT_DIMENSIONLESS_COEFFICIENTS
End Enum

''' <summary>Used in Optimization_Mod.OptControlStatus.vb.</summary>
Public Enum CostSourceTypeEnuM
    CostSourceInternal
End Enum

''' <summary>Used in DBCreate_Cost_Form.CostListsAndUpdates.vb.</summary>
Public Enum CostPageTypeEnum
    PageAddLoss
End Enum

''' <summary>Used in SolveMod.GeneralDataAndWarnings.vb.</summary>
Public Enum CostOrSizingEnum
    Level2ForOptimzeAndCost
End Enum

''' <summary>Used in UserOptions_Form.LoadFileOptionsAndDefaults.vb.</summary>
Public Enum ConvertUnitSourceEnum
    ConvertUnitSourceTable
End Enum

''' <summary>Used in DBManage_Fluid_Form.vb.</summary>
Public Enum ConversionTypes
    convertPressure = 6 ' unit family index (Units_Mod.UnitArraySetup.vb)
End Enum

''' <summary>Used in SolveMod.TimeRangesAndValveStateChecks.vb.</summary>
Public Enum ControlStates
    TypicalState
End Enum

''' <summary>Used in SOLVMOD2.HeatExchangerAndFlowGroups.vb.</summary>
Public Enum ControlPumpState
    PumpCurveLimitFound
End Enum

''' <summary>Used in Workspace_Mod.InitializeProjectObjects.vb.</summary>
Public Enum ConstantDensityEnum
    CONSTANT_DENSITY = -1 ' SystemData.ConstantDensity is True, -1, for constant density (ExcelExportManager.GeneralInfoExport.vb:33, MDI_Form.OptionsAndViewMenus.vb:457)
End Enum

''' <summary>Used in Junction_Mod.ValveTablesAndInterfaces.vb.</summary>
Public Enum Connected_Pipe
    P1
End Enum

''' <summary>Used in Pipe_Cls.MDParameterValue.vb.</summary>
Public Enum ConnectLocationEnum
    Upstream
End Enum

''' <summary>Used in SOLVMOD2.SprayJctAndSaturationTemp.vb.</summary>
Public Enum ConductivityTypeEnum
    FIXED
End Enum

''' <summary>Used in SolveMod.PipeHTNonDimNumbers.vb.</summary>
Public Enum ConductivitySourceTypeEnum
    EQUATION
End Enum

''' <summary>Used in Junction_Mod.EquationImageAndFinalXfer.vb.</summary>
Public Enum ConditionEnum
    ValveEnabled
End Enum

''' <summary>Used in OptionsWkspColors_UC.vb.</summary>
Public Enum ComplexityLevels
    BASIC_SCENARIOS
End Enum

''' <summary>Used in AS_ToleranceUC.vb.</summary>
Public Enum ComplexityEnum
    COMPLEXITY_EXPERT
End Enum

''' <summary>Used in SolveMod.JctAndPipePressureDrop.vb.</summary>
Public Enum CompMode
    ' A demo type, never 0 (DemoType 0 is no demo); 5 from the name.
    dem05 = 5
End Enum

''' <summary>Used in HeatExchanger.ChangeJctSpecificParams.vb.</summary>
Public Enum CompConnectEnum
    cnJHEX = 15 ' junction type (GlobalDeclarations.JunctionTypeEnum): compared with/passed as JctType
End Enum

''' <summary>Used in Screen_Form.ButtonsAndCalculateK.vb.</summary>
Public Enum ComboListEqptEnum
    Loss_JunctionEnum
End Enum

''' <summary>Used in Solver3.vb.</summary>
Public Enum CntlValveTypes
    typeCntlValveFL
End Enum

''' <summary>Used in SOLVMOD2.OrificeKFactorAndJctDP.vb.</summary>
Public Enum ChokeStates
    CHOKED_FLOW
End Enum

''' <summary>Used in Workspace_Mod.InitializeProjectObjects.vb.</summary>
Public Enum ChempakPhaseEnum
    LIQUID = 0 ' SystemData.ChempakPhase is tested against phaseEnum.phaseSaturatedLiquid (0) for a liquid (Fluid_Mod.vb:315)
End Enum

''' <summary>Used in SolveMod.ForwardFlowAndResultChecks.vb.</summary>
Public Enum CheckValveType
    checkValveSpray
End Enum

''' <summary>Used in Pipe_Cls.MDSelectionAndInsulation.vb.</summary>
Public Enum CheckBoxEnum
    Checked
End Enum

''' <summary>Used in MDI_Form.IsometricLayoutAndAlerts.vb.</summary>
Public Enum BoolStateeNUM
    BoolTOG
End Enum

''' <summary>Used in Junction_Mod.BaseAreaRatioAndMultipliers.vb.</summary>
Public Enum BaseAreaSpecificTypeConstants
    UseSpecificArea
    DerivedArea
    AddedDuct
    UserEntered
    UserDiameter
End Enum

''' <summary>Used in MDI_Form.OptionsAndViewMenus.vb.</summary>
Public Enum AvailabilityEnum
    LAUNCHER
End Enum

''' <summary>Used in AssignedPressure_Form.frm.vb.</summary>
Public Enum AppearanceFormStyleEnum
    SecondaryForm
End Enum

''' <summary>Used in Pump_Form.LoadPumpData.vb.</summary>
Public Enum AlertTypeCodes
    alertPump
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum AddPipePressureLossTypeEnum
    Velocity
End Enum

''' <summary>Used in CheckValve.InitializeAndBuildJctType.vb.</summary>
Public Enum AddPipeFlowValueEnum
    Velocity
End Enum

''' <summary>Used in SolveMod.ForwardFlowAndResultChecks.vb.</summary>
Public Enum AddLossIdentifierENUM
    aliVSCV
End Enum

''' <summary>Used in Chempak.SaturationAndTransportProps.vb.</summary>
Public Enum AFT_Fluid_Database
    DBase_CP2015 = 2 ' SystemData.DatabaseSource: 2 Chempak (SOLVMOD2.SprayJctAndSaturationTemp.vb:345)
End Enum

''' <summary>Used in SOLVMOD2.PipeInternalVarsAndSoundPower.vb.</summary>
Public Enum AFTTipTypes
    CalcJSPL_dB = 69 ' the junction output number of the sound power level (AFTAPIParameters.SlurryForcesJunctionOutputs.vb:587)
End Enum

''' <summary>Used in Separator.vb.</summary>
Public Enum AFTParameterEnum
    datalistSeparatorType
End Enum
