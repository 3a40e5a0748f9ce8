Friend Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents OPT_GoalWeighting_Normalize As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GoalWeighting_DoNotNormalize As System.Windows.Forms.RadioButton
    Public WithEvents LBL_GoalWeighting As System.Windows.Forms.Label
    Public WithEvents FRM_GoalWeighting As System.Windows.Forms.GroupBox
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents TXT_DVScaledValue As System.Windows.Forms.TextBox
    Public WithEvents TXT_ObjScaledValue As System.Windows.Forms.TextBox
    Public WithEvents LBL_DVScaledValue As System.Windows.Forms.Label
    Public WithEvents LBL_ObjScaledValue As System.Windows.Forms.Label
    Public WithEvents FRM_Scaling As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Defaults As System.Windows.Forms.Button
    Public WithEvents CMB_IPRINT As RENVEVIAComboBox
    Public WithEvents CMB_DebugSeparator As RENVEVIAComboBox
    Public WithEvents CHK_IPRINT As System.Windows.Forms.CheckBox
    Public WithEvents CHK_TextDebug As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Print As System.Windows.Forms.GroupBox
    Public WithEvents TXT_MaxSubIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_ConsecutiveSubIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_MaxIterations As System.Windows.Forms.TextBox
    Public WithEvents TXT_ConsecutiveIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_MaxSubIterations As System.Windows.Forms.Label
    Public WithEvents LBL_ConsecutiveSubIterations As System.Windows.Forms.Label
    Public WithEvents LBL_MaxIterations As System.Windows.Forms.Label
    Public WithEvents LBL_ConsecutiveIterations As System.Windows.Forms.Label
    Public WithEvents FRM_Iterations As System.Windows.Forms.GroupBox
    Public WithEvents TXT_AbsoluteObjConvergence As System.Windows.Forms.TextBox
    Public WithEvents TXT_RelativeObjConvergence As System.Windows.Forms.TextBox
    Public WithEvents LBL_AbsoluteObjConvergence As System.Windows.Forms.Label
    Public WithEvents LBL_RelativeObjConvergence As System.Windows.Forms.Label
    Public WithEvents FRM_HardConvergence As System.Windows.Forms.GroupBox
    Public WithEvents CMB_GradientMethod As RENVEVIAComboBox
    Public WithEvents TXT_AbsoluteFiniteDifference As System.Windows.Forms.TextBox
    Public WithEvents TXT_RelativeFiniteDifference As System.Windows.Forms.TextBox
    Public WithEvents LBL_GradientMethod As System.Windows.Forms.Label
    Public WithEvents LBL_AbsoluteFiniteDifference As System.Windows.Forms.Label
    Public WithEvents LBL_RelativeFiniteDifference As System.Windows.Forms.Label
    Public WithEvents FRM_Gradient As System.Windows.Forms.GroupBox
    Public WithEvents LBL_NumericalInfo As System.Windows.Forms.Label
    Public WithEvents LBL_Description As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_NumericalControl As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
End Class
