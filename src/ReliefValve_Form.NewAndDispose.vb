' Partial Windows Forms dialog for editing a relief valve junction. It implements four
' Junction_Mod interfaces for common junction behaviour, curve data, optimization and
' filling/draining. This part holds the constructor, disposal and the control fields for
' elevation, connected pipes, loss coefficients, flow areas and back pressure. The constructor
' builds the controls first, and event handlers work with the fields declared here.
Partial Friend Class ReliefValve_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization, Junction_Mod.iFillingDraining

    Dim IsLoadingUnits As Boolean = False

    ''' <summary>
    ''' Public and starts from ModelSavedFlag, so code that keeps the form after it closes can read
    ''' which save state the model should have.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag
    Dim SetProfileDefaultSettings As Boolean = True ' used to determine if initial profiles need to be setup with default values

    ''' <summary>
    ''' Each form instance creates its own tooltip controller.
    ''' </summary>
    Dim TTController As New DevExpress.Utils.ToolTipController

    ''' <summary>
    ''' InitializeComponent must run before anything else so that the WithEvents control fields
    ''' below are assigned before any of their handlers can fire.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private isReady As Boolean
    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' The flag changes only from False to True, so once the form has been disposed it
            ' stays set.
            If Not isReady Then
                isReady = True
            End If

            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so any handler that names this timer in a Handles clause is wired up as
    ''' soon as the field is assigned.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As System.Windows.Forms.Timer


    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, this box links the outlet elevation to the inlet elevation.
    ''' </summary>
    Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
    Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label

    Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents CMB_SameAs As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents CMB_CustomList As CodeBase.RENVEVIAComboBox
    ''' <summary>
    ''' These text boxes hold the loss inputs, and each optional one has its own info button and
    ''' label.
    ''' </summary>
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents TXT_xt As System.Windows.Forms.TextBox
    Public WithEvents TXT_FL As System.Windows.Forms.TextBox
    Public WithEvents TXT_FD As System.Windows.Forms.TextBox
    Public WithEvents TXT_ID As System.Windows.Forms.TextBox
    Public WithEvents CMB_IDUnits As CodeBase.UnitComboBox
    Public WithEvents BTN_FLInfo As System.Windows.Forms.Button
    Public WithEvents BTN_FDInfo As System.Windows.Forms.Button
    Public WithEvents BTN_IDInfo As System.Windows.Forms.Button
    Public WithEvents BTN_CVGuide As System.Windows.Forms.Button
    Public WithEvents LBL_Loss As System.Windows.Forms.Label
    Public WithEvents LBL_xt As System.Windows.Forms.Label
    Public WithEvents LBL_FL As System.Windows.Forms.Label
    Public WithEvents LBL_FD As System.Windows.Forms.Label
    Public WithEvents LBL_ID As System.Windows.Forms.Label
    Public WithEvents LBL_FLOptional As System.Windows.Forms.Label
    Public WithEvents LBL_FDOptional As System.Windows.Forms.Label
    Public WithEvents LBL_IDOptional As System.Windows.Forms.Label
    Public WithEvents FRM_Loss As System.Windows.Forms.Panel
    Public WithEvents CMB_RestrictedAreaUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The base area type sits next to the user base area box and its unit combo.
    ''' </summary>
    Public WithEvents CMB_BaseAreaType As CodeBase.RENVEVIAComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_UserBaseAreaUnits As CodeBase.UnitComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents TXT_BackPressure As System.Windows.Forms.TextBox
End Class
