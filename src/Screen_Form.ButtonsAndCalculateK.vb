Option Compare Text
Option Strict Off
Option Explicit On

Imports ARRAY = System.Array
Imports STR = System.String
Imports System.Math
Imports System.Collections.Generic
Imports DARWDLL11
Imports C1.Win.C1FlexGrid.Classic

Partial Friend Class Screen_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization
	
	Private Sub BTN_Jump_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_Jump.Click
		'This sub is to jump to another junction or pipe for the user to define.

		Dim FindWkspcObjectsForm As New FindWkspcObjects_Form 'new form object used to find junction to jump to or to cancel jump
		Dim OldJctIndex As Integer 'used to save the index of the current junction before jumping to a new junction
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' Invalid data blocks the jump. Clearing the indices stops an index preset by F5 from
		' being reused on the next press.
		If Not UnloadJctData Then 'first check if the data on the screen form is valid, check if load of junction data is ok before jumping to new junction
			JumpToJctIndex = 0
			JumpToPipeIndex = 0
			Exit Sub
		End If
		
		OldJctIndex = CurrentJctIndex 'save the index value in case the user decides not to jump
		
		' Both indices zero means a button press, so the find dialog is shown. Otherwise the F5
		' handler has preset an index and the dialog is skipped.
		If JumpToPipeIndex = 0 And JumpToJctIndex = 0 Then 'try to jump, show form that helps select properties to use to jump to another junction
			FindWkspcObjectsForm.ShowJump(Me)
			FindWkspcObjectsForm.ShowDialog(Me)
		Else
			If JumpToPipeIndex > 0 Then 'use value from prior jump (do not show form) - note that jump has no middle screen, going right to calculator (this is a pass thru form)
				FindWkspcObjectsForm.JumpToPipeIndex = JumpToPipeIndex
				FindWkspcObjectsForm.JumpToJctIndex = 0
			ElseIf JumpToJctIndex > 0 Then 'use value from prior jump (do not show form)
				FindWkspcObjectsForm.JumpToPipeIndex = 0
				FindWkspcObjectsForm.JumpToJctIndex = JumpToJctIndex
			End If
		End If
		
		' When the dialog is skipped, its DialogResult keeps its default, so only the
		' same-junction test can turn the jump into a stay.
		If FindWkspcObjectsForm.DialogResult = System.Windows.Forms.DialogResult.Cancel Or FindWkspcObjectsForm.JumpToJctIndex = OldJctIndex Then 'select stay here or cancel exit, if user selects jump to same junction, it's like stay here
			BTN_Cancel.Enabled = False
			JumpToPipeIndex = 0
			JumpToJctIndex = 0

		Else  'or jump to new junction
			If FindWkspcObjectsForm.JumpToJctIndex > 0 Then 'If it's a junction, exit this form and go to the calculator using the new junction index. Assumes calculator is in screen usage mode.
				'Jumping to another junction on this form itself will stay only if same junction type
				If GlobalDeclarations.JctObj(FindWkspcObjectsForm.JumpToJctIndex).JctType = GlobalDeclarations.JctObj(OldJctIndex).JctType Then
					' The current junction is saved before CurrentJctIndex changes, otherwise its
					' edits would be written to the new junction.
					SetFormObj() 'save current junction data so it's changes don't get lost
					TempRawDataObj = Nothing 'reset any data that was read ahead but not loaded when the junction was loaded since it's from the original junction
					CurrentJctIndex = FindWkspcObjectsForm.JumpToJctIndex
					GlobalDeclarations.FORMInput.JumpToJctIndex = CurrentJctIndex
					SelectObjectGraphics(CurrentJctIndex, False)
					New_JctLoad() 'load in main screen properties
					
					JumpToPipeIndex = 0
					JumpToJctIndex = 0
					FindWkspcObjectsForm.Dispose()
					Exit Sub
					
				Else 'different junction type so close, saving jump information
					JumpToJctIndex = FindWkspcObjectsForm.JumpToJctIndex
					JumpToPipeIndex = FindWkspcObjectsForm.JumpToPipeIndex
					GlobalDeclarations.FORMInput.JumpToJctIndex = JumpToJctIndex
					SelectObjectGraphics(JumpToJctIndex, False)
					Me.DialogResult = System.Windows.Forms.DialogResult.OK
					Me.Close()
				End If
				
			Else 'If it's a pipe, exit this form and go to the calculator using the pipe tag (Graphic objects do not use the new object add option)
				JumpToJctIndex = FindWkspcObjectsForm.JumpToJctIndex
				JumpToPipeIndex = FindWkspcObjectsForm.JumpToPipeIndex
				
				' Pipe indices are passed negated and junction indices positive.
				SelectObjectGraphics(-JumpToPipeIndex, False)
				GlobalDeclarations.FORMInput.JumpToPipeIndex = JumpToPipeIndex
				Me.DialogResult = System.Windows.Forms.DialogResult.OK
				Me.Close()
			End If
		End If
		FindWkspcObjectsForm.Dispose()
	End Sub
	
	Private Sub BTN_ChangeIcon_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ChangeIcon.Click
		ChangeJctIcon(IMG_Icon, FormJctObj)
	End Sub
	
	Private Sub BTN_OK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_OK.Click
		Dim JctsConnectedToPipe(ScenarioMgr.NumParentJcts) As Boolean

		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not UnloadJctData Then
			Exit Sub
		End If
		
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.Close()
	End Sub
	
	'----------------------------------------------------------------------------
	'       iScreenForm Interface Subroutines
	'----------------------------------------------------------------------------
	
	Public Sub cShowCustomJctEdit(ByRef CustomIndex As Integer) Implements iCommonJunctionForm.cShowCustomJctEdit
		'this routine loads the form and data from the database (it does not check for the existence of a graphic, unlike the public ShowCustomJctEdit Sub).
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		LoadDataFromCustomObj(CustomIndex)
	End Sub
	
	Private Function Calculate_K() As Single
		'This function calculates the K value for the loss coefficient input version of screen junctions.
		'Assumes units of feet and feet squared, user base area in feet squared.
		
		Dim UpStreamPipeRatio As Single 'area ratio upstream
		Dim DownStreamPipeRatio As Single 'area ratio downstream
		Dim OtherBaseAreaRatio As Single 'area ratio from other connected pipes
		
		Dim ScreenType As Integer
		Dim BaseArea As Single
		
		Dim CalcK As Single
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		'get the connected pipe ratios
		UpStreamPipeRatio = UpStreamAreaRatio 'upstream
		DownStreamPipeRatio = DownStreamAreaRatio 'downstream
		' A zero downstream ratio comes from FindAreaDimensions finding no downstream pipe, so the
		' upstream ratio stands in for it. If both are zero, zeros are passed on.
		If DownStreamPipeRatio = 0 Then DownStreamPipeRatio = UpStreamPipeRatio 'if no downstream pipe (but upstream) then use upstream
		
		'get the base area return values
		BaseArea = CSingle(TXT_R_D.Text, False, False)
		ScreenType = CMB_StandardTypeScreens.SelectedIndex
		OtherBaseAreaRatio = BaseAreaRatioSpecWindow(Me, Nothing, 0)
		
		'get the loss coefficient
		CalcK = CalcScreen_K(ScreenType, UpStreamPipeRatio, DownStreamPipeRatio, BaseArea, OtherBaseAreaRatio)
		
		Calculate_K = CalcK
	End Function
	
	Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
		Dim Cust_Index As Integer
		Dim ErrString As String
		
		Try
			' This test comes before the LoadFlag exit. Reloading the list with LoadFlag set makes
			' the events it raises return early instead of reopening help.
			If Not LoadFlag And CMB_CustomList.Text = "What is this?" Then
				HelpLinks(HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
				
				LoadFlag = True
				LoadCustomData(CMB_CustomList, ComboListEqptEnum.Loss_JunctionEnum)
				LoadFlag = False
				Exit Sub
				
			ElseIf CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then
				Exit Sub
				
			ElseIf LoadFlag Then 
				Exit Sub
			End If
			
			LoadFlag = True
			
			'find the custom index value
			Cust_Index = GetCustomCompIndex((CMB_CustomList.Text))
			' Zero or less means the name was not found in the library. LoadFlag is cleared so
			' later selections still work.
			If Cust_Index <= 0 Then
				ErrString = "Could not find specified custom junction type in user library."
				ShowMessage(ErrString, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation, Me, -1, System.Windows.Forms.MessageBoxDefaultButton.Button1, Nothing, 0)
				LoadFlag = False
				Exit Sub
			End If
			
			LoadDataFromCustomObj(Cust_Index)
			
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	Private Sub CMB_FlowAreaUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowAreaUnits.SelectedIndexChanged
		' LoadFlag keeps programmatic loads from resetting the custom selection, but the loss
		' value is always recomputed.
		If Not LoadFlag Then
			ChkCustomVal(CMB_CustomList)
		End If
		UpdateLossValue()
	End Sub
	
	Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
		' Keystrokes are swallowed so typing cannot pick an item; only a list click can.
		e.Handled = True
	End Sub
	
	Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
		Dim ErrString As String
		Dim OtherJctTag As Integer
		Dim OtherJctIndex As Integer
		
		Try
			If LoadFlag Then
				Exit Sub
			End If
			
			ErrString = CMB_SameAs.Text
			If String.IsNullOrEmpty(ErrString) Then Exit Sub
			
			' The parent entry counts only at list position 0. Tag 0 and CopyParentData select the
			' parent path.
			If ErrString = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
				OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
				CopyOtherJct(OtherJctIndex, 0, True)
			Else
				OtherJctIndex = CMB_SameAs.RENVEVIAListSelectedValue
				OtherJctTag = JctObj(OtherJctIndex).Number
				' Copying a junction onto itself is ignored.
				If OtherJctIndex = CurrentJctIndex Then Exit Sub
				CopyOtherJct(OtherJctIndex, OtherJctTag, False)
			End If
			' Setting -1 raises this event again, but with empty text it exits at the empty check.
			CMB_SameAs.SelectedIndex = -1 'deselect the list, so if parent cmbo changes, it wont be same value as selected list
			
			If HighlightOn = -1 Then ToggleHighlightTwice()
			
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, ByRef CopyParentData As Boolean)
		Dim CopyPipeFromJctForm As CopyDataFromPipeJct_Form
		
		Try
			' Index 0 is the scratch slot, so it is never a source.
			If OtherJctIndex = 0 Then
				Exit Sub
			End If
			
			If CopyParentData Then
				' Parent data can only be copied into a real junction.
				If CurrentJctIndex = 0 Then Exit Sub
			End If
			
			'copy the form data to a temp junction
			If CurrentJctIndex > 0 Or (JctObj(0) Is Nothing) Then
				JctObj(0) = Nothing
				JctObj(0) = New JunctionCommon
				JctObj(0).InitializeJctType((14))
			End If
			' Screen values go into FormJctObj first, so the temp copy that the copy dialog works
			' on holds what is shown.
			Transfer_Screen_Data(False)
			JctObj(0).CopyMeFrom(FormJctObj, 5)
			
			'make the form
			CopyPipeFromJctForm = New CopyDataFromPipeJct_Form
			
			'show the form
			With CopyPipeFromJctForm
				.OtherObjTag = OtherJctTag
				.OtherObjIndex = OtherJctIndex
				
				If CopyParentData Then
					.OtherJctType = FormJctObj.JctType
					.ShowJctSameAsParent(Me)
				Else
					.ShowJctSameAs(Me)
				End If
				
				' On cancel, only the temp slot is discarded and the form data stays untouched.
				If .Cancelled Then
					If CurrentJctIndex > 0 Then JctObj(0) = Nothing 'dispose temp junction if changing junctions
					CopyPipeFromJctForm = Nothing
					Exit Sub
				End If
			End With
			
			'Dispose of the form
			CopyPipeFromJctForm = Nothing
			
			'copy back the temp junction to the form's junction object
			FormJctObj.CopyMeFrom(JctObj(0), 5)
			' LoadFlag keeps control change events from marking a custom mismatch while the copied
			' data is loaded.
			LoadFlag = True
			Load_ScreenData()
			LoadFlag = False
			If CurrentJctIndex > 0 Then JctObj(0) = Nothing
			
			If HighlightOn = -1 Then ToggleHighlightTwice()
			
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	Private Sub CMB_StandardTypeScreens_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_StandardTypeScreens.SelectedIndexChanged
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If Not LoadFlag Then
			ChkCustomVal(CMB_CustomList)
		End If
		
		' Indices 0, 2 and 3 need no R/D. The loss is recomputed only once a flow area is entered.
		' Index 1 needs R/D, so the loss is blanked until R/D is given.
		Select Case CMB_StandardTypeScreens.SelectedIndex
			Case 0, 2, 3
				LBL_R_D.Enabled = False
				EnableTextBox(TXT_R_D, False, True, True)
				If Not String.IsNullOrEmpty(TXT_FlowArea.Text) Then UpdateLossValue()
				
			Case 1
				LBL_R_D.Enabled = True
				EnableTextBox(TXT_R_D, True, False, False)
				TXT_Loss.Text = ""
				With TXT_R_D
					If .Enabled And .Visible Then .Focus()
				End With
		End Select
		
		If HighlightOn = -1 Then ToggleHighlightTwice() 'if highligthing on reapply it because may change color highlighting
	End Sub
	
	Private Function DataOnCloseOK() As Integer
		'This function checks the screen form data: it returns -1 when the data is OK and 0 when a check fails.
		'Returns as a function of DARW units (feet).
		
		Dim ErrFlag As Boolean
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' -1 means the data passed; 0 (as in the other junction windows) is returned when a check set
		' ErrFlag or something blocked closing.
		DataOnCloseOK = -1
		
		CloseFormFlag = True
		ErrFlag = False
		
		' An empty junction number is restored from the stored junction rather than reported as an
		' error.
		If CurrentJctIndex > 0 Then 'if overlay is open then dont check the data (except possibly the number)
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				ChkJctNum(Me, ErrFlag)
			End If
		End If
		
		CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
		CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
		
		CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ErrFlag, True)
		CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ErrFlag, True, "")
		
		CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
		
		If TXT_FlowArea.Enabled Then
			CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
			' The leave handler runs only after the flow area passes its check, so derived values
			' are refreshed from a valid number.
			If Not ErrFlag Then TXT_FlowArea_Leave(TXT_FlowArea, New System.EventArgs())
		End If
		' R/D is limited to 0.5, inclusive.
		If TXT_R_D.Enabled Then CheckParameterMagnitude(TXT_R_D, "R/D Ratio", 0, magnitudeValueTypeEnum.magnitudeNoMinimum, 0.5, magnitudeValueTypeEnum.magnitudeEqualOrLessThan, ErrFlag, False, True, "")
		If TXT_UserBaseArea.Enabled Then CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrFlag, False, True, "")
		
		TempRawDataOverwrite = 0
		If Not TempRawDataObj Is Nothing Then 
			CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, (FormJctObj.Number))
			' A -1 result from the raw data check keeps the form open. It is turned into ErrFlag
			' below even if all fields passed.
			If TempRawDataOverwrite = -1 Then TempRawDataOverwrite = 0 : CloseFormFlag = False
		End If
		
		CheckGRD_Constants(ErrFlag)
		
		If CloseFormFlag = False Then
			ErrFlag = True
		End If
		
		If ErrFlag = True Then
			DataOnCloseOK = 0
		End If
	End Function
	
	Private Sub FindAreaDimensions()
		'This function determines and displays the screen area ratios (upstream and downstream)
		'it assumes that the flow area is in upstream units (if the upstream pipe diameter is undefined).
		
		Dim DownstreamArea As Single
		Dim UpstreamArea As Single
		Dim ReferenceArea As Single
		
		Dim UpstreamPipeTag As Integer
		Dim UpstreamPipeIndex As Integer
		Dim DownstreamPipeTag As Integer
		Dim DownstreamPipeIndex As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		UpstreamPipeTag = FormJctObj.PipeNumber(1)
		DownstreamPipeTag = FormJctObj.PipeNumber(2)
		' Pipe tag signs give direction: a positive tag supplies the upstream area and a negative
		' tag the downstream area, whichever slot it is in, and Abs is taken only for the index
		' lookup. With tags (5, -7), pipe 5 is upstream and pipe 7 downstream; with (5, 8), pipe 5
		' is upstream and the downstream area stays 0.
		UpstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(UpstreamPipeTag))
		DownstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(DownstreamPipeTag))
		' Reference area in square feet is the unit factor times the entered value. With 0.5 ft²
		' against a 2.0 ft² upstream pipe, the ratio is 0.25, shown as "0.25000".
		ReferenceArea = Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text, False, False)
		If UpstreamPipeTag > 0 Then
			UpstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
		ElseIf DownstreamPipeTag > 0 Then 
			UpstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
		End If
		If UpstreamPipeTag < 0 Then
			DownstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
		ElseIf DownstreamPipeTag < 0 Then 
			DownstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInputReduced)
		End If
		
		' A zero area means no pipe on that side. The ratio is stored as 0, which Calculate_K
		' reads as missing, and only the upstream side has a label to show "Undefined".
		If UpstreamArea = 0 Then
			LBL_AreaRatioUpstream.Text = "Undefined"
			UpStreamAreaRatio = 0
		Else
			LBL_AreaRatioUpstream.Text = Format(ReferenceArea / UpstreamArea, "0.00000")
			UpStreamAreaRatio = ReferenceArea / UpstreamArea
		End If
		If DownstreamArea = 0 Then
			DownStreamAreaRatio = 0
		Else
			DownStreamAreaRatio = ReferenceArea / DownstreamArea
		End If
		
		UpstreamPipeArea = UpstreamArea
		DownstreamPipeArea = DownstreamArea
	End Sub
	
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		If CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			Try 'if the current value for workspace is not valid, don't do anything
				' An invalid workspace icon size throws here, and the exception is swallowed so
				' the current selection stays.
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
			Catch ex As Exception
			End Try
		End If
	End Sub

	Private Sub ScreenForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		' A double-click behaves like F2 and toggles highlighting.
		ScreenForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub

	Private Sub ScreenForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			' HighlightOn starts at 0. Not 0 gives -1 (on) and Not -1 gives 0 (off), so it only
			' ever holds those two values.
			HighlightOn = Not HighlightOn 'toggle the value
			
			' This keeps the main window's highlight option in step with this form.
			If HighlightOn <> ComponentData.ParameterData.Highlight Then GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(True)
			
			Dim ErrorColor As System.Drawing.Color
			Dim ReadOnlyColor As System.Drawing.Color
			Dim BaseAreaID As Integer
			If HighlightOn = -1 Then
				ErrorColor = GetHighlightColor
				ReadOnlyColor = System.Drawing.SystemColors.Control
				'highlight variables on screen
				
				If OPT_ScreenType_Standard.Checked Then
					TXT_FlowArea.BackColor = ErrorColor
					If Not (CMB_StandardTypeScreens.SelectedItem Is Nothing) Then
						' Only the item with value 1 takes R/D input, so only then is the R/D box
						' marked.
						If CMB_StandardTypeScreens.SelectedItem.value = 1 Then
							TXT_R_D.BackColor = ErrorColor
						Else
							TXT_R_D.BackColor = ReadOnlyColor
						End If
					Else
						TXT_R_D.BackColor = ReadOnlyColor
					End If
					If LBL_AreaRatioUpstream.Text = "Undefined" Then
						LBL_AreaRatioUpstream.BackColor = ErrorColor
					Else
						LBL_AreaRatioUpstream.BackColor = ReadOnlyColor
					End If
				Else
					TXT_FlowArea.BackColor = ReadOnlyColor
					TXT_R_D.BackColor = ReadOnlyColor
					If OPT_Loss_KConstant.Checked Then
						TXT_Loss.BackColor = ErrorColor
					Else
						TXT_Loss.BackColor = ReadOnlyColor
					End If
					LBL_AreaRatioUpstream.BackColor = ReadOnlyColor
				End If
				
				BaseAreaID = CMB_BaseAreaType.SelectedItem.value
				' Base area types 2 and 3 take a user base area, which then replaces the upstream
				' ratio as the marked field.
				If BaseAreaID = 2 Or BaseAreaID = 3 Then
					LBL_AreaRatioUpstream.BackColor = ReadOnlyColor
					TXT_UserBaseArea.BackColor = ErrorColor
				Else
					
				End If
				LBL_ConnectedPipe_Upstream.BackColor = ErrorColor
				LBL_ConnectedPipe_Downstream.BackColor = ErrorColor
				TXT_Elevation.BackColor = ErrorColor
				If CHK_ElevationSame.CheckState = System.Windows.Forms.CheckState.Unchecked Then
					TXT_ElevationOut.BackColor = ErrorColor
				Else
					TXT_ElevationOut.BackColor = ReadOnlyColor
				End If
			Else
				
				'unhighlight variables on screen
				ErrorColor = System.Drawing.SystemColors.Window
				ReadOnlyColor = System.Drawing.SystemColors.Control
				LBL_ConnectedPipe_Upstream.BackColor = ReadOnlyColor
				LBL_ConnectedPipe_Downstream.BackColor = ReadOnlyColor
				TXT_Elevation.BackColor = ErrorColor
				LBL_AreaRatioUpstream.BackColor = ReadOnlyColor
				If OPT_ScreenType_User.Checked = False Then
					TXT_Loss.BackColor = ReadOnlyColor
				Else
					TXT_Loss.BackColor = ErrorColor
				End If
				TXT_FlowArea.BackColor = ErrorColor
				
			End If
			
			'reset the backcolor of text containing 'undefined' defined values (such as for the pipe ratios when one pipe is to be calculated)
			ValidateControlInputs()
			
		ElseIf eventArgs.Modifiers = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then 
			'Do nothing if we press ctrl+k because this is not the command to compute.
			'We should ignore the keystroke because we don't want to clear the form.
			Exit Sub
		ElseIf KeyCode = 116 And GlobalDeclarations.MaxJctIndex > 1 And FormUsage <> GlobalDeclarations.specwinUsageEnum.specwinUsageNormalNoJump Then      ' F5
			Select Case eventArgs.Modifiers
				Case System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct((-CurrentJctIndex), False) 'Only goto next junction.
				Case System.Windows.Forms.Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True) 'Goto next junction after wrapping.
				Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct((-CurrentJctIndex), True) 'Goto next junction after wrapping.
				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False) 'Only goto next junction.
			End Select
			' JumpToJctIndex is already set, so the jump handler skips the find dialog.
			BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
			
			
		ElseIf KeyCode = 112 Then  ' F1
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
			
		End If
	End Sub
	
	Private Sub SetupFormBeforeLoad()
		Me.ForeColor = System.Drawing.SystemColors.WindowText

		Cancelled = False
		JumpToJctIndex = 0
		JumpToPipeIndex = 0
		' The data object must exist before New_JctLoad fills the controls from it.
		SetFormObj() 'copy form data to new object 
		RawDataFileName = "None"
		SetTabIconImages() 'set the tab icon images
		TAB_Specs.ImageList = TabIcons 'assign the image list to the tab control
		ArrangeForm()
		New_JctLoad()
		SizeGridGeneric(GRD_Constants, 10, 0, False, False)
		SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
		
	End Sub
	
End Class
