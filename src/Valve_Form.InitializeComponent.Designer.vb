Partial Class Valve_Form
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim SuperToolTip1 As New DevExpress.Utils.SuperToolTip()
        Dim ToolTip_Title1 As New DevExpress.Utils.ToolTipTitleItem()
        Dim ToolTip_Separator1 As New DevExpress.Utils.ToolTipSeparatorItem()
        Dim ToolTip_Text1 As New DevExpress.Utils.ToolTipItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_FillXtFromOpenPctTable = New System.Windows.Forms.Button()
        Me.OPT_XtSource_OpenPct = New System.Windows.Forms.RadioButton()
        Me.PIC_EquivLengthInvalid = New System.Windows.Forms.PictureBox()
        Me.TIM_ButtonFlash = New System.Windows.Forms.Timer(Me.components)
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Jump = New System.Windows.Forms.Button()
        Me.FRM_Pipes = New System.Windows.Forms.GroupBox()
        Me.LBL_UpstreamPipe = New System.Windows.Forms.Label()
        Me.LBL_DownstreamPipe = New System.Windows.Forms.Label()
        Me.LBL_ConnectedPipe_Upstream = New System.Windows.Forms.Label()
        Me.LBL_ConnectedPipe_Downstream = New System.Windows.Forms.Label()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
        Me.CHK_ElevationSame = New System.Windows.Forms.CheckBox()
        Me.TXT_ElevationOut = New System.Windows.Forms.TextBox()
        Me.CMB_ElevationUnits = New CodeBase.UnitComboBox()
        Me.TXT_Elevation = New System.Windows.Forms.TextBox()
        Me.LBL_ElevationOut = New System.Windows.Forms.Label()
        Me.LBL_ElevationIn = New System.Windows.Forms.Label()
        Me.TAB_Specs = New CodeBase.RENVEVIATab()
        Me.TAB_LossModel = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.TXT_BaseArea = New System.Windows.Forms.TextBox()
        Me.PNL_LeftControls = New System.Windows.Forms.Panel()
        Me.PNL_RestrictedAndOptionalLosses = New CodeBase.AFTPanelXpand()
        Me.BTN_ValveIDHelp = New System.Windows.Forms.Button()
        Me.BTN_FLFDHelp = New System.Windows.Forms.Button()
        Me.BTN_BasisAreaHelp = New System.Windows.Forms.Button()
        Me.BTN_RestrictedHelp = New System.Windows.Forms.Button()
        Me.LBL_FD = New System.Windows.Forms.Label()
        Me.TXT_FL = New System.Windows.Forms.TextBox()
        Me.LBL_BasisAreaVal = New System.Windows.Forms.Label()
        Me.LBL_FL = New System.Windows.Forms.Label()
        Me.LBL_BasisSource = New System.Windows.Forms.Label()
        Me.TXT_UserBaseArea = New System.Windows.Forms.TextBox()
        Me.LBL_ID = New System.Windows.Forms.Label()
        Me.CMB_UserBaseAreaUnits = New CodeBase.UnitComboBox()
        Me.TXT_FD = New System.Windows.Forms.TextBox()
        Me.TXT_ID = New System.Windows.Forms.TextBox()
        Me.LBL_LossesDivider = New System.Windows.Forms.Label()
        Me.CMB_IDUnits = New CodeBase.UnitComboBox()
        Me.LBL_RestrictedArea = New System.Windows.Forms.Label()
        Me.CMB_BaseAreaType = New CodeBase.RENVEVIAComboBox()
        Me.CMB_RestrictedAreaUnits = New CodeBase.UnitComboBox()
        Me.TXT_RestrictedArea = New System.Windows.Forms.TextBox()
        Me.LBL_LeftPanelDockGap4 = New System.Windows.Forms.Label()
        Me.GRP_ExitValve = New CodeBase.AFTCheckedGroupBox()
        Me.TXT_BackPressure = New System.Windows.Forms.TextBox()
        Me.OPT_BackPressureType_Pressure = New System.Windows.Forms.RadioButton()
        Me.LBL_BackTemperature = New System.Windows.Forms.Label()
        Me.OPT_BackPressureType_Head = New System.Windows.Forms.RadioButton()
        Me.LBL_BackPressure = New System.Windows.Forms.Label()
        Me.TXT_BackTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_BackPressureUnits = New CodeBase.UnitComboBox()
        Me.CMB_BackTemperatureUnits = New CodeBase.UnitComboBox()
        Me.LBL_LeftPanelDockGap3 = New System.Windows.Forms.Label()
        Me.PNL_LossParams = New System.Windows.Forms.GroupBox()
        Me.BTN_XTGuide = New System.Windows.Forms.Button()
        Me.BTN_XTHelp = New System.Windows.Forms.Button()
        Me.LBL_AdjustedLengthUnits = New System.Windows.Forms.Label()
        Me.CMB_HandbookPctOpen = New CodeBase.RENVEVIAComboBox()
        Me.CMB_ValveSubtype = New CodeBase.RENVEVIAComboBox()
        Me.LBL_HandbookPctOpen = New System.Windows.Forms.Label()
        Me.CMB_GenericValves = New CodeBase.RENVEVIAComboBox()
        Me.CMB_AltLoss = New CodeBase.RENVEVIAComboBox()
        Me.LBL_ValveSubtype = New System.Windows.Forms.Label()
        Me.CMB_LengthUnits = New CodeBase.UnitComboBox()
        Me.TXT_AdjustedLengthVal = New System.Windows.Forms.TextBox()
        Me.TXT_LengthVal = New System.Windows.Forms.TextBox()
        Me.LBL_AdjustedLengthVal = New System.Windows.Forms.Label()
        Me.LBL_LengthVal = New System.Windows.Forms.Label()
        Me.CMB_RedPortUnits = New CodeBase.UnitComboBox()
        Me.TXT_Loss = New System.Windows.Forms.TextBox()
        Me.CMB_RedPortType = New CodeBase.RENVEVIAComboBox()
        Me.LBL_RedPortType = New System.Windows.Forms.Label()
        Me.LBL_Loss = New System.Windows.Forms.Label()
        Me.LBL_OutletAngle = New System.Windows.Forms.Label()
        Me.LBL_xt = New System.Windows.Forms.Label()
        Me.LBL_InletAngle = New System.Windows.Forms.Label()
        Me.TXT_PctOpen = New System.Windows.Forms.TextBox()
        Me.TXT_Loss3 = New System.Windows.Forms.TextBox()
        Me.LBL_PortDia = New System.Windows.Forms.Label()
        Me.TXT_Loss2 = New System.Windows.Forms.TextBox()
        Me.LBL_PctOpen = New System.Windows.Forms.Label()
        Me.CHK_AngleSame = New System.Windows.Forms.CheckBox()
        Me.TXT_xt = New System.Windows.Forms.TextBox()
        Me.TXT_OutletAngle = New System.Windows.Forms.TextBox()
        Me.BTN_Constants = New System.Windows.Forms.Button()
        Me.TXT_InletAngle = New System.Windows.Forms.TextBox()
        Me.TXT_PortDia = New System.Windows.Forms.TextBox()
        Me.LBL_Loss2 = New System.Windows.Forms.Label()
        Me.LBL_Loss3 = New System.Windows.Forms.Label()
        Me.LBL_LeftPanelDockGap2 = New System.Windows.Forms.Label()
        Me.FRM_LossModel = New System.Windows.Forms.GroupBox()
        Me.OPT_Loss_ReducedPort = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveSource_Darby3K = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveSource_EquivLength = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_KvConstant = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_CvConstant = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_KConstant = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_ResistanceCurve = New System.Windows.Forms.RadioButton()
        Me.LBL_LeftPanelDockGap1 = New System.Windows.Forms.Label()
        Me.FRM_ValveSource = New System.Windows.Forms.GroupBox()
        Me.OPT_ValveSource_Characteristic = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveSource_User = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveSource_Handbook = New System.Windows.Forms.RadioButton()
        Me.BTN_ShowCVOpenPctGraph = New System.Windows.Forms.Button()
        Me.GRP_CharSource = New System.Windows.Forms.GroupBox()
        Me.BTN_CharacteristicSourceHelp = New System.Windows.Forms.Button()
        Me.LBL_CharRangeability = New System.Windows.Forms.Label()
        Me.LBL_CharacteristicCV = New System.Windows.Forms.Label()
        Me.LBL_CharSource = New System.Windows.Forms.Label()
        Me.TXT_Char_Rangeability = New System.Windows.Forms.TextBox()
        Me.TXT_Char_FullOpenCV = New System.Windows.Forms.TextBox()
        Me.CMB_CharacteristicSource = New System.Windows.Forms.ComboBox()
        Me.OPT_Loss_EquivLength = New System.Windows.Forms.RadioButton()
        Me.TAB_Curve = New CodeBase.RENVEVIATab()
        Me.TAB_Characteristic_Graph = New CodeBase.RENVEVIATabPage()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.BTN_UpdateCharGraph = New System.Windows.Forms.Button()
        Me.LBL_CharGraphMaxVal = New System.Windows.Forms.Label()
        Me.GRA_Characteristic = New CodeBase.RENVEVIAGraph()
        Me.TXT_CharGraphMaxVal = New System.Windows.Forms.TextBox()
        Me.TAB_Characteristic_Data = New CodeBase.RENVEVIATabPage()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.LBL_CharDataSource = New System.Windows.Forms.Label()
        Me.LBL_AutoFill_PctSymbol = New System.Windows.Forms.Label()
        Me.GRD_PctOpen = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.BTN_AutofillGrid = New System.Windows.Forms.Button()
        Me.CMB_FlowAreaUnits = New CodeBase.UnitComboBox()
        Me.CMB_AutofillGrid = New CodeBase.RENVEVIAComboBox()
        Me.TXT_CheckOpenPct = New System.Windows.Forms.TextBox()
        Me.LBL_OpenPctOptionalData = New System.Windows.Forms.Label()
        Me.BTN_EditPctOpenGrid = New CodeBase.AFTButtonSplit()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.LBL_Autofill = New System.Windows.Forms.Label()
        Me.LBL_FlowAreaUnits = New System.Windows.Forms.Label()
        Me.TAB_Curve_Graph = New CodeBase.RENVEVIATabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GRA_Curve = New CodeBase.RENVEVIAGraph()
        Me.LBL_MaxAxis = New System.Windows.Forms.Label()
        Me.TXT_MaxAxisValue = New System.Windows.Forms.TextBox()
        Me.BTN_UpdateGraph = New System.Windows.Forms.Button()
        Me.TAB_Curve_ParametersAndConstants = New CodeBase.RENVEVIATabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.GRD_Constants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.IMG_Equation = New System.Windows.Forms.PictureBox()
        Me.TAB_Curve_LossMultipliers = New CodeBase.RENVEVIATabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.BTN_EditLossGrid = New CodeBase.AFTButtonSplit()
        Me.LBL_MultiplierDiameterUnits = New System.Windows.Forms.Label()
        Me.GRD_LossMultiplier = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_OptionalColor = New System.Windows.Forms.Label()
        Me.CMB_MultiplierDiameterUnits = New CodeBase.UnitComboBox()
        Me.TXT_Check = New System.Windows.Forms.TextBox()
        Me.BTN_GetNominalID = New System.Windows.Forms.Button()
        Me.BTN_ScaleMultiplier = New System.Windows.Forms.Button()
        Me.TAB_TransBehavior_Graph = New CodeBase.RENVEVIATabPage()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.BTN_UpdateTransGraph = New System.Windows.Forms.Button()
        Me.LBL_TransGraphMaxVal = New System.Windows.Forms.Label()
        Me.TXT_TransGraphMaxVal = New System.Windows.Forms.TextBox()
        Me.GRA_TransientBehavior = New CodeBase.RENVEVIAGraph()
        Me.TAB_Transient = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.FRM_XtSource = New System.Windows.Forms.GroupBox()
        Me.OPT_XtSource_User = New System.Windows.Forms.RadioButton()
        Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox()
        Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton()
        Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton()
        Me.FRM_Event = New System.Windows.Forms.GroupBox()
        Me.OPT_StartTransient_DualCyclic = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_Time = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_Single = New System.Windows.Forms.RadioButton()
        Me.OPT_StartTransient_DualSequential = New System.Windows.Forms.RadioButton()
        Me.TAB_Event = New CodeBase.RENVEVIATab()
        Me.TAB_Event_FirstEvent = New CodeBase.RENVEVIATabPage()
        Me.FRM_EventTab_FirstEvent = New System.Windows.Forms.Panel()
        Me.CMB_EventParameter_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventValueUnits_FirstEvent = New CodeBase.UnitComboBox()
        Me.TXT_EventValue_FirstEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventFirstLocation_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventFirstObject_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventSecondLocation_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventSecondObject_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventOperator_FirstEvent = New CodeBase.RENVEVIAComboBox()
        Me.LBL_EventParameter_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventValue_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_EventSecondObject_FirstEvent = New System.Windows.Forms.Label()
        Me.LBL_Operator_FirstEvent = New System.Windows.Forms.Label()
        Me.TAB_Event_SecondEvent = New CodeBase.RENVEVIATabPage()
        Me.FRM_EventTab_SecondEvent = New System.Windows.Forms.Panel()
        Me.CMB_EventOperator_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventSecondObject_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventSecondLocation_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventFirstObject_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.CMB_EventFirstLocation_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.TXT_EventValue_SecondEvent = New System.Windows.Forms.TextBox()
        Me.CMB_EventValueUnits_SecondEvent = New CodeBase.UnitComboBox()
        Me.CMB_EventParameter_SecondEvent = New CodeBase.RENVEVIAComboBox()
        Me.LBL_Operator_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventSecondObject_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventFirstObject_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventValue_SecondEvent = New System.Windows.Forms.Label()
        Me.LBL_EventParameter_SecondEvent = New System.Windows.Forms.Label()
        Me.FRM_TransientData = New System.Windows.Forms.GroupBox()
        Me.OPT_AbsoluteTransient_OpenPct = New System.Windows.Forms.RadioButton()
        Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton()
        Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton()
        Me.TAB_TransientData = New CodeBase.RENVEVIATab()
        Me.TAB_TransientData_FirstTransient = New CodeBase.RENVEVIATabPage()
        Me.FRM_TransientTab_FirstTransient = New System.Windows.Forms.Panel()
        Me.BTN_EditTransGrid_FirstTransient = New CodeBase.AFTButtonSplit()
        Me.BTN_ShowGraph_FirstTransient = New System.Windows.Forms.Button()
        Me.CHK_RepeatTransient_FirstTransient = New System.Windows.Forms.CheckBox()
        Me.GRD_TransientData_FirstTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_TransientData_SecondTransient = New CodeBase.RENVEVIATabPage()
        Me.FRM_TransientTab_SecondTransient = New System.Windows.Forms.Panel()
        Me.BTN_EditTransGrid_SecondTransient = New CodeBase.AFTButtonSplit()
        Me.CHK_RepeatTransient_SecondTransient = New System.Windows.Forms.CheckBox()
        Me.BTN_ShowGraph_SecondTransient = New System.Windows.Forms.Button()
        Me.GRD_TransientData_SecondTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_Optional = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.LBL_GasVentWarning = New System.Windows.Forms.LinkLabel()
        Me.FRM_FillingDrainingVentProperties = New System.Windows.Forms.GroupBox()
        Me.LBL_FillingDrainingGasTemperature = New System.Windows.Forms.Label()
        Me.TXT_FillingDrainingGasTemperature = New System.Windows.Forms.TextBox()
        Me.CMB_FillingDrainingGasTemperatureUnits = New CodeBase.UnitComboBox()
        Me.LBL_FillingDrainingGasCdA = New System.Windows.Forms.Label()
        Me.CHK_FillingDrainingVentProperties = New System.Windows.Forms.CheckBox()
        Me.TXT_FillingDrainingGasCdA = New System.Windows.Forms.TextBox()
        Me.CMB_FillingDrainingGasCdAUnits = New CodeBase.UnitComboBox()
        Me.LBL_FillingDrainingTransientWarning = New System.Windows.Forms.LinkLabel()
        Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel()
        Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox()
        Me.OPT_SpecialCondition_Closed = New System.Windows.Forms.RadioButton()
        Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox()
        Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
        Me.CMB_InitialPressureUnits = New CodeBase.UnitComboBox()
        Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
        Me.CMB_InitialTemperatureUnits = New CodeBase.UnitComboBox()
        Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
        Me.LBL_InitialPressure = New System.Windows.Forms.Label()
        Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
        Me.FRM_Design = New System.Windows.Forms.GroupBox()
        Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox()
        Me.LBL_DesignFactorJct = New System.Windows.Forms.Label()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.CMB_IconSize = New CodeBase.RENVEVIAComboBox()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.FRM_GroveFlexFlo = New System.Windows.Forms.GroupBox()
        Me.CMB_GroveFlexFloUnits = New CodeBase.UnitComboBox()
        Me.LBL_GroveFlexFlo = New System.Windows.Forms.Label()
        Me.CHK_GroveFlexFlo = New System.Windows.Forms.CheckBox()
        Me.TAB_DesignAlerts = New CodeBase.RENVEVIATabPage()
        Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_DAInvert = New System.Windows.Forms.Button()
        Me.BTN_DAAll = New System.Windows.Forms.Button()
        Me.BTN_DANone = New System.Windows.Forms.Button()
        Me.BTN_DAManager = New System.Windows.Forms.Button()
        Me.LST_DesignAlerts = New CodeBase.RENVEVIACheckedListBox()
        Me.TAB_Sizing = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.BTN_Constraints = New System.Windows.Forms.Button()
        Me.BTN_SizingSummary = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_None = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_All = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_Invert = New System.Windows.Forms.Button()
        Me.LST_Constraints = New CodeBase.RENVEVIACheckedListBox()
        Me.BTN_SetJctCost = New System.Windows.Forms.Button()
        Me.LST_CostsInfo = New CodeBase.RENVEVIAListBox()
        Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
        Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
        Me.LBL_Constraints = New System.Windows.Forms.Label()
        Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
        Me.TAB_Notes = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me.TAB_Status = New CodeBase.RENVEVIATabPage()
        Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel()
        Me.LST_Undefined = New CodeBase.RENVEVIAListBox()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.LBL_JctNumber = New System.Windows.Forms.Label()
        Me.LBL_SameAs = New System.Windows.Forms.Label()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.LBL_CustomList = New System.Windows.Forms.Label()
        Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
        Me.CMB_SameAs = New CodeBase.RENVEVIAComboBox()
        Me.CMB_Name = New CodeBase.RENVEVIAComboBox()
        Me.CMB_CustomList = New CodeBase.RENVEVIAComboBox()
        Me.TIM_Flyout = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PIC_EquivLengthInvalid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_Pipes.SuspendLayout()
        Me.FRM_Elevation.SuspendLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Specs.SuspendLayout()
        Me.TAB_LossModel.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.PNL_LeftControls.SuspendLayout()
        Me.PNL_RestrictedAndOptionalLosses.SuspendLayout()
        Me.GRP_ExitValve.SuspendLayout()
        Me.PNL_LossParams.SuspendLayout()
        Me.FRM_LossModel.SuspendLayout()
        Me.FRM_ValveSource.SuspendLayout()
        Me.GRP_CharSource.SuspendLayout()
        CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Curve.SuspendLayout()
        Me.TAB_Characteristic_Graph.SuspendLayout()
        Me.Panel5.SuspendLayout()
        CType(Me.GRA_Characteristic, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Characteristic_Data.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.GRD_PctOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mEditGrid.SuspendLayout()
        Me.TAB_Curve_Graph.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Curve_ParametersAndConstants.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Curve_LossMultipliers.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GRD_LossMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_TransBehavior_Graph.SuspendLayout()
        Me.Panel6.SuspendLayout()
        CType(Me.GRA_TransientBehavior, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Transient.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_XtSource.SuspendLayout()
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
        Me.FRM_FillingDrainingVentProperties.SuspendLayout()
        Me.FRM_SpecialCondition.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.FRM_InitialPressure.SuspendLayout()
        Me.FRM_Design.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_GroveFlexFlo.SuspendLayout()
        Me.TAB_DesignAlerts.SuspendLayout()
        Me._FRM_DesignAlerts.SuspendLayout()
        Me.TAB_Sizing.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.FRM_Sizing.SuspendLayout()
        Me.TAB_Notes.SuspendLayout()
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.TAB_Status.SuspendLayout()
        Me._FRM_TabFolder_5.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_FillXtFromOpenPctTable
        '
        Me.BTN_FillXtFromOpenPctTable.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_FillXtFromOpenPctTable.Enabled = False
        Me.BTN_FillXtFromOpenPctTable.Location = New System.Drawing.Point(12, 59)
        Me.BTN_FillXtFromOpenPctTable.Name = "BTN_FillXtFromOpenPctTable"
        Me.BTN_FillXtFromOpenPctTable.Size = New System.Drawing.Size(94, 23)
        Me.BTN_FillXtFromOpenPctTable.TabIndex = 4
        Me.BTN_FillXtFromOpenPctTable.Text = "Fill xT from table"
        Me.ToolTip1.SetToolTip(Me.BTN_FillXtFromOpenPctTable, "Fill the xT values automatically by using the open % table")
        Me.BTN_FillXtFromOpenPctTable.UseVisualStyleBackColor = False
        '
        'OPT_XtSource_OpenPct
        '
        Me.OPT_XtSource_OpenPct.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_XtSource_OpenPct.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_XtSource_OpenPct.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_XtSource_OpenPct.Location = New System.Drawing.Point(6, 36)
        Me.OPT_XtSource_OpenPct.Name = "OPT_XtSource_OpenPct"
        Me.OPT_XtSource_OpenPct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_XtSource_OpenPct.Size = New System.Drawing.Size(107, 19)
        Me.OPT_XtSource_OpenPct.TabIndex = 3
        Me.OPT_XtSource_OpenPct.TabStop = True
        Me.OPT_XtSource_OpenPct.Tag = "1"
        Me.OPT_XtSource_OpenPct.Text = "Open % Table"
        Me.ToolTip1.SetToolTip(Me.OPT_XtSource_OpenPct, "Enables transient table to fill Xt values directly from open % table (makes open &" &
        "% table required input)")
        Me.OPT_XtSource_OpenPct.UseVisualStyleBackColor = False
        '
        'PIC_EquivLengthInvalid
        '
        Me.PIC_EquivLengthInvalid.BackColor = System.Drawing.SystemColors.Control
        Me.PIC_EquivLengthInvalid.Image = My.Resources.Resources.aft16_AnalysisSetup_Undefined
        Me.PIC_EquivLengthInvalid.Location = New System.Drawing.Point(280, 21)
        Me.PIC_EquivLengthInvalid.Name = "PIC_EquivLengthInvalid"
        Me.PIC_EquivLengthInvalid.Size = New System.Drawing.Size(16, 16)
        ToolTip_Title1.Text = "Equivalent Length Undefined"
        ToolTip_Text1.Text = "Equivalent Length Handbook values cannot be determined because either connected pi" &
    "pes are undefined, or no applicable handbook value exists for connected pipe dia" &
    "meters."
        SuperToolTip1.Items.Add(ToolTip_Title1)
        SuperToolTip1.Items.Add(ToolTip_Separator1)
        SuperToolTip1.Items.Add(ToolTip_Text1)
        Me.ToolTipController1.SetSuperTip(Me.PIC_EquivLengthInvalid, SuperToolTip1)
        Me.PIC_EquivLengthInvalid.TabIndex = 233
        Me.PIC_EquivLengthInvalid.TabStop = False
        Me.PIC_EquivLengthInvalid.Visible = False
        '
        'TIM_ButtonFlash
        '
        Me.TIM_ButtonFlash.Interval = 250
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_OK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(828, 6)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_OK.Size = New System.Drawing.Size(85, 27)
        Me.BTN_OK.TabIndex = 0
        Me.BTN_OK.Text = "&OK"
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'BTN_Jump
        '
        Me.BTN_Jump.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Jump.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Jump.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Jump.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Jump.Image = My.Resources.Resources.aft16_object_rotate_right
        Me.BTN_Jump.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Jump.Location = New System.Drawing.Point(828, 62)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Jump.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Jump.TabIndex = 2
        Me.BTN_Jump.Text = "     &Jump..."
        Me.BTN_Jump.UseVisualStyleBackColor = False
        '
        'FRM_Pipes
        '
        Me.FRM_Pipes.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Pipes.Controls.Add(Me.LBL_UpstreamPipe)
        Me.FRM_Pipes.Controls.Add(Me.LBL_DownstreamPipe)
        Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Upstream)
        Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Downstream)
        Me.FRM_Pipes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Pipes.Location = New System.Drawing.Point(353, 2)
        Me.FRM_Pipes.Name = "FRM_Pipes"
        Me.FRM_Pipes.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Pipes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Pipes.Size = New System.Drawing.Size(203, 48)
        Me.FRM_Pipes.TabIndex = 13
        Me.FRM_Pipes.TabStop = False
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
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTN_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(828, 34)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Cancel.TabIndex = 1
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(828, 90)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 3
        Me.BTN_Help.Text = "&Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'FRM_Elevation
        '
        Me.FRM_Elevation.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Elevation.Controls.Add(Me.CHK_ElevationSame)
        Me.FRM_Elevation.Controls.Add(Me.TXT_ElevationOut)
        Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
        Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
        Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationOut)
        Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationIn)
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
        'TAB_Specs
        '
        Me.TAB_Specs.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Specs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TAB_Specs.Controls.Add(Me.TAB_LossModel)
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
        Me.TAB_Specs.SelectedTab = Me.TAB_Transient
        Me.TAB_Specs.SelectedTabPage = Me.TAB_LossModel
        Me.TAB_Specs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Specs.ShowTabs = True
        Me.TAB_Specs.Size = New System.Drawing.Size(910, 600)
        Me.TAB_Specs.TabIndex = 15
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_LossModel, Me.TAB_Transient, Me.TAB_Optional, Me.TAB_DesignAlerts, Me.TAB_Sizing, Me.TAB_Notes, Me.TAB_Status})
        Me.TAB_Specs.TabsSpacing = 0
        '
        'TAB_LossModel
        '
        Me.TAB_LossModel.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_LossModel.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_LossModel.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_LossModel.Name = "TAB_LossModel"
        Me.TAB_LossModel.Size = New System.Drawing.Size(908, 575)
        Me.TAB_LossModel.TabVisible = True
        Me.TAB_LossModel.Text = "&Loss Model"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_BaseArea)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_LeftControls)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_ShowCVOpenPctGraph)
        Me._FRM_TabFolder_0.Controls.Add(Me.GRP_CharSource)
        Me._FRM_TabFolder_0.Controls.Add(Me.OPT_Loss_EquivLength)
        Me._FRM_TabFolder_0.Controls.Add(Me.TAB_Curve)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(908, 575)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'TXT_BaseArea
        '
        Me.TXT_BaseArea.Location = New System.Drawing.Point(765, 527)
        Me.TXT_BaseArea.Name = "TXT_BaseArea"
        Me.TXT_BaseArea.Size = New System.Drawing.Size(100, 20)
        Me.TXT_BaseArea.TabIndex = 229
        Me.TXT_BaseArea.Visible = False
        '
        'PNL_LeftControls
        '
        Me.PNL_LeftControls.Controls.Add(Me.PNL_RestrictedAndOptionalLosses)
        Me.PNL_LeftControls.Controls.Add(Me.LBL_LeftPanelDockGap4)
        Me.PNL_LeftControls.Controls.Add(Me.GRP_ExitValve)
        Me.PNL_LeftControls.Controls.Add(Me.LBL_LeftPanelDockGap3)
        Me.PNL_LeftControls.Controls.Add(Me.PNL_LossParams)
        Me.PNL_LeftControls.Controls.Add(Me.LBL_LeftPanelDockGap2)
        Me.PNL_LeftControls.Controls.Add(Me.FRM_LossModel)
        Me.PNL_LeftControls.Controls.Add(Me.LBL_LeftPanelDockGap1)
        Me.PNL_LeftControls.Controls.Add(Me.FRM_ValveSource)
        Me.PNL_LeftControls.Location = New System.Drawing.Point(11, 6)
        Me.PNL_LeftControls.Name = "PNL_LeftControls"
        Me.PNL_LeftControls.Size = New System.Drawing.Size(357, 553)
        Me.PNL_LeftControls.TabIndex = 16
        '
        'PNL_RestrictedAndOptionalLosses
        '
        Me.PNL_RestrictedAndOptionalLosses.BorderBottom = False
        Me.PNL_RestrictedAndOptionalLosses.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_RestrictedAndOptionalLosses.BorderLeft = False
        Me.PNL_RestrictedAndOptionalLosses.BorderRight = False
        Me.PNL_RestrictedAndOptionalLosses.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_RestrictedAndOptionalLosses.BorderTop = False
        Me.PNL_RestrictedAndOptionalLosses.BorderUnderHeader = True
        Me.PNL_RestrictedAndOptionalLosses.Caption = "Restricted Area and Optional Losses"
        Me.PNL_RestrictedAndOptionalLosses.CollapsedImage = My.Resources.Resources.chevrondown
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.BTN_ValveIDHelp)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.BTN_FLFDHelp)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.BTN_BasisAreaHelp)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.BTN_RestrictedHelp)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_FD)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.TXT_FL)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_BasisAreaVal)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_FL)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_BasisSource)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.TXT_UserBaseArea)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_ID)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.CMB_UserBaseAreaUnits)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.TXT_FD)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.TXT_ID)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_LossesDivider)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.CMB_IDUnits)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.LBL_RestrictedArea)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.CMB_BaseAreaType)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.CMB_RestrictedAreaUnits)
        Me.PNL_RestrictedAndOptionalLosses.Controls.Add(Me.TXT_RestrictedArea)
        Me.PNL_RestrictedAndOptionalLosses.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_RestrictedAndOptionalLosses.ExpandedHeight = 26
        Me.PNL_RestrictedAndOptionalLosses.ExpandedImage = My.Resources.Resources.chevronup
        Me.PNL_RestrictedAndOptionalLosses.ExpandToFillContainer = False
        Me.PNL_RestrictedAndOptionalLosses.FillHeaderWithButton = True
        Me.PNL_RestrictedAndOptionalLosses.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.PNL_RestrictedAndOptionalLosses.HasHeader = True
        Me.PNL_RestrictedAndOptionalLosses.HeaderHeight = 25
        Me.PNL_RestrictedAndOptionalLosses.HeightMax = 0
        Me.PNL_RestrictedAndOptionalLosses.HeightMin = 0
        Me.PNL_RestrictedAndOptionalLosses.IsExpanded = False
        Me.PNL_RestrictedAndOptionalLosses.Location = New System.Drawing.Point(0, 401)
        Me.PNL_RestrictedAndOptionalLosses.Name = "PNL_RestrictedAndOptionalLosses"
        Me.PNL_RestrictedAndOptionalLosses.Size = New System.Drawing.Size(357, 25)
        Me.PNL_RestrictedAndOptionalLosses.TabIndex = 225
        Me.PNL_RestrictedAndOptionalLosses.Text = "AFTPanelXPand"
        '
        'BTN_ValveIDHelp
        '
        Me.BTN_ValveIDHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_ValveIDHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_ValveIDHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_ValveIDHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_ValveIDHelp.Location = New System.Drawing.Point(278, 156)
        Me.BTN_ValveIDHelp.Name = "BTN_ValveIDHelp"
        Me.BTN_ValveIDHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_ValveIDHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_ValveIDHelp.TabIndex = 236
        Me.BTN_ValveIDHelp.Text = "?"
        Me.BTN_ValveIDHelp.UseVisualStyleBackColor = False
        '
        'BTN_FLFDHelp
        '
        Me.BTN_FLFDHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FLFDHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FLFDHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_FLFDHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FLFDHelp.Location = New System.Drawing.Point(279, 129)
        Me.BTN_FLFDHelp.Name = "BTN_FLFDHelp"
        Me.BTN_FLFDHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FLFDHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_FLFDHelp.TabIndex = 235
        Me.BTN_FLFDHelp.Text = "?"
        Me.BTN_FLFDHelp.UseVisualStyleBackColor = False
        '
        'BTN_BasisAreaHelp
        '
        Me.BTN_BasisAreaHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_BasisAreaHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_BasisAreaHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_BasisAreaHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_BasisAreaHelp.Location = New System.Drawing.Point(278, 72)
        Me.BTN_BasisAreaHelp.Name = "BTN_BasisAreaHelp"
        Me.BTN_BasisAreaHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_BasisAreaHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_BasisAreaHelp.TabIndex = 234
        Me.BTN_BasisAreaHelp.Text = "?"
        Me.BTN_BasisAreaHelp.UseVisualStyleBackColor = False
        '
        'BTN_RestrictedHelp
        '
        Me.BTN_RestrictedHelp.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RestrictedHelp.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RestrictedHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_RestrictedHelp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RestrictedHelp.Location = New System.Drawing.Point(278, 38)
        Me.BTN_RestrictedHelp.Name = "BTN_RestrictedHelp"
        Me.BTN_RestrictedHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RestrictedHelp.Size = New System.Drawing.Size(20, 20)
        Me.BTN_RestrictedHelp.TabIndex = 233
        Me.BTN_RestrictedHelp.Text = "?"
        Me.BTN_RestrictedHelp.UseVisualStyleBackColor = False
        '
        'LBL_FD
        '
        Me.LBL_FD.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FD.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FD.Location = New System.Drawing.Point(172, 131)
        Me.LBL_FD.Name = "LBL_FD"
        Me.LBL_FD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FD.Size = New System.Drawing.Size(33, 15)
        Me.LBL_FD.TabIndex = 14
        Me.LBL_FD.Text = "F&D:"
        '
        'TXT_FL
        '
        Me.TXT_FL.AcceptsReturn = True
        Me.TXT_FL.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FL.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FL.Location = New System.Drawing.Point(87, 129)
        Me.TXT_FL.MaxLength = 0
        Me.TXT_FL.Name = "TXT_FL"
        Me.TXT_FL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FL.Size = New System.Drawing.Size(67, 20)
        Me.TXT_FL.TabIndex = 12
        '
        'LBL_BasisAreaVal
        '
        Me.LBL_BasisAreaVal.AutoSize = True
        Me.LBL_BasisAreaVal.Location = New System.Drawing.Point(53, 104)
        Me.LBL_BasisAreaVal.Name = "LBL_BasisAreaVal"
        Me.LBL_BasisAreaVal.Size = New System.Drawing.Size(60, 13)
        Me.LBL_BasisAreaVal.TabIndex = 46
        Me.LBL_BasisAreaVal.Text = "Basis Area:"
        '
        'LBL_FL
        '
        Me.LBL_FL.BackColor = System.Drawing.Color.Transparent
        Me.LBL_FL.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_FL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_FL.Location = New System.Drawing.Point(48, 131)
        Me.LBL_FL.Name = "LBL_FL"
        Me.LBL_FL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_FL.Size = New System.Drawing.Size(33, 15)
        Me.LBL_FL.TabIndex = 11
        Me.LBL_FL.Text = "F&L:"
        '
        'LBL_BasisSource
        '
        Me.LBL_BasisSource.AutoSize = True
        Me.LBL_BasisSource.Location = New System.Drawing.Point(18, 75)
        Me.LBL_BasisSource.Name = "LBL_BasisSource"
        Me.LBL_BasisSource.Size = New System.Drawing.Size(97, 13)
        Me.LBL_BasisSource.TabIndex = 45
        Me.LBL_BasisSource.Text = "Basis Area Source:"
        '
        'TXT_UserBaseArea
        '
        Me.TXT_UserBaseArea.AcceptsReturn = True
        Me.TXT_UserBaseArea.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_UserBaseArea.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_UserBaseArea.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_UserBaseArea.Location = New System.Drawing.Point(119, 100)
        Me.TXT_UserBaseArea.MaxLength = 0
        Me.TXT_UserBaseArea.Name = "TXT_UserBaseArea"
        Me.TXT_UserBaseArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_UserBaseArea.Size = New System.Drawing.Size(54, 20)
        Me.TXT_UserBaseArea.TabIndex = 1
        '
        'LBL_ID
        '
        Me.LBL_ID.BackColor = System.Drawing.Color.Transparent
        Me.LBL_ID.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ID.Location = New System.Drawing.Point(19, 159)
        Me.LBL_ID.Name = "LBL_ID"
        Me.LBL_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ID.Size = New System.Drawing.Size(62, 15)
        Me.LBL_ID.TabIndex = 17
        Me.LBL_ID.Text = "Valve &ID:"
        '
        'CMB_UserBaseAreaUnits
        '
        Me.CMB_UserBaseAreaUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_UserBaseAreaUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_UserBaseAreaUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_UserBaseAreaUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_UserBaseAreaUnits.Location = New System.Drawing.Point(179, 99)
        Me.CMB_UserBaseAreaUnits.Name = "CMB_UserBaseAreaUnits"
        Me.CMB_UserBaseAreaUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_UserBaseAreaUnits.Size = New System.Drawing.Size(94, 21)
        Me.CMB_UserBaseAreaUnits.TabIndex = 2
        '
        'TXT_FD
        '
        Me.TXT_FD.AcceptsReturn = True
        Me.TXT_FD.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_FD.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_FD.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_FD.Location = New System.Drawing.Point(205, 129)
        Me.TXT_FD.MaxLength = 0
        Me.TXT_FD.Name = "TXT_FD"
        Me.TXT_FD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_FD.Size = New System.Drawing.Size(67, 20)
        Me.TXT_FD.TabIndex = 15
        '
        'TXT_ID
        '
        Me.TXT_ID.AcceptsReturn = True
        Me.TXT_ID.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_ID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_ID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_ID.Location = New System.Drawing.Point(87, 157)
        Me.TXT_ID.MaxLength = 0
        Me.TXT_ID.Name = "TXT_ID"
        Me.TXT_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_ID.Size = New System.Drawing.Size(67, 20)
        Me.TXT_ID.TabIndex = 19
        '
        'LBL_LossesDivider
        '
        Me.LBL_LossesDivider.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBL_LossesDivider.Location = New System.Drawing.Point(22, 63)
        Me.LBL_LossesDivider.Name = "LBL_LossesDivider"
        Me.LBL_LossesDivider.Size = New System.Drawing.Size(325, 3)
        Me.LBL_LossesDivider.TabIndex = 44
        '
        'CMB_IDUnits
        '
        Me.CMB_IDUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_IDUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub

End Class
