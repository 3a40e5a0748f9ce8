Partial Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VisualReportControl_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BTN_SetColors = New System.Windows.Forms.Button()
        Me.OPT_DisplayPipes_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayPipes_All = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayJcts_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayJcts_All = New System.Windows.Forms.RadioButton()
        Me.btnSelectAllJcts = New System.Windows.Forms.Button()
        Me.btnSelectInvertJcts = New System.Windows.Forms.Button()
        Me.btnSelectSpcJcts = New System.Windows.Forms.Button()
        Me.btnSelectNoneJcts = New System.Windows.Forms.Button()
        Me.btnSelectWrkJcts = New System.Windows.Forms.Button()
        Me.btnSelectAllPipes = New System.Windows.Forms.Button()
        Me.btnSelectNonePipes = New System.Windows.Forms.Button()
        Me.btnSelectInvertPipes = New System.Windows.Forms.Button()
        Me.btnSelectWrkPipes = New System.Windows.Forms.Button()
        Me.btnSelectSpcPipes = New System.Windows.Forms.Button()
        Me.OPT_CollapsePipeResults = New System.Windows.Forms.RadioButton()
        Me.OPT_ShowAllPipeResults = New System.Windows.Forms.RadioButton()
        Me.OPT_ShowSelectedPipeResults = New System.Windows.Forms.RadioButton()
        Me.OPT_CollapseJctResults = New System.Windows.Forms.RadioButton()
        Me.OPT_ShowAllJctResults = New System.Windows.Forms.RadioButton()
        Me.OPT_ShowSelectedJctResults = New System.Windows.Forms.RadioButton()
        Me.OPT_FilterParams_OutputControl = New System.Windows.Forms.RadioButton()
        Me.OPT_FilterParams_AllAvailable = New System.Windows.Forms.RadioButton()
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.CHK_AutoRefresh = New System.Windows.Forms.CheckBox()
        Me.FRM_InputOutputMode = New System.Windows.Forms.GroupBox()
        Me.PNL_Filter = New System.Windows.Forms.Panel()
        Me.VerticalLine = New System.Windows.Forms.Panel()
        Me.OPT_InputOutput_Animate = New System.Windows.Forms.RadioButton()
        Me.OPT_InputOutput_TransientOutput = New System.Windows.Forms.RadioButton()
        Me.OPT_InputOutput_Output = New System.Windows.Forms.RadioButton()
        Me.OPT_InputOutput_Input = New System.Windows.Forms.RadioButton()
        Me.CHK_DB = New System.Windows.Forms.CheckBox()
        Me.BTN_DefaultLocation = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_RecallOptions = New System.Windows.Forms.Button()
        Me.BTN_SaveOptions = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Show = New System.Windows.Forms.Button()
        Me.cmParams = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPipeParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJunctionParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.mGeneralDisplay = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mPipeDisplayOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.mJunctionDisplayOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mColorMap = New System.Windows.Forms.ToolStripMenuItem()
        Me.mLabelLocations = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAllData = New System.Windows.Forms.ToolStripMenuItem()
        Me.TAB_ColorMap = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.ButtonReverseColorSpread = New System.Windows.Forms.Button()
        Me.GroupBoxDataOptions = New System.Windows.Forms.GroupBox()
        Me.CHK_Absolute = New System.Windows.Forms.CheckBox()
        Me.LBL_Units = New System.Windows.Forms.Label()
        Me.LBL_Prameter = New System.Windows.Forms.Label()
        Me.CMB_Parameter = New CodeBase.RENVEVIAComboBox()
        Me.CMB_Units = New CodeBase.UnitComboBox()
        Me.RadioBtnAutoColorMap = New System.Windows.Forms.RadioButton()
        Me.RadioBtnUserColorMap = New System.Windows.Forms.RadioButton()
        Me.GrpBoxAutoColorMap = New System.Windows.Forms.GroupBox()
        Me.ButtonGenerateColorMap = New System.Windows.Forms.Button()
        Me.LabelHeaderColorMapMax = New System.Windows.Forms.Label()
        Me.LabelColorMapMaxValue = New System.Windows.Forms.Label()
        Me.LabelColorMapMinValue = New System.Windows.Forms.Label()
        Me.LabelHeaderColorMapMin = New System.Windows.Forms.Label()
        Me.LabelNumberofConditions = New System.Windows.Forms.Label()
        Me.ComboBoxNumberofConditions = New CodeBase.RENVEVIAComboBox()
        Me.FRM_Parameters = New System.Windows.Forms.GroupBox()
        Me.BTN_AddColor = New System.Windows.Forms.Button()
        Me.FRM_ColorValue = New System.Windows.Forms.GroupBox()
        Me.OPT_Operation_GreaterThan = New System.Windows.Forms.RadioButton()
        Me.OPT_Operation_GreaterThanEqualTo = New System.Windows.Forms.RadioButton()
        Me.OPT_Operation_Equal = New System.Windows.Forms.RadioButton()
        Me.OPT_Operation_LessThanEqualTo = New System.Windows.Forms.RadioButton()
        Me.OPT_Operation_LessThan = New System.Windows.Forms.RadioButton()
        Me.TXT_Value = New System.Windows.Forms.TextBox()
        Me.LBL_ColorMapUnits = New System.Windows.Forms.Label()
        Me.LBL_Operation = New System.Windows.Forms.Label()
        Me.SHP_ColorForMap = New System.Windows.Forms.Panel()
        Me.GRD_ColorMap = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_MapOptions = New System.Windows.Forms.GroupBox()
        Me.CHK_MapOptions_DisplayInLegend = New System.Windows.Forms.CheckBox()
        Me.CHK_MapOptions_ColorPipes = New System.Windows.Forms.CheckBox()
        Me.CHK_MapOptions_ColorPipeLabels = New System.Windows.Forms.CheckBox()
        Me.CHK_MapOptions_PrintBW = New System.Windows.Forms.CheckBox()
        Me.BTN_RemoveColor_ClearAll = New System.Windows.Forms.Button()
        Me.LBL_InOutDescription_ColorMap = New System.Windows.Forms.Label()
        Me.BTN_RemoveColor_RemoveSetting = New System.Windows.Forms.Button()
        Me.TAB_ShowSelected = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRA_ShowJcts = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlGRDJct = New System.Windows.Forms.Panel()
        Me.GRD_DisplayJunctions = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkJctIcon = New System.Windows.Forms.CheckBox()
        Me.chkJctData = New System.Windows.Forms.CheckBox()
        Me.chkJctName = New System.Windows.Forms.CheckBox()
        Me.BTN_WorkSpcJct = New System.Windows.Forms.Button()
        Me.txtSearchJ = New CodeBase.AFTComboBoxSearch()
        Me.chkJctNum = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSelectedJct = New System.Windows.Forms.Label()
        Me.FRA_ShowPipes = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlGRDPipe = New System.Windows.Forms.Panel()
        Me.GRD_DisplayPipes = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtSearchP = New CodeBase.AFTTextBoxSearch()
        Me.BTN_WorkSpcPipe = New System.Windows.Forms.Button()
        Me.chkPipeLine = New System.Windows.Forms.CheckBox()
        Me.chkPipeData = New System.Windows.Forms.CheckBox()
        Me.chkPipeName = New System.Windows.Forms.CheckBox()
        Me.ChkPipeNum = New System.Windows.Forms.CheckBox()
        Me.lblSelectedPipes = New System.Windows.Forms.Label()
        Me.LBL_InOutDescription_ShowSelected = New System.Windows.Forms.Label()
        Me.TAB_GeneralDisplay = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.FRM_BackColor = New System.Windows.Forms.GroupBox()
        Me.BTN_ResetBackColor = New System.Windows.Forms.Button()
        Me.BTN_BackColor = New System.Windows.Forms.Button()
        Me.LBL_BackColor = New System.Windows.Forms.Label()
        Me.FRM_TextOptions = New System.Windows.Forms.GroupBox()
        Me.LST_TextOptions = New CodeBase.RENVEVIACheckedListBox()
        Me.FRM_Font = New System.Windows.Forms.GroupBox()
        Me.BTN_Fonts_Data = New System.Windows.Forms.Button()
        Me.BTN_Fonts_Title = New System.Windows.Forms.Button()
        Me.BTN_Fonts_Legend = New System.Windows.Forms.Button()
        Me.LBL_Font_Data = New System.Windows.Forms.Label()
        Me.LBL_Font_Title = New System.Windows.Forms.Label()
        Me.LBL_Font_Legend = New System.Windows.Forms.Label()
        Me.LBL_LegendFontCaption = New System.Windows.Forms.Label()
        Me.LBL_TitleFontCaption = New System.Windows.Forms.Label()
        Me.LBL_TextFontCaption = New System.Windows.Forms.Label()
        Me.FRM_NumberFormat = New System.Windows.Forms.GroupBox()
        Me.CMB_Digits = New CodeBase.RENVEVIAComboBox()
        Me.LBL_Digits = New System.Windows.Forms.Label()
        Me.LBL_InOutDescription_GeneralDisplay = New System.Windows.Forms.Label()
        Me.TAB_DisplayParameters = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.LBL_InOutDescription_DisplayParameters = New System.Windows.Forms.Label()
        Me.LVW_OutParamDescription = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.FRM_JctResults = New System.Windows.Forms.GroupBox()
        Me.FRM_ShowJctResults = New System.Windows.Forms.Panel()
        Me.GRD_JctResults = New CodeBase.RENVEVIAGrid()
        Me.BTN_SelectJctParameters_None = New System.Windows.Forms.Button()
        Me.BTN_SelectJctParameters_All = New System.Windows.Forms.Button()
        Me.BTN_SelectJctParameters_Invert = New System.Windows.Forms.Button()
        Me.FRM_PipeResults = New System.Windows.Forms.GroupBox()
        Me.FRM_ShowPipeResults = New System.Windows.Forms.Panel()
        Me.BTN_SelectPipeParameters_None = New System.Windows.Forms.Button()
        Me.GRD_PipeResults = New CodeBase.RENVEVIAGrid()
        Me.BTN_SelectPipeParameters_All = New System.Windows.Forms.Button()
        Me.BTN_SelectPipeParameters_Invert = New System.Windows.Forms.Button()
        Me.FRM_Animate = New System.Windows.Forms.GroupBox()
        Me.TAB_Output = New CodeBase.RENVEVIATab()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        Me.FRM_InputOutputMode.SuspendLayout()
        Me.PNL_Filter.SuspendLayout()
        Me.cmParams.SuspendLayout()
        Me.TAB_ColorMap.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.GroupBoxDataOptions.SuspendLayout()
        Me.GrpBoxAutoColorMap.SuspendLayout()
        Me.FRM_Parameters.SuspendLayout()
        Me.FRM_ColorValue.SuspendLayout()
        CType(Me.GRD_ColorMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_MapOptions.SuspendLayout()
        Me.TAB_ShowSelected.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRA_ShowJcts.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlGRDJct.SuspendLayout()
        CType(Me.GRD_DisplayJunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.FRA_ShowPipes.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlGRDPipe.SuspendLayout()
        CType(Me.GRD_DisplayPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TAB_GeneralDisplay.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_BackColor.SuspendLayout()
        Me.FRM_TextOptions.SuspendLayout()
        Me.FRM_Font.SuspendLayout()
        Me.FRM_NumberFormat.SuspendLayout()
        Me.TAB_DisplayParameters.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.FRM_JctResults.SuspendLayout()
        Me.FRM_ShowJctResults.SuspendLayout()
        CType(Me.GRD_JctResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_PipeResults.SuspendLayout()
        Me.FRM_ShowPipeResults.SuspendLayout()
        CType(Me.GRD_PipeResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_Output, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Output.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_SetColors
        '
        Me.BTN_SetColors.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetColors.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetColors.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetColors.Image = My.Resources.Resources.aft16_Color_Mode_Spot_Color
        Me.BTN_SetColors.Location = New System.Drawing.Point(269, 98)
        Me.BTN_SetColors.Name = "BTN_SetColors"
        Me.BTN_SetColors.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetColors.Size = New System.Drawing.Size(21, 21)
        Me.BTN_SetColors.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.BTN_SetColors, "Select Color")
        Me.BTN_SetColors.UseVisualStyleBackColor = False
        '
        'OPT_DisplayPipes_Selected
        '
        Me.OPT_DisplayPipes_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_Selected.Image = CType(resources.GetObject("OPT_DisplayPipes_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_Selected.Location = New System.Drawing.Point(285, 2)
        Me.OPT_DisplayPipes_Selected.Name = "OPT_DisplayPipes_Selected"
        Me.OPT_DisplayPipes_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_Selected.TabIndex = 6
        Me.OPT_DisplayPipes_Selected.Tag = "1"
        Me.OPT_DisplayPipes_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_Selected, "Only Show Pipes Currently Checked")
        Me.OPT_DisplayPipes_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayPipes_All
        '
        Me.OPT_DisplayPipes_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_All.Image = CType(resources.GetObject("OPT_DisplayPipes_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_All.Location = New System.Drawing.Point(263, 1)
        Me.OPT_DisplayPipes_All.Name = "OPT_DisplayPipes_All"
        Me.OPT_DisplayPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_All.TabIndex = 5
        Me.OPT_DisplayPipes_All.Tag = "0"
        Me.OPT_DisplayPipes_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayPipes_All, "Show All Pipes")
        Me.OPT_DisplayPipes_All.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_Selected
        '
        Me.OPT_DisplayJcts_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_Selected.Image = CType(resources.GetObject("OPT_DisplayJcts_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_Selected.Location = New System.Drawing.Point(284, 2)
        Me.OPT_DisplayJcts_Selected.Name = "OPT_DisplayJcts_Selected"
        Me.OPT_DisplayJcts_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayJcts_Selected.TabIndex = 4
        Me.OPT_DisplayJcts_Selected.Tag = "1"
        Me.OPT_DisplayJcts_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_Selected, "Only Show Junctions Currently Checked")
        Me.OPT_DisplayJcts_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayJcts_All
        '
        Me.OPT_DisplayJcts_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayJcts_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayJcts_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayJcts_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayJcts_All.Image = CType(resources.GetObject("OPT_DisplayJcts_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayJcts_All.Location = New System.Drawing.Point(262, 1)
        Me.OPT_DisplayJcts_All.Name = "OPT_DisplayJcts_All"
        Me.OPT_DisplayJcts_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayJcts_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayJcts_All.TabIndex = 3
        Me.OPT_DisplayJcts_All.Tag = "0"
        Me.OPT_DisplayJcts_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_DisplayJcts_All, "Show All Junctions")
        Me.OPT_DisplayJcts_All.UseVisualStyleBackColor = False
        '
        'btnSelectAllJcts
        '
        Me.btnSelectAllJcts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAllJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectAllJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectAllJcts.Location = New System.Drawing.Point(3, 2)
        Me.btnSelectAllJcts.Name = "btnSelectAllJcts"
        Me.btnSelectAllJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectAllJcts.Size = New System.Drawing.Size(40, 21)
        Me.btnSelectAllJcts.TabIndex = 0
        Me.btnSelectAllJcts.Text = "&All"
        Me.ToolTip1.SetToolTip(Me.btnSelectAllJcts, "Check All Visible Junctions")
        Me.btnSelectAllJcts.UseVisualStyleBackColor = False
        '
        'btnSelectInvertJcts
        '
        Me.btnSelectInvertJcts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectInvertJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectInvertJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectInvertJcts.Location = New System.Drawing.Point(85, 2)
        Me.btnSelectInvertJcts.Name = "btnSelectInvertJcts"
        Me.btnSelectInvertJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectInvertJcts.Size = New System.Drawing.Size(44, 21)
        Me.btnSelectInvertJcts.TabIndex = 1
        Me.btnSelectInvertJcts.Text = "Invert"
        Me.ToolTip1.SetToolTip(Me.btnSelectInvertJcts, "Invert Checked/Unchecked Visible Junctions")
        Me.btnSelectInvertJcts.UseVisualStyleBackColor = False
        '
        'btnSelectSpcJcts
        '
        Me.btnSelectSpcJcts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectSpcJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectSpcJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectSpcJcts.Location = New System.Drawing.Point(203, 2)
        Me.btnSelectSpcJcts.Name = "btnSelectSpcJcts"
        Me.btnSelectSpcJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectSpcJcts.Size = New System.Drawing.Size(60, 21)
        Me.btnSelectSpcJcts.TabIndex = 2
        Me.btnSelectSpcJcts.Text = "Special..."
        Me.ToolTip1.SetToolTip(Me.btnSelectSpcJcts, "Check Junctions Using Select Special Form")
        Me.btnSelectSpcJcts.UseVisualStyleBackColor = False
        '
        'btnSelectNoneJcts
        '
        Me.btnSelectNoneJcts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectNoneJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectNoneJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectNoneJcts.Location = New System.Drawing.Point(43, 2)
        Me.btnSelectNoneJcts.Name = "btnSelectNoneJcts"
        Me.btnSelectNoneJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectNoneJcts.Size = New System.Drawing.Size(42, 21)
        Me.btnSelectNoneJcts.TabIndex = 90
        Me.btnSelectNoneJcts.Text = "&None"
        Me.ToolTip1.SetToolTip(Me.btnSelectNoneJcts, "Uncheck All Visible Junctions")
        Me.btnSelectNoneJcts.UseVisualStyleBackColor = False
        '
        'btnSelectWrkJcts
        '
        Me.btnSelectWrkJcts.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectWrkJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectWrkJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectWrkJcts.Location = New System.Drawing.Point(129, 2)
        Me.btnSelectWrkJcts.Name = "btnSelectWrkJcts"
        Me.btnSelectWrkJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectWrkJcts.Size = New System.Drawing.Size(74, 21)
        Me.btnSelectWrkJcts.TabIndex = 92
        Me.btnSelectWrkJcts.Text = "Workspace"
        Me.ToolTip1.SetToolTip(Me.btnSelectWrkJcts, "Check Junctions Selected On Workspace")
        Me.btnSelectWrkJcts.UseVisualStyleBackColor = False
        '
        'btnSelectAllPipes
        '
        Me.btnSelectAllPipes.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectAllPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectAllPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectAllPipes.Location = New System.Drawing.Point(3, 2)
        Me.btnSelectAllPipes.Name = "btnSelectAllPipes"
        Me.btnSelectAllPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectAllPipes.Size = New System.Drawing.Size(40, 21)
        Me.btnSelectAllPipes.TabIndex = 0
        Me.btnSelectAllPipes.Text = "&All"
        Me.ToolTip1.SetToolTip(Me.btnSelectAllPipes, "Check All Visible Pipes")
        Me.btnSelectAllPipes.UseVisualStyleBackColor = False
        '
        'btnSelectNonePipes
        '
        Me.btnSelectNonePipes.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectNonePipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectNonePipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectNonePipes.Location = New System.Drawing.Point(43, 2)
        Me.btnSelectNonePipes.Name = "btnSelectNonePipes"
        Me.btnSelectNonePipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectNonePipes.Size = New System.Drawing.Size(42, 21)
        Me.btnSelectNonePipes.TabIndex = 1
        Me.btnSelectNonePipes.Text = "&None"
        Me.ToolTip1.SetToolTip(Me.btnSelectNonePipes, "Uncheck All Visible Pipes")
        Me.btnSelectNonePipes.UseVisualStyleBackColor = False
        '
        'btnSelectInvertPipes
        '
        Me.btnSelectInvertPipes.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectInvertPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectInvertPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectInvertPipes.Location = New System.Drawing.Point(85, 2)
        Me.btnSelectInvertPipes.Name = "btnSelectInvertPipes"
        Me.btnSelectInvertPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectInvertPipes.Size = New System.Drawing.Size(44, 21)
        Me.btnSelectInvertPipes.TabIndex = 2
        Me.btnSelectInvertPipes.Text = "Invert"
        Me.ToolTip1.SetToolTip(Me.btnSelectInvertPipes, "Invert Checked/Unchecked Visible Pipes")
        Me.btnSelectInvertPipes.UseVisualStyleBackColor = False
        '
        'btnSelectWrkPipes
        '
        Me.btnSelectWrkPipes.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectWrkPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectWrkPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectWrkPipes.Location = New System.Drawing.Point(129, 2)
        Me.btnSelectWrkPipes.Name = "btnSelectWrkPipes"
        Me.btnSelectWrkPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectWrkPipes.Size = New System.Drawing.Size(74, 21)
        Me.btnSelectWrkPipes.TabIndex = 3
        Me.btnSelectWrkPipes.Text = "Workspace"
        Me.ToolTip1.SetToolTip(Me.btnSelectWrkPipes, "Check Pipes Selected On Workspace")
        Me.btnSelectWrkPipes.UseVisualStyleBackColor = False
        '
        'btnSelectSpcPipes
        '
        Me.btnSelectSpcPipes.BackColor = System.Drawing.SystemColors.Control
        Me.btnSelectSpcPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSelectSpcPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSelectSpcPipes.Location = New System.Drawing.Point(203, 2)
        Me.btnSelectSpcPipes.Name = "btnSelectSpcPipes"
        Me.btnSelectSpcPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSelectSpcPipes.Size = New System.Drawing.Size(60, 21)
        Me.btnSelectSpcPipes.TabIndex = 4
        Me.btnSelectSpcPipes.Text = "Special..."
        Me.ToolTip1.SetToolTip(Me.btnSelectSpcPipes, "Check Pipes Using Select Special Form")
        Me.btnSelectSpcPipes.UseVisualStyleBackColor = False
        '
        'OPT_CollapsePipeResults
        '
        Me.OPT_CollapsePipeResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapsePipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapsePipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapsePipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapsePipeResults.Image = CType(resources.GetObject("OPT_CollapsePipeResults.Image"), System.Drawing.Image)
        Me.OPT_CollapsePipeResults.Location = New System.Drawing.Point(56, 6)
        Me.OPT_CollapsePipeResults.Name = "OPT_CollapsePipeResults"
        Me.OPT_CollapsePipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapsePipeResults.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapsePipeResults.TabIndex = 2
        Me.OPT_CollapsePipeResults.Tag = "2"
        Me.OPT_CollapsePipeResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapsePipeResults, "Collapse All Categories")
        Me.OPT_CollapsePipeResults.UseVisualStyleBackColor = False
        '
        'OPT_ShowAllPipeResults
        '
        Me.OPT_ShowAllPipeResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowAllPipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowAllPipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowAllPipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowAllPipeResults.Image = CType(resources.GetObject("OPT_ShowAllPipeResults.Image"), System.Drawing.Image)
        Me.OPT_ShowAllPipeResults.Location = New System.Drawing.Point(8, 6)
        Me.OPT_ShowAllPipeResults.Name = "OPT_ShowAllPipeResults"
        Me.OPT_ShowAllPipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowAllPipeResults.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowAllPipeResults.TabIndex = 0
        Me.OPT_ShowAllPipeResults.Tag = "0"
        Me.OPT_ShowAllPipeResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowAllPipeResults, "Show All Parameters")
        Me.OPT_ShowAllPipeResults.UseVisualStyleBackColor = False
        '
        'OPT_ShowSelectedPipeResults
        '
        Me.OPT_ShowSelectedPipeResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowSelectedPipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowSelectedPipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowSelectedPipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowSelectedPipeResults.Image = CType(resources.GetObject("OPT_ShowSelectedPipeResults.Image"), System.Drawing.Image)
        Me.OPT_ShowSelectedPipeResults.Location = New System.Drawing.Point(32, 6)
        Me.OPT_ShowSelectedPipeResults.Name = "OPT_ShowSelectedPipeResults"
        Me.OPT_ShowSelectedPipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowSelectedPipeResults.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowSelectedPipeResults.TabIndex = 1
        Me.OPT_ShowSelectedPipeResults.Tag = "1"
        Me.OPT_ShowSelectedPipeResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowSelectedPipeResults, "Show Parameters Selected by User")
        Me.OPT_ShowSelectedPipeResults.UseVisualStyleBackColor = False
        '
        'OPT_CollapseJctResults
        '
        Me.OPT_CollapseJctResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CollapseJctResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_CollapseJctResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_CollapseJctResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_CollapseJctResults.Image = CType(resources.GetObject("OPT_CollapseJctResults.Image"), System.Drawing.Image)
        Me.OPT_CollapseJctResults.Location = New System.Drawing.Point(56, 6)
        Me.OPT_CollapseJctResults.Name = "OPT_CollapseJctResults"
        Me.OPT_CollapseJctResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_CollapseJctResults.Size = New System.Drawing.Size(25, 22)
        Me.OPT_CollapseJctResults.TabIndex = 2
        Me.OPT_CollapseJctResults.Tag = "2"
        Me.OPT_CollapseJctResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_CollapseJctResults, "Collapse All Categories")
        Me.OPT_CollapseJctResults.UseVisualStyleBackColor = False
        '
        'OPT_ShowAllJctResults
        '
        Me.OPT_ShowAllJctResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowAllJctResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowAllJctResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowAllJctResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowAllJctResults.Image = CType(resources.GetObject("OPT_ShowAllJctResults.Image"), System.Drawing.Image)
        Me.OPT_ShowAllJctResults.Location = New System.Drawing.Point(8, 6)
        Me.OPT_ShowAllJctResults.Name = "OPT_ShowAllJctResults"
        Me.OPT_ShowAllJctResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowAllJctResults.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowAllJctResults.TabIndex = 0
        Me.OPT_ShowAllJctResults.Tag = "0"
        Me.OPT_ShowAllJctResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowAllJctResults, "Show All Parameters")
        Me.OPT_ShowAllJctResults.UseVisualStyleBackColor = False
        '
        'OPT_ShowSelectedJctResults
        '
        Me.OPT_ShowSelectedJctResults.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_ShowSelectedJctResults.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ShowSelectedJctResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ShowSelectedJctResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ShowSelectedJctResults.Image = CType(resources.GetObject("OPT_ShowSelectedJctResults.Image"), System.Drawing.Image)
        Me.OPT_ShowSelectedJctResults.Location = New System.Drawing.Point(32, 6)
        Me.OPT_ShowSelectedJctResults.Name = "OPT_ShowSelectedJctResults"
        Me.OPT_ShowSelectedJctResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ShowSelectedJctResults.Size = New System.Drawing.Size(24, 22)
        Me.OPT_ShowSelectedJctResults.TabIndex = 1
        Me.OPT_ShowSelectedJctResults.Tag = "1"
        Me.OPT_ShowSelectedJctResults.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.OPT_ShowSelectedJctResults, "Show Parameters Selected by User")
        Me.OPT_ShowSelectedJctResults.UseVisualStyleBackColor = False
        '
        'OPT_FilterParams_OutputControl
        '
        Me.OPT_FilterParams_OutputControl.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_FilterParams_OutputControl.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_FilterParams_OutputControl.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FilterParams_OutputControl.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FilterParams_OutputControl.Image = My.Resources.Resources.aft_16x16_Filter
        Me.OPT_FilterParams_OutputControl.Location = New System.Drawing.Point(12, 0)
        Me.OPT_FilterParams_OutputControl.Name = "OPT_FilterParams_OutputControl"
        Me.OPT_FilterParams_OutputControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FilterParams_OutputControl.Size = New System.Drawing.Size(32, 32)
        Me.OPT_FilterParams_OutputControl.TabIndex = 0
        Me.OPT_FilterParams_OutputControl.TabStop = True
        Me.OPT_FilterParams_OutputControl.Tag = "0"
        Me.ToolTip1.SetToolTip(Me.OPT_FilterParams_OutputControl, "Output Control Parameters")
        Me.OPT_FilterParams_OutputControl.UseVisualStyleBackColor = False
        '
        'OPT_FilterParams_AllAvailable
        '
        Me.OPT_FilterParams_AllAvailable.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_FilterParams_AllAvailable.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.OPT_FilterParams_AllAvailable.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FilterParams_AllAvailable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FilterParams_AllAvailable.Image = My.Resources.Resources.aft_16x16_FilterOff
        Me.OPT_FilterParams_AllAvailable.Location = New System.Drawing.Point(50, 0)
        Me.OPT_FilterParams_AllAvailable.Name = "OPT_FilterParams_AllAvailable"
        Me.OPT_FilterParams_AllAvailable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FilterParams_AllAvailable.Size = New System.Drawing.Size(32, 32)
        Me.OPT_FilterParams_AllAvailable.TabIndex = 1
        Me.OPT_FilterParams_AllAvailable.TabStop = True
        Me.OPT_FilterParams_AllAvailable.Tag = "1"
        Me.ToolTip1.SetToolTip(Me.OPT_FilterParams_AllAvailable, "All Available Parameters")
        Me.OPT_FilterParams_AllAvailable.UseVisualStyleBackColor = False
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Image = My.Resources.Resources.aft16_load2
        Me.BTN_SetAsDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(310, 607)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_SetAsDefault.TabIndex = 8
        Me.BTN_SetAsDefault.Text = "     &Set as Default"
        Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Image = My.Resources.Resources.aft16_load
        Me.BTN_UserDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_UserDefault.Location = New System.Drawing.Point(310, 578)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_UserDefault.TabIndex = 7
        Me.BTN_UserDefault.Text = "     &User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'CHK_AutoRefresh
        '
        Me.CHK_AutoRefresh.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_AutoRefresh.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_AutoRefresh.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_AutoRefresh.Location = New System.Drawing.Point(472, 23)
        Me.CHK_AutoRefresh.Name = "CHK_AutoRefresh"
        Me.CHK_AutoRefresh.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_AutoRefresh.Size = New System.Drawing.Size(251, 18)
        Me.CHK_AutoRefresh.TabIndex = 1
        Me.CHK_AutoRefresh.Text = "Automatically Refresh Visual Report After Run"
        Me.CHK_AutoRefresh.UseVisualStyleBackColor = False
        '
        'FRM_InputOutputMode
        '
        Me.FRM_InputOutputMode.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_InputOutputMode.Controls.Add(Me.PNL_Filter)
        Me.FRM_InputOutputMode.Controls.Add(Me.OPT_InputOutput_Animate)
        Me.FRM_InputOutputMode.Controls.Add(Me.OPT_InputOutput_TransientOutput)
        Me.FRM_InputOutputMode.Controls.Add(Me.OPT_InputOutput_Output)
        Me.FRM_InputOutputMode.Controls.Add(Me.OPT_InputOutput_Input)
        Me.FRM_InputOutputMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_InputOutputMode.Location = New System.Drawing.Point(13, 8)
        Me.FRM_InputOutputMode.Name = "FRM_InputOutputMode"
        Me.FRM_InputOutputMode.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_InputOutputMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_InputOutputMode.Size = New System.Drawing.Size(453, 45)
        Me.FRM_InputOutputMode.TabIndex = 0
        Me.FRM_InputOutputMode.TabStop = False
        Me.FRM_InputOutputMode.Text = "Display Mode"
        '
        'PNL_Filter
        '
        Me.PNL_Filter.Controls.Add(Me.OPT_FilterParams_AllAvailable)
        Me.PNL_Filter.Controls.Add(Me.OPT_FilterParams_OutputControl)
        Me.PNL_Filter.Controls.Add(Me.VerticalLine)
        Me.PNL_Filter.Location = New System.Drawing.Point(346, 9)
        Me.PNL_Filter.Name = "PNL_Filter"
        Me.PNL_Filter.Size = New System.Drawing.Size(83, 32)
        Me.PNL_Filter.TabIndex = 149
        '
        'VerticalLine
        '
        Me.VerticalLine.BackColor = System.Drawing.SystemColors.ControlDark
        Me.VerticalLine.Location = New System.Drawing.Point(6, 3)
        Me.VerticalLine.Name = "VerticalLine"
        Me.VerticalLine.Size = New System.Drawing.Size(1, 26)
        Me.VerticalLine.TabIndex = 149
        '
        'OPT_InputOutput_Animate
        '
        Me.OPT_InputOutput_Animate.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InputOutput_Animate.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InputOutput_Animate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InputOutput_Animate.Location = New System.Drawing.Point(277, 16)
        Me.OPT_InputOutput_Animate.Name = "OPT_InputOutput_Animate"
        Me.OPT_InputOutput_Animate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InputOutput_Animate.Size = New System.Drawing.Size(63, 18)
        Me.OPT_InputOutput_Animate.TabIndex = 3
        Me.OPT_InputOutput_Animate.TabStop = True
        Me.OPT_InputOutput_Animate.Tag = "3"
        Me.OPT_InputOutput_Animate.Text = "Animate"
        Me.OPT_InputOutput_Animate.UseVisualStyleBackColor = False
        '
        'OPT_InputOutput_TransientOutput
        '
        Me.OPT_InputOutput_TransientOutput.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InputOutput_TransientOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InputOutput_TransientOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InputOutput_TransientOutput.Location = New System.Drawing.Point(170, 16)
        Me.OPT_InputOutput_TransientOutput.Name = "OPT_InputOutput_TransientOutput"
        Me.OPT_InputOutput_TransientOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InputOutput_TransientOutput.Size = New System.Drawing.Size(108, 18)
        Me.OPT_InputOutput_TransientOutput.TabIndex = 2
        Me.OPT_InputOutput_TransientOutput.TabStop = True
        Me.OPT_InputOutput_TransientOutput.Tag = "2"
        Me.OPT_InputOutput_TransientOutput.Text = "Transient &Output"
        Me.OPT_InputOutput_TransientOutput.UseVisualStyleBackColor = False
        '
        'OPT_InputOutput_Output
        '
        Me.OPT_InputOutput_Output.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InputOutput_Output.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InputOutput_Output.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InputOutput_Output.Location = New System.Drawing.Point(74, 16)
        Me.OPT_InputOutput_Output.Name = "OPT_InputOutput_Output"
        Me.OPT_InputOutput_Output.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InputOutput_Output.Size = New System.Drawing.Size(96, 18)
        Me.OPT_InputOutput_Output.TabIndex = 1
        Me.OPT_InputOutput_Output.TabStop = True
        Me.OPT_InputOutput_Output.Tag = "1"
        Me.OPT_InputOutput_Output.Text = "Steady &Output"
        Me.OPT_InputOutput_Output.UseVisualStyleBackColor = False
        '
        'OPT_InputOutput_Input
        '
        Me.OPT_InputOutput_Input.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InputOutput_Input.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InputOutput_Input.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InputOutput_Input.Location = New System.Drawing.Point(10, 16)
        Me.OPT_InputOutput_Input.Name = "OPT_InputOutput_Input"
        Me.OPT_InputOutput_Input.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InputOutput_Input.Size = New System.Drawing.Size(55, 18)
        Me.OPT_InputOutput_Input.TabIndex = 0
        Me.OPT_InputOutput_Input.TabStop = True
        Me.OPT_InputOutput_Input.Tag = "0"
        Me.OPT_InputOutput_Input.Text = "&Input"
        Me.OPT_InputOutput_Input.UseVisualStyleBackColor = False
        '
        'CHK_DB
        '
        Me.CHK_DB.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DB.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DB.Location = New System.Drawing.Point(9, 562)
        Me.CHK_DB.Name = "CHK_DB"
        Me.CHK_DB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DB.Size = New System.Drawing.Size(383, 17)
        Me.CHK_DB.TabIndex = 3
        Me.CHK_DB.Text = "Library"
        Me.CHK_DB.UseVisualStyleBackColor = False
        '
        'BTN_DefaultLocation
        '
        Me.BTN_DefaultLocation.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DefaultLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DefaultLocation.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_DefaultLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DefaultLocation.Image = My.Resources.Resources.aft16_Undo
        Me.BTN_DefaultLocation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_DefaultLocation.Location = New System.Drawing.Point(453, 578)
        Me.BTN_DefaultLocation.Name = "BTN_DefaultLocation"
        Me.BTN_DefaultLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DefaultLocation.Size = New System.Drawing.Size(120, 27)
        Me.BTN_DefaultLocation.TabIndex = 9
        Me.BTN_DefaultLocation.Text = "     Reset &Locations"
        Me.BTN_DefaultLocation.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(453, 607)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(120, 27)
        Me.BTN_Help.TabIndex = 10
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_RecallOptions
        '
        Me.BTN_RecallOptions.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RecallOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RecallOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RecallOptions.Image = My.Resources.Resources.aft16_Open
        Me.BTN_RecallOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_RecallOptions.Location = New System.Drawing.Point(157, 607)
        Me.BTN_RecallOptions.Name = "BTN_RecallOptions"
        Me.BTN_RecallOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RecallOptions.Size = New System.Drawing.Size(120, 27)
        Me.BTN_RecallOptions.TabIndex = 6
        Me.BTN_RecallOptions.Text = "     Load Options..."
        Me.BTN_RecallOptions.UseVisualStyleBackColor = False
        '
        'BTN_SaveOptions
        '
        Me.BTN_SaveOptions.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveOptions.Image = My.Resources.Resources.tl_Common_1004_save
        Me.BTN_SaveOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SaveOptions.Location = New System.Drawing.Point(157, 578)
        Me.BTN_SaveOptions.Name = "BTN_SaveOptions"
        Me.BTN_SaveOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveOptions.Size = New System.Drawing.Size(120, 27)
        Me.BTN_SaveOptions.TabIndex = 5
        Me.BTN_SaveOptions.Text = "     Sa&ve Options..."
        Me.BTN_SaveOptions.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(603, 607)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(120, 27)
        Me.BTN_Cancel.TabIndex = 12
        Me.BTN_Cancel.Text = "  Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Show
        '
        Me.BTN_Show.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_Show.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Show.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Show.Image = My.Resources.Resources.aft16_eye
        Me.BTN_Show.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Show.Location = New System.Drawing.Point(603, 578)
        Me.BTN_Show.Name = "BTN_Show"
        Me.BTN_Show.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Show.Size = New System.Drawing.Size(120, 27)
        Me.BTN_Show.TabIndex = 11
        Me.BTN_Show.Text = "&Show"
        Me.BTN_Show.UseVisualStyleBackColor = False
        '
        'cmParams
        '
        Me.cmParams.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPipeParameters, Me.mJunctionParameters, Me.mGeneralDisplay, Me.ToolStripSeparator1, Me.mPipeDisplayOptions, Me.mJunctionDisplayOptions, Me.ToolStripSeparator2, Me.mColorMap, Me.mLabelLocations, Me.ToolStripSeparator3, Me.mAllData})
        Me.cmParams.Name = "cmParams"
        Me.cmParams.Size = New System.Drawing.Size(206, 198)
        '
        'mPipeParameters
        '
        Me.mPipeParameters.Name = "mPipeParameters"
        Me.mPipeParameters.Size = New System.Drawing.Size(205, 22)
        Me.mPipeParameters.Text = "&Pipe Parameters"
        '
        'mJunctionParameters
        '
        Me.mJunctionParameters.Name = "mJunctionParameters"
        Me.mJunctionParameters.Size = New System.Drawing.Size(205, 22)
        Me.mJunctionParameters.Text = "&Junction Parameters"
        '
        'mGeneralDisplay
        '
        Me.mGeneralDisplay.Name = "mGeneralDisplay"
        Me.mGeneralDisplay.Size = New System.Drawing.Size(205, 22)
        Me.mGeneralDisplay.Text = "&General Display"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(202, 6)
        '
        'mPipeDisplayOptions
        '
        Me.mPipeDisplayOptions.Name = "mPipeDisplayOptions"
        Me.mPipeDisplayOptions.Size = New System.Drawing.Size(205, 22)
        Me.mPipeDisplayOptions.Text = "&Pipe Display Options"
        '
        'mJunctionDisplayOptions
        '
        Me.mJunctionDisplayOptions.Name = "mJunctionDisplayOptions"
        Me.mJunctionDisplayOptions.Size = New System.Drawing.Size(205, 22)
        Me.mJunctionDisplayOptions.Text = "&Junction Display Options"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(202, 6)
        '
        'mColorMap
        '
        Me.mColorMap.Name = "mColorMap"
        Me.mColorMap.Size = New System.Drawing.Size(205, 22)
        Me.mColorMap.Text = "&Color Map"
        '
        'mLabelLocations
        '
        Me.mLabelLocations.Name = "mLabelLocations"
        Me.mLabelLocations.Size = New System.Drawing.Size(205, 22)
        Me.mLabelLocations.Text = "&Label Locations"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(202, 6)
        '
        'mAllData
        '
        Me.mAllData.Name = "mAllData"
        Me.mAllData.Size = New System.Drawing.Size(205, 22)
        Me.mAllData.Text = "&All Data"
        '
        'TAB_ColorMap
        '
        Me.TAB_ColorMap.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ColorMap.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ColorMap.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_ColorMap.Name = "TAB_ColorMap"
        Me.TAB_ColorMap.Size = New System.Drawing.Size(721, 475)
        Me.TAB_ColorMap.TabVisible = True
        Me.TAB_ColorMap.Text = "  &Color Map  "
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.ButtonReverseColorSpread)
        Me._FRM_TabFolder_3.Controls.Add(Me.GroupBoxDataOptions)
        Me._FRM_TabFolder_3.Controls.Add(Me.RadioBtnAutoColorMap)
        Me._FRM_TabFolder_3.Controls.Add(Me.RadioBtnUserColorMap)
        Me._FRM_TabFolder_3.Controls.Add(Me.GrpBoxAutoColorMap)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Parameters)
        Me._FRM_TabFolder_3.Controls.Add(Me.GRD_ColorMap)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_MapOptions)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_RemoveColor_ClearAll)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_InOutDescription_ColorMap)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_RemoveColor_RemoveSetting)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(716, 472)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'ButtonReverseColorSpread
        '
        Me.ButtonReverseColorSpread.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonReverseColorSpread.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonReverseColorSpread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonReverseColorSpread.Location = New System.Drawing.Point(595, 411)
        Me.ButtonReverseColorSpread.Name = "ButtonReverseColorSpread"
        Me.ButtonReverseColorSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonReverseColorSpread.Size = New System.Drawing.Size(104, 21)
        Me.ButtonReverseColorSpread.TabIndex = 9
        Me.ButtonReverseColorSpread.Text = "Reverse Colors"
        Me.ButtonReverseColorSpread.UseVisualStyleBackColor = False
        '
        'GroupBoxDataOptions
        '
        Me.GroupBoxDataOptions.Controls.Add(Me.CHK_Absolute)
        Me.GroupBoxDataOptions.Controls.Add(Me.LBL_Units)
        Me.GroupBoxDataOptions.Controls.Add(Me.LBL_Prameter)
        Me.GroupBoxDataOptions.Controls.Add(Me.CMB_Parameter)
        Me.GroupBoxDataOptions.Controls.Add(Me.CMB_Units)
        Me.GroupBoxDataOptions.Location = New System.Drawing.Point(12, 57)
        Me.GroupBoxDataOptions.Name = "GroupBoxDataOptions"
        Me.GroupBoxDataOptions.Size = New System.Drawing.Size(338, 81)
        Me.GroupBoxDataOptions.TabIndex = 1
        Me.GroupBoxDataOptions.TabStop = False
        Me.GroupBoxDataOptions.Text = "Data Options"
        '
        'CHK_Absolute
        '
        Me.CHK_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Absolute.Location = New System.Drawing.Point(6, 18)
        Me.CHK_Absolute.Name = "CHK_Absolute"
        Me.CHK_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Absolute.Size = New System.Drawing.Size(160, 17)
        Me.CHK_Absolute.TabIndex = 0
        Me.CHK_Absolute.Text = "Display Absolute Value"
        Me.CHK_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Units
        '
        Me.LBL_Units.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Units.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Units.Location = New System.Drawing.Point(214, 38)
        Me.LBL_Units.Name = "LBL_Units"
        Me.LBL_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Units.Size = New System.Drawing.Size(34, 13)
        Me.LBL_Units.TabIndex = 2
        Me.LBL_Units.Text = "&Units:"
        '
        'LBL_Prameter
        '
        Me.LBL_Prameter.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Prameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Prameter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Prameter.Location = New System.Drawing.Point(6, 38)
        Me.LBL_Prameter.Name = "LBL_Prameter"
        Me.LBL_Prameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Prameter.Size = New System.Drawing.Size(62, 13)
        Me.LBL_Prameter.TabIndex = 1
        Me.LBL_Prameter.Text = "Para&meter:"
        '
        'CMB_Parameter
        '
        Me.CMB_Parameter.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Parameter.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Parameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Parameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Parameter.Location = New System.Drawing.Point(6, 53)
        Me.CMB_Parameter.Name = "CMB_Parameter"
        Me.CMB_Parameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Parameter.Size = New System.Drawing.Size(199, 21)
        Me.CMB_Parameter.Sorted = True
        Me.CMB_Parameter.TabIndex = 3
        Me.CMB_Parameter.Tag = "PipeUnits"
        '
        'CMB_Units
        '
        Me.CMB_Units.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Units.Location = New System.Drawing.Point(214, 53)
        Me.CMB_Units.Name = "CMB_Units"
        Me.CMB_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Units.Size = New System.Drawing.Size(97, 21)
        Me.CMB_Units.TabIndex = 4
        '
        'RadioBtnAutoColorMap
        '
        Me.RadioBtnAutoColorMap.AutoSize = True
        Me.RadioBtnAutoColorMap.Location = New System.Drawing.Point(12, 144)
        Me.RadioBtnAutoColorMap.Name = "RadioBtnAutoColorMap"
        Me.RadioBtnAutoColorMap.Size = New System.Drawing.Size(99, 17)
        Me.RadioBtnAutoColorMap.TabIndex = 2
        Me.RadioBtnAutoColorMap.Text = "Auto Color Map"
        Me.RadioBtnAutoColorMap.UseVisualStyleBackColor = True
        '
        'RadioBtnUserColorMap
        '
        Me.RadioBtnUserColorMap.AutoSize = True
        Me.RadioBtnUserColorMap.Checked = True
        Me.RadioBtnUserColorMap.Location = New System.Drawing.Point(12, 259)
        Me.RadioBtnUserColorMap.Name = "RadioBtnUserColorMap"
        Me.RadioBtnUserColorMap.Size = New System.Drawing.Size(98, 17)
        Me.RadioBtnUserColorMap.TabIndex = 4
        Me.RadioBtnUserColorMap.TabStop = True
        Me.RadioBtnUserColorMap.Text = "User Color Map"
        Me.RadioBtnUserColorMap.UseVisualStyleBackColor = True
        '
        'GrpBoxAutoColorMap
        '
        Me.GrpBoxAutoColorMap.BackColor = System.Drawing.SystemColors.Control
        Me.GrpBoxAutoColorMap.Controls.Add(Me.ButtonGenerateColorMap)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelHeaderColorMapMax)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelColorMapMaxValue)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelColorMapMinValue)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelHeaderColorMapMin)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelNumberofConditions)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.ComboBoxNumberofConditions)
        Me.GrpBoxAutoColorMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrpBoxAutoColorMap.Location = New System.Drawing.Point(12, 167)
        Me.GrpBoxAutoColorMap.Name = "GrpBoxAutoColorMap"
        Me.GrpBoxAutoColorMap.Padding = New System.Windows.Forms.Padding(0)
        Me.GrpBoxAutoColorMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrpBoxAutoColorMap.Size = New System.Drawing.Size(338, 86)
        Me.GrpBoxAutoColorMap.TabIndex = 3
        Me.GrpBoxAutoColorMap.TabStop = False
        Me.GrpBoxAutoColorMap.Text = "Color Parameter"
        '
        'ButtonGenerateColorMap
        '
        Me.ButtonGenerateColorMap.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonGenerateColorMap.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonGenerateColorMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonGenerateColorMap.Location = New System.Drawing.Point(247, 14)
        Me.ButtonGenerateColorMap.Name = "ButtonGenerateColorMap"
        Me.ButtonGenerateColorMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonGenerateColorMap.Size = New System.Drawing.Size(71, 21)
        Me.ButtonGenerateColorMap.TabIndex = 2
        Me.ButtonGenerateColorMap.Text = "Generate"
        Me.ButtonGenerateColorMap.UseVisualStyleBackColor = False
        '
        'LabelHeaderColorMapMax
        '
        Me.LabelHeaderColorMapMax.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeaderColorMapMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHeaderColorMapMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHeaderColorMapMax.Location = New System.Drawing.Point(164, 44)
        Me.LabelHeaderColorMapMax.Name = "LabelHeaderColorMapMax"
        Me.LabelHeaderColorMapMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHeaderColorMapMax.Size = New System.Drawing.Size(63, 13)
        Me.LabelHeaderColorMapMax.TabIndex = 4
        Me.LabelHeaderColorMapMax.Text = "Max Value:"
        '
        'LabelColorMapMaxValue
        '
        Me.LabelColorMapMaxValue.BackColor = System.Drawing.Color.Transparent
        Me.LabelColorMapMaxValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelColorMapMaxValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelColorMapMaxValue.Location = New System.Drawing.Point(164, 62)
        Me.LabelColorMapMaxValue.Name = "LabelColorMapMaxValue"
        Me.LabelColorMapMaxValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelColorMapMaxValue.Size = New System.Drawing.Size(145, 13)
        Me.LabelColorMapMaxValue.TabIndex = 6
        Me.LabelColorMapMaxValue.Text = "Max"
        '
        'LabelColorMapMinValue
        '
        Me.LabelColorMapMinValue.BackColor = System.Drawing.Color.Transparent
        Me.LabelColorMapMinValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelColorMapMinValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelColorMapMinValue.Location = New System.Drawing.Point(13, 62)
        Me.LabelColorMapMinValue.Name = "LabelColorMapMinValue"
        Me.LabelColorMapMinValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelColorMapMinValue.Size = New System.Drawing.Size(145, 13)
        Me.LabelColorMapMinValue.TabIndex = 5
        Me.LabelColorMapMinValue.Text = "Min"
        '
        'LabelHeaderColorMapMin
        '
        Me.LabelHeaderColorMapMin.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeaderColorMapMin.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHeaderColorMapMin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHeaderColorMapMin.Location = New System.Drawing.Point(13, 44)
        Me.LabelHeaderColorMapMin.Name = "LabelHeaderColorMapMin"
        Me.LabelHeaderColorMapMin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelHeaderColorMapMin.Size = New System.Drawing.Size(61, 13)
        Me.LabelHeaderColorMapMin.TabIndex = 3
        Me.LabelHeaderColorMapMin.Text = "Min Value:"
        '
        'LabelNumberofConditions
        '
        Me.LabelNumberofConditions.BackColor = System.Drawing.Color.Transparent
        Me.LabelNumberofConditions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelNumberofConditions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelNumberofConditions.Location = New System.Drawing.Point(13, 17)
        Me.LabelNumberofConditions.Name = "LabelNumberofConditions"
        Me.LabelNumberofConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNumberofConditions.Size = New System.Drawing.Size(111, 13)
        Me.LabelNumberofConditions.TabIndex = 0
        Me.LabelNumberofConditions.Text = "Number of Conditions:"
        '
        'ComboBoxNumberofConditions
        '
        Me.ComboBoxNumberofConditions.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxNumberofConditions.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBoxNumberofConditions.Cursor = System.Windows.Forms.Cursors.Default
        Me.ComboBoxNumberofConditions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ComboBoxNumberofConditions.FormattingEnabled = True
        Me.ComboBoxNumberofConditions.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.ComboBoxNumberofConditions.Location = New System.Drawing.Point(130, 14)
        Me.ComboBoxNumberofConditions.MaxDropDownItems = 10
        Me.ComboBoxNumberofConditions.Name = "ComboBoxNumberofConditions"
        Me.ComboBoxNumberofConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBoxNumberofConditions.Size = New System.Drawing.Size(97, 21)
        Me.ComboBoxNumberofConditions.TabIndex = 1
        '
        'FRM_Parameters
        '
        Me.FRM_Parameters.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Parameters.Controls.Add(Me.BTN_SetColors)
        Me.FRM_Parameters.Controls.Add(Me.BTN_AddColor)
        Me.FRM_Parameters.Controls.Add(Me.FRM_ColorValue)
        Me.FRM_Parameters.Controls.Add(Me.SHP_ColorForMap)
        Me.FRM_Parameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Parameters.Location = New System.Drawing.Point(12, 282)
        Me.FRM_Parameters.Name = "FRM_Parameters"
        Me.FRM_Parameters.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Parameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Parameters.Size = New System.Drawing.Size(338, 152)
        Me.FRM_Parameters.TabIndex = 5
        Me.FRM_Parameters.TabStop = False
        Me.FRM_Parameters.Text = "Color Parameter"
        '
        'BTN_AddColor
        '
        Me.BTN_AddColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddColor.Location = New System.Drawing.Point(104, 125)
        Me.BTN_AddColor.Name = "BTN_AddColor"
        Me.BTN_AddColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddColor.Size = New System.Drawing.Size(115, 21)
        Me.BTN_AddColor.TabIndex = 3
        Me.BTN_AddColor.Text = "&Add to Map"
        Me.BTN_AddColor.UseVisualStyleBackColor = False
        '
        'FRM_ColorValue
        '
        Me.FRM_ColorValue.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ColorValue.Controls.Add(Me.OPT_Operation_GreaterThan)
        Me.FRM_ColorValue.Controls.Add(Me.OPT_Operation_GreaterThanEqualTo)
        Me.FRM_ColorValue.Controls.Add(Me.OPT_Operation_Equal)
        Me.FRM_ColorValue.Controls.Add(Me.OPT_Operation_LessThanEqualTo)
        Me.FRM_ColorValue.Controls.Add(Me.OPT_Operation_LessThan)
        Me.FRM_ColorValue.Controls.Add(Me.TXT_Value)
        Me.FRM_ColorValue.Controls.Add(Me.LBL_ColorMapUnits)
        Me.FRM_ColorValue.Controls.Add(Me.LBL_Operation)
        Me.FRM_ColorValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ColorValue.Location = New System.Drawing.Point(16, 16)
        Me.FRM_ColorValue.Name = "FRM_ColorValue"
        Me.FRM_ColorValue.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ColorValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ColorValue.Size = New System.Drawing.Size(291, 73)
        Me.FRM_ColorValue.TabIndex = 0
        Me.FRM_ColorValue.TabStop = False
        Me.FRM_ColorValue.Text = "Color Whe&n Value Is:"
        '
        'OPT_Operation_GreaterThan
        '
        Me.OPT_Operation_GreaterThan.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Operation_GreaterThan.Checked = True
        Me.OPT_Operation_GreaterThan.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Operation_GreaterThan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Operation_GreaterThan.Location = New System.Drawing.Point(15, 21)
        Me.OPT_Operation_GreaterThan.Name = "OPT_Operation_GreaterThan"
        Me.OPT_Operation_GreaterThan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Operation_GreaterThan.Size = New System.Drawing.Size(36, 17)
        Me.OPT_Operation_GreaterThan.TabIndex = 0
        Me.OPT_Operation_GreaterThan.TabStop = True
        Me.OPT_Operation_GreaterThan.Tag = "4"
        Me.OPT_Operation_GreaterThan.Text = ">"
        Me.OPT_Operation_GreaterThan.UseVisualStyleBackColor = False
        '
        'OPT_Operation_GreaterThanEqualTo
        '
        Me.OPT_Operation_GreaterThanEqualTo.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Operation_GreaterThanEqualTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Operation_GreaterThanEqualTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Operation_GreaterThanEqualTo.Location = New System.Drawing.Point(63, 21)
        Me.OPT_Operation_GreaterThanEqualTo.Name = "OPT_Operation_GreaterThanEqualTo"
        Me.OPT_Operation_GreaterThanEqualTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Operation_GreaterThanEqualTo.Size = New System.Drawing.Size(43, 17)
        Me.OPT_Operation_GreaterThanEqualTo.TabIndex = 1
        Me.OPT_Operation_GreaterThanEqualTo.TabStop = True
        Me.OPT_Operation_GreaterThanEqualTo.Tag = "3"
        Me.OPT_Operation_GreaterThanEqualTo.Text = ">="
        Me.OPT_Operation_GreaterThanEqualTo.UseVisualStyleBackColor = False
        '
        'OPT_Operation_Equal
        '
        Me.OPT_Operation_Equal.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Operation_Equal.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Operation_Equal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Operation_Equal.Location = New System.Drawing.Point(112, 21)
        Me.OPT_Operation_Equal.Name = "OPT_Operation_Equal"
        Me.OPT_Operation_Equal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Operation_Equal.Size = New System.Drawing.Size(36, 17)
        Me.OPT_Operation_Equal.TabIndex = 2
        Me.OPT_Operation_Equal.TabStop = True
        Me.OPT_Operation_Equal.Tag = "2"
        Me.OPT_Operation_Equal.Text = "="
        Me.OPT_Operation_Equal.UseVisualStyleBackColor = False
        '
        'OPT_Operation_LessThanEqualTo
        '
        Me.OPT_Operation_LessThanEqualTo.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Operation_LessThanEqualTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Operation_LessThanEqualTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Operation_LessThanEqualTo.Location = New System.Drawing.Point(160, 21)
        Me.OPT_Operation_LessThanEqualTo.Name = "OPT_Operation_LessThanEqualTo"
        Me.OPT_Operation_LessThanEqualTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Operation_LessThanEqualTo.Size = New System.Drawing.Size(43, 17)
        Me.OPT_Operation_LessThanEqualTo.TabIndex = 3
        Me.OPT_Operation_LessThanEqualTo.TabStop = True
        Me.OPT_Operation_LessThanEqualTo.Tag = "1"
        Me.OPT_Operation_LessThanEqualTo.Text = "<="
        Me.OPT_Operation_LessThanEqualTo.UseVisualStyleBackColor = False
        '
        'OPT_Operation_LessThan
        '
        Me.OPT_Operation_LessThan.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Operation_LessThan.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Operation_LessThan.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Operation_LessThan.Location = New System.Drawing.Point(209, 21)
        Me.OPT_Operation_LessThan.Name = "OPT_Operation_LessThan"
        Me.OPT_Operation_LessThan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Operation_LessThan.Size = New System.Drawing.Size(45, 17)
        Me.OPT_Operation_LessThan.TabIndex = 4
        Me.OPT_Operation_LessThan.TabStop = True
        Me.OPT_Operation_LessThan.Tag = "0"
        Me.OPT_Operation_LessThan.Text = "<"
        Me.OPT_Operation_LessThan.UseVisualStyleBackColor = False
        '
        'TXT_Value
        '
        Me.TXT_Value.AcceptsReturn = True
        Me.TXT_Value.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Value.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Value.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Value.Location = New System.Drawing.Point(55, 44)
        Me.TXT_Value.MaxLength = 0
        Me.TXT_Value.Name = "TXT_Value"
        Me.TXT_Value.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Value.Size = New System.Drawing.Size(72, 21)
        Me.TXT_Value.TabIndex = 6
        Me.TXT_Value.Text = "Text1"
        '
        'LBL_ColorMapUnits
        '
        Me.LBL_ColorMapUnits.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ColorMapUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ColorMapUnits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ColorMapUnits.Location = New System.Drawing.Point(137, 46)
        Me.LBL_ColorMapUnits.Name = "LBL_ColorMapUnits"
        Me.LBL_ColorMapUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ColorMapUnits.Size = New System.Drawing.Size(75, 16)
        Me.LBL_ColorMapUnits.TabIndex = 7
        Me.LBL_ColorMapUnits.Text = "Label1"
        Me.LBL_ColorMapUnits.Visible = False
        '
        'LBL_Operation
        '
        Me.LBL_Operation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Operation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Operation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Operation.Location = New System.Drawing.Point(18, 45)
        Me.LBL_Operation.Name = "LBL_Operation"
        Me.LBL_Operation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Operation.Size = New System.Drawing.Size(31, 23)
        Me.LBL_Operation.TabIndex = 5
        Me.LBL_Operation.Text = ">"
        Me.LBL_Operation.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'SHP_ColorForMap
        '
        Me.SHP_ColorForMap.BackColor = System.Drawing.Color.White
        Me.SHP_ColorForMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SHP_ColorForMap.Location = New System.Drawing.Point(63, 98)
        Me.SHP_ColorForMap.Name = "SHP_ColorForMap"
        Me.SHP_ColorForMap.Size = New System.Drawing.Size(200, 21)
        Me.SHP_ColorForMap.TabIndex = 1
        '
        'GRD_ColorMap
        '
        Me.GRD_ColorMap.Cols = 4
        Me.GRD_ColorMap.ColumnInfo = "4,1,0,0,0,95,Columns:"
        Me.GRD_ColorMap.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ColorMap.ExtendLastCol = True
        Me.GRD_ColorMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_ColorMap.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ColorMap.Location = New System.Drawing.Point(375, 62)
        Me.GRD_ColorMap.Name = "GRD_ColorMap"
        Me.GRD_ColorMap.NodeClosedPicture = Nothing
        Me.GRD_ColorMap.NodeOpenPicture = Nothing
        Me.GRD_ColorMap.OutlineCol = -1
        Me.GRD_ColorMap.Rows = 1
        Me.GRD_ColorMap.Size = New System.Drawing.Size(324, 343)
        Me.GRD_ColorMap.StyleInfo = resources.GetString("GRD_ColorMap.StyleInfo")
        Me.GRD_ColorMap.TabIndex = 10
        Me.GRD_ColorMap.TreeColor = System.Drawing.Color.DarkGray
        '
        'FRM_MapOptions
        '
        Me.FRM_MapOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MapOptions.Controls.Add(Me.CHK_MapOptions_DisplayInLegend)
        Me.FRM_MapOptions.Controls.Add(Me.CHK_MapOptions_ColorPipes)
        Me.FRM_MapOptions.Controls.Add(Me.CHK_MapOptions_ColorPipeLabels)
        Me.FRM_MapOptions.Controls.Add(Me.CHK_MapOptions_PrintBW)
        Me.FRM_MapOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MapOptions.Location = New System.Drawing.Point(12, 8)
        Me.FRM_MapOptions.Name = "FRM_MapOptions"
        Me.FRM_MapOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MapOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MapOptions.Size = New System.Drawing.Size(598, 41)
        Me.FRM_MapOptions.TabIndex = 0
        Me.FRM_MapOptions.TabStop = False
        Me.FRM_MapOptions.Text = "Color Options"
        '
        'CHK_MapOptions_DisplayInLegend
        '
        Me.CHK_MapOptions_DisplayInLegend.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_MapOptions_DisplayInLegend.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_MapOptions_DisplayInLegend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_MapOptions_DisplayInLegend.Location = New System.Drawing.Point(288, 15)
        Me.CHK_MapOptions_DisplayInLegend.Name = "CHK_MapOptions_DisplayInLegend"
        Me.CHK_MapOptions_DisplayInLegend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_MapOptions_DisplayInLegend.Size = New System.Drawing.Size(134, 18)
        Me.CHK_MapOptions_DisplayInLegend.TabIndex = 2
        Me.CHK_MapOptions_DisplayInLegend.Text = "&Display in Legend"
        Me.CHK_MapOptions_DisplayInLegend.UseVisualStyleBackColor = False
        '
        'CHK_MapOptions_ColorPipes
        '
        Me.CHK_MapOptions_ColorPipes.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_MapOptions_ColorPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_MapOptions_ColorPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_MapOptions_ColorPipes.Location = New System.Drawing.Point(15, 15)
        Me.CHK_MapOptions_ColorPipes.Name = "CHK_MapOptions_ColorPipes"
        Me.CHK_MapOptions_ColorPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_MapOptions_ColorPipes.Size = New System.Drawing.Size(115, 18)
        Me.CHK_MapOptions_ColorPipes.TabIndex = 0
        Me.CHK_MapOptions_ColorPipes.Text = "Color &Pipes"
        Me.CHK_MapOptions_ColorPipes.UseVisualStyleBackColor = False
        '
        'CHK_MapOptions_ColorPipeLabels
        '
        Me.CHK_MapOptions_ColorPipeLabels.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_MapOptions_ColorPipeLabels.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_MapOptions_ColorPipeLabels.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_MapOptions_ColorPipeLabels.Location = New System.Drawing.Point(148, 15)
        Me.CHK_MapOptions_ColorPipeLabels.Name = "CHK_MapOptions_ColorPipeLabels"
        Me.CHK_MapOptions_ColorPipeLabels.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_MapOptions_ColorPipeLabels.Size = New System.Drawing.Size(122, 18)
        Me.CHK_MapOptions_ColorPipeLabels.TabIndex = 1
        Me.CHK_MapOptions_ColorPipeLabels.Text = "Color Pip&e Labels"
        Me.CHK_MapOptions_ColorPipeLabels.UseVisualStyleBackColor = False
        '
        'CHK_MapOptions_PrintBW
        '
        Me.CHK_MapOptions_PrintBW.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_MapOptions_PrintBW.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_MapOptions_PrintBW.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_MapOptions_PrintBW.Location = New System.Drawing.Point(428, 15)
        Me.CHK_MapOptions_PrintBW.Name = "CHK_MapOptions_PrintBW"
        Me.CHK_MapOptions_PrintBW.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_MapOptions_PrintBW.Size = New System.Drawing.Size(134, 18)
        Me.CHK_MapOptions_PrintBW.TabIndex = 3
        Me.CHK_MapOptions_PrintBW.Text = "Print Blac&k && White"
        Me.CHK_MapOptions_PrintBW.UseVisualStyleBackColor = False
        '
        'BTN_RemoveColor_ClearAll
        '
        Me.BTN_RemoveColor_ClearAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveColor_ClearAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveColor_ClearAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveColor_ClearAll.Location = New System.Drawing.Point(485, 411)
        Me.BTN_RemoveColor_ClearAll.Name = "BTN_RemoveColor_ClearAll"
        Me.BTN_RemoveColor_ClearAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveColor_ClearAll.Size = New System.Drawing.Size(104, 21)
        Me.BTN_RemoveColor_ClearAll.TabIndex = 8
        Me.BTN_RemoveColor_ClearAll.Text = "Clear All"
        Me.BTN_RemoveColor_ClearAll.UseVisualStyleBackColor = False
        '
        'LBL_InOutDescription_ColorMap
        '
        Me.LBL_InOutDescription_ColorMap.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InOutDescription_ColorMap.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InOutDescription_ColorMap.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InOutDescription_ColorMap.Location = New System.Drawing.Point(3, 453)
        Me.LBL_InOutDescription_ColorMap.Name = "LBL_InOutDescription_ColorMap"
        Me.LBL_InOutDescription_ColorMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InOutDescription_ColorMap.Size = New System.Drawing.Size(568, 16)
        Me.LBL_InOutDescription_ColorMap.TabIndex = 6
        Me.LBL_InOutDescription_ColorMap.Text = "The features on this tab folder are specified for the output mode only."
        '
        'BTN_RemoveColor_RemoveSetting
        '
        Me.BTN_RemoveColor_RemoveSetting.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveColor_RemoveSetting.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveColor_RemoveSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveColor_RemoveSetting.Location = New System.Drawing.Point(375, 411)
        Me.BTN_RemoveColor_RemoveSetting.Name = "BTN_RemoveColor_RemoveSetting"
        Me.BTN_RemoveColor_RemoveSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveColor_RemoveSetting.Size = New System.Drawing.Size(104, 21)
        Me.BTN_RemoveColor_RemoveSetting.TabIndex = 7
        Me.BTN_RemoveColor_RemoveSetting.Text = "Remove Setting"
        Me.BTN_RemoveColor_RemoveSetting.UseVisualStyleBackColor = False
        '
        'TAB_ShowSelected
        '
        Me.TAB_ShowSelected.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ShowSelected.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ShowSelected.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_ShowSelected.Name = "TAB_ShowSelected"
        Me.TAB_ShowSelected.Size = New System.Drawing.Size(721, 475)
        Me.TAB_ShowSelected.TabVisible = True
        Me.TAB_ShowSelected.Text = "  Sho&w Selected Pipes/Junctions  "
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRA_ShowJcts)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRA_ShowPipes)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_InOutDescription_ShowSelected)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(716, 472)
        Me._FRM_TabFolder_2.TabIndex = 0
        '
        'FRA_ShowJcts
        '
        Me.FRA_ShowJcts.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowJcts.Controls.Add(Me.Panel1)
        Me.FRA_ShowJcts.Controls.Add(Me.lblSelectedJct)
        Me.FRA_ShowJcts.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowJcts.Location = New System.Drawing.Point(363, 8)
        Me.FRA_ShowJcts.Name = "FRA_ShowJcts"
        Me.FRA_ShowJcts.Padding = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.FRA_ShowJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowJcts.Size = New System.Drawing.Size(340, 429)
        Me.FRA_ShowJcts.TabIndex = 1
        Me.FRA_ShowJcts.TabStop = False
        Me.FRA_ShowJcts.Text = "Junction Display Options"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlGRDJct)
        Me.Panel1.Controls.Add(Me.chkJctIcon)
        Me.Panel1.Controls.Add(Me.chkJctData)
        Me.Panel1.Controls.Add(Me.chkJctName)
        Me.Panel1.Controls.Add(Me.BTN_WorkSpcJct)
        Me.Panel1.Controls.Add(Me.txtSearchJ)
        Me.Panel1.Controls.Add(Me.chkJctNum)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(1, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(338, 388)
        Me.Panel1.TabIndex = 0
        '
        'pnlGRDJct
        '
        Me.pnlGRDJct.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGRDJct.Controls.Add(Me.GRD_DisplayJunctions)
        Me.pnlGRDJct.Controls.Add(Me.Panel3)
        Me.pnlGRDJct.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlGRDJct.Location = New System.Drawing.Point(0, 92)
        Me.pnlGRDJct.Name = "pnlGRDJct"
        Me.pnlGRDJct.Size = New System.Drawing.Size(338, 296)
        Me.pnlGRDJct.TabIndex = 110
        '
        'GRD_DisplayJunctions
        '
        Me.GRD_DisplayJunctions.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_DisplayJunctions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GRD_DisplayJunctions.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_DisplayJunctions.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.GRD_DisplayJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DisplayJunctions.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_DisplayJunctions.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_DisplayJunctions.EditOptions = CType(68, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_DisplayJunctions.ExtendLastCol = True
        Me.GRD_DisplayJunctions.FixedCols = 0
        Me.GRD_DisplayJunctions.FixedRows = 0
        Me.GRD_DisplayJunctions.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DisplayJunctions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_DisplayJunctions.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DisplayJunctions.Location = New System.Drawing.Point(0, 0)
        Me.GRD_DisplayJunctions.Name = "GRD_DisplayJunctions"
        Me.GRD_DisplayJunctions.NodeClosedPicture = Nothing
        Me.GRD_DisplayJunctions.NodeOpenPicture = Nothing
        Me.GRD_DisplayJunctions.OutlineCol = -1
        Me.GRD_DisplayJunctions.Rows = 8
        Me.GRD_DisplayJunctions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GRD_DisplayJunctions.Size = New System.Drawing.Size(334, 266)
        Me.GRD_DisplayJunctions.StyleInfo = resources.GetString("GRD_DisplayJunctions.StyleInfo")
        Me.GRD_DisplayJunctions.TabIndex = 0
        Me.GRD_DisplayJunctions.TreeColor = System.Drawing.Color.DarkGray
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel5)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 266)
        Me.Panel3.MinimumSize = New System.Drawing.Size(270, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(334, 26)
        Me.Panel3.TabIndex = 101
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.PowderBlue
        Me.Panel5.Controls.Add(Me.OPT_DisplayJcts_Selected)
        Me.Panel5.Controls.Add(Me.OPT_DisplayJcts_All)
        Me.Panel5.Controls.Add(Me.btnSelectAllJcts)
        Me.Panel5.Controls.Add(Me.btnSelectInvertJcts)
        Me.Panel5.Controls.Add(Me.btnSelectSpcJcts)
        Me.Panel5.Controls.Add(Me.btnSelectNoneJcts)
        Me.Panel5.Controls.Add(Me.btnSelectWrkJcts)
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(310, 25)
        Me.Panel5.TabIndex = 0
        '
        'chkJctIcon
        '
        Me.chkJctIcon.BackColor = System.Drawing.Color.PaleGreen
        Me.chkJctIcon.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkJctIcon.ForeColor = System.Drawing.Color.DimGray
        Me.chkJctIcon.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkJctIcon.Location = New System.Drawing.Point(288, 42)
        Me.chkJctIcon.Name = "chkJctIcon"
        Me.chkJctIcon.Padding = New System.Windows.Forms.Padding(1, 0, 0, 2)
        Me.chkJctIcon.Size = New System.Drawing.Size(59, 50)
        Me.chkJctIcon.TabIndex = 6
        Me.chkJctIcon.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkJctIcon.UseVisualStyleBackColor = False
        '
        'chkJctData
        '
        Me.chkJctData.BackColor = System.Drawing.Color.PeachPuff
        Me.chkJctData.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkJctData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctData.Location = New System.Drawing.Point(271, 28)
        Me.chkJctData.Name = "chkJctData"
        Me.chkJctData.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.chkJctData.Size = New System.Drawing.Size(73, 64)
        Me.chkJctData.TabIndex = 5
        Me.chkJctData.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctData.UseVisualStyleBackColor = False
        '
        'chkJctName
        '
        Me.chkJctName.BackColor = System.Drawing.Color.LemonChiffon
        Me.chkJctName.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkJctName.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctName.Location = New System.Drawing.Point(253, 14)
        Me.chkJctName.Name = "chkJctName"
        Me.chkJctName.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.chkJctName.Size = New System.Drawing.Size(102, 78)
        Me.chkJctName.TabIndex = 4
        Me.chkJctName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctName.UseVisualStyleBackColor = False
        '
        'BTN_WorkSpcJct
        '
        Me.BTN_WorkSpcJct.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_WorkSpcJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_WorkSpcJct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_WorkSpcJct.Location = New System.Drawing.Point(21, 11)
        Me.BTN_WorkSpcJct.Name = "BTN_WorkSpcJct"
        Me.BTN_WorkSpcJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_WorkSpcJct.Size = New System.Drawing.Size(175, 24)
        Me.BTN_WorkSpcJct.TabIndex = 0
        Me.BTN_WorkSpcJct.Text = "Reset to Workspace Defaults"
        Me.BTN_WorkSpcJct.UseVisualStyleBackColor = False
        '
        'txtSearchJ
        '
        Me.txtSearchJ.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearchJ.ForeColor = System.Drawing.Color.DimGray
        Me.txtSearchJ.Location = New System.Drawing.Point(21, 72)
        Me.txtSearchJ.Name = "txtSearchJ"
        Me.txtSearchJ.Size = New System.Drawing.Size(197, 20)
        Me.txtSearchJ.TabIndex = 2
        '
        'chkJctNum
        '
        Me.chkJctNum.BackColor = System.Drawing.Color.MistyRose
        Me.chkJctNum.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkJctNum.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctNum.Location = New System.Drawing.Point(235, 0)
        Me.chkJctNum.Name = "chkJctNum"
        Me.chkJctNum.Padding = New System.Windows.Forms.Padding(2, 0, 2, 2)
        Me.chkJctNum.Size = New System.Drawing.Size(111, 92)
        Me.chkJctNum.TabIndex = 3
        Me.chkJctNum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.chkJctNum.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 47)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label1.Size = New System.Drawing.Size(285, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Junctions"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'lblSelectedJct
        '
        Me.lblSelectedJct.AutoSize = True
        Me.lblSelectedJct.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSelectedJct.Location = New System.Drawing.Point(1, 414)
        Me.lblSelectedJct.Name = "lblSelectedJct"
        Me.lblSelectedJct.Size = New System.Drawing.Size(85, 13)
        Me.lblSelectedJct.TabIndex = 1
        Me.lblSelectedJct.Text = "Selected 3 of 30"
        '
        'FRA_ShowPipes
        '
        Me.FRA_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowPipes.Controls.Add(Me.Panel2)
        Me.FRA_ShowPipes.Controls.Add(Me.lblSelectedPipes)
        Me.FRA_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowPipes.Location = New System.Drawing.Point(12, 8)
        Me.FRA_ShowPipes.Name = "FRA_ShowPipes"
        Me.FRA_ShowPipes.Padding = New System.Windows.Forms.Padding(1, 1, 1, 2)
        Me.FRA_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowPipes.Size = New System.Drawing.Size(340, 429)
        Me.FRA_ShowPipes.TabIndex = 0
        Me.FRA_ShowPipes.TabStop = False
        Me.FRA_ShowPipes.Text = "Pipe Display Options"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlGRDPipe)
        Me.Panel2.Controls.Add(Me.txtSearchP)
        Me.Panel2.Controls.Add(Me.BTN_WorkSpcPipe)
        Me.Panel2.Controls.Add(Me.chkPipeLine)
        Me.Panel2.Controls.Add(Me.chkPipeData)
        Me.Panel2.Controls.Add(Me.chkPipeName)
        Me.Panel2.Controls.Add(Me.ChkPipeNum)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(1, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(338, 388)
        Me.Panel2.TabIndex = 0
        '
        'pnlGRDPipe
        '
        Me.pnlGRDPipe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlGRDPipe.Controls.Add(Me.GRD_DisplayPipes)
        Me.pnlGRDPipe.Controls.Add(Me.Panel4)
        Me.pnlGRDPipe.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlGRDPipe.Location = New System.Drawing.Point(0, 92)
        Me.pnlGRDPipe.Name = "pnlGRDPipe"
        Me.pnlGRDPipe.Size = New System.Drawing.Size(338, 296)
        Me.pnlGRDPipe.TabIndex = 109
        '
        'GRD_DisplayPipes
        '
        Me.GRD_DisplayPipes.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_DisplayPipes.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.GRD_DisplayPipes.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_DisplayPipes.ColumnInfo = "10,0,0,0,0,95,Columns:"
        Me.GRD_DisplayPipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DisplayPipes.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_DisplayPipes.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_DisplayPipes.EditOptions = CType(68, C1.Win.C1FlexGrid.EditFlags)
        Me.GRD_DisplayPipes.ExtendLastCol = True
        Me.GRD_DisplayPipes.FixedCols = 0
        Me.GRD_DisplayPipes.FixedRows = 0
        Me.GRD_DisplayPipes.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DisplayPipes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_DisplayPipes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DisplayPipes.Location = New System.Drawing.Point(0, 0)
        Me.GRD_DisplayPipes.Name = "GRD_DisplayPipes"
        Me.GRD_DisplayPipes.NodeClosedPicture = Nothing
        Me.GRD_DisplayPipes.NodeOpenPicture = Nothing
        Me.GRD_DisplayPipes.OutlineCol = -1
        Me.GRD_DisplayPipes.Rows = 8
        Me.GRD_DisplayPipes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GRD_DisplayPipes.Size = New System.Drawing.Size(334, 266)
        Me.GRD_DisplayPipes.StyleInfo = resources.GetString("GRD_DisplayPipes.StyleInfo")
        Me.GRD_DisplayPipes.TabIndex = 0
        Me.GRD_DisplayPipes.TreeColor = System.Drawing.Color.DarkGray
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 266)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(334, 26)
        Me.Panel4.TabIndex = 102
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.PowderBlue
        Me.Panel6.Controls.Add(Me.OPT_DisplayPipes_Selected)
        Me.Panel6.Controls.Add(Me.OPT_DisplayPipes_All)
        Me.Panel6.Controls.Add(Me.btnSelectAllPipes)
        Me.Panel6.Controls.Add(Me.btnSelectNonePipes)
        Me.Panel6.Controls.Add(Me.btnSelectInvertPipes)
        Me.Panel6.Controls.Add(Me.btnSelectWrkPipes)
        Me.Panel6.Controls.Add(Me.btnSelectSpcPipes)
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(311, 25)
        Me.Panel6.TabIndex = 0
        '
        'txtSearchP
        '
        Me.txtSearchP.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.txtSearchP.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtSearchP.ForeColor = System.Drawing.Color.DimGray
        Me.txtSearchP.Location = New System.Drawing.Point(18, 72)
        Me.txtSearchP.Name = "txtSearchP"
        Me.txtSearchP.Size = New System.Drawing.Size(185, 21)
        Me.txtSearchP.TabIndex = 1
        Me.txtSearchP.Text = "<Search>"
        '
        'BTN_WorkSpcPipe
        '
        Me.BTN_WorkSpcPipe.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_WorkSpcPipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_WorkSpcPipe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_WorkSpcPipe.Location = New System.Drawing.Point(18, 14)
        Me.BTN_WorkSpcPipe.Name = "BTN_WorkSpcPipe"
        Me.BTN_WorkSpcPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_WorkSpcPipe.Size = New System.Drawing.Size(165, 21)
        Me.BTN_WorkSpcPipe.TabIndex = 0
        Me.BTN_WorkSpcPipe.Text = "Reset to Workspace Defaults"
        Me.BTN_WorkSpcPipe.UseVisualStyleBackColor = False
        '
        'chkPipeLine
        '
        Me.chkPipeLine.BackColor = System.Drawing.Color.PaleGreen
        Me.chkPipeLine.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkPipeLine.ForeColor = System.Drawing.Color.DimGray
        Me.chkPipeLine.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPipeLine.Location = New System.Drawing.Point(271, 42)
        Me.chkPipeLine.Name = "chkPipeLine"
        Me.chkPipeLine.Padding = New System.Windows.Forms.Padding(1, 0, 2, 2)
        Me.chkPipeLine.Size = New System.Drawing.Size(65, 50)
        Me.chkPipeLine.TabIndex = 5
        Me.chkPipeLine.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkPipeLine.UseVisualStyleBackColor = False
        '
        'chkPipeData
        '
        Me.chkPipeData.BackColor = System.Drawing.Color.PeachPuff
        Me.chkPipeData.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkPipeData.Location = New System.Drawing.Point(251, 28)
        Me.chkPipeData.Name = "chkPipeData"
        Me.chkPipeData.Padding = New System.Windows.Forms.Padding(2)
        Me.chkPipeData.Size = New System.Drawing.Size(114, 64)
        Me.chkPipeData.TabIndex = 4
        Me.chkPipeData.Text = " "
        Me.chkPipeData.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPipeData.UseVisualStyleBackColor = False
        '
        'chkPipeName
        '
        Me.chkPipeName.BackColor = System.Drawing.Color.LemonChiffon
        Me.chkPipeName.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkPipeName.Location = New System.Drawing.Point(233, 14)
        Me.chkPipeName.Name = "chkPipeName"
        Me.chkPipeName.Padding = New System.Windows.Forms.Padding(2)
        Me.chkPipeName.Size = New System.Drawing.Size(167, 78)
        Me.chkPipeName.TabIndex = 3
        Me.chkPipeName.Text = " "
        Me.chkPipeName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPipeName.UseVisualStyleBackColor = False
        '
        'ChkPipeNum
        '
        Me.ChkPipeNum.BackColor = System.Drawing.Color.MistyRose
        Me.ChkPipeNum.CheckAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ChkPipeNum.Location = New System.Drawing.Point(217, 0)
        Me.ChkPipeNum.Name = "ChkPipeNum"
        Me.ChkPipeNum.Padding = New System.Windows.Forms.Padding(2)
        Me.ChkPipeNum.Size = New System.Drawing.Size(166, 92)
        Me.ChkPipeNum.TabIndex = 2
        Me.ChkPipeNum.Text = " "
        Me.ChkPipeNum.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ChkPipeNum.UseVisualStyleBackColor = False
        '
        'lblSelectedPipes
        '
        Me.lblSelectedPipes.AutoSize = True
        Me.lblSelectedPipes.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblSelectedPipes.Location = New System.Drawing.Point(1, 414)
        Me.lblSelectedPipes.Name = "lblSelectedPipes"
        Me.lblSelectedPipes.Size = New System.Drawing.Size(85, 13)
        Me.lblSelectedPipes.TabIndex = 1
        Me.lblSelectedPipes.Text = "Selected 3 of 30"
        '
        'LBL_InOutDescription_ShowSelected
        '
        Me.LBL_InOutDescription_ShowSelected.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InOutDescription_ShowSelected.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InOutDescription_ShowSelected.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InOutDescription_ShowSelected.Location = New System.Drawing.Point(3, 453)
        Me.LBL_InOutDescription_ShowSelected.Name = "LBL_InOutDescription_ShowSelected"
        Me.LBL_InOutDescription_ShowSelected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InOutDescription_ShowSelected.Size = New System.Drawing.Size(568, 16)
        Me.LBL_InOutDescription_ShowSelected.TabIndex = 1
        Me.LBL_InOutDescription_ShowSelected.Text = "The features on this tab are common to both input and output modes."
        '
        'TAB_GeneralDisplay
        '
        Me.TAB_GeneralDisplay.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_GeneralDisplay.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_GeneralDisplay.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_GeneralDisplay.Name = "TAB_GeneralDisplay"
        Me.TAB_GeneralDisplay.Size = New System.Drawing.Size(721, 475)
        Me.TAB_GeneralDisplay.TabVisible = True
        Me.TAB_GeneralDisplay.Text = "  &General Display  "
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_BackColor)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_TextOptions)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Font)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_NumberFormat)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_InOutDescription_GeneralDisplay)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(716, 475)
        Me._FRM_TabFolder_1.TabIndex = 0
        '
        'FRM_BackColor
        '
        Me.FRM_BackColor.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_BackColor.Controls.Add(Me.BTN_ResetBackColor)
        Me.FRM_BackColor.Controls.Add(Me.BTN_BackColor)
        Me.FRM_BackColor.Controls.Add(Me.LBL_BackColor)
        Me.FRM_BackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_BackColor.Location = New System.Drawing.Point(269, 185)
        Me.FRM_BackColor.Name = "FRM_BackColor"
        Me.FRM_BackColor.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_BackColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_BackColor.Size = New System.Drawing.Size(349, 75)
        Me.FRM_BackColor.TabIndex = 46
        Me.FRM_BackColor.TabStop = False
        Me.FRM_BackColor.Text = "Background Color"
        '
        'BTN_ResetBackColor
        '
        Me.BTN_ResetBackColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ResetBackColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ResetBackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ResetBackColor.Location = New System.Drawing.Point(269, 45)
        Me.BTN_ResetBackColor.Name = "BTN_ResetBackColor"
        Me.BTN_ResetBackColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ResetBackColor.Size = New System.Drawing.Size(69, 21)
        Me.BTN_ResetBackColor.TabIndex = 10
        Me.BTN_ResetBackColor.Text = "Reset"
        Me.BTN_ResetBackColor.UseVisualStyleBackColor = False
        '
        'BTN_BackColor
        '
        Me.BTN_BackColor.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_BackColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_BackColor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_BackColor.Location = New System.Drawing.Point(269, 21)
        Me.BTN_BackColor.Name = "BTN_BackColor"
        Me.BTN_BackColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_BackColor.Size = New System.Drawing.Size(69, 21)
        Me.BTN_BackColor.TabIndex = 9
        Me.BTN_BackColor.Text = "Change..."
        Me.BTN_BackColor.UseVisualStyleBackColor = False
        '
        'LBL_BackColor
        '
        Me.LBL_BackColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_BackColor.Location = New System.Drawing.Point(60, 23)
        Me.LBL_BackColor.Name = "LBL_BackColor"
        Me.LBL_BackColor.Size = New System.Drawing.Size(199, 41)
        Me.LBL_BackColor.TabIndex = 0
        Me.LBL_BackColor.Text = "Same As Workspace"
        Me.LBL_BackColor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FRM_TextOptions
        '
        Me.FRM_TextOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TextOptions.Controls.Add(Me.LST_TextOptions)
        Me.FRM_TextOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TextOptions.Location = New System.Drawing.Point(12, 18)
        Me.FRM_TextOptions.Name = "FRM_TextOptions"
        Me.FRM_TextOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TextOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TextOptions.Size = New System.Drawing.Size(237, 161)
        Me.FRM_TextOptions.TabIndex = 0
        Me.FRM_TextOptions.TabStop = False
        Me.FRM_TextOptions.Text = "Te&xt and Graphics Options"
        '
        'LST_TextOptions
        '
        Me.LST_TextOptions.BackColor = System.Drawing.SystemColors.Window
        Me.LST_TextOptions.CheckOnClick = True
        Me.LST_TextOptions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_TextOptions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_TextOptions.Location = New System.Drawing.Point(19, 19)
        Me.LST_TextOptions.Name = "LST_TextOptions"
        Me.LST_TextOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_TextOptions.SelectedIndexLast = 0
        Me.LST_TextOptions.Size = New System.Drawing.Size(200, 109)
        Me.LST_TextOptions.TabIndex = 0
        '
        'FRM_Font
        '
        Me.FRM_Font.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Font.Controls.Add(Me.BTN_Fonts_Data)
        Me.FRM_Font.Controls.Add(Me.BTN_Fonts_Title)
        Me.FRM_Font.Controls.Add(Me.BTN_Fonts_Legend)
        Me.FRM_Font.Controls.Add(Me.LBL_Font_Data)
        Me.FRM_Font.Controls.Add(Me.LBL_Font_Title)
        Me.FRM_Font.Controls.Add(Me.LBL_Font_Legend)
        Me.FRM_Font.Controls.Add(Me.LBL_LegendFontCaption)
        Me.FRM_Font.Controls.Add(Me.LBL_TitleFontCaption)
        Me.FRM_Font.Controls.Add(Me.LBL_TextFontCaption)
        Me.FRM_Font.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Font.Location = New System.Drawing.Point(269, 18)
        Me.FRM_Font.Name = "FRM_Font"
        Me.FRM_Font.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Font.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Font.Size = New System.Drawing.Size(349, 161)
        Me.FRM_Font.TabIndex = 2
        Me.FRM_Font.TabStop = False
        Me.FRM_Font.Text = "Fonts"
        '
        'BTN_Fonts_Data
        '
        Me.BTN_Fonts_Data.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Fonts_Data.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Fonts_Data.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Fonts_Data.Location = New System.Drawing.Point(269, 24)
        Me.BTN_Fonts_Data.Name = "BTN_Fonts_Data"
        Me.BTN_Fonts_Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Fonts_Data.Size = New System.Drawing.Size(69, 21)
        Me.BTN_Fonts_Data.TabIndex = 2
        Me.BTN_Fonts_Data.Text = "Change..."
        Me.BTN_Fonts_Data.UseVisualStyleBackColor = False
        '
        'BTN_Fonts_Title
        '
        Me.BTN_Fonts_Title.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Fonts_Title.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Fonts_Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Fonts_Title.Location = New System.Drawing.Point(269, 74)
        Me.BTN_Fonts_Title.Name = "BTN_Fonts_Title"
        Me.BTN_Fonts_Title.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Fonts_Title.Size = New System.Drawing.Size(69, 21)
        Me.BTN_Fonts_Title.TabIndex = 5
        Me.BTN_Fonts_Title.Text = "Change..."
        Me.BTN_Fonts_Title.UseVisualStyleBackColor = False
        '
        'BTN_Fonts_Legend
        '
        Me.BTN_Fonts_Legend.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Fonts_Legend.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Fonts_Legend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Fonts_Legend.Location = New System.Drawing.Point(269, 124)
        Me.BTN_Fonts_Legend.Name = "BTN_Fonts_Legend"
        Me.BTN_Fonts_Legend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Fonts_Legend.Size = New System.Drawing.Size(69, 21)
        Me.BTN_Fonts_Legend.TabIndex = 8
        Me.BTN_Fonts_Legend.Text = "Change..."
        Me.BTN_Fonts_Legend.UseVisualStyleBackColor = False
        '
        'LBL_Font_Data
        '
        Me.LBL_Font_Data.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Font_Data.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Font_Data.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Font_Data.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Font_Data.Location = New System.Drawing.Point(60, 20)
        Me.LBL_Font_Data.Name = "LBL_Font_Data"
        Me.LBL_Font_Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Font_Data.Size = New System.Drawing.Size(199, 29)
        Me.LBL_Font_Data.TabIndex = 1
        Me.LBL_Font_Data.Text = "Arial 10 Pt"
        '
        'LBL_Font_Title
        '
        Me.LBL_Font_Title.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Font_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Font_Title.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Font_Title.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Font_Title.Location = New System.Drawing.Point(60, 71)
        Me.LBL_Font_Title.Name = "LBL_Font_Title"
        Me.LBL_Font_Title.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Font_Title.Size = New System.Drawing.Size(199, 29)
        Me.LBL_Font_Title.TabIndex = 4
        Me.LBL_Font_Title.Text = "Arial 10 Pt"
        '
        'LBL_Font_Legend
        '
        Me.LBL_Font_Legend.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Font_Legend.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Font_Legend.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Font_Legend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Font_Legend.Location = New System.Drawing.Point(60, 121)
        Me.LBL_Font_Legend.Name = "LBL_Font_Legend"
        Me.LBL_Font_Legend.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Font_Legend.Size = New System.Drawing.Size(199, 29)
        Me.LBL_Font_Legend.TabIndex = 7
        Me.LBL_Font_Legend.Text = "Arial 10 Pt"
        '
        'LBL_LegendFontCaption
        '
        Me.LBL_LegendFontCaption.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LegendFontCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LegendFontCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LegendFontCaption.Location = New System.Drawing.Point(9, 126)
        Me.LBL_LegendFontCaption.Name = "LBL_LegendFontCaption"
        Me.LBL_LegendFontCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LegendFontCaption.Size = New System.Drawing.Size(48, 17)
        Me.LBL_LegendFontCaption.TabIndex = 6
        Me.LBL_LegendFontCaption.Text = "Lege&nd:"
        '
        'LBL_TitleFontCaption
        '
        Me.LBL_TitleFontCaption.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TitleFontCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TitleFontCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TitleFontCaption.Location = New System.Drawing.Point(18, 80)
        Me.LBL_TitleFontCaption.Name = "LBL_TitleFontCaption"
        Me.LBL_TitleFontCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TitleFontCaption.Size = New System.Drawing.Size(39, 13)
        Me.LBL_TitleFontCaption.TabIndex = 3
        Me.LBL_TitleFontCaption.Text = "Titl&e:"
        '
        'LBL_TextFontCaption
        '
        Me.LBL_TextFontCaption.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TextFontCaption.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TextFontCaption.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TextFontCaption.Location = New System.Drawing.Point(18, 24)
        Me.LBL_TextFontCaption.Name = "LBL_TextFontCaption"
        Me.LBL_TextFontCaption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TextFontCaption.Size = New System.Drawing.Size(39, 27)
        Me.LBL_TextFontCaption.TabIndex = 0
        Me.LBL_TextFontCaption.Text = "&Data/ Text:"
        '
        'FRM_NumberFormat
        '
        Me.FRM_NumberFormat.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_NumberFormat.Controls.Add(Me.CMB_Digits)
        Me.FRM_NumberFormat.Controls.Add(Me.LBL_Digits)
        Me.FRM_NumberFormat.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_NumberFormat.Location = New System.Drawing.Point(12, 184)
        Me.FRM_NumberFormat.Name = "FRM_NumberFormat"
        Me.FRM_NumberFormat.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_NumberFormat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_NumberFormat.Size = New System.Drawing.Size(237, 76)
        Me.FRM_NumberFormat.TabIndex = 1
        Me.FRM_NumberFormat.TabStop = False
        Me.FRM_NumberFormat.Text = "Numerical Formats"
        '
        'CMB_Digits
        '
        Me.CMB_Digits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Digits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Digits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Digits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Digits.Location = New System.Drawing.Point(16, 44)
        Me.CMB_Digits.Name = "CMB_Digits"
        Me.CMB_Digits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Digits.Size = New System.Drawing.Size(59, 21)
        Me.CMB_Digits.TabIndex = 1
        '
        'LBL_Digits
        '
        Me.LBL_Digits.AutoSize = True
        Me.LBL_Digits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Digits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Digits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Digits.Location = New System.Drawing.Point(16, 24)
        Me.LBL_Digits.Name = "LBL_Digits"
        Me.LBL_Digits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Digits.Size = New System.Drawing.Size(133, 13)
        Me.LBL_Digits.TabIndex = 0
        Me.LBL_Digits.Text = "&Minimum Number of Digits:"
        '
        'LBL_InOutDescription_GeneralDisplay
        '
        Me.LBL_InOutDescription_GeneralDisplay.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InOutDescription_GeneralDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InOutDescription_GeneralDisplay.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InOutDescription_GeneralDisplay.Location = New System.Drawing.Point(3, 453)
        Me.LBL_InOutDescription_GeneralDisplay.Name = "LBL_InOutDescription_GeneralDisplay"
        Me.LBL_InOutDescription_GeneralDisplay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InOutDescription_GeneralDisplay.Size = New System.Drawing.Size(568, 16)
        Me.LBL_InOutDescription_GeneralDisplay.TabIndex = 45
        Me.LBL_InOutDescription_GeneralDisplay.Text = "The features on this tab are common to both input and output modes."
        '
        'TAB_DisplayParameters
        '
        Me.TAB_DisplayParameters.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_DisplayParameters.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_DisplayParameters.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_DisplayParameters.Name = "TAB_DisplayParameters"
        Me.TAB_DisplayParameters.Size = New System.Drawing.Size(721, 475)
        Me.TAB_DisplayParameters.TabVisible = True
        Me.TAB_DisplayParameters.Text = "  Displa&y Parameters  "
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_InOutDescription_DisplayParameters)
        Me._FRM_TabFolder_0.Controls.Add(Me.LVW_OutParamDescription)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_JctResults)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_PipeResults)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(717, 472)
        Me._FRM_TabFolder_0.TabIndex = 0
        '
        'LBL_InOutDescription_DisplayParameters
        '
        Me.LBL_InOutDescription_DisplayParameters.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InOutDescription_DisplayParameters.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InOutDescription_DisplayParameters.ForeColor = System.Drawing.Color.Blue
        Me.LBL_InOutDescription_DisplayParameters.Location = New System.Drawing.Point(9, 454)
        Me.LBL_InOutDescription_DisplayParameters.Name = "LBL_InOutDescription_DisplayParameters"
        Me.LBL_InOutDescription_DisplayParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InOutDescription_DisplayParameters.Size = New System.Drawing.Size(568, 16)
        Me.LBL_InOutDescription_DisplayParameters.TabIndex = 149
        Me.LBL_InOutDescription_DisplayParameters.Text = "The features on this tab folder are specified for the output mode only."
        '
        'LVW_OutParamDescription
        '
        Me.LVW_OutParamDescription.BackColor = System.Drawing.SystemColors.Control
        Me.LVW_OutParamDescription.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LVW_OutParamDescription.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.LVW_OutParamDescription.HideSelection = False
        Me.LVW_OutParamDescription.Location = New System.Drawing.Point(12, 392)
        Me.LVW_OutParamDescription.MultiSelect = False
        Me.LVW_OutParamDescription.Name = "LVW_OutParamDescription"
        Me.LVW_OutParamDescription.ShowItemToolTips = True
        Me.LVW_OutParamDescription.Size = New System.Drawing.Size(688, 57)
        Me.LVW_OutParamDescription.TabIndex = 3
        Me.LVW_OutParamDescription.UseCompatibleStateImageBehavior = False
        Me.LVW_OutParamDescription.View = System.Windows.Forms.View.Details
        '
        'FRM_JctResults
        '
        Me.FRM_JctResults.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_JctResults.Controls.Add(Me.FRM_ShowJctResults)
        Me.FRM_JctResults.Controls.Add(Me.GRD_JctResults)
        Me.FRM_JctResults.Controls.Add(Me.BTN_SelectJctParameters_None)
        Me.FRM_JctResults.Controls.Add(Me.BTN_SelectJctParameters_All)
        Me.FRM_JctResults.Controls.Add(Me.BTN_SelectJctParameters_Invert)
        Me.FRM_JctResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_JctResults.Location = New System.Drawing.Point(358, 3)
        Me.FRM_JctResults.Name = "FRM_JctResults"
        Me.FRM_JctResults.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_JctResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_JctResults.Size = New System.Drawing.Size(341, 383)
        Me.FRM_JctResults.TabIndex = 2
        Me.FRM_JctResults.TabStop = False
        '
        'FRM_ShowJctResults
        '
        Me.FRM_ShowJctResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FRM_ShowJctResults.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowJctResults.Controls.Add(Me.OPT_CollapseJctResults)
        Me.FRM_ShowJctResults.Controls.Add(Me.OPT_ShowAllJctResults)
        Me.FRM_ShowJctResults.Controls.Add(Me.OPT_ShowSelectedJctResults)
        Me.FRM_ShowJctResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ShowJctResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowJctResults.Location = New System.Drawing.Point(244, 347)
        Me.FRM_ShowJctResults.Name = "FRM_ShowJctResults"
        Me.FRM_ShowJctResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowJctResults.Size = New System.Drawing.Size(84, 33)
        Me.FRM_ShowJctResults.TabIndex = 151
        '
        'GRD_JctResults
        '
        Me.GRD_JctResults.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_JctResults.ExtendLastCol = True
        Me.GRD_JctResults.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_JctResults.GridCollapsed = True
        Me.GRD_JctResults.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_JctResults.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_JctResults.Location = New System.Drawing.Point(10, 19)
        Me.GRD_JctResults.MouseDownCol = 0
        Me.GRD_JctResults.MouseDownRow = 0
        Me.GRD_JctResults.Name = "GRD_JctResults"
        Me.GRD_JctResults.NodeClosedPicture = Nothing
        Me.GRD_JctResults.NodeOpenPicture = Nothing
        Me.GRD_JctResults.OutlineCol = -1
        Me.GRD_JctResults.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_JctResults.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_JctResults.Size = New System.Drawing.Size(321, 328)
        Me.GRD_JctResults.StyleInfo = resources.GetString("GRD_JctResults.StyleInfo")
        Me.GRD_JctResults.TabIndex = 150
        Me.GRD_JctResults.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_SelectJctParameters_None
        '
        Me.BTN_SelectJctParameters_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectJctParameters_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_None.Location = New System.Drawing.Point(58, 353)
        Me.BTN_SelectJctParameters_None.Name = "BTN_SelectJctParameters_None"
        Me.BTN_SelectJctParameters_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_None.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectJctParameters_None.TabIndex = 2
        Me.BTN_SelectJctParameters_None.Text = "Non&e"
        Me.BTN_SelectJctParameters_None.UseVisualStyleBackColor = False
        '
        'BTN_SelectJctParameters_All
        '
        Me.BTN_SelectJctParameters_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectJctParameters_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_All.Location = New System.Drawing.Point(16, 353)
        Me.BTN_SelectJctParameters_All.Name = "BTN_SelectJctParameters_All"
        Me.BTN_SelectJctParameters_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_All.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectJctParameters_All.TabIndex = 1
        Me.BTN_SelectJctParameters_All.Text = "All"
        Me.BTN_SelectJctParameters_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectJctParameters_Invert
        '
        Me.BTN_SelectJctParameters_Invert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectJctParameters_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectJctParameters_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectJctParameters_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectJctParameters_Invert.Location = New System.Drawing.Point(100, 353)
        Me.BTN_SelectJctParameters_Invert.Name = "BTN_SelectJctParameters_Invert"
        Me.BTN_SelectJctParameters_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectJctParameters_Invert.Size = New System.Drawing.Size(44, 21)
        Me.BTN_SelectJctParameters_Invert.TabIndex = 3
        Me.BTN_SelectJctParameters_Invert.Text = "Invert"
        Me.BTN_SelectJctParameters_Invert.UseVisualStyleBackColor = False
        '
        'FRM_PipeResults
        '
        Me.FRM_PipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PipeResults.Controls.Add(Me.FRM_ShowPipeResults)
        Me.FRM_PipeResults.Controls.Add(Me.BTN_SelectPipeParameters_None)
        Me.FRM_PipeResults.Controls.Add(Me.GRD_PipeResults)
        Me.FRM_PipeResults.Controls.Add(Me.BTN_SelectPipeParameters_All)
        Me.FRM_PipeResults.Controls.Add(Me.BTN_SelectPipeParameters_Invert)
        Me.FRM_PipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PipeResults.Location = New System.Drawing.Point(13, 3)
        Me.FRM_PipeResults.Name = "FRM_PipeResults"
        Me.FRM_PipeResults.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_PipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PipeResults.Size = New System.Drawing.Size(340, 383)
        Me.FRM_PipeResults.TabIndex = 1
        Me.FRM_PipeResults.TabStop = False
        '
        'FRM_ShowPipeResults
        '
        Me.FRM_ShowPipeResults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FRM_ShowPipeResults.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ShowPipeResults.Controls.Add(Me.OPT_CollapsePipeResults)
        Me.FRM_ShowPipeResults.Controls.Add(Me.OPT_ShowAllPipeResults)
        Me.FRM_ShowPipeResults.Controls.Add(Me.OPT_ShowSelectedPipeResults)
        Me.FRM_ShowPipeResults.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_ShowPipeResults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ShowPipeResults.Location = New System.Drawing.Point(246, 347)
        Me.FRM_ShowPipeResults.Name = "FRM_ShowPipeResults"
        Me.FRM_ShowPipeResults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ShowPipeResults.Size = New System.Drawing.Size(84, 33)
        Me.FRM_ShowPipeResults.TabIndex = 150
        '
        'BTN_SelectPipeParameters_None
        '
        Me.BTN_SelectPipeParameters_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipeParameters_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_None.Location = New System.Drawing.Point(55, 353)
        Me.BTN_SelectPipeParameters_None.Name = "BTN_SelectPipeParameters_None"
        Me.BTN_SelectPipeParameters_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_None.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectPipeParameters_None.TabIndex = 2
        Me.BTN_SelectPipeParameters_None.Text = "&None"
        Me.BTN_SelectPipeParameters_None.UseVisualStyleBackColor = False
        '
        'GRD_PipeResults
        '
        Me.GRD_PipeResults.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_PipeResults.ExtendLastCol = True
        Me.GRD_PipeResults.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_PipeResults.GridCollapsed = True
        Me.GRD_PipeResults.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PipeResults.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_PipeResults.Location = New System.Drawing.Point(10, 19)
        Me.GRD_PipeResults.MouseDownCol = 0
        Me.GRD_PipeResults.MouseDownRow = 0
        Me.GRD_PipeResults.Name = "GRD_PipeResults"
        Me.GRD_PipeResults.NodeClosedPicture = Nothing
        Me.GRD_PipeResults.NodeOpenPicture = Nothing
        Me.GRD_PipeResults.OutlineCol = -1
        Me.GRD_PipeResults.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_PipeResults.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_PipeResults.Size = New System.Drawing.Size(321, 328)
        Me.GRD_PipeResults.StyleInfo = resources.GetString("GRD_PipeResults.StyleInfo")
        Me.GRD_PipeResults.TabIndex = 149
        Me.GRD_PipeResults.TreeColor = System.Drawing.Color.DarkGray
        '
        'BTN_SelectPipeParameters_All
        '
        Me.BTN_SelectPipeParameters_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipeParameters_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_All.Location = New System.Drawing.Point(13, 353)
        Me.BTN_SelectPipeParameters_All.Name = "BTN_SelectPipeParameters_All"
        Me.BTN_SelectPipeParameters_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_All.Size = New System.Drawing.Size(42, 21)
        Me.BTN_SelectPipeParameters_All.TabIndex = 1
        Me.BTN_SelectPipeParameters_All.Text = "&All"
        Me.BTN_SelectPipeParameters_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipeParameters_Invert
        '
        Me.BTN_SelectPipeParameters_Invert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipeParameters_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipeParameters_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipeParameters_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipeParameters_Invert.Location = New System.Drawing.Point(97, 353)
        Me.BTN_SelectPipeParameters_Invert.Name = "BTN_SelectPipeParameters_Invert"
        Me.BTN_SelectPipeParameters_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipeParameters_Invert.Size = New System.Drawing.Size(44, 21)
        Me.BTN_SelectPipeParameters_Invert.TabIndex = 3
        Me.BTN_SelectPipeParameters_Invert.Text = "Invert"
        Me.BTN_SelectPipeParameters_Invert.UseVisualStyleBackColor = False
        '
        'FRM_Animate
        '
        Me.FRM_Animate.Location = New System.Drawing.Point(821, 99)
        Me.FRM_Animate.Name = "FRM_Animate"
        Me.FRM_Animate.Size = New System.Drawing.Size(330, 308)
        Me.FRM_Animate.TabIndex = 4
        Me.FRM_Animate.TabStop = False
        Me.FRM_Animate.Text = "Animation Settings"
        '
        'TAB_Output
        '
        Me.TAB_Output.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Output.Controls.Add(Me.TAB_DisplayParameters)
        Me.TAB_Output.Controls.Add(Me.TAB_GeneralDisplay)
        Me.TAB_Output.Controls.Add(Me.TAB_ShowSelected)
        Me.TAB_Output.Controls.Add(Me.TAB_ColorMap)
        Me.TAB_Output.ImageList = Nothing
        Me.TAB_Output.Location = New System.Drawing.Point(9, 56)
        Me.TAB_Output.Name = "TAB_Output"
        Me.TAB_Output.SelectedIndex = 0
        Me.TAB_Output.SelectedTab = Me.TAB_DisplayParameters
        Me.TAB_Output.SelectedTabPage = Me.TAB_DisplayParameters
        Me.TAB_Output.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Output.ShowTabs = True
        Me.TAB_Output.Size = New System.Drawing.Size(723, 500)
        Me.TAB_Output.TabIndex = 2
        Me.TAB_Output.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_DisplayParameters, Me.TAB_GeneralDisplay, Me.TAB_ShowSelected, Me.TAB_ColorMap})
        Me.TAB_Output.TabsSpacing = 0
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(622, 578)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 100
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.AutoSize = True
        Me.BTN_SameAsParent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmParams
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(10, 607)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(141, 27)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmParams
        Me.BTN_SameAsParent.TabIndex = 148
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = False
        '
        'VisualReportControl_Form
        '
        Me.AcceptButton = Me.BTN_Show
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(1191, 641)
        Me.ControlBox = False
        Me.Controls.Add(Me.FRM_Animate)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.BTN_SetAsDefault)
        Me.Controls.Add(Me.BTN_UserDefault)
        Me.Controls.Add(Me.CHK_AutoRefresh)
        Me.Controls.Add(Me.FRM_InputOutputMode)
        Me.Controls.Add(Me.TAB_Output)
        Me.Controls.Add(Me.CHK_DB)
        Me.Controls.Add(Me.BTN_DefaultLocation)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_RecallOptions)
        Me.Controls.Add(Me.BTN_SaveOptions)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Show)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(128, 148)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VisualReportControl_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visual Report Control"
        Me.FRM_InputOutputMode.ResumeLayout(False)
        Me.PNL_Filter.ResumeLayout(False)
        Me.cmParams.ResumeLayout(False)
        Me.TAB_ColorMap.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me._FRM_TabFolder_3.PerformLayout()
        Me.GroupBoxDataOptions.ResumeLayout(False)
        Me.GrpBoxAutoColorMap.ResumeLayout(False)
        Me.FRM_Parameters.ResumeLayout(False)
        Me.FRM_ColorValue.ResumeLayout(False)
        Me.FRM_ColorValue.PerformLayout()
        CType(Me.GRD_ColorMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_MapOptions.ResumeLayout(False)
        Me.TAB_ShowSelected.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRA_ShowJcts.ResumeLayout(False)
        Me.FRA_ShowJcts.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnlGRDJct.ResumeLayout(False)
        CType(Me.GRD_DisplayJunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.FRA_ShowPipes.ResumeLayout(False)
        Me.FRA_ShowPipes.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlGRDPipe.ResumeLayout(False)
        CType(Me.GRD_DisplayPipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.TAB_GeneralDisplay.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_BackColor.ResumeLayout(False)
        Me.FRM_TextOptions.ResumeLayout(False)
        Me.FRM_Font.ResumeLayout(False)
        Me.FRM_NumberFormat.ResumeLayout(False)
        Me.FRM_NumberFormat.PerformLayout()
        Me.TAB_DisplayParameters.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.FRM_JctResults.ResumeLayout(False)
        Me.FRM_ShowJctResults.ResumeLayout(False)
        CType(Me.GRD_JctResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_PipeResults.ResumeLayout(False)
        Me.FRM_ShowPipeResults.ResumeLayout(False)
        CType(Me.GRD_PipeResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Output, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Output.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
