' Stand-in for the diagrams of DevExpress.XtraCharts: Diagram, XYDiagram2D, XYDiagram and
' SwiftPlotDiagram (primary and secondary axes, panes, zoom and scroll switches, conversions between
' axis values and control points), with DiagramCoordinates and ControlCoordinates.

Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>Base of all diagrams.</summary>
    Public MustInherit Class Diagram
        Inherits ChartElement
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    ''' <summary>The area a diagram plots in.</summary>
    Public Class XYDiagramPaneBase
        Inherits ChartElementNamed
        Private _backColor As Color = Color.Empty
        Private ReadOnly _fill As New RectangleFillStyle()
        Private ReadOnly _border As New RectangularBorder()

        Public Sub New()
            _fill.Owner = Me
            _border.Owner = Me
        End Sub

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                SetField(_backColor, value)
            End Set
        End Property

        Public ReadOnly Property FillStyle As RectangleFillStyle
            Get
                Return _fill
            End Get
        End Property

        Public ReadOnly Property BorderOptions As RectangularBorder
            Get
                Return _border
            End Get
        End Property

        Public Property BorderVisible As Boolean = True
    End Class

    Public Class XYDiagramDefaultPane
        Inherits XYDiagramPaneBase
    End Class

    Public Class XYDiagramPane
        Inherits XYDiagramPaneBase
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    Public Class XYDiagramPaneCollection
        Inherits ChartCollectionBase(Of XYDiagramPane)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>A value read off one axis.</summary>
    Public Class AxisValue
        Private ReadOnly _value As Double
        Friend Sub New(value As Double)
            _value = value
        End Sub
        Public ReadOnly Property NumericalValue As Double
            Get
                Return _value
            End Get
        End Property
        Public ReadOnly Property Value As Object
            Get
                Return _value
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return _value.ToString()
        End Function
    End Class

    ''' <summary>A control point read as axis values.</summary>
    Public Class DiagramCoordinates
        Private ReadOnly _diagram As XYDiagram2D
        Private ReadOnly _point As Point
        Private ReadOnly _isEmpty As Boolean
        Private ReadOnly _axisX As Axis2D
        Private ReadOnly _axisY As Axis2D

        Friend Sub New(diagram As XYDiagram2D, point As Point, isEmpty As Boolean)
            _diagram = diagram
            _point = point
            _isEmpty = isEmpty
            If diagram IsNot Nothing Then
                _axisX = diagram.PrimaryAxisX
                _axisY = diagram.PrimaryAxisY
            End If
        End Sub

        ''' <summary>True when the point is outside the diagram.</summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return _isEmpty
            End Get
        End Property

        Public ReadOnly Property AxisX As Axis2D
            Get
                Return _axisX
            End Get
        End Property

        Public ReadOnly Property AxisY As Axis2D
            Get
                Return _axisY
            End Get
        End Property

        Public ReadOnly Property NumericalArgument As Double
            Get
                Return GetAxisValue(_axisX).NumericalValue
            End Get
        End Property

        Public ReadOnly Property NumericalValue As Double
            Get
                Return GetAxisValue(_axisY).NumericalValue
            End Get
        End Property

        Public ReadOnly Property ArgumentScaleType As ScaleType
            Get
                ' This stub always reports a numerical argument scale, unlike DevExpress, where
                ' the value follows the scale type of the diagram's argument axis, such as
                ' date-time or qualitative.
                Return ScaleType.Numerical
            End Get
        End Property

        ''' <summary>The value of the given axis at this point.</summary>
        Public Function GetAxisValue(axis As Axis2D) As AxisValue
            If _diagram Is Nothing OrElse axis Is Nothing Then Return New AxisValue(Double.NaN)
            Return New AxisValue(_diagram.ValueAtPoint(axis, _point))
        End Function
    End Class

    ''' <summary>An axis point as a point of the control.</summary>
    Public Class ControlCoordinates
        Private ReadOnly _point As Point
        Private ReadOnly _visibility As ControlCoordinatesVisibility

        Friend Sub New(point As Point, visibility As ControlCoordinatesVisibility)
            _point = point
            _visibility = visibility
        End Sub

        Public ReadOnly Property Point As Point
            Get
                Return _point
            End Get
        End Property

        Public ReadOnly Property Visibility As ControlCoordinatesVisibility
            Get
                Return _visibility
            End Get
        End Property
    End Class

    Public Enum ControlCoordinatesVisibility
        Visible = 0
        Hidden = 1
        Undefined = 2
    End Enum

    ''' <summary>
    ''' A two-dimensional diagram with a horizontal and a vertical primary axis and any number of
    ''' secondary axes. The chart lays it out; it converts between axis values and control points.
    ''' </summary>
    Public MustInherit Class XYDiagram2D
        Inherits Diagram
        Private ReadOnly _defaultPane As New XYDiagramDefaultPane()
        Private ReadOnly _panes As XYDiagramPaneCollection
        Private _rotated As Boolean

        Protected Sub New()
            _defaultPane.Owner = Me
            _panes = New XYDiagramPaneCollection(Me)
        End Sub

        Friend MustOverride ReadOnly Property PrimaryAxisX As Axis2D
        Friend MustOverride ReadOnly Property PrimaryAxisY As Axis2D
        Friend MustOverride ReadOnly Property SecondaryAxesXList As IEnumerable(Of Axis2D)
        Friend MustOverride ReadOnly Property SecondaryAxesYList As IEnumerable(Of Axis2D)

        ''' <summary>Every axis: primary ones first.</summary>
        Friend Function AllAxes() As IEnumerable(Of Axis2D)
            Return New Axis2D() {PrimaryAxisX, PrimaryAxisY}.Concat(SecondaryAxesXList).Concat(SecondaryAxesYList)
        End Function

        Public ReadOnly Property DefaultPane As XYDiagramDefaultPane
            Get
                Return _defaultPane
            End Get
        End Property

        Public ReadOnly Property Panes As XYDiagramPaneCollection
            Get
                Return _panes
            End Get
        End Property

        Public Property Rotated As Boolean
            Get
                Return _rotated
            End Get
            Set(value As Boolean)
                SetField(_rotated, value)
            End Set
        End Property

        Public Property EnableAxisXScrolling As Boolean
        Public Property EnableAxisYScrolling As Boolean
        Public Property EnableAxisXZooming As Boolean
        Public Property EnableAxisYZooming As Boolean

        ''' <summary>The rectangle, in control points, that the plot area took at the last layout.</summary>
        Friend Property PlotBounds As Rectangle

        ''' <summary>The visible series drawn on the given axis.</summary>
        Friend Function SeriesOn(axis As Axis2D) As IEnumerable(Of Series)
            Dim c = Chart
            If c Is Nothing Then Return Enumerable.Empty(Of Series)()
            Return c.Series.Where(Function(s) s.Visible AndAlso s.CheckedInLegend AndAlso TypeOf s.View Is XYDiagramSeriesViewBase AndAlso
                                      CType(s.View, XYDiagramSeriesViewBase).UsesAxis(axis, Me))
        End Function

        ''' <summary>The control point of an argument and value on the given axes.</summary>
        Friend Function PointOf(axisX As Axis2D, axisY As Axis2D, argument As Double, value As Double) As PointF
            Dim r = CurrentBounds()
            Return New PointF(CSng(r.Left + axisX.Fraction(argument) * r.Width), CSng(r.Bottom - axisY.Fraction(value) * r.Height))
        End Function

        ''' <summary>The value of an axis at a control point.</summary>
        Friend Function ValueAtPoint(axis As Axis2D, p As Point) As Double
            Dim r = CurrentBounds()
            If axis.IsVertical Then
                If r.Height <= 0 Then Return Double.NaN
                Return axis.ValueAt((r.Bottom - p.Y) / CDbl(r.Height))
            End If
            If r.Width <= 0 Then Return Double.NaN
            Return axis.ValueAt((p.X - r.Left) / CDbl(r.Width))
        End Function

        Private Function CurrentBounds() As Rectangle
            Dim c = Chart
            If c IsNot Nothing Then c.EnsureLayout()
            Return PlotBounds
        End Function

        ''' <summary>The control point of an argument and value on the primary axes.</summary>
        Public Function DiagramToPoint(argument As Object, value As Object) As ControlCoordinates
            Return DiagramToPoint(argument, value, PrimaryAxisX, PrimaryAxisY)
        End Function

        ''' <summary>The control point of an argument and value on the given axes.</summary>
        Public Function DiagramToPoint(argument As Object, value As Object, axisX As Axis2D, axisY As Axis2D) As ControlCoordinates
            Dim pf = PointOf(If(axisX, PrimaryAxisX), If(axisY, PrimaryAxisY), Range.ToDouble(argument), Range.ToDouble(value))
            If Single.IsNaN(pf.X) OrElse Single.IsNaN(pf.Y) Then Return New ControlCoordinates(Point.Empty, ControlCoordinatesVisibility.Undefined)
            Dim pt As New Point(CInt(Math.Round(Math.Max(Math.Min(pf.X, 100000), -100000))), CInt(Math.Round(Math.Max(Math.Min(pf.Y, 100000), -100000))))
            Dim vis = If(PlotBounds.Contains(pt), ControlCoordinatesVisibility.Visible, ControlCoordinatesVisibility.Hidden)
            Return New ControlCoordinates(pt, vis)
        End Function

        Public Function DiagramToPoint(argument As Object, value As Object, axisX As Axis2D, axisY As Axis2D, pane As XYDiagramPaneBase) As ControlCoordinates
            ' This stub ignores the pane argument and measures against the single plot rectangle
            ' of the last layout, unlike DevExpress, which converts the point within the given
            ' pane.
            Return DiagramToPoint(argument, value, axisX, axisY)
        End Function

        ''' <summary>The axis values at a control point (empty outside the plot area).</summary>
        Public Function PointToDiagram(p As Point) As DiagramCoordinates
            Dim r = CurrentBounds()
            Return New DiagramCoordinates(Me, p, Not r.Contains(p))
        End Function
    End Class

    ''' <summary>An XY diagram for line and point series.</summary>
    Public Class XYDiagram
        Inherits XYDiagram2D
        Private ReadOnly _axisX As New AxisX()
        Private ReadOnly _axisY As New AxisY()
        Private ReadOnly _secX As SecondaryAxisXCollection
        Private ReadOnly _secY As SecondaryAxisYCollection

        Public Sub New()
            _axisX.Owner = Me
            _axisY.Owner = Me
            _secX = New SecondaryAxisXCollection(Me)
            _secY = New SecondaryAxisYCollection(Me)
        End Sub

        Public ReadOnly Property AxisX As AxisX
            Get
                Return _axisX
            End Get
        End Property

        Public ReadOnly Property AxisY As AxisY
            Get
                Return _axisY
            End Get
        End Property

        Public ReadOnly Property SecondaryAxesX As SecondaryAxisXCollection
            Get
                Return _secX
            End Get
        End Property

        Public ReadOnly Property SecondaryAxesY As SecondaryAxisYCollection
            Get
                Return _secY
            End Get
        End Property

        Friend Overrides ReadOnly Property PrimaryAxisX As Axis2D
            Get
                Return _axisX
            End Get
        End Property

        Friend Overrides ReadOnly Property PrimaryAxisY As Axis2D
            Get
                Return _axisY
            End Get
        End Property

        Friend Overrides ReadOnly Property SecondaryAxesXList As IEnumerable(Of Axis2D)
            Get
                Return _secX.Cast(Of Axis2D)()
            End Get
        End Property

        Friend Overrides ReadOnly Property SecondaryAxesYList As IEnumerable(Of Axis2D)
            Get
                Return _secY.Cast(Of Axis2D)()
            End Get
        End Property
    End Class

    ''' <summary>An XY diagram for swift-plot series.</summary>
    Public Class SwiftPlotDiagram
        Inherits XYDiagram2D
        Private ReadOnly _axisX As New SwiftPlotDiagramAxisX()
        Private ReadOnly _axisY As New SwiftPlotDiagramAxisY()
        Private ReadOnly _secX As SwiftPlotDiagramSecondaryAxisXCollection
        Private ReadOnly _secY As SwiftPlotDiagramSecondaryAxisYCollection

        Public Sub New()
            _axisX.Owner = Me
            _axisY.Owner = Me
            _secX = New SwiftPlotDiagramSecondaryAxisXCollection(Me)
            _secY = New SwiftPlotDiagramSecondaryAxisYCollection(Me)
        End Sub

        Public ReadOnly Property AxisX As SwiftPlotDiagramAxisX
            Get
                Return _axisX
            End Get
        End Property

        Public ReadOnly Property AxisY As SwiftPlotDiagramAxisY
            Get
                Return _axisY
            End Get
        End Property

        Public ReadOnly Property SecondaryAxesX As SwiftPlotDiagramSecondaryAxisXCollection
            Get
                Return _secX
            End Get
        End Property

        Public ReadOnly Property SecondaryAxesY As SwiftPlotDiagramSecondaryAxisYCollection
            Get
                Return _secY
            End Get
        End Property

        Friend Overrides ReadOnly Property PrimaryAxisX As Axis2D
            Get
                Return _axisX
            End Get
        End Property

        Friend Overrides ReadOnly Property PrimaryAxisY As Axis2D
            Get
                Return _axisY
            End Get
        End Property

        Friend Overrides ReadOnly Property SecondaryAxesXList As IEnumerable(Of Axis2D)
            Get
                Return _secX.Cast(Of Axis2D)()
            End Get
        End Property

        Friend Overrides ReadOnly Property SecondaryAxesYList As IEnumerable(Of Axis2D)
            Get
                Return _secY.Cast(Of Axis2D)()
            End Get
        End Property
    End Class

End Namespace
