Imports System.Linq

Partial Module Optimization_Mod

#Region "Global Functions"

    Friend Function GetObjectiveCostTypeNameFromID(ByRef LocalCostID As Integer, Optional ByRef AddRecurringText As Boolean = False) As String
        ' In EXE_Mode any runtime error is skipped and the next statement runs, so these lookups
        ' return a default value instead of throwing; otherwise errors reach the caller.
        If EXE_Mode Then On Error Resume Next

        ' Combines the two lookups below; AddRecurringText is passed through unchanged.
        GetObjectiveCostTypeNameFromID = GetObjectiveCostTypeName(GetObjectiveCostTypeFromID(LocalCostID), AddRecurringText)
    End Function

    Friend Function GetObjectiveCostTypeFromID(ByRef LocalCostID As Integer) As optobjCostTypeEnum
        If EXE_Mode Then On Error Resume Next

        ' The cost type is the 6th and 5th characters from the end of the ID's string form. For
        ' "1203045" the last six are "203045", the first two of those are "20", giving cost type
        ' 20.
        Dim IDText As String = CommonStrings.ToSTR(LocalCostID)
        ' An ID shorter than six characters makes Substring throw; under EXE_Mode this assignment
        ' is then skipped and the whole ID text goes on to the conversion.
        IDText = IDText.Substring(IDText.Length - 6).Substring(0, 2)
        GetObjectiveCostTypeFromID = CType(CommonNumbers.CInteger(IDText, False), optobjCostTypeEnum)
    End Function

    ''' <summary>
    ''' Reverse of GetObjectiveCategoryName: returns the first category in the loop range whose
    ''' label equals ObjCatName exactly, case and spaces included, or 0 when none does.
    ''' </summary>
    Friend Function GetObjectiveCategoryFromName(ByRef ObjCatName As String) As Integer
        If EXE_Mode Then On Error Resume Next

        Dim ObjCat As optobjCategoryEnum
        For ObjCat = optobjCategoryEnum.optobjCatMonetary To 11
            If GetObjectiveCategoryName(ObjCat) = ObjCatName Then
                GetObjectiveCategoryFromName = ObjCat
                Exit Function
            End If
        Next ObjCat
        ' Reached only when no label in the range matched.
        GetObjectiveCategoryFromName = 0
    End Function

    ''' <summary>
    ''' These labels are what GetObjectiveCategoryFromName compares against, so renaming one also
    ''' changes which names that lookup accepts. Any other value gets an empty string.
    ''' </summary>
    Friend Function GetObjectiveCategoryName(ByRef ObjType As optobjCategoryEnum) As String
        If EXE_Mode Then On Error Resume Next

        Select Case ObjType
            Case optobjCategoryEnum.optobjCatMonetary
                GetObjectiveCategoryName = "Monetary Cost"
            Case optobjCategoryEnum.optobjCatEngineering
                GetObjectiveCategoryName = "Engineering Parameter"
            Case optobjCategoryEnum.optobjCatNonMonetary
                GetObjectiveCategoryName = "Non-Monetary Parameter"
            Case Else
                GetObjectiveCategoryName = ""
        End Select
    End Function

    ''' <summary>
    ''' Runs one step of the optimizer. Info goes into and comes back from the optimizer call, and 0
    ''' on entry marks the first call of a run. GetGradient is ByRef and carries the gradient state
    ''' from one call to the next.
    ''' </summary>
    Friend Sub OptimizeContinuous(ByRef Info As Integer, Optional ByRef GetGradient As Boolean = False)
        Dim LocalInfo As Integer = Info
        Dim IsInitCall As Boolean = False
        Dim NGrad As Long
        Dim IConstraint As Integer
        Dim nobj(1) As Long
        Dim TL(1) As Double
        Dim xs(NumDesignVariables) As Double

        ' Steps only when there are design variables, OptimizeLevel is at least 4 and the use is
        ' Optimize; GSC is handled by the ElseIf branch, and any other use leaves Info and every
        ' array untouched.
        If (NumDesignVariables > 0) And (OptimizationData.OptimizeLevel >= 4) And
           (OptimizationUse = Optimization_Mod.OptimizationUseEnum.OptimizationUseOptimize) Then
            ' xs keeps the design variables as they were before this step, elements 0 through
            ' NumDesignVariables, for ApplyDiameterRelaxation after the optimizer moves them. It
            ' is filled only when a relaxation is set, which is also the only case it is read.
            If (DiameterRelaxationIncreasing > 0) Or (DiameterRelaxationDecreasing > 0) Then
                System.Array.Copy(DesignVariableValue, xs, NumDesignVariables + 1)
            End If
            Select Case (OptimizationData.Method)
                ' These four methods share one call; the algorithm is chosen by the Method
                ' argument passed to it.
                Case OptimizationMethodEnum.OptimizationMethodDOT,
                     OptimizationMethodEnum.OptimizationMethodMod_DOT,
                     OptimizationMethodEnum.OptimizationMethodMod_CONMIN,
                     OptimizationMethodEnum.OptimizationMethodSLSQP
                    ' Info must be tested before the call, because the optimizer overwrites it.
                    If Info = 0 Then IsInitCall = True 'check for initialization
                    If UseOldVRDMethods Then
                        OPTIM(Info, intParam(1), DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1),
                              ConstraintValue(1), RPRM(1),
                              IPRM(1), WK(1), IWK(1), objective)
                    Else
                        ' The newer routines take arrays from index 0, while these arrays are
                        ' passed from index 1 elsewhere. Each True shift before the call is
                        ' mirrored by a False shift of the same length afterwards, so what the
                        ' optimizer writes into the _Base0 arrays comes back into the originals;
                        ' dropping a back shift loses that result.
                        ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                        ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                        ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                        ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                        ShiftArrayBase(WK, WK_Base0, True, NRWK)
                        ShiftArrayBase(IWK, IWK_Base0, True, NRIWK)
                        DOT(Info, Method, IPRINT,
                            NumDesignVariables, NumConstraints, DesignVariableValue_Base0(0),
                            DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), objective,
                            0, ConstraintValue_Base0(0), RPRM(1),
                            IPRM(1), WK_Base0(0), NRWK, IWK_Base0(0), NRIWK)
                        ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                        ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                        ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                        ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                        ShiftArrayBase(WK, WK_Base0, False, NRWK)
                        ShiftArrayBase(IWK, IWK_Base0, False, NRIWK)
                    End If
                    ' Only after the initializing call are entries 0 to 20 of IPRM and RPRM
                    ' kept in the Save arrays.
                    If IsInitCall Then 'initialize strategy options
                        System.Array.Copy(IPRM, IPRMSaveContinuous, 21)
                        System.Array.Copy(RPRM, RPRMSaveContinuous, 21)
                    End If
                Case OptimizationMethodEnum.OptimizationMethodGA
                    ' While a finite-difference gradient is being built, GetGradient stays True
                    ' across calls and ALLDOT is not called.
                    If GetGradient = False Then
                        If UseOldVRDMethods Then
                            ALLDOTC(Info, Method, IPRINT, NumDesignVariables, NumConstraints, _
                                    DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), objective, _
                                    MinMax, ConstraintValue(1), RPRM(1), _
                                    IPRM(1), WK(1), NRWK, _
                                    IWK(1), NRIWK, TL(1), nobj(1))
                        Else
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                            ShiftArrayBase(WK, WK_Base0, True, NRWK)
                            ShiftArrayBase(IWK, IWK_Base0, True, NRIWK)
                            ALLDOT(Info, Method, IPRINT, NumDesignVariables, NumConstraints, DesignVariableValue_Base0(0),
                                   DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), objective, MinMax,
                                   ConstraintValue_Base0(0), RPRM(1),
                                   IPRM(1), WK_Base0(0), NRWK, IWK_Base0(0), NRIWK, TL(1), nobj(1))
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                            ShiftArrayBase(WK, WK_Base0, False, NRWK)
                            ShiftArrayBase(IWK, IWK_Base0, False, NRIWK)
                        End If

                        ' Info = 2 asks for a gradient. NGrad 0 starts DOT003, and GSAV keeps the
                        ' constraint values of the point where the gradient was requested.
                        If Info = 2 Then
                            GetGradient = True
                            NGrad = 0
                            For IConstraint = 1 To NumConstraints
                                GSAV(IConstraint) = ConstraintValue(IConstraint)
                            Next IConstraint
                        End If
                    Else
                        ' Later calls of the same gradient continue with NGrad = 1.
                        NGrad = 1
                    End If

                    If GetGradient Then
                        If UseOldVRDMethods Then
                            DOT003_OLD(NGrad, objective, NumDesignVariables, DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), IPRM(20), IWK(1), ConstraintValue(1), _
                                       GSAV(1), RPRM(9), RPRM(10), WK(1), _
                                       WK(1 + NumDesignVariables), XSAV, NXFD, OBJS, DX1, IPRM(1), RPRM(1))
                        Else
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                            ShiftArrayBase(GSAV, GSAV_Base0, True, 0)
                            DOT003(NGrad, NumDesignVariables, objective, _
                                   DesignVariableValue_Base0(0), DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), _
                                   IPRM(20), IWK_Base0(0), ConstraintValue_Base0(0), _
                                   GSAV_Base0(0), RPRM(9), RPRM(10), IPRM(1), WK(1), WK(1 + NumDesignVariables), _
                                   XSAV, NXFD, OBJS, DX1)
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                            ShiftArrayBase(GSAV, GSAV_Base0, False, 0)
                        End If
                        ' DOT003 returns NGrad = 0 when the gradient is finished; the next call
                        ' then goes back to ALLDOT.
                        If NGrad = 0 Then GetGradient = False
                    End If
            End Select

            ' A negative IPRM(19) marks a step that is not a function evaluation, so FunctionCalls
            ' and OptIterIsFunctionCall count only real evaluations.
            If IPRM(19) >= 0 Then
                FunctionCalls = FunctionCalls + 1
                OptimizationData.OptIterIsFunctionCall = True
            Else
                OptimizationData.OptIterIsFunctionCall = False
            End If

            ' IPRM(18) values 1 to 4 become solver errors -101 to -104, e.g. IPRM(18) = 3 gives
            ' -103. Any other value leaves SolverError unchanged.
            If (IPRM(18) > 0) And (IPRM(18) < 5) Then SolveMod.SolverError = CType(-100 - IPRM(18), SolveMod.SolverErrorEnum)

            If (DiameterRelaxationIncreasing > 0) Or (DiameterRelaxationDecreasing > 0) Then
                ' Runs after the optimizer has moved the variables and gets their values from
                ' before the step.
                Call ApplyDiameterRelaxation(xs)
            End If
        ElseIf OptimizationUse = Optimization_Mod.OptimizationUseEnum.OptimizationUseGSC Then
            ' The GSC path runs only OPTIM or DOT, never the GA branch, and applies no diameter
            ' relaxation.
            IsInitCall = False
            If NumDesignVariables > 0 Then
                If Info = 0 Then IsInitCall = True 'check for initialization
                If UseOldVRDMethods Then
                    OPTIM(Info, intParam(1), DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), ConstraintValue(1),
                      RPRM(1), IPRM(1), WK(1), IWK(1), objective)
                Else
                    ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                    ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                    ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                    ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                    ShiftArrayBase(WK, WK_Base0, True, NRWK)
                    ShiftArrayBase(IWK, IWK_Base0, True, NRIWK)
                    DOT(Info, Method, IPRINT, NumDesignVariables, NumConstraints, DesignVariableValue_Base0(0),
                        DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), objective, 0,
                        ConstraintValue_Base0(0), RPRM(1), IPRM(1), WK_Base0(0),
                        NRWK, IWK_Base0(0), NRIWK)
                    ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                    ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                    ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                    ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                    ShiftArrayBase(WK, WK_Base0, False, NRWK)
                    ShiftArrayBase(IWK, IWK_Base0, False, NRIWK)
                End If
                If IsInitCall Then 'initialize strategy options
                    System.Array.Copy(IPRM, IPRMSaveContinuous, 21)
                    System.Array.Copy(RPRM, RPRMSaveContinuous, 21)
                End If
                If IPRM(19) >= 0 Then
                    FunctionCalls = FunctionCalls + 1
                    OptimizationData.OptIterIsFunctionCall = True
                Else
                    OptimizationData.OptIterIsFunctionCall = False
                End If

                If (IPRM(18) > 0) And (IPRM(18) < 5) Then SolveMod.SolverError = CType(-100 - IPRM(18), SolveMod.SolverErrorEnum)
            Else
                ' With no design variables there is nothing to optimize, and Info comes back as 0.
                Info = 0
            End If

        End If
    End Sub

    ''' <summary>
    ''' Fills LocalUDT with default settings. resetUserConfig False keeps the user's method and
    ''' objective choices and resets only the parameters; MethodDataOnly True keeps the objective,
    ''' cost and level settings.
    ''' </summary>
    Friend Sub LoadOptControlDefaults(ByRef LocalUDT As OptimizationInfo, Optional ByRef MethodDataOnly As Boolean = False,
                                             Optional ByRef DOTDefaults As Boolean = False,
                                             Optional ByRef IsGSC As Boolean = False, Optional ByVal resetUserConfig As Boolean = True)

        If EXE_Mode Then On Error Resume Next

        'Initialize specified UDT variable structure for optimization defaults
        'Note: used for the OptimizationInfoArray only with various options for flow controls

        'Set default Options
        If resetUserConfig Then
            LocalUDT.GeneralStrategy = 0
            If IsAutomatedSizingUsedAny() Then
                LocalUDT.Method = 1
            Else
                LocalUDT.Method = 1
            End If

            If MethodDataOnly = False Then
                LocalUDT.OptimizeLevel = 5
                LocalUDT.MinMaxFlag = 0
                If IsGSC Then
                    ' GSC starts with no objective cost type.
                    LocalUDT.ObjectiveCategory = optobjCategoryEnum.optobjCatMonetary
                    LocalUDT.NumObjectiveCostTypes = 0
                Else
                    LocalUDT.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering
                    LocalUDT.NumObjectiveCostTypes = 1
                    ' NumObjectiveCostTypes is set before it is used as the index, so pipe weight
                    ' goes to slot 1 as the only cost type.
                    LocalUDT.ObjectiveCostType(LocalUDT.NumObjectiveCostTypes) = optobjCostTypeEnum.optobjCostTypePipeWeight
                End If

                LocalUDT.InfoOnlyCostTypes.Clear()
                LocalUDT.MaterialOptLevel = optlevelEnum.optlevelNone
                LocalUDT.InstallOptLevel = optlevelEnum.optlevelNone
                LocalUDT.EnergyOptLevel = optlevelEnum.optlevelNone
                LocalUDT.MaintOptLevel = optlevelEnum.optlevelNone
                LocalUDT.DependentDesignCase = 0
                LocalUDT.CostSettingType = costsettingtypeEnum.costsettingtypeInitialCost
                LocalUDT.CommonSizeGroupType = comsizegroupEnum.comsizegroupAllSame
            End If
        End If ' RESET USER CONFIGURED SETTINGS ONLY IF CALLED FROM GUI... IF GSC then don't reset for SOLVE command.

        'Set Parameter defaults
        If IsGSC Then
            ' Parameter defaults are reset even when resetUserConfig is False.
            ResetDefaults(LocalUDT, Optimization_Mod.SizingParametersDefaultButtonEnum.GSC)
        Else
            ResetDefaults(LocalUDT, Optimization_Mod.SizingParametersDefaultButtonEnum.None)
        End If

        ' Must follow ResetDefaults, which would otherwise overwrite these: DelOBJ1 becomes 2
        ' instead of 3, and DelX goes back to 1e-4 even after IsGSC set 1e-6.
        If DOTDefaults Then
            'Set some DOT defaults
            LocalUDT.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelOBJ1).ParamVal = 2 ' DelOBJ1
            LocalUDT.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelX).ParamVal = 1.0E-04 ' DelX
            LocalUDT.DOTCtrlData(DOTCtrlEnum.DOTCtrlMU).ParamVal = 1 ' MU
        End If

    End Sub

    ''' <summary>
    ''' Three overlapping blocks: SizingParameters resets the first, AdvancedParameters the second,
    ''' and None and GSC reset all three. The last block overwrites values set earlier, so it must
    ''' stay last.
    ''' </summary>
    Friend Sub ResetDefaults(ByRef OptDataVariable As OptimizationInfo, ByVal DefaultButtonFlag As SizingParametersDefaultButtonEnum)
        'Resets optimization parameters on the sizing form

        'Initialize Control Parameters
        If (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.SizingParameters) Or
            (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.None) Or
            (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.GSC) Then
            ' For GSC this 0 is replaced by -1 in the last block.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlEPS).ParamVal = 0 ' Fractional tolerance for considering constraint active (usually .001) p.g. 2 (constraints) - hidden param
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlSizingDelS).ParamVal = 1.0E-03 ' Fractional constraint tolerance - base this off of the data file
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlSizingDelX).ParamVal = 1.0E-04 ' Delta move limit parameter - 1% of the full range really small
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlSeedOption).ParamVal = 0 ' random intial seed for GA - to display both for GA and PS pg 3 - hidden param
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlIPKM).ParamVal = 0 ' Problem type: 0 - unknown; 1 - LP; 2 - QP; >2 NLP - hidden param
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlCrossoverType).ParamVal = 2
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlIPrint).ParamVal = 3 ' GA print control flag - hidden param
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlIPop).ParamVal = 100 ' Number of points in each population generated by GA - hidden param
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlNumDiscrete).ParamVal = 1 ' Currently PS can only handle discrete variables thru penalty funcs.
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlUserSpecPopMult).ParamVal = 3 ' User specified population mult for PS (in lieu of the GA number of points in the population - hidden param.
            Dim defaultPartSwarmIters As Double = 100 'Default calculated value in GA workspace on Pg3 for Problems specified
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlnPointsInPop).ParamVal = defaultPartSwarmIters ' Max num iteration for PS - uses the idential GA field value (pg3) as default - hidden param.

        End If

        If (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.AdvancedParameters) Or
            (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.None) Or
            (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.GSC) Then

            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlITMAX).ParamVal = 100 ' Max number of iterations p.g2 (constraints, move limits, convergence) - hidden param
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCH).ParamVal = 3 ' Significant digits for finite difference changes - hidden param
            ' For GSC, DelS and DelX are replaced by 1e-5 and 1e-6 in the last block.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelS).ParamVal = 1.0E-03 ' DelS
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelX).ParamVal = 1.0E-04 ' DelX
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlFDCHM).ParamVal = 50 ' Max DX multiplier for relative finite difference determination p.g2 (constraints, move limits, convergence)
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelOBJ1).ParamVal = 3 ' Convergence parameters p.g2 (constraints, move limits, convergence)
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelOBJ2).ParamVal = 10 ' Convergence parameters p.g2 (constraints, move limits, convergence)
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlSCAL).ParamVal = 1 ' Move limit scaling factor p.g2 (constraints, move limits, convergence)
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlMU).ParamVal = 1 ' MU
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlALM).ParamVal = 1.33 ' Initial value of move limit alpha
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlCP1).ParamVal = 0.001 ' Multiplier in total potential function p.g.5 (convergence) for strategy 1 only (optimizing within limits allowed)
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlSNIFT).ParamVal = 1.25 ' Factor for moving nonfeasible points into range (multiplied times total potential)

            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlKSTART).ParamVal = 0.003 ' Factor for defining active constraints - p.g.8 (constraints)
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlViolatedConstraintTol).ParamVal = 0.003
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlViolatedConstraintTol).ParamVal = 0.003

            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelCT).ParamVal = -0.03 ' Constraint tolerance adjustment (Absolute measure in native length units - separate value stored in program not user changeable) - p.g2 Constraint Absolute Tolerance (here a neg val means that the absolute and is not used.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlRS).ParamVal = 1000 ' Default Move limit nonlinear expansion of search control on S for problems with convex objective and constraint functions - used to determine the size of the subregion for the initial (first) optimization iteration.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlTHETAS).ParamVal = 1 ' On the 2nd and subsequent iterations multiplier to estimate RC the minimum distance between the supplied value of the objective and constarint values for the two most recent iterations.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlPHI).ParamVal = 1 ' If IPKM = 3 (certain problem types convex probs) a scaling parm on RC.

            'GAParms
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlExploredPopulationFraction).ParamVal = 0
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlElitismFraction).ParamVal = 0
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlNicheRadius).ParamVal = 0
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlNLCV).ParamVal = 0
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlInitialSeed).ParamVal = 123 ' random intial seed for GA
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlSeedValue).ParamVal = 1234567890 ' random intial seed for PS
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlNumRuns).ParamVal = 1
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlPrintInterval).ParamVal = 10 ' GA print control flag
            ' With no design variables the fixed 0.1 avoids dividing by zero; otherwise the
            ' probability is one over the count, so 20 variables give 0.05. Each call walks all
            ' pipes again.
            If GetNumberOfDesignVariables() = 0 Then
                OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlMutationProbability).ParamVal = 0.1 ' Prob of bit mutation in crossover.
            Else
                OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlMutationProbability).ParamVal = 1 / GetNumberOfDesignVariables()
            End If
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlTournamentSize).ParamVal = 15
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlNumBitsPerVariable).ParamVal = 10
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlNGEN).ParamVal = 100 ' Number of generations for GA run.  
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlMaxNFE).ParamVal = 1000000 ' Max number of function evaluations.  Stops run when exceeded.
            OptDataVariable.GACtrlData(GA_Ctrl_Enum.GACtrlConvToler).ParamVal = 0.001 ' Factor to turn off run when population differences are small enough.  Standard deviation/population mean < EpFrac

            'PSParams
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlInertia).ParamVal = 1.4 'inertia.
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlTrustInSelfC1).ParamVal = 1.5 'trust in self
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlTrustInSwarmC2).ParamVal = 2.5 'trust in swarm
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlnMaxIters).ParamVal = 1000 'max num of Iterations
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlMinIters).ParamVal = 10 'min number of iterations before convergence can be tested
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlNumConsecutiveItersForConvergence).ParamVal = 2 'number of consecutive iterations for testing convergence
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlConvAbsTol).ParamVal = 1.0E-06 'absolute convergence tolerance
            OptDataVariable.PSCtrlData(PSCtrlEnum.PSCtrlConvRelTol).ParamVal = 0.001 'relative convergence tolerance between previous and current swarm fitness for two successive iterations

        End If

        'Initialize GSC defaults only
        If (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.GSC) Or
                (DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.None) Then
            ' None also sets NOBJ to 1; the smaller tolerances below apply only to GSC.
            OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlNOBJ).ParamVal = 1 ' Default number of objectives is 1.  This is used by GSC since the different cost types are treated as different objectives.
            If DefaultButtonFlag = Optimization_Mod.SizingParametersDefaultButtonEnum.GSC Then
                OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelX).ParamVal = 1.0E-06 ' DelX - Smaller than default of 1e-4 because in GSC the number of bits is about twice as many as in the standard sizing method. 
                OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlDelS).ParamVal = 1.0E-05 ' DelS - Smaller than default of 1e-3 because in GSC the number of bits is about twice as many as in the standard sizing method. 
                OptDataVariable.DOTCtrlData(DOTCtrlEnum.DOTCtrlEPS).ParamVal = -1 ' Fractional tolerance for considering constraint active (usually .001) p.g.2 Negative value invokes this.
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each discrete-or-dependent pipe with LinkData &lt;= 0 adds one variable, except rectangular
    ''' pipes, which add one per dimension with more than one discrete choice, so 0, 1 or 2. A
    ''' rectangular range with 4 widths and 1 height adds 1.
    ''' </summary>
    Friend Function GetNumberOfDesignVariables() As Integer
        Dim NumDV As Integer
        Dim PipeIndex, SizeIndex As Integer

        NumDV = 0
        For PipeIndex = 1 To MaxPipeIndex
            If PipeObj(PipeIndex).IsPipeDiscreteOrDependent Then
                If PipeObj(PipeIndex).LinkData <= 0 Then
                    If PipeObj(PipeIndex).Geometry <> PipeGeomEnum.pipeGeomRectangular Then
                        NumDV = NumDV + 1
                    Else
                        SizeIndex = GetPipeSizeRangeNumber(PipeObj(PipeIndex).PipeSizeRangeName)
                        ' A range name that does not resolve to an index above 0 adds nothing.
                        If SizeIndex > 0 Then
                            If PipeSizeRange(SizeIndex).NumDiscreteWidths > 1 Then
                                NumDV = NumDV + 1
                            End If
                            If PipeSizeRange(SizeIndex).NumDiscreteHeights > 1 Then
                                NumDV = NumDV + 1
                            End If
                        End If
                    End If
                End If

            End If
        Next PipeIndex

        GetNumberOfDesignVariables = NumDV

    End Function

    ''' <summary>
    ''' Total of the install, maintenance and material max-cost groups, for pumps when Pump is True
    ''' and for CV otherwise.
    ''' </summary>
    Friend Function GetNumberOfMaxCostGroups(Pump As Boolean) As Integer
        If Pump Then
            Return WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpInstall) +
                   WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaint) +
                   WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostPumpMaterial)
        Else
            Return WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVInstall) +
                   WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaint) +
                   WkspGroups.NumGroups(Group_Cls.grouptypeEnum.grouptypeMaxCostCVMaterial)
        End If
    End Function

    ''' <summary>
    ''' Counter raised by OptimizeContinuous once per step with IPRM(19) &gt;= 0; nothing here
    ''' resets it.
    ''' </summary>
    Friend Function GetFunctionCalls() As Integer
        Return FunctionCalls
    End Function

#End Region

End Module
