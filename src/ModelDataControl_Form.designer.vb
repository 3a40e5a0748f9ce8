Partial Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_LoadControlFormat As System.Windows.Forms.Button
    Public WithEvents BTN_SaveControlFormat As System.Windows.Forms.Button
    Public WithEvents CHK_DB As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SetCommon As System.Windows.Forms.Button

    Public WithEvents LST_PipeInputs As RENVEVIACheckedListBox
    Public WithEvents LST_JctInputs As RENVEVIACheckedListBox
    Public WithEvents CMB_JunctionTypes As RENVEVIAComboBox
    Public WithEvents BTN_SelectJctParameters_None As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJctParameters_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipeParameters_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipeParameters_None As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipeParameters_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJctParameters_Invert As System.Windows.Forms.Button
    Public WithEvents LBL_PipeInputs As System.Windows.Forms.Label
    Public WithEvents LBL_JctInputs As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_Parameters As CodeBase.RENVEVIATabPage
    Public WithEvents BTN_SelectJcts_Workspace As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJcts_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_SelectSpecialJcts As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJcts_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectJcts_None As System.Windows.Forms.Button
    Public WithEvents FRA_ShowJcts As System.Windows.Forms.GroupBox
    Public WithEvents BTN_SelectPipes_Workspace As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipes_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_SelectSpecialPipes As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipes_All As System.Windows.Forms.Button
    Public WithEvents BTN_SelectPipes_None As System.Windows.Forms.Button
    Public WithEvents FRA_ShowPipes As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_ShowSelected As CodeBase.RENVEVIATabPage
    Public WithEvents GRD_DataChangeFormat As CodeBase.RENVEVIAGrid
    Public WithEvents BTN_SelectHighlightColor As System.Windows.Forms.Button
    Public WithEvents CMB_DataChangeType As RENVEVIAComboBox
    Public WithEvents LBL_DataChangeType As System.Windows.Forms.Label
    Public WithEvents FRM_DataChange As System.Windows.Forms.GroupBox
    Public WithEvents BTN_ChangeColor As System.Windows.Forms.Button
    Public WithEvents OPT_DisplayType_AllAncestors As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayType_CurrentScenario As System.Windows.Forms.RadioButton
    Public WithEvents FRM_DisplayType As System.Windows.Forms.GroupBox
    Public WithEvents BTN_AddColor As System.Windows.Forms.Button
    Public WithEvents BTN_RemoveColor As System.Windows.Forms.Button
    Public WithEvents BTN_ClearAllColor As System.Windows.Forms.Button
    Public WithEvents GRD_ScenarioColors As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_AncestorColor As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_ScenarioFormat As CodeBase.RENVEVIATabPage
End Class
