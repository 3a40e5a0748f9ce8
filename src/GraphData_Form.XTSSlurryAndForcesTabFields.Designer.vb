Partial Class GraphData_Form
    Inherits System.Windows.Forms.Form


    '----------------------
    ' Transient System Page
    '----------------------

    Public WithEvents cmb_XTSYUnits As UnitComboBox
    Public WithEvents cmb_XTSXUnits As UnitComboBox
    Public WithEvents opt_XTSTimeRange_UserSpecified As RadioButton
    Public WithEvents opt_XTSTimeRange_AllTimes As RadioButton
    Public WithEvents txt_XTSTimeRangeStop As TextBox
    Public WithEvents txt_XTSTimeRangeStart As TextBox
    Public WithEvents chklst_XTSObjects As RENVEVIACheckedListBox
    Public WithEvents btn_XTSObjects_Special As Button
    Public WithEvents btn_XTSObjects_All As Button
    Public WithEvents btn_XTSObjects_None As Button
    Public WithEvents btn_XTSObjects_Invert As Button
    Public WithEvents btn_XTSObjects_Workspace As Button
    Public WithEvents lbl_XTSObjects As Label
    Public WithEvents chk_XTSDesignAlerts As CheckBox
    Public WithEvents lbl_XTSParameterY2 As Label
    Public WithEvents lbl_XTSXUnits As Label
    Public WithEvents tab_XTS As DevExpress.XtraTab.XtraTabPage

    ' Slurry System Page
    Public WithEvents chk_SlurryShowWaterCurve As CheckBox
    Public WithEvents cmb_SlurryXUnits As UnitComboBox
    Public WithEvents cmb_SlurryYUnits As UnitComboBox
    Public WithEvents cmb_SlurryFlowParameter As RENVEVIAComboBox
    Public WithEvents cmb_SlurryPressureParameter As RENVEVIAComboBox
    Public WithEvents txt_SlurryStart As TextBox
    Public WithEvents txt_SlurryEnd As TextBox
    Public WithEvents cmb_SlurryDataPoints As RENVEVIAComboBox
    Public WithEvents lbl_SlurryStartSystemCurve As Label
    Public WithEvents lbl_SlurryOperatingPointHeader As Label
    Public WithEvents lbl_SlurryVsmHeader As Label
    Public WithEvents lbl_SlurryStart As Label
    Public WithEvents lbl_DataPointsSlurrySystem As Label
    Public WithEvents lbl_SlurryOperatingPoint As Label
    Public WithEvents lbl_SlurryVsm As Label
    Public WithEvents chk_SlurryShowPumpCurve As CheckBox
    Public WithEvents lbl_SlurryFlowParameter As Label
    Public WithEvents lbl_SlurryPressureParameter As Label
    Public WithEvents lbl_SlurryInverseTime As Label
    Public WithEvents tab_SlurrySystem As DevExpress.XtraTab.XtraTabPage

    ' Forces page
    Public WithEvents txt_Stoptimeforce As TextBox
    Public WithEvents txt_StartTimeForce As TextBox
    Public WithEvents opt_StartStoptimeForce_AllTimes As RadioButton
    Public WithEvents opt_StartStoptimeForce_UserSpecified As RadioButton
    Public WithEvents frm_TimeFrameForce As Panel
    Public WithEvents cmb_XUnits_Forces As UnitComboBox
    Public WithEvents cmb_YUnits_Forces As UnitComboBox
    Public WithEvents opt_DisplayPairs_ShowApplied As RadioButton
    Public WithEvents opt_DisplayPairs_ShowAll As RadioButton
    Public WithEvents btn_SelectGridPair_Invert As Button
End Class
