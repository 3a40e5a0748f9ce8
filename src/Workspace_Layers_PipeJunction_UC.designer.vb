Partial Class Workspace_Layers_PipeJunction_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Workspace_Layers_PipeJunction_UC))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem13 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem13 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem14 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem14 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem7 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem8 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipTitleItem15 As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTipItem15 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.pnl_Bottom = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnl_ShowPipes = New CodeBase.AFTPanel()
        Me.clh_chk_AllPipeLabels = New DevExpress.XtraEditors.CheckEdit()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.clh_txt_FilterPipes = New DevExpress.XtraEditors.SearchControl()
        Me.tbr_PipeThicknessHeader = New DevExpress.XtraEditors.TrackBarControl()
        Me.clr_PipeColorHeader = New DevExpress.XtraEditors.ColorEdit()
        Me.clh_chk_AllPipes = New DevExpress.XtraEditors.CheckEdit()
        Me.TreeList_Pipes = New DevExpress.XtraTreeList.TreeList()
        Me.cl_PipeName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_PipeTag = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_PipeIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_PipeVisibility = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.cl_PipeLabelVisibility = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.cl_PipeColor = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemColorEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.cl_PipeThickness = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.mPipeSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPipe_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipe_None = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipe_Invert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipe_Wksp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mPipe_Special = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipe_ShownOnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepositoryItemCheckEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ToolStrip_PipeList = New System.Windows.Forms.ToolStrip()
        Me.tb_PipesAll = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesNone = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesInvert = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesWorkspace = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesSpecial = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesShown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip_PipesChecked = New System.Windows.Forms.ToolStrip()
        Me.ts_ShowCheckedPipes = New System.Windows.Forms.ToolStripButton()
        Me.tb_ShowAllPipes = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesChecked = New System.Windows.Forms.ToolStripLabel()
        Me.tb_DefaultsPipe = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tb_DefaultsPipeUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tb_DefaultsPipeAFT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tb_DefaultsPipeLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnl_ShowJcts = New CodeBase.AFTPanel()
        Me.clh_chk_AllJctLabels = New DevExpress.XtraEditors.CheckEdit()
        Me.FLY_VariedPipeThicknessEdit = New DevExpress.Utils.FlyoutPanel()
        Me.FLY_VariedPipeThicknessEditControl = New DevExpress.Utils.FlyoutPanelControl()
        Me.NUD_MaximumDiameter = New System.Windows.Forms.NumericUpDown()
        Me.NUD_MinimumDiameter = New System.Windows.Forms.NumericUpDown()
        Me.BTN_CloseFlyout = New System.Windows.Forms.Button()
        Me.CHK_CustomVariance = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbr_maxThickness = New DevExpress.XtraEditors.TrackBarControl()
        Me.TTController_NewObjSettings = New DevExpress.Utils.ToolTipController(Me.components)
        Me.tbr_minThickness = New DevExpress.XtraEditors.TrackBarControl()
        Me.LBL_MaxThickness = New System.Windows.Forms.Label()
        Me.LBL_MinThickness = New System.Windows.Forms.Label()
        Me.LBL_Thickness = New System.Windows.Forms.Label()
        Me.CMB_ThicknessUnits = New CodeBase.UnitComboBox()
        Me.LBL_Minimum = New System.Windows.Forms.Label()
        Me.LBL_Maximum = New System.Windows.Forms.Label()
        Me.LBL_Diameter = New System.Windows.Forms.Label()
        Me.BTN_VariedPipeThicknessEdit = New System.Windows.Forms.Button()
        Me.tbr_JctSizeHeader = New DevExpress.XtraEditors.TrackBarControl()
        Me.clh_txt_FilterJcts = New DevExpress.XtraEditors.SearchControl()
        Me.clr_JctColorHeader = New DevExpress.XtraEditors.ColorEdit()
        Me.clh_chk_AllJcts = New DevExpress.XtraEditors.CheckEdit()
        Me.TreeList_Jcts = New DevExpress.XtraTreeList.TreeList()
        Me.cl_JctName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctTag = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctVisibility = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.cl_JctLabelVisibility = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctColor = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemColorEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.cl_JctSize = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.mJctSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mJct_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJct_None = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJct_Invert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJct_Wksp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mJct_Special = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJct_ShownOnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.RepositoryItemCheckEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.ToolStrip_JctList = New System.Windows.Forms.ToolStrip()
        Me.tb_JctsAll = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsNone = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsInvert = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsWorkspace = New System.Windows.Forms.ToolStripButton()
        Me.tb_JunctionsSpecial = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsShown = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip_JctsChecked = New System.Windows.Forms.ToolStrip()
        Me.tb_ShowCheckedJcts = New System.Windows.Forms.ToolStripButton()
        Me.tb_ShowAllJcts = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsChecked = New System.Windows.Forms.ToolStripLabel()
        Me.tb_DefaultsJct = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tb_DefaultsJctUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.tb_DefaultsJctAFT = New System.Windows.Forms.ToolStripMenuItem()
        Me.tb_DefaultsJctLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button()
        Me.tab_PipesAndJunctions = New CodeBase.RENVEVIATabPage()
        Me.pnl_PipesAndJcts = New System.Windows.Forms.Panel()
        Me.pnl_Cat2 = New System.Windows.Forms.Panel()
        Me.pnl_Labels = New System.Windows.Forms.Panel()
        Me.pnl_Cat4 = New System.Windows.Forms.Panel()
        Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel()
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.AftPanel1 = New CodeBase.AFTPanel()
        Me.Divider = New System.Windows.Forms.Label()
        Me.IMG_LabelMatchHelp = New System.Windows.Forms.PictureBox()
        Me.IMG_NewObjSettingsHelp = New System.Windows.Forms.PictureBox()
        Me.btn_Defaults = New CodeBase.AFTButtonSplit()
        Me.mDefaults = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.m_DefaultsUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.m_DefaultsAFT = New System.Windows.Forms.ToolStripMenuItem()
        Me.CHK_MatchConnectedObjects = New System.Windows.Forms.CheckBox()
        Me.IMG_ListFromAllScenariosHelp = New System.Windows.Forms.PictureBox()
        Me.IMG_PipeThicknessVarianceHelp = New System.Windows.Forms.PictureBox()
        Me.chk_ShowOtherScenarioObjects = New System.Windows.Forms.CheckBox()
        Me.lbl_JctSizeDefaultValue = New System.Windows.Forms.Label()
        Me.CHK_VariedPipeThickness = New System.Windows.Forms.CheckBox()
        Me.lbl_PipeThicknessDefaultValue = New System.Windows.Forms.Label()
        Me.clr_PipeColorDefault = New DevExpress.XtraEditors.ColorPickEdit()
        Me.lbl_JctSizeDefault = New System.Windows.Forms.Label()
        Me.tbr_JctSizeDefault = New DevExpress.XtraEditors.TrackBarControl()
        Me.lbl_PipeColorDefault = New System.Windows.Forms.Label()
        Me.lbl_PipeThicknessDefault = New System.Windows.Forms.Label()
        Me.tbr_PipeThicknessDefault = New DevExpress.XtraEditors.TrackBarControl()
        Me.pnl_Bottom.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnl_ShowPipes.SuspendLayout()
        CType(Me.clh_chk_AllPipeLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clh_txt_FilterPipes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_PipeThicknessHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_PipeThicknessHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clr_PipeColorHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clh_chk_AllPipes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mPipeSelection.SuspendLayout()
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip_PipeList.SuspendLayout()
        Me.ToolStrip_PipesChecked.SuspendLayout()
        Me.pnl_ShowJcts.SuspendLayout()
        CType(Me.clh_chk_AllJctLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLY_VariedPipeThicknessEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_VariedPipeThicknessEdit.SuspendLayout()
        CType(Me.FLY_VariedPipeThicknessEditControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_VariedPipeThicknessEditControl.SuspendLayout()
        CType(Me.NUD_MaximumDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_MinimumDiameter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_maxThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_maxThickness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_minThickness, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_minThickness.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_JctSizeHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_JctSizeHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clh_txt_FilterJcts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clr_JctColorHeader.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clh_chk_AllJcts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList_Jcts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mJctSelection.SuspendLayout()
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip_JctList.SuspendLayout()
        Me.ToolStrip_JctsChecked.SuspendLayout()
        Me.tab_PipesAndJunctions.SuspendLayout()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.AftPanel1.SuspendLayout()
        CType(Me.IMG_LabelMatchHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_NewObjSettingsHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mDefaults.SuspendLayout()
        CType(Me.IMG_ListFromAllScenariosHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_PipeThicknessVarianceHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clr_PipeColorDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_JctSizeDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_JctSizeDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_PipeThicknessDefault, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbr_PipeThicknessDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.Controls.Add(Me.SplitContainer1)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 92)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnl_Bottom.Size = New System.Drawing.Size(823, 445)
        Me.pnl_Bottom.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnl_ShowPipes)
        Me.SplitContainer1.Panel1MinSize = 250
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnl_ShowJcts)
        Me.SplitContainer1.Panel2MinSize = 250
        Me.SplitContainer1.Size = New System.Drawing.Size(803, 435)
        Me.SplitContainer1.SplitterDistance = 394
        Me.SplitContainer1.TabIndex = 17
        '
        'pnl_ShowPipes
        '
        Me.pnl_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.BorderColorDark = System.Drawing.Color.Empty
        Me.pnl_ShowPipes.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnl_ShowPipes.Caption = "&Pipes in Layer"
        Me.pnl_ShowPipes.Controls.Add(Me.clh_chk_AllPipeLabels)
        Me.pnl_ShowPipes.Controls.Add(Me.clh_txt_FilterPipes)
        Me.pnl_ShowPipes.Controls.Add(Me.tbr_PipeThicknessHeader)
        Me.pnl_ShowPipes.Controls.Add(Me.clr_PipeColorHeader)
        Me.pnl_ShowPipes.Controls.Add(Me.clh_chk_AllPipes)
        Me.pnl_ShowPipes.Controls.Add(Me.TreeList_Pipes)
        Me.pnl_ShowPipes.Controls.Add(Me.ToolStrip_PipeList)
        Me.pnl_ShowPipes.Controls.Add(Me.ToolStrip_PipesChecked)
        Me.pnl_ShowPipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_ShowPipes.GradientAngle = 90.0!
        Me.pnl_ShowPipes.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ShowPipes.MinimumSize = New System.Drawing.Size(250, 2)
        Me.pnl_ShowPipes.Name = "pnl_ShowPipes"
        Me.pnl_ShowPipes.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_ShowPipes.Size = New System.Drawing.Size(394, 435)
        Me.pnl_ShowPipes.TabIndex = 12
        Me.pnl_ShowPipes.Text = "&Pipes in Layer"
        Me.pnl_ShowPipes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clh_chk_AllPipeLabels
        '
        Me.clh_chk_AllPipeLabels.Location = New System.Drawing.Point(334, 20)
        Me.clh_chk_AllPipeLabels.Name = "clh_chk_AllPipeLabels"
        Me.clh_chk_AllPipeLabels.Properties.Caption = ""
        Me.clh_chk_AllPipeLabels.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.clh_chk_AllPipeLabels.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clh_chk_AllPipeLabels.Properties.ImageOptions.ImageIndexChecked = 1
        Me.clh_chk_AllPipeLabels.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.clh_chk_AllPipeLabels.Properties.ImageOptions.Images = Me.ImageCollection1
        Me.clh_chk_AllPipeLabels.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.clh_chk_AllPipeLabels.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clh_chk_AllPipeLabels.Size = New System.Drawing.Size(33, 20)
        Me.clh_chk_AllPipeLabels.TabIndex = 90
        Me.clh_chk_AllPipeLabels.ToolTip = "Show all selected pipe labels on this layer"
        Me.clh_chk_AllPipeLabels.Visible = False
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "8666649_eye_off_icon2.png")
        Me.ImageCollection1.Images.SetKeyName(1, "10531174151543238880-16.png")
        Me.ImageCollection1.Images.SetKeyName(2, "8666618_eye_icong.png")
        '
        'clh_txt_FilterPipes
        '
        Me.clh_txt_FilterPipes.Location = New System.Drawing.Point(7, 22)
        Me.clh_txt_FilterPipes.Name = "clh_txt_FilterPipes"
        Me.clh_txt_FilterPipes.Properties.AutoHeight = False
        Me.clh_txt_FilterPipes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton("Filter", -1, True, True, EditorButtonImageOptions1, False, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, "", Nothing, Nothing, True)})
        Me.clh_txt_FilterPipes.Properties.NullValuePrompt = "Filter"
        Me.clh_txt_FilterPipes.ShowToolTips = False
        Me.clh_txt_FilterPipes.Size = New System.Drawing.Size(112, 18)
        Me.clh_txt_FilterPipes.TabIndex = 87
        '
        'tbr_PipeThicknessHeader
        '
        Me.tbr_PipeThicknessHeader.EditValue = 1
        Me.tbr_PipeThicknessHeader.Location = New System.Drawing.Point(192, 25)
        Me.tbr_PipeThicknessHeader.Name = "tbr_PipeThicknessHeader"
        Me.tbr_PipeThicknessHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tbr_PipeThicknessHeader.Properties.Appearance.Options.UseBackColor = True
        Me.tbr_PipeThicknessHeader.Properties.AutoSize = False
        Me.tbr_PipeThicknessHeader.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbr_PipeThicknessHeader.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_PipeThicknessHeader.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_PipeThicknessHeader.Properties.LargeChange = 2
        Me.tbr_PipeThicknessHeader.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_PipeThicknessHeader.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_PipeThicknessHeader.Properties.Minimum = 1
        Me.tbr_PipeThicknessHeader.Properties.TickFrequency = 2
        Me.tbr_PipeThicknessHeader.Size = New System.Drawing.Size(64, 18)
        Me.tbr_PipeThicknessHeader.TabIndex = 82
        Me.tbr_PipeThicknessHeader.Value = 1
        '
        'clr_PipeColorHeader
        '
        Me.clr_PipeColorHeader.EditValue = System.Drawing.Color.Empty
        Me.clr_PipeColorHeader.Location = New System.Drawing.Point(140, 24)
        Me.clr_PipeColorHeader.Name = "clr_PipeColorHeader"
        Me.clr_PipeColorHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.clr_PipeColorHeader.Properties.Appearance.Options.UseBackColor = True
        Me.clr_PipeColorHeader.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clr_PipeColorHeader.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.clr_PipeColorHeader.Size = New System.Drawing.Size(50, 18)
        Me.clr_PipeColorHeader.TabIndex = 81
        '
        'clh_chk_AllPipes
        '
        Me.clh_chk_AllPipes.Location = New System.Drawing.Point(295, 21)
        Me.clh_chk_AllPipes.Name = "clh_chk_AllPipes"
        Me.clh_chk_AllPipes.Properties.Caption = ""
        Me.clh_chk_AllPipes.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.clh_chk_AllPipes.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clh_chk_AllPipes.Properties.ImageOptions.ImageIndexChecked = 1
        Me.clh_chk_AllPipes.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.clh_chk_AllPipes.Properties.ImageOptions.Images = Me.ImageCollection1
        Me.clh_chk_AllPipes.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.clh_chk_AllPipes.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clh_chk_AllPipes.Size = New System.Drawing.Size(33, 20)
        Me.clh_chk_AllPipes.TabIndex = 86
        Me.clh_chk_AllPipes.ToolTip = "Show all selected pipes on this layer"
        Me.clh_chk_AllPipes.Visible = False
        '
        'TreeList_Pipes
        '
        Me.TreeList_Pipes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Pipes.ColumnPanelRowHeight = 40
        Me.TreeList_Pipes.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_PipeName, Me.cl_PipeTag, Me.cl_PipeIndex, Me.cl_PipeVisibility, Me.cl_PipeLabelVisibility, Me.cl_PipeColor, Me.cl_PipeThickness})
        Me.TreeList_Pipes.ContextMenuStrip = Me.mPipeSelection
        Me.TreeList_Pipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Pipes.Location = New System.Drawing.Point(4, 4)
        Me.TreeList_Pipes.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Pipes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Pipes.Name = "TreeList_Pipes"
        Me.TreeList_Pipes.BeginUnboundLoad()
        Me.TreeList_Pipes.AppendNode(New Object() {"Pipe 1", Nothing, Nothing, False, False, Nothing, Nothing}, -1)
        Me.TreeList_Pipes.AppendNode(New Object() {"Pipe 2", Nothing, Nothing, Nothing, False, Nothing, Nothing}, -1)
        Me.TreeList_Pipes.EndUnboundLoad()
        Me.TreeList_Pipes.OptionsBehavior.PopulateServiceColumns = True
        Me.TreeList_Pipes.OptionsCustomization.AllowBandMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowBandResizing = False
        Me.TreeList_Pipes.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowFilter = False
        Me.TreeList_Pipes.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsFilter.AllowFilterEditor = False
        Me.TreeList_Pipes.OptionsFilter.AllowMRUFilterList = False
        Me.TreeList_Pipes.OptionsFind.AllowFindPanel = False
        Me.TreeList_Pipes.OptionsMenu.EnableColumnMenu = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceHotTrackedRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.TreeList_Pipes.OptionsSelection.MultiSelect = True
        Me.TreeList_Pipes.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Pipes.OptionsView.ShowButtons = False
        Me.TreeList_Pipes.OptionsView.ShowHorzLines = False
        Me.TreeList_Pipes.OptionsView.ShowIndicator = False
        Me.TreeList_Pipes.OptionsView.ShowRoot = False
        Me.TreeList_Pipes.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsView.ShowVertLines = False
        Me.TreeList_Pipes.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEdit1, Me.RepositoryItemTrackBar1, Me.RepositoryItemCheckEdit2, Me.RepositoryItemCheckEdit3, Me.RepositoryItemCheckEdit4})
        Me.TreeList_Pipes.Size = New System.Drawing.Size(386, 379)
        Me.TreeList_Pipes.TabIndex = 10
        '
        'cl_PipeName
        '
        Me.cl_PipeName.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_PipeName.AppearanceHeader.Options.UseForeColor = True
        Me.cl_PipeName.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeName.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeName.Caption = "Pipes  "
        Me.cl_PipeName.FieldName = "Pipe"
        Me.cl_PipeName.Name = "cl_PipeName"
        Me.cl_PipeName.OptionsColumn.AllowEdit = False
        Me.cl_PipeName.OptionsColumn.AllowSort = True
        Me.cl_PipeName.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeName.OptionsFilter.AllowFilter = False
        Me.cl_PipeName.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_PipeName.Visible = True
        Me.cl_PipeName.VisibleIndex = 0
        Me.cl_PipeName.Width = 176
        '
        'cl_PipeTag
        '
        Me.cl_PipeTag.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeTag.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeTag.Caption = "Tag"
        Me.cl_PipeTag.FieldName = "Tag"
        Me.cl_PipeTag.Name = "cl_PipeTag"
        Me.cl_PipeTag.OptionsColumn.AllowEdit = False
        Me.cl_PipeTag.OptionsColumn.AllowSort = True
        Me.cl_PipeTag.UnboundDataType = GetType(Integer)
        '
        'cl_PipeIndex
        '
        Me.cl_PipeIndex.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeIndex.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeIndex.Caption = "Index"
        Me.cl_PipeIndex.FieldName = "Index"
        Me.cl_PipeIndex.Name = "cl_PipeIndex"
        Me.cl_PipeIndex.OptionsColumn.AllowEdit = False
        Me.cl_PipeIndex.OptionsColumn.AllowSort = True
        Me.cl_PipeIndex.UnboundDataType = GetType(Integer)
        '
        'cl_PipeVisibility
        '
        Me.cl_PipeVisibility.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_PipeVisibility.AppearanceHeader.Options.UseForeColor = True
        Me.cl_PipeVisibility.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeVisibility.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeVisibility.Caption = "Object"
        Me.cl_PipeVisibility.ColumnEdit = Me.RepositoryItemCheckEdit2
        Me.cl_PipeVisibility.FieldName = "Obj"
        Me.cl_PipeVisibility.MaxWidth = 50
        Me.cl_PipeVisibility.MinWidth = 50
        Me.cl_PipeVisibility.Name = "cl_PipeVisibility"
        Me.cl_PipeVisibility.OptionsColumn.AllowSort = False
        Me.cl_PipeVisibility.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeVisibility.OptionsFilter.AllowFilter = False
        Me.cl_PipeVisibility.UnboundDataType = GetType(Boolean)
        Me.cl_PipeVisibility.Visible = True
        Me.cl_PipeVisibility.VisibleIndex = 1
        Me.cl_PipeVisibility.Width = 50
        '
        'RepositoryItemCheckEdit2
        '
        Me.RepositoryItemCheckEdit2.AutoHeight = False
        Me.RepositoryItemCheckEdit2.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit2.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit2.ImageOptions.Images = Me.ImageCollection1
        Me.RepositoryItemCheckEdit2.Name = "RepositoryItemCheckEdit2"
        '
        'cl_PipeLabelVisibility
        '
        Me.cl_PipeLabelVisibility.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_PipeLabelVisibility.AppearanceHeader.Options.UseForeColor = True
        Me.cl_PipeLabelVisibility.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeLabelVisibility.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeLabelVisibility.Caption = "Label"
        Me.cl_PipeLabelVisibility.ColumnEdit = Me.RepositoryItemCheckEdit4
        Me.cl_PipeLabelVisibility.FieldName = "Label"
        Me.cl_PipeLabelVisibility.MaxWidth = 50
        Me.cl_PipeLabelVisibility.MinWidth = 50
        Me.cl_PipeLabelVisibility.Name = "cl_PipeLabelVisibility"
        Me.cl_PipeLabelVisibility.OptionsColumn.AllowSort = False
        Me.cl_PipeLabelVisibility.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeLabelVisibility.OptionsFilter.AllowFilter = False
        Me.cl_PipeLabelVisibility.UnboundDataType = GetType(Boolean)
        Me.cl_PipeLabelVisibility.Visible = True
        Me.cl_PipeLabelVisibility.VisibleIndex = 2
        Me.cl_PipeLabelVisibility.Width = 50
        '
        'RepositoryItemCheckEdit4
        '
        Me.RepositoryItemCheckEdit4.AutoHeight = False
        Me.RepositoryItemCheckEdit4.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit4.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit4.ImageOptions.Images = Me.ImageCollection1
        Me.RepositoryItemCheckEdit4.Name = "RepositoryItemCheckEdit4"
        '
        'cl_PipeColor
        '
        Me.cl_PipeColor.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_PipeColor.AppearanceHeader.Options.UseForeColor = True
        Me.cl_PipeColor.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeColor.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeColor.Caption = "Color"
        Me.cl_PipeColor.ColumnEdit = Me.RepositoryItemColorEdit1
        Me.cl_PipeColor.FieldName = "Color"
        Me.cl_PipeColor.MaxWidth = 50
        Me.cl_PipeColor.MinWidth = 50
        Me.cl_PipeColor.Name = "cl_PipeColor"
        Me.cl_PipeColor.OptionsColumn.AllowSort = True
        Me.cl_PipeColor.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeColor.OptionsFilter.AllowFilter = False
        Me.cl_PipeColor.ShowButtonMode = DevExpress.XtraTreeList.ShowButtonModeEnum.ShowAlways
        Me.cl_PipeColor.SortMode = DevExpress.XtraGrid.ColumnSortMode.Value
        Me.cl_PipeColor.ToolTip = "Change layer color for all selected pipes"
        Me.cl_PipeColor.Visible = True
        Me.cl_PipeColor.VisibleIndex = 3
        Me.cl_PipeColor.Width = 50
        '
        'RepositoryItemColorEdit1
        '
        Me.RepositoryItemColorEdit1.AutoHeight = False
        Me.RepositoryItemColorEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.RepositoryItemColorEdit1.Name = "RepositoryItemColorEdit1"
        '
        'cl_PipeThickness
        '
        Me.cl_PipeThickness.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_PipeThickness.AppearanceHeader.Options.UseForeColor = True
        Me.cl_PipeThickness.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeThickness.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeThickness.Caption = "Thickness"
        Me.cl_PipeThickness.ColumnEdit = Me.RepositoryItemTrackBar1
        Me.cl_PipeThickness.FieldName = "Thickness"
        Me.cl_PipeThickness.MaxWidth = 60
        Me.cl_PipeThickness.MinWidth = 60
        Me.cl_PipeThickness.Name = "cl_PipeThickness"
        Me.cl_PipeThickness.OptionsColumn.AllowSort = True
        Me.cl_PipeThickness.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeThickness.OptionsFilter.AllowFilter = False
        Me.cl_PipeThickness.ToolTip = "Change layer thickness for all selected pipes"
        Me.cl_PipeThickness.UnboundDataType = GetType(Integer)
        Me.cl_PipeThickness.Visible = True
        Me.cl_PipeThickness.VisibleIndex = 4
        Me.cl_PipeThickness.Width = 60
        '
        'RepositoryItemTrackBar1
        '
        Me.RepositoryItemTrackBar1.LabelAppearance.Options.UseTextOptions = True
        Me.RepositoryItemTrackBar1.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemTrackBar1.LargeChange = 2
        Me.RepositoryItemTrackBar1.Minimum = 1
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        Me.RepositoryItemTrackBar1.TickFrequency = 2
        '
        'mPipeSelection
        '
        Me.mPipeSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPipe_All, Me.mPipe_None, Me.mPipe_Invert, Me.mPipe_Wksp, Me.ToolStripSeparator1, Me.mPipe_Special, Me.mPipe_ShownOnLayer})
        Me.mPipeSelection.Name = "mPipeSelection"
        Me.mPipeSelection.Size = New System.Drawing.Size(188, 142)
        '
        'mPipe_All
        '
        Me.mPipe_All.Name = "mPipe_All"
        Me.mPipe_All.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_All.Text = "All"
        '
        'mPipe_None
        '
        Me.mPipe_None.Name = "mPipe_None"
        Me.mPipe_None.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_None.Text = "None"
        '
        'mPipe_Invert
        '
        Me.mPipe_Invert.Name = "mPipe_Invert"
        Me.mPipe_Invert.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_Invert.Text = "Invert"
        '
        'mPipe_Wksp
        '
        Me.mPipe_Wksp.Name = "mPipe_Wksp"
        Me.mPipe_Wksp.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_Wksp.Text = "Workspace"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'mPipe_Special
        '
        Me.mPipe_Special.Name = "mPipe_Special"
        Me.mPipe_Special.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_Special.Text = "Special..."
        '
        'mPipe_ShownOnLayer
        '
        Me.mPipe_ShownOnLayer.Name = "mPipe_ShownOnLayer"
        Me.mPipe_ShownOnLayer.Size = New System.Drawing.Size(187, 22)
        Me.mPipe_ShownOnLayer.Text = "Shown On Base Layer"
        '
        'RepositoryItemCheckEdit3
        '
        Me.RepositoryItemCheckEdit3.AutoHeight = False
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit3.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit3.ImageOptions.Images = Me.ImageCollection1
        Me.RepositoryItemCheckEdit3.Name = "RepositoryItemCheckEdit3"
        '
        'ToolStrip_PipeList
        '
        Me.ToolStrip_PipeList.AutoSize = False
        Me.ToolStrip_PipeList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_PipeList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_PipeList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_PipeList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_PipesAll, Me.tb_PipesNone, Me.tb_PipesInvert, Me.tb_PipesWorkspace, Me.tb_PipesSpecial, Me.tb_PipesShown})
        Me.ToolStrip_PipeList.Location = New System.Drawing.Point(4, 383)
        Me.ToolStrip_PipeList.Name = "ToolStrip_PipeList"
        Me.ToolStrip_PipeList.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_PipeList.Size = New System.Drawing.Size(386, 24)
        Me.ToolStrip_PipeList.TabIndex = 9
        Me.ToolStrip_PipeList.Text = "ToolStrip1"
        '
        'tb_PipesAll
        '
        Me.tb_PipesAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesAll.Name = "tb_PipesAll"
        Me.tb_PipesAll.Size = New System.Drawing.Size(25, 21)
        Me.tb_PipesAll.Text = "All"
        '
        'tb_PipesNone
        '
        Me.tb_PipesNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesNone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesNone.Name = "tb_PipesNone"
        Me.tb_PipesNone.Size = New System.Drawing.Size(40, 21)
        Me.tb_PipesNone.Text = "None"
        '
        'tb_PipesInvert
        '
        Me.tb_PipesInvert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesInvert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesInvert.Name = "tb_PipesInvert"
        Me.tb_PipesInvert.Size = New System.Drawing.Size(41, 21)
        Me.tb_PipesInvert.Text = "Invert"
        '
        'tb_PipesWorkspace
        '
        Me.tb_PipesWorkspace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesWorkspace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesWorkspace.Name = "tb_PipesWorkspace"
        Me.tb_PipesWorkspace.Size = New System.Drawing.Size(69, 21)
        Me.tb_PipesWorkspace.Text = "Workspace"
        '
        'tb_PipesSpecial
        '
        Me.tb_PipesSpecial.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesSpecial.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesSpecial.Name = "tb_PipesSpecial"
        Me.tb_PipesSpecial.Size = New System.Drawing.Size(57, 21)
        Me.tb_PipesSpecial.Text = "Special..."
        '
        'tb_PipesShown
        '
        Me.tb_PipesShown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_PipesShown.Image = CType(resources.GetObject("tb_PipesShown.Image"), System.Drawing.Image)
        Me.tb_PipesShown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_PipesShown.Name = "tb_PipesShown"
        Me.tb_PipesShown.Size = New System.Drawing.Size(47, 21)
        Me.tb_PipesShown.Text = "Shown"
        '
        'ToolStrip_PipesChecked
        '
        Me.ToolStrip_PipesChecked.AutoSize = False
        Me.ToolStrip_PipesChecked.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_PipesChecked.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_PipesChecked.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_PipesChecked.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ts_ShowCheckedPipes, Me.tb_ShowAllPipes, Me.tb_PipesChecked, Me.tb_DefaultsPipe})
        Me.ToolStrip_PipesChecked.Location = New System.Drawing.Point(4, 407)
        Me.ToolStrip_PipesChecked.Name = "ToolStrip_PipesChecked"
        Me.ToolStrip_PipesChecked.Size = New System.Drawing.Size(386, 24)
        Me.ToolStrip_PipesChecked.TabIndex = 89
        Me.ToolStrip_PipesChecked.Text = "ToolStrip2"
        '
        'ts_ShowCheckedPipes
        '
        Me.ts_ShowCheckedPipes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_ShowCheckedPipes.Image = My.Resources.Resources.aft16_showSelected
        Me.ts_ShowCheckedPipes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ts_ShowCheckedPipes.Name = "ts_ShowCheckedPipes"
        Me.ts_ShowCheckedPipes.Size = New System.Drawing.Size(24, 21)
        Me.ts_ShowCheckedPipes.Text = "Show Checked Only"
        '
        'tb_ShowAllPipes
        '
        Me.tb_ShowAllPipes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_ShowAllPipes.Image = My.Resources.Resources.aft16_showAll
        Me.tb_ShowAllPipes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_ShowAllPipes.Name = "tb_ShowAllPipes"
        Me.tb_ShowAllPipes.Size = New System.Drawing.Size(24, 21)
        Me.tb_ShowAllPipes.Text = "Show All"
        '
        'tb_PipesChecked
        '
        Me.tb_PipesChecked.ForeColor = System.Drawing.Color.Blue
        Me.tb_PipesChecked.Name = "tb_PipesChecked"
        Me.tb_PipesChecked.Size = New System.Drawing.Size(56, 21)
        Me.tb_PipesChecked.Text = "Checked:"
        '
        'tb_DefaultsPipe
        '
        Me.tb_DefaultsPipe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tb_DefaultsPipe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_DefaultsPipe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_DefaultsPipeUser, Me.tb_DefaultsPipeAFT, Me.tb_DefaultsPipeLayer})
        Me.tb_DefaultsPipe.Image = CType(resources.GetObject("tb_DefaultsPipe.Image"), System.Drawing.Image)
        Me.tb_DefaultsPipe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_DefaultsPipe.Name = "tb_DefaultsPipe"
        Me.tb_DefaultsPipe.Size = New System.Drawing.Size(133, 21)
        Me.tb_DefaultsPipe.Text = "Set Selected Pipes To:"
        Me.tb_DefaultsPipe.ToolTipText = "Apply settings to all selected pipes"
        '
        'tb_DefaultsPipeUser
        '
        Me.tb_DefaultsPipeUser.Name = "tb_DefaultsPipeUser"
        Me.tb_DefaultsPipeUser.Size = New System.Drawing.Size(169, 22)
        Me.tb_DefaultsPipeUser.Text = "User Defaults"
        '
        'tb_DefaultsPipeAFT
        '
        Me.tb_DefaultsPipeAFT.Name = "tb_DefaultsPipeAFT"
        Me.tb_DefaultsPipeAFT.Size = New System.Drawing.Size(169, 22)
        Me.tb_DefaultsPipeAFT.Text = "Fathom Defaults"
        '
        'tb_DefaultsPipeLayer
        '
        Me.tb_DefaultsPipeLayer.Name = "tb_DefaultsPipeLayer"
        Me.tb_DefaultsPipeLayer.Size = New System.Drawing.Size(169, 22)
        Me.tb_DefaultsPipeLayer.Text = "New Pipe Settings"
        '
        'pnl_ShowJcts
        '
        Me.pnl_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.BorderColorDark = System.Drawing.Color.Empty
        Me.pnl_ShowJcts.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnl_ShowJcts.Caption = "&Junctions in Layer"
        Me.pnl_ShowJcts.Controls.Add(Me.clh_chk_AllJctLabels)
        Me.pnl_ShowJcts.Controls.Add(Me.FLY_VariedPipeThicknessEdit)
        Me.pnl_ShowJcts.Controls.Add(Me.tbr_JctSizeHeader)
        Me.pnl_ShowJcts.Controls.Add(Me.clh_txt_FilterJcts)
        Me.pnl_ShowJcts.Controls.Add(Me.clr_JctColorHeader)
        Me.pnl_ShowJcts.Controls.Add(Me.clh_chk_AllJcts)
        Me.pnl_ShowJcts.Controls.Add(Me.TreeList_Jcts)
        Me.pnl_ShowJcts.Controls.Add(Me.ToolStrip_JctList)
        Me.pnl_ShowJcts.Controls.Add(Me.ToolStrip_JctsChecked)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_All)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_None)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.pnl_ShowJcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_ShowJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_ShowJcts.GradientAngle = 90.0!
        Me.pnl_ShowJcts.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.Location = New System.Drawing.Point(0, 0)
        Me.pnl_ShowJcts.Name = "pnl_ShowJcts"
        Me.pnl_ShowJcts.Padding = New System.Windows.Forms.Padding(4)
        Me.pnl_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_ShowJcts.Size = New System.Drawing.Size(405, 435)
        Me.pnl_ShowJcts.TabIndex = 13
        Me.pnl_ShowJcts.Text = "&Junctions in Layer"
        Me.pnl_ShowJcts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clh_chk_AllJctLabels
        '
        Me.clh_chk_AllJctLabels.Location = New System.Drawing.Point(308, 22)
        Me.clh_chk_AllJctLabels.Name = "clh_chk_AllJctLabels"
        Me.clh_chk_AllJctLabels.Properties.Caption = ""
        Me.clh_chk_AllJctLabels.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.clh_chk_AllJctLabels.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clh_chk_AllJctLabels.Properties.ImageOptions.ImageIndexChecked = 1
        Me.clh_chk_AllJctLabels.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.clh_chk_AllJctLabels.Properties.ImageOptions.Images = Me.ImageCollection1
        Me.clh_chk_AllJctLabels.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.clh_chk_AllJctLabels.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clh_chk_AllJctLabels.Size = New System.Drawing.Size(33, 20)
        Me.clh_chk_AllJctLabels.TabIndex = 91
        Me.clh_chk_AllJctLabels.ToolTip = "Show all selected pipe labels on this layer"
        Me.clh_chk_AllJctLabels.Visible = False
        '
        'FLY_VariedPipeThicknessEdit
        '
        Me.FLY_VariedPipeThicknessEdit.AnimationRate = 100
        Me.FLY_VariedPipeThicknessEdit.Appearance.BackColor = System.Drawing.Color.Black
        Me.FLY_VariedPipeThicknessEdit.Appearance.Options.UseBackColor = True
        Me.FLY_VariedPipeThicknessEdit.Controls.Add(Me.FLY_VariedPipeThicknessEditControl)
        Me.FLY_VariedPipeThicknessEdit.Location = New System.Drawing.Point(22, 92)
        Me.FLY_VariedPipeThicknessEdit.Name = "FLY_VariedPipeThicknessEdit"
        Me.FLY_VariedPipeThicknessEdit.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Bottom
        Me.FLY_VariedPipeThicknessEdit.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.Slide
        Me.FLY_VariedPipeThicknessEdit.OptionsBeakPanel.BackColor = System.Drawing.Color.Black
        Me.FLY_VariedPipeThicknessEdit.OptionsBeakPanel.BeakLocation = DevExpress.Utils.BeakPanelBeakLocation.Right
        Me.FLY_VariedPipeThicknessEdit.OptionsBeakPanel.CloseOnOuterClick = False
        Me.FLY_VariedPipeThicknessEdit.OptionsButtonPanel.ButtonPanelContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.FLY_VariedPipeThicknessEdit.OptionsButtonPanel.Buttons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.Utils.PeekFormButton(), New DevExpress.Utils.PeekFormButton()})
        Me.FLY_VariedPipeThicknessEdit.OwnerControl = Me.BTN_VariedPipeThicknessEdit
        Me.FLY_VariedPipeThicknessEdit.Size = New System.Drawing.Size(356, 156)
        Me.FLY_VariedPipeThicknessEdit.TabIndex = 87
        '
        'FLY_VariedPipeThicknessEditControl
        '
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.NUD_MaximumDiameter)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.NUD_MinimumDiameter)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.BTN_CloseFlyout)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.CHK_CustomVariance)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.Label2)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.Label1)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.tbr_maxThickness)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.tbr_minThickness)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_MaxThickness)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_MinThickness)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_Thickness)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.CMB_ThicknessUnits)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_Minimum)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_Maximum)
        Me.FLY_VariedPipeThicknessEditControl.Controls.Add(Me.LBL_Diameter)
        Me.FLY_VariedPipeThicknessEditControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLY_VariedPipeThicknessEditControl.FlyoutPanel = Me.FLY_VariedPipeThicknessEdit
        Me.FLY_VariedPipeThicknessEditControl.Location = New System.Drawing.Point(0, 0)
        Me.FLY_VariedPipeThicknessEditControl.Name = "FLY_VariedPipeThicknessEditControl"
        Me.FLY_VariedPipeThicknessEditControl.Size = New System.Drawing.Size(356, 156)
        Me.FLY_VariedPipeThicknessEditControl.TabIndex = 0
        '
        'NUD_MaximumDiameter
        '
        Me.NUD_MaximumDiameter.DecimalPlaces = 2
        Me.NUD_MaximumDiameter.Location = New System.Drawing.Point(170, 126)
        Me.NUD_MaximumDiameter.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NUD_MaximumDiameter.Minimum = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NUD_MaximumDiameter.Name = "NUD_MaximumDiameter"
        Me.NUD_MaximumDiameter.Size = New System.Drawing.Size(82, 20)
        Me.NUD_MaximumDiameter.TabIndex = 31
        Me.NUD_MaximumDiameter.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NUD_MinimumDiameter
        '
        Me.NUD_MinimumDiameter.DecimalPlaces = 2
        Me.NUD_MinimumDiameter.Location = New System.Drawing.Point(73, 126)
        Me.NUD_MinimumDiameter.Maximum = New Decimal(New Integer() {99999999, 0, 0, 131072})
        Me.NUD_MinimumDiameter.Name = "NUD_MinimumDiameter"
        Me.NUD_MinimumDiameter.Size = New System.Drawing.Size(82, 20)
        Me.NUD_MinimumDiameter.TabIndex = 30
        '
        'BTN_CloseFlyout
        '
        Me.BTN_CloseFlyout.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CloseFlyout.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CloseFlyout.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_CloseFlyout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CloseFlyout.Image = My.Resources.Resources.aft16_close
        Me.BTN_CloseFlyout.Location = New System.Drawing.Point(321, 5)
        Me.BTN_CloseFlyout.Name = "BTN_CloseFlyout"
        Me.BTN_CloseFlyout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CloseFlyout.Size = New System.Drawing.Size(30, 27)
        Me.BTN_CloseFlyout.TabIndex = 27
        Me.BTN_CloseFlyout.UseVisualStyleBackColor = False
        '
        'CHK_CustomVariance
        '
        Me.CHK_CustomVariance.AutoSize = True
        Me.CHK_CustomVariance.Location = New System.Drawing.Point(10, 88)
        Me.CHK_CustomVariance.Name = "CHK_CustomVariance"
        Me.CHK_CustomVariance.Size = New System.Drawing.Size(159, 17)
        Me.CHK_CustomVariance.TabIndex = 26
        Me.CHK_CustomVariance.Text = "Diameter Range Restriction:"
        Me.CHK_CustomVariance.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(185, 35)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Maximum"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(94, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Minimum"
        '
        'tbr_maxThickness
        '
        Me.tbr_maxThickness.EditValue = 7
        Me.tbr_maxThickness.Location = New System.Drawing.Point(176, 51)
        Me.tbr_maxThickness.Name = "tbr_maxThickness"
        Me.tbr_maxThickness.Properties.AutoSize = False
        Me.tbr_maxThickness.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_maxThickness.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_maxThickness.Properties.LargeChange = 2
        Me.tbr_maxThickness.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_maxThickness.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_maxThickness.Properties.Minimum = 1
        Me.tbr_maxThickness.Properties.TickFrequency = 2
        Me.tbr_maxThickness.Size = New System.Drawing.Size(62, 21)
        ToolTipTitleItem13.Text = "New Pipe Thickness"
        ToolTipItem13.Text = "When a new pipe is added to the Workspace, it's thickness on this layer will be s" & _
    "et to this value automatically."
        SuperToolTip7.Items.Add(ToolTipTitleItem13)
        SuperToolTip7.Items.Add(ToolTipItem13)
        Me.tbr_maxThickness.SuperTip = SuperToolTip7
        Me.tbr_maxThickness.TabIndex = 23
        Me.tbr_maxThickness.ToolTipController = Me.TTController_NewObjSettings
        Me.tbr_maxThickness.Value = 7
        '
        'TTController_NewObjSettings
        '
        Me.TTController_NewObjSettings.AutoPopDelay = 10000
        '
        'tbr_minThickness
        '
        Me.tbr_minThickness.EditValue = 1
        Me.tbr_minThickness.Location = New System.Drawing.Point(81, 51)
        Me.tbr_minThickness.Name = "tbr_minThickness"
        Me.tbr_minThickness.Properties.AutoSize = False
        Me.tbr_minThickness.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_minThickness.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_minThickness.Properties.LargeChange = 2
        Me.tbr_minThickness.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_minThickness.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_minThickness.Properties.Minimum = 1
        Me.tbr_minThickness.Properties.TickFrequency = 2
        Me.tbr_minThickness.Size = New System.Drawing.Size(62, 21)
        ToolTipTitleItem14.Text = "New Pipe Thickness"
        ToolTipItem14.Text = "When a new pipe is added to the Workspace, it's thickness on this layer will be s" & _
    "et to this value automatically."
        SuperToolTip8.Items.Add(ToolTipTitleItem14)
        SuperToolTip8.Items.Add(ToolTipItem14)
        Me.tbr_minThickness.SuperTip = SuperToolTip8
        Me.tbr_minThickness.TabIndex = 20
        Me.tbr_minThickness.ToolTipController = Me.TTController_NewObjSettings
        Me.tbr_minThickness.Value = 1
        '
        'LBL_MaxThickness
        '
        Me.LBL_MaxThickness.AutoSize = True
        Me.LBL_MaxThickness.Location = New System.Drawing.Point(239, 52)
        Me.LBL_MaxThickness.Name = "LBL_MaxThickness"
        Me.LBL_MaxThickness.Size = New System.Drawing.Size(13, 13)
        Me.LBL_MaxThickness.TabIndex = 22
        Me.LBL_MaxThickness.Text = "7"
        '
        'LBL_MinThickness
        '
        Me.LBL_MinThickness.AutoSize = True
        Me.LBL_MinThickness.Location = New System.Drawing.Point(142, 52)
        Me.LBL_MinThickness.Name = "LBL_MinThickness"
        Me.LBL_MinThickness.Size = New System.Drawing.Size(13, 13)
        Me.LBL_MinThickness.TabIndex = 21
        Me.LBL_MinThickness.Text = "1"
        '
        'LBL_Thickness
        '
        Me.LBL_Thickness.AutoSize = True
        Me.LBL_Thickness.Location = New System.Drawing.Point(19, 52)
        Me.LBL_Thickness.Name = "LBL_Thickness"
        Me.LBL_Thickness.Size = New System.Drawing.Size(56, 13)
        Me.LBL_Thickness.TabIndex = 19
        Me.LBL_Thickness.Text = "Thickness"
        '
        'CMB_ThicknessUnits
        '
        Me.CMB_ThicknessUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ThicknessUnits.FormattingEnabled = True
        Me.CMB_ThicknessUnits.Location = New System.Drawing.Point(258, 126)
        Me.CMB_ThicknessUnits.Name = "CMB_ThicknessUnits"
        Me.CMB_ThicknessUnits.Size = New System.Drawing.Size(79, 21)
        Me.CMB_ThicknessUnits.TabIndex = 12
        '
        'LBL_Minimum
        '
        Me.LBL_Minimum.AutoSize = True
        Me.LBL_Minimum.Location = New System.Drawing.Point(93, 108)
        Me.LBL_Minimum.Name = "LBL_Minimum"
        Me.LBL_Minimum.Size = New System.Drawing.Size(48, 13)
        Me.LBL_Minimum.TabIndex = 2
        Me.LBL_Minimum.Text = "Minimum"
        '
        'LBL_Maximum
        '
        Me.LBL_Maximum.AutoSize = True
        Me.LBL_Maximum.Location = New System.Drawing.Point(184, 108)
        Me.LBL_Maximum.Name = "LBL_Maximum"
        Me.LBL_Maximum.Size = New System.Drawing.Size(51, 13)
        Me.LBL_Maximum.TabIndex = 3
        Me.LBL_Maximum.Text = "Maximum"
        '
        'LBL_Diameter
        '
        Me.LBL_Diameter.AutoSize = True
        Me.LBL_Diameter.Location = New System.Drawing.Point(18, 128)
        Me.LBL_Diameter.Name = "LBL_Diameter"
        Me.LBL_Diameter.Size = New System.Drawing.Size(49, 13)
        Me.LBL_Diameter.TabIndex = 4
        Me.LBL_Diameter.Text = "Diameter"
        '
        'BTN_VariedPipeThicknessEdit
        '
        Me.BTN_VariedPipeThicknessEdit.Location = New System.Drawing.Point(129, 45)
        Me.BTN_VariedPipeThicknessEdit.Name = "BTN_VariedPipeThicknessEdit"
        Me.BTN_VariedPipeThicknessEdit.Size = New System.Drawing.Size(87, 23)
        Me.BTN_VariedPipeThicknessEdit.TabIndex = 90
        Me.BTN_VariedPipeThicknessEdit.Text = "Edit Variance"
        Me.BTN_VariedPipeThicknessEdit.UseVisualStyleBackColor = True
        '
        'tbr_JctSizeHeader
        '
        Me.tbr_JctSizeHeader.EditValue = 1
        Me.tbr_JctSizeHeader.Location = New System.Drawing.Point(195, 23)
        Me.tbr_JctSizeHeader.Name = "tbr_JctSizeHeader"
        Me.tbr_JctSizeHeader.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.tbr_JctSizeHeader.Properties.Appearance.Options.UseBackColor = True
        Me.tbr_JctSizeHeader.Properties.AutoSize = False
        Me.tbr_JctSizeHeader.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.tbr_JctSizeHeader.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_JctSizeHeader.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_JctSizeHeader.Properties.LargeChange = 2
        Me.tbr_JctSizeHeader.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_JctSizeHeader.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_JctSizeHeader.Properties.Maximum = 6
        Me.tbr_JctSizeHeader.Properties.Minimum = 1
        Me.tbr_JctSizeHeader.Size = New System.Drawing.Size(64, 18)
        Me.tbr_JctSizeHeader.TabIndex = 83
        Me.tbr_JctSizeHeader.Value = 1
        '
        'clh_txt_FilterJcts
        '
        Me.clh_txt_FilterJcts.Location = New System.Drawing.Point(4, 22)
        Me.clh_txt_FilterJcts.Name = "clh_txt_FilterJcts"
        Me.clh_txt_FilterJcts.Properties.AutoHeight = False
        Me.clh_txt_FilterJcts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton("Filter", -1, True, True, EditorButtonImageOptions2, False, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject2, "", Nothing, Nothing, True)})
        Me.clh_txt_FilterJcts.Properties.NullValuePrompt = "Filter"
        Me.clh_txt_FilterJcts.ShowToolTips = False
        Me.clh_txt_FilterJcts.Size = New System.Drawing.Size(109, 18)
        Me.clh_txt_FilterJcts.TabIndex = 84
        '
        'clr_JctColorHeader
        '
        Me.clr_JctColorHeader.EditValue = System.Drawing.Color.Empty
        Me.clr_JctColorHeader.Location = New System.Drawing.Point(150, 23)
        Me.clr_JctColorHeader.Name = "clr_JctColorHeader"
        Me.clr_JctColorHeader.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.clr_JctColorHeader.Properties.Appearance.Options.UseBackColor = True
        Me.clr_JctColorHeader.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clr_JctColorHeader.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.clr_JctColorHeader.Size = New System.Drawing.Size(41, 18)
        Me.clr_JctColorHeader.TabIndex = 80
        '
        'clh_chk_AllJcts
        '
        Me.clh_chk_AllJcts.Location = New System.Drawing.Point(265, 23)
        Me.clh_chk_AllJcts.Name = "clh_chk_AllJcts"
        Me.clh_chk_AllJcts.Properties.Caption = ""
        Me.clh_chk_AllJcts.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.clh_chk_AllJcts.Properties.ContentAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.clh_chk_AllJcts.Properties.ImageOptions.ImageIndexChecked = 1
        Me.clh_chk_AllJcts.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.clh_chk_AllJcts.Properties.ImageOptions.Images = Me.ImageCollection1
        Me.clh_chk_AllJcts.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.clh_chk_AllJcts.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.clh_chk_AllJcts.Size = New System.Drawing.Size(37, 20)
        Me.clh_chk_AllJcts.TabIndex = 85
        Me.clh_chk_AllJcts.ToolTip = "Show all selected junctions on this layer"
        Me.clh_chk_AllJcts.Visible = False
        '
        'TreeList_Jcts
        '
        Me.TreeList_Jcts.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Jcts.ColumnPanelRowHeight = 40
        Me.TreeList_Jcts.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_JctName, Me.cl_JctTag, Me.cl_JctIndex, Me.cl_JctVisibility, Me.cl_JctLabelVisibility, Me.cl_JctColor, Me.cl_JctSize})
        Me.TreeList_Jcts.ContextMenuStrip = Me.mJctSelection
        Me.TreeList_Jcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Jcts.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TreeList_Jcts.Location = New System.Drawing.Point(4, 4)
        Me.TreeList_Jcts.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Jcts.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Jcts.Name = "TreeList_Jcts"
        Me.TreeList_Jcts.BeginUnboundLoad()
        Me.TreeList_Jcts.AppendNode(New Object() {"Pump 1", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, -1)
        Me.TreeList_Jcts.AppendNode(New Object() {"Pump 2", Nothing, Nothing, Nothing, Nothing, Nothing, Nothing}, -1)
        Me.TreeList_Jcts.EndUnboundLoad()
        Me.TreeList_Jcts.OptionsCustomization.AllowBandMoving = False
        Me.TreeList_Jcts.OptionsCustomization.AllowBandResizing = False
        Me.TreeList_Jcts.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList_Jcts.OptionsCustomization.AllowFilter = False
        Me.TreeList_Jcts.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Jcts.OptionsFilter.AllowFilterEditor = False
        Me.TreeList_Jcts.OptionsFilter.AllowMRUFilterList = False
        Me.TreeList_Jcts.OptionsFind.AllowFindPanel = False
        Me.TreeList_Jcts.OptionsLayout.AddNewColumns = False
        Me.TreeList_Jcts.OptionsMenu.EnableColumnMenu = False
        Me.TreeList_Jcts.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList_Jcts.OptionsSelection.EnableAppearanceHotTrackedRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.TreeList_Jcts.OptionsSelection.MultiSelect = True
        Me.TreeList_Jcts.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Jcts.OptionsView.ShowButtons = False
        Me.TreeList_Jcts.OptionsView.ShowHorzLines = False
        Me.TreeList_Jcts.OptionsView.ShowIndicator = False
        Me.TreeList_Jcts.OptionsView.ShowRoot = False
        Me.TreeList_Jcts.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Jcts.OptionsView.ShowVertLines = False
        Me.TreeList_Jcts.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEdit1, Me.RepositoryItemTrackBar1, Me.RepositoryItemColorEdit2, Me.RepositoryItemTrackBar2, Me.RepositoryItemCheckEdit1, Me.RepositoryItemCheckEdit5})
        Me.TreeList_Jcts.Size = New System.Drawing.Size(397, 379)
        Me.TreeList_Jcts.TabIndex = 11
        '
        'cl_JctName
        '
        Me.cl_JctName.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctName.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctName.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctName.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctName.Caption = "Junctions"
        Me.cl_JctName.FieldName = "Junction"
        Me.cl_JctName.Name = "cl_JctName"
        Me.cl_JctName.OptionsColumn.AllowEdit = False
        Me.cl_JctName.OptionsFilter.AllowAutoFilter = False
        Me.cl_JctName.OptionsFilter.AllowFilter = False
        Me.cl_JctName.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_JctName.Visible = True
        Me.cl_JctName.VisibleIndex = 0
        Me.cl_JctName.Width = 237
        '
        'cl_JctTag
        '
        Me.cl_JctTag.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctTag.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctTag.Caption = "Tag"
        Me.cl_JctTag.FieldName = "Tag"
        Me.cl_JctTag.Name = "cl_JctTag"
        Me.cl_JctTag.OptionsColumn.AllowEdit = False
        Me.cl_JctTag.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.cl_JctTag.UnboundDataType = GetType(Integer)
        '
        'cl_JctIndex
        '
        Me.cl_JctIndex.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctIndex.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctIndex.Caption = "Index"
        Me.cl_JctIndex.FieldName = "Index"
        Me.cl_JctIndex.Name = "cl_JctIndex"
        Me.cl_JctIndex.OptionsColumn.AllowEdit = False
        Me.cl_JctIndex.UnboundDataType = GetType(Integer)
        '
        'cl_JctVisibility
        '
        Me.cl_JctVisibility.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctVisibility.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctVisibility.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctVisibility.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctVisibility.Caption = "Object"
        Me.cl_JctVisibility.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.cl_JctVisibility.FieldName = "cl_JctVisibility"
        Me.cl_JctVisibility.MaxWidth = 50
        Me.cl_JctVisibility.MinWidth = 50
        Me.cl_JctVisibility.Name = "cl_JctVisibility"
        Me.cl_JctVisibility.OptionsColumn.AllowSort = False
        Me.cl_JctVisibility.Visible = True
        Me.cl_JctVisibility.VisibleIndex = 1
        Me.cl_JctVisibility.Width = 50
        '
        'RepositoryItemCheckEdit1
        '
        Me.RepositoryItemCheckEdit1.AppearanceReadOnly.Options.UseImage = True
        Me.RepositoryItemCheckEdit1.AutoHeight = False
        Me.RepositoryItemCheckEdit1.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.Custom
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexChecked = 1
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexGrayed = 0
        Me.RepositoryItemCheckEdit1.ImageOptions.ImageIndexUnchecked = 0
        Me.RepositoryItemCheckEdit1.ImageOptions.Images = Me.ImageCollection1
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'cl_JctLabelVisibility
        '
        Me.cl_JctLabelVisibility.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctLabelVisibility.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctLabelVisibility.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctLabelVisibility.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctLabelVisibility.Caption = "Label"
        Me.cl_JctLabelVisibility.ColumnEdit = Me.RepositoryItemCheckEdit1
        Me.cl_JctLabelVisibility.FieldName = "cl_JctLabelVisibility"
        Me.cl_JctLabelVisibility.MaxWidth = 50
        Me.cl_JctLabelVisibility.MinWidth = 50
        Me.cl_JctLabelVisibility.Name = "cl_JctLabelVisibility"
        Me.cl_JctLabelVisibility.OptionsColumn.AllowSort = False
        Me.cl_JctLabelVisibility.Visible = True
        Me.cl_JctLabelVisibility.VisibleIndex = 2
        Me.cl_JctLabelVisibility.Width = 50
        '
        'cl_JctColor
        '
        Me.cl_JctColor.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctColor.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctColor.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctColor.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctColor.Caption = "Color"
        Me.cl_JctColor.ColumnEdit = Me.RepositoryItemColorEdit2
        Me.cl_JctColor.FieldName = "JctColor"
        Me.cl_JctColor.MaxWidth = 50
        Me.cl_JctColor.MinWidth = 50
        Me.cl_JctColor.Name = "cl_JctColor"
        Me.cl_JctColor.OptionsFilter.AllowAutoFilter = False
        Me.cl_JctColor.OptionsFilter.AllowFilter = False
        Me.cl_JctColor.ShowButtonMode = DevExpress.XtraTreeList.ShowButtonModeEnum.ShowAlways
        Me.cl_JctColor.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_JctColor.ToolTip = "Change layer color for all selected junctions"
        Me.cl_JctColor.Visible = True
        Me.cl_JctColor.VisibleIndex = 3
        Me.cl_JctColor.Width = 50
        '
        'RepositoryItemColorEdit2
        '
        Me.RepositoryItemColorEdit2.AutoHeight = False
        Me.RepositoryItemColorEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.RepositoryItemColorEdit2.Name = "RepositoryItemColorEdit2"
        '
        'cl_JctSize
        '
        Me.cl_JctSize.AppearanceHeader.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cl_JctSize.AppearanceHeader.Options.UseForeColor = True
        Me.cl_JctSize.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctSize.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctSize.Caption = "Size"
        Me.cl_JctSize.ColumnEdit = Me.RepositoryItemTrackBar2
        Me.cl_JctSize.FieldName = "JctSize"
        Me.cl_JctSize.MaxWidth = 60
        Me.cl_JctSize.MinWidth = 60
        Me.cl_JctSize.Name = "cl_JctSize"
        Me.cl_JctSize.OptionsFilter.AllowAutoFilter = False
        Me.cl_JctSize.OptionsFilter.AllowFilter = False
        Me.cl_JctSize.ToolTip = "Change layer size for all selected junctions"
        Me.cl_JctSize.Visible = True
        Me.cl_JctSize.VisibleIndex = 4
        Me.cl_JctSize.Width = 60
        '
        'RepositoryItemTrackBar2
        '
        Me.RepositoryItemTrackBar2.LabelAppearance.Options.UseTextOptions = True
        Me.RepositoryItemTrackBar2.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemTrackBar2.LargeChange = 1
        Me.RepositoryItemTrackBar2.Maximum = 6
        Me.RepositoryItemTrackBar2.Minimum = 1
        Me.RepositoryItemTrackBar2.Name = "RepositoryItemTrackBar2"
        '
        'mJctSelection
        '
        Me.mJctSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mJct_All, Me.mJct_None, Me.mJct_Invert, Me.mJct_Wksp, Me.ToolStripSeparator2, Me.mJct_Special, Me.mJct_ShownOnLayer})
        Me.mJctSelection.Name = "mJctSelection"
        Me.mJctSelection.Size = New System.Drawing.Size(188, 142)
        '
        'mJct_All
        '
        Me.mJct_All.Name = "mJct_All"
        Me.mJct_All.Size = New System.Drawing.Size(187, 22)
        Me.mJct_All.Text = "All"
        '
        'mJct_None
        '
        Me.mJct_None.Name = "mJct_None"
        Me.mJct_None.Size = New System.Drawing.Size(187, 22)
        Me.mJct_None.Text = "None"
        '
        'mJct_Invert
        '
        Me.mJct_Invert.Name = "mJct_Invert"
        Me.mJct_Invert.Size = New System.Drawing.Size(187, 22)
        Me.mJct_Invert.Text = "Invert"
        '
        'mJct_Wksp
        '
        Me.mJct_Wksp.Name = "mJct_Wksp"
        Me.mJct_Wksp.Size = New System.Drawing.Size(187, 22)
        Me.mJct_Wksp.Text = "Workspace"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(184, 6)
        '
        'mJct_Special
        '
        Me.mJct_Special.Name = "mJct_Special"
        Me.mJct_Special.Size = New System.Drawing.Size(187, 22)
        Me.mJct_Special.Text = "Special..."
        '
        'mJct_ShownOnLayer
        '
        Me.mJct_ShownOnLayer.Name = "mJct_ShownOnLayer"
        Me.mJct_ShownOnLayer.Size = New System.Drawing.Size(187, 22)
        Me.mJct_ShownOnLayer.Text = "Shown On Base Layer"
        '
        'RepositoryItemCheckEdit5
        '
        Me.RepositoryItemCheckEdit5.AutoHeight = False
        Me.RepositoryItemCheckEdit5.Name = "RepositoryItemCheckEdit5"
        '
        'ToolStrip_JctList
        '
        Me.ToolStrip_JctList.AutoSize = False
        Me.ToolStrip_JctList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_JctList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_JctList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_JctList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_JctsAll, Me.tb_JctsNone, Me.tb_JctsInvert, Me.tb_JctsWorkspace, Me.tb_JunctionsSpecial, Me.tb_JctsShown})
        Me.ToolStrip_JctList.Location = New System.Drawing.Point(4, 383)
        Me.ToolStrip_JctList.Name = "ToolStrip_JctList"
        Me.ToolStrip_JctList.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_JctList.Size = New System.Drawing.Size(397, 24)
        Me.ToolStrip_JctList.TabIndex = 10
        Me.ToolStrip_JctList.Text = "ToolStrip2"
        '
        'tb_JctsAll
        '
        Me.tb_JctsAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JctsAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JctsAll.Name = "tb_JctsAll"
        Me.tb_JctsAll.Size = New System.Drawing.Size(25, 21)
        Me.tb_JctsAll.Text = "All"
        '
        'tb_JctsNone
        '
        Me.tb_JctsNone.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JctsNone.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JctsNone.Name = "tb_JctsNone"
        Me.tb_JctsNone.Size = New System.Drawing.Size(40, 21)
        Me.tb_JctsNone.Text = "None"
        '
        'tb_JctsInvert
        '
        Me.tb_JctsInvert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JctsInvert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JctsInvert.Name = "tb_JctsInvert"
        Me.tb_JctsInvert.Size = New System.Drawing.Size(41, 21)
        Me.tb_JctsInvert.Text = "Invert"
        '
        'tb_JctsWorkspace
        '
        Me.tb_JctsWorkspace.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JctsWorkspace.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JctsWorkspace.Name = "tb_JctsWorkspace"
        Me.tb_JctsWorkspace.Size = New System.Drawing.Size(69, 21)
        Me.tb_JctsWorkspace.Text = "Workspace"
        '
        'tb_JunctionsSpecial
        '
        Me.tb_JunctionsSpecial.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JunctionsSpecial.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JunctionsSpecial.Name = "tb_JunctionsSpecial"
        Me.tb_JunctionsSpecial.Size = New System.Drawing.Size(57, 21)
        Me.tb_JunctionsSpecial.Text = "Special..."
        '
        'tb_JctsShown
        '
        Me.tb_JctsShown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_JctsShown.Image = CType(resources.GetObject("tb_JctsShown.Image"), System.Drawing.Image)
        Me.tb_JctsShown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_JctsShown.Name = "tb_JctsShown"
        Me.tb_JctsShown.Size = New System.Drawing.Size(47, 21)
        Me.tb_JctsShown.Text = "Shown"
        '
        'ToolStrip_JctsChecked
        '
        Me.ToolStrip_JctsChecked.AutoSize = False
        Me.ToolStrip_JctsChecked.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_JctsChecked.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_JctsChecked.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_JctsChecked.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_ShowCheckedJcts, Me.tb_ShowAllJcts, Me.tb_JctsChecked, Me.tb_DefaultsJct})
        Me.ToolStrip_JctsChecked.Location = New System.Drawing.Point(4, 407)
        Me.ToolStrip_JctsChecked.Name = "ToolStrip_JctsChecked"
        Me.ToolStrip_JctsChecked.Size = New System.Drawing.Size(397, 24)
        Me.ToolStrip_JctsChecked.TabIndex = 86
        Me.ToolStrip_JctsChecked.Text = "ToolStrip1"
        '
        'tb_ShowCheckedJcts
        '
        Me.tb_ShowCheckedJcts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_ShowCheckedJcts.Image = My.Resources.Resources.aft16_showSelected
        Me.tb_ShowCheckedJcts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_ShowCheckedJcts.Name = "tb_ShowCheckedJcts"
        Me.tb_ShowCheckedJcts.Size = New System.Drawing.Size(24, 21)
        Me.tb_ShowCheckedJcts.Text = "Show Checked Only"
        '
        'tb_ShowAllJcts
        '
        Me.tb_ShowAllJcts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tb_ShowAllJcts.Image = My.Resources.Resources.aft16_showAll
        Me.tb_ShowAllJcts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_ShowAllJcts.Name = "tb_ShowAllJcts"
        Me.tb_ShowAllJcts.Size = New System.Drawing.Size(24, 21)
        Me.tb_ShowAllJcts.Text = "Show All"
        '
        'tb_JctsChecked
        '
        Me.tb_JctsChecked.ForeColor = System.Drawing.Color.Blue
        Me.tb_JctsChecked.Name = "tb_JctsChecked"
        Me.tb_JctsChecked.Size = New System.Drawing.Size(56, 21)
        Me.tb_JctsChecked.Text = "Checked:"
        '
        'tb_DefaultsJct
        '
        Me.tb_DefaultsJct.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tb_DefaultsJct.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_DefaultsJct.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_DefaultsJctUser, Me.tb_DefaultsJctAFT, Me.tb_DefaultsJctLayer})
        Me.tb_DefaultsJct.Image = CType(resources.GetObject("tb_DefaultsJct.Image"), System.Drawing.Image)
        Me.tb_DefaultsJct.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_DefaultsJct.Name = "tb_DefaultsJct"
        Me.tb_DefaultsJct.Size = New System.Drawing.Size(155, 21)
        Me.tb_DefaultsJct.Text = "Set Selected Junctions To:"
        Me.tb_DefaultsJct.ToolTipText = "Apply settings to all selected junctions"
        '
        'tb_DefaultsJctUser
        '
        Me.tb_DefaultsJctUser.Name = "tb_DefaultsJctUser"
        Me.tb_DefaultsJctUser.Size = New System.Drawing.Size(191, 22)
        Me.tb_DefaultsJctUser.Text = "User Defaults"
        '
        'tb_DefaultsJctAFT
        '
        Me.tb_DefaultsJctAFT.Name = "tb_DefaultsJctAFT"
        Me.tb_DefaultsJctAFT.Size = New System.Drawing.Size(191, 22)
        Me.tb_DefaultsJctAFT.Text = "Fathom Defaults"
        '
        'tb_DefaultsJctLayer
        '
        Me.tb_DefaultsJctLayer.Name = "tb_DefaultsJctLayer"
        Me.tb_DefaultsJctLayer.Size = New System.Drawing.Size(191, 22)
        Me.tb_DefaultsJctLayer.Text = "New Junction Settings"
        '
        'BTN_SelectJcts_All
        '
        Me.BTN_SelectJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_All.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTN_SelectJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_All.Location = New System.Drawing.Point(8, 278)
        Me.BTN_SelectJcts_All.Name = "BTN_SelectJcts_All"
        Me.BTN_SelectJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_All.Size = New System.Drawing.Size(26, 22)
        Me.BTN_SelectJcts_All.TabIndex = 1
        Me.BTN_SelectJcts_All.Tag = "0"
        Me.BTN_SelectJcts_All.Text = "All"
        Me.BTN_SelectJcts_All.UseVisualStyleBackColor = False
        Me.BTN_SelectJcts_All.Visible = False
        '
        'BTN_SelectJcts_None
        '
        Me.BTN_SelectJcts_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_None.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTN_SelectJcts_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_None.Location = New System.Drawing.Point(33, 278)
        Me.BTN_SelectJcts_None.Name = "BTN_SelectJcts_None"
        Me.BTN_SelectJcts_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectJcts_None.TabIndex = 2
        Me.BTN_SelectJcts_None.Tag = "1"
        Me.BTN_SelectJcts_None.Text = "N&one"
        Me.BTN_SelectJcts_None.UseVisualStyleBackColor = False
        Me.BTN_SelectJcts_None.Visible = False
        '
        'BTN_SelectJcts_Invert
        '
        Me.BTN_SelectJcts_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJcts_Invert.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.BTN_SelectJcts_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJcts_Invert.Location = New System.Drawing.Point(73, 278)
        Me.BTN_SelectJcts_Invert.Name = "BTN_SelectJcts_Invert"
        Me.BTN_SelectJcts_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJcts_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectJcts_Invert.TabIndex = 3
        Me.BTN_SelectJcts_Invert.Tag = "2"
        Me.BTN_SelectJcts_Invert.Text = "Invert"
        Me.BTN_SelectJcts_Invert.UseVisualStyleBackColor = False
        Me.BTN_SelectJcts_Invert.Visible = False
        '
        'tab_PipesAndJunctions
        '
        Me.tab_PipesAndJunctions.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.tab_PipesAndJunctions.Appearance.PageClient.Options.UseBackColor = True
        Me.tab_PipesAndJunctions.Controls.Add(Me.pnl_PipesAndJcts)
        Me.tab_PipesAndJunctions.Name = "tab_PipesAndJunctions"
        Me.tab_PipesAndJunctions.Size = New System.Drawing.Size(1136, 108)
        Me.tab_PipesAndJunctions.TabVisible = True
        '
        'pnl_PipesAndJcts
        '
        Me.pnl_PipesAndJcts.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_PipesAndJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnl_PipesAndJcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_PipesAndJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pnl_PipesAndJcts.Location = New System.Drawing.Point(0, 0)
        Me.pnl_PipesAndJcts.Name = "pnl_PipesAndJcts"
        Me.pnl_PipesAndJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pnl_PipesAndJcts.Size = New System.Drawing.Size(1136, 108)
        Me.pnl_PipesAndJcts.TabIndex = 0
        '
        'pnl_Cat2
        '
        Me.pnl_Cat2.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Cat2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Cat2.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cat2.Name = "pnl_Cat2"
        Me.pnl_Cat2.Size = New System.Drawing.Size(524, 108)
        Me.pnl_Cat2.TabIndex = 0
        '
        'pnl_Labels
        '
        Me.pnl_Labels.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Labels.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Labels.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Labels.Name = "pnl_Labels"
        Me.pnl_Labels.Size = New System.Drawing.Size(524, 108)
        Me.pnl_Labels.TabIndex = 0
        '
        'pnl_Cat4
        '
        Me.pnl_Cat4.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_Cat4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Cat4.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Cat4.Name = "pnl_Cat4"
        Me.pnl_Cat4.Size = New System.Drawing.Size(524, 108)
        Me.pnl_Cat4.TabIndex = 1
        '
        'FRM_EventTab_FirstEvent
        '
        Me.FRM_EventTab_FirstEvent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EventTab_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_EventTab_FirstEvent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_EventTab_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(0, 0)
        Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
        Me.FRM_EventTab_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(538, 72)
        Me.FRM_EventTab_FirstEvent.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AftPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.Panel1.Size = New System.Drawing.Size(823, 92)
        Me.Panel1.TabIndex = 15
        '
        'AftPanel1
        '
        Me.AftPanel1.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.BTN_VariedPipeThicknessEdit)
        Me.AftPanel1.Controls.Add(Me.Divider)
        Me.AftPanel1.Controls.Add(Me.IMG_LabelMatchHelp)
        Me.AftPanel1.Controls.Add(Me.IMG_NewObjSettingsHelp)
        Me.AftPanel1.Controls.Add(Me.btn_Defaults)
        Me.AftPanel1.Controls.Add(Me.CHK_MatchConnectedObjects)
        Me.AftPanel1.Controls.Add(Me.IMG_ListFromAllScenariosHelp)
        Me.AftPanel1.Controls.Add(Me.IMG_PipeThicknessVarianceHelp)
        Me.AftPanel1.Controls.Add(Me.chk_ShowOtherScenarioObjects)
        Me.AftPanel1.Controls.Add(Me.lbl_JctSizeDefaultValue)
        Me.AftPanel1.Controls.Add(Me.CHK_VariedPipeThickness)
        Me.AftPanel1.Controls.Add(Me.lbl_PipeThicknessDefaultValue)
        Me.AftPanel1.Controls.Add(Me.clr_PipeColorDefault)
        Me.AftPanel1.Controls.Add(Me.lbl_JctSizeDefault)
        Me.AftPanel1.Controls.Add(Me.tbr_JctSizeDefault)
        Me.AftPanel1.Controls.Add(Me.lbl_PipeColorDefault)
        Me.AftPanel1.Controls.Add(Me.lbl_PipeThicknessDefault)
        Me.AftPanel1.Controls.Add(Me.tbr_PipeThicknessDefault)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(10, 13)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Size = New System.Drawing.Size(803, 79)
        Me.AftPanel1.TabIndex = 15
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Divider
        '
        Me.Divider.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Divider.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Divider.Location = New System.Drawing.Point(7, 36)
        Me.Divider.Name = "Divider"
        Me.Divider.Size = New System.Drawing.Size(790, 2)
        Me.Divider.TabIndex = 91
        '
        'IMG_LabelMatchHelp
        '
        Me.IMG_LabelMatchHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_LabelMatchHelp.Location = New System.Drawing.Point(746, 49)
        Me.IMG_LabelMatchHelp.Name = "IMG_LabelMatchHelp"
        Me.IMG_LabelMatchHelp.Size = New System.Drawing.Size(17, 20)
        Me.IMG_LabelMatchHelp.TabIndex = 92
        Me.IMG_LabelMatchHelp.TabStop = False
        '
        'IMG_NewObjSettingsHelp
        '
        Me.IMG_NewObjSettingsHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_NewObjSettingsHelp.Location = New System.Drawing.Point(570, 10)
        Me.IMG_NewObjSettingsHelp.Name = "IMG_NewObjSettingsHelp"
        Me.IMG_NewObjSettingsHelp.Size = New System.Drawing.Size(17, 18)
        Me.IMG_NewObjSettingsHelp.TabIndex = 10
        Me.IMG_NewObjSettingsHelp.TabStop = False
        '
        'btn_Defaults
        '
        Me.btn_Defaults.ContextMenuStrip = Me.mDefaults
        Me.btn_Defaults.Location = New System.Drawing.Point(695, 7)
        Me.btn_Defaults.Name = "btn_Defaults"
        Me.btn_Defaults.Size = New System.Drawing.Size(73, 23)
        Me.btn_Defaults.SplitMenu = Nothing
        Me.btn_Defaults.SplitMenuStrip = Me.mDefaults
        Me.btn_Defaults.TabIndex = 9
        Me.btn_Defaults.Text = "   Defaults"
        Me.btn_Defaults.UseVisualStyleBackColor = False
        '
        'mDefaults
        '
        Me.mDefaults.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mDefaults.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.m_DefaultsUser, Me.m_DefaultsAFT})
        Me.mDefaults.Name = "mDefaults"
        Me.mDefaults.Size = New System.Drawing.Size(357, 48)
        '
        'm_DefaultsUser
        '
        Me.m_DefaultsUser.Name = "m_DefaultsUser"
        Me.m_DefaultsUser.Size = New System.Drawing.Size(356, 22)
        Me.m_DefaultsUser.Text = "Load New Pipe/Junction Settings From User Defaults"
        '
        'm_DefaultsAFT
        '
        Me.m_DefaultsAFT.Name = "m_DefaultsAFT"
        Me.m_DefaultsAFT.Size = New System.Drawing.Size(356, 22)
        Me.m_DefaultsAFT.Text = "Reset New Pipe/Junction Settings To Fathom Defaults"
        '
        'CHK_MatchConnectedObjects
        '
        Me.CHK_MatchConnectedObjects.AutoSize = True
        Me.CHK_MatchConnectedObjects.Checked = True
        Me.CHK_MatchConnectedObjects.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_MatchConnectedObjects.Location = New System.Drawing.Point(501, 49)
        Me.CHK_MatchConnectedObjects.Name = "CHK_MatchConnectedObjects"
        Me.CHK_MatchConnectedObjects.Size = New System.Drawing.Size(247, 17)
        Me.CHK_MatchConnectedObjects.TabIndex = 91
        Me.CHK_MatchConnectedObjects.Text = "Force Shown Labels To Match Shown Objects"
        Me.CHK_MatchConnectedObjects.UseVisualStyleBackColor = True
        '
        'IMG_ListFromAllScenariosHelp
        '
        Me.IMG_ListFromAllScenariosHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_ListFromAllScenariosHelp.Location = New System.Drawing.Point(467, 49)
        Me.IMG_ListFromAllScenariosHelp.Name = "IMG_ListFromAllScenariosHelp"
        Me.IMG_ListFromAllScenariosHelp.Size = New System.Drawing.Size(20, 17)
        Me.IMG_ListFromAllScenariosHelp.TabIndex = 11
        Me.IMG_ListFromAllScenariosHelp.TabStop = False
        '
        'IMG_PipeThicknessVarianceHelp
        '
        Me.IMG_PipeThicknessVarianceHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_PipeThicknessVarianceHelp.Location = New System.Drawing.Point(219, 48)
        Me.IMG_PipeThicknessVarianceHelp.Name = "IMG_PipeThicknessVarianceHelp"
        Me.IMG_PipeThicknessVarianceHelp.Size = New System.Drawing.Size(17, 18)
        Me.IMG_PipeThicknessVarianceHelp.TabIndex = 11
        Me.IMG_PipeThicknessVarianceHelp.TabStop = False
        '
        'chk_ShowOtherScenarioObjects
        '
        Me.chk_ShowOtherScenarioObjects.AutoSize = True
        Me.chk_ShowOtherScenarioObjects.Location = New System.Drawing.Point(254, 49)
        Me.chk_ShowOtherScenarioObjects.Name = "chk_ShowOtherScenarioObjects"
        Me.chk_ShowOtherScenarioObjects.Size = New System.Drawing.Size(215, 17)
        Me.chk_ShowOtherScenarioObjects.TabIndex = 8
        Me.chk_ShowOtherScenarioObjects.Text = "List Pipes && Junctions from All Scenarios"
        Me.chk_ShowOtherScenarioObjects.UseVisualStyleBackColor = True
        '
        'lbl_JctSizeDefaultValue
        '
        Me.lbl_JctSizeDefaultValue.AutoSize = True
        Me.lbl_JctSizeDefaultValue.Location = New System.Drawing.Point(522, 12)
        Me.lbl_JctSizeDefaultValue.Name = "lbl_JctSizeDefaultValue"
        Me.lbl_JctSizeDefaultValue.Size = New System.Drawing.Size(19, 13)
        Me.lbl_JctSizeDefaultValue.TabIndex = 6
        Me.lbl_JctSizeDefaultValue.Text = "10"
        '
        'CHK_VariedPipeThickness
        '
        Me.CHK_VariedPipeThickness.AutoSize = True
        Me.CHK_VariedPipeThickness.Location = New System.Drawing.Point(11, 49)
        Me.CHK_VariedPipeThickness.Name = "CHK_VariedPipeThickness"
        Me.CHK_VariedPipeThickness.Size = New System.Drawing.Size(123, 17)
        Me.CHK_VariedPipeThickness.TabIndex = 91
        Me.CHK_VariedPipeThickness.Text = "Vary Pipe Thickness"
        Me.CHK_VariedPipeThickness.UseVisualStyleBackColor = True
        '
        'lbl_PipeThicknessDefaultValue
        '
        Me.lbl_PipeThicknessDefaultValue.AutoSize = True
        Me.lbl_PipeThicknessDefaultValue.Location = New System.Drawing.Point(323, 11)
        Me.lbl_PipeThicknessDefaultValue.Name = "lbl_PipeThicknessDefaultValue"
        Me.lbl_PipeThicknessDefaultValue.Size = New System.Drawing.Size(19, 13)
        Me.lbl_PipeThicknessDefaultValue.TabIndex = 5
        Me.lbl_PipeThicknessDefaultValue.Text = "10"
        '
        'clr_PipeColorDefault
        '
        Me.clr_PipeColorDefault.EditValue = System.Drawing.Color.Empty
        Me.clr_PipeColorDefault.Location = New System.Drawing.Point(91, 10)
        Me.clr_PipeColorDefault.Name = "clr_PipeColorDefault"
        Me.clr_PipeColorDefault.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.clr_PipeColorDefault.Properties.Appearance.Options.UseBackColor = True
        Me.clr_PipeColorDefault.Properties.AutomaticColor = System.Drawing.Color.Black
        Me.clr_PipeColorDefault.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.clr_PipeColorDefault.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.clr_PipeColorDefault.Size = New System.Drawing.Size(46, 18)
        ToolTipTitleItem7.Text = "New Pipe Color"
        ToolTipItem7.Text = "When a new pipe is added to the Workspace, it's color on this layer will be set t" & _
    "o this color automatically."
        SuperToolTip5.Items.Add(ToolTipTitleItem7)
        SuperToolTip5.Items.Add(ToolTipItem7)
        Me.clr_PipeColorDefault.SuperTip = SuperToolTip5
        Me.clr_PipeColorDefault.TabIndex = 4
        Me.clr_PipeColorDefault.ToolTipController = Me.TTController_NewObjSettings
        '
        'lbl_JctSizeDefault
        '
        Me.lbl_JctSizeDefault.AutoSize = True
        Me.lbl_JctSizeDefault.Location = New System.Drawing.Point(359, 12)
        Me.lbl_JctSizeDefault.Name = "lbl_JctSizeDefault"
        Me.lbl_JctSizeDefault.Size = New System.Drawing.Size(98, 13)
        Me.lbl_JctSizeDefault.TabIndex = 2
        Me.lbl_JctSizeDefault.Text = "New Junction Size:"
        '
        'tbr_JctSizeDefault
        '
        Me.tbr_JctSizeDefault.EditValue = 1
        Me.tbr_JctSizeDefault.Location = New System.Drawing.Point(460, 10)
        Me.tbr_JctSizeDefault.Name = "tbr_JctSizeDefault"
        Me.tbr_JctSizeDefault.Properties.AutoSize = False
        Me.tbr_JctSizeDefault.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_JctSizeDefault.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_JctSizeDefault.Properties.LargeChange = 1
        Me.tbr_JctSizeDefault.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_JctSizeDefault.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_JctSizeDefault.Properties.Maximum = 6
        Me.tbr_JctSizeDefault.Properties.Minimum = 1
        Me.tbr_JctSizeDefault.Size = New System.Drawing.Size(62, 21)
        ToolTipTitleItem8.Text = "New Junction Size"
        ToolTipItem8.Text = "When a new junction is added to the Workspace, it's size on this layer will be se" & _
    "t to this value automatically."
        SuperToolTip6.Items.Add(ToolTipTitleItem8)
        SuperToolTip6.Items.Add(ToolTipItem8)
        Me.tbr_JctSizeDefault.SuperTip = SuperToolTip6
        Me.tbr_JctSizeDefault.TabIndex = 1
        Me.tbr_JctSizeDefault.ToolTipController = Me.TTController_NewObjSettings
        Me.tbr_JctSizeDefault.Value = 1
        '
        'lbl_PipeColorDefault
        '
        Me.lbl_PipeColorDefault.AutoSize = True
        Me.lbl_PipeColorDefault.Location = New System.Drawing.Point(8, 12)
        Me.lbl_PipeColorDefault.Name = "lbl_PipeColorDefault"
        Me.lbl_PipeColorDefault.Size = New System.Drawing.Size(83, 13)
        Me.lbl_PipeColorDefault.TabIndex = 3
        Me.lbl_PipeColorDefault.Text = "New Pipe Color:"
        '
        'lbl_PipeThicknessDefault
        '
        Me.lbl_PipeThicknessDefault.AutoSize = True
        Me.lbl_PipeThicknessDefault.Location = New System.Drawing.Point(152, 12)
        Me.lbl_PipeThicknessDefault.Name = "lbl_PipeThicknessDefault"
        Me.lbl_PipeThicknessDefault.Size = New System.Drawing.Size(108, 13)
        Me.lbl_PipeThicknessDefault.TabIndex = 1
        Me.lbl_PipeThicknessDefault.Text = "New Pipe Thickness:"
        '
        'tbr_PipeThicknessDefault
        '
        Me.tbr_PipeThicknessDefault.EditValue = 1
        Me.tbr_PipeThicknessDefault.Location = New System.Drawing.Point(261, 9)
        Me.tbr_PipeThicknessDefault.Name = "tbr_PipeThicknessDefault"
        Me.tbr_PipeThicknessDefault.Properties.AutoSize = False
        Me.tbr_PipeThicknessDefault.Properties.LabelAppearance.Options.UseTextOptions = True
        Me.tbr_PipeThicknessDefault.Properties.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.tbr_PipeThicknessDefault.Properties.LargeChange = 2
        Me.tbr_PipeThicknessDefault.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.tbr_PipeThicknessDefault.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tbr_PipeThicknessDefault.Properties.Minimum = 1
        Me.tbr_PipeThicknessDefault.Properties.TickFrequency = 2
        Me.tbr_PipeThicknessDefault.Size = New System.Drawing.Size(62, 21)
        ToolTipTitleItem15.Text = "New Pipe Thickness"
        ToolTipItem15.Text = "When a new pipe is added to the Workspace, it's thickness on this layer will be s" & _
    "et to this value automatically."
        SuperToolTip9.Items.Add(ToolTipTitleItem15)
        SuperToolTip9.Items.Add(ToolTipItem15)
        Me.tbr_PipeThicknessDefault.SuperTip = SuperToolTip9
        Me.tbr_PipeThicknessDefault.TabIndex = 0
        Me.tbr_PipeThicknessDefault.ToolTipController = Me.TTController_NewObjSettings
        Me.tbr_PipeThicknessDefault.Value = 1
        '
        'Workspace_Layers_PipeJunction_UC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "Workspace_Layers_PipeJunction_UC"
        Me.Size = New System.Drawing.Size(823, 537)
        Me.pnl_Bottom.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnl_ShowPipes.ResumeLayout(False)
        Me.pnl_ShowPipes.PerformLayout()
        CType(Me.clh_chk_AllPipeLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clh_txt_FilterPipes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_PipeThicknessHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_PipeThicknessHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clr_PipeColorHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clh_chk_AllPipes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mPipeSelection.ResumeLayout(False)
        CType(Me.RepositoryItemCheckEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip_PipeList.ResumeLayout(False)
        Me.ToolStrip_PipeList.PerformLayout()
        Me.ToolStrip_PipesChecked.ResumeLayout(False)
        Me.ToolStrip_PipesChecked.PerformLayout()
        Me.pnl_ShowJcts.ResumeLayout(False)
        Me.pnl_ShowJcts.PerformLayout()
        CType(Me.clh_chk_AllJctLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLY_VariedPipeThicknessEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_VariedPipeThicknessEdit.ResumeLayout(False)
        CType(Me.FLY_VariedPipeThicknessEditControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_VariedPipeThicknessEditControl.ResumeLayout(False)
        Me.FLY_VariedPipeThicknessEditControl.PerformLayout()
        CType(Me.NUD_MaximumDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_MinimumDiameter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_maxThickness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_maxThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_minThickness.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_minThickness, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_JctSizeHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_JctSizeHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clh_txt_FilterJcts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clr_JctColorHeader.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clh_chk_AllJcts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList_Jcts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mJctSelection.ResumeLayout(False)
        CType(Me.RepositoryItemCheckEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip_JctList.ResumeLayout(False)
        Me.ToolStrip_JctList.PerformLayout()
        Me.ToolStrip_JctsChecked.ResumeLayout(False)
        Me.ToolStrip_JctsChecked.PerformLayout()
        Me.tab_PipesAndJunctions.ResumeLayout(False)
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.AftPanel1.ResumeLayout(False)
        Me.AftPanel1.PerformLayout()
        CType(Me.IMG_LabelMatchHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_NewObjSettingsHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mDefaults.ResumeLayout(False)
        CType(Me.IMG_ListFromAllScenariosHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_PipeThicknessVarianceHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clr_PipeColorDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_JctSizeDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_JctSizeDefault, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_PipeThicknessDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbr_PipeThicknessDefault, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
