' Handles the screen specification window's base area choice, loss constant grid, loss multiplier
' grid, graph axis, tabs, notes and curve-fit button. Edits in the constants grid are written into
' FormJctObj.SpecificJunctionType and then shown again through DisplaySpecWinCurveData, with the
' mode argument picking what gets refreshed. RowOnFocusConst/ColOnFocusConst and
' RowOnFocus/ColOnFocus are reset in the AfterEdit handlers and read or set in the BeforeEdit
' handlers. The curve-fit button flashes through a timer whose on-phases are counted against
' ComponentData.GeneralPref.NumFlashes, and ButtonFlash stops it again.
Option Compare Text

Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization

    Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
        Const CUSTOM_AREA_FROM_FLOW_AREA As Integer = 2
        Const CUSTOM_DIAMETER As Integer = 3
        ' When EXE_Mode is set, errors in any step below are skipped and the handler keeps going.
        If EXE_Mode Then On Error Resume Next

        With CMB_BaseAreaType
            ' With no selection the units combo and text are cleared, but their enabled state is
            ' left as it was.
            If .SelectedIndex < 0 Then
                'no base area type selected
                'no base area to use
                CMB_UserBaseAreaUnits.BindStart()

                TXT_UserBaseArea.Text = ""
            Else
                ' The selected list value picks the branch. Values 0, 1, 4 and 5 use no user
                ' entry, value 2 takes an area and value 3 takes a diameter. Any other value
                ' leaves the controls untouched.
                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    Case 0, 1, 4, 5
                        ' BindStart is called only in the clearing branches, while BindEnd below
                        ' runs on every path.
                        CMB_UserBaseAreaUnits.BindStart()

                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        CommonControls.EnableTextBox(TXT_UserBaseArea, False, True, False)

                    Case CUSTOM_AREA_FROM_FLOW_AREA
                        CMB_UserBaseAreaUnits.Enabled = True

                        CommonControls.EnableTextBox(TXT_UserBaseArea, True, True, False)

                        Units_Mod.Load_Area_Units(CMB_UserBaseAreaUnits)

                        ' When a flow area has been typed in, it seeds the custom area. The units
                        ' combo is matched by index, which relies on both combos having been
                        ' filled by the same area unit loader.
                        If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then
                            'if something has been entered into the flow area textbox
                            'set the user base area textbox equal  to the flow area textbox
                            TXT_UserBaseArea.Text = TXT_FlowArea.Text
                            'and set the user base area units combo to the flow area units
                            CMB_UserBaseAreaUnits.SelectedIndex = CMB_FlowAreaUnits.SelectedIndex
                        End If

                        With TXT_UserBaseArea
                            ' Focus is moved only when the box can take it.
                            If .Enabled And .Visible Then
                                .Focus()
                            End If
                        End With

                    Case CUSTOM_DIAMETER
                        CMB_UserBaseAreaUnits.Enabled = True
                        CommonControls.EnableTextBox(TXT_UserBaseArea, True, True, False)


                        ' The units combo gets diameter units instead of area units, so the number
                        ' typed in this case is a diameter.
                        Units_Mod.Load_Diameter_Units(CMB_UserBaseAreaUnits)

                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then
                                .Focus()
                            End If
                        End With
                End Select
            End If
            'base area unit binding ends
            CMB_UserBaseAreaUnits.BindEnd()

            ' These run after every branch, so the spec window's base area, loss value and
            ' highlighting follow the new choice.
            Junction_Mod.SetBaseAreaOnSpecWindow(Me)

            UpdateLossValue()

            ToggleHighlightTwice()
        End With
    End Sub

    Private Sub GRD_Constants_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.AfterEdit

        ' Clearing the constant-grid focus trackers marks the edit as finished.
        RowOnFocusConst = 0 : ColOnFocusConst = 0

        With GRD_Constants
            ' RowData holds the row's data type code and not its position. Loss constant rows use
            ' codes at or above GridDataTypeLossConstants.
            Select Case .RowData(eventArgs.Row)
                'these codes are what are considered internal values.
                'only things in this grid should be monotonically increasing
                Case GridDataType.gridDataTypeFlowParameter
                    'this will probably never happen
                    If FormJctObj.SpecificJunctionType.FlowType <> NewGridComboIndex Then
                        ' Only an actual change of flow parameter rewrites the type and units, so
                        ' picking the same entry keeps the user's units.
                        FormJctObj.SpecificJunctionType.FlowType = NewGridComboIndex 'convert input index to internal value

                        Dim sFlowUnits As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, "")
                        ' The internal units string is stored on the junction, and the display
                        ' form is written into the same column of the row directly below, which is
                        ' the flow units row.
                        Dim sGridFlowUnits As String = GetConstantGridFlowUnits_CustomDisplay(FormJctObj.SpecificJunctionType.FlowType, sFlowUnits)

                        'update the grid
                        .TextMatrix(eventArgs.Row + 1, eventArgs.Col) = sGridFlowUnits

                        FormJctObj.SpecificJunctionType.FlowUnits = sFlowUnits
                    End If

                    ' Modes 2 and 3 are both redrawn, because a new flow parameter can change more
                    ' than the units alone.
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)
                    DisplaySpecWinCurveData(Me, FormJctObj, 3)

                Case GridDataType.gridDataTypeFlowUnits
                    Dim sFlowUnits As String = GetConstantGridFlowUnits_AFTInternal(FormJctObj.SpecificJunctionType.FlowType, .Text)
                    FormJctObj.SpecificJunctionType.FlowUnits = sFlowUnits

                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                ' Changing the pressure parameter needs no action here.
                Case GridDataType.gridDataTypePressureParameter 'must skip

                Case GridDataType.gridDataTypePressureUnits
                    'user changed the input pressure type
                    Dim sPressureUnits As String = GetConstantGridPressureUnits_AFTInternal(FormJctObj.SpecificJunctionType.PressureType, True, .Text)

                    FormJctObj.SpecificJunctionType.PressureUnits = sPressureUnits

                    DisplaySpecWinCurveData(Me, FormJctObj, 2)

                ' This must stay the last case, because any code at or above the loss constant
                ' base belongs to a constant row.
                Case Is >= GridDataType.GridDataTypeLossConstants

                    With FormJctObj.SpecificJunctionType
                        ' A zero or negative axis maximum is replaced by 50 before the graph is
                        ' redrawn. Setting the text box also raises TXT_MaxAxisValue_TextChanged.
                        If .MaxGraphX <= 0 Then
                            'set default graph axis maximum
                            .MaxGraphX = 50
                        End If

                        If .MaxGraphX > 0 Then
                            TXT_MaxAxisValue.Text = CommonStrings.ToSTR(.MaxGraphX)
                        End If
                    End With

                    ' The constant index is the row's code minus the base, so code base+2 writes
                    ' CurveFitConstant(2, 1). The text is converted by CommonNumbers.CSingle.
                    FormJctObj.SpecificJunctionType.CurveFitConstant(.RowData(eventArgs.Row) - GridDataType.GridDataTypeLossConstants, 1) = CommonNumbers.CSingle(.Text, False, False)
                    DisplaySpecWinCurveData(Me, FormJctObj, 2)
            End Select
        End With
    End Sub

    Private Sub GRD_Constants_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_Constants.BeforeEdit

        ' Column 0 holds names, and rows whose RowData is zero or negative are headers, so edits
        ' there are cancelled and the focus trackers are cleared.
        If eventArgs.Col < 1 Or GRD_Constants.RowData(eventArgs.Row) <= 0 Then
            ColOnFocusConst = 0 : RowOnFocusConst = 0
            eventArgs.Cancel = True 'cannot change name or header rows, must skip

        Else
            ' The combo list is cleared before every allowed edit, so a list set for one parameter
            ' row never carries over into a numeric constant cell.
            GRD_Constants.ComboList = "" 'can't have a combolist working all of the time, so set it to blank

            If eventArgs.Col = 1 Then
                'user is editing a parameter

                With GRD_Constants
                    Select Case .RowData(eventArgs.Row)
                        Case GridDataType.gridDataTypeFlowParameter
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), 0, False, False, True)

                        Case GridDataType.gridDataTypeFlowUnits
                            ' Unit lists are built from the junction's current flow or pressure
                            ' type, so they change when the parameter row changes.
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.FlowType, False, False, True)

                        Case GridDataType.gridDataTypePressureParameter
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), 0, False, False, True)

                        Case GridDataType.gridDataTypePressureUnits
                            .ComboList = GetGridPipeString(.RowData(eventArgs.Row), FormJctObj.SpecificJunctionType.PressureType, False, False, True)

                    End Select
                End With
            End If
        End If

    End Sub

    Private Sub BTN_EditLossGrid_Click(ByVal Sender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_EditLossGrid.Click
        ' The edit menu opens at x 0 and y equal to the button's height relative to the button,
        ' which is just under it.
        mEditGrid.Show(Sender, 0, CType(Sender, Button).Height)
    End Sub

    Private Sub GRD_LossMultiplier_AfterEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.AfterEdit
        RowOnFocus = 0 : ColOnFocus = 0
    End Sub


    Private Sub GRD_LossMultiplier_BeforeEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_LossMultiplier.BeforeEdit

        ' The first BeforeEdit records the cell and opens its editor. Any later BeforeEdit before
        ' AfterEdit resets the pair to zero skips this step.
        If ColOnFocus = 0 And RowOnFocus = 0 Then
            ColOnFocus = eventArgs.Col
            RowOnFocus = eventArgs.Row

            GRD_LossMultiplier.EditCell()
        End If

    End Sub

    Private Sub GRD_LossMultiplier_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_LossMultiplier.KeyDownEdit
        ' Only plain Ctrl+V matches, because Modifiers must be exactly Control. Ctrl+Shift+V falls
        ' through to the grid.
        If eventArgs.Modifiers = Keys.Control And CInt(eventArgs.KeyCode) = System.Windows.Forms.Keys.V Then
            ' Focus moves off the grid before the clipboard is pasted into the multiplier grid.
            BTN_EditLossGrid.Focus()
            SpecWindowPasteMultipliers(GRD_LossMultiplier, False)
        End If
    End Sub
    Private Sub GRD_LossMultiplier_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles GRD_LossMultiplier.ValidateEdit
        Dim ParameterOutofRange As Boolean
        Try
            With GRD_LossMultiplier
                ' An empty entry is accepted without any check.
                If Not String.IsNullOrEmpty(.EditText) Then
                    Dim localvar As Double
                    If Not Double.TryParse(.EditText, localvar) Then
                        ShowMessage("Only real numbers are allowed. Please enter a new value.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                    ParameterOutofRange = False

                    'copy the text into TXT_Check (we need it for error-checking)
                    TXT_Check.Text = .EditText
                    Select Case eventArgs.Col
                        ' Columns 1, 2 and 4 are checked against RANGE_ZERO with a lower value of
                        ' 0. Column 5, the sensitivity, uses RANGE_LOW. Columns 3 and 5 take the
                        ' message name from their header cell in row 0.
                        Case 1  'DIAMETER
                            CommonControls.CheckParameterMagnitude(TXT_Check, "Diameter", 0.0#, RANGE_ZERO, , , ParameterOutofRange)

                        Case 2, 4  'LOSS OR SENSITIVITY MULTIPLIER
                            CommonControls.CheckParameterMagnitude(TXT_Check, "Multiplier", 0.0#, RANGE_ZERO, , , ParameterOutofRange)

                        Case 3  'LOSS COEFFICIENT
                            ' The loss coefficient is range checked only in K-constant mode. In
                            ' other modes any number is allowed.
                            If OPT_Loss_KConstant.Checked = True Then
                                CommonControls.CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 3), 0.0#, RANGE_ZERO, , , ParameterOutofRange)
                            End If

                        Case 5
                            'user is editing the sensitivity value
                            CommonControls.CheckParameterMagnitude(TXT_Check, .TextMatrix(0, 5), 0.0#, RANGE_LOW, , , ParameterOutofRange)


                    End Select

                    ' A value out of range cancels the edit, so the cell keeps its old value.
                    If ParameterOutofRange Then
                        'error section

                        eventArgs.Cancel = True

                        Exit Sub

                    End If
                End If
            End With

            eventArgs.Cancel = False

        Catch ex As Exception

            ' Any exception is reported and the edit is refused, instead of a possibly bad value
            ' being kept.
            ShowMessage(ex, Me, "")

            eventArgs.Cancel = True

        End Try

    End Sub

    Private Sub BTN_GetNominalID_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_GetNominalID.Click
        GetNominalID(Me)
    End Sub

    Private Sub BTN_ScaleMultiplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ScaleMultiplier.Click
        SpecWindowMultiplierScale(GRD_LossMultiplier, "diameter", 2, 3)
    End Sub

    Private Sub GRD_Constants_KeyDownEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_Constants.KeyDownEdit
    End Sub

    Private Sub GRD_Constants_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim editRow As Integer, incLevel As Integer
        Try
            ' Rows 0 through 3 are left without validation.
            If eventArgs.Row < 4 Then
                'ignore the header rows (the first three rows)
            Else
                With GRD_Constants
                    If String.IsNullOrEmpty(.EditText) Then
                        ' A cleared loss factor is stored as 0 rather than as empty text.
                        .EditText = "0"
                    Else
                        Dim localvar As Double
                        If Not Double.TryParse(.EditText, localvar) Then
                            ShowMessage("Only real numbers are allowed for loss factors. Please enter a new loss factor.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
                            eventArgs.Cancel = True
                            Exit Sub
                        End If
                    End If

                    editRow = .RowData(eventArgs.Row)
                    incLevel = CInt(Int(editRow / 100))


                    eventArgs.Cancel = False

                End With

            End If

        Catch ex As Exception

            ShowMessage(ex, Me, "")

            eventArgs.Cancel = True

        End Try

    End Sub

    Private Sub BTN_UpdateGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_UpdateGraph.Click

        ' The typed maximum is stored again before the full mode 0 redraw, so the graph uses what
        ' the box shows.
        FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text, False, False)

        DisplaySpecWinCurveData(Me, FormJctObj, 0)
    End Sub


    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            If .RENVEVIAList.Count > 0 Then
                ' Any selection is cleared right away, so the list only displays items. Setting -1
                ' raises this event once more, but then nothing changes.
                .SelectedIndex = -1
            End If
        End With
    End Sub


    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        ' DisableTabs runs before anything else, including the early exit during opening.
        CommonControls.DisableTabs(TAB_Specs)

        'if OpeningSpecWindow is true then we are calling this routine
        'from display, so avoid duplicating status checks by ignoring
        'the initial index selection done during set up
        If FORMWorkspace.OpeningSpecWindow Then
            System.Windows.Forms.Application.DoEvents()
            Exit Sub
        End If
        ' The status list is rebuilt only when the status tab is the one being shown.
        If TAB_Status.IsSelected Then UpdateStatusList()

        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()

    End Sub
    Private Sub CheckOptionalDataOnTab()
        Const COMPANY_IMAGE_INDEX_FOR_SYMBOL As Integer = 4

        With TAB_Optional
            .Text = TAB_Optional.Text.Trim 'remove any trailing spaces

            ' The text is compared exactly, so "1.0" or "1 " still counts as a changed design
            ' factor and shows the tab icon.
            If TXT_DesignFactorJct.Text <> "1" Then
                .ImageIndex = COMPANY_IMAGE_INDEX_FOR_SYMBOL
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    Private Sub TXT_MaxAxisValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_MaxAxisValue.TextChanged

        ' Every keystroke stores the parsed value, but the graph is redrawn only when the enabled
        ' Update button is pressed.
        FormJctObj.SpecificJunctionType.MaxGraphX = CommonNumbers.CSingle(TXT_MaxAxisValue.Text, False, False)
        BTN_UpdateGraph.Enabled = True

    End Sub


    Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click

        ' Cancelled and DialogResult tell the caller to throw away the edits before the form
        ' closes.
        Cancelled = True 'user has chosen to disregard changes

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        SuppressClearOutput = False

        Me.Close()

    End Sub

    Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
        TXT_Notes.Text = ""

        ' The notes tab marker is updated at once, because clearing by button does not raise the
        ' text box's Leave event.
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub

    Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
        CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
    End Sub
    Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Click
        If EXE_Mode Then On Error Resume Next

        Dim dlgResult As DialogResult

        Dim curveFitForm As CurveFit_Form

        'Go through custom list box and convert to constant
        If Not LoadFlag Then
            ' Entries in the custom list are converted to constants before the curve-fit dialog
            ' reads the junction data, except while the form is loading.
            ChkCustomVal(CMB_CustomList)
        End If

        ' Flashing is stopped so the button's colour is normal while the dialog is open.
        ButtonFlash(False)

        curveFitForm = New CurveFit_Form()

        curveFitForm.ShowJctData(Me, False)
        dlgResult = curveFitForm.ShowDialog(Me)
        Me.BringToFront() 'do a bringtofront here so that cb that launch this dialog are at the focus

        If dlgResult <> Windows.Forms.DialogResult.OK Then
            With TempRawDataObj
                ' On cancel, a temporary raw data object with index 0 and no data points is
                ' released. Any other temporary data is kept.
                If .TempObjIndex = 0 And .NumDataPoints = 0 Then
                    TempRawDataObj = Nothing
                End If
            End With
            ' The dialog is disposed on both paths, after its data has been read on the OK path.
            CommonControls.DisposeControls(curveFitForm)
            Exit Sub
        End If

        ' On OK the fitted data is moved back into this form, the loss controls are arranged with
        ' mode 1, the full curve is redrawn, and the graph tab is shown.
        curveFitForm.XferJctDataFromForm(Me)
        LossControlArrangement(Me, 1)

        DisplaySpecWinCurveData(Me, FormJctObj, 0)

        TAB_Curve.SelectedTab = TAB_Curve_Graph
        CommonControls.DisposeControls(curveFitForm)

    End Sub
    Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
        With BTN_Constants
            ' While the button is hidden, disabled or the form is loading, ticks do nothing but
            ' the timer keeps running.
            If .Visible And .Enabled And Not LoadFlag Then
                ' The count goes up only when the flash colour is turned on. With NumFlashes of 3,
                ' ticks 1, 3 and 5 flash and ticks 2 and 4 restore the colour. Tick 6 stops the
                ' timer, so it takes 1.5 seconds at 250 ms per tick.
                If ButtonFlashCount < ComponentData.GeneralPref.NumFlashes Then
                    If .BackColor = SystemColors.Control Then
                        ButtonFlashCount = ButtonFlashCount + 1
                        .BackColor = FlashColor
                    Else
                        .BackColor = SystemColors.Control
                    End If
                Else
                    ButtonFlashCount = 0
                    TIM_ButtonFlash.Enabled = False
                    .BackColor = SystemColors.Control
                End If
            End If
        End With
    End Sub
    Private Sub ButtonFlash(ByRef State As Boolean)
        ' When NumFlashes is 0 this does nothing at all, not even stopping a running timer.
        If ComponentData.GeneralPref.NumFlashes <> 0 Then
            ButtonFlashCount = 0

            With TIM_ButtonFlash
                ' Passing True starts the timer only if it is stopped. Passing True while it is
                ' running, or passing False, stops it and restores the button colour.
                If State And Not .Enabled Then
                    .Interval = 250
                    .Enabled = True
                Else
                    .Enabled = False
                    BTN_Constants.BackColor = SystemColors.Control
                End If
            End With
        End If
    End Sub
    Private Sub BTN_Constants_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Constants.Leave
        ' Leaving the button ends any flashing.
        ButtonFlash(False)
    End Sub
    Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
        ' Opens the help topic for the screen specifications window.
        HelpSource.HelpLinks(HelpSource.HelpEnum.Screen_Specifications_Window).OpenHelpFile()
    End Sub

End Class
