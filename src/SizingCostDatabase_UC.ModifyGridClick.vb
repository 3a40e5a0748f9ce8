' Handles clicks on the cost database modify grid. It toggles group-level multiplier and
' service-duration checkboxes for pipe groups and switches objects between full and partial
' service duration. The click position comes from the mouseRow and mouseCol fields rather than
' from the event arguments. After the guards, three independent blocks run in turn: the multiplier
' checkbox in column 1, the duration checkbox in column 6, and the full/partial duration radio
' columns. Each group's last known check state is kept in ApplyAllMultCheckStates and
' ApplyAllDurCheckStates, keyed by the integer cell data in column 0, and changes to the group's
' child rows go through ApplyEditToChildPipes with an Edit delegate. SetModifyGridDisableState
' runs at the end unless an early Exit Sub skips it.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils.Menu
Imports C1.Win
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports System.Diagnostics.Eventing.Reader
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.MenuBand
Imports System.Windows.Forms.LinkLabel
Imports DevExpress.Utils.Extensions
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Behaviors.Common
Imports System.Reflection.Emit
Imports System.Drawing.Imaging
Imports N = Northwoods.Go
Imports Northwoods.Go.Draw
Imports NLinks = Northwoods.Go.Layout
Imports System.Data.OleDb
Imports DevExpress.XtraEditors.Filtering.Templates

