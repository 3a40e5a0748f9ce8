Partial Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_GSCGoalsUC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OPT_DisplayGoals_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayGoals_All = New System.Windows.Forms.RadioButton()
        Me.BTN_MoveGoal_Down = New System.Windows.Forms.Button()
        Me.BTN_MoveGoal_Up = New System.Windows.Forms.Button()
        Me.PIC_Undefined = New System.Windows.Forms.PictureBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_DuplicateGoal = New System.Windows.Forms.Button()
        Me.BTN_DeleteAllGoals = New System.Windows.Forms.Button()
        Me.BTN_SelectGridGoal_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectGridGoal_None = New System.Windows.Forms.Button()
        Me.BTN_SelectGridGoal_All = New System.Windows.Forms.Button()
        Me.BTN_NewGoal = New System.Windows.Forms.Button()
        Me.BTN_DeleteGoal = New System.Windows.Forms.Button()
        Me.GRD_Goals = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_GoalInfo = New System.Windows.Forms.Label()
        Me.LBL_Goals = New System.Windows.Forms.Label()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mVariables = New System.Windows.Forms.ToolStripMenuItem()
        Me.mGoals = New System.Windows.Forms.ToolStripMenuItem()
        Me.mNumericalControl = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAllParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.CMB_GoalEditor = New System.Windows.Forms.ComboBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PNL_NoPipesJcts = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LBL_Errors = New System.Windows.Forms.Label()
        Me.PNL_Errors = New System.Windows.Forms.Panel()
        Me.BTN_SameAsParent = New AFTButtonSplit()
        Me.TAB_Variables = New RENVEVIATabPage()
        Me.TAB_Goals = New RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.TAB_TransientTables = New RENVEVIATabPage()
        Me.TAB_NumericalControl = New RENVEVIATabPage()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_Goals, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mEditGrid.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_NoPipesJcts.SuspendLayout()
        Me.PNL_Errors.SuspendLayout()
        Me.TAB_Goals.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_DisplayGoals_Selected
        '
        Me.OPT_DisplayGoals_Selected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayGoals_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayGoals_Selected.AutoSize = True
        Me.OPT_DisplayGoals_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayGoals_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayGoals_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayGoals_Selected.Image = CType(resources.GetObject("OPT_DisplayGoals_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayGoals_Selected.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayGoals_Selected.Location = New System.Drawing.Point(169, 419)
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
        Me.OPT_DisplayGoals_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayGoals_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayGoals_All.AutoSize = True
        Me.OPT_DisplayGoals_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayGoals_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayGoals_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayGoals_All.Image = CType(resources.GetObject("OPT_DisplayGoals_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayGoals_All.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayGoals_All.Location = New System.Drawing.Point(147, 419)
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
        Me.BTN_MoveGoal_Down.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_MoveGoal_Down.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveGoal_Down.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveGoal_Down.Enabled = False
        Me.BTN_MoveGoal_Down.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveGoal_Down.Image = CType(resources.GetObject("BTN_MoveGoal_Down.Image"), System.Drawing.Image)
        Me.BTN_MoveGoal_Down.Location = New System.Drawing.Point(220, 418)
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
        Me.BTN_MoveGoal_Up.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_MoveGoal_Up.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MoveGoal_Up.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MoveGoal_Up.Enabled = False
        Me.BTN_MoveGoal_Up.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MoveGoal_Up.Image = CType(resources.GetObject("BTN_MoveGoal_Up.Image"), System.Drawing.Image)
        Me.BTN_MoveGoal_Up.Location = New System.Drawing.Point(197, 418)
        Me.BTN_MoveGoal_Up.Name = "BTN_MoveGoal_Up"
        Me.BTN_MoveGoal_Up.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MoveGoal_Up.Size = New System.Drawing.Size(24, 22)
        Me.BTN_MoveGoal_Up.TabIndex = 10
        Me.BTN_MoveGoal_Up.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_MoveGoal_Up, "Move Scenario Up the Tree")
        Me.BTN_MoveGoal_Up.UseVisualStyleBackColor = False
        '
        'PIC_Undefined
        '
        Me.PIC_Undefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_Undefined.Location = New System.Drawing.Point(1, 4)
        Me.PIC_Undefined.Name = "PIC_Undefined"
        Me.PIC_Undefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_Undefined.TabIndex = 138
        Me.PIC_Undefined.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_Undefined, "Sectioning must be defined in order to calculate Step Size and complete Simulatio" & _
        "n Duration")
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(660, 475)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(96, 27)
        Me.BTN_Help.TabIndex = 7
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'BTN_DuplicateGoal
        '
        Me.BTN_DuplicateGoal.AutoSize = True
        Me.BTN_DuplicateGoal.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DuplicateGoal.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DuplicateGoal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DuplicateGoal.Image = CType(resources.GetObject("BTN_DuplicateGoal.Image"), System.Drawing.Image)
        Me.BTN_DuplicateGoal.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DuplicateGoal.Location = New System.Drawing.Point(116, 13)
        Me.BTN_DuplicateGoal.Name = "BTN_DuplicateGoal"
        Me.BTN_DuplicateGoal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DuplicateGoal.Size = New System.Drawing.Size(111, 36)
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
        Me.BTN_DeleteAllGoals.Location = New System.Drawing.Point(338, 13)
        Me.BTN_DeleteAllGoals.Name = "BTN_DeleteAllGoals"
        Me.BTN_DeleteAllGoals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteAllGoals.Size = New System.Drawing.Size(119, 36)
        Me.BTN_DeleteAllGoals.TabIndex = 3
        Me.BTN_DeleteAllGoals.Text = "De&lete All Goals"
        Me.BTN_DeleteAllGoals.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DeleteAllGoals.UseVisualStyleBackColor = False
        '
        'BTN_SelectGridGoal_Invert
        '
        Me.BTN_SelectGridGoal_Invert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridGoal_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_Invert.Location = New System.Drawing.Point(97, 418)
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
        Me.BTN_SelectGridGoal_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridGoal_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_None.Location = New System.Drawing.Point(54, 418)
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
        Me.BTN_SelectGridGoal_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectGridGoal_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectGridGoal_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectGridGoal_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectGridGoal_All.Location = New System.Drawing.Point(11, 418)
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
        Me.BTN_NewGoal.Location = New System.Drawing.Point(11, 13)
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
        Me.BTN_DeleteGoal.Location = New System.Drawing.Point(233, 13)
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
        Me.GRD_Goals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GRD_Goals.AutoResize = True
        Me.GRD_Goals.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_Goals.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Goals.EditOptions = CType(106, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_Goals.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Goals.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_Goals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_Goals.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_Goals.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_Goals.Location = New System.Drawing.Point(11, 60)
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
        Me.LBL_GoalInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_GoalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_GoalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_GoalInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_GoalInfo.Location = New System.Drawing.Point(250, 417)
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
        Me.LBL_Goals.Location = New System.Drawing.Point(463, 31)
        Me.LBL_Goals.Name = "LBL_Goals"
        Me.LBL_Goals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Goals.Size = New System.Drawing.Size(186, 16)
        Me.LBL_Goals.TabIndex = 4
        Me.LBL_Goals.Text = "Desired goals in Output"
        Me.LBL_Goals.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'mEditGrid
        '
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mVariables, Me.mGoals, Me.mNumericalControl, Me.mAllParameters})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(177, 108)
        '
        'mVariables
        '
        Me.mVariables.Image = My.Resources.Resources.aft16_Paste
        Me.mVariables.Name = "mVariables"
        Me.mVariables.Size = New System.Drawing.Size(176, 26)
        Me.mVariables.Text = "Variables"
        '
        'mGoals
        '
        Me.mGoals.Image = My.Resources.Resources.aft16_Eraser_2
        Me.mGoals.Name = "mGoals"
        Me.mGoals.Size = New System.Drawing.Size(176, 26)
        Me.mGoals.Text = "Goals"
        '
        'mNumericalControl
        '
        Me.mNumericalControl.Name = "mNumericalControl"
        Me.mNumericalControl.Size = New System.Drawing.Size(176, 26)
        Me.mNumericalControl.Text = "Numerical Control"
        '
        'mAllParameters
        '
        Me.mAllParameters.Image = My.Resources.Resources.aft16_Copy
        Me.mAllParameters.Name = "mAllParameters"
        Me.mAllParameters.Size = New System.Drawing.Size(176, 26)
        Me.mAllParameters.Text = "All Parameters"
        '
        'CMB_GoalEditor
        '
        Me.CMB_GoalEditor.FormattingEnabled = True
        Me.CMB_GoalEditor.Location = New System.Drawing.Point(147, 448)
        Me.CMB_GoalEditor.Name = "CMB_GoalEditor"
        Me.CMB_GoalEditor.Size = New System.Drawing.Size(137, 21)
        Me.CMB_GoalEditor.TabIndex = 3
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(329, 452)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(100, 50)
        Me.PictureBox1.TabIndex = 133
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'PNL_NoPipesJcts
        '
        Me.PNL_NoPipesJcts.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_NoPipesJcts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_NoPipesJcts.Controls.Add(Me.Label1)
        Me.PNL_NoPipesJcts.Location = New System.Drawing.Point(454, 446)
        Me.PNL_NoPipesJcts.Name = "PNL_NoPipesJcts"
        Me.PNL_NoPipesJcts.Size = New System.Drawing.Size(200, 68)
        Me.PNL_NoPipesJcts.TabIndex = 134
        Me.PNL_NoPipesJcts.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(33, 29)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(189, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "At least 1 pipe AND at least 1 junction " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are required to create GSC" & _
    " Goals."
        '
        'LBL_Errors
        '
        Me.LBL_Errors.AutoSize = True
        Me.LBL_Errors.ForeColor = System.Drawing.Color.Red
        Me.LBL_Errors.Location = New System.Drawing.Point(24, 6)
        Me.LBL_Errors.Name = "LBL_Errors"
        Me.LBL_Errors.Size = New System.Drawing.Size(162, 13)
        Me.LBL_Errors.TabIndex = 139
        Me.LBL_Errors.Text = "Errors exist. Click here for details."
        '
        'PNL_Errors
        '
        Me.PNL_Errors.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNL_Errors.Controls.Add(Me.LBL_Errors)
        Me.PNL_Errors.Controls.Add(Me.PIC_Undefined)
        Me.PNL_Errors.Location = New System.Drawing.Point(11, 476)
        Me.PNL_Errors.Name = "PNL_Errors"
        Me.PNL_Errors.Size = New System.Drawing.Size(329, 26)
        Me.PNL_Errors.TabIndex = 140
        Me.PNL_Errors.Visible = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SameAsParent.ContextMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(660, 446)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.mEditGrid
        Me.BTN_SameAsParent.TabIndex = 132
        Me.BTN_SameAsParent.Text = "          Same As Parent "
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'TAB_Variables
        '
        Me.TAB_Variables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Variables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Variables.Name = "TAB_Variables"
        Me.TAB_Variables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Variables.TabVisible = True
        '
        'TAB_Goals
        '
        Me.TAB_Goals.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Goals.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Goals.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Goals.Name = "TAB_Goals"
        Me.TAB_Goals.Size = New System.Drawing.Size(923, 446)
        Me.TAB_Goals.TabVisible = True
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.AutoSize = True
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(921, 446)
        Me._FRM_TabFolder_1.TabIndex = 0
        '
        'TAB_TransientTables
        '
        Me.TAB_TransientTables.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TransientTables.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TransientTables.Name = "TAB_TransientTables"
        Me.TAB_TransientTables.PageVisible = False
        Me.TAB_TransientTables.Size = New System.Drawing.Size(923, 446)
        Me.TAB_TransientTables.TabVisible = False
        '
        'TAB_NumericalControl
        '
        Me.TAB_NumericalControl.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_NumericalControl.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_NumericalControl.Name = "TAB_NumericalControl"
        Me.TAB_NumericalControl.Size = New System.Drawing.Size(923, 446)
        Me.TAB_NumericalControl.TabVisible = True
        '
        'AS_GSCGoalsUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PNL_Errors)
        Me.Controls.Add(Me.PNL_NoPipesJcts)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BTN_MoveGoal_Down)
        Me.Controls.Add(Me.BTN_MoveGoal_Up)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.OPT_DisplayGoals_Selected)
        Me.Controls.Add(Me.CMB_GoalEditor)
        Me.Controls.Add(Me.OPT_DisplayGoals_All)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_DuplicateGoal)
        Me.Controls.Add(Me.BTN_DeleteAllGoals)
        Me.Controls.Add(Me.BTN_NewGoal)
        Me.Controls.Add(Me.BTN_SelectGridGoal_Invert)
        Me.Controls.Add(Me.LBL_Goals)
        Me.Controls.Add(Me.BTN_SelectGridGoal_None)
        Me.Controls.Add(Me.LBL_GoalInfo)
        Me.Controls.Add(Me.BTN_SelectGridGoal_All)
        Me.Controls.Add(Me.GRD_Goals)
        Me.Controls.Add(Me.BTN_DeleteGoal)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimumSize = New System.Drawing.Size(925, 500)
        Me.Name = "AS_GSCGoalsUC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(925, 517)
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_Goals, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mEditGrid.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_NoPipesJcts.ResumeLayout(False)
        Me.PNL_NoPipesJcts.PerformLayout()
        Me.PNL_Errors.ResumeLayout(False)
        Me.PNL_Errors.PerformLayout()
        Me.TAB_Goals.ResumeLayout(False)
        Me.TAB_Goals.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
