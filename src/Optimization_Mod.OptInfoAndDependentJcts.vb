' Builds, copies and compares the optimization settings held in OptimizationInfo, and keeps the
' DependentDesignJunctionManager that records dependent-design junctions. Initialize fills three
' control tables: DOTCtrlData (entries 1 to 29), GACtrlData (entries 1 to 17) and the PSCtrlData
' dictionary keyed by PSCtrlEnum. Each entry is an OptCtrlInfo built from a number, a
' ParamTypeEnum, a label and a description, and LoadOptControlDefaults runs last. CopyMeFrom calls
' Initialize and then overwrites the fresh state from another instance, while IsEquivalentTo
' checks the same fields for equality. The manager maps base junction numbers to lists of junction
' indices, and ReconstructOnLoad rebuilds that map from the global pipe and junction arrays.
Option Explicit On
Partial Module Optimization_Mod

#Region "Optimization Info Structure"
    Partial Friend Structure OptimizationInfo

        '================================================================================================
        Friend Sub Initialize()

            'set number of data values in each control data structure array
            NumDOTCtrlData = 29 '1 to NumDOTCtrlData (index zero not used)
            ' These counts set both the array bounds and the loop limits that CopyMeFrom and
            ' IsEquivalentTo use, so adding an entry means raising the matching count here.
            NumGACtrlData = 17 '1 to NumGACtrlData (index zero not used)
            '
            'dimension arrays to their minimum required size
            ReDim ObjectiveCostType(14)
            ' ReDim with an upper bound of N gives N+1 slots (0 to N), so DOTCtrlData has 30 slots
            ' and slot 0 stays Nothing. The copy loop skips Nothing entries, and the compare loop
            ' starts at 1.
            ReDim DOTCtrlData(NumDOTCtrlData)
            ReDim GACtrlData(NumGACtrlData)
            ' The particle swarm table is a dictionary with no count field. Because a new one is
            ' created here, Initialize can run more than once, as CopyMeFrom does, without Add
            ' failing on a key that is already present.
            PSCtrlData = New Dictionary(Of PSCtrlEnum, OptCtrlInfo)
            InfoOnlyCostTypes = New List(Of GlobalDeclarations.optobjCostTypeEnum)

            ' Seeded from the general preferences here. CopyMeFrom replaces it with the source's
            ' value, and IsEquivalentTo ignores it.
            LockAfterRun = GeneralPref.LockAfterRun
            ' Seven lock flags, indices 0 to 6, which match the fixed 0 To 6 loop in CopyMeFrom.
            ReDim PanelLockStatus(6)

            OptLevelIsDiscrete = False
            ShowOnlyCommonSizingMethods = True
            ' Every call to Initialize discards the previous manager and its junction records, and
            ' replaces it with an empty one.
            DependentDesignJctMgr = New DependentDesignJunctionManager

            'control parameter set 1
            DOTCtrlData(1) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsInteger, "Maximum Iterations",
                "Maximum number of iterations allowed at the sizing level. One sizing " &
                "iteration generally requires many model solutions.")
            DOTCtrlData(2) = New OptCtrlInfo(4,
                ParamTypeEnum.ParamIsInteger, "Consecutive Iterations for Convergence",
                "Number of consecutive iterations on the sizing level for which the absolute or relative tolerance must be met to indicate convergence.")
            DOTCtrlData(3) = New OptCtrlInfo(8,
                ParamTypeEnum.ParamIsInteger, "Maximum Sub-Problem Iterations", "Maximum number of iterations allowed for the approximation sub-problem.")
            DOTCtrlData(4) = New OptCtrlInfo(9,
                ParamTypeEnum.ParamIsInteger, "Consecutive Sub-Problem Iterations for Convergence",
                "Number of consecutive iterations for the approximation sub-problem for which the absolute or relative tolerance must be met to indicate convergence.")
            ' The first constructor argument repeats across parameter types. For example, 3 is
            ' used by entries 1 (integer), 7 (real) and 16 (real outside array), so within this
            ' array only the pair of number and type differs from entry to entry.
            DOTCtrlData(5) = New OptCtrlInfo(1,
                ParamTypeEnum.ParamIsReal, "Active Design Requirement Tolerance",
                "A design requirement is active if the actual parameter value is " &
                "within this fraction of the requirement. This should be a small " &
                "negative number, indicating that the design requirement is active " &
                "but not violated.")
            DOTCtrlData(6) = New OptCtrlInfo(2,
                ParamTypeEnum.ParamIsReal, "Violated Design Requirement Tolerance",
                "A design requirement is violated if its actual parameter value is " &
                "larger than this fraction of the requirement. This allows some " &
                "violation of design requirements for numeric stability. It " &
                "should not be modified to attain flexibility in the sizing solution.")
            ' 0.003: the default ResetDefaults gives the GA's and PS's twins of this tolerance
            ' (Optimization_Mod.OptimizeContinuousAndDefaults.vb:384-386, with a DOT line beside them), none of which lands:
            ' ResetDefaults stops at its first line (DOTCtrlEPS, past this array).
            DOTCtrlData(6).ParamVal = 0.003
            DOTCtrlData(7) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsReal, "Absolute Objective Convergence", "This value is multiplied by the " &
                "initial value of the objective, with the result being used as " &
                "the maximum absolute change in the objective between iterations " &
                "to indicate convergence.")
            DOTCtrlData(8) = New OptCtrlInfo(4,
                ParamTypeEnum.ParamIsReal, "Relative Objective Convergence", "The maximum relative change in " &
                "the objective between iterations to indicate convergence.")
            DOTCtrlData(9) = New OptCtrlInfo(9,
                ParamTypeEnum.ParamIsReal, "Relative Finite Difference Step Size", "Relative change of " &
                "pipe sizes when calculating finite difference.")
            DOTCtrlData(10) = New OptCtrlInfo(10,
                ParamTypeEnum.ParamIsReal, "Absolute Finite Difference Step Size", "Absolute change of pipe sizes, in feet, when calculating finite difference. Used to prevent poor gradients when the relative pipe size change would be smaller than this value.")
            DOTCtrlData(11) = New OptCtrlInfo(17,
                ParamTypeEnum.ParamIsReal, "Initial Penalty Multiplier", "Penalty on the objective for infeasible solutions on the first continuous sizing iteration.")
            DOTCtrlData(12) = New OptCtrlInfo(18,
                ParamTypeEnum.ParamIsReal, "Penalty Parameter Multiplier", "The penalty on the objective for infeasible solutions is " &
                "increased by this factor every continuous sizing iteration.")
            DOTCtrlData(13) = New OptCtrlInfo(1,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Maximum Design Variables for Branch and Bound",
                "Automatically use the Sequential Unconstrained method if the number of Independent Pipe Sizes exceeds this value.")
            'control parameters set 2
            DOTCtrlData(14) = New OptCtrlInfo(7,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Discretes Around Penalty Method Continuous",
                "Number of discrete iterations to run. Multiple iterations may allow " &
                "the solution to move several discrete sizes away from the continuous " &
                "solution.")
            DOTCtrlData(15) = New OptCtrlInfo(2,
                ParamTypeEnum.ParamIsRealOutsideArray, "Additional Design Requirement Scale Factor",
                "Actual parameter values are always internally normalized to the value of the design requirement. " &
                "Scale the actual value of a parameter by this additional factor.")
            DOTCtrlData(16) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsRealOutsideArray, "Additional Design Requirement Tolerance Scale Factor",
                "Reduces the allowance for violated design requirements by this factor.")
            DOTCtrlData(17) = New OptCtrlInfo(4,
                ParamTypeEnum.ParamIsRealOutsideArray, "Desired Objective Scaled Value",
                "The objective is internally scaled to this value, which can improve numeric stability - actual " &
                "objective values are unaffected. Set to -1 for no scaling.")
            ' OptOutFileName is joined into the description once, when Initialize runs, so a later
            ' change to that name does not change this text.
            DOTCtrlData(18) = New OptCtrlInfo(5,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Print Formatted Debug File", "Print a formatted debug file. Print levels are 0-7. Value of 6 is recommended for debugging. File is called '" & OptOutFileName & "'.")
            ' UpdateAFTDebugFileDescription replaces this whole entry with one naming the current
            ' sizing debug file. Because it builds a new object, any ParamVal held by the entry it
            ' replaces is not carried over.
            DOTCtrlData(19) = New OptCtrlInfo(6,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Print Text Debug File", "Print a text debug file. File is called 'siz_aft.txt'.")
            'DOT used to generate gradients directly, but we now always do our own finite difference.
            DOTCtrlData(20) = New OptCtrlInfo(1,
                ParamTypeEnum.ParamIsInteger, "Gradient Method", "Finite difference method for calculating gradients.")
            ' Entry 20 is an integer-type parameter numbered 1. Entries 13 and 18 also use small
            ' numbers, but they are of the outside-array types.
            DOTCtrlData(21) = New OptCtrlInfo(8,
                ParamTypeEnum.ParamIsRealOutsideArray, "Desired Design Variable Scaled Values",
                "The value that all design variables should be scaled to. Default of 1 is " &
                "recommended. Set to -1 for no scaling.")
            ' Entries 22 and 23 have empty labels, so only their descriptions tell them apart.
            DOTCtrlData(22) = New OptCtrlInfo(9,
                ParamTypeEnum.ParamIsRealOutsideArray, "", "Maximum allowed percent increase in design variable values when they are not on a discrete value.")
            DOTCtrlData(23) = New OptCtrlInfo(10,
                ParamTypeEnum.ParamIsRealOutsideArray, "", "Maximum allowed percent decrease in design variable values when they are not on a discrete value.")
            DOTCtrlData(24) = New OptCtrlInfo(11,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Weighting Factors for Goals",
                "Weighting factors for goals. Only useful when there are multiple goals. If a goal is not being reached, increase its weighting factor.")
            'these values are not normally accessed via the user interface controls for setting each parameter
            DOTCtrlData(26) = New OptCtrlInfo(12,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Goal Seek Method", "Goal seeking method. The numerical method used to satisfy the goals.")
            ' Entries 25 to 27 get their values directly, and 26 is built before 25. Each index is
            ' assigned on its own, so that order has no effect. All these direct values, and the
            ' one on entry 6, are in place before LoadOptControlDefaults runs at the end of this
            ' Sub, so anything that call writes to the same entries takes their place.
            DOTCtrlData(26).ParamVal = 0 'set the value
            DOTCtrlData(25) = New OptCtrlInfo(13,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Search Method", "Searching method. The numerical searching method used for searching the design space.")
            DOTCtrlData(25).ParamVal = 1 'set the value
            DOTCtrlData(27) = New OptCtrlInfo(14,
                    ParamTypeEnum.ParamIsRealOutsideArray, "Beta Initial",
                    "Initial Beta value used when applying the Beta Method to goal seeking.")
            DOTCtrlData(27).ParamVal = -1.0     'set the value

            ' Entries 28 and 29 are the only DOT entries numbered -1. GA entries 13 to 17 and
            ' several particle swarm entries use -1 as well.
            DOTCtrlData(28) = New OptCtrlInfo(-1,
                ParamTypeEnum.ParamIsRealOutsideArray, "Discrete Initial Penalty Multiplier", "Penalty on the objective for infeasible solutions on the first discrete sizing iteration. Non-discrete sizes are considered infeasible and penalized.")
            DOTCtrlData(29) = New OptCtrlInfo(-1,
                ParamTypeEnum.ParamIsRealOutsideArray, "Discrete Multiplier on Additional Iterations", "The penalty on the objective for infeasible solutions is " &
                "increased by this factor every discrete sizing iteration.")

            'set control data values for genetic algorithm
            GACtrlData(1) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "User Specified Multiplier",
                "Independently sized pipes have a fixed number of potential discrete sizes " &
                "in their candidate set. The total count of these sizes for all independently " &
                "sized pipes is multiplied by this factor (2 for automatic) to obtain a " &
                "population size.")
            GACtrlData(2) = New OptCtrlInfo(1,
                ParamTypeEnum.ParamIsInteger, "User Specified Population", "Population size for genetic algorithm.")
            GACtrlData(3) = New OptCtrlInfo(2,
                ParamTypeEnum.ParamIsInteger, "Number of Generations",
                "Fixed number of generations for genetic algorithm. The search will " &
                "stop even if the ideal solution has not been found.")
            GACtrlData(4) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsInteger, "Random Number Seed",
                "Seed for genetic algorithm random population generation. " &
                "The same initial population will always be generated with the same seed.")
            ' GA numbers also repeat across types. For example, 1 appears on entry 2 (integer) and
            ' entry 5 (integer outside array).
            GACtrlData(5) = New OptCtrlInfo(1,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Consecutive Unimproved Generations Convergence",
                "If no improvements in the objective occur over this number of generations, " &
                "stop sizing and present the result.")
            GACtrlData(6) = New OptCtrlInfo(2,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Number of Discrete Sizes Above Continuous Optimum",
                "Population size can be reduced by only including discrete sizes near the " &
                "continuous solution. This can significantly reduce runtime at the potential " &
                "cost of a better solution. The total number of discrete sizes is double this value.")
            GACtrlData(7) = New OptCtrlInfo(3,
                ParamTypeEnum.ParamIsReal, "Crossover Rate",
                "The fraction of the population that will be obtained from crossover in a new generation.")

            ' Entry 8 has the same label and description as DOTCtrlData(6) but is a separate
            ' object, so editing one leaves the other unchanged. No direct value is assigned to it
            ' here.
            GACtrlData(8) = New OptCtrlInfo(2,
                ParamTypeEnum.ParamIsReal, "Violated Design Requirement Tolerance",
                "A design requirement is violated if its actual parameter value is " &
                "larger than this fraction of the requirement. This allows some " &
                "violation of design requirements for numeric stability. It " &
                "should not be modified to attain flexibility in the sizing solution.")
            GACtrlData(9) = New OptCtrlInfo(4,
                ParamTypeEnum.ParamIsReal, "Mutation Rate",
                "The probability that any given independent pipe for a particular " &
                "individual solution will be 'mutated' to a new size to maintain " &
                "diversity. Normally defined as the inverse of the number of " &
                "independently sized pipes.")
            GACtrlData(10) = New OptCtrlInfo(5,
                ParamTypeEnum.ParamIsReal, "Penalty Factor", "Penalty multiplier for genetic search.")
            GACtrlData(11) = New OptCtrlInfo(6,
                ParamTypeEnum.ParamIsReal, "Bonus Factor", "Bonus multiplier for genetic search.")
            'not messed with by the user
            GACtrlData(12) = New OptCtrlInfo(4,
                 ParamTypeEnum.ParamIsIntegerOutsideArray, "Print Text Debug File",
                 "Create a detailed optimization-level debug file with scaled " &
                 "inputs and actual parameter values.")
            ' Entries 13 to 17 are the GA entries numbered -1, and they are all of the
            ' real-outside-array type.
            GACtrlData(13) = New OptCtrlInfo(-1,
                 ParamTypeEnum.ParamIsRealOutsideArray, "Distribution Index of Crossover", "This value is " &
                 "inversely proportional to allowed perturbations caused by crossover. That is, " &
                 "a large value will limit the amount of perturbation generated from crossover" &
                 ", whereas a small value will allow significant perturbation.")
            GACtrlData(14) = New OptCtrlInfo(-1,
                 ParamTypeEnum.ParamIsRealOutsideArray, "Distribution Index of Mutation", "This value is " &
                 "inversely proportional to allowed perturbations caused by mutation. That is, " &
                 "a large value will limit the amount of perturbation generated from mutation" &
                 ", whereas a small value will allow significant perturbation.")
            GACtrlData(15) = New OptCtrlInfo(-1,
                 ParamTypeEnum.ParamIsRealOutsideArray, "Desired Object Scaled Factor",
                 "The objective is internally scaled to this value, which can improve numeric stability - actual " &
                 "objective values are unaffected. Set to -1 for no scaling.")
            GACtrlData(16) = New OptCtrlInfo(-1,
                 ParamTypeEnum.ParamIsRealOutsideArray, "Design Requirement Scale Factor", "Actual parameter values are always internally normalized to the value of the design requirement. " &
                "Scale the actual value of a parameter by this additional factor.")
            GACtrlData(17) = New OptCtrlInfo(-1,
                 ParamTypeEnum.ParamIsRealOutsideArray, "Violated Tolerance Design Requirement Scale Factor",
                 "Reduces the allowance for violated design requirements by this factor.")

            'set control data values for particle swarm.
            PSCtrlData.Add(PSCtrlEnum.PSCtrlNumDiscrete, New OptCtrlInfo(-1, ParamTypeEnum.ParamIsIntegerOutsideArray, "Number of Discrete Sizes Above Continuous Optimum",
                "Population size can be reduced by only including discrete sizes near the " &
                "continuous solution. This can significantly reduce runtime at the potential " &
                "cost of a better solution. The total number of discrete sizes is double this value."))
            ' Dictionary.Add throws if a key is already present, so each PSCtrlEnum value may
            ' appear only once in this list.
            PSCtrlData.Add(PSCtrlEnum.PSCtrlUserSpecPopMult, New OptCtrlInfo(-1, ParamTypeEnum.ParamIsRealOutsideArray, "Population Multiplier",
                "Independently sized pipes have a fixed number of potential discrete sizes " &
                "in their candidate set. The total count of these sizes for all independently " &
                "sized pipes is multiplied by this factor (2 for automatic) to obtain a " &
                "population size."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlnPointsInPop, New OptCtrlInfo(-1, ParamTypeEnum.ParamIsInteger, "Number of Points in the Population",
                "Population size for particle swarm."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlnMaxIters, New OptCtrlInfo(1, ParamTypeEnum.ParamIsInteger, "Maximum Number of Iterations",
                "This is the maximum number of iterations allowed."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlMinIters, New OptCtrlInfo(2, ParamTypeEnum.ParamIsInteger, "Minimum Number of Iterations",
                "This is the minimum number of iterations to perform."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlNumConsecutiveItersForConvergence, New OptCtrlInfo(-1, ParamTypeEnum.ParamIsIntegerOutsideArray, "Number of Consecutive Iterations for Convergence.",
                "Number of consecutive iterations for which the " &
                "absolute or relative tolerance must be met to indicate convergence."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlSeedValue, New OptCtrlInfo(4, ParamTypeEnum.ParamIsInteger, "Seed Value",
                "Seed for particle swarm random population generation. " &
                "The same initial population will always be generated with the same seed."))
            ' Unlike the other particle swarm entries, this one is numbered 0.
            PSCtrlData.Add(PSCtrlEnum.PSCtrlViolatedConstraintTol, New OptCtrlInfo(0, ParamTypeEnum.ParamIsReal, "Violated Design Requirement Tolerance",
                "A design requirement is violated if its actual parameter value is " &
                "larger than this fraction of the requirement. This is a very small " &
                "positive number, allowing some design requirement violation. " &
                "This is for numeric stability and should " &
                "not be modified to attain flexibility in the sizing solution."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlConvAbsTol, New OptCtrlInfo(1, ParamTypeEnum.ParamIsReal, "Absolute Convergence Tolerance",
                "The maximum absolute change in the objective between iterations to indicate convergence."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlConvRelTol, New OptCtrlInfo(2, ParamTypeEnum.ParamIsReal, "Relative Convergence Tolerance",
                "The maximum relative change in the objective between iterations to indicate convergence."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlInertia, New OptCtrlInfo(5, ParamTypeEnum.ParamIsReal, "Inertia Weight",
                "'Particles' will tend to continue moving through the design space with some 'inertia'."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlTrustInSelfC1, New OptCtrlInfo(6, ParamTypeEnum.ParamIsReal, "Trust in Self",
                "'Particles' adjust their position based in part on the best result they have attained so far. The higher " &
                "this value, the more weight individual particles will place on their own history."))
            PSCtrlData.Add(PSCtrlEnum.PSCtrlTrustInSwarmC2, New OptCtrlInfo(7, ParamTypeEnum.ParamIsReal, "Trust in Swarm",
                "'Particles' adjust their position based in part on the best result the swarm has attained. The higher this value" &
                ", the more weight individual particles will place on the swarm's history."))

            'set the default values of the parameters.
            LoadOptControlDefaults(Me, False, False, False, True)

        End Sub
        '================================================================================================
        Friend Sub UpdateAFTDebugFileDescription()

            'this entry uses the text debugging file name that is currently associated
            'with the project, since this one has the correct file extension.
            DOTCtrlData(19) = New OptCtrlInfo(6,
                ParamTypeEnum.ParamIsIntegerOutsideArray, "Print Text Debug File", "Print a text debug file. File is called '" & GetAvailableSizingDebugFileName() & "'.")

        End Sub
        '================================================================================================

        Friend Sub CopyMeFrom(OtherOptInfo As OptimizationInfo)

            ' Initialize runs first and resets every field to its defaults. Anything the source
            ' does not overwrite below keeps the value Initialize gave it.
            Dim index As Integer

            ' This sets the arrays back to their Initialize sizes (14, 29 and 17) and the lock
            ' array to 6. The copy loops below depend on those bounds.
            Initialize() 'Initialize new variables

            GeneralStrategy = OtherOptInfo.GeneralStrategy
            OptimizeLevel = OtherOptInfo.OptimizeLevel
            Method = OtherOptInfo.Method
            MinMaxFlag = OtherOptInfo.MinMaxFlag
            ObjectiveCategory = OtherOptInfo.ObjectiveCategory
            NumObjectiveCostTypes = OtherOptInfo.NumObjectiveCostTypes
            ' Only entries 1 to NumObjectiveCostTypes are copied, and the others keep their
            ' Initialize values. The source count must not exceed 14, the bound set by Initialize.
            For index = 1 To NumObjectiveCostTypes
                ObjectiveCostType(index) = OtherOptInfo.ObjectiveCostType(index)
            Next

            ' The list is emptied and then refilled in the source's order. Order matters because
            ' IsEquivalentTo compares the two lists position by position.
            InfoOnlyCostTypes.Clear()
            For index = 0 To OtherOptInfo.InfoOnlyCostTypes.Count - 1
                InfoOnlyCostTypes.Add(OtherOptInfo.InfoOnlyCostTypes(index))
            Next

            MaterialOptLevel = OtherOptInfo.MaterialOptLevel
            InstallOptLevel = OtherOptInfo.InstallOptLevel
            EnergyOptLevel = OtherOptInfo.EnergyOptLevel
            MaintOptLevel = OtherOptInfo.MaintOptLevel

            CostSettingType = OtherOptInfo.CostSettingType
            DependentDesignCase = OtherOptInfo.DependentDesignCase
            DerivativeMethod = OtherOptInfo.DerivativeMethod

            ' The loop below uses the source's count, while the array keeps the size Initialize
            ' gave it. The source count must therefore not exceed 29 here, or 17 for the GA table.
            NumDOTCtrlData = OtherOptInfo.NumDOTCtrlData
            ' The loop starts at 0, but slot 0 is normally Nothing and is skipped by the check. A
            ' source entry that is Nothing leaves the default entry from Initialize in place.
            For index = 0 To NumDOTCtrlData
                If Not OtherOptInfo.DOTCtrlData(index) Is Nothing Then
                    ' A new OptCtrlInfo is built from each source entry, so the two structures do
                    ' not share a reference for this slot.
                    DOTCtrlData(index) = New OptCtrlInfo(OtherOptInfo.DOTCtrlData(index))
                End If
            Next index

            NumGACtrlData = OtherOptInfo.NumGACtrlData
            For index = 0 To NumGACtrlData
                If Not OtherOptInfo.GACtrlData(index) Is Nothing Then
                    GACtrlData(index) = New OptCtrlInfo(OtherOptInfo.GACtrlData(index))
                End If
            Next index

            ' The new dictionary holds the source's keys, and each value is rebuilt as a new
            ' OptCtrlInfo object, like the DOT and GA entries above, so the two structures
            ' do not share particle swarm entries.
            PSCtrlData = New Dictionary(Of PSCtrlEnum, OptCtrlInfo)
            ' Any default particle swarm entry whose key is not in the source is dropped here,
            ' because the dictionary Initialize filled has been replaced. A Nothing value in the
            ' source stays Nothing.
            For Each kvp In OtherOptInfo.PSCtrlData
                PSCtrlData(kvp.Key) = If(kvp.Value Is Nothing, Nothing, New OptCtrlInfo(kvp.Value))
            Next

            ' LockAfterRun is copied here even though IsEquivalentTo does not compare it.
            CommonSizeGroupType = OtherOptInfo.CommonSizeGroupType
            LockAfterRun = OtherOptInfo.LockAfterRun
            ' The fixed bound 6 matches the ReDim PanelLockStatus(6) in Initialize, and the source
            ' is expected to have at least seven flags.
            For index = 0 To 6
                PanelLockStatus(index) = OtherOptInfo.PanelLockStatus(index)
            Next

            OptLevelIsDiscrete = OtherOptInfo.OptLevelIsDiscrete
            ShowOnlyCommonSizingMethods = OtherOptInfo.ShowOnlyCommonSizingMethods
            ' The manager's CopyMeFrom has an empty body, so this manager stays the empty one
            ' created by Initialize. No junction records come across from the source, and
            ' ReconstructOnLoad is the method that fills them.
            DependentDesignJctMgr.CopyMeFrom(OtherOptInfo.DependentDesignJctMgr)

        End Sub

        'This method is used to check if two optimiztionInfo structures are the same.
        Friend Function IsEquivalentTo(OtherGSCData As OptimizationInfo) As Boolean
            ' Fields are checked one at a time, and the function returns False at the first
            ' mismatch, so the order of the checks changes only how early it stops.
            Dim index As Integer

            If GeneralStrategy <> OtherGSCData.GeneralStrategy Then Return False

            If OptimizeLevel <> OtherGSCData.OptimizeLevel Then Return False
            If Method <> OtherGSCData.Method Then Return False
            If MinMaxFlag <> OtherGSCData.MinMaxFlag Then Return False
            If ObjectiveCategory <> OtherGSCData.ObjectiveCategory Then Return False
            If NumObjectiveCostTypes <> OtherGSCData.NumObjectiveCostTypes Then Return False

            ' Only entries 1 to NumObjectiveCostTypes take part in the comparison, so differences
            ' in higher slots are ignored.
            For index = 1 To NumObjectiveCostTypes
                If ObjectiveCostType(index) <> OtherGSCData.ObjectiveCostType(index) Then Return False
            Next

            ' The counts are checked first, so the loop index stays inside both lists. The
            ' comparison is by position: lists holding the same two cost types in swapped order
            ' give False.
            If InfoOnlyCostTypes.Count <> OtherGSCData.InfoOnlyCostTypes.Count Then Return False
            For index = 0 To OtherGSCData.InfoOnlyCostTypes.Count - 1
                If InfoOnlyCostTypes(index) <> OtherGSCData.InfoOnlyCostTypes(index) Then Return False
            Next

            If MaterialOptLevel <> OtherGSCData.MaterialOptLevel Then Return False
            If InstallOptLevel <> OtherGSCData.InstallOptLevel Then Return False
            If EnergyOptLevel <> OtherGSCData.EnergyOptLevel Then Return False
            If MaintOptLevel <> OtherGSCData.MaintOptLevel Then Return False

            If CostSettingType <> OtherGSCData.CostSettingType Then Return False
            If DependentDesignCase <> OtherGSCData.DependentDesignCase Then Return False
            If DerivativeMethod <> OtherGSCData.DerivativeMethod Then Return False

            ' Each table's count is compared before its loop. Once the counts match, both arrays
            ' are read over the same index range.
            If NumDOTCtrlData <> OtherGSCData.NumDOTCtrlData Then Return False
            ' Only ParamVal is compared. Labels, descriptions and numbers are ignored, so entries
            ' that differ only in their debug file text still match. Entries 1 to the count must
            ' not be Nothing, and Initialize sets every one of them.
            For index = 1 To NumDOTCtrlData
                If DOTCtrlData(index).ParamVal <> OtherGSCData.DOTCtrlData(index).ParamVal Then Return False
            Next index

            If NumGACtrlData <> OtherGSCData.NumGACtrlData Then Return False
            For index = 1 To NumGACtrlData
                If GACtrlData(index).ParamVal <> OtherGSCData.GACtrlData(index).ParamVal Then Return False
            Next index

            If CommonSizeGroupType <> OtherGSCData.CommonSizeGroupType Then Return False
            'LockAfterRun is an interface setting for each session. It need not be the same for Slutions to be equivalent
            If OptLevelIsDiscrete <> OtherGSCData.OptLevelIsDiscrete Then Return False
            If ShowOnlyCommonSizingMethods <> OtherGSCData.ShowOnlyCommonSizingMethods Then Return False

            ' Equal counts, plus every key of this dictionary being found in the other, mean both
            ' dictionaries hold the same set of keys.
            If PSCtrlData.Count <> OtherGSCData.PSCtrlData.Count Then Return False
            For Each kvp In PSCtrlData
                If Not OtherGSCData.PSCtrlData.ContainsKey(kvp.Key) Then Return False
                ' As with the arrays, only the ParamVal of each particle swarm entry is compared.
                If kvp.Value.ParamVal <> OtherGSCData.PSCtrlData(kvp.Key).ParamVal Then Return False
            Next

            ' PanelLockStatus, LockAfterRun and the junction manager are not compared,
            ' so structures that differ only there count as equivalent.
            Return True

        End Function


    End Structure
#End Region

    Partial Friend Class DependentDesignJunctionManager

        ''' <summary>
        ''' Keys are base junction tags; ReconstructOnLoad fills them with junction Number values.
        ''' Each value holds the junction indices that depend on that base junction.
        ''' </summary>
        Friend BaseJct As Dictionary(Of Integer, DDCJunction)

        Public Sub New()
            BaseJct = New Dictionary(Of Integer, DDCJunction)
        End Sub

        ''' <summary>
        ''' Adding a tag that is already present does nothing, so the existing list is kept.
        ''' </summary>
        Friend Sub AddBaseJct(BaseJctTag As Integer)
            If Not BaseJct.ContainsKey(BaseJctTag) Then BaseJct.Add(BaseJctTag, New DDCJunction)
        End Sub

        ''' <summary>
        ''' Creates the base record when it is missing, then adds the index unless Contains reports
        ''' it already, so repeated calls do not duplicate an index.
        ''' </summary>
        Friend Sub AddDDCJct(BaseJctTag As Integer, DDCJctIndex As Integer)
            If Not BaseJct.ContainsKey(BaseJctTag) Then AddBaseJct(BaseJctTag)
            If Not BaseJct.Item(BaseJctTag).Contains(DDCJctIndex) Then
                BaseJct.Item(BaseJctTag).AddJct(DDCJctIndex)
            End If
        End Sub

        ''' <summary>
        ''' Moves a base record to a new tag. If the old tag has no record, nothing changes.
        ''' </summary>
        Friend Sub BaseJctTagChanged(OldBaseJctTag As Integer, NewBaseJctTag As Integer)
            If BaseJctRecordExists(OldBaseJctTag) Then
                ' A copy is taken before Remove, because the entry under the old key is gone after
                ' that call.
                Dim TempDDCJct As New DDCJunction
                TempDDCJct.CopyMeFrom(BaseJct(OldBaseJctTag))
                BaseJct.Remove(OldBaseJctTag)
                ' AddBaseJct creates an empty record for the new tag, or keeps one that already
                ' exists. The next line overwrites it, so any record the new tag already had is
                ' replaced. For example, moving tag 5 (holding 12 and 14) to tag 8 leaves tag 8
                ' holding the copy of 12 and 14. If both tags are the same, the record ends up
                ' holding the same indices as before.
                AddBaseJct(NewBaseJctTag)
                BaseJct.Item(NewBaseJctTag) = TempDDCJct
            End If
        End Sub

        ''' <summary>
        ''' The Object argument is converted to Integer when it is passed to ContainsKey, so a value
        ''' that cannot be converted raises an error rather than returning False.
        ''' </summary>
        Friend Function BaseJctRecordExists(BaseJctTag As Object) As Boolean
            Return BaseJct.ContainsKey(BaseJctTag)
        End Function

        ''' <summary>
        ''' Returns -1 when no record lists the index. The loop does not exit early, so if several
        ''' records list the same index, the last one enumerated is returned.
        ''' </summary>
        Friend Function GetBaseJctTagFromDDCJctIndex(DDCJctIndex As Object) As Integer
            Dim BaseJctTag As Integer = -1
            For Each jct In BaseJct
                If jct.Value.Contains(DDCJctIndex) Then BaseJctTag = jct.Key
            Next
            Return BaseJctTag
        End Function

        ''' <summary>
        ''' Rebuilds the map from the pipe and junction arrays, checking every pair of pipes, for a
        ''' cost of MaxPipeIndex squared.
        ''' </summary>
        Friend Sub ReconstructOnLoad()
            ' Cleared first, so reloading does not keep records from an earlier model.
            BaseJct.Clear()
            Dim i As Integer, j As Integer
            For i = 1 To MaxPipeIndex
                ' Pipe i is any pipe whose OptimizeFlag is not 1. It is paired with each pipe j
                ' whose OptimizeFlag is 1 and whose LinkData equals pipe i's Number.
                If PipeObj(i).OptimizeFlag <> 1 Then
                    'find the name of appropriate base junction (downstream or upstream) connected to the fixed size inline valve
                    For j = 1 To MaxPipeIndex
                        'if this is the design dependent variable..
                        If PipeObj(j).OptimizeFlag = 1 And
                                PipeObj(j).LinkData = PipeObj(i).Number Then
                            'add to the base junction directory if the fixed control valve is on the upstream end (pressure reducing valve) or the downstream end (pressure control valve)
                            If PipeObj(i).UpstreamJctIndex > 0 Then
                                ' The key is a junction Number, while AddDDCJct stores pipe j's
                                ' junction index. For example, if pipe i's upstream junction has
                                ' index 4 and Number 20, and pipe j's upstream junction has index
                                ' 7, then BaseJct(20) gets 7. The base record is added even when
                                ' pipe j has no upstream junction, which leaves it with an empty
                                ' list.
                                Me.AddBaseJct(JctObj(PipeObj(i).UpstreamJctIndex).Number)
                                'add the junction. Duplicates will not be added.
                                If PipeObj(j).UpstreamJctIndex > 0 Then Me.AddDDCJct(JctObj(PipeObj(i).UpstreamJctIndex).Number, PipeObj(j).UpstreamJctIndex)
                            End If
                            ' This is the downstream counterpart of the upstream step above and
                            ' follows the same rules. An index of 0 or less means no junction on
                            ' that end, so that end is skipped.
                            If PipeObj(i).DownstreamJctIndex > 0 Then
                                Me.AddBaseJct(JctObj(PipeObj(i).DownstreamJctIndex).Number)
                                ' Each junction end is paired separately: downstream with
                                ' downstream, as upstream was paired with upstream.
                                If PipeObj(j).DownstreamJctIndex > 0 Then Me.AddDDCJct(JctObj(PipeObj(i).DownstreamJctIndex).Number, PipeObj(j).DownstreamJctIndex)
                            End If
                        End If
                    Next j
                End If
            Next i
        End Sub

        ''' <summary>
        ''' The body is empty, so calling this leaves the manager unchanged, whatever the argument
        ''' holds.
        ''' </summary>
        Friend Sub CopyMeFrom(otherDDCMgr As DependentDesignJunctionManager)

            ' Currently, there are no lists or dictionaries that need to be copied from One to Another.

        End Sub

        Partial Friend Class DDCJunction

            ''' <summary>
            ''' Junction indices in the order they were added. AddJct itself does not check for
            ''' repeats; AddDDCJct's Contains test is what keeps them out.
            ''' </summary>
            Private DDCJunctionIndices As List(Of Integer)

            ''' <summary>
            ''' -1 means no max cost group index has been assigned, which is the value set in New.
            ''' </summary>
            Private MaxCostGroupMatIndex As Integer
            Private MaxCostGroupInstIndex As Integer
            Private MaxCostGroupMaintIndex As Integer

            Friend Sub New()

                DDCJunctionIndices = New List(Of Integer)
                MaxCostGroupMatIndex = -1
                MaxCostGroupInstIndex = -1
                MaxCostGroupMaintIndex = -1

            End Sub

            Friend Sub AddJct(index As Integer)
                DDCJunctionIndices.Add(index)
            End Sub

            ''' <summary>
            ''' Routes a group index to one of the three fields by group type. The pump and control
            ''' valve material types both set the material index, and the pump and control valve
            ''' install types both set the install index.
            ''' </summary>
            Friend Sub SetMCG(index As Integer, MCGType As Group_Cls.grouptypeEnum)
                Select Case MCGType
                    Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial, Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial
                        MaxCostGroupMatIndex = index
                    Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall, Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall
                        MaxCostGroupInstIndex = index
                    ' Only the pump maintenance type sets the maintenance index. Any group type
                    ' not listed leaves all three fields unchanged.
                    Case Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint
                        MaxCostGroupMaintIndex = index
                End Select
            End Sub

        End Class

    End Class

End Module
