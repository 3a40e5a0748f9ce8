' Event handlers for a control valve form's buttons and option buttons, which keep the form's
' controls, unit lists and tabs consistent with the selected options. Most handlers read the
' current checked state of a sibling option group rather than the event arguments, so the result
' depends only on which option is checked now. The shared field PreviousType records the last
' transient start mode (0 time, 1 single, 2 dual cyclic, 3 dual sequential), so a mode handler
' rebuilds only the event frames that the previous mode had hidden. IsLoadingUnits is held True
' while a unit combo is refilled and cleared before ValidateControlInputs runs. LoadFlag is
' checked so that custom-list checks and field clearing are skipped while the form is loading.
Option Strict Off
Option Explicit On

Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Spreadsheet
Imports DevExpress.Utils
Imports DevExpress.XtraCharts.Native
Imports Microsoft.VisualBasic.FileIO
Imports ARRoW.Arrow
Imports System.Math
Partial Friend Class ControlValve_Form
	Inherits System.Windows.Forms.Form
	Implements iCommonJunctionForm
	Implements iCommonJunctionTransientform

	''' <summary>
	''' Inverts the constraint list selection, then repeats the cost-option check, so the check sees
	''' the selection count after the change.
	''' </summary>
	Private Sub BTN_SelectConstraint_Invert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectConstraint_Invert.Click
		
		' Mode 1 is passed from this Invert button, and the None button below passes 0.
		ListSelect(1, LST_Constraints, True)
		' Pairs passed by cost option: DoNotInclude (-1, 0), CostReportOnly (0, 1), All (1, 2). If
		' no cost option is checked, no check is made.
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
		End If
	End Sub
	
	''' <summary>
	''' Clears the constraint selection and then repeats the same cost-option check with the new
	''' count, which is normally zero.
	''' </summary>
	Private Sub BTN_SelectConstraint_None_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SelectConstraint_None.Click
		ListSelect(0, LST_Constraints, True)
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
		End If
	End Sub
	
	''' <summary>
	''' Graphs the valve's open-percent data, with Cv or Kv as the Y label, and adds a flow-area
	''' line when any second-column value is flagged.
	''' </summary>
	Private Sub BTN_ShowCVOpenPctGraph_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_ShowCVOpenPctGraph.Click
		' Copies the form's data into OpenPctInfo first, so the scan and the graph use the current
		' entries and not stale ones.
		TransferOpenPctData()
		
		' Stays False when NumDataPoints is 0 or when no point in column 2 exceeds the threshold.
		Dim breakCrvs As Boolean = False
        
        With FormJctObj.JControlValve.OpenPctInfo
            For cnt As Integer = 1 To .NumDataPoints
                ' Stops at the first point whose column-2 value is above the threshold from
                ' GetSpecialOutputFlags(0, True), because one such point is enough to choose the
                ' two-line graph.
                If .YValue(cnt, 2) > Common_Mod.GetSpecialOutputFlags(0, True) Then
                    breakCrvs = True
                    Exit For
                End If
            Next
        End With
		
		' Cv, None and K all use the "Cv" label. Only KvConstant uses "Kv". If none of these four
		' options is checked, no graph is shown.
		If OPT_Loss_Cv.Checked Or OPT_Loss_None.Checked Or OPT_Loss_K.Checked Then
			If breakCrvs Then
				' The legend text takes the unit from the flow area combo, for example "Flow Area
				' (" & unit & ")". The 2 passed with it selects the two-line form, and the other
				' branch passes 0 with empty labels.
				Dim LineAFormatted As String = "Flow Area (" & CMB_FlowAreaUnits.Text & ")"
				DisplayQuickGraphData(Me, FormJctObj.JControlValve.OpenPctInfo, "Open Percent", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 2, LineAFormatted, "Cv", "Flow Area", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
			Else
				DisplayQuickGraphData(Me, FormJctObj.JControlValve.OpenPctInfo, "Open Percent", "Cv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
			End If
		ElseIf OPT_Loss_KvConstant.Checked Then 
			If breakCrvs Then
				Dim LineAFormatted As String = "Flow Area (" & CMB_FlowAreaUnits.Text & ")"
				DisplayQuickGraphData(Me, FormJctObj.JControlValve.OpenPctInfo, "Open Percent", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 2, LineAFormatted, "Kv", "Flow Area", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
			Else
				DisplayQuickGraphData(Me, FormJctObj.JControlValve.OpenPctInfo, "Open Percent", "Kv", "Junction J" & ToSTR(FormJctObj.Number), 0, "", "", "", 1.0F, -1.0F, 100000.0F, -1.0F, -1.0F, True)
			End If
		End If
		
	End Sub
	
	''' <summary>
	''' Runs on both check and uncheck. The cost database controls are enabled only when the cost
	''' data type is monetary, and the optimization check then follows whichever cost option is
	''' checked now.
	''' </summary>
	Private Sub OPT_IncludeCost_All_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_IncludeCost_All.CheckedChanged
		If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
			LBL_CostDBDesc.Enabled = True
			LST_CostsInfo.Enabled = True
			BTN_SetJctCost.Enabled = True
		Else
			LBL_CostDBDesc.Enabled = False
			LST_CostsInfo.Enabled = False
			BTN_SetJctCost.Enabled = False
		End If
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
		End If
	End Sub
	
	''' <summary>
	''' Same logic as the All handler. Both non-excluding cost options enable the cost controls only
	''' for monetary cost data.
	''' </summary>
	Private Sub OPT_IncludeCost_CostReportOnly_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_IncludeCost_CostReportOnly.CheckedChanged
		If CostSettings.CostDataType = optobjCategoryEnum.optobjCatMonetary Then
			LBL_CostDBDesc.Enabled = True
			LST_CostsInfo.Enabled = True
			BTN_SetJctCost.Enabled = True
		Else
			LBL_CostDBDesc.Enabled = False
			LST_CostsInfo.Enabled = False
			BTN_SetJctCost.Enabled = False
		End If
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
		End If
	End Sub
	
	''' <summary>
	''' Excluding cost always disables the cost controls, whatever the cost data type, and then the
	''' shared check by current option runs.
	''' </summary>
	Private Sub OPT_IncludeCost_DoNotInclude_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_IncludeCost_DoNotInclude.CheckedChanged
		LBL_CostDBDesc.Enabled = False
		LST_CostsInfo.Enabled = False
		BTN_SetJctCost.Enabled = False
		If OPT_IncludeCost_DoNotInclude.Checked Then
			CheckOptimizationOnTab(TAB_Sizing, -1, 0, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_CostReportOnly.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 0, 1, LST_Constraints.SelectedItems.Count)
		ElseIf OPT_IncludeCost_All.Checked Then 
			CheckOptimizationOnTab(TAB_Sizing, 1, 2, LST_Constraints.SelectedItems.Count)
		End If
	End Sub
	
	''' <summary>
	''' Acts only for the option being checked, so the uncheck event of the other option does not
	''' reload the units twice.
	''' </summary>
	Private Sub OPT_InitialPressure_Head_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InitialPressure_Head.CheckedChanged
		If OPT_InitialPressure_Head.Checked Then
			Me.IsLoadingUnits = True
			' Selector 0 loads head units into the combo. The Pressure handler below passes 1.
			LoadInitialPressureUnits(0, CMB_InitialPressureUnits, False)
			Me.IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub
	
	Private Sub OPT_InitialPressure_Pressure_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_InitialPressure_Pressure.CheckedChanged
		If OPT_InitialPressure_Pressure.Checked Then
			Me.IsLoadingUnits = True
			LoadInitialPressureUnits(1, CMB_InitialPressureUnits, False)
			Me.IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub
	
	''' <summary>
	''' Disables the linking frame controls and the CV list label. Custom junctions are reloaded
	''' only outside form loading.
	''' </summary>
	Private Sub OPT_Optimize_DoNotOptimize_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Optimize_DoNotOptimize.CheckedChanged
		Dim optoB As Boolean = False
		EnableControlsInContainer(Me, FRM_Linking, optoB, False, True)
		LBL_CVList.Enabled = optoB
		LBL_CVList.Enabled = optoB
        If LoadFlag = False Then LoadCustomJcts()
    End Sub
	
	''' <summary>
	''' The Optimize counterpart enables the same controls.
	''' </summary>
	Private Sub OPT_Optimize_Optimize_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_Optimize_Optimize.CheckedChanged
		Dim optoB As Boolean = True
        EnableControlsInContainer(Me, FRM_Linking, optoB, False, True)
		LBL_CVList.Enabled = optoB
		LBL_CVList.Enabled = optoB
		If LoadFlag = False Then LoadCustomJcts()
    End Sub
	
	''' <summary>
	''' Switches to two events, raised cyclically. When it comes from time mode (0), the first event
	''' frame is rebuilt. When it comes from time or single (0 or 1), the second event frame is
	''' rebuilt too. When the mode was already 2, the tabs are left alone.
	''' </summary>
	Private Sub OPT_StartTransient_DualCyclic_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_DualCyclic.CheckedChanged
		
		If Not PreviousType = 2 Then
			If PreviousType = 0 Then
				'if coming from time use, hide the events frame control and then gpu events/ frame back on
				HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
				LoadEventsinCombo(CMB_EventParameter_FirstEvent)
				FRM_EventTab_FirstEvent.Visible = True
				CMB_EventParameter_FirstEvent.Visible = True
				LBL_EventParameter_FirstEvent.Visible = True
			End If
			If PreviousType <= 1 Then
				'if coming from time or single, hide all controls in secon events frame and then put them back on
				HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
				LoadEventsinCombo(CMB_EventParameter_SecondEvent)
				FRM_EventTab_SecondEvent.Visible = True
				CMB_EventParameter_SecondEvent.Visible = True
				LBL_EventParameter_SecondEvent.Visible = True
			End If
			
			' Both event tabs and both transient tabs are shown and renamed with "First" and
			' "Second", and the first tab of each is selected.
			TAB_Event_FirstEvent.TabVisible = True
			TAB_Event.SelectedTab = TAB_Event_FirstEvent
			TAB_Event_SecondEvent.TabVisible = True
			
			TAB_ControlTransientData_SecondTransient.TabVisible = True
			
			TAB_Event_FirstEvent.Text = "First Event"
			TAB_Event_SecondEvent.Text = "Second Event"
			
			TAB_ControlTransientData_FirstTransient.Text = "First Transient"
			TAB_ControlTransientData_SecondTransient.Text = "Second Transient"
			TAB_ControlTransientData.SelectedTab = TAB_ControlTransientData_FirstTransient
			TAB_Event.Visible = True
		End If
		PreviousType = 2
		' Highlighting is refreshed only when it is on.
		If HighlightOn <> 0 Then ToggleHighlightTwice()
	End Sub
	''' <summary>
	''' Same rebuild as dual cyclic, but it records mode 3. A switch between the two dual modes
	''' therefore rebuilds no frames, only the tab visibility and titles.
	''' </summary>
	Private Sub OPT_StartTransient_DualSequential_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_DualSequential.CheckedChanged
		If Not PreviousType = 3 Then
			If PreviousType = 0 Then
				'if coming from time use, hide the events frame control and then gpu events/ frame back on
				HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
				LoadEventsinCombo(CMB_EventParameter_FirstEvent)
				FRM_EventTab_FirstEvent.Visible = True
				CMB_EventParameter_FirstEvent.Visible = True
				LBL_EventParameter_FirstEvent.Visible = True
			End If
			If PreviousType <= 1 Then
				'if coming from time or single, hide all controls in secon events frame and then put them back on
				HideAllControlsinFrame(Me, FRM_EventTab_SecondEvent)
				LoadEventsinCombo(CMB_EventParameter_SecondEvent)
				FRM_EventTab_SecondEvent.Visible = True
				CMB_EventParameter_SecondEvent.Visible = True
				LBL_EventParameter_SecondEvent.Visible = True
			End If
			
			TAB_Event_FirstEvent.TabVisible = True
			TAB_Event.SelectedTab = TAB_Event_FirstEvent
			TAB_Event_SecondEvent.TabVisible = True
			TAB_ControlTransientData_SecondTransient.TabVisible = True
			TAB_ControlTransientData_FirstTransient.Text = "First Transient"
			TAB_ControlTransientData_SecondTransient.Text = "Second Transient"
			TAB_Event_FirstEvent.Text = "First Event"
			TAB_Event_SecondEvent.Text = "Second Event"
			TAB_ControlTransientData.SelectedTab = TAB_ControlTransientData_FirstTransient
			TAB_Event.Visible = True
		End If
		PreviousType = 3
		If HighlightOn <> 0 Then ToggleHighlightTwice()
	End Sub
	''' <summary>
	''' Single event mode. Only the first event frame needs rebuilding, and only when coming from
	''' time mode. The second event and second transient tabs are hidden and the remaining tabs get
	''' unnumbered titles.
	''' </summary>
	Private Sub OPT_StartTransient_Single_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_Single.CheckedChanged
		
		If Not PreviousType = 1 Then
			If PreviousType = 0 Then
				'if coming from time use, hide the events frame control and then gpu events/ frame back on
				HideAllControlsinFrame(Me, FRM_EventTab_FirstEvent)
				LoadEventsinCombo(CMB_EventParameter_FirstEvent)
				FRM_EventTab_FirstEvent.Visible = True
				CMB_EventParameter_FirstEvent.Visible = True
				LBL_EventParameter_FirstEvent.Visible = True
			End If
			TAB_Event_FirstEvent.TabVisible = True
			TAB_Event.SelectedTab = TAB_Event_FirstEvent
			TAB_Event_SecondEvent.TabVisible = False
			TAB_ControlTransientData_SecondTransient.TabVisible = False
			TAB_ControlTransientData_FirstTransient.Text = "Transient"
			TAB_Event_FirstEvent.Text = "Event"
			TAB_Event.Visible = True
			' In this handler PreviousType and the highlight refresh are updated only inside the
			' mode-change branch.
			PreviousType = 1
			If HighlightOn <> 0 Then ToggleHighlightTwice()
		End If
	End Sub
	
	''' <summary>
	''' Time mode hides the event tabs and the second transient tab. When the option is checked, the
	''' first transient row is loaded. When it is unchecked, that row's back color is reset to
	''' white.
	''' </summary>
	Private Sub OPT_StartTransient_Time_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_StartTransient_Time.CheckedChanged
		
		If Not OPT_StartTransient_Time.Checked Then
			With GRD_ControlTransientData_FirstTransient
				' Sets the back color of row 1 from column 1 to the last column (Cols - 1) in one
				' range call.
				.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, 1, 1, 1, .Cols - 1) = System.Drawing.Color.White ' back to normal
			End With
		Else
			LoadTransientFirstRow(GRD_ControlTransientData_FirstTransient)
		End If
		TAB_Event.Visible = False
		TAB_ControlTransientData_SecondTransient.TabVisible = False
		TAB_ControlTransientData_FirstTransient.Text = "Transient"
		' PreviousType is set to 0 on both check and uncheck of this option.
		PreviousType = 0
		If HighlightOn <> 0 Then ToggleHighlightTwice()
	End Sub
	
	''' <summary>
	''' Absolute and relative transient options only change the transient grid headers, so each of
	''' them just reloads the headers.
	''' </summary>
	Private Sub OPT_AbsoluteTransient_Absolute_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		LoadTransientGridHeaders()
	End Sub
	
	Private Sub OPT_AbsoluteTransient_Relative_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		LoadTransientGridHeaders()
	End Sub
	
	Private Sub OPT_AbsoluteTransientFailure_Absolute_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		LoadTransientGridHeaders()
	End Sub
	
	Private Sub OPT_AbsoluteTransientFailure_Relative_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		LoadTransientGridHeaders()
	End Sub
	
	''' <summary>
	''' Reselects the units the user had after the unit list is swapped, for override functions 1
	''' and 2. For function 3 the list becomes volumetric flow units and no reselection is made. Any
	''' other value leaves the units unchanged.
	''' </summary>
	Private Sub OPT_OverrideType_Head_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_OverrideType_Head.CheckedChanged
		' In EXE_Mode errors in this handler are skipped so the form keeps working.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' Saved before the combo is refilled, because the reload replaces the text.
		Dim Units As String = CMB_OverrideUnits.Text
		
		Select Case CMB_OverrideFunction.RENVEVIAListSelectedValue
			Case 1, 2 'Pump Transient
				Load_Length_Units(CMB_OverrideUnits)
				SetListIndexToUnits(CMB_OverrideUnits, Units)
				' Makes sure one stagnation/static option is selected, with Static as the default
				' when neither is checked.
				If (OPT_OverrideStagnation_Stagnation.Checked = False) And (OPT_OverrideStagnation_Static.Checked = False) Then
					OPT_OverrideStagnation_Static.Checked = True
				End If
			Case 3 'Control Valve
				Load_VolumetricFlowRate_Units(CMB_OverrideUnits)
		End Select
		
		If HighlightOn Then ToggleHighlightTwice()
		
		
		LoadTransientGridHeaders()
	End Sub
	
	''' <summary>
	''' Pressure counterpart: functions 1 and 2 get pressure units, and function 3 gets mass flow
	''' units.
	''' </summary>
	Private Sub OPT_OverrideType_Pressure_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_OverrideType_Pressure.CheckedChanged
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim Units As String = CMB_OverrideUnits.Text
		
		Select Case CMB_OverrideFunction.RENVEVIAListSelectedValue
			Case 1, 2 'Pump Transient
				Load_Pressure_Units(CMB_OverrideUnits)
				SetListIndexToUnits(CMB_OverrideUnits, Units)
				If (OPT_OverrideStagnation_Stagnation.Checked = False) And (OPT_OverrideStagnation_Static.Checked = False) Then
					OPT_OverrideStagnation_Static.Checked = True
				End If
			Case 3 'Control Valve
				Load_MassFlowRate_Units(CMB_OverrideUnits)
		End Select
		
		If HighlightOn Then ToggleHighlightTwice()
		
		
		LoadTransientGridHeaders()
	End Sub
	
	''' <summary>
	''' Maps the valve type option to 0 PRV, 1 PSV, 2 FCV or 3 PDCV. With no valve type checked the
	''' value stays 0 and is treated as PRV. Types 0, 1 and 3 get length units, and FCV (2) gets
	''' volumetric flow units.
	''' </summary>
	Private Sub OPT_ControlType_Head_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_ControlType_Head.CheckedChanged
		If OPT_ControlType_Head.Checked Then
			Me.IsLoadingUnits = True
			If EXE_Mode Then
				On Error Resume Next
			End If
			Dim CurrentValveType As Integer
			' The custom list is checked only outside form loading.
			If LoadFlag = False Then
				ChkCustomVal(CMB_CustomList)
			End If
			If OPT_ValveType_PRV.Checked Then
				CurrentValveType = 0
			ElseIf OPT_ValveType_PSV.Checked Then 
				CurrentValveType = 1
			ElseIf OPT_ValveType_FCV.Checked Then 
				CurrentValveType = 2
			ElseIf OPT_ValveType_PDCV.Checked Then 
				CurrentValveType = 3
			End If
			
			Dim Units As String = CMB_ControlUnits.Text
			
			If OPT_ValveType_PRV.Checked Or OPT_ValveType_PSV.Checked Then
				UpdateStagnationSetpointRadioButtons()
			End If
			If CurrentValveType <= 1 Or CurrentValveType = 3 Then
				Load_Length_Units(CMB_ControlUnits)
				SetListIndexToUnits(CMB_ControlUnits, Units)
				' Only PRV and PSV have a stagnation setting, so the Static default is applied for
				' them and not for PDCV.
				If CurrentValveType <= 1 Then
					If (OPT_Stagnation_Stagnation.Checked = False) And (OPT_Stagnation_Static.Checked = False) Then
						OPT_Stagnation_Static.Checked = True
					End If
				End If
			Else
				Load_VolumetricFlowRate_Units(CMB_ControlUnits)
			End If
			' Highlighting is refreshed here only when HighlightOn equals -1.
			If HighlightOn = -1 Then ToggleHighlightTwice()
			LoadTransientGridHeaders()
			If (OPT_ValveType_PDCV.Checked) Then
				LBL_Control.Text = "Head (HGL/EGL) Drop:"
			End If
			
			' Cleared before validation, so ValidateControlInputs runs with the final unit list
			' and not in loading state.
			Me.IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub
	
	''' <summary>
	''' Pressure counterpart with the same valve type mapping. For example, PDCV (3) loads
	''' differential pressure units, PRV and PSV load pressure units, and FCV (2) loads mass flow
	''' units.
	''' </summary>
	Private Sub OPT_ControlType_Pressure_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OPT_ControlType_Pressure.CheckedChanged
		If OPT_ControlType_Pressure.Checked Then
			Me.IsLoadingUnits = True
			If EXE_Mode Then
				On Error Resume Next
			End If
			Dim CurrentValveType As Integer
			If LoadFlag = False Then
				ChkCustomVal(CMB_CustomList)
			End If
			If OPT_ValveType_PRV.Checked Then
				CurrentValveType = 0
			ElseIf OPT_ValveType_PSV.Checked Then 
				CurrentValveType = 1
			ElseIf OPT_ValveType_FCV.Checked Then 
				CurrentValveType = 2
			ElseIf OPT_ValveType_PDCV.Checked Then 
				CurrentValveType = 3
			End If
			
			Dim Units As String = CMB_ControlUnits.Text
			
			If OPT_ValveType_PRV.Checked Or OPT_ValveType_PSV.Checked Then
				UpdateStagnationSetpointRadioButtons()
			End If
			If CurrentValveType <= 1 Or CurrentValveType = 3 Then
				If CurrentValveType = 3 Then
					Load_PressureDifferential_Units(CMB_ControlUnits)
				Else
					Load_Pressure_Units(CMB_ControlUnits)
				End If
				SetListIndexToUnits(CMB_ControlUnits, Units)
				If CurrentValveType <= 1 Then
					If (OPT_Stagnation_Stagnation.Checked = False) And (OPT_Stagnation_Static.Checked = False) Then
						OPT_Stagnation_Static.Checked = True
					End If
				End If
			Else
				Load_MassFlowRate_Units(CMB_ControlUnits)
			End If
			If HighlightOn = -1 Then ToggleHighlightTwice()
			LoadTransientGridHeaders()
			If (OPT_ValveType_PDCV.Checked) Then
				LBL_Control.Text = "Pressure Drop:"
			End If
			Me.IsLoadingUnits = False
			ValidateControlInputs()
		End If
	End Sub
	
	''' <summary>
	''' The loss handlers act only for the option being checked. Each passes its loss model to
	''' SetLossModelFields: Cv gives lossModelSpecific, K gives lossModelKConstant and None gives
	''' lossModelNone.
	''' </summary>
	Private Sub OPT_Loss_Cv_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		If OPT_Loss_Cv.Checked = False Then Exit Sub
		SetLossModelFields(lossModelEnum.lossModelSpecific)
	End Sub
	
	Private Sub OPT_Loss_K_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		If OPT_Loss_K.Checked = False Then Exit Sub
		SetLossModelFields(lossModelEnum.lossModelKConstant)
	End Sub
	
	Private Sub OPT_Loss_None_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		If OPT_Loss_None.Checked = False Then Exit Sub
		SetLossModelFields(lossModelEnum.lossModelNone)
	End Sub
	
	''' <summary>
	''' Sets the form up for a flow control valve. The control type options are relabelled as flow
	''' rates, and the stagnation and failure-outlet frames are disabled while the action, loss and
	''' open-percent frames are enabled.
	''' </summary>
	Private Sub OPT_ValveType_FCV_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		Dim optoB As Boolean = OPT_ValveType_FCV.Checked
		If optoB = True Then
			Dim CurrentCoefficient As String
			Dim txtCurrentLoss As String
			Dim chkCurrentAlwaysInclude As Integer
			If LoadFlag = False Then
				ChkCustomVal(CMB_CustomList)
			End If
			' The loss text and the always-control state are saved here because the frame resets
			' below can change them, and they are restored afterwards.
			txtCurrentLoss = TXT_Loss.Text.Trim
			chkCurrentAlwaysInclude = CHK_AlwaysControl.CheckState
			OPT_ControlType_Head.Text = "Volumetric Flow &Rate (at inlet)"
			OPT_ControlType_Pressure.Text = "Ma&ss Flow Rate"
			ClearOptions(FRM_Control)
			' Checking Pressure raises OPT_ControlType_Pressure_CheckedChanged. With FCV checked
			' the valve type there is 2, so the control units become mass flow units.
			OPT_ControlType_Pressure.Checked = True
			ArrangeSetpointFrame()
			LBL_Control.Text = "Flo&w Setpoint:"
			EnableControlsInContainer(Me, FRM_Stag, False, False, True)
			EnableControlsInContainer(Me, FRM_Action, True, False, True)
			EnableControlsInContainer(Me, FRM_FailureOutlet, False, False, True)
			EnableControlsInContainer(Me, FRM_Loss, True, False, True)
			TXT_Loss.Text = txtCurrentLoss
			EnableControlsInContainer(Me, FRM_OpenPct, True, False, True)
			CHK_AlwaysControl.CheckState = chkCurrentAlwaysInclude
			' Unchecking and then checking forces a state change, so the check event is raised
			' even when the box was already checked.
			CHK_DefaultFailure.CheckState = CheckState.Unchecked : CHK_DefaultFailure.CheckState = CheckState.Checked
			FRM_FailureInlet.Text = "Action If Insufficient Pressure"
			SetUpRateLimitsGrid()
			SetRateGridEditColors()
			FRM_Stag.Visible = False
			' The setpoint text is cleared only for a user change, so a value loaded with the form
			' is kept.
			If LoadFlag = False Then
				TXT_Control.Text = ""
			End If
			With TXT_Control
				' Focus and select-all are applied only to a visible, enabled box, and the
				' selection is made only when the box has text.
				If .Enabled = True And .Visible = True Then
					.Focus()
					If Not String.IsNullOrEmpty(.Text) Then
						.SelectionStart = 0
						.SelectionLength = .Text.Length
					End If
				End If
			End With
			If HighlightOn <> 0 Then ToggleHighlightTwice() 'Issue # 96
			SetConnectedPipeLabels()
			LoadOverrideFunctions()
			LoadTransientGridHeaders()
		End If
	End Sub
End Class
