Partial Class Bend_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        IsLoadingUnits = False
        ModelSavedStateAfterClose = GlobalDeclarations.ModelSavedFlag
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

    Private jc As Boolean
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not jc Then
                jc = True
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As CodeBase.UnitComboBox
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
    Public WithEvents CMB_SameAs As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As CodeBase.RENVEVIAComboBox
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents CMB_CustomList As CodeBase.RENVEVIAComboBox
    Public WithEvents CMB_RestrictedAreaUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    Public WithEvents LBL_MultiplierDiameterUnits As System.Windows.Forms.Label
    Public WithEvents LBL_OptionalColor As System.Windows.Forms.Label
    Public WithEvents GRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents CMB_MultiplierDiameterUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_Check As System.Windows.Forms.TextBox
    Public WithEvents BTN_ScaleMultiplier As System.Windows.Forms.Button
    Public WithEvents BTN_GetNominalID As System.Windows.Forms.Button
    Public WithEvents TAB_CurveTab As CodeBase.RENVEVIATabPage
    Public WithEvents TAB_Curve As CodeBase.RENVEVIATab
    Public WithEvents CMB_UserBaseAreaUnits As CodeBase.UnitComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_BaseAreaType As CodeBase.RENVEVIAComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents OPT_Type_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Mitre As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Smooth As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Standard As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Type As System.Windows.Forms.GroupBox

End Class
