' Turns chart series into plain objects that can be written to a delimited string and read back.
' The constructor that takes a chart series copies its tag, legend text and points, and sets flag
' bits from keywords found in the tag. The string constructor reverses GetProperties, so the two
' must agree on field order and separators. SeriesPoint does the same for one point, with "|"
' between its fields. GetPointArray passes the points on as an argument/value grid.
Imports DevExpress.XtraCharts

Class CGraphDataSeries

#Region "Types"
    ''' <summary>
    ''' Bits may be combined, but the constructor sets AOR and POR on their own. The numeric value
    ''' is what GetProperties stores.
    ''' </summary>
    <Flags>
    Friend Enum PlotTypeEnum
        none = 0
        Pump = 1
        Composite = 2
        System = 4
        Corrected = 8
        Full = 16
        Min = 32
        Efficiency = 64
        AOR = 128
        POR = 256
    End Enum
    Friend Class SeriesPoint
        Friend Property index As Integer
        Friend Property Argument As Double
        Friend Property Value As Double
        Friend Property EmptyValue As Boolean

        ''' <summary>
        ''' Only the first Y value of the chart point is kept.
        ''' </summary>
        Public Sub New(ByVal idx As Integer, ByVal pt As DevExpress.XtraCharts.SeriesPoint)
            index = idx
            Argument = pt.NumericalArgument
            Value = pt.Values(0)
            EmptyValue = pt.IsEmpty
        End Sub
        Public Sub New(ByVal str As String)
            Dim sa() As String = str.Split("|")
            index = CInt(sa(0))
            Argument = CDbl(sa(1))
            Value = CDbl(sa(2))
            EmptyValue = CBool(sa(3))
        End Sub

        Friend Function GetProperties() As String
            ' The field order here must match the split order in the string constructor and in
            ' SetProperties: index, argument, value, empty flag.
            Return index & "|" & Argument & "|" & Value & "|" & EmptyValue
        End Function
        Friend Sub SetProperties(ByVal str As String)
            Dim sa() As String = str.Split("|")
            index = CInt(sa(0))
            Argument = CDbl(sa(1))
            Value = CDbl(sa(2))
            EmptyValue = CBool(sa(3))
        End Sub
    End Class
#End Region

#Region "Properties"
    Friend Property Display As Boolean = True

    'excel stuff
    Friend Property Sheet As String = ""
    Friend Property Cell As String = ""

    Friend Property LegendText As String

    Friend Property Tag As String
    Friend Property PlotType As PlotTypeEnum
    ''' <summary>
    ''' Keyed by point index. GetPointArray reads keys 0 to Count-1, so the keys must run without
    ''' gaps.
    ''' </summary>
    Friend Property Points As New Dictionary(Of Integer, SeriesPoint)

#End Region

#Region "Methods"
    Friend Sub New(ByVal series As DevExpress.XtraCharts.Series)
        Tag = series.Tag
        LegendText = series.LegendText
        ' Keywords are tested on the upper-cased tag, and Composite wins over Pump. Example: tag
        ' "Pump 100% Corrected" gives Pump+Full+Corrected = 1+16+8 = 25.
        If (Tag.ToUpper.Contains("COMPOSITE")) Then
            PlotType = PlotType Or PlotTypeEnum.Composite
        ElseIf (Tag.ToUpper.Contains("PUMP")) Then
            PlotType = PlotType Or PlotTypeEnum.Pump
        End If
        If (Tag.ToUpper.Contains("SYSTEM")) Then PlotType = PlotType Or PlotTypeEnum.System
        If (Tag.ToUpper.Contains("EFFICIENCY")) Then PlotType = PlotType Or PlotTypeEnum.Efficiency
        If (Tag.ToUpper.Contains("100%")) Then PlotType = PlotType Or PlotTypeEnum.Full
        If (Tag.ToUpper.Contains("MIN")) Then PlotType = PlotType Or PlotTypeEnum.Min
        If (Tag.ToUpper.Contains("CORRECTED")) Then PlotType = PlotType Or PlotTypeEnum.Corrected
        ' AOR and POR assign instead of combining, so earlier bits are dropped. A tag that
        ' contains both ends as POR only.
        If (Tag.ToUpper.Contains("AOR")) Then PlotType = PlotTypeEnum.AOR
        If (Tag.ToUpper.Contains("POR")) Then PlotType = PlotTypeEnum.POR

        For i As Integer = 0 To series.Points.Count - 1
            Points.Add(i, New SeriesPoint(i, series.Points(i)))
        Next
    End Sub
    Public Sub New(ByVal str As String)
        ' Fields are split on character &H13: legend, plot type number, tag, points, then the
        ' optional display, sheet and cell. Points inside the fourth field are split on &H12.
        Dim sa() As String = str.Split(Convert.ToChar(&H13))
        LegendText = sa(0)
        PlotType = CType(CInt(sa(1)), PlotTypeEnum)
        Tag = sa(2)
        Dim sb As String() = sa(3).Split(Convert.ToChar(&H12))
        For Each s As String In sb
            If s.Trim = "" Then Continue For
            Dim PointFields() As String = s.Split("|")
            Dim p As New SeriesPoint(s)
            Points.Add(p.index, p)
        Next
        ' Trailing fields are read only when present, so a shorter string keeps the property
        ' defaults.
        If (sa.Length > 4) Then Display = CBool(sa(4))
        If (sa.Length > 5) Then Sheet = sa(5)
        If (sa.Length > 6) Then Cell = sa(6)
    End Sub

    Public Function GetPointArray() As Double(,)
        Dim d(Points.Count - 1, 1) As Double

        For i As Integer = 0 To Points.Count - 1
            d(i, 0) = Points(i).Argument
            d(i, 1) = Points(i).Value
        Next
        Return d
    End Function

    Public Function GetProperties() As String
        Dim sb As New Text.StringBuilder

        sb.Append(LegendText & Convert.ToChar(&H13))
        sb.Append(CInt(PlotType) & Convert.ToChar(&H13))
        sb.Append(Tag & Convert.ToChar(&H13))
        For Each s As SeriesPoint In Points.Values
            sb.Append(s.GetProperties() & Convert.ToChar(&H12))
        Next
        ' Closes the points field. Each point already ends with &H12, and the empty piece after
        ' the last one is skipped on reading.
        sb.Append(Convert.ToChar(&H13))
        sb.Append(Display & Convert.ToChar(&H13))
        sb.Append(Sheet & Convert.ToChar(&H13))
        sb.Append(Cell)
        Return sb.ToString
    End Function

#End Region

End Class
