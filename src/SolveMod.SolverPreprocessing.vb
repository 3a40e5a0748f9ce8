' Turns multi-scenario output grid rows into display text prefixed with a closed-object symbol,
' and prepares the network model before a solve. The symbol comes from either the live object's
' SpecialConditionSolver or a status read from the transient output file, which
' GetSpecCondAndStatus fetches through the scenario-to-file mapping. Before solving,
' DetermineIsolatedLoops first finds loops with the recursive CheckForLoop and then classifies
' each loop by walking its side branches with the recursive CheckForBoundaries. Both walks share
' the module-level arrays LegsBeingChecked and LegCheckedStartJctIndex, the counter
' NumLegsBeingChecked, and the LegDoneStatus and JctDoneStatus flags, and these must be reset
' before each walk starts. SetupModelToRun runs the preparation steps in a fixed sequence.
#Region " Imports "
Imports C1.C1Excel
Imports C1.C1Report
Imports C1.Win.C1FlexGrid
Imports CodeArchitect.CAUtility
Imports DevExpress.XtraTreeList.Nodes
Imports MatLibArrow11
#End Region

''' <summary>
''' Solution Control Algorithms
''' </summary>
Partial Module SolveMod
#Region " Solver Variables "
#End Region
#Region "Multi-scenario data output"
#End Region
#Region "Output text with special condition symbols"
    ''' <summary>
    ''' Get row text with preceeding special condition symbol
    ''' </summary>
    ''' <param name="ObjType"></param>
    ''' <param name="Row"></param>
    ''' <param name="UseOutputFile"></param>
    ''' <param name="TimeStep">Only matters if output file is being used</param>
    ''' <returns></returns>
    Friend Function GetRowTextWithSpclCondSymbol(ByRef ObjType As objtypesEnum, ByRef Row As Integer, UseOutputFile As Boolean, ByRef TimeStep As Integer) As String
        ' Str stays empty unless the object is found closed, so an open object gets no symbol.
        Dim Str As String = ""
        Dim SpclCondAndStatus As Integer
        Dim MS_indent As String 'use if multiple scenarios being displayed
        Dim GridRowText As String
        Dim ObjIndex As Integer
        Dim ScenIndex As Integer

        ' Any nonzero MultiScenDisplay indents every row by four spaces.
        If OutputData.MultiScenDisplay = 0 Then
            MS_indent = ""
        Else
            MS_indent = "    "
        End If
        'get the grid text first so we can use it if the object is not a special condition type object
        Select Case ObjType
            ' The live object is read only when UseOutputFile is False and TimeStep is negative;
            ' any other combination reads the file. For example, UseOutputFile False with TimeStep
            ' 3 still takes the file path at step 3. Pipe-based grids pass output column type 145
            ' and use the pipe symbol.
            Case objtypesEnum.objtypePipe
                GridRowText = MSPipeOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSPipeOutput.CurrentScenarioObjIndex(Row)
                    If PipeObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypePipe, Row, 145, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                End If
            ' Junction-based grids follow the same two paths but pass output column type 61 and
            ' use the junction symbol; only a status of exactly 1 adds it.
            Case objtypesEnum.objtypeJct
                GridRowText = MSJctOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSJctOutput.CurrentScenarioObjIndex(Row)
                    If JctObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypeJct, Row, 61, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                End If
            ' Pump, heat exchanger and tank summary rows all resolve to JctObj entries, so they
            ' share the junction symbol and column type 61.
            Case objtypesEnum.objtypePumpSummary
                GridRowText = MSPumpSumOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSPumpSumOutput.CurrentScenarioObjIndex(Row)
                    If JctObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypePumpSummary, Row, 61, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                End If
            Case objtypesEnum.objtypeValveSummary
                GridRowText = MSValveSumOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ' The sign of the valve row's index carries the direction and its magnitude is
                    ' the junction index. For example, -7 reads JctObj(7) as a reverse-loss row,
                    ' and status 1 or 4 then marks it closed.
                    ScenIndex = MSValveSumOutput.ObjIndex(Row)
                    SpclCondAndStatus = JctObj(System.Math.Abs(ScenIndex)).SpecialConditionSolver
                    If ScenIndex > 0 Then
                        'Forward Loss
                        If SpclCondAndStatus = 1 Or SpclCondAndStatus = 3 Then
                            Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                        End If
                    Else
                        'Reverse Loss
                        If SpclCondAndStatus = 1 Or SpclCondAndStatus = 4 Then
                            Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                        End If
                    End If
                Else
                    ' From the file, status 1 marks both directions, 3 marks only rows with a
                    ' positive index and 4 marks only rows with a negative index. So status 3 on a
                    ' row with index -7 adds no symbol.
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypeValveSummary, Row, 61, TimeStep)
                    If SpclCondAndStatus = 1 Then
                        Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    ElseIf SpclCondAndStatus = 3 And (MSValveSumOutput.ObjIndex(Row) > 0) Then
                        Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    ElseIf SpclCondAndStatus = 4 And (MSValveSumOutput.ObjIndex(Row) < 0) Then
                        Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                    End If
                End If
            Case objtypesEnum.objtypeHexSummary
                GridRowText = MSHexSumOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSHexSumOutput.CurrentScenarioObjIndex(Row)
                    If JctObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypeHexSummary, Row, 61, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                End If
            Case objtypesEnum.objtypeTankSummary
                GridRowText = MSTankSumOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSTankSumOutput.CurrentScenarioObjIndex(Row)
                    If JctObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypeTankSummary, Row, 61, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedJctSymbol.ToString.Trim
                End If
            ' Optimization and slurry pipe rows resolve to PipeObj and use the pipe symbol with
            ' column type 145, like the plain pipe grid.
            Case objtypesEnum.objtypePipeOptOutput
                GridRowText = MSOptPipeOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSOptPipeOutput.CurrentScenarioObjIndex(Row)
                    If PipeObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypePipeOptOutput, Row, 145, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                End If
            Case objtypesEnum.objtypeSlurryOutput
                GridRowText = MSSlurryOutput.DispText(Row)
                If UseOutputFile = False And TimeStep < 0 Then
                    ObjIndex = MSSlurryOutput.CurrentScenarioObjIndex(Row)
                    If PipeObj(ObjIndex).SpecialConditionSolver = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                Else
                    SpclCondAndStatus = GetSpecCondAndStatus(objtypesEnum.objtypeSlurryOutput, Row, 145, TimeStep)
                    If SpclCondAndStatus = 1 Then Str = WorkspacePref.ClosedPipeSymbol.ToString.Trim
                End If
        End Select
        ' Both the symbol and the grid text are trimmed, so the result is the indent, the symbol
        ' and then the text with no spacing between them.
        Return (MS_indent & Str & GridRowText.Trim)
    End Function

    ''' <summary>
    ''' Gets the special condition and status for an object from the transient output file if availiable
    ''' Returns the status and special condition of the object for the specified output type
    ''' </summary>
    ''' <param name="ObjType">Object type</param>
    ''' <param name="OutputRow">Object grid output row</param>
    ''' <param name="OutputType">Output column type</param>
    ''' <param name="TimeStep">Transient time output step</param>
    ''' <returns>Special condition and status value, or 0</returns>
    ''' <remarks></remarks>
    Friend Function GetSpecCondAndStatus(ByRef ObjType As objtypesEnum, ByRef OutputRow As Integer, ByRef OutputType As Integer, TimeStep As Integer) As Integer
        Dim scenindex As Integer
        Dim ObjIndex As Integer
        Dim TransObjType As TransObjTypeEnum
        Dim TransFileIndex As Integer
        Dim OutputDataSingle As Single
        Dim s As String

        ' Negative time steps are clamped to 0, so the file path called with -1 reads the first
        ' stored step.
        If TimeStep < 0 Then TimeStep = 0
        ' Row 0 is treated as "no row" and returns 0 without touching any file.
        If OutputRow = 0 Then Return (0)
        'Get necessary data to access this object's data from the transient output file
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                TransObjType = TransObjTypeEnum.TransObjTypePipe
                scenindex = MSPipeOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSPipeOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypeJct
                TransObjType = TransObjTypeEnum.TransObjTypeJct
                scenindex = MSJctOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSJctOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypePumpSummary
                TransObjType = TransObjTypeEnum.TransObjTypeJct
                scenindex = MSPumpSumOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSPumpSumOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypeValveSummary
                TransObjType = TransObjTypeEnum.TransObjTypeJct
                scenindex = MSValveSumOutput.MSOutScenIndex(OutputRow)
                ' Valve rows store a signed index, and the absolute value is used because the file
                ' is indexed by junction only.
                ObjIndex = System.Math.Abs(MSValveSumOutput.ObjIndex(OutputRow))
            Case objtypesEnum.objtypeHexSummary
                TransObjType = TransObjTypeEnum.TransObjTypeJct
                scenindex = MSHexSumOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSHexSumOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypeTankSummary
                TransObjType = TransObjTypeEnum.TransObjTypeJct
                scenindex = MSTankSumOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSTankSumOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypePipeOptOutput
                TransObjType = TransObjTypeEnum.TransObjTypePipe
                scenindex = MSOptPipeOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSOptPipeOutput.ObjIndex(OutputRow)
            Case objtypesEnum.objtypeSlurryOutput
                TransObjType = TransObjTypeEnum.TransObjTypePipe
                scenindex = MSSlurryOutput.MSOutScenIndex(OutputRow)
                ObjIndex = MSSlurryOutput.ObjIndex(OutputRow)
        End Select
        ' Scenario index is mapped to a file slot: 0 reads the main TransOutFile, and any other
        ' slot reads that entry of MSOutputTransFile.
        TransFileIndex = MSOutputTransFileIndex(scenindex)
        If TransFileIndex = 0 Then
            OutputDataSingle = TransOutFile.GetSingleValue(TransObjType, ObjIndex, OutputType, 0.0F, TimeStep, "None", True, 0L)
        Else
            OutputDataSingle = MSOutputTransFile(TransFileIndex).GetSingleValue(TransObjType, ObjIndex, OutputType, 0.0F, TimeStep, "None", True, 0L)
        End If
        ' Values at or below GetSpecialOutputFlags(0, True) count as "no status" and give 0.
        ' Larger values are converted to text and then parsed to an integer by CInteger.
        If OutputDataSingle > GetSpecialOutputFlags(0, True) Then
            s = OutputDataSingle
            Return (CInteger(s, False))
        Else
            Return (0)
        End If
    End Function
#End Region
#Region " Multiple Scenario Output "
    ''' <summary>
    ''' Converts an object tag into that object's index inside a transient output file. Slot 0 uses
    ''' TransOutFile, and slots 1 through MSOutputNumScenarios use MSOutputTransFile. An
    ''' out-of-range slot or a file that is Nothing returns 0, and SuggestedIndex is passed through
    ''' to the lookup.
    ''' </summary>
    Friend Function GetTransFileIndexFromTag(ByRef TransFileIndex As Integer, ByRef ObjectType As TransObjTypeEnum, ByRef Tag As Integer,
                                             Optional SuggestedIndex As Integer = 0) As Integer
        Dim Index As Integer = 0
        If TransFileIndex = 0 Then
            If Not TransOutFile Is Nothing Then
                Index = TransOutFile.GetObjIndexFromTag(ObjectType, Tag, SuggestedIndex)
            End If
        ElseIf TransFileIndex > 0 And TransFileIndex <= MSOutputNumScenarios Then
            If Not MSOutputTransFile(TransFileIndex) Is Nothing Then
                Index = MSOutputTransFile(TransFileIndex).GetObjIndexFromTag(ObjectType, Tag, SuggestedIndex)
            End If
        End If
        Return Index
    End Function

#End Region
#Region " Solver Pre-Processing "


    Private Function JctIsInternalReliefValveCvVariableOpen(ByRef JctIndex As Integer) As Boolean
        'returns true if the Rev/Bac Relief Valve on the jct is internal, variable cv or k, and it is
        'currently open
        Dim ans As Boolean = False
        With JctObj(JctIndex)
            ' True only for junction type 21 in the open state whose relief valve has ValveType 1
            ' and LossType 5 or 8. Every other combination returns False.
            If .JctType = 21 And .GetJctState = jctstatusEnum.jctstatusOpen Then
                If .JReliefValve.ValveType = 1 Then
                    Select Case .JReliefValve.LossType
                        Case 5, 8
                            ans = True
                    End Select
                End If
            End If
        End With
        Return ans
    End Function
#End Region
#Region " Preprocessing "

    ''' <summary>
    ''' Acts only when full cost info is hidden and CostLevel is nonzero, and then forces a single
    ''' monetary Operation cost type. A non-monetary setting is switched to monetary with one type,
    ''' and more than one type is cut to slot 1. A single non-Operation type is overwritten, and
    ''' monetary data with zero types is left unchanged.
    ''' </summary>
    Private Sub CheckOptCostConsistency()
        If Not ShowFullCostInfo() Then
            With CostSettings
                If .CostLevel = 0 Then Exit Sub
                If Not (.CostDataType = optobjCategoryEnum.optobjCatMonetary) Then
                    .CostDataType = optobjCategoryEnum.optobjCatMonetary
                    .NumCostTypes = 1
                    .CostType(.NumCostTypes) = optobjCostTypeEnum.optobjCostTypeOperation
                ElseIf .NumCostTypes > 1 Then
                    .NumCostTypes = 1
                    .CostType(.NumCostTypes) = optobjCostTypeEnum.optobjCostTypeOperation
                ElseIf .NumCostTypes = 1 Then
                    If Not (.CostType(1) = optobjCostTypeEnum.optobjCostTypeOperation) Then .CostType(1) = optobjCostTypeEnum.optobjCostTypeOperation
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reorders the grid bookkeeping to RefRowOrder. For pipe and junction grids it then rewrites
    ''' OutputGridRow on live objects, but only for rows of the current scenario, so rows of other
    ''' scenarios never overwrite the live model's row pointers. Summary grids are only reordered.
    ''' </summary>
    Friend Sub ReOrderMSOutputObj(ByRef ObjType As objtypesEnum, ByRef RefRowOrder() As Integer)
        Dim CurrentScen As Integer
        Dim Row As Integer
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                MSPipeOutput.ReOrderGridInfo(RefRowOrder)
                CurrentScen = ScenarioMgr.CurrentNumber
                With MSPipeOutput
                    For Row = 1 To .NumItems
                        If .ScenIndex(Row) = CurrentScen Then PipeObj(.ObjIndex(Row)).OutputGridRow = Row
                    Next
                End With
            Case objtypesEnum.objtypeJct
                MSJctOutput.ReOrderGridInfo(RefRowOrder)
                CurrentScen = ScenarioMgr.CurrentNumber
                With MSJctOutput
                    For Row = 1 To .NumItems
                        If .ScenIndex(Row) = CurrentScen Then JctObj(.ObjIndex(Row)).OutputGridRow = Row
                    Next
                End With
            Case objtypesEnum.objtypePumpSummary
                MSPumpSumOutput.ReOrderGridInfo(RefRowOrder)
            Case objtypesEnum.objtypeValveSummary
                MSValveSumOutput.ReOrderGridInfo(RefRowOrder)
            Case objtypesEnum.objtypeHexSummary
                MSHexSumOutput.ReOrderGridInfo(RefRowOrder)
            Case objtypesEnum.objtypeTankSummary
                MSTankSumOutput.ReOrderGridInfo(RefRowOrder)
            Case objtypesEnum.objtypeSlurryOutput
                MSSlurryOutput.ReOrderGridInfo(RefRowOrder)
            Case objtypesEnum.objtypeCostReport
        End Select
    End Sub

    ''' <summary>
    ''' Clears IsPumpControlling only on pumps that control discharge or suction pressure with
    ''' ControlIfExceeded of 1 or more, so each run starts with those pumps not controlling. All
    ''' other pumps keep their flag.
    ''' </summary>
    Private Sub ResetControllingPumps()
        Dim JctIndex As Integer
        For JctIndex = 1 To MaxJctIndex
            If JctObj(JctIndex).JctType = JunctionTypeEnum.PUMP Then
                With JctObj(JctIndex).JPump
                    If (.IsControlDischargePressurePump Or .IsControlSuctionPressurePump) And .ControlIfExceeded >= 1 Then .IsPumpControlling = False
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' SolverFailed is updated only under gsc use access or OptimizeLevel 4 and above, and
    ''' otherwise keeps its earlier value. A fatal error copies SolverError. Otherwise the first leg
    ''' whose set flow exceeds choked flow gives 4, and no such leg gives 0.
    ''' </summary>
    Private Sub SetSolverFailedStatus()
        If FORMMDI.gscAccess = gscAccessEnum.gscAccessUse Or OptimizationData.OptimizeLevel >= 4 Then
            SolverFailed = 0
            If FatalSolverErrorExists() Then
                SolverFailed = CInt(SolverError)
            Else
                Dim LegIndex As Integer
                For LegIndex = 1 To NumSolverLegObjs
                    If SolverLegObj(LegIndex).ChokeStatus = ChokeParams.SET_FLOW_EXCEEDS_CHOKED_FLOW Then
                        SolverFailed = 4
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first walk from StartingJct across StartingLeg that counts boundary and pressure-type
    ''' boundary junctions in the reached part of the network. NumBound and NumPress accumulate
    ''' through ByRef. Legs already marked done act as walls, which is how the caller keeps the walk
    ''' from crossing the loop.
    ''' </summary>
    Private Sub CheckForBoundaries(ByRef StartingJct As Integer, ByRef StartingLeg As Integer, ByRef NumBound As Integer, ByRef NumPress As Integer)
        Dim OtherJct As Integer
        Dim LegIndex As Integer
        Dim i As Integer

        SolverLegObj(StartingLeg).LegDoneStatus = 1
        OtherJct = SolverLegObj(StartingLeg).GetOtherJctIndex(StartingJct)
        ' Only the far junction is marked and counted, never StartingJct. A junction already
        ' marked, including one reached from an earlier branch of the same loop, stops the walk
        ' and is not counted again.
        If JctObj(OtherJct).JctDoneStatus = 0 Then
            JctObj(OtherJct).JctDoneStatus = 1
            If IsJctABoundary(OtherJct) Then NumBound = NumBound + 1
            If IsJctAPressTypeBoundary(OtherJct) Then NumPress = NumPress + 1
            For i = 1 To JctObj(OtherJct).NumLegsAtJct
                LegIndex = JctObj(OtherJct).LegsAtJct(i)
                If SolverLegObj(LegIndex).LegDoneStatus = 0 And Not (LegIndex = StartingLeg) Then CheckForBoundaries(OtherJct, LegIndex, NumBound, NumPress)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Depth-first search that keeps the current path as a stack in LegsBeingChecked and
    ''' LegCheckedStartJctIndex. Reaching StartingJct again closes a loop. Legs stay marked done
    ''' after backtracking, so within one search each leg is entered at most once.
    ''' </summary>
    Private Sub CheckForLoop(ByRef JctIndex As Integer, ByRef LegIndex As Integer, ByRef StartingJct As Integer, ByRef LoopFound As Boolean)
        Dim OtherJct As Integer
        Dim NextLeg As Integer
        Dim CurrentJct As Integer
        Dim AlreadyChecked As Boolean
        Dim i As Integer
        Dim LoopIndex As Integer
        Dim k As Integer

        SolverLegObj(LegIndex).LegDoneStatus = 1
        ' Pushes this leg with its entry junction. The matching pop at the end of the method keeps
        ' the stack equal to the current path on every return.
        NumLegsBeingChecked = NumLegsBeingChecked + 1
        LegsBeingChecked(NumLegsBeingChecked) = LegIndex
        LegCheckedStartJctIndex(NumLegsBeingChecked) = JctIndex
        OtherJct = SolverLegObj(LegIndex).GetOtherJctIndex(JctIndex)
        If OtherJct = StartingJct Then
            LoopFound = True
            For LoopIndex = 1 To NumSolverLoopObjs
                ' A closed path that CheckLoop matches against an existing loop is a duplicate, so
                ' no new loop is stored.
                If SolverLoopObj(LoopIndex).CheckLoop(NumLegsBeingChecked, LegsBeingChecked) Then
                    LoopFound = False
                    Exit For
                End If
            Next
            If LoopFound Then
                NumSolverLoopObjs = NumSolverLoopObjs + 1
                ReDim Preserve SolverLoopObj(NumSolverLoopObjs)
                SolverLoopObj(NumSolverLoopObjs) = New Loop_Cls
                ' Orients each leg by walking from StartingJct. For example, if L1 has endpoints
                ' (J1,J2) and L2 has endpoints (J3,J2), L1 is added with endpoint 1 and the walk
                ' moves to J2. L2 is then added with endpoint 2 because its endpoint 1 is J3, and
                ' the walk moves to J3.
                CurrentJct = StartingJct
                For k = 1 To NumLegsBeingChecked
                    If SolverLegObj(LegsBeingChecked(k)).JctIndexAtEndPoint(1) = CurrentJct Then
                        SolverLoopObj(NumSolverLoopObjs).AddLeg(LegsBeingChecked(k), 1)
                        CurrentJct = SolverLegObj(LegsBeingChecked(k)).JctIndexAtEndPoint(2)
                    Else
                        SolverLoopObj(NumSolverLoopObjs).AddLeg(LegsBeingChecked(k), 2)
                        CurrentJct = SolverLegObj(LegsBeingChecked(k)).JctIndexAtEndPoint(1)
                    End If
                Next
            End If
        Else
            AlreadyChecked = False
            ' The scan starts at 2 because the first entry's start junction is StartingJct, which
            ' the branch above handles. Reaching any other junction already on the path would form
            ' a side cycle, so that junction is not expanded.
            For k = 2 To NumLegsBeingChecked
                If OtherJct = LegCheckedStartJctIndex(k) Then
                    AlreadyChecked = True
                    Exit For
                End If
            Next
            If Not AlreadyChecked Then
                For i = 1 To JctObj(OtherJct).NumLegsAtJct
                    NextLeg = JctObj(OtherJct).LegsAtJct(i)
                    If SolverLegObj(NextLeg).LegDoneStatus = 0 And Not (NextLeg = LegIndex) Then
                        CheckForLoop(OtherJct, NextLeg, StartingJct, LoopFound)
                    End If
                Next
            End If
        End If
        LegsBeingChecked(NumLegsBeingChecked) = 0
        LegCheckedStartJctIndex(NumLegsBeingChecked) = 0
        NumLegsBeingChecked = NumLegsBeingChecked - 1
    End Sub

    Friend Sub dbgPrintAllLoopObjs(Optional ByRef IncludeFullLegInfo As Boolean = False, Optional ByRef LoopIndex As Integer = 0)
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        Dim i As Integer

        ' LoopIndex 0 prints the count and every loop; any other value prints just that loop.
        If LoopIndex = 0 Then
            StartIndex = 1
            EndIndex = NumSolverLoopObjs
            Debug.Print("# Loops = " & ToSTR(NumSolverLoopObjs))
        Else
            StartIndex = LoopIndex
            EndIndex = LoopIndex
        End If
        For i = StartIndex To EndIndex
            Debug.Print("===== Loop #" & ToSTR(i) & " =====")
            ' The extra parentheses pass IncludeFullLegInfo as a value, so the callee cannot
            ' change the caller's variable.
            SolverLoopObj(i).dbgPrintLoopInfo((IncludeFullLegInfo))
        Next
    End Sub

    Private Sub DetermineIsolatedLoops()
        Dim JctIndex As Integer
        Dim LegIndex As Integer
        Dim LoopFound As Boolean
        Dim StartJct As Integer
        Dim BranchLeg As Integer
        Dim NumBoundSets As Integer
        Dim NumPressSets As Integer
        Dim NumPressAtJct As Integer
        Dim NumBound As Integer
        Dim NumPress As Integer
        Dim i As Integer
        Dim LoopIndex As Integer
        Dim j As Integer
        Dim n As Integer

        ' Loop searches start only at junctions with more than two pipes, once for each leg at
        ' them with LegType below 8. The done flags and the path stack are reset before each
        ' search.
        ClearSolverLoopObjs()
        For JctIndex = 1 To MaxJctIndex
            If JctObj(JctIndex).NumberOfPipes > 2 Then
                For i = 1 To JctObj(JctIndex).NumLegsAtJct
                    LegIndex = JctObj(JctIndex).LegsAtJct(i)
                    If SolverLegObj(LegIndex).LegType < 8 Then
                        StartJct = JctIndex
                        LoopFound = False
                        For j = 1 To NumSolverLegObjs
                            SolverLegObj(j).LegDoneStatus = 0
                        Next
                        ReDim LegsBeingChecked(NumSolverLegObjs)
                        ReDim LegCheckedStartJctIndex(NumSolverLegObjs)
                        NumLegsBeingChecked = 0
                        CheckForLoop(JctIndex, LegIndex, StartJct, LoopFound)
                    End If
                Next
            End If
        Next

        ' For each loop, the walk visits the starting junction of every loop leg. When that
        ' junction has more than two open legs, each branch leg with LegType below 8 that is
        ' outside the loop is explored with all loop legs pre-marked done. JctDoneStatus is reset
        ' only once per loop.
        For LoopIndex = 1 To NumSolverLoopObjs
            NumBoundSets = 0
            NumPressSets = 0
            For JctIndex = 1 To MaxJctIndex
                JctObj(JctIndex).JctDoneStatus = 0
            Next
            For j = 1 To SolverLoopObj(LoopIndex).NumLegs
                LegIndex = SolverLoopObj(LoopIndex).LegIndex(j)
                StartJct = SolverLegObj(LegIndex).JctIndexAtEndPoint(SolverLoopObj(LoopIndex).StartingEndpoint(j))
                NumPressAtJct = 0
                If JctObj(StartJct).NumOpenLegsAtJct > 2 Then
                    For i = 1 To JctObj(StartJct).NumLegsAtJct
                        BranchLeg = JctObj(StartJct).LegsAtJct(i)
                        If SolverLegObj(BranchLeg).LegType < 8 And SolverLoopObj(LoopIndex).LegPositionInLoop(BranchLeg) = 0 Then
                            For n = 1 To NumSolverLegObjs
                                SolverLegObj(n).LegDoneStatus = 0
                            Next
                            For n = 1 To SolverLoopObj(LoopIndex).NumLegs
                                SolverLegObj(SolverLoopObj(LoopIndex).LegIndex(n)).LegDoneStatus = 1
                            Next
                            ReDim LegsBeingChecked(NumSolverLegObjs)
                            ReDim LegCheckedStartJctIndex(NumSolverLegObjs)
                            NumLegsBeingChecked = 0
                            NumBound = 0
                            NumPress = 0
                            CheckForBoundaries(StartJct, BranchLeg, NumBound, NumPress)
                            ' NumBoundSets counts branches, while NumPressSets counts loop
                            ' junctions with at least one pressure branch, and pressure junctions
                            ' also count as boundaries. For example, one junction with two
                            ' pressure branches gives NumPressSets 1 and NumBoundSets 2, so the
                            ' loop gets CalcPressure.
                            If NumBound > 0 Then NumBoundSets = NumBoundSets + 1
                            If NumPress > 0 Then
                                If NumPressAtJct = 0 Then NumPressSets = NumPressSets + 1
                                NumPressAtJct = NumPressAtJct + 1
                                ' When several junctions lead to pressure, the last one found is
                                ' kept.
                                SolverLoopObj(LoopIndex).PressureJctIndex = StartJct
                            End If
                        End If
                    Next
                End If
            Next
            ' No pressure set gives NoPressure. One set gives SetPressure when it is also the only
            ' boundary set, otherwise CalcPressure. Two or more sets give NotIsolated.
            If NumPressSets = 0 Then
                SolverLoopObj(LoopIndex).LoopType = Loop_Cls.looptypeEnum.looptypeNoPressure
            ElseIf NumPressSets = 1 Then
                If NumBoundSets = 1 Then
                    SolverLoopObj(LoopIndex).LoopType = Loop_Cls.looptypeEnum.looptypeSetPressure
                Else
                    SolverLoopObj(LoopIndex).LoopType = Loop_Cls.looptypeEnum.looptypeCalcPressure
                End If
            ElseIf NumPressSets >= 2 Then
                SolverLoopObj(LoopIndex).LoopType = Loop_Cls.looptypeEnum.looptypeNotIsolated
            End If
        Next
    End Sub

    Friend Function GetControlParameterValue(jct As Integer, CurrentTime As Single, SteadyValue As Single, Optional FlowType As Integer = -1, Optional PressureType As Integer = -1,
                                             Optional PressureTypeDiffential As Boolean = False, Optional ValveWithKData As Boolean = False, Optional AlwaysUseAbsolute As Boolean = False,
                                             Optional TransientDataYCol As Integer = 1, Optional EventStartTimeOffset As Single = 0.0F) As Double
        Dim ParamValue As Double
        Dim LocalTime As Single
        Dim Extrapolated As Boolean = False
        Dim TransValue As Single
        Dim RepeatTrans As Boolean = False
        Dim TransData As RawDataSet = Nothing
        Dim UsedSteadyValue As Boolean = False

        ' With PFA use access and scenario type flag 1, every junction other than the pulse
        ' location just returns SteadyValue.
        If FORMMDI.pfaAccess = pfaAccessEnum.pfaAccessUse And ScenarioMgr.ActiveScenario.ScenarioTypeFlag = 1 And Not (jct = PFAParameters.PFAPulseLocationJctIndex) Then
            Return SteadyValue
        Else
            With JctObj(jct)
                If .TransientExists And .TransEventFlag <> 0 Then
                    ' AbsoluteTime 0 always uses data set 0. Otherwise TransEventFlag 1 selects
                    ' set 0 and flag 2 selects set 1, each with its own repeat setting.
                    If .AbsoluteTime = 0 Then
                        TransData = .TransientData0
                        RepeatTrans = .RepeatTransient(0)
                    ElseIf .TransEventFlag = 1 Then
                        TransData = .TransientData0
                        RepeatTrans = .RepeatTransient(0)
                    ElseIf .TransEventFlag = 2 Then
                        TransData = .TransientData1
                        RepeatTrans = .RepeatTransient(1)
                    End If
                    LocalTime = GetLocalTransientTime(CurrentTime, TransData, RepeatTrans, .EventStartTime, EventStartTimeOffset)
                    TransValue = TransData.GetInterpolatedValueSolverUnits(LocalTime, TransientDataYCol, AllowExtrapolation, .StartIndex, Extrapolated, ValveWithKData, False)
                    ' Percent-dependent data scales the steady value, so steady 50 with a
                    ' transient value of 0.8 gives 40. AlwaysUseAbsolute skips the scaling, and
                    ' three-way valves multiply the raw value by 100.
                    If .PctDependentValues = 1 And Not AlwaysUseAbsolute Then
                        ParamValue = SteadyValue * TransValue
                    ElseIf JctObj(jct).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
                        ParamValue = TransValue * 100.0F
                    Else
                        ParamValue = TransValue
                    End If
                Else
                    ParamValue = SteadyValue
                    UsedSteadyValue = True
                End If
                ' Repeating data never counts as extrapolated. Otherwise the junction is flagged
                ' only when the time lies within the transient stop time.
                If RepeatTrans Then Extrapolated = False
                If Extrapolated And CurrentTime <= TransientControl.StopTimeSeconds Then .TransientDataExtrapolated = True
                ' Junction type 9 whose transient parameter is Cv gets TransientState 10 only when
                ' transient data, not the steady value, was used.
                If .JctType = 9 And Not UsedSteadyValue Then
                    If .JControlValve.TransientParameter_Cv = 1 Then .JControlValve.TransientState = 10
                End If
            End With
            Return ParamValue
        End If
    End Function

    Private Function IsJctABoundary(ByRef JctIndex As Integer) As Boolean
        Dim ans As Boolean = False
        With JctObj(JctIndex)
            ' A junction with SpecialConditionSolver 1 is never a boundary. Pressure-type
            ' junctions and type 3 always are, and type 1 is a boundary only with a nonzero
            ' boundary flow whose units exist.
            If .SpecialConditionSolver = 1 Then
            ElseIf IsJctAPressTypeBoundary(JctIndex) Then
                ans = True
            ElseIf .JctType = 3 Then
                ans = True
            ElseIf .JctType = 1 Then
                If Not (.JBranch.BoundaryFlow = 0) And UnitsExist(.JBranch.BoundaryFlowUnits) Then ans = True
            End If
        End With
        Return ans
    End Function

    Friend Function IsJctAPressTypeBoundary(ByRef JctIndex As Integer) As Boolean
        Dim ans As Boolean = False
        With JctObj(JctIndex)
            ' SpecialConditionSolver 1 excludes every type. Type 2 needs IsReferencePressure, and
            ' type 4 always qualifies. Types 8 and 12 need Is_Exit_Type, type 17 must be a
            ' submerged pump, type 16 needs an open spray, and type 21 must be an exit type that
            ' is not closed and not special condition 5.
            If .SpecialConditionSolver = 1 Then
            ElseIf .JctType = 2 Then
                If .JTank.IsReferencePressure Then ans = True
            ElseIf .JctType = 4 Then
                ans = True
            ElseIf .JctType = 17 And IsSubmergedPump(JctIndex) Then
                ans = True
            ElseIf (.JctType = 8 Or .JctType = 12) And Is_Exit_Type(JctIndex) Then
                ans = True
            ElseIf .JctType = 21 And Is_Exit_Type(JctIndex) And Not (.GetJctState = jctstatusEnum.jctstatusClosed) And Not (.SpecialCondition = 5) Then
                ans = True
            ElseIf .JctType = 16 Then
                If SprayJctIsOpen(JctIndex, False) Then ans = True
            End If
        End With
        Return ans
    End Function

    Private Sub SetupModelToRun(ByRef RunningSolver As Boolean, ByRef ShowFormIterateMessages As Boolean, ByRef ResetLegs As Boolean)
        Dim PipeIndex As Integer
        ' Junction-connector pipes are converted first, before connection indexes and solver
        ' arrays are set up from the model.
        For PipeIndex = 1 To MaxPipeIndex
            If PipeObj(PipeIndex).isJctConnector Then PipeObj(PipeIndex).SetPipeAsJunctionConnector()
        Next
        SetSolverObjConnectionIndexes(objtypesEnum.objtypeBoth, 0)
        SetupTPLimits()
        SetupSolverOnlyArrays_Arrow(ShowFormIterateMessages)
        ' Pump control flags are cleared before SetModelStatus runs, and DetermineLegStatus
        ' follows the pump data update.
        ResetControllingPumps()
        SetModelStatus(RunningSolver, ShowFormIterateMessages, ResetLegs)
        ' Friction constants are cached only when TVSimpleType is nonzero, system data is set up
        ' only for DemoType 2, and the iterate form is set only when messages are shown.
        If TVSimpleType <> 0 Then SetupCachedFrictionConstants()
        SetupSolutionControl()
        SetJctSpecificData(True, False, True)
        ResetSTPandNormalFlowrates()
        If DemoType = 2 Then SetupSystemData(True)
        UpdatePumpData(True)
        DetermineLegStatus(ShowFormIterateMessages)
        DesignAlertMgr.ReMapAllObjectsAndSets()
        DesignAlertMgr.ClearAllDAHitStatus(False)
        If ShowFormIterateMessages Then SetFormIterate()
        SetPipeOrientation()
    End Sub

    Private Function SolverParameterValue(ParamVal As Double, Optional FlowType As Integer = -1, Optional PressureType As Integer = -1, Optional PressureTypeDiffential As Boolean = False,
                                          Optional rho As Single = 0.0F, Optional TargetElevation As Single = 0.0F) As Double
        ' FlowType 0 takes precedence and multiplies by rho. PressureType 0 converts pressure, and
        ' with both left at -1 the value comes back unchanged.
        If FlowType = 0 Then
            Return ParamVal * rho
        ElseIf PressureType = 0 Then
            If PressureTypeDiffential Then
                Return ParamVal * rho * 0.0069444438888889
            Else
                ' The non-differential case subtracts TargetElevation first. For example, ParamVal
                ' 110, TargetElevation 10 and rho 2 give 200 times pCon.
                Return (ParamVal - TargetElevation) * rho * pCon
            End If
        Else
            Return ParamVal
        End If
    End Function
#End Region
End Module
