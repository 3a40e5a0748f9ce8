Partial Class AS_Fluid_GasUC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem14 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem15 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem16 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem17 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem18 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem19 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem20 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem21 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem22 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test")
        Dim ListViewItem23 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test 1")
        Dim ListViewItem24 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test 2")
        Dim ListViewItem25 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem("test 3")
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("No Fluid Selected")
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSTab = New CodeBase.RENVEVIATab()
        Me.SSTab_FluidData = New CodeBase.RENVEVIATabPage()
        Me.SSTab_SystemData = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.FRM_Environment = New System.Windows.Forms.GroupBox()
        Me.TXT_Gravity = New System.Windows.Forms.TextBox()
        Me.OPT_AccerelerationType_Gravitational = New System.Windows.Forms.RadioButton()
        Me.OPT_AccerelerationType_Rotational = New System.Windows.Forms.RadioButton()
        Me.LBL_Gravity = New System.Windows.Forms.Label()
        Me.LBL_AccelerationComment = New System.Windows.Forms.Label()
        Me.TXT_AtmosphericPressure = New System.Windows.Forms.TextBox()
        Me.CMB_AtmosphericPressureUnits = New CodeBase.UnitComboBox()
        Me.FRM_StandardConditions = New System.Windows.Forms.GroupBox()
        Me.CMB_STPTemperatureUnits = New CodeBase.UnitComboBox()
        Me.TXT_STPTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_STPPressureUnits = New CodeBase.UnitComboBox()
        Me.TXT_STPPressure = New System.Windows.Forms.TextBox()
        Me.LBL_Temperature = New System.Windows.Forms.Label()
        Me.LBL_Pressure = New System.Windows.Forms.Label()
        Me.FRM_Transition = New System.Windows.Forms.GroupBox()
        Me.TXT_Laminar = New System.Windows.Forms.TextBox()
        Me.TXT_Turbulent = New System.Windows.Forms.TextBox()
        Me.LBL_Laminar = New System.Windows.Forms.Label()
        Me.LBL_Turbulent = New System.Windows.Forms.Label()
        Me.LBL_AtmosphericPressure = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.BTN_AccuracyHelp = New System.Windows.Forms.Button()
        Me.FRM_Accuracy = New System.Windows.Forms.GroupBox()
        Me.CHK_FluidAccuracySettings = New System.Windows.Forms.CheckBox()
        Me.FRM_GammaAccuracy = New System.Windows.Forms.GroupBox()
        Me.OPT_GammaAccuracy_Standard = New System.Windows.Forms.RadioButton()
        Me.OPT_GammaAccuracy_High = New System.Windows.Forms.RadioButton()
        Me.FRM_PropertyAccuracy = New System.Windows.Forms.GroupBox()
        Me.OPT_PropertyAccuracy_Standard = New System.Windows.Forms.RadioButton()
        Me.OPT_PropertyAccuracy_High = New System.Windows.Forms.RadioButton()
        Me.FRM_SonicAccuracy = New System.Windows.Forms.GroupBox()
        Me.OPT_SonicAccuracy_High = New System.Windows.Forms.RadioButton()
        Me.OPT_SonicAccuracy_Standard = New System.Windows.Forms.RadioButton()
        Me.TXT_Z = New System.Windows.Forms.TextBox()
        Me.CMB_EquationOfState = New CodeBase.RENVEVIAComboBox()
        Me.FRM_SpecificHeatRatioSource = New System.Windows.Forms.GroupBox()
        Me.TXT_SpecificHeatRatio = New System.Windows.Forms.TextBox()
        Me.OPT_SpecificHeatRatioSource_Database = New System.Windows.Forms.RadioButton()
        Me.OPT_SpecificHeatRatioSource_User = New System.Windows.Forms.RadioButton()
        Me.LBL_SpecificHeatRatio = New System.Windows.Forms.Label()
        Me.BTN_LoadFromFile = New System.Windows.Forms.Button()
        Me.TXT_Alias = New System.Windows.Forms.TextBox()
        Me.FRM_DatabaseOptions = New System.Windows.Forms.GroupBox()
        Me.OPT_Database_UserLib = New System.Windows.Forms.RadioButton()
        Me.OPT_Database_RefProp = New System.Windows.Forms.RadioButton()
        Me.BTN_Search = New System.Windows.Forms.Button()
        Me.OPT_Database_Chempak = New System.Windows.Forms.RadioButton()
        Me.OPT_Database_AFTStandard = New System.Windows.Forms.RadioButton()
        Me.OPT_Database_ASME = New System.Windows.Forms.RadioButton()
        Me.BTN_CreateMixture = New System.Windows.Forms.Button()
        Me.BTN_Add = New System.Windows.Forms.Button()
        Me.LVW_AvailableFluids = New System.Windows.Forms.ListView()
        Me.LBL_Looking = New System.Windows.Forms.Label()
        Me.CMB_EnthalpyModel = New CodeBase.RENVEVIAComboBox()
        Me.BTN_AddToDatabase = New System.Windows.Forms.Button()
        Me.BTN_Remove = New System.Windows.Forms.Button()
        Me.BTN_EditMixture = New System.Windows.Forms.Button()
        Me.FRM_MixFractionBasis = New System.Windows.Forms.GroupBox()
        Me.OPT_MixtureFraction_Mole = New System.Windows.Forms.RadioButton()
        Me.OPT_MixtureFraction_Mass = New System.Windows.Forms.RadioButton()
        Me.BTN_ResetAlias = New System.Windows.Forms.Button()
        Me.TVW_ProjectFluids = New System.Windows.Forms.TreeView()
        Me.LBL_Z = New System.Windows.Forms.Label()
        Me.LBL_Alias = New System.Windows.Forms.Label()
        Me.LBL_EqnofState = New System.Windows.Forms.Label()
        Me.LBL_EnthalpyModel = New System.Windows.Forms.Label()
        Me.LBL_ProjectFluids = New System.Windows.Forms.Label()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_EditFluids = New System.Windows.Forms.Button()
        Me.IML_Icons = New System.Windows.Forms.ImageList(Me.components)
        Me.cmData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mFluidData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSystemData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAllData = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSTab.SuspendLayout()
        Me.SSTab_SystemData.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_Environment.SuspendLayout()
        Me.FRM_StandardConditions.SuspendLayout()
        Me.FRM_Transition.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.FRM_Accuracy.SuspendLayout()
        Me.FRM_GammaAccuracy.SuspendLayout()
        Me.FRM_PropertyAccuracy.SuspendLayout()
        Me.FRM_SonicAccuracy.SuspendLayout()
        Me.FRM_SpecificHeatRatioSource.SuspendLayout()
        Me.FRM_DatabaseOptions.SuspendLayout()
        Me.FRM_MixFractionBasis.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSTab
        '
        Me.SSTab.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.SSTab.Controls.Add(Me.SSTab_FluidData)
        Me.SSTab.Controls.Add(Me.SSTab_SystemData)
        Me.SSTab.ImageList = Nothing
        Me.SSTab.Location = New System.Drawing.Point(853, 3)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.SelectedIndex = -1
        Me.SSTab.SelectedTab = Me.SSTab_FluidData
        Me.SSTab.SelectedTabPage = Me.SSTab_FluidData
        Me.SSTab.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.SSTab.ShowTabs = True
        Me.SSTab.Size = New System.Drawing.Size(290, 243)
        Me.SSTab.TabIndex = 0
        Me.SSTab.TabsSpacing = 0
        Me.SSTab.Visible = False
        '
        'SSTab_FluidData
        '
        Me.SSTab_FluidData.Name = "SSTab_FluidData"
        Me.SSTab_FluidData.Size = New System.Drawing.Size(288, 241)
        Me.SSTab_FluidData.TabVisible = True
        Me.SSTab_FluidData.Text = "&Fluid Data  "
        '
        'SSTab_SystemData
        '
        Me.SSTab_SystemData.Controls.Add(Me._FRM_TabFolder_1)
        Me.SSTab_SystemData.Name = "SSTab_SystemData"
        Me.SSTab_SystemData.Size = New System.Drawing.Size(775, 453)
        Me.SSTab_SystemData.TabVisible = True
        Me.SSTab_SystemData.Text = "S&ystem Data  "
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Environment)
        Me._FRM_TabFolder_1.Controls.Add(Me.TXT_AtmosphericPressure)
        Me._FRM_TabFolder_1.Controls.Add(Me.CMB_AtmosphericPressureUnits)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_StandardConditions)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Transition)
        Me._FRM_TabFolder_1.Controls.Add(Me.LBL_AtmosphericPressure)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(775, 453)
        Me._FRM_TabFolder_1.TabIndex = 18
        '
        'FRM_Environment
        '
        Me.FRM_Environment.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Environment.Controls.Add(Me.TXT_Gravity)
        Me.FRM_Environment.Controls.Add(Me.OPT_AccerelerationType_Gravitational)
        Me.FRM_Environment.Controls.Add(Me.OPT_AccerelerationType_Rotational)
        Me.FRM_Environment.Controls.Add(Me.LBL_Gravity)
        Me.FRM_Environment.Controls.Add(Me.LBL_AccelerationComment)
        Me.FRM_Environment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Environment.Location = New System.Drawing.Point(27, 63)
        Me.FRM_Environment.Name = "FRM_Environment"
        Me.FRM_Environment.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Environment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Environment.Size = New System.Drawing.Size(351, 124)
        Me.FRM_Environment.TabIndex = 50
        Me.FRM_Environment.TabStop = False
        Me.FRM_Environment.Text = "Acceleration Properties"
        '
        'TXT_Gravity
        '
        Me.TXT_Gravity.AcceptsReturn = True
        Me.TXT_Gravity.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Gravity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Gravity.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Gravity.Location = New System.Drawing.Point(196, 55)
        Me.TXT_Gravity.MaxLength = 0
        Me.TXT_Gravity.Name = "TXT_Gravity"
        Me.TXT_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Gravity.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Gravity.TabIndex = 54
        '
        'OPT_AccerelerationType_Gravitational
        '
        Me.OPT_AccerelerationType_Gravitational.AutoSize = True
        Me.OPT_AccerelerationType_Gravitational.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AccerelerationType_Gravitational.Checked = True
        Me.OPT_AccerelerationType_Gravitational.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AccerelerationType_Gravitational.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AccerelerationType_Gravitational.Location = New System.Drawing.Point(16, 17)
        Me.OPT_AccerelerationType_Gravitational.Name = "OPT_AccerelerationType_Gravitational"
        Me.OPT_AccerelerationType_Gravitational.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AccerelerationType_Gravitational.Size = New System.Drawing.Size(84, 17)
        Me.OPT_AccerelerationType_Gravitational.TabIndex = 51
        Me.OPT_AccerelerationType_Gravitational.TabStop = True
        Me.OPT_AccerelerationType_Gravitational.Tag = "0"
        Me.OPT_AccerelerationType_Gravitational.Text = "&Gravitational"
        Me.OPT_AccerelerationType_Gravitational.UseVisualStyleBackColor = False
        '
        'OPT_AccerelerationType_Rotational
        '
        Me.OPT_AccerelerationType_Rotational.AutoSize = True
        Me.OPT_AccerelerationType_Rotational.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_AccerelerationType_Rotational.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_AccerelerationType_Rotational.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_AccerelerationType_Rotational.Location = New System.Drawing.Point(16, 37)
        Me.OPT_AccerelerationType_Rotational.Name = "OPT_AccerelerationType_Rotational"
        Me.OPT_AccerelerationType_Rotational.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_AccerelerationType_Rotational.Size = New System.Drawing.Size(73, 17)
        Me.OPT_AccerelerationType_Rotational.TabIndex = 52
        Me.OPT_AccerelerationType_Rotational.TabStop = True
        Me.OPT_AccerelerationType_Rotational.Tag = "1"
        Me.OPT_AccerelerationType_Rotational.Text = "&Rotational"
        Me.OPT_AccerelerationType_Rotational.UseVisualStyleBackColor = False
        '
        'LBL_Gravity
        '
        Me.LBL_Gravity.AutoSize = True
        Me.LBL_Gravity.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Gravity.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Gravity.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Gravity.Location = New System.Drawing.Point(32, 59)
        Me.LBL_Gravity.Name = "LBL_Gravity"
        Me.LBL_Gravity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Gravity.Size = New System.Drawing.Size(153, 13)
        Me.LBL_Gravity.TabIndex = 53
        Me.LBL_Gravity.Text = "Gra&vitational Acceleration (g's):"
        '
        'LBL_AccelerationComment
        '
        Me.LBL_AccelerationComment.BackColor = System.Drawing.Color.Transparent
        Me.LBL_AccelerationComment.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AccelerationComment.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_AccelerationComment.Location = New System.Drawing.Point(17, 82)
        Me.LBL_AccelerationComment.Name = "LBL_AccelerationComment"
        Me.LBL_AccelerationComment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AccelerationComment.Size = New System.Drawing.Size(321, 40)
        Me.LBL_AccelerationComment.TabIndex = 55
        Me.LBL_AccelerationComment.Text = "With the gravitational acceleration option, all junction elevations are vertical " &
    "with respect to the direction of the gravity force."
        '
        'TXT_AtmosphericPressure
        '
        Me.TXT_AtmosphericPressure.AcceptsReturn = True
        Me.TXT_AtmosphericPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AtmosphericPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AtmosphericPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AtmosphericPressure.Location = New System.Drawing.Point(149, 27)
        Me.TXT_AtmosphericPressure.MaxLength = 0
        Me.TXT_AtmosphericPressure.Name = "TXT_AtmosphericPressure"
        Me.TXT_AtmosphericPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AtmosphericPressure.Size = New System.Drawing.Size(67, 20)
        Me.TXT_AtmosphericPressure.TabIndex = 48
        '
        'CMB_AtmosphericPressureUnits
        '
        Me.CMB_AtmosphericPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_AtmosphericPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_AtmosphericPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_AtmosphericPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_AtmosphericPressureUnits.Location = New System.Drawing.Point(220, 27)
        Me.CMB_AtmosphericPressureUnits.Name = "CMB_AtmosphericPressureUnits"
        Me.CMB_AtmosphericPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_AtmosphericPressureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_AtmosphericPressureUnits.TabIndex = 49
        '
        'FRM_StandardConditions
        '
        Me.FRM_StandardConditions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_StandardConditions.Controls.Add(Me.CMB_STPTemperatureUnits)
        Me.FRM_StandardConditions.Controls.Add(Me.TXT_STPTemperature)
        Me.FRM_StandardConditions.Controls.Add(Me.CMB_STPPressureUnits)
        Me.FRM_StandardConditions.Controls.Add(Me.TXT_STPPressure)
        Me.FRM_StandardConditions.Controls.Add(Me.LBL_Temperature)
        Me.FRM_StandardConditions.Controls.Add(Me.LBL_Pressure)
        Me.FRM_StandardConditions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_StandardConditions.Location = New System.Drawing.Point(27, 193)
        Me.FRM_StandardConditions.Name = "FRM_StandardConditions"
        Me.FRM_StandardConditions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_StandardConditions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_StandardConditions.Size = New System.Drawing.Size(351, 77)
        Me.FRM_StandardConditions.TabIndex = 56
        Me.FRM_StandardConditions.TabStop = False
        Me.FRM_StandardConditions.Text = "Standard Conditions (STP)"
        '
        'CMB_STPTemperatureUnits
        '
        Me.CMB_STPTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_STPTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_STPTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_STPTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_STPTemperatureUnits.Location = New System.Drawing.Point(181, 21)
        Me.CMB_STPTemperatureUnits.Name = "CMB_STPTemperatureUnits"
        Me.CMB_STPTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_STPTemperatureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_STPTemperatureUnits.TabIndex = 59
        '
        'TXT_STPTemperature
        '
        Me.TXT_STPTemperature.AcceptsReturn = True
        Me.TXT_STPTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_STPTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_STPTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_STPTemperature.Location = New System.Drawing.Point(107, 23)
        Me.TXT_STPTemperature.MaxLength = 0
        Me.TXT_STPTemperature.Name = "TXT_STPTemperature"
        Me.TXT_STPTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_STPTemperature.Size = New System.Drawing.Size(67, 20)
        Me.TXT_STPTemperature.TabIndex = 58
        '
        'CMB_STPPressureUnits
        '
        Me.CMB_STPPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_STPPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_STPPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_STPPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_STPPressureUnits.Location = New System.Drawing.Point(181, 47)
        Me.CMB_STPPressureUnits.Name = "CMB_STPPressureUnits"
        Me.CMB_STPPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_STPPressureUnits.Size = New System.Drawing.Size(95, 21)
        Me.CMB_STPPressureUnits.TabIndex = 62
        '
        'TXT_STPPressure
        '
        Me.TXT_STPPressure.AcceptsReturn = True
        Me.TXT_STPPressure.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_STPPressure.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_STPPressure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_STPPressure.Location = New System.Drawing.Point(107, 47)
        Me.TXT_STPPressure.MaxLength = 0
        Me.TXT_STPPressure.Name = "TXT_STPPressure"
        Me.TXT_STPPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_STPPressure.Size = New System.Drawing.Size(67, 20)
        Me.TXT_STPPressure.TabIndex = 61
        '
        'LBL_Temperature
        '
        Me.LBL_Temperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Temperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Temperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Temperature.Location = New System.Drawing.Point(16, 27)
        Me.LBL_Temperature.Name = "LBL_Temperature"
        Me.LBL_Temperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Temperature.Size = New System.Drawing.Size(74, 13)
        Me.LBL_Temperature.TabIndex = 57
        Me.LBL_Temperature.Text = "Te&mperature:"
        '
        'LBL_Pressure
        '
        Me.LBL_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Pressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure.Location = New System.Drawing.Point(16, 50)
        Me.LBL_Pressure.Name = "LBL_Pressure"
        Me.LBL_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure.Size = New System.Drawing.Size(101, 13)
        Me.LBL_Pressure.TabIndex = 60
        Me.LBL_Pressure.Text = "&Pressure:"
        '
        'FRM_Transition
        '
        Me.FRM_Transition.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Transition.Controls.Add(Me.TXT_Laminar)
        Me.FRM_Transition.Controls.Add(Me.TXT_Turbulent)
        Me.FRM_Transition.Controls.Add(Me.LBL_Laminar)
        Me.FRM_Transition.Controls.Add(Me.LBL_Turbulent)
        Me.FRM_Transition.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Transition.Location = New System.Drawing.Point(27, 277)
        Me.FRM_Transition.Name = "FRM_Transition"
        Me.FRM_Transition.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Transition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Transition.Size = New System.Drawing.Size(351, 77)
        Me.FRM_Transition.TabIndex = 63
        Me.FRM_Transition.TabStop = False
        Me.FRM_Transition.Text = "Transition Reynolds Numbers"
        '
        'TXT_Laminar
        '
        Me.TXT_Laminar.AcceptsReturn = True
        Me.TXT_Laminar.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Laminar.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Laminar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Laminar.Location = New System.Drawing.Point(268, 19)
        Me.TXT_Laminar.MaxLength = 0
        Me.TXT_Laminar.Name = "TXT_Laminar"
        Me.TXT_Laminar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Laminar.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Laminar.TabIndex = 65
        '
        'TXT_Turbulent
        '
        Me.TXT_Turbulent.AcceptsReturn = True
        Me.TXT_Turbulent.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Turbulent.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Turbulent.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Turbulent.Location = New System.Drawing.Point(268, 45)
        Me.TXT_Turbulent.MaxLength = 0
        Me.TXT_Turbulent.Name = "TXT_Turbulent"
        Me.TXT_Turbulent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Turbulent.Size = New System.Drawing.Size(67, 20)
        Me.TXT_Turbulent.TabIndex = 67
        '
        'LBL_Laminar
        '
        Me.LBL_Laminar.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Laminar.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Laminar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Laminar.Location = New System.Drawing.Point(16, 24)
        Me.LBL_Laminar.Name = "LBL_Laminar"
        Me.LBL_Laminar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Laminar.Size = New System.Drawing.Size(243, 17)
        Me.LBL_Laminar.TabIndex = 64
        Me.LBL_Laminar.Text = "&Laminar Flow for Reynolds Number Less Than:"
        '
        'LBL_Turbulent
        '
        Me.LBL_Turbulent.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Turbulent.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Turbulent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Turbulent.Location = New System.Drawing.Point(16, 48)
        Me.LBL_Turbulent.Name = "LBL_Turbulent"
        Me.LBL_Turbulent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Turbulent.Size = New System.Drawing.Size(260, 17)
        Me.LBL_Turbulent.TabIndex = 66
        Me.LBL_Turbulent.Text = "T&urbulent Flow for Reynolds Number Greater Than:"
        '
        'LBL_AtmosphericPressure
        '
        Me.LBL_AtmosphericPressure.AutoSize = True
        Me.LBL_AtmosphericPressure.BackColor = System.Drawing.Color.Transparent
        Me.LBL_AtmosphericPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AtmosphericPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AtmosphericPressure.Location = New System.Drawing.Point(27, 29)
        Me.LBL_AtmosphericPressure.Name = "LBL_AtmosphericPressure"
        Me.LBL_AtmosphericPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AtmosphericPressure.Size = New System.Drawing.Size(112, 13)
        Me.LBL_AtmosphericPressure.TabIndex = 47
        Me.LBL_AtmosphericPressure.Text = "&Atmospheric Pressure:"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_AccuracyHelp)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_Accuracy)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_Z)
        Me._FRM_TabFolder_0.Controls.Add(Me.CMB_EquationOfState)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_SpecificHeatRatioSource)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_LoadFromFile)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_Alias)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_DatabaseOptions)
        Me._FRM_TabFolder_0.Controls.Add(Me.CMB_EnthalpyModel)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_AddToDatabase)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_Remove)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_EditMixture)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_MixFractionBasis)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_ResetAlias)
        Me._FRM_TabFolder_0.Controls.Add(Me.TVW_ProjectFluids)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Z)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Alias)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_EqnofState)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_EnthalpyModel)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_ProjectFluids)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(3, 3)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(775, 476)
        Me._FRM_TabFolder_0.TabIndex = 0
        '
        'BTN_AccuracyHelp
        '
        Me.BTN_AccuracyHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AccuracyHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AccuracyHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_AccuracyHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AccuracyHelp.Location = New System.Drawing.Point(714, 218)
        Me.BTN_AccuracyHelp.Name = "BTN_AccuracyHelp"
        Me.BTN_AccuracyHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AccuracyHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_AccuracyHelp.TabIndex = 232
        Me.BTN_AccuracyHelp.Text = "?"
        Me.BTN_AccuracyHelp.UseVisualStyleBackColor = False
        '
        'FRM_Accuracy
        '
        Me.FRM_Accuracy.Controls.Add(Me.CHK_FluidAccuracySettings)
        Me.FRM_Accuracy.Controls.Add(Me.FRM_GammaAccuracy)
        Me.FRM_Accuracy.Controls.Add(Me.FRM_PropertyAccuracy)
        Me.FRM_Accuracy.Controls.Add(Me.FRM_SonicAccuracy)
        Me.FRM_Accuracy.Location = New System.Drawing.Point(591, 220)
        Me.FRM_Accuracy.Name = "FRM_Accuracy"
        Me.FRM_Accuracy.Size = New System.Drawing.Size(150, 22)
        Me.FRM_Accuracy.TabIndex = 70
        Me.FRM_Accuracy.TabStop = False
        '
        'CHK_FluidAccuracySettings
        '
        Me.CHK_FluidAccuracySettings.AutoSize = True
        Me.CHK_FluidAccuracySettings.Location = New System.Drawing.Point(5, 0)
        Me.CHK_FluidAccuracySettings.Name = "CHK_FluidAccuracySettings"
        Me.CHK_FluidAccuracySettings.Size = New System.Drawing.Size(112, 17)
        Me.CHK_FluidAccuracySettings.TabIndex = 0
        Me.CHK_FluidAccuracySettings.Text = "Accuracy Settings"
        Me.CHK_FluidAccuracySettings.UseVisualStyleBackColor = True
        '
        'FRM_GammaAccuracy
        '
        Me.FRM_GammaAccuracy.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GammaAccuracy.Controls.Add(Me.OPT_GammaAccuracy_Standard)
        Me.FRM_GammaAccuracy.Controls.Add(Me.OPT_GammaAccuracy_High)
        Me.FRM_GammaAccuracy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GammaAccuracy.Location = New System.Drawing.Point(6, 149)
        Me.FRM_GammaAccuracy.Name = "FRM_GammaAccuracy"
        Me.FRM_GammaAccuracy.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GammaAccuracy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GammaAccuracy.Size = New System.Drawing.Size(138, 62)
        Me.FRM_GammaAccuracy.TabIndex = 44
        Me.FRM_GammaAccuracy.TabStop = False
        Me.FRM_GammaAccuracy.Text = "Specific Heat Ratio"
        '
        'OPT_GammaAccuracy_Standard
        '
        Me.OPT_GammaAccuracy_Standard.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GammaAccuracy_Standard.Checked = True
        Me.OPT_GammaAccuracy_Standard.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GammaAccuracy_Standard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GammaAccuracy_Standard.Location = New System.Drawing.Point(14, 17)
        Me.OPT_GammaAccuracy_Standard.Name = "OPT_GammaAccuracy_Standard"
        Me.OPT_GammaAccuracy_Standard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GammaAccuracy_Standard.Size = New System.Drawing.Size(74, 17)
        Me.OPT_GammaAccuracy_Standard.TabIndex = 45
        Me.OPT_GammaAccuracy_Standard.TabStop = True
        Me.OPT_GammaAccuracy_Standard.Tag = "2"
        Me.OPT_GammaAccuracy_Standard.Text = "Stan&dard"
        Me.OPT_GammaAccuracy_Standard.UseVisualStyleBackColor = False
        '
        'OPT_GammaAccuracy_High
        '
        Me.OPT_GammaAccuracy_High.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_GammaAccuracy_High.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_GammaAccuracy_High.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_GammaAccuracy_High.Location = New System.Drawing.Point(14, 37)
        Me.OPT_GammaAccuracy_High.Name = "OPT_GammaAccuracy_High"
        Me.OPT_GammaAccuracy_High.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_GammaAccuracy_High.Size = New System.Drawing.Size(74, 17)
        Me.OPT_GammaAccuracy_High.TabIndex = 46
        Me.OPT_GammaAccuracy_High.TabStop = True
        Me.OPT_GammaAccuracy_High.Tag = "1"
        Me.OPT_GammaAccuracy_High.Text = "Hi&gh"
        Me.OPT_GammaAccuracy_High.UseVisualStyleBackColor = False
        '
        'FRM_PropertyAccuracy
        '
        Me.FRM_PropertyAccuracy.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_PropertyAccuracy.Controls.Add(Me.OPT_PropertyAccuracy_Standard)
        Me.FRM_PropertyAccuracy.Controls.Add(Me.OPT_PropertyAccuracy_High)
        Me.FRM_PropertyAccuracy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_PropertyAccuracy.Location = New System.Drawing.Point(8, 21)
        Me.FRM_PropertyAccuracy.Name = "FRM_PropertyAccuracy"
        Me.FRM_PropertyAccuracy.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_PropertyAccuracy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_PropertyAccuracy.Size = New System.Drawing.Size(136, 62)
        Me.FRM_PropertyAccuracy.TabIndex = 38
        Me.FRM_PropertyAccuracy.TabStop = False
        Me.FRM_PropertyAccuracy.Text = "State Properties"
        '
        'OPT_PropertyAccuracy_Standard
        '
        Me.OPT_PropertyAccuracy_Standard.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PropertyAccuracy_Standard.Checked = True
        Me.OPT_PropertyAccuracy_Standard.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PropertyAccuracy_Standard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PropertyAccuracy_Standard.Location = New System.Drawing.Point(14, 17)
        Me.OPT_PropertyAccuracy_Standard.Name = "OPT_PropertyAccuracy_Standard"
        Me.OPT_PropertyAccuracy_Standard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PropertyAccuracy_Standard.Size = New System.Drawing.Size(72, 17)
        Me.OPT_PropertyAccuracy_Standard.TabIndex = 39
        Me.OPT_PropertyAccuracy_Standard.TabStop = True
        Me.OPT_PropertyAccuracy_Standard.Tag = "2"
        Me.OPT_PropertyAccuracy_Standard.Text = "&Standard"
        Me.OPT_PropertyAccuracy_Standard.UseVisualStyleBackColor = False
        '
        'OPT_PropertyAccuracy_High
        '
        Me.OPT_PropertyAccuracy_High.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PropertyAccuracy_High.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PropertyAccuracy_High.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PropertyAccuracy_High.Location = New System.Drawing.Point(14, 37)
        Me.OPT_PropertyAccuracy_High.Name = "OPT_PropertyAccuracy_High"
        Me.OPT_PropertyAccuracy_High.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PropertyAccuracy_High.Size = New System.Drawing.Size(72, 17)
        Me.OPT_PropertyAccuracy_High.TabIndex = 40
        Me.OPT_PropertyAccuracy_High.TabStop = True
        Me.OPT_PropertyAccuracy_High.Tag = "1"
        Me.OPT_PropertyAccuracy_High.Text = "Hi&gh"
        Me.OPT_PropertyAccuracy_High.UseVisualStyleBackColor = False
        '
        'FRM_SonicAccuracy
        '
        Me.FRM_SonicAccuracy.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SonicAccuracy.Controls.Add(Me.OPT_SonicAccuracy_High)
        Me.FRM_SonicAccuracy.Controls.Add(Me.OPT_SonicAccuracy_Standard)
        Me.FRM_SonicAccuracy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SonicAccuracy.Location = New System.Drawing.Point(8, 84)
        Me.FRM_SonicAccuracy.Name = "FRM_SonicAccuracy"
        Me.FRM_SonicAccuracy.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SonicAccuracy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SonicAccuracy.Size = New System.Drawing.Size(136, 62)
        Me.FRM_SonicAccuracy.TabIndex = 41
        Me.FRM_SonicAccuracy.TabStop = False
        Me.FRM_SonicAccuracy.Text = "Sonic Velocity"
        '
        'OPT_SonicAccuracy_High
        '
        Me.OPT_SonicAccuracy_High.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SonicAccuracy_High.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SonicAccuracy_High.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SonicAccuracy_High.Location = New System.Drawing.Point(14, 37)
        Me.OPT_SonicAccuracy_High.Name = "OPT_SonicAccuracy_High"
        Me.OPT_SonicAccuracy_High.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SonicAccuracy_High.Size = New System.Drawing.Size(73, 17)
        Me.OPT_SonicAccuracy_High.TabIndex = 43
        Me.OPT_SonicAccuracy_High.TabStop = True
        Me.OPT_SonicAccuracy_High.Tag = "1"
        Me.OPT_SonicAccuracy_High.Text = "Hig&h"
        Me.OPT_SonicAccuracy_High.UseVisualStyleBackColor = False
        '
        'OPT_SonicAccuracy_Standard
        '
        Me.OPT_SonicAccuracy_Standard.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SonicAccuracy_Standard.Checked = True
        Me.OPT_SonicAccuracy_Standard.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SonicAccuracy_Standard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SonicAccuracy_Standard.Location = New System.Drawing.Point(14, 17)
        Me.OPT_SonicAccuracy_Standard.Name = "OPT_SonicAccuracy_Standard"
        Me.OPT_SonicAccuracy_Standard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SonicAccuracy_Standard.Size = New System.Drawing.Size(73, 17)
        Me.OPT_SonicAccuracy_Standard.TabIndex = 42
        Me.OPT_SonicAccuracy_Standard.TabStop = True
        Me.OPT_SonicAccuracy_Standard.Tag = "2"
        Me.OPT_SonicAccuracy_Standard.Text = "Standa&rd"
        Me.OPT_SonicAccuracy_Standard.UseVisualStyleBackColor = False
        '
        'TXT_Z
        '
        Me.TXT_Z.AcceptsReturn = True
        Me.TXT_Z.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Z.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Z.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Z.Location = New System.Drawing.Point(280, 396)
        Me.TXT_Z.MaxLength = 0
        Me.TXT_Z.Name = "TXT_Z"
        Me.TXT_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Z.Size = New System.Drawing.Size(56, 20)
        Me.TXT_Z.TabIndex = 22
        '
        'CMB_EquationOfState
        '
        Me.CMB_EquationOfState.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EquationOfState.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EquationOfState.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EquationOfState.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EquationOfState.Location = New System.Drawing.Point(111, 396)
        Me.CMB_EquationOfState.Name = "CMB_EquationOfState"
        Me.CMB_EquationOfState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EquationOfState.Size = New System.Drawing.Size(123, 21)
        Me.CMB_EquationOfState.Sorted = True
        Me.CMB_EquationOfState.TabIndex = 20
        '
        'FRM_SpecificHeatRatioSource
        '
        Me.FRM_SpecificHeatRatioSource.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SpecificHeatRatioSource.Controls.Add(Me.TXT_SpecificHeatRatio)
        Me.FRM_SpecificHeatRatioSource.Controls.Add(Me.OPT_SpecificHeatRatioSource_Database)
        Me.FRM_SpecificHeatRatioSource.Controls.Add(Me.OPT_SpecificHeatRatioSource_User)
        Me.FRM_SpecificHeatRatioSource.Controls.Add(Me.LBL_SpecificHeatRatio)
        Me.FRM_SpecificHeatRatioSource.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SpecificHeatRatioSource.Location = New System.Drawing.Point(432, 375)
        Me.FRM_SpecificHeatRatioSource.Name = "FRM_SpecificHeatRatioSource"
        Me.FRM_SpecificHeatRatioSource.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SpecificHeatRatioSource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SpecificHeatRatioSource.Size = New System.Drawing.Size(152, 66)
        Me.FRM_SpecificHeatRatioSource.TabIndex = 32
        Me.FRM_SpecificHeatRatioSource.TabStop = False
        Me.FRM_SpecificHeatRatioSource.Text = "Specific Heat Ratio Source"
        '
        'TXT_SpecificHeatRatio
        '
        Me.TXT_SpecificHeatRatio.AcceptsReturn = True
        Me.TXT_SpecificHeatRatio.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SpecificHeatRatio.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SpecificHeatRatio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SpecificHeatRatio.Location = New System.Drawing.Point(71, 40)
        Me.TXT_SpecificHeatRatio.MaxLength = 0
        Me.TXT_SpecificHeatRatio.Name = "TXT_SpecificHeatRatio"
        Me.TXT_SpecificHeatRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SpecificHeatRatio.Size = New System.Drawing.Size(56, 20)
        Me.TXT_SpecificHeatRatio.TabIndex = 36
        '
        'OPT_SpecificHeatRatioSource_Database
        '
        Me.OPT_SpecificHeatRatioSource_Database.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecificHeatRatioSource_Database.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecificHeatRatioSource_Database.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecificHeatRatioSource_Database.Location = New System.Drawing.Point(13, 20)
        Me.OPT_SpecificHeatRatioSource_Database.Name = "OPT_SpecificHeatRatioSource_Database"
        Me.OPT_SpecificHeatRatioSource_Database.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecificHeatRatioSource_Database.Size = New System.Drawing.Size(72, 17)
        Me.OPT_SpecificHeatRatioSource_Database.TabIndex = 33
        Me.OPT_SpecificHeatRatioSource_Database.TabStop = True
        Me.OPT_SpecificHeatRatioSource_Database.Tag = "0"
        Me.OPT_SpecificHeatRatioSource_Database.Text = "Library"
        Me.OPT_SpecificHeatRatioSource_Database.UseVisualStyleBackColor = False
        '
        'OPT_SpecificHeatRatioSource_User
        '
        Me.OPT_SpecificHeatRatioSource_User.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_SpecificHeatRatioSource_User.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_SpecificHeatRatioSource_User.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_SpecificHeatRatioSource_User.Location = New System.Drawing.Point(89, 20)
        Me.OPT_SpecificHeatRatioSource_User.Name = "OPT_SpecificHeatRatioSource_User"
        Me.OPT_SpecificHeatRatioSource_User.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_SpecificHeatRatioSource_User.Size = New System.Drawing.Size(57, 17)
        Me.OPT_SpecificHeatRatioSource_User.TabIndex = 34
        Me.OPT_SpecificHeatRatioSource_User.TabStop = True
        Me.OPT_SpecificHeatRatioSource_User.Tag = "1"
        Me.OPT_SpecificHeatRatioSource_User.Text = "&User"
        Me.OPT_SpecificHeatRatioSource_User.UseVisualStyleBackColor = False
        '
        'LBL_SpecificHeatRatio
        '
        Me.LBL_SpecificHeatRatio.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SpecificHeatRatio.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SpecificHeatRatio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SpecificHeatRatio.Location = New System.Drawing.Point(9, 43)
        Me.LBL_SpecificHeatRatio.Name = "LBL_SpecificHeatRatio"
        Me.LBL_SpecificHeatRatio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SpecificHeatRatio.Size = New System.Drawing.Size(56, 18)
        Me.LBL_SpecificHeatRatio.TabIndex = 35
        Me.LBL_SpecificHeatRatio.Text = "Cp/C&v:"
        Me.LBL_SpecificHeatRatio.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BTN_LoadFromFile
        '
        Me.BTN_LoadFromFile.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LoadFromFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LoadFromFile.Enabled = False
        Me.BTN_LoadFromFile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LoadFromFile.Location = New System.Drawing.Point(432, 350)
        Me.BTN_LoadFromFile.Name = "BTN_LoadFromFile"
        Me.BTN_LoadFromFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LoadFromFile.Size = New System.Drawing.Size(152, 21)
        Me.BTN_LoadFromFile.TabIndex = 31
        Me.BTN_LoadFromFile.Text = "&Load From File..."
        Me.BTN_LoadFromFile.UseVisualStyleBackColor = False
        '
        'TXT_Alias
        '
        Me.TXT_Alias.AcceptsReturn = True
        Me.TXT_Alias.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Alias.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Alias.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Alias.Location = New System.Drawing.Point(55, 396)
        Me.TXT_Alias.MaxLength = 0
        Me.TXT_Alias.Name = "TXT_Alias"
        Me.TXT_Alias.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Alias.Size = New System.Drawing.Size(217, 20)
        Me.TXT_Alias.TabIndex = 68
        Me.TXT_Alias.Visible = False
        '
        'FRM_DatabaseOptions
        '
        Me.FRM_DatabaseOptions.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_DatabaseOptions.Controls.Add(Me.OPT_Database_UserLib)
        Me.FRM_DatabaseOptions.Controls.Add(Me.OPT_Database_RefProp)
        Me.FRM_DatabaseOptions.Controls.Add(Me.BTN_Search)
        Me.FRM_DatabaseOptions.Controls.Add(Me.OPT_Database_Chempak)
        Me.FRM_DatabaseOptions.Controls.Add(Me.OPT_Database_AFTStandard)
        Me.FRM_DatabaseOptions.Controls.Add(Me.OPT_Database_ASME)
        Me.FRM_DatabaseOptions.Controls.Add(Me.BTN_CreateMixture)
        Me.FRM_DatabaseOptions.Controls.Add(Me.BTN_Add)
        Me.FRM_DatabaseOptions.Controls.Add(Me.LVW_AvailableFluids)
        Me.FRM_DatabaseOptions.Controls.Add(Me.LBL_Looking)
        Me.FRM_DatabaseOptions.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_DatabaseOptions.Location = New System.Drawing.Point(13, 6)
        Me.FRM_DatabaseOptions.Name = "FRM_DatabaseOptions"
        Me.FRM_DatabaseOptions.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_DatabaseOptions.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_DatabaseOptions.Size = New System.Drawing.Size(746, 207)
        Me.FRM_DatabaseOptions.TabIndex = 0
        Me.FRM_DatabaseOptions.TabStop = False
        Me.FRM_DatabaseOptions.Text = "Fluids Available in Library"
        '
        'OPT_Database_UserLib
        '
        Me.OPT_Database_UserLib.AutoSize = True
        Me.OPT_Database_UserLib.Location = New System.Drawing.Point(125, 18)
        Me.OPT_Database_UserLib.Name = "OPT_Database_UserLib"
        Me.OPT_Database_UserLib.Size = New System.Drawing.Size(106, 17)
        Me.OPT_Database_UserLib.TabIndex = 16
        Me.OPT_Database_UserLib.TabStop = True
        Me.OPT_Database_UserLib.Text = "User Library Fluid"
        Me.OPT_Database_UserLib.UseVisualStyleBackColor = True
        '
        'OPT_Database_RefProp
        '
        Me.OPT_Database_RefProp.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Database_RefProp.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Database_RefProp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Database_RefProp.Location = New System.Drawing.Point(444, 18)
        Me.OPT_Database_RefProp.Name = "OPT_Database_RefProp"
        Me.OPT_Database_RefProp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Database_RefProp.Size = New System.Drawing.Size(107, 17)
        Me.OPT_Database_RefProp.TabIndex = 15
        Me.OPT_Database_RefProp.TabStop = True
        Me.OPT_Database_RefProp.Tag = "6"
        Me.OPT_Database_RefProp.Text = "&NIST REFPROP"
        Me.OPT_Database_RefProp.UseVisualStyleBackColor = False
        '
        'BTN_Search
        '
        Me.BTN_Search.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Search.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Search.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Search.Location = New System.Drawing.Point(649, 180)
        Me.BTN_Search.Name = "BTN_Search"
        Me.BTN_Search.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Search.Size = New System.Drawing.Size(79, 21)
        Me.BTN_Search.TabIndex = 14
        Me.BTN_Search.Text = "Search..."
        Me.BTN_Search.UseVisualStyleBackColor = False
        Me.BTN_Search.Visible = False
        '
        'OPT_Database_Chempak
        '
        Me.OPT_Database_Chempak.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Database_Chempak.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Database_Chempak.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Database_Chempak.Location = New System.Drawing.Point(367, 18)
        Me.OPT_Database_Chempak.Name = "OPT_Database_Chempak"
        Me.OPT_Database_Chempak.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Database_Chempak.Size = New System.Drawing.Size(71, 17)
        Me.OPT_Database_Chempak.TabIndex = 3
        Me.OPT_Database_Chempak.TabStop = True
        Me.OPT_Database_Chempak.Tag = "2"
        Me.OPT_Database_Chempak.Text = "Chempa&k"
        Me.OPT_Database_Chempak.UseVisualStyleBackColor = False
        '
        'OPT_Database_AFTStandard
        '
        Me.OPT_Database_AFTStandard.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Database_AFTStandard.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Database_AFTStandard.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Database_AFTStandard.Location = New System.Drawing.Point(12, 18)
        Me.OPT_Database_AFTStandard.Name = "OPT_Database_AFTStandard"
        Me.OPT_Database_AFTStandard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Database_AFTStandard.Size = New System.Drawing.Size(114, 17)
        Me.OPT_Database_AFTStandard.TabIndex = 1
        Me.OPT_Database_AFTStandard.TabStop = True
        Me.OPT_Database_AFTStandard.Tag = "1"
        Me.OPT_Database_AFTStandard.Text = "Arrow Sta&ndard"
        Me.OPT_Database_AFTStandard.UseVisualStyleBackColor = False
        '
        'OPT_Database_ASME
        '
        Me.OPT_Database_ASME.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Database_ASME.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Database_ASME.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Database_ASME.Location = New System.Drawing.Point(237, 18)
        Me.OPT_Database_ASME.Name = "OPT_Database_ASME"
        Me.OPT_Database_ASME.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Database_ASME.Size = New System.Drawing.Size(126, 17)
        Me.OPT_Database_ASME.TabIndex = 2
        Me.OPT_Database_ASME.TabStop = True
        Me.OPT_Database_ASME.Tag = "4"
        Me.OPT_Database_ASME.Text = "ASME Steam Ta&bles"
        Me.OPT_Database_ASME.UseVisualStyleBackColor = False
        '
        'BTN_CreateMixture
        '
        Me.BTN_CreateMixture.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_CreateMixture.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_CreateMixture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_CreateMixture.Location = New System.Drawing.Point(165, 180)
        Me.BTN_CreateMixture.Name = "BTN_CreateMixture"
        Me.BTN_CreateMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_CreateMixture.Size = New System.Drawing.Size(180, 21)
        Me.BTN_CreateMixture.TabIndex = 13
        Me.BTN_CreateMixture.Text = "Create New Mi&xture and Add..."
        Me.BTN_CreateMixture.UseVisualStyleBackColor = False
        '
        'BTN_Add
        '
        Me.BTN_Add.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Add.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Add.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Add.Location = New System.Drawing.Point(34, 180)
        Me.BTN_Add.Name = "BTN_Add"
        Me.BTN_Add.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Add.Size = New System.Drawing.Size(119, 21)
        Me.BTN_Add.TabIndex = 12
        Me.BTN_Add.Text = "v  &Add to Model  v"
        Me.BTN_Add.UseVisualStyleBackColor = False
        '
        'LVW_AvailableFluids
        '
        Me.LVW_AvailableFluids.HideSelection = False
        Me.LVW_AvailableFluids.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem14, ListViewItem15, ListViewItem16, ListViewItem17, ListViewItem18, ListViewItem19, ListViewItem20, ListViewItem21, ListViewItem22, ListViewItem23, ListViewItem24, ListViewItem25})
        Me.LVW_AvailableFluids.Location = New System.Drawing.Point(12, 40)
        Me.LVW_AvailableFluids.MultiSelect = False
        Me.LVW_AvailableFluids.Name = "LVW_AvailableFluids"
        Me.LVW_AvailableFluids.Size = New System.Drawing.Size(716, 133)
        Me.LVW_AvailableFluids.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.LVW_AvailableFluids.TabIndex = 0
        Me.LVW_AvailableFluids.UseCompatibleStateImageBehavior = False
        Me.LVW_AvailableFluids.View = System.Windows.Forms.View.Details
        '
        'LBL_Looking
        '
        Me.LBL_Looking.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Looking.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Looking.ForeColor = System.Drawing.Color.Red
        Me.LBL_Looking.Location = New System.Drawing.Point(547, 20)
        Me.LBL_Looking.Name = "LBL_Looking"
        Me.LBL_Looking.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Looking.Size = New System.Drawing.Size(181, 19)
        Me.LBL_Looking.TabIndex = 4
        Me.LBL_Looking.Text = "** Checking for Chempak Protection **"
        Me.LBL_Looking.Visible = False
        '
        'CMB_EnthalpyModel
        '
        Me.CMB_EnthalpyModel.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_EnthalpyModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EnthalpyModel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EnthalpyModel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EnthalpyModel.Location = New System.Drawing.Point(111, 419)
        Me.CMB_EnthalpyModel.Name = "CMB_EnthalpyModel"
        Me.CMB_EnthalpyModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EnthalpyModel.Size = New System.Drawing.Size(123, 21)
        Me.CMB_EnthalpyModel.Sorted = True
        Me.CMB_EnthalpyModel.TabIndex = 24
        '
        'BTN_AddToDatabase
        '
        Me.BTN_AddToDatabase.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AddToDatabase.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AddToDatabase.Enabled = False
        Me.BTN_AddToDatabase.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AddToDatabase.Location = New System.Drawing.Point(432, 322)
        Me.BTN_AddToDatabase.Name = "BTN_AddToDatabase"
        Me.BTN_AddToDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AddToDatabase.Size = New System.Drawing.Size(152, 21)
        Me.BTN_AddToDatabase.TabIndex = 30
        Me.BTN_AddToDatabase.Text = "Add to &Library..."
        Me.BTN_AddToDatabase.UseVisualStyleBackColor = False
        '
        'BTN_Remove
        '
        Me.BTN_Remove.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Remove.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Remove.Enabled = False
        Me.BTN_Remove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Remove.Location = New System.Drawing.Point(432, 267)
        Me.BTN_Remove.Name = "BTN_Remove"
        Me.BTN_Remove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Remove.Size = New System.Drawing.Size(152, 21)
        Me.BTN_Remove.TabIndex = 28
        Me.BTN_Remove.Text = "&Remove Fluid"
        Me.BTN_Remove.UseVisualStyleBackColor = False
        '
        'BTN_EditMixture
        '
        Me.BTN_EditMixture.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_EditMixture.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_EditMixture.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_EditMixture.Location = New System.Drawing.Point(432, 294)
        Me.BTN_EditMixture.Name = "BTN_EditMixture"
        Me.BTN_EditMixture.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_EditMixture.Size = New System.Drawing.Size(152, 21)
        Me.BTN_EditMixture.TabIndex = 29
        Me.BTN_EditMixture.Text = "Edit Fl&uid Mixture..."
        Me.BTN_EditMixture.UseVisualStyleBackColor = False
        '
        'FRM_MixFractionBasis
        '
        Me.FRM_MixFractionBasis.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MixFractionBasis.Controls.Add(Me.OPT_MixtureFraction_Mole)
        Me.FRM_MixFractionBasis.Controls.Add(Me.OPT_MixtureFraction_Mass)
        Me.FRM_MixFractionBasis.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MixFractionBasis.Location = New System.Drawing.Point(432, 215)
        Me.FRM_MixFractionBasis.Name = "FRM_MixFractionBasis"
        Me.FRM_MixFractionBasis.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MixFractionBasis.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MixFractionBasis.Size = New System.Drawing.Size(152, 45)
        Me.FRM_MixFractionBasis.TabIndex = 25
        Me.FRM_MixFractionBasis.TabStop = False
        Me.FRM_MixFractionBasis.Text = "Fraction Basis for Mixtures"
        '
        'OPT_MixtureFraction_Mole
        '
        Me.OPT_MixtureFraction_Mole.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_MixtureFraction_Mole.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_MixtureFraction_Mole.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_MixtureFraction_Mole.Location = New System.Drawing.Point(79, 20)
        Me.OPT_MixtureFraction_Mole.Name = "OPT_MixtureFraction_Mole"
        Me.OPT_MixtureFraction_Mole.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_MixtureFraction_Mole.Size = New System.Drawing.Size(58, 16)
        Me.OPT_MixtureFraction_Mole.TabIndex = 27
        Me.OPT_MixtureFraction_Mole.TabStop = True
        Me.OPT_MixtureFraction_Mole.Tag = "2"
        Me.OPT_MixtureFraction_Mole.Text = "M&ole"
        Me.OPT_MixtureFraction_Mole.UseVisualStyleBackColor = False
        '
        'OPT_MixtureFraction_Mass
        '
        Me.OPT_MixtureFraction_Mass.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_MixtureFraction_Mass.Checked = True
        Me.OPT_MixtureFraction_Mass.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_MixtureFraction_Mass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_MixtureFraction_Mass.Location = New System.Drawing.Point(13, 20)
        Me.OPT_MixtureFraction_Mass.Name = "OPT_MixtureFraction_Mass"
        Me.OPT_MixtureFraction_Mass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_MixtureFraction_Mass.Size = New System.Drawing.Size(58, 16)
        Me.OPT_MixtureFraction_Mass.TabIndex = 26
        Me.OPT_MixtureFraction_Mass.TabStop = True
        Me.OPT_MixtureFraction_Mass.Tag = "1"
        Me.OPT_MixtureFraction_Mass.Text = "&Mass"
        Me.OPT_MixtureFraction_Mass.UseVisualStyleBackColor = False
        '
        'BTN_ResetAlias
        '
        Me.BTN_ResetAlias.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ResetAlias.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ResetAlias.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ResetAlias.Location = New System.Drawing.Point(285, 396)
        Me.BTN_ResetAlias.Name = "BTN_ResetAlias"
        Me.BTN_ResetAlias.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ResetAlias.Size = New System.Drawing.Size(51, 19)
        Me.BTN_ResetAlias.TabIndex = 69
        Me.BTN_ResetAlias.Text = "Rese&t"
        Me.BTN_ResetAlias.UseVisualStyleBackColor = False
        Me.BTN_ResetAlias.Visible = False
        '
        'TVW_ProjectFluids
        '
        Me.TVW_ProjectFluids.Location = New System.Drawing.Point(13, 235)
        Me.TVW_ProjectFluids.Name = "TVW_ProjectFluids"
        TreeNode1.Name = "Node0"
        TreeNode1.Text = "No Fluid Selected"
        Me.TVW_ProjectFluids.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1})
        Me.TVW_ProjectFluids.ShowRootLines = False
        Me.TVW_ProjectFluids.Size = New System.Drawing.Size(410, 147)
        Me.TVW_ProjectFluids.TabIndex = 16
        '
        'LBL_Z
        '
        Me.LBL_Z.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Z.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Z.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Z.Location = New System.Drawing.Point(228, 400)
        Me.LBL_Z.Name = "LBL_Z"
        Me.LBL_Z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Z.Size = New System.Drawing.Size(46, 15)
        Me.LBL_Z.TabIndex = 21
        Me.LBL_Z.Text = "&Z:"
        Me.LBL_Z.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LBL_Alias
        '
        Me.LBL_Alias.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Alias.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Alias.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Alias.Location = New System.Drawing.Point(18, 399)
        Me.LBL_Alias.Name = "LBL_Alias"
        Me.LBL_Alias.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Alias.Size = New System.Drawing.Size(38, 17)
        Me.LBL_Alias.TabIndex = 17
        Me.LBL_Alias.Text = "Al&ias:"
        Me.LBL_Alias.Visible = False
        '
        'LBL_EqnofState
        '
        Me.LBL_EqnofState.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_EqnofState.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EqnofState.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EqnofState.Location = New System.Drawing.Point(13, 400)
        Me.LBL_EqnofState.Name = "LBL_EqnofState"
        Me.LBL_EqnofState.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EqnofState.Size = New System.Drawing.Size(103, 19)
        Me.LBL_EqnofState.TabIndex = 19
        Me.LBL_EqnofState.Text = "E&quation of State:"
        '
        'LBL_EnthalpyModel
        '
        Me.LBL_EnthalpyModel.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_EnthalpyModel.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EnthalpyModel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EnthalpyModel.Location = New System.Drawing.Point(13, 422)
        Me.LBL_EnthalpyModel.Name = "LBL_EnthalpyModel"
        Me.LBL_EnthalpyModel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EnthalpyModel.Size = New System.Drawing.Size(97, 19)
        Me.LBL_EnthalpyModel.TabIndex = 23
        Me.LBL_EnthalpyModel.Text = "Enthal&py Model:"
        '
        'LBL_ProjectFluids
        '
        Me.LBL_ProjectFluids.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ProjectFluids.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ProjectFluids.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ProjectFluids.Location = New System.Drawing.Point(13, 218)
        Me.LBL_ProjectFluids.Name = "LBL_ProjectFluids"
        Me.LBL_ProjectFluids.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ProjectFluids.Size = New System.Drawing.Size(155, 14)
        Me.LBL_ProjectFluids.TabIndex = 15
        Me.LBL_ProjectFluids.Text = "Fluids in &Current Model"
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(688, 488)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(90, 27)
        Me.BTN_Help.TabIndex = 2
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'BTN_EditFluids
        '
        Me.BTN_EditFluids.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_EditFluids.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_EditFluids.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_EditFluids.Location = New System.Drawing.Point(8, 490)
        Me.BTN_EditFluids.Name = "BTN_EditFluids"
        Me.BTN_EditFluids.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_EditFluids.Size = New System.Drawing.Size(119, 23)
        Me.BTN_EditFluids.TabIndex = 3
        Me.BTN_EditFluids.Text = "&Edit Fluid List..."
        Me.BTN_EditFluids.UseVisualStyleBackColor = False
        '
        'IML_Icons
        '
        Me.IML_Icons.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.IML_Icons.ImageSize = New System.Drawing.Size(16, 16)
        Me.IML_Icons.TransparentColor = System.Drawing.Color.Transparent
        '
        'cmData
        '
        Me.cmData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mFluidData, Me.mSystemData, Me.ToolStripSeparator1, Me.mAllData})
        Me.cmData.Name = "cmData"
        Me.cmData.Size = New System.Drawing.Size(140, 76)
        '
        'mFluidData
        '
        Me.mFluidData.Name = "mFluidData"
        Me.mFluidData.Size = New System.Drawing.Size(139, 22)
        Me.mFluidData.Text = "Fluid Data"
        '
        'mSystemData
        '
        Me.mSystemData.Name = "mSystemData"
        Me.mSystemData.Size = New System.Drawing.Size(139, 22)
        Me.mSystemData.Text = "System Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(136, 6)
        '
        'mAllData
        '
        Me.mAllData.Name = "mAllData"
        Me.mAllData.Size = New System.Drawing.Size(139, 22)
        Me.mAllData.Text = "All Data"
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(596, 488)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 71
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmData
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(135, 490)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(119, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmData
        Me.BTN_SameAsParent.TabIndex = 152
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'AS_Fluid_GasUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me._FRM_TabFolder_0)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.BTN_EditFluids)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.MinimumSize = New System.Drawing.Size(795, 520)
        Me.Name = "AS_Fluid_GasUC"
        Me.Size = New System.Drawing.Size(795, 521)
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSTab.ResumeLayout(False)
        Me.SSTab_SystemData.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me._FRM_TabFolder_1.PerformLayout()
        Me.FRM_Environment.ResumeLayout(False)
        Me.FRM_Environment.PerformLayout()
        Me.FRM_StandardConditions.ResumeLayout(False)
        Me.FRM_StandardConditions.PerformLayout()
        Me.FRM_Transition.ResumeLayout(False)
        Me.FRM_Transition.PerformLayout()
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me._FRM_TabFolder_0.PerformLayout()
        Me.FRM_Accuracy.ResumeLayout(False)
        Me.FRM_Accuracy.PerformLayout()
        Me.FRM_GammaAccuracy.ResumeLayout(False)
        Me.FRM_PropertyAccuracy.ResumeLayout(False)
        Me.FRM_SonicAccuracy.ResumeLayout(False)
        Me.FRM_SpecificHeatRatioSource.ResumeLayout(False)
        Me.FRM_SpecificHeatRatioSource.PerformLayout()
        Me.FRM_DatabaseOptions.ResumeLayout(False)
        Me.FRM_DatabaseOptions.PerformLayout()
        Me.FRM_MixFractionBasis.ResumeLayout(False)
        Me.cmData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
