Partial Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents GRD_MDJcts As RENVEVIAGrid
    Friend WithEvents GRD_General As RENVEVIAGrid
    Public WithEvents BTN_SelectNone_General As Button
    Public WithEvents BTN_SelectAll_General As Button
    Public WithEvents BTN_SelectInvert_General As Button
    Friend WithEvents LBL_ScenariosSelected As Label
    Friend WithEvents ToolTip1 As ToolTip
    Public WithEvents OPT_CollapseJctMD As RadioButton
    Public WithEvents OPT_ExpandJctMD As RadioButton
    Public WithEvents OPT_CollapseSelectedJctMD As RadioButton
    Friend WithEvents Panel6 As Panel
    Public WithEvents OPT_CollapseMDPipes As RadioButton
    Public WithEvents OPT_ExpandMDPipes As RadioButton
    Public WithEvents OPT_CollapseSelectedMDPipes As RadioButton
    Friend WithEvents Panel5 As Panel
    Friend WithEvents Panel7 As Panel
    Public WithEvents LBL_JctInputCount As Label
    Public WithEvents LBL_PipeInputCount As Label
    Public WithEvents BTN_MDJctParams As Button
    Public WithEvents BTN_MDPipeParams As Button
    Friend WithEvents Panel3 As Panel
    Public WithEvents OPT_ShowJcts_CollapseAll As RadioButton
    Public WithEvents OPT_ShowJcts_ExpandAll As RadioButton
    Public WithEvents OPT_ShowJcts_ExpandSelected As RadioButton
    Friend WithEvents Panel1 As Panel
    Public WithEvents OPT_ShowPipes_CollapseAll As RadioButton
    Public WithEvents OPT_ShowPipes_ExpandAll As RadioButton
    Public WithEvents OPT_ShowPipes_ExpandSelected As RadioButton
    Friend WithEvents GRD_ShowJcts As RENVEVIAGrid
    Friend WithEvents GRD_ShowPipes As RENVEVIAGrid
    Friend WithEvents IMGs_Tree As ImageList
    Public WithEvents CMB_JunctionTypes As RENVEVIAComboBox
    Public WithEvents LBL_NumSelectedGeneral As Label
    Friend WithEvents Panel4 As Panel
    Public WithEvents OPT_CollapseAll_General As RadioButton
    Public WithEvents OPT_ExpandAll_General As RadioButton
    Public WithEvents OPT_ExpandSelected_General As RadioButton
    Friend WithEvents mSelectScenarios As ContextMenuStrip
    Friend WithEvents cSelectParent As ToolStripMenuItem
    Friend WithEvents cSelectAncestors As ToolStripMenuItem
    Friend WithEvents cSelectDescendants As ToolStripMenuItem
    Friend WithEvents cSelectBranch As ToolStripMenuItem
    Friend WithEvents cSelectSiblings As ToolStripMenuItem
    Friend WithEvents cSelectChildren As ToolStripMenuItem
End Class
