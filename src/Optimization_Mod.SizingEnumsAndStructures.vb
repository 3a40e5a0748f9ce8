Option Strict Off
Option Explicit On
Imports System.Diagnostics.CodeAnalysis
Partial Module Optimization_Mod

#Region "Sizing Objects"
  'Sizing Objective Types
  Friend Enum optobjCategoryEnum
    optobjCatEngineering = 11 'Engineering parameters
    optobjCatMonetary = 10 'Pipe Cost
    optobjCatNonMonetary = 12 'Health, environment, aesthetics, other non-monetary factors
    optobjCatLastValue = optobjCatNonMonetary
  End Enum
  'Cost Database Costper Types
  Friend Enum costperEnum
    costperItem = 1
    costperTime = 2
    costperLength = 3
    costperDiameter = 4
    costperWeight = 5
    costperPower = 6
    costperEnergy = 7
    costperVelocity = 8
    costperPressure = 9
    costperTimeperItem = 10
    costperTimeperLength = 11
    costperTimeperMass = 12
    ''' <summary>
    ''' This is an alias of costperTimeperMass (12), not a separate cost type.
    ''' </summary>
    costperMax = 12
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      costperInvalid = 13
  End Enum
  'Cost Database Setting types
  Friend Enum costsettingtypeEnum
    ''' <summary>
    ''' Starting at 0 makes initial cost the default for a field that was never set.
    ''' </summary>
    costsettingtypeInitialCost = 0
    costsettingtypeInitialCostShowEnergy = 1
    costsettingtypeRecurringCost = 2
    costsettingtypeRecurringCostWithLimit = 3
  End Enum
  'Optimization equation constraint sense types
  Friend Enum ConstraintMinMaxEnum
    ConstraintMin = -1
    ''' <summary>
    ''' Undefined is 0, so a field of this type that was never assigned reads as undefined.
    ''' </summary>
    ConstraintUndefined = 0
    ConstraintMax = 1
  End Enum
  'Optimization Results trend types
  Friend Structure EnergyCostInfo
    Public EnergyCostDBFileName As String
    Public EnergyCost As Single
    Public EnergyCostUnits As String
    Public EnergyCostPerUnits As String
    Public EnergyCostScaleTable As String
  End Structure
  Friend Structure CVListData
    Public ListName As String
    Public NumCVsInList As Integer
    Public CVName() As String
    Public CVCustomIndex() As Integer
    Public CVSource() As Integer
  End Structure

  Friend Structure JctListData
    Public ListName As String
    Public NumJctsInList As Integer
    Public JctName() As String
    Public JctCustomIndex() As Integer
    Public JctSource() As Integer
  End Structure
  Friend Structure PumpListData
    Public ListName As String
    Public NumPumpsInList As Integer
    Public PumpName() As String
    Public PumpCustomIndex() As Integer
    Public PumpSource() As Integer
    Public PumpPower() As String
  End Structure
#End Region
#Region "Pipe Coms for Sizing"
  'Communicating Pipe Group Types
  Private Enum sizegroupEnum
    sizegroupPipes = 0 'Regular nodes
    sizegroupBasis = 1 'Pipes that the pipe is com to
    sizegroupNone = 2 'no coms for this pipe
    sizegroupRegular = 3 'Other non-commed pipes
    sizegroupDependent = 4 'Dependent pipes
    sizegroupGroup = 5 'IN a group
    sizegroupErr = 6
  End Enum
#End Region
#Region "Optimization Parameters"
  '=================================================================================
  'Variables that will be needed for setting default parameters
  '=================================================================================
  Friend Enum OptDefaultModifiersType
    DefaultAllMods = 0
    DefaultGradientMods = 1
    DefaultGeneticMods = 2
  End Enum
  'DOT Control
  Friend Enum DOTCtrlEnum
    DOTCtrlITMAX = 1
    DOTCtrlITRMOP
    DOTCtrlJTMAX
    DOTCtrlITRMST
    DOTCtrlCT
    DOTCtrlCTMIN
    DOTCtrlDABOBJ
    DOTCtrlDELOBJ
    DOTCtrlFDCH
    DOTCtrlFDCHM
    DOTCtrlPENALT
    DOTCtrlPMULT
    DOTCtrlBBPENALTY
    DOTCtrlNDSCRT
    DOTCtrlConstraintScaleFactor
    DOTCtrlConstraintTolScaleFactor
    DOTCtrlObjScaleValue
    DOTCtrlIPRINT
    DOTCtrlOPTDEBUG
    DOTCtrlIGRAD
    DOTCtrlDVScaleValue
    DOTCtrlMaxMoveIncrease
    DOTCtrlMaxMoveDecrease
    DOTCtrlGoalWeighting
    DOTCtrlSearchMethod ' pick discrete penalty function and /or add and extra hold back range based on the discrete search scope.
    DOTCtrlGoalSeekMethod
    DOTCtrlBetaInitial
    DOTCtrlDiscInitialPenaltyMult
    DOTCtrlDiscMultOnAdditionalIter 'the discrete penalty is multiplied by this value each time DOT is run at a vertex during additional iterations.
    ''' <summary>
    ''' With members numbered from 1, LastEnumMember also equals the count: 29 members, so it is 29.
    ''' </summary>
    LastEnumMember = DOTCtrlDiscMultOnAdditionalIter
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      DOTCtrlDelOBJ1 = 30
      DOTCtrlDelX = 31
      DOTCtrlMU = 32
      DOTCtrlEPS = 33
      DOTCtrlSizingDelS = 34
      DOTCtrlSizingDelX = 35
      DOTCtrlIPKM = 36
      DOTCtrlDelS = 37
      DOTCtrlDelOBJ2 = 38
      DOTCtrlSCAL = 39
      DOTCtrlALM = 40
      DOTCtrlCP1 = 41
      DOTCtrlSNIFT = 42
      DOTCtrlKSTART = 43
      DOTCtrlDelCT = 44
      DOTCtrlRS = 45
      DOTCtrlTHETAS = 46
      DOTCtrlPHI = 47
      DOTCtrlNLCV = 48
      DOTCtrlNOBJ = 49
  End Enum
  'GA Control
  Friend Enum GACtrlEnum
    GACtrlNPOPAUTO = 1
    GACtrlNPOP
    GACtrlNGEN
    GACtrlNRSEED
    GACtrlNGCNVG
    GACtrlNDISC
    GACtrlFPC
    GACtrlCTMIN
    GACtrlFPM
    GACtrlFPENALTY
    GACtrlFBONUS
    GACtrlOPTDEBUG
    GACtrlCrossoverDistribution
    GACtrlMutationDistribution
    GACtrlDesiredObjectScaledFactor
    GACtrlCommonDesignReqScaleFactor
    GACtrlViolatedTolDesignReqScaleFactor
    ''' <summary>
    ''' Numbered from 1 like the DOT enum: 17 members, so LastEnumMember is 17.
    ''' </summary>
    LastEnumMember = GACtrlViolatedTolDesignReqScaleFactor
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      GACtrlICAUTO = 18
  End Enum
  'PS Control
  Friend Enum PSCtrlEnum
    ''' <summary>
    ''' This enum has no explicit start and begins at 0, unlike the DOT and GA enums, which begin at
    ''' 1.
    ''' </summary>
    PSCtrlNumDiscrete
    PSCtrlUserSpecPopMult
    PSCtrlnPointsInPop
    PSCtrlnMaxIters
    PSCtrlMinIters
    PSCtrlNumConsecutiveItersForConvergence
    PSCtrlSeedValue
    PSCtrlViolatedConstraintTol
    PSCtrlConvAbsTol
    PSCtrlConvRelTol
    PSCtrlInertia
    PSCtrlTrustInSelfC1
    PSCtrlTrustInSwarmC2
    ''' <summary>
    ''' Because this enum starts at 0, the count is LastEnumMember + 1: 13 members, last value 12.
    ''' </summary>
    LastEnumMember = PSCtrlTrustInSwarmC2
  End Enum
  'Enum for telling parser if an OptDebug parameter is real or integer and if it is an array or not
  Friend Enum ParamTypeEnum
    ParamIsInteger
    ParamIsReal
    ParamIsIntegerOutsideArray
    ParamIsRealOutsideArray
  End Enum
  'Strategy
  Friend Enum OptStrategyEnum
    OptStrategyGradient
    OptStrategyGenetic
  End Enum
  'Optimize vs GSC
  Friend Enum OptimizationUseEnum
    OptimizationUseOptimize
    OptimizationUseGSC
  End Enum
  'Method
  Friend Enum optMethodEnum
    ''' <summary>
    ''' A VB enum member may refer to one declared later, so optMethodMin takes the value 1. The
    ''' range 1 to 10 still includes 4 and 9, which are marked as no longer used.
    ''' </summary>
    optMethodMin = optMethodMMFD
    optMethodMMFD = 1
    optMethodSLP = 2
    optMethodSQP = 3
    optMethodPenalty = 4 'no longer used, now uses SLP
    optMethodGA = 5
    optMethodGAWithContinuousMMFD = 6
    optMethodGAWithContinuousSQP = 7
    optMethodGAWithContinuousSLP = 8
    optMethodGAWithContinuousMPM = 9 'No longer used.
    optMethodParticleSwarm = 10
    optMethodMax = optMethodParticleSwarm
    ' Names the code uses for which no stored value is known: numbered after optMethodMax,
    ' so they match no value stored or compared elsewhere.
    optMethodHookeJeeves = 11
    optMethodSimulatedAnnealing = 12
    optMethodDynamicPattern = 13
  End Enum
  Friend Enum gscMethodEnum
    ''' <summary>
    ''' This gives the range 1 to 3, the gradient methods only.
    ''' </summary>
    gscMethodMin = gscMethodMMFD
    gscMethodMMFD = 1
    gscMethodSLP = 2
    gscMethodSQP = 3
    gscMethodMax = gscMethodSQP
    ' The goal-seek methods as GoalSeekMethod holds them: 0 Least Squares, 1 Beta Method
    ' (GetGSCGoalSeekMethodText; the Beta Method's variable in slot 1, SetupDesignVariables).
    SingleObjectiveConst = 1
    MultiObjectiveLS = 0
  End Enum
  'Difference
  Friend Enum optDifferenceEnum
    ''' <summary>
    ''' Here Min is -1 and Max is 0, so central comes before forward in any range check.
    ''' </summary>
    optDifferenceMin = optDifferenceCentral
    optDifferenceCentral = -1
    optDifferenceForward = 0
    optDifferenceMax = optDifferenceForward
  End Enum
  'Communicating Group Types
  Friend Enum comsizegroupEnum
    comsizegroupAllSame = 0
    comsizegroupSeparate = 1
    comsizegroupCustomGroups = 2
  End Enum
  'Discrete search scope
  Friend Enum gscGoalSeekMethodEnum
    ''' <summary>
    ''' The goal seek range is 0 to 1; Max points at Beta.
    ''' </summary>
    gscGoalSeekMethodMax = gscGoalSeekMethodBeta
    gscGoalSeekMethodLS = 0
    gscGoalSeekMethodBeta = 1
  End Enum

  Friend Enum SizingParametersDefaultButtonEnum
    ''' <summary>
    ''' None is 0, so the default value means no button is set.
    ''' </summary>
    None = 0
    SizingParameters
    AdvancedParameters
    GSC
  End Enum
  '=================================================================================
  'Pumps will be handeled VERY differently here compared to other types of optimization.
  'In the Types SizingCompSet and DDCCS below, there is one set of HGL points for each pump
  'and one set of HGL points for each valve.  These points will be maniuplated on an individual parameter basis.
  'If the optimization modification being considered is of a pump, then the HGL and or Q values will
  'be perturbed for that one point.  If it is for a valve, the OptimizeValves value in the pump will
  'be set to true and the proper H and/or Q will be set to the value specified in that pump's OptimizedHGL or OptimizeQ arrays.
  '=============================================================================
  '====Below are the old values
  'Upper and lower Bounds will be set by
  'a new pump database with many of the values computed as described in the Internal Memorandum
  '=================================================================================
