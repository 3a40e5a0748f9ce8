Partial Class Tank_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents BTN_EditTransGrid_FirstTransient As AFTButtonSplit
    Public WithEvents CHK_RepeatTransient_FirstTransient As System.Windows.Forms.CheckBox
    Public WithEvents BTN_ShowGraph_FirstTransient As System.Windows.Forms.Button
    Public WithEvents GRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TAB_TransientData_SecondTransient As RENVEVIATabPage
    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Friend WithEvents BTN_EditTransGrid_SecondTransient As AFTButtonSplit
    Public WithEvents BTN_ShowGraph_SecondTransient As System.Windows.Forms.Button
    Public WithEvents CHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox
    Public WithEvents GRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_Event As System.Windows.Forms.GroupBox
    Public WithEvents OPT_StartTransient_DualSequential As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Single As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_Time As System.Windows.Forms.RadioButton
    Public WithEvents OPT_StartTransient_DualCyclic As System.Windows.Forms.RadioButton
    Public WithEvents TAB_Event As RENVEVIATab
    Public WithEvents TAB_Event_FirstEvent As RENVEVIATabPage
    Public WithEvents FRM_EventTab_FirstEvent As System.Windows.Forms.Panel
    Public WithEvents CMB_EventOperator_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox
    Public WithEvents TXT_EventValue_FirstEvent As System.Windows.Forms.TextBox
    Public WithEvents CMB_EventValueUnits_FirstEvent As UnitComboBox
    Public WithEvents CMB_EventParameter_FirstEvent As RENVEVIAComboBox
    Public WithEvents LBL_Operator_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventSecondObject_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventFirstObject_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventValue_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventParameter_FirstEvent As System.Windows.Forms.Label
    Public WithEvents TAB_Event_SecondEvent As RENVEVIATabPage
    Public WithEvents FRM_EventTab_SecondEvent As System.Windows.Forms.Panel
    Public WithEvents CMB_EventParameter_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventValueUnits_SecondEvent As UnitComboBox
    Public WithEvents TXT_EventValue_SecondEvent As System.Windows.Forms.TextBox
    Public WithEvents CMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_SecondEvent As RENVEVIAComboBox
End Class
