Partial Class CheckValve_Form
    Inherits System.Windows.Forms.Form

    ' Designer code for the controls this form declares: each is created, put in its
    ' container and placed in a plain top-to-bottom layout.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TAB_Sizing = New RENVEVIATabPage()
        Me.BTN_ClearText = New System.Windows.Forms.Button()
        Me.TXT_Notes = New System.Windows.Forms.TextBox()
        Me._FRM_TabFolder_4 = New System.Windows.Forms.Panel()
        Me.TAB_Notes = New RENVEVIATabPage()
        Me.LST_Undefined = New RENVEVIAListBox()
        Me.LBL_Undefined = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_5 = New System.Windows.Forms.Panel()
        Me.TAB_Status = New RENVEVIATabPage()
        Me.TAB_Specs = New RENVEVIATab()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.LBL_JctNumber = New System.Windows.Forms.Label()
        Me.LBL_SameAs = New System.Windows.Forms.Label()
        Me.LBL_Name = New System.Windows.Forms.Label()
        Me.LBL_CustomList = New System.Windows.Forms.Label()
        Me.TIM_ButtonFlash = New System.Windows.Forms.Timer(Me.components)
        Me.TXT_Elevation = New System.Windows.Forms.TextBox()
        Me.CMB_ElevationUnits = New UnitComboBox()
        Me.TXT_ElevationOut = New System.Windows.Forms.TextBox()
        Me.CHK_ElevationSame = New System.Windows.Forms.CheckBox()
        Me.LBL_ElevationIn = New System.Windows.Forms.Label()
        Me.LBL_ElevationOut = New System.Windows.Forms.Label()
        Me.FRM_Elevation = New System.Windows.Forms.GroupBox()
        Me.LBL_ConnectedPipe_Downstream = New System.Windows.Forms.Label()
        Me.LBL_ConnectedPipe_Upstream = New System.Windows.Forms.Label()
        Me.LBL_DownstreamPipe = New System.Windows.Forms.Label()
        Me.LBL_UpstreamPipe = New System.Windows.Forms.Label()
        Me.FRM_Pipes = New System.Windows.Forms.GroupBox()
        Me.CMB_SameAs = New RENVEVIAComboBox()
        Me.BTN_Jump = New System.Windows.Forms.Button()
        Me.CMB_Name = New RENVEVIAComboBox()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.TXT_JctNumber = New System.Windows.Forms.TextBox()
        Me.CMB_CustomList = New RENVEVIAComboBox()
        Me.TXT_CloseVelocity = New System.Windows.Forms.TextBox()
        Me.CMB_CloseVelocityUnits = New UnitComboBox()
        Me.FRM_CloseVelocity = New System.Windows.Forms.GroupBox()
        Me.CMB_RestrictedAreaUnits = New UnitComboBox()
        Me.TXT_RestrictedArea = New System.Windows.Forms.TextBox()
        Me.FRM_RestrictedArea = New System.Windows.Forms.GroupBox()
        Me.TXT_FD = New System.Windows.Forms.TextBox()
        Me.TXT_FL = New System.Windows.Forms.TextBox()
        Me.TXT_xt = New System.Windows.Forms.TextBox()
        Me.CMB_IDUnits = New UnitComboBox()
        Me.TXT_ID = New System.Windows.Forms.TextBox()
        Me.BTN_IDInfo = New System.Windows.Forms.Button()
        Me.BTN_FDInfo = New System.Windows.Forms.Button()
        Me.BTN_FLInfo = New System.Windows.Forms.Button()
        Me.BTN_CVGuide = New System.Windows.Forms.Button()
        Me.OPT_DeltaPressureType_Head = New System.Windows.Forms.RadioButton()
        Me.OPT_DeltaPressureType_Pressure = New System.Windows.Forms.RadioButton()
        Me.CMB_DeltaPressureUnits = New UnitComboBox()
        Me.TXT_DeltaPressure = New System.Windows.Forms.TextBox()
        Me.LBL_DeltaPressure = New System.Windows.Forms.Label()
        Me.FRM_DeltaPressure = New System.Windows.Forms.GroupBox()
        Me.CMB_BaseAreaType = New RENVEVIAComboBox()
        Me.TXT_UserBaseArea = New System.Windows.Forms.TextBox()
        Me.CMB_UserBaseAreaUnits = New UnitComboBox()
        Me.FRM_BaseAreaType = New System.Windows.Forms.GroupBox()
        Me.OPT_Loss_KvConstant = New System.Windows.Forms.RadioButton()
        Me._FRM_DesignAlerts = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BTN_DAInvert = New System.Windows.Forms.Button()
        Me.BTN_DAAll = New System.Windows.Forms.Button()
        Me.BTN_DANone = New System.Windows.Forms.Button()
        Me.BTN_DAManager = New System.Windows.Forms.Button()
        Me.LST_DesignAlerts = New RENVEVIACheckedListBox()
        Me.OPT_Inertia_SwingCheck = New System.Windows.Forms.RadioButton()
        Me.OPT_Inertia_Traditional = New System.Windows.Forms.RadioButton()
        Me.OPT_Inertia_Decelerate = New System.Windows.Forms.RadioButton()
        Me.BTN_Inertia_Info = New System.Windows.Forms.Button()
        Me.TXT_FullyClosedAngle = New System.Windows.Forms.TextBox()
        Me.CMB_SpringConstantUnits = New UnitComboBox()
        Me.LBL_FullyClosedAngle = New System.Windows.Forms.Label()
        Me.LBL_SpringConstant = New System.Windows.Forms.Label()
        Me.TXT_FullyOpenAngle = New System.Windows.Forms.TextBox()
        Me.TXT_SpringConstant = New System.Windows.Forms.TextBox()
        Me.TXT_ValveClosedTorque = New System.Windows.Forms.TextBox()
        Me.LBL_ValveClosedTorque = New System.Windows.Forms.Label()
        Me.CMB_DiskInertiaUnits = New UnitComboBox()
        Me.CMB_DiskAreaUnits = New UnitComboBox()
        Me.LBL_DiskInertia = New System.Windows.Forms.Label()
        Me.CMB_LengthToCGUnits = New UnitComboBox()
        Me.TXT_DiskInertia = New System.Windows.Forms.TextBox()
        Me.CMB_DiskWeightUnits = New UnitComboBox()
        Me.TXT_DiskArea = New System.Windows.Forms.TextBox()
        Me.LBL_DiskArea = New System.Windows.Forms.Label()
        Me.TXT_DiskWeight = New System.Windows.Forms.TextBox()
        Me.TXT_LengthToCG = New System.Windows.Forms.TextBox()
        Me.LBL_DiskWeight = New System.Windows.Forms.Label()
        Me.LBL_LengthToCG = New System.Windows.Forms.Label()
        Me.CMB_ValveClosedTorqueUnits = New UnitComboBox()
        Me.FRM_ValveCvData = New System.Windows.Forms.GroupBox()
        Me.BTN_ShowCVThetaGraph = New System.Windows.Forms.Button()
        Me.PIC_CvThetaButton = New System.Windows.Forms.PictureBox()
        Me.BTN_EditCvThetaGrid = New System.Windows.Forms.Button()
        Me.GRD_CvVsTheta = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.LBL_DynamicPerf = New System.Windows.Forms.Label()
        Me.CMB_DynPerformance = New RENVEVIAComboBox()
        Me.LBL_ValveOrientationAngle = New System.Windows.Forms.Label()
        Me.LBL_FullyOpenAngle = New System.Windows.Forms.Label()
        Me.BTN_Help_SubmergedWeight = New System.Windows.Forms.Button()
        Me.BTN_Help_SwingCheckInertia = New System.Windows.Forms.Button()
        Me.OPT_ValveOrientation_SpecifyAngle = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveOrientation_Vertical = New System.Windows.Forms.RadioButton()
        Me.OPT_ValveOrientation_Horizontal = New System.Windows.Forms.RadioButton()
        Me.GRD_TransientData_ClosingTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.OPT_ApplyTransient_None = New System.Windows.Forms.RadioButton()
        Me.TAB_Transient = New RENVEVIATabPage()
        Me.OPT_SpecialCondition_Closed = New System.Windows.Forms.RadioButton()
        Me.OPT_SpecialCondition_Open = New System.Windows.Forms.RadioButton()
        Me.TXT_DesignFactorJct = New System.Windows.Forms.TextBox()
        Me.IMG_Icon = New System.Windows.Forms.PictureBox()
        Me.TAB_Optional = New RENVEVIATabPage()
        Me.TXT_InitialPressure = New System.Windows.Forms.TextBox()
        Me.CMB_InitialPressureUnits = New UnitComboBox()
        Me.CMB_InitialTemperatureUnits = New UnitComboBox()
        Me.TXT_InitialTemperature = New System.Windows.Forms.TextBox()
        Me.CHK_DefaultIconSize = New System.Windows.Forms.CheckBox()
        Me.CMB_IconSize = New RENVEVIAComboBox()
        Me.LBL_IconSize = New System.Windows.Forms.Label()
        Me.LST_Constraints = New RENVEVIACheckedListBox()
        Me.OPT_IncludeCost_All = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_CostReportOnly = New System.Windows.Forms.RadioButton()
        Me.OPT_IncludeCost_DoNotInclude = New System.Windows.Forms.RadioButton()
        Me.FRM_Sizing = New System.Windows.Forms.GroupBox()
        Me.LST_CostsInfo = New RENVEVIAListBox()
        Me.TXT_Loss = New System.Windows.Forms.TextBox()
        Me.BTN_CVInfo = New System.Windows.Forms.Button()
        Me.BTN_Constants = New System.Windows.Forms.Button()
        Me.OPT_Loss_ResistanceCurve = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_KConstant = New System.Windows.Forms.RadioButton()
        Me.OPT_Loss_Cv = New System.Windows.Forms.RadioButton()
        Me.FRM_LossModel = New System.Windows.Forms.GroupBox()
        Me.LBL_MultiplierDiameterUnits = New System.Windows.Forms.Label()
        Me.LBL_OptionalColor = New System.Windows.Forms.Label()
        Me.GRD_LossMultiplier = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.CMB_MultiplierDiameterUnits = New UnitComboBox()
        Me.TXT_Check = New System.Windows.Forms.TextBox()
        Me.BTN_ScaleMultiplier = New System.Windows.Forms.Button()
        Me.BTN_GetNominalID = New System.Windows.Forms.Button()
        Me.TAB_LossMultipliers = New RENVEVIATabPage()
        Me.LBL_MaxAxisValue = New System.Windows.Forms.Label()
        Me.TXT_MaxAxisValue = New System.Windows.Forms.TextBox()
        Me.BTN_UpdateGraph = New System.Windows.Forms.Button()
        Me.TAB_Curve_Graph = New RENVEVIATabPage()
        Me.IMG_Equation = New System.Windows.Forms.PictureBox()
        Me.GRD_Constants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.TAB_Parameters = New RENVEVIATabPage()
        Me.TAB_Curve = New RENVEVIATab()
        Me.LBL_FD = New System.Windows.Forms.Label()
        Me.LBL_FL = New System.Windows.Forms.Label()
        Me.LBL_xt = New System.Windows.Forms.Label()
        Me.LBL_ID = New System.Windows.Forms.Label()
        Me.LBL_IDOptional = New System.Windows.Forms.Label()
        Me.LBL_FDOptional = New System.Windows.Forms.Label()
        Me.LBL_FLOptional = New System.Windows.Forms.Label()
        Me.LBL_Loss = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel()
        Me.TAB_ValveModel = New RENVEVIATabPage()
        Me.OPT_AbsoluteTransient_Relative = New System.Windows.Forms.RadioButton()
        Me.OPT_AbsoluteTransient_Absolute = New System.Windows.Forms.RadioButton()
        Me.BTN_ShowGraph_OpeningTransient = New System.Windows.Forms.Button()
        Me.GRD_TransientData_OpeningTransient = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic()
        Me.FRM_TransientTab_OpeningTransient = New System.Windows.Forms.Panel()
        Me.TAB_OpeningTransient = New RENVEVIATabPage()
        Me.BTN_ShowGraph_ClosingTransient = New System.Windows.Forms.Button()
        Me.FRM_TransientTab_ClosingTransient = New System.Windows.Forms.Panel()
        Me.TAB_ClosingTransient = New RENVEVIATabPage()
        Me.TAB_TransientData = New RENVEVIATab()
        Me.FRM_TransientData = New System.Windows.Forms.GroupBox()
        Me.OPT_ApplyTransient_Ignore = New System.Windows.Forms.RadioButton()
        Me.FRM_ApplyTransient = New System.Windows.Forms.GroupBox()
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel()
        Me.OPT_SpecialCondition_None = New System.Windows.Forms.RadioButton()
        Me.FRM_SpecialCondition = New System.Windows.Forms.GroupBox()
        Me.CHK_DisplayName = New System.Windows.Forms.CheckBox()
        Me.CHK_DisplayNumber = New System.Windows.Forms.CheckBox()
        Me.FRM_Display = New System.Windows.Forms.GroupBox()
        Me.OPT_InitialPressure_Head = New System.Windows.Forms.RadioButton()
        Me.OPT_InitialPressure_Pressure = New System.Windows.Forms.RadioButton()
        Me.LBL_InitialTemperature = New System.Windows.Forms.Label()
        Me.LBL_InitialPressure = New System.Windows.Forms.Label()
        Me.FRM_InitialPressure = New System.Windows.Forms.GroupBox()
        Me.LBL_DesignFactorJct = New System.Windows.Forms.Label()
        Me.FRM_Design = New System.Windows.Forms.GroupBox()
        Me.BTN_ChangeIcon = New System.Windows.Forms.Button()
        Me.FRM_Icon = New System.Windows.Forms.GroupBox()
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel()
        Me.BTN_SetJctCost = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_Invert = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_All = New System.Windows.Forms.Button()
        Me.BTN_SelectConstraint_None = New System.Windows.Forms.Button()
        Me.BTN_SizingSummary = New System.Windows.Forms.Button()
        Me.BTN_Constraints = New System.Windows.Forms.Button()
        Me.LBL_Constraints = New System.Windows.Forms.Label()
        Me.LBL_CostDBDesc = New System.Windows.Forms.Label()
        Me._FRM_TabFolder_3 = New System.Windows.Forms.Panel()
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.GRA_Curve = New RENVEVIAGraph()
        Me.TXT_BaseArea = New System.Windows.Forms.TextBox()
        Me.CHK_AllowReopen = New System.Windows.Forms.CheckBox()
        Me.mAddTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.TAB_DesignAlerts = New RENVEVIATabPage()
        Me.mCvVsTime = New System.Windows.Forms.ToolStripMenuItem()
        Me.PNL_WithoutInertia = New AFTPanel()
        Me.LBL_WithoutInertia = New System.Windows.Forms.Label()
        Me.LBL_WithInertia = New System.Windows.Forms.Label()
        Me.FRM_InertiaModel = New System.Windows.Forms.GroupBox()
        Me.PNL_WithInertia = New AFTPanel()
        Me.FRM_SwingCheck_Model = New System.Windows.Forms.GroupBox()
        Me.PIC_CheckValveDiagram = New System.Windows.Forms.PictureBox()
        Me.PIC_DynamicPerf = New System.Windows.Forms.PictureBox()
        Me.FRM_PipeSlope = New System.Windows.Forms.GroupBox()
        Me.CMB_ValveOrientationAngle = New System.Windows.Forms.ComboBox()
        Me.PIC_ValveOrientationAngle = New System.Windows.Forms.PictureBox()
        Me.LBL_ThorleyReference = New System.Windows.Forms.Label()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.BTN_EditTransGrid_OpeningTransient = New AFTButtonSplit()
        Me.BTN_EditTransGrid_ClosingTransient = New AFTButtonSplit()
        Me.BTN_EditLossGrid = New AFTButtonSplit()
        Me.LBL_LayersInfoHelp = New System.Windows.Forms.LinkLabel()
        Me.TTP_InputInvalid = New System.Windows.Forms.ToolTip(Me.components)
        Me._FRM_TabFolder_4.SuspendLayout()
        Me.TAB_Notes.SuspendLayout()
        Me._FRM_TabFolder_5.SuspendLayout()
        Me.TAB_Status.SuspendLayout()
        Me.TAB_Specs.SuspendLayout()
        Me.FRM_Elevation.SuspendLayout()
        Me.FRM_Pipes.SuspendLayout()
        Me.FRM_CloseVelocity.SuspendLayout()
        Me.FRM_RestrictedArea.SuspendLayout()
        Me.FRM_DeltaPressure.SuspendLayout()
        Me.FRM_BaseAreaType.SuspendLayout()
        Me._FRM_DesignAlerts.SuspendLayout()
        Me.FRM_ValveCvData.SuspendLayout()
        Me.FRM_Sizing.SuspendLayout()
        Me.FRM_LossModel.SuspendLayout()
        Me.TAB_LossMultipliers.SuspendLayout()
        Me.TAB_Curve_Graph.SuspendLayout()
        Me.TAB_Curve.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        Me.TAB_ValveModel.SuspendLayout()
        Me.FRM_TransientTab_OpeningTransient.SuspendLayout()
        Me.FRM_TransientTab_ClosingTransient.SuspendLayout()
        Me.FRM_TransientData.SuspendLayout()
        Me.FRM_ApplyTransient.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_SpecialCondition.SuspendLayout()
        Me.FRM_Display.SuspendLayout()
        Me.FRM_InitialPressure.SuspendLayout()
        Me.FRM_Design.SuspendLayout()
        Me.FRM_Icon.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me._FRM_TabFolder_3.SuspendLayout()
        Me.TAB_DesignAlerts.SuspendLayout()
        Me.FRM_InertiaModel.SuspendLayout()
        Me.FRM_SwingCheck_Model.SuspendLayout()
        Me.FRM_PipeSlope.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_CvThetaButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_CvVsTheta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_TransientData_ClosingTransient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_LossMultiplier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRD_TransientData_OpeningTransient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_CheckValveDiagram, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_DynamicPerf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_ValveOrientationAngle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TAB_Sizing
        '
        Me.TAB_Sizing.Name = "TAB_Sizing"
        Me.TAB_Sizing.Text = "Sizing"
        '
        'BTN_ClearText
        '
        Me.BTN_ClearText.Location = New System.Drawing.Point(8, 8)
        Me.BTN_ClearText.Name = "BTN_ClearText"
        Me.BTN_ClearText.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ClearText.Text = "Clear Te&xt"
        '
        'TXT_Notes
        '
        Me.TXT_Notes.Location = New System.Drawing.Point(8, 37)
        Me.TXT_Notes.Name = "TXT_Notes"
        Me.TXT_Notes.Size = New System.Drawing.Size(100, 20)
        '
        '_FRM_TabFolder_4
        '
        Me._FRM_TabFolder_4.Controls.Add(Me.BTN_ClearText)
        Me._FRM_TabFolder_4.Controls.Add(Me.TXT_Notes)
        Me._FRM_TabFolder_4.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_4.Name = "_FRM_TabFolder_4"
        Me._FRM_TabFolder_4.Size = New System.Drawing.Size(120, 67)
        '
        'TAB_Notes
        '
        Me.TAB_Notes.Controls.Add(Me._FRM_TabFolder_4)
        Me.TAB_Notes.Name = "TAB_Notes"
        Me.TAB_Notes.Text = "No&tes"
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
        '_FRM_TabFolder_5
        '
        Me._FRM_TabFolder_5.Controls.Add(Me.LST_Undefined)
        Me._FRM_TabFolder_5.Controls.Add(Me.LBL_Undefined)
        Me._FRM_TabFolder_5.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_5.Name = "_FRM_TabFolder_5"
        Me._FRM_TabFolder_5.Size = New System.Drawing.Size(216, 134)
        '
        'TAB_Status
        '
        Me.TAB_Status.Controls.Add(Me._FRM_TabFolder_5)
        Me.TAB_Status.Name = "TAB_Status"
        Me.TAB_Status.Text = "&Status"
        '
        'TAB_Specs
        '
        Me.TAB_Specs.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_ValveModel, Me.TAB_DesignAlerts, Me.TAB_Transient, Me.TAB_Optional, Me.TAB_Notes, Me.TAB_Sizing, Me.TAB_Status, Me.TAB_Parameters, Me.TAB_OpeningTransient, Me.TAB_ClosingTransient})
        Me.TAB_Specs.Location = New System.Drawing.Point(8, 8)
        Me.TAB_Specs.Name = "TAB_Specs"
        Me.TAB_Specs.Size = New System.Drawing.Size(1422, 572)
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(1442, 8)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        '
        'LBL_JctNumber
        '
        Me.LBL_JctNumber.Location = New System.Drawing.Point(1442, 29)
        Me.LBL_JctNumber.Name = "LBL_JctNumber"
        Me.LBL_JctNumber.Size = New System.Drawing.Size(150, 17)
        Me.LBL_JctNumber.Text = "Num&ber:"
        '
        'LBL_SameAs
        '
        Me.LBL_SameAs.Location = New System.Drawing.Point(1442, 50)
        Me.LBL_SameAs.Name = "LBL_SameAs"
        Me.LBL_SameAs.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SameAs.Text = "Copy Data From J&ct..."
        '
        'LBL_Name
        '
        Me.LBL_Name.Location = New System.Drawing.Point(1442, 71)
        Me.LBL_Name.Name = "LBL_Name"
        Me.LBL_Name.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Name.Text = "Na&me:"
        '
        'LBL_CustomList
        '
        Me.LBL_CustomList.Location = New System.Drawing.Point(1442, 92)
        Me.LBL_CustomList.Name = "LBL_CustomList"
        Me.LBL_CustomList.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CustomList.Text = "&Library Jct:"
        '
        'TIM_ButtonFlash
        '
        '
        'TXT_Elevation
        '
        Me.TXT_Elevation.Location = New System.Drawing.Point(8, 20)
        Me.TXT_Elevation.Name = "TXT_Elevation"
        Me.TXT_Elevation.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_ElevationUnits
        '
        Me.CMB_ElevationUnits.Location = New System.Drawing.Point(8, 44)
        Me.CMB_ElevationUnits.Name = "CMB_ElevationUnits"
        Me.CMB_ElevationUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_ElevationOut
        '
        Me.TXT_ElevationOut.Location = New System.Drawing.Point(8, 69)
        Me.TXT_ElevationOut.Name = "TXT_ElevationOut"
        Me.TXT_ElevationOut.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_ElevationSame
        '
        Me.CHK_ElevationSame.Location = New System.Drawing.Point(8, 93)
        Me.CHK_ElevationSame.Name = "CHK_ElevationSame"
        Me.CHK_ElevationSame.Size = New System.Drawing.Size(170, 18)
        Me.CHK_ElevationSame.Text = "Same as Inlet"
        '
        'LBL_ElevationIn
        '
        Me.LBL_ElevationIn.Location = New System.Drawing.Point(8, 115)
        Me.LBL_ElevationIn.Name = "LBL_ElevationIn"
        Me.LBL_ElevationIn.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ElevationIn.Text = "Inlet:"
        '
        'LBL_ElevationOut
        '
        Me.LBL_ElevationOut.Location = New System.Drawing.Point(8, 136)
        Me.LBL_ElevationOut.Name = "LBL_ElevationOut"
        Me.LBL_ElevationOut.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ElevationOut.Text = "Outlet:"
        '
        'FRM_Elevation
        '
        Me.FRM_Elevation.Controls.Add(Me.TXT_Elevation)
        Me.FRM_Elevation.Controls.Add(Me.CMB_ElevationUnits)
        Me.FRM_Elevation.Controls.Add(Me.TXT_ElevationOut)
        Me.FRM_Elevation.Controls.Add(Me.CHK_ElevationSame)
        Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationIn)
        Me.FRM_Elevation.Controls.Add(Me.LBL_ElevationOut)
        Me.FRM_Elevation.Location = New System.Drawing.Point(1442, 113)
        Me.FRM_Elevation.Name = "FRM_Elevation"
        Me.FRM_Elevation.Size = New System.Drawing.Size(186, 163)
        Me.FRM_Elevation.Text = "Ele&vation"
        '
        'LBL_ConnectedPipe_Downstream
        '
        Me.LBL_ConnectedPipe_Downstream.Location = New System.Drawing.Point(8, 20)
        Me.LBL_ConnectedPipe_Downstream.Name = "LBL_ConnectedPipe_Downstream"
        Me.LBL_ConnectedPipe_Downstream.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ConnectedPipe_Downstream.Text = "None"
        '
        'LBL_ConnectedPipe_Upstream
        '
        Me.LBL_ConnectedPipe_Upstream.Location = New System.Drawing.Point(8, 41)
        Me.LBL_ConnectedPipe_Upstream.Name = "LBL_ConnectedPipe_Upstream"
        Me.LBL_ConnectedPipe_Upstream.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ConnectedPipe_Upstream.Text = "None"
        '
        'LBL_DownstreamPipe
        '
        Me.LBL_DownstreamPipe.Location = New System.Drawing.Point(8, 62)
        Me.LBL_DownstreamPipe.Name = "LBL_DownstreamPipe"
        Me.LBL_DownstreamPipe.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DownstreamPipe.Text = "Downstream Pipe:"
        '
        'LBL_UpstreamPipe
        '
        Me.LBL_UpstreamPipe.Location = New System.Drawing.Point(8, 83)
        Me.LBL_UpstreamPipe.Name = "LBL_UpstreamPipe"
        Me.LBL_UpstreamPipe.Size = New System.Drawing.Size(150, 17)
        Me.LBL_UpstreamPipe.Text = "Upstream Pipe:"
        '
        'FRM_Pipes
        '
        Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Downstream)
        Me.FRM_Pipes.Controls.Add(Me.LBL_ConnectedPipe_Upstream)
        Me.FRM_Pipes.Controls.Add(Me.LBL_DownstreamPipe)
        Me.FRM_Pipes.Controls.Add(Me.LBL_UpstreamPipe)
        Me.FRM_Pipes.Location = New System.Drawing.Point(1442, 280)
        Me.FRM_Pipes.Name = "FRM_Pipes"
        Me.FRM_Pipes.Size = New System.Drawing.Size(166, 110)
        Me.FRM_Pipes.Text = "Arrang&ement"
        '
        'CMB_SameAs
        '
        Me.CMB_SameAs.Location = New System.Drawing.Point(1442, 394)
        Me.CMB_SameAs.Name = "CMB_SameAs"
        Me.CMB_SameAs.Size = New System.Drawing.Size(150, 21)
        '
        'BTN_Jump
        '
        Me.BTN_Jump.Location = New System.Drawing.Point(1442, 419)
        Me.BTN_Jump.Name = "BTN_Jump"
        Me.BTN_Jump.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Jump.Text = "     &Jump..."
        '
        'CMB_Name
        '
        Me.CMB_Name.Location = New System.Drawing.Point(1442, 448)
        Me.CMB_Name.Name = "CMB_Name"
        Me.CMB_Name.Size = New System.Drawing.Size(150, 21)
        '
        'BTN_OK
        '
        Me.BTN_OK.Location = New System.Drawing.Point(1442, 473)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(85, 25)
        Me.BTN_OK.Text = "&OK"
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Location = New System.Drawing.Point(1640, 8)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Cancel.Text = "     Cancel"
        Me.BTN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'BTN_Help
        '
        Me.BTN_Help.Location = New System.Drawing.Point(1640, 37)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help.Text = "&Help"
        '
        'TXT_JctNumber
        '
        Me.TXT_JctNumber.Location = New System.Drawing.Point(1640, 66)
        Me.TXT_JctNumber.Name = "TXT_JctNumber"
        Me.TXT_JctNumber.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_CustomList
        '
        Me.CMB_CustomList.Location = New System.Drawing.Point(1640, 90)
        Me.CMB_CustomList.Name = "CMB_CustomList"
        Me.CMB_CustomList.Size = New System.Drawing.Size(150, 21)
        '
        'TXT_CloseVelocity
        '
        Me.TXT_CloseVelocity.Location = New System.Drawing.Point(8, 20)
        Me.TXT_CloseVelocity.Name = "TXT_CloseVelocity"
        Me.TXT_CloseVelocity.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_CloseVelocityUnits
        '
        Me.CMB_CloseVelocityUnits.Location = New System.Drawing.Point(8, 44)
        Me.CMB_CloseVelocityUnits.Name = "CMB_CloseVelocityUnits"
        Me.CMB_CloseVelocityUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_CloseVelocity
        '
        Me.FRM_CloseVelocity.Controls.Add(Me.TXT_CloseVelocity)
        Me.FRM_CloseVelocity.Controls.Add(Me.CMB_CloseVelocityUnits)
        Me.FRM_CloseVelocity.Controls.Add(Me.OPT_DeltaPressureType_Head)
        Me.FRM_CloseVelocity.Controls.Add(Me.OPT_DeltaPressureType_Pressure)
        Me.FRM_CloseVelocity.Controls.Add(Me.CMB_DeltaPressureUnits)
        Me.FRM_CloseVelocity.Controls.Add(Me.TXT_DeltaPressure)
        Me.FRM_CloseVelocity.Controls.Add(Me.LBL_DeltaPressure)
        Me.FRM_CloseVelocity.Location = New System.Drawing.Point(828, 8)
        Me.FRM_CloseVelocity.Name = "FRM_CloseVelocity"
        Me.FRM_CloseVelocity.Size = New System.Drawing.Size(186, 189)
        Me.FRM_CloseVelocity.Text = "Close Velocity"
        '
        'CMB_RestrictedAreaUnits
        '
        Me.CMB_RestrictedAreaUnits.Location = New System.Drawing.Point(8, 20)
        Me.CMB_RestrictedAreaUnits.Name = "CMB_RestrictedAreaUnits"
        Me.CMB_RestrictedAreaUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_RestrictedArea
        '
        Me.TXT_RestrictedArea.Location = New System.Drawing.Point(8, 45)
        Me.TXT_RestrictedArea.Name = "TXT_RestrictedArea"
        Me.TXT_RestrictedArea.Size = New System.Drawing.Size(100, 20)
        '
        'FRM_RestrictedArea
        '
        Me.FRM_RestrictedArea.Controls.Add(Me.CMB_RestrictedAreaUnits)
        Me.FRM_RestrictedArea.Controls.Add(Me.TXT_RestrictedArea)
        Me.FRM_RestrictedArea.Location = New System.Drawing.Point(828, 201)
        Me.FRM_RestrictedArea.Name = "FRM_RestrictedArea"
        Me.FRM_RestrictedArea.Size = New System.Drawing.Size(120, 75)
        Me.FRM_RestrictedArea.Text = "C&dA (for Sonic Choking - Optional)"
        '
        'TXT_FD
        '
        Me.TXT_FD.Location = New System.Drawing.Point(8, 20)
        Me.TXT_FD.Name = "TXT_FD"
        Me.TXT_FD.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_FL
        '
        Me.TXT_FL.Location = New System.Drawing.Point(8, 44)
        Me.TXT_FL.Name = "TXT_FL"
        Me.TXT_FL.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_xt
        '
        Me.TXT_xt.Location = New System.Drawing.Point(8, 68)
        Me.TXT_xt.Name = "TXT_xt"
        Me.TXT_xt.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_IDUnits
        '
        Me.CMB_IDUnits.Location = New System.Drawing.Point(8, 92)
        Me.CMB_IDUnits.Name = "CMB_IDUnits"
        Me.CMB_IDUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_ID
        '
        Me.TXT_ID.Location = New System.Drawing.Point(8, 117)
        Me.TXT_ID.Name = "TXT_ID"
        Me.TXT_ID.Size = New System.Drawing.Size(100, 20)
        '
        'BTN_IDInfo
        '
        Me.BTN_IDInfo.Location = New System.Drawing.Point(8, 141)
        Me.BTN_IDInfo.Name = "BTN_IDInfo"
        Me.BTN_IDInfo.Size = New System.Drawing.Size(85, 25)
        Me.BTN_IDInfo.Text = "?"
        '
        'BTN_FDInfo
        '
        Me.BTN_FDInfo.Location = New System.Drawing.Point(8, 170)
        Me.BTN_FDInfo.Name = "BTN_FDInfo"
        Me.BTN_FDInfo.Size = New System.Drawing.Size(85, 25)
        Me.BTN_FDInfo.Text = "?"
        '
        'BTN_FLInfo
        '
        Me.BTN_FLInfo.Location = New System.Drawing.Point(8, 199)
        Me.BTN_FLInfo.Name = "BTN_FLInfo"
        Me.BTN_FLInfo.Size = New System.Drawing.Size(85, 25)
        Me.BTN_FLInfo.Text = "?"
        '
        'BTN_CVGuide
        '
        Me.BTN_CVGuide.Location = New System.Drawing.Point(8, 228)
        Me.BTN_CVGuide.Name = "BTN_CVGuide"
        Me.BTN_CVGuide.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CVGuide.Text = "&Guide for xT, FL and FD..."
        '
        'OPT_DeltaPressureType_Head
        '
        Me.OPT_DeltaPressureType_Head.Location = New System.Drawing.Point(8, 69)
        Me.OPT_DeltaPressureType_Head.Name = "OPT_DeltaPressureType_Head"
        Me.OPT_DeltaPressureType_Head.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DeltaPressureType_Head.Text = "Hea&d"
        Me.OPT_DeltaPressureType_Head.Tag = "0"
        '
        'OPT_DeltaPressureType_Pressure
        '
        Me.OPT_DeltaPressureType_Pressure.Location = New System.Drawing.Point(8, 91)
        Me.OPT_DeltaPressureType_Pressure.Name = "OPT_DeltaPressureType_Pressure"
        Me.OPT_DeltaPressureType_Pressure.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DeltaPressureType_Pressure.Text = "Pressu&re"
        Me.OPT_DeltaPressureType_Pressure.Tag = "1"
        '
        'CMB_DeltaPressureUnits
        '
        Me.CMB_DeltaPressureUnits.Location = New System.Drawing.Point(8, 113)
        Me.CMB_DeltaPressureUnits.Name = "CMB_DeltaPressureUnits"
        Me.CMB_DeltaPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_DeltaPressure
        '
        Me.TXT_DeltaPressure.Location = New System.Drawing.Point(8, 138)
        Me.TXT_DeltaPressure.Name = "TXT_DeltaPressure"
        Me.TXT_DeltaPressure.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_DeltaPressure
        '
        Me.LBL_DeltaPressure.Location = New System.Drawing.Point(8, 162)
        Me.LBL_DeltaPressure.Name = "LBL_DeltaPressure"
        Me.LBL_DeltaPressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DeltaPressure.Text = "Delta Pressure to Re-Open"
        '
        'FRM_DeltaPressure
        '
        Me.FRM_DeltaPressure.Location = New System.Drawing.Point(8, 20)
        Me.FRM_DeltaPressure.Name = "FRM_DeltaPressure"
        Me.FRM_DeltaPressure.Size = New System.Drawing.Size(120, 263)
        Me.FRM_DeltaPressure.Text = "Delta Pressure"
        '
        'CMB_BaseAreaType
        '
        Me.CMB_BaseAreaType.Location = New System.Drawing.Point(8, 287)
        Me.CMB_BaseAreaType.Name = "CMB_BaseAreaType"
        Me.CMB_BaseAreaType.Size = New System.Drawing.Size(150, 21)
        '
        'TXT_UserBaseArea
        '
        Me.TXT_UserBaseArea.Location = New System.Drawing.Point(8, 312)
        Me.TXT_UserBaseArea.Name = "TXT_UserBaseArea"
        Me.TXT_UserBaseArea.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_UserBaseAreaUnits
        '
        Me.CMB_UserBaseAreaUnits.Location = New System.Drawing.Point(8, 336)
        Me.CMB_UserBaseAreaUnits.Name = "CMB_UserBaseAreaUnits"
        Me.CMB_UserBaseAreaUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_BaseAreaType
        '
        Me.FRM_BaseAreaType.Controls.Add(Me.FRM_DeltaPressure)
        Me.FRM_BaseAreaType.Controls.Add(Me.CMB_BaseAreaType)
        Me.FRM_BaseAreaType.Controls.Add(Me.TXT_UserBaseArea)
        Me.FRM_BaseAreaType.Controls.Add(Me.CMB_UserBaseAreaUnits)
        Me.FRM_BaseAreaType.Location = New System.Drawing.Point(1026, 8)
        Me.FRM_BaseAreaType.Name = "FRM_BaseAreaType"
        Me.FRM_BaseAreaType.Size = New System.Drawing.Size(166, 367)
        Me.FRM_BaseAreaType.Text = "Basis Area for Loss Model"
        '
        'OPT_Loss_KvConstant
        '
        Me.OPT_Loss_KvConstant.Location = New System.Drawing.Point(8, 20)
        Me.OPT_Loss_KvConstant.Name = "OPT_Loss_KvConstant"
        Me.OPT_Loss_KvConstant.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Loss_KvConstant.Text = "K&v (Constant)"
        Me.OPT_Loss_KvConstant.Tag = "7"
        '
        '_FRM_DesignAlerts
        '
        Me._FRM_DesignAlerts.Controls.Add(Me.Label3)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAInvert)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAAll)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DANone)
        Me._FRM_DesignAlerts.Controls.Add(Me.BTN_DAManager)
        Me._FRM_DesignAlerts.Controls.Add(Me.LST_DesignAlerts)
        Me._FRM_DesignAlerts.Location = New System.Drawing.Point(8, 8)
        Me._FRM_DesignAlerts.Name = "_FRM_DesignAlerts"
        Me._FRM_DesignAlerts.Size = New System.Drawing.Size(216, 250)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(150, 17)
        Me.Label3.Text = "Number of Data Points:"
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
        'OPT_Inertia_SwingCheck
        '
        Me.OPT_Inertia_SwingCheck.Location = New System.Drawing.Point(8, 20)
        Me.OPT_Inertia_SwingCheck.Name = "OPT_Inertia_SwingCheck"
        Me.OPT_Inertia_SwingCheck.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Inertia_SwingCheck.Text = "Inertia Swing Check"
        '
        'OPT_Inertia_Traditional
        '
        Me.OPT_Inertia_Traditional.Location = New System.Drawing.Point(8, 42)
        Me.OPT_Inertia_Traditional.Name = "OPT_Inertia_Traditional"
        Me.OPT_Inertia_Traditional.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Inertia_Traditional.Text = "Inertia Traditional"
        '
        'OPT_Inertia_Decelerate
        '
        Me.OPT_Inertia_Decelerate.Location = New System.Drawing.Point(8, 64)
        Me.OPT_Inertia_Decelerate.Name = "OPT_Inertia_Decelerate"
        Me.OPT_Inertia_Decelerate.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Inertia_Decelerate.Text = "Inertia Decelerate"
        '
        'BTN_Inertia_Info
        '
        Me.BTN_Inertia_Info.Location = New System.Drawing.Point(8, 86)
        Me.BTN_Inertia_Info.Name = "BTN_Inertia_Info"
        Me.BTN_Inertia_Info.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Inertia_Info.Text = "Inertia Info"
        '
        'TXT_FullyClosedAngle
        '
        Me.TXT_FullyClosedAngle.Location = New System.Drawing.Point(8, 115)
        Me.TXT_FullyClosedAngle.Name = "TXT_FullyClosedAngle"
        Me.TXT_FullyClosedAngle.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_SpringConstantUnits
        '
        Me.CMB_SpringConstantUnits.Location = New System.Drawing.Point(8, 139)
        Me.CMB_SpringConstantUnits.Name = "CMB_SpringConstantUnits"
        Me.CMB_SpringConstantUnits.Size = New System.Drawing.Size(100, 21)
        '
        'LBL_FullyClosedAngle
        '
        Me.LBL_FullyClosedAngle.Location = New System.Drawing.Point(8, 164)
        Me.LBL_FullyClosedAngle.Name = "LBL_FullyClosedAngle"
        Me.LBL_FullyClosedAngle.Size = New System.Drawing.Size(150, 17)
        Me.LBL_FullyClosedAngle.Text = "Θ when Fully Closed:"
        '
        'LBL_SpringConstant
        '
        Me.LBL_SpringConstant.Location = New System.Drawing.Point(8, 185)
        Me.LBL_SpringConstant.Name = "LBL_SpringConstant"
        Me.LBL_SpringConstant.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SpringConstant.Text = "Spring Constant (k):"
        '
        'TXT_FullyOpenAngle
        '
        Me.TXT_FullyOpenAngle.Location = New System.Drawing.Point(8, 206)
        Me.TXT_FullyOpenAngle.Name = "TXT_FullyOpenAngle"
        Me.TXT_FullyOpenAngle.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_SpringConstant
        '
        Me.TXT_SpringConstant.Location = New System.Drawing.Point(8, 230)
        Me.TXT_SpringConstant.Name = "TXT_SpringConstant"
        Me.TXT_SpringConstant.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_ValveClosedTorque
        '
        Me.TXT_ValveClosedTorque.Location = New System.Drawing.Point(8, 254)
        Me.TXT_ValveClosedTorque.Name = "TXT_ValveClosedTorque"
        Me.TXT_ValveClosedTorque.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_ValveClosedTorque
        '
        Me.LBL_ValveClosedTorque.Location = New System.Drawing.Point(8, 278)
        Me.LBL_ValveClosedTorque.Name = "LBL_ValveClosedTorque"
        Me.LBL_ValveClosedTorque.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ValveClosedTorque.Text = "Valve Closed Torque"
        '
        'CMB_DiskInertiaUnits
        '
        Me.CMB_DiskInertiaUnits.Location = New System.Drawing.Point(8, 20)
        Me.CMB_DiskInertiaUnits.Name = "CMB_DiskInertiaUnits"
        Me.CMB_DiskInertiaUnits.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_DiskAreaUnits
        '
        Me.CMB_DiskAreaUnits.Location = New System.Drawing.Point(8, 45)
        Me.CMB_DiskAreaUnits.Name = "CMB_DiskAreaUnits"
        Me.CMB_DiskAreaUnits.Size = New System.Drawing.Size(100, 21)
        '
        'LBL_DiskInertia
        '
        Me.LBL_DiskInertia.Location = New System.Drawing.Point(8, 70)
        Me.LBL_DiskInertia.Name = "LBL_DiskInertia"
        Me.LBL_DiskInertia.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DiskInertia.Text = "Inertia (I):"
        '
        'CMB_LengthToCGUnits
        '
        Me.CMB_LengthToCGUnits.Location = New System.Drawing.Point(8, 91)
        Me.CMB_LengthToCGUnits.Name = "CMB_LengthToCGUnits"
        Me.CMB_LengthToCGUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_DiskInertia
        '
        Me.TXT_DiskInertia.Location = New System.Drawing.Point(8, 116)
        Me.TXT_DiskInertia.Name = "TXT_DiskInertia"
        Me.TXT_DiskInertia.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_DiskWeightUnits
        '
        Me.CMB_DiskWeightUnits.Location = New System.Drawing.Point(8, 140)
        Me.CMB_DiskWeightUnits.Name = "CMB_DiskWeightUnits"
        Me.CMB_DiskWeightUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_DiskArea
        '
        Me.TXT_DiskArea.Location = New System.Drawing.Point(8, 165)
        Me.TXT_DiskArea.Name = "TXT_DiskArea"
        Me.TXT_DiskArea.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_DiskArea
        '
        Me.LBL_DiskArea.Location = New System.Drawing.Point(8, 189)
        Me.LBL_DiskArea.Name = "LBL_DiskArea"
        Me.LBL_DiskArea.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DiskArea.Text = "Area:"
        '
        'TXT_DiskWeight
        '
        Me.TXT_DiskWeight.Location = New System.Drawing.Point(8, 210)
        Me.TXT_DiskWeight.Name = "TXT_DiskWeight"
        Me.TXT_DiskWeight.Size = New System.Drawing.Size(100, 20)
        '
        'TXT_LengthToCG
        '
        Me.TXT_LengthToCG.Location = New System.Drawing.Point(8, 234)
        Me.TXT_LengthToCG.Name = "TXT_LengthToCG"
        Me.TXT_LengthToCG.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_DiskWeight
        '
        Me.LBL_DiskWeight.Location = New System.Drawing.Point(8, 258)
        Me.LBL_DiskWeight.Name = "LBL_DiskWeight"
        Me.LBL_DiskWeight.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DiskWeight.Text = "Weight (submerged):"
        '
        'LBL_LengthToCG
        '
        Me.LBL_LengthToCG.Location = New System.Drawing.Point(8, 279)
        Me.LBL_LengthToCG.Name = "LBL_LengthToCG"
        Me.LBL_LengthToCG.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LengthToCG.Text = "Distance to CG (L):"
        '
        'CMB_ValveClosedTorqueUnits
        '
        Me.CMB_ValveClosedTorqueUnits.Location = New System.Drawing.Point(8, 299)
        Me.CMB_ValveClosedTorqueUnits.Name = "CMB_ValveClosedTorqueUnits"
        Me.CMB_ValveClosedTorqueUnits.Size = New System.Drawing.Size(100, 21)
        '
        'FRM_ValveCvData
        '
        Me.FRM_ValveCvData.Controls.Add(Me.OPT_Inertia_SwingCheck)
        Me.FRM_ValveCvData.Controls.Add(Me.OPT_Inertia_Traditional)
        Me.FRM_ValveCvData.Controls.Add(Me.OPT_Inertia_Decelerate)
        Me.FRM_ValveCvData.Controls.Add(Me.BTN_Inertia_Info)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_FullyClosedAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.CMB_SpringConstantUnits)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyClosedAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_SpringConstant)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_FullyOpenAngle)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_SpringConstant)
        Me.FRM_ValveCvData.Controls.Add(Me.TXT_ValveClosedTorque)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_ValveClosedTorque)
        Me.FRM_ValveCvData.Controls.Add(Me.CMB_ValveClosedTorqueUnits)
        Me.FRM_ValveCvData.Controls.Add(Me.BTN_ShowCVThetaGraph)
        Me.FRM_ValveCvData.Controls.Add(Me.BTN_EditCvThetaGrid)
        Me.FRM_ValveCvData.Controls.Add(Me.GRD_CvVsTheta)
        Me.FRM_ValveCvData.Controls.Add(Me.LBL_FullyOpenAngle)
        Me.FRM_ValveCvData.Location = New System.Drawing.Point(1640, 115)
        Me.FRM_ValveCvData.Name = "FRM_ValveCvData"
        Me.FRM_ValveCvData.Size = New System.Drawing.Size(618, 388)
        Me.FRM_ValveCvData.Text = "Valve Loss vs. Position (Θ)"
        '
        'BTN_ShowCVThetaGraph
        '
        Me.BTN_ShowCVThetaGraph.Location = New System.Drawing.Point(8, 324)
        Me.BTN_ShowCVThetaGraph.Name = "BTN_ShowCVThetaGraph"
        Me.BTN_ShowCVThetaGraph.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowCVThetaGraph.Text = "Sho&w Graph..."
        '
        'PIC_CvThetaButton
        '
        Me.PIC_CvThetaButton.Location = New System.Drawing.Point(2270, 8)
        Me.PIC_CvThetaButton.Name = "PIC_CvThetaButton"
        Me.PIC_CvThetaButton.Size = New System.Drawing.Size(32, 32)
        '
        'BTN_EditCvThetaGrid
        '
        Me.BTN_EditCvThetaGrid.Location = New System.Drawing.Point(8, 353)
        Me.BTN_EditCvThetaGrid.Name = "BTN_EditCvThetaGrid"
        Me.BTN_EditCvThetaGrid.Size = New System.Drawing.Size(85, 25)
        Me.BTN_EditCvThetaGrid.Text = "          Edit Table"
        '
        'GRD_CvVsTheta
        '
        Me.GRD_CvVsTheta.Location = New System.Drawing.Point(190, 20)
        Me.GRD_CvVsTheta.Name = "GRD_CvVsTheta"
        Me.GRD_CvVsTheta.Size = New System.Drawing.Size(420, 160)
        '
        'LBL_DynamicPerf
        '
        Me.LBL_DynamicPerf.Location = New System.Drawing.Point(2270, 44)
        Me.LBL_DynamicPerf.Name = "LBL_DynamicPerf"
        Me.LBL_DynamicPerf.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DynamicPerf.Text = "Dynamic Perf"
        '
        'CMB_DynPerformance
        '
        Me.CMB_DynPerformance.Location = New System.Drawing.Point(2270, 65)
        Me.CMB_DynPerformance.Name = "CMB_DynPerformance"
        Me.CMB_DynPerformance.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_ValveOrientationAngle
        '
        Me.LBL_ValveOrientationAngle.Location = New System.Drawing.Point(2270, 90)
        Me.LBL_ValveOrientationAngle.Name = "LBL_ValveOrientationAngle"
        Me.LBL_ValveOrientationAngle.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ValveOrientationAngle.Text = "α:"
        '
        'LBL_FullyOpenAngle
        '
        Me.LBL_FullyOpenAngle.Location = New System.Drawing.Point(190, 184)
        Me.LBL_FullyOpenAngle.Name = "LBL_FullyOpenAngle"
        Me.LBL_FullyOpenAngle.Size = New System.Drawing.Size(150, 17)
        Me.LBL_FullyOpenAngle.Text = "Θ when Fully Open:"
        '
        'BTN_Help_SubmergedWeight
        '
        Me.BTN_Help_SubmergedWeight.Location = New System.Drawing.Point(8, 300)
        Me.BTN_Help_SubmergedWeight.Name = "BTN_Help_SubmergedWeight"
        Me.BTN_Help_SubmergedWeight.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help_SubmergedWeight.Text = "?"
        '
        'BTN_Help_SwingCheckInertia
        '
        Me.BTN_Help_SwingCheckInertia.Location = New System.Drawing.Point(8, 329)
        Me.BTN_Help_SwingCheckInertia.Name = "BTN_Help_SwingCheckInertia"
        Me.BTN_Help_SwingCheckInertia.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Help_SwingCheckInertia.Text = "?"
        '
        'OPT_ValveOrientation_SpecifyAngle
        '
        Me.OPT_ValveOrientation_SpecifyAngle.Location = New System.Drawing.Point(2270, 111)
        Me.OPT_ValveOrientation_SpecifyAngle.Name = "OPT_ValveOrientation_SpecifyAngle"
        Me.OPT_ValveOrientation_SpecifyAngle.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ValveOrientation_SpecifyAngle.Text = "Specify Angle"
        Me.OPT_ValveOrientation_SpecifyAngle.Tag = "0"
        '
        'OPT_ValveOrientation_Vertical
        '
        Me.OPT_ValveOrientation_Vertical.Location = New System.Drawing.Point(2270, 133)
        Me.OPT_ValveOrientation_Vertical.Name = "OPT_ValveOrientation_Vertical"
        Me.OPT_ValveOrientation_Vertical.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ValveOrientation_Vertical.Text = "Vertical (Upward Flow)"
        Me.OPT_ValveOrientation_Vertical.Tag = "0"
        '
        'OPT_ValveOrientation_Horizontal
        '
        Me.OPT_ValveOrientation_Horizontal.Location = New System.Drawing.Point(2270, 155)
        Me.OPT_ValveOrientation_Horizontal.Name = "OPT_ValveOrientation_Horizontal"
        Me.OPT_ValveOrientation_Horizontal.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ValveOrientation_Horizontal.Text = "Horizontal"
        Me.OPT_ValveOrientation_Horizontal.Tag = "0"
        '
        'GRD_TransientData_ClosingTransient
        '
        Me.GRD_TransientData_ClosingTransient.Location = New System.Drawing.Point(8, 8)
        Me.GRD_TransientData_ClosingTransient.Name = "GRD_TransientData_ClosingTransient"
        Me.GRD_TransientData_ClosingTransient.Size = New System.Drawing.Size(420, 160)
        '
        'OPT_ApplyTransient_None
        '
        Me.OPT_ApplyTransient_None.Location = New System.Drawing.Point(8, 20)
        Me.OPT_ApplyTransient_None.Name = "OPT_ApplyTransient_None"
        Me.OPT_ApplyTransient_None.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ApplyTransient_None.Text = "&None"
        Me.OPT_ApplyTransient_None.Tag = "0"
        '
        'TAB_Transient
        '
        Me.TAB_Transient.Name = "TAB_Transient"
        Me.TAB_Transient.Text = "&Transient"
        '
        'OPT_SpecialCondition_Closed
        '
        Me.OPT_SpecialCondition_Closed.Location = New System.Drawing.Point(8, 20)
        Me.OPT_SpecialCondition_Closed.Name = "OPT_SpecialCondition_Closed"
        Me.OPT_SpecialCondition_Closed.Size = New System.Drawing.Size(170, 18)
        Me.OPT_SpecialCondition_Closed.Text = "Clo&sed"
        Me.OPT_SpecialCondition_Closed.Tag = "1"
        '
        'OPT_SpecialCondition_Open
        '
        Me.OPT_SpecialCondition_Open.Location = New System.Drawing.Point(2270, 177)
        Me.OPT_SpecialCondition_Open.Name = "OPT_SpecialCondition_Open"
        Me.OPT_SpecialCondition_Open.Size = New System.Drawing.Size(170, 18)
        Me.OPT_SpecialCondition_Open.Text = "Special Condition Open"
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
        'TAB_Optional
        '
        Me.TAB_Optional.Name = "TAB_Optional"
        Me.TAB_Optional.Text = "O&ptional"
        '
        'TXT_InitialPressure
        '
        Me.TXT_InitialPressure.Location = New System.Drawing.Point(8, 20)
        Me.TXT_InitialPressure.Name = "TXT_InitialPressure"
        Me.TXT_InitialPressure.Size = New System.Drawing.Size(100, 20)
        '
        'CMB_InitialPressureUnits
        '
        Me.CMB_InitialPressureUnits.Location = New System.Drawing.Point(8, 44)
        Me.CMB_InitialPressureUnits.Name = "CMB_InitialPressureUnits"
        Me.CMB_InitialPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'CMB_InitialTemperatureUnits
        '
        Me.CMB_InitialTemperatureUnits.Location = New System.Drawing.Point(8, 69)
        Me.CMB_InitialTemperatureUnits.Name = "CMB_InitialTemperatureUnits"
        Me.CMB_InitialTemperatureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_InitialTemperature
        '
        Me.TXT_InitialTemperature.Location = New System.Drawing.Point(8, 94)
        Me.TXT_InitialTemperature.Name = "TXT_InitialTemperature"
        Me.TXT_InitialTemperature.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_DefaultIconSize
        '
        Me.CHK_DefaultIconSize.Location = New System.Drawing.Point(8, 56)
        Me.CHK_DefaultIconSize.Name = "CHK_DefaultIconSize"
        Me.CHK_DefaultIconSize.Size = New System.Drawing.Size(170, 18)
        Me.CHK_DefaultIconSize.Text = "Use &Workspace Default for Size"
        '
        'CMB_IconSize
        '
        Me.CMB_IconSize.Location = New System.Drawing.Point(8, 78)
        Me.CMB_IconSize.Name = "CMB_IconSize"
        Me.CMB_IconSize.Size = New System.Drawing.Size(150, 21)
        '
        'LBL_IconSize
        '
        Me.LBL_IconSize.Location = New System.Drawing.Point(8, 103)
        Me.LBL_IconSize.Name = "LBL_IconSize"
        Me.LBL_IconSize.Size = New System.Drawing.Size(150, 17)
        Me.LBL_IconSize.Text = "Custom Icon Si&ze:"
        '
        'LST_Constraints
        '
        Me.LST_Constraints.Location = New System.Drawing.Point(8, 8)
        Me.LST_Constraints.Name = "LST_Constraints"
        Me.LST_Constraints.Size = New System.Drawing.Size(200, 95)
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
        Me.OPT_IncludeCost_CostReportOnly.Text = "Include Cost in Cost &Report Only"
        Me.OPT_IncludeCost_CostReportOnly.Tag = "1"
        '
        'OPT_IncludeCost_DoNotInclude
        '
        Me.OPT_IncludeCost_DoNotInclude.Location = New System.Drawing.Point(8, 64)
        Me.OPT_IncludeCost_DoNotInclude.Name = "OPT_IncludeCost_DoNotInclude"
        Me.OPT_IncludeCost_DoNotInclude.Size = New System.Drawing.Size(170, 18)
        Me.OPT_IncludeCost_DoNotInclude.Text = "Do Not Inclu&de Cost"
        Me.OPT_IncludeCost_DoNotInclude.Tag = "0"
        '
        'FRM_Sizing
        '
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_All)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_CostReportOnly)
        Me.FRM_Sizing.Controls.Add(Me.OPT_IncludeCost_DoNotInclude)
        Me.FRM_Sizing.Location = New System.Drawing.Point(8, 107)
        Me.FRM_Sizing.Name = "FRM_Sizing"
        Me.FRM_Sizing.Size = New System.Drawing.Size(186, 92)
        Me.FRM_Sizing.Text = "Sizing and Cost"
        '
        'LST_CostsInfo
        '
        Me.LST_CostsInfo.Location = New System.Drawing.Point(8, 203)
        Me.LST_CostsInfo.Name = "LST_CostsInfo"
        Me.LST_CostsInfo.Size = New System.Drawing.Size(200, 95)
        '
        'TXT_Loss
        '
        Me.TXT_Loss.Location = New System.Drawing.Point(1026, 379)
        Me.TXT_Loss.Name = "TXT_Loss"
        Me.TXT_Loss.Size = New System.Drawing.Size(100, 20)
        '
        'BTN_CVInfo
        '
        Me.BTN_CVInfo.Location = New System.Drawing.Point(8, 42)
        Me.BTN_CVInfo.Name = "BTN_CVInfo"
        Me.BTN_CVInfo.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CVInfo.Text = "?"
        '
        'BTN_Constants
        '
        Me.BTN_Constants.Location = New System.Drawing.Point(8, 71)
        Me.BTN_Constants.Name = "BTN_Constants"
        Me.BTN_Constants.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Constants.Text = "&Enter Curve Data..."
        '
        'OPT_Loss_ResistanceCurve
        '
        Me.OPT_Loss_ResistanceCurve.Location = New System.Drawing.Point(8, 100)
        Me.OPT_Loss_ResistanceCurve.Name = "OPT_Loss_ResistanceCurve"
        Me.OPT_Loss_ResistanceCurve.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Loss_ResistanceCurve.Text = "&Resistance Curve"
        Me.OPT_Loss_ResistanceCurve.Tag = "3"
        '
        'OPT_Loss_KConstant
        '
        Me.OPT_Loss_KConstant.Location = New System.Drawing.Point(8, 122)
        Me.OPT_Loss_KConstant.Name = "OPT_Loss_KConstant"
        Me.OPT_Loss_KConstant.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Loss_KConstant.Text = "K &Factor (Constant)"
        Me.OPT_Loss_KConstant.Tag = "1"
        '
        'OPT_Loss_Cv
        '
        Me.OPT_Loss_Cv.Location = New System.Drawing.Point(8, 144)
        Me.OPT_Loss_Cv.Name = "OPT_Loss_Cv"
        Me.OPT_Loss_Cv.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Loss_Cv.Text = "C&v"
        Me.OPT_Loss_Cv.Tag = "0"
        '
        'FRM_LossModel
        '
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_KvConstant)
        Me.FRM_LossModel.Controls.Add(Me.BTN_CVInfo)
        Me.FRM_LossModel.Controls.Add(Me.BTN_Constants)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_ResistanceCurve)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_KConstant)
        Me.FRM_LossModel.Controls.Add(Me.OPT_Loss_Cv)
        Me.FRM_LossModel.Location = New System.Drawing.Point(1204, 8)
        Me.FRM_LossModel.Name = "FRM_LossModel"
        Me.FRM_LossModel.Size = New System.Drawing.Size(186, 172)
        Me.FRM_LossModel.Text = "Subsonic Loss Model"
        '
        'LBL_MultiplierDiameterUnits
        '
        Me.LBL_MultiplierDiameterUnits.Location = New System.Drawing.Point(8, 8)
        Me.LBL_MultiplierDiameterUnits.Name = "LBL_MultiplierDiameterUnits"
        Me.LBL_MultiplierDiameterUnits.Size = New System.Drawing.Size(150, 17)
        Me.LBL_MultiplierDiameterUnits.Text = "Diameter Units:"
        '
        'LBL_OptionalColor
        '
        Me.LBL_OptionalColor.Location = New System.Drawing.Point(8, 29)
        Me.LBL_OptionalColor.Name = "LBL_OptionalColor"
        Me.LBL_OptionalColor.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OptionalColor.Text = "Optional Data"
        '
        'GRD_LossMultiplier
        '
        Me.GRD_LossMultiplier.Location = New System.Drawing.Point(8, 50)
        Me.GRD_LossMultiplier.Name = "GRD_LossMultiplier"
        Me.GRD_LossMultiplier.Size = New System.Drawing.Size(420, 160)
        '
        'CMB_MultiplierDiameterUnits
        '
        Me.CMB_MultiplierDiameterUnits.Location = New System.Drawing.Point(8, 214)
        Me.CMB_MultiplierDiameterUnits.Name = "CMB_MultiplierDiameterUnits"
        Me.CMB_MultiplierDiameterUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_Check
        '
        Me.TXT_Check.Location = New System.Drawing.Point(8, 8)
        Me.TXT_Check.Name = "TXT_Check"
        Me.TXT_Check.Size = New System.Drawing.Size(100, 20)
        '
        'BTN_ScaleMultiplier
        '
        Me.BTN_ScaleMultiplier.Location = New System.Drawing.Point(8, 32)
        Me.BTN_ScaleMultiplier.Name = "BTN_ScaleMultiplier"
        Me.BTN_ScaleMultiplier.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ScaleMultiplier.Text = "Calculate Multipliers"
        '
        'BTN_GetNominalID
        '
        Me.BTN_GetNominalID.Location = New System.Drawing.Point(8, 61)
        Me.BTN_GetNominalID.Name = "BTN_GetNominalID"
        Me.BTN_GetNominalID.Size = New System.Drawing.Size(85, 25)
        Me.BTN_GetNominalID.Text = "Get Nominal D&iameter..."
        '
        'TAB_LossMultipliers
        '
        Me.TAB_LossMultipliers.Controls.Add(Me.Panel1)
        Me.TAB_LossMultipliers.Name = "TAB_LossMultipliers"
        Me.TAB_LossMultipliers.Text = "&Loss Multipliers"
        '
        'LBL_MaxAxisValue
        '
        Me.LBL_MaxAxisValue.Location = New System.Drawing.Point(2270, 199)
        Me.LBL_MaxAxisValue.Name = "LBL_MaxAxisValue"
        Me.LBL_MaxAxisValue.Size = New System.Drawing.Size(150, 17)
        Me.LBL_MaxAxisValue.Text = "Max Axis Value"
        '
        'TXT_MaxAxisValue
        '
        Me.TXT_MaxAxisValue.Location = New System.Drawing.Point(8, 8)
        Me.TXT_MaxAxisValue.Name = "TXT_MaxAxisValue"
        Me.TXT_MaxAxisValue.Size = New System.Drawing.Size(100, 20)
        '
        'BTN_UpdateGraph
        '
        Me.BTN_UpdateGraph.Location = New System.Drawing.Point(8, 32)
        Me.BTN_UpdateGraph.Name = "BTN_UpdateGraph"
        Me.BTN_UpdateGraph.Size = New System.Drawing.Size(85, 25)
        Me.BTN_UpdateGraph.Text = "Up&date Graph"
        '
        'TAB_Curve_Graph
        '
        Me.TAB_Curve_Graph.Controls.Add(Me.Panel2)
        Me.TAB_Curve_Graph.Controls.Add(Me.Panel3)
        Me.TAB_Curve_Graph.Name = "TAB_Curve_Graph"
        Me.TAB_Curve_Graph.Text = "&Graph"
        '
        'IMG_Equation
        '
        Me.IMG_Equation.Location = New System.Drawing.Point(8, 90)
        Me.IMG_Equation.Name = "IMG_Equation"
        Me.IMG_Equation.Size = New System.Drawing.Size(32, 32)
        '
        'GRD_Constants
        '
        Me.GRD_Constants.Location = New System.Drawing.Point(8, 126)
        Me.GRD_Constants.Name = "GRD_Constants"
        Me.GRD_Constants.Size = New System.Drawing.Size(420, 160)
        '
        'TAB_Parameters
        '
        Me.TAB_Parameters.Name = "TAB_Parameters"
        Me.TAB_Parameters.Text = "Parameters"
        '
        'TAB_Curve
        '
        Me.TAB_Curve.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_LossMultipliers, Me.TAB_Curve_Graph})
        Me.TAB_Curve.Location = New System.Drawing.Point(8, 8)
        Me.TAB_Curve.Name = "TAB_Curve"
        Me.TAB_Curve.Size = New System.Drawing.Size(808, 492)
        '
        'LBL_FD
        '
        Me.LBL_FD.Location = New System.Drawing.Point(112, 22)
        Me.LBL_FD.Name = "LBL_FD"
        Me.LBL_FD.Size = New System.Drawing.Size(60, 17)
        Me.LBL_FD.Text = "F&D:"
        '
        'LBL_FL
        '
        Me.LBL_FL.Location = New System.Drawing.Point(112, 46)
        Me.LBL_FL.Name = "LBL_FL"
        Me.LBL_FL.Size = New System.Drawing.Size(60, 17)
        Me.LBL_FL.Text = "F&L:"
        '
        'LBL_xt
        '
        Me.LBL_xt.Location = New System.Drawing.Point(112, 70)
        Me.LBL_xt.Name = "LBL_xt"
        Me.LBL_xt.Size = New System.Drawing.Size(60, 17)
        Me.LBL_xt.Text = "&xT:"
        '
        'LBL_ID
        '
        Me.LBL_ID.Location = New System.Drawing.Point(112, 119)
        Me.LBL_ID.Name = "LBL_ID"
        Me.LBL_ID.Size = New System.Drawing.Size(60, 17)
        Me.LBL_ID.Text = "Valv&e ID:"
        '
        'LBL_IDOptional
        '
        Me.LBL_IDOptional.Location = New System.Drawing.Point(176, 119)
        Me.LBL_IDOptional.Name = "LBL_IDOptional"
        Me.LBL_IDOptional.Size = New System.Drawing.Size(80, 17)
        Me.LBL_IDOptional.Text = "(Optional)"
        '
        'LBL_FDOptional
        '
        Me.LBL_FDOptional.Location = New System.Drawing.Point(176, 22)
        Me.LBL_FDOptional.Name = "LBL_FDOptional"
        Me.LBL_FDOptional.Size = New System.Drawing.Size(80, 17)
        Me.LBL_FDOptional.Text = "(Optional)"
        '
        'LBL_FLOptional
        '
        Me.LBL_FLOptional.Location = New System.Drawing.Point(176, 46)
        Me.LBL_FLOptional.Name = "LBL_FLOptional"
        Me.LBL_FLOptional.Size = New System.Drawing.Size(80, 17)
        Me.LBL_FLOptional.Text = "(Optional)"
        '
        'LBL_Loss
        '
        Me.LBL_Loss.Location = New System.Drawing.Point(1204, 184)
        Me.LBL_Loss.Name = "LBL_Loss"
        Me.LBL_Loss.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Loss.Text = "&K:"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.Controls.Add(Me.TAB_Curve)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_CloseVelocity)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_RestrictedArea)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_BaseAreaType)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_FD)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_FL)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_xt)
        Me._FRM_TabFolder_0.Controls.Add(Me.CMB_IDUnits)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_ID)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_IDInfo)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_FDInfo)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_FLInfo)
        Me._FRM_TabFolder_0.Controls.Add(Me.BTN_CVGuide)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_FD)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_FL)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_xt)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_ID)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_IDOptional)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_FDOptional)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_FLOptional)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_Loss)
        Me._FRM_TabFolder_0.Controls.Add(Me.FRM_LossModel)
        Me._FRM_TabFolder_0.Controls.Add(Me.LBL_Loss)
        Me._FRM_TabFolder_0.Controls.Add(Me.TXT_BaseArea)
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(8, 8)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(1398, 510)
        '
        'TAB_ValveModel
        '
        Me.TAB_ValveModel.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_ValveModel.Name = "TAB_ValveModel"
        Me.TAB_ValveModel.Text = "Valve Mode&l"
        '
        'OPT_AbsoluteTransient_Relative
        '
        Me.OPT_AbsoluteTransient_Relative.Location = New System.Drawing.Point(8, 154)
        Me.OPT_AbsoluteTransient_Relative.Name = "OPT_AbsoluteTransient_Relative"
        Me.OPT_AbsoluteTransient_Relative.Size = New System.Drawing.Size(170, 18)
        Me.OPT_AbsoluteTransient_Relative.Text = "Relative To Steady-State Val&ue"
        Me.OPT_AbsoluteTransient_Relative.Tag = "1"
        '
        'OPT_AbsoluteTransient_Absolute
        '
        Me.OPT_AbsoluteTransient_Absolute.Location = New System.Drawing.Point(8, 176)
        Me.OPT_AbsoluteTransient_Absolute.Name = "OPT_AbsoluteTransient_Absolute"
        Me.OPT_AbsoluteTransient_Absolute.Size = New System.Drawing.Size(170, 18)
        Me.OPT_AbsoluteTransient_Absolute.Text = "Absolute Val&ues"
        Me.OPT_AbsoluteTransient_Absolute.Tag = "0"
        '
        'BTN_ShowGraph_OpeningTransient
        '
        Me.BTN_ShowGraph_OpeningTransient.Location = New System.Drawing.Point(8, 8)
        Me.BTN_ShowGraph_OpeningTransient.Name = "BTN_ShowGraph_OpeningTransient"
        Me.BTN_ShowGraph_OpeningTransient.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowGraph_OpeningTransient.Text = "Sho&w Graph..."
        '
        'GRD_TransientData_OpeningTransient
        '
        Me.GRD_TransientData_OpeningTransient.Location = New System.Drawing.Point(8, 37)
        Me.GRD_TransientData_OpeningTransient.Name = "GRD_TransientData_OpeningTransient"
        Me.GRD_TransientData_OpeningTransient.Size = New System.Drawing.Size(420, 160)
        '
        'FRM_TransientTab_OpeningTransient
        '
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.BTN_ShowGraph_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.GRD_TransientData_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Controls.Add(Me.BTN_EditTransGrid_OpeningTransient)
        Me.FRM_TransientTab_OpeningTransient.Location = New System.Drawing.Point(2452, 8)
        Me.FRM_TransientTab_OpeningTransient.Name = "FRM_TransientTab_OpeningTransient"
        Me.FRM_TransientTab_OpeningTransient.Size = New System.Drawing.Size(436, 236)
        '
        'TAB_OpeningTransient
        '
        Me.TAB_OpeningTransient.Name = "TAB_OpeningTransient"
        Me.TAB_OpeningTransient.Text = "Opening Transient"
        '
        'BTN_ShowGraph_ClosingTransient
        '
        Me.BTN_ShowGraph_ClosingTransient.Location = New System.Drawing.Point(8, 172)
        Me.BTN_ShowGraph_ClosingTransient.Name = "BTN_ShowGraph_ClosingTransient"
        Me.BTN_ShowGraph_ClosingTransient.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowGraph_ClosingTransient.Text = "Sho&w Graph..."
        '
        'FRM_TransientTab_ClosingTransient
        '
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.GRD_TransientData_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.BTN_ShowGraph_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Controls.Add(Me.BTN_EditTransGrid_ClosingTransient)
        Me.FRM_TransientTab_ClosingTransient.Location = New System.Drawing.Point(2452, 248)
        Me.FRM_TransientTab_ClosingTransient.Name = "FRM_TransientTab_ClosingTransient"
        Me.FRM_TransientTab_ClosingTransient.Size = New System.Drawing.Size(436, 236)
        '
        'TAB_ClosingTransient
        '
        Me.TAB_ClosingTransient.Name = "TAB_ClosingTransient"
        Me.TAB_ClosingTransient.Text = "Closing Transient"
        '
        'TAB_TransientData
        '
        Me.TAB_TransientData.Location = New System.Drawing.Point(8, 20)
        Me.TAB_TransientData.Name = "TAB_TransientData"
        Me.TAB_TransientData.Size = New System.Drawing.Size(208, 130)
        '
        'FRM_TransientData
        '
        Me.FRM_TransientData.Controls.Add(Me.TAB_TransientData)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Relative)
        Me.FRM_TransientData.Controls.Add(Me.OPT_AbsoluteTransient_Absolute)
        Me.FRM_TransientData.Location = New System.Drawing.Point(8, 8)
        Me.FRM_TransientData.Name = "FRM_TransientData"
        Me.FRM_TransientData.Size = New System.Drawing.Size(224, 204)
        Me.FRM_TransientData.Text = "Transient Data"
        '
        'OPT_ApplyTransient_Ignore
        '
        Me.OPT_ApplyTransient_Ignore.Location = New System.Drawing.Point(8, 42)
        Me.OPT_ApplyTransient_Ignore.Name = "OPT_ApplyTransient_Ignore"
        Me.OPT_ApplyTransient_Ignore.Size = New System.Drawing.Size(170, 18)
        Me.OPT_ApplyTransient_Ignore.Text = "I&gnore Transient Data"
        Me.OPT_ApplyTransient_Ignore.Tag = "1"
        '
        'FRM_ApplyTransient
        '
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_None)
        Me.FRM_ApplyTransient.Controls.Add(Me.OPT_ApplyTransient_Ignore)
        Me.FRM_ApplyTransient.Location = New System.Drawing.Point(8, 216)
        Me.FRM_ApplyTransient.Name = "FRM_ApplyTransient"
        Me.FRM_ApplyTransient.Size = New System.Drawing.Size(186, 70)
        Me.FRM_ApplyTransient.Text = "Transient Special Condition"
        '
        '_FRM_TabFolder_1
        '
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_TransientData)
        Me._FRM_TabFolder_1.Controls.Add(Me.FRM_ApplyTransient)
        Me._FRM_TabFolder_1.Location = New System.Drawing.Point(236, 8)
        Me._FRM_TabFolder_1.Name = "_FRM_TabFolder_1"
        Me._FRM_TabFolder_1.Size = New System.Drawing.Size(240, 296)
        '
        'OPT_SpecialCondition_None
        '
        Me.OPT_SpecialCondition_None.Location = New System.Drawing.Point(8, 42)
        Me.OPT_SpecialCondition_None.Name = "OPT_SpecialCondition_None"
        Me.OPT_SpecialCondition_None.Size = New System.Drawing.Size(170, 18)
        Me.OPT_SpecialCondition_None.Text = "&None"
        Me.OPT_SpecialCondition_None.Tag = "0"
        '
        'FRM_SpecialCondition
        '
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_Closed)
        Me.FRM_SpecialCondition.Controls.Add(Me.OPT_SpecialCondition_None)
        Me.FRM_SpecialCondition.Location = New System.Drawing.Point(8, 8)
        Me.FRM_SpecialCondition.Name = "FRM_SpecialCondition"
        Me.FRM_SpecialCondition.Size = New System.Drawing.Size(186, 70)
        Me.FRM_SpecialCondition.Text = "Special Condition"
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
        'FRM_Display
        '
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayName)
        Me.FRM_Display.Controls.Add(Me.CHK_DisplayNumber)
        Me.FRM_Display.Location = New System.Drawing.Point(8, 82)
        Me.FRM_Display.Name = "FRM_Display"
        Me.FRM_Display.Size = New System.Drawing.Size(186, 70)
        Me.FRM_Display.Text = "Display on Workspace"
        '
        'OPT_InitialPressure_Head
        '
        Me.OPT_InitialPressure_Head.Location = New System.Drawing.Point(8, 118)
        Me.OPT_InitialPressure_Head.Name = "OPT_InitialPressure_Head"
        Me.OPT_InitialPressure_Head.Size = New System.Drawing.Size(170, 18)
        Me.OPT_InitialPressure_Head.Text = "Hea&d (HGL)"
        Me.OPT_InitialPressure_Head.Tag = "0"
        '
        'OPT_InitialPressure_Pressure
        '
        Me.OPT_InitialPressure_Pressure.Location = New System.Drawing.Point(8, 140)
        Me.OPT_InitialPressure_Pressure.Name = "OPT_InitialPressure_Pressure"
        Me.OPT_InitialPressure_Pressure.Size = New System.Drawing.Size(170, 18)
        Me.OPT_InitialPressure_Pressure.Text = "Pressu&re"
        Me.OPT_InitialPressure_Pressure.Tag = "1"
        '
        'LBL_InitialTemperature
        '
        Me.LBL_InitialTemperature.Location = New System.Drawing.Point(8, 162)
        Me.LBL_InitialTemperature.Name = "LBL_InitialTemperature"
        Me.LBL_InitialTemperature.Size = New System.Drawing.Size(150, 17)
        Me.LBL_InitialTemperature.Text = "Initial Temperatu&re:"
        '
        'LBL_InitialPressure
        '
        Me.LBL_InitialPressure.Location = New System.Drawing.Point(8, 183)
        Me.LBL_InitialPressure.Name = "LBL_InitialPressure"
        Me.LBL_InitialPressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_InitialPressure.Text = "Initial &Pressure:"
        '
        'FRM_InitialPressure
        '
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialPressure)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialPressureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.CMB_InitialTemperatureUnits)
        Me.FRM_InitialPressure.Controls.Add(Me.TXT_InitialTemperature)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Head)
        Me.FRM_InitialPressure.Controls.Add(Me.OPT_InitialPressure_Pressure)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialTemperature)
        Me.FRM_InitialPressure.Controls.Add(Me.LBL_InitialPressure)
        Me.FRM_InitialPressure.Location = New System.Drawing.Point(8, 156)
        Me.FRM_InitialPressure.Name = "FRM_InitialPressure"
        Me.FRM_InitialPressure.Size = New System.Drawing.Size(186, 210)
        Me.FRM_InitialPressure.Text = "Initial Guesses"
        '
        'LBL_DesignFactorJct
        '
        Me.LBL_DesignFactorJct.Location = New System.Drawing.Point(8, 44)
        Me.LBL_DesignFactorJct.Name = "LBL_DesignFactorJct"
        Me.LBL_DesignFactorJct.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DesignFactorJct.Text = "Junction &Friction Loss:"
        '
        'FRM_Design
        '
        Me.FRM_Design.Controls.Add(Me.TXT_DesignFactorJct)
        Me.FRM_Design.Controls.Add(Me.LBL_DesignFactorJct)
        Me.FRM_Design.Location = New System.Drawing.Point(8, 370)
        Me.FRM_Design.Name = "FRM_Design"
        Me.FRM_Design.Size = New System.Drawing.Size(166, 71)
        Me.FRM_Design.Text = "Design Factor"
        '
        'BTN_ChangeIcon
        '
        Me.BTN_ChangeIcon.Location = New System.Drawing.Point(8, 124)
        Me.BTN_ChangeIcon.Name = "BTN_ChangeIcon"
        Me.BTN_ChangeIcon.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ChangeIcon.Text = "Change &Icon..."
        '
        'FRM_Icon
        '
        Me.FRM_Icon.Controls.Add(Me.IMG_Icon)
        Me.FRM_Icon.Controls.Add(Me.CHK_DefaultIconSize)
        Me.FRM_Icon.Controls.Add(Me.CMB_IconSize)
        Me.FRM_Icon.Controls.Add(Me.LBL_IconSize)
        Me.FRM_Icon.Controls.Add(Me.BTN_ChangeIcon)
        Me.FRM_Icon.Location = New System.Drawing.Point(206, 8)
        Me.FRM_Icon.Name = "FRM_Icon"
        Me.FRM_Icon.Size = New System.Drawing.Size(186, 159)
        Me.FRM_Icon.Text = "Workspace Icon"
        '
        '_FRM_TabFolder_2
        '
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_SpecialCondition)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Display)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_InitialPressure)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Design)
        Me._FRM_TabFolder_2.Controls.Add(Me.FRM_Icon)
        Me._FRM_TabFolder_2.Controls.Add(Me.LBL_LayersInfoHelp)
        Me._FRM_TabFolder_2.Location = New System.Drawing.Point(488, 8)
        Me._FRM_TabFolder_2.Name = "_FRM_TabFolder_2"
        Me._FRM_TabFolder_2.Size = New System.Drawing.Size(400, 451)
        '
        'BTN_SetJctCost
        '
        Me.BTN_SetJctCost.Location = New System.Drawing.Point(8, 302)
        Me.BTN_SetJctCost.Name = "BTN_SetJctCost"
        Me.BTN_SetJctCost.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SetJctCost.Text = "Cost Application..."
        '
        'BTN_SelectConstraint_Invert
        '
        Me.BTN_SelectConstraint_Invert.Location = New System.Drawing.Point(8, 331)
        Me.BTN_SelectConstraint_Invert.Name = "BTN_SelectConstraint_Invert"
        Me.BTN_SelectConstraint_Invert.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectConstraint_Invert.Text = "Invert"
        Me.BTN_SelectConstraint_Invert.Tag = "2"
        '
        'BTN_SelectConstraint_All
        '
        Me.BTN_SelectConstraint_All.Location = New System.Drawing.Point(8, 360)
        Me.BTN_SelectConstraint_All.Name = "BTN_SelectConstraint_All"
        Me.BTN_SelectConstraint_All.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectConstraint_All.Text = "All"
        Me.BTN_SelectConstraint_All.Tag = "0"
        '
        'BTN_SelectConstraint_None
        '
        Me.BTN_SelectConstraint_None.Location = New System.Drawing.Point(8, 389)
        Me.BTN_SelectConstraint_None.Name = "BTN_SelectConstraint_None"
        Me.BTN_SelectConstraint_None.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SelectConstraint_None.Text = "None"
        Me.BTN_SelectConstraint_None.Tag = "1"
        '
        'BTN_SizingSummary
        '
        Me.BTN_SizingSummary.Location = New System.Drawing.Point(8, 418)
        Me.BTN_SizingSummary.Name = "BTN_SizingSummary"
        Me.BTN_SizingSummary.Size = New System.Drawing.Size(85, 25)
        Me.BTN_SizingSummary.Text = "Sizing Summar&y..."
        '
        'BTN_Constraints
        '
        Me.BTN_Constraints.Location = New System.Drawing.Point(8, 447)
        Me.BTN_Constraints.Name = "BTN_Constraints"
        Me.BTN_Constraints.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Constraints.Text = "Sizing &Parameters..."
        '
        'LBL_Constraints
        '
        Me.LBL_Constraints.Location = New System.Drawing.Point(8, 476)
        Me.LBL_Constraints.Name = "LBL_Constraints"
        Me.LBL_Constraints.Size = New System.Drawing.Size(150, 17)
        Me.LBL_Constraints.Text = "Design Requirements:"
        '
        'LBL_CostDBDesc
        '
        Me.LBL_CostDBDesc.Location = New System.Drawing.Point(8, 497)
        Me.LBL_CostDBDesc.Name = "LBL_CostDBDesc"
        Me.LBL_CostDBDesc.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CostDBDesc.Text = "Cost Information:"
        '
        '_FRM_TabFolder_3
        '
        Me._FRM_TabFolder_3.Controls.Add(Me.LST_Constraints)
        Me._FRM_TabFolder_3.Controls.Add(Me.FRM_Sizing)
        Me._FRM_TabFolder_3.Controls.Add(Me.LST_CostsInfo)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SetJctCost)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_Invert)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_All)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SelectConstraint_None)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_SizingSummary)
        Me._FRM_TabFolder_3.Controls.Add(Me.BTN_Constraints)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_Constraints)
        Me._FRM_TabFolder_3.Controls.Add(Me.LBL_CostDBDesc)
        Me._FRM_TabFolder_3.Location = New System.Drawing.Point(900, 8)
        Me._FRM_TabFolder_3.Name = "_FRM_TabFolder_3"
        Me._FRM_TabFolder_3.Size = New System.Drawing.Size(216, 524)
        '
        'mEditGrid
        '
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.mAddTime, Me.mCvVsTime, Me.ToolStripSeparator1, Me.ToolStripSeparator2, Me.mChangeMaxDataPoints})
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
        'GRA_Curve
        '
        Me.GRA_Curve.Location = New System.Drawing.Point(8, 61)
        Me.GRA_Curve.Name = "GRA_Curve"
        Me.GRA_Curve.Size = New System.Drawing.Size(320, 220)
        '
        'TXT_BaseArea
        '
        Me.TXT_BaseArea.Location = New System.Drawing.Point(1204, 205)
        Me.TXT_BaseArea.Name = "TXT_BaseArea"
        Me.TXT_BaseArea.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_AllowReopen
        '
        Me.CHK_AllowReopen.Location = New System.Drawing.Point(2452, 488)
        Me.CHK_AllowReopen.Name = "CHK_AllowReopen"
        Me.CHK_AllowReopen.Size = New System.Drawing.Size(170, 18)
        Me.CHK_AllowReopen.Text = "Allow Reopen"
        '
        'mAddTime
        '
        Me.mAddTime.Name = "mAddTime"
        Me.mAddTime.Text = "Add Time Offset"
        '
        'TAB_DesignAlerts
        '
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_DesignAlerts)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_1)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_2)
        Me.TAB_DesignAlerts.Controls.Add(Me._FRM_TabFolder_3)
        Me.TAB_DesignAlerts.Name = "TAB_DesignAlerts"
        Me.TAB_DesignAlerts.Text = "&Design Alerts"
        '
        'mCvVsTime
        '
        Me.mCvVsTime.Name = "mCvVsTime"
        Me.mCvVsTime.Text = "Create Cv vs. Time From Open Percent..."
        '
        'PNL_WithoutInertia
        '
        Me.PNL_WithoutInertia.Location = New System.Drawing.Point(8, 20)
        Me.PNL_WithoutInertia.Name = "PNL_WithoutInertia"
        Me.PNL_WithoutInertia.Size = New System.Drawing.Size(120, 40)
        '
        'LBL_WithoutInertia
        '
        Me.LBL_WithoutInertia.Location = New System.Drawing.Point(8, 64)
        Me.LBL_WithoutInertia.Name = "LBL_WithoutInertia"
        Me.LBL_WithoutInertia.Size = New System.Drawing.Size(150, 17)
        Me.LBL_WithoutInertia.Text = "Without Inertia"
        '
        'LBL_WithInertia
        '
        Me.LBL_WithInertia.Location = New System.Drawing.Point(8, 85)
        Me.LBL_WithInertia.Name = "LBL_WithInertia"
        Me.LBL_WithInertia.Size = New System.Drawing.Size(150, 17)
        Me.LBL_WithInertia.Text = "With Inertia"
        '
        'FRM_InertiaModel
        '
        Me.FRM_InertiaModel.Controls.Add(Me.PNL_WithoutInertia)
        Me.FRM_InertiaModel.Controls.Add(Me.LBL_WithoutInertia)
        Me.FRM_InertiaModel.Controls.Add(Me.LBL_WithInertia)
        Me.FRM_InertiaModel.Location = New System.Drawing.Point(2900, 8)
        Me.FRM_InertiaModel.Name = "FRM_InertiaModel"
        Me.FRM_InertiaModel.Size = New System.Drawing.Size(166, 112)
        Me.FRM_InertiaModel.Text = "Valve Type"
        '
        'PNL_WithInertia
        '
        Me.PNL_WithInertia.Location = New System.Drawing.Point(8, 358)
        Me.PNL_WithInertia.Name = "PNL_WithInertia"
        Me.PNL_WithInertia.Size = New System.Drawing.Size(120, 40)
        '
        'FRM_SwingCheck_Model
        '
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskInertiaUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskAreaUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_LengthToCGUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.CMB_DiskWeightUnits)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskArea)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskArea)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_DiskWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.TXT_LengthToCG)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_DiskWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.LBL_LengthToCG)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.BTN_Help_SubmergedWeight)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.BTN_Help_SwingCheckInertia)
        Me.FRM_SwingCheck_Model.Controls.Add(Me.PNL_WithInertia)
        Me.FRM_SwingCheck_Model.Location = New System.Drawing.Point(3078, 8)
        Me.FRM_SwingCheck_Model.Name = "FRM_SwingCheck_Model"
        Me.FRM_SwingCheck_Model.Size = New System.Drawing.Size(166, 408)
        Me.FRM_SwingCheck_Model.Text = "Disk Properties"
        '
        'PIC_CheckValveDiagram
        '
        Me.PIC_CheckValveDiagram.Location = New System.Drawing.Point(3078, 420)
        Me.PIC_CheckValveDiagram.Name = "PIC_CheckValveDiagram"
        Me.PIC_CheckValveDiagram.Size = New System.Drawing.Size(32, 32)
        '
        'PIC_DynamicPerf
        '
        Me.PIC_DynamicPerf.Location = New System.Drawing.Point(8, 20)
        Me.PIC_DynamicPerf.Name = "PIC_DynamicPerf"
        Me.PIC_DynamicPerf.Size = New System.Drawing.Size(32, 32)
        '
        'FRM_PipeSlope
        '
        Me.FRM_PipeSlope.Controls.Add(Me.PIC_DynamicPerf)
        Me.FRM_PipeSlope.Location = New System.Drawing.Point(8, 290)
        Me.FRM_PipeSlope.Name = "FRM_PipeSlope"
        Me.FRM_PipeSlope.Size = New System.Drawing.Size(120, 62)
        Me.FRM_PipeSlope.Text = "Pipe Slope"
        '
        'CMB_ValveOrientationAngle
        '
        Me.CMB_ValveOrientationAngle.Location = New System.Drawing.Point(8, 356)
        Me.CMB_ValveOrientationAngle.Name = "CMB_ValveOrientationAngle"
        Me.CMB_ValveOrientationAngle.Size = New System.Drawing.Size(150, 21)
        '
        'PIC_ValveOrientationAngle
        '
        Me.PIC_ValveOrientationAngle.Location = New System.Drawing.Point(8, 381)
        Me.PIC_ValveOrientationAngle.Name = "PIC_ValveOrientationAngle"
        Me.PIC_ValveOrientationAngle.Size = New System.Drawing.Size(32, 32)
        '
        'LBL_ThorleyReference
        '
        Me.LBL_ThorleyReference.Location = New System.Drawing.Point(8, 417)
        Me.LBL_ThorleyReference.Name = "LBL_ThorleyReference"
        Me.LBL_ThorleyReference.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ThorleyReference.Text = "Thorley Reference"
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TXT_Check)
        Me.Panel1.Controls.Add(Me.BTN_ScaleMultiplier)
        Me.Panel1.Controls.Add(Me.BTN_GetNominalID)
        Me.Panel1.Controls.Add(Me.IMG_Equation)
        Me.Panel1.Controls.Add(Me.GRD_Constants)
        Me.Panel1.Controls.Add(Me.FRM_PipeSlope)
        Me.Panel1.Controls.Add(Me.CMB_ValveOrientationAngle)
        Me.Panel1.Controls.Add(Me.PIC_ValveOrientationAngle)
        Me.Panel1.Controls.Add(Me.LBL_ThorleyReference)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(436, 444)
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.TXT_MaxAxisValue)
        Me.Panel2.Controls.Add(Me.BTN_UpdateGraph)
        Me.Panel2.Controls.Add(Me.GRA_Curve)
        Me.Panel2.Location = New System.Drawing.Point(8, 8)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(336, 291)
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LBL_MultiplierDiameterUnits)
        Me.Panel3.Controls.Add(Me.LBL_OptionalColor)
        Me.Panel3.Controls.Add(Me.GRD_LossMultiplier)
        Me.Panel3.Controls.Add(Me.CMB_MultiplierDiameterUnits)
        Me.Panel3.Controls.Add(Me.BTN_EditLossGrid)
        Me.Panel3.Location = New System.Drawing.Point(356, 8)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(436, 274)
        '
        'BTN_EditTransGrid_OpeningTransient
        '
        Me.BTN_EditTransGrid_OpeningTransient.Location = New System.Drawing.Point(8, 201)
        Me.BTN_EditTransGrid_OpeningTransient.Name = "BTN_EditTransGrid_OpeningTransient"
        Me.BTN_EditTransGrid_OpeningTransient.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditTransGrid_OpeningTransient.Text = "          Edit Table"
        '
        'BTN_EditTransGrid_ClosingTransient
        '
        Me.BTN_EditTransGrid_ClosingTransient.Location = New System.Drawing.Point(8, 201)
        Me.BTN_EditTransGrid_ClosingTransient.Name = "BTN_EditTransGrid_ClosingTransient"
        Me.BTN_EditTransGrid_ClosingTransient.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditTransGrid_ClosingTransient.Text = "          Edit Table"
        '
        'BTN_EditLossGrid
        '
        Me.BTN_EditLossGrid.Location = New System.Drawing.Point(8, 239)
        Me.BTN_EditLossGrid.Name = "BTN_EditLossGrid"
        Me.BTN_EditLossGrid.Size = New System.Drawing.Size(100, 25)
        Me.BTN_EditLossGrid.Text = "          Edit Table"
        '
        'LBL_LayersInfoHelp
        '
        Me.LBL_LayersInfoHelp.Location = New System.Drawing.Point(206, 171)
        Me.LBL_LayersInfoHelp.Name = "LBL_LayersInfoHelp"
        Me.LBL_LayersInfoHelp.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LayersInfoHelp.Text = "Layers Info Help"
        '
        'TTP_InputInvalid
        '
        '
        'CheckValve_Form
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 590)
        Me.Text = "Check Valve Properties"
        Me.Controls.Add(Me.TAB_Specs)
        Me.Controls.Add(Me.LBL_ReadOnly)
        Me.Controls.Add(Me.LBL_JctNumber)
        Me.Controls.Add(Me.LBL_SameAs)
        Me.Controls.Add(Me.LBL_Name)
        Me.Controls.Add(Me.LBL_CustomList)
        Me.Controls.Add(Me.FRM_Elevation)
        Me.Controls.Add(Me.FRM_Pipes)
        Me.Controls.Add(Me.CMB_SameAs)
        Me.Controls.Add(Me.BTN_Jump)
        Me.Controls.Add(Me.CMB_Name)
        Me.Controls.Add(Me.BTN_OK)
        Me.Controls.Add(Me.BTN_Cancel)
        Me.Controls.Add(Me.BTN_Help)
        Me.Controls.Add(Me.TXT_JctNumber)
        Me.Controls.Add(Me.CMB_CustomList)
        Me.Controls.Add(Me.FRM_ValveCvData)
        Me.Controls.Add(Me.PIC_CvThetaButton)
        Me.Controls.Add(Me.LBL_DynamicPerf)
        Me.Controls.Add(Me.CMB_DynPerformance)
        Me.Controls.Add(Me.LBL_ValveOrientationAngle)
        Me.Controls.Add(Me.OPT_ValveOrientation_SpecifyAngle)
        Me.Controls.Add(Me.OPT_ValveOrientation_Vertical)
        Me.Controls.Add(Me.OPT_ValveOrientation_Horizontal)
        Me.Controls.Add(Me.OPT_SpecialCondition_Open)
        Me.Controls.Add(Me.LBL_MaxAxisValue)
        Me.Controls.Add(Me.FRM_TransientTab_OpeningTransient)
        Me.Controls.Add(Me.FRM_TransientTab_ClosingTransient)
        Me.Controls.Add(Me.CHK_AllowReopen)
        Me.Controls.Add(Me.FRM_InertiaModel)
        Me.Controls.Add(Me.FRM_SwingCheck_Model)
        Me.Controls.Add(Me.PIC_CheckValveDiagram)
        Me.Name = "CheckValve_Form"
        CType(Me.TAB_Specs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_CvThetaButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_CvVsTheta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_TransientData_ClosingTransient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Icon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_LossMultiplier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_Curve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_TransientData_OpeningTransient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_TransientData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRA_Curve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_CheckValveDiagram, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_DynamicPerf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_ValveOrientationAngle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.FRM_PipeSlope.ResumeLayout(False)
        Me.FRM_SwingCheck_Model.ResumeLayout(False)
        Me.FRM_InertiaModel.ResumeLayout(False)
        Me.TAB_DesignAlerts.ResumeLayout(False)
        Me._FRM_TabFolder_3.ResumeLayout(False)
        Me._FRM_TabFolder_2.ResumeLayout(False)
        Me.FRM_Icon.ResumeLayout(False)
        Me.FRM_Design.ResumeLayout(False)
        Me.FRM_InitialPressure.ResumeLayout(False)
        Me.FRM_Display.ResumeLayout(False)
        Me.FRM_SpecialCondition.ResumeLayout(False)
        Me._FRM_TabFolder_1.ResumeLayout(False)
        Me.FRM_ApplyTransient.ResumeLayout(False)
        Me.FRM_TransientData.ResumeLayout(False)
        Me.FRM_TransientTab_ClosingTransient.ResumeLayout(False)
        Me.FRM_TransientTab_OpeningTransient.ResumeLayout(False)
        Me.TAB_ValveModel.ResumeLayout(False)
        Me._FRM_TabFolder_0.ResumeLayout(False)
        Me.TAB_Curve.ResumeLayout(False)
        Me.TAB_Curve_Graph.ResumeLayout(False)
        Me.TAB_LossMultipliers.ResumeLayout(False)
        Me.FRM_LossModel.ResumeLayout(False)
        Me.FRM_Sizing.ResumeLayout(False)
        Me.FRM_ValveCvData.ResumeLayout(False)
        Me._FRM_DesignAlerts.ResumeLayout(False)
        Me.FRM_BaseAreaType.ResumeLayout(False)
        Me.FRM_DeltaPressure.ResumeLayout(False)
        Me.FRM_RestrictedArea.ResumeLayout(False)
        Me.FRM_CloseVelocity.ResumeLayout(False)
        Me.FRM_Pipes.ResumeLayout(False)
        Me.FRM_Elevation.ResumeLayout(False)
        Me.TAB_Specs.ResumeLayout(False)
        Me.TAB_Status.ResumeLayout(False)
        Me._FRM_TabFolder_5.ResumeLayout(False)
        Me.TAB_Notes.ResumeLayout(False)
        Me._FRM_TabFolder_4.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
