' Checks pipe and fitting cost data before an optimization run, drives the discrete optimizer one
' step per call, and tests whether design variables sit on listed discrete sizes.
' CheckForPipeCosts builds a 1-based list of message lines in NoCostInfo in stages: common size
' groups first, then single pipes, then fittings. Explanatory text blocks are inserted in front of
' the pipe section and of the fitting section. OptimizeDiscrete is entered repeatedly, with IGOTO,
' GetGradient and the module-level solver arrays (IPRM, RPRM, WK, IWK, DISCRT, IDISCR, GSAV)
' carrying state between calls. The remaining functions read CurrentDiscreteDV,
' DesignVariablePointer and the PipeSizeRange tables that those steps use.
Imports DevExpress.XtraCharts
Imports System.Runtime.InteropServices
Imports ParametricDataDotNetStandard
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Module Optimization_Mod

    ''' <summary>
    ''' Returns the engineering-cost check's result when engineering costs apply. Otherwise it
    ''' collects missing-cost lines into NoCostInfo, starting at index 1 and leaving index 0 unused.
    ''' If the user cancels the dialog, if batch mode is on, or if ShowInfoForm is False while lines
    ''' exist, it returns Optimizer.SolverStatusEnum.Normal. It returns 0 when there are no lines,
    ''' or when the user accepts the dialog.
    ''' </summary>
    Friend Function CheckForPipeCosts(ByRef PipeIndexFromRow() As Integer, ByRef ShowInfoForm As Boolean, ByRef NoCostInfo() As String) As Integer
        'Purpose:   Does a sanity check for cost data. Complains if there are any pipes
        '           with missing costs.
        Dim ListIndex As Integer
        Dim NumNoCostMats, NoCostIndex, u, v As Integer
        Dim NumFittingNoCosts As Integer
        Dim NumberOfNoCostPipes As Integer
        Dim NoCostText As String
        Dim UPIndex As Integer
        Dim PadString As String
        Dim TotalUniqueNoCostPipes As Integer
        Dim r As Integer
        Dim LossObjPad, LossText As String
        Dim PipeSizeRangeName As String
        'Added InfoForm as a pointer
        Dim InfoForm As General_Info_Form
        'Added EndLine15
        Dim EndLine15 As Integer
        Dim LossIndex As Integer

        Dim NumberScaleRanges As Integer
        Dim PSR, NumSizes As Integer
        Dim NumSizeErrors As Integer
        Dim FittingLossAndPipeError As Boolean
        Dim UP As UniquePipe
        Dim PipeNum As Integer
        'New variable added to pass in the objtype, to be norm'd by strings
        Dim OBJTYPE As ComponentData.objtypesEnum
        Dim RefersToName As String
        Dim passeddia As Single
        'Case 594: Fix pass to CheckUniquePipeCost.
        Dim IsMissingDiameter As Boolean

        ' Error trapping applies only when both flags are set; a failing statement is then skipped
        ' and the function carries on, so NoCostInfo can end up only partly filled.
        If EXE_Mode And SolveMod.ErrorTrap Then
            On Error Resume Next
        End If
        ' The category that selects engineering costs comes from the optimization objective when
        ' automated sizing is in use, and from the cost settings otherwise.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.ObjectiveCategory = optobjCategoryEnum.optobjCatEngineering Then
                Return Optimization_Mod.CheckForPipeEngCosts(PipeIndexFromRow, ShowInfoForm, NoCostInfo)
            End If
        Else
            If CostSettings.CostDataType = optobjCategoryEnum.optobjCatEngineering Then
                Return Optimization_Mod.CheckForPipeEngCosts(PipeIndexFromRow, ShowInfoForm, NoCostInfo)
            End If
        End If

        NumberOfNoCostPipes = 0
        PadString = Space(5)
        'Norm'd string creation
        OBJTYPE = ComponentData.objtypesEnum.objtypePipe
        RefersToName = ""
        passeddia = 0 'Passing 0 will force use of true diameter
        IsMissingDiameter = False
        ' At optimize levels of 4 and above, every discrete size of each range set in use is
        ' checked. NoCostIndex is reset per range, so the "Common Size Group" heading is written
        ' only once, just before that range's first missing entry.
        If OptimizationData.OptimizeLevel >= 4 Then
            'Check optimizable pipes material types, material sizes for costs.
            'If no cost, notify user, and deactivate all pipes with that material type and size
            'that are in automated sizing

            NumberScaleRanges = NumberOfProjectPipeSizeRanges
            For PSR = 1 To NumberScaleRanges
                NoCostIndex = 0
                If IsRangeSetBeingUsed(PSR) Then
                    IsMissingDiameter = False
                    If Not IsMissingDiameter Then
                        'not all of these diameters are necessarily used in the solver scenario, but CheckUniquePipeCost will tell if they are
                        NumSizes = PipeSizeRange(PSR).NumDiscreteSizes
                        For u = 1 To NumSizes
                            UPIndex = PipeSizeRange(PSR).DiscreteSizeList(u).UniquePipeIndex
                            'Calls now norm a string for pipes and pass to CheckUniquePipeCost
                            OBJTYPE = ComponentData.objtypesEnum.objtypePipe
                            RefersToName = ""
                            passeddia = 0 'Passing 0 will force use of true diameter
                            ' The code takes NumNoCostMats and NoCostText, read right after this
                            ' call, as the check's result; a positive count means cost data is
                            ' missing.
                            CheckUniquePipeCost(UPIndex, NumNoCostMats, NoCostText, OBJTYPE, RefersToName, passeddia, IsMissingDiameter)
                            If NumNoCostMats > 0 Then
                                'Don't auto-add these to the lists to deactivate. We don't know if user will want us to
                                'deactivate pipes with multiple possible diameters for a size range if a material/size combination is lacking cost data.
                                NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                NoCostIndex = NoCostIndex + 1
                                ' The array grows one slot per line. Example from an empty list
                                ' with two missing sizes in one range: heading at 1, first entry
                                ' at 2, second entry at 3.
                                ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                If NoCostIndex = 1 Then
                                    NoCostInfo(NumberOfNoCostPipes) = "Common Size Group: " & PipeSizeRange(PSR).Name
                                    NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                    ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                End If
                                UP = ComponentData.UniquePipeSet(UPIndex)
                                NoCostInfo(NumberOfNoCostPipes) = PadString & UP.MaterialName & ", " & UP.MaterialSize & ", " & UP.MaterialType & " - " & NoCostText
                                UP = Nothing
                            End If
                        Next u
                    End If
                End If
            Next PSR
        End If

        ' PipeIndexFromRow maps each row to its PipeObj index. Pipes that are optimizable or
        ' design variables are checked, and at optimize level 2 every pipe is checked. A pipe
        ' whose unique pipe was already reported under a size group still gets its own named line
        ' here.
        For PipeNum = 1 To MaxPipeIndex
            ListIndex = PipeIndexFromRow(PipeNum)
            If ((PipeObj(ListIndex).OptimizeFlag = SysCADConsts.OptimizeFlagEnum.Optimizable Or PipeObj(ListIndex).OptimizeFlag = SysCADConsts.OptimizeFlagEnum.IsDesignVariable) Or OptimizationData.OptimizeLevel = 2) Then
                UPIndex = PipeObj(ListIndex).UniquePipeIndex
                OBJTYPE = ComponentData.objtypesEnum.objtypePipe
                RefersToName = ""
                passeddia = 0 'Passing 0 will force use of true diameter
                IsMissingDiameter = False
                CheckUniquePipeCost(UPIndex, NumNoCostMats, NoCostText, OBJTYPE, RefersToName, passeddia, IsMissingDiameter)

                If NumNoCostMats > 0 Then
                    NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                    ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                    NoCostInfo(NumberOfNoCostPipes) = PipeObj(ListIndex).NumberAndName(True, 1, False) & " - " & NoCostText & " (" & PipeObj(ListIndex).Material & ", " & PipeObj(ListIndex).Size & ", " & PipeObj(ListIndex).MaterialType & ")"
                End If
            End If
        Next PipeNum
        'Add five lines of info providing extra detail and information on problem.
        Dim NewLines As Integer
        NewLines = 5

        ' Existing lines are moved up by five, copying from the top down so overlapping slots are
        ' read before being overwritten. Example: 7 lines move to slots 6..12, then slots 1..5
        ' receive the explanation.
        If NumberOfNoCostPipes > 0 Then
            ReDim Preserve NoCostInfo(NumberOfNoCostPipes + NewLines)
            For r = NumberOfNoCostPipes To 1 Step -1
                NoCostInfo(r + NewLines) = NoCostInfo(r)
            Next r
            NumberOfNoCostPipes = NumberOfNoCostPipes + NewLines
            ' fill out explanatory info
            EndLine15 = NumberOfNoCostPipes
            NoCostInfo(1) = "These pipes do not have a cost defined for one or more of the parts"
            NoCostInfo(2) = "of the objective (e.g. Material, Installation, etc.). Costs are"
            NoCostInfo(3) = "defined in one or more Cost Libraries, which are then connected to"
            NoCostInfo(4) = "the model by using the Library Manager."
            NoCostInfo(5) = " "
        End If

        'Check fittings for costs
        NumSizeErrors = 0
        FittingLossAndPipeError = False
        ' Marks where the pipe section, including its five explanatory lines, ends; the fitting
        ' explanation is later inserted right after this point.
        TotalUniqueNoCostPipes = NumberOfNoCostPipes
        If CostSettings.WarnForNoPipeSubCosts <> 0 Then
            For PipeNum = 1 To MaxPipeIndex
                ListIndex = PipeIndexFromRow(PipeNum)
                ' Fittings are checked only for pipes that have additional losses, have an
                ' optimize flag at or above NotOptimizable, and are not K-base pipes.
                If (AddnlLossExist(ListIndex) And PipeObj(ListIndex).OptimizeFlag >= SysCADConsts.OptimizeFlagEnum.NotOptimizable And Not PipeObj(ListIndex).IsKBasePipe) Then
                    ' add loss is defined in model
                    ' if optimization level is 2 (use current size - i.e. no diameter changes) check the fittings only
                    ' if a fitting is not defined for a pipe, then there is no cost used there.
                    If PipeObj(ListIndex).IsPipeDiscreteOrDependent And OptimizationData.OptimizeLevel <> SysCADConsts.OptimizeLevelEnum.UseCurrentSize Then       'add tests for IsDiscrete And IsDependent
                        ' For discrete or dependent pipes, when the level is not "use current
                        ' size", each fitting is checked at every discrete size of the pipe's
                        ' range. Each check passes that size's true diameter.
                        PipeSizeRangeName = PipeObj(ListIndex).PipeSizeRangeName
                        PSR = GetPipeSizeRangeNumber(PipeSizeRangeName)
                        NoCostIndex = 0
                        LossObjPad = Space(20)                 'change so that ut's same as in A1,2,3
                        NumSizes = PipeSizeRange(PSR).NumDiscreteSizes
                        For u = 1 To NumSizes
                            UPIndex = PipeSizeRange(PSR).DiscreteSizeList(u).UniquePipeIndex
                            ' Reset per size, so the 5-space material line for a size is written
                            ' once, before that size's first 40-space fitting line. NoCostIndex is
                            ' reset per pipe, so the pipe's group heading appears once.
                            NumFittingNoCosts = 0
                            For v = 1 To PipeObj(ListIndex).AddLossObj.NumAddLosses
                                ' Loss slots whose value is zero are skipped.
                                If PipeObj(ListIndex).AddLossObj(v) <> 0 Then
                                    LossText = ToSTR(PipeObj(ListIndex).AddLossObj.LossID(v))
                                    'Calls now norm a string for fittings and pass to CheckUniquePipeCost
                                    OBJTYPE = ComponentData.objtypesEnum.objtypeAddLoss
                                    ' FittingLossAndPipeError is handed to the check here, and its
                                    ' value afterwards selects the explanatory wording and how
                                    ' many lines the form is given.
                                    CheckUniquePipeCost(UPIndex, NumNoCostMats, NoCostText, OBJTYPE, LossText, PipeSizeRange(PSR).DiscreteSizeList(u).TrueDiameter, FittingLossAndPipeError)
                                    If NumNoCostMats > 0 Then
                                        NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                        NumSizeErrors += 1
                                        NoCostIndex = NoCostIndex + 1
                                        NumFittingNoCosts = NumFittingNoCosts + 1
                                        ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                        If NoCostIndex = 1 Then
                                            NoCostInfo(NumberOfNoCostPipes) = PipeObj(ListIndex).NumberAndName(True, 1, False) & " - " & "Common Size Group: " & PipeSizeRange(PSR).Name
                                            NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                            ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                        End If
                                        If NumFittingNoCosts = 1 Then
                                            Dim U2 As UniquePipe
                                            U2 = ComponentData.UniquePipeSet(UPIndex)
                                            NoCostInfo(NumberOfNoCostPipes) = PadString & U2.MaterialName & ", " & U2.MaterialSize & ", " & U2.MaterialType
                                            U2 = Nothing
                                            NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                            ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                        End If
                                        LossIndex = PipeObj(ListIndex).AddLossObj.LossIndex(v)

                                        ' LossObjPad appears twice here, indenting fitting lines
                                        ' by 40 spaces below the material line.
                                        ' When LossIndex is not positive, the line omits the
                                        ' fitting display name.
                                        If LossIndex > 0 Then
                                            NoCostInfo(NumberOfNoCostPipes) = LossObjPad & LossObjPad & "Fitting Loss: " & ComponentData.AddLossMgr.AddLossItem(LossIndex).GetDisplayName(eVisibleName.eCost, False) & " - " & NoCostText
                                        Else
                                            NoCostInfo(NumberOfNoCostPipes) = LossObjPad & LossObjPad & "Fitting Loss: " & NoCostText
                                        End If
                                    End If
                                End If
                            Next v
                        Next u
                    Else
                        ' Without diameter changes, each fitting is checked once at the pipe's
                        ' current size. The same eligibility test as the single-pipe pass is used.
                        If (PipeObj(ListIndex).OptimizeFlag = SysCADConsts.OptimizeFlagEnum.Optimizable Or PipeObj(ListIndex).OptimizeFlag = SysCADConsts.OptimizeFlagEnum.IsDesignVariable) Or OptimizationData.OptimizeLevel = 2 Then
                            ' add loss but no diameter changes (use current size or pipe has only one diameter in range)
                            ' if a fitting is not defined for a pipe, then there is no cost used there.
                            LossObjPad = Space(20)          'change so that ut's same as in A1,2,3
                            UPIndex = PipeObj(ListIndex).UniquePipeIndex
                            NumFittingNoCosts = 0
                            For v = 1 To PipeObj(ListIndex).AddLossObj.NumAddLosses
                                If PipeObj(ListIndex).AddLossObj(v) <> 0 Then
                                    LossText = ToSTR(PipeObj(ListIndex).AddLossObj.LossID(v))
                                    'Calls now norm a string for fittings and pass to CheckUniquePipeCost
                                    OBJTYPE = ComponentData.objtypesEnum.objtypeAddLoss
                                    ' Uses the pipe's current diameter from IDFeet with the
                                    ' solver-reduced option, instead of the 0 used for material
                                    ' checks.
                                    passeddia = PipeObj(ListIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                                    CheckUniquePipeCost(UPIndex, NumNoCostMats, NoCostText, OBJTYPE, LossText, passeddia, FittingLossAndPipeError)
                                    If NumNoCostMats > 0 Then
                                        NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                        NumSizeErrors += 1
                                        NumFittingNoCosts = NumFittingNoCosts + 1

                                        ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                        If NumFittingNoCosts = 1 Then
                                            ' The pipe's name heads its fitting lines, which
                                            ' follow indented by 21 characters.
                                            NoCostInfo(NumberOfNoCostPipes) = PipeObj(ListIndex).NumberAndName(True, 1, False)
                                            NumberOfNoCostPipes = NumberOfNoCostPipes + 1
                                            ReDim Preserve NoCostInfo(NumberOfNoCostPipes)
                                        End If
                                        LossIndex = PipeObj(ListIndex).AddLossObj.LossIndex(v)
                                        If LossIndex > 0 Then NoCostInfo(NumberOfNoCostPipes) = LossObjPad & " Fitting Loss: " & ComponentData.AddLossMgr.AddLossItem(LossIndex).GetDisplayName(eVisibleName.eCost, False) & " - " & NoCostText
                                        If LossIndex > 0 Then
                                            NoCostInfo(NumberOfNoCostPipes) = LossObjPad & " Fitting Loss: " & ComponentData.AddLossMgr.AddLossItem(LossIndex).GetDisplayName(eVisibleName.eCost, False) & " - " & NoCostText
                                        Else
                                            NoCostInfo(NumberOfNoCostPipes) = LossObjPad & " Fitting Loss: " & NoCostText
                                        End If
                                    End If
                                End If
                            Next v
                        End If
                    End If
                End If
            Next PipeNum
        End If

        'Case 431 - don't lose pipe name; complete error messages for pipe components
        Dim NewNewLines As Integer
        If NumSizeErrors > 0 Then
            'Put in lines of explanatory text.
            NewLines = 5
            NewNewLines = 0
            ' The two blank separator lines are added only when a pipe section exists above.
            If TotalUniqueNoCostPipes > 0 Then
                NewNewLines = 2
            End If
            NewLines = NewLines + NewNewLines
            ReDim Preserve NoCostInfo(NumberOfNoCostPipes + NewLines)
            For r = NumberOfNoCostPipes To TotalUniqueNoCostPipes + 1 Step -1
                NoCostInfo(r + NewLines) = NoCostInfo(r)
            Next r
            NumberOfNoCostPipes = NumberOfNoCostPipes + NewLines
            NumSizeErrors = NumSizeErrors + NewLines
            EndLine15 = NumberOfNoCostPipes
            For r = 1 To NewNewLines
                NoCostInfo(TotalUniqueNoCostPipes + r) = ""
            Next r
            ' The flag chooses between a "missing for some fittings" message and a "no costs for
            ' any fitting" message.
            If FittingLossAndPipeError Then
                NoCostInfo(TotalUniqueNoCostPipes + 1 + NewNewLines) = "These pipes do not have a cost defined for one or more of the fittings/losses."
                NoCostInfo(TotalUniqueNoCostPipes + 2 + NewNewLines) = "Costs are defined in one or more Cost Libraries, which are then connected"
                NoCostInfo(TotalUniqueNoCostPipes + 3 + NewNewLines) = "to the model by using the Library Manager. This warning may also appear due to pipe candidates"
                NoCostInfo(TotalUniqueNoCostPipes + 4 + NewNewLines) = "having sizes beyond the size scale table used for the fitting/loss."
                NoCostInfo(TotalUniqueNoCostPipes + 5 + NewNewLines) = " "
            Else
                NoCostInfo(TotalUniqueNoCostPipes + 1 + NewNewLines) = "There are no costs defined for ANY of the included pipe fittings/losses."
                NoCostInfo(TotalUniqueNoCostPipes + 2 + NewNewLines) = "Costs are defined in one or more Cost Libraries, which are then connected"
                NoCostInfo(TotalUniqueNoCostPipes + 3 + NewNewLines) = "to the model by using the Library Manager. This warning may also appear due to the pipe candidates"
                NoCostInfo(TotalUniqueNoCostPipes + 4 + NewNewLines) = "having sizes beyond the size scale table used for the fitting/loss."
                NoCostInfo(TotalUniqueNoCostPipes + 5 + NewNewLines) = " "
            End If
        End If


        'Show no cost warning. If no warning was shown, then set flag to indicate material type check has been done,
        'so don't need to check for it each iteration.
        'Use new form that has pointer to listbox rather than listbox directly
        InfoForm = New General_Info_Form
        ' Using disposes the form at End Using, including when one of the Return statements inside
        ' leaves early.
        Using InfoForm

        If NumberOfNoCostPipes > 0 And ShowInfoForm Then

            'Use new form that has pointer to listbox rather than listbox directly
            With InfoForm
                .Text = "Insufficient Pipe Cost Data"
                If (.HelpTopic = HelpSource.HelpEnum.None) Then
                    .HelpTopic = HelpSource.HelpEnum.Using_Cost_Databases
                End If

                .LBL_Header.Text = "The following pipes/common size groups do not have the required cost data:"
                .LBL_Question.Text = "Do you want to continue without costs for these items?"

                ' When the flag is not set, the array is cut to end at the fitting explanation,
                ' dropping the per-fitting detail lines. The same bound is the line count passed
                ' to the form.
                If Not FittingLossAndPipeError Then ReDim Preserve NoCostInfo(TotalUniqueNoCostPipes + 5 + NewNewLines)
                .ShowOKCancelWithArray(NoCostInfo, If(FittingLossAndPipeError, NumberOfNoCostPipes, TotalUniqueNoCostPipes + 5 + NewNewLines), True, False)

                ' In batch mode no dialog is shown: BatchFileError is set and the run returns.
                ' Interactively, only Cancel returns early, while OK falls through to return 0.
                If Not BatchMode Then
                    InfoForm.ShowDialog()
                    If .Cancelled Then
                        Return Optimizer.SolverStatusEnum.Normal
                    End If
                Else
                    BatchFileError = True
                    Return Optimizer.SolverStatusEnum.Normal
                End If

            End With

        ElseIf (NumberOfNoCostPipes > 0) Then
            ' When the form is not to be shown, the lines are still added to its list, and Normal
            ' is returned without any user choice.
            With InfoForm
                For v = 1 To NumberOfNoCostPipes
                    .LST_Info.RENVEVIAListAdd(NoCostInfo(v))
                Next v
            End With
            Return Optimizer.SolverStatusEnum.Normal
        End If
        End Using

        Return 0

    End Function

    ''' <summary>
    ''' Maps a cost-per type to its display label; the weight type is labelled "Mass". A value
    ''' outside these cases returns Nothing, since the function result is never assigned.
    ''' </summary>
    Friend Function GetCostPerText(ByRef costPerType As costperEnum) As String

        Select Case costPerType
            Case costperEnum.costperItem
                GetCostPerText = "Item"
            Case costperEnum.costperLength
                GetCostPerText = "Length"
            Case costperEnum.costperWeight                          'January 10, 2016 Replace Weight with Mass
                GetCostPerText = "Mass"
            Case costperEnum.costperDiameter
                GetCostPerText = "Diameter"
            Case costperEnum.costperPower
                GetCostPerText = "Power"
            Case costperEnum.costperTime
                GetCostPerText = "Time"
            Case costperEnum.costperEnergy
                GetCostPerText = "Energy"
            Case costperEnum.costperTimeperItem
                GetCostPerText = "Time per Item"
            Case costperEnum.costperTimeperLength
                GetCostPerText = "Time per Length"
            Case costperEnum.costperTimeperMass
                GetCostPerText = "Time per Mass"        'January 10, 2016 Replace Weight with Mass

        End Select


    End Function

    ''' <summary>
    ''' Acts only when discrete design variables exist and OptimizeLevel is 5; otherwise it sets
    ''' IGOTO to 0. Methods up to 3 go to DOC. Method 4 alternates between ALLDOT or ALLDOTC for
    ''' function steps and DOT003 for gradient steps, using GetGradient to remember which phase it
    ''' is in between calls.
    ''' </summary>
    Friend Sub OptimizeDiscrete(ByRef IGOTO As Integer, Optional ByRef GetGradient As Boolean = False)
        Dim Index As Integer
        Dim IGOTO1 As Long
        Dim I As Integer
        ' A fresh array sized to the design variables, handed to ApplyDiameterRelaxation at the
        ' end of this call.
        Dim OldDiscreteArray(NumDesignVariables) As Double

        Index = IGOTO
        If (NumDiscreteDesignVariables > 0) And (OptimizationData.OptimizeLevel = 5) Then

            Select Case OptimizationData.Method
                Case Is <= 3
                    ' IPRM(18) is cleared before DOC so the check after the Select sees only what
                    ' this call set.
                    IPRM(18) = 0

                    DOC(IGOTO, IPRINT, DesignVariableValue(1), ContinuousDesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), NumDesignVariables, NumConstraints,
                        ContinuousObjective, ContinuousConstraintValue(1), IDISCR(1), DISCRT(1), XBND(1), NRXBND, NCXBND, BX(1), IBX(1), BXL(1), BXU(1), XBST(1), WK(1), NRWK,
                                IWK(1), NRIWK, ConstraintValue(1), RPRM(1), IPRM(1), objective, NumDesignVariables, IFIL, IPRDOC, II, JJ, j1, K1, FBST, CTSAV, ICYC, NSEP, NOPT, FBST1, IFATHM, icount1, NODES1, NODEST, NODE1, NODE2, N1)

                Case 4
                    If Not (GetGradient) Then
                        ' The old routines take the 1-based arrays by their first element. The
                        ' newer ones need zero-based copies: the True passes fill the _Base0
                        ' arrays before ALLDOT and the False passes copy results back afterwards.
                        ' Both sets must surround the call, or the 1-based arrays would miss the
                        ' results.
                        If UseOldVRDMethods Then
                            ALLDOTC(IGOTO, OptimizationData.Method, IPRINT, NumDesignVariables, NumConstraints, DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), objective, OptimizationData.MinMaxFlag, ConstraintValue(1), RPRM(1), IPRM(1), WK(1), NRWK, IWK(1), NRIWK, DISCRT(1), IDISCR(1))

                        Else
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)    'ConstraintValue is a dynamic array
                            ShiftArrayBase(WK, WK_Base0, True, NRWK)
                            ShiftArrayBase(IWK, IWK_Base0, True, NRIWK)
                            ShiftArrayBase(DISCRT, DISCRT_Base0, True, 0)
                            ShiftArrayBase(IDISCR, IDISCR_Base0, True, 0)

                            ALLDOT(IGOTO, OptimizationData.Method, IPRINT, NumDesignVariables, NumConstraints, DesignVariableValue_Base0(0), DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), objective, OptimizationData.MinMaxFlag, ConstraintValue_Base0(0), RPRM(1), IPRM(1), WK_Base0(0), NRWK, IWK_Base0(0), NRIWK, DISCRT_Base0(0), IDISCR_Base0(0))

                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                            ShiftArrayBase(WK, WK_Base0, False, NRWK)
                            ShiftArrayBase(IWK, IWK_Base0, False, NRIWK)
                            ShiftArrayBase(DISCRT, DISCRT_Base0, False, 0)
                            ShiftArrayBase(IDISCR, IDISCR_Base0, False, 0)

                        End If
                        ' While the phase is still undefined, IPRM(19) = -2 after the call
                        ' switches to the penalty solve and stores the current objective as
                        ' ContinuousObjective.
                        If PenaltyPhase = SolvePhaseEnum.Undefined Then
                            Dim ctspt As Integer
                            ctspt = IPRM(19)
                            If ctspt = -2 Then
                                PenaltyPhase = SolvePhaseEnum.PenaltySolve
                                ContinuousObjective = objective
                            End If
                        End If
                        ' IGOTO of 2 starts a gradient pass: IGOTO1 = 0 begins DOT003's sequence,
                        ' and the constraint values are saved in GSAV, which DOT003 receives.
                        If IGOTO = 2 Then
                            'Just got the function. Now get the gradient
                            GetGradient = True
                            IGOTO1 = 0
                            For I = 1 To NumConstraints
                                GSAV(I) = ConstraintValue(I)
                            Next I
                        End If
                    Else
                        ' Entered with GetGradient already True, IGOTO1 = 1 continues the gradient
                        ' sequence without calling ALLDOT again.
                        IGOTO1 = 1
                    End If

                    ' DOT003 returns IGOTO1 = 0 when done, which clears GetGradient so the next
                    ' call goes back to the function steps.
                    If GetGradient Then
                        If UseOldVRDMethods Then
                            DOT003_OLD(IGOTO1, objective, NumDesignVariables, DesignVariableValue(1), DesignVariableLowerBound(1), DesignVariableUpperBound(1), IPRM(20), IWK(1), ConstraintValue(1), GSAV(1), RPRM(9), RPRM(10), WK(1), WK(NumDesignVariables + 1), XSAV, NXFD, OBJS, DX1, IPRM(1), RPRM(1))

                        Else
                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                            ShiftArrayBase(GSAV, GSAV_Base0, True, 0)

                            DOT003(IGOTO1, NumDesignVariables, objective, DesignVariableValue_Base0(0), DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), IPRM(20), IWK_Base0(0), ConstraintValue_Base0(0), GSAV_Base0(0), RPRM(9), RPRM(10), IPRM(1), WK(1), WK(NumDesignVariables + 1), XSAV, NXFD, OBJS, DX1)

                            ShiftArrayBase(DesignVariableValue, DesignVariableValue_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, NumDesignVariables)
                            ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                            ShiftArrayBase(GSAV, GSAV_Base0, False, 0)

                        End If
                        If IGOTO1 = 0 Then
                            'finished computing gradients
                            GetGradient = False
                        End If
                    End If

            End Select
            ' If continuous method cannot run then don't do further calcs
            If IPRM(19) >= 0 Then
                ' Count calls here because myCallback is no good to catch all
                FunctionCalls = FunctionCalls + 1
                OptimizationData.OptIterIsFunctionCall = True
            Else
                OptimizationData.OptIterIsFunctionCall = False
            End If
            'This avoids a deadly-embrace type error in constraints from functions
            If IPRM(18) > 0 Then
                ' Values above 5 become a solver error of -200 minus the value; for example,
                ' IPRM(18) = 7 gives -207.
                If IPRM(18) > 5 Then
                    SolverError = -200 - IPRM(18)
                End If
            End If
            ' Diameter relaxation runs only outside the penalty phase, and only when either
            ' relaxation setting is positive.
            If (PenaltyPhase = SolvePhaseEnum.Undefined) Then
                If DiameterRelaxationIncreasing > 0 Or DiameterRelaxationDecreasing > 0 Then
                    ApplyDiameterRelaxation(OldDiscreteArray)
                End If
            End If
        Else
            IGOTO = 0
        End If

        ' Runs even when IGOTO was set to 0; on the first call it starts the discrete variable
        ' cursor at 1 and flags a new discrete variable.
        If CurrentDiscreteDV = 0 Then
            NewDiscreteDV = True
            CurrentDiscreteDV = 1
        End If

    End Sub

    ''' <summary>
    ''' Returns False for continuous methods while ContinuousObjective is 0, and True for GA-type
    ''' methods. With CheckDV of 0 it tests every discrete variable; otherwise it tests only that
    ''' one, and a CheckDV beyond the discrete count returns True. A value counts as discrete within
    ''' ±0.01% of a listed size: for 0.5, between 0.49995 and 0.50005.
    ''' </summary>
    Friend Function DesignVariableIsDiscrete(Optional ByRef CheckDV As Integer = 0) As Boolean
        Dim icount As Integer
        Dim PSR, NumSizes As Integer
        Dim List As Integer
        Dim row As Integer
        Dim rowrange As Integer
        Dim IsDiscrete As Boolean
        Dim Tolerance_High, Tolerance_Low As Single
        Dim DV_LoopMin, DV_LoopMax As Integer
        Dim DiameterValue As Single
        Dim PipeSizeRangeName As String

        ' In EXE mode a failing statement is skipped, so the function can still reach the final
        ' True.
        If EXE_Mode Then
            On Error Resume Next
        End If

        If (ContinuousObjective = 0 And ((OptimizationData.Method <= 3) Or (IsGAContinuousTypeMethod()))) Then
            Return False
        End If

        If IsGATypeMethod() Then
            Return True
        End If

        If CheckDV > NumDiscreteDesignVariables Then
            Return True
        Else

            If CheckDV = 0 Then
                DV_LoopMin = 1
                DV_LoopMax = NumDiscreteDesignVariables
            Else
                DV_LoopMin = CheckDV
                DV_LoopMax = CheckDV
            End If


            Tolerance_High = 1.0001!
            Tolerance_Low = 0.9999!
            For icount = DV_LoopMin To DV_LoopMax
                ' The pointer's sign selects the dimension for Geometry 4 ranges: positive checks
                ' widths and negative checks heights. Abs gives the pipe index either way.
                List = System.Math.Abs(DesignVariablePointer(icount))
                PipeSizeRangeName = PipeObj(List).PipeSizeRangeName
                PSR = GetPipeSizeRangeNumber(PipeSizeRangeName)
                IsDiscrete = False

                With PipeSizeRange(PSR)
                    ' Ranges with a nonzero DiameterVariation are not tested, so they never make
                    ' the result False.
                    If .DiameterVariation = 0 Then          'allow discrete dv for dia variations
                        If Not (.Geometry = 4) Then
                            NumSizes = PipeSizeRange(PSR).NumDiscreteSizes
                            For rowrange = 1 To NumSizes
                                DiameterValue = PipeSizeRange(PSR).DiscreteSizeList(rowrange).TrueDiameter
                                If (DesignVariableValue(icount) <= Tolerance_High * DiameterValue And DesignVariableValue(icount) >= Tolerance_Low * DiameterValue) Then
                                    IsDiscrete = True
                                    Exit For
                                End If
                            Next rowrange
                        Else
                            ' A zero pointer matches neither branch, leaving IsDiscrete False, so
                            ' the function returns False.
                            If DesignVariablePointer(icount) > 0 Then
                                rowrange = PipeSizeRange(PSR).NumDiscreteWidths
                                For row = 1 To rowrange
                                    DiameterValue = PipeSizeRange(PSR).DiscreteWidthList(row).TrueDuctWidth
                                    If (DesignVariableValue(icount) <= Tolerance_High * DiameterValue And DesignVariableValue(icount) >= Tolerance_Low * DiameterValue) Then
                                        IsDiscrete = True
                                        Exit For
                                    End If
                                Next row
                            ElseIf DesignVariablePointer(icount) < 0 Then
                                rowrange = PipeSizeRange(PSR).NumDiscreteHeights
                                For row = 1 To rowrange
                                    DiameterValue = PipeSizeRange(PSR).DiscreteHeightList(row).TrueDuctHeight
                                    If (DesignVariableValue(icount) <= Tolerance_High * DiameterValue And DesignVariableValue(icount) >= Tolerance_Low * DiameterValue) Then
                                        IsDiscrete = True
                                        Exit For
                                    End If
                                Next row
                            End If
                        End If
                        If Not (IsDiscrete) Then
                            DesignVariableIsDiscrete = False
                            Exit Function
                        End If
                    End If
                End With
            Next icount
        End If

        ' Reached only when every tested variable matched a size or was skipped.
        DesignVariableIsDiscrete = True
        ' Now just checking.  This is now a HARD block in the method.
        Exit Function

    End Function

    Private Function GetPipeNumOfCurrentDesignVar() As Integer

        ' Gives the pipe Number of the current discrete variable, or 0 before the cursor is set.
        If CurrentDiscreteDV > 0 Then
            GetPipeNumOfCurrentDesignVar = PipeObj(Math.Abs(DesignVariablePointer(CurrentDiscreteDV))).Number
        Else
            GetPipeNumOfCurrentDesignVar = 0
        End If

    End Function

    Friend Function GetCurrentDesignVar() As Integer

        GetCurrentDesignVar = CurrentDiscreteDV

    End Function

    ''' <summary>
    ''' Joins DISCRT values with commas, from 1 up to the upper bound of IDISCR. The first value
    ''' goes through ToSTR and the rest through implicit string conversion.
    ''' </summary>
    Friend Function GetDiscreteSizeArray() As String
        Dim I As Integer
        GetDiscreteSizeArray = ""
        GetDiscreteSizeArray = ToSTR(DISCRT(1))
        For I = 2 To UBound(IDISCR)
            GetDiscreteSizeArray = GetDiscreteSizeArray & "," & DISCRT(I)
        Next
    End Function

End Module
