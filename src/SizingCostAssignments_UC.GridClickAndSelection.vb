' Handles mouse and button input on the classic C1FlexGrid that assigns sizing and cost options
' and groups to pipes, junctions, pumps and control valves. Rows 0 to 2 are header rows and data
' rows start at row 3. MouseEnterCell records MouseRow and MouseCol, and MouseDown records the
' button, MouseX, MouseY and, on right clicks, header geometry. The Click handler reads all of
' these, so those events must fire first. A header click picks a sort and refills the grid, a
' right click in the header opens an edit menu, and a data click changes GridSelectionArray or an
' object's cost assignment or group before the undo set is finalized.
Imports CodeBase.Group_Cls
Imports CodeBase.GlobalDeclarations
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports CodeBase.ComponentData
Imports DevExpress.XtraGrid.Views.Grid
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

#Region " Public Methods and Properties "
    Private Sub GRD_SizeCostAssignments_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SizeCostAssignments.Click
        ' MouseRow and MouseCol hold the cell from the last MouseEnterCell. A click whose recorded
        ' cell lies beyond the grid's current row or column count is dropped.
        If MouseCol > GRD_SizeCostAssignments.Cols - 1 Or MouseRow > GRD_SizeCostAssignments.Rows - 1 Then
            Return
        End If

        ' MouseX and MouseY were stored by MouseDown. A click outside the region
        ' GridClickedInValidRegion accepts does nothing.
        If GridClickedInValidRegion(GRD_SizeCostAssignments, MouseX, MouseY) = False Then
            Return
        End If

        ' SetupEditGroupingMenus raises ignoreNextGridClick, so the first left click after a
        ' grouping menu is set up is consumed here and the flag is lowered. Right clicks pass
        ' through without clearing it.
        If Not RightMouseButton And ignoreNextGridClick Then
            ignoreNextGridClick = False
            Exit Sub
        End If

        With GRD_SizeCostAssignments
            ' A left click in header rows 0 to 2 only chooses a sort. Because this branch comes
            ' before the panel lock check, sorting still works while the panel is locked.
            If MouseRow < 3 And Not RightMouseButton Then
                If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then 'sorting
                    If GetNumCommonSizeGroups(grouptypeEnum.grouptypeCommonSize) > 0 Then 'number of common size groups is greater than zero; otherwise it is no grouping or organization by  pipe grouping
                        ' With common size groups present, the header cell picks the sort kind.
                        ' For example, with grdcolStartGroupNames = 5: row 0 at column 4 or to its
                        ' right gives all groups including Not in Group. Rows 1 or 2 at column 4
                        ' give Not in Group only. Row 1 at column 5 or to its right gives all
                        ' groups excluding Not in Group. Row 2 at column 5 or to its right sorts
                        ' on that single group. Row 0 is tested first, so row 0 column 4 never
                        ' reaches the Not in Group case.
                        If MouseCol = 0 Then
                            sortType = sortTypeEnum.sortTypeNumber
                            SortColumn = -1
                        Else
                            If MouseRow = 0 And MouseCol >= grdcolStartGroupNames - 1 And MouseCol <= .Cols - 1 Then 'all groups and Not in group
                                sortType = sortTypeEnum.sortTypeAllGroupsIncludeNotInGroup
                                SortColumn = -1
                            Else
                                If MouseRow > 0 And MouseCol = grdcolStartGroupNames - 1 Then 'not in group only
                                    sortType = sortTypeEnum.sortTypeNotInGroup
                                    SortColumn = -1
                                Else
                                    If MouseRow = 1 And MouseCol >= grdcolStartGroupNames And MouseCol <= .Cols - 1 Then 'all groups excluding Not in group
                                        sortType = sortTypeEnum.sortTypeAllGroupsExcludeNotInGroup
                                        SortColumn = -1
                                    Else
                                        If MouseRow = 2 And MouseCol >= grdcolStartGroupNames And MouseCol <= .Cols - 1 Then 'single group commonsize
                                            sortType = sortTypeEnum.sortTypeSingleGroup
                                            SortColumn = MouseCol
                                            ' When this column was already the single-group sort
                                            ' column, its row 2 text carries four leading
                                            ' characters that are skipped, so sortedGroup gets the
                                            ' same group name on every click.
                                            sortedGroup = .Cell(CellPropertySettings.flexcpValue, 2, SortColumn).ToString.Substring(If(MouseCol = previousSortColumn And previousSortType = sortTypeEnum.sortTypeSingleGroup, 4, 0))
                                        Else
                                            Exit Sub
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If MouseCol = 0 Then
                            sortType = sortTypeEnum.sortTypeNumber
                            SortColumn = -1
                        Else
                            Exit Sub
                        End If
                    End If
                    ' And binds tighter than Or, so a repeat click on the same nonzero sort kind
                    ' other than single group flips the direction. A single-group sort flips only
                    ' when the same column is clicked again. Any other click restarts ascending.
                    If sortType = sortTypeEnum.sortTypeSingleGroup And previousSortColumn = SortColumn And previousSortType = sortType Or sortType <> sortTypeEnum.sortTypeSingleGroup And sortType <> 0 And sortType = previousSortType Then
                        SortAscending = Not SortAscending
                    Else
                        SortAscending = True
                    End If
                    ' An indeterminate sort state overrides the toggle above and always restarts
                    ' ascending. The flag is cleared so that the next repeat click toggles
                    ' normally.
                    If SortingIndeterminate Then
                        SortAscending = True
                    End If
                    SortingIndeterminate = False
                    ' FillCostGridObjects(True) rebuilds the grid rows in the newly chosen order.
                    FillCostGridObjects(True)
                Else
                    ' Pumps, control valves and junctions sort only on column 0. Junctions can
                    ' also sort on column 1 by junction type. Here a repeat click toggles on the
                    ' sort kind alone, and SortingIndeterminate is not consulted.
                    If MouseCol = 0 Then
                        sortType = sortTypeEnum.sortTypeNumber
                        SortColumn = -1
                        If previousSortType = sortType Then
                            SortAscending = Not SortAscending
                        Else
                            SortAscending = True
                        End If
                        FillCostGridObjects(True)
                    Else
                        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostJcts And MouseCol = 1 Then
                            sortType = sortTypeEnum.sortTypeJctType
                            SortColumn = -1
                            If previousSortType = sortTypeEnum.sortTypeJctType Then
                                SortAscending = Not SortAscending
                            Else
                                SortAscending = True
                            End If
                            FillCostGridObjects(True)
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Else
                ' While panel 1 is locked, no assignment or selection change is made. Data-row
                ' clicks and right clicks call ShowLockNearMouse, and left clicks in the header
                ' have already been handled by the sort branch above.
                If OptimizationData.PanelLockStatus(1) Then
                    If MouseRow >= 3 Or RightMouseButton Then
                        ShowLockNearMouse()
                    End If
                    Exit Sub
                End If
                ' HeaderBottom is computed in MouseDown from the size-option header cell, so a
                ' right click above that line counts as a header click.
                If RightMouseButton And MouseY < HeaderBottom Then
                    If OptimizationData.PanelLockStatus(1) Then
                        ShowLockNearMouse()
                    Else
                        ' Columns strictly between the object-type column and the Not in Group
                        ' column open the size and cost options menu.
                        If MouseCol > grdcolObjType And MouseCol < grdcolStartGroupNames - 1 Then
                            SetupEditSizeCostMenus()
                            mEditSizeCostOptions.Show(sender, MouseX, MouseY)
                        Else
                            ' In the grouping area, rows 0 and 1, or the Not in Group column, get
                            ' the generic grouping menu. Row 2 over a named group gets the menu
                            ' built for that one group, and groupEditMenuIsSingleCSG records which
                            ' menu is showing.
                            If MouseCol >= grdcolStartGroupNames - 1 Then
                                If MouseRow < 2 Or MouseCol = grdcolStartGroupNames - 1 Then
                                    groupEditMenuIsSingleCSG = False
                                    SetupEditGroupingMenus(False)
                                ElseIf MouseRow = 2 Then
                                    groupEditMenuIsSingleCSG = True
                                    SetupEditGroupingMenus(True)
                                End If
                                mEditGrouping.Show(sender, MouseX, MouseY)
                            End If
                        End If
                    End If
                    Exit Sub
                End If
                Dim irow As Integer
                Dim itemp As Integer
                Dim rowdata As Integer
                ' Selection is changed only by left clicks in the object-type column on a data
                ' row.
                If MouseCol = grdcolObjType And MouseRow >= 3 Then
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        '  either set row range end =clicked row or swap the start and end so range start<range end
                        MouseRowRangeStart = PreviouslySelectedRow
                        ' Shift-click anchors on PreviouslySelectedRow and is ordered low to high.
                        ' For example, an anchor of 7 and a click on row 4 give the range 4 to 7.
                        ' Every row in the range becomes selected and none is cleared. The anchor
                        ' is not moved, so further shift-clicks extend from the same row.
                        MouseRowRangeEnd = MouseRow
                        ' normally rowrangestart <rowrangeend; But could differ when use control click to first deselect on e row...then shift click for a range
                        If MouseRowRangeEnd < MouseRowRangeStart Then
                            itemp = MouseRowRangeStart
                            MouseRowRangeStart = MouseRowRangeEnd
                            MouseRowRangeEnd = itemp
                        End If
                        For irow = MouseRowRangeStart To MouseRowRangeEnd
                            GridSelectionArray(irow) = True
                            SetGridRowColors(ActiveSizeCostObjType, irow)
                        Next irow
                    Else
                        ' Ctrl-click toggles just the clicked row and makes it the new anchor for
                        ' shift ranges.
                        If My.Computer.Keyboard.CtrlKeyDown Then
                            If GridSelectionArray(MouseRow) Then
                                GridSelectionArray(MouseRow) = False
                            Else
                                GridSelectionArray(MouseRow) = True
                            End If
                            SetGridRowColors(ActiveSizeCostObjType, MouseRow)
                            PreviouslySelectedRow = MouseRow
                        Else
                            ' A plain click on the only selected row deselects it. Any other plain
                            ' click clears all rows and selects just the clicked one.
                            If GridSelectionArray(MouseRow) And Not AreMultipleGridRowsSelected() Then
                                GridSelectionArray(MouseRow) = False
                            Else
                                ClearGridSelections()
                                GridSelectionArray(MouseRow) = True
                            End If
                            SetGridRowColors(ActiveSizeCostObjType, MouseRow)
                            PreviouslySelectedRow = MouseRow
                        End If
                    End If
                End If
                ' The count is refreshed for every click that reaches this point, including header
                ' rows, before those rows exit.
                UpdateSelectionCount()
                If MouseRow <= 2 Then
                    Exit Sub
                End If
                If RightMouseButton = False Then
                    rowdata = GRD_SizeCostAssignments.RowData(MouseRow)
                    ' Clicking any data column other than the object-type column first drops the
                    ' whole selection, so the edit below applies to the clicked row alone.
                    If MouseCol <> grdcolObjType Then
                        ClearGridSelections()
                    End If
                    Select Case MouseCol
                        ' The radio columns map to optimization levels. For pipes, the size column
                        ' means discrete sizing and the ignore-existing column means cost in
                        ' objective. For other types, the size column itself means cost in
                        ' objective. The two don't-size columns mean report-only cost and no cost
                        ' for every type.
                        Case grdcolSizeObject
                            Select Case ActiveSizeCostObjType
                                Case sizecostTypeEnum.sizecostPipes
                                    SetCostAssignmentOnObject(rowdata, MouseRow, optlevelEnum.optlevelDiscrete)
                                Case Else
                                    SetCostAssignmentOnObject(rowdata, MouseRow, optlevelEnum.optlevelCostInObjective)
                            End Select
                        Case grdcolSizeObjIgnoreExisting
                            If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
                                SetCostAssignmentOnObject(rowdata, MouseRow, optlevelEnum.optlevelCostInObjective)
                            End If
                        Case grdcolDontSizeIncCost
                            SetCostAssignmentOnObject(rowdata, MouseRow, optlevelEnum.optlevelCostReportOnly)
                        Case grdcolDontSizeNoCost
                            SetCostAssignmentOnObject(rowdata, MouseRow, optlevelEnum.optlevelNone)
                        Case Else
                            Select Case ActiveSizeCostObjType
                                Case sizecostTypeEnum.sizecostPipes
                                    ' A pipe whose row has either don't-size option checked cannot
                                    ' join a group. Instead of moving it, MouseCol is reset to
                                    ' grdcolIndidual, which matches the cells where MouseEnterCell
                                    ' turns on the TT_DisableInfo tooltip.
                                    If MouseCol >= grdcolIndidual Then
                                        Dim bIncItem As Boolean = GetGridRadioButtonState(GRD_SizeCostAssignments, MouseRow, grdcolDontSizeIncCost) = CellCheckedSettings.flexChecked
                                        Dim bNoItem As Boolean = GetGridRadioButtonState(GRD_SizeCostAssignments, MouseRow, grdcolDontSizeNoCost) = CellCheckedSettings.flexChecked
                                        If bIncItem Or bNoItem Then
                                            MouseCol = grdcolIndidual
                                        Else
                                            MoveObjToNewGroup(rowdata, MouseRow, MouseCol, True)
                                        End If
                                    End If
                                    UpdateDisplayedNumDesignVariables()
                                ' For pumps and control valves, any other column at or right of
                                ' the object-type column moves the object into that column's
                                ' group.
                                Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps
                                    If MouseCol >= grdcolObjType Then
                                        MoveObjToNewGroup(rowdata, MouseRow, MouseCol, True)
                                    End If
                            End Select
                    End Select


                    ' The changes made by the calls above are closed off in the undo manager
                    ' before the sizing panel rechecks whether Undo should be enabled.
                    UndoRedoManager.FinalizeUndoSet(False)
                    FORMSizingPanel.CheckForEnableUndo()
                    SetButtonsSelected()

                    GRD_SizeCostAssignments.Refresh()

                    UpdateDisplayedNumDesignVariables()
                End If
            End If
        End With


    End Sub

    Private Sub UpdateDisplayedNumDesignVariables()
        ' The label is hidden for junctions, and its text is left as it was. For pipes it shows
        ' the number of independent sizes. For pumps and control valves it shows the number of max
        ' cost groups, with the Boolean argument True for pumps and False for valves.
        LBL_NumDesignVariables.Visible = ActiveSizeCostObjType <> sizecostTypeEnum.sizecostJcts
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                LBL_NumDesignVariables.Text = "Number of Independent Pipe Sizes: " & GetNumberOfDesignVariables()
            Case sizecostTypeEnum.sizecostPumps
                LBL_NumDesignVariables.Text = "Number of Pump Max Cost Groups: " & GetNumberOfMaxCostGroups(True)
            Case sizecostTypeEnum.sizecostCVs
                LBL_NumDesignVariables.Text = "Number of CV Max Cost Groups: " & GetNumberOfMaxCostGroups(False)

        End Select
    End Sub
    Private Sub SetButtonsSelected()
        ' The five bulk-edit buttons are enabled together exactly when RowsAreSelected reports at
        ' least one selected row.
        If RowsAreSelected() Then
            BTN_MoveSelected.Enabled = True
            BTN_AlwaysInclude.Enabled = True
            BTN_SizeChanges.Enabled = True
            BTN_IncludeNoSize.Enabled = True
            BTN_NoInclude.Enabled = True
        Else
            BTN_MoveSelected.Enabled = False
            BTN_AlwaysInclude.Enabled = False
            BTN_SizeChanges.Enabled = False
            BTN_IncludeNoSize.Enabled = False
            BTN_NoInclude.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Maps a group name to the value in that column's ColData. "Not in Group" gives -1. Otherwise
    ''' row 2 is scanned from grdcolIndidual to the last group column, skipping the four leading
    ''' characters on the active single-group sort column, and the last matching column wins. With
    ''' no match, or for a type other than pipes, the function's default of 0 is returned. For
    ''' example, if "Main" is in column 6 with ColData 2, the result is 2.
    ''' </summary>
    Private Function GetCommonSizeGroupIndex(ByRef GroupName As String) As Integer
        Dim i As Integer
        Dim NumCommonSizeGroups As Integer
        Select Case ActiveSizeCostObjType

            Case sizecostTypeEnum.sizecostPipes
                NumCommonSizeGroups = GetNumCommonSizeGroups(grouptypeEnum.grouptypeCommonSize)

                If GroupName = "Not in Group" Then
                    GetCommonSizeGroupIndex = -1
                Else
                    For i = grdcolIndidual To grdcolStartGroupNames + NumCommonSizeGroups - 1
                        With GRD_SizeCostAssignments
                            If .TextMatrix(2, i).Substring(If(SortColumn = i And sortType = sortTypeEnum.sortTypeSingleGroup, 4, 0)) = GroupName Then
                                GetCommonSizeGroupIndex = .ColData(i)
                            End If
                        End With
                    Next i
                End If

        End Select
        Return GetCommonSizeGroupIndex
    End Function
    Private Sub BTN_CreateCSG_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim GroupManagerForm As New GroupMgr_Form
        ' When the pipe and junction index maxima add up to zero, only a warning is shown and the
        ' group manager is not set up.
        If MaxPipeIndex + MaxJctIndex = 0 Then
            ShowMessage("There are no pipes or junctions for a group.", MessageBoxButtons.OK, MessageBoxIcon.Warning, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
        Else
            GroupManagerForm.SetUpGroupManagerForm(True, grouptypeEnum.grouptypeCommonSize)
            ' DialogResult is read after SetUpGroupManagerForm returns. Only an OK result resets
            ' the custom size group links and rebuilds the grid for the active object type.
            If GroupManagerForm.DialogResult = DialogResult.OK Then
                ResetLinksFromCustomSizeGroups(False, -1, -1, -1, False)
                SetupSizeCostGrid(ActiveSizeCostObjType)
            End If
        End If
    End Sub

    Private Sub BTN_Select_All_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_All.Click
        Dim RowIndex As Integer
        With GRD_SizeCostAssignments
            ' Only data rows from 3 down are marked. Borders and colours are redrawn per row so
            ' the grid matches GridSelectionArray.
            For RowIndex = 3 To .Rows - 1
                GridSelectionArray(RowIndex) = True
                SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
                SetGridRowColors(ActiveSizeCostObjType, RowIndex)
            Next RowIndex
        End With
        UpdateSelectionCount()
        SetButtonsSelected()

    End Sub


    Private Sub GRD_SizeCostAssignments_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles GRD_SizeCostAssignments.Layout
        ' In the designer, no runtime placement logic runs.
        If DesignMode Then Exit Sub
        ShowHidePlaceButtons()
    End Sub

    Friend Sub ControlRefresh()
        ' Repositions the place buttons before repainting, the same step the grid's Layout event
        ' performs.
        ShowHidePlaceButtons()
        Me.Refresh()
    End Sub
    Private Sub GRD_SizeCostAssignments_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_SizeCostAssignments.MouseDown
        Dim RowHeaderHeight As Integer
        Dim RowSizeOptionHeight As Integer
        Dim RowSizeOptionsLeft As Integer

        ' Despite its name, RowSizeOptionsLeft holds a row index: header row 2 for pipes and row 1
        ' for other types. It locates the size-option header cell.
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            RowSizeOptionsLeft = 2
        Else
            RowSizeOptionsLeft = 1
        End If
        ' This offset position is kept only for buttons other than left and right, because both
        ' branches below overwrite MouseX and MouseY.
        If OptimizationData.PanelLockStatus(1) Then
            MouseX = e.X + 7
            MouseY = e.Y - 7
        End If
        With GRD_SizeCostAssignments
            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' On a right click, header geometry is captured for Click. PipeGroupingLeft comes
                ' from row 1 at the no-cost column for junctions, or at grdcolIndidual otherwise.
                ' HeaderBottom is the size-option cell's top plus its height; for example, a top
                ' of 40 and a height of 20 give 60.
                PipeGroupingLeft = CInt(.Cell(CellPropertySettings.flexcpLeft, 1, If(ActiveSizeCostObjType = sizecostTypeEnum.sizecostJcts, grdcolDontSizeNoCost, grdcolIndidual)))
                RowHeaderHeight = CInt(.Cell(CellPropertySettings.flexcpTop, RowSizeOptionsLeft, grdcolSizeObject))
                RowSizeOptionHeight = CInt(.Cell(CellPropertySettings.flexcpHeight, RowSizeOptionsLeft, grdcolSizeObject))
                HeaderBottom = RowHeaderHeight + RowSizeOptionHeight
                SizeOptionsLeft = CInt(.Cell(CellPropertySettings.flexcpLeft, RowSizeOptionsLeft, grdcolSizeObject))
                RightMouseButton = True
                LeftMouseIsDown = False
                MouseX = e.X
                MouseY = e.Y
            ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then
                RightMouseButton = False
                ' MouseRowRangeStart is set from the cell recorded by MouseEnterCell. A
                ' shift-click in the Click handler replaces it with PreviouslySelectedRow.
                If MouseCol = grdcolObjType Then
                    MouseRowRangeStart = MouseRow
                Else
                    MouseRowRangeStart = -1
                End If
                MouseX = e.X
                MouseY = e.Y
            End If
        End With
    End Sub

    Private Sub GRD_SizeCostAssignments_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_SizeCostAssignments.MouseEnter
        ' The grid takes focus as soon as the pointer enters it, without waiting for a click.
        If Not GRD_SizeCostAssignments.Focused Then
            GRD_SizeCostAssignments.Focus()
        End If
    End Sub

    Private Sub GRD_SizeCostAssignments_MouseEnterCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizeCostAssignments.MouseEnterCell
        ' These two fields are the only source of the clicked cell for the Click and MouseDown
        ' handlers.
        MouseCol = e.Col
        MouseRow = e.Row
        ' The disabled-move tooltip is active only for pipes when at least one common size group
        ' exists, the row has a don't-size option checked, and the pointer is on or right of the
        ' first named group column. In every other case it is turned off.
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            If GetNumCommonSizeGroups(grouptypeEnum.grouptypeCommonSize) > 0 Then
                Dim bIncItem As Boolean = GetGridRadioButtonState(GRD_SizeCostAssignments, e.Row, grdcolDontSizeIncCost) = CellCheckedSettings.flexChecked
                Dim bNoItem As Boolean = GetGridRadioButtonState(GRD_SizeCostAssignments, e.Row, grdcolDontSizeNoCost) = CellCheckedSettings.flexChecked
                If bIncItem Or bNoItem Then
                    If e.Col >= grdcolStartGroupNames Then
                        TT_DisableInfo.Active = True
                    Else
                        TT_DisableInfo.Active = False
                    End If
                Else
                    TT_DisableInfo.Active = False
                End If
            Else
                TT_DisableInfo.Active = False
            End If
        Else
            TT_DisableInfo.Active = False
        End If
    End Sub

    Private Sub GRD_SizeCostAssignments_MouseLeaveCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizeCostAssignments.MouseLeaveCell

    End Sub

    Private Sub UpdateSelectionCount()
        Dim RowIndex As Integer
        Dim SelectedCount As Integer

        With GRD_SizeCostAssignments
            SelectedCount = 0
            ' Counts selected data rows from row 3 onward, and the total excludes the three header
            ' rows. For example, 10 grid rows with 2 selected show "Selected: 2 of 7".
            For RowIndex = 3 To .Rows - 1
                If GridSelectionArray(RowIndex) Then
                    SelectedCount = SelectedCount + 1
                End If
            Next RowIndex
            LBL_ShowSelectedCount.Text = "Selected: " & ToSTR(SelectedCount) & " of " & ToSTR(.Rows - 3)
        End With
    End Sub

    Private Sub BTN_Select_None_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_None.Click
        Dim RowIndex As Integer
        With GRD_SizeCostAssignments
            ' Clears the selection flag on every data row and redraws each row, leaving the header
            ' rows untouched.
            For RowIndex = 3 To .Rows - 1
                GridSelectionArray(RowIndex) = False
                SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
                SetGridRowColors(ActiveSizeCostObjType, RowIndex)
            Next RowIndex
        End With
        UpdateSelectionCount()
        SetButtonsSelected()
    End Sub

    Private Sub BTN_Select_Invert_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_Select_Invert.Click
        Dim RowIndex As Integer
        With GRD_SizeCostAssignments
            ' Flips each data row's selection flag and redraws it, so selected and unselected rows
            ' swap.
            For RowIndex = 3 To .Rows - 1
                If GridSelectionArray(RowIndex) Then
                    GridSelectionArray(RowIndex) = False
                Else
                    GridSelectionArray(RowIndex) = True
                End If
                SetGridRowBorders(ActiveSizeCostObjType, RowIndex)
                SetGridRowColors(ActiveSizeCostObjType, RowIndex)
            Next RowIndex
        End With
        UpdateSelectionCount()
        SetButtonsSelected()
    End Sub

    Private Sub SetupEditGroupingMenus(ByVal CSGRow As Boolean)
        Dim CommonSizeGroupIDX As Integer
        ' Despite its name this is a count. It decides whether rename and delete are enabled for
        ' pipes.
        CommonSizeGroupIDX = GetNumCommonSizeGroups(grouptypeEnum.grouptypeCommonSize)
        ' The menu is about to appear, so the next left click on the grid is swallowed rather than
        ' also sorting or changing selections.
        ignoreNextGridClick = True
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                If CSGRow Then
                    ' The clicked header text, minus its four leading characters when it is the
                    ' active single-group sort column, names the group in each menu caption.
                    Dim TextSuffix As String = GRD_SizeCostAssignments.TextMatrix(MouseRow, MouseCol).Substring(If(SortColumn = MouseCol And sortType = sortTypeEnum.sortTypeSingleGroup, 4, 0))
                    mNewGroup.Text = "New Common Size Group..."
                    mDeleteGroup.Text = "Delete " & TextSuffix
                    mRenameGroup.Text = "Rename " & TextSuffix
                    ' Rename and delete are enabled only when at least one common size group
                    ' exists. Add Selected is enabled only when rows are selected.
                    If CommonSizeGroupIDX > 0 Then
                        mDeleteGroup.Enabled = True
                        mRenameGroup.Enabled = True
                    Else
                        mDeleteGroup.Enabled = False
                        mRenameGroup.Enabled = False
                    End If
                    mAddSelectedtoGroup.Visible = True
                    mAddSelectedtoGroup.Text = "Add Selected To " & TextSuffix
                    If RowsAreSelected() = True Then
                        mAddSelectedtoGroup.Enabled = True
                    Else
                        mAddSelectedtoGroup.Enabled = False
                    End If
                    mEditGroupingSeparator.Visible = True
                    mColorSep.Visible = True
                    mColorGroup.Visible = True
                    mColorGroup.Text = "Color " & TextSuffix & " on Workspace"
                    mSelectGroup.Visible = True
                    mSelectGroup.Text = "Select " & TextSuffix & " on Workspace"
                    mOrgSep.Visible = True
                    mOrganizeGroup.Visible = True
                    mOrganizeGroup.Text = "Organize Grid by " & TextSuffix
                Else
                    mNewGroup.Text = "New Common Size Group..."
                    mDeleteGroup.Text = "Delete Common Size Group"
                    mRenameGroup.Text = "Rename Common Size Group"
                    If CommonSizeGroupIDX > 0 Then
                        mDeleteGroup.Enabled = True
                        mRenameGroup.Enabled = True
                    Else
                        mDeleteGroup.Enabled = False
                        mRenameGroup.Enabled = False
                    End If
                    mAddSelectedtoGroup.Visible = True
                    mAddSelectedtoGroup.Text = "Add Selected To Common Size Group"
                    If RowsAreSelected() = True Then
                        mAddSelectedtoGroup.Enabled = True
                    Else
                        mAddSelectedtoGroup.Enabled = False
                    End If
                    mEditGroupingSeparator.Visible = True
                    mColorSep.Visible = True
                    mColorGroup.Visible = True
                    mColorGroup.Text = "Color Common Size Group on Workspace"
                    mSelectGroup.Visible = True
                    mSelectGroup.Text = "Select Common Size Group on Workspace"
                    mOrgSep.Visible = True
                    mOrganizeGroup.Visible = True
                    mOrganizeGroup.Text = "Organize Grid by Common Size Group"
                End If

            ' Pumps and control valves offer only new, rename and delete, enabled when a max cost
            ' group of the matching kind exists. The colour, select and organize items are hidden
            ' for them.
            Case sizecostTypeEnum.sizecostCVs, sizecostTypeEnum.sizecostPumps
                mNewGroup.Text = "New Maximum Cost Group..."
                mDeleteGroup.Text = "Delete Maximum Cost Group"
                mRenameGroup.Text = "Rename Maximum Cost Group"
                mAddSelectedtoGroup.Visible = False
                If GetNumberOfMaxCostGroups(ActiveSizeCostObjType = sizecostTypeEnum.sizecostPumps) > 0 Then
                    mDeleteGroup.Enabled = True
                    mRenameGroup.Enabled = True
                Else
                    mDeleteGroup.Enabled = False
                    mRenameGroup.Enabled = False
                End If
                mEditGroupingSeparator.Visible = False
                mOrgSep.Visible = False
                mOrganizeGroup.Visible = False
                mColorSep.Visible = False
                mColorGroup.Visible = False
                mSelectGroup.Visible = False
        End Select

        ' The drop-down lists are rebuilt after the captions so they match the menu just
        ' configured.
        UpdateGroupDropDownLists(CSGRow)

    End Sub

    Private Sub BTN_EditGrouping_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EditGrouping.Click
        ' The button opens the same generic grouping menu as a right click on header rows 0 or 1.
        groupEditMenuIsSingleCSG = False
        SetupEditGroupingMenus(False)
        ShowEditCSGButtonMenu()
    End Sub

    Private Sub UpdateGroupDropDownLists(ByVal CSGRow As Boolean)
        Dim i As Integer
        Dim GroupType As grouptypeEnum

        ' Only pipes, pumps and control valves assign a group type here.
        Select Case ActiveSizeCostObjType
            Case sizecostTypeEnum.sizecostPipes
                GroupType = grouptypeEnum.grouptypeCommonSize
            Case sizecostTypeEnum.sizecostPumps
                GroupType = grouptypeEnum.grouptypeMaxCostPumpMaterial
            Case sizecostTypeEnum.sizecostCVs
                GroupType = grouptypeEnum.grouptypeMaxCostCVMaterial
        End Select

        ' For the single-group menu, every list is cleared and left empty, because the items act
        ' on that one group. Otherwise each list holds the workspace groups of the active type,
        ' scanned from index 1 to NumGroups.
        With mRenameGroup
            .DropDownItems.Clear()
            If Not CSGRow Then
                For i = 1 To WkspGroups.NumGroups
                    If WkspGroups(i).GroupType = GroupType Then
                        .DropDownItems.Add(WkspGroups(i).GroupName)
                    End If
                Next
            End If
        End With
        With mDeleteGroup
            .DropDownItems.Clear()
            If Not CSGRow Then
                For i = 1 To WkspGroups.NumGroups
                    If WkspGroups(i).GroupType = GroupType Then
                        .DropDownItems.Add(WkspGroups(i).GroupName)
                    End If
                Next
            End If
        End With
        With mAddSelectedtoGroup
            .DropDownItems.Clear()
            If Not CSGRow Then
                For i = 1 To WkspGroups.NumGroups
                    If WkspGroups(i).GroupType = GroupType Then
                        .DropDownItems.Add(WkspGroups(i).GroupName)
                    End If
                Next
                ' The separator appears only when at least one group of this type exists, so "Not
                ' in Group" never follows a bare separator.
                If GetNumCommonSizeGroups(GroupType) > 0 Then
                    .DropDownItems.Add(New ToolStripSeparator)
                End If
                .DropDownItems.Add("Not in Group")
            End If
        End With
        With mColorGroup
            .DropDownItems.Clear()
            If Not CSGRow Then
                ' The colour list always starts with "All" and a separator, followed by the
                ' groups.
                .DropDownItems.Add("All")
                .DropDownItems.Add(New ToolStripSeparator)
                For i = 1 To WkspGroups.NumGroups
                    If WkspGroups(i).GroupType = GroupType Then
                        .DropDownItems.Add(WkspGroups(i).GroupName)
                    End If
                Next
            End If
        End With

        ' The select and organize lists are rebuilt only for pipes. For pumps and control valves,
        ' SetupEditGroupingMenus hides those menu items.
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            With mSelectGroup
                .DropDownItems.Clear()
                If Not CSGRow Then
                    .DropDownItems.Add("All")
                    .DropDownItems.Add(New ToolStripSeparator)
                    For i = 1 To WkspGroups.NumGroups
                        If WkspGroups(i).GroupType = GroupType Then
                            .DropDownItems.Add(WkspGroups(i).GroupName)
                        End If
                    Next
                End If
            End With
        End If
        If ActiveSizeCostObjType = sizecostTypeEnum.sizecostPipes Then
            With mOrganizeGroup
                .DropDownItems.Clear()
                If Not CSGRow Then
                    ' The organize list starts with two fixed views and then "Not in Group". A
                    ' second separator appears only when groups exist, followed by the individual
                    ' group names.
                    .DropDownItems.Add("Common Size Groups")
                    .DropDownItems.Add("Pipe Grouping")
                    .DropDownItems.Add(New ToolStripSeparator)
                    .DropDownItems.Add("Not in Group")
                    If GetNumCommonSizeGroups(GroupType) > 0 Then
                        .DropDownItems.Add(New ToolStripSeparator)
                    End If
                    For i = 1 To WkspGroups.NumGroups
                        If WkspGroups(i).GroupType = GroupType Then
                            .DropDownItems.Add(WkspGroups(i).GroupName)
                        End If
                    Next
                End If
            End With
        End If
    End Sub

#End Region

End Class
