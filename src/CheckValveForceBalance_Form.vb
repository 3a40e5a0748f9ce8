' Declares the designer half of a partial Windows Forms class for entering check valve force
' balance data. It holds the form's controls, a small amount of form-level state, and bitmap
' fields for help diagrams. The Dispose override releases the designer component container and
' then always passes control to the base form. Controls are declared WithEvents so that Handles
' clauses in the class can bind to their events. The flags and bitmaps are only declared here, and
' nothing in this part assigns or reads them.
Option Explicit On
Option Strict On
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CheckValveForceBalance_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form's Dispose still runs even if disposing the
        ' component container throws.
        Try
            ' When disposing is False, the call comes from finalization, so managed components are
            ' left alone. The container can also be Nothing if no component was ever added to it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base class tears down the window handle and the child controls, so it has to run
            ' on both paths.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These are Friend rather than Private, so any code in the same assembly can reach the
    ''' controls directly.
    ''' </summary>
    Friend WithEvents BTN_Cancel As System.Windows.Forms.Button
    Friend WithEvents LBL_SpringConstant As System.Windows.Forms.Label
    Friend WithEvents BTN_ShowCVThetaGraph As System.Windows.Forms.Button
    Friend WithEvents FRM_SwingCheck_Model As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The disk area and disk weight unit pickers use the custom UnitComboBox type rather than the
    ''' standard ComboBox.
    ''' </summary>
    Friend WithEvents CMB_DiskAreaUnits As UnitComboBox
    Friend WithEvents CMB_DiskWeightUnits As UnitComboBox
    Friend WithEvents OPT_ValveOrientation_Vertical As System.Windows.Forms.RadioButton
    Friend WithEvents CMB_ValveOrientationAngle As System.Windows.Forms.ComboBox
    Friend WithEvents PIC_ValveOrientationAngle As System.Windows.Forms.PictureBox
    Friend WithEvents LBL_ValveOrientationAngle As System.Windows.Forms.Label
    Friend WithEvents PIC_CheckValveDiagram As System.Windows.Forms.PictureBox
    Friend WithEvents FRM_InertiaModel As System.Windows.Forms.GroupBox
    Friend WithEvents NavBarUnits As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents NavBarGroup1 As DevExpress.XtraNavBar.NavBarGroup
    Friend WithEvents TIM_WaitToShow As System.Windows.Forms.Timer
    Friend WithEvents TIM_VisibleLength As System.Windows.Forms.Timer
    Friend WithEvents FlyoutPanel1 As DevExpress.Utils.FlyoutPanel
    Friend WithEvents FlyoutPanelControl1 As DevExpress.Utils.FlyoutPanelControl
    Friend WithEvents GRP_ValveOrientation As AFTCheckedGroupBox
    Friend WithEvents GRP_DisplacedFluidMass As System.Windows.Forms.GroupBox
    Friend WithEvents GRP_SpringProperties As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_SwingIncludeSpring As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_FullyClosedDeg As System.Windows.Forms.Label
    Friend WithEvents LBL_FullyOpenDeg As System.Windows.Forms.Label
    Friend WithEvents LBL_ValveOrientationUserSpecDeg As System.Windows.Forms.Label
    ''' <summary>
    ''' The context menu and its items are declared like any other control, and mCopy, mPaste and
    ''' the rest are raised through their own WithEvents fields.
    ''' </summary>
    Friend WithEvents mEditGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mAddTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mCvVsTime As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mChangeMaxDataPoints As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_EditCvThetaGrid As AFTButtonSplit
    Friend WithEvents GRP_CounterweightLever As System.Windows.Forms.GroupBox
    Friend WithEvents CHK_SwingEnableCounterweight As System.Windows.Forms.CheckBox

#Region "Variable declarations"
    '======================================================================================
    '* Storage variables
    '======================================================================================

    '* Variables to store the object being worked with
    Private FormJctObj As JunctionCommon

    '======================================================================================
    '* Form level flags and variables
    '======================================================================================
    Dim IsOPTInertiaDecelerateChecked As Boolean
    Dim HighlightOn As Integer

    '* This variable remembers how the form is used. This cannot be set in design because
    '  multiple copies of the form are needed for setting up each valve condition.
    '  Usage options are listed in the specwinUsageEnum.

#End Region

#Region "Help Diagrams"

    ''' <summary>
    ''' The Greek letters are stored as Unicode string literals, so the source file's encoding has
    ''' to be preserved for them to stay intact.
    ''' </summary>
    Private Const THETA As String = "Θ"
    Private Const ALPHA As String = "α"

    ''' <summary>
    ''' Each Bitmap field starts as Nothing, and none of them is loaded in this part of the class.
    ''' </summary>
    Dim DiagBase As System.Drawing.Bitmap 'Background - show always
    Dim DiagLength As System.Drawing.Bitmap
    Dim DiagArea As System.Drawing.Bitmap
    Dim DiagWeight As System.Drawing.Bitmap
    Dim DiagInertia As System.Drawing.Bitmap
    Dim DiagTheta As System.Drawing.Bitmap
    Dim DiagSpring As System.Drawing.Bitmap
    Dim DiagTorqueForce As System.Drawing.Bitmap
    Dim DiagAlpha As System.Drawing.Bitmap
    Dim DiagSpringInputs As System.Drawing.Bitmap

    ''' <summary>
    ''' This second group, with the CW suffix, mirrors the base, weight, inertia and length fields
    ''' above and adds a Beta diagram.
    ''' </summary>
    Dim DiagBaseCW As System.Drawing.Bitmap
    Dim DiagWeightCW As System.Drawing.Bitmap
    Dim DiagBeta As System.Drawing.Bitmap
    Dim DiagInertiaCW As System.Drawing.Bitmap
    Dim DiagLengthCW As System.Drawing.Bitmap

    ''' <summary>
    ''' Two more reference bitmaps complete the set, one paired with the CW group and one with the
    ''' base group.
    ''' </summary>
    Dim DiagCWRefs As System.Drawing.Bitmap
    Dim DiagBaseRefs As System.Drawing.Bitmap

#End Region

#Region "Highlighting"

#End Region

End Class
