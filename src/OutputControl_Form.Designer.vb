Partial Class OutputControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents OPT_DisplayType_CurrentScenario As RadioButton
    Public WithEvents FRM_DisplayType As GroupBox
    Public WithEvents BTN_ResetColor As Button
    Public WithEvents BTN_MoveScenario_Down As Button
    Public WithEvents BTN_MoveScenario_Up As Button
    Public WithEvents OPT_ScenarioNameFormat_ScenarioName As RadioButton
    Public WithEvents OPT_ScenarioNameFormat_AncestralName As RadioButton
    Public WithEvents FRM_NameFormat As GroupBox
    Public WithEvents OPT_DisplayCurrentScenario_FirstInList As RadioButton
    Public WithEvents OPT_DisplayCurrentScenario_OrderListed As RadioButton
    Public WithEvents OPT_DisplayCurrentScenario_Both As RadioButton
    Public WithEvents FRM_DisplayCurrentScenario As GroupBox
    Public WithEvents BTN_SelectScenarios As Button
    Public WithEvents GRD_ScenarioColors As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_ScenarioColor As Label
    Public WithEvents LBL_InOutDescription As Label
    Public WithEvents _FRM_TabFolder_5 As Panel
    Public WithEvents TAB_MultiScenario As RENVEVIATabPage
    Public WithEvents TAB_Output As RENVEVIATab
    Public WithEvents CHK_DB As CheckBox
    Public WithEvents BTN_SaveControlFormat As Button
    Public WithEvents BTN_LoadControlFormat As Button
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents BTN_AppDefaults As Button
    Public WithEvents BTN_SaveAsDefaults As Button
    Public WithEvents BTN_UserDefault As Button
End Class
