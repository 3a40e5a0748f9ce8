Partial Class AS_ParametricStudyUC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_ParametricStudyUC))
        Me.LAYOUT_Control = New DevExpress.XtraLayout.LayoutControl()
        Me.PNL_GeneralCaution = New System.Windows.Forms.Panel()
        Me.PIC_GeneralCautionHelp = New System.Windows.Forms.PictureBox()
        Me.LBL_GeneralCaution = New System.Windows.Forms.Label()
        Me.PIC_GeneralCaution = New System.Windows.Forms.PictureBox()
        Me.LBL_RunsRequired = New System.Windows.Forms.Label()
        Me.PIC_ToolbarHelp = New System.Windows.Forms.PictureBox()
        Me.TS_TreeToolstrip = New System.Windows.Forms.ToolStrip()
        Me.TSB_NewIndependent = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NewGroup = New System.Windows.Forms.ToolStripButton()
        Me.TSB_NewDependent = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSB_Duplicate = New System.Windows.Forms.ToolStripButton()
        Me.TSB_Delete = New System.Windows.Forms.ToolStripButton()
        Me.TSB_DeleteAll = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GRP_Distribution = New System.Windows.Forms.GroupBox()
        Me.LBL_ValueList = New System.Windows.Forms.Label()
        Me.LBL_Values = New System.Windows.Forms.Label()
        Me.TXT_DistributionControlValue = New System.Windows.Forms.TextBox()
        Me.LBL_DistributionControlValue = New System.Windows.Forms.Label()
        Me.LBL_Distribution = New System.Windows.Forms.Label()
        Me.TXT_Count = New System.Windows.Forms.TextBox()
        Me.CMB_Distribution = New System.Windows.Forms.ComboBox()
        Me.LBL_Count = New System.Windows.Forms.Label()
        Me.LBL_Start = New System.Windows.Forms.Label()
        Me.TXT_Start = New System.Windows.Forms.TextBox()
        Me.LBL_Stop = New System.Windows.Forms.Label()
        Me.TXT_Stop = New System.Windows.Forms.TextBox()
        Me.GRP_ParameterSettings = New System.Windows.Forms.GroupBox()
        Me.LBL_AuxNote = New System.Windows.Forms.Label()
        Me.OPT_Max = New System.Windows.Forms.RadioButton()
        Me.OPT_Min = New System.Windows.Forms.RadioButton()
        Me.PIC_ObjUndefined = New System.Windows.Forms.PictureBox()
        Me.TXT_ParamAux2 = New System.Windows.Forms.TextBox()
        Me.TXT_ParamAux1 = New System.Windows.Forms.TextBox()
        Me.LBL_ParamAux2 = New System.Windows.Forms.Label()
        Me.CMB_ParamUnits = New UnitComboBox()
        Me.LBL_ParamAux1 = New System.Windows.Forms.Label()
        Me.LBL_ParamParameter = New System.Windows.Forms.Label()
        Me.CMB_ParamParameter = New System.Windows.Forms.ComboBox()
        Me.LBL_ParamObjectIdentifier = New System.Windows.Forms.Label()
        Me.CMB_ParamObjectIdentifier = New System.Windows.Forms.ComboBox()
        Me.LBL_ParamType = New System.Windows.Forms.Label()
        Me.TXT_ParamName = New System.Windows.Forms.TextBox()
        Me.LBL_ParamName = New System.Windows.Forms.Label()
        Me.CMB_ParamObjectType = New System.Windows.Forms.ComboBox()
        Me.GRP_StudySelection = New System.Windows.Forms.GroupBox()
        Me.PIC_GeneralHelp = New System.Windows.Forms.PictureBox()
        Me.BTN_DuplicateSelectedStudy = New System.Windows.Forms.Button()
        Me.CMB_TimeLimitUnits = New UnitComboBox()
        Me.BTN_DeleteSelectedStudy = New System.Windows.Forms.Button()
        Me.TXT_TimeLimit = New System.Windows.Forms.TextBox()
        Me.BTN_RenameStudy = New System.Windows.Forms.Button()
        Me.LBL_TimeLimit = New System.Windows.Forms.Label()
        Me.BTN_NewStudy = New System.Windows.Forms.Button()
        Me.CMB_SelectedStudy = New System.Windows.Forms.ComboBox()
        Me.OPT_ModeRun = New System.Windows.Forms.RadioButton()
        Me.OPT_ModeIgnore = New System.Windows.Forms.RadioButton()
        Me.TREE_Variables = New DevExpress.XtraTreeList.TreeList()
        Me.LAYOUT_Root = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LAYOUT_Tree = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_StudySelection = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_ParameterSettings = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_Distribution = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAYOUT_Toolstrip = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAY_ParamHelp = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAY_NumberRuns = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LAY_GeneralCaution = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MNU_AddIndependent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSI_AddIndependentGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.LAYOUT_Control, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LAYOUT_Control.SuspendLayout()
        Me.PNL_GeneralCaution.SuspendLayout()
        CType(Me.PIC_GeneralCautionHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_GeneralCaution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_ToolbarHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TS_TreeToolstrip.SuspendLayout()
        Me.GRP_Distribution.SuspendLayout()
        Me.GRP_ParameterSettings.SuspendLayout()
        CType(Me.PIC_ObjUndefined, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GRP_StudySelection.SuspendLayout()
        CType(Me.PIC_GeneralHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TREE_Variables, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_Root, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_Tree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_StudySelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_ParameterSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_Distribution, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAYOUT_Toolstrip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAY_ParamHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAY_NumberRuns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LAY_GeneralCaution, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MNU_AddIndependent.SuspendLayout()
        Me.SuspendLayout()
        '
        'LAYOUT_Control
        '
        Me.LAYOUT_Control.Controls.Add(Me.PNL_GeneralCaution)
        Me.LAYOUT_Control.Controls.Add(Me.LBL_RunsRequired)
        Me.LAYOUT_Control.Controls.Add(Me.PIC_ToolbarHelp)
        Me.LAYOUT_Control.Controls.Add(Me.TS_TreeToolstrip)
        Me.LAYOUT_Control.Controls.Add(Me.GRP_Distribution)
        Me.LAYOUT_Control.Controls.Add(Me.GRP_ParameterSettings)
        Me.LAYOUT_Control.Controls.Add(Me.GRP_StudySelection)
        Me.LAYOUT_Control.Controls.Add(Me.TREE_Variables)
        Me.LAYOUT_Control.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LAYOUT_Control.Location = New System.Drawing.Point(0, 0)
        Me.LAYOUT_Control.Name = "LAYOUT_Control"
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.BackColor = Global.System.Drawing.Color.LightGray
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.Font = New Global.System.Drawing.Font("Tahoma", 10.25!)
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.Options.UseBackColor = True
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.Options.UseFont = True
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.Options.UseTextOptions = True
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.TextOptions.HAlignment = Global.DevExpress.Utils.HorzAlignment.Center
        Me.LAYOUT_Control.OptionsPrint.AppearanceGroupCaption.TextOptions.VAlignment = Global.DevExpress.Utils.VertAlignment.Center
        Me.LAYOUT_Control.Root = Me.LAYOUT_Root
        Me.LAYOUT_Control.Size = New System.Drawing.Size(842, 526)
        Me.LAYOUT_Control.TabIndex = 0
        Me.LAYOUT_Control.Text = "LayoutControl1"
        '
        'PNL_GeneralCaution
        '
        Me.PNL_GeneralCaution.Controls.Add(Me.PIC_GeneralCautionHelp)
        Me.PNL_GeneralCaution.Controls.Add(Me.LBL_GeneralCaution)
        Me.PNL_GeneralCaution.Controls.Add(Me.PIC_GeneralCaution)
        Me.PNL_GeneralCaution.Location = New System.Drawing.Point(12, 465)
        Me.PNL_GeneralCaution.Name = "PNL_GeneralCaution"
        Me.PNL_GeneralCaution.Size = New System.Drawing.Size(406, 49)
        Me.PNL_GeneralCaution.TabIndex = 162
        '
        'PIC_GeneralCautionHelp
        '
        Me.PIC_GeneralCautionHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_GeneralCautionHelp.BackColor = Global.System.Drawing.SystemColors.Control
        Me.PIC_GeneralCautionHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_GeneralCautionHelp.Location = New System.Drawing.Point(382, 17)
        Me.PIC_GeneralCautionHelp.Name = "PIC_GeneralCautionHelp"
        Me.PIC_GeneralCautionHelp.Size = New System.Drawing.Size(16, 16)
        Me.PIC_GeneralCautionHelp.TabIndex = 163
        Me.PIC_GeneralCautionHelp.TabStop = False
        '
        'LBL_GeneralCaution
        '
        Me.LBL_GeneralCaution.ForeColor = Global.System.Drawing.Color.Blue
        Me.LBL_GeneralCaution.Location = New System.Drawing.Point(36, 5)
        Me.LBL_GeneralCaution.Name = "LBL_GeneralCaution"
        Me.LBL_GeneralCaution.Size = New System.Drawing.Size(346, 41)
        Me.LBL_GeneralCaution.TabIndex = 162
        Me.LBL_GeneralCaution.Text = resources.GetString("LBL_GeneralCaution.Text")
        '
        'PIC_GeneralCaution
        '
        Me.PIC_GeneralCaution.Image = My.Resources.Resources.Caution_32x32
        Me.PIC_GeneralCaution.Location = New System.Drawing.Point(3, 9)
        Me.PIC_GeneralCaution.Name = "PIC_GeneralCaution"
        Me.PIC_GeneralCaution.Size = New System.Drawing.Size(32, 32)
        Me.PIC_GeneralCaution.TabIndex = 0
        Me.PIC_GeneralCaution.TabStop = False
        '
        'LBL_RunsRequired
        '
        Me.LBL_RunsRequired.ForeColor = Global.System.Drawing.Color.Blue
        Me.LBL_RunsRequired.Location = New System.Drawing.Point(489, 117)
        Me.LBL_RunsRequired.Name = "LBL_RunsRequired"
        Me.LBL_RunsRequired.Size = New System.Drawing.Size(341, 21)
        Me.LBL_RunsRequired.TabIndex = 161
        Me.LBL_RunsRequired.Text = "Label1"
        Me.LBL_RunsRequired.TextAlign = Global.System.Drawing.ContentAlignment.MiddleRight
        '
        'PIC_ToolbarHelp
        '
        Me.PIC_ToolbarHelp.BackColor = Global.System.Drawing.SystemColors.Control
        Me.PIC_ToolbarHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_ToolbarHelp.Location = New System.Drawing.Point(456, 114)
        Me.PIC_ToolbarHelp.MaximumSize = New System.Drawing.Size(29, 0)
        Me.PIC_ToolbarHelp.Name = "PIC_ToolbarHelp"
        Me.PIC_ToolbarHelp.Size = New System.Drawing.Size(29, 24)
        Me.PIC_ToolbarHelp.SizeMode = Global.System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PIC_ToolbarHelp.TabIndex = 160
        Me.PIC_ToolbarHelp.TabStop = False
        '
        'TS_TreeToolstrip
        '
        Me.TS_TreeToolstrip.AutoSize = False
        Me.TS_TreeToolstrip.BackColor = Global.System.Drawing.SystemColors.Control
        Me.TS_TreeToolstrip.Dock = Global.System.Windows.Forms.DockStyle.None
        Me.TS_TreeToolstrip.GripStyle = Global.System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TS_TreeToolstrip.Items.AddRange(New Global.System.Windows.Forms.ToolStripItem() {Me.TSB_NewIndependent, Me.TSB_NewGroup, Me.TSB_NewDependent, Me.ToolStripSeparator1, Me.TSB_Duplicate, Me.TSB_Delete, Me.TSB_DeleteAll, Me.ToolStripSeparator2})
        Me.TS_TreeToolstrip.LayoutStyle = Global.System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.TS_TreeToolstrip.Location = New System.Drawing.Point(15, 115)
        Me.TS_TreeToolstrip.MaximumSize = New System.Drawing.Size(0, 23)
        Me.TS_TreeToolstrip.MinimumSize = New System.Drawing.Size(0, 23)
        Me.TS_TreeToolstrip.Name = "TS_TreeToolstrip"
        Me.TS_TreeToolstrip.Size = New System.Drawing.Size(434, 23)
        Me.TS_TreeToolstrip.TabIndex = 17
        Me.TS_TreeToolstrip.Text = "ToolStrip1"
        '
        'TSB_NewIndependent
        '
        Me.TSB_NewIndependent.Image = My.Resources.Resources.independent_variable
        Me.TSB_NewIndependent.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_NewIndependent.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_NewIndependent.Name = "TSB_NewIndependent"
        Me.TSB_NewIndependent.Size = New System.Drawing.Size(119, 20)
        Me.TSB_NewIndependent.Text = "Add Independent"
        Me.TSB_NewIndependent.ToolTipText = "Create a new independent variable"
        '
        'TSB_NewGroup
        '
        Me.TSB_NewGroup.Image = My.Resources.Resources.independent_linked_variable
        Me.TSB_NewGroup.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_NewGroup.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_NewGroup.Name = "TSB_NewGroup"
        Me.TSB_NewGroup.Size = New System.Drawing.Size(123, 20)
        Me.TSB_NewGroup.Text = "Add Linked Group"
        Me.TSB_NewGroup.ToolTipText = "Create a group that varies all contained independents together"
        '
        'TSB_NewDependent
        '
        Me.TSB_NewDependent.Image = My.Resources.Resources.dependent_variable
        Me.TSB_NewDependent.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_NewDependent.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_NewDependent.Name = "TSB_NewDependent"
        Me.TSB_NewDependent.Size = New System.Drawing.Size(110, 20)
        Me.TSB_NewDependent.Text = "Add Dependent"
        Me.TSB_NewDependent.ToolTipText = "Create a new dependent variable"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 23)
        '
        'TSB_Duplicate
        '
        Me.TSB_Duplicate.DisplayStyle = Global.System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Duplicate.Image = My.Resources.Resources.aft16_dupe
        Me.TSB_Duplicate.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Duplicate.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_Duplicate.Name = "TSB_Duplicate"
        Me.TSB_Duplicate.Size = New System.Drawing.Size(23, 20)
        Me.TSB_Duplicate.Text = "Duplicate"
        Me.TSB_Duplicate.ToolTipText = "Duplicate selected item"
        '
        'TSB_Delete
        '
        Me.TSB_Delete.DisplayStyle = Global.System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_Delete.Image = My.Resources.Resources.aft16_Delete
        Me.TSB_Delete.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_Delete.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_Delete.Name = "TSB_Delete"
        Me.TSB_Delete.Size = New System.Drawing.Size(23, 20)
        Me.TSB_Delete.Text = "Delete"
        Me.TSB_Delete.ToolTipText = "Delete selected item"
        '
        'TSB_DeleteAll
        '
        Me.TSB_DeleteAll.DisplayStyle = Global.System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.TSB_DeleteAll.Image = My.Resources.Resources.aft16_Eraser
        Me.TSB_DeleteAll.ImageScaling = Global.System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TSB_DeleteAll.ImageTransparentColor = Global.System.Drawing.Color.Magenta
        Me.TSB_DeleteAll.Name = "TSB_DeleteAll"
        Me.TSB_DeleteAll.Size = New System.Drawing.Size(23, 20)
        Me.TSB_DeleteAll.Text = "Delete All"
        Me.TSB_DeleteAll.ToolTipText = "Delete All items"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 23)
        '
        'GRP_Distribution
        '
        Me.GRP_Distribution.Controls.Add(Me.LBL_ValueList)
        Me.GRP_Distribution.Controls.Add(Me.LBL_Values)
        Me.GRP_Distribution.Controls.Add(Me.TXT_DistributionControlValue)
        Me.GRP_Distribution.Controls.Add(Me.LBL_DistributionControlValue)
        Me.GRP_Distribution.Controls.Add(Me.LBL_Distribution)
        Me.GRP_Distribution.Controls.Add(Me.TXT_Count)
        Me.GRP_Distribution.Controls.Add(Me.CMB_Distribution)
        Me.GRP_Distribution.Controls.Add(Me.LBL_Count)
        Me.GRP_Distribution.Controls.Add(Me.LBL_Start)
        Me.GRP_Distribution.Controls.Add(Me.TXT_Start)
        Me.GRP_Distribution.Controls.Add(Me.LBL_Stop)
        Me.GRP_Distribution.Controls.Add(Me.TXT_Stop)
        Me.GRP_Distribution.Location = New System.Drawing.Point(425, 319)
        Me.GRP_Distribution.Name = "GRP_Distribution"
        Me.GRP_Distribution.Size = New System.Drawing.Size(402, 192)
        Me.GRP_Distribution.TabIndex = 13
        Me.GRP_Distribution.TabStop = False
        Me.GRP_Distribution.Text = "Distribution"
        '
        'LBL_ValueList
        '
        Me.LBL_ValueList.AutoEllipsis = True
        Me.LBL_ValueList.Location = New System.Drawing.Point(112, 150)
        Me.LBL_ValueList.MaximumSize = New System.Drawing.Size(280, 22)
        Me.LBL_ValueList.MinimumSize = New System.Drawing.Size(280, 22)
        Me.LBL_ValueList.Name = "LBL_ValueList"
        Me.LBL_ValueList.Size = New System.Drawing.Size(280, 22)
        Me.LBL_ValueList.TabIndex = 24
        Me.LBL_ValueList.Text = "Values:"
        '
        'LBL_Values
        '
        Me.LBL_Values.AutoSize = True
        Me.LBL_Values.Location = New System.Drawing.Point(15, 150)
        Me.LBL_Values.Name = "LBL_Values"
        Me.LBL_Values.Size = New System.Drawing.Size(42, 13)
        Me.LBL_Values.TabIndex = 23
        Me.LBL_Values.Text = "Values:"
        '
        'TXT_DistributionControlValue
        '
        Me.TXT_DistributionControlValue.Location = New System.Drawing.Point(112, 96)
        Me.TXT_DistributionControlValue.Name = "TXT_DistributionControlValue"
        Me.TXT_DistributionControlValue.Size = New System.Drawing.Size(176, 20)
        Me.TXT_DistributionControlValue.TabIndex = 22
        '
        'LBL_DistributionControlValue
        '
        Me.LBL_DistributionControlValue.AutoSize = True
        Me.LBL_DistributionControlValue.Location = New System.Drawing.Point(15, 100)
        Me.LBL_DistributionControlValue.Name = "LBL_DistributionControlValue"
        Me.LBL_DistributionControlValue.Size = New System.Drawing.Size(82, 13)
        Me.LBL_DistributionControlValue.TabIndex = 21
        Me.LBL_DistributionControlValue.Text = "DIST CONTRL:"
        '
        'LBL_Distribution
        '
        Me.LBL_Distribution.AutoSize = True
        Me.LBL_Distribution.Location = New System.Drawing.Point(15, 25)
        Me.LBL_Distribution.Name = "LBL_Distribution"
        Me.LBL_Distribution.Size = New System.Drawing.Size(62, 13)
        Me.LBL_Distribution.TabIndex = 14
        Me.LBL_Distribution.Text = "Distribution:"
        '
        'TXT_Count
        '
        Me.TXT_Count.Location = New System.Drawing.Point(112, 121)
        Me.TXT_Count.Name = "TXT_Count"
        Me.TXT_Count.Size = New System.Drawing.Size(176, 20)
        Me.TXT_Count.TabIndex = 19
        '
        'CMB_Distribution
        '
        Me.CMB_Distribution.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Distribution.FormattingEnabled = True
        Me.CMB_Distribution.Location = New System.Drawing.Point(112, 21)
        Me.CMB_Distribution.Name = "CMB_Distribution"
        Me.CMB_Distribution.Size = New System.Drawing.Size(176, 21)
        Me.CMB_Distribution.TabIndex = 13
        '
        'LBL_Count
        '
        Me.LBL_Count.AutoSize = True
        Me.LBL_Count.Location = New System.Drawing.Point(15, 125)
        Me.LBL_Count.Name = "LBL_Count"
        Me.LBL_Count.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Count.TabIndex = 20
        Me.LBL_Count.Text = "Count:"
        '
        'LBL_Start
        '
        Me.LBL_Start.AutoSize = True
        Me.LBL_Start.Location = New System.Drawing.Point(15, 50)
        Me.LBL_Start.Name = "LBL_Start"
        Me.LBL_Start.Size = New System.Drawing.Size(32, 13)
        Me.LBL_Start.TabIndex = 16
        Me.LBL_Start.Text = "Start:"
        '
        'TXT_Start
        '
        Me.TXT_Start.Location = New System.Drawing.Point(112, 46)
        Me.TXT_Start.Name = "TXT_Start"
        Me.TXT_Start.Size = New System.Drawing.Size(176, 20)
        Me.TXT_Start.TabIndex = 15
        '
        'LBL_Stop
        '
        Me.LBL_Stop.AutoSize = True
        Me.LBL_Stop.Location = New System.Drawing.Point(15, 75)
        Me.LBL_Stop.Name = "LBL_Stop"
        Me.LBL_Stop.Size = New System.Drawing.Size(32, 13)
        Me.LBL_Stop.TabIndex = 18
        Me.LBL_Stop.Text = "Stop:"
        '
        'TXT_Stop
        '
        Me.TXT_Stop.Location = New System.Drawing.Point(112, 71)
        Me.TXT_Stop.Name = "TXT_Stop"
        Me.TXT_Stop.Size = New System.Drawing.Size(176, 20)
        Me.TXT_Stop.TabIndex = 17
        '
        'GRP_ParameterSettings
        '
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_AuxNote)
        Me.GRP_ParameterSettings.Controls.Add(Me.OPT_Max)
        Me.GRP_ParameterSettings.Controls.Add(Me.OPT_Min)
        Me.GRP_ParameterSettings.Controls.Add(Me.PIC_ObjUndefined)
        Me.GRP_ParameterSettings.Controls.Add(Me.TXT_ParamAux2)
        Me.GRP_ParameterSettings.Controls.Add(Me.TXT_ParamAux1)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamAux2)
        Me.GRP_ParameterSettings.Controls.Add(Me.CMB_ParamUnits)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamAux1)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamParameter)
        Me.GRP_ParameterSettings.Controls.Add(Me.CMB_ParamParameter)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamObjectIdentifier)
        Me.GRP_ParameterSettings.Controls.Add(Me.CMB_ParamObjectIdentifier)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamType)
        Me.GRP_ParameterSettings.Controls.Add(Me.TXT_ParamName)
        Me.GRP_ParameterSettings.Controls.Add(Me.LBL_ParamName)
        Me.GRP_ParameterSettings.Controls.Add(Me.CMB_ParamObjectType)
        Me.GRP_ParameterSettings.Location = New System.Drawing.Point(425, 142)
        Me.GRP_ParameterSettings.Name = "GRP_ParameterSettings"
        Me.GRP_ParameterSettings.Size = New System.Drawing.Size(402, 167)
        Me.GRP_ParameterSettings.TabIndex = 12
        Me.GRP_ParameterSettings.TabStop = False
        Me.GRP_ParameterSettings.Text = "Parameter Settings"
        '
        'LBL_AuxNote
        '
        Me.LBL_AuxNote.ForeColor = Global.System.Drawing.Color.Blue
        Me.LBL_AuxNote.Location = New System.Drawing.Point(316, 102)
        Me.LBL_AuxNote.Name = "LBL_AuxNote"
        Me.LBL_AuxNote.Size = New System.Drawing.Size(86, 33)
        Me.LBL_AuxNote.TabIndex = 28
        Me.LBL_AuxNote.Text = "Table row/col are zero indexed"
        Me.LBL_AuxNote.Visible = False
        '
        'OPT_Max
        '
        Me.OPT_Max.AutoSize = True
        Me.OPT_Max.Checked = True
        Me.OPT_Max.Location = New System.Drawing.Point(299, 138)
        Me.OPT_Max.Name = "OPT_Max"
        Me.OPT_Max.Size = New System.Drawing.Size(45, 17)
        Me.OPT_Max.TabIndex = 27
        Me.OPT_Max.TabStop = True
        Me.OPT_Max.Text = "Max"
        Me.OPT_Max.UseVisualStyleBackColor = True
        '
        'OPT_Min
        '
        Me.OPT_Min.AutoSize = True
        Me.OPT_Min.Location = New System.Drawing.Point(350, 138)
        Me.OPT_Min.Name = "OPT_Min"
        Me.OPT_Min.Size = New System.Drawing.Size(42, 17)
        Me.OPT_Min.TabIndex = 26
        Me.OPT_Min.Text = "Min"
        Me.OPT_Min.UseVisualStyleBackColor = True
        '
        'PIC_ObjUndefined
        '
        Me.PIC_ObjUndefined.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_ObjUndefined.Location = New System.Drawing.Point(294, 99)
        Me.PIC_ObjUndefined.Name = "PIC_ObjUndefined"
        Me.PIC_ObjUndefined.Size = New System.Drawing.Size(16, 16)
        Me.PIC_ObjUndefined.TabIndex = 25
        Me.PIC_ObjUndefined.TabStop = False
        Me.PIC_ObjUndefined.Visible = False
        '
        'TXT_ParamAux2
        '
        Me.TXT_ParamAux2.Location = New System.Drawing.Point(112, 146)
        Me.TXT_ParamAux2.Name = "TXT_ParamAux2"
        Me.TXT_ParamAux2.Size = New System.Drawing.Size(176, 20)
        Me.TXT_ParamAux2.TabIndex = 16
        '
        'TXT_ParamAux1
        '
        Me.TXT_ParamAux1.Location = New System.Drawing.Point(112, 121)
        Me.TXT_ParamAux1.Name = "TXT_ParamAux1"
        Me.TXT_ParamAux1.Size = New System.Drawing.Size(176, 20)
        Me.TXT_ParamAux1.TabIndex = 15
        '
        'LBL_ParamAux2
        '
        Me.LBL_ParamAux2.AutoSize = True
        Me.LBL_ParamAux2.Location = New System.Drawing.Point(15, 150)
        Me.LBL_ParamAux2.Name = "LBL_ParamAux2"
        Me.LBL_ParamAux2.Size = New System.Drawing.Size(38, 13)
        Me.LBL_ParamAux2.TabIndex = 14
        Me.LBL_ParamAux2.Text = "AUX2:"
        '
        'CMB_ParamUnits
        '
        Me.CMB_ParamUnits.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParamUnits.FormattingEnabled = True
        Me.CMB_ParamUnits.Location = New System.Drawing.Point(294, 72)
        Me.CMB_ParamUnits.Name = "CMB_ParamUnits"
        Me.CMB_ParamUnits.Size = New System.Drawing.Size(100, 21)
        Me.CMB_ParamUnits.TabIndex = 23
        '
        'LBL_ParamAux1
        '
        Me.LBL_ParamAux1.AutoSize = True
        Me.LBL_ParamAux1.Location = New System.Drawing.Point(15, 125)
        Me.LBL_ParamAux1.Name = "LBL_ParamAux1"
        Me.LBL_ParamAux1.Size = New System.Drawing.Size(38, 13)
        Me.LBL_ParamAux1.TabIndex = 13
        Me.LBL_ParamAux1.Text = "AUX1:"
        '
        'LBL_ParamParameter
        '
        Me.LBL_ParamParameter.AutoSize = True
        Me.LBL_ParamParameter.Location = New System.Drawing.Point(15, 75)
        Me.LBL_ParamParameter.Name = "LBL_ParamParameter"
        Me.LBL_ParamParameter.Size = New System.Drawing.Size(58, 13)
        Me.LBL_ParamParameter.TabIndex = 12
        Me.LBL_ParamParameter.Text = "Parameter:"
        '
        'CMB_ParamParameter
        '
        Me.CMB_ParamParameter.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParamParameter.FormattingEnabled = True
        Me.CMB_ParamParameter.Location = New System.Drawing.Point(112, 71)
        Me.CMB_ParamParameter.Name = "CMB_ParamParameter"
        Me.CMB_ParamParameter.Size = New System.Drawing.Size(176, 21)
        Me.CMB_ParamParameter.TabIndex = 11
        '
        'LBL_ParamObjectIdentifier
        '
        Me.LBL_ParamObjectIdentifier.AutoSize = True
        Me.LBL_ParamObjectIdentifier.Location = New System.Drawing.Point(15, 100)
        Me.LBL_ParamObjectIdentifier.Name = "LBL_ParamObjectIdentifier"
        Me.LBL_ParamObjectIdentifier.Size = New System.Drawing.Size(81, 13)
        Me.LBL_ParamObjectIdentifier.TabIndex = 10
        Me.LBL_ParamObjectIdentifier.Text = "Object Number:"
        '
        'CMB_ParamObjectIdentifier
        '
        Me.CMB_ParamObjectIdentifier.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParamObjectIdentifier.FormattingEnabled = True
        Me.CMB_ParamObjectIdentifier.Location = New System.Drawing.Point(112, 96)
        Me.CMB_ParamObjectIdentifier.Name = "CMB_ParamObjectIdentifier"
        Me.CMB_ParamObjectIdentifier.Size = New System.Drawing.Size(176, 21)
        Me.CMB_ParamObjectIdentifier.TabIndex = 9
        '
        'LBL_ParamType
        '
        Me.LBL_ParamType.AutoSize = True
        Me.LBL_ParamType.Location = New System.Drawing.Point(15, 50)
        Me.LBL_ParamType.Name = "LBL_ParamType"
        Me.LBL_ParamType.Size = New System.Drawing.Size(34, 13)
        Me.LBL_ParamType.TabIndex = 8
        Me.LBL_ParamType.Text = "Type:"
        '
        'TXT_ParamName
        '
        Me.TXT_ParamName.Location = New System.Drawing.Point(112, 21)
        Me.TXT_ParamName.Name = "TXT_ParamName"
        Me.TXT_ParamName.Size = New System.Drawing.Size(176, 20)
        Me.TXT_ParamName.TabIndex = 7
        '
        'LBL_ParamName
        '
        Me.LBL_ParamName.AutoSize = True
        Me.LBL_ParamName.Location = New System.Drawing.Point(15, 25)
        Me.LBL_ParamName.Name = "LBL_ParamName"
        Me.LBL_ParamName.Size = New System.Drawing.Size(38, 13)
        Me.LBL_ParamName.TabIndex = 7
        Me.LBL_ParamName.Text = "Name:"
        '
        'CMB_ParamObjectType
        '
        Me.CMB_ParamObjectType.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ParamObjectType.FormattingEnabled = True
        Me.CMB_ParamObjectType.Location = New System.Drawing.Point(112, 46)
        Me.CMB_ParamObjectType.Name = "CMB_ParamObjectType"
        Me.CMB_ParamObjectType.Size = New System.Drawing.Size(176, 21)
        Me.CMB_ParamObjectType.TabIndex = 0
        '
        'GRP_StudySelection
        '
        Me.GRP_StudySelection.Controls.Add(Me.PIC_GeneralHelp)
        Me.GRP_StudySelection.Controls.Add(Me.BTN_DuplicateSelectedStudy)
        Me.GRP_StudySelection.Controls.Add(Me.CMB_TimeLimitUnits)
        Me.GRP_StudySelection.Controls.Add(Me.BTN_DeleteSelectedStudy)
        Me.GRP_StudySelection.Controls.Add(Me.TXT_TimeLimit)
        Me.GRP_StudySelection.Controls.Add(Me.BTN_RenameStudy)
        Me.GRP_StudySelection.Controls.Add(Me.LBL_TimeLimit)
        Me.GRP_StudySelection.Controls.Add(Me.BTN_NewStudy)
        Me.GRP_StudySelection.Controls.Add(Me.CMB_SelectedStudy)
        Me.GRP_StudySelection.Controls.Add(Me.OPT_ModeRun)
        Me.GRP_StudySelection.Controls.Add(Me.OPT_ModeIgnore)
        Me.GRP_StudySelection.Location = New System.Drawing.Point(15, 15)
        Me.GRP_StudySelection.Name = "GRP_StudySelection"
        Me.GRP_StudySelection.Size = New System.Drawing.Size(812, 87)
        Me.GRP_StudySelection.TabIndex = 10
        Me.GRP_StudySelection.TabStop = False
        Me.GRP_StudySelection.Text = "Parametric Study Selection"
        '
        'PIC_GeneralHelp
        '
        Me.PIC_GeneralHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_GeneralHelp.BackColor = Global.System.Drawing.SystemColors.Control
        Me.PIC_GeneralHelp.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_GeneralHelp.Location = New System.Drawing.Point(790, 13)
        Me.PIC_GeneralHelp.Name = "PIC_GeneralHelp"
        Me.PIC_GeneralHelp.Size = New System.Drawing.Size(16, 16)
        Me.PIC_GeneralHelp.TabIndex = 159
        Me.PIC_GeneralHelp.TabStop = False
        '
        'BTN_DuplicateSelectedStudy
        '
        Me.BTN_DuplicateSelectedStudy.FlatAppearance.BorderSize = 0
        Me.BTN_DuplicateSelectedStudy.FlatStyle = Global.System.Windows.Forms.FlatStyle.Flat
        Me.BTN_DuplicateSelectedStudy.Image = My.Resources.Resources.aft16_dupe
        Me.BTN_DuplicateSelectedStudy.Location = New System.Drawing.Point(324, 50)
        Me.BTN_DuplicateSelectedStudy.Name = "BTN_DuplicateSelectedStudy"
        Me.BTN_DuplicateSelectedStudy.Size = New System.Drawing.Size(24, 24)
        Me.BTN_DuplicateSelectedStudy.TabIndex = 26
        Me.BTN_DuplicateSelectedStudy.UseVisualStyleBackColor = False
        '
        'CMB_TimeLimitUnits
        '
        Me.CMB_TimeLimitUnits.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TimeLimitUnits.FormattingEnabled = True
        Me.CMB_TimeLimitUnits.Location = New System.Drawing.Point(608, 52)
        Me.CMB_TimeLimitUnits.Name = "CMB_TimeLimitUnits"
        Me.CMB_TimeLimitUnits.Size = New System.Drawing.Size(90, 21)
        Me.CMB_TimeLimitUnits.TabIndex = 25
        '
        'BTN_DeleteSelectedStudy
        '
        Me.BTN_DeleteSelectedStudy.FlatAppearance.BorderSize = 0
        Me.BTN_DeleteSelectedStudy.FlatStyle = Global.System.Windows.Forms.FlatStyle.Flat
        Me.BTN_DeleteSelectedStudy.Image = My.Resources.Resources.aft16_Delete
        Me.BTN_DeleteSelectedStudy.Location = New System.Drawing.Point(355, 50)
        Me.BTN_DeleteSelectedStudy.Name = "BTN_DeleteSelectedStudy"
        Me.BTN_DeleteSelectedStudy.Size = New System.Drawing.Size(24, 24)
        Me.BTN_DeleteSelectedStudy.TabIndex = 5
        Me.BTN_DeleteSelectedStudy.UseVisualStyleBackColor = False
        '
        'TXT_TimeLimit
        '
        Me.TXT_TimeLimit.Location = New System.Drawing.Point(542, 52)
        Me.TXT_TimeLimit.Name = "TXT_TimeLimit"
        Me.TXT_TimeLimit.Size = New System.Drawing.Size(60, 20)
        Me.TXT_TimeLimit.TabIndex = 2
        '
        'BTN_RenameStudy
        '
        Me.BTN_RenameStudy.FlatAppearance.BorderSize = 0
        Me.BTN_RenameStudy.FlatStyle = Global.System.Windows.Forms.FlatStyle.Flat
        Me.BTN_RenameStudy.Image = My.Resources.Resources.aft16_Label_Rename
        Me.BTN_RenameStudy.Location = New System.Drawing.Point(293, 50)
        Me.BTN_RenameStudy.Name = "BTN_RenameStudy"
        Me.BTN_RenameStudy.Size = New System.Drawing.Size(24, 24)
        Me.BTN_RenameStudy.TabIndex = 4
        Me.BTN_RenameStudy.UseVisualStyleBackColor = False
        '
        'LBL_TimeLimit
        '
        Me.LBL_TimeLimit.AutoSize = True
        Me.LBL_TimeLimit.Location = New System.Drawing.Point(408, 56)
        Me.LBL_TimeLimit.Name = "LBL_TimeLimit"
        Me.LBL_TimeLimit.Size = New System.Drawing.Size(128, 13)
        Me.LBL_TimeLimit.TabIndex = 1
        Me.LBL_TimeLimit.Text = "Individual Run Time Limit:"
        '
        'BTN_NewStudy
        '
        Me.BTN_NewStudy.FlatAppearance.BorderSize = 0
        Me.BTN_NewStudy.FlatStyle = Global.System.Windows.Forms.FlatStyle.Flat
        Me.BTN_NewStudy.Image = My.Resources.Resources.aft16_plusgreen
        Me.BTN_NewStudy.Location = New System.Drawing.Point(6, 50)
        Me.BTN_NewStudy.Name = "BTN_NewStudy"
        Me.BTN_NewStudy.Size = New System.Drawing.Size(24, 24)
        Me.BTN_NewStudy.TabIndex = 3
        Me.BTN_NewStudy.UseVisualStyleBackColor = False
        '
        'CMB_SelectedStudy
        '
        Me.CMB_SelectedStudy.DropDownStyle = Global.System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SelectedStudy.FormattingEnabled = True
        Me.CMB_SelectedStudy.Location = New System.Drawing.Point(36, 52)
        Me.CMB_SelectedStudy.Name = "CMB_SelectedStudy"
        Me.CMB_SelectedStudy.Size = New System.Drawing.Size(251, 21)
        Me.CMB_SelectedStudy.TabIndex = 2
        '
        'OPT_ModeRun
        '
        Me.OPT_ModeRun.AutoSize = True
        Me.OPT_ModeRun.Location = New System.Drawing.Point(124, 23)
        Me.OPT_ModeRun.Name = "OPT_ModeRun"
        Me.OPT_ModeRun.Size = New System.Drawing.Size(120, 17)
        Me.OPT_ModeRun.TabIndex = 1
        Me.OPT_ModeRun.Text = "Run Selected Study"
        Me.OPT_ModeRun.UseVisualStyleBackColor = True
        '
        'OPT_ModeIgnore
        '
        Me.OPT_ModeIgnore.AutoSize = True
        Me.OPT_ModeIgnore.Checked = True
        Me.OPT_ModeIgnore.Location = New System.Drawing.Point(10, 23)
        Me.OPT_ModeIgnore.Name = "OPT_ModeIgnore"
        Me.OPT_ModeIgnore.Size = New System.Drawing.Size(108, 17)
        Me.OPT_ModeIgnore.TabIndex = 0
        Me.OPT_ModeIgnore.TabStop = True
        Me.OPT_ModeIgnore.Text = "Ignore Parametric"
        Me.OPT_ModeIgnore.UseVisualStyleBackColor = True
        '
        'TREE_Variables
        '
        Me.TREE_Variables.Location = New System.Drawing.Point(15, 142)
        Me.TREE_Variables.MaximumSize = New System.Drawing.Size(400, 0)
        Me.TREE_Variables.MinimumSize = New System.Drawing.Size(400, 0)
        Me.TREE_Variables.Name = "TREE_Variables"
        Me.TREE_Variables.OptionsDragAndDrop.DragNodesMode = Global.DevExpress.XtraTreeList.DragNodesMode.Single
        Me.TREE_Variables.Size = New System.Drawing.Size(400, 316)
        Me.TREE_Variables.TabIndex = 4
        '
        'LAYOUT_Root
        '
        Me.LAYOUT_Root.EnableIndentsWithoutBorders = Global.DevExpress.Utils.DefaultBoolean.[True]
        Me.LAYOUT_Root.GroupBordersVisible = False
        Me.LAYOUT_Root.Items.AddRange(New Global.DevExpress.XtraLayout.BaseLayoutItem() {Me.LAYOUT_Tree, Me.LAYOUT_StudySelection, Me.LAYOUT_ParameterSettings, Me.LAYOUT_Distribution, Me.LAYOUT_Toolstrip, Me.LAY_ParamHelp, Me.LAY_NumberRuns, Me.LAY_GeneralCaution})
        Me.LAYOUT_Root.Name = "LAYOUT_Root"
        Me.LAYOUT_Root.Size = New System.Drawing.Size(842, 526)
        Me.LAYOUT_Root.TextVisible = False
        '
        'LAYOUT_Tree
        '
        Me.LAYOUT_Tree.Control = Me.TREE_Variables
        Me.LAYOUT_Tree.Location = New System.Drawing.Point(0, 130)
        Me.LAYOUT_Tree.Name = "LAYOUT_Tree"
        Me.LAYOUT_Tree.Size = New System.Drawing.Size(410, 323)
        Me.LAYOUT_Tree.Spacing = New DevExpress.XtraLayout.Utils.Padding(3, 3, 0, 3)
        Me.LAYOUT_Tree.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_Tree.TextVisible = False
        '
        'LAYOUT_StudySelection
        '
        Me.LAYOUT_StudySelection.Control = Me.GRP_StudySelection
        Me.LAYOUT_StudySelection.Location = New System.Drawing.Point(0, 0)
        Me.LAYOUT_StudySelection.MaxSize = New System.Drawing.Size(0, 97)
        Me.LAYOUT_StudySelection.MinSize = New System.Drawing.Size(110, 97)
        Me.LAYOUT_StudySelection.Name = "LAYOUT_StudySelection"
        Me.LAYOUT_StudySelection.Size = New System.Drawing.Size(822, 97)
        Me.LAYOUT_StudySelection.SizeConstraintsType = Global.DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_StudySelection.Spacing = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LAYOUT_StudySelection.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_StudySelection.TextVisible = False
        '
        'LAYOUT_ParameterSettings
        '
        Me.LAYOUT_ParameterSettings.Control = Me.GRP_ParameterSettings
        Me.LAYOUT_ParameterSettings.Location = New System.Drawing.Point(410, 130)
        Me.LAYOUT_ParameterSettings.MinSize = New System.Drawing.Size(110, 27)
        Me.LAYOUT_ParameterSettings.Name = "LAYOUT_ParameterSettings"
        Me.LAYOUT_ParameterSettings.Size = New System.Drawing.Size(412, 174)
        Me.LAYOUT_ParameterSettings.SizeConstraintsType = Global.DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_ParameterSettings.Spacing = New DevExpress.XtraLayout.Utils.Padding(3, 3, 0, 3)
        Me.LAYOUT_ParameterSettings.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_ParameterSettings.TextVisible = False
        '
        'LAYOUT_Distribution
        '
        Me.LAYOUT_Distribution.Control = Me.GRP_Distribution
        Me.LAYOUT_Distribution.Location = New System.Drawing.Point(410, 304)
        Me.LAYOUT_Distribution.MinSize = New System.Drawing.Size(110, 30)
        Me.LAYOUT_Distribution.Name = "LAYOUT_Distribution"
        Me.LAYOUT_Distribution.Size = New System.Drawing.Size(412, 202)
        Me.LAYOUT_Distribution.SizeConstraintsType = Global.DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_Distribution.Spacing = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LAYOUT_Distribution.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_Distribution.TextVisible = False
        '
        'LAYOUT_Toolstrip
        '
        Me.LAYOUT_Toolstrip.Control = Me.TS_TreeToolstrip
        Me.LAYOUT_Toolstrip.Location = New System.Drawing.Point(0, 97)
        Me.LAYOUT_Toolstrip.MaxSize = New System.Drawing.Size(444, 33)
        Me.LAYOUT_Toolstrip.MinSize = New System.Drawing.Size(444, 33)
        Me.LAYOUT_Toolstrip.Name = "LAYOUT_Toolstrip"
        Me.LAYOUT_Toolstrip.Size = New System.Drawing.Size(444, 33)
        Me.LAYOUT_Toolstrip.SizeConstraintsType = Global.DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAYOUT_Toolstrip.Spacing = New DevExpress.XtraLayout.Utils.Padding(3, 3, 6, 0)
        Me.LAYOUT_Toolstrip.TextSize = New System.Drawing.Size(0, 0)
        Me.LAYOUT_Toolstrip.TextVisible = False
        '
        'LAY_ParamHelp
        '
        Me.LAY_ParamHelp.Control = Me.PIC_ToolbarHelp
        Me.LAY_ParamHelp.Location = New System.Drawing.Point(444, 97)
        Me.LAY_ParamHelp.Name = "LAY_ParamHelp"
        Me.LAY_ParamHelp.Size = New System.Drawing.Size(33, 33)
        Me.LAY_ParamHelp.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 0)
        Me.LAY_ParamHelp.TextSize = New System.Drawing.Size(0, 0)
        Me.LAY_ParamHelp.TextVisible = False
        '
        'LAY_NumberRuns
        '
        Me.LAY_NumberRuns.Control = Me.LBL_RunsRequired
        Me.LAY_NumberRuns.Location = New System.Drawing.Point(477, 97)
        Me.LAY_NumberRuns.Name = "LAY_NumberRuns"
        Me.LAY_NumberRuns.Size = New System.Drawing.Size(345, 33)
        Me.LAY_NumberRuns.Spacing = New DevExpress.XtraLayout.Utils.Padding(0, 0, 8, 0)
        Me.LAY_NumberRuns.TextSize = New System.Drawing.Size(0, 0)
        Me.LAY_NumberRuns.TextVisible = False
        '
        'LAY_GeneralCaution
        '
        Me.LAY_GeneralCaution.Control = Me.PNL_GeneralCaution
        Me.LAY_GeneralCaution.Location = New System.Drawing.Point(0, 453)
        Me.LAY_GeneralCaution.MaxSize = New System.Drawing.Size(0, 53)
        Me.LAY_GeneralCaution.MinSize = New System.Drawing.Size(104, 53)
        Me.LAY_GeneralCaution.Name = "LAY_GeneralCaution"
        Me.LAY_GeneralCaution.Size = New System.Drawing.Size(410, 53)
        Me.LAY_GeneralCaution.SizeConstraintsType = Global.DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LAY_GeneralCaution.TextSize = New System.Drawing.Size(0, 0)
        Me.LAY_GeneralCaution.TextVisible = False
        '
        'MNU_AddIndependent
        '
        Me.MNU_AddIndependent.Items.AddRange(New Global.System.Windows.Forms.ToolStripItem() {Me.TSI_AddIndependentGroup})
        Me.MNU_AddIndependent.Name = "MNU_AddIndependent"
        Me.MNU_AddIndependent.Size = New System.Drawing.Size(203, 26)
        '
        'TSI_AddIndependentGroup
        '
        Me.TSI_AddIndependentGroup.Name = "TSI_AddIndependentGroup"
        Me.TSI_AddIndependentGroup.Size = New System.Drawing.Size(202, 22)
        Me.TSI_AddIndependentGroup.Text = "Add Independent Group"
        '
        'AS_ParametricStudyUC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = Global.System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LAYOUT_Control)
        Me.MinimumSize = New System.Drawing.Size(842, 526)
        Me.Name = "AS_ParametricStudyUC"
        Me.Size = New System.Drawing.Size(842, 526)
        CType(Me.LAYOUT_Control, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LAYOUT_Control.ResumeLayout(False)
        Me.PNL_GeneralCaution.ResumeLayout(False)
        CType(Me.PIC_GeneralCautionHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_GeneralCaution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_ToolbarHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TS_TreeToolstrip.ResumeLayout(False)
        Me.TS_TreeToolstrip.PerformLayout()
        Me.GRP_Distribution.ResumeLayout(False)
        Me.GRP_Distribution.PerformLayout()
        Me.GRP_ParameterSettings.ResumeLayout(False)
        Me.GRP_ParameterSettings.PerformLayout()
        CType(Me.PIC_ObjUndefined, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GRP_StudySelection.ResumeLayout(False)
        Me.GRP_StudySelection.PerformLayout()
        CType(Me.PIC_GeneralHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TREE_Variables, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_Root, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_Tree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_StudySelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_ParameterSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_Distribution, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAYOUT_Toolstrip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAY_ParamHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAY_NumberRuns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LAY_GeneralCaution, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MNU_AddIndependent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
