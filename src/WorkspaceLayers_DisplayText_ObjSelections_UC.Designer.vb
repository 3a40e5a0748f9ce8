<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WorkspaceLayers_DisplayText_ObjSelections_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkspaceLayers_DisplayText_ObjSelections_UC))
        Dim EditorButtonImageOptions4 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.pnl_Bottom = New System.Windows.Forms.Panel()
        Me.IMG_LabelMatchHelp = New System.Windows.Forms.PictureBox()
        Me.IMG_ListFromAllScenariosHelp = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chk_ShowOtherScenarioObjects = New System.Windows.Forms.CheckBox()
        Me.CHK_MatchConnectedObjects = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnl_ShowPipes = New CodeBase.AFTPanel()
        Me.txt_FilterPipes = New DevExpress.XtraEditors.SearchControl()
        Me.chk_AllPipes = New DevExpress.XtraEditors.CheckEdit()
        Me.ImageCollectionEyes = New DevExpress.Utils.ImageCollection(Me.components)
        Me.TreeList_Pipes = New DevExpress.XtraTreeList.TreeList()
        Me.cl_PipeName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_PipeTag = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_PipeIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.mPipeSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPipes_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipes_None = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipes_Invert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipes_Wksp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mPipes_Special = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPipes_ShownOnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_PipeList = New System.Windows.Forms.ToolStrip()
        Me.tb_PipesAll = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesNone = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesInvert = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesWorkspace = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesSpecial = New System.Windows.Forms.ToolStripButton()
        Me.tb_PipesShown = New System.Windows.Forms.ToolStripButton()
        Me.TS_CheckedPipes = New System.Windows.Forms.ToolStrip()
        Me.BTN_ShowCheckedPipes = New System.Windows.Forms.ToolStripButton()
        Me.BTN_ShowAllPipes = New System.Windows.Forms.ToolStripButton()
        Me.LBL_CheckedPipes = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip_PipesSelected = New System.Windows.Forms.ToolStrip()
        Me.btn_PipesShowCheckedOnly = New System.Windows.Forms.ToolStripButton()
        Me.btn_PipesShowAll = New System.Windows.Forms.ToolStripButton()
        Me.LBL_SelectedPipes = New System.Windows.Forms.ToolStripLabel()
        Me.tb_DefaultPipe = New System.Windows.Forms.ToolStripButton()
        Me.pnl_ShowJcts = New CodeBase.AFTPanel()
        Me.chk_AllJcts = New DevExpress.XtraEditors.CheckEdit()
        Me.txt_FilterJcts = New DevExpress.XtraEditors.SearchControl()
        Me.TreeList_Jcts = New DevExpress.XtraTreeList.TreeList()
        Me.cl_JctName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctTag = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_JctIndex = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.mJctSelection = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mJcts_All = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJcts_None = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJcts_Invert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJcts_Wksp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mJcts_Special = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJcts_ShownOnLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_JctList = New System.Windows.Forms.ToolStrip()
        Me.tb_JctsAll = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsNone = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsInvert = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsWorkspace = New System.Windows.Forms.ToolStripButton()
        Me.tb_JunctionsSpecial = New System.Windows.Forms.ToolStripButton()
        Me.tb_JctsShown = New System.Windows.Forms.ToolStripButton()
        Me.BTN_SelectJcts_All = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_None = New System.Windows.Forms.Button()
        Me.BTN_SelectJcts_Invert = New System.Windows.Forms.Button()
        Me.TS_CheckedJcts = New System.Windows.Forms.ToolStrip()
        Me.BTN_ShowCheckedJcts = New System.Windows.Forms.ToolStripButton()
        Me.BTN_ShowAllJcts = New System.Windows.Forms.ToolStripButton()
        Me.LBL_CheckedJcts = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStrip_JctsSelected = New System.Windows.Forms.ToolStrip()
        Me.btn_JctShowCheckedOnly = New System.Windows.Forms.ToolStripButton()
        Me.btn_JctShowAll = New System.Windows.Forms.ToolStripButton()
        Me.LBL_SelectedJcts = New System.Windows.Forms.ToolStripLabel()
        Me.tb_DefaultJct = New System.Windows.Forms.ToolStripButton()
        Me.tab_PipesAndJunctions = New CodeBase.RENVEVIATabPage()
        Me.pnl_PipesAndJcts = New System.Windows.Forms.Panel()
        Me.pnl_Cat2 = New System.Windows.Forms.Panel()
        Me.pnl_Labels = New System.Windows.Forms.Panel()
        Me.pnl_Cat4 = New System.Windows.Forms.Panel()
        Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BehaviorManager1 = New DevExpress.Utils.Behaviors.BehaviorManager(Me.components)
        Me.pnl_Bottom.SuspendLayout()
        CType(Me.IMG_LabelMatchHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_ListFromAllScenariosHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnl_ShowPipes.SuspendLayout()
        CType(Me.txt_FilterPipes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk_AllPipes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionEyes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mPipeSelection.SuspendLayout()
        Me.ToolStrip_PipeList.SuspendLayout()
        Me.TS_CheckedPipes.SuspendLayout()
        Me.ToolStrip_PipesSelected.SuspendLayout()
        Me.pnl_ShowJcts.SuspendLayout()
        CType(Me.chk_AllJcts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txt_FilterJcts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList_Jcts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mJctSelection.SuspendLayout()
        Me.ToolStrip_JctList.SuspendLayout()
        Me.TS_CheckedJcts.SuspendLayout()
        Me.ToolStrip_JctsSelected.SuspendLayout()
        Me.tab_PipesAndJunctions.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnl_Bottom
        '
        Me.pnl_Bottom.Controls.Add(Me.IMG_LabelMatchHelp)
        Me.pnl_Bottom.Controls.Add(Me.IMG_ListFromAllScenariosHelp)
        Me.pnl_Bottom.Controls.Add(Me.Panel1)
        Me.pnl_Bottom.Controls.Add(Me.SplitContainer1)
        Me.pnl_Bottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Bottom.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Bottom.Name = "pnl_Bottom"
        Me.pnl_Bottom.Padding = New System.Windows.Forms.Padding(10)
        Me.pnl_Bottom.Size = New System.Drawing.Size(631, 501)
        Me.pnl_Bottom.TabIndex = 1
        '
        'IMG_LabelMatchHelp
        '
        Me.IMG_LabelMatchHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_LabelMatchHelp.Location = New System.Drawing.Point(260, 10)
        Me.IMG_LabelMatchHelp.Name = "IMG_LabelMatchHelp"
        Me.IMG_LabelMatchHelp.Size = New System.Drawing.Size(17, 26)
        Me.IMG_LabelMatchHelp.TabIndex = 10
        Me.IMG_LabelMatchHelp.TabStop = False
        '
        'IMG_ListFromAllScenariosHelp
        '
        Me.IMG_ListFromAllScenariosHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.IMG_ListFromAllScenariosHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.IMG_ListFromAllScenariosHelp.Location = New System.Drawing.Point(597, 9)
        Me.IMG_ListFromAllScenariosHelp.Name = "IMG_ListFromAllScenariosHelp"
        Me.IMG_ListFromAllScenariosHelp.Size = New System.Drawing.Size(17, 23)
        Me.IMG_ListFromAllScenariosHelp.TabIndex = 11
        Me.IMG_ListFromAllScenariosHelp.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chk_ShowOtherScenarioObjects)
        Me.Panel1.Controls.Add(Me.CHK_MatchConnectedObjects)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(10, 10)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(611, 22)
        Me.Panel1.TabIndex = 18
        '
        'chk_ShowOtherScenarioObjects
        '
        Me.chk_ShowOtherScenarioObjects.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chk_ShowOtherScenarioObjects.AutoSize = True
        Me.chk_ShowOtherScenarioObjects.Location = New System.Drawing.Point(348, -1)
        Me.chk_ShowOtherScenarioObjects.Name = "chk_ShowOtherScenarioObjects"
        Me.chk_ShowOtherScenarioObjects.Size = New System.Drawing.Size(239, 17)
        Me.chk_ShowOtherScenarioObjects.TabIndex = 9
        Me.chk_ShowOtherScenarioObjects.Text = "List Pipe && Junction Labels from All Scenarios"
        Me.chk_ShowOtherScenarioObjects.UseVisualStyleBackColor = True
        '
        'CHK_MatchConnectedObjects
        '
        Me.CHK_MatchConnectedObjects.AutoSize = True
        Me.CHK_MatchConnectedObjects.Checked = True
        Me.CHK_MatchConnectedObjects.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_MatchConnectedObjects.Location = New System.Drawing.Point(4, -1)
        Me.CHK_MatchConnectedObjects.Name = "CHK_MatchConnectedObjects"
        Me.CHK_MatchConnectedObjects.Size = New System.Drawing.Size(247, 17)
        Me.CHK_MatchConnectedObjects.TabIndex = 2
        Me.CHK_MatchConnectedObjects.Text = "Force Shown Labels To Match Shown Objects"
        Me.CHK_MatchConnectedObjects.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(10, 10)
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
        Me.SplitContainer1.Size = New System.Drawing.Size(611, 481)
        Me.SplitContainer1.SplitterDistance = 293
        Me.SplitContainer1.TabIndex = 17
        '
        'pnl_ShowPipes
        '
        Me.pnl_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ShowPipes.BorderColorDark = System.Drawing.Color.Empty
        Me.pnl_ShowPipes.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnl_ShowPipes.Caption = "&Pipes in Layer"
        Me.pnl_ShowPipes.Controls.Add(Me.txt_FilterPipes)
        Me.pnl_ShowPipes.Controls.Add(Me.chk_AllPipes)
        Me.pnl_ShowPipes.Controls.Add(Me.TreeList_Pipes)
        Me.pnl_ShowPipes.Controls.Add(Me.ToolStrip_PipeList)
        Me.pnl_ShowPipes.Controls.Add(Me.TS_CheckedPipes)
        Me.pnl_ShowPipes.Controls.Add(Me.ToolStrip_PipesSelected)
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
        Me.pnl_ShowPipes.Size = New System.Drawing.Size(293, 481)
        Me.pnl_ShowPipes.TabIndex = 12
        Me.pnl_ShowPipes.Text = "&Pipes in Layer"
        Me.pnl_ShowPipes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_FilterPipes
        '
        Me.txt_FilterPipes.Location = New System.Drawing.Point(25, 23)
        Me.txt_FilterPipes.Name = "txt_FilterPipes"
        Me.txt_FilterPipes.Properties.AutoHeight = False
        Me.txt_FilterPipes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton("Filter", -1, True, True, EditorButtonImageOptions3, False, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject3, "", Nothing, Nothing, True)})
        Me.txt_FilterPipes.Properties.NullValuePrompt = "Filter"
        Me.txt_FilterPipes.ShowToolTips = False
        Me.txt_FilterPipes.Size = New System.Drawing.Size(100, 18)
        Me.txt_FilterPipes.TabIndex = 87
        '
        'chk_AllPipes
        '
        Me.chk_AllPipes.Location = New System.Drawing.Point(4, 23)
        Me.chk_AllPipes.Name = "chk_AllPipes"
        Me.chk_AllPipes.Properties.Caption = ""
        Me.chk_AllPipes.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.CheckBox
        Me.chk_AllPipes.Properties.ImageOptions.ImageIndexChecked = 1
        Me.chk_AllPipes.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.chk_AllPipes.Properties.ImageOptions.Images = Me.ImageCollectionEyes
        Me.chk_AllPipes.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.chk_AllPipes.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chk_AllPipes.Size = New System.Drawing.Size(16, 20)
        Me.chk_AllPipes.TabIndex = 86
        Me.chk_AllPipes.ToolTip = "Show labels for all selected pipes on this layer"
        '
        'ImageCollectionEyes
        '
        Me.ImageCollectionEyes.ImageStream = CType(resources.GetObject("ImageCollectionEyes.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionEyes.Images.SetKeyName(0, "8666649_eye_off_icon2.png")
        Me.ImageCollectionEyes.Images.SetKeyName(1, "10531174151543238880-16.png")
        Me.ImageCollectionEyes.Images.SetKeyName(2, "5518752821543238880-16.png")
        Me.ImageCollectionEyes.Images.SetKeyName(3, "9057004_eye_icon.png")
        '
        'TreeList_Pipes
        '
        Me.TreeList_Pipes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Pipes.ColumnPanelRowHeight = 40
        Me.TreeList_Pipes.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_PipeName, Me.cl_PipeTag, Me.cl_PipeIndex})
        Me.TreeList_Pipes.ContextMenuStrip = Me.mPipeSelection
        Me.TreeList_Pipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Pipes.Location = New System.Drawing.Point(4, 4)
        Me.TreeList_Pipes.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Pipes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Pipes.Name = "TreeList_Pipes"
        Me.TreeList_Pipes.BeginUnboundLoad()
        Me.TreeList_Pipes.AppendNode(New Object() {"Pipe 1", Nothing, Nothing}, -1)
        Me.TreeList_Pipes.AppendNode(New Object() {"Pipe 2", Nothing, Nothing}, -1)
        Me.TreeList_Pipes.EndUnboundLoad()
        Me.TreeList_Pipes.OptionsCustomization.AllowBandMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowBandResizing = False
        Me.TreeList_Pipes.OptionsCustomization.AllowColumnMoving = False
        Me.TreeList_Pipes.OptionsCustomization.AllowFilter = False
        Me.TreeList_Pipes.OptionsFilter.AllowAutoFilterConditionChange = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsFilter.AllowFilterEditor = False
        Me.TreeList_Pipes.OptionsFilter.AllowMRUFilterList = False
        Me.TreeList_Pipes.OptionsFind.AllowFindPanel = False
        Me.TreeList_Pipes.OptionsLayout.AddNewColumns = False
        Me.TreeList_Pipes.OptionsMenu.EnableColumnMenu = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.TreeList_Pipes.OptionsSelection.EnableAppearanceHotTrackedRow = DevExpress.Utils.DefaultBoolean.[True]
        Me.TreeList_Pipes.OptionsSelection.MultiSelect = True
        Me.TreeList_Pipes.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.TreeList_Pipes.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Pipes.OptionsView.ShowButtons = False
        Me.TreeList_Pipes.OptionsView.ShowHorzLines = False
        Me.TreeList_Pipes.OptionsView.ShowIndicator = False
        Me.TreeList_Pipes.OptionsView.ShowRoot = False
        Me.TreeList_Pipes.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Pipes.OptionsView.ShowVertLines = False
        Me.TreeList_Pipes.Size = New System.Drawing.Size(285, 425)
        Me.TreeList_Pipes.TabIndex = 10
        '
        'cl_PipeName
        '
        Me.cl_PipeName.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeName.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeName.Caption = "      Pipes"
        Me.cl_PipeName.FieldName = "Pipe"
        Me.cl_PipeName.Name = "cl_PipeName"
        Me.cl_PipeName.OptionsColumn.AllowEdit = False
        Me.cl_PipeName.OptionsFilter.AllowAutoFilter = False
        Me.cl_PipeName.OptionsFilter.AllowFilter = False
        Me.cl_PipeName.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_PipeName.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.cl_PipeName.Visible = True
        Me.cl_PipeName.VisibleIndex = 0
        Me.cl_PipeName.Width = 194
        '
        'cl_PipeTag
        '
        Me.cl_PipeTag.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_PipeTag.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_PipeTag.Caption = "Tag"
        Me.cl_PipeTag.FieldName = "Tag"
        Me.cl_PipeTag.Name = "cl_PipeTag"
        Me.cl_PipeTag.OptionsColumn.AllowEdit = False
        Me.cl_PipeTag.SortOrder = System.Windows.Forms.SortOrder.Ascending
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
        Me.cl_PipeIndex.UnboundDataType = GetType(Integer)
        '
        'mPipeSelection
        '
        Me.mPipeSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPipes_All, Me.mPipes_None, Me.mPipes_Invert, Me.mPipes_Wksp, Me.ToolStripSeparator1, Me.mPipes_Special, Me.mPipes_ShownOnLayer})
        Me.mPipeSelection.Name = "mPipeSelection"
        Me.mPipeSelection.Size = New System.Drawing.Size(224, 142)
        '
        'mPipes_All
        '
        Me.mPipes_All.Name = "mPipes_All"
        Me.mPipes_All.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_All.Text = "All"
        '
        'mPipes_None
        '
        Me.mPipes_None.Name = "mPipes_None"
        Me.mPipes_None.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_None.Text = "None"
        '
        'mPipes_Invert
        '
        Me.mPipes_Invert.Name = "mPipes_Invert"
        Me.mPipes_Invert.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_Invert.Text = "Invert"
        '
        'mPipes_Wksp
        '
        Me.mPipes_Wksp.Name = "mPipes_Wksp"
        Me.mPipes_Wksp.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_Wksp.Text = "Workspace"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'mPipes_Special
        '
        Me.mPipes_Special.Name = "mPipes_Special"
        Me.mPipes_Special.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_Special.Text = "Special..."
        '
        'mPipes_ShownOnLayer
        '
        Me.mPipes_ShownOnLayer.Name = "mPipes_ShownOnLayer"
        Me.mPipes_ShownOnLayer.Size = New System.Drawing.Size(223, 22)
        Me.mPipes_ShownOnLayer.Text = "Labels Shown On Base Layer"
        '
        'ToolStrip_PipeList
        '
        Me.ToolStrip_PipeList.AutoSize = False
        Me.ToolStrip_PipeList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_PipeList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_PipeList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_PipeList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_PipesAll, Me.tb_PipesNone, Me.tb_PipesInvert, Me.tb_PipesWorkspace, Me.tb_PipesSpecial, Me.tb_PipesShown})
        Me.ToolStrip_PipeList.Location = New System.Drawing.Point(4, 429)
        Me.ToolStrip_PipeList.Name = "ToolStrip_PipeList"
        Me.ToolStrip_PipeList.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_PipeList.Size = New System.Drawing.Size(285, 24)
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
        'TS_CheckedPipes
        '
        Me.TS_CheckedPipes.AutoSize = False
        Me.TS_CheckedPipes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TS_CheckedPipes.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_CheckedPipes.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.TS_CheckedPipes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTN_ShowCheckedPipes, Me.BTN_ShowAllPipes, Me.LBL_CheckedPipes})
        Me.TS_CheckedPipes.Location = New System.Drawing.Point(4, 429)
        Me.TS_CheckedPipes.Name = "TS_CheckedPipes"
        Me.TS_CheckedPipes.Size = New System.Drawing.Size(285, 24)
        Me.TS_CheckedPipes.TabIndex = 14
        Me.TS_CheckedPipes.Text = "ToolStrip1"
        Me.TS_CheckedPipes.Visible = False
        '
        'BTN_ShowCheckedPipes
        '
        Me.BTN_ShowCheckedPipes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_ShowCheckedPipes.Image = My.Resources.Resources.aft16_showSelected
        Me.BTN_ShowCheckedPipes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_ShowCheckedPipes.Name = "BTN_ShowCheckedPipes"
        Me.BTN_ShowCheckedPipes.Size = New System.Drawing.Size(24, 21)
        Me.BTN_ShowCheckedPipes.Text = "Show Checked Only"
        '
        'BTN_ShowAllPipes
        '
        Me.BTN_ShowAllPipes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_ShowAllPipes.Image = My.Resources.Resources.aft16_showAll
        Me.BTN_ShowAllPipes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_ShowAllPipes.Name = "BTN_ShowAllPipes"
        Me.BTN_ShowAllPipes.Size = New System.Drawing.Size(24, 21)
        Me.BTN_ShowAllPipes.Text = "Show All"
        '
        'LBL_CheckedPipes
        '
        Me.LBL_CheckedPipes.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CheckedPipes.Name = "LBL_CheckedPipes"
        Me.LBL_CheckedPipes.Size = New System.Drawing.Size(56, 21)
        Me.LBL_CheckedPipes.Text = "Checked:"
        '
        'ToolStrip_PipesSelected
        '
        Me.ToolStrip_PipesSelected.AutoSize = False
        Me.ToolStrip_PipesSelected.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_PipesSelected.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_PipesSelected.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_PipesSelected.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_PipesShowCheckedOnly, Me.btn_PipesShowAll, Me.LBL_SelectedPipes, Me.tb_DefaultPipe})
        Me.ToolStrip_PipesSelected.Location = New System.Drawing.Point(4, 453)
        Me.ToolStrip_PipesSelected.Name = "ToolStrip_PipesSelected"
        Me.ToolStrip_PipesSelected.Size = New System.Drawing.Size(285, 24)
        Me.ToolStrip_PipesSelected.TabIndex = 13
        Me.ToolStrip_PipesSelected.Text = "ToolStrip_PipesSelected"
        '
        'btn_PipesShowCheckedOnly
        '
        Me.btn_PipesShowCheckedOnly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_PipesShowCheckedOnly.Image = My.Resources.Resources.aft16_showSelected
        Me.btn_PipesShowCheckedOnly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_PipesShowCheckedOnly.Name = "btn_PipesShowCheckedOnly"
        Me.btn_PipesShowCheckedOnly.Size = New System.Drawing.Size(24, 21)
        '
        'btn_PipesShowAll
        '
        Me.btn_PipesShowAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_PipesShowAll.Image = My.Resources.Resources.aft16_showAll
        Me.btn_PipesShowAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_PipesShowAll.Name = "btn_PipesShowAll"
        Me.btn_PipesShowAll.Size = New System.Drawing.Size(24, 21)
        '
        'LBL_SelectedPipes
        '
        Me.LBL_SelectedPipes.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SelectedPipes.Name = "LBL_SelectedPipes"
        Me.LBL_SelectedPipes.Size = New System.Drawing.Size(54, 21)
        Me.LBL_SelectedPipes.Text = "Selected:"
        '
        'tb_DefaultPipe
        '
        Me.tb_DefaultPipe.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tb_DefaultPipe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_DefaultPipe.Image = CType(resources.GetObject("tb_DefaultPipe.Image"), System.Drawing.Image)
        Me.tb_DefaultPipe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_DefaultPipe.Name = "tb_DefaultPipe"
        Me.tb_DefaultPipe.Size = New System.Drawing.Size(54, 21)
        Me.tb_DefaultPipe.Text = "Defaults"
        Me.tb_DefaultPipe.Visible = False
        '
        'pnl_ShowJcts
        '
        Me.pnl_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.pnl_ShowJcts.BorderColorDark = System.Drawing.Color.Empty
        Me.pnl_ShowJcts.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnl_ShowJcts.Caption = "&Junctions in Layer"
        Me.pnl_ShowJcts.Controls.Add(Me.chk_AllJcts)
        Me.pnl_ShowJcts.Controls.Add(Me.txt_FilterJcts)
        Me.pnl_ShowJcts.Controls.Add(Me.TreeList_Jcts)
        Me.pnl_ShowJcts.Controls.Add(Me.ToolStrip_JctList)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_All)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_None)
        Me.pnl_ShowJcts.Controls.Add(Me.BTN_SelectJcts_Invert)
        Me.pnl_ShowJcts.Controls.Add(Me.TS_CheckedJcts)
        Me.pnl_ShowJcts.Controls.Add(Me.ToolStrip_JctsSelected)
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
        Me.pnl_ShowJcts.Size = New System.Drawing.Size(314, 481)
        Me.pnl_ShowJcts.TabIndex = 13
        Me.pnl_ShowJcts.Text = "&Junctions in Layer"
        Me.pnl_ShowJcts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chk_AllJcts
        '
        Me.chk_AllJcts.Location = New System.Drawing.Point(4, 23)
        Me.chk_AllJcts.Name = "chk_AllJcts"
        Me.chk_AllJcts.Properties.Caption = ""
        Me.chk_AllJcts.Properties.CheckBoxOptions.Style = DevExpress.XtraEditors.Controls.CheckBoxStyle.CheckBox
        Me.chk_AllJcts.Properties.ImageOptions.ImageIndexChecked = 1
        Me.chk_AllJcts.Properties.ImageOptions.ImageIndexUnchecked = 0
        Me.chk_AllJcts.Properties.ImageOptions.Images = Me.ImageCollectionEyes
        Me.chk_AllJcts.Properties.LookAndFeel.SkinName = "Office 2019 White"
        Me.chk_AllJcts.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.chk_AllJcts.Size = New System.Drawing.Size(16, 20)
        Me.chk_AllJcts.TabIndex = 85
        Me.chk_AllJcts.ToolTip = "Show labels for all selected junctions on this layer"
        '
        'txt_FilterJcts
        '
        Me.txt_FilterJcts.Location = New System.Drawing.Point(25, 23)
        Me.txt_FilterJcts.Name = "txt_FilterJcts"
        Me.txt_FilterJcts.Properties.AutoHeight = False
        Me.txt_FilterJcts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton("Filter", -1, True, True, EditorButtonImageOptions4, False, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject4, "", Nothing, Nothing, True)})
        Me.txt_FilterJcts.Properties.NullValuePrompt = "Filter"
        Me.txt_FilterJcts.ShowToolTips = False
        Me.txt_FilterJcts.Size = New System.Drawing.Size(100, 18)
        Me.txt_FilterJcts.TabIndex = 84
        '
        'TreeList_Jcts
        '
        Me.TreeList_Jcts.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.TreeList_Jcts.ColumnPanelRowHeight = 40
        Me.TreeList_Jcts.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_JctName, Me.cl_JctTag, Me.cl_JctIndex})
        Me.TreeList_Jcts.ContextMenuStrip = Me.mJctSelection
        Me.TreeList_Jcts.CustomizationFormBounds = New System.Drawing.Rectangle(391, 180, 264, 442)
        Me.TreeList_Jcts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeList_Jcts.Location = New System.Drawing.Point(4, 4)
        Me.TreeList_Jcts.LookAndFeel.SkinName = "Office 2019 White"
        Me.TreeList_Jcts.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TreeList_Jcts.Name = "TreeList_Jcts"
        Me.TreeList_Jcts.BeginUnboundLoad()
        Me.TreeList_Jcts.AppendNode(New Object() {"Pump 1", Nothing, Nothing}, -1)
        Me.TreeList_Jcts.AppendNode(New Object() {"Pump 2", Nothing, Nothing}, -1)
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
        Me.TreeList_Jcts.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.TreeList_Jcts.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.TreeList_Jcts.OptionsView.ShowButtons = False
        Me.TreeList_Jcts.OptionsView.ShowHorzLines = False
        Me.TreeList_Jcts.OptionsView.ShowIndicator = False
        Me.TreeList_Jcts.OptionsView.ShowRoot = False
        Me.TreeList_Jcts.OptionsView.ShowTreeLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.TreeList_Jcts.OptionsView.ShowVertLines = False
        Me.TreeList_Jcts.Size = New System.Drawing.Size(306, 425)
        Me.TreeList_Jcts.TabIndex = 11
        '
        'cl_JctName
        '
        Me.cl_JctName.AppearanceHeader.Options.UseTextOptions = True
        Me.cl_JctName.AppearanceHeader.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cl_JctName.Caption = "      Junctions"
        Me.cl_JctName.FieldName = "Junction"
        Me.cl_JctName.Name = "cl_JctName"
        Me.cl_JctName.OptionsColumn.AllowEdit = False
        Me.cl_JctName.OptionsFilter.AllowAutoFilter = False
        Me.cl_JctName.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        Me.cl_JctName.SortOrder = System.Windows.Forms.SortOrder.Ascending
        Me.cl_JctName.Visible = True
        Me.cl_JctName.VisibleIndex = 0
        Me.cl_JctName.Width = 126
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
        'mJctSelection
        '
        Me.mJctSelection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mJcts_All, Me.mJcts_None, Me.mJcts_Invert, Me.mJcts_Wksp, Me.ToolStripSeparator2, Me.mJcts_Special, Me.mJcts_ShownOnLayer})
        Me.mJctSelection.Name = "mJctSelection"
        Me.mJctSelection.Size = New System.Drawing.Size(224, 142)
        '
        'mJcts_All
        '
        Me.mJcts_All.Name = "mJcts_All"
        Me.mJcts_All.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_All.Text = "All"
        '
        'mJcts_None
        '
        Me.mJcts_None.Name = "mJcts_None"
        Me.mJcts_None.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_None.Text = "None"
        '
        'mJcts_Invert
        '
        Me.mJcts_Invert.Name = "mJcts_Invert"
        Me.mJcts_Invert.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_Invert.Text = "Invert"
        '
        'mJcts_Wksp
        '
        Me.mJcts_Wksp.Name = "mJcts_Wksp"
        Me.mJcts_Wksp.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_Wksp.Text = "Workspace"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(220, 6)
        '
        'mJcts_Special
        '
        Me.mJcts_Special.Name = "mJcts_Special"
        Me.mJcts_Special.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_Special.Text = "Special..."
        '
        'mJcts_ShownOnLayer
        '
        Me.mJcts_ShownOnLayer.Name = "mJcts_ShownOnLayer"
        Me.mJcts_ShownOnLayer.Size = New System.Drawing.Size(223, 22)
        Me.mJcts_ShownOnLayer.Text = "Labels Shown On Base Layer"
        '
        'ToolStrip_JctList
        '
        Me.ToolStrip_JctList.AutoSize = False
        Me.ToolStrip_JctList.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_JctList.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_JctList.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_JctList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tb_JctsAll, Me.tb_JctsNone, Me.tb_JctsInvert, Me.tb_JctsWorkspace, Me.tb_JunctionsSpecial, Me.tb_JctsShown})
        Me.ToolStrip_JctList.Location = New System.Drawing.Point(4, 429)
        Me.ToolStrip_JctList.Name = "ToolStrip_JctList"
        Me.ToolStrip_JctList.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_JctList.Size = New System.Drawing.Size(306, 24)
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
        'TS_CheckedJcts
        '
        Me.TS_CheckedJcts.AutoSize = False
        Me.TS_CheckedJcts.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TS_CheckedJcts.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_CheckedJcts.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.TS_CheckedJcts.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTN_ShowCheckedJcts, Me.BTN_ShowAllJcts, Me.LBL_CheckedJcts})
        Me.TS_CheckedJcts.Location = New System.Drawing.Point(4, 429)
        Me.TS_CheckedJcts.Name = "TS_CheckedJcts"
        Me.TS_CheckedJcts.Size = New System.Drawing.Size(306, 24)
        Me.TS_CheckedJcts.TabIndex = 86
        Me.TS_CheckedJcts.Text = "ToolStrip2"
        Me.TS_CheckedJcts.Visible = False
        '
        'BTN_ShowCheckedJcts
        '
        Me.BTN_ShowCheckedJcts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_ShowCheckedJcts.Image = My.Resources.Resources.aft16_showSelected
        Me.BTN_ShowCheckedJcts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_ShowCheckedJcts.Name = "BTN_ShowCheckedJcts"
        Me.BTN_ShowCheckedJcts.Size = New System.Drawing.Size(24, 21)
        Me.BTN_ShowCheckedJcts.Text = "Show Checked Only"
        '
        'BTN_ShowAllJcts
        '
        Me.BTN_ShowAllJcts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_ShowAllJcts.Image = My.Resources.Resources.aft16_showAll
        Me.BTN_ShowAllJcts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_ShowAllJcts.Name = "BTN_ShowAllJcts"
        Me.BTN_ShowAllJcts.Size = New System.Drawing.Size(24, 21)
        Me.BTN_ShowAllJcts.Text = "Show All"
        '
        'LBL_CheckedJcts
        '
        Me.LBL_CheckedJcts.ForeColor = System.Drawing.Color.Blue
        Me.LBL_CheckedJcts.Name = "LBL_CheckedJcts"
        Me.LBL_CheckedJcts.Size = New System.Drawing.Size(56, 21)
        Me.LBL_CheckedJcts.Text = "Checked:"
        '
        'ToolStrip_JctsSelected
        '
        Me.ToolStrip_JctsSelected.AutoSize = False
        Me.ToolStrip_JctsSelected.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip_JctsSelected.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_JctsSelected.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip_JctsSelected.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btn_JctShowCheckedOnly, Me.btn_JctShowAll, Me.LBL_SelectedJcts, Me.tb_DefaultJct})
        Me.ToolStrip_JctsSelected.Location = New System.Drawing.Point(4, 453)
        Me.ToolStrip_JctsSelected.Name = "ToolStrip_JctsSelected"
        Me.ToolStrip_JctsSelected.Size = New System.Drawing.Size(306, 24)
        Me.ToolStrip_JctsSelected.TabIndex = 12
        Me.ToolStrip_JctsSelected.Text = "ToolStrip_JctsSelected"
        '
        'btn_JctShowCheckedOnly
        '
        Me.btn_JctShowCheckedOnly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_JctShowCheckedOnly.Image = My.Resources.Resources.aft16_showSelected
        Me.btn_JctShowCheckedOnly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_JctShowCheckedOnly.Name = "btn_JctShowCheckedOnly"
        Me.btn_JctShowCheckedOnly.Size = New System.Drawing.Size(24, 21)
        '
        'btn_JctShowAll
        '
        Me.btn_JctShowAll.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btn_JctShowAll.Image = My.Resources.Resources.aft16_showAll
        Me.btn_JctShowAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btn_JctShowAll.Name = "btn_JctShowAll"
        Me.btn_JctShowAll.Size = New System.Drawing.Size(24, 21)
        '
        'LBL_SelectedJcts
        '
        Me.LBL_SelectedJcts.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SelectedJcts.Name = "LBL_SelectedJcts"
        Me.LBL_SelectedJcts.Size = New System.Drawing.Size(54, 21)
        Me.LBL_SelectedJcts.Text = "Selected:"
        '
        'tb_DefaultJct
        '
        Me.tb_DefaultJct.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tb_DefaultJct.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tb_DefaultJct.Image = CType(resources.GetObject("tb_DefaultJct.Image"), System.Drawing.Image)
        Me.tb_DefaultJct.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tb_DefaultJct.Name = "tb_DefaultJct"
        Me.tb_DefaultJct.Size = New System.Drawing.Size(54, 21)
        Me.tb_DefaultJct.Text = "Defaults"
        Me.tb_DefaultJct.Visible = False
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
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertImage(My.Resources.Resources.aft16_jctnotSelect, "aft16_jctnotSelect", GetType(My.Resources.Resources), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "aft16_jctnotSelect")
        Me.ImageCollection1.Images.SetKeyName(1, "pielabelstooltips_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(2, "textbox2_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(3, "palette_16x16.png")
        Me.ImageCollection1.Images.SetKeyName(4, "differentoddandevenpages_16x16-.png")
        '
        'WorkspaceLayers_DisplayText_ObjSelections_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnl_Bottom)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "WorkspaceLayers_DisplayText_ObjSelections_UC"
        Me.Size = New System.Drawing.Size(631, 501)
        Me.pnl_Bottom.ResumeLayout(False)
        CType(Me.IMG_LabelMatchHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_ListFromAllScenariosHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnl_ShowPipes.ResumeLayout(False)
        CType(Me.txt_FilterPipes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk_AllPipes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionEyes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList_Pipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mPipeSelection.ResumeLayout(False)
        Me.ToolStrip_PipeList.ResumeLayout(False)
        Me.ToolStrip_PipeList.PerformLayout()
        Me.TS_CheckedPipes.ResumeLayout(False)
        Me.TS_CheckedPipes.PerformLayout()
        Me.ToolStrip_PipesSelected.ResumeLayout(False)
        Me.ToolStrip_PipesSelected.PerformLayout()
        Me.pnl_ShowJcts.ResumeLayout(False)
        CType(Me.chk_AllJcts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txt_FilterJcts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList_Jcts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mJctSelection.ResumeLayout(False)
        Me.ToolStrip_JctList.ResumeLayout(False)
        Me.ToolStrip_JctList.PerformLayout()
        Me.TS_CheckedJcts.ResumeLayout(False)
        Me.TS_CheckedJcts.PerformLayout()
        Me.ToolStrip_JctsSelected.ResumeLayout(False)
        Me.ToolStrip_JctsSelected.PerformLayout()
        Me.tab_PipesAndJunctions.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BehaviorManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnl_Bottom As Panel
    Public WithEvents pnl_ShowPipes As AFTPanel
    Public WithEvents pnl_ShowJcts As AFTPanel
    Public WithEvents BTN_SelectJcts_All As Button
    Public WithEvents BTN_SelectJcts_None As Button
    Public WithEvents BTN_SelectJcts_Invert As Button
    Friend WithEvents ToolStrip_PipeList As ToolStrip
    Friend WithEvents tb_PipesSpecial As ToolStripButton
    Friend WithEvents tb_PipesAll As ToolStripButton
    Friend WithEvents tb_PipesInvert As ToolStripButton
    Friend WithEvents tb_PipesWorkspace As ToolStripButton
    Friend WithEvents ToolStrip_JctList As ToolStrip
    Friend WithEvents tb_JctsAll As ToolStripButton
    Friend WithEvents tb_JctsNone As ToolStripButton
    Friend WithEvents tb_JunctionsSpecial As ToolStripButton
    Friend WithEvents tb_PipesNone As ToolStripButton
    Public WithEvents tab_PipesAndJunctions As RENVEVIATabPage
    Public WithEvents pnl_PipesAndJcts As Panel
    Public WithEvents FRM_EventTab_FirstEvent As Panel
    Friend WithEvents tb_JctsInvert As ToolStripButton
    Friend WithEvents tb_JctsWorkspace As ToolStripButton
    Friend WithEvents pnl_Cat2 As Panel
    Friend WithEvents pnl_Labels As Panel
    Friend WithEvents pnl_Cat4 As Panel
    Friend WithEvents TreeList_Pipes As DevExpress.XtraTreeList.TreeList
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents cl_PipeName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeTag As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_PipeIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents TreeList_Jcts As DevExpress.XtraTreeList.TreeList
    Friend WithEvents cl_JctName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_JctTag As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents cl_JctIndex As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents ToolStrip_PipesSelected As ToolStrip
    Friend WithEvents btn_PipesShowCheckedOnly As ToolStripButton
    Friend WithEvents btn_PipesShowAll As ToolStripButton
    Friend WithEvents LBL_SelectedPipes As ToolStripLabel
    Friend WithEvents ToolStrip_JctsSelected As ToolStrip
    Friend WithEvents btn_JctShowCheckedOnly As ToolStripButton
    Friend WithEvents btn_JctShowAll As ToolStripButton
    Friend WithEvents LBL_SelectedJcts As ToolStripLabel
    Friend WithEvents BehaviorManager1 As DevExpress.Utils.Behaviors.BehaviorManager
    Friend WithEvents tb_DefaultPipe As ToolStripButton
    Friend WithEvents tb_DefaultJct As ToolStripButton
    Friend WithEvents txt_FilterJcts As DevExpress.XtraEditors.SearchControl
    Friend WithEvents chk_AllJcts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chk_AllPipes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txt_FilterPipes As DevExpress.XtraEditors.SearchControl
    Friend WithEvents CHK_MatchConnectedObjects As CheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents TS_CheckedPipes As ToolStrip
    Friend WithEvents LBL_CheckedPipes As ToolStripLabel
    Friend WithEvents TS_CheckedJcts As ToolStrip
    Friend WithEvents LBL_CheckedJcts As ToolStripLabel
    Friend WithEvents BTN_ShowCheckedPipes As ToolStripButton
    Friend WithEvents BTN_ShowAllPipes As ToolStripButton
    Friend WithEvents BTN_ShowCheckedJcts As ToolStripButton
    Friend WithEvents BTN_ShowAllJcts As ToolStripButton
    Friend WithEvents ImageCollectionEyes As DevExpress.Utils.ImageCollection
    Friend WithEvents chk_ShowOtherScenarioObjects As CheckBox
    Friend WithEvents mPipeSelection As ContextMenuStrip
    Friend WithEvents mPipes_All As ToolStripMenuItem
    Friend WithEvents mPipes_None As ToolStripMenuItem
    Friend WithEvents mPipes_Invert As ToolStripMenuItem
    Friend WithEvents mPipes_Wksp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mPipes_Special As ToolStripMenuItem
    Friend WithEvents mPipes_ShownOnLayer As ToolStripMenuItem
    Friend WithEvents mJctSelection As ContextMenuStrip
    Friend WithEvents mJcts_All As ToolStripMenuItem
    Friend WithEvents mJcts_None As ToolStripMenuItem
    Friend WithEvents mJcts_Invert As ToolStripMenuItem
    Friend WithEvents mJcts_Wksp As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mJcts_Special As ToolStripMenuItem
    Friend WithEvents mJcts_ShownOnLayer As ToolStripMenuItem
    Friend WithEvents IMG_ListFromAllScenariosHelp As PictureBox
    Friend WithEvents IMG_LabelMatchHelp As PictureBox
    Friend WithEvents tb_PipesShown As ToolStripButton
    Friend WithEvents tb_JctsShown As ToolStripButton
End Class
