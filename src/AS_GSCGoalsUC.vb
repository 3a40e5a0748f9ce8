' Declares the designer-maintained half of a Windows Forms user control: its child control fields,
' the container that owns designer components, and the private state fields the control keeps.
' Construction builds the controls through InitializeComponent and then passes the finished
' control to CommonControls.InitListControls. Disposal releases the components container only on
' an explicit dispose, and always ends with the base class. The WithEvents fields let Handles
' clauses attach event handlers to these controls. The Friend GoalsData field exposes goal data to
' other code in the same assembly.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class AS_GSCGoalsUC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' InitializeComponent has to run first, because CommonControls.InitListControls receives Me
    ''' and none of the child controls declared below exist before that call.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only when Dispose is called explicitly rather than from the finalizer,
        ' so managed components are released only on that path.
        If Disposing Then
            ' The container stays Nothing when the designer created no components that need it, so
            ' the check prevents a null reference.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call sits outside both checks, so the control's own handle and resources are
        ' released on every path.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents TAB_Variables As CodeBase.RENVEVIATabPage
    Public WithEvents OPT_DisplayGoals_Selected As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayGoals_All As System.Windows.Forms.RadioButton
    Public WithEvents BTN_DuplicateGoal As System.Windows.Forms.Button
    Public WithEvents BTN_DeleteAllGoals As System.Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_Invert As System.Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_None As System.Windows.Forms.Button
    Public WithEvents BTN_SelectGridGoal_All As System.Windows.Forms.Button
    Public WithEvents BTN_NewGoal As System.Windows.Forms.Button
    Public WithEvents BTN_DeleteGoal As System.Windows.Forms.Button
    Public WithEvents GRD_Goals As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents LBL_GoalInfo As System.Windows.Forms.Label
    Public WithEvents LBL_Goals As System.Windows.Forms.Label
    Public WithEvents _FRM_TabFolder_1 As System.Windows.Forms.Panel
    Public WithEvents TAB_Goals As RENVEVIATabPage
    Public WithEvents TAB_TransientTables As RENVEVIATabPage
    Public WithEvents TAB_NumericalControl As RENVEVIATabPage
    ''' <summary>
    ''' The context menu and its items are Friend, so only code in this assembly can reach them,
    ''' while the controls above are Public.
    ''' </summary>
    Friend WithEvents mEditGrid As ContextMenuStrip
    Friend WithEvents mVariables As ToolStripMenuItem
    Friend WithEvents mGoals As ToolStripMenuItem
    Friend WithEvents mNumericalControl As ToolStripMenuItem
    Friend WithEvents mAllParameters As ToolStripMenuItem
    Friend WithEvents CMB_GoalEditor As Windows.Forms.ComboBox
    Friend WithEvents BTN_SameAsParent As CodeBase.AFTButtonSplit
    Friend WithEvents PictureBox1 As Windows.Forms.PictureBox
    Friend WithEvents PNL_NoPipesJcts As Windows.Forms.Panel
    Friend WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents PIC_Undefined As Windows.Forms.PictureBox
    Friend WithEvents LBL_Errors As Windows.Forms.Label
    Friend WithEvents PNL_Errors As Windows.Forms.Panel

#Region "Constants & Variables"
    Private FilledRow As Integer
    Private FilledCol As Integer
    Private FilledGoalRow As Integer
    Private FilledGoalCol As Integer
    Private NumJctIndices As Integer
    Private NumPipeIndices As Integer
    Private NumValidGroupMaxMinGoals As Integer
    Private NumValidGroupSumGoals As Integer
    Private JctIndicesSorted As Integer()
    Private PipeIndicesSorted As Integer()
    Private GroupsSortedValidMaxMinGoals As String()
    Private GroupSortedMaxMinGoalTypes As Integer()
    Private GroupsSortedValidSumGoals As String()
    Private NumJctTypesSortedValidVariables As Integer
    Private JctTypesSortedValidVariables As String()
    Private NumJctTypesSortedValidGoals As Integer
    Private JctTypesSortedValidGoals As String()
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
    Private GSCOptimizationBack As OptimizationInfo
    Private VarBack As Boolean()
    Private GoalBack As Boolean()

    ''' <summary>
    ''' This field is Friend rather than Private, so code elsewhere in the assembly can read or
    ''' replace the goal-seek data held by this control.
    ''' </summary>
    Friend GoalsData As AnalysisSetup.GoalSeekData


#End Region

End Class
