' Declares the constructor, disposal and control fields of a Windows Forms dialog that also
' implements three interfaces, for junction forms, curve data and optimization. The constructor
' runs the base Form constructor and then InitializeComponent. The WithEvents fields hold the
' dialog's text boxes, unit combo boxes, buttons, labels, group boxes and radio buttons, so any
' Handles clauses follow a field when it is reassigned. Disposal releases the components container
' before handing off to the base Form.
Option Explicit On

Partial Class CheckValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinCurveData
    Implements iSpecWinOptimization

    ''' <summary>
    ''' Copied from GlobalDeclarations.ModelSavedFlag once, when the instance is created, so later
    ''' changes to the global flag do not show up here unless this field is written again.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = GlobalDeclarations.ModelSavedFlag

    ''' <summary>
    ''' Each form instance gets its own DevExpress tooltip controller, created with the instance
    ''' rather than in InitializeComponent.
    ''' </summary>
    Public TTController As New DevExpress.Utils.ToolTipController

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' In Visual Basic the field initializers above run after MyBase.New and before
        ' InitializeComponent, so ModelSavedStateAfterClose and TTController already exist when
        ' InitializeComponent runs.
        MyBase.New()
        InitializeComponent()
    End Sub

    Private lu As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only on an explicit Dispose call (Disposing True), while
        ' the base Form's Dispose runs in both cases.
        If Disposing Then
            If Not lu Then
                ' lu only ever changes from False to True, so it records that a disposing call has
                ' happened at least once.
                lu = True
            End If
            ' The Nothing check keeps Dispose from failing when components was never assigned.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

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
    Public WithEvents TXT_CloseVelocity As System.Windows.Forms.TextBox
    Public WithEvents CMB_CloseVelocityUnits As UnitComboBox
    Public WithEvents FRM_CloseVelocity As System.Windows.Forms.GroupBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents FRM_RestrictedArea As Windows.Forms.GroupBox
    Public WithEvents TXT_FD As System.Windows.Forms.TextBox
    Public WithEvents TXT_FL As System.Windows.Forms.TextBox
    Public WithEvents TXT_xt As System.Windows.Forms.TextBox
    Public WithEvents CMB_IDUnits As UnitComboBox
    Public WithEvents TXT_ID As System.Windows.Forms.TextBox
    Public WithEvents BTN_IDInfo As Windows.Forms.Button
    Public WithEvents BTN_FDInfo As Windows.Forms.Button
    Public WithEvents BTN_FLInfo As Windows.Forms.Button
    Public WithEvents BTN_CVGuide As Windows.Forms.Button
    Public WithEvents OPT_DeltaPressureType_Head As Windows.Forms.RadioButton
    Public WithEvents OPT_DeltaPressureType_Pressure As Windows.Forms.RadioButton
    Public WithEvents CMB_DeltaPressureUnits As UnitComboBox
    Public WithEvents TXT_DeltaPressure As Windows.Forms.TextBox
    Public WithEvents LBL_DeltaPressure As Windows.Forms.Label
    Public WithEvents FRM_DeltaPressure As Windows.Forms.GroupBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents TXT_UserBaseArea As Windows.Forms.TextBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents FRM_BaseAreaType As Windows.Forms.GroupBox
End Class
