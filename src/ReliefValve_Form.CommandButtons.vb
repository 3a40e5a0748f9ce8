' Handles the relief valve window's command buttons: the curve-fit dialog, help, jumping to
' another object, changing the icon, OK, custom values and copying from another junction.
' UnloadJctData is the shared commit step for both OK and Jump. It checks the form, fills
' FormJctObj through Transfer_ReliefValve_Data, then copies it into JctObj(CurrentJctIndex) and
' updates undo, raw-data references and scenarios. FormJctObj is the working copy all handlers
' share, and JctObj(0) is a scratch slot while copying. Under EXE_Mode, errors are skipped or sent
' to traps instead of being raised.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining
	
	Public WithEvents OPT_Loss_KvVariable As System.Windows.Forms.RadioButton
	Public WithEvents OPT_Loss_CvVariable As System.Windows.Forms.RadioButton

#Region "Command Buttons Procedures"

	Private Sub BTN_Constants_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)


		If EXE_Mode Then On Error Resume Next

		' LoadFlag is True while Load_ReliefValveData refills the controls, so the custom value is
		' not re-checked during a programmatic load.
		If LoadFlag = False Then ChkCustomVal(CMB_CustomList) 'in case use doesn't tab out of comboedit

		Dim DialogResult As System.Windows.Forms.DialogResult

		ButtonFlash(False)

		Dim CurveFitForm As New CurveFit_Form
		' Both the Cv-variable and Kv-variable modes open the relief-valve curve view; any other
		' loss mode opens the generic junction data view, with False as the second argument.
		If OPT_Loss_CvVariable.Checked Then
			CurveFitForm.ShowReliefValveData(Me)
		ElseIf OPT_Loss_KvVariable.Checked Then 
			CurveFitForm.ShowReliefValveData(Me)
		Else
			CurveFitForm.ShowJctData(Me, False)
		End If
		
		DialogResult = CurveFitForm.ShowDialog(Me)

		' See if the user hits Cancel or OK
		If DialogResult <> System.Windows.Forms.DialogResult.OK Then
			' On cancel, TempRawDataObj is dropped only when it is an empty placeholder (index 0
			' and no data points); a populated temporary object is kept.
			With TempRawDataObj
				If .TempObjIndex = 0 And .NumDataPoints = 0 Then
					TempRawDataObj = Nothing
				End If
			End With
			DisposeControls(CurveFitForm)
			Exit Sub
		End If

		' Then xfer it to the form and dispose of the cancelled form
		CurveFitForm.XferJctDataFromForm(Me)

		
		' After the curve data is transferred, the loss controls are rearranged with mode 1 and
		' the curve is redrawn before the graph tab is shown.
		Call LossControlArrangement(Me, 1)
		DisplaySpecWinCurveData(Me, FormJctObj, 0)
		
		TAB_Curve.SelectedTab = TAB_Curve_Graph
		DisposeControls(CurveFitForm)
	End Sub

	Private Sub BTN_Help_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Help.Click
		HelpSource.HelpLinks(HelpSource.HelpEnum.Relief_Valve_Specifications_Window).OpenHelpFile()

	End Sub
	
	' Jump to another junction object
	Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
        Dim Frm As New FindWkspcObjects_Form
		
		If EXE_Mode Then On Error Resume Next
		
		' Data is committed before jumping; if that fails, any preset jump target is cleared so a
		' stale target cannot fire later.
		If UnloadJctData() = False Then
			JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If
		
		Dim TempIndex As Integer 'Index of starting Junction (Jump from)
		TempIndex = CurrentJctIndex
		
		' With no preset target the picker dialog is shown; with a preset target it is copied onto
		' Frm without showing the dialog, so Frm.DialogResult is not Cancel and the jump proceeds.
		If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then
			Frm.ShowJump(Me)
			Frm.ShowDialog(Me)
		Else
			' If both preset targets are set, the pipe takes precedence.
			If JumpToPipeIndex > 0 Then
				Frm.JumpToPipeIndex = JumpToPipeIndex
				Frm.JumpToJctIndex = 0
			ElseIf JumpToJctIndex > 0 Then 
				Frm.JumpToPipeIndex = 0
				Frm.JumpToJctIndex = JumpToJctIndex
			End If
		End If
		
		' Jumping to the junction already open stays on this form; because UnloadJctData has
		' already written the data back, Cancel is disabled.
		If Frm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or Frm.JumpToJctIndex = TempIndex Then
			BTN_Cancel.Enabled = False
			JumpToPipeIndex = 0
			JumpToJctIndex = 0
			Frm.Dispose()
			Exit Sub
		End If
		
		If Frm.JumpToJctIndex > 0 Then
			' A target of the same junction type is reloaded in this window; a different type
			' closes it with OK, leaving JumpToJctIndex and JumpToPipeIndex set.
			If JctObj(Frm.JumpToJctIndex).JctType = JctObj(TempIndex).JctType Then
				
				SetFormObj()
				
				're-set temp raw data object to nothing
				TempRawDataObj = Nothing
				
				CurrentJctIndex = Frm.JumpToJctIndex
				FORMInput.JumpToJctIndex = CurrentJctIndex
				Call SelectObjectGraphics(CurrentJctIndex, False)
				Call New_JctLoad()
				JumpToPipeIndex = 0
				JumpToJctIndex = 0
			Else
				JumpToJctIndex = Frm.JumpToJctIndex
				JumpToPipeIndex = Frm.JumpToPipeIndex
				FORMInput.JumpToJctIndex = JumpToJctIndex
				Call SelectObjectGraphics(JumpToJctIndex, False)
				
				DialogResult = System.Windows.Forms.DialogResult.OK
				Close()
			End If
		Else
			JumpToJctIndex = Frm.JumpToJctIndex
			JumpToPipeIndex = Frm.JumpToPipeIndex
			FORMInput.JumpToPipeIndex = JumpToPipeIndex
			' Pipes are passed to SelectObjectGraphics as negative indexes; for example, pipe 5 is
			' passed as -5.
			Call SelectObjectGraphics(-JumpToPipeIndex, False)
			
			DialogResult = System.Windows.Forms.DialogResult.OK
			Close()
		End If
		
        Frm.Dispose()
	End Sub

	Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
		ChangeJctIcon(IMG_Icon, FormJctObj)
	End Sub

    ' Command to exit out of screen with OK
    Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
        If EXE_Mode Then On Error Resume Next

        If UnloadJctData() = False Then Exit Sub

        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Function UnloadJctData() As Boolean

		' The array holds NumParentJcts + 1 flags (indexes 0 to NumParentJcts) and is passed to
		' UpdateScenarioJct.
		Dim OriginalJctIndex(ScenarioMgr.NumParentJcts) As Boolean
        Dim GoodToGo As Boolean = True
        Dim CurrentRawDataFileName As String

        If EXE_Mode Then On Error GoTo UnloadJctDataTrap

		'Make sure is OK to continue
		If Me.DataOnCloseOK() = 0 Then
			UnloadJctData = False
			Exit Function
		End If

		If FormUsage = specwinUsageEnum.specwinUsageNormal Then

			' When an existing junction's number was edited, the user must confirm; cancelling
			' restores the saved flag and aborts. Confirming marks the output for erasing, and
			' GoodToGo then skips the save-state check below.
			If CInteger(cTXT_JctNumber.Text, False) <> FormJctObj.Number AndAlso cCurrentJctIndex > 0 Then
				GoodToGo = False
				SuppressClearOutput = False
				If UserCancelCheck(False, False) Then
					SuppressClearOutput = True
					ModelSavedStateAfterClose = ModelSavedFlag
					UnloadJctData = False
					Exit Function
				Else
					ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSavedEraseOutputRequired
				End If
			End If

		End If

		Call Transfer_ReliefValve_Data(True)

		'If user wants to change state of model, must change state prior to changing
		'data based on whether or not junction data has been applied to the model.
		If FormUsage = specwinUsageEnum.specwinUsageNormal And GoodToGo = True Then

			' The save-state check returns the initialize value to signal an abort, and the
			' previous saved flag is restored.
			ModelSavedStateAfterClose = FormJctObj.GetSaveStateAndCheckForClearOutput_JunctionPropertyChanges(OutputDependentBuildStringUponEntry, FullBuildStringUponFormEntry)
			If ModelSavedStateAfterClose = ModelSaveFlagEnum.modelNotSaveFlagInitializeVal Then
				ModelSavedStateAfterClose = ModelSavedFlag
				UnloadJctData = False
				Exit Function
			End If

		End If

		'Here check to see if any shapes have been changed - size or location
		If Not FormJctObj.ImageSize = JctObj(CurrentJctIndex).ImageSize And JctObj(CurrentJctIndex).Selected Then
			GraphicsChange = True
		End If

		' Check for changes to the solver number
		If FormJctObj.Number <> CInteger(cTXT_JctNumber.Text, False) Then
			' A number change is recorded as one undo set.
			UndoRedoManager.AddAction_JctTagChanged(FormJctObj.Number, CInteger(cTXT_JctNumber.Text, False))
			UndoRedoManager.FinalizeUndoSet(False)
		End If

		With JctObj(CurrentJctIndex)
			CurrentRawDataFileName = .RawDataFileName

			' The reference to the old raw data file is removed when the file name changed and the
			' old name was not empty.
			If .RawDataFileName <> FormJctObj.RawDataFileName And Not _
			EmptyString(.RawDataFileName) Then
				RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
			End If

			' Check icon type for change
			If .JReliefValve.ValveType <> FormJctObj.JReliefValve.ValveType Then GraphicsChange = True

			' Xfer data from form back into permenant JctObj
			.CopyMeFrom(FormJctObj, 2)

		End With

		'Reload to workspace
		If FormUsage = specwinUsageEnum.specwinUsageNormal Or FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
			DoFinalJctSpecXfer(Me, CurrentJctIndex)
		End If

		With JctObj(CurrentJctIndex)
			' With elevation mode 2, this junction's elevation and units are remembered in
			' ParameterData.
			If ParameterData.ElevationSpecified = 2 Then
				ParameterData.LastElevation = .Elevation
				ParameterData.LastElevationUnits = .ElevationUnits
			End If
		End With

		' Clearing a previously set raw data file forces overwrite mode 4, so scenarios and
		' references are updated below.
		If EmptyString(JctObj(CurrentJctIndex).RawDataFileName) And Not EmptyString(CurrentRawDataFileName) Then
			TempRawDataOverwrite = 4
		End If

		If TempRawDataOverwrite = 1 Or TempRawDataOverwrite = 4 Then

			'Update Scenarios
			With ScenarioMgr
				Call .Scenario(.CurrentNumber).UpdateScenarioJct(CurrentJctIndex, OriginalJctIndex, False)
			End With
			
			With JctObj(CurrentJctIndex)
				Call RawDataManager.ChangeRawDataRefsOnDataSetChange(.Number, 1, CurrentRawDataFileName, .RawDataFileName)
			End With

		End If

		Return True

