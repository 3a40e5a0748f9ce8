Partial Class Spray_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim ChartTitle1 As DevExpress.XtraCharts.ChartTitle = New DevExpress.XtraCharts.ChartTitle
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.TIM_ButtonFlash = New System.Windows.Forms.Timer(Me.components)
		Me.BTN_Jump = New System.Windows.Forms.Button
		Me.BTN_OK = New System.Windows.Forms.Button
		Me.BTN_Cancel = New System.Windows.Forms.Button
		Me.BTN_Help = New System.Windows.Forms.Button
		Me.TXT_JctNumber = New System.Windows.Forms.TextBox
		Me.FRM_Elevation = New System.Windows.Forms.GroupBox
		Me.CMB_ElevationUnits = New UnitComboBox
		Me.TXT_Elevation = New System.Windows.Forms.TextBox
		Me.TAB_Specs = New RENVEVIATab
		Me.TAB_LossModel = New RENVEVIATabPage
		Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel
		Me.CMB_SprinklerPressureUnits = New UnitComboBox
		Me.FRM_Geometry = New System.Windows.Forms.GroupBox
		Me.OPT_Geometry_Sparger = New System.Windows.Forms.RadioButton
		Me.OPT_Geometry_SprayNozzle = New System.Windows.Forms.RadioButton
		Me.FRM_ExitValve = New System.Windows.Forms.GroupBox
		Me.CMB_BackTemperatureUnits = New UnitComboBox
		Me.TXT_BackTemperature = New System.Windows.Forms.TextBox
		Me.TXT_BackPressure = New System.Windows.Forms.TextBox
		Me.CMB_BackPressureUnits = New UnitComboBox
		Me.OPT_BackPressureType_Head = New System.Windows.Forms.RadioButton
		Me.OPT_BackPressureType_Pressure = New System.Windows.Forms.RadioButton
		Me.LBL_BackPressure = New System.Windows.Forms.Label
		Me.LBL_BackTemperature = New System.Windows.Forms.Label
		Me.TXT_SpargerHoles = New System.Windows.Forms.TextBox
		Me.TXT_Loss = New System.Windows.Forms.TextBox
		Me.TXT_FlowArea = New System.Windows.Forms.TextBox
		Me.CMB_FlowAreaUnits = New UnitComboBox
		Me.FRM_LossModel = New System.Windows.Forms.GroupBox
		Me.BTN_Constants = New System.Windows.Forms.Button
		Me.OPT_Loss_KFireSprinkler = New System.Windows.Forms.RadioButton
		Me.OPT_Loss_CdSpray = New System.Windows.Forms.RadioButton
		Me.OPT_Loss_ResistanceCurve = New System.Windows.Forms.RadioButton
		Me.CMB_SprinklerFlowUnits = New UnitComboBox
		Me.TAB_Curve = New RENVEVIATab
		Me.TAB_Curve_Graph = New RENVEVIATabPage
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.GRA_Curve = New RENVEVIAGraph
		Me.LBL_MaxAxis = New System.Windows.Forms.Label
		Me.TXT_MaxAxisValue = New System.Windows.Forms.TextBox
		Me.BTN_UpdateGraph = New System.Windows.Forms.Button
		Me.TAB_Curve_ParametersAndConstants = New RENVEVIATabPage
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.GRD_Constants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.IMG_Equation = New System.Windows.Forms.PictureBox
		Me.FRM_RestrictedArea = New System.Windows.Forms.GroupBox
		Me.TXT_RestrictedArea = New System.Windows.Forms.TextBox
		Me.CMB_RestrictedAreaUnits = New UnitComboBox
		Me.LBL_Sparger = New System.Windows.Forms.Label
		Me.LBL_Loss = New System.Windows.Forms.Label
		Me.LBL_FlowArea = New System.Windows.Forms.Label
		Me.LBL_SprinklerPer = New System.Windows.Forms.Label
		Me.TAB_PipeLosses = New RENVEVIATabPage
		Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
		Me.CMB_ElevDeltaUnits = New UnitComboBox
		Me.BTN_MakePipesSame = New System.Windows.Forms.Button
		Me.GRD_PipeData = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.TAB_Transient = New RENVEVIATabPage
		Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
		Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox
		Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton
		Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton
		Me.FRM_Event = New System.Windows.Forms.GroupBox
		Me.OPT_StartTransient_DualCyclic = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_Time = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_Single = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_DualSequential = New System.Windows.Forms.RadioButton
		Me.TAB_Event = New RENVEVIATab
		Me.TAB_Event_FirstEvent = New RENVEVIATabPage
		Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel
		Me.CMB_EventParameter_FirstEvent = New RENVEVIAComboBox
		Me.CMB_EventValueUnits_FirstEvent = New UnitComboBox
		Me.TXT_EventValue_FirstEvent = New System.Windows.Forms.TextBox
		Me.CMB_EventFirstLocation_FirstEvent = New RENVEVIAComboBox
		Me.CMB_EventFirstObject_FirstEvent = New RENVEVIAComboBox
		Me.CMB_EventSecondLocation_FirstEvent = New RENVEVIAComboBox
		Me.CMB_EventSecondObject_FirstEvent = New RENVEVIAComboBox
		Me.CMB_EventOperator_FirstEvent = New RENVEVIAComboBox
		Me.LBL_EventParameter_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventValue_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventFirstObject_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventSecondObject_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_Operator_FirstEvent = New System.Windows.Forms.Label
		Me.TAB_Event_SecondEvent = New RENVEVIATabPage
		Me.FRM_EventTab_SecondEvent = New System.Windows.Forms.Panel
		Me.CMB_EventOperator_SecondEvent = New RENVEVIAComboBox
		Me.CMB_EventSecondObject_SecondEvent = New RENVEVIAComboBox
		Me.CMB_EventSecondLocation_SecondEvent = New RENVEVIAComboBox
		Me.CMB_EventFirstObject_SecondEvent = New RENVEVIAComboBox
		Me.CMB_EventFirstLocation_SecondEvent = New RENVEVIAComboBox
		Me.TXT_EventValue_SecondEvent = New System.Windows.Forms.TextBox
		Me.CMB_EventValueUnits_SecondEvent = New UnitComboBox
		Me.CMB_EventParameter_SecondEvent = New RENVEVIAComboBox
		Me.LBL_Operator_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventSecondObject_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventFirstObject_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventValue_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventParameter_SecondEvent = New System.Windows.Forms.Label
		Me.FRM_TransientData = New System.Windows.Forms.GroupBox
		Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton
		Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton
		Me.TAB_TransientData = New RENVEVIATab
		Me.TAB_TransientData_FirstTransient = New RENVEVIATabPage
		Me.FRM_TransientTab_FirstTransient = New System.Windows.Forms.Panel
		Me.BTN_EditTransGrid_FirstTransient = New AFTButtonSplit
		Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mPaste = New System.Windows.Forms.ToolStripMenuItem
		Me.mClear = New System.Windows.Forms.ToolStripMenuItem
		Me.mImport = New System.Windows.Forms.ToolStripMenuItem
		Me.mCopy = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem
		Me.BTN_ShowGraph_FirstTransient = New System.Windows.Forms.Button
		Me.CHK_RepeatTransient_FirstTransient = New System.Windows.Forms.CheckBox
		Me.GRD_TransientData_FirstTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.TAB_TransientData_SecondTransient = New RENVEVIATabPage
		Me.FRM_TransientTab_SecondTransient = New System.Windows.Forms.Panel
		Me.BTN_EditTransGrid_SecondTransient = New AFTButtonSplit
		Me.CHK_RepeatTransient_SecondTransient = New System.Windows.Forms.CheckBox
		Me.BTN_ShowGraph_SecondTransient = New System.Windows.Forms.Button
		Me.GRD_TransientData_SecondTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.TAB_Optional = New RENVEVIATabPage
		Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel
		Me.FRM_FillingDrainingVentProperties = New System.Windows.Forms.GroupBox
		Me.LBL_FillingDrainingGasTemperature = New System.Windows.Forms.Label
		Me.TXT_FillingDrainingGasTemperature = New System.Windows.Forms.TextBox
		Me.CMB_FillingDrainingGasTemperatureUnits = New UnitComboBox
		Me.LBL_FillingDrainingGasCdA = New System.Windows.Forms.Label
		Me.CHK_FillingDrainingVentProperties = New System.Windows.Forms.CheckBox
		Me.TXT_FillingDrainingGasCdA = New System.Windows.Forms.TextBox
		Me.CMB_FillingDrainingGasCdAUnits = New UnitComboBox
		Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel
		Me.FRM_Icon = New System.Windows.Forms.GroupBox
		Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox
		Me.CMB_IconSize = New RENVEVIAComboBox
		Me.BTN_ChangeIcon = New System.Windows.Forms.Button
		Me.LBL_IconSize = New System.Windows.Forms.Label
		Me.IMG_Icon = New System.Windows.Forms.PictureBox
		Me.FRM_Design = New System.Windows.Forms.GroupBox
		Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox
		Me.LBL_DesignFactorJct = New System.Windows.Forms.Label
		Me.FRM_Display = New System.Windows.Forms.GroupBox
		Me.CHK_DisplayName = New System.Windows.Forms.CheckBox
		Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox
		Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox
		Me.OPT_SpecialCondition_NoInflow = New System.Windows.Forms.RadioButton
		Me.OPT_SpecialCondition_Closed = New System.Windows.Forms.RadioButton
		Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton
		Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox
		Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton
		Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton
		Me.TXT_InitialPressure = New System.Windows.Forms.TextBox
		Me.CMB_InitialPressureUnits = New UnitComboBox
		Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox
		Me.CMB_InitialTemperatureUnits = New UnitComboBox
		Me.LBL_InitialPressure = New System.Windows.Forms.Label
		Me.LBL_InitialTemperature = New System.Windows.Forms.Label
		Me.TAB_DesignAlerts = New RENVEVIATabPage
		Me._FRM_DesignAlerts = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me.BTN_DAInvert = New System.Windows.Forms.Button
		Me.BTN_DAAll = New System.Windows.Forms.Button
		Me.BTN_DANone = New System.Windows.Forms.Button
		Me.BTN_DAManager = New System.Windows.Forms.Button
		Me.LST_DesignAlerts = New RENVEVIACheckedListBox
		Me.TAB_Sizing = New RENVEVIATabPage
		Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel
		Me.BTN_SelectConstraint_Invert = New System.Windows.Forms.Button
		Me.BTN_SelectConstraint_All = New System.Windows.Forms.Button
		Me.BTN_SelectConstraint_None = New System.Windows.Forms.Button
		Me.BTN_SizingSummary = New System.Windows.Forms.Button
		Me.BTN_Constraints = New System.Windows.Forms.Button
		Me.LST_Constraints = New RENVEVIACheckedListBox
		Me.BTN_SetJctCost = New System.Windows.Forms.Button
		Me.LST_CostsInfo = New RENVEVIAListBox
		Me.FRM_Sizing = New System.Windows.Forms.GroupBox
		Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton
		Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton
		Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton
		Me.LBL_Constraints = New System.Windows.Forms.Label
		Me.LBL_CostDBDesc = New System.Windows.Forms.Label
		Me.TAB_Notes = New RENVEVIATabPage
		Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel
		Me.TXT_Notes = New System.Windows.Forms.TextBox
		Me.BTN_ClearText = New System.Windows.Forms.Button
		Me.TAB_Status = New RENVEVIATabPage
		Me._FRM_TabFolder_6 = New System.Windows.Forms.Panel
		Me.LST_Undefined = New RENVEVIAListBox
		Me.LBL_Undefined = New System.Windows.Forms.Label
		Me.LBL_ReadOnly = New System.Windows.Forms.Label
		Me.LBL_JctNumber = New System.Windows.Forms.Label
		Me.LBL_SameAs = New System.Windows.Forms.Label
		Me.LBL_Name = New System.Windows.Forms.Label
		Me.LBL_CustomList = New System.Windows.Forms.Label
		Me.LBL_NeededPipes = New System.Windows.Forms.Label
		Me.CMB_SameAs = New RENVEVIAComboBox
		Me.CMB_Name = New RENVEVIAComboBox
		Me.CMB_CustomList = New RENVEVIAComboBox
		Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
		Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
		Me.FRM_Elevation.SuspendLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Specs.SuspendLayout()
		Me.TAB_LossModel.SuspendLayout()
		Me._FRM_TabFolder_0.SuspendLayout()
		Me.FRM_Geometry.SuspendLayout()
		Me.FRM_ExitValve.SuspendLayout()
		Me.FRM_LossModel.SuspendLayout()
		CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Curve.SuspendLayout()
		Me.TAB_Curve_Graph.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Curve_ParametersAndConstants.SuspendLayout()
		Me.Panel2.SuspendLayout()
		CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FRM_RestrictedArea.SuspendLayout()
		Me.TAB_PipeLosses.SuspendLayout()
		Me._FRM_TabFolder_1.SuspendLayout()
		CType(Me.GRD_PipeData, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Transient.SuspendLayout()
		Me._FRM_TabFolder_2.SuspendLayout()
		Me.FRM_ApplyTransient.SuspendLayout()
		Me.FRM_Event.SuspendLayout()
		CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Event.SuspendLayout()
		Me.TAB_Event_FirstEvent.SuspendLayout()
		Me.FRM_EventTab_FirstEvent.SuspendLayout()
		Me.TAB_Event_SecondEvent.SuspendLayout()
		Me.FRM_EventTab_SecondEvent.SuspendLayout()
		Me.FRM_TransientData.SuspendLayout()
		CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_TransientData.SuspendLayout()
		Me.TAB_TransientData_FirstTransient.SuspendLayout()
		Me.FRM_TransientTab_FirstTransient.SuspendLayout()
		Me.mEditGrid.SuspendLayout()
		CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_TransientData_SecondTransient.SuspendLayout()
		Me.FRM_TransientTab_SecondTransient.SuspendLayout()
		CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Optional.SuspendLayout()
		Me._FRM_TabFolder_3.SuspendLayout()
		Me.FRM_FillingDrainingVentProperties.SuspendLayout()
		Me.FRM_Icon.SuspendLayout()
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FRM_Design.SuspendLayout()
		Me.FRM_Display.SuspendLayout()
		Me.FRM_SpecialCondition.SuspendLayout()
		Me.FRM_InitialPressure.SuspendLayout()
		Me.TAB_DesignAlerts.SuspendLayout()
		Me._FRM_DesignAlerts.SuspendLayout()
		Me.TAB_Sizing.SuspendLayout()
		Me._FRM_TabFolder_4.SuspendLayout()
		Me.FRM_Sizing.SuspendLayout()
		Me.TAB_Notes.SuspendLayout()
		Me._FRM_TabFolder_5.SuspendLayout()
		Me.TAB_Status.SuspendLayout()
		Me._FRM_TabFolder_6.SuspendLayout()
		Me.SuspendLayout()
		'
		'TIM_ButtonFlash
		'
		Me.TIM_ButtonFlash.Interval = 250
		'
		'BTN_Jump
		'
		Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
		Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Jump.Location = New System.Drawing.Point(701, 62)
		Me.BTN_Jump.Name = "BTN_Jump"
		Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Jump.TabIndex = 2
		Me.BTN_Jump.Text = "     &Jump..."
		Me.BTN_Jump.UseVisualStyleBackColor = False
		'
		'BTN_OK
		'
		Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_OK.Image = My.Resources.Resources.aft16_check
		Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_OK.Location = New System.Drawing.Point(701, 6)
		Me.BTN_OK.Name = "BTN_OK"
		Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
		Me.BTN_OK.TabIndex = 0
		Me.BTN_OK.Text = "&OK"
		Me.BTN_OK.UseVisualStyleBackColor = False
		'
		'BTN_Cancel
		'
		Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
		Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Cancel.Location = New System.Drawing.Point(701, 34)
		Me.BTN_Cancel.Name = "BTN_Cancel"
		Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Cancel.TabIndex = 1
		Me.BTN_Cancel.Text = "     Cancel"
		Me.BTN_Cancel.UseVisualStyleBackColor = False
		'
		'BTN_Help
		'
		Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
		Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Help.Location = New System.Drawing.Point(701, 90)
		Me.BTN_Help.Name = "BTN_Help"
		Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
		Me.BTN_Help.TabIndex = 3
		Me.BTN_Help.Text = "&Help"
		Me.BTN_Help.UseVisualStyleBackColor = False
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
		'FRM_Elevation
		'
		Me.FRM_Elevation.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
		Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
		Me.FRM_Elevation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Elevation.Location = New System.Drawing.Point(355, 56)
		Me.FRM_Elevation.Name = "FRM_Elevation"
		Me.FRM_Elevation.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Elevation.Size = New System.Drawing.Size(185, 47)
		Me.FRM_Elevation.TabIndex = 14
		Me.FRM_Elevation.TabStop = False
		Me.FRM_Elevation.Text = "Ele&vation"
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
		'TAB_Specs
		'
		Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
		Me.TAB_Specs.Controls.Add(Me.TAB_LossModel)
		Me.TAB_Specs.Controls.Add(Me.TAB_PipeLosses)
		Me.TAB_Specs.Controls.Add(Me.TAB_Transient)
		Me.TAB_Specs.Controls.Add(Me.TAB_Optional)
		Me.TAB_Specs.Controls.Add(Me.TAB_DesignAlerts)
		Me.TAB_Specs.Controls.Add(Me.TAB_Sizing)
		Me.TAB_Specs.Controls.Add(Me.TAB_Notes)
		Me.TAB_Specs.Controls.Add(Me.TAB_Status)
		Me.TAB_Specs.ImageList = Nothing
		Me.TAB_Specs.Location = New System.Drawing.Point(10, 124)
		Me.TAB_Specs.Name = "TAB_Specs"
		Me.TAB_Specs.SelectedIndex = 3
		Me.TAB_Specs.SelectedTab = Me.TAB_Optional
		Me.TAB_Specs.SelectedTabPage = Me.TAB_LossModel
		Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Specs.ShowTabs = True
		Me.TAB_Specs.Size = New System.Drawing.Size(776, 475)
		Me.TAB_Specs.TabIndex = 15
		Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_LossModel, Me.TAB_PipeLosses, Me.TAB_Transient, Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
		Me.TAB_Specs.TabsSpacing = 0
		'
		'TAB_LossModel
		'
		Me.TAB_LossModel.Controls.Add(Me._FRM_TabFolder_0)
		Me.TAB_LossModel.Name = "TAB_LossModel"
		Me.TAB_LossModel.Size = New System.Drawing.Size(774, 450)
		Me.TAB_LossModel.TabVisible = True
		Me.TAB_LossModel.Text = "&Loss Model"
		'
		'_FRM_TabFolder_0
		'
		Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_0.Controls.Add(Me.CMB_SprinklerPressureUnits)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_Geometry)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_ExitValve)
		Me._FRM_TabFolder_0.Controls.Add(Me.TXT_SpargerHoles)
		Me._FRM_TabFolder_0.Controls.Add(Me.TXT_Loss)
		Me._FRM_TabFolder_0.Controls.Add(Me.TXT_FlowArea)
		Me._FRM_TabFolder_0.Controls.Add(Me.CMB_FlowAreaUnits)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_LossModel)
		Me._FRM_TabFolder_0.Controls.Add(Me.CMB_SprinklerFlowUnits)
		Me._FRM_TabFolder_0.Controls.Add(Me.TAB_Curve)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_RestrictedArea)
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Sparger)
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Loss)
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_FlowArea)
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_SprinklerPer)
		Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
		Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_0.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_0.TabIndex = 0
		Me._FRM_TabFolder_0.Text = "Frame1"
		'
		'CMB_SprinklerPressureUnits
		'
		Me.CMB_SprinklerPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SprinklerPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SprinklerPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SprinklerPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SprinklerPressureUnits.Location = New System.Drawing.Point(486, 214)
		Me.CMB_SprinklerPressureUnits.Name = "CMB_SprinklerPressureUnits"
		Me.CMB_SprinklerPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SprinklerPressureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_SprinklerPressureUnits.TabIndex = 14
		'
		'FRM_Geometry
		'
		Me.FRM_Geometry.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Geometry.Controls.Add(Me.OPT_Geometry_Sparger)
		Me.FRM_Geometry.Controls.Add(Me.OPT_Geometry_SprayNozzle)
		Me.FRM_Geometry.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Geometry.Location = New System.Drawing.Point(237, 8)
		Me.FRM_Geometry.Name = "FRM_Geometry"
		Me.FRM_Geometry.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Geometry.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Geometry.Size = New System.Drawing.Size(116, 104)
		Me.FRM_Geometry.TabIndex = 1
		Me.FRM_Geometry.TabStop = False
		Me.FRM_Geometry.Text = "Geometry"
		'
		'OPT_Geometry_Sparger
		'
		Me.OPT_Geometry_Sparger.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Geometry_Sparger.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Geometry_Sparger.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Geometry_Sparger.Location = New System.Drawing.Point(16, 37)
		Me.OPT_Geometry_Sparger.Name = "OPT_Geometry_Sparger"
		Me.OPT_Geometry_Sparger.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Geometry_Sparger.Size = New System.Drawing.Size(99, 19)
		Me.OPT_Geometry_Sparger.TabIndex = 1
		Me.OPT_Geometry_Sparger.TabStop = True
		Me.OPT_Geometry_Sparger.Tag = "1"
		Me.OPT_Geometry_Sparger.Text = "Spar&ger"
		Me.OPT_Geometry_Sparger.UseVisualStyleBackColor = False
		'
		'OPT_Geometry_SprayNozzle
		'
		Me.OPT_Geometry_SprayNozzle.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Geometry_SprayNozzle.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Geometry_SprayNozzle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Geometry_SprayNozzle.Location = New System.Drawing.Point(16, 19)
		Me.OPT_Geometry_SprayNozzle.Name = "OPT_Geometry_SprayNozzle"
		Me.OPT_Geometry_SprayNozzle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Geometry_SprayNozzle.Size = New System.Drawing.Size(97, 19)
		Me.OPT_Geometry_SprayNozzle.TabIndex = 0
		Me.OPT_Geometry_SprayNozzle.TabStop = True
		Me.OPT_Geometry_SprayNozzle.Tag = "0"
		Me.OPT_Geometry_SprayNozzle.Text = "Spray No&zzle"
		Me.OPT_Geometry_SprayNozzle.UseVisualStyleBackColor = False
		'
		'FRM_ExitValve
		'
		Me.FRM_ExitValve.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_ExitValve.Controls.Add(Me.CMB_BackTemperatureUnits)
		Me.FRM_ExitValve.Controls.Add(Me.TXT_BackTemperature)
		Me.FRM_ExitValve.Controls.Add(Me.TXT_BackPressure)
		Me.FRM_ExitValve.Controls.Add(Me.CMB_BackPressureUnits)
		Me.FRM_ExitValve.Controls.Add(Me.OPT_BackPressureType_Head)
		Me.FRM_ExitValve.Controls.Add(Me.OPT_BackPressureType_Pressure)
		Me.FRM_ExitValve.Controls.Add(Me.LBL_BackPressure)
		Me.FRM_ExitValve.Controls.Add(Me.LBL_BackTemperature)
		Me.FRM_ExitValve.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_ExitValve.Location = New System.Drawing.Point(14, 118)
		Me.FRM_ExitValve.Name = "FRM_ExitValve"
		Me.FRM_ExitValve.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_ExitValve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_ExitValve.Size = New System.Drawing.Size(336, 86)
		Me.FRM_ExitValve.TabIndex = 2
		Me.FRM_ExitValve.TabStop = False
		Me.FRM_ExitValve.Text = "Exit Properties"
		'
		'CMB_BackTemperatureUnits
		'
		Me.CMB_BackTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_BackTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_BackTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_BackTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_BackTemperatureUnits.Location = New System.Drawing.Point(202, 59)
		Me.CMB_BackTemperatureUnits.Name = "CMB_BackTemperatureUnits"
		Me.CMB_BackTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_BackTemperatureUnits.Size = New System.Drawing.Size(105, 21)
		Me.CMB_BackTemperatureUnits.TabIndex = 7
		'
		'TXT_BackTemperature
		'
		Me.TXT_BackTemperature.AcceptsReturn = True
		Me.TXT_BackTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_BackTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_BackTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_BackTemperature.Location = New System.Drawing.Point(127, 59)
		Me.TXT_BackTemperature.MaxLength = 0
		Me.TXT_BackTemperature.Name = "TXT_BackTemperature"
		Me.TXT_BackTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_BackTemperature.Size = New System.Drawing.Size(67, 20)
		Me.TXT_BackTemperature.TabIndex = 6
		'
		'TXT_BackPressure
		'
		Me.TXT_BackPressure.AcceptsReturn = True
		Me.TXT_BackPressure.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_BackPressure.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_BackPressure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_BackPressure.Location = New System.Drawing.Point(127, 36)
		Me.TXT_BackPressure.MaxLength = 0
		Me.TXT_BackPressure.Name = "TXT_BackPressure"
		Me.TXT_BackPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_BackPressure.Size = New System.Drawing.Size(67, 20)
		Me.TXT_BackPressure.TabIndex = 3
		'
		'CMB_BackPressureUnits
		'
		Me.CMB_BackPressureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_BackPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_BackPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_BackPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_BackPressureUnits.Location = New System.Drawing.Point(202, 36)
		Me.CMB_BackPressureUnits.Name = "CMB_BackPressureUnits"
		Me.CMB_BackPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_BackPressureUnits.Size = New System.Drawing.Size(105, 21)
		Me.CMB_BackPressureUnits.TabIndex = 4
		'
		'OPT_BackPressureType_Head
		'
		Me.OPT_BackPressureType_Head.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_BackPressureType_Head.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_BackPressureType_Head.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_BackPressureType_Head.Location = New System.Drawing.Point(16, 16)
		Me.OPT_BackPressureType_Head.Name = "OPT_BackPressureType_Head"
		Me.OPT_BackPressureType_Head.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_BackPressureType_Head.Size = New System.Drawing.Size(82, 19)
		Me.OPT_BackPressureType_Head.TabIndex = 0
		Me.OPT_BackPressureType_Head.TabStop = True
		Me.OPT_BackPressureType_Head.Tag = "0"
		Me.OPT_BackPressureType_Head.Text = "Hea&d (HGL)"
		Me.OPT_BackPressureType_Head.UseVisualStyleBackColor = False
		'
		'OPT_BackPressureType_Pressure
		'
		Me.OPT_BackPressureType_Pressure.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_BackPressureType_Pressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_BackPressureType_Pressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_BackPressureType_Pressure.Location = New System.Drawing.Point(110, 16)
		Me.OPT_BackPressureType_Pressure.Name = "OPT_BackPressureType_Pressure"
		Me.OPT_BackPressureType_Pressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_BackPressureType_Pressure.Size = New System.Drawing.Size(79, 19)
		Me.OPT_BackPressureType_Pressure.TabIndex = 1
		Me.OPT_BackPressureType_Pressure.TabStop = True
		Me.OPT_BackPressureType_Pressure.Tag = "1"
		Me.OPT_BackPressureType_Pressure.Text = "Pressu&re"
		Me.OPT_BackPressureType_Pressure.UseVisualStyleBackColor = False
		'
		'LBL_BackPressure
		'
		Me.LBL_BackPressure.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_BackPressure.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_BackPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_BackPressure.Location = New System.Drawing.Point(31, 40)
		Me.LBL_BackPressure.Name = "LBL_BackPressure"
		Me.LBL_BackPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_BackPressure.Size = New System.Drawing.Size(113, 16)
		Me.LBL_BackPressure.TabIndex = 2
		Me.LBL_BackPressure.Text = "E&xit Pressure:"
		'
		'LBL_BackTemperature
		'
		Me.LBL_BackTemperature.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_BackTemperature.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_BackTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_BackTemperature.Location = New System.Drawing.Point(31, 61)
		Me.LBL_BackTemperature.Name = "LBL_BackTemperature"
		Me.LBL_BackTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_BackTemperature.Size = New System.Drawing.Size(121, 16)
		Me.LBL_BackTemperature.TabIndex = 5
		Me.LBL_BackTemperature.Text = "Exit Temperat&ure:"
		'
		'TXT_SpargerHoles
		'
		Me.TXT_SpargerHoles.AcceptsReturn = True
		Me.TXT_SpargerHoles.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_SpargerHoles.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_SpargerHoles.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_SpargerHoles.Location = New System.Drawing.Point(216, 260)
		Me.TXT_SpargerHoles.MaxLength = 0
		Me.TXT_SpargerHoles.Name = "TXT_SpargerHoles"
		Me.TXT_SpargerHoles.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_SpargerHoles.Size = New System.Drawing.Size(67, 20)
		Me.TXT_SpargerHoles.TabIndex = 11
		'
		'TXT_Loss
		'
		Me.TXT_Loss.AcceptsReturn = True
		Me.TXT_Loss.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Loss.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Loss.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Loss.Location = New System.Drawing.Point(216, 214)
		Me.TXT_Loss.MaxLength = 0
		Me.TXT_Loss.Name = "TXT_Loss"
		Me.TXT_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Loss.Size = New System.Drawing.Size(67, 20)
		Me.TXT_Loss.TabIndex = 7
		'
		'TXT_FlowArea
		'
		Me.TXT_FlowArea.AcceptsReturn = True
		Me.TXT_FlowArea.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_FlowArea.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_FlowArea.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_FlowArea.Location = New System.Drawing.Point(216, 237)
		Me.TXT_FlowArea.MaxLength = 0
		Me.TXT_FlowArea.Name = "TXT_FlowArea"
		Me.TXT_FlowArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_FlowArea.Size = New System.Drawing.Size(67, 20)
		Me.TXT_FlowArea.TabIndex = 9
		'
		'CMB_FlowAreaUnits
		'
		Me.CMB_FlowAreaUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FlowAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FlowAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FlowAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FlowAreaUnits.Location = New System.Drawing.Point(291, 237)
		Me.CMB_FlowAreaUnits.Name = "CMB_FlowAreaUnits"
		Me.CMB_FlowAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FlowAreaUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_FlowAreaUnits.TabIndex = 10
		'
		'FRM_LossModel
		'
		Me.FRM_LossModel.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_LossModel.Controls.Add(Me.BTN_Constants)
		Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_KFireSprinkler)
		Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_CdSpray)
		Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_ResistanceCurve)
		Me.FRM_LossModel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_LossModel.Location = New System.Drawing.Point(14, 8)
		Me.FRM_LossModel.Name = "FRM_LossModel"
		Me.FRM_LossModel.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_LossModel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_LossModel.Size = New System.Drawing.Size(212, 104)
		Me.FRM_LossModel.TabIndex = 0
		Me.FRM_LossModel.TabStop = False
		Me.FRM_LossModel.Text = "Loss Model"
		'
		'BTN_Constants
		'
		Me.BTN_Constants.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Constants.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Constants.Enabled = False
		Me.BTN_Constants.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Constants.Location = New System.Drawing.Point(12, 80)
		Me.BTN_Constants.Name = "BTN_Constants"
		Me.BTN_Constants.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Constants.Size = New System.Drawing.Size(108, 21)
		Me.BTN_Constants.TabIndex = 3
		Me.BTN_Constants.Text = "&Enter Curve Data..."
		Me.BTN_Constants.UseVisualStyleBackColor = False
		'
		'OPT_Loss_KFireSprinkler
		'
		Me.OPT_Loss_KFireSprinkler.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_KFireSprinkler.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_KFireSprinkler.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_KFireSprinkler.Location = New System.Drawing.Point(12, 37)
		Me.OPT_Loss_KFireSprinkler.Name = "OPT_Loss_KFireSprinkler"
		Me.OPT_Loss_KFireSprinkler.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_KFireSprinkler.Size = New System.Drawing.Size(182, 19)
		Me.OPT_Loss_KFireSprinkler.TabIndex = 1
		Me.OPT_Loss_KFireSprinkler.TabStop = True
		Me.OPT_Loss_KFireSprinkler.Tag = "1"
		Me.OPT_Loss_KFireSprinkler.Text = "&K (Fire Sprinkler)"
		Me.OPT_Loss_KFireSprinkler.UseVisualStyleBackColor = False
		'
		'OPT_Loss_CdSpray
		'
		Me.OPT_Loss_CdSpray.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_CdSpray.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_CdSpray.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_CdSpray.Location = New System.Drawing.Point(12, 18)
		Me.OPT_Loss_CdSpray.Name = "OPT_Loss_CdSpray"
		Me.OPT_Loss_CdSpray.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_CdSpray.Size = New System.Drawing.Size(182, 19)
		Me.OPT_Loss_CdSpray.TabIndex = 0
		Me.OPT_Loss_CdSpray.TabStop = True
		Me.OPT_Loss_CdSpray.Tag = "0"
		Me.OPT_Loss_CdSpray.Text = "Cd &Spray (Discharge Coefficient)"
		Me.OPT_Loss_CdSpray.UseVisualStyleBackColor = False
		'
		'OPT_Loss_ResistanceCurve
		'
		Me.OPT_Loss_ResistanceCurve.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_Loss_ResistanceCurve.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_Loss_ResistanceCurve.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_Loss_ResistanceCurve.Location = New System.Drawing.Point(12, 57)
		Me.OPT_Loss_ResistanceCurve.Name = "OPT_Loss_ResistanceCurve"
		Me.OPT_Loss_ResistanceCurve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_Loss_ResistanceCurve.Size = New System.Drawing.Size(137, 19)
		Me.OPT_Loss_ResistanceCurve.TabIndex = 2
		Me.OPT_Loss_ResistanceCurve.TabStop = True
		Me.OPT_Loss_ResistanceCurve.Tag = "3"
		Me.OPT_Loss_ResistanceCurve.Text = "Resistance Cur&ve"
		Me.OPT_Loss_ResistanceCurve.UseVisualStyleBackColor = False
		'
		'CMB_SprinklerFlowUnits
		'
		Me.CMB_SprinklerFlowUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SprinklerFlowUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SprinklerFlowUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SprinklerFlowUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SprinklerFlowUnits.Location = New System.Drawing.Point(291, 214)
		Me.CMB_SprinklerFlowUnits.Name = "CMB_SprinklerFlowUnits"
		Me.CMB_SprinklerFlowUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_SprinklerFlowUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_SprinklerFlowUnits.TabIndex = 8
		'
		'TAB_Curve
		'
		Me.TAB_Curve.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.TAB_Curve.Controls.Add(Me.TAB_Curve_Graph)
		Me.TAB_Curve.Controls.Add(Me.TAB_Curve_ParametersAndConstants)
		Me.TAB_Curve.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
		Me.TAB_Curve.ImageList = Nothing
		Me.TAB_Curve.Location = New System.Drawing.Point(408, 11)
		Me.TAB_Curve.Name = "TAB_Curve"
		Me.TAB_Curve.SelectedIndex = 0
		Me.TAB_Curve.SelectedTab = Me.TAB_Curve_Graph
		Me.TAB_Curve.SelectedTabPage = Me.TAB_Curve_Graph
		Me.TAB_Curve.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Curve.ShowTabs = True
		Me.TAB_Curve.Size = New System.Drawing.Size(356, 245)
		Me.TAB_Curve.TabIndex = 12
		Me.TAB_Curve.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Curve_Graph, Me.TAB_Curve_ParametersAndConstants})
		Me.TAB_Curve.TabsSpacing = 0
		'
		'TAB_Curve_Graph
		'
		Me.TAB_Curve_Graph.Controls.Add(Me.Panel1)
		Me.TAB_Curve_Graph.Name = "TAB_Curve_Graph"
		Me.TAB_Curve_Graph.Size = New System.Drawing.Size(354, 220)
		Me.TAB_Curve_Graph.TabVisible = True
		Me.TAB_Curve_Graph.Text = "Graph"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Panel1.Controls.Add(Me.GRA_Curve)
		Me.Panel1.Controls.Add(Me.LBL_MaxAxis)
		Me.Panel1.Controls.Add(Me.TXT_MaxAxisValue)
		Me.Panel1.Controls.Add(Me.BTN_UpdateGraph)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(354, 220)
		Me.Panel1.TabIndex = 15
		'
		'GRA_Curve
		'
		Me.GRA_Curve.AutoLayout = False
		Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
		Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.None
		CType(Me.GRA_Curve.Legend, DevExpress.XtraCharts.ChartElementNamed).Name = "Default Legend"
		Me.GRA_Curve.Location = New System.Drawing.Point(6, 34)
		Me.GRA_Curve.Name = "GRA_Curve"
		Me.GRA_Curve.SeriesSerializable = New DevExpress.XtraCharts.Series(-1) {}
		Me.GRA_Curve.Size = New System.Drawing.Size(327, 180)
		Me.GRA_Curve.TabIndex = 3
		ChartTitle1.Text = ""
		ChartTitle1.TitleID = 0
		Me.GRA_Curve.Titles.AddRange(New DevExpress.XtraCharts.ChartTitle() {ChartTitle1})
		'
		'LBL_MaxAxis
		'
		Me.LBL_MaxAxis.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_MaxAxis.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_MaxAxis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_MaxAxis.Location = New System.Drawing.Point(14, 8)
		Me.LBL_MaxAxis.Name = "LBL_MaxAxis"
		Me.LBL_MaxAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_MaxAxis.Size = New System.Drawing.Size(101, 13)
		Me.LBL_MaxAxis.TabIndex = 0
		Me.LBL_MaxAxis.Text = "Max X-Axis Value:"
		Me.LBL_MaxAxis.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'TXT_MaxAxisValue
		'
		Me.TXT_MaxAxisValue.AcceptsReturn = True
		Me.TXT_MaxAxisValue.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_MaxAxisValue.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_MaxAxisValue.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_MaxAxisValue.Location = New System.Drawing.Point(121, 7)
		Me.TXT_MaxAxisValue.MaxLength = 0
		Me.TXT_MaxAxisValue.Name = "TXT_MaxAxisValue"
		Me.TXT_MaxAxisValue.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_MaxAxisValue.Size = New System.Drawing.Size(61, 20)
		Me.TXT_MaxAxisValue.TabIndex = 1
		'
		'BTN_UpdateGraph
		'
		Me.BTN_UpdateGraph.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_UpdateGraph.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_UpdateGraph.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_UpdateGraph.Location = New System.Drawing.Point(190, 6)
		Me.BTN_UpdateGraph.Name = "BTN_UpdateGraph"
		Me.BTN_UpdateGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_UpdateGraph.Size = New System.Drawing.Size(110, 22)
		Me.BTN_UpdateGraph.TabIndex = 2
		Me.BTN_UpdateGraph.Text = "Update Graph"
		Me.BTN_UpdateGraph.UseVisualStyleBackColor = False
		'
		'TAB_Curve_ParametersAndConstants
		'
		Me.TAB_Curve_ParametersAndConstants.Controls.Add(Me.Panel2)
		Me.TAB_Curve_ParametersAndConstants.Name = "TAB_Curve_ParametersAndConstants"
		Me.TAB_Curve_ParametersAndConstants.Size = New System.Drawing.Size(354, 220)
		Me.TAB_Curve_ParametersAndConstants.TabVisible = True
		Me.TAB_Curve_ParametersAndConstants.Text = "Parameters and Constants"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.SystemColors.Control
		Me.Panel2.Controls.Add(Me.GRD_Constants)
		Me.Panel2.Controls.Add(Me.IMG_Equation)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(0, 0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(354, 220)
		Me.Panel2.TabIndex = 15
		'
		'GRD_Constants
		'
		Me.GRD_Constants.Cols = 2
		Me.GRD_Constants.ColumnInfo = "2,1,0,0,0,110,Columns:"
		Me.GRD_Constants.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_Constants.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_Constants.ExtendLastCol = True
		Me.GRD_Constants.FixedRows = 0
		Me.GRD_Constants.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GRD_Constants.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_Constants.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_Constants.Location = New System.Drawing.Point(5, 41)
		Me.GRD_Constants.Name = "GRD_Constants"
		Me.GRD_Constants.NodeClosedPicture = Nothing
		Me.GRD_Constants.NodeOpenPicture = Nothing
		Me.GRD_Constants.OutlineCol = -1
		Me.GRD_Constants.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
		Me.GRD_Constants.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_Constants.Size = New System.Drawing.Size(290, 162)
		Me.GRD_Constants.TabIndex = 0
		Me.GRD_Constants.TreeColor = System.Drawing.Color.DarkGray
		'
		'IMG_Equation
		'
		Me.IMG_Equation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Equation.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Equation.Location = New System.Drawing.Point(5, 6)
		Me.IMG_Equation.Name = "IMG_Equation"
		Me.IMG_Equation.Size = New System.Drawing.Size(162, 22)
		Me.IMG_Equation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.IMG_Equation.TabIndex = 50
		Me.IMG_Equation.TabStop = False
		'
		'FRM_RestrictedArea
		'
		Me.FRM_RestrictedArea.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_RestrictedArea.Controls.Add(Me.TXT_RestrictedArea)
		Me.FRM_RestrictedArea.Controls.Add(Me.CMB_RestrictedAreaUnits)
		Me.FRM_RestrictedArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_RestrictedArea.Location = New System.Drawing.Point(15, 257)
		Me.FRM_RestrictedArea.Name = "FRM_RestrictedArea"
		Me.FRM_RestrictedArea.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_RestrictedArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_RestrictedArea.Size = New System.Drawing.Size(186, 56)
		Me.FRM_RestrictedArea.TabIndex = 5
		Me.FRM_RestrictedArea.TabStop = False
		Me.FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - optional)"
		'
		'TXT_RestrictedArea
		'
		Me.TXT_RestrictedArea.AcceptsReturn = True
		Me.TXT_RestrictedArea.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_RestrictedArea.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_RestrictedArea.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_RestrictedArea.Location = New System.Drawing.Point(13, 25)
		Me.TXT_RestrictedArea.MaxLength = 0
		Me.TXT_RestrictedArea.Name = "TXT_RestrictedArea"
		Me.TXT_RestrictedArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_RestrictedArea.Size = New System.Drawing.Size(54, 20)
		Me.TXT_RestrictedArea.TabIndex = 0
		'
		'CMB_RestrictedAreaUnits
		'
		Me.CMB_RestrictedAreaUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_RestrictedAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_RestrictedAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_RestrictedAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_RestrictedAreaUnits.Location = New System.Drawing.Point(71, 25)
		Me.CMB_RestrictedAreaUnits.Name = "CMB_RestrictedAreaUnits"
		Me.CMB_RestrictedAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_RestrictedAreaUnits.Size = New System.Drawing.Size(87, 21)
		Me.CMB_RestrictedAreaUnits.TabIndex = 1
		'
		'LBL_Sparger
		'
		Me.LBL_Sparger.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Sparger.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Sparger.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Sparger.Location = New System.Drawing.Point(15, 263)
		Me.LBL_Sparger.Name = "LBL_Sparger"
		Me.LBL_Sparger.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Sparger.Size = New System.Drawing.Size(168, 18)
		Me.LBL_Sparger.TabIndex = 6
		Me.LBL_Sparger.Text = "&Number of Sparger Holes:"
		'
		'LBL_Loss
		'
		Me.LBL_Loss.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Loss.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Loss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Loss.Location = New System.Drawing.Point(15, 217)
		Me.LBL_Loss.Name = "LBL_Loss"
		Me.LBL_Loss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Loss.Size = New System.Drawing.Size(168, 18)
		Me.LBL_Loss.TabIndex = 3
		Me.LBL_Loss.Text = "Cd (Discharge Coe&fficient):"
		'
		'LBL_FlowArea
		'
		Me.LBL_FlowArea.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_FlowArea.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_FlowArea.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_FlowArea.Location = New System.Drawing.Point(15, 240)
		Me.LBL_FlowArea.Name = "LBL_FlowArea"
		Me.LBL_FlowArea.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_FlowArea.Size = New System.Drawing.Size(184, 18)
		Me.LBL_FlowArea.TabIndex = 4
		Me.LBL_FlowArea.Text = "Discharge Flo&w Area:"
		'
		'LBL_SprinklerPer
		'
		Me.LBL_SprinklerPer.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_SprinklerPer.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_SprinklerPer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_SprinklerPer.Location = New System.Drawing.Point(384, 217)
		Me.LBL_SprinklerPer.Name = "LBL_SprinklerPer"
		Me.LBL_SprinklerPer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_SprinklerPer.Size = New System.Drawing.Size(109, 19)
		Me.LBL_SprinklerPer.TabIndex = 13
		Me.LBL_SprinklerPer.Text = "per square root of"
		Me.LBL_SprinklerPer.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'TAB_PipeLosses
		'
		Me.TAB_PipeLosses.Controls.Add(Me._FRM_TabFolder_1)
		Me.TAB_PipeLosses.Name = "TAB_PipeLosses"
		Me.TAB_PipeLosses.Size = New System.Drawing.Size(774, 450)
		Me.TAB_PipeLosses.TabVisible = True
		Me.TAB_PipeLosses.Text = "Pip&e Losses"
		'
		'_FRM_TabFolder_1
		'
		Me._FRM_TabFolder_1.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_1.Controls.Add(Me.CMB_ElevDeltaUnits)
		Me._FRM_TabFolder_1.Controls.Add(Me.BTN_MakePipesSame)
		Me._FRM_TabFolder_1.Controls.Add(Me.GRD_PipeData)
		Me._FRM_TabFolder_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_1.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
		Me._FRM_TabFolder_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_1.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_1.TabIndex = 0
		Me._FRM_TabFolder_1.Text = "Frame1"
		'
		'CMB_ElevDeltaUnits
		'
		Me.CMB_ElevDeltaUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ElevDeltaUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ElevDeltaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ElevDeltaUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ElevDeltaUnits.Location = New System.Drawing.Point(192, 132)
		Me.CMB_ElevDeltaUnits.Name = "CMB_ElevDeltaUnits"
		Me.CMB_ElevDeltaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ElevDeltaUnits.Size = New System.Drawing.Size(91, 21)
		Me.CMB_ElevDeltaUnits.TabIndex = 2
		'
		'BTN_MakePipesSame
		'
		Me.BTN_MakePipesSame.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_MakePipesSame.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_MakePipesSame.Enabled = False
		Me.BTN_MakePipesSame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_MakePipesSame.Location = New System.Drawing.Point(17, 132)
		Me.BTN_MakePipesSame.Name = "BTN_MakePipesSame"
		Me.BTN_MakePipesSame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_MakePipesSame.Size = New System.Drawing.Size(169, 21)
		Me.BTN_MakePipesSame.TabIndex = 1
		Me.BTN_MakePipesSame.Text = "Make All Pipes Same &K Factor"
		Me.BTN_MakePipesSame.UseVisualStyleBackColor = False
		'
		'GRD_PipeData
		'
		Me.GRD_PipeData.Cols = 5
		Me.GRD_PipeData.ColumnInfo = "5,1,0,0,0,110,Columns:"
		Me.GRD_PipeData.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_PipeData.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_PipeData.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GRD_PipeData.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_PipeData.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_PipeData.Location = New System.Drawing.Point(17, 17)
		Me.GRD_PipeData.Name = "GRD_PipeData"
		Me.GRD_PipeData.NodeClosedPicture = Nothing
		Me.GRD_PipeData.NodeOpenPicture = Nothing
		Me.GRD_PipeData.OutlineCol = -1
		Me.GRD_PipeData.Rows = 2
		Me.GRD_PipeData.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_PipeData.Size = New System.Drawing.Size(739, 109)
		Me.GRD_PipeData.TabIndex = 0
		Me.GRD_PipeData.TreeColor = System.Drawing.Color.DarkGray
		'
		'TAB_Transient
		'
		Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_2)
		Me.TAB_Transient.Name = "TAB_Transient"
		Me.TAB_Transient.Size = New System.Drawing.Size(774, 450)
		Me.TAB_Transient.TabVisible = True
		Me.TAB_Transient.Text = "&Transient"
		'
		'_FRM_TabFolder_2
		'
		Me._FRM_TabFolder_2.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_ApplyTransient)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Event)
		Me._FRM_TabFolder_2.Controls.Add(Me.FRM_TransientData)
		Me._FRM_TabFolder_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_2.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_2.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
		Me._FRM_TabFolder_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_2.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_2.TabIndex = 0
		Me._FRM_TabFolder_2.Text = "Frame1"
		'
		'FRM_ApplyTransient
		'
		Me.FRM_ApplyTransient.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
		Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
		Me.FRM_ApplyTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_ApplyTransient.Location = New System.Drawing.Point(11, 16)
		Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
		Me.FRM_ApplyTransient.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_ApplyTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_ApplyTransient.Size = New System.Drawing.Size(330, 63)
		Me.FRM_ApplyTransient.TabIndex = 0
		Me.FRM_ApplyTransient.TabStop = False
		Me.FRM_ApplyTransient.Text = "Transient Special Condition"
		'
		'OPT_ApplyTransient_None
		'
		Me.OPT_ApplyTransient_None.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_ApplyTransient_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_ApplyTransient_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(11, 17)
		Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
		Me.OPT_ApplyTransient_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(121, 19)
		Me.OPT_ApplyTransient_None.TabIndex = 0
		Me.OPT_ApplyTransient_None.TabStop = True
		Me.OPT_ApplyTransient_None.Tag = "0"
		Me.OPT_ApplyTransient_None.Text = "&None"
		Me.OPT_ApplyTransient_None.UseVisualStyleBackColor = False
		'
		'OPT_ApplyTransient_Ignore
		'
		Me.OPT_ApplyTransient_Ignore.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_ApplyTransient_Ignore.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_ApplyTransient_Ignore.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(11, 36)
		Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
		Me.OPT_ApplyTransient_Ignore.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(129, 19)
		Me.OPT_ApplyTransient_Ignore.TabIndex = 1
		Me.OPT_ApplyTransient_Ignore.TabStop = True
		Me.OPT_ApplyTransient_Ignore.Tag = "1"
		Me.OPT_ApplyTransient_Ignore.Text = "I&gnore Transient Data"
		Me.OPT_ApplyTransient_Ignore.UseVisualStyleBackColor = False
		'
		'FRM_Event
		'
		Me.FRM_Event.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualCyclic)
		Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Time)
		Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Single)
		Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualSequential)
		Me.FRM_Event.Controls.Add(Me.TAB_Event)
		Me.FRM_Event.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Event.Location = New System.Drawing.Point(11, 83)
		Me.FRM_Event.Name = "FRM_Event"
		Me.FRM_Event.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Event.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Event.Size = New System.Drawing.Size(330, 354)
		Me.FRM_Event.TabIndex = 1
		Me.FRM_Event.TabStop = False
		Me.FRM_Event.Text = "Initiation of Transient"
		'
		'OPT_StartTransient_DualCyclic
		'
		Me.OPT_StartTransient_DualCyclic.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_StartTransient_DualCyclic.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_StartTransient_DualCyclic.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_StartTransient_DualCyclic.Location = New System.Drawing.Point(118, 18)
		Me.OPT_StartTransient_DualCyclic.Name = "OPT_StartTransient_DualCyclic"
		Me.OPT_StartTransient_DualCyclic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_StartTransient_DualCyclic.Size = New System.Drawing.Size(153, 19)
		Me.OPT_StartTransient_DualCyclic.TabIndex = 1
		Me.OPT_StartTransient_DualCyclic.TabStop = True
		Me.OPT_StartTransient_DualCyclic.Tag = "2"
		Me.OPT_StartTransient_DualCyclic.Text = "Dual Event C&yclic"
		Me.OPT_StartTransient_DualCyclic.UseVisualStyleBackColor = False
		'
		'OPT_StartTransient_Time
		'
		Me.OPT_StartTransient_Time.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_StartTransient_Time.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_StartTransient_Time.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_StartTransient_Time.Location = New System.Drawing.Point(22, 18)
		Me.OPT_StartTransient_Time.Name = "OPT_StartTransient_Time"
		Me.OPT_StartTransient_Time.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_StartTransient_Time.Size = New System.Drawing.Size(49, 19)
		Me.OPT_StartTransient_Time.TabIndex = 0
		Me.OPT_StartTransient_Time.TabStop = True
		Me.OPT_StartTransient_Time.Tag = "0"
		Me.OPT_StartTransient_Time.Text = "T&ime"
		Me.OPT_StartTransient_Time.UseVisualStyleBackColor = False
		'
		'OPT_StartTransient_Single
		'
		Me.OPT_StartTransient_Single.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_StartTransient_Single.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_StartTransient_Single.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(22, 36)
		Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
		Me.OPT_StartTransient_Single.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(89, 19)
		Me.OPT_StartTransient_Single.TabIndex = 2
		Me.OPT_StartTransient_Single.TabStop = True
		Me.OPT_StartTransient_Single.Tag = "1"
		Me.OPT_StartTransient_Single.Text = "&Single Event"
		Me.OPT_StartTransient_Single.UseVisualStyleBackColor = False
		'
		'OPT_StartTransient_DualSequential
		'
		Me.OPT_StartTransient_DualSequential.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_StartTransient_DualSequential.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_StartTransient_DualSequential.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_StartTransient_DualSequential.Location = New System.Drawing.Point(118, 36)
		Me.OPT_StartTransient_DualSequential.Name = "OPT_StartTransient_DualSequential"
		Me.OPT_StartTransient_DualSequential.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_StartTransient_DualSequential.Size = New System.Drawing.Size(137, 19)
		Me.OPT_StartTransient_DualSequential.TabIndex = 3
		Me.OPT_StartTransient_DualSequential.TabStop = True
		Me.OPT_StartTransient_DualSequential.Tag = "3"
		Me.OPT_StartTransient_DualSequential.Text = "Dual Event Se&quential"
		Me.OPT_StartTransient_DualSequential.UseVisualStyleBackColor = False
		'
		'TAB_Event
		'
		Me.TAB_Event.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.TAB_Event.Controls.Add(Me.TAB_Event_FirstEvent)
		Me.TAB_Event.Controls.Add(Me.TAB_Event_SecondEvent)
		Me.TAB_Event.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
		Me.TAB_Event.ImageList = Nothing
		Me.TAB_Event.Location = New System.Drawing.Point(16, 60)
		Me.TAB_Event.Name = "TAB_Event"
		Me.TAB_Event.SelectedIndex = 0
		Me.TAB_Event.SelectedTab = Me.TAB_Event_FirstEvent
		Me.TAB_Event.SelectedTabPage = Me.TAB_Event_FirstEvent
		Me.TAB_Event.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Event.ShowTabs = True
		Me.TAB_Event.Size = New System.Drawing.Size(298, 291)
		Me.TAB_Event.TabIndex = 4
		Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
		Me.TAB_Event.TabsSpacing = 0
		'
		'TAB_Event_FirstEvent
		'
		Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
		Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
		Me.TAB_Event_FirstEvent.Size = New System.Drawing.Size(296, 266)
		Me.TAB_Event_FirstEvent.TabVisible = True
		Me.TAB_Event_FirstEvent.Text = "First Event"
		'
		'FRM_EventTab_FirstEvent
		'
		Me.FRM_EventTab_FirstEvent.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventParameter_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventValueUnits_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.TXT_EventValue_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstLocation_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstObject_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondLocation_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondObject_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventOperator_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventParameter_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventValue_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventFirstObject_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventSecondObject_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_Operator_FirstEvent)
		Me.FRM_EventTab_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_EventTab_FirstEvent.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FRM_EventTab_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(0, 0)
		Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
		Me.FRM_EventTab_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(296, 266)
		Me.FRM_EventTab_FirstEvent.TabIndex = 0
		'
		'CMB_EventParameter_FirstEvent
		'
		Me.CMB_EventParameter_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventParameter_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(86, 13)
		Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
		Me.CMB_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(201, 21)
		Me.CMB_EventParameter_FirstEvent.Sorted = True
		Me.CMB_EventParameter_FirstEvent.TabIndex = 1
		'
		'CMB_EventValueUnits_FirstEvent
		'
		Me.CMB_EventValueUnits_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventValueUnits_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventValueUnits_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventValueUnits_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(140, 61)
		Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
		Me.CMB_EventValueUnits_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(112, 21)
		Me.CMB_EventValueUnits_FirstEvent.TabIndex = 6
		'
		'TXT_EventValue_FirstEvent
		'
		Me.TXT_EventValue_FirstEvent.AcceptsReturn = True
		Me.TXT_EventValue_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(86, 61)
		Me.TXT_EventValue_FirstEvent.MaxLength = 0
		Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
		Me.TXT_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(51, 20)
		Me.TXT_EventValue_FirstEvent.TabIndex = 5
		'
		'CMB_EventFirstLocation_FirstEvent
		'
		Me.CMB_EventFirstLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventFirstLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventFirstLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventFirstLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(204, 86)
		Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
		Me.CMB_EventFirstLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
		Me.CMB_EventFirstLocation_FirstEvent.TabIndex = 9
		'
		'CMB_EventFirstObject_FirstEvent
		'
		Me.CMB_EventFirstObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventFirstObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(86, 86)
		Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
		Me.CMB_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
		Me.CMB_EventFirstObject_FirstEvent.TabIndex = 8
		'
		'CMB_EventSecondLocation_FirstEvent
		'
		Me.CMB_EventSecondLocation_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventSecondLocation_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventSecondLocation_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventSecondLocation_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(204, 111)
		Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
		Me.CMB_EventSecondLocation_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(83, 21)
		Me.CMB_EventSecondLocation_FirstEvent.TabIndex = 12
		'
		'CMB_EventSecondObject_FirstEvent
		'
		Me.CMB_EventSecondObject_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventSecondObject_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(86, 111)
		Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
		Me.CMB_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(115, 21)
		Me.CMB_EventSecondObject_FirstEvent.TabIndex = 11
		'
		'CMB_EventOperator_FirstEvent
		'
		Me.CMB_EventOperator_FirstEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventOperator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventOperator_FirstEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventOperator_FirstEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(86, 37)
		Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
		Me.CMB_EventOperator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(166, 21)
		Me.CMB_EventOperator_FirstEvent.TabIndex = 3
		'
		'LBL_EventParameter_FirstEvent
		'
		Me.LBL_EventParameter_FirstEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventParameter_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventParameter_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(9, 17)
		Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
		Me.LBL_EventParameter_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(89, 16)
		Me.LBL_EventParameter_FirstEvent.TabIndex = 0
		Me.LBL_EventParameter_FirstEvent.Text = "Event Type:"
		'
		'LBL_EventValue_FirstEvent
		'
		Me.LBL_EventValue_FirstEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventValue_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventValue_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(9, 65)
		Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
		Me.LBL_EventValue_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(65, 16)
		Me.LBL_EventValue_FirstEvent.TabIndex = 4
		Me.LBL_EventValue_FirstEvent.Text = "Value:"
		'
		'LBL_EventFirstObject_FirstEvent
		'
		Me.LBL_EventFirstObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventFirstObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventFirstObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(9, 90)
		Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
		Me.LBL_EventFirstObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(79, 16)
		Me.LBL_EventFirstObject_FirstEvent.TabIndex = 7
		Me.LBL_EventFirstObject_FirstEvent.Text = "Junction:"
		'
		'LBL_EventSecondObject_FirstEvent
		'
		Me.LBL_EventSecondObject_FirstEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventSecondObject_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventSecondObject_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(9, 115)
		Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
		Me.LBL_EventSecondObject_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(77, 16)
		Me.LBL_EventSecondObject_FirstEvent.TabIndex = 10
		Me.LBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
		'
		'LBL_Operator_FirstEvent
		'
		Me.LBL_Operator_FirstEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Operator_FirstEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Operator_FirstEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(9, 41)
		Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
		Me.LBL_Operator_FirstEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(59, 16)
		Me.LBL_Operator_FirstEvent.TabIndex = 2
		Me.LBL_Operator_FirstEvent.Text = "Condition:"
		'
		'TAB_Event_SecondEvent
		'
		Me.TAB_Event_SecondEvent.Controls.Add(Me.FRM_EventTab_SecondEvent)
		Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
		Me.TAB_Event_SecondEvent.Size = New System.Drawing.Size(296, 266)
		Me.TAB_Event_SecondEvent.TabVisible = True
		Me.TAB_Event_SecondEvent.Text = "S&econd Event"
		'
		'FRM_EventTab_SecondEvent
		'
		Me.FRM_EventTab_SecondEvent.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventOperator_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondObject_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondLocation_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstObject_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstLocation_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.TXT_EventValue_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventValueUnits_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventParameter_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_Operator_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventSecondObject_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventFirstObject_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventValue_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventParameter_SecondEvent)
		Me.FRM_EventTab_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_EventTab_SecondEvent.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FRM_EventTab_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_EventTab_SecondEvent.Location = New System.Drawing.Point(0, 0)
		Me.FRM_EventTab_SecondEvent.Name = "FRM_EventTab_SecondEvent"
		Me.FRM_EventTab_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(296, 266)
		Me.FRM_EventTab_SecondEvent.TabIndex = 0
		'
		'CMB_EventOperator_SecondEvent
		'
		Me.CMB_EventOperator_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventOperator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventOperator_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventOperator_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(86, 37)
		Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
		Me.CMB_EventOperator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(166, 21)
		Me.CMB_EventOperator_SecondEvent.TabIndex = 3
		'
		'CMB_EventSecondObject_SecondEvent
		'
		Me.CMB_EventSecondObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventSecondObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(86, 111)
		Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
		Me.CMB_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
		Me.CMB_EventSecondObject_SecondEvent.TabIndex = 11
		'
		'CMB_EventSecondLocation_SecondEvent
		'
		Me.CMB_EventSecondLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventSecondLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventSecondLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventSecondLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(204, 111)
		Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
		Me.CMB_EventSecondLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
		Me.CMB_EventSecondLocation_SecondEvent.TabIndex = 12
		'
		'CMB_EventFirstObject_SecondEvent
		'
		Me.CMB_EventFirstObject_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventFirstObject_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(86, 86)
		Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
		Me.CMB_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(115, 21)
		Me.CMB_EventFirstObject_SecondEvent.TabIndex = 8
		'
		'CMB_EventFirstLocation_SecondEvent
		'
		Me.CMB_EventFirstLocation_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventFirstLocation_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventFirstLocation_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventFirstLocation_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(204, 86)
		Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
		Me.CMB_EventFirstLocation_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(83, 21)
		Me.CMB_EventFirstLocation_SecondEvent.TabIndex = 9
		'
		'TXT_EventValue_SecondEvent
		'
		Me.TXT_EventValue_SecondEvent.AcceptsReturn = True
		Me.TXT_EventValue_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_EventValue_SecondEvent.Location = New System.Drawing.Point(86, 61)
		Me.TXT_EventValue_SecondEvent.MaxLength = 0
		Me.TXT_EventValue_SecondEvent.Name = "TXT_EventValue_SecondEvent"
		Me.TXT_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_EventValue_SecondEvent.Size = New System.Drawing.Size(51, 20)
		Me.TXT_EventValue_SecondEvent.TabIndex = 5
		'
		'CMB_EventValueUnits_SecondEvent
		'
		Me.CMB_EventValueUnits_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventValueUnits_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventValueUnits_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventValueUnits_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(140, 61)
		Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
		Me.CMB_EventValueUnits_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(112, 21)
		Me.CMB_EventValueUnits_SecondEvent.TabIndex = 6
		'
		'CMB_EventParameter_SecondEvent
		'
		Me.CMB_EventParameter_SecondEvent.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_EventParameter_SecondEvent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_EventParameter_SecondEvent.Location = New System.Drawing.Point(86, 13)
		Me.CMB_EventParameter_SecondEvent.Name = "CMB_EventParameter_SecondEvent"
		Me.CMB_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_EventParameter_SecondEvent.Size = New System.Drawing.Size(201, 21)
		Me.CMB_EventParameter_SecondEvent.Sorted = True
		Me.CMB_EventParameter_SecondEvent.TabIndex = 1
		'
		'LBL_Operator_SecondEvent
		'
		Me.LBL_Operator_SecondEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_Operator_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Operator_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(9, 41)
		Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
		Me.LBL_Operator_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(59, 16)
		Me.LBL_Operator_SecondEvent.TabIndex = 2
		Me.LBL_Operator_SecondEvent.Text = "Condition:"
		'
		'LBL_EventSecondObject_SecondEvent
		'
		Me.LBL_EventSecondObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventSecondObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventSecondObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(9, 115)
		Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
		Me.LBL_EventSecondObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(77, 16)
		Me.LBL_EventSecondObject_SecondEvent.TabIndex = 10
		Me.LBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
		'
		'LBL_EventFirstObject_SecondEvent
		'
		Me.LBL_EventFirstObject_SecondEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventFirstObject_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventFirstObject_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(9, 90)
		Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
		Me.LBL_EventFirstObject_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(80, 16)
		Me.LBL_EventFirstObject_SecondEvent.TabIndex = 7
		Me.LBL_EventFirstObject_SecondEvent.Text = "Junction:"
		'
		'LBL_EventValue_SecondEvent
		'
		Me.LBL_EventValue_SecondEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventValue_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventValue_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(9, 65)
		Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
		Me.LBL_EventValue_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(65, 16)
		Me.LBL_EventValue_SecondEvent.TabIndex = 4
		Me.LBL_EventValue_SecondEvent.Text = "Value:"
		'
		'LBL_EventParameter_SecondEvent
		'
		Me.LBL_EventParameter_SecondEvent.BackColor = System.Drawing.Color.Transparent
		Me.LBL_EventParameter_SecondEvent.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_EventParameter_SecondEvent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(9, 17)
		Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
		Me.LBL_EventParameter_SecondEvent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(89, 16)
		Me.LBL_EventParameter_SecondEvent.TabIndex = 0
		Me.LBL_EventParameter_SecondEvent.Text = "Event Type:"
		'
		'FRM_TransientData
		'
		Me.FRM_TransientData.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
		Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
		Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
		Me.FRM_TransientData.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_TransientData.Location = New System.Drawing.Point(351, 16)
		Me.FRM_TransientData.Name = "FRM_TransientData"
		Me.FRM_TransientData.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_TransientData.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_TransientData.Size = New System.Drawing.Size(288, 421)
		Me.FRM_TransientData.TabIndex = 2
		Me.FRM_TransientData.TabStop = False
		Me.FRM_TransientData.Text = "Transient Data"
		'
		'OPT_AbsoluteTransient_Absolute
		'
		Me.OPT_AbsoluteTransient_Absolute.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_AbsoluteTransient_Absolute.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_AbsoluteTransient_Absolute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(16, 17)
		Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
		Me.OPT_AbsoluteTransient_Absolute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(145, 19)
		Me.OPT_AbsoluteTransient_Absolute.TabIndex = 0
		Me.OPT_AbsoluteTransient_Absolute.TabStop = True
		Me.OPT_AbsoluteTransient_Absolute.Tag = "0"
		Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute Val&ues"
		Me.OPT_AbsoluteTransient_Absolute.UseVisualStyleBackColor = False
		'
		'OPT_AbsoluteTransient_Relative
		'
		Me.OPT_AbsoluteTransient_Relative.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_AbsoluteTransient_Relative.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_AbsoluteTransient_Relative.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(16, 36)
		Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
		Me.OPT_AbsoluteTransient_Relative.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(193, 19)
		Me.OPT_AbsoluteTransient_Relative.TabIndex = 1
		Me.OPT_AbsoluteTransient_Relative.TabStop = True
		Me.OPT_AbsoluteTransient_Relative.Tag = "1"
		Me.OPT_AbsoluteTransient_Relative.Text = "Relative To Steady-State Val&ue"
		Me.OPT_AbsoluteTransient_Relative.UseVisualStyleBackColor = False
		'
		'TAB_TransientData
		'
		Me.TAB_TransientData.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_FirstTransient)
		Me.TAB_TransientData.Controls.Add(Me.TAB_TransientData_SecondTransient)
		Me.TAB_TransientData.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
		Me.TAB_TransientData.ImageList = Nothing
		Me.TAB_TransientData.Location = New System.Drawing.Point(10, 59)
		Me.TAB_TransientData.Name = "TAB_TransientData"
		Me.TAB_TransientData.SelectedIndex = 0
		Me.TAB_TransientData.SelectedTab = Me.TAB_TransientData_FirstTransient
		Me.TAB_TransientData.SelectedTabPage = Me.TAB_TransientData_FirstTransient
		Me.TAB_TransientData.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_TransientData.ShowTabs = True
		Me.TAB_TransientData.Size = New System.Drawing.Size(256, 359)
		Me.TAB_TransientData.TabIndex = 2
		Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_FirstTransient, Me.TAB_TransientData_SecondTransient})
		Me.TAB_TransientData.TabsSpacing = 0
		'
		'TAB_TransientData_FirstTransient
		'
		Me.TAB_TransientData_FirstTransient.Controls.Add(Me.FRM_TransientTab_FirstTransient)
		Me.TAB_TransientData_FirstTransient.Name = "TAB_TransientData_FirstTransient"
		Me.TAB_TransientData_FirstTransient.Size = New System.Drawing.Size(254, 334)
		Me.TAB_TransientData_FirstTransient.TabVisible = True
		Me.TAB_TransientData_FirstTransient.Text = "&First Transient"
		'
		'FRM_TransientTab_FirstTransient
		'
		Me.FRM_TransientTab_FirstTransient.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_EditTransGrid_FirstTransient)
		Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_ShowGraph_FirstTransient)
		Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.CHK_RepeatTransient_FirstTransient)
		Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.GRD_TransientData_FirstTransient)
		Me.FRM_TransientTab_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_TransientTab_FirstTransient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FRM_TransientTab_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_TransientTab_FirstTransient.Location = New System.Drawing.Point(0, 0)
		Me.FRM_TransientTab_FirstTransient.Name = "FRM_TransientTab_FirstTransient"
		Me.FRM_TransientTab_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_TransientTab_FirstTransient.Size = New System.Drawing.Size(254, 334)
		Me.FRM_TransientTab_FirstTransient.TabIndex = 0
		Me.FRM_TransientTab_FirstTransient.Text = "Frame1"
		'
		'BTN_EditTransGrid_FirstTransient
		'
		Me.BTN_EditTransGrid_FirstTransient.ContextMenuStrip = Me.mEditGrid
		Me.BTN_EditTransGrid_FirstTransient.Image = My.Resources.Resources.aft16_Table_Draw
		Me.BTN_EditTransGrid_FirstTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_EditTransGrid_FirstTransient.Location = New System.Drawing.Point(5, 284)
		Me.BTN_EditTransGrid_FirstTransient.Name = "BTN_EditTransGrid_FirstTransient"
		Me.BTN_EditTransGrid_FirstTransient.Size = New System.Drawing.Size(103, 23)
		Me.BTN_EditTransGrid_FirstTransient.SplitMenu = Nothing
		Me.BTN_EditTransGrid_FirstTransient.SplitMenuStrip = Me.mEditGrid
		Me.BTN_EditTransGrid_FirstTransient.TabIndex = 199
		Me.BTN_EditTransGrid_FirstTransient.Text = "          Edit Table"
		Me.BTN_EditTransGrid_FirstTransient.UseVisualStyleBackColor = True
		'
		'mEditGrid
		'
		Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
		Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
		Me.mEditGrid.Name = "ContextMenuStrip1"
		Me.mEditGrid.Size = New System.Drawing.Size(295, 172)
		'
		'mPaste
		'
		Me.mPaste.Image = My.Resources.Resources.aft16_Paste
		Me.mPaste.Name = "mPaste"
		Me.mPaste.Size = New System.Drawing.Size(294, 26)
		Me.mPaste.Text = "&Paste"
		'
		'mClear
		'
		Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
		Me.mClear.Name = "mClear"
		Me.mClear.Size = New System.Drawing.Size(294, 26)
		Me.mClear.Text = "Clear All Data"
		'
		'mImport
		'
		Me.mImport.Name = "mImport"
		Me.mImport.Size = New System.Drawing.Size(294, 26)
		Me.mImport.Text = "Import From File..."
		'
		'mCopy
		'
		Me.mCopy.Image = My.Resources.Resources.aft16_Copy
		Me.mCopy.Name = "mCopy"
		Me.mCopy.Size = New System.Drawing.Size(294, 26)
		Me.mCopy.Text = "C&opy to Clipboard"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(291, 6)
		'
		'mAddTime
		'
		Me.mAddTime.Name = "mAddTime"
		Me.mAddTime.Size = New System.Drawing.Size(294, 26)
		Me.mAddTime.Text = "Add Time Offset"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(291, 6)
		'
		'mChangeMaxDataPoints
		'
		Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
		Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(294, 26)
		Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
		'
		'BTN_ShowGraph_FirstTransient
		'
		Me.BTN_ShowGraph_FirstTransient.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ShowGraph_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ShowGraph_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ShowGraph_FirstTransient.Location = New System.Drawing.Point(114, 284)
		Me.BTN_ShowGraph_FirstTransient.Name = "BTN_ShowGraph_FirstTransient"
		Me.BTN_ShowGraph_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ShowGraph_FirstTransient.Size = New System.Drawing.Size(93, 23)
		Me.BTN_ShowGraph_FirstTransient.TabIndex = 1
		Me.BTN_ShowGraph_FirstTransient.Text = "Sho&w Graph..."
		Me.BTN_ShowGraph_FirstTransient.UseVisualStyleBackColor = False
		'
		'CHK_RepeatTransient_FirstTransient
		'
		Me.CHK_RepeatTransient_FirstTransient.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_RepeatTransient_FirstTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_RepeatTransient_FirstTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_RepeatTransient_FirstTransient.Location = New System.Drawing.Point(5, 306)
		Me.CHK_RepeatTransient_FirstTransient.Name = "CHK_RepeatTransient_FirstTransient"
		Me.CHK_RepeatTransient_FirstTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_RepeatTransient_FirstTransient.Size = New System.Drawing.Size(115, 23)
		Me.CHK_RepeatTransient_FirstTransient.TabIndex = 2
		Me.CHK_RepeatTransient_FirstTransient.Text = "&Repeat Transient"
		Me.CHK_RepeatTransient_FirstTransient.UseVisualStyleBackColor = False
		'
		'GRD_TransientData_FirstTransient
		'
		Me.GRD_TransientData_FirstTransient.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
		Me.GRD_TransientData_FirstTransient.ColumnInfo = "10,1,0,0,0,110,Columns:"
		Me.GRD_TransientData_FirstTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_TransientData_FirstTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_TransientData_FirstTransient.ExtendLastCol = True
		Me.GRD_TransientData_FirstTransient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GRD_TransientData_FirstTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_TransientData_FirstTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_TransientData_FirstTransient.Location = New System.Drawing.Point(5, 5)
		Me.GRD_TransientData_FirstTransient.Name = "GRD_TransientData_FirstTransient"
		Me.GRD_TransientData_FirstTransient.NodeClosedPicture = Nothing
		Me.GRD_TransientData_FirstTransient.NodeOpenPicture = Nothing
		Me.GRD_TransientData_FirstTransient.OutlineCol = -1
		Me.GRD_TransientData_FirstTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_TransientData_FirstTransient.Size = New System.Drawing.Size(242, 273)
		Me.GRD_TransientData_FirstTransient.TabIndex = 3
		Me.GRD_TransientData_FirstTransient.TreeColor = System.Drawing.Color.DarkGray
		'
		'TAB_TransientData_SecondTransient
		'
		Me.TAB_TransientData_SecondTransient.Controls.Add(Me.FRM_TransientTab_SecondTransient)
		Me.TAB_TransientData_SecondTransient.Name = "TAB_TransientData_SecondTransient"
		Me.TAB_TransientData_SecondTransient.Size = New System.Drawing.Size(254, 334)
		Me.TAB_TransientData_SecondTransient.TabVisible = True
		Me.TAB_TransientData_SecondTransient.Text = "S&econd Transient"
		'
		'FRM_TransientTab_SecondTransient
		'
		Me.FRM_TransientTab_SecondTransient.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_EditTransGrid_SecondTransient)
		Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.CHK_RepeatTransient_SecondTransient)
		Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_ShowGraph_SecondTransient)
		Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.GRD_TransientData_SecondTransient)
		Me.FRM_TransientTab_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.FRM_TransientTab_SecondTransient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.FRM_TransientTab_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_TransientTab_SecondTransient.Location = New System.Drawing.Point(0, 0)
		Me.FRM_TransientTab_SecondTransient.Name = "FRM_TransientTab_SecondTransient"
		Me.FRM_TransientTab_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_TransientTab_SecondTransient.Size = New System.Drawing.Size(254, 334)
		Me.FRM_TransientTab_SecondTransient.TabIndex = 0
		Me.FRM_TransientTab_SecondTransient.Text = "Frame1"
		'
		'BTN_EditTransGrid_SecondTransient
		'
		Me.BTN_EditTransGrid_SecondTransient.ContextMenuStrip = Me.mEditGrid
		Me.BTN_EditTransGrid_SecondTransient.Image = My.Resources.Resources.aft16_Table_Draw
		Me.BTN_EditTransGrid_SecondTransient.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_EditTransGrid_SecondTransient.Location = New System.Drawing.Point(5, 284)
		Me.BTN_EditTransGrid_SecondTransient.Name = "BTN_EditTransGrid_SecondTransient"
		Me.BTN_EditTransGrid_SecondTransient.Size = New System.Drawing.Size(103, 23)
		Me.BTN_EditTransGrid_SecondTransient.SplitMenu = Nothing
		Me.BTN_EditTransGrid_SecondTransient.SplitMenuStrip = Me.mEditGrid
		Me.BTN_EditTransGrid_SecondTransient.TabIndex = 200
		Me.BTN_EditTransGrid_SecondTransient.Text = "          Edit Table"
		Me.BTN_EditTransGrid_SecondTransient.UseVisualStyleBackColor = True
		'
		'CHK_RepeatTransient_SecondTransient
		'
		Me.CHK_RepeatTransient_SecondTransient.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_RepeatTransient_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_RepeatTransient_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_RepeatTransient_SecondTransient.Location = New System.Drawing.Point(5, 306)
		Me.CHK_RepeatTransient_SecondTransient.Name = "CHK_RepeatTransient_SecondTransient"
		Me.CHK_RepeatTransient_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_RepeatTransient_SecondTransient.Size = New System.Drawing.Size(112, 23)
		Me.CHK_RepeatTransient_SecondTransient.TabIndex = 2
		Me.CHK_RepeatTransient_SecondTransient.Text = "&Repeat Transient"
		Me.CHK_RepeatTransient_SecondTransient.UseVisualStyleBackColor = False
		'
		'BTN_ShowGraph_SecondTransient
		'
		Me.BTN_ShowGraph_SecondTransient.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ShowGraph_SecondTransient.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ShowGraph_SecondTransient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ShowGraph_SecondTransient.Location = New System.Drawing.Point(114, 284)
		Me.BTN_ShowGraph_SecondTransient.Name = "BTN_ShowGraph_SecondTransient"
		Me.BTN_ShowGraph_SecondTransient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ShowGraph_SecondTransient.Size = New System.Drawing.Size(93, 23)
		Me.BTN_ShowGraph_SecondTransient.TabIndex = 1
		Me.BTN_ShowGraph_SecondTransient.Text = "Sho&w Graph..."
		Me.BTN_ShowGraph_SecondTransient.UseVisualStyleBackColor = False
		'
		'GRD_TransientData_SecondTransient
		'
		Me.GRD_TransientData_SecondTransient.ColumnInfo = "10,1,0,0,0,110,Columns:"
		Me.GRD_TransientData_SecondTransient.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_TransientData_SecondTransient.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_TransientData_SecondTransient.ExtendLastCol = True
		Me.GRD_TransientData_SecondTransient.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GRD_TransientData_SecondTransient.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_TransientData_SecondTransient.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_TransientData_SecondTransient.Location = New System.Drawing.Point(5, 5)
		Me.GRD_TransientData_SecondTransient.Name = "GRD_TransientData_SecondTransient"
		Me.GRD_TransientData_SecondTransient.NodeClosedPicture = Nothing
		Me.GRD_TransientData_SecondTransient.NodeOpenPicture = Nothing
		Me.GRD_TransientData_SecondTransient.OutlineCol = -1
		Me.GRD_TransientData_SecondTransient.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_TransientData_SecondTransient.Size = New System.Drawing.Size(242, 273)
		Me.GRD_TransientData_SecondTransient.TabIndex = 3
		Me.GRD_TransientData_SecondTransient.TreeColor = System.Drawing.Color.DarkGray
		'
		'TAB_Optional
		'
		Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_3)
		Me.TAB_Optional.Name = "TAB_Optional"
		Me.TAB_Optional.Size = New System.Drawing.Size(774, 450)
		Me.TAB_Optional.TabVisible = True
		Me.TAB_Optional.Text = "O&ptional"
		'
		'_FRM_TabFolder_3
		'
		Me._FRM_TabFolder_3.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_FillingDrainingVentProperties)
		Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LayersInfoHelp)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Icon)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Design)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Display)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_SpecialCondition)
		Me._FRM_TabFolder_3.Controls.Add(Me.FRM_InitialPressure)
		Me._FRM_TabFolder_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_3.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_3.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
		Me._FRM_TabFolder_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_3.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_3.TabIndex = 0
		Me._FRM_TabFolder_3.Text = "Frame1"
		'
		'FRM_FillingDrainingVentProperties
		'
		Me.FRM_FillingDrainingVentProperties.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.LBL_FillingDrainingGasTemperature)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.TXT_FillingDrainingGasTemperature)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CMB_FillingDrainingGasTemperatureUnits)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.LBL_FillingDrainingGasCdA)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CHK_FillingDrainingVentProperties)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.TXT_FillingDrainingGasCdA)
		Me.FRM_FillingDrainingVentProperties.Controls.Add(Me.CMB_FillingDrainingGasCdAUnits)
		Me.FRM_FillingDrainingVentProperties.ForeColor = System.Drawing.Color.Cornsilk
		Me.FRM_FillingDrainingVentProperties.Location = New System.Drawing.Point(11, 280)
		Me.FRM_FillingDrainingVentProperties.Name = "FRM_FillingDrainingVentProperties"
		Me.FRM_FillingDrainingVentProperties.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_FillingDrainingVentProperties.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_FillingDrainingVentProperties.Size = New System.Drawing.Size(288, 96)
		Me.FRM_FillingDrainingVentProperties.TabIndex = 21
		Me.FRM_FillingDrainingVentProperties.TabStop = False
		'
		'LBL_FillingDrainingGasTemperature
		'
		Me.LBL_FillingDrainingGasTemperature.AutoSize = True
		Me.LBL_FillingDrainingGasTemperature.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_FillingDrainingGasTemperature.Location = New System.Drawing.Point(13, 60)
		Me.LBL_FillingDrainingGasTemperature.Name = "LBL_FillingDrainingGasTemperature"
		Me.LBL_FillingDrainingGasTemperature.Size = New System.Drawing.Size(70, 13)
		Me.LBL_FillingDrainingGasTemperature.TabIndex = 6
		Me.LBL_FillingDrainingGasTemperature.Text = "Temperature:"
		'
		'TXT_FillingDrainingGasTemperature
		'
		Me.TXT_FillingDrainingGasTemperature.AcceptsReturn = True
		Me.TXT_FillingDrainingGasTemperature.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_FillingDrainingGasTemperature.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_FillingDrainingGasTemperature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_FillingDrainingGasTemperature.Location = New System.Drawing.Point(110, 57)
		Me.TXT_FillingDrainingGasTemperature.MaxLength = 0
		Me.TXT_FillingDrainingGasTemperature.Name = "TXT_FillingDrainingGasTemperature"
		Me.TXT_FillingDrainingGasTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_FillingDrainingGasTemperature.Size = New System.Drawing.Size(67, 20)
		Me.TXT_FillingDrainingGasTemperature.TabIndex = 4
		'
		'CMB_FillingDrainingGasTemperatureUnits
		'
		Me.CMB_FillingDrainingGasTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FillingDrainingGasTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FillingDrainingGasTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FillingDrainingGasTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FillingDrainingGasTemperatureUnits.Location = New System.Drawing.Point(183, 55)
		Me.CMB_FillingDrainingGasTemperatureUnits.Name = "CMB_FillingDrainingGasTemperatureUnits"
		Me.CMB_FillingDrainingGasTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FillingDrainingGasTemperatureUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_FillingDrainingGasTemperatureUnits.TabIndex = 5
		'
		'LBL_FillingDrainingGasCdA
		'
		Me.LBL_FillingDrainingGasCdA.AutoSize = True
		Me.LBL_FillingDrainingGasCdA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_FillingDrainingGasCdA.Location = New System.Drawing.Point(13, 31)
		Me.LBL_FillingDrainingGasCdA.Name = "LBL_FillingDrainingGasCdA"
		Me.LBL_FillingDrainingGasCdA.Size = New System.Drawing.Size(52, 13)
		Me.LBL_FillingDrainingGasCdA.TabIndex = 3
		Me.LBL_FillingDrainingGasCdA.Text = "Gas CdA:"
		'
		'CHK_FillingDrainingVentProperties
		'
		Me.CHK_FillingDrainingVentProperties.AutoSize = True
		Me.CHK_FillingDrainingVentProperties.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_FillingDrainingVentProperties.Location = New System.Drawing.Point(8, 0)
		Me.CHK_FillingDrainingVentProperties.Name = "CHK_FillingDrainingVentProperties"
		Me.CHK_FillingDrainingVentProperties.Size = New System.Drawing.Size(120, 17)
		Me.CHK_FillingDrainingVentProperties.TabIndex = 2
		Me.CHK_FillingDrainingVentProperties.Text = "Gas Vent Properties"
		Me.CHK_FillingDrainingVentProperties.UseVisualStyleBackColor = True
		'
		'TXT_FillingDrainingGasCdA
		'
		Me.TXT_FillingDrainingGasCdA.AcceptsReturn = True
		Me.TXT_FillingDrainingGasCdA.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_FillingDrainingGasCdA.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_FillingDrainingGasCdA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_FillingDrainingGasCdA.Location = New System.Drawing.Point(110, 28)
		Me.TXT_FillingDrainingGasCdA.MaxLength = 0
		Me.TXT_FillingDrainingGasCdA.Name = "TXT_FillingDrainingGasCdA"
		Me.TXT_FillingDrainingGasCdA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_FillingDrainingGasCdA.Size = New System.Drawing.Size(67, 20)
		Me.TXT_FillingDrainingGasCdA.TabIndex = 0
		'
		'CMB_FillingDrainingGasCdAUnits
		'
		Me.CMB_FillingDrainingGasCdAUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_FillingDrainingGasCdAUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_FillingDrainingGasCdAUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_FillingDrainingGasCdAUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_FillingDrainingGasCdAUnits.Location = New System.Drawing.Point(183, 26)
		Me.CMB_FillingDrainingGasCdAUnits.Name = "CMB_FillingDrainingGasCdAUnits"
		Me.CMB_FillingDrainingGasCdAUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_FillingDrainingGasCdAUnits.Size = New System.Drawing.Size(96, 21)
		Me.CMB_FillingDrainingGasCdAUnits.TabIndex = 1
		'
		'LBL_LayersInfoHelp
		'
		Me.LBL_LayersInfoHelp.ForeColor = System.Drawing.Color.Blue
		Me.LBL_LayersInfoHelp.LinkArea = New System.Windows.Forms.LinkArea(93, 4)
		Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(11, 225)
		Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
		Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(234, 42)
		Me.LBL_LayersInfoHelp.TabIndex = 18
		Me.LBL_LayersInfoHelp.TabStop = True
		Me.LBL_LayersInfoHelp.Text = "The settings for junction color, size, name, etc. are now defined on Workspace L" & _
			"ayers. Click here for more information."
		Me.LBL_LayersInfoHelp.UseCompatibleTextRendering = True
		'
		'FRM_Icon
		'
		Me.FRM_Icon.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
		Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
		Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
		Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
		Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
		Me.FRM_Icon.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Icon.Location = New System.Drawing.Point(14, 164)
		Me.FRM_Icon.Name = "FRM_Icon"
		Me.FRM_Icon.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Icon.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Icon.Size = New System.Drawing.Size(204, 54)
		Me.FRM_Icon.TabIndex = 2
		Me.FRM_Icon.TabStop = False
		Me.FRM_Icon.Text = "Workspace Icon"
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
		'IMG_Icon
		'
		Me.IMG_Icon.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Icon.Location = New System.Drawing.Point(16, 17)
		Me.IMG_Icon.Name = "IMG_Icon"
		Me.IMG_Icon.Size = New System.Drawing.Size(42, 32)
		Me.IMG_Icon.TabIndex = 121
		Me.IMG_Icon.TabStop = False
		'
		'FRM_Design
		'
		Me.FRM_Design.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Design.Controls.Add(Me.TXT_DesignFactorJct)
		Me.FRM_Design.Controls.Add(Me.LBL_DesignFactorJct)
		Me.FRM_Design.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Design.Location = New System.Drawing.Point(14, 114)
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
		'FRM_Display
		'
		Me.FRM_Display.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
		Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
		Me.FRM_Display.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Display.Location = New System.Drawing.Point(224, 101)
		Me.FRM_Display.Name = "FRM_Display"
		Me.FRM_Display.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Display.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Display.Size = New System.Drawing.Size(149, 87)
		Me.FRM_Display.TabIndex = 3
		Me.FRM_Display.TabStop = False
		Me.FRM_Display.Text = "Display on Workspace"
		Me.FRM_Display.Visible = False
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
		Me.CHK_DisplayNumber.Text = "Junction Number"
		Me.CHK_DisplayNumber.UseVisualStyleBackColor = False
		'
		'FRM_SpecialCondition
		'
		Me.FRM_SpecialCondition.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_NoInflow)
		Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_Closed)
		Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_None)
		Me.FRM_SpecialCondition.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_SpecialCondition.Location = New System.Drawing.Point(224, 8)
		Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
		Me.FRM_SpecialCondition.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_SpecialCondition.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_SpecialCondition.Size = New System.Drawing.Size(181, 87)
		Me.FRM_SpecialCondition.TabIndex = 4
		Me.FRM_SpecialCondition.TabStop = False
		Me.FRM_SpecialCondition.Text = "Special Condition"
		'
		'OPT_SpecialCondition_NoInflow
		'
		Me.OPT_SpecialCondition_NoInflow.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_NoInflow.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_NoInflow.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_NoInflow.Location = New System.Drawing.Point(16, 63)
		Me.OPT_SpecialCondition_NoInflow.Name = "OPT_SpecialCondition_NoInflow"
		Me.OPT_SpecialCondition_NoInflow.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_NoInflow.Size = New System.Drawing.Size(79, 19)
		Me.OPT_SpecialCondition_NoInflow.TabIndex = 2
		Me.OPT_SpecialCondition_NoInflow.TabStop = True
		Me.OPT_SpecialCondition_NoInflow.Tag = "1"
		Me.OPT_SpecialCondition_NoInflow.Text = "No Inflow"
		Me.OPT_SpecialCondition_NoInflow.UseVisualStyleBackColor = False
		'
		'OPT_SpecialCondition_Closed
		'
		Me.OPT_SpecialCondition_Closed.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_Closed.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_Closed.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_Closed.Location = New System.Drawing.Point(16, 42)
		Me.OPT_SpecialCondition_Closed.Name = "OPT_SpecialCondition_Closed"
		Me.OPT_SpecialCondition_Closed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_Closed.Size = New System.Drawing.Size(79, 19)
		Me.OPT_SpecialCondition_Closed.TabIndex = 1
		Me.OPT_SpecialCondition_Closed.TabStop = True
		Me.OPT_SpecialCondition_Closed.Tag = "1"
		Me.OPT_SpecialCondition_Closed.Text = "Clo&sed"
		Me.OPT_SpecialCondition_Closed.UseVisualStyleBackColor = False
		'
		'OPT_SpecialCondition_None
		'
		Me.OPT_SpecialCondition_None.BackColor = System.Drawing.SystemColors.Control
		Me.OPT_SpecialCondition_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.OPT_SpecialCondition_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(16, 21)
		Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
		Me.OPT_SpecialCondition_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(71, 19)
		Me.OPT_SpecialCondition_None.TabIndex = 0
		Me.OPT_SpecialCondition_None.TabStop = True
		Me.OPT_SpecialCondition_None.Tag = "0"
		Me.OPT_SpecialCondition_None.Text = "&None"
		Me.OPT_SpecialCondition_None.UseVisualStyleBackColor = False
		'
		'FRM_InitialPressure
		'
		Me.FRM_InitialPressure.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Pressure)
		Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Head)
		Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialPressureUnits)
		Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialTemperature)
		Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialTemperatureUnits)
		Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialPressure)
		Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialTemperature)
		Me.FRM_InitialPressure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_InitialPressure.Location = New System.Drawing.Point(14, 8)
		Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
		Me.FRM_InitialPressure.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_InitialPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_InitialPressure.Size = New System.Drawing.Size(204, 102)
		Me.FRM_InitialPressure.TabIndex = 0
		Me.FRM_InitialPressure.TabStop = False
		Me.FRM_InitialPressure.Text = "Initial Guesses"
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
		Me.OPT_InitialPressure_Pressure.Text = "Pre&ssu&re"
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
		'TAB_DesignAlerts
		'
		Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
		Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
		Me.TAB_DesignAlerts.Size = New System.Drawing.Size(774, 450)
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
		Me._FRM_DesignAlerts.Size = New System.Drawing.Size(774, 450)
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
		Me.BTN_DAInvert.Location = New System.Drawing.Point(110, 167)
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
		Me.BTN_DAAll.Location = New System.Drawing.Point(28, 167)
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
		Me.BTN_DANone.Location = New System.Drawing.Point(69, 167)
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
		Me.BTN_DAManager.Location = New System.Drawing.Point(326, 167)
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
		Me.LST_DesignAlerts.Size = New System.Drawing.Size(448, 109)
		Me.LST_DesignAlerts.TabIndex = 1
		'
		'TAB_Sizing
		'
		Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_4)
		Me.TAB_Sizing.Name = "TAB_Sizing"
		Me.TAB_Sizing.Size = New System.Drawing.Size(774, 450)
		Me.TAB_Sizing.TabVisible = True
		Me.TAB_Sizing.Text = "Sizing"
		'
		'_FRM_TabFolder_4
		'
		Me._FRM_TabFolder_4.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SelectConstraint_Invert)
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SelectConstraint_All)
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SelectConstraint_None)
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SizingSummary)
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_Constraints)
		Me._FRM_TabFolder_4.Controls.Add(Me.LST_Constraints)
		Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SetJctCost)
		Me._FRM_TabFolder_4.Controls.Add(Me.LST_CostsInfo)
		Me._FRM_TabFolder_4.Controls.Add(Me.FRM_Sizing)
		Me._FRM_TabFolder_4.Controls.Add(Me.LBL_Constraints)
		Me._FRM_TabFolder_4.Controls.Add(Me.LBL_CostDBDesc)
		Me._FRM_TabFolder_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_4.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_4.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
		Me._FRM_TabFolder_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_4.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_4.TabIndex = 0
		Me._FRM_TabFolder_4.Text = "Frame1"
		'
		'BTN_SelectConstraint_Invert
		'
		Me.BTN_SelectConstraint_Invert.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_Invert.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_Invert.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_Invert.Location = New System.Drawing.Point(400, 248)
		Me.BTN_SelectConstraint_Invert.Name = "BTN_SelectConstraint_Invert"
		Me.BTN_SelectConstraint_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_Invert.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_Invert.TabIndex = 8
		Me.BTN_SelectConstraint_Invert.Text = "Invert"
		Me.BTN_SelectConstraint_Invert.UseVisualStyleBackColor = False
		'
		'BTN_SelectConstraint_All
		'
		Me.BTN_SelectConstraint_All.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_All.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_All.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_All.Location = New System.Drawing.Point(316, 248)
		Me.BTN_SelectConstraint_All.Name = "BTN_SelectConstraint_All"
		Me.BTN_SelectConstraint_All.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_All.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_All.TabIndex = 6
		Me.BTN_SelectConstraint_All.Text = "All"
		Me.BTN_SelectConstraint_All.UseVisualStyleBackColor = False
		'
		'BTN_SelectConstraint_None
		'
		Me.BTN_SelectConstraint_None.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SelectConstraint_None.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SelectConstraint_None.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SelectConstraint_None.Location = New System.Drawing.Point(358, 248)
		Me.BTN_SelectConstraint_None.Name = "BTN_SelectConstraint_None"
		Me.BTN_SelectConstraint_None.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SelectConstraint_None.Size = New System.Drawing.Size(42, 21)
		Me.BTN_SelectConstraint_None.TabIndex = 7
		Me.BTN_SelectConstraint_None.Text = "None"
		Me.BTN_SelectConstraint_None.UseVisualStyleBackColor = False
		'
		'BTN_SizingSummary
		'
		Me.BTN_SizingSummary.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SizingSummary.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SizingSummary.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SizingSummary.Location = New System.Drawing.Point(316, 275)
		Me.BTN_SizingSummary.Name = "BTN_SizingSummary"
		Me.BTN_SizingSummary.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SizingSummary.Size = New System.Drawing.Size(116, 21)
		Me.BTN_SizingSummary.TabIndex = 9
		Me.BTN_SizingSummary.Text = "Sizing Summar&y..."
		Me.BTN_SizingSummary.UseVisualStyleBackColor = False
		'
		'BTN_Constraints
		'
		Me.BTN_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Constraints.Location = New System.Drawing.Point(438, 275)
		Me.BTN_Constraints.Name = "BTN_Constraints"
		Me.BTN_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_Constraints.Size = New System.Drawing.Size(118, 21)
		Me.BTN_Constraints.TabIndex = 10
		Me.BTN_Constraints.Text = "Sizing &Parameters..."
		Me.BTN_Constraints.UseVisualStyleBackColor = False
		'
		'LST_Constraints
		'
		Me.LST_Constraints.BackColor = System.Drawing.SystemColors.Window
		Me.LST_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_Constraints.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_Constraints.Location = New System.Drawing.Point(316, 163)
		Me.LST_Constraints.Name = "LST_Constraints"
		Me.LST_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_Constraints.SelectedIndexLast = 0
		Me.LST_Constraints.Size = New System.Drawing.Size(334, 34)
		Me.LST_Constraints.Sorted = True
		Me.LST_Constraints.TabIndex = 5
		'
		'BTN_SetJctCost
		'
		Me.BTN_SetJctCost.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_SetJctCost.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_SetJctCost.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_SetJctCost.Location = New System.Drawing.Point(316, 112)
		Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
		Me.BTN_SetJctCost.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_SetJctCost.Size = New System.Drawing.Size(155, 21)
		Me.BTN_SetJctCost.TabIndex = 3
		Me.BTN_SetJctCost.Text = "Cost Application..."
		Me.BTN_SetJctCost.UseVisualStyleBackColor = False
		'
		'LST_CostsInfo
		'
		Me.LST_CostsInfo.BackColor = System.Drawing.SystemColors.Window
		Me.LST_CostsInfo.Cursor = System.Windows.Forms.Cursors.Default
		Me.LST_CostsInfo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LST_CostsInfo.Location = New System.Drawing.Point(316, 24)
		Me.LST_CostsInfo.Name = "LST_CostsInfo"
		Me.LST_CostsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LST_CostsInfo.SelectedIndexLast = 0
		Me.LST_CostsInfo.Size = New System.Drawing.Size(334, 43)
		Me.LST_CostsInfo.TabIndex = 2
		'
		'FRM_Sizing
		'
		Me.FRM_Sizing.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
		Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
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
		Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost Report Only"
		Me.OPT_IncludeCost_CostReportOnly.UseVisualStyleBackColor = False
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
		Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Include Cost"
		Me.OPT_IncludeCost_DoNotInclude.UseVisualStyleBackColor = False
		'
		'LBL_Constraints
		'
		Me.LBL_Constraints.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_Constraints.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_Constraints.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_Constraints.Location = New System.Drawing.Point(316, 147)
		Me.LBL_Constraints.Name = "LBL_Constraints"
		Me.LBL_Constraints.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_Constraints.Size = New System.Drawing.Size(168, 14)
		Me.LBL_Constraints.TabIndex = 4
		Me.LBL_Constraints.Text = "Design Requirements:"
		'
		'LBL_CostDBDesc
		'
		Me.LBL_CostDBDesc.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_CostDBDesc.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_CostDBDesc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_CostDBDesc.Location = New System.Drawing.Point(315, 8)
		Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
		Me.LBL_CostDBDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_CostDBDesc.Size = New System.Drawing.Size(275, 14)
		Me.LBL_CostDBDesc.TabIndex = 1
		Me.LBL_CostDBDesc.Text = "Cost Information:"
		'
		'TAB_Notes
		'
		Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_5)
		Me.TAB_Notes.Name = "TAB_Notes"
		Me.TAB_Notes.Size = New System.Drawing.Size(774, 450)
		Me.TAB_Notes.TabVisible = True
		Me.TAB_Notes.Text = "No&tes"
		'
		'_FRM_TabFolder_5
		'
		Me._FRM_TabFolder_5.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_5.Controls.Add(Me.TXT_Notes)
		Me._FRM_TabFolder_5.Controls.Add(Me.BTN_ClearText)
		Me._FRM_TabFolder_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_5.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_5.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
		Me._FRM_TabFolder_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_5.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_5.TabIndex = 0
		Me._FRM_TabFolder_5.Text = "Frame1"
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
		Me.TXT_Notes.Size = New System.Drawing.Size(729, 385)
		Me.TXT_Notes.TabIndex = 0
		'
		'BTN_ClearText
		'
		Me.BTN_ClearText.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ClearText.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ClearText.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ClearText.Location = New System.Drawing.Point(333, 418)
		Me.BTN_ClearText.Name = "BTN_ClearText"
		Me.BTN_ClearText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ClearText.Size = New System.Drawing.Size(105, 21)
		Me.BTN_ClearText.TabIndex = 1
		Me.BTN_ClearText.Text = "Clear Te&xt"
		Me.BTN_ClearText.UseVisualStyleBackColor = False
		'
		'TAB_Status
		'
		Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_6)
		Me.TAB_Status.Name = "TAB_Status"
		Me.TAB_Status.Size = New System.Drawing.Size(774, 450)
		Me.TAB_Status.TabVisible = True
		Me.TAB_Status.Text = "S&tatus"
		'
		'_FRM_TabFolder_6
		'
		Me._FRM_TabFolder_6.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_6.Controls.Add(Me.LST_Undefined)
		Me._FRM_TabFolder_6.Controls.Add(Me.LBL_Undefined)
		Me._FRM_TabFolder_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_6.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_6.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
		Me._FRM_TabFolder_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_6.Size = New System.Drawing.Size(774, 450)
		Me._FRM_TabFolder_6.TabIndex = 0
		Me._FRM_TabFolder_6.Text = "Frame1"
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
		Me.LST_Undefined.Size = New System.Drawing.Size(729, 368)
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
		'LBL_ReadOnly
		'
		Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
		Me.LBL_ReadOnly.Location = New System.Drawing.Point(264, 6)
		Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
		Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
		Me.LBL_ReadOnly.TabIndex = 6
		Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
		Me.LBL_ReadOnly.Visible = False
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
		'LBL_NeededPipes
		'
		Me.LBL_NeededPipes.AutoSize = True
		Me.LBL_NeededPipes.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_NeededPipes.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LBL_NeededPipes.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_NeededPipes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_NeededPipes.Location = New System.Drawing.Point(355, 6)
		Me.LBL_NeededPipes.Name = "LBL_NeededPipes"
		Me.LBL_NeededPipes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_NeededPipes.Size = New System.Drawing.Size(202, 15)
		Me.LBL_NeededPipes.TabIndex = 13
		Me.LBL_NeededPipes.Text = "  At least one connecting pipe is needed."
		Me.LBL_NeededPipes.Visible = False
		'
		'CMB_SameAs
		'
		Me.CMB_SameAs.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_SameAs.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_SameAs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_SameAs.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_SameAs.Location = New System.Drawing.Point(128, 82)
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
		'CMB_CustomList
		'
		Me.CMB_CustomList.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_CustomList.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_CustomList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_CustomList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_CustomList.Location = New System.Drawing.Point(128, 58)
		Me.CMB_CustomList.Name = "CMB_CustomList"
		Me.CMB_CustomList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_CustomList.Size = New System.Drawing.Size(220, 21)
		Me.CMB_CustomList.Sorted = True
		Me.CMB_CustomList.TabIndex = 10
		'
		'Spray_Form
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.BTN_Cancel
		Me.ClientSize = New System.Drawing.Size(797, 611)
		Me.Controls.Add(Me.CMB_SameAs)
		Me.Controls.Add(Me.BTN_Jump)
		Me.Controls.Add(Me.CMB_Name)
		Me.Controls.Add(Me.BTN_OK)
		Me.Controls.Add(Me.BTN_Cancel)
		Me.Controls.Add(Me.BTN_Help)
		Me.Controls.Add(Me.TXT_JctNumber)
		Me.Controls.Add(Me.CMB_CustomList)
		Me.Controls.Add(Me.FRM_Elevation)
		Me.Controls.Add(Me.TAB_Specs)
		Me.Controls.Add(Me.LBL_ReadOnly)
		Me.Controls.Add(Me.LBL_JctNumber)
		Me.Controls.Add(Me.LBL_SameAs)
		Me.Controls.Add(Me.LBL_Name)
		Me.Controls.Add(Me.LBL_CustomList)
		Me.Controls.Add(Me.LBL_NeededPipes)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(76, 151)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "Spray_Form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Spray Discharge Properties"
		Me.FRM_Elevation.ResumeLayout(False)
		Me.FRM_Elevation.PerformLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Specs.ResumeLayout(False)
		Me.TAB_LossModel.ResumeLayout(False)
		Me._FRM_TabFolder_0.ResumeLayout(False)
		Me._FRM_TabFolder_0.PerformLayout()
		Me.FRM_Geometry.ResumeLayout(False)
		Me.FRM_ExitValve.ResumeLayout(False)
		Me.FRM_ExitValve.PerformLayout()
		Me.FRM_LossModel.ResumeLayout(False)
		CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve.ResumeLayout(False)
		Me.TAB_Curve_Graph.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Curve_ParametersAndConstants.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel2.PerformLayout()
		CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_RestrictedArea.ResumeLayout(False)
		Me.FRM_RestrictedArea.PerformLayout()
		Me.TAB_PipeLosses.ResumeLayout(False)
		Me._FRM_TabFolder_1.ResumeLayout(False)
		CType(Me.GRD_PipeData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Transient.ResumeLayout(False)
		Me._FRM_TabFolder_2.ResumeLayout(False)
		Me.FRM_ApplyTransient.ResumeLayout(False)
		Me.FRM_Event.ResumeLayout(False)
		CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Event.ResumeLayout(False)
		Me.TAB_Event_FirstEvent.ResumeLayout(False)
		Me.FRM_EventTab_FirstEvent.ResumeLayout(False)
		Me.FRM_EventTab_FirstEvent.PerformLayout()
		Me.TAB_Event_SecondEvent.ResumeLayout(False)
		Me.FRM_EventTab_SecondEvent.ResumeLayout(False)
		Me.FRM_EventTab_SecondEvent.PerformLayout()
		Me.FRM_TransientData.ResumeLayout(False)
		CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData.ResumeLayout(False)
		Me.TAB_TransientData_FirstTransient.ResumeLayout(False)
		Me.FRM_TransientTab_FirstTransient.ResumeLayout(False)
		Me.mEditGrid.ResumeLayout(False)
		CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_TransientData_SecondTransient.ResumeLayout(False)
		Me.FRM_TransientTab_SecondTransient.ResumeLayout(False)
		CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TAB_Optional.ResumeLayout(False)
		Me._FRM_TabFolder_3.ResumeLayout(False)
		Me.FRM_FillingDrainingVentProperties.ResumeLayout(False)
		Me.FRM_FillingDrainingVentProperties.PerformLayout()
		Me.FRM_Icon.ResumeLayout(False)
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FRM_Design.ResumeLayout(False)
		Me.FRM_Design.PerformLayout()
		Me.FRM_Display.ResumeLayout(False)
		Me.FRM_SpecialCondition.ResumeLayout(False)
		Me.FRM_InitialPressure.ResumeLayout(False)
		Me.FRM_InitialPressure.PerformLayout()
		Me.TAB_DesignAlerts.ResumeLayout(False)
		Me._FRM_DesignAlerts.ResumeLayout(False)
		Me.TAB_Sizing.ResumeLayout(False)
		Me._FRM_TabFolder_4.ResumeLayout(False)
		Me.FRM_Sizing.ResumeLayout(False)
		Me.TAB_Notes.ResumeLayout(False)
		Me._FRM_TabFolder_5.ResumeLayout(False)
		Me._FRM_TabFolder_5.PerformLayout()
		Me.TAB_Status.ResumeLayout(False)
		Me._FRM_TabFolder_6.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region

End Class
