' Hosts one Graph_UC either directly on this control or inside a DevExpress dock panel, and lines
' up a set of stacked charts so they share the focused chart's X range, display settings and plot
' width. SetGraphLocation and AddMainGraph decide where Graph sits, and once SetGraphLocation
' moves it into the dock panel the MultipleGraphs flag freezes that choice. Each resize calls
' FormatStackedGraphs on Graph, which walks the chart container three times: first to copy ranges,
' titles, fonts and toggles (the toggles through setGraph), then to measure plot edges in pixels,
' then to set heights and pad each chart to the common edges. Clicks and dock panel activation
' report Graph through GraphActive.
Imports System.ComponentModel

Friend Class GraphTilerGroup_UC

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub GraphTilerGraphUC_Load(sender As Object, e As EventArgs) Handles MyClass.Load

    End Sub

    ''' <summary>
    ''' Keeps the dock panel as wide as this control on each layout pass; any exception from the
    ''' assignment is discarded so layout carries on.
    ''' </summary>
    Private Sub GraphTilerMainUC_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
        Try
            DockPanel1.Width = Me.Width
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The chart this group hosts. AddMainGraph and SetGraphLocation use it without a check, while
    ''' the resize handler skips formatting while it is Nothing.
    ''' </summary>
    Friend Property Graph As Graph_UC


    ''' <summary>
    ''' Raised with Graph when the dock panel is clicked or the active dock panel changes.
    ''' </summary>
    Friend Event GraphActive(ByVal gr As Graph_UC)

    ''' <summary>
    ''' Latched True the first time SetGraphLocation moves Graph into the dock panel. Nothing in
    ''' this class resets it, so every later SetGraphLocation call leaves Graph where it is.
    ''' </summary>
    Private MultipleGraphs As Boolean

    ''' <summary>
    ''' Puts Graph into the dock panel with docking turned off and shows the panel; unlike
    ''' SetGraphLocation it leaves MultipleGraphs unchanged.
    ''' </summary>
    Public Sub AddMainGraph()
        DockPanel1.ControlContainer.Controls.Add(Graph)
        Graph.Dock = DockStyle.None
        Graph.BringToFront()
        DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
    End Sub

    Private Sub DockPanel1_Click(sender As Object, e As EventArgs) Handles DockPanel1.Click
        RaiseEvent GraphActive(Graph)
    End Sub

    Private Sub DockManager1_ActivePanelChanged(sender As Object, e As DevExpress.XtraBars.Docking.ActivePanelChangedEventArgs) Handles DockManager1.ActivePanelChanged
        ' Activation changes fired while the application is exiting are ignored, so no GraphActive
        ' listener runs during shutdown.
        If FORMMDI.ApplicationExiting Then
            Exit Sub
        End If

        RaiseEvent GraphActive(Graph)
    End Sub


    ''' <summary>
    ''' LoneGraph True parents Graph directly on this control and hides the dock panel. False moves
    ''' it into the dock panel and latches MultipleGraphs, after which the method does nothing.
    ''' </summary>
    Public Sub SetGraphLocation(LoneGraph As Boolean)

        If MultipleGraphs Then
            'do nothing
        ElseIf LoneGraph Then
            Me.Controls.Add(Graph)
            Graph.BringToFront()
            DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
        Else
            DockPanel1.ControlContainer.Controls.Add(Graph)
            Graph.BringToFront()
            DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            MultipleGraphs = True
        End If

    End Sub

    Private Sub GraphTilerGraphUC_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If Graph Is Nothing Then Exit Sub
        FormatStackedGraphs(Graph)
    End Sub

    ''' <summary>
    ''' Copies the focused chart's current X visual range to every other chart returned by its
    ''' GetGraphs, so zooming one chart zooms the whole stack; the focused chart itself is left as
    ''' it is.
    ''' </summary>
    Friend Sub ZoomStackedGraphs(FormatGraph As Graph_UC)

        Dim AxisMin As Double, AxisMax As Double
        AxisMin = FormatGraph.GraphAxisX.VisualRange.MinValue
        AxisMax = FormatGraph.GraphAxisX.VisualRange.MaxValue
        For Each gr In FormatGraph.GetGraphs
            If gr Is FormatGraph Then
                'nothing
            Else
                gr.GraphAxisX.VisualRange.MaxValue = AxisMax
                gr.GraphAxisX.VisualRange.MinValue = AxisMin

            End If

        Next


    End Sub

    ''' <summary>
    ''' Requires FormatGraph to have a parent, and this control's Parent to be a GraphTiler_UC,
    ''' because the header check casts it. The container holds either Graph_UC instances or Panels
    ''' nested three levels inside one, and each loop maps a Panel back to its owning Graph_UC that
    ''' way. The Fill-docked chart is the main one and the others are stacked charts; the stacked
    ''' chart at Top = 3 gets the title and sets the space above the plot.
    ''' </summary>
    Friend Sub FormatStackedGraphs(FormatGraph As Graph_UC)
        If FormatGraph Is Nothing Then Exit Sub
        If FormatGraph.Parent Is Nothing Then Exit Sub
        Dim gr As Graph_UC
        Dim axisMax As Double, axisMin As Double, axisVisMax As Double, axisVisMin As Double, gridSpace As Double
        Dim minorCount As Integer
        Dim TitleFont As Font
        Dim topLeft, bottomRight As DevExpress.XtraCharts.ControlCoordinates
        Dim topLeftPx As DevExpress.XtraCharts.ControlCoordinates, lastPt As DevExpress.XtraCharts.ControlCoordinates
        Dim FocusedGraphPlotTopLeft As DevExpress.XtraCharts.ControlCoordinates
        Dim FocusedGraphTop As Integer, HeaderHeight As Integer
        Dim showHeader As Boolean
        Dim graphParent As Control

        ' When FormatGraph sits in this group or in a dock container, its own pnlMultiGraph holds
        ' the stacked charts; otherwise the charts are its siblings in its parent.
        If (TypeOf (FormatGraph.Parent) Is GraphTilerGroup_UC) Or (TypeOf (FormatGraph.Parent) Is DevExpress.XtraBars.Docking.ControlContainer) Then
            graphParent = FormatGraph.pnlMultiGraph
        Else
            graphParent = FormatGraph.Parent
        End If
        On Error GoTo 0

        If graphParent Is Nothing Then Exit Sub
        If graphParent.Controls.Count > 0 Then
            ' First pass: set titles, padding and X ranges, hide the stacked charts' X axes, give
            ' every chart an equal height share and copy display settings from FormatGraph.
            For Each ct As Control In graphParent.Controls
                If TypeOf ct Is Graph_UC Then
                    gr = ct
                    gr.pnlMultiGraph.Padding = New Padding(0)
                ElseIf TypeOf ct Is Panel Then
                    gr = ct.Parent.Parent.Parent
                    gr.pnlMultiGraph.Padding = New Padding(3)
                End If
                If gr.Dock = DockStyle.Fill Then
                    gr.BringToFront()

                    ' A Fill chart alone in the container keeps its title with 20 px top padding;
                    ' when other charts are present its title is hidden and only the stacked chart
                    ' at Top = 3 shows one.
                    If graphParent.Controls.Count = 1 Then
                        TryCast(gr.GRA_Data.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.True
                        gr.GRA_Data.Padding.Top = 20
                        gr.pnlMultiGraph.Padding = New Padding(3)
                    Else
                        TryCast(gr.GRA_Data.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.False
                        gr.GRA_Data.Padding.Top = 0
                    End If

                    ' Any chart with a secondary Y axis title sets showHeader, which the second
                    ' pass uses to widen the right padding of a Fill chart that lacks one.
                    If gr.GraphAxisY2.Title.Text = "" Then
                    Else
                        showHeader = True
                    End If
                    gr.GRA_Data.Padding.Right = 20
                    gr.GRA_Data.Padding.Left = 20

                    ' These are read when the Fill chart is reached (the X ranges from the focused
                    ' chart) and then applied to stacked charts later in this loop. So a stacked
                    ' chart that comes before the Fill chart in Controls gets whatever values are
                    ' held at that point.
                    axisMax = FormatGraph.GraphAxisX.WholeRange.MaxValue
                    axisMin = FormatGraph.GraphAxisX.WholeRange.MinValue
                    axisVisMax = FormatGraph.GraphAxisX.VisualRange.MaxValue
                    axisVisMin = FormatGraph.GraphAxisX.VisualRange.MinValue
                    ' Grid spacing comes from the Fill chart itself, while the other values come
                    ' from FormatGraph.
                    gridSpace = gr.GraphAxisX.NumericScaleOptions.GridSpacing
                    minorCount = FormatGraph.GraphAxisX.MinorCount
                    TitleFont = FormatGraph.GraphAxisY.Title.Font
                    'CHANGE ALL GRAPHS TO BE THE SAME AS THE FOCUSED GRAPH
                    If FormatGraph Is gr Then
                        'nothing.
                    Else
                        gr.GraphAxisX.WholeRange.MaxValue = axisMax
                        gr.GraphAxisX.WholeRange.MinValue = axisMin
                        gr.GraphAxisX.VisualRange.MaxValue = axisVisMax
                        gr.GraphAxisX.VisualRange.MinValue = axisVisMin
                    End If

                Else
                    If gr.Top = 3 Then
                        TryCast(gr.GRA_Data.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.True
                        gr.GRA_Data.Padding.Top = 20
                    Else
                        TryCast(gr.GRA_Data.Titles(0), DevExpress.XtraCharts.DockableTitle).Visibility = DevExpress.Utils.DefaultBoolean.False
                        gr.GRA_Data.Padding.Top = 0
                    End If
                    gr.GRA_Data.Padding.Bottom = 0
                    ' Stacked charts hide their own X axis and take the focused chart's X range, so
                    ' all of them share one scale.
                    gr.GraphAxisX.Visibility = DevExpress.Utils.DefaultBoolean.False
                    gr.GraphAxisX.WholeRange.MaxValue = axisMax
                    gr.GraphAxisX.WholeRange.MinValue = axisMin
                    gr.GraphAxisX.VisualRange.MaxValue = axisVisMax
                    gr.GraphAxisX.VisualRange.MinValue = axisVisMin
                    ' A zero gridSpace, as held before the Fill chart is reached, leaves the
                    ' stacked chart's own grid spacing and minor count unchanged.
                    If gridSpace > 0 Then
                        gr.GraphAxisX.NumericScaleOptions.GridSpacing = gridSpace
                        gr.GraphAxisX.MinorCount = minorCount
                    End If

                    gr.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis, TitleFont)
                    If gr.GraphAxisY2.Title.Text = "" Then
                    Else
                        showHeader = True
                    End If
                    gr.GRA_Data.Padding.Right = 20
                    gr.GRA_Data.Padding.Left = 20

                End If
                gr.ShowToolbar(False)
                gr.Visible = True
                ' A provisional equal share, e.g. a 600 px container with 3 charts gives 200 px
                ' each; the third pass replaces it.
                gr.Height = (graphParent.Height / (graphParent.Controls.Count))
                If FormatGraph Is Nothing Then Continue For
                ' This also runs when gr is FormatGraph, so setGraph copies FormatGraph's settings
                ' onto itself.
                setGraph(FormatGraph, gr)


            Next
            ' Second pass: find in pixels where each plot starts and ends along the X axis, both
            ' points taken at the Y axis minimum. topLeftPx keeps the rightmost left edge and
            ' lastPt the leftmost right edge, giving the span that every chart can fit.
            For Each ct As Control In graphParent.Controls
                If TypeOf ct Is Graph_UC Then
                    gr = ct
                ElseIf TypeOf ct Is Panel Then
                    gr = ct.Parent.Parent.Parent
                End If
                If gr.Dock = DockStyle.Fill Then
                    ' When some chart has a secondary Y axis title but this Fill chart does not,
                    ' its right padding becomes 80 px.
                    If showHeader And gr.GraphAxisY2.Title.Text = "" Then
                        gr.GRA_Data.Padding.Right = 80
                    End If
                    ' Only SwiftPlot and XY diagrams map values to pixels here; for other diagrams
                    ' topLeft and bottomRight keep whatever the previous chart left in them.
                    If TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)
                    ElseIf TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.XYDiagram2D Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)
                    Else
                        'stackedbar, text, etc
                    End If

                    If Not topLeft Is Nothing Then
                        If topLeftPx Is Nothing Then
                            topLeftPx = topLeft
                        End If
                        If lastPt Is Nothing Then
                            lastPt = bottomRight
                        End If
                        ' Example: left edges at 60 and 75 px leave topLeftPx at 75, and right
                        ' edges at 710 and 690 px leave lastPt at 690.
                        If topLeftPx.Point.X < topLeft.Point.X Then
                            topLeftPx = topLeft
                        End If
                        If lastPt.Point.X > bottomRight.Point.X Then
                            lastPt = bottomRight
                        End If
                    End If
                    ' The Fill chart sets a 40 px header allowance, which the ShowHeader check
                    ' after this loop may replace.
                    HeaderHeight = 40
                Else
                    'STACKED GRAPHS
                    If gr.Top = 3 Then
                        If TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                            ' FocusedGraphTop is the pixel row of the plot's top-left corner minus
                            ' 20; for example, a plot top at 50 px gives 30.
                            FocusedGraphPlotTopLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MaxValue)
                            FocusedGraphTop = FocusedGraphPlotTopLeft.Point.Y - 20
                        ElseIf TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.XYDiagram2D Then
                            FocusedGraphPlotTopLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MaxValue)
                            FocusedGraphTop = FocusedGraphPlotTopLeft.Point.Y - 20
                        End If
                    End If
                    If TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)
                    ElseIf TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.XYDiagram2D Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)
                    Else
                        'stackedbar, text, etc
                    End If

                    ' Edge tracking is skipped only while no chart so far has had a SwiftPlot or
                    ' XY diagram.
                    If topLeft Is Nothing Then Continue For
                    If topLeftPx Is Nothing Then
                        topLeftPx = topLeft
                    End If
                    If lastPt Is Nothing Then
                        lastPt = bottomRight
                    End If
                    If topLeftPx.Point.X < topLeft.Point.X Then
                        topLeftPx = topLeft
                    End If
                    If lastPt.Point.X > bottomRight.Point.X Then
                        lastPt = bottomRight
                    End If
                End If
            Next

            ' With the tiler's header shown, the header allowance becomes the space above the top
            ' stacked chart's plot instead of the fixed 40.
            If CType(Parent, GraphTiler_UC).ShowHeader = True Then
                HeaderHeight = FocusedGraphTop
            End If
            ' Third pass: split the height left after FocusedGraphTop and HeaderHeight equally
            ' between the charts. The Fill chart also gets the header allowance, and the Top = 3
            ' chart with header text also gets FocusedGraphTop.
            For Each ct As Control In graphParent.Controls
                If TypeOf ct Is Graph_UC Then
                    gr = ct
                ElseIf TypeOf ct Is Panel Then
                    gr = ct.Parent.Parent.Parent
                End If
                If gr.Dock = DockStyle.Fill Then
                    ' Example: container 600, FocusedGraphTop 30, HeaderHeight 40 and 3 charts
                    ' give a 176.67 share. The Fill chart gets 216.67, rounded to 217; the headed
                    ' top chart gets 206.67, rounded to 207; the others get 177.
                    gr.Height = (((graphParent.Height - FocusedGraphTop) - HeaderHeight) / (graphParent.Controls.Count)) + HeaderHeight
                ElseIf gr.Top = 3 And (gr.GraphHeader.Text) <> "" Then 'FOCUSED GRAPH
                    gr.Height = (((graphParent.Height - FocusedGraphTop) - HeaderHeight) / (graphParent.Controls.Count)) + FocusedGraphTop
                Else
                    gr.Height = (graphParent.Height - FocusedGraphTop - HeaderHeight) / (graphParent.Controls.Count)
                End If

                If Not topLeftPx Is Nothing Then
                    'set all the straight line forms to the same left and right padding
                    If TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)

                    ElseIf TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.XYDiagram2D Then
                        topLeft = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MinValue, gr.GraphAxisY.VisualRange.MinValue)

                    Else

                    End If
                    ' Shifts the left padding by the gap between this plot's left edge and
                    ' topLeftPx; e.g. an edge at 65 against 80 adds 15 px, and an edge right of
                    ' topLeftPx has the gap removed.
                    If topLeftPx.Point.X <> topLeft.Point.X Then
                        If topLeftPx.Point.X < topLeft.Point.X Then
                            gr.GRA_Data.Padding.Left -= (topLeft.Point.X - topLeftPx.Point.X)
                        Else
                            gr.GRA_Data.Padding.Left += (topLeftPx.Point.X - topLeft.Point.X)
                        End If
                    End If
                    ' Right padding is cleared before the right edge is measured again.
                    gr.GRA_Data.Padding.Right = 0

                    If TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.SwiftPlotDiagram Then
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.SwiftPlotDiagram).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)
                    ElseIf TypeOf (gr.GRA_Data.Diagram) Is DevExpress.XtraCharts.XYDiagram2D Then
                        bottomRight = CType(gr.GRA_Data.Diagram, DevExpress.XtraCharts.XYDiagram2D).DiagramToPoint(gr.GraphAxisX.VisualRange.MaxValue, gr.GraphAxisY.VisualRange.MinValue)

                    Else
                    End If
                    ' A plot ending right of lastPt gets the difference added to its right
                    ' padding, e.g. 720 against 690 adds 30 px; a plot ending left of lastPt has
                    ' the difference removed.
                    If lastPt.Point.X <> bottomRight.Point.X Then
                        If lastPt.Point.X < bottomRight.Point.X Then
                            gr.GRA_Data.Padding.Right += (bottomRight.Point.X - lastPt.Point.X)
                        Else
                            gr.GRA_Data.Padding.Right -= (lastPt.Point.X - bottomRight.Point.X)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies display options from Source to Target. Marker, data-panel and crosshair toggles are
    ''' copied only when they differ, so their follow-up calls run only on a change. Fonts, the
    ''' junction overlay and the legend check boxes are copied every time.
    ''' </summary>
    Friend Sub setGraph(Source As Graph_UC, Target As Graph_UC)
        'DISPLAY
        If Not Target.tb_gr_ShowPointMarkers.Checked = Source.tb_gr_ShowPointMarkers.Checked Then
            Target.tb_gr_ShowPointMarkers.Checked = Source.tb_gr_ShowPointMarkers.Checked
            Target.ShowPoints(Target.tb_gr_ShowPointMarkers.Checked, False)
        End If

        If Not Target.tb_gr_ShowData.Checked = Source.tb_gr_ShowData.Checked Then
            Target.tb_gr_ShowData.Checked = Source.tb_gr_ShowData.Checked
            Target.tb_gr_ShowData.Pressed = Source.tb_gr_ShowData.Checked
            Target.panelData.Visible = Source.tb_gr_ShowData.Checked
            Target.Splitter2.Visible = Source.tb_gr_ShowData.Checked
            Target.lstData.Visible = Source.tb_gr_ShowData.Checked
            ' Showing or hiding the data panel also shows or hides its splitter and list together
            ' with it.
            Target.ShowDataPointData(True)
            Target.Splitter2.BringToFront()
            Target.Splitter2.BackColor = SystemColors.Control
        End If
        Target.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis, Source.GraphAxisY.Title.Font)
        Target.GraphSetFonts(Graph_UC.GraphAreaEnum.YAxis2, Source.GraphAxisY2.Title.Font)
        Target.GraphSetFonts(Graph_UC.GraphAreaEnum.XAxis, Source.GraphAxisX.Title.Font)
        Target.GraphSetFonts(Graph_UC.GraphAreaEnum.Legend, Source.GRA_Data.Legend.Font)
        Target.ShowJunctionLabels(Source.tb_Gr_ShowJctOverlay.Checked)
        Target.tb_Gr_ShowJctOverlay.Checked = Source.tb_Gr_ShowJctOverlay.Checked
        Target.GRA_Data.Legend.UseCheckBoxes = Source.GRA_Data.Legend.UseCheckBoxes
        Target.tb_gr_LegendShowCheckMarks.Checked = Source.tb_gr_LegendShowCheckMarks.Checked
        If Not Target.tb_gr_CrossHair.Checked = Source.tb_gr_CrossHair.Checked Then
            Target.tb_gr_CrossHair.Checked = Source.tb_gr_CrossHair.Checked
            Target.GRA_Data.CrosshairEnabled = If(Target.tb_gr_CrossHair.Checked = True, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
        End If


    End Sub

End Class
