Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform

    Private Sub Transfer_Flow_Data(ByVal ChangeTag As Boolean)
        ' When EXE_Mode is True, errors are skipped silently one statement at a time. Otherwise
        ' each error goes to ErrorHandler, which logs it and resumes at the next statement. In
        ' either mode, a failing step does not stop the rest of the transfer.
        If EXE_Mode = True Then On Error Resume Next Else On Error GoTo ErrorHandler
        Dim TempString As String
        Dim TempType As datasourceEnum
        Dim RetString As String

        ''Put the common junction data into the flow data
        XferCommonJctData(Me, ChangeTag)

        ' Every assignment in this block writes to FormJctObj.JFlowKnown. FlowType is set to 1
        ' here, but the empty-flow branch below can replace it.
        With FormJctObj.JFlowKnown
            ''Assign flow type
            .FlowType = 1

            ' These comparisons run before Position and Flow are overwritten, so they compare the
            ' form against the stored values. GraphicsChange is raised when the location flips
            ' (Inflow checked while the stored Position is 1, or Outflow while it is 0) or when
            ' flow crosses zero, for example stored 0 and typed 5. It is only ever set True here,
            ' never cleared.
            If OPT_Location_Inflow.Checked And .Position = 1 Then
                GraphicsChange = True
            ElseIf OPT_Location_Outflow.Checked And .Position = 0 Then
                GraphicsChange = True
            ElseIf CSingle(TXT_Flow.Text, False, False) = 0 And .Flow <> 0 Then
                GraphicsChange = True
            ElseIf CSingle(TXT_Flow.Text, False, False) <> 0 And .Flow = 0 Then
                GraphicsChange = True
            End If

            ''Assign name of fluid
            If Not String.IsNullOrEmpty(CMB_Fluid.Text) Then
                .FluidName = CMB_Fluid.Text
            Else
                ' An empty fluid combo is stored as the literal "None" rather than an empty
                ' string.
                .FluidName = "None"
            End If

            ''Assign the position
            If OPT_Location_Inflow.Checked = True Then
                ' Inflow maps to Position 0 and Outflow to 1, matching the checks above. If
                ' neither option is checked, Position keeps its previous value.
                .Position = 0
            ElseIf OPT_Location_Outflow.Checked = True Then
                .Position = 1
            End If

            ''Data on flow information tab
            If Not String.IsNullOrEmpty(TXT_Flow.Text) Then
                ' Flow, its units and, when SSLEnabled, the slurry flow type are written only when
                ' the flow box has text.
                .Flow = CSingle(TXT_Flow.Text, False, False)
                .FlowUnits = CMB_FlowUnits.Text
                ' SelectedIndex is stored directly, so -1 is stored when no slurry type is
                ' selected.
                If SSLEnabled = True Then .SlurryFlowType = CMB_FlowTypeSlurry.SelectedIndex
            Else
                ' With an empty flow box, FlowType is reset from ParameterData.FlowType, which
                ' overrides the 1 assigned above. Units become "None", and Flow keeps whatever
                ' value it already had.
                .FlowType = ParameterData.FlowType
                .FlowUnits = "None"
            End If
            ' LossValue is converted whether or not TXT_Loss has text.
            .LossValue = CSingle(TXT_Loss.Text, False, False)

            If Not String.IsNullOrEmpty(TXT_Temperature.Text) Then
                .Temperature = CSingle(TXT_Temperature.Text, False, False)
                .TemperatureUnits = CMB_TemperatureUnits.Text
            Else
                ' An empty temperature box is stored as 0 with units "None".
                .Temperature = 0
                .TemperatureUnits = "None"
            End If
        End With

        ' Optimization and transient data are transferred after the flow fields, each by its own
        ' routine.
        TransferOptimizationData()

        TransferTransientData()

        With FormJctObj
            ' Design alerts are rebuilt from scratch: all are cleared, then each checked list item
            ' is added. Unchecked alerts are therefore removed and no alert is added twice.
            .ClearAllDesignAlerts()

            For Each iItem As AFTListItem In LST_DesignAlerts.CheckedItems
                ' Each alert is added by its Value, with the constants 2 and objtypeJct.
                .AddDesignAlert(DirectCast(iItem, AFTListItem).Value, 2, objtypesEnum.objtypeJct)
            Next
        End With

        ''The following sections copies the data shown on the custom data tab into
        ''the jctTypeData() and custScenarioData() arrays so the user can switch to a
        ''known data junction if necessary.
        If Not EmptyString(FormJctObj.CustomName) Then
            ''Flow-> known data and scenario data
            TempString = FormJctObj.JFlowKnown.BuildJctTypeData(True)
            ' The known-data string built from JFlowKnown is combined with OriginalCustomData into
            ' a scenario string. TempType and the literal arguments are passed as they stand.
            RetString = FormJctObj.JFlowKnown.BuildJctTypeScenarioData(3, 2, TempString, 0, 2, OriginalCustomData, 0, 0, TempType, "", -1, 0, 0, 0)

            ' Outside custom junction editing, fields that are not part of the custom data are
            ' removed before the test below.
            If FormUsage <> specwinUsageEnum.specwinUsageCustomJctEdit Then _
                           RetString = FormJctObj.JFlowKnown.RemoveNonCustomData(RetString)

            ' When AreAllFieldsNull returns False for the resulting string, CustomName becomes
            ' "None". When it returns True, the custom name is kept.
            If Not AreAllFieldsNull(RetString, 0) Then FormJctObj.CustomName = "None"
        End If

        ' Exit Sub keeps normal flow from falling into the error handler.
        Exit Sub
