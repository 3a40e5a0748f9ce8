Partial Class HeatExchanger_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TXT_Thermal_HeatFlowIn As System.Windows.Forms.TextBox
    Public WithEvents CMB_HeatExchangerType As RENVEVIAComboBox
    Public WithEvents LBL_SecondArea As System.Windows.Forms.Label
    Public WithEvents LBL_HeatRate As System.Windows.Forms.Label
    Public WithEvents LBL_ControlTemp As System.Windows.Forms.Label
    Public WithEvents LBL_ThermalModel As System.Windows.Forms.Label
    Public WithEvents FRM_HeatTransfer As System.Windows.Forms.Panel
    Public WithEvents BTN_HeatRateConstants As System.Windows.Forms.Button
    Public WithEvents vsFlexGrid1 As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents BTN_HeatRateUpdateGraph As System.Windows.Forms.Button
    Public WithEvents TXT_HeatRateMaxAxisValue As System.Windows.Forms.TextBox
    Public WithEvents LBL_HeatRateMaxAxis As System.Windows.Forms.Label
    Public WithEvents TAB_HeatRateCurve_Graph As RENVEVIATabPage
    Public WithEvents IMG_HeatRateEquation As System.Windows.Forms.PictureBox
    Public WithEvents GRD_HeatRateConstants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TAB_HeatRateCurve_ParametersAndConstants As RENVEVIATabPage
    Public WithEvents TAB_HeatRateCurve As RENVEVIATab
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_ThermalData As RENVEVIATabPage
    Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialPressureUnits As UnitComboBox
    Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    Public WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents TXT_DesignFactorHeatTransfer As System.Windows.Forms.TextBox
    Public WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label
    Public WithEvents LBL_DesignFactorHeatTransfer As System.Windows.Forms.Label
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Public WithEvents OPT_SpecialCondition_NoHeatTransfer As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SpecialCondition_None As System.Windows.Forms.RadioButton
    Public WithEvents FRM_SpecialCondition As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents CMB_IconSize As RENVEVIAComboBox
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As RENVEVIATabPage
    Public WithEvents LST_CostsInfo As RENVEVIAListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton

End Class
