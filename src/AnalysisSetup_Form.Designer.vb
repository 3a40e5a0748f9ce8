Partial Class AnalysisSetup_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PNL_SectionSpace = New System.Windows.Forms.Panel()
        Me.PNL_SectionUCSpace = New System.Windows.Forms.Panel()
        Me.PNL_NavSeparator = New System.Windows.Forms.Panel()
        Me.PNL_Title = New System.Windows.Forms.Panel()
        Me.LBL_Title = New System.Windows.Forms.Label()
        Me.AccordionControl = New DevExpress.XtraBars.Navigation.AccordionControl()
        Me.GRP_Modules = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Modules = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_FluidProperties = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Fluid = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Viscosity = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_HeatTransfer = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_MultiFluid = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_LaminarCorrections = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SlurryModel = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SlurryCarrier = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SlurrySolids = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SlurryDefinition = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_PipesJunctions = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_PipeJcts = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_PFA = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_PFA = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_PDSettings = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_PipeSectioning = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Sectioning = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_OutputStations = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_OutputJcts = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_SolutionUtilities = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_ParametricStudy = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_ThermalLink = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_TransientControl = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_TransientDuration = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Cavitation = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_TransientFriction = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_TransientCheckpoint = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_GSC = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_GSCVars = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_GSCGoals = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_GSCNumericalCtrls = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_Forces = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Forces = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_SteadySolControl = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SolutionMethod = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Tolerance = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Iterations = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_PressureTemperatureLimits = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_TransientInitiation = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_EnvironmentalProperties = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_EnvironmentalProps = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_Cost = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Cost = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_ANS = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_SizingSummary = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.GRP_Misc = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_NFPA = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_ArtificialTransient = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_Threading = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_HeatTransferSectioning = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_AdvancedParams = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.ACC_TransientAdvancedParams = New DevExpress.XtraBars.Navigation.AccordionControlElement()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.CheckEdit1 = New DevExpress.XtraEditors.CheckEdit()
        Me.PNL_AnalysisSetup = New System.Windows.Forms.Panel()
        Me.PNL_Footer = New System.Windows.Forms.Panel()
        Me.PNL_AutoTransfer = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TOG_AutoTransfer = New DevExpress.XtraEditors.ToggleSwitch()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LBL_ReadOnly = New System.Windows.Forms.Label()
        Me.CHK_AdvancedOptions = New System.Windows.Forms.CheckBox()
        Me.PIC_AdvancedOptions = New System.Windows.Forms.PictureBox()
        Me.BTN_CollapseExpand = New System.Windows.Forms.Button()
        Me.PIC_FormGrip = New System.Windows.Forms.PictureBox()
        Me.BTN_Help = New System.Windows.Forms.Button()
        Me.BTN_SameAsParent = New AFTButtonSplit()
        Me.mSameAsParent = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mSimMode = New System.Windows.Forms.ToolStripMenuItem()
        Me.mArrowSteadySolution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMOCSteadySolution = New System.Windows.Forms.ToolStripMenuItem()
        Me.mFluid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mEnvProps = New System.Windows.Forms.ToolStripMenuItem()
        Me.mPulsation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mSectioning = New System.Windows.Forms.ToolStripMenuItem()
        Me.mMOCTransient = New System.Windows.Forms.ToolStripMenuItem()
        Me.mForces = New System.Windows.Forms.ToolStripMenuItem()
        Me.mAdvancedParams = New System.Windows.Forms.ToolStripMenuItem()
        Me.BTN_OK = New System.Windows.Forms.Button()
        Me.PNL_FooterSeparator = New System.Windows.Forms.Panel()
        Me.BTN_Cancel = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Vanilla = New System.Windows.Forms.ToolStripMenuItem()
        Me.GSC = New System.Windows.Forms.ToolStripMenuItem()
        Me.XTS = New System.Windows.Forms.ToolStripMenuItem()
        Me.SSL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ANS = New System.Windows.Forms.ToolStripMenuItem()
        Me.PFA = New System.Windows.Forms.ToolStripMenuItem()
        Me.TIM_Highlight = New System.Windows.Forms.Timer(Me.components)
        Me.PAGE_General = New DevExpress.XtraBars.Navigation.NavigationPage()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.TIM_RefreshStatus = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        Me.PNL_SectionSpace.SuspendLayout()
        Me.PNL_Title.SuspendLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_AnalysisSetup.SuspendLayout()
        Me.PNL_Footer.SuspendLayout()
        Me.PNL_AutoTransfer.SuspendLayout()
        CType(Me.TOG_AutoTransfer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_AdvancedOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mSameAsParent.SuspendLayout()
        Me.menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PNL_SectionSpace)
        Me.Panel1.Controls.Add(Me.AccordionControl)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Controls.Add(Me.CheckEdit1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1007, 574)
        Me.Panel1.TabIndex = 0
        '
        'PNL_SectionSpace
        '
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_SectionUCSpace)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_NavSeparator)
        Me.PNL_SectionSpace.Controls.Add(Me.PNL_Title)
        Me.PNL_SectionSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionSpace.Location = New System.Drawing.Point(222, 0)
        Me.PNL_SectionSpace.Name = "PNL_SectionSpace"
        Me.PNL_SectionSpace.Size = New System.Drawing.Size(785, 574)
        Me.PNL_SectionSpace.TabIndex = 2
        '
        'PNL_SectionUCSpace
        '
        Me.PNL_SectionUCSpace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_SectionUCSpace.Location = New System.Drawing.Point(2, 38)
        Me.PNL_SectionUCSpace.Name = "PNL_SectionUCSpace"
        Me.PNL_SectionUCSpace.Size = New System.Drawing.Size(783, 536)
        Me.PNL_SectionUCSpace.TabIndex = 8
        '
        'PNL_NavSeparator
        '
        Me.PNL_NavSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_NavSeparator.Dock = System.Windows.Forms.DockStyle.Left
        Me.PNL_NavSeparator.Location = New System.Drawing.Point(0, 38)
        Me.PNL_NavSeparator.Name = "PNL_NavSeparator"
        Me.PNL_NavSeparator.Size = New System.Drawing.Size(2, 536)
        Me.PNL_NavSeparator.TabIndex = 7
        '
        'PNL_Title
        '
        Me.PNL_Title.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Title.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_Title.Controls.Add(Me.LBL_Title)
        Me.PNL_Title.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_Title.Location = New System.Drawing.Point(0, 0)
        Me.PNL_Title.Name = "PNL_Title"
        Me.PNL_Title.Size = New System.Drawing.Size(785, 38)
        Me.PNL_Title.TabIndex = 1
        '
        'LBL_Title
        '
        Me.LBL_Title.AutoSize = True
        Me.LBL_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Title.Location = New System.Drawing.Point(7, 12)
        Me.LBL_Title.Name = "LBL_Title"
        Me.LBL_Title.Size = New System.Drawing.Size(110, 13)
        Me.LBL_Title.TabIndex = 0
        Me.LBL_Title.Text = "Section Title Here"
        '
        'AccordionControl
        '
        Me.AccordionControl.AnimationType = DevExpress.XtraBars.Navigation.AnimationType.None
        Me.AccordionControl.Appearance.AccordionControl.BorderColor = System.Drawing.Color.Black
        Me.AccordionControl.Appearance.AccordionControl.Options.UseBorderColor = True
        Me.AccordionControl.DistanceBetweenRootGroups = 2
        Me.AccordionControl.Dock = System.Windows.Forms.DockStyle.Left
        Me.AccordionControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.GRP_Modules, Me.GRP_FluidProperties, Me.GRP_PipesJunctions, Me.GRP_PFA, Me.GRP_PipeSectioning, Me.GRP_TransientControl, Me.GRP_GSC, Me.GRP_Forces, Me.GRP_SolutionUtilities, Me.GRP_SteadySolControl, Me.GRP_EnvironmentalProperties, Me.GRP_Cost, Me.GRP_ANS, Me.GRP_Misc})
        Me.AccordionControl.ExpandGroupOnHeaderClick = False
        Me.AccordionControl.ExpandItemOnHeaderClick = False
        Me.AccordionControl.GroupHeight = 30
        Me.AccordionControl.ItemHeight = 25
        Me.AccordionControl.Location = New System.Drawing.Point(0, 0)
        Me.AccordionControl.LookAndFeel.UseDefaultLookAndFeel = False
        Me.AccordionControl.Name = "AccordionControl"
        Me.AccordionControl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AccordionControl.ScrollBarMode = DevExpress.XtraBars.Navigation.ScrollBarMode.Auto
        Me.AccordionControl.Size = New System.Drawing.Size(222, 574)
        Me.AccordionControl.TabIndex = 0
        '
        'GRP_Modules
        '
        Me.GRP_Modules.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Modules.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_Modules.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Modules})
        Me.GRP_Modules.Expanded = True
        Me.GRP_Modules.Name = "GRP_Modules"
        Me.GRP_Modules.Text = "Modules"
        '
        'ACC_Modules
        '
        Me.ACC_Modules.Name = "ACC_Modules"
        Me.ACC_Modules.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Modules.Text = "Modules"
        '
        'GRP_FluidProperties
        '
        Me.GRP_FluidProperties.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_FluidProperties.Appearance.Normal.BorderColor = System.Drawing.Color.Black
        Me.GRP_FluidProperties.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_FluidProperties.Appearance.Normal.Options.UseBorderColor = True
        Me.GRP_FluidProperties.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Fluid, Me.ACC_Viscosity, Me.ACC_HeatTransfer, Me.ACC_MultiFluid, Me.ACC_LaminarCorrections, Me.ACC_SlurryModel, Me.ACC_SlurryCarrier, Me.ACC_SlurrySolids, Me.ACC_SlurryDefinition})
        Me.GRP_FluidProperties.Expanded = True
        Me.GRP_FluidProperties.Name = "GRP_FluidProperties"
        Me.GRP_FluidProperties.Text = "Fluid Properties"
        '
        'ACC_Fluid
        '
        Me.ACC_Fluid.Name = "ACC_Fluid"
        Me.ACC_Fluid.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Fluid.Text = "Fluid"
        '
        'ACC_Viscosity
        '
        Me.ACC_Viscosity.Name = "ACC_Viscosity"
        Me.ACC_Viscosity.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Viscosity.Text = "Viscosity Model"
        '
        'ACC_HeatTransfer
        '
        Me.ACC_HeatTransfer.Name = "ACC_HeatTransfer"
        Me.ACC_HeatTransfer.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_HeatTransfer.Text = "Heat Transfer/Variable Fluids"
        '
        'ACC_MultiFluid
        '
        Me.ACC_MultiFluid.Name = "ACC_MultiFluid"
        Me.ACC_MultiFluid.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_MultiFluid.Text = "Variable Fluids"
        '
        'ACC_LaminarCorrections
        '
        Me.ACC_LaminarCorrections.Name = "ACC_LaminarCorrections"
        Me.ACC_LaminarCorrections.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_LaminarCorrections.Text = "Laminar and Non-Newtonian Corrections"
        '
        'ACC_SlurryModel
        '
        Me.ACC_SlurryModel.Name = "ACC_SlurryModel"
        Me.ACC_SlurryModel.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SlurryModel.Text = "Slurry Model"
        '
        'ACC_SlurryCarrier
        '
        Me.ACC_SlurryCarrier.Name = "ACC_SlurryCarrier"
        Me.ACC_SlurryCarrier.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SlurryCarrier.Text = "Carrier Fluid"
        '
        'ACC_SlurrySolids
        '
        Me.ACC_SlurrySolids.Name = "ACC_SlurrySolids"
        Me.ACC_SlurrySolids.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SlurrySolids.Text = "Solids Definition"
        '
        'ACC_SlurryDefinition
        '
        Me.ACC_SlurryDefinition.Name = "ACC_SlurryDefinition"
        Me.ACC_SlurryDefinition.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SlurryDefinition.Text = "Slurry Definition"
        '
        'GRP_PipesJunctions
        '
        Me.GRP_PipesJunctions.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_PipesJunctions.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_PipesJunctions.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_PipeJcts})
        Me.GRP_PipesJunctions.Expanded = True
        Me.GRP_PipesJunctions.Name = "GRP_PipesJunctions"
        Me.GRP_PipesJunctions.Text = "Pipes and Junctions"
        '
        'ACC_PipeJcts
        '
        Me.ACC_PipeJcts.Name = "ACC_PipeJcts"
        Me.ACC_PipeJcts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PipeJcts.Text = "Pipes and Junctions"
        '
        'GRP_PFA
        '
        Me.GRP_PFA.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_PFA.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_PFA.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_PFA})
        Me.GRP_PFA.Expanded = True
        Me.GRP_PFA.Name = "GRP_PFA"
        Me.GRP_PFA.Text = "Pulsation Setup"
        '
        'ACC_PFA
        '
        Me.ACC_PFA.Name = "ACC_PFA"
        Me.ACC_PFA.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PFA.Text = "Pulsation Frequency Analysis"
        '
        'GRP_PipeSectioning
        '
        Me.GRP_PipeSectioning.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_PipeSectioning.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_PipeSectioning.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Sectioning, Me.ACC_OutputStations, Me.ACC_OutputJcts})
        Me.GRP_PipeSectioning.Expanded = True
        Me.GRP_PipeSectioning.Name = "GRP_PipeSectioning"
        Me.GRP_PipeSectioning.Text = "Pipe Sectioning and Output"
        '
        'ACC_Sectioning
        '
        Me.ACC_Sectioning.Name = "ACC_Sectioning"
        Me.ACC_Sectioning.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Sectioning.Text = "Sectioning"
        '
        'ACC_OutputStations
        '
        Me.ACC_OutputStations.Name = "ACC_OutputStations"
        Me.ACC_OutputStations.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_OutputStations.Text = "Output Pipe Stations"
        '
        'ACC_OutputJcts
        '
        Me.ACC_OutputJcts.Name = "ACC_OutputJcts"
        Me.ACC_OutputJcts.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_OutputJcts.Text = "Output Junctions"
        '
        'GRP_SolutionUtilities
        '
        Me.GRP_SolutionUtilities.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_SolutionUtilities.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_SolutionUtilities.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_ParametricStudy, Me.ACC_ThermalLink})
        Me.GRP_SolutionUtilities.Expanded = True
        Me.GRP_SolutionUtilities.Name = "GRP_SolutionUtilities"
        Me.GRP_SolutionUtilities.Text = "Solution Utilities"
        '
        'ACC_ParametricStudy
        '
        Me.ACC_ParametricStudy.Name = "ACC_ParametricStudy"
        Me.ACC_ParametricStudy.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_ParametricStudy.Text = "Parametric Study"
        '
        'ACC_ThermalLink
        '
        Me.ACC_ThermalLink.Name = "ACC_ThermalLink"
        Me.ACC_ThermalLink.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_ThermalLink.Text = "Thermal Link"
        '
        'GRP_TransientControl
        '
        Me.GRP_TransientControl.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_TransientControl.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_TransientControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_TransientDuration, Me.ACC_Cavitation, Me.ACC_TransientFriction, Me.ACC_TransientCheckpoint})
        Me.GRP_TransientControl.Expanded = True
        Me.GRP_TransientControl.Name = "GRP_TransientControl"
        Me.GRP_TransientControl.Text = "Transient Control"
        '
        'ACC_TransientDuration
        '
        Me.ACC_TransientDuration.Name = "ACC_TransientDuration"
        Me.ACC_TransientDuration.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_TransientDuration.Text = "Simulation Duration"
        '
        'ACC_Cavitation
        '
        Me.ACC_Cavitation.Name = "ACC_Cavitation"
        Me.ACC_Cavitation.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Cavitation.Text = "Transient Cavitation"
        '
        'ACC_TransientFriction
        '
        Me.ACC_TransientFriction.Name = "ACC_TransientFriction"
        Me.ACC_TransientFriction.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_TransientFriction.Text = "Transient Friction"
        '
        'ACC_TransientCheckpoint
        '
        Me.ACC_TransientCheckpoint.Name = "ACC_TransientCheckpoint"
        Me.ACC_TransientCheckpoint.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_TransientCheckpoint.Text = "Transient Checkpoints"
        '
        'GRP_GSC
        '
        Me.GRP_GSC.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_GSC.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_GSC.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_GSCVars, Me.ACC_GSCGoals, Me.ACC_GSCNumericalCtrls})
        Me.GRP_GSC.Expanded = True
        Me.GRP_GSC.Name = "GRP_GSC"
        Me.GRP_GSC.Text = "Goal Seek and Control"
        '
        'ACC_GSCVars
        '
        Me.ACC_GSCVars.Name = "ACC_GSCVars"
        Me.ACC_GSCVars.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_GSCVars.Text = "Variables"
        '
        'ACC_GSCGoals
        '
        Me.ACC_GSCGoals.Name = "ACC_GSCGoals"
        Me.ACC_GSCGoals.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_GSCGoals.Text = "Goals"
        '
        'ACC_GSCNumericalCtrls
        '
        Me.ACC_GSCNumericalCtrls.Name = "ACC_GSCNumericalCtrls"
        Me.ACC_GSCNumericalCtrls.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_GSCNumericalCtrls.Text = "Numerical Controls"
        '
        'GRP_Forces
        '
        Me.GRP_Forces.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Forces.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_Forces.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Forces})
        Me.GRP_Forces.Expanded = True
        Me.GRP_Forces.Name = "GRP_Forces"
        Me.GRP_Forces.Text = "Forces"
        '
        'ACC_Forces
        '
        Me.ACC_Forces.Name = "ACC_Forces"
        Me.ACC_Forces.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Forces.Text = "Force Definitions"
        '
        'GRP_SteadySolControl
        '
        Me.GRP_SteadySolControl.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_SteadySolControl.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_SteadySolControl.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_SolutionMethod, Me.ACC_Tolerance, Me.ACC_Iterations, Me.ACC_PressureTemperatureLimits, Me.ACC_TransientInitiation})
        Me.GRP_SteadySolControl.Expanded = True
        Me.GRP_SteadySolControl.Name = "GRP_SteadySolControl"
        Me.GRP_SteadySolControl.Text = "Steady Solution Control"
        '
        'ACC_SolutionMethod
        '
        Me.ACC_SolutionMethod.Name = "ACC_SolutionMethod"
        Me.ACC_SolutionMethod.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SolutionMethod.Text = "Solution Method"
        '
        'ACC_Tolerance
        '
        Me.ACC_Tolerance.Name = "ACC_Tolerance"
        Me.ACC_Tolerance.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Tolerance.Text = "Tolerance"
        '
        'ACC_Iterations
        '
        Me.ACC_Iterations.Name = "ACC_Iterations"
        Me.ACC_Iterations.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Iterations.Text = "Iterations"
        '
        'ACC_PressureTemperatureLimits
        '
        Me.ACC_PressureTemperatureLimits.Name = "ACC_PressureTemperatureLimits"
        Me.ACC_PressureTemperatureLimits.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_PressureTemperatureLimits.Text = "Pressure and Temperature Solver Limits"
        '
        'ACC_TransientInitiation
        '
        Me.ACC_TransientInitiation.Name = "ACC_TransientInitiation"
        Me.ACC_TransientInitiation.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_TransientInitiation.Text = "MOC Steady Solution"
        '
        'GRP_EnvironmentalProperties
        '
        Me.GRP_EnvironmentalProperties.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_EnvironmentalProperties.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_EnvironmentalProperties.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_EnvironmentalProps})
        Me.GRP_EnvironmentalProperties.Expanded = True
        Me.GRP_EnvironmentalProperties.Name = "GRP_EnvironmentalProperties"
        Me.GRP_EnvironmentalProperties.Text = "Environmental Properties"
        '
        'ACC_EnvironmentalProps
        '
        Me.ACC_EnvironmentalProps.Name = "ACC_EnvironmentalProps"
        Me.ACC_EnvironmentalProps.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_EnvironmentalProps.Text = "Environmental Properties"
        '
        'GRP_Cost
        '
        Me.GRP_Cost.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Cost.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_Cost.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_Cost})
        Me.GRP_Cost.Expanded = True
        Me.GRP_Cost.Name = "GRP_Cost"
        Me.GRP_Cost.Text = "Cost Settings"
        '
        'ACC_Cost
        '
        Me.ACC_Cost.Name = "ACC_Cost"
        Me.ACC_Cost.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Cost.Text = "Cost Settings"
        '
        'GRP_ANS
        '
        Me.GRP_ANS.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_ANS.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_ANS.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_SizingSummary})
        Me.GRP_ANS.Expanded = True
        Me.GRP_ANS.Name = "GRP_ANS"
        Me.GRP_ANS.Text = "Automatic Sizing"
        '
        'ACC_SizingSummary
        '
        Me.ACC_SizingSummary.Name = "ACC_SizingSummary"
        Me.ACC_SizingSummary.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_SizingSummary.Text = "Sizing Summary"
        '
        'GRP_Misc
        '
        Me.GRP_Misc.Appearance.Normal.BackColor = System.Drawing.SystemColors.ControlLight
        Me.GRP_Misc.Appearance.Normal.Options.UseBackColor = True
        Me.GRP_Misc.Elements.AddRange(New DevExpress.XtraBars.Navigation.AccordionControlElement() {Me.ACC_NFPA, Me.ACC_ArtificialTransient, Me.ACC_Threading, Me.ACC_HeatTransferSectioning, Me.ACC_AdvancedParams, Me.ACC_TransientAdvancedParams})
        Me.GRP_Misc.Expanded = True
        Me.GRP_Misc.Name = "GRP_Misc"
        Me.GRP_Misc.Text = "Miscellaneous"
        '
        'ACC_NFPA
        '
        Me.ACC_NFPA.Name = "ACC_NFPA"
        Me.ACC_NFPA.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_NFPA.Text = "NFPA"
        '
        'ACC_ArtificialTransient
        '
        Me.ACC_ArtificialTransient.Name = "ACC_ArtificialTransient"
        Me.ACC_ArtificialTransient.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_ArtificialTransient.Text = "Artificial Transient Detection"
        '
        'ACC_Threading
        '
        Me.ACC_Threading.Name = "ACC_Threading"
        Me.ACC_Threading.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_Threading.Text = "Threading"
        '
        'ACC_HeatTransferSectioning
        '
        Me.ACC_HeatTransferSectioning.Name = "ACC_HeatTransferSectioning"
        Me.ACC_HeatTransferSectioning.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_HeatTransferSectioning.Text = "Heat Transfer Sectioning"
        '
        'ACC_AdvancedParams
        '
        Me.ACC_AdvancedParams.Name = "ACC_AdvancedParams"
        Me.ACC_AdvancedParams.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_AdvancedParams.Text = "Advanced Parameters"
        '
        'ACC_TransientAdvancedParams
        '
        Me.ACC_TransientAdvancedParams.Name = "ACC_TransientAdvancedParams"
        Me.ACC_TransientAdvancedParams.Style = DevExpress.XtraBars.Navigation.ElementStyle.Item
        Me.ACC_TransientAdvancedParams.Text = "Transient Solver Advanced Parameters"
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(29, 32)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(75, 23)
        Me.SimpleButton1.TabIndex = 1
        Me.SimpleButton1.Text = "SimpleButton1"
        '
        'CheckEdit1
        '
        Me.CheckEdit1.Location = New System.Drawing.Point(91, 5)
        Me.CheckEdit1.Name = "CheckEdit1"
        Me.CheckEdit1.Properties.Caption = "CheckEdit1"
        Me.CheckEdit1.Size = New System.Drawing.Size(75, 20)
        Me.CheckEdit1.TabIndex = 1
        '
        'PNL_AnalysisSetup
        '
        Me.PNL_AnalysisSetup.Controls.Add(Me.Panel1)
        Me.PNL_AnalysisSetup.Controls.Add(Me.PNL_Footer)
        Me.PNL_AnalysisSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_AnalysisSetup.Location = New System.Drawing.Point(0, 0)
        Me.PNL_AnalysisSetup.Name = "PNL_AnalysisSetup"
        Me.PNL_AnalysisSetup.Size = New System.Drawing.Size(1007, 621)
        Me.PNL_AnalysisSetup.TabIndex = 1
        '
        'PNL_Footer
        '
        Me.PNL_Footer.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PNL_Footer.Controls.Add(Me.PNL_AutoTransfer)
        Me.PNL_Footer.Controls.Add(Me.LBL_ReadOnly)
        Me.PNL_Footer.Controls.Add(Me.CHK_AdvancedOptions)
        Me.PNL_Footer.Controls.Add(Me.PIC_AdvancedOptions)
        Me.PNL_Footer.Controls.Add(Me.BTN_CollapseExpand)
        Me.PNL_Footer.Controls.Add(Me.PIC_FormGrip)
        Me.PNL_Footer.Controls.Add(Me.BTN_Help)
        Me.PNL_Footer.Controls.Add(Me.BTN_SameAsParent)
        Me.PNL_Footer.Controls.Add(Me.BTN_OK)
        Me.PNL_Footer.Controls.Add(Me.PNL_FooterSeparator)
        Me.PNL_Footer.Controls.Add(Me.BTN_Cancel)
        Me.PNL_Footer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PNL_Footer.Location = New System.Drawing.Point(0, 574)
        Me.PNL_Footer.Name = "PNL_Footer"
        Me.PNL_Footer.Size = New System.Drawing.Size(1007, 47)
        Me.PNL_Footer.TabIndex = 1
        '
        'PNL_AutoTransfer
        '
        Me.PNL_AutoTransfer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PNL_AutoTransfer.Controls.Add(Me.Label5)
        Me.PNL_AutoTransfer.Controls.Add(Me.Label4)
        Me.PNL_AutoTransfer.Controls.Add(Me.TOG_AutoTransfer)
        Me.PNL_AutoTransfer.Controls.Add(Me.Label3)
        Me.PNL_AutoTransfer.Location = New System.Drawing.Point(694, 3)
        Me.PNL_AutoTransfer.Name = "PNL_AutoTransfer"
        Me.PNL_AutoTransfer.Size = New System.Drawing.Size(141, 41)
        Me.PNL_AutoTransfer.TabIndex = 160
        Me.PNL_AutoTransfer.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(99, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(25, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Yes"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(19, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "No"
        '
        'TOG_AutoTransfer
        '
        Me.TOG_AutoTransfer.EditValue = True
        Me.TOG_AutoTransfer.Location = New System.Drawing.Point(20, 18)
        Me.TOG_AutoTransfer.Name = "TOG_AutoTransfer"
        Me.TOG_AutoTransfer.Properties.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.TOG_AutoTransfer.Properties.Appearance.BackColor2 = System.Drawing.SystemColors.Control
        Me.TOG_AutoTransfer.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.TOG_AutoTransfer.Properties.Appearance.Options.UseBackColor = True
        Me.TOG_AutoTransfer.Properties.Appearance.Options.UseForeColor = True
        Me.TOG_AutoTransfer.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.TOG_AutoTransfer.Properties.LookAndFeel.SkinMaskColor = System.Drawing.SystemColors.ControlLight
        Me.TOG_AutoTransfer.Properties.LookAndFeel.SkinMaskColor2 = System.Drawing.Color.Black
        Me.TOG_AutoTransfer.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.TOG_AutoTransfer.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.TOG_AutoTransfer.Properties.OffText = "No"
        Me.TOG_AutoTransfer.Properties.OnText = "Yes"
        Me.TOG_AutoTransfer.Size = New System.Drawing.Size(101, 19)
        Me.TOG_AutoTransfer.TabIndex = 20
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 13)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Auto Transfer Data"
        '
        'LBL_ReadOnly
        '
        Me.LBL_ReadOnly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LBL_ReadOnly.BackColor = System.Drawing.SystemColors.Control
        Me.LBL_ReadOnly.Cursor = System.Windows.Forms.Cursors.Default
        Me.LBL_ReadOnly.ForeColor = System.Drawing.Color.Red
        Me.LBL_ReadOnly.Location = New System.Drawing.Point(602, 10)
        Me.LBL_ReadOnly.Name = "LBL_ReadOnly"
        Me.LBL_ReadOnly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LBL_ReadOnly.Size = New System.Drawing.Size(86, 27)
        Me.LBL_ReadOnly.TabIndex = 159
        Me.LBL_ReadOnly.Text = "READ-ONLY INFORMATION"
        Me.LBL_ReadOnly.Visible = False
        '
        'CHK_AdvancedOptions
        '
        Me.CHK_AdvancedOptions.AutoSize = True
        Me.CHK_AdvancedOptions.Location = New System.Drawing.Point(233, 17)
        Me.CHK_AdvancedOptions.Name = "CHK_AdvancedOptions"
        Me.CHK_AdvancedOptions.Size = New System.Drawing.Size(144, 17)
        Me.CHK_AdvancedOptions.TabIndex = 156
        Me.CHK_AdvancedOptions.Text = "Show Advanced Options"
        Me.CHK_AdvancedOptions.UseVisualStyleBackColor = True
        Me.CHK_AdvancedOptions.Visible = False
        '
        'PIC_AdvancedOptions
        '
        Me.PIC_AdvancedOptions.Image = My.Resources.Resources.aft16_Function
        Me.PIC_AdvancedOptions.Location = New System.Drawing.Point(377, 17)
        Me.PIC_AdvancedOptions.Name = "PIC_AdvancedOptions"
        Me.PIC_AdvancedOptions.Size = New System.Drawing.Size(20, 20)
        Me.PIC_AdvancedOptions.TabIndex = 155
        Me.PIC_AdvancedOptions.TabStop = False
        Me.ToolTip.SetToolTip(Me.PIC_AdvancedOptions, "This is an advanced feature.")
        Me.PIC_AdvancedOptions.Visible = False
        '
        'BTN_CollapseExpand
        '
        Me.BTN_CollapseExpand.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_CollapseExpand.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.BTN_CollapseExpand.Location = New System.Drawing.Point(12, 13)
        Me.BTN_CollapseExpand.Name = "BTN_CollapseExpand"
        Me.BTN_CollapseExpand.Size = New System.Drawing.Size(110, 23)
        Me.BTN_CollapseExpand.TabIndex = 15
        Me.BTN_CollapseExpand.Text = "Collapse All Groups"
        Me.BTN_CollapseExpand.UseVisualStyleBackColor = False
        '
        'PIC_FormGrip
        '
        Me.PIC_FormGrip.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PIC_FormGrip.Image = My.Resources.Resources.FormGrip
        Me.PIC_FormGrip.Location = New System.Drawing.Point(999, 39)
        Me.PIC_FormGrip.Name = "PIC_FormGrip"
        Me.PIC_FormGrip.Size = New System.Drawing.Size(8, 8)
        Me.PIC_FormGrip.TabIndex = 154
        Me.PIC_FormGrip.TabStop = False
        '
        'BTN_Help
        '
        Me.BTN_Help.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BTN_Help.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Help.Cursor = System.Windows.Forms.Cursors.Default
        Me.BTN_Help.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BTN_Help.Image = My.Resources.Resources.aft16_Help
        Me.BTN_Help.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Help.Location = New System.Drawing.Point(377, 11)
        Me.BTN_Help.Name = "BTN_Help"
        Me.BTN_Help.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BTN_Help.Size = New System.Drawing.Size(85, 27)
        Me.BTN_Help.TabIndex = 153
        Me.BTN_Help.Text = " &Help"
        Me.BTN_Help.UseVisualStyleBackColor = False
        '
        'BTN_SameAsParent
        '
        Me.BTN_SameAsParent.AutoSize = True
        Me.BTN_SameAsParent.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.BTN_SameAsParent.ContextMenuStrip = Me.mSameAsParent
        Me.BTN_SameAsParent.Image = My.Resources.Resources.aft16_Table_Draw
        Me.BTN_SameAsParent.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_SameAsParent.Location = New System.Drawing.Point(230, 13)
        Me.BTN_SameAsParent.Name = "BTN_SameAsParent"
        Me.BTN_SameAsParent.Size = New System.Drawing.Size(143, 23)
        Me.BTN_SameAsParent.SplitMenu = Nothing
        Me.BTN_SameAsParent.SplitMenuStrip = Me.mSameAsParent
        Me.BTN_SameAsParent.TabIndex = 152
        Me.BTN_SameAsParent.Text = "          Same As Parent"
        Me.BTN_SameAsParent.UseVisualStyleBackColor = False
        '
        'mSameAsParent
        '
        Me.mSameAsParent.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.mSameAsParent.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mSimMode, Me.mArrowSteadySolution, Me.mMOCSteadySolution, Me.mFluid, Me.mEnvProps, Me.mPulsation, Me.mSectioning, Me.mMOCTransient, Me.mForces, Me.mAdvancedParams})
        Me.mSameAsParent.Name = "mSameAsParent"
        Me.mSameAsParent.Size = New System.Drawing.Size(240, 224)
        '
        'mSimMode
        '
        Me.mSimMode.Name = "mSimMode"
        Me.mSimMode.Size = New System.Drawing.Size(239, 22)
        Me.mSimMode.Text = "Simulation Mode"
        '
        'mArrowSteadySolution
        '
        Me.mArrowSteadySolution.Name = "mArrowSteadySolution"
        Me.mArrowSteadySolution.Size = New System.Drawing.Size(239, 22)
        Me.mArrowSteadySolution.Text = "AFT Arrow™ Steady Solution"
        '
        'mMOCSteadySolution
        '
        Me.mMOCSteadySolution.Name = "mMOCSteadySolution"
        Me.mMOCSteadySolution.Size = New System.Drawing.Size(239, 22)
        Me.mMOCSteadySolution.Text = "MOC Steady Solution"
        '
        'mFluid
        '
        Me.mFluid.Name = "mFluid"
        Me.mFluid.Size = New System.Drawing.Size(239, 22)
        Me.mFluid.Text = "Fluid"
        '
        'mEnvProps
        '
        Me.mEnvProps.Name = "mEnvProps"
        Me.mEnvProps.Size = New System.Drawing.Size(239, 22)
        Me.mEnvProps.Text = "Environmental Properties"
        '
        'mPulsation
        '
        Me.mPulsation.Name = "mPulsation"
        Me.mPulsation.Size = New System.Drawing.Size(239, 22)
        Me.mPulsation.Text = "Pulsation"
        '
        'mSectioning
        '
        Me.mSectioning.Name = "mSectioning"
        Me.mSectioning.Size = New System.Drawing.Size(239, 22)
        Me.mSectioning.Text = "Sectioning"
        '
        'mMOCTransient
        '
        Me.mMOCTransient.Name = "mMOCTransient"
        Me.mMOCTransient.Size = New System.Drawing.Size(239, 22)
        Me.mMOCTransient.Text = "MOC Transient"
        '
        'mForces
        '
        Me.mForces.Name = "mForces"
        Me.mForces.Size = New System.Drawing.Size(239, 22)
        Me.mForces.Text = "Forces"
        '
        'mAdvancedParams
        '
        Me.mAdvancedParams.Name = "mAdvancedParams"
        Me.mAdvancedParams.Size = New System.Drawing.Size(239, 22)
        Me.mAdvancedParams.Text = "Advanced Transient Parameters"
        '
        'BTN_OK
        '
        Me.BTN_OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_OK.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_OK.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.BTN_OK.Image = My.Resources.Resources.aft16_check
        Me.BTN_OK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_OK.Location = New System.Drawing.Point(842, 11)
        Me.BTN_OK.Name = "BTN_OK"
        Me.BTN_OK.Size = New System.Drawing.Size(75, 27)
        Me.BTN_OK.TabIndex = 4
        Me.BTN_OK.Text = "  OK"
        Me.ToolTip.SetToolTip(Me.BTN_OK, "Confirm the queued changes made to Analysis Setup data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This will also transfer any pending changes on the currently selected Analysis Setup Sect" &
        "ion.")
        Me.BTN_OK.UseVisualStyleBackColor = False
        '
        'PNL_FooterSeparator
        '
        Me.PNL_FooterSeparator.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PNL_FooterSeparator.Dock = System.Windows.Forms.DockStyle.Top
        Me.PNL_FooterSeparator.Location = New System.Drawing.Point(0, 0)
        Me.PNL_FooterSeparator.Name = "PNL_FooterSeparator"
        Me.PNL_FooterSeparator.Size = New System.Drawing.Size(1007, 2)
        Me.PNL_FooterSeparator.TabIndex = 5
        '
        'BTN_Cancel
        '
        Me.BTN_Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BTN_Cancel.BackColor = System.Drawing.SystemColors.Control
        Me.BTN_Cancel.FlatAppearance.BorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.BTN_Cancel.Image = My.Resources.Resources.aft16_db_cancel_2
        Me.BTN_Cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BTN_Cancel.Location = New System.Drawing.Point(923, 11)
        Me.BTN_Cancel.Name = "BTN_Cancel"
        Me.BTN_Cancel.Size = New System.Drawing.Size(75, 27)
        Me.BTN_Cancel.TabIndex = 3
        Me.BTN_Cancel.Text = "     Cancel"
        Me.ToolTip.SetToolTip(Me.BTN_Cancel, "Discard the queued changes made to Analysis Setup data." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This will also discard any pending changes on the cu" &
        "rrently selected Analysis Setup Section.")
        Me.BTN_Cancel.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(157, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(178, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 1)
        Me.Label10.TabIndex = 0
        '
        'menu
        '
        Me.menu.ImageScalingSize = New System.Drawing.Size(40, 40)
        Me.menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Vanilla, Me.GSC, Me.XTS, Me.SSL, Me.ANS, Me.PFA})
        Me.menu.Name = "menu"
        Me.menu.Size = New System.Drawing.Size(109, 136)
        '
        'Vanilla
        '
        Me.Vanilla.Name = "Vanilla"
        Me.Vanilla.Size = New System.Drawing.Size(108, 22)
        Me.Vanilla.Text = "Vanilla"
        '
        'GSC
        '
        Me.GSC.Name = "GSC"
        Me.GSC.Size = New System.Drawing.Size(108, 22)
        Me.GSC.Text = "GSC"
        '
        'XTS
        '
        Me.XTS.Name = "XTS"
        Me.XTS.Size = New System.Drawing.Size(108, 22)
        Me.XTS.Text = "XTS"
        '
        'SSL
        '
        Me.SSL.Name = "SSL"
        Me.SSL.Size = New System.Drawing.Size(108, 22)
        Me.SSL.Text = "SSL"
        '
        'ANS
        '
        Me.ANS.Name = "ANS"
        Me.ANS.Size = New System.Drawing.Size(108, 22)
        Me.ANS.Text = "ANS"
        '
        'PFA
        '
        Me.PFA.Name = "PFA"
        Me.PFA.Size = New System.Drawing.Size(108, 22)
        Me.PFA.Text = "PFA"
        '
        'TIM_Highlight
        '
        Me.TIM_Highlight.Interval = 500
        '
        'PAGE_General
        '
        Me.PAGE_General.Caption = "PAGE_General"
        Me.PAGE_General.Name = "PAGE_General"
        Me.PAGE_General.Size = New System.Drawing.Size(785, 574)
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 50000
        Me.ToolTipController1.KeepWhileHovered = True
        Me.ToolTipController1.Rounded = True
        '
        'TIM_RefreshStatus
        '
        Me.TIM_RefreshStatus.Interval = 1000
        '
        'AnalysisSetup_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1007, 621)
        Me.Controls.Add(Me.PNL_AnalysisSetup)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AnalysisSetup_Form"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Analysis Setup"
        Me.Panel1.ResumeLayout(False)
        Me.PNL_SectionSpace.ResumeLayout(False)
        Me.PNL_Title.ResumeLayout(False)
        Me.PNL_Title.PerformLayout()
        CType(Me.AccordionControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_AnalysisSetup.ResumeLayout(False)
        Me.PNL_Footer.ResumeLayout(False)
        Me.PNL_Footer.PerformLayout()
        Me.PNL_AutoTransfer.ResumeLayout(False)
        Me.PNL_AutoTransfer.PerformLayout()
        CType(Me.TOG_AutoTransfer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_AdvancedOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_FormGrip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mSameAsParent.ResumeLayout(False)
        Me.menu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
