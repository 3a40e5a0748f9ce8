Imports ArrowDll
Imports OutputArrow
Imports FilterData
Imports PrintObjectLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class GraphData_Form
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As Panel
    Friend WithEvents pnl_PVSControlValvesListCommands As Panel
    Friend WithEvents pnl_GradelineParameters As Panel
    Friend WithEvents pnl_PvSPumpsDDRight As Panel
    Friend WithEvents pnl_PVSPumpsListCommands As Panel
    Friend WithEvents cmb_PvSGenerationMethod As ComboBox
    Friend WithEvents btn_Apply As AFTButtonSplit
    Friend WithEvents lbl_ProfileParameter As RENVEVIATableLayoutLabelWithButton
    Friend WithEvents lbl_ProfilePipes As Label
    Friend WithEvents lbl_ProfilePathType As Label
    Friend WithEvents pnl_ProfilePipesDDRight As Panel
    Friend WithEvents pnl_ProfilePipeListCommands As Panel
    Friend WithEvents lbl_ProfileMaxMin As Label
    Friend WithEvents lbl_ProfileAnimate As Label
    Friend WithEvents lbl_ProfileDesignAlert As Label
    Friend WithEvents cmb_ProfilePathType As ComboBox
    Friend WithEvents cmb_ProfileMaxMin As ComboBox
    Friend WithEvents lbl_GradelinePathType As Label
    Friend WithEvents pnl_GradelinePipesDDRight As Panel
    Friend WithEvents pnl_GradelinePipesCommands As Panel
    Friend WithEvents lbl_GradelineMaxMin As Label
    Friend WithEvents lbl_GradelineAnimate As Label
    Friend WithEvents lbl_GradelineDesignAlert As Label
    Friend WithEvents cmb_GradelinePathType As ComboBox
    Friend WithEvents lbl_GradelineParametersDDLeft As Label
    Friend WithEvents pnl_SolutionsParametersSelectedDDRight As Panel
    Friend WithEvents lbl_SolutionsParameterFilter As Label
    Friend WithEvents lbl_SolutionsComponents As Label
    Friend WithEvents lbl_SolutionsPipesOrJunctions As Label
    Friend WithEvents pnl_SolutionsComponentsDDRight As Panel
    Friend WithEvents pnl_SolutionsComponentsCommands As Panel
    Friend WithEvents cmb_SolutionsComponentsFilter As ComboBox
    Friend WithEvents lbl_SolutionsParameters As Label
    Friend WithEvents cmb_SolutionsParameter As ComboBox
    ''' <summary>
    ''' ErrorProvider keeps one error string per control. Setting an empty string clears that
    ''' control's mark.
    ''' </summary>
    Friend WithEvents ErrorProvider1 As ErrorProvider
    Friend WithEvents pnl_PvSControlValvesDDLeft As Panel

    Friend WithEvents btn_ProfileScenario As AFTButtonSplit
    Friend WithEvents pnl_TransientPipeScenarios As Panel
    Friend WithEvents pnl_TransientPipeScenario As Panel
    Friend WithEvents lbl_TransientPipeScenarios As Label
    Friend WithEvents lbl_ProfileScenario As Label
    Friend WithEvents pnl_TransientJunctionsScenarios As Panel
    Friend WithEvents btn_TransientJunctionsScenario As AFTButtonSplit
    Friend WithEvents pnl_TransientJctScenario As Panel
    Friend WithEvents lbl_TransientJunctionsScenario As Label
    Friend WithEvents pnl_ForcesScenarios As Panel
    Friend WithEvents btn_ForcesScenario As AFTButtonSplit
    Friend WithEvents pnl_ForcesScenario As Panel
    Friend WithEvents lbl_ForcesScenario As Label
    Friend WithEvents pnl_ProfileScenarios As Panel
    Friend WithEvents pnl_ProfileScenario As Panel
    Friend WithEvents lbl_SlurryError As Label
    Friend WithEvents tl_SlurryRange As TableLayoutPanel
    Friend WithEvents btn_TransientPipeScenarios As AFTButtonSplit
    ''' <summary>
    ''' mSelectScenario and mCurrentScenarioOnly belong to this strip.
    ''' </summary>
    Friend WithEvents mnuMultiScenario As ContextMenuStrip
    Friend WithEvents mSelectScenario As ToolStripMenuItem
    Friend WithEvents mCurrentScenarioOnly As ToolStripMenuItem
    Friend WithEvents pnl_XTSScenarios As Panel
    Friend WithEvents btn_XTSScenario As AFTButtonSplit
    Friend WithEvents pnl_XTSScenario As Panel
    Friend WithEvents lbl_XTSScenario As Label
    Friend WithEvents pnl_PFASelectedForces As Panel
    Friend WithEvents Panel13 As Panel
    Friend WithEvents Panel1 As Panel
    ''' <summary>
    ''' The four mPipeTransientShow items below belong to this strip.
    ''' </summary>
    Friend WithEvents mTransientPipeAdditionalInfo As ContextMenuStrip
    Friend WithEvents mPipeTransientShowNone As ToolStripMenuItem
    Friend WithEvents mPipeTransientShowLength As ToolStripMenuItem
    Friend WithEvents mPipeTransientShowElevation As ToolStripMenuItem
    Friend WithEvents mPipeTransientShowBoth As ToolStripMenuItem

