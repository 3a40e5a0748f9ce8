Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form


    Friend WithEvents cmParams As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPipeParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJunctionParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mGeneralDisplay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPipeDisplayOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mJunctionDisplayOptions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mColorMap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mLabelLocations As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAllData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents TAB_ColorMap As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
    Friend WithEvents RadioBtnAutoColorMap As System.Windows.Forms.RadioButton
    Friend WithEvents RadioBtnUserColorMap As System.Windows.Forms.RadioButton
    Public WithEvents GrpBoxAutoColorMap As System.Windows.Forms.GroupBox
    Public WithEvents FRM_Parameters As System.Windows.Forms.GroupBox
    Public WithEvents CHK_Absolute As System.Windows.Forms.CheckBox
    Public WithEvents BTN_SetColors As System.Windows.Forms.Button
    Public WithEvents CMB_Units As UnitComboBox
    Public WithEvents CMB_Parameter As RENVEVIAComboBox
    Public WithEvents BTN_AddColor As System.Windows.Forms.Button
    Public WithEvents FRM_ColorValue As System.Windows.Forms.GroupBox
    Public WithEvents OPT_Operation_GreaterThan As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Operation_GreaterThanEqualTo As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Operation_Equal As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Operation_LessThanEqualTo As System.Windows.Forms.RadioButton
    Public WithEvents OPT_Operation_LessThan As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Value As System.Windows.Forms.TextBox
    Public WithEvents LBL_ColorMapUnits As System.Windows.Forms.Label
    Public WithEvents LBL_Operation As System.Windows.Forms.Label
    Public WithEvents LBL_Prameter As System.Windows.Forms.Label
    Public WithEvents LBL_Units As System.Windows.Forms.Label
    Friend WithEvents SHP_ColorForMap As System.Windows.Forms.Panel
    Public WithEvents GRD_ColorMap As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_MapOptions As System.Windows.Forms.GroupBox
    Public WithEvents CHK_MapOptions_DisplayInLegend As System.Windows.Forms.CheckBox
    Public WithEvents CHK_MapOptions_ColorPipes As System.Windows.Forms.CheckBox
    Public WithEvents CHK_MapOptions_ColorPipeLabels As System.Windows.Forms.CheckBox
    Public WithEvents CHK_MapOptions_PrintBW As System.Windows.Forms.CheckBox
    Public WithEvents BTN_RemoveColor_ClearAll As System.Windows.Forms.Button
    Public WithEvents LBL_InOutDescription_ColorMap As System.Windows.Forms.Label
    Public WithEvents BTN_RemoveColor_RemoveSetting As System.Windows.Forms.Button
    Public WithEvents TAB_ShowSelected As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents FRA_ShowJcts As System.Windows.Forms.GroupBox
    Public WithEvents FRA_ShowPipes As System.Windows.Forms.GroupBox
    Public WithEvents LBL_InOutDescription_ShowSelected As System.Windows.Forms.Label
    Public WithEvents TAB_GeneralDisplay As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents FRM_TextOptions As System.Windows.Forms.GroupBox
    Public WithEvents LST_TextOptions As RENVEVIACheckedListBox
    Public WithEvents FRM_Font As System.Windows.Forms.GroupBox
End Class
