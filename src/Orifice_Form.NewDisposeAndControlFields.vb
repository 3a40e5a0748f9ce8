' Declares the orifice junction form's tooltip controller, its constructor, its disposal logic and
' the WithEvents fields for its controls, and states that the form implements four
' junction-related interfaces. The constructor builds the controls through InitializeComponent,
' and Dispose releases the components container before handing off to the base Form.
Imports DevExpress.Utils

Partial Friend Class Orifice_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iSpecWinOptimization, iFillingDraining

#Region " Variables "
    Protected IsLoadingUnits As Boolean = False
    ''' <summary>
    ''' As New gives each form instance its own DevExpress ToolTipController, created before the
    ''' constructor body runs.
    ''' </summary>
    Public Property TTController As New ToolTipController
#End Region

    ''' <summary>
    ''' InitializeComponent must run first so the control fields below are created before any
    ''' handler or caller touches them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Set to True the first time Dispose runs with Disposing True, and left True by any later
    ''' call.
    ''' </summary>
    Private xt As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so managed components are released
        ' there and not on the finalizer path.
        If Disposing Then
            If Not xt Then xt = True
            ' Guarded because the components container may be Nothing.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Base Form cleanup runs whether or not Disposing is True, so the form's own resources are
        ' always released.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and keeps
    ''' those handlers attached when a field is assigned a new control.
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
    Public WithEvents CHK_ExitOrifice As System.Windows.Forms.CheckBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents OPT_FlowAreaType_Diameter As System.Windows.Forms.RadioButton
    Public WithEvents OPT_FlowAreaType_Area As System.Windows.Forms.RadioButton
    Public WithEvents TXT_FlowArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents TXT_R_D As System.Windows.Forms.TextBox
    Public WithEvents LBL_AreaRatioDownstream As System.Windows.Forms.Label
    Public WithEvents LBL_AreaRatioUpstream As System.Windows.Forms.Label
    Public WithEvents LBL_PipeGeometry As System.Windows.Forms.Label
    Public WithEvents LBL_AreaRatioUpstreamHeader As System.Windows.Forms.Label
    Public WithEvents LBL_AreaRatioDownstreamHeader As System.Windows.Forms.Label
    Public WithEvents LBL_PipeGeometryHeader As System.Windows.Forms.Label
    Public WithEvents LBL_R_D As System.Windows.Forms.Label
    Public WithEvents FRM_OrificeDimensions As System.Windows.Forms.GroupBox
    Public WithEvents OPT_OrificeType_Sharp As System.Windows.Forms.RadioButton
    Public WithEvents OPT_OrificeType_Round As System.Windows.Forms.RadioButton
End Class
