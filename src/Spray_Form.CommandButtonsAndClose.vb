' Handles the command buttons, closing, data copying and keyboard shortcuts of the spray junction
' specification window. OK and Jump both go through UnloadJctData, which validates the entries
' with DataOnCloseOK, moves the control values into the working object FormJctObj with
' Transfer_Spray_Data, and then copies that object into JctObj(CurrentJctIndex). State is shared
' through fields: LoadFlag stops change handlers from running during programmatic loads.
' JumpToJctIndex and JumpToPipeIndex carry a preset target from F5 or a pipe grid double-click
' into BTN_Jump_Click. JctObj(0) serves as a scratch slot for the "same as" copy dialog.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DevExpress.Utils
Imports System.Runtime.InteropServices
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports Northwoods.Go
Imports EGIS.ShapeFileLib

Partial Friend Class Spray_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iCommonJunctionTransientform
	Implements iFillingDraining

	Private Sub TXT_Notes_Leave(eventSender As Object, eventArgs As EventArgs) Handles TXT_Notes.Leave
		CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub

	''' <summary>
	''' Opens the curve-fit dialog seeded with this form's junction data. Any result other than OK
	''' leaves the form data unchanged. On OK the fitted data is pulled back, the loss controls get
	''' arrangement 1, the curve is redrawn and the graph tab is shown.
	''' </summary>
	Private Sub BTN_Constants_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Constants.Click

		If EXE_Mode Then On Error Resume Next
		Dim CurveFitForm As CurveFit_Form
		Dim Response As System.Windows.Forms.DialogResult

		' Skipped while LoadFlag is set, so the custom-list check does not run during a
		' programmatic load.
		If Not LoadFlag Then ChkCustomVal(CMB_CustomList)

		ButtonFlash(False)
		CurveFitForm = New CurveFit_Form
		With CurveFitForm
			.ShowJctData(Me, False)
			Response = .ShowDialog(Me)
		End With

		Me.BringToFront()

		If Response <> System.Windows.Forms.DialogResult.OK Then
			With TempRawDataObj
				' The temporary raw data object is dropped only when both its index and its point
				' count are zero. This keeps an empty set from being handed to CheckRawData later
				' in DataOnCloseOK.
				If .TempObjIndex = 0 And .NumDataPoints = 0 Then TempRawDataObj = Nothing
			End With

			' The dialog is disposed on both the cancel path and the OK path.
			DisposeControls(CurveFitForm)
			Exit Sub
		End If

		With CurveFitForm
			.XferJctDataFromForm(Me)
		End With

		LossControlArrangement(Me, 1)

		DisplaySpecWinCurveData(Me, FormJctObj, 0)

		TAB_Curve.SelectedTab = TAB_Curve_Graph

		DisposeControls(CurveFitForm)

	End Sub

	Private Sub BTN_Help_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Help.Click
		HelpLinks(HelpEnum.Spray_Discharge_Specifications_Window).OpenHelpFile()
	End Sub

	''' <summary>
	''' Commits the current junction through UnloadJctData before moving anywhere. If a jump target
	''' was preset by F5 or a pipe grid double-click, it is copied into the find dialog, which is
	''' then never shown. A junction of the same type is reloaded in this same form. A junction of
	''' another type, or a pipe, closes this form with OK and leaves the target in
	''' JumpToJctIndex/JumpToPipeIndex and FORMInput.
	''' </summary>
	Private Sub BTN_Jump_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_Jump.Click
		Dim oldj As Integer
		Dim FindJctForm As FindWkspcObjects_Form

		FindJctForm = New FindWkspcObjects_Form

		If EXE_Mode Then On Error Resume Next

		' Failed validation clears both targets so a stale preset is not reused by a later jump.
		If UnloadJctData() = False Then
			JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If

		oldj = CurrentJctIndex

		If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
			Call FindJctForm.ShowJump(Me)
			Call FindJctForm.ShowDialog(Me)
		Else
			If JumpToPipeIndex > 0 Then
				FindJctForm.JumpToPipeIndex = JumpToPipeIndex
				FindJctForm.JumpToJctIndex = 0
			ElseIf JumpToJctIndex > 0 Then
				FindJctForm.JumpToPipeIndex = 0
				FindJctForm.JumpToJctIndex = JumpToJctIndex
			End If
		End If

		' In the preset case the dialog was never shown, so only the index comparison can end the
		' jump here. For example, with oldj = 5, choosing junction 5 stops here. The edits were
		' already committed by UnloadJctData above.
		If FindJctForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or FindJctForm.JumpToJctIndex = oldj Then
			Me.BTN_Cancel.Enabled = False
			JumpToPipeIndex = 0
			JumpToJctIndex = 0
			FindJctForm.Dispose()
			Exit Sub
		End If

		If FindJctForm.JumpToJctIndex > 0 Then
			' For example, jumping from spray junction 5 to spray junction 9 keeps this window
			' open. SetFormObj and New_JctLoad then reload it with junction 9, and temporary raw
			' data from junction 5 is discarded first.
			If JctObj(FindJctForm.JumpToJctIndex).JctType = JctObj(oldj).JctType Then
				Call SetFormObj()

				TempRawDataObj = Nothing

				CurrentJctIndex = FindJctForm.JumpToJctIndex

				FORMInput.JumpToJctIndex = CurrentJctIndex

				Call SelectObjectGraphics(CurrentJctIndex, False)
				Call New_JctLoad()

				JumpToPipeIndex = 0
				JumpToJctIndex = 0
			Else
				JumpToJctIndex = FindJctForm.JumpToJctIndex
				JumpToPipeIndex = FindJctForm.JumpToPipeIndex

				FORMInput.JumpToJctIndex = JumpToJctIndex

				Call SelectObjectGraphics(JumpToJctIndex, False)

				DialogResult = System.Windows.Forms.DialogResult.OK
				Call Me.Close()

			End If
		Else
			JumpToJctIndex = FindJctForm.JumpToJctIndex
			JumpToPipeIndex = FindJctForm.JumpToPipeIndex

			FORMInput.JumpToPipeIndex = JumpToPipeIndex

			' The pipe index is passed negated, e.g. pipe 3 as -3, whereas junction selections
			' pass a positive index.
			Call SelectObjectGraphics(-JumpToPipeIndex, False)

			DialogResult = System.Windows.Forms.DialogResult.OK
			Call Me.Close()

		End If

		FindJctForm.Dispose()
	End Sub

	Private Sub BTN_ChangeIcon_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_ChangeIcon.Click
		Call ChangeJctIcon(IMG_Icon, FormJctObj)
	End Sub

	''' <summary>
	''' The form closes only when UnloadJctData returns True; otherwise it stays open with the
	''' user's edits intact.
	''' </summary>
	Private Sub BTN_OK_Click(eventSender As Object, eventArgs As EventArgs) Handles BTN_OK.Click

		If EXE_Mode Then On Error Resume Next
		If UnloadJctData() = False Then Exit Sub

		DialogResult = System.Windows.Forms.DialogResult.OK
		Call Me.Close()

	End Sub

	''' <summary>
	''' Returns True only by reaching the last line; every early Exit Function leaves the default
	''' False, which keeps the window open. The comparisons against the stored junction must come
	''' before CopyMeFrom overwrites it.
	''' </summary>
	Private Function UnloadJctData() As Boolean

		Dim RawDataFileNameOriginal As String
		' Sized by the scenario's parent junction count and filled by UpdateScenarioJct below.
		Dim OutputExists(ScenarioMgr.NumParentJcts) As Boolean
		Dim ErrorMessage As String
		Dim AllowFormClose As Boolean
		Dim Response As System.Windows.Forms.DialogResult

		AllowFormClose = True

		If EXE_Mode Then On Error Resume Next

		If DataOnCloseOK() = 0 Then
			Exit Function
		End If

		If FormUsage = specwinUsageEnum.specwinUsageNormal Then

			' The junction number was edited on an existing junction, so UserCancelCheck asks
			' first. Cancelling restores the saved state and aborts. Otherwise output must be
			' erased, and AllowFormClose = False skips the later save-state check because the
			' state is already decided here.
			If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number AndAlso cCurrentJctIndex > 0 Then

				AllowFormClose = False

				SuppressClearOutput = False
				If UserCancelCheck(False, False) Then
					SuppressClearOutput = True
					ModelSavedStateAfterClose = ModelSavedFlag
					Exit Function
				End If

				ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
			End If
		End If

		Call Transfer_Spray_Data(True)

		If FormUsage = specwinUsageEnum.specwinUsageNormal Then
			' If steady and transient data disagree, answering Yes returns False to keep the form
			' open, and No continues the close.
			If FormJctObj.JSpray.SteadyTransientConsistent(FormJctObj, ErrorMessage, False) = False Then
				Response = ShowMessage(ErrorMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
				If Response = System.Windows.Forms.DialogResult.Yes Then
					Exit Function
				End If
			End If
		End If

		If FormUsage = specwinUsageEnum.specwinUsageNormal And AllowFormClose Then
			ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
			' -999 from the save-state check aborts the close and restores the previous saved
			' state.
			If ModelSavedStateAfterClose = -999 Then
				ModelSavedStateAfterClose = ModelSavedFlag
				Exit Function
			End If
		End If

		' The number change is recorded as its own undo set.
		If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
			UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
			UndoRedoManager.FinalizeUndoSet(False)
		End If

		With JctObj(CurrentJctIndex)
			RawDataFileNameOriginal = .RawDataFileName

			' The old file's reference is removed only when the form now names a different file
			' and the old name is not empty.
			If .RawDataFileName <> FormJctObj.RawDataFileName And EmptyString(.RawDataFileName) = False Then

				RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)

			End If

			' Compared before CopyMeFrom, because after the copy the two values would always
			' match.
			If (FormJctObj.JSpray(0).YDataVaries(1) <> .JSpray(0).YDataVaries(1)) Then
				GraphicsChange = True
			End If

			.CopyMeFrom(FormJctObj, 2)
		End With

		'see if image size changed and it is selected
		If (FormJctObj.ImageSize <> JctObj(CurrentJctIndex).ImageSize) And JctObj(CurrentJctIndex).Selected Then GraphicsChange = True

		If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
			Call DoFinalJctSpecXfer(Me, CurrentJctIndex)
		End If

		With JctObj(CurrentJctIndex)
			' When ElevationSpecified is 2, this junction's elevation and units are remembered as
			' the last elevation.
			If ParameterData.ElevationSpecified = 2 Then
				ParameterData.LastElevation = .Elevation
				ParameterData.LastElevationUnits = .ElevationUnits
			End If
		End With

		' Clearing an existing raw data file (now empty, previously named) forces mode 4, so the
		' scenario and reference update below runs just as it does for mode 1 from CheckRawData.
		If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And EmptyString(RawDataFileNameOriginal) = False Then
			TempRawDataOverwrite = 4
		End If

		If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then
			ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, OutputExists, False)
			With JctObj(CurrentJctIndex)
				RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, RawDataFileNameOriginal, .RawDataFileName)
			End With
		End If

		UnloadJctData = True

	End Function

	''' <summary>
	''' "What is this?" opens help and reloads the list with LoadFlag set so this handler ignores
	''' the reload. "(None)" or no selection does nothing. Any other entry is looked up in the
	''' custom library, and an index of 0 or less shows a message.
	''' </summary>
	Private Sub CMB_CustomList_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_CustomList.SelectedIndexChanged
		Dim i As Integer

		Try
			If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
				HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
				LoadFlag = True
				Call LoadCustomData(CMB_CustomList, 16)
				LoadFlag = False
				Exit Sub
			ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
				Exit Sub
			End If

			If LoadFlag = True Then Exit Sub

			LoadFlag = True

			i = GetCustomCompIndex(CMB_CustomList.Text)
			If i <= 0 Then
				Call ShowMessage("Could not find specified custom junction type in user library.", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, CType(-1, HelpEnum), MessageBoxDefaultButton.Button1, Nothing, 0)
				LoadFlag = False
				Exit Sub
			End If

			Call LoadDataFromCustomObj(i)

		Catch ex As Exception
			Call ShowMessage(ex, Me, "")

		End Try
	End Sub

	Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
		'this sub gets called outside of the custom junction form...  therefore do not set loadflag to false

		Try
			Call LoadDataFromCustomObj(CustomIndex)
		Catch ex As Exception
			Call ShowMessage(ex, Me, "")

		End Try
	End Sub

	''' <summary>
	''' Swallows every keystroke so the selection can change only by picking from the list.
	''' </summary>
	Private Sub CMB_SameAs_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CMB_SameAs.KeyPress

		e.Handled = True

	End Sub

	''' <summary>
	''' Entry 0 "Parent Junction Data" copies parent data with tag 0. Other entries resolve to a
	''' junction index and number, and choosing the current junction is ignored.
	''' </summary>
	Private Sub CMB_SameAs_SelectedIndexChanged(eventSender As Object, eventArgs As EventArgs) Handles CMB_SameAs.SelectedIndexChanged

		Try

			If LoadFlag Then Exit Sub

			Dim OtherIndex As Integer
			Dim OtherTag As Integer

			Dim cmbText As String = CMB_SameAs.Text

			If String.IsNullOrEmpty(cmbText) Then Exit Sub

			If cmbText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
				OtherIndex = CMB_SameAs.RENVEVIAListSelectedValue()
				CopyOtherJct(OtherIndex, 0, True)
			Else
				OtherIndex = CMB_SameAs.RENVEVIAListSelectedValue()
				OtherTag = JctObj(OtherIndex).Number
				If OtherIndex = CurrentJctIndex Then Exit Sub
				CopyOtherJct(OtherIndex, OtherTag, False)
			End If

			' Resetting to -1 lets the same entry be picked again. The change event this raises
			' exits at the empty-text check.
			CMB_SameAs.SelectedIndex = -1

			If HighlightOn Then
				Call ToggleHighlightTwice()
			End If

		Catch ex As Exception
			Call ShowMessage(ex, Me, "")

		End Try

	End Sub

	''' <summary>
	''' Uses JctObj(0) as a scratch junction. The current form state goes in, the copy dialog edits
	''' it, and the result is copied back into FormJctObj with mode 5. Controls are then reloaded
	''' under LoadFlag so their change handlers stay quiet.
	''' </summary>
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)

		Try

			' Index 0 means no source, and parent data can only be copied onto an existing
			' junction.
			If OtherJctIndex = 0 Then
				Exit Sub
			ElseIf CopyParentData And CurrentJctIndex = 0 Then
				Exit Sub
			End If

			Dim CopyFromPipeJctForm As CopyDataFromPipeJct_Form

			' The slot is rebuilt fresh when an existing junction is being edited or when it is
			' empty. With CurrentJctIndex = 0 an existing slot 0 is kept, and it is not cleared on
			' exit either.
			If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
				JctObj(0) = Nothing
				JctObj(0) = New JunctionCommon

				JctObj(0).InitializeJctType(16)

			End If

			Call Transfer_Spray_Data(False)

			JctObj(0).CopyMeFrom(FormJctObj, 1)

			CopyFromPipeJctForm = New CopyDataFromPipeJct_Form

			With CopyFromPipeJctForm

				.OtherObjTag = OtherJctTag
				.OtherObjIndex = OtherJctIndex

				If CopyParentData Then
					.OtherJctType = FormJctObj.JctType
					.ShowJctSameAsParent(Me)
				Else
					.ShowJctSameAs(Me)
				End If

				If .Cancelled Then
					If CurrentJctIndex > 0 Then JctObj(0) = Nothing
					CopyFromPipeJctForm = Nothing
					Exit Sub
				End If

			End With

			CopyFromPipeJctForm = Nothing

			FormJctObj.CopyMeFrom(JctObj(0), 5)

			LoadFlag = True
			Call Load_SprayData()
			LoadFlag = False

			If CurrentJctIndex > 0 Then JctObj(0) = Nothing

			If HighlightOn Then
				Call ToggleHighlightTwice()
			End If

		Catch ex As Exception
			Call ShowMessage(ex, Me, "")

		End Try

	End Sub

	''' <summary>
	''' Hides the curve tab and constants button and shows and enables the loss, flow area and
	''' sparger hole inputs and the geometry frame.
	''' </summary>
	Private Sub ConstantLossControlArrangement()

		Me.BTN_Constants.Enabled = False
		Me.TAB_Curve.Visible = False
		Me.BTN_Constants.Visible = False

		Me.LBL_Loss.Visible = True
		Me.LBL_FlowArea.Visible = True
		Me.TXT_Loss.Visible = True
		Me.TXT_FlowArea.Visible = True
		Me.CMB_FlowAreaUnits.Visible = True
		Me.TXT_SpargerHoles.Visible = True
		Me.LBL_Sparger.Visible = True

		Me.LBL_Loss.Enabled = True
		Me.LBL_FlowArea.Enabled = True
		Me.TXT_Loss.Enabled = True
		Me.TXT_FlowArea.Enabled = True
		Me.CMB_FlowAreaUnits.Enabled = True
		Me.TXT_SpargerHoles.Enabled = True
		Me.LBL_Sparger.Enabled = True

		Me.FRM_Geometry.Visible = True

	End Sub

	''' <summary>
	''' Returns -1 when every check passes and 0 otherwise. Each check only sets ErrorFound, so all
	''' of them run and report even after an earlier one fails.
	''' </summary>
	Private Function DataOnCloseOK() As Integer

		If EXE_Mode Then On Error Resume Next

		Dim ErrorFound As Boolean

		'look for errors in specification entries
		DataOnCloseOK = -1
		CloseFormFlag = True
		ErrorFound = False

		Call LoadTransientFirstRow()

		If CurrentJctIndex > 0 Then
			' A blank junction number is refilled from the stored number rather than flagged as an
			' error.
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				Call ChkJctNum(Me, ErrorFound)
			End If
		End If
		' Cd is checked only when the Cd spray option is selected, while flow area is always
		' checked.
		If Me.OPT_Loss_CdSpray.Checked Then Call CheckParameterMagnitude(TXT_Loss, "Cd", 0, 1, 1, 0, ErrorFound, False, True, "")
		Call CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0, 1, 0, 2, ErrorFound, False, True, "")
		Call CheckSpecWinPressure(TXT_BackPressure, CMB_BackPressureUnits, "exit pressure", ErrorFound, True)
		If IsHeatTransferModeled() Then Call CheckSpecWinTemperature(TXT_BackTemperature, CMB_BackTemperatureUnits, ErrorFound, True, "")
		Call CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ErrorFound, True)
		Call CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ErrorFound, True, "")
		Call CheckParameterMagnitude(TXT_SpargerHoles, "Number of Holes", 0, 1, 0, 2, ErrorFound, False, True, "")
		Call CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, 1, 0, 2, ErrorFound, False, True, "")

		' Reset so a value from an earlier close attempt cannot reach UnloadJctData. A raw data
		' check result of -1 blocks the close through CloseFormFlag, for example turning an
		' otherwise clean -1 result into 0.
		TempRawDataOverwrite = 0
		If Not TempRawDataObj Is Nothing Then
			Call CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)
			If TempRawDataOverwrite = -1 Then
				TempRawDataOverwrite = 0
				CloseFormFlag = False
			End If
		End If

		Call CheckGRD_Constants(ErrorFound, GRD_Constants)
		Call CheckGRD_PipeData(ErrorFound)
		Call CheckGRDS_Transient(ErrorFound)

		If CloseFormFlag = False Then ErrorFound = True

		If ErrorFound Then DataOnCloseOK = 0

	End Function

	''' <summary>
	''' A double-click on the form acts the same as pressing F2.
	''' </summary>
	Private Sub SprayForm_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles Me.DoubleClick
		Call SprayForm_KeyDown(Me, New KeyEventArgs(Keys.F2))
	End Sub

	Private Sub CHK_DefaultIconSize_CheckStateChanged(eventSender As Object, eventArgs As EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged

		' The enabled state of the label and combo is the negation of the check state passed
		' through ToSTR and CBoolean. Unchecking also resets the size to the workspace default,
		' and any error from that lookup is ignored.
		Me.LBL_IconSize.Enabled = Not CBoolean(ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
		CMB_IconSize.Enabled = Me.LBL_IconSize.Enabled

		If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Try
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As Exception

			End Try
		End If

	End Sub

	''' <summary>
	''' F2 toggles input highlighting, Ctrl+K is ignored, F5 jumps between junctions, and F1 opens
	''' help.
	''' </summary>
	Private Sub SprayForm_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		Dim FgColor, BgColor As System.Drawing.Color

		If KeyCode = System.Windows.Forms.Keys.F2 Then

			HighlightOn = Not HighlightOn

			' Calls the main menu option whenever the form's highlight state no longer matches the
			' stored preference.
			If HighlightOn <> ParameterData.Highlight Then
				Call FORMMDI.MNU_OptionsHighlight(True)
			End If

			If HighlightOn = True Then
				FgColor = GetHighlightColor()
				BgColor = FgColor

				' With no connected pipes, a marked label is shown.
				If FormJctObj.NumberOfPipes = 0 Then
					LBL_NeededPipes.Visible = True
					ShowControlUndefinedIcon(LBL_NeededPipes, ArrowDirection.Right, Nothing, "")
				End If

				If OPT_Loss_CdSpray.Checked Then
					TXT_Loss.BackColor = FgColor
					TXT_FlowArea.BackColor = FgColor
				ElseIf OPT_Loss_KFireSprinkler.Checked Then
					TXT_Loss.BackColor = FgColor
				End If
				If OPT_Geometry_Sparger.Checked And OPT_Loss_ResistanceCurve.Checked = False Then TXT_SpargerHoles.BackColor = FgColor

				If OPT_StartTransient_Single.Checked Or OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
					TXT_EventValue_FirstEvent.BackColor = FgColor
				End If

				If OPT_StartTransient_DualCyclic.Checked Or OPT_StartTransient_DualSequential.Checked Then
					TXT_EventValue_SecondEvent.BackColor = FgColor
				End If

			Else

				HighlightOn = 0
				FgColor = System.Drawing.SystemColors.Window
				BgColor = System.Drawing.SystemColors.Control
				LBL_NeededPipes.Visible = False
				TXT_Loss.BackColor = FgColor
				TXT_SpargerHoles.BackColor = FgColor
				TXT_FlowArea.BackColor = FgColor
				TXT_EventValue_FirstEvent.BackColor = FgColor
				TXT_EventValue_SecondEvent.BackColor = FgColor
			End If

			' These controls are colored in both states, with the highlight color when on and the
			' window color when off.
			TXT_Elevation.BackColor = FgColor
			LBL_NeededPipes.BackColor = BgColor
			TXT_BackPressure.BackColor = FgColor
			If IsHeatTransferModeled() Then TXT_BackTemperature.BackColor = FgColor
			EventOperatorUndefinedCheck()
			ValidateControlInputs()

		ElseIf eventArgs.Modifiers = Keys.Control And eventArgs.KeyCode = Keys.K Then
			Exit Sub

		ElseIf KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then

			' With no modifier the call is FindNextJct(CurrentJctIndex, False). Ctrl negates the
			' index, Shift makes the second argument True, and Ctrl+Shift does both.
			' BTN_Jump_Click then uses the preset target without showing the find dialog.
			Select Case eventArgs.Modifiers

				Case Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)

				Case Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)

				Case Keys.Control Or Keys.Shift
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)

				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)

			End Select

			BTN_Jump_Click(BTN_Jump, New System.EventArgs())

			KeyCode = 0

		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then

			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If

	End Sub

	''' <summary>
	''' Resets the cancel flag and jump targets and sets the raw data name to "None" before
	''' arranging and loading the junction. The two grids are sized last, after loading.
	''' </summary>
	Private Sub SetupFormBeforeLoad()

		Cancelled = False

		JumpToJctIndex = 0
		JumpToPipeIndex = 0

		If AFTListBoxesInitialized = False Then
			Me.ForeColor = System.Drawing.SystemColors.WindowText
		End If

		Call SetFormObj()
		RawDataFileName = "None"
		Call SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		Call ArrangeForm()

		Call New_JctLoad()
		SizeGridGeneric(Me.GRD_Constants, 10, 0, False, False)
		SizeGridGeneric(Me.GRD_PipeData, 10, 0, False, False)

	End Sub

	''' <summary>
	''' Acts only on an existing junction and only when the grid's horizontal position does not
	''' exceed the width of column 0. The row's data holds a pipe tag, which is converted to an
	''' index and used as a preset jump.
	''' </summary>
	Private Sub GRD_PipeData_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles GRD_PipeData.DoubleClick
		Dim PipeTag As Integer

		If CurrentJctIndex = 0 Then Exit Sub
		If GridLeftShow > GRD_PipeData.ColWidth(0) Then Exit Sub

		PipeTag = GRD_PipeData.RowData(GRD_PipeData.Row)

		If PipeTag = 0 Then Exit Sub

		JumpToPipeIndex = PipeIndexFromTag(PipeTag)
		BTN_Jump_Click(BTN_Jump, New System.EventArgs())

	End Sub

End Class
