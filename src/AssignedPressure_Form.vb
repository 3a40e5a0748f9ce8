Imports DevExpress.XtraTreeList
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class AssignedPressure_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform
    Implements iFillingDraining

    ''' <summary>
    ''' This form implements iCommonJunctionForm, iCommonJunctionTransientform and iFillingDraining,
    ''' so other code can reach it through any of those interfaces as well as through its own type.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is Public and not declared WithEvents, so no Handles clause can bind to it.
    ''' TTP_InputInvalid below is the tooltip that can carry event handlers.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The menu items below, mPaste through mChangeMaxDataPoints, are separate WithEvents fields,
    ''' so each item can have its own handler.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB_DesignAlerts As CodeBase.RENVEVIATabPage
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_EditTransGrid_FirstTransient As CodeBase.AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As CodeBase.AFTButtonSplit
    Friend WithEvents FRM_PressureType As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_HeatType As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_HeatType_Enthalpy As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HeatType_Temperature As System.Windows.Forms.RadioButton
    Friend WithEvents PNL_PressureModelTypes As System.Windows.Forms.Panel
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip
    Friend WithEvents CHK_FillingDrainingVentProperties As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_FillingDrainingGasTemperature As System.Windows.Forms.Label
    Friend WithEvents LBL_FillingDrainingGasCdA As System.Windows.Forms.Label
    Friend WithEvents LBL_FillingDrainingTransientWarning As System.Windows.Forms.LinkLabel

#Region "Form Variables"

    'Capture current forn usage variable
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    'Current junction object that is being displayed
    Friend FormJctObj As JunctionCommon

    'Capture the original custom data upon entry
    Private OriginalCustomData As String
    'Capture if in the process of loading the units
    Private LoadingUnits As Boolean

    'Form variables for the C1 grid
    Private GridWidth() As Single
    ''' <summary>
    ''' Like GridWidth, this array is declared without bounds, so it stays Nothing until a ReDim
    ''' sizes it. Do not read its length or index into it before then.
    ''' </summary>
    Private GridLeft() As Single
    Private LoadFlag As Boolean
    Private CloseFormFlag As Boolean
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private HighlightOn As Integer
    Private Popup As Integer
    Private GridLeftShow As Single
    Private FillGrid As Integer
    ''' <summary>
    ''' Friend, so other code in the assembly can read it. It is False until the form sets it.
    ''' </summary>
    Friend Cancelled As Boolean

    'Variable used for jumping around the junctions
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer 'Variable for jumping to a specific pipe after changing a pipe grid
    Friend CurrentJctIndex As Integer

    'Type of field
    Private PreviousType As Integer
    'Capture the full build string upon entry.
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String

    'Variable for whether changes have been saved
    Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum

    'Array to store the originally selected design alerts
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' The count is held in NumSaveDAIDs, apart from this array, and the array is Nothing until a
    ''' ReDim sizes it. Loops over the saved design alert IDs should use NumSaveDAIDs and must not
    ''' read the array while it is still unsized.
    ''' </summary>
    Private SaveDAIDs() As Integer

    'Variable for custom ToolTip
    Private TTController As DevExpress.Utils.ToolTipController


#End Region

End Class
