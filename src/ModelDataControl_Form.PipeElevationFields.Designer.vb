Partial Class ModelDataControl_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents CHK_ShowJctRawData As System.Windows.Forms.CheckBox
    Public WithEvents CHK_ShowPipeElev As System.Windows.Forms.CheckBox
    Public WithEvents OPT_ShowPipeElev_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ShowPipeElev_NonHorizontalOnly As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ShowPipeElev_IntermediateOnly As System.Windows.Forms.RadioButton
    Public WithEvents FRM_PipeElevations As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_Other As RENVEVIATabPage
    Public WithEvents TAB_Input As RENVEVIATab
End Class
