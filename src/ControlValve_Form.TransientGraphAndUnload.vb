' Edits a control valve junction through a temporary copy. The copy, FormJctObj, is created fresh
' by SetFormObj, filled from a custom junction template by LoadDataFromCustomObj, and written into
' JctObj(CurrentJctIndex) only by UnloadJctData. UnloadJctData first checks junction number
' changes, steady/transient consistency and output clearing. UpdateTransGraph rebuilds one of four
' transient data slots from its grid and graphs it. The Optional tab gets an image whenever
' non-default optional data is present. Option Compare Text makes the string comparisons in this
' file case-insensitive.
Option Compare Text

#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic
Imports System.Numerics

#End Region 'Imports

Partial Friend Class ControlValve_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform


#Region "Class Variables"

	Public WithEvents CMB_IDUnits As UnitComboBox
	Public WithEvents CMB_NumRatePoints As RENVEVIAComboBox

#End Region 'Class Variables

#Region "Sub ControlValve_Form"

	''' <summary> Updates the graphical data for the specified Index.</summary>
	''' <param name="Index">The index.</param>
	Private Sub UpdateTransGraph(ByRef Index As Integer)
		Dim I As Integer
		Dim JctIndex As Integer
		JctIndex = Index

		' Index picks both the grid and the transient slot (JctIndex equals Index): 0 is the first
		' control transient, 1 the second, 2 failure closing and 3 failure opening. Any other
		' value does nothing.
		Select Case Index
			Case 0

				With GRD_ControlTransientData_FirstTransient
					' Clearing first makes the slot hold exactly the grid's current rows rather
					' than adding to earlier data. Row 0 is the header, and rows whose columns 1
					' and 2 are not both numeric are dropped silently.
					FormJctObj.JControlValve.ClearAllTransientData(JctIndex, False)

					For I = 1 To .Rows - 1
						If IsNumeric(.TextMatrix(I, 1)) Then
							If IsNumeric(.TextMatrix(I, 2)) Then
								FormJctObj.JControlValve.AddTransientData(JctIndex, CSingle(.TextMatrix(I, 1), False, False), CSingle(.TextMatrix(I, 2), False, False))
							End If
						End If
					Next
				End With

				With FormJctObj.JControlValve.TransientData(JctIndex)
					If .NumDataPoints > 0 Then
						' Header row 0 holds the unit labels for the X and Y columns. The graph
						' opens only if at least one row survived.
						.XUnits = GRD_ControlTransientData_FirstTransient.TextMatrix(0, 1)
						.YUnits(1) = GRD_ControlTransientData_FirstTransient.TextMatrix(0, 2)
						CommonControls.DisplayQuickGraphData(Me, FormJctObj.JControlValve.TransientData(JctIndex), "", "", "Junction J" & CommonStrings.ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
					End If
				End With

			Case 1

				With GRD_ControlTransientData_SecondTransient
					FormJctObj.JControlValve.ClearAllTransientData(JctIndex, False)

					For I = 1 To .Rows - 1
						If IsNumeric(.TextMatrix(I, 1)) Then
							If IsNumeric(.TextMatrix(I, 2)) Then
								FormJctObj.JControlValve.AddTransientData(JctIndex, CSingle(.TextMatrix(I, 1), False, False), CSingle(.TextMatrix(I, 2), False, False))
							End If
						End If
					Next
				End With

				With FormJctObj.JControlValve.TransientData(JctIndex)
					If .NumDataPoints > 0 Then
						.XUnits = GRD_ControlTransientData_SecondTransient.TextMatrix(0, 1)
						.YUnits(1) = GRD_ControlTransientData_SecondTransient.TextMatrix(0, 2)
						CommonControls.DisplayQuickGraphData(Me, FormJctObj.JControlValve.TransientData(JctIndex), "", "", "Junction J" & CommonStrings.ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
					End If
				End With

			Case 2

				With GRD_FailureTransientData_ClosingTransient
					FormJctObj.JControlValve.ClearAllTransientData(JctIndex, False)

					For I = 1 To .Rows - 1
						If IsNumeric(.TextMatrix(I, 1)) Then
							If IsNumeric(.TextMatrix(I, 2)) Then
								FormJctObj.JControlValve.AddTransientData(JctIndex, CSingle(.TextMatrix(I, 1), False, False), CSingle(.TextMatrix(I, 2), False, False))
							End If
						End If
					Next
				End With

				With FormJctObj.JControlValve.TransientData(JctIndex)
					If .NumDataPoints > 0 Then
						.XUnits = GRD_FailureTransientData_ClosingTransient.TextMatrix(0, 1)
						.YUnits(1) = GRD_FailureTransientData_ClosingTransient.TextMatrix(0, 2)
						CommonControls.DisplayQuickGraphData(Me, FormJctObj.JControlValve.TransientData(JctIndex), "", "", "Junction J" & CommonStrings.ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
					End If
				End With

			Case 3

				With GRD_FailureTransientData_OpeningTransient
					FormJctObj.JControlValve.ClearAllTransientData(JctIndex, False)

					For I = 1 To .Rows - 1
						If IsNumeric(.TextMatrix(I, 1)) Then
							If IsNumeric(.TextMatrix(I, 2)) Then
								FormJctObj.JControlValve.AddTransientData(JctIndex, CSingle(.TextMatrix(I, 1), False, False), CSingle(.TextMatrix(I, 2), False, False))
							End If
						End If
					Next
				End With

				With FormJctObj.JControlValve.TransientData(JctIndex)
					If .NumDataPoints > 0 Then
						.XUnits = GRD_FailureTransientData_OpeningTransient.TextMatrix(0, 1)
						.YUnits(1) = GRD_FailureTransientData_OpeningTransient.TextMatrix(0, 2)
						CommonControls.DisplayQuickGraphData(Me, FormJctObj.JControlValve.TransientData(JctIndex), "", "", "Junction J" & CommonStrings.ToSTR(FormJctObj.Number) & " Transient Data", 0, "", "", "", 1, -1, 100000, -1, -1, True)
					End If
				End With

		End Select
	End Sub

	Private Sub CheckOptionalDataOnTab()

		With TAB_Optional
			.Text = TAB_Optional.Text.Trim
			' The tab is flagged when any of these holds: the design factor text is not exactly
			' "1" (so "1.0" counts as non-default), the first percent-open row has a value, or any
			' special condition option is checked. Image index -1 removes the flag.
			If Not TXT_DesignFactorJct.Text = "1" Or Not String.IsNullOrEmpty(GRD_PctOpen.TextMatrix(1, 1)) Or OPT_SpecialCondition_Closed.Checked Or OPT_SpecialCondition_NoControl.Checked Or OPT_SpecialCondition_NeverControl.Checked Then
				.ImageIndex = 4
			Else
				.ImageIndex = -1
			End If
		End With

	End Sub

#End Region 'Sub ControlValve_Form

#Region "Property ControlValve_Form"
	Public Property FormUsage As GlobalDeclarations.specwinUsageEnum
		Get
			FormUsage = mvarFormUsage
		End Get
		Set(ByVal value As GlobalDeclarations.specwinUsageEnum)
			Dim I As Integer

			mvarFormUsage = value

			' The setter only hides the Status tab, so changing the usage back from global edit
			' leaves it hidden.
			If mvarFormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageGlobalEdit Then
				TAB_Status.TabVisible = False
			End If
		End Set
	End Property

#End Region 'Property ControlValve_Form

#Region "Sub ControlValve_Form"
	Private Sub SetFormObj()
		' A new temporary object is marked ThisIsATempObj and set up as a control valve, so edits
		' stay off the model until UnloadJctData copies them in.
		FormJctObj = Nothing
		FormJctObj = New JunctionCommon

		FormJctObj.ThisIsATempObj = True
		FormJctObj.InitializeJctType(JunctionEnum.jctControlValve)

	End Sub

	Private Sub SetupReadOnly()

		' In read-only mode the form can only be closed. The read-only label takes the hidden OK
		' button's place.
		BTN_OK.Visible = False
		BTN_Cancel.Text = "Close"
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


	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		If EXE_Mode Then On Error Resume Next

		' LoadFlag stays True for the whole load and is reset only after Load_ControlValveData has
		' filled the controls.
		LoadFlag = True

		' The template's data is set up before it is copied into the form object and unloaded only
		' after the optimization and transient transfers have used it.
		CustomJctObj(CustomIndex).SetUpCustomData(0, "")
		FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
		FormJctObj.CustomName = CustomJctObj(CustomIndex).CustomName

		TransferOptimizationData()
		TransferTransientData()
		CustomJctObj(CustomIndex).UnloadCustomData()

		Load_ControlValveData()

		LoadFlag = False

		If HighlightOn = -1 Then ToggleHighlightTwice()
	End Sub

	''' <summary>
	''' Returns True only after the form object has been copied into the model. Every early exit,
	''' including DataOnCloseOK returning 0, yields False and copies nothing.
	''' </summary>
	Private Function UnloadJctData() As Boolean
		Dim TitleStr As String
		Dim UnloadOK As Boolean

		UnloadOK = True

		If EXE_Mode Then On Error Resume Next
		If DataOnCloseOK() = 0 Then Exit Function

		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			' A number change only prompts when cCurrentJctIndex is above zero.
			If Not CInteger(cTXT_JctNumber.Text, False) = FormJctObj.Number Then
				If cCurrentJctIndex > 0 Then
					' We are changing the Junction number, need to run the warning and clear output if ok.
					UnloadOK = False

					GlobalDeclarations.SuppressClearOutput = False
					' If the user cancels the clear-output warning, output suppression is
					' restored, the saved state reverts to ModelSavedFlag, and the function
					' returns False.
					If UserCancelCheck(False, False) Then
						GlobalDeclarations.SuppressClearOutput = True
						ModelSavedStateAfterClose = ModelSavedFlag
						Return False
					End If

					' Accepting forces output erasure. UnloadOK stays False, so the later
					' property-change save-state check is skipped.
					ModelSavedStateAfterClose = GlobalDeclarations.ModelSaveFlagEnum.modelNotSavedEraseOutputRequired

				End If
			End If
		End If

		' Control values move into FormJctObj here, so the consistency check and the copy below
		' see the current edits.
		Transfer_ControlValve_Data(True)

		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Then
			If Not FormJctObj.JControlValve.SteadyTransientConsistent(FormJctObj, TitleStr, False) Then
				' On an inconsistency, answering Yes returns False, and nothing is copied.
				If ShowMessage(TitleStr, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Nothing, -1, MessageBoxDefaultButton.Button1, Nothing, 0) = System.Windows.Forms.DialogResult.Yes Then Return False
			End If
		End If

		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal And UnloadOK Then
			ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
			' -999 from the property-change check aborts the unload and restores the earlier saved
			' state.
			If ModelSavedStateAfterClose = -999 Then
				ModelSavedStateAfterClose = ModelSavedFlag
				Exit Function
			End If
		End If

		' Graphics are redrawn if the variation of the first transient's Y data changes, or if the
		' image size changes on a selected junction.
		If Not FormJctObj.JControlValve.TransientData(0).YDataVaries(1) = JctObj(CurrentJctIndex).JControlValve.TransientData(0).YDataVaries(1) Then GlobalDeclarations.GraphicsChange = True
		If Not FormJctObj.ImageSize = JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then GlobalDeclarations.GraphicsChange = True

		' hold action to see if we reindexed a junction so we can add to undo redo stack
		If Not FormJctObj.Number = CInteger(cTXT_JctNumber.Text, False) Then
			' The renumbering is recorded and its undo set is finalized before the form object
			' overwrites the model junction.
			UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
			UndoRedoManager.FinalizeUndoSet(False)
		End If

		' UNLOAD JCT FORM DATA NOW
		JctObj(CurrentJctIndex).CopyMeFrom(FormJctObj, 2)

		' The final junction spec transfer runs only for the two normal usages.
		If FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormal Or FormUsage = GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then
			Dim icmj As Junction_Mod.iCommonJunctionForm = Me
			Junction_Mod.DoFinalJctSpecXfer(icmj, CurrentJctIndex)
		End If

		With JctObj(CurrentJctIndex)
			' When ElevationSpecified is 2, this junction's elevation and units become the
			' remembered last elevation.
			If ComponentData.ParameterData.ElevationSpecified = 2 Then
				ComponentData.ParameterData.LastElevation = .Elevation
				ComponentData.ParameterData.LastElevationUnits = .ElevationUnits
			End If
		End With

		Return True
	End Function

	Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements Junction_Mod.iCommonJunctionForm.cShowCustomJctEdit
		If EXE_Mode Then On Error Resume Next

		LoadDataFromCustomObj(CustomIndex)
	End Sub

	Private Sub LoadUnits()
		LoadUnitsInCombo(CMB_FlowAreaUnits, UnitsPower.toOneOff)
		LoadAutoFillgrid()
		Load_Diameter_Units(CMB_IDUnits)
		' The rate-point combo offers 1 up to the model's maximum table size, in steps of 1.
		FillComboNumbers(CMB_NumRatePoints, 1, ComponentData.ParameterData.MaxDataPointsInTablesThisModel, 1, "", True)
	End Sub

	Private Sub TransferOptimizationData()
		If EXE_Mode Then On Error Resume Next
		With FormJctObj.JControlValve
			' The three options map to OptimizeFlag 0, 2 and 3. With none checked the flag keeps
			' its value, and 1 is never set here.
			If OPT_IncludeCost_DoNotInclude.Checked Then
				.OptimizeFlag = 0
			ElseIf OPT_IncludeCost_CostReportOnly.Checked Then
				.OptimizeFlag = 2
			ElseIf OPT_IncludeCost_All.Checked Then
				.OptimizeFlag = 3
			End If
		End With
	End Sub

#End Region 'Sub ControlValve_Form


#Region "Sub ControlValve_Form"

	Private Sub BTN_AutofillGrid_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_AutofillGrid.Click
		Dim I As Integer
		Dim DoNotPointBack As Integer
		Dim Increment As String
		Dim ErrorString As String
		Dim QueryString As String
		Dim Response As DialogResult
		Dim TempNum As Integer
		Dim NoDataPresent As Boolean

		Increment = CMB_AutofillGrid.Text

		' The increment must be from 1 to 100. Otherwise the message is shown, focus returns to
		' the combo, and the grid is untouched.
		If CInteger(Increment, False) <= 0 Then
			ErrorString = "Increment values must be greater than zero."
		ElseIf CInteger(Increment, False) > 100 Then
			ErrorString = "Increment values cannot be greater than 100."
		End If

		If Not String.IsNullOrEmpty(ErrorString) Then
			ShowMessage(ErrorString, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
			With CMB_AutofillGrid
				If .Visible = True And .Enabled Then .Focus()
			End With
			Exit Sub
		End If

		With GRD_PctOpen
			NoDataPresent = True
			' Only column 1 is checked for existing data before asking to overwrite.
			For I = 1 To .Rows - 1
				If Not String.IsNullOrEmpty(.TextMatrix(I, 1)) Then
					NoDataPresent = False
					Exit For
				End If
			Next

			If Not NoDataPresent Then
				QueryString = "Overwrite existing percentage data?"
				Response = ShowMessage(QueryString, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, Me, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
				If Response = System.Windows.Forms.DialogResult.No Then Exit Sub
			End If

			' Only column 1 text is cleared. Columns 2 and 3 keep their values except in row 1,
			' which is set to zero below.
			.Select(1, 1, .Rows - 1, 1)
			.Clear(ClearWhereSettings.flexClearSelection, ClearWhatSettings.flexClearText)
			TempNum = 0

			I = 1
			' With increment 30, rows 1 to 4 get 0, 30, 60 and 90. The loop stops at 120, and
			' since 90 is not 100, row 5 gets "100". With 25 the values are 0 to 100 in five rows
			' and no extra row is added. With 1, rows 1 to 101 are filled.
			Do While Not TempNum > 100
				.TextMatrix(I, 1) = ToSTR(TempNum)
				I += 1
				TempNum += CInteger(Increment, False)
			Loop

			If Not CDbl(.TextMatrix(I - 1, 1)) = 100 Then
				.TextMatrix(I, 1) = "100"
			End If

			' The first point is fixed at zero in columns 2 and 3. Editing then starts at row 2,
			' column 2.
			.TextMatrix(1, 2) = "0"
			.TextMatrix(1, 3) = "0"

			.TopRow = 1
			.Select(2, 2)
			.EditCell()
		End With
	End Sub

	Private Sub BTN_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_Cancel.Click
		' Cancelling lets output be cleared again before the form closes.
		Cancelled = True
		DialogResult = System.Windows.Forms.DialogResult.Cancel
		GlobalDeclarations.SuppressClearOutput = False
		Me.Close()
	End Sub

	Private Sub BTN_ClearText_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_ClearText.Click
		TXT_Notes.Text = ""
		' Refreshes the Notes tab indicator after clearing, the same way as when the notes box
		' loses focus.
		CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)
	End Sub

	Private Sub TXT_Notes_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TXT_Notes.Leave
		CheckNotesOnTab(TAB_Notes, TXT_Notes.Text)

	End Sub

	Private Sub BTN_SizingSummary_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles BTN_SizingSummary.Click
		' Using disposes the summary form once its modal dialog closes.
		Using ControlValve_CostSummary_Form As New CostSummary_Form()
			ControlValve_CostSummary_Form.ShowDialog(Me)
		End Using
	End Sub

#End Region 'Sub ControlValve_Form

End Class
