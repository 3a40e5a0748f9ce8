Friend Partial Class WorkspaceLayers_ColorMap_Form
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkspaceLayers_ColorMap_Form))
        Me.BTN_GenerateColorMap = New System.Windows.Forms.Button()
        Me.BTN_RemoveColor_ClearAll = New System.Windows.Forms.Button()
        Me.BTN_RemoveColor_RemoveSetting = New System.Windows.Forms.Button()
        Me.BTN_AddRow = New System.Windows.Forms.Button()
        Me.CHK_ShowValueOnWorkspace = New System.Windows.Forms.CheckBox()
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
        Me.BTN_ReverseColorSpread = New System.Windows.Forms.Button()
        Me.GroupBoxDataOptions = New System.Windows.Forms.GroupBox()
        Me.GRD_AvailableParameters = New CodeBase.RENVEVIAGrid()
        Me.LBL_SelectedParam = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CMB_Units = New CodeBase.UnitComboBox()
        Me.PIC_Undefined = New System.Windows.Forms.PictureBox()
        Me.CHK_Absolute = New System.Windows.Forms.CheckBox()
        Me.LBL_Units = New System.Windows.Forms.Label()
        Me.GrpBoxAutoColorMap = New System.Windows.Forms.GroupBox()
        Me.PNL_ColorMapGrid = New System.Windows.Forms.Panel()
        Me.GRD_ColorMap = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.PIC_GridInfo = New System.Windows.Forms.PictureBox()
        Me.PIC_UserDefined = New System.Windows.Forms.PictureBox()
        Me.LabelHeaderColorMapMax = New System.Windows.Forms.Label()
        Me.LabelColorMapMaxValue = New System.Windows.Forms.Label()
        Me.LabelColorMapMinValue = New System.Windows.Forms.Label()
        Me.LabelHeaderColorMapMin = New System.Windows.Forms.Label()
        Me.LabelNumberofConditions = New System.Windows.Forms.Label()
        Me.CMB_NumberOfConditions = New CodeBase.RENVEVIAComboBox()
        Me.FRM_MapOptions = New System.Windows.Forms.GroupBox()
        Me.OPT_ColorBoth = New System.Windows.Forms.RadioButton()
        Me.OPT_ColorLabels = New System.Windows.Forms.RadioButton()
        Me.OPT_ColorPipes = New System.Windows.Forms.RadioButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.mSelectedParams = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClearAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSameUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPreferredUnits = New System.Windows.Forms.ToolStripMenuItem()
        Me.TIM_Tooltip = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PNL_ColorMapSettings = New System.Windows.Forms.Panel()
        Me.FRM_MapOrAnimation = New System.Windows.Forms.GroupBox()
        Me.PIC_AnimOutputWarning = New System.Windows.Forms.PictureBox()
        Me.OPT_Animation = New System.Windows.Forms.RadioButton()
        Me.OPT_ColorMap = New System.Windows.Forms.RadioButton()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_DefaultLocation = New System.Windows.Forms.Button()
        Me.FRM_Colors = New System.Windows.Forms.Panel()
        Me.CHK_ShowLines = New System.Windows.Forms.CheckBox()
        Me.LBL_JctSizeValue = New System.Windows.Forms.Label()
        Me.TB_JCTSize = New CodeBase.AFTTrackBar()
        Me.LBL_JctSize = New System.Windows.Forms.Label()
        Me.BTN_Defaults = New System.Windows.Forms.Button()
        Me.CHK_UseGradient = New System.Windows.Forms.CheckBox()
        Me.TB_PipeThickness = New CodeBase.AFTTrackBar()
        Me.LBL_PipeSize = New System.Windows.Forms.Label()
        Me.CHK_ShowBorders = New System.Windows.Forms.CheckBox()
        Me.LBL_PipeSizeValue = New System.Windows.Forms.Label()
        Me.PNL_AnimScale = New System.Windows.Forms.Panel()
        Me.chk_UseInvertedScale = New System.Windows.Forms.CheckBox()
        Me.CHK_AutoScale = New System.Windows.Forms.CheckBox()
        Me.IMG_HeatMap = New System.Windows.Forms.PictureBox()
        Me.TXT_MinValue = New System.Windows.Forms.TextBox()
        Me.TXT_MaxValue = New System.Windows.Forms.TextBox()
        Me.LBL_MinValue = New System.Windows.Forms.Label()
        Me.LBL_MaxValue = New System.Windows.Forms.Label()
        Me.LBL_Value1 = New System.Windows.Forms.Label()
        Me.LBL_Value2 = New System.Windows.Forms.Label()
        Me.LBL_Value3 = New System.Windows.Forms.Label()
        Me.LBL_Value4 = New System.Windows.Forms.Label()
        Me.LBL_Value5 = New System.Windows.Forms.Label()
        Me.LBL_Value6 = New System.Windows.Forms.Label()
        Me.LBL_Value7 = New System.Windows.Forms.Label()
        Me.LBL_Value9 = New System.Windows.Forms.Label()
        Me.LBL_Value8 = New System.Windows.Forms.Label()
        Me.lbl_ParameterUnits = New System.Windows.Forms.Label()
        Me.LBL_Parameter = New System.Windows.Forms.Label()
        Me.FRM_Data = New System.Windows.Forms.GroupBox()
        Me.OPT_DataType_Minimum = New System.Windows.Forms.RadioButton()
        Me.OPT_DataType_Maximum = New System.Windows.Forms.RadioButton()
        Me.OPT_DataType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_DataType_Absolute = New System.Windows.Forms.RadioButton()
        Me.PNL_AnimSettings = New System.Windows.Forms.Panel()
        Me.PIC_PipesCannotAnimateInfo = New System.Windows.Forms.PictureBox()
        Me.LBL_PipesCannotAnimate = New System.Windows.Forms.Label()
        Me.FRM_Parameter = New System.Windows.Forms.Panel()
        Me.CMB_AnimParameter = New CodeBase.RENVEVIAComboBox()
        Me.CMB_ParameterUnits = New CodeBase.UnitComboBox()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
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
        Me.TAB_ColorMap = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.TAB_ShowSelected = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRA_ShowJcts = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlGRDJct = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.OPT_DisplayJcts_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayJcts_All = New System.Windows.Forms.RadioButton()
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
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.OPT_DisplayPipes_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayPipes_All = New System.Windows.Forms.RadioButton()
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
        Me.LBL_Digits = New System.Windows.Forms.Label()
        Me.LBL_InOutDescription_GeneralDisplay = New System.Windows.Forms.Label()
        Me.TAB_DisplayParameters = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.cmParams.SuspendLayout()
        Me.GroupBoxDataOptions.SuspendLayout()
        CType(Me.GRD_AvailableParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GrpBoxAutoColorMap.SuspendLayout()
        Me.PNL_ColorMapGrid.SuspendLayout()
        CType(Me.GRD_ColorMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_UserDefined, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_MapOptions.SuspendLayout()
        Me.mSelectedParams.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PNL_ColorMapSettings.SuspendLayout()
        Me.FRM_MapOrAnimation.SuspendLayout()
        CType(Me.PIC_AnimOutputWarning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Colors.SuspendLayout()
        Me.PNL_AnimScale.SuspendLayout()
        CType(Me.IMG_HeatMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Data.SuspendLayout()
        Me.PNL_AnimSettings.SuspendLayout()
        CType(Me.PIC_PipesCannotAnimateInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Parameter.SuspendLayout()
        Me.TAB_ColorMap.SuspendLayout()
        Me.TAB_ShowSelected.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRA_ShowJcts.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlGRDJct.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.FRA_ShowPipes.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlGRDPipe.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.TAB_GeneralDisplay.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_BackColor.SuspendLayout()
        Me.FRM_Font.SuspendLayout()
        Me.FRM_NumberFormat.SuspendLayout()
        Me.TAB_DisplayParameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_GenerateColorMap
        '
        Me.BTN_GenerateColorMap.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_GenerateColorMap.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_GenerateColorMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_GenerateColorMap.Location = New System.Drawing.Point(247, 17)
        Me.BTN_GenerateColorMap.Name = "BTN_GenerateColorMap"
        Me.BTN_GenerateColorMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_GenerateColorMap.Size = New System.Drawing.Size(71, 21)
        Me.BTN_GenerateColorMap.TabIndex = 2
        Me.BTN_GenerateColorMap.Text = "Generate"
        Me.ToolTip2.SetToolTip(Me.BTN_GenerateColorMap, "Automatically determine a regular range of values based on the Number of Conditio" &
        "ns.")
        Me.BTN_GenerateColorMap.UseVisualStyleBackColor = False
        '
        'BTN_RemoveColor_ClearAll
        '
        Me.BTN_RemoveColor_ClearAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveColor_ClearAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveColor_ClearAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveColor_ClearAll.Location = New System.Drawing.Point(182, 242)
        Me.BTN_RemoveColor_ClearAll.Name = "BTN_RemoveColor_ClearAll"
        Me.BTN_RemoveColor_ClearAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveColor_ClearAll.Size = New System.Drawing.Size(70, 21)
        Me.BTN_RemoveColor_ClearAll.TabIndex = 8
        Me.BTN_RemoveColor_ClearAll.Text = "Clear All"
        Me.ToolTip2.SetToolTip(Me.BTN_RemoveColor_ClearAll, "Remove all rows.")
        Me.BTN_RemoveColor_ClearAll.UseVisualStyleBackColor = False
        '
        'BTN_RemoveColor_RemoveSetting
        '
        Me.BTN_RemoveColor_RemoveSetting.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RemoveColor_RemoveSetting.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RemoveColor_RemoveSetting.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RemoveColor_RemoveSetting.Location = New System.Drawing.Point(84, 242)
        Me.BTN_RemoveColor_RemoveSetting.Name = "BTN_RemoveColor_RemoveSetting"
        Me.BTN_RemoveColor_RemoveSetting.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RemoveColor_RemoveSetting.Size = New System.Drawing.Size(91, 21)
        Me.BTN_RemoveColor_RemoveSetting.TabIndex = 7
        Me.BTN_RemoveColor_RemoveSetting.Text = "Remove Row"
        Me.ToolTip2.SetToolTip(Me.BTN_RemoveColor_RemoveSetting, "Remove the currently selected row.")
        Me.BTN_RemoveColor_RemoveSetting.UseVisualStyleBackColor = False
        '
        'BTN_AddRow
        '
        Me.BTN_AddRow.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddRow.Location = New System.Drawing.Point(6, 242)
        Me.BTN_AddRow.Name = "BTN_AddRow"
        Me.BTN_AddRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddRow.Size = New System.Drawing.Size(73, 21)
        Me.BTN_AddRow.TabIndex = 11
        Me.BTN_AddRow.Text = "Add Row"
        Me.ToolTip2.SetToolTip(Me.BTN_AddRow, "Add a new row at the end of the grid.")
        Me.BTN_AddRow.UseVisualStyleBackColor = False
        '
        'CHK_ShowValueOnWorkspace
        '
        Me.CHK_ShowValueOnWorkspace.AutoSize = True
        Me.CHK_ShowValueOnWorkspace.Location = New System.Drawing.Point(6, 19)
        Me.CHK_ShowValueOnWorkspace.Name = "CHK_ShowValueOnWorkspace"
        Me.CHK_ShowValueOnWorkspace.Size = New System.Drawing.Size(185, 17)
        Me.CHK_ShowValueOnWorkspace.TabIndex = 156
        Me.CHK_ShowValueOnWorkspace.Text = "Show Value on Workspace Label"
        Me.ToolTip2.SetToolTip(Me.CHK_ShowValueOnWorkspace, "Show the evaluated parameter value next to each visible object.")
        Me.CHK_ShowValueOnWorkspace.UseVisualStyleBackColor = True
        '
        'cmParams
        '
        Me.cmParams.ImageScalingSize = New System.Drawing.Size(20, 20)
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
        'BTN_ReverseColorSpread
        '
        Me.BTN_ReverseColorSpread.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ReverseColorSpread.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ReverseColorSpread.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ReverseColorSpread.Location = New System.Drawing.Point(258, 242)
        Me.BTN_ReverseColorSpread.Name = "BTN_ReverseColorSpread"
        Me.BTN_ReverseColorSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ReverseColorSpread.Size = New System.Drawing.Size(97, 21)
        Me.BTN_ReverseColorSpread.TabIndex = 9
        Me.BTN_ReverseColorSpread.Text = "Reverse Colors"
        Me.BTN_ReverseColorSpread.UseVisualStyleBackColor = False
        '
        'GroupBoxDataOptions
        '
        Me.GroupBoxDataOptions.Controls.Add(Me.GRD_AvailableParameters)
        Me.GroupBoxDataOptions.Controls.Add(Me.LBL_SelectedParam)
        Me.GroupBoxDataOptions.Controls.Add(Me.Label2)
        Me.GroupBoxDataOptions.Controls.Add(Me.CHK_ShowValueOnWorkspace)
        Me.GroupBoxDataOptions.Controls.Add(Me.CMB_Units)
        Me.GroupBoxDataOptions.Controls.Add(Me.PIC_Undefined)
        Me.GroupBoxDataOptions.Controls.Add(Me.CHK_Absolute)
        Me.GroupBoxDataOptions.Controls.Add(Me.LBL_Units)
        Me.GroupBoxDataOptions.Location = New System.Drawing.Point(3, 50)
        Me.GroupBoxDataOptions.Name = "GroupBoxDataOptions"
        Me.GroupBoxDataOptions.Size = New System.Drawing.Size(378, 311)
        Me.GroupBoxDataOptions.TabIndex = 1
        Me.GroupBoxDataOptions.TabStop = False
        Me.GroupBoxDataOptions.Text = "Data Options"
        '
        'GRD_AvailableParameters
        '
        Me.GRD_AvailableParameters.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_AvailableParameters.ExtendLastCol = True
        Me.GRD_AvailableParameters.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_AvailableParameters.GridCollapsed = True
        Me.GRD_AvailableParameters.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_AvailableParameters.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_AvailableParameters.Location = New System.Drawing.Point(4, 88)
        Me.GRD_AvailableParameters.MouseDownCol = 0
        Me.GRD_AvailableParameters.MouseDownRow = 0
        Me.GRD_AvailableParameters.Name = "GRD_AvailableParameters"
        Me.GRD_AvailableParameters.NodeClosedPicture = Nothing
        Me.GRD_AvailableParameters.NodeOpenPicture = Nothing
        Me.GRD_AvailableParameters.OutlineCol = -1
        Me.GRD_AvailableParameters.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
        Me.GRD_AvailableParameters.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_AvailableParameters.Size = New System.Drawing.Size(360, 214)
        Me.GRD_AvailableParameters.StyleInfo = resources.GetString("GRD_AvailableParameters.StyleInfo")
        Me.GRD_AvailableParameters.TabIndex = 159
        Me.GRD_AvailableParameters.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_SelectedParam
        '
        Me.LBL_SelectedParam.AutoSize = True
        Me.LBL_SelectedParam.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LBL_SelectedParam.Location = New System.Drawing.Point(126, 42)
        Me.LBL_SelectedParam.Name = "LBL_SelectedParam"
        Me.LBL_SelectedParam.Size = New System.Drawing.Size(40, 13)
        Me.LBL_SelectedParam.TabIndex = 158
        Me.LBL_SelectedParam.Text = "Length"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 157
        Me.Label2.Text = "Selected Parameter:"
        '
        'CMB_Units
        '
        Me.CMB_Units.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Units.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Units.Location = New System.Drawing.Point(63, 61)
        Me.CMB_Units.Name = "CMB_Units"
        Me.CMB_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Units.Size = New System.Drawing.Size(97, 21)
        Me.CMB_Units.TabIndex = 4
        '
        'PIC_Undefined
        '
        Me.PIC_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_Undefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_Undefined.Location = New System.Drawing.Point(6, 41)
        Me.PIC_Undefined.Name = "PIC_Undefined"
        Me.PIC_Undefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_Undefined.TabIndex = 155
        Me.PIC_Undefined.TabStop = False
        Me.ToolTip2.SetToolTip(Me.PIC_Undefined, "The selected parameter requires Output to apply the color map.")
        Me.PIC_Undefined.Visible = False
        '
        'CHK_Absolute
        '
        Me.CHK_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_Absolute.Location = New System.Drawing.Point(223, 19)
        Me.CHK_Absolute.Name = "CHK_Absolute"
        Me.CHK_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_Absolute.Size = New System.Drawing.Size(141, 17)
        Me.CHK_Absolute.TabIndex = 0
        Me.CHK_Absolute.Text = "Use Absolute Values"
        Me.CHK_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Units
        '
        Me.LBL_Units.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Units.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Units.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Units.Location = New System.Drawing.Point(23, 64)
        Me.LBL_Units.Name = "LBL_Units"
        Me.LBL_Units.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Units.Size = New System.Drawing.Size(34, 13)
        Me.LBL_Units.TabIndex = 2
        Me.LBL_Units.Text = "&Units:"
        '
        'GrpBoxAutoColorMap
        '
        Me.GrpBoxAutoColorMap.BackColor = System.Drawing.SystemColors.Control
        Me.GrpBoxAutoColorMap.Controls.Add(Me.BTN_GenerateColorMap)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.PNL_ColorMapGrid)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelHeaderColorMapMax)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelColorMapMaxValue)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelColorMapMinValue)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelHeaderColorMapMin)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.LabelNumberofConditions)
        Me.GrpBoxAutoColorMap.Controls.Add(Me.CMB_NumberOfConditions)
        Me.GrpBoxAutoColorMap.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrpBoxAutoColorMap.Location = New System.Drawing.Point(403, 26)
        Me.GrpBoxAutoColorMap.Name = "GrpBoxAutoColorMap"
        Me.GrpBoxAutoColorMap.Padding = New System.Windows.Forms.Padding(0)
        Me.GrpBoxAutoColorMap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrpBoxAutoColorMap.Size = New System.Drawing.Size(377, 358)
        Me.GrpBoxAutoColorMap.TabIndex = 3
        Me.GrpBoxAutoColorMap.TabStop = False
        Me.GrpBoxAutoColorMap.Text = "Color Parameter"
        '
        'PNL_ColorMapGrid
        '
        Me.PNL_ColorMapGrid.Controls.Add(Me.GRD_ColorMap)
        Me.PNL_ColorMapGrid.Controls.Add(Me.BTN_RemoveColor_ClearAll)
        Me.PNL_ColorMapGrid.Controls.Add(Me.BTN_RemoveColor_RemoveSetting)
        Me.PNL_ColorMapGrid.Controls.Add(Me.PIC_GridInfo)
        Me.PNL_ColorMapGrid.Controls.Add(Me.BTN_ReverseColorSpread)
        Me.PNL_ColorMapGrid.Controls.Add(Me.PIC_UserDefined)
        Me.PNL_ColorMapGrid.Controls.Add(Me.BTN_AddRow)
        Me.PNL_ColorMapGrid.Location = New System.Drawing.Point(7, 79)
        Me.PNL_ColorMapGrid.Name = "PNL_ColorMapGrid"
        Me.PNL_ColorMapGrid.Size = New System.Drawing.Size(359, 268)
        Me.PNL_ColorMapGrid.TabIndex = 155
        '
        'GRD_ColorMap
        '
        Me.GRD_ColorMap.Cols = 4
        Me.GRD_ColorMap.ColumnInfo = "4,1,0,0,0,95,Columns:"
        Me.GRD_ColorMap.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ColorMap.ExtendLastCol = True
        Me.GRD_ColorMap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_ColorMap.ForeColorSel = System.Drawing.SystemColors.WindowText
        Me.GRD_ColorMap.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ColorMap.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_ColorMap.Location = New System.Drawing.Point(6, 23)
        Me.GRD_ColorMap.Name = "GRD_ColorMap"
        Me.GRD_ColorMap.NodeClosedPicture = Nothing
        Me.GRD_ColorMap.NodeOpenPicture = Nothing
        Me.GRD_ColorMap.OutlineCol = -1
        Me.GRD_ColorMap.Rows = 1
        Me.GRD_ColorMap.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GRD_ColorMap.Size = New System.Drawing.Size(350, 214)
        Me.GRD_ColorMap.StyleInfo = resources.GetString("GRD_ColorMap.StyleInfo")
        Me.GRD_ColorMap.TabIndex = 10
        Me.GRD_ColorMap.TreeColor = System.Drawing.Color.DarkGray
        '
        'PIC_GridInfo
        '
        Me.PIC_GridInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_GridInfo.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_GridInfo.Location = New System.Drawing.Point(334, 4)
        Me.PIC_GridInfo.Name = "PIC_GridInfo"
        Me.PIC_GridInfo.Size = New System.Drawing.Size(21, 16)
        Me.PIC_GridInfo.TabIndex = 157
        Me.PIC_GridInfo.TabStop = False
        '
        'PIC_UserDefined
        '
        Me.PIC_UserDefined.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_UserDefined.Image = My.Resources.Resources.aft16_AnalysisSetup_UserDefined
        Me.PIC_UserDefined.Location = New System.Drawing.Point(6, 4)
        Me.PIC_UserDefined.Name = "PIC_UserDefined"
        Me.PIC_UserDefined.Size = New System.Drawing.Size(21, 16)
        Me.PIC_UserDefined.TabIndex = 156
        Me.PIC_UserDefined.TabStop = False
        Me.PIC_UserDefined.Visible = False
        '
        'LabelHeaderColorMapMax
        '
        Me.LabelHeaderColorMapMax.BackColor = System.Drawing.Color.Transparent
        Me.LabelHeaderColorMapMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelHeaderColorMapMax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelHeaderColorMapMax.Location = New System.Drawing.Point(189, 47)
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
        Me.LabelColorMapMaxValue.Location = New System.Drawing.Point(189, 65)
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
        Me.LabelColorMapMinValue.Location = New System.Drawing.Point(13, 65)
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
        Me.LabelHeaderColorMapMin.Location = New System.Drawing.Point(13, 47)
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
        Me.LabelNumberofConditions.Location = New System.Drawing.Point(13, 20)
        Me.LabelNumberofConditions.Name = "LabelNumberofConditions"
        Me.LabelNumberofConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelNumberofConditions.Size = New System.Drawing.Size(111, 13)
        Me.LabelNumberofConditions.TabIndex = 0
        Me.LabelNumberofConditions.Text = "Number of Conditions:"
        '
        'CMB_NumberOfConditions
        '
        Me.CMB_NumberOfConditions.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CMB_NumberOfConditions.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_NumberOfConditions.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_NumberOfConditions.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_NumberOfConditions.FormattingEnabled = True
        Me.CMB_NumberOfConditions.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.CMB_NumberOfConditions.Location = New System.Drawing.Point(130, 17)
        Me.CMB_NumberOfConditions.MaxDropDownItems = 10
        Me.CMB_NumberOfConditions.Name = "CMB_NumberOfConditions"
        Me.CMB_NumberOfConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_NumberOfConditions.Size = New System.Drawing.Size(97, 21)
        Me.CMB_NumberOfConditions.TabIndex = 1
        '
        'FRM_MapOptions
        '
        Me.FRM_MapOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MapOptions.Controls.Add(Me.OPT_ColorBoth)
        Me.FRM_MapOptions.Controls.Add(Me.OPT_ColorLabels)
        Me.FRM_MapOptions.Controls.Add(Me.OPT_ColorPipes)
        Me.FRM_MapOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MapOptions.Location = New System.Drawing.Point(3, 3)
        Me.FRM_MapOptions.Name = "FRM_MapOptions"
        Me.FRM_MapOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MapOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MapOptions.Size = New System.Drawing.Size(338, 41)
        Me.FRM_MapOptions.TabIndex = 0
        Me.FRM_MapOptions.TabStop = False
        Me.FRM_MapOptions.Text = "Color Options"
        '
        'OPT_ColorBoth
        '
        Me.OPT_ColorBoth.Location = New System.Drawing.Point(204, 16)
        Me.OPT_ColorBoth.Name = "OPT_ColorBoth"
        Me.OPT_ColorBoth.Size = New System.Drawing.Size(133, 17)
        Me.OPT_ColorBoth.TabIndex = 2
        Me.OPT_ColorBoth.TabStop = True
        Me.OPT_ColorBoth.Text = "Color Pipes and Labels"
        Me.OPT_ColorBoth.UseVisualStyleBackColor = True
        '
        'OPT_ColorLabels
        '
        Me.OPT_ColorLabels.AutoSize = True
        Me.OPT_ColorLabels.Location = New System.Drawing.Point(91, 16)
        Me.OPT_ColorLabels.Name = "OPT_ColorLabels"
        Me.OPT_ColorLabels.Size = New System.Drawing.Size(107, 17)
        Me.OPT_ColorLabels.TabIndex = 1
        Me.OPT_ColorLabels.TabStop = True
        Me.OPT_ColorLabels.Text = "Color Pipe Labels"
        Me.OPT_ColorLabels.UseVisualStyleBackColor = True
        '
        'OPT_ColorPipes
        '
        Me.OPT_ColorPipes.AutoSize = True
        Me.OPT_ColorPipes.Location = New System.Drawing.Point(9, 16)
        Me.OPT_ColorPipes.Name = "OPT_ColorPipes"
        Me.OPT_ColorPipes.Size = New System.Drawing.Size(78, 17)
        Me.OPT_ColorPipes.TabIndex = 0
        Me.OPT_ColorPipes.TabStop = True
        Me.OPT_ColorPipes.Text = "Color Pipes"
        Me.OPT_ColorPipes.UseVisualStyleBackColor = True
        '
        'mSelectedParams
        '
        Me.mSelectedParams.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mSelectedParams.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mRemove, Me.mClearAll, Me.mSameUnits, Me.mPreferredUnits})
        Me.mSelectedParams.Name = "cmParams"
        Me.mSelectedParams.Size = New System.Drawing.Size(184, 92)
        '
        'mRemove
        '
        Me.mRemove.Name = "mRemove"
        Me.mRemove.Size = New System.Drawing.Size(183, 22)
        Me.mRemove.Text = "Remove"
        '
        'mClearAll
        '
        Me.mClearAll.Name = "mClearAll"
        Me.mClearAll.Size = New System.Drawing.Size(183, 22)
        Me.mClearAll.Text = "Clear All"
        '
        'mSameUnits
        '
        Me.mSameUnits.Name = "mSameUnits"
        Me.mSameUnits.Size = New System.Drawing.Size(183, 22)
        Me.mSameUnits.Text = "Same Units..."
        '
        'mPreferredUnits
        '
        Me.mPreferredUnits.Name = "mPreferredUnits"
        Me.mPreferredUnits.Size = New System.Drawing.Size(183, 22)
        Me.mPreferredUnits.Text = "Use Preferred Units..."
        '
        'TIM_Tooltip
        '
        Me.TIM_Tooltip.Interval = 500
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GrpBoxAutoColorMap)
        Me.GroupBox2.Controls.Add(Me.PNL_ColorMapSettings)
        Me.GroupBox2.Controls.Add(Me.FRM_MapOrAnimation)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(788, 398)
        Me.GroupBox2.TabIndex = 154
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Color Map Setup"
        '
        'PNL_ColorMapSettings
        '
        Me.PNL_ColorMapSettings.Controls.Add(Me.FRM_MapOptions)
        Me.PNL_ColorMapSettings.Controls.Add(Me.GroupBoxDataOptions)
        Me.PNL_ColorMapSettings.Location = New System.Drawing.Point(7, 23)
        Me.PNL_ColorMapSettings.Name = "PNL_ColorMapSettings"
        Me.PNL_ColorMapSettings.Size = New System.Drawing.Size(390, 370)
        Me.PNL_ColorMapSettings.TabIndex = 155
        '
        'FRM_MapOrAnimation
        '
        Me.FRM_MapOrAnimation.Controls.Add(Me.PIC_AnimOutputWarning)
        Me.FRM_MapOrAnimation.Controls.Add(Me.OPT_Animation)
        Me.FRM_MapOrAnimation.Controls.Add(Me.OPT_ColorMap)
        Me.FRM_MapOrAnimation.Location = New System.Drawing.Point(500, 402)
        Me.FRM_MapOrAnimation.Name = "FRM_MapOrAnimation"
        Me.FRM_MapOrAnimation.Size = New System.Drawing.Size(176, 37)
        Me.FRM_MapOrAnimation.TabIndex = 160
        Me.FRM_MapOrAnimation.TabStop = False
        Me.FRM_MapOrAnimation.Text = "Layer Type"
        Me.FRM_MapOrAnimation.Visible = False
        '
        'PIC_AnimOutputWarning
        '
        Me.PIC_AnimOutputWarning.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_AnimOutputWarning.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_AnimOutputWarning.Location = New System.Drawing.Point(78, 14)
        Me.PIC_AnimOutputWarning.Name = "PIC_AnimOutputWarning"
        Me.PIC_AnimOutputWarning.Size = New System.Drawing.Size(16, 16)
        Me.PIC_AnimOutputWarning.TabIndex = 157
        Me.PIC_AnimOutputWarning.TabStop = False
        Me.ToolTip2.SetToolTip(Me.PIC_AnimOutputWarning, "Output is required for an Animation to be shown.")
        Me.PIC_AnimOutputWarning.Visible = False
        '
        'OPT_Animation
        '
        Me.OPT_Animation.AutoSize = True
        Me.OPT_Animation.Location = New System.Drawing.Point(99, 14)
        Me.OPT_Animation.Name = "OPT_Animation"
        Me.OPT_Animation.Size = New System.Drawing.Size(71, 17)
        Me.OPT_Animation.TabIndex = 159
        Me.OPT_Animation.Text = "Animation"
        Me.OPT_Animation.UseVisualStyleBackColor = True
        '
        'OPT_ColorMap
        '
        Me.OPT_ColorMap.AutoSize = True
        Me.OPT_ColorMap.Location = New System.Drawing.Point(9, 14)
        Me.OPT_ColorMap.Name = "OPT_ColorMap"
        Me.OPT_ColorMap.Size = New System.Drawing.Size(73, 17)
        Me.OPT_ColorMap.TabIndex = 158
        Me.OPT_ColorMap.Text = "Color Map"
        Me.OPT_ColorMap.UseVisualStyleBackColor = True
        '
        'BTN_DefaultLocation
        '
        Me.BTN_DefaultLocation.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DefaultLocation.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DefaultLocation.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_DefaultLocation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DefaultLocation.Image = My.Resources.Resources.aft16_Undo
        Me.BTN_DefaultLocation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_DefaultLocation.Location = New System.Drawing.Point(11, 416)
        Me.BTN_DefaultLocation.Name = "BTN_DefaultLocation"
        Me.BTN_DefaultLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DefaultLocation.Size = New System.Drawing.Size(164, 27)
        Me.BTN_DefaultLocation.TabIndex = 9
        Me.BTN_DefaultLocation.Text = "     Reset Label &Locations"
        Me.BTN_DefaultLocation.UseVisualStyleBackColor = False
        '
        'FRM_Colors
        '
        Me.FRM_Colors.Controls.Add(Me.CHK_ShowLines)
        Me.FRM_Colors.Controls.Add(Me.LBL_JctSizeValue)
        Me.FRM_Colors.Controls.Add(Me.TB_JCTSize)
        Me.FRM_Colors.Controls.Add(Me.LBL_JctSize)
        Me.FRM_Colors.Controls.Add(Me.BTN_Defaults)
        Me.FRM_Colors.Controls.Add(Me.CHK_UseGradient)
        Me.FRM_Colors.Controls.Add(Me.TB_PipeThickness)
        Me.FRM_Colors.Controls.Add(Me.LBL_PipeSize)
        Me.FRM_Colors.Controls.Add(Me.CHK_ShowBorders)
        Me.FRM_Colors.Controls.Add(Me.LBL_PipeSizeValue)
        Me.FRM_Colors.Location = New System.Drawing.Point(3, 73)
        Me.FRM_Colors.Name = "FRM_Colors"
        Me.FRM_Colors.Size = New System.Drawing.Size(403, 105)
        Me.FRM_Colors.TabIndex = 158
        '
        'CHK_ShowLines
        '
        Me.CHK_ShowLines.AutoSize = True
        Me.CHK_ShowLines.Location = New System.Drawing.Point(15, 76)
        Me.CHK_ShowLines.Name = "CHK_ShowLines"
        Me.CHK_ShowLines.Size = New System.Drawing.Size(136, 17)
        Me.CHK_ShowLines.TabIndex = 68
        Me.CHK_ShowLines.Tag = "11"
        Me.CHK_ShowLines.Text = "Use Lines for Junctions"
        Me.CHK_ShowLines.UseVisualStyleBackColor = True
        '
        'LBL_JctSizeValue
        '
        Me.LBL_JctSizeValue.AutoSize = True
        Me.LBL_JctSizeValue.Location = New System.Drawing.Point(196, 53)
        Me.LBL_JctSizeValue.Name = "LBL_JctSizeValue"
        Me.LBL_JctSizeValue.Size = New System.Drawing.Size(28, 13)
        Me.LBL_JctSizeValue.TabIndex = 67
        Me.LBL_JctSizeValue.Text = "# px"
        '
        'TB_JCTSize
        '
        Me.TB_JCTSize.AccessibleDescription = "TB_JctSize"
        Me.TB_JCTSize.BackColor = System.Drawing.Color.Transparent
        Me.TB_JCTSize.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.TB_JCTSize.ColorBarInner = System.Drawing.SystemColors.Control
        Me.TB_JCTSize.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.TB_JCTSize.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.TB_JCTSize.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.TB_JCTSize.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.TB_JCTSize.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.AFTGreen
        Me.TB_JCTSize.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.TB_JCTSize.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.TB_JCTSize.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.TB_JCTSize.LargeChange = CType(5UI, UInteger)
        Me.TB_JCTSize.Location = New System.Drawing.Point(97, 47)
        Me.TB_JCTSize.Maximum = 20
        Me.TB_JCTSize.Name = "TB_JCTSize"
        Me.TB_JCTSize.Size = New System.Drawing.Size(96, 23)
        Me.TB_JCTSize.SmallChange = CType(1UI, UInteger)
        Me.TB_JCTSize.TabIndex = 66
        Me.TB_JCTSize.Tag = "12"
        Me.TB_JCTSize.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.TB_JCTSize.Value = 1
        '
        'LBL_JctSize
        '
        Me.LBL_JctSize.AutoSize = True
        Me.LBL_JctSize.Location = New System.Drawing.Point(15, 53)
        Me.LBL_JctSize.Name = "LBL_JctSize"
        Me.LBL_JctSize.Size = New System.Drawing.Size(73, 13)
        Me.LBL_JctSize.TabIndex = 65
        Me.LBL_JctSize.Text = "Junction Size:"
        '
        'BTN_Defaults
        '
        Me.BTN_Defaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Defaults.Location = New System.Drawing.Point(292, 72)
        Me.BTN_Defaults.Name = "BTN_Defaults"
        Me.BTN_Defaults.Size = New System.Drawing.Size(75, 23)
        Me.BTN_Defaults.TabIndex = 51
        Me.BTN_Defaults.Tag = "13"
        Me.BTN_Defaults.Text = "Defaults"
        Me.BTN_Defaults.UseVisualStyleBackColor = True
        '
        'CHK_UseGradient
        '
        Me.CHK_UseGradient.AutoSize = True
        Me.CHK_UseGradient.Location = New System.Drawing.Point(15, 5)
        Me.CHK_UseGradient.Name = "CHK_UseGradient"
        Me.CHK_UseGradient.Size = New System.Drawing.Size(202, 17)
        Me.CHK_UseGradient.TabIndex = 55
        Me.CHK_UseGradient.Tag = "10"
        Me.CHK_UseGradient.Text = "Smooth colors between pipe sections"
        Me.CHK_UseGradient.UseVisualStyleBackColor = True
        '
        'TB_PipeThickness
        '
        Me.TB_PipeThickness.BackColor = System.Drawing.Color.Transparent
        Me.TB_PipeThickness.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.TB_PipeThickness.ColorBarInner = System.Drawing.SystemColors.Control
        Me.TB_PipeThickness.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.TB_PipeThickness.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.TB_PipeThickness.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.TB_PipeThickness.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.TB_PipeThickness.ColorScheme = CodeBase.AFTTrackBar.ColorSchemes.AFTGreen
        Me.TB_PipeThickness.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.TB_PipeThickness.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.TB_PipeThickness.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.TB_PipeThickness.LargeChange = CType(5UI, UInteger)
        Me.TB_PipeThickness.Location = New System.Drawing.Point(98, 25)
        Me.TB_PipeThickness.Maximum = 20
        Me.TB_PipeThickness.Minimum = 1
        Me.TB_PipeThickness.Name = "TB_PipeThickness"
        Me.TB_PipeThickness.Size = New System.Drawing.Size(96, 23)
        Me.TB_PipeThickness.SmallChange = CType(1UI, UInteger)
        Me.TB_PipeThickness.TabIndex = 57
        Me.TB_PipeThickness.Tag = "12"
        Me.TB_PipeThickness.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.TB_PipeThickness.Value = 1
        '
        'LBL_PipeSize
        '
        Me.LBL_PipeSize.AutoSize = True
        Me.LBL_PipeSize.Location = New System.Drawing.Point(15, 30)
        Me.LBL_PipeSize.Name = "LBL_PipeSize"
        Me.LBL_PipeSize.Size = New System.Drawing.Size(83, 13)
        Me.LBL_PipeSize.TabIndex = 58
        Me.LBL_PipeSize.Text = "Pipe Thickness:"
        '
        'CHK_ShowBorders
        '
        Me.CHK_ShowBorders.AutoSize = True
        Me.CHK_ShowBorders.Location = New System.Drawing.Point(223, 5)
        Me.CHK_ShowBorders.Name = "CHK_ShowBorders"
        Me.CHK_ShowBorders.Size = New System.Drawing.Size(171, 17)
        Me.CHK_ShowBorders.TabIndex = 60
        Me.CHK_ShowBorders.Tag = "11"
        Me.CHK_ShowBorders.Text = "Borders between pipe sections"
        Me.CHK_ShowBorders.UseVisualStyleBackColor = True
        '
        'LBL_PipeSizeValue
        '
        Me.LBL_PipeSizeValue.AutoSize = True
        Me.LBL_PipeSizeValue.Location = New System.Drawing.Point(196, 30)
        Me.LBL_PipeSizeValue.Name = "LBL_PipeSizeValue"
        Me.LBL_PipeSizeValue.Size = New System.Drawing.Size(28, 13)
        Me.LBL_PipeSizeValue.TabIndex = 59
        Me.LBL_PipeSizeValue.Text = "# px"
        '
        'PNL_AnimScale
        '
        Me.PNL_AnimScale.Controls.Add(Me.chk_UseInvertedScale)
        Me.PNL_AnimScale.Controls.Add(Me.CHK_AutoScale)
        Me.PNL_AnimScale.Controls.Add(Me.IMG_HeatMap)
        Me.PNL_AnimScale.Controls.Add(Me.TXT_MinValue)
        Me.PNL_AnimScale.Controls.Add(Me.TXT_MaxValue)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_MinValue)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_MaxValue)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value1)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value2)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value3)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value4)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value5)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value6)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value7)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value9)
        Me.PNL_AnimScale.Controls.Add(Me.LBL_Value8)
        Me.PNL_AnimScale.Location = New System.Drawing.Point(460, 535)
        Me.PNL_AnimScale.Name = "PNL_AnimScale"
        Me.PNL_AnimScale.Size = New System.Drawing.Size(270, 252)
        Me.PNL_AnimScale.TabIndex = 157
        Me.PNL_AnimScale.Visible = False
        '
        'chk_UseInvertedScale
        '
        Me.chk_UseInvertedScale.AutoSize = True
        Me.chk_UseInvertedScale.Location = New System.Drawing.Point(149, 53)
        Me.chk_UseInvertedScale.Name = "chk_UseInvertedScale"
        Me.chk_UseInvertedScale.Size = New System.Drawing.Size(117, 17)
        Me.chk_UseInvertedScale.TabIndex = 49
        Me.chk_UseInvertedScale.Tag = "07"
        Me.chk_UseInvertedScale.Text = "Use Inverted Scale"
        Me.chk_UseInvertedScale.UseVisualStyleBackColor = True
        '
        'CHK_AutoScale
        '
        Me.CHK_AutoScale.AutoSize = True
        Me.CHK_AutoScale.Location = New System.Drawing.Point(149, 30)
        Me.CHK_AutoScale.Name = "CHK_AutoScale"
        Me.CHK_AutoScale.Size = New System.Drawing.Size(78, 17)
        Me.CHK_AutoScale.TabIndex = 48
        Me.CHK_AutoScale.Tag = "07"
        Me.CHK_AutoScale.Text = "Auto Scale"
        Me.CHK_AutoScale.UseVisualStyleBackColor = True
        '
        'IMG_HeatMap
        '
        Me.IMG_HeatMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.IMG_HeatMap.Image = My.Resources.Resources.HeatMap
        Me.IMG_HeatMap.Location = New System.Drawing.Point(15, 27)
        Me.IMG_HeatMap.Name = "IMG_HeatMap"
        Me.IMG_HeatMap.Size = New System.Drawing.Size(55, 205)
        Me.IMG_HeatMap.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IMG_HeatMap.TabIndex = 38
        Me.IMG_HeatMap.TabStop = False
        '
        'TXT_MinValue
        '
        Me.TXT_MinValue.Location = New System.Drawing.Point(77, 212)
        Me.TXT_MinValue.Name = "TXT_MinValue"
        Me.TXT_MinValue.Size = New System.Drawing.Size(65, 20)
        Me.TXT_MinValue.TabIndex = 34
        Me.TXT_MinValue.Tag = "09"
        '
        'TXT_MaxValue
        '
        Me.TXT_MaxValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxValue.Location = New System.Drawing.Point(76, 27)
        Me.TXT_MaxValue.Name = "TXT_MaxValue"
        Me.TXT_MaxValue.Size = New System.Drawing.Size(65, 20)
        Me.TXT_MaxValue.TabIndex = 35
        Me.TXT_MaxValue.Tag = "08"
        '
        'LBL_MinValue
        '
        Me.LBL_MinValue.Location = New System.Drawing.Point(17, 235)
        Me.LBL_MinValue.Name = "LBL_MinValue"
        Me.LBL_MinValue.Size = New System.Drawing.Size(51, 13)
        Me.LBL_MinValue.TabIndex = 36
        Me.LBL_MinValue.Text = "Minimum"
        Me.LBL_MinValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_MaxValue
        '
        Me.LBL_MaxValue.Location = New System.Drawing.Point(17, 10)
        Me.LBL_MaxValue.Name = "LBL_MaxValue"
        Me.LBL_MaxValue.Size = New System.Drawing.Size(51, 13)
        Me.LBL_MaxValue.TabIndex = 37
        Me.LBL_MaxValue.Text = "Maximum"
        Me.LBL_MaxValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LBL_Value1
        '
        Me.LBL_Value1.AutoSize = True
        Me.LBL_Value1.Location = New System.Drawing.Point(76, 50)
        Me.LBL_Value1.Name = "LBL_Value1"
        Me.LBL_Value1.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value1.TabIndex = 39
        Me.LBL_Value1.Text = "Value1"
        '
        'LBL_Value2
        '
        Me.LBL_Value2.AutoSize = True
        Me.LBL_Value2.Location = New System.Drawing.Point(76, 68)
        Me.LBL_Value2.Name = "LBL_Value2"
        Me.LBL_Value2.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value2.TabIndex = 40
        Me.LBL_Value2.Text = "Value2"
        '
        'LBL_Value3
        '
        Me.LBL_Value3.AutoSize = True
        Me.LBL_Value3.Location = New System.Drawing.Point(76, 86)
        Me.LBL_Value3.Name = "LBL_Value3"
        Me.LBL_Value3.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value3.TabIndex = 41
        Me.LBL_Value3.Text = "Value3"
        '
        'LBL_Value4
        '
        Me.LBL_Value4.AutoSize = True
        Me.LBL_Value4.Location = New System.Drawing.Point(76, 104)
        Me.LBL_Value4.Name = "LBL_Value4"
        Me.LBL_Value4.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value4.TabIndex = 42
        Me.LBL_Value4.Text = "Value4"
        '
        'LBL_Value5
        '
        Me.LBL_Value5.AutoSize = True
        Me.LBL_Value5.Location = New System.Drawing.Point(76, 123)
        Me.LBL_Value5.Name = "LBL_Value5"
        Me.LBL_Value5.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value5.TabIndex = 43
        Me.LBL_Value5.Text = "Value5"
        '
        'LBL_Value6
        '
        Me.LBL_Value6.AutoSize = True
        Me.LBL_Value6.Location = New System.Drawing.Point(76, 141)
        Me.LBL_Value6.Name = "LBL_Value6"
        Me.LBL_Value6.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value6.TabIndex = 44
        Me.LBL_Value6.Text = "Value6"
        '
        'LBL_Value7
        '
        Me.LBL_Value7.AutoSize = True
        Me.LBL_Value7.Location = New System.Drawing.Point(76, 159)
        Me.LBL_Value7.Name = "LBL_Value7"
        Me.LBL_Value7.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value7.TabIndex = 45
        Me.LBL_Value7.Text = "Value7"
        '
        'LBL_Value9
        '
        Me.LBL_Value9.AutoSize = True
        Me.LBL_Value9.Location = New System.Drawing.Point(76, 195)
        Me.LBL_Value9.Name = "LBL_Value9"
        Me.LBL_Value9.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value9.TabIndex = 47
        Me.LBL_Value9.Text = "Value9"
        '
        'LBL_Value8
        '
        Me.LBL_Value8.AutoSize = True
        Me.LBL_Value8.Location = New System.Drawing.Point(76, 177)
        Me.LBL_Value8.Name = "LBL_Value8"
        Me.LBL_Value8.Size = New System.Drawing.Size(40, 13)
        Me.LBL_Value8.TabIndex = 46
        Me.LBL_Value8.Text = "Value8"
        '
        'lbl_ParameterUnits
        '
        Me.lbl_ParameterUnits.Location = New System.Drawing.Point(237, 5)
        Me.lbl_ParameterUnits.Name = "lbl_ParameterUnits"
        Me.lbl_ParameterUnits.Size = New System.Drawing.Size(55, 13)
        Me.lbl_ParameterUnits.TabIndex = 34
        Me.lbl_ParameterUnits.Text = "Units:"
        Me.lbl_ParameterUnits.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Parameter
        '
        Me.LBL_Parameter.AutoSize = True
        Me.LBL_Parameter.Location = New System.Drawing.Point(12, 6)
        Me.LBL_Parameter.Name = "LBL_Parameter"
        Me.LBL_Parameter.Size = New System.Drawing.Size(58, 13)
        Me.LBL_Parameter.TabIndex = 32
        Me.LBL_Parameter.Text = "Parameter:"
        '
        'FRM_Data
        '
        Me.FRM_Data.Controls.Add(Me.OPT_DataType_Minimum)
        Me.FRM_Data.Controls.Add(Me.OPT_DataType_Maximum)
        Me.FRM_Data.Controls.Add(Me.OPT_DataType_Relative)
        Me.FRM_Data.Controls.Add(Me.OPT_DataType_Absolute)
        Me.FRM_Data.Location = New System.Drawing.Point(7, 5)
        Me.FRM_Data.Name = "FRM_Data"
        Me.FRM_Data.Size = New System.Drawing.Size(231, 63)
        Me.FRM_Data.TabIndex = 159
        Me.FRM_Data.TabStop = False
        Me.FRM_Data.Text = "Data Type"
        '
        'OPT_DataType_Minimum
        '
        Me.OPT_DataType_Minimum.AutoSize = True
        Me.OPT_DataType_Minimum.Location = New System.Drawing.Point(125, 39)
        Me.OPT_DataType_Minimum.Name = "OPT_DataType_Minimum"
        Me.OPT_DataType_Minimum.Size = New System.Drawing.Size(101, 17)
        Me.OPT_DataType_Minimum.TabIndex = 7
        Me.OPT_DataType_Minimum.TabStop = True
        Me.OPT_DataType_Minimum.Tag = "04"
        Me.OPT_DataType_Minimum.Text = "Minimum Values"
        Me.OPT_DataType_Minimum.UseVisualStyleBackColor = True
        '
        'OPT_DataType_Maximum
        '
        Me.OPT_DataType_Maximum.AutoSize = True
        Me.OPT_DataType_Maximum.Location = New System.Drawing.Point(125, 19)
        Me.OPT_DataType_Maximum.Name = "OPT_DataType_Maximum"
        Me.OPT_DataType_Maximum.Size = New System.Drawing.Size(104, 17)
        Me.OPT_DataType_Maximum.TabIndex = 6
        Me.OPT_DataType_Maximum.TabStop = True
        Me.OPT_DataType_Maximum.Tag = "03"
        Me.OPT_DataType_Maximum.Text = "Maximum Values"
        Me.OPT_DataType_Maximum.UseVisualStyleBackColor = True
        '
        'OPT_DataType_Relative
        '
        Me.OPT_DataType_Relative.AutoSize = True
        Me.OPT_DataType_Relative.Location = New System.Drawing.Point(11, 39)
        Me.OPT_DataType_Relative.Name = "OPT_DataType_Relative"
        Me.OPT_DataType_Relative.Size = New System.Drawing.Size(109, 17)
        Me.OPT_DataType_Relative.TabIndex = 5
        Me.OPT_DataType_Relative.TabStop = True
        Me.OPT_DataType_Relative.Tag = "02"
        Me.OPT_DataType_Relative.Text = "Relative Changes"
        Me.OPT_DataType_Relative.UseVisualStyleBackColor = True
        '
        'OPT_DataType_Absolute
        '
        Me.OPT_DataType_Absolute.AutoSize = True
        Me.OPT_DataType_Absolute.Location = New System.Drawing.Point(11, 19)
        Me.OPT_DataType_Absolute.Name = "OPT_DataType_Absolute"
        Me.OPT_DataType_Absolute.Size = New System.Drawing.Size(101, 17)
        Me.OPT_DataType_Absolute.TabIndex = 4
        Me.OPT_DataType_Absolute.TabStop = True
        Me.OPT_DataType_Absolute.Tag = "01"
        Me.OPT_DataType_Absolute.Text = "Absolute Values"
        Me.OPT_DataType_Absolute.UseVisualStyleBackColor = True
        '
        'PNL_AnimSettings
        '
        Me.PNL_AnimSettings.Controls.Add(Me.PIC_PipesCannotAnimateInfo)
        Me.PNL_AnimSettings.Controls.Add(Me.LBL_PipesCannotAnimate)
        Me.PNL_AnimSettings.Controls.Add(Me.FRM_Data)
        Me.PNL_AnimSettings.Controls.Add(Me.FRM_Colors)
        Me.PNL_AnimSettings.Controls.Add(Me.FRM_Parameter)
        Me.PNL_AnimSettings.Location = New System.Drawing.Point(20, 547)
        Me.PNL_AnimSettings.Name = "PNL_AnimSettings"
        Me.PNL_AnimSettings.Size = New System.Drawing.Size(409, 240)
        Me.PNL_AnimSettings.TabIndex = 160
        Me.PNL_AnimSettings.Visible = False
        '
        'PIC_PipesCannotAnimateInfo
        '
        Me.PIC_PipesCannotAnimateInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_PipesCannotAnimateInfo.Image = My.Resources.Resources.aft16_warning_yellowTriangle
        Me.PIC_PipesCannotAnimateInfo.Location = New System.Drawing.Point(244, 31)
        Me.PIC_PipesCannotAnimateInfo.Name = "PIC_PipesCannotAnimateInfo"
        Me.PIC_PipesCannotAnimateInfo.Size = New System.Drawing.Size(21, 16)
        Me.PIC_PipesCannotAnimateInfo.TabIndex = 161
        Me.PIC_PipesCannotAnimateInfo.TabStop = False
        Me.PIC_PipesCannotAnimateInfo.Visible = False
        '
        'LBL_PipesCannotAnimate
        '
        Me.LBL_PipesCannotAnimate.ForeColor = System.Drawing.Color.Blue
        Me.LBL_PipesCannotAnimate.Location = New System.Drawing.Point(265, 27)
        Me.LBL_PipesCannotAnimate.Name = "LBL_PipesCannotAnimate"
        Me.LBL_PipesCannotAnimate.Size = New System.Drawing.Size(114, 27)
        Me.LBL_PipesCannotAnimate.TabIndex = 160
        Me.LBL_PipesCannotAnimate.Text = "Some pipes cannot be animated."
        Me.LBL_PipesCannotAnimate.Visible = False
        '
        'FRM_Parameter
        '
        Me.FRM_Parameter.Controls.Add(Me.lbl_ParameterUnits)
        Me.FRM_Parameter.Controls.Add(Me.CMB_AnimParameter)
        Me.FRM_Parameter.Controls.Add(Me.LBL_Parameter)
        Me.FRM_Parameter.Controls.Add(Me.CMB_ParameterUnits)
        Me.FRM_Parameter.Location = New System.Drawing.Point(3, 181)
        Me.FRM_Parameter.Name = "FRM_Parameter"
        Me.FRM_Parameter.Size = New System.Drawing.Size(403, 54)
        Me.FRM_Parameter.TabIndex = 156
        '
        'CMB_AnimParameter
        '
        Me.CMB_AnimParameter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AnimParameter.FormattingEnabled = True
        Me.CMB_AnimParameter.Location = New System.Drawing.Point(12, 25)
        Me.CMB_AnimParameter.Name = "CMB_AnimParameter"
        Me.CMB_AnimParameter.Size = New System.Drawing.Size(240, 21)
        Me.CMB_AnimParameter.Sorted = True
        Me.CMB_AnimParameter.TabIndex = 31
        Me.CMB_AnimParameter.Tag = "05"
        '
        'CMB_ParameterUnits
        '
        Me.CMB_ParameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParameterUnits.FormattingEnabled = True
        Me.CMB_ParameterUnits.Location = New System.Drawing.Point(260, 25)
        Me.CMB_ParameterUnits.Name = "CMB_ParameterUnits"
        Me.CMB_ParameterUnits.Size = New System.Drawing.Size(104, 21)
        Me.CMB_ParameterUnits.TabIndex = 33
        Me.CMB_ParameterUnits.Tag = "06"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 30000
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
        Me.btnSelectSpcPipes.UseVisualStyleBackColor = False
        '
        'TAB_ColorMap
        '
        Me.TAB_ColorMap.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ColorMap.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ColorMap.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_ColorMap.Name = "TAB_ColorMap"
        Me.TAB_ColorMap.Size = New System.Drawing.Size(757, 497)
        Me.TAB_ColorMap.TabVisible = True
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(1, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(895, 590)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'TAB_ShowSelected
        '
        Me.TAB_ShowSelected.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ShowSelected.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ShowSelected.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_ShowSelected.Name = "TAB_ShowSelected"
        Me.TAB_ShowSelected.Size = New System.Drawing.Size(757, 497)
        Me.TAB_ShowSelected.TabVisible = True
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
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(1119, 738)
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
        Me.pnlGRDJct.Controls.Add(Me.Panel3)
        Me.pnlGRDJct.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlGRDJct.Location = New System.Drawing.Point(0, 92)
        Me.pnlGRDJct.Name = "pnlGRDJct"
        Me.pnlGRDJct.Size = New System.Drawing.Size(338, 296)
        Me.pnlGRDJct.TabIndex = 110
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
        Me.OPT_DisplayJcts_All.UseVisualStyleBackColor = False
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
        Me.pnlGRDPipe.Controls.Add(Me.Panel4)
        Me.pnlGRDPipe.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlGRDPipe.Location = New System.Drawing.Point(0, 92)
        Me.pnlGRDPipe.Name = "pnlGRDPipe"
        Me.pnlGRDPipe.Size = New System.Drawing.Size(338, 296)
        Me.pnlGRDPipe.TabIndex = 109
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
        Me.OPT_DisplayPipes_All.UseVisualStyleBackColor = False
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
        Me.TAB_GeneralDisplay.Size = New System.Drawing.Size(757, 497)
        Me.TAB_GeneralDisplay.TabVisible = True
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
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(895, 594)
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
        'LBL_Digits
        '
        Me.LBL_Digits.AutoSize = True
        Me.LBL_Digits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Digits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Digits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Digits.Location = New System.Drawing.Point(16, 21)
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
        Me.TAB_DisplayParameters.Size = New System.Drawing.Size(757, 497)
        Me.TAB_DisplayParameters.TabVisible = True
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(1120, 738)
        Me._FRM_TabFolder_0.TabIndex = 0
        '
        'WorkspaceLayers_ColorMap_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.PNL_AnimScale)
        Me.Controls.Add(Me.PNL_AnimSettings)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.BTN_DefaultLocation)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Location = New System.Drawing.Point(128, 148)
        Me.MaximumSize = New System.Drawing.Size(823, 999)
        Me.MinimumSize = New System.Drawing.Size(823, 396)
        Me.Name = "WorkspaceLayers_ColorMap_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(823, 793)
        Me.cmParams.ResumeLayout(False)
        Me.GroupBoxDataOptions.ResumeLayout(False)
        Me.GroupBoxDataOptions.PerformLayout()
        CType(Me.GRD_AvailableParameters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_Undefined, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GrpBoxAutoColorMap.ResumeLayout(False)
        Me.PNL_ColorMapGrid.ResumeLayout(False)
        CType(Me.GRD_ColorMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_GridInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_UserDefined, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_MapOptions.ResumeLayout(False)
        Me.FRM_MapOptions.PerformLayout()
        Me.mSelectedParams.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.PNL_ColorMapSettings.ResumeLayout(False)
        Me.FRM_MapOrAnimation.ResumeLayout(False)
        Me.FRM_MapOrAnimation.PerformLayout()
        CType(Me.PIC_AnimOutputWarning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Colors.ResumeLayout(False)
        Me.FRM_Colors.PerformLayout()
        Me.PNL_AnimScale.ResumeLayout(False)
        Me.PNL_AnimScale.PerformLayout()
        CType(Me.IMG_HeatMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Data.ResumeLayout(False)
        Me.FRM_Data.PerformLayout()
        Me.PNL_AnimSettings.ResumeLayout(False)
        CType(Me.PIC_PipesCannotAnimateInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Parameter.ResumeLayout(False)
        Me.FRM_Parameter.PerformLayout()
        Me.TAB_ColorMap.ResumeLayout(False)
        Me.TAB_ShowSelected.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRA_ShowJcts.ResumeLayout(False)
        Me.FRA_ShowJcts.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.pnlGRDJct.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.FRA_ShowPipes.ResumeLayout(False)
        Me.FRA_ShowPipes.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.pnlGRDPipe.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.TAB_GeneralDisplay.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_BackColor.ResumeLayout(False)
        Me.FRM_Font.ResumeLayout(False)
        Me.FRM_NumberFormat.ResumeLayout(False)
        Me.FRM_NumberFormat.PerformLayout()
        Me.TAB_DisplayParameters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
