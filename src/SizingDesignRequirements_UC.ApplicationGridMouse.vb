' Handles mouse input on the design requirement application grid and keeps the "Showing X of Y"
' label in step with it. In this grid, rows are items or section rows, and columns from 1 onward
' stand for design requirement sets. MouseDown works on the cell held in DRA_MouseRow and
' DRA_MouseCol: it expands pipe sections, cycles section tri-state checkboxes and applies each
' item checkbox change to the pipe, pump, control valve or junction model. An item cell's text,
' "checked" or "unchecked", records the state last applied to the model, so a change is applied
' only when the checkbox state differs from that text. LostFocus zeroes the tracked cell. A right
' click on a pipe column header opens a colouring menu whose Tag holds a set name, and
' SetPipeColorsOnWorkspaceByDR maps a set name back to its set index.
Imports System.Math
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class SizingDesignRequirements_UC
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Rebuilds LBL_ShownDRCount as "Showing: ctr of numberShown typeStr", where numberShown is the
    ''' count of item rows and ctr is the count of rows that the current display mode shows.
    ''' </summary>
    Private Function UpdateNumberShownLabel() As Boolean
        'called after every expand and collapse

        Dim typeStr As String
        ' numberShown ends as the total of item rows and ctr as the count of rows shown; the
        ' Select below builds both, with rules that depend on the object type.
        Dim numberShown As Integer = 0
        Dim ctr As Integer = 0

        Dim rw As Integer
        Dim cl As Integer
        Dim j As Integer

        ' The result starts as False and becomes True only once the label text has been written at
        ' the end.
        UpdateNumberShownLabel = False

        'first set type of object that is in this grid...by what tab is selected
        Select Case Me.TBS_DesignRequirementType.SelectedTab.Name
            ' The selected tab only picks the noun used in the label; ActiveDesignReqObjType picks
            ' the counting rules below.
            Case Me.TAB_Pipes.Name
                typeStr = "Pipes"
            Case Me.TAB_Pumps.Name
                typeStr = "Comp/Fans"
            Case Me.TAB_ControlValves.Name
                typeStr = "Control Valves"
            Case Me.TAB_GeneralJunctions.Name
                typeStr = "General Junctions"
        End Select
        With Me.GRD_DesignReqApplication
            Select Case ActiveDesignReqObjType
                Case constraintTypeEnum.constraintPipes
                    'Count number of Pipes
                    Dim totalPipes As Integer = 0
                    ' The number of common-size groups is later taken off the row total, so each
                    ' such group is treated as one non-item row.
                    For j = 1 To WkspGroups.NumGroups
                        If WkspGroups(j).GroupType = Group_Cls.grouptypeEnum.grouptypeCommonSize Then totalPipes += 1
                    Next
                    'Count number of Duplicate Pipes
                    Dim sectionName As String
                    ' Example: 20 rows, counting fixed header row 0, with 3 common-size groups and
                    ' 2 "DDC" rows give 20 - 1 - 3 - 2 = 14, and the pipe adjustment after the
                    ' Select lowers that to 13.
                    Dim totalDPipes As Integer = 0
                    ' Rows whose column 0 text is exactly "DDC" are also kept out of the item
                    ' total.
                    For rw = 1 To .Rows - 1
                        sectionName = CommonControls.GetGridCellDataString(Me.GRD_DesignReqApplication, rw, 0)
                        If sectionName = "DDC" Then
                            totalDPipes += 1
                        End If
                    Next rw
                    'Total Pipes
                    numberShown = .Rows - 1 - totalPipes - totalDPipes
                    'Count number visible
                    ctr = 0
                    ' In the "selected" mode a row counts once if any of its checkbox columns is
                    ' checked, whatever its RowData, so section rows with a checked box are
                    ' counted as well.
                    If OPT_DisplayDRApplication_Selected.Checked = True Then
                        'show ones with checked boxes only
                        'in this case we want to count the group an item is in, not the number of items in the group
                        For rw = 1 To .Rows - 1
                            For cl = 1 To .Cols - 1
                                ' Exit For stops at the first checked cell, so a row with several
                                ' assigned requirements still adds only one.
                                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rw, cl, rw, cl) = CellCheckedSettings.flexChecked Then
                                    ctr += 1
                                    Exit For
                                End If
                            Next cl
                        Next rw
                    Else
                        'show checked and those without checked boxes at all
                        'count all visible rows
                        For rw = 1 To .Rows - 1
                            ' RowData 0 marks section rows, which are skipped; a pipe row with an
                            ' item number counts only when it is neither collapsed nor hidden.
                            If .RowData(rw) <> 0 Then
                                'not a DR Comp Row
                                If Not (.IsCollapsed(rw)) And Not .RowHidden(rw) Then
                                    ctr += 1
                                End If
                            End If
                        Next rw
                    End If
                ' For pumps, control valves and junctions no group rows are subtracted, only "DDC"
                ' rows, so the earlier example would give 20 - 1 - 2 = 17.
                Case Else
                    Dim sectionName As String
                    Dim totalDPipes As Integer = 0
                    For rw = 1 To .Rows - 1
                        sectionName = CommonControls.GetGridCellDataString(Me.GRD_DesignReqApplication, rw, 0)
                        If sectionName = "DDC" Then
                            totalDPipes += 1
                        End If
                    Next rw
                    'Total Pipes
                    numberShown = .Rows - 1 - totalDPipes
                    'Count number visible
                    ctr = 0
                    If OPT_DisplayDRApplication_Selected.Checked = True Then
                        'show ones with checked boxes only
                        'in this case we want to count the group an item is in, not the number of items in the group
                        For rw = 1 To .Rows - 1
                            For cl = 1 To .Cols - 1
                                If .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, rw, cl, rw, cl) = CellCheckedSettings.flexChecked Then
                                    ctr += 1
                                    Exit For
                                End If
                            Next cl
                        Next rw
                    Else
                        'show checked and those without checked boxes at all
                        'count all visible rows
                        For rw = 1 To .Rows - 1
                            ' Outside the "selected" mode, a non-pipe row counts when it carries
                            ' an item number and is not hidden; collapse state is not tested for
                            ' these types.
                            If .RowData(rw) <> 0 Then
                                'not a DR Comp Row
                                If Not .RowHidden(rw) Then ctr += 1
                            End If
                        Next rw
                    End If
            End Select
            'remove '         *Duplicate Design Requirements' section
            If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then numberShown = numberShown - 1

            ' The suffix shows which mode produced ctr: the "selected" mode always gets the
            ' assigned-only note, while the other mode shows "(All)" only when ctr equals the
            ' total, for example 13 of 13.
            If OPT_DisplayDRApplication_Selected.Checked = True Then
                Me.LBL_ShownDRCount.Text = "Showing: " & ToSTR(ctr) & " of " & ToSTR(numberShown) & " " & typeStr & " (With assigned Design Requirements only)"
            Else
                If ctr = numberShown Then
                    Me.LBL_ShownDRCount.Text = "Showing: " & ToSTR(ctr) & " of " & ToSTR(numberShown) & " " & typeStr & " (All)"
                Else
                    Me.LBL_ShownDRCount.Text = "Showing: " & ToSTR(ctr) & " of " & ToSTR(numberShown) & " " & typeStr
                End If
            End If
        End With
        'set return value to True
        UpdateNumberShownLabel = True
    End Function
    ''' <summary>
    ''' With the tracked cell zeroed, MouseDown's edit path returns at its row 0 test until the cell
    ''' is tracked again, so a later click cannot act on an old position; the disable-info tooltip
    ''' is switched off at the same time.
    ''' </summary>
    Private Sub GRD_DesignReqApplication_LostFocus(sender As Object, e As EventArgs) Handles GRD_DesignReqApplication.LostFocus
        Me.DRA_MouseCol = 0
        Me.DRA_MouseRow = 0
        Me.TT_DisableInfo.Active = False
    End Sub
    ''' <summary>
    ''' The colouring menu opens only for pipes, only on a right click, and only when the tracked
    ''' cell is in header row 0 over a requirement column.
    ''' </summary>
    Private Sub GRD_DesignReqApplication_MouseClick(sender As Object, e As MouseEventArgs) Handles GRD_DesignReqApplication.MouseClick
        If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then
            If Me.DRA_MouseCol > 0 And Me.DRA_MouseRow = 0 And e.Button = MouseButtons.Right Then
                ' Grid column n maps directly to pipe constraint set n, so column 3 names set 3;
                ' the set name is also stored in the menu item's Tag.
                Dim constraintName As Object = PipeConstraints.ConstraintSet(Me.DRA_MouseCol).SetName
                Me.mColorPipes.Text = "Color Pipes with " & constraintName & " Design Requirement"
                Me.mColorPipes.Tag = constraintName
                ' The menu opens at the click position, relative to the grid that raised the
                ' event.
                Me.mColorDRPipes.Show(sender, e.X, e.Y)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Finds a requirement set by exact name with a linear search, colours workspace pipes for the
    ''' first matching set and then brings the workspace form forward; a name with no match does
    ''' nothing.
    ''' </summary>
    Private Sub SetPipeColorsOnWorkspaceByDR(name As String)
        For i = 1 To PipeConstraints.NumConstraintSets
            If PipeConstraints.ConstraintSet(i).SetName = name Then
                Call ShowPipeDesignReqsInColor(i, False, False)
                Call FORMMDI.SetActiveForm(FORMWorkspace)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' The cell acted on comes from DRA_MouseRow and DRA_MouseCol; e is used only for the
    ''' valid-region test and for placing the lock indicator.
    ''' </summary>
    Private Sub GRD_DesignReqApplication_MouseDown(sender As Object, e As MouseEventArgs) Handles GRD_DesignReqApplication.MouseDown

        Dim checked As Boolean
        Dim uncheckedSectionCss As Boolean
        Dim PipeNum As Integer

        Dim itemName As String
        Dim SetIndex As Integer
        Dim ConstraintNum As Integer

        Dim j As Integer

        ' A pipe row labelled "No Pipe" takes no input at all; this test runs even before the
        ' region and lock checks.
        If (ActiveDesignReqObjType = constraintTypeEnum.constraintPipes) AndAlso (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, 0) = "No Pipe") Then Exit Sub
        'drag rectangles come from FlexGridEX control.  Don't need them since there is no sorting (as they've modified default 'click and drag' capabilities.
        'Removed all drag rectangle code in 10.0

        'added for zoom image mouse coordinates so I don't get an infinite loop with MouseDown
        If GridClickedInValidRegion(Me.GRD_DesignReqApplication, e.X, e.Y) = False Then Exit Sub


        ' While this panel lock flag is set, no edit happens: the click only stores a point 7
        ' pixels right of and 7 pixels above the mouse and shows the lock indicator there.
        If OptimizationData.PanelLockStatus(3) = True Then
            Me.mouseX_Apply = e.X + 7
            Me.mouseY_Apply = e.Y - 7
            Call ShowLockNearMouse(gridTypeEnum.gridApplication)
        Else
            'beginning of component code
            If Me.DRA_MouseRow = 0 Then Exit Sub
            'newer code in 10.0
            If Me.DRA_MouseRow > Me.GRD_DesignReqApplication.Rows - 1 Then Exit Sub
            'newer code in 10.0
            If Me.DRA_MouseCol > Me.GRD_DesignReqApplication.Cols - 1 Then Exit Sub
            ' A click in column 0 on a pipe section row (RowData 0) expands that section by
            ' unhiding each following item row, stopping at the next row whose RowData is 0.
            If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes Then
                'now let DDC section collapse...do that first before you do anything
                If Me.DRA_MouseCol = 0 Then
                    With Me.GRD_DesignReqApplication
                        If .RowData(Me.DRA_MouseRow) = 0 Then
                            'DRG_AllDR_Pipe.Row+1 to End of DRAllPipes
                            For j = Me.DRA_MouseRow + 1 To (.Rows - 1)
                                If (.RowData(j) <> 0) Then
                                    .RowHidden(j) = False
                                Else
                                    Exit For
                                End If
                            Next j
                        End If
                    End With
                    ' All three display options are cleared, so none of them appears current after
                    ' a manual expansion.
                    Me.OPT_DisplayDRApplication_All.Checked = False
                    Me.OPT_DisplayDRApplication_Selected.Checked = False
                    Me.OPT_DisplayDRApplication_CollapseAll.Checked = False

                    'added 10.0
                End If
            End If
            If Me.DRA_MouseCol <> 0 Then
                ' RowData holds the item number for item rows and 0 for section rows; for pumps,
                ' valves and junctions this number indexes JctObj.
                PipeNum = GRD_DesignReqApplication.RowData(Me.DRA_MouseRow)
                Select Case ActiveDesignReqObjType
                    'case of clicking on row item
                    Case constraintTypeEnum.constraintPipes
                        With Me.GRD_DesignReqApplication
                            uncheckedSectionCss = False
                            If PipeNum > 0 Then
                                itemName = PipeConstraints.ConstraintSet(Me.DRA_MouseCol).SetName
                                ' The model changes only when the checkbox state differs from the
                                ' state recorded in the cell text, so a repeated event on an
                                ' unchanged box does nothing.
                                If (GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "checked") Then
                                    'set text to checked
                                    CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "checked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                                    Call SetDesignRequirementOnSinglePipe(PipeNum, PipeConstraints.ConstraintSet(Me.DRA_MouseCol).SetName, True)
                                ElseIf (GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "unchecked") Then
                                    'set text to unchecked
                                    CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "unchecked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                                    Call SetDesignRequirementOnSinglePipe(PipeNum, PipeConstraints.ConstraintSet(Me.DRA_MouseCol).SetName, False)
                                End If
                                ' After the item changes, the enclosing DDC header row is
                                ' refreshed for this column when one is found (index above 0), and
                                ' then the common-size group parent checkbox is updated.
                                SetIndex = GetSectionParentRowIndex(Me.DRA_MouseRow, ApplyGridParentRowTypeEnum.ParentRowDDC)
                                If SetIndex > 0 Then Call CommonControls.SetHeaderRowByColumn(Me.GRD_DesignReqApplication, SetIndex, Me.DRA_MouseCol)
                                'update level above
                                Call SetParentRowCheckbox(GetSectionParentRowIndex(Me.DRA_MouseRow, ApplyGridParentRowTypeEnum.ParentRowCSG), Me.DRA_MouseCol)
                            End If
                            ' A click on a section row cycles its tri-state box based on
                            ' SectionCheckBoxSetting and sets checked, the state forced onto the
                            ' items below. TSChecked or TSUnchecked give grayed and clear the
                            ' items, while TSGrayed gives TSUnchecked and checks them all. Any
                            ' other setting leaves the box as it is, and checked stays False, so
                            ' the items are cleared.
                            If PipeNum = 0 Then
                                If GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, 0) <> "No Pipe" Then
                                    If Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSChecked Then
                                        'first click - no checks
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexTSGrayed
                                        checked = False
                                    ElseIf Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSUnchecked Then
                                        'second click - some checks
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexTSGrayed
                                        checked = False
                                    ElseIf Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSGrayed Then
                                        'third click - all checked
                                        .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexTSUnchecked
                                        checked = True
                                    End If
                                    ' Walks from the row after the clicked one up to and including
                                    ' the index returned for the next common-size group section;
                                    ' sub-section rows get the same tri-state change, and item
                                    ' rows are set to the target state.
                                    For j = Me.DRA_MouseRow + 1 To GetNextSectionRowIndex(Me.DRA_MouseRow, ApplyGridParentRowTypeEnum.ParentRowCSG)
                                        ' The text must match exactly, leading spaces included,
                                        ' for the row to be treated as a dependent design case
                                        ' sub-section.
                                        If .TextMatrix(j, 0) = "         *Dependent Design Case" Then
                                            If Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSChecked Then
                                                'first click - no checks
                                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexTSGrayed
                                            ElseIf Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSUnchecked Then
                                                'second click - some checks
                                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexTSGrayed
                                            ElseIf Me.SectionCheckBoxSetting = CellCheckedSettings.flexTSGrayed Then
                                                'third click - all checked
                                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexTSUnchecked
                                            End If
                                        Else
                                            PipeNum = GRD_DesignReqApplication.RowData(j)
                                            itemName = PipeConstraints.ConstraintSet(Me.DRA_MouseCol).SetName
                                            ' Only items whose box differs from the target are
                                            ' changed, and each one updates its cell text and the
                                            ' model together; cells in any other state, such as
                                            ' grayed or without a checkbox, are left as they are.
                                            If (.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked) And Not checked Then
                                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked
                                                'set text to unchecked
                                                CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "unchecked", j, Me.DRA_MouseCol)
                                                Call SetDesignRequirementOnSinglePipe(PipeNum, itemName, False)
                                            ElseIf (.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked) And checked Then
                                                .Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, j, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked
                                                'set text to checked
                                                CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "checked", j, Me.DRA_MouseCol)
                                                Call SetDesignRequirementOnSinglePipe(PipeNum, itemName, True)
                                            End If
                                        End If
                                    Next 'representing all rows in this section
                                    ' When the clicked row is itself a dependent design case row,
                                    ' the common-size group parent checkbox above it is refreshed.
                                    If .TextMatrix(Me.DRA_MouseRow, 0) = "         *Dependent Design Case" Then
                                        SetParentRowCheckbox(GetSectionParentRowIndex(Me.DRA_MouseRow, ApplyGridParentRowTypeEnum.ParentRowCSG), Me.DRA_MouseCol)
                                    End If
                                End If
                            End If
                        End With
                    'case of clicking on row item
                    Case constraintTypeEnum.constraintPumps
                        ' Pump columns map one-to-one to pump constraint sets, the same cell-text
                        ' test keeps a change from being applied twice, and each applied change
                        ' sets the model save flag.
                        itemName = PumpConstraints.ConstraintSet(Me.DRA_MouseCol).SetName
                        If (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "checked") Then
                            'set text to checked
                            CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "checked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                            JctObj(PipeNum).JPump.AddConstraint(itemName)
                            FORMSizingPanel.SetModelSaveFlag()
                        ElseIf (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "unchecked") Then
                            'set text to unchecked
                            CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "unchecked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                            ' Removal first looks up the constraint's index on the junction, then
                            ' passes both the name and that index to RemoveConstraint.
                            ConstraintNum = JctObj(PipeNum).JPump.GetConstraintIndexForJunction(itemName)
                            JctObj(PipeNum).JPump.RemoveConstraint(itemName, ConstraintNum)
                            FORMSizingPanel.SetModelSaveFlag()
                        End If
                    'case of clicking on row item
                    Case constraintTypeEnum.constraintCVs
                        ' Control valves follow the same pattern as pumps but act on the
                        ' junction's JControlValve.
                        itemName = CVConstraints.ConstraintSet(Me.DRA_MouseCol).SetName
                        If (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "checked") Then
                            'set text to checked
                            CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "checked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                            JctObj(PipeNum).JControlValve.AddConstraint(itemName)
                            FORMSizingPanel.SetModelSaveFlag()
                        ElseIf (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "unchecked") Then
                            'set text to unchecked
                            CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "unchecked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                            ConstraintNum = JctObj(PipeNum).JControlValve.GetConstraintIndexForJunction(itemName)
                            JctObj(PipeNum).JControlValve.RemoveConstraint(itemName, ConstraintNum)
                            FORMSizingPanel.SetModelSaveFlag()
                        End If
                    'case of clicking on row item
                    Case constraintTypeEnum.constraintJcts
                        ' For general junctions, a click in column 1 does nothing, and column n
                        ' maps to set n - 1, for example column 2 to set 1.
                        If Me.DRA_MouseCol > 1 Then
                            itemName = JctConstraints.ConstraintSet(Me.DRA_MouseCol - 1).SetName
                            If (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexChecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "checked") Then
                                'set text to checked
                                CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "checked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                                JctObj(PipeNum).SpecificJunctionType.AddConstraint(itemName)
                                FORMSizingPanel.SetModelSaveFlag()
                            ElseIf Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexNoCheckbox Then
                                'no checkbox in this cell
                            ElseIf (Me.GRD_DesignReqApplication.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, Me.DRA_MouseRow, Me.DRA_MouseCol) = CellCheckedSettings.flexUnchecked) And (GetGridCellDataString(Me.GRD_DesignReqApplication, Me.DRA_MouseRow, Me.DRA_MouseCol) <> "unchecked") Then
                                'set text to unchecked
                                CommonControls.SetGridCellDataString(Me.GRD_DesignReqApplication, "unchecked", Me.DRA_MouseRow, Me.DRA_MouseCol)
                                ConstraintNum = JctObj(PipeNum).SpecificJunctionType.GetConstraintIndexForJunction(itemName)
                                ' Removal and the save flag happen only when the lookup returns an
                                ' index of 1 or more.
                                If ConstraintNum < 1 Then
                                    'error...tried to remove a Design Requirement and didn't have one
                                Else
                                    JctObj(PipeNum).SpecificJunctionType.RemoveConstraint(itemName, ConstraintNum)
                                    FORMSizingPanel.SetModelSaveFlag()
                                End If
                            End If
                        End If
                End Select
            End If 'If MouseCol <> 0 Then
            'update labels and let backsave know if we made changes or not
            If ActiveDesignReqObjType = constraintTypeEnum.constraintPipes And Me.DRA_MouseRow <> 0 Then
                ' Pipe clicks can expand sections and change checks, and both feed the counts, so
                ' the label is recomputed after them; other types leave the label unchanged here.
                Call UpdateNumberShownLabel()
            End If
        End If
    End Sub

End Class
