Partial Friend Class SizingObjective_UC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SizingObjective_UC))
        Me.FRM_EnergyCost = New System.Windows.Forms.GroupBox()
        Me.OPT_EnergyCostSource_ThisInformation = New System.Windows.Forms.RadioButton()
        Me.OPT_EnergyCostSource_CostDatabases = New System.Windows.Forms.RadioButton()
        Me.CMB_EnergyMonetaryUnit = New CodeBase.UnitComboBox()
        Me.CMB_EnergyCostPerUnits = New CodeBase.UnitComboBox()
        Me.TXT_EnergyCost = New System.Windows.Forms.TextBox()
        Me.LBL_EnergyExplanation = New System.Windows.Forms.Label()
        Me.LBL_EnergyPer = New System.Windows.Forms.Label()
        Me.LBL_EnergyCost = New System.Windows.Forms.Label()
        Me.FRM_SystemLife = New System.Windows.Forms.GroupBox()
        Me.CMB_RatePerPeriod = New CodeBase.UnitComboBox()
        Me.TXT_InflationRate = New System.Windows.Forms.TextBox()
        Me.TXT_InterestRate = New System.Windows.Forms.TextBox()
        Me.CMB_SystemLifeUnits = New CodeBase.UnitComboBox()
        Me.TXT_Life = New System.Windows.Forms.TextBox()
        Me.LBL_Percent_Inflation = New System.Windows.Forms.Label()
        Me.LBL_Percent_Interest = New System.Windows.Forms.Label()
        Me.LBL_RatePer = New System.Windows.Forms.Label()
        Me.LBL_InflationRate = New System.Windows.Forms.Label()
        Me.LBL_InterestRate = New System.Windows.Forms.Label()
        Me.LBL_Life = New System.Windows.Forms.Label()
        Me.FRM_Objective = New System.Windows.Forms.GroupBox()
        Me.LBL_MaxWarning = New System.Windows.Forms.Label()
        Me.OPT_Obj_Monetary = New System.Windows.Forms.RadioButton()
        Me.CMB_MinOrMax = New CodeBase.RENVEVIAComboBox()
        Me.OPT_Obj_PipeAndFluidWeight = New System.Windows.Forms.RadioButton()
        Me.OPT_Obj_PipeWeight = New System.Windows.Forms.RadioButton()
        Me.OPT_Obj_SurfaceArea = New System.Windows.Forms.RadioButton()
        Me.OPT_Obj_FlowVolume = New System.Windows.Forms.RadioButton()
        Me.FRM_CostSettings = New System.Windows.Forms.GroupBox()
        Me.FRM_InitialCostLimit = New CodeBase.AFTCheckedGroupBox()
        Me.CMB_MaxInitialCostUnits = New CodeBase.UnitComboBox()
        Me.TXT_MaxInitialCost = New System.Windows.Forms.TextBox()
        Me.LBL_MaxInitialCost = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GRD_CostTypes = New CodeBase.RENVEVIAGrid()
        Me.LSB_CostProfiles = New System.Windows.Forms.ListBox()
        Me.CHK_AlwaysWarn = New System.Windows.Forms.CheckBox()
        Me.OPT_NoSizing = New System.Windows.Forms.RadioButton()
        Me.OPT_CostReport = New System.Windows.Forms.RadioButton()
        Me.OPT_Size = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PIC_NoSize = New System.Windows.Forms.PictureBox()
        Me.PIC_Size = New System.Windows.Forms.PictureBox()
        Me.PIC_CostReport = New System.Windows.Forms.PictureBox()
        Me.TT_DisableInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHK_LockAll = New System.Windows.Forms.CheckBox()
        Me.BTN_Help_LockAftrRn = New System.Windows.Forms.Button()
        Me.PIC_LockMouseIcon = New System.Windows.Forms.PictureBox()
        Me.TIM_ShowLock = New System.Windows.Forms.Timer(Me.components)
        Me.FRM_Locking = New System.Windows.Forms.GroupBox()
        Me.BTN_LockSetDefault = New System.Windows.Forms.Button()
        Me.BTN_LockGetDefaults = New System.Windows.Forms.Button()
        Me.FRM_DDC = New System.Windows.Forms.GroupBox()
        Me.BTN_Help_DDC = New System.Windows.Forms.Button()
        Me.CHK_EnableDDC = New System.Windows.Forms.CheckBox()
        Me.PNL_SizingOff = New System.Windows.Forms.Panel()
        Me.BTN_TurnOnANS = New System.Windows.Forms.Button()
        Me.LBL_SizingOffInfo = New System.Windows.Forms.Label()
        Me.FRM_EnergyCost.SuspendLayout()
        Me.FRM_SystemLife.SuspendLayout()
        Me.FRM_Objective.SuspendLayout()
        Me.FRM_CostSettings.SuspendLayout()
        Me.FRM_InitialCostLimit.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GRD_CostTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.PIC_NoSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_Size, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_CostReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_LockMouseIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Locking.SuspendLayout()
        Me.FRM_DDC.SuspendLayout()
        Me.PNL_SizingOff.SuspendLayout()
        Me.SuspendLayout()
        '
        'FRM_EnergyCost
        '
        Me.FRM_EnergyCost.Controls.Add(Me.OPT_EnergyCostSource_ThisInformation)
        Me.FRM_EnergyCost.Controls.Add(Me.OPT_EnergyCostSource_CostDatabases)
        Me.FRM_EnergyCost.Controls.Add(Me.CMB_EnergyMonetaryUnit)
        Me.FRM_EnergyCost.Controls.Add(Me.CMB_EnergyCostPerUnits)
        Me.FRM_EnergyCost.Controls.Add(Me.TXT_EnergyCost)
        Me.FRM_EnergyCost.Controls.Add(Me.LBL_EnergyExplanation)
        Me.FRM_EnergyCost.Controls.Add(Me.LBL_EnergyPer)
        Me.FRM_EnergyCost.Controls.Add(Me.LBL_EnergyCost)
        Me.FRM_EnergyCost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EnergyCost.Location = New System.Drawing.Point(292, 122)
        Me.FRM_EnergyCost.Name = "FRM_EnergyCost"
        Me.FRM_EnergyCost.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_EnergyCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EnergyCost.Size = New System.Drawing.Size(305, 160)
        Me.FRM_EnergyCost.TabIndex = 11
        Me.FRM_EnergyCost.TabStop = False
        Me.FRM_EnergyCost.Text = "Energy Cost"
        '
        'OPT_EnergyCostSource_ThisInformation
        '
        Me.OPT_EnergyCostSource_ThisInformation.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnergyCostSource_ThisInformation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnergyCostSource_ThisInformation.Location = New System.Drawing.Point(16, 37)
        Me.OPT_EnergyCostSource_ThisInformation.Name = "OPT_EnergyCostSource_ThisInformation"
        Me.OPT_EnergyCostSource_ThisInformation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnergyCostSource_ThisInformation.Size = New System.Drawing.Size(231, 21)
        Me.OPT_EnergyCostSource_ThisInformation.TabIndex = 1
        Me.OPT_EnergyCostSource_ThisInformation.TabStop = True
        Me.OPT_EnergyCostSource_ThisInformation.Tag = "1"
        Me.OPT_EnergyCostSource_ThisInformation.Text = "Use This Energy Cost Information"
        Me.OPT_EnergyCostSource_ThisInformation.UseVisualStyleBackColor = False
        '
        'OPT_EnergyCostSource_CostDatabases
        '
        Me.OPT_EnergyCostSource_CostDatabases.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnergyCostSource_CostDatabases.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnergyCostSource_CostDatabases.Location = New System.Drawing.Point(16, 19)
        Me.OPT_EnergyCostSource_CostDatabases.Name = "OPT_EnergyCostSource_CostDatabases"
        Me.OPT_EnergyCostSource_CostDatabases.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnergyCostSource_CostDatabases.Size = New System.Drawing.Size(231, 21)
        Me.OPT_EnergyCostSource_CostDatabases.TabIndex = 0
        Me.OPT_EnergyCostSource_CostDatabases.TabStop = True
        Me.OPT_EnergyCostSource_CostDatabases.Tag = "0"
        Me.OPT_EnergyCostSource_CostDatabases.Text = "Use Energy Cost Libraries"
        Me.OPT_EnergyCostSource_CostDatabases.UseVisualStyleBackColor = False
        '
        'CMB_EnergyMonetaryUnit
        '
        Me.CMB_EnergyMonetaryUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EnergyMonetaryUnit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EnergyMonetaryUnit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EnergyMonetaryUnit.Location = New System.Drawing.Point(124, 59)
        Me.CMB_EnergyMonetaryUnit.Name = "CMB_EnergyMonetaryUnit"
        Me.CMB_EnergyMonetaryUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EnergyMonetaryUnit.Size = New System.Drawing.Size(153, 21)
        Me.CMB_EnergyMonetaryUnit.TabIndex = 4
        '
        'CMB_EnergyCostPerUnits
        '
        Me.CMB_EnergyCostPerUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_EnergyCostPerUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_EnergyCostPerUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_EnergyCostPerUnits.Location = New System.Drawing.Point(64, 84)
        Me.CMB_EnergyCostPerUnits.Name = "CMB_EnergyCostPerUnits"
        Me.CMB_EnergyCostPerUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_EnergyCostPerUnits.Size = New System.Drawing.Size(115, 21)
        Me.CMB_EnergyCostPerUnits.TabIndex = 6
        '
        'TXT_EnergyCost
        '
        Me.TXT_EnergyCost.AcceptsReturn = True
        Me.TXT_EnergyCost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_EnergyCost.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_EnergyCost.Location = New System.Drawing.Point(64, 59)
        Me.TXT_EnergyCost.MaxLength = 0
        Me.TXT_EnergyCost.Name = "TXT_EnergyCost"
        Me.TXT_EnergyCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_EnergyCost.Size = New System.Drawing.Size(54, 20)
        Me.TXT_EnergyCost.TabIndex = 3
        '
        'LBL_EnergyExplanation
        '
        Me.LBL_EnergyExplanation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EnergyExplanation.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_EnergyExplanation.Location = New System.Drawing.Point(10, 113)
        Me.LBL_EnergyExplanation.Name = "LBL_EnergyExplanation"
        Me.LBL_EnergyExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EnergyExplanation.Size = New System.Drawing.Size(270, 40)
        Me.LBL_EnergyExplanation.TabIndex = 7
        Me.LBL_EnergyExplanation.Text = "Info here"
        '
        'LBL_EnergyPer
        '
        Me.LBL_EnergyPer.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EnergyPer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EnergyPer.Location = New System.Drawing.Point(34, 88)
        Me.LBL_EnergyPer.Name = "LBL_EnergyPer"
        Me.LBL_EnergyPer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EnergyPer.Size = New System.Drawing.Size(38, 13)
        Me.LBL_EnergyPer.TabIndex = 5
        Me.LBL_EnergyPer.Text = "&Per:"
        '
        'LBL_EnergyCost
        '
        Me.LBL_EnergyCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_EnergyCost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_EnergyCost.Location = New System.Drawing.Point(29, 63)
        Me.LBL_EnergyCost.Name = "LBL_EnergyCost"
        Me.LBL_EnergyCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_EnergyCost.Size = New System.Drawing.Size(31, 13)
        Me.LBL_EnergyCost.TabIndex = 2
        Me.LBL_EnergyCost.Text = "Cost:"
        '
        'FRM_SystemLife
        '
        Me.FRM_SystemLife.Controls.Add(Me.CMB_RatePerPeriod)
        Me.FRM_SystemLife.Controls.Add(Me.TXT_InflationRate)
        Me.FRM_SystemLife.Controls.Add(Me.TXT_InterestRate)
        Me.FRM_SystemLife.Controls.Add(Me.CMB_SystemLifeUnits)
        Me.FRM_SystemLife.Controls.Add(Me.TXT_Life)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_Percent_Inflation)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_Percent_Interest)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_RatePer)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_InflationRate)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_InterestRate)
        Me.FRM_SystemLife.Controls.Add(Me.LBL_Life)
        Me.FRM_SystemLife.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SystemLife.Location = New System.Drawing.Point(292, 19)
        Me.FRM_SystemLife.Name = "FRM_SystemLife"
        Me.FRM_SystemLife.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SystemLife.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SystemLife.Size = New System.Drawing.Size(305, 98)
        Me.FRM_SystemLife.TabIndex = 14
        Me.FRM_SystemLife.TabStop = False
        Me.FRM_SystemLife.Text = "System Life (For Recurring Costs)"
        '
        'CMB_RatePerPeriod
        '
        Me.CMB_RatePerPeriod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RatePerPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RatePerPeriod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RatePerPeriod.Location = New System.Drawing.Point(207, 56)
        Me.CMB_RatePerPeriod.Name = "CMB_RatePerPeriod"
        Me.CMB_RatePerPeriod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RatePerPeriod.Size = New System.Drawing.Size(87, 21)
        Me.CMB_RatePerPeriod.TabIndex = 10
        '
        'TXT_InflationRate
        '
        Me.TXT_InflationRate.AcceptsReturn = True
        Me.TXT_InflationRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InflationRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InflationRate.Location = New System.Drawing.Point(105, 67)
        Me.TXT_InflationRate.MaxLength = 0
        Me.TXT_InflationRate.Name = "TXT_InflationRate"
        Me.TXT_InflationRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InflationRate.Size = New System.Drawing.Size(60, 20)
        Me.TXT_InflationRate.TabIndex = 7
        '
        'TXT_InterestRate
        '
        Me.TXT_InterestRate.AcceptsReturn = True
        Me.TXT_InterestRate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_InterestRate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_InterestRate.Location = New System.Drawing.Point(105, 44)
        Me.TXT_InterestRate.MaxLength = 0
        Me.TXT_InterestRate.Name = "TXT_InterestRate"
        Me.TXT_InterestRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_InterestRate.Size = New System.Drawing.Size(60, 20)
        Me.TXT_InterestRate.TabIndex = 4
        '
        'CMB_SystemLifeUnits
        '
        Me.CMB_SystemLifeUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_SystemLifeUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_SystemLifeUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_SystemLifeUnits.Location = New System.Drawing.Point(170, 21)
        Me.CMB_SystemLifeUnits.Name = "CMB_SystemLifeUnits"
        Me.CMB_SystemLifeUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_SystemLifeUnits.Size = New System.Drawing.Size(101, 21)
        Me.CMB_SystemLifeUnits.TabIndex = 2
        '
        'TXT_Life
        '
        Me.TXT_Life.AcceptsReturn = True
        Me.TXT_Life.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Life.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Life.Location = New System.Drawing.Point(105, 21)
        Me.TXT_Life.MaxLength = 0
        Me.TXT_Life.Name = "TXT_Life"
        Me.TXT_Life.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Life.Size = New System.Drawing.Size(60, 20)
        Me.TXT_Life.TabIndex = 1
        '
        'LBL_Percent_Inflation
        '
        Me.LBL_Percent_Inflation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Percent_Inflation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Percent_Inflation.Location = New System.Drawing.Point(168, 70)
        Me.LBL_Percent_Inflation.Name = "LBL_Percent_Inflation"
        Me.LBL_Percent_Inflation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Percent_Inflation.Size = New System.Drawing.Size(14, 13)
        Me.LBL_Percent_Inflation.TabIndex = 8
        Me.LBL_Percent_Inflation.Text = "%"
        '
        'LBL_Percent_Interest
        '
        Me.LBL_Percent_Interest.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Percent_Interest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Percent_Interest.Location = New System.Drawing.Point(168, 48)
        Me.LBL_Percent_Interest.Name = "LBL_Percent_Interest"
        Me.LBL_Percent_Interest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Percent_Interest.Size = New System.Drawing.Size(14, 13)
        Me.LBL_Percent_Interest.TabIndex = 5
        Me.LBL_Percent_Interest.Text = "%"
        '
        'LBL_RatePer
        '
        Me.LBL_RatePer.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RatePer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RatePer.Location = New System.Drawing.Point(180, 58)
        Me.LBL_RatePer.Name = "LBL_RatePer"
        Me.LBL_RatePer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RatePer.Size = New System.Drawing.Size(23, 13)
        Me.LBL_RatePer.TabIndex = 9
        Me.LBL_RatePer.Text = "Per"
        '
        'LBL_InflationRate
        '
        Me.LBL_InflationRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InflationRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InflationRate.Location = New System.Drawing.Point(12, 72)
        Me.LBL_InflationRate.Name = "LBL_InflationRate"
        Me.LBL_InflationRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InflationRate.Size = New System.Drawing.Size(79, 19)
        Me.LBL_InflationRate.TabIndex = 6
        Me.LBL_InflationRate.Text = "Inflation Rate:"
        '
        'LBL_InterestRate
        '
        Me.LBL_InterestRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_InterestRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_InterestRate.Location = New System.Drawing.Point(12, 48)
        Me.LBL_InterestRate.Name = "LBL_InterestRate"
        Me.LBL_InterestRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_InterestRate.Size = New System.Drawing.Size(79, 19)
        Me.LBL_InterestRate.TabIndex = 3
        Me.LBL_InterestRate.Text = "Interest Rate:"
        '
        'LBL_Life
        '
        Me.LBL_Life.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Life.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Life.Location = New System.Drawing.Point(12, 25)
        Me.LBL_Life.Name = "LBL_Life"
        Me.LBL_Life.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Life.Size = New System.Drawing.Size(79, 19)
        Me.LBL_Life.TabIndex = 0
        Me.LBL_Life.Text = "System Life:"
        '
        'FRM_Objective
        '
        Me.FRM_Objective.Controls.Add(Me.LBL_MaxWarning)
        Me.FRM_Objective.Controls.Add(Me.OPT_Obj_Monetary)
        Me.FRM_Objective.Controls.Add(Me.CMB_MinOrMax)
        Me.FRM_Objective.Controls.Add(Me.OPT_Obj_PipeAndFluidWeight)
        Me.FRM_Objective.Controls.Add(Me.OPT_Obj_PipeWeight)
        Me.FRM_Objective.Controls.Add(Me.OPT_Obj_SurfaceArea)
        Me.FRM_Objective.Controls.Add(Me.OPT_Obj_FlowVolume)
        Me.FRM_Objective.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Objective.Location = New System.Drawing.Point(15, 138)
        Me.FRM_Objective.Name = "FRM_Objective"
        Me.FRM_Objective.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Objective.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Objective.Size = New System.Drawing.Size(212, 160)
        Me.FRM_Objective.TabIndex = 0
        Me.FRM_Objective.TabStop = False
        Me.FRM_Objective.Text = "Objective"
        '
        'LBL_MaxWarning
        '
        Me.LBL_MaxWarning.ForeColor = System.Drawing.Color.Red
        Me.LBL_MaxWarning.Location = New System.Drawing.Point(6, 151)
        Me.LBL_MaxWarning.Name = "LBL_MaxWarning"
        Me.LBL_MaxWarning.Size = New System.Drawing.Size(199, 45)
        Me.LBL_MaxWarning.TabIndex = 6
        Me.LBL_MaxWarning.Text = "Note: Maximize Cost has been selected. Please ensure that maximization of cost is " &
    "desired"
        Me.LBL_MaxWarning.Visible = False
        '
        'OPT_Obj_Monetary
        '
        Me.OPT_Obj_Monetary.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Obj_Monetary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Obj_Monetary.Location = New System.Drawing.Point(15, 96)
        Me.OPT_Obj_Monetary.Name = "OPT_Obj_Monetary"
        Me.OPT_Obj_Monetary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Obj_Monetary.Size = New System.Drawing.Size(156, 19)
        Me.OPT_Obj_Monetary.TabIndex = 4
        Me.OPT_Obj_Monetary.Tag = "0"
        Me.OPT_Obj_Monetary.Text = "Monetary Cost"
        Me.OPT_Obj_Monetary.UseVisualStyleBackColor = False
        '
        'CMB_MinOrMax
        '
        Me.CMB_MinOrMax.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_MinOrMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MinOrMax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_MinOrMax.Location = New System.Drawing.Point(15, 121)
        Me.CMB_MinOrMax.Name = "CMB_MinOrMax"
        Me.CMB_MinOrMax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_MinOrMax.Size = New System.Drawing.Size(108, 21)
        Me.CMB_MinOrMax.TabIndex = 5
        '
        'OPT_Obj_PipeAndFluidWeight
        '
        Me.OPT_Obj_PipeAndFluidWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Obj_PipeAndFluidWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Obj_PipeAndFluidWeight.Location = New System.Drawing.Point(15, 39)
        Me.OPT_Obj_PipeAndFluidWeight.Name = "OPT_Obj_PipeAndFluidWeight"
        Me.OPT_Obj_PipeAndFluidWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Obj_PipeAndFluidWeight.Size = New System.Drawing.Size(156, 19)
        Me.OPT_Obj_PipeAndFluidWeight.TabIndex = 1
        Me.OPT_Obj_PipeAndFluidWeight.Tag = "0"
        Me.OPT_Obj_PipeAndFluidWeight.Text = "Pipe and Fluid Weight"
        Me.OPT_Obj_PipeAndFluidWeight.UseVisualStyleBackColor = False
        '
        'OPT_Obj_PipeWeight
        '
        Me.OPT_Obj_PipeWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Obj_PipeWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Obj_PipeWeight.Location = New System.Drawing.Point(15, 20)
        Me.OPT_Obj_PipeWeight.Name = "OPT_Obj_PipeWeight"
        Me.OPT_Obj_PipeWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Obj_PipeWeight.Size = New System.Drawing.Size(156, 19)
        Me.OPT_Obj_PipeWeight.TabIndex = 0
        Me.OPT_Obj_PipeWeight.Tag = "0"
        Me.OPT_Obj_PipeWeight.Text = "Pipe Weight"
        Me.OPT_Obj_PipeWeight.UseVisualStyleBackColor = False
        '
        'OPT_Obj_SurfaceArea
        '
        Me.OPT_Obj_SurfaceArea.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Obj_SurfaceArea.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Obj_SurfaceArea.Location = New System.Drawing.Point(15, 77)
        Me.OPT_Obj_SurfaceArea.Name = "OPT_Obj_SurfaceArea"
        Me.OPT_Obj_SurfaceArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Obj_SurfaceArea.Size = New System.Drawing.Size(156, 19)
        Me.OPT_Obj_SurfaceArea.TabIndex = 3
        Me.OPT_Obj_SurfaceArea.Tag = "0"
        Me.OPT_Obj_SurfaceArea.Text = "Pipe Inner Surface Area"
        Me.OPT_Obj_SurfaceArea.UseVisualStyleBackColor = False
        '
        'OPT_Obj_FlowVolume
        '
        Me.OPT_Obj_FlowVolume.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Obj_FlowVolume.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Obj_FlowVolume.Location = New System.Drawing.Point(15, 58)
        Me.OPT_Obj_FlowVolume.Name = "OPT_Obj_FlowVolume"
        Me.OPT_Obj_FlowVolume.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Obj_FlowVolume.Size = New System.Drawing.Size(156, 19)
        Me.OPT_Obj_FlowVolume.TabIndex = 2
        Me.OPT_Obj_FlowVolume.Tag = "0"
        Me.OPT_Obj_FlowVolume.Text = "Flow Volume"
        Me.OPT_Obj_FlowVolume.UseVisualStyleBackColor = False
        '
        'FRM_CostSettings
        '
        Me.FRM_CostSettings.Controls.Add(Me.FRM_InitialCostLimit)
        Me.FRM_CostSettings.Controls.Add(Me.Panel1)
        Me.FRM_CostSettings.Controls.Add(Me.LSB_CostProfiles)
        Me.FRM_CostSettings.Controls.Add(Me.FRM_SystemLife)
        Me.FRM_CostSettings.Controls.Add(Me.CHK_AlwaysWarn)
        Me.FRM_CostSettings.Controls.Add(Me.FRM_EnergyCost)
        Me.FRM_CostSettings.Location = New System.Drawing.Point(15, 302)
        Me.FRM_CostSettings.Name = "FRM_CostSettings"
        Me.FRM_CostSettings.Size = New System.Drawing.Size(607, 373)
        Me.FRM_CostSettings.TabIndex = 1
        Me.FRM_CostSettings.TabStop = False
        Me.FRM_CostSettings.Text = "Sizing Objective"
        '
        'FRM_InitialCostLimit
        '
        Me.FRM_InitialCostLimit.AFTLineColor = System.Drawing.Color.LightGray
        Me.FRM_InitialCostLimit.AFTText = "Initial Cost Limit"
        Me.FRM_InitialCostLimit.Controls.Add(Me.CMB_MaxInitialCostUnits)
        Me.FRM_InitialCostLimit.Controls.Add(Me.TXT_MaxInitialCost)
        Me.FRM_InitialCostLimit.Controls.Add(Me.LBL_MaxInitialCost)
        Me.FRM_InitialCostLimit.Location = New System.Drawing.Point(292, 288)
        Me.FRM_InitialCostLimit.Name = "FRM_InitialCostLimit"
        Me.FRM_InitialCostLimit.Size = New System.Drawing.Size(305, 53)
        Me.FRM_InitialCostLimit.TabIndex = 17
        '
        'CMB_MaxInitialCostUnits
        '
        Me.CMB_MaxInitialCostUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_MaxInitialCostUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MaxInitialCostUnits.Enabled = False
        Me.CMB_MaxInitialCostUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_MaxInitialCostUnits.Location = New System.Drawing.Point(189, 23)
        Me.CMB_MaxInitialCostUnits.Name = "CMB_MaxInitialCostUnits"
        Me.CMB_MaxInitialCostUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_MaxInitialCostUnits.Size = New System.Drawing.Size(101, 21)
        Me.CMB_MaxInitialCostUnits.TabIndex = 2
        '
        'TXT_MaxInitialCost
        '
        Me.TXT_MaxInitialCost.AcceptsReturn = True
        Me.TXT_MaxInitialCost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxInitialCost.Enabled = False
        Me.TXT_MaxInitialCost.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxInitialCost.Location = New System.Drawing.Point(101, 23)
        Me.TXT_MaxInitialCost.MaxLength = 0
        Me.TXT_MaxInitialCost.Name = "TXT_MaxInitialCost"
        Me.TXT_MaxInitialCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxInitialCost.Size = New System.Drawing.Size(82, 20)
        Me.TXT_MaxInitialCost.TabIndex = 1
        '
        'LBL_MaxInitialCost
        '
        Me.LBL_MaxInitialCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxInitialCost.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxInitialCost.Location = New System.Drawing.Point(8, 25)
        Me.LBL_MaxInitialCost.Name = "LBL_MaxInitialCost"
        Me.LBL_MaxInitialCost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxInitialCost.Size = New System.Drawing.Size(86, 19)
        Me.LBL_MaxInitialCost.TabIndex = 0
        Me.LBL_MaxInitialCost.Text = "Max Initial Cost:"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.GRD_CostTypes)
        Me.Panel1.Location = New System.Drawing.Point(15, 87)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(266, 255)
        Me.Panel1.TabIndex = 15
        '
        'GRD_CostTypes
        '
        Me.GRD_CostTypes.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_CostTypes.AutoResize = True
        Me.GRD_CostTypes.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.None
        Me.GRD_CostTypes.ColumnInfo = resources.GetString("GRD_CostTypes.ColumnInfo")
        Me.GRD_CostTypes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_CostTypes.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_CostTypes.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_CostTypes.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_CostTypes.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_CostTypes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_CostTypes.GridCollapsed = True
        Me.GRD_CostTypes.GridColorFixed = System.Drawing.Color.Black
        Me.GRD_CostTypes.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.GRD_CostTypes.Location = New System.Drawing.Point(0, 0)
        Me.GRD_CostTypes.MouseDownCol = 0
        Me.GRD_CostTypes.MouseDownRow = 0
        Me.GRD_CostTypes.Name = "GRD_CostTypes"
        Me.GRD_CostTypes.NodeClosedPicture = Nothing
        Me.GRD_CostTypes.NodeOpenPicture = Nothing
        Me.GRD_CostTypes.OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarNone
        Me.GRD_CostTypes.OutlineCol = 0
        Me.GRD_CostTypes.Rows = 101
        Me.GRD_CostTypes.ScrollOptions = C1.Win.C1FlexGrid.ScrollFlags.AlwaysVisible
        Me.GRD_CostTypes.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        Me.GRD_CostTypes.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
        Me.GRD_CostTypes.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
        Me.GRD_CostTypes.Size = New System.Drawing.Size(264, 253)
        Me.GRD_CostTypes.StyleInfo = resources.GetString("GRD_CostTypes.StyleInfo")
        Me.GRD_CostTypes.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_CostTypes.TabIndex = 2
        Me.TT_DisableInfo.SetToolTip(Me.GRD_CostTypes, "This Cost Setting is unavailable at the current sizing level.")
        Me.GRD_CostTypes.Tree.Column = 0
        Me.GRD_CostTypes.Tree.Style = C1.Win.C1FlexGrid.TreeStyleFlags.None
        Me.GRD_CostTypes.TreeColor = System.Drawing.Color.DarkGray
        '
        'LSB_CostProfiles
        '
        Me.LSB_CostProfiles.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.LSB_CostProfiles.FormattingEnabled = True
        Me.LSB_CostProfiles.Location = New System.Drawing.Point(15, 25)
        Me.LSB_CostProfiles.Name = "LSB_CostProfiles"
        Me.LSB_CostProfiles.Size = New System.Drawing.Size(266, 56)
        Me.LSB_CostProfiles.TabIndex = 3
        '
        'CHK_AlwaysWarn
        '
        Me.CHK_AlwaysWarn.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_AlwaysWarn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_AlwaysWarn.Location = New System.Drawing.Point(15, 348)
        Me.CHK_AlwaysWarn.Name = "CHK_AlwaysWarn"
        Me.CHK_AlwaysWarn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_AlwaysWarn.Size = New System.Drawing.Size(305, 19)
        Me.CHK_AlwaysWarn.TabIndex = 12
        Me.CHK_AlwaysWarn.Text = "Warn When Fittings && Losses Costs are Missing"
        Me.CHK_AlwaysWarn.UseVisualStyleBackColor = False
        '
        'OPT_NoSizing
        '
        Me.OPT_NoSizing.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_NoSizing.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.OPT_NoSizing.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Info
        Me.OPT_NoSizing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OPT_NoSizing.Location = New System.Drawing.Point(147, 3)
        Me.OPT_NoSizing.Name = "OPT_NoSizing"
        Me.OPT_NoSizing.Size = New System.Drawing.Size(65, 65)
        Me.OPT_NoSizing.TabIndex = 11
        Me.OPT_NoSizing.TabStop = True
        Me.OPT_NoSizing.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OPT_NoSizing.UseVisualStyleBackColor = True
        '
        'OPT_CostReport
        '
        Me.OPT_CostReport.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_CostReport.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.OPT_CostReport.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Info
        Me.OPT_CostReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OPT_CostReport.Location = New System.Drawing.Point(76, 3)
        Me.OPT_CostReport.Name = "OPT_CostReport"
        Me.OPT_CostReport.Size = New System.Drawing.Size(65, 65)
        Me.OPT_CostReport.TabIndex = 14
        Me.OPT_CostReport.TabStop = True
        Me.OPT_CostReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OPT_CostReport.UseVisualStyleBackColor = True
        '
        'OPT_Size
        '
        Me.OPT_Size.Appearance = System.Windows.Forms.Appearance.Button
        Me.OPT_Size.FlatAppearance.CheckedBackColor = System.Drawing.SystemColors.Info
        Me.OPT_Size.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Info
        Me.OPT_Size.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.OPT_Size.Location = New System.Drawing.Point(5, 3)
        Me.OPT_Size.Name = "OPT_Size"
        Me.OPT_Size.Size = New System.Drawing.Size(65, 65)
        Me.OPT_Size.TabIndex = 15
        Me.OPT_Size.TabStop = True
        Me.OPT_Size.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OPT_Size.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.OPT_NoSizing)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.OPT_Size)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.OPT_CostReport)
        Me.Panel2.Controls.Add(Me.PIC_NoSize)
        Me.Panel2.Controls.Add(Me.PIC_Size)
        Me.Panel2.Controls.Add(Me.PIC_CostReport)
        Me.Panel2.Location = New System.Drawing.Point(15, 6)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(231, 132)
        Me.Panel2.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(148, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 22)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Do Not Size"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(79, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 57)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Calculate Cost, Do Not Size"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(5, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 31)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Perform Sizing"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PIC_NoSize
        '
        Me.PIC_NoSize.BackColor = System.Drawing.Color.LightYellow
        Me.PIC_NoSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC_NoSize.Location = New System.Drawing.Point(144, 1)
        Me.PIC_NoSize.Name = "PIC_NoSize"
        Me.PIC_NoSize.Size = New System.Drawing.Size(71, 69)
        Me.PIC_NoSize.TabIndex = 20
        Me.PIC_NoSize.TabStop = False
        Me.PIC_NoSize.Visible = False
        '
        'PIC_Size
        '
        Me.PIC_Size.BackColor = System.Drawing.Color.LightYellow
        Me.PIC_Size.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC_Size.Location = New System.Drawing.Point(2, 1)
        Me.PIC_Size.Name = "PIC_Size"
        Me.PIC_Size.Size = New System.Drawing.Size(71, 69)
        Me.PIC_Size.TabIndex = 21
        Me.PIC_Size.TabStop = False
        Me.PIC_Size.Visible = False
        '
        'PIC_CostReport
        '
        Me.PIC_CostReport.BackColor = System.Drawing.Color.LightYellow
        Me.PIC_CostReport.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PIC_CostReport.Location = New System.Drawing.Point(73, 1)
        Me.PIC_CostReport.Name = "PIC_CostReport"
        Me.PIC_CostReport.Size = New System.Drawing.Size(71, 69)
        Me.PIC_CostReport.TabIndex = 22
        Me.PIC_CostReport.TabStop = False
        Me.PIC_CostReport.Visible = False
        '
        'CHK_LockAll
        '
        Me.CHK_LockAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_LockAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_LockAll.Location = New System.Drawing.Point(13, 19)
        Me.CHK_LockAll.Name = "CHK_LockAll"
        Me.CHK_LockAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_LockAll.Size = New System.Drawing.Size(197, 19)
        Me.CHK_LockAll.TabIndex = 18
        Me.CHK_LockAll.Text = "Lock All Sizing Windows After Run"
        Me.CHK_LockAll.UseVisualStyleBackColor = False
        '
        'BTN_Help_LockAftrRn
        '
        Me.BTN_Help_LockAftrRn.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_LockAftrRn.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_LockAftrRn.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_LockAftrRn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_LockAftrRn.Location = New System.Drawing.Point(204, 17)
        Me.BTN_Help_LockAftrRn.Name = "BTN_Help_LockAftrRn"
        Me.BTN_Help_LockAftrRn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_LockAftrRn.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_LockAftrRn.TabIndex = 14
        Me.BTN_Help_LockAftrRn.Text = "?"
        Me.BTN_Help_LockAftrRn.UseVisualStyleBackColor = False
        '
        'PIC_LockMouseIcon
        '
        Me.PIC_LockMouseIcon.BackColor = System.Drawing.Color.Transparent
        Me.PIC_LockMouseIcon.Location = New System.Drawing.Point(662, 9)
        Me.PIC_LockMouseIcon.Name = "PIC_LockMouseIcon"
        Me.PIC_LockMouseIcon.Size = New System.Drawing.Size(22, 24)
        Me.PIC_LockMouseIcon.TabIndex = 33
        Me.PIC_LockMouseIcon.TabStop = False
        Me.PIC_LockMouseIcon.Visible = False
        '
        'TIM_ShowLock
        '
        Me.TIM_ShowLock.Interval = 50
        '
        'FRM_Locking
        '
        Me.FRM_Locking.Controls.Add(Me.BTN_LockSetDefault)
        Me.FRM_Locking.Controls.Add(Me.BTN_Help_LockAftrRn)
        Me.FRM_Locking.Controls.Add(Me.BTN_LockGetDefaults)
        Me.FRM_Locking.Controls.Add(Me.CHK_LockAll)
        Me.FRM_Locking.Location = New System.Drawing.Point(255, 6)
        Me.FRM_Locking.Name = "FRM_Locking"
        Me.FRM_Locking.Size = New System.Drawing.Size(235, 68)
        Me.FRM_Locking.TabIndex = 14
        Me.FRM_Locking.TabStop = False
        Me.FRM_Locking.Text = "Sizing Lock Options"
        '
        'BTN_LockSetDefault
        '
        Me.BTN_LockSetDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LockSetDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LockSetDefault.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LockSetDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LockSetDefault.Location = New System.Drawing.Point(118, 40)
        Me.BTN_LockSetDefault.Name = "BTN_LockSetDefault"
        Me.BTN_LockSetDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LockSetDefault.Size = New System.Drawing.Size(106, 20)
        Me.BTN_LockSetDefault.TabIndex = 20
        Me.BTN_LockSetDefault.Text = "Set As Default"
        Me.BTN_LockSetDefault.UseVisualStyleBackColor = False
        '
        'BTN_LockGetDefaults
        '
        Me.BTN_LockGetDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_LockGetDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_LockGetDefaults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_LockGetDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_LockGetDefaults.Location = New System.Drawing.Point(13, 40)
        Me.BTN_LockGetDefaults.Name = "BTN_LockGetDefaults"
        Me.BTN_LockGetDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_LockGetDefaults.Size = New System.Drawing.Size(99, 20)
        Me.BTN_LockGetDefaults.TabIndex = 19
        Me.BTN_LockGetDefaults.Text = "Load Default"
        Me.BTN_LockGetDefaults.UseVisualStyleBackColor = False
        '
        'FRM_DDC
        '
        Me.FRM_DDC.Controls.Add(Me.BTN_Help_DDC)
        Me.FRM_DDC.Controls.Add(Me.CHK_EnableDDC)
        Me.FRM_DDC.Location = New System.Drawing.Point(255, 83)
        Me.FRM_DDC.Name = "FRM_DDC"
        Me.FRM_DDC.Size = New System.Drawing.Size(235, 55)
        Me.FRM_DDC.TabIndex = 21
        Me.FRM_DDC.TabStop = False
        Me.FRM_DDC.Text = "Multiple Operating Cases"
        '
        'BTN_Help_DDC
        '
        Me.BTN_Help_DDC.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help_DDC.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help_DDC.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_Help_DDC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help_DDC.Location = New System.Drawing.Point(204, 21)
        Me.BTN_Help_DDC.Name = "BTN_Help_DDC"
        Me.BTN_Help_DDC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help_DDC.Size = New System.Drawing.Size(20, 20)
        Me.BTN_Help_DDC.TabIndex = 14
        Me.BTN_Help_DDC.Text = "?"
        Me.BTN_Help_DDC.UseVisualStyleBackColor = False
        '
        'CHK_EnableDDC
        '
        Me.CHK_EnableDDC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_EnableDDC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_EnableDDC.Location = New System.Drawing.Point(13, 23)
        Me.CHK_EnableDDC.Name = "CHK_EnableDDC"
        Me.CHK_EnableDDC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_EnableDDC.Size = New System.Drawing.Size(197, 19)
        Me.CHK_EnableDDC.TabIndex = 18
        Me.CHK_EnableDDC.Text = "Enable Dependent Design Cases"
        Me.CHK_EnableDDC.UseVisualStyleBackColor = False
        '
        'PNL_SizingOff
        '
        Me.PNL_SizingOff.Controls.Add(Me.BTN_TurnOnANS)
        Me.PNL_SizingOff.Controls.Add(Me.LBL_SizingOffInfo)
        Me.PNL_SizingOff.Location = New System.Drawing.Point(307, 168)
        Me.PNL_SizingOff.Name = "PNL_SizingOff"
        Me.PNL_SizingOff.Size = New System.Drawing.Size(592, 100)
        Me.PNL_SizingOff.TabIndex = 35
        Me.PNL_SizingOff.Visible = False
        '
        'BTN_TurnOnANS
        '
        Me.BTN_TurnOnANS.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_TurnOnANS.Location = New System.Drawing.Point(16, 38)
        Me.BTN_TurnOnANS.Name = "BTN_TurnOnANS"
        Me.BTN_TurnOnANS.Size = New System.Drawing.Size(195, 23)
        Me.BTN_TurnOnANS.TabIndex = 1
        Me.BTN_TurnOnANS.Text = "Turn on Automated Network Sizing"
        Me.BTN_TurnOnANS.UseVisualStyleBackColor = False
        '
        'LBL_SizingOffInfo
        '
        Me.LBL_SizingOffInfo.AutoSize = True
        Me.LBL_SizingOffInfo.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SizingOffInfo.Location = New System.Drawing.Point(13, 10)
        Me.LBL_SizingOffInfo.Name = "LBL_SizingOffInfo"
        Me.LBL_SizingOffInfo.Size = New System.Drawing.Size(762, 26)
        Me.LBL_SizingOffInfo.TabIndex = 0
        Me.LBL_SizingOffInfo.Text = "Automated Sizing mode is set to 'Not Used'. To enable ANS features, set the Autom" &
    "ated Sizing mode to 'Network' in the Analysis Menu or click the button below." &
    vbCrLf & vbCrLf
        '
        'SizingObjective_UC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoScroll = True
        Me.Controls.Add(Me.PNL_SizingOff)
        Me.Controls.Add(Me.FRM_DDC)
        Me.Controls.Add(Me.FRM_Locking)
        Me.Controls.Add(Me.PIC_LockMouseIcon)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.FRM_CostSettings)
        Me.Controls.Add(Me.FRM_Objective)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "SizingObjective_UC"
        Me.Size = New System.Drawing.Size(955, 720)
        Me.FRM_EnergyCost.ResumeLayout(False)
        Me.FRM_EnergyCost.PerformLayout()
        Me.FRM_SystemLife.ResumeLayout(False)
        Me.FRM_SystemLife.PerformLayout()
        Me.FRM_Objective.ResumeLayout(False)
        Me.FRM_CostSettings.ResumeLayout(False)
        Me.FRM_InitialCostLimit.ResumeLayout(False)
        Me.FRM_InitialCostLimit.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.GRD_CostTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PIC_NoSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_Size, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_CostReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_LockMouseIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_Locking.ResumeLayout(False)
        Me.FRM_DDC.ResumeLayout(False)
        Me.PNL_SizingOff.ResumeLayout(False)
        Me.PNL_SizingOff.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
