Partial Class ScenarioCompareSelect_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ScenarioCompareSelect_UC))
        Me.OPT_Sibling = New System.Windows.Forms.RadioButton
        Me.OPT_Exhaustive = New System.Windows.Forms.RadioButton
        Me.TVW_ScenList = New System.Windows.Forms.TreeView
        Me.IMGs_Tree = New System.Windows.Forms.ImageList(Me.components)
        Me.ACC_Selections = New DevExpress.XtraBars.Navigation.AccordionControl
        Me.AccordionContentContainer2 = New DevExpress.XtraBars.Navigation.AccordionContentContainer
        Me.LBL_JctInputCount = New System.Windows.Forms.Label
        Me.LBL_PipeInputCount = New System.Windows.Forms.Label
        Me.BTN_MDJctParams = New System.Windows.Forms.Button
        Me.BTN_MDPipeParams = New System.Windows.Forms.Button
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.OPT_CollapseMDPipes = New System.Windows.Forms.RadioButton
        Me.OPT_ExpandMDPipes = New System.Windows.Forms.RadioButton
        Me.OPT_CollapseSelectedMDPipes = New System.Windows.Forms.RadioButton
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.OPT_CollapseJctMD = New System.Windows.Forms.RadioButton
        Me.OPT_ExpandJctMD = New System.Windows.Forms.RadioButton
        Me.OPT_CollapseSelectedJctMD = New System.Windows.Forms.RadioButton
        Me.BTN_NoJctParams = New System.Windows.Forms.Button
        Me.BTN_AllJctParams = New System.Windows.Forms.Button
        Me.BTN_InvertJctParams = New System.Windows.Forms.Button
        Me.GRD_MDJcts = New RENVEVIAGrid
        Me.BTN_NoPipeParams = New System.Windows.Forms.Button
        Me.BTN_AllPipeParams = New System.Windows.Forms.Button
        Me.BTN_InvertPipeParams = New System.Windows.Forms.Button
        Me.GRD_MDPipes = New RENVEVIAGrid
        Me.AccordionContentContainer3 = New DevExpress.XtraBars.Navigation.AccordionContentContainer
        Me.LBL_JctCount = New System.Windows.Forms.Label
        Me.LBL_PipeCount = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.OPT_ShowJcts_CollapseAll = New System.Windows.Forms.RadioButton
        Me.OPT_ShowJcts_ExpandAll = New System.Windows.Forms.RadioButton
        Me.OPT_ShowJcts_ExpandSelected = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.OPT_ShowPipes_CollapseAll = New System.Windows.Forms.RadioButton
        Me.OPT_ShowPipes_ExpandAll = New System.Windows.Forms.RadioButton
        Me.OPT_ShowPipes_ExpandSelected = New System.Windows.Forms.RadioButton
        Me.BTN_SelectJcts_Workspace = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_Workspace = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button
        Me.GRD_ShowJcts = New RENVEVIAGrid
        Me.BTN_SelectSpecialJcts = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_Invert = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button
        Me.GRD_ShowPipes = New RENVEVIAGrid
        Me.BTN_SelectSpecialPipes = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_All = New System.Windows.Forms.Button
        Me.BTN_SelectPipes_None = New System.Windows.Forms.Button
        Me.AccordionContentContainer4 = New DevExpress.XtraBars.Navigation.AccordionContentContainer
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.OPT_CollapseAll_General = New System.Windows.Forms.RadioButton
        Me.OPT_ExpandAll_General = New System.Windows.Forms.RadioButton
        Me.OPT_ExpandSelected_General = New System.Windows.Forms.RadioButton
        Me.LBL_NumSelectedGeneral = New System.Windows.Forms.Label
        Me.BTN_SelectNone_General = New System.Windows.Forms.Button
        Me.BTN_SelectAll_General = New System.Windows.Forms.Button
        Me.BTN_SelectInvert_General = New System.Windows.Forms.Button
        Me.GRD_General = New RENVEVIAGrid
        Me.ACC_PipeJctProps = New DevExpress.XtraBars.Navigation.AccordionControlElement
        Me.ACC_GenProps = New DevExpress.XtraBars.Navigation.AccordionControlElement
        Me.ACC_PipesJctsToShow = New DevExpress.XtraBars.Navigation.AccordionControlElement
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.OPT_MeVParent = New System.Windows.Forms.RadioButton
        Me.OPT_Custom = New System.Windows.Forms.RadioButton
        Me.OPT_MyBranch = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LBL_ScenariosSelected = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.BTN_UncheckAllTree = New System.Windows.Forms.Button
        Me.BTN_CheckAllTree = New System.Windows.Forms.Button
        Me.BTN_InvertCheckTree = New System.Windows.Forms.Button
        Me.BTN_ExpandSelected = New System.Windows.Forms.Button
        Me.BTN_ContractAll = New System.Windows.Forms.Button
        Me.BTN_ExpandAll = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.CMB_JunctionTypes = New CodeBase.RENVEVIAComboBox
        Me.mSelectScenarios = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cSelectParent = New System.Windows.Forms.ToolStripMenuItem
        Me.cSelectAncestors = New System.Windows.Forms.ToolStripMenuItem
        Me.cSelectDescendants = New System.Windows.Forms.ToolStripMenuItem
        Me.cSelectChildren = New System.Windows.Forms.ToolStripMenuItem
        Me.cSelectBranch = New System.Windows.Forms.ToolStripMenuItem
        Me.cSelectSiblings = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.ACC_Selections, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ACC_Selections.SuspendLayout()
        Me.AccordionContentContainer2.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.GRD_MDJcts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_MDPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccordionContentContainer3.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GRD_ShowJcts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_ShowPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AccordionContentContainer4.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.GRD_General, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.mSelectScenarios.SuspendLayout()
        Me.SuspendLayout()
        '
        'OPT_Sibling
        '
        Me.OPT_Sibling.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Sibling.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_Sibling.ForeColor = System.Drawing.Color.Black
        Me.OPT_Sibling.Image = My.Resources.Resources.TreeSibling
        Me.OPT_Sibling.Location = New System.Drawing.Point(159, 19)
        Me.OPT_Sibling.Name = "OPT_Sibling"
        Me.OPT_Sibling.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Sibling.TabIndex = 1
        Me.OPT_Sibling.TabStop = True
        Me.ToolTip1.SetToolTip(Me.OPT_Sibling, "Compare current scenario against all of its siblings")
        Me.OPT_Sibling.UseVisualStyleBackColor = False
        '
        'OPT_Exhaustive
        '
        Me.OPT_Exhaustive.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Exhaustive.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_Exhaustive.ForeColor = System.Drawing.Color.Black
        Me.OPT_Exhaustive.Image = My.Resources.Resources.TreeExhaustive
        Me.OPT_Exhaustive.Location = New System.Drawing.Point(233, 19)
        Me.OPT_Exhaustive.Name = "OPT_Exhaustive"
        Me.OPT_Exhaustive.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Exhaustive.TabIndex = 2
        Me.OPT_Exhaustive.TabStop = True
        Me.ToolTip1.SetToolTip(Me.OPT_Exhaustive, "Compare all scenarios in the model")
        Me.OPT_Exhaustive.UseVisualStyleBackColor = False
        '
        'TVW_ScenList
        '
        Me.TVW_ScenList.CheckBoxes = True
        Me.TVW_ScenList.ImageIndex = 0
        Me.TVW_ScenList.ImageList = Me.IMGs_Tree
        Me.TVW_ScenList.Location = New System.Drawing.Point(10, 112)
        Me.TVW_ScenList.Name = "TVW_ScenList"
        Me.TVW_ScenList.SelectedImageIndex = 1
        Me.TVW_ScenList.Size = New System.Drawing.Size(362, 399)
        Me.TVW_ScenList.TabIndex = 3
        '
        'IMGs_Tree
        '
        Me.IMGs_Tree.ImageStream = CType(resources.GetObject("IMGs_Tree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.IMGs_Tree.TransparentColor = System.Drawing.Color.Transparent
        Me.IMGs_Tree.Images.SetKeyName(0, "aft16_GreenCheck_fwdw_06.png")
        Me.IMGs_Tree.Images.SetKeyName(1, "Small Dot Grey_fwdw_09.png")
        '
        'ACC_Selections
        '
        Me.ACC_Selections.Appearance.AccordionControl.BackColor = System.Drawing.SystemColors.Control
        Me.ACC_Selections.Appearance.AccordionControl.ForeColor = System.Drawing.Color.Black
        Me.ACC_Selections.Appearance.AccordionControl.Options.UseBackColor = True
        Me.ACC_Selections.Appearance.AccordionControl.Options.UseForeColor = True
        Me.ACC_Selections.Appearance.Group.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_Selections.Appearance.Group.Normal.Options.UseBorderColor = True
        Me.ACC_Selections.Appearance.Item.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_Selections.Appearance.Item.Normal.Options.UseBorderColor = True
        Me.ACC_Selections.Appearance.ItemWithContainer.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_Selections.Appearance.ItemWithContainer.Normal.Options.UseBorderColor = True
        Me.ACC_Selections.Controls.Add(Me.AccordionContentContainer2)
        Me.ACC_Selections.Controls.Add(Me.AccordionContentContainer3)
        Me.ACC_Selections.Controls.Add(Me.AccordionContentContainer4)
        Me.ACC_Selections.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_PipeJctProps, Me.ACC_GenProps, Me.ACC_PipesJctsToShow})
        Me.ACC_Selections.Location = New System.Drawing.Point(396, 2)
        Me.ACC_Selections.LookAndFeel.SkinMaskColor = System.Drawing.Color.Silver
        Me.ACC_Selections.LookAndFeel.SkinName = "VS2010"
        Me.ACC_Selections.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.ACC_Selections.LookAndFeel.UseDefaultLookAndFeel = False
        Me.ACC_Selections.Name = "ACC_Selections"
        Me.ACC_Selections.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Hidden
        Me.ACC_Selections.Size = New System.Drawing.Size(615, 555)
        Me.ACC_Selections.TabIndex = 8
        Me.ACC_Selections.Text = "AccordionControl1"
        '
        'AccordionContentContainer2
        '
        Me.AccordionContentContainer2.Controls.Add(Me.LBL_JctInputCount)
        Me.AccordionContentContainer2.Controls.Add(Me.LBL_PipeInputCount)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_MDJctParams)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_MDPipeParams)
        Me.AccordionContentContainer2.Controls.Add(Me.Panel6)
        Me.AccordionContentContainer2.Controls.Add(Me.Panel5)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_NoJctParams)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_AllJctParams)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_InvertJctParams)
        Me.AccordionContentContainer2.Controls.Add(Me.GRD_MDJcts)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_NoPipeParams)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_AllPipeParams)
        Me.AccordionContentContainer2.Controls.Add(Me.BTN_InvertPipeParams)
        Me.AccordionContentContainer2.Controls.Add(Me.GRD_MDPipes)
        Me.AccordionContentContainer2.Name = "AccordionContentContainer2"
        Me.AccordionContentContainer2.Size = New System.Drawing.Size(615, 442)
        Me.AccordionContentContainer2.TabIndex = 3
        '
        'LBL_JctInputCount
        '
        Me.LBL_JctInputCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_JctInputCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctInputCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctInputCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctInputCount.Location = New System.Drawing.Point(320, 421)
        Me.LBL_JctInputCount.Name = "LBL_JctInputCount"
        Me.LBL_JctInputCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctInputCount.Size = New System.Drawing.Size(241, 15)
        Me.LBL_JctInputCount.TabIndex = 34
        Me.LBL_JctInputCount.Text = "Selected:"
        '
        'LBL_PipeInputCount
        '
        Me.LBL_PipeInputCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_PipeInputCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeInputCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeInputCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeInputCount.Location = New System.Drawing.Point(12, 421)
        Me.LBL_PipeInputCount.Name = "LBL_PipeInputCount"
        Me.LBL_PipeInputCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeInputCount.Size = New System.Drawing.Size(241, 17)
        Me.LBL_PipeInputCount.TabIndex = 35
        Me.LBL_PipeInputCount.Text = "Selected:"
        '
        'BTN_MDJctParams
        '
        Me.BTN_MDJctParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MDJctParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MDJctParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MDJctParams.Location = New System.Drawing.Point(452, 394)
        Me.BTN_MDJctParams.Name = "BTN_MDJctParams"
        Me.BTN_MDJctParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MDJctParams.Size = New System.Drawing.Size(70, 21)
        Me.BTN_MDJctParams.TabIndex = 33
        Me.BTN_MDJctParams.Text = "Model Data"
        Me.BTN_MDJctParams.UseVisualStyleBackColor = False
        '
        'BTN_MDPipeParams
        '
        Me.BTN_MDPipeParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_MDPipeParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_MDPipeParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_MDPipeParams.Location = New System.Drawing.Point(144, 394)
        Me.BTN_MDPipeParams.Name = "BTN_MDPipeParams"
        Me.BTN_MDPipeParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_MDPipeParams.Size = New System.Drawing.Size(70, 21)
        Me.BTN_MDPipeParams.TabIndex = 32
        Me.BTN_MDPipeParams.Text = "Model Data"
        Me.BTN_MDPipeParams.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.OPT_CollapseMDPipes)
        Me.Panel6.Controls.Add(Me.OPT_ExpandMDPipes)
        Me.Panel6.Controls.Add(Me.OPT_CollapseSelectedMDPipes)
        Me.Panel6.Location = New System.Drawing.Point(224, 394)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(74, 22)
        Me.Panel6.TabIndex = 31
        '
        'OPT_CollapseMDPipes
        '
        Me.OPT_CollapseMDPipes.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseMDPipes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseMDPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseMDPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseMDPipes.Image = CType(resources.GetObject("OPT_CollapseMDPipes.Image"), System.Drawing.Image)
        Me.OPT_CollapseMDPipes.Location = New System.Drawing.Point(48, 0)
        Me.OPT_CollapseMDPipes.Name = "OPT_CollapseMDPipes"
        Me.OPT_CollapseMDPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseMDPipes.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapseMDPipes.TabIndex = 30
        Me.OPT_CollapseMDPipes.Tag = "2"
        Me.OPT_CollapseMDPipes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseMDPipes, "Collapse All Categories")
        Me.OPT_CollapseMDPipes.UseVisualStyleBackColor = False
        '
        'OPT_ExpandMDPipes
        '
        Me.OPT_ExpandMDPipes.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ExpandMDPipes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ExpandMDPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ExpandMDPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ExpandMDPipes.Image = CType(resources.GetObject("OPT_ExpandMDPipes.Image"), System.Drawing.Image)
        Me.OPT_ExpandMDPipes.Location = New System.Drawing.Point(0, 0)
        Me.OPT_ExpandMDPipes.Name = "OPT_ExpandMDPipes"
        Me.OPT_ExpandMDPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ExpandMDPipes.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ExpandMDPipes.TabIndex = 28
        Me.OPT_ExpandMDPipes.Tag = "0"
        Me.OPT_ExpandMDPipes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ExpandMDPipes, "Show All Parameters")
        Me.OPT_ExpandMDPipes.UseVisualStyleBackColor = False
        '
        'OPT_CollapseSelectedMDPipes
        '
        Me.OPT_CollapseSelectedMDPipes.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseSelectedMDPipes.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseSelectedMDPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseSelectedMDPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseSelectedMDPipes.Image = CType(resources.GetObject("OPT_CollapseSelectedMDPipes.Image"), System.Drawing.Image)
        Me.OPT_CollapseSelectedMDPipes.Location = New System.Drawing.Point(24, 0)
        Me.OPT_CollapseSelectedMDPipes.Name = "OPT_CollapseSelectedMDPipes"
        Me.OPT_CollapseSelectedMDPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseSelectedMDPipes.Size = New System.Drawing.Size(24, 22)
        Me.OPT_CollapseSelectedMDPipes.TabIndex = 29
        Me.OPT_CollapseSelectedMDPipes.Tag = "1"
        Me.OPT_CollapseSelectedMDPipes.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseSelectedMDPipes, "Show Parameters Selected by User")
        Me.OPT_CollapseSelectedMDPipes.UseVisualStyleBackColor = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.OPT_CollapseJctMD)
        Me.Panel5.Controls.Add(Me.OPT_ExpandJctMD)
        Me.Panel5.Controls.Add(Me.OPT_CollapseSelectedJctMD)
        Me.Panel5.Location = New System.Drawing.Point(529, 394)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(74, 22)
        Me.Panel5.TabIndex = 29
        '
        'OPT_CollapseJctMD
        '
        Me.OPT_CollapseJctMD.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseJctMD.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseJctMD.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseJctMD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseJctMD.Image = CType(resources.GetObject("OPT_CollapseJctMD.Image"), System.Drawing.Image)
        Me.OPT_CollapseJctMD.Location = New System.Drawing.Point(48, 0)
        Me.OPT_CollapseJctMD.Name = "OPT_CollapseJctMD"
        Me.OPT_CollapseJctMD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseJctMD.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapseJctMD.TabIndex = 30
        Me.OPT_CollapseJctMD.Tag = "2"
        Me.OPT_CollapseJctMD.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseJctMD, "Collapse All Categories")
        Me.OPT_CollapseJctMD.UseVisualStyleBackColor = False
        '
        'OPT_ExpandJctMD
        '
        Me.OPT_ExpandJctMD.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ExpandJctMD.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ExpandJctMD.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ExpandJctMD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ExpandJctMD.Image = CType(resources.GetObject("OPT_ExpandJctMD.Image"), System.Drawing.Image)
        Me.OPT_ExpandJctMD.Location = New System.Drawing.Point(0, 0)
        Me.OPT_ExpandJctMD.Name = "OPT_ExpandJctMD"
        Me.OPT_ExpandJctMD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ExpandJctMD.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ExpandJctMD.TabIndex = 28
        Me.OPT_ExpandJctMD.Tag = "0"
        Me.OPT_ExpandJctMD.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ExpandJctMD, "Show All Parameters")
        Me.OPT_ExpandJctMD.UseVisualStyleBackColor = False
        '
        'OPT_CollapseSelectedJctMD
        '
        Me.OPT_CollapseSelectedJctMD.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseSelectedJctMD.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseSelectedJctMD.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseSelectedJctMD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseSelectedJctMD.Image = CType(resources.GetObject("OPT_CollapseSelectedJctMD.Image"), System.Drawing.Image)
        Me.OPT_CollapseSelectedJctMD.Location = New System.Drawing.Point(24, 0)
        Me.OPT_CollapseSelectedJctMD.Name = "OPT_CollapseSelectedJctMD"
        Me.OPT_CollapseSelectedJctMD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseSelectedJctMD.Size = New System.Drawing.Size(24, 22)
        Me.OPT_CollapseSelectedJctMD.TabIndex = 29
        Me.OPT_CollapseSelectedJctMD.Tag = "1"
        Me.OPT_CollapseSelectedJctMD.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseSelectedJctMD, "Show Parameters Selected by User")
        Me.OPT_CollapseSelectedJctMD.UseVisualStyleBackColor = False
        '
        'BTN_NoJctParams
        '
        Me.BTN_NoJctParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_NoJctParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NoJctParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NoJctParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NoJctParams.Location = New System.Drawing.Point(365, 394)
        Me.BTN_NoJctParams.Name = "BTN_NoJctParams"
        Me.BTN_NoJctParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NoJctParams.Size = New System.Drawing.Size(42, 21)
        Me.BTN_NoJctParams.TabIndex = 25
        Me.BTN_NoJctParams.Text = "&None"
        Me.BTN_NoJctParams.UseVisualStyleBackColor = False
        '
        'BTN_AllJctParams
        '
        Me.BTN_AllJctParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_AllJctParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AllJctParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AllJctParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AllJctParams.Location = New System.Drawing.Point(323, 394)
        Me.BTN_AllJctParams.Name = "BTN_AllJctParams"
        Me.BTN_AllJctParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AllJctParams.Size = New System.Drawing.Size(42, 21)
        Me.BTN_AllJctParams.TabIndex = 24
        Me.BTN_AllJctParams.Text = "&All"
        Me.BTN_AllJctParams.UseVisualStyleBackColor = False
        '
        'BTN_InvertJctParams
        '
        Me.BTN_InvertJctParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_InvertJctParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_InvertJctParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_InvertJctParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_InvertJctParams.Location = New System.Drawing.Point(407, 394)
        Me.BTN_InvertJctParams.Name = "BTN_InvertJctParams"
        Me.BTN_InvertJctParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_InvertJctParams.Size = New System.Drawing.Size(44, 21)
        Me.BTN_InvertJctParams.TabIndex = 26
        Me.BTN_InvertJctParams.Text = "Invert"
        Me.BTN_InvertJctParams.UseVisualStyleBackColor = False
        '
        'GRD_MDJcts
        '
        Me.GRD_MDJcts.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_MDJcts.ExtendLastCol = True
        Me.GRD_MDJcts.FixedRows = 0
        Me.GRD_MDJcts.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_MDJcts.GridCollapsed = True
        Me.GRD_MDJcts.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_MDJcts.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_MDJcts.Location = New System.Drawing.Point(318, 2)
        Me.GRD_MDJcts.MouseDownCol = 0
        Me.GRD_MDJcts.MouseDownRow = 0
        Me.GRD_MDJcts.Name = "GRD_MDJcts"
        Me.GRD_MDJcts.NodeClosedPicture = Nothing
        Me.GRD_MDJcts.NodeOpenPicture = Nothing
        Me.GRD_MDJcts.OutlineCol = -1
        Me.GRD_MDJcts.Rows = 0
        Me.GRD_MDJcts.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_MDJcts.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_MDJcts.Size = New System.Drawing.Size(285, 390)
        Me.GRD_MDJcts.StyleInfo = resources.GetString("GRD_MDJcts.StyleInfo")
        Me.GRD_MDJcts.TabIndex = 20
        Me.GRD_MDJcts.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_NoPipeParams
        '
        Me.BTN_NoPipeParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_NoPipeParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_NoPipeParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NoPipeParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NoPipeParams.Location = New System.Drawing.Point(57, 394)
        Me.BTN_NoPipeParams.Name = "BTN_NoPipeParams"
        Me.BTN_NoPipeParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NoPipeParams.Size = New System.Drawing.Size(42, 21)
        Me.BTN_NoPipeParams.TabIndex = 18
        Me.BTN_NoPipeParams.Text = "&None"
        Me.BTN_NoPipeParams.UseVisualStyleBackColor = False
        '
        'BTN_AllPipeParams
        '
        Me.BTN_AllPipeParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_AllPipeParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AllPipeParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AllPipeParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AllPipeParams.Location = New System.Drawing.Point(15, 394)
        Me.BTN_AllPipeParams.Name = "BTN_AllPipeParams"
        Me.BTN_AllPipeParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AllPipeParams.Size = New System.Drawing.Size(42, 21)
        Me.BTN_AllPipeParams.TabIndex = 17
        Me.BTN_AllPipeParams.Text = "&All"
        Me.BTN_AllPipeParams.UseVisualStyleBackColor = False
        '
        'BTN_InvertPipeParams
        '
        Me.BTN_InvertPipeParams.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_InvertPipeParams.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_InvertPipeParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_InvertPipeParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_InvertPipeParams.Location = New System.Drawing.Point(99, 394)
        Me.BTN_InvertPipeParams.Name = "BTN_InvertPipeParams"
        Me.BTN_InvertPipeParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_InvertPipeParams.Size = New System.Drawing.Size(44, 21)
        Me.BTN_InvertPipeParams.TabIndex = 19
        Me.BTN_InvertPipeParams.Text = "Invert"
        Me.BTN_InvertPipeParams.UseVisualStyleBackColor = False
        '
        'GRD_MDPipes
        '
        Me.GRD_MDPipes.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_MDPipes.ExtendLastCol = True
        Me.GRD_MDPipes.FixedRows = 0
        Me.GRD_MDPipes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_MDPipes.GridCollapsed = True
        Me.GRD_MDPipes.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_MDPipes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_MDPipes.Location = New System.Drawing.Point(13, 3)
        Me.GRD_MDPipes.MouseDownCol = 0
        Me.GRD_MDPipes.MouseDownRow = 0
        Me.GRD_MDPipes.Name = "GRD_MDPipes"
        Me.GRD_MDPipes.NodeClosedPicture = Nothing
        Me.GRD_MDPipes.NodeOpenPicture = Nothing
        Me.GRD_MDPipes.OutlineCol = -1
        Me.GRD_MDPipes.Rows = 0
        Me.GRD_MDPipes.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_MDPipes.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_MDPipes.Size = New System.Drawing.Size(285, 389)
        Me.GRD_MDPipes.StyleInfo = resources.GetString("GRD_MDPipes.StyleInfo")
        Me.GRD_MDPipes.TabIndex = 0
        Me.GRD_MDPipes.TreeColor = System.Drawing.Color.DarkGray
        '
        'AccordionContentContainer3
        '
        Me.AccordionContentContainer3.Controls.Add(Me.LBL_JctCount)
        Me.AccordionContentContainer3.Controls.Add(Me.LBL_PipeCount)
        Me.AccordionContentContainer3.Controls.Add(Me.Panel3)
        Me.AccordionContentContainer3.Controls.Add(Me.Panel1)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectJcts_Workspace)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectPipes_Workspace)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.AccordionContentContainer3.Controls.Add(Me.GRD_ShowJcts)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectSpecialJcts)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectPipes_Invert)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectJcts_All)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectJcts_None)
        Me.AccordionContentContainer3.Controls.Add(Me.GRD_ShowPipes)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectSpecialPipes)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectPipes_All)
        Me.AccordionContentContainer3.Controls.Add(Me.BTN_SelectPipes_None)
        Me.AccordionContentContainer3.Name = "AccordionContentContainer3"
        Me.AccordionContentContainer3.Size = New System.Drawing.Size(615, 446)
        Me.AccordionContentContainer3.TabIndex = 4
        '
        'LBL_JctCount
        '
        Me.LBL_JctCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_JctCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_JctCount.Location = New System.Drawing.Point(452, 420)
        Me.LBL_JctCount.Name = "LBL_JctCount"
        Me.LBL_JctCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctCount.Size = New System.Drawing.Size(150, 17)
        Me.LBL_JctCount.TabIndex = 6
        Me.LBL_JctCount.Text = "Selected:"
        Me.LBL_JctCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_PipeCount
        '
        Me.LBL_PipeCount.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_PipeCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeCount.Location = New System.Drawing.Point(149, 420)
        Me.LBL_PipeCount.Name = "LBL_PipeCount"
        Me.LBL_PipeCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeCount.Size = New System.Drawing.Size(150, 15)
        Me.LBL_PipeCount.TabIndex = 6
        Me.LBL_PipeCount.Text = "Selected:"
        Me.LBL_PipeCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.OPT_ShowJcts_CollapseAll)
        Me.Panel3.Controls.Add(Me.OPT_ShowJcts_ExpandAll)
        Me.Panel3.Controls.Add(Me.OPT_ShowJcts_ExpandSelected)
        Me.Panel3.Location = New System.Drawing.Point(528, 394)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(74, 22)
        Me.Panel3.TabIndex = 32
        '
        'OPT_ShowJcts_CollapseAll
        '
        Me.OPT_ShowJcts_CollapseAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowJcts_CollapseAll.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowJcts_CollapseAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowJcts_CollapseAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowJcts_CollapseAll.Image = CType(resources.GetObject("OPT_ShowJcts_CollapseAll.Image"), System.Drawing.Image)
        Me.OPT_ShowJcts_CollapseAll.Location = New System.Drawing.Point(48, 0)
        Me.OPT_ShowJcts_CollapseAll.Name = "OPT_ShowJcts_CollapseAll"
        Me.OPT_ShowJcts_CollapseAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowJcts_CollapseAll.Size = New System.Drawing.Size(25, 22)
        Me.OPT_ShowJcts_CollapseAll.TabIndex = 30
        Me.OPT_ShowJcts_CollapseAll.Tag = "2"
        Me.OPT_ShowJcts_CollapseAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowJcts_CollapseAll, "Collapse All Categories")
        Me.OPT_ShowJcts_CollapseAll.UseVisualStyleBackColor = False
        '
        'OPT_ShowJcts_ExpandAll
        '
        Me.OPT_ShowJcts_ExpandAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowJcts_ExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowJcts_ExpandAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowJcts_ExpandAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowJcts_ExpandAll.Image = CType(resources.GetObject("OPT_ShowJcts_ExpandAll.Image"), System.Drawing.Image)
        Me.OPT_ShowJcts_ExpandAll.Location = New System.Drawing.Point(0, 0)
        Me.OPT_ShowJcts_ExpandAll.Name = "OPT_ShowJcts_ExpandAll"
        Me.OPT_ShowJcts_ExpandAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowJcts_ExpandAll.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowJcts_ExpandAll.TabIndex = 28
        Me.OPT_ShowJcts_ExpandAll.Tag = "0"
        Me.OPT_ShowJcts_ExpandAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowJcts_ExpandAll, "Show All Parameters")
        Me.OPT_ShowJcts_ExpandAll.UseVisualStyleBackColor = False
        '
        'OPT_ShowJcts_ExpandSelected
        '
        Me.OPT_ShowJcts_ExpandSelected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowJcts_ExpandSelected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowJcts_ExpandSelected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowJcts_ExpandSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowJcts_ExpandSelected.Image = CType(resources.GetObject("OPT_ShowJcts_ExpandSelected.Image"), System.Drawing.Image)
        Me.OPT_ShowJcts_ExpandSelected.Location = New System.Drawing.Point(24, 0)
        Me.OPT_ShowJcts_ExpandSelected.Name = "OPT_ShowJcts_ExpandSelected"
        Me.OPT_ShowJcts_ExpandSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowJcts_ExpandSelected.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowJcts_ExpandSelected.TabIndex = 29
        Me.OPT_ShowJcts_ExpandSelected.Tag = "1"
        Me.OPT_ShowJcts_ExpandSelected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowJcts_ExpandSelected, "Show Parameters Selected by User")
        Me.OPT_ShowJcts_ExpandSelected.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.OPT_ShowPipes_CollapseAll)
        Me.Panel1.Controls.Add(Me.OPT_ShowPipes_ExpandAll)
        Me.Panel1.Controls.Add(Me.OPT_ShowPipes_ExpandSelected)
        Me.Panel1.Location = New System.Drawing.Point(225, 392)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(74, 22)
        Me.Panel1.TabIndex = 32
        '
        'OPT_ShowPipes_CollapseAll
        '
        Me.OPT_ShowPipes_CollapseAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowPipes_CollapseAll.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipes_CollapseAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipes_CollapseAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipes_CollapseAll.Image = CType(resources.GetObject("OPT_ShowPipes_CollapseAll.Image"), System.Drawing.Image)
        Me.OPT_ShowPipes_CollapseAll.Location = New System.Drawing.Point(48, 0)
        Me.OPT_ShowPipes_CollapseAll.Name = "OPT_ShowPipes_CollapseAll"
        Me.OPT_ShowPipes_CollapseAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipes_CollapseAll.Size = New System.Drawing.Size(25, 22)
        Me.OPT_ShowPipes_CollapseAll.TabIndex = 30
        Me.OPT_ShowPipes_CollapseAll.Tag = "2"
        Me.OPT_ShowPipes_CollapseAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowPipes_CollapseAll, "Collapse All Categories")
        Me.OPT_ShowPipes_CollapseAll.UseVisualStyleBackColor = False
        '
        'OPT_ShowPipes_ExpandAll
        '
        Me.OPT_ShowPipes_ExpandAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowPipes_ExpandAll.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipes_ExpandAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipes_ExpandAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipes_ExpandAll.Image = CType(resources.GetObject("OPT_ShowPipes_ExpandAll.Image"), System.Drawing.Image)
        Me.OPT_ShowPipes_ExpandAll.Location = New System.Drawing.Point(0, 0)
        Me.OPT_ShowPipes_ExpandAll.Name = "OPT_ShowPipes_ExpandAll"
        Me.OPT_ShowPipes_ExpandAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipes_ExpandAll.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowPipes_ExpandAll.TabIndex = 28
        Me.OPT_ShowPipes_ExpandAll.Tag = "0"
        Me.OPT_ShowPipes_ExpandAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowPipes_ExpandAll, "Show All Parameters")
        Me.OPT_ShowPipes_ExpandAll.UseVisualStyleBackColor = False
        '
        'OPT_ShowPipes_ExpandSelected
        '
        Me.OPT_ShowPipes_ExpandSelected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowPipes_ExpandSelected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowPipes_ExpandSelected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowPipes_ExpandSelected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowPipes_ExpandSelected.Image = CType(resources.GetObject("OPT_ShowPipes_ExpandSelected.Image"), System.Drawing.Image)
        Me.OPT_ShowPipes_ExpandSelected.Location = New System.Drawing.Point(24, 0)
        Me.OPT_ShowPipes_ExpandSelected.Name = "OPT_ShowPipes_ExpandSelected"
        Me.OPT_ShowPipes_ExpandSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowPipes_ExpandSelected.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowPipes_ExpandSelected.TabIndex = 29
        Me.OPT_ShowPipes_ExpandSelected.Tag = "1"
        Me.OPT_ShowPipes_ExpandSelected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowPipes_ExpandSelected, "Show Parameters Selected by User")
        Me.OPT_ShowPipes_ExpandSelected.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_Workspace
        '
        Me.BTN_SelectJcts_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Workspace.Location = New System.Drawing.Point(317, 417)
        Me.BTN_SelectJcts_Workspace.Name = "BTN_SelectJcts_Workspace"
        Me.BTN_SelectJcts_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectJcts_Workspace.TabIndex = 4
        Me.BTN_SelectJcts_Workspace.Text = "Workspace"
        Me.BTN_SelectJcts_Workspace.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Workspace
        '
        Me.BTN_SelectPipes_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Workspace.Location = New System.Drawing.Point(14, 415)
        Me.BTN_SelectPipes_Workspace.Name = "BTN_SelectPipes_Workspace"
        Me.BTN_SelectPipes_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectPipes_Workspace.TabIndex = 4
        Me.BTN_SelectPipes_Workspace.Text = "Workspace"
        Me.BTN_SelectPipes_Workspace.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_Invert
        '
        Me.BTN_SelectJcts_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Invert.Location = New System.Drawing.Point(395, 394)
        Me.BTN_SelectJcts_Invert.Name = "BTN_SelectJcts_Invert"
        Me.BTN_SelectJcts_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_Invert.TabIndex = 3
        Me.BTN_SelectJcts_Invert.Text = "Invert"
        Me.BTN_SelectJcts_Invert.UseVisualStyleBackColor = False
        '
        'GRD_ShowJcts
        '
        Me.GRD_ShowJcts.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_ShowJcts.ExtendLastCol = True
        Me.GRD_ShowJcts.FixedRows = 0
        Me.GRD_ShowJcts.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_ShowJcts.GridCollapsed = True
        Me.GRD_ShowJcts.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ShowJcts.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ShowJcts.Location = New System.Drawing.Point(317, 3)
        Me.GRD_ShowJcts.MouseDownCol = 0
        Me.GRD_ShowJcts.MouseDownRow = 0
        Me.GRD_ShowJcts.Name = "GRD_ShowJcts"
        Me.GRD_ShowJcts.NodeClosedPicture = Nothing
        Me.GRD_ShowJcts.NodeOpenPicture = Nothing
        Me.GRD_ShowJcts.OutlineCol = -1
        Me.GRD_ShowJcts.Rows = 0
        Me.GRD_ShowJcts.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_ShowJcts.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ShowJcts.Size = New System.Drawing.Size(285, 385)
        Me.GRD_ShowJcts.StyleInfo = resources.GetString("GRD_ShowJcts.StyleInfo")
        Me.GRD_ShowJcts.TabIndex = 2
        Me.GRD_ShowJcts.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_SelectSpecialJcts
        '
        Me.BTN_SelectSpecialJcts.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialJcts.Location = New System.Drawing.Point(387, 417)
        Me.BTN_SelectSpecialJcts.Name = "BTN_SelectSpecialJcts"
        Me.BTN_SelectSpecialJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialJcts.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialJcts.TabIndex = 5
        Me.BTN_SelectSpecialJcts.Text = "Spe&cial..."
        Me.BTN_SelectSpecialJcts.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Invert
        '
        Me.BTN_SelectPipes_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Invert.Location = New System.Drawing.Point(92, 392)
        Me.BTN_SelectPipes_Invert.Name = "BTN_SelectPipes_Invert"
        Me.BTN_SelectPipes_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_Invert.TabIndex = 3
        Me.BTN_SelectPipes_Invert.Text = "Invert"
        Me.BTN_SelectPipes_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_All
        '
        Me.BTN_SelectJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_All.Location = New System.Drawing.Point(317, 394)
        Me.BTN_SelectJcts_All.Name = "BTN_SelectJcts_All"
        Me.BTN_SelectJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_All.Size = New System.Drawing.Size(36, 22)
        Me.BTN_SelectJcts_All.TabIndex = 1
        Me.BTN_SelectJcts_All.Text = "All"
        Me.BTN_SelectJcts_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectJcts_None
        '
        Me.BTN_SelectJcts_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJcts_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_None.Location = New System.Drawing.Point(353, 394)
        Me.BTN_SelectJcts_None.Name = "BTN_SelectJcts_None"
        Me.BTN_SelectJcts_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_None.TabIndex = 2
        Me.BTN_SelectJcts_None.Text = "N&one"
        Me.BTN_SelectJcts_None.UseVisualStyleBackColor = False
        '
        'GRD_ShowPipes
        '
        Me.GRD_ShowPipes.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_ShowPipes.ExtendLastCol = True
        Me.GRD_ShowPipes.FixedRows = 0
        Me.GRD_ShowPipes.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_ShowPipes.GridCollapsed = True
        Me.GRD_ShowPipes.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ShowPipes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ShowPipes.Location = New System.Drawing.Point(14, 3)
        Me.GRD_ShowPipes.MouseDownCol = 0
        Me.GRD_ShowPipes.MouseDownRow = 0
        Me.GRD_ShowPipes.Name = "GRD_ShowPipes"
        Me.GRD_ShowPipes.NodeClosedPicture = Nothing
        Me.GRD_ShowPipes.NodeOpenPicture = Nothing
        Me.GRD_ShowPipes.OutlineCol = -1
        Me.GRD_ShowPipes.Rows = 0
        Me.GRD_ShowPipes.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_ShowPipes.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ShowPipes.Size = New System.Drawing.Size(285, 383)
        Me.GRD_ShowPipes.StyleInfo = resources.GetString("GRD_ShowPipes.StyleInfo")
        Me.GRD_ShowPipes.TabIndex = 1
        Me.GRD_ShowPipes.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_SelectSpecialPipes
        '
        Me.BTN_SelectSpecialPipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialPipes.Location = New System.Drawing.Point(84, 415)
        Me.BTN_SelectSpecialPipes.Name = "BTN_SelectSpecialPipes"
        Me.BTN_SelectSpecialPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialPipes.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialPipes.TabIndex = 5
        Me.BTN_SelectSpecialPipes.Text = "Spe&cial..."
        Me.BTN_SelectSpecialPipes.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_All
        '
        Me.BTN_SelectPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_All.Location = New System.Drawing.Point(14, 392)
        Me.BTN_SelectPipes_All.Name = "BTN_SelectPipes_All"
        Me.BTN_SelectPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_All.Size = New System.Drawing.Size(36, 22)
        Me.BTN_SelectPipes_All.TabIndex = 1
        Me.BTN_SelectPipes_All.Text = "All"
        Me.BTN_SelectPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_None
        '
        Me.BTN_SelectPipes_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_None.Location = New System.Drawing.Point(50, 392)
        Me.BTN_SelectPipes_None.Name = "BTN_SelectPipes_None"
        Me.BTN_SelectPipes_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_None.TabIndex = 2
        Me.BTN_SelectPipes_None.Text = "N&one"
        Me.BTN_SelectPipes_None.UseVisualStyleBackColor = False
        '
        'AccordionContentContainer4
        '
        Me.AccordionContentContainer4.Controls.Add(Me.Panel4)
        Me.AccordionContentContainer4.Controls.Add(Me.LBL_NumSelectedGeneral)
        Me.AccordionContentContainer4.Controls.Add(Me.BTN_SelectNone_General)
        Me.AccordionContentContainer4.Controls.Add(Me.BTN_SelectAll_General)
        Me.AccordionContentContainer4.Controls.Add(Me.BTN_SelectInvert_General)
        Me.AccordionContentContainer4.Controls.Add(Me.GRD_General)
        Me.AccordionContentContainer4.Name = "AccordionContentContainer4"
        Me.AccordionContentContainer4.Size = New System.Drawing.Size(615, 441)
        Me.AccordionContentContainer4.TabIndex = 6
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.OPT_CollapseAll_General)
        Me.Panel4.Controls.Add(Me.OPT_ExpandAll_General)
        Me.Panel4.Controls.Add(Me.OPT_ExpandSelected_General)
        Me.Panel4.Location = New System.Drawing.Point(525, 417)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(74, 22)
        Me.Panel4.TabIndex = 37
        '
        'OPT_CollapseAll_General
        '
        Me.OPT_CollapseAll_General.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseAll_General.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseAll_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseAll_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseAll_General.Image = CType(resources.GetObject("OPT_CollapseAll_General.Image"), System.Drawing.Image)
        Me.OPT_CollapseAll_General.Location = New System.Drawing.Point(48, 0)
        Me.OPT_CollapseAll_General.Name = "OPT_CollapseAll_General"
        Me.OPT_CollapseAll_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseAll_General.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapseAll_General.TabIndex = 30
        Me.OPT_CollapseAll_General.Tag = "2"
        Me.OPT_CollapseAll_General.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseAll_General, "Collapse All Categories")
        Me.OPT_CollapseAll_General.UseVisualStyleBackColor = False
        '
        'OPT_ExpandAll_General
        '
        Me.OPT_ExpandAll_General.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ExpandAll_General.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ExpandAll_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ExpandAll_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ExpandAll_General.Image = CType(resources.GetObject("OPT_ExpandAll_General.Image"), System.Drawing.Image)
        Me.OPT_ExpandAll_General.Location = New System.Drawing.Point(0, 0)
        Me.OPT_ExpandAll_General.Name = "OPT_ExpandAll_General"
        Me.OPT_ExpandAll_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ExpandAll_General.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ExpandAll_General.TabIndex = 28
        Me.OPT_ExpandAll_General.Tag = "0"
        Me.OPT_ExpandAll_General.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ExpandAll_General, "Show All Parameters")
        Me.OPT_ExpandAll_General.UseVisualStyleBackColor = False
        '
        'OPT_ExpandSelected_General
        '
        Me.OPT_ExpandSelected_General.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ExpandSelected_General.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ExpandSelected_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ExpandSelected_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ExpandSelected_General.Image = CType(resources.GetObject("OPT_ExpandSelected_General.Image"), System.Drawing.Image)
        Me.OPT_ExpandSelected_General.Location = New System.Drawing.Point(24, 0)
        Me.OPT_ExpandSelected_General.Name = "OPT_ExpandSelected_General"
        Me.OPT_ExpandSelected_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ExpandSelected_General.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ExpandSelected_General.TabIndex = 29
        Me.OPT_ExpandSelected_General.Tag = "1"
        Me.OPT_ExpandSelected_General.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ExpandSelected_General, "Show Parameters Selected by User")
        Me.OPT_ExpandSelected_General.UseVisualStyleBackColor = False
        '
        'LBL_NumSelectedGeneral
        '
        Me.LBL_NumSelectedGeneral.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.LBL_NumSelectedGeneral.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumSelectedGeneral.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumSelectedGeneral.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_NumSelectedGeneral.Location = New System.Drawing.Point(148, 420)
        Me.LBL_NumSelectedGeneral.Name = "LBL_NumSelectedGeneral"
        Me.LBL_NumSelectedGeneral.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumSelectedGeneral.Size = New System.Drawing.Size(241, 17)
        Me.LBL_NumSelectedGeneral.TabIndex = 36
        Me.LBL_NumSelectedGeneral.Text = "Selected:"
        '
        'BTN_SelectNone_General
        '
        Me.BTN_SelectNone_General.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectNone_General.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectNone_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectNone_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectNone_General.Location = New System.Drawing.Point(56, 417)
        Me.BTN_SelectNone_General.Name = "BTN_SelectNone_General"
        Me.BTN_SelectNone_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectNone_General.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectNone_General.TabIndex = 24
        Me.BTN_SelectNone_General.Text = "&None"
        Me.BTN_SelectNone_General.UseVisualStyleBackColor = False
        '
        'BTN_SelectAll_General
        '
        Me.BTN_SelectAll_General.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectAll_General.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectAll_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectAll_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectAll_General.Location = New System.Drawing.Point(14, 417)
        Me.BTN_SelectAll_General.Name = "BTN_SelectAll_General"
        Me.BTN_SelectAll_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectAll_General.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectAll_General.TabIndex = 23
        Me.BTN_SelectAll_General.Text = "&All"
        Me.BTN_SelectAll_General.UseVisualStyleBackColor = False
        '
        'BTN_SelectInvert_General
        '
        Me.BTN_SelectInvert_General.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectInvert_General.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectInvert_General.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectInvert_General.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectInvert_General.Location = New System.Drawing.Point(98, 417)
        Me.BTN_SelectInvert_General.Name = "BTN_SelectInvert_General"
        Me.BTN_SelectInvert_General.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectInvert_General.Size = New System.Drawing.Size(44, 21)
        Me.BTN_SelectInvert_General.TabIndex = 25
        Me.BTN_SelectInvert_General.Text = "Invert"
        Me.BTN_SelectInvert_General.UseVisualStyleBackColor = False
        '
        'GRD_General
        '
        Me.GRD_General.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_General.ExtendLastCol = True
        Me.GRD_General.FixedRows = 0
        Me.GRD_General.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_General.GridCollapsed = True
        Me.GRD_General.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_General.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_General.Location = New System.Drawing.Point(13, 5)
        Me.GRD_General.MouseDownCol = 0
        Me.GRD_General.MouseDownRow = 0
        Me.GRD_General.Name = "GRD_General"
        Me.GRD_General.NodeClosedPicture = Nothing
        Me.GRD_General.NodeOpenPicture = Nothing
        Me.GRD_General.OutlineCol = -1
        Me.GRD_General.Rows = 0
        Me.GRD_General.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_General.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_General.Size = New System.Drawing.Size(586, 406)
        Me.GRD_General.StyleInfo = resources.GetString("GRD_General.StyleInfo")
        Me.GRD_General.TabIndex = 1
        Me.GRD_General.TreeColor = System.Drawing.Color.DarkGray
        '
        'ACC_PipeJctProps
        '
        Me.ACC_PipeJctProps.Appearance.Hovered.BackColor = System.Drawing.Color.LightGray
        Me.ACC_PipeJctProps.Appearance.Hovered.Options.UseBackColor = True
        Me.ACC_PipeJctProps.Appearance.Normal.BackColor = System.Drawing.Color.Gainsboro
        Me.ACC_PipeJctProps.Appearance.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_PipeJctProps.Appearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.ACC_PipeJctProps.Appearance.Normal.Options.UseBackColor = True
        Me.ACC_PipeJctProps.Appearance.Normal.Options.UseBorderColor = True
        Me.ACC_PipeJctProps.Appearance.Normal.Options.UseForeColor = True
        Me.ACC_PipeJctProps.ContentContainer = Me.AccordionContentContainer2
        Me.ACC_PipeJctProps.HeaderIndent = 10
        Me.ACC_PipeJctProps.ImageOptions.Image = My.Resources.Resources.aft16_Notebook_Blue_Details
        Me.ACC_PipeJctProps.Name = "ACC_PipeJctProps"
        Me.ACC_PipeJctProps.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PipeJctProps.Text = "Select Pipe and Junction Properties"
        '
        'ACC_GenProps
        '
        Me.ACC_GenProps.Appearance.Disabled.BackColor = System.Drawing.SystemColors.Control
        Me.ACC_GenProps.Appearance.Disabled.BorderColor = System.Drawing.Color.Silver
        Me.ACC_GenProps.Appearance.Disabled.ForeColor = System.Drawing.Color.Black
        Me.ACC_GenProps.Appearance.Disabled.Options.UseBackColor = True
        Me.ACC_GenProps.Appearance.Disabled.Options.UseBorderColor = True
        Me.ACC_GenProps.Appearance.Disabled.Options.UseForeColor = True
        Me.ACC_GenProps.Appearance.Hovered.BackColor = System.Drawing.Color.LightGray
        Me.ACC_GenProps.Appearance.Hovered.Options.UseBackColor = True
        Me.ACC_GenProps.Appearance.Normal.BackColor = System.Drawing.Color.Gainsboro
        Me.ACC_GenProps.Appearance.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_GenProps.Appearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.ACC_GenProps.Appearance.Normal.Options.UseBackColor = True
        Me.ACC_GenProps.Appearance.Normal.Options.UseBorderColor = True
        Me.ACC_GenProps.Appearance.Normal.Options.UseForeColor = True
        Me.ACC_GenProps.ContentContainer = Me.AccordionContentContainer4
        Me.ACC_GenProps.HeaderIndent = 10
        Me.ACC_GenProps.ImageOptions.Image = My.Resources.Resources.Beaker
        Me.ACC_GenProps.Name = "ACC_GenProps"
        Me.ACC_GenProps.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_GenProps.Text = "Select General Properties"
        '
        'ACC_PipesJctsToShow
        '
        Me.ACC_PipesJctsToShow.Appearance.Hovered.BackColor = System.Drawing.Color.LightGray
        Me.ACC_PipesJctsToShow.Appearance.Hovered.Options.UseBackColor = True
        Me.ACC_PipesJctsToShow.Appearance.Normal.BackColor = System.Drawing.Color.Gainsboro
        Me.ACC_PipesJctsToShow.Appearance.Normal.BorderColor = System.Drawing.Color.Silver
        Me.ACC_PipesJctsToShow.Appearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.ACC_PipesJctsToShow.Appearance.Normal.Options.UseBackColor = True
        Me.ACC_PipesJctsToShow.Appearance.Normal.Options.UseBorderColor = True
        Me.ACC_PipesJctsToShow.Appearance.Normal.Options.UseForeColor = True
        Me.ACC_PipesJctsToShow.ContentContainer = Me.AccordionContentContainer3
        Me.ACC_PipesJctsToShow.HeaderIndent = 10
        Me.ACC_PipesJctsToShow.ImageOptions.Image = My.Resources.Resources.ocPipeOutput
        Me.ACC_PipesJctsToShow.Name = "ACC_PipesJctsToShow"
        Me.ACC_PipesJctsToShow.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PipesJctsToShow.Text = "Select Pipes and Junctions"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(319, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(42, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Custom"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(90, 90)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Ancestors"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "Parent"
        '
        'OPT_MeVParent
        '
        Me.OPT_MeVParent.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_MeVParent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_MeVParent.ForeColor = System.Drawing.Color.Black
        Me.OPT_MeVParent.Image = My.Resources.Resources.TreeParent
        Me.OPT_MeVParent.Location = New System.Drawing.Point(12, 19)
        Me.OPT_MeVParent.Name = "OPT_MeVParent"
        Me.OPT_MeVParent.Size = New System.Drawing.Size(64, 64)
        Me.OPT_MeVParent.TabIndex = 4
        Me.OPT_MeVParent.TabStop = True
        Me.ToolTip1.SetToolTip(Me.OPT_MeVParent, "Compare current scenario against its parent")
        Me.OPT_MeVParent.UseVisualStyleBackColor = False
        '
        'OPT_Custom
        '
        Me.OPT_Custom.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Custom.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_Custom.ForeColor = System.Drawing.Color.Black
        Me.OPT_Custom.Image = My.Resources.Resources.TreeSelected
        Me.OPT_Custom.Location = New System.Drawing.Point(308, 19)
        Me.OPT_Custom.Name = "OPT_Custom"
        Me.OPT_Custom.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Custom.TabIndex = 6
        Me.OPT_Custom.TabStop = True
        Me.ToolTip1.SetToolTip(Me.OPT_Custom, "Create a custom scenario comparison configuration")
        Me.OPT_Custom.UseVisualStyleBackColor = False
        '
        'OPT_MyBranch
        '
        Me.OPT_MyBranch.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_MyBranch.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_MyBranch.ForeColor = System.Drawing.Color.Black
        Me.OPT_MyBranch.Image = My.Resources.Resources.TreeBranch
        Me.OPT_MyBranch.Location = New System.Drawing.Point(85, 19)
        Me.OPT_MyBranch.Name = "OPT_MyBranch"
        Me.OPT_MyBranch.Size = New System.Drawing.Size(64, 64)
        Me.OPT_MyBranch.TabIndex = 5
        Me.OPT_MyBranch.TabStop = True
        Me.ToolTip1.SetToolTip(Me.OPT_MyBranch, "Compare current scenario against all of its ancestors")
        Me.OPT_MyBranch.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LBL_ScenariosSelected)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BTN_UncheckAllTree)
        Me.GroupBox1.Controls.Add(Me.OPT_Custom)
        Me.GroupBox1.Controls.Add(Me.OPT_MyBranch)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BTN_CheckAllTree)
        Me.GroupBox1.Controls.Add(Me.OPT_MeVParent)
        Me.GroupBox1.Controls.Add(Me.BTN_InvertCheckTree)
        Me.GroupBox1.Controls.Add(Me.BTN_ExpandSelected)
        Me.GroupBox1.Controls.Add(Me.BTN_ContractAll)
        Me.GroupBox1.Controls.Add(Me.BTN_ExpandAll)
        Me.GroupBox1.Controls.Add(Me.OPT_Sibling)
        Me.GroupBox1.Controls.Add(Me.TVW_ScenList)
        Me.GroupBox1.Controls.Add(Me.OPT_Exhaustive)
        Me.GroupBox1.Location = New System.Drawing.Point(9, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(383, 541)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Select Scenarios to Compare"
        '
        'LBL_ScenariosSelected
        '
        Me.LBL_ScenariosSelected.AutoSize = True
        Me.LBL_ScenariosSelected.ForeColor = System.Drawing.Color.Blue
        Me.LBL_ScenariosSelected.Location = New System.Drawing.Point(143, 519)
        Me.LBL_ScenariosSelected.Name = "LBL_ScenariosSelected"
        Me.LBL_ScenariosSelected.Size = New System.Drawing.Size(79, 13)
        Me.LBL_ScenariosSelected.TabIndex = 24
        Me.LBL_ScenariosSelected.Text = "m of n selected"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(235, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Exhaustive"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(170, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Siblings"
        '
        'BTN_UncheckAllTree
        '
        Me.BTN_UncheckAllTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_UncheckAllTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UncheckAllTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UncheckAllTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UncheckAllTree.Location = New System.Drawing.Point(51, 515)
        Me.BTN_UncheckAllTree.Name = "BTN_UncheckAllTree"
        Me.BTN_UncheckAllTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UncheckAllTree.Size = New System.Drawing.Size(42, 21)
        Me.BTN_UncheckAllTree.TabIndex = 12
        Me.BTN_UncheckAllTree.Text = "&None"
        Me.BTN_UncheckAllTree.UseVisualStyleBackColor = False
        '
        'BTN_CheckAllTree
        '
        Me.BTN_CheckAllTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_CheckAllTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CheckAllTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CheckAllTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CheckAllTree.Location = New System.Drawing.Point(9, 515)
        Me.BTN_CheckAllTree.Name = "BTN_CheckAllTree"
        Me.BTN_CheckAllTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CheckAllTree.Size = New System.Drawing.Size(42, 21)
        Me.BTN_CheckAllTree.TabIndex = 11
        Me.BTN_CheckAllTree.Text = "&All"
        Me.BTN_CheckAllTree.UseVisualStyleBackColor = False
        '
        'BTN_InvertCheckTree
        '
        Me.BTN_InvertCheckTree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_InvertCheckTree.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_InvertCheckTree.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_InvertCheckTree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_InvertCheckTree.Location = New System.Drawing.Point(93, 515)
        Me.BTN_InvertCheckTree.Name = "BTN_InvertCheckTree"
        Me.BTN_InvertCheckTree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_InvertCheckTree.Size = New System.Drawing.Size(44, 21)
        Me.BTN_InvertCheckTree.TabIndex = 13
        Me.BTN_InvertCheckTree.Text = "Invert"
        Me.BTN_InvertCheckTree.UseVisualStyleBackColor = False
        '
        'BTN_ExpandSelected
        '
        Me.BTN_ExpandSelected.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ExpandSelected.Image = My.Resources.Resources.tb_ExpandTree
        Me.BTN_ExpandSelected.Location = New System.Drawing.Point(320, 515)
        Me.BTN_ExpandSelected.Name = "BTN_ExpandSelected"
        Me.BTN_ExpandSelected.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ExpandSelected.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandSelected, "Expand selected tree nodes")
        Me.BTN_ExpandSelected.UseVisualStyleBackColor = False
        '
        'BTN_ContractAll
        '
        Me.BTN_ContractAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ContractAll.Image = My.Resources.Resources.tb_CollapseTree
        Me.BTN_ContractAll.Location = New System.Drawing.Point(346, 515)
        Me.BTN_ContractAll.Name = "BTN_ContractAll"
        Me.BTN_ContractAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ContractAll.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.BTN_ContractAll, "Collapse all tree nodes")
        Me.BTN_ContractAll.UseVisualStyleBackColor = False
        '
        'BTN_ExpandAll
        '
        Me.BTN_ExpandAll.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_ExpandAll.Image = My.Resources.Resources.tb_ExpandAllTree
        Me.BTN_ExpandAll.Location = New System.Drawing.Point(294, 515)
        Me.BTN_ExpandAll.Name = "BTN_ExpandAll"
        Me.BTN_ExpandAll.Size = New System.Drawing.Size(24, 22)
        Me.BTN_ExpandAll.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandAll, "Expand all tree nodes")
        Me.BTN_ExpandAll.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.Location = New System.Drawing.Point(397, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(2, 540)
        Me.Panel2.TabIndex = 28
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel7.Location = New System.Drawing.Point(0, 543)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(1200, 2)
        Me.Panel7.TabIndex = 30
        '
        'CMB_JunctionTypes
        '
        Me.CMB_JunctionTypes.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_JunctionTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_JunctionTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_JunctionTypes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_JunctionTypes.Location = New System.Drawing.Point(1087, 81)
        Me.CMB_JunctionTypes.Name = "CMB_JunctionTypes"
        Me.CMB_JunctionTypes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_JunctionTypes.Size = New System.Drawing.Size(261, 21)
        Me.CMB_JunctionTypes.Sorted = True
        Me.CMB_JunctionTypes.TabIndex = 31
        '
        'mSelectScenarios
        '
        Me.mSelectScenarios.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cSelectAncestors, Me.cSelectBranch, Me.cSelectChildren, Me.cSelectDescendants, Me.cSelectParent, Me.cSelectSiblings})
        Me.mSelectScenarios.Name = "mSelectScenarios"
        Me.mSelectScenarios.Size = New System.Drawing.Size(142, 136)
        '
        'cSelectParent
        '
        Me.cSelectParent.Name = "cSelectParent"
        Me.cSelectParent.Size = New System.Drawing.Size(141, 22)
        Me.cSelectParent.Text = "Parent"
        '
        'cSelectAncestors
        '
        Me.cSelectAncestors.Name = "cSelectAncestors"
        Me.cSelectAncestors.Size = New System.Drawing.Size(141, 22)
        Me.cSelectAncestors.Text = "Ancestors"
        '
        'cSelectDescendants
        '
        Me.cSelectDescendants.Name = "cSelectDescendants"
        Me.cSelectDescendants.Size = New System.Drawing.Size(141, 22)
        Me.cSelectDescendants.Text = "Descendants"
        '
        'cSelectChildren
        '
        Me.cSelectChildren.Name = "cSelectChildren"
        Me.cSelectChildren.Size = New System.Drawing.Size(141, 22)
        Me.cSelectChildren.Text = "Children"
        '
        'cSelectBranch
        '
        Me.cSelectBranch.Name = "cSelectBranch"
        Me.cSelectBranch.Size = New System.Drawing.Size(141, 22)
        Me.cSelectBranch.Text = "Branch"
        '
        'cSelectSiblings
        '
        Me.cSelectSiblings.Name = "cSelectSiblings"
        Me.cSelectSiblings.Size = New System.Drawing.Size(141, 22)
        Me.cSelectSiblings.Text = "Siblings"
        '
        'ScenarioCompareSelect_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.CMB_JunctionTypes)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ACC_Selections)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "AncestralDataSelect_UC"
        Me.Size = New System.Drawing.Size(1011, 550)
        CType(Me.ACC_Selections, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ACC_Selections.ResumeLayout(False)
        Me.AccordionContentContainer2.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        CType(Me.GRD_MDJcts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_MDPipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccordionContentContainer3.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.GRD_ShowJcts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_ShowPipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AccordionContentContainer4.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.GRD_General, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.mSelectScenarios.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
