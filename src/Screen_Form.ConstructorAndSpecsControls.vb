' Declares the constructor, disposal and the WithEvents control fields for a junction editing
' dialog. The controls cover inlet and outlet elevation, connected upstream and downstream pipes,
' junction naming and navigation, and restricted and base areas. They also cover the choice
' between standard and user screen types, the loss model and the flow area. The constructor builds
' these controls through InitializeComponent, which wires their Handles clauses to event handlers
' in other parts of the class.
Option Strict Off
Option Explicit On

Imports CodeBase.Junction_Mod

Partial Friend Class Screen_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization

    Friend IsLoadingUnits As Boolean = False

    ''' <summary>
    ''' Captures the global saved flag when the instance is created, because field initializers run
    ''' right after MyBase.New and before InitializeComponent.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = GlobalDeclarations.ModelSavedFlag

    ' --- tooltips
    Friend TTController As New DevExpress.Utils.ToolTipController

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' The base form must be constructed first so that InitializeComponent can add controls to
        ' it and assign them to the WithEvents fields below.
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set to True the first time Dispose runs with Disposing true, and never reset here.
    ''' </summary>
    Private ast As Boolean
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Designer components are released only on an explicit Dispose call, while the base class
        ' is always called so it can release its own handle.
        If Disposing Then
            If Not ast Then ast = True
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a control attaches its Handles handlers and
    ''' replacing it detaches them from the old instance.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As System.Windows.Forms.Timer
    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
    Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
    Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label
    Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox

    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox

    Public WithEvents CMB_CustomList As RENVEVIAComboBox

    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents OPT_ScreenType_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_ScreenType_Standard As System.Windows.Forms.RadioButton
    Public WithEvents CMB_StandardTypeScreens As RENVEVIAComboBox
    Public WithEvents FRM_ScreenType As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents BTN_Constants As System.Windows.Forms.Button
    ''' <summary>
    ''' The resistance curve and K constant options select the loss model that the loss text box and
    ''' constants button work with.
    ''' </summary>
    Public WithEvents OPT_Loss_ResistanceCurve As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Loss_KConstant As System.Windows.Forms.RadioButton
    Public WithEvents FRM_LossModel As System.Windows.Forms.GroupBox
    Public WithEvents TXT_R_D As System.Windows.Forms.TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents TXT_FlowArea As System.Windows.Forms.TextBox
    Public WithEvents LBL_R_D As System.Windows.Forms.Label
    Public WithEvents LBL_FlowArea As System.Windows.Forms.Label

End Class
