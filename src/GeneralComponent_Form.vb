#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports Statements "

Imports System.Windows.Forms

#End Region

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Friend Partial Class GeneralComponent_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData,
        Junction_Mod.iSpecWinOptimization

#Region "Properties"

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared Public, but the enclosing class is Friend, so it is still reachable only from
    ''' inside this assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents mEditGrid As ContextMenuStrip
    Friend WithEvents mPaste As ToolStripMenuItem
    Friend WithEvents mClear As ToolStripMenuItem
    Friend WithEvents mImport As ToolStripMenuItem
    Friend WithEvents mCopy As ToolStripMenuItem
    Friend WithEvents mAddTime As ToolStripMenuItem
    Friend WithEvents GRA_Curve As RENVEVIAGraph
    Friend WithEvents TXT_BaseArea As TextBox
    Friend WithEvents TAB_DesignAlerts As RENVEVIATabPage
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As ToolStripMenuItem
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
    Friend WithEvents LBL_LayersInfoHelp As LinkLabel
    Friend WithEvents TTP_InputInvalid As ToolTip

    ''' <summary>
    ''' Enum field that holds the specwinUsageEnum member whose value is 0 until it is assigned.
    ''' </summary>
    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Friend FormJctObj As JunctionCommon
    Private CloseFormFlag As Boolean       'RFE.2867: replace functionality for "Alt+F4" besides "Cancel Button" to reject all changes and delete all optimized results
    Private HighlightOn As Integer  'Decreasing integer value that is used to flash the background of a cell if user did not respond to an action like "INPUT ALL"
    Private LoadFlag As Boolean
    ''' <summary>
    ''' Nothing until assigned, and compared under the same Nothing-equals-empty rule as the
    ''' entry build strings.
    ''' </summary>
    Private OriginalCustomData As String

#End Region

#Region "  Declarations "

    ''' <summary>
    ''' Boolean field that starts False, so the form reads as not cancelled until something sets
    ''' it.
    ''' </summary>
    Friend Cancelled As Boolean
    Friend JumpToJctIndex As Integer                       'Used to store information about the junction being jumped to
    Friend JumpToPipeIndex As Integer
    Friend CurrentJctIndex As Integer     'Index of the junction currently being shown
    ''' <summary>
    ''' Until assigned, these entry snapshot strings are Nothing. VB's = and &lt;&gt; treat
    ''' Nothing and "" as equal, so an unset snapshot compares equal to an empty build string.
    ''' </summary>
    Private FullBuildStringUponFormEntry As String     'Build String of this object upon entry of the form
    Private OutputDependentBuildStringUponEntry As String   'Build String of this object UPON ENTRY OF THIS FORM (less 3-point-IDs used). Used to compare to see if re-optimization is necessary
    Public ModelSavedStateAfterClose As GlobalDeclarations.ModelSaveFlagEnum   'Flag that indicates whether anything was changed in this specwin (needed by parent formulation form)

    Friend TempRawDataObj As RawDataSet                   'Contains info from the opened raw file
    Friend TempRawDataOverwrite As Integer                'Flag set in the import data form that indicates weather to paste data or replace data
    Friend RawDataFileName As String                      'The full text name of the file

    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private RowOnFocusConst As Integer
    Private ColOnFocusConst As Integer
    Private ButtonFlashCount As Integer
    Private NewGridComboIndex As Integer 'Value for which the new combo index (for a combo select in the grid)
    Private NumSaveDAIDs As Integer  'Saves the IDs before the optimization takes place
    ''' <summary>
    ''' Declared without bounds, so this array is Nothing until it is ReDim'd. NumSaveDAIDs
    ''' holds the count separately, and a count of 0 does not guarantee the array exists.
    ''' </summary>
    Private SaveDAIDs() As Integer  'Saves the IDs before the optimization takes place
    ''' <summary>
    ''' Not declared WithEvents, so no Handles clause can subscribe to this controller. Any
    ''' event wiring has to use AddHandler, and reassigning the field does not move handlers to
    ''' the new instance.
    ''' </summary>
    Private TTController As DevExpress.Utils.ToolTipController

#End Region

End Class
