' Declares the designer-managed half of a partial Windows form: the controls it owns, its
' disposal, and the private state the form's logic uses. Every control field except the tooltip is
' declared WithEvents, so handlers elsewhere in the class can bind to them with Handles clauses.
' Private fields track whether changes were made, a load flag, a grid row and column, and a
' numbered-steps directions feature. That feature has a current step, enabled and disabled number
' bitmaps, and flash state for the timer.
Imports System.Math
Imports DevExpress.XtraEditors
Imports EGIS.ShapeFileLib
Imports ArrowGlobalConstants
Imports ArrowGlobals
Imports Arrow.ArrowGlobals.Colors
Imports ArrowPipeNetDrawing
Imports C1.Win.C1FlexGrid
Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports DevExpress.Utils
Imports System.Drawing.Drawing2D
Imports System.IO.Stream
Imports System.Data.OleDb
Imports System.Drawing
Imports System.Windows.Forms
Imports ArrowCustomPipeNetworkClasses
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class GlobalEdit_Pipe_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first so the WithEvents controls exist before any handler or
    ''' other code uses them.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False on the finalizer path, where managed objects must not be touched, so
        ' the component container is released only on an explicit Dispose.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form's cleanup runs on both paths, whatever the container holds.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip
    Public WithEvents OPT_DisplayPipes_All As RadioButton
    Public WithEvents OPT_DisplayPipes_Selected As RadioButton
    Public WithEvents GRD_SpecificPipeChanges As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents BTN_ApplyChanges As Button
    Public WithEvents BTN_Cancel As Button
    Public WithEvents BTN_Help As Button
    Public WithEvents BTN_OpenSpecWindow As Button
    Public WithEvents BTN_OK As Button
    Public WithEvents BTN_Select_Special As Button
    Friend WithEvents PIC_5 As PictureBox
    Friend WithEvents PIC_4 As PictureBox
    Friend WithEvents PIC_3b As PictureBox
    Friend WithEvents PIC_1 As PictureBox
    Friend WithEvents PIC_3a As PictureBox
    Friend WithEvents PIC_2 As PictureBox
    Friend WithEvents BTN_Directions As Button
    Friend WithEvents PNL_DirectionsFlyoutSpace As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents LBL_Directions5 As Label
    Friend WithEvents LBL_Directions4 As Label
    Friend WithEvents LBL_Directions3b As Label
    Friend WithEvents LBL_Directions3_Body As Label
    Friend WithEvents LBL_Directions3a As Label
    Friend WithEvents LBL_Directions2_Body As Label
    Friend WithEvents LBL_Directions2 As Label
    Friend WithEvents LBL_Directions1_Body As Label
    Friend WithEvents LBL_Directions1 As Label
    Friend WithEvents LBL_Directions5_Body As Label
    Friend WithEvents LBL_Directions4_Body As Label
    Friend WithEvents FLY_Directions As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    ''' <summary>
    ''' A WithEvents Timer only raises Tick while enabled, so flashing depends on code starting and
    ''' stopping it.
    ''' </summary>
    Friend WithEvents TIM_DirectionsFlash As Timer
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel7 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents PNL_ChangesAppliedFlyoutSpace As Panel
    Friend WithEvents FLY_ChangesApplied As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl2 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents LBL_ChangesApplied As Label
    Friend WithEvents Panel3 As Panel

    ''' <summary>
    ''' Starts False; fields without an initializer take their type's default.
    ''' </summary>
    Private ChangesMade As Boolean
    Private LoadFlag As Boolean
    Private ColOnFocusGEHT As Integer
    Private RowOnFocusGEHT As Integer

    ''' <summary>
    ''' A class field declared without As is typed Object whatever Option Infer says, so this holds
    ''' a boxed Integer starting at 1.
    ''' </summary>
    Private StepNumber = 1 '-------- Steps Feature -------

    ''' <summary>
    ''' Both bitmap lists start empty and must be filled before code indexes them by step.
    ''' </summary>
    Private EnabledNumberImages As New List(Of Bitmap) '-------- Steps Feature -------
    Private DisabledNumberImages As New List(Of Bitmap) '-------- Steps Feature -------
    Private FlashOn As Boolean = False '-------- Steps Feature -------
    ''' <summary>
    ''' Both flash fields start at off and zero, so a flash sequence begins from a known state.
    ''' </summary>
    Private NumFlashes As Integer = 0 '-------- Steps Feature -------
    Private CurrentStepColorLabel As Color = Color.DarkTurquoise '-------- Steps Feature -------
    ''' <summary>
    ''' ControlPaint.Light gives a lighter shade of Turquoise, worked out once when the form is
    ''' constructed.
    ''' </summary>
    Private CurrentStepColorImage As Color = ControlPaint.Light(Color.Turquoise) '-------- Steps Feature -------

End Class
