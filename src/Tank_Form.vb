' Declares the fields of a Windows form for editing a tank junction: the controls the designer
' creates and the form's own state. The controls include a tab control with pages for optional
' display settings, design alerts and transient tank options. They also include a grid context
' menu with paste, clear, import, copy, add-time and change-maximum-data-points commands, and two
' tooltips, one of them for invalid input. The form implements two junction form interfaces, a
' general one and a transient one. Controls declared WithEvents can have their events bound with
' Handles clauses.
Imports System.Math
Imports MatLibArrow11

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Tank_Form
  Inherits System.Windows.Forms.Form
  Implements iCommonJunctionForm, iCommonJunctionTransientform

#Region "Windows Form Designer generated code "
  Private components As System.ComponentModel.IContainer
  Public ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents SSTab As RENVEVIATab
  Friend WithEvents SSTabPage1 As RENVEVIATabPage
  ''' <summary>
  ''' Context menu for a grid; its item fields follow, and the two separators only divide the menu
  ''' visually.
  ''' </summary>
  Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
  ''' <summary>
  ''' The numbered tab folder panels group each tab page's controls.
  ''' </summary>
  Friend WithEvents _FRM_TabFolder_7 As System.Windows.Forms.Panel
  Friend WithEvents LST_Undefined As RENVEVIAListBox
  Friend WithEvents LBL_Undefined As System.Windows.Forms.Label
  Friend WithEvents _FRM_TabFolder_6 As System.Windows.Forms.Panel
  Friend WithEvents BTN_ClearText As System.Windows.Forms.Button
  Friend WithEvents _FRM_TabFolder_5 As System.Windows.Forms.Panel
  Friend WithEvents BTN_SetJctCost As System.Windows.Forms.Button
  Friend WithEvents LBL_CostDBDesc As System.Windows.Forms.Label
  Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
  Friend WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents BTN_DAInvert As System.Windows.Forms.Button
  Friend WithEvents BTN_DAAll As System.Windows.Forms.Button
  Friend WithEvents BTN_DANone As System.Windows.Forms.Button
  Friend WithEvents BTN_DAManager As System.Windows.Forms.Button
  ''' <summary>
  ''' Checked list of design alerts; the All, None and Invert buttons above act as bulk selectors
  ''' for it.
  ''' </summary>
  Friend WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
  Friend WithEvents TAB_Optional As RENVEVIATabPage
  Friend WithEvents _FRM_TabFolder_4 As System.Windows.Forms.Panel
  Friend WithEvents CHK_DisplayName As System.Windows.Forms.CheckBox
  Friend WithEvents CHK_DisplayNumber As System.Windows.Forms.CheckBox
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents BTN_ChangeIcon As System.Windows.Forms.Button
  Friend WithEvents CMB_IconSize As RENVEVIAComboBox
  Friend WithEvents CHK_DefaultIconSize As System.Windows.Forms.CheckBox
  Friend WithEvents LBL_IconSize As System.Windows.Forms.Label
  Friend WithEvents _FRM_TabFolder_3 As System.Windows.Forms.Panel
  Friend WithEvents FRM_TransientTab_FirstTransient As System.Windows.Forms.Panel
  ''' <summary>
  ''' These three radio buttons pick the tank's thermodynamic model; radio buttons sharing one
  ''' container clear each other when one is chosen.
  ''' </summary>
  Friend WithEvents OPT_ThermoHeatVol As System.Windows.Forms.RadioButton
  Friend WithEvents OPT_ThermoIsothermal As System.Windows.Forms.RadioButton
  Friend WithEvents OPT_ThermoAdiabatic As System.Windows.Forms.RadioButton
  Friend WithEvents LBL_InitialVolume As System.Windows.Forms.Label
  Friend WithEvents TXT_InitialVolume As System.Windows.Forms.TextBox
  Friend WithEvents FRM_TankModel As System.Windows.Forms.GroupBox
  Friend WithEvents PNL_TransientTank As System.Windows.Forms.Panel
  Friend WithEvents FRM_FiniteTankParameters As System.Windows.Forms.GroupBox
  Friend WithEvents FRM_InitialConditions As System.Windows.Forms.GroupBox
  ''' <summary>
  ''' Chooses between known initial conditions and steady-state initial conditions for the transient
  ''' run.
  ''' </summary>
  Friend WithEvents OPT_InitialCondition_Known As System.Windows.Forms.RadioButton
  Friend WithEvents OPT_InitialCondition_SS As System.Windows.Forms.RadioButton
  Friend WithEvents LBL_HeatUnits As System.Windows.Forms.Label
  ''' <summary>
  ''' Standard and high transient accuracy are offered as a radio-button pair.
  ''' </summary>
  Friend WithEvents OPT_TransAcc_High As System.Windows.Forms.RadioButton
  Friend WithEvents OPT_TransAcc_Standard As System.Windows.Forms.RadioButton
  Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
  ''' <summary>
  ''' Separate from ToolTip1, so invalid-input hints can be shown and cleared without touching the
  ''' ordinary control tips.
  ''' </summary>
  Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip
#End Region

  ''' <summary>
  ''' Integer fields start at zero until assigned.
  ''' </summary>
  Private ReservoirTypeFiniteClosed As Integer

  'Internal Data Coloring variables

  'Junction form variables
  Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
  Private isShown As Boolean
  Private LoadFlag As Boolean
  Private CloseFormFlag As Boolean
  Private RowOnFocus As Integer
  Private ColOnFocus As Integer
  Private HighlightOn As Integer
  Private Popup As Integer

  ' Code from common junction form
  Friend FormJctObj As JunctionCommon
  Private OriginalCustomData As String
  Private GridLeftShow As Single
  Private GridClickY As Single
  Private GridCellChange As Boolean
  Private PreviousType As Integer

  'Set default values if tab is not visible.
  Private FillGrid As Boolean
  ''' <summary>
  ''' Friend like the indices below it, so code in this assembly can read it once the form has run;
  ''' a Boolean field starts False.
  ''' </summary>
  Friend Cancelled As Boolean
  Friend JumpToJctIndex As Integer
  Friend JumpToPipeIndex As Integer
  Friend CurrentJctIndex As Integer

  'Design Alert form start up variables
  Private FullBuildStringUponFormEntry As String
  Private OutputDependentBuildStringUponEntry As String

  'Save DAIDs for unignoring design alerts that have been unignored then ignored again (nested design alerts)
  Private NumSaveDAIDs As Integer
  ''' <summary>
  ''' Declared without bounds, so it is Nothing until an array is assigned, and NumSaveDAIDs starts
  ''' at zero.
  ''' </summary>
  Private SaveDAIDs() As Integer

End Class
