' Manages range-set cost database lists, reads and writes the project file's pump and junction
' lists, fills the pipe combo list and drives the discrete GA/PSO pipe optimizers. The cost
' database routines keep each range set's CostDBDesc as a 1-based array with its count in
' NumCostDBsUsed, and "%ALL%" as the only entry means every database. The list readers append
' lists to the project arrays in the layout SaveJctOptParameters writes, and skip any list whose
' name already exists. InitializeGA must run before OptimizeGANew or OptimizePSO, because it fills
' IPRM/RPRM, sets the population size in IPRM(1) and sizes the arrays those drivers pass to CNSGA2
' or CPSO. Each driver is then called repeatedly, and its CallGA/CallPSO counter steps through the
' population one member per call.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO

Partial Module Optimization_Mod

#Region "Module Level Variables"

#End Region

#Region "Functions and Subs"

    ''' <summary>
    ''' Appends DBDesc only when no entry matches it exactly, so the list holds no duplicates and
    ''' index 0 stays unused. For example, with {"A","B"} adding "B" leaves the count at 2, while
    ''' adding "C" makes the count 3.
    ''' </summary>
    Friend Sub AddRangeSetCostDB(ByRef rangeSetIndex As Integer, ByRef DBDesc As String)

        Dim dbi As Integer
        Dim ri As Integer = 0
        With PipeSizeRange(rangeSetIndex)
            For dbi = 1 To .NumCostDBsUsed
                If .CostDBDesc(dbi) = DBDesc Then
                    ri = dbi
                    Exit For
                End If
            Next
            If ri = 0 Then
                .NumCostDBsUsed += 1
                ReDim Preserve .CostDBDesc(.NumCostDBsUsed)
                .CostDBDesc(.NumCostDBsUsed) = DBDesc
            End If
        End With
    End Sub

    ''' <summary>
    ''' True only when the list holds exactly one entry and that entry is "%ALL%". A list of "%ALL%"
    ''' plus other entries returns False.
    ''' </summary>
    Friend Function IsRangeSetAllCostDBsSelected(ByRef rangeSetIndex As Integer) As Boolean

        With PipeSizeRange(rangeSetIndex)
            If .NumCostDBsUsed = 1 Then
                If .CostDBDesc(1) = "%ALL%" Then
                    IsRangeSetAllCostDBsSelected = True
                Else
                    IsRangeSetAllCostDBsSelected = False
                End If
            Else
                IsRangeSetAllCostDBsSelected = False
            End If
        End With
    End Function

    Friend Function IsRangeSetCostDBUsed(ByRef rangeSetIndex As Integer, ByRef DBDesc As String) As Boolean

        Dim dbi As Integer
        Dim rowIndex As Integer

        ' In the all-selected case the search is skipped and any DBDesc counts as used. An empty
        ' list never enters the loop, so it returns False.
        If IsRangeSetAllCostDBsSelected(rangeSetIndex) Then
            rowIndex = 1
        Else
            rowIndex = 0
            With PipeSizeRange(rangeSetIndex)
                For dbi = 1 To .NumCostDBsUsed
                    If .CostDBDesc(dbi) = DBDesc Then
                        rowIndex = dbi
                        Exit For
                    End If
                Next
            End With
        End If

        If rowIndex > 0 Then
            IsRangeSetCostDBUsed = True
        Else
            IsRangeSetCostDBUsed = False
        End If
    End Function



    ''' <summary>
    ''' Removes by moving the last entry into the found slot, so order is not kept. For example,
    ''' removing "A" from {"A","B","C"} gives {"C","B"}. A description that is not present changes
    ''' nothing.
    ''' </summary>
    Friend Sub RemoveRangeSetCostDB(ByRef rangeSetIndex As Integer, ByRef DBDesc As String)

        Dim dbi As Integer
        Dim ri As Integer

        With PipeSizeRange(rangeSetIndex)
            ri = 0
            For dbi = 1 To .NumCostDBsUsed
                If .CostDBDesc(dbi) = DBDesc Then
                    ri = dbi
                    Exit For
                End If
            Next
            If ri > 0 Then
                .CostDBDesc(ri) = .CostDBDesc(.NumCostDBsUsed)
                .NumCostDBsUsed -= 1
                ' When the last entry is removed the count becomes 0 and the array shrinks to just
                ' the unused slot 0.
                ReDim Preserve .CostDBDesc(.NumCostDBsUsed)
            End If
        End With
    End Sub

    ''' <summary>
    ''' After Erase the array is Nothing, so readers must check NumCostDBsUsed before indexing.
    ''' ReDim Preserve in AddRangeSetCostDB can still grow it from Nothing.
    ''' </summary>
    Friend Sub ClearAllRangeSetCostDBs(ByRef rangeSetIndex As Integer)
        With PipeSizeRange(rangeSetIndex)
            .NumCostDBsUsed = 0
            Erase .CostDBDesc
        End With
    End Sub
 