#End Region
#Region "Discrete Search Reporting"
  'Target tol types
  '=================================================================================
  'Costing objects
  '=================================================================================
  'Pipe Costing
  'Pipe Cost Scaling (material)
  Friend Structure PipeMaterialInfo
    Dim MSize As String
    Dim MType As String
    Dim TrueDiameter As Single
    Dim UniquePipeIndex As Integer
    'Will be used in rectangular pipes.  If this is TransnetOptGo5 then
    'one list will be found for each dimension (height and width).
    'In TransnetOptGo5 we will see if it is a "special case" to optimize in 1 or 2 dimensions...
    Dim TrueDuctWidth As Single
    Dim TrueDuctHeight As Single
  End Structure
#End Region
#Region "Optimization Objective and Constraints"
  '=================================================================================
  'Prepare and size Recurring Cost with a Time Limit
  '=================================================================================
  'Objects being optimized
  'Optimization equation constraint types
  Friend Enum DesignRequirementTypeEnum
    ''' <summary>
    ''' Pipes is 0, so a field that was never set refers to pipe requirements.
    ''' </summary>
    DesReqsPipes = 0
    DesReqsJcts
    DesReqsPmps
    DesReqsValves
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      DesReqsComp = 4
      DesReqsCV = 5
  End Enum
#End Region
#Region "Not (yet) used"

  'This Enum Is used To determine which undefined items need To be done prior to attempting a BuildCompset call.
  Friend Enum undefinedSizingItemsEnum
    undefinedItemsObjective = 0
    undefinedItemsCostAssignments
    undefinedItemsCandidateSets
    undefinedItemsDesignReq
    undefinedItemsCostDBs
    undefinedItemsMethod
    undefinedItemsDDCS
    ''' <summary>
    ''' This is the last index, not a count: members run 0 to 6, so there are 7 items.
    ''' </summary>
    undefinedItemsMaxIndex = undefinedItemsDDCS
  End Enum

  'Pipe Size Group Data
  'Pipe Group Type list
  Friend Enum tableUsageEnum
    tableUsageNone = 0
    tableUsageMultiplier = 1
    tableUsageCost = 2
      ' Names the code uses for which no stored value is known: numbered after the last
      ' member, so they match no value stored or compared elsewhere.
      tableUsageSizeScale = 3
      tableUsageFlowScale = 4
  End Enum
