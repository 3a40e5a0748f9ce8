Partial Class SizingCostDatabase_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SizingCostDatabase_UC))
        Me.PNL_SelectType = New System.Windows.Forms.Panel()
        Me.PIC_LockMouseIcon = New System.Windows.Forms.PictureBox()
        Me.CHK_Lock = New System.Windows.Forms.CheckBox()
        Me.BTN_DurationUnits = New System.Windows.Forms.Button()
        Me.BTN_MultipliersUnits = New System.Windows.Forms.Button()
        Me.TBS_DatabaseObjectType = New System.Windows.Forms.TabControl()
        Me.TAB_Pipes = New System.Windows.Forms.TabPage()
        Me.TAB_Pumps = New System.Windows.Forms.TabPage()
        Me.TAB_ControlValves = New System.Windows.Forms.TabPage()
        Me.TAB_GeneralJunctions = New System.Windows.Forms.TabPage()
        Me.SPL = New System.Windows.Forms.Splitter()
        Me.TIM_Flash = New System.Windows.Forms.Timer(Me.components)
        Me.TT_DiscreteButtons = New System.Windows.Forms.ToolTip(Me.components)
        Me.TIM_ShowLock = New System.Windows.Forms.Timer(Me.components)
        Me.TT_DisableInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.GRD_DBModify = New CodeBase.RENVEVIAGrid()
        Me.PNL_ModifyDB = New CodeBase.AFTPanelXpand()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.FRM_DBModify_Buttons = New System.Windows.Forms.Panel()
        Me.OPT_SetDBModify_All = New System.Windows.Forms.RadioButton()
        Me.OPT_SetDBModify_CollapseAll = New System.Windows.Forms.RadioButton()
        Me.PNL_AssignDB = New CodeBase.AFTPanelXpand()
        Me.PNL_DRDefineControls = New System.Windows.Forms.Panel()
        Me.PNL_DiscreteInfo = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LBL_DiscInfo = New System.Windows.Forms.Label()
        Me.GRD_DBAssignments = New CodeBase.RENVEVIAGrid()
        Me.AftPanel1 = New CodeBase.AFTPanel()
        Me.BTN_AddEDB = New System.Windows.Forms.Button()
        Me.BTN_DBManager = New System.Windows.Forms.Button()
        Me.BTN_AddCDB = New System.Windows.Forms.Button()
        Me.MNU_SizingCDBOptions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PNL_SelectType.SuspendLayout()
        CType(Me.PIC_LockMouseIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TBS_DatabaseObjectType.SuspendLayout()
        CType(Me.GRD_DBModify, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_ModifyDB.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FRM_DBModify_Buttons.SuspendLayout()
        Me.PNL_AssignDB.SuspendLayout()
        Me.PNL_DRDefineControls.SuspendLayout()
        Me.PNL_DiscreteInfo.SuspendLayout()
        CType(Me.GRD_DBAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.AftPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PNL_SelectType
        '
        Me.PNL_SelectType.Controls.Add(Me.PIC_LockMouseIcon)
        Me.PNL_SelectType.Controls.Add(Me.CHK_Lock)
        Me.PNL_SelectType.Controls.Add(Me.BTN_DurationUnits)
        Me.PNL_SelectType.Controls.Add(Me.BTN_MultipliersUnits)
        Me.PNL_SelectType.Controls.Add(Me.TBS_DatabaseObjectType)
        Me.PNL_SelectType.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_SelectType.Location = New System.Drawing.Point(0, 0)
        Me.PNL_SelectType.Name = "PNL_SelectType"
        Me.PNL_SelectType.Size = New System.Drawing.Size(1215, 34)
        Me.PNL_SelectType.TabIndex = 1
        '
        'PIC_LockMouseIcon
        '
        Me.PIC_LockMouseIcon.BackColor = System.Drawing.Color.Transparent
        Me.PIC_LockMouseIcon.Location = New System.Drawing.Point(542, 5)
        Me.PIC_LockMouseIcon.Name = "PIC_LockMouseIcon"
        Me.PIC_LockMouseIcon.Size = New System.Drawing.Size(22, 24)
        Me.PIC_LockMouseIcon.TabIndex = 155
        Me.PIC_LockMouseIcon.TabStop = False
        Me.PIC_LockMouseIcon.Visible = False
        '
        'CHK_Lock
        '
        Me.CHK_Lock.Appearance = System.Windows.Forms.Appearance.Button
        Me.CHK_Lock.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_Lock.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.CHK_Lock.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Info
        Me.CHK_Lock.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.CHK_Lock.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.CHK_Lock.Location = New System.Drawing.Point(356, 6)
        Me.CHK_Lock.Name = "CHK_Lock"
        Me.CHK_Lock.Size = New System.Drawing.Size(22, 24)
        Me.CHK_Lock.TabIndex = 5
        Me.CHK_Lock.UseVisualStyleBackColor = False
        Me.CHK_Lock.Visible = False
        '
        'BTN_DurationUnits
        '
        Me.BTN_DurationUnits.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_DurationUnits.FlatAppearance.BorderSize = 0
        Me.BTN_DurationUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_DurationUnits.Location = New System.Drawing.Point(872, 5)
        Me.BTN_DurationUnits.Name = "BTN_DurationUnits"
        Me.BTN_DurationUnits.Size = New System.Drawing.Size(75, 23)
        Me.BTN_DurationUnits.TabIndex = 2
        Me.BTN_DurationUnits.UseVisualStyleBackColor = False
        '
        'BTN_MultipliersUnits
        '
        Me.BTN_MultipliersUnits.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_MultipliersUnits.FlatAppearance.BorderSize = 0
        Me.BTN_MultipliersUnits.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_MultipliersUnits.Location = New System.Drawing.Point(791, 5)
        Me.BTN_MultipliersUnits.Name = "BTN_MultipliersUnits"
        Me.BTN_MultipliersUnits.Size = New System.Drawing.Size(75, 23)
        Me.BTN_MultipliersUnits.TabIndex = 1
        Me.BTN_MultipliersUnits.UseVisualStyleBackColor = False
        '
        'TBS_DatabaseObjectType
        '
        Me.TBS_DatabaseObjectType.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.TBS_DatabaseObjectType.Controls.Add(Me.TAB_Pipes)
        Me.TBS_DatabaseObjectType.Controls.Add(Me.TAB_Pumps)
        Me.TBS_DatabaseObjectType.Controls.Add(Me.TAB_ControlValves)
        Me.TBS_DatabaseObjectType.Controls.Add(Me.TAB_GeneralJunctions)
        Me.TBS_DatabaseObjectType.Location = New System.Drawing.Point(3, 7)
        Me.TBS_DatabaseObjectType.Multiline = True
        Me.TBS_DatabaseObjectType.Name = "TBS_DatabaseObjectType"
        Me.TBS_DatabaseObjectType.SelectedIndex = 0
        Me.TBS_DatabaseObjectType.Size = New System.Drawing.Size(348, 24)
        Me.TBS_DatabaseObjectType.TabIndex = 0
        '
        'TAB_Pipes
        '
        Me.TAB_Pipes.Location = New System.Drawing.Point(4, 25)
        Me.TAB_Pipes.Name = "TAB_Pipes"
        Me.TAB_Pipes.Size = New System.Drawing.Size(340, 0)
        Me.TAB_Pipes.TabIndex = 0
        Me.TAB_Pipes.Text = "Pipes"
        Me.TAB_Pipes.UseVisualStyleBackColor = True
        '
        'TAB_Pumps
        '
        Me.TAB_Pumps.Location = New System.Drawing.Point(4, 25)
        Me.TAB_Pumps.Name = "TAB_Pumps"
        Me.TAB_Pumps.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_Pumps.Size = New System.Drawing.Size(340, 0)
        Me.TAB_Pumps.TabIndex = 1
        Me.TAB_Pumps.Text = "Pumps"
        Me.TAB_Pumps.UseVisualStyleBackColor = True
        '
        'TAB_ControlValves
        '
        Me.TAB_ControlValves.Location = New System.Drawing.Point(4, 25)
        Me.TAB_ControlValves.Name = "TAB_ControlValves"
        Me.TAB_ControlValves.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_ControlValves.Size = New System.Drawing.Size(340, 0)
        Me.TAB_ControlValves.TabIndex = 2
        Me.TAB_ControlValves.Text = "Control Valves"
        Me.TAB_ControlValves.UseVisualStyleBackColor = True
        '
        'TAB_GeneralJunctions
        '
        Me.TAB_GeneralJunctions.Location = New System.Drawing.Point(4, 25)
        Me.TAB_GeneralJunctions.Name = "TAB_GeneralJunctions"
        Me.TAB_GeneralJunctions.Padding = New System.Windows.Forms.Padding(3)
        Me.TAB_GeneralJunctions.Size = New System.Drawing.Size(340, 0)
        Me.TAB_GeneralJunctions.TabIndex = 3
        Me.TAB_GeneralJunctions.Text = "General Junctions"
        Me.TAB_GeneralJunctions.UseVisualStyleBackColor = True
        '
        'SPL
        '
        Me.SPL.Dock = System.Windows.Forms.DockStyle.Top
        Me.SPL.Location = New System.Drawing.Point(0, 223)
        Me.SPL.Name = "SPL"
        Me.SPL.Size = New System.Drawing.Size(1215, 5)
        Me.SPL.TabIndex = 4
        Me.SPL.TabStop = False
        '
        'TIM_Flash
        '
        Me.TIM_Flash.Enabled = True
        Me.TIM_Flash.Interval = 500
        '
        'TIM_ShowLock
        '
        Me.TIM_ShowLock.Interval = 50
        '
        'GRD_DBModify
        '
        Me.GRD_DBModify.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_DBModify.AutoResize = True
        Me.GRD_DBModify.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_DBModify.ColumnInfo = resources.GetString("GRD_DBModify.ColumnInfo")
        Me.GRD_DBModify.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DBModify.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_DBModify.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_DBModify.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DBModify.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_DBModify.GridCollapsed = True
        Me.GRD_DBModify.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_DBModify.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DBModify.Location = New System.Drawing.Point(0, 0)
        Me.GRD_DBModify.MouseDownCol = 0
        Me.GRD_DBModify.MouseDownRow = 0
        Me.GRD_DBModify.Name = "GRD_DBModify"
        Me.GRD_DBModify.NodeClosedPicture = Nothing
        Me.GRD_DBModify.NodeOpenPicture = Nothing
        Me.GRD_DBModify.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_DBModify.OutlineCol = 0
        Me.GRD_DBModify.Rows = 101
        Me.GRD_DBModify.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ScrollByRowColumn
        Me.GRD_DBModify.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GRD_DBModify.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_DBModify.ShowCellLabels = True
        Me.GRD_DBModify.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_DBModify.Size = New System.Drawing.Size(1213, 352)
        Me.GRD_DBModify.StyleInfo = resources.GetString("GRD_DBModify.StyleInfo")
        Me.GRD_DBModify.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_DBModify.TabIndex = 1
        Me.TT_DisableInfo.SetToolTip(Me.GRD_DBModify, "There are no pipes in this group. Modifiers are not applicable.")
        Me.GRD_DBModify.Tree.Column = 0
        Me.GRD_DBModify.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_DBModify.TreeColor = System.Drawing.Color.DarkGray
        '
        'PNL_ModifyDB
        '
        Me.PNL_ModifyDB.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PNL_ModifyDB.BackColor = System.Drawing.Color.Bisque
        Me.PNL_ModifyDB.BorderBottom = True
        Me.PNL_ModifyDB.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.PNL_ModifyDB.BorderLeft = True
        Me.PNL_ModifyDB.BorderRight = True
        Me.PNL_ModifyDB.BorderTop = True
        Me.PNL_ModifyDB.BorderUnderHeader = True
        Me.PNL_ModifyDB.Caption = "Modify Cost Calculations on Pipes"
        Me.PNL_ModifyDB.CollapsedImage = My.Resources.Resources.chevrondown
        Me.PNL_ModifyDB.Controls.Add(Me.Panel1)
        Me.PNL_ModifyDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_ModifyDB.ExpandedHeight = 406
        Me.PNL_ModifyDB.ExpandedImage = My.Resources.Resources.chevronup
        Me.PNL_ModifyDB.ExpandToFillContainer = False
        Me.PNL_ModifyDB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PNL_ModifyDB.ForeColor = System.Drawing.Color.Black
        Me.PNL_ModifyDB.HasHeader = True
        Me.PNL_ModifyDB.HeaderHeight = 27
        Me.PNL_ModifyDB.HeightMax = 0
        Me.PNL_ModifyDB.HeightMin = 0
        Me.PNL_ModifyDB.IsExpanded = True
        Me.PNL_ModifyDB.Location = New System.Drawing.Point(0, 228)
        Me.PNL_ModifyDB.Name = "PNL_ModifyDB"
        Me.PNL_ModifyDB.Padding = New System.Windows.Forms.Padding(1)
        Me.PNL_ModifyDB.Size = New System.Drawing.Size(1215, 406)
        Me.PNL_ModifyDB.TabIndex = 3
        Me.PNL_ModifyDB.Text = "AFTPanelXPand"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.GRD_DBModify)
        Me.Panel1.Controls.Add(Me.FRM_DBModify_Buttons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(1, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1213, 379)
        Me.Panel1.TabIndex = 1
        '
        'FRM_DBModify_Buttons
        '
        Me.FRM_DBModify_Buttons.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DBModify_Buttons.Controls.Add(Me.OPT_SetDBModify_All)
        Me.FRM_DBModify_Buttons.Controls.Add(Me.OPT_SetDBModify_CollapseAll)
        Me.FRM_DBModify_Buttons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.FRM_DBModify_Buttons.Location = New System.Drawing.Point(0, 352)
        Me.FRM_DBModify_Buttons.Margin = New System.Windows.Forms.Padding(2)
        Me.FRM_DBModify_Buttons.Name = "FRM_DBModify_Buttons"
        Me.FRM_DBModify_Buttons.Size = New System.Drawing.Size(1213, 27)
        Me.FRM_DBModify_Buttons.TabIndex = 2
        '
        'OPT_SetDBModify_All
        '
        Me.OPT_SetDBModify_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_SetDBModify_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SetDBModify_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SetDBModify_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SetDBModify_All.Image = CType(resources.GetObject("OPT_SetDBModify_All.Image"), System.Drawing.Image)
        Me.OPT_SetDBModify_All.Location = New System.Drawing.Point(4, 3)
        Me.OPT_SetDBModify_All.Margin = New System.Windows.Forms.Padding(2)
        Me.OPT_SetDBModify_All.Name = "OPT_SetDBModify_All"
        Me.OPT_SetDBModify_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SetDBModify_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_SetDBModify_All.TabIndex = 0
        Me.OPT_SetDBModify_All.Tag = "0"
        Me.OPT_SetDBModify_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_SetDBModify_All.UseVisualStyleBackColor = False
        '
        'OPT_SetDBModify_CollapseAll
        '
        Me.OPT_SetDBModify_CollapseAll.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_SetDBModify_CollapseAll.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SetDBModify_CollapseAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SetDBModify_CollapseAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SetDBModify_CollapseAll.Image = CType(resources.GetObject("OPT_SetDBModify_CollapseAll.Image"), System.Drawing.Image)
        Me.OPT_SetDBModify_CollapseAll.Location = New System.Drawing.Point(26, 3)
        Me.OPT_SetDBModify_CollapseAll.Margin = New System.Windows.Forms.Padding(2)
        Me.OPT_SetDBModify_CollapseAll.Name = "OPT_SetDBModify_CollapseAll"
        Me.OPT_SetDBModify_CollapseAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SetDBModify_CollapseAll.Size = New System.Drawing.Size(22, 22)
        Me.OPT_SetDBModify_CollapseAll.TabIndex = 1
        Me.OPT_SetDBModify_CollapseAll.Tag = "1"
        Me.OPT_SetDBModify_CollapseAll.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_SetDBModify_CollapseAll.UseVisualStyleBackColor = False
        '
        'PNL_AssignDB
        '
        Me.PNL_AssignDB.BackColor = System.Drawing.Color.Bisque
        Me.PNL_AssignDB.BorderBottom = True
        Me.PNL_AssignDB.BorderColor = System.Drawing.SystemColors.ButtonShadow
        Me.PNL_AssignDB.BorderLeft = True
        Me.PNL_AssignDB.BorderRight = True
        Me.PNL_AssignDB.BorderTop = True
        Me.PNL_AssignDB.BorderUnderHeader = True
        Me.PNL_AssignDB.Caption = "Assign Cost Libraries to Pipes"
        Me.PNL_AssignDB.CollapsedImage = My.Resources.Resources.chevrondown
        Me.PNL_AssignDB.Controls.Add(Me.PNL_DRDefineControls)
        Me.PNL_AssignDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_AssignDB.ExpandedHeight = 189
        Me.PNL_AssignDB.ExpandedImage = My.Resources.Resources.chevronup
        Me.PNL_AssignDB.ExpandToFillContainer = False
        Me.PNL_AssignDB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PNL_AssignDB.ForeColor = System.Drawing.Color.Black
        Me.PNL_AssignDB.HasHeader = True
        Me.PNL_AssignDB.HeaderHeight = 27
        Me.PNL_AssignDB.HeightMax = 0
        Me.PNL_AssignDB.HeightMin = 0
        Me.PNL_AssignDB.IsExpanded = True
        Me.PNL_AssignDB.Location = New System.Drawing.Point(0, 34)
        Me.PNL_AssignDB.Name = "PNL_AssignDB"
        Me.PNL_AssignDB.Padding = New System.Windows.Forms.Padding(1)
        Me.PNL_AssignDB.Size = New System.Drawing.Size(1215, 189)
        Me.PNL_AssignDB.TabIndex = 2
        Me.PNL_AssignDB.Text = "AFTPanelXPand"
        '
        'PNL_DRDefineControls
        '
        Me.PNL_DRDefineControls.Controls.Add(Me.PNL_DiscreteInfo)
        Me.PNL_DRDefineControls.Controls.Add(Me.GRD_DBAssignments)
        Me.PNL_DRDefineControls.Controls.Add(Me.AftPanel1)
        Me.PNL_DRDefineControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_DRDefineControls.Location = New System.Drawing.Point(1, 26)
        Me.PNL_DRDefineControls.Name = "PNL_DRDefineControls"
        Me.PNL_DRDefineControls.Size = New System.Drawing.Size(1213, 162)
        Me.PNL_DRDefineControls.TabIndex = 1
        '
        'PNL_DiscreteInfo
        '
        Me.PNL_DiscreteInfo.BackColor = System.Drawing.SystemColors.Control
        Me.PNL_DiscreteInfo.Controls.Add(Me.Label2)
        Me.PNL_DiscreteInfo.Controls.Add(Me.LBL_DiscInfo)
        Me.PNL_DiscreteInfo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_DiscreteInfo.Location = New System.Drawing.Point(0, 136)
        Me.PNL_DiscreteInfo.Name = "PNL_DiscreteInfo"
        Me.PNL_DiscreteInfo.Size = New System.Drawing.Size(1213, 26)
        Me.PNL_DiscreteInfo.TabIndex = 3
        Me.PNL_DiscreteInfo.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(5, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(207, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "(C) = Scale Tables Treated as Continuous"
        Me.Label2.Visible = False
        '
        'LBL_DiscInfo
        '
        Me.LBL_DiscInfo.AutoSize = True
        Me.LBL_DiscInfo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_DiscInfo.Location = New System.Drawing.Point(5, 6)
        Me.LBL_DiscInfo.Name = "LBL_DiscInfo"
        Me.LBL_DiscInfo.Size = New System.Drawing.Size(192, 13)
        Me.LBL_DiscInfo.TabIndex = 0
        Me.LBL_DiscInfo.Text = "(D) = Scale Tables Treated as Discrete"
        '
        'GRD_DBAssignments
        '
        Me.GRD_DBAssignments.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_DBAssignments.AutoResize = True
        Me.GRD_DBAssignments.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_DBAssignments.ColumnInfo = resources.GetString("GRD_DBAssignments.ColumnInfo")
        Me.GRD_DBAssignments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_DBAssignments.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_DBAssignments.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_DBAssignments.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_DBAssignments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_DBAssignments.GridCollapsed = True
        Me.GRD_DBAssignments.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_DBAssignments.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_DBAssignments.Location = New System.Drawing.Point(0, 45)
        Me.GRD_DBAssignments.MouseDownCol = 0
        Me.GRD_DBAssignments.MouseDownRow = 0
        Me.GRD_DBAssignments.Name = "GRD_DBAssignments"
        Me.GRD_DBAssignments.NodeClosedPicture = Nothing
        Me.GRD_DBAssignments.NodeOpenPicture = Nothing
        Me.GRD_DBAssignments.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_DBAssignments.OutlineCol = 0
        Me.GRD_DBAssignments.Rows = 101
        Me.GRD_DBAssignments.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.ScrollByRowColumn
        Me.GRD_DBAssignments.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GRD_DBAssignments.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_DBAssignments.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_DBAssignments.Size = New System.Drawing.Size(1213, 117)
        Me.GRD_DBAssignments.StyleInfo = resources.GetString("GRD_DBAssignments.StyleInfo")
        Me.GRD_DBAssignments.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_DBAssignments.TabIndex = 1
        Me.GRD_DBAssignments.Tree.Column = 0
        Me.GRD_DBAssignments.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_DBAssignments.TreeColor = System.Drawing.Color.DarkGray
        Me.GRD_DBAssignments.WordWrap = True
        '
        'AftPanel1
        '
        Me.AftPanel1.BackColor = System.Drawing.SystemColors.Control
        Me.AftPanel1.BorderColorDark = System.Drawing.SystemColors.ControlDark
        Me.AftPanel1.BorderColorLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.BorderShowLeft = False
        Me.AftPanel1.BorderShowRight = False
        Me.AftPanel1.BorderShowTop = False
        Me.AftPanel1.Caption = ""
        Me.AftPanel1.Controls.Add(Me.BTN_AddEDB)
        Me.AftPanel1.Controls.Add(Me.BTN_DBManager)
        Me.AftPanel1.Controls.Add(Me.BTN_AddCDB)
        Me.AftPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.AftPanel1.GradientAngle = 90.0!
        Me.AftPanel1.GradientButtonHoverDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonHoverLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalDark = System.Drawing.SystemColors.Control
        Me.AftPanel1.GradientButtonNormalLight = System.Drawing.SystemColors.Control
        Me.AftPanel1.Location = New System.Drawing.Point(0, 0)
        Me.AftPanel1.Name = "AftPanel1"
        Me.AftPanel1.Size = New System.Drawing.Size(1213, 45)
        Me.AftPanel1.TabIndex = 2
        Me.AftPanel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BTN_AddEDB
        '
        Me.BTN_AddEDB.AutoSize = True
        Me.BTN_AddEDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddEDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddEDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_AddEDB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AddEDB.Image = CType(resources.GetObject("BTN_AddEDB.Image"), System.Drawing.Image)
        Me.BTN_AddEDB.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_AddEDB.Location = New System.Drawing.Point(130, 4)
        Me.BTN_AddEDB.Name = "BTN_AddEDB"
        Me.BTN_AddEDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddEDB.Size = New System.Drawing.Size(165, 36)
        Me.BTN_AddEDB.TabIndex = 5
        Me.BTN_AddEDB.Text = "Edit Energy Cost Libaries..."
        Me.BTN_AddEDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_AddEDB.UseVisualStyleBackColor = False
        '
        'BTN_DBManager
        '
        Me.BTN_DBManager.AutoSize = True
        Me.BTN_DBManager.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DBManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DBManager.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_DBManager.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_DBManager.Image = CType(resources.GetObject("BTN_DBManager.Image"), System.Drawing.Image)
        Me.BTN_DBManager.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_DBManager.Location = New System.Drawing.Point(270, 4)
        Me.BTN_DBManager.Name = "BTN_DBManager"
        Me.BTN_DBManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DBManager.Size = New System.Drawing.Size(124, 36)
        Me.BTN_DBManager.TabIndex = 4
        Me.BTN_DBManager.Text = "Library Manager..."
        Me.BTN_DBManager.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_DBManager.UseVisualStyleBackColor = False
        '
        'BTN_AddCDB
        '
        Me.BTN_AddCDB.AutoSize = True
        Me.BTN_AddCDB.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddCDB.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddCDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_AddCDB.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AddCDB.Image = CType(resources.GetObject("BTN_AddCDB.Image"), System.Drawing.Image)
        Me.BTN_AddCDB.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BTN_AddCDB.Location = New System.Drawing.Point(4, 4)
        Me.BTN_AddCDB.Name = "BTN_AddCDB"
        Me.BTN_AddCDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddCDB.Size = New System.Drawing.Size(128, 36)
        Me.BTN_AddCDB.TabIndex = 3
        Me.BTN_AddCDB.Text = "Edit Cost Libraries..."
        Me.BTN_AddCDB.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.BTN_AddCDB.UseVisualStyleBackColor = False
        '
        'MNU_SizingCDBOptions
        '
        Me.MNU_SizingCDBOptions.Name = "MNU_SizingCDBOptions"
        Me.MNU_SizingCDBOptions.Size = New System.Drawing.Size(61, 4)
        '
        'SizingCostDatabase_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.Controls.Add(Me.PNL_ModifyDB)
        Me.Controls.Add(Me.SPL)
        Me.Controls.Add(Me.PNL_AssignDB)
        Me.Controls.Add(Me.PNL_SelectType)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SizingCostDatabase_UC"
        Me.Size = New System.Drawing.Size(1215, 634)
        Me.PNL_SelectType.ResumeLayout(False)
        CType(Me.PIC_LockMouseIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TBS_DatabaseObjectType.ResumeLayout(False)
        CType(Me.GRD_DBModify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_ModifyDB.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.FRM_DBModify_Buttons.ResumeLayout(False)
        Me.PNL_AssignDB.ResumeLayout(False)
        Me.PNL_DRDefineControls.ResumeLayout(False)
        Me.PNL_DiscreteInfo.ResumeLayout(False)
        Me.PNL_DiscreteInfo.PerformLayout()
        CType(Me.GRD_DBAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.AftPanel1.ResumeLayout(False)
        Me.AftPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
