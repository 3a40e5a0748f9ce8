' Sets up and tears down the form: the constructor runs the designer's InitializeComponent, and
' Dispose frees the designer's component container only when Disposing is True, then always calls
' the base Form's Dispose. It also declares instance state that the rest of the partial class
' shares, and the WithEvents control fields that handlers bind to through Handles clauses.
Imports DevExpress.Utils

Partial Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    ''' <summary>
    ''' Both flags start False on each new instance of the form.
    ''' </summary>
    Dim AFTComboBoxesInitialized As Boolean = False
    Dim AFTListBoxesInitialized As Boolean = False

    ''' <summary>
    ''' The field initializer reads ModelSavedFlag when the form is constructed, so later changes to
    ''' ModelSavedFlag do not reach this field unless code assigns it again.
    ''' </summary>
    Public ModelSavedStateAfterClose As modelSavedStateTypes = ModelSavedFlag
    ''' <summary>
    ''' Each form instance creates its own DevExpress ToolTipController along with the form.
    ''' </summary>
    Dim TTController As New ToolTipController

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Private bfv As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            ' Becomes True on the first call made with Disposing True, and later calls leave it
            ' True.
            If Not bfv Then
                bfv = True
            End If
            ' When components is Nothing, the check skips the container call.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether Disposing is True or False, so the base Form's cleanup always happens.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Because these fields are WithEvents, assigning a different control to one of them moves its
    ''' Handles-bound handlers to the new control.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As Timer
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
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents TXT_JctNumber As TextBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents TXT_RestrictedArea As TextBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents FRM_RestrictedArea As GroupBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents TXT_UserBaseArea As TextBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents FRM_BaseAreaType As GroupBox
    Public WithEvents TXT_FlowArea As TextBox
    Public WithEvents CMB_FlowAreaUnits As UnitComboBox
    Public WithEvents LBL_AreaRatioUpstream As Label
    Public WithEvents LBL_AreaRatioUpstreamHeader As Label
    Public WithEvents LBL_FlowArea As Label
    Public WithEvents FRM_VenturiDimensions As GroupBox
    Public WithEvents BTN_Constants As Button
    Public WithEvents OPT_Loss_ResistanceCurve As RadioButton
    Public WithEvents OPT_Loss_KConstant As RadioButton
    Public WithEvents OPT_Loss_Cd As RadioButton
    Public WithEvents FRM_LossModel As GroupBox
    Public WithEvents TXT_Loss As TextBox
    Public WithEvents LBL_MultiplierDiameterUnits As Label
    Public WithEvents LBL_OptionalColor As Label
End Class
