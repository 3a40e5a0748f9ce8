Partial Class PipeFittingLoss_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents GRD_AddLoss_Valves As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_LossK_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_ItemInfo_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLossHeader_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLoss_Valves As System.Windows.Forms.Label
    Public WithEvents IMG_Butterfly As System.Windows.Forms.PictureBox
    Public WithEvents IMG_Component_Valves As System.Windows.Forms.PictureBox
    Public WithEvents LBL_TitleTotalK_Valves As System.Windows.Forms.Label
    Public WithEvents LBL_TotalK_Valves As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents TAB_Valves As RENVEVIATabPage
    Public WithEvents OPT_GridCollapseAll_CheckValves As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridShowAll_CheckValves As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridCollapseToUsed_CheckValves As System.Windows.Forms.RadioButton
    Public WithEvents CHK_CheckValve_User As System.Windows.Forms.CheckBox
    Public WithEvents CHK_CheckValve_Crane As System.Windows.Forms.CheckBox
    Public WithEvents CHK_CheckValve_Idelchik As System.Windows.Forms.CheckBox
    Public WithEvents CHK_CheckValve_Miller As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Source_CheckValves As System.Windows.Forms.GroupBox
    Public WithEvents GRD_AddLoss_CheckValves As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_ItemInfo_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLossHeader_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLoss_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_TitleTotalK_CheckValves As System.Windows.Forms.Label
    Public WithEvents LBL_TotalK_CheckValves As System.Windows.Forms.Label
    Public WithEvents IMG_Component_CheckValves As System.Windows.Forms.PictureBox
    Public WithEvents LBL_LossK_CheckValves As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Public WithEvents TAB_CheckValves As RENVEVIATabPage
    Public WithEvents OPT_GridCollapseAll_Orifices As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridShowAll_Orifices As System.Windows.Forms.RadioButton
    Public WithEvents OPT_GridCollapseToUsed_Orifices As System.Windows.Forms.RadioButton
    Public WithEvents CHK_Orifice_Crane As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Orifice_Idelchik As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Orifice_Miller As System.Windows.Forms.CheckBox
    Public WithEvents CHK_Orifice_User As System.Windows.Forms.CheckBox
    Public WithEvents FRM_Source_Orifices As System.Windows.Forms.GroupBox
    Public WithEvents GRD_AddLoss_Orifices As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_LossK_Orifices As System.Windows.Forms.Label
    Public WithEvents LBL_ItemInfo_Orifices As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLossHeader_Orifices As System.Windows.Forms.Label
    Public WithEvents LBL_ItemLoss_Orifices As System.Windows.Forms.Label
    Public WithEvents LBL_TotalK_Orifices As System.Windows.Forms.Label
    Public WithEvents LBL_TitleTotalK_Orifices As System.Windows.Forms.Label
    Public WithEvents IMG_Component_Orifices As System.Windows.Forms.PictureBox
    Public WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
#End Region
End Class
