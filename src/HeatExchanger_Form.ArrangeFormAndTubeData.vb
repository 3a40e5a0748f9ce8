' Implements the heat exchanger junction form's interface members, its layout setup, and the moves
' of tube, cost and friction data between the controls and the temporary junction FormJctObj. The
' curve-data and optimization properties hand out this form's own controls, while the transient
' failure properties build new controls on each call. ArrangeForm hides and shifts controls by
' feature flags, cost mode and complexity level. SetFormObj creates the FormJctObj that
' LoadTubeData reads from and that TransferTubeData and TransferOptimizationData write back to.
' Event handlers keep dependent controls enabled, filled and highlighted as check boxes and combos
' change.
Option Strict Off
Option Explicit On

Imports Arrow.MathUtilities
Imports Arrow.GraphicsLayer

Partial Friend Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

	''' <summary>
	''' Each get of this and the following transient failure properties creates a new control that
	''' is never added to this form, so anything a caller sets on the returned object does not
	''' appear on screen and is not kept between calls.
	''' </summary>
	Public ReadOnly Property cOPT_AbsoluteTransientFailure_Relative() As System.Windows.Forms.RadioButton Implements iCommonJunctionTransientform.cOPT_AbsoluteTransientFailure_Relative
		Get
			Return New System.Windows.Forms.RadioButton
		End Get
	End Property

	Public ReadOnly Property cTAB_FailureTransientData_ClosingTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_ClosingTransient
		Get
			Return New RENVEVIATabPage
		End Get
	End Property

	Public ReadOnly Property cFRM_FailureTransientTab_ClosingTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_ClosingTransient
		Get
			Return New System.Windows.Forms.Panel
		End Get
	End Property

	Public ReadOnly Property cGRD_FailureTransientData_ClosingTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_ClosingTransient
		Get
			Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		End Get
	End Property

	Public ReadOnly Property cBTN_EditFailureTransGrid_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_ClosingTransient
		Get
			Return New System.Windows.Forms.Button
		End Get
	End Property

	Public ReadOnly Property cBTN_ShowFailureGraph_ClosingTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_ClosingTransient
		Get
			Return New System.Windows.Forms.Button
		End Get
	End Property

	Public ReadOnly Property cTAB_FailureTransientData_OpeningTransient() As RENVEVIATabPage Implements iCommonJunctionTransientform.cTAB_FailureTransientData_OpeningTransient
		Get
			Return New RENVEVIATabPage
		End Get
	End Property

	Public ReadOnly Property cFRM_FailureTransientTab_OpeningTransient() As System.Windows.Forms.Panel Implements iCommonJunctionTransientform.cFRM_FailureTransientTab_OpeningTransient
		Get
			Return New System.Windows.Forms.Panel
		End Get
	End Property

	Public ReadOnly Property cGRD_FailureTransientData_OpeningTransient() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iCommonJunctionTransientform.cGRD_FailureTransientData_OpeningTransient
		Get
			Return New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		End Get
	End Property

	Public ReadOnly Property cBTN_EditFailureTransGrid_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_EditFailureTransGrid_OpeningTransient
		Get
			Return New System.Windows.Forms.Button
		End Get
	End Property

	Public ReadOnly Property cBTN_ShowFailureGraph_OpeningTransient() As System.Windows.Forms.Button Implements iCommonJunctionTransientform.cBTN_ShowFailureGraph_OpeningTransient
		Get
			Return New System.Windows.Forms.Button
		End Get
	End Property

	''' <summary>
	''' From here the curve and optimization interface members return the form's real controls, so
	''' callers work directly on what the user sees.
	''' </summary>
	Public ReadOnly Property cGRA_Curve() As RENVEVIAGraph Implements iSpecWinCurveData.cGRA_Curve
		Get
			cGRA_Curve = GRA_Curve
		End Get
	End Property

	''' <summary>
	''' The setter replaces the form's working raw data set outright; LoadDataFromCustomObj also
	''' replaces it when custom raw data exists.
	''' </summary>
	Public Property cTempRawDataObj() As RawDataSet Implements iSpecWinCurveData.cTempRawDataObj
		Get
			cTempRawDataObj = TempRawDataObj
		End Get
		Set(ByVal Value As RawDataSet)
			TempRawDataObj = Value
		End Set
	End Property

	Public ReadOnly Property cFRM_LossModel() As System.Windows.Forms.GroupBox Implements iSpecWinCurveData.cFRM_LossModel
		Get
			cFRM_LossModel = FRM_LossModel
		End Get
	End Property

	Public ReadOnly Property cIMG_Equation() As System.Windows.Forms.PictureBox Implements iSpecWinCurveData.cIMG_Equation
		Get
			cIMG_Equation = IMG_Equation
		End Get
	End Property

	Public ReadOnly Property cTXT_MaxAxisValue() As System.Windows.Forms.TextBox Implements iSpecWinCurveData.cTXT_MaxAxisValue
		Get
			cTXT_MaxAxisValue = TXT_MaxAxisValue
		End Get
	End Property

	Public ReadOnly Property cBTN_UpdateGraph() As System.Windows.Forms.Button Implements iSpecWinCurveData.cBTN_UpdateGraph
		Get
			cBTN_UpdateGraph = BTN_UpdateGraph
		End Get
	End Property

	Public ReadOnly Property cGRD_Constants() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinCurveData.cGRD_Constants
		Get
			cGRD_Constants = GRD_Constants
		End Get
	End Property

	Public ReadOnly Property cGRD_LossMultiplier() As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic Implements iSpecWinOptimization.cGRD_LossMultiplier
		Get
			cGRD_LossMultiplier = GRD_LossMultiplier
		End Get
	End Property

	Public Property cCMB_MultiplierDiameterUnits() As UnitComboBox Implements iSpecWinOptimization.cCMB_MultiplierDiameterUnits
		Get
			cCMB_MultiplierDiameterUnits = CMB_MultiplierDiameterUnits
		End Get
		Set(ByVal Value As UnitComboBox)
			CMB_MultiplierDiameterUnits = Value
		End Set
	End Property

	Public Property cLBL_OptionalColor() As Label Implements iSpecWinOptimization.cLBL_OptionalColor
		Get
			cLBL_OptionalColor = LBL_OptionalColor
		End Get
		Set(ByVal Value As Label)
			LBL_OptionalColor = Value
		End Set
	End Property

	''' <summary>
	''' Backing field for IsLoadingUnits; it starts as False when the form is created.
	''' </summary>
	Dim _IsLoadingUnits as Boolean
	Private Property IsLoadingUnits As Boolean
		Get
			Return _IsLoadingUnits
		End Get
		Set(value As Boolean)
			_IsLoadingUnits = value
		End Set
	End Property
	''' <summary>
	''' Any exception thrown while disposing child controls is caught and dropped, so the form still
	''' closes.
	''' </summary>
	Private Sub FrmClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Try
			DisposeControls(Me)
        Catch eX As Exception
            Dim x As Exception = eX
        End Try

    End Sub
	
	''' <summary>
	''' Hides the elevation, tube material, friction and initial pressure options, then restacks the
	''' loss model group from the K constant option downward. Example: with OPT_Loss_KConstant.Top =
	''' 20 and a 23-pixel BTN_Constants, the resistance option moves to 41, the button to 65,
	''' FRM_LossModel.Height becomes 96, and FRM_BaseAreaType sits 6 pixels below the group.
	''' </summary>
	Private Sub ArrangeForm()
		
		Dim count As Integer
		Dim printCount As Integer
		
		Call SetGridMaxRows(GRD_LossMultiplier, 1)
		Call SetFormStyles(Me, 0)
		
		OPT_Loss_KConstant.Checked = True
		LBL_ElevationIn.Visible = False
		LBL_ElevationOut.Visible = False
		TXT_ElevationOut.Visible = False
		CHK_ElevationSame.Visible = False
		TXT_Elevation.Left = 18
		CMB_ElevationUnits.Left = 85
		FRM_Elevation.Height = 51
		
		
		FRM_TubeMaterial.Visible = False
		FRM_Friction.Visible = False
		OPT_Loss_TubeConfiguration.Visible = False
		OPT_Loss_ResistanceCurve.Top = OPT_Loss_KConstant.Top + 21
		BTN_Constants.Top = OPT_Loss_ResistanceCurve.Top + 24
		FRM_LossModel.Height = BTN_Constants.Top + BTN_Constants.Height + 8
		FRM_BaseAreaType.Top = FRM_LossModel.Top + FRM_LossModel.Height + 6
		TXT_BaseArea.Top = FRM_BaseAreaType.Top + FRM_BaseAreaType.Height - TXT_BaseArea.Height
		
		OPT_InitialPressure_Head.Visible = False
		OPT_InitialPressure_Pressure.Visible = False
		
		
		' The transient tab is shown only when XTSEnabled is set.
		If XTSEnabled Then
			TAB_Transient.TabVisible = True
		Else
			TAB_Transient.TabVisible = False
		End If
		
		' When no automated sizing is in use, the sizing tab stays only in full cost mode,
		' retitled as a cost report with two choices; FRM_Sizing shrinks by 20 to close the gap
		' left by the hidden third option. The loss multiplier tab is hidden in this case.
		If Not IsAutomatedSizingUsedAny Then
			If FORMMDI.costcalcMode = costcalcmodeEnum.costcalcFullCost Then 
				TAB_Sizing.Text = "Cost"
				OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
				OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
				OPT_IncludeCost_All.Visible = False
				FRM_Sizing.Height -= 20
				FRM_Sizing.Text = "Cost Report"
			Else
				TAB_Sizing.TabVisible = False
			End If
			TAB_Curve_LossMultipliers.TabVisible = False
			
		Else
			TAB_Sizing.TabVisible = False
		End If
		
		printCount = SetTabStopsInRENVEVIAListBox(LST_CostsInfo, New Integer(){50})
		
		' Runs when ComplexityLevel is 100 or more. It shifts the already restacked loss controls
		' up by the gap between the resistance option and the hidden tube configuration option.
		' Example: resistance at 41 and tube configuration at 20 gives diff = 21, so the
		' resistance option moves to 20 and the frame shrinks by 21. It then hides the secondary
		' heat transfer, design and special condition controls and forces "no special condition".
		If Not ComplexityLevel < 100 Then

			OPT_Loss_TubeConfiguration.Visible = False
			
			Dim diff As Single = OPT_Loss_ResistanceCurve.Top - OPT_Loss_TubeConfiguration.Top
			OPT_Loss_ResistanceCurve.Top = OPT_Loss_ResistanceCurve.Top - diff
			BTN_Constants.Top = BTN_Constants.Top - diff
			FRM_LossModel.Height = FRM_LossModel.Height - diff
			FRM_BaseAreaType.Top = FRM_LossModel.Top + FRM_LossModel.Height + 8
			TXT_BaseArea.Top = FRM_BaseAreaType.Top


			CHK_HeatTransferSecondary.Visible = False
			CMB_HeatTransferSecondary.Visible = False
			TAB_DesignAlerts.TabVisible = False
			TAB_Sizing.TabVisible = False
			FRM_SpecialCondition.Visible = False
			OPT_SpecialCondition_None.Checked = True
			
			
			LBL_DesignFactorHeatTransfer.Visible = False
			TXT_DesignFactorHeatTransfer.Visible = False
			LBL_InitialTemperature.Visible = False
			TXT_InitialTemperature.Visible = False
			CMB_InitialTemperatureUnits.Visible = False
			' With the temperature row hidden, the pressure box and its units drop 5 pixels, and
			' the icon frame is placed 7 pixels below the resized pressure frame.
			TXT_InitialPressure.Top += 5
			CMB_InitialPressureUnits.Top += 5
			FRM_InitialPressure.Height = FRM_Display.Height
			FRM_Design.Visible = False
			FRM_Icon.Top = FRM_InitialPressure.Top + FRM_InitialPressure.Height + 7
			
			
		End If
		
		' Always opens on the first tab and sets the blue and green flag images on the first and
		' second event and transient tabs.
		TAB_Specs.SelectedIndex = 0
		TAB_Event_FirstEvent.Image = My.Resources.aft16_Flag_Blue
		TAB_Event_SecondEvent.Image = My.Resources.aft16_Flag_Green
		
		TAB_TransientData_FirstTransient.Image = My.Resources.aft16_Flag_Blue
		TAB_TransientData_SecondTransient.Image = My.Resources.aft16_Flag_Green
		
	End Sub
	
	
	''' <summary>
	''' Setting global edit usage hides the status tab. No other value makes the tab visible again,
	''' so it stays hidden once hidden.
	''' </summary>
	Public Property FormUsage() As specWinUsageEnum
		Get
			Return mvarFormUsage
		End Get
		Set(ByVal Value As specWinUsageEnum)
			mvarFormUsage = Value
			If mvarFormUsage = specwinUsageEnum.specwinUsageGlobalEdit Then
				TAB_Status.TabVisible = False
			End If
			
		End Set
	End Property
	
	''' <summary>
	''' When EXE_Mode is on, any statement that fails is skipped and the routine continues;
	''' otherwise errors propagate to the caller.
	''' </summary>
	Private Sub LoadTubeData()
		
		If EXE_Mode Then
			On Error Resume Next
		End If


		With FormJctObj.JHeatExch
			' Material, size, type and friction controls are filled before the tube fields.
			Call LoadMSTandFrictionData(FormJctObj.JHeatExch, True, 0)
			' Counts and factors are shown only when positive; zero or negative stored values are
			' displayed as "0".
			If .ScaleFactor > 0 Then
				TXT_ScaleFactor.Text = ToSTR(.ScaleFactor)
			Else
				TXT_ScaleFactor.Text = "0"
			End If
			
			' Length is cleared first and filled only if the stored unit matches an entry in
			' CMB_LengthUnits, so a number is never shown against the wrong unit.
			TXT_Length.Text = ""
			If Change_ComboBox_ListIndex(CMB_LengthUnits, .TubeLengthUnits, False, False, False) Then
				TXT_Length.Text = ToSTR(.TubeLengthPerPass)
			End If
			
			If .TotalNumTubes > 0 Then
				TXT_NumTubes.Text = ToSTR(.TotalNumTubes)
			Else
				TXT_NumTubes.Text = "0"
			End If
			
			If .NumPasses > 0 Then
				TXT_NumPasses.Text = ToSTR(.NumPasses)
			Else
				TXT_NumPasses.Text = "0"
			End If
			
			If .PctBlockedTubes > 0 Then
				TXT_PctBlocked.Text = ToSTR(.PctBlockedTubes)
			Else
				TXT_PctBlocked.Text = "0"
			End If
			
			If .AdditionalLossFactor > 0 Then
				TXT_AddLoss.Text = ToSTR(.AdditionalLossFactor)
			Else
				TXT_AddLoss.Text = "0"
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Replaces FormJctObj with a new junction marked as temporary and set up as a heat exchanger.
	''' It must run before any routine that reads or writes FormJctObj.JHeatExch.
	''' </summary>
	Private Sub SetFormObj()
		
		FormJctObj = Nothing
		FormJctObj = New JunctionCommon
		FormJctObj.ThisIsATempObj = True
		
		Call FormJctObj.InitializeJctType(JunctionTypesEnum.jcHeatExchanger)
		
	End Sub
	
	''' <summary>
	''' Maps the three cost radio buttons to OptimizeFlag. If none is checked, the flag keeps its
	''' previous value.
	''' </summary>
	Private Sub TransferOptimizationData()
		
		If EXE_Mode Then
			On Error Resume Next
		End If


		With FormJctObj.JHeatExch
			
			If OPT_IncludeCost_DoNotInclude.Checked = True Then
				.OptimizeFlag = optimizeEnum.optimizeOff
			Else
				If OPT_IncludeCost_CostReportOnly.Checked = True Then
					.OptimizeFlag = optimizeEnum.OptimizeCost
				Else
					If OPT_IncludeCost_All.Checked = True Then
						.OptimizeFlag = optimizeEnum.OptimizeBoth
					End If
				End If
			End If
			
		End With
		
	End Sub
	''' <summary>
	''' Switches the form to view-only: OK is hidden, Cancel reads "Close", the same-as, custom list
	''' and jump controls are disabled, and the read-only label takes OK's place.
	''' </summary>
	Private Sub SetupReadOnly()
		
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
	
	''' <summary>
	''' Copies custom component CustomIndex into FormJctObj and refreshes the form from it. LoadFlag
	''' stays True the whole time so change handlers can tell a load from user edits. CustomIndex is
	''' only read, even though it is passed ByRef.
	''' </summary>
	Private Sub LoadDataFromCustomObj(ByRef CustomIndex As Integer)
		
		If EXE_Mode Then
			On Error Resume Next
		End If

		LoadFlag = True
		
		Dim RDS As String
		Dim index As Integer
		
		With ComponentData.CustomJctObj(CustomIndex)
			' index is never assigned, so SetUpCustomData always receives 0 here.
			Call .SetUpCustomData(index, "")
			Call FormJctObj.SetInternalToCustomJct(ComponentData.CustomJctObj(CustomIndex))
		End With

		FormJctObj.CustomName = ComponentData.CustomJctObj(CustomIndex).CustomName

		' TransferOptimizationData runs before Load_HexData and writes the current cost radio
		' button choice into the new junction data.
		Call TransferOptimizationData()
		
		' Only when raw data set 1 exists is the working raw data rebuilt. The set is serialized
		' and parsed into a fresh RawDataSet, and both the junction file name and the reference
		' key are set to "None". Otherwise TempRawDataObj keeps whatever it held before.
		If ComponentData.CustomJctObj(CustomIndex).IsThereRawData(1) Then
			TempRawDataObj = Nothing
			TempRawDataObj = New RawDataSet
			FormJctObj.RawDataFileName = "None"
			RDS = ComponentData.CustomJctObj(CustomIndex).RawDataSet(1).BuildDataSetData(True)
			Call TempRawDataObj.ParseDataSetData(RDS, 1, True)
			TempRawDataObj.RefKey = "None"
			
		End If

		' Custom data is unloaded only after everything has been copied out of it.
		Call ComponentData.CustomJctObj(CustomIndex).UnloadCustomData()

		Call Load_HexData()
		
		LoadFlag = False

		' The highlight is refreshed only while highlighting is on (-1), and only after LoadFlag
		' has been reset.
		If HighlightOn = -1 Then
			Call ToggleHighlightTwice()
		End If
		
	End Sub
	
	''' <summary>
	''' Reverse of LoadTubeData; it writes the material and friction data first, then the tube
	''' fields. With EXE_Mode on, a value that fails to convert is skipped and the field keeps its
	''' old value.
	''' </summary>
	Private Sub TransferTubeData()
		
		If EXE_Mode Then
			On Error Resume Next
		End If


		TransferMSTandFrictionData(FormJctObj.JHeatExch, True)
		
		With FormJctObj.JHeatExch
			' Empty text is stored as 0. An empty length also sets the unit to "None"; otherwise
			' the trimmed unit text is saved along with the value.
			If Not String.IsNullOrEmpty(TXT_ScaleFactor.Text) Then
				.ScaleFactor = CSingle(TXT_ScaleFactor.Text, False, False)
			Else 
				.ScaleFactor = 0
			End If
			If Not string.IsNullOrEmpty(TXT_Length.Text) Then
				.TubeLengthPerPass = CSingle(TXT_Length.Text, False, False)
				.TubeLengthUnits = CMB_LengthUnits.Text.Trim()
			Else
				.TubeLengthPerPass = 0
				.TubeLengthUnits = "None"
			End If
			
			If Not String.IsNullOrEmpty(TXT_NumTubes.Text) Then
				.TotalNumTubes = CInteger(TXT_NumTubes.Text, False)
			Else
				.TotalNumTubes = 0
			End If
			
			If Not String.IsNullOrEmpty(TXT_NumPasses.Text) Then
				.NumPasses = CInteger(TXT_NumPasses.Text, False)
			Else
				.NumPasses = 0
			End If
			
			If Not String.IsNullOrEmpty(TXT_PctBlocked.Text) Then
				.PctBlockedTubes = CSingle(TXT_PctBlocked.Text, False, False)
			Else
				.PctBlockedTubes = 0
			End If
			
			If Not String.IsNullOrEmpty(TXT_AddLoss.Text) Then
				.AdditionalLossFactor = CSingle(TXT_AddLoss.Text, False, False)
			Else
				.AdditionalLossFactor = 0
			End If
		End With
		
	End Sub
	
	
	''' <summary>
	''' Copies the junction into JctObj(0) only when CurrentJctIndex is above 0. The cost dialog is
	''' set up for junction slot 0 and edits that copy. On OK, the edited copy is copied back in
	''' full and the cost list is refilled. On cancel, FormJctObj is left as it was.
	''' </summary>
	Private Sub BTN_SetJctCost_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BTN_SetJctCost.Click
		
		Dim ThisCostForm As CostApplicationMgr_Form
		
		If CurrentJctIndex > 0 Then
			JctObj(0) = Nothing
			JctObj(0) = New JunctionCommon
			Call JctObj(0).InitializeJctType(FormJctObj.JctType)
            Call JctObj(0).CopyMeFrom(FormJctObj, JunctionCopyType.jccomplete)
		End If
		
		ThisCostForm = New CostApplicationMgr_Form
		Call ThisCostForm.SetupForm(ComponentData.objtypesEnum.objtypeJct, 0)
        If ThisCostForm.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Call FormJctObj.CopyMeFrom(JctObj(0), JunctionCopyType.jccomplete)
            Call Junction_Mod.FillJctCostInfo(LST_CostsInfo, FormJctObj)
        End If
		
		ThisCostForm.Dispose()
	End Sub

	''' <summary>
	''' Checking the box ties this exchanger to another heat exchanger junction. The junction list
	''' is loaded once, only while the combo is empty, with the first entry selected. Overall U is
	''' forced to constant, variable U is blocked, and the secondary fluid inputs are hidden and
	''' disabled. Unchecking reverses this, and an indeterminate state changes nothing.
	''' </summary>
	Private Sub CHK_HeatTransferSecondary_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_HeatTransferSecondary.CheckStateChanged
		
		Select Case CHK_HeatTransferSecondary.CheckState
			Case System.Windows.Forms.CheckState.Checked
				
				With CMB_HeatTransferSecondary
					.Enabled = True
					If .RENVEVIAList.Count = 0 Then
						Call LoadJctsIntoCombo(CMB_HeatTransferSecondary, JunctionTypesEnum.jcHeatExchanger, False, FormJctObj.Number, False, False, True, False)
						
						If .RENVEVIAList.Count > 0 Then
							.SelectedIndex = 0
						End If
					End If
				End With
				
				OPT_ConstantOverallU.Checked = True
				OPT_VariableWithFlowOverallU.Enabled = False
				LBL_SecondFlowRate.Enabled = False
				LBL_SecondSpecificHeat.Enabled = False
				LBL_SecondInletTemp.Enabled = False
				
				FRM_SecondaryFluidData.Visible = False
				EnableTextBox(TXT_Thermal_FlowRate, False, True, True)
				EnableTextBox(TXT_Thermal_SpecificHeat, False, True, True)
				EnableTextBox(TXT_Thermal_InletTemperature, False, True, True)

				CMB_ThermalUnits_FlowRate.Enabled = False
				CMB_ThermalUnits_SpecificHeat.Enabled = False
				CMB_ThermalUnits_InletTemperature.Enabled = False
				
			Case System.Windows.Forms.CheckState.Unchecked
				CMB_HeatTransferSecondary.Enabled = False
				OPT_VariableWithFlowOverallU.Enabled = True
				LBL_SecondFlowRate.Enabled = True
				LBL_SecondSpecificHeat.Enabled = True
				LBL_SecondInletTemp.Enabled = True
				

				FRM_SecondaryFluidData.Visible = True


				EnableTextBox(TXT_Thermal_FlowRate, True, False, False)
				EnableTextBox(TXT_Thermal_SpecificHeat, True, False, False)
				EnableTextBox(TXT_Thermal_InletTemperature, True, False, False)

				CMB_ThermalUnits_FlowRate.Enabled = True
				CMB_ThermalUnits_SpecificHeat.Enabled = True
				CMB_ThermalUnits_InletTemperature.Enabled = True
				
		End Select
		

		' Runs for every state change, so the highlighting matches the newly enabled or disabled
		' inputs.
		Call ToggleHighlightTwice()
		
	End Sub

	''' <summary>
	''' With no selection, the unit list and the value are cleared. Custom, current-larger and
	''' pipe-based area types clear and lock the user value. Area or diameter types enable it, load
	''' matching units and move focus there. SetBaseAreaOnSpecWindow runs in every case after the
	''' controls are set.
	''' </summary>
	Private Sub CMB_BaseAreaType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_BaseAreaType.SelectedIndexChanged
		If EXE_Mode Then
			On Error Resume Next
		End If


            If CMB_BaseAreaType.SelectedIndex < 0 Then
                CMB_UserBaseAreaUnits.BindStart()
                CMB_UserBaseAreaUnits.BindEnd()
                TXT_UserBaseArea.Text = ""
            Else

                Select Case CMB_BaseAreaType.RENVEVIAListSelectedValue
                    Case JctBaseAreaTypesEnum.bCustom, JctBaseAreaTypesEnum.bcurrentLarger, JctBaseAreaTypesEnum.bUpstreamPipe, JctBaseAreaTypesEnum.bDwnstrPipe
                        CMB_UserBaseAreaUnits.BindStart()
                        CMB_UserBaseAreaUnits.BindEnd()
                        TXT_UserBaseArea.Text = ""
                        CMB_UserBaseAreaUnits.Enabled = False
                        EnableTextBox(TXT_UserBaseArea, False, True, False)
                    Case JctBaseAreaTypesEnum.bareanumber
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Call Load_Area_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            ' Focus is moved only when the box can accept it, since Focus on a
                            ' hidden or disabled control has no effect.
                            If .Enabled And .Visible Then
                                .Focus()
                            End If
                        End With
                    Case JctBaseAreaTypesEnum.bdiameternumber
                        CMB_UserBaseAreaUnits.Enabled = True
                        EnableTextBox(TXT_UserBaseArea, True, True, False)
                        Call Load_Diameter_Units(CMB_UserBaseAreaUnits)
                        With TXT_UserBaseArea
                            If .Enabled And .Visible Then
                                .Focus()
                            End If
                        End With
                End Select

            End If
		Call SetBaseAreaOnSpecWindow(Me)

        Call ToggleHighlightTwice()
		

	End Sub

	''' <summary>
	''' When checked, the outlet elevation is locked, styled like the form background and cleared.
	''' When unchecked, it is enabled and seeded with the inlet elevation as a starting value.
	''' Inputs are validated in both cases.
	''' </summary>
	Private Sub CHK_ElevationSame_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_ElevationSame.CheckStateChanged
		Select Case CHK_ElevationSame.CheckState
			Case System.Windows.Forms.CheckState.Checked
				TXT_ElevationOut.Enabled = False
				TXT_ElevationOut.Cursor = Cursor
				TXT_ElevationOut.BackColor = BackColor
				TXT_ElevationOut.Text = ""
			Case System.Windows.Forms.CheckState.Unchecked
				TXT_ElevationOut.Enabled = True
				TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
				TXT_ElevationOut.BackColor = TXT_Elevation.BackColor
                TXT_ElevationOut.text = TXT_Elevation.text

                With TXT_ElevationOut
                    If .Enabled And .Visible Then
                        .Focus()
                    End If
                End With


        End Select

		Call ValidateControlInputs()
		
	End Sub


	''' <summary>
	''' Fills the friction fields from the pipe database entry chosen by material, size, type and
	''' database. Nothing happens unless each of the three indexes is above 0. The friction type
	''' combo is rebuilt with only the database's model, and the friction text box is disabled so
	''' the database value cannot be edited.
	''' </summary>
	Private Sub CMB_FrictionDatabase_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CMB_FrictionDatabase.SelectedIndexChanged
        If CMB_FrictionDatabase.SelectedIndex < 0 Then
            Return
        End If
		
		Dim PipeType As PipeTypeSchedule
		Dim PipeMaterialIndex As Integer
		Dim PipeSizeIndex As Integer
		Dim PipeTypeIndex As Integer
		Dim FrictionDatabaseIndex As Integer
		Dim tempValue As Single
		Dim newUnits As String
		Dim displayUnits As String
		Dim matchFound As Boolean
		
		PipeMaterialIndex = CMB_Material.SelectedItem.Value
		PipeSizeIndex = CMB_Size.SelectedItem.Value
		PipeTypeIndex = CMB_Type.SelectedItem.Value
		FrictionDatabaseIndex = CMB_FrictionDatabase.SelectedItem.Value
		
		If PipeMaterialIndex > 0 And PipeSizeIndex > 0 And PipeTypeIndex > 0 Then
			
			PipeType = ComponentData.PipeMaterialList(PipeMaterialIndex).PipeSize(PipeSizeIndex).PipeType(PipeTypeIndex)
			
			TXT_Friction.Text = ""

            CMB_FrictionType.BindStart()
            CMB_FrictionType.RENVEVIAListAdd(GetRoughText(PipeType.FrictionModel(FrictionDatabaseIndex)), PipeType.FrictionModel(FrictionDatabaseIndex))
            CMB_FrictionType.BindEnd()
            CMB_FrictionType.SelectedIndex = 0

            EnableTextBox(TXT_Friction, False, False, False)
			
			' Database values are converted through a common base unit into the preferred unit.
			' For example, stored value 0.0018 with Convert_To_Feet returning 1/12 and
			' Convert_From_Feet returning 12 still displays 0.0018. If the preferred unit is not
			' in the combo, it is added and selected so the value and unit agree.
			If PipeType.FrictionModel(FrictionDatabaseIndex) = modFrictionValue Then
				tempValue = PipeType.FrictionValue(FrictionDatabaseIndex) * Convert_To_Feet(PipeType.FrictionValueUnits(FrictionDatabaseIndex)) * Convert_From_Feet(ParameterData.PreferredUnits(10))
				newUnits = ParameterData.PreferredUnits(10)
				displayUnits = GetCustomDisplayUnit(10, newUnits)
				matchFound = Change_ComboBox_ListIndex(CMB_FrictionUnits, newUnits, False, False, False)
				
				If Not matchFound Then
					CMB_FrictionUnits.RENVEVIAListAdd(displayUnits, newUnits, -1)
					matchFound = Change_ComboBox_ListIndex(CMB_FrictionUnits, newUnits, False, False, False)
				End If
				TXT_Friction.Text = ToSTR(tempValue)
			Else
				If PipeType.FrictionModel(FrictionDatabaseIndex) = modFrictionE Then
					tempValue = PipeType.FrictionValue(FrictionDatabaseIndex) * Convert_To_s2_ft5(PipeType.FrictionValueUnits(FrictionDatabaseIndex)) * Convert_From_s2_ft5(ParameterData.PreferredUnits(18))
					newUnits = ParameterData.PreferredUnits(18)
					displayUnits = GetCustomDisplayUnit(18, newUnits)
					matchFound = Change_ComboBox_ListIndex(CMB_FrictionUnits, newUnits, False, False, False)
					
					If Not matchFound Then
						CMB_FrictionUnits.RENVEVIAListAdd(displayUnits, newUnits, -1)
						matchFound = Change_ComboBox_ListIndex(CMB_FrictionUnits, newUnits, False, False, False)
					End If
					TXT_Friction.Text = ToSTR(tempValue)
				Else
					' For other friction models the raw value is shown without conversion, and a
					' zero or negative value leaves the box empty.
					If PipeType.FrictionValue(FrictionDatabaseIndex) > 0 Then
						TXT_Friction.Text = ToSTR(PipeType.FrictionValue(FrictionDatabaseIndex))
					Else
						TXT_Friction.Text = ""
					End If
				End If
			End If
            With CMB_FrictionDatabase
                If .Enabled And .Visible Then
                    .Focus()
                End If
            End With
        End If

	End Sub

End Class
