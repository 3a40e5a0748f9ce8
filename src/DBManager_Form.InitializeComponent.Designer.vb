Partial Class DBManager_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.
        'Do not modify it using the code editor.
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DBManager_Form))
        Me.mAddEngineeringDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAddCostDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAddEnergyCostDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.mRemoveSelectedDatabase = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_ExpandNode_ConnectedDB = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree_ConnectedDB = New System.Windows.Forms.Button()
        Me.BTN_ExpandTree_ConnectedDB = New System.Windows.Forms.Button()
        Me.BTN_ExpandNode_AvailableDB = New System.Windows.Forms.Button()
        Me.BTN_CollapseTree_AvailableDB = New System.Windows.Forms.Button()
        Me.BTN_ExpandTree_AvailableDB = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Close = New System.Windows.Forms.Button()
        Me.TAB_Databases = New RENVEVIATab()
        Me.TAB_ConnectToDatabase = New RENVEVIATabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_AddRemove = New AFTButtonSplit()
        Me.cmEditAvailableList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.BTN_SetPipeMaterials = New System.Windows.Forms.Button()
        Me.LBL_AvailableDB = New System.Windows.Forms.Label()
        Me.TVW_ConnectedDB = New System.Windows.Forms.TreeView()
        Me.LST_ConnectedDB = New RENVEVIACheckedListBox()
        Me.TVW_AvailableDB = New System.Windows.Forms.TreeView()
        Me.BTN_SetDefaults = New System.Windows.Forms.Button()
        Me.BTN_UserDefaults = New System.Windows.Forms.Button()
        Me.BTN_Content = New System.Windows.Forms.Button()
        Me.BTN_DisconnectDB = New System.Windows.Forms.Button()
        Me.LBL_DBInternalColor = New System.Windows.Forms.Label()
        Me.LBL_DBSelections = New System.Windows.Forms.Label()
        Me.BTN_AddConnection = New System.Windows.Forms.Button()
        Me.LBL_DBExternalColor = New System.Windows.Forms.Label()
        Me.LBL_ConnectedDB = New System.Windows.Forms.Label()
        Me.LBL_DBLocalUserColor = New System.Windows.Forms.Label()
        Me.LBL_FileNameTitle = New System.Windows.Forms.Label()
        Me.LBL_FileName = New System.Windows.Forms.Label()
        Me.TAB_CostDatabaseInfo = New RENVEVIATabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CHK_ScaleTableFlags_PumpPower = New System.Windows.Forms.CheckBox()
        Me.LBL_CostDatabases = New System.Windows.Forms.Label()
        Me.CHK_ScaleTableFlags_ControlValveCv = New System.Windows.Forms.CheckBox()
        Me.LST_CostDatabases = New RENVEVIAListBox()
        Me.LBL_Comment = New System.Windows.Forms.Label()
        Me.BTN_UserCostUnity = New System.Windows.Forms.Button()
        Me.GRD_GlobalMultipliers = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_Global = New System.Windows.Forms.Label()
        Me.LBL_ScaleTableFlags = New System.Windows.Forms.Label()
        Me.TAB_Associations = New RENVEVIATabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TAB_EditDatabase = New RENVEVIATabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.BTN_TransferItems_Move = New System.Windows.Forms.Button()
        Me.FRM_SourceDB = New System.Windows.Forms.GroupBox()
        Me.BTN_SelSource_All = New System.Windows.Forms.Button()
        Me.BTN_SelSource_None = New System.Windows.Forms.Button()
        Me.BTN_SelSource_Invert = New System.Windows.Forms.Button()
        Me.CMB_SourceSection = New RENVEVIAComboBox()
        Me.BTN_SelectSourceDB = New System.Windows.Forms.Button()
        Me.LST_SourceDBItems = New RENVEVIACheckedListBox()
        Me.OPT_SourceDBType_Other = New System.Windows.Forms.RadioButton()
        Me.OPT_SourceDBType_LocalUDB = New System.Windows.Forms.RadioButton()
        Me.OPT_SourceDBType_CurrentModel = New System.Windows.Forms.RadioButton()
        Me.OPT_SourceDBType_AvailableExt = New System.Windows.Forms.RadioButton()
        Me.LBL_SourceSectionType = New System.Windows.Forms.Label()
        Me.LBL_SourceDBTitle = New System.Windows.Forms.Label()
        Me.LBL_SourceDBTitleHeader = New System.Windows.Forms.Label()
        Me.LBL_SourceDBFileName = New System.Windows.Forms.Label()
        Me.LBL_SourceItemsHeader = New System.Windows.Forms.Label()
        Me.LBL_SourceDBFileNameHeader = New System.Windows.Forms.Label()
        Me.BTN_TransferItems_Copy = New System.Windows.Forms.Button()
        Me.FRM_EditDB = New System.Windows.Forms.GroupBox()
        Me.BTN_SelTarget_All = New System.Windows.Forms.Button()
        Me.BTN_SelTarget_None = New System.Windows.Forms.Button()
        Me.BTN_DeleteTargetItem = New System.Windows.Forms.Button()
        Me.BTN_SelTarget_Invert = New System.Windows.Forms.Button()
        Me.CMB_TargetSection = New RENVEVIAComboBox()
        Me.BTN_DeleteSection = New System.Windows.Forms.Button()
        Me.LST_TargetDBItems = New RENVEVIACheckedListBox()
        Me.BTN_DeleteDB = New System.Windows.Forms.Button()
        Me.BTN_AddNewDB = New System.Windows.Forms.Button()
        Me.BTN_SelectTargetDB = New System.Windows.Forms.Button()
        Me.BTN_TargetContent = New System.Windows.Forms.Button()
        Me.LBL_ChangingSectionType = New System.Windows.Forms.Label()
        Me.LBL_TargetDBFileName = New System.Windows.Forms.Label()
        Me.LBL_ChangingDBTitleHeader = New System.Windows.Forms.Label()
        Me.LBL_TargetDBTitle = New System.Windows.Forms.Label()
        Me.LBL_ChangingDBFileNameHeader = New System.Windows.Forms.Label()
        Me.LBL_TargetItemsHeader = New System.Windows.Forms.Label()
        Me.cmSameAsParent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mDatabaseSections = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_SameAsParent = New AFTButtonSplit()
        Me.mSeparator = New System.Windows.Forms.ToolStripSeparator()
        CType(Me.TAB_Databases, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Databases.SuspendLayout()
        Me.TAB_ConnectToDatabase.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.cmEditAvailableList.SuspendLayout()
        Me.TAB_CostDatabaseInfo.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GRD_GlobalMultipliers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Associations.SuspendLayout()
        Me.TAB_EditDatabase.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.FRM_SourceDB.SuspendLayout()
        Me.FRM_EditDB.SuspendLayout()
        Me.cmSameAsParent.SuspendLayout()
        Me.SuspendLayout()
        '
        'mAddEngineeringDatabase
        '
        Me.mAddEngineeringDatabase.Name = "mAddEngineeringDatabase"
        Me.mAddEngineeringDatabase.Size = New System.Drawing.Size(222, 22)
        Me.mAddEngineeringDatabase.Text = "Add Engineering Database..."
        '
        'mAddCostDatabase
        '
        Me.mAddCostDatabase.Name = "mAddCostDatabase"
        Me.mAddCostDatabase.Size = New System.Drawing.Size(222, 22)
        Me.mAddCostDatabase.Text = "Add Cost Database..."
        '
        'mAddEnergyCostDatabase
        '
        Me.mAddEnergyCostDatabase.Name = "mAddEnergyCostDatabase"
        Me.mAddEnergyCostDatabase.Size = New System.Drawing.Size(222, 22)
        Me.mAddEnergyCostDatabase.Text = "Add Energy Cost Database..."
        '
        'mRemoveSelectedDatabase
        '
        Me.mRemoveSelectedDatabase.Name = "mRemoveSelectedDatabase"
        Me.mRemoveSelectedDatabase.Size = New System.Drawing.Size(222, 22)
        Me.mRemoveSelectedDatabase.Text = "Remove Selected Database"
        '
        'BTN_ExpandNode_ConnectedDB
        '
        Me.BTN_ExpandNode_ConnectedDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode_ConnectedDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode_ConnectedDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode_ConnectedDB.Image = CType(resources.GetObject("BTN_ExpandNode_ConnectedDB.Image"), System.Drawing.Image)
        Me.BTN_ExpandNode_ConnectedDB.Location = New System.Drawing.Point(410, 232)
        Me.BTN_ExpandNode_ConnectedDB.Name = "BTN_ExpandNode_ConnectedDB"
        Me.BTN_ExpandNode_ConnectedDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandNode_ConnectedDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_ExpandNode_ConnectedDB.TabIndex = 11
        Me.BTN_ExpandNode_ConnectedDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode_ConnectedDB, "Expand Entire Branch")
        Me.BTN_ExpandNode_ConnectedDB.UseVisualStyleBackColor = False
        Me.BTN_ExpandNode_ConnectedDB.Visible = False
        '
        'BTN_CollapseTree_ConnectedDB
        '
        Me.BTN_CollapseTree_ConnectedDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree_ConnectedDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree_ConnectedDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree_ConnectedDB.Image = CType(resources.GetObject("BTN_CollapseTree_ConnectedDB.Image"), System.Drawing.Image)
        Me.BTN_CollapseTree_ConnectedDB.Location = New System.Drawing.Point(430, 232)
        Me.BTN_CollapseTree_ConnectedDB.Name = "BTN_CollapseTree_ConnectedDB"
        Me.BTN_CollapseTree_ConnectedDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CollapseTree_ConnectedDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_CollapseTree_ConnectedDB.TabIndex = 12
        Me.BTN_CollapseTree_ConnectedDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree_ConnectedDB, "Collapse Tree and All Branches")
        Me.BTN_CollapseTree_ConnectedDB.UseVisualStyleBackColor = False
        Me.BTN_CollapseTree_ConnectedDB.Visible = False
        '
        'BTN_ExpandTree_ConnectedDB
        '
        Me.BTN_ExpandTree_ConnectedDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree_ConnectedDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree_ConnectedDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree_ConnectedDB.Image = CType(resources.GetObject("BTN_ExpandTree_ConnectedDB.Image"), System.Drawing.Image)
        Me.BTN_ExpandTree_ConnectedDB.Location = New System.Drawing.Point(390, 232)
        Me.BTN_ExpandTree_ConnectedDB.Name = "BTN_ExpandTree_ConnectedDB"
        Me.BTN_ExpandTree_ConnectedDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree_ConnectedDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_ExpandTree_ConnectedDB.TabIndex = 10
        Me.BTN_ExpandTree_ConnectedDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree_ConnectedDB, "Expand Entire Tree")
        Me.BTN_ExpandTree_ConnectedDB.UseVisualStyleBackColor = False
        Me.BTN_ExpandTree_ConnectedDB.Visible = False
        '
        'BTN_ExpandNode_AvailableDB
        '
        Me.BTN_ExpandNode_AvailableDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandNode_AvailableDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandNode_AvailableDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandNode_AvailableDB.Image = CType(resources.GetObject("BTN_ExpandNode_AvailableDB.Image"), System.Drawing.Image)
        Me.BTN_ExpandNode_AvailableDB.Location = New System.Drawing.Point(410, 193)
        Me.BTN_ExpandNode_AvailableDB.Name = "BTN_ExpandNode_AvailableDB"
        Me.BTN_ExpandNode_AvailableDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandNode_AvailableDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_ExpandNode_AvailableDB.TabIndex = 7
        Me.BTN_ExpandNode_AvailableDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandNode_AvailableDB, "Expand Entire Branch")
        Me.BTN_ExpandNode_AvailableDB.UseVisualStyleBackColor = False
        Me.BTN_ExpandNode_AvailableDB.Visible = False
        '
        'BTN_CollapseTree_AvailableDB
        '
        Me.BTN_CollapseTree_AvailableDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CollapseTree_AvailableDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CollapseTree_AvailableDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CollapseTree_AvailableDB.Image = CType(resources.GetObject("BTN_CollapseTree_AvailableDB.Image"), System.Drawing.Image)
        Me.BTN_CollapseTree_AvailableDB.Location = New System.Drawing.Point(430, 193)
        Me.BTN_CollapseTree_AvailableDB.Name = "BTN_CollapseTree_AvailableDB"
        Me.BTN_CollapseTree_AvailableDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CollapseTree_AvailableDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_CollapseTree_AvailableDB.TabIndex = 8
        Me.BTN_CollapseTree_AvailableDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_CollapseTree_AvailableDB, "Collapse Tree and All Branches")
        Me.BTN_CollapseTree_AvailableDB.UseVisualStyleBackColor = False
        Me.BTN_CollapseTree_AvailableDB.Visible = False
        '
        'BTN_ExpandTree_AvailableDB
        '
        Me.BTN_ExpandTree_AvailableDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ExpandTree_AvailableDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ExpandTree_AvailableDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ExpandTree_AvailableDB.Image = CType(resources.GetObject("BTN_ExpandTree_AvailableDB.Image"), System.Drawing.Image)
        Me.BTN_ExpandTree_AvailableDB.Location = New System.Drawing.Point(390, 193)
        Me.BTN_ExpandTree_AvailableDB.Name = "BTN_ExpandTree_AvailableDB"
        Me.BTN_ExpandTree_AvailableDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ExpandTree_AvailableDB.Size = New System.Drawing.Size(20, 20)
        Me.BTN_ExpandTree_AvailableDB.TabIndex = 6
        Me.BTN_ExpandTree_AvailableDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolTip1.SetToolTip(Me.BTN_ExpandTree_AvailableDB, "Expand Entire Tree")
        Me.BTN_ExpandTree_AvailableDB.UseVisualStyleBackColor = False
        Me.BTN_ExpandTree_AvailableDB.Visible = False
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(695, 481)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Close
        '
        Me.BTN_Close.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Close.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Close.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Close.Image = My.Resources.Resources.aft16_close
        Me.BTN_Close.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Close.Location = New System.Drawing.Point(591, 481)
        Me.BTN_Close.Name = "BTN_Close"
        Me.BTN_Close.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Close.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Close.TabIndex = 2
        Me.BTN_Close.Text = "Cl&ose"
        Me.BTN_Close.UseVisualStyleBackColor = False
        '
        'TAB_Databases
        '
        Me.TAB_Databases.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Databases.Controls.Add(Me.TAB_ConnectToDatabase)
        Me.TAB_Databases.Controls.Add(Me.TAB_CostDatabaseInfo)
        Me.TAB_Databases.Controls.Add(Me.TAB_Associations)
        Me.TAB_Databases.Controls.Add(Me.TAB_EditDatabase)
        Me.TAB_Databases.ImageList = Nothing
        Me.TAB_Databases.Location = New System.Drawing.Point(9, 15)
        Me.TAB_Databases.Name = "TAB_Databases"
        Me.TAB_Databases.SelectedIndex = 0
        Me.TAB_Databases.SelectedTab = Me.TAB_ConnectToDatabase
        Me.TAB_Databases.SelectedTabPage = Me.TAB_ConnectToDatabase
        Me.TAB_Databases.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Databases.ShowTabs = True
        Me.TAB_Databases.Size = New System.Drawing.Size(777, 460)
        Me.TAB_Databases.TabIndex = 0
        Me.TAB_Databases.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_ConnectToDatabase, Me.TAB_CostDatabaseInfo, Me.TAB_Associations, Me.TAB_EditDatabase})
        Me.TAB_Databases.TabsSpacing = 0
        '
        'TAB_ConnectToDatabase
        '
        Me.TAB_ConnectToDatabase.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_ConnectToDatabase.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_ConnectToDatabase.Controls.Add(Me.Panel1)
        Me.TAB_ConnectToDatabase.Name = "TAB_ConnectToDatabase"
        Me.TAB_ConnectToDatabase.Size = New System.Drawing.Size(775, 435)
        Me.TAB_ConnectToDatabase.TabVisible = True
        Me.TAB_ConnectToDatabase.Text = "  &Connect to Database  "
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.BTN_AddRemove)
        Me.Panel1.Controls.Add(Me.BTN_SetPipeMaterials)
        Me.Panel1.Controls.Add(Me.LBL_AvailableDB)
        Me.Panel1.Controls.Add(Me.TVW_ConnectedDB)
        Me.Panel1.Controls.Add(Me.LST_ConnectedDB)
        Me.Panel1.Controls.Add(Me.TVW_AvailableDB)
        Me.Panel1.Controls.Add(Me.BTN_SetDefaults)
        Me.Panel1.Controls.Add(Me.BTN_UserDefaults)
        Me.Panel1.Controls.Add(Me.BTN_Content)
        Me.Panel1.Controls.Add(Me.BTN_DisconnectDB)
        Me.Panel1.Controls.Add(Me.BTN_ExpandNode_ConnectedDB)
        Me.Panel1.Controls.Add(Me.LBL_DBInternalColor)
        Me.Panel1.Controls.Add(Me.LBL_DBSelections)
        Me.Panel1.Controls.Add(Me.BTN_AddConnection)
        Me.Panel1.Controls.Add(Me.BTN_CollapseTree_ConnectedDB)
        Me.Panel1.Controls.Add(Me.LBL_DBExternalColor)
        Me.Panel1.Controls.Add(Me.LBL_ConnectedDB)
        Me.Panel1.Controls.Add(Me.BTN_ExpandTree_AvailableDB)
        Me.Panel1.Controls.Add(Me.BTN_ExpandTree_ConnectedDB)
        Me.Panel1.Controls.Add(Me.LBL_DBLocalUserColor)
        Me.Panel1.Controls.Add(Me.LBL_FileNameTitle)
        Me.Panel1.Controls.Add(Me.BTN_CollapseTree_AvailableDB)
        Me.Panel1.Controls.Add(Me.BTN_ExpandNode_AvailableDB)
        Me.Panel1.Controls.Add(Me.LBL_FileName)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(775, 435)
        Me.Panel1.TabIndex = 78
        '
        'BTN_AddRemove
        '
        Me.BTN_AddRemove.ContextMenuStrip = Me.cmEditAvailableList
        Me.BTN_AddRemove.Image = My.Resources.Resources.aft16_table_edit
        Me.BTN_AddRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_AddRemove.Location = New System.Drawing.Point(464, 30)
        Me.BTN_AddRemove.Name = "BTN_AddRemove"
        Me.BTN_AddRemove.Size = New System.Drawing.Size(148, 23)
        Me.BTN_AddRemove.SplitMenu = Nothing
        Me.BTN_AddRemove.SplitMenuStrip = Me.cmEditAvailableList
        Me.BTN_AddRemove.TabIndex = 146
        Me.BTN_AddRemove.Text = "          Edit Available List"
        Me.BTN_AddRemove.UseVisualStyleBackColor = True
        '
        'cmEditAvailableList
        '
        Me.cmEditAvailableList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mAddEngineeringDatabase, Me.mAddCostDatabase, Me.mAddEnergyCostDatabase, Me.mSeparator, Me.mRemoveSelectedDatabase})
        Me.cmEditAvailableList.Name = "cmEditAvailableList"
        Me.cmEditAvailableList.Size = New System.Drawing.Size(223, 98)
        '
        'BTN_SetPipeMaterials
        '
        Me.BTN_SetPipeMaterials.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetPipeMaterials.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetPipeMaterials.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetPipeMaterials.Location = New System.Drawing.Point(456, 394)
        Me.BTN_SetPipeMaterials.Name = "BTN_SetPipeMaterials"
        Me.BTN_SetPipeMaterials.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetPipeMaterials.Size = New System.Drawing.Size(118, 21)
        Me.BTN_SetPipeMaterials.TabIndex = 79
        Me.BTN_SetPipeMaterials.Text = "Set Pipe Materials"
        Me.BTN_SetPipeMaterials.UseVisualStyleBackColor = False
        '
        'LBL_AvailableDB
        '
        Me.LBL_AvailableDB.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AvailableDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AvailableDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AvailableDB.Location = New System.Drawing.Point(11, 10)
        Me.LBL_AvailableDB.Name = "LBL_AvailableDB"
        Me.LBL_AvailableDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AvailableDB.Size = New System.Drawing.Size(109, 16)
        Me.LBL_AvailableDB.TabIndex = 0
        Me.LBL_AvailableDB.Text = "Available Data&bases:"
        '
        'TVW_ConnectedDB
        '
        Me.TVW_ConnectedDB.Location = New System.Drawing.Point(14, 253)
        Me.TVW_ConnectedDB.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.TVW_ConnectedDB.Name = "TVW_ConnectedDB"
        Me.TVW_ConnectedDB.Size = New System.Drawing.Size(436, 162)
        Me.TVW_ConnectedDB.TabIndex = 13
        '
        'LST_ConnectedDB
        '
        Me.LST_ConnectedDB.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ConnectedDB.CheckOnClick = True
        Me.LST_ConnectedDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ConnectedDB.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ConnectedDB.Location = New System.Drawing.Point(464, 253)
        Me.LST_ConnectedDB.Name = "LST_ConnectedDB"
        Me.LST_ConnectedDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ConnectedDB.SelectedIndexLast = 0
        Me.LST_ConnectedDB.Size = New System.Drawing.Size(289, 94)
        Me.LST_ConnectedDB.TabIndex = 20
        '
        'TVW_AvailableDB
        '
        Me.TVW_AvailableDB.Location = New System.Drawing.Point(14, 29)
        Me.TVW_AvailableDB.Name = "TVW_AvailableDB"
        Me.TVW_AvailableDB.Size = New System.Drawing.Size(436, 162)
        Me.TVW_AvailableDB.TabIndex = 3
        '
        'BTN_SetDefaults
        '
        Me.BTN_SetDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetDefaults.Location = New System.Drawing.Point(630, 394)
        Me.BTN_SetDefaults.Name = "BTN_SetDefaults"
        Me.BTN_SetDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetDefaults.Size = New System.Drawing.Size(123, 21)
        Me.BTN_SetDefaults.TabIndex = 22
        Me.BTN_SetDefaults.Text = "Set as Defau&lt"
        Me.BTN_SetDefaults.UseVisualStyleBackColor = False
        '
        'BTN_UserDefaults
        '
        Me.BTN_UserDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefaults.Location = New System.Drawing.Point(630, 367)
        Me.BTN_UserDefaults.Name = "BTN_UserDefaults"
        Me.BTN_UserDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefaults.Size = New System.Drawing.Size(123, 21)
        Me.BTN_UserDefaults.TabIndex = 21
        Me.BTN_UserDefaults.Text = "&User Default"
        Me.BTN_UserDefaults.UseVisualStyleBackColor = False
        '
        'BTN_Content
        '
        Me.BTN_Content.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Content.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Content.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Content.Location = New System.Drawing.Point(464, 199)
        Me.BTN_Content.Name = "BTN_Content"
        Me.BTN_Content.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Content.Size = New System.Drawing.Size(105, 21)
        Me.BTN_Content.TabIndex = 18
        Me.BTN_Content.Text = "Revie&w Content..."
        Me.BTN_Content.UseVisualStyleBackColor = False
        '
        'BTN_DisconnectDB
        '
        Me.BTN_DisconnectDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DisconnectDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DisconnectDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DisconnectDB.Location = New System.Drawing.Point(167, 199)
        Me.BTN_DisconnectDB.Name = "BTN_DisconnectDB"
        Me.BTN_DisconnectDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DisconnectDB.Size = New System.Drawing.Size(153, 21)
        Me.BTN_DisconnectDB.TabIndex = 5
        Me.BTN_DisconnectDB.Text = "&Disconnect Database"
        Me.BTN_DisconnectDB.UseVisualStyleBackColor = False
        '
        'LBL_DBInternalColor
        '
        Me.LBL_DBInternalColor.BackColor = System.Drawing.Color.Yellow
        Me.LBL_DBInternalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_DBInternalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DBInternalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_DBInternalColor.Location = New System.Drawing.Point(469, 117)
        Me.LBL_DBInternalColor.Name = "LBL_DBInternalColor"
        Me.LBL_DBInternalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DBInternalColor.Size = New System.Drawing.Size(171, 15)
        Me.LBL_DBInternalColor.TabIndex = 15
        Me.LBL_DBInternalColor.Text = "RENVEVIA Internal Database (Read-Only)"
        '
        'LBL_DBSelections
        '
        Me.LBL_DBSelections.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DBSelections.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DBSelections.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DBSelections.Location = New System.Drawing.Point(461, 234)
        Me.LBL_DBSelections.Name = "LBL_DBSelections"
        Me.LBL_DBSelections.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DBSelections.Size = New System.Drawing.Size(227, 16)
        Me.LBL_DBSelections.TabIndex = 19
        Me.LBL_DBSelections.Text = "Database &Sections (Select Desired Sections):"
        '
        'BTN_AddConnection
        '
        Me.BTN_AddConnection.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddConnection.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddConnection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddConnection.Location = New System.Drawing.Point(16, 199)
        Me.BTN_AddConnection.Name = "BTN_AddConnection"
        Me.BTN_AddConnection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddConnection.Size = New System.Drawing.Size(143, 21)
        Me.BTN_AddConnection.TabIndex = 4
        Me.BTN_AddConnection.Text = "v  &Add to Connections  v"
        Me.BTN_AddConnection.UseVisualStyleBackColor = False
        '
        'LBL_DBExternalColor
        '
        Me.LBL_DBExternalColor.BackColor = System.Drawing.Color.Cyan
        Me.LBL_DBExternalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_DBExternalColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DBExternalColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_DBExternalColor.Location = New System.Drawing.Point(469, 135)
        Me.LBL_DBExternalColor.Name = "LBL_DBExternalColor"
        Me.LBL_DBExternalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DBExternalColor.Size = New System.Drawing.Size(171, 15)
        Me.LBL_DBExternalColor.TabIndex = 16
        Me.LBL_DBExternalColor.Text = "External Database"
        '
        'LBL_ConnectedDB
        '
        Me.LBL_ConnectedDB.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ConnectedDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ConnectedDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ConnectedDB.Location = New System.Drawing.Point(11, 234)
        Me.LBL_ConnectedDB.Name = "LBL_ConnectedDB"
        Me.LBL_ConnectedDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ConnectedDB.Size = New System.Drawing.Size(133, 16)
        Me.LBL_ConnectedDB.TabIndex = 9
        Me.LBL_ConnectedDB.Text = "Co&nnected Databases:"
        '
        'LBL_DBLocalUserColor
        '
        Me.LBL_DBLocalUserColor.BackColor = System.Drawing.Color.LawnGreen
        Me.LBL_DBLocalUserColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_DBLocalUserColor.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DBLocalUserColor.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_DBLocalUserColor.Location = New System.Drawing.Point(469, 154)
        Me.LBL_DBLocalUserColor.Name = "LBL_DBLocalUserColor"
        Me.LBL_DBLocalUserColor.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DBLocalUserColor.Size = New System.Drawing.Size(171, 15)
        Me.LBL_DBLocalUserColor.TabIndex = 17
        Me.LBL_DBLocalUserColor.Text = "Local User Database"
        '
        'LBL_FileNameTitle
        '
        Me.LBL_FileNameTitle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FileNameTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FileNameTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FileNameTitle.Location = New System.Drawing.Point(137, 10)
        Me.LBL_FileNameTitle.Name = "LBL_FileNameTitle"
        Me.LBL_FileNameTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FileNameTitle.Size = New System.Drawing.Size(53, 16)
        Me.LBL_FileNameTitle.TabIndex = 1
        Me.LBL_FileNameTitle.Text = "Filename:"
        '
        'LBL_FileName
        '
        Me.LBL_FileName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_FileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FileName.Location = New System.Drawing.Point(190, 10)
        Me.LBL_FileName.Name = "LBL_FileName"
        Me.LBL_FileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FileName.Size = New System.Drawing.Size(570, 13)
        Me.LBL_FileName.TabIndex = 2
        Me.LBL_FileName.Text = "Name"
        '
        'TAB_CostDatabaseInfo
        '
        Me.TAB_CostDatabaseInfo.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_CostDatabaseInfo.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_CostDatabaseInfo.Controls.Add(Me.Panel2)
        Me.TAB_CostDatabaseInfo.Name = "TAB_CostDatabaseInfo"
        Me.TAB_CostDatabaseInfo.Size = New System.Drawing.Size(775, 435)
        Me.TAB_CostDatabaseInfo.TabVisible = True
        Me.TAB_CostDatabaseInfo.Text = "  Cost Database Info  "
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.CHK_ScaleTableFlags_PumpPower)
        Me.Panel2.Controls.Add(Me.LBL_CostDatabases)
        Me.Panel2.Controls.Add(Me.CHK_ScaleTableFlags_ControlValveCv)
        Me.Panel2.Controls.Add(Me.LST_CostDatabases)
        Me.Panel2.Controls.Add(Me.LBL_Comment)
        Me.Panel2.Controls.Add(Me.BTN_UserCostUnity)
        Me.Panel2.Controls.Add(Me.GRD_GlobalMultipliers)
        Me.Panel2.Controls.Add(Me.LBL_Global)
        Me.Panel2.Controls.Add(Me.LBL_ScaleTableFlags)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(775, 435)
        Me.Panel2.TabIndex = 78
        '
        'CHK_ScaleTableFlags_PumpPower
        '
        Me.CHK_ScaleTableFlags_PumpPower.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ScaleTableFlags_PumpPower.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ScaleTableFlags_PumpPower.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ScaleTableFlags_PumpPower.Location = New System.Drawing.Point(410, 205)
        Me.CHK_ScaleTableFlags_PumpPower.Name = "CHK_ScaleTableFlags_PumpPower"
        Me.CHK_ScaleTableFlags_PumpPower.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ScaleTableFlags_PumpPower.Size = New System.Drawing.Size(200, 17)
        Me.CHK_ScaleTableFlags_PumpPower.TabIndex = 4
        Me.CHK_ScaleTableFlags_PumpPower.Tag = "1"
        Me.CHK_ScaleTableFlags_PumpPower.Text = "Pump Power Scale Tables"
        Me.CHK_ScaleTableFlags_PumpPower.UseVisualStyleBackColor = False
        '
        'LBL_CostDatabases
        '
        Me.LBL_CostDatabases.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CostDatabases.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CostDatabases.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CostDatabases.Location = New System.Drawing.Point(12, 10)
        Me.LBL_CostDatabases.Name = "LBL_CostDatabases"
        Me.LBL_CostDatabases.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CostDatabases.Size = New System.Drawing.Size(170, 14)
        Me.LBL_CostDatabases.TabIndex = 0
        Me.LBL_CostDatabases.Text = "Connected Cost Databases:"
        '
        'CHK_ScaleTableFlags_ControlValveCv
        '
        Me.CHK_ScaleTableFlags_ControlValveCv.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_ScaleTableFlags_ControlValveCv.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_ScaleTableFlags_ControlValveCv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_ScaleTableFlags_ControlValveCv.Location = New System.Drawing.Point(410, 228)
        Me.CHK_ScaleTableFlags_ControlValveCv.Name = "CHK_ScaleTableFlags_ControlValveCv"
        Me.CHK_ScaleTableFlags_ControlValveCv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_ScaleTableFlags_ControlValveCv.Size = New System.Drawing.Size(200, 19)
        Me.CHK_ScaleTableFlags_ControlValveCv.TabIndex = 5
        Me.CHK_ScaleTableFlags_ControlValveCv.Tag = "2"
        Me.CHK_ScaleTableFlags_ControlValveCv.Text = "Control Valve CV Scale Tables"
        Me.CHK_ScaleTableFlags_ControlValveCv.UseVisualStyleBackColor = False
        '
        'LST_CostDatabases
        '
        Me.LST_CostDatabases.BackColor = System.Drawing.SystemColors.Window
        Me.LST_CostDatabases.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_CostDatabases.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_CostDatabases.Location = New System.Drawing.Point(12, 27)
        Me.LST_CostDatabases.Name = "LST_CostDatabases"
        Me.LST_CostDatabases.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_CostDatabases.SelectedIndexLast = 0
        Me.LST_CostDatabases.Size = New System.Drawing.Size(363, 238)
        Me.LST_CostDatabases.TabIndex = 1
        '
        'LBL_Comment
        '
        Me.LBL_Comment.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Comment.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Comment.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Comment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Comment.Location = New System.Drawing.Point(398, 259)
        Me.LBL_Comment.Name = "LBL_Comment"
        Me.LBL_Comment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Comment.Size = New System.Drawing.Size(343, 68)
        Me.LBL_Comment.TabIndex = 6
        Me.LBL_Comment.Text = resources.GetString("LBL_Comment.Text")
        '
        'BTN_UserCostUnity
        '
        Me.BTN_UserCostUnity.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserCostUnity.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserCostUnity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserCostUnity.Location = New System.Drawing.Point(607, 157)
        Me.BTN_UserCostUnity.Name = "BTN_UserCostUnity"
        Me.BTN_UserCostUnity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserCostUnity.Size = New System.Drawing.Size(134, 21)
        Me.BTN_UserCostUnity.TabIndex = 2
        Me.BTN_UserCostUnity.Text = "Set All &Multipliers to One"
        Me.BTN_UserCostUnity.UseVisualStyleBackColor = False
        '
        'GRD_GlobalMultipliers
        '
        Me.GRD_GlobalMultipliers.ColumnInfo = "10,1,0,0,0,100,Columns:"
        Me.GRD_GlobalMultipliers.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_GlobalMultipliers.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_GlobalMultipliers.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_GlobalMultipliers.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_GlobalMultipliers.Location = New System.Drawing.Point(398, 27)
        Me.GRD_GlobalMultipliers.Name = "GRD_GlobalMultipliers"
        Me.GRD_GlobalMultipliers.NodeClosedPicture = Nothing
        Me.GRD_GlobalMultipliers.NodeOpenPicture = Nothing
        Me.GRD_GlobalMultipliers.OutlineCol = -1
        Me.GRD_GlobalMultipliers.Size = New System.Drawing.Size(343, 124)
        Me.GRD_GlobalMultipliers.StyleInfo = resources.GetString("GRD_GlobalMultipliers.StyleInfo")
        Me.GRD_GlobalMultipliers.TabIndex = 8
        Me.GRD_GlobalMultipliers.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_Global
        '
        Me.LBL_Global.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Global.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Global.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Global.Location = New System.Drawing.Point(398, 10)
        Me.LBL_Global.Name = "LBL_Global"
        Me.LBL_Global.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Global.Size = New System.Drawing.Size(170, 14)
        Me.LBL_Global.TabIndex = 7
        Me.LBL_Global.Text = "Multipliers on Cost Items:"
        '
        'LBL_ScaleTableFlags
        '
        Me.LBL_ScaleTableFlags.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ScaleTableFlags.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ScaleTableFlags.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ScaleTableFlags.Location = New System.Drawing.Point(398, 185)
        Me.LBL_ScaleTableFlags.Name = "LBL_ScaleTableFlags"
        Me.LBL_ScaleTableFlags.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ScaleTableFlags.Size = New System.Drawing.Size(347, 13)
        Me.LBL_ScaleTableFlags.TabIndex = 3
        Me.LBL_ScaleTableFlags.Text = "Treat Scale Tables As Discrete For:"
        '
        'TAB_Associations
        '
        Me.TAB_Associations.Controls.Add(Me.Panel3)
        Me.TAB_Associations.Name = "TAB_Associations"
        Me.TAB_Associations.Size = New System.Drawing.Size(775, 435)
        Me.TAB_Associations.TabVisible = True
        Me.TAB_Associations.Text = "  Associa&tions  "
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.Control
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(775, 435)
        Me.Panel3.TabIndex = 0
        '
        'TAB_EditDatabase
        '
        Me.TAB_EditDatabase.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_EditDatabase.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_EditDatabase.Controls.Add(Me.Panel4)
        Me.TAB_EditDatabase.Name = "TAB_EditDatabase"
        Me.TAB_EditDatabase.Size = New System.Drawing.Size(775, 435)
        Me.TAB_EditDatabase.TabVisible = True
        Me.TAB_EditDatabase.Text = "  &Edit Database  "
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Control
        Me.Panel4.Controls.Add(Me.BTN_TransferItems_Move)
        Me.Panel4.Controls.Add(Me.FRM_SourceDB)
        Me.Panel4.Controls.Add(Me.BTN_TransferItems_Copy)
        Me.Panel4.Controls.Add(Me.FRM_EditDB)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(775, 435)
        Me.Panel4.TabIndex = 78
        '
        'BTN_TransferItems_Move
        '
        Me.BTN_TransferItems_Move.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TransferItems_Move.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TransferItems_Move.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TransferItems_Move.Location = New System.Drawing.Point(338, 317)
        Me.BTN_TransferItems_Move.Name = "BTN_TransferItems_Move"
        Me.BTN_TransferItems_Move.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TransferItems_Move.Size = New System.Drawing.Size(86, 23)
        Me.BTN_TransferItems_Move.TabIndex = 2
        Me.BTN_TransferItems_Move.Text = ">>  Move  >>"
        Me.BTN_TransferItems_Move.UseVisualStyleBackColor = False
        '
        'FRM_SourceDB
        '
        Me.FRM_SourceDB.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SourceDB.Controls.Add(Me.BTN_SelSource_All)
        Me.FRM_SourceDB.Controls.Add(Me.BTN_SelSource_None)
        Me.FRM_SourceDB.Controls.Add(Me.BTN_SelSource_Invert)
        Me.FRM_SourceDB.Controls.Add(Me.CMB_SourceSection)
        Me.FRM_SourceDB.Controls.Add(Me.BTN_SelectSourceDB)
        Me.FRM_SourceDB.Controls.Add(Me.LST_SourceDBItems)
        Me.FRM_SourceDB.Controls.Add(Me.OPT_SourceDBType_Other)
        Me.FRM_SourceDB.Controls.Add(Me.OPT_SourceDBType_LocalUDB)
        Me.FRM_SourceDB.Controls.Add(Me.OPT_SourceDBType_CurrentModel)
        Me.FRM_SourceDB.Controls.Add(Me.OPT_SourceDBType_AvailableExt)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceSectionType)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceDBTitle)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceDBTitleHeader)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceDBFileName)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceItemsHeader)
        Me.FRM_SourceDB.Controls.Add(Me.LBL_SourceDBFileNameHeader)
        Me.FRM_SourceDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SourceDB.Location = New System.Drawing.Point(8, 6)
        Me.FRM_SourceDB.Name = "FRM_SourceDB"
        Me.FRM_SourceDB.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SourceDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SourceDB.Size = New System.Drawing.Size(317, 408)
        Me.FRM_SourceDB.TabIndex = 0
        Me.FRM_SourceDB.TabStop = False
        Me.FRM_SourceDB.Text = "Source Database"
        '
        'BTN_SelSource_All
        '
        Me.BTN_SelSource_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelSource_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelSource_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelSource_All.Location = New System.Drawing.Point(13, 371)
        Me.BTN_SelSource_All.Name = "BTN_SelSource_All"
        Me.BTN_SelSource_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelSource_All.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelSource_All.TabIndex = 13
        Me.BTN_SelSource_All.Text = "All"
        Me.BTN_SelSource_All.UseVisualStyleBackColor = False
        '
        'BTN_SelSource_None
        '
        Me.BTN_SelSource_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelSource_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelSource_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelSource_None.Location = New System.Drawing.Point(55, 371)
        Me.BTN_SelSource_None.Name = "BTN_SelSource_None"
        Me.BTN_SelSource_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelSource_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelSource_None.TabIndex = 14
        Me.BTN_SelSource_None.Text = "None"
        Me.BTN_SelSource_None.UseVisualStyleBackColor = False
        '
        'BTN_SelSource_Invert
        '
        Me.BTN_SelSource_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelSource_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelSource_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelSource_Invert.Location = New System.Drawing.Point(97, 371)
        Me.BTN_SelSource_Invert.Name = "BTN_SelSource_Invert"
        Me.BTN_SelSource_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelSource_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelSource_Invert.TabIndex = 15
        Me.BTN_SelSource_Invert.Text = "Invert"
        Me.BTN_SelSource_Invert.UseVisualStyleBackColor = False
        '
        'CMB_SourceSection
        '
        Me.CMB_SourceSection.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SourceSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SourceSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SourceSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SourceSection.Location = New System.Drawing.Point(12, 226)
        Me.CMB_SourceSection.Name = "CMB_SourceSection"
        Me.CMB_SourceSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SourceSection.Size = New System.Drawing.Size(293, 21)
        Me.CMB_SourceSection.TabIndex = 10
        '
        'BTN_SelectSourceDB
        '
        Me.BTN_SelectSourceDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSourceDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSourceDB.Enabled = False
        Me.BTN_SelectSourceDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSourceDB.Location = New System.Drawing.Point(170, 69)
        Me.BTN_SelectSourceDB.Name = "BTN_SelectSourceDB"
        Me.BTN_SelectSourceDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSourceDB.Size = New System.Drawing.Size(114, 21)
        Me.BTN_SelectSourceDB.TabIndex = 4
        Me.BTN_SelectSourceDB.Text = "Se&lect Database..."
        Me.BTN_SelectSourceDB.UseVisualStyleBackColor = False
        '
        'LST_SourceDBItems
        '
        Me.LST_SourceDBItems.BackColor = System.Drawing.SystemColors.Window
        Me.LST_SourceDBItems.CheckOnClick = True
        Me.LST_SourceDBItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_SourceDBItems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_SourceDBItems.Location = New System.Drawing.Point(12, 272)
        Me.LST_SourceDBItems.Name = "LST_SourceDBItems"
        Me.LST_SourceDBItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_SourceDBItems.SelectedIndexLast = 0
        Me.LST_SourceDBItems.Size = New System.Drawing.Size(293, 79)
        Me.LST_SourceDBItems.TabIndex = 12
        '
        'OPT_SourceDBType_Other
        '
        Me.OPT_SourceDBType_Other.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SourceDBType_Other.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SourceDBType_Other.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SourceDBType_Other.Location = New System.Drawing.Point(12, 76)
        Me.OPT_SourceDBType_Other.Name = "OPT_SourceDBType_Other"
        Me.OPT_SourceDBType_Other.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SourceDBType_Other.Size = New System.Drawing.Size(89, 18)
        Me.OPT_SourceDBType_Other.TabIndex = 3
        Me.OPT_SourceDBType_Other.TabStop = True
        Me.OPT_SourceDBType_Other.Tag = "3"
        Me.OPT_SourceDBType_Other.Text = "Othe&r External"
        Me.OPT_SourceDBType_Other.UseVisualStyleBackColor = False
        '
        'OPT_SourceDBType_LocalUDB
        '
        Me.OPT_SourceDBType_LocalUDB.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SourceDBType_LocalUDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SourceDBType_LocalUDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SourceDBType_LocalUDB.Location = New System.Drawing.Point(12, 39)
        Me.OPT_SourceDBType_LocalUDB.Name = "OPT_SourceDBType_LocalUDB"
        Me.OPT_SourceDBType_LocalUDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SourceDBType_LocalUDB.Size = New System.Drawing.Size(199, 18)
        Me.OPT_SourceDBType_LocalUDB.TabIndex = 1
        Me.OPT_SourceDBType_LocalUDB.TabStop = True
        Me.OPT_SourceDBType_LocalUDB.Tag = "2"
        Me.OPT_SourceDBType_LocalUDB.Text = "Local &User Database"
        Me.OPT_SourceDBType_LocalUDB.UseVisualStyleBackColor = False
        '
        'OPT_SourceDBType_CurrentModel
        '
        Me.OPT_SourceDBType_CurrentModel.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SourceDBType_CurrentModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SourceDBType_CurrentModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SourceDBType_CurrentModel.Location = New System.Drawing.Point(12, 20)
        Me.OPT_SourceDBType_CurrentModel.Name = "OPT_SourceDBType_CurrentModel"
        Me.OPT_SourceDBType_CurrentModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SourceDBType_CurrentModel.Size = New System.Drawing.Size(197, 18)
        Me.OPT_SourceDBType_CurrentModel.TabIndex = 0
        Me.OPT_SourceDBType_CurrentModel.TabStop = True
        Me.OPT_SourceDBType_CurrentModel.Tag = "1"
        Me.OPT_SourceDBType_CurrentModel.Text = "Data From Current &Model"
        Me.OPT_SourceDBType_CurrentModel.UseVisualStyleBackColor = False
        '
        'OPT_SourceDBType_AvailableExt
        '
        Me.OPT_SourceDBType_AvailableExt.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SourceDBType_AvailableExt.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SourceDBType_AvailableExt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SourceDBType_AvailableExt.Location = New System.Drawing.Point(12, 58)
        Me.OPT_SourceDBType_AvailableExt.Name = "OPT_SourceDBType_AvailableExt"
        Me.OPT_SourceDBType_AvailableExt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SourceDBType_AvailableExt.Size = New System.Drawing.Size(167, 18)
        Me.OPT_SourceDBType_AvailableExt.TabIndex = 2
        Me.OPT_SourceDBType_AvailableExt.TabStop = True
        Me.OPT_SourceDBType_AvailableExt.Tag = "0"
        Me.OPT_SourceDBType_AvailableExt.Text = "Currentl&y Available External"
        Me.OPT_SourceDBType_AvailableExt.UseVisualStyleBackColor = False
        '
        'LBL_SourceSectionType
        '
        Me.LBL_SourceSectionType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceSectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceSectionType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceSectionType.Location = New System.Drawing.Point(12, 211)
        Me.LBL_SourceSectionType.Name = "LBL_SourceSectionType"
        Me.LBL_SourceSectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceSectionType.Size = New System.Drawing.Size(113, 13)
        Me.LBL_SourceSectionType.TabIndex = 9
        Me.LBL_SourceSectionType.Text = "Section of Database:"
        '
        'LBL_SourceDBTitle
        '
        Me.LBL_SourceDBTitle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceDBTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_SourceDBTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceDBTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceDBTitle.Location = New System.Drawing.Point(12, 162)
        Me.LBL_SourceDBTitle.Name = "LBL_SourceDBTitle"
        Me.LBL_SourceDBTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceDBTitle.Size = New System.Drawing.Size(293, 31)
        Me.LBL_SourceDBTitle.TabIndex = 8
        '
        'LBL_SourceDBTitleHeader
        '
        Me.LBL_SourceDBTitleHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceDBTitleHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceDBTitleHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceDBTitleHeader.Location = New System.Drawing.Point(12, 148)
        Me.LBL_SourceDBTitleHeader.Name = "LBL_SourceDBTitleHeader"
        Me.LBL_SourceDBTitleHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceDBTitleHeader.Size = New System.Drawing.Size(113, 13)
        Me.LBL_SourceDBTitleHeader.TabIndex = 7
        Me.LBL_SourceDBTitleHeader.Text = "Database Name/Title:"
        '
        'LBL_SourceDBFileName
        '
        Me.LBL_SourceDBFileName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceDBFileName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_SourceDBFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceDBFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceDBFileName.Location = New System.Drawing.Point(12, 113)
        Me.LBL_SourceDBFileName.Name = "LBL_SourceDBFileName"
        Me.LBL_SourceDBFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceDBFileName.Size = New System.Drawing.Size(293, 31)
        Me.LBL_SourceDBFileName.TabIndex = 6
        '
        'LBL_SourceItemsHeader
        '
        Me.LBL_SourceItemsHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceItemsHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceItemsHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceItemsHeader.Location = New System.Drawing.Point(12, 258)
        Me.LBL_SourceItemsHeader.Name = "LBL_SourceItemsHeader"
        Me.LBL_SourceItemsHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceItemsHeader.Size = New System.Drawing.Size(149, 19)
        Me.LBL_SourceItemsHeader.TabIndex = 11
        Me.LBL_SourceItemsHeader.Text = "Items in Data&base Section:"
        '
        'LBL_SourceDBFileNameHeader
        '
        Me.LBL_SourceDBFileNameHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SourceDBFileNameHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SourceDBFileNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SourceDBFileNameHeader.Location = New System.Drawing.Point(12, 99)
        Me.LBL_SourceDBFileNameHeader.Name = "LBL_SourceDBFileNameHeader"
        Me.LBL_SourceDBFileNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SourceDBFileNameHeader.Size = New System.Drawing.Size(69, 16)
        Me.LBL_SourceDBFileNameHeader.TabIndex = 5
        Me.LBL_SourceDBFileNameHeader.Text = "Filename:"
        '
        'BTN_TransferItems_Copy
        '
        Me.BTN_TransferItems_Copy.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TransferItems_Copy.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TransferItems_Copy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TransferItems_Copy.Location = New System.Drawing.Point(338, 288)
        Me.BTN_TransferItems_Copy.Name = "BTN_TransferItems_Copy"
        Me.BTN_TransferItems_Copy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TransferItems_Copy.Size = New System.Drawing.Size(86, 23)
        Me.BTN_TransferItems_Copy.TabIndex = 1
        Me.BTN_TransferItems_Copy.Text = ">>  Copy  >>"
        Me.BTN_TransferItems_Copy.UseVisualStyleBackColor = False
        '
        'FRM_EditDB
        '
        Me.FRM_EditDB.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EditDB.Controls.Add(Me.BTN_SelTarget_All)
        Me.FRM_EditDB.Controls.Add(Me.BTN_SelTarget_None)
        Me.FRM_EditDB.Controls.Add(Me.BTN_DeleteTargetItem)
        Me.FRM_EditDB.Controls.Add(Me.BTN_SelTarget_Invert)
        Me.FRM_EditDB.Controls.Add(Me.CMB_TargetSection)
        Me.FRM_EditDB.Controls.Add(Me.BTN_DeleteSection)
        Me.FRM_EditDB.Controls.Add(Me.LST_TargetDBItems)
        Me.FRM_EditDB.Controls.Add(Me.BTN_DeleteDB)
        Me.FRM_EditDB.Controls.Add(Me.BTN_AddNewDB)
        Me.FRM_EditDB.Controls.Add(Me.BTN_SelectTargetDB)
        Me.FRM_EditDB.Controls.Add(Me.BTN_TargetContent)
        Me.FRM_EditDB.Controls.Add(Me.LBL_ChangingSectionType)
        Me.FRM_EditDB.Controls.Add(Me.LBL_TargetDBFileName)
        Me.FRM_EditDB.Controls.Add(Me.LBL_ChangingDBTitleHeader)
        Me.FRM_EditDB.Controls.Add(Me.LBL_TargetDBTitle)
        Me.FRM_EditDB.Controls.Add(Me.LBL_ChangingDBFileNameHeader)
        Me.FRM_EditDB.Controls.Add(Me.LBL_TargetItemsHeader)
        Me.FRM_EditDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EditDB.Location = New System.Drawing.Point(438, 6)
        Me.FRM_EditDB.Name = "FRM_EditDB"
        Me.FRM_EditDB.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_EditDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EditDB.Size = New System.Drawing.Size(317, 408)
        Me.FRM_EditDB.TabIndex = 3
        Me.FRM_EditDB.TabStop = False
        Me.FRM_EditDB.Text = "Changing Database"
        '
        'BTN_SelTarget_All
        '
        Me.BTN_SelTarget_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelTarget_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelTarget_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelTarget_All.Location = New System.Drawing.Point(12, 371)
        Me.BTN_SelTarget_All.Name = "BTN_SelTarget_All"
        Me.BTN_SelTarget_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelTarget_All.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelTarget_All.TabIndex = 13
        Me.BTN_SelTarget_All.Text = "All"
        Me.BTN_SelTarget_All.UseVisualStyleBackColor = False
        '
        'BTN_SelTarget_None
        '
        Me.BTN_SelTarget_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelTarget_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelTarget_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelTarget_None.Location = New System.Drawing.Point(54, 371)
        Me.BTN_SelTarget_None.Name = "BTN_SelTarget_None"
        Me.BTN_SelTarget_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelTarget_None.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelTarget_None.TabIndex = 14
        Me.BTN_SelTarget_None.Text = "None"
        Me.BTN_SelTarget_None.UseVisualStyleBackColor = False
        '
        'BTN_DeleteTargetItem
        '
        Me.BTN_DeleteTargetItem.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteTargetItem.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteTargetItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteTargetItem.Location = New System.Drawing.Point(217, 374)
        Me.BTN_DeleteTargetItem.Name = "BTN_DeleteTargetItem"
        Me.BTN_DeleteTargetItem.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteTargetItem.Size = New System.Drawing.Size(88, 22)
        Me.BTN_DeleteTargetItem.TabIndex = 16
        Me.BTN_DeleteTargetItem.Text = "Delete Item(s)"
        Me.BTN_DeleteTargetItem.UseVisualStyleBackColor = False
        '
        'BTN_SelTarget_Invert
        '
        Me.BTN_SelTarget_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelTarget_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelTarget_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelTarget_Invert.Location = New System.Drawing.Point(96, 371)
        Me.BTN_SelTarget_Invert.Name = "BTN_SelTarget_Invert"
        Me.BTN_SelTarget_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelTarget_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelTarget_Invert.TabIndex = 15
        Me.BTN_SelTarget_Invert.Text = "Invert"
        Me.BTN_SelTarget_Invert.UseVisualStyleBackColor = False
        '
        'CMB_TargetSection
        '
        Me.CMB_TargetSection.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_TargetSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_TargetSection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TargetSection.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_TargetSection.Location = New System.Drawing.Point(14, 226)
        Me.CMB_TargetSection.Name = "CMB_TargetSection"
        Me.CMB_TargetSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_TargetSection.Size = New System.Drawing.Size(293, 21)
        Me.CMB_TargetSection.TabIndex = 10
        '
        'BTN_DeleteSection
        '
        Me.BTN_DeleteSection.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteSection.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteSection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteSection.Location = New System.Drawing.Point(201, 200)
        Me.BTN_DeleteSection.Name = "BTN_DeleteSection"
        Me.BTN_DeleteSection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteSection.Size = New System.Drawing.Size(105, 21)
        Me.BTN_DeleteSection.TabIndex = 8
        Me.BTN_DeleteSection.Text = "Delete Sect&ion"
        Me.BTN_DeleteSection.UseVisualStyleBackColor = False
        '
        'LST_TargetDBItems
        '
        Me.LST_TargetDBItems.BackColor = System.Drawing.SystemColors.Window
        Me.LST_TargetDBItems.CheckOnClick = True
        Me.LST_TargetDBItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_TargetDBItems.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_TargetDBItems.Location = New System.Drawing.Point(12, 272)
        Me.LST_TargetDBItems.Name = "LST_TargetDBItems"
        Me.LST_TargetDBItems.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_TargetDBItems.SelectedIndexLast = 0
        Me.LST_TargetDBItems.Size = New System.Drawing.Size(293, 79)
        Me.LST_TargetDBItems.TabIndex = 12
        '
        'BTN_DeleteDB
        '
        Me.BTN_DeleteDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DeleteDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DeleteDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DeleteDB.Location = New System.Drawing.Point(91, 74)
        Me.BTN_DeleteDB.Name = "BTN_DeleteDB"
        Me.BTN_DeleteDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DeleteDB.Size = New System.Drawing.Size(142, 21)
        Me.BTN_DeleteDB.TabIndex = 3
        Me.BTN_DeleteDB.Text = "&Delete Database"
        Me.BTN_DeleteDB.UseVisualStyleBackColor = False
        '
        'BTN_AddNewDB
        '
        Me.BTN_AddNewDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddNewDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddNewDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddNewDB.Location = New System.Drawing.Point(91, 48)
        Me.BTN_AddNewDB.Name = "BTN_AddNewDB"
        Me.BTN_AddNewDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddNewDB.Size = New System.Drawing.Size(142, 21)
        Me.BTN_AddNewDB.TabIndex = 1
        Me.BTN_AddNewDB.Text = "Create &New Database..."
        Me.BTN_AddNewDB.UseVisualStyleBackColor = False
        '
        'BTN_SelectTargetDB
        '
        Me.BTN_SelectTargetDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectTargetDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectTargetDB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectTargetDB.Location = New System.Drawing.Point(91, 19)
        Me.BTN_SelectTargetDB.Name = "BTN_SelectTargetDB"
        Me.BTN_SelectTargetDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectTargetDB.Size = New System.Drawing.Size(142, 21)
        Me.BTN_SelectTargetDB.TabIndex = 0
        Me.BTN_SelectTargetDB.Text = "&Select Database to Edit..."
        Me.BTN_SelectTargetDB.UseVisualStyleBackColor = False
        '
        'BTN_TargetContent
        '
        Me.BTN_TargetContent.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_TargetContent.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_TargetContent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_TargetContent.Location = New System.Drawing.Point(252, 51)
        Me.BTN_TargetContent.Name = "BTN_TargetContent"
        Me.BTN_TargetContent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_TargetContent.Size = New System.Drawing.Size(108, 21)
        Me.BTN_TargetContent.TabIndex = 2
        Me.BTN_TargetContent.Text = "Revie&w Content..."
        Me.BTN_TargetContent.UseVisualStyleBackColor = False
        Me.BTN_TargetContent.Visible = False
        '
        'LBL_ChangingSectionType
        '
        Me.LBL_ChangingSectionType.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ChangingSectionType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ChangingSectionType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ChangingSectionType.Location = New System.Drawing.Point(14, 211)
        Me.LBL_ChangingSectionType.Name = "LBL_ChangingSectionType"
        Me.LBL_ChangingSectionType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ChangingSectionType.Size = New System.Drawing.Size(113, 13)
        Me.LBL_ChangingSectionType.TabIndex = 9
        Me.LBL_ChangingSectionType.Text = "Section of Database:"
        '
        'LBL_TargetDBFileName
        '
        Me.LBL_TargetDBFileName.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TargetDBFileName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TargetDBFileName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TargetDBFileName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TargetDBFileName.Location = New System.Drawing.Point(12, 113)
        Me.LBL_TargetDBFileName.Name = "LBL_TargetDBFileName"
        Me.LBL_TargetDBFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TargetDBFileName.Size = New System.Drawing.Size(293, 31)
        Me.LBL_TargetDBFileName.TabIndex = 5
        '
        'LBL_ChangingDBTitleHeader
        '
        Me.LBL_ChangingDBTitleHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ChangingDBTitleHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ChangingDBTitleHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ChangingDBTitleHeader.Location = New System.Drawing.Point(12, 148)
        Me.LBL_ChangingDBTitleHeader.Name = "LBL_ChangingDBTitleHeader"
        Me.LBL_ChangingDBTitleHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ChangingDBTitleHeader.Size = New System.Drawing.Size(113, 13)
        Me.LBL_ChangingDBTitleHeader.TabIndex = 6
        Me.LBL_ChangingDBTitleHeader.Text = "Database Name/Title:"
        '
        'LBL_TargetDBTitle
        '
        Me.LBL_TargetDBTitle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TargetDBTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_TargetDBTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TargetDBTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TargetDBTitle.Location = New System.Drawing.Point(12, 162)
        Me.LBL_TargetDBTitle.Name = "LBL_TargetDBTitle"
        Me.LBL_TargetDBTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TargetDBTitle.Size = New System.Drawing.Size(293, 31)
        Me.LBL_TargetDBTitle.TabIndex = 7
        '
        'LBL_ChangingDBFileNameHeader
        '
        Me.LBL_ChangingDBFileNameHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ChangingDBFileNameHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ChangingDBFileNameHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ChangingDBFileNameHeader.Location = New System.Drawing.Point(12, 99)
        Me.LBL_ChangingDBFileNameHeader.Name = "LBL_ChangingDBFileNameHeader"
        Me.LBL_ChangingDBFileNameHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ChangingDBFileNameHeader.Size = New System.Drawing.Size(69, 16)
        Me.LBL_ChangingDBFileNameHeader.TabIndex = 4
        Me.LBL_ChangingDBFileNameHeader.Text = "Filename:"
        '
        'LBL_TargetItemsHeader
        '
        Me.LBL_TargetItemsHeader.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_TargetItemsHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_TargetItemsHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_TargetItemsHeader.Location = New System.Drawing.Point(12, 258)
        Me.LBL_TargetItemsHeader.Name = "LBL_TargetItemsHeader"
        Me.LBL_TargetItemsHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_TargetItemsHeader.Size = New System.Drawing.Size(149, 19)
        Me.LBL_TargetItemsHeader.TabIndex = 11
        Me.LBL_TargetItemsHeader.Text = "Items in Data&base Section:"
        '
        'cmSameAsParent
        '
        Me.cmSameAsParent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mDatabaseSections})
        Me.cmSameAsParent.Name = "cmSameAsParent"
        Me.cmSameAsParent.Size = New System.Drawing.Size(170, 26)
        '
        'mDatabaseSections
        '
        Me.mDatabaseSections.Name = "mDatabaseSections"
        Me.mDatabaseSections.Size = New System.Drawing.Size(169, 22)
        Me.mDatabaseSections.Text = "Database Sections"
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmSameAsParent
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(10, 485)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(141, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmSameAsParent
        Me.BTN_SameAsParent.TabIndex = 147
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        '
        'mSeparator
        '
        Me.mSeparator.Name = "mSeparator"
        Me.mSeparator.Size = New System.Drawing.Size(219, 6)
        '
        'DBManager_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(794, 515)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Close)
        Me.Controls.Add(Me.TAB_Databases)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DBManager_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Database Manager"
        CType(Me.TAB_Databases, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Databases.ResumeLayout(False)
        Me.TAB_ConnectToDatabase.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.cmEditAvailableList.ResumeLayout(False)
        Me.TAB_CostDatabaseInfo.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.GRD_GlobalMultipliers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Associations.ResumeLayout(False)
        Me.TAB_EditDatabase.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.FRM_SourceDB.ResumeLayout(False)
        Me.FRM_EditDB.ResumeLayout(False)
        Me.cmSameAsParent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
