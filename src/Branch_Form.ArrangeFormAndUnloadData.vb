' Branch junction specification window: it lays out the form, loads a custom junction template
' into the working copy `FormJctObj`, and on close writes that copy back into the model array
' `JctObj`. `ArrangeForm` fixes positions and hides tabs according to cost mode, automated sizing
' and `ComplexityLevel`. `LoadDataFromCustomObj` applies a template, pulls the form's current cost
' and transient settings into `FormJctObj` through `TransferOptimizationData` and
' `TransferTransientData`, then reloads the controls. `UnloadJctData` copies the controls into
' `FormJctObj`, checks renumbering, steady/transient consistency and whether output must be
' cleared, records undo for a renumber, and finally copies into `JctObj(CurrentJctIndex)`. Grid
' and button handlers drive pipe jumps, popups, cost editing (using `JctObj(0)` as a scratch slot)
' and the notes tab indicator.
Partial Friend Class Branch_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iCommonJunctionTransientform

#Region " Functions, Subs, etc "
	''' <summary>
	''' Order matters: general styling and disabling of the flow frame come first, then visibility
	''' and fixed positions, and the complexity block last, because it overrides earlier choices
	''' such as hiding `TAB_Sizing` even when the cost branch showed it.
	''' </summary>
	Private Sub ArrangeForm()
		Dim AFTListBoxTMP As RENVEVIAListBox
		Dim TempValue As Integer

		With Me
			CommonControls.SetFormStyles(Me, 0)

			' The flow frame starts disabled; `CHK_ImposedFlow_CheckStateChanged` re-enables it
			' only when the box is checked.
			CommonControls.EnableControlsInContainer(Me, Me.FRM_Flow, False, False, True)
			CMB_ElevDeltaUnits.Visible = False
			OPT_Flow_Volumetric.Visible = False
			OPT_Flow_Mass.Visible = False
			OPT_InitialPressure_Head.Visible = False
			OPT_InitialPressure_Pressure.Visible = False
			LBL_BoundaryTemperature.Visible = False
			LBL_InitialPressure.Visible = True
			LBL_Fluid.Visible = True
			CMB_Fluid.Visible = True
			OPT_Temperature_Temperature.Visible = True
			OPT_Temperature_Enthalpy.Visible = True

			Me.LBL_Flow.Top = 16 : Me.LBL_Flow.Left = 16

			Me.TXT_Flow.Top = 37 : Me.TXT_Flow.Left = 54
			Me.CMB_FlowUnits.Top = 37 : Me.CMB_FlowUnits.Left = 127

			' The temperature text box is aligned to its units combo's current Top, so moving the
			' combo in the designer moves the box with it.
			Me.TXT_BoundaryTemperature.Top = CMB_BoundaryTemperatureUnits.Top : Me.TXT_BoundaryTemperature.Left = 111
			Me.CMB_BoundaryTemperatureUnits.Left = 184

			' In settling slurry mode the imposed-flow checkbox gets a parenthesized "Slurry"
			' suffix and is widened to 154 so the longer caption fits.
			If Workspace_Mod.SlurryMode = GlobalDeclarations.slurrymodeEnum.slurrymodeSettling Then
				Me.CHK_ImposedFlow.Text = Me.CHK_ImposedFlow.Text & " " & CommonStrings.AddParen("Slurry", False)
				Me.CHK_ImposedFlow.Width = 154
			End If

			TAB_Event.SelectedIndex = 0
			TAB_TransientData.SelectedIndex = 0

			TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
			TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green

			TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
			TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green

			TAB_Transient.TabVisible = False


			' The sizing tab survives only when no automated sizing is used anywhere and the cost
			' mode is full cost; it is then relabeled as a cost report tab with two options, the
			' third is hidden, and the frame shrinks by 20 to close the gap it leaves.
			If IsAutomatedSizingUsedAny() = False Then

				If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
					TAB_Sizing.Text = "Cost"
					OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
					OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
					OPT_IncludeCost_All.Visible = False

					FRM_Sizing.Height -= 20
					FRM_Sizing.Text = "Cost Report"
				Else
					TAB_Sizing.TabVisible = False
				End If
			Else
				TAB_Sizing.TabVisible = False
			End If
			AFTListBoxTMP = LST_CostsInfo
			' A single tab stop at 50 splits each cost info line into two columns.
			TempValue = CommonControls.SetTabStopsInRENVEVIAListBox(AFTListBoxTMP, New Integer() {50})
			LST_CostsInfo = AFTListBoxTMP

			' At complexity 100 or above the form is reduced: flow, design alerts, sizing,
			' transient and initial temperature are hidden. The initial pressure inputs drop 5 and
			' its frame takes `FRM_Display`'s height. The icon frame then sits 7 below it, in the
			' space the hidden design frame left.
			If ComplexityLevel >= 100 Then
				CHK_ImposedFlow.Visible = False
				FRM_Flow.Visible = False

				TAB_DesignAlerts.TabVisible = False
				TAB_Sizing.TabVisible = False
				TAB_Transient.TabVisible = False

				LBL_InitialTemperature.Visible = False
				TXT_InitialTemperature.Visible = False
				CMB_InitialTemperatureUnits.Visible = False

				TXT_InitialPressure.Top += 5
				CMB_InitialPressureUnits.Top += 5
				FRM_InitialPressure.Height = FRM_Display.Height

				FRM_Design.Visible = False
				FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
			End If

			' The first spec tab is selected last, so the form opens on it whatever the earlier
			' steps changed.
			.TAB_Specs.SelectedIndex = 0
		End With

	End Sub

	''' <summary>
	''' Sets the transient tab's image to index 1 when the first transient grid's Y column varies,
	''' and clears it otherwise. Any apply option other than None forces no image. The grid is read
	''' through a throwaway `RawDataSet` with one Y group, X units from preferred units entry 24 and
	''' Y units "None", and `YDataVaries(1)` gives the answer.
	''' </summary>
	Private Sub CheckTransientOnTab()
		Dim RawDataSetOBJ As RawDataSet
		Dim UseTransient As Boolean

		With TAB_Transient
			If OPT_ApplyTransient_None.Checked Then
				RawDataSetOBJ = New RawDataSet

				With RawDataSetOBJ
					.ResetNumYGroups(1)
					.XUnits = ParameterData.PreferredUnits(24)
					.YUnits(1) = "None"
					.TransferDataFromGrid(GRD_TransientData_FirstTransient, 1, 1, 1, 0)
					UseTransient = .YDataVaries(1)
				End With
				RawDataSetOBJ = Nothing
			Else
				UseTransient = False
			End If
			' Trimming keeps the caption free of padding whatever the image state.
			.Text = TAB_Transient.Text.Trim()
			If UseTransient = True Then
				.ImageIndex = 1
			Else
				.ImageIndex = -1
			End If
		End With
	End Sub
	''' <summary>
	''' Setting global edit hides the status tab, and setting another usage later does not show it
	''' again. `TransferTransientData` also reads this value through `mvarFormUsage` to decide
	''' whether a special condition is cleared.
	''' </summary>
	Public Property FormUsage() As GlobalDeclarations.specwinUsageEnum
		Get
			Return mvarFormUsage
		End Get	'PropertyGet
		Set(ByVal Value As GlobalDeclarations.specwinUsageEnum)
			mvarFormUsage = Value
			If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
				TAB_Status.Visible = False
			End If
		End Set	'PropertyLet
	End Property

	''' <summary>
	''' Loads a custom junction template. `LoadFlag` stays True throughout; with `On Error Resume
	''' Next` active in `EXE_Mode`, a failing step is skipped, so the flag is still reset at the
	''' end.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)

		If EXE_Mode Then On Error Resume Next

		LoadFlag = True

		' The template's data is set up before it is read, and unloaded only after its values have
		' been copied out below.
		ComponentData.CustomJctObj(CustomIndex).SetUpCustomData(0, "")

		Me.FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))

		' The snapshot is taken straight after the template is applied, before the control-state
		' transfers below change `FormJctObj`.
		Me.OriginalCustomData = Me.FormJctObj.JBranch.BuildJctTypeData(True)


		Me.FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

		' These read the form's current cost option and transient grids into `FormJctObj` before
		' `Load_BranchData` refreshes the controls, so those form settings survive the template
		' load.
		Call Me.TransferOptimizationData()
		Call Me.TransferTransientData()
		ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()	'Unload CustomJct data from workspace if not required
		Call Load_BranchData()


		LoadFlag = False
		' Highlighting is toggled twice only when `HighlightOn` is -1, refreshing it for the newly
		' loaded values.
		If HighlightOn = -1 Then ToggleHighlightTwice()

	End Sub

	''' <summary>
	''' Returns True only after the working copy is committed to `JctObj(CurrentJctIndex)`. Every
	''' early exit returns False and leaves the model untouched: validation failure, a renumber
	''' cancelled by the user, a Yes to the consistency warning, or an unknown save state.
	''' </summary>
	Private Function UnloadJctData() As Boolean
		Dim ErrorMessage As String
		Dim ClearOutputFlagOK As Boolean 'BC-3370
		Dim NoTransient As Object

		ClearOutputFlagOK = True

		If EXE_Mode Then On Error Resume Next
		' A zero from `DataOnCloseOK` aborts before anything is transferred.
		If Me.DataOnCloseOK = 0 Then
			UnloadJctData = False
			Exit Function
		End If

		' Renumbering an existing junction (index above 0) in normal usage needs the user's
		' confirmation. Cancelling keeps the current saved flag and exits; continuing marks the
		' output for erasure. `ClearOutputFlagOK` is then False, so the later output-dependency
		' check is skipped.
		If Me.FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			If CInteger(Me.cTXT_JctNumber.Text, False) <> Me.FormJctObj.Number Then
				If cCurrentJctIndex > 0 Then
					ClearOutputFlagOK = False
					SuppressClearOutput = False
					If UserCancelCheck(False, False) Then
						SuppressClearOutput = True
						ModelSavedStateAfterClose = ModelSavedFlag	' No output erased. Change the flag to whatever it is now. 
						Exit Function
					End If
					'output is deleted if this code is executed. 
					ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
				End If
			End If
		End If


		' Controls must be copied into `FormJctObj` before the consistency check and before it is
		' copied into the model.
		Call Me.Transfer_Branch_Data(True)
		If Me.FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			' When steady and transient data disagree, answering Yes to the message keeps the form
			' open with False; No carries on saving.
			If Not FormJctObj.JBranch.SteadyTransientConsistent(FormJctObj, ErrorMessage, False) Then
				If (ShowMessage(ErrorMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, NoTransient, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, CType(0, MessageBoxOptions)) = System.Windows.Forms.DialogResult.Yes) Then Exit Function
			End If
		End If

		' Only when no renumber already forced erasure: the build strings captured on entry are
		' compared with the current junction to decide the save state. `stFlagUnknown` restores
		' the current flag and aborts.
		If Me.FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal And ClearOutputFlagOK Then
			' We will now check if Output is not required to be deleted (BC-3370)
			ModelSavedStateAfterClose = Me.FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
			' expect ModelSavedStateAfterClose to be an integer and it should not cross the range of the enumarator "ModelSaveFlagEnum"
			If ModelSavedStateAfterClose = ModelSaveFlagEnum.stFlagUnknown Then ' If the UItem properties stored in the database are found in invalid/blank form then return
				ModelSavedStateAfterClose = ModelSavedFlag
				Return False
			End If
		End If

		' These comparisons must run before `CopyMeFrom` overwrites the model junction. A change
		' in whether branch 0's transient varies, or an image size change on a selected junction,
		' sets `GraphicsChange`.
		If Me.FormJctObj.JBranch(0).YDataVaries(1) <> JctObj(Me.CurrentJctIndex).JBranch(0).YDataVaries(1) Then GraphicsChange = True

		If FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True

		' The undo action gets the working copy's number and the number typed in the text box, and
		' is recorded only when they differ; `FinalizeUndoSet` closes that undo set.
		If Me.FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
			UndoRedoManager.AddAction_JctTagChanged(Me.FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
			UndoRedoManager.FinalizeUndoSet(False)
		End If

		' `DoFinalJctSpecXfer` runs only for Normal and NormalNoJump usage, so global edit copies
		' the data without it.
		JctObj(CurrentJctIndex).CopyMeFrom(Me.FormJctObj, 2)
		If Me.FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Or Me.FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then Call DoFinalJctSpecXfer(Me, CurrentJctIndex)

		With JctObj(CurrentJctIndex)
			' When `ElevationSpecified` is 2, the committed junction's elevation and units are
			' stored in `ParameterData.LastElevation` and `LastElevationUnits`.
			If ParameterData.ElevationSpecified = 2 Then
				ParameterData.LastElevation = .Elevation
				ParameterData.LastElevationUnits = .ElevationUnits
			End If
		End With

		UnloadJctData = True

	End Function
	''' <summary>
	''' Maps the cost radio buttons to `OptimizeFlag` as 0, 2 or 3. If none is checked the flag
	''' keeps its previous value; 1 is never written here.
	''' </summary>
	Private Sub TransferOptimizationData()

		If EXE_Mode Then On Error Resume Next

		With Me.FormJctObj.JBranch
			If OPT_IncludeCost_DoNotInclude.Checked Then 'Fix for Optimization for 4263
				.OptimizeFlag = 0
			ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
				.OptimizeFlag = 2
			ElseIf OPT_IncludeCost_All.Checked Then
				.OptimizeFlag = 3
			End If
		End With


	End Sub

	''' <summary>
	''' Read-only layout: OK is hidden, Cancel becomes Close, jump and template pickers are
	''' disabled, and the read-only label takes the hidden OK button's position.
	''' </summary>
	Private Sub SetupReadOnly()
		BTN_OK.Visible = False
		With BTN_Cancel
			.Text = "Close"
		End With

		BTN_Jump.Enabled = False
		CMB_SameAs.Enabled = False
		LBL_SameAs.Enabled = False

		CMB_CustomList.Enabled = False
		LBL_CustomList.Enabled = False

		With LBL_ReadOnly
			.Left = BTN_OK.Left
			.Top = BTN_OK.Top
			.Visible = True
		End With
	End Sub

	''' <summary>
	''' Interface entry point that loads the given custom junction template into this form.
	''' </summary>
	Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit

		If EXE_Mode Then On Error Resume Next

		Me.LoadDataFromCustomObj(CustomIndex)
	End Sub
	''' <summary>
	''' Does nothing unless `XTSEnabled`. Each of the two transient slots is cleared, then refilled
	''' from its grid and repeat checkbox. The mode, start option, Y units and event data are then
	''' stored from the controls.
	''' </summary>
	Private Sub TransferTransientData()
		Dim z As Integer
		Dim TempXUnitsString As String

		If XTSEnabled = False Then Exit Sub

		With Me.FormJctObj.JBranch
			For z = 0 To 1
				Select Case z
					Case 0
						.ClearAllTransientData(z, False)
						.TransientData(z).TransferDataFromGrid(Me.GRD_TransientData_FirstTransient, 1, 1, 1, 0)
						' `CBool` of `CheckState` maps Unchecked (0) to False, and both Checked
						' (1) and Indeterminate (2) to True.
						.RepeatTransient(z) = CBool(Me.CHK_RepeatTransient_FirstTransient.CheckState)
					Case 1
						.ClearAllTransientData(z, False)
						.TransientData(z).TransferDataFromGrid(Me.GRD_TransientData_SecondTransient, 1, 1, 1, 0)
						.RepeatTransient(z) = CBool(Me.CHK_RepeatTransient_SecondTransient.CheckState)
				End Select
			Next z
			' With neither option checked, `PctDependentValues` keeps its old value, and that
			' value still chooses the units branch below.
			If OPT_AbsoluteTransient_Absolute.Checked Then
				.PctDependentValues = 0
			ElseIf OPT_AbsoluteTransient_Relative.Checked Then
				.PctDependentValues = 1
			End If

			If OPT_StartTransient_Time.Checked Then
				.AbsoluteTime = 0
			ElseIf OPT_StartTransient_Single.Checked Then
				.AbsoluteTime = 1
			ElseIf OPT_StartTransient_DualCyclic.Checked Then
				.AbsoluteTime = 2
			ElseIf OPT_StartTransient_DualSequential.Checked Then
				.AbsoluteTime = 3
			End If

			' For absolute values both tables take the boundary flow units if they are set,
			' otherwise the flow units combo text; relative values use "Percent".
			If .PctDependentValues = 0 Then
				If CommonStrings.UnitsExist(.BoundaryFlowUnits) Then
					TempXUnitsString = .BoundaryFlowUnits
				Else
					TempXUnitsString = Me.CMB_FlowUnits.Text
				End If
				.TransientData(0).YUnits(1) = TempXUnitsString
				.TransientData(1).YUnits(1) = TempXUnitsString
			Else
				.TransientData(0).YUnits(1) = "Percent"
				.TransientData(1).YUnits(1) = "Percent"
			End If


			For z = 0 To 1
				' `AbsoluteTime` decides which events are stored. Example: Time (0) stores none,
				' Single (1) stores only the first, and DualCyclic (2) or DualSequential (3) store
				' both. Events that are not stored keep their previous values.
				If (z = 0 And (.AbsoluteTime >= 1)) Or (z = 1 And (.AbsoluteTime >= 2)) Then
					Select Case z
						Case 0		 'Store Event Condition and Value Data in NumericArray
							.EventParameter(z) = Me.CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue()

							' Parameter 31 is the multi-condition event. Its operator is the
							' numeric part of the current ID of the control held in the frame's
							' Tag, after dropping the first character; a tail of "12" gives 12.
							' Units are forced to "sec", locations and objects are fixed at 0, 0,
							' -1, -1, and `EventValue` is left as it was.
							If .EventParameter(z) = 31 Then
								.EventOperator(z) = CInteger(CType(Me.FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
								.EventValueUnits(z) = "sec"

								.EventFirstLocation(z) = 0
								.EventFirstObject(z) = 0
								.EventSecondLocation(z) = -1
								.EventSecondObject(z) = -1
							Else
								.EventOperator(z) = Me.CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue()
								' An empty value box stores 0 with units "None".
								If Not (Me.TXT_EventValue_FirstEvent.Text = "") Then
									.EventValue(z) = CSingle(Me.TXT_EventValue_FirstEvent.Text, False, False)
									.EventValueUnits(z) = Me.CMB_EventValueUnits_FirstEvent.Text.Trim()
								Else
									.EventValue(z) = 0
									.EventValueUnits(z) = "None"
								End If
								' A location or object combo with no selection leaves that stored
								' field unchanged.
								If Not (Me.CMB_EventFirstLocation_FirstEvent.SelectedIndex < 0) Then .EventFirstLocation(z) = Me.CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventFirstObject_FirstEvent.SelectedIndex < 0) Then .EventFirstObject(z) = Me.CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventSecondLocation_FirstEvent.SelectedIndex < 0) Then .EventSecondLocation(z) = Me.CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventSecondObject_FirstEvent.SelectedIndex < 0) Then .EventSecondObject(z) = Me.CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue()
							End If

						Case 1		 'Store Event Condition and Value Data in NumericArray
							.EventParameter(z) = Me.CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue()

							' Same multi-condition handling as the first event, reading the second
							' event's frame and controls.
							If .EventParameter(z) = 31 Then
								.EventOperator(z) = CInteger(CType(Me.FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
								.EventValueUnits(z) = "sec"

								.EventFirstLocation(z) = 0
								.EventFirstObject(z) = 0
								.EventSecondLocation(z) = -1
								.EventSecondObject(z) = -1
							Else
								.EventOperator(z) = Me.CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue()
								If Not (Me.TXT_EventValue_SecondEvent.Text = "") Then
									.EventValue(z) = CSingle(Me.TXT_EventValue_SecondEvent.Text, False, False)
									.EventValueUnits(z) = Me.CMB_EventValueUnits_SecondEvent.Text.Trim()
								Else
									.EventValue(z) = 0
									.EventValueUnits(z) = "None"
								End If

								If Not (Me.CMB_EventFirstLocation_SecondEvent.SelectedIndex < 0) Then .EventFirstLocation(z) = Me.CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventFirstObject_SecondEvent.SelectedIndex < 0) Then .EventFirstObject(z) = Me.CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventSecondLocation_SecondEvent.SelectedIndex < 0) Then .EventSecondLocation(z) = Me.CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue()
								If Not (Me.CMB_EventSecondObject_SecondEvent.SelectedIndex < 0) Then .EventSecondObject(z) = Me.CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue()
							End If

					End Select
				End If
			Next z
			' Outside global edit, a special condition is reset to 0 once both transient tables
			' have no points; global edit keeps it.
			Select Case mvarFormUsage
				Case GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit
				Case Else
					If .TransientSpecialCondition > 0 Then
						If .TransientData(0).NumDataPoints = 0 And .TransientData(1).NumDataPoints = 0 Then .TransientSpecialCondition = 0
					End If
			End Select

		End With
	End Sub
