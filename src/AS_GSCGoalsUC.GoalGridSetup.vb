' Drives the goals grid of this user control: it lays out the 14 columns, adds a default goal row,
' decides cell by cell whether an edit may start, and reacts to double-clicks and right-clicks on
' a row by opening a specification window or a popup for the pipe or junction in it. Row 0 is the
' header, and column 0 holds each row's number. Columns 3, 4 and 8 hold the object type, the goal
' parameter and the object ID, and most cells also carry a "0" or "1" string in their data
' property. SetupSortedObjects fills the sorted pipe, junction, group and junction-type arrays
' that the combo-list builders and the new-row defaults read, so it has to run before them.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Appends one goal row with fixed defaults: a pipe goal on the first sorted pipe, goal
    ''' parameter 1 of junction type 0, criterion "=", an empty goal value, that parameter's
    ''' preferred display unit, weighting 1, and "NA" in the location and second-object columns.
    ''' </summary>
    Private Sub BTN_NewGoal_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_NewGoal.Click
        Dim objType As Integer
        Dim unitType As Integer
        ' In EXE_Mode any line that fails, such as a lookup into an empty pipe list, is skipped,
        ' and the row is still added with whatever cells were filled before the failure.
        If EXE_Mode Then On Error Resume Next
        With GRD_Goals
            .Rows = .Rows + 1 ' add a new row at bottom of grid
            objType = .Rows - 1 ' index of new row
            ' Column 0 shows the row's own index, the same numbering that ResetGridIndices
            ' rebuilds.
            .set_TextMatrix(objType, 0, ToSTR(objType))
            .Cell(CellPropertySettings.flexcpData, objType, 0, objType, 0) = "0"
            ' New goals start with the Apply box checked, and the checkbox is centred in its cell.
            .Cell(CellPropertySettings.flexcpChecked, objType, 1, objType, 1) = CellCheckedSettings.flexChecked
            .Cell(CellPropertySettings.flexcpData, objType, 1, objType, 1) = "0"
            .Cell(CellPropertySettings.flexcpPictureAlignment, objType, 1, objType, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter
            .set_TextMatrix(objType, 2, PointConstant)
            .Cell(CellPropertySettings.flexcpData, objType, 2, objType, 2) = "1"
            .set_TextMatrix(objType, 3, PipeConstant)
            .Cell(CellPropertySettings.flexcpData, objType, 3, objType, 3) = "1"
            ' Junction type 0 is the key BuildComboListGoalParameters uses for pipe goals, so this
            ' text matches the pipe entries of the parameter combo.
            .set_TextMatrix(objType, 4, GetGSCGoalText(0, 1))
            .Cell(CellPropertySettings.flexcpData, objType, 4, objType, 4) = "1"
            .set_TextMatrix(objType, 8, GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, PipeIndicesSorted(1), NumPipeIndices, PipeIndicesSorted))
            .Cell(CellPropertySettings.flexcpData, objType, 8, objType, 8) = "1"
            ' Columns 9 to 11 start as "NA", which GRD_Goals_BeforeEdit treats as locked by
            ' cancelling any edit of such a cell.
            .set_TextMatrix(objType, 9, "NA")
            .Cell(CellPropertySettings.flexcpData, objType, 9, objType, 9) = "0"
            .set_TextMatrix(objType, 10, "NA")
            .Cell(CellPropertySettings.flexcpData, objType, 10, objType, 10) = "0"
            .set_TextMatrix(objType, 11, "NA")
            .Cell(CellPropertySettings.flexcpData, objType, 11, objType, 11) = "0"
            .set_TextMatrix(objType, 5, "=")
            .Cell(CellPropertySettings.flexcpData, objType, 5, objType, 5) = "0"
            .set_TextMatrix(objType, 6, "")
            .Cell(CellPropertySettings.flexcpData, objType, 6, objType, 6) = "0"
            ' The unit type is taken from the same (0, 1) goal used in column 4, so the units
            ' column agrees with the default parameter.
            unitType = GetGSCGoalUnitType(0, 1, False)
            .set_TextMatrix(objType, 7, GetCustomDisplayUnit(unitType, ComponentData.ParameterData.PreferredUnits(unitType)))
            .Cell(CellPropertySettings.flexcpData, objType, 7, objType, 7) = "1"
            .set_TextMatrix(objType, 12, NullConstant)
            .Cell(CellPropertySettings.flexcpData, objType, 12, objType, 12) = "1"
            .set_TextMatrix(objType, 13, 1)
            ' Widths are recomputed over columns 2 to 13 so the new texts are not clipped.
            .AutoSizeCols(2, 13, 20)
        End With

        With GRD_Goals
            ' Moves the selection to the new row's goal type cell so the user can edit it straight
            ' away.
            If .Rows > 1 Then .Select(.Rows - 1, 2)
            ' The info label shows only while at least one goal row sits below the header.
            If .Rows >= 2 Then LBL_GoalInfo.Visible = True Else LBL_GoalInfo.Visible = False
        End With
    End Sub

    Private Sub BTN_SameAsParent_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SameAsParent.Click
        ' Drops the edit menu down directly below the button's lower edge.
        mEditGrid.Show(CType(Sender, Control), 0, CType(Sender, Button).Height)
    End Sub

    ''' <summary>
    ''' Reacts to a choice from the edit menu. Neither menu case assigns result, so it stays 0 and
    ''' the goals are always reloaded from LoadGSCGoals.
    ''' </summary>
    Private Sub mEditGrid_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked

        Dim result As Integer

        ' The wait cursor covers the reload and is put back at the end of the handler.
        Cursor = Cursors.WaitCursor

        Select Case e.ClickedItem.Name
            Case mVariables.Name
            Case mGoals.Name
        End Select

        If result = MsgBoxResult.Cancel Or result = 0 Then LoadGSCGoals()

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Finds the pipe or junction named in column 8 of the double-clicked row, hands it to
    ''' FORMWorkspace, and opens the specification window for it.
    ''' </summary>
    Private Sub GRD_Goals_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_Goals.DoubleClick
        Dim RowNum As Integer
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim ObjectType As String

        RowNum = GRD_Goals.Row
        ' Row 0 is the header and names no object.
        If RowNum = 0 Then Exit Sub

        With GRD_Goals
            ObjectType = .get_TextMatrix(RowNum, 3) ' get object type for this row
            ' make sure it's not the Group constants line
            If ObjectType = GroupMaxMinConstant Or ObjectType = GroupSumConstant Then Exit Sub
            ' Any object type other than the pipe and group constants is treated as a junction
            ' type name.
            If ObjectType = PipeConstant Then
                PipeIndex = GetPipeIndexForRow(GRD_Goals, RowNum, 8)
                If PipeIndex <= 0 Then Exit Sub
            Else
                JctIndex = GetJctIndexForRow(GRD_Goals, RowNum, 8)
                If JctIndex <= 0 Then Exit Sub
            End If

        End With
        ' Both indices are written on every call. The one not found keeps its default of 0, so a
        ' selection left over from earlier is replaced.
        With FORMWorkspace
            .WorkspaceJctIndex = JctIndex
            .WorkspacePipeIndex = PipeIndex
        End With
        OpenSpecWindow(-1, -1, specwinUsageEnum.specwinUsageNormalNoJump)
    End Sub

    ''' <summary>
    ''' On every press, updates the move up and move down buttons for the current row. On a
    ''' right-click over a row-number cell, it also shows the object popup for that row's pipe or
    ''' junction.
    ''' </summary>
    Private Sub GRD_Goals_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles GRD_Goals.MouseDown
        Dim objectType As String
        Dim RowNum As Integer
        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim ColNum As Integer
        If EXE_Mode Then On Error Resume Next

        ' The cell under the pointer comes from the mouse coordinates, which can differ from the
        ' current row that .Row reports.
        ColNum = GridColForX(GRD_Goals, eventArgs.X)
        RowNum = GridRowForY(GRD_Goals, eventArgs.Y)

        With GRD_Goals
            ' Up is disabled on the first goal row and down on the last. Example: with Rows = 5,
            ' row 4 is last, so moving down is disabled there.
            If .Row = 1 Then BTN_MoveGoal_Up.Enabled = False Else BTN_MoveGoal_Up.Enabled = True
            If .Row = .Rows - 1 Then BTN_MoveGoal_Down.Enabled = False Else BTN_MoveGoal_Down.Enabled = True
        End With
        If eventArgs.Button = MouseButtons.Right Then
            ' Only the row-number column (column 0) opens the popup. Clicks on data columns fall
            ' through with no popup.
            If ColNum > 0 Then Exit Sub
            If RowNum = 0 Then Exit Sub
            With GRD_Goals
                objectType = .get_TextMatrix(RowNum, 3) ' get object type for this row
                ' make sure it's not the Group constants line
                Select Case objectType
                    Case GroupMaxMinConstant, GroupSumConstant
                        Exit Sub
                    Case PipeConstant
                        PipeIndex = GetPipeIndexForRow(GRD_Goals, RowNum, 8)
                        If PipeIndex <= 0 Then Exit Sub
                    Case Else
                        JctIndex = GetJctIndexForRow(GRD_Goals, RowNum, 8)
                        If JctIndex <= 0 Then Exit Sub
                End Select
            End With
            ' The popup is keyed by the object's Number, not by its index in JctObj or PipeObj.
            If JctIndex > 0 Then
                Call globalToolTipShow(objtypesEnum.objtypeJct, JctObj(JctIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
            ElseIf PipeIndex > 0 Then
                Call globalToolTipShow(objtypesEnum.objtypePipe, PipeObj(PipeIndex).Number, GRD_Goals, PopUpConstants.popupSelectData, False)
            End If
        End If
    End Sub


    Private Sub GSCForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' F1 is routed to the same handler as the Help button.
        If KeyCode = System.Windows.Forms.Keys.F1 Then BTN_Help_Click(BTN_Help, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Sets the fonts and the starting grid size, controls the Same As button by complexity level
    ''' and scenario, and binds the shared combo editor to the grid's editable columns.
    ''' </summary>
    Private Sub GSCForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        If EXE_Mode Then On Error Resume Next
        System.Windows.Forms.Cursor.Current = Cursors.Default
        SetFonts(CType(Me, ContainerControl))
        SizeGridGeneric(GRD_Goals, 10, 0, False, False)
        GRD_Goals.AutoSizeCols(1, 13, 20)

        'issue 2863 - enforce complex level controls on Same As button
        If Not (ComplexityLevel < 100) Then
            BTN_SameAsParent.Visible = False
        Else
            ' When the button is visible, it is disabled only while scenario number 1 is current.
            If ScenarioMgr.CurrentNumber = 1 Then BTN_SameAsParent.Enabled = False
        End If

        With GRD_Goals
            ' Columns 2, 3, 4, 5, 7, 8, 9, 10, 11 and 12 all edit through CMB_GoalEditor. Columns
            ' 0, 1, 6 and 13 keep the grid's own editing.
            CType(.ColumnCollection(2), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(3), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(4), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(8), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(10), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(9), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(11), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(5), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(7), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
            CType(.ColumnCollection(12), C1.Win.C1FlexGrid.RowCol).Editor = CMB_GoalEditor
        End With
    End Sub

    ''' <summary>
    ''' Clears the grid back to just the header row with 14 columns. Headers are set by column
    ''' index, so their order in the code need not match the on-screen order. Column 0's header is
    ''' left unset.
    ''' </summary>
    Private Sub SetupGridGoal()
        Dim i As Integer
        With GRD_Goals
            .Rows = 1
            .Cols = 14
            .set_TextMatrix(0, 1, "Apply")
            .set_TextMatrix(0, 2, "Goal Type")
            .set_TextMatrix(0, 3, "Object" & vbCrLf & "Type")
            .set_TextMatrix(0, 4, "Goal" & vbCrLf & "Parameter")
            .set_TextMatrix(0, 8, "Object" & vbCrLf & "#1 ID")
            .set_TextMatrix(0, 9, "Object #1" & vbCrLf & "Location")
            .set_TextMatrix(0, 10, "Object" & vbCrLf & "#2 ID")
            .set_TextMatrix(0, 11, "Object #2" & vbCrLf & "Location")
            .set_TextMatrix(0, 5, "Criteria")
            .set_TextMatrix(0, 6, "Goal" & vbCrLf & "Value")
            .set_TextMatrix(0, 7, "Goal" & vbCrLf & "Units")
            .set_TextMatrix(0, 12, "Transient Table")
            .set_TextMatrix(0, 13, "Weighting" & vbCrLf & "Factor")
            ' All headers are centred at the top and all data is left-aligned. Columns 5 and 0 are
            ' then switched to centred, which overrides the loop for those two.
            For i = 0 To 13
                .set_FixedAlignment(i, AlignmentSettings.flexAlignCenterTop)
                .set_ColAlignment(i, AlignmentSettings.flexAlignLeftCenter)
            Next
            .set_ColAlignment(5, AlignmentSettings.flexAlignCenterCenter)
            .set_ColAlignment(0, AlignmentSettings.flexAlignCenterCenter)
        End With
        ShowHideDifferentialGoalColumns()
        ' Autosizing runs last so the widths take in the header texts written above.
        GRD_Goals.AutoSizeCols(1, 13, 20)
    End Sub

    ''' <summary>
    ''' Rebuilds the sorted object lists shared with the combo builders: pipe and junction indices,
    ''' group names valid for max/min goals and for sum goals, and junction type names that have any
    ''' GSC variables or goals.
    ''' </summary>
    Private Sub SetupSortedObjects()
        Dim J As Integer
        Dim JctIndex As Integer
        Dim JctType As Integer
        Dim t As Integer
        Dim groupindex As Integer
        ' JctIndicesSorted can hold negative entries. GetFirstJctIndexOfType reads those through
        ' JctTagRegister instead of JctObj.
        Call SortedObjects(ComponentData.objtypesEnum.objtypeJct, CommonSort.sortsetEnum.sortsetTagRegistry, NumJctIndices, JctIndicesSorted, 0)
        Call SortedObjects(ComponentData.objtypesEnum.objtypePipe, CommonSort.sortsetEnum.sortsetTagRegistry, NumPipeIndices, PipeIndicesSorted, 0)

        ' The group lists and their counts are rebuilt only when the workspace has groups.
        If WkspGroups.NumGroups > 0 Then
            NumValidGroupMaxMinGoals = 0
            ' The lists are 1-based and sized to the group count, the most entries they can ever
            ' hold.
            ReDim GroupsSortedValidMaxMinGoals(WkspGroups.NumGroups)
            ReDim GroupSortedMaxMinGoalTypes(WkspGroups.NumGroups)
            For groupindex = 1 To WkspGroups.NumGroups
                ' Only groups with no subgroups qualify. A group holding both pipes and junctions
                ' is left out of max/min goals. A pipe-only group gets type 0. A junction-only
                ' group is kept only if GetGroupType returns a type above 0.
                If WkspGroups(groupindex).NumSubGroups() <= 0 Then
                    If WkspGroups(groupindex).NumPipes > 0 And WkspGroups(groupindex).NumJcts > 0 Then
                    ElseIf WkspGroups(groupindex).NumPipes > 0 Then
                        NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                        GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = WkspGroups(groupindex).GroupName
                        GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = 0
                    ElseIf WkspGroups(groupindex).NumJcts > 0 Then
                        t = GetGroupType(groupindex, True)
                        If t > 0 Then
                            NumValidGroupMaxMinGoals = NumValidGroupMaxMinGoals + 1
                            GroupsSortedValidMaxMinGoals(NumValidGroupMaxMinGoals) = WkspGroups(groupindex).GroupName
                            GroupSortedMaxMinGoalTypes(NumValidGroupMaxMinGoals) = t
                        End If
                    End If
                End If
            Next
            ' This sort moves the type array together with the names, so each name keeps its type.
            If NumValidGroupMaxMinGoals > 1 Then Sort_String_Array_With_LongData(GroupsSortedValidMaxMinGoals, GroupSortedMaxMinGoalTypes, NumValidGroupMaxMinGoals)
            NumValidGroupSumGoals = 0
            ReDim GroupsSortedValidSumGoals(WkspGroups.NumGroups)
            ' Sum goals accept any group with no subgroups that has pipes or junctions, mixed
            ' groups included.
            For groupindex = 1 To WkspGroups.NumGroups
                If WkspGroups(groupindex).NumSubGroups() <= 0 Then
                    If WkspGroups(groupindex).NumPipes > 0 Or WkspGroups(groupindex).NumJcts > 0 Then
                        NumValidGroupSumGoals = NumValidGroupSumGoals + 1
                        GroupsSortedValidSumGoals(NumValidGroupSumGoals) = WkspGroups(groupindex).GroupName
                    End If
                End If
            Next
            If NumValidGroupSumGoals > 1 Then Sort_String_Array(GroupsSortedValidSumGoals, NumValidGroupSumGoals)
        End If

        ' Junction types 1 to 29 are tested in turn. A type is listed once, by its text, when it
        ' is valid for the app, it has GSC variables (max index >= 0), and at least one sorted
        ' junction is of that type. Exit For stops a type from being added twice.
        NumJctTypesSortedValidVariables = 0
        ReDim JctTypesSortedValidVariables(29)
        For t = 1 To 29
            If IsJctTypeValidForApp(t) Then
                For J = 1 To NumJctIndices
                    JctIndex = JctIndicesSorted(J)
                    JctType = GetSortedJctType(JctIndex)
                    If GetGSCVarMaxIndex(JctType) >= 0 And JctType = t Then
                        NumJctTypesSortedValidVariables = NumJctTypesSortedValidVariables + 1
                        JctTypesSortedValidVariables(NumJctTypesSortedValidVariables) = JunctionTypeText(t)
                        Exit For
                    End If
                Next
            End If
        Next
        If NumJctTypesSortedValidVariables > 0 Then
            ' The array is trimmed to the count found before sorting.
            ReDim Preserve JctTypesSortedValidVariables(NumJctTypesSortedValidVariables)
            Sort_String_Array(JctTypesSortedValidVariables, NumJctTypesSortedValidVariables)
        End If

        ' Same scan as the variable list, but it tests for GSC goals instead of variables.
        NumJctTypesSortedValidGoals = 0
        ReDim JctTypesSortedValidGoals(29)
        For t = 1 To 29
            If IsJctTypeValidForApp(t) Then
                For J = 1 To NumJctIndices
                    JctIndex = JctIndicesSorted(J)
                    JctType = GetSortedJctType(JctIndex)
                    If GetGSCGoalMaxIndex(JctType) >= 0 And JctType = t Then
                        NumJctTypesSortedValidGoals = NumJctTypesSortedValidGoals + 1
                        JctTypesSortedValidGoals(NumJctTypesSortedValidGoals) = JunctionTypeText(t)
                        Exit For
                    End If
                Next
            End If
        Next
        If NumJctTypesSortedValidGoals > 0 Then
            ReDim Preserve JctTypesSortedValidGoals(NumJctTypesSortedValidGoals)
            Sort_String_Array(JctTypesSortedValidGoals, NumJctTypesSortedValidGoals)
        End If
    End Sub

    ''' <summary>
    ''' Columns are refit after each edit, since the new text can be wider than the old.
    ''' </summary>
    Private Sub GRD_Goals_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.AfterEdit
        GRD_Goals.AutoSizeCols(2, 13, 20)
    End Sub

    ''' <summary>
    ''' Gates edits by column and row type. While LoadFlag is set, or on the header row, nothing is
    ''' checked. "NA" cells are always locked. Location columns 9 and 11 open only when the row's
    ''' goal has an in/out type and are always closed for group sum rows. Column 5 opens only for
    ''' group max/min rows. Other columns are not restricted here.
    ''' </summary>
    Private Sub GRD_Goals_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.BeforeEdit
        Dim cellText As String
        Dim JctType As Integer
        Dim GoalType As Integer
        Dim GoalParam As String
        If LoadFlag Then Exit Sub
        If eventArgs.Row = 0 Then Exit Sub
        If GRD_Goals.get_TextMatrix(eventArgs.Row, eventArgs.Col) = "NA" Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        Select Case eventArgs.Col
            Case 9, 11 'objects location
                cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 3)
                Select Case cellText
                    Case GroupMaxMinConstant ' group max/min goal
                        cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 8)
                        ' For a group max/min row, the junction type is looked up from the group
                        ' name in column 8, not from column 3.
                        JctType = GetGroupSortedObjTypeFromName(cellText)
                        cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 4)
                        GoalType = GetGSCGoalIndexFromText(JctType, cellText)
                        If GetGSCGoalInOutType(JctType, GoalType) Then
                            Exit Sub
                        Else
                            eventArgs.Cancel = True
                        End If
                    Case GroupSumConstant ' group sum goal
                        eventArgs.Cancel = True
                    Case PipeConstant
                        ' Pipe goals are always looked up under junction type 0.
                        JctType = 0
                        cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 4)
                        GoalType = GetGSCGoalIndexFromText(JctType, cellText)
                        If GetGSCGoalInOutType(JctType, GoalType) Then
                            Exit Sub
                        Else
                            eventArgs.Cancel = True
                        End If
                    Case Else
                        ' For junction rows, column 3 holds the junction type's name, which gives
                        ' the type.
                        cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 3)
                        JctType = GetJctTypeFromName(cellText)
                        GoalParam = GRD_Goals.get_TextMatrix(eventArgs.Row, 4)
                        GoalType = GetGSCGoalIndexFromText(JctType, GoalParam)
                        If GetGSCGoalInOutType(JctType, GoalType) Then Exit Sub Else eventArgs.Cancel = True
                End Select
            Case 5
                cellText = GRD_Goals.get_TextMatrix(eventArgs.Row, 3)
                If cellText = GroupMaxMinConstant Then 'max/min group goal
                Else
                    eventArgs.Cancel = True
                End If
            Case Else
        End Select
    End Sub

    Private Sub GRD_Goals_ComboCloseUp(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Goals.ComboCloseUp
    End Sub

    ''' <summary>
    ''' Scans JctIndicesSorted from StartingIndex and returns the position of the first entry of
    ''' JctType, not the junction index, or 0 if none is found. Positive entries are checked through
    ''' JctObj. Negative entries are checked through JctTagRegister at (|entry| - 1), but only when
    ''' ForceExistenceInScenario is False. StartingIndex is ByRef and is moved on for the next call.
    ''' </summary>
    Private Function GetFirstJctIndexOfType(ByRef JctType As Integer, ByRef ForceExistenceInScenario As Boolean, Optional ByRef StartingIndex As Integer = 1) As Integer
        Dim lastJctTag As Integer
        Dim JctIndex As Integer
        Dim i As Integer
        lastJctTag = 0 ' assume none found
        For i = StartingIndex To NumJctIndices
            JctIndex = JctIndicesSorted(i)
            If JctIndex > 0 Then
                If JctObj(JctIndex).JctType = JctType Then
                    lastJctTag = i
                    Exit For
                End If
            ElseIf JctIndex < 0 And ForceExistenceInScenario = False Then
                JctIndex = System.Math.Abs(JctIndex)
                If JctTagRegister(JctIndex - 1).ObjJctType = JctType Then
                    lastJctTag = i
                    Exit For
                End If
            End If
        Next
        GetFirstJctIndexOfType = lastJctTag
        ' Example with NumJctIndices = 5: a match at 3 returns 3 and sets StartingIndex to 4. A
        ' match at 5 sets it to 0. No match returns 0 and resets StartingIndex to 1.
        If lastJctTag < NumJctIndices Then StartingIndex = lastJctTag + 1 Else StartingIndex = 0
    End Function

    ''' <summary>
    ''' Builds the combo text for the object-ID column. Pipes list every sorted pipe. Junctions list
    ''' only the junctions of JctType, in sorted order. Groups list the sum-goal groups when JctType
    ''' &lt; 0 and the max/min groups otherwise.
    ''' </summary>
    Private Function BuildComboListGoalTags(ByRef ObjType As objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        Dim i As Integer
        Dim Number As Integer
        Dim lastJctTag As Integer
        Dim GSCstring() As String
        ReDim GSCstring(NumPipeIndices)
        Select Case ObjType
            Case objtypesEnum.objtypePipe
                For i = 1 To NumPipeIndices
                    GSCstring(i) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypePipe, PipeIndicesSorted(i), NumPipeIndices, PipeIndicesSorted)
                Next
                BuildComboListGoalTags = BuildFlexComboString(GSCstring, 1, NumPipeIndices)
            Case objtypesEnum.objtypeJct
                lastJctTag = 0
                Dim StartingIndex As Integer
                StartingIndex = 1
                ReDim GSCstring(NumJctIndices)
                ' The loop stops on no further match, or when the match was the last position.
                ' Example: matches at positions 2 and 5 of 5 return 2 (next start 3) and then 5
                ' (next start 0), which gives two entries.
                Do
                    lastJctTag = GetFirstJctIndexOfType(JctType, False, StartingIndex)
                    If lastJctTag > 0 Then
                        ' Number counts matches from 1, which matches the 1-based range passed to
                        ' BuildFlexComboString.
                        Number += 1
                        GSCstring(Number) = GetObjNameAndNumber(ComponentData.objtypesEnum.objtypeJct, JctIndicesSorted(lastJctTag), NumJctIndices, JctIndicesSorted)
                    End If
                Loop Until lastJctTag = 0 Or StartingIndex = 0
                ' Shrinks the list to the matches found before building the combo string.
                ReDim Preserve GSCstring(Number)
                BuildComboListGoalTags = BuildFlexComboString(GSCstring, 1, Number)
            Case objtypesEnum.objtypeGroup
                If JctType < 0 Then
                    If NumValidGroupSumGoals > 0 Then BuildComboListGoalTags = BuildFlexComboString(GroupsSortedValidSumGoals, 1, NumValidGroupSumGoals)
                Else
                    If NumValidGroupMaxMinGoals > 0 Then BuildComboListGoalTags = BuildFlexComboString(GroupsSortedValidMaxMinGoals, 1, NumValidGroupMaxMinGoals)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Chooses a goal key: 0 for pipes and for groups with JctType 0, JctType for junctions and for
    ''' groups with a positive JctType, and -1 otherwise. It then collects the text of every goal
    ''' under that key that IsValidGoalForApp_Arrow accepts, sorts the texts, and builds a combo
    ''' string from them.
    ''' </summary>
    Private Function BuildComboListGoalParameters(ByRef ObjType As objtypesEnum, Optional ByRef JctType As Integer = 0) As String
        Dim i, lastIndex As Integer
        Dim VariableIsValid As Boolean
        Dim GSCstring() As String
        Dim StringIndex As Integer
        If ObjType = objtypesEnum.objtypePipe Or (ObjType = objtypesEnum.objtypeGroup And JctType = 0) Then
            lastIndex = GetGSCGoalMaxIndex(0) ' for an pipe goals, it's always for the 0 JctType
            If lastIndex >= 0 Then
                StringIndex = 0
                ' The array is 1-based with room for every goal. Example: lastIndex = 4 means
                ' goals 0 to 4, an array of 0 to 5, with slots 1 to 5 usable.
                ReDim GSCstring(lastIndex + 1)
                For i = 0 To lastIndex
                    VariableIsValid = IsValidGoalForApp_Arrow(0, i)
                    If VariableIsValid Then
                        StringIndex = StringIndex + 1
                        GSCstring(StringIndex) = GetGSCGoalText(0, i)
                    End If
                Next i
                Sort_String_Array(GSCstring, StringIndex)
                BuildComboListGoalParameters = BuildFlexComboString(GSCstring, 1, StringIndex)
            End If
        ElseIf ObjType = objtypesEnum.objtypeJct Or (ObjType = objtypesEnum.objtypeGroup And JctType > 0) Then
            lastIndex = GetGSCGoalMaxIndex(JctType)
            If lastIndex >= 0 Then
                StringIndex = 0
                ReDim GSCstring(lastIndex + 1)
                For i = 0 To lastIndex
                    VariableIsValid = IsValidGoalForApp_Arrow(JctType, i)
                    If VariableIsValid Then
                        StringIndex = StringIndex + 1
                        GSCstring(StringIndex) = GetGSCGoalText(JctType, i)
                    End If
                Next i
                Sort_String_Array(GSCstring, StringIndex)
                BuildComboListGoalParameters = BuildFlexComboString(GSCstring, 1, StringIndex)
            End If
        Else 'building string for grid column and not editor
            ' Key -1 is the set used for the grid column itself, not for a cell editor.
            lastIndex = GetGSCGoalMaxIndex(-1)
            If lastIndex >= 0 Then
                StringIndex = 0
                ReDim GSCstring(lastIndex + 1)
                For i = 0 To lastIndex
                    VariableIsValid = IsValidGoalForApp_Arrow(-1, i)
                    If VariableIsValid Then
                        StringIndex = StringIndex + 1
                        GSCstring(StringIndex) = GetGSCGoalText(-1, i)
                    End If
                Next i
                Sort_String_Array(GSCstring, StringIndex)
                BuildComboListGoalParameters = BuildFlexComboString(GSCstring, 1, StringIndex)
            End If
        End If
    End Function

    ''' <summary>
    ''' Renumbers column 0 so the data rows read 1 to Rows - 1 in their current order, matching how
    ''' BTN_NewGoal_Click numbers a new row.
    ''' </summary>
    Private Sub ResetGridIndices(ByRef Grid1 As C1FlexGridClassic)
        Dim i As Integer
        With Grid1
            For i = 1 To .Rows - 1
                .set_TextMatrix(i, 0, ToSTR(i))
            Next i
        End With
    End Sub
End Class
