' Designer half of a Windows Forms dialog that implements Junction_Mod.iCommonJunctionForm and
' declares its labels, group boxes, elevation text and unit controls and tooltips. It also holds
' the per-instance state fields. The constructor builds the controls through InitializeComponent,
' and Dispose releases the designer's component container before the base form.
Imports C1.Framework
Imports C1.Win
Imports System.Diagnostics
Imports System.Math
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports EpanetUtilities

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Separator_Form
    Inherits System.Windows.Forms.Form
    Implements Junction_Mod.iCommonJunctionForm

    ''' <summary>
    ''' InitializeComponent assigns the WithEvents fields below, which is what attaches any
    ''' Handles-clause event handlers to those controls.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit Dispose call passes True and releases managed components; the finalizer
        ' path goes straight to the base call.
        If Disposing Then
            Static TerminateCalled As Boolean
            If Not TerminateCalled Then
                TerminateCalled = True
            End If
            ' The container is Nothing if the designer never created one, so this check avoids a
            ' NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base form is disposed on both paths, after this form's own container.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_NoFluids As System.Windows.Forms.Label
    Friend WithEvents LBL_LayersInfoHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents TTP_InputInvalid As System.Windows.Forms.ToolTip

    Private mvarFormUsage As GlobalDeclarations.specwinUsageEnum
    Public FormJctObj As JunctionCommon
    Private OriginalCustomData As String

    'Default sizing rules for each of the fields that can be affected by user resizing
    Private GridWidth(4) As Single
    ''' <summary>
    ''' Like GridWidth, this has an upper bound of 4 and so holds five entries, indexes 0 through 4.
    ''' </summary>
    Private GridLeft(4) As Single

    Private LoadFlag As Boolean
    Private CloseFormFlag As Boolean
    Private RowOnFocus As Short
    Private ColOnFocus As Short
    Private HighlightOn As Short
    Private Popup As Short

    'Local variables for the change multiple pump curve***
    Private GridLeftShow As Single '***End of addition

    'To avoid error in speed and user unable to change pump characteristic.
    Public AFTComboBoxesInitialized As Boolean = False
    Public AFTListBoxesInitialized As Boolean = False

    Private FillGrid As Short
    Private NumPureFluidsLocal As Short
    Private PureFluidNamesLocal() As String
    Private PureFluidIRLocal() As Long
    Private FullBuildStringUponFormEntry As String
    Private OutputDependentBuildStringUponEntry As String
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag

    Public Cancelled As Boolean
    Public JumpToJctIndex As Short
    Public JumpToPipeIndex As Short
    Public CurrentJctIndex As Short

    ''' <summary>
    ''' These constants have no As clause, so their type is taken from the string literals.
    ''' </summary>
    Const ALL_FLOW = "All Available"
    Const SPECIFIED_FLOW = "Specified"
    Private PipeTagOrder() As Short
    ''' <summary>
    ''' A field initializer runs before the constructor body, so the controller exists before
    ''' InitializeComponent is called.
    ''' </summary>
    Private TTController As New ToolTipController

End Class
