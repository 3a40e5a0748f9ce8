Partial Class ReliefValve_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBL_PictureCv As System.Windows.Forms.Label
    Friend WithEvents PIC_Overpressure As System.Windows.Forms.PictureBox
    Friend WithEvents PIC_SetPressure As System.Windows.Forms.PictureBox
    Friend WithEvents PIC_Blowdown As System.Windows.Forms.PictureBox
    Friend WithEvents IMG_PressureIllustrations As System.Windows.Forms.ImageList
    Public WithEvents TXT_FullOpenLoss As System.Windows.Forms.TextBox
    Public WithEvents LBL_FullOpenLoss As System.Windows.Forms.Label
    Friend WithEvents OPT_NonlinearLoss As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_LinearLoss As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_VariableLossData As System.Windows.Forms.GroupBox
    Friend WithEvents LST_Profiles As RENVEVIAListBox
    Friend WithEvents FRM_RateLimits As System.Windows.Forms.GroupBox
    Public WithEvents GRD_RateLimits As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents CHK_ApplyClosingRate As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ApplyOpeningRate As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents CMB_NumRatePoints As RENVEVIAComboBox
    Friend WithEvents FRM_ApplyLimits As System.Windows.Forms.GroupBox
    Public WithEvents BTN_ClearRateLimitTable As System.Windows.Forms.Button
    Friend WithEvents LBL_LossModelNote As System.Windows.Forms.Label
    Friend WithEvents LBL_TimeDataNote As System.Windows.Forms.Label
    Public WithEvents BTN_ConstantsArrow As System.Windows.Forms.Button
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Public WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Public WithEvents BTN_DAAll As System.Windows.Forms.Button
    Public WithEvents BTN_DANone As System.Windows.Forms.Button
    Public WithEvents BTN_DAManager As System.Windows.Forms.Button
    Public WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    'High/Low Set Points
    Friend WithEvents FRM_RemoteSetPoints As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_RemoteSetpoint_Low As System.Windows.Forms.Label
    Public WithEvents TXT_RemoteSetpoint_Low As System.Windows.Forms.TextBox
    Friend WithEvents LBL_RemoteSetpoint_High As System.Windows.Forms.Label
    Public WithEvents CMB_RemoteSetpointUnits_Low As UnitComboBox
    Public WithEvents TXT_RemoteSetpoint_High As System.Windows.Forms.TextBox
    Public WithEvents CMB_RemoteSetpointUnits_High As UnitComboBox

    Friend WithEvents LBL_SurgeAnticipation As System.Windows.Forms.Label
    Friend WithEvents CHK_SurgeAnticipation As System.Windows.Forms.CheckBox
    Friend WithEvents mCvVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FRM_CdALoss As System.Windows.Forms.Panel
    Public WithEvents LBL_CdAValue As System.Windows.Forms.Label
    Public WithEvents LBL_CdA As System.Windows.Forms.Label
    Public WithEvents TXT_OrificeCd As System.Windows.Forms.TextBox
    Public WithEvents LBL_OrificeCd As System.Windows.Forms.Label
    Public WithEvents CMB_OrificeEffArea_Units As UnitComboBox
End Class
