' Moves what the user entered on the branch junction form into the form's junction object and
' keeps the form's tabs, grids and panels consistent as options change. Transfer_Branch_Data is
' the save path: it copies the common junction data first, then the branch's flow, temperature and
' per-pipe loss factors, then optimization and transient data, the custom-name check and the
' design alerts. The other handlers rebuild unit lists, grid headers and tab icons when options
' change, and they reshape the event and transient tabs for the chosen transient start mode.
' PreviousType is shared by the start-mode handlers to record the mode last laid out. Several
' handlers finish with ToggleHighlightTwice, which does nothing while LoadFlag is set.
Option Compare Text

#Region "   Imports"

Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.UI

Imports CodeBase.SizingTable
Imports CodeBase.Optimization_Mod

#End Region
Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

	''' <summary>
	''' Formats the pipe grid: it centres every column, locks the first two columns, writes the four
	''' header captions, autosizes, and turns on a vertical scrollbar only when NRows is above 4.
	''' NRows is taken as given and is not checked against the grid's own row count.
	''' </summary>
	Private Sub SizeGrid(ByVal NRows As Integer)

		Dim I As Integer
		With GRD_PipeData

			' Errors are swallowed only in EXE_Mode; in any other mode an error in the formatting
			' below propagates to the caller.
			If GlobalDeclarations.EXE_Mode Then On Error Resume Next

			For I = 0 To .Cols - 1

				' Setting the alignment in the fixed cells.
				.FixedAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter

				' Setting the alignment in the non-fixed cells.
				If I >= .FixedCols Then
					.ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
				End If

				' For the first column at fixed row
				If I < 2 Then
					' Columns 0 and 1 (pipe and direction, per the headers set below) are
					' read-only, so only the loss-factor columns from 2 up can be edited.
					.ColumnCollection(I).AllowEditing = False
				End If
			Next I

			' Row 1 column 0 being blank or "0" is the "no pipes" marker, the same test
			' Transfer_Branch_Data uses before reading K values, so that placeholder row is hidden
			' instead of shown.
			If (String.IsNullOrEmpty(.TextMatrix(1, 0)) Or (.TextMatrix(1, 0) = "0")) Then
				.RowHidden(1) = True
			Else
				.RowHidden(1) = False
			End If

			.TextMatrix(0, 0) = "Pipe"
			.TextMatrix(0, 1) = "Dir."
			.TextMatrix(0, 2) = "K - Flow" & vbNewLine & "into pipe"
			.TextMatrix(0, 3) = "K - Flow" & vbNewLine & "out of pipe"

			' Autosizing runs after the captions are written, so the two-line K headers (split by
			' vbNewLine) set the header row height and the column widths.
			.AutoSizeCols(0, 0, .Rows - 1, .Cols - 1, 0, AutoSizeFlags.None)

			.AutoSizeRows(0, 0, .Rows - 1, .Cols - 1, 0, AutoSizeFlags.None)

			' For example, NRows = 5 gives a vertical scrollbar and NRows = 4 gives none.
			If NRows > 4 Then
				.ScrollBars = ScrollBars.Vertical
			Else
				.ScrollBars = ScrollBars.None
			End If

		End With
	End Sub
	''' <summary>
	''' Runs the form's F2 key handling twice in a row by calling BranchForm_KeyDown directly, so
	''' whatever F2 flips ends where it started while the handler's work runs twice.
	''' </summary>
	Private Sub ToggleHighlightTwice()

		If LoadFlag Then Exit Sub

		BranchForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		BranchForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))

	End Sub
	'*******************************************************************************************
	'*******************************************************************************************


	Private Sub Transfer_Branch_Data(ByVal ChangeTag As Boolean)

		' Saves the form into FormJctObj. When ChangeTag is passed on, the common data goes first,
		' then branch fields, optimization, transient, custom-name and design-alert data. In
		' EXE_Mode any failing statement is skipped and the rest of the save still runs.
		If GlobalDeclarations.EXE_Mode Then On Error Resume Next

		Dim L As Integer
        Dim Datasource As GlobalDeclarations.datasourceEnum
        Dim sQuery As String
		Dim JunctionTypeData As String

		' XferCommonJctData gets the form and ChangeTag and runs before anything branch-specific
		' is written.
		XferCommonJctData(Me, ChangeTag)

        Dim B As Branch
        B = FormJctObj.JBranch

        ' The boundary flow type is always set to plain flow; only the value, units and fluid
        ' below depend on the inputs.
        B.BoundaryFlowType = GlobalDeclarations.flowEnum.Flow
        ' GraphicsChange is raised when the typed flow's sign differs from the stored one. For
        ' example, stored 5 and typed "-3" takes the first branch, and stored 0 and typed "2"
        ' takes the second. Stored 0 and typed "0" raises nothing.
        If ((CSingle(TXT_Flow.Text, False, False) < 0) And (B.BoundaryFlow >= 0)) Then
            GraphicsChange = True
        ElseIf ((CSingle(TXT_Flow.Text, False, False) > 0) And (B.BoundaryFlow <= 0)) Then
            GraphicsChange = True
        ElseIf ((CSingle(TXT_Flow.Text, False, False) = 0) And (B.BoundaryFlow <> 0)) Then
            GraphicsChange = True
        ElseIf (String.IsNullOrEmpty(TXT_Flow.Text) And (B.BoundaryFlow <> 0)) Then
            GraphicsChange = True
        End If
        ' An imposed flow is kept only when the box is checked and the value is nonzero.
        ' Unchecked, or a zero flow, resets the flow to 0 with units and fluid both "None".
        If (CHK_ImposedFlow.CheckState = CheckState.Checked) And (CSingle(TXT_Flow.Text, False, False) <> 0) Then
            B.BoundaryFlow = CSingle(TXT_Flow.Text, False, False)
            B.BoundaryFlowUnits = CMB_FlowUnits.Text
            B.FluidName = CMB_Fluid.Text
        Else
            B.BoundaryFlow = 0
            B.BoundaryFlowUnits = "None"
            B.FluidName = "None"
        End If

        ' Flag 0 means temperature and 1 means enthalpy; if neither option is checked the stored
        ' flag keeps its old value.
        If (OPT_Temperature_Temperature.Checked = True) Then
            B.BoundaryTempEnthFlag = 0
        ElseIf (OPT_Temperature_Enthalpy.Checked = True) Then
            B.BoundaryTempEnthFlag = 1
        End If
        ' A blank boundary temperature is stored as 0 with units "None" instead of being parsed.
        If (Not String.IsNullOrEmpty(TXT_BoundaryTemperature.Text)) Then
            B.BoundaryTemperature = CSingle(TXT_BoundaryTemperature.Text, False, False)
            B.BoundaryTemperatureUnits = CMB_BoundaryTemperatureUnits.Text
        Else
            B.BoundaryTemperature = 0
            B.BoundaryTemperatureUnits = "None"
        End If

        ' Setting Col and Row moves the grid's current cell to row 1 column 0 so that .Text reads
        ' the "no pipes" marker.
        GRD_PipeData.Col = 0
        GRD_PipeData.Row = 1
        If (String.IsNullOrEmpty(GRD_PipeData.Text)) Or GRD_PipeData.Text = "0" Then
            'No Pipes
        Else
            ' K values are indexed by grid row, so grid row L fills K_In(L) and K_Out(L), taken
            ' from columns 2 and 3; for example, a grid of 3 rows fills indices 1 and 2.
            For L = 1 To GRD_PipeData.Rows - 1
                B.K_In(L) = CSingle(GRD_PipeData.TextMatrix(L, 2), False, False)
            Next L
            For L = 1 To GRD_PipeData.Rows - 1
                B.K_Out(L) = CSingle(GRD_PipeData.TextMatrix(L, 3), False, False)
            Next L
        End If

        ' Only the local reference is cleared; FormJctObj.JBranch still refers to the branch just
        ' updated.
        B = Nothing

		'Transfer optimization data
		TransferOptimizationData()

		'Transfer transient data
        TransferTransientData()

		'Build type data for junction for comparing with empty
		If Not (EmptyString(FormJctObj.CustomName)) Then

			' When the junction carries a custom name, its current type data is turned into a
			' scenario query against OriginalCustomData.
			JunctionTypeData = FormJctObj.JBranch.BuildJctTypeData(True)
            sQuery = FormJctObj.JBranch.BuildJctTypeScenarioData(ComponentData.objtypesEnum.objtypeJct, specwinUsageEnum.specwinUsageAllSizing, JunctionTypeData, 0, CInt(JctSizeTypeEnum.JctSizeAll), OriginalCustomData, 0, 0, Datasource, "", -1, 0, 0, 0)
			' Non-custom fields are stripped unless the form is editing the custom junction
			' itself, so in normal use only custom fields are judged.
			If Not (FormUsage = specwinUsageEnum.specwinUsageCustomJctEdit) Then
				sQuery = FormJctObj.JBranch.RemoveNonCustomData(sQuery)
			End If

			' Any field in the query that is not null drops the custom name to "None".
			If Not (AreAllFieldsNull(sQuery, 0)) Then
				FormJctObj.CustomName = "None"
			End If
		End If

        With FormJctObj
            'Handle all the design alerts
            .ClearAllDesignAlerts()

            Dim I As AFTListItem
            ' Alerts are cleared just above and then rebuilt from the checked list items, so the
            ' stored alerts match exactly what is checked, each saved as a caution for a junction.
            For Each I In LST_DesignAlerts.CheckedItems
                .AddDesignAlert(CStr(I.Value), ComponentData.DesignAlertsEnum.DesignAlertCaution, objtypesEnum.objtypeJct)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Puts image 4 on the Optional tab when any optional setting differs from its default, and
    ''' removes the image (-1) otherwise.
    ''' </summary>
    Private Sub CheckOptionalDataOnTab()

        ' Unlike the other handlers, error skipping here is not limited to EXE_Mode.
        On Error Resume Next
        With TAB_Optional
            .Text = TAB_Optional.Text.Trim()
            ' The design factor is compared as text, so "1.0" counts as changed while "1" does
            ' not; a nonzero flow or a closed special condition also sets the icon.
            If (TXT_DesignFactorJct.Text <> "1") Or (CSingle(TXT_Flow.Text, False, False) <> 0) Or (OPT_SpecialCondition_Closed.Checked) Then
                .ImageIndex = 4
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub
    ''' <summary>
    ''' Shows image 3 on the Design Alerts tab whenever at least one alert is checked, and no image
    ''' when none are.
    ''' </summary>
    Private Sub CheckDesignAlertsOnTab()
        With TAB_DesignAlerts
            .Text = TAB_DesignAlerts.Text.Trim()
            If (LST_DesignAlerts.CheckedItems.Count > 0) Then
                .ImageIndex = 3
            Else
                .ImageIndex = -1
            End If
        End With
    End Sub

    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged

        ' The icon-size label and combo are enabled only while the default-size box is not in
        ' force, and the combo follows the label's state.
        LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
        CMB_IconSize.Enabled = LBL_IconSize.Enabled

        ' On unchecking, the combo is preset to the workspace's junction icon size; if looking up
        ' that index throws, the previous selection stays.
        If (CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked) Then
            Try
                CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
            Catch ex As Exception
                'Keep the current selection
            End Try
        End If

    End Sub

    ''' <summary>
    ''' On each page change the status list is refreshed only when the Status tab is the one
    ''' selected, and all three tab icons are recomputed.
    ''' </summary>
    Private Sub TAB_Specs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TAB_Specs.SelectedPageChanged
        If TAB_Status.IsSelected Then UpdateStatusList()
        CheckTransientOnTab()
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
    End Sub

    Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
        With LST_Undefined
            ' Any selection in a non-empty list is cleared at once, so the list shows items but
            ' keeps none selected.
            If (.RENVEVIAList.Count > 0) Then
                .SelectedIndex = -1
            End If
        End With
    End Sub

    Private Sub TXT_Flow_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Flow.Leave
		' Only the TriTrue highlight state triggers the refresh here, while the start-mode
		' handlers below refresh for any state other than TriFalse.
		If (HighlightOn = GlobalDeclarations.TriStateConstants.TriTrue) Then ToggleHighlightTwice()
    End Sub

    Private Sub CMB_EventParameter_FirstEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_FirstEvent.SelectedIndexChanged

        With CMB_EventParameter_FirstEvent
            ' A SelectedIndex of -1, as when the combo is cleared, loads nothing; otherwise the
            ' selected event's fields are loaded into the first-event frame.
            If (.SelectedIndex >= 0) Then
                LoadFieldsforEvent(CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue, FRM_EventTab_FirstEvent, Me, GlobalDeclarations.junctionEventTabsEnum.jctFirstEvent)
            End If
        End With

    End Sub

    Private Sub CMB_EventParameter_SecondEvent_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_EventParameter_SecondEvent.SelectedIndexChanged

        With CMB_EventParameter_SecondEvent
            If (.SelectedIndex >= 0) Then
                LoadFieldsforEvent(CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue, FRM_EventTab_SecondEvent, Me, GlobalDeclarations.junctionEventTabsEnum.jctSecondEvent)
            End If
        End With

    End Sub

    ''' <summary>
    ''' Clicking an event tab enables only that tab's frame, so the other event's fields cannot be
    ''' edited.
    ''' </summary>
    Private Sub TAB_Event_FirstEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_FirstEvent.Click
        
        FRM_EventTab_SecondEvent.Enabled = False
        FRM_EventTab_FirstEvent.Enabled = True

    End Sub

    Private Sub TAB_Event_SecondEvent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_Event_SecondEvent.Click
        
        FRM_EventTab_FirstEvent.Enabled = False
        FRM_EventTab_SecondEvent.Enabled = True

    End Sub

    Private Sub BTN_EditTransGrid_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Drops the mEditGrid menu just below the clicked button: x = 0, y = the button's height.
        mEditGrid.Show(sender, 0, CType(sender, Button).Height)
    End Sub

    Private Sub BTN_EditTransGrid_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mEditGrid.Show(sender, 0, CType(sender, Button).Height)
    End Sub

    Private Sub PIC_TransientButtonImage_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PIC_TransientButtonImage_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BTN_ShowGraph_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_FirstTransient.Click
        ' Transient number 0 is the first transient and 1 the second.
        Dim TransNumber As Integer = 0
        UpdateTransGraph(TransNumber)
    End Sub

    Private Sub BTN_ShowGraph_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_ShowGraph_SecondTransient.Click
        Dim TransNumber As Integer = 1
		UpdateTransGraph(TransNumber)
    End Sub
    Private Sub TAB_TransientData_FirstTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_FirstTransient.Click

        FRM_TransientTab_SecondTransient.Enabled = False
        FRM_TransientTab_FirstTransient.Enabled = True

    End Sub

    Private Sub TAB_TransientData_SecondTransient_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB_TransientData_SecondTransient.Click

        FRM_TransientTab_FirstTransient.Enabled = False
        FRM_TransientTab_SecondTransient.Enabled = True

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well and Checked is not tested here. Switching between
    ''' volumetric and mass runs both handlers, and the units left in the combo are those of the
    ''' last one to run. The transient grid headers are reloaded as well.
    ''' </summary>
    Private Sub OPT_Flow_Volumetric_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Flow_Volumetric.CheckedChanged

        LoadFlowRateUnits(FlowRateUnitsTypeEnum.FlowRateVolumetric, CMB_FlowUnits)
        LoadTransientGridHeaders()

    End Sub

	Private Sub OPT_Flow_Mass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Flow_Mass.CheckedChanged

		LoadFlowRateUnits(FlowRateUnitsTypeEnum.FlowRateMass, CMB_FlowUnits)
        LoadTransientGridHeaders()

	End Sub

    ''' <summary>
    ''' Fills the boundary units combo with temperature units; the enthalpy option's handler loads
    ''' enthalpy units into the same combo.
    ''' </summary>
    Private Sub OPT_Temperature_Temperature_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Temperature_Temperature.CheckedChanged

        Load_Temperature_Units(CMB_BoundaryTemperatureUnits)

    End Sub

    Private Sub OPT_Temperature_Enthalpy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_Temperature_Enthalpy.CheckedChanged

        Load_Enthalpy_Units(CMB_BoundaryTemperatureUnits)

    End Sub

    ''' <summary>
    ''' Reacts only when this option becomes checked. IsLoading is held true while the unit list is
    ''' reloaded and cleared before ValidateControlInputs runs once against the new units.
    ''' </summary>
    Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
        If OPT_InitialPressure_Head.Checked Then
            IsLoading = True
            LoadInitialPressureUnits(PressureUnitsTypeEnum.PressureEnergy, CMB_InitialPressureUnits, False)
            IsLoading = False
            ValidateControlInputs(New Object, New System.EventArgs)
        End If
    End Sub

    Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
        If OPT_InitialPressure_Pressure.Checked Then
            IsLoading = True
            LoadInitialPressureUnits(PressureUnitsTypeEnum.PressureBase, CMB_InitialPressureUnits, False)
            IsLoading = False
            ValidateControlInputs(New Object, New System.EventArgs)
        End If
    End Sub


    Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged

        ' The cost database label, list and button are always disabled here, even when this
        ' handler fires because the option was just unchecked.
        LBL_CostDBDesc.Enabled = False
        LST_CostsInfo.Enabled = False
        BTN_SetJctCost.Enabled = False

        ' The tab indicator follows whichever cost option is checked now: do not include passes
        ' (-1, 0, 0), report only passes (0, 1, 0) and include all passes (1, 2, 0). The same
        ' choice is repeated in the other two cost handlers.
        If (OPT_IncludeCost_DoNotInclude.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (OPT_IncludeCost_CostReportOnly.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (OPT_IncludeCost_All.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub

    Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Absolute.CheckedChanged

        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_AbsoluteTransient_Relative.CheckedChanged
        
        LoadTransientGridHeaders()

    End Sub

    Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged

        ' The cost database controls are enabled only when cost data is monetary; any other cost
        ' data type leaves them disabled.
        If (CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary) Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If (OPT_IncludeCost_DoNotInclude.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (OPT_IncludeCost_CostReportOnly.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (OPT_IncludeCost_All.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If

    End Sub
    ''' <summary>
    ''' Same steps as the report-only handler: cost controls follow the monetary check, then the tab
    ''' indicator follows the checked option.
    ''' </summary>
    Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged

        If (CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary) Then
            LBL_CostDBDesc.Enabled = True
            LST_CostsInfo.Enabled = True
            BTN_SetJctCost.Enabled = True
        Else
            LBL_CostDBDesc.Enabled = False
            LST_CostsInfo.Enabled = False
            BTN_SetJctCost.Enabled = False
        End If

        If (OPT_IncludeCost_DoNotInclude.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, -1, 0, 0)
        ElseIf (OPT_IncludeCost_CostReportOnly.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 0, 1, 0)
        ElseIf (OPT_IncludeCost_All.Checked) Then
            CheckOptimizationOnTab(TAB_Sizing, 1, 2, 0)
        End If
    End Sub
	'*******************************************************************************************
    Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Time.CheckedChanged

        ' Time-started transients use no events, so the event tabs and the second transient tab
        ' are hidden. There is no PreviousType check, so this runs and resets PreviousType each
        ' time the event fires.
        TAB_Event.Visible = False
        TAB_TransientData_SecondTransient.TabVisible = False
        TAB_TransientData_FirstTransient.Text = "Transient"
        PreviousType = TRANS_INIT_TIME
        If (HighlightOn <> GlobalDeclarations.TriStateConstants.TriFalse) Then ToggleHighlightTwice()

    End Sub

    Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_Single.CheckedChanged

        ' The layout is rebuilt only when the mode actually changes, so re-selecting single-event
        ' mode keeps any event fields already shown.
        If (PreviousType <> TRANS_INIT_SINGLE_EVENT) Then

            ' Coming from time mode, the first event frame starts empty: its controls are hidden
            ' and its event list is reloaded before the frame is shown.
            If (PreviousType = TRANS_INIT_TIME) Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = False
            TAB_TransientData_SecondTransient.TabVisible = False
            TAB_TransientData_FirstTransient.Text = "Transient"
            TAB_Event_FirstEvent.Text = "Event"

            TAB_Event.Visible = True
            PreviousType = TRANS_INIT_SINGLE_EVENT
            If (HighlightOn <> GlobalDeclarations.TriStateConstants.TriFalse) Then ToggleHighlightTwice()
        End If

    End Sub

    Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged

        If (PreviousType <> TRANS_INIT_CYCLIC_DUAL) Then

            If (PreviousType = TRANS_INIT_TIME) Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If

            ' Every mode whose constant is at or below TRANS_INIT_SINGLE_EVENT, which includes
            ' single-event mode itself, gets a freshly reset second-event frame; a switch from the
            ' other dual mode keeps the second event as it was.
            If (PreviousType <= TRANS_INIT_SINGLE_EVENT) Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If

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

        ' Unlike the single-event handler, PreviousType is set and the highlight refreshed even
        ' when dual cyclic mode was already in effect.
        PreviousType = TRANS_INIT_CYCLIC_DUAL
        If (HighlightOn <> GlobalDeclarations.TriStateConstants.TriFalse) Then ToggleHighlightTwice()

    End Sub
    ''' <summary>
    ''' Same layout as dual cyclic, with the same rebuild rules for each previous mode; it differs
    ''' only in the PreviousType value it records.
    ''' </summary>
    Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged

        If (PreviousType <> TRANS_INIT_SEQUENTIAL_DUAL) Then

            If (PreviousType = TRANS_INIT_TIME) Then
                HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
                LoadEventsinCombo(CMB_EventParameter_FirstEvent)
                FRM_EventTab_FirstEvent.Visible = True
                CMB_EventParameter_FirstEvent.Visible = True
                LBL_EventParameter_FirstEvent.Visible = True
            End If

            If (PreviousType <= TRANS_INIT_SINGLE_EVENT) Then
                HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
                LoadEventsinCombo(CMB_EventParameter_SecondEvent)
                FRM_EventTab_SecondEvent.Visible = True
                CMB_EventParameter_SecondEvent.Visible = True
                LBL_EventParameter_SecondEvent.Visible = True
            End If

            TAB_Event_FirstEvent.TabVisible = True
            TAB_Event.SelectedTab = TAB_Event_FirstEvent
            TAB_Event_SecondEvent.TabVisible = True
            TAB_TransientData_SecondTransient.TabVisible = True


            TAB_TransientData_FirstTransient.Text = "First Transient"
            TAB_TransientData_SecondTransient.Text = "Second Transient"
            TAB_Event_FirstEvent.Text = "First Event"
            TAB_Event_SecondEvent.Text = "Second Event"
            TAB_TransientData.SelectedTab = TAB_TransientData_FirstTransient

            TAB_Event.Visible = True

        End If

        PreviousType = TRANS_INIT_SEQUENTIAL_DUAL
        If (HighlightOn <> GlobalDeclarations.TriStateConstants.TriFalse) Then ToggleHighlightTwice()

    End Sub

    Private Sub GRD_PipeData_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

		Dim String_Renamed As String

        With GRD_PipeData

            ' An emptied loss-factor cell is stored as "0" rather than left blank, which keeps
            ' CSingle in Transfer_Branch_Data working on a number.
            If (String.IsNullOrEmpty(.EditText)) Then
                .EditText = "0"
            ElseIf Not (IsNumeric(.EditText)) Then

                String_Renamed = "Only real numbers are allowed for loss factors."
                String_Renamed = String_Renamed & " Please enter a new loss factor."
                Call ShowMessage(String_Renamed, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                e.Cancel = True
                Exit Sub

            ElseIf (CSingle(.EditText, False, False) < 0) And ((e.Col = 2) Or (e.Col = 3)) Then

                ' Negative values are rejected only in the K columns 2 and 3; for example, "-0.5"
                ' in column 2 cancels the edit with a message.
                String_Renamed = "Loss factors cannot be negative."
                String_Renamed = String_Renamed & " Please enter a new loss factor."
                Call ShowMessage(String_Renamed, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
                e.Cancel = True
                Exit Sub

            End If

        End With
        ' Reaching here means the text is numeric or was blank and set to "0", so the edit is
        ' accepted.
        e.Cancel = False

    End Sub

Private Sub GRD_TransientData_FirstTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.BeforeEdit
    ' Column 0 of the transient grid can never be edited; every column from 1 up can.
    If (e.Col < 1) Then
        e.Cancel = True
    Else
    End If
End Sub
Private Sub GRD_TransientData_FirstTransient_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_FirstTransient.StartEdit
End Sub
Private Sub GRD_TransientData_FirstTransient_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs)

    Dim String_Renamed As String

    With GRD_TransientData_FirstTransient

        ' Unlike the pipe grid, a blank entry is accepted and left blank, and negative numbers are
        ' allowed; only non-numeric text is rejected.
        If (String.IsNullOrEmpty(.EditText)) Then
        ElseIf Not (IsNumeric(.EditText)) Then

            String_Renamed = "Only real numbers are allowed."
            String_Renamed = String_Renamed & " Please enter a new value."
            Call ShowMessage(String_Renamed, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
            e.Cancel = True
            Exit Sub

        End If

    End With
    e.Cancel = False

End Sub
''' <summary>
''' Same rule as the first transient grid: column 0 is read-only.
''' </summary>
Private Sub GRD_TransientData_SecondTransient_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.BeforeEdit
    If (e.Col < 1) Then
        e.Cancel = True
    Else
    End If
End Sub
Private Sub GRD_TransientData_SecondTransient_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_TransientData_SecondTransient.StartEdit
End Sub

End Class
