Partial Class AreaChange_Form
	Inherits System.Windows.Forms.Form

    Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents CMB_IconSize As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox

    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialTemperatureUnits As CodeBase.UnitComboBox
    Public WithEvents CMB_InitialPressureUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
    Public WithEvents OPT_InitialPressure As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InitialHead As System.Windows.Forms.RadioButton
    Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox

    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As RENVEVIATabPage
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents LST_CostsInfo As CodeBase.RENVEVIAListBox
    Public WithEvents OPT_Cost_IncludeAll As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Cost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Cost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As RENVEVIATabPage
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents LST_Undefined As CodeBase.RENVEVIAListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Specs As CodeBase.RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
End Class
