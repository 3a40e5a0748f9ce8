' Loads the pump junction form from the stored junction data, fills its unit and transient model
' lists, and labels the connected pipes. New_JctLoad drives the load: it copies the junction into
' FormJctObj, calls LoadUnits, fills the custom and "same as" lists, calls Load_PumpData, and then
' applies read-only or jump restrictions. LoadFlag stays True for the whole load, so the pump list
' handler and ToggleHighlightTwice do nothing until it ends. The pipe labels are chosen by the
' sign of FormJctObj.PipeNumber(1) and PipeNumber(2): a positive number is shown as upstream and a
' negative one as downstream.
Option Strict Off
Option Explicit On

Partial Friend Class Pump_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iSpecWinCurveData
	Implements Junction_Mod.iCommonJunctionTransientform
	
	'local instance for current junction data
	
	Public WithEvents LBL_ImpellerTrimUnits As System.Windows.Forms.Label
	Public WithEvents CMB_CloseVelocityUnits As UnitComboBox
	
	Private Sub LST_Constraints_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Constraints.SelectedIndexChanged
		' The selected sizing option is passed twice, once less one and once as returned, with the
		' number of selected constraints, so the sizing tab is checked again after every change of
		' constraint selection.
		CheckOptimizationOnTab(TAB_Sizing, GetOption(FRM_Sizing, -1) - 1, GetOption(FRM_Sizing, -1), LST_Constraints.SelectedItems.Count)
	End Sub
	
	Private Sub LoadUnits()
		
		Load_Velocity_Units(CMB_CloseVelocityUnits)
		Load_Temperature_Units(CMB_InitialTemperatureUnits)
		
		Load_Diameter_Units(CMB_ImpellerDiaUnits)
		Load_Diameter_Units(CMB_ShaftSizeUnits)
		
		Load_Power_Units(CMB_EffPowerUnits)
		Load_Diameter_Units(CMB_DerateImpellerSizeUnits)
		
		' Fills the pump count list with 1 through 40 in steps of 1.
		FillComboNumbers(CMB_NumPumps, 1, 40, 1, "", True)
		
	End Sub

	
	Private Sub LoadTransientModel()
		' 1/13/10 Created from old #Load_Pump_Drop_Combo.vb
		
		Dim iTMIndex As Integer
		' With -1 and no earlier selection, the first entry is chosen unless GetIndex finds -1 in
		' the list.
		Dim SaveSelIndex As Integer = -1
		Dim ModelToUse As Integer
		With CMB_TransientModel
			' Saves the selected model value, not its position, so the same model stays selected
			' after the list is rebuilt for a different type, if that model is still offered.
			If .SelectedIndex >= 0 Then
				SaveSelIndex = .RENVEVIAListSelectedValue
			End If
			.BindStart()
			' Type 0 offers eight models in the display order 0, 7, 1, 2, 3, 5, 6, 4. Type 6
			' offers only model 0, and any other type offers models 0 and 1.
			Select Case GetOption(FRM_Type, -1)
				Case 0
					ModelToUse = 7
					.RENVEVIAListAdd(GetPumpModelText(0), 0)
					.RENVEVIAListAdd(GetPumpModelText(7), 7)
					.RENVEVIAListAdd(GetPumpModelText(1), 1)
					.RENVEVIAListAdd(GetPumpModelText(2), 2)
					.RENVEVIAListAdd(GetPumpModelText(3), 3)
					.RENVEVIAListAdd(GetPumpModelText(5), 5)
					.RENVEVIAListAdd(GetPumpModelText(6), 6)
					.RENVEVIAListAdd(GetPumpModelText(4), 4)
				Case 6
					.RENVEVIAListAdd(GetPumpModelText(0), 0)
				Case Else
					ModelToUse = 1
					.RENVEVIAListAdd(GetPumpModelText(0), 0)
					.RENVEVIAListAdd(GetPumpModelText(1), 1)
			End Select
			.BindEnd()
			If CMB_TransientModel.Items.Count > 0 Then
				iTMIndex = CMB_TransientModel.RENVEVIAListGetIndex(SaveSelIndex)
				' A negative index means the saved model is not in the new list, so the first
				' entry is selected.
				If iTMIndex >= 0 Then
					.SelectedIndex = iTMIndex
				Else
					.SelectedIndex = 0
				End If
			End If
		End With
	End Sub

	Private Sub New_JctLoad()
		
		Dim RetVal As Integer
		Dim ParentIndex As Integer
		
		Me.BTN_Cancel.Enabled = True
		' LoadFlag is cleared only after the F2 call near the end, so selection events raised
		' while the controls fill are ignored.
		LoadFlag = True
		
		' An index of 0 clears the junction-specific controls. Custom review and global edit copy
		' the whole object from JctObj(0); any other usage copies only the icon index and
		' rotation.
		If CurrentJctIndex = 0 Then
			SetGlblEdt()
			If FormUsage = specwinUsageEnum.specwinUsageCustomJctReview Then
				FormJctObj.CopyMeFrom(JctObj(0), False)
			Else
				FormJctObj.IconIndex = JctObj(0).IconIndex
				FormJctObj.IconRotation = JctObj(0).IconRotation
			End If
			If FormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
				FormJctObj.CopyMeFrom(JctObj(0), False)
			End If
		Else
			' SetConnectedPipes runs on the stored junction before the copy, so the copy reflects
			' the result of that call.
			RetVal = JctObj(CurrentJctIndex).SetConnectedPipes(True)
			FormJctObj.CopyMeFrom(JctObj(CurrentJctIndex), False)
			Me.TXT_JctNumber.Text = CStr(FormJctObj.Number)
			FormJctObj.JctIndex = CurrentJctIndex
			' 9/23/02 Set Parent for Specific Junction Type object
			FormJctObj.SpecificJunctionType.ParentJctIndex = -CurrentJctIndex
		End If
		LoadUnits()
		LoadCustomData(CMB_CustomList, GlobalDeclarations.JunctionTypeEnum.PUMP)
		LoadJctsIntoCombo(CMB_SameAs, GlobalDeclarations.JunctionTypeEnum.PUMP, False, FormJctObj.Number, False, False, True, False)
		SetCurrentConfigCombos()
		'WO 6448
		ParentIndex = ScenarioMgr.FindParentArrayIndex(1, JctObj(CurrentJctIndex).Number)
		If ParentIndex > 0 Then
			' The parent entry goes at the top with ParentIndex as its value, and clearing the
			' selection keeps it from being chosen automatically.
			Me.CMB_SameAs.RENVEVIAListInsert(0, "Parent Junction Data", ParentIndex)
			Me.CMB_SameAs.SelectedIndex = -1
		End If
		Me.LBL_ImpellerTrimUnits.Text = ""
		Load_PumpData()
		' Both review usages are always read-only. Any other usage becomes read-only when the
		' active scenario's flag is above 0, and NormalNoJump only disables the jump button.
		If (FormUsage = specwinUsageEnum.specwinUsageDataReview) Or (FormUsage = specwinUsageEnum.specwinUsageCustomJctReview) Then
			SetupReadOnly()
		Else
			If ScenarioMgr.ActiveScenario.ReadOnlyScenarioFlag > 0 Then
				SetupReadOnly()
			Else
				If FormUsage = specwinUsageEnum.specwinUsageNormalNoJump Then
					BTN_Jump.Enabled = False
				End If
			End If
		End If
		TAB_Curve.SelectedIndex = 0
		HighlightOn = CheckHighlight()
		' A simulated F2 keypress is sent to the key handler while LoadFlag is still True.
		PumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		LoadFlag = False
		' The last elevation is filled in only if the load left the elevation field empty.
		If String.IsNullOrEmpty(TXT_Elevation.Text) Then SetLastElevationData(CMB_ElevationUnits, TXT_Elevation)
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		Exit Sub

		System.Diagnostics.Debugger.Break()
		Resume Next
		
	End Sub
	
	Private Sub LST_PumpList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_PumpList.SelectedIndexChanged
		If LoadFlag = False Then
			LoadCustomJcts()
		End If
	End Sub
	
	
	Private Sub LST_Undefined_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles LST_Undefined.SelectedIndexChanged
		With Me.LST_Undefined
			' Any selection in a non-empty list is cleared at once, so users cannot select from
			' it.
			If LST_Undefined.RENVEVIAList.Count > 0 Then LST_Undefined.SelectedIndex = -1
		End With
	End Sub
	
	Private Sub SetConnectedPipeLabels()
		' 12/04/97 Updated for multiple pipes to/from a junction
		' 8/27/96 Updated for Pipes common to multipiples junctions
		' Copied from PumpForm.BAS 6/24/96
		
		Dim UpstreamPipeNum As Integer
		Dim DownstreamPipeNum As Integer
		
		' Errors are trapped only in EXE_Mode; they are printed and execution resumes at the next
		' statement.
		If EXE_Mode Then On Error GoTo ErrHandler
		
		' For example, PipeNumber(1)=-3 and PipeNumber(2)=4 show upstream "4" and downstream "3".
		' If both are 0, both labels read "None" with the undefined icon.
		UpstreamPipeNum = FormJctObj.PipeNumber(1)
		DownstreamPipeNum = FormJctObj.PipeNumber(2)
		
		If UpstreamPipeNum > 0 Then
			LBL_ConnectedPipe_Upstream.Text = CStr(UpstreamPipeNum)
			HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)
		Else
			If DownstreamPipeNum > 0 Then
				LBL_ConnectedPipe_Upstream.Text = CStr(DownstreamPipeNum)
				HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)
			Else
				LBL_ConnectedPipe_Upstream.Text = "None"
				ShowControlUndefinedIcon(LBL_ConnectedPipe_Upstream, System.Windows.Forms.ArrowDirection.Right)
			End If
		End If
		
		If DownstreamPipeNum < 0 Then
			LBL_ConnectedPipe_Downstream.Text = CStr(System.Math.Abs(DownstreamPipeNum))
			HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)
		Else
			If UpstreamPipeNum < 0 Then
				LBL_ConnectedPipe_Downstream.Text = CStr(System.Math.Abs(UpstreamPipeNum))
				HideControlUndefinedIcon(LBL_ConnectedPipe_Downstream)
			Else
				LBL_ConnectedPipe_Downstream.Text = "None"
				ShowControlUndefinedIcon(LBL_ConnectedPipe_Downstream, System.Windows.Forms.ArrowDirection.Right)
			End If
		End If
		
		' Set Any Submerged Pump if not Start Node
		If FRM_SubmergedPump.AFTCheckBox.CheckState = System.Windows.Forms.CheckState.Checked Then
			' A checked submerged pump overrides any upstream pipe: the label reads "None", the
			' label is disabled and its undefined icon is hidden.
			LBL_ConnectedPipe_Upstream.Text = "None"
			LBL_ConnectedPipe_Upstream.Enabled = False
			LBL_UpstreamPipe.Enabled = False
			HideControlUndefinedIcon(LBL_ConnectedPipe_Upstream)
		Else
			LBL_ConnectedPipe_Upstream.Enabled = True
			LBL_UpstreamPipe.Enabled = True
		End If
		Exit Sub
		
