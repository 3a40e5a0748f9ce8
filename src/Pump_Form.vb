Option Strict Off

Imports System.Windows.Forms
Imports EGIS.ShapeFileLib
Imports DevExpress.Utils

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Pump_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iCommonJunctionTransientform   'Interface for the Transient Forms for Junctions

    ''' <summary>
    ''' In the Windows Forms designer pattern, non-visual components such as the timers and tooltips
    ''' below are added to this container. The form's Dispose then disposes them along with it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is Public while the other controls are Friend, so code outside this assembly can
    ''' reach it too.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LBL_ConfigName As System.Windows.Forms.Label
    Friend WithEvents LBL_ConfigNameHeader As System.Windows.Forms.Label
    Friend WithEvents LBL_ImpellerDia As System.Windows.Forms.Label
    Friend WithEvents LBL_RPM As System.Windows.Forms.Label
    Friend WithEvents BTN_UpdateGraph_Pump As System.Windows.Forms.Button
    Friend WithEvents TXT_MaxAxisValue_Pump As System.Windows.Forms.TextBox
    Friend WithEvents TXT_MaxAxisValue_NPSHR As System.Windows.Forms.TextBox
    Friend WithEvents BTN_UpdateGraph_NPSHR As System.Windows.Forms.Button
    Friend WithEvents TAB_Curve_NPSHRGraph As CodeBase.RENVEVIATabPage
    Friend WithEvents TXT_MaxAxisValue_Efficiency As System.Windows.Forms.TextBox
    Friend WithEvents BTN_UpdateGraph_Efficiency As System.Windows.Forms.Button
    Friend WithEvents TAB_Curve_EfficiencyGraph As CodeBase.RENVEVIATabPage
    Friend WithEvents LBL_AffinityExponent As System.Windows.Forms.Label
    Friend WithEvents LBL_EndofCurve As System.Windows.Forms.Label
    Friend WithEvents TAB_Curve_ParametersAndConstants As CodeBase.RENVEVIATabPage
    Friend WithEvents OPT_ImpellerRatio_RatioAsPercent As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Thermal_Polytropic As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_PolytropicConstant As System.Windows.Forms.Label
    Friend WithEvents LBL_ThermalComment As System.Windows.Forms.Label
    Friend WithEvents OPT_DeltaPressureType_Head As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_DeltaPressureType_Pressure As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_DeltaPressureUnits As CodeBase.UnitComboBox
    Friend WithEvents LBL_CloseVelocity As System.Windows.Forms.Label
    Friend WithEvents LBL_DeltaPressure As System.Windows.Forms.Label
    Friend WithEvents TXT_NominalNPSH As System.Windows.Forms.TextBox
    Friend WithEvents CMB_NominalNPSHUnits As CodeBase.UnitComboBox
    Friend WithEvents LBL_NominalNPSHOption As System.Windows.Forms.Label
    Friend WithEvents LBL_NominalEfficiencyOption As System.Windows.Forms.Label
    Friend WithEvents LBL_NominalNPSH As System.Windows.Forms.Label
    Friend WithEvents LBL_NominalEfficiency As System.Windows.Forms.Label
    Friend WithEvents LBL_AssignedFlowPressure As System.Windows.Forms.Label
    Friend WithEvents FRM_AssignedFlowPressure As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The numbered panels are declared next to the tab pages in this order: 0 PumpModel, 1
    ''' VariableSpeed, 2 Thermal, 3 DeRating, 4 Transient, 5 Optional, 6 Sizing, 7 Notes, 8 Status.
    ''' _FRM_DesignAlerts goes with TAB_DesignAlerts.
    ''' </summary>
    Friend WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Friend WithEvents OPT_ControlExceed_BelowSetting As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlExceed_ExceedsSetting As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlExceed_Always As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlType_SuctionHead As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlType_SuctionPressure As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlType_DischargePressure As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_StagnationControl_Static As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_StagnationControl_Stagnation As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_ControlType_DischargeHead As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_ControlFlowTypeSlurry As System.Windows.Forms.Label
    Friend WithEvents LBL_ControlledSetting As System.Windows.Forms.Label
    Friend WithEvents LBL_Speed As System.Windows.Forms.Label
    Friend WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Friend WithEvents TAB_VariableSpeed As CodeBase.RENVEVIATabPage
    Friend WithEvents TXT_ThermalPercentage As System.Windows.Forms.TextBox
    Friend WithEvents OPT_HeatAddedType_PercentOfInefficiency As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HeatAddedType_PercentOfIdeal As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HeatAddedType_UserSpecified As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_ThermalPercentageUnits As CodeBase.UnitComboBox
    Friend WithEvents FRM_Thermal As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_2 As System.Windows.Forms.Panel
    Friend WithEvents TAB_Thermal As CodeBase.RENVEVIATabPage
    Friend WithEvents OPT_EffDerating_EffSameAsHead As System.Windows.Forms.RadioButton
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GRA_Curve As CodeBase.RENVEVIAGraph
    Friend WithEvents GRA_NPSHR As CodeBase.RENVEVIAGraph
    Friend WithEvents GRA_Efficiency As CodeBase.RENVEVIAGraph
    Friend WithEvents FRM_UserDeratingFactors As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_UserFlowDerating As System.Windows.Forms.Label
    Friend WithEvents LBL_UserEffDerating As System.Windows.Forms.Label
    Friend WithEvents LBL_UserHeadDerating As System.Windows.Forms.Label
    Friend WithEvents TXT_UserHeadDerating As System.Windows.Forms.TextBox
    Friend WithEvents TXT_UserFlowDerating As System.Windows.Forms.TextBox
    Friend WithEvents TXT_UserEffDerating As System.Windows.Forms.TextBox
    Friend WithEvents BTN_EstimateInertia As System.Windows.Forms.Button
    Friend WithEvents FRM_RatedConditions As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_RatedConditions_BEP As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_RatedConditions_SteadyState As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_RatedConditions_FourQuadInSteady As System.Windows.Forms.RadioButton
    Friend WithEvents mForQuadCompare As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mHeadVsFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mEfficiencyVsFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mPowerVsFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_SubmergedTemperature As System.Windows.Forms.TextBox
    Friend WithEvents CMB_SubmergedTemperatureUnits As CodeBase.UnitComboBox
    Friend WithEvents LBL_SubmergedTemperature As System.Windows.Forms.Label
    Friend WithEvents TAB_DesignAlerts As CodeBase.RENVEVIATabPage
    Friend WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Friend WithEvents BTN_DAAll As System.Windows.Forms.Button
    Friend WithEvents BTN_DANone As System.Windows.Forms.Button
    Friend WithEvents BTN_DAManager As System.Windows.Forms.Button
    Friend WithEvents LBL_MinSpeed As System.Windows.Forms.Label
    Friend WithEvents FRM_PipingGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_PumpCurve As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_PumpSizing As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_Type_Sizing As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_Centrifugal As System.Windows.Forms.Label
    Friend WithEvents LBL_PD As System.Windows.Forms.Label
    Friend WithEvents FRM_FixedCondition As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_PDAccHead As CodeBase.AFTCheckedGroupBox
    Friend WithEvents LBL_AccHead_C As System.Windows.Forms.Label
    Friend WithEvents FRM_InterstageBleedFlow As CodeBase.AFTCheckedGroupBox
    Friend WithEvents BTN_JumpToSuction As System.Windows.Forms.Button
    Friend WithEvents OPT_DownstreamJct As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_JumpToDischarge As System.Windows.Forms.Button
    Friend WithEvents BTN_Help_TakeoffFlow As System.Windows.Forms.Button
    Friend WithEvents PIC_MultiStagePump As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LBL_InterstagePumpCurve As System.Windows.Forms.Label
    Friend WithEvents LBL_SubmergedNotAvailable As System.Windows.Forms.Label
    Friend WithEvents LBL_ImpellerNotAvailable As System.Windows.Forms.Label
    Friend WithEvents LBL_CheckValveNotAvaiable As System.Windows.Forms.Label
    Friend WithEvents BTN_PDAccHead_Help As System.Windows.Forms.Button
    Friend WithEvents LBL_AccHead_PDSpeed As System.Windows.Forms.Label
    Friend WithEvents LBL_AccHead_K As System.Windows.Forms.Label
    Friend WithEvents LBL_PDSpeedUnits As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LBL_Fan As System.Windows.Forms.Label
    Friend WithEvents FRM_Trans_InertialChar As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_Help_Inertia As System.Windows.Forms.Button
    Friend WithEvents TXT_Inert_PumpSpeed As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Inert_RPM As System.Windows.Forms.Label
    Friend WithEvents LBL_Inert_PumpSpeed As System.Windows.Forms.Label
    Friend WithEvents OPT_InertRot_Custom As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_InertRot_Estimated As System.Windows.Forms.RadioButton
    Friend WithEvents TXT_InertRot As System.Windows.Forms.TextBox
    Friend WithEvents PNL_PumpDiagram As System.Windows.Forms.Panel
    Friend WithEvents FRM_PumpDiagram As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_StartStopAnim As System.Windows.Forms.Button
    Friend WithEvents FRM_DiagGraph As System.Windows.Forms.GroupBox
    Friend WithEvents IMG_4Q As System.Windows.Forms.PictureBox
    Friend WithEvents IMG_Diagram As System.Windows.Forms.PictureBox
    Friend WithEvents FRM_TurbineCurve As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_HydroModel As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_Help_4Q As System.Windows.Forms.Button
    Friend WithEvents BTN_HydroModel_4Q As System.Windows.Forms.Button
    Friend WithEvents OPT_HydroModel_MC As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HydroModel_4Q As System.Windows.Forms.RadioButton
    Friend WithEvents windowSize As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_WithoutInert As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_WithInert As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_wInertSep As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_woutInertSep As System.Windows.Forms.Label
    Friend WithEvents OPT_Trans_None As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_trans_vTime As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_Startup As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_Trip As System.Windows.Forms.Label
    Friend WithEvents LBL_trans_None As System.Windows.Forms.Label
    Friend WithEvents OPT_Trans_vTime As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' A System.Windows.Forms.Timer raises Tick on the UI thread, and TIM_ButtonFlash does the
    ''' same. Their handlers may touch controls and the animation fields directly, but a slow
    ''' handler stalls painting and input for the whole form.
    ''' </summary>
    Friend WithEvents TIM_AnimDiag As System.Windows.Forms.Timer
    Friend WithEvents LBL_PAT As System.Windows.Forms.Label
    Friend WithEvents CMB_InertRotUnits As CodeBase.UnitComboBox
    Friend WithEvents BTN_Help_PumpBehavior As System.Windows.Forms.Button
    Friend WithEvents OPT_FixedCond_Periodic_Simple As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_FixedCond_Fixed As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_FixedCond_NomFlow As System.Windows.Forms.Label
    Friend WithEvents LBL_FixedCond_NumHeads As System.Windows.Forms.Label
    Friend WithEvents LBL_FixedCond_PeriodicRPM As System.Windows.Forms.Label
    Friend WithEvents TXT_FixedCond_NomFlow As System.Windows.Forms.TextBox
    Friend WithEvents TXT_FixedCond_NumHeads As System.Windows.Forms.TextBox
    Friend WithEvents TXT_FixedCond_PeriodicRPM As System.Windows.Forms.TextBox
    Friend WithEvents PNL_FixedCond_PeriodicControls As System.Windows.Forms.Panel
    Friend WithEvents CMB_FixedCond_NomFlowSlurry As CodeBase.RENVEVIAComboBox
    Friend WithEvents CMB_FixedCond_NomFlowUnits As CodeBase.UnitComboBox
    Friend WithEvents FRM_PeriodicGraph As System.Windows.Forms.GroupBox
    Friend WithEvents GRA_Periodic As CodeBase.RENVEVIAGraph
    Friend WithEvents TRK_4QOP As CodeBase.AFTTrackBar
    Friend WithEvents TXT_4QOP_OP As System.Windows.Forms.TextBox
    Friend WithEvents BTN_Help_TransData As System.Windows.Forms.Button
    Friend WithEvents LBL_Status_ConsolData As System.Windows.Forms.Label
    Friend WithEvents PNL_PumpDataSpace As System.Windows.Forms.Panel
    Friend WithEvents TXT_PumpData As System.Windows.Forms.RichTextBox
    Friend WithEvents LBL_4QOP_Sample As System.Windows.Forms.Label
    ''' <summary>
    ''' CMB_NumHeads is a plain ComboBox, unlike the CodeBase combo boxes around it. Members that
    ''' only those classes have are not available on it.
    ''' </summary>
    Friend WithEvents CMB_NumHeads As System.Windows.Forms.ComboBox
    Friend WithEvents LBL_MCDisableInfo As System.Windows.Forms.Label
    Friend WithEvents LBL_EstDisableInfo As System.Windows.Forms.Label
    Friend WithEvents TT_PmpfrmImages As CodeBase.RENVEVIAToolTip
    Friend WithEvents LBL_4QDataSet As System.Windows.Forms.Label
    Friend WithEvents LBL_4QDisableInfo As System.Windows.Forms.Label
    Friend WithEvents IMG_DiagramReference As System.Windows.Forms.PictureBox
    Friend WithEvents FRM_Trans_StartupGridOptions As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_Trans_StartupSpeedSyncRPM As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Trans_StartupSpeedSync As System.Windows.Forms.Label
    Friend WithEvents OPT_Trans_StartupSpeedSyncMotor As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Trans_StartupSpeedRatedPump As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Trans_StartupSpeedShaft As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_Trans_StartupSpeedRPM As System.Windows.Forms.Label
    Friend WithEvents LBL_wInertDisableInfo As System.Windows.Forms.Label
    Friend WithEvents LBL_Visc_RatedRPM As System.Windows.Forms.Label
    Friend WithEvents LBL_FixedCond_PeriodicRPMUnits As System.Windows.Forms.Label
    Friend WithEvents LBL_Trans_Startup_RatedSpeed As System.Windows.Forms.Label
    Friend WithEvents LBL_RodLength As System.Windows.Forms.Label
    Friend WithEvents LBL_Stroke As System.Windows.Forms.Label
    Friend WithEvents CMB_BoreUnits As CodeBase.UnitComboBox
    Friend WithEvents TXT_Bore As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Bore As System.Windows.Forms.Label
    Friend WithEvents BTN_Category_PAT_Temp As System.Windows.Forms.Button
    Friend WithEvents pnl_Tab_Curve_PumpGraph As System.Windows.Forms.Panel
    Friend WithEvents pnl_TAB_Curve_NPSHRGraph As System.Windows.Forms.Panel
    Friend WithEvents pnl_TAB_Curve_EfficiencyGraph As System.Windows.Forms.Panel
    Friend WithEvents pnl_TAB_Curve_ParametersAndConstants As System.Windows.Forms.Panel
    Friend WithEvents LBL_MaxAxis_Pump As System.Windows.Forms.Label
    Friend WithEvents LBL_MaxAxis_NPSHR As System.Windows.Forms.Label
    Friend WithEvents LBL_MaxAxis_Efficiency As System.Windows.Forms.Label
    Friend WithEvents BTN_EditLossGrid As CodeBase.AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_FirstTransient As CodeBase.AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As CodeBase.AFTButtonSplit
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_HydroModel_4Q_UserSelected As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HydroModel_4Q_Automatic As System.Windows.Forms.RadioButton
    Friend WithEvents FLY_InfoPopup As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl4 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents LBL_InfoPopup As System.Windows.Forms.Label
    Friend WithEvents PNL_4QOP As System.Windows.Forms.Panel
    Friend WithEvents LBL_FixedSpeedDisableInfo As System.Windows.Forms.Label
    Friend WithEvents LBL_PAT_TurbineSpeedRPM As System.Windows.Forms.Label
    Friend WithEvents LBL_PAT_TurbineSpeed As System.Windows.Forms.Label
    Friend WithEvents TXT_PAT_RatedTurbineSpeed As System.Windows.Forms.TextBox
    Friend WithEvents RenveviaPanel1 As CodeBase.AFTPanel
    Friend WithEvents FRM_PDCompressorType As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_FixedFlowRate As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_CylinderClearanceUnits As CodeBase.UnitComboBox
    Friend WithEvents LBL_CylinderClearance As System.Windows.Forms.Label
    Friend WithEvents TXT_CylinderClearance As System.Windows.Forms.TextBox
    Friend WithEvents FRM_ValveTiming As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents CMB_CrankEndClearanceUnits As CodeBase.UnitComboBox
    Friend WithEvents LBL_CrankEndClearance As System.Windows.Forms.Label
    Friend WithEvents TXT_CrankEndClearance As System.Windows.Forms.TextBox
    Friend WithEvents CMB_RecipRodDiameterUnits As CodeBase.UnitComboBox
    Friend WithEvents TXT_RecipRodDiameter As System.Windows.Forms.TextBox
    Friend WithEvents LBL_RecipRodDiameter As System.Windows.Forms.Label
    Friend WithEvents OPT_RecipSingleActing As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_RecipDoubleActing As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_RecipCylinderArrangement As System.Windows.Forms.Label
    Friend WithEvents FRM_RecipInitialConditions As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_RecipCrankAngleOffsetDegrees As System.Windows.Forms.Label
    Friend WithEvents LBL_RecipCrankAngleOffset As System.Windows.Forms.Label
    Friend WithEvents TXT_RecipInitialCrankAngle As System.Windows.Forms.TextBox
    Friend WithEvents LBL_RecipPressureRatio As System.Windows.Forms.Label
    Friend WithEvents TXT_RecipPressureRatio As System.Windows.Forms.TextBox
    Friend WithEvents IMG_RecipCylinder As System.Windows.Forms.PictureBox
    Friend WithEvents CMB_RecipCylinderArrangement As CodeBase.UnitComboBox
    Friend WithEvents BTN_Help_ValveTiming As System.Windows.Forms.Button
    Friend WithEvents BTN_Help_RecipInitialConditions As System.Windows.Forms.Button
    Friend WithEvents BTN_Help_RecipCompressorConfig As System.Windows.Forms.Button
    Friend WithEvents TT_CrankAnglesRelativeToCylinders As System.Windows.Forms.ToolTip
    Friend WithEvents PNL_PDCompressor As System.Windows.Forms.Panel
    Friend WithEvents CMB_DeratingMethod As CodeBase.RENVEVIAComboBox
    Friend WithEvents LBL_4CMViscosityCorrectionNote As System.Windows.Forms.Label
    Friend WithEvents BTN_Help_4CMEfficiencyDerating As System.Windows.Forms.Button
    Friend WithEvents BTN_CrankAngles As System.Windows.Forms.Button
    Friend WithEvents BTN_ViscCorrectionHelp As System.Windows.Forms.Button
    Friend WithEvents LBL_HeadCorrection As System.Windows.Forms.Label
    ''' <summary>
    ''' Each ToolTip component keeps its own text for each control. Text set through ToolTip1,
    ''' ToolTip2, TTP_InputInvalid, TT_CrankAnglesRelativeToCylinders or TT_PmpfrmImages shows only
    ''' through that component.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents PNL_EstimatedValveTiming As System.Windows.Forms.Panel
    Friend WithEvents LBL_Clearance_EstTiming As System.Windows.Forms.Label
    Friend WithEvents LBL_PressureRise_EstTiming As System.Windows.Forms.Label
    Friend WithEvents TXT_Clearance_EstTiming As System.Windows.Forms.TextBox
    Friend WithEvents TXT_PressureRise_EstTiming As System.Windows.Forms.TextBox
    Friend WithEvents LBL_ClearanceUnits_EstTiming As System.Windows.Forms.Label
    Friend WithEvents LBL_ValveTimingEstInfo As System.Windows.Forms.Label
    Friend WithEvents PNL_UserSpeciedValveTiming As System.Windows.Forms.Panel
    Friend WithEvents LBL_DischargeValve As System.Windows.Forms.Label
    Friend WithEvents LBL_SuctionValve As System.Windows.Forms.Label
    Friend WithEvents LBL_DischargeValveClosingAngleUnits As System.Windows.Forms.Label
    Friend WithEvents TXT_DischargeValveClosingAngle As System.Windows.Forms.TextBox
    Friend WithEvents LBL_SuctionValveClosingAngleUnits As System.Windows.Forms.Label
    Friend WithEvents LBL_DischargeValveClosingAngle As System.Windows.Forms.Label
    Friend WithEvents TXT_SuctionValveClosingAngle As System.Windows.Forms.TextBox
    Friend WithEvents TXT_DischargeValveOpeningAngle As System.Windows.Forms.TextBox
    Friend WithEvents LBL_SuctionValveClosingAngle As System.Windows.Forms.Label
    Friend WithEvents LBL_DischargeValveOpeningAngleUnits As System.Windows.Forms.Label
    Friend WithEvents TXT_SuctionValveOpeningAngle As System.Windows.Forms.TextBox
    Friend WithEvents LBL_DischargeValveOpeningAngle As System.Windows.Forms.Label
    Friend WithEvents LBL_SuctionValveOpeningAngle As System.Windows.Forms.Label
    Friend WithEvents LBL_SuctionValveOpeningAngleUnits As System.Windows.Forms.Label

    ''' <summary>
    ''' An enum field starts at its member with value 0 until it is assigned.
    ''' </summary>
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum

    Private CloseFormFlag As Boolean  'this is set to true when a formclosing event is occurring
    Private HighlightOn As Integer 'indicate whether there's highlighting

    'For control structure
    Private RowOnFocus As Integer 'indicates the row that is on focus in the efficiency grid
    Private ColOnFocus As Integer 'indicates the col that is on focus in the efficiency grid


    'For costing structure
    Private RowOnFocusCostFraction As Integer 'indicates the row that is on focus in the costing grid
    Private ColOnFocusCostFraction As Integer 'indicates the col that is on focus in the costing grid

    'For constant structure
    Private RowOnFocusConst As Integer 'indicates the row that is on focus in the constant grid
    Private ColOnFocusConst As Integer 'indicates the col that is on focus in the constant grid

    Private RowOnFocusEff As Integer 'indicates the row that is on focus in the efficiency grid in transient tab
    Private ColOnFocusEff As Integer 'indicates the col that is on focus in the efficiency grid in transient tab


    '************************************
    'Standard form variables.
    Private LoadFlag As Boolean    '   True if the form is in the process of being initially filled with data. False if user is just modifying data.
    Private FromTabSpecsPageChangedEvent As Boolean    'indicate whether the code is preceded by TAB_Specs_Page_Changed event
    Public FormJctObj As JunctionCommon   'object handle to the calling junction data class
    Private OriginalCustomData As String
    'This variable will keep the value of the CustomData form field when the form is first loaded so that
    'it can be compared to the same value when OK is pressed. If the value has not changed, the SaveFlag
    'is kept at its original state.  This prevents unneeded file loads in some instances.

    'Form variables for raw data
    Public NumTempRawData As Integer  '   number of files to be loaded
    ''' <summary>
    ''' An array declared with () and no bounds stays Nothing until it is ReDim'd, so indexing it or
    ''' reading its Length before then throws NullReferenceException. ReDim without Preserve also
    ''' throws away the existing elements.
    ''' </summary>
    Private mvarTempRawDataObj() As RawDataSet  '   temportary raw data array used between form load events and OK button click. once user clicks OK, variables are
    'transfered to FormJctObj
    Private mvarRawDataConfigIndex() As Integer '   Data may exist for each of several pump configurations (RPM/impeller).  Index corresponds to
    'PumpRPM/Impeller combo box selection index
    Private mvarRawDataFileName() As String     '   path and file names
    Private mvarTempRawDataOverwrite() As Integer  '   Overwrite selection for original data (from import) or pre-loaded (from import, cut/copy/paste)
    'raw data for a given configuration
    'Form variables for non-raw data
    Public Cancelled As Boolean   'To keep track whether cancel button is being clicked.

    ''' <summary>
    ''' Integer fields start at 0, so a newly created form is already in the no-jump state described
    ''' here.
    ''' </summary>
    Public JumpToJctIndex As Integer    'These variables indicate the desired destination when user presses Jump To button
    Public JumpToPipeIndex As Integer   'Both should be set to 0 unless Jump should occur.
    Public CurrentJctIndex As Integer

    Private FullBuildStringUponFormEntry As String     'The Full Build String and Output-Dependent BuildString will be maintained when Form is loaded
    Private OutputDependentBuildStringUponEntry As String  'so that when form is closed, the Egis layers are not regenerated if there is no change on the form.

    'Design Alert Variables
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' SaveDAIDs stays Nothing until it is ReDim'd. NumSaveDAIDs is a separate field, so a loop
    ''' bounded by it must not run while the array is still Nothing.
    ''' </summary>
    Private SaveDAIDs() As Integer

    'variables for take_off
    Private UpstreamJctForTakeoff As Integer
    Private DownstreamJctForTakeoff As Integer

    'variables used in the least square fit and 4Q SSOP
    Private FourQuadAutomaticSelection As Boolean
    'variable indicates whether or not performs the SSOP 4Q reset
    'variable indicates whether reset the Trkbar to SSOP


    Private ButtonFlashCount As Integer 'Indicates how many times the button is flashed if flash button is called

    'Variables for mouse move/down events on images
    Private PreviousType As Integer


    '--- Animation variables for 4Q Diagram

    'Animation variables for Pump Diagram

    'Variable to indicate whether 4QOP changed recently.  The purpose is to make the rotating arrow disappear quickly when the HGL section is shown again after OP changed

    'Most general animation variables (valid for all three layers of animation)

    'Animation variables for Layer 1 (the yellow arrows for flow direction)

    'Animation variables for Layer 2 (the rotational arrows around pump body)

    'Animation variables for Layer 3 (the animation parts for the subsurface pump)

    'Variables used to determine hovering over images for quick tool tips in Impeller, Tank, Valve, Water Pressure and Water Depth


    'arrow variables

    'Variables used to determine hovering over images for quick tool tips on the Title of 4Q diagram such as Head, Inlet Elev, Outlet Elev, Inlet Pressure, Outlet Pressure, BuildUp and etc

    'Variables for the images under the 4Q pump diagram
    Dim refDepthSub, refDepthSubActive As System.Drawing.Bitmap 'represetns the section depth in the diagram


    'A Tooltip controller for the animation toolbar


End Class
