Imports System.Windows.Forms

Partial Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_Select_All As Button
    Public WithEvents BTN_Select_None As Button
    Public WithEvents BTN_Select_Invert As Button
    Public WithEvents BTN_Select_Workspace As Button
    Public WithEvents BTN_SelectData_None As Button
    Public WithEvents BTN_SelectData_All As Button
    Public WithEvents BTN_SelectData_Invert As Button
    Public WithEvents LST_Pipes As CodeBase.RENVEVIACheckedListBox
    Public WithEvents OPT_ShowGEParams_Selected As RadioButton
    Public WithEvents OPT_ShowGEParams_All As RadioButton
    Public WithEvents OPT_ShowGEParams_CollapseAll As RadioButton
    Public WithEvents FRM_ShowGEParams As Panel
    Public WithEvents LBL_PipeCount As Label
    Public WithEvents LBL_GridHidden_Template As Label
    Public WithEvents LBL_List As Label
    Public WithEvents LBL_Parameters As Label
End Class
