Imports C1.Win.C1FlexGrid

Partial Class Branch_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iCommonJunctionTransientform

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        tt = New System.Windows.Forms.ToolTip()
        IsLoading = False
        GridWidth = New Single(4) {}
        GridLeft = New Single(4) {}
        ModelSavedStateAfterClose = GlobalDeclarations.ModelSavedFlag
        TTController = New DevExpress.Utils.ToolTipController()
        InitializeComponent()
        CMB_EventFirstObject_FirstEvent.BindStart()
        CMB_EventFirstObject_FirstEvent.BindEnd()
        CMB_EventFirstLocation_FirstEvent.BindStart()
        CMB_EventFirstLocation_FirstEvent.BindEnd()
        CMB_EventSecondObject_FirstEvent.BindStart()
        CMB_EventSecondObject_FirstEvent.BindEnd()
        CMB_EventSecondLocation_FirstEvent.BindStart()
        CMB_EventSecondLocation_FirstEvent.BindEnd()
        CMB_EventFirstObject_SecondEvent.BindStart()
        CMB_EventFirstObject_SecondEvent.BindEnd()
        CMB_EventFirstLocation_SecondEvent.BindStart()
        CMB_EventFirstLocation_SecondEvent.BindEnd()
        CMB_EventSecondObject_SecondEvent.BindStart()
        CMB_EventSecondObject_SecondEvent.BindEnd()
        CMB_EventSecondLocation_SecondEvent.BindStart()
        CMB_EventSecondLocation_SecondEvent.BindEnd()
    End Sub

    Private HasDisposed As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not HasDisposed Then HasDisposed = True
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

        Public WithEvents CMB_SameAs As RENVEVIAComboBox
        Public WithEvents BTN_Jump As System.Windows.Forms.Button
        Public WithEvents CMB_Name As CodeBase.RENVEVIAComboBox
        Public WithEvents BTN_OK As System.Windows.Forms.Button
        Public WithEvents BTN_Cancel As System.Windows.Forms.Button
        Public WithEvents BTN_Help As System.Windows.Forms.Button
        Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
        Public WithEvents CMB_CustomList As CodeBase.RENVEVIAComboBox
        Public WithEvents CMB_ElevationUnits As CodeBase.UnitComboBox
        Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
        Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents CMB_ElevDeltaUnits As CodeBase.UnitComboBox
    Public WithEvents BTN_MakePipesSame As System.Windows.Forms.Button
    Public WithEvents GRD_PipeData As Classic.C1FlexGridClassic
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_LossCoefficients As CodeBase.RENVEVIATabPage
    Public WithEvents OPT_AbsoluteTransient_Relative As System.Windows.Forms.RadioButton
    Public WithEvents OPT_AbsoluteTransient_Absolute As System.Windows.Forms.RadioButton
    Public WithEvents CHK_RepeatTransient_FirstTransient As System.Windows.Forms.CheckBox
    Public WithEvents BTN_ShowGraph_FirstTransient As System.Windows.Forms.Button
    Public WithEvents GRD_TransientData_FirstTransient As Classic.C1FlexGridClassic
    Public WithEvents FRM_TransientTab_FirstTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_FirstTransient As CodeBase.RENVEVIATabPage
    Public WithEvents GRD_TransientData_SecondTransient As Classic.C1FlexGridClassic
    Public WithEvents BTN_ShowGraph_SecondTransient As System.Windows.Forms.Button
    Public WithEvents CHK_RepeatTransient_SecondTransient As System.Windows.Forms.CheckBox
    Public WithEvents FRM_TransientTab_SecondTransient As System.Windows.Forms.Panel
    Public WithEvents TAB_TransientData_SecondTransient As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_TransientData As CodeBase.RENVEVIATab
    Public WithEvents FRM_TransientData As System.Windows.Forms.GroupBox
End Class
