Option Compare Text
Option Strict Off
Option Explicit On
Partial Friend Class Venturi_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iSpecWinCurveData
	Implements iSpecWinOptimization
	
	Private Sub CMB_CustomList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_CustomList.SelectedIndexChanged
		Dim DataObjIndex As Integer
		Dim Msg As String
		
		Try
			' The "What is this?" entry opens help instead of loading data. The list is then
			' reloaded under LoadFlag, so the change event raised by the reload returns early and
			' does not run this handler again.
			If LoadFlag = False And CMB_CustomList.Text = "What is this?" Then
				HelpSource.HelpLinks(HelpSource.HelpEnum.Adding_Custom_Junction_Data_to_the_Component_Database).OpenHelpFile()
				LoadFlag = True
				LoadCustomData(CMB_CustomList, 13)
				LoadFlag = False
				Exit Sub
			End If
			
			If CMB_CustomList.Text = "(None)" Or CMB_CustomList.SelectedIndex < 0 Then Exit Sub
			If LoadFlag = True Then Exit Sub
			
			' LoadFlag is raised before the lookup so that control events fired while custom data
			' is loaded are not taken as user edits.
			LoadFlag = True
			DataObjIndex = GetCustomCompIndex(CMB_CustomList.Text)
			' An index of zero or less means the name was not found in the user library.
			If DataObjIndex <= 0 Then
				Msg = "Could not find specified custom junction type in user library."
				ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
				LoadFlag = False
				Exit Sub
			End If
			
			LoadDataFromCustomObj(DataObjIndex)
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	Private Sub CMB_FlowAreaUnits_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FlowAreaUnits.SelectedIndexChanged
		Dim FlowArea As Single
		Dim Msg As String
		
		Try
			If LoadFlag = False Then ChkCustomVal(CMB_CustomList)
			
			' The entered value is scaled to square feet before it is compared with pipe areas.
			' For example, a factor of 1/144 with an entry of 72 gives 0.5 ft².
			FlowArea = Units_Mod.Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text, False, False)
			' UpstreamPipeArea is set by FindAreaDimensions. When it is zero, no upstream pipe
			' area is known, so neither the ratio nor the size limit can be checked.
			If UpstreamPipeArea > 0 Then
				' A throat larger than the upstream pipe is rejected. The entry is cleared and
				' CloseFormFlag keeps the form open. A valid case, 0.5 ft² in a 2.0 ft² pipe,
				' shows 0.25000.
				If FlowArea > UpstreamPipeArea Then
					Msg = "Venturi area cannot be larger than the upstream pipe area."
					LBL_AreaRatioUpstream.Text = "0.00000"
					ShowMessage(Msg, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, Me)
					TXT_FlowArea.Text = ""
					CloseFormFlag = False
					Exit Sub
				Else
					LBL_AreaRatioUpstream.Text = Format(FlowArea / UpstreamPipeArea, "0.00000")
				End If
			End If
			
			FindAreaDimensions()
		Catch ex As Exception
			ShowMessage(ex, Me, "")
		End Try
	End Sub
	
	Private Sub CMB_SameAs_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CMB_SameAs.KeyPress
		' Typed keys are discarded, so a copy is only started by picking an item from the list.
		e.Handled = True
	End Sub
	
	Private Sub CMB_SameAs_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_SameAs.SelectedIndexChanged
		'------------------------------------------------------------------------------------------
		'   List the variables used by this procedure.
		'------------------------------------------------------------------------------------------
		' OtherObjIndex:    This represents the index of the selected object in "Copy From"
		' OtherObjTag  :    This represents the tag of the selected object in "Copy From"
		'------------------------------------------------------------------------------------------
		Dim OtherObjIndex As Integer
		Dim OtherObjTag As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If LoadFlag = True Then Exit Sub
		
		Dim ComboText As String = CMB_SameAs.Text
		If String.IsNullOrEmpty(ComboText) = True Then Exit Sub
		
		' "Parent Junction Data" is a special entry only in the first position. It is copied with
		' tag 0 and the parent flag set.
		If ComboText = "Parent Junction Data" And CMB_SameAs.SelectedIndex = 0 Then
			OtherObjIndex = CMB_SameAs.RENVEVIAListSelectedValue
			CopyOtherJct(OtherObjIndex, 0, True)
		Else
			OtherObjIndex = CMB_SameAs.RENVEVIAListSelectedValue
			OtherObjTag = JctObj(OtherObjIndex).Number
			' Copying a junction onto itself is skipped.
			If OtherObjIndex = CurrentJctIndex Then Exit Sub
			CopyOtherJct(OtherObjIndex, OtherObjTag)
		End If
		
		' Clearing the selection lets the same source be picked again later.
		CMB_SameAs.SelectedIndex = -1
		If HighlightOn = -1 Then
			' The highlight is toggled twice, so its state is unchanged but the colours are
			' reapplied to the newly loaded fields.
			ToggleHighlightTwice()
		End If
	End Sub
	
	Private Sub CopyOtherJct(ByRef OtherJctIndex As Integer, ByRef OtherJctTag As Integer, Optional ByRef CopyParentData As Boolean = False)
		'------------------------------------------------------------------------------------------
		'   This procedure copies the data from other junction to current one.
		'	modified 2/28/2008 from Copy_Data to allow copying parent (pipe) data
		'	when this is called from CMB_SameAs_SelectedIndexChanged
		'------------------------------------------------------------------------------------------
		' OtherJctIndex    This represents the index of the selected object in "Copy From"
		' OtherJctTag 	   This represents the tag of the selected object in "Copy From"
		' CopyParentData:  True if this is being called with Copying of "Parent Junction Data"
		'------------------------------------------------------------------------------------------
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' Index 0 is the scratch slot, not a real junction, so it also means nothing was picked.
		If OtherJctIndex = 0 Then Exit Sub          'No selection from list?
		' Parent data can only be copied into a junction that exists in the model.
		If CopyParentData = True And CurrentJctIndex = 0 Then Exit Sub
		
		' JctObj(0) serves as a scratch junction. It is rebuilt whenever a real junction is being
		' edited, so data from an earlier copy cannot leak in.
		If CurrentJctIndex > 0 Or JctObj(0) Is Nothing Then
			'   Set up dummy junction in index 0.
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			JctObj(0).InitializeJctType(13)
		End If
		
		' Unsaved control values are written to FormJctObj first, so the scratch copy starts from
		' what the user currently sees.
		Transfer_Venturi_Data(False)
		JctObj(0).CopyMeFrom(FormJctObj, 5)
		
		Dim CopySameAsDataForm As New CopyDataFromPipeJct_Form
		With CopySameAsDataForm
			.OtherObjTag = OtherJctTag
			.OtherObjIndex = OtherJctIndex
			If CopyParentData = True Then
				.OtherJctType = FormJctObj.JctType
				.ShowJctSameAsParent(Me)
			Else
				.ShowJctSameAs(Me)
			End If
			
			' On cancel, the scratch junction is dropped only if it was created here for a real
			' junction.
			If .Cancelled Then
				If CurrentJctIndex > 0 Then
					JctObj(0) = Nothing
				End If
				CopySameAsDataForm = Nothing
				Exit Sub
			End If
		End With
		CopySameAsDataForm = Nothing
		
		' The result is reloaded under LoadFlag so that the control handlers do not treat the
		' reload as user edits.
		FormJctObj.CopyMeFrom(JctObj(0), 5)
		LoadFlag = True
		Load_VenturiData()
		LoadFlag = False
		
		If CurrentJctIndex > 0 Then
			JctObj(0) = Nothing
		End If
		
		If HighlightOn = -1 Then
			ToggleHighlightTwice()
		End If
	End Sub
	
	''' <summary>
	''' Returns -1 when every check passes and nothing was changed. Returns 0 when a value was
	''' corrected or the form must stay open.
	''' </summary>
	Private Function DataOnCloseOK() As Integer
		'------------------------------------------------------------------------------------------
		'   This procedure checks the values for the Venturi spec whether OK is clicked or not.  The
		'	purpose of this is that if the backup button is clicked, the values need to be checked
		'	as soon as the user leaves the form so that the user cannot disregard bad data.
		'	modified 10/12/2007 to check before button is clicked
		'	modified 1/11/2008 to return cancel value as function value of this procedure
		' 	modified 10/2/2013 to include optimization changes
		'------------------------------------------------------------------------------------------
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		DataOnCloseOK = -1
		' Checks below clear CloseFormFlag to keep the form open.
		CloseFormFlag = True
		
		Dim ValueChanged As Boolean = False
		
		If CurrentJctIndex > 0 Then
			' A blank junction number is restored from the stored junction rather than rejected.
			If String.IsNullOrEmpty(TXT_JctNumber.Text) = True Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				ChkJctNum(Me, ValueChanged)
			End If
		End If
		
		' The allowed range depends on the loss model: K may be zero, but Cd must be positive. A
		' resistance curve has no single value to check.
		If OPT_Loss_KConstant.Checked = True Then
			CheckParameterMagnitude(TXT_Loss, "Loss Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		ElseIf OPT_Loss_Cd.Checked = True Then 
			CheckParameterMagnitude(TXT_Loss, "Discharge Coefficent", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 1, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		End If
		CheckParameterMagnitude(TXT_RestrictedArea, "CdA", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		CheckParameterMagnitude(TXT_DesignFactorJct, "Design Factor", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		
		CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, "Initial Pressure", ValueChanged, True)
		CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ValueChanged, True, "")
		
		' Only enabled fields are checked, so disabled inputs left blank do not block closing.
		If TXT_FlowArea.Enabled = True Then
			CheckParameterMagnitude(TXT_FlowArea, "Flow Area", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		End If
		
		If TXT_UserBaseArea.Enabled = True Then
			CheckParameterMagnitude(TXT_UserBaseArea, "Base Area/Diameter", 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ValueChanged, False, True, "")
		End If
		
		TempRawDataOverwrite = 0
		If TempRawDataObj IsNot Nothing Then
			ComponentData.CheckRawData(TempRawDataObj, "variable loss raw data set", TempRawDataOverwrite, FormJctObj.Number)
			' A result of -1 means the raw data check requires the form to stay open. The value is
			' reset to 0 so that it does not carry over to the next close.
			If TempRawDataOverwrite = -1 Then
				TempRawDataOverwrite = 0
				CloseFormFlag = False
			End If
		End If
		
		CheckGRD_Constants(ValueChanged)
		' A form that must stay open is reported as changed, so the caller gets 0.
		If CloseFormFlag = False Then ValueChanged = True
		If ValueChanged = True Then DataOnCloseOK = 0
	End Function
	
	Private Sub FindAreaDimensions()
		'------------------------------------------------------------------------------------------
		'   List the variables used by this procedure.
		'------------------------------------------------------------------------------------------
		' FlowArea:			This represents the flow area at the current throat.
		' DownstreamArea   : Area of pipe downstream of this junction
		' UpstreamArea     : Area of pipe upstream of this junction
		' UpstreamPipetag  : Tag of the pipe that is connected to the upstream side of the junction
		' UpstreamPipeIndex: Index of the pipe that is connected to the upstream side of the junction
		' DownstreamPipetag  : Tag of the pipe that is connected to the downstream side of the junction
		' DownstreamPipeIndex: Index of the pipe that is connected to the downstream side of the junction
		'------------------------------------------------------------------------------------------
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim UpstreamPipeTag As Integer
		Dim DownstreamPipetag As Integer
		Dim UpstreamPipeIndex As Integer
		Dim DownstreamPipeIndex As Integer
		Dim FlowArea As Single
		Dim UpstreamArea As Single = 0
		Dim DownstreamArea As Single = 0
		
		UpstreamPipeTag = FormJctObj.PipeNumber(1)
		DownstreamPipetag = FormJctObj.PipeNumber(2)
		' The sign of a pipe tag gives its direction, so the absolute value is used for the
		' lookup.
		UpstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(UpstreamPipeTag))
		DownstreamPipeIndex = PipeIndexFromTag(System.Math.Abs(DownstreamPipetag))
		
		FlowArea = Units_Mod.Convert_To_Feet_Squared(CMB_FlowAreaUnits.Text) * CSingle(TXT_FlowArea.Text, False, False)
		
		' A positive tag in either slot marks the upstream pipe, and slot 1 is tried first. A
		' negative tag marks the downstream pipe.
		If UpstreamPipeTag > 0 Then
			UpstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInput)
		ElseIf DownstreamPipetag > 0 Then 
			UpstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInput)
		End If
		
		If UpstreamPipeTag < 0 Then
			DownstreamArea = PipeObj(UpstreamPipeIndex).Area(diaChangeEnum.diaInput)
		ElseIf DownstreamPipetag < 0 Then 
			DownstreamArea = PipeObj(DownstreamPipeIndex).Area(diaChangeEnum.diaInput)
		End If
		
		' Without an upstream pipe the ratio is shown as undefined, which also avoids dividing by
		' zero.
		If UpstreamArea = 0 Then
			LBL_AreaRatioUpstream.Text = "Undefined"
		Else
			LBL_AreaRatioUpstream.Text = Format(FlowArea / UpstreamArea, "0.00000")
		End If
		
		' These areas are kept for the size check in the flow area units handler.
		UpstreamPipeArea = UpstreamArea
		DownstreamPipeArea = DownstreamArea
	End Sub
	
	Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		' The icon size controls are enabled only while the default size box is unchecked.
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		
		If CHK_DefaultIconSize.CheckState = CheckState.Unchecked Then
			Try
				' The combo is preset to the workspace default. A failed lookup leaves the current
				' selection unchanged.
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(WorkspacePref.JunctionIconSize)
			Catch ex As Exception
				'do nothing
			End Try
		End If
	End Sub
	
	Private Sub VenturiForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		' Double-clicking the form acts the same as pressing F2.
		VenturiForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub
	
	Private Sub VenturiForm_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' This shifts the modifier bits down, giving Shift 1, Control 2 and Alt 4. For example,
		' Ctrl+F5 gives 2.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		Dim FromColor As System.Drawing.Color
		Dim ToColor As System.Drawing.Color
		Dim BaseAreaType As Integer
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			' Not flips the value between 0 and -1.
			HighlightOn = Not HighlightOn
			' Keeps the global highlight menu setting in step with this form.
			If HighlightOn <> ParameterData.Highlight Then GlobalDeclarations.FORMMDI.MNU_OptionsHighlight(True)
			If HighlightOn = -1 Then
				FromColor = GetHighlightColor()
				ToColor = FromColor
				LBL_AreaRatioUpstream.BackColor = FromColor
				If LBL_AreaRatioUpstream.Text = "Undefined" Then LBL_AreaRatioUpstream.BackColor = FromColor
				If CSingle(TXT_BaseArea.Text, False, False) = 0 Then
				End If
				BaseAreaType = CMB_BaseAreaType.RENVEVIAListSelectedValue
				' A user base area is entered only for base area types 2 and 3, so only those
				' types highlight it.
				If BaseAreaType = 2 Or BaseAreaType = 3 Then TXT_UserBaseArea.BackColor = FromColor
			Else
				FromColor = System.Drawing.SystemColors.Window
				ToColor = System.Drawing.SystemColors.Control
				LBL_AreaRatioUpstream.BackColor = ToColor
				TXT_BaseArea.BackColor = ToColor
				With TXT_UserBaseArea
					If .Enabled = True Then
						.BackColor = FromColor
					Else
						.BackColor = ToColor
					End If
				End With
			End If
			LBL_ConnectedPipe_Upstream.BackColor = ToColor
			LBL_ConnectedPipe_Downstream.BackColor = ToColor
			TXT_Elevation.BackColor = FromColor
			TXT_FlowArea.BackColor = FromColor
			TXT_Loss.BackColor = FromColor
			
			ValidateControlInputs()
		ElseIf CBool(eventArgs.Modifiers = System.Windows.Forms.Keys.Control) And eventArgs.KeyCode = System.Windows.Forms.Keys.K Then 
		ElseIf KeyCode = System.Windows.Forms.Keys.F5 And MaxJctIndex > 1 And FormUsage <> specwinUsageEnum.specwinUsageNormalNoJump Then 
			Select Case eventArgs.Modifiers
				Case System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, False)    'Find previous junction.
				Case System.Windows.Forms.Keys.Shift
					JumpToJctIndex = FindNextJct(CurrentJctIndex, True)     'Find next junction, in review order.
				Case System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.Control
					JumpToJctIndex = FindNextJct(-CurrentJctIndex, True)     'Find previous junction, in review order.
				Case Else
					JumpToJctIndex = FindNextJct(CurrentJctIndex, False)     'Find next junction.
			End Select
			BTN_Jump_Click(BTN_Jump, New System.EventArgs())
			KeyCode = 0
		ElseIf KeyCode = System.Windows.Forms.Keys.F1 Then 
			BTN_Help_Click(BTN_Help, New System.EventArgs())
			KeyCode = 0
		End If
	End Sub
	
	
	Private Sub SetupFormBeforeLoad()
		'------------------------------------------------------------------------------------------
		'   For new junction, junction type has been assigned by the calling procedure through
		'   Insert_Component.
		'------------------------------------------------------------------------------------------
		
		Cancelled = False             'If this is true when load is done unload form.
		JumpToJctIndex = 0               '0 if no jump is to be performed.
		JumpToPipeIndex = 0              '0 if no jump is to be performed.
		
		'   Set form's foreground color to unglow color.  We will do this here so we will know that
		'   the form is not glowing when the form is loading.  When the form has completed loading
		'   the form will glow if active.
		If AFTListBoxesInitialized = False Then Me.ForeColor = System.Drawing.SystemColors.WindowText
		
		SetFormObj()
		
		RawDataFileName = "None"
		
		SetTabIconImages()
		TAB_Specs.ImageList = TabIcons
		
		ArrangeForm()
		New_JctLoad()
		
		' The grids are sized after New_JctLoad has set up the form.
		SizeGridGeneric(GRD_Constants, 10, 0, False, False)
		SizeGridGeneric(GRD_LossMultiplier, 10, 0, False, False)
	End Sub
	
	Private Sub Load_Units()
		'------------------------------------------------------------------------------------------
		'   This sub list all units for each comboboxes
		'------------------------------------------------------------------------------------------
		
		Load_Area_Units(CMB_RestrictedAreaUnits)
		Load_Area_Units(CMB_FlowAreaUnits)
		Load_Temperature_Units(CMB_InitialTemperatureUnits)
		Load_Diameter_Units(CMB_MultiplierDiameterUnits)
	End Sub
	
	Private Sub Load_VenturiData()
		'------------------------------------------------------------------------------------------
		'   List the variables used by this procedure.
		'------------------------------------------------------------------------------------------
		' I: integer variable.
		' ItemIndex: list index of a checked item
		' UnitFound: Boolean variable
		'------------------------------------------------------------------------------------------
		
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim I As Integer
		Dim ItemIndex As Integer
		Dim UnitFound As Boolean
		
		SetupJctName(Me)
		
		TXT_Loss.Text = ""
		TXT_RestrictedArea.Text = ""
		' Connected pipe labels exist only for a junction in the model, not for the scratch slot.
		If CurrentJctIndex > 0 Then SetConnectedPipeLabels()
		
		OriginalCustomData = ""
		If EmptyString(FormJctObj.CustomName) = False Then
			SetCustomCombo(Me)
			' Keeps a snapshot of the custom type data as it was loaded.
			OriginalCustomData = FormJctObj.JVenturi.BuildJctTypeData(True)
		End If
		
		With FormJctObj.JVenturi
			TXT_FlowArea.Text = ""
			TXT_Loss.Text = ""
			' Loss types 1 and 2 both select the K option, but only type 1 fills the loss text. A
			' Cd of zero or less is left blank.
			Select Case .LossType
				Case 0
					OPT_Loss_Cd.Checked = True
				Case 1
					OPT_Loss_KConstant.Checked = True
				Case 2
					OPT_Loss_KConstant.Checked = True
				Case 3
					OPT_Loss_ResistanceCurve.Checked = True
			End Select
			
			Select Case .LossType
				Case 0
					If .LossValueUser > 0 Then TXT_Loss.Text = ToSTR(.LossValueUser)
				Case 1
					TXT_Loss.Text = ToSTR(.LossValueUser)
				Case 3
					' The handler is called directly because setting Checked on an option that is
					' already checked raises no event, so its setup would be skipped.
					OPT_Loss_ResistanceCurve_CheckedChanged(OPT_Loss_ResistanceCurve, New System.EventArgs())
			End Select
			
			If UnitsExist(.FlowAreaUnits) = True Then
				' The stored value is shown only if its units were found in the combo.
				UnitFound = Change_ComboBox_ListIndex(CMB_FlowAreaUnits, .FlowAreaUnits, False, False, False)
				If UnitFound = True Then TXT_FlowArea.Text = ToSTR(.FlowArea)
			End If
			' The area ratio is recalculated once the flow area is loaded.
			Call FindAreaDimensions()
			
			With .LossMultipliers
				Dim Index As Integer
				' Grid rows are 1-based. Y values at or below the special output flag are shown
				' blank. Columns 3 and 5 are filled only when there is more than one Y group and
				' the grid has enough columns.
				For Index = 1 To .NumDataPoints
					GRD_LossMultiplier.set_TextMatrix(Index, 1, ToSTR(.XValue(Index)))
					If .YValue(Index, 1) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(Index, 2, ToSTR(.YValue(Index, 1)))
					Else
						GRD_LossMultiplier.set_TextMatrix(Index, 2, "")
					End If
					
					If .NumYGroups > 1 And (GRD_LossMultiplier.Cols > 3) Then
						If .YValue(Index, 2) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(Index, 3, ToSTR(.YValue(Index, 2)))
						Else
							GRD_LossMultiplier.set_TextMatrix(Index, 3, "")
						End If
					End If
					
					If .YValue(Index, 3) > GetSpecialOutputFlags(0, True) Then
						GRD_LossMultiplier.set_TextMatrix(Index, 4, ToSTR(.YValue(Index, 3)))
					Else
						GRD_LossMultiplier.set_TextMatrix(Index, 4, "")
					End If
					
					If .NumYGroups > 1 And (GRD_LossMultiplier.Cols > 5) Then
						If .YValue(Index, 4) > GetSpecialOutputFlags(0, True) Then
							GRD_LossMultiplier.set_TextMatrix(Index, 5, ToSTR(.YValue(Index, 4)))
						Else
							GRD_LossMultiplier.set_TextMatrix(Index, 5, "")
						End If
					End If
				Next 
				UnitFound = Change_ComboBox_ListIndex(CMB_MultiplierDiameterUnits, .XUnits, False, False, False)
			End With
			
			CMB_BaseAreaType.SelectedIndex = CMB_BaseAreaType.RENVEVIAListGetIndex(.BaseAreaType)
			' Only base area types of 2 and above carry a user-entered value.
			If .BaseAreaType >= 2 Then
				If UnitsExist(.BaseAreaUnits) = True Then
					CMB_UserBaseAreaUnits.SelectedIndex = Find_ComboBox_ListIndex(CMB_UserBaseAreaUnits, .BaseAreaUnits, False, False)
					If CMB_UserBaseAreaUnits.SelectedIndex >= 0 Then
						TXT_UserBaseArea.Text = ToSTR(.BaseAreaValue)
					End If
				End If
			End If
			
			If UnitsExist(.RestrictedAreaUnits) = True Then
				UnitFound = Change_ComboBox_ListIndex(CMB_RestrictedAreaUnits, .RestrictedAreaUnits, False, False, False)
				If UnitFound = True Then TXT_RestrictedArea.Text = ToSTR(.RestrictedArea)
			End If
			
			' Constraints are listed only when automated sizing is used. The selection buttons
			' work only on a non-empty list.
			If IsAutomatedSizingUsedAny() Then
				JctConstraints.LoadConstraintList(LST_Constraints, FormJctObj.JctType)
				For I = 1 To .NumConstraints
					ItemIndex = Find_ListBox_ListIndex(LST_Constraints, .ConstraintName(I), False, False)
					If ItemIndex >= 0 Then LST_Constraints.SetItemChecked(ItemIndex, True)
				Next 
				BTN_SelectConstraint_All.Enabled = CBool((LST_Constraints.RENVEVIAList.Count > 0))
				BTN_SelectConstraint_None.Enabled = CBool((LST_Constraints.RENVEVIAList.Count > 0))
				BTN_SelectConstraint_Invert.Enabled = CBool((LST_Constraints.RENVEVIAList.Count > 0))
			End If
			
			ClearOptions(FRM_Sizing)
			' Flag 3 falls back to cost report only when automated sizing is not used. Any other
			' value leaves all options cleared.
			Select Case .OptimizeFlag
				Case 0
					OPT_IncludeCost_DoNotInclude.Checked = True
				Case 2
					OPT_IncludeCost_CostReportOnly.Checked = True
				Case 3
					If IsAutomatedSizingUsedAny() Then
					Else
						OPT_IncludeCost_CostReportOnly.Checked = True
					End If
			End Select
			
			FillJctCostInfo(LST_CostsInfo, FormJctObj)
		End With
		
		With FormJctObj
			NumSaveDAIDs = .NumDesignAlerts
			' This is a 1-based copy of the alerts as loaded, and slot 0 is not used.
			ReDim SaveDAIDs(NumSaveDAIDs)
			For I = 1 To .NumDesignAlerts
				SaveDAIDs(I) = .DesignAlertSetID(I)
			Next 
			DesignAlertMgr.FillDesignAlertCheckedList(LST_DesignAlerts, 1, False)
			
			For I = 1 To .NumDesignAlerts
				' Only alerts of version 2 or higher are checked in the list.
				If .DesignAlertVersion(I) >= 2 Then
					ItemIndex = Find_ListBox_ItemData_ListIndex(LST_DesignAlerts, .DesignAlertSetID(I))
					If ItemIndex >= 0 Then LST_DesignAlerts.SetItemChecked(ItemIndex, True)
				End If
			Next 
		End With
		
		' Common junction data is loaded after the venturi-specific fields.
		LoadCommonJctData(Me)
		RawDataFileName = FormJctObj.RawDataFileName
		CheckOptionalDataOnTab()
		CheckDesignAlertsOnTab()
	End Sub
End Class
