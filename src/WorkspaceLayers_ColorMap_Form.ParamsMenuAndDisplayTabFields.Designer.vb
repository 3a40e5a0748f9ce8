Partial Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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
    Public WithEvents GrpBoxAutoColorMap As System.Windows.Forms.GroupBox
    Public WithEvents CHK_Absolute As System.Windows.Forms.CheckBox
    Public WithEvents CMB_Units As UnitComboBox
    Public WithEvents LBL_Units As System.Windows.Forms.Label
    Public WithEvents GRD_ColorMap As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents FRM_MapOptions As System.Windows.Forms.GroupBox
    Public WithEvents BTN_RemoveColor_ClearAll As System.Windows.Forms.Button
    Public WithEvents BTN_RemoveColor_RemoveSetting As System.Windows.Forms.Button
    Public WithEvents TAB_ShowSelected As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Public WithEvents FRA_ShowJcts As System.Windows.Forms.GroupBox
    Public WithEvents FRA_ShowPipes As System.Windows.Forms.GroupBox
    Public WithEvents LBL_InOutDescription_ShowSelected As System.Windows.Forms.Label
    Public WithEvents TAB_GeneralDisplay As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents FRM_TextOptions As System.Windows.Forms.GroupBox
    Public WithEvents FRM_Font As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Fonts_Data As System.Windows.Forms.Button
    Public WithEvents BTN_Fonts_Title As System.Windows.Forms.Button
    Public WithEvents BTN_Fonts_Legend As System.Windows.Forms.Button
    Public WithEvents LBL_Font_Data As System.Windows.Forms.Label
    Public WithEvents LBL_Font_Title As System.Windows.Forms.Label
    Public WithEvents LBL_Font_Legend As System.Windows.Forms.Label
    Public WithEvents LBL_LegendFontCaption As System.Windows.Forms.Label
    Public WithEvents LBL_TitleFontCaption As System.Windows.Forms.Label
    Public WithEvents LBL_TextFontCaption As System.Windows.Forms.Label
    Public WithEvents FRM_NumberFormat As System.Windows.Forms.GroupBox
    Public WithEvents LBL_Digits As System.Windows.Forms.Label
    Public WithEvents LBL_InOutDescription_GeneralDisplay As System.Windows.Forms.Label
    Public WithEvents TAB_DisplayParameters As RENVEVIATabPage
    Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Public WithEvents CMB_NumberOfConditions As RENVEVIAComboBox
    Public WithEvents LabelNumberofConditions As System.Windows.Forms.Label
    Public WithEvents BTN_GenerateColorMap As System.Windows.Forms.Button
    Public WithEvents LabelHeaderColorMapMax As System.Windows.Forms.Label
    Public WithEvents LabelColorMapMaxValue As System.Windows.Forms.Label
    Public WithEvents LabelColorMapMinValue As System.Windows.Forms.Label
    Public WithEvents LabelHeaderColorMapMin As System.Windows.Forms.Label
    Friend WithEvents GroupBoxDataOptions As System.Windows.Forms.GroupBox
    Public WithEvents BTN_ReverseColorSpread As System.Windows.Forms.Button
    Public WithEvents btnSelectSpcPipes As System.Windows.Forms.Button
    Public WithEvents btnSelectNonePipes As System.Windows.Forms.Button
    Public WithEvents btnSelectAllPipes As System.Windows.Forms.Button
    Public WithEvents btnSelectInvertPipes As System.Windows.Forms.Button
    Public WithEvents btnSelectWrkPipes As System.Windows.Forms.Button
    Public WithEvents btnSelectSpcJcts As System.Windows.Forms.Button
    Public WithEvents btnSelectNoneJcts As System.Windows.Forms.Button
    Public WithEvents btnSelectAllJcts As System.Windows.Forms.Button
    Public WithEvents btnSelectInvertJcts As System.Windows.Forms.Button
    Public WithEvents btnSelectWrkJcts As System.Windows.Forms.Button

#End Region

End Class
