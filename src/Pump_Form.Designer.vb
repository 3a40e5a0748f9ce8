Partial Class Pump_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TXT_EffDerating As System.Windows.Forms.TextBox
    Public WithEvents OPT_EffDerating_UserSpecified As System.Windows.Forms.RadioButton
    Public WithEvents FRM_EffDerating As System.Windows.Forms.GroupBox
    Public WithEvents FRM_DeratingMethod As System.Windows.Forms.GroupBox
    Public WithEvents CMB_DerateImpellerSizeUnits As UnitComboBox
    Public WithEvents TXT_DerateImpellerSize As System.Windows.Forms.TextBox
    Public WithEvents TXT_DeratePercentFines As System.Windows.Forms.TextBox
    Public WithEvents OPT_DeratingImpellerLink_LinkToPumpCurve As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DeratingImpellerLink_Specify As System.Windows.Forms.RadioButton
    Public WithEvents LBL_DerateImpellerSize As System.Windows.Forms.Label
    Public WithEvents LBL_DeratePercentFinesUnits As System.Windows.Forms.Label
    Public WithEvents LBL_DeratePercentFines As System.Windows.Forms.Label
    Public WithEvents FRM_DeratingData As System.Windows.Forms.GroupBox
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_DeRating As RENVEVIATabPage
    Public WithEvents CMB_TorqueUnits As UnitComboBox
    Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents CHK_RepeatTransient_FirstTransient As System.Windows.Forms.CheckBox
    Public WithEvents BTN_ShowGraph_FirstTransient As System.Windows.Forms.Button
    Public WithEvents GRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_FirstTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_FirstTransient As RENVEVIATabPage
    Public WithEvents BTN_ShowGraph_SecondTransient As System.Windows.Forms.Button
    Public WithEvents CHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox
    Public WithEvents GRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_SecondTransient As RENVEVIATabPage
    Public WithEvents TAB_TransientData As RENVEVIATab
    Public WithEvents LBL_TorqueUnits As System.Windows.Forms.Label
    Public WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
    Public WithEvents OPT_StartTransient_DualSequential As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Single As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Time As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_DualCyclic As System.Windows.Forms.RadioButton
    Public WithEvents CMB_EventOperator_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox
End Class
