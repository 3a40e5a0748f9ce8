Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraBars.Docking2010.Views
Imports DevExpress.XtraCharts

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkShowScenarioPath As CheckBox
    Friend WithEvents chkHiLiteScenarioPath As CheckBox
    Friend WithEvents lblErrorInternal As Label
    ''' <summary>
    ''' This is a UI-thread timer like the others. Interval must be at least 1, or setting it throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents TIM_Focus As System.Windows.Forms.Timer

    ''' <summary>
    ''' All four margins share one Integer declaration and start at 0 until assigned.
    ''' </summary>
    Friend MarginLeft, MarginRight, MarginTop, MarginBottom As Integer
    Friend Orientation, PaperSize, PaperBin As Integer

    Friend DeviceName As String

    Friend CurrentStep As Integer
    ''' <summary>
    ''' Single holds about seven significant digits; for example, 10000.0001 is stored as 10000, so
    ''' small time differences late in a run are lost.
    ''' </summary>
    Friend CurrentTime As Single

    Friend LastStep As Integer
    Private FinishedAnimation As Boolean
    ''' <summary>
    ''' This field is Friend, unlike the neighbouring Private flags, so other code in the assembly
    ''' can set it. The paused and finished flags can only be changed inside this class.
    ''' </summary>
    Friend CancelAnimation As Boolean
    Private PauseAnimation As Boolean
    Private mvarAnimationMode As AnimationModeEnum
    Private TimeFactor As Single ' maps this vessels time to the animation time line (disregarding time step to get from 0 to the end times)
    Friend PlotType As Integer
    Friend AnimationType As paramValEnum
    Private DelaySpeed As Single

    Private mvarTimerAnimation As Boolean
    Private AnchorX As Single
    Private AnchorY As Single
    ''' <summary>
    ''' This starts as Nothing, not an empty string.
    ''' </summary>
    Friend AnimtaionTimeUnits As String
    Friend RunningSolverForSystemCurve As Boolean

    Friend EqualXDataPoints As Boolean ' do the two data sets we are plotting have the same X data (affects PFA)
    Private mGraphExists As Boolean
    Private AnimationBitmapCount As Integer
    Private AnimationBitmapPrefix As String
    Private RecordAnimation As Boolean

    ''' <summary>
    ''' Because this field is WithEvents, assigning a new Graph_Cls moves every Handles-clause
    ''' handler from the old object to the new one. Setting it to Nothing detaches them.
    ''' </summary>
    Friend WithEvents GraphGraphset As Graph_Cls

    ''' <summary>
    ''' RaiseEvent on an event with no subscribers does nothing, so raising AnimationStepped needs
    ''' no null check.
    ''' </summary>
    Public Event AnimationStepped As AnimationSteppedEventHandler
    Friend XRange As Tuple(Of Single, Single) ' begin and end times of the entire output file (not necessarily the lines on the graph)
    ''' <summary>
    ''' Tuples are immutable, so changing one bound means assigning a new Tuple with both values.
    ''' </summary>
    Friend YRange As Tuple(Of Single, Single)
    Friend Y2Range As Tuple(Of Single, Single)

    Private Jseries As DevExpress.XtraCharts.Series ' used for checking whether mouse is over a point on a series

    Private currentGraphObject As Object
    Private hottracking As Boolean

    Private TimerRightMouseDownIdx As String ' when we right click we save the location we clicked on the graph so that the solve here command can apply
    Private MouseDownLoc As Point
    Private lastSelectionCorner As Point
    Private firstSelectionCorner As Point
    Private selectionRectangle As RectangleF
    Private startpoint As PointF
    Private StartLegendDrag As Boolean
    Private StartTitleDrag As Boolean
    Private StartAxisXDrag As Boolean
    Private StartAxisYDrag As Boolean
    Private StartAxisY2Drag As Boolean
    Private MaxSelectedSeriesIndex As Integer ' the highest index (z-order) that any of the selected graphs is on top of
    Private doTextchange As Boolean


    Private recorder As RENVEVIAScreenRecorder
    Private SkipSteps As Integer


    Friend AnimationGraph As AFTGraphFunctions.RENVEVIAAnimatedGraphData

    Private CurrentPointAnnotation As TextAnnotation

    Private _ControlForm As Form

    Private RangeChanged As Boolean

    Private drag As Boolean
    Private mousex, mousey As Integer
    Private PositionChanged As Boolean

    Private MousePressed As Boolean ' because the TimerRightMouseDown tick event is disabled and re-enabled (I think) we need to know if the mouse button is still down because MouseDown/MouseUp 
    ' is not being triggered during the disable period

End Class
