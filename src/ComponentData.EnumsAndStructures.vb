' Declares the shared numeric codes and plain records of the ComponentData module. The enums cover
' object types, output parameter groups, unit scales, drawing modes, changeable parameters and
' solver options. The structures hold preferences, toolbox entries, custom components and
' materials, and Excel change rows. Nothing here runs: each enum member means only its numeric
' value, whether explicit or implied by its position, so renumbering or reordering changes what
' any stored or compared value refers to. Structure fields declared with Dim are public, and a new
' instance holds 0, False, Nothing or Color.Empty in each field until it is set.
Partial Module ComponentData
  ''' <summary>
  ''' No member has an explicit value, so they are numbered 0 to 22 in declaration order
  ''' (paramGroupPipe = 0, paramGroupJctSpecial = 22). Inserting or reordering a member shifts the
  ''' value of every member after it.
  ''' </summary>
  Friend Enum OutputParamGroupEnum
    paramGroupPipe
    paramGroupPipeTransient
    paramGroupPipeHT
    paramGroupSlurry
    paramGroupSlurryTransient
    paramGroupPipeSizing
    paramGroupJct
    paramGroupJctTransient
    paramGroupPmpSmry
    paramGroupPmpTransient
    paramGroupHexSmry
    paramGroupHexTransient
    paramGroupValveSmry
    paramGroupValveTransient
    paramGroupTankSmry
    paramGroupTankTransient
    paramGroupPipeDR
    paramGroupJctDR
    paramGroupPmpDR
    paramGroupVlvDR
    paramGroupForces
    paramGroupPipeSpecial
    paramGroupJctSpecial
  End Enum

  ''' <summary>
  ''' The values are not consecutive (0, 2, 3, 6, 9, 12), so an integer such as 1 or 4 converts to a
  ''' value that matches no member. Code must use the numbers listed here rather than positions.
  ''' </summary>
  Friend Enum unitstyleEnum
    unitstyleWholeUnits = 0
    unitstyleHundreds = 2
    unitstyleThousands = 3
    unitstyleMillions = 6
    unitstyleBillions = 9
    unitstyleTrillions = 12
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      ucnone = 13
      OneUnit = 14
      unitstyle_NONE = 15
  End Enum

  ''' <summary>
  ''' The values are explicit and one is negative. A test for greater than zero picks out only
  ''' Isometric, while a test for not zero covers both Orthogonal (-1) and Isometric (1).
  ''' </summary>
  Friend Enum PipeDrawModeEnum
    Line = 0
    Orthogonal = -1
    Isometric = 1
  End Enum

  ''' <summary>
  ''' Every member has an explicit value, so source order has no effect: objtypeTankSummary = 26 is
  ''' listed after a member worth 30. Some numbers are skipped, for example 9, 10, 14 to 19, 25, 28,
  ''' 29 and 153.
  ''' </summary>
  Friend Enum objtypesEnum
    ''' <summary>
    ''' Because objtypeBoth is 0, an unset objtypesEnum field, such as ExcelChangeLine.ObjType in a
    ''' new instance, reads as objtypeBoth.
    ''' </summary>
    objtypeBoth = 0
    objtypeJct = 1
    objtypePipe = 2
    objtypeGroup = 3
    objtypeAnnotation = 4
    objtypeAddLoss = 5
    objtypeRawData = 6
    objtypeFlange_DEAD = 7
    objtypeEnergy = 8
    objtypePipeInternal = 11
    objtypePipeOptOutput = 12
    objtypePipeJctAnnotation = 13
    objtypeSummaryTables = 20
    objtypePumpSummary = 21
    objtypeHexSummary = 22
    objtypeValveSummary = 23
    objtypeCostReport = 24
    objtypePipeHTOutput = 30
    objtypeTankSummary = 26
    objtypeSlurryOutput = 27
    objtypeDatabase = 30
    objtypePipeTransient = 31
    objtypeJctTransient = 32
    objtypePumpTransient = 33
    objtypeHexTransient = 34
    objtypeValveTransient = 35
    objtypeTankTransient = 36
    objtypePipeRangeSet = 37
    objtypeSlurryTransient = 38
    objtypeForceSet = 39
    objtypeProfileGraph = 40
    objTypePumpSystemCurveGraph = 41
    objtypeGSCVariable = 42
    objtypeGSCGoal = 43
    objtypeSlurrySystemCurveGraph = 44
    objtypePipeTransientMaxMin = 45
    objtypeForceGraph = 46
    objtypePFAGraph = 47
    objtypeXTSTransientGraph = 48
    objtypeTransientPipeGraph = 49
    objtypeTransientJctGraph = 50
    objtypeSizingPipeDesignReq = 51
    objtypeSizingJctDesignReq = 52
    objtypeSizingPumpDesignReq = 53
    objtypeSizingControlValveDesignReq = 54
    objtypeSizingDatabaseSources = 55
    objtypeSizingSizingTable = 56
    objtypeCostReportPipes = 57
    objtypeCostReportJcts = 58

    ''' <summary>
    ''' This is an alias equal to objtypeCostReportJcts (58), not a member of its own. Any loop or
    ''' range check bounded by objtypeLast leaves out every member numbered 59 and up.
    ''' </summary>
    objtypeLast = objtypeCostReportJcts
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      objtypeSetSolver = 59
      objtypeControlReport = 60
      objtypeSizingJunctionDesignReq = 61
      objtypeSmoothingAnnotation = 62
      objtypeAnnotationTextPipeGraph = 63
      objtypeAnnotationLinePipeGraph = 64
      objtypeAnnotationCirclePipeGraph = 65
      objtypeAnnotationSquarePipeGraph = 66
      objTypeAnnotationTextNetwork = 67
      objTypeAnnotationLineNetwork = 68
      objTypeAnnotationCircleNetwork = 69
      objTypeAnnotationSquareNetwork = 70
      objtypeOptCalcSummaryGraph = 71
      objTypePIDCalcGsvTransientGraph = 72
      objTypePIDCalcSystemCurveGraph = 73
      objFMUVariable = 74
      Scenarios = 75
      Physical_Constants = 76
      Global_Options_Enginering = 77
      Global_Options_Financial = 78
      objtypePump = 79
      objtypeValve = 80
      objtypeOChan = 81
      objtypeTank = 82
      objtypeFriendlyName = 83
      objtypePipeOutput = 84
      objtypeJctOutput = 85
      objtypePumpOutput = 86
      objtypeValveOutput = 87
      objtypeOChanOutput = 88
      objtypeTankOutput = 89
      objtypeSSLOutput = 90
      objtypeCostPipeSolverOutput = 91
      objtypeCostJctSolverOutput = 92
      objtypeCostJctOutput = 93
      objtypeCostPipeOutput = 94
      objtypeSSValvHeadLoss = 95
      objtypePrincipalFlowCV = 96
      objtypeSSValvOrifice = 97
      objtypeGroupMaxMin = 98
      objtypeGroupSum = 99
      objtypeCkValve = 100
      objtypeControlValve = 101
      objtypeHex = 102
      objtypeReliefValve = 103
      objtypeThreeWayValve = 104
      objtypeReservoir = 105
      objtypeFlowSplitter = 106
      objtypeFlowKnown = 107
      objtypeCv_JEsp = 108
      objtypeMB_Junction = 109
      objtypeFittings = 110
      objtypeDTWaveSpeedSet = 111
      objtypePipelineLabel = 112
      objtypeLossElementLabel = 113
      objtypePumpTankLabel = 114
      objtypeRegionLabel = 115
      objtypeResultsOnlyLabel = 116
      objtypeContDemandNode = 117
      objtypeTimeSeriesPattern = 118
      objtypeMultiEventLabel = 119
      objtypeOffPageNode = 120
      objtypeZoomLevelLabel = 121
      objtypeCustomPipeSteadyOutput = 122
      objtypeCustomJctSteadyOutput = 123
      objtypeCustomPipeTransientOutput = 124
      objtypeCustomJctTransientOutput = 125
      objtypeCustomSummary = 126
      objtypeDualDiamDynamics = 127
      objtypePipe2PhaseHTOutput = 128
      objtypeRimeIceHTOutput = 129
      objtypePumpTitan = 130
      objtypeValveTitan = 131
      objtypeHeatExch = 132
      objtypeCentrifuge = 133
      objtypePumpTrans = 134
      objtypeValveTrans = 135
      objtypeHexTrans = 136
      objtypeCentTrans = 137
      objtypeGraph = 138
      objtypeTran = 139
      objtypeDisplayClass = 140
      objtypeFixDesignPt = 141
      objtypeSegment = 142
      objtypeControlVolume = 143
      objtypeGraphAnnotation = 144
      objtypeLimitPoint = 145
      objtypeTransientGraph = 146
      objtypeValveVolume = 147
      objtypeComponentSlurry = 148
      NewODEComponent = 149
      objtypeAscii = 150
      objtypeJBranch = 151
      objtypeCJct = 152
      objtypeLoss = 154
      objtypeNone = 155
      objtypeSupplyBoundary = 156
      objtypeDischargeBoundary = 157
      objtypeBackPressure = 158
      objtypeModel = 159
  End Enum

  ''' <summary>
  ''' Pairs a parameter ID with its display units text and two grid column positions. As a Structure
  ''' it is copied on assignment, so changing a field of a copy held in a local variable leaves the
  ''' original element unchanged. OutputDisplayUnits starts as Nothing.
  ''' </summary>
  Friend Structure OutputDisplayStruct
    Dim ParamID As Integer
    Dim OutputDisplayUnits As String
    Dim GridColumn As Integer
    Dim TransMaxMinGridCol As Integer
  End Structure

  ''' <summary>
  ''' Implicit values 0 and 1, so ModelDataPref.MDDisplayType reads as mddisplaytypeCurrentOnly
  ''' until it is assigned.
  ''' </summary>
  Friend Enum MDDisplayTypeEnum
    mddisplaytypeCurrentOnly
    mddisplaytypeAncentors
  End Enum

  ''' <summary>
  ''' Numbered implicitly from transteeNone = 0 to transteePrintDebug = 6. The values are
  ''' consecutive rather than powers of two, so combining transteeFlowAvg (1) and transteeKFactorAvg
  ''' (2) with Or gives 3, which reads as transteeKeepPatern.
  ''' </summary>
  Friend Enum TransTeeOptEnum
    transteeNone
    transteeFlowAvg
    transteeKFactorAvg
    transteeKeepPatern
    transteeKeepSteady
    transteeLimitK
    transteePrintDebug
  End Enum

  ''' <summary>
  ''' Implicit values 0 to 2, so an unset field of this type holds kcorrectPipeFriction.
  ''' </summary>
  Friend Enum kcorrectTypeEnum
    kcorrectPipeFriction
    kcorrectATKF
    kcorrectNone_DEAD
  End Enum

  ''' <summary>
  ''' Every Color field of a new instance is Color.Empty and AutoShowGraphGuide is False until
  ''' assigned.
  ''' </summary>
  Public Structure GuideSettingsStruct
    Dim AutoShowGraphGuide As Boolean
    Dim DirectionBubbleBackColor As Color
    Dim DirectionBubbleTextColor As Color
    Dim DirectionBubbleArrowColor As Color
    Dim GuideFirstLevelTileBackColor As Color
    Dim GuideSecondLevelTileBackColor As Color
    Dim GuideThridLevelTileBackColor As Color
  End Structure

  ''' <summary>
  ''' The array fields DefaultFolders, DatabaseLocations and ConfigFileLocations are Nothing until
  ''' assigned or ReDim'd. Copying the structure copies only each array reference, so both copies
  ''' then read and change the same elements. Each array has a Num count field beside it, and the
  ''' structure itself does nothing to keep that count equal to the array length.
  ''' </summary>
  Public Structure GeneralPrefDef
    Dim ShowStartUpWindow As Boolean
    Dim ShowNewVersionWelcomeAtStartup As Integer
    Dim ShowVisualReportWindow As Boolean
    Dim ShowOrthoTips As Boolean
    Dim ShowASFluidAccuracy As Boolean
    Dim ShowForceSetSummaryMessage As Boolean
    Dim ConfirmClearOutput As Integer
    Dim SaveLastScenario As Integer
    Dim PromptWhenOpening As Integer
    Dim HighlightRequired As Boolean
    Dim HighlightColor As Drawing.Color
    Dim MaxDataPointsInTables As Integer
    Dim NumFlashes As Integer
    Dim EnterToCloseForm As Boolean
    Dim DefaultFolder As String
    Dim NumDefaultFolders As Integer
    Dim DefaultFolders() As String
    Dim NumDatabaseLocations As Integer
    Dim DatabaseLocations() As String
    Dim NumConfigFileLocations As Integer
    Dim ConfigFileLocations() As String
    Dim BackupLocation As String
    Dim AutoSave As Integer
    Dim AutoSaveMinutes As Integer
    Dim NumBackups As Integer
    Dim RecoveryFileEnabled As Boolean
    Dim RecoveryFileMinutes As Integer
    Dim FilesInUnicode As Boolean
    Dim WaterhammerAssistantEachRun As Integer
    Dim ExtrapolateData As Integer
    Dim AlwaysSaveTransientJctData As Boolean
    Dim CavitationPressureType As StagStaticTypeEnum
    Dim ShowSectioningDetails As Integer
    Dim DefaultPipeStationsSaved As pipeTransOutFileEnum
    Dim ShowActivateModulesStartup As Boolean
    Dim GraphAnimationFilePreference As String
    Dim NFPAAccessMode As NFPAmodeEnum
    Dim NFPAHWValue As Single
    Dim NFPAPipeMaterial As String
    Dim NFPAAmbientPressure As Single
    Dim NFPAAmbientPressureUnits As String
    Dim LockAfterRun As Boolean
    Dim ScenCompareShowAllObjs As Boolean
    Dim ScenCompareShowAllParams As Boolean
    Dim ScenCompareColorDifferences As Boolean
  End Structure

  ''' <summary>
  ''' ScenarioColors behaves like the arrays in GeneralPrefDef. It is Nothing until sized, it is
  ''' shared by reference when the structure is copied, and the structure does not tie
  ''' NumScenarioColors to its length.
  ''' </summary>
  Public Structure ModelDataPref
    Dim MDDisplayType As MDDisplayTypeEnum
    Dim NumScenarioColors As Integer
    Dim ScenarioColors() As System.Drawing.Color
    Dim DataChangeType As Integer
    Dim DataChangeColor As System.Drawing.Color
    Dim HeaderColor As System.Drawing.Color
    Dim FixedColColor As System.Drawing.Color
    Dim ShowGridsBW As Boolean
    Dim PipeElevStyle As Integer
    Dim ShowJctRawData As Integer
    Dim ShowDesignAlerts As Integer
    Dim ShowForceSets As Integer
    Dim IncludeBillOfMaterials As Integer
    Dim ShowJctConnectors As Boolean
  End Structure

  ''' <summary>
  ''' Icon, rotation and color come in three separate sets: UserDefault, RENVEVIA and Revert. Setting
  ''' one set leaves the other two unchanged.
  ''' </summary>
  Public Structure ToolboxInfo
    Dim Position As Integer
    Dim UserDefaultIcon As Integer
    Dim UserDefaultRotation As Integer
    Dim RENVEVIAPosition As Integer
    Dim RENVEVIADefaultIcon As Integer
    Dim RENVEVIADefaultRotation As Integer
    Dim ShowShortcutButton As Boolean
    Dim ShowShortcutLabel As Boolean
    Dim RENVEVIADefaultColor As System.Drawing.Color
    Dim UserDefaultColor As System.Drawing.Color
    Dim RevertDefaultIcon As Integer
    Dim RevertDefaultRotation As Integer
    Dim RevertDefaultColor AS System.Drawing.Color
  End Structure

  ''' <summary>
  ''' UpJct and DownJct are plain Integers that default to 0. The structure keeps no link from them
  ''' to any junction record.
  ''' </summary>
  Public Structure JctDeltaType
    Dim DeltaType As Integer
    Dim JctDeltaUnits As String
    Dim UpJct As Integer
    Dim DownJct As Integer
  End Structure

  ''' <summary>
  ''' CustomComponentList and CustomMaterialInfo both carry SourceDBIndex as an Integer index rather
  ''' than an object reference, and it is 0 in a new instance.
  ''' </summary>
  Public Structure CustomComponentList
    Dim Name As String
    Dim Icon As Integer
    Dim SourceDBIndex As Integer
  End Structure

  Public Structure CustomMaterialInfo
    Dim Material As String
    Dim Size As String
    Dim Type As String
    ''' <summary>
    ''' ID and Roughness are Single values stored beside free-text unit strings. Each number means
    ''' something only together with IDUnits or RoughnessUnits, and no conversion happens here.
    ''' </summary>
    Dim ID As Single
    Dim IDUnits As String
    Dim RoughnessType As Integer
    Dim Roughness As Single
    Dim RoughnessUnits As String
    Dim SourceDBIndex As Integer
  End Structure

  Friend Enum PFAPulseSourceEnum
    PFAPulseSourcePDPump
    PFAPulseSourceOther
  End Enum

  Friend Enum JctIconStyleEnum
    jcticonstyleClassic
    jcticonstyleTransparent
  End Enum

  ''' <summary>
  ''' Implicit values 0 and 1, so an unset field of this type reads as pfacutofftypeUser.
  ''' </summary>
  Friend Enum pfacutofftypeEnum
    pfacutofftypeUser '(time)
    pfacutofftypePDPump
  End Enum

  ''' <summary>
  ''' Private, so only code inside the ComponentData module can use it. It holds one change row: the
  ''' target object is given by ObjType plus ObjID and the parameter by PrameterID. It has three
  ''' typed value slots plus ChangeValueAsString, and nothing in the structure records which slot is
  ''' in use.
  ''' </summary>
  Private Structure ExcelChangeLine
    Dim ObjType As objtypesEnum
    Dim ObjID As Integer
    ''' <summary>
    ''' The pipe and junction members of ChangeParamsEnum reuse the same small numbers, so ObjType
    ''' is needed to tell which parameter this value names.
    ''' </summary>
    Dim PrameterID As ChangeParamsEnum
    Dim ChangeCode As ChangeCodeEnum
    Dim NewSingleParam As Single
    Dim NewIntParam As Integer
    Dim NewStringParam As String
    Dim ScenarioPath As String
    Dim ScenarioIndex As Integer
    Dim ChangeValueAsString As String
    Dim ErrorFlag As ChangeObjErrorEnum
    Dim ExcelErrorString As String 'can be populated by the excel macro
    Dim RowNum As Integer
  End Structure

  ''' <summary>
  ''' Every value is explicit, and the values are grouped in blocks: pipe members from 1 to 45,
  ''' common junction members from 1 to 9, then one block per junction kind, for example 100 for
  ''' branch, 200 for tank and 2800 for weir. Members of one kind stay inside their block.
  ''' </summary>
  Public Enum ChangeParamsEnum
    prmPipeDesignFctAddLoss = 1
    prmPipeDesignFctHT = 2
    prmPipeDesignFct = 3
    prmPipeSpecialCond = 4
    prmPipeOptLevel = 5
    prmPipeScaleFactor = 6
    prmPipeName = 7
    prmPipeInitialGuessFlowrate = 8
    prmPipeLength = 10
    prmPipeNominalSizeSet = 11
    prmPipeNominalSizeInc = 12
    prmPipeNominalTypeSet = 13
    prmPipeID = 15
    prmPipeDuctHeight = 16
    prmPipeDuctWidth = 17
    prmPipeFlowArea = 18
    prmPipeWetPerim = 19
    prmPipeSpecifiedLoss = 20
    prmPipeRoughnessValue = 30
    prmPipeHeatFlux = 31
    prmPipeHeatRate = 32
    prmPipeAmbTemp = 33
    prmPipeAmbVelocity = 34
    prmPipeSoilTemp = 35
    prmPipeBuriedDepth = 36
    prmPipeWallThickness = 37
    prmPipeModElasticity = 38
    prmPipePoissonRatio = 39
    prmPipeUserWavespeed = 40
    prmPipeUserExtConvectionCoeff = 41
    prmPipeUserIntConvectionCoeff = 42
    prmPipeAnnularOD = 43
    prmPipeAnnularID = 44
    prmPipeMaterial = 45

    'junctions
    prmJctCommElevIn = 1
    prmJctCommElevOut = 2
    prmJctCommDesignFct = 3
    prmJctCommSpecialCond = 4
    prmJctCommOptLevel = 5
    prmJctCommName = 7
    prmJctCommInitialGuessPressure = 8
    prmJctCommInitialGuessTemperature = 9

    ''' <summary>
    ''' The blocks are not in numeric order: 2500 comes before 500 and 100. Since every value is
    ''' explicit, where a block sits in the source has no effect.
    ''' </summary>
    prmJctAirValveType = 2500
    prmJctAirValveOrificeCdAInflow = 2501
    prmJctAirValveOrificeCdAOutflow = 2502
    prmJctAirValveOrificeCdAIntermediate = 2503
    prmJctAirValveGasPressure = 2504
    prmJctAirValveGasTemperature = 2505
    prmJctAirValveInitialGasMass = 2506
    prmJctAirValveCrackPressure = 2507
    prmJctAirValveTrigger = 2508

    prmJctAChangeLossValue = 500
    prmJctAChangeCdA = 501

    prmJctBranchImposedFlow = 100
    prmJctBranchImposedTemp = 101

    prmJctCheckVlvLossValue = 1000
    prmJctCheckVlvFBArea = 1001
    prmJctCheckVlvEstVelDecelerationInterval = 1002
    prmJctCheckVlvFBSwingDistanceToCG = 1003
    prmJctCheckVlvCustomVelForwardCloseVelocity = 1004
    prmJctCheckVlvFBSwingInertia = 1005
    prmJctCheckVlvFBTransMaxLength = 1006
    prmJctCheckVlvEstVelMinVelocityToOpen = 1007
    prmJctCheckVlvCustomVelPressureToOpen = 1008
    prmJctCheckVlvFBSpringConst = 1009
    prmJctCheckVlvFBTransSpringForce = 1010
    prmJctCheckVlvFBSwingSpringTorque = 1011
    prmJctCheckVlvFBWeight = 1012
    prmJctCheckVlvXt = 1013
    prmJctCheckVlvCdA = 1014

    prmJctCtrlValveSetting = 900
    prmJctCtrlValveFullOpenLoss = 901
    prmJctCtrlValveXt = 902

    prmJctElbowLossValue = 600
    prmJctElbowCdA = 601

    prmJctFlowKnownFlowSet = 300
    prmJctFlowKnownFlowTemp = 301

    prmJctGasAccInitialGas = 2200
    prmJctGasAccPolyConst = 2201
    prmJctGasAccTankVolume = 2202
    prmJctGasAccTankHeight = 2203
    prmJctGasAccTankLength = 2204
    prmJctGasAccTankDiameter = 2205
    prmJctGasAccTankMaxGasVolume = 2206
    prmJctGasAccTankMinGasVolume = 2207
    prmJctGasAccTankPrechargePress = 2208
    prmJctGasAccTankPrechargeVol = 2209
    prmJctGasAccTankPrechargeTemp = 2210

    prmJctGenCompLossValue = 2000
    prmJctGenCompCdA = 2001

    prmJctHEXLossValue = 1500
    prmJctHEXHeatRate = 1501
    prmJctHEXControlTemp = 1502
    prmJctHEXSecFlow = 1503
    prmJctHEXSecTemp = 1504
    prmJctHEXSecSpecHeat = 1505
    prmJctHEXOverallHTCoef = 1506
    prmJctHEXHTArea = 1507
    prmJctHEXDesignFctHT = 1508
    prmJctHEXThermalModel = 1509
    prmJctHEXSecConvectCoef = 1510
    prmJctHEXOverallUCalculationMode = 1511
    prmJctHEXReferenceConvectionCoef = 1512
    prmJctHEXReferenceMassFlow = 1513
    prmJctHEXReferenceDynamicViscosity = 1514
    prmJctHEXReynoldsRatioExponent = 1515
    prmJctHEXConductionCoefficient = 1516
    prmJctHEXEffectiveConductiveLength = 1517

    prmJctLiquidAccInitialVolume = 2300
    prmJctLiquidAccElasticity = 2301

    prmJctOrificeLossValue = 1200
    prmJctOrificeBackPres = 1201
    prmJctOrificeBackTemp = 1202
    prmJctOrificeAreaOrDiameter = 1203
    prmJctOrificeCdA = 1204

    prmJctPresKnownPressureSet = 400
    prmJctPresKnownTemp = 401
    prmJctPresKnownCdA = 402

    prmJctPumpSpeed = 1700
    prmJctPumpFlow = 1701
    prmJctPumpControlPoint = 1702
    prmJctPumpSpeedRPM = 1703
    prmJctPumpChkVlvVelToClose = 1704
    prmJctPumpChkVlvDeltaHeadReopen = 1705
    prmJctPumpSubmergedSuctionPress = 1706
    prmJctPumpImpellerRatioPct = 1707
    prmJctPumpPDNumHeads = 1708
    prmJctPumpPDOperatingSpeed = 1709
    prmJctPumpNominalEff = 1710
    prmJctPumpSurfacePressureHGL = 1711
    prmJctPumpLiquidDepth = 1712
    prmJctPumpSuctionTeperature = 1713
    prmJctPumpPolyConst = 1714

    prmJctReliefVlvLossValue = 2100
    prmJctReliefVlvSetPres = 2101
    prmJctReliefVlvBackPres = 2102
    prmJctReliefVlvXt = 2103
    prmJctReliefVlvCdA = 2104
    prmJctReliefVlvBlowdownPres = 2105
    prmJctReliefVlvOverPres = 2106
    prmJctReliefVlvRemoteHighPres = 2107
    prmJctReliefVlvRemoteLowPres = 2108
    prmJctReliefVlvExitTemp = 2109

    prmJctScreenLossValue = 1400
    prmJctScreenCdA = 1401

    prmJctSprayLossValue = 1600
    prmJctSprayFlowArea = 1601
    prmJctSprayNumHoles = 1602
    prmJctSprayExitPres = 1603
    prmJctSprayExitTemp = 1604
    prmJctSprayCdA = 1605
    prmJctSprayGeometry = 1606
    prmJctSprayExitType = 1607
    prmJctSprayLossType = 1608

    prmJctSurgeTankSurfacePres = 2400
    prmJctSurgeTankContArea = 2401

    prmJctTankSurfPres = 200
    prmJctTankTemp = 201
    prmJctTankLiqSurfElev = 202
    prmJctTankLiqSurfType = 203
    prmJctTankBottomElev = 204
    prmJctTankArea = 205

    prmJctThreeWayValveOpenPercentage = 2700
    prmJctVlvLossValue = 800
    prmJctVlvRestrictArea = 801
    prmJctVlvOpenPercentage = 802
    prmJctVlvBackPres = 803
    prmJctVlvBackTemp = 804
    prmJctVlvXt = 805
    prmJctVlvCdA = 806

    prmJctVenturiLossValue = 1300
    prmJctVenturiCdA = 1301
    prmJctVenturiFlowArea = 1302

    prmJctWeirType = 2800
    prmJctWeirSurfacePres = 2801
    prmJctWeirNotchWidth = 2802
    prmJctWeirChannelWidth = 2803
    prmJctWeirUpstreamBottomElev = 2804
    prmJctWeirUpstreamWeirHeight = 2805
    prmJctWeirUpstreamArea = 2806
    prmJctWeirDownstreamBottomElev = 2807
    prmJctWeirDownstreamWeirHeight = 2808
    prmJctWeirDownstreamArea = 2809
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      prmPipeNameValue = 2810
      prmJctHEXSecConvectionCoeff = 2811
      prmJctHEXOverallUCalcMode = 2812
      prmJctHEXRefConvectionCoeff = 2813
      prmJctHEXRefMassFlow = 2814
      prmJctHEXRefDynamicViscosity = 2815
      prmJctHEXMetalConductivity = 2816
      prmJctHEXConductiveLength = 2817
  End Enum

  ''' <summary>
  ''' Implicit values Always = 0, OnError = 1 and Never = 2, so an unset field of this type reads as
  ''' Always.
  ''' </summary>
  Public Enum CheckpointDiagFreq
    Always
    OnError
    Never
  End Enum

End Module
