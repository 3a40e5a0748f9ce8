Partial Class Pipe_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents BTN_ClearText As System.Windows.Forms.Button
    Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
    Public WithEvents _FRM_TabFolder_7 As System.Windows.Forms.Panel
    Public WithEvents TAB_Notes As RENVEVIATabPage
    Public WithEvents LST_Undefined As RENVEVIAListBox
    Public WithEvents LBL_Undefined As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_8 As System.Windows.Forms.Panel
    Public WithEvents TAB_Status As RENVEVIATabPage
    Public WithEvents TAB_Specs As RENVEVIATab
    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents LBL_ConnectedJct_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedJct_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_Upstream As System.Windows.Forms.Label
    Public WithEvents FRM_Junctions As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_PipeNumber As System.Windows.Forms.TextBox
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Public WithEvents LBL_SameAs As System.Windows.Forms.Label
    Public WithEvents LBL_Name As System.Windows.Forms.Label
    Public WithEvents LBL_PipeNumber As System.Windows.Forms.Label
End Class
