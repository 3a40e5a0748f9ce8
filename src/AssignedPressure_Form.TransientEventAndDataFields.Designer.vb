Partial Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents OPT_StartTransient_Single As RadioButton
    Public WithEvents OPT_StartTransient_DualSequential As RadioButton
    Public WithEvents CMB_EventParameter_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventValueUnits_FirstEvent As UnitComboBox
    Public WithEvents TXT_EventValue_FirstEvent As TextBox
    Public WithEvents CMB_EventFirstLocation_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_FirstEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventOperator_FirstEvent As RENVEVIAComboBox
    Public WithEvents LBL_EventParameter_FirstEvent As Label
    Public WithEvents LBL_EventValue_FirstEvent As Label
    Public WithEvents LBL_EventFirstObject_FirstEvent As Label
    Public WithEvents LBL_EventSecondObject_FirstEvent As Label
    Public WithEvents LBL_Operator_FirstEvent As Label
    Public WithEvents FRM_EventTab_FirstEvent As Panel
    Public WithEvents TAB_Event_FirstEvent As RENVEVIATabPage
    Public WithEvents CMB_EventOperator_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondObject_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventSecondLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstObject_SecondEvent As RENVEVIAComboBox
    Public WithEvents CMB_EventFirstLocation_SecondEvent As RENVEVIAComboBox
    Public WithEvents TXT_EventValue_SecondEvent As TextBox
    Public WithEvents CMB_EventValueUnits_SecondEvent As UnitComboBox
    Public WithEvents CMB_EventParameter_SecondEvent As RENVEVIAComboBox
    Public WithEvents LBL_Operator_SecondEvent As Label
    Public WithEvents LBL_EventSecondObject_SecondEvent As Label
    Public WithEvents LBL_EventFirstObject_SecondEvent As Label
    Public WithEvents LBL_EventValue_SecondEvent As Label
    Public WithEvents LBL_EventParameter_SecondEvent As Label
    Public WithEvents FRM_EventTab_SecondEvent As Panel
    Public WithEvents TAB_Event_SecondEvent As RENVEVIATabPage
    Public WithEvents TAB_Event As RENVEVIATab
    Public WithEvents FRM_Event As GroupBox
    Public WithEvents OPT_AbsoluteTransient_Absolute As RadioButton
    Public WithEvents OPT_AbsoluteTransient_Relative As RadioButton
    Public WithEvents BTN_ShowGraph_FirstTransient As Button
    Public WithEvents CHK_RepeatTransient_FirstTransient As CheckBox
    Public WithEvents GRD_TransientData_FirstTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_FirstTransient As Panel
    Public WithEvents TAB_TransientData_FirstTransient As RENVEVIATabPage
    Public WithEvents CHK_RepeatTransient_SecondTransient As CheckBox
    Public WithEvents BTN_ShowGraph_SecondTransient As Button
    Public WithEvents GRD_TransientData_SecondTransient As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
End Class
