' Prepares the DOT optimizer's control arrays and workspace for either a pipe-size optimization
' run or a goal-seek (GSC) run, and fills a default cost report layout. InitializeDOT first sets
' up design variables and constraints. It then asks DOT510 or DOTSTR how much real and integer
' workspace those counts need, allocates WK and IWK, and copies the user's control entries into
' IPRM and RPRM by parameter index, applying a few overrides. The finished IPRM and RPRM are
' copied into IPRMSaveContinuous and RPRMSaveContinuous, and the key sizes are packed into
' intParam. All of this is left as module state. SetCostReportDefault picks a cost category and
' fills an output style with the available cost report columns in their default order.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Math
Partial Module Optimization_Mod

    ''' <summary>
    ''' Control data for the GSC branch of InitializeDOT, which reads its DOTCtrlData entries 18,
    ''' 20, 21, 25 and 26.
    ''' </summary>
    Friend GSCData As OptimizationInfo

    ''' <summary>
    ''' Upper bounds used to ReDim WK and IWK. They come from the DOT sizing call, or fall back to
    ''' 100000 and 3000 when that call reports an error.
    ''' </summary>
    Private NRWK As Integer
    Private NRIWK As Integer
    Private WK() As Double
    Private IWK() As Integer

    ''' <summary>
    ''' Read from GSCData entry 26: 0 minimizes the objective function and 1 minimizes GSC beta. Any
    ''' other value makes InitializeDOT exit with zero design variables and constraints.
    ''' </summary>
    Private GoalSeekMethod As Integer

    Private IPRINT As Integer
    ''' <summary>
    ''' Copied from OptimizationData.MinMaxFlag when optimizing; forced to 0 for GSC.
    ''' </summary>
    Private MinMax As Integer
    Private DesignVariableValue() As Double
    Private DesignVariableLowerBound() As Double
    Private DesignVariableUpperBound() As Double
    ''' <summary>
    ''' Zero-based copies of the bounds, used only for the DOTSTR call in the optimize branch.
    ''' </summary>
    Private DesignVariableLowerBound_Base0() As Double
    Private DesignVariableUpperBound_Base0() As Double
    Private NumDesignVariables As Integer
    Private ContinuousObjective As Double
    Private FunctionCalls As Integer
    Private OptOutFileOpen As Boolean
    Private OptOutFileName As String
    Private CurrentDiscreteDV As Integer
    Private GSAV() As Double 'saved values of violated constraints
    Private DF() As Double
    Private IC() As Integer   'vector of violated constraint numbers
    ''' <summary>
    ''' Holds the method as configured, captured before the level checks in InitializeDOT may change
    ''' OptimizationData.Method.
    ''' </summary>
    Private TempOptMethod As optMethodEnum
    Friend PenaltyPhase As Integer   'Indicates if running in the penalty step phase to fix constraint violations

    'Adjustment to pipe diameters based on difference between cost pipe velocity and actual pipe velocity
    Private DiameterRelaxationIncreasing As Single  'Fraction pipe diameter can be increased from DOT program
    ''' <summary>
    ''' Both values are user percentages divided by 100, so 15 becomes 0.15. Any setting of zero or
    ''' less is stored as -1.
    ''' </summary>
    Private DiameterRelaxationDecreasing As Single  'Fraction pipe diameter can be decreased from DOT program

    Private GSCBeta As Double   'Maintains the beta objective function value when using GSC

    ''' <summary>
    ''' Slots 1 to 7 hold, in order: design variable count, constraint count, method, MinMax, NRWK,
    ''' NRIWK and IPRINT. Slot 0 is not set here.
    ''' </summary>
    Private intParam(7) As Integer

    'Save the set of IPRM and RPRM values used for continuous optimization so we can rerun them directly in GSC optimization
    Friend IPRMSaveContinuous(20) As Integer
    ''' <summary>
    ''' Both arrays hold indexes 0 to 20, and InitializeDOT copies all 21 entries of IPRM and RPRM
    ''' into them.
    ''' </summary>
    Friend RPRMSaveContinuous(20) As Double

    'Initialize the DOT control parameters
    Friend Sub InitializeDOT(Optional ByVal CurrentTimeStep As Integer = 0)

        ' Only the OptimizationUseOptimize and OptimizationUseGSC modes do any work.
        ' CurrentTimeStep matters only for GSC, where a nonzero step keeps the existing DOT output
        ' file.
        Dim i As Integer
        ' Outputs of the DOT510 or DOTSTR sizing call, of which only NRWKD, NRWMX, NRIWK, NSTORE
        ' and NGMAX are read afterwards.
        Dim NRWKMN As Integer
        Dim NRWKD As Integer
        Dim NRWMX As Integer
        Dim NSTORE As Integer
        Dim NGMAX As Integer
        Dim MAXINT As Integer
        Dim IERR As Integer

        If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
            'Set the diameter change for pipe size optimization
            If OptimizationData.DOTCtrlData(22).ParamVal > 0 Then
                ' A setting of 25 gives 0.25.
                DiameterRelaxationIncreasing = CSng(OptimizationData.DOTCtrlData(22).ParamVal / 100)
            Else
                DiameterRelaxationIncreasing = -1
            End If
            If OptimizationData.DOTCtrlData(23).ParamVal > 0 Then
                DiameterRelaxationDecreasing = CSng(OptimizationData.DOTCtrlData(23).ParamVal / 100)
            Else
                DiameterRelaxationDecreasing = -1
            End If

            ' Levels below 4 clear the counts and leave before any arrays or files are touched.
            If OptimizationData.OptimizeLevel < 4 Then
                'Check here for invalid level
                NumDesignVariables = 0
                NumDiscreteDesignVariables = 0
                NumConstraints = 0
                Exit Sub
            End If
            'Populate RPRM and IPRM with zeroes
            For i = 1 To 20
                RPRM(i) = 0
                IPRM(i) = 0
            Next i

            'Get the dimensions for storage vectors needed by DOT and allocate the required space
            ContinuousObjective = 0#
            ClearBestObjective()

            OptDebugControl.CostDebugOpened = False
            OptimizationData.ObjScaleFactor = 1

            If UseOldVRDMethods Then
                NRWK = 100000
                NRIWK = 3000
            Else
            End If

            ' Design variables and constraints must exist first because their counts and bounds
            ' feed the sizing call below.
            SetupDesignVariables()
            SetupConstraints()
            If NumDesignVariables = 0 Then Exit Sub

            TempOptMethod = CType(OptimizationData.Method, optMethodEnum)

            ' At level 5, methods 1 to 3 switch to method 4 when the design variable count exceeds
            ' entry 13, e.g. 300 variables with a threshold of 200. At level 4, methods 5 and
            ' above revert to 1. Both changes are written back to OptimizationData and shown on
            ' the progress form.
            If OptimizationData.OptimizeLevel = 5 Then
                If NumDesignVariables > OptimizationData.DOTCtrlData(13).ParamVal And OptimizationData.Method <= 3 Then
                    OptimizationData.Method = 4
                    FORMSolutionProgress.LBL_OptMethod.Text = GetOptimizationMethodText(OptimizationData.Method, False)
                End If
            ElseIf OptimizationData.OptimizeLevel = 4 Then
                If OptimizationData.Method >= 5 Then
                    OptimizationData.Method = 1
                    FORMSolutionProgress.LBL_OptMethod.Text = GetOptimizationMethodText(OptimizationData.Method, False)
                End If
            End If
            Method = OptimizationData.Method

            ' Methods 6 to 9 are passed to DOT as 1, 3, 2 and 4. OptimizationData.Method keeps the
            ' unmapped value, so the later checks for 5 and 4 see it; with method 9, for example,
            ' DOT gets 4 but the method-4 setup below is skipped.
            Select Case Method
                Case 6
                    Method = 1
                Case 7
                    Method = 3
                Case 8
                    Method = 2
                Case 9
                    Method = 4
            End Select

            If UseOldVRDMethods Then

                MAXINT = 2000000000 'Huge
                Call DOT510(NumDesignVariables, NumConstraints, Method, NRWK, NRWKMN, NRWKD, NRWMX, NRIWK, NSTORE, NGMAX, DesignVariableLowerBound(1), DesignVariableUpperBound(1), MAXINT, IERR)
                If IERR = 0 Then
                    ' The real workspace takes the larger of the two DOT estimates, and then both
                    ' sizes are doubled: NRWKD 5000 and NRWMX 8000 give NRWK 16000.
                    NRWK = Maximum(NRWKD, NRWMX)
                    IPRM(15) = NSTORE
                    IPRM(6) = NGMAX

                    NRWK = NRWK * 2
                    NRIWK = NRIWK * 2

                Else
                    NRWK = 100000
                    NRIWK = 3000
                End If

            Else
                'Because both 0 and 1 based arrays are allowed, copy to base 0 arrays and call DOTSTR with this
                'variable since this will be zero based internally

                ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                ' The False calls after DOTSTR reverse this shift, so the one-based bounds arrays
                ' are the ones left in use.
                ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)

                Call DOTSTR(NumDesignVariables, NumConstraints, Method, NRWK, NRWKMN, NRWKD, NRWMX, NRIWK, NSTORE, NGMAX, DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), MAXINT, IERR, 0) 'Base 0 for syntax

                ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)

                If IERR = 0 Then
                    ' Unlike the older path, the workspace here is not doubled and NSTORE is not
                    ' stored in IPRM(15).
                    NRWK = Maximum(NRWKD, NRWMX)
                    IPRM(6) = NGMAX
                Else
                    NRWK = 100000
                    NRIWK = 3000
                End If
            End If
            ' ReDim sets the upper bound, so WK holds NRWK + 1 elements and callers pass WK(1) as
            ' the start.
            ReDim WK(NRWK)
            ReDim IWK(NRIWK)

            With OptimizationData
                ' Each entry lands in the slot named by its ParamIndex, with integer entries
                ' rounded by NearLong and other types skipped. A later entry overwrites an earlier
                ' one, including the IPRM(6) and IPRM(15) values set by the sizing call.
                For i = 1 To .NumDOTCtrlData
                    With .DOTCtrlData(i)
                        If .ParamType = ParamTypeEnum.ParamIsInteger Then
                            IPRM(.ParamIndex) = NearLong(.ParamVal, True)
                        ElseIf .ParamType = ParamTypeEnum.ParamIsReal Then
                            RPRM(.ParamIndex) = .ParamVal
                        End If
                    End With
                Next i
            End With

            ' This runs after the user values are copied, so it scales them: RPRM(9) of 0.2
            ' becomes 0.05, and RPRM(10) of 0.1 becomes 0.05.
            If NearLong(OptimizationData.DOTCtrlData(20).ParamVal, True) = -1 Then
                'Reduce first step and step reductions
                RPRM(9) = RPRM(9) / 4
                RPRM(10) = RPRM(10) / 2
            End If

            If NearLong(OptimizationData.DOTCtrlData(21).ParamVal, True) <= 0 Then
                IPRM(2) = -1
            End If

            IPRINT = CInt(OptimizationData.DOTCtrlData(18).ParamVal)
            MinMax = OptimizationData.MinMaxFlag
            FunctionCalls = 0

            intParam(1) = NumDesignVariables
            intParam(2) = NumConstraints
            intParam(3) = Method
            intParam(4) = MinMax
            intParam(5) = NRWK
            intParam(6) = NRIWK
            intParam(7) = IPRINT

            'If not randomized optimization being used
            If OptimizationData.Method <> 5 Then
                ' Each optimize run deletes any previous output file before redirecting DOT output
                ' to it; method 5 gets no output file.
                OptOutFileName = BuildFilePath(OptVRDFileName, 7, 0)
                If FileExists((OptOutFileName)) Then Kill(OptOutFileName)
                RedirectDOTOut(OptOutFileName)
                OptOutFileOpen = True
            Else
                OptOutFileOpen = False
            End If

            CurrentDiscreteDV = 0

            GAFailed = False

            PenaltyPhase = 0
            ' For method 4, intParam(7) is set to 0 only for the reset call and then restored to
            ' IPRINT. Only the older path makes that call.
            If OptimizationData.Method = 4 Then
                'Call up DOT so it will reset itself
                intParam(7) = 0
                If UseOldVRDMethods Then
                    Call OPTIM(0, intParam(1), DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), ConstraintValue(1), RPRM(1), IPRM(1), WK(1), IWK(1), objective)
                Else
                End If

                intParam(7) = IPRINT

                'Get the number of constraints saved for the penalty calculations if needed and allocate the memory
                If OptimizationData.OptimizeLevel = 4 Then
                    IPRM(16) = 0
                Else
                    IPRM(16) = NearLong(OptimizationData.DOTCtrlData(14).ParamVal, True)
                End If
                ' IC's upper bound is IPRM(20) - 1 but never below 0, so IPRM(20) = 0 still yields
                ' a one-element array.
                If NumConstraints > 0 Then
                    ReDim GSAV(NumConstraints)
                    Dim NSTOR As Integer
                    NSTOR = IPRM(20)
                    ReDim DF(NumDesignVariables - 1)
                    ReDim A(NumDesignVariables - 1)
                    ReDim IC(Math.Max(NSTOR - 1, 0))
                End If
            Else
                ' Methods other than 4 clear these penalty-related slots.
                RPRM(14) = 0
                RPRM(15) = 0
                IPRM(16) = 0
            End If
            'Set the orig DM and OBJ values
            RPRM(12) = RPRM(3)
            RPRM(13) = RPRM(4)
            'Save a set of continuous opt control parms so we can run these directly for GSC
            Array.Copy(IPRM, IPRMSaveContinuous, 21)
            Array.Copy(RPRM, RPRMSaveContinuous, 21)

        ElseIf OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then

            GoalSeekMethod = NearLong(GSCData.DOTCtrlData(26).ParamVal, True)  'For now use GSC beta objective function

            ' The counts are cleared before the Select, so an unknown goal-seek method exits with
            ' none set.
            NumDesignVariables = 0
            NumDiscreteDesignVariables = 0
            NumConstraints = 0

            'Populate RPRM and IPRM with zeroes
            For i = 1 To 20
                RPRM(i) = 0
                IPRM(i) = 0
            Next i

            ContinuousObjective = 0#
            ClearBestObjective()

            'Get the dimensions for storage vectors needed by DOT and allocate the required space
            If UseOldVRDMethods Then
                NRWK = 100000
                NRIWK = 3000
            Else
            End If

            Select Case GoalSeekMethod
                Case 0 'Minimize objective function
                    ' Minimizing the objective uses one constraint, fixed at -1.
                    NumConstraints = 1
                    ReDim ConstraintValue(1)

                    ConstraintValue(1) = -1

                Case 1 'Minimize GSC Beta
                    ' Each applied goal contributes two constraints, so 3 goals give 6.
                    NumConstraints = 2 * GSCManager.NumAppliedGoals(False)
                    ReDim ConstraintValue(NumConstraints)
                    UpdateGSCBetaMethodConstraints(True)

                Case Else
                    Exit Sub

            End Select

            ' Constraints are already sized above, so only design variables are set up here.
            SetupDesignVariables()

            If NumDesignVariables = 0 Then Exit Sub

            ' The method comes straight from GSC entry 25, without the 6 to 9 mapping used for
            ' optimization.
            Method = NearLong(GSCData.DOTCtrlData(25).ParamVal, True)
            If UseOldVRDMethods Then
                MAXINT = 2000000000 'Huge
                DOT510(NumDesignVariables, NumConstraints, Method, NRWK, NRWKMN, NRWKD, NRWMX, NRIWK, NSTORE, NGMAX, DesignVariableLowerBound(1), DesignVariableUpperBound(1), MAXINT, IERR)
                If IERR = 0 Then
                    NRWK = Maximum(NRWKD, NRWMX)
                    IPRM(15) = NSTORE
                    IPRM(6) = NGMAX

                    NRWK = NRWK * 2
                    NRIWK = NRIWK * 2

                Else
                    NRWK = 100000
                    NRIWK = 3000
                End If
            Else
                ' Here the one-based bounds are passed directly, with no shift to base 0.
                Call DOTSTR(NumDesignVariables, NumConstraints, Method, NRWK, NRWKMN, NRWKD, NRWMX, NRIWK, NSTORE, NGMAX, DesignVariableLowerBound(1), DesignVariableUpperBound(1), MAXINT, IERR, 0)  'Base 1 since this sets vector limits

                If IERR = 0 Then
                    NRWK = Maximum(NRWKD, NRWMX)
                    IPRM(6) = NGMAX
                Else
                    NRWK = 100000
                    NRIWK = 3000
                End If
            End If

            ReDim WK(NRWK)
            ReDim IWK(NRIWK)

            With GSCData
                For i = 1 To .NumDOTCtrlData
                    With .DOTCtrlData(i)
                        If .ParamType = ParamTypeEnum.ParamIsInteger Then
                            IPRM(.ParamIndex) = NearLong(.ParamVal, True)
                        ElseIf .ParamType = ParamTypeEnum.ParamIsReal Then
                            RPRM(.ParamIndex) = .ParamVal
                        End If
                    End With
                Next i
            End With

            If NearLong(GSCData.DOTCtrlData(20).ParamVal, True) = -1 Then
                'Reduce first step and step reductions
                RPRM(9) = RPRM(9) / 4
                RPRM(10) = RPRM(10) / 2
            End If

            If NearLong(GSCData.DOTCtrlData(21).ParamVal, True) <= 0 Then
                IPRM(2) = -1
            End If

            IPRINT = CInt(GSCData.DOTCtrlData(18).ParamVal)
            MinMax = 0
            FunctionCalls = 0

            intParam(1) = NumDesignVariables
            intParam(2) = NumConstraints
            intParam(3) = Method
            intParam(4) = MinMax
            intParam(5) = NRWK
            intParam(6) = NRIWK
            intParam(7) = IPRINT

            OptOutFileName = BuildFilePath(OptVRDFileName, 7, 0)
            ' The old file is deleted only at time step 0. If the delete fails, SolverError is set
            ' and the routine exits before redirection, so OptOutFileOpen is not set.
            If FileExists((OptOutFileName)) And CurrentTimeStep = 0 Then
                Try
                    Kill(OptOutFileName)
                Catch ex As Exception
                    SolverError = SolverErrorEnum.OPTIMIZATION_SETUP_ERROR
                    Exit Sub
                End Try
            End If
            RedirectDOTOut(OptOutFileName)
            OptOutFileOpen = True

            ' GSC always clears these penalty slots, whatever method is chosen.
            RPRM(14) = 0
            RPRM(15) = 0
            IPRM(16) = 0
            'Set the orig DM and OBJ values
            RPRM(12) = RPRM(3)
            RPRM(13) = RPRM(4)
            Array.Copy(IPRM, IPRMSaveContinuous, 21)
            Array.Copy(RPRM, RPRMSaveContinuous, 21)

            ' The starting objective is OptimizationData's entry 17 (not GSCData's) for method 0,
            ' and the current GSCBeta for method 1.
            Select Case GoalSeekMethod
                Case 0 'Min objective function
                    objective = OptimizationData.DOTCtrlData(17).ParamVal
                Case 1 'Minimize beta
                    objective = GSCBeta
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Picks a cost category and cost type, marks which cost report parameters are available for
    ''' them, and then rebuilds LocalUDT's display order from the parameters' AppDefault ranks.
    ''' </summary>
    Friend Sub SetCostReportDefault(ByRef LocalUDT As OutputStyle,
                                    ByRef OptimizationCategory As Integer,
                                    Optional ByRef OptimizationCostType As Integer = 0)

        Dim NumAvailable As Integer
        Dim j As Integer
        Dim TempArray(23) As Integer
        Dim TempUnits(23) As String
        Dim CategoryUse As Integer
        Dim CostTypeUse As optobjCostTypeEnum

        ' In EXE mode, runtime errors are skipped and execution continues with the next statement.
        If EXE_Mode Then On Error Resume Next

        ' A category of -1 means the defaults are chosen here. Sizing objective settings win when
        ' automated sizing is used; otherwise general cost settings are used, and category 10 with
        ' cost type 0 is used when neither is set.
        If OptimizationCategory = -1 Then
            If IsAutomatedSizingUsedAny() Then
                If OptimizationData.ObjectiveCategory > 0 Then
                    CategoryUse = OptimizationData.ObjectiveCategory
                    CostTypeUse = OptimizationData.ObjectiveCostType(1)  'set to first cost in the list
                Else
                    CategoryUse = 10 'Choose local for now
                    CostTypeUse = 0   'Default cost type - cost not selected yet
                End If
            Else
                If CostSettings.CostDataType > 0 Then
                    CategoryUse = CostSettings.CostDataType
                    CostTypeUse = CostSettings.CostType(1)  'set to first cost in the list
                Else
                    CategoryUse = 10
                    CostTypeUse = 0   'Default cost type - cost not selected yet

                End If
            End If
        Else
            CategoryUse = OptimizationCategory
            CostTypeUse = CType(OptimizationCostType, optobjCostTypeEnum)
        End If

        ' Availability uses mode 2 when automated sizing is used, and otherwise the main form's
        ' cost calculation mode.
        If IsAutomatedSizingUsedAny() Then
            SetCostReportParamAvailibility(2, CategoryUse, CostTypeUse)
        Else
            SetCostReportParamAvailibility(FORMMDI.costcalcMode, CategoryUse, CostTypeUse)
        End If

        NumAvailable = 0

        ' The first pass indexes each qualifying parameter by its AppDefault rank, so a parameter
        ' 7 with AppDefault 2 gives TempArray(2) = 7. Two parameters sharing a rank keep only the
        ' later one, yet both are counted.
        For j = 1 To 23
            With ComponentData.CostReportOutputParams(j)
                If .AppDefault > 0 And .DisplayStatus >= 0 And (.OutputGroup = CategoryUse Or .OutputGroup = 0) Then
                    NumAvailable += 1
                    TempArray(.AppDefault) = j
                    If .UsesUnits = True Then
                        TempUnits(.AppDefault) = GetDefaultUnits(.UnitType, ParameterData.UnitSystem, ParameterData.SIDefault)
                    Else
                        TempUnits(.AppDefault) = "None"
                    End If
                End If
            End With
        Next j

        ' The array is sized from the first-pass count, which may exceed the filled slots. The
        ' second pass therefore recounts only the filled ranks, in rank order.
        ReDim LocalUDT.DisplayOrderCostReport(NumAvailable)
        NumAvailable = 0
        For j = 1 To 23
            If TempArray(j) > 0 Then
                NumAvailable += 1
                With LocalUDT.DisplayOrderCostReport(NumAvailable)
                    .ParamID = TempArray(j)
                    .OutputDisplayUnits = TempUnits(j)
                    .GridColumn = 0
                End With
            End If
        Next j
        LocalUDT.NumCostReportParamsUsed = NumAvailable

        SetOutputParamDisplayStatus(ComponentData.CostReportOutputParams, 23, LocalUDT.DisplayOrderCostReport, LocalUDT.NumCostReportParamsUsed)

        ' Only automated sizing highlights optimized items; the other settings are the same for
        ' both cases.
        If IsAutomatedSizingUsedAny() Then
            LocalUDT.ShowOptOnly = 0
            LocalUDT.HighlightOpt = -1
        Else
            LocalUDT.ShowOptOnly = 0
            LocalUDT.HighlightOpt = 0
        End If
        LocalUDT.DontShowZeroCost = -1
        LocalUDT.GroupPipeCosts = 0
        LocalUDT.ShowSubTotalsOnly = 0
        LocalUDT.UnitStyle = 0
        LocalUDT.SubtotalNumDecimal = 0
        LocalUDT.ItemsNumDecimal = 0
    End Sub

End Module
