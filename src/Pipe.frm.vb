Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Pipe_Form
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Windows Form Designer generated code 
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' The fields in this region belong to the Windows Forms designer, so rename or retype them
    ''' through the designer to keep the field, its setup and every Handles clause in step. ToolTip1
    ''' is Public, while every other control here is Friend, so it is the only one reachable from
    ''' outside this assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' For a WithEvents field, assigning a new control detaches the Handles methods from the old
    ''' control and attaches them to the new one. Setting the field to Nothing stops those handlers
    ''' firing.
    ''' </summary>
    Friend WithEvents BTN_SameAsPrev As System.Windows.Forms.Button
    Friend WithEvents TXT_C1 As System.Windows.Forms.TextBox
    Friend WithEvents OPT_Wavespeed_Calculated As System.Windows.Forms.RadioButton
    Friend WithEvents TXT_Wavespeed As System.Windows.Forms.TextBox
    Friend WithEvents LBL_RestraintType As System.Windows.Forms.Label
    Friend WithEvents LBL_C1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Wavespeed As System.Windows.Forms.Label
    Friend WithEvents FRM_Wavespeed As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_WallThickness As System.Windows.Forms.Label
    Friend WithEvents LBL_ModulusElasticity As System.Windows.Forms.Label
    Friend WithEvents LBL_PoissonRatio As System.Windows.Forms.Label
    Friend WithEvents LBL_Scaling2 As System.Windows.Forms.Label
    Friend WithEvents LBL_Material As System.Windows.Forms.Label
    Friend WithEvents LBL_NonCylinder2 As System.Windows.Forms.Label
    Friend WithEvents LBL_NonCylinder1 As System.Windows.Forms.Label
    Friend WithEvents LBL_Size As System.Windows.Forms.Label
    Friend WithEvents LBL_Geometry As System.Windows.Forms.Label
    Friend WithEvents LBL_InnerDiameter As System.Windows.Forms.Label
    Friend WithEvents BTN_LoadDefaultFrictionDataSet As System.Windows.Forms.Button
    Friend WithEvents FRM_Friction As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_Length As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Friend WithEvents TAB_PipeModel As RENVEVIATabPage
    Friend WithEvents BTN_Losses As System.Windows.Forms.Button
    Friend WithEvents LBL_TotalHeader As System.Windows.Forms.Label
    Friend WithEvents LBL_QuantityTitle As System.Windows.Forms.Label
    Friend WithEvents LBL_KTitle As System.Windows.Forms.Label
    Friend WithEvents LBL_ComponentTitle As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_D_Po As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_Dia_PctOpen As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_AR_Deg As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_AreaRatio_Deg As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_C_I_M As System.Windows.Forms.Label
    Friend WithEvents LBL_Abbreviations_Crane_Idelchik_Miller As System.Windows.Forms.Label
    Friend WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Friend WithEvents TAB_FittingsAndLosses As RENVEVIATabPage
    Friend WithEvents LBL_InsulationThickness As System.Windows.Forms.Label
    Friend WithEvents LBL_InsulationDataSource As System.Windows.Forms.Label
    Friend WithEvents LBL_InsulationType As System.Windows.Forms.Label
    Friend WithEvents LBL_InternalInsulation As System.Windows.Forms.Label
    Friend WithEvents LBL_HeatTransferModel As System.Windows.Forms.Label
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_InfoVolBalance As System.Windows.Forms.Button
    Friend WithEvents LBL_FluidPropInfo As System.Windows.Forms.Label
    Friend WithEvents FRM_Abbreviations As System.Windows.Forms.Panel
    Friend WithEvents Lin_Sample As System.Windows.Forms.Label
    Friend WithEvents FRM_RefPressure As System.Windows.Forms.GroupBox
    Friend WithEvents TXT_RefPressure As System.Windows.Forms.TextBox
    Friend WithEvents CMB_RefPressureUpDown As RENVEVIAComboBox
    Friend WithEvents OPT_RefPressure_Pressure As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_RefPressure_Head As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Friend WithEvents BTN_DAAll As System.Windows.Forms.Button
    Friend WithEvents BTN_DANone As System.Windows.Forms.Button
    Friend WithEvents BTN_DAManager As System.Windows.Forms.Button
    Friend WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LBL_EquivLength_TotalAdj As System.Windows.Forms.Label
    Friend WithEvents LBL_EquivLength_User As System.Windows.Forms.Label
    Friend WithEvents LBL_EquivLength_Units As System.Windows.Forms.Label
    Friend WithEvents LBL_EquivLength_TotalAdj_Units As System.Windows.Forms.Label
    Friend WithEvents LBL_EquivLength_User_Units As System.Windows.Forms.Label
    Friend WithEvents BTN_ClearAllEquivLength As System.Windows.Forms.Button
    Friend WithEvents PNL_SizeLineGraphic As AFTPanel
    Friend WithEvents FRM_AmbientConditions As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_AmbientFluid As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_Water As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_Air As System.Windows.Forms.RadioButton
    Friend WithEvents BTN_AmbientHelp As System.Windows.Forms.Button
    Friend WithEvents OPT_LengthAlongPipe As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_PointToPoint As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_TotalKTitle As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As ToolStripMenuItem
    Friend WithEvents CMB_RockSoilModRigidityUnits As UnitComboBox
    Friend WithEvents LBL_RockSoilModRigidity As Label
    Friend WithEvents BTN_EditElevGrid As AFTButtonSplit
    Friend WithEvents FRM_Tracing As GroupBox
    Friend WithEvents CMB_TracingPower As UnitComboBox
    Friend WithEvents LBL_TracingTurnsPer As Label
    Friend WithEvents CMB_TracingFluxTurns As UnitComboBox
    Friend WithEvents LBL_TracingPower As Label
    Friend WithEvents LBL_TracingFluxTurns As Label
    Friend WithEvents OPT_TracingPowerTurns As RadioButton
    Friend WithEvents OPT_TracingFlux As RadioButton
    Friend WithEvents LBL_JctConnectorInfo As Label
    Friend WithEvents LBL_NonNewtonianWithOriginalATKF As Label
    Friend WithEvents LBL_DisableInfo_FrictionModel As Label
    Friend WithEvents LBL_HTVariablePropNote As Label
    Friend WithEvents LBL_HTVariablePropGroup As Label
    Friend WithEvents LBL_XTS_NoHT As Label
    Friend WithEvents TXT_TemperatureOverrideValue As TextBox
    Friend WithEvents CMB_TemperatureOverrideUnits As UnitComboBox
    Friend WithEvents FRM_TemperatureOverride As AFTCheckedGroupBox
    Friend WithEvents BTN_TemperatureOverrideHelp As Button
    Friend WithEvents LBL_ConstHeatFluxMsg As Label
    ''' <summary>
    ''' A LinkLabel raises LinkClicked only for a click on its link text, while Click fires for a
    ''' click anywhere on the control.
    ''' </summary>
    Friend WithEvents LBL_LayersInfoHelp As LinkLabel
    Friend WithEvents CMB_EquivLengthUnits As UnitComboBox
    ''' <summary>
    ''' ToggleSwitch is the DevExpress editor, so its state is read through IsOn and its change is
    ''' raised by Toggled. It has no Checked or CheckedChanged like the CheckBox controls on this
    ''' form.
    ''' </summary>
    Friend WithEvents TGL_ShowEquivLengths As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents LBL_EquivLengthUnits As Label
    Friend WithEvents LBL_UseEquivalentLengths As Label
    Friend WithEvents LBL_UseKFactors As Label
    Friend WithEvents LBL_WavespeedIncrease As Label
    Friend WithEvents LBL_WavespeedIncreaseUnits As Label
    Friend WithEvents BTN_Help_Wavespeed As Button
    Friend WithEvents LBL_WavespeedIncreaseRecommendation As Label
    Friend WithEvents OPT_FillingDraining_Interface As RadioButton
    Friend WithEvents OPT_FillingDraining_GasFull As RadioButton
    Friend WithEvents OPT_FillingDraining_LiquidFull As RadioButton
    Friend WithEvents TAB_FillingDraining As RENVEVIATabPage
    Friend WithEvents _FRM_TabFolder_9 As Panel
    Friend WithEvents PIC_FillingPipe As PictureBox
    Friend WithEvents FRM_PipeFilling_PipeType As Panel
    Friend WithEvents FRM_FillingDraining_InterfaceSettings As GroupBox
    Friend WithEvents OPT_FillingDraining_GasLiquidInterface As RadioButton
    Friend WithEvents TXT_FillingDraining_InterfaceLocation As TextBox
    Friend WithEvents LBL_FillingDraining_InterfaceLocation As Label
    Friend WithEvents LBL_FillingDraining_InterfaceLocationType As Label
    Friend WithEvents CMB_FillingDraining_InterfaceLocationUnits As UnitComboBox
    Friend WithEvents OPT_FillingDraining_LiquidGasInterface As RadioButton
    Friend WithEvents CMB_FillingDraining_InterfaceLocationType As RENVEVIAComboBox
    Friend WithEvents FRM_FillingDraining_InitialGasConditions As GroupBox
    Friend WithEvents OPT_FillingDraining_InitialGasPressure_UseAmbientPressure As RadioButton
    Friend WithEvents TXT_FillingDraining_InitialGasPressure_UserSpecified As TextBox
    Friend WithEvents OPT_FillingDraining_InitialGasPressure_UserSpecified As RadioButton
    Friend WithEvents LBL_UpstreamFillingJct As Label
    Friend WithEvents LBL_DownstreamFillingJct As Label
    Friend WithEvents LBL_DownstreamJctNumber As Label
    Friend WithEvents LBL_UpstreamJctNumber As Label
    Friend WithEvents LBL_FillingDraining_InitialGasConditionsInfo As Label
    Friend WithEvents ToolTip2 As ToolTip
    Friend WithEvents ToolTip3 As ToolTip
    ''' <summary>
    ''' Each ToolTip component keeps its own delays and its own text per control, so one control can
    ''' carry different text in ToolTip1, ToolTip2, ToolTip3 and this one.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As ToolTip
    Friend WithEvents FRM_FillingDraining_InitialGasPressure As GroupBox
    Friend WithEvents FRM_FillingDraining_InitialGasTemperature As GroupBox
    Friend WithEvents OPT_FillingDraining_InitialGasTemperature_UserSpecified As RadioButton
    Friend WithEvents OPT_FillingDraining_InitialGasTemperature_UseLiquidTemperature As RadioButton
    Friend WithEvents TXT_FillingDraining_InitialGasTemperature_UserSpecified As TextBox
    Friend WithEvents GRP_IgnoreVariance As GroupBox
    Friend WithEvents CHK_IgnoreVariance As CheckBox
