' Extends the chart user control with helpers for a DevExpress chart: reaching or creating a
' secondary Y axis, setting the pane background, building swift-plot series, adding points that
' turn invalid values into gaps, and finding a series' data bounds. Zoom events re-anchor the
' junction labels and then sync the stacked graphs that GetGraphs returns, and Zoom100 resets
' every graph to its whole range. The image helpers capture the stacked panel as a bitmap and
' merge bitmaps vertically. ResizeMe lays out the error overlay, which lblError_textchanged may
' turn into a scenario tree. That tree feeds GetSeriesScenarioIndexes, which maps chart series to
' scenarios.
Imports System.Windows.Forms
Imports DevExpress.XtraCharts
Imports DevExpress.XtraCharts.Native
Imports System.ComponentModel
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraCharts.Designer

Partial Class Graph_UC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Never returns Nothing on a normal path: if the XY or swift-plot diagram has no secondary Y
    ''' axis, or the diagram is another kind, it returns dummyY2 with its title cleared, so callers
    ''' can set ranges without checking. Otherwise it returns the first secondary axis. If anything
    ''' throws, the Get ends and returns Nothing.
    ''' </summary>
    Friend ReadOnly Property GraphAxisY2() As Axis2D
        Get
            Try
                If TypeOf GRA_Data.Diagram Is XYDiagram Then

                    If CType(GRA_Data.Diagram, XYDiagram).SecondaryAxesY.Count = 0 Then

                        'Since I dont know a way to put another axis on this chart, make a dummy



                        dummyY2.Title.Text = ""

                        Return dummyY2
                    Else

                        Return CType(GRA_Data.Diagram, XYDiagram).SecondaryAxesY(0)

                    End If

                End If

                If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then

                    If CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then

                        'Since I dont know a way to put another axis on this chart, make a dummy


                        dummyY2.Title.Text = ""

                        Return dummyY2

                    Else

                        Return CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY(0)
                    End If

                End If


                'Since I dont know a way to put another axis on this chart, make a dummy


                dummyY2.Title.Text = ""

                Return dummyY2
            Catch ex As Exception
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Only a swift-plot diagram's default pane is read or written. For any other diagram the
    ''' getter returns Color.Empty and the setter does nothing.
    ''' </summary>
    Friend Property GraphBackColor() As System.Drawing.Color
        Get
            Try
                If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then
                    Dim gd As SwiftPlotDiagram = CType(GRA_Data.Diagram, SwiftPlotDiagram)


                    Return gd.DefaultPane.BackColor

                Else
                    Return Color.Empty
                End If
            Catch ex As Exception
            End Try
        End Get
        Set(ByVal value As Color)
            If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then
                Dim gd As SwiftPlotDiagram = CType(GRA_Data.Diagram, SwiftPlotDiagram)
                ' Empty and Black both mean no fill. The pane's fill is switched off and its
                ' colour cleared rather than painted black.
                If value.IsEmpty Or value.Equals(Color.Black) Then
                    gd.DefaultPane.FillStyle.FillMode = FillMode.Empty
                    gd.DefaultPane.BackColor = Color.Empty
                Else
                    gd.DefaultPane.FillStyle.FillMode = FillMode.Solid
                    gd.DefaultPane.BackColor = value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Adds at most one secondary axis: a second call returns the existing axis at index 0. The
    ''' cast assumes a swift-plot diagram, and for any other diagram the exception is swallowed and
    ''' Nothing is returned.
    ''' </summary>
    Public Function GraphAxisY2AddSwift() As SwiftPlotDiagramSecondaryAxisY
        Try
            Dim a As SwiftPlotDiagramSecondaryAxisY
            If CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Count = 0 Then
                a = New SwiftPlotDiagramSecondaryAxisY("YAxis2")

                ' A side margin of 0 makes the axis range end at the data, with no padding.
                a.WholeRange.SideMarginsValue = 0
                CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Add(a)
            Else

                a = CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY(0)
            End If
            Return a

        Catch ex As Exception

        End Try


    End Function

    Public Sub GraphAxisY2Clear()
        Try
            If TypeOf GRA_Data.Diagram Is XYDiagram Then

                CType(GRA_Data.Diagram, XYDiagram).SecondaryAxesY.Clear()

            End If
            If TypeOf GRA_Data.Diagram Is SwiftPlotDiagram Then

                CType(GRA_Data.Diagram, SwiftPlotDiagram).SecondaryAxesY.Clear()

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The series is created but not added to the chart, so the count used for the legend is taken
    ''' before it joins. With 3 series already present it is labelled "Series 3".
    ''' </summary>
    Public Function GraphSeriesSwiftNew() As Series

        Dim S As New Series()
        S.ChangeView(ViewType.SwiftPlot)

        S.LegendText = "Series " & GRA_Data.Series.Count

        Return S


    End Function

    ''' <summary>
    ''' Invalid y values become argument-only points, which leave a gap in the line instead of a
    ''' spike. The branch order matters: Single.MinValue is also below -1E29 but is caught first, so
    ''' only the -1E29 branch of the gap cases sets Tag.
    ''' </summary>
    Public Sub GraphSeriesAddPoint(ByVal s As Series, ByVal x As Single, ByVal y As Single, Optional ByVal ComparePrev As Boolean = True)

        ' Single.Equals treats NaN as equal to NaN, so this test works where y = Single.NaN would
        ' always be False.
        If y.Equals(Single.NaN) Then
            Dim sp As New SeriesPoint(x)
            s.Points.Add(sp)


        ElseIf y.Equals(Single.NegativeInfinity) Or y.Equals(Single.PositiveInfinity) Then
            Dim sp As New SeriesPoint(x)
            s.Points.Add(sp)


        ElseIf y.Equals(Single.MinValue) Then
            Dim sp As New SeriesPoint(x)

            s.Points.Add(sp)
        ElseIf y < -1.0E+29 Then
            Dim sp As New SeriesPoint(x)

            s.Points.Add(sp)



            If s.Tag Is Nothing Then
                'This is mdi bad thing to have happen
                s.Tag = True
            End If

        Else


            ' Keeps arguments non-decreasing. If the last point is at x = 5 and x = 3 arrives, the
            ' new point is placed at 5.
            If ComparePrev Then
                If s.Points.Count > 0 Then
                    If CSng(s.Points(s.Points.Count - 1).NumericalArgument) > x Then
                        x = CSng(s.Points(s.Points.Count - 1).NumericalArgument)
                    End If

                End If

            End If


            s.Points.Add(New SeriesPoint(x, y))


            ' Tag is set to True only once, on the first real value or a -1E29 gap. The NaN,
            ' infinite and MinValue gaps leave it unchanged.
            If s.Tag Is Nothing Then
                s.Tag = True   'This is mdi bad thing to have happen
            End If
        End If


    End Sub

    Public Sub GraphSeriesAddPointString(ByVal s As Series, ByVal x As String, ByVal y As Single)


        s.Points.Add(New SeriesPoint(x, y))


    End Sub

    ''' <summary>
    ''' Only the first value of each point is read. For an empty series the outputs stay at
    ''' Double.MaxValue and Double.MinValue, so min greater than max means there was no data.
    ''' </summary>
    Public Function GraphSeriesGetMinMax(ByVal s As Series, ByRef minX As Double, ByRef maxX As Double, ByRef minY As Double, ByRef MaxY As Double)
        minX = Double.MaxValue
        minY = Double.MaxValue
        maxX = Double.MinValue
        MaxY = Double.MinValue

        For Each d As SeriesPoint In s.Points
            Dim x As Double = d.NumericalArgument
            Dim y As Double = d.Values(0)

            If minX > x Then minX = x
            If maxX < x Then maxX = x
            If minY > y Then minY = y
            If MaxY < y Then MaxY = y
        Next

    End Function
    ''' <summary>
    ''' Copies the graphset and this control's format into the Graph_Cls stored on the matching
    ''' level-1 node of the current graph list. It then makes the current format the new baseline,
    ''' so CheckChanges no longer reports a change.
    ''' </summary>
    Friend Sub saveGraph(ByRef Message As String)


        Dim strError As String = ""

        Dim GraphNode As TreeNode = FindTreeNodeByText(FORMMDI.GraphList.lst_Current, GraphGraphset.Name)
        If GraphNode Is Nothing Then
            'Probably closed the file node dont save anything
            Exit Sub
        End If
        ' Only level-1 nodes hold a graph here. A match at any other level is ignored, the same as
        ' no match.
        If GraphNode.Level <> 1 Then
            'Probably closed the file node dont save anything
            Exit Sub
        End If


        CType(GraphNode.Tag, Graph_Cls).SetProperties(GraphGraphset.GetProperties)

        CType(GraphNode.Tag, Graph_Cls).Format.SetProperties(Me)

        GraphGraphset.OriginalFormat = GraphGraphset.Format.GetProperties

        Me.CheckChanges()

        Dim gs As List(Of Graph_UC) = GetGraphs()
        ' The stacked graphs from index 1 onward also get their baseline reset and recheck, so the
        ' whole stack shows as saved together.
        If gs.Count > 1 Then
            For i As Integer = 1 To gs.Count - 1
                gs(i).GraphGraphset.OriginalFormat = gs(i).GraphGraphset.Format.GetProperties
                gs(i).CheckChanges()
            Next

        End If


    End Sub

#Region " Form Functions "


    Private Sub GRA_Data_CustomDrawSeriesPoint(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.CustomDrawSeriesPointEventArgs) Handles GRA_Data.CustomDrawSeriesPoint


        ' Junction points carry their label text in Tag, which ResetJunctionSeries copies across
        ' when it rebuilds the points.
        If e.Series.Name = "Junctions" Then
            'Can draw junction numbers;
            e.LabelText = e.SeriesPoint.Tag

        End If


    End Sub


    Private Sub GRA_Data_Zoom(ByVal sender As Object, ByVal e As DevExpress.XtraCharts.ChartZoomEventArgs) Handles GRA_Data.Zoom
        ' Junctions are re-anchored first, from this graph's new Y visual range, before the zoom
        ' is passed on to the other stacked graphs.
        ResetJunctionSeries()

        ZoomStackedGraphs()


    End Sub

    ''' <summary>
    ''' Rebuilds every junction point at its old argument with Y set to the current visual maximum
    ''' of the Y axis, so the labels stay along the top edge after a zoom. If that maximum is
    ''' Nothing, the points are cleared and not re-added.
    ''' </summary>
    Public Sub ResetJunctionSeries()
        If Jseries Is Nothing Then
            Exit Sub
        End If

        'code to move the junction labels, so that they are in the same place relative to the axis....ie at top - even when youo zoom out

        If Jseries.Points.Count > 0 Then
            Dim t() As Object

            ' The snapshot is taken before Clear, because Clear empties the collection the loop
            ' reads from.
            t = Jseries.Points.ToArray

            Jseries.Points.Clear()
            Dim height As Double

            height = (GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue) * 0.02

            Jseries.Label.ResolveOverlappingMinIndent = 10
            If GRA_Data.Height < 400 Then height = (GraphAxisY.VisualRange.MaxValue - GraphAxisY.VisualRange.MinValue) * 0.05
            Jseries.Label.ResolveOverlappingMode = ResolveOverlappingMode.JustifyAllAroundPoint

            For Each sp As SeriesPoint In t


                If GraphAxisY.VisualRange.MaxValue Is Nothing Then
                Else
                    Jseries.Points.Add(New SeriesPoint(sp.Argument, GraphAxisY.VisualRange.MaxValue))


                    ' The new point is found by index as the last one added, so its Tag can be
                    ' copied to keep the label text.
                    Jseries.Points(Jseries.Points.Count - 1).Tag = sp.Tag
                End If

            Next


        End If
    End Sub


    ''' <summary>
    ''' For every stacked graph, each X and Y bound is copied from the whole range to the visual
    ''' range only where the whole-range bound is set. Then auto range is switched on. Exceptions
    ''' end the loop silently.
    ''' </summary>
    Public Sub Zoom100()

        Try


            For Each g As Graph_UC In GetGraphs()


                If Not g.GraphAxisX.WholeRange.MaxValue Is Nothing Then
                    g.GraphAxisX.VisualRange.MaxValue = g.GraphAxisX.WholeRange.MaxValue
                End If
                If Not g.GraphAxisX.WholeRange.MinValue Is Nothing Then
                    g.GraphAxisX.VisualRange.MinValue = g.GraphAxisX.WholeRange.MinValue
                End If
                If Not g.GraphAxisY.WholeRange.MaxValue Is Nothing Then
                    g.GraphAxisY.VisualRange.MaxValue = g.GraphAxisY.WholeRange.MaxValue
                End If
                If Not g.GraphAxisY.WholeRange.MinValue Is Nothing Then
                    g.GraphAxisY.VisualRange.MinValue = g.GraphAxisY.WholeRange.MinValue
                End If

                g.GraphAxisX.Range.Auto = True
                g.GraphAxisY.Range.Auto = True


                ' The secondary axis is reached through GraphAxisY2, so a graph without one
                ' updates the dummy axis.
                If g.GraphAxisY2.VisualRange.MaxValue Is Nothing Then
                Else
                    g.GraphAxisY2.VisualRange.MaxValue = g.GraphAxisY2.WholeRange.MaxValue
                End If

                If g.GraphAxisY2.VisualRange.MinValue Is Nothing Then
                Else
                    g.GraphAxisY2.VisualRange.MinValue = g.GraphAxisY2.WholeRange.MinValue
                End If

            Next

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the time-decimals panel on every stacked graph and renders the first graph's
    ''' pnlMultiGraph. It does not show the panel again afterwards.
    ''' </summary>
    Friend Function GraphGetImage(ByVal Format As System.Drawing.Imaging.ImageFormat) As Image

        Dim gr As List(Of Graph_UC) = GetGraphs()
        Dim StackedGraph As Graph_UC = gr(0)

        For Each grp As Graph_UC In gr
            grp.pnlTimeDecimals.Visible = False
        Next


        Dim rect As Rectangle
        rect = StackedGraph.pnlMultiGraph.ClientRectangle

        ' The bitmap is 5 px smaller than the panel in each direction, but the full rectangle is
        ' drawn, so the right and bottom edges are cut off. For an 800x600 panel the bitmap is
        ' 795x595.
        Dim myImage As New Bitmap(rect.Width - 5, rect.Height - 5, Imaging.PixelFormat.Format32bppRgb)


        StackedGraph.pnlMultiGraph.DrawToBitmap(myImage, rect)

        'clean up the bitmap so that I dont have that band at the top
        For LiSt3 As Integer = 0 To 5
            ' Overwrites rows 0 to 5 across the full width, then columns 0 to 5 down the full
            ' height. This clears a 6 px band at the top and left.
            For LiSt4 As Integer = 0 To myImage.Width - 1
                myImage.SetPixel(LiSt4, LiSt3, Color.Transparent)
            Next
        Next

        For LiSt3 As Integer = 0 To myImage.Height - 1
            For LiSt4 As Integer = 0 To 5
                myImage.SetPixel(LiSt4, LiSt3, Color.Transparent)
            Next
        Next


        Return myImage

    End Function

    ''' <summary>
    ''' Stacks the bitmaps top to bottom in ascending key order, with a 1 px white line between
    ''' them. For example, 100x50 and 80x40 give a 100x91 image, with the second image drawn at y =
    ''' 51.
    ''' </summary>
    Public Function ImageStack(images As SortedList(Of Integer, Bitmap)) As Bitmap
        ' Figure out the size of the image to make
        Dim Height As Integer
        Dim Width As Integer
        For Each bm In images.Values

            Height = bm.Height + Height
            If Width < bm.Width Then Width = bm.Width
        Next
        If images.Count > 1 Then Height += images.Count - 1


        ' copy these images into the larger image.
        Dim MergedImage As New Bitmap(Width, Height)

        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(MergedImage)
        Dim sldBrush As SolidBrush = New SolidBrush(Color.White)
        ' The white fill forms the separator lines and pads any image narrower than the widest
        ' one.
        g.FillRectangle(sldBrush, 0, 0, Width, Height)


        Dim CurHeight As Integer = 0
        For Each bm In images.Values
            g.DrawImage(bm, 0, CurHeight)
            CurHeight = bm.Height + CurHeight + 1
        Next

        sldBrush.Dispose()
        g.Dispose()


        Return MergedImage


    End Function

    Private Sub GraphForm_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus

    End Sub

    Private Sub GraphForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeMe()


    End Sub

    ''' <summary>
    ''' Runs on every resize. It moves the guide form and then sets the guide button, the error
    ''' overlay, the animation caption, the format label and the time label.
    ''' </summary>
    Public Sub ResizeMe()

        If Graph.FormGraphGuide Is Nothing Then
        Else


            'set the position of the guide box if it is open
            If Graph.FormGraphGuide.Visible = True Then
                Graph.FormGraphGuide.MoveForm()
            End If

        End If

        If docGraphTiler Is Nothing Then
        Else
            ' The guide button is shown only while the tiler holds no graphs.
            If docGraphTiler.Graphs.Count > 0 Then

                'Dont allow the guide box when there are multiple graphs;
                tb_gr_GraphGuide.Visible = False

            Else

                tb_gr_GraphGuide.Visible = True

            End If


        End If

        If lblError.Text = "" Then
            'errror text has not changed, but the size might have - usually for tiling
            lblError.Visible = False
            btnError.Visible = False

        Else
            'There is an error.  If internal - we usually set lblError.Text = ""
            'otherwise we just reset the Location
            lblError.BringToFront()
            btnError.BringToFront()
            ' The error label is 440 px wide, or the control width minus 20 when the control is
            ' narrower than 440. A 300 px control gets a 280 px label, at least 86 px tall.
            If Me.Width < 440 Then

                lblError.MaximumSize = New Size(Me.Width - 20, 0)
                lblError.MinimumSize = New Size(Me.Width - 20, 86)


            Else
                lblError.MaximumSize = New Size(440, 0)
                lblError.MinimumSize = New Size(440, 86)


            End If

            ' With a graph drawn, the error sits in the top right, 15 px from the edge and 10 px
            ' below the chart top, as either the label or its button, never both. Without a graph,
            ' the label is centred and always shown, and the chart header is hidden.
            If GraphExists = True Then
                If lblError.Visible = True Then btnError.Visible = False Else btnError.Visible = True
                lblError.Top = GRA_Data.Top + 10
                lblError.Left = Me.Width - lblError.Width - 15
                btnError.Left = Me.Width - btnError.Width - 15

                btnError.Top = GRA_Data.Top + 10


            Else

                'its error - 


                btnError.Visible = False
                lblError.Visible = True
                lblError.Top = GRA_Data.Top + 10
                lblError.Left = Me.Width / 2 - (lblError.Width / 2)
                'make the lable header not visible
                GraphHeader.Visibility = DevExpress.Utils.DefaultBoolean.False


            End If


        End If


        If Me.DocPanel Is Nothing Then
        Else

            ' The panel caption is changed only for the two animation types. Otherwise it is left
            ' as it was.
            If Me.AnimationType = paramValEnum.paramValAnimateOutfile Or Me.AnimationType = paramValEnum.paramValAnimateSolver Then
                If Me.AnimationType = paramValEnum.paramValAnimateOutfile Then
                    Me.DocPanel.Text = "Animation Using: Output File"
                Else
                    Me.DocPanel.Text = "Animation Using: Solver"
                End If
            Else

            End If

        End If

        lblFormat.Left = GRA_Data.Width - 20 - lblFormat.Width
        lblFormat.Top = GRA_Data.Top + 20
        lblFormat.BringToFront()


        SetTimeLabel()

    End Sub

    ''' <summary>
    ''' Clicking the button expands the error. Clicking the label collapses it back only when a
    ''' graph exists, so an error shown in place of a graph cannot be hidden.
    ''' </summary>
    Private Sub btnError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnError.Click
        btnError.Visible = False
        lblError.Visible = True
    End Sub

    Private Sub lblError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblError.Click

        If GraphExists Then
            btnError.Visible = True
            lblError.Visible = False
        Else
            'do nothing
        End If

    End Sub

    ''' <summary>
    ''' Reads a leading scenario id. If the text has a space, everything after the first space,
    ''' minus "Pipes: ", is appended. For example, " 12 Pipes: 3" gives scenario 12's name or full
    ''' path followed by " 3".
    ''' </summary>
    Function GetScenarioName(ByVal str As String) As String
        str = str.Trim
        Dim sid As Integer
        Dim extra As String = ""

        If str.Contains(" ") Then 'Flowrater - get the extra info out
            sid = CInt(str.Substring(0, str.IndexOf(" ")))
            extra = str.Substring(str.IndexOf(" ")).Replace("Pipes: ", "")
        Else
            If IsNumeric(str) Then sid = CInt(str)
        End If

        ' An id of 0 comes from text with no space that is not numeric, or from an actual 0.
        ' Either way no scenario is looked up.
        If sid = 0 Then
            Return "Check the scenario list for this multi-scenario graph."
        Else
            If chkShowScenarioPath.Checked Then
                Return ComponentData.ScenarioMgr.Scenario(sid).FullPath & extra
            Else
                Return ComponentData.ScenarioMgr.Scenario(sid).Name & extra
            End If
        End If

    End Function
    Friend Sub lblError_textchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblError.TextChanged
        ' VB gives And a higher precedence than Or, so the tree is used when the text is
        ' multi-line and there is more than one scenario, or whenever the text contains
        ' "plotting".
        If lblError.Text.Contains(vbCrLf) And GraphGraphset.Scenarios.Count > 1 Or lblError.Text.Contains("plotting") Then
            lstError.Visible = True
            lstError.Nodes.Clear()
            ' Splitting on vbCr leaves a vbLf at the start of each later line. That is why the
            ' checks below strip it before testing for a leading space.
            Dim aryStr As String() = lblError.Text.Split(vbCr)
            Dim nd As TreeNode
            Dim dict As New Dictionary(Of String, TreeNode)
            For Each str As String In aryStr
                ' A line that starts with a space becomes a child of the last heading. Repeated
                ' headings are merged through dict, so children from separate blocks gather under
                ' one node.
                If str.Trim = "" Then ' Agnore them
                ElseIf str.Replace(vbLf, "").StartsWith(" ") Then
                    'Add this to the previous parent node
                    Dim ch As New TreeNode(GetScenarioName(str))
                    ch.ImageIndex = 0
                    ch.SelectedImageIndex = 0
                    nd.Nodes.Add(ch)
                Else
                    If dict.ContainsKey(str.Replace(vbLf, "")) Then
                        nd = dict(str.Replace(vbLf, ""))
                    Else
                        nd = New TreeNode
                        nd.SelectedImageIndex = 1
                        nd.ImageIndex = 1
                        nd.Text = str.Replace(vbLf, "")
                        dict.Add(nd.Text, nd)
                        lstError.Nodes.Add(nd)

                    End If

                End If
            Next

            lstError.ExpandAll()

            'reset the Height of the error box
            Dim vh As Integer = 0
            For Each nd In lstError.Nodes
                vh += 1
                vh += nd.Nodes.Count
            Next
            ' Each heading and child counts as one 21 px row, plus one spare row, up to a maximum
            ' of 420 px. For example, 2 headings with 3 and 4 children give 9 rows, so the height
            ' is 210 px.
            lblError.Height = 21 * (vh + 1)
            If lblError.Height > 420 Then lblError.Height = 420

            GetSeriesScenarioIndexes()


            lblErrorInternal.Visible = False
            lblError.AutoScroll = False

        Else
            lstError.Visible = False
            lblErrorInternal.Visible = True
            lblErrorInternal.Text = lblError.Text
            lblError.AutoScroll = True
            lblErrorInternal.MaximumSize = New Size(lblError.Width - 20, 0)

        End If

    End Sub

    ''' <summary>
    ''' Maps each series index to a scenario id in equal blocks. The series count is rounded down to
    ''' an even number and then divided by the number of scenarios. For example, 6 series and 3
    ''' scenarios map series 0-1, 2-3 and 4-5 to scenarios 0, 1 and 2. With 7 series, the seventh
    ''' gets no entry.
    ''' </summary>
    Public Sub GetSeriesScenarioIndexes()
        Try
            Dim scIDX As Integer = 0
            Dim y2Axis As Integer = GRA_Data.Series.Count
            If y2Axis Mod 2 = 1 Then
                y2Axis -= 1  'even number of series - has y2 data for each scenario
            End If
            SeriesScenarioIDX.Clear()
            For i = 0 To GRA_Data.Series.Count - 1
                If scIDX < ScenarioIDXsExisting.Count Then
                    SeriesScenarioIDX.Add(i, ScenarioIDXsExisting(scIDX))
                End If
                If (i + 1) Mod (y2Axis \ ScenarioIDXsExisting.Count) = 0 Then
                    scIDX += 1
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tsb_Graph_Results_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' A playing animation is set to Stop and then to Pause, so it ends up paused.
            If AnimationMode = AnimationModeEnum.AnimationModePlay Then
                AnimationMode = AnimationModeEnum.AnimationModeStop
                AnimationMode = AnimationModeEnum.AnimationModePause
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The highlight frame is left off in print preview and while the controller graph is playing
    ''' an animation. In both cases the panel is simply filled white.
    ''' </summary>
    Private Sub pnlMultiGraph_Paint(sender As Object, e As PaintEventArgs) Handles pnlMultiGraph.Paint

        If PrintPReview Then

            e.Graphics.FillRectangle(Brushes.White, e.ClipRectangle)
        Else
            If docGraphTiler.ControllerGraph Is Nothing Then
                DrawBorder(e)
            Else
                If docGraphTiler.ControllerGraph.AnimationMode = AnimationModeEnum.AnimationModePlay Then
                    e.Graphics.FillRectangle(Brushes.White, e.ClipRectangle)

                Else
                    DrawBorder(e)
                End If
            End If

        End If


        Splitter2.Invalidate()
    End Sub
    ''' <summary>
    ''' Only FORMGraph gets a coloured frame: one colour for an unsaved graph with no name, one for
    ''' a named graph with changed format, and another for a named graph with no changes. Any other
    ''' graph is filled plain white.
    ''' </summary>
    Public Sub DrawBorder(e As PaintEventArgs)
        If Me Is FORMGraph Then
            Dim checkchange As Boolean
            Dim g As List(Of Graph_UC) = GetGraphs()
            ' The flag is set by the first graph and by later unnamed graphs. A later graph that
            ' has a name resets it to False, so the result depends on the order of the stack.
            For i = 0 To g.Count - 1
                If i = 0 Then
                    If g(i).GraphGraphset.ChangedFormat Then checkchange = True
                Else
                    If g(i).GraphGraphset.Name = "" Then
                        If g(i).GraphGraphset.ChangedFormat Then checkchange = True
                    Else
                        checkchange = False
                    End If
                End If
            Next
            If GraphGraphset.Name = "" Then
                e.Graphics.Clear(GlobalDeclarations.GraphHighlightcolorEditNew)
            Else
                If checkchange Then
                    e.Graphics.Clear(GlobalDeclarations.GraphHighlightcolorEdit)
                Else
                    e.Graphics.Clear(GlobalDeclarations.GraphHighlightcolor)
                End If
            End If

            ' Leaves a 4 px coloured frame. Example: a 200x100 panel gets a white 192x92 area at
            ' (4,4).
            e.Graphics.FillRectangle(Brushes.White, 4, 4, pnlMultiGraph.ClientRectangle.Width - 8, pnlMultiGraph.ClientRectangle.Height - 8)

        Else
            e.Graphics.FillRectangle(Brushes.White, e.ClipRectangle)

        End If

        Splitter2.Invalidate()
    End Sub

#End Region

End Class
