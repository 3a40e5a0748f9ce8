Partial Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform, Junction_Mod.iFillingDraining

    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_SecondTransient As RENVEVIATabPage
    Public WithEvents TAB_TransientData As RENVEVIATab
    Public WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Transient As RENVEVIATabPage
    Public WithEvents TXT_CdA As System.Windows.Forms.TextBox
    Public WithEvents CMB_CdAUnits As UnitComboBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents CMB_IconSize As RENVEVIAComboBox
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As RENVEVIATabPage
    Public WithEvents LST_CostsInfo As RENVEVIAListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As RENVEVIATabPage
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents _FRM_TabFolder_5 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents LST_Undefined As RENVEVIAListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_6 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_JctNumber As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_CustomList As System.Windows.Forms.Label
    Public WithEvents LBL_NeededPipes As System.Windows.Forms.Label
End Class
