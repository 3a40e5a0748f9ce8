' Declares the form's controls as fields: check boxes, radio buttons, grids and panels for Jct and
' pipe display, plus animation, background-color and results-display controls. Every field is
' WithEvents, so a Handles clause on a field attaches to whichever control instance the field
' holds, and moves to the new instance when the field is reassigned. No control is created here,
' so each field is Nothing until an instance is assigned.
Partial Class VisualReportControl_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkJctData As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Public fields are reachable from other assemblies, while Friend fields are visible only
    ''' inside this one, so changing a modifier changes who can reach the control.
    ''' </summary>
    Public WithEvents BTN_WorkSpcJct As System.Windows.Forms.Button
    Friend WithEvents chkJctNum As System.Windows.Forms.CheckBox
    Friend WithEvents txtSearchJ As AFTComboBoxSearch
    Friend WithEvents chkJctName As System.Windows.Forms.CheckBox
    Friend WithEvents chkJctIcon As System.Windows.Forms.CheckBox
    Public WithEvents GRD_DisplayJunctions As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkPipeData As System.Windows.Forms.CheckBox
    Friend WithEvents chkPipeName As System.Windows.Forms.CheckBox
    Friend WithEvents ChkPipeNum As System.Windows.Forms.CheckBox
    Friend WithEvents chkPipeLine As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents lblSelectedJct As System.Windows.Forms.Label
    Friend WithEvents lblSelectedPipes As System.Windows.Forms.Label
    ''' <summary>
    ''' WinForms makes radio buttons that share one parent container mutually exclusive, so which of
    ''' these options exclude each other depends on the container each is placed in.
    ''' </summary>
    Public WithEvents OPT_DisplayJcts_Selected As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayJcts_All As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayPipes_Selected As System.Windows.Forms.RadioButton
    Public WithEvents OPT_DisplayPipes_All As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGRDJct As System.Windows.Forms.Panel
    Friend WithEvents pnlGRDPipe As System.Windows.Forms.Panel
    Public WithEvents OPT_InputOutput_Animate As System.Windows.Forms.RadioButton
    Friend WithEvents FRM_Animate As System.Windows.Forms.GroupBox
    Public WithEvents FRM_BackColor As System.Windows.Forms.GroupBox
    Public WithEvents BTN_BackColor As System.Windows.Forms.Button
    Friend WithEvents LBL_BackColor As System.Windows.Forms.Label
    Public WithEvents BTN_ResetBackColor As System.Windows.Forms.Button
    Public WithEvents LBL_ReadOnly As System.Windows.Forms.Label
    Friend WithEvents BTN_SameAsParent As AFTButtonSplit
    Friend WithEvents GRD_JctResults As RENVEVIAGrid
    Friend WithEvents GRD_PipeResults As RENVEVIAGrid
    ''' <summary>
    ''' The type is written as plain Panel, so it resolves only while System.Windows.Forms is
    ''' imported for this file or project.
    ''' </summary>
    Public WithEvents FRM_ShowJctResults As Panel
    Public WithEvents OPT_CollapseJctResults As RadioButton
    Public WithEvents OPT_ShowAllJctResults As RadioButton
    Public WithEvents OPT_ShowSelectedJctResults As RadioButton
    Public WithEvents FRM_ShowPipeResults As Panel
    Public WithEvents OPT_CollapsePipeResults As RadioButton
    Public WithEvents OPT_ShowAllPipeResults As RadioButton
End Class
