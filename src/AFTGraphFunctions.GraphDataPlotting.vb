' Turns the in-memory series of a graph into DevExpress swift-plot chart series, either on a
' Graph_UC or on a bare ChartControl. Each Plot first reorders the series, then either clears the
' chart and builds it from scratch, or in redraw mode refills chart series it built before; the
' two are linked by a key string stored in each chart series' ArgumentDataMember. Long series are
' thinned to about GraphMaxTotalPoints points, and plotted series with no Y value above a
' threshold are listed to the user. The animated subclass rebuilds Series for each time step,
' groups it by scenario and parameter, and hands it to Plot. It uses a full build at step zero and
' in-place redraws for later steps.
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraCharts
Imports DevExpress.Utils
Imports DevExpress.XtraNavBar
Imports System.Windows.Forms.ComboBox
Imports ParametricDataDotNetStandard
Imports MaterialDatabase_DataAccess
Imports Northwoods.Go


Partial Module AFTGraphFunctions

#Region "Series Classes"
    Partial Friend Class AFTGraphData

        ''' <summary>
        ''' Reorders Series in eight passes, each scanning every series in its current order; a
        ''' series joins ReorderedList on the first pass it matches and is never added twice. For
        ''' example, with PumpTypeText "Pump", "Composite Pump Curve" lands in pass 1 and "Pump
        ''' Curve Corrected" in pass 2. Pass 3 then skips the corrected curve through its "Correct"
        ''' test, and pass 7 picks up whatever is still left. Every series that appears in Series
        ''' ends up in the result.
        ''' </summary>
        Friend Sub ReorderPvSSeries()
            Dim ReorderedList As New List(Of AFTSeries)
            For i = 0 To 7  'the various series names that reorder
                For Each Srs As AFTSeries In Series
                    Dim ReorderThis As Boolean = False
                    Select Case i
                        Case 0
                            If Srs.Name.Contains("System Curve") Then ReorderThis = True
                        Case 1
                            If Srs.Name.Contains("Composite " & PumpTypeText & " Curve") Then ReorderThis = True
                        Case 2
                            If Srs.Name.Contains(PumpTypeText & " Curve Corrected") And Not Srs.Name.Contains("Composite") Then ReorderThis = True
                        Case 3
                            If Srs.Name.Contains(PumpTypeText & " Curve") And Not Srs.Name.Contains("Composite") And Not Srs.Name.Contains("Correct") Then ReorderThis = True
                        Case 4
                            If Srs.Name.Contains(PumpTypeText & " Correction") Then ReorderThis = True
                        Case 5
                            If Srs.Name.Contains("POR") Then ReorderThis = True
                        Case 6
                            If Srs.Name.Contains("AOR") Then ReorderThis = True
                        Case 7  'catch everything else
                            ' ReorderThis is reset for each series, so this test only asks whether
                            ' an earlier pass already placed the series.
                            If Not ReorderedList.Contains(Srs) Then ReorderThis = True
                    End Select
                    If ReorderThis Then
                        If Not ReorderedList.Contains(Srs) Then
                            ReorderedList.Add(Srs)
                        End If
                    End If

                Next
            Next
            ' Replaces the list reference, so any caller still holding the old Series list keeps
            ' the old order.
            Series = ReorderedList
        End Sub

        ''' <summary>
        ''' Lists each plotted series in which no Y value is greater than GetSpecialOutputFlags(4,
        ''' False); NaN values fail the comparison, so an all-NaN series is listed too. Each entry
        ''' is a CRLF, "*" and the name, so a series with Y values equal to the threshold gives
        ''' "\r\n*Name". The result is empty when nothing is plotted or every plotted series has a
        ''' value above the threshold.
        ''' </summary>
        Private Function ValidateSeriesData() As String
            'Returns a string used to create a text alert so the user can no which series were removed and why msg reqd in STill P mode
            Dim ValidatedSeries As New List(Of AFTSeries)
            For Each Srs As AFTSeries In Series
                If Not Srs.PlotSeries Then Continue For
                Dim SolutionPoints As Boolean = False
                For Each Val As Single In Srs.YData
                    ' The flag value is fetched again for every point; a single value greater than
                    ' the threshold is enough to count the series as having a solution.
                    If Val > GetSpecialOutputFlags(4, False) Then
                        SolutionPoints = True
                    End If
                Next
                If Not SolutionPoints Then
                    ValidatedSeries.Add(Srs)
                End If
            Next
            Dim OutStr As String = ""
            For Each Srs As AFTSeries In ValidatedSeries
                OutStr += vbCrLf & "*" + Srs.Name
            Next
            Return OutStr
        End Function

        ''' <summary>
        ''' Runs the same test as ValidateSeriesData but stops at the first plotted series with a
        ''' value above the threshold. Plot uses it to choose between the partial list and the "no
        ''' graph" message.
        ''' </summary>
        Private Function AnyPlottedSeriesHasSolution() As Boolean
            For Each Srs As AFTSeries In Series
                If Not Srs.PlotSeries Then Continue For
                For Each Val As Single In Srs.YData
                    If Val > GetSpecialOutputFlags(4, False) Then Return True
                Next
            Next
            Return False
        End Function

        ''' <summary>
        ''' Builds the chart on GraphForm.GRA_Data. When AnimationRedraw is False, it clears the
        ''' chart, checks the data, creates one chart series per plotted AFTSeries, adds them all,
        ''' and sets titles. When True, it only refills the points of chart series that an earlier
        ''' full call created, matched by the key set below. It leaves the chart's series
        ''' collection, axes and titles alone. Exceptions are logged, not rethrown.
        ''' </summary>
        Friend Sub Plot(ByRef GraphForm As Graph_UC, Optional AnimationRedraw As Boolean = False, Optional MultiGraph As Boolean = False)
            Try
                ReorderDesignAlertSeries()
                ' The pump-versus-system reordering applies only when EnableMisaVoFeatures is set;
                ' the design-alert reordering above always runs first.
                If GraphInstruction.GraphType = GraphTypeEnum.PumpVsSystemCurve And EnableMisaVoFeatures Then
                    ReorderPvSSeries()
                End If
                Dim Graph As DevExpress.XtraCharts.ChartControl = GraphForm.GRA_Data
                If Not AnimationRedraw Then
                    Graph.Series.Clear()
                    GraphForm.RemoveSeriesNotShownLabel()
                End If

                ' The data check runs only on a full build, so during a redraw no message label is
                ' created.
                Dim SeriesCheckAlert As String = ""
                If Not AnimationRedraw Then
                    SeriesCheckAlert = ValidateSeriesData()
                Else
                    SeriesCheckAlert = ""
                End If
                If Not String.IsNullOrEmpty(SeriesCheckAlert) Then
                    Dim DisplayLabel As New System.Windows.Forms.Label
                    ' If some plotted series still has a solution, the label lists the hidden
                    ' series; otherwise the whole graph is reported as unsolvable.
                    If AnyPlottedSeriesHasSolution() Then
                        DisplayLabel.Text = "The following series are not displayed, as they have no solution:" & vbCrLf & SeriesCheckAlert
                    Else
                        DisplayLabel.Text = "The specified graph has no solution for any of the selected objects. No graph can be displayed."
                    End If

                    ' The label gets GraphForm's mouse handlers so the user can interact with it
                    ' through LabelMouseDown, LabelMouseUp and LabelMouseMove.
                    AddHandler DisplayLabel.MouseDown, AddressOf GraphForm.LabelMouseDown
                    AddHandler DisplayLabel.MouseUp, AddressOf GraphForm.LabelMouseUp
                    AddHandler DisplayLabel.MouseMove, AddressOf GraphForm.LabelMouseMove

                    DisplayLabel.Font = New System.Drawing.Font(DisplayLabel.Font.FontFamily, 10, Drawing.FontStyle.Bold)
                    DisplayLabel.ForeColor = System.Drawing.Color.Red
                    DisplayLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                    DisplayLabel.AutoSize = True
                    Graph.Controls.Add(DisplayLabel)
                    DisplayLabel.BringToFront()

                    ' In a multi-graph layout the label is offset from the chart's left edge by
                    ' its own width, 25 pixels down; otherwise it is centred horizontally at y =
                    ' 150, e.g. x = 400/2 − 200/2 = 100 for a 400-wide chart and a 200-wide label.
                    If MultiGraph Then
                        DisplayLabel.Location = New System.Drawing.Point(Graph.Left + DisplayLabel.Width, Graph.Top + 25)
                    Else
                        DisplayLabel.Location = New Point(CInt(Graph.Width / 2 - DisplayLabel.Width / 2), 150)
                    End If
                End If


                Dim SecondAxisSeries As New List(Of DevExpress.XtraCharts.Series)
                Dim Srs As New List(Of DevExpress.XtraCharts.Series)
                For Each S As AFTSeries In Series
                    If Not S.PlotSeries Then Continue For
                    Dim ChartSrs As DevExpress.XtraCharts.Series = Nothing
                    ' In redraw mode a chart series is reused only if its ArgumentDataMember
                    ' equals the key written below for the same name, units and scenario; series
                    ' without ParameterInfo or without a match get no chart series and are
                    ' skipped.
                    If AnimationRedraw Then
                        For Each ChartSeries As DevExpress.XtraCharts.Series In Graph.Series
                            If S.ParameterInfo IsNot Nothing AndAlso ChartSeries.ArgumentDataMember = S.Name & AddParen(S.ParameterInfo.YUnits, False) & "|" & S.ScenarioIndex Then
                                ChartSrs = ChartSeries
                                ChartSrs.Points.Clear()
                                Exit For
                            End If
                        Next
                    Else
                        ChartSrs = FORMGraph.GraphSeriesSwiftNew()
                    End If
                    If ChartSrs Is Nothing Then Continue For

                    Try
                        ' Thins long series. With 25,000 points and GraphMaxTotalPoints = 10,000,
                        ' DataStep = Floor(2.5) + 1 = 3, so indices 0, 3, 6 and so on are plotted,
                        ' about 8,334 points. A count equal to the limit keeps step 1.
                        Dim DataStep As Integer = 1
                        If S.XData.Count > GraphMaxTotalPoints Then
                            DataStep = CInt(Math.Floor(S.XData.Count / GraphMaxTotalPoints) + 1)
                        End If
                        If DataStep < 1 Then DataStep = 1
                        If DataStep > 1 Then
                            ' AnySkipped and MaxNumSkipped are shared across all series; this
                            ' method only raises them and never resets them.
                            AnySkipped = True
                            If MaxNumSkipped < DataStep Then MaxNumSkipped = DataStep
                        End If
                        Dim bSeriesHasValidPoint As Boolean = False
                        For i As Integer = 0 To S.XData.Count - 1
                            If i Mod DataStep <> 0 Then Continue For
                            ' Single.Equals treats NaN as equal to NaN, so these tests are True
                            ' for any real number. Only sampled indices are checked, and a series
                            ' is hidden when every sampled X and Y is NaN.
                            If Not S.XData(i).Equals(Single.NaN) Then bSeriesHasValidPoint = True
                            If Not S.YData(i).Equals(Single.NaN) Then bSeriesHasValidPoint = True
                            FORMGraph.GraphSeriesAddPoint(ChartSrs, S.XData(i), S.YData(i), True)
                        Next
                        If Not bSeriesHasValidPoint Then ChartSrs.Visible = False

                    Catch ex As Exception
                        WriteLog(ex)
                    End Try

                    ' Naming runs even if adding points threw, so a series with partial points is
                    ' still named and plotted.
                    ChartSrs.Name = S.Name
                    ChartSrs.LegendText = S.Name
                    ChartSrs.Tag = S.Name

                    If S.ParameterInfo IsNot Nothing Then
                        ' This key (name, units from AddParen, "|", scenario index) is what later
                        ' redraw calls search for, so both places must build it identically.
                        ChartSrs.ArgumentDataMember = ChartSrs.Tag & AddParen(S.ParameterInfo.YUnits, False) & "|" & S.ScenarioIndex
                    End If
                    If S.IsDesignAlertSeries Then ChartSrs.DataSource = "DA"
                    Srs.Add(ChartSrs)

                    ' Series for the second Y axis are collected here and attached after all
                    ' series are in the chart.
                    If S.DisplayAxis = 2 Then SecondAxisSeries.Add(ChartSrs)
                Next

                If GraphInstruction.GraphType = GraphTypeEnum.PumpVsSystemCurve Then
                    ' Assumes every PumpVsSystemCurve instruction is an
                    ' RENVEVIAGraphInstruction_PumpvSystem.
                    Dim CastInstruction = DirectCast(GraphInstruction, AFTGraphInstruction_PumpvSystem)
                    ' For every pump-versus-system type except InterstageBleed, the series from
                    ' FinalizeSeries are added after the regular ones. Each point whose first
                    ' value is nonzero is recorded in PFARecords with that series' index in Srs,
                    ' which becomes its index in Graph.Series once Srs is added to the cleared
                    ' chart.
                    If Not CastInstruction.PumpSysCurveType = AFTGraphInstruction_PumpvSystem.PumpSystemCurveTypeEnum.InterstageBleed Then
                        Dim TempSeriesList As List(Of DevExpress.XtraCharts.Series)
                        TempSeriesList = CastInstruction.AORPORProc.FinalizeSeries(CastInstruction.PumpCurveSetByTag)

                        ' PFARecords is cleared first so it only holds points from this build.
                        GraphForm.PFARecords.Clear()
                        For Each TempSeries As DevExpress.XtraCharts.Series In TempSeriesList
                            Srs.Add(TempSeries)
                            For n As Integer = 0 To TempSeries.Points.Count - 1
                                If Not TempSeries.Points(n).Values(0) = 0 Then
                                    GraphForm.PFARecords.Add(New Graph_UC.SeriesAndPointIndex(Srs.Count - 1, n, TempSeries.Points(n).Values(0)))
                                End If
                            Next
                        Next
                    End If
                End If
                If Not AnimationRedraw Then
                    Graph.Series.AddRange(Srs.ToArray)
                End If

                ' One secondary Y axis, obtained from FORMGraph.GraphAxisY2AddSwift, is shared by
                ' every axis-2 series; the cast requires each of them to use a
                ' SwiftPlotSeriesView.
                If SecondAxisSeries.Count > 0 And Not AnimationRedraw Then
                    Dim sa As DevExpress.XtraCharts.SwiftPlotDiagramSecondaryAxisY = FORMGraph.GraphAxisY2AddSwift()
                    For Each sers As DevExpress.XtraCharts.Series In SecondAxisSeries
                        DirectCast(sers.View, DevExpress.XtraCharts.SwiftPlotSeriesView).AxisY = sa
                    Next
                End If

                If Not AnimationRedraw Then
                    Graph.Name = Title
                    GraphForm.GraphHeader.Text = Title
                    GraphForm.GraphAxisX.Title.Text = XTitle
                    GraphForm.GraphAxisY.Title.Text = YTitles(0)
                    If YTitles.Count > 1 Then
                        GraphForm.GraphAxisY2.Title.Text = YTitles(1)
                    End If
                    ' For profile graphs, JunctionLabels is replaced by a new list holding the
                    ' values of JunctionLabelInfo, in that dictionary's enumeration order.
                    If GraphInstruction.GraphType = GraphTypeEnum.Profile Then
                        GraphForm.JunctionLabels = New List(Of JunctionLabelData)
                        For Each Key As JunctionLabelData In JunctionLabelInfo.Values
                            GraphForm.JunctionLabels.Add(Key)
                        Next
                    End If
                End If

            Catch ex As Exception
                WriteLog(ex)
            Finally
            End Try

        End Sub

        ''' <summary>
        ''' Does the same build as the Graph_UC overload directly on a ChartControl. It shows no
        ''' alert label and records no PFARecords. It makes or reuses its own secondary axis, and it
        ''' writes the titles on every call, including redraws.
        ''' </summary>
        Friend Sub Plot(ByRef Graph As DevExpress.XtraCharts.ChartControl, Optional AnimationRedraw As Boolean = False)
            Try
                ReorderDesignAlertSeries()
                If GraphInstruction.GraphType = GraphTypeEnum.PumpVsSystemCurve And EnableMisaVoFeatures Then
                    ReorderPvSSeries()
                End If
                If Not AnimationRedraw Then Graph.Series.Clear()

                Dim SeriesCheckAlert As String = ""
                If Not AnimationRedraw Then
                    SeriesCheckAlert = ValidateSeriesData()
                Else
                    SeriesCheckAlert = ""
                End If

                If Not String.IsNullOrEmpty(SeriesCheckAlert) Then
                End If

                Dim SecondAxisSeries As New List(Of DevExpress.XtraCharts.Series)
                Dim Srs As New List(Of DevExpress.XtraCharts.Series)
                For Each S As AFTSeries In Series
                    If Not S.PlotSeries Then Continue For
                    Dim ChartSrs As DevExpress.XtraCharts.Series = Nothing
                    If AnimationRedraw Then
                        For Each ChartSeries As DevExpress.XtraCharts.Series In Graph.Series
                            ' Redraw matching uses the same key format as the full build below.
                            If ChartSeries.ArgumentDataMember = S.Name & AddParen(S.ParameterInfo.YUnits, False) & "|" & S.ScenarioIndex Then
                                ChartSrs = ChartSeries
                                ChartSrs.Points.Clear()
                                Exit For
                            End If
                        Next
                    Else
                        ChartSrs = FORMGraph.GraphSeriesSwiftNew()
                    End If
                    If ChartSrs Is Nothing Then Continue For

                    Try
                        Dim DataStep As Integer = 1
                        If S.XData.Count > GraphMaxTotalPoints Then
                            DataStep = CInt(Math.Floor(S.XData.Count / GraphMaxTotalPoints) + 1)
                        End If
                        If DataStep < 1 Then DataStep = 1
                        If DataStep > 1 Then
                            AnySkipped = True
                            If MaxNumSkipped < DataStep Then MaxNumSkipped = DataStep
                        End If

                        Dim bSeriesHasValidPoint As Boolean = False
                        For i As Integer = 0 To S.XData.Count - 1
                            If i Mod DataStep <> 0 Then Continue For
                            If Not S.XData(i).Equals(Single.NaN) Then bSeriesHasValidPoint = True
                            If Not S.YData(i).Equals(Single.NaN) Then bSeriesHasValidPoint = True
                            FORMGraph.GraphSeriesAddPoint(ChartSrs, S.XData(i), S.YData(i), True)
                        Next
                        If Not bSeriesHasValidPoint Then ChartSrs.Visible = False
                    Catch ex As Exception
                        WriteLog(ex)
                    End Try
                    ChartSrs.Name = S.Name
                    ChartSrs.LegendText = S.Name
                    ChartSrs.Tag = S.Name
                    If S.ParameterInfo IsNot Nothing Then
                        ChartSrs.ArgumentDataMember = ChartSrs.Tag & AddParen(S.ParameterInfo.YUnits, False) & "|" & S.ScenarioIndex
                    End If
                    If S.IsDesignAlertSeries Then ChartSrs.DataSource = "DA"
                    Srs.Add(ChartSrs)

                    If S.DisplayAxis = 2 Then SecondAxisSeries.Add(ChartSrs)
                Next

                If Not AnimationRedraw Then Graph.Series.AddRange(Srs.ToArray)

                ' Reuses the first existing secondary Y axis or creates one named "YAxis2" with
                ' zero side margins; if this throws, sa stays Nothing and the axis-2 series get
                ' Nothing as their Y axis.
                If SecondAxisSeries.Count > 0 And Not AnimationRedraw Then
                    Dim sa As DevExpress.XtraCharts.SwiftPlotDiagramSecondaryAxisY = Nothing
                    Try
                        If CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then
                            sa = New DevExpress.XtraCharts.SwiftPlotDiagramSecondaryAxisY("YAxis2")
                            sa.WholeRange.SideMarginsValue = 0
                            CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Add(sa)
                        Else
                            sa = CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Item(0)
                        End If

                    Catch ex As Exception
                    End Try

                    Try
                        For Each sers As DevExpress.XtraCharts.Series In SecondAxisSeries
                            DirectCast(sers.View, DevExpress.XtraCharts.SwiftPlotSeriesView).AxisY = sa
                        Next
                    Finally
                    End Try

                End If

                Graph.Name = Title
                ' The chart title is kept in Titles(0), so one is created on the first plot.
                If Graph.Titles.Count = 0 Then
                    Graph.Titles.Add(New DevExpress.XtraCharts.ChartTitle)
                End If

                Graph.Titles(0).Text = Title
                CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).AxisX.Title.Text = XTitle
                CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).AxisY.Title.Text = YTitles(0)

                ' With a single Y title, every secondary axis is removed; with two, the second
                ' title goes on the first secondary axis.
                If YTitles.Count > 1 Then
                    CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Item(0).Title.Text = YTitles(1)
                Else
                    CType(Graph.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).SecondaryAxesY.Clear()
                End If

            Catch ex As Exception
                WriteLog(ex)
            Finally

            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Holds series that never change (StaticSeries) apart from series that change per time step,
    ''' and rebuilds the base class's Series for each frame before calling the Graph_UC Plot.
    ''' </summary>
    Friend Class RENVEVIAAnimatedGraphData
        Inherits AFTGraphData

        ''' <summary>
        ''' Added only when the base frame is plotted; later frames refill existing chart series and
        ''' do not need them again.
        ''' </summary>
        Friend StaticSeries As New List(Of AFTSeries)
        ''' <summary>
        ''' Maps a time step to the series shown at that step; any non-negative step passed to Plot
        ''' must be a key here, or the lookup throws.
        ''' </summary>
        Friend SeriesByTimestep As New Dictionary(Of Integer, List(Of AFTSeries))
        Friend ParameterInfo As AFTGraphParameterInfo

        ''' <summary>
        ''' Groups Series by scenario, then by ParameterID. Within each parameter, plain series come
        ''' before those whose names contain "Max", "Min" or "Steady-State", and design-alert series
        ''' come last. Pass 0 creates the scenario groups, pass 1 adds plain non-alert series, and
        ''' pass 2 adds the Max/Min/Steady-State ones and collects alerts.
        ''' </summary>
        Private Sub ReoderAnimationSeries()
            Dim TempSeries As New Dictionary(Of String, Dictionary(Of Integer, List(Of AFTSeries)))
            Dim DesignAlertSeries As New List(Of AFTSeries)
            For i = 0 To 2
                For Each S As AFTSeries In Series
                    Dim Scenario As String = ""
                    ' Assumes the instruction is an RENVEVIAGraphInstruction_Standard. More than
                    ' one scenario means names carry a scenario prefix.
                    If DirectCast(GraphInstruction, AFTGraphInstruction_Standard).TimeStepRangeByScenario.Count > 1 Then
                        ' Takes the name up to two characters before the last "-" outside
                        ' "Steady-State", so "Case A - Flow" gives "Case A". Names must contain
                        ' such a "-" here. Without one, the length is negative and Substring throws.
                        Scenario = S.Name.Substring(0, S.Name.Replace("Steady-State", "Steady State").LastIndexOf("-") - 1)
                    Else
                        ' With one scenario, every series shares this single key, so grouping is
                        ' by parameter only.
                        Scenario = "OnlyScenario"
                    End If
                    If i = 0 Then
                        If Not TempSeries.ContainsKey(Scenario) Then
                            TempSeries.Add(Scenario, New Dictionary(Of Integer, List(Of AFTSeries)))
                        End If
                    ElseIf i = 1 Then
                        If Not S.Name.Contains("Max") AndAlso
                           Not S.Name.Contains("Min") AndAlso
                           Not S.Name.Contains("Steady-State") Then

                            'skips DA series on first pass
                            If Not S.IsDesignAlertSeries Then
                                If Not TempSeries(Scenario).ContainsKey(S.ParameterInfo.ParameterID) Then
                                    TempSeries(Scenario).Add(S.ParameterInfo.ParameterID, New List(Of AFTSeries))
                                End If
                                TempSeries(Scenario)(S.ParameterInfo.ParameterID).Add(S)
                            End If
                        End If
                    ElseIf i = 2 Then
                        If Not S.IsDesignAlertSeries Then
                            If S.Name.Contains("Max") Or S.Name.Contains("Min") Or S.Name.Contains("Steady-State") Then
                                If Not TempSeries(Scenario).ContainsKey(S.ParameterInfo.ParameterID) Then
                                    TempSeries(Scenario).Add(S.ParameterInfo.ParameterID, New List(Of AFTSeries))
                                End If
                                TempSeries(Scenario)(S.ParameterInfo.ParameterID).Add(S)
                            End If
                        Else
                            DesignAlertSeries.Add(S)
                        End If
                    End If
                Next
            Next

            ' Flattens the groups in the dictionaries' enumeration order, then appends the design
            ' alerts in their original order.
            Dim SeriesList As New List(Of AFTSeries)
            For Each Scenario As String In TempSeries.Keys
                For Each Param As Integer In TempSeries(Scenario).Keys
                    For Each S As AFTSeries In TempSeries(Scenario)(Param)
                        SeriesList.Add(S)
                    Next
                Next
            Next
            'Now add ther design alerts
            For Each S As AFTSeries In DesignAlertSeries
                SeriesList.Add(S)
            Next

            Series = SeriesList
        End Sub

        ''' <summary>
        ''' Time step 0 is the base frame: unless AnimationOverrride is set, it plots the static
        ''' series plus that step's series as a full build. Any other step, or step 0 with the
        ''' override, plots only that step's series as a redraw into the chart series built earlier.
        ''' A negative step adds no per-step series.
        ''' </summary>
        Friend Overloads Sub Plot(GraphForm As Graph_UC, TimeStep As Integer, Optional AnimationOverrride As Boolean = False)
            Dim BaseGraph As Boolean = TimeStep = 0
            If AnimationOverrride Then BaseGraph = False

            Series.Clear()
            If BaseGraph Then
                Series.AddRange(StaticSeries)
            End If
            If Not TimeStep < 0 Then
                Series.AddRange(SeriesByTimestep(TimeStep))
            End If

            ' Reordering runs on the combined list so static and per-step series are grouped
            ' together.
            ReoderAnimationSeries()

            ' Passing Not BaseGraph as AnimationRedraw means only the base frame clears and
            ' rebuilds the chart; without a prior base frame, later frames find no chart series to
            ' refill.
            Plot(GraphForm, Not BaseGraph, False)
        End Sub

    End Class
#End Region

End Module
