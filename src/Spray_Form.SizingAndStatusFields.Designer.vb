Partial Class Spray_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents CMB_InitialPressureUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialTemperatureUnits As CodeBase.UnitComboBox
    Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As CodeBase.RENVEVIATabPage
    Public WithEvents BTN_SelectConstraint_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_SelectConstraint_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectConstraint_None As System.Windows.Forms.Button
    Public WithEvents BTN_SizingSummary As System.Windows.Forms.Button
    Public WithEvents BTN_Constraints As System.Windows.Forms.Button
    Public WithEvents LST_Constraints As CodeBase.RENVEVIACheckedListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents LST_CostsInfo As CodeBase.RENVEVIAListBox
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_Constraints As System.Windows.Forms.Label
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As CodeBase.RENVEVIATabPage
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents _FRM_TabFolder_5 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As CodeBase.RENVEVIATabPage
    Public WithEvents LST_Undefined As CodeBase.RENVEVIAListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_6 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Specs As CodeBase.RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label
    Public WithEvents LBL_NeededPipes As System.Windows.Forms.Label

End Class
