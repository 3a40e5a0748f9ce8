<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScenarioMgr_UC
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
	Public WithEvents TXT_Notes As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.IML_ScenarioNodes = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.AftPanel1 = New CodeBase.AFTPanel()
        Me.TVW_Scenarios = New System.Windows.Forms.TreeView()
        Me.AftPanel2 = New CodeBase.AFTPanel()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.ToolBar1 = New DevExpress.XtraBars.Bar()
        Me.tsLoad = New CodeBase.AFTBarButtonItem()
        Me.tsb_CreateChild = New CodeBase.AFTBarButtonItem()
        Me.tsbExpand = New CodeBase.AFTBarButtonItem()
        Me.tsbCollapse = New CodeBase.AFTBarButtonItem()
        Me.TSB_MoveScenario_Up = New CodeBase.AFTBarButtonItem()
        Me.TSB_MoveScenario_Down = New CodeBase.AFTBarButtonItem()
        Me.ContextMenuStrip1 = New CodeBase.AFTBarSubItem()
        Me.tsb_CreateChildNoOutput = New CodeBase.AFTBarButtonItem()
        Me.mRename = New CodeBase.AFTBarButtonItem()
        Me.mDelete = New CodeBase.AFTBarButtonItem()
        Me.mDeleteAllChildren = New CodeBase.AFTBarButtonItem()
        Me.mCloneWithoutChildren = New CodeBase.AFTBarButtonItem()
        Me.mCloneWithChildren = New CodeBase.AFTBarButtonItem()
        Me.mInsertScenarioAboveSelected = New CodeBase.AFTBarButtonItem()
        Me.mPromote = New CodeBase.AFTBarButtonItem()
        Me.mScenarioName = New CodeBase.AFTBarSubItem()
        Me.mCopy = New CodeBase.AFTBarButtonItem()
        Me.mCopyFile = New CodeBase.AFTBarButtonItem()
        Me.mSaveTreeNameToFile = New CodeBase.AFTBarButtonItem()
        Me.mSaveTreeFullPathToFile = New CodeBase.AFTBarButtonItem()
        Me.mSaveScenarioToFileWithChildren = New CodeBase.AFTBarButtonItem()
        Me.mSaveScenarioToFileWithoutChildren = New CodeBase.AFTBarButtonItem()
        Me.mCompareScenarios = New CodeBase.AFTBarButtonItem()
        Me.mOpenCompareScenarioTool = New CodeBase.AFTBarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.mSaveTreeToFile = New CodeBase.AFTBarSubItem()
        Me.mCreateChild = New CodeBase.AFTBarButtonItem()
        Me.tsMore = New CodeBase.AFTBarButtonItem()
        Me.BTN_ClearNotes = New CodeBase.AFTBarButtonItem()
        Me.cmAutoLoad = New CodeBase.AFTBarButtonItem()
        Me.cmLoadScenario = New CodeBase.AFTBarButtonItem()
        Me.tsbCollapseAll = New CodeBase.AFTBarButtonItem()
        Me.tsbExpandAll = New CodeBase.AFTBarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarEditItem1 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem2 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarEditItem3 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemPopupContainerEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit()
        Me.mPassword = New DevExpress.XtraBars.BarButtonItem()
        Me.BarEditItem4 = New DevExpress.XtraBars.BarEditItem()
        Me.RepositoryItemTextEdit3 = New DevExpress.XtraEditors.Repository.RepositoryItemTextEdit()
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem()
        Me.mChangePassword = New DevExpress.XtraBars.BarButtonItem()
        Me.mRemovePassword = New DevExpress.XtraBars.BarButtonItem()
        Me.mReadOnly = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ContextMenuStrip1si = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.AftPanel1.SuspendLayout()
        Me.AftPanel2.SuspendLayout()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuStrip1si, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 241)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(300, 6)
        Me.Splitter1.TabIndex = 23
        Me.Splitter1.TabStop = False
        '
        'IML_ScenarioNodes
        '
        Me.IML_ScenarioNodes.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.IML_ScenarioNodes.ImageSize = New System.Drawing.Size(16, 16)
        Me.IML_ScenarioNodes.TransparentColor = System.Drawing.Color.Transparent
        '
        'AftPanel1
        '
        Me.AftPanel1.BorderColorDark = System.Drawing.Color.DarkGray
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel1.BorderColorShowDarkOnly = True
        Me.AftPanel1.BorderShowLeft = False
        Me.AftPanel1.BorderShowRight = False
        Me.AftPanel1.BorderShowTop = False
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.TVW_Scenarios)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AftPanel1.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(0, 24)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.AftPanel1.Size = New System.Drawing.Size(300, 217)
        Me.AftPanel1.TabIndex = 26
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TVW_Scenarios
        '
        Me.TVW_Scenarios.BackColor = System.Drawing.SystemColors.Control
        Me.TVW_Scenarios.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TVW_Scenarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TVW_Scenarios.DrawMode = System.Windows.Forms.TreeViewDrawMode.OwnerDrawAll
        Me.TVW_Scenarios.HideSelection = False
        Me.TVW_Scenarios.ImageIndex = 0
        Me.TVW_Scenarios.ImageList = Me.IML_ScenarioNodes
        Me.TVW_Scenarios.Location = New System.Drawing.Point(0, 4)
        Me.TVW_Scenarios.Margin = New System.Windows.Forms.Padding(20, 19, 20, 19)
        Me.TVW_Scenarios.Name = "TVW_Scenarios"
        Me.TVW_Scenarios.PathSeparator = "/"
        Me.TVW_Scenarios.SelectedImageIndex = 0
        Me.TVW_Scenarios.Size = New System.Drawing.Size(300, 213)
        Me.TVW_Scenarios.TabIndex = 0
        '
        'AftPanel2
        '
        Me.AftPanel2.BackColor = System.Drawing.SystemColors.Control
        Me.AftPanel2.BorderColorDark = System.Drawing.Color.DarkGray
        Me.AftPanel2.BorderColorLight = System.Drawing.SystemColors.Window
        Me.AftPanel2.BorderColorShowDarkOnly = True
        Me.AftPanel2.BorderShowBottom = False
        Me.AftPanel2.BorderShowLeft = False
        Me.AftPanel2.BorderShowRight = False
        Me.AftPanel2.Caption = ""
        Me.AftPanel2.Controls.Add(Me.GroupControl1)
        Me.AftPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.AftPanel2.FrameStyle = CodeBase.AFTPanel.FrameStyleEnum.PictureFrame
        Me.AftPanel2.GradientAngle = 90.0!
        Me.AftPanel2.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel2.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel2.Location = New System.Drawing.Point(0, 247)
        Me.AftPanel2.Name = "AftPanel2"
        Me.AftPanel2.Padding = New System.Windows.Forms.Padding(0, 1, 2, 0)
        Me.AftPanel2.Size = New System.Drawing.Size(300, 136)
        Me.AftPanel2.TabIndex = 27
        Me.AftPanel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupControl1
        '
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.GroupControl1.AppearanceCaption.ForeColor = System.Drawing.Color.DimGray
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Options.UseForeColor = True
        Me.GroupControl1.Controls.Add(Me.TXT_Notes)
        Me.GroupControl1.Location = New System.Drawing.Point(0, 16)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(270, 120)
        Me.GroupControl1.TabIndex = 17
        Me.GroupControl1.Text = "Notes"
        '
        'TXT_Notes
        '
        Me.TXT_Notes.AcceptsReturn = True
        Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Control
        Me.TXT_Notes.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Notes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Notes.Location = New System.Drawing.Point(2, 23)
        Me.TXT_Notes.MaxLength = 0
        Me.TXT_Notes.Multiline = True
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_Notes.Size = New System.Drawing.Size(266, 95)
        Me.TXT_Notes.TabIndex = 16
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.AllowMoveBarOnToolbar = False
        Me.BarManager1.AllowQuickCustomization = False
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.ToolBar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.ContextMenuStrip1, Me.mSaveTreeToFile, Me.mCreateChild, Me.mRename, Me.mDelete, Me.mCloneWithoutChildren, Me.mCloneWithChildren, Me.mPromote, Me.mSaveScenarioToFileWithChildren, Me.mSaveScenarioToFileWithoutChildren, Me.tsMore, Me.tsLoad, Me.tsb_CreateChild, Me.TSB_MoveScenario_Down, Me.TSB_MoveScenario_Up, Me.BTN_ClearNotes, Me.cmAutoLoad, Me.cmLoadScenario, Me.tsbCollapseAll, Me.tsbExpandAll, Me.tsbCollapse, Me.tsbExpand, Me.mInsertScenarioAboveSelected, Me.mDeleteAllChildren, Me.tsb_CreateChildNoOutput, Me.mCopy, Me.mCopyFile, Me.mSaveTreeFullPathToFile, Me.mSaveTreeNameToFile, Me.mCompareScenarios, Me.mOpenCompareScenarioTool, Me.mScenarioName, Me.BarSubItem1, Me.BarEditItem1, Me.BarEditItem2, Me.BarEditItem3, Me.mPassword, Me.BarEditItem4, Me.BarSubItem2, Me.mRemovePassword, Me.mChangePassword, Me.BarButtonItem1, Me.mReadOnly})
        Me.BarManager1.MaxItemId = 37
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTextEdit1, Me.RepositoryItemTextEdit2, Me.RepositoryItemPopupContainerEdit1, Me.RepositoryItemTextEdit3})
        Me.BarManager1.ToolTipController = Me.ToolTipController1
        '
        'ToolBar1
        '
        Me.ToolBar1.BarName = "ToolBar1"
        Me.ToolBar1.DockCol = 0
        Me.ToolBar1.DockRow = 0
        Me.ToolBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.ToolBar1.FloatLocation = New System.Drawing.Point(334, 174)
        Me.ToolBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsLoad), New DevExpress.XtraBars.LinkPersistInfo(Me.tsb_CreateChild, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbExpand, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbCollapse), New DevExpress.XtraBars.LinkPersistInfo(Me.TSB_MoveScenario_Up, True), New DevExpress.XtraBars.LinkPersistInfo(Me.TSB_MoveScenario_Down), New DevExpress.XtraBars.LinkPersistInfo(Me.ContextMenuStrip1, True)})
        Me.ToolBar1.OptionsBar.AllowQuickCustomization = False
        Me.ToolBar1.OptionsBar.DisableClose = True
        Me.ToolBar1.OptionsBar.DisableCustomization = True
        Me.ToolBar1.OptionsBar.DrawDragBorder = False
        Me.ToolBar1.OptionsBar.MultiLine = True
        Me.ToolBar1.OptionsBar.UseWholeRow = True
        Me.ToolBar1.Text = "C1ToolBar1"
        '
        'tsLoad
        '
        Me.tsLoad.Caption = "Load Scenario"
        Me.tsLoad.Delimiter = False
        Me.tsLoad.Id = 12
        Me.tsLoad.Image = My.Resources.Resources.aft16_LoadScenario
        Me.tsLoad.ImageOptions.Image = My.Resources.Resources.aft16_LoadScenario
        Me.tsLoad.Name = "tsLoad"
        Me.tsLoad.Text = "Load Scenario"
        Me.tsLoad.UserData = Nothing
        '
        'tsb_CreateChild
        '
        Me.tsb_CreateChild.Caption = "Create Child..."
        Me.tsb_CreateChild.Delimiter = False
        Me.tsb_CreateChild.Id = 13
        Me.tsb_CreateChild.Image = My.Resources.Resources.aft16_chart_organisation_add3
        Me.tsb_CreateChild.ImageOptions.Image = My.Resources.Resources.aft16_chart_organisation_add3
        Me.tsb_CreateChild.Name = "tsb_CreateChild"
        Me.tsb_CreateChild.Text = "Create Child..."
        Me.tsb_CreateChild.UserData = Nothing
        '
        'tsbExpand
        '
        Me.tsbExpand.Caption = "Expand Nodes"
        Me.tsbExpand.Delimiter = False
        Me.tsbExpand.Id = 22
        Me.tsbExpand.Image = My.Resources.Resources.tb_ExpandTree
        Me.tsbExpand.ImageOptions.Image = My.Resources.Resources.tb_ExpandTree
        Me.tsbExpand.Name = "tsbExpand"
        Me.tsbExpand.Text = "Expand Nodes"
        Me.tsbExpand.UserData = Nothing
        '
        'tsbCollapse
        '
        Me.tsbCollapse.Caption = "Collapse Nodes"
        Me.tsbCollapse.Delimiter = False
        Me.tsbCollapse.Id = 21
        Me.tsbCollapse.Image = My.Resources.Resources.tb_CollapseTree
        Me.tsbCollapse.ImageOptions.Image = My.Resources.Resources.tb_CollapseTree
        Me.tsbCollapse.Name = "tsbCollapse"
        Me.tsbCollapse.Text = "Collapse Nodes"
        Me.tsbCollapse.UserData = Nothing
        '
        'TSB_MoveScenario_Up
        '
        Me.TSB_MoveScenario_Up.Caption = "Move Up"
        Me.TSB_MoveScenario_Up.Delimiter = False
        Me.TSB_MoveScenario_Up.Id = 15
        Me.TSB_MoveScenario_Up.Image = My.Resources.Resources.aft16_Arrowblueup
        Me.TSB_MoveScenario_Up.ImageOptions.Image = My.Resources.Resources.aft16_Arrowblueup
        Me.TSB_MoveScenario_Up.Name = "TSB_MoveScenario_Up"
        Me.TSB_MoveScenario_Up.Text = "Move Up"
        Me.TSB_MoveScenario_Up.UserData = Nothing
        '
        'TSB_MoveScenario_Down
        '
        Me.TSB_MoveScenario_Down.Caption = "Move Down"
        Me.TSB_MoveScenario_Down.Delimiter = False
        Me.TSB_MoveScenario_Down.Id = 14
        Me.TSB_MoveScenario_Down.Image = My.Resources.Resources.aft16_Arrowbluedown
        Me.TSB_MoveScenario_Down.ImageOptions.Image = My.Resources.Resources.aft16_Arrowbluedown
        Me.TSB_MoveScenario_Down.Name = "TSB_MoveScenario_Down"
        Me.TSB_MoveScenario_Down.Text = "Move Down"
        Me.TSB_MoveScenario_Down.UserData = Nothing
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Caption = "More Options"
        Me.ContextMenuStrip1.Delimiter = False
        Me.ContextMenuStrip1.Id = 20
        Me.ContextMenuStrip1.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.ContextMenuStrip1.ImageOptions.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.ContextMenuStrip1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsLoad), New DevExpress.XtraBars.LinkPersistInfo(Me.tsb_CreateChild, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsb_CreateChildNoOutput), New DevExpress.XtraBars.LinkPersistInfo(Me.mRename), New DevExpress.XtraBars.LinkPersistInfo(Me.mDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mDeleteAllChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mCloneWithoutChildren, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mCloneWithChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mInsertScenarioAboveSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.mPromote), New DevExpress.XtraBars.LinkPersistInfo(Me.mScenarioName, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveScenarioToFileWithChildren, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveScenarioToFileWithoutChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mCompareScenarios, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mOpenCompareScenarioTool)})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.ContextMenuStrip1.Text = "More Options"
        Me.ContextMenuStrip1.UserData = Nothing
        '
        'tsb_CreateChildNoOutput
        '
        Me.tsb_CreateChildNoOutput.Caption = "Create Child with No Output..."
        Me.tsb_CreateChildNoOutput.Delimiter = False
        Me.tsb_CreateChildNoOutput.Id = 25
        Me.tsb_CreateChildNoOutput.Image = Nothing
        Me.tsb_CreateChildNoOutput.Name = "tsb_CreateChildNoOutput"
        Me.tsb_CreateChildNoOutput.Text = "Create Child with No Output..."
        Me.tsb_CreateChildNoOutput.UserData = Nothing
        '
        'mRename
        '
        Me.mRename.Caption = "Rename..."
        Me.mRename.Delimiter = False
        Me.mRename.Id = 3
        Me.mRename.Image = My.Resources.Resources.Replace
        Me.mRename.ImageOptions.Image = My.Resources.Resources.Replace
        Me.mRename.Name = "mRename"
        Me.mRename.Text = "Rename..."
        Me.mRename.UserData = Nothing
        '
        'mDelete
        '
        Me.mDelete.Caption = "Delete Scenario"
        Me.mDelete.Delimiter = False
        Me.mDelete.Id = 4
        Me.mDelete.Image = My.Resources.Resources.tl_PopupBand_1105_Delete
        Me.mDelete.ImageOptions.Image = My.Resources.Resources.tl_PopupBand_1105_Delete
        Me.mDelete.Name = "mDelete"
        Me.mDelete.Text = "Delete Scenario"
        Me.mDelete.UserData = Nothing
        '
        'mDeleteAllChildren
        '
        Me.mDeleteAllChildren.Caption = "Delete All Children"
        Me.mDeleteAllChildren.Delimiter = False
        Me.mDeleteAllChildren.Id = 24
        Me.mDeleteAllChildren.Image = Nothing
        Me.mDeleteAllChildren.Name = "mDeleteAllChildren"
        Me.mDeleteAllChildren.Text = "Delete All Children"
        Me.mDeleteAllChildren.UserData = Nothing
        '
        'mCloneWithoutChildren
        '
        Me.mCloneWithoutChildren.Caption = "Clone Without Children..."
        Me.mCloneWithoutChildren.Delimiter = False
        Me.mCloneWithoutChildren.Id = 5
        Me.mCloneWithoutChildren.Image = My.Resources.Resources.Clone_Without_Children
        Me.mCloneWithoutChildren.ImageOptions.Image = My.Resources.Resources.Clone_Without_Children
        Me.mCloneWithoutChildren.Name = "mCloneWithoutChildren"
        Me.mCloneWithoutChildren.Text = "Clone Without Children..."
        Me.mCloneWithoutChildren.UserData = Nothing
        '
        'mCloneWithChildren
        '
        Me.mCloneWithChildren.Caption = "Clone With Children..."
        Me.mCloneWithChildren.Delimiter = False
        Me.mCloneWithChildren.Id = 6
        Me.mCloneWithChildren.Image = My.Resources.Resources.Clone_with_Children
        Me.mCloneWithChildren.ImageOptions.Image = My.Resources.Resources.Clone_with_Children
        Me.mCloneWithChildren.Name = "mCloneWithChildren"
        Me.mCloneWithChildren.Text = "Clone With Children..."
        Me.mCloneWithChildren.UserData = Nothing
        '
        'mInsertScenarioAboveSelected
        '
        Me.mInsertScenarioAboveSelected.Caption = "Insert Scenario Above Selected..."
        Me.mInsertScenarioAboveSelected.Delimiter = False
        Me.mInsertScenarioAboveSelected.Id = 23
        Me.mInsertScenarioAboveSelected.Image = Nothing
        Me.mInsertScenarioAboveSelected.Name = "mInsertScenarioAboveSelected"
        Me.mInsertScenarioAboveSelected.Text = "Insert Scenario Above Selected..."
        Me.mInsertScenarioAboveSelected.UserData = Nothing
        '
        'mPromote
        '
        Me.mPromote.Caption = "Promote"
        Me.mPromote.Delimiter = False
        Me.mPromote.Id = 7
        Me.mPromote.Image = My.Resources.Resources.Promote
        Me.mPromote.ImageOptions.Image = My.Resources.Resources.Promote
        Me.mPromote.Name = "mPromote"
        Me.mPromote.Text = "Promote"
        Me.mPromote.UserData = Nothing
        '
        'mScenarioName
        '
        Me.mScenarioName.Caption = "Copy/Save Scenario Name(s)"
        Me.mScenarioName.Delimiter = False
        Me.mScenarioName.Id = 25
        Me.mScenarioName.Image = Nothing
        Me.mScenarioName.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.mCopyFile), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveTreeNameToFile, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveTreeFullPathToFile)})
        Me.mScenarioName.Name = "mScenarioName"
        Me.mScenarioName.Text = "Copy/Save Scenario Name(s)"
        Me.mScenarioName.UserData = Nothing
        '
        'mCopy
        '
        Me.mCopy.Caption = "Copy This Scenario Path Name"
        Me.mCopy.Delimiter = False
        Me.mCopy.Id = 26
        Me.mCopy.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.ImageOptions.Image = My.Resources.Resources.aft16_Copy
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Text = "Copy This Scenario Path Name"
        Me.mCopy.UserData = Nothing
        '
        'mCopyFile
        '
        Me.mCopyFile.Caption = "Copy This Scenario Path Name With File Name"
        Me.mCopyFile.Delimiter = False
        Me.mCopyFile.Id = 27
        Me.mCopyFile.Image = Nothing
        Me.mCopyFile.Name = "mCopyFile"
        Me.mCopyFile.Text = "Copy This Scenario Path Name With File Name"
        Me.mCopyFile.UserData = Nothing
        '
        'mSaveTreeNameToFile
        '
        Me.mSaveTreeNameToFile.Caption = "Save Scenario Names Only to File..."
        Me.mSaveTreeNameToFile.Delimiter = False
        Me.mSaveTreeNameToFile.Id = 29
        Me.mSaveTreeNameToFile.Image = Nothing
        Me.mSaveTreeNameToFile.Name = "mSaveTreeNameToFile"
        Me.mSaveTreeNameToFile.Text = "Save Scenario Names Only to File..."
        Me.mSaveTreeNameToFile.UserData = Nothing
        '
        'mSaveTreeFullPathToFile
        '
        Me.mSaveTreeFullPathToFile.Caption = "Save Full Scenario Paths to File..."
        Me.mSaveTreeFullPathToFile.Delimiter = False
        Me.mSaveTreeFullPathToFile.Id = 28
        Me.mSaveTreeFullPathToFile.Image = Nothing
        Me.mSaveTreeFullPathToFile.Name = "mSaveTreeFullPathToFile"
        Me.mSaveTreeFullPathToFile.Text = "Save Full Scenario Paths to File..."
        Me.mSaveTreeFullPathToFile.UserData = Nothing
        '
        'mSaveScenarioToFileWithChildren
        '
        Me.mSaveScenarioToFileWithChildren.Caption = "Save Scenario to File With Children..."
        Me.mSaveScenarioToFileWithChildren.Delimiter = False
        Me.mSaveScenarioToFileWithChildren.Id = 8
        Me.mSaveScenarioToFileWithChildren.Image = My.Resources.Resources.SaveAs
        Me.mSaveScenarioToFileWithChildren.ImageOptions.Image = My.Resources.Resources.SaveAs
        Me.mSaveScenarioToFileWithChildren.Name = "mSaveScenarioToFileWithChildren"
        Me.mSaveScenarioToFileWithChildren.Text = "Save Scenario to File With Children..."
        Me.mSaveScenarioToFileWithChildren.UserData = Nothing
        '
        'mSaveScenarioToFileWithoutChildren
        '
        Me.mSaveScenarioToFileWithoutChildren.Caption = "Save Scenario to File Without Children..."
        Me.mSaveScenarioToFileWithoutChildren.Delimiter = False
        Me.mSaveScenarioToFileWithoutChildren.Id = 9
        Me.mSaveScenarioToFileWithoutChildren.Image = My.Resources.Resources.tl_Common_1004_save
        Me.mSaveScenarioToFileWithoutChildren.ImageOptions.Image = My.Resources.Resources.tl_Common_1004_save
        Me.mSaveScenarioToFileWithoutChildren.Name = "mSaveScenarioToFileWithoutChildren"
        Me.mSaveScenarioToFileWithoutChildren.Text = "Save Scenario to File Without Children..."
        Me.mSaveScenarioToFileWithoutChildren.UserData = Nothing
        '
        'mCompareScenarios
        '
        Me.mCompareScenarios.Caption = "Compare to Current Scenario..."
        Me.mCompareScenarios.Delimiter = False
        Me.mCompareScenarios.Id = 22
        Me.mCompareScenarios.Image = Nothing
        Me.mCompareScenarios.Name = "mCompareScenarios"
        Me.mCompareScenarios.Text = "Compare to Current Scenario..."
        Me.mCompareScenarios.UserData = Nothing
        '
        'mOpenCompareScenarioTool
        '
        Me.mOpenCompareScenarioTool.Caption = "Scenario Comparison Tool..."
        Me.mOpenCompareScenarioTool.Delimiter = False
        Me.mOpenCompareScenarioTool.Id = 23
        Me.mOpenCompareScenarioTool.Image = Nothing
        Me.mOpenCompareScenarioTool.Name = "mOpenCompareScenarioTool"
        Me.mOpenCompareScenarioTool.Text = "Scenario Comparison Tool..."
        Me.mOpenCompareScenarioTool.UserData = Nothing
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(300, 24)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 383)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(300, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 24)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 359)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(300, 24)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 359)
        '
        'mSaveTreeToFile
        '
        Me.mSaveTreeToFile.Caption = "Save Scenario Names To File"
        Me.mSaveTreeToFile.Delimiter = False
        Me.mSaveTreeToFile.Id = 1
        Me.mSaveTreeToFile.Image = Nothing
        Me.mSaveTreeToFile.Name = "mSaveTreeToFile"
        Me.mSaveTreeToFile.Text = "Save Scenario Names To File"
        Me.mSaveTreeToFile.UserData = Nothing
        '
        'mCreateChild
        '
        Me.mCreateChild.Caption = "New Child..."
        Me.mCreateChild.Delimiter = False
        Me.mCreateChild.Id = 2
        Me.mCreateChild.Image = My.Resources.Resources.aft16_Tree_View_New
        Me.mCreateChild.ImageOptions.Image = My.Resources.Resources.aft16_Tree_View_New
        Me.mCreateChild.Name = "mCreateChild"
        Me.mCreateChild.Text = "New Child..."
        Me.mCreateChild.UserData = Nothing
        '
        'tsMore
        '
        Me.tsMore.Caption = "More..."
        Me.tsMore.Delimiter = False
        Me.tsMore.Id = 10
        Me.tsMore.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tsMore.ImageOptions.Image = My.Resources.Resources.aft16_Control_List_Box
        Me.tsMore.Name = "tsMore"
        Me.tsMore.Text = "More..."
        Me.tsMore.UserData = Nothing
        '
        'BTN_ClearNotes
        '
        Me.BTN_ClearNotes.Caption = "ToolStripButton1"
        Me.BTN_ClearNotes.Delimiter = False
        Me.BTN_ClearNotes.Id = 16
        Me.BTN_ClearNotes.Image = My.Resources.Resources.tl_MenuEdit_1105_Delete
        Me.BTN_ClearNotes.ImageOptions.Image = My.Resources.Resources.tl_MenuEdit_1105_Delete
        Me.BTN_ClearNotes.Name = "BTN_ClearNotes"
        Me.BTN_ClearNotes.Text = "ToolStripButton1"
        Me.BTN_ClearNotes.UserData = Nothing
        '
        'cmAutoLoad
        '
        Me.cmAutoLoad.Caption = "Auto Load"
        Me.cmAutoLoad.Delimiter = False
        Me.cmAutoLoad.Id = 17
        Me.cmAutoLoad.Image = Nothing
        Me.cmAutoLoad.Name = "cmAutoLoad"
        Me.cmAutoLoad.Text = "Auto Load"
        Me.cmAutoLoad.UserData = Nothing
        '
        'cmLoadScenario
        '
        Me.cmLoadScenario.Caption = "Load Scenario"
        Me.cmLoadScenario.Delimiter = False
        Me.cmLoadScenario.Id = 18
        Me.cmLoadScenario.Image = Nothing
        Me.cmLoadScenario.Name = "cmLoadScenario"
        Me.cmLoadScenario.Text = "Load Scenario"
        Me.cmLoadScenario.UserData = Nothing
        '
        'tsbCollapseAll
        '
        Me.tsbCollapseAll.Caption = "Collapse All"
        Me.tsbCollapseAll.Delimiter = False
        Me.tsbCollapseAll.Id = 19
        Me.tsbCollapseAll.Image = Nothing
        Me.tsbCollapseAll.Name = "tsbCollapseAll"
        Me.tsbCollapseAll.Text = "Collapse All"
        Me.tsbCollapseAll.UserData = Nothing
        '
        'tsbExpandAll
        '
        Me.tsbExpandAll.Caption = "Expand All Below"
        Me.tsbExpandAll.Delimiter = False
        Me.tsbExpandAll.Id = 20
        Me.tsbExpandAll.Image = Nothing
        Me.tsbExpandAll.Name = "tsbExpandAll"
        Me.tsbExpandAll.Text = "Expand All Below"
        Me.tsbExpandAll.UserData = Nothing
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Password"
        Me.BarSubItem1.Id = 26
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarEditItem1
        '
        Me.BarEditItem1.Caption = "Password"
        Me.BarEditItem1.Edit = Me.RepositoryItemTextEdit1
        Me.BarEditItem1.Id = 27
        Me.BarEditItem1.Name = "BarEditItem1"
        '
        'RepositoryItemTextEdit1
        '
        Me.RepositoryItemTextEdit1.AutoHeight = False
        Me.RepositoryItemTextEdit1.Name = "RepositoryItemTextEdit1"
        '
        'BarEditItem2
        '
        Me.BarEditItem2.Caption = "BarEditItem2"
        Me.BarEditItem2.Edit = Me.RepositoryItemTextEdit2
        Me.BarEditItem2.Id = 28
        Me.BarEditItem2.Name = "BarEditItem2"
        '
        'RepositoryItemTextEdit2
        '
        Me.RepositoryItemTextEdit2.AutoHeight = False
        Me.RepositoryItemTextEdit2.Name = "RepositoryItemTextEdit2"
        '
        'BarEditItem3
        '
        Me.BarEditItem3.Caption = "Password"
        Me.BarEditItem3.Edit = Me.RepositoryItemPopupContainerEdit1
        Me.BarEditItem3.Id = 29
        Me.BarEditItem3.Name = "BarEditItem3"
        '
        'RepositoryItemPopupContainerEdit1
        '
        Me.RepositoryItemPopupContainerEdit1.AutoHeight = False
        Me.RepositoryItemPopupContainerEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemPopupContainerEdit1.Name = "RepositoryItemPopupContainerEdit1"
        '
        'mPassword
        '
        Me.mPassword.Caption = "Add Password"
        Me.mPassword.Id = 30
        Me.mPassword.Name = "mPassword"
        '
        'BarEditItem4
        '
        Me.BarEditItem4.Caption = "BarEditItem4"
        Me.BarEditItem4.Edit = Me.RepositoryItemTextEdit3
        Me.BarEditItem4.Id = 31
        Me.BarEditItem4.Name = "BarEditItem4"
        '
        'RepositoryItemTextEdit3
        '
        Me.RepositoryItemTextEdit3.AutoHeight = False
        Me.RepositoryItemTextEdit3.Name = "RepositoryItemTextEdit3"
        '
        'BarSubItem2
        '
        Me.BarSubItem2.Caption = "Passwords"
        Me.BarSubItem2.Id = 32
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.mPassword), New DevExpress.XtraBars.LinkPersistInfo(Me.mChangePassword), New DevExpress.XtraBars.LinkPersistInfo(Me.mRemovePassword), New DevExpress.XtraBars.LinkPersistInfo(Me.mReadOnly)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'mChangePassword
        '
        Me.mChangePassword.Caption = "Change Password"
        Me.mChangePassword.Id = 34
        Me.mChangePassword.Name = "mChangePassword"
        '
        'mRemovePassword
        '
        Me.mRemovePassword.Caption = "Remove Password"
        Me.mRemovePassword.Id = 33
        Me.mRemovePassword.Name = "mRemovePassword"
        '
        'mReadOnly
        '
        Me.mReadOnly.Caption = "READ-ONLY Settings"
        Me.mReadOnly.Id = 36
        Me.mReadOnly.Name = "mReadOnly"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 35
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'ToolTipController1
        '
        Me.ToolTipController1.Appearance.Options.UseFont = True
        Me.ToolTipController1.AppearanceTitle.Options.UseFont = True
        '
        'ContextMenuStrip1si
        '
        Me.ContextMenuStrip1si.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsLoad), New DevExpress.XtraBars.LinkPersistInfo(Me.tsb_CreateChild, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsb_CreateChildNoOutput), New DevExpress.XtraBars.LinkPersistInfo(Me.mRename), New DevExpress.XtraBars.LinkPersistInfo(Me.mDelete, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mDeleteAllChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mCloneWithoutChildren, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mCloneWithChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mInsertScenarioAboveSelected), New DevExpress.XtraBars.LinkPersistInfo(Me.mPromote), New DevExpress.XtraBars.LinkPersistInfo(Me.mScenarioName, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveScenarioToFileWithChildren, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mSaveScenarioToFileWithoutChildren), New DevExpress.XtraBars.LinkPersistInfo(Me.mCompareScenarios, True), New DevExpress.XtraBars.LinkPersistInfo(Me.mOpenCompareScenarioTool)})
        Me.ContextMenuStrip1si.Manager = Me.BarManager1
        Me.ContextMenuStrip1si.Name = "ContextMenuStrip1si"
        '
        'ScenarioMgr_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.ClientSize = New System.Drawing.Size(300, 383)
        Me.Controls.Add(Me.AftPanel1)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.AftPanel2)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Name = "ScenarioMgr_UC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Scenario Manager"
        Me.AftPanel1.ResumeLayout(False)
        Me.AftPanel2.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPopupContainerEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTextEdit3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuStrip1si, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents TVW_Scenarios As System.Windows.Forms.TreeView
	Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents AftPanel1 As CodeBase.AFTPanel
    Friend WithEvents AftPanel2 As CodeBase.AFTPanel
    Friend WithEvents IML_ScenarioNodes As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents ToolBar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsLoad As CodeBase.AFTBarButtonItem
    Friend WithEvents tsb_CreateChild As CodeBase.AFTBarButtonItem
    Friend WithEvents tsbExpand As CodeBase.AFTBarButtonItem
    Friend WithEvents tsbCollapse As CodeBase.AFTBarButtonItem
    Friend WithEvents TSB_MoveScenario_Up As CodeBase.AFTBarButtonItem
    Friend WithEvents TSB_MoveScenario_Down As CodeBase.AFTBarButtonItem
    Friend WithEvents ContextMenuStrip1 As CodeBase.AFTBarSubItem
    Friend WithEvents tsb_CreateChildNoOutput As CodeBase.AFTBarButtonItem
    Friend WithEvents mRename As CodeBase.AFTBarButtonItem
    Friend WithEvents mDelete As CodeBase.AFTBarButtonItem
    Friend WithEvents mDeleteAllChildren As CodeBase.AFTBarButtonItem
    Friend WithEvents mCloneWithoutChildren As CodeBase.AFTBarButtonItem
    Friend WithEvents mCloneWithChildren As CodeBase.AFTBarButtonItem
    Friend WithEvents mInsertScenarioAboveSelected As CodeBase.AFTBarButtonItem
    Friend WithEvents mPromote As CodeBase.AFTBarButtonItem
    Friend WithEvents mCopy As CodeBase.AFTBarButtonItem
    Friend WithEvents mCopyFile As CodeBase.AFTBarButtonItem
    Friend WithEvents mSaveTreeToFile As CodeBase.AFTBarSubItem
    Friend WithEvents mSaveTreeNameToFile As CodeBase.AFTBarButtonItem
    Friend WithEvents mSaveTreeFullPathToFile As CodeBase.AFTBarButtonItem
    Friend WithEvents mSaveScenarioToFileWithChildren As CodeBase.AFTBarButtonItem
    Friend WithEvents mSaveScenarioToFileWithoutChildren As CodeBase.AFTBarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents mCreateChild As CodeBase.AFTBarButtonItem
    Friend WithEvents tsMore As CodeBase.AFTBarButtonItem
    Friend WithEvents BTN_ClearNotes As CodeBase.AFTBarButtonItem
    Friend WithEvents cmAutoLoad As CodeBase.AFTBarButtonItem
    Friend WithEvents cmLoadScenario As CodeBase.AFTBarButtonItem
    Friend WithEvents tsbCollapseAll As CodeBase.AFTBarButtonItem
    Friend WithEvents tsbExpandAll As CodeBase.AFTBarButtonItem
    Friend WithEvents ContextMenuStrip1si As DevExpress.XtraBars.PopupMenu
    Friend WithEvents mCompareScenarios As CodeBase.AFTBarButtonItem
    Friend WithEvents mOpenCompareScenarioTool As CodeBase.AFTBarButtonItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents mScenarioName As CodeBase.AFTBarSubItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarEditItem1 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem2 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarEditItem3 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemPopupContainerEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPopupContainerEdit
    Friend WithEvents mPassword As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarEditItem4 As DevExpress.XtraBars.BarEditItem
    Friend WithEvents RepositoryItemTextEdit3 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents BarSubItem2 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents mRemovePassword As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mChangePassword As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents mReadOnly As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
#End Region
End Class
