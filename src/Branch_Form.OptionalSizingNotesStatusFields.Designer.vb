Partial Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iCommonJunctionTransientform

    Public WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
    Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Public WithEvents OPT_SpecialCondition_None As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SpecialCondition_Closed As System.Windows.Forms.RadioButton
    Public WithEvents FRM_SpecialCondition As System.Windows.Forms.GroupBox
    Public WithEvents CHK_ImposedFlow As System.Windows.Forms.CheckBox
    Public WithEvents OPT_Flow_Volumetric As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Flow_Mass As System.Windows.Forms.RadioButton
    Public WithEvents CMB_FlowUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_Flow As System.Windows.Forms.TextBox
    Public WithEvents TXT_BoundaryTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_BoundaryTemperatureUnits As CodeBase.UnitComboBox
    Public WithEvents CMB_Fluid As CodeBase.RENVEVIAComboBox
    Public WithEvents OPT_Temperature_Enthalpy As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Temperature_Temperature As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Fluid As System.Windows.Forms.Label
    Public WithEvents LBL_Flow As System.Windows.Forms.Label
    Public WithEvents LBL_BoundaryTemperature As System.Windows.Forms.Label
    Public WithEvents FRM_Flow As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As CodeBase.RENVEVIATabPage
    Public WithEvents LST_CostsInfo As CodeBase.RENVEVIAListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As CodeBase.RENVEVIATabPage
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As CodeBase.RENVEVIATabPage
    Public WithEvents LST_Undefined As CodeBase.RENVEVIAListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_5 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Specs As CodeBase.RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label
    Public WithEvents LBL_NeededPipes As System.Windows.Forms.Label

End Class