#Region "Pressure Pipe Optimization Functions"


    ''' <summary>
    ''' Reads a count line, then for each list a header of the form "Pump List ...= name,count"
    ''' followed by count member lines. When EXE_Mode is set, run-time errors are passed over by On
    ''' Error Resume Next instead of being raised.
    ''' </summary>
    Friend Sub ReadPumpListsFromFile(ByRef FileNum As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim cp As Integer
        Dim i As Integer
        Dim SS As String
        Dim S As String
        Dim Keyword As String
        Dim n As Integer
        Dim ErrCode As Integer
        Dim ErrString As String
        Dim ss2 As String
        Dim Sepchar As Integer = 0
        Dim ListIndex As Integer
        Dim ListFound As Boolean
        Dim PumpCnt As Integer
        Dim pump As Integer

        Keyword = "Number Pump Lists"
        Call NEWReadNumberOfItems(FileNum, Keyword, cp, ErrCode, False)
        If ErrCode <> 0 Then
            Exit Sub
        End If

        ' The bound cp is evaluated once when the loop starts, so reusing cp as the search
        ' variable below does not change how many lists are read.
        For i = 1 To cp
            S = NewLineInput(FileNum)
            Keyword = S.Substring(0, 9)
            ' If a line does not begin with "Pump List", reading stops and the lists already added
            ' are kept.
            If Keyword <> "Pump List" Then Exit Sub

            n = S.IndexOf("=") + 2
            ss2 = ""
            Call GetStringData(S, n, Sepchar, ss2, ErrCode, True)
            ' The name is converted before the duplicate test, so the comparison uses the same
            ' form that is stored in ListName.
            ss2 = AddFluidComma(ss2, True)
            ListFound = False
            For cp = 1 To NumberOfProjectPumpLists
                If PumpLists(cp).ListName = ss2 Then
                    ListFound = True
                    Exit For
                End If
            Next cp
            ' For a duplicate name the list's member lines are still read and thrown away, so the
            ' next header is read from the right line. For example, a duplicate declaring 3 pumps
            ' consumes 3 lines.
            If ListFound Then
                ErrString = "Pump List: " & ss2 & " already exists."
                ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Call GetIntegerData(S, n, Sepchar, PumpCnt, ErrCode)
                For pump = 1 To PumpCnt
                    S = NewLineInput(FileNum)
                Next pump
            Else
                NumberOfProjectPumpLists += 1
                ReDim Preserve PumpLists(NumberOfProjectPumpLists)
                With PumpLists(NumberOfProjectPumpLists)
                    .ListName = ss2
                    Call GetIntegerData(S, n, Sepchar, .NumPumpsInList, ErrCode)
                    ' With a count of 0 the member arrays are not allocated and the loop below
                    ' does not run.
                    If .NumPumpsInList > 0 Then
                        ReDim .PumpName(.NumPumpsInList)
                        ReDim .PumpCustomIndex(.NumPumpsInList)
                        ReDim .PumpSource(.NumPumpsInList)
                        ReDim .PumpPower(.NumPumpsInList)
                    End If
                    For pump = 1 To .NumPumpsInList
                        S = NewLineInput(FileNum)
                        n = 1
                        Call GetIntegerData(S, n, Sepchar, ListIndex, ErrCode)
                        ' Each member line must begin with i, the list's position in the file, not
                        ' its new project index. On a mismatch the list is left with no members
                        ' and its remaining lines are not read here.
                        If ListIndex <> i Then
                            .NumPumpsInList = 0
                            Exit For
                        End If
                        Call GetStringData(S, n, Sepchar, SS, ErrCode, True)
                        SS = AddFluidComma(SS, True)
                        .PumpName(pump) = SS
                        ' The source number read from the file only moves the parse position. It
                        ' is then replaced by the custom component's DBSourceNum, or by 0 when
                        ' GetCustomCompIndex finds no custom component.
                        Call GetIntegerData(S, n, Sepchar, .PumpSource(pump), ErrCode)
                        .PumpCustomIndex(pump) = GetCustomCompIndex(.PumpName(pump))
                        If .PumpCustomIndex(pump) > 0 Then
                            .PumpSource(pump) = CustomJctObj(.PumpCustomIndex(pump)).DBSourceNum
                        Else
                            .PumpSource(pump) = 0
                        End If
                        Call GetStringData(S, n, Sepchar, .PumpPower(pump), ErrCode, True)
                    Next pump
                End With
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Writes the junction list section in the layout ReadJctListsFromFile expects, then the
    ''' constraint sets. Each member line begins with its list number cp, which the reader checks
    ''' against the list's position in the file.
    ''' </summary>
    Friend Sub SaveJctOptParameters(ByRef StreamWriter As StreamWriter)

        If EXE_Mode Then On Error Resume Next

        Dim n As Integer
        Dim cp As Integer
        Dim i As Integer
        Dim S As String

        'Write Junction List Data to file
        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[JUNCTION LISTS]")
        StreamWriter.WriteLine("Number Junction Lists =" & ToSTR(NumberOfProjectJctLists))

        For cp = 1 To NumberOfProjectJctLists
            With JctLists(cp)
                ' A list numbered 2 named Tanks with 3 junctions gives a header of the form "Jct
                ' List 2= Tanks,3".
                S = "Jct List " & ToSTR(cp) & "= " & RemoveFluidComma(.ListName, "", True)
                S = S & "," & ToSTR(.NumJctsInList)
                StreamWriter.WriteLine(S)
                For i = 1 To .NumJctsInList
                    ' Member lines are indented three spaces and hold the list number, the
                    ' junction name and the source number, separated by commas.
                    S = "".PadLeft(3) & ToSTR(cp)
                    S = S & "," & RemoveFluidComma(.JctName(i), "", True)
                    S = S & ", " & ToSTR(.JctSource(i))
                    StreamWriter.WriteLine(S)
                Next i
            End With
        Next cp

        'Write Junction Constraints to file
        StreamWriter.WriteLine()
        StreamWriter.WriteLine("[JUNCTION CONSTRAINT SETS]")
        With JctConstraints
            ' Str puts a leading space before a non-negative number, so this line reads like
            ' "Number Constraint Sets = 4".
            StreamWriter.WriteLine("Number Constraint Sets =" & Str(.NumConstraintSets))
            For n = 1 To .NumConstraintSets
                .WriteConstraintSet(n, StreamWriter, n)
            Next n
        End With

    End Sub

    ''' <summary>
    ''' Works the same way as ReadPumpListsFromFile, but for "Jct List" headers and without a power
    ''' field. The outer loop count is again fixed when the loop starts, even though cp is reused in
    ''' the name search.
    ''' </summary>
    Friend Sub ReadJctListsFromFile(ByRef FileNum As Integer)

        If EXE_Mode Then On Error Resume Next

        Dim cp As Integer
        Dim i As Integer
        Dim SS As String
        Dim S As String
        Dim Keyword As String
        Dim n As Integer
        Dim ErrCode As Integer
        Dim ErrString As String
        Dim ss2 As String
        Dim Sepchar As Integer = 0
        Dim ListIndex As Integer
        Dim ListFound As Boolean
        Dim JctCnt As Integer
        Dim jct As Integer

        Keyword = "Number Junction Lists"
        Call NEWReadNumberOfItems(FileNum, Keyword, cp, ErrCode, False)
        If ErrCode <> 0 Then
            Exit Sub
        End If

        For i = 1 To cp
            S = NewLineInput(FileNum)
            Keyword = S.Substring(0, 8)
            If Keyword <> "Jct List" Then Exit Sub

            ' The same n is then handed to GetIntegerData for the member count, and it is reset to
            ' 1 for each member line.
            n = S.IndexOf("=") + 2
            ss2 = ""
            Call GetStringData(S, n, Sepchar, ss2, ErrCode, True)
            ss2 = AddFluidComma(ss2, True)
            ListFound = False
            For cp = 1 To NumberOfProjectJctLists
                If JctLists(cp).ListName = ss2 Then
                    ListFound = True
                    Exit For
                End If
            Next cp
            ' A duplicate list name is reported, and its member lines are consumed so the file
            ' stays aligned with the next header.
            If ListFound Then
                ErrString = "Junction List: " & ss2 & " already exists."
                ShowMessage(ErrString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Nothing, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                Call GetIntegerData(S, n, Sepchar, JctCnt, ErrCode)
                For jct = 1 To JctCnt
                    S = NewLineInput(FileNum)
                Next jct
            Else
                NumberOfProjectJctLists += 1
                ReDim Preserve JctLists(NumberOfProjectJctLists)
                With JctLists(NumberOfProjectJctLists)
                    .ListName = ss2
                    Call GetIntegerData(S, n, Sepchar, .NumJctsInList, ErrCode)
                    If .NumJctsInList > 0 Then
                        ReDim .JctName(.NumJctsInList)
                        ReDim .JctCustomIndex(.NumJctsInList)
                        ReDim .JctSource(.NumJctsInList)
                    End If
                    For jct = 1 To .NumJctsInList
                        S = NewLineInput(FileNum)
                        n = 1
                        Call GetIntegerData(S, n, Sepchar, ListIndex, ErrCode)
                        ' The check is against the position in the file, so lists appended after
                        ' existing project lists still validate.
                        If ListIndex <> i Then
                            .NumJctsInList = 0
                            Exit For
                        End If
                        Call GetStringData(S, n, Sepchar, SS, ErrCode, True)
                        SS = AddFluidComma(SS, True)
                        .JctName(jct) = SS
                        ' As with pumps, the source number in the file is overwritten from
                        ' CustomJctObj or set to 0.
                        Call GetIntegerData(S, n, Sepchar, .JctSource(jct), ErrCode)
                        .JctCustomIndex(jct) = GetCustomCompIndex(.JctName(jct))
                        If .JctCustomIndex(jct) > 0 Then
                            .JctSource(jct) = CustomJctObj(.JctCustomIndex(jct)).DBSourceNum
                        Else
                            .JctSource(jct) = 0
                        End If
                    Next jct
                End With
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Collects the numbers of pipes whose OptimizeFlag is at or above OptimizeDiamOnly in the
    ''' enum's order, sorts them ascending and adds each to the combo box, skipping SelfPipeNumber.
    ''' With the default of -1, only a pipe numbered -1 would be skipped.
    ''' </summary>
    Friend Sub LoadPipeOptList(ByRef SourceControl As RENVEVIAComboBox, Optional ByRef SelfPipeNumber As Integer = -1)

        Dim listCount As Integer = 0
        Dim pipeList() As Integer
        Dim ipipe As Integer
        Dim jpipe As Integer

        If EXE_Mode Then On Error Resume Next

        'build list of entry type pipes
        If MaxPipeIndex > 0 Then
            ' The buffer is sized for every pipe, filled from index 1 and then trimmed to
            ' listCount before sorting. When MaxPipeIndex is 0 it stays unallocated, and listCount
            ' stays 0, so nothing reads it.
            ReDim pipeList(MaxPipeIndex)
            For ipipe = 1 To MaxPipeIndex
                With PipeObj(ipipe)
                    If .OptimizeFlag < PipeEntryEnum.OptimizeDiamOnly Then Continue For
                    listCount += 1
                    pipeList(listCount) = .Number
                End With
            Next ipipe
        End If

        'Sort the list
        If listCount > 0 Then
            ReDim Preserve pipeList(listCount)
            Call Sort_Integer_Array(pipeList, listCount)
        End If

        'Add Entry pipes to combo list
        SourceControl.BindStart()
        SourceControl.BindEnd()
        For jpipe = 1 To listCount
            If SelfPipeNumber = pipeList(jpipe) Then Continue For
            ' The list stores pipe numbers, so PipeIndexFromTag maps each one back to its PipeObj
            ' index for the display text.
            ipipe = PipeIndexFromTag(pipeList(jpipe))
            SourceControl.RENVEVIAListAdd(PipeObj(ipipe).NumberAndName(False, 1, False), pipeList(jpipe))
        Next jpipe

    End Sub


