' Responds to the relief valve form's valve-type buttons (exit, inline exit, internal) and
' loss-model buttons (Cv or Kv constant, Cv or Kv variable, K constant), and does work only when a
' button becomes checked. The valve-type handlers save the pressure text and unit choices,
' reselect the units, write a value back only where its unit was found again, reset the control
' type to pressure and re-enable the exit pressure frame. The loss handlers set the curve-fit type
' on the shared FormJctObj, arrange the loss controls through Junction_Mod.LossControlArrangement
' (0 for constant models, 1 for variable ones), relabel the loss fields and show or hide the
' valve-coefficient inputs. They then set up the curve tabs according to IsAutomatedSizingUsedAny
' and rebuild the Cv/xT grid. LoadFlag keeps loading from calling ChkCustomVal or writing the fit
' type, and EXE_Mode turns on Resume Next so that a failing step is skipped.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class ReliefValve_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iSpecWinCurveData
	Implements Junction_Mod.iSpecWinOptimization
	Implements Junction_Mod.iFillingDraining
	
	''' <summary>
	''' Its Top is the vertical anchor for FRM_Loss in every constant loss mode.
	''' </summary>
	Public WithEvents FRM_LossModel As System.Windows.Forms.GroupBox
	''' <summary>
	''' Made visible by the constant loss handlers; the variable handlers focus and flash it when it
	''' is visible and enabled outside loading.
	''' </summary>
	Public WithEvents BTN_Constants As System.Windows.Forms.Button
	''' <summary>
	''' Enabled for the Cv and Kv modes and disabled for K, where the Cv-specific inputs are hidden.
	''' </summary>
	Public WithEvents BTN_CVInfo As System.Windows.Forms.Button
	''' <summary>
	''' Every valve-type handler checks this button, so the pressure control type resets whenever
	''' the valve type changes.
	''' </summary>
	Public WithEvents OPT_PressureControlType_Pressure As System.Windows.Forms.RadioButton
	
	''' <summary>
	''' Exit valve: runs ConfigureReliefValveControls(False), reloads the back pressure unit list
	''' and restores both pressure fields where their units are found again.
	''' </summary>
	Private Sub OPT_ValveType_Exit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ValveType_Exit.CheckedChanged
		
		' Resume Next is set only in EXE_Mode; otherwise an error leaves this handler.
		If EXE_Mode Then On Error Resume Next
		
		' Clearing only drops the highlight; all setup happens in the checked branch.
		If OPT_ValveType_Exit.Checked = False Then
			OPT_ValveType_Exit.BackColor = System.Drawing.SystemColors.Control ' was CmdChildFormBackColor
		Else
			OPT_ValveType_Exit.BackColor = System.Drawing.Color.LightYellow
			
			ConfigureReliefValveControls(False)
			
			' The "None" defaults are overwritten a few lines below by the combo texts.
			Dim PreviousPressureUnits As String = "None"
			Dim PreviousBackPressureUnits As String = "None"
			
			Dim BackPressure, Pressure, Overpressure, BlowdownPressure As String
			BackPressure = TXT_BackPressure.Text
			Pressure = TXT_Pressure.Text
			Overpressure = TXT_Overpressure.Text
			BlowdownPressure = TXT_BlowdownPressure.Text
			PreviousBackPressureUnits = CMB_BackPressureUnits.Text
			PreviousPressureUnits = CMB_PressureUnits.Text
			Dim PreviousOverpressureUnits As String = CMB_OverpressureUnits.Text
			Dim PreviousBlowdownPressureUnits As String = CMB_BlowdownPressureUnits.Text
			
			' ChkCustomVal runs only for changes made while not loading, so restoring a saved
			' state skips it.
			If LoadFlag = False Then
				Call Junction_Mod.ChkCustomVal(CMB_CustomList)
			End If
			
			' The unit and value snapshot above is taken before this reload so both can be
			' reapplied below.
			Call Units_Mod.Load_Pressure_Units(CMB_BackPressureUnits)
			
			' A saved value is written back only when Change_ComboBox_ListIndex reports that it
			' selected the old unit. For example, if the old unit is found, the saved text such as
			' "150" returns; if not, the field keeps whatever the combo change left, so a number
			' never shows against a different unit.
			If CommonControls.Change_ComboBox_ListIndex(CMB_PressureUnits, PreviousPressureUnits) Then TXT_Pressure.Text = Pressure
			If CommonControls.Change_ComboBox_ListIndex(CMB_BackPressureUnits, PreviousBackPressureUnits) Then TXT_BackPressure.Text = BackPressure
			
			' Setting this raises the pressure control type's own CheckedChanged, and that runs
			' before the exit pressure frame is enabled.
			OPT_PressureControlType_Pressure.Checked = True
			CommonControls.EnableControlsInContainer(Me, FRM_ExitPressure, True, , True)
			
			If HighlightOn Then
				ToggleHighlightTwice()
			End If
			' Pipe labels are set last, after all enable and visibility changes.
			SetConnectedPipeLabels()
		End If
		
	End Sub
	
	''' <summary>
	''' Inline exit: unlike the exit case, it enables the back pressure label, box and units itself
	''' and does not call ConfigureReliefValveControls.
	''' </summary>
	Private Sub OPT_ValveType_InlineExit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ValveType_InlineExit.CheckedChanged
		
		If EXE_Mode Then On Error Resume Next
		
		If OPT_ValveType_InlineExit.Checked = False Then
			OPT_ValveType_InlineExit.BackColor = System.Drawing.SystemColors.Control ' was CmdChildFormBackColor
		Else
			OPT_ValveType_InlineExit.BackColor = System.Drawing.Color.LightYellow
			
			Dim PreviousPressureUnits As String = "None"
			Dim PreviousBackPressureUnits As String = "None"
			
			Dim Pressure, BackPressure As String
			Pressure = TXT_Pressure.Text
			BackPressure = TXT_BackPressure.Text
			PreviousPressureUnits = CMB_PressureUnits.Text
			PreviousBackPressureUnits = CMB_BackPressureUnits.Text
			
			If LoadFlag = False Then
				Call Junction_Mod.ChkCustomVal(CMB_CustomList)
			End If
			
			' The back pressure controls are enabled before the unit list reloads so the restored
			' value lands in a usable box.
			LBL_BackPressure.Enabled = True
			TXT_BackPressure.Enabled = True
			CMB_BackPressureUnits.Enabled = True
			CommonControls.EnableTextBox(TXT_BackPressure, True)
			Call Units_Mod.Load_Pressure_Units(CMB_BackPressureUnits)
			
			If CommonControls.Change_ComboBox_ListIndex(CMB_PressureUnits, PreviousPressureUnits) Then TXT_Pressure.Text = Pressure
			If CommonControls.Change_ComboBox_ListIndex(CMB_BackPressureUnits, PreviousBackPressureUnits) Then TXT_BackPressure.Text = BackPressure
			
			OPT_PressureControlType_Pressure.Checked = True
			CommonControls.EnableControlsInContainer(Me, FRM_ExitPressure, True, , True)
			
			If HighlightOn Then
				ToggleHighlightTwice()
			End If
			SetConnectedPipeLabels()
		End If
		
	End Sub
	
	''' <summary>
	''' Internal valve: only the pressure unit is reselected; the back pressure unit list is neither
	''' reloaded nor restored.
	''' </summary>
	Private Sub OPT_ValveType_Internal_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles OPT_ValveType_Internal.CheckedChanged
		
		If EXE_Mode Then On Error Resume Next
		
		If OPT_ValveType_Internal.Checked = False Then
			OPT_ValveType_Internal.BackColor = System.Drawing.SystemColors.Control ' was CmdChildFormBackColor
		Else
			OPT_ValveType_Internal.BackColor = System.Drawing.Color.LightYellow
			
			Dim PreviousPressureUnits As String = "None"
			Dim PreviousBackPressureUnits As String = "None"
			
			Dim BackPressure, Pressure, Overpressure, BlowdownPressure As String
			BackPressure = TXT_BackPressure.Text
			Pressure = TXT_Pressure.Text
			Overpressure = TXT_Overpressure.Text
			BlowdownPressure = TXT_BlowdownPressure.Text
			PreviousBackPressureUnits = CMB_BackPressureUnits.Text
			PreviousPressureUnits = CMB_PressureUnits.Text
			Dim PreviousOverpressureUnits As String = CMB_OverpressureUnits.Text
			Dim PreviousBlowdownPressureUnits As String = CMB_BlowdownPressureUnits.Text
			
			If LoadFlag = False Then
				Call Junction_Mod.ChkCustomVal(CMB_CustomList)
			End If
			
			If CommonControls.Change_ComboBox_ListIndex(CMB_PressureUnits, PreviousPressureUnits) Then TXT_Pressure.Text = Pressure
			OPT_PressureControlType_Pressure.Checked = True
			CommonControls.EnableControlsInContainer(Me, FRM_ExitPressure, True, , True)
			
			If HighlightOn Then
				ToggleHighlightTwice()
			End If
			SetConnectedPipeLabels()
		End If
		
	End Sub
	
	''' <summary>
	''' Cv constant: polynomial fit, constant layout (arrangement 0), all Cv inputs shown, the Cv/xT
	''' grid reset and its frame disabled.
	''' </summary>
	Private Sub OPT_Loss_CvConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		If EXE_Mode Then On Error Resume Next
		If OPT_Loss_CvConstant.Checked = False Then Exit Sub
		
		If LoadFlag = False Then
			Call Junction_Mod.ChkCustomVal(CMB_CustomList)
		End If
		' The fit type is written only outside loading, so a loaded junction keeps its stored fit
		' type.
		If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
		
		Call Junction_Mod.LossControlArrangement(Me, 0)
		BTN_ConstantsArrow.Enabled = False
		BTN_Constants.Visible = True
		
		
		' The ampersand marks the label's access key.
		LBL_Loss.Text = "C&v:"
		LBL_FullOpenLoss.Text = "Full Open Cv:"
		LBL_PictureCv.Text = "Cv"
		
		FRM_Loss.Visible = True
		FRM_CdALoss.Visible = False
		
		' The loss frame moves up to the loss-model group's position.
		FRM_Loss.Top = FRM_LossModel.Top
		' This places the restricted-area frame 8 pixels right of the base area box; for example,
		' Left 100 and Width 80 give 188.
		FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 8
		
		LBL_xt.Visible = True
		TXT_xt.Visible = True
		BTN_CVInfo.Enabled = True
		BTN_FLInfo.Visible = True
		BTN_FDInfo.Visible = True
		BTN_IDInfo.Visible = True
		BTN_CVGuide.Visible = True
		LBL_FD.Visible = True
		LBL_FDOptional.Visible = True
		TXT_FD.Visible = True
		LBL_FL.Visible = True
		LBL_FLOptional.Visible = True
		TXT_FL.Visible = True
		LBL_ID.Visible = True
		LBL_IDOptional.Visible = True
		TXT_ID.Visible = True
		CMB_IDUnits.Visible = True
		
		BTN_ConstantsArrow.Enabled = False
		CommonControls.EnableControlsInContainer(Me, FRM_RestrictedArea, True, , True)
		
		' Only the exact text "0" is blanked, so a value such as "0.0" stays.
		If TXT_Loss.Text = "0" Then TXT_Loss.Text = ""
		' With automated sizing, only the first tab (index 0) stays reachable and pages 1 and 2
		' are hidden; otherwise the whole tab control is hidden.
		If IsAutomatedSizingUsedAny() Then
			TAB_Curve.Enabled = True 'added 2/25/19
			TAB_Curve.Visible = True
			ResizeLossMultipliersControlsForArrowANS(True)
			
			TAB_Curve_Graph.TabVisible = False
			TAB_Curve_ParametersAndConstants.TabVisible = False
			TAB_Curve.SelectedIndex = 0
			TAB_Curve.TabPages(1).Visible = False
			TAB_Curve.TabPages(2).Visible = False
		Else
			TAB_Curve.Visible = False
		End If
		' The multiplier headers load with the "Cv" label to match the relabelled loss field.
		Call Junction_Mod.SpecWindowLoadMultiplierHeaders(CType(Me, Junction_Mod.iSpecWinOptimization), True, "Cv", True, False, False, 0)
		With TXT_Loss
			' Focus is tried only when the box is both enabled and visible.
			If ((.Enabled = True) And (.Visible = True)) Then .Focus()
		End With
		
		If HighlightOn Then
			ToggleHighlightTwice()
		End If
		
		' Clearing content wipes every cell, so the headers are loaded again right after.
		GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
		
		LoadCvXtGridHeaders()
		
		' In constant modes the Cv/xT frame stays disabled; the variable modes enable it.
		FRM_Cv_Xt.Enabled = False
	End Sub
	
	
	''' <summary>
	''' Kv constant: the same as Cv constant but with Kv labels, and it also enables the loss
	''' multipliers tab when automated sizing is used.
	''' </summary>
	Private Sub OPT_Loss_KvConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		If EXE_Mode Then On Error Resume Next
		If OPT_Loss_KvConstant.Checked = False Then Exit Sub
		
		If LoadFlag = False Then
			Call Junction_Mod.ChkCustomVal(CMB_CustomList)
		End If
		If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
		
		Call Junction_Mod.LossControlArrangement(Me, 0)
		BTN_ConstantsArrow.Enabled = False
		BTN_Constants.Visible = True
		
		
		LBL_Loss.Text = "K&v:"
		LBL_FullOpenLoss.Text = "Full Open Kv:"
		LBL_PictureCv.Text = "Kv"
		
		FRM_Loss.Visible = True
		FRM_CdALoss.Visible = False
		
		FRM_Loss.Top = FRM_LossModel.Top
		FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 8
		
		LBL_xt.Visible = True
		TXT_xt.Visible = True
		BTN_CVInfo.Enabled = True
		BTN_FLInfo.Visible = True
		BTN_FDInfo.Visible = True
		BTN_IDInfo.Visible = True
		BTN_CVGuide.Visible = True
		LBL_FD.Visible = True
		LBL_FDOptional.Visible = True
		TXT_FD.Visible = True
		LBL_FL.Visible = True
		LBL_FLOptional.Visible = True
		TXT_FL.Visible = True
		LBL_ID.Visible = True
		LBL_IDOptional.Visible = True
		TXT_ID.Visible = True
		CMB_IDUnits.Visible = True
		
		BTN_ConstantsArrow.Enabled = False
		CommonControls.EnableControlsInContainer(Me, FRM_RestrictedArea, True, , True)
		
		If TXT_Loss.Text = "0" Then TXT_Loss.Text = ""
		If IsAutomatedSizingUsedAny() Then
			TAB_Curve.Enabled = True
			TAB_Curve.Visible = True
			ResizeLossMultipliersControlsForArrowANS(True)
			
			TAB_Curve_Graph.TabVisible = False
			TAB_Curve_ParametersAndConstants.TabVisible = False
			TAB_Curve_LossMultipliers.Enabled = True
			TAB_Curve.SelectedIndex = 0
			TAB_Curve.TabPages(1).Visible = False
			TAB_Curve.TabPages(2).Visible = False
		Else
			TAB_Curve.Visible = False
		End If
		Call Junction_Mod.SpecWindowLoadMultiplierHeaders(CType(Me, Junction_Mod.iSpecWinOptimization), True, "Kv", True, False, False, 0)
		With TXT_Loss
			If ((.Enabled = True) And (.Visible = True)) Then .Focus()
		End With
		
		If HighlightOn Then
			ToggleHighlightTwice()
		End If
		
		GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
		
		LoadCvXtGridHeaders()
		
		FRM_Cv_Xt.Enabled = False
	End Sub
	
	''' <summary>
	''' Cv variable: XY interpolation fit, variable layout (arrangement 1), curve data shown and the
	''' Cv/xT grid enabled.
	''' </summary>
	Private Sub OPT_Loss_CvVariable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		If EXE_Mode Then On Error Resume Next
		If OPT_Loss_CvVariable.Checked = False Then Exit Sub
		
		If LoadFlag = False Then
			Call Junction_Mod.ChkCustomVal(CMB_CustomList)
			' Both the custom-list check and the fit-type change are skipped while loading.
			FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation
		End If
		
		Call Junction_Mod.LossControlArrangement(Me, 1)
		BTN_ConstantsArrow.Enabled = False
		LBL_Loss.Text = "C&v:"
		LBL_FullOpenLoss.Text = "Full Open Cv:"
		LBL_PictureCv.Text = "Cv"
		
		FRM_Loss.Visible = False 'turns on inside
		FRM_CdALoss.Visible = False
		OPT_LinearLoss.Enabled = True
		FRM_Loss.Visible = True
		
		LBL_xt.Visible = True
		TXT_xt.Visible = True
		BTN_CVInfo.Enabled = True
		BTN_FLInfo.Visible = True
		BTN_FDInfo.Visible = True
		BTN_IDInfo.Visible = True
		BTN_CVGuide.Visible = True
		LBL_FD.Visible = True
		LBL_FDOptional.Visible = True
		TXT_FD.Visible = True
		LBL_FL.Visible = True
		LBL_FLOptional.Visible = True
		TXT_FL.Visible = True
		LBL_ID.Visible = True
		LBL_IDOptional.Visible = True
		TXT_ID.Visible = True
		CMB_IDUnits.Visible = True
		FRM_Cv_Xt.Text = "Valve Cv/xT Data"
		
		CommonControls.EnableControlsInContainer(Me, FRM_RestrictedArea, True, , True)
		
		If TXT_Loss.Text = "0" Then TXT_Loss.Text = ""
		TAB_Curve_Graph.TabVisible = True
		TAB_Curve_ParametersAndConstants.TabVisible = True
		
		' This reads the linear choice from before the reset below, so the tab's visibility
		' follows the earlier selection.
		If OPT_LinearLoss.Checked Then
			TAB_Curve.Visible = False
		Else
			TAB_Curve.Visible = True
		End If
		' Automated sizing opens the multipliers tab; otherwise parameters and constants is shown.
		If IsAutomatedSizingUsedAny Then
			TAB_Curve.SelectedTab = TAB_Curve_LossMultipliers
		Else
			TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants
		End If
		
		' Curve data is drawn from FormJctObj through the iSpecWinCurveData interface at index 0.
		Call DisplaySpecWinCurveData(CType(Me, Junction_Mod.iSpecWinCurveData), FormJctObj, 0)
		Call Junction_Mod.SpecWindowLoadMultiplierHeaders(CType(Me, Junction_Mod.iSpecWinOptimization), False, "", True, False, False, 0) 'clear load combo box
		With BTN_Constants
			' Focus and flashing happen only for user changes, never during loading.
			If ((.Visible = True) And (.Enabled = True)) And (LoadFlag = False) Then
				.Focus()
				ButtonFlash(True)
			End If
		End With
		' Clearing both options before checking linear means the linear button always raises
		' CheckedChanged, even if it was already checked, so its handler runs again.
		OPT_LinearLoss.Checked = False
		OPT_NonlinearLoss.Checked = False
		OPT_LinearLoss.Checked = True
		
		If HighlightOn Then
			ToggleHighlightTwice()
		End If
		
		GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
		LoadCvXtGridHeaders()
		FRM_Cv_Xt.Enabled = True
	End Sub
	''' <summary>
	''' Kv variable: the same as Cv variable but with Kv labels and the grid frame titled for Kv.
	''' </summary>
	Private Sub OPT_Loss_KvVariable_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		If EXE_Mode Then On Error Resume Next
		If OPT_Loss_KvVariable.Checked = False Then Exit Sub
		
		If LoadFlag = False Then
			Call Junction_Mod.ChkCustomVal(CMB_CustomList)
		End If
		If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypeXYInterpolation
		
		Call Junction_Mod.LossControlArrangement(Me, 1)
		BTN_ConstantsArrow.Enabled = False
		LBL_Loss.Text = "K&v:"
		LBL_FullOpenLoss.Text = "Full Open Kv:"
		LBL_PictureCv.Text = "Kv"
		
		FRM_Loss.Visible = False 'turns on inside
		FRM_CdALoss.Visible = False
		OPT_LinearLoss.Enabled = True
		FRM_Loss.Visible = True
		
		LBL_xt.Visible = True
		TXT_xt.Visible = True
		BTN_CVInfo.Enabled = True
		BTN_FLInfo.Visible = True
		BTN_FDInfo.Visible = True
		BTN_IDInfo.Visible = True
		BTN_CVGuide.Visible = True
		LBL_FD.Visible = True
		LBL_FDOptional.Visible = True
		TXT_FD.Visible = True
		LBL_FL.Visible = True
		LBL_FLOptional.Visible = True
		TXT_FL.Visible = True
		LBL_ID.Visible = True
		LBL_IDOptional.Visible = True
		TXT_ID.Visible = True
		CMB_IDUnits.Visible = True
		' The frame title names the coefficient in use so the grid columns read correctly.
		FRM_Cv_Xt.Text = "Valve Kv/xT Data"
		
		CommonControls.EnableControlsInContainer(Me, FRM_RestrictedArea, True, , True)
		
		If TXT_Loss.Text = "0" Then TXT_Loss.Text = ""
		TAB_Curve_Graph.TabVisible = True
		TAB_Curve_ParametersAndConstants.TabVisible = True
		
		If OPT_LinearLoss.Checked Then
			TAB_Curve.Visible = False
		Else
			TAB_Curve.Visible = True
		End If
		If IsAutomatedSizingUsedAny Then
			TAB_Curve.SelectedTab = TAB_Curve_LossMultipliers
		Else
			TAB_Curve.SelectedTab = TAB_Curve_ParametersAndConstants
		End If
		
		Call DisplaySpecWinCurveData(CType(Me, Junction_Mod.iSpecWinCurveData), FormJctObj, 0)
		Call Junction_Mod.SpecWindowLoadMultiplierHeaders(CType(Me, Junction_Mod.iSpecWinOptimization), False, "", True, False, False, 0) 'clear load combo box
		With BTN_Constants
			If ((.Visible = True) And (.Enabled = True)) And (LoadFlag = False) Then
				.Focus()
				ButtonFlash(True)
			End If
		End With
		' The clear-then-set pattern makes the linear handler run again whatever its earlier
		' state.
		OPT_LinearLoss.Checked = False
		OPT_NonlinearLoss.Checked = False
		OPT_LinearLoss.Checked = True
		
		If HighlightOn Then
			ToggleHighlightTwice()
		End If
		
		GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
		LoadCvXtGridHeaders()
		FRM_Cv_Xt.Enabled = True
	End Sub
	''' <summary>
	''' K constant: polynomial fit with the constant layout, and it hides every input that only a Cv
	''' or Kv model uses.
	''' </summary>
	Private Sub OPT_Loss_KConstant_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		
		If EXE_Mode Then On Error Resume Next
		If OPT_Loss_KConstant.Checked = False Then Exit Sub
		
		If LoadFlag = False Then
			Call Junction_Mod.ChkCustomVal(CMB_CustomList)
		End If
		If LoadFlag = False Then FormJctObj.SpecificJunctionType.CurveFitType = curvefittypeEnums.curvefittypePolynomial
		
		Call Junction_Mod.LossControlArrangement(Me, 0)
		BTN_ConstantsArrow.Enabled = False
		BTN_Constants.Visible = True
		
		LBL_Loss.Text = "&K:"
		LBL_FullOpenLoss.Text = "Full Open K:"
		LBL_PictureCv.Text = "K"
		
		FRM_Loss.Visible = True
		FRM_CdALoss.Visible = False
		
		FRM_Loss.Top = FRM_LossModel.Top
		FRM_RestrictedArea.Left = TXT_BaseArea.Left + TXT_BaseArea.Width + 8
		
		' The xT, FD, FL and ID inputs and their info buttons are hidden because a K model does
		' not use them.
		LBL_xt.Visible = False
		TXT_xt.Visible = False
		BTN_CVInfo.Enabled = False
		BTN_FLInfo.Visible = False
		BTN_FDInfo.Visible = False
		BTN_IDInfo.Visible = False
		BTN_CVGuide.Visible = False
		LBL_FD.Visible = False
		LBL_FDOptional.Visible = False
		TXT_FD.Visible = False
		LBL_FL.Visible = False
		LBL_FLOptional.Visible = False
		TXT_FL.Visible = False
		LBL_ID.Visible = False
		LBL_IDOptional.Visible = False
		TXT_ID.Visible = False
		CMB_IDUnits.Visible = False
		BTN_ConstantsArrow.Enabled = False
		
		CommonControls.EnableControlsInContainer(Me, FRM_RestrictedArea, True, , True)
		
		If IsAutomatedSizingUsedAny() Then
			TAB_Curve.Enabled = True
			TAB_Curve.Visible = True
			' Only the K mode moves the tab control to a fixed top of 60 and sizes the multipliers
			' with False, matching the shorter layout left after those inputs are hidden.
			TAB_Curve.Top = 60
			ResizeLossMultipliersControlsForArrowANS(False)
			
			TAB_Curve_Graph.TabVisible = False
			TAB_Curve_ParametersAndConstants.TabVisible = False
			TAB_Curve.SelectedIndex = 0
			TAB_Curve.TabPages(1).Visible = False
			TAB_Curve.TabPages(2).Visible = False
		Else
			TAB_Curve.Visible = False
		End If
		Call Junction_Mod.SpecWindowLoadMultiplierHeaders(CType(Me, Junction_Mod.iSpecWinOptimization), True, "K", True, False, False, 0)
		With TXT_Loss
			If ((.Enabled = True) And (.Visible = True)) Then .Focus()
		End With
		
		If HighlightOn Then
			ToggleHighlightTwice()
		End If
		
		GRD_Cv_Xt.Clear(C1.Win.C1FlexGrid.ClearFlags.Content)
		LoadCvXtGridHeaders()
		
		' As in the other constant modes, the Cv/xT grid is emptied and its frame disabled.
		FRM_Cv_Xt.Enabled = False
		
	End Sub
End Class
