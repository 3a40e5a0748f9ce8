<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class PumpSuggestForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 is declared without WithEvents, so no method can attach to its events through a
    ''' Handles clause.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The Public WithEvents controls can be reached from any code holding the form. The Friend
    ''' ones are visible only inside this assembly. Changing a modifier changes who can read or
    ''' replace the control.
    ''' </summary>
    Public WithEvents TIM_ButtonFlash As System.Windows.Forms.Timer
    Public WithEvents BTN_ApplyPumpData As System.Windows.Forms.Button
    Public WithEvents BTN_ShowPump As System.Windows.Forms.Button
    Public WithEvents BTN_File As System.Windows.Forms.Button
    Public WithEvents BTN_Copy As System.Windows.Forms.Button
    Public WithEvents CMB_BasisPump As RENVEVIAComboBox
    Public WithEvents LBL_OperatingFlow As System.Windows.Forms.Label
    Public WithEvents LBL_OperatingFlowHeader As System.Windows.Forms.Label
    Public WithEvents LBL_OperatingNPSHA As System.Windows.Forms.Label
    Public WithEvents LBL_OperatingHead As System.Windows.Forms.Label
    Public WithEvents LBL_OperatingNPSHAHeader As System.Windows.Forms.Label
    Public WithEvents LBL_OperatingHeadHeader As System.Windows.Forms.Label
    Public WithEvents FRM_Pump As System.Windows.Forms.GroupBox
    Public WithEvents BTN_Search As System.Windows.Forms.Button
    Public WithEvents CHK_BEP As System.Windows.Forms.CheckBox
    Public WithEvents CHK_NPSH As System.Windows.Forms.CheckBox
    Friend WithEvents cmFlow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mVolFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mMassFlow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mInUnits As System.Windows.Forms.ToolStripMenuItem

    Private NumDBPumpsWithCurve As Integer                'number of pumps in database with curves and pump curve suffix(if table exists)
    Private AllDBPumpsWithCurve As JunctionCommon()       'all pumps in the database with curves and pump curve suffix (if applicable)
    Friend NumValidDBPumps As Integer                     'number of pumps in database meeting user's criteria (NPSHa and Q/QBep)
    Private ValidDBPumps As JunctionCommon()              'pumps in database meeting user's criteria (NPSHa and Q/QBep)
    Private NumTempPumps As Integer                       'number of temp. pumps for displaying curves
    Private TempPump As CustomJct()                       'temp. pumps for displaying curves (NOTE: We may not want to display a pump curve for all pumps that meet the selection criteria)
    Private NumEngDBs As Integer                          'number of engineering (*.iqd) databases
    ''' <summary>
    ''' EngDBFilename, EngDBDescription, EngDBSourceType and EngDBIsPipeMaterial are declared
    ''' without bounds, so they stay Nothing until code elsewhere on the form sizes them.
    ''' </summary>
    Private EngDBFilename() As String
    Private EngDBDescription() As String
    Private EngDBSourceType() As DatabaseObject.dbsourcetypeEnum
    Private EngDBIsPipeMaterial() As Boolean
    Private SourceDBNum As Integer
    Private TempSourceDBObj As DatabaseObject
    Private TempTargetDBObj As DatabaseObject
    Private SwitchFlag As Boolean
    Friend OperatingHeadFeet As Single
    Friend OperatingFlowCFS As Single
    Friend OperatingNPSHAFeet As Single
    Friend OperatingDensity As Single
    Friend OperatingPressurePSID As Single
    Friend IQXReturnString As String
    Private NodeTitle As String
    Private HeadCurveName As String
    Private EfficiencyCurveName As String
    Private NPSHCurveName As String
    Private PumpModelHeading As String
    Private PumpImpellerSizeHeading As String
    Private PumpSpeedHeading As String
    Private CurveTypeHeading As String
    Private CurveSectionHeading As String
    Private BeginPointsHeading As String
    Private EndPointsHeading As String
    Private PointDataHeading As String
    Private DefaultIQHeadUnits As String
    Private DefaultIQVolFlowUnits As String
    Private DefaultHeadHigh As Single
    Private DefaultHeadLow As Single
    Private DefaultBEPHigh As Single
    Private DefaultBEPLow As Single
    Private DefaultNPSHLow As Single
    Private LoadFlag As Boolean
    Private SortedPumpIndex() As Integer
    Private ButtonFlashCount As Integer
    Private OriginalDirectory As String
    Private InternetDatabaseSelection As PumpSuggestForm.InternetDBEnum
    Private RecentDatabase As Integer

    ''' <summary>
    ''' The debugger treats this constructor as non-user code, so with Just My Code enabled it steps
    ''' over the call into InitializeComponent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call. During finalization
        ' (Disposing False) the objects in the container may already have been finalized, so
        ' touching them there is not allowed.
        If Disposing Then
            ' components stays Nothing unless InitializeComponent assigns it. Without this check,
            ' disposing a form with no container would throw a NullReferenceException.
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths. Skipping it would leave the form's window handle and
        ' the base class's own resources unreleased.
        MyBase.Dispose(Disposing)
    End Sub

End Class
