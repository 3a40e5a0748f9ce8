' Refreshes the radio-button images in one row of the size-and-cost grid from the state of the
' pipe, junction or pump that the row stands for. ShowRowCostImages picks a branch by object type,
' reads grouping, maximum-cost group names and optimize levels from PipeObj, JctObj and
' WkspGroups, and writes each cell through SetGridRadioButtonState and the hatching helpers.
' Column meaning comes from the grdcol constants, and for group columns ColData holds an index
' into WkspGroups. The file also handles grid events: a scroll reruns button and sort-icon
' placement, and every edit attempt is cancelled. A helper reports whether more than one row is
' flagged in GridSelectionArray.
Imports Northwoods.Go
Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid.Classic

Partial Class SizingCostAssignments_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rewrites every image cell of CurrentRow so the row matches the object at WorkingObjIndex;
    ''' WorkingObjIndex indexes PipeObj for pipes and JctObj for every other type. Cells are set
    ''' explicitly to checked or unchecked rather than cleared first, so a stale check survives only
    ''' in a column that a branch never touches.
    ''' </summary>
    Private Sub ShowRowCostImages(ByVal ObjType As sizecostTypeEnum, ByVal WorkingObjIndex As Integer, ByVal CurrentRow As Integer)
        With GRD_SizeCostAssignments
            Select Case ObjType
                Case sizecostTypeEnum.sizecostTypePipe        'a pipe
                    ' Group columns for pipes start at grdcolStartGroupNames, and there is one
                    ' column per common-size group. If GroupCount is 0, every group loop below
                    ' runs zero times, because a VB For loop whose end is below its start does not
                    ' execute.
                    Dim GroupCount As Integer = GetNumCommonSizeGroups(GROUP_CLS.grouptypeEnum.grouptypeCommonSize)
                    ' A RowData of -1 leaves the whole row unchecked, from column 1 to the last
                    ' column, and skips all later pipe logic.
                    If .RowData(CurrentRow) = -1 Then
                        For col As Integer = 1 To .Cols - 1
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                        Next
                    Else     'some grouping
                        Dim CurrentGroup As Integer 'currently selected group for object
                        Dim SelectCol As Integer 'column that should be selected
                        ' An ungrouped pipe checks the individual column. Whether the group
                        ' columns stay selectable depends on the optimize level.
                        If PipeObj(WorkingObjIndex).LinkData = False Then       'the pipe is not grouped
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolIndidual)
                            Select Case PipeObj(WorkingObjIndex).OptimizeFlag
                                ' At the two diameter-sizing levels, the group columns are shown
                                ' as plain unchecked radios. Any hatching left by an earlier
                                ' refresh is removed first.
                                Case optlevelEnum.optlevelDiameterMaterialInstallAndMaint, optlevelEnum.optlevelDiameterMaterial
                                    If GroupCount > 0 Then
                                        For col As Integer = grdcolStartGroupNames To grdcolStartGroupNames + GroupCount - 1
                                            ClearGridHatching(GRD_SizeCostAssignments, CurrentRow, col)
                                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                                        Next
                                    End If
                                ' At every other level, each group column gets a black
                                ' light-downward-diagonal hatch and no radio image, so it shows no
                                ' choice.
                                Case Else
                                    If GroupCount > 0 Then
                                        For col As Integer = grdcolStartGroupNames To grdcolStartGroupNames + GroupCount - 1
                                            SetGridHatchStyle(GRD_SizeCostAssignments, Drawing2D.HatchStyle.LightDownwardDiagonal, CurrentRow, col)
                                            SetGridHatchForeColor(GRD_SizeCostAssignments, Color.Black, CurrentRow, col)
                                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexNoCheckbox, CurrentRow, col)
                                        Next
                                    End If
                            End Select
                        Else    'The pipe is grouped

                            ' A grouped pipe clears the individual column and marks each group
                            ' column on its own. If the pipe number is in several groups, several
                            ' columns end up checked. If it is in none, no group column is
                            ' checked.
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolIndidual)

                            For col As Integer = grdcolStartGroupNames To grdcolStartGroupNames + GroupCount - 1
                                ClearGridHatching(GRD_SizeCostAssignments, CurrentRow, col)
                                ' ColData of a group column is an index into WkspGroups. For
                                ' example, a column whose ColData is 3 is checked only when
                                ' WkspGroups(3).IsPipeInGroup returns True for this pipe's Number.
                                CurrentGroup = CInt(.ColData(col))
                                If WkspGroups(CurrentGroup).IsPipeInGroup(PipeObj(WorkingObjIndex).Number) Then
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, col)
                                    SelectCol = CurrentGroup
                                Else
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                                End If
                            Next
                        End If

                        ' Exactly one of the four sizing columns is checked for any optimize
                        ' level. Example: a pipe at optlevelDiameterMaterial with
                        ' ZeroCostIfOptIsInitial = True checks grdcolSizeObjIgnoreExisting, while
                        ' the same pipe with the flag False checks grdcolSizeObject.
                        Select Case PipeObj(WorkingObjIndex).OptimizeFlag
                            Case optlevelEnum.optlevelDiameterMaterialInstallAndMaint, optlevelEnum.optlevelDiameterMaterial
                                If PipeObj(WorkingObjIndex).ZeroCostIfOptIsInitial = False Then
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolSizeObject)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObjIgnoreExisting)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                                Else
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolSizeObjIgnoreExisting)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                                End If
                            ' Both cost-only levels map to the same column, so the row cannot tell
                            ' them apart.
                            Case optlevelEnum.optlevelCostInObjective, optlevelEnum.optlevelCostReportOnly
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObjIgnoreExisting)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeIncCost)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                            ' Any level not named above, including levels added later, falls to
                            ' the don't-size, no-cost column.
                            Case Else
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObjIgnoreExisting)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeNoCost)
                        End Select
                    End If

                ' Junctions and pumps share this branch and both read from JctObj. The row is
                ' split into three bands: material (grdcolMaterialStart up to
                ' grdcolInstallationStart - 1), installation (up to grdcolMaintenanceStart - 1)
                ' and maintenance (up to the last column).
                Case sizecostTypeEnum.sizecostTypeJunction, sizecostTypeEnum.sizecostTypePump  'a junction
                    Dim GroupCount As Integer = GetNumCommonSizeGroups(GROUP_CLS.grouptypeEnum.grouptypeMaxCostPumpMaterial)
                    Dim MaxCostGroup As String
                    Dim col As Integer
                    'material
                    MaxCostGroup = JctObj(WorkingObjIndex).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaterial)
                    ' The exact string "None" from GetMaxCostGroup means no max-cost group, which
                    ' is shown by checking the first column of the band and unchecking the rest.
                    If MaxCostGroup = "None" Then
                        SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolMaterialStart)
                        For col = grdcolMaterialStart + 1 To grdcolInstallationStart - 1
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                        Next
                    Else
                        Dim CurrentGroup As Integer 'currently seleted group for object
                        Dim SelectCol As Integer 'column that should be selected
                        ' Otherwise the first column of the band is unchecked, and each other
                        ' column is checked when its group's GroupName equals the returned name.
                        ' The match is by name, not by index. If the name matches no column,
                        ' nothing in the band is checked.
                        For col = grdcolMaterialStart To grdcolInstallationStart - 1
                            ' ColData is read for every column in the band, including the first
                            ' one, whose value is then not used.
                            CurrentGroup = CInt(.ColData(col))
                            If col = grdcolMaterialStart Then
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)      'the first col, not used currently
                            Else
                                If WkspGroups(CurrentGroup).GroupName = MaxCostGroup Then
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, col)
                                Else
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                                End If
                            End If
                        Next
                    End If
                    'installation
                    MaxCostGroup = JctObj(WorkingObjIndex).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeInstallation)
                    ' The installation band follows the same rules as the material band, using its
                    ' own start column and the installation cost type.
                    If MaxCostGroup = "None" Then
                        SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolInstallationStart)
                        For col = grdcolInstallationStart + 1 To grdcolMaintenanceStart - 1
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                        Next
                    Else
                        Dim CurrentGroup As Integer 'currently seleted group for object
                        Dim SelectCol As Integer 'column that should be selected
                        For col = grdcolInstallationStart To grdcolMaintenanceStart - 1
                            CurrentGroup = CInt(.ColData(col))
                            If col = grdcolInstallationStart Then
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)      'the first col, not used currently
                            Else
                                If WkspGroups(CurrentGroup).GroupName = MaxCostGroup Then
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, col)
                                Else
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                                End If
                            End If
                        Next
                    End If
                    'maintenance
                    MaxCostGroup = JctObj(WorkingObjIndex).GetMaxCostGroup(optobjCostTypeEnum.optobjCostTypeMaintenance)
                    ' The maintenance band runs to the last grid column, so any columns added
                    ' after it are treated as maintenance group columns.
                    If MaxCostGroup = "None" Then
                        SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolMaintenanceStart)
                        For col = grdcolMaintenanceStart + 1 To .Cols - 1
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                        Next
                    Else
                        Dim CurrentGroup As Integer 'currently seleted group for object
                        Dim SelectCol As Integer 'column that should be selected
                        For col = grdcolMaintenanceStart To .Cols - 1
                            CurrentGroup = CInt(.ColData(col))
                            If col = grdcolMaintenanceStart Then
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)      'the first col, not used currently
                            Else
                                If WkspGroups(CurrentGroup).GroupName = MaxCostGroup Then
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, col)
                                Else
                                    SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                                End If
                            End If
                        Next
                    End If
                    'set checked image in junction cost change column
                    Select Case JctObj(WorkingObjIndex).SpecificJunctionType.OptimizeFlag
                        Case optlevelEnum.optlevelCostInObjective
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolSizeObject)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                        Case optlevelEnum.optlevelCostReportOnly
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeIncCost)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                        Case optlevelEnum.optlevelNone
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeNoCost)
                    End Select

                ' Every other object type reads JctObj at WorkingObjIndex. A RowData of -1 clears
                ' the whole row, as for pipes.
                Case Else   'aquires
                    If .RowData(CurrentRow) = -1 Then
                        For col As Integer = 1 To .Cols - 1
                            SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, col)
                        Next
                    Else     'some grouping
                        ' For these objects only the three change columns are set, and no group or
                        ' band column is touched. Levels not listed leave the cells unchanged.
                        Select Case JctObj(WorkingObjIndex).SpecificJunctionType.OptimizeFlag
                            Case optlevelEnum.optlevelCostInObjective
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolSizeObject)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                            Case optlevelEnum.optlevelCostReportOnly
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeIncCost)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeNoCost)
                            Case optlevelEnum.optlevelNone
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolSizeObject)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexUnchecked, CurrentRow, grdcolDontSizeIncCost)
                                SetGridRadioButtonState(GRD_SizeCostAssignments, CellCheckedSettings.flexChecked, CurrentRow, grdcolDontSizeNoCost)

                        End Select
                    End If
            End Select
        End With
    End Sub

    Private Function BuildRowID_DEAD(ByRef PipeOrJctType As Integer, Optional ByRef ObjIndex As Integer = -1) As String
    End Function

    Private Function GetPipeOrJctTypeFromID_DEAD(ByRef RowID As String) As Integer
    End Function

    Private Function GetObjIndexFromID_DEAD(ByRef RowID As String) As Integer
    End Function

    ''' <summary>
    ''' After each scroll of the grid, button placement is rerun first and then the sort icon is
    ''' placed, in that order.
    ''' </summary>
    Private Sub GRD_SizeCostAssignments_AfterScroll(sender As Object, e As C1.Win.C1FlexGrid.RangeEventArgs) Handles GRD_SizeCostAssignments.AfterScroll
        ShowHidePlaceButtons()
        PlaceSortIcon(True)
    End Sub

    Private Sub GRD_SizeCostAssignments_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_SizeCostAssignments.BeforeEdit
        ' Cancel is set before any test, so every edit request on this grid is refused, whatever
        ' the column.
        e.Cancel = True
        With GRD_SizeCostAssignments
            If MouseCol = grdcolObjType Then
                e.Cancel = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Counts flagged entries in GridSelectionArray for indices 1 through
    ''' GRD_SizeCostAssignments.Rows and stops as soon as a second one is found. Zero or one flagged
    ''' entry returns False. Example: with flags at indices 2 and 5, the count reaches 2 at index 5
    ''' and the function returns True without scanning further.
    ''' </summary>
    Private Function AreMultipleGridRowsSelected()
        Dim Count As Integer
        AreMultipleGridRowsSelected = False
        Count = 0
        ' GridSelectionArray must have an element for every index up to the current row count, or
        ' the lookup fails.
        For v As Integer = 1 To GRD_SizeCostAssignments.Rows
            If GridSelectionArray(v) Then
                Count += 1
            End If
            ' The check sits inside the loop so that the scan exits on the second hit rather than
            ' walking every row.
            If Count > 1 Then
                AreMultipleGridRowsSelected = True
                Exit For
            End If
        Next
        Return AreMultipleGridRowsSelected
    End Function

End Class
