Partial Class GSCMgr_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GSCMgr_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OPT_DisplayVariables_All = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayVariables_Selected = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayGoals_Selected = New System.Windows.Forms.RadioButton
        Me.OPT_DisplayGoals_All = New System.Windows.Forms.RadioButton
        Me.BTN_MoveGoal_Down = New System.Windows.Forms.Button
        Me.BTN_MoveGoal_Up = New System.Windows.Forms.Button
        Me.BTN_MoveVariable_Down = New System.Windows.Forms.Button
        Me.BTN_MoveVariable_Up = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.TAB_Specs = New CodeBase.RENVEVIATab
        Me.TAB_Variables = New CodeBase.RENVEVIATabPage
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel
        Me.BTN_DuplicateVariable = New System.Windows.Forms.Button
        Me.BTN_DeleteAllVariables = New System.Windows.Forms.Button
        Me.BTN_SelectGridVariable_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectGridVariable_None = New System.Windows.Forms.Button
        Me.BTN_SelectGridVariable_All = New System.Windows.Forms.Button
        Me.BTN_DeleteVariable = New System.Windows.Forms.Button
        Me.BTN_NewVariable = New System.Windows.Forms.Button
        Me.GRD_Variables = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_VariableInfo = New System.Windows.Forms.Label
        Me.LBL_Variables = New System.Windows.Forms.Label
        Me.TAB_Goals = New CodeBase.RENVEVIATabPage
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
        Me.BTN_DuplicateGoal = New System.Windows.Forms.Button
        Me.BTN_DeleteAllGoals = New System.Windows.Forms.Button
        Me.BTN_SelectGridGoal_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectGridGoal_None = New System.Windows.Forms.Button
        Me.BTN_SelectGridGoal_All = New System.Windows.Forms.Button
        Me.BTN_NewGoal = New System.Windows.Forms.Button
        Me.BTN_DeleteGoal = New System.Windows.Forms.Button
        Me.GRD_Goals = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_GoalInfo = New System.Windows.Forms.Label
        Me.LBL_Goals = New System.Windows.Forms.Label
        Me.TAB_TransientTables = New CodeBase.RENVEVIATabPage
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
        Me.BTN_EditScaleGrid = New CodeBase.AFTButtonSplit
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mVariables = New System.Windows.Forms.ToolStripMenuItem
        Me.mGoals = New System.Windows.Forms.ToolStripMenuItem
        Me.mNumericalControl = New System.Windows.Forms.ToolStripMenuItem
        Me.mAllParameters = New System.Windows.Forms.ToolStripMenuItem
        Me.BTN_AddScaleTable = New System.Windows.Forms.Button
        Me.CMB_ScaleTableUnits = New CodeBase.RENVEVIAComboBox
        Me.BTN_DeleteScaleTable = New System.Windows.Forms.Button
        Me.BTN_RenameScaleTable = New System.Windows.Forms.Button
        Me.BTN_ScaleMultiplier = New System.Windows.Forms.Button
        Me.BTN_GetNominalID = New System.Windows.Forms.Button
        Me.LVW_ScaleTables = New System.Windows.Forms.ListView
        Me.GRD_ScaleTable = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_TableUnits = New System.Windows.Forms.Label
        Me.LBL_OptionalColor = New System.Windows.Forms.Label
        Me.LBL_Tables = New System.Windows.Forms.Label
        Me.TAB_NumericalControl = New CodeBase.RENVEVIATabPage
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel
        Me.FRM_SearchMethod = New System.Windows.Forms.GroupBox
        Me.TXT_BetaInitial = New System.Windows.Forms.TextBox
        Me.OPT_BetaUser = New System.Windows.Forms.RadioButton
        Me.OPT_BetaAuto = New System.Windows.Forms.RadioButton
        Me.LBL_BetaInitial = New System.Windows.Forms.Label
        Me.CMB_GoalSeekingMethod = New CodeBase.RENVEVIAComboBox
        Me.LBL_GoalSeekingMethod = New System.Windows.Forms.Label
        Me.CMB_SearchMethod = New CodeBase.RENVEVIAComboBox
        Me.LBL_SearchMethod = New System.Windows.Forms.Label
        Me.FRM_GoalWeighting = New System.Windows.Forms.GroupBox
        Me.CHK_UseWeightFactorsOnGoals = New System.Windows.Forms.CheckBox
        Me.OPT_GoalWeighting_Normalize = New System.Windows.Forms.RadioButton
        Me.OPT_GoalWeighting_DoNotNormalize = New System.Windows.Forms.RadioButton
        Me.LBL_GoalWeighting = New System.Windows.Forms.Label
        Me.BTN_UserDefault = New System.Windows.Forms.Button
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button
        Me.FRM_Scaling = New System.Windows.Forms.GroupBox
        Me.TXT_DVScaledValue = New System.Windows.Forms.TextBox
        Me.TXT_ObjScaledValue = New System.Windows.Forms.TextBox
        Me.LBL_DVScaledValue = New System.Windows.Forms.Label
        Me.LBL_ObjScaledValue = New System.Windows.Forms.Label
        Me.BTN_Defaults = New System.Windows.Forms.Button
        Me.FRM_Print = New System.Windows.Forms.GroupBox
        Me.CMB_IPRINT = New CodeBase.RENVEVIAComboBox
        Me.CMB_DebugSeparator = New CodeBase.RENVEVIAComboBox
        Me.CHK_IPRINT = New System.Windows.Forms.CheckBox
        Me.CHK_TextDebug = New System.Windows.Forms.CheckBox
        Me.FRM_Iterations = New System.Windows.Forms.GroupBox
        Me.TXT_MaxSubIterations = New System.Windows.Forms.TextBox
        Me.TXT_ConsecutiveSubIterations = New System.Windows.Forms.TextBox
        Me.TXT_MaxIterations = New System.Windows.Forms.TextBox
        Me.TXT_ConsecutiveIterations = New System.Windows.Forms.TextBox
        Me.LBL_MaxSubIterations = New System.Windows.Forms.Label
        Me.LBL_ConsecutiveSubIterations = New System.Windows.Forms.Label
        Me.LBL_MaxIterations = New System.Windows.Forms.Label
        Me.LBL_ConsecutiveIterations = New System.Windows.Forms.Label
        Me.FRM_HardConvergence = New System.Windows.Forms.GroupBox
        Me.TXT_AbsoluteObjConvergence = New System.Windows.Forms.TextBox
        Me.TXT_RelativeObjConvergence = New System.Windows.Forms.TextBox
        Me.LBL_AbsoluteObjConvergence = New System.Windows.Forms.Label
        Me.LBL_RelativeObjConvergence = New System.Windows.Forms.Label
        Me.FRM_Gradient = New System.Windows.Forms.GroupBox
        Me.CMB_GradientMethod = New CodeBase.RENVEVIAComboBox
        Me.TXT_AbsoluteFiniteDifference = New System.Windows.Forms.TextBox
        Me.TXT_RelativeFiniteDifference = New System.Windows.Forms.TextBox
        Me.LBL_GradientMethod = New System.Windows.Forms.Label
        Me.LBL_AbsoluteFiniteDifference = New System.Windows.Forms.Label
        Me.LBL_RelativeFiniteDifference = New System.Windows.Forms.Label
        Me.LBL_NumericalInfo = New System.Windows.Forms.Label
        Me.LBL_Description = New System.Windows.Forms.Label
        Me.LBL_ReadOnly = New System.Windows.Forms.Label
        Me.CMB_VariableEditor = New System.Windows.Forms.ComboBox
        Me.CMB_GoalEditor = New System.Windows.Forms.ComboBox
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_Variables.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        CType(Me.GRD_Variables, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Goals.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        CType(Me.GRD_Goals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_TransientTables.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.mEditGrid.SuspendLayout()
        CType(Me.GRD_ScaleTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_NumericalControl.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_SearchMethod.SuspendLayout()
        Me.FRM_GoalWeighting.SuspendLayout()
        Me.FRM_Scaling.SuspendLayout()
        Me.FRM_Print.SuspendLayout()
        Me.FRM_Iterations.SuspendLayout()
        Me.FRM_HardConvergence.SuspendLayout()
        Me.FRM_Gradient.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_DisplayVariables_All
        '
        Me.OPT_DisplayVariables_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayVariables_All.AutoSize = True
        Me.OPT_DisplayVariables_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayVariables_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayVariables_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayVariables_All.Image = CType(resources.GetObject("OPT_DisplayVariables_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayVariables_All.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayVariables_All.Location = New System.Drawing.Point(139, 411)
        Me.OPT_DisplayVariables_All.Name = "OPT_DisplayVariables_All"
        Me.OPT_DisplayVariables_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayVariables_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayVariables_All.TabIndex = 8
        Me.OPT_DisplayVariables_All.TabStop = True
        Me.OPT_DisplayVariables_All.Tag = "0"
        Me.OPT_DisplayVariables_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayVariables_All, "Show All Variables")
        Me.OPT_DisplayVariables_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayVariables_Selected
        '
        Me.OPT_DisplayVariables_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayVariables_Selected.AutoSize = True
        Me.OPT_DisplayVariables_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayVariables_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayVariables_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayVariables_Selected.Image = CType(resources.GetObject("OPT_DisplayVariables_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayVariables_Selected.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayVariables_Selected.Location = New System.Drawing.Point(161, 411)
        Me.OPT_DisplayVariables_Selected.Name = "OPT_DisplayVariables_Selected"
        Me.OPT_DisplayVariables_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayVariables_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayVariables_Selected.TabIndex = 9
        Me.OPT_DisplayVariables_Selected.TabStop = True
        Me.OPT_DisplayVariables_Selected.Tag = "1"
        Me.OPT_DisplayVariables_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayVariables_Selected, "Show Applied Variables Only")
        Me.OPT_DisplayVariables_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayGoals_Selected
        '
        Me.OPT_DisplayGoals_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayGoals_Selected.AutoSize = True
        Me.OPT_DisplayGoals_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayGoals_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayGoals_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayGoals_Selected.Image = CType(resources.GetObject("OPT_DisplayGoals_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayGoals_Selected.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayGoals_Selected.Location = New System.Drawing.Point(161, 411)
        Me.OPT_DisplayGoals_Selected.Name = "OPT_DisplayGoals_Selected"
        Me.OPT_DisplayGoals_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayGoals_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayGoals_Selected.TabIndex = 9
        Me.OPT_DisplayGoals_Selected.TabStop = True
        Me.OPT_DisplayGoals_Selected.Tag = "1"
        Me.OPT_DisplayGoals_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayGoals_Selected, "Show Applied Goals Only")
        Me.OPT_DisplayGoals_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayGoals_All
        '
        Me.OPT_DisplayGoals_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayGoals_All.AutoSize = True
        Me.OPT_DisplayGoals_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayGoals_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayGoals_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayGoals_All.Image = CType(resources.GetObject("OPT_DisplayGoals_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayGoals_All.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayGoals_All.Location = New System.Drawing.Point(139, 411)
        Me.OPT_DisplayGoals_All.Name = "OPT_DisplayGoals_All"
        Me.OPT_DisplayGoals_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayGoals_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayGoals_All.TabIndex = 8
        Me.OPT_DisplayGoals_All.TabStop = True
        Me.OPT_DisplayGoals_All.Tag = "0"
        Me.OPT_DisplayGoals_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayGoals_All, "Show All Goals")
        Me.OPT_DisplayGoals_All.UseVisualStyleBackColor = False
        '
        'BTN_MoveGoal_Down
        '
        Me.BTN_MoveGoal_Down.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveGoal_Down.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveGoal_Down.Enabled = False
        Me.BTN_MoveGoal_Down.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveGoal_Down.Image = CType(resources.GetObject("BTN_MoveGoal_Down.Image"), System.Drawing.Image)
        Me.BTN_MoveGoal_Down.Location = New System.Drawing.Point(212, 410)
        Me.BTN_MoveGoal_Down.Name = "BTN_MoveGoal_Down"
        Me.BTN_MoveGoal_Down.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveGoal_Down.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveGoal_Down.TabIndex = 11
        Me.BTN_MoveGoal_Down.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveGoal_Down, "Move Scenario Down the Tree")
        Me.BTN_MoveGoal_Down.UseVisualStyleBackColor = False
        '
        'BTN_MoveGoal_Up
        '
        Me.BTN_MoveGoal_Up.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveGoal_Up.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveGoal_Up.Enabled = False
        Me.BTN_MoveGoal_Up.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveGoal_Up.Image = CType(resources.GetObject("BTN_MoveGoal_Up.Image"), System.Drawing.Image)
        Me.BTN_MoveGoal_Up.Location = New System.Drawing.Point(189, 410)
        Me.BTN_MoveGoal_Up.Name = "BTN_MoveGoal_Up"
        Me.BTN_MoveGoal_Up.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveGoal_Up.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveGoal_Up.TabIndex = 10
        Me.BTN_MoveGoal_Up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveGoal_Up, "Move Scenario Up the Tree")
        Me.BTN_MoveGoal_Up.UseVisualStyleBackColor = False
        '
        'BTN_MoveVariable_Down
        '
        Me.BTN_MoveVariable_Down.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveVariable_Down.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveVariable_Down.Enabled = False
        Me.BTN_MoveVariable_Down.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveVariable_Down.Image = CType(resources.GetObject("BTN_MoveVariable_Down.Image"), System.Drawing.Image)
        Me.BTN_MoveVariable_Down.Location = New System.Drawing.Point(212, 410)
        Me.BTN_MoveVariable_Down.Name = "BTN_MoveVariable_Down"
        Me.BTN_MoveVariable_Down.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveVariable_Down.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveVariable_Down.TabIndex = 11
        Me.BTN_MoveVariable_Down.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveVariable_Down, "Move Scenario Down the Tree")
        Me.BTN_MoveVariable_Down.UseVisualStyleBackColor = False
        '
        'BTN_MoveVariable_Up
        '
        Me.BTN_MoveVariable_Up.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveVariable_Up.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveVariable_Up.Enabled = False
        Me.BTN_MoveVariable_Up.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveVariable_Up.Image = CType(resources.GetObject("BTN_MoveVariable_Up.Image"), System.Drawing.Image)
        Me.BTN_MoveVariable_Up.Location = New System.Drawing.Point(189, 410)
        Me.BTN_MoveVariable_Up.Name = "BTN_MoveVariable_Up"
        Me.BTN_MoveVariable_Up.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveVariable_Up.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveVariable_Up.TabIndex = 10
        Me.BTN_MoveVariable_Up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveVariable_Up, "Move Scenario Up the Tree")
        Me.BTN_MoveVariable_Up.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(724, 483)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Cancel.TabIndex = 6
        Me.BTN_Cancel.Text = "  Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(836, 483)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Help.TabIndex = 7
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(619, 483)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(96, 27)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.Controls.Add(Me.TAB_Variables)
        Me.TAB_Specs.Controls.Add(Me.TAB_Goals)
        Me.TAB_Specs.Controls.Add(Me.TAB_TransientTables)
        Me.TAB_Specs.Controls.Add(Me.TAB_NumericalControl)
        Me.TAB_Specs.ImageList = Nothing
        Me.TAB_Specs.Location = New System.Drawing.Point(9, 8)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.SelectedIndex = 2
        Me.TAB_Specs.SelectedTab = Me.TAB_TransientTables
        Me.TAB_Specs.SelectedTabPage = Me.TAB_Variables
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Specs.ShowTabs = True
        Me.TAB_Specs.Size = New System.Drawing.Size(925, 471)
        Me.TAB_Specs.TabIndex = 0
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Variables, Me.TAB_Goals, Me.TAB_TransientTables, Me.TAB_NumericalControl})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'TAB_Variables
        '
        Me.TAB_Variables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Variables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Variables.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_Variables.Name = "TAB_Variables"
        Me.TAB_Variables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Variables.TabVisible = True
        Me.TAB_Variables.Text = "  &Variables  "
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_MoveVariable_Down)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_MoveVariable_Up)
        Me._FRM_TabFolder_0.Controls.Add(Me.OPT_DisplayVariables_All)
        Me._FRM_TabFolder_0.Controls.Add(Me.OPT_DisplayVariables_Selected)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_DuplicateVariable)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_DeleteAllVariables)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectGridVariable_Invert)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectGridVariable_None)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_SelectGridVariable_All)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_DeleteVariable)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_NewVariable)
        Me._FRM_TabFolder_0.Controls.Add(Me.GRD_Variables)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_VariableInfo)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Variables)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'BTN_DuplicateVariable
        '
        Me.BTN_DuplicateVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DuplicateVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DuplicateVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DuplicateVariable.Image = CType(resources.GetObject("BTN_DuplicateVariable.Image"), System.Drawing.Image)
        Me.BTN_DuplicateVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DuplicateVariable.Location = New System.Drawing.Point(115, 10)
        Me.BTN_DuplicateVariable.Name = "BTN_DuplicateVariable"
        Me.BTN_DuplicateVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DuplicateVariable.Size = New System.Drawing.Size(103, 36)
        Me.BTN_DuplicateVariable.TabIndex = 1
        Me.BTN_DuplicateVariable.Text = "D&uplicate Variable"
        Me.BTN_DuplicateVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DuplicateVariable.UseVisualStyleBackColor = False
        '
        'BTN_DeleteAllVariables
        '
        Me.BTN_DeleteAllVariables.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteAllVariables.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteAllVariables.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteAllVariables.Image = CType(resources.GetObject("BTN_DeleteAllVariables.Image"), System.Drawing.Image)
        Me.BTN_DeleteAllVariables.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteAllVariables.Location = New System.Drawing.Point(328, 10)
        Me.BTN_DeleteAllVariables.Name = "BTN_DeleteAllVariables"
        Me.BTN_DeleteAllVariables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteAllVariables.Size = New System.Drawing.Size(108, 36)
        Me.BTN_DeleteAllVariables.TabIndex = 3
        Me.BTN_DeleteAllVariables.Text = "De&lete All Variables"
        Me.BTN_DeleteAllVariables.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteAllVariables.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridVariable_Invert
        '
        Me.BTN_SelectGridVariable_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_Invert.Location = New System.Drawing.Point(89, 410)
        Me.BTN_SelectGridVariable_Invert.Name = "BTN_SelectGridVariable_Invert"
        Me.BTN_SelectGridVariable_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectGridVariable_Invert.TabIndex = 7
        Me.BTN_SelectGridVariable_Invert.Text = "Invert"
        Me.BTN_SelectGridVariable_Invert.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridVariable_None
        '
        Me.BTN_SelectGridVariable_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_None.Location = New System.Drawing.Point(46, 410)
        Me.BTN_SelectGridVariable_None.Name = "BTN_SelectGridVariable_None"
        Me.BTN_SelectGridVariable_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_None.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridVariable_None.TabIndex = 6
        Me.BTN_SelectGridVariable_None.Text = "&None"
        Me.BTN_SelectGridVariable_None.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridVariable_All
        '
        Me.BTN_SelectGridVariable_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridVariable_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridVariable_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridVariable_All.Location = New System.Drawing.Point(3, 410)
        Me.BTN_SelectGridVariable_All.Name = "BTN_SelectGridVariable_All"
        Me.BTN_SelectGridVariable_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridVariable_All.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridVariable_All.TabIndex = 5
        Me.BTN_SelectGridVariable_All.Text = "&All"
        Me.BTN_SelectGridVariable_All.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridVariable_All.UseVisualStyleBackColor = False
        '
        'BTN_DeleteVariable
        '
        Me.BTN_DeleteVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteVariable.Image = CType(resources.GetObject("BTN_DeleteVariable.Image"), System.Drawing.Image)
        Me.BTN_DeleteVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteVariable.Location = New System.Drawing.Point(223, 10)
        Me.BTN_DeleteVariable.Name = "BTN_DeleteVariable"
        Me.BTN_DeleteVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteVariable.Size = New System.Drawing.Size(99, 36)
        Me.BTN_DeleteVariable.TabIndex = 2
        Me.BTN_DeleteVariable.Text = "Dele&te Variable"
        Me.BTN_DeleteVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteVariable.UseVisualStyleBackColor = False
        '
        'BTN_NewVariable
        '
        Me.BTN_NewVariable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NewVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NewVariable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NewVariable.Image = CType(resources.GetObject("BTN_NewVariable.Image"), System.Drawing.Image)
        Me.BTN_NewVariable.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_NewVariable.Location = New System.Drawing.Point(10, 10)
        Me.BTN_NewVariable.Name = "BTN_NewVariable"
        Me.BTN_NewVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NewVariable.Size = New System.Drawing.Size(99, 36)
        Me.BTN_NewVariable.TabIndex = 0
        Me.BTN_NewVariable.Text = "Ne&w Variable"
        Me.BTN_NewVariable.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_NewVariable.UseVisualStyleBackColor = False
        '
        'GRD_Variables
        '
        Me.GRD_Variables.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Variables.AutoResize = True
        Me.GRD_Variables.ColumnInfo = resources.GetString("GRD_Variables.ColumnInfo")
        Me.GRD_Variables.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Variables.EditOptions = CType(106, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_Variables.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Variables.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_Variables.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_Variables.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_Variables.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_Variables.Location = New System.Drawing.Point(10, 57)
        Me.GRD_Variables.Name = "GRD_Variables"
        Me.GRD_Variables.NodeClosedPicture = Nothing
        Me.GRD_Variables.NodeOpenPicture = Nothing
        Me.GRD_Variables.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_Variables.OutlineCol = 0
        Me.GRD_Variables.Rows = 101
        Me.GRD_Variables.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.GRD_Variables.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Variables.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Variables.Size = New System.Drawing.Size(895, 352)
        Me.GRD_Variables.StyleInfo = resources.GetString("GRD_Variables.StyleInfo")
        Me.GRD_Variables.TabIndex = 13
        Me.GRD_Variables.Tree.Column = 0
        Me.GRD_Variables.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_Variables.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_VariableInfo
        '
        Me.LBL_VariableInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_VariableInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_VariableInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_VariableInfo.Location = New System.Drawing.Point(242, 409)
        Me.LBL_VariableInfo.Name = "LBL_VariableInfo"
        Me.LBL_VariableInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_VariableInfo.Size = New System.Drawing.Size(607, 28)
        Me.LBL_VariableInfo.TabIndex = 12
        Me.LBL_VariableInfo.Text = resources.GetString("LBL_VariableInfo.Text")
        '
        'LBL_Variables
        '
        Me.LBL_Variables.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Variables.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Variables.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Variables.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Variables.Location = New System.Drawing.Point(482, 19)
        Me.LBL_Variables.Name = "LBL_Variables"
        Me.LBL_Variables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Variables.Size = New System.Drawing.Size(234, 16)
        Me.LBL_Variables.TabIndex = 4
        Me.LBL_Variables.Text = "Parameters to vary in order to reach goals"
        Me.LBL_Variables.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TAB_Goals
        '
        Me.TAB_Goals.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Goals.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Goals.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Goals.Name = "TAB_Goals"
        Me.TAB_Goals.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Goals.TabVisible = True
        Me.TAB_Goals.Text = "  &Goals  "
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.AutoSize = True
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_MoveGoal_Down)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_MoveGoal_Up)
        Me._FRM_TabFolder_1.Controls.Add(Me.OPT_DisplayGoals_Selected)
        Me._FRM_TabFolder_1.Controls.Add(Me.OPT_DisplayGoals_All)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_DuplicateGoal)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_DeleteAllGoals)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_SelectGridGoal_Invert)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_SelectGridGoal_None)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_SelectGridGoal_All)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_NewGoal)
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_DeleteGoal)
        Me._FRM_TabFolder_1.Controls.Add(Me.GRD_Goals)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_GoalInfo)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_Goals)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'BTN_DuplicateGoal
        '
        Me.BTN_DuplicateGoal.AutoSize = True
        Me.BTN_DuplicateGoal.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DuplicateGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DuplicateGoal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DuplicateGoal.Image = CType(resources.GetObject("BTN_DuplicateGoal.Image"), System.Drawing.Image)
        Me.BTN_DuplicateGoal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DuplicateGoal.Location = New System.Drawing.Point(115, 10)
        Me.BTN_DuplicateGoal.Name = "BTN_DuplicateGoal"
        Me.BTN_DuplicateGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DuplicateGoal.Size = New System.Drawing.Size(103, 36)
        Me.BTN_DuplicateGoal.TabIndex = 1
        Me.BTN_DuplicateGoal.Text = "D&uplicate Goal"
        Me.BTN_DuplicateGoal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DuplicateGoal.UseVisualStyleBackColor = False
        '
        'BTN_DeleteAllGoals
        '
        Me.BTN_DeleteAllGoals.AutoSize = True
        Me.BTN_DeleteAllGoals.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteAllGoals.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteAllGoals.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteAllGoals.Image = CType(resources.GetObject("BTN_DeleteAllGoals.Image"), System.Drawing.Image)
        Me.BTN_DeleteAllGoals.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteAllGoals.Location = New System.Drawing.Point(328, 10)
        Me.BTN_DeleteAllGoals.Name = "BTN_DeleteAllGoals"
        Me.BTN_DeleteAllGoals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteAllGoals.Size = New System.Drawing.Size(108, 36)
        Me.BTN_DeleteAllGoals.TabIndex = 3
        Me.BTN_DeleteAllGoals.Text = "De&lete All Goals"
        Me.BTN_DeleteAllGoals.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteAllGoals.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridGoal_Invert
        '
        Me.BTN_SelectGridGoal_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_Invert.Location = New System.Drawing.Point(89, 410)
        Me.BTN_SelectGridGoal_Invert.Name = "BTN_SelectGridGoal_Invert"
        Me.BTN_SelectGridGoal_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridGoal_Invert.Size = New System.Drawing.Size(44, 22)
        Me.BTN_SelectGridGoal_Invert.TabIndex = 7
        Me.BTN_SelectGridGoal_Invert.Text = "Invert"
        Me.BTN_SelectGridGoal_Invert.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridGoal_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridGoal_None
        '
        Me.BTN_SelectGridGoal_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_None.Location = New System.Drawing.Point(46, 410)
        Me.BTN_SelectGridGoal_None.Name = "BTN_SelectGridGoal_None"
        Me.BTN_SelectGridGoal_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridGoal_None.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridGoal_None.TabIndex = 6
        Me.BTN_SelectGridGoal_None.Text = "&None"
        Me.BTN_SelectGridGoal_None.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridGoal_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridGoal_All
        '
        Me.BTN_SelectGridGoal_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_All.Location = New System.Drawing.Point(3, 410)
        Me.BTN_SelectGridGoal_All.Name = "BTN_SelectGridGoal_All"
        Me.BTN_SelectGridGoal_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectGridGoal_All.Size = New System.Drawing.Size(43, 22)
        Me.BTN_SelectGridGoal_All.TabIndex = 5
        Me.BTN_SelectGridGoal_All.Text = "&All"
        Me.BTN_SelectGridGoal_All.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_SelectGridGoal_All.UseVisualStyleBackColor = False
        '
        'BTN_NewGoal
        '
        Me.BTN_NewGoal.AutoSize = True
        Me.BTN_NewGoal.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NewGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NewGoal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NewGoal.Image = CType(resources.GetObject("BTN_NewGoal.Image"), System.Drawing.Image)
        Me.BTN_NewGoal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_NewGoal.Location = New System.Drawing.Point(10, 10)
        Me.BTN_NewGoal.Name = "BTN_NewGoal"
        Me.BTN_NewGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NewGoal.Size = New System.Drawing.Size(99, 36)
        Me.BTN_NewGoal.TabIndex = 0
        Me.BTN_NewGoal.Text = "Ne&w Goal"
        Me.BTN_NewGoal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_NewGoal.UseVisualStyleBackColor = False
        '
        'BTN_DeleteGoal
        '
        Me.BTN_DeleteGoal.AutoSize = True
        Me.BTN_DeleteGoal.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteGoal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteGoal.Image = CType(resources.GetObject("BTN_DeleteGoal.Image"), System.Drawing.Image)
        Me.BTN_DeleteGoal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DeleteGoal.Location = New System.Drawing.Point(223, 10)
        Me.BTN_DeleteGoal.Name = "BTN_DeleteGoal"
        Me.BTN_DeleteGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteGoal.Size = New System.Drawing.Size(99, 36)
        Me.BTN_DeleteGoal.TabIndex = 2
        Me.BTN_DeleteGoal.Text = "Dele&te Goal"
        Me.BTN_DeleteGoal.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteGoal.UseVisualStyleBackColor = False
        '
        'GRD_Goals
        '
        Me.GRD_Goals.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Goals.AutoResize = True
        Me.GRD_Goals.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_Goals.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Goals.EditOptions = CType(106, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_Goals.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Goals.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_Goals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_Goals.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_Goals.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_Goals.Location = New System.Drawing.Point(10, 57)
        Me.GRD_Goals.Name = "GRD_Goals"
        Me.GRD_Goals.NodeClosedPicture = Nothing
        Me.GRD_Goals.NodeOpenPicture = Nothing
        Me.GRD_Goals.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_Goals.OutlineCol = 0
        Me.GRD_Goals.Rows = 101
        Me.GRD_Goals.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.GRD_Goals.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Goals.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_Goals.Size = New System.Drawing.Size(895, 352)
        Me.GRD_Goals.StyleInfo = resources.GetString("GRD_Goals.StyleInfo")
        Me.GRD_Goals.TabIndex = 13
        Me.GRD_Goals.Tree.Column = 0
        Me.GRD_Goals.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_Goals.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_GoalInfo
        '
        Me.LBL_GoalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_GoalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_GoalInfo.Location = New System.Drawing.Point(242, 409)
        Me.LBL_GoalInfo.Name = "LBL_GoalInfo"
        Me.LBL_GoalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GoalInfo.Size = New System.Drawing.Size(663, 28)
        Me.LBL_GoalInfo.TabIndex = 12
        Me.LBL_GoalInfo.Text = "Note: Double-click or press right mouse button on the far left column to view the" & _
            " Properties or inspection window for a pipe or junction."
        '
        'LBL_Goals
        '
        Me.LBL_Goals.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Goals.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Goals.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Goals.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Goals.Location = New System.Drawing.Point(494, 19)
        Me.LBL_Goals.Name = "LBL_Goals"
        Me.LBL_Goals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Goals.Size = New System.Drawing.Size(186, 16)
        Me.LBL_Goals.TabIndex = 4
        Me.LBL_Goals.Text = "Desired goals in Output"
        Me.LBL_Goals.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TAB_TransientTables
        '
        Me.TAB_TransientTables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientTables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientTables.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_TransientTables.Name = "TAB_TransientTables"
        Me.TAB_TransientTables.PageVisible = False
        Me.TAB_TransientTables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_TransientTables.TabVisible = False
        Me.TAB_TransientTables.Text = "  Transient Ta&bles  "
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_EditScaleGrid)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_AddScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.CMB_ScaleTableUnits)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_DeleteScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_RenameScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_ScaleMultiplier)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_GetNominalID)
        Me._FRM_TabFolder_2.Controls.Add(Me.LVW_ScaleTables)
        Me._FRM_TabFolder_2.Controls.Add(Me.GRD_ScaleTable)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_TableUnits)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_OptionalColor)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_Tables)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'BTN_EditScaleGrid
        '
        Me.BTN_EditScaleGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditScaleGrid.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.BTN_EditScaleGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditScaleGrid.Location = New System.Drawing.Point(650, 14)
        Me.BTN_EditScaleGrid.Name = "BTN_EditScaleGrid"
        Me.BTN_EditScaleGrid.Size = New System.Drawing.Size(98, 26)
        Me.BTN_EditScaleGrid.SplitMenu = Nothing
        Me.BTN_EditScaleGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditScaleGrid.TabIndex = 89
        Me.BTN_EditScaleGrid.Text = "        Edit Table"
        Me.BTN_EditScaleGrid.UseVisualStyleBackColor = True
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mVariables, Me.mGoals, Me.mNumericalControl, Me.mAllParameters})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(173, 92)
        '
        'mVariables
        '
        Me.mVariables.Image = My.Resources.Resources.aft16_Paste
        Me.mVariables.Name = "mVariables"
        Me.mVariables.Size = New System.Drawing.Size(172, 22)
        Me.mVariables.Text = "Variables"
        '
        'mGoals
        '
        Me.mGoals.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mGoals.Name = "mGoals"
        Me.mGoals.Size = New System.Drawing.Size(172, 22)
        Me.mGoals.Text = "Goals"
        '
        'mNumericalControl
        '
        Me.mNumericalControl.Name = "mNumericalControl"
        Me.mNumericalControl.Size = New System.Drawing.Size(172, 22)
        Me.mNumericalControl.Text = "Numerical Control"
        '
        'mAllParameters
        '
        Me.mAllParameters.Image = My.Resources.Resources.aft16_Copy
        Me.mAllParameters.Name = "mAllParameters"
        Me.mAllParameters.Size = New System.Drawing.Size(172, 22)
        Me.mAllParameters.Text = "All Parameters"
        '
        'BTN_AddScaleTable
        '
        Me.BTN_AddScaleTable.AutoSize = True
        Me.BTN_AddScaleTable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddScaleTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddScaleTable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddScaleTable.Location = New System.Drawing.Point(15, 262)
        Me.BTN_AddScaleTable.Name = "BTN_AddScaleTable"
        Me.BTN_AddScaleTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddScaleTable.Size = New System.Drawing.Size(82, 23)
        Me.BTN_AddScaleTable.TabIndex = 2
        Me.BTN_AddScaleTable.Text = "N&ew Table..."
        Me.BTN_AddScaleTable.UseVisualStyleBackColor = False
        '
        'CMB_ScaleTableUnits
        '
        Me.CMB_ScaleTableUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ScaleTableUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ScaleTableUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ScaleTableUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ScaleTableUnits.Location = New System.Drawing.Point(520, 16)
        Me.CMB_ScaleTableUnits.Name = "CMB_ScaleTableUnits"
        Me.CMB_ScaleTableUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ScaleTableUnits.Size = New System.Drawing.Size(116, 21)
        Me.CMB_ScaleTableUnits.TabIndex = 6
        Me.CMB_ScaleTableUnits.Visible = False
        '
        'BTN_DeleteScaleTable
        '
        Me.BTN_DeleteScaleTable.AutoSize = True
        Me.BTN_DeleteScaleTable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteScaleTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteScaleTable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteScaleTable.Location = New System.Drawing.Point(108, 262)
        Me.BTN_DeleteScaleTable.Name = "BTN_DeleteScaleTable"
        Me.BTN_DeleteScaleTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteScaleTable.Size = New System.Drawing.Size(82, 23)
        Me.BTN_DeleteScaleTable.TabIndex = 3
        Me.BTN_DeleteScaleTable.Text = "&Delete Table"
        Me.BTN_DeleteScaleTable.UseVisualStyleBackColor = False
        '
        'BTN_RenameScaleTable
        '
        Me.BTN_RenameScaleTable.AutoSize = True
        Me.BTN_RenameScaleTable.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RenameScaleTable.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RenameScaleTable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RenameScaleTable.Location = New System.Drawing.Point(200, 262)
        Me.BTN_RenameScaleTable.Name = "BTN_RenameScaleTable"
        Me.BTN_RenameScaleTable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RenameScaleTable.Size = New System.Drawing.Size(107, 23)
        Me.BTN_RenameScaleTable.TabIndex = 4
        Me.BTN_RenameScaleTable.Text = "&Rename Table..."
        Me.BTN_RenameScaleTable.UseVisualStyleBackColor = False
        '
        'BTN_ScaleMultiplier
        '
        Me.BTN_ScaleMultiplier.AutoSize = True
        Me.BTN_ScaleMultiplier.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ScaleMultiplier.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ScaleMultiplier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ScaleMultiplier.Location = New System.Drawing.Point(601, 262)
        Me.BTN_ScaleMultiplier.Name = "BTN_ScaleMultiplier"
        Me.BTN_ScaleMultiplier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ScaleMultiplier.Size = New System.Drawing.Size(121, 23)
        Me.BTN_ScaleMultiplier.TabIndex = 9
        Me.BTN_ScaleMultiplier.Text = "Calculate Multipliers"
        Me.BTN_ScaleMultiplier.UseVisualStyleBackColor = False
        Me.BTN_ScaleMultiplier.Visible = False
        '
        'BTN_GetNominalID
        '
        Me.BTN_GetNominalID.AutoSize = True
        Me.BTN_GetNominalID.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_GetNominalID.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_GetNominalID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_GetNominalID.Location = New System.Drawing.Point(450, 262)
        Me.BTN_GetNominalID.Name = "BTN_GetNominalID"
        Me.BTN_GetNominalID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_GetNominalID.Size = New System.Drawing.Size(138, 23)
        Me.BTN_GetNominalID.TabIndex = 8
        Me.BTN_GetNominalID.Text = "Get Nominal Di&ameter..."
        Me.BTN_GetNominalID.UseVisualStyleBackColor = False
        Me.BTN_GetNominalID.Visible = False
        '
        'LVW_ScaleTables
        '
        Me.LVW_ScaleTables.HideSelection = False
        Me.LVW_ScaleTables.Location = New System.Drawing.Point(13, 45)
        Me.LVW_ScaleTables.Name = "LVW_ScaleTables"
        Me.LVW_ScaleTables.Size = New System.Drawing.Size(418, 210)
        Me.LVW_ScaleTables.TabIndex = 1
        Me.LVW_ScaleTables.UseCompatibleStateImageBehavior = False
        '
        'GRD_ScaleTable
        '
        Me.GRD_ScaleTable.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_ScaleTable.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ScaleTable.EditOptions = CType(106, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_ScaleTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GRD_ScaleTable.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ScaleTable.Location = New System.Drawing.Point(450, 45)
        Me.GRD_ScaleTable.Name = "GRD_ScaleTable"
        Me.GRD_ScaleTable.NodeClosedPicture = Nothing
        Me.GRD_ScaleTable.NodeOpenPicture = Nothing
        Me.GRD_ScaleTable.OutlineCol = -1
        Me.GRD_ScaleTable.Size = New System.Drawing.Size(299, 210)
        Me.GRD_ScaleTable.TabIndex = 11
        Me.GRD_ScaleTable.TreeColor = System.Drawing.Color.DarkGray
        Me.GRD_ScaleTable.Visible = False
        '
        'LBL_TableUnits
        '
        Me.LBL_TableUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TableUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TableUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TableUnits.Location = New System.Drawing.Point(450, 20)
        Me.LBL_TableUnits.Name = "LBL_TableUnits"
        Me.LBL_TableUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TableUnits.Size = New System.Drawing.Size(81, 17)
        Me.LBL_TableUnits.TabIndex = 5
        Me.LBL_TableUnits.Text = "Table Units:"
        Me.LBL_TableUnits.Visible = False
        '
        'LBL_OptionalColor
        '
        Me.LBL_OptionalColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.LBL_OptionalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_OptionalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_OptionalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(622, 291)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(91, 15)
        Me.LBL_OptionalColor.TabIndex = 10
        Me.LBL_OptionalColor.Text = "Optional Data"
        Me.LBL_OptionalColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LBL_OptionalColor.Visible = False
        '
        'LBL_Tables
        '
        Me.LBL_Tables.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Tables.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Tables.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Tables.Location = New System.Drawing.Point(15, 29)
        Me.LBL_Tables.Name = "LBL_Tables"
        Me.LBL_Tables.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Tables.Size = New System.Drawing.Size(128, 16)
        Me.LBL_Tables.TabIndex = 0
        Me.LBL_Tables.Text = "Tables:"
        '
        'TAB_NumericalControl
        '
        Me.TAB_NumericalControl.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_NumericalControl.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_NumericalControl.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_NumericalControl.Name = "TAB_NumericalControl"
        Me.TAB_NumericalControl.Size = New System.Drawing.Size(923, 446)
        Me.TAB_NumericalControl.TabVisible = True
        Me.TAB_NumericalControl.Text = "  &Numerical Control  "
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_SearchMethod)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_GoalWeighting)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_UserDefault)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SetAsDefault)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Scaling)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_Defaults)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Print)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Iterations)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_HardConvergence)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Gradient)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_NumericalInfo)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Description)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'FRM_SearchMethod
        '
        Me.FRM_SearchMethod.Controls.Add(Me.TXT_BetaInitial)
        Me.FRM_SearchMethod.Controls.Add(Me.OPT_BetaUser)
        Me.FRM_SearchMethod.Controls.Add(Me.OPT_BetaAuto)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_BetaInitial)
        Me.FRM_SearchMethod.Controls.Add(Me.CMB_GoalSeekingMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_GoalSeekingMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.CMB_SearchMethod)
        Me.FRM_SearchMethod.Controls.Add(Me.LBL_SearchMethod)
        Me.FRM_SearchMethod.Location = New System.Drawing.Point(19, 270)
        Me.FRM_SearchMethod.Name = "FRM_SearchMethod"
        Me.FRM_SearchMethod.Size = New System.Drawing.Size(275, 95)
        Me.FRM_SearchMethod.TabIndex = 3
        Me.FRM_SearchMethod.TabStop = False
        Me.FRM_SearchMethod.Text = "Search Method"
        '
        'TXT_BetaInitial
        '
        Me.TXT_BetaInitial.AcceptsReturn = True
        Me.TXT_BetaInitial.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_BetaInitial.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_BetaInitial.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_BetaInitial.Location = New System.Drawing.Point(225, 70)
        Me.TXT_BetaInitial.MaxLength = 0
        Me.TXT_BetaInitial.Name = "TXT_BetaInitial"
        Me.TXT_BetaInitial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_BetaInitial.Size = New System.Drawing.Size(38, 21)
        Me.TXT_BetaInitial.TabIndex = 7
        '
        'OPT_BetaUser
        '
        Me.OPT_BetaUser.AutoSize = True
        Me.OPT_BetaUser.Location = New System.Drawing.Point(177, 70)
        Me.OPT_BetaUser.Name = "OPT_BetaUser"
        Me.OPT_BetaUser.Size = New System.Drawing.Size(47, 17)
        Me.OPT_BetaUser.TabIndex = 6
        Me.OPT_BetaUser.TabStop = True
        Me.OPT_BetaUser.Text = "User"
        Me.OPT_BetaUser.UseVisualStyleBackColor = True
        '
        'OPT_BetaAuto
        '
        Me.OPT_BetaAuto.AutoSize = True
        Me.OPT_BetaAuto.Location = New System.Drawing.Point(104, 70)
        Me.OPT_BetaAuto.Name = "OPT_BetaAuto"
        Me.OPT_BetaAuto.Size = New System.Drawing.Size(73, 17)
        Me.OPT_BetaAuto.TabIndex = 5
        Me.OPT_BetaAuto.TabStop = True
        Me.OPT_BetaAuto.Text = "Automatic"
        Me.OPT_BetaAuto.UseVisualStyleBackColor = True
        '
        'LBL_BetaInitial
        '
        Me.LBL_BetaInitial.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_BetaInitial.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_BetaInitial.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_BetaInitial.Location = New System.Drawing.Point(14, 72)
        Me.LBL_BetaInitial.Name = "LBL_BetaInitial"
        Me.LBL_BetaInitial.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_BetaInitial.Size = New System.Drawing.Size(90, 18)
        Me.LBL_BetaInitial.TabIndex = 4
        Me.LBL_BetaInitial.Text = "Initial Beta Value:"
        '
        'CMB_GoalSeekingMethod
        '
        Me.CMB_GoalSeekingMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GoalSeekingMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GoalSeekingMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GoalSeekingMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GoalSeekingMethod.Location = New System.Drawing.Point(62, 43)
        Me.CMB_GoalSeekingMethod.Name = "CMB_GoalSeekingMethod"
        Me.CMB_GoalSeekingMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GoalSeekingMethod.Size = New System.Drawing.Size(202, 21)
        Me.CMB_GoalSeekingMethod.Sorted = True
        Me.CMB_GoalSeekingMethod.TabIndex = 3
        '
        'LBL_GoalSeekingMethod
        '
        Me.LBL_GoalSeekingMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GoalSeekingMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalSeekingMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GoalSeekingMethod.Location = New System.Drawing.Point(14, 47)
        Me.LBL_GoalSeekingMethod.Name = "LBL_GoalSeekingMethod"
        Me.LBL_GoalSeekingMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GoalSeekingMethod.Size = New System.Drawing.Size(50, 17)
        Me.LBL_GoalSeekingMethod.TabIndex = 2
        Me.LBL_GoalSeekingMethod.Text = "Goals:"
        '
        'CMB_SearchMethod
        '
        Me.CMB_SearchMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SearchMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SearchMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SearchMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SearchMethod.Location = New System.Drawing.Point(62, 19)
        Me.CMB_SearchMethod.Name = "CMB_SearchMethod"
        Me.CMB_SearchMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SearchMethod.Size = New System.Drawing.Size(202, 21)
        Me.CMB_SearchMethod.Sorted = True
        Me.CMB_SearchMethod.TabIndex = 1
        '
        'LBL_SearchMethod
        '
        Me.LBL_SearchMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SearchMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SearchMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SearchMethod.Location = New System.Drawing.Point(14, 23)
        Me.LBL_SearchMethod.Name = "LBL_SearchMethod"
        Me.LBL_SearchMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SearchMethod.Size = New System.Drawing.Size(50, 17)
        Me.LBL_SearchMethod.TabIndex = 0
        Me.LBL_SearchMethod.Text = "Search:"
        '
        'FRM_GoalWeighting
        '
        Me.FRM_GoalWeighting.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GoalWeighting.Controls.Add(Me.CHK_UseWeightFactorsOnGoals)
        Me.FRM_GoalWeighting.Controls.Add(Me.OPT_GoalWeighting_Normalize)
        Me.FRM_GoalWeighting.Controls.Add(Me.OPT_GoalWeighting_DoNotNormalize)
        Me.FRM_GoalWeighting.Controls.Add(Me.LBL_GoalWeighting)
        Me.FRM_GoalWeighting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GoalWeighting.Location = New System.Drawing.Point(306, 218)
        Me.FRM_GoalWeighting.Name = "FRM_GoalWeighting"
        Me.FRM_GoalWeighting.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GoalWeighting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GoalWeighting.Size = New System.Drawing.Size(278, 100)
        Me.FRM_GoalWeighting.TabIndex = 6
        Me.FRM_GoalWeighting.TabStop = False
        Me.FRM_GoalWeighting.Text = "Weighting Factors on Goals"
        '
        'CHK_UseWeightFactorsOnGoals
        '
        Me.CHK_UseWeightFactorsOnGoals.AutoSize = True
        Me.CHK_UseWeightFactorsOnGoals.Location = New System.Drawing.Point(11, 63)
        Me.CHK_UseWeightFactorsOnGoals.Name = "CHK_UseWeightFactorsOnGoals"
        Me.CHK_UseWeightFactorsOnGoals.Size = New System.Drawing.Size(220, 17)
        Me.CHK_UseWeightFactorsOnGoals.TabIndex = 2
        Me.CHK_UseWeightFactorsOnGoals.Text = "User Specify Weighting Factors on Goals"
        Me.CHK_UseWeightFactorsOnGoals.UseVisualStyleBackColor = True
        '
        'OPT_GoalWeighting_Normalize
        '
        Me.OPT_GoalWeighting_Normalize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GoalWeighting_Normalize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GoalWeighting_Normalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GoalWeighting_Normalize.Location = New System.Drawing.Point(11, 19)
        Me.OPT_GoalWeighting_Normalize.Name = "OPT_GoalWeighting_Normalize"
        Me.OPT_GoalWeighting_Normalize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GoalWeighting_Normalize.Size = New System.Drawing.Size(252, 19)
        Me.OPT_GoalWeighting_Normalize.TabIndex = 0
        Me.OPT_GoalWeighting_Normalize.TabStop = True
        Me.OPT_GoalWeighting_Normalize.Tag = "0"
        Me.OPT_GoalWeighting_Normalize.Text = "Normalize All Goals"
        Me.OPT_GoalWeighting_Normalize.UseVisualStyleBackColor = False
        '
        'OPT_GoalWeighting_DoNotNormalize
        '
        Me.OPT_GoalWeighting_DoNotNormalize.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GoalWeighting_DoNotNormalize.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GoalWeighting_DoNotNormalize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GoalWeighting_DoNotNormalize.Location = New System.Drawing.Point(11, 38)
        Me.OPT_GoalWeighting_DoNotNormalize.Name = "OPT_GoalWeighting_DoNotNormalize"
        Me.OPT_GoalWeighting_DoNotNormalize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GoalWeighting_DoNotNormalize.Size = New System.Drawing.Size(252, 19)
        Me.OPT_GoalWeighting_DoNotNormalize.TabIndex = 1
        Me.OPT_GoalWeighting_DoNotNormalize.TabStop = True
        Me.OPT_GoalWeighting_DoNotNormalize.Tag = "1"
        Me.OPT_GoalWeighting_DoNotNormalize.Text = "Do Not Normalize Goals"
        Me.OPT_GoalWeighting_DoNotNormalize.UseVisualStyleBackColor = False
        '
        'LBL_GoalWeighting
        '
        Me.LBL_GoalWeighting.BackColor = System.Drawing.Color.Transparent
        Me.LBL_GoalWeighting.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalWeighting.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_GoalWeighting.Location = New System.Drawing.Point(28, 81)
        Me.LBL_GoalWeighting.Name = "LBL_GoalWeighting"
        Me.LBL_GoalWeighting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GoalWeighting.Size = New System.Drawing.Size(225, 16)
        Me.LBL_GoalWeighting.TabIndex = 3
        Me.LBL_GoalWeighting.Text = "Specify weighting factors on Goals tab"
        Me.LBL_GoalWeighting.Visible = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.AutoSize = True
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(130, 371)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_UserDefault.TabIndex = 9
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.AutoSize = True
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(239, 371)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(101, 23)
        Me.BTN_SetAsDefault.TabIndex = 10
        Me.BTN_SetAsDefault.Text = "&Set as Default"
        Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
        '
        'FRM_Scaling
        '
        Me.FRM_Scaling.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Scaling.Controls.Add(Me.TXT_DVScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.TXT_ObjScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.LBL_DVScaledValue)
        Me.FRM_Scaling.Controls.Add(Me.LBL_ObjScaledValue)
        Me.FRM_Scaling.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Scaling.Location = New System.Drawing.Point(19, 193)
        Me.FRM_Scaling.Name = "FRM_Scaling"
        Me.FRM_Scaling.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Scaling.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Scaling.Size = New System.Drawing.Size(275, 71)
        Me.FRM_Scaling.TabIndex = 2
        Me.FRM_Scaling.TabStop = False
        Me.FRM_Scaling.Text = "Scaling Parameters"
        '
        'TXT_DVScaledValue
        '
        Me.TXT_DVScaledValue.AcceptsReturn = True
        Me.TXT_DVScaledValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DVScaledValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DVScaledValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DVScaledValue.Location = New System.Drawing.Point(211, 42)
        Me.TXT_DVScaledValue.MaxLength = 0
        Me.TXT_DVScaledValue.Name = "TXT_DVScaledValue"
        Me.TXT_DVScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DVScaledValue.Size = New System.Drawing.Size(52, 21)
        Me.TXT_DVScaledValue.TabIndex = 3
        '
        'TXT_ObjScaledValue
        '
        Me.TXT_ObjScaledValue.AcceptsReturn = True
        Me.TXT_ObjScaledValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ObjScaledValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ObjScaledValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ObjScaledValue.Location = New System.Drawing.Point(211, 19)
        Me.TXT_ObjScaledValue.MaxLength = 0
        Me.TXT_ObjScaledValue.Name = "TXT_ObjScaledValue"
        Me.TXT_ObjScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ObjScaledValue.Size = New System.Drawing.Size(52, 21)
        Me.TXT_ObjScaledValue.TabIndex = 1
        '
        'LBL_DVScaledValue
        '
        Me.LBL_DVScaledValue.BackColor = System.Drawing.Color.Transparent
        Me.LBL_DVScaledValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DVScaledValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DVScaledValue.Location = New System.Drawing.Point(14, 45)
        Me.LBL_DVScaledValue.Name = "LBL_DVScaledValue"
        Me.LBL_DVScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DVScaledValue.Size = New System.Drawing.Size(202, 19)
        Me.LBL_DVScaledValue.TabIndex = 2
        Me.LBL_DVScaledValue.Text = "De&sired Design Variable Scaled Value:"
        '
        'LBL_ObjScaledValue
        '
        Me.LBL_ObjScaledValue.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ObjScaledValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ObjScaledValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ObjScaledValue.Location = New System.Drawing.Point(14, 23)
        Me.LBL_ObjScaledValue.Name = "LBL_ObjScaledValue"
        Me.LBL_ObjScaledValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ObjScaledValue.Size = New System.Drawing.Size(177, 19)
        Me.LBL_ObjScaledValue.TabIndex = 0
        Me.LBL_ObjScaledValue.Text = "Desi&red Objective Scaled Value:"
        '
        'BTN_Defaults
        '
        Me.BTN_Defaults.AutoSize = True
        Me.BTN_Defaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Defaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Defaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Defaults.Location = New System.Drawing.Point(19, 371)
        Me.BTN_Defaults.Name = "BTN_Defaults"
        Me.BTN_Defaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Defaults.Size = New System.Drawing.Size(101, 23)
        Me.BTN_Defaults.TabIndex = 8
        Me.BTN_Defaults.Text = "Load &Defaults"
        Me.BTN_Defaults.UseVisualStyleBackColor = False
        '
        'FRM_Print
        '
        Me.FRM_Print.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Print.Controls.Add(Me.CMB_IPRINT)
        Me.FRM_Print.Controls.Add(Me.CMB_DebugSeparator)
        Me.FRM_Print.Controls.Add(Me.CHK_IPRINT)
        Me.FRM_Print.Controls.Add(Me.CHK_TextDebug)
        Me.FRM_Print.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Print.Location = New System.Drawing.Point(307, 144)
        Me.FRM_Print.Name = "FRM_Print"
        Me.FRM_Print.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Print.Size = New System.Drawing.Size(275, 69)
        Me.FRM_Print.TabIndex = 5
        Me.FRM_Print.TabStop = False
        Me.FRM_Print.Text = "Debug Reports"
        '
        'CMB_IPRINT
        '
        Me.CMB_IPRINT.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IPRINT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IPRINT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IPRINT.Enabled = False
        Me.CMB_IPRINT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IPRINT.Location = New System.Drawing.Point(190, 18)
        Me.CMB_IPRINT.Name = "CMB_IPRINT"
        Me.CMB_IPRINT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IPRINT.Size = New System.Drawing.Size(74, 21)
        Me.CMB_IPRINT.TabIndex = 1
        '
        'CMB_DebugSeparator
        '
        Me.CMB_DebugSeparator.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DebugSeparator.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DebugSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DebugSeparator.Enabled = False
        Me.CMB_DebugSeparator.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DebugSeparator.Location = New System.Drawing.Point(151, 41)
        Me.CMB_DebugSeparator.Name = "CMB_DebugSeparator"
        Me.CMB_DebugSeparator.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DebugSeparator.Size = New System.Drawing.Size(113, 21)
        Me.CMB_DebugSeparator.TabIndex = 3
        '
        'CHK_IPRINT
        '
        Me.CHK_IPRINT.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_IPRINT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_IPRINT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_IPRINT.Location = New System.Drawing.Point(12, 19)
        Me.CHK_IPRINT.Name = "CHK_IPRINT"
        Me.CHK_IPRINT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_IPRINT.Size = New System.Drawing.Size(148, 18)
        Me.CHK_IPRINT.TabIndex = 0
        Me.CHK_IPRINT.Text = "Print Optimi&zer Debug File"
        Me.CHK_IPRINT.UseVisualStyleBackColor = False
        '
        'CHK_TextDebug
        '
        Me.CHK_TextDebug.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_TextDebug.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_TextDebug.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_TextDebug.Location = New System.Drawing.Point(12, 42)
        Me.CHK_TextDebug.Name = "CHK_TextDebug"
        Me.CHK_TextDebug.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_TextDebug.Size = New System.Drawing.Size(133, 18)
        Me.CHK_TextDebug.TabIndex = 2
        Me.CHK_TextDebug.Text = "Print Te&xt Debug File"
        Me.CHK_TextDebug.UseVisualStyleBackColor = False
        '
        'FRM_Iterations
        '
        Me.FRM_Iterations.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Iterations.Controls.Add(Me.TXT_MaxSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_ConsecutiveSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_MaxIterations)
        Me.FRM_Iterations.Controls.Add(Me.TXT_ConsecutiveIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_MaxSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_ConsecutiveSubIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_MaxIterations)
        Me.FRM_Iterations.Controls.Add(Me.LBL_ConsecutiveIterations)
        Me.FRM_Iterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Iterations.Location = New System.Drawing.Point(307, 18)
        Me.FRM_Iterations.Name = "FRM_Iterations"
        Me.FRM_Iterations.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Iterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Iterations.Size = New System.Drawing.Size(275, 121)
        Me.FRM_Iterations.TabIndex = 4
        Me.FRM_Iterations.TabStop = False
        Me.FRM_Iterations.Text = "Optimizer Iterations"
        '
        'TXT_MaxSubIterations
        '
        Me.TXT_MaxSubIterations.AcceptsReturn = True
        Me.TXT_MaxSubIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxSubIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxSubIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxSubIterations.Location = New System.Drawing.Point(211, 62)
        Me.TXT_MaxSubIterations.MaxLength = 0
        Me.TXT_MaxSubIterations.Name = "TXT_MaxSubIterations"
        Me.TXT_MaxSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxSubIterations.Size = New System.Drawing.Size(52, 21)
        Me.TXT_MaxSubIterations.TabIndex = 5
        '
        'TXT_ConsecutiveSubIterations
        '
        Me.TXT_ConsecutiveSubIterations.AcceptsReturn = True
        Me.TXT_ConsecutiveSubIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConsecutiveSubIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConsecutiveSubIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConsecutiveSubIterations.Location = New System.Drawing.Point(211, 84)
        Me.TXT_ConsecutiveSubIterations.MaxLength = 0
        Me.TXT_ConsecutiveSubIterations.Name = "TXT_ConsecutiveSubIterations"
        Me.TXT_ConsecutiveSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConsecutiveSubIterations.Size = New System.Drawing.Size(52, 21)
        Me.TXT_ConsecutiveSubIterations.TabIndex = 7
        '
        'TXT_MaxIterations
        '
        Me.TXT_MaxIterations.AcceptsReturn = True
        Me.TXT_MaxIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxIterations.Location = New System.Drawing.Point(211, 19)
        Me.TXT_MaxIterations.MaxLength = 0
        Me.TXT_MaxIterations.Name = "TXT_MaxIterations"
        Me.TXT_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxIterations.Size = New System.Drawing.Size(52, 21)
        Me.TXT_MaxIterations.TabIndex = 1
        '
        'TXT_ConsecutiveIterations
        '
        Me.TXT_ConsecutiveIterations.AcceptsReturn = True
        Me.TXT_ConsecutiveIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ConsecutiveIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ConsecutiveIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ConsecutiveIterations.Location = New System.Drawing.Point(211, 41)
        Me.TXT_ConsecutiveIterations.MaxLength = 0
        Me.TXT_ConsecutiveIterations.Name = "TXT_ConsecutiveIterations"
        Me.TXT_ConsecutiveIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ConsecutiveIterations.Size = New System.Drawing.Size(52, 21)
        Me.TXT_ConsecutiveIterations.TabIndex = 3
        '
        'LBL_MaxSubIterations
        '
        Me.LBL_MaxSubIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxSubIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxSubIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxSubIterations.Location = New System.Drawing.Point(14, 66)
        Me.LBL_MaxSubIterations.Name = "LBL_MaxSubIterations"
        Me.LBL_MaxSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxSubIterations.Size = New System.Drawing.Size(177, 19)
        Me.LBL_MaxSubIterations.TabIndex = 4
        Me.LBL_MaxSubIterations.Text = "Maxim&um Sub-Problem Iterations:"
        '
        'LBL_ConsecutiveSubIterations
        '
        Me.LBL_ConsecutiveSubIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConsecutiveSubIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConsecutiveSubIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConsecutiveSubIterations.Location = New System.Drawing.Point(14, 87)
        Me.LBL_ConsecutiveSubIterations.Name = "LBL_ConsecutiveSubIterations"
        Me.LBL_ConsecutiveSubIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConsecutiveSubIterations.Size = New System.Drawing.Size(195, 29)
        Me.LBL_ConsecutiveSubIterations.TabIndex = 6
        Me.LBL_ConsecutiveSubIterations.Text = "Consecutive Sub-&Problem Iterations for Convergence:"
        '
        'LBL_MaxIterations
        '
        Me.LBL_MaxIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxIterations.Location = New System.Drawing.Point(14, 23)
        Me.LBL_MaxIterations.Name = "LBL_MaxIterations"
        Me.LBL_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxIterations.Size = New System.Drawing.Size(177, 19)
        Me.LBL_MaxIterations.TabIndex = 0
        Me.LBL_MaxIterations.Text = "&Maximum Iterations:"
        '
        'LBL_ConsecutiveIterations
        '
        Me.LBL_ConsecutiveIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConsecutiveIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConsecutiveIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConsecutiveIterations.Location = New System.Drawing.Point(14, 45)
        Me.LBL_ConsecutiveIterations.Name = "LBL_ConsecutiveIterations"
        Me.LBL_ConsecutiveIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConsecutiveIterations.Size = New System.Drawing.Size(198, 19)
        Me.LBL_ConsecutiveIterations.TabIndex = 2
        Me.LBL_ConsecutiveIterations.Text = "&Consecutive Iterations for Convergence:"
        '
        'FRM_HardConvergence
        '
        Me.FRM_HardConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_HardConvergence.Controls.Add(Me.TXT_AbsoluteObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.TXT_RelativeObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.LBL_AbsoluteObjConvergence)
        Me.FRM_HardConvergence.Controls.Add(Me.LBL_RelativeObjConvergence)
        Me.FRM_HardConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_HardConvergence.Location = New System.Drawing.Point(19, 119)
        Me.FRM_HardConvergence.Name = "FRM_HardConvergence"
        Me.FRM_HardConvergence.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_HardConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_HardConvergence.Size = New System.Drawing.Size(275, 69)
        Me.FRM_HardConvergence.TabIndex = 1
        Me.FRM_HardConvergence.TabStop = False
        Me.FRM_HardConvergence.Text = "Hard Convergence"
        '
        'TXT_AbsoluteObjConvergence
        '
        Me.TXT_AbsoluteObjConvergence.AcceptsReturn = True
        Me.TXT_AbsoluteObjConvergence.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AbsoluteObjConvergence.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AbsoluteObjConvergence.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AbsoluteObjConvergence.Location = New System.Drawing.Point(211, 42)
        Me.TXT_AbsoluteObjConvergence.MaxLength = 0
        Me.TXT_AbsoluteObjConvergence.Name = "TXT_AbsoluteObjConvergence"
        Me.TXT_AbsoluteObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AbsoluteObjConvergence.Size = New System.Drawing.Size(52, 21)
        Me.TXT_AbsoluteObjConvergence.TabIndex = 3
        '
        'TXT_RelativeObjConvergence
        '
        Me.TXT_RelativeObjConvergence.AcceptsReturn = True
        Me.TXT_RelativeObjConvergence.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RelativeObjConvergence.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RelativeObjConvergence.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RelativeObjConvergence.Location = New System.Drawing.Point(211, 19)
        Me.TXT_RelativeObjConvergence.MaxLength = 0
        Me.TXT_RelativeObjConvergence.Name = "TXT_RelativeObjConvergence"
        Me.TXT_RelativeObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RelativeObjConvergence.Size = New System.Drawing.Size(52, 21)
        Me.TXT_RelativeObjConvergence.TabIndex = 1
        '
        'LBL_AbsoluteObjConvergence
        '
        Me.LBL_AbsoluteObjConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AbsoluteObjConvergence.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AbsoluteObjConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AbsoluteObjConvergence.Location = New System.Drawing.Point(14, 45)
        Me.LBL_AbsoluteObjConvergence.Name = "LBL_AbsoluteObjConvergence"
        Me.LBL_AbsoluteObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AbsoluteObjConvergence.Size = New System.Drawing.Size(177, 19)
        Me.LBL_AbsoluteObjConvergence.TabIndex = 2
        Me.LBL_AbsoluteObjConvergence.Text = "Absolute Objective Conver&gence:"
        '
        'LBL_RelativeObjConvergence
        '
        Me.LBL_RelativeObjConvergence.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RelativeObjConvergence.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RelativeObjConvergence.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RelativeObjConvergence.Location = New System.Drawing.Point(14, 23)
        Me.LBL_RelativeObjConvergence.Name = "LBL_RelativeObjConvergence"
        Me.LBL_RelativeObjConvergence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RelativeObjConvergence.Size = New System.Drawing.Size(177, 19)
        Me.LBL_RelativeObjConvergence.TabIndex = 0
        Me.LBL_RelativeObjConvergence.Text = "Relative Ob&jective Convergence:"
        '
        'FRM_Gradient
        '
        Me.FRM_Gradient.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Gradient.Controls.Add(Me.CMB_GradientMethod)
        Me.FRM_Gradient.Controls.Add(Me.TXT_AbsoluteFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.TXT_RelativeFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.LBL_GradientMethod)
        Me.FRM_Gradient.Controls.Add(Me.LBL_AbsoluteFiniteDifference)
        Me.FRM_Gradient.Controls.Add(Me.LBL_RelativeFiniteDifference)
        Me.FRM_Gradient.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Gradient.Location = New System.Drawing.Point(19, 18)
        Me.FRM_Gradient.Name = "FRM_Gradient"
        Me.FRM_Gradient.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Gradient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Gradient.Size = New System.Drawing.Size(275, 96)
        Me.FRM_Gradient.TabIndex = 0
        Me.FRM_Gradient.TabStop = False
        Me.FRM_Gradient.Text = "Gradient Calculation"
        '
        'CMB_GradientMethod
        '
        Me.CMB_GradientMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_GradientMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_GradientMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_GradientMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_GradientMethod.Location = New System.Drawing.Point(114, 19)
        Me.CMB_GradientMethod.Name = "CMB_GradientMethod"
        Me.CMB_GradientMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_GradientMethod.Size = New System.Drawing.Size(150, 21)
        Me.CMB_GradientMethod.Sorted = True
        Me.CMB_GradientMethod.TabIndex = 1
        '
        'TXT_AbsoluteFiniteDifference
        '
        Me.TXT_AbsoluteFiniteDifference.AcceptsReturn = True
        Me.TXT_AbsoluteFiniteDifference.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AbsoluteFiniteDifference.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AbsoluteFiniteDifference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AbsoluteFiniteDifference.Location = New System.Drawing.Point(211, 67)
        Me.TXT_AbsoluteFiniteDifference.MaxLength = 0
        Me.TXT_AbsoluteFiniteDifference.Name = "TXT_AbsoluteFiniteDifference"
        Me.TXT_AbsoluteFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AbsoluteFiniteDifference.Size = New System.Drawing.Size(52, 21)
        Me.TXT_AbsoluteFiniteDifference.TabIndex = 5
        '
        'TXT_RelativeFiniteDifference
        '
        Me.TXT_RelativeFiniteDifference.AcceptsReturn = True
        Me.TXT_RelativeFiniteDifference.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_RelativeFiniteDifference.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_RelativeFiniteDifference.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_RelativeFiniteDifference.Location = New System.Drawing.Point(211, 44)
        Me.TXT_RelativeFiniteDifference.MaxLength = 0
        Me.TXT_RelativeFiniteDifference.Name = "TXT_RelativeFiniteDifference"
        Me.TXT_RelativeFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_RelativeFiniteDifference.Size = New System.Drawing.Size(52, 21)
        Me.TXT_RelativeFiniteDifference.TabIndex = 3
        '
        'LBL_GradientMethod
        '
        Me.LBL_GradientMethod.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_GradientMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GradientMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_GradientMethod.Location = New System.Drawing.Point(14, 23)
        Me.LBL_GradientMethod.Name = "LBL_GradientMethod"
        Me.LBL_GradientMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_GradientMethod.Size = New System.Drawing.Size(101, 17)
        Me.LBL_GradientMethod.TabIndex = 0
        Me.LBL_GradientMethod.Text = "Me&thod:"
        '
        'LBL_AbsoluteFiniteDifference
        '
        Me.LBL_AbsoluteFiniteDifference.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AbsoluteFiniteDifference.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AbsoluteFiniteDifference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AbsoluteFiniteDifference.Location = New System.Drawing.Point(14, 71)
        Me.LBL_AbsoluteFiniteDifference.Name = "LBL_AbsoluteFiniteDifference"
        Me.LBL_AbsoluteFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AbsoluteFiniteDifference.Size = New System.Drawing.Size(186, 19)
        Me.LBL_AbsoluteFiniteDifference.TabIndex = 4
        Me.LBL_AbsoluteFiniteDifference.Text = "A&bsolute Finite Difference Step Size:"
        '
        'LBL_RelativeFiniteDifference
        '
        Me.LBL_RelativeFiniteDifference.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RelativeFiniteDifference.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RelativeFiniteDifference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RelativeFiniteDifference.Location = New System.Drawing.Point(14, 47)
        Me.LBL_RelativeFiniteDifference.Name = "LBL_RelativeFiniteDifference"
        Me.LBL_RelativeFiniteDifference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RelativeFiniteDifference.Size = New System.Drawing.Size(177, 19)
        Me.LBL_RelativeFiniteDifference.TabIndex = 2
        Me.LBL_RelativeFiniteDifference.Text = "Rela&tive Finite Difference Step Size:"
        '
        'LBL_NumericalInfo
        '
        Me.LBL_NumericalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumericalInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_NumericalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumericalInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_NumericalInfo.Location = New System.Drawing.Point(19, 401)
        Me.LBL_NumericalInfo.Name = "LBL_NumericalInfo"
        Me.LBL_NumericalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumericalInfo.Size = New System.Drawing.Size(565, 31)
        Me.LBL_NumericalInfo.TabIndex = 11
        Me.LBL_NumericalInfo.Text = resources.GetString("LBL_NumericalInfo.Text")
        '
        'LBL_Description
        '
        Me.LBL_Description.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Description.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Description.Location = New System.Drawing.Point(304, 321)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Description.Size = New System.Drawing.Size(445, 44)
        Me.LBL_Description.TabIndex = 7
        Me.LBL_Description.Text = "Description: "
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(625, 483)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 5
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'CMB_VariableEditor
        '
        Me.CMB_VariableEditor.FormattingEnabled = True
        Me.CMB_VariableEditor.Location = New System.Drawing.Point(172, 485)
        Me.CMB_VariableEditor.Name = "CMB_VariableEditor"
        Me.CMB_VariableEditor.Size = New System.Drawing.Size(137, 21)
        Me.CMB_VariableEditor.TabIndex = 2
        '
        'CMB_GoalEditor
        '
        Me.CMB_GoalEditor.FormattingEnabled = True
        Me.CMB_GoalEditor.Location = New System.Drawing.Point(324, 485)
        Me.CMB_GoalEditor.Name = "CMB_GoalEditor"
        Me.CMB_GoalEditor.Size = New System.Drawing.Size(137, 21)
        Me.CMB_GoalEditor.TabIndex = 3
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.ContextMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(9, 485)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.TabIndex = 132
        Me.BTN_SameAsParent.Text = "          Same As Parent "
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        '
        'GSCForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(944, 514)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.CMB_GoalEditor)
        Me.Controls.Add(Me.CMB_VariableEditor)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GSCForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Goal Seek and Control Manager"
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_Variables.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me._FRM_TabFolder_0.PerformLayout()
        CType(Me.GRD_Variables, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Goals.ResumeLayout(False)
        Me.TAB_Goals.PerformLayout()
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me._FRM_TabFolder_1.PerformLayout()
        CType(Me.GRD_Goals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_TransientTables.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me._FRM_TabFolder_2.PerformLayout()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.GRD_ScaleTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_NumericalControl.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me._FRM_TabFolder_3.PerformLayout()
        Me.FRM_SearchMethod.ResumeLayout(False)
        Me.FRM_SearchMethod.PerformLayout()
        Me.FRM_GoalWeighting.ResumeLayout(False)
        Me.FRM_GoalWeighting.PerformLayout()
        Me.FRM_Scaling.ResumeLayout(False)
        Me.FRM_Scaling.PerformLayout()
        Me.FRM_Print.ResumeLayout(False)
        Me.FRM_Iterations.ResumeLayout(False)
        Me.FRM_Iterations.PerformLayout()
        Me.FRM_HardConvergence.ResumeLayout(False)
        Me.FRM_HardConvergence.PerformLayout()
        Me.FRM_Gradient.ResumeLayout(False)
        Me.FRM_Gradient.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