ErrorHandler:
        WriteToLogFile(Err.Number & "  " & Err.Description, "Junction Spec")
        ' Resume Next continues with the statement after the one that failed, so the transfer
        ' carries on after a logged error.
        Resume Next
    End Sub

    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        ' While the workspace is opening the spec window, pending events are processed and the
        ' handler returns, so no tab checks run during the open.
        If FORMWorkspace.OpeningSpecWindow = True Then Application.DoEvents() : Exit Sub

        ' The status list is refreshed only when its tab is selected. The transient, optional data
        ' and design alert checks run on every tab change.
        If TAB_Status.IsSelected Then UpdateStatusList()
        CheckTransientOnTab()

        CheckOptionalDataOnTab()

        CheckDesignAlertsOnTab()

        ' The first transient grid's first row is reloaded after the tab checks have run.
        LoadTransientFirstRow(GRD_TransientData_FirstTransient)
    End Sub

    Private Sub CheckDesignAlertsOnTab()
        ' The tab text is trimmed. The tab shows image 3 when any design alert is checked and no
        ' image (-1) when none is.
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim
            If LST_DesignAlerts.CheckedItems.Count > 0 Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    Private Sub TXT_Flow_Leave_DEAD(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Flow.Leave
    End Sub

    Private Sub TAB_FirstEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        ' Enabling one event frame disables the other, so only the frame for the clicked subtab
        ' accepts input.
        FRM_EventTab_FirstEvent.Enabled = True
        FRM_EventTab_SecondEvent.Enabled = False
    End Sub

    Private Sub TAB_SecondEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        FRM_EventTab_SecondEvent.Enabled = True
        FRM_EventTab_FirstEvent.Enabled = False
    End Sub

    Private Sub TAB_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_FirstTransient.Click
        ' The transient frames follow the same rule: the clicked transient's frame is enabled and
        ' the other is disabled.
        FRM_TransientTab_FirstTransient.Enabled = True
        FRM_TransientTab_SecondTransient.Enabled = False
    End Sub

    Private Sub TAB_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click
        FRM_TransientTab_SecondTransient.Enabled = True
        FRM_TransientTab_FirstTransient.Enabled = False
    End Sub

    Private Sub BTN_EditTransGrid_FirstTransient_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTN_EditTransGrid_FirstTransient.Click
        ' The grid edit menu opens just below the clicked button, at x 0 and y equal to the
        ' button's height. Both transient buttons share this menu.
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_EditTransGrid_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_EditTransGrid_SecondTransient.Click
        mEditGrid.Show(CType(sender, Control), 0, CType(sender, Button).Height)
    End Sub

    Private Sub mEditGrid_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mEditGrid.ItemClicked
        Me.Cursor = Cursors.WaitCursor
        Dim ActiveGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' The target grid is chosen by visibility: the first transient grid if it is visible,
        ' otherwise the second. That lets one menu serve both grids.
        If GRD_TransientData_FirstTransient.Visible = True Then
            ActiveGrid = GRD_TransientData_FirstTransient
        Else
            ActiveGrid = GRD_TransientData_SecondTransient
        End If

        ' The menu is hidden before the chosen command runs.
        mEditGrid.Hide()
        Select Case e.ClickedItem.Name
            Case mPaste.Name
                Call SpecWindowPasteMultipliers(ActiveGrid, False)

            Case mClear.Name
                ' Clearing content also empties the header cells, so LoadTransientGridHeaders
                ' rewrites them afterwards.
                ActiveGrid.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
                LoadTransientGridHeaders()

            Case mImport.Name
                Call SpecWindowImportMultipliers(ActiveGrid, 0, False)

            Case mCopy.Name
                Call SpecWindowCopyMultipliers(ActiveGrid, False, False)

            Case mAddTime.Name
                Call SpecWindowAddTimeOffset(ActiveGrid, Me)

            Case mChangeMaxDataPoints.Name
                Call ChangeMaxAllowedDataPoints(ActiveGrid, Me)
        End Select
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub LBL_ConnectedPipe_Downstream_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LBL_ConnectedPipe_Downstream.DoubleClick
        ' The label reads "None" when no pipe is connected. Otherwise its text is parsed as a pipe
        ' tag, converted to a pipe index, and the jump button's click handler is called directly.
        If LBL_ConnectedPipe_Downstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Downstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub LBL_ConnectedPipe_Upstream_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles LBL_ConnectedPipe_Upstream.DoubleClick
        If LBL_ConnectedPipe_Upstream.Text = "None" Then Exit Sub
        JumpToPipeIndex = PipeIndexFromTag(CInteger(LBL_ConnectedPipe_Upstream.Text, False))
        BTN_Jump_Click(BTN_Jump, New System.EventArgs())
    End Sub

    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged
        ' The guard skips SelectedIndex -1. The last argument selects the event slot: 0 for the
        ' first event and 1 for the second.
        If CMB_EventParameter_FirstEvent.SelectedIndex >= 0 Then
            Call LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, FRM_EventTab_FirstEvent, Me, 0)
        End If
    End Sub

    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged
        If CMB_EventParameter_SecondEvent.SelectedIndex >= 0 Then
            Call LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, FRM_EventTab_SecondEvent, Me, 1)
        End If
    End Sub

    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        ' Graph index 0 is the first transient and 1 is the second.
        UpdateTransGraph(0)
    End Sub

    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        UpdateTransGraph(1)
    End Sub

    Private Sub GRD_TransientData_FirstTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit
        ' In the first grid, column 0 is never editable. When the transient starts by time, rows 0
        ' and 1 are also locked.
        If e.Col < 1 OrElse (e.Row < 2 AndAlso OPT_StartTransient_Time.Checked = True) Then
            e.Cancel = True
        Else

        End If
    End Sub

    Private Sub GRD_TransientData_SecondTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit
        ' The second grid locks only column 0 and ignores the start-by-time option.
        If e.Col < 1 Then
            e.Cancel = True

        Else

        End If
    End Sub

    Private Sub GRD_TransientData_FirstTransient_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_FirstTransient.KeyDownEdit
        Dim C1Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        ' On Ctrl+V during an edit, focus moves to the grid's edit button. The paste then goes
        ' through the same routine the edit menu uses.
        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_FirstTransient.Focus()
            C1Grid = GRD_TransientData_FirstTransient

            Call SpecWindowPasteMultipliers(C1Grid, False)

            ' The grid reference passed to the paste routine is assigned back to the form field.
            GRD_TransientData_FirstTransient = C1Grid
        End If

        With GRD_TransientData_FirstTransient
            ' Right moves one column right until the last column (Cols - 1); there the cell stays
            ' selected and editing finishes. For example, with 3 columns, an edit at column 1
            ' moves to 2, and an edit at column 2 finishes. Left stops at column 1 because column
            ' 0 is locked. Enter moves down a row until the last row.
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

    Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        With GRD_TransientData_FirstTransient
            ' Empty text is accepted. Anything else must parse as a Single: "1.5" passes, but
            ' "abc" shows the message and cancels, which keeps the editor open. Text of only
            ' spaces fails TryParse here.
            If Not String.IsNullOrEmpty(.EditText) Then
                Dim reduceFlow As Single

                If Not Single.TryParse(.EditText, reduceFlow) Then
                    Const message As String = "Only real numbers are allowed. Please enter a new value."
                    Dim msgbtns As MessageBoxButtons = MessageBoxButtons.OK
                    ShowMessage(message, msgbtns, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' Any text that reached this point is empty or numeric, so the edit is allowed.
            e.Cancel = False
        End With

    End Sub

    Private Sub GRD_TransientData_SecondTransient_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_TransientData_SecondTransient.KeyDownEdit
        Dim C1Grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic

        If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then
            BTN_EditTransGrid_SecondTransient.Focus()
            C1Grid = GRD_TransientData_SecondTransient

            Call SpecWindowPasteMultipliers(C1Grid, False)

            ' As with the first grid, the reference used for pasting is written back to the grid
            ' field.
            GRD_TransientData_SecondTransient = C1Grid
        End If

        ' Arrow and Enter navigation mirror the first grid: Left stops at column 1, and editing
        ' finishes at the last column or row.
        With GRD_TransientData_SecondTransient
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

    Private Sub GRD_TransientData_SecondTransient_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

        With GRD_TransientData_SecondTransient
            ' This grid tests with IsNullOrWhiteSpace, so text of only spaces is accepted without
            ' parsing, unlike the first grid.
            If Not String.IsNullOrWhiteSpace(.EditText) Then
                Dim reduceFlow As Single

                If Not Single.TryParse(.EditText, reduceFlow) Then
                    Const message As String = "Only real numbers are allowed. Please enter a new value."
                    Dim msgbtns As MessageBoxButtons = MessageBoxButtons.OK
                    ShowMessage(message, msgbtns, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.NoHelp, MessageBoxDefaultButton.Button1, Nothing, 0)
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            e.Cancel = False
        End With

    End Sub

    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged

        ' Switching between absolute and relative transient data rewrites the grid headers. The
        ' relative option does the same.
        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_Flow_Mass_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Flow_Mass.CheckedChanged

        ' ChkCustomVal runs only when LoadFlag is False, i.e. not while the form is being filled.
        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)

        If EXE_Mode = True Then On Error Resume Next Else On Error GoTo ErrorHandler

        ' The flow unit combo is refilled with mass flow units, then the transient grid headers
        ' are rebuilt.
        Units_Mod.Load_MassFlowRate_Units(CMB_FlowUnits)

        LoadTransientGridHeaders()

        Exit Sub

