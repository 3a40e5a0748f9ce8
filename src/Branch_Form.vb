Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.String
Imports VB = Microsoft.VisualBasic
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Branch_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm
    Implements Junction_Mod.iCommonJunctionTransientform

#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' This region is maintained by the Windows Forms designer, so hand edits here can be
    ''' overwritten. Each WithEvents field below is what a Handles clause binds to. Renaming a field
    ''' without updating its Handles clauses breaks compilation. Assigning a different control to
    ''' the field moves the handlers to the new control and detaches them from the old one.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' This single context menu is declared once. It is not tied to either transient grid by its
    ''' type.
    ''' </summary>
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
    Friend WithEvents BTN_EditControlTransGrid_FirstTransient As AFTButtonSplit
    Friend WithEvents BTN_EditControlTransGrid_SecondTransient As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
#End Region

    ''' <summary>
    ''' mvarFormUsage holds the enum's zero value until it is assigned.
    ''' </summary>
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    ''' <summary>
    ''' GridWidth and GridLeft are declared without a size, so both are Nothing until ReDim'd. Any
    ''' read before that throws NullReferenceException.
    ''' </summary>
    Private GridWidth() As Single
    Private GridLeft() As Single
    ''' <summary>
    ''' LoadFlag and CloseFormFlag default to False, and the Integer fields below default to 0 until
    ''' assigned.
    ''' </summary>
    Private LoadFlag As Boolean
    Private CloseFormFlag As Boolean
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private HighlightOn As Integer
    Private Popup As Integer
    ''' <summary>
    ''' FormJctObj is Nothing until it is set from outside the form, because it is Friend and not
    ''' created here.
    ''' </summary>
    Friend FormJctObj As JunctionCommon
    Private OriginalCustomData As String
    Private GridLeftShow As Single
    Private GridClickY As Single
    Private FillGrid As Integer
    Private PreviousType As Integer
    ''' <summary>
    ''' Cancelled, JumpToJctIndex, JumpToPipeIndex and CurrentJctIndex are Friend so that calling
    ''' code can read them. Until set, Cancelled is False and the three indexes are 0.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer
    ''' <summary>
    ''' Both build strings are Nothing until assigned. Code that compares them should allow for
    ''' Nothing as well as an empty string.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String

    ''' <summary>
    ''' This is a Public enum field, so before assignment it holds the enum's zero value.
    ''' </summary>
    Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum 'Used to restore the ModelSavedstate to it's original state if the form is cancelled.
    Private NumSaveDAIDs As Integer 'When Clearing/Resetting an element, this is the number of objects in the SaveDAIDs Array
    ''' <summary>
    ''' SaveDAIDs starts as Nothing and NumSaveDAIDs starts at 0. The count is a separate field, so
    ''' the array's length is not the count, and indexing the array before it is allocated throws.
    ''' </summary>
    Private SaveDAIDs As Integer() 'This is used to save the DAIDs of objects that should NOT be deleted when clearing an element/ Resetting to CEA
    ''' <summary>
    ''' This ToolTipController is declared outside the designer region and is not created here. It
    ''' stays Nothing until code assigns it.
    ''' </summary>
    Private TTController As DevExpress.Utils.ToolTipController

End Class
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
#Enable Warning BC42105 ' Function doesn't return a value on all code paths
