Option Compare Text

#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraSplashScreen
#End Region

Partial Friend Class ControlValve_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm 'Required to fix overload resolution errors when passing this form
	Implements Junction_Mod.iCommonJunctionTransientform 'Required to fix overload resolution errors when passing this form

	Private Sub OPT_ValveType_PDCV_CheckedChanged(sender As Object, e As EventArgs)
		' Errors are skipped line by line only when EXE_Mode is True. Otherwise they propagate to
		' the caller.
		If EXE_Mode = True Then On Error Resume Next

		'Select one of the three mode fields based on value

		If OPT_ValveType_PDCV.Checked = True Then

			'Fix already stored value for control point if changing from another type
			If LoadFlag = False Then

				'Check value of control point
				Call ChkCustomVal(CMB_CustomList)

			End If

			'Change units for parameter: None,  head loss units for loss parameter

			'Save current input data
			Dim SAV_Loss As String = TXT_Loss.Text.Trim
			' The check state is saved before the frames are enabled and disabled, then written
			' back afterwards, so the user's setting survives the type change.
			Dim SAV_AlwaysControl As Integer = CHK_AlwaysControl.CheckState

			'Reload unit list
			Load_PressureDifferential_Units(CMB_ControlUnits)

			ArrangeSetpointFrame()

			'Replace label with right one
			If OPT_ControlType_Head.Checked = True Then LBL_Control.Text = "Head (HGL/EGL) Drop:" Else LBL_Control.Text = "Pre&ssure Drop:"

			' The loss option is set to None before FRM_Loss is grayed out, so the disabled frame
			' shows None.
			OPT_Loss_None.Checked = True

			EnableControlsInContainer(Me, FRM_Stag, False, False, True)
			EnableControlsInContainer(Me, FRM_Action, False, False, True)
			EnableControlsInContainer(Me, FRM_Loss, False, False, True)

			'Control point field visible - not grayed out
			EnableControlsInContainer(Me, FRM_OpenPct, True, False, True)

			'Restore data after loading opposite controls
			CHK_AlwaysControl.CheckState = SAV_AlwaysControl

			'Set up rate of change table
			SetUpRateLimitsGrid()
			SetRateGridEditColors()

			' The stagnation frame is hidden for this type only. It is disabled above as well.
			FRM_Stag.Visible = False

			'Reset value only if selecting option from different one
			If LoadFlag = False Then
				' The value is cleared only on a user change. While loading, the stored value is
				' kept.
				TXT_Control.Text = ""
			End If

			With TXT_Control

				' Focus is moved only to a box the user can reach. Both conditions are evaluated,
				' since And does not short-circuit.
				If (.Enabled = True) And (.Visible = True) Then 'Do not move focus to invisible box
					.Focus()

					If (Not String.IsNullOrEmpty(.Text)) Then
						'Select text in text box for easier editing
						.SelectionStart = 0
						.SelectionLength = .Text.Length
					End If
				End If
			End With

			'If highlighting on, toggle twice to force redraw with new dash
			If HighlightOn <> 0 Then
				' If highlighting is off, no redraw is done here.
				Call ToggleHighlightTwice()
			End If


			SetConnectedPipeLabels()

			LoadOverrideFunctions()

			'Load transient grid headers based on units selected
			LoadTransientGridHeaders()

		End If

	End Sub

	Private Sub OPT_ValveType_PRV_CheckedChanged(sender As Object, e As EventArgs)
		If EXE_Mode = True Then On Error Resume Next

		'Select one of the three mode fields based on value

		If OPT_ValveType_PRV.Checked = True Then

			'Fix already stored value for control point if changing from another type
			If LoadFlag = False Then

				'Check value of control point
				Call ChkCustomVal(CMB_CustomList)

			End If

			'Save current input data
			Dim SAV_Loss As String = TXT_Loss.Text.Trim
			Dim SAV_AlwaysControl As Integer = CHK_AlwaysControl.CheckState
			' The value 1 means the old label was the pressure setpoint; -1 means any other label.
			Dim SAV_IsSetpoint As Integer

			'Test for setpoint controlled or other
			If LBL_Control.Text = "Pressure &Setpoint:" Then SAV_IsSetpoint = 1 Else SAV_IsSetpoint = -1

			Dim SAV_Value As Single
			Dim SAV_Units As String

			' The value and units are captured before Load_Pressure_Units reloads the list,
			' because reloading changes CMB_ControlUnits.Text. An empty box gives 0 and "None".
			If String.IsNullOrEmpty(TXT_Control.Text) = False Then
				SAV_Value = CSingle(TXT_Control.Text, False, False)
				SAV_Units = CMB_ControlUnits.Text
			Else
				SAV_Value = 0.0#
				SAV_Units = "None"
			End If

			' A negative result from GetOption with default -1 falls back to static, so the frame
			' is never enabled with nothing picked.
			If GetOption(FRM_Stag, -1) < 0 Then OPT_Stagnation_Static.Checked = True

			'Load unit list
			Load_Pressure_Units(CMB_ControlUnits)

			'Reset frames, default labels back to original

			ArrangeSetpointFrame()

			'Replace label with right one, allow access to box
			LBL_Control.Text = "Pressure &Setpoint:"

			'Enable stagnation options frame
			EnableControlsInContainer(Me, FRM_Stag, True, False, True)

			'Disable default action setting and frame boxes
			EnableControlsInContainer(Me, FRM_Action, True, False, True)

			'Reenable loss parameter options frame
			EnableControlsInContainer(Me, FRM_Loss, True, False, True)

			'Restore data after loading opposite controls
			TXT_Loss.Text = SAV_Loss

			'Control point field visible - enable boxes
			EnableControlsInContainer(Me, FRM_OpenPct, True, False, True)

			CHK_AlwaysControl.CheckState = SAV_AlwaysControl

			'Turn on & off to run click event
			CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Unchecked
			' Going from Unchecked to Checked makes the change handler run even if the box was
			' already checked. The box always ends up checked.
			CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Checked


			FRM_FailureInlet.Text = "Action If Upstream Pressure Insufficient"
			FRM_FailureOutlet.Text = "Action If Downstream Pressure Excessive"

			'Set up rate of change table
			SetUpRateLimitsGrid()
			SetRateGridEditColors()

			'Reset values only if selecting option from different one
			If LoadFlag = False Then
				TXT_Control.Text = ""
				If SAV_IsSetpoint = 1 Then
					' The value is restored only if the saved units are found in the new list. For
					' example, 50 with "psi" under PRV, then switching to PSV, gives "psi"
					' selected and the text ToSTR(50). If the units are not found, the box stays
					' empty.
					If Change_ComboBox_ListIndex(CMB_ControlUnits, SAV_Units, False, False, False) = True Then TXT_Control.Text = ToSTR(SAV_Value)
				End If
			End If

			With TXT_Control

				If (.Enabled = True) And (.Visible = True) Then 'Do not move focus to invisible box
					.Focus()

					If (Not String.IsNullOrEmpty(.Text)) Then
						'Select text in text box for easier editing
						.SelectionStart = 0
						.SelectionLength = .Text.Length
					End If
				End If
			End With

			'If highlighting on, toggle twice to force redraw with new dash
			If HighlightOn <> 0 Then
				Call ToggleHighlightTwice()
			End If


			SetConnectedPipeLabels()

			LoadOverrideFunctions()

			'Load transient grid headers based on units selected
			LoadTransientGridHeaders()

		End If

	End Sub

	Private Sub OPT_ValveType_PSV_CheckedChanged(sender As Object, e As EventArgs)
		If EXE_Mode = True Then On Error Resume Next

		'Select one of the three mode fields based on value

		If OPT_ValveType_PSV.Checked = True Then

			'Fix already stored value for control point if changing from another type
			If LoadFlag = False Then

				'Check value of control point
				Call ChkCustomVal(CMB_CustomList)

			End If

			'Set default check too when PCV or GPV selected.
			CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Unchecked

			'Save current input data
			Dim SAV_Loss As String = TXT_Loss.Text.Trim
			Dim SAV_AlwaysControl As Integer = CHK_AlwaysControl.CheckState
			Dim SAV_IsSetpoint As Integer

			'Test for setpoint controlled or other
			If LBL_Control.Text = "Pressure &Setpoint:" Then SAV_IsSetpoint = 1 Else SAV_IsSetpoint = -1

			Dim SAV_Value As Single
			Dim SAV_Units As String

			If String.IsNullOrEmpty(TXT_Control.Text) = False Then
				SAV_Value = CSingle(TXT_Control.Text, False, False)
				SAV_Units = CMB_ControlUnits.Text
			Else
				SAV_Value = 0.0#
				SAV_Units = "None"
			End If

			If GetOption(FRM_Stag, -1) < 0 Then OPT_Stagnation_Static.Checked = True

			'Load unit list
			Load_Pressure_Units(CMB_ControlUnits)

			'Reset frames, default labels back to original
			ArrangeSetpointFrame()

			'Replace label with right one, allow access to box
			LBL_Control.Text = "Pressure &Setpoint:"

			'Enable stagnation options frame
			EnableControlsInContainer(Me, FRM_Stag, True, False, True)

			'Disable default action setting and frame boxes
			EnableControlsInContainer(Me, FRM_Action, True, False, True)

			'Reenable loss parameter options frame
			EnableControlsInContainer(Me, FRM_Loss, True, False, True)

			'Restore data after loading opposite controls
			TXT_Loss.Text = SAV_Loss

			'Control point field visible - enable boxes
			EnableControlsInContainer(Me, FRM_OpenPct, True, False, True)

			CHK_AlwaysControl.CheckState = SAV_AlwaysControl

			'Turn on & off to run click event
			CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Unchecked
			CHK_DefaultFailure.CheckState = System.Windows.Forms.CheckState.Checked

			FRM_FailureInlet.Text = "Action If Upstream Pressure Insufficient"
			FRM_FailureOutlet.Text = "Action If Downstream Pressure Excessive"

			'Set up rate of change table
			SetUpRateLimitsGrid()
			SetRateGridEditColors()

			'Reset value only if selecting option from different one
			If LoadFlag = False Then
				' The value is cleared first, so it stays empty unless the saved units are found
				' in the reloaded list.
				TXT_Control.Text = ""

				If SAV_IsSetpoint = 1 Then
					If Change_ComboBox_ListIndex(CMB_ControlUnits, SAV_Units, False, False, False) = True Then TXT_Control.Text = ToSTR(SAV_Value)
				End If
			End If

			With TXT_Control

				If (.Enabled = True) And (.Visible = True) Then 'Do not move focus to invisible box
					.Focus()

					If (Not String.IsNullOrEmpty(.Text)) Then
						'Select text in text box for easier editing
						.SelectionStart = 0
						.SelectionLength = .Text.Length
					End If
				End If
			End With

			'If highlighting on, toggle twice to force redraw with new dash
			If HighlightOn <> 0 Then
				Call ToggleHighlightTwice()
			End If


			SetConnectedPipeLabels()

			LoadOverrideFunctions()

			'Load transient grid headers based on units selected
			LoadTransientGridHeaders()

		End If

	End Sub

	Private Sub GRD_PctOpen_AfterEdit(sender As Object, e As RowColEventArgs) Handles GRD_PctOpen.AfterEdit

		' The edit is over, so the focus cell used by the flow warning function is reset.
		RowOnFocus = 0
		ColOnFocus = 0

	End Sub

	Private Sub GRD_PctOpen_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles GRD_PctOpen.BeforeEdit

		' Column 0 is never edited. The focus row and column are cleared so the flow warning
		' function does not use a stale cell.
		If e.Col < 1 Then
			'Used by flow warning function to know row and column for current edit control
			ColOnFocus = 0
			RowOnFocus = 0
			e.Cancel = True
		End If

	End Sub

	Private Sub GRD_PctOpen_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_PctOpen.KeyDownEdit

		'Fixes keypress problem but introduces paste all problem
		If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

			'Fire validate edit by leaving grid
			BTN_EditLossGrid.Focus()

			SpecWindowPasteMultipliers(GRD_PctOpen, False)

		End If

		'Move edit cursor using arrow keys
		With GRD_PctOpen
			If e.KeyCode = Keys.Right Then

				' Right arrow moves one column until the last column. On the last column it
				' commits the edit and stays on the cell.
				If e.Col < .Cols - 1 Then
					.[Select](e.Row, .Col + 1)
				Else
					'Jump select to new cell (do not move) and finish currently editing cell (forces out results kept in text box)
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Left Then

				' Left arrow stops at column 1, because column 0 is not editable.
				If e.Col > 1 Then
					.[Select](e.Row, .Col - 1)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Enter Then

				' Enter moves down within the same column. On the last row it commits the edit in
				' place.
				If e.Row < .Rows - 1 Then
					.[Select](e.Row + 1, .Col)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			End If

		End With

	End Sub

	Private Sub GRD_PctOpen_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

		Dim PrevChange As Boolean
		Dim temp_msg As String

		With GRD_PctOpen

			' An empty entry is accepted with no checks, which clears the cell.
			If Not String.IsNullOrEmpty(.EditText) Then

				'Make sure valid entry made
				Dim tmpSingle As Single

				' Single.TryParse uses the current culture, so the decimal separator follows the
				' system settings.
				If Single.TryParse(.EditText, tmpSingle) = False Then

					temp_msg = "Only real numbers are allowed."
					temp_msg = temp_msg & " Please enter a new value."
					ShowMessage(temp_msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

					e.Cancel = True
					Exit Sub

				End If

				' PrevChange is reset before each check. A True result after the check rejects the
				' entry.
				PrevChange = False

				' The entry is staged in TXT_Check because CheckParameterMagnitude works on a text
				' box.
				TXT_Check.Text = .EditText

				' Each column passes its own label and numeric arguments to
				' CheckParameterMagnitude. Columns past 4 get only the number check.
				Select Case e.Col

					Case 1
						CheckParameterMagnitude(TXT_Check, "Open Percentage", 0.0#, 0, 100.0#, 0, PrevChange, False, True, "")


					Case 2
						CheckParameterMagnitude(TXT_Check, "Cv", 0.0#, 0, 0.0#, 2, PrevChange, False, True, "")


					Case 3
						CheckParameterMagnitude(TXT_Check, "Flow Area", 0.0#, 0, 0.0#, 2, PrevChange, False, True, "")


					Case 4
						CheckParameterMagnitude(TXT_Check, "Xt", 0.0#, 1, 1.0#, 0, PrevChange, False, True, "")


				End Select

				If PrevChange = True Then

					e.Cancel = True
					Exit Sub

				End If

			End If

			' Cancel is cleared explicitly, so a value that passes every check is always accepted.
			e.Cancel = False

		End With

	End Sub

	Private Sub GRD_ControlTransientData_FirstTransient_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_ControlTransientData_FirstTransient.BeforeEdit

		If e.Col < 1 Then
			e.Cancel = True

		ElseIf OPT_TransientParameter_SetPoint.Checked = True Then

			' With the setpoint parameter, rows from 2 down are always editable. Rows above 2 are
			' locked only when the transient starts by time.
			If e.Row >= 2 Then



			Else
				If OPT_StartTransient_Time.Checked = True Then e.Cancel = True

			End If

		End If

	End Sub

	Private Sub GRD_ControlTransientData_FirstTransient_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_ControlTransientData_FirstTransient.KeyDownEdit

		'Fixes keypress problem but introduces paste all problem
		If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

			'Fire validate edit by leaving grid
			BTN_EditControlTransGrid_FirstTransient.Focus()

			SpecWindowPasteMultipliers(GRD_ControlTransientData_FirstTransient, False)

		End If

		'Move edit cursor using arrow keys
		With GRD_ControlTransientData_FirstTransient
			If e.KeyCode = Keys.Right Then

				If e.Col < .Cols - 1 Then
					.[Select](e.Row, .Col + 1)
				Else
					'Jump select to new cell (do not move) and finish currently editing cell (forces out results kept in text box)
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Left Then

				If e.Col > 1 Then
					.[Select](e.Row, .Col - 1)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Enter Then

				If e.Row < .Rows - 1 Then
					.[Select](e.Row + 1, .Col)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			End If

		End With

	End Sub

	Private Sub GRD_ControlTransientData_SecondTransient_BeforeEdit(sender As Object, e As RowColEventArgs) Handles GRD_ControlTransientData_SecondTransient.BeforeEdit

		' In this grid only column 0 is locked.
		If e.Col < 1 Then
			e.Cancel = True
		Else
			'Everything may be editable in control transient window
		End If

	End Sub

	Private Sub GRD_ControlTransientData_SecondTransient_KeyDownEdit(sender As Object, e As KeyEditEventArgs) Handles GRD_ControlTransientData_SecondTransient.KeyDownEdit

		'Fixes keypress problem but introduces paste all problem
		If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

			'Fire validate edit by leaving grid
			BTN_EditControlTransGrid_SecondTransient.Focus()

			SpecWindowPasteMultipliers(GRD_ControlTransientData_SecondTransient, False)

		End If

		'Move edit cursor using arrow keys
		With GRD_ControlTransientData_SecondTransient
			If e.KeyCode = Keys.Right Then

				If e.Col < .Cols - 1 Then
					.[Select](e.Row, .Col + 1)
				Else
					'Jump select to new cell (do not move) and finish currently editing cell (forces out results kept in text box)
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Left Then

				If e.Col > 1 Then
					.[Select](e.Row, .Col - 1)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Enter Then

				If e.Row < .Rows - 1 Then
					.[Select](e.Row + 1, .Col)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			End If

		End With

	End Sub

	Private Sub GRD_FailureTransientData_ClosingTransient_BeforeEdit1(sender As Object, e As RowColEventArgs)

		If e.Col < 1 Then
			e.Cancel = True
		Else
			'Everything may be editable in control transient window
		End If

	End Sub

	Private Sub GRD_FailureTransientData_ClosingTransient_KeyDownEdit(sender As Object, e As KeyEditEventArgs)

		'Fixes keypress problem but introduces paste all problem
		If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

			'Fire validate edit by leaving grid
			BTN_EditFailureTransGrid_ClosingTransient.Focus()

			SpecWindowPasteMultipliers(GRD_FailureTransientData_ClosingTransient, False)

		End If

		'Move edit cursor using arrow keys
		With GRD_FailureTransientData_ClosingTransient

			If e.KeyCode = Keys.Right Then

				If e.Col < .Cols - 1 Then
					.[Select](e.Row, .Col + 1)
				Else
					'Jump select to new cell (do not move) and finish currently editing cell (forces out results kept in text box)
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Left Then

				If e.Col > 1 Then
					.[Select](e.Row, .Col - 1)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Enter Then

				If e.Row < .Rows - 1 Then
					.[Select](e.Row + 1, .Col)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			End If

		End With

	End Sub

	Private Sub GRD_FailureTransientData_OpeningTransient_BeforeEdit(sender As Object, e As RowColEventArgs)

		If e.Col < 1 Then
			e.Cancel = True
		Else
			'Everything may be editable in control transient window
		End If

	End Sub

	Private Sub GRD_FailureTransientData_OpeningTransient_KeyDownEdit(sender As Object, e As KeyEditEventArgs)

		'Fixes keypress problem but introduces paste all problem
		If e.Modifiers = Keys.Control And e.KeyCode = Keys.V Then

			'Fire validate edit by leaving grid
			BTN_EditFailureTransGrid_OpeningTransient.Focus()

			SpecWindowPasteMultipliers(GRD_FailureTransientData_OpeningTransient, False)

		End If

		'Move edit cursor using arrow keys
		With GRD_FailureTransientData_OpeningTransient

			If e.KeyCode = Keys.Right Then

				If e.Col < .Cols - 1 Then
					.[Select](e.Row, .Col + 1)
				Else
					'Jump select to new cell (do not move) and finish currently editing cell (forces out results kept in text box)
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Left Then

				If e.Col > 1 Then
					.[Select](e.Row, .Col - 1)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			ElseIf e.KeyCode = Keys.Enter Then

				If e.Row < .Rows - 1 Then
					.[Select](e.Row + 1, .Col)
				Else
					.[Select](e.Row, e.Col)
					.FinishEditing()
				End If

			End If

		End With

	End Sub

	Private Sub GRD_ControlTransientData_FirstTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

		Dim PrevChange As Boolean
		Dim temp_msg As String

		With GRD_ControlTransientData_FirstTransient

			If Not String.IsNullOrEmpty(.EditText) Then

				'Make sure valid entry made
				Dim tmpSingle As Single

				' Transient entries get only a number check, with no range check.
				If Single.TryParse(.EditText, tmpSingle) = False Then

					temp_msg = "Only real numbers are allowed."
					temp_msg = temp_msg & " Please enter a new value."
					ShowMessage(temp_msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

					e.Cancel = True
					Exit Sub

				End If

			End If

			e.Cancel = False

		End With

	End Sub

	Private Sub GRD_ControlTransientData_SecondTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

		Dim PrevChange As Boolean
		Dim temp_msg As String

		With GRD_ControlTransientData_SecondTransient

			If Not String.IsNullOrEmpty(.EditText) Then

				'Make sure valid entry made
				Dim tmpSingle As Single

				If Single.TryParse(.EditText, tmpSingle) = False Then

					temp_msg = "Only real numbers are allowed."
					temp_msg = temp_msg & " Please enter a new value."
					ShowMessage(temp_msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

					e.Cancel = True
					Exit Sub

				End If

			End If

			e.Cancel = False

		End With

	End Sub

	Private Sub GRD_FailureTransientData_ClosingTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

		Dim PrevChange As Boolean
		Dim temp_msg As String

		With GRD_FailureTransientData_ClosingTransient

			If Not String.IsNullOrEmpty(.EditText) Then

				'Make sure valid entry made
				Dim tmpSingle As Single

				If Single.TryParse(.EditText, tmpSingle) = False Then

					temp_msg = "Only real numbers are allowed."
					temp_msg = temp_msg & " Please enter a new value."
					ShowMessage(temp_msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

					e.Cancel = True
					Exit Sub

				End If

			End If

			e.Cancel = False

		End With

	End Sub

	Private Sub GRD_FailureTransientData_OpeningTransient_ValidateEdit(sender As Object, e As ValidateEditEventArgs)

		Dim PrevChange As Boolean
		Dim temp_msg As String

		With GRD_FailureTransientData_OpeningTransient

			If Not String.IsNullOrEmpty(.EditText) Then

				'Make sure valid entry made
				Dim tmpSingle As Single

				If Single.TryParse(.EditText, tmpSingle) = False Then

					temp_msg = "Only real numbers are allowed."
					temp_msg = temp_msg & " Please enter a new value."
					ShowMessage(temp_msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)

					e.Cancel = True
					Exit Sub

				End If

			End If

			e.Cancel = False

		End With

	End Sub

End Class
