Partial Class SizingSummary_Form
  Inherits System.Windows.Forms.Form

  Public WithEvents BTN_Copy As System.Windows.Forms.Button
  Public WithEvents BTN_Close As System.Windows.Forms.Button
  Public WithEvents BTN_Help As System.Windows.Forms.Button
  Public WithEvents TVW_Constraints As System.Windows.Forms.TreeView
  Public WithEvents LBL_Constraints As System.Windows.Forms.Label
  Public WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
  Public WithEvents SSTab_ConstraintSets As CodeBase.RENVEVIATabPage
  Public WithEvents TVW_RangeSets As System.Windows.Forms.TreeView
  Public WithEvents LBL_RangeSets As System.Windows.Forms.Label
  Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
  Public WithEvents SSTab_RangeSets As CodeBase.RENVEVIATabPage
  Public WithEvents TVW_Links As System.Windows.Forms.TreeView
  Public WithEvents LBL_LinkHeader As System.Windows.Forms.Label
  Public WithEvents LBL_NumberOfDesignVariables As System.Windows.Forms.Label
  Public WithEvents LBL_NumberOfLinkedPipesHdr As System.Windows.Forms.Label
  Public WithEvents LBL_NumberOfLinkedPipes As System.Windows.Forms.Label
  Public WithEvents LBL_NumberUnoptimizedPipesHdr As System.Windows.Forms.Label
  Public WithEvents LBL_NumberUnoptimizedPipes As System.Windows.Forms.Label
  Public WithEvents LBL_DVHeader As System.Windows.Forms.Label
  Public WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
  Public WithEvents SSTab_Linking As CodeBase.RENVEVIATabPage
  Public WithEvents TVW_CostDBs As System.Windows.Forms.TreeView
  Public WithEvents LBL_CostDB As System.Windows.Forms.Label
  Public WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
  Public WithEvents SSTab_CostDatabases As CodeBase.RENVEVIATabPage
  Public WithEvents SSTab As CodeBase.RENVEVIATab
End Class
