' Builds the two grids of the sizing cost database tab: the fixed two-row header of the modify
' grid and the object rows of the assignment grid. The object kind being edited shapes both:
' pipes, compressors/fans, valves or other junctions. Both methods gather junctions through
' FillJctArray and read the filled arrays from index 1 up. Both also check
' OptimizationData.OptimizeLevel, where level 2 lists single pipes instead of size groups. The
' header method stores the multiplier and service-duration units in the class fields
' MultiplierUnits and ServiceDurationUnits. Option Compare Text makes the string comparisons in
' this file case-insensitive.
Option Compare Text

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic


''' <summary>
''' UserControl for Sizing Menu's Database Tab
''' </summary>
''' <remarks></remarks>
Partial Friend Class SizingCostDatabase_UC
  Inherits UserControl

  'Database tab form load variables

  'Database tab global variables

#Region " Modify DB Tab Methods "
    ''' <summary>
    ''' Rebuilds GRD_DBModify as two fixed header rows over one data row. Pipes get 11 columns,
    ''' compressors/fans 10, and valves and junctions 9. Spanning titles come from writing the same
    ''' text into every cell of a CellRange and letting the merge settings join equal neighbouring
    ''' fixed cells.
    ''' </summary>
    Private Sub Setup_ModifyGrid_Header(ByVal objectType As dbObjectTypeEnum)
    Dim r As CellRange

    'Set up cell ranges to fill in modify grid
        Dim jctArray() As Integer
        Dim jctArrayCount As Integer
        ' The junction list is chosen by the class field selectedTab, and pipes fill nothing. The
        ' filled jctArray is read further down only for the cost-multiplier units of its entry at
        ' index 1.
        Select Case selectedTab
            Case dbObjectTypeEnum.dbPipes
            Case dbObjectTypeEnum.dbPumps
                FillJctArray(ObjSelectEnum.ObjSelectAll, jctArray, jctArrayCount, True, -1, JunctionType.CompressorStation)
            Case dbObjectTypeEnum.dbCVs
                FillJctArray(ObjSelectEnum.ObjSelectAll, jctArray, jctArrayCount, True, -1, JunctionType.ValveJunction)
            Case dbObjectTypeEnum.dbJcts
                FillJctArray(ObjSelectEnum.ObjSelectAll, jctArray, jctArrayCount, True, -1, 0)
        End Select

        'Set up the header rows
        With GRD_DBModify
            .Visible = False
            ' Clear removes the previous layout, so headings from another object kind do not stay
            ' behind when the column count changes.
            .Clear()
            .AllowDragging = AllowDraggingEnum.None
            ' Only fixed cells merge, so equal values in the data row stay in separate cells.
            .MergeCells = MergeSettings.flexMergeFixedOnly
            'no highlight
            .HighLight = HighLightEnum.Never
            ' Rows 0 and 1 become the fixed header and row 2 is the single non-fixed row.
            .Rows = 3
            .FixedRows = 2
            .FixedCols = 1
            .InitRENVEVIAGrid(Me.Name, True)

            Select Case objectType
                Case dbObjectTypeEnum.dbPipes
                    ' Pipes lower FixedCols from 1 to 0 after InitRENVEVIAGrid has run, so no
                    ' column stays fixed for this kind.
                    .FixedCols = .FixedCols - 1
                    .Cols = 11
                    ' MergeRow(1) together with MergeCol on columns 0, 1 and 6 lets those columns'
                    ' titles span both header rows, because each title is written into rows 0 and
                    ' 1 alike.
                    .MergeRow(0) = True
                    .MergeRow(1) = True
                    .MergeCol(0) = True
                    .MergeCol(1) = True
                    .MergeCol(6) = True
                    'Group Type Column 
                    r = .GetCellRange(0, 0, 1, 0) 
                    ' At level 2 the first column lists individual pipes. This matches the
                    ' assignment grid, which adds size-group rows only when the level is not 2.
                    r.Data = If(OptimizationData.OptimizeLevel = 2, "Pipes", "Common Size Groups")
                    'Apply Choice Column 
                    r = .GetCellRange(0, 1, 1, 1) 
                    r.Data = "Apply" & vbNewLine & "to" & vbNewLine & "Group" 
                    'Pipe Multipliers 
                    r = .GetCellRange(0, 2, 0, 5) 
                    ' PipeObj is read from index 1, so Length > 1 means at least one pipe exists.
                    ' Its CostMultUnits labels the whole span: for example "Percent" shows as
                    ' "Multipliers (percent)", while MultiplierUnits keeps "Percent" as stored.
                    If PipeObj.Length > 1 Then 
                        r.Data = "Multipliers (" & PipeObj(1).CostMultUnits.ToLower & ")" 
                        MultiplierUnits = PipeObj(1).CostMultUnits 
                    Else 
                        ' With no pipes, the label falls back to percent and MultiplierUnits keeps
                        ' whatever value it had before.
                        r.Data = "Multipliers (percent)" 
                    End If 
                    ' Row 1 holds the sub-headings under the row-0 span that covers columns 2 to
                    ' 5.
                    .TextMatrix(1, 2) = "Material"
                    .TextMatrix(1, 3) = "Installation"
                    .TextMatrix(1, 4) = "Maintenance"
                    .TextMatrix(1, 5) = "Fittings/Losses"

                    'Set Apply Multipliers & Apply Service Duration columns
                    r = .GetCellRange(0, 6, 1, 6) 
                    r.Data = "Apply" & vbNewLine & "to" & vbNewLine & "Group" 
                    r = .GetCellRange(0, 7, 0, 10) 
                    ' Unlike MultiplierUnits, ServiceDurationUnits is stored in lower case and is
                    ' set in both branches, with "years" as the fallback when SystemLifeUnits is
                    ' Nothing.
                    If CostSettings.SystemLifeUnits IsNot Nothing Then 
                        r.Data = "Service Duration (" & CostSettings.SystemLifeUnits.ToLower & ")" 
                        ServiceDurationUnits = CostSettings.SystemLifeUnits.ToLower 
                    Else 
                        r.Data = "Service Duration (years)" 
                        ServiceDurationUnits = "years" 
                    End If 

                    'Pipe Service Duration 
                    .TextMatrix(1, 7) = "Full"
                    .TextMatrix(1, 8) = "Partial"
                    .TextMatrix(1, 9) = "Start"
                    .TextMatrix(1, 10) = "End"



                ' Compressors/fans keep one fixed column, and column 1 gets no heading and no
                ' vertical merge. The multiplier span is four columns wide, ending with Operation,
                ' and service duration takes columns 6 to 9.
                Case dbObjectTypeEnum.dbPumps
                    .Cols = 10
                    .MergeRow(0) = True
                    .MergeCol(0) = True
                    r = .GetCellRange(0, 0, 1, 0)
                    r.Data = "Compressors/Fans"
                    r = .GetCellRange(0, 2, 0, 5)
                    ' Length > 1 guards the read of jctArray(1), the first listed junction, whose
                    ' units label the multiplier span.
                    If jctArray.Length > 1 Then
                        r.Data = "Multipliers (" & JctObj(jctArray(1)).CostMultUnits.ToLower & ")"
                        MultiplierUnits = JctObj(jctArray(1)).CostMultUnits
                    Else
                        r.Data = "Multipliers (percent)"
                    End If
                    .TextMatrix(1, 2) = "Material"
                    .TextMatrix(1, 3) = "Installation"
                    .TextMatrix(1, 4) = "Maintenance"
                    .TextMatrix(1, 5) = "Operation"
                    r = .GetCellRange(0, 6, 0, 9)
                    If CostSettings.SystemLifeUnits IsNot Nothing Then
                        r.Data = "Service Duration (" & CostSettings.SystemLifeUnits.ToLower & ")"
                        ServiceDurationUnits = CostSettings.SystemLifeUnits.ToLower
                    Else
                        r.Data = "Service Duration (years)"
                        ServiceDurationUnits = "years"
                    End If
                    .TextMatrix(1, 6) = "Full"
                    .TextMatrix(1, 7) = "Partial"
                    .TextMatrix(1, 8) = "Start"
                    .TextMatrix(1, 9) = "End"

                ' Valves and other junctions share one 9-column layout: three multipliers in
                ' columns 2 to 4 and service duration in 5 to 8. Only the column-0 title and the
                ' junction-only Junction Type heading in column 1 differ.
                Case dbObjectTypeEnum.dbCVs, dbObjectTypeEnum.dbJcts 
                    .Cols = 9
                    .MergeRow(0) = True
                    .MergeCol(0) = True
                    .MergeCol(1) = True
                    r = .GetCellRange(0, 0, 1, 0)
                    If objectType = dbObjectTypeEnum.dbCVs Then
                        r.Data = "Valves"
                    Else
                        r.Data = "Junctions"
                    End If
                    If objectType = dbObjectTypeEnum.dbJcts Then
                        r = .GetCellRange(0, 1, 1, 1)
                        r.Data = "Junction Type"
                    End If
                    r = .GetCellRange(0, 2, 0, 4)
                    If jctArray.Length > 1 Then
                        r.Data = "Multipliers (" & JctObj(jctArray(1)).CostMultUnits.ToLower & ")"
                        MultiplierUnits = JctObj(jctArray(1)).CostMultUnits
                    Else
                        r.Data = "Multipliers (percent)"
                    End If
                    .TextMatrix(1, 2) = "Material"
                    .TextMatrix(1, 3) = "Installation"
                    .TextMatrix(1, 4) = "Maintenance"
                    r = .GetCellRange(0, 5, 0, 8)
                    If CostSettings.SystemLifeUnits IsNot Nothing Then
                        r.Data = "Service Duration (" & CostSettings.SystemLifeUnits.ToLower & ")"
                        ServiceDurationUnits = CostSettings.SystemLifeUnits.ToLower
                    Else
                        r.Data = "Service Duration (years)"
                        ServiceDurationUnits = "years"
                    End If
                    If objectType = dbObjectTypeEnum.dbCVs Then
                        .TextMatrix(1, 5) = "Full"
                        .TextMatrix(1, 6) = "Partial"
                        .TextMatrix(1, 7) = "Start"
                        .TextMatrix(1, 8) = "End"
                    Else
                        .TextMatrix(1, 5) = "Full"
                        .TextMatrix(1, 6) = "Partial"
                        .TextMatrix(1, 7) = "Start"
                        .TextMatrix(1, 8) = "End"
                    End If

            End Select

        End With
        ' Bolding runs after all header text is in place and receives the same objectType that
        ' chose the layout.
        BoldModifyGridHeader(objectType)
    End Sub
