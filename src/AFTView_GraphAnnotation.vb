' Pushes stored graph settings onto a DevExpress swift-plot chart that sits as an annotation in
' the workspace diagram, and handles that annotation's visibility, replot button, context menu and
' zoom. ApplyProperties is the central step. It copies titles, fonts, colors and fixed axis ranges
' from GraphAnnotationData to the chart, and keeps the per-series style list the same length as
' the chart's series before styling each series from it. The menu and replot button change
' GraphAnnotationData or regenerate the graph, and quick formatting calls ApplyProperties again
' afterwards. Option Compare Text makes the = and Select Case string comparisons here
' case-insensitive, including the "N/A" checks and the menu-text matching.
Option Compare Text

Imports DevExpress.XtraCharts
Imports CodeBase.ComponentData.GraphAnnotation
Imports CodeBase.Common_Mod

Partial Module Graphics

    Partial Friend Class AFTView_GraphAnnotation
        Inherits AFTView_Annotation

#Region " Members "

#End Region

#Region " Methods "

        ''' <summary>
        ''' Applies GraphAnnotationData to the chart and, in the "N/A" cases, copies chart text back
        ''' into GraphAnnotationData. Title and replot-button settings are applied even when the
        ''' chart has no diagram, because they come before the early return.
        ''' </summary>
        Friend Sub ApplyProperties()

            Dim GraphWS As SwiftPlotDiagram
            ' A diagram of another type makes CType throw, while a missing diagram gives Nothing,
            ' which the check below stops on.
            GraphWS = CType(Chart.Diagram, SwiftPlotDiagram)

            ''Title
            If Chart.Titles.Count > 0 Then

                Chart.Titles.Item(0).Visibility = If(GraphAnnotationData.TitleShow, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                Chart.Titles.Item(0).Font = GraphAnnotationData.TitleFont
                Chart.Titles.Item(0).TextColor = GraphAnnotationData.TextColor

                ' "N/A" acts as a marker for "not yet captured". The first apply adopts the
                ' chart's current title into the data, and later applies push the stored title
                ' onto the chart.
                If GraphAnnotationData.Title = "N/A" Then
                    GraphAnnotationData.Title = Chart.Titles.Item(0).Text
                Else
                    Chart.Titles.Item(0).Text = GraphAnnotationData.Title
                End If

            End If

            ''Displaying of replot button
            If GraphAnnotationData.ReplotAfterRun Then
                ' This only hides the button. ShowAnnotation decides when it appears again.
                Button.Visible = False
            End If

            If GraphWS Is Nothing Then Return

            If GraphWS.AxisX IsNot Nothing Then

                ''X axis

                GraphWS.AxisX.Title.Visibility = If(GraphAnnotationData.XTitleShow, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                GraphWS.AxisX.Title.Font = GraphAnnotationData.AxisTitleFont
                GraphWS.AxisX.Title.TextColor = GraphAnnotationData.TextColor

                If GraphAnnotationData.XTitle = "N/A" Then
                    GraphAnnotationData.XTitle = GraphWS.AxisX.Title.Text
                Else
                    GraphWS.AxisX.Title.Text = GraphAnnotationData.XTitle
                End If

                ' Auto is switched off so the range stays at the stored minimum and maximum
                ' instead of rescaling to the plotted data. The same pattern is repeated for both
                ' Y axes.
                GraphWS.AxisX.WholeRange.Auto = False
                GraphWS.AxisX.WholeRange.MinValue = GraphAnnotationData.XMinimum
                GraphWS.AxisX.WholeRange.MaxValue = GraphAnnotationData.XMaximum

            End If

            If GraphWS.AxisY IsNot Nothing Then

                ''Left hand Y axis

                GraphWS.AxisY.Title.Visibility = If(GraphAnnotationData.Y1TitleShow, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                GraphWS.AxisY.Title.Font = GraphAnnotationData.AxisTitleFont
                GraphWS.AxisY.Title.TextColor = GraphAnnotationData.TextColor

                If GraphAnnotationData.Y1Title = "N/A" Then
                    GraphAnnotationData.Y1Title = GraphWS.AxisY.Title.Text
                Else
                    GraphWS.AxisY.Title.Text = GraphAnnotationData.Y1Title
                End If

                GraphWS.AxisY.WholeRange.Auto = False
                GraphWS.AxisY.WholeRange.MinValue = GraphAnnotationData.Y1Minimum
                GraphWS.AxisY.WholeRange.MaxValue = GraphAnnotationData.Y1Maximum

            End If

            ' Only the first secondary Y axis is styled. Any further secondary axes keep their own
            ' settings.
            If GraphWS.SecondaryAxesY.Count > 0 Then

                ''Right hand Y axis

                GraphWS.SecondaryAxesY.Item(0).Title.Visibility = If(GraphAnnotationData.Y2TitleShow, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                GraphWS.SecondaryAxesY.Item(0).Title.Font = GraphAnnotationData.AxisTitleFont
                GraphWS.SecondaryAxesY.Item(0).Title.TextColor = GraphAnnotationData.TextColor

                If GraphAnnotationData.Y2Title = "N/A" Then
                    GraphAnnotationData.Y2Title = GraphWS.SecondaryAxesY.Item(0).Title.Text
                Else
                    GraphWS.SecondaryAxesY.Item(0).Title.Text = GraphAnnotationData.Y2Title
                End If

                GraphWS.SecondaryAxesY.Item(0).WholeRange.Auto = False
                GraphWS.SecondaryAxesY.Item(0).WholeRange.MinValue = GraphAnnotationData.Y2Minimum
                GraphWS.SecondaryAxesY.Item(0).WholeRange.MaxValue = GraphAnnotationData.Y2Maximum

            End If

            ' The style list is matched to the series count so the styling loop below can index it
            ' by series position without running past either end.
            If chart.Series.Count <> GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count Then

                If chart.Series.Count > GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count Then

                    ' Example: with 3 series and 1 stored style, two entries are added. The entry
                    ' that makes the count 2 takes its title from series 1, and the one that makes
                    ' it 3 takes its title from series 2.
                    Do Until chart.Series.Count = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count

                        GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Add(New GraphAnnotation.SeriesStyle)

                        With GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count - 1)

                            ' The new count, not the index, is passed to GetNextSeriesColor, so
                            ' the second entry asks for color 2.
                            .Color = GraphAnnotationData.GetNextSeriesColor(GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count)
                            .Thickness = 2
                            .DashStyle = DevExpress.XtraCharts.DashStyle.Solid
                            .Title = chart.Series.Item(GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count - 1).Name

                        End With

                    Loop

                Else

                    ' Styles are removed from the end, so the styles of the remaining
                    ' lower-indexed series are kept. For example, 5 stored styles with 3 series
                    ' leaves entries 0 to 2.
                    Do Until chart.Series.Count = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count
                        GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.RemoveAt(GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex.Count - 1)
                    Loop

                End If

            End If

            ' Each series view must be a SwiftPlotSeriesView, or the cast below throws.
            For SeriesIndex As Integer = 0 To chart.Series.Count - 1

                Dim View As SwiftPlotSeriesView = CType(chart.Series.Item(SeriesIndex).View, SwiftPlotSeriesView)

                View.Color = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(SeriesIndex).Color
                View.LineStyle.Thickness = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(SeriesIndex).Thickness
                View.LineStyle.DashStyle = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(SeriesIndex).DashStyle

                ' A blank stored title leaves the series' existing legend text in place.
                If GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(SeriesIndex).Title <> "" Then
                    Chart.Series.Item(SeriesIndex).LegendText = GraphAnnotationData.PreviouslyUsedStyleBySeriesIndex(SeriesIndex).Title
                End If

            Next

            ''Legend
            Chart.Legend.Visibility = If(GraphAnnotationData.LegendShow, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)

            ''Crosshair
            Chart.CrosshairEnabled = If(GraphAnnotationData.ShowCrosshair, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)

        End Sub

        ''' <summary>
        ''' Hides the whole annotation together with the chart, the undefined icon and the replot
        ''' button.
        ''' </summary>
        Friend Sub HideAnnotation()

            Visible = False
            Chart.Visible = False
            UndefinedIcon.Visible = False
            Button.Visible = False

        End Sub

        Friend Sub ShowAnnotation()

            ' While workspace nodes are loading, nothing is shown, and the annotation keeps its
            ' current visibility.
            If FORMMDI.WorkspaceLayers.NodesLoading Then Exit Sub

            Visible = True
            Chart.Visible = True

            ' A chart with no series shows the undefined icon in its place.
            If Chart.Series.Count = 0 Then
                UndefinedIcon.Visible = True
            End If

            ' The replot button appears only when both conditions hold. ApplyProperties can hide
            ' it again when ReplotAfterRun is set.
            If Chart.Series.Count = 0 And GraphAnnotationData.ReplotAfterRun Then
                Button.Visible = True
            End If

        End Sub

        ''' <summary>
        ''' Turns the main controls, both toolbars and activation of the six primary docked windows
        ''' on or off together. This keeps the user from switching windows while a graph is being
        ''' generated.
        ''' </summary>
        Private Sub EnableDisableInterface(ByVal State As Boolean)
            FORMMDIControls.Enabled = State
            FORMWorkspace.DockPanel1.Enabled = State
            AFTBarEnable(FORMMDI.ts_Main, State)
            AFTBarEnable(FORMMDI.tsb_Common, State)
            Dim BoolInput As DevExpress.Utils.DefaultBoolean = If(State, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
            ' Each GetDocument call expects that window's document to exist in DockLayer.
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.GRAPH_RESULTS_WINDOW).Properties.AllowActivate = BoolInput
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.MODEL_DATA_WINDOW).Properties.AllowActivate = BoolInput
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.OUTPUT_WINDOW).Properties.AllowActivate = BoolInput
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.VISUAL_REPORT_WINDOW).Properties.AllowActivate = BoolInput
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.WORKSPACE_WINDOW).Properties.AllowActivate = BoolInput
            FORMMDI.DockLayer.GetDocument(GlobalDeclarations.PrimaryWindowEnum.SIZING_WINDOW).Properties.AllowActivate = BoolInput
        End Sub

        ''' <summary>
        ''' Regenerates the graph only when output exists and a graph definition is set, checked in
        ''' that order. Each failed check shows its own message instead.
        ''' </summary>
        Private Sub Button_Click(sender As Object, e As EventArgs) Handles Button.Click
            If Not OutputData.IsThereOutput Then
                ShowMessage("There is no Output. Run the model to plot the graph.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf GraphInstruction Is Nothing Then
                ShowMessage("The Graph has not been configured. Select a graph definition.", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' ReplotInitiated is set before the interface is locked and generation starts.
                ReplotInitiated = True
                Cursor.Current = Cursors.WaitCursor
                EnableDisableInterface(False)
                ' Makes this annotation the only selection when it is not already selected, before
                ' GenerateGraph runs.
                If (FORMWorkspace.DiagramWS.Selection.Contains(Me) = False) Then
                    SelectJustMe()
                End If
                ' The Finally block restores the cursor and re-enables the interface even if
                ' GenerateGraph throws.
                Try
                    GenerateGraph()
                Finally
                    Cursor.Current = Cursors.Default
                    EnableDisableInterface(True)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Actions are chosen by the clicked item's visible text. Renaming a menu item without
        ''' changing the matching Case leaves that item doing nothing.
        ''' </summary>
        Private Sub Menu_ItemClicked(sender As Object, e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles Menu.ItemClicked
            Select Case e.ClickedItem.Text
                Case "Copy X-Y Data"
                    ' Copies the chart's X-Y data to the clipboard as tab-separated text.
                    My.Computer.Clipboard.SetText(CStr(CopyGraphDataToStr(Chart, Nothing, vbTab)))
                Case "Generate in Graph Results"
                    SelectJustMe()
                    ' Generating is true only while GenerateNewGraph runs for this annotation.
                    Generating = True
                    FORMGraphData.GenerateNewGraph(False)
                    Generating = False
                Case "Load from Graph List Item"
                    ' This item takes no action here.
                    Exit Sub
                Case "Quick Formatting..."
                    Dim FORMgraphformat As New GraphFormatSeries_Form()
                    FORMgraphformat.StartPosition = System.Windows.Forms.FormStartPosition.Manual
                    FORMgraphformat.Location = Cursor.Position
                    FORMgraphformat.SetSeries(Chart, GraphAnnotationData)
                    FORMgraphformat.ShowDialog()
                    FORMgraphformat.Dispose()
                    ' The dialog has already edited GraphAnnotationData through SetSeries, so
                    ' ApplyProperties re-pushes the edited settings onto the chart.
                    ApplyProperties()
                Case "Reset to Default Scaling"
                    ' Only flags are set here. The rescale happens wherever ResetUserScale and
                    ' RefreshGraph are read.
                    GraphAnnotationData.ResetUserScale = True
                    RefreshGraph = True
                Case "Save as Graph List Item"
                    Dim ReturnName As String
                    ' menuSave runs only when menuNew returns a non-empty name.
                    ReturnName = FORMMDI.GraphList.menuNew("", "")
                    If Not String.IsNullOrEmpty(ReturnName) Then
                        FORMMDI.GraphList.menuSave()
                    End If
            End Select
        End Sub

        Private Enum MenuItem
            CopyXY
            GenerateInGraphResults
            LoadFromGLI
            QuickFormat
            ResetScaling
            SaveAsGLI
        End Enum

        ''' <summary>
        ''' Finds the graph-list node whose name equals the clicked item's text, loads its Graph_Cls
        ''' properties into the graph data form, and then generates. The node's Tag must be a
        ''' Graph_Cls, or the cast throws.
        ''' </summary>
        Private Sub LoadGraphListItem(sender As System.Windows.Forms.ToolStripItem, e As EventArgs)
            FORMGraphData.GraphParamsLoad(CType(FORMMDI.GraphList.GetGLINodeByName(sender.Text).Tag, Graph_Cls).GetProperties())
            FORMGraphData.GenerateNewGraph(True)
            ShowGraphDefinitionUI()
        End Sub

        Private Sub Chart_MouseWheel(sender As Object, e As MouseEventArgs) Handles Chart.MouseWheel

            ' The chart is sized to the annotation less a 40-pixel margin and the padding, scaled
            ' by the zoom level. Example: width 500, right padding 10 and DocScale 1.5 give (500 -
            ' 40 - 10) × 1.5 = 675.
            Chart.Size = New Size(CInt(Math.Floor((Width - 40 - Padding.Right) * FORMWorkspace.DiagramWS.DocScale)), CInt(Math.Floor((Height - 40 - Padding.Bottom) * FORMWorkspace.DiagramWS.DocScale)))

        End Sub

#End Region

        ''' <summary>
        ''' Converts the chart's edges to document coordinates by adding the scroll offsets and
        ''' dividing by DocScale. It then hides the chart, icon and button when any edge lies
        ''' outside the annotation's own bounds.
        ''' </summary>
        Private Sub Chart_Paint(sender As Object, e As PaintEventArgs) Handles Chart.Paint

            Dim Scale As Single = FORMWorkspace.DiagramWS.DocScale
            Dim ScrollBarLeft As Integer = FORMWorkspace.DiagramWS.HorizontalScrollBar.Value
            Dim ScrollBarTop As Integer = FORMWorkspace.DiagramWS.VerticalScrollBar.Value

            ' Example: Chart.Top 100, vertical scroll 50 and scale 2 give (100 + 50) / 2 = 75.
            ' With an annotation Top of 80, 75 < 80, so the chart is hidden. CInt rounds halves to
            ' even.
            Dim ChartTop As Integer = CInt((Chart.Top + ScrollBarTop) / Scale)
            Dim ChartBottom As Integer = CInt((Chart.Bottom + ScrollBarTop) / Scale)

            Dim ChartLeft As Integer = CInt((Chart.Left + ScrollBarLeft) / Scale)
            Dim ChartRight As Integer = CInt((Chart.Right + ScrollBarLeft) / Scale)

            If (ChartTop < Top) Or (ChartLeft < Left) Or (ChartRight > Right) Or (ChartBottom > Bottom) Then
                Chart.Visible = False
                UndefinedIcon.Visible = False
                Button.Visible = False
            End If


        End Sub

    End Class

    ''' <summary>
    ''' Zero here means no type, so AbsValue through MinValues run from 1 to 4, one above the
    ''' matching names in PipeAnimationTypeEnum.
    ''' </summary>
    Friend Enum AnimDataTypeEnum
        NoType = 0
        AbsValue = 1
        RelChange = 2
        MaxValues = 3
        MinValues = 4
    End Enum

    Friend Enum HelpButtonType
        Dialog = 0
        Website = 1
    End Enum

    Friend Enum PipeAnimationTypeEnum
        Absolute = 0
        Relative = 1
        Maximum = 2
        Minimum = 3
    End Enum

    ''' <summary>
    ''' Being a Structure, assigning it copies all four fields rather than sharing one instance.
    ''' </summary>
    Friend Structure PipeProfileParameterInfo
        Public Description As String
        Public ID As Integer
        Public InletPipeOutputType As Integer
        Public OutletPipeOutputType As Integer
    End Structure

    Friend Enum VRModeEnum
        ModeInput = 0
        ModeSteadyOutput = 1
        ModeTransientOutput = 2
        ModeAnimate = 3
    End Enum

End Module
