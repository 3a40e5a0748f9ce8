' Holds the chart control's constructor, its dispose path and its field declarations. The
' constructor first sets up collections and display defaults, then calls InitializeComponent to
' build the designer controls. Dispose releases the components container only when managed
' resources are being disposed, and then hands off to the base class.
Imports DevExpress.XtraCharts

Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit dispose (Disposing True). Calls from
        ' the finalizer skip this block.
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        ' The base dispose runs in both cases, so the control's own cleanup still happens on the
        ' finalizer path.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer

    Public WithEvents BTN_Play As Button
    Public WithEvents BTN_Pause As Button
    Public WithEvents BTN_Record As Button
    Public WithEvents BTN_DefaultSpeed As Button
    Public WithEvents BTN_NextStep As Button
    Public WithEvents BTN_PreviousStep As Button
    Public WithEvents LBL_Faster As Label
    Public WithEvents LBL_Slower As Label
    Public WithEvents LBL_TimeHeader As Label
    Public WithEvents LBL_Time As Label
    Public WithEvents LBL_TimeStepHeader As Label
    Public WithEvents LBL_TimeStep As Label
    Public WithEvents FRM_Animation As FlowLayoutPanel

    ' ********************* Properties & Variables ******************************
#Region "  Properties & Variables  "
    Private instructions As String = ""

    Private AnnotationsSaved As New List(Of TextAnnotation)
    Friend PipeAxisXIndex As New List(Of Integer)
    Private tempgraphset As New Graph_Cls

    Dim lasttip As String = ""

    Dim defaultGraphFont As New Font("Tahoma", 16.0F)

    Dim GraphResetting As Boolean = False

    Dim JCTrects As New List(Of Jrect)
    Dim PFArects As New List(Of Jrect)

#End Region

    ' =================================================================================================================
    Private nextRedColors As New List(Of Color)
    Private nextBlueColors As New List(Of Color)
    Private SystemPlotToggle As Integer = 0
    Dim lasttag As String = ""
    ''' <summary>
    ''' SortedList keeps its entries ordered by integer key, and each key must be unique.
    ''' </summary>
    Dim SpecialFormats As New SortedList(Of Integer, Color)
    Dim dummyY2 As New SecondaryAxisY

    ' Support Multiple Scenarios
    Dim ScenarioColors() As Color = {Color.MediumBlue, Color.Black}
    Dim CurrentScenarioIndex As Integer = 0
    Dim CurrentScenario As String = ""

    ''' <summary>
    ''' Color.FromArgb(alpha, base) keeps the base RGB and replaces the alpha. The selection fill is
    ''' therefore partly translucent at 140 of 255.
    ''' </summary>
    Private Shared ReadOnly selectionRectColor As Color = Color.FromArgb(140, Color.FromArgb(255, 255, 225))
    ''' <summary>
    ''' The border alpha is 89 of 255, so the border is more transparent than the fill.
    ''' </summary>
    Private Shared ReadOnly selectionRectBorderColor As Color = Color.FromArgb(89, Color.FromArgb(12231936))

    Public Sub New()
        ' These assignments run before InitializeComponent, so the collections and defaults are
        ' already set when the designer code runs.
        GraphGraphset = New Graph_Cls()
        ErrorMessages = New List(Of String)
        GraphGrTransObj = New GraphTransient
        GraphsAll = New List(Of Graph_UC)
        GraphsToAnimate = New List(Of Graph_UC)
        TimeLabelDecimals = 1
        TimeLabelUnits = "seconds"
        TimeLabelFontSize = 14
        TimeLabelLocX = 99999
        TimeLabelLocY = 99999
        TimeLabelShow = True
        AutoScaleX = True
        AutoScaleY = True
        AutoScaleY2 = True
        GraphFormatIndexes = New List(Of Integer)
        PrintPReview = False
        GenerationDetails = ""
        JunctionLabels = New List(Of JunctionLabelData)
        SeriesPipesAndSections = New List(Of PipeAndSection)
        SeriesForceVsFrequency = New List(Of SeriesAndPointIndex)
        PFARecords = New List(Of SeriesAndPointIndex)
        MSPRecords = New List(Of SeriesAndPointIndex)
        ScenarioIDXsExisting = New List(Of Integer)
        SeriesScenarioIDX = New Dictionary(Of Integer, Integer)
        ' This is a two-level map from string to an inner string-to-integer map, with both levels
        ' kept sorted by key.
        PumpColorIndexes = New SortedList(Of String, SortedList(Of String, Integer))
        ' Each control instance creates its own separate Form.
        ControlForm = New Form
        InitializeComponent()
    End Sub

End Class
