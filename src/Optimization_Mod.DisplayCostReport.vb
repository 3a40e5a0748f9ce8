' Builds the cost report grid on FORMOutput and appends cost summary lines to its general output
' list. It first plans the report rows, taking pipes, pipe loss entries and junctions in the order
' given by the two display-order index arrays. It then picks the cost types to compute, runs
' CalcAllCosts and maps each selected report column to a cost type. One pass over the planned rows
' writes the item rows, unshown rows and per-group subtotal rows. That pass keeps subtotals in
' display units and sized/unsized totals in raw units. Afterwards it inserts the summary rows near
' the top, sets headers and column widths, and lists the same totals as text.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid

Partial Module Optimization_Mod
    ''' <summary>
    ''' Takes the row-to-index maps for pipes and junctions, each read from index 1 up to
    ''' MaxPipeIndex or MaxJctIndex, and only reads them. Everything it produces goes into
    ''' FORMOutput.GRD_CostReport and FORMOutput.LST_GeneralOutput. It also writes the chosen grid
    ''' column back into each OutputData.DisplayOrderCostReport entry. The grid is cleared on every
    ''' call, while the list only receives appended lines.
    ''' </summary>
    Friend Sub DisplayCostReport(ByRef PipeIndexFromRow() As Integer, ByRef JctIndexFromRow() As Integer)

        Dim NumJctTypes As Integer
        Dim SubtotalRow As Integer
        Dim AnyUnshown As Boolean
        Dim CostValue As Single
        Dim DisplayCost As Single
        Dim RowText As String
        Dim HeaderPart1 As String
        Dim HeaderPart2 As String
        Dim NumTypes As Integer
        Dim CostTypes() As optobjCostTypeEnum
        Dim UnitFactor As Single
        Dim TotalCost As Double
        Dim PipeIdx As Integer 'Index into PipeObj()
        Dim JctIdx As Integer 'Index into JctObj()

        Dim DispName(29) As String 'Name of each junction type
        ' Holds the junction type codes returned by FillJctTypeArray. Junction rows are grouped by
        ' walking this array, so its order sets the order of the junction groups in the report.
        Dim DispFmt(29) As Integer 'Junction type of each entry

        ' In a built executable a runtime error skips to the next statement, so a failing
        ' assignment leaves its variable at the previous value and the report carries on.
        If EXE_Mode = True Then 'Under IDE we let errors occur so we can debug
            On Error Resume Next
        End If

        ' Row type of the group currently open. The value -9999 means no group has started yet,
        ' which is why no subtotal is closed before the first row. It changes only when a new
        ' group begins, not on every row.
        Dim LastRowType As Integer
        Dim NumParams As Integer
        Dim FirstDataCol As Integer
        ' Raw sum of the component columns, used by the non-recurring, recurring and total columns
        ' of one row.
        Dim SumCost As Single
        ' Raw sum of a row's cost values. It is used only to decide whether a row or subtotal is
        ' all zero and so may be dropped.
        Dim RowTotal As Single
        Dim CostUnits As String
        ' Raw, unconverted running totals over single-type cost columns, split by whether the item
        ' and the column's cost type are both in the sizing.
        Dim SizedTotal As Single
        Dim UnsizedTotal As Single
        ' Raw totals for cost types that are computed but have no column in the report. They are
        ' summed directly from every pipe, loss and junction after the row loop.
        Dim OtherSizedTotal As Single
        Dim OtherUnsizedTotal As Single
        ' True when the current pipe's OptimizeFlag or junction's JctOptimizationLevel is 3 or
        ' more. Later it is reused for whether a cost type is an objective type.
        Dim IsSized As Boolean
        Dim ShowOptOnly As Boolean
        Dim HighlightOpt As Boolean
        Dim DontShowZero As Boolean
        Dim GroupPipeCosts As Boolean
        Dim ShowSubTotalsOnly As Boolean
        Dim UnitStyle As unitstyleEnum
        Dim SubtotalNumDecimal As Integer
        Dim ItemsNumDecimal As Integer
        Dim SubtotalFormat As String
        Dim ItemsFormat As String
        Dim NewGroup As Boolean
        Dim Found As Boolean
        ' Set once the first subtotal border is drawn. In subtotals-only mode it limits the top
        ' border to the first kept subtotal row.
        Dim BorderDrawn As Boolean
        ' Either empty or a tab. It is prepended to item and unshown rows so their first cell
        ' lands in column 1, leaving column 0 for the in-sizing marker.
        Dim RowPrefix As String
        ' 1-based report column that receives the unshown and all-model totals. A value of -1
        ' means no such column was found, and those rows are then skipped.
        Dim TotalCol As Integer
        Dim CostObjType As objtypesEnum
        Dim CostCategory As optobjCategoryEnum
        Dim iType As Integer
        Dim n As Integer
        Dim iRow As Integer
        Dim i As Integer
        Dim ShowTotals As Boolean
        Dim MaxRows As Integer
        Dim NumRows As Integer
        ' Holds objtypePipe, objtypeAddLoss, or the negated junction type code for each planned
        ' row. Math.Abs turns a junction entry back into the code passed to JunctionTypeText.
        Dim RowType() As Integer
        ' Index into PipeObj for pipe and loss rows, and into JctObj for junction rows.
        Dim RowObjIndex() As Integer
        ' False for items hidden by ShowInOutput or, with ShowOptOnly, items outside the sizing.
        ' Their costs go into UnshownTotals instead of a row of their own.
        Dim RowShown() As Boolean
        Dim ParamIDs() As Integer
        Dim ParamCostType() As optobjCostTypeEnum
        Dim CellText() As String
        ' True only for columns whose cost type is one of the objective cost types while automated
        ' sizing is used. Text and sum columns get False.
        Dim ParamInSizing() As Boolean
        Dim ParamUnits() As String
        ' Per-column sums for the open group, in display units. The loops start at index 1, so
        ' index 0 is cleared but never holds a column.
        Dim SubTotals() As Single
        Dim UnshownTotals() As Single
        ' Sum of the subtotals of every group that kept its subtotal row. A group whose subtotal
        ' row was removed adds nothing here.
        Dim GrandTotals() As Single
        ' Per-column raw totals split by sizing. The entries for sum columns are rebuilt from
        ' their component columns after the row loop.
        Dim SizedByCol() As Single
        Dim UnsizedByCol() As Single

        ' Refers to the same control as FORMOutput.GRD_CostReport, so CommonControls helpers given
        ' the form's grid act on the rows built through this variable.
        Dim Grid As RENVEVIAGrid

        'Get output options
        ShowOptOnly = OutputData.ShowOptOnly <> 0
        ' Each option is stored numerically, and any nonzero value turns it on.
        HighlightOpt = OutputData.HighlightOpt <> 0
        DontShowZero = OutputData.DontShowZeroCost <> 0
        GroupPipeCosts = OutputData.GroupPipeCosts <> 0
        ShowSubTotalsOnly = OutputData.ShowSubTotalsOnly <> 0
        UnitStyle = CType(OutputData.UnitStyle, unitstyleEnum)
        SubtotalNumDecimal = OutputData.SubtotalNumDecimal
        ItemsNumDecimal = OutputData.ItemsNumDecimal

        ' Two format strings let subtotal and total cells use SubtotalNumDecimal decimals while
        ' item cells use ItemsNumDecimal.
        SubtotalFormat = BuildFormatString(SubtotalNumDecimal)
        ItemsFormat = BuildFormatString(ItemsNumDecimal)

        'Determine the number of rows which could possibly be displayed
        ShowTotals = True
        ' Upper bound on rows: each pipe can yield a pipe row and a loss row, and each junction
        ' one row. For 10 pipes and 4 junctions that is 2 * 10 + 4 = 24. Rows are stored from
        ' index 1, so index 0 stays unused.
        MaxRows = 2 * MaxPipeIndex + MaxJctIndex
        ReDim RowType(MaxRows)
        ReDim RowObjIndex(MaxRows)
        ReDim RowShown(MaxRows)

        'Determine all the rows to be shown in the report
        NumRows = 0
        ' These three keep their values across the whole report. SubTotals, UnshownTotals and
        ' AnyUnshown, by contrast, are reset at each group.
        SizedTotal = 0.0F
        UnsizedTotal = 0.0F
        BorderDrawn = False

        ' Both early exits clear the grid down to its header row. With automated sizing, only
        ' OptimizeLevel 0 stops the report and CostLevel is not checked; without sizing, CostLevel
        ' 0 stops it.
        If IsAutomatedSizingUsedAny() Then
            If OptimizationData.OptimizeLevel = 0 Then 'No sizing at all
                With FORMOutput.GRD_CostReport
                    .Clear()
                    .Rows = 1
                    .Col = 1
                End With
                Exit Sub
            End If
        ElseIf CostSettings.CostLevel = 0 Then 'No Costing at all
            With FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With
            Exit Sub
        End If

        ' Pipe rows come first, in PipeIndexFromRow order. A pipe's loss row reuses the pipe's
        ' ShowInOutput and OptimizeFlag tests because it is drawn from the same PipeObj entry.
        For i = 1 To MaxPipeIndex 'Loop through all pipes in display order
            PipeIdx = PipeIndexFromRow(i)

            NumRows = NumRows + 1
            RowType(NumRows) = objtypesEnum.objtypePipe
            RowObjIndex(NumRows) = PipeIdx
            If PipeObj(PipeIdx).ShowInOutput <> 0 Then
                RowShown(NumRows) = True
            Else
                RowShown(NumRows) = False
            End If
            ' With ShowOptOnly, a pipe whose OptimizeFlag is below 3 is hidden. Its costs still
            ' reach the report through its group's unshown row.
            If PipeObj(PipeIdx).OptimizeFlag < 3 And RowShown(NumRows) And ShowOptOnly Then
                'don't show unselected items
                RowShown(NumRows) = False
            End If

            ' Grouping places each loss row directly after its pipe so the row loop can fold it
            ' into the pipe group. Without grouping, loss rows are added after all junctions
            ' instead.
            If GroupPipeCosts = True Then
                If AddnlLossExist(PipeIdx) Then
                    NumRows = NumRows + 1
                    RowType(NumRows) = objtypesEnum.objtypeAddLoss
                    RowObjIndex(NumRows) = PipeIdx
                    If PipeObj(PipeIdx).ShowInOutput <> 0 Then
                        RowShown(NumRows) = True
                    Else
                        RowShown(NumRows) = False
                    End If
                    If PipeObj(PipeIdx).OptimizeFlag < 3 And RowShown(NumRows) And ShowOptOnly Then
                        'don't show unselected items
                        RowShown(NumRows) = False
                    End If
                End If
            End If
        Next i

        ' Fills NumJctTypes and DispFmt with the junction types, in the order their groups will
        ' appear.
        Call FillJctTypeArray(NumJctTypes, DispName, DispFmt, True, True, True)

        For iType = 1 To NumJctTypes
            ' Types with no junctions in the model are skipped, so no empty subtotal group is
            ' created for them.
            If NumberOfComponentTypes(DispFmt(iType)) > 0 Then 'The junction type must exist in the model

                ' The whole junction list is scanned once per type. Junctions therefore end up
                ' grouped by type and, within a type, in JctIndexFromRow order.
                For i = 1 To MaxJctIndex 'Loop through all junctions in display order
                    JctIdx = JctIndexFromRow(i)
                    If JctObj(JctIdx).JctType = DispFmt(iType) Then 'If this junction is of this type then add a row for it
                        NumRows = NumRows + 1
                        ' The junction type code is stored negated to keep junction rows apart
                        ' from the pipe and loss codes. For example, code 7 is stored as -7 and
                        ' Math.Abs gives 7 back when labels are built.
                        RowType(NumRows) = -DispFmt(iType)
                        RowObjIndex(NumRows) = JctIdx

                        If JctObj(JctIdx).ShowInOutput <> 0 Then
                            RowShown(NumRows) = True
                        Else
                            RowShown(NumRows) = False
                        End If
                        ' Junctions use JctOptimizationLevel where pipes use OptimizeFlag, with
                        ' the same threshold of 3.
                        If JctObj(JctIdx).JctOptimizationLevel < 3 And RowShown(NumRows) And ShowOptOnly Then
                            'don't show unselected items
                            RowShown(NumRows) = False
                        End If
                    End If
                Next i
            End If
        Next iType

        ' Loss rows for all pipes are appended here, after the junctions and in pipe display
        ' order, so they form one loss group of their own.
        If GroupPipeCosts = False Then
            For i = 1 To MaxPipeIndex
                PipeIdx = PipeIndexFromRow(i)
                If AddnlLossExist(PipeIdx) Then
                    NumRows = NumRows + 1
                    RowType(NumRows) = objtypesEnum.objtypeAddLoss
                    RowObjIndex(NumRows) = PipeIdx
                    If PipeObj(PipeIdx).ShowInOutput <> 0 Then
                        RowShown(NumRows) = True
                    Else
                        RowShown(NumRows) = False
                    End If
                    If PipeObj(PipeIdx).OptimizeFlag < 3 And RowShown(NumRows) And ShowOptOnly Then
                        'don't show unselected items
                        RowShown(NumRows) = False
                    End If
                End If
            Next i
        End If

        ' Nothing was planned, so the grid is cleared as in the early exits.
        If NumRows = 0 Then
            'Clear out grid data and exit
            With FORMOutput.GRD_CostReport
                .Clear()
                .Rows = 1
                .Col = 1
            End With

            Exit Sub
        End If

        ' The cost category decides later whether raw totals are converted with
        ' Convert_From_USDollars (monetary) or ConvertEngCostValue (engineering).
        If IsAutomatedSizingUsedAny() Then
            CostCategory = OptimizationData.ObjectiveCategory
        Else
            CostCategory = CostSettings.CostDataType
        End If

        ' CostTypes is the 1-based list of cost types passed to CalcAllCosts. It is scanned again
        ' later for types that lack a report column.
        If IsAutomatedSizingUsedAny() Then
            'Create array with all cost types to be considered.
            Select Case OptimizationData.ObjectiveCategory
                Case optobjCategoryEnum.optobjCatMonetary

                    ' Monetary sizing always considers four types. The loop sets entries 1 to 3 to
                    ' enum values 1, 2 and 3, and entry 4 is the operation type, so the operation
                    ' cost comes last.
                    NumTypes = 4
                    ReDim CostTypes(NumTypes)
                    For i = 1 To NumTypes - 1
                        CostTypes(i) = CType((1 + i - 1), optobjCostTypeEnum)
                    Next
                    CostTypes(NumTypes) = optobjCostTypeEnum.optobjCostTypeOperation
                    'Note put Operating Cost At End So Operating Cost Falls At End Of Row In Report

                Case optobjCategoryEnum.optobjCatEngineering
                    ' Engineering sizing uses only the first objective cost type. CostTypes(1) is
                    ' then used for every engineering unit conversion below.
                    NumTypes = 1
                    ReDim CostTypes(NumTypes)
                    CostTypes(NumTypes) = OptimizationData.ObjectiveCostType(1)
            End Select
        Else
            'Create array with all cost types to be considered.
            Select Case CostSettings.CostDataType
                Case optobjCategoryEnum.optobjCatMonetary

                    ' Without sizing, the cost types come straight from CostSettings in their
                    ' stored order.
                    NumTypes = CostSettings.NumCostTypes
                    ReDim CostTypes(NumTypes)
                    For i = 1 To NumTypes
                        CostTypes(i) = CostSettings.CostType(i)
                    Next

                Case optobjCategoryEnum.optobjCatEngineering
                    NumTypes = 1
                    ReDim CostTypes(NumTypes)
                    CostTypes(NumTypes) = CostSettings.CostType(1)
            End Select
        End If

        'Calculate all costs
        Call CalcAllCosts(NumTypes, CostTypes, TotalCost, True, True, True)

        'Initialize the report column arrays
        NumParams = OutputData.NumCostReportParamsUsed

        ' All column arrays are 1-based over the selected report parameters. NumParams may grow by
        ' one later when a total column has to be appended.
        ReDim ParamIDs(NumParams)
        ReDim ParamCostType(NumParams)
        ReDim CellText(NumParams)
        ReDim ParamInSizing(NumParams)
        ReDim ParamUnits(NumParams)

        'We always use the current custom cost units for now
        CostUnits = CostSettings.UserCostUnits
        ' If the stored custom units no longer exist, default report units are set and re-read, so
        ' every column uses units that exist.
        If UnitsExist(CostUnits) = False Then
            'This can happen after a reset
            SetUserCostReportUnits() 'Set default units for report
            CostUnits = CostSettings.UserCostUnits
        End If

        For i = 1 To NumParams
            ParamIDs(i) = OutputData.DisplayOrderCostReport(i).ParamID
            ParamUnits(i) = CostUnits
            ' Records in the shared OutputData which report column each parameter occupies.
            ' Parameter i is drawn in grid column i + FirstDataCol - 1.
            OutputData.DisplayOrderCostReport(i).GridColumn = i

            ' Only columns for a single cost type get a nonzero ParamCostType. The type, name,
            ' non-recurring, recurring and total columns fall to Case Else and get 0.
            Select Case ParamIDs(i)
                Case OutputParamsEnum.param_COST_MATERIAL
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeMaterial
                Case OutputParamsEnum.param_COST_INSTALLATION
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeInstallation
                Case OutputParamsEnum.param_COST_MAINTENANCE
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeMaintenance
                Case OutputParamsEnum.param_COST_OPERATION
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeOperation
                Case OutputParamsEnum.param_COST_FLOW_VOLUME
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeFlowVolume
                Case OutputParamsEnum.param_COST_INNER_SURFACE_AREA
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypeInnerSurface
                Case OutputParamsEnum.param_COST_PIPE_WEIGHT
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypePipeWeight
                Case OutputParamsEnum.param_COST_PIPE_WITH_FLUID_WEIGHT
                    ParamCostType(i) = optobjCostTypeEnum.optobjCostTypePipeFluidWeight
                Case Else
                    ParamCostType(i) = 0
            End Select

            ' A column counts as in the sizing only while automated sizing is used and its cost
            ' type is one of the NumObjectiveCostTypes objective types.
            If ParamCostType(i) = 0 Then
                ParamInSizing(i) = False
            Else
                If IsAutomatedSizingUsedAny() Then
                    ParamInSizing(i) = False
                    For n = 1 To OptimizationData.NumObjectiveCostTypes
                        If ParamCostType(i) = OptimizationData.ObjectiveCostType(n) Then
                            ParamInSizing(i) = True
                            Exit For
                        End If
                    Next n
                Else
                    ParamInSizing(i) = False
                End If
            End If
        Next i

        ' Sized once NumParams is known; index 0 exists but no column uses it.
        ReDim SubTotals(NumParams)
        ReDim UnshownTotals(NumParams)
        ReDim GrandTotals(NumParams)
        ReDim SizedByCol(NumParams)
        ReDim UnsizedByCol(NumParams)

        'Grid formatting and setup
        Grid = FORMOutput.GRD_CostReport
        With Grid
            ' Spill merging lets long labels in the label column spill into empty neighbouring
            ' cells.
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
            .OutlineCol = 0
            .Visible = False      'don't show grid until update complete

            .Clear()

            .InitRENVEVIAGrid(FORMOutput.Name, True)

            ' Only header row 0 remains, so the first appended report row becomes row 1.
            .Rows = 1

            ' In subtotals-only mode no item rows or marker column exist, so labels go in column 0
            ' and data starts at column 1. Otherwise column 0 holds the in-sizing marker, column 1
            ' the label, and data starts at column 2. For example, 5 parameters then give 5 + 2 =
            ' 7 columns.
            If ShowSubTotalsOnly = True Then
                RowPrefix = ""
                FirstDataCol = 1
            Else
                RowPrefix = vbTab
                FirstDataCol = 2
            End If

            .Cols = NumParams + FirstDataCol

        End With

        If ShowTotals Then
            'Add row for the total of all shown costs
            Grid.AddItem("")

            ' This first appended row is row 1 and receives the grand totals after the loop. Rows
            ' inserted later at row 1 push it down.
            Grid.InitCellDataStructForRow(Grid.Rows - 1)

            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total of All Shown Costs") ' Output paramater name
            Grid.TextMatrix(Grid.Rows - 1, FirstDataCol - 1) = RowText
            CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, Grid.Rows - 1, FirstDataCol - 1)
        End If

        ' These arrays span the whole report, so they are cleared once here, while SubTotals and
        ' UnshownTotals are cleared at each new group.
        For i = 0 To NumParams
            GrandTotals(i) = 0.0F
            SizedByCol(i) = 0.0F
            UnsizedByCol(i) = 0.0F
        Next

        LastRowType = -9999

        ' Single pass over the planned rows. At each change of group, the previous group's unshown
        ' row and subtotal are finished before the new subtotal row is appended. A subtotal row
        ' therefore always sits above the items it totals.
        For iRow = 1 To NumRows 'loop thru rows
            NewGroup = False
            ' With GroupPipeCosts, a loss row after a pipe does not open a group. Because
            ' LastRowType stays the pipe type, the next pipe row matches it as well, so P1, P1
            ' losses and P2 all fall into one pipe group.
            If GroupPipeCosts = True Then
                If LastRowType = -9999 Then
                    NewGroup = True
                ElseIf LastRowType <> RowType(iRow) Then
                    If LastRowType = objtypesEnum.objtypePipe Then
                        If RowType(iRow) = objtypesEnum.objtypeAddLoss Then
                            NewGroup = False 'losses are grouped with their pipes
                        Else
                            NewGroup = True
                        End If
                    Else
                        NewGroup = True
                    End If
                Else
                    NewGroup = False
                End If
            Else
                ' Without grouping, any change in row type starts a group. Comparing against the
                ' -9999 start value also makes the first row start one.
                If LastRowType <> RowType(iRow) Then
                    NewGroup = True
                End If
            End If

            If NewGroup Then
                ' Closes the previous group; this is skipped for the first group because none is
                ' open yet.
                If LastRowType <> -9999 And ShowTotals = True Then

                    ' A group's hidden items get one combined unshown row. Its amounts are also
                    ' added into SubTotals, so the subtotal covers hidden and shown items alike.
                    If AnyUnshown Then
                        If LastRowType = objtypesEnum.objtypePipe Then
                            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown Pipe(s)") ' Output paramater name
                        ElseIf LastRowType = objtypesEnum.objtypeAddLoss Then
                            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown Losses") ' Output paramater name
                        Else
                            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(Math.Abs(LastRowType))) & "(s)"
                        End If

                        RowTotal = 0.0F
                        For i = 1 To NumParams
                            ' Text-only columns get an empty cell so the tab-separated cells stay
                            ' aligned with their columns.
                            If CostReportOutputParams(OutputData.DisplayOrderCostReport(i).ParamID).TextOnlyOutput Then
                                RowText = RowText & vbTab
                            Else
                                RowText = RowText & vbTab & FormatCostValue(UnshownTotals(i), UnitStyle, -1, ItemsFormat) 'number has already been converted to display units
                                SubTotals(i) = SubTotals(i) + UnshownTotals(i)
                                RowTotal = RowTotal + UnshownTotals(i)
                            End If
                        Next

                        ' The unshown row is dropped when its total is zero and DontShowZero is
                        ' set, and always in subtotals-only mode. Its amounts stay in SubTotals
                        ' either way.
                        If (RowTotal > 0.0F Or Not DontShowZero) And Not ShowSubTotalsOnly Then
                            Grid.AddItem(RowPrefix & RowText)
                            Grid.InitCellDataStructForRow(Grid.Rows - 1)
                        End If
                    End If

                    ' The subtotal row was appended when the group opened, and its cells are
                    ' filled now that the group's sums are complete. RowTotal only decides whether
                    ' the row is kept.
                    RowTotal = 0.0F
                    For i = 1 To NumParams
                        If Not CostReportOutputParams(OutputData.DisplayOrderCostReport(i).ParamID).TextOnlyOutput Then
                            Grid.TextMatrix(SubtotalRow, i + FirstDataCol - 1) = FormatCostValue(SubTotals(i), UnitStyle, -1, SubtotalFormat) 'add subtotals
                            RowTotal = RowTotal + SubTotals(i)
                        End If
                    Next

                    ' If the subtotal sums to zero while DontShowZero is set, the row is removed
                    ' and nothing is added to GrandTotals. SubtotalRow is reassigned before it is
                    ' used again.
                    If RowTotal > 0.0F Or Not DontShowZero Then
                        'Give the subtotal row the bold format
                        CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, SubtotalRow, 0, SubtotalRow, Grid.Cols - 1)

                        'Set the Alignment of the label column
                        CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, SubtotalRow, FirstDataCol - 1)

                        ' Outside subtotals-only mode, each kept subtotal row gets a top and a
                        ' bottom border. In subtotals-only mode only the first kept one gets a top
                        ' border, and none get a bottom border.
                        If ShowSubTotalsOnly = False Or BorderDrawn = False Then
                            Grid.Select(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1)
                            Grid.DrawTopBorder(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1, 2)
                            If ShowSubTotalsOnly = False Then
                                Grid.DrawBottomBorder(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1, 1)
                            End If
                            BorderDrawn = True
                        End If

                        'Add subtotals to totals
                        For i = 1 To NumParams
                            GrandTotals(i) = GrandTotals(i) + SubTotals(i)
                        Next
                    Else
                        Grid.RemoveItem(SubtotalRow)
                    End If

                End If

                ' Opens the new group by appending its labelled subtotal row. Junction groups are
                ' labelled with the translated type name followed by the translated word for
                ' subtotal.
                If ShowTotals Then
                    If RowType(iRow) = objtypesEnum.objtypePipe Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Pipe Subtotal") ' Output paramater name
                    ElseIf RowType(iRow) = objtypesEnum.objtypeAddLoss Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Fitting Loss Subtotal") ' Output paramater name
                    Else
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(Math.Abs(RowType(iRow)))) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Subtotal")
                    End If
                    Grid.AddItem("")

                    Grid.InitCellDataStructForRow(Grid.Rows - 1)

                    'The subtotals are filled into this row when the group ends
                    SubtotalRow = Grid.Rows - 1
                    Grid.TextMatrix(SubtotalRow, FirstDataCol - 1) = RowText

                    'Set the Alignment of the label column
                    CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, SubtotalRow, FirstDataCol - 1)
                End If

                ' Updated only here, so a loss row folded into a pipe group leaves it as the pipe
                ' type.
                LastRowType = RowType(iRow)

                'Initialize subtotals
                For i = 0 To NumParams
                    SubTotals(i) = 0.0F
                    UnshownTotals(i) = 0.0F
                Next

                ' A fresh group starts with no hidden items, so no unshown row is made unless one
                ' of its rows is hidden.
                AnyUnshown = False

            End If

            ' Pipe and loss rows read the same PipeObj entry. CostObjType, which carries the row
            ' type, is the only argument to GetObjCostValue that differs between the two.
            If RowType(iRow) = objtypesEnum.objtypePipe Or RowType(iRow) = objtypesEnum.objtypeAddLoss Then
                'Pipe has been found

                If RowType(iRow) = objtypesEnum.objtypePipe Then
                    'Create cell with name
                    RowText = "P" & ToSTR(PipeObj(RowObjIndex(iRow)).Number)
                ElseIf RowType(iRow) = objtypesEnum.objtypeAddLoss Then
                    ' Loss rows carry the pipe number plus a translated suffix, such as P12
                    ' followed by the Losses label in parentheses.
                    RowText = "P" & ToSTR(PipeObj(RowObjIndex(iRow)).Number) & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses") & ")"
                End If
                ' Text columns set CostValue to 0, so only cost columns add to RowTotal.
                RowTotal = 0.0F
                CostObjType = CType(RowType(iRow), objtypesEnum)
                ' Both a pipe row and its loss row count as sized when the pipe's OptimizeFlag is
                ' 3 or more.
                If PipeObj(RowObjIndex(iRow)).OptimizeFlag >= 3 Then
                    IsSized = True 'Pipe is in the sizing
                Else
                    IsSized = False 'Pipe is not in the sizing
                End If

                For i = 1 To NumParams
                    Select Case ParamIDs(i)
                        Case OutputParamsEnum.param_COST_ITEM_TYPE
                            CostValue = 0.0F
                            If RowType(iRow) = objtypesEnum.objtypePipe Then
                                CellText(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipe") ' Output paramater name
                            ElseIf RowType(iRow) = objtypesEnum.objtypeAddLoss Then
                                CellText(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Fitting")
                            End If

                        Case OutputParamsEnum.param_COST_ITEM_NAME
                            CostValue = 0.0F
                            CellText(i) = PipeObj(RowObjIndex(iRow)).Name

                        ' Single-type columns are looked up raw and then multiplied into the
                        ' column units. A raw 150 with a factor of 2 shows as 300, while CostValue
                        ' stays 150.
                        Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, OutputParamsEnum.param_COST_MAINTENANCE

                            CostValue = GetObjCostValue(0, objtypesEnum.objtypePipe, RowObjIndex(iRow), ParamCostType(i), CostObjType)
                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * CostValue
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)

                        ' Adds only the material and installation columns present in the report;
                        ' with Material 100 and no Installation column, the cell shows 100.
                        ' CostValue is then set to the raw sum so that RowTotal and the sizing
                        ' splits see it.
                        Case OutputParamsEnum.param_COST_NON_RECURRING

                            SumCost = 0.0F 'sum the material and installation costs
                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypePipe, RowObjIndex(iRow), ParamCostType(n), CostObjType)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next

                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        ' Pipe and loss rows always show 0 in the operation column and add nothing
                        ' to it.
                        Case OutputParamsEnum.param_COST_OPERATION
                            CostValue = 0.0F

                            DisplayCost = 0.0F
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)

                        ' For pipe rows only the maintenance column feeds the recurring sum.
                        Case OutputParamsEnum.param_COST_RECURRING

                            SumCost = 0.0F
                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MAINTENANCE
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypePipe, RowObjIndex(iRow), ParamCostType(n), CostObjType)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next
                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        ' Adds the material, installation and maintenance columns that appear in
                        ' the report.
                        Case OutputParamsEnum.param_COST_TOTAL_CAPITAL

                            SumCost = 0.0F
                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, OutputParamsEnum.param_COST_MAINTENANCE
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypePipe, RowObjIndex(iRow), ParamCostType(n), CostObjType)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next
                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        ' Engineering quantity columns use ConvertEngCostValue with the column's
                        ' own cost type instead of the monetary factor.
                        Case OutputParamsEnum.param_COST_FLOW_VOLUME, OutputParamsEnum.param_COST_INNER_SURFACE_AREA, _
                             OutputParamsEnum.param_COST_PIPE_WEIGHT, OutputParamsEnum.param_COST_PIPE_WITH_FLUID_WEIGHT

                            CostValue = GetObjCostValue(0, objtypesEnum.objtypePipe, RowObjIndex(iRow), ParamCostType(i), CostObjType)
                            DisplayCost = ConvertEngCostValue(ParamCostType(i), CostValue, ParamUnits(i))
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)

                    End Select
                    ' Shown rows extend the row text and the group subtotal, while hidden rows
                    ' only add to UnshownTotals. Both use DisplayCost, so subtotals are kept in
                    ' display units.
                    If RowShown(iRow) = True Then
                        'add cost to subtotal
                        SubTotals(i) = SubTotals(i) + DisplayCost
                        RowText = RowText & vbTab & CellText(i)
                        RowTotal = RowTotal + CostValue
                    Else
                        AnyUnshown = True
                        UnshownTotals(i) = UnshownTotals(i) + DisplayCost
                    End If
                    ' Splits use raw CostValue, and only single-type columns feed SizedTotal and
                    ' UnsizedTotal, so a sum column is not counted twice. Material 100,
                    ' Installation 50 and a non-recurring 150 add 150, not 300. Sum columns always
                    ' go to UnsizedByCol here.
                    If IsSized And ParamInSizing(i) Then
                        SizedByCol(i) = SizedByCol(i) + CostValue
                        If ParamCostType(i) > 0 Then
                            SizedTotal = SizedTotal + CostValue
                        End If
                    Else
                        UnsizedByCol(i) = UnsizedByCol(i) + CostValue
                        If ParamCostType(i) > 0 Then
                            UnsizedTotal = UnsizedTotal + CostValue
                        End If
                    End If
                Next

            Else
                'junction found
                RowText = "J" & ToSTR(JctObj(RowObjIndex(iRow)).Number)

                ' Junction rows repeat the pipe logic with JctObj and JctOptimizationLevel.
                ' GetObjCostValue always receives objtypePipe as its last argument here.
                RowTotal = 0.0F
                If JctObj(RowObjIndex(iRow)).JctOptimizationLevel >= 3 Then
                    IsSized = True
                Else
                    IsSized = False
                End If

                For i = 1 To NumParams
                    Select Case ParamIDs(i)
                        Case OutputParamsEnum.param_COST_ITEM_TYPE
                            CostValue = 0.0F
                            CellText(i) = LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(Math.Abs(RowType(iRow)))) 'Output paramater
                        Case OutputParamsEnum.param_COST_ITEM_NAME
                            CostValue = 0.0F
                            CellText(i) = JctObj(RowObjIndex(iRow)).Name

                        ' Unlike pipes, junctions look up their operation cost, so it also enters
                        ' the recurring and total sums below.
                        Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, _
                             OutputParamsEnum.param_COST_MAINTENANCE, OutputParamsEnum.param_COST_OPERATION
                            CostValue = GetObjCostValue(0, objtypesEnum.objtypeJct, RowObjIndex(iRow), ParamCostType(i), objtypesEnum.objtypePipe)
                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * CostValue
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)

                        Case OutputParamsEnum.param_COST_NON_RECURRING
                            SumCost = 0.0F

                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypeJct, RowObjIndex(iRow), ParamCostType(n), objtypesEnum.objtypePipe)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next

                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        Case OutputParamsEnum.param_COST_RECURRING
                            SumCost = 0.0F

                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MAINTENANCE, OutputParamsEnum.param_COST_OPERATION
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypeJct, RowObjIndex(iRow), ParamCostType(n), objtypesEnum.objtypePipe)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next

                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        Case OutputParamsEnum.param_COST_TOTAL_CAPITAL
                            SumCost = 0.0F

                            For n = 1 To NumParams
                                Select Case ParamIDs(n)
                                    Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, _
                                         OutputParamsEnum.param_COST_MAINTENANCE, OutputParamsEnum.param_COST_OPERATION
                                        CostValue = GetObjCostValue(0, objtypesEnum.objtypeJct, RowObjIndex(iRow), ParamCostType(n), objtypesEnum.objtypePipe)
                                    Case Else
                                        CostValue = 0.0F
                                End Select
                                SumCost = SumCost + CostValue
                            Next

                            DisplayCost = Convert_From_USDollars(ParamUnits(i)) * SumCost
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                            CostValue = SumCost

                        ' Junctions show 0 for the engineering quantity columns.
                        Case OutputParamsEnum.param_COST_FLOW_VOLUME, OutputParamsEnum.param_COST_INNER_SURFACE_AREA, _
                             OutputParamsEnum.param_COST_PIPE_WEIGHT, OutputParamsEnum.param_COST_PIPE_WITH_FLUID_WEIGHT
                            CostValue = 0.0F
                            DisplayCost = 0.0F
                            CellText(i) = FormatCostValue(DisplayCost, UnitStyle, -1, ItemsFormat)
                    End Select

                    If RowShown(iRow) = True Then
                        'add cost to subtotal
                        SubTotals(i) = SubTotals(i) + DisplayCost
                        RowText = RowText & vbTab & CellText(i)
                        RowTotal = RowTotal + CostValue
                    Else
                        AnyUnshown = True
                        UnshownTotals(i) = UnshownTotals(i) + DisplayCost
                    End If
                    If IsSized And ParamInSizing(i) Then
                        SizedByCol(i) = SizedByCol(i) + CostValue
                        If ParamCostType(i) > 0 Then
                            SizedTotal = SizedTotal + CostValue
                        End If
                    Else
                        UnsizedByCol(i) = UnsizedByCol(i) + CostValue
                        If ParamCostType(i) > 0 Then
                            UnsizedTotal = UnsizedTotal + CostValue
                        End If
                    End If
                Next
            End If

            ' An item row is added only when it is shown, not in subtotals-only mode, and, with
            ' DontShowZero, only when its raw total is above zero. Its costs went into the
            ' subtotal either way.
            If RowShown(iRow) And ShowSubTotalsOnly = False Then

                If RowTotal > 0.0F Or Not DontShowZero Then

                    ' In-sizing items get an 'o' in column 0 instead of the empty cell RowPrefix
                    ' gives, so both forms put the label in column 1.
                    If IsSized And ShowSubTotalsOnly = False Then
                        'Items in the sizing are marked in the first column
                        Grid.AddItem("o" & vbTab & RowText)
                    Else
                        Grid.AddItem(RowPrefix & RowText)
                    End If
                    Grid.InitCellDataStructForRow(Grid.Rows - 1) 'initialize row

                    ' Highlighting colours only the in-sizing columns, and only on rows that are
                    ' in the sizing.
                    If IsSized And HighlightOpt Then
                        For i = 1 To NumParams
                            If ParamInSizing(i) Then
                                CommonControls.SetGridCellColor(FORMOutput.GRD_CostReport, System.Drawing.Color.LightGreen, Grid.Rows - 1, i + FirstDataCol - 1)
                            End If
                        Next
                    End If
                End If
            End If
        Next

        ' Closes the last group in the same way as at a group change, since no later row triggers
        ' it.
        If AnyUnshown And ShowTotals Then
            'add unshown row
            If LastRowType = objtypesEnum.objtypePipe Then

                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Pipes")
            ElseIf LastRowType = objtypesEnum.objtypeAddLoss Then

                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Losses")
            Else

                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupJCT_TYPE, JunctionTypeText(Math.Abs(LastRowType))) & "(s)"
            End If
            RowTotal = 0.0F

            For i = 1 To NumParams
                If CostReportOutputParams(OutputData.DisplayOrderCostReport(i).ParamID).TextOnlyOutput Then
                    RowText = RowText & vbTab

                Else
                    RowText = RowText & vbTab & FormatCostValue(UnshownTotals(i), UnitStyle, -1, ItemsFormat) 'number has already been converted to display units
                    SubTotals(i) = SubTotals(i) + UnshownTotals(i)
                    RowTotal = RowTotal + UnshownTotals(i)
                End If
            Next

            If (RowTotal > 0.0F Or Not DontShowZero) And ShowSubTotalsOnly = False Then

                Grid.AddItem(RowPrefix & RowText)

                Grid.InitCellDataStructForRow(Grid.Rows - 1)
            End If
        End If

        ' Fills the last group's subtotal row, which would otherwise stay empty.
        If ShowTotals Then
            RowTotal = 0.0F
            For i = 1 To NumParams
                If Not CostReportOutputParams(OutputData.DisplayOrderCostReport(i).ParamID).TextOnlyOutput Then
                    Grid.TextMatrix(SubtotalRow, i + FirstDataCol - 1) = FormatCostValue(SubTotals(i), UnitStyle, -1, SubtotalFormat)
                    RowTotal = RowTotal + SubTotals(i)
                End If

            Next
            If RowTotal > 0.0F Or Not DontShowZero Then
                'Give the subtotal row the bold format
                CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, SubtotalRow, 0, SubtotalRow, Grid.Cols - 1)

                'Set the Alignment of first column
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, SubtotalRow, 0)
                If ShowSubTotalsOnly = False Or BorderDrawn = False Then
                    Grid.Select(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1)
                    Grid.DrawTopBorder(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1, 2)
                    If ShowSubTotalsOnly = False Then
                        Grid.DrawBottomBorder(SubtotalRow, 0, SubtotalRow, Grid.Cols - 1, 1)
                    End If
                    BorderDrawn = True
                End If
                Grid.Select(0, 0, 0, 0)
                'Add subtotals to totals
                For i = 1 To NumParams
                    GrandTotals(i) = GrandTotals(i) + SubTotals(i)
                Next
            Else
                'remove the subtotal row that has no data because the displayed items do not have costs
                Grid.RemoveItem(SubtotalRow)
            End If

        End If

        ' Row 1 is still the grand-total row here because nothing has been inserted above it yet.
        If ShowTotals Then
            For n = 1 To NumParams
                If Not CostReportOutputParams(OutputData.DisplayOrderCostReport(n).ParamID).TextOnlyOutput Then
                    Grid.TextMatrix(1, n + FirstDataCol - 1) = FormatCostValue(GrandTotals(n), UnitStyle, -1, SubtotalFormat)
                End If
            Next
            'Set the row formatting
            CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, 1, 0, 1, Grid.Cols - 1)
            CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 1, 1)
            If Grid.Cols > 2 Then
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, 1, 2)
            End If

            Grid.Select(0, 0, 0, 0)
            ' With sizing, the in-sizing and not-in-sizing rows are inserted at rows 2 and 3,
            ' under the grand total and above the first group.
            If IsAutomatedSizingUsedAny() Then
                Grid.AddGridRowAt("", 2)
                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items In Sizing") ' Output paramater name
                Grid.TextMatrix(2, FirstDataCol - 1) = RowText
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, 2, FirstDataCol - 1)

                Grid.AddGridRowAt("", 3)
                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items Not In Sizing") ' Output paramater name
                Grid.TextMatrix(3, FirstDataCol - 1) = RowText
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, 3, FirstDataCol - 1)
            End If
        End If

        ' Rebuilds the sizing splits for sum columns from their components, since in the loop all
        ' of a sum column went to UnsizedByCol. Material at 80 sized / 20 unsized and Installation
        ' at 30 / 0 give a non-recurring column of 110 / 20.
        For n = 1 To NumParams
            'Sum columns are built from the columns of the costs they contain
            If Not CostReportOutputParams(OutputData.DisplayOrderCostReport(n).ParamID).TextOnlyOutput Then

                If ParamIDs(n) = OutputParamsEnum.param_COST_NON_RECURRING Then

                    SizedByCol(n) = 0.0F
                    UnsizedByCol(n) = 0.0F

                    For i = 1 To NumParams
                        Select Case ParamIDs(i)
                            Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION
                                SizedByCol(n) = SizedByCol(n) + SizedByCol(i)
                                UnsizedByCol(n) = UnsizedByCol(n) + UnsizedByCol(i)
                        End Select
                    Next
                ElseIf ParamIDs(n) = OutputParamsEnum.param_COST_RECURRING Then
                    SizedByCol(n) = 0.0F
                    UnsizedByCol(n) = 0.0F
                    For i = 1 To NumParams
                        Select Case ParamIDs(i)
                            ' This range takes every enum value from maintenance to operation, so
                            ' it depends on the order of those members in OutputParamsEnum.
                            Case OutputParamsEnum.param_COST_MAINTENANCE To OutputParamsEnum.param_COST_OPERATION
                                SizedByCol(n) = SizedByCol(n) + SizedByCol(i)
                                UnsizedByCol(n) = UnsizedByCol(n) + UnsizedByCol(i)
                        End Select
                    Next
                ElseIf ParamIDs(n) = OutputParamsEnum.param_COST_TOTAL_CAPITAL Then
                    SizedByCol(n) = 0.0F
                    UnsizedByCol(n) = 0.0F
                    For i = 1 To NumParams
                        Select Case ParamIDs(i)
                            Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, _
                                 OutputParamsEnum.param_COST_MAINTENANCE To OutputParamsEnum.param_COST_OPERATION
                                SizedByCol(n) = SizedByCol(n) + SizedByCol(i)
                                UnsizedByCol(n) = UnsizedByCol(n) + UnsizedByCol(i)
                        End Select
                    Next
                End If
                ' Rows 2 and 3 are filled before any row is inserted at row 1. The later
                ' insertions move them down together with the grand-total row.
                If IsAutomatedSizingUsedAny() Then
                    If ShowTotals Then
                        If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                            CostValue = Convert_From_USDollars(ParamUnits(n)) * SizedByCol(n)
                        ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                            CostValue = ConvertEngCostValue(CostTypes(1), SizedByCol(n), ParamUnits(n))
                        End If
                        Grid.TextMatrix(2, n + FirstDataCol - 1) = FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat)

                        If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                            CostValue = Convert_From_USDollars(ParamUnits(n)) * UnsizedByCol(n)
                        ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                            CostValue = ConvertEngCostValue(CostTypes(1), UnsizedByCol(n), ParamUnits(n))
                        End If
                        Grid.TextMatrix(3, n + FirstDataCol - 1) = FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat)
                    End If
                End If
            End If
        Next

        If IsAutomatedSizingUsedAny() Then
            If ShowTotals Then

                'bold these rows
                CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, 2, 0, 3, Grid.Cols - 1)

                'set the Alignment of first column
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 2, FirstDataCol - 1)
                CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 3, FirstDataCol - 1)

                Grid.Select(0, 0, 0, 0)
            End If
        End If

        OtherSizedTotal = 0.0F
        OtherUnsizedTotal = 0.0F

        ' Cost types with no column of their own are summed straight from the objects, so the
        ' model totals still include them. If Operation is in CostTypes but not in the report, all
        ' operation cost ends up here.
        For n = 1 To NumTypes

            Found = False
            For i = 1 To NumParams
                If CostTypes(n) = ParamCostType(i) Then
                    Found = True
                    Exit For
                End If
            Next

            If Found = False Then
                'Summation of costs which have no column of their own in the report
                If IsAutomatedSizingUsedAny() Then

                    ' A type counts as sized only if it is an objective type, and then only for
                    ' objects that are in the sizing.
                    IsSized = False
                    For i = 1 To OptimizationData.NumObjectiveCostTypes
                        If CostTypes(n) = OptimizationData.ObjectiveCostType(i) Then
                            IsSized = True
                            Exit For
                        End If
                    Next i

                    ' Each pipe adds both its pipe cost and its loss cost for the type. Every pipe
                    ' and junction is read, whether shown or not.
                    For i = 1 To MaxPipeIndex
                        PipeIdx = PipeIndexFromRow(i)
                        CostValue = PipeObj(PipeIdx).GetCostForType(CostTypes(n), objtypesEnum.objtypePipe)
                        CostValue = CostValue + PipeObj(PipeIdx).GetCostForType(CostTypes(n), objtypesEnum.objtypeAddLoss)
                        If IsSized And PipeObj(PipeIdx).OptimizeFlag >= 3 Then
                            OtherSizedTotal = OtherSizedTotal + CostValue
                        Else
                            OtherUnsizedTotal = OtherUnsizedTotal + CostValue
                        End If
                    Next

                    For i = 1 To MaxJctIndex
                        JctIdx = JctIndexFromRow(i)
                        CostValue = JctObj(JctIdx).GetCostForType(CostTypes(n))
                        If IsSized And JctObj(JctIdx).JctOptimizationLevel >= 3 Then
                            OtherSizedTotal = OtherSizedTotal + CostValue
                        Else
                            OtherUnsizedTotal = OtherUnsizedTotal + CostValue
                        End If
                    Next
                Else

                    ' Without sizing, everything goes to the unsized total.
                    For i = 1 To MaxPipeIndex
                        PipeIdx = PipeIndexFromRow(i)
                        CostValue = PipeObj(PipeIdx).GetCostForType(CostTypes(n), objtypesEnum.objtypePipe)
                        CostValue = CostValue + PipeObj(PipeIdx).GetCostForType(CostTypes(n), objtypesEnum.objtypeAddLoss)
                        OtherUnsizedTotal = OtherUnsizedTotal + CostValue
                    Next

                    For i = 1 To MaxJctIndex
                        JctIdx = JctIndexFromRow(i)
                        CostValue = JctObj(JctIdx).GetCostForType(CostTypes(n))
                        OtherUnsizedTotal = OtherUnsizedTotal + CostValue
                    Next
                End If
            End If
        Next

        'Find or create the total cost column for printing of unshown or in sizing totals
        TotalCol = -1
        ' Monetary reports put these totals in the TOTAL column. If none was selected, a column is
        ' appended at the right and NumParams grows by one so the header loop titles it.
        If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
            'See if the total cost column is selected
            For i = 1 To NumParams
                If ParamIDs(i) = OutputParamsEnum.param_COST_TOTAL_CAPITAL Then
                    TotalCol = i
                    Exit For
                End If
            Next i
            If TotalCol = -1 Then
                'Need to add a total cost column
                Grid.Cols = Grid.Cols + 1
                NumParams = NumParams + 1
                TotalCol = NumParams
                ' Extends the arrays that the header loop and the unit conversions below read for
                ' the new column.
                ReDim Preserve ParamIDs(NumParams)
                ReDim Preserve ParamCostType(NumParams)
                ReDim Preserve ParamUnits(NumParams)
                ParamIDs(NumParams) = OutputParamsEnum.param_COST_TOTAL_CAPITAL
                ParamCostType(NumParams) = 0
                ParamUnits(NumParams) = CostUnits
            End If
        ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
            ' Engineering reports look for a column whose ID equals CostTypes(1). If none matches,
            ' TotalCol stays -1 and the unshown-item rows below are skipped.
            For i = 1 To NumParams
                If ParamIDs(i) = CostTypes(1) Then
                    TotalCol = i
                    Exit For
                End If
            Next
        End If

        'Put the totals of costs without their own column in the report
        If OtherUnsizedTotal > 0.0F And TotalCol > 0 And ShowTotals Then
            'This row items "Unshown"
            Grid.AddGridRowAt("", 1) 'insert row

            ' The row wording depends on whether sizing is used. Only the TotalCol cell gets a
            ' value, converted from the raw total.
            If IsAutomatedSizingUsedAny() Then
                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items Not In Sizing")
            Else
                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items")
            End If
            Grid.TextMatrix(1, FirstDataCol - 1) = RowText
            If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                CostValue = Convert_From_USDollars(ParamUnits(TotalCol)) * OtherUnsizedTotal
            ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                CostValue = ConvertEngCostValue(CostTypes(1), OtherUnsizedTotal, ParamUnits(TotalCol))
            End If
            Grid.TextMatrix(1, TotalCol + FirstDataCol - 1) = FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat)

            'bold these rows
            CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, 1, 0, 1, Grid.Cols - 1)

            'set the Alignment of first column
            CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 1, FirstDataCol - 1)
            Grid.Select(0, 0, 0, 0)
        End If
        ' Inserted at row 1 after the unsized row, so it ends up above it.
        If OtherSizedTotal > 0.0F And TotalCol > 0 And ShowTotals Then

            'This row items "Unshown"
            Grid.AddGridRowAt("", 1) 'insert row

            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Unshown") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Items In Sizing")
            Grid.TextMatrix(1, FirstDataCol - 1) = RowText
            If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                CostValue = Convert_From_USDollars(ParamUnits(TotalCol)) * OtherSizedTotal
            ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                CostValue = ConvertEngCostValue(CostTypes(1), OtherSizedTotal, ParamUnits(TotalCol))
            End If
            Grid.TextMatrix(1, TotalCol + FirstDataCol - 1) = FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat)

            'bold these rows
            CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, 1, 0, 1, Grid.Cols - 1)

            'set the Alignment of first column
            CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 1, FirstDataCol - 1)
            Grid.Select(0, 0, 0, 0)
        End If

        ' Inserted last at row 1, so it ends up at the top, followed by unshown in sizing, unshown
        ' not in sizing, total of shown costs, then the sizing rows and groups. Sized 100, unsized
        ' 40, other sized 10 and other unsized 5 give a raw 155 before conversion.
        If CostCategory = optobjCategoryEnum.optobjCatMonetary And ShowTotals Then
            'Make a row with the total of all costs
            Grid.AddGridRowAt("", 1) 'insert row

            RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL OF ALL MODEL COSTS") ' Output paramater name
            Grid.TextMatrix(1, FirstDataCol - 1) = RowText
            CostValue = SizedTotal + UnsizedTotal + OtherSizedTotal + OtherUnsizedTotal 'CostValue total
            If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                CostValue = Convert_From_USDollars(ParamUnits(TotalCol)) * CostValue
            ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                CostValue = ConvertEngCostValue(CostTypes(1), CostValue, ParamUnits(TotalCol))
            End If

            Grid.TextMatrix(1, TotalCol + FirstDataCol - 1) = FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat)

            ' The bottom border sets the all-model total apart from the rows below.
            Grid.DrawBottomBorder(1, 0, 1, Grid.Cols - 1, 2)

            'bold these rows
            CommonControls.SetGridCellBold(FORMOutput.GRD_CostReport, True, 1, 0, 1, Grid.Cols - 1)

            'set the Alignment of first column
            CommonControls.SetGridCellAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, 1, FirstDataCol - 1)
            Grid.Select(0, 0, 0, 0)
        End If

        Grid = Nothing

        'Add all heading names into the grid column headers for the report columns
        Grid = FORMOutput.GRD_CostReport

        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.CenterBottom, 0, 1, TextAlignEnum.CenterCenter)
        ' The label column header states the units for every cost column: the custom unit name,
        ' followed by the unit style in parentheses when one is set.
        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Table Units") & ":" & vbCrLf & GetCustomDisplayUnit(CostUnits)
        If UnitStyle <> unitstyleEnum.unitstyle_NONE Then RowText = RowText & " (" & GetUnitStyleText(UnitStyle) & ")"

        Grid.TextMatrix(0, FirstDataCol - 1) = RowText
        CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)
        For i = 1 To NumParams

            Select Case ParamIDs(i)

                Case OutputParamsEnum.param_COST_ITEM_TYPE

                    Grid.TextMatrix(0, i + FirstDataCol - 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Type")
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)

                Case OutputParamsEnum.param_COST_ITEM_NAME

                    Grid.TextMatrix(0, i + FirstDataCol - 1) = LanguageObj.GetLangString(LangGroupEnum.langgroupGENERAL, "Name")
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.LeftBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)

                Case OutputParamsEnum.param_COST_MATERIAL, OutputParamsEnum.param_COST_INSTALLATION, _
                     OutputParamsEnum.param_COST_MAINTENANCE, OutputParamsEnum.param_COST_OPERATION, _
                     OutputParamsEnum.param_COST_FLOW_VOLUME, OutputParamsEnum.param_COST_INNER_SURFACE_AREA, _
                     OutputParamsEnum.param_COST_PIPE_WEIGHT, OutputParamsEnum.param_COST_PIPE_WITH_FLUID_WEIGHT
                    ' Unwrapped headers look up the name by cost type ID. Wrapped headers split
                    ' the name in two, translate the first part and put the second part on a new
                    ' line.
                    If OutputData.WrapHeaders = 0 Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeNameFromID(ParamCostType(i), False))
                    Else
                        Call SplitTextInTwo(GetObjectiveCostTypeName(ParamCostType(i), False), HeaderPart1, HeaderPart2)
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, HeaderPart1)
                        If Not (String.IsNullOrEmpty(HeaderPart2)) Then
                            RowText = RowText & vbCrLf & HeaderPart2
                        End If

                    End If

                    Grid.TextMatrix(0, i + FirstDataCol - 1) = RowText
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)

                Case OutputParamsEnum.param_COST_NON_RECURRING

                    If OutputData.WrapHeaders = 0 Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Non-Recurring") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total")

                    Else
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Non-Recurring") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total")
                    End If
                    Grid.TextMatrix(0, i + FirstDataCol - 1) = RowText
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)

                Case OutputParamsEnum.param_COST_RECURRING
                    If OutputData.WrapHeaders = 0 Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Recurring") & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total")
                    Else
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Recurring") & vbCrLf & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Sub Total")
                    End If
                    Grid.TextMatrix(0, i + FirstDataCol - 1) = RowText
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)

                Case OutputParamsEnum.param_COST_TOTAL_CAPITAL
                    If OutputData.WrapHeaders = 0 Then
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL") ' Output paramater name
                    Else
                        RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "TOTAL") ' Output paramater name
                    End If
                    Grid.TextMatrix(0, i + FirstDataCol - 1) = RowText
                    CommonControls.SetGridColAlignment(FORMOutput.GRD_CostReport, TextAlignEnum.RightBottom, i + FirstDataCol - 1, 1, TextAlignEnum.CenterCenter)
            End Select
        Next i

        ' When the marker and label columns are present, column 0 is kept fixed.
        If FirstDataCol = 2 Then
            Grid.FixedCols = 1
            'Let user columns be sized according to data
            Call CommonControls.SizeGridGeneric(FORMOutput.GRD_CostReport, 10, 0, False, False)
        Else
            Grid.FixedCols = 0
        End If

        ' When the first data column is the type or name, it is widened to at least 102 after
        ' auto-sizing.
        If ParamIDs(1) = OutputParamsEnum.param_COST_ITEM_TYPE Or ParamIDs(1) = OutputParamsEnum.param_COST_ITEM_NAME Then
            Grid.MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
            Call CommonControls.SizeGridGeneric(FORMOutput.GRD_CostReport, 10, 0, False, False)
            If Grid.ColWidth(1) < 102 Then Grid.ColWidth(1) = 102
        Else
            Call CommonControls.SizeGridGeneric(FORMOutput.GRD_CostReport, 10, 0, False, False)
        End If

        ' Column 1 is then set to the widest bold text it holds, measured with TextRenderer. The
        ' Int32.MinValue start and the > 0 test keep the earlier width when nothing measurable is
        ' found.
        If Grid.Rows > 1 Then
            Dim GridFont As Font = FORMOutput.GRD_CostReport.Font
            Dim BoldFont As New Font(GridFont.FontFamily, GridFont.Size, System.Drawing.FontStyle.Bold)
            'Fit the first data column to its widest entry in bold
            Dim MaxWidth As Int32 = Int32.MinValue
            For iGridRow As Integer = 1 To Grid.Rows - 1
                Dim TextSize As Size = System.Windows.Forms.TextRenderer.MeasureText(Grid.TextMatrix(iGridRow, 1), BoldFont)
                Dim TextWidth As Int32 = TextSize.Width
                If TextWidth > MaxWidth Then
                    MaxWidth = TextWidth
                End If
            Next
            BoldFont.Dispose()
            If MaxWidth > 0 Then
                Grid.ColWidth(1) = MaxWidth
            End If
        End If

        ' Row and Col of -1 leave no cell selected, and TopRow and LeftCol scroll the view back to
        ' the start.
        Grid.Row = -1
        Grid.Col = -1
        Grid.TopRow = 1
        Grid.LeftCol = 1

        Grid = Nothing


        'Add report summaries to output form.

        With FORMOutput.LST_GeneralOutput
            ' A blank line separates these summary lines from earlier list output.
            .Items.Add("")

            If IsAutomatedSizingUsedAny() Then

                RowText = CostUnits
                If UnitStyle <> unitstyleEnum.unitstyle_NONE Then RowText = RowText & " (" & GetUnitStyleText(UnitStyle) & ")"

                If OptimizationData.OptimizeLevel >= 4 Then
                    'Let user know if initial design was feasible or not
                    If InitialObjectiveFeasible Then
                        ' Shown only at OptimizeLevel 4 and above. The initial objective value
                        ' that follows is formatted as stored, without the UnitFactor used below.
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Initial design was feasible") & ".")
                    Else
                        .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Initial design was infeasible") & ".")
                    End If
                    CostValue = CSingle(CStr(InitialObjectiveValue), False, False)
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total Cost Of Items In Sizing") & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Initial Design") & ") = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)

                End If

                ' UnitFactor converts one raw unit, so each raw total needs a single
                ' multiplication; a factor of 2 turns raw 155 into 310.
                If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                    UnitFactor = Convert_From_USDollars(CostUnits)
                ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                    UnitFactor = ConvertEngCostValue(CostTypes(1), 1.0F, CostUnits)
                End If

                ' The continuous objective line appears only for OptimizeLevel 5 with a Method
                ' other than 5, scaled by ObjScaleFactor and UnitFactor.
                If OptimizationData.OptimizeLevel = 5 And Not (OptimizationData.Method = 5) Then
                    CostValue = CSng(UnitFactor * ContinuousObjective * OptimizationData.ObjScaleFactor)
                    .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total Cost Of Items In Sizing") & " (" & LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Continuous") & ") = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)
                End If

                ' The sized and not-sized lines each combine column totals with other-type totals,
                ' so together they add up to the all-model total below.
                CostValue = OtherSizedTotal + SizedTotal
                CostValue = UnitFactor * CostValue

                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total Cost Of Items In Sizing") & " = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)

                CostValue = OtherUnsizedTotal + UnsizedTotal
                CostValue = UnitFactor * CostValue

                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total Cost Of Items Not In Sizing") & " = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)

                CostValue = SizedTotal + UnsizedTotal + OtherSizedTotal + OtherUnsizedTotal
                CostValue = UnitFactor * CostValue
                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total of All Model Costs") & " = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)

            Else

                ' Without sizing, only the overall total is listed.
                RowText = CostUnits
                If UnitStyle <> unitstyleEnum.unitstyle_NONE Then RowText = RowText & " (" & GetUnitStyleText(UnitStyle) & ")"

                If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
                    UnitFactor = Convert_From_USDollars(CostUnits)
                ElseIf CostCategory = optobjCategoryEnum.optobjCatEngineering Then
                    UnitFactor = ConvertEngCostValue(CostTypes(1), 1.0F, CostUnits)
                End If

                CostValue = SizedTotal + UnsizedTotal + OtherSizedTotal + OtherUnsizedTotal
                CostValue = UnitFactor * CostValue

                .Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "Total of All Model Costs") & " = " & FormatCostValue(CostValue, UnitStyle, -1, SubtotalFormat) & "  " & RowText)

            End If
        End With

        'Show group cost assignments when costs are monetary
        If CostCategory = optobjCategoryEnum.optobjCatMonetary Then
            ' Set before the loop so the blank line is added once, before the first group that has
            ' a junction-set cost. Nothing is added when no group has one.
            NewGroup = True 'this will allow a blank row before the first group name gets displayed
            For i = 1 To WkspGroups.NumGroups
                With WkspGroups.Group(i)
                    If .NumCostTypeJctIndex > 0 Then
                        If NewGroup Then
                            FORMOutput.LST_GeneralOutput.Items.Add("")
                            NewGroup = False
                        End If

                        ' Entry n of CostTypeJctIndex is paired with CostTypes(n) for the cost
                        ' type name, and a value of 0 means no junction set that cost.
                        For n = 1 To .NumCostTypeJctIndex
                            If .CostTypeJctIndex(n) > 0 Then
                                ' The message key carries placeholders. The group name, the
                                ' translated cost type name and the junction's number and name are
                                ' passed to GetLangString as extra arguments.
                                RowText = LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, "The group 'xxxx' cost for yyyy was set by junction zzzz", .GroupName, LanguageObj.GetLangString(LangGroupEnum.langgroupCOST_INFO, GetObjectiveCostTypeName(CostTypes(n), False)), JctObj(.CostTypeJctIndex(n)).NumberAndName(True, 2, False))
                                FORMOutput.LST_GeneralOutput.Items.Add(RowText)
                            End If
                        Next
                    End If
                End With
            Next i
        End If

    End Sub

End Module
