' Declares the controls of the sizing, notes and status tab pages, plus the header labels, as
' WithEvents fields so that methods with Handles clauses can receive their events. None is
' assigned here, so each field is Nothing until set.
Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    Public WithEvents BTN_SizingSummary As Button
    Public WithEvents BTN_Constraints As Button

    Public WithEvents LST_Constraints As RENVEVIACheckedListBox
    Public WithEvents BTN_SetJctCost As Button
    Public WithEvents LST_CostsInfo As RENVEVIAListBox
    ''' <summary>
    ''' Windows Forms makes radio buttons mutually exclusive only among those that share one parent
    ''' container, so where these three cost options are placed decides whether one choice clears
    ''' the others.
    ''' </summary>
    Public WithEvents OPT_IncludeCost_DoNotInclude As RadioButton
    Public WithEvents OPT_IncludeCost_CostReportOnly As RadioButton
    Public WithEvents OPT_IncludeCost_All As RadioButton
    Public WithEvents FRM_Optimize As GroupBox
    Public WithEvents LBL_Constraints As Label
    Public WithEvents LBL_CostDBDesc As Label
    Public WithEvents _FRM_TabFolder_2 As Panel
    Public WithEvents TAB_Sizing As RENVEVIATabPage
    Public WithEvents BTN_ClearText As Button
    Public WithEvents _FRM_TabFolder_3 As Panel
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents LST_Undefined As RENVEVIAListBox
    Public WithEvents LBL_Undefined As Label
    Public WithEvents _FRM_TabFolder_4 As Panel
    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents LBL_ReadOnly As Label
    Public WithEvents LBL_JctNumber As Label
    Public WithEvents LBL_SameAs As Label
    Public WithEvents LBL_Name As Label
    Public WithEvents LBL_CustomList As Label
End Class