' Any trapped error returns False, so both OK and Jump leave the form open.
UnloadJctDataTrap:
		Return False
		
	End Function
	
	' Sub that sets the Custom Vals on this form
	Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
		
		' Errors from the custom load are reported rather than raised.
		If EXE_Mode Then On Error GoTo LoadCustomTrap
		
		Call LoadDataFromCustomObj(CustomIndex)
		Exit Sub
		
LoadCustomTrap: 
		Call ShowError("Programmer error in JctForm:cShowCustomJctEdit.")
		
	End Sub
	
	' Get data from a different junction object
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)

		If EXE_Mode Then On Error GoTo CopyOtherJctPipeTrap

		' An index of 0 means no source junction was given; copying parent data also needs a real
		' current junction.
		If OtherJctIndex = 0 Then Exit Sub
		If CopyParentData And CurrentJctIndex = 0 Then Exit Sub

		' When editing a real junction, or when the slot is empty, JctObj(0) is recreated as a
		' type 21 junction. Otherwise the existing slot is reused as it is.
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			JctObj(0).InitializeJctType(21)
		End If
		
		'Always need to fill the form object with the current information on the form in case there is a cancel
		Call Transfer_ReliefValve_Data(False)
		JctObj(0).CopyMeFrom(FormJctObj, 5)

		Dim CopyDataFromPipeJctForm As New CopyDataFromPipeJct_Form
		With CopyDataFromPipeJctForm
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			If CopyParentData Then
				.OtherJctType = FormJctObj.JctType
				.ShowJctSameAsParent(Me)
			Else
				.ShowJctSameAs(Me)
			End If
			If .Cancelled Then
				' The scratch slot is released only when a real junction is being edited.
				If CurrentJctIndex > 0 Then JctObj(0) = Nothing
				CopyDataFromPipeJctForm = Nothing
				Exit Sub
			End If
		End With

		CopyDataFromPipeJctForm = Nothing

		FormJctObj.CopyMeFrom(JctObj(0), 5)
		' LoadFlag is raised around the reload so change handlers treat it as a programmatic load.
		LoadFlag = True
		Load_ReliefValveData()
		LoadFlag = False

		If CurrentJctIndex > 0 Then JctObj(0) = Nothing

		If HighlightOn Then ToggleHighlightTwice()

		Exit Sub

CopyOtherJctPipeTrap: 
		' A CancelError is not reported.
		If Err.Number <> CancelError Then
			Call ShowError("Programmer Error In Reliefvalve_Form:CopyOtherJct.")
		End If

	End Sub


#End Region

End Class
