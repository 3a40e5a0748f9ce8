' Turns the constraint sets attached to pipes, control valves, pumps and general junctions, plus
' an optional cost limit, into one flat constraint table for the optimizer. It also fills list and
' combo controls, picks cost report units, restores general optimization values from an archive
' string, and refreshes constraint values after a solve. The seven parallel Constraint arrays are
' shared state: SetupConstraints fills entries 1 to NumConstraints and UpdateConstraintValues
' reads them back. SetupConstraints must therefore run for the current model before
' UpdateConstraintValues. NumConstraints is also written by UnarchiveGeneralOptInfo.
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraPrinting.Native.WebClientUIControl
Imports Compass.CommonUtilities.NumericLib.CumulativeDistributionFunction.Abramowitz_Stegun
Imports C1.Win.C1FlexGrid.Classic

Partial Module Optimization_Mod

    ''' <summary>
    ''' Parallel arrays where entry k describes the k-th constraint and slot 0 is unused.
    ''' ConstraintPointer holds a pipe index, a junction index, or 0 for the cost row.
    ''' ConstraintPointerObjType is -1 for pipes, 9 for control valves, 17 for pumps, 0 for general
    ''' junctions and -2 for the cost limit. ObjSetNum and ObjSetParam give the set and parameter
    ''' position on the owning object, so a result can be written back to that object's status
    ''' table.
    ''' </summary>
    Private ConstraintPointer() As Integer, ConstraintType() As Integer, ConstraintInputValues() As Double,
            ConstraintInputUserUnits() As String, ConstraintPointerObjType() As Integer,
            ConstraintPointerObjSetNum() As Integer, ConstraintPointerObjSetParam() As Integer

    ''' <summary>
    ''' Counts rows in the order pipes, control valves, pumps, general junctions, then cost, so row
    ''' numbers depend on that order. With no design variables it returns after zeroing
    ''' NumConstraints and leaves the arrays untouched.
    ''' </summary>
    Private Sub SetupConstraints()
        Dim Param, ObjSet, ObjIndex As Integer, ObjUnitID As Long
        Dim ObjNum As Integer
        Dim MaxParam As Integer
        Dim i, JIndex, PIndex As Long

        NumConstraints = 0
        If NumDesignVariables = 0 Then Exit Sub

        ' Sized generously up front and trimmed to the real count at the end; more than 100000
        ' rows would run past these bounds.
        ReDim ConstraintInputValues(100000)
        ReDim ConstraintPointer(100000)
        ReDim ConstraintType(100000)
        ReDim ConstraintInputUserUnits(100000)
        ReDim ConstraintPointerObjType(100000)
        ReDim ConstraintPointerObjSetNum(100000)
        ReDim ConstraintPointerObjSetParam(100000)

        'Get the pipe constraints
        MaxParam = PipeConstraints.GetMaxParamPerSet
        ' Each pipe's continuous status table is reset to the widest set size, so any (set, param)
        ' pair written later by UpdateConstraintValues fits.
        For PIndex = 1 To MaxPipeIndex
            PipeObj(PIndex).ResetContinousConstraintStatus(MaxParam)
            With PipeObj(PIndex)
                For ObjSet = 1 To .NumConstraints
                    ' An index of 0 or less means the named set is not in the pipe constraint
                    ' library, and that set adds no rows.
                    ObjIndex = PipeConstraints.GetConstraintSetIndex(.ConstraintName(ObjSet))
                    'If the constraint was found, loop through each parameter and save data
                    If ObjIndex > 0 Then
                        With PipeConstraints.ConstraintSet(ObjIndex)
                            For Param = 1 To .NumConstraintParams
                                ObjNum = .ConstraintIndex(Param)
                                ' An open pipe (empty PipeClosedBy) keeps every parameter, while a
                                ' closed pipe keeps only those whose type is valid when closed.
                                ' VB's Or evaluates both sides, so ConstraintValidClosed is called
                                ' for open pipes too.
                                If String.IsNullOrEmpty(PipeObj(PIndex).PipeClosedBy) Or PipeConstraints.ConstraintValidClosed(ObjNum) Then
                                    NumConstraints = NumConstraints + 1
                                    ConstraintPointer(NumConstraints) = PIndex
                                    ' The type comes from the library entry at the parameter's
                                    ' global ConstraintIndex, which is the same value held in
                                    ' ObjNum.
                                    ConstraintType(NumConstraints) = PipeConstraints.ConstraintType(.ConstraintIndex(Param))
                                    ' The value is derived from the set's stored value and units
                                    ' for this type, and the user's unit string is kept alongside
                                    ' it for later evaluation.
                                    ConstraintInputValues(NumConstraints) = GetConstraintInputValue(ConstraintType(NumConstraints), .ConstraintValue(Param), .ConstraintUnits(Param))
                                    ConstraintInputUserUnits(NumConstraints) = .ConstraintUnits(Param)
                                    ConstraintPointerObjType(NumConstraints) = -1
                                    ConstraintPointerObjSetNum(NumConstraints) = ObjSet
                                    ConstraintPointerObjSetParam(NumConstraints) = Param
                                End If
                            Next Param
                        End With
                    End If
                Next ObjSet
            End With
        Next PIndex
        'Get the control valve constraints
        MaxParam = CVConstraints.GetMaxParamPerSet
        ' ObjUnitID maps the valve's number tag to its JctObj index, so the pointer stored for
        ' valve rows is a junction index and not the position in JctControlValve. Unlike pipes,
        ' valves have no closed-state filter.
        For JIndex = 1 To ComponentData.NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE)
            ObjUnitID = JctIndexFromTag(JctControlValve(JIndex).Number)
            JctObj(ObjUnitID).ResetContinousConstraintStatus(MaxParam)
            With JctControlValve(JIndex)
                For ObjSet = 1 To .JControlValve.NumConstraints
                    ObjIndex = CVConstraints.GetConstraintSetIndex(.JControlValve.ConstraintName(ObjSet))
                    'If the constraint was found, loop through each parameter and save data
                    If ObjIndex > 0 Then
                        With CVConstraints.ConstraintSet(ObjIndex)
                            For Param = 1 To .NumConstraintParams
                                ObjNum = .ConstraintIndex(Param)
                                NumConstraints = NumConstraints + 1
                                ConstraintPointer(NumConstraints) = ObjUnitID
                                ConstraintType(NumConstraints) = CVConstraints.ConstraintType(.ConstraintIndex(Param))
                                ConstraintInputValues(NumConstraints) = GetConstraintInputValue(ConstraintType(NumConstraints), .ConstraintValue(Param), .ConstraintUnits(Param))
                                ConstraintInputUserUnits(NumConstraints) = .ConstraintUnits(Param)
                                ' Tag 9 marks valve rows; UpdateConstraintValues treats any tag of
                                ' 0 or more as a junction.
                                ConstraintPointerObjType(NumConstraints) = 9
                                ConstraintPointerObjSetNum(NumConstraints) = ObjSet
                                ConstraintPointerObjSetParam(NumConstraints) = Param
                            Next Param
                        End With
                    End If
                Next ObjSet
            End With
        Next JIndex
        'Pumps 
        MaxParam = PumpConstraints.GetMaxParamPerSet
        ' Pumps follow the same path as valves, using the pump library and their own junction
        ' index from the tag.
        For JIndex = 1 To ComponentData.NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.PUMP)
            ObjUnitID = JctIndexFromTag(JctPump(JIndex).Number)
            JctObj(ObjUnitID).ResetContinousConstraintStatus(MaxParam)
            With JctPump(JIndex)
                For ObjSet = 1 To .JPump.NumConstraints
                    ObjIndex = PumpConstraints.GetConstraintSetIndex(.JPump.ConstraintName(ObjSet))
                    'If the constraint was found, loop through each parameter and save data
                    If ObjIndex > 0 Then
                        With PumpConstraints.ConstraintSet(ObjIndex)
                            For Param = 1 To .NumConstraintParams
                                ObjNum = .ConstraintIndex(Param)
                                NumConstraints = NumConstraints + 1
                                ConstraintPointer(NumConstraints) = ObjUnitID
                                ConstraintType(NumConstraints) = PumpConstraints.ConstraintType(.ConstraintIndex(Param))
                                ConstraintInputValues(NumConstraints) = GetConstraintInputValue(ConstraintType(NumConstraints), .ConstraintValue(Param), .ConstraintUnits(Param))
                                ConstraintInputUserUnits(NumConstraints) = .ConstraintUnits(Param)
                                ' Tag 17 marks pump rows.
                                ConstraintPointerObjType(NumConstraints) = 17
                                ConstraintPointerObjSetNum(NumConstraints) = ObjSet
                                ConstraintPointerObjSetParam(NumConstraints) = Param
                            Next Param
                        End With
                    End If
                Next ObjSet
            End With
        Next JIndex
        'Get other junctions
        MaxParam = JctConstraints.GetMaxParamPerSet
        ' Only junctions flagged as using general constraints are reset and scanned here; pumps
        ' and valves were reset in their own loops above.
        For JIndex = 1 To MaxJctIndex
            With JctObj(JIndex)
                If .JctUsesGeneralConstraints Then
                    JctObj(JIndex).ResetContinousConstraintStatus(MaxParam)
                    With .SpecificJunctionType
                        For ObjSet = 1 To .NumConstraints
                            ObjIndex = JctConstraints.GetConstraintSetIndex(.ConstraintName(ObjSet))
                            'If the constraint was found, loop through each parameter and save data
                            If ObjIndex > 0 Then
                                With JctConstraints.ConstraintSet(ObjIndex)
                                    For Param = 1 To .NumConstraintParams
                                        ObjNum = .ConstraintIndex(Param)
                                        NumConstraints = NumConstraints + 1
                                        ' For general junctions the loop index is already the
                                        ' JctObj index, so no tag lookup is needed.
                                        ConstraintPointer(NumConstraints) = JIndex
                                        ConstraintType(NumConstraints) = JctConstraints.ConstraintType(.ConstraintIndex(Param))
                                        ConstraintInputValues(NumConstraints) = GetConstraintInputValue(ConstraintType(NumConstraints), .ConstraintValue(Param), .ConstraintUnits(Param))
                                        ConstraintInputUserUnits(NumConstraints) = .ConstraintUnits(Param)
                                        ' Tag 0 marks general junction rows.
                                        ConstraintPointerObjType(NumConstraints) = 0
                                        ConstraintPointerObjSetNum(NumConstraints) = ObjSet
                                        ConstraintPointerObjSetParam(NumConstraints) = Param
                                    Next Param
                                End With
                            End If
                        Next ObjSet
                    End With
                End If
            End With
        Next JIndex
        'Finally get objective constraints
        If CostSettings.MaxInitialCost >= 0 Then
            ' A cost row is added only when MaxInitialCost is zero or more, so a negative value
            ' disables it. The value is stored as entered, without going through
            ' GetConstraintInputValue.
            NumConstraints = NumConstraints + 1
            ConstraintPointer(NumConstraints) = 0
            ConstraintType(NumConstraints) = 401
            ConstraintInputValues(NumConstraints) = CostSettings.MaxInitialCost
            ConstraintInputUserUnits(NumConstraints) = CostSettings.MaxInitialCostUnits
            ' Tag -2 with pointer 0 and set/param 0 tells UpdateConstraintValues not to write this
            ' row's status to any object.
            ConstraintPointerObjType(NumConstraints) = -2
            ConstraintPointerObjSetNum(NumConstraints) = 0
            ConstraintPointerObjSetParam(NumConstraints) = 0
        End If

        ' Arrays are trimmed to the used count. ConstraintValue is recreated without Preserve, so
        ' every computed value starts at zero. For example, 3 pipe rows plus the cost row give
        ' NumConstraints 4 and arrays indexed 0 to 4.
        If NumConstraints > 0 Then
            ReDim Preserve ConstraintInputValues(NumConstraints)
            ReDim Preserve ConstraintPointer(NumConstraints)
            ReDim Preserve ConstraintType(NumConstraints)
            ReDim ConstraintValue(NumConstraints)
            ReDim Preserve ConstraintInputUserUnits(NumConstraints)
            ReDim Preserve ConstraintPointerObjType(NumConstraints)
            ReDim Preserve ConstraintPointerObjSetNum(NumConstraints)
            ReDim Preserve ConstraintPointerObjSetParam(NumConstraints)
        Else
            ' With no rows, the arrays keep a minimal size of two slots (0 and 1), so later
            ' indexing such as ConstraintValue(1) stays in bounds.
            ReDim Preserve ConstraintInputValues(1)
            ReDim Preserve ConstraintPointer(1)
            ReDim Preserve ConstraintType(1)
            ReDim ConstraintValue(1)
            ReDim Preserve ConstraintInputUserUnits(1)
            ReDim Preserve ConstraintPointerObjType(1)
            ReDim Preserve ConstraintPointerObjSetNum(1)
            ReDim Preserve ConstraintPointerObjSetParam(1)
        End If
    End Sub

    ''' <summary>
    ''' Each item's value is its 1-based range number, the same number GetPipeSizeRangeNumber
    ''' returns for that name. BindStart and BindEnd bracket the additions.
    ''' </summary>
    Friend Sub LoadPipeSizeRangeList(ByRef SourceControl As RENVEVIAListBox)
        Dim i, NumPipeSizeRanges As Integer

        'Load  Pipe Sizing tables in list
        SourceControl.BindStart()
        NumPipeSizeRanges = NumberOfProjectPipeSizeRanges
        For i = 1 To NumPipeSizeRanges
            SourceControl.RENVEVIAListAdd(PipeSizeRange(i).Name, i)
        Next i
        SourceControl.BindEnd()

        'unselect any item
        SourceControl.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Same pattern as the size range list; item values are 1-based indexes into PumpLists.
    ''' </summary>
    Friend Sub LoadPumpList(ByRef SourceControl As RENVEVIAListBox)
        Dim i, NumPumpLists As Integer

        SourceControl.BindStart()
        NumPumpLists = NumberOfProjectPumpLists
        For i = 1 To NumPumpLists
            SourceControl.RENVEVIAListAdd(PumpLists(i).ListName, i)
        Next i
        SourceControl.BindEnd()
        'unselect any item
        SourceControl.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Same pattern again; item values are 1-based indexes into CVLists.
    ''' </summary>
    Friend Sub LoadCVList(ByRef SourceControl As RENVEVIAListBox)
        Dim i, NumCVLists As Integer

        SourceControl.BindStart()
        NumCVLists = NumberOfProjectCVLists
        For i = 1 To NumCVLists
            SourceControl.RENVEVIAListAdd(CVLists(i).ListName, i)
        Next i
        SourceControl.BindEnd()
        'unselect any item
        SourceControl.SelectedIndex = -1

    End Sub
    ''' <summary>
    ''' Lists pipes marked as linked, and each item's value is the pipe's number tag, not its array
    ''' index. In EXE_Mode, runtime errors are skipped and the method carries on.
    ''' </summary>
    Friend Sub LoadPipeLinkList(ByRef SourceControl As RENVEVIAComboBox)
        Dim i, PIndex, NumLinked As Integer
        Dim LinkedObjects() As Integer

        NumLinked = 0
        If EXE_Mode Then On Error Resume Next
        If MaxPipeIndex > 0 Then
            ' Sized to the pipe count because at most every pipe can be linked; entries start at
            ' slot 1.
            ReDim LinkedObjects(MaxPipeIndex)
            For PIndex = 1 To MaxPipeIndex
                If PipeObj(PIndex).LinkData = PN.pnLinked Then
                    NumLinked = NumLinked + 1
                    LinkedObjects(NumLinked) = PipeObj(PIndex).Number
                End If
            Next PIndex
        End If

        'sort link list 
        If NumLinked > 0 Then
            ReDim Preserve LinkedObjects(NumLinked)
            ' Only the first NumLinked entries are passed for sorting, so the items appear in
            ' sorted tag order.
            Sort_Integer_Array(LinkedObjects, NumLinked)
        End If

        'display object labels
        SourceControl.BindStart()
        SourceControl.BindEnd()
        For i = 1 To NumLinked
            ' The sorted tag is mapped back to an array index only to build the label.
            PIndex = PipeIndexFromTag(LinkedObjects(i))
            SourceControl.RENVEVIAListAdd(PipeObj(PIndex).NumberAndName(), LinkedObjects(i))

        Next i
    End Sub
    ''' <summary>
    ''' Same as the pipe link list, but scans pumps for linked ones and labels them through their
    ''' junction objects.
    ''' </summary>
    Friend Sub LoadPumpLinkList(ByRef SourceControl As RENVEVIAComboBox)
        Dim LinkedObjects() As Integer
        Dim i, JIndex, NumLinked As Integer


        NumLinked = 0
        If EXE_Mode Then On Error Resume Next
        If NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.PUMP) > 0 Then
            ' Sized to the pump count, the most that can be linked.
            ReDim LinkedObjects(NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.PUMP))
            For JIndex = 1 To NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.PUMP)
                If JctPump(JIndex).JPump.LinkData = PN.pnLinked Then
                    NumLinked = NumLinked + 1
                    LinkedObjects(NumLinked) = JctPump(JIndex).Number
                End If
            Next JIndex
        End If

        'sort link list 
        If NumLinked > 0 Then
            ReDim Preserve LinkedObjects(NumLinked)
            Sort_Integer_Array(LinkedObjects, NumLinked)
        End If

        'display object labels
        SourceControl.BindStart()
        SourceControl.BindEnd()
        For i = 1 To NumLinked
            ' The pump tag maps to the JctObj index, which supplies the label.
            JIndex = JctIndexFromTag(LinkedObjects(i))
            SourceControl.RENVEVIAListAdd(JctObj(JIndex).NumberAndName(), LinkedObjects(i))

        Next i


    End Sub
    ''' <summary>
    ''' Same as the pump version, but for control valves.
    ''' </summary>
    Friend Sub LoadCVLinkList(ByRef SourceControl As RENVEVIAComboBox)
        Dim i, JIndex, NumLinked As Integer
        Dim LinkedObjects() As Integer


        NumLinked = 0
        If EXE_Mode Then On Error Resume Next
        If NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE) > 0 Then
            ' Sized to the valve count, the most that can be linked.
            ReDim LinkedObjects(NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE))
            For JIndex = 1 To NumberOfComponentTypes(GlobalDeclarations.JunctionTypeEnum.CONTROL_VALVE)
                If JctControlValve(JIndex).JControlValve.LinkData = PN.pnLinked Then
                    NumLinked = NumLinked + 1
                    LinkedObjects(NumLinked) = JctControlValve(JIndex).Number
                End If
            Next JIndex
        End If

        'sort link list 
        If NumLinked > 0 Then
            ReDim Preserve LinkedObjects(NumLinked)
            Sort_Integer_Array(LinkedObjects, NumLinked)
        End If

        'display object labels
        SourceControl.BindStart
        SourceControl.BindEnd
        For i = 1 To NumLinked
            ' The valve tag maps to its JctObj index for the label.
            JIndex = JctIndexFromTag(LinkedObjects(i))
            SourceControl.RENVEVIAListAdd(JctObj(JIndex).NumberAndName(), LinkedObjects(i))

        Next i

    End Sub
    ''' <summary>
    ''' Returns the 1-based range number for a name, or 0 when the name is empty or unmatched.
    ''' Because the search runs from the last range down, duplicate names resolve to the highest
    ''' number.
    ''' </summary>
    Friend Function GetPipeSizeRangeNumber(ByRef PipeSizeRangeName As String) As Integer
        Dim i As Integer

        'Check for an empty name.
        If EmptyString(PipeSizeRangeName) Then
            GetPipeSizeRangeNumber = 0
            Exit Function
        End If

        'Determine which list this list corresponds to
        For i = NumberOfProjectPipeSizeRanges To 1 Step -1
            If (PipeSizeRangeName = PipeSizeRange(i).Name) Then
                GetPipeSizeRangeNumber = i
                Exit Function
            End If
        Next i

        'If no list was found, return 0
        GetPipeSizeRangeNumber = 0
    End Function
    ''' <summary>
    ''' Chooses the units stored in CostSettings.UserCostUnits. It takes the display units of the
    ''' first cost report parameter that uses units, keeps them only if they belong to the unit
    ''' family required by the current cost category and type, and otherwise falls back to that
    ''' family's preferred units. For example, with a monetary category and a first unit-bearing
    ''' parameter outside family 20, the result becomes ParameterData.PreferredUnits(20).
    ''' </summary>
    Friend Sub SetUserCostReportUnits()
        Dim DefaultReportUnits As String
        Dim DisplayOrder As Integer
        Dim CostCategory As optobjCategoryEnum
        Dim CostType As optobjCostTypeEnum
        With OutputData
            ' In EXE_Mode, runtime errors are skipped and the method continues.
            If EXE_Mode Then On Error Resume Next
            'Initialize the variable to no print
            DefaultReportUnits = "None"
            'Find the first parameter on the list that uses units and grab the units, no need to look further
            For DisplayOrder = 1 To .NumCostReportParamsUsed
                ' Exit For stops at the first unit-bearing parameter in display order; later
                ' parameters are never considered.
                If CostReportOutputParams(.DisplayOrderCostReport(DisplayOrder).ParamID).UsesUnits Then DefaultReportUnits = .DisplayOrderCostReport(DisplayOrder).OutputDisplayUnits : Exit For
            Next DisplayOrder
            'Get the current cost job settings
            If IsAutomatedSizingUsedAny() Then
                CostCategory = OptimizationData.ObjectiveCategory
                CostType = OptimizationData.ObjectiveCostType(1)
            Else
                CostCategory = CostSettings.CostDataType
                CostType = CostSettings.CostType(1)
            End If
            'Check to see if units are set
            If UnitsExist(DefaultReportUnits) Then
                'Make sure the report units are valid in the context of the current cost settings
                Select Case CostCategory
                    ' An engineering cost type not matched below, or any other category, keeps
                    ' whatever units were found.
                    Case optobjCategoryEnum.optobjCatMonetary
                        'Not much to do if valid
                        If Not IsUnitsInFamily(20, DefaultReportUnits) Then DefaultReportUnits = "None"
                    Case optobjCategoryEnum.optobjCatEngineering
                        'Have to check for specific measure
                        Select Case CostType
                            Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                                If Not IsUnitsInFamily(2, DefaultReportUnits) Then DefaultReportUnits = "None"
                            Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                                If Not IsUnitsInFamily(1, DefaultReportUnits) Then DefaultReportUnits = "None"
                            Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                                If Not IsUnitsInFamily(28, DefaultReportUnits) Then DefaultReportUnits = "None"

                        End Select
                End Select
            End If
            'Check to see if the units have been set, if not set the default report units to the preferred units
            If Not UnitsExist(DefaultReportUnits) Then
                Select Case CostCategory
                    Case optobjCategoryEnum.optobjCatMonetary
                        DefaultReportUnits = ParameterData.PreferredUnits(20)
                    Case optobjCategoryEnum.optobjCatEngineering
                        'Have to check for specific measure
                        Select Case CostType
                            Case optobjCostTypeEnum.optobjCostTypeFlowVolume
                                DefaultReportUnits = ParameterData.PreferredUnits(2)
                            Case optobjCostTypeEnum.optobjCostTypeInnerSurface
                                DefaultReportUnits = ParameterData.PreferredUnits(1)
                            Case optobjCostTypeEnum.optobjCostTypePipeWeight, optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                                DefaultReportUnits = ParameterData.PreferredUnits(28)

                        End Select
                End Select
            End If
            With CostSettings
                .UserCostUnits = DefaultReportUnits
            End With
        End With
    End Sub
    ''' <summary>
    ''' Returns True in full cost mode; otherwise it reports whether automated sizing is used
    ''' anywhere.
    ''' </summary>
    Friend Function ShowFullCostInfo() As Boolean
        If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
            ShowFullCostInfo = True
        Else
            ShowFullCostInfo = IsAutomatedSizingUsedAny()
        End If
    End Function
    ''' <summary>
    ''' Reads six fields in a fixed order: design variable count, constraint count, continuous
    ''' objective, objective scale factor, initial feasibility and initial objective. The same
    ''' IndexData goes to each reader so the fields are taken in turn, and the order must match how
    ''' the string was written. In EXE_Mode, errors are skipped.
    ''' </summary>
    Friend Sub UnarchiveGeneralOptInfo(ByRef ArchiveString As String)
        Dim IndexData, IDelim, AnInteger As Integer
        Dim ASingle As Single
        Dim ADouble As Double
        Dim ABoolean As Boolean
        Dim ReadError As Integer

        If EXE_Mode Then On Error Resume Next

        'Initialize:
        IndexData = 1
        IDelim = sepTypeEnum.sepItemSeparator

        GetIntegerData(ArchiveString, IndexData, IDelim, AnInteger, ReadError)
        NumDesignVariables = AnInteger
        GetIntegerData(ArchiveString, IndexData, IDelim, AnInteger, ReadError)
        ' This count is restored without rebuilding the constraint arrays, which only
        ' SetupConstraints sizes and fills.
        NumConstraints = AnInteger
        GetDoubleData(ArchiveString, IndexData, IDelim, ADouble, ReadError)
        ContinuousObjective = ADouble
        GetSingleData(ArchiveString, IndexData, IDelim, ASingle, ReadError)
        OptimizationData.ObjScaleFactor = ASingle
        GetBooleanData(ArchiveString, IndexData, IDelim, ABoolean, ReadError)
        InitialObjectiveFeasible = ABoolean
        GetDoubleData(ArchiveString, IndexData, IDelim, ADouble, ReadError)
        InitialObjectiveValue = ADouble

    End Sub
    ''' <summary>
    ''' Refreshes ConstraintValue after a solve, and does nothing when there are no constraints.
    ''' </summary>
    Friend Sub UpdateConstraintValues()
        Dim RowNum As Integer
        Dim IsFeasible As Integer

        'Don't waste time if there are no constraints
        If NumConstraints = 0 Then Exit Sub

        ' In optimize mode at level 4 or higher, each row is evaluated from its type, pointer,
        ' input value and units. The result goes into ConstraintValue and a feasibility flag.
        If OptimizationData.OptimizeLevel >= 4 And OptimizationUse = OptimizationUseEnum.OptimizationUseOptimize Then
            'update all the constraints
            For RowNum = 1 To NumConstraints
                CalcConstraintValue_Arrow(ConstraintType(RowNum), ConstraintPointer(RowNum), ConstraintInputValues(RowNum), ConstraintInputUserUnits(RowNum), True, -1, "None", ConstraintValue(RowNum), IsFeasible, True, False)
                ' Feasibility is written back to the owning object only for a feasible solution at
                ' a level above 4. It lands at the (set, param) slot that SetupConstraints
                ' recorded and that ResetContinousConstraintStatus sized.
                If CurrentOptimizationStatus = OptimizationStatusType.StatusFeasibleSolutionFound And OptimizationData.OptimizeLevel > 4 Then
                    ' Pipe rows (-1) update the pipe, and tags 0, 9 and 17 update the junction.
                    ' The cost row (-2) matches neither branch and is skipped.
                    If ConstraintPointerObjType(RowNum) = -1 Then
                        PipeObj(ConstraintPointer(RowNum)).ContinousConstraintStatus(ConstraintPointerObjSetNum(RowNum), ConstraintPointerObjSetParam(RowNum)) = IsFeasible
                    ElseIf ConstraintPointerObjType(RowNum) >= 0 Then
                        JctObj(ConstraintPointer(RowNum)).ContinousConstraintStatus(ConstraintPointerObjSetNum(RowNum), ConstraintPointerObjSetParam(RowNum)) = IsFeasible
                    End If
                End If
            Next RowNum
        ElseIf OptimizationUse = OptimizationUseEnum.OptimizationUseGSC Then
            Select Case GoalSeekMethod
                ' Method 0 reports one overall outcome in ConstraintValue(1), which exists even
                ' with no rows because of the minimal sizing in SetupConstraints.
                Case 0
                    If SolverFailed = 0 Then
                        'goal seek found a feasible solution
                        ConstraintValue(1) = -1
                    Else
                        'unable to find feasible solution
                        ConstraintValue(1) = 1
                    End If
                Case 1
                    'update the objective value
                    UpdateGSCBetaMethodConstraints(False)
                    If SolverFailed = 0 Then
                    Else
                        For RowNum = 1 To NumConstraints
                            ConstraintValue(RowNum) = 1
                        Next RowNum

                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Restored by UnarchiveGeneralOptInfo alongside the other archived optimization fields.
    ''' </summary>
    Friend InitialObjectiveValue As Double
    Friend InitialObjectiveFeasible As Boolean



End Module
