Partial Class HeatExchanger_Form
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HeatExchanger_Form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.TIM_ButtonFlash = New System.Windows.Forms.Timer(components)
		Me.FRM_Elevation = New System.Windows.Forms.GroupBox
		Me.TXT_Elevation = New System.Windows.Forms.TextBox
		Me.CMB_ElevationUnits = New CodeBase.UnitComboBox
		Me.TXT_ElevationOut = New System.Windows.Forms.TextBox
		Me.CHK_ElevationSame = New System.Windows.Forms.CheckBox
		Me.LBL_ElevationIn = New System.Windows.Forms.Label
		Me.LBL_ElevationOut = New System.Windows.Forms.Label
		Me.FRM_Pipes = New System.Windows.Forms.GroupBox
		Me.LBL_ConnectedPipe_Downstream = New System.Windows.Forms.Label
		Me.LBL_ConnectedPipe_Upstream = New System.Windows.Forms.Label
		Me.LBL_DownstreamPipe = New System.Windows.Forms.Label
		Me.LBL_UpstreamPipe = New System.Windows.Forms.Label
		Me.BTN_Jump = New System.Windows.Forms.Button
		Me.BTN_OK = New System.Windows.Forms.Button
		Me.BTN_Cancel = New System.Windows.Forms.Button
		Me.BTN_Help = New System.Windows.Forms.Button
		Me.TXT_JctNumber = New System.Windows.Forms.TextBox
		Me.TAB_Specs = New CodeBase.RENVEVIATab
		Me.TAB_LossModel = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel
		Me.TXT_BaseArea = New System.Windows.Forms.TextBox
		Me.TAB_Curve = New CodeBase.RENVEVIATab
		Me.TAB_Curve_ParametersAndConstants = New CodeBase.RENVEVIATabPage
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.GRD_Constants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.IMG_Equation = New System.Windows.Forms.PictureBox
		Me.TAB_Curve_LossMultipliers = New CodeBase.RENVEVIATabPage
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.BTN_EditLossGrid = New CodeBase.AFTButtonSplit
		Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.mPaste = New System.Windows.Forms.ToolStripMenuItem
		Me.mClear = New System.Windows.Forms.ToolStripMenuItem
		Me.mImport = New System.Windows.Forms.ToolStripMenuItem
		Me.mCopy = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
		Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem
		Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
		Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem
		Me.LBL_MultiplierDiameterUnits = New System.Windows.Forms.Label
		Me.GRD_LossMultiplier = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.LBL_OptionalColor = New System.Windows.Forms.Label
		Me.CMB_MultiplierDiameterUnits = New CodeBase.UnitComboBox
		Me.BTN_GetNominalID = New System.Windows.Forms.Button
		Me.TXT_Check = New System.Windows.Forms.TextBox
		Me.BTN_ScaleMultiplier = New System.Windows.Forms.Button
		Me.TAB_Curve_Graph = New CodeBase.RENVEVIATabPage
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.BTN_UpdateGraph = New System.Windows.Forms.Button
		Me.LBL_MaxAxis = New System.Windows.Forms.Label
		Me.GRA_Curve = New CodeBase.RENVEVIAGraph
		Me.TXT_MaxAxisValue = New System.Windows.Forms.TextBox
		Me.FRM_BaseAreaType = New System.Windows.Forms.GroupBox
		Me.CMB_BaseAreaType = New CodeBase.RENVEVIAComboBox
		Me.TXT_UserBaseArea = New System.Windows.Forms.TextBox
		Me.CMB_UserBaseAreaUnits = New CodeBase.UnitComboBox
		Me.FRM_TubeMaterial = New System.Windows.Forms.GroupBox
		Me.LBL_NumPasses = New System.Windows.Forms.Label
		Me.CMB_Material = New CodeBase.RENVEVIAComboBox
		Me.CMB_Size = New CodeBase.RENVEVIAComboBox
		Me.CMB_Type = New CodeBase.RENVEVIAComboBox
		Me.TXT_InnerDiameter = New System.Windows.Forms.TextBox
		Me.CMB_InnerDiameterUnits = New CodeBase.UnitComboBox
		Me.TXT_Length = New System.Windows.Forms.TextBox
		Me.CMB_LengthUnits = New CodeBase.UnitComboBox
		Me.TXT_NumTubes = New System.Windows.Forms.TextBox
		Me.TXT_NumPasses = New System.Windows.Forms.TextBox
		Me.TXT_PctBlocked = New System.Windows.Forms.TextBox
		Me.TXT_ScaleFactor = New System.Windows.Forms.TextBox
		Me.TXT_AddLoss = New System.Windows.Forms.TextBox
		Me.LBL_Size = New System.Windows.Forms.Label
		Me.LBL_Type = New System.Windows.Forms.Label
		Me.LBL_InnerDiameter = New System.Windows.Forms.Label
		Me.LBL_Material = New System.Windows.Forms.Label
		Me.LBL_Length = New System.Windows.Forms.Label
		Me.LBL_NumTubes = New System.Windows.Forms.Label
		Me.LBL_NumBlocked = New System.Windows.Forms.Label
		Me.LBL_ScaleFactor = New System.Windows.Forms.Label
		Me.LBL_ScalePercent = New System.Windows.Forms.Label
		Me.LBL_AddLoss = New System.Windows.Forms.Label
		Me.LBL_PerPass = New System.Windows.Forms.Label
		Me.LBL_Percent = New System.Windows.Forms.Label
		Me.FRM_LossModel = New System.Windows.Forms.GroupBox
		Me.BTN_Constants = New System.Windows.Forms.Button
		Me.OPT_Loss_KConstant = New System.Windows.Forms.RadioButton
		Me.OPT_Loss_ResistanceCurve = New System.Windows.Forms.RadioButton
		Me.OPT_Loss_TubeConfiguration = New System.Windows.Forms.RadioButton
		Me.TXT_Loss = New System.Windows.Forms.TextBox
		Me.LBL_Loss = New System.Windows.Forms.Label
		Me.FRM_Friction = New System.Windows.Forms.GroupBox
		Me.FRM_FrictionDatabase = New System.Windows.Forms.GroupBox
		Me.OPT_FrictionDatabase_Unspecified = New System.Windows.Forms.RadioButton
		Me.CMB_FrictionDatabase = New CodeBase.RENVEVIAComboBox
		Me.OPT_FrictionDatabase_Database = New System.Windows.Forms.RadioButton
		Me.CMB_FrictionType = New CodeBase.RENVEVIAComboBox
		Me.TXT_Friction = New System.Windows.Forms.TextBox
		Me.CMB_FrictionUnits = New CodeBase.UnitComboBox
		Me.BTN_LoadDefaultFrictionDataSet = New System.Windows.Forms.Button
		Me.TAB_ThermalData = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
		Me.FRM_HeatTransfer = New System.Windows.Forms.Panel
		Me.PNL_ThermalInputsNonxStream = New System.Windows.Forms.Panel
		Me.FRM_OverallU = New System.Windows.Forms.GroupBox
		Me.PIC_WallConductionHelp = New System.Windows.Forms.PictureBox
		Me.PIC_EffecectiveLengthHelp = New System.Windows.Forms.PictureBox
		Me.PIC_EstimatedUHelp = New System.Windows.Forms.PictureBox
		Me.LBL_ConstantOverallU = New System.Windows.Forms.Label
		Me.TXT_ConstantOverallU = New System.Windows.Forms.TextBox
		Me.CMB_ConstantOverallUUnits = New CodeBase.UnitComboBox
		Me.CMB_MetalThicknessUnits = New CodeBase.UnitComboBox
		Me.LBL_MetalThickness = New System.Windows.Forms.Label
		Me.TXT_MetalThickness = New System.Windows.Forms.TextBox
		Me.CMB_ConductionCoefficientUnits = New CodeBase.UnitComboBox
		Me.LBL_ConductionCoefficient = New System.Windows.Forms.Label
		Me.TXT_ConductionCoefficient = New System.Windows.Forms.TextBox
		Me.OPT_EstimatedOverallU = New System.Windows.Forms.RadioButton
		Me.OPT_ConstantOverallU = New System.Windows.Forms.RadioButton
		Me.OPT_VariableWithFlowOverallU = New System.Windows.Forms.RadioButton
		Me.CMB_ThermalUnits_ControlledOutletTemperature = New CodeBase.UnitComboBox
		Me.LBL_ControlTemp = New System.Windows.Forms.Label
		Me.LBL_SecondArea = New System.Windows.Forms.Label
		Me.TXT_Thermal_HeatTransferArea = New System.Windows.Forms.TextBox
		Me.CMB_ThermalUnits_HeatTransferArea = New CodeBase.UnitComboBox
		Me.TXT_Thermal_ControlledOutletTemperature = New System.Windows.Forms.TextBox
		Me.FRM_ReferenceConvectionCoefficient = New System.Windows.Forms.GroupBox
		Me.PIC_ReRatioExponentHelp = New System.Windows.Forms.PictureBox
		Me.CMB_RefDynamicViscosityUnits = New CodeBase.UnitComboBox
		Me.CMB_RefMassFlowUnits = New CodeBase.UnitComboBox
		Me.LBL_RefDynamicViscosity = New System.Windows.Forms.Label
		Me.TXT_RefDynamicViscosity = New System.Windows.Forms.TextBox
		Me.LBL_ReynoldsRatioExponent = New System.Windows.Forms.Label
		Me.TXT_ReynoldsRatioExponent = New System.Windows.Forms.TextBox
		Me.LBL_RefMassFlow = New System.Windows.Forms.Label
		Me.TXT_RefMassFlow = New System.Windows.Forms.TextBox
		Me.CMB_RefConvectionCoefficientUnits = New CodeBase.UnitComboBox
		Me.LBL_RefConvectionCoefficient = New System.Windows.Forms.Label
		Me.TXT_RefConvectionCoefficient = New System.Windows.Forms.TextBox
		Me.FRM_SecondaryFluidData = New System.Windows.Forms.GroupBox
		Me.CMB_SecondaryConvectionCoeffUnits = New CodeBase.UnitComboBox
		Me.LBL_SecondaryConvectionCoeff = New System.Windows.Forms.Label
		Me.TXT_SecondaryConvectionCoeff = New System.Windows.Forms.TextBox
		Me.TXT_Thermal_FlowRate = New System.Windows.Forms.TextBox
		Me.LBL_SecondInletTemp = New System.Windows.Forms.Label
		Me.CMB_ThermalUnits_FlowRate = New CodeBase.UnitComboBox
		Me.LBL_SecondSpecificHeat = New System.Windows.Forms.Label
		Me.TXT_Thermal_SpecificHeat = New System.Windows.Forms.TextBox
		Me.LBL_SecondFlowRate = New System.Windows.Forms.Label
		Me.CMB_ThermalUnits_SpecificHeat = New CodeBase.UnitComboBox
		Me.TXT_Thermal_InletTemperature = New System.Windows.Forms.TextBox
		Me.CMB_ThermalUnits_InletTemperature = New CodeBase.UnitComboBox
		Me.CHK_HeatTransferSecondary = New System.Windows.Forms.CheckBox
		Me.TAB_HeatRateCurve = New CodeBase.RENVEVIATab
		Me.TAB_HeatRateCurve_Graph = New CodeBase.RENVEVIATabPage
		Me.Panel5 = New System.Windows.Forms.Panel
		Me.GRA_HeatRateCurve = New CodeBase.RENVEVIAGraph
		Me.LBL_HeatRateMaxAxis = New System.Windows.Forms.Label
		Me.BTN_HeatRateUpdateGraph = New System.Windows.Forms.Button
		Me.TXT_HeatRateMaxAxisValue = New System.Windows.Forms.TextBox
		Me.TAB_HeatRateCurve_ParametersAndConstants = New CodeBase.RENVEVIATabPage
		Me.Panel4 = New System.Windows.Forms.Panel
		Me.IMG_HeatRateEquation = New System.Windows.Forms.PictureBox
		Me.GRD_HeatRateConstants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.BTN_HeatRateConstants = New System.Windows.Forms.Button
		Me.CMB_HeatTransferSecondary = New CodeBase.RENVEVIAComboBox
		Me.CMB_ThermalUnits_HeatFlowIn = New CodeBase.UnitComboBox
		Me.TXT_Thermal_HeatFlowIn = New System.Windows.Forms.TextBox
		Me.CMB_HeatExchangerType = New CodeBase.RENVEVIAComboBox
		Me.LBL_HeatRate = New System.Windows.Forms.Label
		Me.LBL_ThermalModel = New System.Windows.Forms.Label
		Me.TAB_Transient = New CodeBase.RENVEVIATabPage
		Me.Panel6 = New System.Windows.Forms.Panel
		Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox
		Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton
		Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton
		Me.FRM_Event = New System.Windows.Forms.GroupBox
		Me.OPT_StartTransient_DualCyclic = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_Time = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_Single = New System.Windows.Forms.RadioButton
		Me.OPT_StartTransient_DualSequential = New System.Windows.Forms.RadioButton
		Me.TAB_Event = New CodeBase.RENVEVIATab
		Me.TAB_Event_FirstEvent = New CodeBase.RENVEVIATabPage
		Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel
		Me.CMB_EventParameter_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventValueUnits_FirstEvent = New CodeBase.UnitComboBox
		Me.TXT_EventValue_FirstEvent = New System.Windows.Forms.TextBox
		Me.CMB_EventFirstLocation_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventFirstObject_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventSecondLocation_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventSecondObject_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventOperator_FirstEvent = New CodeBase.RENVEVIAComboBox
		Me.LBL_EventParameter_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventValue_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventFirstObject_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_EventSecondObject_FirstEvent = New System.Windows.Forms.Label
		Me.LBL_Operator_FirstEvent = New System.Windows.Forms.Label
		Me.TAB_Event_SecondEvent = New CodeBase.RENVEVIATabPage
		Me.FRM_EventTab_SecondEvent = New System.Windows.Forms.Panel
		Me.CMB_EventOperator_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventSecondObject_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventSecondLocation_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventFirstObject_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.CMB_EventFirstLocation_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.TXT_EventValue_SecondEvent = New System.Windows.Forms.TextBox
		Me.CMB_EventValueUnits_SecondEvent = New CodeBase.UnitComboBox
		Me.CMB_EventParameter_SecondEvent = New CodeBase.RENVEVIAComboBox
		Me.LBL_Operator_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventSecondObject_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventFirstObject_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventValue_SecondEvent = New System.Windows.Forms.Label
		Me.LBL_EventParameter_SecondEvent = New System.Windows.Forms.Label
		Me.FRM_TransientData = New System.Windows.Forms.GroupBox
		Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton
		Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton
		Me.TAB_TransientData = New CodeBase.RENVEVIATab
		Me.TAB_TransientData_FirstTransient = New CodeBase.RENVEVIATabPage
		Me.FRM_TransientTab_FirstTransient = New System.Windows.Forms.Panel
		Me.BTN_EditTransGrid_FirstTransient = New CodeBase.AFTButtonSplit
		Me.BTN_ShowGraph_FirstTransient = New System.Windows.Forms.Button
		Me.CHK_RepeatTransient_FirstTransient = New System.Windows.Forms.CheckBox
		Me.GRD_TransientData_FirstTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.TAB_TransientData_SecondTransient = New CodeBase.RENVEVIATabPage
		Me.FRM_TransientTab_SecondTransient = New System.Windows.Forms.Panel
		Me.BTN_EditTransGrid_SecondTransient = New CodeBase.AFTButtonSplit
		Me.CHK_RepeatTransient_SecondTransient = New System.Windows.Forms.CheckBox
		Me.BTN_ShowGraph_SecondTransient = New System.Windows.Forms.Button
		Me.GRD_TransientData_SecondTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.TAB_Optional = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
		Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel
		Me.FRM_Display = New System.Windows.Forms.GroupBox
		Me.CHK_DisplayName = New System.Windows.Forms.CheckBox
		Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox
		Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox
		Me.TXT_InitialPressure = New System.Windows.Forms.TextBox
		Me.CMB_InitialPressureUnits = New CodeBase.UnitComboBox
		Me.CMB_InitialTemperatureUnits = New CodeBase.UnitComboBox
		Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox
		Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton
		Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton
		Me.LBL_InitialPressure = New System.Windows.Forms.Label
		Me.LBL_InitialTemperature = New System.Windows.Forms.Label
		Me.FRM_Design = New System.Windows.Forms.GroupBox
		Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox
		Me.TXT_DesignFactorHeatTransfer = New System.Windows.Forms.TextBox
		Me.LBL_DesignFactorJct = New System.Windows.Forms.Label
		Me.LBL_DesignFactorHeatTransfer = New System.Windows.Forms.Label
		Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox
		Me.OPT_SpecialCondition_NoHeatTransfer = New System.Windows.Forms.RadioButton
		Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton
		Me.FRM_Icon = New System.Windows.Forms.GroupBox
		Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox
		Me.CMB_IconSize = New CodeBase.RENVEVIAComboBox
		Me.BTN_ChangeIcon = New System.Windows.Forms.Button
		Me.LBL_IconSize = New System.Windows.Forms.Label
		Me.IMG_Icon = New System.Windows.Forms.PictureBox
		Me.TAB_DesignAlerts = New CodeBase.RENVEVIATabPage
		Me._FRM_DesignAlerts = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me.BTN_DAInvert = New System.Windows.Forms.Button
		Me.BTN_DAAll = New System.Windows.Forms.Button
		Me.BTN_DANone = New System.Windows.Forms.Button
		Me.BTN_DAManager = New System.Windows.Forms.Button
		Me.LST_DesignAlerts = New CodeBase.RENVEVIACheckedListBox
		Me.TAB_Sizing = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel
		Me.LST_CostsInfo = New CodeBase.RENVEVIAListBox
		Me.BTN_SetJctCost = New System.Windows.Forms.Button
		Me.FRM_Sizing = New System.Windows.Forms.GroupBox
		Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton
		Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton
		Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton
		Me.LBL_CostDBDesc = New System.Windows.Forms.Label
		Me.TAB_Notes = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel
		Me.BTN_ClearText = New System.Windows.Forms.Button
		Me.TXT_Notes = New System.Windows.Forms.TextBox
		Me.TAB_Status = New CodeBase.RENVEVIATabPage
		Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel
		Me.LST_Undefined = New CodeBase.RENVEVIAListBox
		Me.LBL_Undefined = New System.Windows.Forms.Label
		Me.vsFlexGrid1 = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
		Me.LBL_ReadOnly = New System.Windows.Forms.Label
		Me.LBL_JctNumber = New System.Windows.Forms.Label
		Me.LBL_SameAs = New System.Windows.Forms.Label
		Me.LBL_Name = New System.Windows.Forms.Label
		Me.LBL_CustomList = New System.Windows.Forms.Label
		Me.CMB_SameAs = New CodeBase.RENVEVIAComboBox
		Me.CMB_Name = New CodeBase.RENVEVIAComboBox
		Me.CMB_CustomList = New CodeBase.RENVEVIAComboBox
		Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
		Me.FRM_Elevation.SuspendLayout()
		Me.FRM_Pipes.SuspendLayout()
		CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Specs.SuspendLayout()
		Me.TAB_LossModel.SuspendLayout()
		Me._FRM_TabFolder_0.SuspendLayout()
		CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Curve.SuspendLayout()
		Me.TAB_Curve_ParametersAndConstants.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Curve_LossMultipliers.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.mEditGrid.SuspendLayout()
		CType(Me.GRD_LossMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Curve_Graph.SuspendLayout()
		Me.Panel3.SuspendLayout()
		CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FRM_BaseAreaType.SuspendLayout()
		Me.FRM_TubeMaterial.SuspendLayout()
		Me.FRM_LossModel.SuspendLayout()
		Me.FRM_Friction.SuspendLayout()
		Me.FRM_FrictionDatabase.SuspendLayout()
		Me.TAB_ThermalData.SuspendLayout()
		Me._FRM_TabFolder_1.SuspendLayout()
		Me.FRM_HeatTransfer.SuspendLayout()
		Me.PNL_ThermalInputsNonxStream.SuspendLayout()
		Me.FRM_OverallU.SuspendLayout()
		CType(Me.PIC_WallConductionHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PIC_EffecectiveLengthHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.PIC_EstimatedUHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FRM_ReferenceConvectionCoefficient.SuspendLayout()
		CType(Me.PIC_ReRatioExponentHelp, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FRM_SecondaryFluidData.SuspendLayout()
		CType(Me.TAB_HeatRateCurve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_HeatRateCurve.SuspendLayout()
		Me.TAB_HeatRateCurve_Graph.SuspendLayout()
		Me.Panel5.SuspendLayout()
		CType(Me.GRA_HeatRateCurve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_HeatRateCurve_ParametersAndConstants.SuspendLayout()
		Me.Panel4.SuspendLayout()
		CType(Me.IMG_HeatRateEquation, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.GRD_HeatRateConstants, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Transient.SuspendLayout()
		Me.Panel6.SuspendLayout()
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
		CType(Me.GRD_TransientData_FirstTransient, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_TransientData_SecondTransient.SuspendLayout()
		Me.FRM_TransientTab_SecondTransient.SuspendLayout()
		CType(Me.GRD_TransientData_SecondTransient, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_Optional.SuspendLayout()
		Me._FRM_TabFolder_2.SuspendLayout()
		Me.FRM_Display.SuspendLayout()
		Me.FRM_InitialPressure.SuspendLayout()
		Me.FRM_Design.SuspendLayout()
		Me.FRM_SpecialCondition.SuspendLayout()
		Me.FRM_Icon.SuspendLayout()
		CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TAB_DesignAlerts.SuspendLayout()
		Me._FRM_DesignAlerts.SuspendLayout()
		Me.TAB_Sizing.SuspendLayout()
		Me._FRM_TabFolder_3.SuspendLayout()
		Me.FRM_Sizing.SuspendLayout()
		Me.TAB_Notes.SuspendLayout()
		Me._FRM_TabFolder_4.SuspendLayout()
		Me.TAB_Status.SuspendLayout()
		Me._FRM_TabFolder_5.SuspendLayout()
		CType(Me.vsFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'TIM_ButtonFlash
		'
		Me.TIM_ButtonFlash.Interval = 250
		'
		'FRM_Elevation
		'
		Me.FRM_Elevation.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
		Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
		Me.FRM_Elevation.Controls.Add(Me.TXT_ElevationOut)
		Me.FRM_Elevation.Controls.Add(Me.CHK_ElevationSame)
		Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationIn)
		Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationOut)
		Me.FRM_Elevation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Elevation.Location = New System.Drawing.Point(353, 52)
		Me.FRM_Elevation.Name = "FRM_Elevation"
		Me.FRM_Elevation.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Elevation.Size = New System.Drawing.Size(203, 67)
		Me.FRM_Elevation.TabIndex = 14
		Me.FRM_Elevation.TabStop = False
		Me.FRM_Elevation.Text = "Ele&vation"
		'
		'TXT_Elevation
		'
		Me.TXT_Elevation.AcceptsReturn = True
		Me.TXT_Elevation.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Elevation.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Elevation.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Elevation.Location = New System.Drawing.Point(41, 18)
		Me.TXT_Elevation.MaxLength = 0
		Me.TXT_Elevation.Name = "TXT_Elevation"
		Me.TXT_Elevation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Elevation.Size = New System.Drawing.Size(63, 20)
		Me.TXT_Elevation.TabIndex = 1
		'
		'CMB_ElevationUnits
		'
		Me.CMB_ElevationUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_ElevationUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_ElevationUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_ElevationUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_ElevationUnits.Location = New System.Drawing.Point(107, 18)
		Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
		Me.CMB_ElevationUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_ElevationUnits.Size = New System.Drawing.Size(91, 21)
		Me.CMB_ElevationUnits.TabIndex = 2
		'
		'TXT_ElevationOut
		'
		Me.TXT_ElevationOut.AcceptsReturn = True
		Me.TXT_ElevationOut.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_ElevationOut.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_ElevationOut.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_ElevationOut.Location = New System.Drawing.Point(41, 41)
		Me.TXT_ElevationOut.MaxLength = 0
		Me.TXT_ElevationOut.Name = "TXT_ElevationOut"
		Me.TXT_ElevationOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_ElevationOut.Size = New System.Drawing.Size(63, 20)
		Me.TXT_ElevationOut.TabIndex = 4
		'
		'CHK_ElevationSame
		'
		Me.CHK_ElevationSame.BackColor = System.Drawing.SystemColors.Control
		Me.CHK_ElevationSame.Cursor = System.Windows.Forms.Cursors.Default
		Me.CHK_ElevationSame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CHK_ElevationSame.Location = New System.Drawing.Point(107, 44)
		Me.CHK_ElevationSame.Name = "CHK_ElevationSame"
		Me.CHK_ElevationSame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CHK_ElevationSame.Size = New System.Drawing.Size(91, 17)
		Me.CHK_ElevationSame.TabIndex = 5
		Me.CHK_ElevationSame.Text = "Same as Inlet"
		Me.CHK_ElevationSame.UseVisualStyleBackColor = False
		'
		'LBL_ElevationIn
		'
		Me.LBL_ElevationIn.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ElevationIn.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ElevationIn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ElevationIn.Location = New System.Drawing.Point(6, 21)
		Me.LBL_ElevationIn.Name = "LBL_ElevationIn"
		Me.LBL_ElevationIn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ElevationIn.Size = New System.Drawing.Size(33, 15)
		Me.LBL_ElevationIn.TabIndex = 0
		Me.LBL_ElevationIn.Text = "Inlet:"
		'
		'LBL_ElevationOut
		'
		Me.LBL_ElevationOut.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ElevationOut.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ElevationOut.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ElevationOut.Location = New System.Drawing.Point(6, 45)
		Me.LBL_ElevationOut.Name = "LBL_ElevationOut"
		Me.LBL_ElevationOut.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ElevationOut.Size = New System.Drawing.Size(38, 15)
		Me.LBL_ElevationOut.TabIndex = 3
		Me.LBL_ElevationOut.Text = "Outlet:"
		'
		'FRM_Pipes
		'
		Me.FRM_Pipes.BackColor = System.Drawing.SystemColors.Control
		Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Downstream)
		Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Upstream)
		Me.FRM_Pipes.Controls.Add(Me.LBL_DownstreamPipe)
		Me.FRM_Pipes.Controls.Add(Me.LBL_UpstreamPipe)
		Me.FRM_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FRM_Pipes.Location = New System.Drawing.Point(353, 2)
		Me.FRM_Pipes.Name = "FRM_Pipes"
		Me.FRM_Pipes.Padding = New System.Windows.Forms.Padding(0)
		Me.FRM_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FRM_Pipes.Size = New System.Drawing.Size(203, 48)
		Me.FRM_Pipes.TabIndex = 13
		Me.FRM_Pipes.TabStop = False
		'
		'LBL_ConnectedPipe_Downstream
		'
		Me.LBL_ConnectedPipe_Downstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedPipe_Downstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedPipe_Downstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedPipe_Downstream.Location = New System.Drawing.Point(149, 29)
		Me.LBL_ConnectedPipe_Downstream.Name = "LBL_ConnectedPipe_Downstream"
		Me.LBL_ConnectedPipe_Downstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedPipe_Downstream.Size = New System.Drawing.Size(43, 14)
		Me.LBL_ConnectedPipe_Downstream.TabIndex = 3
		Me.LBL_ConnectedPipe_Downstream.Text = "2"
		Me.LBL_ConnectedPipe_Downstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_ConnectedPipe_Upstream
		'
		Me.LBL_ConnectedPipe_Upstream.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_ConnectedPipe_Upstream.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_ConnectedPipe_Upstream.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_ConnectedPipe_Upstream.Location = New System.Drawing.Point(149, 11)
		Me.LBL_ConnectedPipe_Upstream.Name = "LBL_ConnectedPipe_Upstream"
		Me.LBL_ConnectedPipe_Upstream.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_ConnectedPipe_Upstream.Size = New System.Drawing.Size(43, 14)
		Me.LBL_ConnectedPipe_Upstream.TabIndex = 1
		Me.LBL_ConnectedPipe_Upstream.Text = "1"
		Me.LBL_ConnectedPipe_Upstream.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'LBL_DownstreamPipe
		'
		Me.LBL_DownstreamPipe.AutoSize = True
		Me.LBL_DownstreamPipe.BackColor = System.Drawing.Color.Transparent
		Me.LBL_DownstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_DownstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_DownstreamPipe.Location = New System.Drawing.Point(8, 29)
		Me.LBL_DownstreamPipe.Name = "LBL_DownstreamPipe"
		Me.LBL_DownstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_DownstreamPipe.Size = New System.Drawing.Size(93, 13)
		Me.LBL_DownstreamPipe.TabIndex = 2
		Me.LBL_DownstreamPipe.Text = "Downstream Pipe:"
		'
		'LBL_UpstreamPipe
		'
		Me.LBL_UpstreamPipe.AutoSize = True
		Me.LBL_UpstreamPipe.BackColor = System.Drawing.Color.Transparent
		Me.LBL_UpstreamPipe.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_UpstreamPipe.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_UpstreamPipe.Location = New System.Drawing.Point(8, 11)
		Me.LBL_UpstreamPipe.Name = "LBL_UpstreamPipe"
		Me.LBL_UpstreamPipe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_UpstreamPipe.Size = New System.Drawing.Size(79, 13)
		Me.LBL_UpstreamPipe.TabIndex = 0
		Me.LBL_UpstreamPipe.Text = "Upstream Pipe:"
		'
		'BTN_Jump
		'
		Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
		Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_Jump.Location = New System.Drawing.Point(700, 63)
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
		Me.BTN_OK.Location = New System.Drawing.Point(700, 7)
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
		Me.BTN_Cancel.Location = New System.Drawing.Point(700, 35)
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
		Me.BTN_Help.Location = New System.Drawing.Point(700, 91)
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
		'TAB_Specs
		'
		Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
		Me.TAB_Specs.Controls.Add(Me.TAB_LossModel)
		Me.TAB_Specs.Controls.Add(Me.TAB_ThermalData)
		Me.TAB_Specs.Controls.Add(Me.TAB_Transient)
		Me.TAB_Specs.Controls.Add(Me.TAB_Optional)
		Me.TAB_Specs.Controls.Add(Me.TAB_DesignAlerts)
		Me.TAB_Specs.Controls.Add(Me.TAB_Sizing)
		Me.TAB_Specs.Controls.Add(Me.TAB_Notes)
		Me.TAB_Specs.Controls.Add(Me.TAB_Status)
		Me.TAB_Specs.ImageList = Nothing
		Me.TAB_Specs.Location = New System.Drawing.Point(10, 124)
		Me.TAB_Specs.Name = "TAB_Specs"
		Me.TAB_Specs.SelectedIndex = 1
		Me.TAB_Specs.SelectedTab = Me.TAB_ThermalData
		Me.TAB_Specs.SelectedTabPage = Me.TAB_LossModel
		Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Specs.ShowTabs = True
		Me.TAB_Specs.Size = New System.Drawing.Size(775, 439)
		Me.TAB_Specs.TabIndex = 15
		Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_LossModel, Me.TAB_ThermalData, Me.TAB_Transient, Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
		Me.TAB_Specs.TabsSpacing = 0
		'
		'TAB_LossModel
		'
		Me.TAB_LossModel.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_LossModel.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_LossModel.Controls.Add(Me._FRM_TabFolder_0)
		Me.TAB_LossModel.Name = "TAB_LossModel"
		Me.TAB_LossModel.Size = New System.Drawing.Size(773, 414)
		Me.TAB_LossModel.TabVisible = True
		Me.TAB_LossModel.Text = "&Loss Model"
		'
		'_FRM_TabFolder_0
		'
		Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
		Me._FRM_TabFolder_0.Controls.Add(Me.TXT_BaseArea)
		Me._FRM_TabFolder_0.Controls.Add(Me.TAB_Curve)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_BaseAreaType)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_TubeMaterial)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_LossModel)
		Me._FRM_TabFolder_0.Controls.Add(Me.TXT_Loss)
		Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Loss)
		Me._FRM_TabFolder_0.Controls.Add(Me.FRM_Friction)
		Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
		Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
		Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
		Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._FRM_TabFolder_0.Size = New System.Drawing.Size(773, 414)
		Me._FRM_TabFolder_0.TabIndex = 0
		Me._FRM_TabFolder_0.Text = "Frame1"
		'
		'TXT_BaseArea
		'
		Me.TXT_BaseArea.BackColor = System.Drawing.SystemColors.Control
		Me.TXT_BaseArea.HideSelection = False
		Me.TXT_BaseArea.Location = New System.Drawing.Point(192, 142)
		Me.TXT_BaseArea.MaxLength = 0
		Me.TXT_BaseArea.Multiline = True
		Me.TXT_BaseArea.Name = "TXT_BaseArea"
		Me.TXT_BaseArea.ReadOnly = True
		Me.TXT_BaseArea.Size = New System.Drawing.Size(205, 33)
		Me.TXT_BaseArea.TabIndex = 5
		Me.TXT_BaseArea.Text = "Base Area: Upstream pipe not specified"
		'
		'TAB_Curve
		'
		Me.TAB_Curve.Alignment = System.Windows.Forms.TabAlignment.Bottom
		Me.TAB_Curve.Controls.Add(Me.TAB_Curve_ParametersAndConstants)
		Me.TAB_Curve.Controls.Add(Me.TAB_Curve_LossMultipliers)
		Me.TAB_Curve.Controls.Add(Me.TAB_Curve_Graph)
		Me.TAB_Curve.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
		Me.TAB_Curve.ImageList = Nothing
		Me.TAB_Curve.Location = New System.Drawing.Point(406, 7)
		Me.TAB_Curve.Name = "TAB_Curve"
		Me.TAB_Curve.SelectedIndex = 2
		Me.TAB_Curve.SelectedTab = Me.TAB_Curve_Graph
		Me.TAB_Curve.SelectedTabPage = Me.TAB_Curve_Graph
		Me.TAB_Curve.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
		Me.TAB_Curve.ShowTabs = True
		Me.TAB_Curve.Size = New System.Drawing.Size(356, 250)
		Me.TAB_Curve.TabIndex = 6
		Me.TAB_Curve.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_Curve_ParametersAndConstants, Me.TAB_Curve_LossMultipliers, Me.TAB_Curve_Graph})
		Me.TAB_Curve.TabsSpacing = 0
		'
		'TAB_Curve_ParametersAndConstants
		'
		Me.TAB_Curve_ParametersAndConstants.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Curve_ParametersAndConstants.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Curve_ParametersAndConstants.Controls.Add(Me.Panel1)
		Me.TAB_Curve_ParametersAndConstants.Name = "TAB_Curve_ParametersAndConstants"
		Me.TAB_Curve_ParametersAndConstants.Size = New System.Drawing.Size(354, 225)
		Me.TAB_Curve_ParametersAndConstants.TabVisible = True
		Me.TAB_Curve_ParametersAndConstants.Text = "Parameter&s and Constants"
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Panel1.Controls.Add(Me.GRD_Constants)
		Me.Panel1.Controls.Add(Me.IMG_Equation)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(354, 225)
		Me.Panel1.TabIndex = 7
		'
		'GRD_Constants
		'
		Me.GRD_Constants.Cols = 2
		Me.GRD_Constants.ColumnInfo = "2,1,0,0,0,100,Columns:"
		Me.GRD_Constants.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
		Me.GRD_Constants.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_Constants.ExtendLastCol = True
		Me.GRD_Constants.FixedRows = 0
		Me.GRD_Constants.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_Constants.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_Constants.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_Constants.Location = New System.Drawing.Point(7, 44)
		Me.GRD_Constants.Name = "GRD_Constants"
		Me.GRD_Constants.NodeClosedPicture = Nothing
		Me.GRD_Constants.NodeOpenPicture = Nothing
		Me.GRD_Constants.OutlineCol = -1
		Me.GRD_Constants.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Editor
		Me.GRD_Constants.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_Constants.Size = New System.Drawing.Size(331, 165)
		Me.GRD_Constants.StyleInfo = resources.GetString("GRD_Constants.StyleInfo")
		Me.GRD_Constants.TabIndex = 0
		Me.GRD_Constants.TreeColor = System.Drawing.Color.DarkGray
		'
		'IMG_Equation
		'
		Me.IMG_Equation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.IMG_Equation.Cursor = System.Windows.Forms.Cursors.Default
		Me.IMG_Equation.Location = New System.Drawing.Point(7, 7)
		Me.IMG_Equation.Name = "IMG_Equation"
		Me.IMG_Equation.Size = New System.Drawing.Size(162, 23)
		Me.IMG_Equation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.IMG_Equation.TabIndex = 67
		Me.IMG_Equation.TabStop = False
		'
		'TAB_Curve_LossMultipliers
		'
		Me.TAB_Curve_LossMultipliers.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Curve_LossMultipliers.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Curve_LossMultipliers.Controls.Add(Me.Panel2)
		Me.TAB_Curve_LossMultipliers.Name = "TAB_Curve_LossMultipliers"
		Me.TAB_Curve_LossMultipliers.Size = New System.Drawing.Size(354, 225)
		Me.TAB_Curve_LossMultipliers.TabVisible = True
		Me.TAB_Curve_LossMultipliers.Text = "Loss M&ultipliers"
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.SystemColors.Control
		Me.Panel2.Controls.Add(Me.BTN_EditLossGrid)
		Me.Panel2.Controls.Add(Me.LBL_MultiplierDiameterUnits)
		Me.Panel2.Controls.Add(Me.GRD_LossMultiplier)
		Me.Panel2.Controls.Add(Me.LBL_OptionalColor)
		Me.Panel2.Controls.Add(Me.CMB_MultiplierDiameterUnits)
		Me.Panel2.Controls.Add(Me.BTN_GetNominalID)
		Me.Panel2.Controls.Add(Me.TXT_Check)
		Me.Panel2.Controls.Add(Me.BTN_ScaleMultiplier)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(0, 0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(354, 225)
		Me.Panel2.TabIndex = 8
		'
		'BTN_EditLossGrid
		'
		Me.BTN_EditLossGrid.ContextMenuStrip = Me.mEditGrid
		Me.BTN_EditLossGrid.Image = My.Resources.Resources.aft16_Table_Draw
		Me.BTN_EditLossGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.BTN_EditLossGrid.Location = New System.Drawing.Point(254, 166)
		Me.BTN_EditLossGrid.Name = "BTN_EditLossGrid"
		Me.BTN_EditLossGrid.Size = New System.Drawing.Size(90, 23)
		Me.BTN_EditLossGrid.SplitMenu = Nothing
		Me.BTN_EditLossGrid.SplitMenuStrip = Me.mEditGrid
		Me.BTN_EditLossGrid.TabIndex = 151
		Me.BTN_EditLossGrid.Text = "          Edit Table"
		Me.BTN_EditLossGrid.UseVisualStyleBackColor = True
		'
		'mEditGrid
		'
		Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mAddTime, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
		Me.mEditGrid.Name = "ContextMenuStrip1"
		Me.mEditGrid.Size = New System.Drawing.Size(292, 148)
		'
		'mPaste
		'
		Me.mPaste.Image = My.Resources.Resources.aft16_Paste
		Me.mPaste.Name = "mPaste"
		Me.mPaste.Size = New System.Drawing.Size(291, 22)
		Me.mPaste.Text = "&Paste"
		'
		'mClear
		'
		Me.mClear.Image = My.Resources.Resources.aft16_Eraser_2
		Me.mClear.Name = "mClear"
		Me.mClear.Size = New System.Drawing.Size(291, 22)
		Me.mClear.Text = "Clear All Data"
		'
		'mImport
		'
		Me.mImport.Name = "mImport"
		Me.mImport.Size = New System.Drawing.Size(291, 22)
		Me.mImport.Text = "Import From File..."
		'
		'mCopy
		'
		Me.mCopy.Image = My.Resources.Resources.aft16_Copy
		Me.mCopy.Name = "mCopy"
		Me.mCopy.Size = New System.Drawing.Size(291, 22)
		Me.mCopy.Text = "C&opy to Clipboard"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(288, 6)
		'
		'mAddTime
		'
		Me.mAddTime.Name = "mAddTime"
		Me.mAddTime.Size = New System.Drawing.Size(291, 22)
		Me.mAddTime.Text = "Add Time Offset"
		'
		'ToolStripSeparator2
		'
		Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
		Me.ToolStripSeparator2.Size = New System.Drawing.Size(288, 6)
		'
		'mChangeMaxDataPoints
		'
		Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
		Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(291, 22)
		Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
		'
		'LBL_MultiplierDiameterUnits
		'
		Me.LBL_MultiplierDiameterUnits.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_MultiplierDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_MultiplierDiameterUnits.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_MultiplierDiameterUnits.Location = New System.Drawing.Point(3, 157)
		Me.LBL_MultiplierDiameterUnits.Name = "LBL_MultiplierDiameterUnits"
		Me.LBL_MultiplierDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_MultiplierDiameterUnits.Size = New System.Drawing.Size(79, 15)
		Me.LBL_MultiplierDiameterUnits.TabIndex = 60
		Me.LBL_MultiplierDiameterUnits.Text = "Diameter Units:"
		'
		'GRD_LossMultiplier
		'
		Me.GRD_LossMultiplier.ColumnInfo = "10,1,0,0,0,100,Columns:"
		Me.GRD_LossMultiplier.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
		Me.GRD_LossMultiplier.ExtendLastCol = True
		Me.GRD_LossMultiplier.Font = New System.Drawing.Font("Tahoma", 8.25!)
		Me.GRD_LossMultiplier.GridColorFixed = System.Drawing.SystemColors.ControlDark
		Me.GRD_LossMultiplier.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
		Me.GRD_LossMultiplier.Location = New System.Drawing.Point(5, 5)
		Me.GRD_LossMultiplier.Name = "GRD_LossMultiplier"
		Me.GRD_LossMultiplier.NodeClosedPicture = Nothing
		Me.GRD_LossMultiplier.NodeOpenPicture = Nothing
		Me.GRD_LossMultiplier.OutlineCol = -1
		Me.GRD_LossMultiplier.ShowSortPosition = C1.Win.C1FlexGrid.ShowSortPositionEnum.None
		Me.GRD_LossMultiplier.Size = New System.Drawing.Size(330, 137)
		Me.GRD_LossMultiplier.StyleInfo = resources.GetString("GRD_LossMultiplier.StyleInfo")
		Me.GRD_LossMultiplier.TabIndex = 57
		Me.GRD_LossMultiplier.TreeColor = System.Drawing.Color.DarkGray
		'
		'LBL_OptionalColor
		'
		Me.LBL_OptionalColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.LBL_OptionalColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.LBL_OptionalColor.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_OptionalColor.ForeColor = System.Drawing.SystemColors.WindowText
		Me.LBL_OptionalColor.Location = New System.Drawing.Point(254, 148)
		Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
		Me.LBL_OptionalColor.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_OptionalColor.Size = New System.Drawing.Size(89, 15)
		Me.LBL_OptionalColor.TabIndex = 61
		Me.LBL_OptionalColor.Text = "Optional Data"
		Me.LBL_OptionalColor.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'CMB_MultiplierDiameterUnits
		'
		Me.CMB_MultiplierDiameterUnits.BackColor = System.Drawing.SystemColors.Window
		Me.CMB_MultiplierDiameterUnits.Cursor = System.Windows.Forms.Cursors.Default
		Me.CMB_MultiplierDiameterUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CMB_MultiplierDiameterUnits.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CMB_MultiplierDiameterUnits.Location = New System.Drawing.Point(88, 154)
		Me.CMB_MultiplierDiameterUnits.Name = "CMB_MultiplierDiameterUnits"
		Me.CMB_MultiplierDiameterUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CMB_MultiplierDiameterUnits.Size = New System.Drawing.Size(87, 21)
		Me.CMB_MultiplierDiameterUnits.TabIndex = 46
		'
		'BTN_GetNominalID
		'
		Me.BTN_GetNominalID.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_GetNominalID.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_GetNominalID.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_GetNominalID.Location = New System.Drawing.Point(-3, 196)
		Me.BTN_GetNominalID.Name = "BTN_GetNominalID"
		Me.BTN_GetNominalID.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_GetNominalID.Size = New System.Drawing.Size(129, 21)
		Me.BTN_GetNominalID.TabIndex = 49
		Me.BTN_GetNominalID.Text = "Get Nominal D&iameter..."
		Me.BTN_GetNominalID.UseVisualStyleBackColor = False
		'
		'TXT_Check
		'
		Me.TXT_Check.AcceptsReturn = True
		Me.TXT_Check.BackColor = System.Drawing.SystemColors.Window
		Me.TXT_Check.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TXT_Check.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TXT_Check.Location = New System.Drawing.Point(6, 175)
		Me.TXT_Check.MaxLength = 0
		Me.TXT_Check.Name = "TXT_Check"
		Me.TXT_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TXT_Check.Size = New System.Drawing.Size(49, 20)
		Me.TXT_Check.TabIndex = 59
		Me.TXT_Check.Visible = False
		'
		'BTN_ScaleMultiplier
		'
		Me.BTN_ScaleMultiplier.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_ScaleMultiplier.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_ScaleMultiplier.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_ScaleMultiplier.Location = New System.Drawing.Point(131, 196)
		Me.BTN_ScaleMultiplier.Name = "BTN_ScaleMultiplier"
		Me.BTN_ScaleMultiplier.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_ScaleMultiplier.Size = New System.Drawing.Size(126, 21)
		Me.BTN_ScaleMultiplier.TabIndex = 50
		Me.BTN_ScaleMultiplier.Text = "Calculate Multipliers"
		Me.BTN_ScaleMultiplier.UseVisualStyleBackColor = False
		'
		'TAB_Curve_Graph
		'
		Me.TAB_Curve_Graph.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
		Me.TAB_Curve_Graph.Appearance.PageClient.Options.UseBackColor = True
		Me.TAB_Curve_Graph.Controls.Add(Me.Panel3)
		Me.TAB_Curve_Graph.Name = "TAB_Curve_Graph"
		Me.TAB_Curve_Graph.Size = New System.Drawing.Size(354, 225)
		Me.TAB_Curve_Graph.TabVisible = True
		Me.TAB_Curve_Graph.Text = "&Graph"
		'
		'Panel3
		'
		Me.Panel3.BackColor = System.Drawing.SystemColors.Control
		Me.Panel3.Controls.Add(Me.BTN_UpdateGraph)
		Me.Panel3.Controls.Add(Me.LBL_MaxAxis)
		Me.Panel3.Controls.Add(Me.GRA_Curve)
		Me.Panel3.Controls.Add(Me.TXT_MaxAxisValue)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(0, 0)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(354, 225)
		Me.Panel3.TabIndex = 9
		'
		'BTN_UpdateGraph
		'
		Me.BTN_UpdateGraph.BackColor = System.Drawing.SystemColors.Control
		Me.BTN_UpdateGraph.Cursor = System.Windows.Forms.Cursors.Default
		Me.BTN_UpdateGraph.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BTN_UpdateGraph.Location = New System.Drawing.Point(198, 6)
		Me.BTN_UpdateGraph.Name = "BTN_UpdateGraph"
		Me.BTN_UpdateGraph.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BTN_UpdateGraph.Size = New System.Drawing.Size(110, 21)
		Me.BTN_UpdateGraph.TabIndex = 64
		Me.BTN_UpdateGraph.Text = "&Update Graph"
		Me.BTN_UpdateGraph.UseVisualStyleBackColor = False
		'
		'LBL_MaxAxis
		'
		Me.LBL_MaxAxis.BackColor = System.Drawing.SystemColors.Control
		Me.LBL_MaxAxis.Cursor = System.Windows.Forms.Cursors.Default
		Me.LBL_MaxAxis.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LBL_MaxAxis.Location = New System.Drawing.Point(22, 8)
		Me.LBL_MaxAxis.Name = "LBL_MaxAxis"
		Me.LBL_MaxAxis.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LBL_MaxAxis.Size = New System.Drawing.Size(101, 13)
		Me.LBL_MaxAxis.TabIndex = 62
		Me.LBL_MaxAxis.Text = "Max &X-Axis Value:"
		Me.LBL_MaxAxis.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'GRA_Curve
		'
		Me.GRA_Curve.AutoLayout = False
		Me.GRA_Curve.BackColor = System.Drawing.SystemColors.Window
		Me.GRA_Curve.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.GRA_Curve.Legend.LegendID = -1
		Me.GRA_Curve.Legend.Name = "Default Legend"
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
	End Sub
#End Region
End Class
