' Loads an elbow junction into the Bend_Form specification window and keeps the color of its input
' boxes in step with the highlight mode. SetupFormBeforeLoad arranges the form and then calls
' New_JctLoad. New_JctLoad copies the junction from the JctObj array into FormJctObj, fills the
' unit and list combos, and then calls Load_ElbowData, which pushes the FormJctObj.JElbow fields
' into the controls. LoadFlag stays True for the whole load, and ToggleHighlightTwice does nothing
' while it is set. The KeyDown handler serves F2 (highlight recoloring), F5 (jumping between
' junctions) and F1 (help), and New_JctLoad also calls it with a synthetic F2.
#Region "Imports"

Imports System.Collections.Generic

Imports C1.Win.C1FlexGrid
Imports Microsoft.VisualBasic.CompilerServices
Imports CodeBase.FC_Math
Imports C1.C1Report
Imports C1.Win.C1Ribbon
Imports CodeBase.DiameterUnits
Imports CodeBase.ElevationUnits
Imports CodeBase.PressureUnits
Imports CodeBase.TemperatureUnits
Imports CodeBase.SpecificVolumeUnits
Imports CodeBase.QualityUnits
Imports CodeBase.LengthUnits
Imports CodeBase.VelocityUnits
Imports CodeBase.MassFlowUnits
Imports CodeBase.VolumeFlowUnits
Imports CodeBase.PowerUnits
Imports CodeBase.PowerSpecificUnits
Imports CodeBase.DialogUnits
Imports CodeBase.HeatFluxUnits
Imports CodeBase.HeatTransferRateUnits

#End Region

