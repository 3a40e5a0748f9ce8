' Partial ReliefValve_Form code that handles form-level keyboard shortcuts and prepares the form
' before it loads. F2 flips HighlightOn and recolors the input boxes: the chosen valve type,
' open/close type, loss model and checkboxes decide which boxes get the highlight color and which
' get gray, and ValidateControlInputs runs afterwards. F5 chooses a target with FindNextJct, based
' on the modifier keys, then calls BTN_Jump_Click, and F1 calls BTN_Help_Click.
' SetupFormBeforeLoad resets the cancel and jump state, fills the profile list, attaches the tab
' icons, and sizes the grids in a fixed order.
#Region "UsingDirectives"
Imports System.Math
Imports System.Runtime.InteropServices
#End Region

Partial Class ReliefValve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining

#Region "Class Objects Declarations"
	''' <summary>
	''' These controls are declared WithEvents so their events can be wired with Handles clauses;
	''' the F2 handler below recolors the two pressure text boxes.
	''' </summary>
	Public WithEvents TAB_Specs As RENVEVIATab
	Public WithEvents OPT_Loss_KvConstant As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Loss_KConstant As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Loss_CvConstant As System.Windows.Forms.RadioButton
	Public WithEvents TXT_BlowdownPressure As System.Windows.Forms.TextBox
	Public WithEvents TXT_Overpressure As System.Windows.Forms.TextBox
