' Fills the relief valve form's controls from the junction object's stored relief-valve data,
' flashes the constants arrow button on a timer, and builds the rate-limits grid.
' Load_ReliefValveData holds IsLoadingUnits true for the whole load. It sets option buttons first,
' then loads the matching unit lists, then picks stored units, and fills each value box only when
' its stored unit is found in the combo. After that it copies curve tables into grids, restores
' design-alert checks, and finally clears the flag and validates the inputs. The timer tick uses
' LoadFlag and ButtonFlashCount, which it shares with the rest of the form. SetUpRateLimitsGrid
' takes its row count from the text of CMB_NumRatePoints.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports EGIS.ShapeFileLib
Imports System

Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining
	

	''' <summary>
	''' Reads everything from FormJctObj.JReliefValve. Order matters here: the pressure unit lists
	''' are loaded from CrackPressureType and Balanced before the crack, overpressure and blowdown
	''' units are looked up, so those lookups search the right list.
	''' </summary>
	Private Sub Load_ReliefValveData()

		Dim ItemIndex As Integer
		Dim s As String
		Dim i As Integer

		Dim Temp As Boolean

		' Stays true until just before ValidateControlInputs at the end. In EXE mode, Resume Next
		' means a failing step is skipped rather than aborting, so the flag still gets reset.
		IsLoadingUnits = True

		If EXE_Mode Then On Error Resume Next

		' Clears content only, so text left over from earlier data does not sit beneath the rows
		' filled from UserCvKv_XtInfo further down.
		GRD_Cv_Xt.Clear(ClearFlags.Content)

		'Setup window's caption
		SetupJctName(Me)
		' Stays empty when the junction has no custom name. Otherwise it holds the type data as it
		' stands before any edit on the form.
		OriginalCustomData = ""
		If Not EmptyString(FormJctObj.CustomName) Then
			SetCustomCombo((Me))
			OriginalCustomData = FormJctObj.JReliefValve.BuildJctTypeData(True)
		End If

		With FormJctObj.JReliefValve
			' A ValveType outside these three cases leaves the valve type options as they were.
			Select Case .ValveType
				Case JReliefValveTypeEnum.Internal_Valve
					OPT_ValveType_Internal.Checked = True
				Case JReliefValveTypeEnum.Exit_Valve
					OPT_ValveType_Exit.Checked = True
				Case JReliefValveTypeEnum.Inline_Exit_Valve
					OPT_ValveType_InlineExit.Checked = True
			End Select

			' Connected pipe labels are set only for a real junction index above zero.
			If CurrentJctIndex > 0 Then
				SetConnectedPipeLabels()
			End If

			'Clear all fields
			TXT_Loss.Text = ""
			TXT_Pressure.Text = ""
			TXT_BackPressure.Text = ""
			TXT_BlowdownPressure.Text = ""
			TXT_Overpressure.Text = ""
			TXT_RestrictedArea.Text = ""
			TXT_xt.Text = ""
			TXT_FD.Text = ""
			TXT_FL.Text = ""
			TXT_ID.Text = ""

			' Both option frames are cleared first, so the Select blocks below start from a blank
			' choice.
			ClearOptions(FRM_OpeningType)
			ClearOptions(FRM_ClosingType)

			'Load Opening Types
			Select Case .OpeningType
				Case JReliefValveOpeningClosingTypeEnum.SnapAtSetpoint
					OPT_OpenType_Snap.Checked = True
				Case JReliefValveOpeningClosingTypeEnum.AtConstantRate
					OPT_OpenType_Time.Checked = True
				Case JReliefValveOpeningClosingTypeEnum.UserdefinedCurve
					OPT_OpenType_Pressure.Checked = True
			End Select

			'Load Closing Types
			Select Case .ClosingType
				Case JReliefValveOpeningClosingTypeEnum.SnapAtSetpoint
					OPT_CloseType_Snap.Checked = True
				Case JReliefValveOpeningClosingTypeEnum.AtConstantRate
					OPT_CloseType_Time.Checked = True
				Case JReliefValveOpeningClosingTypeEnum.UserdefinedCurve
					OPT_CloseType_Pressure.Checked = True
				Case JReliefValveOpeningClosingTypeEnum.Never
					OPT_CloseType_Never.Checked = True
			End Select

			LST_Profiles.RENVEVIAListSetSelectedItem(.PresetProfileType, True)

			' If CrackPressureType is neither Pressure_Head nor Pressure, the three pressure
			' combos keep whatever list they already had.
			If .CrackPressureType = JReliefValvePressureTypeEnum.Pressure_Head Then
				OPT_PressureControlType_Head.Checked = True
				Load_Length_Units(CMB_PressureUnits)
				Load_Length_Units(CMB_OverpressureUnits)
				Load_Length_Units(CMB_BlowdownPressureUnits)
			ElseIf .CrackPressureType = JReliefValvePressureTypeEnum.Pressure Then
				OPT_PressureControlType_Pressure.Checked = True

				' The unit list follows the stored Balanced flag, which is copied into the checkbox
				' further down.
				If .Balanced Then
					Load_Pressure_Units(CMB_PressureUnits)
					Load_Pressure_Units(CMB_OverpressureUnits)
					Load_Pressure_Units(CMB_BlowdownPressureUnits)
				Else
					Load_PressureDifferential_Units(CMB_PressureUnits)
					Load_PressureDifferential_Units(CMB_OverpressureUnits)
					Load_PressureDifferential_Units(CMB_BlowdownPressureUnits)
				End If
			End If

			' Back pressure applies only to exit and inline exit valves, and only when units were
			' stored.
			If (.ValveType = JReliefValveTypeEnum.Exit_Valve Or .ValveType = JReliefValveTypeEnum.Inline_Exit_Valve) _
				And UnitsExist(.BackPressureUnits) Then
				' The preferred pressure unit is selected first as a fallback. If the stored unit
				' is then not found, the preferred unit stays selected and TXT_BackPressure stays
				' blank.
				s = ComponentData.GetPreferredPressureUnits(ComponentData.ParameterData.PressureType, False)
				Temp = Change_ComboBox_ListIndex(CMB_BackPressureUnits, s, False, False, False)
				Temp = Change_ComboBox_ListIndex(CMB_BackPressureUnits, .BackPressureUnits, False, False, False)
				If Temp Then
					TXT_BackPressure.Text = ToSTR(.BackPressure)
				End If
			End If

			CHK_ConstantBackpressure.Checked = .Balanced

			If Change_ComboBox_ListIndex(CMB_ExitTemperatureUnits, .ExitTemperatureUnits, False, False, False) Then
				TXT_ExitTemperature.Text = .ExitTemperature
			End If

			If UnitsExist(.CrackPressureUnits) Then
				Temp = Change_ComboBox_ListIndex(CMB_PressureUnits, .CrackPressureUnits, False, False, False)
				If Temp Then
					TXT_Pressure.Text = ToSTR(.CrackPressure)
				End If
			End If

			' With no stored overpressure units, the overpressure combo takes the crack pressure
			' unit but its value box stays empty. Example: crack units stored and overpressure
			' units empty gives a selected unit with a blank TXT_Overpressure.
			If UnitsExist(.OverPressureUnits) Then
				Temp = Change_ComboBox_ListIndex(CMB_OverpressureUnits, .OverPressureUnits, False, False, False)
				If Temp Then
					TXT_Overpressure.Text = ToSTR(.OverPressure)
				End If
			ElseIf UnitsExist(.CrackPressureUnits) Then
				Temp = Change_ComboBox_ListIndex(CMB_OverpressureUnits, .CrackPressureUnits, False, False, False)
			End If

			If UnitsExist(.BlowdownPressureUnits) Then
				' When the closing type is Never, the blowdown box stays as cleared above even if
				' units and a value are stored.
				If Not .ClosingType = JReliefValveOpeningClosingTypeEnum.Never Then
					Temp = Change_ComboBox_ListIndex(CMB_BlowdownPressureUnits, .BlowdownPressureUnits, False, False, False)
					If Temp Then
						TXT_BlowdownPressure.Text = ToSTR(.BlowdownPressure)
					End If
				End If
			End If

			CHK_RemoteSensing.Checked = .UseRemoteSensing

			' A remote pipe tag that resolves to index 0 forces remote sensing off, even when
			' UseRemoteSensing is true.
			If PipeIndexFromTag(.RemotePipeNumber) = 0 Then
				CHK_RemoteSensing.Checked = False
			Else
				CMB_RemotePipe.RENVEVIAListSetSelectedItem(PipeIndexFromTag(.RemotePipeNumber), True)
			End If

			Select Case .RemoteLocationType
				Case JReliefValveRemoteTypeEnum.RemoteIsInlet
					OPT_RemoteInlet.Checked = True
				Case JReliefValveRemoteTypeEnum.RemoteIsOutlet
					OPT_RemoteOutlet.Checked = True
			End Select

			CHK_SurgeAnticipation.Checked = .UseSurgeAnticipation

			If UnitsExist(.RemoteSetpointHighUnits) Then
				Temp = Change_ComboBox_ListIndex(CMB_RemoteSetpointUnits_High, .RemoteSetpointHighUnits, False, False, False)
				If Temp Then
					TXT_RemoteSetpoint_High.Text = ToSTR(.RemoteSetpointHigh)
				End If
			End If

			If UnitsExist(.RemoteSetpointLowUnits) Then
				Temp = Change_ComboBox_ListIndex(CMB_RemoteSetpointUnits_Low, .RemoteSetpointLowUnits, False, False, False)
				If Temp Then
					TXT_RemoteSetpoint_Low.Text = ToSTR(.RemoteSetpointLow)
				End If
			End If

			ClearOptions(FRM_LossModel)

			' The Cv and Kv zero-lift cases show LossValueUser only when it is above zero, while
			' Constant_K also shows zero. Constant_Cv_ZeroLift checks the constant Cv option but
			' fills no value.
			Select Case .LossType
				Case JctLossTypeEnum.Constant_Cv
					OPT_Loss_CvConstant.Checked = True

					If .LossValueUser > 0 Then
						TXT_Loss.Text = ToSTR(.LossValueUser)
					End If
				Case JctLossTypeEnum.Constant_Kv_ZeroLift
					OPT_Loss_KvConstant.Checked = True

					If .LossValueUser > 0 Then
						TXT_Loss.Text = ToSTR(.LossValueUser)
					End If
				Case JctLossTypeEnum.Constant_K
					OPT_Loss_KConstant.Checked = True

					If .LossValueUser >= 0 Then
						TXT_Loss.Text = ToSTR(.LossValueUser)
					End If
				Case JctLossTypeEnum.Constant_Cv_ZeroLift
					OPT_Loss_CvConstant.Checked = True
				Case JctLossTypeEnum.TableLift_vs_Cv
					OPT_Loss_ResistanceCurve.Checked = True
					' The handler is called directly so its work runs during load as well as on
					' user clicks.
					OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
				Case JctLossTypeEnum.Variable_Cv
					OPT_Loss_CvVariable.Checked = True
				Case JctLossTypeEnum.Variable_Kv
					OPT_Loss_KvVariable.Checked = True
				Case JctLossTypeEnum.Constant_CdA
					OPT_Loss_CdAConstant.Checked = True

					' For CdA the same LossValueUser field is shown as the orifice Cd rather than
					' in TXT_Loss.
					If .LossValueUser > 0 Then
						TXT_OrificeCd.Text = ToSTR(.LossValueUser)
					End If

					Select Case .CdADataSource
						Case effectiveorfareaSourceEnum.API526
							OPT_AreaSource_API526.Checked = True
							CMB_API526Designation.RENVEVIAListSetSelectedItem(.API526Designation, True)
							' Runs after the API 526 designation is selected, so the value it
							' computes uses that designation.
							UpdateCdAValue()
						Case effectiveorfareaSourceEnum.UserSpecified
							OPT_AreaSource_User.Checked = True

							If UnitsExist(.FlowAreaUnits) Then
								TXT_OrificeEffArea.Text = ToSTR(.FlowArea)
								CMB_OrificeEffArea_Units.RENVEVIAListSetSelectedItem(.FlowAreaUnits, True)
							End If
					End Select
			End Select

			Select Case .VariableDataType
				Case JctLossCurvesEnum.LinearLoss
					OPT_LinearLoss.Checked = True

					' Linear loss shows LossValueUser again, in TXT_FullOpenLoss, and zero is
					' accepted.
					If .LossValueUser >= 0 Then
						TXT_FullOpenLoss.Text = ToSTR(.LossValueUser)
					End If
				Case JctLossCurvesEnum.NonlinearLoss
					OPT_NonlinearLoss.Checked = True
			End Select


			' The stored RestrictedArea feeds two different boxes. For these four Cv/Kv loss types
			' it goes, unitless, into TXT_xt along with FD, FL and ID. For every other loss type
			' it goes into TXT_RestrictedArea with units.
			If .LossType = JctLossTypeEnum.Constant_Cv Or .LossType = JctLossTypeEnum.Constant_Kv_ZeroLift Or _
				.LossType = JctLossTypeEnum.Variable_Cv Or .LossType = JctLossTypeEnum.Variable_Kv Then

				If .RestrictedArea > 0 Then TXT_xt.Text = ToSTR(.RestrictedArea)

				If .FD > 0 Then TXT_FD.Text = ToSTR(.FD)

				If .FL > 0 Then TXT_FL.Text = ToSTR(.FL)

				If UnitsExist(.IDUnits) Then
					Temp = Change_ComboBox_ListIndex(CMB_IDUnits, .IDUnits, False, False, False)
					If Temp Then
						TXT_ID.Text = ToSTR(.ID)
					End If
				End If
			Else
				If UnitsExist(.RestrictedAreaUnits) Then
					Temp = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
					If Temp Then
						TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
					End If
				End If
			End If

			' Y index n goes to grid column n + 1. Even Y indices are written only when there are
			' two Y groups and the grid has that column.
			With .LossMultipliers
				' Rows are not resized for this grid. Values at or below GetSpecialOutputFlags(0,
				' True) show as blank. Example with NumYGroups = 1: columns 2, 4, 6 and 8 get Y1,
				' Y3, Y5 and Y7, while columns 3, 5, 7 and 9 keep their earlier text.
				For i = 1 To .NumDataPoints
					GRD_LossMultiplier.set_TextMatrix(i, 1, ToSTR(.XValue(i)))

					If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(i, 2, ToSTR(.YValue(i, 1)))
					Else
						GRD_LossMultiplier.set_TextMatrix(i, 2, "")
					End If

					If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 3 Then
						If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(i, 3, ToSTR(.YValue(i, 2)))
						Else
							GRD_LossMultiplier.set_TextMatrix(i, 3, "")
						End If
					End If

					If .YValue(i, 3) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(i, 4, ToSTR(.YValue(i, 3)))
					Else
						GRD_LossMultiplier.set_TextMatrix(i, 4, "")
					End If

					If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 5 Then
						If .YValue(i, 4) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(i, 5, ToSTR(.YValue(i, 4)))
						Else
							GRD_LossMultiplier.set_TextMatrix(i, 5, "")
						End If
					End If

					If .YValue(i, 5) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(i, 6, ToSTR(.YValue(i, 5)))
					Else
						GRD_LossMultiplier.set_TextMatrix(i, 6, "")
					End If

					If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 7 Then
						If .YValue(i, 6) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(i, 7, ToSTR(.YValue(i, 6)))
						Else
							GRD_LossMultiplier.set_TextMatrix(i, 7, "")
						End If
					End If

					If .YValue(i, 7) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(i, 8, ToSTR(.YValue(i, 7)))
					Else
						GRD_LossMultiplier.set_TextMatrix(i, 8, "")
					End If

					If .NumYGroups > 1 And GRD_LossMultiplier.Cols > 9 Then
						If .YValue(i, 8) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(i, 9, ToSTR(.YValue(i, 8)))
						Else
							GRD_LossMultiplier.set_TextMatrix(i, 9, "")
						End If
					End If
				Next i

				' Temp is not checked here, so an unknown XUnits leaves the combo as it was.
				Temp = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
			End With

			CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
			'Load User Defined Base Area Type, if applicable
			If .BaseAreaType >= ReliefValveBaseAreaTypeEnum.User_Defined_ID Then
				If UnitsExist(.BaseAreaUnits) Then
					' Find_ComboBox_ListIndex gives a negative index when the unit is not found.
					' In that case TXT_UserBaseArea is left untouched.
					CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
					If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
						TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
					End If
				End If

			End If

			If IsAutomatedSizingUsedAny() Then


			End If

			ClearOptions(FRM_Sizing)

			' DesignAndCost falls back to the cost-report-only option when
			' IsAutomatedSizingUsedAny is false.
			Select Case .OptimizeFlag
				Case OptimizeOptionEnum.DoNotOptimize
					OPT_IncludeCost_DoNotInclude.Checked = True
				Case OptimizeOptionEnum.IncludeCostOnly
					OPT_IncludeCost_CostReportOnly.Checked = True
				Case OptimizeOptionEnum.DesignAndCost
					If IsAutomatedSizingUsedAny() Then

					Else
						OPT_IncludeCost_CostReportOnly.Checked = True
					End If
			End Select

			FillJctCostInfo(LST_CostsInfo, FormJctObj)
		End With

		With FormJctObj.JReliefValve.UserCvKv_XtInfo
			' Rows are sized to NumDataPoints before filling. Column 2 gets no explicit blank
			' because the content clear at the top already emptied it.
			ResetMaxGridRowsOnDataLoad(GRD_Cv_Xt, .NumDataPoints, 1, True)

			For i = 1 To .NumDataPoints
				GRD_Cv_Xt.set_TextMatrix(i, 1, ToSTR(.XValue(i)))

				If .YValue(i, 1) > GetSpecialOutputFlags(0, True) Then
					GRD_Cv_Xt.set_TextMatrix(i, 2, ToSTR(.YValue(i, 1)))
				End If

				If .YValue(i, 2) > GetSpecialOutputFlags(0, True) Then
					GRD_Cv_Xt.set_TextMatrix(i, 3, ToSTR(.YValue(i, 2)))
				Else
					GRD_Cv_Xt.set_TextMatrix(i, 3, "")
				End If

				If .YValue(i, 3) > GetSpecialOutputFlags(0, True) Then
					GRD_Cv_Xt.set_TextMatrix(i, 4, ToSTR(.YValue(i, 3)))
				Else
					GRD_Cv_Xt.set_TextMatrix(i, 4, "")
				End If
			Next i

		End With

		With FormJctObj
			' SaveDAIDs is 1-based with index 0 unused. With no alerts it has one element and the
			' copy loop does not run.
			NumSaveDAIDs = .NumDesignAlerts
			ReDim SaveDAIDs(NumSaveDAIDs)
			For i = 1 To .NumDesignAlerts
				SaveDAIDs(i) = .DesignAlertSetID(i)
			Next i

			ComponentData.DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 23, True)

			For i = 1 To .NumDesignAlerts
				' Only alerts of version 2 or later get a check mark, though all IDs are kept in
				' SaveDAIDs. IDs that are not found in the list are skipped.
				If .DesignAlertVersion(i) >= 2 Then
					ItemIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(i))
					If ItemIndex >= 0 Then
						LST_DesignAlerts.SetItemChecked(ItemIndex, True)
					End If
				End If
			Next i
		End With

		' Common junction data is loaded after the relief-valve-specific data.
		LoadCommonJctData(Me)
		RawDataFileName = FormJctObj.RawDataFileName
        CheckOptionalDataOnTab()
        CheckDesignAlertsOnTab()
        ' The flag is cleared before validation, so ValidateControlInputs treats the loaded values
        ' as normal input.
        IsLoadingUnits = False

		Call ValidateControlInputs()

	End Sub


	''' <summary>
	''' A flash takes two ticks, and ButtonFlashCount rises only when the color turns to FlashColor.
	''' Example: with NumFlashes = 3 the button turns colored three times; on the seventh tick the
	''' count is 3, so the timer stops and the color resets. While the button is hidden or disabled,
	''' or LoadFlag is set, ticks do nothing and the timer keeps running.
	''' </summary>
	Private Sub TIM_ButtonFlash_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TIM_ButtonFlash.Tick
		Dim Success As Boolean

		Dim Ctrl As System.Windows.Forms.Button    'Simplify reference to current control

		Success = False

		Ctrl = BTN_ConstantsArrow

		'If button visible and enabled if form ready
		'for click; else flash button; if required number of flashes
		'done, disable this flash timer and reset button color
		With Ctrl

			If .Visible And .Enabled And Not LoadFlag Then

				If ButtonFlashCount < ComponentData.GeneralPref.NumFlashes Then

					If .BackColor = System.Drawing.SystemColors.Control Then
						ButtonFlashCount = ButtonFlashCount + 1
						.BackColor = FlashColor
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If

				Else
					ButtonFlashCount = 0
					TIM_ButtonFlash.Enabled = False

					.BackColor = System.Drawing.SystemColors.Control
				End If
			End If
		End With

	End Sub

	''' <summary>
	''' The headers read Kv or Cv according to OPT_Loss_KvVariable at call time, so the grid must be
	''' set up again for the text to follow that option.
	''' </summary>
	Private Sub SetUpRateLimitsGrid()
		With GRD_RateLimits

			'Setup headers
			.MergeCells = MergeSettings.flexMergeFixedOnly 'Merge the header categories
			' Row 0 repeats the same text across each pair of columns so the merge joins them into
			' one category cell.
			.set_MergeRow(0, True)
			' Two fixed header rows, so data rows start at index 2. Example: 5 rate points gives
			' Rows = 7 and data rows 2 through 6.
			.FixedRows = 2
			.Cols = 4
			.Rows = CInteger(CMB_NumRatePoints.Text, False) + 2

			If OPT_Loss_KvVariable.Checked Then
				.set_TextMatrix(0, 0, "% Full Kv")
				.set_TextMatrix(0, 1, "% Full Kv")
				.set_TextMatrix(0, 2, "Max Kv change per second")
				.set_TextMatrix(0, 3, "Max Kv change per second")
			Else
				.set_TextMatrix(0, 0, "% Full Cv")
				.set_TextMatrix(0, 1, "% Full Cv")
				.set_TextMatrix(0, 2, "Max Cv change per second")
				.set_TextMatrix(0, 3, "Max Cv change per second")
			End If
			.set_TextMatrix(1, 0, "From")
			.set_TextMatrix(1, 1, "To")
			.set_TextMatrix(1, 2, "Closing")
			.set_TextMatrix(1, 3, "Opening")

			'Align grid column headings
			.set_FixedAlignment(0, AlignmentSettings.flexAlignCenterBottom)
			.set_FixedAlignment(1, AlignmentSettings.flexAlignCenterBottom)
			.set_FixedAlignment(2, AlignmentSettings.flexAlignCenterBottom)
			.set_FixedAlignment(3, AlignmentSettings.flexAlignCenterBottom)

			'Right justify grid values
			.set_ColAlignment(0, AlignmentSettings.flexAlignCenterBottom)
			.set_ColAlignment(1, AlignmentSettings.flexAlignRightBottom)
			.set_ColAlignment(2, AlignmentSettings.flexAlignRightBottom)
			.set_ColAlignment(3, AlignmentSettings.flexAlignRightBottom)

			'Set Default Data Values
			.set_TextMatrix(2, 0, "100")
			.set_TextMatrix(.Rows - 1, 1, "0")

		End With

		' Coloring comes after sizing and uses the final Rows count, so the fills cover every data
		' row.
		SizeGridGeneric(GRD_RateLimits, 10, 0, False, False) 'Create grid at specified size, 10 rows high.
		SetGridCellColor(GRD_RateLimits, System.Drawing.SystemColors.ButtonFace, 0, 0, 1, GRD_RateLimits.Cols - 1) 'Make header rows grey
		SetGridCellColor(GRD_RateLimits, System.Drawing.Color.Wheat, 2, 0, GRD_RateLimits.Rows - 1, 0) 'Set first column's color
		SetGridCellColor(GRD_RateLimits, System.Drawing.Color.White, 2, 1, GRD_RateLimits.Rows - 1, GRD_RateLimits.Cols - 1) 'Input cells
		' The last row's To cell is colored like the first column, marking it as a fixed entry
		' rather than an input.
		SetGridCellColor(GRD_RateLimits, System.Drawing.Color.Wheat, GRD_RateLimits.Rows - 1, 1, GRD_RateLimits.Rows - 1, 1) 'Last row used as header for table
	End Sub
End Class
