Partial Class StartupControl_Form
    Inherits System.Windows.Forms.Form

    ' Designer code for the controls this form declares: each is created, put in its
    ' container and placed in a plain top-to-bottom layout.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.FRM_UnitSystem = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitSystem_BothMetric = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_BothUS = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_Metric = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitSystem_US = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitFilter = New System.Windows.Forms.GroupBox()
        Me.OPT_UnitsCommon = New System.Windows.Forms.RadioButton()
        Me.OPT_UnitsAll = New System.Windows.Forms.RadioButton()
        Me.FRM_UnitIndustry = New System.Windows.Forms.GroupBox()
        Me.CHK_UnitsDucting = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsPipeline = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsCivil = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsPetroleum = New System.Windows.Forms.CheckBox()
        Me.CHK_UnitsSlurry = New System.Windows.Forms.CheckBox()
        Me.BTN_ShowSampleUnit = New System.Windows.Forms.CheckBox()
        Me.NavBarGroupLanguage = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarGroupWorkspace = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarGroupNFPA = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarWorkspace = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarNFPA = New DevExpress.XtraNavBar.NavBarGroup()
        Me.CHK_ShowGrid = New System.Windows.Forms.CheckBox()
        Me.OPT_DrawModeIsometric = New System.Windows.Forms.RadioButton()
        Me.OPT_DrawMode2D = New System.Windows.Forms.RadioButton()
        Me.FRM_InitialValues = New System.Windows.Forms.GroupBox()
        Me.CMB_AmbientPressureUnits = New UnitComboBox()
        Me.TXT_AmbientPressure = New System.Windows.Forms.TextBox()
        Me.LBL_AbmientPressure = New System.Windows.Forms.Label()
        Me.TXT_HWValue = New System.Windows.Forms.TextBox()
        Me.LBL_HWValue = New System.Windows.Forms.Label()
        Me.FRM_Configuration = New System.Windows.Forms.GroupBox()
        Me.OPT_Exhaustive = New System.Windows.Forms.RadioButton()
        Me.OPT_QuickEasy = New System.Windows.Forms.RadioButton()
        Me.FRM_EnableNFPA = New AFTCheckedGroupBox()
        Me.BTN_Modify = New System.Windows.Forms.Button()
        Me.BTN_RememberPreferences = New System.Windows.Forms.Button()
        Me.LBL_SettingsAppConfig = New System.Windows.Forms.Label()
        Me.FRM_PipeDrawingMode = New System.Windows.Forms.GroupBox()
        Me.PNL_SampleUnits = New System.Windows.Forms.Panel()
        Me.TVW_SampleUnits = New System.Windows.Forms.TreeView()
        Me.BTN_CloseUnitTreeView = New System.Windows.Forms.Button()
        Me.CMB_PressureUnits = New UnitComboBox()
        Me.TXT_Pressure = New System.Windows.Forms.TextBox()
        Me.LBL_FluidPressure = New System.Windows.Forms.Label()
        Me.NavBarGroupPipeMaterial = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarPipeMaterial = New DevExpress.XtraNavBar.NavBarGroup()
        Me.OPT_UnitsCommonPlusIndustry = New System.Windows.Forms.RadioButton()
        Me.LBL_OutputLanguage = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LBL_ModelPrefSummary = New DevExpress.XtraEditors.LabelControl()
        Me.LST_DefaultMaterial = New RENVEVIAListBox()
        Me.LBL_DefaultMaterial = New System.Windows.Forms.Label()
        Me.LST_Lanquage = New RENVEVIAListBox()
        Me.LBL_PipeMatNote = New System.Windows.Forms.Label()
        Me.CHK_UnitCompressedAir = New System.Windows.Forms.CheckBox()
        Me.pnlAlert = New System.Windows.Forms.Panel()
        Me.lnkAlert = New System.Windows.Forms.LinkLabel()
        Me.picAlert = New System.Windows.Forms.PictureBox()
        Me.lblAlertText = New System.Windows.Forms.Label()
        Me.lblAlertTitle = New System.Windows.Forms.Label()
        Me.BTN_LoadUnitCSV = New System.Windows.Forms.Button()
        Me.LBL_PulsePak = New System.Windows.Forms.Label()
        Me.PNL_Banner = New System.Windows.Forms.Panel()
        Me.PNL_OpenModel = New System.Windows.Forms.Panel()
        Me.PNL_OpenModelBanner = New AFTPanel()
        Me.BTN_BrowseToFile = New System.Windows.Forms.Button()
        Me.LBL_OtherFilesHeader = New System.Windows.Forms.Label()
        Me.LLBL_File3 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File2 = New System.Windows.Forms.LinkLabel()
        Me.LBL_MyFilesHeader = New System.Windows.Forms.Label()
        Me.LLBL_File1 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File5 = New System.Windows.Forms.LinkLabel()
        Me.LLBL_File4 = New System.Windows.Forms.LinkLabel()
        Me.BTN_ShowExamples = New System.Windows.Forms.Button()
        Me.PNL_GettingStarted = New System.Windows.Forms.Panel()
        Me.PNL_GettingStartedBanner = New AFTPanel()
        Me.PNL_FastTrack = New System.Windows.Forms.Panel()
        Me.LBL_WorkingFluidHeader = New System.Windows.Forms.Label()
        Me.LBL_ModelingPrefHeader = New System.Windows.Forms.Label()
        Me.PNL_FastTrackBanner = New AFTPanel()
        Me.OPT_RecentFluid = New System.Windows.Forms.RadioButton()
        Me.LBL_FluidTemperature = New System.Windows.Forms.Label()
        Me.TXT_Temperature = New System.Windows.Forms.TextBox()
        Me.CHK_HeatTransfer = New System.Windows.Forms.CheckBox()
        Me.OPT_Water = New System.Windows.Forms.RadioButton()
        Me.CHK_SSL = New System.Windows.Forms.CheckBox()
        Me.CHK_GSC = New System.Windows.Forms.CheckBox()
        Me.CHK_XTS = New System.Windows.Forms.CheckBox()
        Me.LBL_ModulesHeader = New System.Windows.Forms.Label()
        Me.BTN_BuildModel = New System.Windows.Forms.Button()
        Me.BTN_GoToWorkspace = New System.Windows.Forms.Button()
        Me.CHK_DontShowAgain = New System.Windows.Forms.CheckBox()
        Me.CHK_UpdateOutputControl = New System.Windows.Forms.CheckBox()
        Me.OPT_NoFluid = New System.Windows.Forms.RadioButton()
        Me.CMB_RecentFluids = New RENVEVIAComboBox()
        Me.CMB_TemperatureUnits = New UnitComboBox()
        Me.PNL_FastTrackContainer = New System.Windows.Forms.Panel()
        Me.PNL_GettingStartedContainer = New System.Windows.Forms.Panel()
        Me.PNL_OpenModelContainer = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LBL_XTS = New System.Windows.Forms.Label()
        Me.LBL_SSL = New System.Windows.Forms.Label()
        Me.LBL_GSC = New System.Windows.Forms.Label()
        Me.PNL_Actions = New System.Windows.Forms.Panel()
        Me.LBL_ANS = New System.Windows.Forms.Label()
        Me.CHK_ANS = New System.Windows.Forms.CheckBox()
        Me.LBL_APS = New System.Windows.Forms.Label()
        Me.CHK_APS = New System.Windows.Forms.CheckBox()
        Me.LBL_StudentVersion = New System.Windows.Forms.Label()
        Me.CHK_PFA = New System.Windows.Forms.CheckBox()
        Me.LBL_PFA = New System.Windows.Forms.Label()
        Me.PNL_ModelingPrefContainer = New System.Windows.Forms.Panel()
        Me.PNL_ModelingPrefPanelBanner = New AFTPanel()
        Me.PNL_ModelingPref = New System.Windows.Forms.Panel()
        Me.BTN_Discard = New System.Windows.Forms.Button()
        Me.NavBarControl1 = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarUnits = New DevExpress.XtraNavBar.NavBarGroup()
        Me.NavBarGroupUnits = New DevExpress.XtraNavBar.NavBarGroupControlContainer()
        Me.NavBarLanguage = New DevExpress.XtraNavBar.NavBarGroup()
        Me.LLBL_NewFeatures = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_OutdatedVersion = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LBL_LearningCenter = New System.Windows.Forms.Label()
        Me.LBL_VerHdngInstalled = New DevExpress.XtraEditors.LabelControl()
        Me.LLBL_Subscriptions = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_ReleaseNotes = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LBL_LatestRelease = New DevExpress.XtraEditors.LabelControl()
        Me.LLBL_VideoTutorials = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_TrainingSeminars = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_TipsAndTricks = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_CaseStudies = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_Webinars = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LBL_QuickStartGuide = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_QSVideo = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_ExampleHelpFile = New DevExpress.XtraEditors.LabelControl()
        Me.LLBL_QuickStartEnglish = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_ExamplesMetric = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_ExamplesUS = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_QSVideo = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LLBL_QuickStartSI = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.LBL_CurrentVersion = New System.Windows.Forms.Label()
        Me.LBL_VerHdngLatest = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerLatestBuild = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerLatestRelease = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerInstalledBuild = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerInstalledRelease = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerHdngBuild = New DevExpress.XtraEditors.LabelControl()
        Me.LBL_VerHdngRelease = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_RetryNotifications = New System.Windows.Forms.Button()
        Me.FRM_UnitSystem.SuspendLayout()
        Me.FRM_UnitFilter.SuspendLayout()
        Me.FRM_UnitIndustry.SuspendLayout()
        Me.NavBarGroupLanguage.SuspendLayout()
        Me.NavBarGroupWorkspace.SuspendLayout()
        Me.NavBarGroupNFPA.SuspendLayout()
        Me.FRM_InitialValues.SuspendLayout()
        Me.FRM_Configuration.SuspendLayout()
        Me.FRM_PipeDrawingMode.SuspendLayout()
        Me.PNL_SampleUnits.SuspendLayout()
        Me.NavBarGroupPipeMaterial.SuspendLayout()
        Me.pnlAlert.SuspendLayout()
        Me.NavBarGroupUnits.SuspendLayout()
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FRM_UnitSystem
        '
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_BothMetric)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_BothUS)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_Metric)
        Me.FRM_UnitSystem.Controls.Add(Me.OPT_UnitSystem_US)
        Me.FRM_UnitSystem.Location = New System.Drawing.Point(8, 8)
        Me.FRM_UnitSystem.Name = "FRM_UnitSystem"
        Me.FRM_UnitSystem.Size = New System.Drawing.Size(186, 114)
        Me.FRM_UnitSystem.Text = "Unit System"
        '
        'OPT_UnitSystem_BothMetric
        '
        Me.OPT_UnitSystem_BothMetric.Location = New System.Drawing.Point(8, 20)
        Me.OPT_UnitSystem_BothMetric.Name = "OPT_UnitSystem_BothMetric"
        Me.OPT_UnitSystem_BothMetric.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitSystem_BothMetric.Text = "Both with Metric Defaults"
        Me.OPT_UnitSystem_BothMetric.Tag = "0"
        '
        'OPT_UnitSystem_BothUS
        '
        Me.OPT_UnitSystem_BothUS.Location = New System.Drawing.Point(8, 42)
        Me.OPT_UnitSystem_BothUS.Name = "OPT_UnitSystem_BothUS"
        Me.OPT_UnitSystem_BothUS.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitSystem_BothUS.Text = "Both with US Defaults"
        Me.OPT_UnitSystem_BothUS.Tag = "0"
        '
        'OPT_UnitSystem_Metric
        '
        Me.OPT_UnitSystem_Metric.Location = New System.Drawing.Point(8, 64)
        Me.OPT_UnitSystem_Metric.Name = "OPT_UnitSystem_Metric"
        Me.OPT_UnitSystem_Metric.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitSystem_Metric.Text = "Metric"
        Me.OPT_UnitSystem_Metric.Tag = "2"
        '
        'OPT_UnitSystem_US
        '
        Me.OPT_UnitSystem_US.Location = New System.Drawing.Point(8, 86)
        Me.OPT_UnitSystem_US.Name = "OPT_UnitSystem_US"
        Me.OPT_UnitSystem_US.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitSystem_US.Text = "US"
        Me.OPT_UnitSystem_US.Tag = "1"
        '
        'FRM_UnitFilter
        '
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsCommon)
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsAll)
        Me.FRM_UnitFilter.Controls.Add(Me.FRM_UnitIndustry)
        Me.FRM_UnitFilter.Controls.Add(Me.OPT_UnitsCommonPlusIndustry)
        Me.FRM_UnitFilter.Location = New System.Drawing.Point(8, 126)
        Me.FRM_UnitFilter.Name = "FRM_UnitFilter"
        Me.FRM_UnitFilter.Size = New System.Drawing.Size(202, 232)
        Me.FRM_UnitFilter.Text = "Filter"
        '
        'OPT_UnitsCommon
        '
        Me.OPT_UnitsCommon.Location = New System.Drawing.Point(8, 20)
        Me.OPT_UnitsCommon.Name = "OPT_UnitsCommon"
        Me.OPT_UnitsCommon.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitsCommon.Text = "Common Only"
        '
        'OPT_UnitsAll
        '
        Me.OPT_UnitsAll.Location = New System.Drawing.Point(8, 42)
        Me.OPT_UnitsAll.Name = "OPT_UnitsAll"
        Me.OPT_UnitsAll.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitsAll.Text = "All Units"
        '
        'FRM_UnitIndustry
        '
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsDucting)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsPipeline)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsCivil)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsPetroleum)
        Me.FRM_UnitIndustry.Controls.Add(Me.CHK_UnitsSlurry)
        Me.FRM_UnitIndustry.Location = New System.Drawing.Point(8, 64)
        Me.FRM_UnitIndustry.Name = "FRM_UnitIndustry"
        Me.FRM_UnitIndustry.Size = New System.Drawing.Size(186, 136)
        Me.FRM_UnitIndustry.Text = "Unit Industry"
        '
        'CHK_UnitsDucting
        '
        Me.CHK_UnitsDucting.Location = New System.Drawing.Point(8, 20)
        Me.CHK_UnitsDucting.Name = "CHK_UnitsDucting"
        Me.CHK_UnitsDucting.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitsDucting.Text = "Ducting (e.g. ft3/min, in. H2O std., etc. )"
        '
        'CHK_UnitsPipeline
        '
        Me.CHK_UnitsPipeline.Location = New System.Drawing.Point(8, 42)
        Me.CHK_UnitsPipeline.Name = "CHK_UnitsPipeline"
        Me.CHK_UnitsPipeline.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitsPipeline.Text = "Pipeline (e.g. miles, kilometers, days, etc. )"
        '
        'CHK_UnitsCivil
        '
        Me.CHK_UnitsCivil.Location = New System.Drawing.Point(8, 64)
        Me.CHK_UnitsCivil.Name = "CHK_UnitsCivil"
        Me.CHK_UnitsCivil.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitsCivil.Text = "Civil (e.g. acre-ft/day, MGD, etc. )"
        '
        'CHK_UnitsPetroleum
        '
        Me.CHK_UnitsPetroleum.Location = New System.Drawing.Point(8, 86)
        Me.CHK_UnitsPetroleum.Name = "CHK_UnitsPetroleum"
        Me.CHK_UnitsPetroleum.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitsPetroleum.Text = "Petroleum (e.g. barrels/day, etc.)"
        '
        'CHK_UnitsSlurry
        '
        Me.CHK_UnitsSlurry.Location = New System.Drawing.Point(8, 108)
        Me.CHK_UnitsSlurry.Name = "CHK_UnitsSlurry"
        Me.CHK_UnitsSlurry.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitsSlurry.Text = "Slurry (e.g. ton/hr, days, etc. )"
        '
        'BTN_ShowSampleUnit
        '
        Me.BTN_ShowSampleUnit.Location = New System.Drawing.Point(8, 362)
        Me.BTN_ShowSampleUnit.Name = "BTN_ShowSampleUnit"
        Me.BTN_ShowSampleUnit.Size = New System.Drawing.Size(170, 18)
        Me.BTN_ShowSampleUnit.Text = "Show Sample Unit"
        '
        'NavBarGroupLanguage
        '
        Me.NavBarGroupLanguage.Controls.Add(Me.LBL_OutputLanguage)
        Me.NavBarGroupLanguage.Controls.Add(Me.LST_Lanquage)
        Me.NavBarGroupLanguage.Location = New System.Drawing.Point(8, 8)
        Me.NavBarGroupLanguage.Name = "NavBarGroupLanguage"
        Me.NavBarGroupLanguage.Size = New System.Drawing.Size(216, 134)
        '
        'NavBarGroupWorkspace
        '
        Me.NavBarGroupWorkspace.Controls.Add(Me.FRM_PipeDrawingMode)
        Me.NavBarGroupWorkspace.Location = New System.Drawing.Point(8, 146)
        Me.NavBarGroupWorkspace.Name = "NavBarGroupWorkspace"
        Me.NavBarGroupWorkspace.Size = New System.Drawing.Size(202, 110)
        '
        'NavBarGroupNFPA
        '
        Me.NavBarGroupNFPA.Controls.Add(Me.FRM_EnableNFPA)
        Me.NavBarGroupNFPA.Location = New System.Drawing.Point(8, 260)
        Me.NavBarGroupNFPA.Name = "NavBarGroupNFPA"
        Me.NavBarGroupNFPA.Size = New System.Drawing.Size(136, 58)
        '
        'NavBarWorkspace
        '
        Me.NavBarWorkspace.ControlContainer = Me.NavBarGroupWorkspace
        Me.NavBarWorkspace.GroupClientHeight = 110
        Me.NavBarWorkspace.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarWorkspace.Name = "NavBarWorkspace"
        '
        'NavBarNFPA
        '
        Me.NavBarNFPA.ControlContainer = Me.NavBarGroupNFPA
        Me.NavBarNFPA.GroupClientHeight = 58
        Me.NavBarNFPA.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarNFPA.Name = "NavBarNFPA"
        '
        'CHK_ShowGrid
        '
        Me.CHK_ShowGrid.Location = New System.Drawing.Point(8, 20)
        Me.CHK_ShowGrid.Name = "CHK_ShowGrid"
        Me.CHK_ShowGrid.Size = New System.Drawing.Size(170, 18)
        Me.CHK_ShowGrid.Text = "Show Grid"
        '
        'OPT_DrawModeIsometric
        '
        Me.OPT_DrawModeIsometric.Location = New System.Drawing.Point(8, 42)
        Me.OPT_DrawModeIsometric.Name = "OPT_DrawModeIsometric"
        Me.OPT_DrawModeIsometric.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DrawModeIsometric.Text = "Draw Mode Isometric"
        '
        'OPT_DrawMode2D
        '
        Me.OPT_DrawMode2D.Location = New System.Drawing.Point(8, 64)
        Me.OPT_DrawMode2D.Name = "OPT_DrawMode2D"
        Me.OPT_DrawMode2D.Size = New System.Drawing.Size(170, 18)
        Me.OPT_DrawMode2D.Text = "Draw Mode2 D"
        '
        'FRM_InitialValues
        '
        Me.FRM_InitialValues.Controls.Add(Me.CMB_AmbientPressureUnits)
        Me.FRM_InitialValues.Controls.Add(Me.TXT_AmbientPressure)
        Me.FRM_InitialValues.Controls.Add(Me.LBL_AbmientPressure)
        Me.FRM_InitialValues.Controls.Add(Me.TXT_HWValue)
        Me.FRM_InitialValues.Controls.Add(Me.LBL_HWValue)
        Me.FRM_InitialValues.Location = New System.Drawing.Point(8, 8)
        Me.FRM_InitialValues.Name = "FRM_InitialValues"
        Me.FRM_InitialValues.Size = New System.Drawing.Size(166, 141)
        Me.FRM_InitialValues.Text = "Initial Values"
        '
        'CMB_AmbientPressureUnits
        '
        Me.CMB_AmbientPressureUnits.Location = New System.Drawing.Point(8, 20)
        Me.CMB_AmbientPressureUnits.Name = "CMB_AmbientPressureUnits"
        Me.CMB_AmbientPressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_AmbientPressure
        '
        Me.TXT_AmbientPressure.Location = New System.Drawing.Point(8, 45)
        Me.TXT_AmbientPressure.Name = "TXT_AmbientPressure"
        Me.TXT_AmbientPressure.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_AbmientPressure
        '
        Me.LBL_AbmientPressure.Location = New System.Drawing.Point(8, 69)
        Me.LBL_AbmientPressure.Name = "LBL_AbmientPressure"
        Me.LBL_AbmientPressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_AbmientPressure.Text = "Abmient Pressure"
        '
        'TXT_HWValue
        '
        Me.TXT_HWValue.Location = New System.Drawing.Point(8, 90)
        Me.TXT_HWValue.Name = "TXT_HWValue"
        Me.TXT_HWValue.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_HWValue
        '
        Me.LBL_HWValue.Location = New System.Drawing.Point(8, 114)
        Me.LBL_HWValue.Name = "LBL_HWValue"
        Me.LBL_HWValue.Size = New System.Drawing.Size(150, 17)
        Me.LBL_HWValue.Text = "HWValue"
        '
        'FRM_Configuration
        '
        Me.FRM_Configuration.Controls.Add(Me.OPT_Exhaustive)
        Me.FRM_Configuration.Controls.Add(Me.OPT_QuickEasy)
        Me.FRM_Configuration.Location = New System.Drawing.Point(8, 153)
        Me.FRM_Configuration.Name = "FRM_Configuration"
        Me.FRM_Configuration.Size = New System.Drawing.Size(186, 70)
        Me.FRM_Configuration.Text = "Configuration"
        '
        'OPT_Exhaustive
        '
        Me.OPT_Exhaustive.Location = New System.Drawing.Point(8, 20)
        Me.OPT_Exhaustive.Name = "OPT_Exhaustive"
        Me.OPT_Exhaustive.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Exhaustive.Text = "Exhaustive"
        '
        'OPT_QuickEasy
        '
        Me.OPT_QuickEasy.Location = New System.Drawing.Point(8, 42)
        Me.OPT_QuickEasy.Name = "OPT_QuickEasy"
        Me.OPT_QuickEasy.Size = New System.Drawing.Size(170, 18)
        Me.OPT_QuickEasy.Text = "Quick Easy"
        '
        'FRM_EnableNFPA
        '
        Me.FRM_EnableNFPA.Location = New System.Drawing.Point(8, 8)
        Me.FRM_EnableNFPA.Name = "FRM_EnableNFPA"
        Me.FRM_EnableNFPA.Size = New System.Drawing.Size(120, 40)
        Me.FRM_EnableNFPA.Text = "Enable NFPA"
        '
        'BTN_Modify
        '
        Me.BTN_Modify.Location = New System.Drawing.Point(8, 227)
        Me.BTN_Modify.Name = "BTN_Modify"
        Me.BTN_Modify.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Modify.Text = "Modify"
        '
        'BTN_RememberPreferences
        '
        Me.BTN_RememberPreferences.Location = New System.Drawing.Point(8, 256)
        Me.BTN_RememberPreferences.Name = "BTN_RememberPreferences"
        Me.BTN_RememberPreferences.Size = New System.Drawing.Size(85, 25)
        Me.BTN_RememberPreferences.Text = "Remember Preferences"
        '
        'LBL_SettingsAppConfig
        '
        Me.LBL_SettingsAppConfig.Location = New System.Drawing.Point(8, 285)
        Me.LBL_SettingsAppConfig.Name = "LBL_SettingsAppConfig"
        Me.LBL_SettingsAppConfig.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SettingsAppConfig.Text = "Settings App Config"
        '
        'FRM_PipeDrawingMode
        '
        Me.FRM_PipeDrawingMode.Controls.Add(Me.CHK_ShowGrid)
        Me.FRM_PipeDrawingMode.Controls.Add(Me.OPT_DrawModeIsometric)
        Me.FRM_PipeDrawingMode.Controls.Add(Me.OPT_DrawMode2D)
        Me.FRM_PipeDrawingMode.Location = New System.Drawing.Point(8, 8)
        Me.FRM_PipeDrawingMode.Name = "FRM_PipeDrawingMode"
        Me.FRM_PipeDrawingMode.Size = New System.Drawing.Size(186, 92)
        Me.FRM_PipeDrawingMode.Text = "Pipe Drawing Mode"
        '
        'PNL_SampleUnits
        '
        Me.PNL_SampleUnits.Controls.Add(Me.TVW_SampleUnits)
        Me.PNL_SampleUnits.Controls.Add(Me.BTN_CloseUnitTreeView)
        Me.PNL_SampleUnits.Location = New System.Drawing.Point(222, 8)
        Me.PNL_SampleUnits.Name = "PNL_SampleUnits"
        Me.PNL_SampleUnits.Size = New System.Drawing.Size(236, 207)
        '
        'TVW_SampleUnits
        '
        Me.TVW_SampleUnits.Location = New System.Drawing.Point(8, 8)
        Me.TVW_SampleUnits.Name = "TVW_SampleUnits"
        Me.TVW_SampleUnits.Size = New System.Drawing.Size(220, 160)
        '
        'BTN_CloseUnitTreeView
        '
        Me.BTN_CloseUnitTreeView.Location = New System.Drawing.Point(8, 172)
        Me.BTN_CloseUnitTreeView.Name = "BTN_CloseUnitTreeView"
        Me.BTN_CloseUnitTreeView.Size = New System.Drawing.Size(85, 25)
        Me.BTN_CloseUnitTreeView.Text = "Close Unit Tree View"
        '
        'CMB_PressureUnits
        '
        Me.CMB_PressureUnits.Location = New System.Drawing.Point(8, 306)
        Me.CMB_PressureUnits.Name = "CMB_PressureUnits"
        Me.CMB_PressureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'TXT_Pressure
        '
        Me.TXT_Pressure.Location = New System.Drawing.Point(8, 331)
        Me.TXT_Pressure.Name = "TXT_Pressure"
        Me.TXT_Pressure.Size = New System.Drawing.Size(100, 20)
        '
        'LBL_FluidPressure
        '
        Me.LBL_FluidPressure.Location = New System.Drawing.Point(8, 355)
        Me.LBL_FluidPressure.Name = "LBL_FluidPressure"
        Me.LBL_FluidPressure.Size = New System.Drawing.Size(150, 17)
        Me.LBL_FluidPressure.Text = "Fluid Pressure"
        '
        'NavBarGroupPipeMaterial
        '
        Me.NavBarGroupPipeMaterial.Controls.Add(Me.LST_DefaultMaterial)
        Me.NavBarGroupPipeMaterial.Controls.Add(Me.LBL_DefaultMaterial)
        Me.NavBarGroupPipeMaterial.Controls.Add(Me.LBL_PipeMatNote)
        Me.NavBarGroupPipeMaterial.Location = New System.Drawing.Point(8, 322)
        Me.NavBarGroupPipeMaterial.Name = "NavBarGroupPipeMaterial"
        Me.NavBarGroupPipeMaterial.Size = New System.Drawing.Size(216, 155)
        '
        'NavBarPipeMaterial
        '
        Me.NavBarPipeMaterial.ControlContainer = Me.NavBarGroupPipeMaterial
        Me.NavBarPipeMaterial.GroupClientHeight = 155
        Me.NavBarPipeMaterial.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarPipeMaterial.Name = "NavBarPipeMaterial"
        '
        'OPT_UnitsCommonPlusIndustry
        '
        Me.OPT_UnitsCommonPlusIndustry.Location = New System.Drawing.Point(8, 204)
        Me.OPT_UnitsCommonPlusIndustry.Name = "OPT_UnitsCommonPlusIndustry"
        Me.OPT_UnitsCommonPlusIndustry.Size = New System.Drawing.Size(170, 18)
        Me.OPT_UnitsCommonPlusIndustry.Text = "Common Plus Selected Industries"
        '
        'LBL_OutputLanguage
        '
        Me.LBL_OutputLanguage.Location = New System.Drawing.Point(8, 8)
        Me.LBL_OutputLanguage.Name = "LBL_OutputLanguage"
        Me.LBL_OutputLanguage.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OutputLanguage.Text = "Output Language"
        '
        'ToolTip1
        '
        '
        'LBL_ModelPrefSummary
        '
        Me.LBL_ModelPrefSummary.Location = New System.Drawing.Point(8, 376)
        Me.LBL_ModelPrefSummary.Name = "LBL_ModelPrefSummary"
        Me.LBL_ModelPrefSummary.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ModelPrefSummary.Text = "Model Pref Summary"
        '
        'LST_DefaultMaterial
        '
        Me.LST_DefaultMaterial.Location = New System.Drawing.Point(8, 8)
        Me.LST_DefaultMaterial.Name = "LST_DefaultMaterial"
        Me.LST_DefaultMaterial.Size = New System.Drawing.Size(200, 95)
        '
        'LBL_DefaultMaterial
        '
        Me.LBL_DefaultMaterial.Location = New System.Drawing.Point(8, 107)
        Me.LBL_DefaultMaterial.Name = "LBL_DefaultMaterial"
        Me.LBL_DefaultMaterial.Size = New System.Drawing.Size(150, 17)
        Me.LBL_DefaultMaterial.Text = "Default Material"
        '
        'LST_Lanquage
        '
        Me.LST_Lanquage.Location = New System.Drawing.Point(8, 29)
        Me.LST_Lanquage.Name = "LST_Lanquage"
        Me.LST_Lanquage.Size = New System.Drawing.Size(200, 95)
        '
        'LBL_PipeMatNote
        '
        Me.LBL_PipeMatNote.Location = New System.Drawing.Point(8, 128)
        Me.LBL_PipeMatNote.Name = "LBL_PipeMatNote"
        Me.LBL_PipeMatNote.Size = New System.Drawing.Size(150, 17)
        Me.LBL_PipeMatNote.Text = "Pipe Mat Note"
        '
        'CHK_UnitCompressedAir
        '
        Me.CHK_UnitCompressedAir.Location = New System.Drawing.Point(222, 219)
        Me.CHK_UnitCompressedAir.Name = "CHK_UnitCompressedAir"
        Me.CHK_UnitCompressedAir.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UnitCompressedAir.Text = "Unit Compressed Air"
        '
        'pnlAlert
        '
        Me.pnlAlert.Controls.Add(Me.lnkAlert)
        Me.pnlAlert.Controls.Add(Me.picAlert)
        Me.pnlAlert.Controls.Add(Me.lblAlertText)
        Me.pnlAlert.Controls.Add(Me.lblAlertTitle)
        Me.pnlAlert.Location = New System.Drawing.Point(8, 397)
        Me.pnlAlert.Name = "pnlAlert"
        Me.pnlAlert.Size = New System.Drawing.Size(166, 113)
        '
        'lnkAlert
        '
        Me.lnkAlert.Location = New System.Drawing.Point(8, 8)
        Me.lnkAlert.Name = "lnkAlert"
        Me.lnkAlert.Size = New System.Drawing.Size(150, 17)
        Me.lnkAlert.Text = "lnk Alert"
        '
        'picAlert
        '
        Me.picAlert.Location = New System.Drawing.Point(8, 29)
        Me.picAlert.Name = "picAlert"
        Me.picAlert.Size = New System.Drawing.Size(32, 32)
        '
        'lblAlertText
        '
        Me.lblAlertText.Location = New System.Drawing.Point(8, 65)
        Me.lblAlertText.Name = "lblAlertText"
        Me.lblAlertText.Size = New System.Drawing.Size(150, 17)
        Me.lblAlertText.Text = "lbl Alert Text"
        '
        'lblAlertTitle
        '
        Me.lblAlertTitle.Location = New System.Drawing.Point(8, 86)
        Me.lblAlertTitle.Name = "lblAlertTitle"
        Me.lblAlertTitle.Size = New System.Drawing.Size(150, 17)
        Me.lblAlertTitle.Text = "lbl Alert Title"
        '
        'BTN_LoadUnitCSV
        '
        Me.BTN_LoadUnitCSV.Location = New System.Drawing.Point(222, 241)
        Me.BTN_LoadUnitCSV.Name = "BTN_LoadUnitCSV"
        Me.BTN_LoadUnitCSV.Size = New System.Drawing.Size(85, 25)
        Me.BTN_LoadUnitCSV.Text = "Load Unit CSV"
        '
        'LBL_PulsePak
        '
        Me.LBL_PulsePak.Location = New System.Drawing.Point(206, 8)
        Me.LBL_PulsePak.Name = "LBL_PulsePak"
        Me.LBL_PulsePak.Size = New System.Drawing.Size(150, 17)
        Me.LBL_PulsePak.Text = "Pulse Pak"
        '
        'PNL_Banner
        '
        Me.PNL_Banner.Location = New System.Drawing.Point(206, 29)
        Me.PNL_Banner.Name = "PNL_Banner"
        Me.PNL_Banner.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_OpenModel
        '
        Me.PNL_OpenModel.Location = New System.Drawing.Point(206, 73)
        Me.PNL_OpenModel.Name = "PNL_OpenModel"
        Me.PNL_OpenModel.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_OpenModelBanner
        '
        Me.PNL_OpenModelBanner.Location = New System.Drawing.Point(206, 117)
        Me.PNL_OpenModelBanner.Name = "PNL_OpenModelBanner"
        Me.PNL_OpenModelBanner.Size = New System.Drawing.Size(120, 40)
        '
        'BTN_BrowseToFile
        '
        Me.BTN_BrowseToFile.Location = New System.Drawing.Point(206, 161)
        Me.BTN_BrowseToFile.Name = "BTN_BrowseToFile"
        Me.BTN_BrowseToFile.Size = New System.Drawing.Size(85, 25)
        Me.BTN_BrowseToFile.Text = "Browse To File"
        '
        'LBL_OtherFilesHeader
        '
        Me.LBL_OtherFilesHeader.Location = New System.Drawing.Point(206, 190)
        Me.LBL_OtherFilesHeader.Name = "LBL_OtherFilesHeader"
        Me.LBL_OtherFilesHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_OtherFilesHeader.Text = "Other Files Header"
        '
        'LLBL_File3
        '
        Me.LLBL_File3.Location = New System.Drawing.Point(206, 211)
        Me.LLBL_File3.Name = "LLBL_File3"
        Me.LLBL_File3.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_File3.Text = "File3"
        '
        'LLBL_File2
        '
        Me.LLBL_File2.Location = New System.Drawing.Point(206, 232)
        Me.LLBL_File2.Name = "LLBL_File2"
        Me.LLBL_File2.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_File2.Text = "File2"
        '
        'LBL_MyFilesHeader
        '
        Me.LBL_MyFilesHeader.Location = New System.Drawing.Point(206, 253)
        Me.LBL_MyFilesHeader.Name = "LBL_MyFilesHeader"
        Me.LBL_MyFilesHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_MyFilesHeader.Text = "My Files Header"
        '
        'LLBL_File1
        '
        Me.LLBL_File1.Location = New System.Drawing.Point(206, 274)
        Me.LLBL_File1.Name = "LLBL_File1"
        Me.LLBL_File1.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_File1.Text = "File1"
        '
        'LLBL_File5
        '
        Me.LLBL_File5.Location = New System.Drawing.Point(206, 295)
        Me.LLBL_File5.Name = "LLBL_File5"
        Me.LLBL_File5.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_File5.Text = "File5"
        '
        'LLBL_File4
        '
        Me.LLBL_File4.Location = New System.Drawing.Point(206, 316)
        Me.LLBL_File4.Name = "LLBL_File4"
        Me.LLBL_File4.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_File4.Text = "File4"
        '
        'BTN_ShowExamples
        '
        Me.BTN_ShowExamples.Location = New System.Drawing.Point(206, 337)
        Me.BTN_ShowExamples.Name = "BTN_ShowExamples"
        Me.BTN_ShowExamples.Size = New System.Drawing.Size(85, 25)
        Me.BTN_ShowExamples.Text = "Show Examples"
        '
        'PNL_GettingStarted
        '
        Me.PNL_GettingStarted.Location = New System.Drawing.Point(206, 366)
        Me.PNL_GettingStarted.Name = "PNL_GettingStarted"
        Me.PNL_GettingStarted.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_GettingStartedBanner
        '
        Me.PNL_GettingStartedBanner.Location = New System.Drawing.Point(206, 410)
        Me.PNL_GettingStartedBanner.Name = "PNL_GettingStartedBanner"
        Me.PNL_GettingStartedBanner.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_FastTrack
        '
        Me.PNL_FastTrack.Location = New System.Drawing.Point(206, 454)
        Me.PNL_FastTrack.Name = "PNL_FastTrack"
        Me.PNL_FastTrack.Size = New System.Drawing.Size(120, 40)
        '
        'LBL_WorkingFluidHeader
        '
        Me.LBL_WorkingFluidHeader.Location = New System.Drawing.Point(206, 498)
        Me.LBL_WorkingFluidHeader.Name = "LBL_WorkingFluidHeader"
        Me.LBL_WorkingFluidHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_WorkingFluidHeader.Text = "Working Fluid Header"
        '
        'LBL_ModelingPrefHeader
        '
        Me.LBL_ModelingPrefHeader.Location = New System.Drawing.Point(368, 8)
        Me.LBL_ModelingPrefHeader.Name = "LBL_ModelingPrefHeader"
        Me.LBL_ModelingPrefHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ModelingPrefHeader.Text = "Modeling Pref Header"
        '
        'PNL_FastTrackBanner
        '
        Me.PNL_FastTrackBanner.Location = New System.Drawing.Point(368, 29)
        Me.PNL_FastTrackBanner.Name = "PNL_FastTrackBanner"
        Me.PNL_FastTrackBanner.Size = New System.Drawing.Size(120, 40)
        '
        'OPT_RecentFluid
        '
        Me.OPT_RecentFluid.Location = New System.Drawing.Point(368, 73)
        Me.OPT_RecentFluid.Name = "OPT_RecentFluid"
        Me.OPT_RecentFluid.Size = New System.Drawing.Size(170, 18)
        Me.OPT_RecentFluid.Text = "Recent Fluid"
        '
        'LBL_FluidTemperature
        '
        Me.LBL_FluidTemperature.Location = New System.Drawing.Point(368, 95)
        Me.LBL_FluidTemperature.Name = "LBL_FluidTemperature"
        Me.LBL_FluidTemperature.Size = New System.Drawing.Size(150, 17)
        Me.LBL_FluidTemperature.Text = "Fluid Temperature"
        '
        'TXT_Temperature
        '
        Me.TXT_Temperature.Location = New System.Drawing.Point(368, 116)
        Me.TXT_Temperature.Name = "TXT_Temperature"
        Me.TXT_Temperature.Size = New System.Drawing.Size(100, 20)
        '
        'CHK_HeatTransfer
        '
        Me.CHK_HeatTransfer.Location = New System.Drawing.Point(368, 140)
        Me.CHK_HeatTransfer.Name = "CHK_HeatTransfer"
        Me.CHK_HeatTransfer.Size = New System.Drawing.Size(170, 18)
        Me.CHK_HeatTransfer.Text = "Heat Transfer"
        '
        'OPT_Water
        '
        Me.OPT_Water.Location = New System.Drawing.Point(368, 162)
        Me.OPT_Water.Name = "OPT_Water"
        Me.OPT_Water.Size = New System.Drawing.Size(170, 18)
        Me.OPT_Water.Text = "Water"
        '
        'CHK_SSL
        '
        Me.CHK_SSL.Location = New System.Drawing.Point(368, 184)
        Me.CHK_SSL.Name = "CHK_SSL"
        Me.CHK_SSL.Size = New System.Drawing.Size(170, 18)
        Me.CHK_SSL.Text = "&SSL (Settling Slurry Modeling)"
        '
        'CHK_GSC
        '
        Me.CHK_GSC.Location = New System.Drawing.Point(368, 206)
        Me.CHK_GSC.Name = "CHK_GSC"
        Me.CHK_GSC.Size = New System.Drawing.Size(170, 18)
        Me.CHK_GSC.Text = "&GSC (Goal Seek && Control)"
        '
        'CHK_XTS
        '
        Me.CHK_XTS.Location = New System.Drawing.Point(368, 228)
        Me.CHK_XTS.Name = "CHK_XTS"
        Me.CHK_XTS.Size = New System.Drawing.Size(170, 18)
        Me.CHK_XTS.Text = "&XTS (Extended Time Simulation)"
        '
        'LBL_ModulesHeader
        '
        Me.LBL_ModulesHeader.Location = New System.Drawing.Point(368, 250)
        Me.LBL_ModulesHeader.Name = "LBL_ModulesHeader"
        Me.LBL_ModulesHeader.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ModulesHeader.Text = "Modules Header"
        '
        'BTN_BuildModel
        '
        Me.BTN_BuildModel.Location = New System.Drawing.Point(368, 271)
        Me.BTN_BuildModel.Name = "BTN_BuildModel"
        Me.BTN_BuildModel.Size = New System.Drawing.Size(85, 25)
        Me.BTN_BuildModel.Text = "Build Model"
        '
        'BTN_GoToWorkspace
        '
        Me.BTN_GoToWorkspace.Location = New System.Drawing.Point(368, 300)
        Me.BTN_GoToWorkspace.Name = "BTN_GoToWorkspace"
        Me.BTN_GoToWorkspace.Size = New System.Drawing.Size(85, 25)
        Me.BTN_GoToWorkspace.Text = "Go To Workspace"
        '
        'CHK_DontShowAgain
        '
        Me.CHK_DontShowAgain.Location = New System.Drawing.Point(368, 329)
        Me.CHK_DontShowAgain.Name = "CHK_DontShowAgain"
        Me.CHK_DontShowAgain.Size = New System.Drawing.Size(170, 18)
        Me.CHK_DontShowAgain.Text = "Dont Show Again"
        '
        'CHK_UpdateOutputControl
        '
        Me.CHK_UpdateOutputControl.Location = New System.Drawing.Point(368, 351)
        Me.CHK_UpdateOutputControl.Name = "CHK_UpdateOutputControl"
        Me.CHK_UpdateOutputControl.Size = New System.Drawing.Size(170, 18)
        Me.CHK_UpdateOutputControl.Text = "Update Output Control"
        '
        'OPT_NoFluid
        '
        Me.OPT_NoFluid.Location = New System.Drawing.Point(368, 373)
        Me.OPT_NoFluid.Name = "OPT_NoFluid"
        Me.OPT_NoFluid.Size = New System.Drawing.Size(170, 18)
        Me.OPT_NoFluid.Text = "No Fluid"
        '
        'CMB_RecentFluids
        '
        Me.CMB_RecentFluids.Location = New System.Drawing.Point(368, 395)
        Me.CMB_RecentFluids.Name = "CMB_RecentFluids"
        Me.CMB_RecentFluids.Size = New System.Drawing.Size(150, 21)
        '
        'CMB_TemperatureUnits
        '
        Me.CMB_TemperatureUnits.Location = New System.Drawing.Point(368, 420)
        Me.CMB_TemperatureUnits.Name = "CMB_TemperatureUnits"
        Me.CMB_TemperatureUnits.Size = New System.Drawing.Size(100, 21)
        '
        'PNL_FastTrackContainer
        '
        Me.PNL_FastTrackContainer.Location = New System.Drawing.Point(368, 445)
        Me.PNL_FastTrackContainer.Name = "PNL_FastTrackContainer"
        Me.PNL_FastTrackContainer.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_GettingStartedContainer
        '
        Me.PNL_GettingStartedContainer.Location = New System.Drawing.Point(550, 8)
        Me.PNL_GettingStartedContainer.Name = "PNL_GettingStartedContainer"
        Me.PNL_GettingStartedContainer.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_OpenModelContainer
        '
        Me.PNL_OpenModelContainer.Location = New System.Drawing.Point(550, 52)
        Me.PNL_OpenModelContainer.Name = "PNL_OpenModelContainer"
        Me.PNL_OpenModelContainer.Size = New System.Drawing.Size(120, 40)
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(550, 96)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        '
        'LBL_XTS
        '
        Me.LBL_XTS.Location = New System.Drawing.Point(550, 132)
        Me.LBL_XTS.Name = "LBL_XTS"
        Me.LBL_XTS.Size = New System.Drawing.Size(150, 17)
        Me.LBL_XTS.Text = "XTS"
        '
        'LBL_SSL
        '
        Me.LBL_SSL.Location = New System.Drawing.Point(550, 153)
        Me.LBL_SSL.Name = "LBL_SSL"
        Me.LBL_SSL.Size = New System.Drawing.Size(150, 17)
        Me.LBL_SSL.Text = "SSL"
        '
        'LBL_GSC
        '
        Me.LBL_GSC.Location = New System.Drawing.Point(550, 174)
        Me.LBL_GSC.Name = "LBL_GSC"
        Me.LBL_GSC.Size = New System.Drawing.Size(150, 17)
        Me.LBL_GSC.Text = "GSC"
        '
        'PNL_Actions
        '
        Me.PNL_Actions.Location = New System.Drawing.Point(550, 195)
        Me.PNL_Actions.Name = "PNL_Actions"
        Me.PNL_Actions.Size = New System.Drawing.Size(120, 40)
        '
        'LBL_ANS
        '
        Me.LBL_ANS.Location = New System.Drawing.Point(550, 239)
        Me.LBL_ANS.Name = "LBL_ANS"
        Me.LBL_ANS.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ANS.Text = "ANS"
        '
        'CHK_ANS
        '
        Me.CHK_ANS.Location = New System.Drawing.Point(550, 260)
        Me.CHK_ANS.Name = "CHK_ANS"
        Me.CHK_ANS.Size = New System.Drawing.Size(170, 18)
        Me.CHK_ANS.Text = "&ANS (Automated Network Sizing)"
        '
        'LBL_APS
        '
        Me.LBL_APS.Location = New System.Drawing.Point(550, 282)
        Me.LBL_APS.Name = "LBL_APS"
        Me.LBL_APS.Size = New System.Drawing.Size(150, 17)
        Me.LBL_APS.Text = "APS"
        '
        'CHK_APS
        '
        Me.CHK_APS.Location = New System.Drawing.Point(550, 303)
        Me.CHK_APS.Name = "CHK_APS"
        Me.CHK_APS.Size = New System.Drawing.Size(170, 18)
        Me.CHK_APS.Text = "&APS (Automated Pipeline Sizing)"
        '
        'LBL_StudentVersion
        '
        Me.LBL_StudentVersion.Location = New System.Drawing.Point(550, 325)
        Me.LBL_StudentVersion.Name = "LBL_StudentVersion"
        Me.LBL_StudentVersion.Size = New System.Drawing.Size(150, 17)
        Me.LBL_StudentVersion.Text = "Student Version"
        '
        'CHK_PFA
        '
        Me.CHK_PFA.Location = New System.Drawing.Point(550, 346)
        Me.CHK_PFA.Name = "CHK_PFA"
        Me.CHK_PFA.Size = New System.Drawing.Size(170, 18)
        Me.CHK_PFA.Text = "&PFA (Pulsation Frequency Analysis)"
        '
        'LBL_PFA
        '
        Me.LBL_PFA.Location = New System.Drawing.Point(550, 368)
        Me.LBL_PFA.Name = "LBL_PFA"
        Me.LBL_PFA.Size = New System.Drawing.Size(150, 17)
        Me.LBL_PFA.Text = "PFA"
        '
        'PNL_ModelingPrefContainer
        '
        Me.PNL_ModelingPrefContainer.Location = New System.Drawing.Point(550, 389)
        Me.PNL_ModelingPrefContainer.Name = "PNL_ModelingPrefContainer"
        Me.PNL_ModelingPrefContainer.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_ModelingPrefPanelBanner
        '
        Me.PNL_ModelingPrefPanelBanner.Location = New System.Drawing.Point(550, 433)
        Me.PNL_ModelingPrefPanelBanner.Name = "PNL_ModelingPrefPanelBanner"
        Me.PNL_ModelingPrefPanelBanner.Size = New System.Drawing.Size(120, 40)
        '
        'PNL_ModelingPref
        '
        Me.PNL_ModelingPref.Location = New System.Drawing.Point(550, 477)
        Me.PNL_ModelingPref.Name = "PNL_ModelingPref"
        Me.PNL_ModelingPref.Size = New System.Drawing.Size(120, 40)
        '
        'BTN_Discard
        '
        Me.BTN_Discard.Location = New System.Drawing.Point(732, 8)
        Me.BTN_Discard.Name = "BTN_Discard"
        Me.BTN_Discard.Size = New System.Drawing.Size(85, 25)
        Me.BTN_Discard.Text = "Discard"
        '
        'NavBarControl1
        '
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupLanguage)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupWorkspace)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupNFPA)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupPipeMaterial)
        Me.NavBarControl1.Controls.Add(Me.NavBarGroupUnits)
        Me.NavBarControl1.Groups.AddRange(New DevExpress.XtraNavBar.NavBarGroup() {Me.NavBarWorkspace, Me.NavBarNFPA, Me.NavBarPipeMaterial, Me.NavBarUnits, Me.NavBarLanguage})
        Me.NavBarControl1.Location = New System.Drawing.Point(829, 8)
        Me.NavBarControl1.Name = "NavBarControl1"
        Me.NavBarControl1.Size = New System.Drawing.Size(710, 637)
        '
        'NavBarUnits
        '
        Me.NavBarUnits.ControlContainer = Me.NavBarGroupUnits
        Me.NavBarUnits.GroupClientHeight = 390
        Me.NavBarUnits.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarUnits.Name = "NavBarUnits"
        '
        'NavBarGroupUnits
        '
        Me.NavBarGroupUnits.Controls.Add(Me.FRM_UnitSystem)
        Me.NavBarGroupUnits.Controls.Add(Me.FRM_UnitFilter)
        Me.NavBarGroupUnits.Controls.Add(Me.BTN_ShowSampleUnit)
        Me.NavBarGroupUnits.Controls.Add(Me.PNL_SampleUnits)
        Me.NavBarGroupUnits.Controls.Add(Me.CHK_UnitCompressedAir)
        Me.NavBarGroupUnits.Controls.Add(Me.BTN_LoadUnitCSV)
        Me.NavBarGroupUnits.Location = New System.Drawing.Point(236, 8)
        Me.NavBarGroupUnits.Name = "NavBarGroupUnits"
        Me.NavBarGroupUnits.Size = New System.Drawing.Size(466, 390)
        '
        'NavBarLanguage
        '
        Me.NavBarLanguage.ControlContainer = Me.NavBarGroupLanguage
        Me.NavBarLanguage.GroupClientHeight = 134
        Me.NavBarLanguage.GroupStyle = DevExpress.XtraNavBar.NavBarGroupStyle.ControlContainer
        Me.NavBarLanguage.Name = "NavBarLanguage"
        '
        'LLBL_NewFeatures
        '
        Me.LLBL_NewFeatures.Location = New System.Drawing.Point(1551, 8)
        Me.LLBL_NewFeatures.Name = "LLBL_NewFeatures"
        Me.LLBL_NewFeatures.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_NewFeatures.Text = "New Features"
        '
        'LLBL_OutdatedVersion
        '
        Me.LLBL_OutdatedVersion.Location = New System.Drawing.Point(1551, 29)
        Me.LLBL_OutdatedVersion.Name = "LLBL_OutdatedVersion"
        Me.LLBL_OutdatedVersion.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_OutdatedVersion.Text = "Outdated Version"
        '
        'LBL_LearningCenter
        '
        Me.LBL_LearningCenter.Location = New System.Drawing.Point(1551, 50)
        Me.LBL_LearningCenter.Name = "LBL_LearningCenter"
        Me.LBL_LearningCenter.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LearningCenter.Text = "Learning Center"
        '
        'LBL_VerHdngInstalled
        '
        Me.LBL_VerHdngInstalled.Location = New System.Drawing.Point(1551, 71)
        Me.LBL_VerHdngInstalled.Name = "LBL_VerHdngInstalled"
        Me.LBL_VerHdngInstalled.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerHdngInstalled.Text = "Ver Hdng Installed"
        '
        'LLBL_Subscriptions
        '
        Me.LLBL_Subscriptions.Location = New System.Drawing.Point(1551, 92)
        Me.LLBL_Subscriptions.Name = "LLBL_Subscriptions"
        Me.LLBL_Subscriptions.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_Subscriptions.Text = "Subscriptions"
        '
        'LLBL_ReleaseNotes
        '
        Me.LLBL_ReleaseNotes.Location = New System.Drawing.Point(1551, 113)
        Me.LLBL_ReleaseNotes.Name = "LLBL_ReleaseNotes"
        Me.LLBL_ReleaseNotes.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_ReleaseNotes.Text = "Release Notes"
        '
        'LBL_LatestRelease
        '
        Me.LBL_LatestRelease.Location = New System.Drawing.Point(1551, 134)
        Me.LBL_LatestRelease.Name = "LBL_LatestRelease"
        Me.LBL_LatestRelease.Size = New System.Drawing.Size(150, 17)
        Me.LBL_LatestRelease.Text = "Latest Release"
        '
        'LLBL_VideoTutorials
        '
        Me.LLBL_VideoTutorials.Location = New System.Drawing.Point(1551, 155)
        Me.LLBL_VideoTutorials.Name = "LLBL_VideoTutorials"
        Me.LLBL_VideoTutorials.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_VideoTutorials.Text = "Video Tutorials"
        '
        'LLBL_TrainingSeminars
        '
        Me.LLBL_TrainingSeminars.Location = New System.Drawing.Point(1551, 176)
        Me.LLBL_TrainingSeminars.Name = "LLBL_TrainingSeminars"
        Me.LLBL_TrainingSeminars.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_TrainingSeminars.Text = "Training Seminars"
        '
        'LLBL_TipsAndTricks
        '
        Me.LLBL_TipsAndTricks.Location = New System.Drawing.Point(1551, 197)
        Me.LLBL_TipsAndTricks.Name = "LLBL_TipsAndTricks"
        Me.LLBL_TipsAndTricks.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_TipsAndTricks.Text = "Tips And Tricks"
        '
        'LLBL_CaseStudies
        '
        Me.LLBL_CaseStudies.Location = New System.Drawing.Point(1551, 218)
        Me.LLBL_CaseStudies.Name = "LLBL_CaseStudies"
        Me.LLBL_CaseStudies.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_CaseStudies.Text = "Case Studies"
        '
        'LLBL_Webinars
        '
        Me.LLBL_Webinars.Location = New System.Drawing.Point(1551, 239)
        Me.LLBL_Webinars.Name = "LLBL_Webinars"
        Me.LLBL_Webinars.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_Webinars.Text = "Webinars"
        '
        'LBL_QuickStartGuide
        '
        Me.LBL_QuickStartGuide.Location = New System.Drawing.Point(1551, 260)
        Me.LBL_QuickStartGuide.Name = "LBL_QuickStartGuide"
        Me.LBL_QuickStartGuide.Size = New System.Drawing.Size(150, 17)
        Me.LBL_QuickStartGuide.Text = "Quick Start Guide"
        '
        'LBL_QSVideo
        '
        Me.LBL_QSVideo.Location = New System.Drawing.Point(1551, 281)
        Me.LBL_QSVideo.Name = "LBL_QSVideo"
        Me.LBL_QSVideo.Size = New System.Drawing.Size(150, 17)
        Me.LBL_QSVideo.Text = "QSVideo"
        '
        'LBL_ExampleHelpFile
        '
        Me.LBL_ExampleHelpFile.Location = New System.Drawing.Point(1551, 302)
        Me.LBL_ExampleHelpFile.Name = "LBL_ExampleHelpFile"
        Me.LBL_ExampleHelpFile.Size = New System.Drawing.Size(150, 17)
        Me.LBL_ExampleHelpFile.Text = "Example Help File"
        '
        'LLBL_QuickStartEnglish
        '
        Me.LLBL_QuickStartEnglish.Location = New System.Drawing.Point(1551, 323)
        Me.LLBL_QuickStartEnglish.Name = "LLBL_QuickStartEnglish"
        Me.LLBL_QuickStartEnglish.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_QuickStartEnglish.Text = "Quick Start English"
        '
        'LLBL_ExamplesMetric
        '
        Me.LLBL_ExamplesMetric.Location = New System.Drawing.Point(1551, 344)
        Me.LLBL_ExamplesMetric.Name = "LLBL_ExamplesMetric"
        Me.LLBL_ExamplesMetric.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_ExamplesMetric.Text = "Examples Metric"
        '
        'LLBL_ExamplesUS
        '
        Me.LLBL_ExamplesUS.Location = New System.Drawing.Point(1551, 365)
        Me.LLBL_ExamplesUS.Name = "LLBL_ExamplesUS"
        Me.LLBL_ExamplesUS.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_ExamplesUS.Text = "Examples US"
        '
        'LLBL_QSVideo
        '
        Me.LLBL_QSVideo.Location = New System.Drawing.Point(1551, 386)
        Me.LLBL_QSVideo.Name = "LLBL_QSVideo"
        Me.LLBL_QSVideo.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_QSVideo.Text = "QSVideo"
        '
        'LLBL_QuickStartSI
        '
        Me.LLBL_QuickStartSI.Location = New System.Drawing.Point(1551, 407)
        Me.LLBL_QuickStartSI.Name = "LLBL_QuickStartSI"
        Me.LLBL_QuickStartSI.Size = New System.Drawing.Size(150, 17)
        Me.LLBL_QuickStartSI.Text = "Quick Start SI"
        '
        'LBL_CurrentVersion
        '
        Me.LBL_CurrentVersion.Location = New System.Drawing.Point(1551, 428)
        Me.LBL_CurrentVersion.Name = "LBL_CurrentVersion"
        Me.LBL_CurrentVersion.Size = New System.Drawing.Size(150, 17)
        Me.LBL_CurrentVersion.Text = "Current Version"
        '
        'LBL_VerHdngLatest
        '
        Me.LBL_VerHdngLatest.Location = New System.Drawing.Point(1551, 449)
        Me.LBL_VerHdngLatest.Name = "LBL_VerHdngLatest"
        Me.LBL_VerHdngLatest.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerHdngLatest.Text = "Ver Hdng Latest"
        '
        'LBL_VerLatestBuild
        '
        Me.LBL_VerLatestBuild.Location = New System.Drawing.Point(1551, 470)
        Me.LBL_VerLatestBuild.Name = "LBL_VerLatestBuild"
        Me.LBL_VerLatestBuild.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerLatestBuild.Text = "Ver Latest Build"
        '
        'LBL_VerLatestRelease
        '
        Me.LBL_VerLatestRelease.Location = New System.Drawing.Point(1551, 491)
        Me.LBL_VerLatestRelease.Name = "LBL_VerLatestRelease"
        Me.LBL_VerLatestRelease.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerLatestRelease.Text = "Ver Latest Release"
        '
        'LBL_VerInstalledBuild
        '
        Me.LBL_VerInstalledBuild.Location = New System.Drawing.Point(1713, 8)
        Me.LBL_VerInstalledBuild.Name = "LBL_VerInstalledBuild"
        Me.LBL_VerInstalledBuild.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerInstalledBuild.Text = "Ver Installed Build"
        '
        'LBL_VerInstalledRelease
        '
        Me.LBL_VerInstalledRelease.Location = New System.Drawing.Point(1713, 29)
        Me.LBL_VerInstalledRelease.Name = "LBL_VerInstalledRelease"
        Me.LBL_VerInstalledRelease.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerInstalledRelease.Text = "Ver Installed Release"
        '
        'LBL_VerHdngBuild
        '
        Me.LBL_VerHdngBuild.Location = New System.Drawing.Point(1713, 50)
        Me.LBL_VerHdngBuild.Name = "LBL_VerHdngBuild"
        Me.LBL_VerHdngBuild.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerHdngBuild.Text = "Ver Hdng Build"
        '
        'LBL_VerHdngRelease
        '
        Me.LBL_VerHdngRelease.Location = New System.Drawing.Point(1713, 71)
        Me.LBL_VerHdngRelease.Name = "LBL_VerHdngRelease"
        Me.LBL_VerHdngRelease.Size = New System.Drawing.Size(150, 17)
        Me.LBL_VerHdngRelease.Text = "Ver Hdng Release"
        '
        'BTN_RetryNotifications
        '
        Me.BTN_RetryNotifications.Location = New System.Drawing.Point(1713, 92)
        Me.BTN_RetryNotifications.Name = "BTN_RetryNotifications"
        Me.BTN_RetryNotifications.Size = New System.Drawing.Size(85, 25)
        Me.BTN_RetryNotifications.Text = "Retry Notifications"
        '
        'StartupControl_Form
        '
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1000, 655)
        Me.Controls.Add(Me.FRM_InitialValues)
        Me.Controls.Add(Me.FRM_Configuration)
        Me.Controls.Add(Me.BTN_Modify)
        Me.Controls.Add(Me.BTN_RememberPreferences)
        Me.Controls.Add(Me.LBL_SettingsAppConfig)
        Me.Controls.Add(Me.CMB_PressureUnits)
        Me.Controls.Add(Me.TXT_Pressure)
        Me.Controls.Add(Me.LBL_FluidPressure)
        Me.Controls.Add(Me.LBL_ModelPrefSummary)
        Me.Controls.Add(Me.pnlAlert)
        Me.Controls.Add(Me.LBL_PulsePak)
        Me.Controls.Add(Me.PNL_Banner)
        Me.Controls.Add(Me.PNL_OpenModel)
        Me.Controls.Add(Me.PNL_OpenModelBanner)
        Me.Controls.Add(Me.BTN_BrowseToFile)
        Me.Controls.Add(Me.LBL_OtherFilesHeader)
        Me.Controls.Add(Me.LLBL_File3)
        Me.Controls.Add(Me.LLBL_File2)
        Me.Controls.Add(Me.LBL_MyFilesHeader)
        Me.Controls.Add(Me.LLBL_File1)
        Me.Controls.Add(Me.LLBL_File5)
        Me.Controls.Add(Me.LLBL_File4)
        Me.Controls.Add(Me.BTN_ShowExamples)
        Me.Controls.Add(Me.PNL_GettingStarted)
        Me.Controls.Add(Me.PNL_GettingStartedBanner)
        Me.Controls.Add(Me.PNL_FastTrack)
        Me.Controls.Add(Me.LBL_WorkingFluidHeader)
        Me.Controls.Add(Me.LBL_ModelingPrefHeader)
        Me.Controls.Add(Me.PNL_FastTrackBanner)
        Me.Controls.Add(Me.OPT_RecentFluid)
        Me.Controls.Add(Me.LBL_FluidTemperature)
        Me.Controls.Add(Me.TXT_Temperature)
        Me.Controls.Add(Me.CHK_HeatTransfer)
        Me.Controls.Add(Me.OPT_Water)
        Me.Controls.Add(Me.CHK_SSL)
        Me.Controls.Add(Me.CHK_GSC)
        Me.Controls.Add(Me.CHK_XTS)
        Me.Controls.Add(Me.LBL_ModulesHeader)
        Me.Controls.Add(Me.BTN_BuildModel)
        Me.Controls.Add(Me.BTN_GoToWorkspace)
        Me.Controls.Add(Me.CHK_DontShowAgain)
        Me.Controls.Add(Me.CHK_UpdateOutputControl)
        Me.Controls.Add(Me.OPT_NoFluid)
        Me.Controls.Add(Me.CMB_RecentFluids)
        Me.Controls.Add(Me.CMB_TemperatureUnits)
        Me.Controls.Add(Me.PNL_FastTrackContainer)
        Me.Controls.Add(Me.PNL_GettingStartedContainer)
        Me.Controls.Add(Me.PNL_OpenModelContainer)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LBL_XTS)
        Me.Controls.Add(Me.LBL_SSL)
        Me.Controls.Add(Me.LBL_GSC)
        Me.Controls.Add(Me.PNL_Actions)
        Me.Controls.Add(Me.LBL_ANS)
        Me.Controls.Add(Me.CHK_ANS)
        Me.Controls.Add(Me.LBL_APS)
        Me.Controls.Add(Me.CHK_APS)
        Me.Controls.Add(Me.LBL_StudentVersion)
        Me.Controls.Add(Me.CHK_PFA)
        Me.Controls.Add(Me.LBL_PFA)
        Me.Controls.Add(Me.PNL_ModelingPrefContainer)
        Me.Controls.Add(Me.PNL_ModelingPrefPanelBanner)
        Me.Controls.Add(Me.PNL_ModelingPref)
        Me.Controls.Add(Me.BTN_Discard)
        Me.Controls.Add(Me.NavBarControl1)
        Me.Controls.Add(Me.LLBL_NewFeatures)
        Me.Controls.Add(Me.LLBL_OutdatedVersion)
        Me.Controls.Add(Me.LBL_LearningCenter)
        Me.Controls.Add(Me.LBL_VerHdngInstalled)
        Me.Controls.Add(Me.LLBL_Subscriptions)
        Me.Controls.Add(Me.LLBL_ReleaseNotes)
        Me.Controls.Add(Me.LBL_LatestRelease)
        Me.Controls.Add(Me.LLBL_VideoTutorials)
        Me.Controls.Add(Me.LLBL_TrainingSeminars)
        Me.Controls.Add(Me.LLBL_TipsAndTricks)
        Me.Controls.Add(Me.LLBL_CaseStudies)
        Me.Controls.Add(Me.LLBL_Webinars)
        Me.Controls.Add(Me.LBL_QuickStartGuide)
        Me.Controls.Add(Me.LBL_QSVideo)
        Me.Controls.Add(Me.LBL_ExampleHelpFile)
        Me.Controls.Add(Me.LLBL_QuickStartEnglish)
        Me.Controls.Add(Me.LLBL_ExamplesMetric)
        Me.Controls.Add(Me.LLBL_ExamplesUS)
        Me.Controls.Add(Me.LLBL_QSVideo)
        Me.Controls.Add(Me.LLBL_QuickStartSI)
        Me.Controls.Add(Me.LBL_CurrentVersion)
        Me.Controls.Add(Me.LBL_VerHdngLatest)
        Me.Controls.Add(Me.LBL_VerLatestBuild)
        Me.Controls.Add(Me.LBL_VerLatestRelease)
        Me.Controls.Add(Me.LBL_VerInstalledBuild)
        Me.Controls.Add(Me.LBL_VerInstalledRelease)
        Me.Controls.Add(Me.LBL_VerHdngBuild)
        Me.Controls.Add(Me.LBL_VerHdngRelease)
        Me.Controls.Add(Me.BTN_RetryNotifications)
        Me.Name = "StartupControl_Form"
        CType(Me.picAlert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.NavBarGroupUnits.ResumeLayout(False)
        Me.pnlAlert.ResumeLayout(False)
        Me.NavBarGroupPipeMaterial.ResumeLayout(False)
        Me.PNL_SampleUnits.ResumeLayout(False)
        Me.FRM_PipeDrawingMode.ResumeLayout(False)
        Me.FRM_Configuration.ResumeLayout(False)
        Me.FRM_InitialValues.ResumeLayout(False)
        Me.NavBarGroupNFPA.ResumeLayout(False)
        Me.NavBarGroupWorkspace.ResumeLayout(False)
        Me.NavBarGroupLanguage.ResumeLayout(False)
        Me.FRM_UnitIndustry.ResumeLayout(False)
        Me.FRM_UnitFilter.ResumeLayout(False)
        Me.FRM_UnitSystem.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

End Class
