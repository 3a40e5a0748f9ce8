Partial Class Tank_Form
    Inherits System.Windows.Forms.Form

    ' Designer code for the controls this form declares: each is created, put in its
    ' container and placed in a plain top-to-bottom layout.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CMB_EventOperator_SecondEvent = New RENVEVIAComboBox()
        Me.LBL_EventParameter_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventValue_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventSecondObject_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_Operator_SecondEvent = New System.Windows.Forms.Label()
        Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox()
        Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton()
        Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton()
        Me.CMB_TransientModel = New RENVEVIAComboBox()
        Me.LBL_TransientType = New System.Windows.Forms.Label()
        Me.TAB_PipeDepthAndLossCoefficiencts = New RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.FRM_DepthType = New System.Windows.Forms.GroupBox()
        Me.OPT_TableTab_DepthType_Depth = New System.Windows.Forms.RadioButton()
        Me.OPT_TableTab_DepthType_Elevation = New System.Windows.Forms.RadioButton()
        Me.BTN_DepthDefault = New System.Windows.Forms.Button()
        Me.LBL_PipeDepthUnits = New System.Windows.Forms.Label()
        Me.CMB_PipeDepthUnits = New UnitComboBox()
        Me.FRM_VariableTankDiagram = New System.Windows.Forms.Panel()
        Me.LBL_TankDiagramBottom = New System.Windows.Forms.Label()
        Me.LBL_TankVolume = New System.Windows.Forms.Label()
        Me.LBL_TankLevel = New System.Windows.Forms.Label()
        Me.IMG_VariableTankAreaDiagram = New System.Windows.Forms.PictureBox()
        Me.FRM_TankGeometry = New System.Windows.Forms.GroupBox()
        Me.BTN_EditAreaGrid = New AFTButtonSplit()
        Me.LBL_TankVolumeUnits = New System.Windows.Forms.Label()
        Me.CMB_TankVolumeUnits = New UnitComboBox()
        Me.GRD_TankVolume = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.BTN_MakePipesSame = New System.Windows.Forms.Button()
        Me.GRD_PipeData = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_ReservoirModel = New RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.CHK_SamePipeElev = New System.Windows.Forms.CheckBox()
        Me.LBL_ReferenceElev = New System.Windows.Forms.Label()
        Me.FRM_ReservoirData = New System.Windows.Forms.Panel()
        Me.TXT_LiquidTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_LiquidTemperatureUnits = New UnitComboBox()
        Me.TXT_LiquidDensity = New System.Windows.Forms.TextBox()
        Me.CMB_LiquidDensityUnits = New UnitComboBox()
        Me.LBL_LiquidTemperature = New System.Windows.Forms.Label()
        Me.LBL_LiquidDensity = New System.Windows.Forms.Label()
        Me.FRM_LiquidSurfaceBasis = New System.Windows.Forms.Panel()
        Me.OPT_LiquidSurfaceType_HeightFromBottom = New System.Windows.Forms.RadioButton()
        Me.OPT_LiquidSurfaceType_Absolute = New System.Windows.Forms.RadioButton()
        Me.FRM_TankArea = New System.Windows.Forms.Panel()
        Me.BTN_VariableTankArea = New System.Windows.Forms.Button()
        Me.CMB_TankAreaUnits = New UnitComboBox()
        Me.LBL_CrossSection = New System.Windows.Forms.Label()
        Me.TXT_TankArea = New System.Windows.Forms.TextBox()
        Me.OPT_TankArea_Constant = New System.Windows.Forms.RadioButton()
        Me.OPT_TankArea_Variable = New System.Windows.Forms.RadioButton()
        Me.CHK_UpdateDensity = New System.Windows.Forms.CheckBox()
        Me.FRM_PipeLocationBasis = New System.Windows.Forms.Panel()
        Me.CMB_SameAs = New RENVEVIAComboBox()
        Me.BTN_Jump = New System.Windows.Forms.Button()
        Me.CMB_Name = New RENVEVIAComboBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
        Me.CMB_CustomList = New RENVEVIAComboBox()
        Me.CMB_ElevationUnits = New UnitComboBox()
        Me.TXT_Elevation = New System.Windows.Forms.TextBox()
        Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
        Me.LBL_ZeroDepthMessage = New System.Windows.Forms.Label()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.LBL_SameAs = New System.Windows.Forms.Label()
        Me.LBL_JctNumber = New System.Windows.Forms.Label()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.LBL_CustomList = New System.Windows.Forms.Label()
        Me.LBL_NeededPipes = New System.Windows.Forms.Label()
        Me.OPT_DepthType_Depth = New System.Windows.Forms.RadioButton()
        Me.OPT_DepthType_Elevation = New System.Windows.Forms.RadioButton()
        Me.TXT_TankBottom = New System.Windows.Forms.TextBox()
        Me.CMB_TankBottomUnits = New UnitComboBox()
        Me.LBL_TankHeight = New System.Windows.Forms.Label()
        Me.FRM_Polytropic = New System.Windows.Forms.GroupBox()
        Me.TXT_SurfacePressure = New System.Windows.Forms.TextBox()
        Me.CMB_MinPressureUnits = New UnitComboBox()
        Me.CMB_SurfacePressureUnits = New UnitComboBox()
        Me.TXT_MinPressure = New System.Windows.Forms.TextBox()
        Me.CHK_MinPressure = New System.Windows.Forms.CheckBox()
        Me.CMB_MaxPressureUnits = New UnitComboBox()
        Me.TXT_MaxPressure = New System.Windows.Forms.TextBox()
        Me.CHK_MaxPressure = New System.Windows.Forms.CheckBox()
        Me.TXT_Polytropic = New System.Windows.Forms.TextBox()
        Me.LBL_Polytropic = New System.Windows.Forms.Label()
        Me.LBL_SurfacePressure = New System.Windows.Forms.Label()
        Me.FRM_ReservoirModel = New System.Windows.Forms.GroupBox()
        Me.OPT_ReservoirModel_FiniteClosed = New System.Windows.Forms.RadioButton()
        Me.OPT_ReservoirModel_FiniteOpen = New System.Windows.Forms.RadioButton()
        Me.OPT_ReservoirModel_InfiniteReservoir = New System.Windows.Forms.RadioButton()
        Me.FRM_InitialState = New System.Windows.Forms.GroupBox()
        Me.LBL_TankBottom = New System.Windows.Forms.Label()
        Me.CHK_BalanceReservoirEnergy = New System.Windows.Forms.CheckBox()
        Me.LBL_LiquidElevation = New System.Windows.Forms.Label()
        Me.FRM_PipeDepth = New System.Windows.Forms.Panel()
        Me.BTN_PipeDetails = New System.Windows.Forms.Button()
        Me.TXT_PipeDepth = New System.Windows.Forms.TextBox()
        Me.CMB_DepthUnits = New UnitComboBox()
        Me.FRM_LiquidElevation = New System.Windows.Forms.Panel()
        Me.CMB_LiquidElevationUnits = New UnitComboBox()
        Me.TXT_LiquidElevation = New System.Windows.Forms.TextBox()
        Me.FRM_TankHeight = New System.Windows.Forms.Panel()
        Me.TXT_TankHeight = New System.Windows.Forms.TextBox()
        Me.CMB_TankHeightUnits = New UnitComboBox()
        Me.IMG_ReservoirDiagram = New System.Windows.Forms.PictureBox()
        Me.TAB_TankModel = New RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.CHK_BalanceTankConcentration = New System.Windows.Forms.CheckBox()
        Me.FRM_TankConditions = New System.Windows.Forms.GroupBox()
        Me.CMB_TankPressureUnits = New UnitComboBox()
        Me.TXT_TankPressure = New System.Windows.Forms.TextBox()
        Me.TXT_TankTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_TankTemperatureUnits = New UnitComboBox()
        Me.CMB_TankFluid = New RENVEVIAComboBox()
        Me.LBL_TankPressure = New System.Windows.Forms.Label()
        Me.LBL_TankTemperature = New System.Windows.Forms.Label()
        Me.LBL_TankFluid = New System.Windows.Forms.Label()
        Me.CHK_BalanceTankEnergy = New System.Windows.Forms.CheckBox()
        Me.TAB_Specs = New RENVEVIATab()
        Me.OPT_HeatType_Enthalpy = New System.Windows.Forms.RadioButton()
        Me.OPT_HeatType_Temperature = New System.Windows.Forms.RadioButton()
        Me.LBL_VariableTankArea_Units_Caption = New System.Windows.Forms.Label()
        Me.FRM_ThermodynamicProcess = New System.Windows.Forms.GroupBox()
        Me.CMB_InitialVolumeUnits = New UnitComboBox()
        Me.CMB_HeatUnits = New UnitComboBox()
        Me.FRM_TransientAccuracy = New System.Windows.Forms.GroupBox()
        Me.BTN_TransAccInfo = New System.Windows.Forms.Button()
        Me.CMB_Known_Initially = New UnitComboBox()
        Me.TAB_Status = New RENVEVIATabPage()
        Me.TAB_Notes = New RENVEVIATabPage()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.TAB_Transient = New RENVEVIATabPage()
        Me.TAB_Sizing = New RENVEVIATabPage()
        Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
        Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
        Me.LST_CostsInfo = New RENVEVIAListBox()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.FRM_Design = New System.Windows.Forms.GroupBox()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me.FRM_TransientData = New System.Windows.Forms.GroupBox()
        Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton()
        Me.TAB_TransientData = New RENVEVIATab()
        Me.TAB_TransientData_FirstTransient = New RENVEVIATabPage()
        Me.BTN_EditTransGrid_FirstTransient = New AFTButtonSplit()
        Me.CHK_RepeatTransient_FirstTransient = New System.Windows.Forms.CheckBox()
        Me.BTN_ShowGraph_FirstTransient = New System.Windows.Forms.Button()
        Me.GRD_TransientData_FirstTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_TransientData_SecondTransient = New RENVEVIATabPage()
        Me.FRM_TransientTab_SecondTransient = New System.Windows.Forms.Panel()
        Me.BTN_EditTransGrid_SecondTransient = New AFTButtonSplit()
        Me.BTN_ShowGraph_SecondTransient = New System.Windows.Forms.Button()
        Me.CHK_RepeatTransient_SecondTransient = New System.Windows.Forms.CheckBox()
        Me.GRD_TransientData_SecondTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_Event = New System.Windows.Forms.GroupBox()
        Me.OPT_StartTransient_DualSequential = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_Single = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_Time = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_DualCyclic = New System.Windows.Forms.RadioButton()
        Me.TAB_Event = New RENVEVIATab()
        Me.TAB_Event_FirstEvent = New RENVEVIATabPage()
        Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel()
        Me.CMB_EventOperator_FirstEvent = New RENVEVIAComboBox()
        Me.CMB_EventSecondObject_FirstEvent = New RENVEVIAComboBox()
        Me.CMB_EventSecondLocation_FirstEvent = New RENVEVIAComboBox()
        Me.CMB_EventFirstObject_FirstEvent = New RENVEVIAComboBox()
        Me.CMB_EventFirstLocation_FirstEvent = New RENVEVIAComboBox()
        Me.TXT_EventValue_FirstEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventValueUnits_FirstEvent = New UnitComboBox()
        Me.CMB_EventParameter_FirstEvent = New RENVEVIAComboBox()
        Me.LBL_Operator_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventSecondObject_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventValue_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventParameter_FirstEvent = New System.Windows.Forms.Label()
        Me.TAB_Event_SecondEvent = New RENVEVIATabPage()
        Me.FRM_EventTab_SecondEvent = New System.Windows.Forms.Panel()
        Me.CMB_EventParameter_SecondEvent = New RENVEVIAComboBox()
        Me.CMB_EventValueUnits_SecondEvent = New UnitComboBox()
        Me.TXT_EventValue_SecondEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventFirstLocation_SecondEvent = New RENVEVIAComboBox()
        Me.CMB_EventFirstObject_SecondEvent = New RENVEVIAComboBox()
        Me.CMB_EventSecondLocation_SecondEvent = New RENVEVIAComboBox()
        Me.CMB_EventSecondObject_SecondEvent = New RENVEVIAComboBox()
        Me.SSTab = New RENVEVIATab()
        Me.SSTabPage1 = New RENVEVIATabPage()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me._FRM_TabFolder_7 = New System.Windows.Forms.Panel()
        Me.LST_Undefined = New RENVEVIAListBox()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_6 = New System.Windows.Forms.Panel()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel()
        Me.BTN_SetJctCost = New System.Windows.Forms.Button()
        Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
        Me.TAB_DesignAlerts = New RENVEVIATabPage()
        Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_DAInvert = New System.Windows.Forms.Button()
        Me.BTN_DAAll = New System.Windows.Forms.Button()
        Me.BTN_DANone = New System.Windows.Forms.Button()
        Me.BTN_DAManager = New System.Windows.Forms.Button()
        Me.LST_DesignAlerts = New RENVEVIACheckedListBox()
        Me.TAB_Optional = New RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.CMB_IconSize = New RENVEVIAComboBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.FRM_TransientTab_FirstTransient = New System.Windows.Forms.Panel()
        Me.OPT_ThermoHeatVol = New System.Windows.Forms.RadioButton()
        Me.OPT_ThermoIsothermal = New System.Windows.Forms.RadioButton()
        Me.OPT_ThermoAdiabatic = New System.Windows.Forms.RadioButton()
        Me.LBL_InitialVolume = New System.Windows.Forms.Label()
        Me.TXT_InitialVolume = New System.Windows.Forms.TextBox()
        Me.FRM_TankModel = New System.Windows.Forms.GroupBox()
        Me.PNL_TransientTank = New System.Windows.Forms.Panel()
        Me.FRM_FiniteTankParameters = New System.Windows.Forms.GroupBox()
        Me.FRM_InitialConditions = New System.Windows.Forms.GroupBox()
        Me.OPT_InitialCondition_Known = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialCondition_SS = New System.Windows.Forms.RadioButton()
        Me.LBL_HeatUnits = New System.Windows.Forms.Label()
        Me.OPT_TransAcc_High = New System.Windows.Forms.RadioButton()
        Me.OPT_TransAcc_Standard = New System.Windows.Forms.RadioButton()
        Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel()
        Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
        Me.FRM_ApplyTransient.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_VariableTankDiagram.SuspendLayout()
        Me.FRM_TankGeometry.SuspendLayout()
        Me.TAB_ReservoirModel.SuspendLayout()
        Me.FRM_ReservoirData.SuspendLayout()
        Me.FRM_LiquidSurfaceBasis.SuspendLayout()
        Me.FRM_TankArea.SuspendLayout()
        Me.FRM_PipeLocationBasis.SuspendLayout()
        Me.FRM_Elevation.SuspendLayout()
        Me.FRM_Polytropic.SuspendLayout()
        Me.FRM_ReservoirModel.SuspendLayout()
        Me.FRM_InitialState.SuspendLayout()
        Me.FRM_PipeDepth.SuspendLayout()
        Me.FRM_LiquidElevation.SuspendLayout()
        Me.FRM_TankHeight.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_TankConditions.SuspendLayout()
        Me.TAB_Specs.SuspendLayout()
        Me.FRM_ThermodynamicProcess.SuspendLayout()
        Me.FRM_TransientAccuracy.SuspendLayout()
        Me.TAB_Transient.SuspendLayout()
        Me.TAB_Sizing.SuspendLayout()
        Me.FRM_Sizing.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.FRM_Design.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        Me.FRM_TransientData.SuspendLayout()
        Me.TAB_TransientData.SuspendLayout()
        Me.TAB_TransientData_FirstTransient.SuspendLayout()
        Me.TAB_TransientData_SecondTransient.SuspendLayout()
        Me.FRM_TransientTab_SecondTransient.SuspendLayout()
        Me.FRM_Event.SuspendLayout()
        Me.TAB_Event.SuspendLayout()
        Me.TAB_Event_FirstEvent.SuspendLayout()
        Me.FRM_EventTab_FirstEvent.SuspendLayout()
        Me.TAB_Event_SecondEvent.SuspendLayout()
        Me.FRM_EventTab_SecondEvent.SuspendLayout()
        Me.SSTab.SuspendLayout()
        Me._FRM_TabFolder_6.SuspendLayout()
        Me._FRM_TabFolder_5.SuspendLayout()
        Me.TAB_DesignAlerts.SuspendLayout()
        Me._FRM_DesignAlerts.SuspendLayout()
        Me.TAB_Optional.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_TransientTab_FirstTransient.SuspendLayout()
        Me.FRM_TankModel.SuspendLayout()
        Me.PNL_TransientTank.SuspendLayout()
        Me.FRM_FiniteTankParameters.SuspendLayout()
        Me.FRM_InitialConditions.SuspendLayout()
        CType(Me.IMG_VariableTankAreaDiagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_TankVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_PipeData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_ReservoirDiagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CMB_EventOperator_SecondEvent
        '
        Me.CMB_EventOperator_SecondEvent.Location = New System.Drawing.Point(8, 8)
        Me.CMB_EventOperator_SecondEvent.Name = "CMB_EventOperator_SecondEvent"
        Me.CMB_EventOperator_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_EventParameter_SecondEvent
        '
        Me.LBL_EventParameter_SecondEvent.Location = New System.Drawing.Point(8, 33)
        Me.LBL_EventParameter_SecondEvent.Name = "LBL_EventParameter_SecondEvent"
        Me.LBL_EventParameter_SecondEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventParameter_SecondEvent.Text = "Event Type:"
        '
        'LBL_EventValue_SecondEvent
        '
        Me.LBL_EventValue_SecondEvent.Location = New System.Drawing.Point(8, 54)
        Me.LBL_EventValue_SecondEvent.Name = "LBL_EventValue_SecondEvent"
        Me.LBL_EventValue_SecondEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventValue_SecondEvent.Text = "Value:"
        '
        'LBL_EventFirstObject_SecondEvent
        '
        Me.LBL_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(8, 75)
        Me.LBL_EventFirstObject_SecondEvent.Name = "LBL_EventFirstObject_SecondEvent"
        Me.LBL_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventFirstObject_SecondEvent.Text = "Junction:"
        '
        'LBL_EventSecondObject_SecondEvent
        '
        Me.LBL_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(8, 96)
        Me.LBL_EventSecondObject_SecondEvent.Name = "LBL_EventSecondObject_SecondEvent"
        Me.LBL_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventSecondObject_SecondEvent.Text = "Second Pipe:"
        '
        'LBL_Operator_SecondEvent
        '
        Me.LBL_Operator_SecondEvent.Location = New System.Drawing.Point(8, 117)
        Me.LBL_Operator_SecondEvent.Name = "LBL_Operator_SecondEvent"
        Me.LBL_Operator_SecondEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Operator_SecondEvent.Text = "Condition:"
        '
        'FRM_ApplyTransient
        '
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(8, 8)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(186, 70)
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        '
        'OPT_ApplyTransient_Ignore
        '
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(8, 20)
        Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
        Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ApplyTransient_Ignore.Text = "I&gnore Transient Data"
        Me.OPT_ApplyTransient_Ignore.Tag = "1"
        '
        'OPT_ApplyTransient_None
        '
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(8, 42)
        Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
        Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ApplyTransient_None.Text = "&None"
        Me.OPT_ApplyTransient_None.Tag = "0"
        '
        'CMB_TransientModel
        '
        Me.CMB_TransientModel.Location = New System.Drawing.Point(8, 8)
        Me.CMB_TransientModel.Name = "CMB_TransientModel"
        Me.CMB_TransientModel.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_TransientType
        '
        Me.LBL_TransientType.Location = New System.Drawing.Point(772, 142)
        Me.LBL_TransientType.Name = "LBL_TransientType"
        Me.LBL_TransientType.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TransientType.Text = "Transient Type"
        '
        'TAB_PipeDepthAndLossCoefficiencts
        '
        Me.TAB_PipeDepthAndLossCoefficiencts.Name = "TAB_PipeDepthAndLossCoefficiencts"
        Me.TAB_PipeDepthAndLossCoefficiencts.Text = "Pipe Depth And Loss Coefficiencts"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_TransientData)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Event)
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(728, 502)
        '
        'FRM_DepthType
        '
        Me.FRM_DepthType.Location = New System.Drawing.Point(8, 8)
        Me.FRM_DepthType.Name = "FRM_DepthType"
        Me.FRM_DepthType.Size = New System.Drawing.Size(120, 40)
        Me.FRM_DepthType.Text = "Depth Type"
        '
        'OPT_TableTab_DepthType_Depth
        '
        Me.OPT_TableTab_DepthType_Depth.Location = New System.Drawing.Point(8, 52)
        Me.OPT_TableTab_DepthType_Depth.Name = "OPT_TableTab_DepthType_Depth"
        Me.OPT_TableTab_DepthType_Depth.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TableTab_DepthType_Depth.Text = "Table Tab Depth Type Depth"
        '
        'OPT_TableTab_DepthType_Elevation
        '
        Me.OPT_TableTab_DepthType_Elevation.Location = New System.Drawing.Point(8, 74)
        Me.OPT_TableTab_DepthType_Elevation.Name = "OPT_TableTab_DepthType_Elevation"
        Me.OPT_TableTab_DepthType_Elevation.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TableTab_DepthType_Elevation.Text = "Table Tab Depth Type Elevation"
        '
        'BTN_DepthDefault
        '
        Me.BTN_DepthDefault.Location = New System.Drawing.Point(8, 96)
        Me.BTN_DepthDefault.Name = "BTN_DepthDefault"
        Me.BTN_DepthDefault.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DepthDefault.Text = "Depth Default"
        '
        'LBL_PipeDepthUnits
        '
        Me.LBL_PipeDepthUnits.Location = New System.Drawing.Point(8, 125)
        Me.LBL_PipeDepthUnits.Name = "LBL_PipeDepthUnits"
        Me.LBL_PipeDepthUnits.Size = New System.Drawing.Size(150, 17)
        Me.LBL_PipeDepthUnits.Text = "Pipe Depth Units"
        '
        'CMB_PipeDepthUnits
        '
        Me.CMB_PipeDepthUnits.Location = New System.Drawing.Point(8, 146)
        Me.CMB_PipeDepthUnits.Name = "CMB_PipeDepthUnits"
        Me.CMB_PipeDepthUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_VariableTankDiagram
        '
        Me.FRM_VariableTankDiagram.Controls.Add(Me.FRM_DepthType)
        Me.FRM_VariableTankDiagram.Controls.Add(Me.OPT_TableTab_DepthType_Depth)
        Me.FRM_VariableTankDiagram.Controls.Add(Me.OPT_TableTab_DepthType_Elevation)
        Me.FRM_VariableTankDiagram.Controls.Add(Me.BTN_DepthDefault)
        Me.FRM_VariableTankDiagram.Controls.Add(Me.LBL_PipeDepthUnits)
        Me.FRM_VariableTankDiagram.Controls.Add(Me.CMB_PipeDepthUnits)
        Me.FRM_VariableTankDiagram.Location = New System.Drawing.Point(8, 20)
        Me.FRM_VariableTankDiagram.Name = "FRM_VariableTankDiagram"
        Me.FRM_VariableTankDiagram.Size = New System.Drawing.Size(186, 177)
        '
        'LBL_TankDiagramBottom
        '
        Me.LBL_TankDiagramBottom.Location = New System.Drawing.Point(8, 201)
        Me.LBL_TankDiagramBottom.Name = "LBL_TankDiagramBottom"
        Me.LBL_TankDiagramBottom.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankDiagramBottom.Text = "Tank Diagram Bottom"
        '
        'LBL_TankVolume
        '
        Me.LBL_TankVolume.Location = New System.Drawing.Point(8, 222)
        Me.LBL_TankVolume.Name = "LBL_TankVolume"
        Me.LBL_TankVolume.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankVolume.Text = "Tank Volume"
        '
        'LBL_TankLevel
        '
        Me.LBL_TankLevel.Location = New System.Drawing.Point(8, 243)
        Me.LBL_TankLevel.Name = "LBL_TankLevel"
        Me.LBL_TankLevel.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankLevel.Text = "Tank Level"
        '
        'IMG_VariableTankAreaDiagram
        '
        Me.IMG_VariableTankAreaDiagram.Location = New System.Drawing.Point(8, 264)
        Me.IMG_VariableTankAreaDiagram.Name = "IMG_VariableTankAreaDiagram"
        Me.IMG_VariableTankAreaDiagram.Size = New System.Drawing.Size(32, 32)
        '
        'FRM_TankGeometry
        '
        Me.FRM_TankGeometry.Controls.Add(Me.FRM_VariableTankDiagram)
        Me.FRM_TankGeometry.Controls.Add(Me.LBL_TankDiagramBottom)
        Me.FRM_TankGeometry.Controls.Add(Me.LBL_TankVolume)
        Me.FRM_TankGeometry.Controls.Add(Me.LBL_TankLevel)
        Me.FRM_TankGeometry.Controls.Add(Me.IMG_VariableTankAreaDiagram)
        Me.FRM_TankGeometry.Location = New System.Drawing.Point(772, 163)
        Me.FRM_TankGeometry.Name = "FRM_TankGeometry"
        Me.FRM_TankGeometry.Size = New System.Drawing.Size(202, 306)
        Me.FRM_TankGeometry.Text = "Tank Geometry"
        '
        'BTN_EditAreaGrid
        '
        Me.BTN_EditAreaGrid.Location = New System.Drawing.Point(772, 473)
        Me.BTN_EditAreaGrid.Name = "BTN_EditAreaGrid"
        Me.BTN_EditAreaGrid.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditAreaGrid.Text = "Edit Area Grid"
        '
        'LBL_TankVolumeUnits
        '
        Me.LBL_TankVolumeUnits.Location = New System.Drawing.Point(772, 502)
        Me.LBL_TankVolumeUnits.Name = "LBL_TankVolumeUnits"
        Me.LBL_TankVolumeUnits.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankVolumeUnits.Text = "Tank Volume Units"
        '
        'CMB_TankVolumeUnits
        '
        Me.CMB_TankVolumeUnits.Location = New System.Drawing.Point(992, 8)
        Me.CMB_TankVolumeUnits.Name = "CMB_TankVolumeUnits"
        Me.CMB_TankVolumeUnits.Size = New System.Drawing.Size(100, 21)
        '
        'GRD_TankVolume
        '
        Me.GRD_TankVolume.Location = New System.Drawing.Point(992, 33)
        Me.GRD_TankVolume.Name = "GRD_TankVolume"
        Me.GRD_TankVolume.Size = New System.Drawing.Size(420, 160)
        '
        'BTN_MakePipesSame
        '
        Me.BTN_MakePipesSame.Location = New System.Drawing.Point(8, 8)
        Me.BTN_MakePipesSame.Name = "BTN_MakePipesSame"
        Me.BTN_MakePipesSame.Size = New System.Drawing.Size(85, 25)
        Me.BTN_MakePipesSame.Text = "Ma&ke All Pipes Same Elevation"
        '
        'GRD_PipeData
        '
        Me.GRD_PipeData.Location = New System.Drawing.Point(8, 37)
        Me.GRD_PipeData.Name = "GRD_PipeData"
        Me.GRD_PipeData.Size = New System.Drawing.Size(420, 160)
        '
        'TAB_ReservoirModel
        '
        Me.TAB_ReservoirModel.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_ReservoirModel.Name = "TAB_ReservoirModel"
        Me.TAB_ReservoirModel.Text = "Reservoir Model"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(120, 40)
        '
        'CHK_SamePipeElev
        '
        Me.CHK_SamePipeElev.Location = New System.Drawing.Point(8, 8)
        Me.CHK_SamePipeElev.Name = "CHK_SamePipeElev"
        Me.CHK_SamePipeElev.Size = New System.Drawing.Size(170, 18)
        Me.CHK_SamePipeElev.Text = "Same Pipe Elev"
        '
        'LBL_ReferenceElev
        '
        Me.LBL_ReferenceElev.Location = New System.Drawing.Point(8, 30)
        Me.LBL_ReferenceElev.Name = "LBL_ReferenceElev"
        Me.LBL_ReferenceElev.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ReferenceElev.Text = "Reference Elev"
        '
        'FRM_ReservoirData
        '
        Me.FRM_ReservoirData.Controls.Add(Me.CHK_SamePipeElev)
        Me.FRM_ReservoirData.Controls.Add(Me.LBL_ReferenceElev)
        Me.FRM_ReservoirData.Location = New System.Drawing.Point(8, 8)
        Me.FRM_ReservoirData.Name = "FRM_ReservoirData"
        Me.FRM_ReservoirData.Size = New System.Drawing.Size(186, 57)
        '
        'TXT_LiquidTemperature
        '
        Me.TXT_LiquidTemperature.Location = New System.Drawing.Point(8, 69)
        Me.TXT_LiquidTemperature.Name = "TXT_LiquidTemperature"
        Me.TXT_LiquidTemperature.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_LiquidTemperatureUnits
        '
        Me.CMB_LiquidTemperatureUnits.Location = New System.Drawing.Point(8, 93)
        Me.CMB_LiquidTemperatureUnits.Name = "CMB_LiquidTemperatureUnits"
        Me.CMB_LiquidTemperatureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_LiquidDensity
        '
        Me.TXT_LiquidDensity.Location = New System.Drawing.Point(8, 118)
        Me.TXT_LiquidDensity.Name = "TXT_LiquidDensity"
        Me.TXT_LiquidDensity.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_LiquidDensityUnits
        '
        Me.CMB_LiquidDensityUnits.Location = New System.Drawing.Point(8, 142)
        Me.CMB_LiquidDensityUnits.Name = "CMB_LiquidDensityUnits"
        Me.CMB_LiquidDensityUnits.Size = New System.Drawing.Size(100, 21)
        '
        'LBL_LiquidTemperature
        '
        Me.LBL_LiquidTemperature.Location = New System.Drawing.Point(8, 167)
        Me.LBL_LiquidTemperature.Name = "LBL_LiquidTemperature"
        Me.LBL_LiquidTemperature.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LiquidTemperature.Text = "Liquid Temperature"
        '
        'LBL_LiquidDensity
        '
        Me.LBL_LiquidDensity.Location = New System.Drawing.Point(8, 188)
        Me.LBL_LiquidDensity.Name = "LBL_LiquidDensity"
        Me.LBL_LiquidDensity.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LiquidDensity.Text = "Liquid Density"
        '
        'FRM_LiquidSurfaceBasis
        '
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.FRM_ReservoirData)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.TXT_LiquidTemperature)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.CMB_LiquidTemperatureUnits)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.TXT_LiquidDensity)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.CMB_LiquidDensityUnits)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.LBL_LiquidTemperature)
        Me.FRM_LiquidSurfaceBasis.Controls.Add(Me.LBL_LiquidDensity)
        Me.FRM_LiquidSurfaceBasis.Location = New System.Drawing.Point(8, 8)
        Me.FRM_LiquidSurfaceBasis.Name = "FRM_LiquidSurfaceBasis"
        Me.FRM_LiquidSurfaceBasis.Size = New System.Drawing.Size(202, 215)
        '
        'OPT_LiquidSurfaceType_HeightFromBottom
        '
        Me.OPT_LiquidSurfaceType_HeightFromBottom.Location = New System.Drawing.Point(8, 227)
        Me.OPT_LiquidSurfaceType_HeightFromBottom.Name = "OPT_LiquidSurfaceType_HeightFromBottom"
        Me.OPT_LiquidSurfaceType_HeightFromBottom.Size = New System.Drawing.Size(170, 18)
        Me.OPT_LiquidSurfaceType_HeightFromBottom.Text = "Liquid Surface Type Height From Bottom"
        '
        'OPT_LiquidSurfaceType_Absolute
        '
        Me.OPT_LiquidSurfaceType_Absolute.Location = New System.Drawing.Point(8, 249)
        Me.OPT_LiquidSurfaceType_Absolute.Name = "OPT_LiquidSurfaceType_Absolute"
        Me.OPT_LiquidSurfaceType_Absolute.Size = New System.Drawing.Size(170, 18)
        Me.OPT_LiquidSurfaceType_Absolute.Text = "Liquid Surface Type Absolute"
        '
        'FRM_TankArea
        '
        Me.FRM_TankArea.Controls.Add(Me.FRM_LiquidSurfaceBasis)
        Me.FRM_TankArea.Controls.Add(Me.OPT_LiquidSurfaceType_HeightFromBottom)
        Me.FRM_TankArea.Controls.Add(Me.OPT_LiquidSurfaceType_Absolute)
        Me.FRM_TankArea.Location = New System.Drawing.Point(8, 8)
        Me.FRM_TankArea.Name = "FRM_TankArea"
        Me.FRM_TankArea.Size = New System.Drawing.Size(218, 277)
        '
        'BTN_VariableTankArea
        '
        Me.BTN_VariableTankArea.Location = New System.Drawing.Point(8, 289)
        Me.BTN_VariableTankArea.Name = "BTN_VariableTankArea"
        Me.BTN_VariableTankArea.Size = New System.Drawing.Size(85, 25)
        Me.BTN_VariableTankArea.Text = "Variable Tank Area"
        '
        'CMB_TankAreaUnits
        '
        Me.CMB_TankAreaUnits.Location = New System.Drawing.Point(8, 318)
        Me.CMB_TankAreaUnits.Name = "CMB_TankAreaUnits"
        Me.CMB_TankAreaUnits.Size = New System.Drawing.Size(100, 21)
        '
        'LBL_CrossSection
        '
        Me.LBL_CrossSection.Location = New System.Drawing.Point(8, 343)
        Me.LBL_CrossSection.Name = "LBL_CrossSection"
        Me.LBL_CrossSection.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CrossSection.Text = "Cross Section"
        '
        'TXT_TankArea
        '
        Me.TXT_TankArea.Location = New System.Drawing.Point(8, 364)
        Me.TXT_TankArea.Name = "TXT_TankArea"
        Me.TXT_TankArea.Size = New System.Drawing.Size(100, 20)
        '
        'OPT_TankArea_Constant
        '
        Me.OPT_TankArea_Constant.Location = New System.Drawing.Point(8, 388)
        Me.OPT_TankArea_Constant.Name = "OPT_TankArea_Constant"
        Me.OPT_TankArea_Constant.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TankArea_Constant.Text = "Tank Area Constant"
        '
        'OPT_TankArea_Variable
        '
        Me.OPT_TankArea_Variable.Location = New System.Drawing.Point(8, 410)
        Me.OPT_TankArea_Variable.Name = "OPT_TankArea_Variable"
        Me.OPT_TankArea_Variable.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TankArea_Variable.Text = "Tank Area Variable"
        '
        'CHK_UpdateDensity
        '
        Me.CHK_UpdateDensity.Location = New System.Drawing.Point(8, 432)
        Me.CHK_UpdateDensity.Name = "CHK_UpdateDensity"
        Me.CHK_UpdateDensity.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UpdateDensity.Text = "Update Density"
        '
        'FRM_PipeLocationBasis
        '
        Me.FRM_PipeLocationBasis.Controls.Add(Me.FRM_TankArea)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.BTN_VariableTankArea)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.CMB_TankAreaUnits)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.LBL_CrossSection)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.TXT_TankArea)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.OPT_TankArea_Constant)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.OPT_TankArea_Variable)
        Me.FRM_PipeLocationBasis.Controls.Add(Me.CHK_UpdateDensity)
        Me.FRM_PipeLocationBasis.Location = New System.Drawing.Point(1424, 8)
        Me.FRM_PipeLocationBasis.Name = "FRM_PipeLocationBasis"
        Me.FRM_PipeLocationBasis.Size = New System.Drawing.Size(234, 460)
        '
        'CMB_SameAs
        '
        Me.CMB_SameAs.Location = New System.Drawing.Point(1424, 472)
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.Size = New System.Drawing.Size(150, 21)
        '
        'BTN_Jump
        '
        Me.BTN_Jump.Location = New System.Drawing.Point(1670, 8)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Jump.Text = "     &Jump..."
        '
        'CMB_Name
        '
        Me.CMB_Name.Location = New System.Drawing.Point(1670, 37)
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.Size = New System.Drawing.Size(150, 21)
        '
        'BTN_OK
        '
        Me.BTN_OK.Location = New System.Drawing.Point(1670, 62)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(85, 25)
        Me.BTN_OK.Text = "&OK"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Location = New System.Drawing.Point(1670, 91)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Cancel.Text = "Close"
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'BTN_Help
        '
        Me.BTN_Help.Location = New System.Drawing.Point(1670, 120)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help.Text = "&Help"
        '
        'TXT_JctNumber
        '
        Me.TXT_JctNumber.Location = New System.Drawing.Point(1670, 149)
        Me.TXT_JctNumber.Name = "TXT_JctNumber"
        Me.TXT_JctNumber.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_CustomList
        '
        Me.CMB_CustomList.Location = New System.Drawing.Point(1670, 173)
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_ElevationUnits
        '
        Me.CMB_ElevationUnits.Location = New System.Drawing.Point(8, 20)
        Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
        Me.CMB_ElevationUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_Elevation
        '
        Me.TXT_Elevation.Location = New System.Drawing.Point(8, 45)
        Me.TXT_Elevation.Name = "TXT_Elevation"
        Me.TXT_Elevation.Size = New System.Drawing.Size(100, 20)
        '
        'FRM_Elevation
        '
        Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
        Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
        Me.FRM_Elevation.Location = New System.Drawing.Point(1670, 198)
        Me.FRM_Elevation.Name = "FRM_Elevation"
        Me.FRM_Elevation.Size = New System.Drawing.Size(120, 75)
        Me.FRM_Elevation.Text = "Ele&vation"
        '
        'LBL_ZeroDepthMessage
        '
        Me.LBL_ZeroDepthMessage.Location = New System.Drawing.Point(1670, 277)
        Me.LBL_ZeroDepthMessage.Name = "LBL_ZeroDepthMessage"
        Me.LBL_ZeroDepthMessage.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ZeroDepthMessage.Text = "Zero Depth Message"
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(1670, 298)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        '
        'LBL_SameAs
        '
        Me.LBL_SameAs.Location = New System.Drawing.Point(1670, 319)
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SameAs.Text = "Copy Data From J&ct..."
        '
        'LBL_JctNumber
        '
        Me.LBL_JctNumber.Location = New System.Drawing.Point(1670, 340)
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.Size = New System.Drawing.Size(150, 17)
        Me.LBL_JctNumber.Text = "Num&ber:"
        '
        'LBL_Name
        '
        Me.LBL_Name.Location = New System.Drawing.Point(1670, 361)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Name.Text = "Na&me:"
        '
        'LBL_CustomList
        '
        Me.LBL_CustomList.Location = New System.Drawing.Point(1670, 382)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CustomList.Text = "&Library Jct:"
        '
        'LBL_NeededPipes
        '
        Me.LBL_NeededPipes.Location = New System.Drawing.Point(1670, 403)
        Me.LBL_NeededPipes.Name = "LBL_NeededPipes"
        Me.LBL_NeededPipes.Size = New System.Drawing.Size(150, 17)
        Me.LBL_NeededPipes.Text = "Only one connecting pipe is allowed when the assigned pressure is static."
        '
        'OPT_DepthType_Depth
        '
        Me.OPT_DepthType_Depth.Location = New System.Drawing.Point(8, 20)
        Me.OPT_DepthType_Depth.Name = "OPT_DepthType_Depth"
        Me.OPT_DepthType_Depth.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DepthType_Depth.Text = "Depth Type Depth"
        '
        'OPT_DepthType_Elevation
        '
        Me.OPT_DepthType_Elevation.Location = New System.Drawing.Point(8, 42)
        Me.OPT_DepthType_Elevation.Name = "OPT_DepthType_Elevation"
        Me.OPT_DepthType_Elevation.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DepthType_Elevation.Text = "Depth Type Elevation"
        '
        'TXT_TankBottom
        '
        Me.TXT_TankBottom.Location = New System.Drawing.Point(8, 64)
        Me.TXT_TankBottom.Name = "TXT_TankBottom"
        Me.TXT_TankBottom.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_TankBottomUnits
        '
        Me.CMB_TankBottomUnits.Location = New System.Drawing.Point(8, 88)
        Me.CMB_TankBottomUnits.Name = "CMB_TankBottomUnits"
        Me.CMB_TankBottomUnits.Size = New System.Drawing.Size(100, 21)
        '
        'LBL_TankHeight
        '
        Me.LBL_TankHeight.Location = New System.Drawing.Point(8, 113)
        Me.LBL_TankHeight.Name = "LBL_TankHeight"
        Me.LBL_TankHeight.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankHeight.Text = "Tank Height"
        '
        'FRM_Polytropic
        '
        Me.FRM_Polytropic.Controls.Add(Me.OPT_DepthType_Depth)
        Me.FRM_Polytropic.Controls.Add(Me.OPT_DepthType_Elevation)
        Me.FRM_Polytropic.Controls.Add(Me.TXT_TankBottom)
        Me.FRM_Polytropic.Controls.Add(Me.CMB_TankBottomUnits)
        Me.FRM_Polytropic.Controls.Add(Me.LBL_TankHeight)
        Me.FRM_Polytropic.Location = New System.Drawing.Point(8, 20)
        Me.FRM_Polytropic.Name = "FRM_Polytropic"
        Me.FRM_Polytropic.Size = New System.Drawing.Size(186, 140)
        Me.FRM_Polytropic.Text = "Polytropic"
        '
        'TXT_SurfacePressure
        '
        Me.TXT_SurfacePressure.Location = New System.Drawing.Point(8, 164)
        Me.TXT_SurfacePressure.Name = "TXT_SurfacePressure"
        Me.TXT_SurfacePressure.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_MinPressureUnits
        '
        Me.CMB_MinPressureUnits.Location = New System.Drawing.Point(8, 188)
        Me.CMB_MinPressureUnits.Name = "CMB_MinPressureUnits"
        Me.CMB_MinPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_SurfacePressureUnits
        '
        Me.CMB_SurfacePressureUnits.Location = New System.Drawing.Point(8, 213)
        Me.CMB_SurfacePressureUnits.Name = "CMB_SurfacePressureUnits"
        Me.CMB_SurfacePressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_MinPressure
        '
        Me.TXT_MinPressure.Location = New System.Drawing.Point(8, 238)
        Me.TXT_MinPressure.Name = "TXT_MinPressure"
        Me.TXT_MinPressure.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_MinPressure
        '
        Me.CHK_MinPressure.Location = New System.Drawing.Point(8, 262)
        Me.CHK_MinPressure.Name = "CHK_MinPressure"
        Me.CHK_MinPressure.Size = New System.Drawing.Size(170, 18)
        Me.CHK_MinPressure.Text = "Min Pressure"
        '
        'CMB_MaxPressureUnits
        '
        Me.CMB_MaxPressureUnits.Location = New System.Drawing.Point(8, 284)
        Me.CMB_MaxPressureUnits.Name = "CMB_MaxPressureUnits"
        Me.CMB_MaxPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_MaxPressure
        '
        Me.TXT_MaxPressure.Location = New System.Drawing.Point(8, 309)
        Me.TXT_MaxPressure.Name = "TXT_MaxPressure"
        Me.TXT_MaxPressure.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_MaxPressure
        '
        Me.CHK_MaxPressure.Location = New System.Drawing.Point(8, 333)
        Me.CHK_MaxPressure.Name = "CHK_MaxPressure"
        Me.CHK_MaxPressure.Size = New System.Drawing.Size(170, 18)
        Me.CHK_MaxPressure.Text = "Max Pressure"
        '
        'TXT_Polytropic
        '
        Me.TXT_Polytropic.Location = New System.Drawing.Point(8, 355)
        Me.TXT_Polytropic.Name = "TXT_Polytropic"
        Me.TXT_Polytropic.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_Polytropic
        '
        Me.LBL_Polytropic.Location = New System.Drawing.Point(8, 379)
        Me.LBL_Polytropic.Name = "LBL_Polytropic"
        Me.LBL_Polytropic.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Polytropic.Text = "Polytropic"
        '
        'LBL_SurfacePressure
        '
        Me.LBL_SurfacePressure.Location = New System.Drawing.Point(8, 400)
        Me.LBL_SurfacePressure.Name = "LBL_SurfacePressure"
        Me.LBL_SurfacePressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SurfacePressure.Text = "Surface Pressure"
        '
        'FRM_ReservoirModel
        '
        Me.FRM_ReservoirModel.Controls.Add(Me.FRM_Polytropic)
        Me.FRM_ReservoirModel.Controls.Add(Me.TXT_SurfacePressure)
        Me.FRM_ReservoirModel.Controls.Add(Me.CMB_MinPressureUnits)
        Me.FRM_ReservoirModel.Controls.Add(Me.CMB_SurfacePressureUnits)
        Me.FRM_ReservoirModel.Controls.Add(Me.TXT_MinPressure)
        Me.FRM_ReservoirModel.Controls.Add(Me.CHK_MinPressure)
        Me.FRM_ReservoirModel.Controls.Add(Me.CMB_MaxPressureUnits)
        Me.FRM_ReservoirModel.Controls.Add(Me.TXT_MaxPressure)
        Me.FRM_ReservoirModel.Controls.Add(Me.CHK_MaxPressure)
        Me.FRM_ReservoirModel.Controls.Add(Me.TXT_Polytropic)
        Me.FRM_ReservoirModel.Controls.Add(Me.LBL_Polytropic)
        Me.FRM_ReservoirModel.Controls.Add(Me.LBL_SurfacePressure)
        Me.FRM_ReservoirModel.Location = New System.Drawing.Point(8, 20)
        Me.FRM_ReservoirModel.Name = "FRM_ReservoirModel"
        Me.FRM_ReservoirModel.Size = New System.Drawing.Size(202, 427)
        Me.FRM_ReservoirModel.Text = "Reservoir Model"
        '
        'OPT_ReservoirModel_FiniteClosed
        '
        Me.OPT_ReservoirModel_FiniteClosed.Location = New System.Drawing.Point(8, 451)
        Me.OPT_ReservoirModel_FiniteClosed.Name = "OPT_ReservoirModel_FiniteClosed"
        Me.OPT_ReservoirModel_FiniteClosed.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ReservoirModel_FiniteClosed.Text = "Reservoir Model Finite Closed"
        '
        'OPT_ReservoirModel_FiniteOpen
        '
        Me.OPT_ReservoirModel_FiniteOpen.Location = New System.Drawing.Point(8, 473)
        Me.OPT_ReservoirModel_FiniteOpen.Name = "OPT_ReservoirModel_FiniteOpen"
        Me.OPT_ReservoirModel_FiniteOpen.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ReservoirModel_FiniteOpen.Text = "Reservoir Model Finite Open"
        '
        'OPT_ReservoirModel_InfiniteReservoir
        '
        Me.OPT_ReservoirModel_InfiniteReservoir.Location = New System.Drawing.Point(8, 495)
        Me.OPT_ReservoirModel_InfiniteReservoir.Name = "OPT_ReservoirModel_InfiniteReservoir"
        Me.OPT_ReservoirModel_InfiniteReservoir.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ReservoirModel_InfiniteReservoir.Text = "Reservoir Model Infinite Reservoir"
        '
        'FRM_InitialState
        '
        Me.FRM_InitialState.Controls.Add(Me.FRM_ReservoirModel)
        Me.FRM_InitialState.Controls.Add(Me.OPT_ReservoirModel_FiniteClosed)
        Me.FRM_InitialState.Controls.Add(Me.OPT_ReservoirModel_FiniteOpen)
        Me.FRM_InitialState.Controls.Add(Me.OPT_ReservoirModel_InfiniteReservoir)
        Me.FRM_InitialState.Location = New System.Drawing.Point(8, 8)
        Me.FRM_InitialState.Name = "FRM_InitialState"
        Me.FRM_InitialState.Size = New System.Drawing.Size(218, 523)
        Me.FRM_InitialState.Text = "Initial State"
        '
        'LBL_TankBottom
        '
        Me.LBL_TankBottom.Location = New System.Drawing.Point(238, 8)
        Me.LBL_TankBottom.Name = "LBL_TankBottom"
        Me.LBL_TankBottom.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankBottom.Text = "Tank Bottom"
        '
        'CHK_BalanceReservoirEnergy
        '
        Me.CHK_BalanceReservoirEnergy.Location = New System.Drawing.Point(238, 29)
        Me.CHK_BalanceReservoirEnergy.Name = "CHK_BalanceReservoirEnergy"
        Me.CHK_BalanceReservoirEnergy.Size = New System.Drawing.Size(170, 18)
        Me.CHK_BalanceReservoirEnergy.Text = "Balance Reservoir Energy"
        '
        'LBL_LiquidElevation
        '
        Me.LBL_LiquidElevation.Location = New System.Drawing.Point(238, 51)
        Me.LBL_LiquidElevation.Name = "LBL_LiquidElevation"
        Me.LBL_LiquidElevation.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LiquidElevation.Text = "Liquid Elevation"
        '
        'FRM_PipeDepth
        '
        Me.FRM_PipeDepth.Controls.Add(Me.FRM_InitialState)
        Me.FRM_PipeDepth.Controls.Add(Me.LBL_TankBottom)
        Me.FRM_PipeDepth.Controls.Add(Me.CHK_BalanceReservoirEnergy)
        Me.FRM_PipeDepth.Controls.Add(Me.LBL_LiquidElevation)
        Me.FRM_PipeDepth.Location = New System.Drawing.Point(8, 8)
        Me.FRM_PipeDepth.Name = "FRM_PipeDepth"
        Me.FRM_PipeDepth.Size = New System.Drawing.Size(416, 541)
        '
        'BTN_PipeDetails
        '
        Me.BTN_PipeDetails.Location = New System.Drawing.Point(436, 8)
        Me.BTN_PipeDetails.Name = "BTN_PipeDetails"
        Me.BTN_PipeDetails.Size = New System.Drawing.Size(85, 25)
        Me.BTN_PipeDetails.Text = "Pipe Details"
        '
        'TXT_PipeDepth
        '
        Me.TXT_PipeDepth.Location = New System.Drawing.Point(436, 37)
        Me.TXT_PipeDepth.Name = "TXT_PipeDepth"
        Me.TXT_PipeDepth.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_DepthUnits
        '
        Me.CMB_DepthUnits.Location = New System.Drawing.Point(436, 61)
        Me.CMB_DepthUnits.Name = "CMB_DepthUnits"
        Me.CMB_DepthUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_LiquidElevation
        '
        Me.FRM_LiquidElevation.Controls.Add(Me.FRM_PipeDepth)
        Me.FRM_LiquidElevation.Controls.Add(Me.BTN_PipeDetails)
        Me.FRM_LiquidElevation.Controls.Add(Me.TXT_PipeDepth)
        Me.FRM_LiquidElevation.Controls.Add(Me.CMB_DepthUnits)
        Me.FRM_LiquidElevation.Location = New System.Drawing.Point(8, 8)
        Me.FRM_LiquidElevation.Name = "FRM_LiquidElevation"
        Me.FRM_LiquidElevation.Size = New System.Drawing.Size(544, 559)
        '
        'CMB_LiquidElevationUnits
        '
        Me.CMB_LiquidElevationUnits.Location = New System.Drawing.Point(564, 8)
        Me.CMB_LiquidElevationUnits.Name = "CMB_LiquidElevationUnits"
        Me.CMB_LiquidElevationUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_LiquidElevation
        '
        Me.TXT_LiquidElevation.Location = New System.Drawing.Point(564, 33)
        Me.TXT_LiquidElevation.Name = "TXT_LiquidElevation"
        Me.TXT_LiquidElevation.Size = New System.Drawing.Size(100, 20)
        '
        'FRM_TankHeight
        '
        Me.FRM_TankHeight.Controls.Add(Me.FRM_LiquidElevation)
        Me.FRM_TankHeight.Controls.Add(Me.CMB_LiquidElevationUnits)
        Me.FRM_TankHeight.Controls.Add(Me.TXT_LiquidElevation)
        Me.FRM_TankHeight.Location = New System.Drawing.Point(1832, 8)
        Me.FRM_TankHeight.Name = "FRM_TankHeight"
        Me.FRM_TankHeight.Size = New System.Drawing.Size(672, 577)
        '
        'TXT_TankHeight
        '
        Me.TXT_TankHeight.Location = New System.Drawing.Point(2516, 8)
        Me.TXT_TankHeight.Name = "TXT_TankHeight"
        Me.TXT_TankHeight.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_TankHeightUnits
        '
        Me.CMB_TankHeightUnits.Location = New System.Drawing.Point(2516, 32)
        Me.CMB_TankHeightUnits.Name = "CMB_TankHeightUnits"
        Me.CMB_TankHeightUnits.Size = New System.Drawing.Size(100, 21)
        '
        'IMG_ReservoirDiagram
        '
        Me.IMG_ReservoirDiagram.Location = New System.Drawing.Point(2516, 57)
        Me.IMG_ReservoirDiagram.Name = "IMG_ReservoirDiagram"
        Me.IMG_ReservoirDiagram.Size = New System.Drawing.Size(32, 32)
        '
        'TAB_TankModel
        '
        Me.TAB_TankModel.Name = "TAB_TankModel"
        Me.TAB_TankModel.Text = "Tank Model"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.Controls.Add(Me.BTN_MakePipesSame)
        Me._FRM_TabFolder_1.Controls.Add(Me.GRD_PipeData)
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(436, 207)
        '
        'CHK_BalanceTankConcentration
        '
        Me.CHK_BalanceTankConcentration.Location = New System.Drawing.Point(8, 20)
        Me.CHK_BalanceTankConcentration.Name = "CHK_BalanceTankConcentration"
        Me.CHK_BalanceTankConcentration.Size = New System.Drawing.Size(170, 18)
        Me.CHK_BalanceTankConcentration.Text = "Balance Tank Concentration"
        '
        'FRM_TankConditions
        '
        Me.FRM_TankConditions.Controls.Add(Me.CHK_BalanceTankConcentration)
        Me.FRM_TankConditions.Location = New System.Drawing.Point(8, 20)
        Me.FRM_TankConditions.Name = "FRM_TankConditions"
        Me.FRM_TankConditions.Size = New System.Drawing.Size(186, 48)
        Me.FRM_TankConditions.Text = "Tank Conditions"
        '
        'CMB_TankPressureUnits
        '
        Me.CMB_TankPressureUnits.Location = New System.Drawing.Point(8, 72)
        Me.CMB_TankPressureUnits.Name = "CMB_TankPressureUnits"
        Me.CMB_TankPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_TankPressure
        '
        Me.TXT_TankPressure.Location = New System.Drawing.Point(8, 97)
        Me.TXT_TankPressure.Name = "TXT_TankPressure"
        Me.TXT_TankPressure.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_TankTemperature
        '
        Me.TXT_TankTemperature.Location = New System.Drawing.Point(8, 121)
        Me.TXT_TankTemperature.Name = "TXT_TankTemperature"
        Me.TXT_TankTemperature.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_TankTemperatureUnits
        '
        Me.CMB_TankTemperatureUnits.Location = New System.Drawing.Point(8, 145)
        Me.CMB_TankTemperatureUnits.Name = "CMB_TankTemperatureUnits"
        Me.CMB_TankTemperatureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_TankFluid
        '
        Me.CMB_TankFluid.Location = New System.Drawing.Point(8, 170)
        Me.CMB_TankFluid.Name = "CMB_TankFluid"
        Me.CMB_TankFluid.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_TankPressure
        '
        Me.LBL_TankPressure.Location = New System.Drawing.Point(8, 195)
        Me.LBL_TankPressure.Name = "LBL_TankPressure"
        Me.LBL_TankPressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankPressure.Text = "Tank Pressure"
        '
        'LBL_TankTemperature
        '
        Me.LBL_TankTemperature.Location = New System.Drawing.Point(8, 216)
        Me.LBL_TankTemperature.Name = "LBL_TankTemperature"
        Me.LBL_TankTemperature.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankTemperature.Text = "Tank Temperature"
        '
        'LBL_TankFluid
        '
        Me.LBL_TankFluid.Location = New System.Drawing.Point(8, 237)
        Me.LBL_TankFluid.Name = "LBL_TankFluid"
        Me.LBL_TankFluid.Size = New System.Drawing.Size(150, 17)
        Me.LBL_TankFluid.Text = "Tank Fluid"
        '
        'CHK_BalanceTankEnergy
        '
        Me.CHK_BalanceTankEnergy.Location = New System.Drawing.Point(8, 258)
        Me.CHK_BalanceTankEnergy.Name = "CHK_BalanceTankEnergy"
        Me.CHK_BalanceTankEnergy.Size = New System.Drawing.Size(170, 18)
        Me.CHK_BalanceTankEnergy.Text = "Balance Tank Energy"
        '
        'TAB_Specs
        '
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Optional, Me.TAB_Transient, Me.TAB_ReservoirModel, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status, Me.TAB_DesignAlerts, Me.TAB_PipeDepthAndLossCoefficiencts, Me.TAB_TankModel})
        Me.TAB_Specs.Location = New System.Drawing.Point(8, 8)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.Size = New System.Drawing.Size(752, 551)
        '
        'OPT_HeatType_Enthalpy
        '
        Me.OPT_HeatType_Enthalpy.Location = New System.Drawing.Point(8, 280)
        Me.OPT_HeatType_Enthalpy.Name = "OPT_HeatType_Enthalpy"
        Me.OPT_HeatType_Enthalpy.Size = New System.Drawing.Size(170, 18)
        Me.OPT_HeatType_Enthalpy.Text = "Enthalpy"
        '
        'OPT_HeatType_Temperature
        '
        Me.OPT_HeatType_Temperature.Location = New System.Drawing.Point(8, 302)
        Me.OPT_HeatType_Temperature.Name = "OPT_HeatType_Temperature"
        Me.OPT_HeatType_Temperature.Size = New System.Drawing.Size(170, 18)
        Me.OPT_HeatType_Temperature.Text = "Temperature"
        '
        'LBL_VariableTankArea_Units_Caption
        '
        Me.LBL_VariableTankArea_Units_Caption.Location = New System.Drawing.Point(8, 324)
        Me.LBL_VariableTankArea_Units_Caption.Name = "LBL_VariableTankArea_Units_Caption"
        Me.LBL_VariableTankArea_Units_Caption.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VariableTankArea_Units_Caption.Text = "Variable Tank Area Units Caption"
        '
        'FRM_ThermodynamicProcess
        '
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.FRM_TankConditions)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.CMB_TankPressureUnits)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.TXT_TankPressure)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.TXT_TankTemperature)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.CMB_TankTemperatureUnits)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.CMB_TankFluid)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.LBL_TankPressure)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.LBL_TankTemperature)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.LBL_TankFluid)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.CHK_BalanceTankEnergy)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.OPT_HeatType_Enthalpy)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.OPT_HeatType_Temperature)
        Me.FRM_ThermodynamicProcess.Controls.Add(Me.LBL_VariableTankArea_Units_Caption)
        Me.FRM_ThermodynamicProcess.Location = New System.Drawing.Point(2516, 93)
        Me.FRM_ThermodynamicProcess.Name = "FRM_ThermodynamicProcess"
        Me.FRM_ThermodynamicProcess.Size = New System.Drawing.Size(202, 351)
        Me.FRM_ThermodynamicProcess.Text = "Thermodynamic Process"
        '
        'CMB_InitialVolumeUnits
        '
        Me.CMB_InitialVolumeUnits.Location = New System.Drawing.Point(8, 20)
        Me.CMB_InitialVolumeUnits.Name = "CMB_InitialVolumeUnits"
        Me.CMB_InitialVolumeUnits.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_HeatUnits
        '
        Me.CMB_HeatUnits.Location = New System.Drawing.Point(8, 45)
        Me.CMB_HeatUnits.Name = "CMB_HeatUnits"
        Me.CMB_HeatUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_TransientAccuracy
        '
        Me.FRM_TransientAccuracy.Controls.Add(Me.CMB_InitialVolumeUnits)
        Me.FRM_TransientAccuracy.Controls.Add(Me.CMB_HeatUnits)
        Me.FRM_TransientAccuracy.Location = New System.Drawing.Point(2730, 8)
        Me.FRM_TransientAccuracy.Name = "FRM_TransientAccuracy"
        Me.FRM_TransientAccuracy.Size = New System.Drawing.Size(120, 76)
        Me.FRM_TransientAccuracy.Text = "Transient Accuracy"
        '
        'BTN_TransAccInfo
        '
        Me.BTN_TransAccInfo.Location = New System.Drawing.Point(2730, 88)
        Me.BTN_TransAccInfo.Name = "BTN_TransAccInfo"
        Me.BTN_TransAccInfo.Size = New System.Drawing.Size(85, 25)
        Me.BTN_TransAccInfo.Text = "Trans Acc Info"
        '
        'CMB_Known_Initially
        '
        Me.CMB_Known_Initially.Location = New System.Drawing.Point(2730, 117)
        Me.CMB_Known_Initially.Name = "CMB_Known_Initially"
        Me.CMB_Known_Initially.Size = New System.Drawing.Size(100, 21)
        '
        'TAB_Status
        '
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Text = "S&tatus"
        '
        'TAB_Notes
        '
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Text = "No&tes"
        '
        'TXT_Notes
        '
        Me.TXT_Notes.Location = New System.Drawing.Point(8, 8)
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_DesignFactorJct
        '
        Me.TXT_DesignFactorJct.Location = New System.Drawing.Point(8, 20)
        Me.TXT_DesignFactorJct.Name = "TXT_DesignFactorJct"
        Me.TXT_DesignFactorJct.Size = New System.Drawing.Size(100, 20)
        '
        'IMG_Icon
        '
        Me.IMG_Icon.Location = New System.Drawing.Point(8, 20)
        Me.IMG_Icon.Name = "IMG_Icon"
        Me.IMG_Icon.Size = New System.Drawing.Size(32, 32)
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Text = "&Transient"
        '
        'TAB_Sizing
        '
        Me.TAB_Sizing.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_Sizing.Name = "TAB_Sizing"
        Me.TAB_Sizing.Text = "Cost"
        '
        'FRM_Sizing
        '
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
        Me.FRM_Sizing.Location = New System.Drawing.Point(8, 33)
        Me.FRM_Sizing.Name = "FRM_Sizing"
        Me.FRM_Sizing.Size = New System.Drawing.Size(186, 92)
        Me.FRM_Sizing.Text = "Cost Report"
        '
        'OPT_IncludeCost_All
        '
        Me.OPT_IncludeCost_All.Location = New System.Drawing.Point(8, 20)
        Me.OPT_IncludeCost_All.Name = "OPT_IncludeCost_All"
        Me.OPT_IncludeCost_All.Size = New System.Drawing.Size(170, 18)
        Me.OPT_IncludeCost_All.Text = "&Include in Cost Report and Sizing Calculations"
        Me.OPT_IncludeCost_All.Tag = "2"
        '
        'OPT_IncludeCost_CostReportOnly
        '
        Me.OPT_IncludeCost_CostReportOnly.Location = New System.Drawing.Point(8, 42)
        Me.OPT_IncludeCost_CostReportOnly.Name = "OPT_IncludeCost_CostReportOnly"
        Me.OPT_IncludeCost_CostReportOnly.Size = New System.Drawing.Size(170, 18)
        Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in &Report"
        Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
        '
        'OPT_IncludeCost_DoNotInclude
        '
        Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(8, 64)
        Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
        Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(170, 18)
        Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost in &Report"
        Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
        '
        'LST_CostsInfo
        '
        Me.LST_CostsInfo.Location = New System.Drawing.Point(8, 129)
        Me.LST_CostsInfo.Name = "LST_CostsInfo"
        Me.LST_CostsInfo.Size = New System.Drawing.Size(200, 95)
        '
        'FRM_Display
        '
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.Location = New System.Drawing.Point(8, 8)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Size = New System.Drawing.Size(186, 70)
        Me.FRM_Display.Text = "Display on Workspace"
        '
        'FRM_Design
        '
        Me.FRM_Design.Controls.Add(Me.TXT_DesignFactorJct)
        Me.FRM_Design.Location = New System.Drawing.Point(8, 82)
        Me.FRM_Design.Name = "FRM_Design"
        Me.FRM_Design.Size = New System.Drawing.Size(120, 50)
        Me.FRM_Design.Text = "Design Factor"
        '
        'FRM_Icon
        '
        Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
        Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
        Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
        Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
        Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
        Me.FRM_Icon.Location = New System.Drawing.Point(8, 136)
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Size = New System.Drawing.Size(186, 159)
        Me.FRM_Icon.Text = "Workspace Icon"
        '
        'FRM_TransientData
        '
        Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_TransientData.Location = New System.Drawing.Point(8, 82)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Size = New System.Drawing.Size(476, 401)
        Me.FRM_TransientData.Text = "Transient Data"
        '
        'OPT_AbsoluteTransient_Relative
        '
        Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(8, 351)
        Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
        Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(170, 18)
        Me.OPT_AbsoluteTransient_Relative.Text = "Relative To Steady-State Val&ue"
        Me.OPT_AbsoluteTransient_Relative.Tag = "1"
        '
        'OPT_AbsoluteTransient_Absolute
        '
        Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(8, 373)
        Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
        Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(170, 18)
        Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute Val&ues"
        Me.OPT_AbsoluteTransient_Absolute.Tag = "0"
        '
        'TAB_TransientData
        '
        Me.TAB_TransientData.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_TransientData_FirstTransient, Me.TAB_TransientData_SecondTransient})
        Me.TAB_TransientData.Location = New System.Drawing.Point(8, 20)
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.Size = New System.Drawing.Size(460, 327)
        '
        'TAB_TransientData_FirstTransient
        '
        Me.TAB_TransientData_FirstTransient.Controls.Add(Me.FRM_TransientTab_FirstTransient)
        Me.TAB_TransientData_FirstTransient.Name = "TAB_TransientData_FirstTransient"
        Me.TAB_TransientData_FirstTransient.Text = "&First Transient"
        '
        'BTN_EditTransGrid_FirstTransient
        '
        Me.BTN_EditTransGrid_FirstTransient.Location = New System.Drawing.Point(8, 8)
        Me.BTN_EditTransGrid_FirstTransient.Name = "BTN_EditTransGrid_FirstTransient"
        Me.BTN_EditTransGrid_FirstTransient.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditTransGrid_FirstTransient.Text = "          Edit Table"
        '
        'CHK_RepeatTransient_FirstTransient
        '
        Me.CHK_RepeatTransient_FirstTransient.Location = New System.Drawing.Point(8, 37)
        Me.CHK_RepeatTransient_FirstTransient.Name = "CHK_RepeatTransient_FirstTransient"
        Me.CHK_RepeatTransient_FirstTransient.Size = New System.Drawing.Size(170, 18)
        Me.CHK_RepeatTransient_FirstTransient.Text = "&Repeat Transient"
        '
        'BTN_ShowGraph_FirstTransient
        '
        Me.BTN_ShowGraph_FirstTransient.Location = New System.Drawing.Point(8, 59)
        Me.BTN_ShowGraph_FirstTransient.Name = "BTN_ShowGraph_FirstTransient"
        Me.BTN_ShowGraph_FirstTransient.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowGraph_FirstTransient.Text = "Sho&w Graph..."
        '
        'GRD_TransientData_FirstTransient
        '
        Me.GRD_TransientData_FirstTransient.Location = New System.Drawing.Point(8, 88)
        Me.GRD_TransientData_FirstTransient.Name = "GRD_TransientData_FirstTransient"
        Me.GRD_TransientData_FirstTransient.Size = New System.Drawing.Size(420, 160)
        '
        'TAB_TransientData_SecondTransient
        '
        Me.TAB_TransientData_SecondTransient.Controls.Add(Me.FRM_TransientTab_SecondTransient)
        Me.TAB_TransientData_SecondTransient.Name = "TAB_TransientData_SecondTransient"
        Me.TAB_TransientData_SecondTransient.Text = "S&econd Transient"
        '
        'FRM_TransientTab_SecondTransient
        '
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_EditTransGrid_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.BTN_ShowGraph_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.CHK_RepeatTransient_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Controls.Add(Me.GRD_TransientData_SecondTransient)
        Me.FRM_TransientTab_SecondTransient.Location = New System.Drawing.Point(8, 8)
        Me.FRM_TransientTab_SecondTransient.Name = "FRM_TransientTab_SecondTransient"
        Me.FRM_TransientTab_SecondTransient.Size = New System.Drawing.Size(436, 258)
        '
        'BTN_EditTransGrid_SecondTransient
        '
        Me.BTN_EditTransGrid_SecondTransient.Location = New System.Drawing.Point(8, 8)
        Me.BTN_EditTransGrid_SecondTransient.Name = "BTN_EditTransGrid_SecondTransient"
        Me.BTN_EditTransGrid_SecondTransient.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditTransGrid_SecondTransient.Text = "          Edit Table"
        '
        'BTN_ShowGraph_SecondTransient
        '
        Me.BTN_ShowGraph_SecondTransient.Location = New System.Drawing.Point(8, 37)
        Me.BTN_ShowGraph_SecondTransient.Name = "BTN_ShowGraph_SecondTransient"
        Me.BTN_ShowGraph_SecondTransient.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowGraph_SecondTransient.Text = "Sho&w Graph..."
        '
        'CHK_RepeatTransient_SecondTransient
        '
        Me.CHK_RepeatTransient_SecondTransient.Location = New System.Drawing.Point(8, 66)
        Me.CHK_RepeatTransient_SecondTransient.Name = "CHK_RepeatTransient_SecondTransient"
        Me.CHK_RepeatTransient_SecondTransient.Size = New System.Drawing.Size(170, 18)
        Me.CHK_RepeatTransient_SecondTransient.Text = "&Repeat Transient"
        '
        'GRD_TransientData_SecondTransient
        '
        Me.GRD_TransientData_SecondTransient.Location = New System.Drawing.Point(8, 88)
        Me.GRD_TransientData_SecondTransient.Name = "GRD_TransientData_SecondTransient"
        Me.GRD_TransientData_SecondTransient.Size = New System.Drawing.Size(420, 160)
        '
        'FRM_Event
        '
        Me.FRM_Event.Controls.Add(Me.TAB_Event)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualSequential)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Single)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_Time)
        Me.FRM_Event.Controls.Add(Me.OPT_StartTransient_DualCyclic)
        Me.FRM_Event.Location = New System.Drawing.Point(496, 8)
        Me.FRM_Event.Name = "FRM_Event"
        Me.FRM_Event.Size = New System.Drawing.Size(224, 484)
        Me.FRM_Event.Text = "Initiation of Transient"
        '
        'OPT_StartTransient_DualSequential
        '
        Me.OPT_StartTransient_DualSequential.Location = New System.Drawing.Point(8, 390)
        Me.OPT_StartTransient_DualSequential.Name = "OPT_StartTransient_DualSequential"
        Me.OPT_StartTransient_DualSequential.Size = New System.Drawing.Size(170, 18)
        Me.OPT_StartTransient_DualSequential.Text = "Dual Event Se&quential"
        Me.OPT_StartTransient_DualSequential.Tag = "3"
        '
        'OPT_StartTransient_Single
        '
        Me.OPT_StartTransient_Single.Location = New System.Drawing.Point(8, 412)
        Me.OPT_StartTransient_Single.Name = "OPT_StartTransient_Single"
        Me.OPT_StartTransient_Single.Size = New System.Drawing.Size(170, 18)
        Me.OPT_StartTransient_Single.Text = "&Single Event"
        Me.OPT_StartTransient_Single.Tag = "1"
        '
        'OPT_StartTransient_Time
        '
        Me.OPT_StartTransient_Time.Location = New System.Drawing.Point(8, 434)
        Me.OPT_StartTransient_Time.Name = "OPT_StartTransient_Time"
        Me.OPT_StartTransient_Time.Size = New System.Drawing.Size(170, 18)
        Me.OPT_StartTransient_Time.Text = "T&ime"
        Me.OPT_StartTransient_Time.Tag = "0"
        '
        'OPT_StartTransient_DualCyclic
        '
        Me.OPT_StartTransient_DualCyclic.Location = New System.Drawing.Point(8, 456)
        Me.OPT_StartTransient_DualCyclic.Name = "OPT_StartTransient_DualCyclic"
        Me.OPT_StartTransient_DualCyclic.Size = New System.Drawing.Size(170, 18)
        Me.OPT_StartTransient_DualCyclic.Text = "Dual Event C&yclic"
        Me.OPT_StartTransient_DualCyclic.Tag = "2"
        '
        'TAB_Event
        '
        Me.TAB_Event.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Event_FirstEvent, Me.TAB_Event_SecondEvent})
        Me.TAB_Event.Location = New System.Drawing.Point(8, 20)
        Me.TAB_Event.Name = "TAB_Event"
        Me.TAB_Event.Size = New System.Drawing.Size(208, 366)
        '
        'TAB_Event_FirstEvent
        '
        Me.TAB_Event_FirstEvent.Controls.Add(Me.FRM_EventTab_FirstEvent)
        Me.TAB_Event_FirstEvent.Name = "TAB_Event_FirstEvent"
        Me.TAB_Event_FirstEvent.Text = "First Event"
        '
        'FRM_EventTab_FirstEvent
        '
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventOperator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventSecondLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventFirstLocation_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.TXT_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventValueUnits_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.CMB_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_Operator_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventSecondObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventFirstObject_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventValue_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Controls.Add(Me.LBL_EventParameter_FirstEvent)
        Me.FRM_EventTab_FirstEvent.Location = New System.Drawing.Point(8, 8)
        Me.FRM_EventTab_FirstEvent.Name = "FRM_EventTab_FirstEvent"
        Me.FRM_EventTab_FirstEvent.Size = New System.Drawing.Size(166, 318)
        '
        'CMB_EventOperator_FirstEvent
        '
        Me.CMB_EventOperator_FirstEvent.Location = New System.Drawing.Point(8, 8)
        Me.CMB_EventOperator_FirstEvent.Name = "CMB_EventOperator_FirstEvent"
        Me.CMB_EventOperator_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventSecondObject_FirstEvent
        '
        Me.CMB_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(8, 33)
        Me.CMB_EventSecondObject_FirstEvent.Name = "CMB_EventSecondObject_FirstEvent"
        Me.CMB_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventSecondLocation_FirstEvent
        '
        Me.CMB_EventSecondLocation_FirstEvent.Location = New System.Drawing.Point(8, 58)
        Me.CMB_EventSecondLocation_FirstEvent.Name = "CMB_EventSecondLocation_FirstEvent"
        Me.CMB_EventSecondLocation_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventFirstObject_FirstEvent
        '
        Me.CMB_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(8, 83)
        Me.CMB_EventFirstObject_FirstEvent.Name = "CMB_EventFirstObject_FirstEvent"
        Me.CMB_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventFirstLocation_FirstEvent
        '
        Me.CMB_EventFirstLocation_FirstEvent.Location = New System.Drawing.Point(8, 108)
        Me.CMB_EventFirstLocation_FirstEvent.Name = "CMB_EventFirstLocation_FirstEvent"
        Me.CMB_EventFirstLocation_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'TXT_EventValue_FirstEvent
        '
        Me.TXT_EventValue_FirstEvent.Location = New System.Drawing.Point(8, 133)
        Me.TXT_EventValue_FirstEvent.Name = "TXT_EventValue_FirstEvent"
        Me.TXT_EventValue_FirstEvent.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_EventValueUnits_FirstEvent
        '
        Me.CMB_EventValueUnits_FirstEvent.Location = New System.Drawing.Point(8, 157)
        Me.CMB_EventValueUnits_FirstEvent.Name = "CMB_EventValueUnits_FirstEvent"
        Me.CMB_EventValueUnits_FirstEvent.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_EventParameter_FirstEvent
        '
        Me.CMB_EventParameter_FirstEvent.Location = New System.Drawing.Point(8, 182)
        Me.CMB_EventParameter_FirstEvent.Name = "CMB_EventParameter_FirstEvent"
        Me.CMB_EventParameter_FirstEvent.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_Operator_FirstEvent
        '
        Me.LBL_Operator_FirstEvent.Location = New System.Drawing.Point(8, 207)
        Me.LBL_Operator_FirstEvent.Name = "LBL_Operator_FirstEvent"
        Me.LBL_Operator_FirstEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Operator_FirstEvent.Text = "Condition:"
        '
        'LBL_EventSecondObject_FirstEvent
        '
        Me.LBL_EventSecondObject_FirstEvent.Location = New System.Drawing.Point(8, 228)
        Me.LBL_EventSecondObject_FirstEvent.Name = "LBL_EventSecondObject_FirstEvent"
        Me.LBL_EventSecondObject_FirstEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventSecondObject_FirstEvent.Text = "Second Pipe:"
        '
        'LBL_EventFirstObject_FirstEvent
        '
        Me.LBL_EventFirstObject_FirstEvent.Location = New System.Drawing.Point(8, 249)
        Me.LBL_EventFirstObject_FirstEvent.Name = "LBL_EventFirstObject_FirstEvent"
        Me.LBL_EventFirstObject_FirstEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventFirstObject_FirstEvent.Text = "Junction:"
        '
        'LBL_EventValue_FirstEvent
        '
        Me.LBL_EventValue_FirstEvent.Location = New System.Drawing.Point(8, 270)
        Me.LBL_EventValue_FirstEvent.Name = "LBL_EventValue_FirstEvent"
        Me.LBL_EventValue_FirstEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventValue_FirstEvent.Text = "Value:"
        '
        'LBL_EventParameter_FirstEvent
        '
        Me.LBL_EventParameter_FirstEvent.Location = New System.Drawing.Point(8, 291)
        Me.LBL_EventParameter_FirstEvent.Name = "LBL_EventParameter_FirstEvent"
        Me.LBL_EventParameter_FirstEvent.Size = New System.Drawing.Size(150, 17)
        Me.LBL_EventParameter_FirstEvent.Text = "Event Type:"
        '
        'TAB_Event_SecondEvent
        '
        Me.TAB_Event_SecondEvent.Controls.Add(Me.FRM_EventTab_SecondEvent)
        Me.TAB_Event_SecondEvent.Name = "TAB_Event_SecondEvent"
        Me.TAB_Event_SecondEvent.Text = "S&econd Event"
        '
        'FRM_EventTab_SecondEvent
        '
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventOperator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.LBL_Operator_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventParameter_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventValueUnits_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.TXT_EventValue_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventFirstObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondLocation_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Controls.Add(Me.CMB_EventSecondObject_SecondEvent)
        Me.FRM_EventTab_SecondEvent.Location = New System.Drawing.Point(8, 8)
        Me.FRM_EventTab_SecondEvent.Name = "FRM_EventTab_SecondEvent"
        Me.FRM_EventTab_SecondEvent.Size = New System.Drawing.Size(166, 318)
        '
        'CMB_EventParameter_SecondEvent
        '
        Me.CMB_EventParameter_SecondEvent.Location = New System.Drawing.Point(8, 138)
        Me.CMB_EventParameter_SecondEvent.Name = "CMB_EventParameter_SecondEvent"
        Me.CMB_EventParameter_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventValueUnits_SecondEvent
        '
        Me.CMB_EventValueUnits_SecondEvent.Location = New System.Drawing.Point(8, 163)
        Me.CMB_EventValueUnits_SecondEvent.Name = "CMB_EventValueUnits_SecondEvent"
        Me.CMB_EventValueUnits_SecondEvent.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_EventValue_SecondEvent
        '
        Me.TXT_EventValue_SecondEvent.Location = New System.Drawing.Point(8, 188)
        Me.TXT_EventValue_SecondEvent.Name = "TXT_EventValue_SecondEvent"
        Me.TXT_EventValue_SecondEvent.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_EventFirstLocation_SecondEvent
        '
        Me.CMB_EventFirstLocation_SecondEvent.Location = New System.Drawing.Point(8, 212)
        Me.CMB_EventFirstLocation_SecondEvent.Name = "CMB_EventFirstLocation_SecondEvent"
        Me.CMB_EventFirstLocation_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventFirstObject_SecondEvent
        '
        Me.CMB_EventFirstObject_SecondEvent.Location = New System.Drawing.Point(8, 237)
        Me.CMB_EventFirstObject_SecondEvent.Name = "CMB_EventFirstObject_SecondEvent"
        Me.CMB_EventFirstObject_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventSecondLocation_SecondEvent
        '
        Me.CMB_EventSecondLocation_SecondEvent.Location = New System.Drawing.Point(8, 262)
        Me.CMB_EventSecondLocation_SecondEvent.Name = "CMB_EventSecondLocation_SecondEvent"
        Me.CMB_EventSecondLocation_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_EventSecondObject_SecondEvent
        '
        Me.CMB_EventSecondObject_SecondEvent.Location = New System.Drawing.Point(8, 287)
        Me.CMB_EventSecondObject_SecondEvent.Name = "CMB_EventSecondObject_SecondEvent"
        Me.CMB_EventSecondObject_SecondEvent.Size = New System.Drawing.Size(150, 21)
        '
        'SSTab
        '
        Me.SSTab.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.SSTabPage1})
        Me.SSTab.Location = New System.Drawing.Point(772, 8)
        Me.SSTab.Name = "SSTab"
        Me.SSTab.Size = New System.Drawing.Size(208, 130)
        '
        'SSTabPage1
        '
        Me.SSTabPage1.Name = "SSTabPage1"
        Me.SSTabPage1.Text = "SSTab Page1"
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.mAddTime, Me.ToolStripSeparator1, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "mEditGrid"
        '
        'mPaste
        '
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Text = "&Paste"
        '
        'mClear
        '
        Me.mClear.Name = "mClear"
        Me.mClear.Text = "Clear All Data"
        '
        'mImport
        '
        Me.mImport.Name = "mImport"
        Me.mImport.Text = "Import From File..."
        '
        'mCopy
        '
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'mAddTime
        '
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Text = "Add Time Offset"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'mChangeMaxDataPoints
        '
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        '
        '_FRM_TabFolder_7
        '
        Me._FRM_TabFolder_7.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_7.Name = "_FRM_TabFolder_7"
        Me._FRM_TabFolder_7.Size = New System.Drawing.Size(120, 40)
        '
        'LST_Undefined
        '
        Me.LST_Undefined.Location = New System.Drawing.Point(8, 8)
        Me.LST_Undefined.Name = "LST_Undefined"
        Me.LST_Undefined.Size = New System.Drawing.Size(200, 95)
        '
        'LBL_Undefined
        '
        Me.LBL_Undefined.Location = New System.Drawing.Point(8, 107)
        Me.LBL_Undefined.Name = "LBL_Undefined"
        Me.LBL_Undefined.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Undefined.Text = "Undefined Items:"
        '
        '_FRM_TabFolder_6
        '
        Me._FRM_TabFolder_6.Controls.Add(Me.LST_Undefined)
        Me._FRM_TabFolder_6.Controls.Add(Me.LBL_Undefined)
        Me._FRM_TabFolder_6.Location = New System.Drawing.Point(8, 52)
        Me._FRM_TabFolder_6.Name = "_FRM_TabFolder_6"
        Me._FRM_TabFolder_6.Size = New System.Drawing.Size(216, 134)
        '
        'BTN_ClearText
        '
        Me.BTN_ClearText.Location = New System.Drawing.Point(8, 32)
        Me.BTN_ClearText.Name = "BTN_ClearText"
        Me.BTN_ClearText.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ClearText.Text = "Clear Te&xt"
        '
        '_FRM_TabFolder_5
        '
        Me._FRM_TabFolder_5.Controls.Add(Me.TXT_Notes)
        Me._FRM_TabFolder_5.Controls.Add(Me.BTN_ClearText)
        Me._FRM_TabFolder_5.Location = New System.Drawing.Point(8, 190)
        Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
        Me._FRM_TabFolder_5.Size = New System.Drawing.Size(120, 67)
        '
        'BTN_SetJctCost
        '
        Me.BTN_SetJctCost.Location = New System.Drawing.Point(8, 228)
        Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
        Me.BTN_SetJctCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SetJctCost.Text = "Cost Application..."
        '
        'LBL_CostDBDesc
        '
        Me.LBL_CostDBDesc.Location = New System.Drawing.Point(8, 257)
        Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
        Me.LBL_CostDBDesc.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CostDBDesc.Text = "Cost Information:"
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_7)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_6)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_5)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Text = "&Design Alerts"
        '
        '_FRM_DesignAlerts
        '
        Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
        Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
        Me._FRM_DesignAlerts.Location = New System.Drawing.Point(8, 261)
        Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(216, 250)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 17)
        Me.Label3.Text = "D&efined Design Alerts:"
        '
        'BTN_DAInvert
        '
        Me.BTN_DAInvert.Location = New System.Drawing.Point(8, 29)
        Me.BTN_DAInvert.Name = "BTN_DAInvert"
        Me.BTN_DAInvert.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DAInvert.Text = "Invert"
        '
        'BTN_DAAll
        '
        Me.BTN_DAAll.Location = New System.Drawing.Point(8, 58)
        Me.BTN_DAAll.Name = "BTN_DAAll"
        Me.BTN_DAAll.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DAAll.Text = "All"
        '
        'BTN_DANone
        '
        Me.BTN_DANone.Location = New System.Drawing.Point(8, 87)
        Me.BTN_DANone.Name = "BTN_DANone"
        Me.BTN_DANone.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DANone.Text = "None"
        '
        'BTN_DAManager
        '
        Me.BTN_DAManager.Location = New System.Drawing.Point(8, 116)
        Me.BTN_DAManager.Name = "BTN_DAManager"
        Me.BTN_DAManager.Size = New System.Drawing.Size(85, 25)
        Me.BTN_DAManager.Text = "     Design Alert &Manager..."
        '
        'LST_DesignAlerts
        '
        Me.LST_DesignAlerts.Location = New System.Drawing.Point(8, 145)
        Me.LST_DesignAlerts.Name = "LST_DesignAlerts"
        Me.LST_DesignAlerts.Size = New System.Drawing.Size(200, 95)
        '
        'TAB_Optional
        '
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_Optional.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Text = "O&ptional"
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.Controls.Add(Me.CMB_TransientModel)
        Me._FRM_TabFolder_4.Controls.Add(Me.FRM_Sizing)
        Me._FRM_TabFolder_4.Controls.Add(Me.LST_CostsInfo)
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_SetJctCost)
        Me._FRM_TabFolder_4.Controls.Add(Me.LBL_CostDBDesc)
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(216, 284)
        '
        'CHK_DisplayName
        '
        Me.CHK_DisplayName.Location = New System.Drawing.Point(8, 20)
        Me.CHK_DisplayName.Name = "CHK_DisplayName"
        Me.CHK_DisplayName.Size = New System.Drawing.Size(170, 18)
        Me.CHK_DisplayName.Text = "J&unction Name"
        '
        'CHK_DisplayNumber
        '
        Me.CHK_DisplayNumber.Location = New System.Drawing.Point(8, 42)
        Me.CHK_DisplayNumber.Name = "CHK_DisplayNumber"
        Me.CHK_DisplayNumber.Size = New System.Drawing.Size(170, 18)
        Me.CHK_DisplayNumber.Text = "Junction Numb&er"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 252)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(150, 17)
        Me.Label12.Text = "Label12"
        '
        'BTN_ChangeIcon
        '
        Me.BTN_ChangeIcon.Location = New System.Drawing.Point(8, 56)
        Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
        Me.BTN_ChangeIcon.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ChangeIcon.Text = "Change &Icon..."
        '
        'CMB_IconSize
        '
        Me.CMB_IconSize.Location = New System.Drawing.Point(8, 85)
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.Size = New System.Drawing.Size(150, 21)
        '
        'CHK_DefaultIconSize
        '
        Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(8, 110)
        Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
        Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(170, 18)
        Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
        '
        'LBL_IconSize
        '
        Me.LBL_IconSize.Location = New System.Drawing.Point(8, 132)
        Me.LBL_IconSize.Name = "LBL_IconSize"
        Me.LBL_IconSize.Size = New System.Drawing.Size(150, 17)
        Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(8, 52)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(202, 326)
        '
        'FRM_TransientTab_FirstTransient
        '
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_EditTransGrid_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.CHK_RepeatTransient_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.BTN_ShowGraph_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.GRD_TransientData_FirstTransient)
        Me.FRM_TransientTab_FirstTransient.Controls.Add(Me.Label12)
        Me.FRM_TransientTab_FirstTransient.Location = New System.Drawing.Point(8, 8)
        Me.FRM_TransientTab_FirstTransient.Name = "FRM_TransientTab_FirstTransient"
        Me.FRM_TransientTab_FirstTransient.Size = New System.Drawing.Size(436, 279)
        '
        'OPT_ThermoHeatVol
        '
        Me.OPT_ThermoHeatVol.Location = New System.Drawing.Point(8, 20)
        Me.OPT_ThermoHeatVol.Name = "OPT_ThermoHeatVol"
        Me.OPT_ThermoHeatVol.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ThermoHeatVol.Text = "Thermo Heat Vol"
        '
        'OPT_ThermoIsothermal
        '
        Me.OPT_ThermoIsothermal.Location = New System.Drawing.Point(8, 42)
        Me.OPT_ThermoIsothermal.Name = "OPT_ThermoIsothermal"
        Me.OPT_ThermoIsothermal.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ThermoIsothermal.Text = "Thermo Isothermal"
        '
        'OPT_ThermoAdiabatic
        '
        Me.OPT_ThermoAdiabatic.Location = New System.Drawing.Point(8, 64)
        Me.OPT_ThermoAdiabatic.Name = "OPT_ThermoAdiabatic"
        Me.OPT_ThermoAdiabatic.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ThermoAdiabatic.Text = "Thermo Adiabatic"
        '
        'LBL_InitialVolume
        '
        Me.LBL_InitialVolume.Location = New System.Drawing.Point(8, 86)
        Me.LBL_InitialVolume.Name = "LBL_InitialVolume"
        Me.LBL_InitialVolume.Size = New System.Drawing.Size(150, 17)
        Me.LBL_InitialVolume.Text = "Initial Volume"
        '
        'TXT_InitialVolume
        '
        Me.TXT_InitialVolume.Location = New System.Drawing.Point(8, 107)
        Me.TXT_InitialVolume.Name = "TXT_InitialVolume"
        Me.TXT_InitialVolume.Size = New System.Drawing.Size(100, 20)
        '
        'FRM_TankModel
        '
        Me.FRM_TankModel.Controls.Add(Me.OPT_ThermoHeatVol)
        Me.FRM_TankModel.Controls.Add(Me.OPT_ThermoIsothermal)
        Me.FRM_TankModel.Controls.Add(Me.OPT_ThermoAdiabatic)
        Me.FRM_TankModel.Controls.Add(Me.LBL_InitialVolume)
        Me.FRM_TankModel.Controls.Add(Me.TXT_InitialVolume)
        Me.FRM_TankModel.Location = New System.Drawing.Point(8, 8)
        Me.FRM_TankModel.Name = "FRM_TankModel"
        Me.FRM_TankModel.Size = New System.Drawing.Size(186, 137)
        Me.FRM_TankModel.Text = "Tank Model"
        '
        'PNL_TransientTank
        '
        Me.PNL_TransientTank.Controls.Add(Me.FRM_TankModel)
        Me.PNL_TransientTank.Location = New System.Drawing.Point(8, 20)
        Me.PNL_TransientTank.Name = "PNL_TransientTank"
        Me.PNL_TransientTank.Size = New System.Drawing.Size(202, 155)
        '
        'FRM_FiniteTankParameters
        '
        Me.FRM_FiniteTankParameters.Controls.Add(Me.PNL_TransientTank)
        Me.FRM_FiniteTankParameters.Location = New System.Drawing.Point(8, 20)
        Me.FRM_FiniteTankParameters.Name = "FRM_FiniteTankParameters"
        Me.FRM_FiniteTankParameters.Size = New System.Drawing.Size(218, 185)
        Me.FRM_FiniteTankParameters.Text = "Finite Tank Parameters"
        '
        'FRM_InitialConditions
        '
        Me.FRM_InitialConditions.Controls.Add(Me.FRM_FiniteTankParameters)
        Me.FRM_InitialConditions.Location = New System.Drawing.Point(2730, 142)
        Me.FRM_InitialConditions.Name = "FRM_InitialConditions"
        Me.FRM_InitialConditions.Size = New System.Drawing.Size(234, 215)
        Me.FRM_InitialConditions.Text = "Initial Conditions"
        '
        'OPT_InitialCondition_Known
        '
        Me.OPT_InitialCondition_Known.Location = New System.Drawing.Point(2730, 361)
        Me.OPT_InitialCondition_Known.Name = "OPT_InitialCondition_Known"
        Me.OPT_InitialCondition_Known.Size = New System.Drawing.Size(170, 18)
        Me.OPT_InitialCondition_Known.Text = "Initial Condition Known"
        '
        'OPT_InitialCondition_SS
        '
        Me.OPT_InitialCondition_SS.Location = New System.Drawing.Point(2730, 383)
        Me.OPT_InitialCondition_SS.Name = "OPT_InitialCondition_SS"
        Me.OPT_InitialCondition_SS.Size = New System.Drawing.Size(170, 18)
        Me.OPT_InitialCondition_SS.Text = "Initial Condition SS"
        '
        'LBL_HeatUnits
        '
        Me.LBL_HeatUnits.Location = New System.Drawing.Point(2730, 405)
        Me.LBL_HeatUnits.Name = "LBL_HeatUnits"
        Me.LBL_HeatUnits.Size = New System.Drawing.Size(150, 17)
        Me.LBL_HeatUnits.Text = "Heat Units"
        '
        'OPT_TransAcc_High
        '
        Me.OPT_TransAcc_High.Location = New System.Drawing.Point(2730, 426)
        Me.OPT_TransAcc_High.Name = "OPT_TransAcc_High"
        Me.OPT_TransAcc_High.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TransAcc_High.Text = "Trans Acc High"
        '
        'OPT_TransAcc_Standard
        '
        Me.OPT_TransAcc_Standard.Location = New System.Drawing.Point(2730, 448)
        Me.OPT_TransAcc_Standard.Name = "OPT_TransAcc_Standard"
        Me.OPT_TransAcc_Standard.Size = New System.Drawing.Size(170, 18)
        Me.OPT_TransAcc_Standard.Text = "Trans Acc Standard"
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(8, 299)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LayersInfoHelp.Text = "Layers Info Help"
        '
        'TTP_InputInvalid
        '
        '
        'Tank_Form
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 595)
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.SSTab)
        Me.Controls.Add(Me.LBL_TransientType)
        Me.Controls.Add(Me.FRM_TankGeometry)
        Me.Controls.Add(Me.BTN_EditAreaGrid)
        Me.Controls.Add(Me.LBL_TankVolumeUnits)
        Me.Controls.Add(Me.CMB_TankVolumeUnits)
        Me.Controls.Add(Me.GRD_TankVolume)
        Me.Controls.Add(Me.FRM_PipeLocationBasis)
        Me.Controls.Add(Me.CMB_SameAs)
        Me.Controls.Add(Me.BTN_Jump)
        Me.Controls.Add(Me.CMB_Name)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.TXT_JctNumber)
        Me.Controls.Add(Me.CMB_CustomList)
        Me.Controls.Add(Me.FRM_Elevation)
        Me.Controls.Add(Me.LBL_ZeroDepthMessage)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_SameAs)
        Me.Controls.Add(Me.LBL_JctNumber)
        Me.Controls.Add(Me.LBL_Name)
        Me.Controls.Add(Me.LBL_CustomList)
        Me.Controls.Add(Me.LBL_NeededPipes)
        Me.Controls.Add(Me.FRM_TankHeight)
        Me.Controls.Add(Me.TXT_TankHeight)
        Me.Controls.Add(Me.CMB_TankHeightUnits)
        Me.Controls.Add(Me.IMG_ReservoirDiagram)
        Me.Controls.Add(Me.FRM_ThermodynamicProcess)
        Me.Controls.Add(Me.FRM_TransientAccuracy)
        Me.Controls.Add(Me.BTN_TransAccInfo)
        Me.Controls.Add(Me.CMB_Known_Initially)
        Me.Controls.Add(Me.FRM_InitialConditions)
        Me.Controls.Add(Me.OPT_InitialCondition_Known)
        Me.Controls.Add(Me.OPT_InitialCondition_SS)
        Me.Controls.Add(Me.LBL_HeatUnits)
        Me.Controls.Add(Me.OPT_TransAcc_High)
        Me.Controls.Add(Me.OPT_TransAcc_Standard)
        Me.Name = "Tank_Form"
        CType(Me.IMG_VariableTankAreaDiagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_TankVolume, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_PipeData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_ReservoirDiagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Event, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSTab, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FRM_InitialConditions.ResumeLayout(False)
        Me.FRM_FiniteTankParameters.ResumeLayout(False)
        Me.PNL_TransientTank.ResumeLayout(False)
        Me.FRM_TankModel.ResumeLayout(False)
        Me.FRM_TransientTab_FirstTransient.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.TAB_Optional.ResumeLayout(False)
        Me._FRM_DesignAlerts.ResumeLayout(False)
        Me.TAB_DesignAlerts.ResumeLayout(False)
        Me._FRM_TabFolder_5.ResumeLayout(False)
        Me._FRM_TabFolder_6.ResumeLayout(False)
        Me.SSTab.ResumeLayout(False)
        Me.FRM_EventTab_SecondEvent.ResumeLayout(False)
        Me.TAB_Event_SecondEvent.ResumeLayout(False)
        Me.FRM_EventTab_FirstEvent.ResumeLayout(False)
        Me.TAB_Event_FirstEvent.ResumeLayout(False)
        Me.TAB_Event.ResumeLayout(False)
        Me.FRM_Event.ResumeLayout(False)
        Me.FRM_TransientTab_SecondTransient.ResumeLayout(False)
        Me.TAB_TransientData_SecondTransient.ResumeLayout(False)
        Me.TAB_TransientData_FirstTransient.ResumeLayout(False)
        Me.TAB_TransientData.ResumeLayout(False)
        Me.FRM_TransientData.ResumeLayout(False)
        Me.FRM_Icon.ResumeLayout(False)
        Me.FRM_Design.ResumeLayout(False)
        Me.FRM_Display.ResumeLayout(False)
        Me.FRM_Sizing.ResumeLayout(False)
        Me.TAB_Sizing.ResumeLayout(False)
        Me.TAB_Transient.ResumeLayout(False)
        Me.FRM_TransientAccuracy.ResumeLayout(False)
        Me.FRM_ThermodynamicProcess.ResumeLayout(False)
        Me.TAB_Specs.ResumeLayout(False)
        Me.FRM_TankConditions.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_TankHeight.ResumeLayout(False)
        Me.FRM_LiquidElevation.ResumeLayout(False)
        Me.FRM_PipeDepth.ResumeLayout(False)
        Me.FRM_InitialState.ResumeLayout(False)
        Me.FRM_ReservoirModel.ResumeLayout(False)
        Me.FRM_Polytropic.ResumeLayout(False)
        Me.FRM_Elevation.ResumeLayout(False)
        Me.FRM_PipeLocationBasis.ResumeLayout(False)
        Me.FRM_TankArea.ResumeLayout(False)
        Me.FRM_LiquidSurfaceBasis.ResumeLayout(False)
        Me.FRM_ReservoirData.ResumeLayout(False)
        Me.TAB_ReservoirModel.ResumeLayout(False)
        Me.FRM_TankGeometry.ResumeLayout(False)
        Me.FRM_VariableTankDiagram.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_ApplyTransient.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
