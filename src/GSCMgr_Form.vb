' Declares part of a Windows Forms form class: controls held as fields, followed by private state
' that the class keeps between calls. Each control field is declared WithEvents, so methods of the
' class can handle its events through Handles clauses. The private state falls into integer
' counters, sorted integer and string arrays, string constants, one OptimizationInfo value and two
' Boolean arrays.
Imports C1.Win.C1FlexGrid.Classic
Imports C1.Win.C1FlexGrid
Imports Arrow.GlobalDatabaseManagement
Imports Arrow.General_Functions
Imports DevExpress.XtraBars
Imports Arrow.REstart
Imports Arrow.Numerical_Tolerances
Imports Arrow.LogFile
Imports Arrow.Preferences
Imports Arrow.Units
Imports Arrow.DefaultsPreferences
Imports Arrow.Type_Specific_Routines

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class GSCMgr_Form
	Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Private components As System.ComponentModel.IContainer
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mVariables As ToolStripMenuItem
    Friend WithEvents mGoals As ToolStripMenuItem
    Friend WithEvents mNumericalControl As ToolStripMenuItem
    Friend WithEvents mAllParameters As ToolStripMenuItem
    Friend WithEvents CHK_UseWeightFactorsOnGoals As System.Windows.Forms.CheckBox
    Friend WithEvents FRM_SearchMethod As System.Windows.Forms.GroupBox
    Friend WithEvents OPT_BetaUser As System.Windows.Forms.RadioButton
    Friend WithEvents OPT_BetaAuto As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_VariableEditor As System.Windows.Forms.ComboBox
    Friend WithEvents CMB_GoalEditor As System.Windows.Forms.ComboBox
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
    Friend WithEvents BTN_EditScaleGrid As AFTButtonSplit
#End Region

    ''' <summary>
    ''' Visual Basic sets Boolean fields to False and Integer fields to 0, so LoadFlag and the
    ''' counters below start at False and 0 until they are assigned.
    ''' </summary>
    Private LoadFlag As Boolean
    Private FilledRow As Integer
    Private FilledCol As Integer
    Private FilledGoalRow As Integer
    Private FilledGoalCol As Integer
    Private NumJctIndices As Integer
    Private NumPipeIndices As Integer
	Private NumValidGroupMaxMinGoals As Integer
    Private NumValidGroupSumGoals As Integer
    ''' <summary>
    ''' Array fields declared with empty parentheses start as Nothing, so each must be sized, for
    ''' example with ReDim, before any element is read or written.
    ''' </summary>
    Private JctIndicesSorted() As Integer
    Private PipeIndicesSorted() As Integer
	Private GroupsSortedValidMaxMinGoals() As String
    Private GroupSortedMaxMinGoalTypes() As Integer
    Private GroupsSortedValidSumGoals() As String
	Private NumJctTypesSortedValidVariables As Integer
    Private JctTypesSortedValidVariables() As String

    Private NumJctTypesSortedValidGoals As Integer
    Private JctTypesSortedValidGoals() As String

    ''' <summary>
    ''' String fields start as Nothing, not as an empty string, until they are assigned.
    ''' </summary>
    Private JunctionConstant As String
    Private PipeConstant As String
    Private GroupConstant As String
	Private GroupMaxMinConstant As String
    Private GroupSumConstant As String
    Private NullConstant As String
    Private PointConstant As String
    Private DifferentialConstant As String
    Private InletConstant As String
    Private OutletConstant As String
	Private EqualConstant As String
    Private GreaterConstant As String
    Private LesserConstant As String
    Private NAConstant As String

    Private GSCOptimizationBack As Optimization_Mod.OptimizationInfo
    ''' <summary>
    ''' Like the other arrays here, VarBack and GoalBack are Nothing until they are sized.
    ''' </summary>
    Private VarBack() As Boolean
    Private GoalBack() As Boolean

End Class
