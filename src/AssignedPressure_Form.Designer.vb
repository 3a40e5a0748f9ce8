Partial Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        LoadingUnits = False
        ReDim GridWidth(4)
        ReDim GridLeft(4)
        ModelSavedStateAfterClose = GlobalDeclarations.ModelSavedFlag
        TTController = New DevExpress.Utils.ToolTipController()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Call CMB_EventFirstObject_FirstEvent.BindStart()
        Call CMB_EventFirstObject_FirstEvent.BindEnd()
        Call CMB_EventFirstLocation_FirstEvent.BindStart()
        Call CMB_EventFirstLocation_FirstEvent.BindEnd()
        Call CMB_EventSecondObject_FirstEvent.BindStart()
        Call CMB_EventSecondObject_FirstEvent.BindEnd()
        Call CMB_EventSecondLocation_FirstEvent.BindStart()
        Call CMB_EventSecondLocation_FirstEvent.BindEnd()

        Call CMB_EventFirstObject_SecondEvent.BindStart()
        Call CMB_EventFirstObject_SecondEvent.BindEnd()
        Call CMB_EventFirstLocation_SecondEvent.BindStart()
        Call CMB_EventFirstLocation_SecondEvent.BindEnd()
        Call CMB_EventSecondObject_SecondEvent.BindStart()
        Call CMB_EventSecondObject_SecondEvent.BindEnd()
        Call CMB_EventSecondLocation_SecondEvent.BindStart()
        Call CMB_EventSecondLocation_SecondEvent.BindEnd()
    End Sub

    Private FormDisposed As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not FormDisposed Then
                FormDisposed = True
            End If
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents TXT_JctNumber As TextBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_Elevation As TextBox
    Public WithEvents FRM_Elevation As GroupBox
    Public WithEvents CHK_BalanceConcentration As CheckBox
    Public WithEvents CHK_BalanceEnergy As CheckBox
    Public WithEvents CMB_Fluid As RENVEVIAComboBox
    Public WithEvents TXT_Temperature As TextBox
    Public WithEvents CMB_TemperatureUnits As UnitComboBox
    Public WithEvents CMB_PressureUnits As UnitComboBox
    Public WithEvents TXT_Pressure As TextBox
    Public WithEvents OPT_Stagnation_Stagnation As RadioButton
    Public WithEvents OPT_Stagnation_Static As RadioButton
    Public WithEvents LBL_Temperature As Label
    Public WithEvents LBL_Pressure As Label
    Public WithEvents LBL_Fluid As Label
    Public WithEvents FRM_Pressure As GroupBox
    Public WithEvents _FRM_TabFolder_0 As Panel
    Public WithEvents TAB_PressureModel As RENVEVIATabPage
    Public WithEvents CMB_ElevDeltaUnits As UnitComboBox
    Public WithEvents BTN_MakePipesSame As Button
    Public WithEvents GRD_PipeData As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents _FRM_TabFolder_1 As Panel
    Public WithEvents TAB_LossCoefficients As RENVEVIATabPage
    Public WithEvents CHK_Periodic As CheckBox
    Public WithEvents CHK_ChoppedSine As CheckBox
    Public WithEvents TXT_Frequency As TextBox
    Public WithEvents TXT_Amplitude As TextBox
    Public WithEvents CMB_AmplitudeUnits As UnitComboBox
    Public WithEvents LBL_Frequency As Label
    Public WithEvents LBL_Amplitude As Label
    Public WithEvents FRM_Periodic As GroupBox
    Public WithEvents OPT_ApplyTransient_NoReflections As RadioButton
    Public WithEvents OPT_ApplyTransient_None As RadioButton
    Public WithEvents OPT_ApplyTransient_Ignore As RadioButton
    Public WithEvents LBL_InfinitePipe As Label
    Public WithEvents FRM_ApplyTransient As GroupBox
    Public WithEvents OPT_StartTransient_DualCyclic As RadioButton
    Public WithEvents OPT_StartTransient_Time As RadioButton
End Class
