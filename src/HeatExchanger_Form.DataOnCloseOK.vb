' Validates the heat exchanger junction inputs when the form is closed with OK, and handles two
' small form events. DataOnCloseOK runs a fixed series of checks and passes the same ErrorFlag to
' each one. Raw-data prompts can clear CloseFormFlag, which is then folded into ErrorFlag. The
' function returns -1 when nothing was flagged and 0 otherwise. A double-click on the form is sent
' to the F2 key handler, and the default-icon-size checkbox enables or disables the icon size
' selector.
Option Compare Text
Imports DevExpress.XtraEditors.Mask
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Partial Friend Class HeatExchanger_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm
	Implements Junction_Mod.iCommonJunctionTransientform
	Implements Junction_Mod.iSpecWinCurveData
	Implements Junction_Mod.iSpecWinOptimization
	
	''' <summary>
	''' Set to 0 before the loss raw-data check and filled in by CheckRawData; a result of -1 is
	''' reset to 0 and keeps the form open.
	''' </summary>
	Friend TempRawDataOverwrite As Integer
	Friend TempHeatRawDataOverwrite As Integer
	
	''' <summary>
	''' Returns -1 when every enabled input passes and 0 when any check sets ErrorFlag or a raw-data
	''' prompt cancels the close.
	''' </summary>
	Private Function DataOnCloseOK() As Integer
		Dim ErrorFlag As Boolean
		
		' In EXE_Mode a runtime error inside any check is skipped and execution carries on, so
		' that check adds nothing to ErrorFlag.
		If EXE_Mode Then
			On Error Resume Next
		End If
		
		' -1 is the success result; it is only replaced at the end, when ErrorFlag is set.
		DataOnCloseOK = -1
		CloseFormFlag = True
		ErrorFlag = False
		' The junction number is handled only when CurrentJctIndex is positive: a blank number is
		' refilled from the stored junction, and any other text goes through ChkJctNum.
		If CurrentJctIndex > 0 Then
			If String.IsNullOrEmpty(TXT_JctNumber.Text) Then
				TXT_JctNumber.Text = ToSTR(JctObj(CurrentJctIndex).Number)
			Else
				Junction_Mod.ChkJctNum(Me, ErrorFlag)
			End If
		End If
		
		' Loss may be zero (greater than or equal to 0), while the later magnitude checks require
		' values strictly above 0.
		CheckParameterMagnitude(TXT_Loss, GetLanguageString(INT_CALCS_CUSTOM_IniSt_LBL_LOSS) & " " & LBL_UnitsNone(), 0, magnitudeValueTypeEnum.magnitudeGreaterThanOrEqualTo, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		Junction_Mod.CheckSpecWinPressure(TXT_InitialPressure, CMB_InitialPressureUnits, GetLanguageString(INT_CALCS_CUSTOM_IniSt_LBL_INITP), ErrorFlag, True)
		
		Junction_Mod.CheckSpecWinTemperature(TXT_InitialTemperature, CMB_InitialTemperatureUnits, ErrorFlag, True, "")
		' Checks are guarded by Enabled, so fields switched off by the current options cannot
		' block the close.
		If TXT_ConstantOverallU.Enabled Then CheckParameterMagnitude(TXT_ConstantOverallU, GetLanguageString(INT_HX_SPECWIN_LBL_HEATRANSCOEFF), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_Thermal_InletTemperature.Enabled Then Junction_Mod.CheckSpecWinTemperature(TXT_Thermal_InletTemperature, CMB_ThermalUnits_InletTemperature, ErrorFlag, True, "")
		If TXT_Thermal_SpecificHeat.Enabled Then CheckParameterMagnitude(TXT_Thermal_SpecificHeat, GetLanguageString(INT_SPECIFIC_HEAT), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_Thermal_HeatTransferArea.Enabled Then CheckParameterMagnitude(TXT_Thermal_HeatTransferArea, GetLanguageString(INT_SURFAVERY), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_Thermal_FlowRate.Enabled Then CheckParameterMagnitude(TXT_Thermal_FlowRate, GetLanguageString(INT_CALCS_CUSTOM_IniSt_MDOT), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		
		If TXT_ConductionCoefficient.Enabled Then CheckParameterMagnitude(TXT_ConductionCoefficient, GetLanguageString(INT_HX_SPECWIN_LBL_METALCONDCOEF), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_MetalThickness.Enabled Then CheckParameterMagnitude(TXT_MetalThickness, GetLanguageString(INT_HX_SPECWIN_LBL_METALTHICKNESS), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_RefConvectionCoefficient.Enabled Then CheckParameterMagnitude(TXT_RefConvectionCoefficient, GetLanguageString(INT_HX_SPECWIN_LBL_REFCONVECT), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_RefMassFlow.Enabled Then CheckParameterMagnitude(TXT_RefMassFlow, GetLanguageString(INT_HX_SPECWIN_LBL_REFMASSFLOW), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_RefDynamicViscosity.Enabled Then CheckParameterMagnitude(TXT_RefDynamicViscosity, GetLanguageString(INT_HX_SPECWIN_LBL_REFDYNVIS), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_ReynoldsRatioExponent.Enabled Then CheckParameterMagnitude(TXT_ReynoldsRatioExponent, GetLanguageString(INT_HX_SPECWIN_LBL_REYNOLDSRATIOEXP), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_SecondaryConvectionCoeff.Enabled Then CheckParameterMagnitude(TXT_SecondaryConvectionCoeff, GetLanguageString(INT_HX_SPECWIN_LBL_SECCONVECT), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		
		' The controlled outlet temperature is validated only for the static and stagnation
		' controlled-discharge-temperature types; other types ignore that field.
		Select Case CMB_HeatExchangerType.SelectedItem.Value
			Case HexEnum.HexControlledDischargeTempStatic, HexEnum.HexControlledDischargeTempStag
				Junction_Mod.CheckSpecWinTemperature(TXT_Thermal_ControlledOutletTemperature, CMB_ThermalUnits_ControlledOutletTemperature, ErrorFlag, True, "")
		End Select
		
		
		' Both design factors are checked whether or not their boxes are enabled.
		CheckParameterMagnitude(TXT_DesignFactorJct, GetLanguageString(INT_HX_SPECWIN_LBL_DESIGNFACTOR), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		CheckParameterMagnitude(TXT_DesignFactorHeatTransfer, GetLanguageString(INT_HX_SPECWIN_LBL_DESIGNFACTOR), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		If TXT_UserBaseArea.Enabled Then CheckParameterMagnitude(TXT_UserBaseArea, GetLanguageString(INT_USER_BASE_AREA), 0, magnitudeValueTypeEnum.magnitudeGreaterThan, 0, magnitudeValueTypeEnum.magnitudeNoMaximum, ErrorFlag, False, True, "")
		
		' Runs before CheckGRDS_Transient further down.
		LoadTransientFirstRow(GRD_TransientData_FirstTransient)
		
		TempRawDataOverwrite = 0
		If Not (TempRawDataObj Is Nothing) Then
			ComponentData.CheckRawData(TempRawDataObj, GetLanguageString(INT_CALCS_CUSTOM_RawDataSt_Msg_DefinesLoss), TempRawDataOverwrite, FormJctObj.Number)
			' -1 from CheckRawData is turned into 0 and clears CloseFormFlag, so the function
			' returns 0 and the form stays open.
			If TempRawDataOverwrite = -1 Then
				TempRawDataOverwrite = 0
				CloseFormFlag = False
			End If
		End If
		
		TempHeatRawDataOverwrite = 0
		If Not (TempHeatRawDataObj Is Nothing) Then
            ' The prompt text depends on whether overall U varies with flow; in every other case
            ' the variable heat rate text is used.
            If OPT_VariableWithFlowOverallU.Checked = True Then
                ComponentData.CheckRawData(TempHeatRawDataObj, GetLanguageString(INT_HX_SPECWIN_LBL_VARIABLEU), TempHeatRawDataOverwrite, FormJctObj.Number)
            Else
                ComponentData.CheckRawData(TempHeatRawDataObj, GetLanguageString(INT_HX_SPECWIN_LBL_VARIABLEHEATRATE), TempHeatRawDataOverwrite, FormJctObj.Number)
            End If
            If TempHeatRawDataOverwrite = -1 Then
                TempHeatRawDataOverwrite = 0
                CloseFormFlag = False
            End If
        End If


		' Both constants grids go through the same routine and share ErrorFlag.
		CheckGRD_Constants(ErrorFlag, GRD_Constants)
		CheckGRD_Constants(ErrorFlag, GRD_HeatRateConstants)
		CheckGRDS_Transient(ErrorFlag)
		
		' A cancelled raw-data prompt is counted as an error, which gives a result of 0 even when
		' every field is valid.
		If Not CloseFormFlag Then ErrorFlag = True
		
		If ErrorFlag Then DataOnCloseOK = 0
	End Function
	
	
    Private Sub HexForm_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.DoubleClick
		' Reuses the key handler by building a synthetic F2 key event.
		HexForm_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F2))
	End Sub
	
	
    Private Sub CHK_DefaultIconSize_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CHK_DefaultIconSize.CheckStateChanged
		LBL_IconSize.Enabled = Not CBoolean(ToSTR(CInt(CHK_DefaultIconSize.CheckState)))
		' The combo box always follows the label's enabled state.
		CMB_IconSize.Enabled = LBL_IconSize.Enabled
		' Only when the box is unchecked is the selection reset to the workspace icon size; any
		' exception from the lookup or assignment is swallowed, leaving the current selection as
		' it was.
		If CHK_DefaultIconSize.CheckState = 0 Then
			Try 
				CMB_IconSize.SelectedIndex = GetWSJctIconSizeIndex(ComponentData.WorkspacePref.JunctionIconSize)
			Catch tempException As Exception
			End Try
		End If
	End Sub
End Class
