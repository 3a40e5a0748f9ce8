Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Partial Friend Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

#Region "Internally Used Data"

#End Region

#Region "Manual Code for Variable Editor Combo Box"
    Private Sub CMB_VariableEditor_DropDownClosed(sender As Object, e As EventArgs) Handles CMB_VariableEditor.DropDownClosed
        Dim typcode As Integer

        '''
        'The closed dropdown corresponds to the current cell in the grid
        '   Just set it equal to what is in the combo box
        ''
        Dim row As Integer = FilledRow
        Dim col As Integer = FilledCol
        With GRD_Variables
            Dim val As String = CMB_VariableEditor.SelectedItem.ToString()

            '''
            'Check to see if the value changed
            '
            If val = .TextMatrix(row, col) Then
                '''
                'It didn't change: exit
                '
                Exit Sub
            End If

            '''
            'Put the selected value in the grid
            '
            .TextMatrix(row, col) = val

            '''
            'Modify other cells if we chose a different type in column 2
            '   Can change column 3, 4, or 5
            '
            Dim index As Integer
            Dim insideorinlet As Boolean
            Dim count As Integer
            Select Case col
                Case 4
                    ' If the new primary object equals the second variable, column 6 goes back to
                    ' None. A row never keeps the same object as both variables.
                    If (val = .TextMatrix(row, 6)) Then
                        .TextMatrix(row, 6) = NullConstant
                    End If
                Case 2
                    'Change has been made to the Variable Type Editor
                    Select Case val
                        Case JunctionConstant
                            'Assign something to Column 3
                            If (NumJctTypesSortedValidVariables > 0) Then
                                .TextMatrix(row, 3) = JctTypesSortedValidVariables(1)
                                typcode = GetJctTypeFromName(JctTypesSortedValidVariables(1))
                                ' A flexcpData of "1" marks a cell as edited through a combo box
                                ' and "0" as a plain cell. Each write below sets the flag together
                                ' with the text so the two stay in step.
                                .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = "1"    'combo box
                            Else
                                ' A typcode of 0 means no junction type here, and the typcode > 0
                                ' checks below turn columns 4 and 5 into plain cells. In other
                                ' places 0 is the pipe type code.
                                typcode = 0
                                .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = "0"    'no combo
                            End If

                            If (typcode > 0) Then
                                'There are instances: fill it in
                                insideorinlet = True
                                count = 1 'this is fine as count is not used, only the first is found.
                                index = GetFirstJctIndexOfType(typcode, insideorinlet, count)
                                .TextMatrix(row, 4) = GetObjNameAndNumber(objtypesEnum.objtypeJct, JctIndicesSorted(index), NumJctIndices, JctIndicesSorted)
                                .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                            Else
                                'There are no instances of this type: clear the number cell
                                .TextMatrix(row, 4) = ""
                                .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "0"    'no combo
                            End If

                            'Repopulate the variable type, and set Variable 2 to None
                            If (typcode > 0) Then
                                .TextMatrix(row, 5) = GetGSCVarText(typcode, -1)
                                .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "1"    'combo box
                            Else
                                .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0"    'no combo
                            End If
                            ' Any change of object type drops the second variable and reapplies
                            ' default bounds. Both belong to the object the row had before.
                            .TextMatrix(row, 6) = NullConstant
                            AddDefaultVariableBounds(row)
                        Case PipeConstant
                            .Cell(CellPropertySettings.flexcpData, row, 2) = "1"    'combo box
                            .TextMatrix(row, 3) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 3) = "0"    'no combo
                            ' For pipes the first pipe is chosen by passing 0 rather than a
                            ' looked-up sorted index.
                            .TextMatrix(row, 4) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                            .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                            .TextMatrix(row, 5) = GetGSCVarText(0, -1)
                            .Cell(CellPropertySettings.flexcpData, row, 5) = "1"    'combo box
                            .TextMatrix(row, 6) = NullConstant
                            AddDefaultVariableBounds(row)
                    End Select

                Case 3
                    'Change has been made to the Variable Number Editor
                    Select Case .TextMatrix(row, 2)
                        Case JunctionConstant
                            typcode = GetJctTypeFromName(val)
                            insideorinlet = True
                            count = 1 'this is fine as count is not used, only the first is found.
                            index = GetFirstJctIndexOfType(typcode, insideorinlet, count)
                            ' Index 0 means no junction of this type was found, which matches the
                            ' 1-based sorted index lists.
                            If (index > 0) Then
                                'There are instances: fill it in
                                .TextMatrix(row, 4) = GetObjNameAndNumber(objtypesEnum.objtypeJct, JctIndicesSorted(index), NumJctIndices, JctIndicesSorted)
                            Else
                                'There are no instances of this type: clear the number cell
                                .TextMatrix(row, 4) = ""
                            End If

                            'Repopulate the variable type, and set Variable 2 to None
                            .TextMatrix(row, 5) = GetGSCVarText(typcode, -1)
                            AddDefaultVariableBounds(row)
                            .TextMatrix(row, 6) = NullConstant
                        Case PipeConstant
                            'Pipes Need no action
                    End Select

                ' Column 5 changed. The key is the second variable when one is set, else the
                ' primary object. Every other row whose column 4 or 6 equals that key gets this
                ' row's parameter and fresh default bounds. Example: this row has object J5 and
                ' column 6 None, and another row has J5 in column 6; that row's column 5 becomes
                ' this row's parameter.
                Case 5
                    'Change has been made to the Variable Value Editor
                    '   Check to see if you should change any minima and maxima
                    '   0.  Robustify the bounds
                    AddDefaultVariableBounds(row)
                    '   1.  If the number or second variable choices match any other cells, put the max and min bounds the same in 5 and 7
                    Dim check As String = ""
                    If (.TextMatrix(row, 6) = NullConstant) Then
                        check = .TextMatrix(row, 4)
                    Else
                        check = .TextMatrix(row, 6)
                    End If
                    ' An empty key is skipped. A junction type with no instances leaves column 4
                    ' as "", and without this check every row with an empty column 4 or 6 would
                    ' match.
                    If (Not String.IsNullOrEmpty(check)) Then
                        For i As Integer = 1 To .Rows - 1
                            If (i <> row) Then
                                If (.TextMatrix(i, 6) = check) Or (.TextMatrix(i, 4) = check) Then
                                    .TextMatrix(i, 5) = .TextMatrix(row, 5)
                                    AddDefaultVariableBounds(i)
                                ElseIf (.TextMatrix(i, 4) = check) Then
                                    'Do nothing!
                                End If
                            End If
                        Next
                    End If
                    '   2.  If the number or second variable choice has changed,
                    '       check to see if it matches any row, if so put the mins and maxes there
                    AddDefaultVariableBounds(row)
                ' Column 6 changed. This row takes the parameter (column 5) and both bounds
                ' (columns 7 and 8) from the first other row whose primary object equals the new
                ' second variable. Only the first match is used, and with no match the row is left
                ' as it was.
                Case 6
                    'Change has been made to the Variable Value Editor
                    '   If the number matches something else, update the bounds
                    If (.TextMatrix(row, 6) <> NullConstant) Then
                        Dim check As String
                        check = .TextMatrix(row, 6)
                        For i As Integer = 1 To .Rows - 1
                            If (i <> row) Then
                                If (.TextMatrix(i, 4) = check) Then
                                    .TextMatrix(row, 5) = .TextMatrix(i, 5)
                                    .TextMatrix(row, 7) = .TextMatrix(i, 7)
                                    .TextMatrix(row, 8) = .TextMatrix(i, 8)
                                    Exit For
                                End If
                            End If
                        Next
                    End If
            End Select
        End With
        'Redraw Grid
        GRD_Variables.AutoSizeCols(2, 8, 20)
    End Sub

    ''' <summary>
    ''' Typed keys are swallowed, so the cell value only ever comes from the list. The cascades
    ''' below compare cell text to exact list strings, which depends on this.
    ''' </summary>
    Private Sub CMB_VariableEditor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_VariableEditor.KeyPress
        e.Handled = True
    End Sub

#End Region

#Region "Manual Code for Goal Editor Combo Box"
    Private Sub CMB_GoalEditor_DropDownClosed(sender As Object, e As EventArgs) Handles CMB_GoalEditor.DropDownClosed
        Dim typcode As Integer

        '''
        'The closed dropdown corresponds to the current cell in the grid
        '   Just set it equal to what is in the combo box
        ''
        Dim row As Integer = FilledGoalRow
        Dim col As Integer = FilledGoalCol
        With GRD_Goals
            Dim val As String = CMB_GoalEditor.SelectedItem.ToString()

            '''
            'Check to see if the value changed
            '
            If val = .TextMatrix(row, col) Then
                '''
                'It didn't change: exit
                '
                Exit Sub
            End If

            '''
            'Put the selected value in the grid
            '
            .TextMatrix(row, col) = val

            '''
            'Modify other cells if we chose a different type in column 2
            '   Can change column 3, 4, or 5
            '
            Dim index As Integer    'Used to pass type code back/forth
            Dim insideorinlet As Boolean 'actually isinside
            Dim count As Integer 'actually count of which object of the combo box group to use
            Dim searchterm As String    'comparison value
            Dim unittype As Integer

            'Which column was changed?
            Select Case col
                'Case 1: Check Box is checked on this row, no action needed

                Case 2
                    'Change has been made to the Goal Type Editor
                    'Do some cleanup for the differential constant
                    Select Case val
                        ' Point and Differential goals cannot use a group kind in column 3. If one
                        ' is set, the row is reset to the first pipe on both goal objects, with no
                        ' inlet/inside choice and an Equal comparison.
                        Case DifferentialConstant, PointConstant
                            Dim chosengoalgroup As String = .TextMatrix(row, 3)
                            'I just changed a differential goal; update column 3 to a valid goal group
                            If (chosengoalgroup = GroupMaxMinConstant OrElse chosengoalgroup = GroupSumConstant) Then
                                .TextMatrix(row, 3) = PipeConstant
                                .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = "1"    'combo box
                                .TextMatrix(row, 4) = GetGSCGoalText(0, 1)
                                .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1" 'combo box
                                'Not only that, but set col7 (units), col8(goal 1), col9(goal 1 io), col10 (goal 2), col11(goal 2 io), col12(tgt), col13 (comp)
                                .TextMatrix(row, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1" 'combo box
                                .TextMatrix(row, 9) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0" 'text box
                                .TextMatrix(row, 10) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "1" 'combo box
                                .TextMatrix(row, 11) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                                .TextMatrix(row, 5) = EqualConstant
                                .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0" 'text box
                            End If
                    End Select

                    'Now handle goal 2 (columns 10 and 11)
                    'Only differential goals have 2nd goal options
                    Select Case val
                        ' A Differential goal starts with goal 2 identical to goal 1, including
                        ' whether each cell is a combo box.
                        Case DifferentialConstant
                            .TextMatrix(row, 10) = .TextMatrix(row, 8)
                            .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = .Cell(CellPropertySettings.flexcpData, row, 8, row, 8)
                            .TextMatrix(row, 11) = .TextMatrix(row, 9)
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = .Cell(CellPropertySettings.flexcpData, row, 9, row, 9)
                            .TextMatrix(row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0" 'text box
                        Case PointConstant
                            .TextMatrix(row, 10) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "0" 'text box
                            .TextMatrix(row, 11) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                            Select Case .TextMatrix(row, 3)
                                Case PipeConstant
                                    .TextMatrix(row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0" 'text box
                                Case Else
                                    .TextMatrix(row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0" 'text box
                            End Select
                        ' Pipe and junction kinds are kept. Any other kind is replaced by the
                        ' first max/min group when any exist, else by the first sum group.
                        Case GroupConstant
                            .TextMatrix(row, 10) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "0" 'text box
                            .TextMatrix(row, 11) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                            searchterm = .TextMatrix(row, 3)
                            Select Case searchterm
                                Case PipeConstant, JunctionConstant
                                    'No change needed
                                Case Else
                                    .TextMatrix(row, 6) = ""
                                    ' Max/min groups get a Greater comparison the user can change.
                                    ' Sum groups get a fixed Equal.
                                    If (NumValidGroupMaxMinGoals > 0) Then
                                        .TextMatrix(row, 3) = GroupMaxMinConstant
                                        .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = "1"    'combo box
                                        .TextMatrix(row, 8) = GroupsSortedValidMaxMinGoals(1)
                                        .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1"    'combo box
                                        typcode = GroupSortedMaxMinGoalTypes(1)
                                        index = 0
                                        ' The type must have at least one goal that passes
                                        ' IsValidGoalForApp_Arrow, because this upward scan from
                                        ' index 0 has no other exit. The same holds for every scan
                                        ' of this form below.
                                        While (Not IsValidGoalForApp_Arrow(typcode, index))
                                            'Try further ones
                                            index += 1
                                        End While
                                        .TextMatrix(row, 4) = GetGSCGoalText(typcode, index)
                                        .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                                        .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(typcode, index, False))
                                        .Cell(CellPropertySettings.flexcpData, row, 7, row, 7) = "1"    'combo box OK
                                        .TextMatrix(row, 5) = GreaterConstant
                                        .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "1"    'combo box
                                        ' Only goals that can be evaluated at inlet or inside get
                                        ' a column 9 combo box, starting at Inlet. Others show NA
                                        ' as a plain cell.
                                        If Not GetGSCGoalInOutType(typcode, index) Then
                                            .TextMatrix(row, 9) = NAConstant
                                            .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"  'text box
                                        Else
                                            .TextMatrix(row, 9) = InletConstant
                                            .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "1"  'combo box
                                        End If
                                    Else
                                        .TextMatrix(row, 3) = GroupSumConstant
                                        .Cell(CellPropertySettings.flexcpData, row, 3, row, 3) = "1"    'combo box
                                        ' When there are no max/min groups, at least one sum group
                                        ' must exist, because (1) is read without a count check.
                                        .TextMatrix(row, 8) = GroupsSortedValidSumGoals(1)
                                        .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1"    'combo box
                                        ' Sum groups use type code -1, pipes 0, and junctions
                                        ' their type code from GetJctTypeFromName.
                                        typcode = -1
                                        .TextMatrix(row, 4) = GetGSCGoalText(typcode, 0)
                                        .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                                        .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(typcode, 0, False))
                                        .Cell(CellPropertySettings.flexcpData, row, 7, row, 7) = "1"    'combo box
                                        .TextMatrix(row, 5) = EqualConstant
                                        .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0"    'text box
                                        .TextMatrix(row, 9) = NAConstant
                                        .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"    'text box
                                    End If
                            End Select
                    End Select
                    ' Goal type decides whether goal 2 is used, so column visibility is refreshed
                    ' after every type change.
                    ShowHideDifferentialGoalColumns()

                Case 3
                    'Change has been made to the Goal Number Editor
                    Select Case val
                        Case GroupMaxMinConstant
                            ' Here index carries a type code and count carries the goal index
                            ' within that type.
                            index = GetGroupSortedObjTypeFromName(GroupsSortedValidMaxMinGoals(1))
                            .TextMatrix(row, 8) = GroupsSortedValidMaxMinGoals(1)
                            .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1"    'combo box
                            count = 0
                            While (Not IsValidGoalForApp_Arrow(index, count))
                                'Try further ones
                                count += 1
                            End While
                            .TextMatrix(row, 4) = GetGSCGoalText(index, count)
                            .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                            ' Units depend on whether the row is differential. A negative unit
                            ' type is shown as "None".
                            unittype = GetGSCGoalUnitType(index, count, IsDifferentialGoal(row))
                            If (unittype >= 0) Then
                                .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(unittype)
                            Else
                                .TextMatrix(row, 7) = "None"
                            End If

                            If (GetGSCGoalInOutType(index, count)) Then
                                .TextMatrix(row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "1"  'combo box
                            Else
                                .TextMatrix(row, 9) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"  'text box
                            End If
                            .TextMatrix(row, 10) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "0" 'text box
                            .TextMatrix(row, 11) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                            .TextMatrix(row, 5) = GreaterConstant
                            .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "1"    'combo box

                        Case GroupSumConstant
                            index = -1
                            .TextMatrix(row, 8) = GroupsSortedValidSumGoals(1)
                            .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1"    'combo box
                            count = 0
                            While (Not IsValidGoalForApp_Arrow(index, count))
                                'Try further ones
                                count += 1
                            End While
                            .TextMatrix(row, 4) = GetGSCGoalText(index, count)
                            .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                            unittype = GetGSCGoalUnitType(index, count, IsDifferentialGoal(row))
                            If (unittype >= 0) Then
                                .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(unittype)
                            Else
                                .TextMatrix(row, 7) = "None"
                            End If

                            If (GetGSCGoalInOutType(index, count)) Then
                                .TextMatrix(row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "1"  'combo box
                            Else
                                .TextMatrix(row, 9) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"  'text box
                            End If
                            .TextMatrix(row, 10) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "0" 'text box
                            .TextMatrix(row, 11) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                            .TextMatrix(row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0"    'text box

                        ' Pipe, or a junction type by name. Column 8 stays a combo box even when
                        ' it is emptied because no junction of the type exists.
                        Case Else   'Could be group, junction, or pipe
                            If (val = PipeConstant) Then
                                typcode = 0
                                .TextMatrix(row, 8) = GetObjNameAndNumber(objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                            Else
                                typcode = GetJctTypeFromName(val)
                                insideorinlet = True
                                count = 1 'this is fine as count is not used, only the first is found.
                                index = GetFirstJctIndexOfType(typcode, insideorinlet, count)
                                If (index > 0) Then
                                    'There are instances: fill it in
                                    .TextMatrix(row, 8) = GetObjNameAndNumber(objtypesEnum.objtypeJct, JctIndicesSorted(index), NumJctIndices, JctIndicesSorted)
                                Else
                                    'There are no instances of this type: clear the number cell
                                    .TextMatrix(row, 8) = ""
                                End If
                            End If
                            .Cell(CellPropertySettings.flexcpData, row, 8, row, 8) = "1"    'combo box
                            count = 0
                            While (Not IsValidGoalForApp_Arrow(typcode, count))
                                'Try further ones
                                count += 1
                            End While
                            .TextMatrix(row, 4) = GetGSCGoalText(typcode, count)
                            .Cell(CellPropertySettings.flexcpData, row, 4, row, 4) = "1"    'combo box
                            unittype = GetGSCGoalUnitType(typcode, count, IsDifferentialGoal(row))
                            If (unittype >= 0) Then
                                .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(unittype)
                            Else
                                .TextMatrix(row, 7) = "None"
                            End If

                            'Goal must be one that can be evaluated at inlet or inside, so
                            If (GetGSCGoalInOutType(typcode, count)) Then
                                .TextMatrix(row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "1"  'combo box
                            Else
                                .TextMatrix(row, 9) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"  'text box
                            End If

                            'Handle the secondary goals if needed
                            If (.TextMatrix(row, 2) = DifferentialConstant) Then
                                .TextMatrix(row, 10) = .TextMatrix(row, 8)
                                .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = .Cell(CellPropertySettings.flexcpData, row, 8, row, 8)
                                .TextMatrix(row, 11) = .TextMatrix(row, 9)
                                .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = .Cell(CellPropertySettings.flexcpData, row, 9, row, 9)
                            Else
                                .TextMatrix(row, 10) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 10, row, 10) = "0" 'text box
                                .TextMatrix(row, 11) = NAConstant
                                .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0" 'text box
                            End If

                            .TextMatrix(row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, row, 5, row, 5) = "0"    'text box
                    End Select

                ' Column 4 changed. The type code is rebuilt from column 3 with the same mapping
                ' used elsewhere: max/min group from the group named in column 8, sum group -1,
                ' pipe 0, otherwise the junction type.
                Case 4
                    'Change has been made to the Goal Value Editor
                    '   Gotta fill in the goal units
                    searchterm = .TextMatrix(row, 3)
                    Select Case searchterm
                        Case GroupMaxMinConstant
                            searchterm = .TextMatrix(row, 8)
                            typcode = GetGroupSortedObjTypeFromName(searchterm)
                        Case GroupSumConstant
                            typcode = -1
                        Case PipeConstant
                            typcode = 0
                        Case Else
                            typcode = GetJctTypeFromName(.TextMatrix(row, 3))
                    End Select
                    index = GetGSCGoalIndexFromText(typcode, val)

                    unittype = GetGSCGoalUnitType(typcode, index, IsDifferentialGoal(row))
                    If (unittype >= 0) Then
                        .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(unittype)
                    Else
                        .TextMatrix(row, 7) = "None"
                    End If

                    If GetGSCGoalInOutType(typcode, index) Then
                        .TextMatrix(row, 9) = InletConstant
                        .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "1"  'combo box
                        ' Goal 2's inlet/inside cell follows goal 1's only for Differential goals.
                        If (.TextMatrix(row, 2) = DifferentialConstant) Then
                            .TextMatrix(row, 11) = InletConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "1"  'combo box
                        Else
                            .TextMatrix(row, 11) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0"  'text box
                        End If
                    Else
                        .TextMatrix(row, 9) = NAConstant
                        .Cell(CellPropertySettings.flexcpData, row, 9, row, 9) = "0"  'text box
                        .TextMatrix(row, 11) = NAConstant
                        .Cell(CellPropertySettings.flexcpData, row, 11, row, 11) = "0"  'text box
                    End If

                ' Column 8 changed. Only max/min groups are handled, because a new group can have
                ' a different object type, so its type code is looked up again. The current
                ' parameter is kept if still valid; otherwise the first valid one from index 0 is
                ' used.
                Case 8
                    'Change has been made to the Goal Object Editor
                    '   Gotta fill in the goal unit, in case it changed
                    If (.TextMatrix(row, 3) = GroupMaxMinConstant) Then
                        Dim objname As String = .TextMatrix(row, 8)
                        typcode = GetGroupSortedObjTypeFromName(objname)
                        searchterm = .TextMatrix(row, 4)
                        index = GetGSCGoalIndexFromText(typcode, searchterm)
                        If Not IsValidGoalForApp_Arrow(typcode, index) Then
                            index = 0
                        End If
                        While (Not IsValidGoalForApp_Arrow(typcode, index))
                            'Try further ones
                            index += 1
                        End While
                        .TextMatrix(row, 4) = GetGSCGoalText(typcode, index)
                        .TextMatrix(row, 7) = ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(typcode, index, IsDifferentialGoal(row)))
                    End If
            End Select

            'Redraw the grid
            .AutoSizeCols(2, 13, 20)
        End With
    End Sub

    ''' <summary>
    ''' Typed keys are swallowed so goal cells only hold list items. The type-code lookups by name
    ''' in this handler need exact text.
    ''' </summary>
    Private Sub CMB_GoalEditor_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_GoalEditor.KeyPress
        e.Handled = True
    End Sub

#End Region
End Class