#Region "Module Level Declarations"
    ''' <summary>
    ''' These are the integer codes for the two arrangements. Compare against these names, not the
    ''' bare literals 0 and 1, so that every comparison follows any change made here.
    ''' </summary>
    Private Const SERIES As Integer = 0
    Private Const PARALLEL As Integer = 1
    ''' <summary>
    ''' As with any enum field, this starts at the formusageEnum member whose value is 0 until it is
    ''' assigned.
    ''' </summary>
    Private mFormUsageType As formusageEnum
    ''' <summary>
    ''' Integer field that starts at 0 until it is assigned.
    ''' </summary>
    Private GraphTypeLastTime As Integer
    ''' <summary>
    ''' All of these flags start False when the form is created.
    ''' </summary>
    Private DirtyColors As Boolean
    Private DirtyGraphTitle As Boolean
    Private DirtyLeftTitle As Boolean
    Private DirtyBottomTitle As Boolean
    Private DirtyLegend As Boolean
    Private DirtyYAxis As Boolean
    Private GraphSetColors As Boolean
    ''' <summary>
    ''' These title strings start as Nothing until they are assigned.
    ''' </summary>
    Private TempGraphTitle As String
    Private TempLeftTitle As String
    Private TempRightTitle As String
    Private TempBottomTitle As String


    'Graph Options (start)
    'the below value is the number of internal pipe results 
    Private NumInternalPipeResults As Integer

    'This is a dimensioned array with each element containing information about the internal pipe result at a specific location (internal pipe stations)
    Private InternalPipeResults() As InternalPipeResultsInfo

    'An array of values for each pump in the network
    'Note: PumpData is an array of "JctInfo" structure.  This structure is also used to store check/control valve information for charts.
    Private PumpData() As JctInfo

    'The below variable stores the number of pumps in the system that result in flow at the current time
    Private NumPumpsWithFlow As Integer
    'When multiple pumps in parallel exist, a multistage pair is said to exist
    'The below variable counts the total number of multistage pairs in the network
    Private NumPumpsMultistagePairs As Integer


    'A array of values for each CV in the network
    'Note: CVData is an array of "JctInfo" structure.  This structure is also used to store pump valve information for charts.
    Private CVData() As JctInfo
    'The below variable stores the number of cvs in the system that result in control at the current time
    Private NumCVsThatControl As Integer

    'A array of values for each junction in the network
    Private SystemJctData() As JctInfo
    ''' <summary>
    ''' This count is kept apart from SystemJctData, which is Nothing until it is dimensioned. Bound
    ''' loops by the count, and update the count every time the array is resized, or the two will
    ''' disagree.
    ''' </summary>
    Private NumSystemJcts As Integer
    'Graph Options (end)

    ''' <summary>
    ''' The four Y1 fields mirror the four Y2 fields, one set per axis, so a change to one axis
    ''' usually needs the matching change on the other. The description strings start as Nothing,
    ''' not empty, so test them with String.IsNullOrEmpty.
    ''' </summary>
    Private MaxDesignAlertExistsY1 As Boolean
    Private MinDesignAlertExistsY1 As Boolean
    Private MaxDesignAlertDescriptionY1 As String
    Private MinDesignAlertDescriptionY1 As String
    Private MaxDesignAlertExistsY2 As Boolean
    Private MinDesignAlertExistsY2 As Boolean
    Private MaxDesignAlertDescriptionY2 As String
    Private MinDesignAlertDescriptionY2 As String
    Private AllStationsInOutput As Boolean
    Private SomeStationsInOutput As Boolean
    Private ParameterCurrent As GraphMultiParms
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private OutletStationNumberChanged As Boolean
    Private SkippedData As Boolean
    Private CurveExplanationString As String

    ''' <summary>
    ''' Both fields start at 0 until they are set. 0 is a valid row and column index in a grid, so a
    ''' starting value cannot be told apart from a real focus position.
    ''' </summary>
    Private RowOnFocus As Integer
    Private ColOnFocus As Integer
    Private LoadFlag As Boolean

    Private LastUsageWasAnimation As Boolean
    Private NumBackUpTransientListSelectionStatus As Integer
    ''' <summary>
    ''' Kept in step with NumBackUpTransientListSelectionStatus. The array is Nothing until it is
    ''' dimensioned, so indexing it first throws NullReferenceException.
    ''' </summary>
    Private BackUpTransientListSelectionStatus() As Boolean
    Private mvarDirtySet As Boolean
    Private DirtyActive As Boolean

    'The below variables are used for the PvS grid
    Private NumSelectedObjects As Integer
    ''' <summary>
    ''' Kept in step with NumSelectedObjects. The array is Nothing until it is dimensioned.
    ''' </summary>
    Private SelectedObjects() As Boolean

    'the composite curve who's points are used to define the intervals used in compound variation calculations
    Private CompositePumpCurveData As RawDataSet
    ''' <summary>
    ''' Declared with the same type as CompositePumpCurveData but is a separate field; setting one
    ''' leaves the other as it was.
    ''' </summary>
    Private CompositePumpCurveDataMod As RawDataSet

    ''' <summary>
    ''' Single holds about seven significant digits. All of these fields start at 0. Floating-point
    ''' division by 0 gives Infinity or NaN instead of throwing, so an unset value here carries
    ''' quietly into later results.
    ''' </summary>
    Private SlurryVsm As Single
    Private SlurryMdot As Single
    Private SlurryV As Single
    Private SlurryQ As Single
    Private SlurryID As Single
    Private SlurryRho As Single
    Private SlurryPumpsExistAllHaveCurves As Boolean
    Private SlurrySs As Single
    Private SlurryCvd As Single
    ''' <summary>
    ''' Both arrays are Nothing until they are dimensioned, so index them only after a ReDim that
    ''' gives them a size.
    ''' </summary>
    Private TempPipeDensity() As Single
    Private TempPipeViscosity() As Single
    Private PropertySavedFlag As Boolean


    ' replaces PumpList
    Private PumpStationInfo As List(Of GlobalDeclarations.PumpStationClass)
    ''' <summary>
    ''' Nothing until a list is assigned. CompositeItem below is a separate reference; this
    ''' declaration does not make it an entry of this list.
    ''' </summary>
    Private PumpCalcList As List(Of GraphMultiPump)
    ''' <summary>
    ''' Nothing until it is assigned.
    ''' </summary>
    Private CompositeItem As GraphMultiPump

    ' save list of jct without Q curves
    ''' <summary>
    ''' Holds DevExpress chart series. It is Nothing until a list is created, so create the list
    ''' before adding or clearing series.
    ''' </summary>
    Private AORPORSeries As List(Of DevExpress.XtraCharts.Series)
#End Region

#Region "Form Initialization"

    ''' <summary>
    ''' The class is Friend, so this Public property can only be reached from inside this assembly,
    ''' the same as a Friend member.
    ''' </summary>
    Public Property AutoRun As Boolean

    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private suppressPvSMultiplePumpsCheck As Boolean
    Private PVSInit As Boolean


    'This string will hold the parameters associated with the graph
    Private GraphParamsLoadError As String
    Private LoadingParams As Boolean


    ' the graph parameters string, as of version 49, would look like this
    ' Tme Flow Head=23,0|Time=False;30,0|110,72;33,0|249,87;4,0|265,81;36,0|17,67,

#End Region

    ''' <summary>
    ''' Typed as the base Form, so only Form members are reachable without a cast.
    ''' </summary>
    Private frmF As Form

End Class
