Partial Class Workspace_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Workspace_Form))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem2 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip3 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem3 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip4 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem4 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip5 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem5 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip6 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem6 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip7 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem7 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim SuperToolTip8 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem8 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Dim DockingContainer1 As DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer()
        Me.DocumentGroup1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup(Me.components)
        Me.Document1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document(Me.components)
        Me.PIC_FillCorner = New System.Windows.Forms.PictureBox()
        Me.IMG_Optimize = New System.Windows.Forms.PictureBox()
        Me.IMG_OptimizeConstraint = New System.Windows.Forms.PictureBox()
        Me.IMG_Constraint = New System.Windows.Forms.PictureBox()
        Me.IMG_Cost = New System.Windows.Forms.PictureBox()
        Me.IMG_CostConstraint = New System.Windows.Forms.PictureBox()
        Me.IMG_ComboUp = New System.Windows.Forms.PictureBox()
        Me.IMG_FingerJct = New System.Windows.Forms.PictureBox()
        Me.IMG_FingerPipe = New System.Windows.Forms.PictureBox()
        Me.IMG_HandPan = New System.Windows.Forms.PictureBox()
        Me.IMG_Transient = New System.Windows.Forms.PictureBox()
        Me.IMG_Optional = New System.Windows.Forms.PictureBox()
        Me.IMG_Clip = New System.Windows.Forms.PictureBox()
        Me._IMG_HiddenJctIcon_0 = New System.Windows.Forms.PictureBox()
        Me.TooltipTools = New AFTTooltipHTML2()
        Me.btn_PrinterScale = New System.Windows.Forms.Button()
        Me.panelAlign = New System.Windows.Forms.Panel()
        Me.OPT_JctLabLoc_TopRight = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_BottomRight = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_Bottom = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_BottomLeft = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_Left = New System.Windows.Forms.RadioButton()
        Me.IMG_JctLab = New System.Windows.Forms.PictureBox()
        Me.OPT_JctLabLoc_Top = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_Right = New System.Windows.Forms.RadioButton()
        Me.OPT_JctLabLoc_TopLeft = New System.Windows.Forms.RadioButton()
        Me.cmDock = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmToolbar = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetAsDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.UserDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FathomDefaultsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tbsepColor = New System.Windows.Forms.ToolStripSeparator()
        Me.SetAllJunctionColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimerRightMouseDown = New System.Windows.Forms.Timer(Me.components)
        Me.PanelZoomCustom = New System.Windows.Forms.Panel()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.lblSize = New System.Windows.Forms.Label()
        Me.tbZoom = New System.Windows.Forms.TrackBar()
        Me.DiagramWS = New AFTDiagram()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolboxPipe = New System.Windows.Forms.ToolStripButton()
        Me.ToolboxAnnotation = New System.Windows.Forms.ToolStripButton()
        Me.ToolboxGraphAnnotation = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox01 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox02 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox03 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox04 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox05 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox06 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox07 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox08 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox09 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox10 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox21 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox27 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox11 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox12 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox13 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox14 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox15 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox16 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox17 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox18 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox19 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox20 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox22 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox23 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox24 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox25 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox26 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox28 = New System.Windows.Forms.ToolStripButton()
        Me.IMGToolbox29 = New System.Windows.Forms.ToolStripButton()
        Me.TooltipLabel = New System.Windows.Forms.ToolStripLabel()
        Me.pnlUndefined = New System.Windows.Forms.Panel()
        Me.UndefinedObjectsForm1 = New CodeBase.UndefinedObjects_UC()
        Me.LBL_AlertText = New System.Windows.Forms.Label()
        Me.pnlDiagram = New CodeBase.AFTPanel()
        Me.Splitter_Undefined = New System.Windows.Forms.Splitter()
        Me.DiagramRenumber = New Northwoods.Go.GoOverview()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.SBR = New DevExpress.XtraBars.Bar()
        Me.AftLabelPoweredBy1 = New DevExpress.XtraBars.BarStaticItem()
        Me.LBL_ColoredPipes = New DevExpress.XtraBars.BarStaticItem()
        Me.BTN_AlertText = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_ZoomFit = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_Zoom100 = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_ZoomGlobalTrack = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.tb_PrinterPageSetup = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPopupContainerEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.pnl_PrinterPageSetup = New DevExpress.XtraEditors.PopupContainerControl()
        Me.AftPanel1 = New CodeBase.AFTPanel()
        Me.BTN_ResetPrintArea = New System.Windows.Forms.Button()
        Me.lbl_AutoPrintArea = New System.Windows.Forms.Label()
        Me.chk_PrinterUserDefinedPrintArea = New System.Windows.Forms.CheckBox()
        Me.lbl_PrinterPageBorders = New System.Windows.Forms.Label()
        Me.lbl_PrinterHorizontalPageFit = New System.Windows.Forms.Label()
        Me.chk_PrinterShowPageLines = New System.Windows.Forms.CheckBox()
        Me.tb_PrinterScale = New DevExpress.XtraEditors.ZoomTrackBarControl()
        Me.lbl_PrinterPaperSize = New System.Windows.Forms.Label()
        Me.cmb_PrinterPaperSize = New System.Windows.Forms.ComboBox()
        Me.pnl_PrinterOrientation = New System.Windows.Forms.Panel()
        Me.opt_PrinterLandscape = New System.Windows.Forms.RadioButton()
        Me.opt_PrinterPortrait = New System.Windows.Forms.RadioButton()
        Me.lbl_PrinterPageOrientation = New System.Windows.Forms.Label()
        Me.AftPanel2 = New CodeBase.AFTPanel()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_PrinterPageSetupClose = New System.Windows.Forms.Button()
        Me.SB_PipeInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.SBR_Text = New DevExpress.XtraBars.BarStaticItem()
        Me.SB_JunctionInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.BAR_Animation = New DevExpress.XtraBars.Bar()
        Me.BTN_Play = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Record = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Stop = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Pause = New DevExpress.XtraBars.BarButtonItem()
        Me.TXT_Time = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TXT_Step = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TB_Step = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.TB_Speed = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar3 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.StandaloneBarDockControl3 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.StandaloneBarDockControl2 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.BarAndDockingController1 = New DevExpress.XtraBars.BarAndDockingController(Me.components)
        Me.DockPanel1 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.DockPanel2 = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanel2_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.IMGCollection_Animation = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarStaticItem5 = New DevExpress.XtraBars.BarStaticItem()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.DocumentManager1 = New DevExpress.XtraBars.Docking2010.DocumentManager(Me.components)
        Me.TabbedView1 = New DevExpress.XtraBars.Docking2010.Views.Tabbed.TabbedView(Me.components)
        Me.PIC_TimeStep_WS = New System.Windows.Forms.Panel()
        Me.SLD_TimeStep_WS = New System.Windows.Forms.TrackBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_TimeStep_BackOne = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_ToEnd = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_ToBeginning = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_ForwardOne = New System.Windows.Forms.Button()
        Me.LBL_TimeStep_WS = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mShapeRectangle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeRoundedRectangle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeEllipse = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeDiamond = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapePentagon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeHexagon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeOctagon = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeCloud = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeTriangle = New System.Windows.Forms.ToolStripMenuItem()
        Me.mShapeLine = New System.Windows.Forms.ToolStripMenuItem()
        Me.WSAnimationWorker = New System.ComponentModel.BackgroundWorker()
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_FillCorner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Optimize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_OptimizeConstraint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Constraint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Cost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_CostConstraint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_ComboUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_FingerJct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_FingerPipe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_HandPan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Transient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Optional, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Clip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._IMG_HiddenJctIcon_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelAlign.SuspendLayout()
        CType(Me.IMG_JctLab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmToolbar.SuspendLayout()
        Me.PanelZoomCustom.SuspendLayout()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.pnlUndefined.SuspendLayout()
        Me.pnlDiagram.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnl_PrinterPageSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_PrinterPageSetup.SuspendLayout()
        Me.AftPanel1.SuspendLayout()
        CType(Me.tb_PrinterScale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tb_PrinterScale.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnl_PrinterOrientation.SuspendLayout()
        Me.AftPanel2.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanel1.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        Me.DockPanel2.SuspendLayout()
        Me.DockPanel2_Container.SuspendLayout()
        CType(Me.IMGCollection_Animation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PIC_TimeStep_WS.SuspendLayout()
        CType(Me.SLD_TimeStep_WS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DocumentGroup1
        '
        Me.DocumentGroup1.Items.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.Document() {Me.Document1})
        '
        'Document1
        '
        Me.Document1.Caption = "DockPanel2"
        Me.Document1.ControlName = "DockPanel2"
        Me.Document1.FloatLocation = New System.Nullable(Of System.Drawing.Point)(New System.Drawing.Point(799, 365))
        Me.Document1.FloatSize = New System.Nullable(Of System.Drawing.Size)(New System.Drawing.Size(200, 200))
        Me.Document1.Properties.AllowClose = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloat = DevExpress.Utils.DefaultBoolean.[True]
        Me.Document1.Properties.AllowFloatOnDoubleClick = DevExpress.Utils.DefaultBoolean.[True]
        '
        'PIC_FillCorner
        '
        Me.PIC_FillCorner.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_FillCorner.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC_FillCorner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PIC_FillCorner.Location = New System.Drawing.Point(90, 3114)
        Me.PIC_FillCorner.Name = "PIC_FillCorner"
        Me.PIC_FillCorner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PIC_FillCorner.Size = New System.Drawing.Size(14, 16)
        Me.PIC_FillCorner.TabIndex = 4
        Me.PIC_FillCorner.TabStop = False
        '
        'IMG_Optimize
        '
        Me.IMG_Optimize.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Optimize.Image = CType(resources.GetObject("IMG_Optimize.Image"), System.Drawing.Image)
        Me.IMG_Optimize.Location = New System.Drawing.Point(6, 2994)
        Me.IMG_Optimize.Name = "IMG_Optimize"
        Me.IMG_Optimize.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Optimize.TabIndex = 7
        Me.IMG_Optimize.TabStop = False
        Me.IMG_Optimize.Visible = False
        '
        'IMG_OptimizeConstraint
        '
        Me.IMG_OptimizeConstraint.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_OptimizeConstraint.Image = CType(resources.GetObject("IMG_OptimizeConstraint.Image"), System.Drawing.Image)
        Me.IMG_OptimizeConstraint.Location = New System.Drawing.Point(7, 3114)
        Me.IMG_OptimizeConstraint.Name = "IMG_OptimizeConstraint"
        Me.IMG_OptimizeConstraint.Size = New System.Drawing.Size(14, 14)
        Me.IMG_OptimizeConstraint.TabIndex = 8
        Me.IMG_OptimizeConstraint.TabStop = False
        Me.IMG_OptimizeConstraint.Visible = False
        '
        'IMG_Constraint
        '
        Me.IMG_Constraint.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Constraint.Image = CType(resources.GetObject("IMG_Constraint.Image"), System.Drawing.Image)
        Me.IMG_Constraint.Location = New System.Drawing.Point(6, 2758)
        Me.IMG_Constraint.Name = "IMG_Constraint"
        Me.IMG_Constraint.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Constraint.TabIndex = 9
        Me.IMG_Constraint.TabStop = False
        Me.IMG_Constraint.Visible = False
        '
        'IMG_Cost
        '
        Me.IMG_Cost.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Cost.Image = CType(resources.GetObject("IMG_Cost.Image"), System.Drawing.Image)
        Me.IMG_Cost.Location = New System.Drawing.Point(131, 3114)
        Me.IMG_Cost.Name = "IMG_Cost"
        Me.IMG_Cost.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Cost.TabIndex = 10
        Me.IMG_Cost.TabStop = False
        Me.IMG_Cost.Visible = False
        '
        'IMG_CostConstraint
        '
        Me.IMG_CostConstraint.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_CostConstraint.Image = CType(resources.GetObject("IMG_CostConstraint.Image"), System.Drawing.Image)
        Me.IMG_CostConstraint.Location = New System.Drawing.Point(186, 3114)
        Me.IMG_CostConstraint.Name = "IMG_CostConstraint"
        Me.IMG_CostConstraint.Size = New System.Drawing.Size(14, 14)
        Me.IMG_CostConstraint.TabIndex = 11
        Me.IMG_CostConstraint.TabStop = False
        Me.IMG_CostConstraint.Visible = False
        '
        'IMG_ComboUp
        '
        Me.IMG_ComboUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_ComboUp.Image = CType(resources.GetObject("IMG_ComboUp.Image"), System.Drawing.Image)
        Me.IMG_ComboUp.Location = New System.Drawing.Point(43, 3114)
        Me.IMG_ComboUp.Name = "IMG_ComboUp"
        Me.IMG_ComboUp.Size = New System.Drawing.Size(14, 14)
        Me.IMG_ComboUp.TabIndex = 12
        Me.IMG_ComboUp.TabStop = False
        Me.IMG_ComboUp.Visible = False
        '
        'IMG_FingerJct
        '
        Me.IMG_FingerJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_FingerJct.Image = CType(resources.GetObject("IMG_FingerJct.Image"), System.Drawing.Image)
        Me.IMG_FingerJct.Location = New System.Drawing.Point(0, 3114)
        Me.IMG_FingerJct.Name = "IMG_FingerJct"
        Me.IMG_FingerJct.Size = New System.Drawing.Size(27, 28)
        Me.IMG_FingerJct.TabIndex = 13
        Me.IMG_FingerJct.TabStop = False
        Me.IMG_FingerJct.Visible = False
        '
        'IMG_FingerPipe
        '
        Me.IMG_FingerPipe.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_FingerPipe.Image = CType(resources.GetObject("IMG_FingerPipe.Image"), System.Drawing.Image)
        Me.IMG_FingerPipe.Location = New System.Drawing.Point(57, 3114)
        Me.IMG_FingerPipe.Name = "IMG_FingerPipe"
        Me.IMG_FingerPipe.Size = New System.Drawing.Size(27, 28)
        Me.IMG_FingerPipe.TabIndex = 14
        Me.IMG_FingerPipe.TabStop = False
        Me.IMG_FingerPipe.Visible = False
        '
        'IMG_HandPan
        '
        Me.IMG_HandPan.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_HandPan.Image = CType(resources.GetObject("IMG_HandPan.Image"), System.Drawing.Image)
        Me.IMG_HandPan.Location = New System.Drawing.Point(159, 3114)
        Me.IMG_HandPan.Name = "IMG_HandPan"
        Me.IMG_HandPan.Size = New System.Drawing.Size(27, 28)
        Me.IMG_HandPan.TabIndex = 15
        Me.IMG_HandPan.TabStop = False
        Me.IMG_HandPan.Visible = False
        '
        'IMG_Transient
        '
        Me.IMG_Transient.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Transient.Image = CType(resources.GetObject("IMG_Transient.Image"), System.Drawing.Image)
        Me.IMG_Transient.Location = New System.Drawing.Point(8, 3114)
        Me.IMG_Transient.Name = "IMG_Transient"
        Me.IMG_Transient.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Transient.TabIndex = 16
        Me.IMG_Transient.TabStop = False
        Me.IMG_Transient.Visible = False
        '
        'IMG_Optional
        '
        Me.IMG_Optional.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Optional.Image = CType(resources.GetObject("IMG_Optional.Image"), System.Drawing.Image)
        Me.IMG_Optional.Location = New System.Drawing.Point(6, 3114)
        Me.IMG_Optional.Name = "IMG_Optional"
        Me.IMG_Optional.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Optional.TabIndex = 17
        Me.IMG_Optional.TabStop = False
        Me.IMG_Optional.Visible = False
        '
        'IMG_Clip
        '
        Me.IMG_Clip.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Clip.Image = CType(resources.GetObject("IMG_Clip.Image"), System.Drawing.Image)
        Me.IMG_Clip.Location = New System.Drawing.Point(145, 3114)
        Me.IMG_Clip.Name = "IMG_Clip"
        Me.IMG_Clip.Size = New System.Drawing.Size(14, 14)
        Me.IMG_Clip.TabIndex = 18
        Me.IMG_Clip.TabStop = False
        Me.IMG_Clip.Visible = False
        '
        '_IMG_HiddenJctIcon_0
        '
        Me._IMG_HiddenJctIcon_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._IMG_HiddenJctIcon_0.Enabled = False
        Me._IMG_HiddenJctIcon_0.Location = New System.Drawing.Point(104, 3114)
        Me._IMG_HiddenJctIcon_0.Name = "_IMG_HiddenJctIcon_0"
        Me._IMG_HiddenJctIcon_0.Size = New System.Drawing.Size(27, 28)
        Me._IMG_HiddenJctIcon_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._IMG_HiddenJctIcon_0.TabIndex = 19
        Me._IMG_HiddenJctIcon_0.TabStop = False
        Me._IMG_HiddenJctIcon_0.Visible = False
        '
        'TooltipTools
        '
        Me.TooltipTools.OwnerDraw = True
        '
        'btn_PrinterScale
        '
        Me.btn_PrinterScale.BackColor = System.Drawing.SystemColors.Control
        Me.btn_PrinterScale.Location = New System.Drawing.Point(278, 94)
        Me.btn_PrinterScale.Name = "btn_PrinterScale"
        Me.btn_PrinterScale.Size = New System.Drawing.Size(50, 23)
        Me.btn_PrinterScale.TabIndex = 20
        Me.btn_PrinterScale.Text = "100%"
        Me.ToolTipController1.SetTitle(Me.btn_PrinterScale, "Fit to Single Page")
        Me.ToolTipController1.SetToolTipAnchor(Me.btn_PrinterScale, DevExpress.Utils.ToolTipAnchor.Cursor)
        Me.btn_PrinterScale.UseVisualStyleBackColor = False
        '
        'panelAlign
        '
        Me.panelAlign.BackColor = System.Drawing.Color.Transparent
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_TopRight)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_BottomRight)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_Bottom)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_BottomLeft)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_Left)
        Me.panelAlign.Controls.Add(Me.IMG_JctLab)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_Top)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_Right)
        Me.panelAlign.Controls.Add(Me.OPT_JctLabLoc_TopLeft)
        Me.panelAlign.Location = New System.Drawing.Point(5, 3114)
        Me.panelAlign.Name = "panelAlign"
        Me.panelAlign.Size = New System.Drawing.Size(79, 60)
        Me.panelAlign.TabIndex = 89
        '
        'OPT_JctLabLoc_TopRight
        '
        Me.OPT_JctLabLoc_TopRight.AutoSize = True
        Me.OPT_JctLabLoc_TopRight.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_TopRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_TopRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_TopRight.Location = New System.Drawing.Point(46, 4)
        Me.OPT_JctLabLoc_TopRight.Name = "OPT_JctLabLoc_TopRight"
        Me.OPT_JctLabLoc_TopRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_TopRight.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_TopRight.TabIndex = 80
        Me.OPT_JctLabLoc_TopRight.TabStop = True
        Me.OPT_JctLabLoc_TopRight.Tag = "1"
        Me.OPT_JctLabLoc_TopRight.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_BottomRight
        '
        Me.OPT_JctLabLoc_BottomRight.AutoSize = True
        Me.OPT_JctLabLoc_BottomRight.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_BottomRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_BottomRight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_BottomRight.Location = New System.Drawing.Point(45, 46)
        Me.OPT_JctLabLoc_BottomRight.Name = "OPT_JctLabLoc_BottomRight"
        Me.OPT_JctLabLoc_BottomRight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_BottomRight.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_BottomRight.TabIndex = 82
        Me.OPT_JctLabLoc_BottomRight.TabStop = True
        Me.OPT_JctLabLoc_BottomRight.Tag = "3"
        Me.OPT_JctLabLoc_BottomRight.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Bottom
        '
        Me.OPT_JctLabLoc_Bottom.AutoSize = True
        Me.OPT_JctLabLoc_Bottom.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_Bottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Bottom.Location = New System.Drawing.Point(31, 46)
        Me.OPT_JctLabLoc_Bottom.Name = "OPT_JctLabLoc_Bottom"
        Me.OPT_JctLabLoc_Bottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Bottom.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_Bottom.TabIndex = 83
        Me.OPT_JctLabLoc_Bottom.TabStop = True
        Me.OPT_JctLabLoc_Bottom.Tag = "4"
        Me.OPT_JctLabLoc_Bottom.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_BottomLeft
        '
        Me.OPT_JctLabLoc_BottomLeft.AutoSize = True
        Me.OPT_JctLabLoc_BottomLeft.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_BottomLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_BottomLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_BottomLeft.Location = New System.Drawing.Point(16, 45)
        Me.OPT_JctLabLoc_BottomLeft.Name = "OPT_JctLabLoc_BottomLeft"
        Me.OPT_JctLabLoc_BottomLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_BottomLeft.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_BottomLeft.TabIndex = 84
        Me.OPT_JctLabLoc_BottomLeft.TabStop = True
        Me.OPT_JctLabLoc_BottomLeft.Tag = "5"
        Me.OPT_JctLabLoc_BottomLeft.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Left
        '
        Me.OPT_JctLabLoc_Left.AutoSize = True
        Me.OPT_JctLabLoc_Left.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Left.Location = New System.Drawing.Point(11, 25)
        Me.OPT_JctLabLoc_Left.Name = "OPT_JctLabLoc_Left"
        Me.OPT_JctLabLoc_Left.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Left.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_Left.TabIndex = 85
        Me.OPT_JctLabLoc_Left.TabStop = True
        Me.OPT_JctLabLoc_Left.Tag = "6"
        Me.OPT_JctLabLoc_Left.UseVisualStyleBackColor = False
        '
        'IMG_JctLab
        '
        Me.IMG_JctLab.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_JctLab.Location = New System.Drawing.Point(23, 17)
        Me.IMG_JctLab.Name = "IMG_JctLab"
        Me.IMG_JctLab.Size = New System.Drawing.Size(27, 28)
        Me.IMG_JctLab.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.IMG_JctLab.TabIndex = 87
        Me.IMG_JctLab.TabStop = False
        '
        'OPT_JctLabLoc_Top
        '
        Me.OPT_JctLabLoc_Top.AutoSize = True
        Me.OPT_JctLabLoc_Top.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_Top.Checked = True
        Me.OPT_JctLabLoc_Top.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Top.Location = New System.Drawing.Point(32, 4)
        Me.OPT_JctLabLoc_Top.Name = "OPT_JctLabLoc_Top"
        Me.OPT_JctLabLoc_Top.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Top.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_Top.TabIndex = 79
        Me.OPT_JctLabLoc_Top.TabStop = True
        Me.OPT_JctLabLoc_Top.Tag = "0"
        Me.OPT_JctLabLoc_Top.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_Right
        '
        Me.OPT_JctLabLoc_Right.AutoSize = True
        Me.OPT_JctLabLoc_Right.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_Right.Location = New System.Drawing.Point(52, 25)
        Me.OPT_JctLabLoc_Right.Name = "OPT_JctLabLoc_Right"
        Me.OPT_JctLabLoc_Right.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_Right.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_Right.TabIndex = 81
        Me.OPT_JctLabLoc_Right.TabStop = True
        Me.OPT_JctLabLoc_Right.Tag = "2"
        Me.OPT_JctLabLoc_Right.UseVisualStyleBackColor = False
        '
        'OPT_JctLabLoc_TopLeft
        '
        Me.OPT_JctLabLoc_TopLeft.AutoSize = True
        Me.OPT_JctLabLoc_TopLeft.BackColor = System.Drawing.Color.Transparent
        Me.OPT_JctLabLoc_TopLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_JctLabLoc_TopLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_JctLabLoc_TopLeft.Location = New System.Drawing.Point(10, 3)
        Me.OPT_JctLabLoc_TopLeft.Name = "OPT_JctLabLoc_TopLeft"
        Me.OPT_JctLabLoc_TopLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_JctLabLoc_TopLeft.Size = New System.Drawing.Size(14, 13)
        Me.OPT_JctLabLoc_TopLeft.TabIndex = 86
        Me.OPT_JctLabLoc_TopLeft.TabStop = True
        Me.OPT_JctLabLoc_TopLeft.Tag = "7"
        Me.OPT_JctLabLoc_TopLeft.UseVisualStyleBackColor = False
        '
        'cmDock
        '
        Me.cmDock.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmDock.Name = "cmDock"
        Me.cmDock.Size = New System.Drawing.Size(61, 4)
        '
        'cmToolbar
        '
        Me.cmToolbar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmToolbar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAsDefaultToolStripMenuItem, Me.ToolStripMenuItem1, Me.UserDefaultsToolStripMenuItem, Me.FathomDefaultsToolStripMenuItem, Me.tbsepColor, Me.SetAllJunctionColorsToolStripMenuItem})
        Me.cmToolbar.Name = "cmToolbar"
        Me.cmToolbar.Size = New System.Drawing.Size(202, 104)
        '
        'SetAsDefaultToolStripMenuItem
        '
        Me.SetAsDefaultToolStripMenuItem.Name = "SetAsDefaultToolStripMenuItem"
        Me.SetAsDefaultToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SetAsDefaultToolStripMenuItem.Text = "Save as User Defaults"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(198, 6)
        '
        'UserDefaultsToolStripMenuItem
        '
        Me.UserDefaultsToolStripMenuItem.Name = "UserDefaultsToolStripMenuItem"
        Me.UserDefaultsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.UserDefaultsToolStripMenuItem.Text = "Load User Defaults"
        '
        'FathomDefaultsToolStripMenuItem
        '
        Me.FathomDefaultsToolStripMenuItem.Name = "FathomDefaultsToolStripMenuItem"
        Me.FathomDefaultsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.FathomDefaultsToolStripMenuItem.Text = "Load Fathom Defaults"
        '
        'tbsepColor
        '
        Me.tbsepColor.Name = "tbsepColor"
        Me.tbsepColor.Size = New System.Drawing.Size(198, 6)
        '
        'SetAllJunctionColorsToolStripMenuItem
        '
        Me.SetAllJunctionColorsToolStripMenuItem.Name = "SetAllJunctionColorsToolStripMenuItem"
        Me.SetAllJunctionColorsToolStripMenuItem.Size = New System.Drawing.Size(201, 22)
        Me.SetAllJunctionColorsToolStripMenuItem.Text = "Set All Junction Colors..."
        '
        'TimerRightMouseDown
        '
        Me.TimerRightMouseDown.Interval = 200
        '
        'PanelZoomCustom
        '
        Me.PanelZoomCustom.BackColor = System.Drawing.Color.Transparent
        Me.PanelZoomCustom.Controls.Add(Me.txtZoom)
        Me.PanelZoomCustom.Controls.Add(Me.lblSize)
        Me.PanelZoomCustom.Location = New System.Drawing.Point(93, 3424)
        Me.PanelZoomCustom.MinimumSize = New System.Drawing.Size(107, 20)
        Me.PanelZoomCustom.Name = "PanelZoomCustom"
        Me.PanelZoomCustom.Size = New System.Drawing.Size(107, 20)
        Me.PanelZoomCustom.TabIndex = 91
        '
        'txtZoom
        '
        Me.txtZoom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtZoom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtZoom.Location = New System.Drawing.Point(45, 0)
        Me.txtZoom.Multiline = True
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(62, 20)
        Me.txtZoom.TabIndex = 0
        '
        'lblSize
        '
        Me.lblSize.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSize.Location = New System.Drawing.Point(0, 0)
        Me.lblSize.Name = "lblSize"
        Me.lblSize.Size = New System.Drawing.Size(45, 20)
        Me.lblSize.TabIndex = 1
        Me.lblSize.Text = "Custom:"
        Me.lblSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tbZoom
        '
        Me.tbZoom.AutoSize = False
        Me.tbZoom.BackColor = System.Drawing.SystemColors.Control
        Me.tbZoom.LargeChange = 25
        Me.tbZoom.Location = New System.Drawing.Point(27, 3114)
        Me.tbZoom.Maximum = 400
        Me.tbZoom.Minimum = 10
        Me.tbZoom.Name = "tbZoom"
        Me.tbZoom.Size = New System.Drawing.Size(117, 19)
        Me.tbZoom.SmallChange = 10
        Me.tbZoom.TabIndex = 92
        Me.tbZoom.TickFrequency = 10
        Me.tbZoom.TickStyle = System.Windows.Forms.TickStyle.None
        Me.tbZoom.Value = 100
        Me.tbZoom.Visible = False
        '
        'DiagramWS
        '
        Me.DiagramWS.AFTLastSelection = Nothing
        Me.DiagramWS.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
        Me.DiagramWS.AllowCopy = False
        Me.DiagramWS.AllowDelete = False
        Me.DiagramWS.AllowDragOut = False
        Me.DiagramWS.AllowKey = False
        Me.DiagramWS.ArrowMoveLarge = 10.0!
        Me.DiagramWS.ArrowMoveSmall = 1.0!
        Me.DiagramWS.AutoScrollOffset = New System.Drawing.Point(1000, 1000)
        Me.DiagramWS.BackColor = System.Drawing.Color.White
        Me.DiagramWS.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.DiagramWS.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DiagramWS.ContextClickSingleSelection = False
        Me.DiagramWS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DiagramWS.DragsRealtime = True
        Me.DiagramWS.ExternalDragDropsOnEnter = True
        Me.DiagramWS.GridCellSizeHeight = 32.0!
        Me.DiagramWS.GridCellSizeWidth = 32.0!
        Me.DiagramWS.GridMajorLineColor = System.Drawing.Color.LightGray
        Me.DiagramWS.GridMajorLineFrequency = New System.Drawing.Size(2, 2)
        Me.DiagramWS.GridMajorLineWidth = 2.0!
        Me.DiagramWS.GridOriginRelative = True
        Me.DiagramWS.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After
        Me.DiagramWS.GridSnapResize = Northwoods.Go.GoViewSnapStyle.After
        Me.DiagramWS.GridStyle = Northwoods.Go.GoViewGridStyle.Line
        Me.DiagramWS.GridUnboundedSpots = 0
        Me.DiagramWS.LastDocPosition = CType(resources.GetObject("DiagramWS.LastDocPosition"), System.Drawing.PointF)
        Me.DiagramWS.LastDocScale = 1.0!
        Me.DiagramWS.Location = New System.Drawing.Point(1, 1)
        Me.DiagramWS.Name = "DiagramWS"
        Me.DiagramWS.NoFocusSelectionColor = System.Drawing.Color.Red
        Me.DiagramWS.PaintGreekScale = 0.25!
        Me.DiagramWS.PaintNothingScale = 0.1!
        Me.DiagramWS.PortGravity = 16.0!
        Me.DiagramWS.PrimarySelectionColor = System.Drawing.Color.Red
        Me.DiagramWS.PrintScale = 1.0!
        Me.DiagramWS.PrintsViewObjects = True
        Me.DiagramWS.ResizeHandleHeight = 0!
        Me.DiagramWS.ResizeHandlePenWidth = 0!
        Me.DiagramWS.ResizeHandleWidth = 0!
        Me.DiagramWS.SecondarySelectionColor = System.Drawing.Color.Red
        Me.DiagramWS.ShadowColor = System.Drawing.Color.White
        Me.DiagramWS.ShowHorizontalScrollBar = Northwoods.Go.GoViewScrollBarVisibility.Show
        Me.DiagramWS.ShowsNegativeCoordinates = False
        Me.DiagramWS.ShowVerticalScrollBar = Northwoods.Go.GoViewScrollBarVisibility.Show
        Me.DiagramWS.Size = New System.Drawing.Size(157, 171)
        Me.DiagramWS.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        Me.DiagramWS.SnapToIsometricPoints = False
        Me.DiagramWS.TabIndex = 20
        Me.DiagramWS.Text = "DiagramWS"
        Me.DiagramWS.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AllowDrop = True
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolboxPipe, Me.ToolboxAnnotation, Me.ToolboxGraphAnnotation, Me.IMGToolbox01, Me.IMGToolbox02, Me.IMGToolbox03, Me.IMGToolbox04, Me.IMGToolbox05, Me.IMGToolbox06, Me.IMGToolbox07, Me.IMGToolbox08, Me.IMGToolbox09, Me.IMGToolbox10, Me.IMGToolbox21, Me.IMGToolbox27, Me.IMGToolbox11, Me.IMGToolbox12, Me.IMGToolbox13, Me.IMGToolbox14, Me.IMGToolbox15, Me.IMGToolbox16, Me.IMGToolbox17, Me.IMGToolbox18, Me.IMGToolbox19, Me.IMGToolbox20, Me.IMGToolbox22, Me.IMGToolbox23, Me.IMGToolbox24, Me.IMGToolbox25, Me.IMGToolbox26, Me.IMGToolbox28, Me.IMGToolbox29, Me.TooltipLabel})
        Me.ToolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(83, 441)
        Me.ToolStrip1.TabIndex = 90
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolboxPipe
        '
        Me.ToolboxPipe.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolboxPipe.DoubleClickEnabled = True
        Me.ToolboxPipe.Image = My.Resources.Resources.toolboxDrawpipe
        Me.ToolboxPipe.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolboxPipe.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolboxPipe.Name = "ToolboxPipe"
        Me.ToolboxPipe.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolboxPipe.Size = New System.Drawing.Size(36, 36)
        Me.ToolboxPipe.Text = "Pipe Drawing Tool"
        '
        'ToolboxAnnotation
        '
        Me.ToolboxAnnotation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolboxAnnotation.DoubleClickEnabled = True
        Me.ToolboxAnnotation.Image = My.Resources.Resources.toolboxAnnotation
        Me.ToolboxAnnotation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolboxAnnotation.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolboxAnnotation.Name = "ToolboxAnnotation"
        Me.ToolboxAnnotation.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolboxAnnotation.Size = New System.Drawing.Size(36, 36)
        Me.ToolboxAnnotation.Text = "Annotation Tool"
        '
        'ToolboxGraphAnnotation
        '
        Me.ToolboxGraphAnnotation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolboxGraphAnnotation.Image = My.Resources.Resources.GraphAnnotation
        Me.ToolboxGraphAnnotation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolboxGraphAnnotation.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolboxGraphAnnotation.Name = "ToolboxGraphAnnotation"
        Me.ToolboxGraphAnnotation.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.ToolboxGraphAnnotation.Size = New System.Drawing.Size(36, 36)
        Me.ToolboxGraphAnnotation.Text = "Graph Annotation Tool"
        '
        'IMGToolbox01
        '
        Me.IMGToolbox01.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox01.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox01.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox01.Name = "IMGToolbox01"
        Me.IMGToolbox01.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox01.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox01.Text = "Branch"
        Me.IMGToolbox01.ToolTipText = "-"
        '
        'IMGToolbox02
        '
        Me.IMGToolbox02.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox02.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox02.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox02.Name = "IMGToolbox02"
        Me.IMGToolbox02.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox02.Text = "Reservoir"
        Me.IMGToolbox02.ToolTipText = "-"
        '
        'IMGToolbox03
        '
        Me.IMGToolbox03.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox03.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox03.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox03.Name = "IMGToolbox03"
        Me.IMGToolbox03.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox03.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox03.Text = "Assigned Flow"
        Me.IMGToolbox03.ToolTipText = "-"
        '
        'IMGToolbox04
        '
        Me.IMGToolbox04.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox04.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox04.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox04.Name = "IMGToolbox04"
        Me.IMGToolbox04.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox04.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox04.Text = "Assigned Pressure"
        Me.IMGToolbox04.ToolTipText = "-"
        '
        'IMGToolbox05
        '
        Me.IMGToolbox05.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox05.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox05.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox05.Name = "IMGToolbox05"
        Me.IMGToolbox05.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox05.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox05.Text = "Area Change"
        Me.IMGToolbox05.ToolTipText = "-"
        '
        'IMGToolbox06
        '
        Me.IMGToolbox06.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox06.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox06.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox06.Name = "IMGToolbox06"
        Me.IMGToolbox06.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox06.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox06.Text = "Bend"
        Me.IMGToolbox06.ToolTipText = "-"
        '
        'IMGToolbox07
        '
        Me.IMGToolbox07.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox07.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox07.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox07.Name = "IMGToolbox07"
        Me.IMGToolbox07.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox07.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox07.Text = "Tee/Wye"
        Me.IMGToolbox07.ToolTipText = "-"
        '
        'IMGToolbox08
        '
        Me.IMGToolbox08.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox08.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox08.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox08.Name = "IMGToolbox08"
        Me.IMGToolbox08.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox08.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox08.Text = "Valve"
        Me.IMGToolbox08.ToolTipText = "-"
        '
        'IMGToolbox09
        '
        Me.IMGToolbox09.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox09.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox09.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox09.Name = "IMGToolbox09"
        Me.IMGToolbox09.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox09.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox09.Text = "Control Valve"
        Me.IMGToolbox09.ToolTipText = "-"
        '
        'IMGToolbox10
        '
        Me.IMGToolbox10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox10.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox10.Name = "IMGToolbox10"
        Me.IMGToolbox10.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox10.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox10.Text = "Check Valve"
        Me.IMGToolbox10.ToolTipText = "-"
        '
        'IMGToolbox21
        '
        Me.IMGToolbox21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox21.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox21.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox21.Name = "IMGToolbox21"
        Me.IMGToolbox21.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox21.Text = "Relief Valve"
        Me.IMGToolbox21.ToolTipText = "-"
        '
        'IMGToolbox27
        '
        Me.IMGToolbox27.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox27.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox27.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox27.Name = "IMGToolbox27"
        Me.IMGToolbox27.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox27.Text = "Three Way Valve"
        Me.IMGToolbox27.ToolTipText = "-"
        '
        'IMGToolbox11
        '
        Me.IMGToolbox11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox11.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox11.Name = "IMGToolbox11"
        Me.IMGToolbox11.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox11.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox11.Text = "Dead End"
        Me.IMGToolbox11.ToolTipText = "-"
        '
        'IMGToolbox12
        '
        Me.IMGToolbox12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox12.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox12.Name = "IMGToolbox12"
        Me.IMGToolbox12.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox12.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox12.Text = "Orifice"
        Me.IMGToolbox12.ToolTipText = "-"
        '
        'IMGToolbox13
        '
        Me.IMGToolbox13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox13.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox13.Name = "IMGToolbox13"
        Me.IMGToolbox13.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox13.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox13.Text = "Venturi"
        Me.IMGToolbox13.ToolTipText = "-"
        '
        'IMGToolbox14
        '
        Me.IMGToolbox14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox14.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox14.Name = "IMGToolbox14"
        Me.IMGToolbox14.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox14.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox14.Text = "Screen"
        Me.IMGToolbox14.ToolTipText = "-"
        '
        'IMGToolbox15
        '
        Me.IMGToolbox15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox15.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox15.Name = "IMGToolbox15"
        Me.IMGToolbox15.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox15.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox15.Text = "Heat Exchanger"
        Me.IMGToolbox15.ToolTipText = "-"
        '
        'IMGToolbox16
        '
        Me.IMGToolbox16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox16.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox16.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox16.Name = "IMGToolbox16"
        Me.IMGToolbox16.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox16.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox16.Text = "Spray Discharge"
        Me.IMGToolbox16.ToolTipText = "-"
        '
        'IMGToolbox17
        '
        Me.IMGToolbox17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox17.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox17.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox17.Name = "IMGToolbox17"
        Me.IMGToolbox17.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox17.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox17.Text = "Pump"
        Me.IMGToolbox17.ToolTipText = "-"
        '
        'IMGToolbox18
        '
        Me.IMGToolbox18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox18.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox18.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox18.Name = "IMGToolbox18"
        Me.IMGToolbox18.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.IMGToolbox18.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox18.Text = "Jet Pump"
        Me.IMGToolbox18.ToolTipText = "-"
        '
        'IMGToolbox19
        '
        Me.IMGToolbox19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox19.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox19.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox19.Name = "IMGToolbox19"
        Me.IMGToolbox19.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox19.Text = "Volume Balance"
        Me.IMGToolbox19.ToolTipText = "-"
        '
        'IMGToolbox20
        '
        Me.IMGToolbox20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox20.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox20.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox20.Name = "IMGToolbox20"
        Me.IMGToolbox20.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox20.Text = "General Component"
        Me.IMGToolbox20.ToolTipText = "-"
        '
        'IMGToolbox22
        '
        Me.IMGToolbox22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox22.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox22.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox22.Name = "IMGToolbox22"
        Me.IMGToolbox22.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox22.Text = "General Component"
        Me.IMGToolbox22.ToolTipText = "-"
        '
        'IMGToolbox23
        '
        Me.IMGToolbox23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox23.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox23.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox23.Name = "IMGToolbox23"
        Me.IMGToolbox23.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox23.Text = "General Component"
        Me.IMGToolbox23.ToolTipText = "-"
        '
        'IMGToolbox24
        '
        Me.IMGToolbox24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox24.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox24.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox24.Name = "IMGToolbox24"
        Me.IMGToolbox24.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox24.Text = "General Component"
        Me.IMGToolbox24.ToolTipText = "-"
        '
        'IMGToolbox25
        '
        Me.IMGToolbox25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox25.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox25.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox25.Name = "IMGToolbox25"
        Me.IMGToolbox25.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox25.Text = "General Component"
        Me.IMGToolbox25.ToolTipText = "-"
        '
        'IMGToolbox26
        '
        Me.IMGToolbox26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox26.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox26.Margin = New System.Windows.Forms.Padding(0)
        Me.IMGToolbox26.Name = "IMGToolbox26"
        Me.IMGToolbox26.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox26.Text = "Separator"
        Me.IMGToolbox26.ToolTipText = "-"
        '
        'IMGToolbox28
        '
        Me.IMGToolbox28.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox28.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox28.Name = "IMGToolbox28"
        Me.IMGToolbox28.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox28.Text = "IMGToolbox27"
        Me.IMGToolbox28.ToolTipText = "-"
        '
        'IMGToolbox29
        '
        Me.IMGToolbox29.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.IMGToolbox29.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.IMGToolbox29.Name = "IMGToolbox29"
        Me.IMGToolbox29.Size = New System.Drawing.Size(23, 4)
        Me.IMGToolbox29.Text = "ToolStripButton2"
        Me.IMGToolbox29.ToolTipText = "-"
        '
        'TooltipLabel
        '
        Me.TooltipLabel.AutoSize = False
        Me.TooltipLabel.Name = "TooltipLabel"
        Me.TooltipLabel.Size = New System.Drawing.Size(60, 13)
        '
        'pnlUndefined
        '
        Me.pnlUndefined.Controls.Add(Me.UndefinedObjectsForm1)
        Me.pnlUndefined.Controls.Add(Me.LBL_AlertText)
        Me.pnlUndefined.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlUndefined.Location = New System.Drawing.Point(158, 1)
        Me.pnlUndefined.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlUndefined.Name = "pnlUndefined"
        Me.pnlUndefined.Size = New System.Drawing.Size(239, 171)
        Me.pnlUndefined.TabIndex = 96
        Me.pnlUndefined.Visible = False
        '
        'UndefinedObjectsForm1
        '
        Me.UndefinedObjectsForm1.BackColor = System.Drawing.SystemColors.Control
        Me.UndefinedObjectsForm1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UndefinedObjectsForm1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.UndefinedObjectsForm1.Location = New System.Drawing.Point(0, 0)
        Me.UndefinedObjectsForm1.Margin = New System.Windows.Forms.Padding(0)
        Me.UndefinedObjectsForm1.Name = "UndefinedObjectsForm1"
        Me.UndefinedObjectsForm1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UndefinedObjectsForm1.Size = New System.Drawing.Size(239, 171)
        Me.UndefinedObjectsForm1.TabIndex = 1
        '
        'LBL_AlertText
        '
        Me.LBL_AlertText.AutoSize = True
        Me.LBL_AlertText.Location = New System.Drawing.Point(50, 519)
        Me.LBL_AlertText.Name = "LBL_AlertText"
        Me.LBL_AlertText.Size = New System.Drawing.Size(0, 13)
        Me.LBL_AlertText.TabIndex = 0
        '
        'pnlDiagram
        '
        Me.pnlDiagram.BorderColorDark = System.Drawing.Color.DarkGray
        Me.pnlDiagram.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlDiagram.BorderColorShowDarkOnly = True
        Me.pnlDiagram.BorderShowBottom = False
        Me.pnlDiagram.BorderShowLeft = False
        Me.pnlDiagram.BorderShowRight = False
        Me.pnlDiagram.BorderShowTop = False
        Me.pnlDiagram.Caption = ""
        Me.pnlDiagram.Controls.Add(Me.Splitter_Undefined)
        Me.pnlDiagram.Controls.Add(Me.DiagramWS)
        Me.pnlDiagram.Controls.Add(Me.pnlUndefined)
        Me.pnlDiagram.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.pnlDiagram.GradientAngle = 90.0!
        Me.pnlDiagram.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlDiagram.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlDiagram.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlDiagram.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlDiagram.Location = New System.Drawing.Point(16, 19)
        Me.pnlDiagram.Name = "pnlDiagram"
        Me.pnlDiagram.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlDiagram.Size = New System.Drawing.Size(398, 173)
        Me.pnlDiagram.TabIndex = 97
        Me.pnlDiagram.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter_Undefined
        '
        Me.Splitter_Undefined.Dock = System.Windows.Forms.DockStyle.Right
        Me.Splitter_Undefined.Location = New System.Drawing.Point(152, 1)
        Me.Splitter_Undefined.Name = "Splitter_Undefined"
        Me.Splitter_Undefined.Size = New System.Drawing.Size(6, 171)
        Me.Splitter_Undefined.TabIndex = 107
        Me.Splitter_Undefined.TabStop = False
        Me.Splitter_Undefined.Visible = False
        '
        'DiagramRenumber
        '
        Me.DiagramRenumber.AllowCopy = False
        Me.DiagramRenumber.AllowDelete = False
        Me.DiagramRenumber.AllowDragOut = False
        Me.DiagramRenumber.AllowDrop = False
        Me.DiagramRenumber.AllowEdit = False
        Me.DiagramRenumber.AllowInsert = False
        Me.DiagramRenumber.AllowKey = False
        Me.DiagramRenumber.AllowLink = False
        Me.DiagramRenumber.AllowMove = False
        Me.DiagramRenumber.AllowReshape = False
        Me.DiagramRenumber.AllowResize = False
        Me.DiagramRenumber.AllowSelect = False
        Me.DiagramRenumber.ArrowMoveLarge = 10.0!
        Me.DiagramRenumber.ArrowMoveSmall = 1.0!
        Me.DiagramRenumber.BackColor = System.Drawing.Color.White
        Me.DiagramRenumber.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.DiagramRenumber.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DiagramRenumber.DocScale = 0.125!
        Me.DiagramRenumber.DragsRealtime = True
        Me.DiagramRenumber.Location = New System.Drawing.Point(5, 198)
        Me.DiagramRenumber.Name = "DiagramRenumber"
        Me.DiagramRenumber.ShowsNegativeCoordinates = False
        Me.DiagramRenumber.Size = New System.Drawing.Size(279, 171)
        Me.DiagramRenumber.TabIndex = 101
        Me.DiagramRenumber.Text = "DiagramRenumber"
        Me.DiagramRenumber.Visible = False
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.SBR, Me.BAR_Animation})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl2)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl3)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.IMGCollection_Animation
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarEditItem1, Me.tb_ZoomGlobalTrack, Me.BarSubItem1, Me.BarListItem1, Me.AftLabelPoweredBy1, Me.SB_PipeInfo, Me.SBR_Text, Me.SB_JunctionInfo, Me.tb_Zoom100, Me.BarStaticItem5, Me.LBL_ColoredPipes, Me.BTN_Record, Me.BTN_AlertText, Me.tb_ZoomFit, Me.BTN_Play, Me.BTN_Stop, Me.BTN_Pause, Me.TXT_Time, Me.TXT_Step, Me.TB_Step, Me.TB_Speed, Me.tb_PrinterPageSetup})
        Me.BarManager1.MaxItemId = 25
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemHyperLinkEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemTextEdit3, Me.RepositoryItemZoomTrackBar2, Me.RepositoryItemZoomTrackBar3, Me.RepositoryItemPopupContainerEdit1})
        Me.BarManager1.StatusBar = Me.SBR
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'SBR
        '
        Me.SBR.BarName = "Custom 2"
        Me.SBR.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.SBR.DockCol = 0
        Me.SBR.DockRow = 0
        Me.SBR.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.SBR.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AftLabelPoweredBy1), New DevExpress.XtraBars.LinkPersistInfo(Me.LBL_ColoredPipes), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_AlertText), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ZoomFit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Zoom100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ZoomGlobalTrack, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_PrinterPageSetup), New DevExpress.XtraBars.LinkPersistInfo(Me.SB_PipeInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.SBR_Text), New DevExpress.XtraBars.LinkPersistInfo(Me.SB_JunctionInfo)})
        Me.SBR.OptionsBar.AllowQuickCustomization = False
        Me.SBR.OptionsBar.DrawDragBorder = False
        Me.SBR.OptionsBar.UseWholeRow = True
        Me.SBR.Text = "Custom 2"
        '
        'AftLabelPoweredBy1
        '
        Me.AftLabelPoweredBy1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.AftLabelPoweredBy1.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        Me.AftLabelPoweredBy1.Caption = "Powered by <i><color=blue><u>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<href=https://www.mimerix.example/products/fathom>Fathom</href> " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</u><color=black>"
        Me.AftLabelPoweredBy1.Id = 5
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.BackColor = System.Drawing.Color.White
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.Options.UseBackColor = True
        Me.AftLabelPoweredBy1.Name = "AftLabelPoweredBy1"
        '
        'LBL_ColoredPipes
        '
        Me.LBL_ColoredPipes.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.LBL_ColoredPipes.Id = 12
        Me.LBL_ColoredPipes.Name = "LBL_ColoredPipes"
        '
        'BTN_AlertText
        '
        Me.BTN_AlertText.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.BTN_AlertText.Caption = "Alert!"
        Me.BTN_AlertText.Id = 14
        Me.BTN_AlertText.ItemAppearance.Normal.BackColor = System.Drawing.Color.Red
        Me.BTN_AlertText.ItemAppearance.Normal.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AlertText.ItemAppearance.Normal.ForeColor = System.Drawing.Color.White
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseBackColor = True
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseFont = True
        Me.BTN_AlertText.ItemAppearance.Normal.Options.UseForeColor = True
        Me.BTN_AlertText.Name = "BTN_AlertText"
        '
        'tb_ZoomFit
        '
        Me.tb_ZoomFit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_ZoomFit.Caption = "Zoom To Fit"
        Me.tb_ZoomFit.Id = 15
        Me.tb_ZoomFit.ImageOptions.Image = My.Resources.Resources.aft16_View_Fit_To_Window
        Me.tb_ZoomFit.Name = "tb_ZoomFit"
        '
        'tb_Zoom100
        '
        Me.tb_Zoom100.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_Zoom100.Caption = "100%"
        Me.tb_Zoom100.Id = 10
        Me.tb_Zoom100.ImageOptions.Image = My.Resources.Resources.aft16_Zoom
        Me.tb_Zoom100.Name = "tb_Zoom100"
        Me.tb_Zoom100.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem1.Text = "Zoom 100%"
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.tb_Zoom100.SuperTip = SuperToolTip1
        '
        'tb_ZoomGlobalTrack
        '
        Me.tb_ZoomGlobalTrack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_ZoomGlobalTrack.Caption = "Zoom"
        Me.tb_ZoomGlobalTrack.Edit = Me.RepositoryItemZoomTrackBar1
        Me.tb_ZoomGlobalTrack.EditValue = "100"
        Me.tb_ZoomGlobalTrack.Id = 1
        Me.tb_ZoomGlobalTrack.Name = "tb_ZoomGlobalTrack"
        Me.tb_ZoomGlobalTrack.Size = New System.Drawing.Size(200, 0)
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Maximum = 200
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        '
        'tb_PrinterPageSetup
        '
        Me.tb_PrinterPageSetup.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_PrinterPageSetup.Caption = "Page Setup"
        Me.tb_PrinterPageSetup.Edit = Me.RepositoryItemPopupContainerEdit1
        Me.tb_PrinterPageSetup.Id = 24
        Me.tb_PrinterPageSetup.Name = "tb_PrinterPageSetup"
        Me.tb_PrinterPageSetup.Size = New System.Drawing.Size(30, 0)
        '
        'RepositoryItemPopupContainerEdit1
        '
        Me.RepositoryItemPopupContainerEdit1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RepositoryItemPopupContainerEdit1.Appearance.Options.UseBackColor = True
        Me.RepositoryItemPopupContainerEdit1.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        EditorButtonImageOptions2.Image = CType(resources.GetObject("EditorButtonImageOptions2.Image"), System.Drawing.Image)
        Me.RepositoryItemPopupContainerEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.[Default])})
        Me.RepositoryItemPopupContainerEdit1.CloseOnOuterMouseClick = False
        Me.RepositoryItemPopupContainerEdit1.Name = "RepositoryItemPopupContainerEdit1"
        Me.RepositoryItemPopupContainerEdit1.PopupControl = Me.pnl_PrinterPageSetup
        Me.RepositoryItemPopupContainerEdit1.PopupSizeable = False
        Me.RepositoryItemPopupContainerEdit1.ShowPopupCloseButton = False
        '
        'pnl_PrinterPageSetup
        '
        Me.pnl_PrinterPageSetup.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnl_PrinterPageSetup.Appearance.Options.UseBackColor = True
        Me.pnl_PrinterPageSetup.CausesValidation = False
        Me.pnl_PrinterPageSetup.Controls.Add(Me.AftPanel1)
        Me.pnl_PrinterPageSetup.Controls.Add(Me.AftPanel2)
        Me.pnl_PrinterPageSetup.Location = New System.Drawing.Point(454, 189)
        Me.pnl_PrinterPageSetup.Name = "pnl_PrinterPageSetup"
        Me.pnl_PrinterPageSetup.Size = New System.Drawing.Size(348, 167)
        Me.pnl_PrinterPageSetup.TabIndex = 102
        '
        'AftPanel1
        '
        Me.AftPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.AftPanel1.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel1.BorderShowBottom = False
        Me.AftPanel1.BorderShowLeft = False
        Me.AftPanel1.BorderShowRight = False
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.BTN_ResetPrintArea)
        Me.AftPanel1.Controls.Add(Me.lbl_AutoPrintArea)
        Me.AftPanel1.Controls.Add(Me.chk_PrinterUserDefinedPrintArea)
        Me.AftPanel1.Controls.Add(Me.lbl_PrinterPageBorders)
        Me.AftPanel1.Controls.Add(Me.lbl_PrinterHorizontalPageFit)
        Me.AftPanel1.Controls.Add(Me.btn_PrinterScale)
        Me.AftPanel1.Controls.Add(Me.chk_PrinterShowPageLines)
        Me.AftPanel1.Controls.Add(Me.tb_PrinterScale)
        Me.AftPanel1.Controls.Add(Me.lbl_PrinterPaperSize)
        Me.AftPanel1.Controls.Add(Me.cmb_PrinterPaperSize)
        Me.AftPanel1.Controls.Add(Me.pnl_PrinterOrientation)
        Me.AftPanel1.Controls.Add(Me.lbl_PrinterPageOrientation)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(0, 35)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Size = New System.Drawing.Size(348, 132)
        Me.AftPanel1.TabIndex = 21
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_ResetPrintArea
        '
        Me.BTN_ResetPrintArea.Location = New System.Drawing.Point(187, 9)
        Me.BTN_ResetPrintArea.Name = "BTN_ResetPrintArea"
        Me.BTN_ResetPrintArea.Size = New System.Drawing.Size(108, 23)
        Me.BTN_ResetPrintArea.TabIndex = 25
        Me.BTN_ResetPrintArea.Text = "Reset Print Area"
        Me.BTN_ResetPrintArea.UseVisualStyleBackColor = True
        '
        'lbl_AutoPrintArea
        '
        Me.lbl_AutoPrintArea.AutoSize = True
        Me.lbl_AutoPrintArea.Location = New System.Drawing.Point(184, 15)
        Me.lbl_AutoPrintArea.Name = "lbl_AutoPrintArea"
        Me.lbl_AutoPrintArea.Size = New System.Drawing.Size(121, 13)
        Me.lbl_AutoPrintArea.TabIndex = 23
        Me.lbl_AutoPrintArea.Text = "User Defined Print Area "
        Me.lbl_AutoPrintArea.Visible = False
        '
        'chk_PrinterUserDefinedPrintArea
        '
        Me.chk_PrinterUserDefinedPrintArea.AutoSize = True
        Me.chk_PrinterUserDefinedPrintArea.Location = New System.Drawing.Point(309, 15)
        Me.chk_PrinterUserDefinedPrintArea.Name = "chk_PrinterUserDefinedPrintArea"
        Me.chk_PrinterUserDefinedPrintArea.Size = New System.Drawing.Size(15, 14)
        Me.chk_PrinterUserDefinedPrintArea.TabIndex = 22
        Me.chk_PrinterUserDefinedPrintArea.UseVisualStyleBackColor = True
        Me.chk_PrinterUserDefinedPrintArea.Visible = False
        '
        'lbl_PrinterPageBorders
        '
        Me.lbl_PrinterPageBorders.AutoSize = True
        Me.lbl_PrinterPageBorders.Location = New System.Drawing.Point(19, 14)
        Me.lbl_PrinterPageBorders.Name = "lbl_PrinterPageBorders"
        Me.lbl_PrinterPageBorders.Size = New System.Drawing.Size(124, 13)
        Me.lbl_PrinterPageBorders.TabIndex = 21
        Me.lbl_PrinterPageBorders.Text = "Show Print Area Preview"
        '
        'lbl_PrinterHorizontalPageFit
        '
        Me.lbl_PrinterHorizontalPageFit.AutoSize = True
        Me.lbl_PrinterHorizontalPageFit.Location = New System.Drawing.Point(19, 97)
        Me.lbl_PrinterHorizontalPageFit.Name = "lbl_PrinterHorizontalPageFit"
        Me.lbl_PrinterHorizontalPageFit.Size = New System.Drawing.Size(90, 13)
        Me.lbl_PrinterHorizontalPageFit.TabIndex = 1
        Me.lbl_PrinterHorizontalPageFit.Text = "Contents Scaling:"
        '
        'chk_PrinterShowPageLines
        '
        Me.chk_PrinterShowPageLines.AutoSize = True
        Me.chk_PrinterShowPageLines.Location = New System.Drawing.Point(147, 14)
        Me.chk_PrinterShowPageLines.Name = "chk_PrinterShowPageLines"
        Me.chk_PrinterShowPageLines.Size = New System.Drawing.Size(15, 14)
        Me.chk_PrinterShowPageLines.TabIndex = 2
        Me.chk_PrinterShowPageLines.UseVisualStyleBackColor = True
        '
        'tb_PrinterScale
        '
        Me.tb_PrinterScale.EditValue = 10
        Me.tb_PrinterScale.Location = New System.Drawing.Point(130, 94)
        Me.tb_PrinterScale.MenuManager = Me.BarManager1
        Me.tb_PrinterScale.Name = "tb_PrinterScale"
        Me.tb_PrinterScale.Properties.LargeChange = 10
        Me.tb_PrinterScale.Properties.Maximum = 200
        Me.tb_PrinterScale.Properties.Middle = 100
        Me.tb_PrinterScale.Properties.Minimum = 1
        Me.tb_PrinterScale.Properties.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowUpLeft
        Me.tb_PrinterScale.Properties.ShowValueToolTip = True
        Me.tb_PrinterScale.Size = New System.Drawing.Size(142, 23)
        Me.tb_PrinterScale.TabIndex = 18
        Me.tb_PrinterScale.Value = 10
        '
        'lbl_PrinterPaperSize
        '
        Me.lbl_PrinterPaperSize.AutoSize = True
        Me.lbl_PrinterPaperSize.Location = New System.Drawing.Point(20, 41)
        Me.lbl_PrinterPaperSize.Name = "lbl_PrinterPaperSize"
        Me.lbl_PrinterPaperSize.Size = New System.Drawing.Size(61, 13)
        Me.lbl_PrinterPaperSize.TabIndex = 10
        Me.lbl_PrinterPaperSize.Text = "Paper Size:"
        '
        'cmb_PrinterPaperSize
        '
        Me.cmb_PrinterPaperSize.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmb_PrinterPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmb_PrinterPaperSize.FormattingEnabled = True
        Me.cmb_PrinterPaperSize.Location = New System.Drawing.Point(130, 38)
        Me.cmb_PrinterPaperSize.Name = "cmb_PrinterPaperSize"
        Me.cmb_PrinterPaperSize.Size = New System.Drawing.Size(197, 21)
        Me.cmb_PrinterPaperSize.TabIndex = 11
        '
        'pnl_PrinterOrientation
        '
        Me.pnl_PrinterOrientation.Controls.Add(Me.opt_PrinterLandscape)
        Me.pnl_PrinterOrientation.Controls.Add(Me.opt_PrinterPortrait)
        Me.pnl_PrinterOrientation.Location = New System.Drawing.Point(127, 63)
        Me.pnl_PrinterOrientation.Name = "pnl_PrinterOrientation"
        Me.pnl_PrinterOrientation.Size = New System.Drawing.Size(200, 26)
        Me.pnl_PrinterOrientation.TabIndex = 12
        '
        'opt_PrinterLandscape
        '
        Me.opt_PrinterLandscape.AutoSize = True
        Me.opt_PrinterLandscape.Checked = True
        Me.opt_PrinterLandscape.Location = New System.Drawing.Point(67, 4)
        Me.opt_PrinterLandscape.Name = "opt_PrinterLandscape"
        Me.opt_PrinterLandscape.Size = New System.Drawing.Size(78, 17)
        Me.opt_PrinterLandscape.TabIndex = 1
        Me.opt_PrinterLandscape.TabStop = True
        Me.opt_PrinterLandscape.Text = "Landscape"
        Me.opt_PrinterLandscape.UseVisualStyleBackColor = True
        '
        'opt_PrinterPortrait
        '
        Me.opt_PrinterPortrait.AutoSize = True
        Me.opt_PrinterPortrait.Location = New System.Drawing.Point(4, 4)
        Me.opt_PrinterPortrait.Name = "opt_PrinterPortrait"
        Me.opt_PrinterPortrait.Size = New System.Drawing.Size(58, 17)
        Me.opt_PrinterPortrait.TabIndex = 0
        Me.opt_PrinterPortrait.Text = "Portrait"
        Me.opt_PrinterPortrait.UseVisualStyleBackColor = True
        '
        'lbl_PrinterPageOrientation
        '
        Me.lbl_PrinterPageOrientation.AutoSize = True
        Me.lbl_PrinterPageOrientation.Location = New System.Drawing.Point(20, 69)
        Me.lbl_PrinterPageOrientation.Name = "lbl_PrinterPageOrientation"
        Me.lbl_PrinterPageOrientation.Size = New System.Drawing.Size(61, 13)
        Me.lbl_PrinterPageOrientation.TabIndex = 13
        Me.lbl_PrinterPageOrientation.Text = "Orientation:"
        '
        'AftPanel2
        '
        Me.AftPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.AftPanel2.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel2.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel2.BorderShowBottom = False
        Me.AftPanel2.BorderShowLeft = False
        Me.AftPanel2.BorderShowRight = False
        Me.AftPanel2.BorderShowTop = False
        Me.AftPanel2.Caption = ""
        Me.AftPanel2.Controls.Add(Me.PanelControl1)
        Me.AftPanel2.Controls.Add(Me.Label1)
        Me.AftPanel2.Controls.Add(Me.btn_PrinterPageSetupClose)
        Me.AftPanel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.AftPanel2.GradientAngle = 90.0!
        Me.AftPanel2.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.Location = New System.Drawing.Point(0, 0)
        Me.AftPanel2.Name = "AftPanel2"
        Me.AftPanel2.Size = New System.Drawing.Size(348, 35)
        Me.AftPanel2.TabIndex = 22
        Me.AftPanel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.ContentImage = CType(resources.GetObject("PanelControl1.ContentImage"), System.Drawing.Image)
        Me.PanelControl1.Location = New System.Drawing.Point(5, 8)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(34, 20)
        Me.PanelControl1.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(44, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Printer Page Layout"
        '
        'btn_PrinterPageSetupClose
        '
        Me.btn_PrinterPageSetupClose.FlatAppearance.BorderSize = 0
        Me.btn_PrinterPageSetupClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_PrinterPageSetupClose.Image = My.Resources.Resources.aft16_close
        Me.btn_PrinterPageSetupClose.Location = New System.Drawing.Point(313, 5)
        Me.btn_PrinterPageSetupClose.Name = "btn_PrinterPageSetupClose"
        Me.btn_PrinterPageSetupClose.Size = New System.Drawing.Size(21, 24)
        Me.btn_PrinterPageSetupClose.TabIndex = 17
        Me.btn_PrinterPageSetupClose.UseVisualStyleBackColor = True
        '
        'SB_PipeInfo
        '
        Me.SB_PipeInfo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SB_PipeInfo.Id = 7
        Me.SB_PipeInfo.ImageOptions.Image = My.Resources.Resources.Junction_32
        Me.SB_PipeInfo.Name = "SB_PipeInfo"
        Me.SB_PipeInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'SBR_Text
        '
        Me.SBR_Text.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.SBR_Text.Caption = "Status"
        Me.SBR_Text.Id = 8
        Me.SBR_Text.ItemAppearance.Normal.Options.UseTextOptions = True
        Me.SBR_Text.ItemAppearance.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.SBR_Text.Name = "SBR_Text"
        '
        'SB_JunctionInfo
        '
        Me.SB_JunctionInfo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SB_JunctionInfo.Id = 9
        Me.SB_JunctionInfo.ImageOptions.Image = My.Resources.Resources.pipe_vertical_B
        Me.SB_JunctionInfo.Name = "SB_JunctionInfo"
        Me.SB_JunctionInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BAR_Animation
        '
        Me.BAR_Animation.BarName = "Custom 3"
        Me.BAR_Animation.DockCol = 0
        Me.BAR_Animation.DockRow = 0
        Me.BAR_Animation.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.BAR_Animation.FloatLocation = New System.Drawing.Point(467, 185)
        Me.BAR_Animation.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Play), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Record), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Stop), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Pause), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TXT_Time, "", True, True, True, 78), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TXT_Step, "", False, True, True, 69), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TB_Step, "", False, True, True, 173), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TB_Speed, "", True, True, True, 158)})
        Me.BAR_Animation.OptionsBar.AllowQuickCustomization = False
        Me.BAR_Animation.OptionsBar.AutoPopupMode = DevExpress.XtraBars.BarAutoPopupMode.None
        Me.BAR_Animation.OptionsBar.DisableClose = True
        Me.BAR_Animation.OptionsBar.DisableCustomization = True
        Me.BAR_Animation.OptionsBar.DrawDragBorder = False
        Me.BAR_Animation.OptionsBar.DrawSizeGrip = True
        Me.BAR_Animation.OptionsBar.UseWholeRow = True
        Me.BAR_Animation.StandaloneBarDockControl = Me.StandaloneBarDockControl3
        Me.BAR_Animation.Text = "Custom 3"
        Me.BAR_Animation.Visible = False
        '
        'BTN_Play
        '
        Me.BTN_Play.Caption = "Play"
        Me.BTN_Play.Id = 16
        Me.BTN_Play.ImageOptions.ImageIndex = 1
        Me.BTN_Play.Name = "BTN_Play"
        Me.BTN_Play.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem2.Text = "Play Animation"
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.BTN_Play.SuperTip = SuperToolTip2
        '
        'BTN_Record
        '
        Me.BTN_Record.Caption = "Record"
        Me.BTN_Record.Id = 13
        Me.BTN_Record.ImageOptions.ImageIndex = 2
        Me.BTN_Record.Name = "BTN_Record"
        Me.BTN_Record.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem3.Text = "Record Animation"
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.BTN_Record.SuperTip = SuperToolTip3
        '
        'BTN_Stop
        '
        Me.BTN_Stop.Caption = "Stop"
        Me.BTN_Stop.Id = 17
        Me.BTN_Stop.ImageOptions.ImageIndex = 4
        Me.BTN_Stop.Name = "BTN_Stop"
        Me.BTN_Stop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem4.Text = "Stop Animation"
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.BTN_Stop.SuperTip = SuperToolTip4
        '
        'BTN_Pause
        '
        Me.BTN_Pause.Caption = "Pause"
        Me.BTN_Pause.Id = 18
        Me.BTN_Pause.ImageOptions.ImageIndex = 0
        Me.BTN_Pause.Name = "BTN_Pause"
        Me.BTN_Pause.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem5.Text = "Pause Animation"
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.BTN_Pause.SuperTip = SuperToolTip5
        '
        'TXT_Time
        '
        Me.TXT_Time.Caption = "Time:"
        Me.TXT_Time.Edit = Me.RepositoryItemTextEdit2
        Me.TXT_Time.Id = 19
        Me.TXT_Time.Name = "TXT_Time"
        Me.TXT_Time.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem6.Text = "Current Time"
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.TXT_Time.SuperTip = SuperToolTip6
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'TXT_Step
        '
        Me.TXT_Step.Caption = "Step:"
        Me.TXT_Step.Edit = Me.RepositoryItemTextEdit3
        Me.TXT_Step.Id = 20
        Me.TXT_Step.Name = "TXT_Step"
        Me.TXT_Step.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'TB_Step
        '
        Me.TB_Step.Edit = Me.RepositoryItemZoomTrackBar2
        Me.TB_Step.Id = 21
        Me.TB_Step.Name = "TB_Step"
        Me.TB_Step.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem7.Text = "Current Step"
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.TB_Step.SuperTip = SuperToolTip7
        '
        'RepositoryItemZoomTrackBar2
        '
        Me.RepositoryItemZoomTrackBar2.Name = "RepositoryItemZoomTrackBar2"
        '
        'TB_Speed
        '
        Me.TB_Speed.Caption = "Speed:"
        Me.TB_Speed.Edit = Me.RepositoryItemZoomTrackBar3
        Me.TB_Speed.EditValue = "10"
        Me.TB_Speed.Id = 22
        Me.TB_Speed.Name = "TB_Speed"
        Me.TB_Speed.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem8.Text = "Animation Speed"
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.TB_Speed.SuperTip = SuperToolTip8
        '
        'RepositoryItemZoomTrackBar3
        '
        Me.RepositoryItemZoomTrackBar3.Maximum = 20
        Me.RepositoryItemZoomTrackBar3.Name = "RepositoryItemZoomTrackBar3"
        '
        'StandaloneBarDockControl3
        '
        Me.StandaloneBarDockControl3.AutoSize = True
        Me.StandaloneBarDockControl3.CausesValidation = False
        Me.StandaloneBarDockControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl3.Manager = Me.BarManager1
        Me.StandaloneBarDockControl3.Name = "StandaloneBarDockControl3"
        Me.StandaloneBarDockControl3.Size = New System.Drawing.Size(882, 24)
        Me.StandaloneBarDockControl3.Text = "StandaloneBarDockControl3"
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.AutoSize = True
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(978, 0)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 470)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(978, 29)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 470)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(978, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 470)
        '
        'StandaloneBarDockControl2
        '
        Me.StandaloneBarDockControl2.CausesValidation = False
        Me.StandaloneBarDockControl2.Location = New System.Drawing.Point(470, 4)
        Me.StandaloneBarDockControl2.Manager = Me.BarManager1
        Me.StandaloneBarDockControl2.Name = "StandaloneBarDockControl2"
        Me.StandaloneBarDockControl2.Size = New System.Drawing.Size(75, 23)
        Me.StandaloneBarDockControl2.Text = "StandaloneBarDockControl2"
        '
        'DockManager1
        '
        Me.DockManager1.Controller = Me.BarAndDockingController1
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanel1, Me.DockPanel2})
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl", "DevExpress.XtraBars.FluentDesignSystem.FluentDesignFormControl"})
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.FloatSize = New System.Drawing.Size(90, 540)
        Me.DockPanel1.ID = New System.Guid("f0583e55-3838-49e4-bd9b-529e1d872a64")
        Me.DockPanel1.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.Options.AllowDockAsTabbedDocument = False
        Me.DockPanel1.Options.AllowDockBottom = False
        Me.DockPanel1.Options.AllowDockFill = False
        Me.DockPanel1.Options.AllowDockTop = False
        Me.DockPanel1.Options.ShowAutoHideButton = False
        Me.DockPanel1.Options.ShowCloseButton = False
        Me.DockPanel1.Options.ShowMaximizeButton = False
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(90, 200)
        Me.DockPanel1.Size = New System.Drawing.Size(90, 470)
        Me.DockPanel1.Text = "Toolbox"
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.ToolStrip1)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(3, 26)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(83, 441)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'DockPanel2
        '
        Me.DockPanel2.Controls.Add(Me.DockPanel2_Container)
        Me.DockPanel2.DockedAsTabbedDocument = True
        Me.DockPanel2.FloatLocation = New System.Drawing.Point(799, 365)
        Me.DockPanel2.ID = New System.Guid("c6c3741f-c4bb-44db-afde-34f551f0f543")
        Me.DockPanel2.Name = "DockPanel2"
        Me.DockPanel2.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanel2.SavedIndex = 1
        Me.DockPanel2.SavedMdiDocument = True
        Me.DockPanel2.Text = "DockPanel2"
        '
        'DockPanel2_Container
        '
        Me.DockPanel2_Container.Controls.Add(Me.pnl_PrinterPageSetup)
        Me.DockPanel2_Container.Controls.Add(Me.StandaloneBarDockControl3)
        Me.DockPanel2_Container.Controls.Add(Me.StandaloneBarDockControl2)
        Me.DockPanel2_Container.Controls.Add(Me.DiagramRenumber)
        Me.DockPanel2_Container.Controls.Add(Me.pnlDiagram)
        Me.DockPanel2_Container.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel2_Container.Name = "DockPanel2_Container"
        Me.DockPanel2_Container.Size = New System.Drawing.Size(882, 428)
        Me.DockPanel2_Container.TabIndex = 0
        '
        'IMGCollection_Animation
        '
        Me.IMGCollection_Animation.ImageStream = CType(resources.GetObject("IMGCollection_Animation.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.IMGCollection_Animation.InsertImage(My.Resources.Resources.aft16_animationPause, "aft16_animationPause", GetType(My.Resources.Resources), 0)
        Me.IMGCollection_Animation.Images.SetKeyName(0, "aft16_animationPause")
        Me.IMGCollection_Animation.InsertImage(My.Resources.Resources.aft16_animationPlay, "aft16_animationPlay", GetType(My.Resources.Resources), 1)
        Me.IMGCollection_Animation.Images.SetKeyName(1, "aft16_animationPlay")
        Me.IMGCollection_Animation.InsertImage(My.Resources.Resources.aft16_animationRecord, "aft16_animationRecord", GetType(My.Resources.Resources), 2)
        Me.IMGCollection_Animation.Images.SetKeyName(2, "aft16_animationRecord")
        Me.IMGCollection_Animation.InsertImage(My.Resources.Resources.aft16_animationRecordOn, "aft16_animationRecordOn", GetType(My.Resources.Resources), 3)
        Me.IMGCollection_Animation.Images.SetKeyName(3, "aft16_animationRecordOn")
        Me.IMGCollection_Animation.InsertImage(My.Resources.Resources.aft16_animationStop, "aft16_animationStop", GetType(My.Resources.Resources), 4)
        Me.IMGCollection_Animation.Images.SetKeyName(4, "aft16_animationStop")
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 0
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 2
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarListItem1
        '
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 3
        Me.BarListItem1.Name = "BarListItem1"
        '
        'BarStaticItem5
        '
        Me.BarStaticItem5.Caption = "BarStaticItem5"
        Me.BarStaticItem5.Id = 11
        Me.BarStaticItem5.Name = "BarStaticItem5"
        '
        'RepositoryItemHyperLinkEdit1
        '
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'DocumentManager1
        '
        Me.DocumentManager1.ContainerControl = Me
        Me.DocumentManager1.DocumentActivationScope = DevExpress.XtraBars.Docking2010.Views.DocumentActivationScope.ActiveTabbedPane
        Me.DocumentManager1.View = Me.TabbedView1
        Me.DocumentManager1.ViewCollection.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseView() {Me.TabbedView1})
        '
        'TabbedView1
        '
        Me.TabbedView1.DocumentGroupProperties.ShowTabHeader = False
        Me.TabbedView1.DocumentGroups.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DocumentGroup() {Me.DocumentGroup1})
        Me.TabbedView1.Documents.AddRange(New DevExpress.XtraBars.Docking2010.Views.BaseDocument() {Me.Document1})
        DockingContainer1.Element = Me.DocumentGroup1
        Me.TabbedView1.RootContainer.Nodes.AddRange(New DevExpress.XtraBars.Docking2010.Views.Tabbed.DockingContainer() {DockingContainer1})
        '
        'PIC_TimeStep_WS
        '
        Me.PIC_TimeStep_WS.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_TimeStep_WS.Controls.Add(Me.SLD_TimeStep_WS)
        Me.PIC_TimeStep_WS.Controls.Add(Me.Panel1)
        Me.PIC_TimeStep_WS.Controls.Add(Me.LBL_TimeStep_WS)
        Me.PIC_TimeStep_WS.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC_TimeStep_WS.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PIC_TimeStep_WS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PIC_TimeStep_WS.Location = New System.Drawing.Point(90, 433)
        Me.PIC_TimeStep_WS.MinimumSize = New System.Drawing.Size(888, 37)
        Me.PIC_TimeStep_WS.Name = "PIC_TimeStep_WS"
        Me.PIC_TimeStep_WS.Padding = New System.Windows.Forms.Padding(4)
        Me.PIC_TimeStep_WS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PIC_TimeStep_WS.Size = New System.Drawing.Size(888, 37)
        Me.PIC_TimeStep_WS.TabIndex = 98
        Me.PIC_TimeStep_WS.TabStop = True
        Me.PIC_TimeStep_WS.Visible = False
        '
        'SLD_TimeStep_WS
        '
        Me.SLD_TimeStep_WS.AutoSize = False
        Me.SLD_TimeStep_WS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SLD_TimeStep_WS.Location = New System.Drawing.Point(190, 4)
        Me.SLD_TimeStep_WS.Name = "SLD_TimeStep_WS"
        Me.SLD_TimeStep_WS.Size = New System.Drawing.Size(694, 29)
        Me.SLD_TimeStep_WS.TabIndex = 12
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_BackOne)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ToEnd)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ToBeginning)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ForwardOne)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(108, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(82, 29)
        Me.Panel1.TabIndex = 45
        '
        'BTN_TimeStep_BackOne
        '
        Me.BTN_TimeStep_BackOne.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_BackOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_BackOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_BackOne.Image = My.Resources.Resources.aft16_control_back_blue
        Me.BTN_TimeStep_BackOne.Location = New System.Drawing.Point(21, 5)
        Me.BTN_TimeStep_BackOne.Name = "BTN_TimeStep_BackOne"
        Me.BTN_TimeStep_BackOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_BackOne.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_BackOne.TabIndex = 42
        Me.BTN_TimeStep_BackOne.Tag = "1"
        Me.BTN_TimeStep_BackOne.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_TimeStep_BackOne.UseVisualStyleBackColor = False
        '
        'BTN_TimeStep_ToEnd
        '
        Me.BTN_TimeStep_ToEnd.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ToEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ToEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ToEnd.Image = My.Resources.Resources.aft16_control_end_blue
        Me.BTN_TimeStep_ToEnd.Location = New System.Drawing.Point(57, 5)
        Me.BTN_TimeStep_ToEnd.Name = "BTN_TimeStep_ToEnd"
        Me.BTN_TimeStep_ToEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ToEnd.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ToEnd.TabIndex = 44
        Me.BTN_TimeStep_ToEnd.Tag = "3"
        Me.BTN_TimeStep_ToEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_TimeStep_ToEnd.UseVisualStyleBackColor = False
        '
        'BTN_TimeStep_ToBeginning
        '
        Me.BTN_TimeStep_ToBeginning.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ToBeginning.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ToBeginning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ToBeginning.Image = My.Resources.Resources.aft16_control_start_blue
        Me.BTN_TimeStep_ToBeginning.Location = New System.Drawing.Point(3, 5)
        Me.BTN_TimeStep_ToBeginning.Name = "BTN_TimeStep_ToBeginning"
        Me.BTN_TimeStep_ToBeginning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ToBeginning.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ToBeginning.TabIndex = 41
        Me.BTN_TimeStep_ToBeginning.Tag = "0"
        Me.BTN_TimeStep_ToBeginning.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_TimeStep_ToBeginning.UseVisualStyleBackColor = False
        '
        'BTN_TimeStep_ForwardOne
        '
        Me.BTN_TimeStep_ForwardOne.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ForwardOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ForwardOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ForwardOne.Image = My.Resources.Resources.aft16_control_play_blue
        Me.BTN_TimeStep_ForwardOne.Location = New System.Drawing.Point(39, 5)
        Me.BTN_TimeStep_ForwardOne.Name = "BTN_TimeStep_ForwardOne"
        Me.BTN_TimeStep_ForwardOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ForwardOne.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ForwardOne.TabIndex = 43
        Me.BTN_TimeStep_ForwardOne.Tag = "2"
        Me.BTN_TimeStep_ForwardOne.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_TimeStep_ForwardOne.UseVisualStyleBackColor = False
        '
        'LBL_TimeStep_WS
        '
        Me.LBL_TimeStep_WS.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TimeStep_WS.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeStep_WS.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_TimeStep_WS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeStep_WS.Location = New System.Drawing.Point(4, 4)
        Me.LBL_TimeStep_WS.Name = "LBL_TimeStep_WS"
        Me.LBL_TimeStep_WS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeStep_WS.Size = New System.Drawing.Size(104, 29)
        Me.LBL_TimeStep_WS.TabIndex = 15
        Me.LBL_TimeStep_WS.Text = "Time: "
        Me.LBL_TimeStep_WS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mShapeRectangle, Me.mShapeRoundedRectangle, Me.mShapeEllipse, Me.mShapeDiamond, Me.mShapePentagon, Me.mShapeHexagon, Me.mShapeOctagon, Me.mShapeCloud, Me.mShapeTriangle, Me.mShapeLine})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(194, 384)
        '
        'mShapeRectangle
        '
        Me.mShapeRectangle.Image = CType(resources.GetObject("mShapeRectangle.Image"), System.Drawing.Image)
        Me.mShapeRectangle.Name = "mShapeRectangle"
        Me.mShapeRectangle.Size = New System.Drawing.Size(193, 38)
        Me.mShapeRectangle.Text = "Rectangle"
        '
        'mShapeRoundedRectangle
        '
        Me.mShapeRoundedRectangle.Image = CType(resources.GetObject("mShapeRoundedRectangle.Image"), System.Drawing.Image)
        Me.mShapeRoundedRectangle.Name = "mShapeRoundedRectangle"
        Me.mShapeRoundedRectangle.Size = New System.Drawing.Size(193, 38)
        Me.mShapeRoundedRectangle.Text = "Rounded Rectangle"
        '
        'mShapeEllipse
        '
        Me.mShapeEllipse.Image = CType(resources.GetObject("mShapeEllipse.Image"), System.Drawing.Image)
        Me.mShapeEllipse.Name = "mShapeEllipse"
        Me.mShapeEllipse.Size = New System.Drawing.Size(193, 38)
        Me.mShapeEllipse.Text = "Ellipse"
        '
        'mShapeDiamond
        '
        Me.mShapeDiamond.Image = CType(resources.GetObject("mShapeDiamond.Image"), System.Drawing.Image)
        Me.mShapeDiamond.Name = "mShapeDiamond"
        Me.mShapeDiamond.Size = New System.Drawing.Size(193, 38)
        Me.mShapeDiamond.Text = "Diamond"
        '
        'mShapePentagon
        '
        Me.mShapePentagon.Image = CType(resources.GetObject("mShapePentagon.Image"), System.Drawing.Image)
        Me.mShapePentagon.Name = "mShapePentagon"
        Me.mShapePentagon.Size = New System.Drawing.Size(193, 38)
        Me.mShapePentagon.Text = "Pentagon"
        '
        'mShapeHexagon
        '
        Me.mShapeHexagon.Image = CType(resources.GetObject("mShapeHexagon.Image"), System.Drawing.Image)
        Me.mShapeHexagon.Name = "mShapeHexagon"
        Me.mShapeHexagon.Size = New System.Drawing.Size(193, 38)
        Me.mShapeHexagon.Text = "Hexagon"
        '
        'mShapeOctagon
        '
        Me.mShapeOctagon.Image = CType(resources.GetObject("mShapeOctagon.Image"), System.Drawing.Image)
        Me.mShapeOctagon.Name = "mShapeOctagon"
        Me.mShapeOctagon.Size = New System.Drawing.Size(193, 38)
        Me.mShapeOctagon.Text = "Octagon"
        '
        'mShapeCloud
        '
        Me.mShapeCloud.Image = CType(resources.GetObject("mShapeCloud.Image"), System.Drawing.Image)
        Me.mShapeCloud.Name = "mShapeCloud"
        Me.mShapeCloud.Size = New System.Drawing.Size(193, 38)
        Me.mShapeCloud.Text = "Cloud"
        '
        'mShapeTriangle
        '
        Me.mShapeTriangle.Image = CType(resources.GetObject("mShapeTriangle.Image"), System.Drawing.Image)
        Me.mShapeTriangle.Name = "mShapeTriangle"
        Me.mShapeTriangle.Size = New System.Drawing.Size(193, 38)
        Me.mShapeTriangle.Text = "Triangle"
        '
        'mShapeLine
        '
        Me.mShapeLine.Image = CType(resources.GetObject("mShapeLine.Image"), System.Drawing.Image)
        Me.mShapeLine.Name = "mShapeLine"
        Me.mShapeLine.Size = New System.Drawing.Size(193, 38)
        Me.mShapeLine.Text = "Line"
        '
        'WSAnimationWorker
        '
        Me.WSAnimationWorker.WorkerReportsProgress = True
        Me.WSAnimationWorker.WorkerSupportsCancellation = True
        '
        'Workspace_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(978, 499)
        Me.Controls.Add(Me.PIC_TimeStep_WS)
        Me.Controls.Add(Me.PanelZoomCustom)
        Me.Controls.Add(Me.tbZoom)
        Me.Controls.Add(Me.IMG_Transient)
        Me.Controls.Add(Me._IMG_HiddenJctIcon_0)
        Me.Controls.Add(Me.IMG_Clip)
        Me.Controls.Add(Me.IMG_Optional)
        Me.Controls.Add(Me.IMG_HandPan)
        Me.Controls.Add(Me.IMG_FingerPipe)
        Me.Controls.Add(Me.IMG_FingerJct)
        Me.Controls.Add(Me.panelAlign)
        Me.Controls.Add(Me.IMG_ComboUp)
        Me.Controls.Add(Me.PIC_FillCorner)
        Me.Controls.Add(Me.IMG_CostConstraint)
        Me.Controls.Add(Me.IMG_Optimize)
        Me.Controls.Add(Me.IMG_Cost)
        Me.Controls.Add(Me.IMG_OptimizeConstraint)
        Me.Controls.Add(Me.IMG_Constraint)
        Me.Controls.Add(Me.DockPanel1)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(134, 148)
        Me.Name = "Workspace_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.Tag = "1"
        Me.Text = "Workspace"
        CType(Me.DocumentGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Document1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_FillCorner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Optimize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_OptimizeConstraint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Constraint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Cost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_CostConstraint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_ComboUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_FingerJct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_FingerPipe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_HandPan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Transient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Optional, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Clip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._IMG_HiddenJctIcon_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelAlign.ResumeLayout(False)
        Me.panelAlign.PerformLayout()
        CType(Me.IMG_JctLab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmToolbar.ResumeLayout(False)
        Me.PanelZoomCustom.ResumeLayout(False)
        Me.PanelZoomCustom.PerformLayout()
        CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.pnlUndefined.ResumeLayout(False)
        Me.pnlUndefined.PerformLayout()
        Me.pnlDiagram.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnl_PrinterPageSetup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_PrinterPageSetup.ResumeLayout(False)
        Me.AftPanel1.ResumeLayout(False)
        Me.AftPanel1.PerformLayout()
        CType(Me.tb_PrinterScale.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tb_PrinterScale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnl_PrinterOrientation.ResumeLayout(False)
        Me.pnl_PrinterOrientation.PerformLayout()
        Me.AftPanel2.ResumeLayout(False)
        Me.AftPanel2.PerformLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarAndDockingController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanel1.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        Me.DockPanel2.ResumeLayout(False)
        Me.DockPanel2_Container.ResumeLayout(False)
        Me.DockPanel2_Container.PerformLayout()
        CType(Me.IMGCollection_Animation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DocumentManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PIC_TimeStep_WS.ResumeLayout(False)
        CType(Me.SLD_TimeStep_WS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
