Partial Class Valve_Form
    Inherits System.Windows.Forms.Form

    Public WithEvents OPT_XtSource_OpenPct As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_FillXtFromOpenPctTable As System.Windows.Forms.Button
    Friend WithEvents TIM_Flyout As System.Windows.Forms.Timer
    Public WithEvents OPT_AbsoluteTransient_OpenPct As System.Windows.Forms.RadioButton
    Friend WithEvents PNL_LossParams As System.Windows.Forms.GroupBox
    Friend WithEvents PNL_RestrictedAndOptionalLosses As AFTPanelXpand
    Friend WithEvents LBL_BasisAreaVal As System.Windows.Forms.Label
    Friend WithEvents LBL_BasisSource As System.Windows.Forms.Label
    Friend WithEvents LBL_LossesDivider As System.Windows.Forms.Label
    Friend WithEvents LBL_RestrictedArea As System.Windows.Forms.Label
    Friend WithEvents OPT_ValveSource_Characteristic As System.Windows.Forms.RadioButton
    Friend WithEvents GRP_CharSource As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_CharRangeability As System.Windows.Forms.Label
    Friend WithEvents LBL_CharacteristicCV As System.Windows.Forms.Label
    Friend WithEvents LBL_CharSource As System.Windows.Forms.Label
    Friend WithEvents TXT_Char_Rangeability As System.Windows.Forms.TextBox
    Friend WithEvents TXT_Char_FullOpenCV As System.Windows.Forms.TextBox
    Friend WithEvents CMB_CharacteristicSource As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_AutoFill_PctSymbol As System.Windows.Forms.Label
    Friend WithEvents BTN_EditPctOpenGrid As AFTButtonSplit
    Public WithEvents BTN_ShowCVOpenPctGraph As System.Windows.Forms.Button
    Public WithEvents CMB_AutofillGrid As RENVEVIAComboBox
    Public WithEvents BTN_AutofillGrid As System.Windows.Forms.Button
    Public WithEvents TXT_CheckOpenPct As System.Windows.Forms.TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents GRD_PctOpen As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_OpenPctOptionalData As System.Windows.Forms.Label
    Public WithEvents LBL_Autofill As System.Windows.Forms.Label
    Public WithEvents LBL_FlowAreaUnits As System.Windows.Forms.Label
    Friend WithEvents OPT_Loss_ReducedPort As System.Windows.Forms.RadioButton
    Friend WithEvents PNL_LeftControls As System.Windows.Forms.Panel
    Friend WithEvents LBL_LeftPanelDockGap2 As System.Windows.Forms.Label
    Friend WithEvents LBL_LeftPanelDockGap1 As System.Windows.Forms.Label
    Friend WithEvents CMB_LengthUnits As UnitComboBox
    Friend WithEvents TXT_AdjustedLengthVal As System.Windows.Forms.TextBox
    Friend WithEvents TXT_LengthVal As System.Windows.Forms.TextBox
    Friend WithEvents LBL_AdjustedLengthVal As System.Windows.Forms.Label
    Friend WithEvents LBL_LengthVal As System.Windows.Forms.Label
    Friend WithEvents CMB_HandbookPctOpen As RENVEVIAComboBox
    Friend WithEvents CMB_ValveSubtype As RENVEVIAComboBox
    Friend WithEvents LBL_HandbookPctOpen As System.Windows.Forms.Label
    Friend WithEvents LBL_ValveSubtype As System.Windows.Forms.Label
    Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
    Friend WithEvents GRP_ExitValve As AFTCheckedGroupBox
End Class
