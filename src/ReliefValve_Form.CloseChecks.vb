' Validates the relief valve form's entered data when the form is closed, and handles a few small
' form events. DataOnCloseOK runs the field, cross-field and grid checks in a fixed order and
' passes the shared NOK flag to each helper. It returns -1 when every check passes and 0
' otherwise. CloseFormFlag is set before the checks; if it has been cleared by the time they
' finish, the close also fails. Option Compare Text makes every string comparison here
' case-insensitive, which affects the "None" and "1" tests below.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports System.Data.SqlClient
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Utils

Partial Class ReliefValve_Form
	Inherits System.Windows.Forms.Form

#Region "OTHER CLOSE EVENTS"

	Private Function DataOnCloseOK() As Integer

		' In EXE_Mode, a runtime error (for example a unit conversion that throws) skips that
		' statement and validation carries on; outside EXE_Mode the error propagates to the
		' caller.
		If EXE_Mode Then On Error Resume Next
		' -1 means the data is acceptable. It changes to 0 only at the very end, once every check
		' has run, so a single call can report several problems.
		DataOnCloseOK = -1

		'Flag that we are closing the form and validate data
		CloseFormFlag = True

		Dim NOK As Boolean 'True if there are errors in the entered data.
		NOK = False

		'Check JctNumber
		If CurrentJctIndex > 0 Then
			' A blank junction number is not treated as an error: it is refilled from the stored
			' junction object. Only a typed number goes through ChkJctNum.
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				ChkJctNum(Me, NOK)
			End If
		End If

		'Check the Restricted Area
		CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")

		' Each comparison converts both sides to a common basis first: head values are multiplied
		' by the Convert_To_Feet factor for their unit, and pressures go through ConvertPressure.
		' This lets fields entered in different units be compared directly.
		Dim pressureValue As Single
		Dim overpressureValue As Single
		Dim BlowdownPressureValue As Single
		Dim RemoteLow As Single
		Dim RemoteHigh As Single

		' This gate tests whether the back pressure box is enabled, yet the check applies to the
		' set pressure. With constant backpressure, the full CheckSpecWinPressure check is used;
		' otherwise the value only has to be zero or more.
		If TXT_BackPressure.Enabled Then
			If OPT_PressureControlType_Pressure.Checked Then
				If CHK_ConstantBackpressure.Checked Then
					CheckSpecWinPressure(TXT_Pressure, CMB_PressureUnits, "Set pressure", NOK, OPT_PressureControlType_Pressure.Checked)
				Else
					CheckParameterMagnitude(TXT_Pressure, "Set pressure", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
				End If
			End If
		End If

		' Under pressure control, an enabled set pressure always gets the full
		' CheckSpecWinPressure check, whatever the backpressure option is.
		If TXT_Pressure.Enabled Then
			If OPT_PressureControlType_Pressure.Checked Then
				CheckSpecWinPressure(TXT_Pressure, CMB_PressureUnits, "Set pressure", NOK, OPT_PressureControlType_Pressure.Checked)
			End If
		End If

		' Without remote sensing, the rules are: set pressure at most the overpressure, blowdown
		' at most the set pressure, and, for exit valves with constant backpressure, blowdown
		' strictly above the exit pressure. With remote sensing, only overpressure above blowdown
		' is enforced.
		If CHK_RemoteSensing.Checked = False Then
			If TXT_Overpressure.Enabled And TXT_Pressure.Enabled Then
				If OPT_PressureControlType_Head.Checked Then
					overpressureValue = CSingle(TXT_Overpressure.Text, False, False) * Convert_To_Feet(CMB_OverpressureUnits.Text)
					pressureValue = CSingle(TXT_Pressure.Text, False, False) * Convert_To_Feet(CMB_PressureUnits.Text)
				Else
					overpressureValue = ConvertPressure(CSingle(TXT_Overpressure.Text, False, False), CMB_OverpressureUnits.Text, "", -1.0F)
					pressureValue = ConvertPressure(CSingle(TXT_Pressure.Text, False, False), CMB_PressureUnits.Text, "", -1.0F)
				End If
				' Equal values pass. For example, a set pressure of 100 against an overpressure of
				' 90 in the same unit gives 100 > 90, so NOK is set. The set pressure text is then
				' selected so the user can retype it.
				If pressureValue > overpressureValue Then
					NOK = True
					ShowMessage("Set pressure must be less than or equal to the overpressure.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
					With TXT_Pressure
						.Focus()
						.SelectionStart = 0
						.SelectionLength = Len(.Text)
					End With
				End If
			End If

			If TXT_BlowdownPressure.Enabled Then
				If OPT_PressureControlType_Pressure.Checked Then
					If CHK_ConstantBackpressure.Checked Then
						CheckSpecWinPressure(TXT_BlowdownPressure, CMB_BlowdownPressureUnits, "Blowdown pressure", NOK, OPT_PressureControlType_Pressure.Checked)
					Else
						CheckParameterMagnitude(TXT_BlowdownPressure, "Blowdown pressure", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
					End If
				End If

				' The set pressure is converted again here because the overpressure block above
				' may have been skipped, which would leave pressureValue at its default of 0.
				If OPT_PressureControlType_Head.Checked Then
					BlowdownPressureValue = CSingle(TXT_BlowdownPressure.Text, False, False) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text)
					pressureValue = CSingle(TXT_Pressure.Text, False, False) * Convert_To_Feet(CMB_PressureUnits.Text)
				Else
					BlowdownPressureValue = ConvertPressure(CSingle(TXT_BlowdownPressure.Text, False, False), CMB_BlowdownPressureUnits.Text, "", -1.0F)
					pressureValue = ConvertPressure(CSingle(TXT_Pressure.Text, False, False), CMB_PressureUnits.Text, "", -1.0F)
				End If
				' Equal values pass here as well; only a blowdown strictly above the set pressure
				' fails.
				If BlowdownPressureValue > pressureValue Then
					NOK = True
					ShowMessage("Blowdown pressure must be less than or equal to the set pressure.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
					With TXT_BlowdownPressure
						If .Enabled And .Visible Then
							.Focus()
							.SelectionStart = 0
							.SelectionLength = Len(.Text)
						End If
					End With
				End If

				' This check applies only to exit or inline-exit valves that use constant
				' backpressure, since only these have a back pressure field to compare against.
				If (OPT_ValveType_Exit.Checked Or _
					OPT_ValveType_InlineExit.Checked) And _
					CHK_ConstantBackpressure.Checked Then
					Dim BackPressureValue As Single
					If OPT_PressureControlType_Head.Checked Then
						BlowdownPressureValue = CSingle(TXT_BlowdownPressure.Text, False, False) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text)
						BackPressureValue = CSingle(TXT_BackPressure.Text, False, False) * Convert_To_Feet(CMB_BackPressureUnits.Text)
					Else
						BlowdownPressureValue = ConvertPressure(CSingle(TXT_BlowdownPressure.Text, False, False), CMB_BlowdownPressureUnits.Text, "", -1.0F)
						BackPressureValue = ConvertPressure(CSingle(TXT_BackPressure.Text, False, False), CMB_BackPressureUnits.Text, "", -1.0F)
					End If
					' Unlike the checks above, equality fails here: blowdown must be strictly
					' greater. If either text box is blank, the message is not shown, so an
					' unentered back pressure or blowdown value is not reported here.
					If BlowdownPressureValue <= BackPressureValue _
						AndAlso Not String.IsNullOrEmpty(TXT_BlowdownPressure.Text) _
						AndAlso Not String.IsNullOrEmpty(TXT_BackPressure.Text) Then
						NOK = True
						ShowMessage("Blowdown pressure must be greater than Exit pressure.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
						With TXT_BlowdownPressure
							If .Enabled And .Visible Then
								.Focus()
								.SelectionStart = 0
								.SelectionLength = Len(.Text)
							End If
						End With
					End If
				End If

			End If

		Else
			'Special Case: Remote Sensing is Active so the pressure values are different.
			If TXT_Overpressure.Enabled Then
				' In the remote sensing case, the overpressure field is validated only under
				' pressure control. The comparison with blowdown below runs under either control
				' type.
				If OPT_PressureControlType_Pressure.Checked Then
					CheckSpecWinPressure(TXT_Overpressure, CMB_OverpressureUnits, "Over pressure", NOK, OPT_PressureControlType_Pressure.Checked)
				End If
				If OPT_PressureControlType_Head.Checked Then
					overpressureValue = CSingle(TXT_Overpressure.Text, False, False) * Convert_To_Feet(CMB_OverpressureUnits.Text)
					BlowdownPressureValue = CSingle(TXT_BlowdownPressure.Text, False, False) * Convert_To_Feet(CMB_BlowdownPressureUnits.Text)
				Else
					overpressureValue = ConvertPressure(CSingle(TXT_Overpressure.Text, False, False), CMB_OverpressureUnits.Text, "", -1.0F)
					BlowdownPressureValue = ConvertPressure(CSingle(TXT_BlowdownPressure.Text, False, False), CMB_BlowdownPressureUnits.Text, "", -1.0F)
				End If
				' A blank overpressure box is not reported. Otherwise, an overpressure equal to
				' the blowdown fails, for example 50 and 50.
				If Not String.IsNullOrEmpty(TXT_Overpressure.Text) And overpressureValue <= BlowdownPressureValue Then
					NOK = True
					ShowMessage("Overpressure must be greater than the Blowdown pressure.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
					With TXT_Overpressure
						If .Enabled And .Visible Then
							.Focus()
							.SelectionStart = 0
							.SelectionLength = Len(.Text)
						End If
					End With
				End If
			End If


		End If


		'Special Case: Remote Sensing and surge anticipation is Active so the pressure values are different.
		If CHK_RemoteSensing.Checked And CHK_SurgeAnticipation.Checked Then
			' Remote sensing and surge anticipation together require the low setpoint to be
			' strictly below the high one. Low 50 and high 50 fails, and focus moves to the low
			' field.
			If OPT_PressureControlType_Head.Checked Then
				RemoteLow = CSingle(TXT_RemoteSetpoint_Low.Text, False, False) * Convert_To_Feet(CMB_RemoteSetpointUnits_Low.Text)
				RemoteHigh = CSingle(TXT_RemoteSetpoint_High.Text, False, False) * Convert_To_Feet(CMB_RemoteSetpointUnits_High.Text)
			Else
				RemoteLow = ConvertPressure(CSingle(TXT_RemoteSetpoint_Low.Text, False, False), CMB_RemoteSetpointUnits_Low.Text, "", -1.0F)
				RemoteHigh = ConvertPressure(CSingle(TXT_RemoteSetpoint_High.Text, False, False), CMB_RemoteSetpointUnits_High.Text, "", -1.0F)
			End If
			If RemoteLow >= RemoteHigh Then
				NOK = True
				ShowMessage("Low Pressure Setpoint must be less than the High Pressure Setpoint.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
				With TXT_RemoteSetpoint_Low
					If .Enabled And .Visible Then
						.Focus()
						.SelectionStart = 0
						.SelectionLength = Len(.Text)
					End If
				End With
			End If
		End If

		'Check loss options
		If TXT_Loss.Enabled Then
			' What the loss value means depends on the selected option. A K factor may be zero or
			' more. Cv and Kv must be above zero, with xt, FL and FD in the range above 0 up to 1
			' and a positive inner diameter. CdA needs a discharge coefficient above 0 up to 1 and
			' a positive effective area.
			If OPT_Loss_KConstant.Checked Then 'it better be a K
				CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
			ElseIf OPT_Loss_CvConstant.Checked Then 'It better be an Cv
				CheckParameterMagnitude(TXT_Loss, "Valve Cv", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
				CheckParameterMagnitude(TXT_xt, "Valve xt", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_FL, "FL", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_FD, "FD", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
			ElseIf OPT_Loss_KvConstant.Checked Then
				CheckParameterMagnitude(TXT_Loss, "Valve Kv", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
				CheckParameterMagnitude(TXT_xt, "Valve xt", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_FL, "FL", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_FD, "FD", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_ID, "Valve Inner Diameter", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
			ElseIf OPT_Loss_CdAConstant.Checked Then
				CheckParameterMagnitude(TXT_OrificeCd, "Discharge Coefficent", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1.0, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, NOK, False, True, "")
				CheckParameterMagnitude(TXT_OrificeEffArea, "Orifice Effective Area", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
				If Not String.IsNullOrEmpty(TXT_OrificeEffArea.Text) Then
					Dim orificearea As Single
					' The orifice area is converted to square feet using the unit selected in the
					' combo box, then compared with each connected pipe's area.
					orificearea = Convert_To_Feet_Squared(CMB_OrificeEffArea_Units.Text) * CSingle(TXT_OrificeEffArea.Text, False, False)

					Dim UpstreamPipeArea As Single
					' The label holds the connected pipe's tag number, or "None" in any letter
					' case because of Option Compare Text. The tag is mapped to a PipeObj index
					' before the area is read.
					If Not String.IsNullOrEmpty(LBL_ConnectedPipe_Upstream.Text) And LBL_ConnectedPipe_Upstream.Text <> "None" Then
						Dim J As Integer
						J = PipeIndexFromTag(CInt(LBL_ConnectedPipe_Upstream.Text))
						UpstreamPipeArea = PipeObj(J).Area(diaChangeEnum.diaInputReduced)
					Else
						UpstreamPipeArea = 0
					End If
					' An area of 0 means no pipe is connected, so the size limit is skipped. An
					' orifice area of 0.5 against an upstream area of 0.3 fails.
					If UpstreamPipeArea > 0.0 And orificearea > UpstreamPipeArea Then
						NOK = True
						ShowMessage("Effective orifice area cannot be larger than the upstream pipe area.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
					End If

					Dim DownstreamPipeArea As Single
					If Not String.IsNullOrEmpty(LBL_ConnectedPipe_Downstream.Text) And LBL_ConnectedPipe_Downstream.Text <> "None" Then
						Dim J As Integer
						J = PipeIndexFromTag(CInt(LBL_ConnectedPipe_Downstream.Text))
						DownstreamPipeArea = PipeObj(J).Area(diaChangeEnum.diaInputReduced)
					Else
						DownstreamPipeArea = 0
					End If
					If DownstreamPipeArea > 0.0 And orificearea > DownstreamPipeArea Then
						NOK = True
						ShowMessage("Effective orifice area cannot be larger than the downstream pipe area.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, HelpSource.HelpEnum.None, MessageBoxDefaultButton.Button1, Nothing, 0)
					End If
				End If
			End If
		End If

		'Check rating data
		CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
		' Initial pressure and temperature are checked in every mode, unlike the fields above,
		' which depend on enabled state and option buttons.
		CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", NOK, True)
		CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, NOK, True, "")

		'Check Base Area
		If TXT_UserBaseArea.Enabled Then
			CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0.0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0.0, magnitudeValueTypeEnum.magnitudeNoMaximum, NOK, False, True, "")
		End If

		' The flag is reset to 0 before CheckRawData, which may set it. -1 marks a failed raw data
		' file open, and that failure is carried through CloseFormFlag instead of NOK.
		TempRawDataOverwrite = 0 'set flag for raw data set chkbox

		' When there is no temporary raw data set, no file check is done and the flag stays 0.
		If Not (TempRawDataObj Is Nothing) Then CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)

		If TempRawDataOverwrite = -1 Then
			TempRawDataOverwrite = 0
			CloseFormFlag = False 'error opening raw data file
		End If

		' Each grid check receives the same NOK flag, so grid errors are combined with the field
		' errors found above.
		CheckGRDS_Transient(NOK)
		CheckGRD_RateLimits(NOK)
		CheckGRD_Constants(NOK)
		CheckGRD_Cv_Xt(NOK)

		' A cleared CloseFormFlag, such as one set by the raw data failure above, turns into a
		' validation failure here.
		If Not CloseFormFlag Then
			NOK = True
		End If
		If NOK Then
			DataOnCloseOK = 0
		End If

	End Function

#End Region

#Region "DOUBLE CLICK EVENT"
	''' <summary>
	''' A double-click passes a new F2 KeyEventArgs to the form's KeyDown handler, so
	''' double-clicking does whatever F2 does.
	''' </summary>
	Private Sub ReliefValveForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick

		ReliefValveForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(Keys.F2))

	End Sub

#End Region
	''' <summary>
	''' Shows image 4 on the optional tab when optional data differs from its defaults, and clears
	''' the image (-1) otherwise.
	''' </summary>
	Private Sub CheckOptionalDataOnTab()

		With TAB_Optional

			.Text = TAB_Optional.Text.Trim

			' And binds tighter than Or, so the icon appears when any of these holds: the design
			' factor text is not "1", a special condition is selected, or both of the first two
			' Cv/xt grid cells are filled. A design factor typed as "1.0" still counts as changed,
			' because this is a text comparison.
			If TXT_DesignFactorJct.Text <> "1" Or OPT_SpecialCondition_None.Checked = False Or _
				(Not String.IsNullOrEmpty(GRD_Cv_Xt.TextMatrix(1, 1))) And (Not String.IsNullOrEmpty(GRD_Cv_Xt.TextMatrix(1, 2))) Then
				.ImageIndex = 4
			Else
				.ImageIndex = -1
			End If


		End With


	End Sub


	''' <summary>
	''' The icon size label and combo box are enabled only while the default size box is not
	''' checked.
	''' </summary>
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CHK_DefaultIconSize.CheckState))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		' Unchecking the box preselects the workspace's junction icon size. Any exception from the
		' lookup or the assignment is caught and ignored, which leaves the current selection
		' unchanged.
		If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
			Try
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As Exception
			End Try
		End If
	End Sub

#Region "KEYBOARD SHORTCUTS"

	Private Sub ReliefValveForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked

	End Sub
#End Region

End Class
