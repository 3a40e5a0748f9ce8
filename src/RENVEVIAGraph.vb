' Wraps a chart control to plot fitted curves, raw data sets and point overlays, and to style,
' scale and export the result. Drawing methods append series to the chart, and overlays from
' DrawCurve and DrawXYData go on the first secondary Y axis, which is created on demand.
' SetDefaultStyle applies fonts, ranges and grid settings and then calls ScaleMe. ScaleMe runs
' SetMinMaxVals on each axis to pick rounded bounds and a tick spacing, and hands that spacing to
' GraphSetTicks. The AxisX, AxisY and AxisY2 properties hide differences between diagram types and
' fall back to detached axes, so styling code can run before or without a matching diagram.
' GetDataString and GetBitmap export the drawn series as tab-separated text or as an image.
Imports System.IO
Imports DevExpress.XtraCharts
Imports DevExpress.Utils

Partial Friend Class RENVEVIAGraph
    Inherits ChartControl

    ''' <summary>
    ''' Fallback axis returned by AxisY2 when the diagram has no secondary Y axis. It is never added
    ''' to a diagram, so settings made through it do not reach the chart, and its title is cleared
    ''' each time it is handed out.
    ''' </summary>
    Private dummyY2 As New SecondaryAxisY
    ''' <summary>
    ''' Hides the legend, turns off automatic layout and enables the crosshair. SetDefaultStyle
    ''' turns the crosshair off again once series exist.
    ''' </summary>
    Public Sub New()
        CType(Legend, DevExpress.XtraCharts.LegendBase).Visibility = DevExpress.Utils.DefaultBoolean.False
        AutoLayout = False
        CrosshairEnabled = DefaultBoolean.True
    End Sub

    ''' <summary>
    ''' The setter discards the value and the getter reports None, so assignments such as the
    ''' Fixed3D one in SetDefaultStyle have no visible effect.
    ''' </summary>
    Public Property BorderStyle As System.Windows.Forms.BorderStyle
        Set(value As System.Windows.Forms.BorderStyle)
            'do nothing
        End Set
        Get
            Return System.Windows.Forms.BorderStyle.None
        End Get
    End Property
    ''' <summary>
    ''' Returns the X axis of the current diagram. With no diagram it returns the axis of a new
    ''' XYDiagram that is not attached to this chart, so changes made through it are lost. For any
    ''' other diagram type, or after a caught exception, the getter ends without a Return and yields
    ''' Nothing.
    ''' </summary>
    Friend ReadOnly Property AxisX As DevExpress.XtraCharts.Axis2D
        Get
            Try
                If Diagram Is Nothing Then
                    Dim xy As New XYDiagram
                    Return xy.AxisX
                ElseIf TypeOf Diagram Is XYDiagram Then
                    Return CType(Diagram, XYDiagram).AxisX
                ElseIf TypeOf Diagram Is SwiftPlotDiagram Then
                    Return CType(Diagram, SwiftPlotDiagram).AxisX
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Default indexed property that returns the line view of series idx. An index at or past
    ''' Series.Count yields a new unattached LineSeriesView. A negative index, or a view that is not
    ''' a LineSeriesView, throws inside the Try and yields Nothing.
    ''' </summary>
    Default Friend ReadOnly Property SeriesView(idx As Integer) As LineSeriesView
        Get
            Try
                If Series.Count() > idx Then
                    Return CType(Series(idx).View, LineSeriesView)
                Else
                    Return New LineSeriesView
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the default property, but it casts to PointSeriesView. Past the end it
    ''' returns a new view that belongs to no series.
    ''' </summary>
    Friend ReadOnly Property SeriesPointView(idx As Integer) As PointSeriesView
        Get
            Try
                If Series.Count() > idx Then
                    Return CType(Series(idx).View, PointSeriesView)
                Else
                    Return New LineSeriesView
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Mirror of AxisX for the primary Y axis, with the same fallbacks: a detached axis when there
    ''' is no diagram and Nothing for other diagram types.
    ''' </summary>
    Friend ReadOnly Property AxisY As DevExpress.XtraCharts.Axis2D
        Get
            Try
                If Diagram Is Nothing Then
                    Dim xy As New XYDiagram
                    Return xy.AxisY
                ElseIf TypeOf Diagram Is XYDiagram Then
                    Return CType(Diagram, XYDiagram).AxisY
                ElseIf TypeOf Diagram Is SwiftPlotDiagram Then
                    Return CType(Diagram, SwiftPlotDiagram).AxisY
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns the first secondary Y axis of an XY or swift-plot diagram. When there is none, or
    ''' the diagram is missing or of another type, it returns dummyY2 with an empty title, so
    ''' callers can style a second axis without checking whether one exists.
    ''' </summary>
    Friend ReadOnly Property AxisY2 As DevExpress.XtraCharts.Axis2D
        Get
            Try
                If TypeOf Diagram Is XYDiagram Then
                    If CType(Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then
                        dummyY2.Title.Text = ""
                        Return dummyY2
                    Else
                        Return CType(Diagram, XYDiagram).SecondaryAxesY.Item(0)
                    End If
                ElseIf TypeOf Diagram Is SwiftPlotDiagram Then
                    If CType(Diagram, SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then
                        dummyY2.Title.Text = ""
                        Return dummyY2
                    Else
                        Return CType(Diagram, SwiftPlotDiagram).SecondaryAxesY.Item(0)
                    End If
                Else
                    dummyY2.Title.Text = ""
                    Return dummyY2
                End If
            Catch ex As Exception
            End Try
        End Get
    End Property


    ''' <summary>
    ''' Samples a fitted curve at NumPoints evenly spaced X values from XMin to xMax and adds it as
    ''' a line series. LocalConst holds the fit coefficients, lowest power first. xMax, XMin and
    ''' NumPoints are ByRef, so the range repair and the 1000-point cap below are visible to the
    ''' caller.
    ''' </summary>
    Public Sub DrawCurve(curvetype As curvefittypeEnums, NumConstants As Integer, LocalConst() As Single,
ByRef xMax As Single, ByRef XMin As Single, ByRef NumPoints As Integer, Optional IsOverlay As Boolean = False, Optional EndOfCurve As Single = 0.0F, Optional SeriesName As String = "")
        Dim p As Single
        Dim x, px, i As Single
        Dim numPMax As Integer
        Dim f As Integer

        Dim s As New Series("Curve Fit", ViewType.Line)

        ' Repairs an empty or reversed range. For example, xMax 8 with XMin 12 gives 0 to 8, and
        ' xMax 0 with XMin 5 becomes 5 to 55. xMax -1 becomes 50 and leaves XMin unchanged.
        If xMax <= XMin Then
            If xMax > 0 Then
                XMin = 0
            Else
                If xMax = -1 Then
                    xMax = 50
                Else
                    xMax = XMin + 50
                End If
            End If
        End If

        ' Caps the sample count at 1000, and the cap is written back to the caller's variable.
        If NumPoints > 1000 Then NumPoints = 1000
        ' Step between samples: NumPoints - 1 intervals span the range, so 101 points over 0 to 50
        ' give a step of 0.5.
        px = (xMax - XMin) / (NumPoints - 1)
        x = XMin
        ' The loop runs NumPoints times, and steps past xMax are clamped. Example: with 0 to 10
        ' and 11 points, x runs from 0 to 10 in steps of 1.
        For i = 0 To NumPoints - 1
            ' Keeps a sample from landing past xMax, for instance when repeated Single additions
            ' of px overshoot on the last step. The clamp applies only when xMax is positive.
            If x > xMax And xMax > 0 Then x = xMax
            ' A positive EndOfCurve ends the curve early by pinning every later sample at
            ' EndOfCurve. With 0 to 10, 11 points and EndOfCurve 7, the last four points all sit
            ' at x = 7.
            If x > EndOfCurve And EndOfCurve > 0 Then x = EndOfCurve
            ' p is reset for each sample. Curve types not listed in the Select leave it at 0,
            ' which gives a flat line at y = 0.
            p = 0
            Select Case curvetype
                Case curvefittypeEnums.curvefittypeSpecialValve, curvefittypeEnums.curvefittypePolynomialFluid, curvefittypeEnums.curvefittypePolynomial
                    ' Plain polynomial: p is the sum of LocalConst(f) * x^f. With constants 1, 2,
                    ' 3 and x = 2, p = 1 + 4 + 12 = 17.
                    For f = 0 To NumConstants - 1
                        p += LocalConst(f) * x ^ f
                    Next f
                Case curvefittypeEnums.curvefittypeVariableK
                    ' Uses at most the first three constants as a quadratic. A fourth or fifth
                    ' constant is handled separately below.
                    numPMax = NumConstants
                    If numPMax > 3 Then numPMax = 3 'ignore constant.  This is a special case of 3 terms (last being cx)
                    For f = 0 To numPMax - 1
                        p += LocalConst(f) * x ^ f
                    Next f

                    ' Four constants add LocalConst(3) * x as an extra linear term on top of the
                    ' quadratic. Five constants add LocalConst(3) * x^LocalConst(4). The x <> 0
                    ' test keeps 0 from being raised to a possibly negative exponent, which would
                    ' give an infinite value.
                    If NumConstants = 4 Then
                        'this is the linear form. ignore the constant term
                        p = p + LocalConst(3) * x
                    ElseIf NumConstants = 5 And x <> 0 Then

                        'this is the exponential form
                        p = p + LocalConst(3) * x ^ LocalConst(4)
                    End If

            End Select
            s.Points.Add(New SeriesPoint(x, p))
            ' x keeps advancing after a clamp, but the clamps above pull every later sample back
            ' to the limit.
            x += px
        Next i

        ' An empty SeriesName keeps the name Curve Fit, so repeated calls can add several series
        ' with that same name.
        If Not String.IsNullOrEmpty(SeriesName) Then s.Name = SeriesName
        Series.Add(s)

        ' Overlay curves go on the first secondary Y axis, created here as YAxis2 if the diagram
        ' has none, so every overlay from DrawCurve or DrawXYData shares one secondary scale. The
        ' cast assumes an XYDiagram. Curves that are not overlays stay on the primary Y axis.
        If IsOverlay Then
            Dim y2 As SecondaryAxisY
            If CType(Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then
                y2 = New SecondaryAxisY("YAxis2")
                CType(Diagram, XYDiagram).SecondaryAxesY.Add(y2)
            Else
                y2 = CType(Diagram, XYDiagram).SecondaryAxesY.Item(0)
            End If
            CType(s.View, XYDiagramSeriesViewBase).AxisY = y2
        Else

        End If

    End Sub
    ''' <summary>
    ''' Adds one line series built from column YColumn of RawData, scaling X by XFactor and Y by
    ''' YFactor. Points are read with 1-based indices from 1 to NumDataPoints. Passing Nothing
    ''' clears every series instead of drawing.
    ''' </summary>
    Public Sub DrawXYData(RawData As RawDataSet, Optional YColumn As Int32 = 1, Optional IsOverlay As Boolean = False, Optional XFactor As Single = 1.0F, Optional YFactor As Single = 1.0F, Optional SeriesName As String = "")

        Dim i As Integer
        Dim SeriesPoint As DevExpress.XtraCharts.SeriesPoint
        Dim XVal As Single
        Dim YVal As Single
        Dim temppt As Single
        Dim OverlayY As Single
        Dim s As Series
        Dim v As LineSeriesView
        Dim cnt As Int32
        If RawData Is Nothing Then
            Series.Clear()
            Exit Sub
        End If
        s = New DevExpress.XtraCharts.Series("", DevExpress.XtraCharts.ViewType.Line)
        v = CType(s.View(), DevExpress.XtraCharts.LineSeriesView)
        ' Series without a name get a positional one, so with two series already on the chart this
        ' one becomes Series 3.
        If String.IsNullOrWhiteSpace(SeriesName) Then
            s.Name = "Series " & (Series.Count + 1).ToString
        Else
            s.Name = SeriesName
        End If

        ' cnt counts only the points that pass the filter, and it drives the single-point overlay
        ' case below.
        cnt = 0
        For i = 1 To RawData.NumDataPoints
            temppt = RawData.YValue(i, YColumn)
            ' Only points whose raw Y value is greater than GetSpecialOutputFlags(0, True) are
            ' plotted, and the rest are left out of the series. The comparison uses the unscaled
            ' value, before YFactor is applied.
            If temppt > GetSpecialOutputFlags(0, True) Then
                XVal = RawData.XValue(i) * XFactor
                YVal = RawData.YValue(i, YColumn) * YFactor
                SeriesPoint = New DevExpress.XtraCharts.SeriesPoint(XVal, YVal)
                s.Points.Add(SeriesPoint)
                cnt += 1
                ' Remembers the first kept Y value of an overlay, for use below if it turns out to
                ' be the only kept point.
                If cnt = 1 AndAlso IsOverlay Then OverlayY = YVal
            End If
        Next
        ' A single kept overlay point cannot form a line, so a second point is added at the last
        ' data X (scaled) with the same Y. For example, one kept point at X 2, Y 5 with a last X
        ' of 10 gives a horizontal segment from (2, 5) to (10, 5).
        If (cnt = 1) AndAlso IsOverlay Then
            XVal = RawData.XValue(RawData.NumDataPoints) * XFactor
            YVal = OverlayY
            SeriesPoint = New DevExpress.XtraCharts.SeriesPoint(XVal, YVal)
            s.Points.Add(SeriesPoint)
            cnt += 1
        End If

        ' Markers are dark blue on a solid line. Overlays use triangles and primary series use
        ' squares, so the two can be told apart.
        v.LineMarkerOptions.Color = System.Drawing.Color.DarkBlue
        v.LineMarkerOptions.BorderColor = System.Drawing.Color.DarkBlue
        v.LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
        If IsOverlay Then
            v.LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Triangle

            Dim y2 As SecondaryAxisY
            ' Same shared-axis logic as DrawCurve: reuse the first secondary Y axis or create
            ' YAxis2. It assumes the diagram is an XYDiagram.
            If CType(Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then
                y2 = New SecondaryAxisY("YAxis2")
                CType(Diagram, XYDiagram).SecondaryAxesY.Add(y2)
            Else
                y2 = CType(Diagram, XYDiagram).SecondaryAxesY.Item(0)
            End If
            v.AxisY = y2

        Else
            v.LineMarkerOptions.Kind = DevExpress.XtraCharts.MarkerKind.Square


        End If

        Series.Add(s)



    End Sub

    ''' <summary>
    ''' Renders the chart into an in-memory BMP and decodes it back into a Bitmap.
    ''' </summary>
    Public Function GetBitmap() As Bitmap
        Dim ms As MemoryStream = New System.IO.MemoryStream
        MyBase.ExportToImage(ms, System.Drawing.Imaging.ImageFormat.Bmp)
        ' Rewinds the stream so decoding starts at the first byte written by the export.
        ms.Position = 0
        Return CType(System.Drawing.Image.FromStream(ms), Bitmap)
    End Function
    ''' <summary>
    ''' Builds tab-separated text with one row per point index and one group of columns per series,
    ''' in series order. Series 0 contributes X and Y. Later series contribute X and Y, or only Y
    ''' when SameXValues holds. With no series the result is an empty string, and ParentForm only
    ''' owns the progress window shown for large data.
    ''' </summary>
    Public Function GetDataString(Optional ParentForm As Form = Nothing) As String
        Dim NumSets As Integer
        Dim MaxPts As Integer
        Dim i, j As Integer
        Dim SameXValues As Boolean
        Dim ChkXVal As Double
        Dim sb As System.Text.StringBuilder
        Dim pf As General_ProgressBar_Form

        If Series.Count = 0 Then
            Return ""
        Else
            Cursor.Current = Cursors.WaitCursor

            ' NumSets and MaxPts are last indices, not counts, so two series of 3 and 5 points
            ' give NumSets 1 and MaxPts 4.
            NumSets = Series.Count - 1
            MaxPts = 0

            ' SameXValues stays True only if every point of every series has the same X as the
            ' first point of series 0. After the first mismatch, the remaining series are not
            ' scanned. Series 0 needs at least one point for this read.
            SameXValues = True
            ChkXVal = Series(0).Points(0).NumericalArgument
            For i = 0 To NumSets
                MaxPts = Math.Max(MaxPts, Series(i).Points.Count - 1)
                If SameXValues Then
                    For j = 0 To Series(i).Points.Count - 1
                        If Series(i).Points(j).NumericalArgument <> ChkXVal Then
                            SameXValues = False
                            Exit For
                        End If
                    Next j
                End If
            Next i

            sb = New System.Text.StringBuilder
            ' A progress window appears only when the longest series has more than 5001 points.
            ' Otherwise pf keeps its default of Nothing and every progress update below is
            ' skipped.
            If MaxPts > 5000 Then
                pf = New General_ProgressBar_Form
                pf.StartPosition = FormStartPosition.CenterParent
                pf.SetUpProgressBarForm("Copying Graph Data...", "", MaxPts + 1, False)
                If ParentForm Is Nothing Then
                    pf.Show()
                Else
                    pf.Show(ParentForm)
                End If
            End If

            ' Row j holds point j of every series. A series that has run out emits one tab, plus a
            ' second tab for its missing X column when X columns are written for it, meaning
            ' series other than 0 while SameXValues is False. With two series of 3 and 2 points
            ' and differing X values, the last row is X2, tab, Y2, tab, tab.
            For j = 0 To MaxPts
                For i = 0 To NumSets
                    If pf IsNot Nothing Then
                        ' The label names the series being written, and the bar moves one step per
                        ' row, matching the MaxPts + 1 maximum set above.
                        pf.UpdateInfoLabelText("Copying Set " & (i + 1) & " of " & NumSets + 1 & ".")
                        pf.UpdateProgressBar(j + 1)
                    End If
                    With Series(i)
                        If j >= .Points.Count Then
                            sb.Append(Chr(9))
                            If i = 0 OrElse SameXValues Then
                                'nothing
                            Else
                                sb.Append(Chr(9))
                            End If
                        Else
                            ' Series 0 starts the row with X and Y and no leading tab, and every
                            ' later value is preceded by a tab.
                            If i = 0 Then
                                sb.Append(.Points(j).NumericalArgument & Chr(9) & .Points(j).Values(0))
                            Else
                                If Not SameXValues Then
                                    sb.Append(Chr(9) & .Points(j).NumericalArgument)
                                End If
                                sb.Append(Chr(9) & .Points(j).Values(0))
                            End If
                        End If
                    End With
                Next i
                ' No line break follows the final row, so the text ends with the last value or
                ' padding tab.
                If j < MaxPts Then sb.AppendLine()
            Next j

            ' Closes the progress window, if one was shown, before the cursor set at the start is
            ' restored.
            If pf IsNot Nothing Then pf.Close()

            Cursor.Current = Cursors.Default
            Return sb.ToString
        End If
    End Function

    ''' <summary>
    ''' Adds a point-only series with black square markers on the primary axes from paired X and Y
    ''' arrays. The loop length comes from LocalXValues, so LocalYValues must be at least as long.
    ''' The first point is given Double.NaN as its value instead of LocalYValues(0).
    ''' </summary>
    Friend Sub OverlayDataPointsOnGraph(ByRef NumPoints As Integer, ByRef LocalXValues() As Single, ByRef LocalYValues() As Single, ShowInLegend As Boolean)


        Dim i As Integer
        Dim xSerie As Series
        Dim xView As PointSeriesView

        ' When EXE_Mode is True, run-time errors in the rest of the method are skipped and
        ' execution continues with the next statement. Otherwise errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next
        xSerie = New Series("", ViewType.Point)
        xView = CType(xSerie.View, PointSeriesView)
        For i = 0 To LocalXValues.Length - 1
            If i = 0 Then
                xSerie.Points.Add(New SeriesPoint(LocalXValues(i), Double.NaN))
            Else
                xSerie.Points.Add(New SeriesPoint(LocalXValues(i), LocalYValues(i)))
            End If
        Next

        xSerie.Visible = True

        xView.Color = Color.Black
        xView.PointMarkerOptions.Kind = MarkerKind.Square
        Series.Add(xSerie)

    End Sub
    ''' <summary>
    ''' Applies per-index colours and thicknesses from GraphPreference to the series from
    ''' SetIndexStart on, with solid lines and hidden markers. A negative start means 0, and a start
    ''' at or past Series.Count does nothing. Members are set late-bound through CObj, so any view
    ''' exposing Color, LineStyle and MarkerVisibility works and other views fail at run time.
    ''' </summary>
    Sub SetDefaultLinesStyle(Optional SetIndexStart As Int32 = -1, Optional ChartGroupIndex As Int32 = 0)
        Dim idx As Int32
        If SetIndexStart >= Series.Count Then Exit Sub
        If SetIndexStart < 0 Then
            idx = 0
        Else
            idx = SetIndexStart
        End If
        For I = idx To Series.Count - 1
            With CObj(Series(I).View)
                .Color = [GraphPreference].GraphLineColor(i)

                ' A stored thickness of 0 is treated as unset and drawn as 1.
                If [GraphPreference].GraphLineThickness(i) = 0 Then
                    .LineStyle.Thickness = 1
                Else
                    .LineStyle.Thickness = [GraphPreference].GraphLineThickness(i)
                End If
                .LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                .MarkerVisibility = DevExpress.Utils.DefaultBoolean.False
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Applies the standard look when at least one series exists: antialiasing, solid lines on line
    ''' views, fonts, grids, minor counts and axis ranges, and then ScaleMe when DoScale is True.
    ''' MinVals and MaxVals are indexed 0 for X, 1 for Y and 2 for Y2, and an entry of -1 leaves
    ''' that bound automatic. With no series nothing changes. Titles(0) must exist.
    ''' </summary>
    Friend Sub SetDefaultStyle(Optional DoScale As Boolean = True, Optional MinVals() As Single = Nothing, Optional MaxVals() As Single = Nothing)
        Dim s As Series
        Dim i As Int32

        If Series.Count > 0 Then
            CrosshairEnabled = DefaultBoolean.False
            Titles(0).EnableAntialiasing = DefaultBoolean.True
            AxisX.Title.EnableAntialiasing = DefaultBoolean.True
            AxisY.Title.EnableAntialiasing = DefaultBoolean.True
            ' AxisY2 may be the unattached fallback axis when no secondary axis exists, and then
            ' the Y2 settings here have no visible effect.
            AxisY2.Title.EnableAntialiasing = DefaultBoolean.True
            AxisX.Label.EnableAntialiasing = DefaultBoolean.True
            AxisY.Label.EnableAntialiasing = DefaultBoolean.True
            AxisY2.Label.EnableAntialiasing = DefaultBoolean.True


            For i = 0 To Series.Count - 1
                ' Only line views are changed, so point views such as those from
                ' OverlayDataPointsOnGraph keep their own style.
                If Not Series(i).View Is Nothing AndAlso TypeOf Series(i).View Is LineSeriesView Then

                    With CType(Series(i).View, LineSeriesView)
                        .EnableAntialiasing = DefaultBoolean.True
                        .LineStyle.DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                    End With
                End If
            Next i

            BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
            BackColor = SystemColors.Window

            AxisX.Title.Visibility = DefaultBoolean.True
            AxisY.Title.Visibility = DefaultBoolean.True
            AxisY2.Title.Visibility = DefaultBoolean.True

            ' Axis labels use the FORMMDI font family at 7 points and titles use it at 9 points.
            AxisX.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)
            AxisY.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)
            AxisY2.Label.Font = New Font(FORMMDI.Font.FontFamily.Name, 7)

            AxisX.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)
            AxisY.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)
            AxisY2.Title.Font = New Font(FORMMDI.Font.FontFamily.Name, 9)

            ' Zero side margins remove the padding the range would otherwise add around the data.
            AxisX.WholeRange.SideMarginsValue = 0
            AxisY.WholeRange.SideMarginsValue = 0
            AxisY2.WholeRange.SideMarginsValue = 0

            ' Ranges are first reset to automatic, and then any explicit bounds in MinVals and
            ' MaxVals override single ends. For example, MinVals = {0, -1, -1} pins the X minimum
            ' at 0 and leaves both Y axes automatic.
            AxisX.WholeRange.Auto = True
            AxisY.WholeRange.Auto = True
            AxisY2.WholeRange.Auto = True

            If MinVals Is Nothing Then
            Else
                If MinVals(0) <> -1 Then AxisX.WholeRange.MinValue = MinVals(0)
                If MinVals(1) <> -1 Then AxisY.WholeRange.MinValue = MinVals(1)
                If MinVals(2) <> -1 Then AxisY2.WholeRange.MinValue = MinVals(2)
            End If
            If MaxVals Is Nothing Then
            Else
                If MaxVals(0) <> -1 Then AxisX.WholeRange.MaxValue = MaxVals(0)
                If MaxVals(1) <> -1 Then AxisY.WholeRange.MaxValue = MaxVals(1)
                If MaxVals(2) <> -1 Then AxisY2.WholeRange.MaxValue = MaxVals(2)
            End If

            AxisX.GridLines.Visible = True
            AxisY.GridLines.Visible = True
            AxisY2.GridLines.Visible = False

            ' Keeps axis labels from being hidden when they overlap.
            CType(AxisX.Label, AxisLabel).ResolveOverlappingOptions.AllowHide = False
            CType(AxisY.Label, AxisLabel).ResolveOverlappingOptions.AllowHide = False
            CType(AxisY2.Label, AxisLabel).ResolveOverlappingOptions.AllowHide = False

            ' One minor tick between majors on each axis. ScaleMe raises this to 10 on logarithmic
            ' axes.
            AxisX.MinorCount = 1
            AxisY.MinorCount = 1
            AxisY2.MinorCount = 1
            Dim ptsize As Int32

            ptsize = 0

            ' ScaleMe runs last so it works from the ranges set above.
            If DoScale Then

                ScaleMe()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads each axis's current range, passes it through SetMinMaxVals to get a rounded tick
    ''' spacing, and applies that spacing as the grid spacing through GraphSetTicks. The rounded
    ''' bounds are written back only on logarithmic axes, which get a range from 0 to the next power
    ''' of ten. The secondary axis is processed only while its range minimum is not Nothing.
    ''' </summary>
    Friend Sub ScaleMe()
        Dim myX1 As Single
        Dim myX2 As Single
        Dim xt1 As Single
        Dim xt2 As Single
        Dim myY1 As Single
        Dim myY2 As Single
        Dim y2t1 As Single
        Dim y2t2 As Single
        Dim yt1 As Single
        Dim yt2 As Single
        Dim y2min As Single
        Dim y2max As Single

        myY1 = AxisY.WholeRange.MinValue
        myY2 = AxisY.WholeRange.MaxValue
        myX1 = AxisX.WholeRange.MinValue
        myX2 = AxisX.WholeRange.MaxValue

        y2min = AxisY2.WholeRange.MinValue
        y2max = AxisY2.WholeRange.MaxValue

        ' A missing maximum becomes one unit above the minimum so SetMinMaxVals gets a span that
        ' is not empty. For example, a minimum of 4 with no maximum gives 4 to 5.
        If Single.IsNaN(myX2) Then myX2 = myX1 + 1
        If Single.IsNaN(myY2) Then myY2 = myY1 + 1
        If Single.IsNaN(y2max) Then y2max = y2min + 1

        ' SetMinMaxVals takes Double ByRef while these variables are Single, so VB passes Double
        ' copies and writes the results back as Single when the call returns.
        SetMinMaxVals(myX1, myX2, xt1, xt2)
        SetMinMaxVals(myY1, myY2, yt1, yt2)

        If AxisY2.WholeRange.MinValue IsNot Nothing Then
            SetMinMaxVals(y2min, y2max, y2t1, y2t2)
        End If
        ' Logarithmic axes ignore the rounded minimum, and the range becomes 0 to the next power
        ' of ten. A maximum of 250, for example, gives 0 to 1000.
        If AxisX.Logarithmic Then
            myX2 = SetMaxLogVal(myX2)
            AxisX.WholeRange.SetMinMaxValues(0, myX2)
        Else
        End If
        If AxisY.Logarithmic Then
            myY2 = SetMaxLogVal(myY2)
            AxisY.WholeRange.SetMinMaxValues(0, myY2)
        Else
        End If
        If AxisY2.WholeRange.MinValue IsNot Nothing Then
            If AxisY2.Logarithmic Then
                y2max = SetMaxLogVal(y2max)
                AxisY2.WholeRange.SetMinMaxValues(0, y2max)
            Else
            End If
        End If

        ' Major spacing from SetMinMaxVals, rounded by RoundNumber, with one minor tick.
        ' Logarithmic axes are then overridden below to a grid spacing of 1 with 10 minor ticks.
        GraphSetTicks(Graph_UC.GraphAreaEnum.XAxis, 1, RoundNumber(xt2, 0, 4))
        GraphSetTicks(Graph_UC.GraphAreaEnum.YAxis, 1, RoundNumber(yt2, 0, 4))
        If AxisY2.WholeRange.MinValue IsNot Nothing Then GraphSetTicks(Graph_UC.GraphAreaEnum.YAxis2, 1, RoundNumber(y2t2, 0, 4))

        If AxisX.Logarithmic Then
            AxisX.MinorCount = 10
            CType(AxisX.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = 1.0

        End If
        If AxisY.Logarithmic Then
            AxisY.MinorCount = 10
            CType(AxisY.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = 1.0
        End If
        If AxisY2.WholeRange.MinValue IsNot Nothing Then
            If AxisY2.Logarithmic Then
                AxisY2.MinorCount = 10
                CType(AxisY2.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = 1.0

            End If

        End If

    End Sub
    ''' <summary>
    ''' Reads the current ranges and turns off automatic side margins on X, Y and the secondary Y
    ''' axis returned by AxisY2.
    ''' </summary>
    Friend Sub ScaleMeForGrid()
        Dim myX1 As Single
        Dim myX2 As Single
        Dim myY1 As Single
        Dim myY2 As Single
        Dim y2min As Single
        Dim y2max As Single

        myY1 = AxisY.WholeRange.MinValue
        myY2 = AxisY.WholeRange.MaxValue
        myX1 = AxisX.WholeRange.MinValue
        myX2 = AxisX.WholeRange.MaxValue

        y2min = AxisY2.WholeRange.MinValue
        y2max = AxisY2.WholeRange.MaxValue

        AxisX.WholeRange.AutoSideMargins = False
        AxisY.WholeRange.AutoSideMargins = False
        AxisY2.WholeRange.AutoSideMargins = False

    End Sub
    ''' <summary>
    ''' Adds no behaviour and only forwards to the base handler.
    ''' </summary>
    Protected Overrides Sub OnAxisScaleChanged(e As AxisScaleChangedEventArgs)
        MyBase.OnAxisScaleChanged(e)
    End Sub

    ''' <summary>
    ''' Rounds a maximum up to the next power of ten from 10 to 100000000, so 250 becomes 1000 and
    ''' 10 stays 10. Values below 1 or above 100000000 come back unchanged.
    ''' </summary>
    Public Function SetMaxLogVal(maxx As Single) As Single
        If maxx < 1 Then
            'just return the number
        ElseIf maxx <= 10 Then
            maxx = 10
        ElseIf maxx <= 100 Then
            maxx = 100
        ElseIf maxx <= 1000 Then
            maxx = 1000
        ElseIf maxx <= 10000 Then
            maxx = 10000
        ElseIf maxx <= 100000 Then
            maxx = 100000
        ElseIf maxx <= 1000000 Then
            maxx = 1000000
        ElseIf maxx <= 10000000 Then
            maxx = 10000000
        ElseIf maxx <= 100000000 Then
            maxx = 100000000
        End If
        Return maxx
    End Function

    ''' <summary>
    ''' Rounds an axis range outward to readable bounds and picks a major tick spacing, all through
    ''' ByRef parameters: minVal and maxVal receive the new bounds, maxTick the spacing and minT
    ''' half the spacing. Each bound is split into a signed order of magnitude and a coefficient
    ''' from 1 to just under 10, and the coefficient moves to the next step of a fixed ladder such
    ''' as 1, 1.2, 1.5, 2, 3, 4, 5, 6, 8, 10. While a branch chooses its ladder step, maxTick holds
    ''' a number of divisions, and the final block turns that into a spacing.
    ''' </summary>
    Friend Sub SetMinMaxVals(ByRef minVal As Double, ByRef maxVal As Double, ByRef minT As Double, ByRef maxTick As Double)

        Dim maxMagX As Double
        Dim minMagX As Double
        Dim MaxCoeff As Double
        Dim MinCoeff As Double
        Dim ExMaxVal As Double
        Dim ExMinVal As Double
        Dim SpanVal As Double

        SpanVal = maxVal - minVal
        If Math.Abs(maxVal) > Math.Abs(minVal) Then
            MinCoeff = Math.Abs(MinCoeff / maxVal)
        Else
            MinCoeff = Math.Abs(MinCoeff / minVal)

        End If


        maxTick = 4

        'if data values for X axis are both positive
        If SpanVal > minVal And minVal >= 0 Or minVal = maxVal And minVal > 0 Then

            ' Forces the axis to start at 0 and rounds only the maximum up. For 0 to 37 the
            ' magnitude is 10 and the coefficient 3.7, so ExMaxVal = 40 with 4 divisions, and the
            ' final block makes the tick 10.
            ExMinVal = 0
            maxMagX = (10 ^ Int(Math.Log(Math.Abs(maxVal)) / Math.Log(10))) * Math.Sign(maxVal) 'order of mag of maxvalue
            MaxCoeff = Math.Abs(maxVal / maxMagX)
            'logic: maxCoeff is 1 to 9.99999 (it is Alwy positive)
            If MaxCoeff <= 1 Then
                ' A coefficient of exactly 1, as for a maximum of 100, keeps the bound and uses 5
                ' divisions, which gives a tick of 20.
                ExMaxVal = maxMagX
                maxTick = 5
            ElseIf MaxCoeff <= 1.2 Then
                ExMaxVal = 1.2 * maxMagX
                maxTick = 6
            ElseIf MaxCoeff <= 1.5 Then
                ExMaxVal = 1.5 * maxMagX
                maxTick = 5
            ElseIf MaxCoeff <= 2 Then
                ExMaxVal = 2 * maxMagX
                maxTick = 4
            ElseIf MaxCoeff <= 3 Then
                ExMaxVal = 3 * maxMagX
                maxTick = 5
            ElseIf MaxCoeff <= 4 Then
                ExMaxVal = 4 * maxMagX
                maxTick = 4
            ElseIf MaxCoeff <= 5 Then
                ExMaxVal = 5 * maxMagX
                maxTick = 5
            ElseIf MaxCoeff <= 6 Then
                ExMaxVal = 6 * maxMagX
                maxTick = 6
            ElseIf MaxCoeff <= 8 Then
                ExMaxVal = 8 * maxMagX
                maxTick = 4
            Else
                ExMaxVal = 10 * maxMagX
                maxTick = 5
            End If

        ElseIf SpanVal > Math.Abs(maxVal) And maxVal <= 0 Then
            ' Mirror case for ranges at or below zero whose span exceeds |maxVal|: the maximum
            ' becomes 0 and the minimum moves away from zero. The tests are strict, so a
            ' coefficient of exactly 1 moves to 1.2. For -37 to -5 the magnitude is -10 and the
            ' coefficient 3.7, so ExMinVal is -40 with 4 divisions, ending as -40 to 0 with a tick
            ' of 10.
            ExMaxVal = 0

            minMagX = (10 ^ Int(Math.Log(Math.Abs(minVal)) / Math.Log(10))) * Math.Sign(minVal) 'order of mag of minvalue
            MinCoeff = Math.Abs(minVal / minMagX)
            If MinCoeff < 1.2 Then
                ExMinVal = 1.2 * minMagX
                maxTick = 6
            ElseIf MinCoeff < 1.5 Then
                ExMinVal = 1.5 * minMagX
                maxTick = 3
            ElseIf MinCoeff < 2 Then
                ExMinVal = 2 * minMagX
                maxTick = 4
            ElseIf MinCoeff < 3 Then
                ExMinVal = 3 * minMagX
                maxTick = 6
            ElseIf MinCoeff < 4 Then
                ExMinVal = 4 * minMagX
                maxTick = 4
            ElseIf MinCoeff < 5 Then
                ExMinVal = 5 * minMagX
                maxTick = 5
            ElseIf MinCoeff < 6 Then
                ExMinVal = 6 * minMagX
                maxTick = 6
            ElseIf MinCoeff < 8 Then
                ExMinVal = 8 * minMagX
                maxTick = 4
            Else
                ExMinVal = 10 * minMagX
                maxTick = 4
            End If

        Else
            'minVal is < 0 and maxVal  > 0
            maxMagX = (10 ^ Int(Math.Log(Math.Abs(maxVal)) / Math.Log(10))) * Math.Sign(maxVal) 'order of mag of maxvalue
            ' This branch also receives positive ranges that failed the first test, such as 20 to
            ' 30. The magnitudes carry the sign, so they match only when both bounds share a sign
            ' and a power of ten.
            minMagX = (10 ^ Int(Math.Log(Math.Abs(minVal)) / Math.Log(10))) * Math.Sign(minVal) 'order of mag of minvalue

            If maxMagX = minMagX Then
                ' Same magnitude: the maximum is rounded up on the 1.2 to 10 ladder with strict
                ' tests, so 30 with magnitude 10 becomes 40.
                MaxCoeff = Math.Abs(maxVal / maxMagX)

                If MaxCoeff < 1.2 Then
                    ExMaxVal = 1.2 * maxMagX
                ElseIf MaxCoeff < 1.5 Then
                    ExMaxVal = 1.5 * maxMagX
                ElseIf MaxCoeff < 2 Then
                    ExMaxVal = 2 * maxMagX
                ElseIf MaxCoeff < 3 Then
                    ExMaxVal = 3 * maxMagX
                ElseIf MaxCoeff < 4 Then
                    ExMaxVal = 4 * maxMagX
                ElseIf MaxCoeff < 5 Then
                    ExMaxVal = 5 * maxMagX
                ElseIf MaxCoeff < 6 Then
                    ExMaxVal = 6 * maxMagX
                ElseIf MaxCoeff < 8 Then
                    ExMaxVal = 8 * maxMagX
                Else
                    ExMaxVal = 10 * maxMagX
                End If
                ' Both bounds positive: the minimum is rounded down on the 1 to 8 ladder, and the
                ' division count comes from matching the rounded span to multiples of the
                ' magnitude through NearRealNumbers. For 20 to 30 the result is 20 to 40, a span
                ' of 2 × 10, which selects 4 divisions and a tick of 5.
                If minVal > 0 Then
                    'if minVal is positive
                    MinCoeff = Math.Abs(minVal / minMagX)
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 6 * minMagX
                    Else
                        ExMinVal = 8 * minMagX
                    End If
                    If NearRealNumbers(ExMaxVal - ExMinVal, 0.2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 0.3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 0.5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 0.8 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 1 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 1.8 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 2.5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If

                ElseIf Math.Abs(minVal) <= maxVal And maxVal > 0 Then
                    'if minVal is negative and the magnitude of the minvalue is less than max

                    MinCoeff = Math.Abs(minVal / minMagX)
                    ' Negative minimum no larger in size than the maximum: the minimum moves away
                    ' from zero, and the division count comes from how ExMaxVal compares with
                    ' multiples of the magnitude.
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 6 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 8 * minMagX
                    Else
                        ExMinVal = 10 * minMagX
                    End If

                    If NearRealNumbers(ExMaxVal, maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 1.2 * maxMagX, 0.99999) Then
                        maxTick = 12
                    ElseIf NearRealNumbers(ExMaxVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 8 * maxMagX, 0.99999) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(ExMaxVal, 10 * maxMagX, 0.99999) Then
                        maxTick = 5
                    Else
                        maxTick = 4
                    End If

                ElseIf Math.Abs(minVal) > Math.Abs(maxVal) And maxVal > 0 Then
                    ' Negative minimum larger in size than the maximum: the minimum moves away
                    ' from zero and the maximum is mirrored to -ExMinVal, which gives a symmetric
                    ' range.
                    MinCoeff = Math.Abs(minVal / minMagX)
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 6 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 8 * minMagX
                    Else
                        ExMinVal = 10 * minMagX
                    End If
                    ExMaxVal = -ExMinVal


                    If NearRealNumbers(ExMaxVal, maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 1.2 * maxMagX, 0.99999) Then
                        maxTick = 12
                    ElseIf NearRealNumbers(ExMaxVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 8 * maxMagX, 0.99999) Then
                        maxTick = 8
                    ElseIf NearRealNumbers(ExMaxVal, 10 * maxMagX, 0.99999) Then
                        maxTick = 5
                    Else
                        maxTick = 4
                    End If
                Else
                    'min val is greater than and max val is greater than the minVal

                    MinCoeff = Math.Abs(minVal / minMagX)

                    ' Remaining same-magnitude cases, such as two negative bounds: the minimum
                    ' moves away from zero on the 1.2 to 10 ladder and the maximum moves toward
                    ' zero on the 1 to 8 ladder. The division count is matched to the span
                    ' ExMinVal - ExMaxVal.
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 6 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 8 * minMagX
                    Else
                        ExMinVal = 10 * minMagX
                    End If

                    MaxCoeff = Math.Abs(maxVal / maxMagX)
                    If MaxCoeff < 1.2 Then
                        ExMaxVal = 1 * maxMagX
                    ElseIf MaxCoeff < 1.5 Then
                        ExMaxVal = 1.2 * maxMagX
                    ElseIf MaxCoeff < 2 Then
                        ExMaxVal = 1.5 * maxMagX
                    ElseIf MaxCoeff < 3 Then
                        ExMaxVal = 2 * maxMagX
                    ElseIf MaxCoeff < 4 Then
                        ExMaxVal = 3 * maxMagX
                    ElseIf MaxCoeff < 5 Then
                        ExMaxVal = 4 * maxMagX
                    ElseIf MaxCoeff < 6 Then
                        ExMaxVal = 5 * maxMagX
                    ElseIf MaxCoeff < 8 Then
                        ExMaxVal = 6 * maxMagX
                    Else
                        ExMaxVal = 8 * maxMagX
                    End If

                    If NearRealNumbers(ExMinVal - ExMaxVal, 0.2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 0.3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 0.5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 0.8 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 1 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 1.8 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 2.5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                End If

            Else
                'max mag and min Mag are different

                MaxCoeff = Math.Abs(maxVal / maxMagX)
                ' Magnitudes differ, either because the bounds have opposite signs or because they
                ' have different powers of ten. The maximum is rounded up on the 1.2 to 10 ladder,
                ' so -3 to 37 gives magnitudes -1 and 10 and an ExMaxVal of 40.
                If MaxCoeff < 1.2 Then
                    ExMaxVal = 1.2 * maxMagX
                ElseIf MaxCoeff < 1.5 Then
                    ExMaxVal = 1.5 * maxMagX
                ElseIf MaxCoeff < 2 Then
                    ExMaxVal = 2 * maxMagX
                ElseIf MaxCoeff < 3 Then
                    ExMaxVal = 3 * maxMagX
                ElseIf MaxCoeff < 4 Then
                    ExMaxVal = 4 * maxMagX
                ElseIf MaxCoeff < 5 Then
                    ExMaxVal = 5 * maxMagX
                ElseIf MaxCoeff < 6 Then
                    ExMaxVal = 6 * maxMagX
                ElseIf MaxCoeff < 8 Then
                    ExMaxVal = 8 * maxMagX
                Else
                    ExMaxVal = 10 * maxMagX
                End If

                If minVal > 0 Then 'theoretically it will never go beyond this part of the logic in real life logarithmic scale
                    ' Positive bounds with different powers of ten, such as 8 to 12: the minimum
                    ' is rounded down, and the division count matches the span to multiples of the
                    ' minimum's magnitude. Here ExMaxVal is 15 and ExMinVal is 8, a span of 7 × 1
                    ' that selects 7 divisions and a tick of 1.
                    MinCoeff = Math.Abs(minVal / minMagX)
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 6 * minMagX
                    Else
                        ExMinVal = 8 * minMagX
                    End If


                    If NearRealNumbers(ExMaxVal - ExMinVal, 2 * minMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 4 * minMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 5 * minMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 6 * minMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 7 * minMagX, 0.99999) Then
                        maxTick = 7
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 9 * minMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal - ExMinVal, 12 * minMagX, 0.99999) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If
                ElseIf Math.Abs(minVal) <= maxVal And maxVal > 0 Then
                    ' Opposite signs with |minVal| <= maxVal: the range is first made symmetric
                    ' from -ExMaxVal to ExMaxVal, with divisions counted on the positive half
                    ' only, and the final block trims the negative side. For -3 to 37, ExMaxVal =
                    ' 40 = 4 × 10 gives 4 divisions and a tick of 10, and the minimum becomes -10.
                    ExMinVal = -ExMaxVal

                    If NearRealNumbers(ExMaxVal, maxMagX, 0.99999) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(ExMaxVal, 1.2 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(ExMaxVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 8 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 10 * maxMagX, 0.99999) Then
                        maxTick = 5
                    Else
                        maxTick = 2
                    End If

                ElseIf Math.Abs(minVal) > Math.Abs(maxVal) And maxVal > 0 Then

                    ' Opposite signs with the negative side larger: the minimum moves away from
                    ' zero and the maximum is mirrored to the same size, with divisions again
                    ' counted on the positive half. For -37 to 5 this gives ExMinVal -40 and
                    ' ExMaxVal 40.
                    MinCoeff = Math.Abs(minVal / minMagX)
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 6 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 8 * minMagX
                    Else
                        ExMinVal = 10 * minMagX
                    End If
                    ExMaxVal = -ExMinVal


                    If NearRealNumbers(ExMaxVal, maxMagX, 0.99999) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(ExMaxVal, 1.2 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMaxVal, 1.5 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 2
                    ElseIf NearRealNumbers(ExMaxVal, 3 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMaxVal, 8 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMaxVal, 10 * maxMagX, 0.99999) Then
                        maxTick = 5
                    Else
                        maxTick = 2
                    End If
                Else
                    'min val is greater than and max val is greater than the minVal

                    MinCoeff = Math.Abs(minVal / minMagX)

                    ' Remaining cases with different magnitudes, such as two negative bounds with
                    ' different powers of ten: the minimum moves away from zero, the maximum moves
                    ' along its own ladder, and the division count is matched to the span.
                    If MinCoeff < 1.2 Then
                        ExMinVal = 1.2 * minMagX
                    ElseIf MinCoeff < 1.5 Then
                        ExMinVal = 1.5 * minMagX
                    ElseIf MinCoeff < 2 Then
                        ExMinVal = 2 * minMagX
                    ElseIf MinCoeff < 3 Then
                        ExMinVal = 3 * minMagX
                    ElseIf MinCoeff < 4 Then
                        ExMinVal = 4 * minMagX
                    ElseIf MinCoeff < 5 Then
                        ExMinVal = 5 * minMagX
                    ElseIf MinCoeff < 6 Then
                        ExMinVal = 6 * minMagX
                    ElseIf MinCoeff < 8 Then
                        ExMinVal = 8 * minMagX
                    Else
                        ExMinVal = 10 * minMagX
                    End If

                    MaxCoeff = Math.Abs(maxVal / maxMagX)
                    If MaxCoeff < 1.2 Then
                        ExMaxVal = 1 * maxMagX
                    ElseIf MaxCoeff < 1.5 Then
                        ExMaxVal = 1.2 * maxMagX
                    ElseIf MaxCoeff < 2 Then
                        ExMaxVal = 1.5 * maxMagX
                    ElseIf MaxCoeff < 3 Then
                        ExMaxVal = 2 * maxMagX
                    ElseIf MaxCoeff < 4 Then
                        ExMaxVal = 3 * maxMagX
                    ElseIf MaxCoeff < 5 Then
                        ExMaxVal = 4 * maxMagX
                    ElseIf MaxCoeff < 6 Then
                        ExMaxVal = 6 * maxMagX
                    ElseIf MaxCoeff < 8 Then
                        ExMaxVal = 8 * maxMagX
                    Else
                        ExMaxVal = 10 * maxMagX
                    End If
                    'get the correct tick value

                    If NearRealNumbers(ExMinVal - ExMaxVal, 2 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 4 * maxMagX, 0.99999) Then
                        maxTick = 4
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 5 * maxMagX, 0.99999) Then
                        maxTick = 5
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 6 * maxMagX, 0.99999) Then
                        maxTick = 6
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 7 * maxMagX, 0.99999) Then
                        maxTick = 7
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 9 * maxMagX, 0.99999) Then
                        maxTick = 3
                    ElseIf NearRealNumbers(ExMinVal - ExMaxVal, 12 * maxMagX, 0.99999) Then
                        maxTick = 6
                    Else
                        maxTick = 4
                    End If

                End If
            End If

        End If

        ' Turns the division count into a spacing and commits the bounds. With a non-negative
        ' minimum the span is divided, so 20 to 40 in 4 divisions gives 5.
        If ExMinVal >= 0 Then
            maxTick = (ExMaxVal - ExMinVal) / maxTick
            maxVal = ExMaxVal
            minVal = ExMinVal
        Else
            ' Positive maximum with a negative minimum: the spacing is ExMaxVal divided by the
            ' divisions, and the minimum becomes the first multiple of the spacing strictly beyond
            ' |minVal|, searched up to 10 spacings. If none is found, minVal keeps the caller's
            ' value. With a tick of 10, a minimum of -3 becomes -10 and a minimum of -20 becomes
            ' -30.
            If ExMaxVal > 0 Then
                maxTick = (ExMaxVal) / maxTick
                maxVal = ExMaxVal
                For i = 1 To 10
                    If i * maxTick > Math.Abs(minVal) Then
                        minVal = -(i * maxTick)
                        Exit For
                    End If
                Next
            Else
                ' Maximum not positive: the axis ends at 0 and the spacing is |ExMinVal| divided
                ' by the divisions, so -40 in 4 divisions gives 10.
                maxVal = 0
                minVal = ExMinVal
                maxTick = Math.Abs(ExMinVal / maxTick)

            End If

        End If

        ' minT is half the spacing, rounded by RoundNumber and made positive.
        minT = Math.Abs(RoundNumber(maxTick / 2, 0, 4))
    End Sub

    ''' <summary>
    ''' Applies a major grid spacing (Max) and a minor tick count (Min) to one axis of an XYDiagram.
    ''' It then sets tick length 1, crossing tick marks and grid lines on X and Y, and shows tick
    ''' marks on Y2 without grid lines. Other diagram types are left untouched, and any exception is
    ''' swallowed.
    ''' </summary>
    Public Sub GraphSetTicks(area As Graph_UC.GraphAreaEnum, Min As Int32, Max As Double)
        Try

            If TypeOf Diagram Is XYDiagram Then
                Select Case area
                    Case Graph_UC.GraphAreaEnum.XAxis
                        ' On X the spacing is applied even when Max is 0, while Y and Y2 skip a
                        ' zero Max and keep their current spacing. A minor count below 1 becomes 1
                        ' on every axis.
                        CType(AxisX.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = Max

                        'custom scale
                        If Min > 1 Then
                            AxisX.MinorCount = Min
                        Else
                            AxisX.MinorCount = 1
                        End If
                    Case Graph_UC.GraphAreaEnum.YAxis
                        If Max <> 0 Then CType(AxisY.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = Max
                        'custom scale
                        If Min >= 1 Then
                            AxisY.MinorCount = Min
                        Else
                            AxisY.MinorCount = 1
                        End If
                    Case Graph_UC.GraphAreaEnum.YAxis2
                        If Max <> 0 Then CType(AxisY2.NumericScaleOptions, ScaleGridOptionsBase).GridSpacing = Max
                        'custom scale
                        If Min >= 1 Then
                            AxisY2.MinorCount = Min
                        Else
                            AxisY2.MinorCount = 1
                        End If
                End Select


                CType(AxisX.Tickmarks, TickmarksBase).Length = 1

                AxisX.GridLines.Visible = True
                CType(AxisX.Tickmarks, TickmarksBase).CrossAxis = True
                CType(AxisY.Tickmarks, TickmarksBase).Length = 1
                AxisY.GridLines.Visible = True
                CType(AxisY.Tickmarks, TickmarksBase).CrossAxis = True


                ' The condition is always True, so the secondary-axis tick settings run on every
                ' call, on the fallback axis when no secondary axis exists.
                If True Then
                    CType(AxisY2.Tickmarks, TickmarksBase).Visible = True
                    AxisY2.GridLines.Visible = False
                    CType(AxisY2.Tickmarks, TickmarksBase).CrossAxis = True
                End If

            Else

            End If
        Catch ex As Exception
        End Try

    End Sub

End Class
