' Validates and loads the Goal-Seek and Control settings shown in two grids, GRD_Variables and
' GRD_Goals, on a form. DataOK runs its checks in a fixed order: duplicate variables and goals,
' the count comparison fed by CalcNumAppliedVariables and CalcNumAppliedGoals, empty goal values,
' bound order, and finally the numeric control text boxes. Hard errors show a message and return
' False at once, while the count checks only ask the user a Yes/No question. LoadGSCVariables
' fills GRD_Variables from GSCManager.VariableObj, and the blank bound cells and NullConstant link
' text it writes are what DataOK and CalcNumAppliedVariables later test. The remaining handlers
' enable dependent combos, pick a default selection, and pass the sender to UpdateDescription.
Imports C1.Win.C1FlexGrid.Classic

Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

#Region "Code to manage the Mandatory fields"
    ''' <summary>
    ''' The result starts as True. Duplicate, empty-goal and bound errors return False straight
    ''' away, but a No answer to the count caution only sets DataOK to False and lets the later
    ''' checks still run and show their messages.
    ''' </summary>
    Private Function DataOK() As Boolean
        DataOK = True
        Dim S As New System.Text.StringBuilder
        Dim Row1, Row2 As Integer
        Dim UpperValue, LowerValue As Single
        Dim DlgResult As DialogResult
        Dim Junc1, Junc2 As String

        ' Verify the junction/paramter combos aren't used more than once
        Row1 = 1
        With GRD_Variables
            ' Row 0 is the header row, so data rows run from 1 to Rows - 1. Row2 always starts
            ' after Row1, so each pair of rows is compared once.
            Do While Row1 <= .Rows - 1
                If CBool(.Cell(CellPropertySettings.flexcpChecked, Row1, 1, Row1, 1) = CellCheckedSettings.flexChecked) Then
                    Row2 = Row1 + 1
                    Do While Row2 <= .Rows - 1
                        ' A pair is a duplicate only when both rows are checked and both column 4
                        ' (object text) and column 5 (parameter text) match. For example, if
                        ' checked rows 2 and 5 share both texts, the message names row 2's object
                        ' and validation stops.
                        If .TextMatrix(Row1, 4) = .TextMatrix(Row2, 4) And .Cell(CellPropertySettings.flexcpChecked, Row2, 1, Row2, 1) = CellCheckedSettings.flexChecked And
                .TextMatrix(Row1, 5) = .TextMatrix(Row2, 5) Then
                            ' The prefix comes from the column 2 type text. Any other value there
                            ' leaves the message without a prefix.
                            If .TextMatrix(Row1, 2) = PipeConstant Then
                                S.Append("Pipe ")
                            ElseIf .TextMatrix(Row1, 2) = JunctionConstant Then
                                S.Append("Junction ")
                            End If
                            S.Append(.TextMatrix(Row1, 4)).Append(" is used more than once as a variable based on the same parameter. Cannot use the same junction with same parameter as a variable more than once.")
                            ShowMessage(S.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            S.Clear()
                            Return False
                        End If
                        Row2 = Row2 + 1
                    Loop
                End If
                Row1 = Row1 + 1
            Loop
        End With

        Row1 = 1
        With GRD_Goals
            Do While Row1 <= .Rows - 1
                ' The grid's text for columns 2 through 13 of each goal row is the comparison key.
                ' Two goals are rejected only when both rows are checked and their keys are equal.
                Junc1 = .Cell(CellPropertySettings.flexcpText, Row1, 2, Row1, 13)
                Row2 = Row1 + 1
                Do While Row2 <= .Rows - 1
                    Junc2 = .Cell(CellPropertySettings.flexcpText, Row2, 2, Row2, 13)
                    If Junc1 = Junc2 And .Cell(CellPropertySettings.flexcpChecked, Row1, 1, Row1, 1) = CellCheckedSettings.flexChecked And
                    .Cell(CellPropertySettings.flexcpChecked, Row2, 1, Row2, 1) = CellCheckedSettings.flexChecked Then
                        ' Goal numbers in the message are grid row numbers, which match the
                        ' 1-based goal order because row 0 is the header.
                        S.Append("Goals #").Append(ToSTR(Row1)).Append(" and #").Append(ToSTR(Row2)).Append(" are the same. Cannot use duplicate goals.")
                        ShowMessage(S.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        S.Clear()
                        Return False
                    End If
                    Row2 = Row2 + 1
                Loop
                Row1 += 1
            Loop
        End With
        Dim NumVars As Integer = CalcNumAppliedVariables()
        Dim NumGoals As Integer = CalcNumAppliedGoals()
        ' List value 1 is the entry the messages call the Beta Method. With that method selected,
        ' a count mismatch is accepted without a prompt.
        If NumGoals <> NumVars Then
            If CMB_GoalSeekingMethod.RENVEVIAListSelectedValue <> 1 Then
                S.Append("Number of applied unlinked variables = ").AppendLine(ToSTR(NumVars))
                S.Append("Number of applied goals = ").AppendLine(ToSTR(NumGoals))
                S.AppendLine()
                S.AppendLine("Caution. To use Goal Seek and Control the number of applied, unlinked variables should be the same as the number applied goals.")
                S.AppendLine()
                S.AppendLine("You can come back later and resolve this. If not resolved, the Solver may not be able to give a valid, unique result.")
                S.AppendLine()
                S.AppendLine("Tip: The Beta Method, selected on the Numerical Control tab, could be used in this case.")
                S.AppendLine()
                S.AppendLine("Do you want still want to exit?")
                DlgResult = ShowMessage(S.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                S.Clear()
                ' Answering Yes keeps DataOK True, so the user can leave with unequal counts.
                If DlgResult = Windows.Forms.DialogResult.No Then
                    DataOK = False
                End If
            End If
        ElseIf NumVars > 1 And CMB_GoalSeekingMethod.RENVEVIAListSelectedValue <> 1 Then
            S.AppendLine("The Beta Method, selected on the Numerical Control tab, is recommended when there are two or more variables.")
            S.AppendLine()
            S.AppendLine("Would you like to change to the Beta Method now?")
            DlgResult = ShowMessage(S.ToString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
            S.Clear()
            If DlgResult = Windows.Forms.DialogResult.Yes Then
                CMB_GoalSeekingMethod.RENVEVIAListSetSelectedItem(1, True)
            End If
        End If
        With GRD_Goals
            Row1 = 1
            Do While Row1 <= .Rows - 1
                ' Every goal row is tested, checked or not, so an unchecked goal with an empty
                ' column 6 still blocks validation.
                If String.IsNullOrEmpty(.TextMatrix(Row1, 6)) Then
                    S.Append("Goal #").Append(ToSTR(Row1)).Append(" does Not have a value.")
                    ShowMessage(S.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    S.Clear()
                    Return False
                End If
                Row1 += 1
            Loop
        End With
        With GRD_Variables
            Row1 = 1
            Do While Row1 <= .Rows - 1
                If CBool(.Cell(CellPropertySettings.flexcpChecked, Row1, 1, Row1, 1) = CellCheckedSettings.flexChecked) Then
                    ' Bounds are compared only for checked rows where both column 7 (lower) and
                    ' column 8 (upper) hold text. A missing bound means no limit on that side.
                    ' Equal bounds are rejected, so lower 5 with upper 5 fails just like lower 6
                    ' with upper 5.
                    If Not String.IsNullOrEmpty(.TextMatrix(Row1, 8)) And Not String.IsNullOrEmpty(.TextMatrix(Row1, 7)) Then
                        UpperValue = CSingle(.TextMatrix(Row1, 8), False, False)
                        LowerValue = CSingle(.TextMatrix(Row1, 7), False, False)
                        If UpperValue <= LowerValue Then
                            S.Append("Variable #").Append(ToSTR(Row1)).Append(" (Junction ").Append(.TextMatrix(Row1, 4)).Append(") has a lower bound which is greater than or equal to the upper bound.")
                            ShowMessage(S.ToString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                            Return False
                        End If
                    End If
                End If
                Row1 += 1
            Loop
        End With
        ' Each text box's Tag selects its GSCData.DOTCtrlData entry, whose ParamName goes to the
        ' check. None of these calls returns early, so every field is checked before Error1 is
        ' read.
        With GSCData
            Dim Error1 As Boolean = False

            ' Iteration counts, convergence tolerances and finite-difference steps must all be
            ' strictly greater than zero, with no upper limit.
            CommonControls.CheckParameterMagnitude(TXT_MaxIterations, .DOTCtrlData(TXT_MaxIterations.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")

            CommonControls.CheckParameterMagnitude(TXT_ConsecutiveIterations, .DOTCtrlData(TXT_ConsecutiveIterations.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            Call CommonControls.CheckParameterMagnitude(TXT_MaxSubIterations, .DOTCtrlData(TXT_MaxSubIterations.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_ConsecutiveSubIterations, .DOTCtrlData(TXT_ConsecutiveSubIterations.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")

            CommonControls.CheckParameterMagnitude(TXT_AbsoluteObjConvergence, .DOTCtrlData(TXT_AbsoluteObjConvergence.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_RelativeObjConvergence, .DOTCtrlData(TXT_RelativeObjConvergence.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")

            CommonControls.CheckParameterMagnitude(TXT_RelativeFiniteDifference, .DOTCtrlData(TXT_RelativeFiniteDifference.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            CommonControls.CheckParameterMagnitude(TXT_AbsoluteFiniteDifference, .DOTCtrlData(TXT_AbsoluteFiniteDifference.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            ' Scaled values are optional
            If TXT_ObjScaledValue.Text <> "-1" Then
                ' The text "-1" skips the check, and any other value may be zero, unlike the
                ' strictly positive fields above.
                CommonControls.CheckParameterMagnitude(TXT_ObjScaledValue, .DOTCtrlData(TXT_ObjScaledValue.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            End If
            If TXT_DVScaledValue.Text <> "-1" Then
                CommonControls.CheckParameterMagnitude(TXT_DVScaledValue, .DOTCtrlData(TXT_DVScaledValue.Tag).ParamName, 0.0F, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0F, magnitudeValueTypeEnum.magnitudeNoMaximum, Error1, False, True, "")
            End If
            If Error1 Then
                DataOK = False
            End If
        End With
        Return DataOK
    End Function
#End Region

    Private Sub CHK_IPRINT_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_IPRINT.CheckStateChanged
        ' The print-level combo is usable only while the box is checked. Checking it while index 0
        ' is selected moves the selection to index 6.
        CMB_IPRINT.Enabled = (CHK_IPRINT.CheckState = CheckState.Checked)
        If CHK_IPRINT.CheckState = CheckState.Checked And CMB_IPRINT.SelectedIndex = 0 Then
            CMB_IPRINT.SelectedIndex = 6
        End If
    End Sub

    Private Sub CHK_IPRINT_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CHK_IPRINT.MouseDown
        ' MouseDown, rather than a check change, refreshes the description, so clicking the box
        ' updates it even when the state is then set elsewhere.
        UpdateDescription(eventSender)
    End Sub

    Private Sub CHK_TextDebug_CheckStateChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CHK_TextDebug.CheckStateChanged
        ' The separator combo follows the check box. When it is checked with nothing selected
        ' (index -1), the combo gets the index that RENVEVIAListGetIndex returns for 2.
        CMB_DebugSeparator.Enabled = CHK_TextDebug.CheckState = CheckState.Checked
        If CHK_TextDebug.CheckState = CheckState.Checked And CMB_DebugSeparator.SelectedIndex = -1 Then
            CMB_DebugSeparator.SelectedIndex = CMB_DebugSeparator.RENVEVIAListGetIndex(2)
        End If
    End Sub

    Private Sub CHK_TextDebug_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles CHK_TextDebug.MouseDown
        UpdateDescription(eventSender)
    End Sub

    ''' <summary>
    ''' Both a selection change and focus entry refresh the description for the separator combo. The
    ''' print-level combo does so only on entry.
    ''' </summary>
    Private Sub CMB_DebugSeparator_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_DebugSeparator.SelectedIndexChanged
        UpdateDescription(eventSender)
    End Sub

    Private Sub CMB_DebugSeparator_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles CMB_DebugSeparator.Enter
        UpdateDescription(eventSender)
    End Sub

    Private Sub CMB_IPRINT_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles CMB_IPRINT.Enter
        UpdateDescription(eventSender)
    End Sub

    ''' <summary>
    ''' Counts checked goal rows. With only the header row the loop runs zero times, so the result
    ''' is 0.
    ''' </summary>
    Private Function CalcNumAppliedGoals() As Integer
        Dim n, Count As Integer
        Count = 0
        With GRD_Goals
            For n = 1 To .Rows - 1
                If CBool(.Cell(CellPropertySettings.flexcpChecked, n, 1, n, 1) = CellCheckedSettings.flexChecked) Then
                    Count += 1
                End If
            Next n
        End With
        Return Count
    End Function

    ''' <summary>
    ''' Only checked rows whose column 6 equals NullConstant count, so linked variables are left
    ''' out. For example, three checked rows, one of them linked, give 2. This value is compared
    ''' with the goal count in DataOK.
    ''' </summary>
    Private Function CalcNumAppliedVariables() As Integer
        Dim n, Count As Integer
        Count = 0
        With GRD_Variables
            For n = 1 To .Rows - 1
                If CBool(.Cell(CellPropertySettings.flexcpChecked, n, 1, n, 1) = CellCheckedSettings.flexChecked) And
            .TextMatrix(n, 6) = NullConstant Then
                    Count += 1
                End If
            Next n
        End With
        Return Count
    End Function

    Private Sub LoadGSCVariables()
        ' Initialize the grid to contain the Goal-Seek and Control Junction/Variable combo records
        Dim NumRows, JctIndex, JctType, PipeIndex As Integer
        NumRows = 0
        With GRD_Variables
            ' The grid is first sized for every variable and trimmed after the loop. NumRows is
            ' the last filled row, so skipped variables leave no gaps. For example, 5 variables
            ' with 2 skipped gives 6 rows at first, then 4.
            .Rows = GSCManager.NumVariables + 1
            For Row = 1 To GSCManager.NumVariables
                ' And binds tighter than Or, so this reads as (junction type and its tag check
                ' fails) or (pipe type and its tag check fails). Only types 0 and above can pass,
                ' so the Select below always meets a case.
                If GSCManager.VariableObj(Row).ObjectType > 0 And Not JctTagRegister.IsTagOKToUse(GSCManager.VariableObj(Row).ObjectTag) Or
               GSCManager.VariableObj(Row).ObjectType = 0 And Not PipeTagRegister.IsTagOKToUse(GSCManager.VariableObj(Row).ObjectTag) Then
                    NumRows += 1
                    ' RowData holds the VariableID, which links each grid row back to its manager
                    ' record no matter how many rows were skipped.
                    .RowData(NumRows) = GSCManager.VariableObj(Row).VariableID
                    If GSCManager.VariableObj(Row).Apply Then
                        .Cell(CellPropertySettings.flexcpChecked, NumRows, 1) = CellCheckedSettings.flexChecked
                    Else
                        .Cell(CellPropertySettings.flexcpChecked, NumRows, 1) = CellCheckedSettings.flexUnchecked
                    End If
                    ' Each filled cell gets flexcpData "1" except column 1 and a pipe's column 3,
                    ' which get "0".
                    .Cell(CellPropertySettings.flexcpData, NumRows, 1) = "0"
                    .Cell(CellPropertySettings.flexcpPictureAlignment, NumRows, 1) = PictureAlignmentSettings.flexPicAlignCenterCenter
                    Select Case GSCManager.VariableObj(Row).ObjectType
                        ' A positive ObjectType marks a junction and also serves as the junction
                        ' type for the type text and the parameter text.
                        Case Is > 0
                            .TextMatrix(NumRows, 2) = JunctionConstant
                            .Cell(CellPropertySettings.flexcpData, NumRows, 2) = "1"
                            JctType = GSCManager.VariableObj(Row).ObjectType
                            .TextMatrix(NumRows, 3) = JunctionTypeText(JctType)
                            .Cell(CellPropertySettings.flexcpData, NumRows, 3) = "1"
                            JctIndex = JctIndexFromTag(GSCManager.VariableObj(Row).ObjectTag)
                            ' An index of 0 or less means the tag was not found. The text is then
                            ' built from "J", the tag, three spaces and "(*)".
                            If JctIndex > 0 Then
                                .TextMatrix(NumRows, 4) = JctObj(JctIndex).NumberAndName(True, 1, False)
                            Else
                                .TextMatrix(NumRows, 4) = "J" & ToSTR(GSCManager.VariableObj(Row).ObjectTag) & "".PadLeft(3) & "(*)"
                            End If
                            .Cell(CellPropertySettings.flexcpData, NumRows, 4) = "1"
                            .TextMatrix(NumRows, 5) = GetGSCVarText(JctType, GSCManager.VariableObj(Row).ParameterType)
                            .Cell(CellPropertySettings.flexcpData, NumRows, 5) = "1"
                            ' LinkTag 0 means the variable is unlinked. The NullConstant written
                            ' here is the text CalcNumAppliedVariables looks for.
                            If GSCManager.VariableObj(Row).LinkTag = 0 Then
                                .TextMatrix(NumRows, 6) = NullConstant
                            Else
                                JctIndex = JctIndexFromTag(GSCManager.VariableObj(Row).LinkTag)
                                If JctIndex > 0 Then
                                    .TextMatrix(NumRows, 6) = JctObj(JctIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(NumRows, 6) = "J" & ToSTR(GSCManager.VariableObj(Row).LinkTag) & "".PadLeft(3) & "(*)"
                                End If
                            End If
                            .Cell(CellPropertySettings.flexcpData, NumRows, 6) = "1"
                        ' Pipes show NAConstant for the type and pass 0 as the type to
                        ' GetGSCVarText.
                        Case 0
                            .TextMatrix(NumRows, 2) = PipeConstant
                            .Cell(CellPropertySettings.flexcpData, NumRows, 2) = "1"
                            .TextMatrix(NumRows, 3) = NAConstant
                            .Cell(CellPropertySettings.flexcpData, NumRows, 3) = "0"
                            PipeIndex = PipeIndexFromTag(GSCManager.VariableObj(Row).ObjectTag)
                            If PipeIndex > 0 Then
                                .TextMatrix(NumRows, 4) = PipeObj(PipeIndex).NumberAndName(True, 1, False)
                            Else
                                ' The pipe fallback joins the tag with & directly, while the
                                ' junction fallback goes through ToSTR.
                                .TextMatrix(NumRows, 4) = "P" & GSCManager.VariableObj(Row).ObjectTag & "".PadLeft(3) & "(*)"
                            End If
                            .Cell(CellPropertySettings.flexcpData, NumRows, 4) = "1"
                            .TextMatrix(NumRows, 5) = GetGSCVarText(0, GSCManager.VariableObj(Row).ParameterType)
                            .Cell(CellPropertySettings.flexcpData, NumRows, 5) = "1"
                            If GSCManager.VariableObj(Row).LinkTag = 0 Then
                                .TextMatrix(NumRows, 6) = NullConstant
                            Else
                                PipeIndex = PipeIndexFromTag(GSCManager.VariableObj(Row).LinkTag)
                                If PipeIndex > 0 Then
                                    .TextMatrix(NumRows, 6) = PipeObj(PipeIndex).NumberAndName(True, 1, False)
                                Else
                                    .TextMatrix(NumRows, 6) = "P" & GSCManager.VariableObj(Row).LinkTag & "".PadLeft(3) & "(*)"
                                End If
                            End If
                            .Cell(CellPropertySettings.flexcpData, NumRows, 6) = "1"
                    End Select
                    ' A bound is written only when it exceeds GetSpecialOutputFlags(0, False).
                    ' Otherwise the cell stays blank, which DataOK treats as no bound.
                    If GSCManager.VariableObj(Row).BoundLower > GetSpecialOutputFlags(0, False) Then
                        .TextMatrix(NumRows, 7) = ToSTR(GSCManager.VariableObj(Row).BoundLower)
                    End If
                    If GSCManager.VariableObj(Row).BoundUpper > GetSpecialOutputFlags(0, False) Then
                        .TextMatrix(NumRows, 8) = ToSTR(GSCManager.VariableObj(Row).BoundUpper)
                    End If
                End If
            Next Row
            ' Drops the unused rows that were reserved before filtering, keeping the header row.
            .Rows = NumRows + 1
            ResetGridIndices(GRD_Variables)
            .AutoSizeCols(2, 8, 20)
            ' The info label shows only when at least one variable row remains below the header.
            If .Rows >= 2 Then
                LBL_VariableInfo.Visible = True
            Else
                LBL_VariableInfo.Visible = False
            End If
        End With
    End Sub
End Class
