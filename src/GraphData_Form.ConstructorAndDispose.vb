' Partial form class that holds the graph form's state fields, its constructor and its disposal,
' and declares the controls used on several of its tabs. The constructor builds the controls first
' and then passes the form to CommonControls.InitListControls. Dispose releases the designer's
' components container only on an explicit dispose and always finishes in the base class. The
' fields set up here begin with their starting values and are shared by the rest of the class.
Imports System.Math
Imports DevExpress.XtraCharts
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Utils.DPI
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Windows.Forms
Imports RENVEVIA.Numer
Imports DevExpress.XtraTreeList
Imports extensions

Partial Friend Class GraphData_Form : Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside the form can read or set it; it starts False for each new form.
    ''' </summary>
    Public GraphDataLoaded As Boolean = False
    Private skipdata As Integer = 1
    Private ScenarioIDXsExisting As New List(Of Integer)
    ''' <summary>
    ''' Each formusageEnum value gets its own list of scenario indexes. The dictionary starts empty,
    ''' and the Dictionary indexer throws KeyNotFoundException for a key that was never added.
    ''' </summary>
    Private ScenarioIDXsSelected As New Dictionary(Of formusageEnum, List(Of Integer))
    Private SlurryUnavailableMsg As String = ""

    Private TransientDataExists As Boolean = False
    Private LoadingGraphAnnotation As Boolean = False
    Private tip As New AFTTooltipHTML2, lasttip As String = ""
    Friend tt As New ToolTip, currentToolTipText As String = ""
    Private SuppressCheckEvent As Boolean = False '/// so that changing check state of nodes in setcheck functions don't fire the node check event code


    ''' <summary>
    ''' Starts at None, so no extra pipe information mode is active until one is chosen.
    ''' </summary>
    Private CurrentTransientPipeAdditionalInfoMode As TransientPipeAdditionalInfoMode = TransientPipeAdditionalInfoMode.None

    ''' <summary>
    ''' InitializeComponent has to run first, because it creates the form's controls before the form
    ''' is passed to InitListControls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        CommonControls.InitListControls(Me)
    End Sub

    Dim bhp As Boolean 'set once the form is disposed

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Only an explicit dispose sets the flag and disposes components. The finalizer path,
        ' where Disposing is False, goes straight to the base call.
        If Disposing Then
            ' The flag only ever moves from False to True, so disposing more than once leaves it
            ' True.
            If bhp = False Then bhp = True
            ' components can be Nothing when the designer added no components, so it is tested
            ' before it is disposed.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Runs whether Disposing is True or False, so the base Form always gets to release its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets handlers attach to these controls with Handles clauses. Public access lets
    ''' code outside the form reach each control directly.
    ''' </summary>
    Public WithEvents chk_PvSShowCompositePumpCurves As System.Windows.Forms.CheckBox
    Public WithEvents btn_PvSCurveGenerationHelp As System.Windows.Forms.Button
    Public WithEvents chk_PvSShowIndividualPumpCurves As System.Windows.Forms.CheckBox
    Public WithEvents opt_PvSFlowRangeAutomatic As System.Windows.Forms.RadioButton
    Public WithEvents opt_PvSFlowRangeUser As System.Windows.Forms.RadioButton
    Public WithEvents lbl_PvSFlowStartUnits As System.Windows.Forms.Label
    Public WithEvents pnl_PvSFlowRange As System.Windows.Forms.Panel
    Public WithEvents chk_PvSValveStateChanges As System.Windows.Forms.CheckBox
    Public WithEvents btn_PvSSelectAllControlValves As System.Windows.Forms.Button
    Public WithEvents btn_PvSSelectNoneControlValves As System.Windows.Forms.Button
    Public WithEvents chklst_PvSMultiplePumps As CodeBase.RENVEVIACheckedListBox
    Public WithEvents cmb_PvSDataPoints As CodeBase.RENVEVIAComboBox
    Public WithEvents chklst_PvSControlValves As CodeBase.RENVEVIACheckedListBox
    Public WithEvents btn_PvSSelectAllPumps As System.Windows.Forms.Button
    Public WithEvents btn_PvSSelectNonePumps As System.Windows.Forms.Button
    Public WithEvents lst_PvSSinglePumps As CodeBase.RENVEVIAListBox
    Public WithEvents lbl_PvSDataPoints As System.Windows.Forms.Label
    Public WithEvents tab_PvS As DevExpress.XtraTab.XtraTabPage
    Public WithEvents tab_SystemCurve As DevExpress.XtraTab.XtraTabPage
    Public WithEvents cmb_TransientPipeYUnits As CodeBase.UnitComboBox
    Public WithEvents cmb_TransientPipeXUnits As CodeBase.UnitComboBox
    Public WithEvents lst_TransientPipeSections As CodeBase.RENVEVIAListBox
    Public WithEvents btn_TransientPipeSelectAddPipe As System.Windows.Forms.Button
    Public WithEvents btn_TransientPipeSelectRemovePipe As System.Windows.Forms.Button
    Public WithEvents btn_TransientPipeSelectClearPipes As System.Windows.Forms.Button
    Public WithEvents TVW_TransientPipeSelect As System.Windows.Forms.TreeView
    Public WithEvents lbl_TransientPipePipe As System.Windows.Forms.Label
    Public WithEvents lbl_TransientPipeSection As System.Windows.Forms.Label
    Public WithEvents lbl_TransientPipeSectionHeader As System.Windows.Forms.Label
    ''' <summary>
    ''' The all-times and user-specified options come in pairs with the start and stop time text
    ''' boxes that follow.
    ''' </summary>
    Public WithEvents opt_TransientPipeStartStoptimeAllTimes As System.Windows.Forms.RadioButton
    Public WithEvents opt_TransientPipeStartStoptimeUserSpecified As System.Windows.Forms.RadioButton
    Public WithEvents txt_TransientPipeStartTime As System.Windows.Forms.TextBox
    Public WithEvents txt_TransientPipeStoptime As System.Windows.Forms.TextBox
    Public WithEvents lbl_TransientPipeTimes As System.Windows.Forms.Label
    Public WithEvents pnl_TransientPipeTimeFrame As System.Windows.Forms.Panel
    Public WithEvents lbl_TransientPipeParameterY2 As System.Windows.Forms.Label
    Public WithEvents lbl_TransientPipeXUnits As System.Windows.Forms.Label
    Public WithEvents tab_TransientPipe As DevExpress.XtraTab.XtraTabPage
    Public WithEvents opt_TransientJunctionsTimeUserSpecified As System.Windows.Forms.RadioButton
    Public WithEvents opt_TransientJunctionsTimeAllTimes As System.Windows.Forms.RadioButton
    Public WithEvents txt_TransientJunctionsStoptime As System.Windows.Forms.TextBox
End Class
