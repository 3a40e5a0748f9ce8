Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization, Junction_Mod.iFillingDraining

    Public WithEvents CMB_BackPressureUnits As UnitComboBox
    Public WithEvents CMB_PressureUnits As UnitComboBox
    Public WithEvents TXT_Pressure As TextBox
    Public WithEvents LBL_BackPressure As Label
    Public WithEvents LBL_PressureControl As Label
    Public WithEvents FRM_CrackingPressures As Panel
    Public WithEvents FRM_Pressure As GroupBox
    Public WithEvents OPT_ValveType_InlineExit As RadioButton
    Public WithEvents OPT_ValveType_Internal As RadioButton
    Public WithEvents OPT_ValveType_Exit As RadioButton
    Public WithEvents LBL_MultiplierDiameterUnits As Label
    Public WithEvents LBL_OptionalColor As Label
    Public WithEvents GRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CMB_MultiplierDiameterUnits As UnitComboBox
    Public WithEvents TXT_Check As TextBox
    Public WithEvents BTN_ScaleMultiplier As Button
    Public WithEvents BTN_GetNominalID As Button
    Public WithEvents TAB_Curve_LossMultipliers As RENVEVIATabPage
    Public WithEvents LBL_MaxXValue As Label
    Public WithEvents TXT_MaxAxisValue As System.Windows.Forms.TextBox
    Public WithEvents BTN_UpdateGraph As System.Windows.Forms.Button
    Public WithEvents TAB_Curve_Graph As RENVEVIATabPage
    Public WithEvents IMG_Equation As PictureBox
    Public WithEvents GRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TAB_Curve_ParametersAndConstants As RENVEVIATabPage
    Public WithEvents TAB_Curve As RENVEVIATab
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_ValveModel As RENVEVIATabPage
    Public WithEvents OPT_ApplyTransient_None As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ApplyTransient_Ignore As System.Windows.Forms.RadioButton
    Public WithEvents FRM_ApplyTransient As System.Windows.Forms.GroupBox
    Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
    Public WithEvents BTN_ShowGraph_OpeningTransient As System.Windows.Forms.Button
    Public WithEvents GRD_TransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_OpeningTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_OpeningTransient As RENVEVIATabPage
    Public WithEvents BTN_ShowGraph_ClosingTransient As System.Windows.Forms.Button
End Class
