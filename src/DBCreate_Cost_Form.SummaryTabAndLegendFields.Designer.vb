Partial Class DBCreate_Cost_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_CollapseTree_Summary As System.Windows.Forms.Button
    Public WithEvents BTN_ExpandNode_Summary As System.Windows.Forms.Button
    Public WithEvents _FRM_TabFolder_8 As Panel
    Public WithEvents TAB_Summary As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents LST_Summary As RENVEVIAListBox
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_Legend As System.Windows.Forms.Label
    Public WithEvents LBL_DBInternalColor As System.Windows.Forms.Label
    Public WithEvents LBL_DBExternalColor As System.Windows.Forms.Label
    Public WithEvents LBL_DBLocalUserColor As System.Windows.Forms.Label
End Class