#Region "PSO-CPSO Support"

    ''' <summary>
    ''' Runs as a state machine over repeated calls. With IPRM(1)=4, a call with CallPSO=0 runs CPSO
    ''' and loads member 1, leaving CallPSO at 2. The calls with 2, 3 and 4 each store the previous
    ''' member's results and load the next one. After member 4 is loaded the counter passes 4 and
    ''' wraps to 0, so the next call stores member 4 and runs CPSO again.
    ''' </summary>
    Friend Sub OptimizePSO(ByRef Info As Integer, ByRef CallPSO As Integer)

        Dim objShort As Single
        Dim iTemp As Integer
        Dim tal As Integer
        Dim IPRM2 As Integer

        tal = IPRM(1)
        iTemp = 0
        IPRM2 = IPRM(2)
        NumObjectives = 1

        If NumDiscreteDesignVariables > 0 And OptimizationData.OptimizeLevel = OptimizationLevelEnum.OptimizePipes Then
            If CallPSO = 0 Then
                If Info > 0 Then Call TransferAppVarsToGA(IPRM(1))
                ' The _Base0 arrays are the ones passed to CPSO by their first element. These True
                ' calls before CPSO and the False calls after it must stay paired.
                Call ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, 0)
                Call ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, 0)
                Call ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                Call ShiftArrayBase(IWK, IWK_Base0, True, 0)
                Call ShiftArrayBase(WK, WK_Base0, True, 0)

                X_Ref(0) = 0 'Resetting X_Ref() so we never carry over cross referencing data between PSO calls

                Try
                    CPSO(Info, iTemp, tal, X_User(0), IPRM2, NumDesignVariables, NumConstraints,
                       DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), X_Ref(0), NumDesignVariables,
                       DiscreteSetArray(0), IPRM_GA(0), RPRM_GA(0), X_Generated(0), X_Objectives(0), ConstraintValue_Base0(0))
                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                Catch ex As Exception
                    ShowMessage(ex, Nothing, "")
                End Try

                Call ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, 0)
                Call ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, 0)
                Call ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                Call ShiftArrayBase(IWK, IWK_Base0, False, 0)
                Call ShiftArrayBase(WK, WK_Base0, False, 0)
                CallPSO = 1
                ' NumGenSinceImproveGA starts at -1 in InitializeGA, so it is only counted once
                ' some other code sets it to 0 or above.
                If NumGenSinceImproveGA >= 0 Then NumGenSinceImproveGA += 1
                ' Stops when Info is 2, when too many generations pass without improvement or when
                ' the user stops the run. Member 1 is loaded, and if it violates a constraint,
                ' bestGADiscretes is copied over it, including element 0. Setting Info to 0 also
                ' skips the stepping block below.
                If Info = 2 Or NumGenSinceImproveGA > NConvergeGA Or SolveMod.UserStopGA Then Info = 0 : Call TransferGAVarsToApp(1) : If ConstraintViolated(objShort, True) Then Call Array.Copy(bestGADiscretes, DesignVariableValue, NumDesignVariables + 1)
            End If

            If CallPSO > 0 And Info > 0 Then
                If CallPSO > 1 Then Call TransferAppVarsToGA(CallPSO - 1)
                If CallPSO <= IPRM(1) Then Call TransferGAVarsToApp(CallPSO)
                CallPSO += 1
                If CallPSO > IPRM(1) Then CallPSO = 0
            End If
        End If

        ' Runs on every call, whichever branch was taken.
        If CurrentDiscreteDV = 0 Then NewDiscreteDV = True : CurrentDiscreteDV = 1
    End Sub 'OptimizePSO

