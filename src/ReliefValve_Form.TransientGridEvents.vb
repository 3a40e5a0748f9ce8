' Handles the relief valve form's events for its two transient data grids (closing and opening),
' the constraint list buttons and the connected-pipe labels. Each grid pair shares the same logic:
' KeyDownEdit handles pasting and moving between cells while a cell is being edited, and
' ValidateEdit rejects non-numeric entries. The constraint buttons change the list selection and
' then call CheckOptimizationOnTab with values chosen by the cost option. Double-clicking a pipe
' label stores a target in JumpToPipeIndex and reuses BTN_Jump_Click to do the jump.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

#Region "Forms Events"

    Private Sub GRD_TransientData_ClosingTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_ClosingTransient.KeyDownEdit
        ' On Ctrl+V, focus moves to the grid's edit button before SpecWindowPasteMultipliers is
        ' given the grid. The key here is V, so none of the navigation branches below also run.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

            BTN_EditTransGrid_ClosingTransient.Focus()

            SpecWindowPasteMultipliers(GRD_TransientData_ClosingTransient, False)

        End If
        ' Right and Left move one column while the edit column has a neighbour. The bound uses
        ' e.Col, but the move is based on the grid's current .Col. At the last column (Cols - 1)
        ' or at column 1, the same cell is reselected and the edit is finished, so the cursor
        ' stays put. For example, with 4 columns, Right at Col 3 commits the value there. Column 0
        ' is never entered by Left. Enter moves down one row unless it is on the last row.
        With GRD_TransientData_ClosingTransient
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Same paste and navigation rules as the closing grid, applied to the opening grid and its
    ''' edit button.
    ''' </summary>
    Private Sub GRD_TransientData_OpeningTransient_KeyDownEdit(sender As Object, e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_OpeningTransient.KeyDownEdit
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

            BTN_EditTransGrid_OpeningTransient.Focus()

            SpecWindowPasteMultipliers(GRD_TransientData_OpeningTransient, False)

        End If
        With GRD_TransientData_OpeningTransient
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols - 1 Then
                    .Select(e.Row, .Col + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                If e.Col > 1 Then
                    .Select(e.Row, .Col - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Enter Then
                If e.Row < .Rows - 1 Then
                    .Select(e.Row + 1, .Col)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' An empty edit is accepted, so a cell may be cleared. Text that Double.TryParse cannot read
    ''' under the current culture, such as "abc", shows a warning and sets Cancel so the editor
    ''' stays open. "1.5e3" passes.
    ''' </summary>
    Private Sub GRD_TransientData_ClosingTransient_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim msg As String
        With GRD_TransientData_ClosingTransient
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim testDbl As Double = 0
                If Not Double.TryParse(.EditText, testDbl) Then
                    msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' Reached for empty or numeric text, and explicitly accepts the edit.
            e.Cancel = False
        End With
    End Sub
    ''' <summary>
    ''' Same check as the closing grid, using the opening grid's EditText.
    ''' </summary>
    Private Sub GRD_TransientData_OpeningTransient_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim msg As String
        With GRD_TransientData_OpeningTransient
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim testDbl As Double = 0
                If Not Double.TryParse(.EditText, testDbl) Then
                    msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            e.Cancel = False
        End With
    End Sub

    ''' <summary>
    ''' Both menu items are made visible before every show. The menu opens at the button's
    ''' lower-left corner because the y offset equals the button height.
    ''' </summary>
    Private Sub BTN_EditTransGrid_ClosingTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_ClosingTransient.Click
        mAddTime.Visible = True
        mCvVsTime.Visible = True
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub
    Private Sub BTN_EditTransGrid_OpeningTransient_Click(sender As Object, e As EventArgs) Handles BTN_EditTransGrid_OpeningTransient.Click
        mAddTime.Visible = True
        mCvVsTime.Visible = True
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    ''' <summary>
    ''' UpdateTransGraph is given 1 for the closing transient and 0 for the opening transient.
    ''' </summary>
    Private Sub BTN_ShowGraph_ClosingTransient_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_ClosingTransient.Click
        UpdateTransGraph(1)
    End Sub
    Private Sub BTN_ShowGraph_OpeningTransient_Click(sender As Object, e As EventArgs) Handles BTN_ShowGraph_OpeningTransient.Click
        UpdateTransGraph(0)
    End Sub

    ''' <summary>
    ''' This button passes -1 to ListSelect, Invert passes 1 and None passes 0. The cost option then
    ''' picks the pair sent to CheckOptimizationOnTab: DoNotInclude gives (-1, 0), CostReportOnly
    ''' gives (0, 1) and All gives (1, 2). The pair is sent with the new selected count. If no
    ''' option is checked, no check runs.
    ''' </summary>
    Private Sub BTN_SelectConstraint_All_Click(sender As Object, e As EventArgs) Handles BTN_SelectConstraint_All.Click
        ListSelect(-1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same cost-option mapping as the All button, after the ListSelect call with 1.
    ''' </summary>
    Private Sub BTN_SelectConstraint_Invert_Click(sender As Object, e As EventArgs) Handles BTN_SelectConstraint_Invert.Click
        ListSelect(1, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub
    ''' <summary>
    ''' Uses the same mapping after ListSelect with 0, so the count passed on can be zero.
    ''' </summary>
    Private Sub BTN_SelectConstraint_None_Click(sender As Object, e As EventArgs) Handles BTN_SelectConstraint_None.Click
        ListSelect(0, LST_Constraints, True)
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
        End If
    End Sub

    ''' <summary>
    ''' Only the frame of the clicked tab is enabled, so the other transient's controls cannot take
    ''' input.
    ''' </summary>
    Private Sub TAB_TransientData_ClosingTransient_Click(sender As Object, e As EventArgs) Handles TAB_TransientData_ClosingTransient.Click
        FRM_TransientTab_OpeningTransient.Enabled = False
        FRM_TransientTab_ClosingTransient.Enabled = True
    End Sub
    Private Sub TAB_TransientData_OpeningTransient_Click(sender As Object, e As EventArgs) Handles TAB_TransientData_OpeningTransient.Click
        FRM_TransientTab_OpeningTransient.Enabled = True
        FRM_TransientTab_ClosingTransient.Enabled = False
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        ' With Option Compare Text this comparison ignores case, so "none" also means there is no
        ' connected pipe.
        If LBL_ConnectedPipe_Downstream.Text = "None" Then
            Exit Sub
        End If
        ' The label text is read as an integer tag and mapped to a pipe index. BTN_Jump_Click is
        ' then called directly, so it must read JumpToPipeIndex, and that field has to be set
        ' first.
        JumpToPipeIndex = PipeIndexFromTag(CommonNumbers.CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(sender As Object, e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then
            Exit Sub
        End If
        ' Same jump path as the downstream label, starting from the upstream pipe's tag.
        JumpToPipeIndex = PipeIndexFromTag(CommonNumbers.CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

#End Region


End Class