#End Region

    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum 'This variable is used to detect where the form is used. It can be used to add/delete controls within 1 form for different usages.
    Private CloseFormFlag As Boolean 'This flag is set to true when the Cancel or OK button is pressed. This flag is used to prevent duplicate Paints() because Form_Activate() fires again after a MessageBox is shown.
    Private HighlightOn As Boolean 'set to true when highlighting using the context menu
    Private DiameterChangeFlag As Boolean
    Private LoadFlag As Boolean 'This variable prevents forcing a recalculation of the cost from occuring during the initial load of the form when calling the physical parameter display. The recalculation is triggered upon a lostFocus, unfortunately.
    Private FluidChangeFlag As Boolean 'This variable is used during Load to ensure that all fluidParameters are displayed because some may be hidden in this form vs. the fluid selection form where it naturally shows all of the data.
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared without bounds, so this is Nothing until ReDim sizes it. The count lives in
    ''' NumSaveDAIDs rather than in the array length, so the two must change together.
    ''' </summary>
    Private SaveDAIDs() As Integer
    Private RowOnFocusHT As Integer
    Private ColOnFocusHT As Integer

    Private CostRowOnFocus As Integer
    Private CostColOnFocus As Integer

    Friend FormPipeObj As Pipe_Cls 'this is the object that contains all of the state data
    Private TempLossDataString As String 'this global variable holds the current loss data string from the costs tab so that changes can be checked
    Private LocalFluidType As Integer
    Private TempFluidName As String
    Private ConstraintNumber As Integer
    Private ConstraintActive As Boolean
    ''' <summary>
    ''' The Friend fields from here down can be read and set by other code in this assembly.
    ''' Booleans start False and Integers start 0 until assigned, so a 0 index cannot be told apart
    ''' from an unassigned one by its value alone.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentPipeIndex As Integer
    ''' <summary>
    ''' This is Nothing until assigned. VB's = treats Nothing and "" as equal, but .Length throws on
    ''' Nothing, so check for Nothing before using string members on it.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String

    Private HTEditorRow As Integer
    Private HTEditorCol As Integer
    Private InitialSystemData As ComponentData.SystemProperties 'holds inital system data when dialog is opened

    ''' <summary>
    ''' A class-level Const without a modifier is Private, so these two values are visible only
    ''' inside this form.
    ''' </summary>
    Const UNSPECIFIED As Integer = 0
    Const Database As Integer = 1

    Private RowOnFocus As Integer 'used to store the last focus location in the first column of the grid
    Private ColOnFocus As Integer 'used to store the last focus location in the second column of the grid

    Private LastHTModelType As Integer 'used to determine last type of heat transfer model used to reset heat transfer data source when switching between models
    Private HoldHTConductivity As String 'used to handle HT grid issues with LiquidThermalConductivity
    Private PreviousInsulationDataSource As Integer 'prevents logic from running when datasource is initially set

    ''' <summary>
    ''' A Bitmap holds a GDI+ handle. When one of these fields is replaced, or the form is finished
    ''' with it, call Dispose on the old image, because the garbage collector releases the handle
    ''' only at some later point.
    ''' </summary>
    Private FillingPipe As Bitmap 'holds pipe graphics for filling/draining solution
    Private FillingEndCap As Bitmap 'holds pipe graphics for filling/draining solution
    Private FillingInterface As Bitmap 'holds pipe graphics for filling/draining solution
    Private FillingFluid As Bitmap 'holds pipe graphics for filling/draining solution
    Private FillingUpstreamJct As Bitmap
    Private FillingDownstreamJct As Bitmap

End Class
