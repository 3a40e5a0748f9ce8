Partial Class AreaChange_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    Dim IsLoadingUnits As Boolean = False

    'Store the Model Saved Flag state at beginning of window load, so that
    'if we cancel the window, we can restore the correct state
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = GlobalDeclarations.ModelSavedFlag

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private ew As Boolean
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not ew Then ew = True
            If components IsNot Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
    Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
    Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label
    Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents LBL_ConnectedPipe_DownStream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents TXT_JctNumber As System.Windows.Forms.TextBox
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents FRM_RestrictedArea As System.Windows.Forms.GroupBox
    Public WithEvents CMB_BaseAreaType As RENVEVIAComboBox
    Public WithEvents TXT_UserBaseArea As System.Windows.Forms.TextBox
    Public WithEvents CMB_UserBaseAreaUnits As UnitComboBox
    Public WithEvents FRM_BaseAreaType As System.Windows.Forms.GroupBox
    Public WithEvents OPT_Type_User As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Abrupt As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Type_Conical As System.Windows.Forms.RadioButton
    Public WithEvents FRM_Type As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Angle As System.Windows.Forms.TextBox
    Public WithEvents LBL_Degree As System.Windows.Forms.Label
    Public WithEvents FRM_Angle As System.Windows.Forms.GroupBox
    Public WithEvents TXT_Loss As System.Windows.Forms.TextBox
    Public WithEvents LBL_AreaRatio As System.Windows.Forms.Label
    Public WithEvents LBL_AreaRatioHeader As System.Windows.Forms.Label
    Public WithEvents LBL_Loss As System.Windows.Forms.Label
    Public WithEvents LBL_Image As System.Windows.Forms.Label
    Public WithEvents IMG_ContractionCone As System.Windows.Forms.PictureBox
    Public WithEvents IMG_ContractionAbrupt As System.Windows.Forms.PictureBox
    Public WithEvents IMG_ExpansionAbrupt As System.Windows.Forms.PictureBox
    Public WithEvents IMG_ExpansionCone As System.Windows.Forms.PictureBox
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_AreaChangeModel As RENVEVIATabPage
    Public WithEvents TXT_DesignFactorJct As System.Windows.Forms.TextBox
    Public WithEvents LBL_DesignFactorJct As System.Windows.Forms.Label
    Public WithEvents FRM_Design As System.Windows.Forms.GroupBox
    Public WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
    Public WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
End Class
