' Stand-in for the basic chart elements of DevExpress.XtraCharts: ChartElement, titles, the legend,
' line and fill styles, markers, borders and indents. Each element tells its chart to repaint when
' a setting changes.

Imports System.Drawing
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>The default fonts of chart elements, made once.</summary>
    Friend NotInheritable Class ChartFonts
        Private Sub New()
        End Sub
        Friend Shared ReadOnly Small As New Font("Tahoma", 8.25F)
        Friend Shared ReadOnly AxisTitle As New Font("Tahoma", 10.0F)
        Friend Shared ReadOnly Medium As New Font("Tahoma", 12.0F)
        Friend Shared ReadOnly Large As New Font("Tahoma", 18.0F)
    End Class

    ''' <summary>Base of every part of a chart: a tag and the owner that is repainted on change.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ChartElement
        Implements ICloneable

        Private _owner As ChartElement
        Private _tag As Object

        Public Property Tag As Object
            Get
                Return _tag
            End Get
            Set(value As Object)
                _tag = value
            End Set
        End Property

        ''' <summary>The element (or chart holder) this one belongs to.</summary>
        <Browsable(False)>
        Public Overridable Property Owner As ChartElement
            Get
                Return _owner
            End Get
            Set(value As ChartElement)
                _owner = value
            End Set
        End Property

        ''' <summary>The chart this element is drawn on, found through its owners.</summary>
        Friend Overridable ReadOnly Property Chart As ChartControl
            Get
                If _owner Is Nothing Then Return Nothing
                Return _owner.Chart
            End Get
        End Property

        ''' <summary>Asks the chart to repaint.</summary>
        Protected Friend Sub Changed()
            Dim c = Chart
            If c IsNot Nothing Then c.MarkChanged()
        End Sub

        Protected Sub SetField(Of T)(ByRef field As T, value As T)
            If Object.Equals(field, value) Then Return
            field = value
            Changed()
        End Sub

        ''' <summary>
        ''' MemberwiseClone makes a shallow copy. The clone keeps the original's Owner and shares
        ''' its nested elements, such as a marker's fill style or a legend's border, so a change
        ''' made through the clone also reaches the original. The library's Clone instead builds a
        ''' separate copy of the element and its parts.
        ''' </summary>
        Public Overridable Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function
    End Class

    ''' <summary>A chart element with a name.</summary>
    Public Class ChartElementNamed
        Inherits ChartElement
        Private _name As String = ""

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                _name = If(value, "")
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return _name
        End Function
    End Class

    ''' <summary>A text with a font and a colour, shown unless its Visibility is False.</summary>
    Public Class Title
        Inherits ChartElement
        Private _text As String = ""
        Private _font As Font
        Private _textColor As Color = Color.Empty
        Private _visibility As DefaultBoolean = DefaultBoolean.Default
        Private _antialiasing As DefaultBoolean = DefaultBoolean.Default
        Private _alignment As StringAlignment = StringAlignment.Center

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
                Return If(_font, DefaultFont)
            End Get
            Set(value As Font)
                SetField(_font, value)
            End Set
        End Property

        Protected Overridable ReadOnly Property DefaultFont As Font
            Get
                Return ChartFonts.Medium
            End Get
        End Property

        Public Property TextColor As Color
            Get
                Return _textColor
            End Get
            Set(value As Color)
                SetField(_textColor, value)
            End Set
        End Property

        Public Property Visibility As DefaultBoolean
            Get
                Return _visibility
            End Get
            Set(value As DefaultBoolean)
                SetField(_visibility, value)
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

        Public Property Antialiasing As Boolean
            Get
                Return _antialiasing <> DefaultBoolean.False
            End Get
            Set(value As Boolean)
                EnableAntialiasing = If(value, DefaultBoolean.True, DefaultBoolean.False)
            End Set
        End Property

        Public Property Alignment As StringAlignment
            Get
                Return _alignment
            End Get
            Set(value As StringAlignment)
                SetField(_alignment, value)
            End Set
        End Property

        ''' <summary>Whether the title is drawn: it has text and is not switched off.</summary>
        Friend Overridable ReadOnly Property IsShown As Boolean
            Get
                Return _visibility <> DefaultBoolean.False AndAlso _text <> ""
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return _text
        End Function
    End Class

    ''' <summary>A title docked to one side of the chart.</summary>
    Public Class DockableTitle
        Inherits Title
        Private _dock As ChartTitleDockStyle = ChartTitleDockStyle.Top

        Public Property Dock As ChartTitleDockStyle
            Get
                Return _dock
            End Get
            Set(value As ChartTitleDockStyle)
                SetField(_dock, value)
            End Set
        End Property
    End Class

    Public Enum ChartTitleDockStyle
        Top = 0
        Bottom = 1
        Left = 2
        Right = 3
    End Enum

    ''' <summary>A title of the whole chart.</summary>
    Public Class ChartTitle
        Inherits DockableTitle
        Public Property TitleID As Integer = -1

        Protected Overrides ReadOnly Property DefaultFont As Font
            Get
                Return ChartFonts.Large
            End Get
        End Property
    End Class

    ''' <summary>The titles of a chart, drawn top to bottom above the diagram.</summary>
    Public Class ChartTitleCollection
        Inherits ChartCollectionBase(Of ChartTitle)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>The title of an axis, shown only when Visibility is True.</summary>
    Public Class AxisTitle
        Inherits Title

        Protected Overrides ReadOnly Property DefaultFont As Font
            Get
                Return ChartFonts.AxisTitle
            End Get
        End Property

        Friend Overrides ReadOnly Property IsShown As Boolean
            Get
                Return Visibility = DefaultBoolean.True AndAlso Text <> ""
            End Get
        End Property

        ''' <summary>Names the title by its axis, e.g. "Primary AxisX Title".</summary>
        Public Overrides Function ToString() As String
            If TypeOf Owner Is Axis2D Then Return Owner.ToString() & " Title"
            Return MyBase.ToString()
        End Function
    End Class

    ''' <summary>A list of chart elements whose changes repaint the chart.</summary>
    Public Class ChartCollectionBase(Of T As ChartElement)
        Inherits System.Collections.CollectionBase
        Implements IEnumerable(Of T)
        Private ReadOnly _owner As ChartElement

        Friend Sub New(owner As ChartElement)
            _owner = owner
        End Sub

        Default Public Property Item(index As Integer) As T
            Get
                Return CType(List(index), T)
            End Get
            Set(value As T)
                List(index) = value
            End Set
        End Property

        Public Function Add(item As T) As Integer
            Return List.Add(item)
        End Function

        Public Sub AddRange(items As T())
            If items Is Nothing Then Return
            For Each it In items
                Add(it)
            Next
        End Sub

        Public Sub Insert(index As Integer, item As T)
            List.Insert(index, item)
        End Sub

        Public Overridable Sub Remove(item As T)
            If List.Contains(item) Then List.Remove(item)
        End Sub

        Public Function IndexOf(item As T) As Integer
            Return List.IndexOf(item)
        End Function

        Public Function Contains(item As T) As Boolean
            Return List.Contains(item)
        End Function

        Public Function ToArray() As T()
            Return InnerList.Cast(Of T)().ToArray()
        End Function

        Private Function GetTypedEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return InnerList.Cast(Of T)().GetEnumerator()
        End Function

        Protected Overrides Sub OnInsertComplete(index As Integer, value As Object)
            Dim e = TryCast(value, ChartElement)
            If e IsNot Nothing Then e.Owner = _owner
            OnChanged()
        End Sub

        Protected Overrides Sub OnSetComplete(index As Integer, oldValue As Object, newValue As Object)
            Dim e = TryCast(newValue, ChartElement)
            If e IsNot Nothing Then e.Owner = _owner
            OnChanged()
        End Sub

        Protected Overrides Sub OnRemoveComplete(index As Integer, value As Object)
            OnChanged()
        End Sub

        Protected Overrides Sub OnClearComplete()
            OnChanged()
        End Sub

        Protected Overridable Sub OnChanged()
            If _owner IsNot Nothing Then _owner.Changed()
        End Sub
    End Class

    ''' <summary>Colour, thickness and dash of a line.</summary>
    Public Class LineStyle
        Inherits ChartElement
        Private _thickness As Integer = 1
        Private _dash As DashStyle = DashStyle.Solid

        Public Property Thickness As Integer
            Get
                Return _thickness
            End Get
            Set(value As Integer)
                SetField(_thickness, value)
            End Set
        End Property

        Public Property DashStyle As DashStyle
            Get
                Return _dash
            End Get
            Set(value As DashStyle)
                SetField(_dash, value)
            End Set
        End Property

        ''' <summary>A pen of this style.</summary>
        Friend Function CreatePen(color As Color) As Pen
            Dim p As New Pen(color, Math.Max(1, _thickness))
            Select Case _dash
                Case DashStyle.Dash : p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                Case DashStyle.Dot : p.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Case DashStyle.DashDot : p.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDot
                Case DashStyle.DashDotDot : p.DashStyle = System.Drawing.Drawing2D.DashStyle.DashDotDot
            End Select
            Return p
        End Function
    End Class

    ''' <summary>How an area is filled.</summary>
    Public Class FillStyleBase
        Inherits ChartElement
        Private _mode As FillMode = FillMode.Solid

        Public Property FillMode As FillMode
            Get
                Return _mode
            End Get
            Set(value As FillMode)
                SetField(_mode, value)
            End Set
        End Property
    End Class

    Public Class RectangleFillStyle
        Inherits FillStyleBase
    End Class

    Public Class PolygonFillStyle
        Inherits FillStyleBase
    End Class

    ''' <summary>A border line around an element.</summary>
    Public Class BorderBase
        Inherits ChartElement
        Private _color As Color = Color.Empty
        Private _thickness As Integer = 1
        Private _visibility As DefaultBoolean = DefaultBoolean.Default

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                SetField(_color, value)
            End Set
        End Property

        Public Property Thickness As Integer
            Get
                Return _thickness
            End Get
            Set(value As Integer)
                SetField(_thickness, value)
            End Set
        End Property

        Public Property Visibility As DefaultBoolean
            Get
                Return _visibility
            End Get
            Set(value As DefaultBoolean)
                SetField(_visibility, value)
            End Set
        End Property
    End Class

    Public Class CustomBorder
        Inherits BorderBase
    End Class

    Public Class RectangularBorder
        Inherits BorderBase
    End Class

    ''' <summary>Spaces kept free on each side of an element.</summary>
    Public Class RectangleIndents
        Inherits ChartElement
        Private _left, _right, _top, _bottom As Integer

        Public Sub New()
        End Sub

        Friend Sub New(all As Integer)
            _left = all : _right = all : _top = all : _bottom = all
        End Sub

        Public Property Left As Integer
            Get
                Return _left
            End Get
            Set(value As Integer)
                SetField(_left, value)
            End Set
        End Property
        Public Property Right As Integer
            Get
                Return _right
            End Get
            Set(value As Integer)
                SetField(_right, value)
            End Set
        End Property
        Public Property Top As Integer
            Get
                Return _top
            End Get
            Set(value As Integer)
                SetField(_top, value)
            End Set
        End Property
        Public Property Bottom As Integer
            Get
                Return _bottom
            End Get
            Set(value As Integer)
                SetField(_bottom, value)
            End Set
        End Property

        ''' <summary>The same space on every side (-1 when the sides differ).</summary>
        Public Property All As Integer
            Get
                If _left = _right AndAlso _left = _top AndAlso _left = _bottom Then Return _left
                Return -1
            End Get
            Set(value As Integer)
                _left = value : _right = value : _top = value
                SetField(_bottom, value)
            End Set
        End Property
    End Class

    ''' <summary>Shape, size and colours of the marker drawn at each point.</summary>
    Public Class MarkerBase
        Inherits ChartElement
        Private _kind As MarkerKind = MarkerKind.Circle
        Private _color As Color = Color.Empty
        Private _borderColor As Color = Color.Empty
        Private _borderVisible As Boolean = True
        Private ReadOnly _fill As New PolygonFillStyle()

        Public Sub New()
            _fill.Owner = Me
        End Sub

        Public Property Kind As MarkerKind
            Get
                Return _kind
            End Get
            Set(value As MarkerKind)
                SetField(_kind, value)
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                SetField(_color, value)
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return _borderColor
            End Get
            Set(value As Color)
                SetField(_borderColor, value)
            End Set
        End Property

        Public Property BorderVisible As Boolean
            Get
                Return _borderVisible
            End Get
            Set(value As Boolean)
                SetField(_borderVisible, value)
            End Set
        End Property

        Public ReadOnly Property FillStyle As PolygonFillStyle
            Get
                Return _fill
            End Get
        End Property

        ''' <summary>Draws the marker centred on p, in the given size.</summary>
        Friend Sub Draw(g As Graphics, p As PointF, size As Integer, defaultColor As Color)
            Dim c = If(_color.IsEmpty, defaultColor, _color)
            Dim bc = If(_borderColor.IsEmpty, System.Windows.Forms.ControlPaint.Dark(c), _borderColor)
            Dim r As Single = Math.Max(2, size) / 2.0F
            Dim pts As PointF()
            Select Case _kind
                Case MarkerKind.Square
                    pts = {New PointF(p.X - r, p.Y - r), New PointF(p.X + r, p.Y - r), New PointF(p.X + r, p.Y + r), New PointF(p.X - r, p.Y + r)}
                Case MarkerKind.Diamond
                    pts = {New PointF(p.X, p.Y - r), New PointF(p.X + r, p.Y), New PointF(p.X, p.Y + r), New PointF(p.X - r, p.Y)}
                Case MarkerKind.Triangle
                    pts = {New PointF(p.X, p.Y - r), New PointF(p.X + r, p.Y + r), New PointF(p.X - r, p.Y + r)}
                Case MarkerKind.InvertedTriangle
                    pts = {New PointF(p.X - r, p.Y - r), New PointF(p.X + r, p.Y - r), New PointF(p.X, p.Y + r)}
                Case MarkerKind.Plus, MarkerKind.Cross
                    Using pen As New Pen(c, 2)
                        If _kind = MarkerKind.Plus Then
                            g.DrawLine(pen, p.X - r, p.Y, p.X + r, p.Y) : g.DrawLine(pen, p.X, p.Y - r, p.X, p.Y + r)
                        Else
                            g.DrawLine(pen, p.X - r, p.Y - r, p.X + r, p.Y + r) : g.DrawLine(pen, p.X - r, p.Y + r, p.X + r, p.Y - r)
                        End If
                    End Using
                    Return
                ' Star, Pentagon and Hexagon have no case of their own, so they land here and are
                ' drawn as circles in this stub. The library draws each of them in its own shape.
                Case Else
                    ' FillMode is only tested against Empty. Gradient and Hatch therefore get the
                    ' same plain SolidBrush fill as Solid, here and for the polygons below,
                    ' whereas the library paints gradient and hatch fills.
                    If _fill.FillMode <> FillMode.Empty Then
                        Using b As New SolidBrush(c)
                            g.FillEllipse(b, p.X - r, p.Y - r, 2 * r, 2 * r)
                        End Using
                    End If
                    If _borderVisible Then
                        Using pen As New Pen(bc)
                            g.DrawEllipse(pen, p.X - r, p.Y - r, 2 * r, 2 * r)
                        End Using
                    End If
                    Return
            End Select
            If _fill.FillMode <> FillMode.Empty Then
                Using b As New SolidBrush(c)
                    g.FillPolygon(b, pts)
                End Using
            End If
            If _borderVisible Then
                Using pen As New Pen(bc)
                    g.DrawPolygon(pen, pts)
                End Using
            End If
        End Sub
    End Class

    Public Class Marker
        Inherits MarkerBase
        Private _size As Integer = 8

        Public Property Size As Integer
            Get
                Return _size
            End Get
            Set(value As Integer)
                SetField(_size, value)
            End Set
        End Property
    End Class

    Public Class SimpleMarker
        Inherits Marker
    End Class

    ''' <summary>Legend settings shared by chart legends.</summary>
    Public Class LegendBase
        Inherits ChartElementNamed
        Private _visibility As DefaultBoolean = DefaultBoolean.Default
        Private _h As LegendAlignmentHorizontal = LegendAlignmentHorizontal.RightOutside
        Private _v As LegendAlignmentVertical = LegendAlignmentVertical.Top
        Private _direction As LegendDirection = LegendDirection.TopToBottom
        Private _font As Font
        Private _textColor As Color = Color.Empty
        Private _useCheckBoxes As Boolean
        Private _markerSize As New Size(20, 10)
        Private _antialiasing As Boolean = True
        Private _backColor As Color = Color.Empty
        Private ReadOnly _border As New RectangularBorder()

        Public Sub New()
            _border.Owner = Me
        End Sub

        Public Property LegendID As Integer = -1

        Public Property Visibility As DefaultBoolean
            Get
                Return _visibility
            End Get
            Set(value As DefaultBoolean)
                SetField(_visibility, value)
            End Set
        End Property

        Public Property AlignmentHorizontal As LegendAlignmentHorizontal
            Get
                Return _h
            End Get
            Set(value As LegendAlignmentHorizontal)
                SetField(_h, value)
            End Set
        End Property

        Public Property AlignmentVertical As LegendAlignmentVertical
            Get
                Return _v
            End Get
            Set(value As LegendAlignmentVertical)
                SetField(_v, value)
            End Set
        End Property

        Public Property Direction As LegendDirection
            Get
                Return _direction
            End Get
            Set(value As LegendDirection)
                SetField(_direction, value)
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

        Public ReadOnly Property Border As RectangularBorder
            Get
                Return _border
            End Get
        End Property

        Public Property UseCheckBoxes As Boolean
            Get
                Return _useCheckBoxes
            End Get
            Set(value As Boolean)
                SetField(_useCheckBoxes, value)
            End Set
        End Property

        Public Property MarkerSize As Size
            Get
                Return _markerSize
            End Get
            Set(value As Size)
                SetField(_markerSize, value)
            End Set
        End Property

        Public Property Antialiasing As Boolean
            Get
                Return _antialiasing
            End Get
            Set(value As Boolean)
                SetField(_antialiasing, value)
            End Set
        End Property

        Public Property EnableAntialiasing As DefaultBoolean
            Get
                Return If(_antialiasing, DefaultBoolean.True, DefaultBoolean.False)
            End Get
            Set(value As DefaultBoolean)
                ' Default and True are both stored as True here, so the getter never gives back
                ' Default. The library keeps the DefaultBoolean value as it was set.
                Antialiasing = value <> DefaultBoolean.False
            End Set
        End Property
    End Class

    ''' <summary>The chart's legend: one line per series shown in it.</summary>
    Public Class Legend
        Inherits LegendBase
    End Class

End Namespace
