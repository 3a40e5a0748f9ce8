Imports DevExpress.Utils
Imports DevExpress.XtraSpreadsheet
Imports DevExpress.Utils.Drawing
Imports System.Web
Imports C1.Win.C1FlexGrid.Classic
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Styles
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ServiceModel
Imports RENVEVIA.CommonToolsNS


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Venturi_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iSpecWinCurveData
    Implements Junction_Mod.iSpecWinOptimization

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' These WithEvents fields hold the Designer layout. The DesignerGenerated attribute lets the
    ''' designer rewrite them, so keep hand edits out of this block. The class is Friend, so Public
    ''' here reaches no further than the assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TXT_BaseArea As System.Windows.Forms.TextBox
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    ''' <summary>
    ''' This is a second ToolTip instance, separate from ToolTip1. Its delays and the tips it shows
    ''' do not affect ToolTip1.
    ''' </summary>
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip

#Region "Form and UserControl Variables"
    '---------------------------------------------------------------------------------------
    ' Form and UserControl Variables
    '---------------------------------------------------------------------------------------

    'Form Usage (Create, Duplicate, Modify)
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum

    'Form Mode Variables
    Private NewGridComboIndex As Integer

    'Form Initialization
    Private CloseFormFlag As Boolean
    ''' <summary>
    ''' LoadFlag is also False when the form is constructed.
    ''' </summary>
    Private LoadFlag As Boolean

    'Form Calculation Variables
    Private UpstreamPipeArea As Single
    ''' <summary>
    ''' Single keeps about seven significant digits, so an area of 0.123456789 reads back as roughly
    ''' 0.1234568. This applies to UpstreamPipeArea as well, so compare these values with a
    ''' tolerance rather than with equality.
    ''' </summary>
    Private DownstreamPipeArea As Single

    'Highlighting variables
    Private HighlightOn As Integer

    'DeclareJunctionObjects
    ''' <summary>
    ''' This starts as Nothing, not an empty string. VB's = operator treats Nothing and "" as equal,
    ''' but calling Length or a method on Nothing throws.
    ''' </summary>
    Private OriginalCustomData As String

    'Form Closing Variables
    Friend Cancelled As Boolean
    ''' <summary>
    ''' Integer fields start at 0 until assigned. A value of 0 here cannot, by itself, show whether
    ''' a jump target was chosen.
    ''' </summary>
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer

    'Save current state of Full and Minimized build strings
    Private FullBuildStringUponFormEntry As String
    ''' <summary>
    ''' The Nothing-versus-empty rule from OriginalCustomData applies to both build strings as well.
    ''' </summary>
    Private OutputDependentBuildStringUponEntry As String

    'Save Model Flag

    'Raw Data
    ''' <summary>
    ''' This starts at 0 until assigned.
    ''' </summary>
    Friend TempRawDataOverwrite As Integer
    Friend RawDataFileName As String
    ''' <summary>
    ''' Both focus pairs start at 0,0. RowOnFocusConst and ColOnFocusConst form a separate pair, so
    ''' updating one pair leaves the other unchanged.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private RowOnFocusConst As Integer
    Private ColOnFocusConst As Integer

    'Control focus timer
    Private ButtonFlashCount As Integer

    'Design alerts
    Private NumSaveDAIDs As Integer
    ''' <summary>
    ''' Declared without bounds, so SaveDAIDs is Nothing until a ReDim runs. Check NumSaveDAIDs
    ''' before reading it, because reading an element or Length first throws NullReferenceException.
    ''' The count is kept apart from the array, so the two must always be changed together.
    ''' </summary>
    Private SaveDAIDs() As Integer

    'ToolTip
#End Region

End Class
