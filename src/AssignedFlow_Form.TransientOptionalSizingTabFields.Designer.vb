Partial Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form

#Region "Variable Set"
    Public WithEvents CHK_Periodic As System.Windows.Forms.CheckBox
    Public WithEvents CMB_AmplitudeUnits As UnitComboBox
    Public WithEvents TXT_Amplitude As System.Windows.Forms.TextBox
    Public WithEvents TXT_Frequency As System.Windows.Forms.TextBox
    Public WithEvents CHK_ChoppedSine As System.Windows.Forms.CheckBox
    Public WithEvents LBL_Amplitude As System.Windows.Forms.Label
    Public WithEvents LBL_Frequency As System.Windows.Forms.Label
    Public WithEvents FRM_Periodic As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_Transient As CodeBase.RENVEVIATabPage
    Public WithEvents CHK_ReferencePressure As System.Windows.Forms.CheckBox
    Public WithEvents TXT_ReferencePressure As System.Windows.Forms.TextBox
    Public WithEvents CMB_ReferencePressureUnits As UnitComboBox
    Public WithEvents OPT_ReferencePressure_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ReferencePressure_Head As System.Windows.Forms.RadioButton
    Public WithEvents FRM_ReferencePressure As System.Windows.Forms.GroupBox
    Public WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
    Public WithEvents CMB_IconSize As RENVEVIAComboBox
    Public WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
    Public WithEvents IMG_Icon As System.Windows.Forms.PictureBox
    Public WithEvents LBL_IconSize As System.Windows.Forms.Label
    Public WithEvents FRM_Icon As System.Windows.Forms.GroupBox
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Public WithEvents CMB_InitialTemperatureUnits As UnitComboBox
    Public WithEvents TXT_InitialTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_InitialPressureUnits As UnitComboBox
    Public WithEvents TXT_InitialPressure As System.Windows.Forms.TextBox
    Public WithEvents OPT_InitialPressure_Pressure As System.Windows.Forms.RadioButton
    Public WithEvents OPT_InitialPressure_Head As System.Windows.Forms.RadioButton
    Public WithEvents LBL_InitialTemperature As System.Windows.Forms.Label
    Public WithEvents LBL_InitialPressure As System.Windows.Forms.Label
    Public WithEvents FRM_InitialPressure As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Display As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents LBL_Loss As System.Windows.Forms.Label
    Public WithEvents FRM_LossFactor As System.Windows.Forms.GroupBox
    Public WithEvents OPT_SpecialCondition_None As System.Windows.Forms.RadioButton
    Public WithEvents OPT_SpecialCondition_FlowOff As System.Windows.Forms.RadioButton
    Public WithEvents FRM_SpecialCondition As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Optional As CodeBase.RENVEVIATabPage
    Public WithEvents LST_CostsInfo As CodeBase.RENVEVIAListBox
    Public WithEvents BTN_SetJctCost As System.Windows.Forms.Button
    Public WithEvents OPT_IncludeCost_DoNotInclude As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncludeCost_All As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Sizing As System.Windows.Forms.GroupBox
    Public WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Sizing As CodeBase.RENVEVIATabPage
    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
#End Region

End Class
