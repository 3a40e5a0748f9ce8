' Drives the goals grid GRD_Goals in this user control. The buttons check, uncheck or invert the
' checkbox column 1, and move the selected goal row up or down. Moving a row renumbers column 0
' and refreshes which move buttons are enabled. When the CMB_GoalEditor dropdown closes, the
' chosen item is written into the cell at FilledGoalRow/FilledGoalCol, and the dependent columns
' of that row are reset so the row stays consistent. Those columns are goal text 4, operator 5,
' unit 7, object 8, in/out 9 and the second object/in-out pair 10–11, and most text writes are
' paired with a flexcpData flag of "1" or "0". GoalUnitText supplies the unit text shared by these
' resets.
Imports C1.Win.C1FlexGrid.Classic

Partial Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

    Private Sub BTN_SelectGridGoal_All_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGridGoal_All.Click

        ' When EXE_Mode is True, any runtime error jumps to Err_Renamed, which just ends the Sub,
        ' so the click fails silently; otherwise errors propagate to the caller.
        If EXE_Mode = True Then On Error GoTo Err_Renamed

        Dim Col As Integer = 1
        With GRD_Goals
            ' One range write covers rows 1 through Rows-1 of column 1, leaving the fixed header
            ' row 0 untouched.
            .Cell(CellPropertySettings.flexcpChecked, 1, Col, .Rows - 1, Col) = CellCheckedSettings.flexChecked
        End With
        Exit Sub
Err_Renamed:
    End Sub


    Private Sub BTN_SelectGridGoal_Invert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGridGoal_Invert.Click

        If EXE_Mode = True Then On Error GoTo Err_Renamed

        Dim Row As Integer
        Dim Col As Integer = 1
        With GRD_Goals
            ' Each row is toggled separately because a single range write cannot flip rows to
            ' different states; any state other than flexChecked becomes checked.
            For Row = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = CellCheckedSettings.flexChecked Then
                    .Cell(CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = CellCheckedSettings.flexUnchecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, Row, Col, Row, Col) = CellCheckedSettings.flexChecked
                End If
            Next Row
        End With
        Exit Sub
Err_Renamed:
    End Sub

    Private Sub BTN_SelectGridGoal_None_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SelectGridGoal_None.Click

        If EXE_Mode = True Then On Error GoTo Err_Renamed

        Dim Col As Integer = 1
        With GRD_Goals
            ' Same range as the select-all handler, but writes unchecked.
            .Cell(CellPropertySettings.flexcpChecked, 1, Col, .Rows - 1, Col) = CellCheckedSettings.flexUnchecked
        End With
        Exit Sub
