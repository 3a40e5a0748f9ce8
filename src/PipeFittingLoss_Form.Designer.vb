Partial Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        mvarTotalCatK = New Single(7) {}
        mvarCatCount = New Integer(7) {}
        mvarCatTotalCount = New Integer(7) {}
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents BTN_Editor As System.Windows.Forms.Button
    Public WithEvents BTN_DeleteSummary As System.Windows.Forms.Button
    Public WithEvents BTN_Clear As System.Windows.Forms.Button
    Public WithEvents LST_Summary As RENVEVIAListBox
    Public WithEvents LBL_Diameter_Feet As System.Windows.Forms.Label
    Public WithEvents LBL_PipeSpec As System.Windows.Forms.Label
    Public WithEvents LBL_PipeName As System.Windows.Forms.Label
    Public WithEvents LBL_PipeNumber As System.Windows.Forms.Label
    Public WithEvents LBL_PipeSpecHeader As System.Windows.Forms.Label
    Public WithEvents LBL_PipeNameHeader As System.Windows.Forms.Label
    Public WithEvents LBL_PipeNumberHeader As System.Windows.Forms.Label
    Public WithEvents LBL_BaseArea As System.Windows.Forms.Label
    Public WithEvents LBL_PipeDiameter As System.Windows.Forms.Label
    Public WithEvents LBL_PipeDiameterHeader As System.Windows.Forms.Label
    Public WithEvents LBL_BaseAreaCaption As System.Windows.Forms.Label
    Public WithEvents FRA_PipeInfo As System.Windows.Forms.GroupBox
    Public WithEvents TXT_AdditionalLoss As System.Windows.Forms.TextBox
    Public WithEvents LBL_ComponentTitle_Summary As System.Windows.Forms.Label
    Public WithEvents LBL_KTitle_Summary As System.Windows.Forms.Label
    Public WithEvents LBL_QuantityTitle_Summary As System.Windows.Forms.Label
    Public WithEvents LBL_TotalLossFactor As System.Windows.Forms.Label
    Public WithEvents LBL_LossHeader As System.Windows.Forms.Label
    Public WithEvents LBL_TotalHeader As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents TAB_Summary As RENVEVIATabPage
    Public WithEvents OPT_GridCollapseAll_Bends As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridShowAll_Bends As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridCollapseToUsed_Bends As System.Windows.Forms.RadioButton
    Public WithEvents CHK_Bend_Crane As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Bend_User As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Source_Bends As System.Windows.Forms.GroupBox
    Public WithEvents GRD_AddLoss_Bends As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_LossK_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLoss_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLossHeader_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_ItemInfo_Bends As System.Windows.Forms.Label
    Public WithEvents IMG_Component_Bends As System.Windows.Forms.PictureBox
    Public WithEvents LBL_TitleTotalK_Bends As System.Windows.Forms.Label
    Public WithEvents LBL_TotalK_Bends As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_Bends As RENVEVIATabPage
    Public WithEvents OPT_GridCollapseAll_Valves As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridShowAll_Valves As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridCollapseToUsed_Valves As System.Windows.Forms.RadioButton
    Public WithEvents CHK_Valve_User As System.Windows.Forms.CheckBox
    Public WithEvents CMB_ValveTypes As RENVEVIAComboBox
    Public WithEvents CHK_Valve_Miller As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Valve_Idelchik As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Valve_Crane As System.Windows.Forms.CheckBox
    Public WithEvents LBL_ValveTypeTitle As System.Windows.Forms.Label
    Public WithEvents FRM_Source_Valves As System.Windows.Forms.GroupBox

End Class
