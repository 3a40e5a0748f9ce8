Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents BTN_Cancel As Windows.Forms.Button
    Public WithEvents BTN_Help As Windows.Forms.Button
    Public WithEvents BTN_OK As Windows.Forms.Button
    Public WithEvents OPT_DisplayVariables_All As Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayVariables_Selected As Windows.Forms.RadioButton
    Public WithEvents BTN_DuplicateVariable As Windows.Forms.Button
    Public WithEvents BTN_DeleteAllVariables As Windows.Forms.Button
    Public WithEvents BTN_SelectGridVariable_Invert As Windows.Forms.Button
    Public WithEvents BTN_SelectGridVariable_None As Windows.Forms.Button
    Public WithEvents BTN_SelectGridVariable_All As Windows.Forms.Button
    Public WithEvents BTN_DeleteVariable As Windows.Forms.Button
    Public WithEvents BTN_NewVariable As Windows.Forms.Button
    Public WithEvents GRD_Variables As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_VariableInfo As Windows.Forms.Label
    Public WithEvents LBL_Variables As Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As Windows.Forms.Panel
    Public WithEvents TAB_Variables As RENVEVIATabPage
    Public WithEvents OPT_DisplayGoals_Selected As Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayGoals_All As Windows.Forms.RadioButton
    Public WithEvents BTN_DuplicateGoal As Windows.Forms.Button
    Public WithEvents BTN_DeleteAllGoals As Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_Invert As Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_None As Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_All As Windows.Forms.Button
    Public WithEvents BTN_NewGoal As Windows.Forms.Button
    Public WithEvents BTN_DeleteGoal As Windows.Forms.Button
    Public WithEvents GRD_Goals As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_GoalInfo As Windows.Forms.Label
    Public WithEvents LBL_Goals As Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As Windows.Forms.Panel
    Public WithEvents TAB_Goals As RENVEVIATabPage
    Public WithEvents BTN_AddScaleTable As Windows.Forms.Button
    Public WithEvents CMB_ScaleTableUnits As RENVEVIAComboBox
    Public WithEvents BTN_DeleteScaleTable As Windows.Forms.Button
    Public WithEvents BTN_RenameScaleTable As Windows.Forms.Button
    Public WithEvents BTN_ScaleMultiplier As Windows.Forms.Button
    Public WithEvents BTN_GetNominalID As Windows.Forms.Button
    Public WithEvents LVW_ScaleTables As Windows.Forms.ListView
    Public WithEvents GRD_ScaleTable As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_TableUnits As Windows.Forms.Label
    Public WithEvents LBL_OptionalColor As Windows.Forms.Label
    Public WithEvents LBL_Tables As Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As Windows.Forms.Panel
    Public WithEvents TAB_TransientTables As RENVEVIATabPage
End Class
