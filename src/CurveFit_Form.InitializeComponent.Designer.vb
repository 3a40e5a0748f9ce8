Partial Class CurveFit_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CurveFit_Form))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BTN_Select_None = New System.Windows.Forms.Button
        Me.BTN_Select_All = New System.Windows.Forms.Button
        Me.BTN_Select_Invert = New System.Windows.Forms.Button
        Me.BTN_EnthalpyInfo = New System.Windows.Forms.Button
        Me.BTN_DensityInfo = New System.Windows.Forms.Button
        Me.BTN_FluidConstantsInfo = New System.Windows.Forms.Button
        Me.BTN_RefDesnityInfo = New System.Windows.Forms.Button
        Me.mPaste = New System.Windows.Forms.ToolStripMenuItem
        Me.mClear = New System.Windows.Forms.ToolStripMenuItem
        Me.mImport = New System.Windows.Forms.ToolStripMenuItem
        Me.mCopy = New System.Windows.Forms.ToolStripMenuItem
        Me.TIM_ButtonFlash = New System.Windows.Forms.Timer(Me.components)
        Me.FRM_Independent = New System.Windows.Forms.GroupBox
        Me.LBL_MinTempUnits = New System.Windows.Forms.Label
        Me.LBL_MaxTempUnits = New System.Windows.Forms.Label
        Me.CMB_FluidPropertyIndependentVariable = New RENVEVIAComboBox
        Me.TXT_MaxTemp = New System.Windows.Forms.TextBox
        Me.TXT_MinTemp = New System.Windows.Forms.TextBox
        Me.LBL_MaxTemp = New System.Windows.Forms.Label
        Me.LBL_MinTemp = New System.Windows.Forms.Label
        Me.BTN_Accept = New System.Windows.Forms.Button
        Me.FRM_ConfigurationMethod = New System.Windows.Forms.GroupBox
        Me.OPT_ConfigurationMethod_Multiple = New System.Windows.Forms.RadioButton
        Me.OPT_ConfigurationMethod_Simple = New System.Windows.Forms.RadioButton
        Me.TAB_Data = New RENVEVIATab
        Me.TAB_PumpData = New RENVEVIATabPage
        Me._FRM_TabFolder_0 = New System.Windows.Forms.Panel
        Me.GRD_Data = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.PNL_Equation = New System.Windows.Forms.Panel
        Me.BTN_EditGrid = New AFTButtonSplit
        Me.mEditGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.mChangeMaxDataPoints = New System.Windows.Forms.ToolStripMenuItem
        Me.IMG_Equation = New System.Windows.Forms.PictureBox
        Me.PNL_RefDensity = New System.Windows.Forms.Panel
        Me.FRM_ReferenceDensity = New System.Windows.Forms.GroupBox
        Me.PNL_CompressionRatioReference = New System.Windows.Forms.Panel
        Me.LBL_ReferenceFluid = New System.Windows.Forms.Label
        Me.LBL_RefInletTemperature = New System.Windows.Forms.Label
        Me.LBL_RefInletPressure = New System.Windows.Forms.Label
        Me.CMB_RefInletTemperatureUnits = New UnitComboBox
        Me.OPT_ISOConditions = New System.Windows.Forms.RadioButton
        Me.TXT_RefInletTemperature = New System.Windows.Forms.TextBox
        Me.OPT_UserSpecifiedInletConditions = New System.Windows.Forms.RadioButton
        Me.CMB_RefInletPressureUnits = New UnitComboBox
        Me.TXT_RefInletPressure = New System.Windows.Forms.TextBox
        Me.LBL_RefDensityAllConfigs = New System.Windows.Forms.Label
        Me.OPT_NoDensityCorrection = New System.Windows.Forms.RadioButton
        Me.CMB_UserRefDensityUnits = New UnitComboBox
        Me.OPT_UserSpecified = New System.Windows.Forms.RadioButton
        Me.TXT_UserRefDensity = New System.Windows.Forms.TextBox
        Me.OPT_WaterSTP = New System.Windows.Forms.RadioButton
        Me.PNL_RawDataTop = New System.Windows.Forms.Panel
        Me.BTN_RawDataTypeInfo = New System.Windows.Forms.Button
        Me.LBL_RawDataType = New System.Windows.Forms.Label
        Me.OPT_ShearRate_ShearRheometerData = New System.Windows.Forms.RadioButton
        Me.OPT_ShearRate_TubeFlow = New System.Windows.Forms.RadioButton
        Me.BTN_CreateQuadratic = New System.Windows.Forms.Button
        Me.BTN_GraphXYData = New System.Windows.Forms.Button
        Me.LBL_RawData = New System.Windows.Forms.Label
        Me.LBL_OptionalColor = New System.Windows.Forms.Label
        Me.PNL_CurveFit = New System.Windows.Forms.Panel
        Me.GRD_Constants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.FRM_CurveFitTo = New System.Windows.Forms.GroupBox
        Me.LST_CurveFitComponents = New RENVEVIACheckedListBox
        Me.CMB_CurveOrder = New RENVEVIAComboBox
        Me.LST_CurveFitType = New RENVEVIAListBox
        Me.BTN_PerformCurveFit = New System.Windows.Forms.Button
        Me.LBL_CurveOrder = New System.Windows.Forms.Label
        Me.LBL_CurveFitType = New System.Windows.Forms.Label
        Me.TAB_ConfigData = New RENVEVIATabPage
        Me._FRM_TabFolder_1 = New System.Windows.Forms.Panel
        Me.FRM_AOR = New System.Windows.Forms.GroupBox
        Me.LBL_AORFlowUnitsUpper = New System.Windows.Forms.Label
        Me.LBL_AORFlowUnitsLower = New System.Windows.Forms.Label
        Me.LBL_AORFlowUnits = New System.Windows.Forms.Label
        Me.TXT_AORHighFlowMinSpeed = New System.Windows.Forms.TextBox
        Me.TXT_AORHighFlowFullSpeed = New System.Windows.Forms.TextBox
        Me.OPT_AORUserSpec = New System.Windows.Forms.RadioButton
        Me.OPT_AORNone = New System.Windows.Forms.RadioButton
        Me.TXT_AORLowFlowMinSpeed = New System.Windows.Forms.TextBox
        Me.TXT_AORLowFlowFullSpeed = New System.Windows.Forms.TextBox
        Me.LBL_AORLowFlow = New System.Windows.Forms.Label
        Me.LBL_AORMinSpeed = New System.Windows.Forms.Label
        Me.LBL_AORFullSpeed = New System.Windows.Forms.Label
        Me.LBL_AORHighFlow = New System.Windows.Forms.Label
        Me.FRM_POR = New System.Windows.Forms.GroupBox
        Me.OPT_PORAPI610 = New System.Windows.Forms.RadioButton
        Me.OPT_PORNone = New System.Windows.Forms.RadioButton
        Me.LBL_SpecificSpeed = New System.Windows.Forms.Label
        Me.TXT_PORHigh = New System.Windows.Forms.TextBox
        Me.CMB_HIStandard = New RENVEVIAComboBox
        Me.OPT_PORUserSpec = New System.Windows.Forms.RadioButton
        Me.TXT_PORLow = New System.Windows.Forms.TextBox
        Me.OPT_PORHIStandard = New System.Windows.Forms.RadioButton
        Me.LBL_PORHighBEPQ = New System.Windows.Forms.Label
        Me.LBL_PORHighEnd = New System.Windows.Forms.Label
        Me.LBL_PORLowBEPQ = New System.Windows.Forms.Label
        Me.LBL_PORLowEnd = New System.Windows.Forms.Label
        Me.FRM_ParticleSize = New System.Windows.Forms.GroupBox
        Me.CMB_D50_Units = New UnitComboBox
        Me.TXT_D50 = New System.Windows.Forms.TextBox
        Me.TXT_D85 = New System.Windows.Forms.TextBox
        Me.TXT_D100 = New System.Windows.Forms.TextBox
        Me.CHK_UseMeshData = New System.Windows.Forms.CheckBox
        Me.FRM_MeshData = New System.Windows.Forms.GroupBox
        Me.CMB_MeshDataType = New RENVEVIAComboBox
        Me.LBL_MeshDataType = New System.Windows.Forms.Label
        Me.TXT_CheckPct = New System.Windows.Forms.TextBox
        Me.GRD_MeshData = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_D50 = New System.Windows.Forms.Label
        Me.LBL_MaxParticleDiameter = New System.Windows.Forms.Label
        Me.LBL_D85 = New System.Windows.Forms.Label
        Me.FRM_MExponent = New System.Windows.Forms.GroupBox
        Me.TXT_MValue = New System.Windows.Forms.TextBox
        Me.BTN_SlurryCalcM = New System.Windows.Forms.Button
        Me.OPT_MCalc_User = New System.Windows.Forms.RadioButton
        Me.OPT_MCalc_Calculated = New System.Windows.Forms.RadioButton
        Me.FRM_TermVelParam = New System.Windows.Forms.GroupBox
        Me.TXT_SolidTermVelParam = New System.Windows.Forms.TextBox
        Me.OPT_TermVelParam_VtVts = New System.Windows.Forms.RadioButton
        Me.OPT_TermVelParam_ShapeFactorK = New System.Windows.Forms.RadioButton
        Me.FRM_BEP = New System.Windows.Forms.GroupBox
        Me.OPT_BEP_UserSpecified = New System.Windows.Forms.RadioButton
        Me.OPT_BEP_Calculate = New System.Windows.Forms.RadioButton
        Me.TXT_BEP = New System.Windows.Forms.TextBox
        Me.LBL_BEPUnits = New System.Windows.Forms.Label
        Me.FRM_Runout = New System.Windows.Forms.GroupBox
        Me.TXT_RunoutFlowRate = New System.Windows.Forms.TextBox
        Me.LBL_RunOutUnits = New System.Windows.Forms.Label
        Me.FRM_NPSH = New System.Windows.Forms.GroupBox
        Me.TXT_NPSHVarSpeed = New System.Windows.Forms.TextBox
        Me.LBL_NPSH = New System.Windows.Forms.Label
        Me.LBL_Affinity = New System.Windows.Forms.Label
        Me.TAB_EnthalpyData = New RENVEVIATabPage
        Me._FRM_TabFolder_2 = New System.Windows.Forms.Panel
        Me.FRM_Enthalpy = New System.Windows.Forms.GroupBox
        Me.BTN_EditEnthalpyPressures = New AFTButtonSplit
        Me.TXT_RefEnthalpy = New System.Windows.Forms.TextBox
        Me.TXT_RefTemp = New System.Windows.Forms.TextBox
        Me.CMB_PressEnthUnits = New UnitComboBox
        Me.CMB_RefEnthalpyUnits = New UnitComboBox
        Me.GRD_PressEnthalpy = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_RefEnthUnits = New System.Windows.Forms.Label
        Me.LBL_RefEnthalpy = New System.Windows.Forms.Label
        Me.LBL_RefTemp = New System.Windows.Forms.Label
        Me.LBL_EnthPress = New System.Windows.Forms.Label
        Me.LBL_PressEnthUnits = New System.Windows.Forms.Label
        Me.LBL_RefTempUnits = New System.Windows.Forms.Label
        Me.FRM_PipeDensity = New System.Windows.Forms.GroupBox
        Me.TXT_MaterialDensity = New System.Windows.Forms.TextBox
        Me.CMB_MaterialDensityUnits = New UnitComboBox
        Me.BTN_DensityConversion = New System.Windows.Forms.Button
        Me.FRM_DensityPressures = New System.Windows.Forms.GroupBox
        Me.BTN_EditDensityPressures = New AFTButtonSplit
        Me.CMB_PressDensityUnits = New UnitComboBox
        Me.GRD_PressDensity = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.LBL_PressDensityUnits = New System.Windows.Forms.Label
        Me.FRM_PoissonRatio = New System.Windows.Forms.GroupBox
        Me.TXT_PoissonRatio = New System.Windows.Forms.TextBox
        Me.FRM_Constants = New System.Windows.Forms.GroupBox
        Me.GRD_FluidConstants = New C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
        Me.TAB_Graph_0 = New RENVEVIATabPage
        Me.GRA_Curve_0 = New RENVEVIAGraph
        Me.PNL_Graph_0_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_0 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_0 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_0 = New System.Windows.Forms.Button
        Me.TXT_MaxX_0 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_0 = New System.Windows.Forms.Label
        Me.TAB_Graph_1 = New RENVEVIATabPage
        Me.GRA_Curve_1 = New RENVEVIAGraph
        Me.PNL_Graph_1_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_1 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_1 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_1 = New System.Windows.Forms.Button
        Me.TXT_MaxX_1 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_1 = New System.Windows.Forms.Label
        Me.TAB_Graph_2 = New RENVEVIATabPage
        Me.GRA_Curve_2 = New RENVEVIAGraph
        Me.PNL_Graph_2_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_2 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_2 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_2 = New System.Windows.Forms.Button
        Me.TXT_MaxX_2 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_2 = New System.Windows.Forms.Label
        Me.TAB_Graph_3 = New RENVEVIATabPage
        Me.GRA_Curve_3 = New RENVEVIAGraph
        Me.PNL_Graph_3_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_3 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_3 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_3 = New System.Windows.Forms.Button
        Me.TXT_MaxX_3 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_3 = New System.Windows.Forms.Label
        Me.TAB_Graph_4 = New RENVEVIATabPage
        Me.GRA_Curve_4 = New RENVEVIAGraph
        Me.PNL_Graph_4_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_4 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_4 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_4 = New System.Windows.Forms.Button
        Me.TXT_MaxX_4 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_4 = New System.Windows.Forms.Label
        Me.TAB_Graph_5 = New RENVEVIATabPage
        Me.GRA_Curve_5 = New RENVEVIAGraph
        Me.PNL_Graph_5_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_5 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_5 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_5 = New System.Windows.Forms.Button
        Me.TXT_MaxX_5 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_5 = New System.Windows.Forms.Label
        Me.TAB_Graph_6 = New RENVEVIATabPage
        Me.GRA_Curve_6 = New RENVEVIAGraph
        Me.PNL_Graph_6_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_6 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_6 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_6 = New System.Windows.Forms.Button
        Me.TXT_MaxX_6 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_6 = New System.Windows.Forms.Label
        Me.TAB_Graph_7 = New RENVEVIATabPage
        Me.GRA_Curve_7 = New RENVEVIAGraph
        Me.PNL_Graph_7_Controls = New System.Windows.Forms.Panel
        Me.BTN_CustomGraph_7 = New System.Windows.Forms.Button
        Me.BTN_PrintGraph_7 = New System.Windows.Forms.Button
        Me.BTN_UpdateGraph_7 = New System.Windows.Forms.Button
        Me.TXT_MaxX_7 = New System.Windows.Forms.TextBox
        Me.LBL_MaxX_7 = New System.Windows.Forms.Label
        Me.BTN_OK = New System.Windows.Forms.Button
        Me.BTN_Cancel = New System.Windows.Forms.Button
        Me.BTN_Help = New System.Windows.Forms.Button
        Me.BTN_Create = New System.Windows.Forms.Button
        Me.BTN_Delete = New System.Windows.Forms.Button
        Me.TVW_PumpConfigs = New System.Windows.Forms.TreeView
        Me.FRM_Optional = New System.Windows.Forms.GroupBox
        Me.CMB_ImpellerDia = New RENVEVIAComboBox
        Me.CMB_RPM = New RENVEVIAComboBox
        Me.TXT_ConfigName = New System.Windows.Forms.TextBox
        Me.CMB_ImpellerDiaUnits = New UnitComboBox
        Me.LBL_ConfigName = New System.Windows.Forms.Label
        Me.LBL_RPM = New System.Windows.Forms.Label
        Me.LBL_ImpellerDia = New System.Windows.Forms.Label
        Me.TXT_Name = New System.Windows.Forms.TextBox
        Me.FRM_SolidConstants = New System.Windows.Forms.GroupBox
        Me.CMB_SolidDataBase = New RENVEVIAComboBox
        Me.LBL_SolidDataBaseHdr = New System.Windows.Forms.Label
        Me.TXT_SolidBulkMod = New System.Windows.Forms.TextBox
        Me.CMB_SolidBulkModUnits = New UnitComboBox
        Me.LBL_SolidBulkMod = New System.Windows.Forms.Label
        Me.CHK_ConstantSolidProps = New System.Windows.Forms.CheckBox
        Me.TXT_SolidDensity = New System.Windows.Forms.TextBox
        Me.CMB_SolidDensityUnits = New UnitComboBox
        Me.TXT_SolidSpecificHeat = New System.Windows.Forms.TextBox
        Me.CMB_SolidSpecificHeatUnits = New UnitComboBox
        Me.TXT_SolidConductivity = New System.Windows.Forms.TextBox
        Me.CMB_SolidConductivityUnits = New UnitComboBox
        Me.TXT_SolidName = New System.Windows.Forms.TextBox
        Me.CMB_SolidTemperatureUnits = New UnitComboBox
        Me.LBL_SolidDensity = New System.Windows.Forms.Label
        Me.LBL_SolidSpecifiHeat = New System.Windows.Forms.Label
        Me.LBL_SolidConductivity = New System.Windows.Forms.Label
        Me.LBL_SolidName = New System.Windows.Forms.Label
        Me.LBL_SolidTempUnits = New System.Windows.Forms.Label
        Me.LBL_PropNote = New System.Windows.Forms.Label
        Me.LBL_Name = New System.Windows.Forms.Label
        Me.LBL_ConfigurationStatus = New System.Windows.Forms.Label
        Me.LBL_PumpConfigurations = New System.Windows.Forms.Label
        Me.PNL_PumpConfigs = New System.Windows.Forms.Panel
        Me.FRM_CompressorMap_Configs = New System.Windows.Forms.GroupBox
        Me.CMB_IGV_Angle = New RENVEVIAComboBox
        Me.CMB_CorrectedSpeed = New RENVEVIAComboBox
        Me.TXT_CompressorMap_ConfigName = New System.Windows.Forms.TextBox
        Me.LBL_CompressorMap_ConfigName = New System.Windows.Forms.Label
        Me.LBL_CompressoreMap_Speed = New System.Windows.Forms.Label
        Me.LBL_IGV_Angle = New System.Windows.Forms.Label
        Me.PNL_FluidProps = New System.Windows.Forms.Panel
        Me.CMB_DataBase = New RENVEVIAComboBox
        Me.LBL_DataBaseHdr = New System.Windows.Forms.Label
        Me.PNL_SolidProps = New System.Windows.Forms.Panel
        Me.PNL_PumpConfigType = New System.Windows.Forms.Panel
        Me.PNL_CurveData = New System.Windows.Forms.Panel
        Me.PNL_OKCancelHelp = New System.Windows.Forms.Panel
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.FRM_Independent.SuspendLayout()
        Me.FRM_ConfigurationMethod.SuspendLayout()
        CType(Me.TAB_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Data.SuspendLayout()
        Me.TAB_PumpData.SuspendLayout()
        Me._FRM_TabFolder_0.SuspendLayout()
        CType(Me.GRD_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Equation.SuspendLayout()
        Me.mEditGrid.SuspendLayout()
        CType(Me.IMG_Equation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_RefDensity.SuspendLayout()
        Me.FRM_ReferenceDensity.SuspendLayout()
        Me.PNL_CompressionRatioReference.SuspendLayout()
        Me.PNL_RawDataTop.SuspendLayout()
        Me.PNL_CurveFit.SuspendLayout()
        CType(Me.GRD_Constants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_CurveFitTo.SuspendLayout()
        Me.TAB_ConfigData.SuspendLayout()
        Me._FRM_TabFolder_1.SuspendLayout()
        Me.FRM_AOR.SuspendLayout()
        Me.FRM_POR.SuspendLayout()
        Me.FRM_ParticleSize.SuspendLayout()
        Me.FRM_MeshData.SuspendLayout()
        CType(Me.GRD_MeshData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_MExponent.SuspendLayout()
        Me.FRM_TermVelParam.SuspendLayout()
        Me.FRM_BEP.SuspendLayout()
        Me.FRM_Runout.SuspendLayout()
        Me.FRM_NPSH.SuspendLayout()
        Me.TAB_EnthalpyData.SuspendLayout()
        Me._FRM_TabFolder_2.SuspendLayout()
        Me.FRM_Enthalpy.SuspendLayout()
        CType(Me.GRD_PressEnthalpy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_PipeDensity.SuspendLayout()
        Me.FRM_DensityPressures.SuspendLayout()
        CType(Me.GRD_PressDensity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FRM_PoissonRatio.SuspendLayout()
        Me.FRM_Constants.SuspendLayout()
        CType(Me.GRD_FluidConstants, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TAB_Graph_0.SuspendLayout()
        CType(Me.GRA_Curve_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_0_Controls.SuspendLayout()
        Me.TAB_Graph_1.SuspendLayout()
        CType(Me.GRA_Curve_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_1_Controls.SuspendLayout()
        Me.TAB_Graph_2.SuspendLayout()
        CType(Me.GRA_Curve_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_2_Controls.SuspendLayout()
        Me.TAB_Graph_3.SuspendLayout()
        CType(Me.GRA_Curve_3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_3_Controls.SuspendLayout()
        Me.TAB_Graph_4.SuspendLayout()
        CType(Me.GRA_Curve_4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_4_Controls.SuspendLayout()
        Me.TAB_Graph_5.SuspendLayout()
        CType(Me.GRA_Curve_5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_5_Controls.SuspendLayout()
        Me.TAB_Graph_6.SuspendLayout()
        CType(Me.GRA_Curve_6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_6_Controls.SuspendLayout()
        Me.TAB_Graph_7.SuspendLayout()
        CType(Me.GRA_Curve_7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_Graph_7_Controls.SuspendLayout()
        Me.FRM_Optional.SuspendLayout()
        Me.FRM_SolidConstants.SuspendLayout()
        Me.PNL_PumpConfigs.SuspendLayout()
        Me.FRM_CompressorMap_Configs.SuspendLayout()
        Me.PNL_FluidProps.SuspendLayout()
        Me.PNL_SolidProps.SuspendLayout()
        Me.PNL_PumpConfigType.SuspendLayout()
        Me.PNL_CurveData.SuspendLayout()
        Me.PNL_OKCancelHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'BTN_Select_None
        '
        Me.BTN_Select_None.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_None.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_None.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_None.Location = New System.Drawing.Point(58, 122)
        Me.BTN_Select_None.Name = "BTN_Select_None"
        Me.BTN_Select_None.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_None.Size = New System.Drawing.Size(47, 21)
        Me.BTN_Select_None.TabIndex = 4
        Me.BTN_Select_None.Text = "None"
        Me.ToolTip1.SetToolTip(Me.BTN_Select_None, "Fit to Screen")
        Me.BTN_Select_None.UseVisualStyleBackColor = False
        '
        'BTN_Select_All
        '
        Me.BTN_Select_All.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_All.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_All.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_All.Location = New System.Drawing.Point(10, 122)
        Me.BTN_Select_All.Name = "BTN_Select_All"
        Me.BTN_Select_All.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_All.Size = New System.Drawing.Size(47, 21)
        Me.BTN_Select_All.TabIndex = 3
        Me.BTN_Select_All.Text = "All"
        Me.ToolTip1.SetToolTip(Me.BTN_Select_All, "Zoom to 100%")
        Me.BTN_Select_All.UseVisualStyleBackColor = False
        '
        'BTN_Select_Invert
        '
        Me.BTN_Select_Invert.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Select_Invert.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Select_Invert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Select_Invert.Location = New System.Drawing.Point(106, 122)
        Me.BTN_Select_Invert.Name = "BTN_Select_Invert"
        Me.BTN_Select_Invert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Select_Invert.Size = New System.Drawing.Size(47, 21)
        Me.BTN_Select_Invert.TabIndex = 5
        Me.BTN_Select_Invert.Text = "Invert"
        Me.ToolTip1.SetToolTip(Me.BTN_Select_Invert, "Fit to Screen")
        Me.BTN_Select_Invert.UseVisualStyleBackColor = False
        '
        'BTN_EnthalpyInfo
        '
        Me.BTN_EnthalpyInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_EnthalpyInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_EnthalpyInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BTN_EnthalpyInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_EnthalpyInfo.Location = New System.Drawing.Point(232, 292)
        Me.BTN_EnthalpyInfo.Name = "BTN_EnthalpyInfo"
        Me.BTN_EnthalpyInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_EnthalpyInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_EnthalpyInfo.TabIndex = 12
        Me.BTN_EnthalpyInfo.Text = "?"
        Me.ToolTip1.SetToolTip(Me.BTN_EnthalpyInfo, "Information on Required and Optional Enthalpy Data")
        Me.BTN_EnthalpyInfo.UseVisualStyleBackColor = False
        '
        'BTN_DensityInfo
        '
        Me.BTN_DensityInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_DensityInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_DensityInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BTN_DensityInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_DensityInfo.Location = New System.Drawing.Point(288, 129)
        Me.BTN_DensityInfo.Name = "BTN_DensityInfo"
        Me.BTN_DensityInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_DensityInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_DensityInfo.TabIndex = 4
        Me.BTN_DensityInfo.Text = "?"
        Me.ToolTip1.SetToolTip(Me.BTN_DensityInfo, "Information on Required and Optional Fluid Constants Data")
        Me.BTN_DensityInfo.UseVisualStyleBackColor = False
        '
        'BTN_FluidConstantsInfo
        '
        Me.BTN_FluidConstantsInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_FluidConstantsInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_FluidConstantsInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.BTN_FluidConstantsInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_FluidConstantsInfo.Location = New System.Drawing.Point(288, 134)
        Me.BTN_FluidConstantsInfo.Name = "BTN_FluidConstantsInfo"
        Me.BTN_FluidConstantsInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_FluidConstantsInfo.Size = New System.Drawing.Size(20, 20)
        Me.BTN_FluidConstantsInfo.TabIndex = 0
        Me.BTN_FluidConstantsInfo.Text = "?"
        Me.ToolTip1.SetToolTip(Me.BTN_FluidConstantsInfo, "Information on Required and Optional Fluid Constants Data")
        Me.BTN_FluidConstantsInfo.UseVisualStyleBackColor = False
        '
        'BTN_RefDesnityInfo
        '
        Me.BTN_RefDesnityInfo.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_RefDesnityInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_RefDesnityInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_RefDesnityInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_RefDesnityInfo.Location = New System.Drawing.Point(104, 2)
        Me.BTN_RefDesnityInfo.Name = "BTN_RefDesnityInfo"
        Me.BTN_RefDesnityInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_RefDesnityInfo.Size = New System.Drawing.Size(21, 21)
        Me.BTN_RefDesnityInfo.TabIndex = 1
        Me.BTN_RefDesnityInfo.Text = "?"
        Me.BTN_RefDesnityInfo.UseVisualStyleBackColor = False
        '
        'mPaste
        '
        Me.mPaste.Name = "mPaste"
        Me.mPaste.Size = New System.Drawing.Size(291, 22)
        Me.mPaste.Text = "&Paste"
        '
        'mClear
        '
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
        Me.mCopy.Name = "mCopy"
        Me.mCopy.Size = New System.Drawing.Size(291, 22)
        Me.mCopy.Text = "C&opy to Clipboard"
        '
        'TIM_ButtonFlash
        '
        Me.TIM_ButtonFlash.Interval = 250
        '
        'FRM_Independent
        '
        Me.FRM_Independent.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_Independent.Controls.Add(Me.LBL_MinTempUnits)
        Me.FRM_Independent.Controls.Add(Me.LBL_MaxTempUnits)
        Me.FRM_Independent.Controls.Add(Me.CMB_FluidPropertyIndependentVariable)
        Me.FRM_Independent.Controls.Add(Me.TXT_MaxTemp)
        Me.FRM_Independent.Controls.Add(Me.TXT_MinTemp)
        Me.FRM_Independent.Controls.Add(Me.LBL_MaxTemp)
        Me.FRM_Independent.Controls.Add(Me.LBL_MinTemp)
        Me.FRM_Independent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_Independent.Location = New System.Drawing.Point(10, 37)
        Me.FRM_Independent.Name = "FRM_Independent"
        Me.FRM_Independent.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_Independent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_Independent.Size = New System.Drawing.Size(324, 88)
        Me.FRM_Independent.TabIndex = 2
        Me.FRM_Independent.TabStop = False
        Me.FRM_Independent.Text = "&Independent Variable"
        '
        'LBL_MinTempUnits
        '
        Me.LBL_MinTempUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MinTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinTempUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_MinTempUnits.Location = New System.Drawing.Point(222, 67)
        Me.LBL_MinTempUnits.Name = "LBL_MinTempUnits"
        Me.LBL_MinTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinTempUnits.Size = New System.Drawing.Size(60, 14)
        Me.LBL_MinTempUnits.TabIndex = 6
        Me.LBL_MinTempUnits.Text = "deg. F"
        '
        'LBL_MaxTempUnits
        '
        Me.LBL_MaxTempUnits.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxTempUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxTempUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LBL_MaxTempUnits.Location = New System.Drawing.Point(222, 45)
        Me.LBL_MaxTempUnits.Name = "LBL_MaxTempUnits"
        Me.LBL_MaxTempUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxTempUnits.Size = New System.Drawing.Size(60, 14)
        Me.LBL_MaxTempUnits.TabIndex = 3
        Me.LBL_MaxTempUnits.Text = "deg. F"
        '
        'CMB_FluidPropertyIndependentVariable
        '
        Me.CMB_FluidPropertyIndependentVariable.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_FluidPropertyIndependentVariable.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_FluidPropertyIndependentVariable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_FluidPropertyIndependentVariable.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_FluidPropertyIndependentVariable.Location = New System.Drawing.Point(13, 16)
        Me.CMB_FluidPropertyIndependentVariable.Name = "CMB_FluidPropertyIndependentVariable"
        Me.CMB_FluidPropertyIndependentVariable.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_FluidPropertyIndependentVariable.Size = New System.Drawing.Size(304, 21)
        Me.CMB_FluidPropertyIndependentVariable.TabIndex = 0
        '
        'TXT_MaxTemp
        '
        Me.TXT_MaxTemp.AcceptsReturn = True
        Me.TXT_MaxTemp.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MaxTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MaxTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MaxTemp.Location = New System.Drawing.Point(151, 41)
        Me.TXT_MaxTemp.MaxLength = 0
        Me.TXT_MaxTemp.Name = "TXT_MaxTemp"
        Me.TXT_MaxTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MaxTemp.Size = New System.Drawing.Size(63, 20)
        Me.TXT_MaxTemp.TabIndex = 2
        '
        'TXT_MinTemp
        '
        Me.TXT_MinTemp.AcceptsReturn = True
        Me.TXT_MinTemp.BackColor = System.Drawing.SystemColors.Window
        Me.TXT_MinTemp.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TXT_MinTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TXT_MinTemp.Location = New System.Drawing.Point(151, 65)
        Me.TXT_MinTemp.MaxLength = 0
        Me.TXT_MinTemp.Name = "TXT_MinTemp"
        Me.TXT_MinTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TXT_MinTemp.Size = New System.Drawing.Size(63, 20)
        Me.TXT_MinTemp.TabIndex = 5
        '
        'LBL_MaxTemp
        '
        Me.LBL_MaxTemp.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MaxTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MaxTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MaxTemp.Location = New System.Drawing.Point(13, 45)
        Me.LBL_MaxTemp.Name = "LBL_MaxTemp"
        Me.LBL_MaxTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MaxTemp.Size = New System.Drawing.Size(140, 16)
        Me.LBL_MaxTemp.TabIndex = 1
        Me.LBL_MaxTemp.Text = "Ma&ximum Allowable:"
        '
        'LBL_MinTemp
        '
        Me.LBL_MinTemp.BackColor = System.Drawing.Color.Transparent
        Me.LBL_MinTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_MinTemp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_MinTemp.Location = New System.Drawing.Point(13, 67)
        Me.LBL_MinTemp.Name = "LBL_MinTemp"
        Me.LBL_MinTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_MinTemp.Size = New System.Drawing.Size(140, 16)
        Me.LBL_MinTemp.TabIndex = 4
        Me.LBL_MinTemp.Text = "&Minimum Allowable:"
        '
        'BTN_Accept
        '
        Me.BTN_Accept.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Accept.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Accept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Accept.Location = New System.Drawing.Point(12, 427)
        Me.BTN_Accept.Name = "BTN_Accept"
        Me.BTN_Accept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Accept.Size = New System.Drawing.Size(147, 21)
        Me.BTN_Accept.TabIndex = 6
        Me.BTN_Accept.Text = "&Update Configuration Now"
        Me.BTN_Accept.UseVisualStyleBackColor = False
        '
        'FRM_ConfigurationMethod
        '
        Me.FRM_ConfigurationMethod.BackColor = System.Drawing.SystemColors.Control
        Me.FRM_ConfigurationMethod.Controls.Add(Me.OPT_ConfigurationMethod_Multiple)
        Me.FRM_ConfigurationMethod.Controls.Add(Me.OPT_ConfigurationMethod_Simple)
        Me.FRM_ConfigurationMethod.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FRM_ConfigurationMethod.Location = New System.Drawing.Point(3, 3)
        Me.FRM_ConfigurationMethod.Name = "FRM_ConfigurationMethod"
        Me.FRM_ConfigurationMethod.Padding = New System.Windows.Forms.Padding(0)
        Me.FRM_ConfigurationMethod.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FRM_ConfigurationMethod.Size = New System.Drawing.Size(233, 39)
        Me.FRM_ConfigurationMethod.TabIndex = 0
        Me.FRM_ConfigurationMethod.TabStop = False
        Me.FRM_ConfigurationMethod.Text = "Configuration Method"
        '
        'OPT_ConfigurationMethod_Multiple
        '
        Me.OPT_ConfigurationMethod_Multiple.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConfigurationMethod_Multiple.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConfigurationMethod_Multiple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConfigurationMethod_Multiple.Location = New System.Drawing.Point(79, 17)
        Me.OPT_ConfigurationMethod_Multiple.Name = "OPT_ConfigurationMethod_Multiple"
        Me.OPT_ConfigurationMethod_Multiple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConfigurationMethod_Multiple.Size = New System.Drawing.Size(129, 19)
        Me.OPT_ConfigurationMethod_Multiple.TabIndex = 1
        Me.OPT_ConfigurationMethod_Multiple.TabStop = True
        Me.OPT_ConfigurationMethod_Multiple.Text = "Multiple Configur&ations"
        Me.OPT_ConfigurationMethod_Multiple.UseVisualStyleBackColor = False
        '
        'OPT_ConfigurationMethod_Simple
        '
        Me.OPT_ConfigurationMethod_Simple.BackColor = System.Drawing.SystemColors.Control
        Me.OPT_ConfigurationMethod_Simple.Cursor = System.Windows.Forms.Cursors.Default
        Me.OPT_ConfigurationMethod_Simple.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OPT_ConfigurationMethod_Simple.Location = New System.Drawing.Point(15, 17)
        Me.OPT_ConfigurationMethod_Simple.Name = "OPT_ConfigurationMethod_Simple"
        Me.OPT_ConfigurationMethod_Simple.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OPT_ConfigurationMethod_Simple.Size = New System.Drawing.Size(61, 19)
        Me.OPT_ConfigurationMethod_Simple.TabIndex = 0
        Me.OPT_ConfigurationMethod_Simple.TabStop = True
        Me.OPT_ConfigurationMethod_Simple.Text = "&Simple"
        Me.OPT_ConfigurationMethod_Simple.UseVisualStyleBackColor = False
        '
        'TAB_Data
        '
        Me.TAB_Data.Alignment = System.Windows.Forms.TabAlignment.Top
        Me.TAB_Data.AppearancePage.Header.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TAB_Data.AppearancePage.Header.Options.UseFont = True
        Me.TAB_Data.Controls.Add(Me.TAB_PumpData)
        Me.TAB_Data.Controls.Add(Me.TAB_ConfigData)
        Me.TAB_Data.Controls.Add(Me.TAB_EnthalpyData)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_0)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_1)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_2)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_3)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_4)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_5)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_6)
        Me.TAB_Data.Controls.Add(Me.TAB_Graph_7)
        Me.TAB_Data.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TAB_Data.ImageList = Nothing
        Me.TAB_Data.Location = New System.Drawing.Point(10, 0)
        Me.TAB_Data.Name = "TAB_Data"
        Me.TAB_Data.SelectedIndex = 10
        Me.TAB_Data.SelectedTab = Me.TAB_Graph_7
        Me.TAB_Data.SelectedTabPage = Me.TAB_PumpData
        Me.TAB_Data.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[True]
        Me.TAB_Data.ShowTabs = True
        Me.TAB_Data.Size = New System.Drawing.Size(779, 365)
        Me.TAB_Data.TabIndex = 0
        Me.TAB_Data.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.TAB_PumpData, Me.TAB_ConfigData, Me.TAB_EnthalpyData, Me.TAB_Graph_0, Me.TAB_Graph_1, Me.TAB_Graph_2, Me.TAB_Graph_3, Me.TAB_Graph_4, Me.TAB_Graph_5, Me.TAB_Graph_6, Me.TAB_Graph_7})
        Me.TAB_Data.TabsSpacing = 0
        '
        'TAB_PumpData
        '
        Me.TAB_PumpData.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.TAB_PumpData.Appearance.PageClient.Options.UseBackColor = True
        Me.TAB_PumpData.Controls.Add(Me._FRM_TabFolder_0)
        Me.TAB_PumpData.Name = "TAB_PumpData"
        Me.TAB_PumpData.Size = New System.Drawing.Size(777, 340)
        Me.TAB_PumpData.TabVisible = True
        Me.TAB_PumpData.Text = "Pump &Data"
        '
        '_FRM_TabFolder_0
        '
        Me._FRM_TabFolder_0.BackColor = System.Drawing.SystemColors.Control
        Me._FRM_TabFolder_0.Controls.Add(Me.GRD_Data)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_Equation)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_RefDensity)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_RawDataTop)
        Me._FRM_TabFolder_0.Controls.Add(Me.PNL_CurveFit)
        Me._FRM_TabFolder_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._FRM_TabFolder_0.Dock = System.Windows.Forms.DockStyle.Fill
        Me._FRM_TabFolder_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._FRM_TabFolder_0.Location = New System.Drawing.Point(0, 0)
        Me._FRM_TabFolder_0.Name = "_FRM_TabFolder_0"
        Me._FRM_TabFolder_0.Padding = New System.Windows.Forms.Padding(10)
        Me._FRM_TabFolder_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._FRM_TabFolder_0.Size = New System.Drawing.Size(777, 340)
        Me._FRM_TabFolder_0.TabIndex = 0
        Me._FRM_TabFolder_0.Text = "Frame1"
        '
        'GRD_Data
        '
        Me.GRD_Data.AllowUserResizing = C1.Win.C1FlexGrid.Classic.AllowUserResizeSettings.flexResizeNone
        Me.GRD_Data.ColumnInfo = resources.GetString("GRD_Data.ColumnInfo")
        Me.GRD_Data.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GRD_Data.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
        Me.GRD_Data.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        Me.GRD_Data.ExplorerBar = C1.Win.C1FlexGrid.Classic.ExplorerBarSettings.flexExNone
        Me.GRD_Data.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.GRD_Data.GridColorFixed = System.Drawing.SystemColors.ControlDark
        Me.GRD_Data.Location = New System.Drawing.Point(10, 66)
        Me.GRD_Data.Name = "GRD_Data"
        Me.GRD_Data.NodeClosedPicture = Nothing
        Me.GRD_Data.NodeOpenPicture = Nothing
        Me.GRD_Data.OutlineCol = -1
        Me.GRD_Data.ShowButtons = C1.Win.C1FlexGrid.ShowButtonsEnum.Always
        Me.GRD_Data.Size = New System.Drawing.Size(541, 89)
        Me.GRD_Data.StyleInfo = resources.GetString("GRD_Data.StyleInfo")
        Me.GRD_Data.TabBehavior = C1.Win.C1FlexGrid.Classic.TabBehaviorSettings.flexTabCells
        Me.GRD_Data.TabIndex = 3
        Me.GRD_Data.TreeColor = System.Drawing.Color.DarkGray
        '
        'PNL_Equation
        '
        Me.PNL_Equation.Controls.Add(Me.BTN_EditGrid)
        Me.PNL_Equation.Controls.Add(Me.IMG_Equation)
        Me.PNL_Equation.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Equation.Location = New System.Drawing.Point(10, 155)
        Me.PNL_Equation.Name = "PNL_Equation"
        Me.PNL_Equation.Size = New System.Drawing.Size(541, 56)
        Me.PNL_Equation.TabIndex = 1
        '
        'BTN_EditGrid
        '
        Me.BTN_EditGrid.ContextMenuStrip = Me.mEditGrid
        Me.BTN_EditGrid.Image = My.Resources.Resources.aft16_Datasheet_Edit
        Me.BTN_EditGrid.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_EditGrid.Location = New System.Drawing.Point(7, 11)
        Me.BTN_EditGrid.Name = "BTN_EditGrid"
        Me.BTN_EditGrid.Size = New System.Drawing.Size(100, 23)
        Me.BTN_EditGrid.SplitMenu = Nothing
        Me.BTN_EditGrid.SplitMenuStrip = Me.mEditGrid
        Me.BTN_EditGrid.TabIndex = 56
        Me.BTN_EditGrid.Text = "         Edit Table"
        Me.BTN_EditGrid.UseVisualStyleBackColor = True
        '
        'mEditGrid
        '
        Me.mEditGrid.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mEditGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mPaste, Me.mClear, Me.mImport, Me.mCopy, Me.ToolStripSeparator1, Me.mChangeMaxDataPoints})
        Me.mEditGrid.Name = "ContextMenuStrip1"
        Me.mEditGrid.Size = New System.Drawing.Size(292, 120)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(288, 6)
        '
        'mChangeMaxDataPoints
        '
        Me.mChangeMaxDataPoints.Name = "mChangeMaxDataPoints"
        Me.mChangeMaxDataPoints.Size = New System.Drawing.Size(291, 22)
        Me.mChangeMaxDataPoints.Text = "Change Maximum Allowed Data Points..."
        '
        'IMG_Equation
        '
        Me.IMG_Equation.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.IMG_Equation.Cursor = System.Windows.Forms.Cursors.Default
        Me.IMG_Equation.Location = New System.Drawing.Point(123, 11)
        Me.IMG_Equation.Name = "IMG_Equation"
        Me.IMG_Equation.Size = New System.Drawing.Size(258, 23)
        Me.IMG_Equation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.IMG_Equation.TabIndex = 54
        Me.IMG_Equation.TabStop = False
        '
        'PNL_RefDensity
        '
        Me.PNL_RefDensity.Controls.Add(Me.BTN_RefDesnityInfo)
        Me.PNL_RefDensity.Controls.Add(Me.FRM_ReferenceDensity)
        Me.PNL_RefDensity.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_RefDensity.Location = New System.Drawing.Point(10, 211)
        Me.PNL_RefDensity.Name = "PNL_RefDensity"
        Me.PNL_RefDensity.Padding = New System.Windows.Forms.Padding(0, 6, 0, 0)
        Me.PNL_RefDensity.Size = New System.Drawing.Size(541, 119)
        Me.PNL_RefDensity.TabIndex = 2
        '
        'FRM_ReferenceDensity
        '
        Me.FRM_ReferenceDensity.Controls.Add(Me.PNL_CompressionRatioReference)
        Me.FRM_ReferenceDensity.Controls.Add(Me.LBL_RefDensityAllConfigs)
        Me.FRM_ReferenceDensity.Controls.Add(Me.OPT_NoDensityCorrection)
        Me.FRM_ReferenceDensity.Controls.Add(Me.CMB_UserRefDensityUnits)
        Me.FRM_ReferenceDensity.Controls.Add(Me.OPT_UserSpecified)
        Me.FRM_ReferenceDensity.Controls.Add(Me.TXT_UserRefDensity)
        Me.FRM_ReferenceDensity.Controls.Add(Me.OPT_WaterSTP)
        Me.FRM_ReferenceDensity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FRM_ReferenceDensity.Location = New System.Drawing.Point(0, 6)
        Me.FRM_ReferenceDensity.Name = "FRM_ReferenceDensity"
        Me.FRM_ReferenceDensity.Size = New System.Drawing.Size(541, 113)
        Me.FRM_ReferenceDensity.TabIndex = 0
        Me.FRM_ReferenceDensity.TabStop = False
        Me.FRM_ReferenceDensity.Text = "Reference Density"
        '
        'PNL_CompressionRatioReference
        '
        Me.PNL_CompressionRatioReference.Controls.Add(Me.LBL_ReferenceFluid)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.LBL_RefInletTemperature)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.LBL_RefInletPressure)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.CMB_RefInletTemperatureUnits)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.OPT_ISOConditions)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.TXT_RefInletTemperature)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.OPT_UserSpecifiedInletConditions)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.CMB_RefInletPressureUnits)
        Me.PNL_CompressionRatioReference.Controls.Add(Me.TXT_RefInletPressure)
        Me.PNL_CompressionRatioReference.Location = New System.Drawing.Point(1, 16)
        Me.PNL_CompressionRatioReference.Name = "PNL_CompressionRatioReference"
        Me.PNL_CompressionRatioReference.Size = New System.Drawing.Size(465, 55)
        Me.PNL_CompressionRatioReference.TabIndex = 3
        Me.PNL_CompressionRatioReference.Visible = False
        '
        'LBL_ReferenceFluid
        '
        Me.LBL_ReferenceFluid.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReferenceFluid.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReferenceFluid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_ReferenceFluid.Location = New System.Drawing.Point(10, -1)
        Me.LBL_ReferenceFluid.Name = "LBL_ReferenceFluid"
        Me.LBL_ReferenceFluid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReferenceFluid.Size = New System.Drawing.Size(164, 13)
        Me.LBL_ReferenceFluid.TabIndex = 14
        Me.LBL_ReferenceFluid.Text = "Reference Fluid: Fluid at Inlet"
        '
        'LBL_RefInletTemperature
        '
        Me.LBL_RefInletTemperature.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RefInletTemperature.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefInletTemperature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RefInletTemperature.Location = New System.Drawing.Point(180, 37)
        Me.LBL_RefInletTemperature.Name = "LBL_RefInletTemperature"
        Me.LBL_RefInletTemperature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefInletTemperature.Size = New System.Drawing.Size(98, 17)
        Me.LBL_RefInletTemperature.TabIndex = 13
        Me.LBL_RefInletTemperature.Text = "Inlet Temperature:"
        '
        'LBL_RefInletPressure
        '
        Me.LBL_RefInletPressure.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RefInletPressure.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefInletPressure.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LBL_RefInletPressure.Location = New System.Drawing.Point(200, 15)
        Me.LBL_RefInletPressure.Name = "LBL_RefInletPressure"
        Me.LBL_RefInletPressure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefInletPressure.Size = New System.Drawing.Size(78, 17)
        Me.LBL_RefInletPressure.TabIndex = 12
        Me.LBL_RefInletPressure.Text = "Inlet Pressure:"
        '
        'CMB_RefInletTemperatureUnits
        '
        Me.CMB_RefInletTemperatureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefInletTemperatureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefInletTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefInletTemperatureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefInletTemperatureUnits.Location = New System.Drawing.Point(369, 33)
        Me.CMB_RefInletTemperatureUnits.Name = "CMB_RefInletTemperatureUnits"
        Me.CMB_RefInletTemperatureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefInletTemperatureUnits.Size = New System.Drawing.Size(74, 21)
        Me.CMB_RefInletTemperatureUnits.Sorted = True
        Me.CMB_RefInletTemperatureUnits.TabIndex = 11
        '
        'OPT_ISOConditions
        '
        Me.OPT_ISOConditions.Checked = True
        Me.OPT_ISOConditions.Location = New System.Drawing.Point(12, 15)
        Me.OPT_ISOConditions.Name = "OPT_ISOConditions"
        Me.OPT_ISOConditions.Size = New System.Drawing.Size(173, 17)
        Me.OPT_ISOConditions.TabIndex = 6
        Me.OPT_ISOConditions.TabStop = True
        Me.OPT_ISOConditions.Text = "ISO Conditions"
        Me.OPT_ISOConditions.UseVisualStyleBackColor = True
        '
        'TXT_RefInletTemperature
        '
        Me.TXT_RefInletTemperature.Location = New System.Drawing.Point(303, 33)
        Me.TXT_RefInletTemperature.Name = "TXT_RefInletTemperature"
        Me.TXT_RefInletTemperature.Size = New System.Drawing.Size(61, 20)
        Me.TXT_RefInletTemperature.TabIndex = 10
        '
        'OPT_UserSpecifiedInletConditions
        '
        Me.OPT_UserSpecifiedInletConditions.AutoSize = True
        Me.OPT_UserSpecifiedInletConditions.Location = New System.Drawing.Point(12, 37)
        Me.OPT_UserSpecifiedInletConditions.Name = "OPT_UserSpecifiedInletConditions"
        Me.OPT_UserSpecifiedInletConditions.Size = New System.Drawing.Size(94, 17)
        Me.OPT_UserSpecifiedInletConditions.TabIndex = 7
        Me.OPT_UserSpecifiedInletConditions.Text = "User Specified"
        Me.OPT_UserSpecifiedInletConditions.UseVisualStyleBackColor = True
        '
        'CMB_RefInletPressureUnits
        '
        Me.CMB_RefInletPressureUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_RefInletPressureUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_RefInletPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_RefInletPressureUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_RefInletPressureUnits.Location = New System.Drawing.Point(369, 11)
        Me.CMB_RefInletPressureUnits.Name = "CMB_RefInletPressureUnits"
        Me.CMB_RefInletPressureUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_RefInletPressureUnits.Size = New System.Drawing.Size(74, 21)
        Me.CMB_RefInletPressureUnits.Sorted = True
        Me.CMB_RefInletPressureUnits.TabIndex = 9
        '
        'TXT_RefInletPressure
        '
        Me.TXT_RefInletPressure.Location = New System.Drawing.Point(303, 11)
        Me.TXT_RefInletPressure.Name = "TXT_RefInletPressure"
        Me.TXT_RefInletPressure.Size = New System.Drawing.Size(61, 20)
        Me.TXT_RefInletPressure.TabIndex = 8
        '
        'LBL_RefDensityAllConfigs
        '
        Me.LBL_RefDensityAllConfigs.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_RefDensityAllConfigs.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_RefDensityAllConfigs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LBL_RefDensityAllConfigs.Location = New System.Drawing.Point(273, 19)
        Me.LBL_RefDensityAllConfigs.Name = "LBL_RefDensityAllConfigs"
        Me.LBL_RefDensityAllConfigs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_RefDensityAllConfigs.Size = New System.Drawing.Size(129, 45)
        Me.LBL_RefDensityAllConfigs.TabIndex = 2
        Me.LBL_RefDensityAllConfigs.Text = "Note: This will be applied for ALL configurations"
        Me.LBL_RefDensityAllConfigs.Visible = False
        '
        'OPT_NoDensityCorrection
        '
        Me.OPT_NoDensityCorrection.AutoSize = True
        Me.OPT_NoDensityCorrection.Location = New System.Drawing.Point(14, 21)
        Me.OPT_NoDensityCorrection.Name = "OPT_NoDensityCorrection"
        Me.OPT_NoDensityCorrection.Size = New System.Drawing.Size(90, 17)
        Me.OPT_NoDensityCorrection.TabIndex = 0
        Me.OPT_NoDensityCorrection.TabStop = True
        Me.OPT_NoDensityCorrection.Text = "No Correction"
        Me.OPT_NoDensityCorrection.UseVisualStyleBackColor = True
        '
        'CMB_UserRefDensityUnits
        '
        Me.CMB_UserRefDensityUnits.BackColor = System.Drawing.SystemColors.Window
        Me.CMB_UserRefDensityUnits.Cursor = System.Windows.Forms.Cursors.Default
        Me.CMB_UserRefDensityUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CMB_UserRefDensityUnits.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CMB_UserRefDensityUnits.Location = New System.Drawing.Point(181, 43)
        Me.CMB_UserRefDensityUnits.Name = "CMB_UserRefDensityUnits"
        Me.CMB_UserRefDensityUnits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CMB_UserRefDensityUnits.Size = New System.Drawing.Size(74, 21)
        Me.CMB_UserRefDensityUnits.Sorted = True
        Me.CMB_UserRefDensityUnits.TabIndex = 5
        '
        'OPT_UserSpecified
        '
        Me.OPT_UserSpecified.AutoSize = True
        Me.OPT_UserSpecified.Location = New System.Drawing.Point(14, 44)
        Me.OPT_UserSpecified.Name = "OPT_UserSpecified"
        Me.OPT_UserSpecified.Size = New System.Drawing.Size(94, 17)
        Me.OPT_UserSpecified.TabIndex = 3
        Me.OPT_UserSpecified.TabStop = True
        Me.OPT_UserSpecified.Text = "User Specified"
        Me.OPT_UserSpecified.UseVisualStyleBackColor = True
        '
        'TXT_UserRefDensity
        '
        Me.TXT_UserRefDensity.Location = New System.Drawing.Point(114, 43)
        Me.TXT_UserRefDensity.Name = "TXT_UserRefDensity"
        Me.TXT_UserRefDensity.Size = New System.Drawing.Size(61, 20)
        Me.TXT_UserRefDensity.TabIndex = 4
        '
        'OPT_WaterSTP
        '
        Me.OPT_WaterSTP.AutoSize = True
        Me.OPT_WaterSTP.Location = New System.Drawing.Point(110, 21)
        Me.OPT_WaterSTP.Name = "OPT_WaterSTP"
        Me.OPT_WaterSTP.Size = New System.Drawing.Size(89, 17)
        Me.OPT_WaterSTP.TabIndex = 1
        Me.OPT_WaterSTP.TabStop = True
        Me.OPT_WaterSTP.Text = "Water @STP"
        Me.OPT_WaterSTP.UseVisualStyleBackColor = True
        '
        'PNL_RawDataTop
        '
        Me.PNL_RawDataTop.Controls.Add(Me.BTN_RawDataTypeInfo)
        Me.PNL_RawDataTop.Controls.Add(Me.LBL_RawDataType)
        Me.PNL_RawDataTop.Controls.Add(Me.OPT_ShearRate_ShearRheometerData)
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub
End Class