#End Region

    ''' <summary>
    ''' Must run before OptimizeGANew or OptimizePSO. It loads the control parameters into
    ''' IPRM/RPRM, counts the levels of each design variable in pDVMax, sets the population size in
    ''' IPRM(1) and sizes the arrays that depend on the population.
    ''' </summary>
    Friend Sub InitializeGA()
        'Modified to implement the popsize
        Dim i As Integer, j As Integer, ipoint As Integer, ivar As Integer
        Dim tal As Long
        Dim AvgLevels As Long
        Dim TotalLevels As Long

        ' Continuous-type methods keep a copy of the current design, constraint values and
        ' objective. The constraint array gets at least one element even when there are no
        ' constraints.
        If IsGAContinuousTypeMethod() Then
            ReDim ContinuousDesignVariableValue(NumDesignVariables)
            If NumConstraints > 0 Then
                ReDim ContinuousConstraintValue(NumConstraints)
            Else
                ReDim ContinuousConstraintValue(1)
            End If
            ContinuousObjective = objective

            For j = 1 To NumDesignVariables
                ContinuousDesignVariableValue(j) = DesignVariableValue(j)
            Next j
            For j = 1 To NumConstraints
                ContinuousConstraintValue(j) = ConstraintValue(j)
            Next
        End If

        'Initialize all parameters to zero
        For i = 1 To 20
            RPRM(i) = 0
            IPRM(i) = 0
        Next i
        For i = 0 To 9
            RPRM_GA(i) = 0
            IPRM_GA(i) = 0
        Next i

        ReDim X_Ref(NumDesignVariables - 1)

        With OptimizationData
            For ivar = 1 To .NumGACtrlData
                With .GACtrlData(ivar)
                    ' ParamIndex selects the IPRM or RPRM slot for each control entry, and integer
                    ' parameters are rounded with NearLong.
                    If .ParamType = ParamTypeEnum.ParamIsInteger Then _
                        IPRM(.ParamIndex) = NearLong(.ParamVal, True)

                    If .ParamType = ParamTypeEnum.ParamIsReal Then _
                        RPRM(.ParamIndex) = .ParamVal
                End With
            Next
        End With

        'Determine population size IPRM(1)
        tal = IPRM(1)
        AvgLevels = IPRM(2)

        ' A positive GACtrlData(5) sets the number of generations without improvement allowed
        ' before stopping; otherwise IPRM(2) is used.
        If OptimizationData.GACtrlData(5).ParamVal > 0 Then
            NConvergeGA = NearLong(OptimizationData.GACtrlData(5).ParamVal, True)
        Else
            NConvergeGA = IPRM(2)
        End If

        NDiscreteGA = NearLong(OptimizationData.GACtrlData(6).ParamVal, True)

        NumGenSinceImproveGA = -1
        ReDim pDVMax(NumDesignVariables)

        Select Case OptimizationData.Method
            Case OptimizationMethodEnumeration.GLOBAL_GA
                For ivar = 1 To NumDesignVariables
                    ' The pointer's sign selects the dimension: negative means height on a
                    ' rectangular pipe. Abs gives the PipeObj index.
                    ipoint = System.Math.Abs(DesignVariablePointer(ivar))

                    With PipeObj(ipoint)
                        Dim PipeRangeNum As Integer = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                        'At this time I only want to include levels associated with evolution.
                        If PipeSizeRange(PipeRangeNum).Geometry <> DiameterTypeEnum.RectangularType Then
                            pDVMax(ivar) = PipeSizeRange(PipeRangeNum).NumDiscreteSizes
                        ElseIf PipeSizeRange(PipeRangeNum).Geometry = DiameterTypeEnum.RectangularType Then
                            If DesignVariablePointer(ivar) > 0 Then
                                pDVMax(ivar) = PipeSizeRange(PipeRangeNum).NumDiscreteWidths
                            ElseIf DesignVariablePointer(ivar) < 0 Then
                                pDVMax(ivar) = PipeSizeRange(PipeRangeNum).NumDiscreteHeights
                            End If
                        End If
                    End With 'PipeObj(ipoint)
                Next

            ' This Case covers every method value from GLOBAL_CPSO to GLOBAL_CGA, inclusive. The
            ' level count is capped at NDiscreteGA*2, and 0 is raised to 2. For example, 15 sizes
            ' with NDiscreteGA=5 gives Minimum(15,10)=10.
            Case OptimizationMethodEnumeration.GLOBAL_CPSO To OptimizationMethodEnumeration.GLOBAL_CGA
                For ivar = 1 To NumDesignVariables
                    ipoint = System.Math.Abs(DesignVariablePointer(ivar))
                    With PipeObj(ipoint)
                        Dim PipeRangeNum As Integer = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                        'At this time I only want to include levels associated with evolution.
                        If PipeSizeRange(PipeRangeNum).Geometry <> DiameterTypeEnum.RectangularType Then
                            pDVMax(ivar) = Minimum(PipeSizeRange(PipeRangeNum).NumDiscreteSizes, NDiscreteGA * 2)
                            If pDVMax(ivar) = 0 Then pDVMax(ivar) = 2
                            CheckLowestDiscreteIndexGA(ipoint)
                        ElseIf PipeSizeRange(PipeRangeNum).Geometry = DiameterTypeEnum.RectangularType Then
                            If DesignVariablePointer(ivar) > 0 Then
                                pDVMax(ivar) = Minimum(PipeSizeRange(PipeRangeNum).NumDiscreteWidths, NDiscreteGA * 2)
                                If pDVMax(ivar) = 0 Then pDVMax(ivar) = 2
                                CheckLowestDiscreteIndexGA(ipoint)
                            ElseIf DesignVariablePointer(ivar) < 0 Then
                                pDVMax(ivar) = Minimum(PipeSizeRange(PipeRangeNum).NumDiscreteHeights, NDiscreteGA * 2)
                                If pDVMax(ivar) = 0 Then pDVMax(ivar) = 2
                                ' The negative index passes the height dimension, matching the
                                ' sign rule of DesignVariablePointer.
                                CheckLowestDiscreteIndexGA(-ipoint)
                            End If
                        End If 'PipeObj(ipoint)
                    End With
                Next
        End Select
        GAFailed = False
        TotalLevels = 0
        For i = 1 To NumDesignVariables
            TotalLevels += pDVMax(i)
        Next i

        'IPRM(1) contains GAPopSize for gaSetParameters call (population size for GA)
        If OptimizationData.GACtrlData(1).ParamVal > 0 Then
            IPRM(1) = NearLong(OptimizationData.GACtrlData(1).ParamVal, True) * TotalLevels
        Else
            'Set equal to density specified in Pressure Pipe tab, unless default is selected
            If IPRM(1) = 0 Then
                IPRM(1) = 2 * TotalLevels
            End If
        End If
        tal = IPRM(1)

        ReDim pObjGA(tal)
        ' The constraint store holds NumConstraints values per member, and it is given one element
        ' when that product is 0.
        If NumConstraints * tal > 0 Then ReDim pConGA(NumConstraints * tal) Else ReDim pConGA(1)
        ReDim pDesignGA(NumDesignVariables * tal)
        ReDim bestGADiscretes(NumDesignVariables)
        ReDim currentGADiscretes(NumDesignVariables)
        With FORMSolutionProgress
            .LBL_OptMethod.Text = GetOptimizationMethodText(OptimizationData.Method, False)
            .LBL_OptMethod.Text = .LBL_OptMethod.Text & " - Population = " & ToSTR(tal)
            ' The generation count is shown only when no convergence count is set.
            If NearLong(OptimizationData.GACtrlData(5).ParamVal, True) <= 0 Then
                .LBL_OptMethod.Text = .LBL_OptMethod.Text & ", Generations = " & ToSTR(NearLong(OptimizationData.GACtrlData(3).ParamVal, True))
            End If
        End With
        ' Copies elements 0 to 20 of IPRM and RPRM into the discrete save arrays.
        Array.Copy(IPRM, IPRMSaveDiscrete, 21)
        Array.Copy(RPRM, RPRMSaveDiscrete, 21)
        'Pareto Optimization Initialize
        ReDim X_User(tal * NumDesignVariables)
        ReDim valnParetoArray(tal * NumDesignVariables)
        ReDim valdParetoDvars(tal * NumDesignVariables)
        ReDim valdParetoWorstCons(tal * NumDesignVariables)
        ReDim valdParetoObjs(tal * NumDesignVariables)
    End Sub

    ''' <summary>
    ''' Uses the same call-counter protocol as OptimizePSO, but calls CNSGA2, which also receives
    ''' NumObjectives and the four Pareto arrays sized in InitializeGA.
    ''' </summary>
    Friend Sub OptimizeGANew(ByRef Info As Integer, ByRef CallGA As Integer)

        Dim objShort As Single
        Dim iTemp As Integer
        Dim tal As Integer
        Dim IPRM2 As Integer

        tal = IPRM(1)
        iTemp = 0
        IPRM2 = IPRM(2)
        NumObjectives = 1

        If NumDiscreteDesignVariables > 0 And OptimizationData.OptimizeLevel = OptimizationLevelEnum.OptimizePipes Then
            If CallGA = 0 Then
                If Info > 0 Then Call TransferAppVarsToGA(IPRM(1))
                ' As in OptimizePSO, the True calls before the solver and the False calls after it
                ' must stay paired so the 1-based arrays get the results back.
                Call ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, True, 0)
                Call ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, True, 0)
                Call ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, True, 0)
                Call ShiftArrayBase(IWK, IWK_Base0, True, 0)
                Call ShiftArrayBase(WK, WK_Base0, True, 0)

                X_Ref(0) = 0 'Resetting X_Ref() so we never carry over cross referencing data between GA calls

                Try
                    CNSGA2(Info, iTemp, tal, X_User(0), IPRM2, NumDesignVariables, NumConstraints, NumObjectives,
                       DesignVariableLowerBound_Base0(0), DesignVariableUpperBound_Base0(0), X_Ref(0), NumDesignVariables,
                       DiscreteSetArray(0), IPRM_GA(0), RPRM_GA(0), X_Generated(0), X_Objectives(0), ConstraintValue_Base0(0),
                       valnParetoArray(0), valdParetoDvars(0), valdParetoWorstCons(0), valdParetoObjs(0))
                    If System.Diagnostics.Debugger.IsAttached Then System.Diagnostics.Debugger.Break()
                Catch ex As Exception
                    ShowMessage(ex, Nothing, "")
                End Try

                Call ShiftArrayBase(DesignVariableLowerBound, DesignVariableLowerBound_Base0, False, 0)
                Call ShiftArrayBase(DesignVariableUpperBound, DesignVariableUpperBound_Base0, False, 0)
                Call ShiftArrayBase(ConstraintValue, ConstraintValue_Base0, False, 0)
                Call ShiftArrayBase(IWK, IWK_Base0, False, 0)
                Call ShiftArrayBase(WK, WK_Base0, False, 0)
                CallGA = 1
                If NumGenSinceImproveGA >= 0 Then NumGenSinceImproveGA += 1
                ' The same stop rule as in OptimizePSO: member 1 is loaded, and bestGADiscretes
                ' replaces it when it violates a constraint.
                If Info = 2 Or NumGenSinceImproveGA > NConvergeGA Or SolveMod.UserStopGA Then Info = 0 : Call TransferGAVarsToApp(1) : If ConstraintViolated(objShort, True) Then Call Array.Copy(bestGADiscretes, DesignVariableValue, NumDesignVariables + 1)
            End If

            ' Stores the previous member's results and loads the next one. The counter wraps to 0
            ' after member IPRM(1), so the next call runs CNSGA2 again.
            If CallGA > 0 And Info > 0 Then
                If CallGA > 1 Then Call TransferAppVarsToGA(CallGA - 1)
                If CallGA <= IPRM(1) Then Call TransferGAVarsToApp(CallGA)
                CallGA += 1
                If CallGA > IPRM(1) Then CallGA = 0
            End If
        End If

        If CurrentDiscreteDV = 0 Then NewDiscreteDV = True : CurrentDiscreteDV = 1
    End Sub 'OptimizeGANew
#End Region

#End Region
End Module