ErrorHandler:
        ' This handler shows the error and ends the Sub, since it has no Resume.
        ShowMessage(Err.Number & "  " & Err.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub OPT_Flow_Volumetric_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Flow_Volumetric.CheckedChanged

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)

        If EXE_Mode = True Then On Error Resume Next Else On Error GoTo ErrorHandler

        ' The volumetric option refills the same unit combo with volumetric units and rebuilds the
        ' headers.
        Units_Mod.Load_VolumetricFlowRate_Units(CMB_FlowUnits)

        LoadTransientGridHeaders()

        Exit Sub

ErrorHandler:
        ShowMessage(Err.Number & "  " & Err.Description, MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
        ' The cost database controls are enabled only when the cost data type is monetary.
        If CostSettings.CostDataType = Optimization_Mod.optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        ' The tab indicator is chosen by the current option: DoNotInclude passes -1,0,0,
        ' report-only passes 0,1,0, and all passes 1,2,0. The same chain appears in all three cost
        ' handlers, so whichever one fires reads the current selection.
        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
        If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
        ' Excluding cost disables the cost controls whatever the cost data type.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        If OPT_IncludeCost_DoNotInclude.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf OPT_IncludeCost_CostReportOnly.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf OPT_IncludeCost_All.Checked = True Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub

    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked = True Then
            ' IsLoading is held True while the unit list is refilled (0 for head, 1 for pressure)
            ' and is cleared before ValidateControlInputs. The Checked test makes the handler act
            ' only for the option becoming checked.
            IsLoading = True
            LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
            IsLoading = False
            ValidateControlInputs()
        End If

    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked = True Then
            ' The pressure option follows the same pattern, loading unit set 1.
            IsLoading = True
            LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
            IsLoading = False
            ValidateControlInputs()
        End If

    End Sub

    Private Sub OPT_Location_Inflow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Location_Inflow.CheckedChanged
        ' The handler runs both when Inflow becomes checked and when it becomes unchecked. The
        ' fluid combo is enabled only in the checked case, but the temperature controls are
        ' enabled in both cases.
        SetConnectedPipeLabels()

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)

        If OPT_Location_Inflow.Checked = True Then CMB_Fluid.Enabled = True

        LBL_Temperature.Enabled = True
        LBL_Static.Enabled = True
        EnableTextBox(TXT_Temperature, True, False, False)
        CMB_TemperatureUnits.Enabled = True

        ' The transient temperature note is shown only when Outflow is checked.
        LBL_TransTempInfo.Visible = OPT_Location_Outflow.Checked

        ' Highlighting is toggled twice only when HighlightOn is -1.
        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub

    Private Sub OPT_Location_Outflow_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_Location_Outflow.CheckedChanged
        SetConnectedPipeLabels()

        If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
        ' For Outflow, the fluid combo is disabled only when Outflow is checked, while the
        ' temperature label, box and units are disabled in both cases.
        If OPT_Location_Outflow.Checked = True Then CMB_Fluid.Enabled = False

        LBL_Temperature.Enabled = False
        LBL_Static.Enabled = False
        ' EnableTextBox is called with False, True, True here, compared with True, False, False in
        ' the inflow handler.
        EnableTextBox(TXT_Temperature, False, True, True)
        CMB_TemperatureUnits.Enabled = False

        LBL_TransTempInfo.Visible = OPT_Location_Outflow.Checked

        If HighlightOn = -1 Then Call ToggleHighlightTwice()
    End Sub

    Private Sub OPT_ReferencePressure_Head_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ReferencePressure_Head.CheckedChanged

    End Sub

    Private Sub OPT_ReferencePressure_Pressure_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ReferencePressure_Pressure.CheckedChanged

    End Sub

    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
        ' PreviousType records the last start option, and nothing here runs when it is already 2.
        If PreviousType <> 2 Then

            ' The first event frame is rebuilt only when coming from type 0. The second is rebuilt
            ' when coming from 0 or 1, so coming from 1 keeps the existing first event setup.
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

            ' Both event tabs and the second transient tab are shown and labelled, and the first
            ' tab of each set is selected.
            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True

            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"

            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"

            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

            TAB_Event.Visible = True
        End If

        ' PreviousType is set to 2 even when the setup above was skipped.
        PreviousType = 2

        ' Unlike the location handlers, highlighting is toggled for any nonzero HighlightOn, not
        ' only -1.
        If HighlightOn <> 0 Then Call ToggleHighlightTwice()
    End Sub
End Class