#End Region
#Region "Generic Data"
  Friend Enum generaloptstrategytypeEnum
    generalstrategyGradient = 0
    generalstrategyGeneticAlgorithm = 1
  End Enum
  ''' <summary>
  ''' The values are distinct powers of two, so several conditions can be joined with Or and tested
  ''' with And. For example, 4 Or 16 = 20 means an empty constraint set together with an overridden
  ''' check valve constraint.
  ''' </summary>
  Private Enum noncriticalEnum
    noncriticalDifferentMST = 1 'Objective is not same as MST
    noncriticalFrictionDataSet = 2 'No friction data set in pipe
    noncriticalConstraintSetEmpty = 4 'There are no constraints
    noncriticalCVConstraints = 8 'Pipes that can't be CV constraints
    noncriticalCheckValveConst = 16 'Check valve constraint overridden
    noncriticalReliefValveConst = 32 'Relief valve constraint overridden
    noncriticalSprayDischargeConst = 64 'Spray discharge constraint

  End Enum
  'Optimizaiton Debug Control Info

  Friend Structure OptDebugControlInfo
    Dim CostDebugOpened As Boolean 'When the Pipe Size Cost application is open
    Dim CostDebugStartIter As Integer 'Starting iteration number for writing debug report
    Dim CostDebugEndIter As Integer 'Ending iteration number for writing debug report
  End Structure

  Friend Structure PipeSizeRangeData
    'Miscellaneous info
    Dim Name As String
    Dim DiameterVariation As Integer
    Dim Material As String
    'Discrete Size list info
    Dim NumDiscreteSizes As Integer
    Dim DiscreteSizeList As PipeMaterialInfo()
    Dim PipeCostDBDesc As String
    Dim AddLossCostDBDesc As String
    Dim FlangeCostDBDesc As String
    Dim NumCostDBsUsed As Integer
    Dim CostDBDesc() As String
    Dim NumAddLosses As Integer
    Dim AddLossID() As Integer
    Dim Geometry As Integer
    Dim NumDiscreteWidths As Integer
    Dim NumDiscreteHeights As Integer
    Dim DiscreteWidthList As PipeMaterialInfo()
    Dim DiscreteHeightList As PipeMaterialInfo()
  End Structure
  Partial Friend Class DependentDesignJunctionManager
    Partial Friend Class DDCJunction

      ''' <summary>
      ''' Only pump and check valve max cost group types are matched here; material and install are
      ''' shared by both, maintenance only by pumps. Any other type falls through and returns 0, the
      ''' Integer default, which looks the same as a stored index of 0.
      ''' </summary>
      Friend Function GetMCGIndex(MCGType As Group_Cls.grouptypeEnum) As Integer
        Select Case MCGType
          Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial,
               Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
            GetMCGIndex = MaxCostGroupMatIndex
          Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall,
               Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
            GetMCGIndex = MaxCostGroupInstIndex
          Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint
            GetMCGIndex = MaxCostGroupMaintIndex
        End Select
      End Function

      'Key = DDC index
      Friend Function Contains(ByVal DDCJctIndex As Integer) As Boolean
        ' List.Contains scans every entry, so the cost grows with the number of junctions in the
        ' group.
        Contains = DDCJunctionIndices.Contains(DDCJctIndex)
      End Function
      Friend ReadOnly Property GetDDCJcts() As List(Of Integer)
        Get
          ' This hands back the internal list itself, so callers who add or remove items change
          ' this junction's membership.
          GetDDCJcts = DDCJunctionIndices
        End Get
      End Property

      ''' <summary>
      ''' Only the junction indices are copied, not the max cost group indices. The list is cleared
      ''' before the loop, so passing this same instance leaves it empty.
      ''' </summary>
      Friend Sub CopyMeFrom(ByVal otherDDCJct As DDCJunction)
        DDCJunctionIndices.Clear()
        ' Values are added one by one, so later edits to the other list do not show up here.
        For Each DDCJctIndex As Integer In otherDDCJct.DDCJunctionIndices
          DDCJunctionIndices.Add(DDCJctIndex)
        Next
      End Sub
    End Class
  End Class
#End Region
End Module
