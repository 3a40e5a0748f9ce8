' Stand-in for the axes of DevExpress.XtraCharts: Axis2D and its primary, secondary and swift-plot
' kinds, their ranges (WholeRange, VisualRange), numeric scale options, labels, grid lines, tick
' marks, titles and constant lines. An axis in automatic mode spans the data of the series bound to it.

Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraCharts

    ''' <summary>A span of axis values: set by the program or, while Auto, taken from the data.</summary>
    Public Class Range
        Inherits ChartElement
        Private _auto As Boolean = True
        Private _min As Object
        Private _max As Object
        Private _autoSideMargins As Boolean = True
        Private _sideMargins As Double = 0
        Private _alwaysShowZero As Boolean

        Friend Property Axis As Axis2D

        Public Property Auto As Boolean
            Get
                Return _auto
            End Get
            Set(value As Boolean)
                If _auto = value Then Return
                Dim old = MinValue
                _auto = value
                OnRangeChanged(old, MinValue)
            End Set
        End Property

        ''' <summary>The low end: the value set, or while Auto the low end of the data.</summary>
        Public Property MinValue As Object
            Get
                If _auto OrElse _min Is Nothing Then Return ActualMin()
                Return _min
            End Get
            Set(value As Object)
                Dim old = MinValue
                _min = value
                _auto = False
                OnRangeChanged(old, MaxValue)
            End Set
        End Property

        ''' <summary>The high end: the value set, or while Auto the high end of the data.</summary>
        Public Property MaxValue As Object
            Get
                If _auto OrElse _max Is Nothing Then Return ActualMax()
                Return _max
            End Get
            Set(value As Object)
                Dim old = MinValue
                _max = value
                _auto = False
                OnRangeChanged(old, MinValue)
            End Set
        End Property

        ''' <summary>
        ''' The string is always parsed as a Double with the invariant culture here, so a
        ''' qualitative argument or a date string throws FormatException in this stub, while
        ''' DevExpress keeps such range ends for qualitative and date-time axes as well as numeric
        ''' ones.
        ''' </summary>
        Public Property MinValueSerializable As String
            Get
                Return Convert.ToString(MinValue, Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(value As String)
                MinValue = Double.Parse(value, Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

        ''' <summary>
        ''' Like MinValueSerializable, the setter takes only invariant-culture numbers in this stub,
        ''' while DevExpress accepts qualitative and date-time range ends too.
        ''' </summary>
        Public Property MaxValueSerializable As String
            Get
                Return Convert.ToString(MaxValue, Globalization.CultureInfo.InvariantCulture)
            End Get
            Set(value As String)
                MaxValue = Double.Parse(value, Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

        Public Property AutoSideMargins As Boolean
            Get
                Return _autoSideMargins
            End Get
            Set(value As Boolean)
                SetField(_autoSideMargins, value)
            End Set
        End Property

        ''' <summary>Space added at both ends of an automatic range, in axis units.</summary>
        Public Property SideMarginsValue As Double
            Get
                Return _sideMargins
            End Get
            Set(value As Double)
                _autoSideMargins = False
                SetField(_sideMargins, value)
            End Set
        End Property

        Public Property AlwaysShowZeroLevel As Boolean
            Get
                Return _alwaysShowZero
            End Get
            Set(value As Boolean)
                SetField(_alwaysShowZero, value)
            End Set
        End Property

        ''' <summary>Sets both ends at once and leaves automatic mode.</summary>
        Public Sub SetMinMaxValues(minValue As Object, maxValue As Object)
            Dim oldMin = Me.MinValue
            _min = minValue
            _max = maxValue
            _auto = False
            OnRangeChanged(oldMin, minValue)
        End Sub

        ''' <summary>Both ends as numbers.</summary>
        Friend Function GetLimits() As (Min As Double, Max As Double)
            Return (ToDouble(MinValue), ToDouble(MaxValue))
        End Function

        ''' <summary>The low end of the data (0 while the axis has no data: an empty axis spans 0 to 1, as it is drawn).</summary>
        Private Function ActualMin() As Object
            If Axis Is Nothing Then Return Nothing
            Dim v = Axis.DataLimits(Me).Min
            If Double.IsNaN(v) Then Return 0.0
            Return v
        End Function

        Private Function ActualMax() As Object
            If Axis Is Nothing Then Return Nothing
            Dim v = Axis.DataLimits(Me).Max
            If Double.IsNaN(v) Then Return 1.0
            Return v
        End Function

        ''' <summary>Back to following the data, without raising events.</summary>
        Friend Sub ResetToAuto()
            _auto = True
            _min = Nothing
            _max = Nothing
        End Sub

        Protected Overridable Sub OnRangeChanged(oldMin As Object, newMin As Object)
            Changed()
        End Sub

        Friend Shared Function ToDouble(value As Object) As Double
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Double.NaN
            If TypeOf value Is DateTime Then Return CDate(value).ToOADate()
            If TypeOf value Is Single Then Return Double.Parse(CSng(value).ToString("R", Globalization.CultureInfo.InvariantCulture), Globalization.CultureInfo.InvariantCulture)
            If TypeOf value Is String Then
                Dim d As Double
                If Double.TryParse(CStr(value), Globalization.NumberStyles.Float, Globalization.CultureInfo.CurrentCulture, d) Then Return d
                If Double.TryParse(CStr(value), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, d) Then Return d
                Return Double.NaN
            End If
            Try
                Return Convert.ToDouble(value, Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return Double.NaN
            End Try
        End Function
    End Class

    ''' <summary>The full span an axis can show.</summary>
    Public Class WholeRange
        Inherits Range

        ''' <summary>A new whole range is shown in full: the visual range follows it again.</summary>
        Protected Overrides Sub OnRangeChanged(oldMin As Object, newMin As Object)
            If Axis IsNot Nothing Then Axis.VisualRange.ResetToAuto()
            MyBase.OnRangeChanged(oldMin, newMin)
            Dim c = Chart
            If c IsNot Nothing AndAlso Axis IsNot Nothing Then c.RaiseAxisWholeRangeChanged(Axis, oldMin, newMin)
        End Sub
    End Class

    ''' <summary>The span an axis shows now (narrower than WholeRange while zoomed).</summary>
    Public Class VisualRange
        Inherits Range

        Protected Overrides Sub OnRangeChanged(oldMin As Object, newMin As Object)
            MyBase.OnRangeChanged(oldMin, newMin)
            Dim c = Chart
            If c IsNot Nothing AndAlso Axis IsNot Nothing Then c.RaiseAxisVisualRangeChanged(Axis, oldMin, newMin)
        End Sub
    End Class

    ''' <summary>The shown span of an axis as a single setting; Auto = True zooms back out to the whole range.</summary>
    Public Class AxisRange
        Inherits ChartElement
        Private ReadOnly _axis As Axis2D

        Friend Sub New(axis As Axis2D)
            _axis = axis
            Owner = axis
        End Sub

        Public Property Auto As Boolean
            Get
                Return _axis.VisualRange.Auto
            End Get
            Set(value As Boolean)
                If value Then
                    Dim old = _axis.VisualRange.MinValue
                    _axis.VisualRange.ResetToAuto()
                    Dim c = Chart
                    If c IsNot Nothing Then c.RaiseAxisVisualRangeChanged(_axis, old, _axis.VisualRange.MinValue)
                Else
                    _axis.VisualRange.SetMinMaxValues(_axis.VisualRange.MinValue, _axis.VisualRange.MaxValue)
                End If
            End Set
        End Property

        Public Property MinValue As Object
            Get
                Return _axis.VisualRange.MinValue
            End Get
            Set(value As Object)
                _axis.VisualRange.MinValue = value
            End Set
        End Property

        Public Property MaxValue As Object
            Get
                Return _axis.VisualRange.MaxValue
            End Get
            Set(value As Object)
                _axis.VisualRange.MaxValue = value
            End Set
        End Property

        Public Sub SetMinMaxValues(minValue As Object, maxValue As Object)
            _axis.VisualRange.SetMinMaxValues(minValue, maxValue)
        End Sub
    End Class

    ''' <summary>How grid lines and labels are spaced on a numeric axis.</summary>
    Public Class ScaleGridOptionsBase
        Inherits ChartElement
        Private _autoGrid As Boolean = True
        Private _gridSpacing As Double = 1
        Private _gridAlignment As NumericGridAlignment = NumericGridAlignment.Ones

        Friend Property Axis As Axis2D

        Public Property AutoGrid As Boolean
            Get
                Return _autoGrid
            End Get
            Set(value As Boolean)
                SetField(_autoGrid, value)
            End Set
        End Property

        ''' <summary>The spacing the chart chose at its last layout while AutoGrid is on.</summary>
        Friend Property AutoSpacing As Double

        ''' <summary>Distance between grid lines, in units of GridAlignment (the chosen one while AutoGrid is on).</summary>
        Public Property GridSpacing As Double
            Get
                If _autoGrid AndAlso AutoSpacing > 0 Then Return AutoSpacing
                Return _gridSpacing
            End Get
            Set(value As Double)
                Dim old = GridSpacing
                If _gridSpacing = value AndAlso Not _autoGrid Then Return
                _gridSpacing = value
                _autoGrid = False
                Changed()
                Dim c = Chart
                If c IsNot Nothing AndAlso Axis IsNot Nothing Then c.RaiseAxisScaleChanged(Axis, old, value)
            End Set
        End Property

        Public Property GridAlignment As NumericGridAlignment
            Get
                Return _gridAlignment
            End Get
            Set(value As NumericGridAlignment)
                SetField(_gridAlignment, value)
            End Set
        End Property

        Public Property ScaleMode As ScaleMode = ScaleMode.Automatic

        ''' <summary>The step between grid lines in axis units.</summary>
        Friend ReadOnly Property StepValue As Double
            Get
                Return _gridSpacing * Math.Pow(10, CInt(_gridAlignment))
            End Get
        End Property
    End Class

    Public Enum ScaleMode
        Automatic = 0
        Manual = 1
        Continuous = 2
        Interval = 3
    End Enum

    Public Class NumericScaleOptions
        Inherits ScaleGridOptionsBase
    End Class

    ''' <summary>Grid lines across the diagram at each label (and optionally each minor tick).</summary>
    Public Class GridLines
        Inherits ChartElement
        Private _visible As Boolean
        Private _minorVisible As Boolean
        Private _color As Color = Color.Empty
        Private ReadOnly _lineStyle As New LineStyle()

        Public Sub New()
            _lineStyle.Owner = Me
        End Sub

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
            End Set
        End Property

        Public Property MinorVisible As Boolean
            Get
                Return _minorVisible
            End Get
            Set(value As Boolean)
                SetField(_minorVisible, value)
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

        Public ReadOnly Property LineStyle As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property
    End Class

    ''' <summary>Whether labels that overlap may be hidden.</summary>
    Public Class AxisLabelResolveOverlappingOptions
        Inherits ChartElement
        Public Property AllowHide As Boolean = True
        Public Property AllowRotate As Boolean = True
        Public Property AllowStagger As Boolean = True
        Public Property MinIndent As Integer = 5
    End Class

    ''' <summary>The value labels along an axis.</summary>
    Public Class AxisLabel
        Inherits ChartElement
        Private _font As Font
        Private _textColor As Color = Color.Empty
        Private _visible As Boolean = True
        Private _antialiasing As DefaultBoolean = DefaultBoolean.Default
        Private _textPattern As String = ""
        Private _angle As Integer
        Private ReadOnly _resolve As New AxisLabelResolveOverlappingOptions()

        Public Sub New()
            _resolve.Owner = Me
        End Sub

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

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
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

        ''' <summary>The label format, e.g. "{V:0.00}".</summary>
        Public Property TextPattern As String
            Get
                Return _textPattern
            End Get
            Set(value As String)
                SetField(_textPattern, If(value, ""))
            End Set
        End Property

        Public Property Angle As Integer
            Get
                Return _angle
            End Get
            Set(value As Integer)
                SetField(_angle, value)
            End Set
        End Property

        Public ReadOnly Property ResolveOverlappingOptions As AxisLabelResolveOverlappingOptions
            Get
                Return _resolve
            End Get
        End Property

        ''' <summary>The text shown for one axis value.</summary>
        Friend Function Format(value As Double) As String
            If _textPattern <> "" Then
                Dim m = System.Text.RegularExpressions.Regex.Match(_textPattern, "\{V:?([^}]*)\}")
                If m.Success Then
                    Return _textPattern.Replace(m.Value, value.ToString(m.Groups(1).Value))
                End If
            End If
            Return Math.Round(value, 10).ToString("G10")
        End Function
    End Class

    ''' <summary>Tick marks along an axis.</summary>
    Public Class TickmarksBase
        Inherits ChartElement
        Private _visible As Boolean = True
        Private _minorVisible As Boolean = True
        Private _length As Integer = 5
        Private _minorLength As Integer = 2
        Private _crossAxis As Boolean

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
            End Set
        End Property

        Public Property MinorVisible As Boolean
            Get
                Return _minorVisible
            End Get
            Set(value As Boolean)
                SetField(_minorVisible, value)
            End Set
        End Property

        Public Property Length As Integer
            Get
                Return _length
            End Get
            Set(value As Integer)
                SetField(_length, value)
            End Set
        End Property

        Public Property MinorLength As Integer
            Get
                Return _minorLength
            End Get
            Set(value As Integer)
                SetField(_minorLength, value)
            End Set
        End Property

        ''' <summary>Whether the marks cross the axis line rather than sit outside it.</summary>
        Public Property CrossAxis As Boolean
            Get
                Return _crossAxis
            End Get
            Set(value As Boolean)
                SetField(_crossAxis, value)
            End Set
        End Property
    End Class

    Public Class AxisTickmarks
        Inherits TickmarksBase
    End Class

    ''' <summary>A straight line across the diagram at one axis value.</summary>
    Public Class ConstantLine
        Inherits ChartElementNamed
        Private _axisValue As Object
        Private _color As Color = Color.Empty
        Private _visible As Boolean = True
        Private _showBehind As Boolean
        Private _showInLegend As Boolean = True
        Private _legendText As String = ""
        Private ReadOnly _lineStyle As New LineStyle()
        Private ReadOnly _title As New ConstantLineTitle()

        Public Sub New()
            _lineStyle.Owner = Me
            _title.Owner = Me
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Sub New(name As String, axisValue As Object)
            Me.New(name)
            _axisValue = axisValue
        End Sub

        Public Property AxisValue As Object
            Get
                Return _axisValue
            End Get
            Set(value As Object)
                SetField(_axisValue, value)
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

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                SetField(_visible, value)
            End Set
        End Property

        Public Property ShowBehind As Boolean
            Get
                Return _showBehind
            End Get
            Set(value As Boolean)
                SetField(_showBehind, value)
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

        Public Property LegendText As String
            Get
                Return _legendText
            End Get
            Set(value As String)
                SetField(_legendText, If(value, ""))
            End Set
        End Property

        Public ReadOnly Property LineStyle As LineStyle
            Get
                Return _lineStyle
            End Get
        End Property

        Public ReadOnly Property Title As ConstantLineTitle
            Get
                Return _title
            End Get
        End Property
    End Class

    Public Class ConstantLineTitle
        Inherits Title
    End Class

    Public Class ConstantLineCollection
        Inherits ChartCollectionBase(Of ConstantLine)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    ''' <summary>
    ''' An axis of an XY diagram: its title, labels, grid, ranges and scale. Horizontal axes run left
    ''' to right, vertical ones bottom to top; secondary vertical axes sit at the right.
    ''' </summary>
    Public Class Axis2D
        Inherits ChartElementNamed
        Private ReadOnly _title As New AxisTitle()
        Private ReadOnly _label As New AxisLabel()
        Private ReadOnly _gridLines As New GridLines()
        Private ReadOnly _tickmarks As New AxisTickmarks()
        Private ReadOnly _numeric As New NumericScaleOptions()
        Private ReadOnly _whole As New WholeRange()
        Private ReadOnly _visual As New VisualRange()
        Private ReadOnly _constantLines As ConstantLineCollection
        Private _range As AxisRange
        Private _logarithmic As Boolean
        Private _logBase As Double = 10
        Private _minorCount As Integer = 2
        Private _color As Color = Color.Empty
        Private _visibility As DefaultBoolean = DefaultBoolean.Default
        Private _thickness As Integer = 1
        Private _reverse As Boolean
        Private ReadOnly _isVertical As Boolean
        Private ReadOnly _isSecondary As Boolean

        Protected Sub New(vertical As Boolean, secondary As Boolean)
            _isVertical = vertical
            _isSecondary = secondary
            _constantLines = New ConstantLineCollection(Me)
            For Each e As ChartElement In New ChartElement() {_title, _label, _gridLines, _tickmarks, _numeric, _whole, _visual}
                e.Owner = Me
            Next
            _whole.Axis = Me
            _visual.Axis = Me
            _numeric.Axis = Me
            _gridLines.Visible = vertical AndAlso Not secondary
        End Sub

        Friend ReadOnly Property IsVertical As Boolean
            Get
                Return _isVertical
            End Get
        End Property

        Friend ReadOnly Property IsSecondary As Boolean
            Get
                Return _isSecondary
            End Get
        End Property

        Public ReadOnly Property Title As AxisTitle
            Get
                Return _title
            End Get
        End Property

        Public ReadOnly Property Label As AxisLabel
            Get
                Return _label
            End Get
        End Property

        Public ReadOnly Property GridLines As GridLines
            Get
                Return _gridLines
            End Get
        End Property

        Public ReadOnly Property Tickmarks As AxisTickmarks
            Get
                Return _tickmarks
            End Get
        End Property

        Public ReadOnly Property NumericScaleOptions As NumericScaleOptions
            Get
                Return _numeric
            End Get
        End Property

        Public ReadOnly Property WholeRange As WholeRange
            Get
                Return _whole
            End Get
        End Property

        Public ReadOnly Property VisualRange As VisualRange
            Get
                Return _visual
            End Get
        End Property

        ''' <summary>The range shown, as one setting: Auto while the axis shows its whole range.</summary>
        Public ReadOnly Property Range As AxisRange
            Get
                If _range Is Nothing Then _range = New AxisRange(Me)
                Return _range
            End Get
        End Property

        Public ReadOnly Property ConstantLines As ConstantLineCollection
            Get
                Return _constantLines
            End Get
        End Property

        Public Property Logarithmic As Boolean
            Get
                Return _logarithmic
            End Get
            Set(value As Boolean)
                SetField(_logarithmic, value)
            End Set
        End Property

        Public Property LogarithmicBase As Double
            Get
                Return _logBase
            End Get
            Set(value As Double)
                SetField(_logBase, value)
            End Set
        End Property

        ''' <summary>Minor ticks between two labels.</summary>
        Public Property MinorCount As Integer
            Get
                Return _minorCount
            End Get
            Set(value As Integer)
                SetField(_minorCount, value)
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

        Public Property Thickness As Integer
            Get
                Return _thickness
            End Get
            Set(value As Integer)
                SetField(_thickness, value)
            End Set
        End Property

        Public Property Reverse As Boolean
            Get
                Return _reverse
            End Get
            Set(value As Boolean)
                SetField(_reverse, value)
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

        ''' <summary>Panes the axis shows in, as the designer writes them ("-1" for the default pane).</summary>
        Public Property VisibleInPanesSerializable As String = "-1"

        ''' <summary>Whether the axis is drawn: primary axes unless switched off; secondary ones while in use.</summary>
        Friend ReadOnly Property IsShown As Boolean
            Get
                If _visibility = DefaultBoolean.False Then Return False
                If _visibility = DefaultBoolean.True OrElse Not _isSecondary Then Return True
                Dim d = TryCast(Owner, XYDiagram2D)
                Return d IsNot Nothing AndAlso d.SeriesOn(Me).Any()
            End Get
        End Property

        ''' <summary>The low and high data values of the series on this axis, with side margins.</summary>
        Friend Function DataLimits(forRange As Range) As (Min As Double, Max As Double)
            Dim d = TryCast(Owner, XYDiagram2D)
            Dim lo = Double.PositiveInfinity, hi = Double.NegativeInfinity
            If forRange Is _visual Then
                Dim w = _whole.GetLimits()
                Return (w.Min, w.Max)
            End If
            If d IsNot Nothing Then
                For Each s In d.SeriesOn(Me)
                    For Each p As SeriesPoint In s.Points
                        If p.IsEmpty Then Continue For
                        Dim v = If(_isVertical, p.FirstValue, p.NumericalArgument)
                        If Double.IsNaN(v) OrElse Double.IsInfinity(v) Then Continue For
                        If v < lo Then lo = v
                        If v > hi Then hi = v
                    Next
                Next
            End If
            If lo > hi Then Return (Double.NaN, Double.NaN)
            If forRange.AlwaysShowZeroLevel OrElse _whole.AlwaysShowZeroLevel Then
                If lo > 0 Then lo = 0
                If hi < 0 Then hi = 0
            End If
            If hi = lo Then hi = lo + 1
            Dim margin = If(forRange.AutoSideMargins, (hi - lo) * 0.05, forRange.SideMarginsValue)
            If Not _logarithmic Then
                lo -= margin
                hi += margin
            End If
            Return (lo, hi)
        End Function

        ''' <summary>The span drawn now: the visual range.</summary>
        Friend Function ShownLimits() As (Min As Double, Max As Double)
            Dim r = _visual.GetLimits()
            If Double.IsNaN(r.Min) OrElse Double.IsNaN(r.Max) OrElse r.Max = r.Min Then r = (r.Min, r.Min + 1)
            If Double.IsNaN(r.Min) Then r = (0, 1)
            Return r
        End Function

        ''' <summary>Maps an axis value onto 0..1 of the axis length, on a log scale when set.</summary>
        Friend Function Fraction(value As Double) As Double
            Dim r = ShownLimits()
            Dim f As Double
            If _logarithmic Then
                Dim lo = LogOf(r.Min), hi = LogOf(r.Max)
                If hi <= lo Then hi = lo + 1
                f = (LogOf(value) - lo) / (hi - lo)
            Else
                f = (value - r.Min) / (r.Max - r.Min)
            End If
            If _reverse Then f = 1 - f
            Return f
        End Function

        ''' <summary>The axis value at 0..1 of the axis length.</summary>
        Friend Function ValueAt(fraction As Double) As Double
            Dim r = ShownLimits()
            If _reverse Then fraction = 1 - fraction
            If _logarithmic Then
                Dim lo = LogOf(r.Min), hi = LogOf(r.Max)
                If hi <= lo Then hi = lo + 1
                Return Math.Pow(_logBase, lo + fraction * (hi - lo))
            End If
            Return r.Min + fraction * (r.Max - r.Min)
        End Function

        Private Function LogOf(v As Double) As Double
            If v <= 0 Then
                Dim r = _visual.GetLimits()
                v = If(r.Max > 0, r.Max / 1000000.0, 0.000001)
            End If
            Return Math.Log(v, _logBase)
        End Function

        ''' <summary>The values where labels (and grid lines) go.</summary>
        Friend Function MajorValues() As List(Of Double)
            Dim r = ShownLimits()
            Dim result As New List(Of Double)
            If _logarithmic Then
                Dim lo = Math.Floor(LogOf(Math.Max(r.Min, 0))), hi = Math.Ceiling(LogOf(r.Max))
                For e = lo To hi
                    Dim v = Math.Pow(_logBase, e)
                    If v >= r.Min - 0.000000001 AndAlso v <= r.Max * 1.000000001 Then result.Add(v)
                    If result.Count > 60 Then Exit For
                Next
                Return result
            End If
            Dim stepValue As Double
            If _numeric.AutoGrid OrElse _numeric.StepValue <= 0 Then
                stepValue = NiceStep((r.Max - r.Min) / 8)
            Else
                stepValue = _numeric.StepValue
                If (r.Max - r.Min) / stepValue > 200 Then stepValue = NiceStep((r.Max - r.Min) / 8)
            End If
            If stepValue <= 0 OrElse Double.IsNaN(stepValue) Then Return result
            Dim first = Math.Ceiling(r.Min / stepValue - 0.000000001) * stepValue
            Dim v2 = first
            While v2 <= r.Max + stepValue * 0.000000001 AndAlso result.Count < 201
                result.Add(Math.Round(v2 / stepValue) * stepValue)
                v2 += stepValue
            End While
            Return result
        End Function

        Private Shared Function NiceStep(raw As Double) As Double
            If raw <= 0 OrElse Double.IsNaN(raw) OrElse Double.IsInfinity(raw) Then Return 1
            Dim mag = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            Dim n = raw / mag
            If n < 1.5 Then Return mag
            If n < 3 Then Return 2 * mag
            If n < 7 Then Return 5 * mag
            Return 10 * mag
        End Function

        Public Overrides Function ToString() As String
            If Name <> "" Then Return Name
            Return Me.GetType().Name
        End Function
    End Class

    Public Class Axis
        Inherits Axis2D
        Protected Sub New(vertical As Boolean, secondary As Boolean)
            MyBase.New(vertical, secondary)
        End Sub
    End Class

    Public Class AxisXBase
        Inherits Axis
        Protected Sub New(secondary As Boolean)
            MyBase.New(False, secondary)
        End Sub
    End Class

    Public Class AxisYBase
        Inherits Axis
        Protected Sub New(secondary As Boolean)
            MyBase.New(True, secondary)
        End Sub
    End Class

    ''' <summary>The primary horizontal axis.</summary>
    Public Class AxisX
        Inherits AxisXBase
        Public Sub New()
            MyBase.New(False)
            Name = "Primary AxisX"
        End Sub
    End Class

    ''' <summary>The primary vertical axis.</summary>
    Public Class AxisY
        Inherits AxisYBase
        Public Sub New()
            MyBase.New(False)
            Name = "Primary AxisY"
        End Sub
    End Class

    ''' <summary>An extra horizontal axis, drawn at the top.</summary>
    Public Class SecondaryAxisX
        Inherits AxisXBase
        Public Sub New()
            MyBase.New(True)
            Name = "Secondary AxisX"
        End Sub
        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub
    End Class

    ''' <summary>An extra vertical axis, drawn at the right.</summary>
    Public Class SecondaryAxisY
        Inherits AxisYBase
        Public Sub New()
            MyBase.New(True)
            Name = "Secondary AxisY"
        End Sub
        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub
    End Class

    ''' <summary>
    ''' Derives from AxisX here, so a TypeOf test for AxisX, Axis or AxisXBase also matches a
    ''' swift-plot axis in this stub; in DevExpress the swift-plot axes have their own base classes
    ''' and are not AxisX.
    ''' </summary>
    Public Class SwiftPlotDiagramAxisX
        Inherits AxisX
    End Class

    ''' <summary>
    ''' Derives from AxisY here, so a TypeOf test for AxisY, Axis or AxisYBase also matches a
    ''' swift-plot axis in this stub, unlike DevExpress, where the swift-plot axes have their own
    ''' base classes.
    ''' </summary>
    Public Class SwiftPlotDiagramAxisY
        Inherits AxisY
    End Class

    Public Class SwiftPlotDiagramSecondaryAxisX
        Inherits SecondaryAxisX
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            MyBase.New(name)
        End Sub
    End Class

    Public Class SwiftPlotDiagramSecondaryAxisY
        Inherits SecondaryAxisY
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            MyBase.New(name)
        End Sub
    End Class

    ''' <summary>The extra vertical axes of a diagram.</summary>
    Public Class SecondaryAxisYCollection
        Inherits ChartCollectionBase(Of SecondaryAxisY)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class SecondaryAxisXCollection
        Inherits ChartCollectionBase(Of SecondaryAxisX)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class SwiftPlotDiagramSecondaryAxisYCollection
        Inherits ChartCollectionBase(Of SwiftPlotDiagramSecondaryAxisY)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class SwiftPlotDiagramSecondaryAxisXCollection
        Inherits ChartCollectionBase(Of SwiftPlotDiagramSecondaryAxisX)
        Friend Sub New(owner As ChartElement)
            MyBase.New(owner)
        End Sub
    End Class

End Namespace
