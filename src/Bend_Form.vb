' Option Explicit On requires every variable in this class to be declared. The class holds the
' designer-created controls of a Windows Forms dialog that implements iCommonJunctionForm and
' iSpecWinOptimization, plus per-instance fields for the form's state.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Bend_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm
    Implements iSpecWinOptimization

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike the other controls, ToolTip1 is Public and not WithEvents, so no Handles clause can
    ''' bind to its events.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets handlers bind to the context menu and its items through Handles clauses.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip

    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Private CloseFormFlag As Boolean
    Private HighlightOn As Integer
    ''' <summary>
    ''' Being Friend, the JunctionCommon object held here can be read or assigned by other code in
    ''' the assembly.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String

    Private LoadFlag As Boolean

    ''' <summary>
    ''' These Friend fields can be read by callers in the assembly. Until assigned, the Boolean is
    ''' False and the Integers are zero.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared without bounds, the array is Nothing until it is sized with ReDim or assigned.
    ''' </summary>
    Private SaveDAIDs() As Integer
End Class