Partial Class Bend_Form
	Inherits System.Windows.Forms.Form

	Private Sub ElbowForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown

		Dim KeyCode As Integer = eventArgs.KeyCode
		' Dividing KeyData by &H10000 moves the modifier bits down, so Shift alone gives 1 and
		' Control alone gives 2.
		Dim Shift As Integer = CInt(eventArgs.KeyData) \ &H10000
		If EXE_Mode Then
			' Error skipping is on only in EXE_Mode, so a failing step in that mode falls through
			' to the next statement.
			On Error Resume Next
		End If

		' what key was pressed?
		If KeyCode = Keys.F2 Then

			'Flip the highlight status variable
			HighlightOn = Not HighlightOn

			' if a highlight change is being forced by this change, call the menu option to actually change it
			If HighlightOn <> ComponentData.ParameterData.Highlight Then
				' The global highlight option is changed only when the flipped local flag
				' disagrees with ComponentData.ParameterData.Highlight, which keeps the form and
				' the global setting in agreement.
				FORMMDI.MNU_OptionsHighlight(True)
			End If

			Dim EditBackColor As System.Drawing.Color
			Dim DisabledBackColor As System.Drawing.Color

			If HighlightOn = True Then

				EditBackColor = GetHighlightColor()

				' In highlight mode the disabled color equals the highlight color, so the
				' connected-pipe labels set below are painted with it too.
				DisabledBackColor = EditBackColor

				' Only boxes the user must fill get the highlight: R_D for a smooth elbow and Loss
				' for a user elbow.
				If OPT_Type_Smooth.Checked Then
					TXT_R_D.BackColor = EditBackColor
				ElseIf OPT_Type_User.Checked Then
					TXT_Loss.BackColor = EditBackColor
				Else
					TXT_Loss.BackColor = SystemColors.Control
				End If
				If OPT_Type_3K.Checked Then
					' Loss type 16 is the only 3K case with three editable loss boxes, which
					' matches Load_ElbowData filling Loss, Loss2 and Loss3 only when
					' Darby3KLossType is 16.
					If CMB_3K.RENVEVIAListSelectedValue = 16 Then
						TXT_Loss.BackColor = EditBackColor
						TXT_Loss2.BackColor = EditBackColor
						TXT_Loss3.BackColor = EditBackColor
					Else
						TXT_Loss.BackColor = SystemColors.Control
						TXT_Loss2.BackColor = SystemColors.Control
						TXT_Loss3.BackColor = SystemColors.Control
					End If
				ElseIf OPT_Type_EquivLength.Checked Then
					' For equivalent length, selection 3 makes only the first loss box editable
					' and leaves Loss2 grey.
					If CMB_EquivalentLength.RENVEVIAListSelectedValue = 3 Then
						TXT_Loss.BackColor = EditBackColor
						TXT_Loss2.BackColor = SystemColors.Control
					Else
						TXT_Loss.BackColor = SystemColors.Control
						TXT_Loss2.BackColor = SystemColors.Control
					End If
				End If

				' Base area types 2 and 3 use the user base area box, which Load_ElbowData fills
				' when BaseAreaType is 2 or more.
				Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
					Case 2, 3
						TXT_UserBaseArea.BackColor = EditBackColor
				End Select
			Else
				'get colors
				EditBackColor = SystemColors.Window
				DisabledBackColor = SystemColors.Control

				' NOTE: ElbowForm doesn't have 2 or 3 for TXT_R_D
				TXT_R_D.BackColor = EditBackColor
				' Turning highlight off resets the boxes to plain window white, and a box is
				' greyed only when the elbow type does not use it.
				If OPT_Type_Smooth.Checked Then
					TXT_R_D.BackColor = EditBackColor
					TXT_Loss.BackColor = SystemColors.Control
				ElseIf OPT_Type_User.Checked Then
					TXT_Loss.BackColor = EditBackColor
				Else
					TXT_Loss.BackColor = SystemColors.Control
				End If
				' Loss2 and Loss3 are reset to white here, and the 3K/equivalent-length block
				' below greys them again when the current selection does not use them.
				TXT_Loss2.BackColor = EditBackColor
				TXT_Loss3.BackColor = EditBackColor

				TXT_BaseArea.BackColor = DisabledBackColor

				' The user base area box follows its Enabled state, so its color changes when the
				' base area type enables or disables it.
				With TXT_UserBaseArea
					If .Enabled Then
						.BackColor = EditBackColor
					Else
						.BackColor = DisabledBackColor
					End If
				End With
			End If
			' The connected-pipe labels are display-only, so they always take the disabled color
			' of the current mode.
			LBL_ConnectedPipe_Upstream.BackColor = DisabledBackColor
			LBL_ConnectedPipe_Downstream.BackColor = DisabledBackColor
			TXT_Elevation.BackColor = EditBackColor

			' This block runs after both branches, so its coloring of the loss boxes overrides
			' whatever either branch set for them.
			If OPT_Type_3K.Checked Then
				If CMB_3K.RENVEVIAListSelectedValue = 16 Then
					TXT_Loss.BackColor = EditBackColor
					TXT_Loss2.BackColor = EditBackColor
					TXT_Loss3.BackColor = EditBackColor
				Else
					If Not OPT_Type_User.Checked Then
						TXT_Loss.BackColor = SystemColors.Control
						TXT_Loss2.BackColor = SystemColors.Control
						TXT_Loss3.BackColor = SystemColors.Control
					End If
				End If
			ElseIf OPT_Type_EquivLength.Checked Then
				If CMB_EquivalentLength.RENVEVIAListSelectedValue = 3 Then
					TXT_Loss.BackColor = EditBackColor
					TXT_Loss2.BackColor = SystemColors.Control
				Else
					If Not OPT_Type_User.Checked Then
						TXT_Loss.BackColor = SystemColors.Control
						TXT_Loss2.BackColor = SystemColors.Control
					End If
				End If
			End If

			'force validity check of all edit boxes because their validity depends on the highlight state indirectly - their backcolor is different depending on their state
			ValidateControlInputs()

		ElseIf eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
			' Ctrl+K returns at once, so this form never takes the action parent forms run for
			' that key.
			Exit Sub 'don't want to do what's done for parent forms.
		ElseIf KeyCode = Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then

			'check to see which direction the jump being initiated
			Select Case eventArgs.Modifiers

				' Control and Shift select the FindNextJct variant: Control negates the current
				' index, Shift passes True, both do both, and no modifier passes the index
				' unchanged with False.
				Case Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)

				Case Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)

				Case Keys.Shift Or Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)

				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)

			End Select

			' BTN_Jump_Click reads the JumpToJctIndex just set, so the index must be assigned
			' before this call.
			BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
			Exit Sub

		ElseIf KeyCode = Keys.F1 Then
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
			Exit Sub
		End If

	End Sub

	''' <summary>
	''' Prepares the form: ArrangeForm runs with LoadFlag set, then New_JctLoad fills the data, then
	''' the loss multiplier grid is sized.
	''' </summary>
	Private Sub SetupFormBeforeLoad()
		SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0


		ForeColor = SystemColors.WindowText
		SetFormObj()

		LoadFlag = True
		ArrangeForm()
		LoadFlag = False

		New_JctLoad()
		SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)

	End Sub

	''' <summary>
	''' Copies FormJctObj.JElbow into the controls; the type options must be set before the loss
	''' boxes, R_D and base area, because those branches read which option is checked.
	''' </summary>
	Private Sub Load_ElbowData()
		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim ControlIndex As Integer

		Dim Row As Integer
		Dim FlagFound As Boolean
		SetupJctName(Me)
		' Connected pipes exist only for a real junction; an index of 0 means editing through
		' JctObj(0).
		If CurrentJctIndex > 0 Then
			SetConnectedPipeData()
		End If

		LBL_Angle.Enabled = True
		LBL_Degree.Enabled = True
		TXT_Angle.Enabled = True

		' The loss boxes are cleared first so that types which do not fill them show empty boxes.
		TXT_Loss.Text = ""
		TXT_Loss2.Text = ""
		TXT_Loss3.Text = ""

		TXT_RestrictedArea.Text = ""

		OriginalCustomData = ""
		' OriginalCustomData is taken only after SetCustomCombo has run, and stays empty when no
		' custom name is set.
		If Not EmptyString(FormJctObj.CustomName) Then
			SetCustomCombo(Me) 'this translates the formJctObj variable into the boxes to show current info.
			OriginalCustomData = FormJctObj.JElbow.BuildJctTypeData(True)
		End If

		With FormJctObj.JElbow

			' The frame's options are cleared so that only the option matching ElbowType ends up
			' checked.
			ClearOptions(FRM_Type)

			Select Case .ElbowType

				Case JctModelTypeElbowEnum.JctModelSmoothElbow
					OPT_Type_Smooth.Checked = True
					' The smooth handler is called directly with Nothing for both arguments, so
					' that handler must not use its sender or event arguments.
					OPT_Type_Smooth_CheckedChanged(Nothing, Nothing)
				Case JctModelTypeElbowEnum.JctModelStandardElbow
					OPT_Type_Standard.Checked = True
				Case JctModelTypeElbowEnum.JctmodelMitredElbow
					OPT_Type_Mitre.Checked = True
				Case JctModelTypeElbowEnum.JctModelUserElbow
					OPT_Type_User.Checked = True
				Case JctModelTypeElbowEnum.JctModelDarby3KElbow
					OPT_Type_3K.Checked = True
					CMB_3K.SelectedIndex = CMB_3K.RENVEVIAListGetIndex(.Darby3KLossType)
				Case JctModelTypeElbowEnum.JctModelEquivLengthElbow
					OPT_Type_EquivLength.Checked = True
					CMB_EquivalentLength.SelectedIndex = CMB_EquivalentLength.RENVEVIAListGetIndex(.EquivLengthLossType)
					CMB_EquivLengthUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_EquivLengthUnits, .EquivLengthUnits, False, False)
			End Select

			ClearOptions(FRM_Angle)

			' A stored angle of 0 is treated like 90: 0 checks OPT_Angle_90, while 45 puts "45" in
			' TXT_Angle and checks the non-90 option.
			If .Angle = 90 Or .Angle = 0 Then
				OPT_Angle_90.Checked = True
			Else
				TXT_Angle.Text = ToSTR(.Angle)
				OPT_Angle_Non90.Checked = True
			End If

			Select Case .ElbowType
				Case JctModelTypeElbowEnum.JctModelUserElbow
					' A negative stored loss shows as an empty box; for example -1 leaves TXT_Loss
					' blank.
					If .LossValueUser >= 0 Then
						TXT_Loss.Text = ToSTR(.LossValueUser)
					Else
						TXT_Loss.Text = ""
					End If

				Case JctModelTypeElbowEnum.JctModelDarby3KElbow
					If .Darby3KLossType = 16 Then
						If .LossValueUser >= 0 Then
							TXT_Loss.Text = ToSTR(.LossValueUser)
						End If
						If .LossValueUser2 >= 0 Then
							TXT_Loss2.Text = ToSTR(.LossValueUser2)
						End If
						If .LossValueUser3 >= 0 Then
							TXT_Loss3.Text = ToSTR(.LossValueUser3)
						End If
					End If

				Case JctModelTypeElbowEnum.JctModelEquivLengthElbow
					' Equivalent-length values are read in the diaInput sense of LossValue and
					' LossValue2, and only non-negative ones are shown.
					If .LossValue(diaChangeEnum.diaInput) >= 0 Then
						TXT_Loss.Text = ToSTR(.LossValue(diaChangeEnum.diaInput))
					End If
					If .LossValue2(diaChangeEnum.diaInput) >= 0 Then
						TXT_Loss2.Text = ToSTR(.LossValue2(diaChangeEnum.diaInput))
					End If
			End Select
			TXT_R_D.Text = ""
			' R_D is shown only for a smooth elbow with a positive value, and TXT_R_D_Leave runs
			' its handling as if the user had left the box. For other types R_D is set to -1 on
			' FormJctObj itself, not just on screen.
			If OPT_Type_Smooth.Checked Then
				If .R_D > 0 Then
					TXT_R_D.Text = ToSTR(.R_D)
					TXT_R_D_Leave(TXT_R_D, New System.EventArgs())
				End If
			Else
				.R_D = -1
			End If

			With .LossMultipliers
				' Grid row n holds data point n: column 1 is X and columns 2 to 5 are Y groups 1
				' to 4. A Y value not above GetSpecialOutputFlags(0, True) is shown blank.
				For Row = 1 To .NumDataPoints
					GRD_LossMultiplier.set_TextMatrix(Row, 1, ToSTR(.XValue(Row)))
					If .YValue(Row, 1) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(Row, 2, ToSTR(.YValue(Row, 1)))
					Else
						GRD_LossMultiplier.set_TextMatrix(Row, 2, "")
					End If
					' Columns 3 and 5 are filled only when there are at least two Y groups and the
					' grid has enough columns for them.
					If .NumYGroups >= 2 And GRD_LossMultiplier.Cols > 3 Then
						If .YValue(Row, 2) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(Row, 3, ToSTR(.YValue(Row, 2)))
						Else
							GRD_LossMultiplier.set_TextMatrix(Row, 3, "")
						End If
					End If
					If .YValue(Row, 3) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(Row, 4, ToSTR(.YValue(Row, 3)))
					Else
						GRD_LossMultiplier.set_TextMatrix(Row, 4, "")
					End If
					If .NumYGroups >= 2 And GRD_LossMultiplier.Cols > 5 Then
						If .YValue(Row, 4) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(Row, 5, ToSTR(.YValue(Row, 4)))
						Else
							GRD_LossMultiplier.set_TextMatrix(Row, 5, "")
						End If
					End If
				Next Row
				' The multiplier units are chosen from XUnits. FlagFound is overwritten later and
				' is not checked here.
				FlagFound = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
			End With

			CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
			' The user base area is loaded only for type 2 or more with known units. Its value is
			' shown only when those units are found in the combo, and UpdateLossValue then
			' refreshes the derived loss.
			If .BaseAreaType >= 2 Then
				If UnitsExist(.BaseAreaUnits) Then
					CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
					If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
						TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
					End If
					UpdateLossValue()
				End If
			End If

			'update display again if necessary since this may have changed the display
			If .ElbowType = JctModelTypeElbowEnum.JctmodelMitredElbow Then
				' A mitred elbow at an angle other than 90 needs its loss recomputed now that the
				' angle controls are set.
				If Not OPT_Angle_90.Checked Then
					UpdateLossValue()
				End If
			End If

			' The restricted area value is shown only when its units exist and are found in the
			' combo, so the number never appears with mismatched units.
			If UnitsExist(.RestrictedAreaUnits) Then
				FlagFound = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
				If FlagFound Then
					TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
				End If
			End If

			' The constraint list and its All, None and Invert buttons are set up only when
			' automated sizing is in use, and the buttons are enabled only if the list has
			' entries.
			If IsAutomatedSizingUsedAny() Then 'only do this processing if solution mode is not normal
				JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)
				'make sure the selected ones are selected
				For Row = 1 To .NumConstraints
					ControlIndex = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(Row), False, False)
					If ControlIndex >= 0 Then
						LST_Constraints.SetItemChecked(ControlIndex, True)
					End If
				Next Row
				BTN_SelectConstraint_All.Enabled = LST_Constraints.RENVEVIAList.Count > 0
				BTN_SelectConstraint_None.Enabled = LST_Constraints.RENVEVIAList.Count > 0
				BTN_SelectConstraint_Invert.Enabled = LST_Constraints.RENVEVIAList.Count > 0
			End If

			ClearOptions(FRM_Sizing)


			' Solution-mode optimizing with automated sizing in use leaves every sizing option
			' unchecked after ClearOptions; without automated sizing it falls back to Cost Report
			' Only.
			Select Case .OptimizeFlag
				Case JctmodelSpecsCompute.JctModelSpecsIgnore
					OPT_IncludeCost_DoNotInclude.Checked = True
				Case JctmodelSpecsCompute.JctModelOptimizeReport
					OPT_IncludeCost_CostReportOnly.Checked = True
				Case JctmodelSpecsCompute.JctModelOptimizeSolutionMode
					If IsAutomatedSizingUsedAny() Then
						'do nothing
					Else
						OPT_IncludeCost_CostReportOnly.Checked = True
					End If
			End Select
			FillJctCostInfo(LST_CostsInfo, FormJctObj)
		End With

		'load design alert IDs into saved array in case of later cancellation
		With FormJctObj
			' SaveDAIDs is 1-based: ReDim to NumSaveDAIDs leaves index 0 unused and keeps the IDs
			' to restore if the dialog is cancelled.
			NumSaveDAIDs = .NumDesignAlerts
			ReDim SaveDAIDs(NumSaveDAIDs)
			For Row = 1 To .NumDesignAlerts
				SaveDAIDs(Row) = .DesignAlertSetID(Row)
			Next Row

			'load design alert list here
			ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)

			For Row = 1 To .NumDesignAlerts
				' Only design alerts of version 2 or higher are checked in the list; older entries
				' stay unchecked.
				If .DesignAlertVersion(Row) >= 2 Then
					ControlIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(Row))
					If ControlIndex >= 0 Then
						LST_DesignAlerts.SetItemChecked(ControlIndex, True)
					End If
				End If
			Next

		End With

		'load common info not loaded above
		LoadCommonJctData(Me)

		' The tab indicators are refreshed last so they reflect everything loaded above, including
		' LoadCommonJctData.
		CheckOptionalDataOnTab()
		CheckDesignAlertsOnTab()

	End Sub

	''' <summary>
	''' Transfer_Elbow_Data copies the control contents back into FormJctObj, so the status shown in
	''' LST_Undefined reflects the current unsaved edits.
	''' </summary>
	Private Sub UpdateStatusList()
		If EXE_Mode Then
			On Error Resume Next
		End If
		'---------------------------------------------------------------------------------------------------
		'update status list
		'---------------------------------------------------------------------------------------------------
		'get new status
		Transfer_Elbow_Data(False) 'don't check for dialog auto cancel

		'update spec window status boxes
		With FormJctObj
			.ShowSpecWindowStatus(LST_Undefined)
		End With

	End Sub

	''' <summary>
	''' LoadFlag is set before any control is filled and cleared only after the F2 recoloring, so
	''' change handlers can tell that they are running during the load.
	''' </summary>
	Private Sub New_JctLoad()

		If EXE_Mode Then
			On Error Resume Next
		End If

		Dim RowFlags As Integer
		Dim ParentIndex As Integer
		Dim ParentArrayIndex As Integer

		BTN_Cancel.Enabled = True 'enable cancel at startup

		LoadFlag = True

		'copy data from global array to local form object (only if not editing a global junction)
		If CurrentJctIndex = 0 Then
			'set globalEdit fields
			SetGlblEdt()

			'copy object from global array to local variable
			If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
				' Custom junction review copies the whole JctObj(0). Other index-0 uses copy only
				' the icon fields, although global edit then copies the whole object as well.
				FormJctObj.CopyMeFrom(JctObj(0), 1)
			Else
				With JctObj(0)
					FormJctObj.IconIndex = .IconIndex
					FormJctObj.IconRotation = .IconRotation
				End With
			End If

			If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then 'refresh from global array if in global edit mode
				FormJctObj.CopyMeFrom(JctObj(0), 1)
			End If
		Else
			With JctObj(CurrentJctIndex)
				' SetConnectedPipes runs on the array junction before the copy, so FormJctObj
				' receives the refreshed pipe links.
				RowFlags = .SetConnectedPipes(True, False)
			End With
			FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), 1)
			TXT_JctNumber.Text = ToSTR(FormJctObj.Number)
			FormJctObj.JctIndex = CurrentJctIndex
			' The parent junction index is stored as the negative of the array index.
			FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex

		End If

		'Load the units that can be used
		Load_Area_Units(CMB_RestrictedAreaUnits)
		Load_Temperature_Units(CMB_InitialTemperatureUnits)
		Load_Length_Units(CMB_EquivLengthUnits)
		LoadCustomData(CMB_CustomList, 6)
		LoadJctsIntoCombo(CMB_SameAs, 6, False, FormJctObj.Number, False, False, True, False) 'load the combo box (Parent Objects)
		LoadUserBaseAreaTypes(CMB_BaseAreaType, 0, False)
		Load_Diameter_Units(CMB_MultiplierDiameterUnits)

		'add parent junction data option
		ParentIndex = JctObj(CurrentJctIndex).Number
		'find parent index
		ParentArrayIndex = ComponentData.ScenarioMgr.FindParentArrayIndex(1, ParentIndex)
		' A parent entry is inserted at the top of CMB_SameAs only when one is found, and the
		' combo is left with nothing selected.
		If ParentArrayIndex > 0 Then
			CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ParentArrayIndex)
			CMB_SameAs.SelectedIndex = -1
		End If

		Load_ElbowData()

		' Review modes and read-only scenarios make the form read-only. NormalNoJump only disables
		' the Jump button.
		If FormUsage = specwinUsageEnum.specwinUsageDataReview Or FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
			SetupReadOnly()
		Else
			If ComponentData.ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
				SetupReadOnly()
			ElseIf FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
				BTN_Jump.Enabled = False
			End If
		End If

		' First Toggle Highlight to see if on or off
		HighlightOn = CheckHighlight()
		' The synthetic F2 flips HighlightOn from the CheckHighlight value, then recolors and
		' revalidates every box using the flipped value.
		ElbowForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

		LoadFlag = False

		' An elevation still empty after the load is filled by SetLastElevationData.
		If String.IsNullOrEmpty(TXT_Elevation.Text) Then
			Call SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
		End If

		'set cursor to default mouse pointer
		System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' The sizing tab check receives a pair of values chosen by the cost option plus the number of
	''' checked constraints; with no cost option checked it is not called.
	''' </summary>
	Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles LST_Constraints.SelectedIndexChanged
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.CheckedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.CheckedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.CheckedItems.Count)
		End If
	End Sub

	Private Sub SetConnectedPipeData()
		If EXE_Mode Then
			On Error Resume Next
		End If
		Dim UpstreamPipeArrayPointer As Integer
		Dim DownstreamPipeArrayPointer As Integer
		Dim UpstreamPipeIndex As Integer
		Dim DownstreamPipeIndex As Integer
		SetPipeLabels(Me, True)
		'get pipe indices
		UpstreamPipeIndex = FormJctObj.PipeNumber(1)
		DownstreamPipeIndex = FormJctObj.PipeNumber(2)
		' Pipe numbers are looked up by absolute value, so a negative pipe number finds the same
		' pipe as its positive form.
		UpstreamPipeArrayPointer = PipeIndexFromTag(System.Math.Abs(UpstreamPipeIndex))
		DownstreamPipeArrayPointer = PipeIndexFromTag(System.Math.Abs(DownstreamPipeIndex))

		' The Integer converts to Boolean, so any nonzero pipe number counts as connected.
		If UpstreamPipeIndex Then
			If PipeObj(UpstreamPipeArrayPointer).Geometry = PipeModelFromEnum.PipeModelPivotMainline Or PipeObj(UpstreamPipeArrayPointer).Geometry = PipeModelFromEnum.PipeModelPivotDiverging Then
				' A pivot pipe at either end checks the user type and disables the smooth,
				' standard and mitred options. Load_ElbowData then reselects the type from
				' ElbowType, but these options stay disabled.
				OPT_Type_User.Checked = True
				OPT_Type_Smooth.Enabled = False
				OPT_Type_Standard.Enabled = False
				OPT_Type_Mitre.Enabled = False
			End If
		End If
		If DownstreamPipeIndex Then
			If PipeObj(DownstreamPipeArrayPointer).Geometry = PipeModelFromEnum.PipeModelPivotMainline Or PipeObj(DownstreamPipeArrayPointer).Geometry = PipeModelFromEnum.PipeModelPivotDiverging Then
				OPT_Type_User.Checked = True
				OPT_Type_Smooth.Enabled = False
				OPT_Type_Standard.Enabled = False
				OPT_Type_Mitre.Enabled = False
			End If
		End If
	End Sub

	''' <summary>
	''' Sets up the form for an edit with no single junction: no number, no jumping, and "None" for
	''' both connected pipes.
	''' </summary>
	Private Sub SetGlblEdt()

		TXT_JctNumber.Text = "" 'no junction number if global edit
		TXT_JctNumber.Enabled = False 'disable in global edit mode
		LBL_JctNumber.Enabled = False
		BTN_Jump.Enabled = False 'disable in global edit mode

		LBL_UpstreamPipe.Enabled = False
		LBL_DownstreamPipe.Enabled = False

		LBL_ConnectedPipe_Upstream.Text = "None"
		LBL_ConnectedPipe_Upstream.Enabled = False
		LBL_ConnectedPipe_Downstream.Text = "None"
		LBL_ConnectedPipe_Downstream.Enabled = False

	End Sub

	Private Sub ToggleHighlightTwice()
		' Two F2 presses restore HighlightOn to its earlier value, but each one recolors and
		' revalidates the boxes. The calls are skipped during loading, when New_JctLoad sends its
		' own F2.
		If Not LoadFlag Then
			' This doesn't do anything, but forces the highlight rectangle to reappear.
			ElbowForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))
			ElbowForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2)) 'Go twice
		End If
	End Sub
End Class
