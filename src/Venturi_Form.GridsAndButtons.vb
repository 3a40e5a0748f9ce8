' These handlers tie the venturi specification window's grids and buttons to the junction object
' held in FormJctObj. Edits in the constants grid write the flow and pressure types, their units
' and the curve-fit constants into FormJctObj.SpecificJunctionType, then call
' DisplaySpecWinCurveData to refresh the curve. The loss multiplier grid gets a right-click edit
' menu, Ctrl+V paste and per-column range checks, and uses the RowOnFocus/ColOnFocus pair to gate
' editing. OK and Jump both call UnloadJctData first and stop if it returns False. A timer flashes
' the Constants button for a set number of cycles. Option Compare Text makes the file's string
' comparisons ignore case.
Option Compare Text

Partial Friend Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization


#Region "Junction Form Controls"
    ''' <summary>
    ''' Each row's RowData holds a GridDataType code, and that code picks the branch below. Clearing
    ''' RowOnFocusConst and ColOnFocusConst at the start lets the next edit begin from a clean
    ''' state.
    ''' </summary>
    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit 'Handles Classic Grid.AfterEdit
        RowOnFocusConst = 0
        ColOnFocusConst = 0
        With GRD_Constants
            Select Case .RowData(eventArgs.Row)
                Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                    ' Units are recomputed only when the chosen flow type really changes. The
                    ' internal units come from the new type with empty text, and are then turned
                    ' into display text. That text goes into the next row down, which holds the
                    ' flow units.
                    If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                        Dim FlowUnitsRENVEVIAInternal, FlowUnitsCustomDisp As String

                        FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex
                        FlowUnitsRENVEVIAInternal = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                        FlowUnitsCustomDisp = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, FlowUnitsRENVEVIAInternal)
                        .TextMatrix((eventArgs.Row) + 1, eventArgs.Col) = FlowUnitsCustomDisp
                        FormJctObj.SpecificJunctionType.FlowUnits = FlowUnitsRENVEVIAInternal
                    End If
                    ' The curve data is refreshed with both 2 and 3 on every edit of this row,
                    ' even when the flow type did not change.
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)
                    DisplaySpecWinCurveData(Me, FormJctObj, 3)

                Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                    Dim FlowUnitsRENVEVIAInternal As String

                    ' The unit text the user picked is turned back into internal units for the
                    ' current flow type before it is stored.
                    FlowUnitsRENVEVIAInternal = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                    FormJctObj.SpecificJunctionType.FlowUnits = FlowUnitsRENVEVIAInternal
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                    ' nada

                Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                    Dim PressureUnitsRENVEVIAInternal As String

                    ' Works like the flow units row, but for the current pressure type.
                    PressureUnitsRENVEVIAInternal = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)
                    FormJctObj.SpecificJunctionType.PressureUnits = PressureUnitsRENVEVIAInternal
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                ' Any row whose code is at or above GridDataTypeLossConstants holds a curve-fit
                ' constant. The index into CurveFitConstant is the code minus that base, so a row
                ' coded base + 2 writes CurveFitConstant(2).
                Case Is >= GlobalDeclarations.GridDataType.GridDataTypeLossConstants
                    With FormJctObj.SpecificJunctionType
                        ' A MaxGraphX of zero or less is replaced by 50 before the curve is drawn.
                        ' Writing it into TXT_MaxAxisValue can raise that box's TextChanged
                        ' handler, which stores the value again and enables BTN_UpdateGraph.
                        If .MaxGraphX <= 0 Then
                            .MaxGraphX = 50
                        End If

                        If .MaxGraphX > 0 Then
                            TXT_MaxAxisValue.Text = ToSTR(.MaxGraphX)
                        End If
                    End With

                    FormJctObj.SpecificJunctionType.CurveFitConstant(.RowData(eventArgs.Row) - GlobalDeclarations.GridDataType.GridDataTypeLossConstants) = CSingle(.Text, False, False) 'Set Curve constant to Junction Object
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

            End Select
        End With

    End Sub
    ''' <summary>
    ''' Edits are cancelled in column 0 and in rows whose RowData is zero or less. Clearing
    ''' ComboList first means only column 1 of the four parameter and unit rows gets a drop-down.
    ''' Every other editable cell, including the constant rows, is edited as plain text.
    ''' </summary>
    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit
        If (eventArgs.Col < 1) Or (GRD_Constants.RowData(eventArgs.Row) <= 0) Then
            ColOnFocusConst = 0
            RowOnFocusConst = 0
            eventArgs.Cancel = True
        Else
            GRD_Constants.ComboList = ""
            If eventArgs.Col = 1 Then
                With GRD_Constants
                    Select Case .RowData(eventArgs.Row)
                        Case GlobalDeclarations.GridDataType.gridDataTypeFlowParameter
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), 0, False, False, True)
                        Case GlobalDeclarations.GridDataType.gridDataTypeFlowUnits
                            Dim ComboString As String

                            ' The unit choices depend on the flow type already chosen, so the list
                            ' always matches the selected parameter.
                            ComboString = GetGridPipeString(.RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.FlowType, False, False, True)
                            .ComboList = ComboString
                        Case GlobalDeclarations.GridDataType.gridDataTypePressureParameter
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), 0, False, False, True)
                        Case GlobalDeclarations.GridDataType.gridDataTypePressureUnits
                            Dim ComboString As String

                            ComboString = GetGridPipeString(.RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.PressureType, False, False, True)
                            .ComboList = ComboString
                    End Select
                End With
            End If
        End If

    End Sub
    Private Sub BTN_EditLossGrid_Click(Sender As Object, eventArgs As System.EventArgs) Handles BTN_EditLossGrid.Click
        ' Opens the grid edit menu just below the button, because the Y offset equals the button's
        ' height.
        mEditGrid.Show(CType(Sender, System.Windows.Forms.Control), 0, CType(Sender, System.Windows.Forms.Button).Height)
    End Sub


    ''' <summary>
    ''' Clearing the pair lets the next BeforeEdit open a new cell.
    ''' </summary>
    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit 'Handles Classic Grid.AfterEdit
        RowOnFocus = 0
        ColOnFocus = 0
    End Sub
    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit
        ' The cell is recorded and EditCell is called only when no edit is being tracked. If
        ' EditCell raises BeforeEdit again, the pair is already set, so the nested call does
        ' nothing.
        If (ColOnFocus = 0) And (RowOnFocus = 0) Then
            ColOnFocus = eventArgs.Col
            RowOnFocus = eventArgs.Row
            GRD_LossMultiplier.EditCell()
        End If

    End Sub

    Private Sub GRD_LossMultiplier_BeforeMouseDown(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.BeforeMouseDownEventArgs) Handles GRD_LossMultiplier.BeforeMouseDown
        ' A right-click shows the edit menu at the mouse point. Setting Cancel stops the grid from
        ' treating the click as a normal selection.
        If (e.Button = Windows.Forms.MouseButtons.Right) Then
            mEditGrid.Show(CType(sender, Control), e.X, e.Y)
            e.Cancel = True
        End If
    End Sub

    Private Sub GRD_LossMultiplier_SetupEditor(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.SetupEditor
        With GRD_LossMultiplier
            ' Gives the active cell editor the same menu, so a right-click inside an open cell
            ' still shows it.
            .Editor.ContextMenuStrip = mEditGrid
        End With
    End Sub
    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        ' Only Ctrl+V with Control as the sole modifier pastes, so Ctrl+Shift+V is ignored. Focus
        ' moves to BTN_EditLossGrid first, which takes it away from the open cell editor before
        ' the multipliers are pasted across the grid.
        If (eventArgs.Modifiers = Keys.Control) And (eventArgs.KeyCode = Keys.V) Then

            With BTN_EditLossGrid

                '############################## Loss Curve #########################
                .Focus()
                SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
                '############################## Loss Curve #########################

            End With
        End If
    End Sub
    'Grid Validation for check unit box value------
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim Ok As Boolean
        Dim ErrMessage As String
        With GRD_LossMultiplier
            ' Empty text skips every check and is accepted. Text that does not parse as a Double
            ' is rejected with a message, and the editor stays open.
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim Value As Double = 0.0

                If Not Double.TryParse(.EditText, Value) Then
                    ErrMessage = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                    eventArgs.Cancel = True
                    Exit Sub
                End If

                ' Ok is set to False, then filled in by CheckParameterMagnitude. If it comes back
                ' True, the edit is cancelled.
                Ok = False
                ' TXT_Check is a holder for the text being checked, because
                ' CheckParameterMagnitude works on a text box rather than a string.
                TXT_Check.Text = .EditText
                Select Case eventArgs.Col
                    Case 1
                        CheckParameterMagnitude(TXT_Check, "Diameter", 0, 0, 0, 2, Ok, False, True, "")
                    Case 2, 4
                        CheckParameterMagnitude(TXT_Check, "Multiplier", 0, 0, 0, 2, Ok, False, True, "")
                    ' Column 3 is checked only when the Cd or K-constant option is selected. Its
                    ' header text in row 0 is used as the parameter name.
                    Case 3
                        If OPT_Loss_Cd.Checked Or OPT_Loss_KConstant.Checked Then
                            Dim Reducer As String

                            Reducer = GRD_LossMultiplier.TextMatrix(0, 3)
                            CheckParameterMagnitude(TXT_Check, Reducer, 0, 0, 0, 2, Ok, False, True, "")
                        End If
                    Case 5
                        ' Column 5 also uses its header text as the name. Its fourth argument is
                        ' 1, where the other columns pass 0.
                        CheckParameterMagnitude(TXT_Check, GRD_LossMultiplier.TextMatrix(0, 5), 0, 1, 0, 2, Ok, False, True, "")
                End Select
                If Ok Then
                    eventArgs.Cancel = True
                    GoTo EventExitSub
                End If
            End If
            eventArgs.Cancel = False
            '############################## End Check unit box value section ########################
EventExitSub:
        End With
    End Sub

    Private Sub BTN_GetNominalID_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        ' Scales the loss multipliers in columns 2 and 3 by diameter.
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
    End Sub

    Private Sub GRD_Constants_KeyDownEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit

    End Sub
    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim RowOffset, ColOffset As Integer
        Dim ErrMessage As String

        ' Rows 0 through 3 are not checked. From row 4 down, an empty entry becomes "0" and text
        ' that is not a number is rejected.
        If eventArgs.Row < 4 Then
            'Nothing
        Else
            With GRD_Constants

                If String.IsNullOrEmpty(.EditText) Then
                    .EditText = "0"

                Else
                    Dim Value As Double = 0.0

                    If Not Double.TryParse(.EditText, Value) Then
                        ErrMessage = "Only real numbers are allowed for constants. Please enter a new constant."
                        ShowMessage(ErrMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions))
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If

                RowOffset = CInt(.RowData(eventArgs.Row))
                ' The row code is split by hundreds. For example, a RowData of 205 gives
                ' Int(2.05), which is 2.
                ColOffset = Int(RowOffset / 100)
                eventArgs.Cancel = False

            End With 'GRD_Constants
        End If

    End Sub

    Private Sub BTN_UpdateGraph_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click
        ' Reads the axis limit from the text box, then redraws with mode 0.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)

        DisplaySpecWinCurveData(Me, FormJctObj, 0)
    End Sub

    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        ' don't allow selection in this list
        With LST_Undefined
            ' The list is for display only. Any selection is reset to -1, which clears the
            ' highlight.
            If .RENVEVIAList.Count > 0 Then
                .SelectedIndex = -1
            End If
        End With
    End Sub

    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged
        ' Every change of text is stored at once in MaxGraphX. The graph waits for
        ' BTN_UpdateGraph, which is enabled here.
        FormJctObj.SpecificJunctionType.MaxGraphX = CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True

    End Sub

    Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
        ' Closes without calling UnloadJctData, and marks the form as cancelled through Cancelled
        ' and DialogResult.
        Cancelled = True

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        SuppressClearOutput = False

        Me.Close()
    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""
        ' Refreshes the Notes tab's indicator to match the now-empty text.
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub BTN_Constants_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click
        ' In EXE_Mode, errors in this handler are skipped rather than raised.
        If EXE_Mode Then
            On Error Resume Next
        End If


        Dim NewConstantForm As CurveFit_Form
        Dim Result As System.Windows.Forms.DialogResult

        ' ChkCustomVal runs only after loading is done. Flashing is stopped before the curve-fit
        ' dialog opens.
        If LoadFlag = False Then
            ChkCustomVal(CMB_CustomList)
        End If

        ButtonFlash(False)

        'Create new dialog and assign sender as owner
        NewConstantForm = New CurveFit_Form

        'Display the Constants form.
        NewConstantForm.ShowJctData(Me, False)
        Result = NewConstantForm.ShowDialog(Me)

        Me.BringToFront()
        ' On OK, the curve-fit data is copied back into this form, the loss controls are
        ' rearranged, the curve is redrawn and the Graph tab is shown.
        If Result = System.Windows.Forms.DialogResult.OK Then 'Check if form was closed with OK
            With NewConstantForm
                .XferJctDataFromForm(Me)
                LossControlArrangement(Me, 1)
                DisplaySpecWinCurveData(Me, FormJctObj, 0)
                TAB_Curve.SelectedTab = TAB_Curve_Graph
                DisposeControls(NewConstantForm)
            End With
        Else
            With TempRawDataObj
                ' On cancel, TempRawDataObj is released only if it is still empty, meaning index 0
                ' and no data points.
                If .TempObjIndex = 0 And .NumDataPoints = 0 Then
                    TempRawDataObj = Nothing
                End If
            End With
            DisposeControls(NewConstantForm)
            Exit Sub

        End If

    End Sub
    ''' <summary>
    ''' It takes two ticks to flash once: the tick that turns the colour to FlashColor counts, and
    ''' the tick that turns it back does not. With NumFlashes = 3, ticks 1, 3 and 5 count. On tick 7
    ''' the count has reached 3, so the timer stops and the colour is reset. Ticks while the button
    ''' is hidden or disabled, or while LoadFlag is set, change nothing.
    ''' </summary>
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        With Me.BTN_Constants
            If .Visible And .Enabled And Not LoadFlag Then
                If ButtonFlashCount < GeneralPref.NumFlashes Then
                    If .BackColor = System.Drawing.SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = System.Drawing.SystemColors.Control
                    End If
                Else ' Turn off button flashing if we have exceeded the number of flash cycles
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = System.Drawing.SystemColors.Control
                End If
            End If
        End With

    End Sub
    ''' <summary>
    ''' A NumFlashes of 0 returns at once, before the timer is touched. The timer starts only when
    ''' State is True and it is not already running. Every other call, including State True while it
    ''' is running, stops it and restores the colour.
    ''' </summary>
    Private Sub ButtonFlash(ByRef State As Boolean)
        'Starts or stops flashing of a command button
        If GeneralPref.NumFlashes = 0 Then Exit Sub

        ButtonFlashCount = 0
        With TIM_ButtonFlash
            If State And Not .Enabled Then
                .Interval = 250
                .Enabled = True
            Else
                .Enabled = False
                BTN_Constants.BackColor = System.Drawing.SystemColors.Control
            End If
        End With
    End Sub

    Private Sub BTN_Constants_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
        ' Leaving the button always stops the flashing.
        ButtonFlash(False)
    End Sub

    Private Sub BTN_Help_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        HelpLinks(HelpEnum.Venturi_Specifications_Window).OpenHelpFile()
    End Sub

    Private Sub BTN_Jump_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim SelectJumpForm As New FindWkspcObjects_Form
        Dim Index As Integer
        If EXE_Mode Then
            On Error Resume Next
        End If


        ' The current junction's data must unload first. If it fails, any pending jump is dropped
        ' and the window stays open.
        If Not UnloadJctData() Then
            JumpToJctIndex = 0
            JumpToPipeIndex = 0
            Exit Sub
        End If

        Index = CurrentJctIndex

        ' The picker is shown only when no jump is pending. Otherwise the pending pipe or junction
        ' index is copied into the picker form without showing it.
        If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
            SelectJumpForm.ShowJump(Me)

            SelectJumpForm.ShowDialog(Me)
        Else
            If JumpToPipeIndex > 0 Then
                SelectJumpForm.JumpToPipeIndex = JumpToPipeIndex
                SelectJumpForm.JumpToJctIndex = 0
            Else
                If JumpToJctIndex > 0 Then
                    SelectJumpForm.JumpToPipeIndex = 0
                    SelectJumpForm.JumpToJctIndex = JumpToJctIndex
                End If
            End If
        End If

        ' A cancelled picker, or choosing the junction already open, leaves the window open and
        ' clears the pending indices.
        If SelectJumpForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or SelectJumpForm.JumpToJctIndex = Index Then
            BTN_Cancel.Enabled = False
            JumpToPipeIndex = 0
            JumpToJctIndex = 0

            SelectJumpForm.Dispose()
            Exit Sub
        End If

        If SelectJumpForm.JumpToJctIndex > 0 Then
            ' A junction of the same type is reloaded in this window. Its index becomes
            ' CurrentJctIndex and New_JctLoad fills the controls again.
            If JctObj(SelectJumpForm.JumpToJctIndex).JctType = JctObj(Index).JctType Then
                SetFormObj()
                TempRawDataObj = Nothing
                CurrentJctIndex = SelectJumpForm.JumpToJctIndex

                FORMInput.JumpToJctIndex = CurrentJctIndex

                SelectObjectGraphics(CurrentJctIndex, False)
                New_JctLoad()
                JumpToPipeIndex = 0
                JumpToJctIndex = 0
            Else
                ' A junction of another type closes this window with OK. JumpToJctIndex is left
                ' set, and FORMInput receives it.
                JumpToJctIndex = SelectJumpForm.JumpToJctIndex
                JumpToPipeIndex = SelectJumpForm.JumpToPipeIndex

                FORMInput.JumpToJctIndex = JumpToJctIndex

                SelectObjectGraphics(JumpToJctIndex, False)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        Else
            JumpToJctIndex = SelectJumpForm.JumpToJctIndex
            JumpToPipeIndex = SelectJumpForm.JumpToPipeIndex


            FORMInput.JumpToPipeIndex = JumpToPipeIndex

            ' A pipe jump passes the negated pipe index to SelectObjectGraphics. It then closes
            ' with OK and leaves JumpToPipeIndex set.
            SelectObjectGraphics(-JumpToPipeIndex, False)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
            SelectJumpForm.Dispose()
            Exit Sub
        End If

        SelectJumpForm.Dispose()
    End Sub

    Private Sub BTN_ChangeIcon_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
        ChangeJctIcon(IMG_Icon, FormJctObj)
    End Sub

    Private Sub BTN_OK_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then
            On Error Resume Next
        End If

        ' The window closes with OK only after UnloadJctData succeeds. On failure it stays open.
        If Not UnloadJctData() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK ' Setting this allows automated hiding of modal form from calling form.
        Me.Close()

    End Sub

#End Region

#Region "Junction Functions"

    Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Fills the form from the custom object at CustomIndex. In EXE_Mode, errors are skipped.
        LoadDataFromCustomObj(CustomIndex)
    End Sub

#End Region

End Class
