' Writes per-iteration optimization and goal-seek debug rows, rebuilds the shared unique-pipe set,
' and turns leg flows back into full pipe and junction results, along with helpers that scale
' trial flows, find which end of a junction a pipe uses and reset model status. All routines work
' on module-wide state, chiefly PipeObj, JctObj, SolverLegObj, PipeSizeRange and ComponentData.
' WriteOptDebug must first be called with FirstItem True so the debug file is created with its
' heading rows; later calls append one row each. ReadArchiveDataIntoSolver first copies each leg's
' flow into its pipes and then recomputes every pipe from that known flow, so the legs must
' already hold the flows to be used. Option Compare Text makes string comparisons in this file,
' such as the separator test, ignore case.
Option Compare Text

Imports ARROW
Imports System.Math
Imports DevExpress.XtraEditors.Filtering.Templates
Imports DevExpress.XtraPrinting.Native
Imports Northwoods.Go
Imports SwrUtil
Imports SysCalcsLib
Imports ExpressionEditor1
Imports System.Numerics
Imports Arrow.ProjectEditDXType
Imports ArrowDataFormatHandling
Imports Arrow.CompressorToolPlus
Imports MathNet.Numerics

Imports CodeBase.ModelGeometry


Partial Module SolveMod

    ''' <summary>
    ''' Appends one row per solver call to a delimited debug file, using one of two independent
    ''' layouts chosen by OptimizationUse. Only one block can run on a call because OptimizationUse
    ''' holds one value. FirstItem True recreates the file and writes the heading rows; False opens
    ''' it for append. The file is opened and closed inside each call, so every row is on disk
    ''' before the optimizer continues.
    ''' </summary>
    Friend Sub WriteOptDebug(Optional ByRef FirstItem As Boolean = False)

        ' The debug setting picks the column separator: 0 writes nothing and leaves the whole sub,
        ' 1 uses a comma and 3 uses a tab.
        If OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
            Dim FileNum As Integer
            Dim VariableLine As String
            Dim HeadingLine As String
            Dim sepChar As String
            Dim FileName As String
            Dim ConversionFactor As Single
            Dim IsDiscrete As Integer

            Dim ConstraintViolState As String

            Dim SizeRangeNumber As Integer
            Dim SizeIndex As Integer
            Dim DiscreteNext As Boolean
            Dim ConstraintViolMargin As Single
            Dim TempString As String

            ' 1 means "not yet evaluated". DesignVariableIsDiscrete results stored here become -1
            ' for True or 0 for False, which the Discrete? column tests for below.
            IsDiscrete = 1
            ' NearLong rounds the stored parameter value to a whole number before it is matched
            ' against the cases.
            Select Case NearLong(OptimizationData.DOTCtrlData(OptCtrlEnum.IndexOptDebug).ParamVal, True)
                Case 0
                    Exit Sub
                Case 1
                    sepChar = GetSepTypeCharacter(SepTypeEnum.SepTypeComma)
                Case 3
                    sepChar = GetSepTypeCharacter(SepTypeEnum.sepTypeTab)
            End Select
            ' Rows are only written when sizing is at the discrete level or higher.
            If OptimizationData.OptimizeLevel < OptimizeLevelEnum.SizeDiscrete Then Exit Sub
            FileName = GetAvailableSizingDebugFileName()
            FileName = BuildFilePath(FileName, 7, 0)
            FileNum = FreeFile()

            ' Diameters and duct sides are held in feet and multiplied by this factor to print in
            ' the user's preferred units; if the factor were 12, an IDFeet of 0.5 would print as
            ' 6.0000.
            ConversionFactor = GetConversionFactor(10, "feet", ComponentData.ParameterData.PreferredUnits(10))

            If FirstItem Then
                FileOpen(FileNum, FileName, OpenMode.Output)

                ' At this level a table of every size allowed to each sized pipe is written above
                ' the iteration log.
                If OptimizationData.OptimizeLevel = 5 Then
                    ' The title plus four separators fill the same five leading columns as Solver
                    ' Call, Cost, Objective, Design Requirements and Discrete? in the heading, so
                    ' pipe columns start in column six in both tables.
                    TempString = "Valid Discrete Sizes - Diameter Units (" & ComponentData.ParameterData.PreferredUnits(10) & ")"
                    TempString = TempString & sepChar
                    TempString = TempString & sepChar
                    TempString = TempString & sepChar
                    TempString = TempString & sepChar

                    ' Pipes are visited in display-row order through PipeIndexFromRow. A pipe gets
                    ' a column only when OptimizeFlag is at least 4 and LinkData is not positive.
                    ' Geometry-4 pipes get one column per optimized side, width labelled with
                    ' DesignVariableNum and height with DesignVariableNum2.
                    For row = 1 To MaxPipeIndex
                        With PipeObj(PipeIndexFromRow(row))
                            If .OptimizeFlag >= 4 Then
                                If .LinkData <= 0 Then
                                    If .Geometry <> 4 Then
                                        TempString = TempString & sepChar
                                        TempString = TempString & ToSTR(.Number)
                                        If .LinkData <= 0 Then
                                            TempString = TempString & " (DV #" & ToSTR(.DesignVariableNum) & ")"
                                        End If
                                    Else
                                        If .RectWidthOptimized Then
                                            TempString = TempString & sepChar
                                            TempString = TempString & ToSTR(.Number)
                                            If .LinkData <= 0 Then
                                                TempString = TempString & " (DV #" & ToSTR(.DesignVariableNum) & ")"
                                            End If
                                        End If
                                        If .RectHeightOptimized Then
                                            TempString = TempString & sepChar
                                            TempString = TempString & ToSTR(.Number)
                                            If .LinkData <= 0 Then
                                                TempString = TempString & " (DV #" & ToSTR(.DesignVariableNum2) & ")"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End With
                    Next
                    PrintLine(FileNum, TempString)
                    ' Row k lists the k-th discrete entry of each pipe's size range. A pipe whose
                    ' list is shorter gets an empty cell. The loop ends at the first SizeIndex
                    ' where no list had an entry, and that empty row is not printed; for list
                    ' lengths 3 and 5, rows 1 to 5 are written and SizeIndex 6 stops the loop.
                    SizeIndex = 0
                    DiscreteNext = True
                    Do While (DiscreteNext)
                        DiscreteNext = False
                        SizeIndex = SizeIndex + 1
                        TempString = sepChar
                        TempString = TempString & sepChar
                        TempString = TempString & sepChar
                        TempString = TempString & sepChar

                        For row = 1 To MaxPipeIndex
                            With PipeObj(PipeIndexFromRow(row))
                                If .OptimizeFlag >= 4 Then
                                    If .LinkData <= 0 Then
                                        If .LinkData <= 0 Then
                                            ' The range is found from the pipe's range name on
                                            ' every row, so pipes sharing a range name print the
                                            ' same list.
                                            SizeRangeNumber = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                                            If .Geometry <> 4 Then
                                                ' UBound bounds the index, and SizeIndex starts at
                                                ' 1, so entry 0 of each list is never printed.
                                                If SizeIndex <= UBound(PipeSizeRange(SizeRangeNumber).DiscreteSizeList) Then
                                                    DiscreteNext = True
                                                    TempString = TempString & sepChar
                                                    ' The "####0.0000" format always shows four decimals
                                                    ' and at least one integer digit.
                                                    TempString = TempString & Format(PipeSizeRange(SizeRangeNumber).DiscreteSizeList(SizeIndex).TrueDiameter * ConversionFactor, "####0.0000")

                                                Else
                                                    TempString = TempString & sepChar
                                                End If
                                            Else
                                                ' Geometry-4 pipes print a width entry and a height
                                                ' entry on each row, each from its own list, and
                                                ' each list ends independently.
                                                If SizeIndex <= UBound(PipeSizeRange(SizeRangeNumber).DiscreteWidthList) Then
                                                    DiscreteNext = True
                                                    TempString = TempString & sepChar
                                                    TempString = TempString & Format(PipeSizeRange(SizeRangeNumber).DiscreteWidthList(SizeIndex).TrueDuctWidth * ConversionFactor, "####0.0000")
                                                Else
                                                    TempString = TempString & sepChar
                                                End If
                                                If SizeIndex <= UBound(PipeSizeRange(SizeRangeNumber).DiscreteHeightList) Then
                                                    DiscreteNext = True
                                                    TempString = TempString & sepChar
                                                    TempString = TempString & Format(PipeSizeRange(SizeRangeNumber).DiscreteHeightList(SizeIndex).TrueDuctHeight * ConversionFactor, "####0.0000")
                                                Else
                                                    TempString = TempString & sepChar
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        Next
                        If DiscreteNext Then PrintLine(FileNum, TempString)
                    Loop

                    ' A blank line separates the size table from the iteration rows.
                    PrintLine(FileNum, "")
                End If


                ' The Cost heading carries ObjScaleFactor in its label.
                HeadingLine = "Solver Call"
                HeadingLine = HeadingLine & sepChar
                HeadingLine = HeadingLine & "Cost (" & ToSTR(OptimizationData.ObjScaleFactor) & ")"

                HeadingLine = HeadingLine & sepChar
                HeadingLine = HeadingLine & "Objective"
                HeadingLine = HeadingLine & sepChar
                HeadingLine = HeadingLine & "Design Requirements"
                HeadingLine = HeadingLine & sepChar
                HeadingLine = HeadingLine & "Discrete?"
                ' This loop uses the same filters and order as the data loop below, so each value
                ' falls under its pipe's heading.
                For row = 1 To MaxPipeIndex
                    With PipeObj(PipeIndexFromRow(row))
                        If .OptimizeFlag >= 4 Then
                            If .LinkData <= 0 Then
                                If .Geometry <> 4 Then
                                    HeadingLine = HeadingLine & sepChar
                                    HeadingLine = HeadingLine & ToSTR(.Number)
                                    If .LinkData <= 0 Then
                                        HeadingLine = HeadingLine & " (DV #" & ToSTR(.DesignVariableNum) & ")"
                                    End If
                                Else
                                    If .RectWidthOptimized Then
                                        HeadingLine = HeadingLine & sepChar
                                        HeadingLine = HeadingLine & ToSTR(.Number)
                                        If .LinkData <= 0 Then
                                            HeadingLine = HeadingLine & " (DV #" & ToSTR(.DesignVariableNum) & ")"
                                        End If
                                    End If
                                    If .RectHeightOptimized Then
                                        HeadingLine = HeadingLine & sepChar
                                        HeadingLine = HeadingLine & ToSTR(.Number)
                                        If .LinkData <= 0 Then
                                            HeadingLine = HeadingLine & " (DV #" & ToSTR(.DesignVariableNum2) & ")"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End With
                Next
                PrintLine(FileNum, HeadingLine)
            Else
                ' Later calls add rows after the headings written by the first call.
                FileOpen(FileNum, FileName, OpenMode.Append)
            End If

            ' The row label is the status word plus TotalOptimizationCalls + 1, a 1-based call
            ' number. In status 2 under the penalty method, phase 0 is still labelled Continuous.
            Select Case CurrentOptimizationStatus
                Case 0
                    VariableLine = "Normal " & ToSTR(TotalOptimizationCalls + 1)
                Case 1
                    VariableLine = "Continuous " & ToSTR(TotalOptimizationCalls + 1)
                Case 2
                    If OptimizationData.Method = OptimizationMethodEnum.Penalty And PenaltyPhase = 0 Then
                        VariableLine = "Continuous " & ToSTR(TotalOptimizationCalls + 1)
                    Else
                        VariableLine = "Discrete " & ToSTR(TotalOptimizationCalls + 1)
                    End If
            End Select
            ' The current function-call count follows the call number after " - ".
            VariableLine = VariableLine & " - " & ToSTR(GetFunctionCalls)
            ' When the iteration counts as a function call, IsDiscrete is captured here. The row
            ' is marked "(**)" when the status is Discrete and the variables are discrete, and
            ' "(*)" otherwise.
            If OptimizationData.OptIterIsFunctionCall Then
                IsDiscrete = DesignVariableIsDiscrete(0)
                If (CurrentOptimizationStatus = OptimizeStatusEnum.Discrete) And (DesignVariableIsDiscrete(0)) Then
                    VariableLine = VariableLine & " (**)"
                Else
                    VariableLine = VariableLine & " (*)"
                End If
            End If
            ' Objective values 2 and 3 fill the Cost and Objective columns. The comma layout
            ' writes them through CDecimalWrite instead of ToSTR.
            If sepChar = "," Then
                VariableLine = VariableLine & sepChar & CDecimalWrite(GetObjectiveValue(2, True))
                VariableLine = VariableLine & sepChar & CDecimalWrite(GetObjectiveValue(3, True))
            Else
                VariableLine = VariableLine & sepChar & ToSTR(GetObjectiveValue(2, True))
                VariableLine = VariableLine & sepChar & ToSTR(GetObjectiveValue(3, True))
            End If
            ' The margin printed is whatever ConstraintViolMargin holds after the
            ' ConstraintViolated call, in both the Violated and OK cases.
            If ConstraintViolated(ConstraintViolMargin, True) Then
                ConstraintViolState = "Violated (" & ToSTR(ConstraintViolMargin) & ")"
            Else
                ConstraintViolState = "OK (" & ToSTR(ConstraintViolMargin) & ")"
            End If

            VariableLine = VariableLine & sepChar & ConstraintViolState


            ' IsDiscrete still being 1 means the function-call branch above did not run. Outside
            ' Discrete status it then stays 1, and the Discrete? cell is left empty.
            If CurrentOptimizationStatus = OptimizeStatusEnum.Discrete And IsDiscrete = 1 Then
                'Reset the DiscreteNum
                IsDiscrete = DesignVariableIsDiscrete(0)
            End If
            ' -1 is the Integer form of a True result from DesignVariableIsDiscrete.
            If IsDiscrete = -1 Then
                VariableLine = VariableLine & sepChar & "Yes"
            Else
                VariableLine = VariableLine & sepChar
            End If


            ' The values are the solver-side sizes (diaSolver), converted with the same factor and
            ' formatted like the size table.
            For row = 1 To MaxPipeIndex
                With PipeObj(PipeIndexFromRow(row))
                    If .OptimizeFlag >= 4 Then
                        If .LinkData <= 0 Then
                            If .Geometry <> 4 Then
                                VariableLine = VariableLine & sepChar
                                VariableLine = VariableLine & (Format(.IDFeet(diaChangeEnum.diaSolver) * ConversionFactor, "####0.0000"))
                            Else
                                If .RectWidthOptimized Then
                                    VariableLine = VariableLine & sepChar
                                    VariableLine = VariableLine & (Format(.DuctWidthFeet(diaChangeEnum.diaSolver) * ConversionFactor, "####0.0000"))
                                End If
                                If .RectHeightOptimized Then
                                    VariableLine = VariableLine & sepChar
                                    VariableLine = VariableLine & (Format(.DuctHeightFeet(diaChangeEnum.diaSolver) * ConversionFactor, "####0.0000"))
                                End If
                            End If
                        End If
                    End If
                End With
            Next
            PrintLine(FileNum, VariableLine)
            FileClose(FileNum)

            ' Full cost output runs when the 1-based call number falls inside the inclusive
            ' window; a start of 3 and an end of 5 dump calls 3, 4 and 5.
            If TotalOptimizationCalls + 1 >= OptDebugControl.CostDebugStartIter And TotalOptimizationCalls + 1 <= OptDebugControl.CostDebugEndIter Then
                dbgPrintAllCosts(True)
            End If
        End If 'optimization use optimize

        If OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then
            Dim FileNum As Integer
            Dim TempString As String
            Dim sepChar As String
            Dim FileName As String
            Dim LineOutput As String

            ' This uses the same separator rule as the optimization block, but reads the setting
            ' from GSCData.
            Select Case NearLong(GSCData.DOTCtrlData(OptCtrlEnum.IndexOptDebug).ParamVal, True)
                Case 0
                    Exit Sub
                Case 1
                    sepChar = GetSepTypeCharacter(SepTypeEnum.SepTypeComma)
                Case 3
                    sepChar = GetSepTypeCharacter(SepTypeEnum.sepTypeTab)
            End Select

            ' The check comes after the separator setting, so a setting of 0 exits before
            ' GSCEnabled is looked at.
            If GSCEnabled = False Then Exit Sub

            FileName = BuildFilePath(OptAFTFileName, 7, 0)
            FileNum = FreeFile()

            If FirstItem Then
                FileOpen(FileNum, FileName, OpenMode.Output)

                ' The first heading row gives each applied, unlinked variable two columns, each
                ' labelled with its position j and its DesignVariableIndex. The second row, built
                ' in LineOutput, marks the pair as Scaled and Unscaled under those columns.
                TempString = "Solver Call"
                TempString = TempString & sepChar
                TempString = TempString & "Objective"
                ' This separator leaves the Solver Call cell empty and moves to the Objective
                ' column, so Scaled and Unscaled land under their variable headings.
                LineOutput = LineOutput & sepChar

                For j As Integer = 1 To GSCManager.NumVariables
                    With GSCManager.VariableObj(j)
                        If .LinkTag = 0 And .Apply = True Then
                            TempString = TempString & sepChar
                            TempString = TempString & ToSTR(j)
                            TempString = TempString & " (DV #" & ToSTR(.DesignVariableIndex) & ")"

                            TempString = TempString & sepChar
                            TempString = TempString & ToSTR(j)
                            TempString = TempString & " (DV #" & ToSTR(.DesignVariableIndex) & ")"

                            LineOutput = LineOutput & sepChar & "Scaled" & sepChar & "Unscaled"
                        End If
                    End With
                Next


                ' Goal columns appear only in the first heading row; the second row ends after the
                ' variable pairs.
                For j As Integer = 1 To GSCManager.NumGoals
                    With GSCManager.GoalObj(j)
                        If .Apply Then
                            TempString = TempString & sepChar & "Goal #" & ToSTR(j)
                        End If
                    End With
                Next


                PrintLine(FileNum, TempString)

                PrintLine(FileNum, LineOutput)

            Else
                FileOpen(FileNum, FileName, OpenMode.Append)
            End If

            ' Every goal-seek row is labelled Continuous, numbered like the optimization rows.
            TempString = "Continuous " & ToSTR(TotalOptimizationCalls + 1)
            TempString = TempString & " - " & ToSTR(GetFunctionCalls)
            If GSCData.OptIterIsFunctionCall = True Then
                TempString = TempString & " (*)"
            End If


            ' Only objective value 3 is written here, under the single Objective heading.
            If sepChar = "," Then
                TempString = TempString & sepChar & CDecimalWrite(GetObjectiveValue(3, True))
            Else
                TempString = TempString & sepChar & ToSTR(GetObjectiveValue(3, True))
            End If

            ' Each variable writes its scaled value and then its unscaled value, using the same
            ' filter as the heading so the pairs line up.
            For j As Integer = 1 To GSCManager.NumVariables

                With GSCManager.VariableObj(j)
                    If .LinkTag = 0 And .Apply = True Then
                        TempString = TempString & sepChar & CStr(CodeBase.CommonStrings.FormatStandard(GetDesignVariableValue(.DesignVariableIndex), True))
                        TempString = TempString & sepChar & CStr(CodeBase.CommonStrings.FormatStandard(GetDesignVariableValueUnscaled(.DesignVariableIndex), True))
                    End If

                End With
            Next

            ' Each applied goal writes its current solver value, in the same order as its heading.
            For j As Integer = 1 To GSCManager.NumGoals


                With GSCManager.GoalObj(j)
                    If .Apply Then
                        TempString = TempString & sepChar & CStr(CodeBase.CommonStrings.FormatStandard(.GetCurrentSolverValue(False), True))
                    End If
                End With
            Next

            PrintLine(FileNum, TempString)
            FileClose(FileNum)

        End If

    End Sub

    ''' <summary>
    ''' Exists only to forward to UpdateDesignVariables.
    ''' </summary>
    Private Sub UpdateLinkedParameters()
        UpdateDesignVariables()
    End Sub

    ''' <summary>
    ''' Rebuilds ComponentData.UniquePipeSet from scratch. With automated sizing, a first pass
    ''' merges the add-loss IDs of each discrete or dependent pipe into its size range's list. A
    ''' second pass adds every discrete size of each used range once, and every other pipe that has
    ''' a material on its own. Without automated sizing, only pipes with OptimizeFlag 2 and a
    ''' material are added.
    ''' </summary>
    Private Sub SetUniquePipes()
        Dim UniquePipeIndex As Integer
        Dim AddLossID As Long
        Dim AddLossIndex As Integer
        Dim PipeSizeRangeNumber As Integer

        If IsAutomatedSizingUsedAny() Then
            ComponentData.UniquePipeSet = Nothing
            ' A new manager on every call means no entries or indices from an earlier build
            ' survive.
            ComponentData.UniquePipeSet = New UniquePipeManager
            For i As Integer = 1 To MaxPipeIndex
                With PipeObj(i)
                    If .AddLossObj.NumAddLosses > 0 And .IsPipeDiscreteOrDependent Then

                        PipeSizeRangeNumber = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                        If PipeSizeRangeNumber > 0 Then

                            ' Each of the pipe's add-loss IDs is added to the range only if it is
                            ' not already there. With range IDs {7} and pipe losses 7 and 9, 7 is
                            ' found at slot 1, and 9 makes NumAddLosses go from 1 to 2 with
                            ' AddLossID(2) = 9.
                            For AddLos = 1 To .AddLossObj.NumAddLosses
                                AddLossID = .AddLossObj.LossID(AddLos)
                                With PipeSizeRange(PipeSizeRangeNumber)
                                    AddLossIndex = 0
                                    'Entry 0 is the "standard" which was originally input
                                    For AddLos1 = 1 To .NumAddLosses
                                        If .AddLossID(AddLos1) = AddLossID Then
                                            AddLossIndex = AddLos1
                                            Exit For
                                        End If
                                    Next
                                    If AddLossIndex = 0 Then
                                        .NumAddLosses = .NumAddLosses + 1
                                        ' ReDim Preserve grows the array by one while keeping the
                                        ' IDs already stored.
                                        ReDim Preserve .AddLossID(.NumAddLosses)
                                        .AddLossID(.NumAddLosses) = AddLossID

                                    End If

                                End With
                            Next
                        End If

                    End If

                End With

            Next

            'Add discrete sizes to the Unique pipes set
            Dim NewRange() As Boolean
            ' NewRange(n) becomes True once range n has been expanded. It is indexed from 0 to
            ' NumberOfProjectPipeSizeRanges, matching the range numbers looked up below.
            ReDim NewRange(NumberOfProjectPipeSizeRanges)

            If NumberOfProjectPipeSizeRanges > 0 Then
                ReDim NewRange(NumberOfProjectPipeSizeRanges)
            End If

            ' The first pipe that reaches a range expands all of its sizes, and later pipes in the
            ' same range skip it, so each size enters the set once.
            For i As Integer = 1 To MaxPipeIndex 'Step purpose is to be sure overridden pipes add to the same size range
                With PipeObj(i)
                    ' Pipes that are not discrete or dependent, and all pipes when the level is
                    ' below SizeDiscrete, fall to the Else branch and are added individually.
                    If (.IsPipeDiscreteOrDependent) And (OptimizationData.OptimizeLevel >= OptimizeLevelEnum.SizeDiscrete) Then

                        PipeSizeRangeNumber = GetPipeSizeRangeNumber(.PipeSizeRangeName)
                        If PipeSizeRangeNumber > 0 Then
                            If NewRange(PipeSizeRangeNumber) = False Then

                                With PipeSizeRange(PipeSizeRangeNumber)
                                    For j As Integer = 1 To .NumDiscreteSizes
                                        ' For range sizes the negated range number goes where the
                                        ' Else branch passes the pipe number, and 0 goes where it
                                        ' passes the pipe index. The returned index is kept on the
                                        ' size entry itself.
                                        UniquePipeIndex = ComponentData.UniquePipeSet.AddPipe(.Material, .DiscreteSizeList(j).MSize, .DiscreteSizeList(j).MType, -PipeSizeRangeNumber, 0)
                                        .DiscreteSizeList(j).UniquePipeIndex = UniquePipeIndex
                                        For AddLos = 1 To .NumAddLosses
                                            ' Every ID collected for the range in the first pass
                                            ' is attached to each size's unique pipe, so any pipe
                                            ' in the range finds its losses on whichever size it
                                            ' takes.
                                            AddLossIndex = ComponentData.UniquePipeSet.UniquePipe(UniquePipeIndex).AddNewAddLossID(.AddLossID(AddLos))
                                        Next

                                    Next

                                    NewRange(PipeSizeRangeNumber) = True

                                    If PipeObj(i).AddLossObj.NumAddLosses > 0 Then
                                    End If

                                End With
                            End If
                        End If

                    Else
                        ' Pipes without a material are left out of the set, and their
                        ' UniquePipeIndex is not assigned here.
                        If EmptyString(.Material) = False Then
                            UniquePipeIndex = ComponentData.UniquePipeSet.AddPipe(.Material, .Size, .MaterialType, .Number, i)
                            .UniquePipeIndex = UniquePipeIndex

                            'Assure that ALL the add losses for this pipe are included in the unique pipe
                            For AddLos = 1 To .AddLossObj.NumAddLosses
                                AddLossIndex = ComponentData.UniquePipeSet.UniquePipe(UniquePipeIndex).AddNewAddLossID(.AddLossObj.LossID(AddLos))
                            Next

                        End If
                    End If
                End With

            Next
        Else
            'Not automated sizing
            ComponentData.UniquePipeSet = Nothing
            ComponentData.UniquePipeSet = New UniquePipeManager

            For PipeIndex As Integer = 1 To MaxPipeIndex
                With PipeObj(PipeIndex)
                    ' Only pipes with OptimizeFlag 2 and a material are added in this branch.
                    If EmptyString(.Material) = False And .OptimizeFlag = 2 Then
                        UniquePipeIndex = ComponentData.UniquePipeSet.AddPipe(.Material, .Size, .MaterialType, .Number, PipeIndex)
                        .UniquePipeIndex = UniquePipeIndex

                        'Assure that ALL the add losses for this pipe are included in the unique pipe
                        For AddLos = 1 To .AddLossObj.NumAddLosses
                            AddLossIndex = ComponentData.UniquePipeSet.UniquePipe(UniquePipeIndex).AddNewAddLossID(.AddLossObj.LossID(AddLos))
                        Next

                    End If
                End With
            Next
        End If

    End Sub


    Private Sub ChkNonNewtonianLimits_DEAD()

    End Sub
#Region "Code to move to LeftOver"

    Friend Function Velocity(ByRef mdot As Double, ByRef rho As Single, ByRef Area As Single) As Double
    End Function

    ''' <summary>
    ''' Rebuilds pipe, junction, component and heat-transfer results from the flows held by the
    ''' solver legs, without iterating for flow. It first copies leg flows to pipes and updates
    ''' fluid conditions. It then recalculates each pipe alone at its known flow, and only after all
    ''' pipes are done does it run the network-wide result, component and control-valve updates.
    ''' </summary>
    Friend Sub ReadArchiveDataIntoSolver()

        Dim PipeIndex As Integer
        Dim LegNum As Integer
        Dim debugNotConverged As Boolean
        Dim StateChangeCode As Integer

        Dim cvFailCause As CVFailedCause

        Dim rck As Double


        'Move flow data from the legs into the pipes
        For LegNum = 1 To NumSolverLegObjs
            ' Every pipe of a leg gets the leg's flow. A negative PipeIndexSigned entry flips the
            ' sign, so FlowLeg 2.5 with entry -4 gives pipe 4 an OutputFlowPipe of -2.5. Indices
            ' outside 1 to MaxPipeIndex are skipped.
            With SolverLegObj(LegNum)
                For PipeLoop = 1 To .NumPipes
                    PipeIndex = .PipeIndex(PipeLoop)
                    If PipeIndex > 0 And PipeIndex <= MaxPipeIndex Then

                        If .PipeIndexSigned(PipeLoop) > 0 Then
                            PipeObj(PipeIndex).OutputFlowPipe = .FlowLeg
                        Else
                            PipeObj(PipeIndex).OutputFlowPipe = -.FlowLeg
                        End If
                    End If
                Next
            End With
        Next LegNum

        ' For REFPROP the project fluid composition arrays are configured before the standard
        ' conditions are updated. For NIST only the update runs.
        If ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.FromREFPROP Then
            RefProp.ConfigureProjectFluidCompositionArrays(0)

            SOLVMOD2.UpdateSTPConditions(1, ComponentData.objtypesEnum.objtypePipe)

        ElseIf ComponentData.SystemData.DatabaseSource = DatabaseSourceEnum.FromNIST Then
            SOLVMOD2.UpdateSTPConditions(1, ComponentData.objtypesEnum.objtypePipe)

        End If


        ' Diameter-dependent arrays are set up before any pipe is recalculated.
        SetupSolverOnlyArrays_DiameterDependent()
        ' Leg slot 0 is a scratch leg. For each pipe it is cleared and rebuilt as upstream
        ' junction, pipe, downstream junction, and then takes the settings of the pipe's own leg
        ' through CopyLegInfoFrom. ReinitializeLeg stops junctions and pipes from the previous
        ' pass from staying in it.
        SolverLegObj(0) = New SolverLegObject
        For PipeLoop = 1 To MaxPipeIndex
            With PipeObj(PipeLoop)
                SolverLegObj(0).ReinitializeLeg()
                SolverLegObj(0).AddJct(.UpstreamJctLabel, .UpstreamJctIndex, 0)
                SolverLegObj(0).AddPipe(.Number, .PipeIndex)
                SolverLegObj(0).AddJct(.DownstreamJctLabel, .DownstreamJctIndex, .PipeIndex)
                SOLVMOD2.CopyLegInfoFrom(.PipeInWhichLeg, 0)
            End With
            With PipeObj(PipeLoop)
                ' The pipe is solved at the flow set in the first loop, so the results follow the
                ' leg flows rather than a new flow solution.
                SOLVMOD2.LegCalcKnownMdot(0, .OutputFlowPipe, rck, debugNotConverged, -PipeLoop, 0.99, True, False)
            End With
        Next PipeLoop
        ' These network-wide steps need every pipe's result, so they run after the loop. Backflow
        ' reversal comes last, after the closed-leg pressures.
        SOLVMOD2.CalcInternalResultsForSimpliedMethods()
        UpdateClosedLegPressures()
        SOLVMOD2.ReverseResultsForBackflowPipes()

        ' Compressor best-efficiency points are updated before the pump and compressor
        ' pressure-rise arrays that follow.
        If ComponentData.NumberOfComponentTypes(ComponentData.CompTypeEnum.Compressor) > 0 Then

            UpdateCompressorBEP(0)

        End If

        If ComponentData.NumberOfComponentTypes(ComponentData.CompTypeEnum.Compressor) + ComponentData.NumberOfComponentTypes(ComponentData.CompTypeEnum.Pump) > 0 Then UpdatePumpDPArrays(True)

        If NumberOfPureFluids > 0 Then
            SOLVMOD2.CalcJctandPipeConcentrations(True, True)
        End If

        ' Energy balances for pipes and junctions are computed before heat exchanger conditions.
        ' The Delta and temperature outputs are locals and are discarded.
        If IsHeatTransferModeled() = True Then
            Dim DeltaTon As Double
            Dim DeltaToff As Double
            Dim DeltaMf As Double
            Dim DeltafT As Double
            Dim Tinside As Double
            Dim Coutside As Double
            Dim Delta As Double
            Dim DeltaHeatGainOut As Double
            Dim DeltaMIn As Double '-Used iff the Inedependent method is used for heat ex 2.0
            Dim DeltaMOut As Double '-Used iff the Inedependent method is used for heat ex 2.0

            CalcPipeJctEnergy(False, False)
            SOLVMOD2.CalcHeatExchangerConditions_Arrow(0, DeltaTon, DeltaToff, DeltaMf, DeltafT, Tinside, Coutside, Delta, DeltaHeatGainOut, DeltaMIn, DeltaMOut)
        End If

        ' Each control valve's condition is reviewed and its state change evaluated. Only the
        ' failure cause is kept on the valve; StateChangeCode is discarded.
        For i As Integer = 1 To ComponentData.NumberOfComponentTypes(ComponentData.CompTypeEnum.ControlValve)
            With JctControlValve(i).JControlValve
                .ReviewValveCondition(0)
                ControlValveStateChange(JctControlValve(i).JctIndex, StateChangeCode, cvFailCause, 0)


                .SolverFailureState = cvFailCause
            End With
        Next
    End Sub


    Private Sub UpdateStaticPressureJcts(Optional ByVal UpdateJctOutPressures As Boolean = True)
    End Sub

    ''' <summary>
    ''' Raises variable-leg flows after an unconverged attempt and refreshes dependent pipe, energy,
    ''' pump and volume-balance data. The multiplier is the square of the try counter and is applied
    ''' to the current flow, so the effect compounds. A flow of 3 after tries 1, 2 and 3 becomes 3 ×
    ''' 1 × 4 × 9 = 108.
    ''' </summary>
    Private Sub IncreaseInitalFlowRates()
        '/*Increase flow rates to try to find a converged solution for initial
        '	flowrates.*/

        NumTriesToFindNonConvergedFlowSolution = NumTriesToFindNonConvergedFlowSolution + 1  'assumes no converged soln is found (4.26)
        For LegNum As Integer = 1 To NumSolverLegObjs
            With SolverLegObj(LegNum)
                If .LegType = SolverLegObject.legtypeEnum.legtypeVariable Then
                    .FlowLeg = .FlowLeg * System.Math.Pow(NumTriesToFindNonConvergedFlowSolution, 2)
                    ' Pipes are updated right after their leg, so the energy and pump steps below
                    ' see the raised flows.
                    TransferLegFlowToPipe(LegNum) 'added call in 4.37 since ODs calculated improperly in Profile Chart
                End If
            End With
        Next

        ' Energy, pump pressure-rise arrays and volume-balance junctions are recomputed after all
        ' legs change, since they depend on the new pipe flows.
        CalcPipeJctEnergy(True, False)

        UpdatePumpDPArrays(False)
        UpdateVolBalJcts()


    End Sub
#End Region 'Saved in LeftOver.vb

    Friend Function DP_JctHydro(JctIndex As Integer) As Single

    End Function
    ''' <summary>
    ''' Only connection slots 1 and 2 of the junction are checked, and 0 is returned when the pipe
    ''' is in neither. If both slots hold the pipe, slot 1 wins. Neither ByRef argument is changed.
    ''' </summary>
    Private Function FindJctEndPoint(ByRef JctIndex As Integer, ByRef PipeIndex As Integer) As Integer
        '*******************************************************************
        'Purpose:	Retrieve junction JctIndex , end to which pipe PipeIndex is
        '			attached
        'Assumption:
        'Inputs:	Junction and pipe index numbers
        'Returns: 	End point 1 or 2
        'Calls:
        'Variables:
        'Modifications:
        '*******************************************************************

        With JctObj(JctIndex)
            If .PipeIndex(1) = PipeIndex Then
                FindJctEndPoint = 1
            ElseIf .PipeIndex(2) = PipeIndex Then
                FindJctEndPoint = 2
            Else
                FindJctEndPoint = 0
            End If
        End With
    End Function

    Friend Sub ClearModelStatus(Optional ByRef ResetClosedByTags As Boolean = False)
        '*******************************************************************
        'Purpose: Remove "open" (model status not error or normal), but retain
        '	pump state (if pump failed turn off next run to get error box again
        '	also retains "closed by" and "failed" tags for RO and pipes only
        '	Used to clear errors before a MarkAll and RunNet, or MarkAll and
        '	RunStandAlones or RunNetWithStartingMarks after all editing is done
        'Assumption:
        'Inputs:
        'Returns:
        'Calls:
        'Variables:
        'Modifications:
        '*******************************************************************
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        ' Every junction returns to normal status. Each junction type with its own valve, pump or
        ' spray member also has that member's state reset, and type 21 sets its relief valve state
        ' to 1.
        For JctIndex = 1 To MaxJctIndex
            With JctObj(JctIndex)
                .ModelStatus = ModelStatusEnum.ModelStatusNormal
                If .JctType = 9 Then
                    .JControlValve.ValveState = ModelStatusEnum.ModelStatusNormal
                ElseIf .JctType = 10 Then
                    .JCheckValve.ValveState = ModelStatusEnum.ModelStatusNormal
                ElseIf .JctType = 21 Then
                    .JReliefValve.ValveState = 1
                ElseIf .JctType = 17 Then
                    'leave Pump state unchanged unless the pump results were cleared
                    'because was previously closed (due to incorrect curve)
                    'or a setting was changed from something that allowed a solutionn to something that turned off all flow
                    'causing an error.
                    .JPump.PumpState = ModelStatusEnum.ModelStatusNormal
                ElseIf .JctType = 16 Then
                    'leave Spray Jct state unchanged unless it was closed.
                    .JSpray.FlowState = ModelStatusEnum.ModelStatusNormal
                End If
                ' Closed-by tags are cleared only on request, and junction type 11 keeps its tag
                ' even then.
                If Not (.JctType = 11) And ResetClosedByTags Then .JctClosedBy = ""
            End With
        Next
        ' Every pipe returns to normal status, and pipe closed-by tags are cleared whenever
        ' ResetClosedByTags is True.
        For PipeIndex = 1 To MaxPipeIndex
            With PipeObj(PipeIndex)
                .ModelStatus = ModelStatusEnum.ModelStatusNormal
                If ResetClosedByTags Then .PipeClosedBy = ""
            End With
        Next
        ' Only under the inter-cancel debug flag does this write a line, including the current
        ' Err.Description, to the debug file.
        If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then WriteDebugLineToFile("Leaving ClearModelStatus Error = " & Err.Description, 0, "", 8, 0, False)
    End Sub

End Module
