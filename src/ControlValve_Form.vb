' Declares the fields behind a Windows Forms dialog for editing a junction: the child controls
' placed by the designer, and the variables that hold the form's editing state. Because the class
' is Partial, every other part of the same class shares these fields. Handlers bound through
' WithEvents and the members of the two implemented interfaces can therefore use them. The Friend
' members can be set or read by any code in the assembly, both before the form is shown and after
' it closes.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class ControlValve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iCommonJunctionTransientform

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is the only control field declared Public, so it is the only one reachable from
    ''' outside the assembly; every other control field is Friend.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods in this class attach to these controls through Handles clauses.
    ''' Assigning a new instance to one of these fields moves those handlers to that instance.
    ''' </summary>
    Friend WithEvents OPT_FailureOutlet_Close As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_FailureOutlet As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_DefaultFailure As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_Action As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_IDInfo As System.Windows.Forms.Button
    Friend WithEvents LBL_ID As System.Windows.Forms.Label
    Friend WithEvents LBL_Xt As System.Windows.Forms.Label
    Friend WithEvents FRM_Loss As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_ValveType As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_0 As System.Windows.Forms.Panel
    Friend WithEvents TAB_ControlValveModel As RENVEVIATabPage
    Friend WithEvents BTN_ShowFailureGraph_ClosingTransient As System.Windows.Forms.Button
    Friend WithEvents FRM_FailureTransientTab_ClosingTransient As System.Windows.Forms.Panel
    Friend WithEvents TAB_FailureTransientData_ClosingTransient As RENVEVIATabPage
    Friend WithEvents BTN_ShowFailureGraph_OpeningTransient As System.Windows.Forms.Button
    Friend WithEvents FRM_FailureTransientTab_OpeningTransient As System.Windows.Forms.Panel
    Friend WithEvents TAB_FailureTransientData_OpeningTransient As RENVEVIATabPage
    Friend WithEvents TAB_FailureTransientData As RENVEVIATab
    Friend WithEvents OPT_AbsoluteTransientFailure_Relative As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_FailureTransientData As System.Windows.Forms.GroupBox
    Friend WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Friend WithEvents TAB_FailureTransient As RENVEVIATabPage
    Friend WithEvents CHK_RepeatControlTransient_FirstTransient As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_ShowControlGraph_FirstTransient As System.Windows.Forms.Button
    ''' <summary>
    ''' The ToolStripMenuItem and ToolStripSeparator fields below are declared separately from this
    ''' ContextMenuStrip, so nothing in these declarations places them on it.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider_ControlValve As System.Windows.Forms.HelpProvider
    Friend WithEvents FRM_LossSource As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_OptionalTabNote As System.Windows.Forms.Label
    Friend WithEvents OPT_FromOpenPctTable As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_FixedLoss As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_LossSourceFixed As System.Windows.Forms.Label
    Friend WithEvents LBL_Loss As System.Windows.Forms.Label
    Friend WithEvents FRM_RateLimits As System.Windows.Forms.GroupBox
    Friend WithEvents FRM_ApplyLimits As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_ApplyClosingRate As System.Windows.Forms.CheckBox
    Friend WithEvents CHK_ApplyOpeningRate As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents _FRM_DesignAlerts As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BTN_DAInvert As System.Windows.Forms.Button
    Friend WithEvents BTN_DAAll As System.Windows.Forms.Button
    Friend WithEvents BTN_DANone As System.Windows.Forms.Button
    Friend WithEvents BTN_DAManager As System.Windows.Forms.Button
    Friend WithEvents LST_DesignAlerts As RENVEVIACheckedListBox
    Friend WithEvents mCvVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCvVsOpenPct As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_AlwaysControlDefault As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FRM_TransientParameter As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_CreateCvOpenPct As System.Windows.Forms.Button
    ''' <summary>
    ''' These edit buttons use the AFTButtonSplit type rather than the plain Button used by the
    ''' neighbouring show-graph buttons.
    ''' </summary>
    Friend WithEvents BTN_EditFailureTransGrid_ClosingTransient As AFTButtonSplit
    Friend WithEvents BTN_EditFailureTransGrid_OpeningTransient As AFTButtonSplit
    Friend WithEvents BTN_EditControlTransGrid_FirstTransient As AFTButtonSplit
    Friend WithEvents BTN_EditControlTransGrid_SecondTransient As AFTButtonSplit
    Friend WithEvents BTN_ShowControlGraph_SecondTransient As System.Windows.Forms.Button
    Friend WithEvents CHK_RepeatControlTransient_SecondTransient As System.Windows.Forms.CheckBox
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' This is a second WinForms ToolTip, held apart from ToolTip1, so its settings can differ from
    ''' the general one.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip

#Region "Form Memory Variables and Properties"

    Private mvarFormUsage As specwinUsageEnum            'local copy
    ''' <summary>
    ''' Like every Boolean field here, it starts as False until assigned.
    ''' </summary>
    Private CloseFormFlag As Boolean    'Flag for use when closing form
    Private HighlightOn As Integer      'flag to control lbl highlighting
    Private LoadFlag As Boolean
    ''' <summary>
    ''' These two row and column pairs start at 0 until assigned. They are kept apart so the main
    ''' focus position and the cost-fraction focus position are tracked independently.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private RowOnFocusCostFraction As Integer
    Private ColOnFocusCostFraction As Integer

    ''' <summary>
    ''' FormJctObj starts as Nothing, so it must be assigned before any member of it is used.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String

    ''' <summary>
    ''' Cancelled and the three index fields are Friend, so callers in the assembly can read them
    ''' after the form closes. The indexes start at 0 until assigned.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer

    ''' <summary>
    ''' Both entry strings start as Nothing until assigned.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    ''' <summary>
    ''' ModelSavedStateAfterClose is Public, so it can be read from outside the assembly.
    ''' </summary>
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' SaveDAIDs is declared without bounds, so it is Nothing until it is sized. No declaration
    ''' here ties its length to NumSaveDAIDs.
    ''' </summary>
    Private SaveDAIDs() As Integer
    Private PreviousType As Integer
    ''' <summary>
    ''' This DevExpress ToolTipController is a different type from the two WinForms ToolTip fields
    ''' above, and it starts as Nothing.
    ''' </summary>
    Private TTController As DevExpress.Utils.ToolTipController

#End Region

End Class
