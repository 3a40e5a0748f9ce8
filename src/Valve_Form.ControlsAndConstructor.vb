' Declares the valve editing form's fields and controls, and builds and tears the form down. The
' constructor creates the designer controls through InitializeComponent and then hands the form to
' CommonControls.InitListControls. Dispose releases the designer's component container before the
' base form cleans up. Field initializers, including the three tab pages and the empty valve
' dictionary, run right after MyBase.New and so before InitializeComponent. The form implements
' shared interfaces for junction, curve data, transient, optimization and filling-draining work.
Imports System.Math
Imports DevExpress.Utils
Imports C1.Win.C1FlexGrid
Imports Microsoft.VisualBasic.Information
Imports System.Text.Json
Imports System.ServiceModel.Channels

Partial Friend Class Valve_Form
    Inherits System.Windows.Forms.Form
    Implements iCommonJunctionForm, iSpecWinCurveData, iCommonJunctionTransientform,
                   iSpecWinOptimization, iFillingDraining

#Region "Controls Setup"

#Region "Variable Declarations"
    ''' <summary>
    ''' Created by field initializers, so these pages already exist by the time InitializeComponent
    ''' runs.
    ''' </summary>
    Friend WithEvents TAB_Characteristic_Graph As New RENVEVIATabPage
    Friend WithEvents TAB_Characteristic_Data As New RENVEVIATabPage
    Friend WithEvents TAB_TransBehavior_Graph As New RENVEVIATabPage

    ' Flags
    ''' <summary>
    ''' Stays False until the combo boxes are set up, and the list box flag below works the same
    ''' way.
    ''' </summary>
    Private AFTComboBoxesInitialized As Boolean = False
    Private AFTListBoxesInitialized As Boolean = False
    Private PreviousEquivLengthUnits As String = "None"
    Public ModelSavedStateAfterClose As ModelSaveFlagEnum = ModelSavedFlag
    ''' <summary>
    ''' Starts empty; each key maps to a list of string and integer pairs, and reading a key that
    ''' was never added throws rather than returning an empty list.
    ''' </summary>
    Private GenericValveDict As Dictionary(Of String, List(Of Tuple(Of String, Integer))) = New Dictionary(Of String, List(Of Tuple(Of String, Integer)))

    ''' <summary>
    ''' Starts with no alternate loss method selected.
    ''' </summary>
    Private LocalAltLossFactorMethod As alternateLossMethodEnum = GlobalDeclarations.alternateLossMethodEnum.alternateLossMethodNone

    ' Toolbox for textboxes
    Public TTController As DevExpress.Utils.ToolTipController = New DevExpress.Utils.ToolTipController

    Private bbn As Boolean

#End Region

#End Region

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        ' Instance field initializers run right after this base call, before InitializeComponent.
        MyBase.New()
        InitializeComponent()
        ' Runs last, once InitializeComponent has created the controls on Me.
        CommonControls.InitListControls(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from the finalizer, so managed components are released
        ' only on an explicit Dispose.
        If Disposing Then
            ' Becomes True on the first explicit dispose and stays True on any repeat call.
            If Not bbn Then bbn = True
            If components IsNot Nothing Then components.Dispose()
        End If
        ' Runs on both the explicit and the finalizer path.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so handlers with a Handles clause on these controls are hooked up when
    ''' the field is assigned and moved over when it is replaced.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As System.Windows.Forms.Timer
    Public WithEvents BTN_OK As System.Windows.Forms.Button
    Public WithEvents CMB_SameAs As RENVEVIAComboBox
    Public WithEvents BTN_Jump As System.Windows.Forms.Button
    Public WithEvents CMB_Name As RENVEVIAComboBox
    Public WithEvents LBL_UpstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_DownstreamPipe As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Upstream As System.Windows.Forms.Label
    Public WithEvents LBL_ConnectedPipe_Downstream As System.Windows.Forms.Label
    Public WithEvents FRM_Pipes As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Cancel As System.Windows.Forms.Button
    Public WithEvents BTN_Help As System.Windows.Forms.Button
    Public WithEvents CMB_CustomList As RENVEVIAComboBox
    Public WithEvents CHK_ElevationSame As System.Windows.Forms.CheckBox
    Public WithEvents TXT_ElevationOut As System.Windows.Forms.TextBox
    Public WithEvents CMB_ElevationUnits As UnitComboBox
    Public WithEvents TXT_Elevation As System.Windows.Forms.TextBox
    Public WithEvents LBL_ElevationOut As System.Windows.Forms.Label
    Public WithEvents LBL_ElevationIn As System.Windows.Forms.Label
    Public WithEvents FRM_Elevation As System.Windows.Forms.GroupBox
    Public WithEvents CMB_IDUnits As UnitComboBox
    Public WithEvents TXT_ID As System.Windows.Forms.TextBox
    Public WithEvents TXT_FD As System.Windows.Forms.TextBox
    Public WithEvents TXT_FL As System.Windows.Forms.TextBox
    Public WithEvents TXT_xt As System.Windows.Forms.TextBox
    Public WithEvents CMB_RestrictedAreaUnits As UnitComboBox
    Public WithEvents TXT_RestrictedArea As System.Windows.Forms.TextBox
    Public WithEvents TXT_PctOpen As System.Windows.Forms.TextBox
    Public WithEvents LBL_MultiplierDiameterUnits As System.Windows.Forms.Label
    Public WithEvents LBL_OptionalColor As System.Windows.Forms.Label
    Public WithEvents GRD_LossMultiplier As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Public WithEvents TXT_Check As System.Windows.Forms.TextBox
    Public WithEvents BTN_ScaleMultiplier As System.Windows.Forms.Button
    Public WithEvents BTN_GetNominalID As System.Windows.Forms.Button
    Public WithEvents TAB_Curve_LossMultipliers As RENVEVIATabPage
    Public WithEvents TXT_MaxAxisValue As System.Windows.Forms.TextBox
    Public WithEvents BTN_UpdateGraph As System.Windows.Forms.Button
    Public WithEvents LBL_MaxAxis As System.Windows.Forms.Label
    Public WithEvents TAB_Curve_Graph As RENVEVIATabPage

End Class