Partial Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    Private Sub GRD_DBModify_Click(sender As Object, e As EventArgs) Handles GRD_DBModify.Click
        If OptimizationData.PanelLockStatus(OptimizationPanelsEnum.costDB) = True Then Exit Sub 'The cost database UCs don't apply a global lock with the ELock control but still need to be disabled when the crit sect passes a global lock
        With GRD_DBModify
            ' Clicks on header rows or columns are ignored. mouseRow and mouseCol hold the last
            ' tracked mouse position, so they can point at fixed cells.
            If mouseRow < .FixedRows Or mouseCol < .FixedCols Then Exit Sub
            ' Guards against a tracked position past the last row or column, for example a click
            ' in empty space below the final row, before any RowData or TextMatrix access.
            If mouseRow > .Rows - 1 Or mouseCol > .Cols - 1 Then Exit Sub
            If .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoPipesInGroup Then Exit Sub 'Exit if a blank row is clicked

            ' Only group header rows on the pipes tab have the multiplier checkbox, and it sits in
            ' column 1. Child pipe rows fall through to the later blocks.
            If selectedTab = dbObjectTypeEnum.dbPipes And mouseCol = 1 And (.RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then 'Verify if the multiplier group radio button has been clicked
                ' The array holds the state seen on the previous click. If it still matches the
                ' cell, the click did not toggle the box, so the handler leaves without running
                ' the later blocks or SetModifyGridDisableState.
                If ApplyAllMultCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = .GetCellCheck(mouseRow, 1) Then Exit Sub
                If .GetCellCheck(mouseRow, 1) = CheckEnum.Checked Then 'Multiplier group button was just checked
                    ' The array is updated before the prompt so it matches the visible check. If
                    ' the user declines, the No branch puts both back.
                    ApplyAllMultCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Checked
                    Dim caption As String = "Applying multipliers to the group will clear any multiplier data on the group pipes. Do you want to continue?"
                    Dim theDialogResult As Windows.Forms.DialogResult

                    ' Modal Yes/No warning with Yes as the default button. Only Yes applies the
                    ' group multipliers; any other result goes to the undo branch.
                    theDialogResult = Common_Mod.ShowMessage(caption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                    If theDialogResult = Windows.Forms.DialogResult.Yes Then
                        Dim cELevDataValue As Single
                        ' Option Compare Text makes these comparisons case-insensitive. Percent
                        ' seeds 100, Decimal seeds 1, and any other unit string falls back to 100,
                        ' so each column starts at a multiplier of one in its own units.
                        If MultiplierUnits = "Percent" Then
                            cELevDataValue = 100
                        ElseIf MultiplierUnits = "Decimal" Then
                            cELevDataValue = 1
                        Else
                            cELevDataValue = 100
                        End If
                        ' The loop is inclusive of both ends, so every multiplier column from
                        ' colMultMin through colMultMax receives the seed value.
                        For multColumn As Integer = dbGRDModifyMultRangeCols.colMultMin To dbGRDModifyMultRangeCols.colMultMax
                            .TextMatrix(mouseRow, multColumn) = CStr(cELevDataValue)
                        Next

                        ' Rows without a cost group get the not-in-group color and cost group rows
                        ' get the CSG color, so the group's own values are shaded by group kind.
                        If .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                            CommonControls.SetGridCellColor(GRD_DBModify, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), mouseRow, dbGRDModifyMultRangeCols.colMultMin, mouseRow, dbGRDModifyMultRangeCols.colMultMax)
                        Else
                            CommonControls.SetGridCellColor(GRD_DBModify, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), mouseRow, dbGRDModifyMultRangeCols.colMultMin, mouseRow, dbGRDModifyMultRangeCols.colMultMax)
                        End If
                        ' Black, non-italic text marks these cells as the group's own values, in
                        ' contrast to the gray italic summary style used while the box is
                        ' unchecked.
                        CommonControls.SetGridTextColor(GRD_DBModify, _
                                                        System.Drawing.Color.Black, _
                                                        mouseRow, dbGRDModifyMultRangeCols.colMultMin, _
                                                        mouseRow, _
                                                        dbGRDModifyMultRangeCols.colMultMax)
                        CommonControls.SetGridCellItalic(GRD_DBModify, _
                                                        False, _
                                                        mouseRow, dbGRDModifyMultRangeCols.colMultMin, _
                                                        mouseRow, _
                                                        dbGRDModifyMultRangeCols.colMultMax)
                        ApplyEditToChildPipes(mouseRow, New Edit(AddressOf EditReset)) 'Clear or set all child data to blank or 0 appropriately


                    Else 'user aborted operation and unclicked the checked group radio button, reset control array
                        ApplyAllMultCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Unchecked
                        ' Unchecking the cell as well as the array keeps them equal, so the next
                        ' click on this box is detected as a real toggle by the comparison above.
                        .SetCellCheck(mouseRow, mouseCol, CheckEnum.Unchecked)
                    End If
                Else
                    ' Unchecked branch: the group stops governing its pipes. A collapsed group is
                    ' expanded so its child rows, which now carry their own values, are visible
                    ' again.
                    ApplyAllMultCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Unchecked
                    If .IsCollapsed(mouseRow) Then .IsCollapsed(mouseRow) = False
                    For multColumn As Integer = dbGRDModifyMultRangeCols.colMultMin To dbGRDModifyMultRangeCols.colMultMax
                        ' Each multiplier cell of the group row is replaced by summary text that
                        ' GetRangeStringForModifyGrid builds for that row and column from the
                        ' multiplier data.
                        .TextMatrix(mouseRow, multColumn) = GetRangeStringForModifyGrid(mouseRow, multColumn, dbGRDModifyModifierType.modMultipliers)
                    Next
                    ' The gray italic style marks the group cells as a summary rather than
                    ' directly entered values.
                    CommonControls.SetGridTextColor(GRD_DBModify, _
                                                        System.Drawing.SystemColors.ControlDarkDark, _
                                                        mouseRow, dbGRDModifyMultRangeCols.colMultMin, _
                                                        mouseRow, _
                                                        dbGRDModifyMultRangeCols.colMultMax)
                    CommonControls.SetGridCellItalic(GRD_DBModify, _
                                                        True, _
                                                        mouseRow, dbGRDModifyMultRangeCols.colMultMin, _
                                                        mouseRow, _
                                                        dbGRDModifyMultRangeCols.colMultMax)
                    ' Each child row's multiplier cells are restyled black and non-italic, because
                    ' the children's own values are now the ones in effect.
                    ApplyEditToChildPipes(mouseRow, New Edit(Function(childRow As Integer)
                                                                 CommonControls.SetGridTextColor(GRD_DBModify, System.Drawing.Color.Black, childRow, dbGRDModifyMultRangeCols.colMultMin, childRow, dbGRDModifyMultRangeCols.colMultMax)
                                                                 CommonControls.SetGridCellItalic(GRD_DBModify, False, childRow, dbGRDModifyMultRangeCols.colMultMin, childRow, dbGRDModifyMultRangeCols.colMultMax)
                                                             End Function))
                End If
            End If
            ' Same pattern as the multiplier block, but for the duration checkbox in column 6 of
            ' group header rows on the pipes tab.
            If mouseCol = 6 And selectedTab = dbObjectTypeEnum.dbPipes And (.RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then 'Verify if the duration group radio button has been clicked
                ' No toggle detected, so the handler leaves without reaching the radio-button
                ' block or the disable-state refresh.
                If ApplyAllDurCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = .GetCellCheck(mouseRow, 6) Then Exit Sub
                If .GetCellCheck(mouseRow, 6) = CheckEnum.Checked Then 'Duration group button was just checked
                    ApplyAllDurCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Checked
                    Dim caption As String = "Applying service duration to the group will clear any service duration data on the group pipes. Do you want to continue?"
                    Dim theDialogResult As Windows.Forms.DialogResult
                    theDialogResult = Common_Mod.ShowMessage(caption, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)

                    If theDialogResult = Windows.Forms.DialogResult.Yes Then
                        If .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                            CommonControls.SetGridCellColor(GRD_DBModify, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorNotInGroup), mouseRow, dbGRDModifyDurEndCols.colDurStart, mouseRow, dbGRDModifyDurEndCols.colDurationEndCol)
                        Else
                            CommonControls.SetGridCellColor(GRD_DBModify, ComponentData.SizingPrefs.SizingColors(sizingColorsEnum.sizingColorCSG), mouseRow, dbGRDModifyDurEndCols.colDurStart, mouseRow, dbGRDModifyDurEndCols.colDurationEndCol)
                        End If
                        ' The group's range is set to the full span: start 0 and end
                        ' CostSettings.SystemLife. For example, with a system life of 30 the group
                        ' shows 0 and 30.
                        .TextMatrix(mouseRow, dbGRDModifyDurEndCols.colDurStart) = "0"
                        .TextMatrix(mouseRow, dbGRDModifyDurEndCols.colDurationEndCol) = CostSettings.SystemLife.ToString

                        CommonControls.SetGridTextColor(GRD_DBModify, _
                                                        System.Drawing.Color.Black, _
                                                        mouseRow, dbGRDModifyDurEndCols.colDurStart, _
                                                        mouseRow, _
                                                        dbGRDModifyDurEndCols.colDurationEndCol)
                        CommonControls.SetGridCellItalic(GRD_DBModify, _
                                                        False, _
                                                        mouseRow, dbGRDModifyDurEndCols.colDurStart, _
                                                        mouseRow, _
                                                        dbGRDModifyDurEndCols.colDurationEndCol)
                        ' The existing comment covers the child reset. The radio buttons set next
                        ' then show the group on full duration, with the start radio checked and
                        ' the end radio unchecked.
                        ApplyEditToChildPipes(mouseRow, New Edit(AddressOf EditServRange)) 'Clear or set all child data to blank or 0 appropriately

                        CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, dbGRDModifyDurEndCols.colDurStartRB)
                        CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, dbGRDModifyDurEndCols.colDurEndRB)

                        ' After the group switches to full duration, the duration columns are
                        ' hidden only if every object in the grid now uses full duration.
                        If AllModifyObjectsUsingFullDuration() Then HideModifyDurationCols()
                    Else 'user aborted operation and unclicked the checked group radio button, reset control array
                        ' The user declined, so the array and the cell check both go back to
                        ' unchecked and stay in step.
                        ApplyAllDurCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Unchecked
                        .SetCellCheck(mouseRow, mouseCol, CheckEnum.Unchecked)
                    End If
                Else
                    ApplyAllDurCheckStates(CommonControls.GetGridCellDataInteger(GRD_DBModify, mouseRow, 0)) = CheckEnum.Unchecked
                    If .IsCollapsed(mouseRow) Then .IsCollapsed(mouseRow) = False
                    ' Start and end cells of the group row get summary text from
                    ' GetRangeStringForModifyGrid, because the children's own durations now apply.
                    .TextMatrix(mouseRow, dbGRDModifyDurEndCols.colDurStart) = GetRangeStringForModifyGrid(mouseRow, dbGRDModifyDurEndCols.colDurStart, dbGRDModifyModifierType.modDuration)
                    .TextMatrix(mouseRow, dbGRDModifyDurEndCols.colDurationEndCol) = GetRangeStringForModifyGrid(mouseRow, dbGRDModifyDurEndCols.colDurationEndCol, dbGRDModifyModifierType.modDuration)

                    CommonControls.SetGridTextColor(GRD_DBModify, _
                                                        System.Drawing.SystemColors.ControlDarkDark, _
                                                        mouseRow, dbGRDModifyDurEndCols.colDurStart, _
                                                        mouseRow, _
                                                        dbGRDModifyDurEndCols.colDurationEndCol)
                    CommonControls.SetGridCellItalic(GRD_DBModify, _
                                                        True, _
                                                        mouseRow, dbGRDModifyDurEndCols.colDurStart, _
                                                        mouseRow, _
                                                        dbGRDModifyDurEndCols.colDurationEndCol)
                    ' EditServRangeColorCellReset is applied to each child row once the group no
                    ' longer sets the duration.
                    ApplyEditToChildPipes(mouseRow, New Edit(AddressOf EditServRangeColorCellReset))

                    ' flexNoCheckbox removes both radio buttons from the group row, since a group
                    ' without its duration box checked has no duration mode of its own.
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexNoCheckbox, mouseRow, dbGRDModifyDurEndCols.colDurStartRB)
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexNoCheckbox, mouseRow, dbGRDModifyDurEndCols.colDurEndRB)
                End If
            End If

            ' The full-duration radio column is found through
            ' GetModifyGridObjectColFromGeneralCol, so its index depends on the active tab. The
            ' partial radio is assumed to sit at mouseCol + 1.
            If mouseCol = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurFull) Then  'if checked option button in duration column
                If selectedTab = dbObjectTypeEnum.dbPipes Then
                    If (.RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then
                        ' A group row reacts only when its duration box in column 6 is checked.
                        ' Otherwise the radio click on the group row does nothing.
                        If .GetCellCheck(mouseRow, 6) = CheckEnum.Checked Then
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol + 1)
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart)) = "0"
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol)) = CostSettings.SystemLife.ToString
                            ' Selecting full duration on the group resets it to 0..SystemLife and
                            ' pushes full duration to every child pipe through
                            ' ApplyFullDurationToChildPipe.
                            ApplyEditToChildPipes(mouseRow, New Edit(AddressOf ApplyFullDurationToChildPipe)) 'Clear or set all child data to the group wide full durations
                        Else 'Full duration radio button is for an individual object and is currently unchecked

                        End If
                    Else
                        ' For a child pipe row, the parent group row decides who owns the
                        ' duration. If the parent's duration box is checked, the child's radio
                        ' click is ignored.
                        Dim parentGroupRowIndex As Integer = GetModifyGridParentGroupRowIndexFromChildRowIndex(mouseRow)
                        If .GetCellCheck(parentGroupRowIndex, 6) = CheckEnum.Checked Then 'parent group has duration multiplier set to checked
                        Else 'parent group is unchecked, treat this checkbox as an object
                            ' The child is recorded as full service through UpdateObjectField. Its
                            ' cells are then filled with 0 and SystemLife, and its radios are set
                            ' to full.
                            UpdateObjectField(dbChangeType.dbModifyServiceFull, mouseRow, 0, String.Empty, False, String.Empty, 0)
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart)) = "0"
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol)) = CostSettings.SystemLife.ToString
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol + 1)
                            ' The parent's start and end summaries are recomputed because this
                            ' child's range just changed. Without this the group row would show
                            ' stale values.
                            GRD_DBModify.TextMatrix(parentGroupRowIndex, dbGRDModifyDurEndCols.colDurStart) = GetRangeStringForModifyGrid(parentGroupRowIndex, dbGRDModifyDurEndCols.colDurStart, dbGRDModifyModifierType.modDuration) 'Reset corresponding pipe group box to hide the duration values from the other object
                            GRD_DBModify.TextMatrix(parentGroupRowIndex, dbGRDModifyDurEndCols.colDurationEndCol) = GetRangeStringForModifyGrid(parentGroupRowIndex, dbGRDModifyDurEndCols.colDurationEndCol, dbGRDModifyModifierType.modDuration)

                        End If
                    End If
                Else
                    ' On tabs other than pipes every row is an independent object, so the change
                    ' is recorded and displayed directly for the clicked row.
                    UpdateObjectField(dbChangeType.dbModifyServiceFull, mouseRow, 0, String.Empty, False, String.Empty, 0)
                    GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart)) = "0"
                    GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurEnd)) = CostSettings.SystemLife.ToString()
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol + 1)

                End If
                ' Runs after any full-duration click, whatever the row type, and hides the
                ' duration columns once no object uses a partial range.
                If AllModifyObjectsUsingFullDuration() Then HideModifyDurationCols()

            ElseIf mouseCol = GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurPartial) Then  'if checked option button in range column
                If selectedTab = dbObjectTypeEnum.dbPipes Then
                    If (.RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or .RowData(mouseRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then
                        ' A group row with its duration box checked moves the group to partial.
                        ' The group cells are set to 0..SystemLife as the starting range.
                        If .GetCellCheck(mouseRow, 6) = CheckEnum.Checked Then
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol - 1)
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurStart)) = "0"
                            GRD_DBModify.TextMatrix(mouseRow, GetModifyGridObjectColFromGeneralCol(dbGRDModifyGeneralColEnum.colDurationEndCol)) = CostSettings.SystemLife.ToString
                            ' The lambda records partial service on each child pipe row so the
                            ' children follow the group's choice.
                            ApplyEditToChildPipes(mouseRow, New Edit(Function(childRow As Integer)
                                                                         UpdateObjectField(dbChangeType.dbModifyServicePartial, childRow, 0, String.Empty, False, String.Empty, 0)
                                                                     End Function))

                        End If
                    Else
                        Dim parentGroupRowIndex As Integer = GetModifyGridParentGroupRowIndexFromChildRowIndex(mouseRow)
                        ' The child follows the same ownership rule as the full-duration branch:
                        ' with the parent's duration box checked, the click is ignored.
                        If .GetCellCheck(parentGroupRowIndex, 6) = CheckEnum.Checked Then 'parent group has duration multiplier set to checked
                        Else 'parent group is unchecked, treat this checkbox as an object

                            ' An independent child pipe is recorded as partial, and its radio pair
                            ' is flipped to partial. Its range cells are left as they were.
                            UpdateObjectField(dbChangeType.dbModifyServicePartial, mouseRow, 0, String.Empty, False, String.Empty, 0)
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol - 1)
                            CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                        End If
                    End If
                Else
                    UpdateObjectField(dbChangeType.dbModifyServicePartial, mouseRow, 0, String.Empty, False, String.Empty, 0)
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexUnchecked, mouseRow, mouseCol - 1)
                    CommonControls.SetGridRadioButtonState(GRD_DBModify, CellCheckedSettings.flexChecked, mouseRow, mouseCol)
                End If
                ' When at least one object uses a partial range, the duration columns are revealed
                ' so the range can be edited. Otherwise they stay as they are.
                If AllModifyObjectsUsingFullDuration() Then
                Else
                    RevealModifyDurationCols()
                End If
            End If
        End With
        ' Refreshes the grid's disabled state after whichever blocks ran. The early Exit Sub paths
        ' above skip this refresh.
        SetModifyGridDisableState()

    End Sub

End Class
