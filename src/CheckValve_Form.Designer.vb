Partial Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization
    Public WithEvents TXT_Loss As TextBox
    Public WithEvents BTN_CVInfo As Button
    Public WithEvents BTN_Constants As Button
    Public WithEvents OPT_Loss_ResistanceCurve As RadioButton
    Public WithEvents OPT_Loss_KConstant As RadioButton
    Public WithEvents OPT_Loss_Cv As RadioButton
    Public WithEvents FRM_LossModel As GroupBox
    Public WithEvents LBL_MultiplierDiameterUnits As Label
    Public WithEvents LBL_OptionalColor As Label
    Public WithEvents GRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CMB_MultiplierDiameterUnits As UnitComboBox
    Public WithEvents TXT_Check As TextBox
    Public WithEvents BTN_ScaleMultiplier As Button
    Public WithEvents BTN_GetNominalID As Button
    Public WithEvents TAB_LossMultipliers As RENVEVIATabPage
    Public WithEvents LBL_MaxAxisValue As Label
    Public WithEvents TXT_MaxAxisValue As TextBox
    Public WithEvents BTN_UpdateGraph As Button
    Public WithEvents TAB_Curve_Graph As RENVEVIATabPage
    Public WithEvents IMG_Equation As PictureBox
    Public WithEvents GRD_Constants As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TAB_Parameters As RENVEVIATabPage
    Public WithEvents TAB_Curve As RENVEVIATab
    Public WithEvents LBL_FD As Label
    Public WithEvents LBL_FL As Label
    Public WithEvents LBL_xt As Label
    Public WithEvents LBL_ID As Label
    Public WithEvents LBL_IDOptional As Label
    Public WithEvents LBL_FDOptional As Label
    Public WithEvents LBL_FLOptional As Label
    Public WithEvents LBL_Loss As Label
    Public WithEvents _FRM_TabFolder_0 As Panel
    Public WithEvents TAB_ValveModel As RENVEVIATabPage
    Public WithEvents OPT_AbsoluteTransient_Relative As RadioButton
    Public WithEvents OPT_AbsoluteTransient_Absolute As RadioButton
    Public WithEvents BTN_ShowGraph_OpeningTransient As Button
    Public WithEvents GRD_TransientData_OpeningTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_OpeningTransient As Panel
    Public WithEvents TAB_OpeningTransient As RENVEVIATabPage
    Public WithEvents BTN_ShowGraph_ClosingTransient As Button
End Class