#End Region
#Region "General_Global_Form_Variables"
#End Region

	Private Sub ReliefValveForm_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' Integer division by &H10000 drops the key-code bits and keeps the modifier flags; for
		' example, Shift+F2 has KeyData &H10071, which gives 1.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		' Errors are skipped only in EXE_Mode; in other modes a failing property assignment raises
		' normally.
		If EXE_Mode Then On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.F2 Then 'this function key is reserved (for highlight edit boxes)
			HighlightOn = Not HighlightOn
			' The menu routine is called only when the toggled local flag disagrees with the
			' stored ComponentData.ParameterData.Highlight setting.
			If HighlightOn <> ComponentData.ParameterData.Highlight Then
				FORMMDI.MNU_OptionsHighlight(True)
			End If

			' Both colors are set in each branch and read again after the If, where they color the
			' upstream label and TXT_Elevation. While highlighting, both equal EditColor; when
			' highlighting is removed, they are Window and Control.
			Dim DefaultColor As Color
			Dim DefaultGrayColor As Color
			If HighlightOn = True Then
				Dim EditColor As Color = GetHighlightColor()
				DefaultColor = EditColor
				DefaultGrayColor = EditColor

				' The valve type decides whether the downstream pipe label and the back-pressure
				' box are highlighted; an internal valve leaves back pressure gray.
				If OPT_ValveType_Internal.Checked = True Then
					LBL_ConnectedPipe_Downstream.BackColor = EditColor
					TXT_Pressure.BackColor = EditColor
					TXT_BackPressure.BackColor = System.Drawing.SystemColors.Control
				ElseIf OPT_ValveType_Exit.Checked Then
					LBL_ConnectedPipe_Downstream.BackColor = System.Drawing.SystemColors.Control
					TXT_Pressure.BackColor = EditColor
					TXT_BackPressure.BackColor = EditColor
				ElseIf OPT_ValveType_InlineExit.Checked Then
					LBL_ConnectedPipe_Downstream.BackColor = EditColor
					TXT_Pressure.BackColor = EditColor
					TXT_BackPressure.BackColor = EditColor
				End If

				If OPT_OpenType_Pressure.Checked Then
					TXT_Overpressure.BackColor = EditColor
				End If

				If OPT_CloseType_Pressure.Checked Then
					TXT_BlowdownPressure.BackColor = EditColor
				End If

				' This runs after the valve-type block, so a disabled TXT_Pressure ends up gray
				' even though it was given EditColor above.
				With TXT_Pressure
					If .Enabled = True Then
						.BackColor = EditColor
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End With

				' This overrides the EditColor set by the close-type check when the blowdown box
				' is disabled, so the order of these blocks matters.
				With TXT_BlowdownPressure
					If .Enabled = True Then
						.BackColor = EditColor
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End With


				If OPT_Loss_CvConstant.Checked Or OPT_Loss_KvConstant.Checked Or OPT_Loss_KConstant.Checked Then
					TXT_Loss.BackColor = EditColor
				End If

				With TXT_FullOpenLoss
					If OPT_LinearLoss.Checked Then
						If .Enabled = True Then
							.BackColor = EditColor
						End If
					End If
				End With

				If OPT_Loss_CvConstant.Checked OrElse OPT_Loss_KvConstant.Checked OrElse OPT_Loss_CvVariable.Checked OrElse OPT_Loss_KvVariable.Checked Then
					TXT_xt.BackColor = EditColor
				End If

				If (OPT_ValveType_Exit.Checked Or OPT_ValveType_InlineExit.Checked) Then
					TXT_ExitTemperature.BackColor = EditColor
				End If

				' Only base-area list values 2 and 3 mark TXT_UserBaseArea for highlighting.
				Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue()
					Case 2, 3
						TXT_UserBaseArea.BackColor = EditColor
					Case Else
						'Do Nothing
				End Select

				' The high setpoint follows CHK_RemoteSensing, and the low setpoint below follows
				' CHK_SurgeAnticipation; in either case a disabled box stays gray.
				With TXT_RemoteSetpoint_High
					If CHK_RemoteSensing.Checked = True Then
						If .Enabled = True Then
							.BackColor = EditColor
						Else
							.BackColor = System.Drawing.SystemColors.Control
						End If
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End With

				With TXT_RemoteSetpoint_Low
					If CHK_SurgeAnticipation.Checked = True Then
						If .Enabled = True Then
							.BackColor = EditColor
						Else
							.BackColor = System.Drawing.SystemColors.Control
						End If
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End With

				' When the API526 area source is chosen, the effective-area box is gray, while
				' TXT_OrificeCd is always highlighted.
				If OPT_AreaSource_API526.Checked Then
					TXT_OrificeEffArea.BackColor = System.Drawing.SystemColors.Control
				Else
					TXT_OrificeEffArea.BackColor = EditColor
				End If
				TXT_OrificeCd.BackColor = EditColor
			Else 'Remove highlight

				' The removal branch restores the normal Window color for editable boxes and the
				' Control color for inactive ones.
				DefaultColor = System.Drawing.SystemColors.Window
				DefaultGrayColor = System.Drawing.SystemColors.Control

				LBL_ConnectedPipe_Downstream.BackColor = DefaultGrayColor
				TXT_Pressure.BackColor = DefaultColor
				TXT_Overpressure.BackColor = DefaultColor

				If OPT_CloseType_Never.Checked Then
					TXT_Overpressure.BackColor = DefaultColor
				End If

				If OPT_Loss_CvConstant.Checked OrElse OPT_Loss_KvConstant.Checked OrElse OPT_Loss_CvVariable.Checked OrElse OPT_Loss_KvVariable.Checked Then
					TXT_xt.BackColor = DefaultColor
				End If

				If (OPT_ValveType_Exit.Checked Or OPT_ValveType_InlineExit.Checked) Then
					TXT_ExitTemperature.BackColor = DefaultColor
				End If

				With TXT_BlowdownPressure
					If .Enabled = True Then
						.BackColor = DefaultColor
					Else
						.BackColor = System.Drawing.SystemColors.Control
					End If
				End With
				' Back pressure is gray for an internal valve and white for the two exit types.
				If OPT_ValveType_Internal.Checked Then
					TXT_BackPressure.BackColor = DefaultGrayColor
				ElseIf OPT_ValveType_Exit.Checked Or OPT_ValveType_InlineExit.Checked Then
					TXT_BackPressure.BackColor = DefaultColor
				End If

				TXT_Loss.BackColor = DefaultColor

				With TXT_UserBaseArea
					If .Enabled = True Then
						.BackColor = DefaultColor
					Else
						.BackColor = DefaultGrayColor
					End If
				End With
				' With nonlinear loss the full-open loss box is always gray, whatever its Enabled
				' state.
				With TXT_FullOpenLoss
					If OPT_LinearLoss.Checked = True Then
						If .Enabled = True Then
							.BackColor = DefaultColor
						Else
							.BackColor = DefaultGrayColor
						End If
					ElseIf OPT_NonlinearLoss.Checked = True Then
						.BackColor = DefaultGrayColor
					End If
				End With

				With TXT_RemoteSetpoint_High
					If CHK_RemoteSensing.Checked = True Then
						If .Enabled = True Then
							.BackColor = DefaultColor
						Else
							.BackColor = DefaultGrayColor
						End If
					Else
						.BackColor = DefaultGrayColor
					End If
				End With

				With TXT_RemoteSetpoint_Low
					If CHK_SurgeAnticipation.Checked = True Then
						If .Enabled = True Then
							.BackColor = DefaultColor
						Else
							.BackColor = DefaultGrayColor
						End If
					Else
						.BackColor = DefaultGrayColor
					End If
				End With

				If OPT_AreaSource_API526.Checked Then
					TXT_OrificeEffArea.BackColor = System.Drawing.SystemColors.Control
				Else
					TXT_OrificeEffArea.BackColor = DefaultColor
				End If
				TXT_OrificeCd.BackColor = DefaultColor

			End If

			LBL_ConnectedPipe_Upstream.BackColor = DefaultGrayColor
			TXT_Elevation.BackColor = DefaultColor


			' This runs only after both branches and the shared assignments, so it sees the final
			' colors.
			ValidateControlInputs()
		ElseIf eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then
			Exit Sub
		ElseIf KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And Not FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
			'JUMPING IN EDITOR
			Select Case eventArgs.Modifiers
				' Ctrl passes the negated current index, Shift passes True as the flag, and both
				' keys together do both.
				Case System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)
				Case System.Windows.Forms.Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)
				Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)
				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)
			End Select
			' The click handler is called directly, as if BTN_Jump had been pressed, so it reads
			' the JumpToJctIndex set just above.
			BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub

	''' <summary>
	''' Images are loaded first because SetTabIconImages and the tab ImageList rely on them.
	''' Cancelled and both jump indices are reset to 0 so earlier values don't carry over.
	''' </summary>
	Private Sub SetupFormBeforeLoad()
		LoadImages()
		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		If AFTListBoxesInitialized = False Then
			ForeColor = System.Drawing.SystemColors.WindowText
		End If

		SetFormObj()
		RawDataFileName = "None"
		With LST_Profiles
			' Items are added between BindStart and BindEnd with values 0 to 4, and "General" is
			' selected afterwards.
			.BindStart()
			.RENVEVIAListAdd("General", 0)
			.RENVEVIAListAdd("Passive", 1)
			.RENVEVIAListAdd("Pilot Operated", 2)
			.RENVEVIAListAdd("Rupture Disk", 3)
			.RENVEVIAListAdd("Surge Anticipator", 4)
			.BindEnd()
			.RENVEVIAListSetSelectedItem("General", True)
		End With

		SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		' The form is arranged before New_JctLoad, and the grids are sized last, after the data
		' has loaded.
		ArrangeForm()
		New_JctLoad()

		'Size the connection info grid
		SizeGridGeneric(GRD_Constants, 10, 0, False, False)
		SizeGridGenericTopBottomRowsOnly(GRD_LossMultiplier, 10, 0)
		SizeGridGeneric(GRD_RateLimits, 10, 0, False, False)

	End Sub

End Class