#End Region

#Region "Assignment Tab Methods"
    ''' <summary>
    ''' Create objects for the assignment grid
    ''' </summary>
    Private Sub Setup_AssignmentGrid_Objects(ByVal objectType As dbObjectTypeEnum, ByVal CostDBs As List(Of String), ByVal EnergyDBs As List(Of String))
        ' Appends rows to GRD_DBAssignments without clearing it; AddItem adds at the end, so each
        ' new row is addressed as .Rows - 1. Every range or object row gets column 2 checked and
        ' column 3 unchecked as a radio pair, then its cost database check boxes. Compressor rows
        ' also get their energy database check boxes.
        Dim r As CellRange
        Dim row As Integer = 0

        'Get Warning Flags for Partial and End of Life Cost 
        Dim PartCostFlag(MaxPipeIndex) As Boolean 
        ' PartCostWarn refers to the same array as PartCostFlag: a new Boolean array of
        ' MaxPipeIndex + 1 elements that start False. The pipe loops read it by pipe index from 1
        ' to MaxPipeIndex.
        Dim PartCostWarn() As Boolean = PartCostFlag 
        For i As Integer = 0 To PartCostWarn.Length - 1 
            Dim p As Boolean = PartCostWarn(i) 
            p = False 
        Next 

        Select Case objectType
            Case dbObjectTypeEnum.dbPipes

                With GRD_DBAssignments
                    .AllowDragging = AllowDraggingEnum.None

                    'ADD SIZING GROUPS STORED IN XML DB FILE
                    If OptimizationData.OptimizeLevel <> 2 Then 'Add Sizing groups stored in xml db files
                        ' Size-group rows are added only when the level is not 2. A Nothing
                        ' PipeSizeRange adds none, and any entry with an empty name is skipped.
                        If Not PipeSizeRange Is Nothing Then
                            For Each FlowRange In PipeSizeRange
                                If FlowRange.Name <> "" Then
                                    'Add a new row if the range isn't blank
                                    .AddItem("")
                                    ' Each new row has its cell data structure initialised before
                                    ' any text, RowData or check state is written to it.
                                    .InitCellDataStructForRow(.Rows - 1)
                                    'Add range name to 1st column
                                    .TextMatrix(.Rows - 1, 0) = "  " & FlowRange.Name
                                    'Add data to row to identify
                                    .RowData(.Rows - 1) = dbGRDAssignPipeRowTypeEnum.rowRangeSet
                                    'Fill in check boxes
                                    SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                                    SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                                    ' For a range row, the first argument is the index of the row
                                    ' above the new one and the last is True. Pipe rows below pass
                                    ' the pipe index and False.
                                    LoadAssignGridCDBCheckBoxesByRow(.Rows - 2, .Rows - 1, False, True)
                                End If
                            Next
                        End If
                    End If
                    'ADD ALL PIPES IN THE SHOW - Even if range is not assigned to pipe (identified by check box column
                    Dim SinglePipeOptimization As Boolean = False
                    ' This first pass only asks whether any pipe qualifies and stops at the first
                    ' hit. At level 2 an OptimizeFlag of 2 or more counts; at other levels only
                    ' exactly 2 does. Pipe index 0 is never visited.
                    For row = 1 To MaxPipeIndex 'Add pipe not assigned to a range yet (overrides stored xml file)
                        If PartCostWarn(row) = False Then 
                            If OptimizationData.OptimizeLevel = 2 Then
                                If PipeObj(row).OptimizeFlag >= 2 Then 
                                    SinglePipeOptimization = True 
                                    Exit For 
                                End If 
                            Else 
                                If PipeObj(row).OptimizeFlag = 2 Then
                                    SinglePipeOptimization = True
                                    Exit For
                                End If
                            End If
                        End If 
                    Next
                    ' Example: at level 1, with ranges "A" and an unnamed one and pipe flags 2, 0,
                    ' 2, the rows added are "  A", "No Candidate Set Assigned", pipe 1 and pipe 3.
                    ' At level 2 with flags 3, 0, 2, only pipes 1 and 3 are added, with no heading
                    ' row.
                    If SinglePipeOptimization = True Then 
                        ' The heading row carries rowNotInGroup in RowData and gets no radio
                        ' buttons or check boxes.
                        If OptimizationData.OptimizeLevel <> 2 Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            .Cell(CellPropertySettings.flexcpText, .Rows - 1, 0) = "No Candidate Set Assigned"
                            .RowData(.Rows - 1) = dbGRDAssignPipeRowTypeEnum.rowNotInGroup
                        End If 
                        ' The second pass repeats the first pass's test over every pipe, so it
                        ' adds each qualifying pipe, not only the one that ended the scan.
                        For row = 1 To MaxPipeIndex 
                            If PartCostWarn(row) = False Then 
                                If OptimizationData.OptimizeLevel = 2 Then 
                                    If PipeObj(row).OptimizeFlag >= 2 Then 
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        ' Two leading spaces indent the pipe under the heading
                                        ' row, in the same way range names are indented.
                                        .TextMatrix(.Rows - 1, 0) = "  " & PipeObj(row).NumberAndName(True, 1, True)
                                        .RowData(.Rows - 1) = dbGRDAssignPipeRowTypeEnum.rowPipe
                                        ' The pipe index is kept as integer cell data in column 0,
                                        ' beside RowData rowPipe, which ties the row to
                                        ' PipeObj(row).
                                        SetGridCellDataInteger(GRD_DBAssignments, row, .Rows - 1, 0)
                                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                                        LoadAssignGridCDBCheckBoxesByRow(row, .Rows - 1, False, False)
                                    End If 
                                Else 
                                    If PipeObj(row).OptimizeFlag = 2 Then
                                        .AddItem("")
                                        .InitCellDataStructForRow(.Rows - 1)
                                        .TextMatrix(.Rows - 1, 0) = "  " & PipeObj(row).NumberAndName(True, 1, True)
                                        .RowData(.Rows - 1) = dbGRDAssignPipeRowTypeEnum.rowPipe
                                        SetGridCellDataInteger(GRD_DBAssignments, row, .Rows - 1, 0)
                                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                                        SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                                        LoadAssignGridCDBCheckBoxesByRow(row, .Rows - 1, False, False)
                                    End If 
                                End If 
                            End If
                        Next
                    End If
                    ' Column 0 carries the outline symbols for the range, heading and pipe rows.
                    .OutlineCol = 0
                    .OutlineBar = OutlineBarSettings.flexOutlineBarSymbols
                End With

            Case dbObjectTypeEnum.dbPumps
                Dim pumpArray() As Integer
                Dim pumpCount As Integer
                ' pumpArray is sized for every junction index before FillJctArray fills it.
                ' Entries are read from 1 to pumpCount.
                ReDim pumpArray(MaxJctIndex)
                FillJctArray(ObjSelectEnum.ObjSelectAll, pumpArray, pumpCount, True, -1, JunctionType.CompressorStation)
                For i As Integer = 1 To pumpCount
                    With GRD_DBAssignments
                        ' A compressor gets no row if its specific type is flagged as a dependent
                        ' design case, or if its optimization level is None.
                        If JctObj(pumpArray(i)).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase Then
                            Continue For
                        End If
                        If JctObj(pumpArray(i)).JctOptimizationLevel <> optlevelEnum.optlevelNone Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ' Compressor names get no leading spaces, and these rows get no
                            ' RowData, unlike pipe and junction rows.
                            .TextMatrix(.Rows - 1, 0) = JctObj(pumpArray(i)).NumberAndName(True, 1, True)
                            'Initialize radio buttons
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                            'Initialize check boxes
                            LoadAssignGridCDBCheckBoxesByRow(pumpArray(i), .Rows - 1, False, False)
                            ' Compressors are the only kind whose energy database check boxes are
                            ' loaded here.
                            LoadAssignGridEDBCheckBoxesByRow(pumpArray(i), .Rows - 1, False)
                        End If
                    End With
                Next

            Case dbObjectTypeEnum.dbCVs
                Dim cvArray() As Integer
                Dim cvCount As Integer
                ReDim cvArray(MaxJctIndex)
                ' Valves follow the compressor steps but load only cost database check boxes.
                FillJctArray(ObjSelectEnum.ObjSelectAll, cvArray, cvCount, True, -1, JunctionType.ValveJunction)
                For i As Integer = 1 To cvCount
                    With GRD_DBAssignments
                        If JctObj(cvArray(i)).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase Then
                            Continue For
                        End If
                        If JctObj(cvArray(i)).JctOptimizationLevel <> optlevelEnum.optlevelNone Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            .TextMatrix(.Rows - 1, 0) = JctObj(cvArray(i)).NumberAndName(True, 1, True)
                            'Initialize radio buttons
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                            'Initialize check boxes
                            LoadAssignGridCDBCheckBoxesByRow(cvArray(i), .Rows - 1, False, False)
                        End If
                    End With
                Next

            Case dbObjectTypeEnum.dbJcts
                Dim jctArray() As Integer
                Dim jctArrayCount As Integer
                ReDim jctArray(MaxJctIndex)
                FillJctArray(ObjSelectEnum.ObjSelectAll, jctArray, jctArrayCount, True, -1, 0)
                For i As Integer = 1 To jctArrayCount
                    With GRD_DBAssignments
                        If JctObj(jctArray(i)).SpecificJunctionType.optimizeflag = optlevelEnum.optlevelDependentDesignCase Then
                            Continue For
                        End If

                        ' Compressor stations and valve junctions are listed under the dbPumps and
                        ' dbCVs cases. They are left out of this general list, and so are
                        ' CvWithDed and PrvWithDed.
                        Select Case JctObj(jctArray(i)).JctType
                            Case JunctionType.CvWithDed, JunctionType.CompressorStation, JunctionType.ValveJunction, JunctionType.PrvWithDed
                                Continue For
                        End Select

                        If JctObj(jctArray(i)).JctOptimizationLevel <> optlevelEnum.optlevelNone Then
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            .TextMatrix(.Rows - 1, 0) = JctObj(jctArray(i)).NumberAndName(True, 1, True)
                            ' Column 1 shows the type text under the Junction Type heading that
                            ' the modify grid places in the same column.
                            .TextMatrix(.Rows - 1, 1) = ComponentData.JunctionTypeText(JctObj(jctArray(i)).JctType)

                            'Initialize radio buttons
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexChecked, .Rows - 1, 2)
                            SetGridRadioButtonState(GRD_DBAssignments, CellCheckedSettings.flexUnchecked, .Rows - 1, 3)
                            ' RowData holds i, the position in jctArray, not the junction index
                            ' itself, which is jctArray(i).
                            .RowData(.Rows - 1) = i
                            'Initialize check boxes
                            LoadAssignGridCDBCheckBoxesByRow(jctArray(i), .Rows - 1, False, False)
                        End If
                    End With
                Next
        End Select
        ' Flat horizontal grid lines are applied after the rows are added, for every object kind.
        GRD_DBAssignments.GridLines = GridStyleSettings.flexGridFlatHorz
    End Sub
#End Region


End Class
