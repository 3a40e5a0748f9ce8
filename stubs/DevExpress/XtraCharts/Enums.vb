' Stand-in for the enumerations of DevExpress.XtraCharts that the program names
' (line dash styles, series view types, legend placing, marker shapes, hit-test results).

Namespace DevExpress.XtraCharts

    Public Enum DashStyle
        Empty = 0
        Solid = 1
        Dash = 2
        Dot = 3
        DashDot = 4
        DashDotDot = 5
    End Enum

    ''' <summary>
    ''' The library's ViewType has many more kinds, such as pie and stacked bars, so these numbers
    ''' need not match the library's values.
    ''' </summary>
    Public Enum ViewType
        Bar = 0
        Point = 1
        Line = 2
        StepLine = 3
        Spline = 4
        ScatterLine = 5
        Area = 6
        SwiftPlot = 7
    End Enum

    Public Enum LegendAlignmentHorizontal
        LeftOutside = 0
        Left = 1
        Center = 2
        Right = 3
        RightOutside = 4
    End Enum

    Public Enum LegendAlignmentVertical
        TopOutside = 0
        Top = 1
        Center = 2
        Bottom = 3
        BottomOutside = 4
    End Enum

    Public Enum LegendDirection
        TopToBottom = 0
        BottomToTop = 1
        LeftToRight = 2
        RightToLeft = 3
    End Enum

    Public Enum MarkerKind
        Square = 0
        Diamond = 1
        Triangle = 2
        InvertedTriangle = 3
        Circle = 4
        Plus = 5
        Cross = 6
        Star = 7
        Pentagon = 8
        Hexagon = 9
    End Enum

    Public Enum FillMode
        Empty = 0
        Solid = 1
        Gradient = 2
        Hatch = 3
    End Enum

    Public Enum NumericGridAlignment
        Ones = 0
        Tens = 1
        Hundreds = 2
        Thousands = 3
        Millions = 4
        Billions = 5
    End Enum

    Public Enum ResolveOverlappingMode
        None = 0
        [Default] = 1
        HideOverlapped = 2
        JustifyAroundPoint = 3
        JustifyAllAroundPoint = 4
    End Enum

    Public Enum ShapeKind
        Rectangle = 0
        RoundedRectangle = 1
        Ellipse = 2
    End Enum

    Public Enum AnnotationConnectorStyle
        None = 0
        Line = 1
        Tail = 2
        NotchedArrow = 3
    End Enum

    Public Enum CrosshairLabelMode
        ShowCommonForAllSeries = 0
        ShowForEachSeries = 1
        ShowForNearestSeries = 2
    End Enum

    ''' <summary>What lies under a point of the chart (numbers follow the order the program compares).</summary>
    Public Enum ChartHitTest
        None = 0
        Chart = 1
        ChartTitle = 2
        Axis = 3
        ConstantLine = 4
        Diagram = 5
        Legend = 6
        Series = 7
        SeriesLabel = 8
        SeriesTitle = 9
        NonDefaultPane = 10
        TrendLine = 11
        FibonacciIndicator = 12
        RegressionLine = 13
        Annotation = 14
        Indicator = 15
        AxisTitle = 16
    End Enum

    Public Enum ScaleType
        Qualitative = 0
        Numerical = 1
        DateTime = 2
        Auto = 3
    End Enum

End Namespace
