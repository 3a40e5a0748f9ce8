Partial Class SizingMethodAdvancedOptions_UC
    Inherits System.Windows.Forms.UserControl

    Public WithEvents FRM_Constraints As System.Windows.Forms.GroupBox
    Public WithEvents TXT_ActiveConstraintTol As System.Windows.Forms.TextBox
    Public WithEvents LBL_ActiveConstraintTol As System.Windows.Forms.Label
    Public WithEvents TXT_ViolatedConstraintTol As System.Windows.Forms.TextBox
    Public WithEvents LBL_ViolatedConstraintTol As System.Windows.Forms.Label
    Friend WithEvents CHK_TextDebug As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_IPRINT As System.Windows.Forms.CheckBox
    Public WithEvents CMB_DebugSeparator As RENVEVIAComboBox
    Public WithEvents CMB_IPRINT As RENVEVIAComboBox
    Public WithEvents LBL_Description As System.Windows.Forms.Label
    Public WithEvents FRM_GAConvergence As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_GAGenerations1 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_GAGenerations0 As System.Windows.Forms.RadioButton
    Public WithEvents TXT_Generations As System.Windows.Forms.TextBox
    Public WithEvents TXT_GenerationsConsecutive As System.Windows.Forms.TextBox
    Public WithEvents FRM_GAControl As System.Windows.Forms.GroupBox
    Public WithEvents TXT_GAMutationRate As System.Windows.Forms.TextBox
    Public WithEvents LBL_GAMutationRate As System.Windows.Forms.Label
    Public WithEvents TXT_GACrossoverRate As System.Windows.Forms.TextBox
    Public WithEvents LBL_GACrossoverRate As System.Windows.Forms.Label
    Public WithEvents TXT_GARandomNumberSeed As System.Windows.Forms.TextBox
    Public WithEvents LBL_GARandomNumberSeed As System.Windows.Forms.Label
    Public WithEvents FRM_Population As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_GAPopulation2 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_GAPopulation1 As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_GAPopulation0 As System.Windows.Forms.RadioButton
    Public WithEvents TXT_GAPopulation As System.Windows.Forms.TextBox
    Public WithEvents CMB_GANumDiscreteAboveOptimum As RENVEVIAComboBox
    Public WithEvents TXT_GAPopulationMultiplier As System.Windows.Forms.TextBox
    Public WithEvents LBL_GANumDiscreteAboveOptimum As System.Windows.Forms.Label
    Public WithEvents FRM_Iterations As System.Windows.Forms.GroupBox
    Public WithEvents TXT_ConsecutiveSubIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_ConsecutiveSubIterations As System.Windows.Forms.Label
    Public WithEvents TXT_MaxSubIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_MaxSubIterations As System.Windows.Forms.Label
    Public WithEvents TXT_ConsecutiveIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_ConsecutiveIterations As System.Windows.Forms.Label
    Public WithEvents TXT_MaxIterations As System.Windows.Forms.TextBox
    Public WithEvents LBL_MaxIterations As System.Windows.Forms.Label
    Public WithEvents FRM_SequentialUnconstrainedParameters As System.Windows.Forms.GroupBox
    Public WithEvents CMB_DiscretesAroundPenalty As RENVEVIAComboBox
    Public WithEvents LBL_DiscretesAroundPenalty As System.Windows.Forms.Label
    Public WithEvents TXT_PenaltyParameterMultiplier As System.Windows.Forms.TextBox
    Public WithEvents LBL_ContinuousPenaltiesAddlMultiplier As System.Windows.Forms.Label
End Class
