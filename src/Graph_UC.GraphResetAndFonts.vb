' Resets a chart user control to its default look after new data is loaded, and places a callout
' annotation on a chosen data point. GraphReset works area by area and restores original titles,
' axis ranges, grid spacing and minor tick counts from values kept in the Tag properties of the
' chart parts. It then applies default fonts, legend layout, the time label, series colours and
' any saved format. GraphResetting stays True while a reset runs, and the tick count setter and
' getter treat zero as hidden minor ticks. Text typed in txtGr is written into the title of
' whichever chart part cmGraphObject names.
Imports System.Math
Imports DevExpress.Utils
Imports DevExpress.XtraCharts


Partial Friend Class Graph_UC
    Inherits System.Windows.Forms.UserControl



    ''' <summary>
    ''' Only one point annotation is tracked at a time: the earlier one is removed before the new
    ''' one is built. The visible range may then be re-centred on the point, and the callout angle
    ''' is chosen from which quarter of the visible area the point falls in.
    ''' </summary>
    Sub CreateMaximumAnnotation(ByVal pt As SeriesPoint)
        '****************************************
        '*** CREATE A SERIES MAXIMUM ANNOTATION ***
        '****************************************
        If pt Is Nothing Then Exit Sub

        ' The old annotation is removed from the chart's annotation collection and the reference
        ' is cleared, so the point's label never shows up twice.
        If CurrentPointAnnotation Is Nothing = False Then
            GRA_Data.Annotations.Remove(CurrentPointAnnotation)
            CurrentPointAnnotation = Nothing
        End If

        'get the x and y values
        Dim Xval As Double = pt.NumericalArgument
        Dim Yval As Double = pt.Values(0)
        ' Digits1 gets the larger of X and Y and digits2 the smaller. Assigning a Double to a Long
        ' rounds it, so X = 12.6 and Y = 3.2 give Digits1 = 13 and digits2 = 3, and both go to
        ' FormattedNumber for each value.
        Dim Digits1 As Long
        Dim digits2 As Long
        If Xval > Yval Then
            Digits1 = Xval
            digits2 = Yval
        Else
            Digits1 = Yval
            digits2 = Xval
        End If

        ' The text joins the X axis title, the Y axis title as returned by GraphTitleStripUnits,
        ' and the formatted X and Y values. The empty strings fill the FormatAnnotText slots this
        ' annotation does not use.
        Dim AnnotText As String = FormatAnnotText(GraphAxisX.Title.Text.Trim, GraphTitleStripUnits(Graph_UC.GraphAreaEnum.YAxis),
                                                           "", "", FormattedNumber(Xval, Digits1, digits2, OutputData.Digits),
                                                           FormattedNumber(Yval, Digits1, digits2, OutputData.Digits), "", "")
        ' The series name comes from MaxSelectedSeriesIndex, not from the point's own series. It
        ' is put on a line above the values only when the chart holds more than one series.
        Dim seriesname As String = GRA_Data.Series(MaxSelectedSeriesIndex).LegendText

        If GRA_Data.Series.Count > 1 Then
            AnnotText = seriesname & vbCrLf & AnnotText
        End If

        ' The annotation is attached to the point itself, so it stays anchored to that point when
        ' the view changes.
        CurrentPointAnnotation = pt.Annotations.AddTextAnnotation("temp", AnnotText)

        'following code is to change the annotation appearance
        CurrentPointAnnotation.Font = New System.Drawing.Font("Consolas", 9, System.Drawing.FontStyle.Regular)
        ' With AutoSize on, the 8-pixel padding and the Consolas font decide the size of the box.
        ' A fixed-width font keeps the value columns from FormatAnnotText lined up.
        CurrentPointAnnotation.Padding.All = 8
        CurrentPointAnnotation.AutoSize = True
        CurrentPointAnnotation.TextAlignment = Drawing.StringAlignment.Near

        ' The point is stored in Tag, which links the annotation back to its data point.
        ' RuntimeMoving lets the user drag the box.
        CurrentPointAnnotation.Tag = pt
        CurrentPointAnnotation.RuntimeMoving = True
        ' ConnectorLength 70 pushes the box away from the point along the angle chosen below.
        Dim relPosition As DevExpress.XtraCharts.RelativePosition = CurrentPointAnnotation.ShapePosition
        relPosition.ConnectorLength = 70

        'make space for the annotation
        Dim AxisdeltaX As Double = GraphAxisX.VisualRange.MaxValue - GraphAxisX.VisualRange.MinValue
        Dim AxisdeltaY As Double = GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue
        ' When the axis is fully zoomed out, its range is left alone. Otherwise the visible window
        ' keeps its span and is centred on the point: visible 10 to 30 (span 20) with X = 50
        ' becomes 40 to 60.
        If GraphAxisX.VisualRange.MaxValue = GraphAxisX.WholeRange.MaxValue And GraphAxisX.VisualRange.MinValue = GraphAxisX.WholeRange.MinValue Then
            'don't scale to actual data if the entire x range is displayed
        Else
            GraphAxisX.VisualRange.MinValue = pt.NumericalArgument - (AxisdeltaX / 2)
            GraphAxisX.VisualRange.MaxValue = pt.NumericalArgument + (AxisdeltaX / 2)
        End If
        If GraphAxisY.VisualRange.MaxValue = GraphAxisY.WholeRange.MaxValue And GraphAxisY.VisualRange.MinValue = GraphAxisY.WholeRange.MinValue Then
            'don't scale to actual data if the entire y range is displayed
        Else
            ' The Y axis gets the same re-centring, using the point's first value.
            GraphAxisY.VisualRange.MinValue = pt.Values(0) - (AxisdeltaY / 2)
            GraphAxisY.VisualRange.MaxValue = pt.Values(0) + (AxisdeltaY / 2)
        End If

        'put the annotation on the graph
        If pt.NumericalArgument < GraphAxisX.VisualRange.MaxValue - (AxisdeltaX / 2) Then
            'there is not enough room on the left
            If pt.Values(0) < GraphAxisY.VisualRange.MaxValue - (AxisdeltaY / 2) Then
                ' The point is compared with the midpoint of the visible range on each axis.
                ' Angles 35 and 325 put the box on the right-hand side of the point, and 145 and
                ' 215 on the left, each pair mirrored across the horizontal. For X from 0 to 100,
                ' a point at 20 lies below the midpoint of 50 and takes 35 or 325.
                relPosition.Angle = 35
            Else
                relPosition.Angle = 325
            End If
        Else
            'there is not room on the right side
            If pt.Values(0) < GraphAxisY.VisualRange.MaxValue - (AxisdeltaY / 2) Then
                relPosition.Angle = 145
            Else
                relPosition.Angle = 215
            End If
        End If


    End Sub

    ''' <summary>
    ''' A reset of GraphAreaEnum.Graph runs every branch below. Any other area value runs only its
    ''' own branch, plus the antialiasing, text colour and same-Y-scale steps, which always run.
    ''' </summary>
    Sub GraphReset(ByVal area As GraphAreaEnum)
        'used to quickly reset graph after new data is loaded

        GraphResetting = True

        ' Standalone graphs use 20/16/14 point fonts for title, axes and legend. When
        ' docGraphTiler.GraphGroup is set, the smaller 14/12/10 sizes are used so the tiled graphs
        ' fit.
        Dim TitleFontSize As Single = 20
        Dim AxisFontSize As Single = 16
        Dim LegendFontSize As Single = 14
        If docGraphTiler.GraphGroup Is Nothing Then
        Else
            TitleFontSize = 14
            AxisFontSize = 12
            LegendFontSize = 10
        End If

        'set fonts, bolding, character spacing, and centering
        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.Header Then
            ' The header's Tag holds the original header text, so any user edits to it are
            ' discarded here.
            GraphHeader.Text = GraphHeader.Tag
            GraphSetFonts(GraphAreaEnum.Header, New System.Drawing.Font(defaultGraphFont.FontFamily.Name, TitleFontSize))
            GraphHeader.Alignment = Drawing.StringAlignment.Center
        End If
        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.XAxis Then
            GraphAxisX.Title.Alignment = Drawing.StringAlignment.Center
            GraphAxisX.Title.Visibility = DefaultBoolean.True
            GraphSetFonts(GraphAreaEnum.XAxis, New System.Drawing.Font(defaultGraphFont.FontFamily.Name, AxisFontSize))
            If GraphAxisX.Title.Tag Is Nothing Then
            Else
                GraphAxisX.Title.Text = GraphAxisX.Title.Tag
            End If
            ' WholeRange.Tag, when present, is a Double array of minimum, maximum, grid spacing
            ' and minor tick count. The fourth entry is rounded to an Integer when it is passed to
            ' GraphAxisTickCountSet.
            If GraphAxisX.WholeRange.Tag Is Nothing Then
            Else
                Dim scale As Double() = DirectCast(GraphAxisX.WholeRange.Tag, Double())
                GraphAxisX.WholeRange.MinValue = scale(0)
                GraphAxisX.WholeRange.MaxValue = scale(1)
                GraphAxisX.NumericScaleOptions.GridSpacing = scale(2)
                GraphAxisTickCountSet(GraphAreaEnum.XAxis, scale(3))
            End If
        End If
        ' XAxisScale restores only the range and ticks, not the title or font. Unlike the XAxis
        ' branch it has no Nothing check, so it needs the Tag array to be set.
        If area = GraphAreaEnum.XAxisScale Then
            Dim scale As Double() = DirectCast(GraphAxisX.WholeRange.Tag, Double())
            GraphAxisX.WholeRange.MinValue = scale(0)
            GraphAxisX.WholeRange.MaxValue = scale(1)
            GraphAxisX.NumericScaleOptions.GridSpacing = scale(2)
            GraphAxisTickCountSet(GraphAreaEnum.XAxis, scale(3))
        End If

        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.YAxis Then
            GraphAxisY.Title.Alignment = Drawing.StringAlignment.Center
            GraphAxisY.Title.Visibility = DefaultBoolean.True
            GraphSetFonts(GraphAreaEnum.YAxis, New System.Drawing.Font(defaultGraphFont.FontFamily.Name, AxisFontSize))
            If GraphAxisY.Title.Tag Is Nothing Then
            Else
                GraphAxisY.Title.Text = GraphAxisY.Title.Tag
            End If
            If GraphAxisY.WholeRange.Tag Is Nothing Then
            Else
                Dim scale As Double() = DirectCast(GraphAxisY.WholeRange.Tag, Double())
                GraphAxisY.WholeRange.MinValue = scale(0)
                GraphAxisY.WholeRange.MaxValue = scale(1)
                GraphAxisY.NumericScaleOptions.GridSpacing = scale(2)
                GraphAxisTickCountSet(GraphAreaEnum.YAxis, scale(3))
            End If
        End If
        ' YAxisScale mirrors XAxisScale and likewise needs GraphAxisY.WholeRange.Tag to be set.
        If area = GraphAreaEnum.YAxisScale Then
            Dim scale As Double() = DirectCast(GraphAxisY.WholeRange.Tag, Double())
            GraphAxisY.WholeRange.MinValue = scale(0)
            GraphAxisY.WholeRange.MaxValue = scale(1)
            GraphAxisY.NumericScaleOptions.GridSpacing = scale(2)
            GraphAxisTickCountSet(GraphAreaEnum.YAxis, scale(3))
        End If

        ' For Y2 the array is cast first and then tested for Nothing. An axis with no stored scale
        ' keeps its current range but still gets its title, font and visibility reset.
        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.YAxis2 Then
            GraphAxisY2.Title.Alignment = Drawing.StringAlignment.Center
            GraphSetFonts(GraphAreaEnum.YAxis2, New System.Drawing.Font(defaultGraphFont.FontFamily.Name, AxisFontSize))
            GraphAxisY2.Title.Text = GraphAxisY2.Title.Tag
            GraphAxisY2.Title.Visibility = DefaultBoolean.True
            Dim scale As Double() = DirectCast(GraphAxisY2.WholeRange.Tag, Double())
            If scale Is Nothing Then
            Else
                GraphAxisY2.WholeRange.MinValue = scale(0)
                GraphAxisY2.WholeRange.MaxValue = scale(1)
                GraphAxisY2.NumericScaleOptions.GridSpacing = scale(2)
                GraphAxisTickCountSet(GraphAreaEnum.YAxis2, scale(3))
            End If
        End If
        If area = GraphAreaEnum.Yaxis2Scale Then
            Dim scale As Double() = DirectCast(GraphAxisY2.WholeRange.Tag, Double())
            If scale Is Nothing Then
            Else
                GraphAxisY2.WholeRange.MinValue = scale(0)
                GraphAxisY2.WholeRange.MaxValue = scale(1)
                GraphAxisY2.NumericScaleOptions.GridSpacing = scale(2)
                GraphAxisTickCountSet(GraphAreaEnum.YAxis2, scale(3))
            End If
        End If

        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.Legend Then
            'set the legend
            GRA_Data.Legend.AlignmentHorizontal = Global.DevExpress.XtraCharts.LegendAlignmentHorizontal.Right
            GRA_Data.Legend.AlignmentVertical = Global.DevExpress.XtraCharts.LegendAlignmentVertical.Bottom
            GraphSetFonts(GraphAreaEnum.Legend, New System.Drawing.Font(defaultGraphFont.FontFamily.Name, LegendFontSize))
            tb_GR_Legend.Checked = True
            GRA_Data.Legend.Visibility = DevExpress.Utils.DefaultBoolean.True
            tb_gr_LegendShowCheckMarks.Checked = True
            GRA_Data.Legend.UseCheckBoxes = True
            ' Legend text for each series is restored from the series Tag. The "Junctions" series
            ' is skipped and keeps its own text.
            For i = 0 To GRA_Data.Series.Count - 1
                If GRA_Data.Series(i).Name = "Junctions" Then Continue For
                GRA_Data.Series(i).LegendText = GRA_Data.Series(i).Tag()
            Next
            ' In this mode the legend runs left to right across the top with a fixed 10 point
            ' font, which overrides the size set just above. Otherwise it stacks vertically, both
            ' scenario path options are cleared, and the change handler is called directly when
            ' more than one scenario exists.
            If EnableMisaVoFeatures And (GraphGraphset.GraphType = GraphData_Form.formusageEnum.formusagePumpSystemCurve Or GraphGraphset.GraphType = -1) Then
                GRA_Data.Legend.Direction = Global.DevExpress.XtraCharts.LegendDirection.LeftToRight
                GRA_Data.Legend.AlignmentHorizontal = Global.DevExpress.XtraCharts.LegendAlignmentHorizontal.Center
                GRA_Data.Legend.AlignmentVertical = Global.DevExpress.XtraCharts.LegendAlignmentVertical.Top
                GraphSetFonts(GraphAreaEnum.Legend, New Font(defaultGraphFont.FontFamily.Name, 10))
            Else
                GRA_Data.Legend.Direction = Global.DevExpress.XtraCharts.LegendDirection.TopToBottom
                chkHiLiteScenarioPath.Checked = False
                chkShowScenarioPath.Checked = False
                If ScenarioIDXsExisting.Count > 1 Then chkShowScenarioPath_CheckedChanged(Nothing, Nothing)
            End If
        End If
        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.TimeLabel Then
            'set the time display
            lblTimeDecimals.Text = 1
            lblAnimation.Font = New Font(lblAnimation.Font.FontFamily.Name, 14)
            ' The same 99999 value is written to TimeLabelLocX and TimeLabelLocY, so the stored
            ' position matches the label before UpdateTime runs.
            lblAnimation.Location = New Point(99999, 99999)
            TimeLabelLocX = 99999
            TimeLabelLocY = 99999
            tb_gr_TimeShow.Checked = True
            lblAnimation.Visible = True
            chkShowTime.Checked = True
            UpdateTime()
        End If

        If area = GraphAreaEnum.Graph Or area = GraphAreaEnum.Series Then
            'set series
            If TypeOf GRA_Data.Diagram Is XYDiagram Then
                Dim JCSeries As Series
                For Each JCSeries In GRA_Data.Series
                    If JCSeries.Name = "Junctions" Then Continue For
                    JCSeries.View.Color = Color.Empty
                    Dim lineview As LineSeriesView = CType(JCSeries.View, LineSeriesView)
                    lineview.LineMarkerOptions.Color = Color.Empty
                    Dim markeroptions As MarkerBase = lineview.LineMarkerOptions
                    markeroptions.BorderColor = Color.Empty
                Next
            End If
            Dim palette As PaletteEntry()

            palette = GRA_Data.GetPaletteEntries(GRA_Data.Series.Count)

            ' The maximum and minimum series settings are reset before the series are reformatted.
            resetMinMaxColors() 'reset the max/Min series parameters

            'code to reset colors
            Dim DataIndex As Integer = -1
            ' DataIndex counts only visible series that are not "Junctions", so hidden series use
            ' no formatting slot. For the series Junctions, A, B (hidden), C, series A gets 0 and
            ' C gets 1.
            For i = 0 To GRA_Data.Series.Count - 1
                If GRA_Data.Series(i).Name = "Junctions" Or GRA_Data.Series(i).Visible = False Then Continue For
                DataIndex = DataIndex + 1
                FormatSeriesLine(DataIndex, GRA_Data.Series(i))
            Next
        End If

        ' Only a full reset hides the junction label overlay and zooms back to 100%.
        If area = GraphAreaEnum.Graph Then
            If JunctionLabels.Count > 0 Then
                tb_Gr_ShowJctOverlay.Checked = False
                ShowJunctionLabels(False)
            End If
            Zoom100()
        End If

        ' Antialiasing is turned back on whichever area was reset. Y2 is skipped when the axis
        ' does not exist.
        GraphHeader.Antialiasing = True
        GraphAxisX.Title.Antialiasing = True
        GraphAxisY.Title.Antialiasing = True
        If GraphAxisY2 Is Nothing Then Else GraphAxisY2.Title.Antialiasing = True
        GRA_Data.Legend.Antialiasing = True

        ' SwiftPlot diagrams get scrolling and zooming on both axes and X grid lines.
        If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then
            Dim DI1 As SwiftPlotDiagram = GRA_Data.Diagram
            DI1.EnableAxisXScrolling = True
            DI1.EnableAxisXZooming = True
            DI1.EnableAxisYScrolling = True
            DI1.EnableAxisYZooming = True
            DI1.AxisX.GridLines.Visible = True
        End If

        ' Header, axis titles and legend all go back to the same dark grey, again whichever area
        ' was reset.
        GraphHeader.TextColor = System.Drawing.Color.FromArgb(64, 64, 64)
        GraphAxisX.Title.TextColor = System.Drawing.Color.FromArgb(64, 64, 64)
        GraphAxisY.Title.TextColor = System.Drawing.Color.FromArgb(64, 64, 64)
        If GraphAxisY2 Is Nothing Then Else GraphAxisY2.Title.TextColor = System.Drawing.Color.FromArgb(64, 64, 64)
        GRA_Data.Legend.TextColor = System.Drawing.Color.FromArgb(64, 64, 64)

        ' A saved format string is applied only on a full reset, and after all the defaults above,
        ' so its settings take priority over them.
        If CurrentGraphFormat = "" Then
        Else
            If area = GraphAreaEnum.Graph Then
                Dim graphformatting As New CGraphSetFormat
                graphformatting.SetProperties(CurrentGraphFormat)

                graphformatting.ApplyProperties(Me, False)
            End If
        End If

        If SameYParameterCheck() Then SameYParameterSetScale()

        ' The flag is cleared only after the format and the shared Y scale step have been applied.
        GraphResetting = False


    End Sub

    ''' <summary>
    ''' Sets the font of one area: the header, the title of the X, Y or Y2 axis, or the legend.
    ''' Other areas are ignored.
    ''' </summary>
    Friend Sub GraphSetFonts(ByVal area As GraphAreaEnum, ByVal font As System.Drawing.Font)
        Select Case area
            Case GraphAreaEnum.Header
                GraphHeader.Font = font
            Case GraphAreaEnum.XAxis
                GraphAxisX.Title.Font = font
            Case GraphAreaEnum.YAxis
                GraphAxisY.Title.Font = font
            Case GraphAreaEnum.YAxis2
                ' Setting a font for Y2 does nothing when the chart has no secondary Y axis.
                If GraphAxisY2 Is Nothing Then Else GraphAxisY2.Title.Font = font
            Case GraphAreaEnum.Legend
                GRA_Data.Legend.Font = font
        End Select
    End Sub

    ''' <summary>
    ''' Values 1 to 99 show minor tickmarks with that count. Zero, negatives and 100 or more hide
    ''' them and reset the count to 1. Areas other than the three axes are ignored.
    ''' </summary>
    Public Sub GraphAxisTickCountSet(ByVal area As GraphAreaEnum, ByVal value As Integer)
        Select Case area
            Case GraphAreaEnum.XAxis
                If value > 0 And value < 100 Then
                    GraphAxisX.Tickmarks.MinorVisible = True
                    GraphAxisX.MinorCount = value
                Else
                    GraphAxisX.Tickmarks.MinorVisible = False
                    GraphAxisX.MinorCount = 1
                End If
            Case GraphAreaEnum.YAxis
                If value > 0 And value < 100 Then
                    GraphAxisY.Tickmarks.MinorVisible = True
                    GraphAxisY.MinorCount = value
                Else
                    GraphAxisY.Tickmarks.MinorVisible = False
                    GraphAxisY.MinorCount = 1
                End If
            Case GraphAreaEnum.YAxis2
                If value > 0 And value < 100 Then
                    GraphAxisY2.Tickmarks.MinorVisible = True
                    GraphAxisY2.MinorCount = value
                Else
                    GraphAxisY2.Tickmarks.MinorVisible = False
                    GraphAxisY2.MinorCount = 1
                End If
        End Select
    End Sub

    ''' <summary>
    ''' This is the reverse of GraphAxisTickCountSet: hidden minor ticks read as 0, so any value
    ''' from 0 to 99 survives a set-then-get round trip. Other areas return 0.
    ''' </summary>
    Public Function GraphAxisTickCountGet(ByVal area As GraphAreaEnum) As Integer
        Dim count As Integer
        Select Case area
            Case GraphAreaEnum.XAxis
                If GraphAxisX.Tickmarks.MinorVisible Then
                    count = GraphAxisX.MinorCount
                Else
                    count = 0
                End If
            Case GraphAreaEnum.YAxis
                If GraphAxisY.Tickmarks.MinorVisible Then
                    count = GraphAxisY.MinorCount
                Else
                    count = 0
                End If
            Case GraphAreaEnum.YAxis2
                If GraphAxisY2.Tickmarks.MinorVisible Then
                    count = GraphAxisY2.MinorCount
                Else
                    count = 0
                End If
        End Select
        Return count
    End Function

    Private Sub txtGr_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGr.TextChanged
        ' The edited text goes to whichever part is selected in cmGraphObject. "Legend" changes
        ' nothing.
        Select Case cmGraphObject.Text
            Case "Legend"

            Case "AxisX"
                ' When the stored original title contains "(", the axis's own Tag (not the title's
                ' Tag) is appended after a space.
                If GraphAxisX.Title.Tag.ToString.Contains("(") Then
                    GraphAxisX.Title.Text = txtGr.Text.Trim & " " & GraphAxisX.Tag.ToString
                Else
                    GraphAxisX.Title.Text = txtGr.Text.Trim
                End If
            Case "AxisY"
                If GraphAxisY.Title.Tag.ToString.Contains("(") Then
                    GraphAxisY.Title.Text = txtGr.Text.Trim & " " & GraphAxisY.Tag.ToString
                Else
                    GraphAxisY.Title.Text = txtGr.Text.Trim
                End If
            Case "AxisY2"
                If GraphAxisY2.Title.Tag.ToString.Contains("(") Then
                    GraphAxisY2.Title.Text = txtGr.Text.Trim & " " & GraphAxisY2.Tag.ToString
                Else
                    GraphAxisY2.Title.Text = txtGr.Text.Trim
                End If
            Case "Header"
                ' Only the first header line is replaced. Typing "Pressure" into a header "Flow" +
                ' vbCrLf + "Case 1" gives "Pressure" + vbCrLf + "Case 1".
                If GraphHeader.Text.Contains(vbCrLf) Then
                    GraphHeader.Text = txtGr.Text & GraphHeader.Text.Substring(GraphHeader.Text.IndexOf(vbCrLf))
                Else
                    GraphHeader.Text = txtGr.Text
                End If


        End Select
    End Sub


    Private Sub tbL_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tbL.MouseUp
        ' Releasing the mouse on tbL re-lays out the stacked graphs.
        FormatStackedGraphs()
    End Sub


End Class
