Partial Class TeeWye_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OPT_AutoArrange = New System.Windows.Forms.RadioButton()
        Me.OPT_UserArrange = New System.Windows.Forms.RadioButton()
        Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
        Me.TXT_Elevation = New System.Windows.Forms.TextBox()
        Me.CMB_ElevationUnits = New CodeBase.UnitComboBox()
        Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Jump = New System.Windows.Forms.Button()
        Me.TAB_Specs = New CodeBase.RENVEVIATab()
        Me.TAB_TeeWyeModel = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.LBL_ArrangeWarning = New System.Windows.Forms.Label()
        Me.PNL_ArrangementFlyoutSpace = New System.Windows.Forms.Panel()
        Me.PNL_TypeFlyoutSpace = New System.Windows.Forms.Panel()
        Me.PNL_Chevron = New System.Windows.Forms.Panel()
        Me.LBL_SimpleModel = New System.Windows.Forms.Label()
        Me.FRM_LossType = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LBL_Detailed = New System.Windows.Forms.Label()
        Me.LBL_Simple = New System.Windows.Forms.Label()
        Me.OPT_LossType_Simple = New System.Windows.Forms.RadioButton()
        Me.OPT_LossType_Detailed = New System.Windows.Forms.RadioButton()
        Me.TAB_Optional = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel()
        Me.FRM_TransCalcMethod = New System.Windows.Forms.GroupBox()
        Me.CMB_TansKCalc = New CodeBase.RENVEVIAComboBox()
        Me.TXT_MaxKValue = New System.Windows.Forms.TextBox()
        Me.LBL_MaxKValue = New System.Windows.Forms.Label()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.CMB_IconSize = New CodeBase.RENVEVIAComboBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me.FRM_Design = New System.Windows.Forms.GroupBox()
        Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox()
        Me.LBL_DesignFactorJct = New System.Windows.Forms.Label()
        Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox()
        Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_InitialTemperatureUnits = New CodeBase.UnitComboBox()
        Me.CMB_InitialPressureUnits = New CodeBase.UnitComboBox()
        Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
        Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
        Me.LBL_InitialPressure = New System.Windows.Forms.Label()
        Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.TAB_DesignAlerts = New CodeBase.RENVEVIATabPage()
        Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_DAInvert = New System.Windows.Forms.Button()
        Me.BTN_DAAll = New System.Windows.Forms.Button()
        Me.BTN_DANone = New System.Windows.Forms.Button()
        Me.BTN_DAManager = New System.Windows.Forms.Button()
        Me.LST_DesignAlerts = New CodeBase.RENVEVIACheckedListBox()
        Me.TAB_Sizing = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.LST_CostsInfo = New CodeBase.RENVEVIAListBox()
        Me.BTN_SetJctCost = New System.Windows.Forms.Button()
        Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
        Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
        Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
        Me.TAB_Notes = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.TAB_Status = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.LST_Undefined = New CodeBase.RENVEVIAListBox()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me.PNL_AngleFlyoutSpace = New System.Windows.Forms.Panel()
        Me.FRA_Type = New System.Windows.Forms.GroupBox()
        Me.OPT_Type_AreaChange = New System.Windows.Forms.RadioButton()
        Me.OPT_Type_Wye = New System.Windows.Forms.RadioButton()
        Me.LBL_TypeWye = New System.Windows.Forms.Label()
        Me.OPT_Type_Sharp = New System.Windows.Forms.RadioButton()
        Me.LBL_TypeAreaChange = New System.Windows.Forms.Label()
        Me.OPT_Type_Rounded = New System.Windows.Forms.RadioButton()
        Me.LBL_TypeRound = New System.Windows.Forms.Label()
        Me.LBL_TypeSharp = New System.Windows.Forms.Label()
        Me.TOG_LossModel = New DevExpress.XtraEditors.ToggleSwitch()
        Me.LBL_Degree = New System.Windows.Forms.Label()
        Me.LBL_Angle = New System.Windows.Forms.Label()
        Me.TXT_Angle = New System.Windows.Forms.TextBox()
        Me.FLY_Type = New DevExpress.Utils.FlyoutPanel()
        Me.FLY_CTRL_Type = New DevExpress.Utils.FlyoutPanelControl()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.FRM_Pipes = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PIC_Diagram = New System.Windows.Forms.PictureBox()
        Me.CMB_Pipes_a = New CodeBase.RENVEVIAComboBox()
        Me.BTN_Flip = New System.Windows.Forms.Button()
        Me.CMB_Pipes_b = New CodeBase.RENVEVIAComboBox()
        Me.CMB_Pipes_c = New CodeBase.RENVEVIAComboBox()
        Me.BTN_Left = New System.Windows.Forms.Button()
        Me.BTN_Right = New System.Windows.Forms.Button()
        Me.LBL_Pipes_a = New System.Windows.Forms.Label()
        Me.LBL_Pipes_b = New System.Windows.Forms.Label()
        Me.LBL_Pipes_c = New System.Windows.Forms.Label()
        Me.FLY_Angle = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl2 = New DevExpress.Utils.FlyoutPanelControl()
        Me.BTN_FlipY = New System.Windows.Forms.Button()
        Me.CHK_SyncArrangement = New System.Windows.Forms.CheckBox()
        Me.LBL_Message = New System.Windows.Forms.Label()
        Me.LBL_CustomList = New System.Windows.Forms.Label()
        Me.LBL_SameAs = New System.Windows.Forms.Label()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.LBL_JctNumber = New System.Windows.Forms.Label()
        Me.CMB_CustomList = New CodeBase.RENVEVIAComboBox()
        Me.CMB_SameAs = New CodeBase.RENVEVIAComboBox()
        Me.CMB_Name = New CodeBase.RENVEVIAComboBox()
        Me.FLY_Arrangement = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl3 = New DevExpress.Utils.FlyoutPanelControl()
        Me.FLY_Chevron = New DevExpress.Utils.FlyoutPanel()
        Me.FlyoutPanelControl1 = New DevExpress.Utils.FlyoutPanelControl()
        Me.PIC_Chevron = New System.Windows.Forms.PictureBox()
        Me.TIM_Spin = New System.Windows.Forms.Timer(Me.components)
        Me.TTP_InvalidInput = New System.Windows.Forms.ToolTip(Me.components)
        Me.PIC_HelpArrangeMode = New System.Windows.Forms.PictureBox()
        Me.FRM_Elevation.SuspendLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_TeeWyeModel.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.FRM_LossType.SuspendLayout()
        Me.TAB_Optional.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_TransCalcMethod.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Design.SuspendLayout()
        Me.FRM_InitialPressure.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.TAB_DesignAlerts.SuspendLayout()
        Me._FRM_DesignAlerts.SuspendLayout()
        Me.TAB_Sizing.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_Sizing.SuspendLayout()
        Me.TAB_Notes.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.TAB_Status.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        CType(Me.TOG_LossModel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLY_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Type.SuspendLayout()
        CType(Me.FLY_CTRL_Type, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_CTRL_Type.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.FRM_Pipes.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PIC_Diagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLY_Angle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Angle.SuspendLayout()
        CType(Me.FlyoutPanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FLY_Arrangement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Arrangement.SuspendLayout()
        CType(Me.FlyoutPanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl3.SuspendLayout()
        CType(Me.FLY_Chevron, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FLY_Chevron.SuspendLayout()
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlyoutPanelControl1.SuspendLayout()
        CType(Me.PIC_Chevron, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_HelpArrangeMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'OPT_AutoArrange
        '
        Me.OPT_AutoArrange.AutoSize = True
        Me.OPT_AutoArrange.Location = New System.Drawing.Point(6, 21)
        Me.OPT_AutoArrange.Name = "OPT_AutoArrange"
        Me.OPT_AutoArrange.Size = New System.Drawing.Size(74, 17)
        Me.OPT_AutoArrange.TabIndex = 0
        Me.OPT_AutoArrange.TabStop = True
        Me.OPT_AutoArrange.Text = "Auto-Sync"
        Me.ToolTip1.SetToolTip(Me.OPT_AutoArrange, "Arrangement will be automatically synchronized with the Workspace Pipe layout." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "When the Pipe layout is changed " &
        "on the Workspace, the A,B, and C Pipes will be re-evaluated.")
        Me.OPT_AutoArrange.UseVisualStyleBackColor = True
        '
        'OPT_UserArrange
        '
        Me.OPT_UserArrange.AutoSize = True
        Me.OPT_UserArrange.Location = New System.Drawing.Point(81, 21)
        Me.OPT_UserArrange.Name = "OPT_UserArrange"
        Me.OPT_UserArrange.Size = New System.Drawing.Size(47, 17)
        Me.OPT_UserArrange.TabIndex = 1
        Me.OPT_UserArrange.TabStop = True
        Me.OPT_UserArrange.Text = "User"
        Me.ToolTip1.SetToolTip(Me.OPT_UserArrange, "Arrangement will remain as selected regardless of workspace layout")
        Me.OPT_UserArrange.UseVisualStyleBackColor = True
        '
        'FRM_Elevation
        '
        Me.FRM_Elevation.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
        Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
        Me.FRM_Elevation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Elevation.Location = New System.Drawing.Point(354, 57)
        Me.FRM_Elevation.Name = "FRM_Elevation"
        Me.FRM_Elevation.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Elevation.Size = New System.Drawing.Size(178, 47)
        Me.FRM_Elevation.TabIndex = 13
        Me.FRM_Elevation.TabStop = False
        Me.FRM_Elevation.Text = "Ele&vation"
        '
        'TXT_Elevation
        '
        Me.TXT_Elevation.AcceptsReturn = True
        Me.TXT_Elevation.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Elevation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Elevation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Elevation.Location = New System.Drawing.Point(12, 19)
        Me.TXT_Elevation.MaxLength = 0
        Me.TXT_Elevation.Name = "TXT_Elevation"
        Me.TXT_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Elevation.Size = New System.Drawing.Size(63, 20)
        Me.TXT_Elevation.TabIndex = 0
        '
        'CMB_ElevationUnits
        '
        Me.CMB_ElevationUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_ElevationUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_ElevationUnits.Location = New System.Drawing.Point(79, 19)
        Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
        Me.CMB_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_ElevationUnits.Size = New System.Drawing.Size(91, 21)
        Me.CMB_ElevationUnits.TabIndex = 1
        '
        'TXT_JctNumber
        '
        Me.TXT_JctNumber.AcceptsReturn = True
        Me.TXT_JctNumber.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_JctNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_JctNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_JctNumber.Location = New System.Drawing.Point(128, 12)
        Me.TXT_JctNumber.MaxLength = 0
        Me.TXT_JctNumber.Name = "TXT_JctNumber"
        Me.TXT_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_JctNumber.Size = New System.Drawing.Size(65, 20)
        Me.TXT_JctNumber.TabIndex = 5
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(536, 90)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(536, 34)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_OK
        '
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(536, 6)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Jump
        '
        Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
        Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Jump.Location = New System.Drawing.Point(536, 62)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Jump.TabIndex = 2
        Me.BTN_Jump.Text = "     &Jump..."
        Me.BTN_Jump.UseVisualStyleBackColor = False
        '
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.Controls.Add(Me.TAB_TeeWyeModel)
        Me.TAB_Specs.Controls.Add(Me.TAB_Optional)
        Me.TAB_Specs.Controls.Add(Me.TAB_DesignAlerts)
        Me.TAB_Specs.Controls.Add(Me.TAB_Sizing)
        Me.TAB_Specs.Controls.Add(Me.TAB_Notes)
        Me.TAB_Specs.Controls.Add(Me.TAB_Status)
        Me.TAB_Specs.ImageList = Nothing
        Me.TAB_Specs.Location = New System.Drawing.Point(10, 124)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.SelectedIndex = 0
        Me.TAB_Specs.SelectedTab = Me.TAB_TeeWyeModel
        Me.TAB_Specs.SelectedTabPage = Me.TAB_TeeWyeModel
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Specs.ShowTabs = True
        Me.TAB_Specs.Size = New System.Drawing.Size(611, 404)
        Me.TAB_Specs.TabIndex = 14
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TeeWyeModel, Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'TAB_TeeWyeModel
        '
        Me.TAB_TeeWyeModel.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_TeeWyeModel.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_TeeWyeModel.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_TeeWyeModel.Name = "TAB_TeeWyeModel"
        Me.TAB_TeeWyeModel.Size = New System.Drawing.Size(609, 379)
        Me.TAB_TeeWyeModel.TabVisible = True
        Me.TAB_TeeWyeModel.Text = "Tee/Wye Mode&l"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_ArrangeWarning)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_ArrangementFlyoutSpace)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_TypeFlyoutSpace)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_Chevron)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_SimpleModel)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_LossType)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(244, 152)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'LBL_ArrangeWarning
        '
        Me.LBL_ArrangeWarning.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_ArrangeWarning.ForeColor = System.Drawing.Color.Red
        Me.LBL_ArrangeWarning.Location = New System.Drawing.Point(252, 10)
        Me.LBL_ArrangeWarning.Name = "LBL_ArrangeWarning"
        Me.LBL_ArrangeWarning.Size = New System.Drawing.Size(348, 46)
        Me.LBL_ArrangeWarning.TabIndex = 58
        Me.LBL_ArrangeWarning.Text = "Automatic arrangement could not be determined. Please ensure that the Tee/Wye arr" &
    "angement below is configured appropriately."
        Me.LBL_ArrangeWarning.Visible = False
        '
        'PNL_ArrangementFlyoutSpace
        '
        Me.PNL_ArrangementFlyoutSpace.Location = New System.Drawing.Point(252, 62)
        Me.PNL_ArrangementFlyoutSpace.Name = "PNL_ArrangementFlyoutSpace"
        Me.PNL_ArrangementFlyoutSpace.Size = New System.Drawing.Size(348, 308)
        Me.PNL_ArrangementFlyoutSpace.TabIndex = 7
        '
        'PNL_TypeFlyoutSpace
        '
        Me.PNL_TypeFlyoutSpace.Location = New System.Drawing.Point(11, 62)
        Me.PNL_TypeFlyoutSpace.Name = "PNL_TypeFlyoutSpace"
        Me.PNL_TypeFlyoutSpace.Size = New System.Drawing.Size(226, 308)
        Me.PNL_TypeFlyoutSpace.TabIndex = 5
        '
        'PNL_Chevron
        '
        Me.PNL_Chevron.Location = New System.Drawing.Point(233, 101)
        Me.PNL_Chevron.Name = "PNL_Chevron"
        Me.PNL_Chevron.Size = New System.Drawing.Size(28, 28)
        Me.PNL_Chevron.TabIndex = 57
        '
        'LBL_SimpleModel
        '
        Me.LBL_SimpleModel.AutoSize = True
        Me.LBL_SimpleModel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_SimpleModel.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SimpleModel.Location = New System.Drawing.Point(188, 28)
        Me.LBL_SimpleModel.Name = "LBL_SimpleModel"
        Me.LBL_SimpleModel.Size = New System.Drawing.Size(307, 15)
        Me.LBL_SimpleModel.TabIndex = 57
        Me.LBL_SimpleModel.Text = "Simple model will assume no losses. No further input is required."
        '
        'FRM_LossType
        '
        Me.FRM_LossType.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_LossType.Controls.Add(Me.Panel1)
        Me.FRM_LossType.Controls.Add(Me.LBL_Detailed)
        Me.FRM_LossType.Controls.Add(Me.LBL_Simple)
        Me.FRM_LossType.Controls.Add(Me.OPT_LossType_Simple)
        Me.FRM_LossType.Controls.Add(Me.OPT_LossType_Detailed)
        Me.FRM_LossType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_LossType.Location = New System.Drawing.Point(11, 7)
        Me.FRM_LossType.Name = "FRM_LossType"
        Me.FRM_LossType.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_LossType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_LossType.Size = New System.Drawing.Size(171, 49)
        Me.FRM_LossType.TabIndex = 0
        Me.FRM_LossType.TabStop = False
        Me.FRM_LossType.Text = "Loss Model"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Panel1.Location = New System.Drawing.Point(85, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(2, 26)
        Me.Panel1.TabIndex = 57
        '
        'LBL_Detailed
        '
        Me.LBL_Detailed.AutoSize = True
        Me.LBL_Detailed.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Detailed.Location = New System.Drawing.Point(93, 21)
        Me.LBL_Detailed.Name = "LBL_Detailed"
        Me.LBL_Detailed.Size = New System.Drawing.Size(46, 13)
        Me.LBL_Detailed.TabIndex = 2
        Me.LBL_Detailed.Text = "Detailed"
        '
        'LBL_Simple
        '
        Me.LBL_Simple.AutoSize = True
        Me.LBL_Simple.BackColor = System.Drawing.SystemColors.Info
        Me.LBL_Simple.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LBL_Simple.Location = New System.Drawing.Point(35, 21)
        Me.LBL_Simple.Name = "LBL_Simple"
        Me.LBL_Simple.Size = New System.Drawing.Size(40, 15)
        Me.LBL_Simple.TabIndex = 1
        Me.LBL_Simple.Text = "Simple"
        '
        'OPT_LossType_Simple
        '
        Me.OPT_LossType_Simple.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_LossType_Simple.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_LossType_Simple.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_LossType_Simple.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.OPT_LossType_Simple.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OPT_LossType_Simple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_LossType_Simple.Location = New System.Drawing.Point(22, 15)
        Me.OPT_LossType_Simple.Name = "OPT_LossType_Simple"
        Me.OPT_LossType_Simple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_LossType_Simple.Size = New System.Drawing.Size(63, 26)
        Me.OPT_LossType_Simple.TabIndex = 0
        Me.OPT_LossType_Simple.Tag = "2"
        Me.OPT_LossType_Simple.UseVisualStyleBackColor = False
        '
        'OPT_LossType_Detailed
        '
        Me.OPT_LossType_Detailed.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_LossType_Detailed.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_LossType_Detailed.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_LossType_Detailed.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.OPT_LossType_Detailed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.OPT_LossType_Detailed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_LossType_Detailed.Location = New System.Drawing.Point(85, 15)
        Me.OPT_LossType_Detailed.Name = "OPT_LossType_Detailed"
        Me.OPT_LossType_Detailed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_LossType_Detailed.Size = New System.Drawing.Size(63, 26)
        Me.OPT_LossType_Detailed.TabIndex = 1
        Me.OPT_LossType_Detailed.Tag = "1"
        Me.OPT_LossType_Detailed.UseVisualStyleBackColor = False
        '
        'TAB_Optional
        '
        Me.TAB_Optional.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Optional.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Size = New System.Drawing.Size(609, 379)
        Me.TAB_Optional.TabVisible = True
        Me.TAB_Optional.Text = "O&ptional"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_TransCalcMethod)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_InitialPressure)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(244, 152)
        Me._FRM_TabFolder_1.TabIndex = 0
        Me._FRM_TabFolder_1.Text = "Frame1"
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
        Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(12, 222)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(234, 42)
        Me.LBL_LayersInfoHelp.TabIndex = 18
        Me.LBL_LayersInfoHelp.TabStop = True
        Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace La" &
    "yers. Click here for more information."
        Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
        '
        'FRM_TransCalcMethod
        '
        Me.FRM_TransCalcMethod.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_TransCalcMethod.Controls.Add(Me.CMB_TansKCalc)
        Me.FRM_TransCalcMethod.Controls.Add(Me.TXT_MaxKValue)
        Me.FRM_TransCalcMethod.Controls.Add(Me.LBL_MaxKValue)
        Me.FRM_TransCalcMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_TransCalcMethod.Location = New System.Drawing.Point(222, 5)
        Me.FRM_TransCalcMethod.Name = "FRM_TransCalcMethod"
        Me.FRM_TransCalcMethod.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_TransCalcMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_TransCalcMethod.Size = New System.Drawing.Size(204, 70)
        Me.FRM_TransCalcMethod.TabIndex = 4
        Me.FRM_TransCalcMethod.TabStop = False
        Me.FRM_TransCalcMethod.Text = "Transient K Factor"
        Me.FRM_TransCalcMethod.Visible = False
        '
        'CMB_TansKCalc
        '
        Me.CMB_TansKCalc.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_TansKCalc.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_TansKCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TansKCalc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_TansKCalc.Location = New System.Drawing.Point(16, 18)
        Me.CMB_TansKCalc.Name = "CMB_TansKCalc"
        Me.CMB_TansKCalc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_TansKCalc.Size = New System.Drawing.Size(175, 21)
        Me.CMB_TansKCalc.TabIndex = 0
        '
        'TXT_MaxKValue
        '
        Me.TXT_MaxKValue.AcceptsReturn = True
        Me.TXT_MaxKValue.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxKValue.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxKValue.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxKValue.Location = New System.Drawing.Point(110, 43)
        Me.TXT_MaxKValue.MaxLength = 0
        Me.TXT_MaxKValue.Name = "TXT_MaxKValue"
        Me.TXT_MaxKValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxKValue.Size = New System.Drawing.Size(80, 20)
        Me.TXT_MaxKValue.TabIndex = 2
        '
        'LBL_MaxKValue
        '
        Me.LBL_MaxKValue.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxKValue.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxKValue.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxKValue.Location = New System.Drawing.Point(25, 46)
        Me.LBL_MaxKValue.Name = "LBL_MaxKValue"
        Me.LBL_MaxKValue.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxKValue.Size = New System.Drawing.Size(85, 17)
        Me.LBL_MaxKValue.TabIndex = 1
        Me.LBL_MaxKValue.Text = "Maximum Value:"
        '
        'FRM_Icon
        '
        Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
        Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
        Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
        Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
        Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
        Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Icon.Location = New System.Drawing.Point(12, 161)
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Icon.Size = New System.Drawing.Size(204, 54)
        Me.FRM_Icon.TabIndex = 2
        Me.FRM_Icon.TabStop = False
        Me.FRM_Icon.Text = "Workspace Icon"
        '
        'BTN_ChangeIcon
        '
        Me.BTN_ChangeIcon.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ChangeIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ChangeIcon.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ChangeIcon.Location = New System.Drawing.Point(73, 22)
        Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
        Me.BTN_ChangeIcon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ChangeIcon.Size = New System.Drawing.Size(104, 21)
        Me.BTN_ChangeIcon.TabIndex = 0
        Me.BTN_ChangeIcon.Text = "Change &Icon..."
        Me.BTN_ChangeIcon.UseVisualStyleBackColor = False
        '
        'CMB_IconSize
        '
        Me.CMB_IconSize.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IconSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IconSize.Enabled = False
        Me.CMB_IconSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IconSize.Location = New System.Drawing.Point(123, 72)
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IconSize.Size = New System.Drawing.Size(73, 21)
        Me.CMB_IconSize.TabIndex = 3
        '
        'CHK_DefaultIconSize
        '
        Me.CHK_DefaultIconSize.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DefaultIconSize.Checked = True
        Me.CHK_DefaultIconSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_DefaultIconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DefaultIconSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(16, 55)
        Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
        Me.CHK_DefaultIconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(180, 17)
        Me.CHK_DefaultIconSize.TabIndex = 1
        Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
        Me.CHK_DefaultIconSize.UseVisualStyleBackColor = False
        '
        'IMG_Icon
        '
        Me.IMG_Icon.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Icon.Location = New System.Drawing.Point(16, 17)
        Me.IMG_Icon.Name = "IMG_Icon"
        Me.IMG_Icon.Size = New System.Drawing.Size(42, 32)
        Me.IMG_Icon.TabIndex = 56
        Me.IMG_Icon.TabStop = False
        '
        'LBL_IconSize
        '
        Me.LBL_IconSize.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_IconSize.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_IconSize.Enabled = False
        Me.LBL_IconSize.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_IconSize.Location = New System.Drawing.Point(33, 75)
        Me.LBL_IconSize.Name = "LBL_IconSize"
        Me.LBL_IconSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_IconSize.Size = New System.Drawing.Size(97, 14)
        Me.LBL_IconSize.TabIndex = 2
        Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
        '
        'FRM_Design
        '
        Me.FRM_Design.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Design.Controls.Add(Me.TXT_DesignFactorJct)
        Me.FRM_Design.Controls.Add(Me.LBL_DesignFactorJct)
        Me.FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Design.Location = New System.Drawing.Point(12, 109)
        Me.FRM_Design.Name = "FRM_Design"
        Me.FRM_Design.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Design.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Design.Size = New System.Drawing.Size(204, 45)
        Me.FRM_Design.TabIndex = 1
        Me.FRM_Design.TabStop = False
        Me.FRM_Design.Text = "Design Factor"
        '
        'TXT_DesignFactorJct
        '
        Me.TXT_DesignFactorJct.AcceptsReturn = True
        Me.TXT_DesignFactorJct.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_DesignFactorJct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(157, 16)
        Me.TXT_DesignFactorJct.MaxLength = 0
        Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
        Me.TXT_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(33, 20)
        Me.TXT_DesignFactorJct.TabIndex = 1
        Me.TXT_DesignFactorJct.Text = "1"
        '
        'LBL_DesignFactorJct
        '
        Me.LBL_DesignFactorJct.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_DesignFactorJct.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_DesignFactorJct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_DesignFactorJct.Location = New System.Drawing.Point(16, 21)
        Me.LBL_DesignFactorJct.Name = "LBL_DesignFactorJct"
        Me.LBL_DesignFactorJct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_DesignFactorJct.Size = New System.Drawing.Size(133, 17)
        Me.LBL_DesignFactorJct.TabIndex = 0
        Me.LBL_DesignFactorJct.Text = "Junction &Friction Loss:"
        '
        'FRM_InitialPressure
        '
        Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialTemperature)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialTemperatureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialPressureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialPressure)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Pressure)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Head)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialPressure)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialTemperature)
        Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_InitialPressure.Location = New System.Drawing.Point(12, 5)
        Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
        Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_InitialPressure.Size = New System.Drawing.Size(204, 102)
        Me.FRM_InitialPressure.TabIndex = 0
        Me.FRM_InitialPressure.TabStop = False
        Me.FRM_InitialPressure.Text = "Initial Guesses"
        '
        'TXT_InitialTemperature
        '
        Me.TXT_InitialTemperature.AcceptsReturn = True
        Me.TXT_InitialTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_InitialTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InitialTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InitialTemperature.Location = New System.Drawing.Point(14, 73)
        Me.TXT_InitialTemperature.MaxLength = 0
        Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
        Me.TXT_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InitialTemperature.Size = New System.Drawing.Size(67, 20)
        Me.TXT_InitialTemperature.TabIndex = 6
        '
        'CMB_InitialTemperatureUnits
        '
        Me.CMB_InitialTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InitialTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InitialTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InitialTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(89, 73)
        Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
        Me.CMB_InitialTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_InitialTemperatureUnits.TabIndex = 7
        '
        'CMB_InitialPressureUnits
        '
        Me.CMB_InitialPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_InitialPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_InitialPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_InitialPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(89, 35)
        Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
        Me.CMB_InitialPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(96, 21)
        Me.CMB_InitialPressureUnits.TabIndex = 4
        '
        'TXT_InitialPressure
        '
        Me.TXT_InitialPressure.AcceptsReturn = True
        Me.TXT_InitialPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_InitialPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InitialPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InitialPressure.Location = New System.Drawing.Point(14, 35)
        Me.TXT_InitialPressure.MaxLength = 0
        Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
        Me.TXT_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InitialPressure.Size = New System.Drawing.Size(67, 20)
        Me.TXT_InitialPressure.TabIndex = 3
        '
        'OPT_InitialPressure_Pressure
        '
        Me.OPT_InitialPressure_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InitialPressure_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InitialPressure_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(107, 16)
        Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
        Me.OPT_InitialPressure_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(73, 17)
        Me.OPT_InitialPressure_Pressure.TabIndex = 2
        Me.OPT_InitialPressure_Pressure.TabStop = True
        Me.OPT_InitialPressure_Pressure.Tag = "1"
        Me.OPT_InitialPressure_Pressure.Text = "Pressu&re"
        Me.OPT_InitialPressure_Pressure.UseVisualStyleBackColor = False
        '
        'OPT_InitialPressure_Head
        '
        Me.OPT_InitialPressure_Head.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_InitialPressure_Head.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_InitialPressure_Head.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(16, 16)
        Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
        Me.OPT_InitialPressure_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(82, 17)
        Me.OPT_InitialPressure_Head.TabIndex = 0
        Me.OPT_InitialPressure_Head.TabStop = True
        Me.OPT_InitialPressure_Head.Tag = "0"
        Me.OPT_InitialPressure_Head.Text = "Hea&d (HGL)"
        Me.OPT_InitialPressure_Head.UseVisualStyleBackColor = False
        '
        'LBL_InitialPressure
        '
        Me.LBL_InitialPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InitialPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InitialPressure.Location = New System.Drawing.Point(15, 19)
        Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
        Me.LBL_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InitialPressure.Size = New System.Drawing.Size(135, 13)
        Me.LBL_InitialPressure.TabIndex = 1
        Me.LBL_InitialPressure.Text = "Initial &Pressure:"
        '
        'LBL_InitialTemperature
        '
        Me.LBL_InitialTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_InitialTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InitialTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InitialTemperature.Location = New System.Drawing.Point(15, 58)
        Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
        Me.LBL_InitialTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InitialTemperature.Size = New System.Drawing.Size(135, 13)
        Me.LBL_InitialTemperature.TabIndex = 5
        Me.LBL_InitialTemperature.Text = "Initial Temperatu&re:"
        '
        'FRM_Display
        '
        Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Display.Location = New System.Drawing.Point(222, 85)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Display.Size = New System.Drawing.Size(149, 72)
        Me.FRM_Display.TabIndex = 3
        Me.FRM_Display.TabStop = False
        Me.FRM_Display.Text = "Display on Workspace"
        Me.FRM_Display.Visible = False
        '
        'CHK_DisplayNumber
        '
        Me.CHK_DisplayNumber.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DisplayNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DisplayNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DisplayNumber.Location = New System.Drawing.Point(16, 20)
        Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
        Me.CHK_DisplayNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DisplayNumber.Size = New System.Drawing.Size(127, 19)
        Me.CHK_DisplayNumber.TabIndex = 0
        Me.CHK_DisplayNumber.Text = "Junction Numb&er"
        Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
        '
        'CHK_DisplayName
        '
        Me.CHK_DisplayName.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_DisplayName.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_DisplayName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_DisplayName.Location = New System.Drawing.Point(16, 45)
        Me.CHK_DisplayName.Name = "CHK_DisplayName"
        Me.CHK_DisplayName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_DisplayName.Size = New System.Drawing.Size(127, 19)
        Me.CHK_DisplayName.TabIndex = 1
        Me.CHK_DisplayName.Text = "J&unction Name"
        Me.CHK_DisplayName.UseVisualStyleBackColor = False
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Size = New System.Drawing.Size(609, 379)
        Me.TAB_DesignAlerts.TabVisible = True
        Me.TAB_DesignAlerts.Text = "&Design Alerts"
        '
        '_FRM_DesignAlerts
        '
        Me._FRM_DesignAlerts.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
        Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
        Me._FRM_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_DesignAlerts.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_DesignAlerts.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_DesignAlerts.Location = New System.Drawing.Point(0, 0)
        Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
        Me._FRM_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(244, 152)
        Me._FRM_DesignAlerts.TabIndex = 0
        Me._FRM_DesignAlerts.Text = "Frame1"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(26, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(185, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'BTN_DAInvert
        '
        Me.BTN_DAInvert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAInvert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAInvert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 189)
        Me.BTN_DAInvert.Name = "BTN_DAInvert"
        Me.BTN_DAInvert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAInvert.Size = New System.Drawing.Size(48, 21)
        Me.BTN_DAInvert.TabIndex = 4
        Me.BTN_DAInvert.Text = "Invert"
        Me.BTN_DAInvert.UseVisualStyleBackColor = False
        '
        'BTN_DAAll
        '
        Me.BTN_DAAll.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAAll.Location = New System.Drawing.Point(28, 189)
        Me.BTN_DAAll.Name = "BTN_DAAll"
        Me.BTN_DAAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAAll.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DAAll.TabIndex = 2
        Me.BTN_DAAll.Text = "All"
        Me.BTN_DAAll.UseVisualStyleBackColor = False
        '
        'BTN_DANone
        '
        Me.BTN_DANone.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DANone.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DANone.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DANone.Location = New System.Drawing.Point(69, 189)
        Me.BTN_DANone.Name = "BTN_DANone"
        Me.BTN_DANone.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DANone.Size = New System.Drawing.Size(41, 21)
        Me.BTN_DANone.TabIndex = 3
        Me.BTN_DANone.Text = "None"
        Me.BTN_DANone.UseVisualStyleBackColor = False
        '
        'BTN_DAManager
        '
        Me.BTN_DAManager.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DAManager.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DAManager.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DAManager.Image = My.Resources.Resources.DesignAlertBlack_16
        Me.BTN_DAManager.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_DAManager.Location = New System.Drawing.Point(326, 189)
        Me.BTN_DAManager.Name = "BTN_DAManager"
        Me.BTN_DAManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DAManager.Size = New System.Drawing.Size(150, 27)
        Me.BTN_DAManager.TabIndex = 5
        Me.BTN_DAManager.Text = "     Design Alert &Manager..."
        Me.BTN_DAManager.UseVisualStyleBackColor = False
        '
        'LST_DesignAlerts
        '
        Me.LST_DesignAlerts.BackColor = System.Drawing.SystemColors.Window
        Me.LST_DesignAlerts.CheckOnClick = True
        Me.LST_DesignAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_DesignAlerts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_DesignAlerts.HorizontalScrollbar = True
        Me.LST_DesignAlerts.Location = New System.Drawing.Point(28, 33)
        Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
        Me.LST_DesignAlerts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_DesignAlerts.SelectedIndexLast = 0
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 154)
        Me.LST_DesignAlerts.TabIndex = 0
        '
        'TAB_Sizing
        '
        Me.TAB_Sizing.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Sizing.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_Sizing.Name = "TAB_Sizing"
        Me.TAB_Sizing.Size = New System.Drawing.Size(609, 379)
        Me.TAB_Sizing.TabVisible = True
        Me.TAB_Sizing.Text = "Si&zing"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.LST_CostsInfo)
        Me._FRM_TabFolder_2.Controls.Add(Me.BTN_SetJctCost)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Sizing)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_CostDBDesc)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(244, 152)
        Me._FRM_TabFolder_2.TabIndex = 0
        Me._FRM_TabFolder_2.Text = "Frame1"
        '
        'LST_CostsInfo
        '
        Me.LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window
        Me.LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_CostsInfo.Location = New System.Drawing.Point(298, 28)
        Me.LST_CostsInfo.Name = "LST_CostsInfo"
        Me.LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_CostsInfo.SelectedIndexLast = 0
        Me.LST_CostsInfo.Size = New System.Drawing.Size(297, 199)
        Me.LST_CostsInfo.TabIndex = 0
        '
        'BTN_SetJctCost
        '
        Me.BTN_SetJctCost.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetJctCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetJctCost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetJctCost.Location = New System.Drawing.Point(298, 233)
        Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
        Me.BTN_SetJctCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetJctCost.Size = New System.Drawing.Size(155, 21)
        Me.BTN_SetJctCost.TabIndex = 3
        Me.BTN_SetJctCost.Text = "Cost Application..."
        Me.BTN_SetJctCost.UseVisualStyleBackColor = False
        '
        'FRM_Sizing
        '
        Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
        Me.FRM_Sizing.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Sizing.Location = New System.Drawing.Point(17, 12)
        Me.FRM_Sizing.Name = "FRM_Sizing"
        Me.FRM_Sizing.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Sizing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Sizing.Size = New System.Drawing.Size(268, 87)
        Me.FRM_Sizing.TabIndex = 0
        Me.FRM_Sizing.TabStop = False
        Me.FRM_Sizing.Text = "Sizing and Cost"
        '
        'OPT_IncludeCost_DoNotInclude
        '
        Me.OPT_IncludeCost_DoNotInclude.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_DoNotInclude.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_DoNotInclude.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(10, 19)
        Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
        Me.OPT_IncludeCost_DoNotInclude.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(169, 19)
        Me.OPT_IncludeCost_DoNotInclude.TabIndex = 0
        Me.OPT_IncludeCost_DoNotInclude.TabStop = True
        Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
        Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
        Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
        '
        'OPT_IncludeCost_CostReportOnly
        '
        Me.OPT_IncludeCost_CostReportOnly.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_CostReportOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_CostReportOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(10, 40)
        Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
        Me.OPT_IncludeCost_CostReportOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(249, 19)
        Me.OPT_IncludeCost_CostReportOnly.TabIndex = 1
        Me.OPT_IncludeCost_CostReportOnly.TabStop = True
        Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
        Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost &Report Only"
        Me.OPT_IncludeCost_CostReportOnly.UseVisualStyleBackColor = False
        '
        'OPT_IncludeCost_All
        '
        Me.OPT_IncludeCost_All.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncludeCost_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncludeCost_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(10, 60)
        Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
        Me.OPT_IncludeCost_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(249, 19)
        Me.OPT_IncludeCost_All.TabIndex = 2
        Me.OPT_IncludeCost_All.TabStop = True
        Me.OPT_IncludeCost_All.Tag = "2"
        Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
        Me.OPT_IncludeCost_All.UseVisualStyleBackColor = False
        '
        'LBL_CostDBDesc
        '
        Me.LBL_CostDBDesc.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CostDBDesc.Location = New System.Drawing.Point(298, 12)
        Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
        Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CostDBDesc.Size = New System.Drawing.Size(275, 14)
        Me.LBL_CostDBDesc.TabIndex = 1
        Me.LBL_CostDBDesc.Text = "Cost Information:"
        '
        'TAB_Notes
        '
        Me.TAB_Notes.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Notes.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Size = New System.Drawing.Size(609, 379)
        Me.TAB_Notes.TabVisible = True
        Me.TAB_Notes.Text = "No&tes"
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_ClearText)
        Me._FRM_TabFolder_3.Controls.Add(Me.TXT_Notes)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(244, 152)
        Me._FRM_TabFolder_3.TabIndex = 0
        Me._FRM_TabFolder_3.Text = "Frame1"
        '
        'BTN_ClearText
        '
        Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ClearText.Location = New System.Drawing.Point(244, 346)
        Me.BTN_ClearText.Name = "BTN_ClearText"
        Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ClearText.Size = New System.Drawing.Size(105, 21)
        Me.BTN_ClearText.TabIndex = 1
        Me.BTN_ClearText.Text = "Clear Te&xt"
        Me.BTN_ClearText.UseVisualStyleBackColor = False
        '
        'TXT_Notes
        '
        Me.TXT_Notes.AcceptsReturn = True
        Me.TXT_Notes.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Notes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Notes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Notes.Location = New System.Drawing.Point(20, 27)
        Me.TXT_Notes.MaxLength = 0
        Me.TXT_Notes.Multiline = True
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Notes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TXT_Notes.Size = New System.Drawing.Size(567, 311)
        Me.TXT_Notes.TabIndex = 0
        '
        'TAB_Status
        '
        Me.TAB_Status.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_Status.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Size = New System.Drawing.Size(609, 379)
        Me.TAB_Status.TabVisible = True
        Me.TAB_Status.Text = "Status"
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_4.Controls.Add(Me.LST_Undefined)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_Undefined)
        Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(244, 152)
        Me._FRM_TabFolder_4.TabIndex = 0
        Me._FRM_TabFolder_4.Text = "Frame1"
        '
        'LST_Undefined
        '
        Me.LST_Undefined.BackColor = System.Drawing.SystemColors.Window
        Me.LST_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LST_Undefined.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LST_Undefined.Location = New System.Drawing.Point(20, 36)
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LST_Undefined.SelectedIndexLast = 0
        Me.LST_Undefined.Size = New System.Drawing.Size(567, 316)
        Me.LST_Undefined.TabIndex = 1
        '
        'LBL_Undefined
        '
        Me.LBL_Undefined.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Undefined.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Undefined.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Undefined.Location = New System.Drawing.Point(17, 17)
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Undefined.Size = New System.Drawing.Size(208, 13)
        Me.LBL_Undefined.TabIndex = 0
        Me.LBL_Undefined.Text = "Undefined Items:"
        '
        'PNL_AngleFlyoutSpace
        '
        Me.PNL_AngleFlyoutSpace.Location = New System.Drawing.Point(908, 261)
        Me.PNL_AngleFlyoutSpace.Name = "PNL_AngleFlyoutSpace"
        Me.PNL_AngleFlyoutSpace.Size = New System.Drawing.Size(215, 32)
        Me.PNL_AngleFlyoutSpace.TabIndex = 6
        '
        'FRA_Type
        '
        Me.FRA_Type.BackColor = System.Drawing.SystemColors.Control
        Me.FRA_Type.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRA_Type.Location = New System.Drawing.Point(1129, 12)
        Me.FRA_Type.Name = "FRA_Type"
        Me.FRA_Type.Padding = New System.Windows.Forms.Padding(0)
        Me.FRA_Type.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRA_Type.Size = New System.Drawing.Size(226, 308)
        Me.FRA_Type.TabIndex = 4
        Me.FRA_Type.TabStop = False
        Me.FRA_Type.Text = "Type"
        '
        'OPT_Type_AreaChange
        '
        Me.OPT_Type_AreaChange.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Type_AreaChange.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Type_AreaChange.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Type_AreaChange.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Type_AreaChange.Image = My.Resources.Resources.aft_64x64_TeeAreaChange
        Me.OPT_Type_AreaChange.Location = New System.Drawing.Point(9, 165)
        Me.OPT_Type_AreaChange.Name = "OPT_Type_AreaChange"
        Me.OPT_Type_AreaChange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Type_AreaChange.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Type_AreaChange.TabIndex = 2
        Me.OPT_Type_AreaChange.Tag = "2"
        Me.OPT_Type_AreaChange.UseVisualStyleBackColor = False
        '
        'OPT_Type_Wye
        '
        Me.OPT_Type_Wye.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Type_Wye.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Type_Wye.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Type_Wye.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Type_Wye.Image = My.Resources.Resources.aft_64x64_Wye
        Me.OPT_Type_Wye.Location = New System.Drawing.Point(9, 235)
        Me.OPT_Type_Wye.Name = "OPT_Type_Wye"
        Me.OPT_Type_Wye.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Type_Wye.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Type_Wye.TabIndex = 3
        Me.OPT_Type_Wye.Tag = "3"
        Me.OPT_Type_Wye.UseVisualStyleBackColor = False
        '
        'LBL_TypeWye
        '
        Me.LBL_TypeWye.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBL_TypeWye.Location = New System.Drawing.Point(79, 246)
        Me.LBL_TypeWye.Name = "LBL_TypeWye"
        Me.LBL_TypeWye.Size = New System.Drawing.Size(99, 47)
        Me.LBL_TypeWye.TabIndex = 60
        Me.LBL_TypeWye.Text = "Symmetrical &Wye (Aa + Ab = Ac)"
        '
        'OPT_Type_Sharp
        '
        Me.OPT_Type_Sharp.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Type_Sharp.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Type_Sharp.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Type_Sharp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Type_Sharp.Image = My.Resources.Resources.aft_64x64_TeeSharp
        Me.OPT_Type_Sharp.Location = New System.Drawing.Point(9, 25)
        Me.OPT_Type_Sharp.Name = "OPT_Type_Sharp"
        Me.OPT_Type_Sharp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Type_Sharp.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Type_Sharp.TabIndex = 0
        Me.OPT_Type_Sharp.Tag = "0"
        Me.OPT_Type_Sharp.UseVisualStyleBackColor = False
        '
        'LBL_TypeAreaChange
        '
        Me.LBL_TypeAreaChange.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBL_TypeAreaChange.Location = New System.Drawing.Point(78, 176)
        Me.LBL_TypeAreaChange.Name = "LBL_TypeAreaChange"
        Me.LBL_TypeAreaChange.Size = New System.Drawing.Size(107, 45)
        Me.LBL_TypeAreaChange.TabIndex = 59
        Me.LBL_TypeAreaChange.Text = "Tee (Area Chan&ge)  (Ab = Aa + Ac)"
        '
        'OPT_Type_Rounded
        '
        Me.OPT_Type_Rounded.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Type_Rounded.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Type_Rounded.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Type_Rounded.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Type_Rounded.Image = My.Resources.Resources.aft_64x64_TeeRound
        Me.OPT_Type_Rounded.Location = New System.Drawing.Point(9, 95)
        Me.OPT_Type_Rounded.Name = "OPT_Type_Rounded"
        Me.OPT_Type_Rounded.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Type_Rounded.Size = New System.Drawing.Size(64, 64)
        Me.OPT_Type_Rounded.TabIndex = 1
        Me.OPT_Type_Rounded.Tag = "1"
        Me.OPT_Type_Rounded.UseVisualStyleBackColor = False
        '
        'LBL_TypeRound
        '
        Me.LBL_TypeRound.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBL_TypeRound.Location = New System.Drawing.Point(78, 105)
        Me.LBL_TypeRound.Name = "LBL_TypeRound"
        Me.LBL_TypeRound.Size = New System.Drawing.Size(142, 47)
        Me.LBL_TypeRound.TabIndex = 58
        Me.LBL_TypeRound.Text = "Tee (&Rounded, straight run) (Aa = Ab, Aa >= Ac)"
        '
        'LBL_TypeSharp
        '
        Me.LBL_TypeSharp.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.LBL_TypeSharp.Location = New System.Drawing.Point(79, 34)
        Me.LBL_TypeSharp.Name = "LBL_TypeSharp"
        Me.LBL_TypeSharp.Size = New System.Drawing.Size(139, 48)
        Me.LBL_TypeSharp.TabIndex = 57
        Me.LBL_TypeSharp.Text = "Tee (Sharp, straight r&un) (Aa = Ab, Aa >= Ac)"
        '
        'TOG_LossModel
        '
        Me.TOG_LossModel.Location = New System.Drawing.Point(904, 116)
        Me.TOG_LossModel.Name = "TOG_LossModel"
        Me.TOG_LossModel.Properties.AllowFocused = False
        Me.TOG_LossModel.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TOG_LossModel.Properties.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.ControlLight
        Me.TOG_LossModel.Properties.LookAndFeel.SkinMaskColor2 = System.Drawing.Color.Black
        Me.TOG_LossModel.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.TOG_LossModel.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TOG_LossModel.Properties.OffText = "Simple"
        Me.TOG_LossModel.Properties.OnText = "Detailed"
        Me.TOG_LossModel.Size = New System.Drawing.Size(62, 19)
        Me.TOG_LossModel.TabIndex = 0
        '
        'LBL_Degree
        '
        Me.LBL_Degree.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Degree.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Degree.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Degree.Location = New System.Drawing.Point(114, 276)
        Me.LBL_Degree.Name = "LBL_Degree"
        Me.LBL_Degree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Degree.Size = New System.Drawing.Size(103, 27)
        Me.LBL_Degree.TabIndex = 3
        Me.LBL_Degree.Text = "Degrees (15-165)"
        '
        'LBL_Angle
        '
        Me.LBL_Angle.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Angle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Angle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Angle.Location = New System.Drawing.Point(14, 276)
        Me.LBL_Angle.Name = "LBL_Angle"
        Me.LBL_Angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Angle.Size = New System.Drawing.Size(62, 14)
        Me.LBL_Angle.TabIndex = 1
        Me.LBL_Angle.Text = "A&ngle (alpha):"
        '
        'TXT_Angle
        '
        Me.TXT_Angle.AcceptsReturn = True
        Me.TXT_Angle.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Angle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Angle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Angle.Location = New System.Drawing.Point(69, 273)
        Me.TXT_Angle.MaxLength = 0
        Me.TXT_Angle.Name = "TXT_Angle"
        Me.TXT_Angle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Angle.Size = New System.Drawing.Size(39, 20)
        Me.TXT_Angle.TabIndex = 2
        Me.TXT_Angle.Text = "90"
        '
        'FLY_Type
        '
        Me.FLY_Type.Controls.Add(Me.FLY_CTRL_Type)
        Me.FLY_Type.Location = New System.Drawing.Point(661, 6)
        Me.FLY_Type.Name = "FLY_Type"
        Me.FLY_Type.Options.AnchorType = DevExpress.Utils.Win.PopupToolWindowAnchor.Top
        Me.FLY_Type.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_Type.OwnerControl = Me.PNL_TypeFlyoutSpace
        Me.FLY_Type.Size = New System.Drawing.Size(226, 308)
        Me.FLY_Type.TabIndex = 6
        '
        'FLY_CTRL_Type
        '
        Me.FLY_CTRL_Type.Controls.Add(Me.Panel2)
        Me.FLY_CTRL_Type.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FLY_CTRL_Type.FlyoutPanel = Me.FLY_Type
        Me.FLY_CTRL_Type.Location = New System.Drawing.Point(0, 0)
        Me.FLY_CTRL_Type.Name = "FLY_CTRL_Type"
        Me.FLY_CTRL_Type.Size = New System.Drawing.Size(226, 308)
        Me.FLY_CTRL_Type.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.OPT_Type_AreaChange)
        Me.Panel2.Controls.Add(Me.OPT_Type_Sharp)
        Me.Panel2.Controls.Add(Me.OPT_Type_Wye)
        Me.Panel2.Controls.Add(Me.LBL_TypeAreaChange)
        Me.Panel2.Controls.Add(Me.LBL_TypeSharp)
        Me.Panel2.Controls.Add(Me.OPT_Type_Rounded)
        Me.Panel2.Controls.Add(Me.LBL_TypeRound)
        Me.Panel2.Controls.Add(Me.LBL_TypeWye)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(226, 308)
        Me.Panel2.TabIndex = 59
        '
        'FRM_Pipes
        '
        Me.FRM_Pipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Pipes.Controls.Add(Me.PIC_HelpArrangeMode)
        Me.FRM_Pipes.Controls.Add(Me.GroupBox1)
        Me.FRM_Pipes.Controls.Add(Me.LBL_Degree)
        Me.FRM_Pipes.Controls.Add(Me.TXT_Angle)
        Me.FRM_Pipes.Controls.Add(Me.PIC_Diagram)
        Me.FRM_Pipes.Controls.Add(Me.LBL_Angle)
        Me.FRM_Pipes.Controls.Add(Me.CMB_Pipes_a)
        Me.FRM_Pipes.Controls.Add(Me.BTN_Flip)
        Me.FRM_Pipes.Controls.Add(Me.CMB_Pipes_b)
        Me.FRM_Pipes.Controls.Add(Me.CMB_Pipes_c)
        Me.FRM_Pipes.Controls.Add(Me.BTN_Left)
        Me.FRM_Pipes.Controls.Add(Me.BTN_Right)
        Me.FRM_Pipes.Controls.Add(Me.LBL_Pipes_a)
        Me.FRM_Pipes.Controls.Add(Me.LBL_Pipes_b)
        Me.FRM_Pipes.Controls.Add(Me.LBL_Pipes_c)
        Me.FRM_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Pipes.Location = New System.Drawing.Point(0, 0)
        Me.FRM_Pipes.Name = "FRM_Pipes"
        Me.FRM_Pipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Pipes.Size = New System.Drawing.Size(348, 308)
        Me.FRM_Pipes.TabIndex = 5
        Me.FRM_Pipes.TabStop = False
        Me.FRM_Pipes.Text = "Arrang&ement"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OPT_UserArrange)
        Me.GroupBox1.Controls.Add(Me.OPT_AutoArrange)
        Me.GroupBox1.Location = New System.Drawing.Point(211, 259)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(130, 44)
        Me.GroupBox1.TabIndex = 52
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Arrangement Type"
        '
        'PIC_Diagram
        '
        Me.PIC_Diagram.Location = New System.Drawing.Point(110, 99)
        Me.PIC_Diagram.Name = "PIC_Diagram"
        Me.PIC_Diagram.Size = New System.Drawing.Size(128, 128)
        Me.PIC_Diagram.TabIndex = 50
        Me.PIC_Diagram.TabStop = False
        '
        'CMB_Pipes_a
        '
        Me.CMB_Pipes_a.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Pipes_a.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Pipes_a.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Pipes_a.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Pipes_a.Location = New System.Drawing.Point(30, 123)
        Me.CMB_Pipes_a.Name = "CMB_Pipes_a"
        Me.CMB_Pipes_a.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Pipes_a.Size = New System.Drawing.Size(69, 21)
        Me.CMB_Pipes_a.TabIndex = 3
        '
        'BTN_Flip
        '
        Me.BTN_Flip.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Flip.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Flip.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Flip.Location = New System.Drawing.Point(140, 23)
        Me.BTN_Flip.Name = "BTN_Flip"
        Me.BTN_Flip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Flip.Size = New System.Drawing.Size(69, 27)
        Me.BTN_Flip.TabIndex = 51
        Me.BTN_Flip.Text = "Flip X"
        Me.BTN_Flip.UseVisualStyleBackColor = False
        '
        'CMB_Pipes_b
        '
        Me.CMB_Pipes_b.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Pipes_b.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Pipes_b.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Pipes_b.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Pipes_b.Location = New System.Drawing.Point(258, 123)
        Me.CMB_Pipes_b.Name = "CMB_Pipes_b"
        Me.CMB_Pipes_b.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Pipes_b.Size = New System.Drawing.Size(69, 21)
        Me.CMB_Pipes_b.TabIndex = 7
        '
        'CMB_Pipes_c
        '
        Me.CMB_Pipes_c.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Pipes_c.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Pipes_c.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Pipes_c.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Pipes_c.Location = New System.Drawing.Point(140, 233)
        Me.CMB_Pipes_c.Name = "CMB_Pipes_c"
        Me.CMB_Pipes_c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Pipes_c.Size = New System.Drawing.Size(69, 21)
        Me.CMB_Pipes_c.TabIndex = 5
        '
        'BTN_Left
        '
        Me.BTN_Left.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Left.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Left.Image = My.Resources.Resources.aft16_RotateIconsLeft
        Me.BTN_Left.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Left.Location = New System.Drawing.Point(23, 23)
        Me.BTN_Left.Name = "BTN_Left"
        Me.BTN_Left.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Left.Size = New System.Drawing.Size(103, 27)
        Me.BTN_Left.TabIndex = 0
        Me.BTN_Left.Text = "     Rotat&e Left"
        Me.BTN_Left.UseVisualStyleBackColor = False
        '
        'BTN_Right
        '
        Me.BTN_Right.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Right.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Right.Image = My.Resources.Resources.aft16_RotateIconsRight
        Me.BTN_Right.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BTN_Right.Location = New System.Drawing.Point(224, 23)
        Me.BTN_Right.Name = "BTN_Right"
        Me.BTN_Right.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Right.Size = New System.Drawing.Size(103, 27)
        Me.BTN_Right.TabIndex = 1
        Me.BTN_Right.Text = "Rotate &Right      "
        Me.BTN_Right.UseVisualStyleBackColor = False
        '
        'LBL_Pipes_a
        '
        Me.LBL_Pipes_a.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pipes_a.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pipes_a.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pipes_a.Location = New System.Drawing.Point(14, 126)
        Me.LBL_Pipes_a.Name = "LBL_Pipes_a"
        Me.LBL_Pipes_a.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pipes_a.Size = New System.Drawing.Size(16, 19)
        Me.LBL_Pipes_a.TabIndex = 2
        Me.LBL_Pipes_a.Text = "a:"
        '
        'LBL_Pipes_b
        '
        Me.LBL_Pipes_b.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pipes_b.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pipes_b.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pipes_b.Location = New System.Drawing.Point(244, 126)
        Me.LBL_Pipes_b.Name = "LBL_Pipes_b"
        Me.LBL_Pipes_b.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pipes_b.Size = New System.Drawing.Size(16, 19)
        Me.LBL_Pipes_b.TabIndex = 6
        Me.LBL_Pipes_b.Text = "b:"
        '
        'LBL_Pipes_c
        '
        Me.LBL_Pipes_c.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pipes_c.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pipes_c.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pipes_c.Location = New System.Drawing.Point(127, 236)
        Me.LBL_Pipes_c.Name = "LBL_Pipes_c"
        Me.LBL_Pipes_c.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pipes_c.Size = New System.Drawing.Size(16, 19)
        Me.LBL_Pipes_c.TabIndex = 4
        Me.LBL_Pipes_c.Text = "c:"
        '
        'FLY_Angle
        '
        Me.FLY_Angle.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.FLY_Angle.Appearance.BorderColor = System.Drawing.SystemColors.Control
        Me.FLY_Angle.Appearance.Options.UseBackColor = True
        Me.FLY_Angle.Appearance.Options.UseBorderColor = True
        Me.FLY_Angle.Controls.Add(Me.FlyoutPanelControl2)
        Me.FLY_Angle.Location = New System.Drawing.Point(406, 574)
        Me.FLY_Angle.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.Control
        Me.FLY_Angle.LookAndFeel.SkinMaskColor2 = System.Drawing.SystemColors.Control
        Me.FLY_Angle.LookAndFeel.SkinName = "Visual Studio 2013 Light"
        Me.FLY_Angle.LookAndFeel.UseDefaultLookAndFeel = False
        Me.FLY_Angle.Name = "FLY_Angle"
        Me.FLY_Angle.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_Angle.OptionsBeakPanel.BackColor = System.Drawing.SystemColors.Control
        Me.FLY_Angle.OwnerControl = Me.PNL_AngleFlyoutSpace
        Me.FLY_Angle.Size = New System.Drawing.Size(215, 36)
        Me.FLY_Angle.TabIndex = 55
        '
        'FlyoutPanelControl2
        '
        Me.FlyoutPanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl2.FlyoutPanel = Me.FLY_Angle
        Me.FlyoutPanelControl2.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl2.Name = "FlyoutPanelControl2"
        Me.FlyoutPanelControl2.Size = New System.Drawing.Size(215, 36)
        Me.FlyoutPanelControl2.TabIndex = 0
        '
        'BTN_FlipY
        '
        Me.BTN_FlipY.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FlipY.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FlipY.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FlipY.Location = New System.Drawing.Point(908, 142)
        Me.BTN_FlipY.Name = "BTN_FlipY"
        Me.BTN_FlipY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FlipY.Size = New System.Drawing.Size(69, 21)
        Me.BTN_FlipY.TabIndex = 52
        Me.BTN_FlipY.Text = "Flip Y"
        Me.BTN_FlipY.UseVisualStyleBackColor = False
        '
        'CHK_SyncArrangement
        '
        Me.CHK_SyncArrangement.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_SyncArrangement.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_SyncArrangement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_SyncArrangement.Location = New System.Drawing.Point(908, 168)
        Me.CHK_SyncArrangement.Name = "CHK_SyncArrangement"
        Me.CHK_SyncArrangement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_SyncArrangement.Size = New System.Drawing.Size(205, 17)
        Me.CHK_SyncArrangement.TabIndex = 2
        Me.CHK_SyncArrangement.Text = "Keep Arrangement in Sync With Icon"
        Me.CHK_SyncArrangement.UseVisualStyleBackColor = False
        '
        'LBL_Message
        '
        Me.LBL_Message.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Message.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_Message.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Message.Location = New System.Drawing.Point(908, 195)
        Me.LBL_Message.Name = "LBL_Message"
        Me.LBL_Message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Message.Size = New System.Drawing.Size(199, 63)
        Me.LBL_Message.TabIndex = 9
        Me.LBL_Message.Text = "Note: Arrange pipes and set angle with respect to the image. Image rotation is for" &
    " convenience only and has no effect on results. "
        '
        'LBL_CustomList
        '
        Me.LBL_CustomList.AutoSize = True
        Me.LBL_CustomList.BackColor = System.Drawing.Color.Transparent
        Me.LBL_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_CustomList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_CustomList.Location = New System.Drawing.Point(19, 62)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_CustomList.Size = New System.Drawing.Size(58, 13)
        Me.LBL_CustomList.TabIndex = 9
        Me.LBL_CustomList.Text = "&Library Jct:"
        '
        'LBL_SameAs
        '
        Me.LBL_SameAs.AutoSize = True
        Me.LBL_SameAs.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SameAs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SameAs.Location = New System.Drawing.Point(19, 85)
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SameAs.Size = New System.Drawing.Size(109, 13)
        Me.LBL_SameAs.TabIndex = 11
        Me.LBL_SameAs.Text = "Copy Data From J&ct..."
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(252, 6)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 6
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'LBL_Name
        '
        Me.LBL_Name.AutoSize = True
        Me.LBL_Name.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Name.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Name.Location = New System.Drawing.Point(19, 39)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Name.Size = New System.Drawing.Size(38, 13)
        Me.LBL_Name.TabIndex = 7
        Me.LBL_Name.Text = "Na&me:"
        '
        'LBL_JctNumber
        '
        Me.LBL_JctNumber.AutoSize = True
        Me.LBL_JctNumber.BackColor = System.Drawing.Color.Transparent
        Me.LBL_JctNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_JctNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_JctNumber.Location = New System.Drawing.Point(19, 16)
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_JctNumber.Size = New System.Drawing.Size(47, 13)
        Me.LBL_JctNumber.TabIndex = 4
        Me.LBL_JctNumber.Text = "Num&ber:"
        Me.LBL_JctNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CMB_CustomList
        '
        Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_CustomList.Location = New System.Drawing.Point(128, 59)
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_CustomList.Size = New System.Drawing.Size(220, 21)
        Me.CMB_CustomList.Sorted = True
        Me.CMB_CustomList.TabIndex = 10
        '
        'CMB_SameAs
        '
        Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SameAs.Location = New System.Drawing.Point(128, 83)
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SameAs.Size = New System.Drawing.Size(220, 21)
        Me.CMB_SameAs.TabIndex = 12
        '
        'CMB_Name
        '
        Me.CMB_Name.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Name.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Name.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Name.Location = New System.Drawing.Point(128, 35)
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Name.Size = New System.Drawing.Size(220, 21)
        Me.CMB_Name.Sorted = True
        Me.CMB_Name.TabIndex = 8
        '
        'FLY_Arrangement
        '
        Me.FLY_Arrangement.Controls.Add(Me.FlyoutPanelControl3)
        Me.FLY_Arrangement.Location = New System.Drawing.Point(661, 320)
        Me.FLY_Arrangement.Name = "FLY_Arrangement"
        Me.FLY_Arrangement.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_Arrangement.OwnerControl = Me.PNL_ArrangementFlyoutSpace
        Me.FLY_Arrangement.Size = New System.Drawing.Size(348, 308)
        Me.FLY_Arrangement.TabIndex = 56
        '
        'FlyoutPanelControl3
        '
        Me.FlyoutPanelControl3.Controls.Add(Me.FRM_Pipes)
        Me.FlyoutPanelControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl3.FlyoutPanel = Me.FLY_Arrangement
        Me.FlyoutPanelControl3.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl3.Name = "FlyoutPanelControl3"
        Me.FlyoutPanelControl3.Size = New System.Drawing.Size(348, 308)
        Me.FlyoutPanelControl3.TabIndex = 0
        '
        'FLY_Chevron
        '
        Me.FLY_Chevron.Controls.Add(Me.FlyoutPanelControl1)
        Me.FLY_Chevron.Location = New System.Drawing.Point(889, 43)
        Me.FLY_Chevron.Name = "FLY_Chevron"
        Me.FLY_Chevron.Options.AnimationType = DevExpress.Utils.Win.PopupToolWindowAnimation.None
        Me.FLY_Chevron.OwnerControl = Me.PNL_Chevron
        Me.FLY_Chevron.Size = New System.Drawing.Size(28, 28)
        Me.FLY_Chevron.TabIndex = 58
        '
        'FlyoutPanelControl1
        '
        Me.FlyoutPanelControl1.Controls.Add(Me.PIC_Chevron)
        Me.FlyoutPanelControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlyoutPanelControl1.FlyoutPanel = Me.FLY_Chevron
        Me.FlyoutPanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.FlyoutPanelControl1.Name = "FlyoutPanelControl1"
        Me.FlyoutPanelControl1.Size = New System.Drawing.Size(28, 28)
        Me.FlyoutPanelControl1.TabIndex = 0
        '
        'PIC_Chevron
        '
        Me.PIC_Chevron.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_Chevron.Image = My.Resources.Resources.TeeWye_Chevron
        Me.PIC_Chevron.Location = New System.Drawing.Point(0, 0)
        Me.PIC_Chevron.Name = "PIC_Chevron"
        Me.PIC_Chevron.Size = New System.Drawing.Size(28, 28)
        Me.PIC_Chevron.TabIndex = 59
        Me.PIC_Chevron.TabStop = False
        '
        'TIM_Spin
        '
        Me.TIM_Spin.Interval = 50
        '
        'PIC_HelpArrangeMode
        '
        Me.PIC_HelpArrangeMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_HelpArrangeMode.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_HelpArrangeMode.Image = My.Resources.Resources.ti_tb_Help_OptAssistant
        Me.PIC_HelpArrangeMode.Location = New System.Drawing.Point(332, 258)
        Me.PIC_HelpArrangeMode.Name = "PIC_HelpArrangeMode"
        Me.PIC_HelpArrangeMode.Size = New System.Drawing.Size(21, 16)
        Me.PIC_HelpArrangeMode.TabIndex = 172
        Me.PIC_HelpArrangeMode.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PIC_HelpArrangeMode, "Click on an object below to select and focus the object on the Workspace.")
        '
        'TeeWye_Form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.BTN_Cancel
        Me.ClientSize = New System.Drawing.Size(1363, 661)
        Me.Controls.Add(Me.FRA_Type)
        Me.Controls.Add(Me.BTN_FlipY)
        Me.Controls.Add(Me.FLY_Chevron)
        Me.Controls.Add(Me.CHK_SyncArrangement)
        Me.Controls.Add(Me.TOG_LossModel)
        Me.Controls.Add(Me.PNL_AngleFlyoutSpace)
        Me.Controls.Add(Me.LBL_Message)
        Me.Controls.Add(Me.FLY_Arrangement)
        Me.Controls.Add(Me.FLY_Angle)
        Me.Controls.Add(Me.FLY_Type)
        Me.Controls.Add(Me.CMB_CustomList)
        Me.Controls.Add(Me.CMB_SameAs)
        Me.Controls.Add(Me.FRM_Elevation)
        Me.Controls.Add(Me.TXT_JctNumber)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.CMB_Name)
        Me.Controls.Add(Me.BTN_Jump)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.LBL_CustomList)
        Me.Controls.Add(Me.LBL_SameAs)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_Name)
        Me.Controls.Add(Me.LBL_JctNumber)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(35, 168)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TeeWye_Form"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tee/Wye Properties"
        Me.FRM_Elevation.ResumeLayout(False)
        Me.FRM_Elevation.PerformLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_TeeWyeModel.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me._FRM_TabFolder_0.PerformLayout()
        Me.FRM_LossType.ResumeLayout(False)
        Me.FRM_LossType.PerformLayout()
        Me.TAB_Optional.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_TransCalcMethod.ResumeLayout(False)
        Me.FRM_TransCalcMethod.PerformLayout()
        Me.FRM_Icon.ResumeLayout(False)
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Design.ResumeLayout(False)
        Me.FRM_Design.PerformLayout()
        Me.FRM_InitialPressure.ResumeLayout(False)
        Me.FRM_InitialPressure.PerformLayout()
        Me.FRM_Display.ResumeLayout(False)
        Me.TAB_DesignAlerts.ResumeLayout(False)
        Me._FRM_DesignAlerts.ResumeLayout(False)
        Me.TAB_Sizing.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_Sizing.ResumeLayout(False)
        Me.TAB_Notes.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me._FRM_TabFolder_3.PerformLayout()
        Me.TAB_Status.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        CType(Me.TOG_LossModel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLY_Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Type.ResumeLayout(False)
        CType(Me.FLY_CTRL_Type, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_CTRL_Type.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.FRM_Pipes.ResumeLayout(False)
        Me.FRM_Pipes.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PIC_Diagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLY_Angle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Angle.ResumeLayout(False)
        CType(Me.FlyoutPanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FLY_Arrangement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Arrangement.ResumeLayout(False)
        CType(Me.FlyoutPanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl3.ResumeLayout(False)
        CType(Me.FLY_Chevron, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FLY_Chevron.ResumeLayout(False)
        CType(Me.FlyoutPanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlyoutPanelControl1.ResumeLayout(False)
        CType(Me.PIC_Chevron, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_HelpArrangeMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
