Partial Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents TAB_TransientData_FirstTransient As RENVEVIATabPage
    Public WithEvents BTN_ShowGraph_SecondTransient As System.Windows.Forms.Button
    Public WithEvents CHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox
    Public WithEvents GRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_SecondTransient As RENVEVIATabPage
    Public WithEvents TAB_TransientData As RENVEVIATab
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
    Public WithEvents TXT_EventValue_FirstEvent As System.Windows.Forms.TextBox
    Public WithEvents CMB_EventValueUnits_FirstEvent As UnitComboBox
    Public WithEvents CMB_EventParameter_FirstEvent As RENVEVIAComboBox
    Public WithEvents LBL_Operator_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventSecondObject_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventFirstObject_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventValue_FirstEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventParameter_FirstEvent As System.Windows.Forms.Label
    Public WithEvents FRM_EventTab_FirstEvent As System.Windows.Forms.Panel
    Public WithEvents TAB_Event_FirstEvent As RENVEVIATabPage
    Public WithEvents CMB_EventParameter_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventValueUnits_SecondEvent As UnitComboBox
    Public WithEvents TXT_EventValue_SecondEvent As System.Windows.Forms.TextBox
    Public WithEvents CMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventOperator_SecondEvent As RENVEVIAComboBox
    Public WithEvents LBL_EventParameter_SecondEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventValue_SecondEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventFirstObject_SecondEvent As System.Windows.Forms.Label
    Public WithEvents LBL_EventSecondObject_SecondEvent As System.Windows.Forms.Label
    Public WithEvents LBL_Operator_SecondEvent As System.Windows.Forms.Label
    Public WithEvents FRM_EventTab_SecondEvent As System.Windows.Forms.Panel
    Public WithEvents TAB_Event_SecondEvent As RENVEVIATabPage
    Public WithEvents TAB_Event As RENVEVIATab
    Public WithEvents FRM_Event As System.Windows.Forms.GroupBox
    Public WithEvents OPT_ApplyTransient_NoReflections As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ApplyTransient_Ignore As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ApplyTransient_None As System.Windows.Forms.RadioButton
    Public WithEvents LBL_InfinitePipe As System.Windows.Forms.Label
    Public WithEvents FRM_ApplyTransient As System.Windows.Forms.GroupBox

End Class
