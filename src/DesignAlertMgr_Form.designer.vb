Partial Class DesignAlertMgr_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DesignAlertMgr_Form))
        Me.FRM_ExistingDAs = New System.Windows.Forms.GroupBox()
        Me.ToolStrip_DAOptions = New System.Windows.Forms.ToolStrip()
        Me.BTN_CreateDesignAlert = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.BTN_MoveUpInList = New System.Windows.Forms.ToolStripButton()
        Me.BTN_MoveDownInList = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.BTN_DuplicateAlert = New System.Windows.Forms.ToolStripButton()
        Me.BTN_DeleteDesignAlert = New System.Windows.Forms.ToolStripButton()
        Me.BTN_DeleteAllAlerts = New System.Windows.Forms.ToolStripButton()
        Me.Tree_ExistingDAs = New DevExpress.XtraTreeList.TreeList()
        Me.cl_AlertObject = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_AlertName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_AlertParam = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_NumObjs = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cl_ObjPic = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.FRA_ShowPipes = New System.Windows.Forms.GroupBox()
        Me.Search_LSTShowPipesJcts = New DevExpress.XtraEditors.SearchControl()
        Me.OPT_DisplayPipes_Selected = New System.Windows.Forms.RadioButton()
        Me.OPT_DisplayPipes_All = New System.Windows.Forms.RadioButton()
        Me.BTN_SelectPipes_None = New System.Windows.Forms.Button()
        Me.LST_ShowPipesJcts = New CodeBase.RENVEVIACheckedListBox()
        Me.BTN_SelectPipes_All = New System.Windows.Forms.Button()
        Me.BTN_SelectSpecialPipes = New System.Windows.Forms.Button()
        Me.BTN_SelectPipes_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectPipes_Workspace = New System.Windows.Forms.Button()
        Me.LBL_PipeCount = New System.Windows.Forms.Label()
        Me.FRM_EditDA = New System.Windows.Forms.GroupBox()
        Me.CMB_ParamRange = New System.Windows.Forms.ComboBox()
        Me.LBL_AlertValue = New System.Windows.Forms.Label()
        Me.CMB_DAObjectType = New CodeBase.RENVEVIAComboBox()
        Me.LBL_ObjectType = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CMB_DAUnits = New CodeBase.UnitComboBox()
        Me.TXT_DAValue = New System.Windows.Forms.TextBox()
        Me.CMB_AvailableDA = New CodeBase.RENVEVIAComboBox()
        Me.TXT_DAName = New System.Windows.Forms.TextBox()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.cmData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mMoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.mLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.FRM_NewDesignAlert = New System.Windows.Forms.GroupBox()
        Me.CMB_OutputParamRange = New System.Windows.Forms.ComboBox()
        Me.LBL_OutputParamValue = New System.Windows.Forms.Label()
        Me.LBL_OutputParamName = New System.Windows.Forms.Label()
        Me.TXT_OutputDAName = New System.Windows.Forms.TextBox()
        Me.LBL_OutputDAName = New System.Windows.Forms.Label()
        Me.TXT_OutputValue = New System.Windows.Forms.TextBox()
        Me.CMB_OutputUnits = New CodeBase.UnitComboBox()
        Me.BTN_SaveAlertsToFile = New System.Windows.Forms.Button()
        Me.BTN_LoadAlertsFromFile = New System.Windows.Forms.Button()
        Me.CHK_UpdateParam = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Tree_ExistingDAs_ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
        Me.FRM_ExistingDAs.SuspendLayout()
        Me.ToolStrip_DAOptions.SuspendLayout()
        CType(Me.Tree_ExistingDAs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRA_ShowPipes.SuspendLayout()
        CType(Me.Search_LSTShowPipesJcts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_EditDA.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.FRM_NewDesignAlert.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_ExistingDAs
        '
        Me.FRM_ExistingDAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FRM_ExistingDAs.Controls.Add(Me.ToolStrip_DAOptions)
        Me.FRM_ExistingDAs.Controls.Add(Me.Tree_ExistingDAs)
        Me.FRM_ExistingDAs.Location = New System.Drawing.Point(15, 12)
        Me.FRM_ExistingDAs.Name = "FRM_ExistingDAs"
        Me.FRM_ExistingDAs.Size = New System.Drawing.Size(374, 271)
        Me.FRM_ExistingDAs.TabIndex = 0
        Me.FRM_ExistingDAs.TabStop = False
        Me.FRM_ExistingDAs.Text = "Existing Design Alerts"
        Me.ToolTip1.SetToolTip(Me.FRM_ExistingDAs, "Design Alerts and their parameter settings are global and can be applied in any s" &
        "cenario.")
        '
        'ToolStrip_DAOptions
        '
        Me.ToolStrip_DAOptions.AutoSize = False
        Me.ToolStrip_DAOptions.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip_DAOptions.CanOverflow = False
        Me.ToolStrip_DAOptions.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip_DAOptions.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_DAOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BTN_CreateDesignAlert, Me.ToolStripSeparator3, Me.BTN_MoveUpInList, Me.BTN_MoveDownInList, Me.ToolStripSeparator4, Me.BTN_DuplicateAlert, Me.BTN_DeleteDesignAlert, Me.BTN_DeleteAllAlerts})
        Me.ToolStrip_DAOptions.Location = New System.Drawing.Point(6, 16)
        Me.ToolStrip_DAOptions.Name = "ToolStrip_DAOptions"
        Me.ToolStrip_DAOptions.Size = New System.Drawing.Size(156, 23)
        Me.ToolStrip_DAOptions.TabIndex = 10
        Me.ToolStrip_DAOptions.Text = "ToolStrip1"
        '
        'BTN_CreateDesignAlert
        '
        Me.BTN_CreateDesignAlert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_CreateDesignAlert.Image = My.Resources.Resources.aft16_plusgreen
        Me.BTN_CreateDesignAlert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_CreateDesignAlert.Name = "BTN_CreateDesignAlert"
        Me.BTN_CreateDesignAlert.Size = New System.Drawing.Size(23, 20)
        Me.BTN_CreateDesignAlert.Text = "ToolStripButton1"
        Me.BTN_CreateDesignAlert.ToolTipText = "New Design Alert"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 23)
        '
        'BTN_MoveUpInList
        '
        Me.BTN_MoveUpInList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_MoveUpInList.Enabled = False
        Me.BTN_MoveUpInList.Image = My.Resources.Resources.aft16_Arrowblueup
        Me.BTN_MoveUpInList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_MoveUpInList.Name = "BTN_MoveUpInList"
        Me.BTN_MoveUpInList.Size = New System.Drawing.Size(23, 20)
        Me.BTN_MoveUpInList.Text = "ToolStripButton1"
        Me.BTN_MoveUpInList.ToolTipText = "Move Alert Up In List"
        '
        'BTN_MoveDownInList
        '
        Me.BTN_MoveDownInList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_MoveDownInList.Enabled = False
        Me.BTN_MoveDownInList.Image = My.Resources.Resources.aft16_Arrowbluedown
        Me.BTN_MoveDownInList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_MoveDownInList.Name = "BTN_MoveDownInList"
        Me.BTN_MoveDownInList.Size = New System.Drawing.Size(23, 20)
        Me.BTN_MoveDownInList.Text = "ToolStripButton2"
        Me.BTN_MoveDownInList.ToolTipText = "Move Alert Down In List"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 23)
        '
        'BTN_DuplicateAlert
        '
        Me.BTN_DuplicateAlert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_DuplicateAlert.Enabled = False
        Me.BTN_DuplicateAlert.Image = My.Resources.Resources.aft16_Copy
        Me.BTN_DuplicateAlert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_DuplicateAlert.Name = "BTN_DuplicateAlert"
        Me.BTN_DuplicateAlert.Size = New System.Drawing.Size(23, 20)
        Me.BTN_DuplicateAlert.Text = "ToolStripButton3"
        Me.BTN_DuplicateAlert.ToolTipText = "Duplicate Alert"
        '
        'BTN_DeleteDesignAlert
        '
        Me.BTN_DeleteDesignAlert.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_DeleteDesignAlert.Enabled = False
        Me.BTN_DeleteDesignAlert.Image = My.Resources.Resources.aft16_Delete
        Me.BTN_DeleteDesignAlert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_DeleteDesignAlert.Name = "BTN_DeleteDesignAlert"
        Me.BTN_DeleteDesignAlert.Size = New System.Drawing.Size(23, 20)
        Me.BTN_DeleteDesignAlert.Text = "Delete Alert"
        '
        'BTN_DeleteAllAlerts
        '
        Me.BTN_DeleteAllAlerts.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BTN_DeleteAllAlerts.Image = My.Resources.Resources.aft16_Eraser
        Me.BTN_DeleteAllAlerts.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BTN_DeleteAllAlerts.Name = "BTN_DeleteAllAlerts"
        Me.BTN_DeleteAllAlerts.Size = New System.Drawing.Size(23, 20)
        Me.BTN_DeleteAllAlerts.Text = "Delete All Alerts"
        '
        'Tree_ExistingDAs
        '
        Me.Tree_ExistingDAs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Tree_ExistingDAs.Appearance.FocusedCell.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.Tree_ExistingDAs.Appearance.FocusedCell.Options.UseBackColor = True
        Me.Tree_ExistingDAs.Appearance.FocusedRow.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Tree_ExistingDAs.Appearance.FocusedRow.Options.UseBackColor = True
        Me.Tree_ExistingDAs.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.cl_AlertObject, Me.cl_AlertName, Me.cl_AlertParam, Me.cl_NumObjs, Me.cl_ObjPic})
        Me.Tree_ExistingDAs.Location = New System.Drawing.Point(6, 39)
        Me.Tree_ExistingDAs.Name = "Tree_ExistingDAs"
        Me.Tree_ExistingDAs.OptionsBehavior.Editable = False
        Me.Tree_ExistingDAs.OptionsBehavior.ResizeNodes = False
        Me.Tree_ExistingDAs.OptionsCustomization.AllowColumnMoving = False
        Me.Tree_ExistingDAs.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.Tree_ExistingDAs.OptionsSelection.KeepSelectedOnClick = True
        Me.Tree_ExistingDAs.OptionsSelection.MultiSelect = True
        Me.Tree_ExistingDAs.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.Tree_ExistingDAs.OptionsView.ShowButtons = False
        Me.Tree_ExistingDAs.OptionsView.ShowFirstLines = False
        Me.Tree_ExistingDAs.OptionsView.ShowHorzLines = False
        Me.Tree_ExistingDAs.OptionsView.ShowIndicator = False
        Me.Tree_ExistingDAs.OptionsView.ShowRoot = False
        Me.Tree_ExistingDAs.OptionsView.ShowVertLines = False
        Me.Tree_ExistingDAs.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemImageEdit1, Me.RepositoryItemPictureEdit1})
        Me.Tree_ExistingDAs.Size = New System.Drawing.Size(359, 226)
        Me.Tree_ExistingDAs.TabIndex = 9
        '
        'cl_AlertObject
        '
        Me.cl_AlertObject.Caption = "Alert Object"
        Me.cl_AlertObject.FieldName = "Alert Object"
        Me.cl_AlertObject.Name = "cl_AlertObject"
        '
        'cl_AlertName
        '
        Me.cl_AlertName.Caption = "Name"
        Me.cl_AlertName.FieldName = "Name"
        Me.cl_AlertName.Name = "cl_AlertName"
        Me.cl_AlertName.OptionsFilter.AllowFilter = False
        Me.cl_AlertName.Visible = True
        Me.cl_AlertName.VisibleIndex = 1
        Me.cl_AlertName.Width = 125
        '
        'cl_AlertParam
        '
        Me.cl_AlertParam.Caption = "Parameter"
        Me.cl_AlertParam.FieldName = "Parameter"
        Me.cl_AlertParam.Name = "cl_AlertParam"
        Me.cl_AlertParam.OptionsFilter.AllowFilter = False
        Me.cl_AlertParam.Visible = True
        Me.cl_AlertParam.VisibleIndex = 2
        Me.cl_AlertParam.Width = 163
        '
        'cl_NumObjs
        '
        Me.cl_NumObjs.Caption = "# Objects"
        Me.cl_NumObjs.FieldName = "# Objects"
        Me.cl_NumObjs.Name = "cl_NumObjs"
        Me.cl_NumObjs.Width = 60
        '
        'cl_ObjPic
        '
        Me.cl_ObjPic.Caption = "Type"
        Me.cl_ObjPic.ColumnEdit = Me.RepositoryItemPictureEdit1
        Me.cl_ObjPic.FieldName = "Type"
        Me.cl_ObjPic.MaxWidth = 40
        Me.cl_ObjPic.Name = "cl_ObjPic"
        Me.cl_ObjPic.OptionsColumn.AllowSize = False
        Me.cl_ObjPic.Visible = True
        Me.cl_ObjPic.VisibleIndex = 0
        Me.cl_ObjPic.Width = 40
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        '
        'RepositoryItemImageEdit1
        '
        Me.RepositoryItemImageEdit1.AutoHeight = False
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph)})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'FRA_ShowPipes
        '
        Me.FRA_ShowPipes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FRA_ShowPipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_ShowPipes.Controls.Add(Me.Search_LSTShowPipesJcts)
        Me.FRA_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_Selected)
        Me.FRA_ShowPipes.Controls.Add(Me.OPT_DisplayPipes_All)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_None)
        Me.FRA_ShowPipes.Controls.Add(Me.LST_ShowPipesJcts)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_All)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectSpecialPipes)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Invert)
        Me.FRA_ShowPipes.Controls.Add(Me.BTN_SelectPipes_Workspace)
        Me.FRA_ShowPipes.Controls.Add(Me.LBL_PipeCount)
        Me.FRA_ShowPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_ShowPipes.Location = New System.Drawing.Point(399, 12)
        Me.FRA_ShowPipes.Name = "FRA_ShowPipes"
        Me.FRA_ShowPipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_ShowPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_ShowPipes.Size = New System.Drawing.Size(263, 430)
        Me.FRA_ShowPipes.TabIndex = 6
        Me.FRA_ShowPipes.TabStop = False
        Me.FRA_ShowPipes.Text = "Pipes in Design Alert"
        Me.ToolTip1.SetToolTip(Me.FRA_ShowPipes, "Alert object selections are scenario-specific and only apply to the active scena" &
        "rio.")
        '
        'Search_LSTShowPipesJcts
        '
        Me.Search_LSTShowPipesJcts.Location = New System.Drawing.Point(11, 18)
        Me.Search_LSTShowPipesJcts.Name = "Search_LSTShowPipesJcts"
        Me.Search_LSTShowPipesJcts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Repository.ClearButton(), New DevExpress.XtraEditors.Repository.SearchButton()})
        Me.Search_LSTShowPipesJcts.Properties.DropDownRows = 1
        Me.Search_LSTShowPipesJcts.Properties.NullValuePrompt = "<Filter>"
        Me.Search_LSTShowPipesJcts.Size = New System.Drawing.Size(244, 20)
        Me.Search_LSTShowPipesJcts.TabIndex = 155
        '
        'OPT_DisplayPipes_Selected
        '
        Me.OPT_DisplayPipes_Selected.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayPipes_Selected.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_Selected.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_Selected.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_Selected.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_Selected.Image = CType(resources.GetObject("OPT_DisplayPipes_Selected.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_Selected.Location = New System.Drawing.Point(33, 403)
        Me.OPT_DisplayPipes_Selected.Name = "OPT_DisplayPipes_Selected"
        Me.OPT_DisplayPipes_Selected.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_Selected.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_Selected.TabIndex = 7
        Me.OPT_DisplayPipes_Selected.Tag = "1"
        Me.OPT_DisplayPipes_Selected.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayPipes_Selected.UseVisualStyleBackColor = False
        '
        'OPT_DisplayPipes_All
        '
        Me.OPT_DisplayPipes_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OPT_DisplayPipes_All.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_DisplayPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_DisplayPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_DisplayPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_DisplayPipes_All.Image = CType(resources.GetObject("OPT_DisplayPipes_All.Image"), System.Drawing.Image)
        Me.OPT_DisplayPipes_All.Location = New System.Drawing.Point(11, 403)
        Me.OPT_DisplayPipes_All.Name = "OPT_DisplayPipes_All"
        Me.OPT_DisplayPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_DisplayPipes_All.Size = New System.Drawing.Size(22, 22)
        Me.OPT_DisplayPipes_All.TabIndex = 6
        Me.OPT_DisplayPipes_All.Tag = "0"
        Me.OPT_DisplayPipes_All.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.OPT_DisplayPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_None
        '
        Me.BTN_SelectPipes_None.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipes_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_None.Location = New System.Drawing.Point(38, 378)
        Me.BTN_SelectPipes_None.Name = "BTN_SelectPipes_None"
        Me.BTN_SelectPipes_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_None.Size = New System.Drawing.Size(41, 22)
        Me.BTN_SelectPipes_None.TabIndex = 2
        Me.BTN_SelectPipes_None.Tag = "1"
        Me.BTN_SelectPipes_None.Text = "N&one"
        Me.BTN_SelectPipes_None.UseVisualStyleBackColor = False
        '
        'LST_ShowPipesJcts
        '
        Me.LST_ShowPipesJcts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LST_ShowPipesJcts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_ShowPipesJcts.CheckOnClick = True
        Me.LST_ShowPipesJcts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_ShowPipesJcts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_ShowPipesJcts.Location = New System.Drawing.Point(11, 38)
        Me.LST_ShowPipesJcts.Name = "LST_ShowPipesJcts"
        Me.LST_ShowPipesJcts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_ShowPipesJcts.SelectedIndexLast = 0
        Me.LST_ShowPipesJcts.Size = New System.Drawing.Size(244, 334)
        Me.LST_ShowPipesJcts.TabIndex = 0
        '
        'BTN_SelectPipes_All
        '
        Me.BTN_SelectPipes_All.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipes_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_All.Location = New System.Drawing.Point(11, 378)
        Me.BTN_SelectPipes_All.Name = "BTN_SelectPipes_All"
        Me.BTN_SelectPipes_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_All.Size = New System.Drawing.Size(26, 22)
        Me.BTN_SelectPipes_All.TabIndex = 1
        Me.BTN_SelectPipes_All.Tag = "0"
        Me.BTN_SelectPipes_All.Text = "All"
        Me.BTN_SelectPipes_All.UseVisualStyleBackColor = False
        '
        'BTN_SelectSpecialPipes
        '
        Me.BTN_SelectSpecialPipes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectSpecialPipes.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectSpecialPipes.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectSpecialPipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectSpecialPipes.Location = New System.Drawing.Point(194, 378)
        Me.BTN_SelectSpecialPipes.Name = "BTN_SelectSpecialPipes"
        Me.BTN_SelectSpecialPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectSpecialPipes.Size = New System.Drawing.Size(59, 22)
        Me.BTN_SelectSpecialPipes.TabIndex = 5
        Me.BTN_SelectSpecialPipes.Text = "Spe&cial..."
        Me.BTN_SelectSpecialPipes.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Invert
        '
        Me.BTN_SelectPipes_Invert.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipes_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Invert.Location = New System.Drawing.Point(80, 378)
        Me.BTN_SelectPipes_Invert.Name = "BTN_SelectPipes_Invert"
        Me.BTN_SelectPipes_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Invert.Size = New System.Drawing.Size(42, 22)
        Me.BTN_SelectPipes_Invert.TabIndex = 3
        Me.BTN_SelectPipes_Invert.Tag = "2"
        Me.BTN_SelectPipes_Invert.Text = "Invert"
        Me.BTN_SelectPipes_Invert.UseVisualStyleBackColor = False
        '
        'BTN_SelectPipes_Workspace
        '
        Me.BTN_SelectPipes_Workspace.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SelectPipes_Workspace.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SelectPipes_Workspace.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SelectPipes_Workspace.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SelectPipes_Workspace.Location = New System.Drawing.Point(123, 378)
        Me.BTN_SelectPipes_Workspace.Name = "BTN_SelectPipes_Workspace"
        Me.BTN_SelectPipes_Workspace.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SelectPipes_Workspace.Size = New System.Drawing.Size(70, 22)
        Me.BTN_SelectPipes_Workspace.TabIndex = 4
        Me.BTN_SelectPipes_Workspace.Tag = "3"
        Me.BTN_SelectPipes_Workspace.Text = "Workspace"
        Me.BTN_SelectPipes_Workspace.UseVisualStyleBackColor = False
        '
        'LBL_PipeCount
        '
        Me.LBL_PipeCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LBL_PipeCount.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PipeCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PipeCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_PipeCount.Location = New System.Drawing.Point(61, 407)
        Me.LBL_PipeCount.Name = "LBL_PipeCount"
        Me.LBL_PipeCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PipeCount.Size = New System.Drawing.Size(186, 15)
        Me.LBL_PipeCount.TabIndex = 8
        Me.LBL_PipeCount.Text = "Selected:"
        '
        'FRM_EditDA
        '
        Me.FRM_EditDA.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FRM_EditDA.Controls.Add(Me.CMB_ParamRange)
        Me.FRM_EditDA.Controls.Add(Me.LBL_AlertValue)
        Me.FRM_EditDA.Controls.Add(Me.CMB_DAObjectType)
        Me.FRM_EditDA.Controls.Add(Me.LBL_ObjectType)
        Me.FRM_EditDA.Controls.Add(Me.Label1)
        Me.FRM_EditDA.Controls.Add(Me.CMB_DAUnits)
        Me.FRM_EditDA.Controls.Add(Me.TXT_DAValue)
        Me.FRM_EditDA.Controls.Add(Me.CMB_AvailableDA)
        Me.FRM_EditDA.Controls.Add(Me.TXT_DAName)
        Me.FRM_EditDA.Controls.Add(Me.LBL_Name)
        Me.FRM_EditDA.Location = New System.Drawing.Point(15, 289)
        Me.FRM_EditDA.Name = "FRM_EditDA"
        Me.FRM_EditDA.Size = New System.Drawing.Size(375, 153)
        Me.FRM_EditDA.TabIndex = 7
        Me.FRM_EditDA.TabStop = False
        Me.FRM_EditDA.Text = "Alert Settings"
        '
        'CMB_ParamRange
        '
        Me.CMB_ParamRange.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ParamRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParamRange.FormattingEnabled = True
        Me.CMB_ParamRange.Items.AddRange(New Object() {">=", "<="})
        Me.CMB_ParamRange.Location = New System.Drawing.Point(126, 117)
        Me.CMB_ParamRange.Name = "CMB_ParamRange"
        Me.CMB_ParamRange.Size = New System.Drawing.Size(61, 21)
        Me.CMB_ParamRange.TabIndex = 9
        '
        'LBL_AlertValue
        '
        Me.LBL_AlertValue.AutoSize = True
        Me.LBL_AlertValue.Location = New System.Drawing.Point(15, 120)
        Me.LBL_AlertValue.Name = "LBL_AlertValue"
        Me.LBL_AlertValue.Size = New System.Drawing.Size(107, 13)
        Me.LBL_AlertValue.TabIndex = 8
        Me.LBL_AlertValue.Text = "Alert When Value Is: "
        '
        'CMB_DAObjectType
        '
        Me.CMB_DAObjectType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DAObjectType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DAObjectType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DAObjectType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DAObjectType.Location = New System.Drawing.Point(126, 54)
        Me.CMB_DAObjectType.Name = "CMB_DAObjectType"
        Me.CMB_DAObjectType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DAObjectType.Size = New System.Drawing.Size(240, 21)
        Me.CMB_DAObjectType.TabIndex = 3
        '
        'LBL_ObjectType
        '
        Me.LBL_ObjectType.AutoSize = True
        Me.LBL_ObjectType.Location = New System.Drawing.Point(15, 57)
        Me.LBL_ObjectType.Name = "LBL_ObjectType"
        Me.LBL_ObjectType.Size = New System.Drawing.Size(84, 13)
        Me.LBL_ObjectType.TabIndex = 2
        Me.LBL_ObjectType.Text = "Alert Applies To:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 89)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Parameter Type:"
        '
        'CMB_DAUnits
        '
        Me.CMB_DAUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_DAUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_DAUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_DAUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_DAUnits.Location = New System.Drawing.Point(272, 117)
        Me.CMB_DAUnits.Name = "CMB_DAUnits"
        Me.CMB_DAUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_DAUnits.Size = New System.Drawing.Size(93, 21)
        Me.CMB_DAUnits.TabIndex = 4
        '
        'TXT_DAValue
        '
        Me.TXT_DAValue.AcceptsReturn = True
        Me.TXT_DAValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DAValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DAValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DAValue.Location = New System.Drawing.Point(195, 117)
        Me.TXT_DAValue.MaxLength = 0
        Me.TXT_DAValue.Name = "TXT_DAValue"
        Me.TXT_DAValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DAValue.Size = New System.Drawing.Size(72, 20)
        Me.TXT_DAValue.TabIndex = 3
        '
        'CMB_AvailableDA
        '
        Me.CMB_AvailableDA.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AvailableDA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AvailableDA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AvailableDA.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AvailableDA.Location = New System.Drawing.Point(126, 86)
        Me.CMB_AvailableDA.Name = "CMB_AvailableDA"
        Me.CMB_AvailableDA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AvailableDA.Size = New System.Drawing.Size(240, 21)
        Me.CMB_AvailableDA.Sorted = True
        Me.CMB_AvailableDA.TabIndex = 0
        '
        'TXT_DAName
        '
        Me.TXT_DAName.AcceptsReturn = True
        Me.TXT_DAName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DAName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DAName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DAName.Location = New System.Drawing.Point(126, 23)
        Me.TXT_DAName.MaxLength = 0
        Me.TXT_DAName.Name = "TXT_DAName"
        Me.TXT_DAName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DAName.Size = New System.Drawing.Size(240, 20)
        Me.TXT_DAName.TabIndex = 1
        '
        'LBL_Name
        '
        Me.LBL_Name.AutoSize = True
        Me.LBL_Name.Location = New System.Drawing.Point(15, 26)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Name.TabIndex = 0
        Me.LBL_Name.Text = "Name:"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(475, 448)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Cancel.TabIndex = 10
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(571, 448)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 11
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(379, 448)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(90, 27)
        Me.BTN_OK.TabIndex = 9
        Me.BTN_OK.Text = "O&K"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'cmData
        '
        Me.cmData.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mRename, Me.ToolStripSeparator1, Me.mMoveUp, Me.mMoveDown, Me.ToolStripSeparator2, Me.mSave, Me.mLoad})
        Me.cmData.Name = "cmData"
        Me.cmData.Size = New System.Drawing.Size(139, 126)
        '
        'mRename
        '
        Me.mRename.Name = "mRename"
        Me.mRename.Size = New System.Drawing.Size(138, 22)
        Me.mRename.Text = "Rename..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(135, 6)
        '
        'mMoveUp
        '
        Me.mMoveUp.Name = "mMoveUp"
        Me.mMoveUp.Size = New System.Drawing.Size(138, 22)
        Me.mMoveUp.Text = "Move Up"
        '
        'mMoveDown
        '
        Me.mMoveDown.Name = "mMoveDown"
        Me.mMoveDown.Size = New System.Drawing.Size(138, 22)
        Me.mMoveDown.Text = "Move Down"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(135, 6)
        '
        'mSave
        '
        Me.mSave.Name = "mSave"
        Me.mSave.Size = New System.Drawing.Size(138, 22)
        Me.mSave.Text = "Save..."
        '
        'mLoad
        '
        Me.mLoad.Name = "mLoad"
        Me.mLoad.Size = New System.Drawing.Size(138, 22)
        Me.mLoad.Text = "Load..."
        '
        'FRM_NewDesignAlert
        '
        Me.FRM_NewDesignAlert.Controls.Add(Me.CMB_OutputParamRange)
        Me.FRM_NewDesignAlert.Controls.Add(Me.LBL_OutputParamValue)
        Me.FRM_NewDesignAlert.Controls.Add(Me.LBL_OutputParamName)
        Me.FRM_NewDesignAlert.Controls.Add(Me.TXT_OutputDAName)
        Me.FRM_NewDesignAlert.Controls.Add(Me.LBL_OutputDAName)
        Me.FRM_NewDesignAlert.Controls.Add(Me.TXT_OutputValue)
        Me.FRM_NewDesignAlert.Controls.Add(Me.CMB_OutputUnits)
        Me.FRM_NewDesignAlert.Location = New System.Drawing.Point(709, 330)
        Me.FRM_NewDesignAlert.Name = "FRM_NewDesignAlert"
        Me.FRM_NewDesignAlert.Size = New System.Drawing.Size(355, 112)
        Me.FRM_NewDesignAlert.TabIndex = 8
        Me.FRM_NewDesignAlert.TabStop = False
        Me.FRM_NewDesignAlert.Text = "New Design Alert"
        Me.FRM_NewDesignAlert.Visible = False
        '
        'CMB_OutputParamRange
        '
        Me.CMB_OutputParamRange.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_OutputParamRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_OutputParamRange.FormattingEnabled = True
        Me.CMB_OutputParamRange.Items.AddRange(New Object() {">=", "<="})
        Me.CMB_OutputParamRange.Location = New System.Drawing.Point(117, 83)
        Me.CMB_OutputParamRange.Name = "CMB_OutputParamRange"
        Me.CMB_OutputParamRange.Size = New System.Drawing.Size(61, 21)
        Me.CMB_OutputParamRange.TabIndex = 10
        '
        'LBL_OutputParamValue
        '
        Me.LBL_OutputParamValue.AutoSize = True
        Me.LBL_OutputParamValue.Location = New System.Drawing.Point(10, 86)
        Me.LBL_OutputParamValue.Name = "LBL_OutputParamValue"
        Me.LBL_OutputParamValue.Size = New System.Drawing.Size(104, 13)
        Me.LBL_OutputParamValue.TabIndex = 3
        Me.LBL_OutputParamValue.Text = "Alert When Value Is:"
        '
        'LBL_OutputParamName
        '
        Me.LBL_OutputParamName.AutoSize = True
        Me.LBL_OutputParamName.Location = New System.Drawing.Point(10, 58)
        Me.LBL_OutputParamName.Name = "LBL_OutputParamName"
        Me.LBL_OutputParamName.Size = New System.Drawing.Size(58, 13)
        Me.LBL_OutputParamName.TabIndex = 2
        Me.LBL_OutputParamName.Text = "Parameter:"
        '
        'TXT_OutputDAName
        '
        Me.TXT_OutputDAName.AcceptsReturn = True
        Me.TXT_OutputDAName.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_OutputDAName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_OutputDAName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_OutputDAName.Location = New System.Drawing.Point(117, 27)
        Me.TXT_OutputDAName.MaxLength = 0
        Me.TXT_OutputDAName.Name = "TXT_OutputDAName"
        Me.TXT_OutputDAName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_OutputDAName.Size = New System.Drawing.Size(232, 20)
        Me.TXT_OutputDAName.TabIndex = 1
        '
        'LBL_OutputDAName
        '
        Me.LBL_OutputDAName.AutoSize = True
        Me.LBL_OutputDAName.Location = New System.Drawing.Point(10, 30)
        Me.LBL_OutputDAName.Name = "LBL_OutputDAName"
        Me.LBL_OutputDAName.Size = New System.Drawing.Size(38, 13)
        Me.LBL_OutputDAName.TabIndex = 0
        Me.LBL_OutputDAName.Text = "Name:"
        '
        'TXT_OutputValue
        '
        Me.TXT_OutputValue.AcceptsReturn = True
        Me.TXT_OutputValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_OutputValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_OutputValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_OutputValue.Location = New System.Drawing.Point(184, 83)
        Me.TXT_OutputValue.MaxLength = 0
        Me.TXT_OutputValue.Name = "TXT_OutputValue"
        Me.TXT_OutputValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_OutputValue.Size = New System.Drawing.Size(75, 20)
        Me.TXT_OutputValue.TabIndex = 5
        '
        'CMB_OutputUnits
        '
        Me.CMB_OutputUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_OutputUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_OutputUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_OutputUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_OutputUnits.Location = New System.Drawing.Point(265, 83)
        Me.CMB_OutputUnits.Name = "CMB_OutputUnits"
        Me.CMB_OutputUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_OutputUnits.Size = New System.Drawing.Size(83, 21)
        Me.CMB_OutputUnits.TabIndex = 6
        '
        'BTN_SaveAlertsToFile
        '
        Me.BTN_SaveAlertsToFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_SaveAlertsToFile.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SaveAlertsToFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SaveAlertsToFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SaveAlertsToFile.Image = My.Resources.Resources.aft16_Save_As
        Me.BTN_SaveAlertsToFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SaveAlertsToFile.Location = New System.Drawing.Point(14, 448)
        Me.BTN_SaveAlertsToFile.Name = "BTN_SaveAlertsToFile"
        Me.BTN_SaveAlertsToFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SaveAlertsToFile.Size = New System.Drawing.Size(152, 27)
        Me.BTN_SaveAlertsToFile.TabIndex = 151
        Me.BTN_SaveAlertsToFile.Text = "     Save All Alerts To File..."
        Me.BTN_SaveAlertsToFile.UseVisualStyleBackColor = False
        '
        'BTN_LoadAlertsFromFile
        '
        Me.BTN_LoadAlertsFromFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_LoadAlertsFromFile.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadAlertsFromFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadAlertsFromFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadAlertsFromFile.Image = My.Resources.Resources.aft16_load
        Me.BTN_LoadAlertsFromFile.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_LoadAlertsFromFile.Location = New System.Drawing.Point(172, 448)
        Me.BTN_LoadAlertsFromFile.Name = "BTN_LoadAlertsFromFile"
        Me.BTN_LoadAlertsFromFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadAlertsFromFile.Size = New System.Drawing.Size(144, 27)
        Me.BTN_LoadAlertsFromFile.TabIndex = 152
        Me.BTN_LoadAlertsFromFile.Text = "    Load Alerts From File..."
        Me.BTN_LoadAlertsFromFile.UseVisualStyleBackColor = False
        '
        'CHK_UpdateParam
        '
        Me.CHK_UpdateParam.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CHK_UpdateParam.AutoSize = True
        Me.CHK_UpdateParam.Location = New System.Drawing.Point(322, 454)
        Me.CHK_UpdateParam.Name = "CHK_UpdateParam"
        Me.CHK_UpdateParam.Size = New System.Drawing.Size(29, 17)
        Me.CHK_UpdateParam.TabIndex = 154
        Me.CHK_UpdateParam.Text = " "
        Me.CHK_UpdateParam.UseVisualStyleBackColor = True
        Me.CHK_UpdateParam.Visible = False
        '
        'Tree_ExistingDAs_ToolTipController
        '
        Me.Tree_ExistingDAs_ToolTipController.AutoPopDelay = 15000
        '
        'DesignAlertMgr_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(674, 481)
        Me.Controls.Add(Me.FRM_NewDesignAlert)
        Me.Controls.Add(Me.CHK_UpdateParam)
        Me.Controls.Add(Me.BTN_LoadAlertsFromFile)
        Me.Controls.Add(Me.BTN_SaveAlertsToFile)
        Me.Controls.Add(Me.FRA_ShowPipes)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.FRM_EditDA)
        Me.Controls.Add(Me.FRM_ExistingDAs)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DesignAlertMgr_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Design Alert Manager"
        Me.FRM_ExistingDAs.ResumeLayout(False)
        Me.ToolStrip_DAOptions.ResumeLayout(False)
        Me.ToolStrip_DAOptions.PerformLayout()
        CType(Me.Tree_ExistingDAs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRA_ShowPipes.ResumeLayout(False)
        CType(Me.Search_LSTShowPipesJcts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_EditDA.ResumeLayout(False)
        Me.FRM_EditDA.PerformLayout()
        Me.cmData.ResumeLayout(False)
        Me.FRM_NewDesignAlert.ResumeLayout(False)
        Me.FRM_NewDesignAlert.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
