' Keeps the checkbox, radio-button and text styling of the modify grid and the assignment grid in
' step with each other and with the pipe, junction and candidate-set data.
' SetModifyGridGroupRowFields fills a cost-group row from its child rows and sets its checkboxes.
' SetModifyGridDisableState then walks the modify grid and grays out whichever of a group row or
' its children is not in effect. The two LoadAssign methods write one assignment-grid row's
' cost-database and energy-database checkboxes, then pass the row to a validation check. All of
' them read the shared selectedTab, CostDBs and EnergyDBs state.
Option Compare Text

Imports System.Drawing.Drawing2D

Partial Friend Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shows cells as inactive (italic, ControlDarkDark text) or active (upright, black) from the
    ''' row's current checkbox and radio-button values. The pipes tab, unless OptimizeLevel is 2,
    ''' uses cost-group rules; every other case uses the duration columns.
    ''' </summary>
    Private Sub SetModifyGridDisableState()
        With GRD_DBModify
            ' Starts at row 3, so the first three rows keep whatever styling they already have.
            For i = 3 To .Rows - 1
                ' OptimizeLevel 2 on the pipes tab skips the cost-group logic entirely and falls
                ' through to the duration-column test below.
                If selectedTab = dbObjectTypeEnum.dbPipes And OptimizationData.OptimizeLevel <> 2 Then
                    'for pipes: accomodate columns when in a pipe cost group row
                    If .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(i) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                        'if "All Pipes in Group" is checked, gray out all child rows in group
                        If .GetCellCheck(i, dbGRDModifyGeneralColEnum.colAllPipesInGroup) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' With "All Pipes in Group" checked, the group row's CostMult through
                            ' MFR range stays active and each child row's matching range is
                            ' grayed. This shows that the group value applies to every child.
                            SetGridCellItalic(GRD_DBModify, False, i, dbGRDModifyGeneralColEnum.colCostMult, i, dbGRDModifyGeneralColEnum.colMFR)
                            SetGridTextColor(GRD_DBModify, Color.Black, i, dbGRDModifyGeneralColEnum.colCostMult, i, dbGRDModifyGeneralColEnum.colMFR)

                            ' ApplyEditToChildPipes receives the group row and a callback that
                            ' takes one child row index. The callbacks here only restyle cells and
                            ' return nothing useful.
                            ApplyEditToChildPipes(i, Function(childRow As Integer)
                                                         SetGridCellItalic(GRD_DBModify, True, childRow, dbGRDModifyGeneralColEnum.colCostMult, childRow, dbGRDModifyGeneralColEnum.colMFR)
                                                         SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, childRow, dbGRDModifyGeneralColEnum.colCostMult, childRow, dbGRDModifyGeneralColEnum.colMFR)
                                                     End Function)
                        Else
                            'also enable if child of group AND set to non-conforming
                            SetGridCellItalic(GRD_DBModify, True, i, dbGRDModifyGeneralColEnum.colCostMult, i, dbGRDModifyGeneralColEnum.colMFR)
                            SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, i, dbGRDModifyGeneralColEnum.colCostMult, i, dbGRDModifyGeneralColEnum.colMFR)

                            ' With the group box cleared, the roles swap: the group row's
                            ' multiplier columns are grayed and each child's are shown active.
                            ApplyEditToChildPipes(i, Function(childRow As Integer)
                                                         SetGridCellItalic(GRD_DBModify, False, childRow, dbGRDModifyGeneralColEnum.colCostMult, childRow, dbGRDModifyGeneralColEnum.colMFR)
                                                         SetGridTextColor(GRD_DBModify, Color.Black, childRow, dbGRDModifyGeneralColEnum.colCostMult, childRow, dbGRDModifyGeneralColEnum.colMFR)
                                                     End Function)
                        End If

                        ' The nominal cost-database columns follow the "non-conforming" box on the
                        ' group row and are handled separately from the multiplier columns above.
                        If .GetCellCheck(i, dbGRDModifyGeneralColEnum.colNonConforming) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            ' While non-conforming is checked, the group row's own nominal columns
                            ' are active only when its "use no cost group modifier" radio button
                            ' is not checked.
                            If GetGridRadioButtonState(GRD_DBModify, i, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                                SetGridCellItalic(GRD_DBModify, True, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            Else
                                SetGridCellItalic(GRD_DBModify, False, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                SetGridTextColor(GRD_DBModify, Color.Black, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            End If

                            ' Whenever the group is non-conforming, the children's nominal columns
                            ' are grayed, whatever the group's radio button shows.
                            ApplyEditToChildPipes(i, Function(childRow As Integer)
                                                         SetGridCellItalic(GRD_DBModify, True, childRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, childRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                                         SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, childRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, childRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                                     End Function)
                        Else
                            ' A conforming group grays its own nominal columns and leaves each
                            ' child's nominal columns active.
                            SetGridCellItalic(GRD_DBModify, True, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)

                            ApplyEditToChildPipes(i, Function(childRow As Integer)
                                                         SetGridCellItalic(GRD_DBModify, False, childRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, childRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                                         SetGridTextColor(GRD_DBModify, Color.Black, childRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, childRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                                                     End Function)
                        End If
                    Else
                        'just disable if "Use No Cost Group Modifier=checked" OR "Use No Cost Group Modifier=Not-Set"
                        If GetGridRadioButtonState(GRD_DBModify, i, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Or GetGridRadioButtonState(GRD_DBModify, i, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox Then
                            ' Rows that are not cost-group rows gray their nominal columns when
                            ' the radio button is checked or absent (flexNoCheckbox). Only an
                            ' explicit unchecked state leaves them active.
                            SetGridCellItalic(GRD_DBModify, True, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                        Else
                            SetGridCellItalic(GRD_DBModify, False, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            SetGridTextColor(GRD_DBModify, Color.Black, i, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, i, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                        End If
                    End If
                ElseIf GetGridRadioButtonState(GRD_DBModify, i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurFull)) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then
                    ' The duration columns are found through GetModifyGridObjectColFromGeneralCol,
                    ' so they shift with the selected object type. A checked "full duration" radio
                    ' grays the start-to-end range.
                    SetGridCellItalic(GRD_DBModify, True, i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart), i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd))
                    SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart), i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd))
                Else
                    ' Any other radio state, including no radio at all, shows the start-to-end
                    ' range as active.
                    SetGridCellItalic(GRD_DBModify, False, i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart), i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd))
                    SetGridTextColor(GRD_DBModify, Color.Black, i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart), i, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd))
                End If
            Next i
        End With
    End Sub

    'Purpose: Load checkbox values
    Private Sub LoadAssignGridCDBCheckBoxesByRow(ByVal iObject As Integer, ByVal row As Integer, Optional ByVal update As Boolean = False, Optional ByVal isCandidateSet As Boolean = False)
        ' The individual cost-database checkbox columns sit right after the "selected" column. For
        ' example, if that column is 5 and there are 3 cost databases, the loops below cover
        ' columns 6 to 8.
        Dim allDBsColNumber As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colAllCDBs)
        Dim selectedDBsColNumber As Integer = GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs)

        With GRD_DBAssignments
            ' Pipes can come from a range/candidate set or from PipeObj; every other tab reads
            ' JctObj. isCandidateSet is ignored off the pipes tab.
            If selectedTab = dbObjectTypeEnum.dbPipes Then
                If isCandidateSet Then
                    ' When every database is selected, every per-database box is checked. The
                    ' "all"/"selected" radio pair is left as it was in this branch.
                    If IsRangeSetAllCostDBsSelected(iObject) Then
                        For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                            .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Next
                    Else
                        ' Switches the row's radio pair to "selected" before setting the
                        ' individual boxes.
                        SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, row, allDBsColNumber)
                        SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, row, selectedDBsColNumber)
                        ' With update False, all per-database boxes are cleared first, so only the
                        ' used databases end up checked. With update True, existing checks are
                        ' kept and only more are added.
                        If Not update Then
                            For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                                .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            Next
                        End If
                        For Each costDB In CostDBs
                            If IsRangeSetCostDBUsed(iObject, costDB) Then
                                For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                                    ' Columns are matched by the database name in header row 1.
                                    ' Option Compare Text makes this equality case-insensitive.
                                    If .TextMatrix(1, i) = costDB Then
                                        .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    End If
                                Next
                            End If
                        Next
                    End If
                Else
                    ' Same rules as the candidate-set branch, but the used-database names come
                    ' from the pipe object itself.
                    If PipeObj(iObject).IsAllCostDBsSelected Then
                        For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                            .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        Next
                    Else
                        SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, row, allDBsColNumber)
                        SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, row, selectedDBsColNumber)
                        If Not update Then
                            For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                                .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            Next
                        End If
                        ' CostDBDesc is indexed from 1 to NumCostDBsUsed. A name with no matching
                        ' header leaves every box in the row unchanged.
                        For cx = 1 To PipeObj(iObject).NumCostDBsUsed
                            If PipeObj(iObject).IsCostDBUsed(PipeObj(iObject).CostDBDesc(cx)) Then
                                For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                                    If .TextMatrix(1, i) = PipeObj(iObject).CostDBDesc(cx) Then
                                        .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Else
                ' Junctions follow the same rules as pipes, except that a column is matched by its
                ' position in CostDBs instead of its header text.
                If JctObj(iObject).IsAllCostDBsSelected Then
                    For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                        .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Next
                Else
                    SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, row, allDBsColNumber)
                    SetGridRadioButtonState(GRD_DBAssignments, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, row, selectedDBsColNumber)
                    If Not update Then
                        For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                            .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        Next
                    End If
                    For cx = 1 To JctObj(iObject).NumCostDBsUsed
                        If JctObj(iObject).IsCostDBUsed(JctObj(iObject).CostDBDesc(cx)) Then
                            For i = selectedDBsColNumber + 1 To selectedDBsColNumber + CostDBs.Count
                                ' The offset maps columns to CostDBs entries. With the selected
                                ' column at 5, column 6 gives index 0 and column 8 gives index 2.
                                If CostDBs(i - GetAssignGridObjectColFromGeneralCol(dbGRDAssignGeneralColEnum.colSelectedCDBs) - 1) = JctObj(iObject).CostDBDesc(cx) Then
                                    .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                                End If
                            Next
                        End If
                    Next
                End If
            End If
        End With
        ' Runs after every box in the row has been written, so the check sees the row's final
        ' state for both the update and non-update paths.
        CheckForInvalidCDBSelectionByRow(row)
    End Sub

    'Purpose: Load checkbox values
    Private Sub LoadAssignGridEDBCheckBoxesByRow(ByVal iObject As Integer, ByVal row As Integer, Optional ByVal update As Boolean = False)
        With GRD_DBAssignments
            If Not update Then
                ' Energy-database columns are fixed at 3 plus the cost-database count. For
                ' example, with 4 cost databases and 2 energy databases they are columns 8 and 9.
                ' This method always reads JctObj, whatever the selected tab.
                For i = 3 + CostDBs.Count + 1 To 3 + CostDBs.Count + EnergyDBs.Count
                    .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                Next
            End If
            ' If NumEnergyCostDBsUsed is 0, no box is checked, so a non-update call leaves the row
            ' fully cleared.
            For j = 1 To JctObj(iObject).NumEnergyCostDBsUsed
                For i = 3 + CostDBs.Count + 1 To 3 + CostDBs.Count + EnergyDBs.Count
                    ' "%ALL%" in the first entry checks every energy column, as long as at least
                    ' one entry is counted. Other entries match header-row-1 names
                    ' case-insensitively under Option Compare Text.
                    If JctObj(iObject).EnergyCostDBDesc(1) = "%ALL%" Or JctObj(iObject).EnergyCostDBDesc(j) = .TextMatrix(1, i) Then
                        .SetCellCheck(row, i, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    End If
                Next
            Next
        End With

        ' Validates the row only after all energy checkboxes are final.
        CheckForInvalidEDBSelectionByRow(row)
    End Sub

    ''' <summary>
    ''' Builds a cost-group row on the modify grid from its child pipes. It writes the combined
    ''' range text, sets the group's checkboxes and radio buttons, and restyles the rows below. Row
    ''' groupRow + 1 must exist, because its RowData is read first.
    ''' </summary>
    Private Sub SetModifyGridGroupRowFields(ByVal groupRow As Integer)
        With GRD_DBModify
            ' A group whose next row is marked rowNoPipesInGroup has no children. It gets hatched
            ' cells and no checkboxes or radio buttons instead of computed values.
            If .RowData(groupRow + 1) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then
                ' CheckEnum.None removes the checkbox itself, rather than just unchecking it.
                .SetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colAllPipesInGroup, C1.Win.C1FlexGrid.CheckEnum.None)
                SetGridHatchForeColor(GRD_DBModify, Color.Black, groupRow, dbGRDModifyGeneralColEnum.colCostMult, groupRow, dbGRDModifyGeneralColEnum.colMFR)
                SetGridHatchStyle(GRD_DBModify, HatchStyle.LightDownwardDiagonal, groupRow, dbGRDModifyGeneralColEnum.colCostMult, groupRow, dbGRDModifyGeneralColEnum.colMFR)

                .SetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colNonConforming, C1.Win.C1FlexGrid.CheckEnum.None)
                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier)
                SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colDur_NominalCostDB)
                SetGridHatchForeColor(GRD_DBModify, Color.Black, groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                SetGridHatchStyle(GRD_DBModify, HatchStyle.LightDownwardDiagonal, groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
            Else
                ' Declares a four-element array (indexes 0 to 3) holding one string for each
                ' multiplier column: CostMult, NPipes, MatCost and MFR.
                Dim rangeValues(3) As String
                rangeValues(0) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colCostMult, dbGRDModifyModifierType.modMultipliers)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colCostMult) = rangeValues(0).ToString
                rangeValues(1) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colNPipes, dbGRDModifyModifierType.modMultipliers)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colNPipes) = rangeValues(1).ToString
                rangeValues(2) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colMatCost, dbGRDModifyModifierType.modMultipliers)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colMatCost) = rangeValues(2).ToString
                rangeValues(3) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colMFR, dbGRDModifyModifierType.modMultipliers)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colMFR) = rangeValues(3).ToString

                ' Each of the four strings is tested. If more than one contains " - ", the same
                ' block runs again with the same result.
                For Each val As String In rangeValues
                    If val.Contains(" - ") Then
                        ' A " - " in any string is treated as the children holding differing
                        ' values. The grid is kept expanded, "All Pipes in Group" is unchecked and
                        ' the group row's multiplier columns are grayed. Every row below groupRow,
                        ' to the last row of the grid, gets active multiplier styling.
                        MinimizeModifyGrid = False
                        .SetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colAllPipesInGroup, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, groupRow, dbGRDModifyGeneralColEnum.colCostMult, groupRow, dbGRDModifyGeneralColEnum.colMFR)
                        SetGridCellItalic(GRD_DBModify, True, groupRow, dbGRDModifyGeneralColEnum.colCostMult, groupRow, dbGRDModifyGeneralColEnum.colMFR)

                        'revert all individual pipes back to "non-conforming" width default settings
                        For cx = groupRow + 1 To .Rows - 1
                            SetGridTextColor(GRD_DBModify, Color.Black, cx, dbGRDModifyGeneralColEnum.colCostMult, cx, dbGRDModifyGeneralColEnum.colMFR)
                            SetGridCellItalic(GRD_DBModify, False, cx, dbGRDModifyGeneralColEnum.colCostMult, cx, dbGRDModifyGeneralColEnum.colMFR)
                        Next
                    End If
                Next

                ' ReDim without Preserve replaces the array with two empty elements before the
                ' duration-type strings are stored.
                ReDim rangeValues(1)
                rangeValues(0) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, dbGRDModifyModifierType.modDuration)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB) = rangeValues(0)
                rangeValues(1) = GetRangeStringForModifyGrid(groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB, dbGRDModifyModifierType.modDuration)
                .TextMatrix(groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB) = rangeValues(1)

                For Each val As String In rangeValues
                    If val.Contains(" - ") Then
                        ' Differing nominal cost-database values clear the group's non-conforming
                        ' box and remove both of its radio buttons. Every row below is reset to
                        ' active nominal styling.
                        MinimizeModifyGrid = False
                        .SetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colNonConforming, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                        SetGridTextColor(GRD_DBModify, SystemColors.ControlDarkDark, groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                        SetGridCellItalic(GRD_DBModify, True, groupRow, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, groupRow, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                        SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier)
                        SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colDur_NominalCostDB)

                        'revert all individual pipes back to "non-conforming" width default settings
                        For cx = groupRow + 1 To .Rows - 1
                            SetGridTextColor(GRD_DBModify, Color.Black, cx, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, cx, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                            SetGridCellItalic(GRD_DBModify, False, cx, dbGRDModifyGeneralColEnum.colCost_NominalCostDB, cx, dbGRDModifyGeneralColEnum.colUsed_NominalCostDB)
                        Next
                    End If
                Next

                ' The callback sets checkFlag when any child row has its "All Pipes in Group" box
                ' checked. The lambda captures the local variable, so the result is visible after
                ' ApplyEditToChildPipes returns.
                Dim checkFlag As Boolean = False
                ApplyEditToChildPipes(groupRow, Function(childRow As Integer)
                                                    If .GetCellCheck(childRow, dbGRDModifyGeneralColEnum.colAllPipesInGroup) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                                                        checkFlag = True
                                                    End If
                                                End Function)
                ' Only a non-conforming group with at least one such child gets its radio pair
                ' set, with "no cost group modifier" off and the nominal-duration option on.
                If checkFlag Then
                    If .GetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colNonConforming) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexUnchecked, groupRow, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier)
                        SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked, groupRow, dbGRDModifyGeneralColEnum.colDur_NominalCostDB)
                    End If
                End If

                ' Runs last, so a non-conforming box cleared by the range check above also removes
                ' both radio buttons from the group row.
                If .GetCellCheck(groupRow, dbGRDModifyGeneralColEnum.colNonConforming) <> C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colUseNoCostGroupModifier)
                    SetGridRadioButtonState(GRD_DBModify, C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexNoCheckbox, groupRow, dbGRDModifyGeneralColEnum.colDur_NominalCostDB)
                End If
            End If
        End With
    End Sub

End Class
