' Lays out the control valve specification form and copies its entries into
' FormJctObj.JControlValve. ArrangeForm hides, resizes and moves controls at fixed pixel
' positions, depending on XTSEnabled, on automated sizing, on the cost mode and on
' ComplexityLevel. TransferOpenPctData and TransferTransientData each clear the valve's stored
' data first and then rebuild it from the grids and option buttons. CheckTransientOnTab sets the
' transient tab icon. The event handlers show help, set up the failure options and reload grid
' headers, and the cost button passes the junction to a dialog through JctObj(0) and copies the
' result back.
#Region "Imports"
Imports System.Drawing.Drawing2D
Imports C1.Win.C1FlexGrid.Classic
#End Region
Partial Friend Class ControlValve_Form
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Several steps depend on values set just before them. FRM_ValveType.Width copies the
	''' FRM_Action width set two lines earlier, FRM_Control.Left is derived from that width, and
	''' FRM_Loss.Left copies FRM_Control.Left, so reordering these lines shifts the frames.
	''' </summary>
	Private Sub ArrangeForm()
		Dim LastFrameBottom As Integer
		Dim TabLeftMargin As Integer
		Dim TabIndex As Integer

		CommonControls.SetGridMaxRows(GRD_PctOpen, 1)

		CommonControls.SetFormStyles((Me), 0)

		' Only the single elevation box and its units stay visible; they move left into the freed
		' space and the frame shrinks to 51 pixels to match.
		LBL_ElevationIn.Visible = False
		LBL_ElevationOut.Visible = False

		TXT_ElevationOut.Visible = False
		CHK_ElevationSame.Visible = False
		TXT_Elevation.Left = 18
		CMB_ElevationUnits.Left = 85
		FRM_Elevation.Height = 51

		FRM_RateLimits.Visible = False
		FRM_Action.Width = 275
		BTN_AlwaysControlDefault.Visible = True
		BTN_AlwaysControlInfo.Left = 250
		FRM_ValveType.Width = FRM_Action.Width
		' The control frame sits 11 pixels to the right of the valve type frame; for example, with
		' FRM_ValveType.Left at 8 it lands at 8 + 275 + 11 = 294.
		FRM_Control.Left = FRM_ValveType.Left + FRM_ValveType.Width + 11

		FRM_Loss.Height = 195
		FRM_Loss.Left = FRM_Control.Left
		' This runs after the loss frame has been moved into the control frame's column and given
		' its height.
		ArrangeSetpointFrame()

		FRM_Stag.Top = 67
		FRM_Control.Height = 109
		FRM_ValveType.Height = 109
		FRM_Action.Top = 125
		FRM_Loss.Top = 125
		'NO LONGER NEEDED IF NOT DISPLAYED
		OPT_InitialPressure_Head.Visible = False
		OPT_InitialPressure_Pressure.Visible = False

		If GetAppNumber("") = 20 Then
			OPT_SpecialCondition_Closed.Text = "Closed (stays closed)"
			OPT_SpecialCondition_NoControl.Text = "Fully Open - &No Control (can regain control)"
			OPT_SpecialCondition_NoControl.Width = 265
			FRM_SpecialCondition.Width = 288
		End If

		' With the transient feature off, the whole tab is hidden. Otherwise the parameter frame
		' is hidden, the control transient tab moves up into its place, and the tab, both grids
		' and every button and checkbox below them grow or drop by the same 60 pixels, so the
		' controls stay under the grids.
		If XTSEnabled = False Then
			TAB_Transient.TabVisible = False
		Else
			TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
			TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
			TAB_ControlTransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
			TAB_ControlTransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
			TAB_FailureTransientData_ClosingTransient.Image = My.Resources.aft16_Flag_Blue
			TAB_FailureTransientData_OpeningTransient.Image = My.Resources.aft16_Flag_Green
			FRM_TransientParameter.Visible = False
			TAB_ControlTransientData.Top = FRM_TransientParameter.Top
			TAB_ControlTransientData.Height += 60
			GRD_ControlTransientData_FirstTransient.Height += 60
			GRD_ControlTransientData_SecondTransient.Height += 60
			BTN_EditControlTransGrid_FirstTransient.Top += 60
			BTN_ShowControlGraph_FirstTransient.Top += 60
			CHK_RepeatControlTransient_FirstTransient.Top += 60
			BTN_EditControlTransGrid_SecondTransient.Top += 60
			BTN_ShowControlGraph_SecondTransient.Top += 60
			CHK_RepeatControlTransient_SecondTransient.Top += 60
		End If
		'no failure transients supported
		TAB_FailureTransient.TabVisible = False


		' The sizing tab survives only when no automated sizing is used anywhere and the cost mode
		' is full cost, and then it is relabelled as a cost tab; both other paths hide it.
		If IsAutomatedSizingUsedAny() = False Then
			If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then
				TAB_Sizing.Text = "Cost"
				OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
				OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
				OPT_IncludeCost_All.Visible = False
				FRM_Sizing.Height = FRM_Sizing.Height - 20
				FRM_Sizing.Text = "Cost Report"
			Else
				TAB_Sizing.TabVisible = False
			End If

			'No constraints
			LST_Constraints.Visible = False
			LBL_Constraints.Visible = False
			BTN_SizingSummary.Visible = False
			BTN_Constraints.Visible = False
			BTN_SelectConstraint_All.Visible = False
			BTN_SelectConstraint_None.Visible = False
			BTN_SelectConstraint_Invert.Visible = False

			'THIS FRAME IS ALL CONSTRAINT INFO - NO LONGER RELEVANT WITHOUT CONSTRAINT INFO
			FRM_Linking.Visible = False

			' The cost list grows into the space left by the hidden constraint controls, and the
			' set-cost button sits 6 pixels under its new bottom.
			LST_CostsInfo.Height = 212
			BTN_SetJctCost.Top = LST_CostsInfo.Top + LST_CostsInfo.Height + 6
		Else
			TAB_Sizing.TabVisible = False
		End If

		' This runs in every branch, so the cost list always gets a tab stop at 50.
		SetTabStopsInRENVEVIAListBox(LST_CostsInfo, {50})

		' The If branch is empty, so only a ComplexityLevel of 100 or more changes anything. The
		' Else branch also hides TAB_Sizing even when the cost branch above had relabelled it.
		If ComplexityLevel < 100 Then
		Else
			OPT_FromOpenPctTable.Visible = False
			LBL_OptionalTabNote.Visible = False

			' The loss source frame is cut so that it ends 8 pixels below the fixed loss text box,
			' the last control still shown in it.
			FRM_LossSource.Height = TXT_LossSourceFixed.Top + TXT_LossSourceFixed.Height + 8

			' Fixed loss is forced on because the open-percent table option next to it is hidden.
			OPT_FixedLoss.Checked = True

			FRM_OpenPct.Visible = False

			TAB_DesignAlerts.TabVisible = False

			TAB_Sizing.TabVisible = False

			LBL_InitialTemperature.Visible = False

			TXT_InitialTemperature.Visible = False
			CMB_InitialTemperatureUnits.Visible = False

			TXT_InitialPressure.Top += 5
			CMB_InitialPressureUnits.Top += 5
			FRM_InitialPressure.Height = FRM_Display.Height

			FRM_Design.Visible = False
			' The icon frame moves up to 7 pixels under the resized initial pressure frame,
			' filling the gap left by the hidden design frame.
			FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
		End If


		' Both tab controls open on their first page however the layout above changed them.
		TAB_Specs.SelectedIndex = 0
		TAB_ControlTransientData.SelectedIndex = 0
	End Sub

	''' <summary>
	''' Rebuilds the open-percent table from GRD_PctOpen. Row 0 is skipped and rows 1 to Rows-1 are
	''' read; a row whose column 1 is not numeric is dropped entirely. For example, with Rows = 4
	''' and a blank column 1 in row 2, only rows 1 and 3 become entries.
	''' </summary>
	Private Sub TransferOpenPctData()
		Dim CurEntry As Integer
		Dim M As Integer
		' The array runs 0 to 4 so that grid column numbers 2 to 4 index it directly; elements 0
		' and 1 are never used.
		Dim TmpData() As Single = New Single(4) {}
		Dim k As Integer
		Dim tmpNumEntries As Integer
		Dim tmpGrid As C1FlexGridClassic

		tmpGrid = GRD_PctOpen

		With FormJctObj.JControlValve
			'this will clear out all open pct data
			.ClearAllOpenPctData(False)
			' The flow area units are written after the clear, so they are not wiped by it.
			.OpenPctInfo.YUnits(2) = CMB_FlowAreaUnits.Text

			tmpNumEntries = tmpGrid.Rows - 1
			For CurEntry = 1 To tmpNumEntries
				If IsNumeric(tmpGrid.TextMatrix(CurEntry, 1)) = True Then
					'for columns 2 to 4
					'this will yield empty cells for data not entered
					For k = 2 To 4
						If IsNumeric(tmpGrid.TextMatrix(CurEntry, k)) = True Then
							TmpData(k) = CSingle(tmpGrid.TextMatrix(CurEntry, k), False, False)
						Else
							' A non-numeric cell in columns 2 to 4 is stored as the value returned
							' by GetSpecialOutputFlags(3), converted through a string, instead of
							' dropping the whole row.
							TmpData(k) = CSingle(ToSTR(GetSpecialOutputFlags(3, False)), False, False)
						End If
					Next k

					'this will add new entry with data
					'for columns 2 to 4

					.AddOpenPct_Arrow(CSingle(tmpGrid.TextMatrix(CurEntry, 1), False, False), TmpData(2), TmpData(3), TmpData(4))
				End If
			Next CurEntry
		End With

		tmpGrid = Nothing
	End Sub
	''' <summary>
	''' Does nothing unless XTSEnabled. Each of the two control transients is cleared and reloaded
	''' from its own grid. Only transient 0 can take two y groups, and only when overrides are in
	''' use. Units, start mode and event settings follow.
	''' </summary>
	Private Sub TransferTransientData()
		If Not XTSEnabled Then Exit Sub

		Dim indexpass As Integer

		Dim AttemptedIndex As Integer
		Dim tmpString As String
		With FormJctObj.JControlValve

			For indexpass = 0 To 1
				If indexpass > 1 Then Exit For

				AttemptedIndex = indexpass
				' The NumYGroups test below runs after this clear, so it sees the group count that
				' the clear leaves in place.
				.ClearAllTransientData(indexpass, False)

				If UseControlValveOverrides = True And indexpass = 0 And .TransientData(indexpass).NumYGroups = 2 Then
					'combined transient with override data: transfer both y groups from the grid
					'THIS APPLIES TO ALL GRIDS
					Select Case AttemptedIndex
						Case 0
							.TransientData(indexpass).TransferDataFromGrid(GRD_ControlTransientData_FirstTransient, 1, 2, 1, 0)
						Case 1
							.TransientData(indexpass).TransferDataFromGrid(GRD_ControlTransientData_SecondTransient, 1, 2, 1, 0)
						Case 2
							.TransientData(indexpass).TransferDataFromGrid(GRD_FailureTransientData_ClosingTransient, 1, 2, 1, 0)
						Case 3
							.TransientData(indexpass).TransferDataFromGrid(GRD_FailureTransientData_OpeningTransient, 1, 2, 1, 0)
					End Select
				Else
					'otherwise transfer y group 1 only
					'THIS APPLIES TO ALL GRIDS
					Select Case AttemptedIndex
						Case 0
							.TransientData(indexpass).TransferDataFromGrid(GRD_ControlTransientData_FirstTransient, 1, 1, 1, 0)
						Case 1
							.TransientData(indexpass).TransferDataFromGrid(GRD_ControlTransientData_SecondTransient, 1, 1, 1, 0)
						Case 2
							.TransientData(indexpass).TransferDataFromGrid(GRD_FailureTransientData_ClosingTransient, 1, 1, 1, 0)
						Case 3
							.TransientData(indexpass).TransferDataFromGrid(GRD_FailureTransientData_OpeningTransient, 1, 1, 1, 0)
					End Select
				End If

				' CBool of a CheckState turns Unchecked (0) into False, and both Checked (1) and
				' Indeterminate (2) into True.
				If indexpass <= 1 Then
					Select Case indexpass
						Case 0
							.RepeatTransient(indexpass) = CBool(CHK_RepeatControlTransient_FirstTransient.CheckState)
						Case 1
							.RepeatTransient(indexpass) = CBool(CHK_RepeatControlTransient_SecondTransient.CheckState)
					End Select
				End If
			Next indexpass


			' If neither option is checked, the stored value is left unchanged; the same holds for
			' the start-mode options below.
			If OPT_AbsoluteTransient_Absolute.Checked Then
				.PctDependentValues = 0 'False
			ElseIf OPT_AbsoluteTransient_Relative.Checked Then
				.PctDependentValues = 1 'True
			End If
			' These codes drive the event loop further down: a value of 1 or more writes the first
			' event and 2 or more also writes the second.
			If OPT_StartTransient_Time.Checked Then
				.AbsoluteTime = 0
			ElseIf OPT_StartTransient_Single.Checked Then
				.AbsoluteTime = 1
			ElseIf OPT_StartTransient_DualCyclic.Checked Then
				.AbsoluteTime = 2
			ElseIf OPT_StartTransient_DualSequential.Checked Then
				.AbsoluteTime = 3
			End If

			If OPT_TransientParameter_Cv.Checked Then
				.TransientParameter_Cv = GlobalConstants.trueAFT
			Else
				.TransientParameter_Cv = GlobalConstants.falseAFT
			End If

			' Units are rewritten only when Cv is not the transient parameter.
			If .TransientParameter_Cv = GlobalConstants.falseAFT Then
				If .PctDependentValues = GlobalConstants.falseAFT Then
					'based on configuration of user, determine what units should be in y group unit grid
					If UnitsExist(.ControlUnits) = True Then 'display pressure unit if unit exists - displayed as yunit 1
						tmpString = .ControlUnits
					Else
						tmpString = CMB_ControlUnits.Text
					End If

					.TransientData(0).YUnits(1) = tmpString
					.TransientData(1).YUnits(1) = tmpString

					' Only transient 0 can carry the second override y group, so only its
					' YUnits(2) is set.
					If UseControlValveOverrides = True And .TransientData(0).NumYGroups = 2 Then 'only applies if override has been defined

						'''''WHEN TRANSIENT GRID IS CHANGED FOR OVERRIDE, UPDATE UNITS IN COLUMN 2 BASED ON INFO ABOVE


						If UnitsExist(.OverrideUnits) = True Then 'display pressure unit if unit exists - displayed as yunit 2
							tmpString = .OverrideUnits
						Else
							tmpString = CMB_OverrideUnits.Text
						End If
						.TransientData(0).YUnits(2) = tmpString
					End If
				Else
					'if SET TO PCT OF VALVE OPENING, ASSURE YGROUP 1 UNITS ARE PCT FOR EACH TRANSIENT
					.TransientData(0).YUnits(1) = "Percent"
					.TransientData(1).YUnits(1) = "Percent"

					If UseControlValveOverrides = True And .TransientData(0).NumYGroups = 2 Then _
					 .TransientData(0).YUnits(2) = "Percent"
				End If
			End If
			If OPT_AbsoluteTransientFailure_Absolute.Checked Then
				.PctDependentValuesFailure = 0 'False
			ElseIf OPT_AbsoluteTransientFailure_Relative.Checked Then
				.PctDependentValuesFailure = 1 'True
			End If
			' This runs after the control-unit block, so when failure values are relative it
			' overwrites the units just given to TransientData(1).
			If .PctDependentValuesFailure = GlobalConstants.trueAFT Then
				.TransientData(1).YUnits(1) = "Percent"
				.TransientData(2).YUnits(1) = "Percent"
			End If

			' For example, with AbsoluteTime = 1 only event 0 is written, and event 1 keeps
			' whatever values it held before.
			For indexpass = 0 To 1

				Select Case indexpass

					Case 0
						If (indexpass = 0 And .AbsoluteTime >= 1) Or (indexpass = 1 And .AbsoluteTime >= 2) Then
							.EventParameter(CInt(indexpass)) = CMB_EventParameter_FirstEvent.RENVEVIAListSelectedValue
							' For parameter 31 the operator comes from the multi-condition control
							' held in the event frame's Tag: the first character of its current ID
							' is dropped and the rest is parsed as an integer. The Tag must hold
							' that control type or the CType cast fails.
							If .EventParameter(indexpass) = 31 Then
								.EventOperator(indexpass) = CInteger(CType(FRM_EventTab_FirstEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
								'as a backup, also set value units to time and 1st and 2nd locationand objects to the 0 element of the locations and objects arrays
								.EventValueUnits(indexpass) = "sec"
								.EventFirstLocation(indexpass) = 0
								.EventFirstObject(indexpass) = 0
								.EventSecondLocation(indexpass) = NAINT
								.EventSecondObject(indexpass) = NAINT
							Else
								.EventOperator(indexpass) = CMB_EventOperator_FirstEvent.RENVEVIAListSelectedValue
								' An empty value box stores 0 with "None" units, so no number is
								' parsed from blank text.
								If String.IsNullOrEmpty(TXT_EventValue_FirstEvent.Text) = False Then
									.EventValue(indexpass) = CSingle(TXT_EventValue_FirstEvent.Text, False, False)
									.EventValueUnits(indexpass) = CMB_EventValueUnits_FirstEvent.Text.Trim
								Else
									.EventValue(indexpass) = 0
									.EventValueUnits(indexpass) = "None"
								End If
								' Each location or object is copied only when its combo index is
								' above NAINT; otherwise the stored value stays as it was.
								If CMB_EventFirstLocation_FirstEvent.SelectedIndex > NAINT Then .EventFirstLocation(indexpass) = CMB_EventFirstLocation_FirstEvent.RENVEVIAListSelectedValue
								If CMB_EventFirstObject_FirstEvent.SelectedIndex > NAINT Then .EventFirstObject(indexpass) = CMB_EventFirstObject_FirstEvent.RENVEVIAListSelectedValue
								If CMB_EventSecondLocation_FirstEvent.SelectedIndex > NAINT Then .EventSecondLocation(indexpass) = CMB_EventSecondLocation_FirstEvent.RENVEVIAListSelectedValue
								If CMB_EventSecondObject_FirstEvent.SelectedIndex > NAINT Then .EventSecondObject(indexpass) = CMB_EventSecondObject_FirstEvent.RENVEVIAListSelectedValue
							End If
						End If
					' This mirrors case 0 exactly, but reads the SecondEvent controls.
					Case 1
						If (indexpass = 0 And .AbsoluteTime >= 1) Or (indexpass = 1 And .AbsoluteTime >= 2) Then
							.EventParameter(CInt(indexpass)) = CMB_EventParameter_SecondEvent.RENVEVIAListSelectedValue
							If .EventParameter(indexpass) = 31 Then
								.EventOperator(indexpass) = CInteger(CType(FRM_EventTab_SecondEvent.Tag, TransEventMultiCondition_UC).EventMultiConditionCurrentID.Substring(1), False)
								'as a backup, also set value units to time and 1st and 2nd locationand objects to the 0 element of the locations and objects arrays
								.EventValueUnits(indexpass) = "sec"
								.EventFirstLocation(indexpass) = 0
								.EventFirstObject(indexpass) = 0
								.EventSecondLocation(indexpass) = NAINT
								.EventSecondObject(indexpass) = NAINT
							Else
								.EventOperator(indexpass) = CMB_EventOperator_SecondEvent.RENVEVIAListSelectedValue
								If String.IsNullOrEmpty(TXT_EventValue_SecondEvent.Text) = False Then
									.EventValue(indexpass) = CSingle(TXT_EventValue_SecondEvent.Text, False, False)
									.EventValueUnits(indexpass) = CMB_EventValueUnits_SecondEvent.Text.Trim
								Else
									.EventValue(indexpass) = 0
									.EventValueUnits(indexpass) = "None"
								End If

								If CMB_EventFirstLocation_SecondEvent.SelectedIndex > NAINT Then .EventFirstLocation(indexpass) = CMB_EventFirstLocation_SecondEvent.RENVEVIAListSelectedValue
								If CMB_EventFirstObject_SecondEvent.SelectedIndex > NAINT Then .EventFirstObject(indexpass) = CMB_EventFirstObject_SecondEvent.RENVEVIAListSelectedValue
								If CMB_EventSecondLocation_SecondEvent.SelectedIndex > NAINT Then .EventSecondLocation(indexpass) = CMB_EventSecondLocation_SecondEvent.RENVEVIAListSelectedValue
								If CMB_EventSecondObject_SecondEvent.SelectedIndex > NAINT Then .EventSecondObject(indexpass) = CMB_EventSecondObject_SecondEvent.RENVEVIAListSelectedValue
							End If
						End If
				End Select


			Next indexpass


			'reset flag if there is no data in either transient grid
			Select Case mvarFormUsage
				Case specwinUsageEnum.specwinUsageGlobalEdit
					'nothing - we don't want to reset the flag when we are editing GLOBAL data
				Case Else
					If .TransientSpecialCondition > SpecialConditionEnum.noflowAFT Then
						If .TransientData(0).NumDataPoints = 0 And _
						.TransientData(1).NumDataPoints = 0 Then
							.TransientSpecialCondition = SpecialConditionEnum.noflowAFT
						End If
					End If
			End Select

		End With

	End Sub
	''########################################################
	''CHECK IF TRANSIENT DATA HAS BEEN ENTERED BUT ISN'T REFLECTED ON TAB
	''########################################################
	Private Sub CheckTransientOnTab()

		'''''''SPECIFY WHICH ITEMS ON TAB SHOULD CREATE ICON AND DISPLAY DATA
		With TAB_Transient
			Dim VarUsed As Boolean
			If OPT_ApplyTransient_None.Checked Then
				Dim tmpdataset As New RawDataSet
				With tmpdataset
					.ResetNumYGroups(1)
					.XUnits = ComponentData.ParameterData.PreferredUnits(24)
					.YUnits(1) = "None"
					.TransferDataFromGrid(GRD_ControlTransientData_FirstTransient, 1, 1, 1, 0)
					VarUsed = .YDataVaries(1)
				End With
				tmpdataset = Nothing
			Else
				VarUsed = False
			End If
			' The trimmed tab text is written back to the same tab.
			.Text = TAB_Transient.Text.Trim
			If VarUsed = True Then
				.ImageIndex = 1
			Else
				.ImageIndex = GlobalConstants.NAINT
			End If

		End With

	End Sub


	Private Sub BTN_AlwaysControlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_AlwaysControlInfo.Click
		' Opens the help topic for the action taken when the setpoint cannot be achieved.
		HelpLinks(HelpSource.HelpEnum.Control_Valve_Failure_Action_if_Setpoint_Not_Achievable).OpenHelpFile()
	End Sub

	''' <summary>
	''' Builds the Cv and inner-diameter explanation as one message, with blank lines between the
	''' paragraphs, and shows it with only an OK button.
	''' </summary>
	Private Sub BTN_IDInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		Dim MsgString As New System.Text.StringBuilder
		MsgString.Append("Cv and xT as defined in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), Flow Equations for Sizing Control Valves,")
		MsgString.Append(" Approved August 27, 2012. Note that there are numerous other definitions of Cv")
		MsgString.Append(" for gas valves which yield different pressure drop predictions than ANSI/ISA-75.01.01-2002.")
		MsgString.Append(" Data for valve Kv, if defined according to ANSI/ISA-75.01.01-2012 (60534-2-1 MOD), can be converted to Cv")
		MsgString.Append(" by the following relationship: Kv = 0.865 * Cv")
		MsgString.AppendLine()
		MsgString.AppendLine()
		MsgString.Append("Entering valve inner diameter allows calculation of pressure losses due to inlet and outlet")
		MsgString.Append(" pipe area changes, as specified in ANSI/ISA-75.01.01-2012 (60534-2-1 MOD). If the pipe and valve diameters are the same")
		MsgString.Append(" this data will have no effect.")
		MsgString.AppendLine()
		MsgString.AppendLine()
		MsgString.Append("If area change losses are accounted for elsewhere, the valve ID should be left blank.")
		ShowMessage(MsgString.ToString, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information, Me, HelpSource.HelpEnum.None, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, CType(0, System.Windows.Forms.MessageBoxOptions))
	End Sub

	Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
		Dim tmpcost As CostApplicationMgr_Form
		Dim tmpresult As System.Windows.Forms.DialogResult
		' The cost dialog edits the junction in slot 0. For a current index above 0, slot 0 is
		' replaced by a new junction of the same type copied from the form's object. For an index
		' of 0 or less, slot 0 is used as it stands.
		If CurrentJctIndex > 0 Then
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			JctObj(0).InitializeJctType(Me.FormJctObj.JctType)
			JctObj(0).CopyMeFrom(FormJctObj, 9)
		End If
		tmpcost = New CostApplicationMgr_Form
		tmpcost.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)
		tmpresult = tmpcost.ShowDialog(Me)
		' Only OK copies the edited junction back and refreshes the cost list; any other result
		' leaves the form's object untouched. The dialog is disposed in both cases.
		If System.Windows.Forms.DialogResult.OK = tmpresult Then

			FormJctObj.CopyMeFrom(JctObj(0), 9)
			FillJctCostInfo(LST_CostsInfo, FormJctObj)
		End If

		tmpcost.Dispose()
	End Sub

	Private Sub CHK_DefaultFailure_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		' The inlet failure container is always enabled, and the outlet container is disabled for
		' a flow control valve before the individual options are adjusted below.
		EnableControlsInContainer((Me), FRM_FailureInlet, True, False, True)
		If OPT_ValveType_FCV.Checked = True Then
			EnableControlsInContainer((Me), FRM_FailureOutlet, False, False, True)
		Else
			EnableControlsInContainer((Me), FRM_FailureOutlet, True, False, True)
		End If
		' When unchecked, the user may choose every failure option; for a flow control valve only
		' the inlet pair is touched, since its outlet container stays disabled.
		If CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			If OPT_ValveType_PRV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = True
				OPT_FailureInlet_Close.Enabled = True
				OPT_FailureOutlet_OpenFully.Enabled = True
				OPT_FailureOutlet_Close.Enabled = True
			ElseIf OPT_ValveType_PSV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = True
				OPT_FailureInlet_Close.Enabled = True
				OPT_FailureOutlet_OpenFully.Enabled = True
				OPT_FailureOutlet_Close.Enabled = True
			ElseIf OPT_ValveType_FCV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = True
				OPT_FailureInlet_Close.Enabled = True
			End If
		Else
			' When checked, each valve type is locked to its default: PRV opens fully at the inlet
			' and closes at the outlet, PSV does the reverse, and FCV opens fully at the inlet.
			If OPT_ValveType_PRV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = True
				OPT_FailureInlet_Close.Enabled = False
				OPT_FailureInlet_OpenFully.Checked = True
				OPT_FailureOutlet_OpenFully.Enabled = False
				OPT_FailureOutlet_Close.Enabled = True
				OPT_FailureOutlet_Close.Checked = True
			ElseIf OPT_ValveType_PSV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = False
				OPT_FailureInlet_Close.Enabled = True
				OPT_FailureInlet_Close.Checked = True
				OPT_FailureOutlet_OpenFully.Enabled = True
				OPT_FailureOutlet_Close.Enabled = False
				OPT_FailureOutlet_OpenFully.Checked = True
			ElseIf OPT_ValveType_FCV.Checked = True Then
				OPT_FailureInlet_OpenFully.Enabled = True
				OPT_FailureInlet_Close.Enabled = False
				OPT_FailureInlet_OpenFully.Checked = True
			End If
		End If
	End Sub


	Private Sub CMB_ControlUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_ControlUnits.SelectedIndexChanged
		' An index of -1, which occurs when the combo has no selection, leaves the transient grid
		' headers unchanged.
		If CMB_ControlUnits.SelectedIndex >= 0 Then LoadTransientGridHeaders()

	End Sub
End Class
