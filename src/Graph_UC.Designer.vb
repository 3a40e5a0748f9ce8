Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RangeControlRange1 As DevExpress.XtraEditors.RangeControlRange = New DevExpress.XtraEditors.RangeControlRange()
        Dim SwiftPlotDiagram1 As DevExpress.XtraCharts.SwiftPlotDiagram = New DevExpress.XtraCharts.SwiftPlotDiagram()
        Dim Series1 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SwiftPlotSeriesView1 As DevExpress.XtraCharts.SwiftPlotSeriesView = New DevExpress.XtraCharts.SwiftPlotSeriesView()
        Dim Series2 As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series()
        Dim SwiftPlotSeriesView2 As DevExpress.XtraCharts.SwiftPlotSeriesView = New DevExpress.XtraCharts.SwiftPlotSeriesView()
        Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Graph_UC))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3})
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node5")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node6")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node7")
        Dim TreeNode8 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node8")
        Dim TreeNode9 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1", New System.Windows.Forms.TreeNode() {TreeNode5, TreeNode6, TreeNode7, TreeNode8})
        Dim TreeNode10 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node1")
        Dim TreeNode11 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node2")
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node3")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node0", New System.Windows.Forms.TreeNode() {TreeNode10, TreeNode11, TreeNode12})
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node5")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node6")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node7")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Node4", New System.Windows.Forms.TreeNode() {TreeNode14, TreeNode15, TreeNode16})
        Me.RangeControl1 = New DevExpress.XtraEditors.RangeControl()
        Me.GRA_Data = New DevExpress.XtraCharts.ChartControl()
        Me.LBL_TimeStep = New System.Windows.Forms.Label()
        Me.LBL_TimeStepHeader = New System.Windows.Forms.Label()
        Me.LBL_Time = New System.Windows.Forms.Label()
        Me.LBL_TimeHeader = New System.Windows.Forms.Label()
        Me.BTN_DefaultSpeed = New System.Windows.Forms.Button()
        Me.btnError = New System.Windows.Forms.Button()
        Me.BTN_Play = New System.Windows.Forms.Button()
        Me.BTN_Record = New System.Windows.Forms.Button()
        Me.btn_Stop = New System.Windows.Forms.Button()
        Me.BTN_Pause = New System.Windows.Forms.Button()
        Me.BTN_NextStep = New System.Windows.Forms.Button()
        Me.BTN_PreviousStep = New System.Windows.Forms.Button()
        Me.lblAnimation = New System.Windows.Forms.Label()
        Me.lstData = New System.Windows.Forms.TreeView()
        Me.pnlScale = New System.Windows.Forms.Panel()
        Me.chkLogarithmic = New System.Windows.Forms.CheckBox()
        Me.txtMinor = New System.Windows.Forms.TextBox()
        Me.txtMajor = New System.Windows.Forms.TextBox()
        Me.txtMax = New System.Windows.Forms.TextBox()
        Me.txtMin = New System.Windows.Forms.TextBox()
        Me.chkAutoScale = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblLogarithmic = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlText = New System.Windows.Forms.Panel()
        Me.txtGr = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFont = New System.Windows.Forms.Panel()
        Me.tbL = New AFTTrackBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblFont = New System.Windows.Forms.Label()
        Me.pnlLegend = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.caBR = New AFTContentAlign()
        Me.caMC = New AFTContentAlign()
        Me.caBL = New AFTContentAlign()
        Me.caTR = New AFTContentAlign()
        Me.caMR = New AFTContentAlign()
        Me.caML = New AFTContentAlign()
        Me.caTL = New AFTContentAlign()
        Me.caTC = New AFTContentAlign()
        Me.caBC = New AFTContentAlign()
        Me.pnlGraph = New System.Windows.Forms.Panel()
        Me.pnlLegendPop = New System.Windows.Forms.Panel()
        Me.chkShowScenarioPath = New System.Windows.Forms.CheckBox()
        Me.chkHiLiteScenarioPath = New System.Windows.Forms.CheckBox()
        Me.btnLegendOrientation = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnResetDefaultsLegend = New System.Windows.Forms.Button()
        Me.pnlFontSizeLegend = New System.Windows.Forms.Panel()
        Me.chkShowCheckBoxes = New System.Windows.Forms.CheckBox()
        Me.chkShowLegend = New System.Windows.Forms.CheckBox()
        Me.lblError = New System.Windows.Forms.Panel()
        Me.lblErrorInternal = New System.Windows.Forms.Label()
        Me.lstError = New System.Windows.Forms.TreeView()
        Me.ilErrors = New System.Windows.Forms.ImageList(Me.components)
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.panelData = New System.Windows.Forms.Panel()
        Me.pnlTimeOptions = New System.Windows.Forms.Panel()
        Me.pnlFontSizeTime = New System.Windows.Forms.Panel()
        Me.pnlFontTime = New System.Windows.Forms.Panel()
        Me.tblTime = New AFTTrackBar()
        Me.lblFontTime = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnResetDefaultTime = New System.Windows.Forms.Button()
        Me.chkShowTime = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlTextScale = New System.Windows.Forms.Panel()
        Me.btnResetDefaultsText = New System.Windows.Forms.Button()
        Me.pnlFontSizeTextScale = New System.Windows.Forms.Panel()
        Me.pnlTimeDecimals = New System.Windows.Forms.Panel()
        Me.tbTimeDecimals = New AFTTrackBar()
        Me.lblTimeDecimals = New System.Windows.Forms.Label()
        Me.pnlMultiGraph = New System.Windows.Forms.Panel()
        Me.FRM_Animation = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnl_Step = New System.Windows.Forms.Panel()
        Me.sld_AnimateTime = New AFTTrackBar()
        Me.pnl_TimeSpeed = New System.Windows.Forms.Panel()
        Me.pnl_Speed = New System.Windows.Forms.Panel()
        Me.sld_AnimateSpeed = New AFTTrackBar()
        Me.LBL_Slower = New System.Windows.Forms.Label()
        Me.LBL_Faster = New System.Windows.Forms.Label()
        Me.pnl_Time = New System.Windows.Forms.Panel()
        Me.Tim_GraphGuide = New System.Windows.Forms.Timer(Me.components)
        Me.TimRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTime = New System.Windows.Forms.Panel()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsb_Graph_Results = New DevExpress.XtraBars.Bar()
        Me.tb_GR_SelectGraphData = New AFTBarButtonItem()
        Me.tb_GR_Copy = New AFTBarButtonItem()
        Me.tb_GR_CopyData = New AFTBarButtonItem()
        Me.cmCopyData = New AFTBarSubItem()
        Me.tb_gr_CopyDataMenu = New AFTBarButtonItem()
        Me.tb_gr_CopyDataandHeaders = New AFTBarButtonItem()
        Me.tb_gr_ShowData = New AFTBarButtonItem()
        Me.tb_Gr_Label = New AFTBarButtonItem()
        Me.tb_gr_ShowPointMarkers = New AFTBarButtonItem()
        Me.tb_GR_Legend = New AFTBarButtonItem()
        Me.tb_gr_LegendShowCheckMarks = New AFTBarButtonItem()
        Me.tb_gr_CrossHair = New AFTBarButtonItem()
        Me.tb_gr_ShowRangeFinder = New AFTBarButtonItem()
        Me.tb_Gr_ShowJctOverlay = New AFTBarButtonItem()
        Me.tb_gr_Zoom100 = New AFTBarButtonItem()
        Me.cmFormat = New AFTBarSubItem()
        Me.tb_gr_FormatQuick = New AFTBarButtonItem()
        Me.tb_Gr_FmtTitle = New AFTBarButtonItem()
        Me.tb_Gr_FmtAxisX = New AFTBarButtonItem()
        Me.tb_gr_FmtAxisY = New AFTBarButtonItem()
        Me.tb_gr_FmtAxisY2 = New AFTBarButtonItem()
        Me.tb_gr_FmtLegend = New AFTBarButtonItem()
        Me.tb_gr_FmtPlotLines = New AFTBarButtonItem()
        Me.tb_gr_BackColor = New AFTBarButtonItem()
        Me.tb_gr_FontGet = New AFTBarButtonItem()
        Me.tb_ResetLast = New AFTBarButtonItem()
        Me.tb_ResetDefault = New AFTBarButtonItem()
        Me.tb_gr_TimeShow = New AFTBarButtonItem()
        Me.tb_gr_SaveAs = New AFTBarButtonItem()
        Me.tb_gr_Save = New AFTBarButtonItem()
        Me.tb_gr_SaveOverwrite = New AFTBarButtonItem()
        Me.tb_gr_GraphGuide = New AFTBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.cmGraph = New AFTBarSubItem()
        Me.tb_gr_ManageJunctionLabels = New AFTBarButtonItem()
        Me.cmGraphObject = New AFTBarSubItem()
        Me.tb_gr_Text = New AFTBarButtonItem()
        Me.tb_gr_Font = New AFTBarButtonItem()
        Me.tb_gr_Scale = New AFTBarButtonItem()
        Me.tb_gr_LegendAlign = New AFTBarButtonItem()
        Me.tb_gr_LegendDirection = New AFTBarButtonItem()
        Me.cmAnnot = New AFTBarSubItem()
        Me.tb_gr_DeleteAnnot = New AFTBarButtonItem()
        Me.tb_gr_CreateAnnotationforPoint = New AFTBarButtonItem()
        Me.tb_gr_AddToPFATable = New AFTBarButtonItem()
        Me.tb_gr_RemoveFromPFATable = New AFTBarButtonItem()
        Me.cmData = New AFTBarSubItem()
        Me.tb_gr_FindMaximum = New AFTBarButtonItem()
        Me.tb_gr_FindMinimum = New AFTBarButtonItem()
        Me.tb_gr_CopyPoint = New AFTBarButtonItem()
        Me.tb_gr_CopySeries = New AFTBarButtonItem()
        Me.cmTimeLabel = New AFTBarSubItem()
        Me.cmPFA = New AFTBarSubItem()
        Me.cmJunction = New AFTBarSubItem()
        Me.tb_gr_RemoveJunctionLabel = New AFTBarButtonItem()
        Me.tb_gr_timeUnits = New AFTBarSubItem()
        Me.tb_gr_Series = New AFTBarButtonItem()
        Me.tb_gr_FormatDetail = New AFTBarButtonItem()
        Me.tb_gr_showhide = New AFTBarButtonItem()
        Me.tb_gr_AddNewTab = New AFTBarButtonItem()
        Me.tbtest = New AFTBarButtonItem()
        Me.tb_gr_ShowHeader = New AFTBarButtonItem()
        Me.tb_gr_TimeReset = New AFTBarButtonItem()
        Me.tb_gr_GenerationDetails = New AFTBarButtonItem()
        Me.tb_gr_ExportExcel = New AFTBarButtonItem()
        Me.tb_gr_timeFontSize = New AFTBarButtonItem()
        Me.tb_gr_TimeDecimals = New AFTBarButtonItem()
        Me.tb_gr_TimeDecimalPlaces = New AFTBarButtonItem()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.cmCopyDatasi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmGraphsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmGraphObjectsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmAnnotsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmFormatsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmDatasi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmTimeLabelsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmPFAsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.cmJunctionsi = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tt_graph = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerRightMouseDown = New System.Windows.Forms.Timer(Me.components)
        Me.TIM_Focus = New System.Windows.Forms.Timer(Me.components)
        CType(Me.RangeControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRA_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SwiftPlotDiagram1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SwiftPlotSeriesView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(SwiftPlotSeriesView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlScale.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlText.SuspendLayout()
        Me.pnlFont.SuspendLayout()
        Me.pnlLegend.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlGraph.SuspendLayout()
        Me.pnlLegendPop.SuspendLayout()
        Me.lblError.SuspendLayout()
        Me.panelData.SuspendLayout()
        Me.pnlTimeOptions.SuspendLayout()
        Me.pnlFontSizeTime.SuspendLayout()
        Me.pnlFontTime.SuspendLayout()
        Me.pnlTextScale.SuspendLayout()
        Me.pnlFontSizeTextScale.SuspendLayout()
        Me.pnlTimeDecimals.SuspendLayout()
        Me.pnlMultiGraph.SuspendLayout()
        Me.FRM_Animation.SuspendLayout()
        Me.pnl_Step.SuspendLayout()
        Me.pnl_TimeSpeed.SuspendLayout()
        Me.pnl_Speed.SuspendLayout()
        Me.pnl_Time.SuspendLayout()
        Me.pnlTime.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmCopyDatasi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmGraphsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmGraphObjectsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmAnnotsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmFormatsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmDatasi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmTimeLabelsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmPFAsi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmJunctionsi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RangeControl1
        '
        Me.RangeControl1.Client = Me.GRA_Data
        Me.RangeControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RangeControl1.Location = New System.Drawing.Point(0, 447)
        Me.RangeControl1.Name = "RangeControl1"
        RangeControlRange1.Maximum = 9.6R
        RangeControlRange1.Minimum = -0.6R
        RangeControlRange1.Owner = Me.RangeControl1
        Me.RangeControl1.SelectedRange = RangeControlRange1
        Me.RangeControl1.Size = New System.Drawing.Size(971, 90)
        Me.RangeControl1.TabIndex = 4
        Me.RangeControl1.Text = "RangeControl1"
        Me.RangeControl1.Visible = False
        Me.RangeControl1.VisibleRangeMaximumScaleFactor = 1.0R
        '
        'GRA_Data
        '
        Me.GRA_Data.AppearanceNameSerializable = "Pastel Kit"
        Me.GRA_Data.BackColor = System.Drawing.Color.White
        Me.GRA_Data.BorderOptions.Color = System.Drawing.Color.White
        Me.GRA_Data.BorderOptions.Visibility = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_Data.CacheToMemory = True
        Me.GRA_Data.CrosshairEnabled = DevExpress.Utils.DefaultBoolean.[False]
        Me.GRA_Data.CrosshairOptions.CrosshairLabelMode = DevExpress.XtraCharts.CrosshairLabelMode.ShowForNearestSeries
        Me.GRA_Data.CrosshairOptions.ShowArgumentLine = False
        SwiftPlotDiagram1.AxisX.VisibleInPanesSerializable = "-1"
        SwiftPlotDiagram1.AxisX.VisualRange.Auto = False
        SwiftPlotDiagram1.AxisX.VisualRange.MaxValueSerializable = "9"
        SwiftPlotDiagram1.AxisX.VisualRange.MinValueSerializable = "0"
        SwiftPlotDiagram1.AxisY.VisibleInPanesSerializable = "-1"
        Me.GRA_Data.Diagram = SwiftPlotDiagram1
        Me.GRA_Data.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRA_Data.Legend.AlignmentHorizontal = DevExpress.XtraCharts.LegendAlignmentHorizontal.Right
        Me.GRA_Data.Legend.AlignmentVertical = DevExpress.XtraCharts.LegendAlignmentVertical.Bottom
        Me.GRA_Data.Legend.Font = New System.Drawing.Font("Tahoma", 10.0!)
        Me.GRA_Data.Legend.Name = "Default Legend"
        Me.GRA_Data.Legend.TextColor = System.Drawing.Color.DimGray
        Me.GRA_Data.Legend.Visibility = DevExpress.Utils.DefaultBoolean.[True]
        Me.GRA_Data.Location = New System.Drawing.Point(0, 0)
        Me.GRA_Data.Name = "GRA_Data"
        Me.GRA_Data.Padding.Bottom = 20
        Me.GRA_Data.Padding.Left = 20
        Me.GRA_Data.Padding.Right = 20
        Me.GRA_Data.Padding.Top = 20
        Me.GRA_Data.RightToLeft = System.Windows.Forms.RightToLeft.No
        Series1.Name = "Series 1"
        Series1.View = SwiftPlotSeriesView1
        Series2.Name = "Series 2"
        Series2.View = SwiftPlotSeriesView2
        Me.GRA_Data.SeriesSerializable = New DevExpress.XtraCharts.Series() {Series1, Series2}
        Me.GRA_Data.Size = New System.Drawing.Size(971, 447)
        Me.GRA_Data.TabIndex = 0
        ChartTitle1.EnableAntialiasing = DevExpress.Utils.DefaultBoolean.[False]
        ChartTitle1.Font = New System.Drawing.Font("Tahoma", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartTitle1.Text = ""
        ChartTitle1.TextColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.GRA_Data.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
        '
        'LBL_TimeStep
        '
        Me.LBL_TimeStep.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_TimeStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeStep.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_TimeStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeStep.Location = New System.Drawing.Point(151, 4)
        Me.LBL_TimeStep.Name = "LBL_TimeStep"
        Me.LBL_TimeStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeStep.Size = New System.Drawing.Size(36, 15)
        Me.LBL_TimeStep.TabIndex = 3
        Me.LBL_TimeStep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_TimeStepHeader
        '
        Me.LBL_TimeStepHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeStepHeader.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_TimeStepHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeStepHeader.Location = New System.Drawing.Point(114, 4)
        Me.LBL_TimeStepHeader.Name = "LBL_TimeStepHeader"
        Me.LBL_TimeStepHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeStepHeader.Size = New System.Drawing.Size(37, 15)
        Me.LBL_TimeStepHeader.TabIndex = 2
        Me.LBL_TimeStepHeader.Text = "Step:"
        Me.LBL_TimeStepHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Time
        '
        Me.LBL_Time.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_Time.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Time.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_Time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Time.Location = New System.Drawing.Point(37, 4)
        Me.LBL_Time.MinimumSize = New System.Drawing.Size(57, 15)
        Me.LBL_Time.Name = "LBL_Time"
        Me.LBL_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Time.Size = New System.Drawing.Size(77, 15)
        Me.LBL_Time.TabIndex = 1
        Me.LBL_Time.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LBL_TimeHeader
        '
        Me.LBL_TimeHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeHeader.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_TimeHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeHeader.Location = New System.Drawing.Point(3, 4)
        Me.LBL_TimeHeader.Name = "LBL_TimeHeader"
        Me.LBL_TimeHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeHeader.Size = New System.Drawing.Size(34, 15)
        Me.LBL_TimeHeader.TabIndex = 0
        Me.LBL_TimeHeader.Text = "Time:"
        Me.LBL_TimeHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BTN_DefaultSpeed
        '
        Me.BTN_DefaultSpeed.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DefaultSpeed.Dock = System.Windows.Forms.DockStyle.Right
        Me.BTN_DefaultSpeed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DefaultSpeed.Location = New System.Drawing.Point(337, 0)
        Me.BTN_DefaultSpeed.Name = "BTN_DefaultSpeed"
        Me.BTN_DefaultSpeed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DefaultSpeed.Size = New System.Drawing.Size(50, 23)
        Me.BTN_DefaultSpeed.TabIndex = 2
        Me.BTN_DefaultSpeed.Text = "Default"
        Me.BTN_DefaultSpeed.UseVisualStyleBackColor = False
        '
        'btnError
        '
        Me.btnError.BackColor = System.Drawing.Color.White
        Me.btnError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnError.Image = My.Resources.Resources.aft16_warning_yellowTriangle
        Me.btnError.Location = New System.Drawing.Point(608, 65)
        Me.btnError.Name = "btnError"
        Me.btnError.Size = New System.Drawing.Size(28, 25)
        Me.btnError.TabIndex = 2
        Me.btnError.UseVisualStyleBackColor = False
        '
        'BTN_Play
        '
        Me.BTN_Play.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Play.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Play.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Play.Image = CType(resources.GetObject("BTN_Play.Image"), System.Drawing.Image)
        Me.BTN_Play.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Play.Location = New System.Drawing.Point(0, 2)
        Me.BTN_Play.Margin = New System.Windows.Forms.Padding(0)
        Me.BTN_Play.Name = "BTN_Play"
        Me.BTN_Play.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Play.Size = New System.Drawing.Size(53, 26)
        Me.BTN_Play.TabIndex = 0
        Me.BTN_Play.Text = "Play"
        Me.BTN_Play.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_Play.UseVisualStyleBackColor = False
        '
        'BTN_Record
        '
        Me.BTN_Record.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Record.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Record.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Record.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Record.Image = CType(resources.GetObject("BTN_Record.Image"), System.Drawing.Image)
        Me.BTN_Record.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Record.Location = New System.Drawing.Point(53, 2)
        Me.BTN_Record.Margin = New System.Windows.Forms.Padding(0)
        Me.BTN_Record.Name = "BTN_Record"
        Me.BTN_Record.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Record.Size = New System.Drawing.Size(68, 26)
        Me.BTN_Record.TabIndex = 1
        Me.BTN_Record.Text = "Record"
        Me.BTN_Record.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_Record.UseVisualStyleBackColor = False
        '
        'btn_Stop
        '
        Me.btn_Stop.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_Stop.Image = CType(resources.GetObject("btn_Stop.Image"), System.Drawing.Image)
        Me.btn_Stop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_Stop.Location = New System.Drawing.Point(121, 2)
        Me.btn_Stop.Margin = New System.Windows.Forms.Padding(0)
        Me.btn_Stop.Name = "btn_Stop"
        Me.btn_Stop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_Stop.Size = New System.Drawing.Size(57, 26)
        Me.btn_Stop.TabIndex = 2
        Me.btn_Stop.Text = "Stop"
        Me.btn_Stop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btn_Stop.UseVisualStyleBackColor = False
        '
        'BTN_Pause
        '
        Me.BTN_Pause.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Pause.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Pause.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Pause.Image = CType(resources.GetObject("BTN_Pause.Image"), System.Drawing.Image)
        Me.BTN_Pause.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Pause.Location = New System.Drawing.Point(178, 2)
        Me.BTN_Pause.Margin = New System.Windows.Forms.Padding(0)
        Me.BTN_Pause.Name = "BTN_Pause"
        Me.BTN_Pause.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Pause.Size = New System.Drawing.Size(63, 26)
        Me.BTN_Pause.TabIndex = 3
        Me.BTN_Pause.Text = "Pause"
        Me.BTN_Pause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_Pause.UseVisualStyleBackColor = False
        '
        'BTN_NextStep
        '
        Me.BTN_NextStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_NextStep.Dock = System.Windows.Forms.DockStyle.Right
        Me.BTN_NextStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_NextStep.Image = CType(resources.GetObject("BTN_NextStep.Image"), System.Drawing.Image)
        Me.BTN_NextStep.Location = New System.Drawing.Point(108, 3)
        Me.BTN_NextStep.Name = "BTN_NextStep"
        Me.BTN_NextStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_NextStep.Size = New System.Drawing.Size(23, 20)
        Me.BTN_NextStep.TabIndex = 2
        Me.BTN_NextStep.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_NextStep.UseVisualStyleBackColor = False
        '
        'BTN_PreviousStep
        '
        Me.BTN_PreviousStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_PreviousStep.Dock = System.Windows.Forms.DockStyle.Left
        Me.BTN_PreviousStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_PreviousStep.Image = CType(resources.GetObject("BTN_PreviousStep.Image"), System.Drawing.Image)
        Me.BTN_PreviousStep.Location = New System.Drawing.Point(3, 3)
        Me.BTN_PreviousStep.Name = "BTN_PreviousStep"
        Me.BTN_PreviousStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_PreviousStep.Size = New System.Drawing.Size(22, 20)
        Me.BTN_PreviousStep.TabIndex = 0
        Me.BTN_PreviousStep.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_PreviousStep.UseVisualStyleBackColor = False
        '
        'lblAnimation
        '
        Me.lblAnimation.AutoSize = True
        Me.lblAnimation.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAnimation.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnimation.Location = New System.Drawing.Point(897, 285)
        Me.lblAnimation.Name = "lblAnimation"
        Me.lblAnimation.Padding = New System.Windows.Forms.Padding(4)
        Me.lblAnimation.Size = New System.Drawing.Size(68, 34)
        Me.lblAnimation.TabIndex = 3
        Me.lblAnimation.Text = "Time:"
        Me.lblAnimation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblAnimation.Visible = False
        '
        'lstData
        '
        Me.lstData.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstData.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstData.HideSelection = False
        Me.lstData.Indent = 10
        Me.lstData.Location = New System.Drawing.Point(0, 1)
        Me.lstData.Name = "lstData"
        TreeNode1.Name = "Node2"
        TreeNode1.Text = "Node2"
        TreeNode2.Name = "Node3"
        TreeNode2.Text = "Node3"
        TreeNode3.Name = "Node4"
        TreeNode3.Text = "Node4"
        TreeNode4.Name = "Node0"
        TreeNode4.Text = "Node0"
        TreeNode5.Name = "Node5"
        TreeNode5.Text = "Node5"
        TreeNode6.Name = "Node6"
        TreeNode6.Text = "Node6"
        TreeNode7.Name = "Node7"
        TreeNode7.Text = "Node7"
        TreeNode8.Name = "Node8"
        TreeNode8.Text = "Node8"
        TreeNode9.Name = "Node1"
        TreeNode9.Text = "Node1"
        Me.lstData.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode4, TreeNode9})
        Me.lstData.Size = New System.Drawing.Size(163, 536)
        Me.lstData.TabIndex = 0
        '
        'pnlScale
        '
        Me.pnlScale.BackColor = System.Drawing.Color.Transparent
        Me.pnlScale.Controls.Add(Me.chkLogarithmic)
        Me.pnlScale.Controls.Add(Me.txtMinor)
        Me.pnlScale.Controls.Add(Me.txtMajor)
        Me.pnlScale.Controls.Add(Me.txtMax)
        Me.pnlScale.Controls.Add(Me.txtMin)
        Me.pnlScale.Controls.Add(Me.chkAutoScale)
        Me.pnlScale.Controls.Add(Me.Label6)
        Me.pnlScale.Controls.Add(Me.Panel5)
        Me.pnlScale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlScale.Location = New System.Drawing.Point(0, 60)
        Me.pnlScale.Name = "pnlScale"
        Me.pnlScale.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlScale.Size = New System.Drawing.Size(435, 50)
        Me.pnlScale.TabIndex = 1
        '
        'chkLogarithmic
        '
        Me.chkLogarithmic.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkLogarithmic.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkLogarithmic.Location = New System.Drawing.Point(364, 25)
        Me.chkLogarithmic.Name = "chkLogarithmic"
        Me.chkLogarithmic.Size = New System.Drawing.Size(77, 21)
        Me.chkLogarithmic.TabIndex = 5
        Me.chkLogarithmic.UseVisualStyleBackColor = True
        '
        'txtMinor
        '
        Me.txtMinor.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMinor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMinor.Location = New System.Drawing.Point(308, 25)
        Me.txtMinor.Name = "txtMinor"
        Me.txtMinor.Size = New System.Drawing.Size(56, 20)
        Me.txtMinor.TabIndex = 4
        Me.txtMinor.Tag = "Minimum value cannot be more than Maximum value"
        '
        'txtMajor
        '
        Me.txtMajor.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMajor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMajor.Location = New System.Drawing.Point(252, 25)
        Me.txtMajor.Name = "txtMajor"
        Me.txtMajor.Size = New System.Drawing.Size(56, 20)
        Me.txtMajor.TabIndex = 3
        Me.txtMajor.Tag = "Maximum value cannot be less than Minimum value"
        '
        'txtMax
        '
        Me.txtMax.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMax.Location = New System.Drawing.Point(196, 25)
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(56, 20)
        Me.txtMax.TabIndex = 2
        Me.txtMax.Tag = "Minor value cannot be more than Major value"
        '
        'txtMin
        '
        Me.txtMin.Dock = System.Windows.Forms.DockStyle.Left
        Me.txtMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMin.Location = New System.Drawing.Point(140, 25)
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(56, 20)
        Me.txtMin.TabIndex = 1
        Me.txtMin.Tag = "Major value cannot be less than Minor value"
        '
        'chkAutoScale
        '
        Me.chkAutoScale.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAutoScale.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkAutoScale.Location = New System.Drawing.Point(63, 25)
        Me.chkAutoScale.Name = "chkAutoScale"
        Me.chkAutoScale.Size = New System.Drawing.Size(77, 21)
        Me.chkAutoScale.TabIndex = 0
        Me.chkAutoScale.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(4, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 21)
        Me.Label6.TabIndex = 64
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.lblLogarithmic)
        Me.Panel5.Controls.Add(Me.Label14)
        Me.Panel5.Controls.Add(Me.Label18)
        Me.Panel5.Controls.Add(Me.Label12)
        Me.Panel5.Controls.Add(Me.Label9)
        Me.Panel5.Controls.Add(Me.Label1)
        Me.Panel5.Controls.Add(Me.Label5)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(4, 4)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(427, 21)
        Me.Panel5.TabIndex = 63
        '
        'lblLogarithmic
        '
        Me.lblLogarithmic.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblLogarithmic.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLogarithmic.Location = New System.Drawing.Point(357, 0)
        Me.lblLogarithmic.Name = "lblLogarithmic"
        Me.lblLogarithmic.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.lblLogarithmic.Size = New System.Drawing.Size(69, 21)
        Me.lblLogarithmic.TabIndex = 5
        Me.lblLogarithmic.Text = "Logarithmic"
        Me.lblLogarithmic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(301, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label14.Size = New System.Drawing.Size(56, 21)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = "Ticks"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(245, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label18.Size = New System.Drawing.Size(56, 21)
        Me.Label18.TabIndex = 3
        Me.Label18.Text = "Major Val"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(189, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label12.Size = New System.Drawing.Size(56, 21)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "Maximum"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(133, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label9.Size = New System.Drawing.Size(56, 21)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Minimum"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(56, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label1.Size = New System.Drawing.Size(77, 21)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Auto Scale"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 21)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Scale:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlText
        '
        Me.pnlText.BackColor = System.Drawing.Color.Transparent
        Me.pnlText.Controls.Add(Me.txtGr)
        Me.pnlText.Controls.Add(Me.Label2)
        Me.pnlText.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlText.Location = New System.Drawing.Point(0, 4)
        Me.pnlText.Name = "pnlText"
        Me.pnlText.Padding = New System.Windows.Forms.Padding(4, 4, 67, 4)
        Me.pnlText.Size = New System.Drawing.Size(435, 28)
        Me.pnlText.TabIndex = 4
        '
        'txtGr
        '
        Me.txtGr.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtGr.Location = New System.Drawing.Point(63, 4)
        Me.txtGr.Name = "txtGr"
        Me.txtGr.Size = New System.Drawing.Size(305, 20)
        Me.txtGr.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(4, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 20)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Text: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlFont
        '
        Me.pnlFont.BackColor = System.Drawing.Color.Transparent
        Me.pnlFont.Controls.Add(Me.tbL)
        Me.pnlFont.Controls.Add(Me.Label4)
        Me.pnlFont.Controls.Add(Me.lblFont)
        Me.pnlFont.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFont.Location = New System.Drawing.Point(0, 0)
        Me.pnlFont.Name = "pnlFont"
        Me.pnlFont.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.pnlFont.Size = New System.Drawing.Size(387, 28)
        Me.pnlFont.TabIndex = 5
        '
        'tbL
        '
        Me.tbL.BackColor = System.Drawing.Color.Transparent
        Me.tbL.BorderRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbL.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tbL.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tbL.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tbL.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tbL.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tbL.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.tbL.ColorThumbInner = System.Drawing.SystemColors.ControlLight
        Me.tbL.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tbL.ColorThumbPen = System.Drawing.SystemColors.ControlDarkDark
        Me.tbL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbL.LargeChange = CType(1UI, UInteger)
        Me.tbL.Location = New System.Drawing.Point(63, 0)
        Me.tbL.Maximum = 30
        Me.tbL.Minimum = 8
        Me.tbL.Name = "tbL"
        Me.tbL.Size = New System.Drawing.Size(305, 28)
        Me.tbL.SmallChange = CType(1UI, UInteger)
        Me.tbL.TabIndex = 0
        Me.tbL.ThumbRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbL.ThumbSize = 5
        Me.tbL.Value = 10
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 28)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Font Size: "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFont
        '
        Me.lblFont.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblFont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFont.Location = New System.Drawing.Point(368, 0)
        Me.lblFont.Name = "lblFont"
        Me.lblFont.Size = New System.Drawing.Size(19, 28)
        Me.lblFont.TabIndex = 1
        Me.lblFont.Text = "10"
        Me.lblFont.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlLegend
        '
        Me.pnlLegend.BackColor = System.Drawing.Color.Transparent
        Me.pnlLegend.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlLegend.Location = New System.Drawing.Point(65, 90)
        Me.pnlLegend.Name = "pnlLegend"
        Me.pnlLegend.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlLegend.Size = New System.Drawing.Size(88, 87)
        Me.pnlLegend.TabIndex = 6
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.caBR, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.caMC, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.caBL, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.caTR, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.caMR, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.caML, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.caTL, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.caTC, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.caBC, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(80, 79)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'caBR
        '
        Me.caBR.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.One
        Me.caBR.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caBR.ButtonColor = System.Drawing.Color.Empty
        Me.caBR.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caBR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caBR.Location = New System.Drawing.Point(63, 63)
        Me.caBR.Name = "caBR"
        Me.caBR.ShowText = False
        Me.caBR.Size = New System.Drawing.Size(14, 14)
        Me.caBR.TabIndex = 8
        Me.caBR.Value = -1
        '
        'caMC
        '
        Me.caMC.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.ContentAlignment
        Me.caMC.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caMC.ButtonColor = System.Drawing.SystemColors.Control
        Me.caMC.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caMC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caMC.Location = New System.Drawing.Point(23, 23)
        Me.caMC.Name = "caMC"
        Me.caMC.ShowText = False
        Me.caMC.Size = New System.Drawing.Size(34, 34)
        Me.caMC.TabIndex = 4
        Me.caMC.Value = -1
        '
        'caBL
        '
        Me.caBL.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.One
        Me.caBL.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caBL.ButtonColor = System.Drawing.Color.Empty
        Me.caBL.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caBL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caBL.Location = New System.Drawing.Point(3, 63)
        Me.caBL.Name = "caBL"
        Me.caBL.ShowText = False
        Me.caBL.Size = New System.Drawing.Size(14, 14)
        Me.caBL.TabIndex = 6
        Me.caBL.Value = -1
        '
        'caTR
        '
        Me.caTR.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.One
        Me.caTR.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caTR.ButtonColor = System.Drawing.Color.Empty
        Me.caTR.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caTR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caTR.Location = New System.Drawing.Point(63, 3)
        Me.caTR.Name = "caTR"
        Me.caTR.ShowText = False
        Me.caTR.Size = New System.Drawing.Size(14, 14)
        Me.caTR.TabIndex = 2
        Me.caTR.Value = -1
        '
        'caMR
        '
        Me.caMR.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.VerticalAlignment
        Me.caMR.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caMR.ButtonColor = System.Drawing.Color.Empty
        Me.caMR.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caMR.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caMR.Location = New System.Drawing.Point(63, 23)
        Me.caMR.Name = "caMR"
        Me.caMR.ShowText = False
        Me.caMR.Size = New System.Drawing.Size(14, 34)
        Me.caMR.TabIndex = 5
        Me.caMR.Value = -1
        '
        'caML
        '
        Me.caML.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.VerticalAlignment
        Me.caML.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caML.ButtonColor = System.Drawing.Color.Empty
        Me.caML.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caML.Location = New System.Drawing.Point(3, 23)
        Me.caML.Name = "caML"
        Me.caML.ShowText = False
        Me.caML.Size = New System.Drawing.Size(14, 34)
        Me.caML.TabIndex = 3
        Me.caML.Value = -1
        '
        'caTL
        '
        Me.caTL.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.One
        Me.caTL.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caTL.ButtonColor = System.Drawing.Color.Empty
        Me.caTL.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caTL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caTL.Location = New System.Drawing.Point(3, 3)
        Me.caTL.Name = "caTL"
        Me.caTL.ShowText = False
        Me.caTL.Size = New System.Drawing.Size(14, 14)
        Me.caTL.TabIndex = 0
        Me.caTL.Value = -1
        '
        'caTC
        '
        Me.caTC.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.HorizontalAlignment
        Me.caTC.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caTC.ButtonColor = System.Drawing.Color.Empty
        Me.caTC.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caTC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caTC.Location = New System.Drawing.Point(23, 3)
        Me.caTC.Name = "caTC"
        Me.caTC.ShowText = False
        Me.caTC.Size = New System.Drawing.Size(34, 14)
        Me.caTC.TabIndex = 1
        Me.caTC.Value = -1
        '
        'caBC
        '
        Me.caBC.AFTAlignSelectStyle = AFTContentAlign.AFTAlignSelectEnum.HorizontalAlignment
        Me.caBC.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.caBC.ButtonColor = System.Drawing.Color.Empty
        Me.caBC.ButtonSelectedForeColor = System.Drawing.Color.White
        Me.caBC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.caBC.Location = New System.Drawing.Point(23, 63)
        Me.caBC.Name = "caBC"
        Me.caBC.ShowText = False
        Me.caBC.Size = New System.Drawing.Size(34, 14)
        Me.caBC.TabIndex = 7
        Me.caBC.Value = -1
        '
        'pnlGraph
        '
        Me.pnlGraph.BackColor = System.Drawing.SystemColors.Window
        Me.pnlGraph.Controls.Add(Me.pnlLegendPop)
        Me.pnlGraph.Controls.Add(Me.lblError)
        Me.pnlGraph.Controls.Add(Me.lblAnimation)
        Me.pnlGraph.Controls.Add(Me.lblFormat)
        Me.pnlGraph.Controls.Add(Me.GRA_Data)
        Me.pnlGraph.Controls.Add(Me.RangeControl1)
        Me.pnlGraph.Controls.Add(Me.btnError)
        Me.pnlGraph.Controls.Add(Me.Splitter2)
        Me.pnlGraph.Controls.Add(Me.panelData)
        Me.pnlGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlGraph.Location = New System.Drawing.Point(3, 3)
        Me.pnlGraph.Name = "pnlGraph"
        Me.pnlGraph.Size = New System.Drawing.Size(1138, 537)
        Me.pnlGraph.TabIndex = 21
        '
        'pnlLegendPop
        '
        Me.pnlLegendPop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlLegendPop.Controls.Add(Me.chkShowScenarioPath)
        Me.pnlLegendPop.Controls.Add(Me.chkHiLiteScenarioPath)
        Me.pnlLegendPop.Controls.Add(Me.btnLegendOrientation)
        Me.pnlLegendPop.Controls.Add(Me.Label3)
        Me.pnlLegendPop.Controls.Add(Me.pnlLegend)
        Me.pnlLegendPop.Controls.Add(Me.btnResetDefaultsLegend)
        Me.pnlLegendPop.Controls.Add(Me.pnlFontSizeLegend)
        Me.pnlLegendPop.Controls.Add(Me.chkShowCheckBoxes)
        Me.pnlLegendPop.Controls.Add(Me.chkShowLegend)
        Me.pnlLegendPop.Location = New System.Drawing.Point(551, 111)
        Me.pnlLegendPop.Name = "pnlLegendPop"
        Me.pnlLegendPop.Size = New System.Drawing.Size(161, 300)
        Me.pnlLegendPop.TabIndex = 20
        Me.pnlLegendPop.Visible = False
        '
        'chkShowScenarioPath
        '
        Me.chkShowScenarioPath.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chkShowScenarioPath.Location = New System.Drawing.Point(0, 186)
        Me.chkShowScenarioPath.Name = "chkShowScenarioPath"
        Me.chkShowScenarioPath.Padding = New System.Windows.Forms.Padding(4)
        Me.chkShowScenarioPath.Size = New System.Drawing.Size(159, 28)
        Me.chkShowScenarioPath.TabIndex = 16
        Me.chkShowScenarioPath.Text = "Show Full Scenario Path"
        Me.chkShowScenarioPath.UseVisualStyleBackColor = True
        '
        'chkHiLiteScenarioPath
        '
        Me.chkHiLiteScenarioPath.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.chkHiLiteScenarioPath.Location = New System.Drawing.Point(0, 214)
        Me.chkHiLiteScenarioPath.Name = "chkHiLiteScenarioPath"
        Me.chkHiLiteScenarioPath.Padding = New System.Windows.Forms.Padding(4)
        Me.chkHiLiteScenarioPath.Size = New System.Drawing.Size(159, 28)
        Me.chkHiLiteScenarioPath.TabIndex = 17
        Me.chkHiLiteScenarioPath.Text = "Highlight Current Scenario"
        Me.chkHiLiteScenarioPath.UseVisualStyleBackColor = True
        '
        'btnLegendOrientation
        '
        Me.btnLegendOrientation.AutoSize = True
        Me.btnLegendOrientation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnLegendOrientation.FlatAppearance.BorderSize = 0
        Me.btnLegendOrientation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLegendOrientation.Location = New System.Drawing.Point(0, 242)
        Me.btnLegendOrientation.Name = "btnLegendOrientation"
        Me.btnLegendOrientation.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.btnLegendOrientation.Size = New System.Drawing.Size(159, 28)
        Me.btnLegendOrientation.TabIndex = 13
        Me.btnLegendOrientation.Text = "Change Orientation"
        Me.btnLegendOrientation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLegendOrientation.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Location:"
        '
        'btnResetDefaultsLegend
        '
        Me.btnResetDefaultsLegend.AutoSize = True
        Me.btnResetDefaultsLegend.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnResetDefaultsLegend.FlatAppearance.BorderSize = 0
        Me.btnResetDefaultsLegend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetDefaultsLegend.Location = New System.Drawing.Point(0, 270)
        Me.btnResetDefaultsLegend.Name = "btnResetDefaultsLegend"
        Me.btnResetDefaultsLegend.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.btnResetDefaultsLegend.Size = New System.Drawing.Size(159, 28)
        Me.btnResetDefaultsLegend.TabIndex = 14
        Me.btnResetDefaultsLegend.Text = "Reset Defaults"
        Me.btnResetDefaultsLegend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetDefaultsLegend.UseVisualStyleBackColor = True
        '
        'pnlFontSizeLegend
        '
        Me.pnlFontSizeLegend.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFontSizeLegend.Location = New System.Drawing.Point(0, 56)
        Me.pnlFontSizeLegend.Name = "pnlFontSizeLegend"
        Me.pnlFontSizeLegend.Size = New System.Drawing.Size(159, 28)
        Me.pnlFontSizeLegend.TabIndex = 15
        '
        'chkShowCheckBoxes
        '
        Me.chkShowCheckBoxes.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowCheckBoxes.Location = New System.Drawing.Point(0, 28)
        Me.chkShowCheckBoxes.Name = "chkShowCheckBoxes"
        Me.chkShowCheckBoxes.Padding = New System.Windows.Forms.Padding(4)
        Me.chkShowCheckBoxes.Size = New System.Drawing.Size(159, 28)
        Me.chkShowCheckBoxes.TabIndex = 11
        Me.chkShowCheckBoxes.Text = "Show Checkboxes"
        Me.chkShowCheckBoxes.UseVisualStyleBackColor = True
        '
        'chkShowLegend
        '
        Me.chkShowLegend.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowLegend.Location = New System.Drawing.Point(0, 0)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Padding = New System.Windows.Forms.Padding(4)
        Me.chkShowLegend.Size = New System.Drawing.Size(159, 28)
        Me.chkShowLegend.TabIndex = 9
        Me.chkShowLegend.Text = "Show Legend"
        Me.chkShowLegend.UseVisualStyleBackColor = True
        '
        'lblError
        '
        Me.lblError.AutoScroll = True
        Me.lblError.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblError.Controls.Add(Me.lblErrorInternal)
        Me.lblError.Controls.Add(Me.lstError)
        Me.lblError.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblError.ForeColor = System.Drawing.Color.Firebrick
        Me.lblError.Location = New System.Drawing.Point(28, 234)
        Me.lblError.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lblError.MinimumSize = New System.Drawing.Size(400, 86)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(400, 86)
        Me.lblError.TabIndex = 5
        Me.lblError.Text = "Label1"
        '
        'lblErrorInternal
        '
        Me.lblErrorInternal.AutoSize = True
        Me.lblErrorInternal.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblErrorInternal.Location = New System.Drawing.Point(0, 0)
        Me.lblErrorInternal.MaximumSize = New System.Drawing.Size(350, 0)
        Me.lblErrorInternal.Name = "lblErrorInternal"
        Me.lblErrorInternal.Size = New System.Drawing.Size(350, 32)
        Me.lblErrorInternal.TabIndex = 1
        Me.lblErrorInternal.Text = "Put the Label in a Panel that is AutoScroll, then set width of MaximumSize of Lab" &
    "el, then set the label to be AutoSize."
        '
        'lstError
        '
        Me.lstError.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lstError.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstError.ForeColor = System.Drawing.Color.Firebrick
        Me.lstError.ImageIndex = 0
        Me.lstError.ImageList = Me.ilErrors
        Me.lstError.Location = New System.Drawing.Point(0, 0)
        Me.lstError.Name = "lstError"
        TreeNode10.Name = "Node1"
        TreeNode10.Text = "Node1"
        TreeNode11.Name = "Node2"
        TreeNode11.Text = "Node2"
        TreeNode12.Name = "Node3"
        TreeNode12.Text = "Node3"
        TreeNode13.ImageIndex = 0
        TreeNode13.Name = "Node0"
        TreeNode13.Text = "Node0"
        TreeNode14.Name = "Node5"
        TreeNode14.Text = "Node5"
        TreeNode15.Name = "Node6"
        TreeNode15.Text = "Node6"
        TreeNode16.Name = "Node7"
        TreeNode16.Text = "Node7"
        TreeNode17.ImageIndex = 0
        TreeNode17.Name = "Node4"
        TreeNode17.Text = "Node4"
        Me.lstError.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode13, TreeNode17})
        Me.lstError.SelectedImageIndex = 0
        Me.lstError.ShowLines = False
        Me.lstError.ShowNodeToolTips = True
        Me.lstError.ShowPlusMinus = False
        Me.lstError.Size = New System.Drawing.Size(398, 84)
        Me.lstError.TabIndex = 0
        Me.tt_graph.SetToolTip(Me.lstError, "Click on the error for a detailed description")
        '
        'ilErrors
        '
        Me.ilErrors.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ilErrors.ImageSize = New System.Drawing.Size(16, 16)
        Me.ilErrors.TransparentColor = System.Drawing.Color.Transparent
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(227, Byte), Integer))
        Me.lblFormat.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormat.Location = New System.Drawing.Point(843, 13)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Padding = New System.Windows.Forms.Padding(4)
        Me.lblFormat.Size = New System.Drawing.Size(65, 26)
        Me.lblFormat.TabIndex = 1
        Me.lblFormat.Text = "Graph 1"
        Me.lblFormat.Visible = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.SystemColors.Control
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter2.Location = New System.Drawing.Point(971, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(4, 537)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        Me.Splitter2.Visible = False
        '
        'panelData
        '
        Me.panelData.BackColor = System.Drawing.Color.White
        Me.panelData.Controls.Add(Me.pnlTimeOptions)
        Me.panelData.Controls.Add(Me.Panel1)
        Me.panelData.Controls.Add(Me.pnlTextScale)
        Me.panelData.Controls.Add(Me.lstData)
        Me.panelData.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelData.Location = New System.Drawing.Point(975, 0)
        Me.panelData.Name = "panelData"
        Me.panelData.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.panelData.Size = New System.Drawing.Size(163, 537)
        Me.panelData.TabIndex = 18
        Me.panelData.Visible = False
        '
        'pnlTimeOptions
        '
        Me.pnlTimeOptions.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTimeOptions.Controls.Add(Me.pnlFontSizeTime)
        Me.pnlTimeOptions.Controls.Add(Me.btnResetDefaultTime)
        Me.pnlTimeOptions.Controls.Add(Me.chkShowTime)
        Me.pnlTimeOptions.Location = New System.Drawing.Point(18, 363)
        Me.pnlTimeOptions.Name = "pnlTimeOptions"
        Me.pnlTimeOptions.Size = New System.Drawing.Size(161, 87)
        Me.pnlTimeOptions.TabIndex = 22
        Me.pnlTimeOptions.Visible = False
        '
        'pnlFontSizeTime
        '
        Me.pnlFontSizeTime.Controls.Add(Me.pnlFontTime)
        Me.pnlFontSizeTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFontSizeTime.Location = New System.Drawing.Point(0, 28)
        Me.pnlFontSizeTime.Name = "pnlFontSizeTime"
        Me.pnlFontSizeTime.Size = New System.Drawing.Size(159, 29)
        Me.pnlFontSizeTime.TabIndex = 15
        '
        'pnlFontTime
        '
        Me.pnlFontTime.BackColor = System.Drawing.Color.Transparent
        Me.pnlFontTime.Controls.Add(Me.tblTime)
        Me.pnlFontTime.Controls.Add(Me.lblFontTime)
        Me.pnlFontTime.Controls.Add(Me.Label7)
        Me.pnlFontTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFontTime.Location = New System.Drawing.Point(0, 0)
        Me.pnlFontTime.Name = "pnlFontTime"
        Me.pnlFontTime.Padding = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.pnlFontTime.Size = New System.Drawing.Size(159, 29)
        Me.pnlFontTime.TabIndex = 3
        '
        'tblTime
        '
        Me.tblTime.BackColor = System.Drawing.Color.Transparent
        Me.tblTime.BorderRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tblTime.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tblTime.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tblTime.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tblTime.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tblTime.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tblTime.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.tblTime.ColorThumbInner = System.Drawing.SystemColors.ControlLight
        Me.tblTime.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tblTime.ColorThumbPen = System.Drawing.SystemColors.ControlDarkDark
        Me.tblTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tblTime.LargeChange = CType(1UI, UInteger)
        Me.tblTime.Location = New System.Drawing.Point(63, 2)
        Me.tblTime.Maximum = 30
        Me.tblTime.Minimum = 8
        Me.tblTime.Name = "tblTime"
        Me.tblTime.Size = New System.Drawing.Size(69, 25)
        Me.tblTime.SmallChange = CType(1UI, UInteger)
        Me.tblTime.TabIndex = 0
        Me.tblTime.ThumbRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tblTime.ThumbSize = 5
        Me.tblTime.Value = 10
        '
        'lblFontTime
        '
        Me.lblFontTime.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblFontTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontTime.Location = New System.Drawing.Point(132, 2)
        Me.lblFontTime.Name = "lblFontTime"
        Me.lblFontTime.Size = New System.Drawing.Size(23, 25)
        Me.lblFontTime.TabIndex = 1
        Me.lblFontTime.Text = "10"
        Me.lblFontTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Location = New System.Drawing.Point(4, 2)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 25)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Font Size: "
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnResetDefaultTime
        '
        Me.btnResetDefaultTime.AutoSize = True
        Me.btnResetDefaultTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnResetDefaultTime.FlatAppearance.BorderSize = 0
        Me.btnResetDefaultTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetDefaultTime.Location = New System.Drawing.Point(0, 57)
        Me.btnResetDefaultTime.Name = "btnResetDefaultTime"
        Me.btnResetDefaultTime.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.btnResetDefaultTime.Size = New System.Drawing.Size(159, 28)
        Me.btnResetDefaultTime.TabIndex = 14
        Me.btnResetDefaultTime.Text = "Reset Defaults"
        Me.btnResetDefaultTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetDefaultTime.UseVisualStyleBackColor = True
        '
        'chkShowTime
        '
        Me.chkShowTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkShowTime.Location = New System.Drawing.Point(0, 0)
        Me.chkShowTime.Name = "chkShowTime"
        Me.chkShowTime.Padding = New System.Windows.Forms.Padding(4)
        Me.chkShowTime.Size = New System.Drawing.Size(159, 28)
        Me.chkShowTime.TabIndex = 9
        Me.chkShowTime.Text = "Show Time"
        Me.chkShowTime.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(18, 234)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(443, 115)
        Me.Panel1.TabIndex = 19
        Me.Panel1.Visible = False
        '
        'pnlTextScale
        '
        Me.pnlTextScale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTextScale.Controls.Add(Me.pnlScale)
        Me.pnlTextScale.Controls.Add(Me.btnResetDefaultsText)
        Me.pnlTextScale.Controls.Add(Me.pnlFontSizeTextScale)
        Me.pnlTextScale.Controls.Add(Me.pnlText)
        Me.pnlTextScale.Location = New System.Drawing.Point(19, 78)
        Me.pnlTextScale.Name = "pnlTextScale"
        Me.pnlTextScale.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.pnlTextScale.Size = New System.Drawing.Size(437, 140)
        Me.pnlTextScale.TabIndex = 21
        Me.pnlTextScale.Visible = False
        '
        'btnResetDefaultsText
        '
        Me.btnResetDefaultsText.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnResetDefaultsText.FlatAppearance.BorderSize = 0
        Me.btnResetDefaultsText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetDefaultsText.Location = New System.Drawing.Point(0, 110)
        Me.btnResetDefaultsText.Name = "btnResetDefaultsText"
        Me.btnResetDefaultsText.Size = New System.Drawing.Size(435, 28)
        Me.btnResetDefaultsText.TabIndex = 15
        Me.btnResetDefaultsText.Text = "Reset Defaults"
        Me.btnResetDefaultsText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetDefaultsText.UseVisualStyleBackColor = True
        '
        'pnlFontSizeTextScale
        '
        Me.pnlFontSizeTextScale.Controls.Add(Me.pnlFont)
        Me.pnlFontSizeTextScale.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFontSizeTextScale.Location = New System.Drawing.Point(0, 32)
        Me.pnlFontSizeTextScale.Name = "pnlFontSizeTextScale"
        Me.pnlFontSizeTextScale.Padding = New System.Windows.Forms.Padding(0, 0, 48, 0)
        Me.pnlFontSizeTextScale.Size = New System.Drawing.Size(435, 28)
        Me.pnlFontSizeTextScale.TabIndex = 16
        '
        'pnlTimeDecimals
        '
        Me.pnlTimeDecimals.BackColor = System.Drawing.Color.Transparent
        Me.pnlTimeDecimals.Controls.Add(Me.tbTimeDecimals)
        Me.pnlTimeDecimals.Controls.Add(Me.lblTimeDecimals)
        Me.pnlTimeDecimals.Location = New System.Drawing.Point(836, 65)
        Me.pnlTimeDecimals.Name = "pnlTimeDecimals"
        Me.pnlTimeDecimals.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.pnlTimeDecimals.Size = New System.Drawing.Size(97, 22)
        Me.pnlTimeDecimals.TabIndex = 2
        Me.pnlTimeDecimals.Visible = False
        '
        'tbTimeDecimals
        '
        Me.tbTimeDecimals.BackColor = System.Drawing.Color.Transparent
        Me.tbTimeDecimals.BorderRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbTimeDecimals.ColorBarInner = System.Drawing.SystemColors.Control
        Me.tbTimeDecimals.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.tbTimeDecimals.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.tbTimeDecimals.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.tbTimeDecimals.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.tbTimeDecimals.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.tbTimeDecimals.ColorThumbInner = System.Drawing.SystemColors.ControlLight
        Me.tbTimeDecimals.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.tbTimeDecimals.ColorThumbPen = System.Drawing.SystemColors.ControlDarkDark
        Me.tbTimeDecimals.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbTimeDecimals.LargeChange = CType(1UI, UInteger)
        Me.tbTimeDecimals.Location = New System.Drawing.Point(4, 0)
        Me.tbTimeDecimals.Maximum = 8
        Me.tbTimeDecimals.Name = "tbTimeDecimals"
        Me.tbTimeDecimals.Size = New System.Drawing.Size(66, 22)
        Me.tbTimeDecimals.SmallChange = CType(1UI, UInteger)
        Me.tbTimeDecimals.TabIndex = 0
        Me.tbTimeDecimals.ThumbRoundRectSize = New System.Drawing.Size(1, 1)
        Me.tbTimeDecimals.ThumbSize = 5
        Me.tbTimeDecimals.Value = 1
        '
        'lblTimeDecimals
        '
        Me.lblTimeDecimals.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTimeDecimals.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeDecimals.Location = New System.Drawing.Point(70, 0)
        Me.lblTimeDecimals.Name = "lblTimeDecimals"
        Me.lblTimeDecimals.Size = New System.Drawing.Size(23, 22)
        Me.lblTimeDecimals.TabIndex = 1
        Me.lblTimeDecimals.Text = "1"
        Me.lblTimeDecimals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMultiGraph
        '
        Me.pnlMultiGraph.Controls.Add(Me.pnlGraph)
        Me.pnlMultiGraph.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMultiGraph.Location = New System.Drawing.Point(0, 0)
        Me.pnlMultiGraph.Name = "pnlMultiGraph"
        Me.pnlMultiGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.pnlMultiGraph.Size = New System.Drawing.Size(1144, 543)
        Me.pnlMultiGraph.TabIndex = 0
        '
        'FRM_Animation
        '
        Me.FRM_Animation.AutoSize = True
        Me.FRM_Animation.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FRM_Animation.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Animation.Controls.Add(Me.BTN_Play)
        Me.FRM_Animation.Controls.Add(Me.BTN_Record)
        Me.FRM_Animation.Controls.Add(Me.btn_Stop)
        Me.FRM_Animation.Controls.Add(Me.BTN_Pause)
        Me.FRM_Animation.Controls.Add(Me.pnl_Step)
        Me.FRM_Animation.Controls.Add(Me.pnl_TimeSpeed)
        Me.FRM_Animation.Cursor = System.Windows.Forms.Cursors.Default
        Me.FRM_Animation.Dock = System.Windows.Forms.DockStyle.Top
        Me.FRM_Animation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Animation.Location = New System.Drawing.Point(0, 24)
        Me.FRM_Animation.Margin = New System.Windows.Forms.Padding(0)
        Me.FRM_Animation.Name = "FRM_Animation"
        Me.FRM_Animation.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.FRM_Animation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Animation.Size = New System.Drawing.Size(1144, 31)
        Me.FRM_Animation.TabIndex = 0
        Me.FRM_Animation.Visible = False
        '
        'pnl_Step
        '
        Me.pnl_Step.Controls.Add(Me.sld_AnimateTime)
        Me.pnl_Step.Controls.Add(Me.BTN_NextStep)
        Me.pnl_Step.Controls.Add(Me.BTN_PreviousStep)
        Me.pnl_Step.Location = New System.Drawing.Point(241, 2)
        Me.pnl_Step.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Step.MaximumSize = New System.Drawing.Size(200, 0)
        Me.pnl_Step.Name = "pnl_Step"
        Me.pnl_Step.Padding = New System.Windows.Forms.Padding(3)
        Me.pnl_Step.Size = New System.Drawing.Size(134, 26)
        Me.pnl_Step.TabIndex = 4
        '
        'sld_AnimateTime
        '
        Me.sld_AnimateTime.BackColor = System.Drawing.Color.Transparent
        Me.sld_AnimateTime.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.sld_AnimateTime.ColorBarInner = System.Drawing.SystemColors.Control
        Me.sld_AnimateTime.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.sld_AnimateTime.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.sld_AnimateTime.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.sld_AnimateTime.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.sld_AnimateTime.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.sld_AnimateTime.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.sld_AnimateTime.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.sld_AnimateTime.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.sld_AnimateTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sld_AnimateTime.LargeChange = CType(5UI, UInteger)
        Me.sld_AnimateTime.Location = New System.Drawing.Point(25, 3)
        Me.sld_AnimateTime.Name = "sld_AnimateTime"
        Me.sld_AnimateTime.Size = New System.Drawing.Size(83, 20)
        Me.sld_AnimateTime.SmallChange = CType(1UI, UInteger)
        Me.sld_AnimateTime.TabIndex = 1
        Me.sld_AnimateTime.Text = "RenveviaTrackBar1"
        Me.sld_AnimateTime.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.sld_AnimateTime.ThumbSize = 5
        '
        'pnl_TimeSpeed
        '
        Me.pnl_TimeSpeed.Controls.Add(Me.pnl_Speed)
        Me.pnl_TimeSpeed.Controls.Add(Me.pnl_Time)
        Me.pnl_TimeSpeed.Controls.Add(Me.BTN_DefaultSpeed)
        Me.pnl_TimeSpeed.Location = New System.Drawing.Point(378, 5)
        Me.pnl_TimeSpeed.Name = "pnl_TimeSpeed"
        Me.pnl_TimeSpeed.Size = New System.Drawing.Size(387, 23)
        Me.pnl_TimeSpeed.TabIndex = 20
        '
        'pnl_Speed
        '
        Me.pnl_Speed.Controls.Add(Me.sld_AnimateSpeed)
        Me.pnl_Speed.Controls.Add(Me.LBL_Slower)
        Me.pnl_Speed.Controls.Add(Me.LBL_Faster)
        Me.pnl_Speed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl_Speed.Location = New System.Drawing.Point(190, 0)
        Me.pnl_Speed.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Speed.Name = "pnl_Speed"
        Me.pnl_Speed.Padding = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.pnl_Speed.Size = New System.Drawing.Size(147, 23)
        Me.pnl_Speed.TabIndex = 1
        '
        'sld_AnimateSpeed
        '
        Me.sld_AnimateSpeed.BackColor = System.Drawing.Color.Transparent
        Me.sld_AnimateSpeed.BorderRoundRectSize = New System.Drawing.Size(4, 4)
        Me.sld_AnimateSpeed.ColorBarInner = System.Drawing.SystemColors.Control
        Me.sld_AnimateSpeed.ColorBarOuter = System.Drawing.SystemColors.Control
        Me.sld_AnimateSpeed.ColorBarPen = System.Drawing.SystemColors.ControlDark
        Me.sld_AnimateSpeed.ColorElapsedInner = System.Drawing.Color.LawnGreen
        Me.sld_AnimateSpeed.ColorElapsedOuter = System.Drawing.Color.LimeGreen
        Me.sld_AnimateSpeed.ColorScheme = AFTTrackBar.ColorSchemes.AFTGreen
        Me.sld_AnimateSpeed.ColorThumbInner = System.Drawing.SystemColors.Control
        Me.sld_AnimateSpeed.ColorThumbOuter = System.Drawing.SystemColors.Control
        Me.sld_AnimateSpeed.ColorThumbPen = System.Drawing.SystemColors.ControlDark
        Me.sld_AnimateSpeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.sld_AnimateSpeed.LargeChange = CType(5UI, UInteger)
        Me.sld_AnimateSpeed.Location = New System.Drawing.Point(44, 1)
        Me.sld_AnimateSpeed.Name = "sld_AnimateSpeed"
        Me.sld_AnimateSpeed.Size = New System.Drawing.Size(57, 20)
        Me.sld_AnimateSpeed.SmallChange = CType(1UI, UInteger)
        Me.sld_AnimateSpeed.TabIndex = 1
        Me.sld_AnimateSpeed.Text = "RenveviaTrackBar1"
        Me.sld_AnimateSpeed.ThumbRoundRectSize = New System.Drawing.Size(4, 4)
        Me.sld_AnimateSpeed.ThumbSize = 5
        '
        'LBL_Slower
        '
        Me.LBL_Slower.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Slower.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Slower.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_Slower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Slower.Location = New System.Drawing.Point(3, 1)
        Me.LBL_Slower.Name = "LBL_Slower"
        Me.LBL_Slower.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Slower.Size = New System.Drawing.Size(41, 20)
        Me.LBL_Slower.TabIndex = 0
        Me.LBL_Slower.Text = "Slower"
        Me.LBL_Slower.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBL_Faster
        '
        Me.LBL_Faster.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Faster.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Faster.Dock = System.Windows.Forms.DockStyle.Right
        Me.LBL_Faster.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Faster.Location = New System.Drawing.Point(101, 1)
        Me.LBL_Faster.Name = "LBL_Faster"
        Me.LBL_Faster.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Faster.Size = New System.Drawing.Size(43, 20)
        Me.LBL_Faster.TabIndex = 2
        Me.LBL_Faster.Text = "Faster"
        Me.LBL_Faster.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnl_Time
        '
        Me.pnl_Time.Controls.Add(Me.LBL_TimeStep)
        Me.pnl_Time.Controls.Add(Me.LBL_TimeStepHeader)
        Me.pnl_Time.Controls.Add(Me.LBL_Time)
        Me.pnl_Time.Controls.Add(Me.LBL_TimeHeader)
        Me.pnl_Time.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnl_Time.Location = New System.Drawing.Point(0, 0)
        Me.pnl_Time.Margin = New System.Windows.Forms.Padding(0)
        Me.pnl_Time.Name = "pnl_Time"
        Me.pnl_Time.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnl_Time.Size = New System.Drawing.Size(190, 23)
        Me.pnl_Time.TabIndex = 0
        '
        'Tim_GraphGuide
        '
        Me.Tim_GraphGuide.Interval = 250
        '
        'TimRefresh
        '
        Me.TimRefresh.Interval = 200
        '
        'pnlTime
        '
        Me.pnlTime.Controls.Add(Me.pnlMultiGraph)
        Me.pnlTime.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTime.Location = New System.Drawing.Point(0, 55)
        Me.pnlTime.Name = "pnlTime"
        Me.pnlTime.Size = New System.Drawing.Size(1144, 543)
        Me.pnlTime.TabIndex = 39
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsb_Graph_Results})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.cmCopyData, Me.cmFormat, Me.cmGraph, Me.cmGraphObject, Me.cmAnnot, Me.cmData, Me.cmTimeLabel, Me.cmPFA, Me.cmJunction, Me.tb_gr_timeUnits, Me.tb_gr_ShowPointMarkers, Me.tb_GR_SelectGraphData, Me.tb_GR_Copy, Me.tb_GR_CopyData, Me.tb_gr_ShowData, Me.tb_Gr_Label, Me.tb_Gr_ShowJctOverlay, Me.tb_GR_Legend, Me.tb_gr_SaveAs, Me.tb_gr_Save, Me.tb_gr_SaveOverwrite, Me.tb_gr_LegendShowCheckMarks, Me.tb_gr_CrossHair, Me.tb_gr_ShowRangeFinder, Me.tb_gr_Zoom100, Me.tb_gr_FontGet, Me.tb_gr_DeleteAnnot, Me.tb_ResetDefault, Me.tb_ResetLast, Me.tb_gr_Series, Me.tb_Gr_FmtTitle, Me.tb_Gr_FmtAxisX, Me.tb_gr_FmtAxisY, Me.tb_gr_FmtPlotLines, Me.tb_gr_FmtLegend, Me.tb_gr_FormatDetail, Me.tb_gr_showhide, Me.tb_gr_FormatQuick, Me.tb_gr_AddNewTab, Me.tb_gr_CopyPoint, Me.tb_gr_CopySeries, Me.tbtest, Me.tb_gr_FmtAxisY2, Me.tb_gr_ShowHeader, Me.tb_gr_GraphGuide, Me.tb_gr_TimeShow, Me.tb_gr_CreateAnnotationforPoint, Me.tb_gr_FindMinimum, Me.tb_gr_FindMaximum, Me.tb_gr_TimeReset, Me.tb_gr_AddToPFATable, Me.tb_gr_RemoveFromPFATable, Me.tb_gr_GenerationDetails, Me.tb_gr_LegendDirection, Me.tb_gr_ExportExcel, Me.tb_gr_CopyDataandHeaders, Me.tb_gr_CopyDataMenu, Me.tb_gr_BackColor, Me.tb_gr_RemoveJunctionLabel, Me.tb_gr_ManageJunctionLabels, Me.tb_gr_LegendAlign, Me.tb_gr_Font, Me.tb_gr_Text, Me.tb_gr_Scale, Me.tb_gr_timeFontSize, Me.tb_gr_TimeDecimals, Me.tb_gr_TimeDecimalPlaces})
        Me.BarManager1.MaxItemId = 30
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'tsb_Graph_Results
        '
        Me.tsb_Graph_Results.BarName = "tsb_Graph_Results"
        Me.tsb_Graph_Results.DockCol = 0
        Me.tsb_Graph_Results.DockRow = 0
        Me.tsb_Graph_Results.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsb_Graph_Results.FloatLocation = New System.Drawing.Point(334, 174)
        Me.tsb_Graph_Results.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_SelectGraphData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_CopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.cmCopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Label, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowPointMarkers, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Legend), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendShowCheckMarks), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CrossHair), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowRangeFinder), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_ShowJctOverlay), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Zoom100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmFormat, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_SaveAs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Save), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_SaveOverwrite), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GraphGuide)})
        Me.tsb_Graph_Results.OptionsBar.AllowQuickCustomization = False
        Me.tsb_Graph_Results.OptionsBar.AutoPopupMode = DevExpress.XtraBars.BarAutoPopupMode.All
        Me.tsb_Graph_Results.OptionsBar.DrawDragBorder = False
        Me.tsb_Graph_Results.OptionsBar.MultiLine = True
        Me.tsb_Graph_Results.OptionsBar.UseWholeRow = True
        Me.tsb_Graph_Results.Text = "tsb_Graph_Results"
        '
        'tb_GR_SelectGraphData
        '
        Me.tb_GR_SelectGraphData.Caption = "Select &Graph Parameters..."
        Me.tb_GR_SelectGraphData.Delimiter = False
        Me.tb_GR_SelectGraphData.Id = 2
        Me.tb_GR_SelectGraphData.Image = My.Resources.Resources.AFT16_Graph_SelectGraphData
        Me.tb_GR_SelectGraphData.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_SelectGraphData
        Me.tb_GR_SelectGraphData.Name = "tb_GR_SelectGraphData"
        Me.tb_GR_SelectGraphData.Text = "Select &Graph Parameters..."
        Me.tb_GR_SelectGraphData.UserData = Nothing
        '
        'tb_GR_Copy
        '
        Me.tb_GR_Copy.Caption = "&Copy Graph Image"
        Me.tb_GR_Copy.Delimiter = False
        Me.tb_GR_Copy.Id = 3
        Me.tb_GR_Copy.Image = My.Resources.Resources.AFT16_Graph_Copy
        Me.tb_GR_Copy.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_Copy
        Me.tb_GR_Copy.Name = "tb_GR_Copy"
        Me.tb_GR_Copy.Text = "&Copy Graph Image"
        Me.tb_GR_Copy.UserData = Nothing
        '
        'tb_GR_CopyData
        '
        Me.tb_GR_CopyData.Caption = "Copy &X-Y Data"
        Me.tb_GR_CopyData.Delimiter = False
        Me.tb_GR_CopyData.Id = 4
        Me.tb_GR_CopyData.Image = My.Resources.Resources.AFT16_Graph_CopyData
        Me.tb_GR_CopyData.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_CopyData
        Me.tb_GR_CopyData.Name = "tb_GR_CopyData"
        Me.tb_GR_CopyData.Text = "Copy &X-Y Data"
        Me.tb_GR_CopyData.UserData = Nothing
        '
        'cmCopyData
        '
        Me.cmCopyData.Caption = "Copy &X-Y Data"
        Me.cmCopyData.Delimiter = False
        Me.cmCopyData.Id = 20
        Me.cmCopyData.Image = My.Resources.Resources.AFT16_Graph_CopyData
        Me.cmCopyData.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_CopyData
        Me.cmCopyData.ItemAppearance.Normal.Options.UseImage = True
        Me.cmCopyData.ItemInMenuAppearance.Normal.Options.UseImage = True
        Me.cmCopyData.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyDataMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyDataandHeaders)})
        Me.cmCopyData.Name = "cmCopyData"
        Me.cmCopyData.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.cmCopyData.Text = "Copy &X-Y Data"
        Me.cmCopyData.UserData = Nothing
        '
        'tb_gr_CopyDataMenu
        '
        Me.tb_gr_CopyDataMenu.Caption = "Copy &X-Y Data"
        Me.tb_gr_CopyDataMenu.Delimiter = False
        Me.tb_gr_CopyDataMenu.Id = 47
        Me.tb_gr_CopyDataMenu.Image = Nothing
        Me.tb_gr_CopyDataMenu.Name = "tb_gr_CopyDataMenu"
        Me.tb_gr_CopyDataMenu.Text = "Copy &X-Y Data"
        Me.tb_gr_CopyDataMenu.UserData = Nothing
        '
        'tb_gr_CopyDataandHeaders
        '
        Me.tb_gr_CopyDataandHeaders.Caption = "Copy X-&Y Data with Headers"
        Me.tb_gr_CopyDataandHeaders.Delimiter = False
        Me.tb_gr_CopyDataandHeaders.Id = 46
        Me.tb_gr_CopyDataandHeaders.Image = Nothing
        Me.tb_gr_CopyDataandHeaders.Name = "tb_gr_CopyDataandHeaders"
        Me.tb_gr_CopyDataandHeaders.Text = "Copy X-&Y Data with Headers"
        Me.tb_gr_CopyDataandHeaders.UserData = Nothing
        '
        'tb_gr_ShowData
        '
        Me.tb_gr_ShowData.Caption = "Show Data"
        Me.tb_gr_ShowData.Delimiter = False
        Me.tb_gr_ShowData.Id = 5
        Me.tb_gr_ShowData.Image = My.Resources.Resources.AFT16_Graph_ShowData
        Me.tb_gr_ShowData.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_ShowData
        Me.tb_gr_ShowData.Name = "tb_gr_ShowData"
        Me.tb_gr_ShowData.Text = "Show Data"
        Me.tb_gr_ShowData.UserData = Nothing
        '
        'tb_Gr_Label
        '
        Me.tb_Gr_Label.Caption = "Create Annotation..."
        Me.tb_Gr_Label.Delimiter = False
        Me.tb_Gr_Label.Id = 6
        Me.tb_Gr_Label.Image = My.Resources.Resources.AFT16_Graph_Label
        Me.tb_Gr_Label.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_Label
        Me.tb_Gr_Label.Name = "tb_Gr_Label"
        Me.tb_Gr_Label.Text = "Create Annotation..."
        Me.tb_Gr_Label.UserData = Nothing
        '
        'tb_gr_ShowPointMarkers
        '
        Me.tb_gr_ShowPointMarkers.Caption = "Show Point Markers"
        Me.tb_gr_ShowPointMarkers.Delimiter = False
        Me.tb_gr_ShowPointMarkers.Id = 1
        Me.tb_gr_ShowPointMarkers.Image = My.Resources.Resources.AFT16_Graph_ShowPointMarkers
        Me.tb_gr_ShowPointMarkers.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_ShowPointMarkers
        Me.tb_gr_ShowPointMarkers.Name = "tb_gr_ShowPointMarkers"
        Me.tb_gr_ShowPointMarkers.Text = "Show Point Markers"
        Me.tb_gr_ShowPointMarkers.UserData = Nothing
        '
        'tb_GR_Legend
        '
        Me.tb_GR_Legend.Caption = "Show Legend"
        Me.tb_GR_Legend.Delimiter = False
        Me.tb_GR_Legend.Id = 8
        Me.tb_GR_Legend.Image = My.Resources.Resources.AFT16_Graph_Legend
        Me.tb_GR_Legend.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_Legend
        Me.tb_GR_Legend.Name = "tb_GR_Legend"
        Me.tb_GR_Legend.Text = "Show Legend"
        Me.tb_GR_Legend.UserData = Nothing
        '
        'tb_gr_LegendShowCheckMarks
        '
        Me.tb_gr_LegendShowCheckMarks.Caption = "Show Check Boxes in Legend"
        Me.tb_gr_LegendShowCheckMarks.Delimiter = False
        Me.tb_gr_LegendShowCheckMarks.Id = 12
        Me.tb_gr_LegendShowCheckMarks.Image = CType(resources.GetObject("tb_gr_LegendShowCheckMarks.Image"), System.Drawing.Image)
        Me.tb_gr_LegendShowCheckMarks.ImageOptions.Image = CType(resources.GetObject("tb_gr_LegendShowCheckMarks.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_LegendShowCheckMarks.Name = "tb_gr_LegendShowCheckMarks"
        Me.tb_gr_LegendShowCheckMarks.Text = "Show Check Boxes in Legend"
        Me.tb_gr_LegendShowCheckMarks.UserData = Nothing
        '
        'tb_gr_CrossHair
        '
        Me.tb_gr_CrossHair.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.tb_gr_CrossHair.Caption = "Show Cross Hair"
        Me.tb_gr_CrossHair.Delimiter = False
        Me.tb_gr_CrossHair.Id = 13
        Me.tb_gr_CrossHair.Image = CType(resources.GetObject("tb_gr_CrossHair.Image"), System.Drawing.Image)
        Me.tb_gr_CrossHair.ImageOptions.Image = CType(resources.GetObject("tb_gr_CrossHair.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_CrossHair.Name = "tb_gr_CrossHair"
        Me.tb_gr_CrossHair.Text = "Show Cross Hair"
        Me.tb_gr_CrossHair.UserData = Nothing
        '
        'tb_gr_ShowRangeFinder
        '
        Me.tb_gr_ShowRangeFinder.Caption = "Show Range Finder"
        Me.tb_gr_ShowRangeFinder.Delimiter = False
        Me.tb_gr_ShowRangeFinder.Id = 14
        Me.tb_gr_ShowRangeFinder.Image = CType(resources.GetObject("tb_gr_ShowRangeFinder.Image"), System.Drawing.Image)
        Me.tb_gr_ShowRangeFinder.ImageOptions.Image = CType(resources.GetObject("tb_gr_ShowRangeFinder.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_ShowRangeFinder.Name = "tb_gr_ShowRangeFinder"
        Me.tb_gr_ShowRangeFinder.Text = "Show Range Finder"
        Me.tb_gr_ShowRangeFinder.UserData = Nothing
        '
        'tb_Gr_ShowJctOverlay
        '
        Me.tb_Gr_ShowJctOverlay.Caption = "Show Junction Locations"
        Me.tb_Gr_ShowJctOverlay.Delimiter = False
        Me.tb_Gr_ShowJctOverlay.Id = 7
        Me.tb_Gr_ShowJctOverlay.Image = My.Resources.Resources.AFT16_Graph_ShowJctOverlay
        Me.tb_Gr_ShowJctOverlay.ImageOptions.Image = My.Resources.Resources.AFT16_Graph_ShowJctOverlay
        Me.tb_Gr_ShowJctOverlay.Name = "tb_Gr_ShowJctOverlay"
        Me.tb_Gr_ShowJctOverlay.Text = "Show Junction Locations"
        Me.tb_Gr_ShowJctOverlay.UserData = Nothing
        '
        'tb_gr_Zoom100
        '
        Me.tb_gr_Zoom100.Caption = "100%"
        Me.tb_gr_Zoom100.Delimiter = False
        Me.tb_gr_Zoom100.Id = 15
        Me.tb_gr_Zoom100.Image = CType(resources.GetObject("tb_gr_Zoom100.Image"), System.Drawing.Image)
        Me.tb_gr_Zoom100.ImageOptions.Image = CType(resources.GetObject("tb_gr_Zoom100.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_Zoom100.Name = "tb_gr_Zoom100"
        Me.tb_gr_Zoom100.Text = "100%"
        Me.tb_gr_Zoom100.UserData = Nothing
        '
        'cmFormat
        '
        Me.cmFormat.Caption = "Format"
        Me.cmFormat.Delimiter = False
        Me.cmFormat.Id = 21
        Me.cmFormat.Image = CType(resources.GetObject("cmFormat.Image"), System.Drawing.Image)
        Me.cmFormat.ImageOptions.Image = CType(resources.GetObject("cmFormat.ImageOptions.Image"), System.Drawing.Image)
        Me.cmFormat.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FormatQuick), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_FmtTitle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_FmtAxisX), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtAxisY), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtAxisY2), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtLegend), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtPlotLines), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_BackColor), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FontGet, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetLast, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetDefault), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_TimeShow, True)})
        Me.cmFormat.Name = "cmFormat"
        Me.cmFormat.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.cmFormat.Text = "Format"
        Me.cmFormat.UserData = Nothing
        '
        'tb_gr_FormatQuick
        '
        Me.tb_gr_FormatQuick.Caption = "Quick Graph Formatting..."
        Me.tb_gr_FormatQuick.Delimiter = False
        Me.tb_gr_FormatQuick.Id = 28
        Me.tb_gr_FormatQuick.Image = Nothing
        Me.tb_gr_FormatQuick.Name = "tb_gr_FormatQuick"
        Me.tb_gr_FormatQuick.Text = "Quick Graph Formatting..."
        Me.tb_gr_FormatQuick.UserData = Nothing
        '
        'tb_Gr_FmtTitle
        '
        Me.tb_Gr_FmtTitle.Caption = "Graph Title..."
        Me.tb_Gr_FmtTitle.Delimiter = False
        Me.tb_Gr_FmtTitle.Id = 21
        Me.tb_Gr_FmtTitle.Image = Nothing
        Me.tb_Gr_FmtTitle.Name = "tb_Gr_FmtTitle"
        Me.tb_Gr_FmtTitle.Text = "Graph Title..."
        Me.tb_Gr_FmtTitle.UserData = Nothing
        '
        'tb_Gr_FmtAxisX
        '
        Me.tb_Gr_FmtAxisX.Caption = "X-Axis..."
        Me.tb_Gr_FmtAxisX.Delimiter = False
        Me.tb_Gr_FmtAxisX.Id = 22
        Me.tb_Gr_FmtAxisX.Image = Nothing
        Me.tb_Gr_FmtAxisX.Name = "tb_Gr_FmtAxisX"
        Me.tb_Gr_FmtAxisX.Text = "X-Axis..."
        Me.tb_Gr_FmtAxisX.UserData = Nothing
        '
        'tb_gr_FmtAxisY
        '
        Me.tb_gr_FmtAxisY.Caption = "Y-Axis  (Primary)..."
        Me.tb_gr_FmtAxisY.Delimiter = False
        Me.tb_gr_FmtAxisY.Id = 23
        Me.tb_gr_FmtAxisY.Image = Nothing
        Me.tb_gr_FmtAxisY.Name = "tb_gr_FmtAxisY"
        Me.tb_gr_FmtAxisY.Text = "Y-Axis  (Primary)..."
        Me.tb_gr_FmtAxisY.UserData = Nothing
        '
        'tb_gr_FmtAxisY2
        '
        Me.tb_gr_FmtAxisY2.Caption = "Y-Axis (Secondary)..."
        Me.tb_gr_FmtAxisY2.Delimiter = False
        Me.tb_gr_FmtAxisY2.Id = 33
        Me.tb_gr_FmtAxisY2.Image = Nothing
        Me.tb_gr_FmtAxisY2.Name = "tb_gr_FmtAxisY2"
        Me.tb_gr_FmtAxisY2.Text = "Y-Axis (Secondary)..."
        Me.tb_gr_FmtAxisY2.UserData = Nothing
        '
        'tb_gr_FmtLegend
        '
        Me.tb_gr_FmtLegend.Caption = "Legend Location/Font Size..."
        Me.tb_gr_FmtLegend.Delimiter = False
        Me.tb_gr_FmtLegend.Id = 25
        Me.tb_gr_FmtLegend.Image = Nothing
        Me.tb_gr_FmtLegend.Name = "tb_gr_FmtLegend"
        Me.tb_gr_FmtLegend.Text = "Legend Location/Font Size..."
        Me.tb_gr_FmtLegend.UserData = Nothing
        '
        'tb_gr_FmtPlotLines
        '
        Me.tb_gr_FmtPlotLines.Caption = "Plot Lines/Legend Text..."
        Me.tb_gr_FmtPlotLines.Delimiter = False
        Me.tb_gr_FmtPlotLines.Id = 24
        Me.tb_gr_FmtPlotLines.Image = Nothing
        Me.tb_gr_FmtPlotLines.Name = "tb_gr_FmtPlotLines"
        Me.tb_gr_FmtPlotLines.Text = "Plot Lines/Legend Text..."
        Me.tb_gr_FmtPlotLines.UserData = Nothing
        '
        'tb_gr_BackColor
        '
        Me.tb_gr_BackColor.Caption = "Background Color..."
        Me.tb_gr_BackColor.Delimiter = False
        Me.tb_gr_BackColor.Id = 48
        Me.tb_gr_BackColor.Image = Nothing
        Me.tb_gr_BackColor.Name = "tb_gr_BackColor"
        Me.tb_gr_BackColor.Text = "Background Color..."
        Me.tb_gr_BackColor.UserData = Nothing
        '
        'tb_gr_FontGet
        '
        Me.tb_gr_FontGet.Caption = "Set Graph Font Style..."
        Me.tb_gr_FontGet.Delimiter = False
        Me.tb_gr_FontGet.Id = 16
        Me.tb_gr_FontGet.Image = CType(resources.GetObject("tb_gr_FontGet.Image"), System.Drawing.Image)
        Me.tb_gr_FontGet.ImageOptions.Image = CType(resources.GetObject("tb_gr_FontGet.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_FontGet.Name = "tb_gr_FontGet"
        Me.tb_gr_FontGet.Text = "Set Graph Font Style..."
        Me.tb_gr_FontGet.UserData = Nothing
        '
        'tb_ResetLast
        '
        Me.tb_ResetLast.Caption = "Reset to Last Format"
        Me.tb_ResetLast.Delimiter = False
        Me.tb_ResetLast.Id = 19
        Me.tb_ResetLast.Image = Nothing
        Me.tb_ResetLast.Name = "tb_ResetLast"
        Me.tb_ResetLast.Text = "Reset to Last Format"
        Me.tb_ResetLast.UserData = Nothing
        '
        'tb_ResetDefault
        '
        Me.tb_ResetDefault.Caption = "Reset"
        Me.tb_ResetDefault.Delimiter = False
        Me.tb_ResetDefault.Id = 18
        Me.tb_ResetDefault.Image = Nothing
        Me.tb_ResetDefault.Name = "tb_ResetDefault"
        Me.tb_ResetDefault.Text = "Reset"
        Me.tb_ResetDefault.UserData = Nothing
        '
        'tb_gr_TimeShow
        '
        Me.tb_gr_TimeShow.Caption = "Show Time"
        Me.tb_gr_TimeShow.Delimiter = False
        Me.tb_gr_TimeShow.Id = 36
        Me.tb_gr_TimeShow.Image = Nothing
        Me.tb_gr_TimeShow.Name = "tb_gr_TimeShow"
        Me.tb_gr_TimeShow.Text = "Show Time"
        Me.tb_gr_TimeShow.UserData = Nothing
        '
        'tb_gr_SaveAs
        '
        Me.tb_gr_SaveAs.Caption = "Add Graph To List..."
        Me.tb_gr_SaveAs.Delimiter = False
        Me.tb_gr_SaveAs.Id = 9
        Me.tb_gr_SaveAs.Image = CType(resources.GetObject("tb_gr_SaveAs.Image"), System.Drawing.Image)
        Me.tb_gr_SaveAs.ImageOptions.Image = CType(resources.GetObject("tb_gr_SaveAs.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_SaveAs.Name = "tb_gr_SaveAs"
        Me.tb_gr_SaveAs.Text = "Add Graph To List..."
        Me.tb_gr_SaveAs.UserData = Nothing
        '
        'tb_gr_Save
        '
        Me.tb_gr_Save.Caption = "Update Current Graph in List: Pump & System Curve"
        Me.tb_gr_Save.Delimiter = False
        Me.tb_gr_Save.Id = 10
        Me.tb_gr_Save.Image = CType(resources.GetObject("tb_gr_Save.Image"), System.Drawing.Image)
        Me.tb_gr_Save.ImageOptions.Image = CType(resources.GetObject("tb_gr_Save.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_Save.Name = "tb_gr_Save"
        Me.tb_gr_Save.Text = "Update Current Graph in List: Pump & System Curve"
        Me.tb_gr_Save.UserData = Nothing
        '
        'tb_gr_SaveOverwrite
        '
        Me.tb_gr_SaveOverwrite.Caption = "Replace Graph in List:"
        Me.tb_gr_SaveOverwrite.Delimiter = False
        Me.tb_gr_SaveOverwrite.Id = 11
        Me.tb_gr_SaveOverwrite.Image = CType(resources.GetObject("tb_gr_SaveOverwrite.Image"), System.Drawing.Image)
        Me.tb_gr_SaveOverwrite.ImageOptions.Image = CType(resources.GetObject("tb_gr_SaveOverwrite.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_SaveOverwrite.Name = "tb_gr_SaveOverwrite"
        Me.tb_gr_SaveOverwrite.Text = "Replace Graph in List:"
        Me.tb_gr_SaveOverwrite.UserData = Nothing
        '
        'tb_gr_GraphGuide
        '
        Me.tb_gr_GraphGuide.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_gr_GraphGuide.Caption = "What Would You Like to Do?"
        Me.tb_gr_GraphGuide.Delimiter = False
        Me.tb_gr_GraphGuide.Id = 35
        Me.tb_gr_GraphGuide.Image = CType(resources.GetObject("tb_gr_GraphGuide.Image"), System.Drawing.Image)
        Me.tb_gr_GraphGuide.ImageOptions.Image = CType(resources.GetObject("tb_gr_GraphGuide.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_GraphGuide.Name = "tb_gr_GraphGuide"
        Me.tb_gr_GraphGuide.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.tb_gr_GraphGuide.Text = "What Would You Like to Do?"
        Me.tb_gr_GraphGuide.UserData = Nothing
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1144, 24)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 598)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1144, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 24)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 574)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1144, 24)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 574)
        '
        'cmGraph
        '
        Me.cmGraph.Caption = "Graph Options"
        Me.cmGraph.Delimiter = False
        Me.cmGraph.Id = 22
        Me.cmGraph.Image = Nothing
        Me.cmGraph.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ManageJunctionLabels)})
        Me.cmGraph.Name = "cmGraph"
        Me.cmGraph.Text = "Graph Options"
        Me.cmGraph.UserData = Nothing
        '
        'tb_gr_ManageJunctionLabels
        '
        Me.tb_gr_ManageJunctionLabels.Caption = "Manage Junction Locations..."
        Me.tb_gr_ManageJunctionLabels.Delimiter = False
        Me.tb_gr_ManageJunctionLabels.Id = 50
        Me.tb_gr_ManageJunctionLabels.Image = Nothing
        Me.tb_gr_ManageJunctionLabels.Name = "tb_gr_ManageJunctionLabels"
        Me.tb_gr_ManageJunctionLabels.Text = "Manage Junction Locations..."
        Me.tb_gr_ManageJunctionLabels.UserData = Nothing
        '
        'cmGraphObject
        '
        Me.cmGraphObject.Delimiter = False
        Me.cmGraphObject.Id = 23
        Me.cmGraphObject.Image = Nothing
        Me.cmGraphObject.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Text), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Font, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Scale, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Legend, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendShowCheckMarks), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendAlign, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendDirection, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetDefault, True)})
        Me.cmGraphObject.Name = "cmGraphObject"
        Me.cmGraphObject.Text = ""
        Me.cmGraphObject.UserData = Nothing
        '
        'tb_gr_Text
        '
        Me.tb_gr_Text.Caption = "Text"
        Me.tb_gr_Text.Delimiter = False
        Me.tb_gr_Text.Id = 53
        Me.tb_gr_Text.Image = Nothing
        Me.tb_gr_Text.Name = "tb_gr_Text"
        Me.tb_gr_Text.Text = "Text"
        Me.tb_gr_Text.UserData = Nothing
        '
        'tb_gr_Font
        '
        Me.tb_gr_Font.Caption = "Font Size"
        Me.tb_gr_Font.Delimiter = False
        Me.tb_gr_Font.Id = 52
        Me.tb_gr_Font.Image = Nothing
        Me.tb_gr_Font.Name = "tb_gr_Font"
        Me.tb_gr_Font.Text = "Font Size"
        Me.tb_gr_Font.UserData = Nothing
        '
        'tb_gr_Scale
        '
        Me.tb_gr_Scale.Caption = "Scale/Ticks"
        Me.tb_gr_Scale.Delimiter = False
        Me.tb_gr_Scale.Id = 54
        Me.tb_gr_Scale.Image = Nothing
        Me.tb_gr_Scale.Name = "tb_gr_Scale"
        Me.tb_gr_Scale.Text = "Scale/Ticks"
        Me.tb_gr_Scale.UserData = Nothing
        '
        'tb_gr_LegendAlign
        '
        Me.tb_gr_LegendAlign.Caption = "Legend Location"
        Me.tb_gr_LegendAlign.Delimiter = False
        Me.tb_gr_LegendAlign.Id = 51
        Me.tb_gr_LegendAlign.Image = Nothing
        Me.tb_gr_LegendAlign.Name = "tb_gr_LegendAlign"
        Me.tb_gr_LegendAlign.Text = "Legend Location"
        Me.tb_gr_LegendAlign.UserData = Nothing
        '
        'tb_gr_LegendDirection
        '
        Me.tb_gr_LegendDirection.Caption = "Change Legend Direction"
        Me.tb_gr_LegendDirection.Delimiter = False
        Me.tb_gr_LegendDirection.Id = 44
        Me.tb_gr_LegendDirection.Image = Nothing
        Me.tb_gr_LegendDirection.Name = "tb_gr_LegendDirection"
        Me.tb_gr_LegendDirection.Text = "Change Legend Direction"
        Me.tb_gr_LegendDirection.UserData = Nothing
        '
        'cmAnnot
        '
        Me.cmAnnot.Delimiter = False
        Me.cmAnnot.Id = 24
        Me.cmAnnot.Image = Nothing
        Me.cmAnnot.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Label), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_DeleteAnnot, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CreateAnnotationforPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_AddToPFATable, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveFromPFATable)})
        Me.cmAnnot.Name = "cmAnnot"
        Me.cmAnnot.Text = ""
        Me.cmAnnot.UserData = Nothing
        '
        'tb_gr_DeleteAnnot
        '
        Me.tb_gr_DeleteAnnot.Caption = "Delete Annotation"
        Me.tb_gr_DeleteAnnot.Delimiter = False
        Me.tb_gr_DeleteAnnot.Id = 17
        Me.tb_gr_DeleteAnnot.Image = Nothing
        Me.tb_gr_DeleteAnnot.Name = "tb_gr_DeleteAnnot"
        Me.tb_gr_DeleteAnnot.Text = "Delete Annotation"
        Me.tb_gr_DeleteAnnot.UserData = Nothing
        '
        'tb_gr_CreateAnnotationforPoint
        '
        Me.tb_gr_CreateAnnotationforPoint.Caption = "Convert to Annotation"
        Me.tb_gr_CreateAnnotationforPoint.Delimiter = False
        Me.tb_gr_CreateAnnotationforPoint.Id = 37
        Me.tb_gr_CreateAnnotationforPoint.Image = Nothing
        Me.tb_gr_CreateAnnotationforPoint.Name = "tb_gr_CreateAnnotationforPoint"
        Me.tb_gr_CreateAnnotationforPoint.Text = "Convert to Annotation"
        Me.tb_gr_CreateAnnotationforPoint.UserData = Nothing
        '
        'tb_gr_AddToPFATable
        '
        Me.tb_gr_AddToPFATable.Caption = "Evaluate Excitation Frequency"
        Me.tb_gr_AddToPFATable.Delimiter = False
        Me.tb_gr_AddToPFATable.Id = 41
        Me.tb_gr_AddToPFATable.Image = Nothing
        Me.tb_gr_AddToPFATable.Name = "tb_gr_AddToPFATable"
        Me.tb_gr_AddToPFATable.Text = "Evaluate Excitation Frequency"
        Me.tb_gr_AddToPFATable.UserData = Nothing
        '
        'tb_gr_RemoveFromPFATable
        '
        Me.tb_gr_RemoveFromPFATable.Caption = "Remove Frequency From Evaluation"
        Me.tb_gr_RemoveFromPFATable.Delimiter = False
        Me.tb_gr_RemoveFromPFATable.Id = 42
        Me.tb_gr_RemoveFromPFATable.Image = Nothing
        Me.tb_gr_RemoveFromPFATable.Name = "tb_gr_RemoveFromPFATable"
        Me.tb_gr_RemoveFromPFATable.Text = "Remove Frequency From Evaluation"
        Me.tb_gr_RemoveFromPFATable.UserData = Nothing
        '
        'cmData
        '
        Me.cmData.Delimiter = False
        Me.cmData.Id = 25
        Me.cmData.Image = Nothing
        Me.cmData.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FindMaximum), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FindMinimum), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CreateAnnotationforPoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyPoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopySeries), New DevExpress.XtraBars.LinkPersistInfo(Me.cmCopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_CopyData)})
        Me.cmData.Name = "cmData"
        Me.cmData.Text = ""
        Me.cmData.UserData = Nothing
        '
        'tb_gr_FindMaximum
        '
        Me.tb_gr_FindMaximum.Caption = "Find Maximum"
        Me.tb_gr_FindMaximum.Delimiter = False
        Me.tb_gr_FindMaximum.Id = 39
        Me.tb_gr_FindMaximum.Image = Nothing
        Me.tb_gr_FindMaximum.Name = "tb_gr_FindMaximum"
        Me.tb_gr_FindMaximum.Text = "Find Maximum"
        Me.tb_gr_FindMaximum.UserData = Nothing
        '
        'tb_gr_FindMinimum
        '
        Me.tb_gr_FindMinimum.Caption = "Find Minimum"
        Me.tb_gr_FindMinimum.Delimiter = False
        Me.tb_gr_FindMinimum.Id = 38
        Me.tb_gr_FindMinimum.Image = Nothing
        Me.tb_gr_FindMinimum.Name = "tb_gr_FindMinimum"
        Me.tb_gr_FindMinimum.Text = "Find Minimum"
        Me.tb_gr_FindMinimum.UserData = Nothing
        '
        'tb_gr_CopyPoint
        '
        Me.tb_gr_CopyPoint.Caption = "Copy X-Y Data (Current &Point)"
        Me.tb_gr_CopyPoint.Delimiter = False
        Me.tb_gr_CopyPoint.Id = 30
        Me.tb_gr_CopyPoint.Image = Nothing
        Me.tb_gr_CopyPoint.Name = "tb_gr_CopyPoint"
        Me.tb_gr_CopyPoint.Text = "Copy X-Y Data (Current &Point)"
        Me.tb_gr_CopyPoint.UserData = Nothing
        '
        'tb_gr_CopySeries
        '
        Me.tb_gr_CopySeries.Caption = "Copy X-Y Data (Current &Series)"
        Me.tb_gr_CopySeries.Delimiter = False
        Me.tb_gr_CopySeries.Id = 31
        Me.tb_gr_CopySeries.Image = Nothing
        Me.tb_gr_CopySeries.Name = "tb_gr_CopySeries"
        Me.tb_gr_CopySeries.Text = "Copy X-Y Data (Current &Series)"
        Me.tb_gr_CopySeries.UserData = Nothing
        '
        'cmTimeLabel
        '
        Me.cmTimeLabel.Delimiter = False
        Me.cmTimeLabel.Id = 26
        Me.cmTimeLabel.Image = Nothing
        Me.cmTimeLabel.Name = "cmTimeLabel"
        Me.cmTimeLabel.Text = ""
        Me.cmTimeLabel.UserData = Nothing
        '
        'cmPFA
        '
        Me.cmPFA.Delimiter = False
        Me.cmPFA.Id = 27
        Me.cmPFA.Image = Nothing
        Me.cmPFA.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveFromPFATable)})
        Me.cmPFA.Name = "cmPFA"
        Me.cmPFA.Text = ""
        Me.cmPFA.UserData = Nothing
        '
        'cmJunction
        '
        Me.cmJunction.Delimiter = False
        Me.cmJunction.Id = 28
        Me.cmJunction.Image = Nothing
        Me.cmJunction.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveJunctionLabel), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ManageJunctionLabels, True)})
        Me.cmJunction.Name = "cmJunction"
        Me.cmJunction.Text = ""
        Me.cmJunction.UserData = Nothing
        '
        'tb_gr_RemoveJunctionLabel
        '
        Me.tb_gr_RemoveJunctionLabel.Caption = "Hide Junction Label"
        Me.tb_gr_RemoveJunctionLabel.Delimiter = False
        Me.tb_gr_RemoveJunctionLabel.Id = 49
        Me.tb_gr_RemoveJunctionLabel.Image = Nothing
        Me.tb_gr_RemoveJunctionLabel.Name = "tb_gr_RemoveJunctionLabel"
        Me.tb_gr_RemoveJunctionLabel.Text = "Hide Junction Label"
        Me.tb_gr_RemoveJunctionLabel.UserData = Nothing
        '
        'tb_gr_timeUnits
        '
        Me.tb_gr_timeUnits.Caption = "Time Units"
        Me.tb_gr_timeUnits.Delimiter = False
        Me.tb_gr_timeUnits.Id = 1
        Me.tb_gr_timeUnits.Image = Nothing
        Me.tb_gr_timeUnits.Name = "tb_gr_timeUnits"
        Me.tb_gr_timeUnits.Text = "Time Units"
        Me.tb_gr_timeUnits.UserData = Nothing
        '
        'tb_gr_Series
        '
        Me.tb_gr_Series.Caption = "Plot Line Formatting..."
        Me.tb_gr_Series.Delimiter = False
        Me.tb_gr_Series.Id = 20
        Me.tb_gr_Series.Image = Nothing
        Me.tb_gr_Series.Name = "tb_gr_Series"
        Me.tb_gr_Series.Text = "Plot Line Formatting..."
        Me.tb_gr_Series.UserData = Nothing
        '
        'tb_gr_FormatDetail
        '
        Me.tb_gr_FormatDetail.Caption = "Detailed Graph Formatting..."
        Me.tb_gr_FormatDetail.Delimiter = False
        Me.tb_gr_FormatDetail.Id = 26
        Me.tb_gr_FormatDetail.Image = Nothing
        Me.tb_gr_FormatDetail.Name = "tb_gr_FormatDetail"
        Me.tb_gr_FormatDetail.Text = "Detailed Graph Formatting..."
        Me.tb_gr_FormatDetail.UserData = Nothing
        '
        'tb_gr_showhide
        '
        Me.tb_gr_showhide.Caption = "<"
        Me.tb_gr_showhide.Delimiter = False
        Me.tb_gr_showhide.Id = 27
        Me.tb_gr_showhide.Image = Nothing
        Me.tb_gr_showhide.Name = "tb_gr_showhide"
        Me.tb_gr_showhide.Text = "<"
        Me.tb_gr_showhide.UserData = Nothing
        '
        'tb_gr_AddNewTab
        '
        Me.tb_gr_AddNewTab.Caption = "Add New Graph Tab"
        Me.tb_gr_AddNewTab.Delimiter = False
        Me.tb_gr_AddNewTab.Id = 29
        Me.tb_gr_AddNewTab.Image = CType(resources.GetObject("tb_gr_AddNewTab.Image"), System.Drawing.Image)
        Me.tb_gr_AddNewTab.ImageOptions.Image = CType(resources.GetObject("tb_gr_AddNewTab.ImageOptions.Image"), System.Drawing.Image)
        Me.tb_gr_AddNewTab.Name = "tb_gr_AddNewTab"
        Me.tb_gr_AddNewTab.Text = "Add New Graph Tab"
        Me.tb_gr_AddNewTab.UserData = Nothing
        '
        'tbtest
        '
        Me.tbtest.Caption = "test"
        Me.tbtest.Delimiter = False
        Me.tbtest.Id = 32
        Me.tbtest.Image = Nothing
        Me.tbtest.Name = "tbtest"
        Me.tbtest.Text = "test"
        Me.tbtest.UserData = Nothing
        '
        'tb_gr_ShowHeader
        '
        Me.tb_gr_ShowHeader.Caption = "Show Header"
        Me.tb_gr_ShowHeader.Delimiter = False
        Me.tb_gr_ShowHeader.Id = 34
        Me.tb_gr_ShowHeader.Image = Nothing
        Me.tb_gr_ShowHeader.Name = "tb_gr_ShowHeader"
        Me.tb_gr_ShowHeader.Text = "Show Header"
        Me.tb_gr_ShowHeader.UserData = Nothing
        '
        'tb_gr_TimeReset
        '
        Me.tb_gr_TimeReset.Caption = "Reset"
        Me.tb_gr_TimeReset.Delimiter = False
        Me.tb_gr_TimeReset.Id = 40
        Me.tb_gr_TimeReset.Image = Nothing
        Me.tb_gr_TimeReset.Name = "tb_gr_TimeReset"
        Me.tb_gr_TimeReset.Text = "Reset"
        Me.tb_gr_TimeReset.UserData = Nothing
        '
        'tb_gr_GenerationDetails
        '
        Me.tb_gr_GenerationDetails.Caption = "Show Graph Data Generation Details..."
        Me.tb_gr_GenerationDetails.Delimiter = False
        Me.tb_gr_GenerationDetails.Id = 43
        Me.tb_gr_GenerationDetails.Image = Nothing
        Me.tb_gr_GenerationDetails.Name = "tb_gr_GenerationDetails"
        Me.tb_gr_GenerationDetails.Text = "Show Graph Data Generation Details..."
        Me.tb_gr_GenerationDetails.UserData = Nothing
        '
        'tb_gr_ExportExcel
        '
        Me.tb_gr_ExportExcel.Caption = "Export To Excel..."
        Me.tb_gr_ExportExcel.Delimiter = False
        Me.tb_gr_ExportExcel.Id = 45
        Me.tb_gr_ExportExcel.Image = Nothing
        Me.tb_gr_ExportExcel.Name = "tb_gr_ExportExcel"
        Me.tb_gr_ExportExcel.Text = "Export To Excel..."
        Me.tb_gr_ExportExcel.UserData = Nothing
        '
        'tb_gr_timeFontSize
        '
        Me.tb_gr_timeFontSize.Caption = "Font Size"
        Me.tb_gr_timeFontSize.Delimiter = False
        Me.tb_gr_timeFontSize.Id = 55
        Me.tb_gr_timeFontSize.Image = Nothing
        Me.tb_gr_timeFontSize.Name = "tb_gr_timeFontSize"
        Me.tb_gr_timeFontSize.Text = "Font Size"
        Me.tb_gr_timeFontSize.UserData = Nothing
        '
        'tb_gr_TimeDecimals
        '
        Me.tb_gr_TimeDecimals.Caption = "New Command"
        Me.tb_gr_TimeDecimals.Delimiter = False
        Me.tb_gr_TimeDecimals.Id = 56
        Me.tb_gr_TimeDecimals.Image = Nothing
        Me.tb_gr_TimeDecimals.Name = "tb_gr_TimeDecimals"
        Me.tb_gr_TimeDecimals.Text = "New Command"
        Me.tb_gr_TimeDecimals.UserData = Nothing
        '
        'tb_gr_TimeDecimalPlaces
        '
        Me.tb_gr_TimeDecimalPlaces.Caption = "Decimal Places"
        Me.tb_gr_TimeDecimalPlaces.Delimiter = False
        Me.tb_gr_TimeDecimalPlaces.Id = 57
        Me.tb_gr_TimeDecimalPlaces.Image = Nothing
        Me.tb_gr_TimeDecimalPlaces.Name = "tb_gr_TimeDecimalPlaces"
        Me.tb_gr_TimeDecimalPlaces.Text = "Decimal Places"
        Me.tb_gr_TimeDecimalPlaces.UserData = Nothing
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'cmCopyDatasi
        '
        Me.cmCopyDatasi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyDataMenu), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyDataandHeaders)})
        Me.cmCopyDatasi.Manager = Me.BarManager1
        Me.cmCopyDatasi.Name = "cmCopyDatasi"
        '
        'cmGraphsi
        '
        Me.cmGraphsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_SelectGraphData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_SaveAs, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Save), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_SaveOverwrite), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Copy, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmCopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_CopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_GenerationDetails), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Label, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowPointMarkers, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Legend, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendShowCheckMarks), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CrossHair), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ShowRangeFinder), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_ShowJctOverlay), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ManageJunctionLabels), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Zoom100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.cmFormat, True)})
        Me.cmGraphsi.Manager = Me.BarManager1
        Me.cmGraphsi.Name = "cmGraphsi"
        '
        'cmGraphObjectsi
        '
        Me.cmGraphObjectsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Text), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Font, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_Scale, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_Legend, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendShowCheckMarks), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendAlign, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_LegendDirection, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetDefault, True)})
        Me.cmGraphObjectsi.Manager = Me.BarManager1
        Me.cmGraphObjectsi.Name = "cmGraphObjectsi"
        '
        'cmAnnotsi
        '
        Me.cmAnnotsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_Label), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_DeleteAnnot, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CreateAnnotationforPoint), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_AddToPFATable, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveFromPFATable)})
        Me.cmAnnotsi.Manager = Me.BarManager1
        Me.cmAnnotsi.Name = "cmAnnotsi"
        '
        'cmFormatsi
        '
        Me.cmFormatsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FormatQuick), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_FmtTitle, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Gr_FmtAxisX), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtAxisY), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtAxisY2), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtLegend), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FmtPlotLines), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_BackColor), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FontGet, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetLast, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ResetDefault), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_TimeShow, True)})
        Me.cmFormatsi.Manager = Me.BarManager1
        Me.cmFormatsi.Name = "cmFormatsi"
        '
        'cmDatasi
        '
        Me.cmDatasi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FindMaximum), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_FindMinimum), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CreateAnnotationforPoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopyPoint, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_CopySeries), New DevExpress.XtraBars.LinkPersistInfo(Me.cmCopyData), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_GR_CopyData)})
        Me.cmDatasi.Manager = Me.BarManager1
        Me.cmDatasi.Name = "cmDatasi"
        '
        'cmTimeLabelsi
        '
        Me.cmTimeLabelsi.Manager = Me.BarManager1
        Me.cmTimeLabelsi.Name = "cmTimeLabelsi"
        '
        'cmPFAsi
        '
        Me.cmPFAsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveFromPFATable)})
        Me.cmPFAsi.Manager = Me.BarManager1
        Me.cmPFAsi.Name = "cmPFAsi"
        '
        'cmJunctionsi
        '
        Me.cmJunctionsi.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_RemoveJunctionLabel), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_gr_ManageJunctionLabels, True)})
        Me.cmJunctionsi.Manager = Me.BarManager1
        Me.cmJunctionsi.Name = "cmJunctionsi"
        '
        'TimerRightMouseDown
        '
        Me.TimerRightMouseDown.Interval = 200
        '
        'Graph_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.pnlTimeDecimals)
        Me.Controls.Add(Me.pnlTime)
        Me.Controls.Add(Me.FRM_Animation)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(131, 147)
        Me.Name = "Graph_UC"
        Me.Size = New System.Drawing.Size(1144, 598)
        Me.Tag = "4"
        CType(Me.RangeControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SwiftPlotDiagram1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SwiftPlotSeriesView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(SwiftPlotSeriesView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Series2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRA_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlScale.ResumeLayout(False)
        Me.pnlScale.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.pnlText.ResumeLayout(False)
        Me.pnlText.PerformLayout()
        Me.pnlFont.ResumeLayout(False)
        Me.pnlLegend.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlGraph.ResumeLayout(False)
        Me.pnlGraph.PerformLayout()
        Me.pnlLegendPop.ResumeLayout(False)
        Me.pnlLegendPop.PerformLayout()
        Me.lblError.ResumeLayout(False)
        Me.lblError.PerformLayout()
        Me.panelData.ResumeLayout(False)
        Me.pnlTimeOptions.ResumeLayout(False)
        Me.pnlTimeOptions.PerformLayout()
        Me.pnlFontSizeTime.ResumeLayout(False)
        Me.pnlFontTime.ResumeLayout(False)
        Me.pnlTextScale.ResumeLayout(False)
        Me.pnlFontSizeTextScale.ResumeLayout(False)
        Me.pnlTimeDecimals.ResumeLayout(False)
        Me.pnlMultiGraph.ResumeLayout(False)
        Me.FRM_Animation.ResumeLayout(False)
        Me.pnl_Step.ResumeLayout(False)
        Me.pnl_TimeSpeed.ResumeLayout(False)
        Me.pnl_Speed.ResumeLayout(False)
        Me.pnl_Time.ResumeLayout(False)
        Me.pnlTime.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmCopyDatasi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmGraphsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmGraphObjectsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmAnnotsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmFormatsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmDatasi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmTimeLabelsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmPFAsi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmJunctionsi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
