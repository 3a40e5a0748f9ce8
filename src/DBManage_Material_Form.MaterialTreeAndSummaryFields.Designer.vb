Partial Class DBManage_Material_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TAB_PipeThermophysicalProperties As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Specs As CodeBase.RENVEVIATab
    Public WithEvents LST_Summary As CodeBase.RENVEVIAListBox
    Public WithEvents BTN_Edit As System.Windows.Forms.Button
    Public WithEvents BTN_Delete As System.Windows.Forms.Button
    Public WithEvents BTN_New As System.Windows.Forms.Button
    Public WithEvents TVW_Materials As System.Windows.Forms.TreeView
    Public WithEvents BTN_ImportFile As System.Windows.Forms.Button
    Public WithEvents LBL_DBLocalUserColor As System.Windows.Forms.Label
    Public WithEvents LBL_DBExternalColor As System.Windows.Forms.Label
    Public WithEvents LBL_DBInternalColor As System.Windows.Forms.Label
    Public WithEvents LBL_MSTHeader As System.Windows.Forms.Label
End Class
