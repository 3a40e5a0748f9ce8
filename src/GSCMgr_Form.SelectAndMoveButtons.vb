' Manages the check boxes, row order and cell editors of the goal grid (GRD_Goals) and the
' variable grid (GRD_Variables), together with the beta and weighting options. The select buttons
' set the check state in column 1 of a grid. The move buttons reorder a row, renumber column 0 and
' then enable or disable the move buttons based on where the row ends up. Choosing goal-seeking
' method 1 checks OPT_BetaAuto, and that option's own handler then disables the beta text box.
' GRD_Variables' editor setup fills one shared combo from the values already in columns 2 to 4 of
' the same row, so what a column offers depends on the columns to its left.
Imports C1.Win.C1FlexGrid.Classic

Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    Private Sub OPT_DisplayGoals_Selected_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_DisplayGoals_Selected.CheckedChanged

        If LoadFlag = True Then Exit Sub  ' do not perform function when the form is loading.

        ' Column 1 is the check-box column that the select buttons set; this call runs whenever
        ' the option's checked state changes, except while the form is loading.
        HideGridUncheckedRows(GRD_Goals, 1, True)

    End Sub

    Private Sub BTN_SelectGridGoal_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridGoal_All.Click

        Dim S As Integer

        ' Errors are skipped only in EXE_Mode; in any other mode a failing grid call raises
        ' normally.
        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Goals
            ' Row 0 is the header row, so the range runs from row 1 to the last row of the check
            ' column and sets every cell in one call.
            .Cell(CellPropertySettings.flexcpChecked, 1, S, .Rows - 1, S) = CellCheckedSettings.flexChecked
        End With

    End Sub

    Private Sub BTN_SelectGridGoal_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridGoal_Invert.Click
        Dim R, S As Integer

        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Goals
            ' Each data row is flipped on its own; any state other than flexChecked is treated as
            ' unchecked and becomes checked.
            For R = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexChecked Then
                    .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexUnchecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexChecked
                End If
            Next R
        End With
    End Sub

    Private Sub BTN_SelectGridGoal_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridGoal_None.Click

        Dim S As Integer

        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Goals
            ' Same range as the select-all button, set to unchecked.
            .Cell(CellPropertySettings.flexcpChecked, 1, S, .Rows - 1, S) = CellCheckedSettings.flexUnchecked
        End With

    End Sub

    Private Sub BTN_SelectGridVariable_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_All.Click

        Dim S As Integer

        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Variables
            ' Same row-1-to-last range on column 1, applied to the variable grid.
            .Cell(CellPropertySettings.flexcpChecked, 1, S, .Rows - 1, S) = CellCheckedSettings.flexChecked
        End With

    End Sub

    Private Sub BTN_SelectGridVariable_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_Invert.Click

        Dim R, S As Integer

        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Variables
            ' Row-by-row flip as in the goal grid; anything not flexChecked becomes checked.
            For R = 1 To .Rows - 1
                If .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexChecked Then
                    .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexUnchecked
                Else
                    .Cell(CellPropertySettings.flexcpChecked, R, S, R, S) = CellCheckedSettings.flexChecked
                End If
            Next R
        End With

    End Sub

    Private Sub BTN_SelectGridVariable_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectGridVariable_None.Click

        Dim S As Integer

        If EXE_Mode Then On Error Resume Next

        S = 1
        With GRD_Variables
            ' Clears the check column for every data row of the variable grid.
            .Cell(CellPropertySettings.flexcpChecked, 1, S, .Rows - 1, S) = CellCheckedSettings.flexUnchecked
        End With

    End Sub


    Private Sub BTN_UserDefault_Click(sender As Object, e As EventArgs) Handles BTN_UserDefault.Click

        ' Dummy holds a copy of GSCData so the INI defaults can be shown in the controls without
        ' leaving GSCData changed.
        Dim Dummy As OptimizationInfo
        Dim RRes As Integer

        ' Initialize runs before error suppression is turned on, so a failure here raises even in
        ' EXE_Mode.
        Dummy.Initialize()

        If EXE_Mode Then On Error Resume Next  ' IN EXE Mode

        ' The description label is emptied and hidden while the controls are reloaded, then made
        ' visible again with empty text.
        With LBL_Description
            .Text = ""
            .Visible = False
        End With

        Call CheckINIFile(RRes)
        ' CheckINIFile reports -1 in RRes when the routine must stop; this exit comes before the
        ' wait cursor is set, so there is no cursor to restore.
        If (RRes = -1) Then Exit Sub

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor

        ' The snapshot must be taken before Read_INI_GSCPreferences overwrites GSCData.
        Dummy.CopyMeFrom(GSCData)

        Call Read_INI_GSCPreferences(GSCData)

        ' Loads the just-read preferences from GSCData into the form's controls.
        LoadGSCOptParameters()

        With LBL_Description
            .Text = ""
            .Visible = True
        End With

        ' Restoring the snapshot leaves GSCData as it was before the click; only the controls show
        ' the defaults.
        GSCData.CopyMeFrom(Dummy)

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default

        With BTN_OK
            ' Focus moves to OK only when that button is both visible and enabled.
            If .Visible = True And .Enabled = True Then .Focus()
        End With

    End Sub

    Private Sub BTN_MoveGoal_Up_Click(sender As Object, e As EventArgs) Handles BTN_MoveGoal_Up.Click

        Dim RowNumber As Long

        With GRD_Goals

            RowNumber = .Row

            ' Row 0 is the header, so a current row of 0 is treated as no selection.
            If .Row > 0 Then
                ' Row 1 is already the top data row, so moving it up does nothing and shows no
                ' message.
                If .Row > 1 Then
                    ' RowPosition moves the row one index up and pushes the former upper row down.
                    ' Example: with row 3 selected it becomes row 2, the old row 2 becomes 3, and
                    ' the next two lines set column 0 to 3 and 2 so the numbering stays in
                    ' sequence.
                    .RowPosition(RowNumber) = RowNumber - 1
                    .TextMatrix(RowNumber, 0) = RowNumber
                    .TextMatrix(RowNumber - 1, 0) = RowNumber - 1
                    ' The selection follows the moved row and spans columns 1 to 13, the goal
                    ' grid's weight column.
                    .Row = RowNumber - 1
                    .RowSel = RowNumber - 1
                    .Col = 1
                    .ColSel = 13
                    .Focus()
                End If
            Else
                Call ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

        End With

        With GRD_Goals
            ' Button states are recomputed after every click from the current row: Up is off on
            ' row 1, Down is off on the last row.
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

    Private Sub BTN_MoveGoal_Down_Click(sender As Object, e As EventArgs) Handles BTN_MoveGoal_Down.Click

        Dim RowNumber As Long

        With GRD_Goals

            RowNumber = .Row

            If .Row > 0 Then
                ' The last row cannot move further down; nothing happens in that case.
                If .Row < .Rows - 1 Then
                    ' Mirror of the move-up step: with row 2 of rows 1 to 4 selected, it moves to
                    ' 3 and column 0 of rows 2 and 3 is rewritten as 2 and 3.
                    .RowPosition(RowNumber) = RowNumber + 1
                    .TextMatrix(RowNumber, 0) = RowNumber
                    .TextMatrix(RowNumber + 1, 0) = RowNumber + 1
                    .Row = RowNumber + 1
                    .RowSel = RowNumber + 1
                    .Col = 1
                    .ColSel = 13
                    .Focus()
                End If
            Else
                Call ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

        End With

        ' Same boundary rule as after moving up, so both buttons reflect the row's new position.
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

    Private Sub BTN_MoveVariable_Up_Click(sender As Object, e As EventArgs) Handles BTN_MoveVariable_Up.Click

        Dim RowNumber As Long

        With GRD_Variables

            RowNumber = .Row

            If .Row > 0 Then
                If .Row > 1 Then
                    ' Same swap-and-renumber step as in the goal grid, applied to GRD_Variables.
                    .RowPosition(RowNumber) = RowNumber - 1
                    .TextMatrix(RowNumber, 0) = RowNumber
                    .TextMatrix(RowNumber - 1, 0) = RowNumber - 1
                    .Row = RowNumber - 1
                    .RowSel = RowNumber - 1
                    .Col = 1
                    ' Rows of the variable grid are selected across columns 1 to 8 rather than 13.
                    .ColSel = 8
                    .Focus()
                End If
            Else
                Call ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

        End With

        With GRD_Variables
            ' Up is off on the first data row and Down on the last, using the variable grid's
            ' position after the move.
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If
            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With

    End Sub


    Private Sub BTN_MoveVariable_Down_Click(sender As Object, e As EventArgs) Handles BTN_MoveVariable_Down.Click

        Dim RowNumber As Long

        With GRD_Variables

            RowNumber = .Row

            If .Row > 0 Then
                If .Row < .Rows - 1 Then
                    ' Moves the row down one and renumbers column 0 of both affected rows.
                    .RowPosition(RowNumber) = RowNumber + 1
                    .TextMatrix(RowNumber, 0) = RowNumber
                    .TextMatrix(RowNumber + 1, 0) = RowNumber + 1
                    .Row = RowNumber + 1
                    .RowSel = RowNumber + 1
                    .Col = 1
                    .ColSel = 8
                    .Focus()
                End If
            Else
                Call ShowMessage("No row is selected for moving.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
            End If

        End With

        With GRD_Variables
            ' Recomputes both variable move buttons from the current row.
            If .Row = 1 Then
                BTN_MoveVariable_Up.Enabled = False
            Else
                BTN_MoveVariable_Up.Enabled = True
            End If
            If .Row = .Rows - 1 Then
                BTN_MoveVariable_Down.Enabled = False
            Else
                BTN_MoveVariable_Down.Enabled = True
            End If
        End With

    End Sub


    Private Sub CHK_UseWeightFactorsOnGoals_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_UseWeightFactorsOnGoals.CheckedChanged

        ' Column 13 of GRD_Goals holds the weight factors; that column and its label are shown
        ' only while weighting is checked.
        Select Case CHK_UseWeightFactorsOnGoals.Checked
            Case False
                GRD_Goals.ColHidden(13) = True
                LBL_GoalWeighting.Visible = False
            Case True
                GRD_Goals.ColHidden(13) = False
                LBL_GoalWeighting.Visible = True
        End Select
        UpdateDescription(sender)

    End Sub

    Private Sub CMB_GoalSeekingMethod_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_GoalSeekingMethod.SelectedIndexChanged

        With CMB_GoalSeekingMethod

            ' Only values 0 and 1 are handled; any other value leaves the beta controls as they
            ' were.
            Select Case .RENVEVIAListSelectedValue
                Case 0
                    ' Method 0 disables the beta text box, its label and both beta options.
                    EnableTextBox(TXT_BetaInitial, False, True, True)
                    LBL_BetaInitial.Enabled = False
                    OPT_BetaAuto.Enabled = False
                    OPT_BetaUser.Enabled = False
                Case 1
                    LBL_BetaInitial.Enabled = True
                    OPT_BetaAuto.Enabled = True
                    OPT_BetaUser.Enabled = True
                    ' Checking OPT_BetaAuto fires its handler, which disables TXT_BetaInitial; if
                    ' that option was already checked no event fires, and the text box keeps its
                    ' earlier state.
                    OPT_BetaAuto.Checked = True
            End Select

        End With

    End Sub


    ''' <summary>
    ''' Returns the two object kinds offered in column 2 of GRD_Variables as one pipe-delimited
    ''' string, which the editor setup splits on "|".
    ''' </summary>
    Private Function BuildComboListVariableObjects() As String

        Dim DSList As String = ""

        DSList &= PipeConstant
        DSList &= "|"
        DSList &= JunctionConstant

        Return DSList

    End Function


    Private Sub OPT_BetaUser_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_BetaUser.CheckedChanged

        ' Selecting user mode enables the text box and resets its value to "1" each time,
        ' replacing any earlier entry.
        If OPT_BetaUser.Checked = True Then
            EnableTextBox(TXT_BetaInitial, True, True, False)
            TXT_BetaInitial.Text = "1"
        End If

    End Sub

    Private Sub OPT_BetaAuto_CheckedChanged(sender As Object, e As EventArgs) Handles OPT_BetaAuto.CheckedChanged

        If OPT_BetaAuto.Checked = True Then
            ' Auto mode disables manual entry of the initial beta.
            EnableTextBox(TXT_BetaInitial, False, True, True)
        End If

    End Sub


    Private Sub GRD_Variables_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Variables.SetupEditor

        Dim JctName As String
        Dim L As String
        Dim I, J As Integer
        Dim StrNum As String
        Dim HoldCursor As System.Windows.Forms.Cursor

        If LoadFlag = True Then Exit Sub  ' do not perform function when the form is loading.

        ' The caller's cursor is saved so that both exit paths can put it back.
        HoldCursor = Windows.Forms.Cursor.Current
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' FilledRow and FilledCol record the cell being edited so code outside this handler can
        ' use them.
        FilledRow = e.Row
        FilledCol = e.Col

        With GRD_Variables
            ' Only columns edited through the shared CMB_VariableEditor are filled; the list is
            ' cleared first so items from the previously edited column do not remain.
            If .ColumnCollection(e.Col).Editor Is CMB_VariableEditor Then
                CMB_VariableEditor.Items.Clear()
                Select Case e.Col
                    Case 1
                        ' Column 1 gets no list; the cursor is restored here because this path
                        ' skips the restore at the end.
                        Windows.Forms.Cursor.Current = HoldCursor
                        Exit Sub
                    Case 2
                        CMB_VariableEditor.Items.AddRange(BuildComboListVariableObjects.Split("|"c))
                    Case 3
                        ' Column 2 decides the object kind: a pipe leaves the type list empty,
                        ' while anything else lists JctTypesSortedValidVariables from index 1 to
                        ' NumJctTypesSortedValidVariables.
                        L = GRD_Variables.TextMatrix(e.Row, 2)
                        If L = PipeConstant Then
                            I = 0
                        Else
                            With CMB_VariableEditor
                                For J = 1 To NumJctTypesSortedValidVariables
                                    .Items.Add(JctTypesSortedValidVariables(J))
                                Next J
                            End With
                        End If
                    Case 4
                        L = GRD_Variables.TextMatrix(e.Row, 2)
                        If L = PipeConstant Then
                            I = 0
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypePipe, 0, 0, False).Split("|"c))
                            End With
                        Else
                            ' For junctions the type number comes from the name already chosen in
                            ' column 3, so column 4's list depends on columns 2 and 3.
                            JctName = GRD_Variables.TextMatrix(e.Row, 3)
                            I = ComponentData.GetJctTypeFromName(JctName)
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypeJct, I, 0, False).Split("|"c))
                            End With
                        End If
                    Case 5
                        L = GRD_Variables.TextMatrix(e.Row, 2)
                        If L = PipeConstant Then
                            I = 0
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariableParameters(ComponentData.objtypesEnum.objtypePipe, 0).Split("|"c))
                            End With
                        Else
                            ' Parameters for a junction are listed for the type named in column 3;
                            ' pipes use type 0.
                            JctName = GRD_Variables.TextMatrix(e.Row, 3)
                            I = ComponentData.GetJctTypeFromName(JctName)
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariableParameters(ComponentData.objtypesEnum.objtypeJct, I).Split("|"c))
                            End With
                        End If
                    Case 6
                        L = GRD_Variables.TextMatrix(e.Row, 2)
                        If L = PipeConstant Then
                            I = 0
                            ' J is the last character of column 4's text after
                            ' RemoveEndParentheticalString and trimming, so only one digit is
                            ' read: if the result ends in "2", J is 2.
                            StrNum = RemoveEndParentheticalString(GRD_Variables.TextMatrix(e.Row, 4))
                            StrNum = StrNum.Trim
                            StrNum = RightX(StrNum, 1)
                            J = CInteger(StrNum, False)
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypePipe, 0, J, True).Split("|"c))
                            End With
                        Else
                            JctName = GRD_Variables.TextMatrix(e.Row, 3)
                            I = ComponentData.GetJctTypeFromName(JctName)
                            StrNum = RemoveEndParentheticalString(GRD_Variables.TextMatrix(e.Row, 4))
                            StrNum = StrNum.Trim
                            StrNum = RightX(StrNum, 1)
                            J = CInteger(StrNum, False)
                            With CMB_VariableEditor
                                .Items.AddRange(BuildComboListVariables(ComponentData.objtypesEnum.objtypeJct, I, J, True).Split("|"c))
                            End With
                        End If
                End Select
                ' Sizes the drop-down to the widest item: the width is reset to 1, then raised to
                ' each measured width, with MeasureString's fractional width converted to Integer.
                If CMB_VariableEditor.Items.Count > 0 Then
                    Dim g As System.Drawing.Graphics = CMB_VariableEditor.CreateGraphics()
                    Dim GWidth As Integer
                    CMB_VariableEditor.DropDownWidth = 1
                    For Each Itm As String In CMB_VariableEditor.Items
                        GWidth = g.MeasureString(Itm, CMB_VariableEditor.Font).Width
                        If CMB_VariableEditor.DropDownWidth < GWidth Then
                            CMB_VariableEditor.DropDownWidth = GWidth
                        End If
                    Next
                    ' When there are more items than MaxDropDownItems, the drop-down shows a
                    ' vertical scroll bar, so the bar's width plus 5 pixels is added.
                    If CMB_VariableEditor.Items.Count > CMB_VariableEditor.MaxDropDownItems Then
                        CMB_VariableEditor.DropDownWidth += System.Windows.Forms.SystemInformation.VerticalScrollBarWidth + 5
                    End If
                    ' The Graphics object made for measuring is released here; an empty list skips
                    ' this block and keeps the previous width.
                    g.Dispose()

                End If
            End If

        End With

        ' Restores the cursor saved on entry for every column except 1, which returns earlier.
        Windows.Forms.Cursor.Current = HoldCursor

    End Sub

End Class
