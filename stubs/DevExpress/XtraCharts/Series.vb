' Stand-in for the series of DevExpress.XtraCharts: Series with its points, its view (line, point or
' swift plot: colour, line style, markers, axes) and its labels; SeriesCollection and SeriesPoint.

Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>One data point: an argument and one or more values.</summary>
    Public Class SeriesPoint
        Inherits ChartElement
        Private _argument As Object
        Private _values As Double()
        Private _isEmpty As Boolean
        Private _annotations As SeriesPointAnnotationCollection

        Public Sub New()
            _values = New Double() {}
            _isEmpty = True
        End Sub

        Public Sub New(argument As Double, ParamArray values As Double())
            _argument = argument
            _values = If(values, New Double() {})
        End Sub

        Public Sub New(argument As Object, ParamArray values As Double())
            _argument = argument
            _values = If(values, New Double() {})
            _isEmpty = _values.Length = 0
        End Sub

        ''' <summary>A point whose values come as text or other objects; each is read as a number.</summary>
        Public Sub New(argument As Object, ParamArray values As Object())
            Me.New(argument, If(values, New Object() {}).Select(Function(v) Convert.ToDouble(v, Globalization.CultureInfo.CurrentCulture)).ToArray())
        End Sub

        Public Sub New(argument As Object)
            _argument = argument
            _values = New Double() {}
            _isEmpty = True
        End Sub

        ''' <summary>The argument as text.</summary>
        Public Property Argument As String
            Get
                Return Convert.ToString(_argument, Globalization.CultureInfo.CurrentCulture)
            End Get
            Set(value As String)
                _argument = value
                Changed()
            End Set
        End Property

        ''' <summary>The argument as a number (NaN when it is not one).</summary>
        Public Property NumericalArgument As Double
            Get
                Return Range.ToDouble(_argument)
            End Get
            Set(value As Double)
                _argument = value
                Changed()
            End Set
        End Property

        Public Property DateTimeArgument As DateTime
            Get
                If TypeOf _argument Is DateTime Then Return CDate(_argument)
                Return DateTime.FromOADate(NumericalArgument)
            End Get
            Set(value As DateTime)
                _argument = value
                Changed()
            End Set
        End Property

        Public Property Values As Double()
            Get
                Return _values
            End Get
            Set(value As Double())
                _values = If(value, New Double() {})
                Changed()
            End Set
        End Property

        Public Property IsEmpty As Boolean
            Get
                Return _isEmpty
            End Get
            Set(value As Boolean)
                SetField(_isEmpty, value)
            End Set
        End Property

        ''' <summary>The first value (NaN when there is none).</summary>
        Friend ReadOnly Property FirstValue As Double
            Get
                If _values.Length = 0 Then Return Double.NaN
                Return _values(0)
            End Get
        End Property

        ''' <summary>The series that holds this point.</summary>
        Public ReadOnly Property Series As Series
            Get
                Return TryCast(Owner, Series)
            End Get
        End Property

        ''' <summary>Annotations anchored to this point.</summary>
        Public ReadOnly Property Annotations As SeriesPointAnnotationCollection
            Get
                If _annotations Is Nothing Then _annotations = New SeriesPointAnnotationCollection(Me)
                Return _annotations
            End Get
        End Property

        ''' <summary>A copy with its own values and no annotations.</summary>
        Public Overrides Function Clone() As Object
            Dim p = CType(MyBase.Clone(), SeriesPoint)
            p._values = CType(_values.Clone(), Double())
            p._annotations = Nothing
            Return p
        End Function

        Friend ReadOnly Property HasAnnotations As Boolean
            Get
                Return _annotations IsNot Nothing AndAlso _annotations.Count > 0
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Argument & ": " & String.Join(", ", _values)
        End Function
    End Class

    ''' <summary>The points of a series, in the order they were added.</summary>
    Public Class SeriesPointCollection
        Inherits ChartCollectionBase(Of SeriesPoint)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub

        Public Overloads Function Add(argument As Object, ParamArray values As Double()) As Integer
            Add(New SeriesPoint(argument, values))
            Return Count - 1
        End Function
    End Class

    ''' <summary>Label settings of a series' points.</summary>
    Public Class SeriesLabelBase
        Inherits ChartElement
        Private _textPattern As String = ""
        Private _font As Font
        Private _textColor As Color = Color.Empty
        Private _backColor As Color = Color.Empty

        Public Property ResolveOverlappingMode As ResolveOverlappingMode = ResolveOverlappingMode.None
        Public Property ResolveOverlappingMinIndent As Integer = -1

        Public Property TextPattern As String
            Get
                Return _textPattern
            End Get
            Set(value As String)
                SetField(_textPattern, If(value, ""))
            End Set
        End Property

        Public Property Font As Font
            Get
                Return If(_font, ChartFonts.Small)
            End Get
            Set(value As Font)
                SetField(_font, value)
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return _textColor
            End Get
            Set(value As Color)
                SetField(_textColor, value)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                SetField(_backColor, value)
            End Set
        End Property
    End Class

    Public Class PointSeriesLabel
        Inherits SeriesLabelBase
    End Class

    ''' <summary>What a series has in common: name, legend text, visibility, labels.</summary>
    Public Class SeriesBase
        Inherits ChartElementNamed
        Implements ISupportInitialize
        Private _legendText As String = ""
        Private _visible As Boolean = True
        Private _showInLegend As Boolean = True
        Private _checkedInLegend As Boolean = True
        Private _labelsVisibility As DefaultBoolean = DefaultBoolean.Default
        Private _crosshairEnabled As DefaultBoolean = DefaultBoolean.Default
        Private _label As SeriesLabelBase = New PointSeriesLabel()

        Public Sub New()
            _label.Owner = Me
        End Sub

        ''' <summary>The text shown for the series in the legend (its name when empty).</summary>
        Public Property LegendText As String
            Get
                Return _legendText
            End Get
            Set(value As String)
                SetField(_legendText, If(value, ""))
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
            End Set
        End Property

        Public Property ShowInLegend As Boolean
            Get
                Return _showInLegend
            End Get
            Set(value As Boolean)
                SetField(_showInLegend, value)
            End Set
        End Property

        ''' <summary>The legend check box of the series; unchecking it hides the series.</summary>
        Public Property CheckedInLegend As Boolean
            Get
                Return _checkedInLegend
            End Get
            Set(value As Boolean)
                SetField(_checkedInLegend, value)
            End Set
        End Property

        Public Property LabelsVisibility As DefaultBoolean
            Get
                Return _labelsVisibility
            End Get
            Set(value As DefaultBoolean)
                SetField(_labelsVisibility, value)
            End Set
        End Property

        Public Property CrosshairEnabled As DefaultBoolean
            Get
                Return _crosshairEnabled
            End Get
            Set(value As DefaultBoolean)
                SetField(_crosshairEnabled, value)
            End Set
        End Property

        Public Property Label As SeriesLabelBase
            Get
                Return _label
            End Get
            Set(value As SeriesLabelBase)
                If value Is Nothing Then Return
                _label = value
                _label.Owner = Me
                Changed()
            End Set
        End Property

        Public Property ArgumentScaleType As ScaleType = ScaleType.Auto
        Public Property ValueScaleType As ScaleType = ScaleType.Numerical

        ''' <summary>The text shown in the legend.</summary>
        Friend ReadOnly Property DisplayText As String
            Get
                Return If(_legendText <> "", _legendText, Name)
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    ''' <summary>A named set of points drawn with one view.</summary>
    Public Class Series
        Inherits SeriesBase
        Private ReadOnly _points As SeriesPointCollection
        Private _view As SeriesViewBase
        Private _dataSource As Object
        Private _argumentDataMember As String = ""

        Public Sub New()
            _points = New SeriesPointCollection(Me)
            View = New LineSeriesView()
        End Sub

        Public Sub New(name As String, viewType As ViewType)
            _points = New SeriesPointCollection(Me)
            Me.Name = name
            View = SeriesViewBase.Create(viewType)
        End Sub

        Public ReadOnly Property Points As SeriesPointCollection
            Get
                Return _points
            End Get
        End Property

        ''' <summary>How the series is drawn.</summary>
        Public Property View As SeriesViewBase
            Get
                Return _view
            End Get
            Set(value As SeriesViewBase)
                If value Is Nothing Then Return
                _view = value
                _view.Owner = Me
                Changed()
            End Set
        End Property

        ''' <summary>Gives the series a new view of the given kind.</summary>
        Public Sub ChangeView(viewType As ViewType)
            View = SeriesViewBase.Create(viewType)
        End Sub

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                SetField(_dataSource, value)
            End Set
        End Property

        Public Property ArgumentDataMember As String
            Get
                Return _argumentDataMember
            End Get
            Set(value As String)
                _argumentDataMember = If(value, "")
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    ''' <summary>The series of a chart.</summary>
    Public Class SeriesCollection
        Inherits ChartCollectionBase(Of Series)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub

        ''' <summary>The series with the given name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.FirstOrDefault(Function(s) s.Name = name)
            End Get
        End Property
    End Class

    ''' <summary>Base of all series views: the series colour.</summary>
    Public MustInherit Class SeriesViewBase
        Inherits ChartElement
        Private _color As Color = Color.Empty

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                SetField(_color, value)
            End Set
        End Property

        Public ReadOnly Property Series As Series
            Get
                Return TryCast(Owner, Series)
            End Get
        End Property

        Friend Shared Function Create(viewType As ViewType) As SeriesViewBase
            Select Case viewType
                Case ViewType.Point : Return New PointSeriesView()
                Case ViewType.SwiftPlot : Return New SwiftPlotSeriesView()
                ' Every view type other than Point and SwiftPlot gives a LineSeriesView in this
                ' stub, so Series.New(name, ViewType.Bar) draws a line; DevExpress creates the
                ' view class that matches the type, such as a bar view for ViewType.Bar.
                Case Else : Return New LineSeriesView()
            End Select
        End Function

        ''' <summary>Whether the view joins its points with lines.</summary>
        Friend MustOverride ReadOnly Property DrawsLine As Boolean
        ''' <summary>The marker drawn at each point, or Nothing.</summary>
        Friend MustOverride ReadOnly Property PointMarker As Marker
        ''' <summary>The line style, or Nothing.</summary>
        Friend Overridable ReadOnly Property LineStyleOrNothing As LineStyle
            Get
                Return Nothing
            End Get
        End Property
    End Class

    ''' <summary>A view drawn on an XY diagram, on a chosen pair of axes.</summary>
    Public MustInherit Class XYDiagramSeriesViewBase
        Inherits SeriesViewBase
        Implements ISupportInitialize
        Private _axisX As Axis2D
        Private _axisY As Axis2D
        Private _pane As XYDiagramPaneBase

        ''' <summary>The horizontal axis the series uses (the primary one unless set).</summary>
        Public Property AxisX As Axis2D
            Get
                If _axisX IsNot Nothing Then Return _axisX
                Dim d = DiagramOf()
                Return If(d Is Nothing, Nothing, d.PrimaryAxisX)
            End Get
            Set(value As Axis2D)
                SetField(_axisX, value)
            End Set
        End Property

        ''' <summary>The vertical axis the series uses (the primary one unless set).</summary>
        Public Property AxisY As Axis2D
            Get
                If _axisY IsNot Nothing Then Return _axisY
                Dim d = DiagramOf()
                Return If(d Is Nothing, Nothing, d.PrimaryAxisY)
            End Get
            Set(value As Axis2D)
                SetField(_axisY, value)
            End Set
        End Property

        Public Property Pane As XYDiagramPaneBase
            Get
                If _pane IsNot Nothing Then Return _pane
                Dim d = DiagramOf()
                Return If(d Is Nothing, Nothing, d.DefaultPane)
            End Get
            Set(value As XYDiagramPaneBase)
                SetField(_pane, value)
            End Set
        End Property

        ''' <summary>Whether the series is on the given axis (unset axes mean the primary ones).</summary>
        Friend Function UsesAxis(axis As Axis2D, diagram As XYDiagram2D) As Boolean
            If axis.IsVertical Then
                Return If(_axisY, diagram.PrimaryAxisY) Is axis
            End If
            Return If(_axisX, diagram.PrimaryAxisX) Is axis
        End Function

        Private Function DiagramOf() As XYDiagram2D
            Dim c = Chart
            If c Is Nothing Then Return Nothing
            Return TryCast(c.Diagram, XYDiagram2D)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    ''' <summary>Points drawn as markers only.</summary>
    Public Class PointSeriesView
        Inherits XYDiagramSeriesViewBase
        Private ReadOnly _marker As New SimpleMarker()

        Public Sub New()
            _marker.Owner = Me
        End Sub

        Public ReadOnly Property PointMarkerOptions As SimpleMarker
            Get
                Return _marker
            End Get
        End Property

        Friend Overrides ReadOnly Property DrawsLine As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Overrides ReadOnly Property PointMarker As Marker
            Get
                Return _marker
            End Get
        End Property
    End Class

    ''' <summary>Points joined by a line, with markers while MarkerVisibility is True.</summary>
    Public Class LineSeriesView
        Inherits PointSeriesView
        Private ReadOnly _lineStyle As New LineStyle()
        Private _markerVisibility As DefaultBoolean = DefaultBoolean.Default
        Private _antialiasing As DefaultBoolean = DefaultBoolean.Default

        Public Sub New()
            _lineStyle.Owner = Me
            PointMarkerOptions.Size = 6
        End Sub

        Public ReadOnly Property LineMarkerOptions As SimpleMarker
            Get
                Return PointMarkerOptions
            End Get
        End Property

        Public ReadOnly Property LineStyle As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property

        Public Property MarkerVisibility As DefaultBoolean
            Get
                Return _markerVisibility
            End Get
            Set(value As DefaultBoolean)
                SetField(_markerVisibility, value)
            End Set
        End Property

        Public Property EnableAntialiasing As DefaultBoolean
            Get
                Return _antialiasing
            End Get
            Set(value As DefaultBoolean)
                SetField(_antialiasing, value)
            End Set
        End Property

        Friend Overrides ReadOnly Property DrawsLine As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overrides ReadOnly Property PointMarker As Marker
            Get
                Return If(_markerVisibility = DefaultBoolean.True, PointMarkerOptions, Nothing)
            End Get
        End Property

        Friend Overrides ReadOnly Property LineStyleOrNothing As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property
    End Class

    ''' <summary>A fast line view without markers, for many points.</summary>
    Public Class SwiftPlotSeriesView
        Inherits XYDiagramSeriesViewBase
        Private ReadOnly _lineStyle As New LineStyle()
        Private _antialiasing As Boolean

        Public Sub New()
            _lineStyle.Owner = Me
        End Sub

        Public ReadOnly Property LineStyle As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property

        Public Property Antialiasing As Boolean
            Get
                Return _antialiasing
            End Get
            Set(value As Boolean)
                SetField(_antialiasing, value)
            End Set
        End Property

        Friend Overrides ReadOnly Property DrawsLine As Boolean
            Get
                Return True
            End Get
        End Property

        Friend Overrides ReadOnly Property PointMarker As Marker
            Get
                Return Nothing
            End Get
        End Property

        Friend Overrides ReadOnly Property LineStyleOrNothing As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property
    End Class

End Namespace
