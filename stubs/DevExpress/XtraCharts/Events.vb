' Stand-in for the event arguments and hit-test results of DevExpress.XtraCharts: axis scale and
' range changes, zoom and scroll, custom drawing of series, points, axis labels and the crosshair,
' hot-tracking and selection.

Imports System.ComponentModel

Namespace DevExpress.XtraCharts

    ''' <summary>An old and a new value.</summary>
    Public Class ValueChange(Of T)
        Private ReadOnly _old As T
        Private ReadOnly _new As T
        Friend Sub New(oldValue As T, newValue As T)
            _old = oldValue
            _new = newValue
        End Sub
        Public ReadOnly Property OldValue As T
            Get
                Return _old
            End Get
        End Property
        Public ReadOnly Property NewValue As T
            Get
                Return _new
            End Get
        End Property
    End Class

    ''' <summary>The grid spacing of an axis changed.</summary>
    Public Class AxisScaleChangedEventArgs
        Inherits EventArgs
        Private ReadOnly _axis As Axis2D
        Private ReadOnly _spacing As ValueChange(Of Double)
        Friend Sub New(axis As Axis2D, oldSpacing As Double, newSpacing As Double)
            _axis = axis
            _spacing = New ValueChange(Of Double)(oldSpacing, newSpacing)
        End Sub
        Public ReadOnly Property Axis As Axis2D
            Get
                Return _axis
            End Get
        End Property
        Public ReadOnly Property GridSpacingChange As ValueChange(Of Double)
            Get
                Return _spacing
            End Get
        End Property
    End Class
    Public Delegate Sub AxisScaleChangedEventHandler(sender As Object, e As AxisScaleChangedEventArgs)

    ''' <summary>The range of an axis changed.</summary>
    Public Class AxisRangeChangedEventArgs
        Inherits EventArgs
        Private ReadOnly _axis As Axis2D
        Private ReadOnly _min As ValueChange(Of Object)
        Private ReadOnly _max As ValueChange(Of Object)
        Friend Sub New(axis As Axis2D, oldMin As Object, newMin As Object, oldMax As Object, newMax As Object)
            _axis = axis
            _min = New ValueChange(Of Object)(oldMin, newMin)
            _max = New ValueChange(Of Object)(oldMax, newMax)
        End Sub
        Public ReadOnly Property Axis As Axis2D
            Get
                Return _axis
            End Get
        End Property
        Public ReadOnly Property MinChange As ValueChange(Of Object)
            Get
                Return _min
            End Get
        End Property
        Public ReadOnly Property MaxChange As ValueChange(Of Object)
            Get
                Return _max
            End Get
        End Property
    End Class
    Public Delegate Sub AxisRangeChangedEventHandler(sender As Object, e As AxisRangeChangedEventArgs)

    Public Enum ChartZoomEventType
        ZoomIn = 0
        ZoomOut = 1
        Undo = 2
    End Enum

    ''' <summary>The user zoomed an axis.</summary>
    Public Class ChartZoomEventArgs
        Inherits EventArgs
        Friend Sub New(axis As Axis2D, type As ChartZoomEventType)
            Me.Axis = axis
            Me.Type = type
        End Sub
        Public ReadOnly Property Axis As Axis2D
        Public ReadOnly Property Type As ChartZoomEventType
    End Class
    Public Delegate Sub ChartZoomEventHandler(sender As Object, e As ChartZoomEventArgs)

    ''' <summary>The user scrolled an axis.</summary>
    Public Class ChartScrollEventArgs
        Inherits EventArgs
        Friend Sub New(axis As Axis2D)
            Me.Axis = axis
        End Sub
        Public ReadOnly Property Axis As Axis2D
    End Class
    Public Delegate Sub ChartScrollEventHandler(sender As Object, e As ChartScrollEventArgs)

    ''' <summary>Legend colour used for a series.</summary>
    Public Class DrawOptions
        Friend Sub New(color As Color)
            Me.Color = color
        End Sub
        Public Property Color As Color
    End Class

    ''' <summary>Lets the program change a series' legend entry before it is drawn.</summary>
    Public Class CustomDrawSeriesEventArgsBase
        Inherits EventArgs
        Friend Sub New(series As Series, color As Color)
            Me.Series = series
            LegendText = series.DisplayText
            LegendDrawOptions = New DrawOptions(color)
        End Sub
        Public ReadOnly Property Series As Series
        Public Property LegendText As String
        Public Property LegendTextColor As Color = Color.Empty
        Public Property LegendFont As Font
        Public Property LegendMarkerImage As Image
        Public Property DisposeLegendMarkerImage As Boolean
        Public ReadOnly Property LegendDrawOptions As DrawOptions
        ''' <summary>
        ''' In this stub this is the same DrawOptions object as LegendDrawOptions, so a colour set
        ''' for the series also changes the legend entry, and the reverse. In the library the two
        ''' are separate objects.
        ''' </summary>
        Public ReadOnly Property SeriesDrawOptions As DrawOptions
            Get
                Return LegendDrawOptions
            End Get
        End Property
    End Class

    Public Class CustomDrawSeriesEventArgs
        Inherits CustomDrawSeriesEventArgsBase
        Friend Sub New(series As Series, color As Color)
            MyBase.New(series, color)
        End Sub
    End Class
    Public Delegate Sub CustomDrawSeriesEventHandler(sender As Object, e As CustomDrawSeriesEventArgs)

    ''' <summary>Lets the program change a point's label before it is drawn.</summary>
    Public Class CustomDrawSeriesPointEventArgs
        Inherits CustomDrawSeriesEventArgsBase
        Friend Sub New(series As Series, point As SeriesPoint, color As Color, labelText As String)
            MyBase.New(series, color)
            SeriesPoint = point
            Me.LabelText = labelText
        End Sub
        Public ReadOnly Property SeriesPoint As SeriesPoint
        Public Property LabelText As String
    End Class
    Public Delegate Sub CustomDrawSeriesPointEventHandler(sender As Object, e As CustomDrawSeriesPointEventArgs)

    ''' <summary>One label of an axis.</summary>
    Public Class AxisLabelItemBase
        Friend Sub New(axis As Axis2D, value As Double, text As String)
            Me.Axis = axis
            ' The constructor takes only a Double, so AxisValue always holds a boxed Double here,
            ' even on date-time or qualitative axes. The library passes the value in the axis's
            ' own scale type, such as a DateTime.
            AxisValue = value
            Me.Text = text
        End Sub
        Public ReadOnly Property Axis As Axis2D
        Public ReadOnly Property AxisValue As Object
        Public Property Text As String
        Public Property TextColor As Color = Color.Empty
        Public Property Font As Font
    End Class

    Public Class AxisLabelItem
        Inherits AxisLabelItemBase
        Friend Sub New(axis As Axis2D, value As Double, text As String)
            MyBase.New(axis, value, text)
        End Sub
    End Class

    Public Class CustomDrawAxisLabelEventArgs
        Inherits EventArgs
        Friend Sub New(item As AxisLabelItemBase)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As AxisLabelItemBase
    End Class
    Public Delegate Sub CustomDrawAxisLabelEventHandler(sender As Object, e As CustomDrawAxisLabelEventArgs)

    ''' <summary>A text shown in the crosshair label.</summary>
    Public Class BaseCrosshairLabelElement
        Public Property Text As String = ""
        Public Property Font As Font
        Public Property TextColor As Color = Color.Empty
        Public Property Visible As Boolean = True
    End Class

    Public Class CrosshairLabelElement
        Inherits BaseCrosshairLabelElement
        Public Property MarkerVisible As Boolean = True
        Public Property MarkerColor As Color = Color.Empty
    End Class

    Public Class CrosshairGroupHeaderElement
        Inherits BaseCrosshairLabelElement
    End Class

    ''' <summary>The crosshair readout of one series point.</summary>
    Public Class CrosshairElement
        Friend Sub New(series As Series, point As SeriesPoint, text As String, color As Color)
            Me.Series = series
            SeriesPoint = point
            LabelElement = New CrosshairLabelElement() With {.Text = text, .MarkerColor = color}
        End Sub
        Public ReadOnly Property Series As Series
        Public ReadOnly Property SeriesPoint As SeriesPoint
        Public ReadOnly Property LabelElement As CrosshairLabelElement
        Public Property Visible As Boolean = True
    End Class

    ''' <summary>The crosshair readouts shown together, under one header.</summary>
    Public Class CrosshairElementGroup
        Friend Sub New(header As String)
            HeaderElement = New CrosshairGroupHeaderElement() With {.Text = header}
        End Sub
        Public ReadOnly Property HeaderElement As CrosshairGroupHeaderElement
        Public ReadOnly Property CrosshairElements As New List(Of CrosshairElement)
    End Class

    Public Class CustomDrawCrosshairEventArgs
        Inherits EventArgs
        Friend Sub New(groups As List(Of CrosshairElementGroup))
            CrosshairElementGroups = groups
        End Sub
        Public ReadOnly Property CrosshairElementGroups As List(Of CrosshairElementGroup)
    End Class
    Public Delegate Sub CustomDrawCrosshairEventHandler(sender As Object, e As CustomDrawCrosshairEventArgs)

    ''' <summary>Lets the program paint over the finished chart.</summary>
    Public Class CustomPaintEventArgs
        Inherits EventArgs
        Friend Sub New(g As Graphics, bounds As Rectangle)
            Graphics = g
            Me.Bounds = bounds
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
    End Class
    Public Delegate Sub CustomPaintEventHandler(sender As Object, e As CustomPaintEventArgs)

    ''' <summary>What lies under a point of the chart.</summary>
    Public Class ChartHitInfo
        Friend Sub New(p As Point, test As ChartHitTest, hitObject As Object)
            HitPoint = p
            HitTest = test
            Me.HitObject = hitObject
        End Sub
        Public ReadOnly Property HitPoint As Point
        Public ReadOnly Property HitTest As ChartHitTest
        ''' <summary>The element found: a series, axis, title, annotation, the legend or the diagram.</summary>
        Public ReadOnly Property HitObject As Object
        Public Property Series As Series
        Public Property SeriesPoint As SeriesPoint
        Public ReadOnly Property Axis As Axis2D
            Get
                Return TryCast(HitObject, Axis2D)
            End Get
        End Property
        Public ReadOnly Property Annotation As Annotation
            Get
                Return TryCast(HitObject, Annotation)
            End Get
        End Property
        Public ReadOnly Property InSeries As Boolean
            Get
                Return HitTest = ChartHitTest.Series
            End Get
        End Property
        Public ReadOnly Property InLegend As Boolean
            Get
                Return HitTest = ChartHitTest.Legend
            End Get
        End Property
        Public ReadOnly Property InAxis As Boolean
            Get
                Return HitTest = ChartHitTest.Axis
            End Get
        End Property
        Public ReadOnly Property InAnnotation As Boolean
            Get
                Return HitTest = ChartHitTest.Annotation
            End Get
        End Property
        Public ReadOnly Property InChartTitle As Boolean
            Get
                Return HitTest = ChartHitTest.ChartTitle
            End Get
        End Property
        Public ReadOnly Property InDiagram As Boolean
            Get
                Return HitTest = ChartHitTest.Diagram OrElse HitTest = ChartHitTest.Series
            End Get
        End Property
    End Class

    ''' <summary>The mouse is over, or selected, a chart element.</summary>
    Public Class HotTrackEventArgs
        Inherits EventArgs
        Friend Sub New(obj As Object, hitInfo As ChartHitInfo)
            [Object] = obj
            Me.HitInfo = hitInfo
        End Sub
        Public ReadOnly Property [Object] As Object
        Public ReadOnly Property HitInfo As ChartHitInfo
        Public Property Cancel As Boolean
        Public ReadOnly Property AdditionalObject As Object
            Get
                Return HitInfo.SeriesPoint
            End Get
        End Property
    End Class
    Public Delegate Sub HotTrackEventHandler(sender As Object, e As HotTrackEventArgs)

End Namespace
