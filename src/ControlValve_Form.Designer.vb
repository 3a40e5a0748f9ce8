Partial Class ControlValve_Form
    Inherits System.Windows.Forms.Form

    Public Sub New()
        IsLoadingUnits = False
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

    Private oe As Boolean
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If oe = False Then oe = True
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents BTN_OK As Button
    Public WithEvents TXT_Elevation As TextBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_ElevationOut As TextBox
    Public WithEvents CHK_ElevationSame As CheckBox
    Public WithEvents LBL_ElevationIn As Label
    Public WithEvents LBL_ElevationOut As Label
    Public WithEvents FRM_Elevation As GroupBox
    Public WithEvents LBL_ConnectedPipe_Downstream As Label
    Public WithEvents LBL_ConnectedPipe_Upstream As Label
    Public WithEvents LBL_DownstreamPipe As Label
    Public WithEvents LBL_UpstreamPipe As Label
    Public WithEvents FRM_Pipes As GroupBox
    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents TXT_JctNumber As TextBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents OPT_OverrideStagnation_Stagnation As RadioButton
    Public WithEvents OPT_OverrideStagnation_Static As RadioButton
    Public WithEvents FRM_OverrideStagnation As Panel
    Public WithEvents TXT_OverrideValue As TextBox
    Public WithEvents CMB_OverrideUnits As UnitComboBox
    Public WithEvents OPT_OverrideType_Head As RadioButton
    Public WithEvents OPT_OverrideType_Pressure As RadioButton
    Public WithEvents CMB_OverrideFunction As RENVEVIAComboBox
    Public WithEvents CHK_OverrideAtSteady As CheckBox
    Public WithEvents LBL_OverrideSetting As Label
    Public WithEvents FRM_Override As GroupBox
    Public WithEvents OPT_ControlType_Pressure As RadioButton
    Public WithEvents OPT_ControlType_Head As RadioButton
    Public WithEvents OPT_Stagnation_Static As RadioButton
    Public WithEvents OPT_Stagnation_Stagnation As RadioButton
    Public WithEvents FRM_Stag As Panel
    Public WithEvents CMB_ControlUnits As UnitComboBox
    Public WithEvents TXT_Control As TextBox
    Public WithEvents LBL_Control As Label
    Public WithEvents FRM_Control As GroupBox
    Public WithEvents BTN_AlwaysControlInfo As Button
    Public WithEvents CHK_AlwaysControl As CheckBox
    Public WithEvents OPT_FailureInlet_OpenFully As RadioButton
    Public WithEvents OPT_FailureInlet_Close As RadioButton
    Public WithEvents FRM_FailureInlet As GroupBox
    Public WithEvents OPT_FailureOutlet_OpenFully As RadioButton
End Class
