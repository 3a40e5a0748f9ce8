' Copies the tank form's transient, event and option controls into the tank model held by
' FormJctObj.JTank, and handles the user interface events around those controls.
' TransferTransientData is the main path. It reads the two transient grids, the start, relative
' and ignore options, the unit combos and the two event panels into slots 0 and 1 of the tank's
' transient arrays. It resets the model when no data remain. The other handlers keep the grids and
' tabs consistent while editing. The cost button works on a copy in JctObj(0) and copies it back
' on OK. The dual-cyclic handler uses PreviousType to rebuild only the event frames that the
' previous start mode did not show. Option Compare Text makes string comparisons in this file
' case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid.Columns
Imports C1.Win.C1Report
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Spreadsheet
Imports DevExpress.XtraSpreadsheet.Model
Imports RENVEVIA.PlanChartNamespace
Imports RENVEVIA.StartPageNamespace
Imports RENVEVIA.TransientGraphNamespace
Imports RENVEVIA

Partial Friend Class Tank_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

#Region "Forms Code"

    ''' <summary>
    ''' Writes the form state into FormJctObj.JTank in three cases. In the first case, both
    ''' transients are cleared and the model is reset. In the second, both are cleared but the model
    ''' is kept. In the third, grids, options, units and events are copied for slots 0 and 1, and
    ''' the model is reset if both slots end up with no points.
    ''' </summary>
    Private Sub TransferTransientData()
        Dim FirstTransient As Integer
        ' In EXE_Mode every runtime error is skipped and execution goes on with the next
        ' statement, so a failing step can leave the tank partly updated.
        If EXE_Mode Then
            On Error Resume Next
        End If
        ' Returns without touching the tank when XTSEnabled is False.
        If XTSEnabled = False Then Exit Sub
        With FormJctObj.JTank
            Dim ClearReservoirTransient As Boolean
            ' All four operands of And are evaluated, so GridHasData runs even when an earlier
            ' test is already False. Clearing happens only for a finite closed reservoir with an
            ' empty maximum pressure, transient model code 3, and data in the first grid.
            If OPT_ReservoirModel_FiniteClosed.Checked _
            And String.IsNullOrEmpty(TXT_MaxPressure.Text) _
            And CMB_TransientModel.RENVEVIAListSelectedValue() = 3 _
            And CommonControls.GridHasData(GRD_TransientData_FirstTransient, 1, 2, -1, False) Then
                ClearReservoirTransient = True
            Else
                ClearReservoirTransient = False
            End If

            If ClearReservoirTransient Then
                ' Clears both transient slots (0 and 1) with the third argument 1, and sets
                ' TransientModel to 0 so no transient model stays selected.
                .ClearAllTransientData(0, False, 1)
                .ClearAllTransientData(1, False, 1)
                .TransientModel = 0
            Else
                ' A finite closed reservoir with adiabatic or isothermal thermodynamics also
                ' clears both slots, but unlike the branch above it leaves TransientModel
                ' unchanged.
                If OPT_ReservoirModel_FiniteClosed.Checked _
                AndAlso (OPT_ThermoAdiabatic.Checked = True OrElse OPT_ThermoIsothermal.Checked = True) Then
                    .ClearAllTransientData(0, False, 1)
                    .ClearAllTransientData(1, False, 1)
                Else
                    ' Slot 0 is filled from the first grid and slot 1 from the second. Each slot
                    ' is cleared with the argument 2 before the grid rows are copied in.
                    For FirstTransient = 0 To (1)
                        Select Case FirstTransient
                            Case 0
                                .ClearAllTransientData(FirstTransient, False, 2)
                                .TransientData(FirstTransient).TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 2, 1, 0)
                                ' CBool of a CheckState gives False only for Unchecked (0).
                                ' Checked (1) and Indeterminate (2) both give True.
                                .RepeatTransient(FirstTransient) = CBool(CHK_RepeatTransient_FirstTransient.CheckState)
                            Case 1
                                .ClearAllTransientData(FirstTransient, False, 2)
                                .TransientData(FirstTransient).TransferDataFromGrid(GRD_TransientData_SecondTransient, 1, 2, 1, 0)
                                .RepeatTransient(FirstTransient) = CBool(CHK_RepeatTransient_SecondTransient.CheckState)
                        End Select
                    Next
                    ' If neither option is checked, TransientSpecialCondition keeps whatever value
                    ' it already had. The same holds for the two option groups below.
                    If OPT_ApplyTransient_None.Checked Then
                        .TransientSpecialCondition = 0
                    ElseIf OPT_ApplyTransient_Ignore.Checked Then
                        .TransientSpecialCondition = 1
                    End If
                    If OPT_AbsoluteTransient_Absolute.Checked Then
                        .PctDependentValues = 0
                    ElseIf OPT_AbsoluteTransient_Relative.Checked Then
                        .PctDependentValues = 1
                    End If

                    ' AbsoluteTime codes 0 to 3 also decide which events are read further down.
                    ' Code 0 (time) reads none, code 1 reads only the first event, and codes 2 and
                    ' 3 read both.
                    If OPT_StartTransient_Time.Checked Then
                        .AbsoluteTime = 0
                    ElseIf OPT_StartTransient_Single.Checked Then
                        .AbsoluteTime = 1
                    ElseIf OPT_StartTransient_DualCyclic.Checked Then
                        .AbsoluteTime = 2
                    ElseIf OPT_StartTransient_DualSequential.Checked Then
                        .AbsoluteTime = 3
                    End If
                    ' With absolute values and TankType 0, Y column 1 takes the pressure units and
                    ' column 2 the temperature units. Other tank types set units only for
                    ' KnownHeatAndVolume, which uses heat and volume units. Any other
                    ' thermodynamic type leaves the units as they were.
                    If .PctDependentValues = 0 Then
                        If .TankType = 0 Then
                            .TransientData(0).YUnits(1) = CMB_TankPressureUnits.Text
                            .TransientData(1).YUnits(1) = CMB_TankPressureUnits.Text
                            .TransientData(0).YUnits(2) = CMB_TankTemperatureUnits.Text
                            .TransientData(1).YUnits(2) = CMB_TankTemperatureUnits.Text
                        Else
                            If .FiniteTankThermodynamics = Tank.FiniteTankThermodynamicType.KnownHeatAndVolume Then
                                .TransientData(0).YUnits(1) = CMB_HeatUnits.Text
                                .TransientData(1).YUnits(1) = CMB_HeatUnits.Text
                                .TransientData(0).YUnits(2) = CMB_InitialVolumeUnits.Text
                                .TransientData(1).YUnits(2) = CMB_InitialVolumeUnits.Text
                            End If
                        End If
                    Else
                        ' Any nonzero PctDependentValues marks column 1 as Percent. Column 2
                        ' becomes Percent only for code 1, so another nonzero code keeps its old
                        ' units.
                        .TransientData(0).YUnits(1) = "Percent"
                        .TransientData(1).YUnits(1) = "Percent"
                        If .PctDependentValues = 1 Then
                            .TransientData(0).YUnits(2) = "Percent"
                            .TransientData(1).YUnits(2) = "Percent"
                        End If
                    End If

                    For FirstTransient = 0 To (1)
                        Select Case FirstTransient
                            Case 0
                                ' The first event is read whenever the start mode is not
                                ' time-based (AbsoluteTime 1, 2 or 3).
                                If .AbsoluteTime >= 1 Then
                                    .EventParameter(FirstTransient) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue()
                                    ' Parameter 31 takes its operator from the multi-condition
                                    ' control stored in the frame's Tag. Substring(1) drops the
                                    ' first character of the current ID, so an ID such as "M4" is
                                    ' converted from "4". The units become "sec", the locations
                                    ' and objects get the fixed values 0 and -1, and EventValue is
                                    ' left unchanged.
                                    If .EventParameter(FirstTransient) = 31 Then
                                        .EventOperator(FirstTransient) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                        .EventValueUnits(FirstTransient) = "sec"
                                        .EventFirstLocation(FirstTransient) = 0
                                        .EventFirstObject(FirstTransient) = 0
                                        .EventSecondLocation(FirstTransient) = -1
                                        .EventSecondObject(FirstTransient) = -1
                                    Else
                                        .EventOperator(FirstTransient) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue()
                                        ' An empty value box stores 0 with the units "None".
                                        ' Otherwise the text is converted and the units text is
                                        ' trimmed.
                                        If Not String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) Then
                                            .EventValue(FirstTransient) = CSingle(TXT_EventValue_FirstEvent.Text, False, False)
                                            .EventValueUnits(FirstTransient) = CMB_EventValueUnits_FirstEvent.Text.Trim
                                        Else
                                            .EventValue(FirstTransient) = 0.0#
                                            .EventValueUnits(FirstTransient) = "None"
                                        End If
                                        ' A combo with no selection has SelectedIndex -1, and in
                                        ' that case the stored location or object keeps its
                                        ' previous value.
                                        If CMB_EventFirstLocation_FirstEvent.SelectedIndex >= 0 Then _
                                            .EventFirstLocation(FirstTransient) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventFirstObject_FirstEvent.SelectedIndex >= 0 Then _
                                            .EventFirstObject(FirstTransient) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventSecondLocation_FirstEvent.SelectedIndex >= 0 Then _
                                            .EventSecondLocation(FirstTransient) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventSecondObject_FirstEvent.SelectedIndex >= 0 Then _
                                            .EventSecondObject(FirstTransient) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue()
                                    End If
                                End If
                            Case 1
                                ' The second event is read only for the dual modes (AbsoluteTime 2
                                ' or 3). The single and time modes leave slot 1's event settings
                                ' as they were.
                                If .AbsoluteTime >= 2 Then
                                    .EventParameter(FirstTransient) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue()
                                    If .EventParameter(FirstTransient) = 31 Then
                                        .EventOperator(FirstTransient) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
                                        .EventValueUnits(FirstTransient) = "sec"
                                        .EventFirstLocation(FirstTransient) = 0
                                        .EventFirstObject(FirstTransient) = 0
                                        .EventSecondLocation(FirstTransient) = -1
                                        .EventSecondObject(FirstTransient) = -1
                                    Else
                                        .EventOperator(FirstTransient) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue()
                                        If Not String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) Then
                                            .EventValue(FirstTransient) = CSingle(TXT_EventValue_SecondEvent.Text, False, False)
                                            .EventValueUnits(FirstTransient) = CMB_EventValueUnits_SecondEvent.Text.Trim
                                        Else
                                            .EventValue(FirstTransient) = 0.0#
                                            .EventValueUnits(FirstTransient) = "None"
                                        End If
                                        If CMB_EventFirstLocation_SecondEvent.SelectedIndex >= 0 Then _
                                            .EventFirstLocation(FirstTransient) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventFirstObject_SecondEvent.SelectedIndex >= 0 Then _
                                            .EventFirstObject(FirstTransient) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventSecondLocation_SecondEvent.SelectedIndex >= 0 Then _
                                            .EventSecondLocation(FirstTransient) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue()
                                        If CMB_EventSecondObject_SecondEvent.SelectedIndex >= 0 Then _
                                            .EventSecondObject(FirstTransient) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue()
                                    End If
                                End If
                        End Select
                    Next

                    ' Global edit skips this check. In every other usage, an ignore or special
                    ' condition is turned off when neither slot has any data points.
                    Select Case mvarFormUsage
                        Case specwinUsageEnum.specwinUsageGlobalEdit
                        Case Else
                            If .TransientSpecialCondition > 0 Then
                                'We Need To Check for the Number of Data Points and Check to Make Sure That A Transient Model Exists
                                If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then
                                    .TransientSpecialCondition = 0
                                End If
                            End If
                    End Select

                    ' The model is reset to 0 in every usage when both slots are empty. For
                    ' example, two empty grids give NumDataPoints 0 and 0, so TransientModel
                    ' becomes 0.
                    If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then
                        .TransientModel = 0
                    End If
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' The cost manager is set up on junction index 0, so it edits JctObj(0) and not FormJctObj
    ''' directly. Cancelling leaves FormJctObj untouched. OK copies the edited junction back with
    ''' the same argument 9 and refreshes the cost list.
    ''' </summary>
    Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        Dim Result As System.Windows.Forms.DialogResult
        Dim CostAppMgr As CostApplicationMgr_Form

        ' For a nonzero current index, slot 0 is rebuilt as a fresh junction of the same type and
        ' filled from the form's junction. When the index is 0, the existing JctObj(0) is used as
        ' it is.
        If CurrentJctIndex > 0 Then
            JctObj(0) = Nothing
            JctObj(0) = New JunctionCommon
            JctObj(0).InitializeJctType(FormJctObj.JctType)
            JctObj(0).CopyMeFrom(FormJctObj, 9)
        End If

        CostAppMgr = New CostApplicationMgr_Form
        CostAppMgr.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)

        Result = CostAppMgr.ShowDialog(Me)
        If Result = Windows.Forms.DialogResult.OK Then
            FormJctObj.CopyMeFrom(JctObj(0), 9)
            FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
        ' The dialog is disposed after both the OK and the Cancel paths.
        CostAppMgr.Dispose()
    End Sub

    ''' <summary>
    ''' Ctrl+V moves focus to the area-grid button and then pastes into the volume grid. The arrow
    ''' and Return keys move the edit cell instead of leaving it.
    ''' </summary>
    Private Sub GRD_TankVolume_KeyDownEdit(ByVal eventSender As System.Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TankVolume.KeyDownEdit
        With GRD_TankVolume
            If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
                BTN_EditAreaGrid.Focus()
                SpecWindowPasteMultipliers(GRD_TankVolume, False)
            End If
        End With

        With GRD_TankVolume
            ' The move goes from the grid's current column (.Col()), not from e.Col. At the last
            ' column, the cell stays put and editing ends. For example, with 3 columns, Right
            ' while editing column 2 finishes the edit there.
            If e.KeyCode = Keys.Right Then
                If e.Col < .Cols() - 1 Then
                    .Select(e.Row, .Col() + 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Left Then
                ' Left stops at column 1 and ends the edit there, so the cursor never steps into
                ' column 0.
                If e.Col > 1 Then
                    .Select(e.Row, .Col() - 1)
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            ElseIf e.KeyCode = Keys.Return Then
                ' Return moves down one row, and on the last row it ends the edit in place.
                If e.Row < .Rows() - 1 Then
                    .Select(e.Row + 1, .Col())
                Else
                    .Select(e.Row, e.Col)
                    .FinishEditing()
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Column 0 of the first grid is never editable. Rows 0 and 1 are locked as well, but only
    ''' while the start-by-time option is checked.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit
        If e.Col < 1 Then
            e.Cancel = True
        ElseIf e.Row < 2 Then
            If OPT_StartTransient_Time.Checked Then e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' The second grid locks only column 0, so all its rows stay editable whatever start option is
    ''' chosen.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit
        If e.Col < 1 Then
            e.Cancel = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Empty text is accepted. Any other text must parse as a Double under the current culture, so
    ''' text such as "1,5" or "abc" may be rejected. When it does not parse, a message is shown and
    ''' e.Cancel keeps the editor open.
    ''' </summary>
    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim Msg As String
        Dim ResultDoubleValue As Double
        With GRD_TransientData_FirstTransient
            If Not String.IsNullOrEmpty(.EditText) Then
                If Double.TryParse(.EditText, ResultDoubleValue) = False Then
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End With
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Uses the same rule as the first grid: empty text passes, and text that does not parse as a
    ''' Double shows the message and cancels the edit.
    ''' </summary>
    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)
        Dim Msg As String
        Dim ResultDoubleValue As Double
        With GRD_TransientData_SecondTransient
            If Not String.IsNullOrEmpty(.EditText) Then
                If Double.TryParse(.EditText, ResultDoubleValue) = False Then
                    Msg = "Only real numbers are allowed. Please enter a new value."
                    ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End With
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' Shows the add-time item and its separator, then opens the mEditGrid menu at x 0 and at the
    ''' button's height, directly below the sender button.
    ''' </summary>
    Private Sub BTN_EditTransGrid_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditTransGrid_FirstTransient.Click, BTN_EditTransGrid_FirstTransient.DropdownRectangleClicked
        mAddTime.Visible = True
        ToolStripSeparator1.Visible = True
        mEditGrid.Show(CType(sender, Control), CInt(0), CInt(CType(sender, Windows.Forms.Button).Height))
    End Sub

    ''' <summary>
    ''' Opens the same shared mEditGrid menu as the first-transient button, with the same two items
    ''' made visible.
    ''' </summary>
    Private Sub BTN_EditTransGrid_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_EditTransGrid_SecondTransient.Click, BTN_EditTransGrid_SecondTransient.DropdownRectangleClicked
        mAddTime.Visible = True
        ToolStripSeparator1.Visible = True
        mEditGrid.Show(CType(sender, Control), CInt(0), CInt(CType(sender, Windows.Forms.Button).Height))
    End Sub

    ''' <summary>
    ''' Index 0 draws the first transient and index 1 the second.
    ''' </summary>
    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        UpdateTransGraph(0)
    End Sub

    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub

    ''' <summary>
    ''' Runs only when an item is selected. The last argument, 0 here and 1 for the second event,
    ''' tells LoadFieldsforEvent which event slot's frame to fill.
    ''' </summary>
    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        If CMB_EventParameter_FirstEvent.SelectedIndex >= 0 Then
            LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue(), FRM_EventTab_FirstEvent, Me, 0)
        End If
    End Sub

    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        If CMB_EventParameter_SecondEvent.SelectedIndex >= 0 Then
            LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue(), FRM_EventTab_SecondEvent, Me, 1)
        End If
    End Sub

    ''' <summary>
    ''' Only the frame of the clicked tab is enabled, so the two event frames are never editable at
    ''' the same time.
    ''' </summary>
    Private Sub TAB_Event_FirstEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False
    End Sub

    Private Sub TAB_Event_SecondEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True
    End Sub

    ''' <summary>
    ''' Works the same way as the event tabs: only the first transient frame is enabled.
    ''' </summary>
    Private Sub TAB_TransientData_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub

    Private Sub TAB_TransientData_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True
    End Sub

    ''' <summary>
    ''' The cost list, label and button are enabled only when the cost data type is monetary. The
    ''' optimization check then gets (-1,0,0) for do-not-include, (0,1,0) for report-only and
    ''' (1,2,0) for all.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Contains the same logic as the include-all handler, so whichever option raises the event,
    ''' the result depends only on the current option states.
    ''' </summary>
    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    ''' <summary>
    ''' Always disables the cost controls, whatever the cost data type. The optimization call still
    ''' follows the option that is currently checked.
    ''' </summary>
    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False
        If OPT_IncludeCost_DoNotInclude.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub


    Private Sub UpdateReservoirFormLayout()
        If CurrentJctIndex = 0 And (FormUsage <> specwinUsageEnum.specwinUsageGlobalEdit And FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit) Then
            Return
        End If
    End Sub

    ''' <summary>
    ''' ControlObject is late-bound under Option Strict Off. Setting Location is not inside a Try,
    ''' so a failure there propagates. Each later property is set in its own Try, so a failure on
    ''' one does not stop the others.
    ''' </summary>
    Private Sub SetControlAppearanceProperties(ByRef ControlObject As Object, ByVal X As Integer, ByVal Y As Integer, Optional ByVal Width As Integer = 0, Optional ByVal Height As Integer = 0, Optional ByVal Visible As Integer = 1, Optional ByVal Text As String = "No Text")
        If IsNothing(ControlObject.Location) Then Exit Sub
        With ControlObject
            .Location = New Drawing.Point(X, Y)
            Try
                ' Visible is changed only for values below 1, so the default 1 leaves visibility
                ' as it is and 0 hides the control.
                If Visible < 1 Then .Visible = Visible
            Catch ex As Exception

            End Try
            Try
                ' Zero means leave the size as it is, so only positive widths and heights are
                ' applied.
                If Width > 0 Then .Width = Width
                If Height > 0 Then .Height = Height
            Catch ex As Exception

            End Try
            Try
                ' "No Text" is the marker for leaving the text alone. Under Option Compare Text,
                ' "no text" in any letter case is also skipped.
                If Text <> "No Text" Then .Text = Text
            Catch ex As Exception

            End Try
        End With
    End Sub


    ''' <summary>
    ''' Switching between absolute and relative values rebuilds the transient grid headers.
    ''' </summary>
    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(sender As Object, e As EventArgs)
        LoadTransientGridHeaders()
    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(sender As Object, e As EventArgs)
        LoadTransientGridHeaders()
    End Sub

    ''' <summary>
    ''' PreviousType records the last start layout. The handler does not test Checked, so it also
    ''' runs when this option is unchecked. Coming from time (0), both event frames are rebuilt.
    ''' Coming from single (1), only the second frame is rebuilt and the first is left as it is.
    ''' When the layout is already 2, no layout is done.
    ''' </summary>
    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
        If PreviousType <> 2 Then
            If PreviousType = 0 Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If
            If PreviousType <= 1 Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If
            ' The dual layout shows both event tabs and the second transient tab, relabels all
            ' four tabs, and selects the first tab in each tab control.
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient
            TAB_Event.Visible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
        End If
        ' PreviousType becomes 2 on every run. When highlighting is on, ToggleHighlightTwice is
        ' called.
        PreviousType = 2
        If HighlightOn Then
            Call ToggleHighlightTwice()
        End If
    End Sub

#End Region

End Class