ErrHandler: 
		System.Diagnostics.Debug.Print(Err.Description)
		Resume Next
		
	End Sub
	
	
	''' <summary>
	''' New_JctLoad calls this when CurrentJctIndex is 0, which leaves the number, jump and pipe
	''' controls blank or "None" and disabled.
	''' </summary>
	Private Sub SetGlblEdt()
		' Copied from FollowOnForm
		
		TXT_JctNumber.Text = ""
		TXT_JctNumber.Enabled = False
		LBL_JctNumber.Enabled = False
		BTN_Jump.Enabled = False
		LBL_UpstreamPipe.Enabled = False
		LBL_DownstreamPipe.Enabled = False
		LBL_ConnectedPipe_Upstream.Text = "None"
		LBL_ConnectedPipe_Upstream.Enabled = False
		LBL_ConnectedPipe_Downstream.Text = "None"
		LBL_ConnectedPipe_Downstream.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Flow type 0 gives volumetric and 1 gives mass. Pressure type 0 gives head, 1 gives pressure,
	''' and -9999 uses the units text alone. For example, type 1 with units "psid" gives "Delta
	''' Pressure (psid) vs. ". Any other type leaves that label unchanged.
	''' </summary>
	Private Sub ShowPumpParamLabels(ByRef TargetFlowLabel As System.Windows.Forms.Label, ByRef TargetPressureLabel As System.Windows.Forms.Label, ByRef SetFlowType As Integer, ByRef SetFlowUnits As String, ByRef SetPrssureType As Integer, ByRef SetPressureUnits As String)
		
		Select Case SetFlowType
			Case 0
				TargetFlowLabel.Text = "Volumetric Flow Rate (" & SetFlowUnits & ")"
			Case 1
				TargetFlowLabel.Text = "Mass Flow Rate (" & SetFlowUnits & ")"
		End Select
		
		Select Case SetPrssureType
			Case 0
				TargetPressureLabel.Text = "Delta Head (" & SetPressureUnits & ") vs. "
			Case 1
				TargetPressureLabel.Text = "Delta Pressure (" & SetPressureUnits & ") vs. "
			Case -9999
				TargetPressureLabel.Text = SetPressureUnits & " vs. "
		End Select
		
	End Sub
	
	
	
	''' <summary>
	''' Sends F2 to PumpForm_KeyDown twice in a row, but not during loading, so an F2 action that
	''' toggles is applied and then reversed.
	''' </summary>
	Private Sub ToggleHighlightTwice()
		
		If LoadFlag = False Then
			PumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
			PumpForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
		End If
		
	End Sub
End Class
