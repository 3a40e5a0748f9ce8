Partial Friend Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ValidationWarningShowing = False
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents BTN_SetAsDefault As System.Windows.Forms.Button
    Public WithEvents BTN_UserDefault As System.Windows.Forms.Button
    Public WithEvents CHK_UseLumpedMethodFirst As System.Windows.Forms.CheckBox
    Public WithEvents CHK_AllowIsothermalPipeOverride As System.Windows.Forms.CheckBox
    Public WithEvents TXT_IsothermalTemperature As System.Windows.Forms.TextBox
    Public WithEvents CMB_IsothermalTemperatureUnits As UnitComboBox
    Public WithEvents CMB_LengthUnits As UnitComboBox
    Public WithEvents OPT_IncrementType_Length As System.Windows.Forms.RadioButton
    Public WithEvents OPT_IncrementType_NumSegment As System.Windows.Forms.RadioButton
    Public WithEvents TXT_LengthSegments As System.Windows.Forms.TextBox
    Public WithEvents TXT_MachIncrement As System.Windows.Forms.TextBox
    Public WithEvents LBL_MachIncrement As System.Windows.Forms.Label
    Public WithEvents FRM_Control As System.Windows.Forms.GroupBox
    Public WithEvents LBL_IsothermalTemperature As System.Windows.Forms.Label
    Public WithEvents LBL_SolutionExplanation As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents SSTab_SolutionMethod As RENVEVIATabPage
    Public WithEvents OPT_EnthalpyToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents OPT_EnthalpyToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Enthalpy_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents CMB_Enthalpy_AbsToleranceUnits As UnitComboBox
    Public WithEvents OPT_EnthalpyToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents OPT_EnthalpyToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Enthalpy_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents LBL_Enthalpy_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents LBL_Enthalpy_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents FRM_EnthalpyTolerance As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Concentration_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents OPT_ConcentrationToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ConcentrationToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Concentration_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents OPT_ConcentrationToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ConcentrationToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Concentration_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents LBL_Concentration_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FRM_ConcentrationTolerance As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Flowrate_Tolerance_Absolute As System.Windows.Forms.TextBox
    Public WithEvents OPT_FlowToleranceType_Both As System.Windows.Forms.RadioButton
    Public WithEvents OPT_FlowToleranceType_Either As System.Windows.Forms.RadioButton
    Public WithEvents CMB_Flowrate_AbsToleranceUnits As UnitComboBox
    Public WithEvents TXT_Flowrate_Tolerance_Relative As System.Windows.Forms.TextBox
    Public WithEvents OPT_FlowToleranceType_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_FlowToleranceType_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents LBL_Flowrate_Tolerance_Relative As System.Windows.Forms.Label
    Public WithEvents LBL_Flowrate_Tolerance_Absolute As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents FRM_Flowrate As System.Windows.Forms.GroupBox
    Public WithEvents CHK_UseExhaustivePressureTolerance As System.Windows.Forms.CheckBox
    Public WithEvents CMB_Pressure_AbsToleranceUnits As UnitComboBox
    Public WithEvents TXT_Pressure_Tolerance_Relative As System.Windows.Forms.TextBox
End Class
