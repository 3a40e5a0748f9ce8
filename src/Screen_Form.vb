' Declares, for a designer-generated partial Windows Forms class that implements three
' Junction_Mod interfaces, the designer's controls and context-menu items followed by the form's
' own state fields; this part holds only declarations and no logic.
#Region "Option Statements"

Option Explicit On
Option Strict On

#End Region

#Region "Imports Statements"

Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports DevExpress.Utils

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Screen_Form
	Inherits System.Windows.Forms.Form
	Implements Junction_Mod.iCommonJunctionForm, Junction_Mod.iSpecWinCurveData, Junction_Mod.iSpecWinOptimization

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared Public, but since the class is Friend its reach still stops at the assembly.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets Handles clauses attach handlers to this menu and its items; assigning a new
	''' object to the field moves those handlers to it.
	''' </summary>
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
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Friend WithEvents BTN_EditLossGrid As AFTButtonSplit
	Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
	Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip
#End Region

#Region "Declarations"

	Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
	''' <summary>
	''' Friend, so other code in the assembly can read or replace this JunctionCommon reference; it
	''' is Nothing until assigned.
	''' </summary>
	Friend FormJctObj As JunctionCommon

	'Loss multipliers----------------------------------------------------
	Private OriginalCustomData As String 'Context is either the original JuncData.Data.CustomData, or a temporary variable for the duration of this form
	'--------------------------------------------------------------------

	Private CloseFormFlag As Boolean

	Private LoadFlag As Boolean

	''' <summary>
	''' Single-precision fields; under Option Strict, assigning a Double to any of them needs an
	''' explicit conversion.
	''' </summary>
	Private UpstreamPipeArea As Single
	Private DownstreamPipeArea As Single
	Private UpStreamAreaRatio As Single
	Private DownStreamAreaRatio As Single

	Private HighlightOn As Integer

	''' <summary>
	''' Friend fields that code outside the form in the same assembly can set and read; Cancelled
	''' starts False and the indexes start at 0.
	''' </summary>
	Friend Cancelled As Boolean
	Friend JumpToJctIndex As Integer
	Friend JumpToPipeIndex As Integer
	Friend CurrentJctIndex As Integer
	Private FullBuildStringUponFormEntry As String
	Private OutputDependentBuildStringUponEntry As String

	''' <summary>
	''' Left at their defaults until assigned: Nothing for the object and the string, 0 for the
	''' integer.
	''' </summary>
	Friend TempRawDataObj As RawDataSet
	Friend TempRawDataOverwrite As Integer
	Friend RawDataFileName As String

	'flash button if there are status messages
	Private RowOnFocus As Integer
	Private ColOnFocus As Integer
	Private RowOnFocusConst As Integer
	Private ColOnFocusConst As Integer
	Private ButtonFlashCount As Integer

	'DAManager
	Private NumSaveDAIDs As Integer
	''' <summary>
	''' Declared without bounds, so the array is Nothing until ReDim or an assignment gives it
	''' elements.
	''' </summary>
	Private SaveDAIDs() As Integer

	'Constants context menu
	Private NewGridComboIndex As Integer

#End Region

End Class
