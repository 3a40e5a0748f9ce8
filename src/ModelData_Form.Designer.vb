<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ModelData_Form
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		HasFormBeenLoaded = True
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
	Public WithEvents LST_JctRawData As System.Windows.Forms.ListBox
	Public WithEvents LST_GeneralGSC As System.Windows.Forms.ListBox
	Public WithEvents LST_JunctionTransientInput As System.Windows.Forms.ListBox
	Public WithEvents GRD_PipeInput As RENVEVIAGrid
    Public WithEvents GRD_PipeLossInput As RENVEVIAGrid
    Public WithEvents LST_GeneralNotes As System.Windows.Forms.ListBox
	Public WithEvents LST_PipeDetail As System.Windows.Forms.ListBox
	Public WithEvents LST_GeneralInput As System.Windows.Forms.ListBox
	Public WithEvents GRD_PipeElevation As RENVEVIAGrid
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip2 As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        Dim ToolTipItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lbltop = New System.Windows.Forms.Label()
        Me.lblmid = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LST_BillOfMaterials = New System.Windows.Forms.ListBox()
        Me.GRD_ForcePairs = New CodeBase.RENVEVIAGrid()
        Me.LST_JctDesignAlerts = New System.Windows.Forms.ListBox()
        Me.LST_PipeDesignAlerts = New System.Windows.Forms.ListBox()
        Me.GRD_PipeElevation = New CodeBase.RENVEVIAGrid()
        Me.LST_JctRawData = New System.Windows.Forms.ListBox()
        Me.LST_JunctionTransientInput = New System.Windows.Forms.ListBox()
        Me.LST_PipeDetail = New System.Windows.Forms.ListBox()
        Me.GRD_PipeLossInput = New CodeBase.RENVEVIAGrid()
        Me.GRD_PipeInput = New CodeBase.RENVEVIAGrid()
        Me.LST_GeneralInput = New System.Windows.Forms.ListBox()
        Me.LST_GeneralNotes = New System.Windows.Forms.ListBox()
        Me.LST_GeneralGSC = New System.Windows.Forms.ListBox()
        Me.pnlTabs = New CodeBase.AFTPanel()
        Me.P3 = New CodeBase.AFTPanelXpand()
        Me.TAB_MDJunctions = New CodeBase.RENVEVIATab()
        Me.TAB_FirstTab = New CodeBase.RENVEVIATabPage()
        Me.TAB_SecondTab = New CodeBase.RENVEVIATabPage()
        Me.s2 = New System.Windows.Forms.Splitter()
        Me.P2 = New CodeBase.AFTPanelXpand()
        Me.TAB_MDPipes = New CodeBase.RENVEVIATab()
        Me.TAB_Pipes = New CodeBase.RENVEVIATabPage()
        Me.TAB_FittingsAndLosses = New CodeBase.RENVEVIATabPage()
        Me.TAB_PipeDetail = New CodeBase.RENVEVIATabPage()
        Me.s1 = New System.Windows.Forms.Splitter()
        Me.P1 = New CodeBase.AFTPanelXpand()
        Me.TAB_MDGeneral = New CodeBase.RENVEVIATab()
        Me.TAB_General = New CodeBase.RENVEVIATabPage()
        Me.TAB_Notes = New CodeBase.RENVEVIATabPage()
        Me.AftListCopy1 = New CodeBase.AFTListCopy()
        Me.mRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mFindObject = New System.Windows.Forms.ToolStripMenuItem()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.SBR = New DevExpress.XtraBars.Bar()
        Me.AftLabelPoweredBy1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BTN_AlertText = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_Zoom100 = New DevExpress.XtraBars.BarButtonItem()
        Me.tb_ZoomGlobalTrack = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.SBR_Text = New DevExpress.XtraBars.BarStaticItem()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.RepositoryItemHyperLinkEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.GRD_ForcePairs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_PipeElevation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_PipeLossInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_PipeInput, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTabs.SuspendLayout()
        Me.P3.SuspendLayout()
        CType(Me.TAB_MDJunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_MDJunctions.SuspendLayout()
        Me.P2.SuspendLayout()
        CType(Me.TAB_MDPipes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_MDPipes.SuspendLayout()
        Me.P1.SuspendLayout()
        CType(Me.TAB_MDGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_MDGeneral.SuspendLayout()
        Me.mRightClick.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbltop
        '
        Me.lbltop.BackColor = System.Drawing.SystemColors.Control
        Me.lbltop.Location = New System.Drawing.Point(177, 294)
        Me.lbltop.Name = "lbltop"
        Me.lbltop.Size = New System.Drawing.Size(100, 2)
        Me.lbltop.TabIndex = 0
        '
        'lblmid
        '
        Me.lblmid.BackColor = System.Drawing.SystemColors.Control
        Me.lblmid.Location = New System.Drawing.Point(177, 316)
        Me.lblmid.Name = "lblmid"
        Me.lblmid.Size = New System.Drawing.Size(100, 2)
        Me.lblmid.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LST_BillOfMaterials)
        Me.Panel1.Controls.Add(Me.GRD_ForcePairs)
        Me.Panel1.Controls.Add(Me.LST_JctDesignAlerts)
        Me.Panel1.Controls.Add(Me.LST_PipeDesignAlerts)
        Me.Panel1.Controls.Add(Me.GRD_PipeElevation)
        Me.Panel1.Controls.Add(Me.LST_JctRawData)
        Me.Panel1.Controls.Add(Me.LST_JunctionTransientInput)
        Me.Panel1.Controls.Add(Me.LST_PipeDetail)
        Me.Panel1.Controls.Add(Me.GRD_PipeLossInput)
        Me.Panel1.Controls.Add(Me.GRD_PipeInput)
        Me.Panel1.Controls.Add(Me.LST_GeneralInput)
        Me.Panel1.Controls.Add(Me.LST_GeneralNotes)
        Me.Panel1.Controls.Add(Me.LST_GeneralGSC)
        Me.Panel1.Location = New System.Drawing.Point(668, 120)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(593, 233)
        Me.Panel1.TabIndex = 2
        '
        'LST_BillOfMaterials
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_BillOfMaterials, True)
        Me.LST_BillOfMaterials.BackColor = System.Drawing.SystemColors.Window
        Me.LST_BillOfMaterials.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_BillOfMaterials.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_BillOfMaterials.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_BillOfMaterials.IntegralHeight = False
        Me.LST_BillOfMaterials.Location = New System.Drawing.Point(3, 3)
        Me.LST_BillOfMaterials.Name = "LST_BillOfMaterials"
        Me.LST_BillOfMaterials.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_BillOfMaterials.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_BillOfMaterials.Size = New System.Drawing.Size(112, 26)
        Me.LST_BillOfMaterials.TabIndex = 57
        Me.LST_BillOfMaterials.Tag = "102"
        Me.LST_BillOfMaterials.Visible = False
        '
        'GRD_ForcePairs
        '
        Me.GRD_ForcePairs.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_ForcePairs.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_ForcePairs.GridCollapsed = True
        Me.GRD_ForcePairs.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_ForcePairs.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_ForcePairs.Location = New System.Drawing.Point(21, 159)
        Me.GRD_ForcePairs.MouseDownCol = 0
        Me.GRD_ForcePairs.MouseDownRow = 0
        Me.GRD_ForcePairs.Name = "GRD_ForcePairs"
        Me.GRD_ForcePairs.NodeClosedPicture = Nothing
        Me.GRD_ForcePairs.NodeOpenPicture = Nothing
        Me.GRD_ForcePairs.OutlineCol = -1
        Me.GRD_ForcePairs.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Never
        Me.GRD_ForcePairs.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_ForcePairs.Size = New System.Drawing.Size(242, 56)
        Me.GRD_ForcePairs.TabIndex = 56
        Me.GRD_ForcePairs.TreeColor = System.Drawing.Color.DarkGray
        '
        'LST_JctDesignAlerts
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_JctDesignAlerts, True)
        Me.LST_JctDesignAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_JctDesignAlerts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_JctDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_JctDesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_JctDesignAlerts.IntegralHeight = False
        Me.LST_JctDesignAlerts.Location = New System.Drawing.Point(3, 70)
        Me.LST_JctDesignAlerts.Name = "LST_JctDesignAlerts"
        Me.LST_JctDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_JctDesignAlerts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_JctDesignAlerts.Size = New System.Drawing.Size(162, 65)
        Me.LST_JctDesignAlerts.TabIndex = 14
        Me.LST_JctDesignAlerts.Tag = "203"
        Me.LST_JctDesignAlerts.Visible = False
        '
        'LST_PipeDesignAlerts
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_PipeDesignAlerts, True)
        Me.LST_PipeDesignAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PipeDesignAlerts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_PipeDesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PipeDesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PipeDesignAlerts.IntegralHeight = False
        Me.LST_PipeDesignAlerts.Location = New System.Drawing.Point(21, 34)
        Me.LST_PipeDesignAlerts.Name = "LST_PipeDesignAlerts"
        Me.LST_PipeDesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PipeDesignAlerts.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_PipeDesignAlerts.Size = New System.Drawing.Size(162, 65)
        Me.LST_PipeDesignAlerts.TabIndex = 13
        Me.LST_PipeDesignAlerts.Tag = "203"
        Me.LST_PipeDesignAlerts.Visible = False
        '
        'GRD_PipeElevation
        '
        Me.GRD_PipeElevation.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.GRD_PipeElevation.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_PipeElevation.GridCollapsed = True
        Me.GRD_PipeElevation.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PipeElevation.Location = New System.Drawing.Point(654, 9)
        Me.GRD_PipeElevation.MouseDownCol = 0
        Me.GRD_PipeElevation.MouseDownRow = 0
        Me.GRD_PipeElevation.Name = "GRD_PipeElevation"
        Me.GRD_PipeElevation.NodeClosedPicture = Nothing
        Me.GRD_PipeElevation.NodeOpenPicture = Nothing
        Me.GRD_PipeElevation.OutlineCol = -1
        Me.GRD_PipeElevation.Size = New System.Drawing.Size(161, 75)
        Me.GRD_PipeElevation.TabIndex = 8
        Me.GRD_PipeElevation.TreeColor = System.Drawing.Color.DarkGray
        '
        'LST_JctRawData
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_JctRawData, True)
        Me.LST_JctRawData.BackColor = System.Drawing.SystemColors.Window
        Me.LST_JctRawData.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_JctRawData.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_JctRawData.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_JctRawData.IntegralHeight = False
        Me.LST_JctRawData.Location = New System.Drawing.Point(252, 150)
        Me.LST_JctRawData.Name = "LST_JctRawData"
        Me.LST_JctRawData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_JctRawData.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_JctRawData.Size = New System.Drawing.Size(162, 65)
        Me.LST_JctRawData.TabIndex = 12
        Me.LST_JctRawData.Tag = "203"
        Me.LST_JctRawData.Visible = False
        '
        'LST_JunctionTransientInput
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_JunctionTransientInput, True)
        Me.LST_JunctionTransientInput.BackColor = System.Drawing.SystemColors.Window
        Me.LST_JunctionTransientInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_JunctionTransientInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_JunctionTransientInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_JunctionTransientInput.IntegralHeight = False
        Me.LST_JunctionTransientInput.Location = New System.Drawing.Point(236, 42)
        Me.LST_JunctionTransientInput.Name = "LST_JunctionTransientInput"
        Me.LST_JunctionTransientInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_JunctionTransientInput.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_JunctionTransientInput.Size = New System.Drawing.Size(162, 65)
        Me.LST_JunctionTransientInput.TabIndex = 11
        Me.LST_JunctionTransientInput.Tag = "203"
        Me.LST_JunctionTransientInput.Visible = False
        '
        'LST_PipeDetail
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_PipeDetail, True)
        Me.LST_PipeDetail.BackColor = System.Drawing.SystemColors.Window
        Me.LST_PipeDetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_PipeDetail.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_PipeDetail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_PipeDetail.IntegralHeight = False
        Me.LST_PipeDetail.Location = New System.Drawing.Point(114, 25)
        Me.LST_PipeDetail.Name = "LST_PipeDetail"
        Me.LST_PipeDetail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_PipeDetail.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_PipeDetail.Size = New System.Drawing.Size(162, 65)
        Me.LST_PipeDetail.TabIndex = 7
        Me.LST_PipeDetail.Tag = "203"
        Me.LST_PipeDetail.Visible = False
        '
        'GRD_PipeLossInput
        '
        Me.GRD_PipeLossInput.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.GRD_PipeLossInput.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_PipeLossInput.GridCollapsed = True
        Me.GRD_PipeLossInput.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PipeLossInput.Location = New System.Drawing.Point(495, 9)
        Me.GRD_PipeLossInput.MouseDownCol = 0
        Me.GRD_PipeLossInput.MouseDownRow = 0
        Me.GRD_PipeLossInput.Name = "GRD_PipeLossInput"
        Me.GRD_PipeLossInput.NodeClosedPicture = Nothing
        Me.GRD_PipeLossInput.NodeOpenPicture = Nothing
        Me.GRD_PipeLossInput.OutlineCol = -1
        Me.GRD_PipeLossInput.Size = New System.Drawing.Size(142, 98)
        Me.GRD_PipeLossInput.TabIndex = 6
        Me.GRD_PipeLossInput.TreeColor = System.Drawing.Color.DarkGray
        '
        'GRD_PipeInput
        '
        Me.GRD_PipeInput.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Light3D
        Me.GRD_PipeInput.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.GRD_PipeInput.GridCollapsed = True
        Me.GRD_PipeInput.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_PipeInput.Location = New System.Drawing.Point(79, 78)
        Me.GRD_PipeInput.MouseDownCol = 0
        Me.GRD_PipeInput.MouseDownRow = 0
        Me.GRD_PipeInput.Name = "GRD_PipeInput"
        Me.GRD_PipeInput.NodeClosedPicture = Nothing
        Me.GRD_PipeInput.NodeOpenPicture = Nothing
        Me.GRD_PipeInput.OutlineCol = -1
        Me.GRD_PipeInput.Size = New System.Drawing.Size(392, 75)
        Me.GRD_PipeInput.TabIndex = 5
        Me.GRD_PipeInput.TreeColor = System.Drawing.Color.DarkGray
        '
        'LST_GeneralInput
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_GeneralInput, True)
        Me.LST_GeneralInput.BackColor = System.Drawing.SystemColors.Window
        Me.LST_GeneralInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_GeneralInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_GeneralInput.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_GeneralInput.IntegralHeight = False
        Me.LST_GeneralInput.Location = New System.Drawing.Point(294, 48)
        Me.LST_GeneralInput.Name = "LST_GeneralInput"
        Me.LST_GeneralInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_GeneralInput.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_GeneralInput.Size = New System.Drawing.Size(237, 26)
        Me.LST_GeneralInput.TabIndex = 1
        Me.LST_GeneralInput.Tag = "101"
        Me.LST_GeneralInput.Visible = False
        '
        'LST_GeneralNotes
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_GeneralNotes, True)
        Me.LST_GeneralNotes.BackColor = System.Drawing.SystemColors.Window
        Me.LST_GeneralNotes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_GeneralNotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_GeneralNotes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_GeneralNotes.IntegralHeight = False
        Me.LST_GeneralNotes.Location = New System.Drawing.Point(252, 89)
        Me.LST_GeneralNotes.Name = "LST_GeneralNotes"
        Me.LST_GeneralNotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_GeneralNotes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_GeneralNotes.Size = New System.Drawing.Size(237, 26)
        Me.LST_GeneralNotes.TabIndex = 2
        Me.LST_GeneralNotes.Tag = "102"
        Me.LST_GeneralNotes.Visible = False
        '
        'LST_GeneralGSC
        '
        Me.AftListCopy1.SetAFTListCopyEnabled(Me.LST_GeneralGSC, True)
        Me.LST_GeneralGSC.BackColor = System.Drawing.SystemColors.Window
        Me.LST_GeneralGSC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LST_GeneralGSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_GeneralGSC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_GeneralGSC.IntegralHeight = False
        Me.LST_GeneralGSC.Location = New System.Drawing.Point(177, 3)
        Me.LST_GeneralGSC.Name = "LST_GeneralGSC"
        Me.LST_GeneralGSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_GeneralGSC.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.LST_GeneralGSC.Size = New System.Drawing.Size(237, 26)
        Me.LST_GeneralGSC.TabIndex = 3
        Me.LST_GeneralGSC.Tag = "102"
        Me.LST_GeneralGSC.Visible = False
        '
        'pnlTabs
        '
        Me.pnlTabs.AutoScroll = True
        Me.pnlTabs.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlTabs.BorderColorDark = System.Drawing.Color.Empty
        Me.pnlTabs.BorderColorLight = System.Drawing.SystemColors.Window
        Me.pnlTabs.BorderColorShowDarkOnly = True
        Me.pnlTabs.BorderShowBottom = False
        Me.pnlTabs.BorderShowLeft = False
        Me.pnlTabs.BorderShowRight = False
        Me.pnlTabs.BorderShowTop = False
        Me.pnlTabs.Caption = ""
        Me.pnlTabs.Controls.Add(Me.P3)
        Me.pnlTabs.Controls.Add(Me.s2)
        Me.pnlTabs.Controls.Add(Me.P2)
        Me.pnlTabs.Controls.Add(Me.s1)
        Me.pnlTabs.Controls.Add(Me.P1)
        Me.pnlTabs.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.pnlTabs.GradientAngle = 90.0!
        Me.pnlTabs.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.pnlTabs.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.pnlTabs.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.pnlTabs.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.pnlTabs.Location = New System.Drawing.Point(31, 31)
        Me.pnlTabs.Name = "pnlTabs"
        Me.pnlTabs.Size = New System.Drawing.Size(621, 338)
        Me.pnlTabs.TabIndex = 51
        Me.pnlTabs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'P3
        '
        Me.P3.BorderBottom = True
        Me.P3.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.P3.BorderLeft = False
        Me.P3.BorderRight = False
        Me.P3.BorderTop = True
        Me.P3.BorderUnderHeader = False
        Me.P3.Caption = "Junctions"
        Me.P3.CollapsedImage = My.Resources.Resources.AFT16_ChevronDblDown
        Me.P3.Controls.Add(Me.TAB_MDJunctions)
        Me.P3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.P3.ExpandedHeight = 119
        Me.P3.ExpandedImage = My.Resources.Resources.AFT16_ChevronDblUp
        Me.P3.ExpandToFillContainer = False
        Me.P3.FillHeaderWithButton = False
        Me.P3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.P3.ForeColor = System.Drawing.Color.Black
        Me.P3.HasHeader = False
        Me.P3.HeaderHeight = 27
        Me.P3.HeightMax = 0
        Me.P3.HeightMin = 0
        Me.P3.IsExpanded = True
        Me.P3.Location = New System.Drawing.Point(0, 219)
        Me.P3.Name = "P3"
        Me.P3.Padding = New System.Windows.Forms.Padding(1, 6, 1, 1)
        Me.P3.Size = New System.Drawing.Size(621, 119)
        Me.P3.TabIndex = 0
        Me.P3.Text = "AFTPanelXPand"
        '
        'TAB_MDJunctions
        '
        Me.TAB_MDJunctions.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_MDJunctions.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TAB_MDJunctions.Appearance.Options.UseForeColor = True
        Me.TAB_MDJunctions.Controls.Add(Me.TAB_FirstTab)
        Me.TAB_MDJunctions.Controls.Add(Me.TAB_SecondTab)
        Me.TAB_MDJunctions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_MDJunctions.ImageList = Nothing
        Me.TAB_MDJunctions.Location = New System.Drawing.Point(1, 6)
        Me.TAB_MDJunctions.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.TAB_MDJunctions.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TAB_MDJunctions.Name = "TAB_MDJunctions"
        Me.TAB_MDJunctions.SelectedIndex = 0
        Me.TAB_MDJunctions.SelectedTab = Me.TAB_FirstTab
        Me.TAB_MDJunctions.SelectedTabPage = Me.TAB_FirstTab
        Me.TAB_MDJunctions.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_MDJunctions.ShowTabs = True
        Me.TAB_MDJunctions.Size = New System.Drawing.Size(619, 112)
        Me.TAB_MDJunctions.TabIndex = 0
        Me.TAB_MDJunctions.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_FirstTab, Me.TAB_SecondTab})
        Me.TAB_MDJunctions.TabsSpacing = 0
        '
        'TAB_FirstTab
        '
        Me.TAB_FirstTab.Name = "TAB_FirstTab"
        Me.TAB_FirstTab.Padding = New System.Windows.Forms.Padding(26, 7, 26, 7)
        Me.TAB_FirstTab.Size = New System.Drawing.Size(617, 89)
        Me.TAB_FirstTab.TabVisible = True
        Me.TAB_FirstTab.Text = "First Tab"
        '
        'TAB_SecondTab
        '
        Me.TAB_SecondTab.Name = "TAB_SecondTab"
        Me.TAB_SecondTab.Padding = New System.Windows.Forms.Padding(26, 7, 26, 7)
        Me.TAB_SecondTab.Size = New System.Drawing.Size(617, 89)
        Me.TAB_SecondTab.TabVisible = True
        Me.TAB_SecondTab.Text = "Second Tab"
        '
        's2
        '
        Me.s2.BackColor = System.Drawing.Color.White
        Me.s2.Dock = System.Windows.Forms.DockStyle.Top
        Me.s2.Location = New System.Drawing.Point(0, 216)
        Me.s2.Name = "s2"
        Me.s2.Size = New System.Drawing.Size(621, 3)
        Me.s2.TabIndex = 1
        Me.s2.TabStop = False
        '
        'P2
        '
        Me.P2.BorderBottom = True
        Me.P2.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.P2.BorderLeft = False
        Me.P2.BorderRight = False
        Me.P2.BorderTop = True
        Me.P2.BorderUnderHeader = False
        Me.P2.Caption = "Pipes"
        Me.P2.CollapsedImage = My.Resources.Resources.AFT16_ChevronDblDown
        Me.P2.Controls.Add(Me.TAB_MDPipes)
        Me.P2.Dock = System.Windows.Forms.DockStyle.Top
        Me.P2.ExpandedHeight = 128
        Me.P2.ExpandedImage = My.Resources.Resources.AFT16_ChevronDblUp
        Me.P2.ExpandToFillContainer = False
        Me.P2.FillHeaderWithButton = False
        Me.P2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.P2.ForeColor = System.Drawing.Color.Black
        Me.P2.HasHeader = False
        Me.P2.HeaderHeight = 27
        Me.P2.HeightMax = 0
        Me.P2.HeightMin = 0
        Me.P2.IsExpanded = True
        Me.P2.Location = New System.Drawing.Point(0, 88)
        Me.P2.Name = "P2"
        Me.P2.Padding = New System.Windows.Forms.Padding(1, 6, 1, 1)
        Me.P2.Size = New System.Drawing.Size(621, 128)
        Me.P2.TabIndex = 2
        Me.P2.Text = "AFTPanelXPand"
        '
        'TAB_MDPipes
        '
        Me.TAB_MDPipes.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_MDPipes.Controls.Add(Me.TAB_Pipes)
        Me.TAB_MDPipes.Controls.Add(Me.TAB_FittingsAndLosses)
        Me.TAB_MDPipes.Controls.Add(Me.TAB_PipeDetail)
        Me.TAB_MDPipes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_MDPipes.ImageList = Nothing
        Me.TAB_MDPipes.Location = New System.Drawing.Point(1, 6)
        Me.TAB_MDPipes.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.TAB_MDPipes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TAB_MDPipes.Name = "TAB_MDPipes"
        Me.TAB_MDPipes.SelectedIndex = 0
        Me.TAB_MDPipes.SelectedTab = Me.TAB_Pipes
        Me.TAB_MDPipes.SelectedTabPage = Me.TAB_Pipes
        Me.TAB_MDPipes.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_MDPipes.ShowTabs = True
        Me.TAB_MDPipes.Size = New System.Drawing.Size(619, 121)
        Me.TAB_MDPipes.TabIndex = 0
        Me.TAB_MDPipes.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Pipes, Me.TAB_FittingsAndLosses, Me.TAB_PipeDetail})
        Me.TAB_MDPipes.TabsSpacing = 0
        '
        'TAB_Pipes
        '
        Me.TAB_Pipes.Name = "TAB_Pipes"
        Me.TAB_Pipes.Padding = New System.Windows.Forms.Padding(26, 7, 26, 7)
        Me.TAB_Pipes.Size = New System.Drawing.Size(617, 98)
        Me.TAB_Pipes.TabVisible = True
        Me.TAB_Pipes.Text = "Pipes"
        '
        'TAB_FittingsAndLosses
        '
        Me.TAB_FittingsAndLosses.Name = "TAB_FittingsAndLosses"
        Me.TAB_FittingsAndLosses.Padding = New System.Windows.Forms.Padding(26, 7, 26, 7)
        Me.TAB_FittingsAndLosses.Size = New System.Drawing.Size(617, 98)
        Me.TAB_FittingsAndLosses.TabVisible = True
        Me.TAB_FittingsAndLosses.Text = "Pipe Fittings && Losses"
        '
        'TAB_PipeDetail
        '
        Me.TAB_PipeDetail.Name = "TAB_PipeDetail"
        Me.TAB_PipeDetail.Padding = New System.Windows.Forms.Padding(26, 7, 26, 7)
        Me.TAB_PipeDetail.Size = New System.Drawing.Size(617, 98)
        Me.TAB_PipeDetail.TabVisible = True
        Me.TAB_PipeDetail.Text = "Pipe Detail Summary"
        '
        's1
        '
        Me.s1.BackColor = System.Drawing.Color.White
        Me.s1.Dock = System.Windows.Forms.DockStyle.Top
        Me.s1.Location = New System.Drawing.Point(0, 85)
        Me.s1.Name = "s1"
        Me.s1.Size = New System.Drawing.Size(621, 3)
        Me.s1.TabIndex = 0
        Me.s1.TabStop = False
        '
        'P1
        '
        Me.P1.BorderBottom = True
        Me.P1.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.P1.BorderLeft = False
        Me.P1.BorderRight = False
        Me.P1.BorderTop = False
        Me.P1.BorderUnderHeader = False
        Me.P1.Caption = "General"
        Me.P1.CollapsedImage = My.Resources.Resources.AFT16_ChevronDblDown
        Me.P1.Controls.Add(Me.TAB_MDGeneral)
        Me.P1.Dock = System.Windows.Forms.DockStyle.Top
        Me.P1.ExpandedHeight = 85
        Me.P1.ExpandedImage = My.Resources.Resources.AFT16_ChevronDblUp
        Me.P1.ExpandToFillContainer = False
        Me.P1.FillHeaderWithButton = False
        Me.P1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.P1.ForeColor = System.Drawing.Color.Black
        Me.P1.HasHeader = False
        Me.P1.HeaderHeight = 27
        Me.P1.HeightMax = 0
        Me.P1.HeightMin = 0
        Me.P1.IsExpanded = True
        Me.P1.Location = New System.Drawing.Point(0, 0)
        Me.P1.Name = "P1"
        Me.P1.Padding = New System.Windows.Forms.Padding(1, 6, 1, 1)
        Me.P1.Size = New System.Drawing.Size(621, 85)
        Me.P1.TabIndex = 1
        Me.P1.Text = "AFTPanelXPand"
        '
        'TAB_MDGeneral
        '
        Me.TAB_MDGeneral.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_MDGeneral.Controls.Add(Me.TAB_General)
        Me.TAB_MDGeneral.Controls.Add(Me.TAB_Notes)
        Me.TAB_MDGeneral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_MDGeneral.ImageList = Nothing
        Me.TAB_MDGeneral.Location = New System.Drawing.Point(1, 6)
        Me.TAB_MDGeneral.LookAndFeel.SkinName = "Office 2019 Colorful"
        Me.TAB_MDGeneral.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TAB_MDGeneral.Name = "TAB_MDGeneral"
        Me.TAB_MDGeneral.SelectedIndex = 0
        Me.TAB_MDGeneral.SelectedTab = Me.TAB_General
        Me.TAB_MDGeneral.SelectedTabPage = Me.TAB_General
        Me.TAB_MDGeneral.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_MDGeneral.ShowTabs = True
        Me.TAB_MDGeneral.Size = New System.Drawing.Size(619, 78)
        Me.TAB_MDGeneral.TabIndex = 0
        Me.TAB_MDGeneral.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_General, Me.TAB_Notes})
        Me.TAB_MDGeneral.TabsSpacing = 0
        '
        'TAB_General
        '
        Me.TAB_General.Name = "TAB_General"
        Me.TAB_General.Size = New System.Drawing.Size(617, 55)
        Me.TAB_General.TabVisible = True
        Me.TAB_General.Text = "General"
        '
        'TAB_Notes
        '
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Size = New System.Drawing.Size(617, 55)
        Me.TAB_Notes.TabVisible = True
        Me.TAB_Notes.Text = "Notes"
        '
        'mRightClick
        '
        Me.mRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFindObject})
        Me.mRightClick.Name = "mRightClick"
        Me.mRightClick.Size = New System.Drawing.Size(185, 26)
        '
        'mFindObject
        '
        Me.mFindObject.Name = "mFindObject"
        Me.mFindObject.Size = New System.Drawing.Size(184, 22)
        Me.mFindObject.Text = "Find on Workspace..."
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(985, 23)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowItemAnimatedHighlighting = False
        Me.BarManager1.AllowMdiChildButtons = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.SBR})
        Me.BarManager1.CloseButtonAffectAllTabs = False
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tb_ZoomGlobalTrack, Me.AftLabelPoweredBy1, Me.SBR_Text, Me.tb_Zoom100, Me.BTN_AlertText})
        Me.BarManager1.MaxItemId = 18
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemZoomTrackBar1, Me.RepositoryItemHyperLinkEdit1})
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
        Me.SBR.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.AftLabelPoweredBy1), New DevExpress.XtraBars.LinkPersistInfo(Me.BTN_AlertText), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_Zoom100, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tb_ZoomGlobalTrack, True), New DevExpress.XtraBars.LinkPersistInfo(Me.SBR_Text)})
        Me.SBR.OptionsBar.AllowQuickCustomization = False
        Me.SBR.OptionsBar.DrawDragBorder = False
        Me.SBR.OptionsBar.UseWholeRow = True
        Me.SBR.Text = "Custom 2"
        '
        'AftLabelPoweredBy1
        '
        Me.AftLabelPoweredBy1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.AftLabelPoweredBy1.AllowHtmlText = DevExpress.Utils.DefaultBoolean.[True]
        Me.AftLabelPoweredBy1.Caption = "Powered by <i><color=blue><u>" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "<href=https://www.vendor.example/products/solver>Fathom</href> " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "</u><color=black>"
        Me.AftLabelPoweredBy1.Id = 5
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.BackColor = System.Drawing.Color.White
        Me.AftLabelPoweredBy1.ItemAppearance.Normal.Options.UseBackColor = True
        Me.AftLabelPoweredBy1.Name = "AftLabelPoweredBy1"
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
        'tb_Zoom100
        '
        Me.tb_Zoom100.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tb_Zoom100.Caption = "100%"
        Me.tb_Zoom100.Id = 10
        Me.tb_Zoom100.ImageOptions.Image = My.Resources.Resources.aft16_Zoom
        Me.tb_Zoom100.Name = "tb_Zoom100"
        Me.tb_Zoom100.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        ToolTipItem1.Text = "Zoom 100%"
        SuperToolTip2.Items.Add(ToolTipItem1)
        Me.tb_Zoom100.SuperTip = SuperToolTip2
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
        Me.RepositoryItemZoomTrackBar1.LargeChange = 20
        Me.RepositoryItemZoomTrackBar1.Maximum = 300
        Me.RepositoryItemZoomTrackBar1.Minimum = 70
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.SmallChange = 10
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
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(985, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 480)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(985, 26)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlRight.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 480)
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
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
        'ModelData_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(985, 506)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlTabs)
        Me.Controls.Add(Me.lblmid)
        Me.Controls.Add(Me.lbltop)
        Me.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(166, 148)
        Me.Name = "ModelData_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Tag = "2"
        Me.Text = "Model Data"
        Me.Panel1.ResumeLayout(False)
        CType(Me.GRD_ForcePairs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_PipeElevation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_PipeLossInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_PipeInput, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTabs.ResumeLayout(False)
        Me.P3.ResumeLayout(False)
        CType(Me.TAB_MDJunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_MDJunctions.ResumeLayout(False)
        Me.P2.ResumeLayout(False)
        CType(Me.TAB_MDPipes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_MDPipes.ResumeLayout(False)
        Me.P1.ResumeLayout(False)
        CType(Me.TAB_MDGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_MDGeneral.ResumeLayout(False)
        Me.mRightClick.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemHyperLinkEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
	Friend WithEvents TAB_MDGeneral As RENVEVIATab
	Friend WithEvents TAB_General As RENVEVIATabPage
	Friend WithEvents TAB_MDPipes As RENVEVIATab
	Friend WithEvents TAB_Pipes As RENVEVIATabPage
	Friend WithEvents TAB_FittingsAndLosses As RENVEVIATabPage
	Friend WithEvents TAB_MDJunctions As RENVEVIATab
	Friend WithEvents TAB_FirstTab As RENVEVIATabPage
	Friend WithEvents TAB_SecondTab As RENVEVIATabPage
	Friend WithEvents TAB_PipeDetail As RENVEVIATabPage
	Friend WithEvents lbltop As System.Windows.Forms.Label
	Friend WithEvents lblmid As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents pnlTabs As AFTPanel
	Friend WithEvents s2 As System.Windows.Forms.Splitter
	Friend WithEvents P2 As AFTPanelXpand
	Friend WithEvents P3 As AFTPanelXpand
	Friend WithEvents s1 As System.Windows.Forms.Splitter
	Friend WithEvents P1 As AFTPanelXpand
	Friend WithEvents AftListCopy1 As AFTListCopy
	Public WithEvents LST_JctDesignAlerts As System.Windows.Forms.ListBox
    Public WithEvents LST_PipeDesignAlerts As System.Windows.Forms.ListBox
    Public WithEvents GRD_ForcePairs As RENVEVIAGrid
	Friend WithEvents mRightClick As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents mFindObject As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LST_BillOfMaterials As System.Windows.Forms.ListBox
    Friend WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents SBR As DevExpress.XtraBars.Bar
    Friend WithEvents AftLabelPoweredBy1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents BTN_AlertText As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tb_Zoom100 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tb_ZoomGlobalTrack As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents SBR_Text As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents RepositoryItemHyperLinkEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemHyperLinkEdit
    Friend WithEvents TAB_Notes As RENVEVIATabPage
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
#End Region
End Class
