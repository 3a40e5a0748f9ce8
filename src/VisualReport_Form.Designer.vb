<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class VisualReport_Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        'Do not change or move this call.
        InitializeComponent()

        ContentExists = False
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents SLD_TimeStep As System.Windows.Forms.TrackBar
    Public WithEvents LBL_TimeStep As System.Windows.Forms.Label
    Public WithEvents PIC_TimeStep As System.Windows.Forms.Panel
    Public WithEvents LBL_Directions As System.Windows.Forms.Label
    Friend WithEvents DiagramVR As AFTDiagram
    Friend WithEvents AftPanel1 As AFTPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents BTN_TimeStep_BackOne As System.Windows.Forms.Button
    Public WithEvents BTN_TimeStep_ToEnd As System.Windows.Forms.Button
    Public WithEvents BTN_TimeStep_ToBeginning As System.Windows.Forms.Button
    Public WithEvents BTN_TimeStep_ForwardOne As System.Windows.Forms.Button
    Friend WithEvents barAnimate As DevExpress.XtraBars.Bar
    Friend WithEvents BTN_Play As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTN_Record As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTN_Stop As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BTN_Pause As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents TXT_Time As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents TXT_Step As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit5 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents TB_Speed As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar2 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemMarqueeProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents RepositoryItemColorPickEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit
    Friend WithEvents RepositoryItemColorPickEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemComboBox2 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Friend WithEvents RepositoryItemTextEdit4 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemTrackBar
    Friend WithEvents TB_Step As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar3 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents PipeAnimationBackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SBR As DevExpress.XtraBars.Bar
    Friend WithEvents AftLabelPoweredBy1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BTN_AlertText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tb_ZoomFit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tb_Zoom100 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tb_ZoomGlobalTrack As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar4 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents SB_PipeInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents SBR_Text As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents SB_JunctionInfo As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit6 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarListItem1 As DevExpress.XtraBars.BarListItem
    Friend WithEvents BarStaticItem5 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents LinkLBL_VRLayers As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLBL_ViewBaseLayer As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkLBL_HideVisualReport As System.Windows.Forms.LinkLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VisualReport_Form))
        Dim SuperToolTip1 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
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
        Dim SuperToolTip9 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem9 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBL_TimeStep = New System.Windows.Forms.Label()
        Me.BTN_TimeStep_ToEnd = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_ForwardOne = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_ToBeginning = New System.Windows.Forms.Button()
        Me.BTN_TimeStep_BackOne = New System.Windows.Forms.Button()
        Me.PIC_TimeStep = New System.Windows.Forms.Panel()
        Me.SLD_TimeStep = New System.Windows.Forms.TrackBar()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBL_Directions = New System.Windows.Forms.Label()
        Me.DiagramVR = New AFTDiagram()
        Me.AftPanel1 = New AFTPanel()
        Me.LinkLBL_HideVisualReport = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.LinkLBL_VRLayers = New System.Windows.Forms.LinkLabel()
        Me.LinkLBL_ViewBaseLayer = New System.Windows.Forms.LinkLabel()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barAnimate = New DevExpress.XtraBars.Bar()
        Me.BTN_Play = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Record = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Stop = New DevExpress.XtraBars.BarButtonItem()
        Me.BTN_Pause = New DevExpress.XtraBars.BarButtonItem()
        Me.TXT_Time = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TXT_Step = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit5 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.TB_Step = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar3 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.TB_Speed = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar2 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.SBR = New DevExpress.XtraBars.Bar()
        Me.AftLabelPoweredBy1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BTN_AlertText = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_ZoomFit = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_Zoom100 = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_ZoomGlobalTrack = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar4 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.SB_PipeInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.SBR_Text = New DevExpress.XtraBars.BarStaticItem()
        Me.SB_JunctionInfo = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit6 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarListItem1 = New DevExpress.XtraBars.BarListItem()
        Me.BarStaticItem5 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.RepositoryItemMarqueeProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemMarqueeProgressBar()
        Me.RepositoryItemColorPickEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.RepositoryItemColorPickEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemColorPickEdit()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemComboBox2 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox()
        Me.RepositoryItemTextEdit4 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemTrackBar()
        Me.PipeAnimationBackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.PIC_TimeStep.SuspendLayout()
        CType(Me.SLD_TimeStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.AftPanel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorPickEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.LBL_TimeStep.BackColor = System.Drawing.Color.Transparent
        Me.LBL_TimeStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TimeStep.Dock = System.Windows.Forms.DockStyle.Left
        Me.LBL_TimeStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TimeStep.Location = New System.Drawing.Point(4, 4)
        Me.LBL_TimeStep.Name = "LBL_TimeStep"
        Me.LBL_TimeStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TimeStep.Size = New System.Drawing.Size(104, 29)
        Me.LBL_TimeStep.TabIndex = 15
        Me.LBL_TimeStep.Text = "Time: "
        Me.LBL_TimeStep.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.LBL_TimeStep, "Time (in seconds) of Currently Displayed Visual Report")
        Me.BTN_TimeStep_ToEnd.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ToEnd.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ToEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ToEnd.Image = My.Resources.aft16_control_end_blue
        Me.BTN_TimeStep_ToEnd.Location = New System.Drawing.Point(57, 5)
        Me.BTN_TimeStep_ToEnd.Name = "BTN_TimeStep_ToEnd"
        Me.BTN_TimeStep_ToEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ToEnd.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ToEnd.TabIndex = 44
        Me.BTN_TimeStep_ToEnd.Tag = "3"
        Me.BTN_TimeStep_ToEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_TimeStep_ToEnd, "Displays Output At Final Time Step")
        Me.BTN_TimeStep_ToEnd.UseVisualStyleBackColor = False
        Me.BTN_TimeStep_ForwardOne.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ForwardOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ForwardOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ForwardOne.Image = My.Resources.aft16_control_play_blue
        Me.BTN_TimeStep_ForwardOne.Location = New System.Drawing.Point(39, 5)
        Me.BTN_TimeStep_ForwardOne.Name = "BTN_TimeStep_ForwardOne"
        Me.BTN_TimeStep_ForwardOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ForwardOne.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ForwardOne.TabIndex = 43
        Me.BTN_TimeStep_ForwardOne.Tag = "2"
        Me.BTN_TimeStep_ForwardOne.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_TimeStep_ForwardOne, "Displays Output At Next Time Step")
        Me.BTN_TimeStep_ForwardOne.UseVisualStyleBackColor = False
        Me.BTN_TimeStep_ToBeginning.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_ToBeginning.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_ToBeginning.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_ToBeginning.Image = My.Resources.aft16_control_start_blue
        Me.BTN_TimeStep_ToBeginning.Location = New System.Drawing.Point(3, 5)
        Me.BTN_TimeStep_ToBeginning.Name = "BTN_TimeStep_ToBeginning"
        Me.BTN_TimeStep_ToBeginning.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_ToBeginning.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_ToBeginning.TabIndex = 41
        Me.BTN_TimeStep_ToBeginning.Tag = "0"
        Me.BTN_TimeStep_ToBeginning.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_TimeStep_ToBeginning, "Displays Output At First Time Step")
        Me.BTN_TimeStep_ToBeginning.UseVisualStyleBackColor = False
        Me.BTN_TimeStep_BackOne.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TimeStep_BackOne.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TimeStep_BackOne.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TimeStep_BackOne.Image = My.Resources.aft16_control_back_blue
        Me.BTN_TimeStep_BackOne.Location = New System.Drawing.Point(21, 5)
        Me.BTN_TimeStep_BackOne.Name = "BTN_TimeStep_BackOne"
        Me.BTN_TimeStep_BackOne.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TimeStep_BackOne.Size = New System.Drawing.Size(18, 19)
        Me.BTN_TimeStep_BackOne.TabIndex = 42
        Me.BTN_TimeStep_BackOne.Tag = "1"
        Me.BTN_TimeStep_BackOne.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_TimeStep_BackOne, "Displays Output At Previous Time Step")
        Me.BTN_TimeStep_BackOne.UseVisualStyleBackColor = False
        Me.PIC_TimeStep.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_TimeStep.Controls.Add(Me.SLD_TimeStep)
        Me.PIC_TimeStep.Controls.Add(Me.Panel1)
        Me.PIC_TimeStep.Controls.Add(Me.LBL_TimeStep)
        Me.PIC_TimeStep.Cursor = System.Windows.Forms.Cursors.Default
        Me.PIC_TimeStep.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PIC_TimeStep.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PIC_TimeStep.Location = New System.Drawing.Point(0, 448)
        Me.PIC_TimeStep.Name = "PIC_TimeStep"
        Me.PIC_TimeStep.Padding = New System.Windows.Forms.Padding(4)
        Me.PIC_TimeStep.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PIC_TimeStep.Size = New System.Drawing.Size(1082, 37)
        Me.PIC_TimeStep.TabIndex = 9
        Me.PIC_TimeStep.TabStop = True
        Me.PIC_TimeStep.Visible = False
        Me.SLD_TimeStep.AutoSize = False
        Me.SLD_TimeStep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SLD_TimeStep.Location = New System.Drawing.Point(190, 4)
        Me.SLD_TimeStep.Name = "SLD_TimeStep"
        Me.SLD_TimeStep.Size = New System.Drawing.Size(888, 29)
        Me.SLD_TimeStep.TabIndex = 12
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_BackOne)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ToEnd)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ToBeginning)
        Me.Panel1.Controls.Add(Me.BTN_TimeStep_ForwardOne)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(108, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(82, 29)
        Me.Panel1.TabIndex = 45
        Me.LBL_Directions.BackColor = System.Drawing.Color.White
        Me.LBL_Directions.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Directions.Dock = System.Windows.Forms.DockStyle.Top
        Me.LBL_Directions.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Directions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Directions.Location = New System.Drawing.Point(0, 1)
        Me.LBL_Directions.Name = "LBL_Directions"
        Me.LBL_Directions.Padding = New System.Windows.Forms.Padding(10, 9, 10, 9)
        Me.LBL_Directions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Directions.Size = New System.Drawing.Size(1082, 88)
        Me.LBL_Directions.TabIndex = 5
        Me.LBL_Directions.Text = "In Fathom 13, Visual Report is now incorporated into the Workspace through the Workspace Layers feature set."
        Me.LBL_Directions.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.DiagramVR.AFTLastSelection = Nothing
        Me.DiagramVR.AFTPipeDrawStyle = AFTDiagram.AFTPipeDrawStyleEnum.line
        Me.DiagramVR.AllowCopy = False
        Me.DiagramVR.AllowDragOut = False
        Me.DiagramVR.ArrowMoveLarge = 10.0!
        Me.DiagramVR.ArrowMoveSmall = 1.0!
        Me.DiagramVR.BackColor = System.Drawing.Color.White
        Me.DiagramVR.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.DiagramVR.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DiagramVR.ContextClickSingleSelection = False
        Me.DiagramVR.DragsRealtime = True
        Me.DiagramVR.ExternalDragDropsOnEnter = True
        Me.DiagramVR.GridCellSizeHeight = 32.0!
        Me.DiagramVR.GridCellSizeWidth = 32.0!
        Me.DiagramVR.GridMajorLineColor = System.Drawing.Color.LightGray
        Me.DiagramVR.GridMajorLineFrequency = New System.Drawing.Size(2, 2)
        Me.DiagramVR.GridMajorLineWidth = 2.0!
        Me.DiagramVR.GridOriginRelative = True
        Me.DiagramVR.GridSnapDrag = Northwoods.Go.GoViewSnapStyle.After
        Me.DiagramVR.GridSnapResize = Northwoods.Go.GoViewSnapStyle.After
        Me.DiagramVR.GridStyle = Northwoods.Go.GoViewGridStyle.Line
        Me.DiagramVR.GridUnboundedSpots = 0
        Me.DiagramVR.LastDocPosition = CType(resources.GetObject("DiagramVR.LastDocPosition"), System.Drawing.PointF)
        Me.DiagramVR.LastDocScale = 1.0!
        Me.DiagramVR.Location = New System.Drawing.Point(0, 271)
        Me.DiagramVR.Name = "DiagramVR"
        Me.DiagramVR.NoFocusSelectionColor = System.Drawing.Color.Red
        Me.DiagramVR.PaintGreekScale = 0.25!
        Me.DiagramVR.PaintNothingScale = 0.1!
        Me.DiagramVR.PortGravity = 16.0!
        Me.DiagramVR.PrimarySelectionColor = System.Drawing.Color.Red
        Me.DiagramVR.PrintScale = 1.0!
        Me.DiagramVR.PrintsViewObjects = True
        Me.DiagramVR.SecondarySelectionColor = System.Drawing.Color.Red
        Me.DiagramVR.ShadowColor = System.Drawing.Color.White
        Me.DiagramVR.ShowsNegativeCoordinates = False
        Me.DiagramVR.Size = New System.Drawing.Size(1082, 36)
        Me.DiagramVR.SnapToIsometricPoints = False
        Me.DiagramVR.TabIndex = 20
        Me.DiagramVR.Text = "DiagramVR"
        Me.DiagramVR.Visible = False
        Me.AftPanel1.BorderColorDark = System.Drawing.Color.Empty
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel1.BorderColorShowDarkOnly = True
        Me.AftPanel1.BorderShowBottom = False
        Me.AftPanel1.BorderShowLeft = False
        Me.AftPanel1.BorderShowRight = False
        Me.AftPanel1.BorderShowTop = False
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.LinkLBL_HideVisualReport)
        Me.AftPanel1.Controls.Add(Me.DiagramVR)
        Me.AftPanel1.Controls.Add(Me.LinkLabel1)
        Me.AftPanel1.Controls.Add(Me.LinkLBL_VRLayers)
        Me.AftPanel1.Controls.Add(Me.LinkLBL_ViewBaseLayer)
        Me.AftPanel1.Controls.Add(Me.LBL_Directions)
        Me.AftPanel1.Controls.Add(Me.barDockControlTop)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AftPanel1.FrameStyle = AFTPanel.FrameStyleEnum.PictureFrame
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(0, 47)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.AftPanel1.Size = New System.Drawing.Size(1082, 401)
        Me.AftPanel1.TabIndex = 16
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LinkLBL_HideVisualReport.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLBL_HideVisualReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLBL_HideVisualReport.LinkArea = New System.Windows.Forms.LinkArea(6, 4)
        Me.LinkLBL_HideVisualReport.Location = New System.Drawing.Point(0, 269)
        Me.LinkLBL_HideVisualReport.Name = "LinkLBL_HideVisualReport"
        Me.LinkLBL_HideVisualReport.Size = New System.Drawing.Size(1082, 58)
        Me.LinkLBL_HideVisualReport.TabIndex = 27
        Me.LinkLBL_HideVisualReport.TabStop = True
        Me.LinkLBL_HideVisualReport.Text = "Click here to hide the Visual Report Window. You can show it again by going to User Options."
        Me.LinkLBL_HideVisualReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLBL_HideVisualReport.UseCompatibleTextRendering = True
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLabel1.LinkArea = New System.Windows.Forms.LinkArea(97, 30)
        Me.LinkLabel1.Location = New System.Drawing.Point(0, 211)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(1082, 58)
        Me.LinkLabel1.TabIndex = 26
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "To learn more about Workspace Layers and how these features evolve Visual Report, please see the Workspace Layers Documentation."
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLabel1.UseCompatibleTextRendering = True
        Me.LinkLBL_VRLayers.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLBL_VRLayers.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLBL_VRLayers.LinkArea = New System.Windows.Forms.LinkArea(186, 4)
        Me.LinkLBL_VRLayers.Location = New System.Drawing.Point(0, 150)
        Me.LinkLBL_VRLayers.Name = "LinkLBL_VRLayers"
        Me.LinkLBL_VRLayers.Size = New System.Drawing.Size(1082, 61)
        Me.LinkLBL_VRLayers.TabIndex = 22
        Me.LinkLBL_VRLayers.TabStop = True
        Me.LinkLBL_VRLayers.Text = resources.GetString("LinkLBL_VRLayers.Text")
        Me.LinkLBL_VRLayers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLBL_VRLayers.UseCompatibleTextRendering = True
        Me.LinkLBL_VRLayers.Visible = False
        Me.LinkLBL_ViewBaseLayer.Dock = System.Windows.Forms.DockStyle.Top
        Me.LinkLBL_ViewBaseLayer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LinkLBL_ViewBaseLayer.LinkArea = New System.Windows.Forms.LinkArea(127, 4)
        Me.LinkLBL_ViewBaseLayer.Location = New System.Drawing.Point(0, 89)
        Me.LinkLBL_ViewBaseLayer.Name = "LinkLBL_ViewBaseLayer"
        Me.LinkLBL_ViewBaseLayer.Size = New System.Drawing.Size(1082, 61)
        Me.LinkLBL_ViewBaseLayer.TabIndex = 24
        Me.LinkLBL_ViewBaseLayer.TabStop = True
        Me.LinkLBL_ViewBaseLayer.Text = "Output Parameters, Color Maps, and other Visual Report features can now be viewed directly on the Workspace with Layers. Click here to view Layer Settings for the All Objects Layer."
        Me.LinkLBL_ViewBaseLayer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LinkLBL_ViewBaseLayer.UseCompatibleTextRendering = True
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 372)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1082, 29)
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barAnimate, Me.SBR})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageList1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BTN_Record, Me.BTN_Stop, Me.BTN_Pause, Me.TB_Speed, Me.TXT_Time, Me.TXT_Step, Me.BTN_Play, Me.TB_Step, Me.BarEditItem1, Me.tb_ZoomGlobalTrack, Me.BarSubItem1, Me.BarListItem1, Me.AftLabelPoweredBy1, Me.SB_PipeInfo, Me.SBR_Text, Me.SB_JunctionInfo, Me.tb_Zoom100, Me.BarStaticItem5, Me.BarButtonItem2, Me.BTN_AlertText, Me.tb_ZoomFit})
        Me.BarManager1.MaxItemId = 39
        Me.BarManager1.StatusBar = Me.SBR
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        Me.barAnimate.BarItemHorzIndent = 4
        Me.barAnimate.BarName = "Graph Animation Control"
        Me.barAnimate.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Top
        Me.barAnimate.DockCol = 0
        Me.barAnimate.DockRow = 0
        Me.barAnimate.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barAnimate.FloatLocation = New System.Drawing.Point(593, 142)
        Me.barAnimate.FloatSize = New System.Drawing.Size(304, 221)
        Me.barAnimate.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Play), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Record), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Stop), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_Pause), New DevExpress.XtraBars.LinkPersistInfo(Me.TXT_Time, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TXT_Step, "", False, True, True, 68), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TB_Step, "", False, True, True, 176), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.Width, Me.TB_Speed, "", True, True, True, 174)})
        Me.barAnimate.OptionsBar.AllowQuickCustomization = False
        Me.barAnimate.OptionsBar.DrawDragBorder = False
        Me.barAnimate.OptionsBar.MultiLine = True
        Me.barAnimate.OptionsBar.RotateWhenVertical = False
        Me.barAnimate.OptionsBar.UseWholeRow = True
        Me.barAnimate.Text = "Graph Animation Control"
        Me.barAnimate.Visible = False
        Me.BTN_Play.Caption = "Play"
        Me.BTN_Play.Id = 27
        Me.BTN_Play.ImageOptions.ImageIndex = 0
        Me.BTN_Play.Name = "BTN_Play"
        Me.BTN_Play.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem1.Text = "Play Animation"
        SuperToolTip1.Items.Add(ToolTipItem1)
        Me.BTN_Play.SuperTip = SuperToolTip1
        Me.BTN_Record.Caption = "Record"
        Me.BTN_Record.Id = 5
        Me.BTN_Record.ImageOptions.ImageIndex = 1
        Me.BTN_Record.Name = "BTN_Record"
        Me.BTN_Record.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem2.Text = "Record Animation"
        SuperToolTip2.Items.Add(ToolTipItem2)
        Me.BTN_Record.SuperTip = SuperToolTip2
        Me.BTN_Stop.Caption = "Stop"
        Me.BTN_Stop.Id = 6
        Me.BTN_Stop.ImageOptions.ImageIndex = 2
        Me.BTN_Stop.Name = "BTN_Stop"
        Me.BTN_Stop.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem3.Text = "Stop Animation"
        SuperToolTip3.Items.Add(ToolTipItem3)
        Me.BTN_Stop.SuperTip = SuperToolTip3
        Me.BTN_Pause.Caption = "Pause"
        Me.BTN_Pause.Id = 7
        Me.BTN_Pause.ImageOptions.ImageIndex = 3
        Me.BTN_Pause.Name = "BTN_Pause"
        Me.BTN_Pause.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem4.Text = "Pause Animation"
        SuperToolTip4.Items.Add(ToolTipItem4)
        Me.BTN_Pause.SuperTip = SuperToolTip4
        Me.TXT_Time.Caption = "Time:"
        Me.TXT_Time.Edit = Me.RepositoryItemTextEdit2
        Me.TXT_Time.EditWidth = 70
        Me.TXT_Time.Id = 22
        Me.TXT_Time.ItemAppearance.Normal.ForeColor = System.Drawing.Color.Black
        Me.TXT_Time.ItemAppearance.Normal.Options.UseForeColor = True
        Me.TXT_Time.Name = "TXT_Time"
        Me.TXT_Time.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem5.Text = "Current Time"
        SuperToolTip5.Items.Add(ToolTipItem5)
        Me.TXT_Time.SuperTip = SuperToolTip5
        Me.RepositoryItemTextEdit2.Appearance.Options.UseTextOptions = True
        Me.RepositoryItemTextEdit2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        Me.TXT_Step.Caption = "Step:"
        Me.TXT_Step.Edit = Me.RepositoryItemTextEdit5
        Me.TXT_Step.EditWidth = 70
        Me.TXT_Step.Id = 23
        Me.TXT_Step.Name = "TXT_Step"
        Me.TXT_Step.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem6.Text = "Current Time Step"
        SuperToolTip6.Items.Add(ToolTipItem6)
        Me.TXT_Step.SuperTip = SuperToolTip6
        Me.RepositoryItemTextEdit5.Appearance.Options.UseTextOptions = True
        Me.RepositoryItemTextEdit5.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.RepositoryItemTextEdit5.AutoHeight = False
        Me.RepositoryItemTextEdit5.Name = "RepositoryItemTextEdit5"
        Me.TB_Step.Edit = Me.RepositoryItemZoomTrackBar3
        Me.TB_Step.Id = 38
        Me.TB_Step.Name = "TB_Step"
        Me.TB_Step.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem7.Text = "Time Step"
        SuperToolTip7.Items.Add(ToolTipItem7)
        Me.TB_Step.SuperTip = SuperToolTip7
        Me.RepositoryItemZoomTrackBar3.Middle = 5
        Me.RepositoryItemZoomTrackBar3.Name = "RepositoryItemZoomTrackBar3"
        Me.RepositoryItemZoomTrackBar3.ScrollThumbStyle = CType(2, DevExpress.XtraEditors.Repository.ScrollThumbStyle)
        Me.TB_Speed.Caption = "Speed:"
        Me.TB_Speed.Edit = Me.RepositoryItemZoomTrackBar2
        Me.TB_Speed.EditValue = "10"
        Me.TB_Speed.EditWidth = 150
        Me.TB_Speed.Id = 13
        Me.TB_Speed.Name = "TB_Speed"
        Me.TB_Speed.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        ToolTipItem8.Text = "Animation Speed"
        SuperToolTip8.Items.Add(ToolTipItem8)
        Me.TB_Speed.SuperTip = SuperToolTip8
        Me.RepositoryItemZoomTrackBar2.AllowFocused = False
        Me.RepositoryItemZoomTrackBar2.AllowMouseWheel = False
        Me.RepositoryItemZoomTrackBar2.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar2.LargeChange = 2
        Me.RepositoryItemZoomTrackBar2.Maximum = 20
        Me.RepositoryItemZoomTrackBar2.Middle = 10
        Me.RepositoryItemZoomTrackBar2.Name = "RepositoryItemZoomTrackBar2"
        Me.RepositoryItemZoomTrackBar2.ScrollThumbStyle = CType(2, DevExpress.XtraEditors.Repository.ScrollThumbStyle)
        Me.SBR.BarName = "Custom 2"
        Me.SBR.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.SBR.DockCol = 0
        Me.SBR.DockRow = 0
        Me.SBR.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.SBR.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AftLabelPoweredBy1), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_AlertText), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ZoomFit, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Zoom100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ZoomGlobalTrack, True), New DevExpress.XtraBars.LinkPersistInfo(Me.SB_PipeInfo, True), New DevExpress.XtraBars.LinkPersistInfo(Me.SBR_Text), New DevExpress.XtraBars.LinkPersistInfo(Me.SB_JunctionInfo)})
        Me.SBR.OptionsBar.AllowQuickCustomization = False
        Me.SBR.OptionsBar.DrawDragBorder = False
        Me.SBR.OptionsBar.UseWholeRow = True
        Me.SBR.Text = "Custom 2"
        Me.SBR.Visible = False
        Me.AftLabelPoweredBy1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.AftLabelPoweredBy1.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        Me.AftLabelPoweredBy1.Caption = "Powered by <i><color=blue><u>" & vbCrLf & "<href=https://www.vendor.example/products/fathom>Fathom</href> " & vbCrLf & "</u><color=black>"
        Me.AftLabelPoweredBy1.Id = 5
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.BackColor = System.Drawing.Color.White
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.Options.UseBackColor = True
        Me.AftLabelPoweredBy1.Name = "AftLabelPoweredBy1"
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
        Me.BTN_AlertText.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tb_ZoomFit.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_ZoomFit.Caption = "Zoom To Fit"
        Me.tb_ZoomFit.Id = 15
        Me.tb_ZoomFit.ImageOptions.Image = My.Resources.aft16_View_Fit_To_Window
        Me.tb_ZoomFit.Name = "tb_ZoomFit"
        Me.tb_Zoom100.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_Zoom100.Caption = "100%"
        Me.tb_Zoom100.Id = 10
        Me.tb_Zoom100.ImageOptions.Image = My.Resources.aft16_Zoom
        Me.tb_Zoom100.Name = "tb_Zoom100"
        Me.tb_Zoom100.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem9.Text = "Zoom 100%"
        SuperToolTip9.Items.Add(ToolTipItem9)
        Me.tb_Zoom100.SuperTip = SuperToolTip9
        Me.tb_ZoomGlobalTrack.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_ZoomGlobalTrack.Caption = "Zoom"
        Me.tb_ZoomGlobalTrack.Edit = Me.RepositoryItemZoomTrackBar4
        Me.tb_ZoomGlobalTrack.EditValue = "100"
        Me.tb_ZoomGlobalTrack.Id = 1
        Me.tb_ZoomGlobalTrack.Name = "tb_ZoomGlobalTrack"
        Me.tb_ZoomGlobalTrack.Size = New System.Drawing.Size(200, 0)
        Me.RepositoryItemZoomTrackBar4.LargeChange = 20
        Me.RepositoryItemZoomTrackBar4.Maximum = 400
        Me.RepositoryItemZoomTrackBar4.Name = "RepositoryItemZoomTrackBar4"
        Me.RepositoryItemZoomTrackBar4.SmallChange = 10
        Me.SB_PipeInfo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SB_PipeInfo.Id = 7
        Me.SB_PipeInfo.ImageOptions.Image = My.Resources.Junction_32
        Me.SB_PipeInfo.Name = "SB_PipeInfo"
        Me.SB_PipeInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.SB_PipeInfo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.SBR_Text.AutoSize = DevExpress.XtraBars.BarStaticItemSize.Spring
        Me.SBR_Text.Caption = "Status"
        Me.SBR_Text.Id = 8
        Me.SBR_Text.ItemAppearance.Normal.Options.UseTextOptions = True
        Me.SBR_Text.ItemAppearance.Normal.TextOptions.Trimming = DevExpress.Utils.Trimming.EllipsisCharacter
        Me.SBR_Text.Name = "SBR_Text"
        Me.SB_JunctionInfo.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.SB_JunctionInfo.Id = 9
        Me.SB_JunctionInfo.ImageOptions.Image = My.Resources.pipe_vertical_B
        Me.SB_JunctionInfo.Name = "SB_JunctionInfo"
        Me.SB_JunctionInfo.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.SB_JunctionInfo.Size = New System.Drawing.Size(0, 16)
        Me.SB_JunctionInfo.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1082, 24)
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 24)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 461)
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1082, 24)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 461)
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 24)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(1082, 23)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        Me.ImageList1.Images.SetKeyName(0, "aft16_animationPlay.png")
        Me.ImageList1.Images.SetKeyName(1, "aft16_animationRecord.png")
        Me.ImageList1.Images.SetKeyName(2, "aft16_animationStop.png")
        Me.ImageList1.Images.SetKeyName(3, "aft16_animationPause.png")
        Me.BarEditItem1.Caption = "BarEditItem1"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit6
        Me.BarEditItem1.Id = 0
        Me.BarEditItem1.Name = "BarEditItem1"
        Me.RepositoryItemTextEdit6.AutoHeight = False
        Me.RepositoryItemTextEdit6.Name = "RepositoryItemTextEdit6"
        Me.BarSubItem1.Caption = "BarSubItem1"
        Me.BarSubItem1.Id = 2
        Me.BarSubItem1.Name = "BarSubItem1"
        Me.BarListItem1.Caption = "BarListItem1"
        Me.BarListItem1.Id = 3
        Me.BarListItem1.Name = "BarListItem1"
        Me.BarStaticItem5.Caption = "BarStaticItem5"
        Me.BarStaticItem5.Id = 11
        Me.BarStaticItem5.Name = "BarStaticItem5"
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Id = 13
        Me.BarButtonItem2.Name = "BarButtonItem2"
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.AllowMouseWheel = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Middle = 5
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = CType(2, DevExpress.XtraEditors.Repository.ScrollThumbStyle)
        Me.RepositoryItemMarqueeProgressBar1.EndColor = System.Drawing.Color.Empty
        Me.RepositoryItemMarqueeProgressBar1.Name = "RepositoryItemMarqueeProgressBar1"
        Me.RepositoryItemMarqueeProgressBar1.Paused = True
        Me.RepositoryItemMarqueeProgressBar1.StartColor = System.Drawing.Color.Empty
        Me.RepositoryItemColorPickEdit1.AutoHeight = False
        Me.RepositoryItemColorPickEdit1.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemColorPickEdit1.Name = "RepositoryItemColorPickEdit1"
        Me.RepositoryItemColorPickEdit2.AutoHeight = False
        Me.RepositoryItemColorPickEdit2.AutomaticColor = System.Drawing.Color.Black
        Me.RepositoryItemColorPickEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemColorPickEdit2.Name = "RepositoryItemColorPickEdit2"
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        Me.RepositoryItemComboBox1.AutoHeight = False
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        Me.RepositoryItemComboBox2.AutoHeight = False
        Me.RepositoryItemComboBox2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox2.Name = "RepositoryItemComboBox2"
        Me.RepositoryItemTextEdit4.AutoHeight = False
        Me.RepositoryItemTextEdit4.Name = "RepositoryItemTextEdit4"
        Me.RepositoryItemTrackBar1.LabelAppearance.Options.UseTextOptions = True
        Me.RepositoryItemTrackBar1.LabelAppearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.RepositoryItemTrackBar1.Name = "RepositoryItemTrackBar1"
        Me.PipeAnimationBackgroundWorker.WorkerReportsProgress = True
        Me.PipeAnimationBackgroundWorker.WorkerSupportsCancellation = True
        Me.RepositoryItemHyperLinkEdit1.AutoHeight = False
        Me.RepositoryItemHyperLinkEdit1.Name = "RepositoryItemHyperLinkEdit1"
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1082, 485)
        Me.Controls.Add(Me.AftPanel1)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.PIC_TimeStep)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(155, 147)
        Me.Name = "VisualReport_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Tag = "5"
        Me.Text = "Visual Report"
        Me.PIC_TimeStep.ResumeLayout(False)
        CType(Me.SLD_TimeStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.AftPanel1.ResumeLayout(False)
        Me.AftPanel1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemMarqueeProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorPickEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemComboBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region
End Class