#End Region

#Region " Control Events "
	''' <summary>
	''' `JctObj(0)` is a scratch slot for the cost manager. For an existing junction it is rebuilt
	''' with the same type and filled from the working copy with mode 9. On OK the mode 9 data comes
	''' back into `FormJctObj` and the cost list is refreshed; on Cancel nothing changes on the
	''' form.
	''' </summary>
	Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
		Dim TempResult As DialogResult
		Dim CostForm As CostApplicationMgr_Form

		If CurrentJctIndex > 0 Then 'Added the if condition to fix issue 2632
			'Always override the earlier stored cost data with current settings
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			JctObj(0).InitializeJctType(Me.FormJctObj.JctType)
			JctObj(0).CopyMeFrom(Me.FormJctObj, 9)
		End If
		CostForm = New CostApplicationMgr_Form
		CostForm.SetupForm(objtypesEnum.objtypeJct, 0)
		TempResult = CostForm.ShowDialog((Me))
		CostForm.Dispose()

		If TempResult = System.Windows.Forms.DialogResult.OK Then
			Me.FormJctObj.CopyMeFrom(JctObj(0), 9)
			Call FillJctCostInfo(Me.LST_CostsInfo, Me.FormJctObj)
		End If

	End Sub

	''' <summary>
	''' Checking enables the flow frame, selects Temperature if neither temperature option is set,
	''' and reruns that option's handler to apply it. It then reloads flow units and the transient
	''' grid headers. Unchecking disables the frame, Indeterminate changes nothing there, and
	''' highlighting refreshes in every case.
	''' </summary>
	Private Sub CHK_ImposedFlow_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ImposedFlow.CheckStateChanged

		Select Case Me.CHK_ImposedFlow.CheckState
			Case System.Windows.Forms.CheckState.Checked
				Call CommonControls.EnableControlsInContainer(Me, Me.FRM_Flow, True, True, True)
				If Not Me.OPT_Temperature_Temperature.Checked And Not OPT_Temperature_Enthalpy.Checked Then Me.OPT_Temperature_Temperature.Checked = True
				If OPT_Temperature_Temperature.Checked Then
					OPT_Temperature_Temperature_CheckedChanged(OPT_Temperature_Temperature, New System.EventArgs())
				ElseIf OPT_Temperature_Enthalpy.Checked Then
					OPT_Temperature_Enthalpy_CheckedChanged(OPT_Temperature_Enthalpy, New System.EventArgs())
				End If

				Call LoadFlowRateUnits(1, Me.CMB_FlowUnits)


				Call LoadTransientGridHeaders()

			Case System.Windows.Forms.CheckState.Unchecked
				Call CommonControls.EnableControlsInContainer(Me, Me.FRM_Flow, False, False, True)
		End Select
		ToggleHighlightTwice()

	End Sub

	Private Sub CMB_FlowUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowUnits.SelectedIndexChanged

		' A cleared selection (-1) does not rebuild the headers.
		If Me.CMB_FlowUnits.SelectedIndex < 0 Then Exit Sub
		Call Me.LoadTransientGridHeaders()
	End Sub


	Private Sub GRD_PipeData_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.AfterEdit

		' Resetting the focus trackers after an edit means no cell is treated as pending focus.
		Me.RowOnFocus = 0
		Me.ColOnFocus = 0

	End Sub

	Private Sub GRD_PipeData_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PipeData.BeforeEdit
		' Columns 0 and 1 are not editable; the edit is cancelled and the focus trackers are
		' reset.
		If e.Col < 2 Then
			Me.ColOnFocus = 0
			Me.RowOnFocus = 0
			e.Cancel = True
		End If
	End Sub

	Private Sub GRD_PipeData_ClientSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_PipeData.ClientSizeChanged
	End Sub

	''' <summary>
	''' Jumps to the pipe on the double-clicked row. This happens only for an existing junction when
	''' `GridLeftShow` is within column 0's width. Row data holds the pipe number, and 0 means no
	''' pipe.
	''' </summary>
	Private Sub GRD_PipeData_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles GRD_PipeData.DoubleClick

		Dim OBJNumber As Integer

		If CurrentJctIndex = 0 Then Exit Sub
		If GridLeftShow > GRD_PipeData.ColWidth(0) Then Exit Sub
		With GRD_PipeData
			OBJNumber = CInt(.RowData(.Row))
		End With
		If OBJNumber = 0 Then Exit Sub

		JumpToPipeIndex = PipeIndexFromTag(OBJNumber)
		Call BTN_Jump_Click(BTN_Jump, New System.EventArgs())

	End Sub

	Private Sub GRD_PipeData_KeyDownEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.KeyEditEventArgs) Handles GRD_PipeData.KeyDownEdit
		' When an arrow key is pressed, select the next cell IF the pipe data
		' grid is displayed and this cell is data. Other grids and labels require editing.

		With GRD_PipeData
			' At an edge the cell is reselected and the edit committed instead of moving. Left
			' stops at column 1, since column 0 is not editable.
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
			ElseIf e.KeyCode = Keys.Return Then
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
	''' A right-click in column 0 below the header row of an existing junction shows the pipe's
	''' popup; any exception is swallowed so the click does nothing. `MouseUp` hides the popup
	''' again.
	''' </summary>
	Private Sub GRD_PipeData_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseDown
		Dim OBJNumber As Integer

		If e.Button = System.Windows.Forms.MouseButtons.Right Then
			Try
				If e.X < GRD_PipeData.ColWidth(0) And e.Y > GRD_PipeData.RowHeight(0) And CurrentJctIndex > 0 Then
					OBJNumber = GridPipeNumber(GRD_PipeData, e.Y)
					Call Workspace_Mod.globalToolTipShow(objtypesEnum.objtypePipe, OBJNumber, GRD_PipeData, PopUpConstants.popupSelectData, False)
				End If

			Catch ex As Exception
			End Try
		End If
	End Sub

	Private Sub GRD_PipeData_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GRD_PipeData.MouseUp
		If EXE_Mode Then On Error Resume Next
		If e.Button = MouseButtons.Right Then Workspace_Mod.globalToolTip.Hide()

	End Sub

	Private Sub GRD_PipeData_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GRD_PipeData.SelChange

		If EXE_Mode Then On Error Resume Next

		' `Popup` at -1 skips the button update.
		If Popup = -1 Then Exit Sub ' Happens if based to small a screen for the window and scrollbars appear

		With Me.GRD_PipeData
			' Columns 2 and 3 offer the K factor action and column 4 the elevation action; any
			' other column disables the button.
			Select Case .Col
				Case 2, 3 'Elev., K Factor
					Me.BTN_MakePipesSame.Text = "Make All Pipes Same &K Factor"
					Me.BTN_MakePipesSame.Enabled = True
				Case 4
					Me.BTN_MakePipesSame.Text = "Ma&ke All Pipes Same Elevation"
					Me.BTN_MakePipesSame.Enabled = True
				Case Else
					Me.BTN_MakePipesSame.Enabled = False
			End Select
		End With
	End Sub

	Private Sub BTN_Cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Cancel.Click
		' `SuppressClearOutput` is reset so a cancelled close never leaves output clearing
		' suppressed.
		Cancelled = True
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
		SuppressClearOutput = False
		Me.Close()
	End Sub

	Private Sub BTN_ClearText_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ClearText.Click
		' The notes tab indicator is refreshed at once, the same call `TXT_Notes_Leave` makes.
		TXT_Notes.Text = ""
		Call CheckNotesOnTab(Me.TAB_Notes, TXT_Notes.Text)


	End Sub

	Private Sub TXT_Notes_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TXT_Notes.Leave
		Call CheckNotesOnTab(Me.TAB_Notes, TXT_Notes.Text)
	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpSource.HelpEnum.Branch_Specifications_Window).OpenHelpFile()
	End Sub

#End Region

End Class