Err_Renamed:
    End Sub

    Private Sub BTN_MoveGoal_Up_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveGoal_Up.Click

        With GRD_Goals
            Dim RowIndex As Long

            ' The current row is captured before RowPosition rearranges the grid, because the
            ' later renumbering and reselection are based on the original position.
            RowIndex = .Row
            ' A Row of 0 or less means no data row is selected (row 0 is the header), so only a
            ' warning is shown.
            If .Row > 0 Then

                ' Row 1 is the top data row, so an Up click there does nothing and shows no
                ' message.
                If .Row > 1 Then
                    ' Moving the row to position RowIndex-1 pushes the row that was above it down
                    ' into RowIndex.
                    .RowPosition(RowIndex) = RowIndex - 1
                    ' Column 0 holds each row's sequence number, so both affected rows are
                    ' renumbered by their new positions; for example, moving row 3 up writes "2"
                    ' to the moved row and "3" to the displaced one.
                    .TextMatrix(RowIndex, 0) = "" & RowIndex
                    .TextMatrix(RowIndex - 1, 0) = "" & (RowIndex - 1)
                    ' Selection follows the moved row across columns 1 to 13, so repeated clicks
                    ' keep moving the same goal.
                    .Row = RowIndex - 1
                    .RowSel = RowIndex - 1
                    .Col = 1
                    .ColSel = 13
                    .Focus()
                End If

            Else

                Dim Message As String = "No row is selected for moving."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

            End If

        End With
        With GRD_Goals

            ' Button states are recomputed after every click, moved or not: being on the top data
            ' row disables Up, and being on the last row (Rows-1) disables Down.
            If .Row = 1 Then
                BTN_MoveGoal_Up.Enabled = False
            Else
                BTN_MoveGoal_Up.Enabled = True
            End If
            If .Row = .Rows - 1 Then
                BTN_MoveGoal_Down.Enabled = False
            Else
                BTN_MoveGoal_Down.Enabled = True
            End If

        End With
    End Sub

    Private Sub BTN_MoveGoal_Down_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_MoveGoal_Down.Click

        With GRD_Goals
            Dim RowIndex As Long

            ' Same flow as the Up handler, mirrored toward the bottom of the grid.
            RowIndex = .Row

            If .Row > 0 Then
                ' Rows-1 is the last row, so a Down click there does nothing.
                If .Row < .Rows - 1 Then
                    .RowPosition(RowIndex) = RowIndex + 1
                    ' The displaced row now sits at RowIndex and the moved row at RowIndex+1; for
                    ' example, moving row 2 down writes "2" and "3" respectively.
                    .TextMatrix(RowIndex, 0) = "" & RowIndex
                    .TextMatrix(RowIndex + 1, 0) = "" & (RowIndex + 1)
                    .Row = RowIndex + 1
                    .RowSel = RowIndex + 1
                    .Col = 1
                    .ColSel = 13
                    .Focus()
                End If
            Else

                Dim Message As String = "No row is selected for moving."
                ShowMessage(Message, MessageBoxButtons.OK, MessageBoxIcon.Warning, Me)

            End If

        End With

        ' Same enable rules as after an Up move, so both handlers leave the buttons in matching
        ' states.
        With GRD_Goals

            If .Row = 1 Then
                BTN_MoveGoal_Up.Enabled = False
            Else
                BTN_MoveGoal_Up.Enabled = True
            End If
            If .Row = .Rows - 1 Then
                BTN_MoveGoal_Down.Enabled = False
            Else
                BTN_MoveGoal_Down.Enabled = True
            End If

        End With
    End Sub

    ''' <summary>
    ''' Returns the two items joined by "|", giving PipeConstant followed by JunctionConstant, in
    ''' the form of a FlexGrid combo list.
    ''' </summary>
    Private Function BuildComboListVariableObjects() As String

        Dim ComboList As String = ""

        ComboList += PipeConstant
        ComboList += "|"
        ComboList += JunctionConstant

        Return ComboList

    End Function

    Private Sub CMB_GoalEditor_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMB_GoalEditor.DropDownClosed

        ' The target cell comes from FilledGoalRow/FilledGoalCol rather than the grid's current
        ' Row/Col, so these must identify the edited cell before the dropdown closes.
        Dim Row As Integer = FilledGoalRow
        Dim Col As Integer = FilledGoalCol

        With GRD_Goals

            'exit if no item selected
            If CMB_GoalEditor.SelectedItem Is Nothing Then Exit Sub
            ' The selected item's text is compared with the cell's current text, and an unchanged
            ' value leaves the whole row as it was.
            Dim NewCellString As String = CMB_GoalEditor.SelectedItem.ToString
            'exit if no change from existing value
            If NewCellString = .TextMatrix(Row, Col) Then Exit Sub

            ' The new value is written before the dependent columns are reset, so any later read
            ' of this cell within the branches below sees the new value.
            .TextMatrix(Row, Col) = NewCellString
            'handle meta var if switching to generic constant type
            Select Case Col
                ' Column 2 holds the goal kind (differential, point or group), which decides
                ' whether the second object pair in columns 10–11 is used.
                Case 2
                    'handle switching to or from differential goal: put in complete goal signature
                    Select Case NewCellString
                        ' First pass: switching a group row (column 3 is a group max/min or group
                        ' sum) to differential or point first rebuilds it as a default pipe goal,
                        ' then the second Select below adjusts it for the chosen kind.
                        Case DifferentialConstant, PointConstant
                            Select Case .TextMatrix(Row, 3)

                                Case GroupMaxMinConstant, GroupSumConstant
                                    .TextMatrix(Row, 3) = PipeConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 3, Row, 3) = "1"
                                    ' Goal type 0 is the pipe type, as in the column 3 and 4
                                    ' branches; here the goal index is fixed at 1 instead of being
                                    ' found by the validity scan used elsewhere.
                                    .TextMatrix(Row, 4) = Optimization_Mod.GetGSCGoalText(0, 1)
                                    .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"
                                    'make cell valid
                                    .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                    .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"
                                    'differential G is off, but go ahead and set to Not Applicable
                                    .TextMatrix(Row, 9) = "NA"
                                    ' In/out columns set to "NA" are always paired with data flag
                                    ' "0" in this handler, while real values get "1".
                                    .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                                    .TextMatrix(Row, 10) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                                    .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "1"
                                    .TextMatrix(Row, 11) = "NA"
                                    .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"

                                    .TextMatrix(Row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"

                            End Select
                    End Select

                    ' Second pass, applied whether or not the group reset above ran.
                    Select Case NewCellString

                        Case DifferentialConstant

                            ' A differential goal starts with its second end copied from the
                            ' first, covering the text and data flag of both object and in/out.
                            .TextMatrix(Row, 10) = .TextMatrix(Row, 8)
                            .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8)
                            .TextMatrix(Row, 11) = .TextMatrix(Row, 9)
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9)

                            .TextMatrix(Row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"

                        Case PointConstant

                            ' A point goal uses only one object, so the second pair is set to
                            ' "NA".
                            .TextMatrix(Row, 10) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"
                            .TextMatrix(Row, 11) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"

                            ' Both branches write the same equal operator, so a point goal ends
                            ' with EqualConstant whatever column 3 holds.
                            Select Case .TextMatrix(Row, 3)
                                Case PipeConstant
                                    .TextMatrix(Row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"
                                Case Else
                                    .TextMatrix(Row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"
                            End Select

                        ' A group goal also clears the second pair; if column 3 is not already a
                        ' group type, the row is converted to one.
                        Case GroupConstant

                            .TextMatrix(Row, 10) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"
                            .TextMatrix(Row, 11) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"

                            'update goal type and props controls if special constant, or goal type has changed
                            If .TextMatrix(Row, 3) <> GroupMaxMinConstant AndAlso .TextMatrix(Row, 3) <> GroupSumConstant Then
                                'only need to check these if type switched to custom group goal
                                .TextMatrix(Row, 6) = ""

                                ' Group max/min is preferred whenever any valid max/min groups
                                ' exist; otherwise the row falls back to group sum. Either way,
                                ' entry 1 of the sorted group list is used as the default group.
                                If NumValidGroupMaxMinGoals > 0 Then
                                    .TextMatrix(Row, 3) = GroupMaxMinConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 3, Row, 3) = "1"
                                    .TextMatrix(Row, 8) = GroupsSortedValidMaxMinGoals(1)
                                    .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"
                                    'make cell valid
                                    Dim GoalType As Integer
                                    Dim GoalIndex As Integer
                                    ' The goal type is taken from the same entry 1 as the group
                                    ' name placed in column 8, keeping them paired.
                                    GoalType = GroupSortedMaxMinGoalTypes(1)
                                    GoalIndex = 0
                                    ' Indices are scanned from 0 until IsValidGoalForApp_Arrow
                                    ' accepts one. The loop has no upper bound, so it depends on
                                    ' the type having at least one valid goal.
                                    Do Until IsValidGoalForApp_Arrow(GoalType, GoalIndex)
                                        GoalIndex += 1
                                    Loop
                                    .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                                    .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"
                                    .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, False)
                                    .Cell(CellPropertySettings.flexcpData, Row, 7, Row, 7) = "1"
                                    ' Max/min group goals default to the greater operator with
                                    ' flag "1", whereas the other kinds use EqualConstant with
                                    ' flag "0".
                                    .TextMatrix(Row, 5) = GreaterConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "1"

                                    ' Goals without an in/out distinction get "NA" in column 9;
                                    ' the others default to InletConstant.
                                    If GetGSCGoalInOutType(GoalType, GoalIndex) = False Then
                                        .TextMatrix(Row, 9) = "NA"
                                        .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                                    Else
                                        .TextMatrix(Row, 9) = InletConstant
                                        .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"
                                    End If

                                Else
                                    .TextMatrix(Row, 3) = GroupSumConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 3, Row, 3) = "1"
                                    .TextMatrix(Row, 8) = GroupsSortedValidSumGoals(1)
                                    .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"
                                    'make cell valid
                                    Dim GoalType As Integer
                                    Dim GoalIndex As Integer
                                    ' Goal type -1 stands for group-sum goals throughout this
                                    ' file. Index 0 is used directly here, without the validity
                                    ' scan that the column 3 sum branch performs.
                                    GoalType = -1
                                    GoalIndex = 0
                                    .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                                    .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"
                                    ' The unit is computed inline with index 0 and differential
                                    ' False. Unlike GoalUnitText, this path does not return "None"
                                    ' for a negative unit type.
                                    .TextMatrix(Row, 7) = Units_Mod.GetCustomDisplayUnit(GetGSCGoalUnitType(GoalType, 0, False), ComponentData.ParameterData.PreferredUnits(GetGSCGoalUnitType(GoalType, 0, False)))
                                    .Cell(CellPropertySettings.flexcpData, Row, 7, Row, 7) = "1"
                                    .TextMatrix(Row, 5) = EqualConstant
                                    .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"
                                    .TextMatrix(Row, 9) = "NA"
                                    .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                                End If
                            End If
                    End Select

                    ' Runs after every column 2 change, whichever kind was chosen, so the
                    ' visibility of the differential columns tracks the new kind.
                    ShowHideDifferentialGoalColumns()

                ' Column 3 holds the object or group type; any new choice resets the goal, unit,
                ' object, in/out and operator columns for that type.
                Case 3
                    Select Case NewCellString

                        'reset all group props if new type selected
                        Case GroupMaxMinConstant
                            Dim GoalType As Integer
                            Dim GoalIndex As Integer
                            ' Here the goal type comes from the group's name via
                            ' GetGroupSortedObjTypeFromName, rather than from
                            ' GroupSortedMaxMinGoalTypes as in the column 2 branch.
                            GoalType = GetGroupSortedObjTypeFromName(GroupsSortedValidMaxMinGoals(1))
                            .TextMatrix(Row, 8) = GroupsSortedValidMaxMinGoals(1)
                            .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"
                            GoalIndex = 0
                            Do Until IsValidGoalForApp_Arrow(GoalType, GoalIndex)
                                GoalIndex += 1
                            Loop
                            .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                            .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"
                            ' IsDifferentialGoal(Row) is passed through so the unit text matches a
                            ' differential goal when the row is one.
                            .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, IsDifferentialGoal(Row))
                            If GetGSCGoalInOutType(GoalType, GoalIndex) = True Then
                                .TextMatrix(Row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"
                            Else
                                .TextMatrix(Row, 9) = "NA"
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                            End If

                            .TextMatrix(Row, 10) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"
                            .TextMatrix(Row, 11) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"
                            .TextMatrix(Row, 5) = GreaterConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "1"

                        Case GroupSumConstant
                            Dim GoalType As Integer
                            Dim GoalIndex As Integer
                            ' Group sum uses type -1, and still scans for the first valid index.
                            GoalType = -1
                            .TextMatrix(Row, 8) = GroupsSortedValidSumGoals(1)
                            .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"
                            GoalIndex = 0
                            Do Until IsValidGoalForApp_Arrow(GoalType, GoalIndex)
                                GoalIndex += 1
                            Loop
                            .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                            .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"
                            .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, IsDifferentialGoal(Row))
                            If GetGSCGoalInOutType(GoalType, GoalIndex) = True Then
                                .TextMatrix(Row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"
                            Else
                                .TextMatrix(Row, 9) = "NA"
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                            End If

                            .TextMatrix(Row, 10) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"
                            .TextMatrix(Row, 11) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"
                            .TextMatrix(Row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"

                        Case Else
                            Dim GoalType As Integer
                            Dim GoalIndex As Integer

                            ' Pipe rows use type 0 and the first sorted pipe; any other name is
                            ' treated as a junction type.
                            If NewCellString = PipeConstant Then
                                GoalType = 0
                                .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, 0, NumPipeIndices, PipeIndicesSorted)
                            Else
                                ' The junction type number from the name doubles as the goal type
                                ' for the goal lookups below.
                                GoalType = ComponentData.GetJctTypeFromName(NewCellString)

                                'junction specific goal made for current note type and that can apply to current pipe or to inlet of next pipe
                                Dim JctIndex As Integer = GetFirstJctIndexOfType(GoalType, True, 1)
                                ' A JctIndex greater than 0 means a junction of this type was
                                ' found and its name goes in column 8; otherwise the object cell
                                ' is left blank.
                                If JctIndex > 0 Then
                                    .TextMatrix(Row, 8) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(JctIndex), NumJctIndices, JctIndicesSorted)
                                Else
                                    .TextMatrix(Row, 8) = ""
                                End If
                            End If

                            ' The data flag is set to "1" even when column 8 was left blank.
                            .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8) = "1"

                            GoalIndex = 0
                            Do Until IsValidGoalForApp_Arrow(GoalType, GoalIndex)
                                GoalIndex += 1
                            Loop
                            .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                            .Cell(CellPropertySettings.flexcpData, Row, 4, Row, 4) = "1"

                            .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, IsDifferentialGoal(Row))
                            If GetGSCGoalInOutType(GoalType, GoalIndex) = True Then
                                .TextMatrix(Row, 9) = InletConstant
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"
                            Else
                                .TextMatrix(Row, 9) = "NA"
                                .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                            End If

                            'also update second JctIDx column for differential goal if present
                            'updated for Arrow
                            If .TextMatrix(Row, 2) = DifferentialConstant Then
                                ' Column 2 still holds the goal kind because this edit was in
                                ' column 3, so differential rows copy the new object and in/out
                                ' into the second pair.
                                .TextMatrix(Row, 10) = .TextMatrix(Row, 8)
                                .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = .Cell(CellPropertySettings.flexcpData, Row, 8, Row, 8)
                                .TextMatrix(Row, 11) = .TextMatrix(Row, 9)
                                .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9)
                            Else
                                .TextMatrix(Row, 10) = "NA"
                                .Cell(CellPropertySettings.flexcpData, Row, 10, Row, 10) = "0"
                                .TextMatrix(Row, 11) = "NA"
                                .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"
                            End If

                            .TextMatrix(Row, 5) = EqualConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 5, Row, 5) = "0"
                    End Select


                Case 4
                    ' Goal type is derived from column 3: group max/min gives the type of the
                    ' group named in column 8, group sum gives -1, pipe gives 0, and anything else
                    ' is looked up as a junction type.
                    Dim TypeOfGoalGroupType As String = .TextMatrix(Row, 3)
                    Dim GoalType As Integer
                    If TypeOfGoalGroupType = GroupMaxMinConstant Then
                        GoalType = GetGroupSortedObjTypeFromName(.TextMatrix(Row, 8))
                    ElseIf TypeOfGoalGroupType = GroupSumConstant Then
                        GoalType = -1
                    ElseIf TypeOfGoalGroupType = PipeConstant Then
                        GoalType = 0
                    Else
                        'should be junction, but need to make sure as could be multiple junctions total
                        GoalType = ComponentData.GetJctTypeFromName(.TextMatrix(Row, 3))
                    End If
                    ' The index is recovered from the chosen goal text, so the unit and in/out
                    ' type follow the newly selected goal.
                    Dim GoalIndex As Integer = GetGSCGoalIndexFromText(GoalType, NewCellString)
                    .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, IsDifferentialGoal(Row))
                    If GetGSCGoalInOutType(GoalType, GoalIndex) = True Then
                        .TextMatrix(Row, 9) = InletConstant
                        .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "1"
                        ' For goals with an in/out type, differential rows also default their
                        ' second end to inlet, while other rows get "NA"; column 10 is left as it
                        ' was.
                        If .TextMatrix(Row, 2) = DifferentialConstant Then
                            .TextMatrix(Row, 11) = InletConstant
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "1"
                        Else
                            .TextMatrix(Row, 11) = "NA"
                            .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"
                        End If
                    Else
                        .TextMatrix(Row, 9) = "NA"
                        .Cell(CellPropertySettings.flexcpData, Row, 9, Row, 9) = "0"
                        .TextMatrix(Row, 11) = "NA"
                        .Cell(CellPropertySettings.flexcpData, Row, 11, Row, 11) = "0"
                    End If

                Case 8
                    ' Only max/min group rows react to a column 8 change, because the new group
                    ' may have a different object type for which the current goal is not valid.
                    If .TextMatrix(Row, 3) = GroupMaxMinConstant Then

                        Dim GoalType As Integer
                        Dim GoalIndex As Integer
                        GoalType = GetGroupSortedObjTypeFromName(.TextMatrix(Row, 8))
                        GoalIndex = GetGSCGoalIndexFromText(GoalType, .TextMatrix(Row, 4))
                        ' The current goal is kept while still valid for the new type; otherwise
                        ' the first valid index is chosen.
                        If IsValidGoalForApp_Arrow(GoalType, GoalIndex) = False Then
                            GoalIndex = 0
                            Do Until IsValidGoalForApp_Arrow(GoalType, GoalIndex)
                                GoalIndex += 1
                            Loop
                        End If

                        'get new goal text for the new type
                        .TextMatrix(Row, 4) = GetGSCGoalText(GoalType, GoalIndex)
                        ' Only the text of columns 4 and 7 is rewritten here; their data flags
                        ' keep their earlier values.
                        .TextMatrix(Row, 7) = GoalUnitText(GoalType, GoalIndex, IsDifferentialGoal(Row))

                    End If

            End Select

            ' Columns 2 through 13 are resized after any handled change, so new text such as
            ' longer goal names stays visible.
            .AutoSizeCols(2, 13, 20)
        End With

    End Sub

    Private Sub CMB_GoalEditor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_GoalEditor.KeyPress
        'since cmb has editing disabled, disable all keys(suppress them, ie no pass through to GRD)
        e.Handled = True
    End Sub


    ''' <summary>
    ''' The goal's display unit, or "None" where its unit type is negative (the goal has no unit).
    ''' </summary>
    Private Function GoalUnitText(GoalType As Integer, GoalIndex As Integer, Differential As Boolean) As String
        ' GetGSCGoalUnitType gives the unit type for the goal, adjusted for the differential form.
        ' A negative result yields "None"; otherwise the display unit is built from that type and
        ' its entry in PreferredUnits.
        Dim GoalUnitType As Integer = GetGSCGoalUnitType(GoalType, GoalIndex, Differential)
        If GoalUnitType < 0 Then Return "None"
        Return Units_Mod.GetCustomDisplayUnit(GoalUnitType, ComponentData.ParameterData.PreferredUnits(GoalUnitType))
    End Function

End Class
