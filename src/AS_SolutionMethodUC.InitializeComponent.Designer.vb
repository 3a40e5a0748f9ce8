Partial Class AS_SolutionMethodUC
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AS_SolutionMethodUC))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_SetAsDefault = New System.Windows.Forms.Button()
        Me.BTN_UserDefault = New System.Windows.Forms.Button()
        Me.CHK_UseLumpedMethodFirst = New System.Windows.Forms.CheckBox()
        Me.CHK_AllowIsothermalPipeOverride = New System.Windows.Forms.CheckBox()
        Me.TXT_IsothermalTemperature = New System.Windows.Forms.TextBox()
        Me.FRM_Control = New System.Windows.Forms.GroupBox()
        Me.TXT_NumSegments = New System.Windows.Forms.TextBox()
        Me.CMB_LengthUnits = New CodeBase.UnitComboBox()
        Me.OPT_IncrementType_Length = New System.Windows.Forms.RadioButton()
        Me.OPT_IncrementType_NumSegment = New System.Windows.Forms.RadioButton()
        Me.TXT_LengthSegments = New System.Windows.Forms.TextBox()
        Me.TXT_MachIncrement = New System.Windows.Forms.TextBox()
        Me.LBL_MachIncrement = New System.Windows.Forms.Label()
        Me.LBL_IsothermalTemperature = New System.Windows.Forms.Label()
        Me.LBL_SolutionExplanation = New System.Windows.Forms.Label()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_AppDefaults = New System.Windows.Forms.Button()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.cmData = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mSolutionMethodData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mToleranceData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mRelaxationData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMaximumIterationData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mTemperatureLimitData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mOtherData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAdvancedData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAllData = New System.Windows.Forms.ToolStripMenuItem()
        Me.OPT_Recommended = New System.Windows.Forms.RadioButton()
        Me.OPT_UserSpecified = New System.Windows.Forms.RadioButton()
        Me.LBL_Method = New System.Windows.Forms.Label()
        Me.CMB_MethodType = New CodeBase.RENVEVIAComboBox()
        Me.BTN_SameAsParent = New CodeBase.AFTButtonSplit()
        Me.CMB_IsothermalTemperatureUnits = New CodeBase.UnitComboBox()
        Me.SSTab_SolutionMethod = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.SSTab_Tolerance = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.FRM_SSPulTol = New System.Windows.Forms.GroupBox()
        Me.LBL_SSPulRelTol = New System.Windows.Forms.Label()
        Me.TXT_SSPulsationTolerance = New System.Windows.Forms.TextBox()
        Me.FRM_EnthalpyTolerance = New System.Windows.Forms.GroupBox()
        Me.OPT_EnthalpyToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.OPT_EnthalpyToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.TXT_Enthalpy_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.CMB_Enthalpy_AbsToleranceUnits = New CodeBase.UnitComboBox()
        Me.OPT_EnthalpyToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.OPT_EnthalpyToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.TXT_Enthalpy_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LBL_Enthalpy_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.LBL_Enthalpy_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.FRM_ConcentrationTolerance = New System.Windows.Forms.GroupBox()
        Me.TXT_Concentration_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_ConcentrationToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.OPT_ConcentrationToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.TXT_Concentration_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_ConcentrationToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_ConcentrationToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.LBL_Concentration_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.LBL_Concentration_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FRM_Flowrate = New System.Windows.Forms.GroupBox()
        Me.TXT_Flowrate_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_FlowToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.OPT_FlowToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.CMB_Flowrate_AbsToleranceUnits = New CodeBase.UnitComboBox()
        Me.TXT_Flowrate_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_FlowToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_FlowToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.LBL_Flowrate_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.LBL_Flowrate_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FRM_Pressure = New System.Windows.Forms.GroupBox()
        Me.CHK_UseExhaustivePressureTolerance = New System.Windows.Forms.CheckBox()
        Me.CMB_Pressure_AbsToleranceUnits = New CodeBase.UnitComboBox()
        Me.TXT_Pressure_Tolerance_Relative = New System.Windows.Forms.TextBox()
        Me.OPT_PressureToleranceType_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_PressureToleranceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.TXT_Pressure_Tolerance_Absolute = New System.Windows.Forms.TextBox()
        Me.OPT_PressureToleranceType_Either = New System.Windows.Forms.RadioButton()
        Me.OPT_PressureToleranceType_Both = New System.Windows.Forms.RadioButton()
        Me.LBL_Pressure_Tolerance_Absolute = New System.Windows.Forms.Label()
        Me.LBL_Pressure_Tolerance_Relative = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SSTab_General = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRM_MaxIterations = New System.Windows.Forms.GroupBox()
        Me.TXT_AutoDetect = New System.Windows.Forms.TextBox()
        Me.TXT_MaxIterations = New System.Windows.Forms.TextBox()
        Me.TXT_LocalIterations = New System.Windows.Forms.TextBox()
        Me.LBL_AutoDetect = New System.Windows.Forms.Label()
        Me.LBL_MaxIterations = New System.Windows.Forms.Label()
        Me.LBL_LocalIterations = New System.Windows.Forms.Label()
        Me.FRM_GlobalPressureLimits = New System.Windows.Forms.GroupBox()
        Me.TXT_MaximumPressureLimit = New System.Windows.Forms.TextBox()
        Me.TXT_MinimumPressureLimit = New System.Windows.Forms.TextBox()
        Me.CMB_PressureLimitUnits = New CodeBase.UnitComboBox()
        Me.LBL_MaximumPressureLimit = New System.Windows.Forms.Label()
        Me.LBL_MinimumPressureLimit = New System.Windows.Forms.Label()
        Me.FRM_LocalIteration = New System.Windows.Forms.GroupBox()
        Me.TXT_LocalIterationTolerance = New System.Windows.Forms.TextBox()
        Me.CMB_LocalIteration = New CodeBase.RENVEVIAComboBox()
        Me.LBL_LocalIterationTolerance = New System.Windows.Forms.Label()
        Me.LBL_LocalIteration = New System.Windows.Forms.Label()
        Me.FRM_MatrixMethod = New System.Windows.Forms.GroupBox()
        Me.CMB_MatrixMethod = New CodeBase.RENVEVIAComboBox()
        Me.CHK_KeepHistory = New System.Windows.Forms.CheckBox()
        Me.FRM_Relax = New System.Windows.Forms.GroupBox()
        Me.TXT_ResistanceRelaxation = New System.Windows.Forms.TextBox()
        Me.CHK_UseAutoRelax = New System.Windows.Forms.CheckBox()
        Me.TXT_FlowRelaxation = New System.Windows.Forms.TextBox()
        Me.TXT_PressureRelaxation = New System.Windows.Forms.TextBox()
        Me.OPT_Relax_Automatic = New System.Windows.Forms.RadioButton()
        Me.OPT_Relax_Fixed = New System.Windows.Forms.RadioButton()
        Me.LBL_ResistanceRelaxation = New System.Windows.Forms.Label()
        Me.LBL_PressureRelaxation = New System.Windows.Forms.Label()
        Me.LBL_FlowRelaxation = New System.Windows.Forms.Label()
        Me.FRM_GlobalTemperatureLimits = New System.Windows.Forms.GroupBox()
        Me.CMB_TemperatureLimitUnits = New CodeBase.UnitComboBox()
        Me.TXT_MinimumTemperatureLimit = New System.Windows.Forms.TextBox()
        Me.TXT_MaximumTemperatureLimit = New System.Windows.Forms.TextBox()
        Me.LBL_MinimumTemperatureLimit = New System.Windows.Forms.Label()
        Me.LBL_MaximumTemperatureLimit = New System.Windows.Forms.Label()
        Me.FRM_Disable = New System.Windows.Forms.GroupBox()
        Me.CHK_NoEnergyBalance = New System.Windows.Forms.CheckBox()
        Me.CHK_NoFlowBalance = New System.Windows.Forms.CheckBox()
        Me.SSTab_OptimizationSpecific = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.FRM_SolverNonprogress = New System.Windows.Forms.GroupBox()
        Me.TXT_SolverNonprogress = New System.Windows.Forms.TextBox()
        Me.LBL_SolverNonprogress = New System.Windows.Forms.Label()
        Me.SSTab_SpecialControls = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_AdvUserDefault = New System.Windows.Forms.Button()
        Me.FRM_SlurryParams = New System.Windows.Forms.GroupBox()
        Me.TXT_VsmMultiplier = New System.Windows.Forms.TextBox()
        Me.LBL_VsmMultiplier = New System.Windows.Forms.Label()
        Me.LBL_NumericalInfo = New System.Windows.Forms.Label()
        Me.FRM_HTSectioning = New System.Windows.Forms.GroupBox()
        Me.LBL_HEXLimitation = New System.Windows.Forms.Label()
        Me.TXT_NumHEXThermSections = New System.Windows.Forms.TextBox()
        Me.LBL_NumHEXThermSections = New System.Windows.Forms.Label()
        Me.TXT_NumPipeThermSections = New System.Windows.Forms.TextBox()
        Me.LBL_NumPipeThermSections = New System.Windows.Forms.Label()
        Me.BTN_AdvSetAsDefault = New System.Windows.Forms.Button()
        Me.GRD_AdvancedParams = New CodeBase.RENVEVIAGrid()
        Me.LBL_Description = New System.Windows.Forms.Label()
        Me.LBL_AdvParams = New System.Windows.Forms.Label()
        Me.BTN_AdvDefaults = New System.Windows.Forms.Button()
        Me.FRM_Control.SuspendLayout()
        Me.cmData.SuspendLayout()
        Me.SSTab_SolutionMethod.SuspendLayout()
        Me.SSTab_Tolerance.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_SSPulTol.SuspendLayout()
        Me.FRM_EnthalpyTolerance.SuspendLayout()
        Me.FRM_ConcentrationTolerance.SuspendLayout()
        Me.FRM_Flowrate.SuspendLayout()
        Me.FRM_Pressure.SuspendLayout()
        Me.SSTab_General.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_MaxIterations.SuspendLayout()
        Me.FRM_GlobalPressureLimits.SuspendLayout()
        Me.FRM_LocalIteration.SuspendLayout()
        Me.FRM_MatrixMethod.SuspendLayout()
        Me.FRM_Relax.SuspendLayout()
        Me.FRM_GlobalTemperatureLimits.SuspendLayout()
        Me.FRM_Disable.SuspendLayout()
        Me.SSTab_OptimizationSpecific.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_SolverNonprogress.SuspendLayout()
        Me.SSTab_SpecialControls.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FRM_SlurryParams.SuspendLayout()
        Me.FRM_HTSectioning.SuspendLayout()
        CType(Me.GRD_AdvancedParams, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTN_SetAsDefault
        '
        Me.BTN_SetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_SetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_SetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_SetAsDefault.Location = New System.Drawing.Point(123, 293)
        Me.BTN_SetAsDefault.Name = "BTN_SetAsDefault"
        Me.BTN_SetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_SetAsDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_SetAsDefault.TabIndex = 3
        Me.BTN_SetAsDefault.Text = "&Set as Default"
        Me.BTN_SetAsDefault.UseVisualStyleBackColor = False
        '
        'BTN_UserDefault
        '
        Me.BTN_UserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_UserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_UserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_UserDefault.Location = New System.Drawing.Point(7, 293)
        Me.BTN_UserDefault.Name = "BTN_UserDefault"
        Me.BTN_UserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_UserDefault.Size = New System.Drawing.Size(110, 27)
        Me.BTN_UserDefault.TabIndex = 2
        Me.BTN_UserDefault.Text = "&User Default"
        Me.BTN_UserDefault.UseVisualStyleBackColor = False
        '
        'CHK_UseLumpedMethodFirst
        '
        Me.CHK_UseLumpedMethodFirst.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_UseLumpedMethodFirst.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_UseLumpedMethodFirst.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_UseLumpedMethodFirst.Location = New System.Drawing.Point(15, 175)
        Me.CHK_UseLumpedMethodFirst.Name = "CHK_UseLumpedMethodFirst"
        Me.CHK_UseLumpedMethodFirst.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_UseLumpedMethodFirst.Size = New System.Drawing.Size(449, 18)
        Me.CHK_UseLumpedMethodFirst.TabIndex = 11
        Me.CHK_UseLumpedMethodFirst.Text = "&First Use Lumped Adiabatic Method To Obtain Initial Starting Point For Marching " &
    "Solution"
        Me.CHK_UseLumpedMethodFirst.UseVisualStyleBackColor = False
        '
        'CHK_AllowIsothermalPipeOverride
        '
        Me.CHK_AllowIsothermalPipeOverride.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_AllowIsothermalPipeOverride.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_AllowIsothermalPipeOverride.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_AllowIsothermalPipeOverride.Location = New System.Drawing.Point(304, 199)
        Me.CHK_AllowIsothermalPipeOverride.Name = "CHK_AllowIsothermalPipeOverride"
        Me.CHK_AllowIsothermalPipeOverride.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_AllowIsothermalPipeOverride.Size = New System.Drawing.Size(396, 19)
        Me.CHK_AllowIsothermalPipeOverride.TabIndex = 10
        Me.CHK_AllowIsothermalPipeOverride.Text = "Use Pipe Isot&hermal Temperatures When Available Instead of This Value"
        Me.CHK_AllowIsothermalPipeOverride.UseVisualStyleBackColor = False
        '
        'TXT_IsothermalTemperature
        '
        Me.TXT_IsothermalTemperature.AcceptsReturn = True
        Me.TXT_IsothermalTemperature.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_IsothermalTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_IsothermalTemperature.Enabled = False
        Me.TXT_IsothermalTemperature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_IsothermalTemperature.Location = New System.Drawing.Point(141, 198)
        Me.TXT_IsothermalTemperature.MaxLength = 0
        Me.TXT_IsothermalTemperature.Name = "TXT_IsothermalTemperature"
        Me.TXT_IsothermalTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_IsothermalTemperature.Size = New System.Drawing.Size(63, 20)
        Me.TXT_IsothermalTemperature.TabIndex = 8
        '
        'FRM_Control
        '
        Me.FRM_Control.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Control.Controls.Add(Me.TXT_NumSegments)
        Me.FRM_Control.Controls.Add(Me.CMB_LengthUnits)
        Me.FRM_Control.Controls.Add(Me.OPT_IncrementType_Length)
        Me.FRM_Control.Controls.Add(Me.OPT_IncrementType_NumSegment)
        Me.FRM_Control.Controls.Add(Me.TXT_LengthSegments)
        Me.FRM_Control.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Control.Location = New System.Drawing.Point(15, 67)
        Me.FRM_Control.Name = "FRM_Control"
        Me.FRM_Control.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Control.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Control.Size = New System.Drawing.Size(318, 77)
        Me.FRM_Control.TabIndex = 6
        Me.FRM_Control.TabStop = False
        Me.FRM_Control.Text = "Length March Increment"
        '
        'TXT_NumSegments
        '
        Me.TXT_NumSegments.AcceptsReturn = True
        Me.TXT_NumSegments.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_NumSegments.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_NumSegments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_NumSegments.Location = New System.Drawing.Point(224, 20)
        Me.TXT_NumSegments.MaxLength = 0
        Me.TXT_NumSegments.Name = "TXT_NumSegments"
        Me.TXT_NumSegments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_NumSegments.Size = New System.Drawing.Size(63, 20)
        Me.TXT_NumSegments.TabIndex = 155
        '
        'CMB_LengthUnits
        '
        Me.CMB_LengthUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_LengthUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_LengthUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LengthUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_LengthUnits.Location = New System.Drawing.Point(204, 44)
        Me.CMB_LengthUnits.Name = "CMB_LengthUnits"
        Me.CMB_LengthUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_LengthUnits.Size = New System.Drawing.Size(83, 21)
        Me.CMB_LengthUnits.TabIndex = 4
        '
        'OPT_IncrementType_Length
        '
        Me.OPT_IncrementType_Length.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncrementType_Length.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncrementType_Length.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncrementType_Length.Location = New System.Drawing.Point(14, 48)
        Me.OPT_IncrementType_Length.Name = "OPT_IncrementType_Length"
        Me.OPT_IncrementType_Length.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncrementType_Length.Size = New System.Drawing.Size(115, 17)
        Me.OPT_IncrementType_Length.TabIndex = 1
        Me.OPT_IncrementType_Length.TabStop = True
        Me.OPT_IncrementType_Length.Tag = "1"
        Me.OPT_IncrementType_Length.Text = "Segment Length:"
        Me.OPT_IncrementType_Length.UseVisualStyleBackColor = False
        '
        'OPT_IncrementType_NumSegment
        '
        Me.OPT_IncrementType_NumSegment.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_IncrementType_NumSegment.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_IncrementType_NumSegment.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_IncrementType_NumSegment.Location = New System.Drawing.Point(14, 21)
        Me.OPT_IncrementType_NumSegment.Name = "OPT_IncrementType_NumSegment"
        Me.OPT_IncrementType_NumSegment.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_IncrementType_NumSegment.Size = New System.Drawing.Size(204, 17)
        Me.OPT_IncrementType_NumSegment.TabIndex = 0
        Me.OPT_IncrementType_NumSegment.TabStop = True
        Me.OPT_IncrementType_NumSegment.Tag = "0"
        Me.OPT_IncrementType_NumSegment.Text = "Initial Number of Segments per Pipe: "
        Me.OPT_IncrementType_NumSegment.UseVisualStyleBackColor = False
        '
        'TXT_LengthSegments
        '
        Me.TXT_LengthSegments.AcceptsReturn = True
        Me.TXT_LengthSegments.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_LengthSegments.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_LengthSegments.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_LengthSegments.Location = New System.Drawing.Point(135, 45)
        Me.TXT_LengthSegments.MaxLength = 0
        Me.TXT_LengthSegments.Name = "TXT_LengthSegments"
        Me.TXT_LengthSegments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_LengthSegments.Size = New System.Drawing.Size(63, 20)
        Me.TXT_LengthSegments.TabIndex = 3
        '
        'TXT_MachIncrement
        '
        Me.TXT_MachIncrement.AcceptsReturn = True
        Me.TXT_MachIncrement.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MachIncrement.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MachIncrement.Enabled = False
        Me.TXT_MachIncrement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MachIncrement.Location = New System.Drawing.Point(150, 149)
        Me.TXT_MachIncrement.MaxLength = 0
        Me.TXT_MachIncrement.Name = "TXT_MachIncrement"
        Me.TXT_MachIncrement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MachIncrement.Size = New System.Drawing.Size(63, 20)
        Me.TXT_MachIncrement.TabIndex = 6
        '
        'LBL_MachIncrement
        '
        Me.LBL_MachIncrement.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MachIncrement.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MachIncrement.Enabled = False
        Me.LBL_MachIncrement.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MachIncrement.Location = New System.Drawing.Point(12, 151)
        Me.LBL_MachIncrement.Name = "LBL_MachIncrement"
        Me.LBL_MachIncrement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MachIncrement.Size = New System.Drawing.Size(132, 16)
        Me.LBL_MachIncrement.TabIndex = 5
        Me.LBL_MachIncrement.Text = "Mach &Number Increment:"
        '
        'LBL_IsothermalTemperature
        '
        Me.LBL_IsothermalTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_IsothermalTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_IsothermalTemperature.Enabled = False
        Me.LBL_IsothermalTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_IsothermalTemperature.Location = New System.Drawing.Point(12, 202)
        Me.LBL_IsothermalTemperature.Name = "LBL_IsothermalTemperature"
        Me.LBL_IsothermalTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_IsothermalTemperature.Size = New System.Drawing.Size(125, 16)
        Me.LBL_IsothermalTemperature.TabIndex = 7
        Me.LBL_IsothermalTemperature.Text = "I&sothermal Temperature:"
        '
        'LBL_SolutionExplanation
        '
        Me.LBL_SolutionExplanation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SolutionExplanation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolutionExplanation.ForeColor = System.Drawing.Color.Blue
        Me.LBL_SolutionExplanation.Location = New System.Drawing.Point(12, 230)
        Me.LBL_SolutionExplanation.Name = "LBL_SolutionExplanation"
        Me.LBL_SolutionExplanation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolutionExplanation.Size = New System.Drawing.Size(710, 74)
        Me.LBL_SolutionExplanation.TabIndex = 12
        Me.LBL_SolutionExplanation.Text = "The Length Solution"
        '
        'BTN_Help
        '
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(526, 345)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(110, 27)
        Me.BTN_Help.TabIndex = 5
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        Me.BTN_Help.Visible = False
        '
        'BTN_AppDefaults
        '
        Me.BTN_AppDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AppDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AppDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AppDefaults.Location = New System.Drawing.Point(239, 293)
        Me.BTN_AppDefaults.Name = "BTN_AppDefaults"
        Me.BTN_AppDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AppDefaults.Size = New System.Drawing.Size(110, 27)
        Me.BTN_AppDefaults.TabIndex = 4
        Me.BTN_AppDefaults.Text = "Arrow &Defaults"
        Me.BTN_AppDefaults.UseVisualStyleBackColor = False
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(381, 345)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 8
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'cmData
        '
        Me.cmData.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSolutionMethodData, Me.mToleranceData, Me.mRelaxationData, Me.mMaximumIterationData, Me.mTemperatureLimitData, Me.mOtherData, Me.mAdvancedData, Me.ToolStripSeparator1, Me.mAllData})
        Me.cmData.Name = "cmData"
        Me.cmData.Size = New System.Drawing.Size(204, 186)
        '
        'mSolutionMethodData
        '
        Me.mSolutionMethodData.Name = "mSolutionMethodData"
        Me.mSolutionMethodData.Size = New System.Drawing.Size(203, 22)
        Me.mSolutionMethodData.Text = "Solution Method Data"
        '
        'mToleranceData
        '
        Me.mToleranceData.Name = "mToleranceData"
        Me.mToleranceData.Size = New System.Drawing.Size(203, 22)
        Me.mToleranceData.Text = "Tolerance Data"
        '
        'mRelaxationData
        '
        Me.mRelaxationData.Name = "mRelaxationData"
        Me.mRelaxationData.Size = New System.Drawing.Size(203, 22)
        Me.mRelaxationData.Text = "Relaxation Data"
        '
        'mMaximumIterationData
        '
        Me.mMaximumIterationData.Name = "mMaximumIterationData"
        Me.mMaximumIterationData.Size = New System.Drawing.Size(203, 22)
        Me.mMaximumIterationData.Text = "Maximum Iteration Data"
        '
        'mTemperatureLimitData
        '
        Me.mTemperatureLimitData.Name = "mTemperatureLimitData"
        Me.mTemperatureLimitData.Size = New System.Drawing.Size(203, 22)
        Me.mTemperatureLimitData.Text = "Temperature Limit Data"
        '
        'mOtherData
        '
        Me.mOtherData.Name = "mOtherData"
        Me.mOtherData.Size = New System.Drawing.Size(203, 22)
        Me.mOtherData.Text = "Other Data"
        '
        'mAdvancedData
        '
        Me.mAdvancedData.Name = "mAdvancedData"
        Me.mAdvancedData.Size = New System.Drawing.Size(203, 22)
        Me.mAdvancedData.Text = "Advanced Setting Data"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'mAllData
        '
        Me.mAllData.Name = "mAllData"
        Me.mAllData.Size = New System.Drawing.Size(203, 22)
        Me.mAllData.Text = "All Data"
        '
        'OPT_Recommended
        '
        Me.OPT_Recommended.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Recommended.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Recommended.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Recommended.Location = New System.Drawing.Point(17, 19)
        Me.OPT_Recommended.Name = "OPT_Recommended"
        Me.OPT_Recommended.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Recommended.Size = New System.Drawing.Size(108, 17)
        Me.OPT_Recommended.TabIndex = 151
        Me.OPT_Recommended.TabStop = True
        Me.OPT_Recommended.Tag = "3"
        Me.OPT_Recommended.Text = "Recommended"
        Me.OPT_Recommended.UseVisualStyleBackColor = False
        '
        'OPT_UserSpecified
        '
        Me.OPT_UserSpecified.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_UserSpecified.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_UserSpecified.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_UserSpecified.Location = New System.Drawing.Point(131, 19)
        Me.OPT_UserSpecified.Name = "OPT_UserSpecified"
        Me.OPT_UserSpecified.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_UserSpecified.Size = New System.Drawing.Size(108, 17)
        Me.OPT_UserSpecified.TabIndex = 152
        Me.OPT_UserSpecified.TabStop = True
        Me.OPT_UserSpecified.Tag = "5"
        Me.OPT_UserSpecified.Text = "User Specified"
        Me.OPT_UserSpecified.UseVisualStyleBackColor = False
        '
        'LBL_Method
        '
        Me.LBL_Method.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Method.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Method.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Method.Location = New System.Drawing.Point(17, 43)
        Me.LBL_Method.Name = "LBL_Method"
        Me.LBL_Method.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Method.Size = New System.Drawing.Size(79, 16)
        Me.LBL_Method.TabIndex = 153
        Me.LBL_Method.Text = "Method Type:"
        '
        'CMB_MethodType
        '
        Me.CMB_MethodType.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_MethodType.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_MethodType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MethodType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_MethodType.Location = New System.Drawing.Point(102, 40)
        Me.CMB_MethodType.Name = "CMB_MethodType"
        Me.CMB_MethodType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_MethodType.Size = New System.Drawing.Size(276, 21)
        Me.CMB_MethodType.TabIndex = 154
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.AutoSize = True
        Me.BTN_SameAsParent.ContextMenuStrip = Me.cmData
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(516, 319)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(141, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.cmData
        Me.BTN_SameAsParent.TabIndex = 150
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = True
        Me.BTN_SameAsParent.Visible = False
        '
        'CMB_IsothermalTemperatureUnits
        '
        Me.CMB_IsothermalTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IsothermalTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_IsothermalTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_IsothermalTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_IsothermalTemperatureUnits.Location = New System.Drawing.Point(209, 198)
        Me.CMB_IsothermalTemperatureUnits.Name = "CMB_IsothermalTemperatureUnits"
        Me.CMB_IsothermalTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_IsothermalTemperatureUnits.Size = New System.Drawing.Size(83, 21)
        Me.CMB_IsothermalTemperatureUnits.TabIndex = 9
        '
        'SSTab_SolutionMethod
        '
        Me.SSTab_SolutionMethod.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_SolutionMethod.Appearance.PageClient.Options.UseBackColor = True
        Me.SSTab_SolutionMethod.Controls.Add(Me._FRM_TabFolder_0)
        Me.SSTab_SolutionMethod.Name = "SSTab_SolutionMethod"
        Me.SSTab_SolutionMethod.Size = New System.Drawing.Size(770, 275)
        Me.SSTab_SolutionMethod.TabVisible = True
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(770, 275)
        Me._FRM_TabFolder_0.TabIndex = 0
        '
        'SSTab_Tolerance
        '
        Me.SSTab_Tolerance.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_Tolerance.Appearance.PageClient.Options.UseBackColor = True
        Me.SSTab_Tolerance.Controls.Add(Me._FRM_TabFolder_1)
        Me.SSTab_Tolerance.Name = "SSTab_Tolerance"
        Me.SSTab_Tolerance.Size = New System.Drawing.Size(770, 275)
        Me.SSTab_Tolerance.TabVisible = True
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_SSPulTol)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_EnthalpyTolerance)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_ConcentrationTolerance)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Flowrate)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_Pressure)
        Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(770, 275)
        Me._FRM_TabFolder_1.TabIndex = 0
        '
        'FRM_SSPulTol
        '
        Me.FRM_SSPulTol.Controls.Add(Me.LBL_SSPulRelTol)
        Me.FRM_SSPulTol.Controls.Add(Me.TXT_SSPulsationTolerance)
        Me.FRM_SSPulTol.Location = New System.Drawing.Point(25, 219)
        Me.FRM_SSPulTol.Name = "FRM_SSPulTol"
        Me.FRM_SSPulTol.Size = New System.Drawing.Size(185, 63)
        Me.FRM_SSPulTol.TabIndex = 1
        Me.FRM_SSPulTol.TabStop = False
        Me.FRM_SSPulTol.Visible = False
        '
        'LBL_SSPulRelTol
        '
        Me.LBL_SSPulRelTol.BackColor = System.Drawing.Color.Transparent
        Me.LBL_SSPulRelTol.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SSPulRelTol.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SSPulRelTol.Location = New System.Drawing.Point(6, 22)
        Me.LBL_SSPulRelTol.Name = "LBL_SSPulRelTol"
        Me.LBL_SSPulRelTol.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SSPulRelTol.Size = New System.Drawing.Size(107, 16)
        Me.LBL_SSPulRelTol.TabIndex = 0
        '
        'TXT_SSPulsationTolerance
        '
        Me.TXT_SSPulsationTolerance.Location = New System.Drawing.Point(6, 38)
        Me.TXT_SSPulsationTolerance.Name = "TXT_SSPulsationTolerance"
        Me.TXT_SSPulsationTolerance.Size = New System.Drawing.Size(63, 21)
        Me.TXT_SSPulsationTolerance.TabIndex = 1
        '
        'FRM_EnthalpyTolerance
        '
        Me.FRM_EnthalpyTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Relative)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.TXT_Enthalpy_Tolerance_Relative)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.CMB_Enthalpy_AbsToleranceUnits)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Either)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.OPT_EnthalpyToleranceType_Both)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.TXT_Enthalpy_Tolerance_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.Label4)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.LBL_Enthalpy_Tolerance_Absolute)
        Me.FRM_EnthalpyTolerance.Controls.Add(Me.LBL_Enthalpy_Tolerance_Relative)
        Me.FRM_EnthalpyTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_EnthalpyTolerance.Location = New System.Drawing.Point(394, 9)
        Me.FRM_EnthalpyTolerance.Name = "FRM_EnthalpyTolerance"
        Me.FRM_EnthalpyTolerance.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_EnthalpyTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_EnthalpyTolerance.Size = New System.Drawing.Size(176, 235)
        Me.FRM_EnthalpyTolerance.TabIndex = 3
        Me.FRM_EnthalpyTolerance.TabStop = False
        '
        'OPT_EnthalpyToleranceType_Absolute
        '
        Me.OPT_EnthalpyToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_EnthalpyToleranceType_Absolute.Name = "OPT_EnthalpyToleranceType_Absolute"
        Me.OPT_EnthalpyToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Absolute.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Absolute.TabIndex = 0
        Me.OPT_EnthalpyToleranceType_Absolute.TabStop = True
        Me.OPT_EnthalpyToleranceType_Absolute.Tag = "0"
        Me.OPT_EnthalpyToleranceType_Absolute.Text = "Abso&lute"
        Me.OPT_EnthalpyToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'OPT_EnthalpyToleranceType_Relative
        '
        Me.OPT_EnthalpyToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_EnthalpyToleranceType_Relative.Name = "OPT_EnthalpyToleranceType_Relative"
        Me.OPT_EnthalpyToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Relative.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Relative.TabIndex = 1
        Me.OPT_EnthalpyToleranceType_Relative.TabStop = True
        Me.OPT_EnthalpyToleranceType_Relative.Tag = "1"
        Me.OPT_EnthalpyToleranceType_Relative.Text = "Relativ&e"
        Me.OPT_EnthalpyToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'TXT_Enthalpy_Tolerance_Relative
        '
        Me.TXT_Enthalpy_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Enthalpy_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Enthalpy_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Enthalpy_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Enthalpy_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Enthalpy_Tolerance_Relative.MaxLength = 0
        Me.TXT_Enthalpy_Tolerance_Relative.Name = "TXT_Enthalpy_Tolerance_Relative"
        Me.TXT_Enthalpy_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Enthalpy_Tolerance_Relative.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Enthalpy_Tolerance_Relative.TabIndex = 9
        '
        'CMB_Enthalpy_AbsToleranceUnits
        '
        Me.CMB_Enthalpy_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Enthalpy_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Enthalpy_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Enthalpy_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Enthalpy_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Enthalpy_AbsToleranceUnits.Name = "CMB_Enthalpy_AbsToleranceUnits"
        Me.CMB_Enthalpy_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Enthalpy_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Enthalpy_AbsToleranceUnits.TabIndex = 7
        '
        'OPT_EnthalpyToleranceType_Either
        '
        Me.OPT_EnthalpyToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Either.Location = New System.Drawing.Point(9, 59)
        Me.OPT_EnthalpyToleranceType_Either.Name = "OPT_EnthalpyToleranceType_Either"
        Me.OPT_EnthalpyToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Either.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Either.TabIndex = 2
        Me.OPT_EnthalpyToleranceType_Either.TabStop = True
        Me.OPT_EnthalpyToleranceType_Either.Tag = "2"
        Me.OPT_EnthalpyToleranceType_Either.Text = "Either Absol&ute or Relative"
        Me.OPT_EnthalpyToleranceType_Either.UseVisualStyleBackColor = False
        '
        'OPT_EnthalpyToleranceType_Both
        '
        Me.OPT_EnthalpyToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_EnthalpyToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_EnthalpyToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_EnthalpyToleranceType_Both.Location = New System.Drawing.Point(9, 80)
        Me.OPT_EnthalpyToleranceType_Both.Name = "OPT_EnthalpyToleranceType_Both"
        Me.OPT_EnthalpyToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_EnthalpyToleranceType_Both.Size = New System.Drawing.Size(157, 19)
        Me.OPT_EnthalpyToleranceType_Both.TabIndex = 3
        Me.OPT_EnthalpyToleranceType_Both.TabStop = True
        Me.OPT_EnthalpyToleranceType_Both.Tag = "3"
        Me.OPT_EnthalpyToleranceType_Both.Text = "Bot&h Absolute and Relative"
        Me.OPT_EnthalpyToleranceType_Both.UseVisualStyleBackColor = False
        '
        'TXT_Enthalpy_Tolerance_Absolute
        '
        Me.TXT_Enthalpy_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Enthalpy_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Enthalpy_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Enthalpy_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Enthalpy_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Enthalpy_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Enthalpy_Tolerance_Absolute.Name = "TXT_Enthalpy_Tolerance_Absolute"
        Me.TXT_Enthalpy_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Enthalpy_Tolerance_Absolute.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Enthalpy_Tolerance_Absolute.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(7, 110)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(96, 17)
        Me.Label4.TabIndex = 4
        '
        'LBL_Enthalpy_Tolerance_Absolute
        '
        Me.LBL_Enthalpy_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Enthalpy_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Enthalpy_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Enthalpy_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Enthalpy_Tolerance_Absolute.Name = "LBL_Enthalpy_Tolerance_Absolute"
        Me.LBL_Enthalpy_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Enthalpy_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Enthalpy_Tolerance_Absolute.TabIndex = 5
        '
        'LBL_Enthalpy_Tolerance_Relative
        '
        Me.LBL_Enthalpy_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Enthalpy_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Enthalpy_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Enthalpy_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Enthalpy_Tolerance_Relative.Name = "LBL_Enthalpy_Tolerance_Relative"
        Me.LBL_Enthalpy_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Enthalpy_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Enthalpy_Tolerance_Relative.TabIndex = 8
        '
        'FRM_ConcentrationTolerance
        '
        Me.FRM_ConcentrationTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.TXT_Concentration_Tolerance_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Both)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Either)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.TXT_Concentration_Tolerance_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.OPT_ConcentrationToleranceType_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.LBL_Concentration_Tolerance_Relative)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.LBL_Concentration_Tolerance_Absolute)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.Label5)
        Me.FRM_ConcentrationTolerance.Controls.Add(Me.Label6)
        Me.FRM_ConcentrationTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ConcentrationTolerance.Location = New System.Drawing.Point(582, 9)
        Me.FRM_ConcentrationTolerance.Name = "FRM_ConcentrationTolerance"
        Me.FRM_ConcentrationTolerance.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ConcentrationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ConcentrationTolerance.Size = New System.Drawing.Size(176, 235)
        Me.FRM_ConcentrationTolerance.TabIndex = 4
        Me.FRM_ConcentrationTolerance.TabStop = False
        '
        'TXT_Concentration_Tolerance_Absolute
        '
        Me.TXT_Concentration_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Concentration_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Concentration_Tolerance_Absolute.Location = New System.Drawing.Point(20, 142)
        Me.TXT_Concentration_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Concentration_Tolerance_Absolute.Name = "TXT_Concentration_Tolerance_Absolute"
        Me.TXT_Concentration_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Tolerance_Absolute.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Concentration_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_ConcentrationToleranceType_Both
        '
        Me.OPT_ConcentrationToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Both.Location = New System.Drawing.Point(9, 80)
        Me.OPT_ConcentrationToleranceType_Both.Name = "OPT_ConcentrationToleranceType_Both"
        Me.OPT_ConcentrationToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Both.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Both.TabIndex = 3
        Me.OPT_ConcentrationToleranceType_Both.TabStop = True
        Me.OPT_ConcentrationToleranceType_Both.Tag = "3"
        Me.OPT_ConcentrationToleranceType_Both.Text = "Both Abso&lute and Relative"
        Me.OPT_ConcentrationToleranceType_Both.UseVisualStyleBackColor = False
        '
        'OPT_ConcentrationToleranceType_Either
        '
        Me.OPT_ConcentrationToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Either.Location = New System.Drawing.Point(9, 59)
        Me.OPT_ConcentrationToleranceType_Either.Name = "OPT_ConcentrationToleranceType_Either"
        Me.OPT_ConcentrationToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Either.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Either.TabIndex = 2
        Me.OPT_ConcentrationToleranceType_Either.TabStop = True
        Me.OPT_ConcentrationToleranceType_Either.Tag = "2"
        Me.OPT_ConcentrationToleranceType_Either.Text = "Eithe&r Absolute or Relative"
        Me.OPT_ConcentrationToleranceType_Either.UseVisualStyleBackColor = False
        '
        'TXT_Concentration_Tolerance_Relative
        '
        Me.TXT_Concentration_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Concentration_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Concentration_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Concentration_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Concentration_Tolerance_Relative.Location = New System.Drawing.Point(20, 183)
        Me.TXT_Concentration_Tolerance_Relative.MaxLength = 0
        Me.TXT_Concentration_Tolerance_Relative.Name = "TXT_Concentration_Tolerance_Relative"
        Me.TXT_Concentration_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Concentration_Tolerance_Relative.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Concentration_Tolerance_Relative.TabIndex = 9
        '
        'OPT_ConcentrationToleranceType_Relative
        '
        Me.OPT_ConcentrationToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_ConcentrationToleranceType_Relative.Name = "OPT_ConcentrationToleranceType_Relative"
        Me.OPT_ConcentrationToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Relative.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Relative.TabIndex = 1
        Me.OPT_ConcentrationToleranceType_Relative.TabStop = True
        Me.OPT_ConcentrationToleranceType_Relative.Tag = "1"
        Me.OPT_ConcentrationToleranceType_Relative.Text = "Rel&ative"
        Me.OPT_ConcentrationToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_ConcentrationToleranceType_Absolute
        '
        Me.OPT_ConcentrationToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConcentrationToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConcentrationToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConcentrationToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_ConcentrationToleranceType_Absolute.Name = "OPT_ConcentrationToleranceType_Absolute"
        Me.OPT_ConcentrationToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConcentrationToleranceType_Absolute.Size = New System.Drawing.Size(154, 19)
        Me.OPT_ConcentrationToleranceType_Absolute.TabIndex = 0
        Me.OPT_ConcentrationToleranceType_Absolute.TabStop = True
        Me.OPT_ConcentrationToleranceType_Absolute.Tag = "0"
        Me.OPT_ConcentrationToleranceType_Absolute.Text = "Ab&solute"
        Me.OPT_ConcentrationToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Concentration_Tolerance_Relative
        '
        Me.LBL_Concentration_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Concentration_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Concentration_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Concentration_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Concentration_Tolerance_Relative.Name = "LBL_Concentration_Tolerance_Relative"
        Me.LBL_Concentration_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Concentration_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Concentration_Tolerance_Relative.TabIndex = 8
        '
        'LBL_Concentration_Tolerance_Absolute
        '
        Me.LBL_Concentration_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Concentration_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Concentration_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Concentration_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Concentration_Tolerance_Absolute.Name = "LBL_Concentration_Tolerance_Absolute"
        Me.LBL_Concentration_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Concentration_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Concentration_Tolerance_Absolute.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(7, 110)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(96, 17)
        Me.Label5.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(92, 145)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(71, 15)
        Me.Label6.TabIndex = 7
        '
        'FRM_Flowrate
        '
        Me.FRM_Flowrate.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Flowrate.Controls.Add(Me.TXT_Flowrate_Tolerance_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Both)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Either)
        Me.FRM_Flowrate.Controls.Add(Me.CMB_Flowrate_AbsToleranceUnits)
        Me.FRM_Flowrate.Controls.Add(Me.TXT_Flowrate_Tolerance_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.OPT_FlowToleranceType_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.LBL_Flowrate_Tolerance_Relative)
        Me.FRM_Flowrate.Controls.Add(Me.LBL_Flowrate_Tolerance_Absolute)
        Me.FRM_Flowrate.Controls.Add(Me.Label7)
        Me.FRM_Flowrate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Flowrate.Location = New System.Drawing.Point(205, 9)
        Me.FRM_Flowrate.Name = "FRM_Flowrate"
        Me.FRM_Flowrate.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Flowrate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Flowrate.Size = New System.Drawing.Size(176, 235)
        Me.FRM_Flowrate.TabIndex = 2
        Me.FRM_Flowrate.TabStop = False
        '
        'TXT_Flowrate_Tolerance_Absolute
        '
        Me.TXT_Flowrate_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Flowrate_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Flowrate_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Flowrate_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Flowrate_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Flowrate_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Flowrate_Tolerance_Absolute.Name = "TXT_Flowrate_Tolerance_Absolute"
        Me.TXT_Flowrate_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Flowrate_Tolerance_Absolute.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Flowrate_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_FlowToleranceType_Both
        '
        Me.OPT_FlowToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Both.Location = New System.Drawing.Point(9, 81)
        Me.OPT_FlowToleranceType_Both.Name = "OPT_FlowToleranceType_Both"
        Me.OPT_FlowToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Both.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Both.TabIndex = 3
        Me.OPT_FlowToleranceType_Both.TabStop = True
        Me.OPT_FlowToleranceType_Both.Tag = "3"
        Me.OPT_FlowToleranceType_Both.Text = "B&oth Absolute and Relative"
        Me.OPT_FlowToleranceType_Both.UseVisualStyleBackColor = False
        '
        'OPT_FlowToleranceType_Either
        '
        Me.OPT_FlowToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Either.Location = New System.Drawing.Point(9, 60)
        Me.OPT_FlowToleranceType_Either.Name = "OPT_FlowToleranceType_Either"
        Me.OPT_FlowToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Either.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Either.TabIndex = 2
        Me.OPT_FlowToleranceType_Either.TabStop = True
        Me.OPT_FlowToleranceType_Either.Tag = "2"
        Me.OPT_FlowToleranceType_Either.Text = "E&ither Absolute or Relative"
        Me.OPT_FlowToleranceType_Either.UseVisualStyleBackColor = False
        '
        'CMB_Flowrate_AbsToleranceUnits
        '
        Me.CMB_Flowrate_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Flowrate_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Flowrate_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Flowrate_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Flowrate_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Flowrate_AbsToleranceUnits.Name = "CMB_Flowrate_AbsToleranceUnits"
        Me.CMB_Flowrate_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Flowrate_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Flowrate_AbsToleranceUnits.TabIndex = 7
        '
        'TXT_Flowrate_Tolerance_Relative
        '
        Me.TXT_Flowrate_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Flowrate_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Flowrate_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Flowrate_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Flowrate_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Flowrate_Tolerance_Relative.MaxLength = 0
        Me.TXT_Flowrate_Tolerance_Relative.Name = "TXT_Flowrate_Tolerance_Relative"
        Me.TXT_Flowrate_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Flowrate_Tolerance_Relative.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Flowrate_Tolerance_Relative.TabIndex = 9
        '
        'OPT_FlowToleranceType_Relative
        '
        Me.OPT_FlowToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Relative.Location = New System.Drawing.Point(9, 39)
        Me.OPT_FlowToleranceType_Relative.Name = "OPT_FlowToleranceType_Relative"
        Me.OPT_FlowToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Relative.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Relative.TabIndex = 1
        Me.OPT_FlowToleranceType_Relative.TabStop = True
        Me.OPT_FlowToleranceType_Relative.Tag = "1"
        Me.OPT_FlowToleranceType_Relative.Text = "Relati&ve"
        Me.OPT_FlowToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_FlowToleranceType_Absolute
        '
        Me.OPT_FlowToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_FlowToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_FlowToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_FlowToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_FlowToleranceType_Absolute.Name = "OPT_FlowToleranceType_Absolute"
        Me.OPT_FlowToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_FlowToleranceType_Absolute.Size = New System.Drawing.Size(158, 19)
        Me.OPT_FlowToleranceType_Absolute.TabIndex = 0
        Me.OPT_FlowToleranceType_Absolute.TabStop = True
        Me.OPT_FlowToleranceType_Absolute.Tag = "0"
        Me.OPT_FlowToleranceType_Absolute.Text = "A&bsolute"
        Me.OPT_FlowToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'LBL_Flowrate_Tolerance_Relative
        '
        Me.LBL_Flowrate_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Flowrate_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flowrate_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flowrate_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Flowrate_Tolerance_Relative.Name = "LBL_Flowrate_Tolerance_Relative"
        Me.LBL_Flowrate_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flowrate_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Flowrate_Tolerance_Relative.TabIndex = 8
        '
        'LBL_Flowrate_Tolerance_Absolute
        '
        Me.LBL_Flowrate_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Flowrate_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Flowrate_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Flowrate_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Flowrate_Tolerance_Absolute.Name = "LBL_Flowrate_Tolerance_Absolute"
        Me.LBL_Flowrate_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Flowrate_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Flowrate_Tolerance_Absolute.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(7, 110)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(96, 17)
        Me.Label7.TabIndex = 4
        '
        'FRM_Pressure
        '
        Me.FRM_Pressure.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Pressure.Controls.Add(Me.CHK_UseExhaustivePressureTolerance)
        Me.FRM_Pressure.Controls.Add(Me.CMB_Pressure_AbsToleranceUnits)
        Me.FRM_Pressure.Controls.Add(Me.TXT_Pressure_Tolerance_Relative)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Relative)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.TXT_Pressure_Tolerance_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Either)
        Me.FRM_Pressure.Controls.Add(Me.OPT_PressureToleranceType_Both)
        Me.FRM_Pressure.Controls.Add(Me.LBL_Pressure_Tolerance_Absolute)
        Me.FRM_Pressure.Controls.Add(Me.LBL_Pressure_Tolerance_Relative)
        Me.FRM_Pressure.Controls.Add(Me.Label3)
        Me.FRM_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Pressure.Location = New System.Drawing.Point(16, 9)
        Me.FRM_Pressure.Name = "FRM_Pressure"
        Me.FRM_Pressure.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Pressure.Size = New System.Drawing.Size(176, 235)
        Me.FRM_Pressure.TabIndex = 0
        Me.FRM_Pressure.TabStop = False
        '
        'CHK_UseExhaustivePressureTolerance
        '
        Me.CHK_UseExhaustivePressureTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_UseExhaustivePressureTolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_UseExhaustivePressureTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_UseExhaustivePressureTolerance.Location = New System.Drawing.Point(9, 210)
        Me.CHK_UseExhaustivePressureTolerance.Name = "CHK_UseExhaustivePressureTolerance"
        Me.CHK_UseExhaustivePressureTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_UseExhaustivePressureTolerance.Size = New System.Drawing.Size(163, 19)
        Me.CHK_UseExhaustivePressureTolerance.TabIndex = 10
        Me.CHK_UseExhaustivePressureTolerance.Text = "E&xhaustive Tolerance Criteria"
        Me.CHK_UseExhaustivePressureTolerance.UseVisualStyleBackColor = False
        '
        'CMB_Pressure_AbsToleranceUnits
        '
        Me.CMB_Pressure_AbsToleranceUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_Pressure_AbsToleranceUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_Pressure_AbsToleranceUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_Pressure_AbsToleranceUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_Pressure_AbsToleranceUnits.Location = New System.Drawing.Point(83, 142)
        Me.CMB_Pressure_AbsToleranceUnits.Name = "CMB_Pressure_AbsToleranceUnits"
        Me.CMB_Pressure_AbsToleranceUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_Pressure_AbsToleranceUnits.Size = New System.Drawing.Size(85, 21)
        Me.CMB_Pressure_AbsToleranceUnits.TabIndex = 7
        '
        'TXT_Pressure_Tolerance_Relative
        '
        Me.TXT_Pressure_Tolerance_Relative.AcceptsReturn = True
        Me.TXT_Pressure_Tolerance_Relative.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Pressure_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Pressure_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Pressure_Tolerance_Relative.Location = New System.Drawing.Point(9, 183)
        Me.TXT_Pressure_Tolerance_Relative.MaxLength = 0
        Me.TXT_Pressure_Tolerance_Relative.Name = "TXT_Pressure_Tolerance_Relative"
        Me.TXT_Pressure_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Pressure_Tolerance_Relative.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Pressure_Tolerance_Relative.TabIndex = 9
        '
        'OPT_PressureToleranceType_Relative
        '
        Me.OPT_PressureToleranceType_Relative.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Relative.Location = New System.Drawing.Point(9, 38)
        Me.OPT_PressureToleranceType_Relative.Name = "OPT_PressureToleranceType_Relative"
        Me.OPT_PressureToleranceType_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Relative.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Relative.TabIndex = 1
        Me.OPT_PressureToleranceType_Relative.TabStop = True
        Me.OPT_PressureToleranceType_Relative.Tag = "1"
        Me.OPT_PressureToleranceType_Relative.Text = "&Relative"
        Me.OPT_PressureToleranceType_Relative.UseVisualStyleBackColor = False
        '
        'OPT_PressureToleranceType_Absolute
        '
        Me.OPT_PressureToleranceType_Absolute.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Absolute.Location = New System.Drawing.Point(9, 19)
        Me.OPT_PressureToleranceType_Absolute.Name = "OPT_PressureToleranceType_Absolute"
        Me.OPT_PressureToleranceType_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Absolute.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Absolute.TabIndex = 0
        Me.OPT_PressureToleranceType_Absolute.TabStop = True
        Me.OPT_PressureToleranceType_Absolute.Tag = "0"
        Me.OPT_PressureToleranceType_Absolute.Text = "&Absolute"
        Me.OPT_PressureToleranceType_Absolute.UseVisualStyleBackColor = False
        '
        'TXT_Pressure_Tolerance_Absolute
        '
        Me.TXT_Pressure_Tolerance_Absolute.AcceptsReturn = True
        Me.TXT_Pressure_Tolerance_Absolute.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_Pressure_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_Pressure_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_Pressure_Tolerance_Absolute.Location = New System.Drawing.Point(9, 142)
        Me.TXT_Pressure_Tolerance_Absolute.MaxLength = 0
        Me.TXT_Pressure_Tolerance_Absolute.Name = "TXT_Pressure_Tolerance_Absolute"
        Me.TXT_Pressure_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_Pressure_Tolerance_Absolute.Size = New System.Drawing.Size(69, 21)
        Me.TXT_Pressure_Tolerance_Absolute.TabIndex = 6
        '
        'OPT_PressureToleranceType_Either
        '
        Me.OPT_PressureToleranceType_Either.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Either.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Either.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Either.Location = New System.Drawing.Point(9, 58)
        Me.OPT_PressureToleranceType_Either.Name = "OPT_PressureToleranceType_Either"
        Me.OPT_PressureToleranceType_Either.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Either.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Either.TabIndex = 2
        Me.OPT_PressureToleranceType_Either.TabStop = True
        Me.OPT_PressureToleranceType_Either.Tag = "2"
        Me.OPT_PressureToleranceType_Either.Text = "&Either Absolute or Relative"
        Me.OPT_PressureToleranceType_Either.UseVisualStyleBackColor = False
        '
        'OPT_PressureToleranceType_Both
        '
        Me.OPT_PressureToleranceType_Both.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_PressureToleranceType_Both.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_PressureToleranceType_Both.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_PressureToleranceType_Both.Location = New System.Drawing.Point(9, 78)
        Me.OPT_PressureToleranceType_Both.Name = "OPT_PressureToleranceType_Both"
        Me.OPT_PressureToleranceType_Both.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_PressureToleranceType_Both.Size = New System.Drawing.Size(155, 19)
        Me.OPT_PressureToleranceType_Both.TabIndex = 3
        Me.OPT_PressureToleranceType_Both.TabStop = True
        Me.OPT_PressureToleranceType_Both.Tag = "3"
        Me.OPT_PressureToleranceType_Both.Text = "&Both Absolute and Relative"
        Me.OPT_PressureToleranceType_Both.UseVisualStyleBackColor = False
        '
        'LBL_Pressure_Tolerance_Absolute
        '
        Me.LBL_Pressure_Tolerance_Absolute.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Pressure_Tolerance_Absolute.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure_Tolerance_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure_Tolerance_Absolute.Location = New System.Drawing.Point(9, 127)
        Me.LBL_Pressure_Tolerance_Absolute.Name = "LBL_Pressure_Tolerance_Absolute"
        Me.LBL_Pressure_Tolerance_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure_Tolerance_Absolute.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Pressure_Tolerance_Absolute.TabIndex = 5
        '
        'LBL_Pressure_Tolerance_Relative
        '
        Me.LBL_Pressure_Tolerance_Relative.BackColor = System.Drawing.Color.Transparent
        Me.LBL_Pressure_Tolerance_Relative.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Pressure_Tolerance_Relative.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_Pressure_Tolerance_Relative.Location = New System.Drawing.Point(9, 168)
        Me.LBL_Pressure_Tolerance_Relative.Name = "LBL_Pressure_Tolerance_Relative"
        Me.LBL_Pressure_Tolerance_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Pressure_Tolerance_Relative.Size = New System.Drawing.Size(107, 16)
        Me.LBL_Pressure_Tolerance_Relative.TabIndex = 8
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(7, 110)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(96, 17)
        Me.Label3.TabIndex = 4
        '
        'SSTab_General
        '
        Me.SSTab_General.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_General.Appearance.PageClient.Options.UseBackColor = True
        Me.SSTab_General.Controls.Add(Me._FRM_TabFolder_2)
        Me.SSTab_General.Name = "SSTab_General"
        Me.SSTab_General.Size = New System.Drawing.Size(770, 275)
        Me.SSTab_General.TabVisible = True
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_MaxIterations)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_GlobalPressureLimits)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_LocalIteration)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_MatrixMethod)
        Me._FRM_TabFolder_2.Controls.Add(Me.CHK_KeepHistory)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Relax)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_GlobalTemperatureLimits)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Disable)
        Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(770, 275)
        Me._FRM_TabFolder_2.TabIndex = 0
        '
        'FRM_MaxIterations
        '
        Me.FRM_MaxIterations.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MaxIterations.Controls.Add(Me.TXT_AutoDetect)
        Me.FRM_MaxIterations.Controls.Add(Me.TXT_MaxIterations)
        Me.FRM_MaxIterations.Controls.Add(Me.TXT_LocalIterations)
        Me.FRM_MaxIterations.Controls.Add(Me.LBL_AutoDetect)
        Me.FRM_MaxIterations.Controls.Add(Me.LBL_MaxIterations)
        Me.FRM_MaxIterations.Controls.Add(Me.LBL_LocalIterations)
        Me.FRM_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MaxIterations.Location = New System.Drawing.Point(266, 59)
        Me.FRM_MaxIterations.Name = "FRM_MaxIterations"
        Me.FRM_MaxIterations.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MaxIterations.Size = New System.Drawing.Size(262, 102)
        Me.FRM_MaxIterations.TabIndex = 3
        Me.FRM_MaxIterations.TabStop = False
        Me.FRM_MaxIterations.Text = "Iteration Limit"
        '
        'TXT_AutoDetect
        '
        Me.TXT_AutoDetect.AcceptsReturn = True
        Me.TXT_AutoDetect.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_AutoDetect.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_AutoDetect.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_AutoDetect.Location = New System.Drawing.Point(168, 46)
        Me.TXT_AutoDetect.MaxLength = 0
        Me.TXT_AutoDetect.Name = "TXT_AutoDetect"
        Me.TXT_AutoDetect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_AutoDetect.Size = New System.Drawing.Size(63, 21)
        Me.TXT_AutoDetect.TabIndex = 3
        '
        'TXT_MaxIterations
        '
        Me.TXT_MaxIterations.AcceptsReturn = True
        Me.TXT_MaxIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxIterations.Location = New System.Drawing.Point(168, 20)
        Me.TXT_MaxIterations.MaxLength = 0
        Me.TXT_MaxIterations.Name = "TXT_MaxIterations"
        Me.TXT_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxIterations.Size = New System.Drawing.Size(63, 21)
        Me.TXT_MaxIterations.TabIndex = 1
        '
        'TXT_LocalIterations
        '
        Me.TXT_LocalIterations.AcceptsReturn = True
        Me.TXT_LocalIterations.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_LocalIterations.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_LocalIterations.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_LocalIterations.Location = New System.Drawing.Point(168, 72)
        Me.TXT_LocalIterations.MaxLength = 0
        Me.TXT_LocalIterations.Name = "TXT_LocalIterations"
        Me.TXT_LocalIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_LocalIterations.Size = New System.Drawing.Size(63, 21)
        Me.TXT_LocalIterations.TabIndex = 5
        '
        'LBL_AutoDetect
        '
        Me.LBL_AutoDetect.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AutoDetect.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AutoDetect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AutoDetect.Location = New System.Drawing.Point(14, 50)
        Me.LBL_AutoDetect.Name = "LBL_AutoDetect"
        Me.LBL_AutoDetect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AutoDetect.Size = New System.Drawing.Size(148, 15)
        Me.LBL_AutoDetect.TabIndex = 2
        Me.LBL_AutoDetect.Text = "Iteration Span for AutoDetect:"
        '
        'LBL_MaxIterations
        '
        Me.LBL_MaxIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaxIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxIterations.Location = New System.Drawing.Point(14, 24)
        Me.LBL_MaxIterations.Name = "LBL_MaxIterations"
        Me.LBL_MaxIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxIterations.Size = New System.Drawing.Size(103, 14)
        Me.LBL_MaxIterations.TabIndex = 0
        Me.LBL_MaxIterations.Text = "Glo&bal Iterations:"
        '
        'LBL_LocalIterations
        '
        Me.LBL_LocalIterations.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LocalIterations.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LocalIterations.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LocalIterations.Location = New System.Drawing.Point(14, 76)
        Me.LBL_LocalIterations.Name = "LBL_LocalIterations"
        Me.LBL_LocalIterations.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LocalIterations.Size = New System.Drawing.Size(103, 14)
        Me.LBL_LocalIterations.TabIndex = 4
        Me.LBL_LocalIterations.Text = "Local &Iterations:"
        '
        'FRM_GlobalPressureLimits
        '
        Me.FRM_GlobalPressureLimits.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GlobalPressureLimits.Controls.Add(Me.TXT_MaximumPressureLimit)
        Me.FRM_GlobalPressureLimits.Controls.Add(Me.TXT_MinimumPressureLimit)
        Me.FRM_GlobalPressureLimits.Controls.Add(Me.CMB_PressureLimitUnits)
        Me.FRM_GlobalPressureLimits.Controls.Add(Me.LBL_MaximumPressureLimit)
        Me.FRM_GlobalPressureLimits.Controls.Add(Me.LBL_MinimumPressureLimit)
        Me.FRM_GlobalPressureLimits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GlobalPressureLimits.Location = New System.Drawing.Point(266, 172)
        Me.FRM_GlobalPressureLimits.Name = "FRM_GlobalPressureLimits"
        Me.FRM_GlobalPressureLimits.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GlobalPressureLimits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GlobalPressureLimits.Size = New System.Drawing.Size(262, 76)
        Me.FRM_GlobalPressureLimits.TabIndex = 4
        Me.FRM_GlobalPressureLimits.TabStop = False
        Me.FRM_GlobalPressureLimits.Text = "Pressure Limits (Optional)"
        '
        'TXT_MaximumPressureLimit
        '
        Me.TXT_MaximumPressureLimit.AcceptsReturn = True
        Me.TXT_MaximumPressureLimit.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaximumPressureLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaximumPressureLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaximumPressureLimit.Location = New System.Drawing.Point(76, 22)
        Me.TXT_MaximumPressureLimit.MaxLength = 0
        Me.TXT_MaximumPressureLimit.Name = "TXT_MaximumPressureLimit"
        Me.TXT_MaximumPressureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaximumPressureLimit.Size = New System.Drawing.Size(60, 21)
        Me.TXT_MaximumPressureLimit.TabIndex = 1
        '
        'TXT_MinimumPressureLimit
        '
        Me.TXT_MinimumPressureLimit.AcceptsReturn = True
        Me.TXT_MinimumPressureLimit.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MinimumPressureLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MinimumPressureLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MinimumPressureLimit.Location = New System.Drawing.Point(76, 48)
        Me.TXT_MinimumPressureLimit.MaxLength = 0
        Me.TXT_MinimumPressureLimit.Name = "TXT_MinimumPressureLimit"
        Me.TXT_MinimumPressureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MinimumPressureLimit.Size = New System.Drawing.Size(60, 21)
        Me.TXT_MinimumPressureLimit.TabIndex = 4
        '
        'CMB_PressureLimitUnits
        '
        Me.CMB_PressureLimitUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_PressureLimitUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_PressureLimitUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_PressureLimitUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_PressureLimitUnits.Location = New System.Drawing.Point(141, 22)
        Me.CMB_PressureLimitUnits.Name = "CMB_PressureLimitUnits"
        Me.CMB_PressureLimitUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_PressureLimitUnits.Size = New System.Drawing.Size(91, 21)
        Me.CMB_PressureLimitUnits.TabIndex = 2
        '
        'LBL_MaximumPressureLimit
        '
        Me.LBL_MaximumPressureLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaximumPressureLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaximumPressureLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaximumPressureLimit.Location = New System.Drawing.Point(14, 25)
        Me.LBL_MaximumPressureLimit.Name = "LBL_MaximumPressureLimit"
        Me.LBL_MaximumPressureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaximumPressureLimit.Size = New System.Drawing.Size(87, 19)
        Me.LBL_MaximumPressureLimit.TabIndex = 0
        Me.LBL_MaximumPressureLimit.Text = "Ma&ximum:"
        '
        'LBL_MinimumPressureLimit
        '
        Me.LBL_MinimumPressureLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MinimumPressureLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinimumPressureLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MinimumPressureLimit.Location = New System.Drawing.Point(14, 51)
        Me.LBL_MinimumPressureLimit.Name = "LBL_MinimumPressureLimit"
        Me.LBL_MinimumPressureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinimumPressureLimit.Size = New System.Drawing.Size(87, 19)
        Me.LBL_MinimumPressureLimit.TabIndex = 3
        Me.LBL_MinimumPressureLimit.Text = "Mi&nimum:"
        '
        'FRM_LocalIteration
        '
        Me.FRM_LocalIteration.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_LocalIteration.Controls.Add(Me.TXT_LocalIterationTolerance)
        Me.FRM_LocalIteration.Controls.Add(Me.CMB_LocalIteration)
        Me.FRM_LocalIteration.Controls.Add(Me.LBL_LocalIterationTolerance)
        Me.FRM_LocalIteration.Controls.Add(Me.LBL_LocalIteration)
        Me.FRM_LocalIteration.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_LocalIteration.Location = New System.Drawing.Point(539, 9)
        Me.FRM_LocalIteration.Name = "FRM_LocalIteration"
        Me.FRM_LocalIteration.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_LocalIteration.Size = New System.Drawing.Size(212, 129)
        Me.FRM_LocalIteration.TabIndex = 5
        Me.FRM_LocalIteration.TabStop = False
        Me.FRM_LocalIteration.Text = "Local Iteration Control"
        '
        'TXT_LocalIterationTolerance
        '
        Me.TXT_LocalIterationTolerance.AcceptsReturn = True
        Me.TXT_LocalIterationTolerance.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_LocalIterationTolerance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_LocalIterationTolerance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_LocalIterationTolerance.Location = New System.Drawing.Point(27, 97)
        Me.TXT_LocalIterationTolerance.MaxLength = 0
        Me.TXT_LocalIterationTolerance.Name = "TXT_LocalIterationTolerance"
        Me.TXT_LocalIterationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_LocalIterationTolerance.Size = New System.Drawing.Size(55, 21)
        Me.TXT_LocalIterationTolerance.TabIndex = 3
        '
        'CMB_LocalIteration
        '
        Me.CMB_LocalIteration.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_LocalIteration.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_LocalIteration.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_LocalIteration.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_LocalIteration.Location = New System.Drawing.Point(27, 51)
        Me.CMB_LocalIteration.Name = "CMB_LocalIteration"
        Me.CMB_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_LocalIteration.Size = New System.Drawing.Size(55, 21)
        Me.CMB_LocalIteration.TabIndex = 1
        '
        'LBL_LocalIterationTolerance
        '
        Me.LBL_LocalIterationTolerance.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LocalIterationTolerance.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LocalIterationTolerance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LocalIterationTolerance.Location = New System.Drawing.Point(8, 83)
        Me.LBL_LocalIterationTolerance.Name = "LBL_LocalIterationTolerance"
        Me.LBL_LocalIterationTolerance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LocalIterationTolerance.Size = New System.Drawing.Size(198, 18)
        Me.LBL_LocalIterationTolerance.TabIndex = 2
        Me.LBL_LocalIterationTolerance.Text = "Factor on Allowable Tolerance Violation:"
        '
        'LBL_LocalIteration
        '
        Me.LBL_LocalIteration.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_LocalIteration.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_LocalIteration.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_LocalIteration.Location = New System.Drawing.Point(8, 23)
        Me.LBL_LocalIteration.Name = "LBL_LocalIteration"
        Me.LBL_LocalIteration.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_LocalIteration.Size = New System.Drawing.Size(194, 35)
        Me.LBL_LocalIteration.TabIndex = 0
        Me.LBL_LocalIteration.Text = "Max Number of Retries After Incomplete Local Con&vergence:"
        '
        'FRM_MatrixMethod
        '
        Me.FRM_MatrixMethod.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_MatrixMethod.Controls.Add(Me.CMB_MatrixMethod)
        Me.FRM_MatrixMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_MatrixMethod.Location = New System.Drawing.Point(266, 9)
        Me.FRM_MatrixMethod.Name = "FRM_MatrixMethod"
        Me.FRM_MatrixMethod.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_MatrixMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_MatrixMethod.Size = New System.Drawing.Size(262, 47)
        Me.FRM_MatrixMethod.TabIndex = 2
        Me.FRM_MatrixMethod.TabStop = False
        Me.FRM_MatrixMethod.Text = "Matrix Method"
        '
        'CMB_MatrixMethod
        '
        Me.CMB_MatrixMethod.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_MatrixMethod.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_MatrixMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_MatrixMethod.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_MatrixMethod.Location = New System.Drawing.Point(14, 19)
        Me.CMB_MatrixMethod.Name = "CMB_MatrixMethod"
        Me.CMB_MatrixMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_MatrixMethod.Size = New System.Drawing.Size(237, 21)
        Me.CMB_MatrixMethod.Sorted = True
        Me.CMB_MatrixMethod.TabIndex = 0
        '
        'CHK_KeepHistory
        '
        Me.CHK_KeepHistory.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_KeepHistory.Checked = True
        Me.CHK_KeepHistory.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHK_KeepHistory.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_KeepHistory.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_KeepHistory.Location = New System.Drawing.Point(582, 230)
        Me.CHK_KeepHistory.Name = "CHK_KeepHistory"
        Me.CHK_KeepHistory.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_KeepHistory.Size = New System.Drawing.Size(183, 27)
        Me.CHK_KeepHistory.TabIndex = 7
        Me.CHK_KeepHistory.Text = "&Keep Track of Iteration History"
        Me.CHK_KeepHistory.UseVisualStyleBackColor = False
        '
        'FRM_Relax
        '
        Me.FRM_Relax.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Relax.Controls.Add(Me.TXT_ResistanceRelaxation)
        Me.FRM_Relax.Controls.Add(Me.CHK_UseAutoRelax)
        Me.FRM_Relax.Controls.Add(Me.TXT_FlowRelaxation)
        Me.FRM_Relax.Controls.Add(Me.TXT_PressureRelaxation)
        Me.FRM_Relax.Controls.Add(Me.OPT_Relax_Automatic)
        Me.FRM_Relax.Controls.Add(Me.OPT_Relax_Fixed)
        Me.FRM_Relax.Controls.Add(Me.LBL_ResistanceRelaxation)
        Me.FRM_Relax.Controls.Add(Me.LBL_PressureRelaxation)
        Me.FRM_Relax.Controls.Add(Me.LBL_FlowRelaxation)
        Me.FRM_Relax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Relax.Location = New System.Drawing.Point(18, 9)
        Me.FRM_Relax.Name = "FRM_Relax"
        Me.FRM_Relax.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Relax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Relax.Size = New System.Drawing.Size(235, 152)
        Me.FRM_Relax.TabIndex = 0
        Me.FRM_Relax.TabStop = False
        Me.FRM_Relax.Text = "Relaxation"
        '
        'TXT_ResistanceRelaxation
        '
        Me.TXT_ResistanceRelaxation.AcceptsReturn = True
        Me.TXT_ResistanceRelaxation.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ResistanceRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ResistanceRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ResistanceRelaxation.Location = New System.Drawing.Point(152, 102)
        Me.TXT_ResistanceRelaxation.MaxLength = 0
        Me.TXT_ResistanceRelaxation.Name = "TXT_ResistanceRelaxation"
        Me.TXT_ResistanceRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ResistanceRelaxation.Size = New System.Drawing.Size(67, 21)
        Me.TXT_ResistanceRelaxation.TabIndex = 7
        '
        'CHK_UseAutoRelax
        '
        Me.CHK_UseAutoRelax.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_UseAutoRelax.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_UseAutoRelax.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_UseAutoRelax.Location = New System.Drawing.Point(26, 128)
        Me.CHK_UseAutoRelax.Name = "CHK_UseAutoRelax"
        Me.CHK_UseAutoRelax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_UseAutoRelax.Size = New System.Drawing.Size(201, 17)
        Me.CHK_UseAutoRelax.TabIndex = 8
        Me.CHK_UseAutoRelax.Text = "Use Automatic Relaxation Reduction"
        Me.CHK_UseAutoRelax.UseVisualStyleBackColor = False
        '
        'TXT_FlowRelaxation
        '
        Me.TXT_FlowRelaxation.AcceptsReturn = True
        Me.TXT_FlowRelaxation.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FlowRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FlowRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FlowRelaxation.Location = New System.Drawing.Point(152, 57)
        Me.TXT_FlowRelaxation.MaxLength = 0
        Me.TXT_FlowRelaxation.Name = "TXT_FlowRelaxation"
        Me.TXT_FlowRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FlowRelaxation.Size = New System.Drawing.Size(67, 21)
        Me.TXT_FlowRelaxation.TabIndex = 3
        '
        'TXT_PressureRelaxation
        '
        Me.TXT_PressureRelaxation.AcceptsReturn = True
        Me.TXT_PressureRelaxation.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_PressureRelaxation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_PressureRelaxation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_PressureRelaxation.Location = New System.Drawing.Point(152, 80)
        Me.TXT_PressureRelaxation.MaxLength = 0
        Me.TXT_PressureRelaxation.Name = "TXT_PressureRelaxation"
        Me.TXT_PressureRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_PressureRelaxation.Size = New System.Drawing.Size(67, 21)
        Me.TXT_PressureRelaxation.TabIndex = 5
        '
        'OPT_Relax_Automatic
        '
        Me.OPT_Relax_Automatic.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Relax_Automatic.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Relax_Automatic.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Relax_Automatic.Location = New System.Drawing.Point(10, 19)
        Me.OPT_Relax_Automatic.Name = "OPT_Relax_Automatic"
        Me.OPT_Relax_Automatic.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Relax_Automatic.Size = New System.Drawing.Size(95, 19)
        Me.OPT_Relax_Automatic.TabIndex = 0
        Me.OPT_Relax_Automatic.TabStop = True
        Me.OPT_Relax_Automatic.Tag = "0"
        Me.OPT_Relax_Automatic.Text = "&Automatic"
        Me.OPT_Relax_Automatic.UseVisualStyleBackColor = False
        '
        'OPT_Relax_Fixed
        '
        Me.OPT_Relax_Fixed.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_Relax_Fixed.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_Relax_Fixed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_Relax_Fixed.Location = New System.Drawing.Point(10, 37)
        Me.OPT_Relax_Fixed.Name = "OPT_Relax_Fixed"
        Me.OPT_Relax_Fixed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_Relax_Fixed.Size = New System.Drawing.Size(109, 19)
        Me.OPT_Relax_Fixed.TabIndex = 1
        Me.OPT_Relax_Fixed.TabStop = True
        Me.OPT_Relax_Fixed.Tag = "1"
        Me.OPT_Relax_Fixed.Text = "&Fixed"
        Me.OPT_Relax_Fixed.UseVisualStyleBackColor = False
        '
        'LBL_ResistanceRelaxation
        '
        Me.LBL_ResistanceRelaxation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ResistanceRelaxation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ResistanceRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ResistanceRelaxation.Location = New System.Drawing.Point(28, 104)
        Me.LBL_ResistanceRelaxation.Name = "LBL_ResistanceRelaxation"
        Me.LBL_ResistanceRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ResistanceRelaxation.Size = New System.Drawing.Size(118, 15)
        Me.LBL_ResistanceRelaxation.TabIndex = 6
        Me.LBL_ResistanceRelaxation.Text = "Resistance Re&laxation:"
        '
        'LBL_PressureRelaxation
        '
        Me.LBL_PressureRelaxation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_PressureRelaxation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_PressureRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_PressureRelaxation.Location = New System.Drawing.Point(28, 82)
        Me.LBL_PressureRelaxation.Name = "LBL_PressureRelaxation"
        Me.LBL_PressureRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_PressureRelaxation.Size = New System.Drawing.Size(118, 15)
        Me.LBL_PressureRelaxation.TabIndex = 4
        Me.LBL_PressureRelaxation.Text = "&Pressure Relaxation:"
        '
        'LBL_FlowRelaxation
        '
        Me.LBL_FlowRelaxation.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FlowRelaxation.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FlowRelaxation.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FlowRelaxation.Location = New System.Drawing.Point(28, 60)
        Me.LBL_FlowRelaxation.Name = "LBL_FlowRelaxation"
        Me.LBL_FlowRelaxation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FlowRelaxation.Size = New System.Drawing.Size(118, 15)
        Me.LBL_FlowRelaxation.TabIndex = 2
        Me.LBL_FlowRelaxation.Text = "Flow &Rate Relaxation:"
        '
        'FRM_GlobalTemperatureLimits
        '
        Me.FRM_GlobalTemperatureLimits.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_GlobalTemperatureLimits.Controls.Add(Me.CMB_TemperatureLimitUnits)
        Me.FRM_GlobalTemperatureLimits.Controls.Add(Me.TXT_MinimumTemperatureLimit)
        Me.FRM_GlobalTemperatureLimits.Controls.Add(Me.TXT_MaximumTemperatureLimit)
        Me.FRM_GlobalTemperatureLimits.Controls.Add(Me.LBL_MinimumTemperatureLimit)
        Me.FRM_GlobalTemperatureLimits.Controls.Add(Me.LBL_MaximumTemperatureLimit)
        Me.FRM_GlobalTemperatureLimits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_GlobalTemperatureLimits.Location = New System.Drawing.Point(18, 172)
        Me.FRM_GlobalTemperatureLimits.Name = "FRM_GlobalTemperatureLimits"
        Me.FRM_GlobalTemperatureLimits.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_GlobalTemperatureLimits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_GlobalTemperatureLimits.Size = New System.Drawing.Size(235, 76)
        Me.FRM_GlobalTemperatureLimits.TabIndex = 1
        Me.FRM_GlobalTemperatureLimits.TabStop = False
        Me.FRM_GlobalTemperatureLimits.Text = "Temperature Limits (Optional)"
        '
        'CMB_TemperatureLimitUnits
        '
        Me.CMB_TemperatureLimitUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_TemperatureLimitUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_TemperatureLimitUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_TemperatureLimitUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_TemperatureLimitUnits.Location = New System.Drawing.Point(136, 22)
        Me.CMB_TemperatureLimitUnits.Name = "CMB_TemperatureLimitUnits"
        Me.CMB_TemperatureLimitUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_TemperatureLimitUnits.Size = New System.Drawing.Size(91, 21)
        Me.CMB_TemperatureLimitUnits.TabIndex = 2
        '
        'TXT_MinimumTemperatureLimit
        '
        Me.TXT_MinimumTemperatureLimit.AcceptsReturn = True
        Me.TXT_MinimumTemperatureLimit.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MinimumTemperatureLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MinimumTemperatureLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MinimumTemperatureLimit.Location = New System.Drawing.Point(71, 48)
        Me.TXT_MinimumTemperatureLimit.MaxLength = 0
        Me.TXT_MinimumTemperatureLimit.Name = "TXT_MinimumTemperatureLimit"
        Me.TXT_MinimumTemperatureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MinimumTemperatureLimit.Size = New System.Drawing.Size(60, 21)
        Me.TXT_MinimumTemperatureLimit.TabIndex = 4
        '
        'TXT_MaximumTemperatureLimit
        '
        Me.TXT_MaximumTemperatureLimit.AcceptsReturn = True
        Me.TXT_MaximumTemperatureLimit.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaximumTemperatureLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaximumTemperatureLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaximumTemperatureLimit.Location = New System.Drawing.Point(71, 22)
        Me.TXT_MaximumTemperatureLimit.MaxLength = 0
        Me.TXT_MaximumTemperatureLimit.Name = "TXT_MaximumTemperatureLimit"
        Me.TXT_MaximumTemperatureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaximumTemperatureLimit.Size = New System.Drawing.Size(60, 21)
        Me.TXT_MaximumTemperatureLimit.TabIndex = 1
        '
        'LBL_MinimumTemperatureLimit
        '
        Me.LBL_MinimumTemperatureLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MinimumTemperatureLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinimumTemperatureLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MinimumTemperatureLimit.Location = New System.Drawing.Point(9, 51)
        Me.LBL_MinimumTemperatureLimit.Name = "LBL_MinimumTemperatureLimit"
        Me.LBL_MinimumTemperatureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinimumTemperatureLimit.Size = New System.Drawing.Size(87, 19)
        Me.LBL_MinimumTemperatureLimit.TabIndex = 3
        Me.LBL_MinimumTemperatureLimit.Text = "Mi&nimum:"
        '
        'LBL_MaximumTemperatureLimit
        '
        Me.LBL_MaximumTemperatureLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_MaximumTemperatureLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaximumTemperatureLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaximumTemperatureLimit.Location = New System.Drawing.Point(9, 25)
        Me.LBL_MaximumTemperatureLimit.Name = "LBL_MaximumTemperatureLimit"
        Me.LBL_MaximumTemperatureLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaximumTemperatureLimit.Size = New System.Drawing.Size(87, 19)
        Me.LBL_MaximumTemperatureLimit.TabIndex = 0
        Me.LBL_MaximumTemperatureLimit.Text = "Ma&ximum:"
        '
        'FRM_Disable
        '
        Me.FRM_Disable.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Disable.Controls.Add(Me.CHK_NoEnergyBalance)
        Me.FRM_Disable.Controls.Add(Me.CHK_NoFlowBalance)
        Me.FRM_Disable.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Disable.Location = New System.Drawing.Point(539, 143)
        Me.FRM_Disable.Name = "FRM_Disable"
        Me.FRM_Disable.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Disable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Disable.Size = New System.Drawing.Size(212, 76)
        Me.FRM_Disable.TabIndex = 6
        Me.FRM_Disable.TabStop = False
        Me.FRM_Disable.Text = "Global Balance"
        '
        'CHK_NoEnergyBalance
        '
        Me.CHK_NoEnergyBalance.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_NoEnergyBalance.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_NoEnergyBalance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_NoEnergyBalance.Location = New System.Drawing.Point(13, 40)
        Me.CHK_NoEnergyBalance.Name = "CHK_NoEnergyBalance"
        Me.CHK_NoEnergyBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_NoEnergyBalance.Size = New System.Drawing.Size(173, 24)
        Me.CHK_NoEnergyBalance.TabIndex = 1
        Me.CHK_NoEnergyBalance.Text = "Disable Global Energy Balance"
        Me.CHK_NoEnergyBalance.UseVisualStyleBackColor = False
        '
        'CHK_NoFlowBalance
        '
        Me.CHK_NoFlowBalance.BackColor = System.Drawing.SystemColors.Control
        Me.CHK_NoFlowBalance.Cursor = System.Windows.Forms.Cursors.Default
        Me.CHK_NoFlowBalance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CHK_NoFlowBalance.Location = New System.Drawing.Point(13, 19)
        Me.CHK_NoFlowBalance.Name = "CHK_NoFlowBalance"
        Me.CHK_NoFlowBalance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CHK_NoFlowBalance.Size = New System.Drawing.Size(173, 24)
        Me.CHK_NoFlowBalance.TabIndex = 0
        Me.CHK_NoFlowBalance.Text = "Disabl&e Global Mass Balance"
        Me.CHK_NoFlowBalance.UseVisualStyleBackColor = False
        '
        'SSTab_OptimizationSpecific
        '
        Me.SSTab_OptimizationSpecific.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_OptimizationSpecific.Appearance.PageClient.Options.UseBackColor = True
        Me.SSTab_OptimizationSpecific.Controls.Add(Me._FRM_TabFolder_3)
        Me.SSTab_OptimizationSpecific.Name = "SSTab_OptimizationSpecific"
        Me.SSTab_OptimizationSpecific.Size = New System.Drawing.Size(770, 275)
        Me.SSTab_OptimizationSpecific.TabVisible = True
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_SolverNonprogress)
        Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(770, 275)
        Me._FRM_TabFolder_3.TabIndex = 0
        '
        'FRM_SolverNonprogress
        '
        Me.FRM_SolverNonprogress.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_SolverNonprogress.Controls.Add(Me.TXT_SolverNonprogress)
        Me.FRM_SolverNonprogress.Controls.Add(Me.LBL_SolverNonprogress)
        Me.FRM_SolverNonprogress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_SolverNonprogress.Location = New System.Drawing.Point(19, 12)
        Me.FRM_SolverNonprogress.Name = "FRM_SolverNonprogress"
        Me.FRM_SolverNonprogress.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_SolverNonprogress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_SolverNonprogress.Size = New System.Drawing.Size(313, 55)
        Me.FRM_SolverNonprogress.TabIndex = 0
        Me.FRM_SolverNonprogress.TabStop = False
        Me.FRM_SolverNonprogress.Text = "Solver Non-Progress Criteria During Sizing"
        '
        'TXT_SolverNonprogress
        '
        Me.TXT_SolverNonprogress.AcceptsReturn = True
        Me.TXT_SolverNonprogress.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_SolverNonprogress.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_SolverNonprogress.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_SolverNonprogress.Location = New System.Drawing.Point(242, 21)
        Me.TXT_SolverNonprogress.MaxLength = 0
        Me.TXT_SolverNonprogress.Name = "TXT_SolverNonprogress"
        Me.TXT_SolverNonprogress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_SolverNonprogress.Size = New System.Drawing.Size(55, 21)
        Me.TXT_SolverNonprogress.TabIndex = 1
        '
        'LBL_SolverNonprogress
        '
        Me.LBL_SolverNonprogress.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_SolverNonprogress.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_SolverNonprogress.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_SolverNonprogress.Location = New System.Drawing.Point(13, 23)
        Me.LBL_SolverNonprogress.Name = "LBL_SolverNonprogress"
        Me.LBL_SolverNonprogress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_SolverNonprogress.Size = New System.Drawing.Size(228, 16)
        Me.LBL_SolverNonprogress.TabIndex = 0
        Me.LBL_SolverNonprogress.Text = "&Maximum Iterations Before Discarding Design:"
        '
        'SSTab_SpecialControls
        '
        Me.SSTab_SpecialControls.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.SSTab_SpecialControls.Appearance.PageClient.Options.UseBackColor = True
        Me.SSTab_SpecialControls.Controls.Add(Me._FRM_TabFolder_4)
        Me.SSTab_SpecialControls.Name = "SSTab_SpecialControls"
        Me.SSTab_SpecialControls.Size = New System.Drawing.Size(770, 275)
        Me.SSTab_SpecialControls.TabVisible = True
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.Controls.Add(Me.Panel1)
        Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(770, 275)
        Me._FRM_TabFolder_4.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.BTN_AdvUserDefault)
        Me.Panel1.Controls.Add(Me.FRM_SlurryParams)
        Me.Panel1.Controls.Add(Me.LBL_NumericalInfo)
        Me.Panel1.Controls.Add(Me.FRM_HTSectioning)
        Me.Panel1.Controls.Add(Me.BTN_AdvSetAsDefault)
        Me.Panel1.Controls.Add(Me.GRD_AdvancedParams)
        Me.Panel1.Controls.Add(Me.LBL_Description)
        Me.Panel1.Controls.Add(Me.LBL_AdvParams)
        Me.Panel1.Controls.Add(Me.BTN_AdvDefaults)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(770, 275)
        Me.Panel1.TabIndex = 121
        '
        'BTN_AdvUserDefault
        '
        Me.BTN_AdvUserDefault.AutoSize = True
        Me.BTN_AdvUserDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvUserDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvUserDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvUserDefault.Location = New System.Drawing.Point(652, 56)
        Me.BTN_AdvUserDefault.Name = "BTN_AdvUserDefault"
        Me.BTN_AdvUserDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvUserDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvUserDefault.TabIndex = 4
        Me.BTN_AdvUserDefault.Text = "&User Default"
        Me.BTN_AdvUserDefault.UseVisualStyleBackColor = False
        '
        'FRM_SlurryParams
        '
        Me.FRM_SlurryParams.Controls.Add(Me.TXT_VsmMultiplier)
        Me.FRM_SlurryParams.Controls.Add(Me.LBL_VsmMultiplier)
        Me.FRM_SlurryParams.Location = New System.Drawing.Point(7, 7)
        Me.FRM_SlurryParams.Name = "FRM_SlurryParams"
        Me.FRM_SlurryParams.Size = New System.Drawing.Size(252, 49)
        Me.FRM_SlurryParams.TabIndex = 0
        Me.FRM_SlurryParams.TabStop = False
        Me.FRM_SlurryParams.Text = "Slurry Parameters"
        '
        'TXT_VsmMultiplier
        '
        Me.TXT_VsmMultiplier.Location = New System.Drawing.Point(190, 20)
        Me.TXT_VsmMultiplier.Name = "TXT_VsmMultiplier"
        Me.TXT_VsmMultiplier.Size = New System.Drawing.Size(50, 21)
        Me.TXT_VsmMultiplier.TabIndex = 1
        '
        'LBL_VsmMultiplier
        '
        Me.LBL_VsmMultiplier.AutoSize = True
        Me.LBL_VsmMultiplier.Location = New System.Drawing.Point(11, 22)
        Me.LBL_VsmMultiplier.Name = "LBL_VsmMultiplier"
        Me.LBL_VsmMultiplier.Size = New System.Drawing.Size(169, 13)
        Me.LBL_VsmMultiplier.TabIndex = 0
        Me.LBL_VsmMultiplier.Text = "Initial Velocity Guess Ratio V/Vsm:"
        '
        'LBL_NumericalInfo
        '
        Me.LBL_NumericalInfo.BackColor = System.Drawing.Color.Transparent
        Me.LBL_NumericalInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_NumericalInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_NumericalInfo.ForeColor = System.Drawing.Color.Red
        Me.LBL_NumericalInfo.Location = New System.Drawing.Point(274, 209)
        Me.LBL_NumericalInfo.Name = "LBL_NumericalInfo"
        Me.LBL_NumericalInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_NumericalInfo.Size = New System.Drawing.Size(482, 48)
        Me.LBL_NumericalInfo.TabIndex = 7
        Me.LBL_NumericalInfo.Text = resources.GetString("LBL_NumericalInfo.Text")
        '
        'FRM_HTSectioning
        '
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_HEXLimitation)
        Me.FRM_HTSectioning.Controls.Add(Me.TXT_NumHEXThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_NumHEXThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.TXT_NumPipeThermSections)
        Me.FRM_HTSectioning.Controls.Add(Me.LBL_NumPipeThermSections)
        Me.FRM_HTSectioning.Location = New System.Drawing.Point(7, 62)
        Me.FRM_HTSectioning.Name = "FRM_HTSectioning"
        Me.FRM_HTSectioning.Size = New System.Drawing.Size(252, 198)
        Me.FRM_HTSectioning.TabIndex = 1
        Me.FRM_HTSectioning.TabStop = False
        Me.FRM_HTSectioning.Text = "Heat Transfer Sectioning"
        '
        'LBL_HEXLimitation
        '
        Me.LBL_HEXLimitation.ForeColor = System.Drawing.Color.Blue
        Me.LBL_HEXLimitation.Location = New System.Drawing.Point(24, 73)
        Me.LBL_HEXLimitation.Name = "LBL_HEXLimitation"
        Me.LBL_HEXLimitation.Size = New System.Drawing.Size(212, 122)
        Me.LBL_HEXLimitation.TabIndex = 4
        Me.LBL_HEXLimitation.Text = "Heat exchanger thermal sectioning only works for these heat exchanger models:"
        '
        'TXT_NumHEXThermSections
        '
        Me.TXT_NumHEXThermSections.Location = New System.Drawing.Point(190, 44)
        Me.TXT_NumHEXThermSections.Name = "TXT_NumHEXThermSections"
        Me.TXT_NumHEXThermSections.Size = New System.Drawing.Size(50, 21)
        Me.TXT_NumHEXThermSections.TabIndex = 3
        '
        'LBL_NumHEXThermSections
        '
        Me.LBL_NumHEXThermSections.AutoSize = True
        Me.LBL_NumHEXThermSections.Location = New System.Drawing.Point(11, 47)
        Me.LBL_NumHEXThermSections.Name = "LBL_NumHEXThermSections"
        Me.LBL_NumHEXThermSections.Size = New System.Drawing.Size(172, 13)
        Me.LBL_NumHEXThermSections.TabIndex = 2
        Me.LBL_NumHEXThermSections.Text = "Heat Exchanger Thermal Sections:"
        '
        'TXT_NumPipeThermSections
        '
        Me.TXT_NumPipeThermSections.Location = New System.Drawing.Point(190, 19)
        Me.TXT_NumPipeThermSections.Name = "TXT_NumPipeThermSections"
        Me.TXT_NumPipeThermSections.Size = New System.Drawing.Size(50, 21)
        Me.TXT_NumPipeThermSections.TabIndex = 1
        '
        'LBL_NumPipeThermSections
        '
        Me.LBL_NumPipeThermSections.AutoSize = True
        Me.LBL_NumPipeThermSections.Location = New System.Drawing.Point(11, 22)
        Me.LBL_NumPipeThermSections.Name = "LBL_NumPipeThermSections"
        Me.LBL_NumPipeThermSections.Size = New System.Drawing.Size(115, 13)
        Me.LBL_NumPipeThermSections.TabIndex = 0
        Me.LBL_NumPipeThermSections.Text = "Pipe Thermal Sections:"
        '
        'BTN_AdvSetAsDefault
        '
        Me.BTN_AdvSetAsDefault.AutoSize = True
        Me.BTN_AdvSetAsDefault.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvSetAsDefault.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvSetAsDefault.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvSetAsDefault.Location = New System.Drawing.Point(652, 85)
        Me.BTN_AdvSetAsDefault.Name = "BTN_AdvSetAsDefault"
        Me.BTN_AdvSetAsDefault.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvSetAsDefault.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvSetAsDefault.TabIndex = 5
        Me.BTN_AdvSetAsDefault.Text = "&Set as Default"
        Me.BTN_AdvSetAsDefault.UseVisualStyleBackColor = False
        '
        'GRD_AdvancedParams
        '
        Me.GRD_AdvancedParams.Cols = 3
        Me.GRD_AdvancedParams.ColumnInfo = "3,0,0,0,0,100,Columns:"
        Me.GRD_AdvancedParams.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_AdvancedParams.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_AdvancedParams.FixedCols = 0
        Me.GRD_AdvancedParams.FixedRows = 0
        Me.GRD_AdvancedParams.FocusRect = C1.Win.C1FlexGrid.FocusRectEnum.None
        Me.GRD_AdvancedParams.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.GRD_AdvancedParams.GridCollapsed = True
        Me.GRD_AdvancedParams.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_AdvancedParams.HighLight = C1.Win.C1FlexGrid.HighLightEnum.WithFocus
        Me.GRD_AdvancedParams.Location = New System.Drawing.Point(274, 27)
        Me.GRD_AdvancedParams.MouseDownCol = 0
        Me.GRD_AdvancedParams.MouseDownRow = 0
        Me.GRD_AdvancedParams.Name = "GRD_AdvancedParams"
        Me.GRD_AdvancedParams.NodeClosedPicture = Nothing
        Me.GRD_AdvancedParams.NodeOpenPicture = Nothing
        Me.GRD_AdvancedParams.OutlineCol = -1
        Me.GRD_AdvancedParams.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.WhenEditing
        Me.GRD_AdvancedParams.Size = New System.Drawing.Size(365, 148)
        Me.GRD_AdvancedParams.StyleInfo = resources.GetString("GRD_AdvancedParams.StyleInfo")
        Me.GRD_AdvancedParams.TabIndex = 8
        Me.GRD_AdvancedParams.TreeColor = System.Drawing.Color.DarkGray
        '
        'LBL_Description
        '
        Me.LBL_Description.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_Description.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_Description.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_Description.Location = New System.Drawing.Point(271, 178)
        Me.LBL_Description.Name = "LBL_Description"
        Me.LBL_Description.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_Description.Size = New System.Drawing.Size(481, 31)
        Me.LBL_Description.TabIndex = 6
        Me.LBL_Description.Text = "Description:"
        '
        'LBL_AdvParams
        '
        Me.LBL_AdvParams.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_AdvParams.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_AdvParams.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_AdvParams.Location = New System.Drawing.Point(271, 8)
        Me.LBL_AdvParams.Name = "LBL_AdvParams"
        Me.LBL_AdvParams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_AdvParams.Size = New System.Drawing.Size(223, 19)
        Me.LBL_AdvParams.TabIndex = 2
        Me.LBL_AdvParams.Text = "Advanced Parameter Settings:"
        '
        'BTN_AdvDefaults
        '
        Me.BTN_AdvDefaults.AutoSize = True
        Me.BTN_AdvDefaults.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_AdvDefaults.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_AdvDefaults.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_AdvDefaults.Location = New System.Drawing.Point(652, 27)
        Me.BTN_AdvDefaults.Name = "BTN_AdvDefaults"
        Me.BTN_AdvDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_AdvDefaults.Size = New System.Drawing.Size(100, 23)
        Me.BTN_AdvDefaults.TabIndex = 3
        Me.BTN_AdvDefaults.Text = "Load &Defaults"
        Me.BTN_AdvDefaults.UseVisualStyleBackColor = False
        '
        'AS_SolutionMethodUC
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.CMB_MethodType)
        Me.Controls.Add(Me.LBL_Method)
        Me.Controls.Add(Me.OPT_Recommended)
        Me.Controls.Add(Me.OPT_UserSpecified)
        Me.Controls.Add(Me.CHK_UseLumpedMethodFirst)
        Me.Controls.Add(Me.CHK_AllowIsothermalPipeOverride)
        Me.Controls.Add(Me.BTN_SameAsParent)
        Me.Controls.Add(Me.TXT_MachIncrement)
        Me.Controls.Add(Me.TXT_IsothermalTemperature)
        Me.Controls.Add(Me.LBL_MachIncrement)
        Me.Controls.Add(Me.BTN_SetAsDefault)
        Me.Controls.Add(Me.CMB_IsothermalTemperatureUnits)
        Me.Controls.Add(Me.BTN_UserDefault)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.FRM_Control)
        Me.Controls.Add(Me.BTN_AppDefaults)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_IsothermalTemperature)
        Me.Controls.Add(Me.LBL_SolutionExplanation)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Location = New System.Drawing.Point(169, 151)
        Me.MinimumSize = New System.Drawing.Size(740, 330)
        Me.Name = "AS_SolutionMethodUC"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Size = New System.Drawing.Size(741, 385)
        Me.FRM_Control.ResumeLayout(False)
        Me.FRM_Control.PerformLayout()
        Me.cmData.ResumeLayout(False)
        Me.SSTab_SolutionMethod.ResumeLayout(False)
        Me.SSTab_Tolerance.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_SSPulTol.ResumeLayout(False)
        Me.FRM_SSPulTol.PerformLayout()
        Me.FRM_EnthalpyTolerance.ResumeLayout(False)
        Me.FRM_EnthalpyTolerance.PerformLayout()
        Me.FRM_ConcentrationTolerance.ResumeLayout(False)
        Me.FRM_ConcentrationTolerance.PerformLayout()
        Me.FRM_Flowrate.ResumeLayout(False)
        Me.FRM_Flowrate.PerformLayout()
        Me.FRM_Pressure.ResumeLayout(False)
        Me.FRM_Pressure.PerformLayout()
        Me.SSTab_General.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_MaxIterations.ResumeLayout(False)
        Me.FRM_MaxIterations.PerformLayout()
        Me.FRM_GlobalPressureLimits.ResumeLayout(False)
        Me.FRM_GlobalPressureLimits.PerformLayout()
        Me.FRM_LocalIteration.ResumeLayout(False)
        Me.FRM_LocalIteration.PerformLayout()
        Me.FRM_MatrixMethod.ResumeLayout(False)
        Me.FRM_Relax.ResumeLayout(False)
        Me.FRM_Relax.PerformLayout()
        Me.FRM_GlobalTemperatureLimits.ResumeLayout(False)
        Me.FRM_GlobalTemperatureLimits.PerformLayout()
        Me.FRM_Disable.ResumeLayout(False)
        Me.SSTab_OptimizationSpecific.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me.FRM_SolverNonprogress.ResumeLayout(False)
        Me.FRM_SolverNonprogress.PerformLayout()
        Me.SSTab_SpecialControls.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.FRM_SlurryParams.ResumeLayout(False)
        Me.FRM_SlurryParams.PerformLayout()
        Me.FRM_HTSectioning.ResumeLayout(False)
        Me.FRM_HTSectioning.PerformLayout()
        CType(Me.GRD_AdvancedParams, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
