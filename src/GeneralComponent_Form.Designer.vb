Partial Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'This call is required by the designer.
        InitializeComponent()

    End Sub

    Private rf As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not rf Then
                rf = True
            End If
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
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Constants As System.Windows.Forms.Button
    Public WithEvents OPT_Loss_KConstant As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Loss_ResistanceCurve As System.Windows.Forms.RadioButton
    Public WithEvents FRM_LossModel As System.Windows.Forms.GroupBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents LBL_OptionalColor As System.Windows.Forms.Label
    Public WithEvents LBL_MultiplierDiameterUnits As System.Windows.Forms.Label
    Public WithEvents BTN_GetNominalID As System.Windows.Forms.Button
    Public WithEvents GRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents BTN_ScaleMultiplier As System.Windows.Forms.Button
    Public WithEvents TXT_Check As System.Windows.Forms.TextBox
    Public WithEvents CMB_MultiplierDiameterUnits As UnitComboBox
    Public WithEvents TAB_LossMultipliers As RENVEVIATabPage
    Public WithEvents LBL_MaxAxis As Label
    Public WithEvents TXT_MaxAxisValue As TextBox
End Class
