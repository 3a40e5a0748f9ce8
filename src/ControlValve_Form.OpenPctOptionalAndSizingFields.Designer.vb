Imports C1.Win.C1FlexGrid.Classic

Partial Class ControlValve_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TXT_Check As TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents BTN_ShowCVOpenPctGraph As Button
    Public WithEvents GRD_PctOpen As C1FlexGridClassic
    Public WithEvents LBL_OptionalColor As Label
    Public WithEvents LBL_Autofill As Label
    Public WithEvents LBL_FlowAreaUnits As Label
    Public WithEvents FRM_OpenPct As GroupBox
    Public WithEvents CHK_DisplayName As CheckBox
    Public WithEvents CHK_DisplayNumber As CheckBox
    Public WithEvents FRM_Display As GroupBox
    Public WithEvents OPT_InitialPressure_Head As RadioButton
    Public WithEvents OPT_InitialPressure_Pressure As RadioButton
    Public WithEvents TXT_InitialPressure As TextBox
    Public WithEvents CMB_InitialPressureUnits As UnitComboBox
    Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
    Public WithEvents TXT_InitialTemperature As TextBox
    Public WithEvents LBL_InitialTemperature As Label
    Public WithEvents LBL_InitialPressure As Label
    Public WithEvents FRM_InitialPressure As GroupBox
    Public WithEvents TXT_DesignFactorJct As TextBox
    Public WithEvents LBL_DesignFactor As Label
    Public WithEvents FRM_Design As GroupBox
    Public WithEvents CHK_DefaultIconSize As CheckBox
    Public WithEvents CMB_IconSize As RENVEVIAComboBox
    Public WithEvents BTN_ChangeIcon As Button
    Public WithEvents LBL_IconSize As Label
    Public WithEvents IMG_Icon As PictureBox
    Public WithEvents FRM_Icon As GroupBox
    Public WithEvents OPT_SpecialCondition_NoControl As RadioButton
    Public WithEvents OPT_SpecialCondition_Closed As RadioButton
    Public WithEvents OPT_SpecialCondition_None As RadioButton
    Public WithEvents FRM_SpecialCondition As GroupBox
    Public WithEvents _FRM_TabFolder_3 As Panel
    Public WithEvents TAB_Optional As RENVEVIATabPage
    Public WithEvents OPT_IncludeCost_DoNotInclude As RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As RadioButton
    Public WithEvents OPT_IncludeCost_All As RadioButton
    Public WithEvents OPT_Optimize_Optimize As RadioButton
    Public WithEvents OPT_Optimize_DoNotOptimize As RadioButton
    Public WithEvents FRM_Sizing As GroupBox
    Public WithEvents LST_CVList As RENVEVIAListBox
    Public WithEvents LST_Constraints As RENVEVIACheckedListBox
    Public WithEvents OPT_Linking_LinkTo As RadioButton
    Public WithEvents OPT_Linking_LinkBasis As RadioButton
    Public WithEvents OPT_Linking_NoLink As RadioButton
    Public WithEvents CMB_LinkToCV As RENVEVIAComboBox
    Public WithEvents FRM_Linking As GroupBox
    Public WithEvents LST_CostsInfo As RENVEVIAListBox
    Public WithEvents BTN_SetJctCost As Button
    Public WithEvents BTN_SelectConstraint_Invert As Button
End Class
