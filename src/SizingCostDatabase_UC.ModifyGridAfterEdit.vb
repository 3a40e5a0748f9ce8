Option Compare Text

Imports C1.Win.C1FlexGrid
Imports CodeBase.CodeBase.Utility

Partial Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl


#Region "Members"


#End Region

#Region "GRD_DBModify Events"

    ''' <summary>
    ''' Stores one edited cell of the cost grid for the current object tab. For pipes, it also
    ''' pushes group-row edits to child rows and refreshes the group row's display. Column numbers
    ''' mean different fields on each tab, so each tab has its own column map below.
    ''' </summary>
    Private Sub GRD_DBModify_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_DBModify.AfterEdit
        With GRD_DBModify
            ' While the panel is locked, the edited text stays in the cell, but nothing is
            ' validated, stored, propagated or refreshed.
            If OptimizationData.PanelLockStatus(PanelID.LOCKED) Then Exit Sub
            Dim modified As Boolean = False
            ' don't change this or the changes that are made to the selectedTab, 
            ' since it will disrupt case tracking variables
            Select Case selectedTab

                Case dbObjectTypeEnum.dbPipes
                    Select Case e.Col
                        ' A failed validation exits the whole method, so the propagation and group
                        ' refresh at the end are skipped as well.
                        Case 2 'Material cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub
                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Then
                                ' At level 2 the row type is not checked, so a group row's value
                                ' is stored for that row itself. The propagation below is skipped
                                ' at this level.
                                UpdateObjectField( _
                                                dbChangeType.dbModifyMultMaterial, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                            Else
                                ' subPipes in a grouped pipes are affected separately, so there is no
                                ' need to double-modify any of the data at that level
                                ' if the user clicks in the grouped-pipes row and changes the cost
                                ' info all come here...
                                If Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                        Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                    ' Group rows are skipped here because their value reaches the
                                    ' child rows through ApplyEditToChildPipes at the end of this
                                    ' method.
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyMultMaterial, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                End If
                            End If

                        Case 3 'Installation cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Then
                                UpdateObjectField( _
                                                dbChangeType.dbModifyMultInstallation, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                            Else
                                ' if the user clicks in the grouped-pipes row and changes the cost
                                ' info all come here...
                                If Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                        Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyMultInstallation, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                End If
                            End If

                        Case 4 'Maintenance cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Then
                                UpdateObjectField( _
                                                dbChangeType.dbModifyMultMaintenance, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                            Else
                                ' if the user clicks in the grouped-pipes row and changes the cost
                                ' info all come here...
                                If Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                        Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyMultMaintenance, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                End If
                            End If

                        Case 5 'Operations (losses) cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Then
                                UpdateObjectField( _
                                                dbChangeType.dbModifyLosses_or_Operation, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                            Else
                                ' if the user clicks in the grouped-pipes row and changes the cost
                                ' info all come here...
                                If Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                        Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyLosses_or_Operation, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                End If
                            End If

                        ' Unlike the other pipe columns, a child row's Start is stored at every
                        ' level. A group row's Start is stored directly only at level 2, as the
                        ' other columns are.
                        Case 9 'Service Start duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Or _
                                    (Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                    Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then

                                ' The same thing that has to happen for the Type Data is handled here
                                UpdateObjectField( _
                                                dbChangeType.dbModifyServiceStart, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)

                                ' the old (Modify Database) method of requiring the user to enter
                                ' Service End Data if they entered Service Start Data doesn't work 
                                ' in batch mode.  Now, batch mode sets the Start value equal to the
                                ' End value if Start>End.
                                If CSng(.TextMatrix(e.Row, e.Col)) > CSng(.TextMatrix(e.Row, e.Col + 1)) Then
                                    ' The End cell is overwritten before ServiceEnd is stored, so
                                    ' the grid shows the value being stored. The stored value is
                                    ' read from the Start cell, which now matches End. Example:
                                    ' Start 12 and End 8 leave both at 12. Start 5 and End 8
                                    ' change nothing, and equal values also pass, because the test
                                    ' is strictly greater than.
                                    .TextMatrix(e.Row, e.Col + 1) = .TextMatrix(e.Row, e.Col)
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                    modified = True
                                End If
                            Else
                                ' need to correct and display Service End value only
                                ' also convert any Service End values to Service Start data
                                If CSng(.TextMatrix(e.Row, e.Col)) > CSng(.TextMatrix(e.Row, e.Col + 1)) Then
                                    ' A group row only has its displayed End raised to match Start
                                    ' here. Nothing is stored for the group row itself, and its
                                    ' child rows get the edit only through the propagation after
                                    ' the Select.
                                    .TextMatrix(e.Row, e.Col + 1) = .TextMatrix(e.Row, e.Col)
                                    modified = True
                                End If
                            End If

                        ' End is not compared with Start, so an End lower than the current Start
                        ' is accepted as entered. Only a Start edit enforces Start no later than
                        ' End.
                        Case 10 'Service End duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            If OptimizationData.OptimizeLevel = 2 Then
                                UpdateObjectField( _
                                                dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                            Else
                                ' need to correct and display Service End value only
                                ' also convert any Service End values to Service Start data
                                If Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup And _
                                        Not .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                                    UpdateObjectField( _
                                                    dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                    .TextMatrix(e.Row, e.Col), False, "", 0)
                                End If
                            End If

                    End Select

                ' Pump rows carry no group row type, so every row is stored directly. Start and
                ' End sit in columns 8 and 9 here, not 9 and 10 as on the pipes tab.
                Case dbObjectTypeEnum.dbPumps
                    Select Case e.Col
                        Case 2 'Material cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaterial, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 3 'Installation cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultInstallation, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 4 'Maintenance cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaintenance, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 5 'Operations (losses) cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyLosses_or_Operation, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        ' The next column, 9, holds the pump's End, which the check below compares
                        ' with and may overwrite.
                        Case 8 'Service Start duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            ' The same thing that has to happen for the Type Data is handled here
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceStart, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                            ' the old (Modify Database) method of requiring the user to enter
                            ' Service End Data if they entered Service Start Data doesn't work 
                            ' in batch mode.  Now, batch mode sets the Start value equal to the
                            ' End value if Start>End.
                            If CSng(.TextMatrix(e.Row, e.Col)) > CSng(.TextMatrix(e.Row, e.Col + 1)) Then
                                ' The displayed End is set before ServiceEnd is stored from the
                                ' Start cell, so grid and stored value agree. With Start 20 and
                                ' End 15, both become 20.
                                .TextMatrix(e.Row, e.Col + 1) = .TextMatrix(e.Row, e.Col)
                                UpdateObjectField( _
                                                dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                                modified = True
                            End If

                        Case 9 'Service End duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                    End Select

                ' This tab has no column 5 case, so an edit in column 5 or 6 is neither validated
                ' nor stored here. Start and End are columns 7 and 8.
                Case dbObjectTypeEnum.dbCVs
                    Select Case e.Col
                        Case 2 'Material cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaterial, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 3 'Installation cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultInstallation, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 4 'Maintenance cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaintenance, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 7 'Service Start duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            ' The same thing that has to happen for the Type Data is handled here
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceStart, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                            ' the old (Modify Database) method of requiring the user to enter
                            ' Service End Data if they entered Service Start Data doesn't work 
                            ' in batch mode.  Now, batch mode sets the Start value equal to the
                            ' End value if Start>End.
                            If CSng(.TextMatrix(e.Row, e.Col)) > CSng(.TextMatrix(e.Row, e.Col + 1)) Then
                                ' The order is the same as on the other tabs: the End cell is
                                ' raised first, then ServiceEnd is stored with the Start text.
                                .TextMatrix(e.Row, e.Col + 1) = .TextMatrix(e.Row, e.Col)
                                UpdateObjectField( _
                                                dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                                modified = True
                            End If

                        Case 8 'Service End duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                    End Select

                ' Junctions use the same layout as the CVs tab: multipliers in columns 2 to 4,
                ' Start in column 7 and End in column 8.
                Case dbObjectTypeEnum.dbJcts
                    Select Case e.Col
                        Case 2 'Material cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaterial, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 3 'Installation cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultInstallation, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 4 'Maintenance cost multiplier
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modMultipliers) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyMultMaintenance, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                        Case 7 'Service Start duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            ' The same thing that has to happen for the Type Data is handled here
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceStart, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                            ' the old (Modify Database) method of requiring the user to enter
                            ' Service End Data if they entered Service Start Data doesn't work 
                            ' in batch mode.  Now, batch mode sets the Start value equal to the
                            ' End value if Start>End.
                            If CSng(.TextMatrix(e.Row, e.Col)) > CSng(.TextMatrix(e.Row, e.Col + 1)) Then
                                ' With Start 6 and End 4, both cells read 6 afterwards, and
                                ' ServiceEnd is stored as 6.
                                .TextMatrix(e.Row, e.Col + 1) = .TextMatrix(e.Row, e.Col)
                                UpdateObjectField( _
                                                dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                                .TextMatrix(e.Row, e.Col), False, "", 0)
                                modified = True
                            End If

                        Case 8 'Service End duration
                            ' 5/25/05 - Ability to enter range strings on objects
                            ' check for validity of entry
                            If Not ValidateGRDModifyEdit(e.Row, e.Col, dbGRDModifyModifierType.modDuration) Then Exit Sub

                            ' Don't want the Object's Import/Export status to be 
                            ' affected if the new value is the same as the old value
                            UpdateObjectField( _
                                            dbChangeType.dbModifyServiceEnd, e.Row, 0, _
                                            .TextMatrix(e.Row, e.Col), False, "", 0)

                    End Select

            End Select

            ' Propagation to child pipes runs only on the pipes tab, only below level 2, and only
            ' when a group row was edited. At level 2 the group row's value was already stored
            ' directly above.
            If selectedTab = dbObjectTypeEnum.dbPipes And Not OptimizationData.OptimizeLevel = 2 Then
                If .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowCostGroup Or _
                        .RowData(e.Row) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup Then
                    ' Column 1 is the checkbox for the group's cost columns 2 to 5, and column 6
                    ' is the checkbox for its type columns 9 and 10. Each checkbox gates only its
                    ' own columns, so one can propagate while the other does not.
                    If .GetCellCheck(e.Row, 1) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' When the user clicks a cost data cell in the group row, apply 
                        ' that data to all checked items
                        If e.Col >= 2 And e.Col <= 5 Then
                            ' The callback is applied to the child rows of this group row. It runs
                            ' only for the cost columns, 2 to 5.
                            ApplyEditToChildPipes(e.Row, AddressOf ApplyCostGroupCheckCostDataAfterEdit)
                        End If
                    End If

                    If .GetCellCheck(e.Row, 6) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                        ' When the user clicks a type data cell in the group row, apply 
                        ' that data to all checked items
                        ' only Start and End duration need be checked
                        If e.Col >= 9 And e.Col <= 10 Then
                            ' This also runs for a Start edit that raised the group row's End to
                            ' match, and that End is already in the grid at this point.
                            ApplyEditToChildPipes(e.Row, AddressOf ApplyCostGroupCheckTypeDataAfterEdit)
                        End If
                    End If
                End If
            End If

            ' This block runs at every OptimizeLevel and for both group and child rows. It also
            ' runs after a child edit whose group checkbox is checked, but in that case the group
            ' cell is left as the user or propagation set it.
            If selectedTab = dbObjectTypeEnum.dbPipes Then
                ' for service data ranges, if new Start date is greater than the Start 
                ' date of the group row, change the group Start data to this range too.

                Dim groupRowIndex As Integer = 0
                ' find the group row for this subPipeRow
                For candRow As Integer = e.Row To 0 Step -1
                    ' The upward scan stops at the first group row at or above e.Row, so a group
                    ' row finds itself. If no group row lies at or above e.Row, groupRowIndex
                    ' stays 0.
                    If (.RowData(candRow) = dbGRDModifyPipeRowTypeEnum.rowCostGroup) Or _
                            (.RowData(candRow) = dbGRDModifyPipeRowTypeEnum.rowNoCostGroup) Then
                        groupRowIndex = candRow
                        Exit For
                    End If
                Next

                ' Edits in columns 6 to 8 change neither the group row nor its display.
                If e.Col >= 2 And e.Col <= 5 Then
                    ' check for change in check state in case last sub-row 
                    ' was unchecked
                    If .GetCellCheck(groupRowIndex, 1) = CheckEnum.Unchecked Then
                        ' While the cost checkbox is unchecked, the group cell shows the value
                        ' GetRangeStringForModifyGrid builds for that group rather than a typed
                        ' value.
                        .TextMatrix(groupRowIndex, e.Col) = _
                                    GetRangeStringForModifyGrid(groupRowIndex, e.Col, dbGRDModifyModifierType.modMultipliers)
                    End If
                ElseIf e.Col >= 9 And e.Col <= 10 Then
                    ' check for change in check state in case last sub-row 
                    ' was unchecked
                    If .GetCellCheck(groupRowIndex, 6) = CheckEnum.Unchecked Then
                        ' The group row's display cell is rebuilt from GetRangeStringForModifyGrid
                        ' for that group, only while its type checkbox is unchecked.
                        .TextMatrix(groupRowIndex, e.Col) = _
                                    GetRangeStringForModifyGrid(groupRowIndex, e.Col, dbGRDModifyModifierType.modDuration)

                        ' 7/16/05 - end should be around too
                        .TextMatrix(groupRowIndex, 10) = _
                                    GetRangeStringForModifyGrid(groupRowIndex, 10, dbGRDModifyModifierType.modDuration)
                    End If
                End If
            End If

        End With

    End Sub

#End Region

End Class
