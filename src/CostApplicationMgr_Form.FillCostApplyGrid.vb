' Builds the cost application grid GRD_CostApply as an outline tree of rows, with one section per
' pipe, junction or common size group, chosen by the form fields mvarFormObjType and
' mvarFormObjIndex. For each object it reads the selected cost libraries, cost multipliers,
' maximum cost groups and service values from PipeObj, JctObj or PipeSizeRange, and writes them as
' labelled rows. Each row gets a RowData value from BuildRowID that carries the group, the object
' index, the category, an item value and a letter tag. Cells also get an integer from
' SetGridCellDataInteger, so other grid routines of the form can tell which setting a row edits.
' The library lists mvarPipeCostDBs, mvarJctCostDBs and mvarEnergyCostDBs and their counts are
' read while rows are built, so each section calls LoadCostDBs for its lists before adding any
' library rows.
Option Strict Off
Option Explicit On

Imports AFTCom.Numbers
Imports AFTCom.UserInput
Imports AFTCom.Windows
Imports AFTCom.Data

Partial Friend Class CostApplicationMgr_Form
    Inherits System.Windows.Forms.Form


#Region "GRID ROUTINES"

#Region "Cost Application Organization Grid Routines"
    ''' <summary>
    ''' Clears GRD_CostApply and refills it from scratch. ObjRow always holds the index of the last
    ''' row added, so every block uses the same sequence: AddItem, InitCellDataStructForRow,
    ''' increment ObjRow, then address that row. Rows nest on outline levels 0 to 4: group header,
    ''' object, category, option row, single library. Pipes are built first and junctions second.
    ''' The common size group section is built only when the form type is objtypePipeRangeSet, which
    ''' neither of the earlier branches tests for.
    ''' </summary>
    Private Sub FillCostApplyGrid()
        ' StartIndex and EndIndex bound the loops over ObjIndex. Every loop starts at 1, so slot 0
        ' of ObjIndex is never read.
        Dim StartIndex As Integer
        Dim EndIndex As Integer
        ' ObjIncr is the index into PipeObj, JctObj or PipeSizeRange for the block being built,
        ' taken from ObjIndex at the current loop position.
        Dim ObjIncr As Integer
        Dim ObjIndex() As Integer
        ' ObjectMax is set by FillPipeArray and FillJctArray. Only the junction loops read it, as
        ' their upper bound.
        Dim ObjectMax As Integer
        ' ObjRow starts at -1 once the grid is emptied, so the first AddItem makes it 0, which
        ' matches .Rows - 1.
        Dim ObjRow As Integer

        Dim index As Integer

        ' Parallel junction group arrays read from index 1 up to JctSubTypeCt. JctSubType holds
        ' the type value or AllJctFlag passed to FillJctArray and BuildRowID, and JctSubTypeText
        ' holds the header label. If no branch below sets the count, it stays at 0 and no junction
        ' rows are built.
        Dim JctSubTypeText(29) As String
        Dim JctSubType(29) As Integer
        Dim JctSubTypeCt As Integer
        Dim i As Integer
        Dim j As Integer

        ' When EXE_Mode is true, any runtime error later in this routine is skipped and execution
        ' continues with the next statement. A failing lookup then leaves a blank or partly filled
        ' row instead of stopping the fill. When EXE_Mode is false, errors go to the caller.
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The caller's cursor is saved and the wait cursor is shown for the whole fill; the saved
        ' cursor is put back at the end.
        Dim SavedCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' Hiding the grid while rows are added keeps it from redrawing after each of the many
        ' AddItem calls; it is made visible again only after all sections are built.
        With GRD_CostApply
            'Hide grid
            .Visible = False
            ' Clear empties the cell contents and Rows = 0 removes every row, so each call builds
            ' the grid anew and never appends to an earlier fill.
            .Clear()
            .Rows = 0
            ObjRow = -1


            'Format grid
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
            ' Column 0 holds headings and outline buttons, column 1 holds option and item labels,
            ' and column 2 holds the values.
            .set_ColWidth(0, 54)
            .set_ColWidth(1, 94)
            .set_ColWidth(2, 267)

            ' Only horizontal grid lines are drawn. The right borders drawn later on label cells
            ' mark the split between columns 1 and 2.
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridFlatHorz

            ' The simple outline bar draws expand and collapse buttons in column 0 for the rows
            ' marked as subtotals below, nesting them by RowOutlineLevel.
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarSimple
            .OutlineCol = 0
            .InitRENVEVIAGrid(Name, False)
        End With

        'Pipe Cost Info

        If (mvarFormObjType = ComponentData.objtypesEnum.objtypeBoth Or mvarFormObjType = ComponentData.objtypesEnum.objtypePipe) And ShowFullCostInfo() Then
            ' The pipe section is built only for pipe or both forms, and only when
            ' ShowFullCostInfo is true. LoadCostDBs fills mvarPipeCostDBs and mvarNumPipeCostDBs,
            ' which the library rows below read.
            LoadCostDBs(ComponentData.objtypesEnum.objtypePipe)

            ' A non-negative mvarFormObjIndex means the form edits one pipe. ObjIndex then holds
            ' just that index in slot 1, and the loop runs once.
            If mvarFormObjIndex >= 0 Then
                StartIndex = 1
                EndIndex = 1
                ReDim ObjIndex(1)
                ObjIndex(1) = mvarFormObjIndex
            Else
                ' Otherwise ObjIndex is sized to MaxPipeIndex and FillPipeArray fills it with pipe
                ' indices; the loop below walks slots 1 through MaxPipeIndex.
                StartIndex = 1
                EndIndex = MaxPipeIndex
                ReDim ObjIndex(MaxPipeIndex)
                FillPipeArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, ObjIndex, ObjectMax, True, -1)
            End If

            With GRD_CostApply
                ' Level 0 header row for all pipes. BuildRowID gets object -1, catNone and item
                ' -9999, the same shape this routine uses for every group heading.
                .AddItem("")
                ' InitCellDataStructForRow is called for each new row right after AddItem and
                ' before any SetGridCellDataInteger call on that row; every row block in this
                ' routine keeps that order.
                .InitCellDataStructForRow(.Rows - 1)
                ObjRow = ObjRow + 1
                .set_TextMatrix(ObjRow, 0, "Pipes")
                .set_RowData(ObjRow, BuildRowID(0, -1, catEnum.catNone, -9999, ""))
                ' Marking the row as a subtotal makes it an outline node, so the rows that follow
                ' can be collapsed under it.
                .set_IsSubtotal(ObjRow, True)
                .set_RowOutlineLevel(ObjRow, 0)
                ' A yellow back color across all columns marks level 0 group headers. Object rows
                ' at level 1 use the Control system color instead.
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.Color.Yellow
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                ' One block of rows per pipe. With N pipe libraries and library choice allowed, a
                ' pipe adds 14 + N rows: its own row, the library category, the All and Selected
                ' option rows, N library rows, the multipliers category with units and four
                ' values, and the service category with units, start and end. For N = 3 that is 17
                ' rows.
                For index = StartIndex To EndIndex
                    ObjIncr = ObjIndex(index)
                    ' RemoveDisconnectedDBs runs before IsAllCostDBsSelected and IsCostDBUsed are
                    ' read, so the option and checkbox states below come from the pipe as it is
                    ' after that call.
                    PipeObj(ObjIncr).RemoveDisconnectedDBs(False)
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1

                    'Component Numbers >0 should already have unique names in pipeobj.name
                    'to use true name throughout the actual model
                    If PipeObj(ObjIncr).Number = 0 Then 'unique naming will be added in actual model system for optimization
                        .set_TextMatrix(ObjRow, 0, "Pipe")
                    Else
                        ' A numbered pipe whose OptimizeFlag is optlevelNone gets the " (not in
                        ' Cost Report)" suffix, but only in the multi-object view. When the form
                        ' edits a single pipe, the plain name is shown.
                        If PipeObj(ObjIncr).OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelNone And mvarFormObjIndex < 0 Then
                            .set_TextMatrix(ObjRow, 0, PipeObj(ObjIncr).NumberAndName(True, 1, True) & " (not in Cost Report)")
                        Else
                            .set_TextMatrix(ObjRow, 0, PipeObj(ObjIncr).NumberAndName(True, 1, True))
                        End If
                    End If

                    ' The object row ID carries the pipe index with catNone, so it identifies the
                    ' pipe without naming a category.
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catNone, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    ' Level 1 places each pipe under the Pipes header in the outline.
                    .set_RowOutlineLevel(ObjRow, 1)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.SystemColors.Control
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                    ' The row is selected across all columns so that DrawTopBorder draws a
                    ' separating line above each pipe block.
                    .Select(ObjRow, 0, ObjRow, .Cols - 1)
                    .DrawTopBorder(ObjRow, 0, ObjRow, .Cols - 1, 1)



                    'Pipe Material Cost Database Entry
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' Level 2 category row for cost libraries. Its text comes from GetCatName, so
                    ' the label matches the catCostDBs category carried in its row ID.
                    .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catCostDBs, False))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catCostDBs, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                    ' isApplyToAll decides which of the two option rows below shows the selected
                    ' image, and whether the per-library rows start collapsed and unchecked.
                    Dim isApplyToAll As Boolean = PipeObj(ObjIncr).IsAllCostDBsSelected()
                    Dim isApplyToAllowed As Boolean = True
                    ' The library choice is replaced by a fixed note when automated sizing is in
                    ' use anywhere and this pipe's OptimizeFlag is 1, or 3 and above. A flag of 0
                    ' or 2 keeps the choice. For example, OptimizeFlag 2 gives the All and
                    ' Selected rows, while OptimizeFlag 3 gives the single note row.
                    If IsAutomatedSizingUsedAny() Then
                        If (PipeObj(ObjIncr).OptimizeFlag > 0) Then
                            If (PipeObj(ObjIncr).OptimizeFlag = 1) Or (PipeObj(ObjIncr).OptimizeFlag >= 3) Then
                                isApplyToAllowed = False
                                ' The note row is not a subtotal and its ID uses catNone, so it
                                ' sits as a plain row under the category. In this case a pipe adds
                                ' 13 rows whatever N is, since no option or library rows are made.
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, "Libraries defined by Common Size Group")
                                .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catNone, -9999, ""))
                            End If
                        End If
                    End If
                    If isApplyToAllowed Then
                        .AddItem("")
                        .InitCellDataStructForRow(.Rows - 1)
                        ObjRow = ObjRow + 1
                        ' The All Connected Libraries row is tagged "A" in its ID and the Selected
                        ' Libraries row "S". Both use catCostDBs with item -9999, so the tag is
                        ' what tells them apart.
                        .set_TextMatrix(ObjRow, 1, "All Connected Libraries")
                        .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catCostDBs, -9999, "A"))
                        .set_IsSubtotal(ObjRow, True)
                        ' Both option rows sit at level 3 under the library category, and the
                        ' library rows below sit one level deeper.
                        .set_RowOutlineLevel(ObjRow, 3)
                        ' The cell integer is paired with the image: -3 with the selected image
                        ' when all libraries apply, -2 with the unselected image otherwise. The
                        ' Selected row below uses -4 and -5 the other way round, so exactly one of
                        ' the two rows shows as chosen.
                        If isApplyToAll Then
                            SetGridCellDataInteger(GRD_CostApply, -3, ObjRow, 1)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                        Else
                            SetGridCellDataInteger(GRD_CostApply, -2, ObjRow, 1)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                        End If
                        ' Left-center picture alignment places the option image at the start of
                        ' the label in column 1.
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                        .AddItem("")
                        .InitCellDataStructForRow(.Rows - 1)
                        ObjRow = ObjRow + 1
                        .set_TextMatrix(ObjRow, 1, "Selected Libraries")
                        .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catCostDBs, -9999, "S"))
                        .set_IsSubtotal(ObjRow, True)
                        .set_RowOutlineLevel(ObjRow, 3)
                        If isApplyToAll Then
                            SetGridCellDataInteger(GRD_CostApply, -4, ObjRow, 1)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                        Else
                            SetGridCellDataInteger(GRD_CostApply, -5, ObjRow, 1)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                        End If
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                        Dim IDRow As Integer = ObjRow
                        ' One level 4 row per loaded pipe library, from 1 to mvarNumPipeCostDBs.
                        ' The library's position i in mvarPipeCostDBs becomes the item value of
                        ' its row ID, so the ID points back into that list. A count of 0 adds no
                        ' library rows.
                        For i = 1 To mvarNumPipeCostDBs
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            ' Two leading spaces indent the library name under the option labels.
                            .set_TextMatrix(ObjRow, 1, "  " & mvarPipeCostDBs(i))
                            .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catCostDBs, i, ""))
                            .set_IsSubtotal(ObjRow, True)
                            ' Level 4 makes the library rows children of the Selected Libraries
                            ' node, which sits at level 3.
                            .set_RowOutlineLevel(ObjRow, 4)
                            ' When all libraries apply, every checkbox is shown unchecked
                            ' regardless of IsCostDBUsed. Only in selected mode does each box
                            ' reflect whether the pipe uses that library.
                            If isApplyToAll Then
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            Else
                                If PipeObj(ObjIncr).IsCostDBUsed(mvarPipeCostDBs(i)) Then
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                Else
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                                End If
                            End If
                            ' Every library cell gets integer -1, the same code used in the
                            ' junction, energy and size group library lists.
                            SetGridCellDataInteger(GRD_CostApply, -1, ObjRow, 1)
                            ' In apply-to-all mode each library row is collapsed, so the list
                            ' starts folded.
                            If isApplyToAll Then
                                .set_IsCollapsed(ObjRow, True)
                            End If
                        Next

                    End If



                    'Pipe Attribute Multipliers
                    .AddItem("")
                    ' Level 2 multipliers category. The rows under it are not subtotals, so they
                    ' fold together with this category row.
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catMultipliers, False))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                    'Multiplier Units
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' The units row is tagged "U". Its value cell in column 2 gets integer 1,
                    ' unlike the multiplier value cells below, which get 2.
                    .set_TextMatrix(ObjRow, 1, "Units")
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, -9999, "U"))
                    ' CostMultUnits is written as the cell text as it stands.
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).CostMultUnits)
                    SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                    ' Selecting only the column 1 cell before DrawRightBorder limits the border to
                    ' the label cell, dividing it from the value.
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Material Multiplier
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' The material, installation and maintenance rows take their labels from
                    ' GetObjectiveCostTypeName and their values from GetCostMult for the matching
                    ' cost type. Their row IDs carry the item values CInteger(1, False),
                    ' CInteger(2, False) and CInteger(3, False) in that order.
                    .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False))
                    'Display Multipler
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, CInteger(1, False), ""))
                    SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                    ' Each value cell in column 2 is aligned left-bottom, the same as the other
                    ' multiplier and service value cells.
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Installation Multiplier
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False))
                    'Display Multipler
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, CInteger(2, False), ""))
                    SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Maintenance Multiplier
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False))
                    'Display Multipler
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, CInteger(3, False), ""))
                    SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Fitting/Loss Multiplier
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' The fittings and losses row has a fixed label, reads GetCostMult(0) and uses
                    ' item 0 in its ID, which sets it apart from the three cost type rows.
                    .set_TextMatrix(ObjRow, 1, "Fittings/Losses")
                    'Display Multipler
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).GetCostMult(0))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catMultipliers, 0, ""))
                    SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Service Info
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' Level 2 service category, built the same way as the other category rows,
                    ' with catService in its ID.
                    .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catService, False))
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catService, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                    'Service Units
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, "Units")
                    ' The service units value gets integer 1, like the multiplier units row; the
                    ' start and end rows below get integer 3.
                    .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).ServiceUnits)
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catService, -9999, "U"))
                    SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Service ROW START
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, "Start")
                    ' A ServiceStart of -9999 or below is shown as an empty cell, so an unset
                    ' start reads as blank. For example, -9999 gives "", while 0 shows 0.
                    If PipeObj(ObjIncr).ServiceStart > -9999 Then
                        .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).ServiceStart)
                    Else
                        .set_TextMatrix(ObjRow, 2, "")
                    End If
                    ' The start row is tagged "S" under catService. The "S" tag also marks
                    ' Selected Libraries rows, but those carry catCostDBs, so the category tells
                    ' them apart.
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catService, -9999, "S"))
                    SetGridCellDataInteger(GRD_CostApply, 3, ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                    'Service ROW END
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, "End")
                    ' ServiceEnd follows the same -9999 blank rule, and its row is tagged "E".
                    If PipeObj(ObjIncr).ServiceEnd > -9999 Then
                        .set_TextMatrix(ObjRow, 2, PipeObj(ObjIncr).ServiceEnd)
                    Else
                        .set_TextMatrix(ObjRow, 2, "")
                    End If
                    .set_RowData(ObjRow, BuildRowID(0, ObjIncr, catEnum.catService, -9999, "E"))
                    SetGridCellDataInteger(GRD_CostApply, 3, ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                    .Select(ObjRow, 1, ObjRow, 1)
                    .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)
                Next index
            End With
        End If

        'Junction Cost Info
        If mvarFormObjType = ComponentData.objtypesEnum.objtypeBoth Or mvarFormObjType = ComponentData.objtypesEnum.objtypeJct Then
            ' Junction libraries are loaded only with full cost info. Energy libraries are loaded
            ' whenever the model has at least one energy component, so energy rows can appear even
            ' when the rest of the junction detail is hidden.
            If ShowFullCostInfo() Then
                'Get Junction CostDBs
                LoadCostDBs(ComponentData.objtypesEnum.objtypeJct)
            End If
            If NumberOfComponentTypes(ComponentType.TYPEEnergy) > 0 Then
                'Get Energy CostDBs
                LoadCostDBs(ComponentData.objtypesEnum.objtypeEnergy)
            End If

            ' For a single junction, its own JctType becomes the one group, labelled by
            ' JunctionTypeText, and ObjIndex slot 1 holds its index.
            If mvarFormObjIndex >= 0 Then
                StartIndex = 1
                EndIndex = 1
                ReDim ObjIndex(1)
                ObjIndex(1) = mvarFormObjIndex
                JctSubTypeCt = 1
                ' The group value is the target junction's type, so the energy and heating checks
                ' later in the block follow that junction.
                JctSubType(1) = JctObj(mvarFormObjIndex).JctType
                JctSubTypeText(1) = JunctionTypeText(JctSubType(1))
            Else
                ' Without full cost info and with no single target, only the energy type group is
                ' built, and mvarJctSortType is forced to by-type. This is a form field, so the
                ' change outlasts this call.
                If Not ShowFullCostInfo() Then
                    JctSubTypeCt = 1
                    JctSubType(1) = ComponentType.TYPEEnergy
                    JctSubTypeText(1) = JunctionTypeText(ComponentType.TYPEEnergy)
                    mvarJctSortType = jctsortEnum.jctsortByType
                Else
                    ' By type, FillJctTypeArray fills the group arrays and the count. By number,
                    ' one group flagged AllJctFlag and labelled "Junctions" holds every junction.
                    ' Any other sort value leaves JctSubTypeCt at 0, so no junction rows are
                    ' built.
                    If mvarJctSortType = jctsortEnum.jctsortByType Then
                        Call FillJctTypeArray(JctSubTypeCt, JctSubTypeText, JctSubType, True, True, False)
                    ElseIf mvarJctSortType = jctsortEnum.jctsortByNumber Then
                        JctSubTypeCt = 1
                        JctSubType(1) = AllJctFlag 'all junctions
                        JctSubTypeText(1) = "Junctions"
                    End If
                End If
            End If

            ' Each group gets one header row plus a block per junction. For a single target, the
            ' bounds are reset to 1 and ObjIndex keeps the index stored above; otherwise ObjIndex
            ' is resized and refilled for each group.
            For j = 1 To JctSubTypeCt
                If mvarFormObjIndex >= 0 Then
                    StartIndex = 1
                    EndIndex = 1
                ElseIf mvarJctSortType = jctsortEnum.jctsortByType Then
                    ' By type, FillJctArray is filtered by this group's type, so each group lists
                    ' only junctions of that type. By number the filter is 0, and every junction
                    ' lands in the one group.
                    ReDim ObjIndex(MaxJctIndex)
                    FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, ObjIndex, ObjectMax, True, -1, JctSubType(j))
                    StartIndex = 1
                    EndIndex = ObjectMax
                ElseIf mvarJctSortType = jctsortEnum.jctsortByNumber Then
                    ReDim ObjIndex(MaxJctIndex)
                    FillJctArray(GlobalDeclarations.ObjSelectEnum.ObjSelectAll, ObjIndex, ObjectMax, True, -1, 0)
                    StartIndex = 1
                    EndIndex = ObjectMax
                End If

                With GRD_CostApply
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 0, JctSubTypeText(j))
                    ' The group header ID carries the group value in the first position, with
                    ' object -1 and catNone.
                    .set_RowData(ObjRow, BuildRowID(JctSubType(j), -1, catEnum.catNone, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 0)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.Color.Yellow
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                    ' With full cost info, a junction that is neither energy nor heating adds 13 +
                    ' M rows for M junction libraries; for M = 2 that is 15. A heating junction
                    ' adds 4 more rows for maximum cost groups. An energy junction adds those 4,
                    ' plus 3 + E rows for E energy libraries, plus one operation multiplier row.
                    For index = StartIndex To EndIndex
                        ObjIncr = ObjIndex(index)
                        ' In by-number mode, the single group's slot is overwritten with each
                        ' junction's own type before use. The energy and heating checks and the
                        ' row IDs of this block therefore follow the junction, not AllJctFlag. The
                        ' group header was written before this point, so it keeps AllJctFlag.
                        If mvarJctSortType = jctsortEnum.jctsortByNumber Then
                            JctSubType(j) = JctObj(ObjIncr).JctType
                        End If

                        ' As for pipes, RemoveDisconnectedDBs runs before any library selection
                        ' state of the junction is read.
                        JctObj(ObjIncr).RemoveDisconnectedDBs(False)
                        .AddItem("")
                        .InitCellDataStructForRow(.Rows - 1)
                        ObjRow = ObjRow + 1

                        ' By type, only the name is shown, since the group header already holds
                        ' the type text. By number, " - " and the type text are appended because
                        ' junctions of all types share one list. The not-in-report suffix here
                        ' tests the junction's SpecificJunctionType.OptimizeFlag.
                        If mvarJctSortType = jctsortEnum.jctsortByType Then

                            'Component Numbers >0 should already have unique names in pipeobj.name
                            'to use true name throughout the actual model
                            If JctObj(ObjIncr).Number = 0 Then 'unique naming will be added in actual model system for optimization
                                .set_TextMatrix(ObjRow, 0, "Junction")
                            Else
                                If JctObj(ObjIncr).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelNone And mvarFormObjIndex < 0 Then
                                    .set_TextMatrix(ObjRow, 0, JctObj(ObjIncr).NumberAndName(True, 1, True) & " (not in Cost Report)")
                                Else
                                    .set_TextMatrix(ObjRow, 0, JctObj(ObjIncr).NumberAndName(True, 1, True))
                                End If
                            End If
                        ElseIf mvarJctSortType = jctsortEnum.jctsortByNumber Then
                            'Component Numbers >0 should already have unique names in pipeobj.name
                            'to use true name throughout the actual model
                            If JctObj(ObjIncr).Number = 0 Then 'unique naming will be added in actual model system for optimization
                                .set_TextMatrix(ObjRow, 0, "Junction")
                            Else
                                If JctObj(ObjIncr).SpecificJunctionType.OptimizeFlag = GlobalDeclarations.optlevelEnum.optlevelNone And mvarFormObjIndex < 0 Then
                                    .set_TextMatrix(ObjRow, 0, JctObj(ObjIncr).NumberAndName(True, 1, True) & " - " & JunctionTypeText(JctObj(ObjIncr).JctType) & " (not in Cost Report)")
                                Else
                                    .set_TextMatrix(ObjRow, 0, JctObj(ObjIncr).NumberAndName(True, 1, True) & " - " & JunctionTypeText(JctObj(ObjIncr).JctType))
                                End If
                            End If
                        End If

                        ' Junction object row IDs carry JctSubType(j), which in by-number mode is
                        ' the junction's own type set above.
                        .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catNone, -9999, ""))
                        .set_IsSubtotal(ObjRow, True)
                        .set_RowOutlineLevel(ObjRow, 1)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.SystemColors.Control
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0, ObjRow, 0) = True
                        .Select(ObjRow, 0, ObjRow, .Cols - 1)
                        .DrawTopBorder(ObjRow, 0, ObjRow, .Cols - 1, 1)

                        ' The junction library block matches the pipe one, but it always offers
                        ' the All and Selected rows with no automated sizing check. It passes
                        ' False to IsAllCostDBsSelected and IsCostDBUsed and lists mvarJctCostDBs.
                        If ShowFullCostInfo() Then
                            'Junction Component Cost Database Entry
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catCostDBs, False))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catCostDBs, -9999, ""))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                            Dim isApplyToAll As Boolean = JctObj(ObjIncr).IsAllCostDBsSelected(False)

                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "All Connected Libraries")
                            ' As in the pipe block, "A" and "S" tags separate the two option rows,
                            ' and the -3/-2 and -4/-5 codes with their images mark which one is
                            ' chosen.
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catCostDBs, -9999, "A"))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 3)
                            If isApplyToAll Then
                                SetGridCellDataInteger(GRD_CostApply, -3, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                            Else
                                SetGridCellDataInteger(GRD_CostApply, -2, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "Selected Libraries")
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catCostDBs, -9999, "S"))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 3)
                            If isApplyToAll Then
                                SetGridCellDataInteger(GRD_CostApply, -4, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                            Else
                                SetGridCellDataInteger(GRD_CostApply, -5, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                            Dim IDRow As Integer = ObjRow

                            ' Component library rows index mvarJctCostDBs by position i, which
                            ' becomes the item value of each row ID; a count of 0 adds no rows.
                            For i = 1 To mvarNumJctCostDBs
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, "  " & mvarJctCostDBs(i))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catCostDBs, i, ""))
                                .set_IsSubtotal(ObjRow, True)
                                .set_RowOutlineLevel(ObjRow, 4)
                                If isApplyToAll Then
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                                Else
                                    If JctObj(ObjIncr).IsCostDBUsed(mvarJctCostDBs(i), False) Then
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                    Else
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                                    End If
                                End If
                                SetGridCellDataInteger(GRD_CostApply, -1, ObjRow, 1)
                                If isApplyToAll Then
                                    .set_IsCollapsed(ObjRow, True)
                                End If
                            Next
                        End If

                        'JCT properties
                        If JctSubType(j) = ComponentType.TYPEEnergy Then

                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catEnergyCostDBs, False))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catEnergyCostDBs, -9999, ""))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                            ' True here selects energy library state, where the component block
                            ' above passes False; IsCostDBUsed below takes the same flag.
                            Dim isApplyToAll As Boolean = JctObj(ObjIncr).IsAllCostDBsSelected(True)

                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "All Connected Libraries")
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catEnergyCostDBs, -9999, "A"))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 3)
                            If isApplyToAll Then
                                SetGridCellDataInteger(GRD_CostApply, -3, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                            Else
                                SetGridCellDataInteger(GRD_CostApply, -2, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "Selected Libraries")
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catEnergyCostDBs, -9999, "S"))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 3)
                            If isApplyToAll Then
                                SetGridCellDataInteger(GRD_CostApply, -4, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                            Else
                                SetGridCellDataInteger(GRD_CostApply, -5, ObjRow, 1)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                            End If
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                            Dim IDRow As Integer = ObjRow

                            ' Energy library rows index mvarEnergyCostDBs by position i, and that
                            ' position is the item value in each row ID.
                            For i = 1 To mvarNumEnergyCostDBs
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, "  " & mvarEnergyCostDBs(i))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catEnergyCostDBs, i, ""))
                                .set_IsSubtotal(ObjRow, True)
                                .set_RowOutlineLevel(ObjRow, 4)
                                If isApplyToAll Then
                                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                                Else
                                    If JctObj(ObjIncr).IsCostDBUsed(mvarEnergyCostDBs(i), True) Then
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                                    Else
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                                    End If
                                End If
                                SetGridCellDataInteger(GRD_CostApply, -1, ObjRow, 1)
                                If isApplyToAll Then
                                    .set_IsCollapsed(ObjRow, True)
                                End If
                            Next

                        End If

                        'JCT multipliers  ' recognize energy cost category is for connected pipes Part 1 of 2
                        If ShowFullCostInfo() Then
                            'Attribute Multipliers
                            .AddItem("")
                            ' Junction multipliers have a units row plus material, installation
                            ' and maintenance rows, with no fittings row, and are shown only with
                            ' full cost info.
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catMultipliers, False))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, -9999, ""))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                            'Multiplier Units
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "Units")
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, -9999, "U"))
                            .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).CostMultUnits)
                            ' As for pipes, the units value cell gets integer 1 and the multiplier
                            ' value cells get 2.
                            SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            'Material Multiplier
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, CInteger(1, False), ""))
                            'Display Multipler
                            .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial))
                            SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            'Installation Multiplier
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False))
                            'Display Multipler
                            .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, CInteger(2, False), ""))
                            SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            'Maintenance Multiplier
                            .AddItem("")
                            ObjRow = ObjRow + 1
                            .InitCellDataStructForRow(.Rows - 1)
                            .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False))
                            'Display Multipler
                            .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, CInteger(3, False), ""))
                            SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            ' Energy junctions get a fourth multiplier row for operation cost,
                            ' with item value CInteger(9, False) in its ID.
                            If JctSubType(j) = ComponentType.TYPEEnergy Then 'recognize energy cost category is for connected energy processes of individual energy components when display cat:energy multipliers
                                'Operation Multiplier
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation, False))
                                'Display Multipler
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetCostMult(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeOperation))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMultipliers, CInteger(9, False), ""))
                                SetGridCellDataInteger(GRD_CostApply, 2, ObjRow, 2)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                                .Select(ObjRow, 1, ObjRow, 1)
                                .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)
                            End If
                        End If

                        'JCT Attribute Multipliers Part 2
                        If ShowFullCostInfo() Then
                            ' Energy and heating junctions with full cost info get a maximum cost
                            ' groups category with three rows, for material, installation and
                            ' maintenance. The item values in these IDs match the multiplier rows,
                            ' but the category is catMaxCostGroups.
                            If JctSubType(j) = ComponentType.TYPEEnergy Or JctSubType(j) = ComponentType.TYPEHeating Then
                                'Max Cost Cost Groups (Ultimate) Multiplier
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catMaxCostGroups, False))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMaxCostGroups, -9999, ""))
                                .set_IsSubtotal(ObjRow, True)
                                .set_RowOutlineLevel(ObjRow, 2)
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial, False))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMaxCostGroups, CInteger(1, False), ""))
                                ' GetMaxCostGroup values go into column 2 as text, one per cost
                                ' type. Their cells get integer 1, as units rows do, and these
                                ' rows get no border or alignment settings.
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaterial))
                                SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation, False))
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeInstallation))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMaxCostGroups, CInteger(2, False), ""))
                                SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                                .AddItem("")
                                .InitCellDataStructForRow(.Rows - 1)
                                ObjRow = ObjRow + 1
                                .set_TextMatrix(ObjRow, 1, GetObjectiveCostTypeName(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance, False))
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).GetMaxCostGroup(GlobalDeclarations.optobjCostTypeEnum.optobjCostTypeMaintenance))
                                .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catMaxCostGroups, CInteger(3, False), ""))
                                SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                            End If
                        End If

                        ' Junction service rows follow the pipe ones: units with integer 1, start
                        ' and end with integer 3, and any value of -9999 or below shown as blank.
                        If ShowFullCostInfo() Then
                            'Service Info
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catService, False))
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catService, -9999, ""))
                            .set_IsSubtotal(ObjRow, True)
                            .set_RowOutlineLevel(ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                            'Service Units
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "Units")
                            .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).ServiceUnits)
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catService, -9999, "U"))
                            SetGridCellDataInteger(GRD_CostApply, 1, ObjRow, 2)
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            'Service ROW START
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "Start")
                            ' An unset junction ServiceStart of -9999 or below leaves the start
                            ' cell empty, as for pipes.
                            If JctObj(ObjIncr).ServiceStart > -9999 Then
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).ServiceStart)
                            Else
                                .set_TextMatrix(ObjRow, 2, "")
                            End If
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catService, -9999, "S"))
                            SetGridCellDataInteger(GRD_CostApply, 3, ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)

                            'Service ROW END
                            .AddItem("")
                            .InitCellDataStructForRow(.Rows - 1)
                            ObjRow = ObjRow + 1
                            .set_TextMatrix(ObjRow, 1, "End")
                            If JctObj(ObjIncr).ServiceEnd > -9999 Then
                                .set_TextMatrix(ObjRow, 2, JctObj(ObjIncr).ServiceEnd)
                            Else
                                .set_TextMatrix(ObjRow, 2, "")
                            End If
                            ' The "E" tag under catService marks the end row, as in the pipe
                            ' block.
                            .set_RowData(ObjRow, BuildRowID(JctSubType(j), ObjIncr, catEnum.catService, -9999, "E"))
                            SetGridCellDataInteger(GRD_CostApply, 3, ObjRow, 2)
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpAlignment, ObjRow, 2) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftBottom
                            .Select(ObjRow, 1, ObjRow, 1)
                            .DrawRightBorder(ObjRow, 1, ObjRow, 1, 1)
                        End If
                    Next index
                End With
            Next j
        End If

        'Show Pipe Range Set Cost Applications (pipe)
        If mvarFormObjType = ComponentData.objtypesEnum.objtypePipeRangeSet Then
            ' Only pipe libraries are loaded, because the size group rows list mvarPipeCostDBs.
            ' The section always shows the single entry at mvarFormObjIndex, which must be a valid
            ' PipeSizeRange index.
            LoadCostDBs(ComponentData.objtypesEnum.objtypePipe)

            StartIndex = 1
            EndIndex = 1
            ReDim ObjIndex(1)
            ObjIndex(1) = mvarFormObjIndex

            With GRD_CostApply
                'RangeSet Cost Info
                .AddItem("")
                .InitCellDataStructForRow(.Rows - 1)
                ObjRow = ObjRow + 1
                .set_TextMatrix(ObjRow, 0, "Common Size Group")
                ' Size group rows put -1 as the group value in every BuildRowID, where pipes use 0
                ' and junctions use a type value.
                .set_RowData(ObjRow, BuildRowID(-1, -1, catEnum.catNone, -9999, ""))
                .set_IsSubtotal(ObjRow, True)
                .set_RowOutlineLevel(ObjRow, 0)
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.Color.Yellow
                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True

                ' The block has the group's name row, the library category, the two option rows
                ' and one row per pipe library, so with the header above it comes to 5 + N rows.
                ' No multiplier or service rows are made. For N = 4 that is 9 rows.
                For index = StartIndex To EndIndex
                    ObjIncr = ObjIndex(index)
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    ' The level 1 row shows the size group's Name, with no number or report
                    ' suffix.
                    .set_TextMatrix(ObjRow, 0, PipeSizeRange(ObjIncr).Name)
                    .set_RowData(ObjRow, BuildRowID(-1, ObjIncr, catEnum.catNone, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 1)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, ObjRow, 0, ObjRow, .Cols - 1) = System.Drawing.SystemColors.Control
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                    .Select(ObjRow, 0, ObjRow, .Cols - 1)
                    .DrawTopBorder(ObjRow, 0, ObjRow, .Cols - 1, 1)

                    'Pipe Material Cost Database Entry
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 0, GetCatName(catEnum.catCostDBs, False))
                    .set_RowData(ObjRow, BuildRowID(-1, ObjIncr, catEnum.catCostDBs, -9999, ""))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 2)
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpFontBold, ObjRow, 0) = True
                    ' Selection state comes from IsRangeSetAllCostDBsSelected and
                    ' IsRangeSetCostDBUsed, called with the size group index, instead of methods
                    ' on a component object.
                    Dim isApplyToAll As Boolean = IsRangeSetAllCostDBsSelected(ObjIncr)

                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, "All Connected Libraries")
                    .set_RowData(ObjRow, BuildRowID(-1, ObjIncr, catEnum.catCostDBs, -9999, "A"))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 3)
                    If isApplyToAll Then
                        SetGridCellDataInteger(GRD_CostApply, -3, ObjRow, 1)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                    Else
                        SetGridCellDataInteger(GRD_CostApply, -2, ObjRow, 1)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                    End If
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                    .AddItem("")
                    .InitCellDataStructForRow(.Rows - 1)
                    ObjRow = ObjRow + 1
                    .set_TextMatrix(ObjRow, 1, "Selected Libraries")
                    .set_RowData(ObjRow, BuildRowID(-1, ObjIncr, catEnum.catCostDBs, -9999, "S"))
                    .set_IsSubtotal(ObjRow, True)
                    .set_RowOutlineLevel(ObjRow, 3)
                    If isApplyToAll Then
                        SetGridCellDataInteger(GRD_CostApply, -4, ObjRow, 1)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptUnSelected.Image
                    Else
                        SetGridCellDataInteger(GRD_CostApply, -5, ObjRow, 1)
                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPicture, ObjRow, 1) = IMG_OptSelected.Image
                    End If
                    .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpPictureAlignment, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                    Dim IDRow As Integer = ObjRow
                    ' Same library list and per-row rules as the pipe block: unchecked and
                    ' collapsed in apply-to-all mode, integer -1, and the size group index in each
                    ' ID.
                    For i = 1 To mvarNumPipeCostDBs
                        .AddItem("")
                        ObjRow = ObjRow + 1
                        .InitCellDataStructForRow(.Rows - 1)
                        .set_TextMatrix(ObjRow, 1, "  " & mvarPipeCostDBs(i))
                        .set_RowData(ObjRow, BuildRowID(-1, ObjIncr, catEnum.catCostDBs, i, ""))
                        .set_IsSubtotal(ObjRow, True)
                        .set_RowOutlineLevel(ObjRow, 4)
                        If isApplyToAll Then
                            .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                        Else
                            If IsRangeSetCostDBUsed(ObjIncr, mvarPipeCostDBs(i)) Then
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked
                            Else
                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, ObjRow, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked
                            End If
                        End If
                        SetGridCellDataInteger(GRD_CostApply, -1, ObjRow, 1)
                        If isApplyToAll Then
                            .set_IsCollapsed(ObjRow, True)
                        End If
                    Next
                Next 'pipe range sets
            End With
        End If

        'Show grid again
        With GRD_CostApply
            ' The grid is shown only after every section has been built.
            .Visible = True
        End With

        ' Restoring the saved cursor, rather than the default one, returns whatever cursor the
        ' caller had set.
        System.Windows.Forms.Cursor.Current = SavedCursor

    End Sub


#End Region

#End Region

End Class
