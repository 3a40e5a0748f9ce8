Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.Utils
Imports System.Math

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AssignedFlow_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Public on a Friend class, so this tooltip is still reachable only from inside this assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_EditTransGrid_FirstTransient As AFTButtonSplit
    Friend WithEvents BTN_EditTransGrid_SecondTransient As AFTButtonSplit
    Friend WithEvents FRM_HeatType As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_HeatType_Enthalpy As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_HeatType_Temperature As System.Windows.Forms.RadioButton
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents LBL_TransTempInfo As System.Windows.Forms.Label

    'Declare form level variables.
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum 'Variable that determines what opens this form
    Private CloseFormFlag As Boolean 'Used to check whether the form should be closed when the range size is exceeded
    Private HighlightOn As Integer 'Used to determine the state of the highlight icon
    Friend FormJctObj As JunctionCommon 'Specific object passed to this form

    'Variable that denotes whether a combo box's index changed due to loading or due to user input
    ' True means the combo's index changed due to loading or due to reasons other than the user
    ' False means the combo's index changed due to user input

    Private LoadFlag As Boolean 'Used to determine if the form load is being called as part of initialization or because the user selected a different pipe
    Private OriginalCustomData As String 'Used to store the original custom data
    Friend Cancelled As Boolean 'Determines if the user clicked "Cancel"
    ''' <summary>
    ''' An Integer defaults to 0, so a value of 0 here or in JumpToPipeIndex does not by itself show
    ''' that a jump was requested.
    ''' </summary>
    Friend JumpToJctIndex As Integer 'Holds the new junction index that "JUMP" jumps to
    Friend JumpToPipeIndex As Integer 'Holds the new pipe index location that "JUMP" jumps to
    Friend CurrentJctIndex As Integer  'Form input variable

    Private FullBuildStringUponFormEntry As String 'This variable is set to the full build string as it exists when the form loads. Unlike OutputDependentBuildStringUponEntry, this string includes the output data.

    Private OutputDependentBuildStringUponEntry As String 'Variable that holds the the build string for the input data only. This string DOES NOT includes the output data.

    Private PreviousType As Integer
    ''' <summary>
    ''' Row and column focus are stored as pairs, and the Parameters and Const pairs are stored the
    ''' same way. Update both members of a pair together, and note that each one starts at 0 until
    ''' it is assigned.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private RowOnFocusParameters As Integer
    Private ColOnFocusParameters As Integer
    Private RowOnFocusConst As Integer
    Private ColOnFocusConst As Integer

#Region "Design Alert Local Close Variables"
    'The following variables are used to record settings should the design alert form NOT be loaded
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared without bounds, so it stays Nothing until it is sized with ReDim. Reading an
    ''' element or its length before then throws.
    ''' </summary>
    Private SaveDAIDs() As Integer
#End Region

End Class
