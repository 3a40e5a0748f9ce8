' Stand-in for the annotations of DevExpress.XtraCharts: Annotation and TextAnnotation (a framed
' text joined to an anchor by a connector), their anchor points (chart, pane, series point), shape
' positions (relative, free) and the collections that hold them.

Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>Where an annotation points to.</summary>
    Public MustInherit Class AnnotationAnchorPoint
        Inherits ChartElement
    End Class

    ''' <summary>A fixed point of the chart, in pixels.</summary>
    Public Class ChartAnchorPoint
        Inherits AnnotationAnchorPoint
        Public Property X As Integer
        Public Property Y As Integer
        Public Sub New()
        End Sub
        Public Sub New(x As Integer, y As Integer)
            Me.X = x : Me.Y = y
        End Sub
    End Class

    ''' <summary>A value on one axis.</summary>
    Public Class AxisCoordinate
        Inherits ChartElement
        Private _axisValue As Object = 0.0

        Public Property Axis As Axis2D

        Public Property AxisValue As Object
            Get
                Return _axisValue
            End Get
            Set(value As Object)
                SetField(_axisValue, value)
            End Set
        End Property

        Public Property AxisValueSerializable As String
            Get
                Return Convert.ToString(_axisValue, Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(value As String)
                ' The setter always parses with Double.Parse, so a date or text value throws a
                ' FormatException here. In DevExpress, an axis value may also be a date or a
                ' qualitative (text) value.
                AxisValue = Double.Parse(value, Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property
    End Class

    ''' <summary>A point of a pane given by an X and a Y axis value.</summary>
    Public Class PaneAnchorPoint
        Inherits AnnotationAnchorPoint
        Private ReadOnly _x As New AxisCoordinate()
        Private ReadOnly _y As New AxisCoordinate()

        Public Sub New()
            _x.Owner = Me
            _y.Owner = Me
        End Sub

        Public ReadOnly Property AxisXCoordinate As AxisCoordinate
            Get
                Return _x
            End Get
        End Property

        Public ReadOnly Property AxisYCoordinate As AxisCoordinate
            Get
                Return _y
            End Get
        End Property

        Public Property Pane As XYDiagramPaneBase
    End Class

    ''' <summary>A series point.</summary>
    Public Class SeriesPointAnchorPoint
        Inherits AnnotationAnchorPoint
        Public Property SeriesPoint As SeriesPoint
        Public Sub New()
        End Sub
        Public Sub New(point As SeriesPoint)
            SeriesPoint = point
        End Sub
    End Class

    ''' <summary>Where the annotation's box sits relative to its anchor.</summary>
    Public MustInherit Class AnnotationShapePosition
        Inherits ChartElement
    End Class

    ''' <summary>The box sits ConnectorLength pixels from the anchor, in the direction Angle (degrees, counter-clockwise from the right).</summary>
    Public Class RelativePosition
        Inherits AnnotationShapePosition
        Private _angle As Double = 45
        Private _length As Double = 30

        Public Sub New()
        End Sub

        Public Sub New(angle As Double, connectorLength As Double)
            _angle = angle
            _length = connectorLength
        End Sub

        Public Property Angle As Double
            Get
                Return _angle
            End Get
            Set(value As Double)
                SetField(_angle, value)
            End Set
        End Property

        Public Property ConnectorLength As Double
            Get
                Return _length
            End Get
            Set(value As Double)
                SetField(_length, value)
            End Set
        End Property
    End Class

    ''' <summary>The box sits at a fixed place of the chart.</summary>
    Public Class FreePosition
        Inherits AnnotationShapePosition
        Public Property InnerIndents As New RectangleIndents()
    End Class

    ''' <summary>Base of all annotations: anchor, shape position, size, colours and runtime editing switches.</summary>
    Public MustInherit Class Annotation
        Inherits ChartElementNamed
        Private _anchor As AnnotationAnchorPoint = New ChartAnchorPoint()
        Private _shapePosition As AnnotationShapePosition = New RelativePosition()
        Private _visible As Boolean = True
        Private _autoSize As Boolean = True
        Private _width As Integer = 100
        Private _height As Integer = 50
        Private _backColor As Color = Color.Empty
        Private _connectorStyle As AnnotationConnectorStyle = AnnotationConnectorStyle.Line
        Private _shapeKind As ShapeKind = ShapeKind.Rectangle
        Private ReadOnly _border As New CustomBorder()
        Private ReadOnly _padding As New RectangleIndents(4)

        Protected Sub New()
            _anchor.Owner = Me
            _shapePosition.Owner = Me
            _border.Owner = Me
            _padding.Owner = Me
        End Sub

        Public Property AnchorPoint As AnnotationAnchorPoint
            Get
                Return _anchor
            End Get
            Set(value As AnnotationAnchorPoint)
                If value Is Nothing Then Return
                _anchor = value
                _anchor.Owner = Me
                Changed()
            End Set
        End Property

        Public Property ShapePosition As AnnotationShapePosition
            Get
                Return _shapePosition
            End Get
            Set(value As AnnotationShapePosition)
                If value Is Nothing Then Return
                _shapePosition = value
                _shapePosition.Owner = Me
                Changed()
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

        Public Property AutoSize As Boolean
            Get
                Return _autoSize
            End Get
            Set(value As Boolean)
                SetField(_autoSize, value)
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(value As Integer)
                _autoSize = False
                SetField(_width, value)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(value As Integer)
                _autoSize = False
                SetField(_height, value)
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

        Public Property ConnectorStyle As AnnotationConnectorStyle
            Get
                Return _connectorStyle
            End Get
            Set(value As AnnotationConnectorStyle)
                SetField(_connectorStyle, value)
            End Set
        End Property

        Public Property ShapeKind As ShapeKind
            Get
                Return _shapeKind
            End Get
            Set(value As ShapeKind)
                SetField(_shapeKind, value)
            End Set
        End Property

        Public ReadOnly Property Border As CustomBorder
            Get
                Return _border
            End Get
        End Property

        Public ReadOnly Property Padding As RectangleIndents
            Get
                Return _padding
            End Get
        End Property

        Public Property RuntimeAnchoring As Boolean
        Public Property RuntimeMoving As Boolean
        Public Property RuntimeResizing As Boolean
        Public Property RuntimeRotation As Boolean
        Public Property Angle As Integer

        ''' <summary>The content size when AutoSize is on.</summary>
        Friend MustOverride Function MeasureContent(g As Graphics) As SizeF
        Friend MustOverride Sub DrawContent(g As Graphics, r As RectangleF)

        ''' <summary>The bounds drawn at the last paint, for hit tests.</summary>
        Friend Property LastBounds As RectangleF

        Public Overrides Function Clone() As Object
            Dim a = CType(MyBase.Clone(), Annotation)
            Return a
        End Function
    End Class

    ''' <summary>An annotation showing text.</summary>
    Public Class TextAnnotation
        Inherits Annotation
        Private _text As String = ""
        Private _font As Font
        Private _textColor As Color = Color.Empty
        Private _alignment As StringAlignment = StringAlignment.Center

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public Sub New(name As String, text As String)
            Me.Name = name
            _text = If(text, "")
        End Sub

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                SetField(_text, If(value, ""))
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

        Public Property TextAlignment As StringAlignment
            Get
                Return _alignment
            End Get
            Set(value As StringAlignment)
                SetField(_alignment, value)
            End Set
        End Property

        Friend Overrides Function MeasureContent(g As Graphics) As SizeF
            Return g.MeasureString(If(_text = "", " ", _text), Font)
        End Function

        Friend Overrides Sub DrawContent(g As Graphics, r As RectangleF)
            Using b As New SolidBrush(If(_textColor.IsEmpty, Color.Black, _textColor)),
                  sf As New StringFormat() With {.Alignment = _alignment, .LineAlignment = StringAlignment.Center}
                g.DrawString(_text, Font, b, r, sf)
            End Using
        End Sub
    End Class

    ''' <summary>Annotations held by a chart or a point.</summary>
    Public Class AnnotationCollectionBase
        Inherits ChartCollectionBase(Of Annotation)
        Private ReadOnly _anchorTo As SeriesPoint
        Friend ReadOnly OwnerElement As ChartElement

        Friend Sub New(owner As ChartElement, Optional anchorTo As SeriesPoint = Nothing)
            MyBase.New(owner)
            OwnerElement = owner
            _anchorTo = anchorTo
        End Sub

        ''' <summary>Adds a text annotation with the given name and text.</summary>
        Public Function AddTextAnnotation(name As String, text As String) As TextAnnotation
            Dim a As New TextAnnotation(name, text)
            If _anchorTo IsNot Nothing Then a.AnchorPoint = New SeriesPointAnchorPoint(_anchorTo)
            Add(a)
            Return a
        End Function

        Public Function AddTextAnnotation(name As String) As TextAnnotation
            Return AddTextAnnotation(name, name)
        End Function

        Public Function AddTextAnnotation() As TextAnnotation
            Return AddTextAnnotation("Annotation " & (Count + 1), "Annotation " & (Count + 1))
        End Function

        ''' <summary>The annotation with the given name, or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As Annotation
            Get
                Return Me.FirstOrDefault(Function(a) a.Name = name)
            End Get
        End Property
    End Class

    ''' <summary>The annotations anchored to the chart or its panes.</summary>
    Public Class AnnotationCollection
        Inherits AnnotationCollectionBase
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub

        ''' <summary>Removes the annotation from the chart, wherever it is anchored.</summary>
        Public Overrides Sub Remove(item As Annotation)
            MyBase.Remove(item)
            Dim c = OwnerElement?.Chart
            If c IsNot Nothing Then c.RemoveAnnotation(item)
        End Sub
    End Class

    ''' <summary>The annotations anchored to one series point.</summary>
    Public Class SeriesPointAnnotationCollection
        Inherits AnnotationCollectionBase
        Friend Sub New(owner As SeriesPoint)
            MyBase.New(owner, owner)
        End Sub
    End Class

    ''' <summary>Every annotation of a chart, wherever it is anchored.</summary>
    Public Class AnnotationRepository
        Inherits AnnotationCollectionBase
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub

        ''' <summary>Clearing the repository removes every annotation of the chart.</summary>
        Protected Overrides Sub OnClearComplete()
            MyBase.OnClearComplete()
            Dim c = OwnerElement?.Chart
            If c IsNot Nothing Then c.ClearAllAnnotations()
        End Sub
    End Class

End Namespace
